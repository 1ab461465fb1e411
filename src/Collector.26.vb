Imports System.IO
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reader over the binder's history file, used only in the double-click handler; it is opened
    ''' there and closed as soon as the reading loop ends.
    ''' </summary>
    Dim MyStream As System.IO.StreamReader
    ''' <summary>
    ''' Text that Affichage_grille_edit copies into Label_etat_edition, so it has to be set before
    ''' each call to Affichage_grille_edit.
    ''' </summary>
    Dim Index_Pays_Lot_Sortie As String
    ''' <summary>
    ''' The number currently chosen, kept as text. Choix_edition_sort_SelectedIndexChanged sets it.
    ''' Affichage_grille_edit_lot_pour_pays converts it back with CDbl. ChercheExtraction pastes it
    ''' unquoted into its delete statement.
    ''' </summary>
    Dim Actualite_cherchee_encours As String
#Region "Liste"


    ''' <summary>
    ''' A double click on a number or on an entry deletes the chosen numbers (or entries) of the
    ''' chosen country or lot, then reads the lists again. A double click beside the entries of the
    ''' list (nothing chosen in it) does nothing.
    ''' </summary>
    Private Sub Liste_Pays_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Choix_edition_sort.DoubleClick, Liste_actualites.DoubleClick
        ' Both lists raise this handler, so SelectedIndex is read late-bound on sender. A value of
        ' -1 means the click landed outside any item, and the method leaves before the cursor
        ' changes.
        If sender.SelectedIndex = -1 Then Exit Sub
        Label_etat_edition.Text = APP_EDIT_tout_charger
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        꿍뀕 = True
        꿍뀷 = True

        ' The chosen country and lot are captured before ChercheExtraction and
        ' Affichage_grille_edit refill the lists, so afterwards the code can check whether they
        ' still exist.
        Dim Pays_encours = Choix_Pays
        ' The index just above the chosen item is kept as a fallback. For example, a chosen index
        ' of 3 gives 2, stored as the text "2". Items(...) and SelectedIndex convert that text
        ' back to an integer through late binding.
        Dim ind = Choix_Pays_Collec.SelectedIndex - 1
        Dim Pays_encours_index_sup = ind.ToString.Replace(APP_EDIT_mettre_a_jour, 0)

        Dim Lot_encours = Choix_Lot
        ind = Lot_Collec.SelectedIndex - 1
        Dim Lot_encours_index_sup = ind.ToString.Replace(APP_EDIT_mettre_a_jour, 0)

        ind = Choix_edition_sort.SelectedIndex - 1
        Dim Sort_encours_index_sup = ind.ToString.Replace(APP_EDIT_mettre_a_jour, 0)

        Dim Actualite_cherchee2 = Actualite_cherchee_encours
        ind = Liste_actualites.SelectedIndex - 1
        Dim Actualite_Cherchee_index_sup = ind.ToString.Replace(APP_EDIT_mettre_a_jour, 0)


        ' Not binds tighter than And here, so this reads as "a number is selected and no entry is
        ' selected". Both sides are always evaluated. Every other case, including selected
        ' entries, goes to the Else branch.
        If Not Choix_edition_sort.SelectedIndex = -1 And Liste_actualites.SelectedIndex = -1 Then

            ' VB arrays are declared by upper bound, so with 3 numbers selected comptage1 is 2 and
            ' each array holds 3 slots.
            Dim comptage1 = Choix_edition_sort.SelectedItems.Count - 1
            Dim indices(comptage1) As Integer
            Dim actu(comptage1) As Object

            Choix_edition_sort.SelectedIndices.CopyTo(indices, 0)
            For i = 0 To comptage1

                ' The items are the Double values added by Affichage_grille_numeros, not their
                ' displayed text.
                actu(i) = Choix_edition_sort.Items(indices(i))

            Next i


            ' Each chosen number is deleted for the current country or lot. valeurs can be Nothing
            ' because the APP_EDIT_indicator branch of ChercheExtraction never reads it.
            ChercheExtraction(actu, Nothing, APP_EDIT_indicator)

            Index_Pays_Lot_Sortie = APP_EDIT_lots_selectionner
            Affichage_grille_edit()
            ' Both lists empty means LOTS has no country or lot left, so the other edition lists
            ' are emptied too.
            If Choix_Pays_Collec.Items.Count = 0 And Lot_Collec.Items.Count = 0 Then
                Choix_edition_pays.Items.Clear()
                Choix_edition_tri.Items.Clear()
                Actualite_cherchee.Items.Clear()
                Actualite_affectee.Items.Clear()
                Edition_pays_a_affecter.Items.Clear()
                Choix_pays_new_actu.Items.Clear()
            Else

                ' Choix_Pays_Collec_SelectedIndexChanged sets Choix_Lot to APP_EDIT_separation
                ' whenever a country is picked, so this branch covers a chosen country.
                If Choix_Lot = APP_EDIT_separation Then

                    If Choix_Pays_Collec.Items.Count = 0 Then
                        ' Affichage_grille_edit is not called again here, so this label text only
                        ' appears at its next call.
                        Index_Pays_Lot_Sortie = APP_EDIT_TOUTES_annees
                        Affichage_grille_edit_lot()
                    Else
                        ' The country disappeared when its last numbers were deleted. The country
                        ' just above it becomes the chosen one. For example, with A, B, C and B
                        ' chosen (index 1), the list becomes A, C, and index 0 gives A.
                        If Choix_Pays_Collec.Items.IndexOf(Pays_encours) = -1 Then
                            Choix_Pays = Choix_Pays_Collec.Items(Pays_encours_index_sup)
                            Affichage_grille_edit_pays()
                            Affichage_grille_edit_lot_pour_pays()
                        Else
                            Affichage_grille_edit_pays()
                            ' The number just above the first deleted one is re-selected. For
                            ' example, with 1, 2, 3, 4 and 3 deleted (index 2), index 1 now holds
                            ' 2. Setting SelectedIndex also raises
                            ' Choix_edition_sort_SelectedIndexChanged, which lists that number's
                            ' entries.
                            Actualite_cherchee_encours = Choix_edition_sort.Items(Sort_encours_index_sup)
                            Choix_edition_sort.SelectedIndex = Sort_encours_index_sup
                        End If

                    End If

                Else

                    ' This is the same fallback as above, applied to a chosen lot and the lot
                    ' list.
                    If Lot_Collec.Items.Count = 0 Then
                        Index_Pays_Lot_Sortie = APP_EDIT_TOUTES_annees
                        Affichage_grille_edit_pays()
                    Else
                        If Lot_Collec.Items.IndexOf(Lot_encours) = -1 Then
                            Choix_Lot = Lot_Collec.Items(Lot_encours_index_sup)
                            Affichage_grille_edit_lot()
                            Affichage_grille_edit_lot_pour_pays()
                        Else
                            Affichage_grille_edit_lot()
                            Actualite_cherchee_encours = Choix_edition_sort.Items(Sort_encours_index_sup)
                            Choix_edition_sort.SelectedIndex = Sort_encours_index_sup
                        End If

                    End If
                End If
            End If
        Else

            ' The entries branch. actu takes the LOTS keys from the hidden list
            ' Liste_actualites_valeurs at the same indices as the selected entries, and actu2
            ' takes the displayed entry texts.
            Dim comptage1 = Liste_actualites.SelectedItems.Count - 1
            Dim indices(comptage1) As Integer
            Dim actu(comptage1) As Object
            Dim actu2(comptage1) As Object
            Liste_actualites.SelectedIndices.CopyTo(indices, 0)
            Liste_actualites.SelectedItems.CopyTo(actu2, 0)
            For i = 0 To comptage1

                actu(i) = Liste_actualites_valeurs.Items(indices(i))

            Next i
            ' APP_EDIT_importe makes ChercheExtraction use the key and the entry text at the same
            ' position Y of both arrays.
            ChercheExtraction(actu, actu2, APP_EDIT_importe)

            Index_Pays_Lot_Sortie = APP_EDIT_lots_selectionner
            Affichage_grille_edit()

            If Not (Choix_Pays_Collec.Items.Count = 0 And Lot_Collec.Items.Count = 0) Then

                If Choix_Lot = APP_EDIT_separation Then

                    If Choix_Pays_Collec.Items.Count = 0 Then
                        Index_Pays_Lot_Sortie = APP_EDIT_TOUTES_annees
                        Affichage_grille_edit_lot()
                    Else
                        If Choix_Pays_Collec.Items.IndexOf(Pays_encours) = -1 Then
                            Choix_Pays = Choix_Pays_Collec.Items(Pays_encours_index_sup)
                            Affichage_grille_edit_pays()
                            Affichage_grille_edit_lot_pour_pays()
                            ' After falling back to another country, the grid is refilled for that
                            ' country's entries.
                            Affichage_grille_edit_actualites()
                        Else
                            Affichage_grille_edit_pays()
                            ' The number list holds Double values, so the saved number must go
                            ' through CDbl for IndexOf to find it. A String would never match.
                            If Choix_edition_sort.Items.IndexOf(CDbl(Actualite_cherchee2)) = -1 Then
                                Actualite_cherchee_encours = Choix_edition_sort.Items(Sort_encours_index_sup)
                                Choix_edition_sort.SelectedIndex = Sort_encours_index_sup
                                ' The deleted entries were the last of their number. The number
                                ' just above is chosen instead, and its first entry is selected.
                                Liste_actualites.SelectedIndex = 0
                            Else
                                ' The number still exists. It is restored, its entries are listed
                                ' again, and the entry just above the first deleted one is
                                ' selected. For example, entries e0 to e3 with e2 deleted leave
                                ' e0, e1, e3, and index 1 selects e1.
                                Actualite_cherchee_encours = Actualite_cherchee2
                                Affichage_grille_edit_lot_pour_pays()
                                Liste_actualites.SelectedIndex = Actualite_Cherchee_index_sup
                            End If
                        End If


                    End If

                Else
                    If Lot_Collec.Items.Count = 0 Then
                        Index_Pays_Lot_Sortie = APP_EDIT_TOUTES_annees
                        Affichage_grille_edit_pays()
                    Else
                        If Lot_Collec.Items.IndexOf(Lot_encours) = -1 Then
                            Choix_Lot = Lot_Collec.Items(Lot_encours_index_sup)
                            Affichage_grille_edit_lot()
                            Affichage_grille_edit_lot_pour_pays()
                            Affichage_grille_edit_actualites()
                        Else
                            Affichage_grille_edit_lot()
                            If Choix_edition_sort.Items.IndexOf(CDbl(Actualite_cherchee2)) = -1 Then
                                Actualite_cherchee_encours = Choix_edition_sort.Items(Sort_encours_index_sup)
                                Choix_edition_sort.SelectedIndex = Sort_encours_index_sup
                                Liste_actualites.SelectedIndex = 0
                            Else
                                Actualite_cherchee_encours = Actualite_cherchee2
                                Affichage_grille_edit_lot_pour_pays()
                                Liste_actualites.SelectedIndex = Actualite_Cherchee_index_sup
                            End If
                        End If


                    End If
                End If

            End If
        End If

        ' This checks whether the country or lot captured before the deletion still has any LOTS
        ' row.
        Dim Commande_edition_lot_existence = BddTimbres.CreateCommand
        If Pays_encours <> APP_EDIT_separation And Lot_encours = APP_EDIT_separation Then
            Commande_edition_lot_existence.CommandText = "select Count(*) from LOTS where Pays=" & GetStringSQL(Pays_encours)

        End If

        ' When both a country and a lot are set, this later assignment wins, so the lot is the one
        ' counted.
        If Lot_encours <> APP_EDIT_separation Then

            Commande_edition_lot_existence.CommandText = "select Count(*) from LOTS where [Lot/Annee- jour]=" & GetStringSQL(Lot_encours)
        End If

        If Commande_edition_lot_existence.CommandText <> APP_EDIT_separation Then
            ' ExecuteScalar returns an Object, and it is compared with 0 through late-bound
            ' conversion. A count of 0 means the country or lot no longer has rows.
            If Commande_edition_lot_existence.ExecuteScalar = 0 Then

                Dim RequeteBddTimbres2 = BddTimbres.CreateCommand
                ' The delete uses the same conditions as the count above, with the lot again
                ' taking precedence over the country.
                If Pays_encours <> APP_EDIT_separation And Lot_encours = APP_EDIT_separation Then
                    RequeteBddTimbres2.CommandText = "delete * from LOTS where Pays=" & GetStringSQL(Pays_encours)

                End If

                If Lot_encours <> APP_EDIT_separation Then

                    RequeteBddTimbres2.CommandText = "delete * from LOTS where [Lot/Annee- jour]=" & GetStringSQL(Lot_encours)
                End If

                RequeteBddTimbres2.ExecuteNonQuery()

                ' This name, a lot before a country, is searched in the country list and in the
                ' history file lines.
                Dim valeur_pour_si_pays_existe = APP_EDIT_separation
                If Pays_encours <> APP_EDIT_separation And Lot_encours = APP_EDIT_separation Then
                    valeur_pour_si_pays_existe = Pays_encours
                End If
                If Lot_encours <> APP_EDIT_separation Then

                    valeur_pour_si_pays_existe = Lot_encours
                End If
                ' The history file is rewritten only when the name is absent from the refreshed
                ' country list.
                If Choix_Pays_Collec.Items.IndexOf(valeur_pour_si_pays_existe) = -1 Then
                    ' The file is named after the binder index in CheckedList_Collections, which
                    ' is the same path Affichage_grille_historique reads.
                    Dim Fichier_pays_Recherche As String = Dossier_Appli & "\Historique_Pays\Historique_Pays" & CheckedList_Collections.SelectedIndex & ".txt"
                    If System.IO.File.Exists(Fichier_pays_Recherche) Then

                        MyStream = System.IO.File.OpenText(Fichier_pays_Recherche)
                        Dim compteur As Integer = 0
                        ' The array grows by one slot per line through ReDim Preserve, so the last
                        ' slot is never assigned. For example, a file of 2 lines ends with
                        ' compteur 2, a length of 3, and slot 2 holding Nothing.
                        Dim Tableau_Pays(0) As String
                        Tableau_Pays(0) = APP_EDIT_separation

                        Dim Tableau_pays_zero = MyStream.ReadLine

                        ' Reading stops at the first line equal to APP_EDIT_separation. Any line
                        ' after it is not kept and is absent from the rewritten file.
                        Do While Tableau_pays_zero <> APP_EDIT_separation

                            Tableau_Pays(compteur) = Tableau_pays_zero



                            compteur = compteur + 1
                            ReDim Preserve Tableau_Pays(compteur)
                            Tableau_pays_zero = MyStream.ReadLine
                        Loop
                        MyStream.Close()

                        Dim m_streamWriter2 As StreamWriter
                        Dim Limite = Tableau_Pays.Length - 1
                        For i = 0 To Limite
                            ' InStr returns the position of the upper-cased name, or 0 if it is
                            ' absent, and any non-zero value counts as True. Every line that
                            ' contains the name is marked for removal, not only an exact match.
                            If InStr(Tableau_Pays(i), valeur_pour_si_pays_existe.ToString.ToUpper) Then
                                Tableau_Pays(i) = APP_EDIT_separation
                            End If
                        Next

                        ' After the delete, opening the StreamWriter in append mode creates a
                        ' fresh file. It is written in UTF-8, the encoding
                        ' Affichage_grille_historique reads.
                        File.Delete(Fichier_pays_Recherche)
                        m_streamWriter2 = New StreamWriter(Fichier_pays_Recherche, True, System.Text.Encoding.UTF8)

                        Dim Limite_boucle_pour_ecriture = Tableau_Pays.Length - 1
                        For i = 0 To Limite_boucle_pour_ecriture
                            ' Slots marked with APP_EDIT_separation are the removed lines, and
                            ' they are not written back.
                            If Tableau_Pays(i) <> APP_EDIT_separation Then
                                m_streamWriter2.WriteLine(Tableau_Pays(i))
                            End If
                        Next i

                        m_streamWriter2.Close()

                    End If
                End If
                ' Both edition lists are rebuilt from the refreshed lists, countries first and
                ' then lots, so they hold the same items in the same order.
                Choix_edition_lot_pays.Items.Clear()
                Choix_edition_lot_sort.Items.Clear()
                Choix_edition_lot.Items.Clear()
                Choix_edition_lot_lecture.Items.Clear()
                Dim Compteur_actu_encours As Integer
                Dim Compteur_actu_encours_Lot As Integer
                Compteur_actu_encours = Choix_Pays_Collec.Items.Count
                If Not Compteur_actu_encours = 0 Then
                    For i = 0 To Compteur_actu_encours - 1
                        Choix_edition_lot.Items.Add(Choix_Pays_Collec.Items(i))
                        Choix_edition_lot_lecture.Items.Add(Choix_Pays_Collec.Items(i))
                    Next
                End If


                Compteur_actu_encours_Lot = Lot_Collec.Items.Count
                If Not Compteur_actu_encours_Lot = 0 Then
                    For i = 0 To Compteur_actu_encours_Lot - 1

                        Choix_edition_lot.Items.Add(Lot_Collec.Items(i))
                        Choix_edition_lot_lecture.Items.Add(Lot_Collec.Items(i))

                    Next
                End If


                ' The label shows one archive in the singular, several in the plural, or
                ' APP_EDIT_archive_nulle when there are none. For example, 2 countries and 1 lot
                ' give "3" followed by APP_EDIT_archives_selectionnees.
                If (Choix_edition_lot.Items.Count = 1) Then
                    nbr_pays_lot_edit.Text = Choix_edition_lot.Items.Count.ToString & APP_EDIT_archive_selectionnee
                Else
                    If (Choix_edition_lot.Items.Count > 1) Then

                        nbr_pays_lot_edit.Text = Choix_edition_lot.Items.Count.ToString & APP_EDIT_archives_selectionnees
                    Else
                        nbr_pays_lot_edit.Text = APP_EDIT_archive_nulle
                    End If
                End If

                ' Choix_edition_lot_lecture holds the same items as Choix_edition_lot, so Button6
                ' gets the same count text.
                If (Choix_edition_lot_lecture.Items.Count = 1) Then
                    Button6.Text = Choix_edition_lot_lecture.Items.Count.ToString & APP_EDIT_archive_selectionnee

                Else
                    If Choix_edition_lot_lecture.Items.Count > 1 Then

                        Button6.Text = Choix_edition_lot_lecture.Items.Count.ToString & APP_EDIT_archives_selectionnees
                    Else
                        Button6.Text = APP_EDIT_archive_nulle
                    End If
                End If

            End If
        End If

        ' With no country and no lot left, the grid and the number and entry lists are emptied.
        If Choix_Pays_Collec.Items.Count + Lot_Collec.Items.Count = 0 Then

            Affichage_grille_vide()
        End If

        ' The wait cursor set at the start is put back only here, after every branch has run.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs one statement per element, all inside a single transaction on the shared command
    ''' RequeteBddTimbres. elements and valeurs are parallel arrays read at the same index Y. action
    ''' selects the branch, and the actions APP_EDIT_importe, APP_EDIT_supprimer_selection and
    ''' APP_EDIT_supprimer_tout_soit_afficher also read valeurs.
    ''' </summary>
    Private Sub ChercheExtraction(ByVal elements() As Object, ByVal valeurs() As Object, ByVal action As String)
        Dim LIMITE As Integer
        ' elements must hold at least one item for the loop to run.
        LIMITE = elements.Length - 1


        ' Using disposes the shared connection when the block ends, which is why a new connection
        ' is opened at the end of the method. Callers then build their commands on that new
        ' connection.
        Using BddTimbres


            Try

                ' OleDb requires every command on a connection with a pending transaction to carry
                ' that transaction, so it is assigned to RequeteBddTimbres before any statement
                ' runs.
                ConnectBddTimbres = BddTimbres.BeginTransaction

                RequeteBddTimbres.Connection = BddTimbres

                RequeteBddTimbres.Transaction = ConnectBddTimbres

                For Y = 0 To LIMITE

                    If action = APP_EDIT_importe Then
                        ' For APP_EDIT_importe the element is the LOTS key read from
                        ' Liste_actualites_valeurs. It is appended as is to
                        ' APP_EDIT_requete_select_pays.
                        RequeteBddTimbres.CommandText = APP_EDIT_requete_select_pays & elements(Y)
                        RequeteBddTimbres.ExecuteNonQuery()
                        If Choix_Pays <> APP_EDIT_separation Then
                            ' The row deleted is the one matching the current country, the current
                            ' number (inserted unquoted as a numeric literal) and the entry text
                            ' valeurs(Y).
                            RequeteBddTimbres.CommandText = "delete * from LOTS where Pays=" & GetStringSQL(Choix_Pays) & " and Choix_edition_sort=" & Actualite_cherchee_encours & " and [Lot/Annee- jour]=" & GetStringSQL(valeurs(Y))
                        End If
                        RequeteBddTimbres.ExecuteNonQuery()
                    End If

                    If action = APP_EDIT_supprimer_selection Then
                        ' APP_EDIT_supprimer_selection and APP_EDIT_supprimer_tout_soit_afficher
                        ' build the same statement, deleting the chosen country's rows that carry
                        ' the number valeurs(Y).
                        RequeteBddTimbres.CommandText = "delete * from LOTS where Choix_edition_sort=" & valeurs(Y) & " and Pays=" & GetStringSQL(Choix_Pays)
                        RequeteBddTimbres.ExecuteNonQuery()

                    End If

                    If action = APP_EDIT_supprimer_tout_soit_afficher Then
                        RequeteBddTimbres.CommandText = "delete * from LOTS where Choix_edition_sort=" & valeurs(Y) & " and Pays=" & GetStringSQL(Choix_Pays)
                        RequeteBddTimbres.ExecuteNonQuery()

                    End If
                    If action = APP_EDIT_indicator Then
                        ' For APP_EDIT_indicator the element is a number from Choix_edition_sort,
                        ' turned into text for the statement.
                        Dim in_fusionner = CStr(elements(Y))

                        If Choix_Pays <> APP_EDIT_separation Then
                            RequeteBddTimbres.CommandText = "delete * from LOTS where Pays=" & GetStringSQL(Choix_Pays) & " and Choix_edition_sort=" & in_fusionner & ""
                        End If


                        ' When both a country and a lot are chosen, the lot's delete replaces the
                        ' country's before it runs.
                        If Choix_Lot <> APP_EDIT_separation Then
                            RequeteBddTimbres.CommandText = "delete * from LOTS where [Lot/Annee- jour]=" & GetStringSQL(Choix_Lot) & " and Choix_edition_sort=" & in_fusionner
                        End If
                        RequeteBddTimbres.ExecuteNonQuery()

                    End If

                Next Y
                ' Nothing is committed until every element has been processed. On any error the
                ' catch closes the connection with the transaction still pending, which discards
                ' the earlier deletes of this call.
                ConnectBddTimbres.Commit()

                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using

        ' A new connection to the live database replaces the disposed one, and every other method
        ' of the form uses it.
        BddTimbres = New OleDbConnection(APP_OPEN_avec_extension)
        BddTimbres.Open()

    End Sub
    ''' <summary>
    ''' The databases tab shows the countries and lots that have entries in LOTS; a base received
    ''' without that table leaves the lists empty.
    ''' </summary>
    Private Sub Onglet_Bases_Affiche(ByVal sender As Object, ByVal e As System.EventArgs) Handles Onglets.SelectedIndexChanged
        ' The handler fires on every tab change, but only a switch to the import tab reloads the
        ' lists.
        If Onglets.SelectedTab IsNot TabPageImport Then Exit Sub
        Try
            ' Affichage_grille_edit clears both lists before querying, so a failing query leaves
            ' them empty rather than stale.
            Affichage_grille_edit()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A country (or a lot) picked in its list becomes the chosen one: its numbers are listed and
    ''' its entries shown in the grid.
    ''' </summary>
    Private Sub Choix_Pays_Collec_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Choix_Pays_Collec.SelectedIndexChanged, Lot_Collec.SelectedIndexChanged
        ' ClearSelected on the other list raises this handler with index -1, and it stops here, so
        ' the two lists do not call each other in a loop.
        If sender.SelectedIndex = -1 Then Exit Sub
        If sender Is Choix_Pays_Collec Then
            Lot_Collec.ClearSelected()
            ' The field of the list that was not picked is set to APP_EDIT_separation. The rest of
            ' the code tests these two fields to tell whether a country or a lot is chosen.
            Choix_Pays = Choix_Pays_Collec.SelectedItem : Choix_Lot = APP_EDIT_separation
            Affichage_grille_edit_pays()
        Else
            Choix_Pays_Collec.ClearSelected()
            Choix_Lot = Lot_Collec.SelectedItem : Choix_Pays = APP_EDIT_separation
            Affichage_grille_edit_lot()
        End If
    End Sub

    ''' <summary>
    ''' A number picked in its list: the entries of the chosen country that carry it are listed.
    ''' </summary>
    Private Sub Choix_edition_sort_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Choix_edition_sort.SelectedIndexChanged
        ' Affichage_grille_vide clears this list, which raises the event with -1, and nothing is
        ' done in that case.
        If Choix_edition_sort.SelectedIndex = -1 Then Exit Sub
        Actualite_cherchee_encours = CStr(Choix_edition_sort.SelectedItem)
        Affichage_grille_edit_lot_pour_pays()
    End Sub

    ''' <summary>
    ''' Refills the lists of the countries and of the lots that have entries in LOTS (a lot's
    ''' entries have no country), then shows Index_Pays_Lot_Sortie in the status label.
    ''' </summary>
    Private Sub Affichage_grille_edit()
        Choix_Pays_Collec.Items.Clear()
        Lot_Collec.Items.Clear()
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
        ' A row with a country lists the country. The second query lists only lots of rows without
        ' a country, so no row feeds both lists. The SQL sorts both lists.
        Commande.CommandText = "SELECT DISTINCT Pays FROM LOTS WHERE Pays IS NOT NULL ORDER BY Pays"
        Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
        While Lecteur.Read()
            Choix_Pays_Collec.Items.Add(Lecteur.GetValue(0))
        End While
        Lecteur.Close()
        Commande.CommandText = "SELECT DISTINCT [Lot/Annee- jour] FROM LOTS WHERE Pays IS NULL AND [Lot/Annee- jour] IS NOT NULL ORDER BY [Lot/Annee- jour]"
        Lecteur = Commande.ExecuteReader()
        While Lecteur.Read()
            Lot_Collec.Items.Add(Lecteur.GetValue(0))
        End While
        Lecteur.Close()
        Label_etat_edition.Text = Index_Pays_Lot_Sortie
    End Sub

    ''' <summary>
    ''' Lists the numbers (Choix_edition_sort) of the chosen country, and shows its entries in the grid.
    ''' </summary>
    Private Sub Affichage_grille_edit_pays()
        ' OleDb parameters are positional: the name given to AddWithValue is ignored, and the
        ' value fills the single "?".
        Affichage_grille_numeros("Pays = ?", Choix_Pays)
    End Sub

    ''' <summary>
    ''' Lists the numbers of the chosen lot, and shows its entries in the grid.
    ''' </summary>
    Private Sub Affichage_grille_edit_lot()
        Affichage_grille_numeros("Pays IS NULL AND [Lot/Annee- jour] = ?", Choix_Lot)
    End Sub

    ''' <summary>
    ''' Fills Choix_edition_sort with the distinct numbers of the LOTS rows that match Condition (one
    ''' parameter, Valeur), as Double so that IndexOf(CDbl(...)) finds them; the entries of the
    ''' number listed before go with the old numbers.
    ''' </summary>
    Private Sub Affichage_grille_numeros(ByVal Condition As String, ByVal Valeur As String)
        ' The number list, entry lists and grid are emptied first, so nothing from the previous
        ' country or lot remains.
        Affichage_grille_vide()
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
        Commande.CommandText = "SELECT DISTINCT Choix_edition_sort FROM LOTS WHERE " & Condition & " AND Choix_edition_sort IS NOT NULL ORDER BY Choix_edition_sort"
        Commande.Parameters.AddWithValue("Valeur", Valeur)
        Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
        While Lecteur.Read()
            ' Each number is stored as a Double. The double-click handler depends on this when it
            ' searches with IndexOf(CDbl(...)).
            Choix_edition_sort.Items.Add(CDbl(Lecteur.GetValue(0)))
        End While
        Lecteur.Close()
        Affichage_grille_edit_actualites()
    End Sub

    ''' <summary>
    ''' Lists the entries of the chosen country that carry the number Actualite_cherchee_encours, with
    ''' their keys (LOTS.Id) in the parallel hidden list Liste_actualites_valeurs.
    ''' </summary>
    Private Sub Affichage_grille_edit_lot_pour_pays()
        Liste_actualites.Items.Clear()
        Liste_actualites_valeurs.Items.Clear()
        ' Lots, and a number that is not numeric, leave the entry lists empty. This check also
        ' guards the CDbl below.
        If Choix_Pays = APP_EDIT_separation Or Not IsNumeric(Actualite_cherchee_encours) Then Exit Sub
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
        Commande.CommandText = "SELECT Id, [Lot/Annee- jour] FROM LOTS WHERE Pays = ? AND Choix_edition_sort = ? ORDER BY [Lot/Annee- jour]"
        Commande.Parameters.AddWithValue("Pays", Choix_Pays)
        ' The parameters are added in the order of the "?" marks: country first, then number.
        Commande.Parameters.AddWithValue("Numero", CDbl(Actualite_cherchee_encours))
        Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
        While Lecteur.Read()
            ' Both lists are filled in step, so entry i in Liste_actualites has its key at index i
            ' in Liste_actualites_valeurs.
            Liste_actualites_valeurs.Items.Add(Lecteur.GetValue(0))
            Liste_actualites.Items.Add(Lecteur.GetValue(1))
        End While
        Lecteur.Close()
    End Sub

    ''' <summary>
    ''' Shows in the grid the LOTS rows of the chosen country, or of the chosen lot when no country is
    ''' chosen: country, entry and number.
    ''' </summary>
    Private Sub Affichage_grille_edit_actualites()
        Annuaire_affiche.Rows.Clear()
        Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
        ' A chosen country takes precedence over a chosen lot. With neither chosen, the grid stays
        ' empty.
        If Choix_Pays <> APP_EDIT_separation Then
            Commande.CommandText = "SELECT Pays, [Lot/Annee- jour], Choix_edition_sort FROM LOTS WHERE Pays = ? ORDER BY Choix_edition_sort, [Lot/Annee- jour]"
            Commande.Parameters.AddWithValue("Pays", Choix_Pays)
        ElseIf Choix_Lot <> APP_EDIT_separation Then
            Commande.CommandText = "SELECT Pays, [Lot/Annee- jour], Choix_edition_sort FROM LOTS WHERE Pays IS NULL AND [Lot/Annee- jour] = ? ORDER BY Choix_edition_sort"
            Commande.Parameters.AddWithValue("Lot", Choix_Lot)
        Else
            Exit Sub
        End If
        Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
        While Lecteur.Read()
            ' The three columns are filled in query order: country, entry, number.
            Annuaire_affiche.Rows.Add(Lecteur.GetValue(0), Lecteur.GetValue(1), Lecteur.GetValue(2))
        End While
        Lecteur.Close()
    End Sub

    ''' <summary>
    ''' Empties the grid and the lists of numbers and entries (nothing left to show).
    ''' </summary>
    Private Sub Affichage_grille_vide()
        Annuaire_affiche.Rows.Clear()
        Choix_edition_sort.Items.Clear()
        Liste_actualites.Items.Clear()
        Liste_actualites_valeurs.Items.Clear()
    End Sub

    ''' <summary>
    ''' Lists the lines of the current binder's history file (Historique_Pays&lt;binder&gt;.txt, UTF-8);
    ''' an absent file leaves the list empty.
    ''' </summary>
    Private Sub Affichage_grille_historique()
        Pays_de_edit.Items.Clear()
        Dim Fichier_historique As String = Dossier_Appli & "\Historique_Pays\Historique_Pays" & CheckedList_Collections.SelectedIndex & ".txt"
        If File.Exists(Fichier_historique) Then
            For Each Ligne As String In File.ReadAllLines(Fichier_historique, System.Text.Encoding.UTF8)
                ' Lines equal to APP_EDIT_separation are not listed.
                If Ligne <> APP_EDIT_separation Then Pays_de_edit.Items.Add(Ligne)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Starts a new, empty collection in the live database: every stamp (Timbres) and every entry
    ''' (LOTS) is deleted in one transaction (the file was saved first by Bouton_Vider_Click), then the
    ''' catalogue lists are reloaded.
    ''' </summary>
    Private Sub Nouvelle_collecte()
        ' Both tables are emptied in one transaction. On any error the rollback keeps both intact,
        ' and the catalogue lists are reloaded either way.
        Dim Transaction As OleDbTransaction = BddTimbres.BeginTransaction()
        Try
            Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
            Commande.Transaction = Transaction
            Commande.CommandText = "DELETE FROM Timbres"
            Commande.ExecuteNonQuery()
            Commande.CommandText = "DELETE FROM LOTS"
            Commande.ExecuteNonQuery()
            Transaction.Commit()
        Catch ex As Exception
            Transaction.Rollback()
        End Try
        Chargement_Choix()
    End Sub

