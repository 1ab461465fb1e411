' Handlers for the collection form. Two menu commands rewrite the pair of values that
' Recherche_cases returns for each stamp and move the surplus into the stamp's Dispoliste record;
' the other handlers toggle, filter, resize and enable controls. Both commands take the selected
' albums one at a time and select each album alone before reading Liste_Timbres2,
' ListBox_Clés_Collection, ListBox_Dispoliste and ListBox_Clés_Dispoliste. They then run every
' update for that album in one transaction, using the shared BddTimbres connection,
' RequeteBddTimbres command and ConnectBddTimbres transaction. Because the Using block disposes
' BddTimbres, a new open connection is assigned after each album, and the original album selection
' is put back at the end. Button_Filtre_Click shows or hides DataGrid_Listes rows from the values
' in columns 11 and 12, and ComboBox_Recherche_SelectedIndexChanged decides when that filter can
' be used.
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ' Variables liées à une BD accessible par 2 fonctions
    ' Les autres indicateurs sont ceux de Collector.12 (꿍뀷, 꿍뀕), 14 (꿍끀) et 53 (꿍뀇, 꿍뀞).
    Dim FiltreCasesActif, BlocageAlbum As Boolean ' variables permettant de faire tourner le soft seulement dans certaines conditions
    ''' <summary>
    ''' Held as Object and passed through CStr when the checkbox state is saved, so it must hold a
    ''' full registry key path that starts with a root name such as HKEY_CURRENT_USER; otherwise
    ''' Registry.SetValue rejects it.
    ''' </summary>
    Private ReadOnly key As Object = Cle_Application
    ''' <summary>
    ''' CopierPhotoRecto compares these with the back colours of ListBox_ImagesScannées and
    ''' ListBox_Dispoliste to decide whether that list's selection is the copy source.
    ''' </summary>
    Private ReadOnly Background_Recto, Background_RectoWeb As Color
    ''' <summary>
    ''' CopierPhotoRecto matches MenuDroiteImage against Recto and Recto_Web; Chemin_Complet is the
    ''' path that PictureBox_TimbreActuel_Recharger reloads into PictureBox_Timbre.
    ''' </summary>
    Dim MenuDroiteImage, Chemin_Complet As String
    ''' <summary>
    ''' Raised each time DataGrid_Listes opens an editing control.
    ''' </summary>
    Dim BonSens As Boolean

    ''' <summary>
    ''' TextBox_Année is converted to Double before the face value is checked. Any conversion or
    ''' lookup error is swallowed, and the method returns leaving the selections as they were.
    ''' </summary>
    Private Sub RechercheValeurFaciale(ByVal e As Object, ByVal o As EventArgs)
        Try
            ' zr is shared with the rest of the form and keeps this index even when the method
            ' leaves early or fails later.
            zr = Liste_Pays.Items.IndexOf(ComboBox_Pays.Text)

            Dim c As String = TextBox_Numero_Timbre.Text
            ' The year is read before the country check, so a non-numeric year throws even when
            ' the country is unknown; in both cases no list changes.
            Dim d As Double = TextBox_Année.Text

            If zr = -1 Then
                Exit Sub
            End If
            Liste_Pays.SelectedIndex = zr
            ' IndexOf compares the boxed Double d with each item, so a match needs the list to
            ' hold equal Double values; a string item such as "1998" gives -1, and that clears the
            ' ListBox selection.
            Liste_Années.SelectedIndex = Liste_Années.Items.IndexOf(d)
            ' The stamp list is matched on the raw text, so spacing and case must agree exactly
            ' with the stored items.
            Liste_Timbres.SelectedIndex = Liste_Timbres.Items.IndexOf(c)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For each selected album, when a stamp's first value exceeds 1 and its second value is 2 or
    ''' more, lowers the second value to 1 and subtracts the same amount from the first. That amount
    ''' is added to both values of the stamp's Dispoliste record, or sent through the
    ''' deplacer_timbre update when the stamp is not in ListBox_Dispoliste.
    ''' </summary>
    Private Sub DedoublageCasesAvant(ByVal e As Object, ByVal o As EventArgs) Handles DéplacerLesDoublesOblVersLaDispolisteToolStripMenuItem.Click
        Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgTraitementEnCours

        Cursor = Cursors.WaitCursor
        꿍뀕 = True
        꿍뀷 = True
        ' With no album selected this is -1: TableauIndices is an empty array, the loop is
        ' skipped, and only the reload and restore steps run.
        Dim MaxSelectedIndex = Liste_Années.SelectedItems.Count - 1
        Dim TableauIndices(MaxSelectedIndex) As Integer
        ' The indices are copied first because every pass below clears and replaces the album
        ' selection.
        Liste_Années.SelectedIndices.CopyTo(TableauIndices, 0)

        '##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES #####
        For index As Integer = 0 To MaxSelectedIndex
            ' Albums are handled one at a time. Selecting only this album refills the stamp
            ' lists that the arrays below are built from. 꿍끀 is raised only
            ' while the selection is cleared.
            꿍끀 = True
            Liste_Années.ClearSelected()
            꿍끀 = False
            Liste_Années.SelectedIndex = TableauIndices(index)

            ' Sized from the lists after the album is selected; an empty list gives -1 and an
            ' empty array, so the loops over it do nothing.
            Dim NewMaxSelectedIndex = Liste_Timbres2.Items.Count - 1
            Dim AncienNumeroTimbre(NewMaxSelectedIndex), NomComplet(NewMaxSelectedIndex) As Object
            Dim Index_Ancien_Numero_Timbre(NewMaxSelectedIndex) As Integer
            Dim MaxNombreAncienneColonne = ListBox_Dispoliste.Items.Count - 1 'détecction d'anciennes colonnes
            Dim AncienneColonne(MaxNombreAncienneColonne) As Object
            Dim Index_AncienneColonne(MaxNombreAncienneColonne) As Integer

            ' NomComplet holds display names, used to find the stamp by name in
            ' ListBox_Dispoliste; AncienNumeroTimbre holds the matching database keys.
            Liste_Timbres2.Items.CopyTo(NomComplet, 0)

            ' These index tables are the identity. Item i of Liste_Timbres2 pairs with key i of
            ' ListBox_Clés_Collection, and item j of ListBox_Dispoliste pairs with key j of
            ' ListBox_Clés_Dispoliste, so each pair of lists must share order and length.
            For i As Integer = 0 To NewMaxSelectedIndex
                Index_Ancien_Numero_Timbre(i) = i
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                Index_AncienneColonne(i) = i
            Next

            For i As Integer = 0 To NewMaxSelectedIndex
                AncienNumeroTimbre(i) = ListBox_Clés_Collection.Items.Item(Index_Ancien_Numero_Timbre(i))
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                AncienneColonne(i) = ListBox_Clés_Dispoliste.Items.Item(Index_AncienneColonne(i))
            Next

            ' Using disposes BddTimbres at End Using after both success and failure, which is why
            ' a fresh connection is opened after each album.
            Using BddTimbres
                Try
                    ' One transaction per album: each album is committed or dropped as a whole,
                    ' and albums already committed stay committed if a later one fails.
                    ConnectBddTimbres = BddTimbres.BeginTransaction
                    ' OleDb will not run a command on a connection with a pending transaction
                    ' unless the command's Transaction is set, so both properties are set before
                    ' any query.
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    For i As Integer = 0 To NewMaxSelectedIndex
                        ' Each stamp's row is fetched by appending its key to Recherche_cases; if
                        ' no row comes back, GetValue throws and the whole album goes to the
                        ' Catch.
                        RequeteBddTimbres.CommandText = Recherche_cases & AncienNumeroTimbre(i)
                        Dim LecteurBddTimbres As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                        LecteurBddTimbres.Read()
                        Dim Valeur_Photo1_Defaut As Integer = LecteurBddTimbres.GetValue(0)
                        Dim Valeur_Photo2_Defaut As Integer = LecteurBddTimbres.GetValue(1)
                        ' The reader must be closed before RequeteBddTimbres gets new text and
                        ' runs again, since the same command object serves every query.
                        LecteurBddTimbres.Close()
                        Dim zf As Integer = 0
                        Dim zg As Integer = 0
                        ' Example: first value 3 and second 4 give zg = zf = 3; the Dispoliste
                        ' record or the deplacer_timbre update receives 3, and the stamp becomes 0
                        ' and 1. With a second value of 1 or 0, zf is 0 or -1, nothing moves, and
                        ' the stamp is rewritten unchanged.
                        If Valeur_Photo1_Defaut > 1 Then
                            zg = Valeur_Photo2_Defaut - 1
                            zf = zg
                            ' zg is floored at 0 for the final rewrite, while zf keeps its sign
                            ' and decides whether anything moves.
                            If zg < 0 Then
                                zg = 0
                            End If
                            ' A stamp missing from the Dispoliste gets the deplacer_timbre
                            ' update. Otherwise its Dispoliste record (taken at the stamp's
                            ' position in ListBox_Dispoliste) is read and both of its values are
                            ' shifted up by zg.
                            If ListBox_Dispoliste.Items.IndexOf(NomComplet(i)) = -1 And zf > 0 Then
                                RequeteBddTimbres.CommandText = deplacer_timbre1 + CStr(zf) + deplacer_timbre2 + CStr(zg) + deplacer_timbre3 & AncienNumeroTimbre(i)
                                RequeteBddTimbres.ExecuteNonQuery()
                            ElseIf zf > 0 Then
                                RequeteBddTimbres.CommandText = Recherche_cases & AncienneColonne(ListBox_Dispoliste.Items.IndexOf(NomComplet(i)))
                                Dim LecteurBddTimbres3 As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                                LecteurBddTimbres3.Read()
                                ' Both values of the Dispoliste record grow by zg; for example, a
                                ' record of 2 and 0 with zg = 3 is written back as 5 and 3.
                                Dim zh As Integer = LecteurBddTimbres3.GetValue(0) + zg
                                Dim zi As Integer = LecteurBddTimbres3.GetValue(1) + zg
                                LecteurBddTimbres3.Close()

                                RequeteBddTimbres.CommandText = deplacer_case1 + CStr(zh) + deplacer_case2 + CStr(zi) + deplacer_timbre4 & AncienneColonne(ListBox_Dispoliste.Items.IndexOf(NomComplet(i)))
                                RequeteBddTimbres.ExecuteNonQuery()
                            End If

                            ' Runs whenever the first value exceeds 1, even when zf is not
                            ' positive; in that case zg is 0 and the stamp keeps its values.
                            RequeteBddTimbres.CommandText = deplacer_case1 + CStr(Valeur_Photo1_Defaut - zg) + deplacer_case2 + CStr(Valeur_Photo2_Defaut - zg) + deplacer_timbre4 & AncienNumeroTimbre(i)
                            RequeteBddTimbres.ExecuteNonQuery()
                        End If
                    Next
                    ' Commit must come before Close; closing first would drop the album's changes.
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    ' Closing without Commit rolls the album back, so no half-moved doubles are kept.
                    BddTimbres.Close()
                    ' The message appears once per failed album, and the loop goes on with the
                    ' next album.
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using

            ' Reassigned and opened after every album, whether it succeeded or failed, so the next
            ' pass and the rest of the form have an open connection.
            BddTimbres = New OleDbConnection(AccesBddTimbres) 'éviter un bug durant les transactions 
            BddTimbres.Open()
        Next
        '##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES #####

        If Liste_Lots_Thèmes.Items.IndexOf(NonClassé) = -1 Then
            ' Runs once after all albums, not once per album.
            Chargement_Choix()
        End If

        Liste_Années.ClearSelected()
        ' The original selection is restored while 꿍뀞 is raised. The change
        ' handler is then called once directly, with Nothing arguments.
        꿍뀞 = True

        ' In a multi-select ListBox each SelectedIndex assignment adds to the selection, so every
        ' copied album is selected again; working from last to first makes TableauIndices(0) the
        ' last index set.
        For index As Integer = MaxSelectedIndex To 0 Step -1
            Liste_Années.SelectedIndex = TableauIndices(index)
        Next
        꿍뀞 = False
        Bouton_D_Click(Nothing, Nothing)

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends the keystroke string Touches_Envoyer to whichever window has focus, through
    ''' My.Computer.Keyboard.SendKeys.
    ''' </summary>
    Private Sub EnvoyerTouches(ByVal e As Object, ByVal o As EventArgs)
        My.Computer.Keyboard.SendKeys(Touches_Envoyer)
    End Sub

    ''' <summary>
    ''' The wider search list applies only while CheckBox_LongPays is checked; the same check
    ''' guards the narrowing.
    ''' </summary>
    Private Sub ListeRecherche_Agrandir(ByVal e As Object, ByVal o As EventArgs) Handles ListBox_Pays_Lots.MouseEnter
        If CheckBox_LongPays.Checked = True Then
            ListBox_Pays_Lots.Width = 240
        End If
    End Sub

    Private Sub ListeRecherche_Reduire(ByVal e As Object, ByVal o As EventArgs) Handles ListBox_Pays_Lots.MouseLeave
        If CheckBox_LongPays.Checked = True Then
            ListBox_Pays_Lots.Width = 170
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of DedoublageCasesAvant that works on the first value. When the first value
    ''' exceeds the second by more than 1, it is lowered to the second plus 1. The surplus is added
    ''' to the first value of the stamp's Dispoliste record, or sent through the deplacer_timbre
    ''' update with a second amount of 0.
    ''' </summary>
    Private Sub DedoublageCasesArriere(ByVal e As Object, ByVal o As EventArgs) Handles DéplacerLesDoublesNVersLaDispolisteToolStripMenuItem.Click
        Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgTraitementEnCours
        Cursor = Cursors.WaitCursor
        꿍뀕 = True
        꿍뀷 = True
        Dim MaxSelectedIndex = Liste_Années.SelectedItems.Count - 1
        Dim TableauIndices(MaxSelectedIndex) As Integer
        Liste_Années.SelectedIndices.CopyTo(TableauIndices, 0)

        '##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES ##### DÉDOUBLAGE D'ANCIENNES CASES #####
        For index As Integer = 0 To MaxSelectedIndex
            꿍끀 = True
            Liste_Années.ClearSelected()
            꿍끀 = False
            Liste_Années.SelectedIndex = TableauIndices(index)

            Dim NewMaxSelectedIndex = Liste_Timbres2.Items.Count - 1
            Dim AncienNumeroTimbre(NewMaxSelectedIndex), NomComplet(NewMaxSelectedIndex) As Object
            Dim Index_Ancien_Numero_Timbre(NewMaxSelectedIndex) As Integer
            Dim MaxNombreAncienneColonne = ListBox_Dispoliste.Items.Count - 1 'détecction d'anciennes colonnes
            Dim AncienneColonne(MaxNombreAncienneColonne) As Object
            Dim Index_AncienneColonne(MaxNombreAncienneColonne) As Integer

            Liste_Timbres2.Items.CopyTo(NomComplet, 0)

            For i As Integer = 0 To NewMaxSelectedIndex
                Index_Ancien_Numero_Timbre(i) = i
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                Index_AncienneColonne(i) = i
            Next

            For i As Integer = 0 To NewMaxSelectedIndex
                AncienNumeroTimbre(i) = ListBox_Clés_Collection.Items.Item(Index_Ancien_Numero_Timbre(i))
            Next

            For i As Integer = 0 To MaxNombreAncienneColonne
                AncienneColonne(i) = ListBox_Clés_Dispoliste.Items.Item(Index_AncienneColonne(i))
            Next

            ' Same per-album transaction, rollback on failure and reconnection as in
            ' DedoublageCasesAvant.
            Using BddTimbres
                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    For i As Integer = 0 To NewMaxSelectedIndex
                        RequeteBddTimbres.CommandText = Recherche_cases & AncienNumeroTimbre(i)
                        Dim LecteurBddTimbres As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                        LecteurBddTimbres.Read()
                        Dim Valeur_Photo1_Defaut As Integer = LecteurBddTimbres.GetValue(0)
                        Dim Valeur_Photo2_Defaut As Integer = LecteurBddTimbres.GetValue(1)
                        LecteurBddTimbres.Close()
                        Dim zf As Integer = 0
                        Dim zh As Integer = 0
                        zh = 0
                        ' Example: first value 5 and second 1 give zf = 3; the stamp becomes 2 and
                        ' 1, and the Dispoliste record's first value gains 3. First value 3 and
                        ' second 2 give zf = 0, and nothing is written.
                        zf = Valeur_Photo1_Defaut - Valeur_Photo2_Defaut - 1
                        If Valeur_Photo1_Defaut > 1 And zf > 0 Then
                            If zf <= 0 Then
                                zf = 0
                            End If
                            zh = 0
                            If ListBox_Dispoliste.Items.IndexOf(NomComplet(i)) = -1 Then
                                RequeteBddTimbres.CommandText = deplacer_timbre1 + CStr(zf) + deplacer_timbre2 + CStr(zh) + deplacer_timbre3 & AncienNumeroTimbre(i)
                                RequeteBddTimbres.ExecuteNonQuery()
                            Else
                                RequeteBddTimbres.CommandText = Recherche_cases & AncienneColonne(ListBox_Dispoliste.Items.IndexOf(NomComplet(i)))
                                Dim LecteurBddTimbres3 As OleDbDataReader = RequeteBddTimbres.ExecuteReader
                                LecteurBddTimbres3.Read()
                                Dim andi As Integer = LecteurBddTimbres3.GetValue(0) + zf
                                ' Only the first value moves; the record's second value is written
                                ' back as read.
                                Dim zi As Integer = LecteurBddTimbres3.GetValue(1)
                                LecteurBddTimbres3.Close()

                                RequeteBddTimbres.CommandText = deplacer_case1 + CStr(andi) + deplacer_case2 + CStr(zi) + deplacer_timbre4 & AncienneColonne(ListBox_Dispoliste.Items.IndexOf(NomComplet(i)))
                                RequeteBddTimbres.ExecuteNonQuery()
                            End If

                            RequeteBddTimbres.CommandText = deplacer_case1 + CStr(Valeur_Photo1_Defaut - zf) + deplacer_case2 + CStr(Valeur_Photo2_Defaut) + deplacer_timbre4 & AncienNumeroTimbre(i)
                            RequeteBddTimbres.ExecuteNonQuery()
                        End If
                    Next
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    ' Closing without Commit rolls the album back, so no half-moved doubles are kept.
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using

            BddTimbres = New OleDbConnection(AccesBddTimbres) 'éviter un bug durant les transactions 
            BddTimbres.Open()
        Next
        '##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES ##### FIN DÉDOUBLAGE D'ANCIENNES CASES #####

        If Liste_Lots_Thèmes.Items.IndexOf(NonClassé) = -1 Then
            Chargement_Choix()
        End If

        Liste_Années.ClearSelected()
        꿍뀞 = True

        For index As Integer = MaxSelectedIndex To 0 Step -1
            Liste_Années.SelectedIndex = TableauIndices(index)
        Next
        꿍뀞 = False
        Bouton_D_Click(Nothing, Nothing)
        Cursor = Cursors.Default
    End Sub

    Private Sub CheckBoxGaucheShowCases_CheckStateChanged(ByVal e As Object, ByVal o As EventArgs) Handles CheckBoxGaucheShowCases.CheckStateChanged
        ' The CheckState value is saved under AffichageCasesVides on every change, before the
        ' label and grid are updated.
        My.Computer.Registry.SetValue(CStr(key), AffichageCasesVides, CheckBoxGaucheShowCases.CheckState)
        If CheckBoxGaucheShowCases.CheckState = CheckState.Checked Then
            LabelAffichageCases.ForeColor = Color.OrangeRed
            LabelAffichageCases.Text = ActivatedFunc1
            ' Turning the option on empties DataGridView_Timbres at once; turning it off leaves
            ' the grid as it is.
            DataGridView_Timbres.Rows.Clear()
            DataGridView_Timbres.Refresh()
        Else
            LabelAffichageCases.ForeColor = Color.FromArgb(80, 80, 80)
            LabelAffichageCases.Text = DisabledFunct
        End If
    End Sub

    Private Sub ListBox_AlbumÀFiltrer_MouseUp(ByVal e As Object, ByVal o As MouseEventArgs) Handles Liste_Années.MouseUp
        ' Acts only when zd is non-zero. ComboBoxClasseurAlbums index 0 renders through
        ' AfficheHTML and index 1 through AfficheHTMLdePhotos; any other index renders nothing,
        ' though DeplacerWeb is still lowered.
        If zd <> 0 Then
            Cursor = Cursors.WaitCursor
            DeplacerWeb = False
            If ComboBoxClasseurAlbums.SelectedIndex = 0 Then
                AfficheHTML()
            End If
            If ComboBoxClasseurAlbums.SelectedIndex = 1 Then
                AfficheHTMLdePhotos()
            End If
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CheckBoxGauche2_CheckStateChanged(ByVal e As Object, ByVal o As EventArgs) Handles CheckBox_Rech_Photos.CheckStateChanged
        ' Copies the checkbox state into RadButton1 and sets Ancien_Index_Recherche to -1. It then
        ' runs ListeRecherche_SelectedIndexChanged directly with Nothing arguments and refreshes
        ' the lots through Affiche_Lots.
        RadButton1.CheckState = CheckBox_Rech_Photos.CheckState
        Ancien_Index_Recherche = -1
        ListeRecherche_SelectedIndexChanged(Nothing, Nothing)
        Affiche_Lots()
    End Sub

    Private Sub ListBox_AnnéeAlbum_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles ListBox_AnnéesAlbum.SelectedIndexChanged
        Dim w As Integer = ListBox_AnnéesAlbum.SelectedIndex
        ' VB evaluates comparisons left to right, so w = -1 = False means (w = -1) = False, that
        ' is, a year is selected; the ElseIf tests below read the same way.
        If w = -1 = False And (ComboBoxClasseurAlbums.SelectedIndex = 0 Or ComboBoxClasseurAlbums.SelectedIndex = 3) Then
            BlocageAlbum = True
            ' Example: with a year selected, the selector at 0 and Ancien_Index_TabPageAlbums at
            ' 2, the selector moves to 2; a tab index of 0 or 1 moves it to 1, and any other value
            ' leaves it where it is.
            If Ancien_Index_TabPageAlbums = 1 Then
                ComboBoxClasseurAlbums.SelectedIndex = 1
            End If
            If Ancien_Index_TabPageAlbums = 2 Then
                ComboBoxClasseurAlbums.SelectedIndex = 2
            End If
            If Ancien_Index_TabPageAlbums = 0 Then
                ComboBoxClasseurAlbums.SelectedIndex = 1
            End If
        End If
        ' With the selector at 1, BlocageAlbum ends True only when w equals
        ' Ancien_Index_Année_Album; at 2 the test uses Ancien_Index_Classeur_Album; any other
        ' selector value keeps whatever the first block set.
        If w = Ancien_Index_Année_Album And ComboBoxClasseurAlbums.SelectedIndex = 1 Then
            BlocageAlbum = True
            Exit Sub
        ElseIf w = Ancien_Index_Année_Album = False And ComboBoxClasseurAlbums.SelectedIndex = 1 Then
            BlocageAlbum = False
            Exit Sub
        End If
        If w = Ancien_Index_Classeur_Album And ComboBoxClasseurAlbums.SelectedIndex = 2 Then
            BlocageAlbum = True
            Exit Sub
        ElseIf w = Ancien_Index_Classeur_Album = False And ComboBoxClasseurAlbums.SelectedIndex = 2 Then
            BlocageAlbum = False
            Exit Sub
        End If
    End Sub

    Private Sub PictureBox_TimbreActuel_Recharger(ByVal e As Object, ByVal o As EventArgs)
        ' Setting ImageLocation makes the PictureBox load the picture again from Chemin_Complet,
        ' which may be a file path or a URL.
        PictureBox_Timbre.ImageLocation = Chemin_Complet
    End Sub

    Private Sub Button_Filtre_Click(ByVal e As Object, ByVal o As EventArgs) Handles Button_Filtre.Click
        ' Does nothing unless a search is selected. The index of ComboBox_Filtrer_Recherche picks
        ' the rule; -1 matches no case, so only the cursor changes.
        If ListBox_Recherches.SelectedIndex <> -1 Then
            Dim Filtre As Integer = ComboBox_Filtrer_Recherche.SelectedIndex
            Dim zw As Integer
            Dim NombreLignes As Integer = DataGrid_Listes.Rows.Count
            Dim NombreColonnes As Integer = DataGrid_Listes.Columns.Count
            Cursor = Cursors.WaitCursor

            ' Cases 1–4 keep rows where a value is absent (0 or less), 5–8 rows where it is
            ' non-zero, 9–12 rows where it exceeds 1. In each group the four cases need, in order,
            ' both columns (case 1 tests their sum), at least one, column 11, then column 12.
            ' Every row's visibility is reset each time, so filters replace rather than stack.
            Select Case Filtre
                Case 0
                    If NombreLignes = 0 Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If

                    Dim valueVisible As Integer = DataGrid_Listes.GetCellCount(DataGridViewElementStates.Visible)
                    ' Visible is converted to Integer, and VB turns True into -1, so each visible
                    ' column among 4 and 18 adds one to the divisor. Example: 25 columns with only
                    ' column 4 visible gives 25 - 7 + 1 = 19, and 190 visible cells give 10, equal
                    ' to 10 rows, so nothing changes. CInt rounds, so a small shortfall still
                    ' counts as all visible; this case only unhides rows.
                    Dim zs As Integer = DataGrid_Listes.Columns(4).Visible
                    Dim zt As Integer = DataGrid_Listes.Columns(18).Visible

                    If CInt(valueVisible / (NombreColonnes - 7 - zs - zt)) <> NombreLignes Then
                        For i As Integer = 0 To NombreLignes - 1
                            DataGrid_Listes.Rows(i).Visible = True
                        Next
                    End If
                Case 1
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        ' A cell holding Nothing converts to 0, so an empty cell counts as zero.
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zv + zw > 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 2
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zv > 0 And zw > 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 3
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        If zv > 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 4
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zw > 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 5
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zv = 0 Or zw = 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 6
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zv = 0 And zw = 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 7
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        If zv = 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 8
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zw = 0 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 9
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zv <= 1 Or zw <= 1 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 10
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zv <= 1 And zw <= 1 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 11
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        Dim zv As Integer = DataGrid_Listes.Item(11, i).Value
                        If zv <= 1 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
                Case 12
                    For i As Integer = 0 To DataGrid_Listes.RowCount - 1
                        zw = DataGrid_Listes.Item(12, i).Value
                        If zw <= 1 Then
                            DataGrid_Listes.Rows(i).Visible = False
                        Else
                            DataGrid_Listes.Rows(i).Visible = True
                        End If

                    Next
            End Select

            ' The heading and totals are rebuilt from the rows left visible.
            If ComboBox_Filtrer_Recherche.SelectedIndex <> -1 Then
                INDICATEURS()
            End If

            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ComboBox_Recherche_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles ListBox_Recherches.SelectedIndexChanged
        ' This reads as (SelectedIndex = 15) = True: reselecting search 15 when it was already the
        ' previous search does nothing.
        If Ancien_Index_Recherche = 15 And ListBox_Recherches.SelectedIndex = 15 = True Then Exit Sub
        ' With no country chosen, the first country is selected, if any, and nothing else is set
        ' in this pass.
        If ListBox_Pays_Lots.SelectedIndex = -1 Then
            If ListBox_Pays_Lots.Items.Count > 0 Then
                ListBox_Pays_Lots.SelectedIndex = 0
            End If
        Else
            ' Searches 17 to 30 enable the filter controls and raise FiltreCasesActif.
            If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Then
                Cursor = Cursors.Default

                Button_Filtre.Enabled = True
                ComboBox_Filtrer_Recherche.Enabled = True
                CheckBox_Rechercher.Enabled = True

                Button_Filtre.BackColor = Color.LemonChiffon
                ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon

                FiltreCasesActif = True
            Else
                Button_Filtre.BackColor = Color.WhiteSmoke
                Button_Filtre.Enabled = False

                ' Outside that range the button is disabled. The filter list stays usable for
                ' searches 9 and 10 while the grid has rows, is disabled when the grid is empty,
                ' and otherwise keeps its previous state.
                If (ListBox_Recherches.SelectedIndex = 9 Or ListBox_Recherches.SelectedIndex = 10) And DataGrid_Listes.Rows.Count <> 0 Then
                    ComboBox_Filtrer_Recherche.BackColor = Color.LemonChiffon
                    ComboBox_Filtrer_Recherche.Enabled = True
                Else
                    If DataGrid_Listes.Rows.Count = 0 Then
                        ComboBox_Filtrer_Recherche.BackColor = Color.WhiteSmoke
                        ComboBox_Filtrer_Recherche.Enabled = False
                    End If
                End If

                CheckBox_Rechercher.Enabled = False

                ' An unset album selector defaults to index 1.
                If ComboBoxClasseurAlbums.SelectedIndex = -1 Then
                    ComboBoxClasseurAlbums.SelectedIndex = 1
                End If
            End If
        End If
    End Sub

    Private Sub NuméroAlbumSuivant(ByVal e As Object, ByVal o As EventArgs) Handles Bouton_Suivant.Click
        ' The album number advances by one only when a next entry exists. The selection is
        ' cleared first with 꿍뀇 raised, and the change handler is called
        ' directly afterwards.
        If Liste_Timbres.SelectedIndex < Liste_Timbres.Items.Count - 1 Then 'J'enpeche l'incr'ementation du n° si le curseur depasse le dernier index
            ' Example: with no stamp selected and three items, -1 < 2, so index 0 gets selected;
            ' with an empty list the test -1 < -1 fails and nothing happens.
            Dim Numéro1 As Integer = Liste_Timbres.SelectedIndex
            꿍뀇 = True
            Liste_Timbres.ClearSelected()
            Liste_Timbres.SelectedIndex = Numéro1 + 1
            Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub DataGridView_Cases_Verifier(ByVal e As Object, ByVal o As EventArgs) Handles DataGrid_Listes.EnabledChanged
        ' Under Mono a modal dialog disables the form and, with it, the grid: only the grid's own
        ' disabling counts.
        If DataGrid_Listes.Enabled = False And Enabled Then
            TabControl_Albums.SelectedIndex = 2
        End If
    End Sub

    Private Sub DataGridView_EditingControlShowing(ByVal e As Object, ByVal o As DataGridViewEditingControlShowingEventArgs) Handles DataGrid_Listes.EditingControlShowing
        BonSens = True
    End Sub

    Private Sub AjusterTailleImage(ByVal e As Object, ByVal o As EventArgs) Handles TextBox_DimensionsProposées.Leave

        ' The text must read width, a space, x, a space, height, as in "400 x 300"; without the
        ' spaced separator Split returns one element and Dimensions(1) throws. Lowercasing first
        ' lets an upper-case X match.
        Dim Dimensions As Object = Split(Trim(TextBox_DimensionsProposées.Text.ToLower.Replace("X", "x")), " x ")
        ' Assigning a string to Integer converts it implicitly: non-numeric text throws, and a
        ' decimal such as 12.6 rounds to 13.
        Dim Largeur As Integer = Dimensions(0) ' conversion des resultats en integer
        Dim Hauteur As Integer = Dimensions(1)

        ' Both sides must exceed 3; otherwise the text is reset from ComboBox_Thème and its
        ' change handler rerun.
        If Largeur > 3 And Hauteur > 3 Then 'Si le nom de l'image n'est pas conforme à la norme
            ' The longer side becomes 325 and the other is scaled by the ratio. Example: 400 x 300
            ' gives 325 by 243.75, rounded to 244, placed at (140, 212 - 121.875), which is (140,
            ' 90); 300 x 400 gives 244 by 325 at (181, 50). Portrait images centre on x = 303,
            ' landscape ones on y = 212.
            If Largeur / Hauteur <= 1 Then
                PictureBox_Pochette.Size = New Size(325 * (Largeur / Hauteur), 325)
                PictureBox_Pochette.Location = New Point(303 - ((325 * (Largeur / Hauteur)) / 2), 50)
            Else
                PictureBox_Pochette.Size = New Size(325, 325 * (Hauteur / Largeur))
                PictureBox_Pochette.Location = New Point(140, 212 - (325 * (Hauteur / Largeur)) / 2)
            End If
        Else
            TextBox_DimensionsProposées.Text = ComboBox_Thème.Text
            TextBoxModifNom4_TextChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub ComboBox_NatureTimbre_SelectedIndexChanged(ByVal e As Object, ByVal o As EventArgs) Handles ComboBox_Lots.SelectedIndexChanged
        ' "Muet" and NonClassé lead to identical branches that lock the lot, country, year and
        ' number fields in WhiteSmoke; any other lot unlocks them, with the LemonChiffon colour
        ' used for editable fields.
        If ComboBox_Lots.Text = "Muet" Then
            ComboBox_Lots.Enabled = False
            ComboBox_Pays.Enabled = False
            TextBox_Année.Enabled = False
            TextBox_Numero_Timbre.Enabled = False
            TextBox_Année.BackColor = Color.WhiteSmoke
            TextBox_Numero_Timbre.BackColor = Color.WhiteSmoke
        Else
            If ComboBox_Lots.Text = NonClassé Then
                ComboBox_Lots.Enabled = False
                ComboBox_Pays.Enabled = False
                TextBox_Année.Enabled = False
                TextBox_Numero_Timbre.Enabled = False
                TextBox_Année.BackColor = Color.WhiteSmoke
                TextBox_Numero_Timbre.BackColor = Color.WhiteSmoke
            Else
                ComboBox_Lots.Enabled = True
                ComboBox_Pays.Enabled = True
                TextBox_Année.Enabled = True
                TextBox_Numero_Timbre.Enabled = True
                TextBox_Année.BackColor = Color.LemonChiffon
                TextBox_Numero_Timbre.BackColor = Color.LemonChiffon
            End If
        End If
    End Sub

    Private Sub CopierPhotoRecto(ByVal e As Object, ByVal o As EventArgs) Handles CopierImageToolStripMenuItem.Click
        ' For Recto, the scanned-image list is the source only when it has a selection and its
        ' back colour equals Background_Recto; for Recto_Web, the Dispoliste is the source under
        ' the same rule with Background_RectoWeb. Every other case falls back to
        ' CopiePhotoRectoScanvers4.
        Select Case MenuDroiteImage
            Case Recto
                If ListBox_ImagesScannées.SelectedItems.Count <> 0 And ListBox_ImagesScannées.BackColor = Background_Recto Then
                    CopiePhotoRectoScanvers3()
                Else
                    CopiePhotoRectoScanvers4()
                End If

            Case Recto_Web
                If ListBox_Dispoliste.SelectedItems.Count <> 0 And ListBox_Dispoliste.BackColor = Background_RectoWeb Then
                    CopiePhotoRectoScanvers()
                Else
                    CopiePhotoRectoScanvers4()
                End If
            Case Else
                CopiePhotoRectoScanvers4()
        End Select
    End Sub

    ' Routines this file calls that no file defines and no twin matches; nothing shows what they
    ' do, so they do nothing.
    ' TextBoxModifNom4_TextChanged: the change handler of TextBox_DimensionsProposées.
    Private Sub TextBoxModifNom4_TextChanged(ByVal e As Object, ByVal o As EventArgs)
    End Sub

    ' CopiePhotoRectoScanvers, CopiePhotoRectoScanvers3, CopiePhotoRectoScanvers4: copy the recto
    ' picture from the Dispoliste, from the scanned images, or from the current stamp.
    Private Sub CopiePhotoRectoScanvers()
    End Sub

    Private Sub CopiePhotoRectoScanvers3()
    End Sub

    Private Sub CopiePhotoRectoScanvers4()
    End Sub

End Class
