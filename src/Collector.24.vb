Imports System.Data.Odbc
Imports System.Data
Imports DAO
Imports Excel = Microsoft.Office.Interop.Excel
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports System.Net.Mail
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Full path of the current stamp's thumbnail file. When a stamp is saved, the country or
    ''' reference text inside it is replaced to build the new file name.
    ''' </summary>
    Dim Chemin_Miniature As String
    ''' <summary>
    ''' Full path of the stamp's second image file. It is rewritten by the same replacements as the
    ''' thumbnail path.
    ''' </summary>
    Dim Chemin_Vignette As String
    ''' <summary>
    ''' Year last chosen, kept as text. After a save it is compared with the year box to decide
    ''' whether the lists must be rebuilt.
    ''' </summary>
    Dim Choix_Valeur As String
    ''' <summary>
    ''' Set to True as soon as Valider_Modification starts saving an edit.
    ''' </summary>
    Dim Mise_A_Jour As Boolean
    ''' <summary>
    ''' Cleared when an edit is saved, since the pending input is then being written.
    ''' </summary>
    Dim Saisie_Modifiee As Boolean
    Dim Image_Courante As Object
    Dim Dimension_Photos As Double
    Dim Image_Source As Object
    Dim Dimension_Panneau_Photos As RectangleF
    Private ReadOnly Verrou As Object
    Dim Photo_Numero As Integer
    Dim Photo_Precedente As Object
    Dim Photo_Suivante As Object
    Dim Photo_Active As Object
    Dim Jeu_Photos() As Object
    Private ReadOnly Verrou_Photos As Object
    Dim Echelle_Photo As Double
    ''' <summary>
    ''' Back color that marks the main stamp list as the active grid. A list carrying this color
    ''' supplies the stamp key instead of the secondary grids.
    ''' </summary>
    Private ReadOnly Couleur_Selection As Color
    ''' <summary>
    ''' Selects which secondary grid, and so which hidden key list, gives the stamp key when saving.
    ''' </summary>
    Dim Nom_Grille_Active As String
    Dim Grille_Active As Object
    ''' <summary>
    ''' Cleared after a country is renamed, so the country list counts as stale.
    ''' </summary>
    Dim Liste_A_Jour As Boolean
    Dim _IndexSelect As Integer
    ''' <summary>
    ''' Set whenever a warning has been written to the origin info label.
    ''' </summary>
    Dim Message_Affiche As Boolean

    ''' <summary>
    ''' Saves the edited stamp card. It finds the stamp key from whichever grid is active, renames a
    ''' country when no stamp is chosen, and lets Modifie_Timbre write the stamp. It then copies or
    ''' renames the image files to match a new country or reference, and reloads and reselects the
    ''' lists. Nothing happens unless the country list or the lot list has items and a selection.
    ''' </summary>
    Private Sub Valider_Modification(sender As Object, e As EventArgs) Handles Bouton_Modifier.Click
        Dim Modifie As Boolean = False
        If Not (Liste_Pays.Items.Count = 0 And Liste_Lots_Thèmes.Items.Count = 0) AndAlso Not (Liste_Pays.SelectedItems.Count = 0 And Liste_Lots_Thèmes.SelectedItems.Count = 0) Then
            Dim Nouveau_Pays As Object = Trim(ComboBox_Pays.Text)
            Dim Nouveau_Lot As Object = Trim(ComboBox_Lots.Text)
            ' A stamp cannot take the same text as both country and lot. The warning goes to the
            ' info label and nothing is saved.
            If Nouveau_Pays = Nouveau_Lot Then
                Message_Affiche = True
                Label_ListeTimbresInfoOrigine.ForeColor = Color.DarkRed
                Label_ListeTimbresInfoOrigine.Font = New Font(Label_ListeTimbresInfoOrigine.Font, FontStyle.Bold)
                Label_ListeTimbresInfoOrigine.Text = ""
                Exit Sub
            End If
            ' Country chosen before the edit. It is kept so the database update and the file paths
            ' can replace the old name with the new one.
            Dim Ancien_Pays As Object = Choix_Pays
            Dim Nouvelle_Valeur As Object = TextBox_Année.Text
            Dim Nouvelle_Reference As Object = TextBox_Numero_Timbre.Text
            Dim Identifiant As Object = 0
            ' Captured now, before the reload repaints the lists. This lets the display type be
            ' restored below only if the main list was the active grid.
            Dim Couleur_Grille As Color = Liste_Timbres.BackColor
            Descriptif_tsr_num_Tb.BackColor = Color.White
            Saisie_Modifiee = False
            Mise_A_Jour = True
            Dim Texte_Commentaire, Texte_Description As Object
            ' Each case reads the key at the same index in a hidden key list that runs parallel to
            ' the visible list. With no selection the key stays 0.
            Select Case Nom_Grille_Active
                Case ""
                    If Liste_Timbres2.SelectedIndex <> -1 Then
                        Identifiant = ListBox_Clés_Collection.Items(Liste_Timbres2.SelectedIndex)
                    End If
                Case ""
                    If ListBox_Dispoliste.SelectedIndex <> -1 Then
                        Identifiant = ListBox_Clés_Dispoliste.Items(ListBox_Dispoliste.SelectedIndex)
                    End If
                Case ""
                    If ListBox_Mancoliste.SelectedIndex <> -1 Then
                        Identifiant = ListBox_Clés_Mancoliste.Items(ListBox_Mancoliste.SelectedIndex)
                    End If
            End Select
            ' The main stamp list overrides the secondary grids, but only while it carries the
            ' selection color.
            If Not (Liste_Timbres.SelectedIndex = -1) And Liste_Timbres.BackColor = Couleur_Selection Then
                Identifiant = ListBox_Clés_Timbres.Items(Liste_Timbres.SelectedIndex)
            End If
            ' Reset here so that only a failure in the steps below, the rename or Modifie_Timbre,
            ' can stop the file and list updates.
            Erreur = 0
            ' A key of 0 means no stamp is selected, so the edit is treated as a rename of the
            ' selected country.
            If Identifiant = 0 Then
                ' With a lot chosen and no stamp, there is no country to rename.
                If Liste_Pays.SelectedItem Is Nothing Then Exit Sub
                ' Renaming onto a name the list already holds is refused. This keeps country names
                ' unique in the list.
                If Liste_Pays.Items.IndexOf(Nouveau_Pays) <> -1 Then
                    Message_Affiche = True
                    Label_ListeTimbresInfoOrigine.ForeColor = Color.DarkRed
                    Label_ListeTimbresInfoOrigine.Font = New Font(Label_ListeTimbresInfoOrigine.Font, FontStyle.Bold)
                    Label_ListeTimbresInfoOrigine.Text = "" + Liste_Pays.SelectedItem.ToString() + "" + Nouveau_Pays + ""
                    Exit Sub
                End If
                If MsgBox("" + Liste_Pays.SelectedItem.ToString() + "" + Nouveau_Pays + "" + "" + "", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "") = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                ' The rename runs as one transaction and is committed before the connection is
                ' closed. Using disposes BddTimbres on exit, so a fresh connection is built and
                ' opened right after the block.
                Using BddTimbres
                    Try
                        ConnectBddTimbres = BddTimbres.BeginTransaction()
                        RequeteBddTimbres.Connection = BddTimbres
                        RequeteBddTimbres.Transaction = ConnectBddTimbres
                        RequeteBddTimbres.CommandText = "" + GetStringPays(Nouveau_Pays) + "" + GetStringPays(Ancien_Pays) + "" + GetStringPays(Ancien_Pays) + ""
                        RequeteBddTimbres.ExecuteNonQuery()
                        ConnectBddTimbres.Commit()
                        BddTimbres.Close()
                    Catch ex As Exception
                        BddTimbres.Close()
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                        ' An Erreur value of 1 marks the failed update. The check after the
                        ' connection is reopened uses it to stop before touching folders.
                        Erreur = 1
                    End Try
                End Using
                ' The new connection is opened before the error check, so the form still has an
                ' open connection even after a failed rename.
                BddTimbres = New OleDbConnection("")
                BddTimbres.Open()
                ' A country the base did not rename keeps its folder and stays the current one.
                If Erreur = 1 Then Exit Sub
                Liste_A_Jour = False
                ' The folder move is best effort. A failure only shows a message, and the country
                ' is still switched to the new name.
                Try
                    If Directory.Exists(Dossier_Appli & "" & CStr(Ancien_Pays)) Then
                        Directory.Move(Dossier_Appli & "" & CStr(Ancien_Pays), Dossier_Appli & "" & CStr(Nouveau_Pays))
                    End If
                Catch ex As Exception
                    MsgBox("" + Liste_Pays.SelectedItem.ToString() + "" + Nouveau_Pays + "" + "" + "", MsgBoxStyle.Critical, "")
                End Try
                ' The new name becomes the current country before Chargement_Choix rebuilds the
                ' lists, so the renamed entry exists and can be selected.
                Choix_Pays = CStr(Nouveau_Pays)
                Chargement_Choix()
                Liste_Pays.SelectedItem = Nouveau_Pays
            End If
            ' When browsing by lot there is no current country, so the stamp's country is read
            ' from the base using its key. The first column of the first row is taken, and
            ' Ancien_Pays stays unchanged if no row comes back.
            If Ancien_Pays = "" And Choix_Lot <> "" Then
                Dim Commande As OleDbCommand = BddTimbres.CreateCommand()
                Commande.CommandText = "" & CStr(Identifiant)
                Dim Lecteur As OleDbDataReader = Commande.ExecuteReader()
                Lecteur.Read()
                If Lecteur.HasRows Then
                    Ancien_Pays = Lecteur.GetValue(0)
                End If
                Lecteur.Close()
            End If
            ' Description and observation texts are captured before Modifie_Timbre and the reloads
            ' below, so they can be written back at the end.
            Texte_Commentaire = RichTextBox_Observation.Text
            Texte_Description = TextBox_Description.Text
            ' Modifie_Timbre writes the stamp with this key. Everything after it runs only if
            ' Erreur is not 1.
            Modifie_Timbre(Identifiant)
            If Erreur <> 1 Then
                ' In lot mode the new country becomes the current one at once. As a result, the
                ' later comparison of Choix_Pays with Nouveau_Pays does not count it as a change.
                Choix_Lot = CStr(Liste_Lots_Thèmes.SelectedItem)
                If Choix_Lot <> "" Then
                    Choix_Pays = CStr(Nouveau_Pays)
                End If
                Try
                    ' Images are copied, not moved, into the new country's folder. Each path is
                    ' built by replacing the old country text with the new one: with France
                    ' renamed Monaco, a thumbnail path containing France gives the same path with
                    ' Monaco. Replace changes every occurrence of the old name in the path.
                    If Ancien_Pays <> Nouveau_Pays Then
                        Dim Nouveau_Chemin_Miniature, Nouveau_Chemin_Vignette As Object
                        Nouveau_Chemin_Miniature = Chemin_Miniature.Replace(Ancien_Pays, Nouveau_Pays)
                        If Not Directory.Exists(Dossier_Appli & "" & CStr(Nouveau_Pays)) Then
                            Directory.CreateDirectory(Dossier_Appli & "" & CStr(Nouveau_Pays))
                        End If
                        ' An existing target is deleted only when the source exists, so the copy
                        ' that follows can take its place. Without a source, the target is left
                        ' alone.
                        If File.Exists(CStr(Nouveau_Chemin_Miniature)) And File.Exists(Chemin_Miniature) Then
                            File.Delete(CStr(Nouveau_Chemin_Miniature))
                        End If
                        If Not File.Exists(CStr(Nouveau_Chemin_Miniature)) And File.Exists(Chemin_Miniature) Then
                            File.Copy(Chemin_Miniature, CStr(Nouveau_Chemin_Miniature))
                        End If
                        Nouveau_Chemin_Vignette = Chemin_Vignette.Replace(Ancien_Pays, Nouveau_Pays)
                        If File.Exists(CStr(Nouveau_Chemin_Vignette)) And File.Exists(Chemin_Vignette) Then
                            File.Delete(CStr(Nouveau_Chemin_Vignette))
                        End If
                        If Not File.Exists(CStr(Nouveau_Chemin_Vignette)) And File.Exists(Chemin_Vignette) Then
                            File.Copy(Chemin_Vignette, CStr(Nouveau_Chemin_Vignette))
                        End If
                    End If
                    ' A changed reference renames the current image files in place, using the same
                    ' text replacement on their paths.
                    If Choix_Référence <> Nouvelle_Reference And Choix_Référence <> "" Then
                        Dim Chemin_Miniature_Ref As Object = Chemin_Miniature.Replace(Choix_Référence, CStr(Nouvelle_Reference))
                        Dim Chemin_Vignette_Ref As Object
                        If File.Exists(Chemin_Miniature) Then
                            ' If the old and new paths differ only in letter case, e.g. reference
                            ' 12a becoming 12A, a direct move would target the source file itself
                            ' on a case-insensitive file system. So the file goes through a
                            ' temporary name in two renames.
                            If Chemin_Miniature_Ref.ToString().ToLower() = Chemin_Miniature.ToString().ToLower() Then
                                ' File-name part of the target path, used as the final name in the
                                ' second rename.
                                Dim Nom_Miniature As String = Mid(CStr(Chemin_Miniature_Ref), InStrRev(CStr(Chemin_Miniature_Ref), "") + 1)
                                Dim Miniature_Temporaire As String = Chemin_Miniature_Ref.ToString().Substring(0, InStrRev(CStr(Chemin_Miniature_Ref), "")).Replace("", "") + ""
                                My.Computer.FileSystem.RenameFile(Chemin_Miniature, "")
                                My.Computer.FileSystem.RenameFile(Miniature_Temporaire, Nom_Miniature)
                            Else
                                ' Otherwise any file already holding the new name is removed
                                ' first, because File.Move fails when the target exists.
                                If File.Exists(CStr(Chemin_Miniature_Ref)) Then
                                    File.Delete(CStr(Chemin_Miniature_Ref))
                                End If
                                File.Move(Chemin_Miniature, CStr(Chemin_Miniature_Ref))
                            End If
                        End If
                        ' The second image follows the same rules as the thumbnail: a two-step
                        ' rename for case-only changes, otherwise delete the target and move.
                        Chemin_Vignette_Ref = Chemin_Vignette.Replace(Choix_Référence, CStr(Nouvelle_Reference))
                        If File.Exists(Chemin_Vignette) Then
                            If Chemin_Vignette_Ref.ToString().ToLower() = Chemin_Vignette.ToString().ToLower() Then
                                Dim Nom_Vignette As String = Mid(CStr(Chemin_Vignette_Ref), InStrRev(CStr(Chemin_Vignette_Ref), "") + 1)
                                Dim Vignette_Temporaire As String = Chemin_Vignette_Ref.ToString().Substring(0, InStrRev(CStr(Chemin_Vignette_Ref), "")).Replace("", "").Replace("", "") + ""
                                My.Computer.FileSystem.RenameFile(Chemin_Vignette, "")
                                My.Computer.FileSystem.RenameFile(Vignette_Temporaire, Nom_Vignette)
                            Else
                                If File.Exists(CStr(Chemin_Vignette_Ref)) Then
                                    File.Delete(CStr(Chemin_Vignette_Ref))
                                End If
                                File.Move(Chemin_Vignette, CStr(Chemin_Vignette_Ref))
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' A file error is shown but does not stop the lists from being reloaded and
                    ' reselected.
                    MsgBox(ex.Message)
                    MsgBox("", MsgBoxStyle.Exclamation, "")
                End Try
                ' If any of the four chosen values differs from the input, the lists must be
                ' rebuilt. Otherwise only the selection is put back.
                If Choix_Pays <> Nouveau_Pays Then
                    Modifie = True
                End If
                If Choix_Lot <> Nouveau_Lot Then
                    Modifie = True
                End If
                If Choix_Valeur <> Nouvelle_Valeur Then
                    Modifie = True
                End If
                If Choix_Référence <> Nouvelle_Reference Then
                    Modifie = True
                End If
                If Modifie Then
                    ' The new values become the current choice before Chargement_Choix, which
                    ' rebuilds the lists from them.
                    Choix_Pays = CStr(Nouveau_Pays)
                    Choix_Lot = CStr(Nouveau_Lot)
                    Choix_Valeur = CStr(Nouvelle_Valeur)
                    Choix_Référence = CStr(Nouvelle_Reference)
                    Chargement_Choix()
                    ' Reselect the edited stamp by country, by lot, or else by reference in the
                    ' secondary lists. The year box must hold a number here, since CDbl converts
                    ' it to match the year list items and throws otherwise.
                    If Nouveau_Pays <> "" And Nouveau_Lot = "" Then
                        Liste_Pays.SelectedItem = Nouveau_Pays
                        Liste_Années.SelectedIndex = Liste_Années.Items.IndexOf(CDbl(Nouvelle_Valeur))
                        Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(Identifiant)
                        ' The display type is restored only if the main list was the active grid
                        ' before the reload.
                        If Couleur_Grille = Couleur_Selection Then
                            Changer_Type_Affichage("")
                        End If
                    ElseIf Nouveau_Lot <> "" And Nouveau_Lot <> "" Then
                        Liste_Lots_Thèmes.SelectedItem = Nouveau_Lot
                        Liste_Années.SelectedIndex = Liste_Années.Items.IndexOf(CDbl(Nouvelle_Valeur))
                        Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(Identifiant)
                        If Couleur_Grille = Couleur_Selection Then
                            Changer_Type_Affichage("")
                        End If
                    Else
                        Liste_Lots_Thèmes.SelectedItem = Nouveau_Lot
                        Liste_Années.SelectedIndex = Liste_Années.Items.IndexOf(CDbl(Nouvelle_Valeur))
                        If Nouveau_Lot = "" Then
                            ListBox_Dispoliste.SelectedItem = Nouvelle_Reference
                        End If
                        If Nouveau_Lot = "" Then
                            ListBox_Mancoliste.SelectedItem = Nouvelle_Reference
                        End If
                    End If
                Else
                    ' With the lists unchanged, only the selection is restored: by key in the main
                    ' list, or by reference in the secondary lists.
                    If Nouveau_Pays <> "" And Nouveau_Lot = "" Then
                        Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(Identifiant)
                    End If
                    If Nouveau_Lot <> "" And Nouveau_Lot <> "" Then
                        Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(Identifiant)
                    Else
                        If Nouveau_Lot = "" Then
                            ListBox_Dispoliste.SelectedItem = Nouvelle_Reference
                        End If
                        If Nouveau_Lot = "" Then
                            ListBox_Mancoliste.SelectedItem = Nouvelle_Reference
                        End If
                    End If
                End If
                ' Written back last, so the boxes show the texts captured before saving whatever
                ' the reloads above put in them.
                TextBox_Description.Text = CStr(Texte_Description)
                RichTextBox_Observation.Text = CStr(Texte_Commentaire)
                ' Focus returns to the field that was being edited.
                Restaurer_Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts focus back on the control recorded in Composant_Actif and selects all its text, so the
    ''' user can type over it. The visible tab decides which group of controls is tested. If several
    ''' tests match, the last Focus call wins.
    ''' </summary>
    Private Sub Restaurer_Focus()
        If TabControl_Fiche.SelectedIndex = 0 Then
            If Composant_Actif = "" Then
                TextBox_ValeurCouleur.Focus()
                TextBox_ValeurCouleur.SelectAll()
                ' Together with the focus, this box and its panel get their heights reset.
                TextBox_ValeurCouleur.Height = 43
                Panel_Onglet1_01.Height = 45
            End If
            If Composant_Actif = "" Then
                TextBox_CoteNeuf.Focus()
                TextBox_CoteNeuf.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_CoteOblitere.Focus()
                TextBox_CoteOblitere.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Dessinateur.Focus()
                ComboBox_Dessinateur.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_DateEmission.Focus()
                TextBox_DateEmission.SelectAll()
            End If
            If Composant_Actif = "" Then
                RichTextBox_Observation.Focus()
                RichTextBox_Observation.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Description.Focus()
                TextBox_Description.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_DateRetrait.Focus()
                TextBox_DateRetrait.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Tirage.Focus()
                TextBox_Tirage.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Dentelure.Focus()
                ComboBox_Dentelure.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Impression.Focus()
                ComboBox_Impression.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Graveur.Focus()
                ComboBox_Graveur.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Année.Focus()
                TextBox_Année.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Numero_Timbre.Focus()
                TextBox_Numero_Timbre.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Lots.Focus()
                ComboBox_Lots.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Pays.Focus()
                ComboBox_Pays.SelectAll()
            End If
        End If
        ' The second tab holds three sets of count, quality and value controls: the unsuffixed
        ' set, the set suffixed 2 with the Dispo quality, and the set suffixed 1 with the Manco
        ' quality.
        If TabControl_Fiche.SelectedIndex = 1 Then
            If Composant_Actif = "" Then
                ComboBox_NbNeuf.Focus()
                ComboBox_NbNeuf.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_NbOblitere.Focus()
                ComboBox_NbOblitere.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Qualité.Focus()
                ComboBox_Qualité.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Valeur.Focus()
                TextBox_Valeur.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_NbNeuf2.Focus()
                ComboBox_NbNeuf2.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_NbOblitere2.Focus()
                ComboBox_NbOblitere2.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_QualitéDispo.Focus()
                ComboBox_QualitéDispo.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Valeur2.Focus()
                TextBox_Valeur2.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_NbNeuf1.Focus()
                ComboBox_NbNeuf1.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_NbOblitere1.Focus()
                ComboBox_NbOblitere1.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_QualitéManco.Focus()
                ComboBox_QualitéManco.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Valeur1.Focus()
                TextBox_Valeur1.SelectAll()
            End If
        End If
        ' The third tab covers the album, the two numbering controls and the theme.
        If TabControl_Fiche.SelectedIndex = 2 Then
            If Composant_Actif = "" Then
                ComboBox_Album.Focus()
                ComboBox_Album.SelectAll()
            End If
            If Composant_Actif = "" Then
                TextBox_Numero2.Focus()
                TextBox_Numero2.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Numero3.Focus()
                ComboBox_Numero3.SelectAll()
            End If
            If Composant_Actif = "" Then
                ComboBox_Thème.Focus()
                ComboBox_Thème.SelectAll()
            End If
        End If
    End Sub
End Class