#End Region
#Region "téléchargement"

    ''' <summary>
    ''' The live connection is closed so that the file zf can be copied as the binder's archive. The
    ''' copy's write time is shown, APP_EDIT_creer_ma_BDD is run on the copy, and finally a fresh
    ''' live connection is opened.
    ''' </summary>
    Private Sub Bouton_Sauvegarde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_Sauvegarde.Click
        Try
            Bouton_Vider.Enabled = False
            BddTimbres.Close()
            ' Str puts a leading space before a positive number and Trim removes it. For example,
            ' Index_Classeur_Courant 3 gives " 3", then "3".
            If File.Exists(Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO) Then
                File.Delete(Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO)
            End If
            File.Copy(zf, Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO, True)
            뀀뀊.Text = msge_copie & zf & msg_copie & Trim(Str(Index_Classeur_Courant)) & msg_copie_1
            If File.Exists(Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO) Then
                TextBox_Sauve.Text = msge_derniere_met_a_jour & Trim(Str(Index_Classeur_Courant)) & msg_derniere_met_a_jour_1 & FormatDateTime(File.GetLastWriteTime(Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO), DateFormat.LongDate) & msge_derniere_met_a_jour_point & FormatDateTime(File.GetLastWriteTime(Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO), DateFormat.ShortTime)
                ' This local BddTimbres hides the form's field, so the statement below runs on the
                ' archive copy while the field stays closed.
                Dim BddTimbres As New OleDbConnection(ConnectionString_00 & Dossier_Appli & APP_EDIT_annuaire & Trim(Str(Index_Classeur_Courant)) & file_extension_DAO)
                BddTimbres.Open()
                Try
                    Dim RequeteBddTimbres As OleDbCommand
                    RequeteBddTimbres = BddTimbres.CreateCommand
                    RequeteBddTimbres.CommandText = APP_EDIT_creer_ma_BDD
                    ' Any error from this statement is ignored, and the copied file is kept.
                    RequeteBddTimbres.ExecuteNonQuery()
                Catch ex As Exception

                End Try
                BddTimbres.Close()
            End If
        Catch ex As Exception
        End Try
        ' This runs even when the copy failed, so the form always ends with an open live
        ' connection.
        BddTimbres = New OleDbConnection(APP_OPEN_avec_extension)
        BddTimbres.Open()

        Timer_025.Start()
        Bouton_Vider.Enabled = True
        Bouton_Restaurer.Enabled = True

    End Sub

    ''' <summary>
    ''' A backup of the database file is made, the binder's history file is moved aside, and all
    ''' edition lists and labels are reset. Nouvelle_collecte runs last and deletes every row.
    ''' </summary>
    Private Sub Bouton_Vider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_Vider.Click
        Bouton_Exportmdb.Enabled = False
        Bouton_Restaurer.Enabled = False
        If File.Exists(zf) Then
            BddTimbres.Close()
        End If

        If File.Exists(Dossier_Appli & file_name_dao_timbrecollect) Then
            ' The backup is overwritten on each click, so it holds the database as it was just
            ' before this clear.
            File.Copy(Dossier_Appli & file_name_dao_timbrecollect, Dossier_Appli & file_name_dao_timbrecollect_backnd, True)

            뀀뀊.Text = msge_copie & zf & msg_copie

            BddTimbres = New OleDbConnection(APP_OPEN_avec_extension)
            BddTimbres.Open()

            Dim Fichier_historique = Dossier_Appli & "\Historique_Pays\Historique_Pays" & CheckedList_Collections.SelectedIndex & ".txt"
            ' The backup history name is the same path without ".txt", so
            ' Affichage_grille_historique no longer finds a file and shows an empty list.
            Dim Fichier_historique_sauvegarde = Dossier_Appli & "\Historique_Pays\Historique_Pays" & CheckedList_Collections.SelectedIndex & ""
            If File.Exists(Fichier_historique) Then
                File.Copy(Fichier_historique, Fichier_historique_sauvegarde, True)
                File.Delete(Fichier_historique)
            End If

            Affichage_grille_edit()
            Affichage_grille_vide()
            Affichage_grille_historique()
        Else
            뀀뀊.Text = msg_pas_de_dao
            BddTimbres = New OleDbConnection(APP_OPEN_avec_extension)
            BddTimbres.Open()
        End If

        edit_ordre_special.Image = My.Resources.croix_rouge
        edit_ordre_pays.Image = My.Resources.croix_rouge
        edit_ordre_lot.Image = My.Resources.croix_rouge
        Message_copie.Text = APP_EDIT_separation
        Label123.Text = APP_EDIT_jamais_mis_a_jour
        Label124.Visible = False
        Choix_Action.Text = APP_EDIT_indicator
        Choix_Sort_Historique.Text = APP_EDIT_tous_afficher
        Choix_pays_et_indicatifs_button.Text = APP_EDIT_separation
        Choix_pays_et_indicatifs_Historique.Text = APP_EDIT_separation
        Pays_indicatif_choisi.Text = APP_EDIT_separation
        Lot_indicatif_choisi.Text = APP_EDIT_separation
        Choix_pays_new_actu.Items.Clear()
        Choix_edition_pays.Items.Clear()
        Choix_edition_tri.Items.Clear()
        Actualite_cherchee.Items.Clear()
        Actualite_affectee.Items.Clear()
        Edition_pays_a_affecter.Items.Clear()
        Me.Choix_Edition.Items.Clear()
        Me.Choix_Edition.Enabled = False
        Me.Annuaire_affiche.Rows.Clear()
        Historique_Lot_Choisi.Text = APP_EDIT_separation
        ' This assumes Choix_Pays_Historique holds at least one item.
        Choix_Pays_Historique.SelectedIndex = 0
        Choix_Pays_Historique.Enabled = False
        Choix_edition_lot.Items.Clear()
        Me.Pays_de_edit.Items.Clear()
        Me.Action_choisie.ClearSelected()
        Pays_Collectes.Text = APP_EDIT_separation
        Tout_cocher_button.Text = APP_EDIT_separation
        MajProgBar(0.2)
        Timer_025.Start()
        뀀뀧.Enabled = False
        Bouton_ImportAccess.Focus()
        꿍뀕 = True
        꿍뀷 = True
        꿍꿋 = True

        ' The rows are deleted only after the file backup above, so the backup still contains
        ' them.
        Nouvelle_collecte()
    End Sub

#End Region


End Class
