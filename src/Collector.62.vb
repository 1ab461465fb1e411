' Turns list selections into a reference text, saves a recompressed image with its size and print
' dimensions, filters the images grid, appends keywords, and writes changed layout positions back
' to the database. Maj_Positions calls Récup_POCHETTES and then Récup_TEXTES; each reads every
' listed element's position through Recup_Position, GetDetail and GetValue, where TrackBar1
' divides the value. Each changed value is written to the Clef_Timbre or Textes array first, then
' to the database, and is put back if the update fails. The BddTimbres connection is disposed
' after each update and rebuilt, so later callers find it open. Texte_Temp2 links
' Liste_SelectionChanged to Restaure_Reference, which puts back the result text.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports Microsoft.Office.Interop

Imports System.DirectoryServices
Imports System.Security.Principal
Imports System.IO
Imports ICSharpCode

Partial Public Class Collector
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Prefix for Label_ListeTimbresInfoOrigine when Supprime_Fichiers resets the collection.
    ''' </summary>
    Dim zh As String

    ''' <summary>
    ''' Both stock-adding menu handlers set this to False before calling AjouterAuStock.
    ''' </summary>
    Dim 꿍꿟 As Boolean

    ''' <summary>
    ''' Tick counter for Clignote_Tick; it climbs to 11 and returns to 0 when the blinking stops.
    ''' </summary>
    Private 뀭꿶 As Integer

    ' Runs on hidden strings; ListBox_Années is wired to its readable twin, Collector.55's
    ' Btn_Rest_Click.
    Private Sub Liste_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Retient la référence en mémoire dans la chaine globale texte temporaire2
        Texte_Temp2 = TextBox_Résultat.Text

        ' With no search selected there is nothing to build, so the handler leaves; an empty grid
        ' only disables Bouton_Suivant, and the reference is still built.
        If ListBox_Recherches.SelectedIndex = -1 Then
            Bouton_Suivant.Enabled = False
            Exit Sub
        ElseIf DataGrid_Listes.Rows.Count = 0 Then
            Bouton_Suivant.Enabled = False
        End If

        Dim Selection As Object
        Dim Plus_Grand As String
        ' The reference is rebuilt only when Choix_Pays_Lots2 differs from the a.f.뀫() value;
        ' otherwise TextBox_Résultat keeps the text just saved in Texte_Temp2.
        If Choix_Pays_Lots2 <> a.f.뀫() Then
            Selection = CStr(ListBox_Années.SelectedItem)
            ' One selected year, or a selection that includes the top row, leaves Selection as the
            ' single item; the empty Then branch is intended.
            If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
            Else
                ' For several years the largest is found by string comparison, which orders
                ' same-length years numerically: with 1958, 1962 and 1971 selected, Plus_Grand
                ' becomes 1971 if the a.f.꿐꿸() start compares lower, and Selection joins the item
                ' at the lowest selected index to it.
                Plus_Grand = a.f.꿐꿸()
                Dim Element As String
                For Each Element In ListBox_Années.SelectedItems
                    If Element > Plus_Grand Then
                        Plus_Grand = Element
                    End If
                Next
                Selection = ListBox_Années.SelectedItem & a.f.꿢끁() & Plus_Grand
            End If
            Dim fcn As String = ComboBox_Texte_Saisi.Text
            ' Entry 15 builds from the typed text and the single selected year rather than
            ' Selection; the two other branches produce the same text, picked by which list holds
            ' Choix_Pays_Lots2, and if neither holds it the box is left unchanged.
            If ListBox_Recherches.SelectedIndex = 15 Then
                ' Right with Length - 5 drops the first five characters of the search entry, so a
                ' 12-character entry keeps its last 7.
                TextBox_Résultat.Text = a.f.꿛뀅() & fcn & a.f.꿢뀗() & ListBox_Années.SelectedItem & a.f.꿢뀗() & Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5) & a.f.꿤뀠()
            ElseIf Liste_Pays.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                TextBox_Résultat.Text = a.f.꿛끁() & ListBox_Pays_Lots.SelectedItem & a.f.꿢뀗() & Selection & a.f.꿢뀗() & Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5) & a.f.뀟뀯() & a.f.꿢뀔() & a.f.꿤끁()
            ElseIf Liste_Lots_Thèmes.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                TextBox_Résultat.Text = a.f.꿛끁() & ListBox_Pays_Lots.SelectedItem & a.f.꿢뀗() & Selection & a.f.꿢뀗() & Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5) & a.f.뀟뀯() & a.f.꿢뀔() & a.f.꿤끁()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicking the result box brings back the text it held before the last selection change, as
    ''' saved by Liste_SelectionChanged.
    ''' </summary>
    Private Sub Restaure_Reference(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox_Résultat.MouseClick
        TextBox_Résultat.Text = Texte_Temp2
    End Sub

    ' The save of the retouched image runs on hidden texts here (file name, label pieces): the
    ' button runs its readable copy, Collector.51's Verif_Photo_Dossier.
    Private Sub Enregistrer_Image_Click(ByVal sender As Object, ByVal e As EventArgs)
        Enregistre_Image()
    End Sub
    Private Sub Enregistre_Image()
        'Enregistre Image
        If Not (IsNothing((Me.pbNewImage.Image))) Then
            ' The image is written to a fixed name in Dossier_Appli with tbCompression's value as
            ' the setting, and that same path is read back below for the file size.
            SaveJPGWithCompressionSetting(Me.pbNewImage.Image, Me.Dossier_Appli & a.f.꿤꿊(), tbCompression.Value)
            ' Size is shown in kilobytes from FileLen divided by 1024, so a 153600-byte file gives
            ' 150 before formatting.
            Label_ImgRetouchée.Text = Label_Résolution.Text.Replace(a.f.꿐꿤(), a.f.뀫()) & a.f.꿐뀖() & tbCompression.Value & a.f.꿤꿲() & Format((FileSystem.FileLen(Me.Dossier_Appli & a.f.꿤꿊()) / 1024), a.f.꿶뀔()) & a.f.꿶뀄()

            Dim Echelle As Double

            ' The resolution label must reduce to a number once these two pieces are removed; CDbl
            ' throws otherwise, and nothing here catches it.
            Echelle = CDbl(Trim(Label_Résolution.Text.Replace(a.f.꿵뀙(), a.f.뀫()).Replace(a.f.꿐꿤(), a.f.뀫())))

            ' Millimetres come from pixels times 25.4 divided by the resolution: 1200 pixels at
            ' 300 gives 101.6.
            Label_DimScan.Text = a.f.꿵꿈() & pbNewImage.Image.Width & a.f.꿶꿹() & pbNewImage.Image.Height & a.f.꿶뀌() & Echelle & a.f.꿶꿵() & (25.4 * pbNewImage.Image.Width / Echelle).ToString(a.f.꿶꿛()) & a.f.꿶꿹() & (25.4 * pbNewImage.Image.Height / Echelle).ToString(a.f.꿶꿛()) & a.f.꿵뀎()
        End If
    End Sub
    Private Sub Recherche_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_RechercherGrille.KeyPress
        ' Chr(13) is the Enter key; an empty grid is skipped because there are no rows to filter.
        If e.KeyChar = Chr(13) AndAlso DataGridView_BddImages.RowCount() <> 0 Then
            Dim Texte_Recherche = TextBox_RechercherGrille.Text.ToLower
            Filtre_Grille(Texte_Recherche)
        End If
    End Sub
    Private Sub Bouton_Recherche_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_RechercheBDD.Click
        'Surligne la ligne du view trouvée et sélectionnée dans la liste
        If TextBox_RechercherGrille.Text = a.f.꿌뀢() Then
            TextBox_RechercherGrille.Focus()
            TextBox_RechercherGrille.SelectAll()
        Else
            Dim Texte_Recherche = TextBox_RechercherGrille.Text.ToLower
            Filtre_Grille(Texte_Recherche)
        End If
    End Sub

    Private Sub Filtre_Grille(ByVal Recherche As String)
        Dim Compteur As Integer

        ' The selection is cleared and Btn_Annul_Depot is disabled on every call, even when no
        ' filtering follows.
        DataGridView_BddImages.ClearSelection()
        Btn_Annul_Depot.Enabled = False

        ' Every row is made visible first, so each search starts from the whole grid instead of
        ' the last result; a search equal to a.f.뀫() leaves visibility as it was.
        If Recherche <> a.f.뀫() Then
            For Compteur = 0 To DataGridView_BddImages.RowCount() - 1
                DataGridView_BddImages.Rows.Item(Compteur).Visible = True
            Next
            For Compteur = 0 To DataGridView_BddImages.RowCount() - 1
                ' A row stays visible if column 1, 5, 6 or 7 contains the text; both callers lower
                ' the search and each cell is lowered here, so "par" keeps a row whose column 5
                ' reads "Paris".
                If InStr(DataGridView_BddImages.Item(1, Compteur).Value.ToString.ToLower, Recherche) = 0 _
                    And InStr(DataGridView_BddImages.Item(5, Compteur).Value.ToString.ToLower, Recherche) = 0 _
                    And InStr(DataGridView_BddImages.Item(6, Compteur).Value.ToString.ToLower, Recherche) = 0 _
                    And InStr(DataGridView_BddImages.Item(7, Compteur).Value.ToString.ToLower, Recherche) = 0 Then
                    DataGridView_BddImages.Rows(Compteur).Visible = False
                End If
            Next
        End If

    End Sub
    Private Sub Recherche_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_RechercherGrille.Enter
        'Permet de sélectionner le texte de la texte box de recherche lorsqu'elle a le focus, sans avoir à utiliser la souris
        If TextBox_RechercherGrille.Text = a.f.꿌뀢() Then TextBox_RechercherGrille.SelectAll()
    End Sub

    Private Sub Ajoute_MotCle(ByVal sender As Object, ByVal e As EventArgs) Handles 뀩뀪.SelectedIndexChanged
        'Ajoute un séparateur à la liste des Mots Clés, avant chaque nouveau mot clé
        If InStr(Commentaire3TB.Text, a.f.꿵꿋()) = 0 Then
            If Commentaire3TB.Text = a.f.뀫() Then
                Commentaire3TB.Text = Commentaire3TB.Text & a.f.꿵꿋()
            Else
                Commentaire3TB.Text = Commentaire3TB.Text & a.f.꿤꿡()
                Commentaire3TB.Text = Commentaire3TB.Text.Replace(a.f.꿤뀗(), a.f.뀟뀕())
            End If
        End If

        ' Each pick is appended with a.f.꿐뀖() after it, in click order; choosing the same keyword
        ' twice adds it twice.
        Commentaire3TB.Text = Commentaire3TB.Text & 뀩뀪.SelectedItem & a.f.꿐뀖()

    End Sub

    Public Sub GetDetail(ByRef id, ByRef x, ByRef y)
        ' Errors are skipped: if the element lookup fails, Ght stays Nothing, GetValue finds no
        ' tag, and both coordinates come out as 1 after clamping.
        On Error Resume Next
        Dim Ght As String = WebBrowser_Pages.Document.GetElementById(id).Style.ToString
        x = CInt(GetValue(Ght, a.f.꿤꿞()))
        y = CInt(GetValue(Ght, a.f.꿤꿠()))
    End Sub
    ''' <summary>
    ''' Reads the number that follows sTag in a style string, divides it by the zoom and bounds it.
    ''' Missing tags give 0 before scaling, hence 1 after. TrackBar1.Value is the divisor, so it
    ''' must be non-zero.
    ''' </summary>
    Public Function GetValue(ByVal sTexte, ByVal sTag) As Integer
        Dim RetValue = 0

        If InStr(sTexte, sTag) > 0 Then
            Dim Longueur = InStr(sTexte, sTag)
            Dim TextePartiel As String = Mid(sTexte, Longueur)
            Dim CloseTag = InStr(TextePartiel, a.f.뀃뀘())
            Dim LongueurTag = Len(sTag)

            ' The number starts two characters after the tag's first character and ends just
            ' before the a.f.뀃뀘() mark: with a 4-character tag and the mark at position 12,
            ' characters 6 to 11 are read.
            RetValue = CInt(Mid(TextePartiel, LongueurTag + 2, (CloseTag - LongueurTag) - 2))
        End If

        ' The value is multiplied by 10 and divided by the zoom, then rounded by CInt: 150 at a
        ' zoom of 5 gives 300.
        RetValue = CInt((RetValue * 10) / TrackBar1.Value)
        If RetValue < 1 Then RetValue = 1
        ' The upper bound depends on the tag, so that 300 becomes 209 for the a.f.꿤꿞() tag and 296
        ' for the a.f.꿤꿠() tag.
        If RetValue > 209 And sTag = a.f.꿤꿞() Then RetValue = 209
        If RetValue > 296 And sTag = a.f.꿤꿠() Then RetValue = 296

        GetValue = RetValue
    End Function
    ''' <summary>
    ''' Returns the a.f.뀫() value when sTag is absent.
    ''' </summary>
    Public Function GetId(ByVal sTexte, ByVal sTag) As String
        Dim RetValue = a.f.뀫()

        If InStr(sTexte, sTag) > 0 Then
            Dim Longueur = InStr(sTexte, sTag)
            Dim TextePartiel = Mid(sTexte, Longueur)
            Dim LongueurTag = Len(sTag)

            ' The result starts three characters after the tag begins and stops eight characters
            ' before the end: for a 30-character partial text and a 4-character tag, characters 7
            ' to 22 are returned.
            RetValue = Mid(TextePartiel, LongueurTag + 3, Len(TextePartiel) - LongueurTag - 10)
        End If
        GetId = RetValue
    End Function

    Public Function Recup_Position(ByVal TEXTE As String)

        Dim X As Integer
        Dim Y As Integer

        GetDetail(TEXTE, X, Y)

        ' Both coordinates arrive already scaled and bounded by GetValue and are joined by
        ' a.f.꿐끄().
        Recup_Position = X.ToString & a.f.꿐끄() & Y.ToString
    End Function

    Public Sub Récup_TEXTES()
        Dim Ligne_Timbre

        With My.Forms.MiseEnPage
            If .Liste_Textes.Items.Count <> 0 Then
                'Dernière place sélectionnée avant la mise à jour du Timbre
                Dim Liste_Sélectionnée_TEXTES_before = .Liste_Textes.SelectedIndex
                ' Row n of Liste_Textes matches row n + 1 of Textes, whose column 2 holds the
                ' position and column 0 the key for the update.
                For Ligne_Timbre = 0 To .Liste_Textes.Items.Count - 1
                    Dim Textes_temp As String = Recup_Position(.Liste_Textes.Items.Item(Ligne_Timbre))

                    'Si différent du contenu de la grille, on remet à jour l'information de position
                    If Textes(Ligne_Timbre + 1, 2) <> Textes_temp And Textes_temp <> a.f.꿤꿫() Then
                        Dim Ancienne_Position As Object = Textes(Ligne_Timbre + 1, 2)
                        Textes(Ligne_Timbre + 1, 2) = Textes_temp

                        'Je récupère l'ID de l'entree ds TEXTES
                        Dim Indice_Txt_Fk_Timbres As Object = Textes(Ligne_Timbre + 1, 0)

                        ' Only the row selected when the loop started refreshes TextBox_XYTexte.
                        If Ligne_Timbre = Liste_Sélectionnée_TEXTES_before Then
                            .TextBox_XYTexte.Text = Textes_temp
                        End If

                        'Update a Texte
                        Using BddTimbres
                            Try
                                ' Each changed row gets its own transaction, committed before the
                                ' next row is read; a failure puts the old position back in Textes
                                ' and shows the error.
                                ConnectBddTimbres = BddTimbres.BeginTransaction
                                RequeteBddTimbres.Connection = BddTimbres
                                RequeteBddTimbres.Transaction = ConnectBddTimbres
                                RequeteBddTimbres.CommandText = a.f.꿤뀾() & Textes_temp & a.f.꿶꿌() & Str(Indice_Txt_Fk_Timbres)
                                RequeteBddTimbres.ExecuteNonQuery()
                                ConnectBddTimbres.Commit()
                                BddTimbres.Close()
                            Catch ex As Exception
                                BddTimbres.Close()
                                Textes(Ligne_Timbre + 1, 2) = Ancienne_Position
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                            End Try
                        End Using
                        ' Using disposes BddTimbres when its block ends, whether or not the update
                        ' succeeded, so a fresh connection is built and opened for the next row
                        ' and for later users.
                        BddTimbres = New OleDbConnection(a.f.꿢뀑())
                        BddTimbres.Open()
                    End If
                Next
            End If


        End With
    End Sub

    ''' <summary>
    ''' Same pass as Récup_TEXTES for Liste_Timbres_Page, using column 1 of Clef_Timbre for the
    ''' position and column 0 for the key.
    ''' </summary>
    Public Sub Récup_POCHETTES()
        Dim Ligne_Image
        With My.Forms.MiseEnPage

            If .Liste_Timbres_Page.Items.Count <> 0 Then
                Dim index_image_actuel_before = .Liste_Timbres_Page.SelectedIndex
                For Ligne_Image = 0 To .Liste_Timbres_Page.Items.Count - 1
                    Dim Image_temp As String = Recup_Position(.Liste_Timbres_Page.Items.Item(Ligne_Image))
                    If CStr(Clef_Timbre(Ligne_Image + 1, 1)) <> Image_temp And Image_temp <> a.f.꿤꿫() Then
                        Dim Ancienne_Position_Image As Object = Clef_Timbre(Ligne_Image + 1, 1)
                        Clef_Timbre(Ligne_Image + 1, 1) = Image_temp
                        If Ligne_Image = index_image_actuel_before Then
                            .TextBox_XYTexte.Text = Image_temp
                        End If

                        'Update a la BDD
                        ClefDeplacement = CDbl(Clef_Timbre(Ligne_Image + 1, 0))
                        Using BddTimbres
                            Try
                                ConnectBddTimbres = BddTimbres.BeginTransaction
                                RequeteBddTimbres.Connection = BddTimbres
                                RequeteBddTimbres.Transaction = ConnectBddTimbres
                                RequeteBddTimbres.CommandText = a.f.꿤뀾() & Image_temp & a.f.꿶꿌() & Str(ClefDeplacement)
                                RequeteBddTimbres.ExecuteNonQuery()
                                ConnectBddTimbres.Commit()
                                BddTimbres.Close()
                                ' The grid and the two flags are updated only after a commit, so
                                ' they reflect saved positions only.
                                Me.Actualise_Grille(ClefDeplacement, Image_temp, a.f.뀁뀁(), 0, 0)

                                꿍꿋 = True
                                꿍뀷 = True

                            Catch ex As Exception
                                BddTimbres.Close()
                                Clef_Timbre(Ligne_Image + 1, 1) = Ancienne_Position_Image
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                            End Try
                        End Using
                        BddTimbres = New OleDbConnection(a.f.꿢뀑())
                        BddTimbres.Open()
                    End If
                Next
            End If
        End With
    End Sub

    Private Sub Clignote_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_025.Tick
        'Fait clignoter le label pour ne pas oublier d'enregistrer une image
        If 뀀뀊.ForeColor = Color.Black Then
            뀀뀊.ForeColor = Color.Teal
        Else
            뀀뀊.ForeColor = Color.Black
        End If
        뀭꿶 += 1
        ' Starting from black, tick 11 lands on teal, so the colour is forced back to black before
        ' the timer stops.
        If 뀭꿶 = 11 Then
            Timer_025.Stop()
            뀭꿶 = 0
            뀀뀊.ForeColor = Color.Black
        End If
    End Sub

    Private Sub Maj_Positions(ByVal sender As Object, ByVal e As EventArgs)
        ' Images are processed before texts; since both may write TextBox_XYTexte, the texts pass
        ' decides the final value.
        Récup_POCHETTES()

        Récup_TEXTES()
    End Sub
    Private Sub Ouvre_Edition(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_Préface.Click
        Dim SelectedItem_A_String
        ' The page is created only while ListBox_PagesAlbum lacks the a.f.꿅꿚() item, and the
        ' button is then disabled.
        If ListBox_PagesAlbum.Items.IndexOf(a.f.꿅꿚()) = -1 Then
            Try
                My.Forms.MiseEnPage.Liste_Textes.Items.Clear()
                My.Forms.MiseEnPage.Liste_Timbres_Page.Items.Clear()
                My.Forms.MiseEnPage.TextBox_Texte.Text = a.f.꿤꿔()
                My.Forms.MiseEnPage.TextBox_XYTexte.Text = a.f.꿤뀯()
                My.Forms.MiseEnPage.ComboBox_Taille.SelectedItem = a.f.꿤꿱()

                ' The form is shown and its formatting boxes set before Bouton_AjoutTexte_Click,
                ' so the first text is added with those settings.
                My.Forms.MiseEnPage.Show()
                My.Forms.MiseEnPage.cbGras.CheckState = CheckState.Checked
                My.Forms.MiseEnPage.cbCentre.CheckState = CheckState.Checked
                My.Forms.MiseEnPage.cbGauche.CheckState = CheckState.Unchecked
                My.Forms.MiseEnPage.Bouton_AjoutTexte_Click(Nothing, Nothing)
                Bouton_Préface.Enabled = False
                TabControl_Albums.SelectedIndex = 0

                ' Clearing and reselecting the same country raises its selection events again
                ' before the new page item is selected; any error in this sequence is ignored.
                SelectedItem_A_String = ListBox_PaysAlbum.SelectedItem
                ListBox_PaysAlbum.ClearSelected()
                ListBox_PaysAlbum.SelectedItem = SelectedItem_A_String

                ListBox_PagesAlbum.SelectedItem = a.f.꿅꿚()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Zoom_Minimum(ByVal sender As Object, ByVal e As EventArgs)
        ' The presets do nothing while tab 2 is shown; otherwise the new TrackBar1 value, which
        ' also divides positions in GetValue, is followed by a rerun of
        ' ComboBoxTypeObjet_SelectedIndexChanged.
        If TabControl_Albums.SelectedIndex <> 2 Then
            TrackBar1.Value = TrackBar1.Minimum
            ComboBoxTypeObjet_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub Zoom_Moyen(ByVal sender As Object, ByVal e As EventArgs)
        If TabControl_Albums.SelectedIndex <> 2 Then
            ' The midpoint is rounded to even when stored: minimum 1 and maximum 8 give 4.5,
            ' stored as 4.
            TrackBar1.Value = (TrackBar1.Minimum + TrackBar1.Maximum) / 2
            ComboBoxTypeObjet_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub Zoom_Maximum(ByVal sender As Object, ByVal e As EventArgs)
        If TabControl_Albums.SelectedIndex <> 2 Then
            TrackBar1.Value = TrackBar1.Maximum
            ComboBoxTypeObjet_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub Supprime_Fichiers(ByVal sender As Object, ByVal e As EventArgs)
        ' Nothing happens when zl contains a.f.꿵뀈().
        If InStr(zl, a.f.꿵뀈()) = 0 Then
            Try
                ' Each path and its variant, with a.f.꿐꿓() replaced by a.f.꿛뀮(), is lowered first
                ' and deleted only if it exists; Copy_Model_Collec runs between the two pairs of
                ' deletions.
                If System.IO.File.Exists(zl.ToLower.Replace(a.f.꿐꿓(), a.f.꿛뀮())) Then System.IO.File.Delete(zl.ToLower.Replace(a.f.꿐꿓(), a.f.꿛뀮()))
                If System.IO.File.Exists(zl.ToLower) Then System.IO.File.Delete(zl.ToLower)
                Me.Copy_Model_Collec(a.f.꿐꿞())
                Dim eic As String = zl.ToLower.Replace(a.f.꿎꿬(), a.f.꿎뀀())
                If System.IO.File.Exists(eic) Then System.IO.File.Delete(eic)
                If System.IO.File.Exists(eic.Replace(a.f.꿐꿓(), a.f.꿛뀮())) Then System.IO.File.Delete(eic.Replace(a.f.꿐꿓(), a.f.꿛뀮()))
            Catch ex As Exception
                ' After a failure the message is shown, but the reset below still runs.
                MsgBox(a.f.꿤꿓(), MsgBoxStyle.Exclamation, a.f.꿎뀣())
            End Try
            ' The reset points zl at the default file, zeroes CptDos and Catal_Collec, and reloads
            ' the album and thumbnail lists.
            zl = Dossier_Appli & a.f.꿢뀽()
            Label_ListeTimbresInfoOrigine.Text = zh & a.f.꿛끃()
            CptDos = 0
            Album_Dossier_Album_Amont1(Nothing, Nothing)
            Catal_Collec = 0
            Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
            꿍뀷 = True
        End If
    End Sub

    Private Sub Ouvre_Lien_Internet1(ByVal sender As Object, ByVal e As EventArgs) Handles 꿾.Click
        'Si reseau internet indisponible message
        꿾.Enabled = False
        뀬.Enabled = False
        ' The rich text is saved to a fixed RTF file before the network check, so it is kept
        ' whether or not the link opens; both link buttons stay disabled either way.
        RichTextBox.SaveFile(Dossier_Appli & a.f.꿢꿞(), System.Windows.Forms.RichTextBoxStreamType.RichText)
        If My.Computer.Network.IsAvailable = False Then
            MsgBox(a.f.꿤뀑(), MsgBoxStyle.Exclamation, a.f.꿤끄())
        Else
            Process.Start(a.f.뀃뀴())
        End If
    End Sub

    Private Sub Ouvre_Lien_Internet2(ByVal sender As Object, ByVal e As EventArgs) Handles 뀬.Click
        'Si reseau internet indisponible message
        꿾.Enabled = False
        뀬.Enabled = False
        RichTextBox.SaveFile(Dossier_Appli & a.f.꿢꿞(), System.Windows.Forms.RichTextBoxStreamType.RichText)
        If My.Computer.Network.IsAvailable = False Then
            MsgBox(a.f.꿤뀑(), MsgBoxStyle.Exclamation, a.f.꿤끄())
        Else
            Process.Start(a.f.꿤뀼())
        End If
    End Sub
    Private Sub Choix_Premier(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenu_AjoutNeuf.Click
        꿍뀕 = True
        꿍뀷 = True
        꿍꿟 = False
        ' Both menus set the same flags and differ only in the argument order: (1, 0) here, (0, 1)
        ' for ToolStripMenu_AjoutOblitéré.
        AjouterAuStock(1, 0)
    End Sub

    Private Sub Choix_Second(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenu_AjoutOblitéré.Click
        꿍뀕 = True
        꿍뀷 = True
        꿍꿟 = False
        AjouterAuStock(0, 1)
    End Sub


End Class
