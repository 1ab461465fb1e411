Imports System.IO
Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private 꿍뀇 As Boolean
    Private 꿍뀞 As Boolean
    Private 꿍꿼 As Double
    Private 꿍뀏 As RectangleF

#Region "Définition des routines concernées par l'impression"

#Region "Sélection d'une image"
    ''' <summary>
    ''' Shows an input box prefilled with the current name. The reply is compared with the two
    ''' rejected values before it is trimmed, so a reply of spaces alone passes this check and only
    ''' becomes shorter afterwards.
    ''' </summary>
    Private Sub Label_Compte_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Label_Compte.Click
        Dim Nom_temp As String = InputBox(a.f.꿛꿮(), a.f.꿛꿜(), Label_Compte.Text)
        '   On vérifie si le nom existe déjà
        If Nom_temp = a.f.뀫() Or Nom_temp = a.f.꿯뀱() Then
            Exit Sub
        End If
        '   On supprime les espaces superflus
        Nom_temp = Trim(Nom_temp)
        '   On limite à 20 caractères
        If Nom_temp.Length > 20 Then
            ' Mid is 1-based: a 25-character name keeps characters 1 to 20, and the last five are
            ' dropped.
            Nom_temp = Mid(Nom_temp, 1, 20)
        End If
        ' The label and TextBox_Pseudo get the same name so they stay in step; 뀶 then stores
        ' Label_Compte.Text, not the text box.
        Label_Compte.Text = Nom_temp
        TextBox_Pseudo.Text = Nom_temp
        뀶(Nothing, Nothing)
    End Sub

    ' Run after the user's name changes: the name is kept under the program's registry key,
    ' value "Pseudo", and the start (Collector.10) gives it back.
    Private Sub 뀶(ByVal e As Object, ByVal o As System.EventArgs)
        My.Computer.Registry.SetValue(Cle_Application, "Pseudo", Label_Compte.Text)
    End Sub
#End Region
#Region "Information Image"
    ''' <summary>
    ''' X is the current avatar file and Z is its backup. Y first names a leftover file to delete
    ''' and is then reused for the file the user picks. The picked file replaces X, and the old X is
    ''' kept as Z. The new file is turned into a framed square thumbnail. The user then either keeps
    ''' it or gets the backup restored.
    ''' </summary>
    Private Sub PictureBox_Avatar_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureBox_Avatar.Click
        Dim X As String
        Dim Y As String
        Dim Z As String
        X = Dossier_Appli & a.f.꿢뀢()
        Y = Dossier_Appli & a.f.꿛꿭()
        Z = Dossier_Appli & a.f.꿢끂()
        If File.Exists(Y) Then File.Delete(Y)
        OpenFileDialog1.InitialDirectory = Dossier_Appli & a.f.꿢꿫()
        OpenFileDialog1.FileName = a.f.뀫()
        OpenFileDialog1.Filter = a.f.꿛뀰()
        OpenFileDialog1.Title = a.f.꿛뀻()
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.ShowDialog()
        Y = OpenFileDialog1.FileName
        ' FileName still holds the value preset before ShowDialog, for example after a cancel, or
        ' the user picked the avatar or its backup itself. In each case nothing is moved, since
        ' copying a file onto itself would fail.
        If Y = a.f.뀫() Or Y = X Or Y = Z Then Exit Sub
        ' File.Copy without overwrite throws when the target exists. So the old backup goes first,
        ' then the current avatar is copied to Z and deleted so that X is free for the new copy.
        If File.Exists(Z) Then File.Delete(Z)
        If File.Exists(X) Then
            File.Copy(X, Z)
            File.Delete(X)
        End If
        File.Copy(Y, X)
        If File.Exists(X) = True Then
            PictureBox_Avatar.Image = My.Resources.Image10
            PictureBox_Avatar.BackgroundImageLayout = ImageLayout.Stretch

            Dim Longueur, LongueurCadre As Integer
            Dim HauteurCadre As Integer = 160
            Dim myImageSize As New Size(HauteurCadre, HauteurCadre)
            Dim myImage As Image
            ' The image is read through a stream and copied into a new Bitmap, so the file is no
            ' longer held open when the result is saved back over X.
            Using fs As New FileStream(X, FileMode.Open)
                Using imgLue As Image = Image.FromStream(fs)
                    myImage = New Bitmap(imgLue)
                End Using
            End Using
            ' Two properties are read by name through late binding. The code below uses them as
            ' the width and height of the crop.
            Dim w As Integer = CallByName(myImage, a.f.꿹뀰(), CallType.Get)
            Dim h As Integer = CallByName(myImage, a.f.꿛뀘(), CallType.Get)
            Dim L, Ht, CL, CH, MR As Integer

            ' This is a centred square crop. For 400×300, L = 50 and w = 300, so the crop is
            ' 300×300 from x = 50. For 300×500 the second test applies: Ht = 100 and h = 300. A
            ' square image gives L = 0, and the second test is skipped.
            If w >= h Then
                L = CInt((w - h) / 2)
                w = h
            End If

            If w < h Then
                Ht = CInt((h - w) / 2)
                h = w
            End If

            Dim Source As Bitmap = myImage
            ' The square is scaled to 160×160 and merged with My.Resources.Image11. It is then
            ' written over X as a JPEG with quality setting 90.
            Dim ImageResizee As Bitmap = RedimImage(RognerImage(Source, L, Ht, w, h), HauteurCadre, HauteurCadre)
            Dim Result As Bitmap = Merging_Images(ImageResizee, My.Resources.Image11)
            SaveJPGWithCompressionSetting(Result, X, 90)

            Dim fint As New FileStream(X, FileMode.Open)
            Try
                PictureBox_Avatar.BackgroundImage = Image.FromStream(fint)
                fint.Close()
            Catch Ex As Exception
                fint.Close()
                MsgBox(a.f.꿢뀖(), MsgBoxStyle.Exclamation, a.f.꿢꿖())
            End Try
            ' The answer decides the outcome. No brings back the backup, or clears the frame when
            ' there is none. Yes also shows the new picture on the home picture box.
            If MsgBox(a.f.꿛뀤(), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, a.f.꿛뀍()) = MsgBoxResult.No Then
                If File.Exists(Z) Then
                    Dim ffe As New FileStream(Z, FileMode.Open)
                    Try
                        PictureBox_Avatar.BackgroundImage = Image.FromStream(ffe)
                        ffe.Close()
                    Catch ex As Exception
                        ffe.Close()
                        MsgBox(a.f.꿢뀖(), MsgBoxStyle.Exclamation, a.f.꿢꿖())
                    End Try
                    ' File.Move does not overwrite, so the new X is deleted before the backup is
                    ' renamed back to X.
                    If File.Exists(X) Then
                        File.Delete(X)
                        File.Move(Z, X)
                    End If
                    Exit Sub
                Else
                    ' With no earlier avatar to restore, the frame is emptied and the new file is
                    ' removed.
                    PictureBox_Avatar.BackgroundImage = Nothing
                    If File.Exists(X) Then File.Delete(X)
                    Exit Sub
                End If

            Else
                Dim fi As New FileStream(X, FileMode.Open)
                Try
                    ' On the home box the avatar is zoomed as the background, and Image11 is drawn
                    ' over it as the foreground image.
                    PictureBox_Accueil.BackgroundImageLayout = ImageLayout.Zoom
                    PictureBox_Accueil.BackgroundImage = Image.FromStream(fi)
                    PictureBox_Accueil.Image = My.Resources.Image11
                    fi.Close()
                Catch Ex As Exception
                    fi.Close()
                    MsgBox(a.f.꿢뀖(), MsgBoxStyle.Exclamation, a.f.꿢꿖())
                End Try
            End If
        End If
    End Sub

#End Region
#Region "Presence Internet"
    ''' <summary>
    ''' No return type is declared, so the Boolean comes back as Object. Network.IsAvailable only
    ''' reports whether a network connection is up. When it is not, a message is shown and the
    ''' cursor is reset, since callers may have set the wait cursor. Any exception also yields
    ''' False.
    ''' </summary>
    Public Function IsInternetActif()
        Try
            'Test si connexion Internet
            If My.Computer.Network.IsAvailable = False Then
                MsgBox(a.f.꿛뀂(), MsgBoxStyle.Exclamation, a.f.꿛뀧())
                Me.Cursor = Cursors.Default
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Affichage Editeur sur clic checklist"
    ''' <summary>
    ''' The two list boxes are filled in parallel by 뀀, so the same index names matching entries.
    ''' Selecting in ListBox_Catalogues moves ListBox_Articles_Obs32 to that index, unless the
    ''' second list is empty.
    ''' </summary>
    Private Sub ListBox_Catalogues_SelectedIndexChanged(ByVal e As Object, ByVal o As System.EventArgs) Handles ListBox_Catalogues.SelectedIndexChanged
        If ListBox_Catalogues.SelectedIndex = -1 Then Exit Sub
        If ListBox_Articles_Obs32.Items.Count = 0 Then Exit Sub
        ListBox_Articles_Obs32.SelectedIndex = ListBox_Catalogues.SelectedIndex
    End Sub
    '   Mise à jour de la liste des éditeurs
    Private Sub 뀀(ByVal BddOuverte As Boolean)
        '   Si pas de lecteur cd, on ne fait rien
        If BddOuverte = True Then Exit Sub
        ' Nothing is rebuilt while BddOuverte is True, when zd is 0, or when the grid has no rows.
        ' The lists then keep their old contents.
        If zd = 0 Then Exit Sub
        Dim Ligne As Integer = DataGridView_BddImages.Rows.Count
        If Ligne = 0 Then Exit Sub
        '   On affiche la liste des éditeurs
        Dim Boucle As Integer
        ListBox_Catalogues.Items.Clear()
        ListBox_Articles_Obs32.Items.Clear()
        ' Each list starts with its own header entry, so index 0 matches in both before the data
        ' rows are added.
        ListBox_Catalogues.Items.Add(a.f.뀁뀮())
        ListBox_Articles_Obs32.Items.Add(a.f.꿌뀍())
        ' Rows are walked from last to first, so the bottom grid row appears first.
        For Boucle = Ligne - 1 To 0 Step -1
            If IsNothing(DataGridView_BddImages.Item(11, Boucle).Value) = False Then
                ' Only column 11 values containing the separator are used. They are expected to
                ' split into at least three parts: part 1 goes to ListBox_Articles_Obs32 and part
                ' 2 to ListBox_Catalogues, at the same index.
                If InStr(DataGridView_BddImages.Item(11, Boucle).Value, a.f.꿢끃()) <> 0 Then
                    Dim d() As String = Split(DataGridView_BddImages.Item(11, Boucle).Value, a.f.꿢끃())
                    If d(1) <> a.f.뀫() Then
                        ListBox_Catalogues.Items.Add(d(2))
                        ListBox_Articles_Obs32.Items.Add(d(1))
                    End If
                End If
            End If
        Next
    End Sub
#End Region

#End Region

#Region " Menu Fichier - Reconnaitre " '----- Reconnaitre

    ''' <summary>
    ''' Each selected year is processed on its own. It is selected alone, with 꿍끀 raised around
    ''' ClearSelected, and then every entry of Liste_Timbres is written to the database with Ad = 1
    ''' and Bd = 0. The original selection is restored afterwards and the display refreshed.
    ''' </summary>
    Private Sub ToolStripMenu_AnnéeNeuf_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ToolStripMenu_AnnéeNeuf.Click
        Label_ListeTimbresInfoOrigine.Text = a.f.꿎꿔()
        Cursor = Cursors.WaitCursor

        꿍뀕 = True
        꿍뀷 = True
        Dim Max = Liste_Années.SelectedItems.Count - 1
        ' The selected indices are copied before the loop because the loop changes the selection
        ' of Liste_Années.
        Dim SelectedItems(Max) As Integer
        Liste_Années.SelectedIndices.CopyTo(SelectedItems, 0)
        For IA As Integer = 0 To Max
            꿍끀 = True
            Liste_Années.ClearSelected()
            꿍끀 = False
            Liste_Années.SelectedIndex = SelectedItems(IA)

            Dim BoucleMax = Liste_Timbres.Items.Count - 1
            Dim TabMiseAJourPHILA(BoucleMax) As Object
            Dim TabMarcheOriginal(BoucleMax) As Object
            Dim TabPointeur(BoucleMax) As Integer


            '   Sauvegarde de la marche actuelle
            Dim Max_Id_Temp = ListBox_Mancoliste.Items.Count - 1
            Dim Ad As Integer = 1
            Dim Bd As Integer = 0
            Liste_Timbres.Items.CopyTo(TabMarcheOriginal, 0)
            Dim Boucle As Integer

            ' TabPointeur is the identity mapping, so entry i of Liste_Timbres is paired with key
            ' i of ListBox_Clés_Timbres; the two lists are read as parallel.
            For Boucle = 0 To BoucleMax
                TabPointeur(Boucle) = Boucle
            Next
            For Boucle = 0 To BoucleMax
                TabMiseAJourPHILA(Boucle) = ListBox_Clés_Timbres.Items(TabPointeur(Boucle))
            Next

            ' Using disposes BddTimbres at End Using, which is why a new connection is created and
            ' opened after each year. Each year gets its own transaction; a year that throws is
            ' closed without a commit.
            Using BddTimbres
                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    Dim Compteur = 0
                    Dim Place_Image1, Place_Image2, Commentaire As String

                    For Boucle = 0 To BoucleMax
                        '   On vérifie que le timbre n'existe pas en base
                        Dim Id_Collection As Integer = ListBox_Mancoliste.Items.IndexOf(TabMarcheOriginal(Boucle))
                        ' An entry absent from ListBox_Mancoliste is updated by its key in
                        ' ListBox_Clés_Timbres. An entry that is present is updated through the
                        ' key at the same index in ListBox_Clés_Mancoliste.
                        If Id_Collection = -1 Then
                            RequeteBddTimbres.CommandText = a.f.뀸꿙() & TabMiseAJourPHILA(Boucle)
                            Dim reader As OleDb.OleDbDataReader
                            reader = RequeteBddTimbres.ExecuteReader           '    Réalisation de la requete
                            reader.Read()
                            Commentaire = reader.GetValue(0).ToString
                            reader.Close()
                            ' The Mid statement writes character 6, so a comment of five
                            ' characters or fewer is first replaced with the fallback text from
                            ' a.f.꿐뀗().
                            If Commentaire.Length <= 5 Then Commentaire = a.f.꿐뀗()
                            Mid(Commentaire, 6, 1) = a.f.꿏꿻()
                            RequeteBddTimbres.CommandText = a.f.꿛뀌() & Ad & a.f.꿐뀖() & Bd & a.f.꿛뀴() & Commentaire & a.f.뀌뀆() & TabMiseAJourPHILA(Boucle)
                            RequeteBddTimbres.ExecuteNonQuery()           '    Réalisation de la requete
                            Compteur += 1
                        Else
                            '   On vérifie si le colonne du timbre à déjà été mis à jour
                            Dim IdReconnu = ListBox_Mancoliste.Items.IndexOf(TabMarcheOriginal(Boucle))
                            If IdReconnu <> -1 Then
                                Dim Id_Enr = ListBox_Clés_Mancoliste.Items.Item(IdReconnu)
                                RequeteBddTimbres.CommandText = a.f.꿶꿏() & Id_Enr
                                Dim reader As OleDb.OleDbDataReader
                                reader = RequeteBddTimbres.ExecuteReader           '    Réalisation de la requete
                                reader.Read()
                                ' The stored counts are incremented. With Ad = 1 and Bd = 0,
                                ' stored values 2 and 0 become 3 and 0, and character 6 of the
                                ' comment gets the value from a.f.꿏꿻() because Nb_Recons is 0.
                                Dim Nb_Dispo = reader.GetValue(0) + Ad + Bd
                                Dim Nb_Recons = reader.GetValue(1) + Bd
                                Commentaire = reader.GetValue(2).ToString
                                reader.Close()
                                If Commentaire.Length <= 5 Then Commentaire = a.f.꿐뀗()
                                If Nb_Recons = 0 Then Mid(Commentaire, 6, 1) = a.f.꿏꿻()
                                If Nb_Recons > 0 Then Mid(Commentaire, 6, 1) = a.f.꿏꿝()
                                RequeteBddTimbres.CommandText = a.f.꿶꿒() & Nb_Dispo & a.f.꿶뀩() & Nb_Recons & a.f.꿶꿍() & Commentaire & a.f.꿶꿌() & Id_Enr
                                RequeteBddTimbres.ExecuteNonQuery()           '    Réalisation de la requete

                            End If
                        End If
                    Next
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()

                Catch ex As Exception
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using
            BddTimbres = New OleDb.OleDbConnection(a.f.꿢뀑())
            BddTimbres.Open()
        Next
        ' The years are reselected from last to first while 꿍뀞 is True. Bouton_M_Click then
        ' refreshes the display, subject to its own checks on Liste_Lots_Thèmes.
        Liste_Années.ClearSelected()
        꿍뀞 = True
        For Valeur As Integer = Max To 0 Step -1
            Liste_Années.SelectedIndex = SelectedItems(Valeur)
        Next
        꿍뀞 = False
        Bouton_M_Click(Nothing, Nothing)
        Cursor = Cursors.Default
    End Sub
#End Region

#Region " Menu Fichier - rejeter " '----- Rejeter

    ''' <summary>
    ''' This follows the same per-year pattern as ToolStripMenu_AnnéeNeuf_Click but with Ad = 0 and
    ''' Bd = 1. So every entry counts in both stored counts, and character 6 of the comment takes
    ''' the value from a.f.꿏꿝().
    ''' </summary>
    Private Sub ToolStripMenu_AnnéeOblitéré_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ToolStripMenu_AnnéeOblitéré.Click

        Label_ListeTimbresInfoOrigine.Text = a.f.꿎꿔()
        Cursor = Cursors.WaitCursor
        Dim BoucleMax As Object, Compteur As Integer
        Dim TabMiseAJourPHILA() As Object

        '   On traite l'ensemble des items sélectionnés
        꿍뀕 = True
        꿍뀷 = True
        Dim Max = Liste_Années.SelectedItems.Count - 1
        Dim SelectedItems(Max) As Integer
        '   On fait une sauvegarde des éléments sélectionnés
        Liste_Années.SelectedIndices.CopyTo(SelectedItems, 0)
        For ic As Integer = 0 To Max
            꿍끀 = True
            Liste_Années.ClearSelected()
            꿍끀 = False
            Liste_Années.SelectedIndex = SelectedItems(ic)
            BoucleMax = Liste_Timbres.Items.Count - 1
            Dim TabMarcheOriginal(BoucleMax) As Object
            Dim TabPointeur(BoucleMax) As Integer
            ReDim TabMiseAJourPHILA(BoucleMax)
            '   Sauvegarde de la marche actuelle
            Dim Max_Id_Temp = ListBox_Mancoliste.Items.Count - 1
            Dim Ad As Integer = 0
            Dim Bd As Integer = 1
            Liste_Timbres.Items.CopyTo(TabMarcheOriginal, 0)
            Dim Boucle As Integer
            For Boucle = 0 To BoucleMax
                TabPointeur(Boucle) = Boucle
            Next
            For Boucle = 0 To BoucleMax
                TabMiseAJourPHILA(Boucle) = ListBox_Clés_Timbres.Items(TabPointeur(Boucle))
            Next

            Using BddTimbres
                Try
                    '   On lance la requete d'insertion des valeurs de PHILA
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres
                    Dim Commentaire As String
                    '   On vérifie que le timbre n'existe pas en base
                    For Boucle = 0 To BoucleMax
                        Dim Id_Collection As Integer = ListBox_Mancoliste.Items.IndexOf(TabMarcheOriginal(Boucle))
                        If Id_Collection = -1 Then
                            ' For an entry absent from ListBox_Mancoliste, the same command text
                            ' runs first through ExecuteNonQuery and then through ExecuteReader.
                            ' The reader's first column supplies the comment, and the row is then
                            ' written with the command from a.f.뀌끄().
                            RequeteBddTimbres.CommandText = a.f.뀟꿞() & TabMiseAJourPHILA(Boucle)
                            RequeteBddTimbres.ExecuteNonQuery()           '    Réalisation de la requete
                            '   Lecture
                            Dim reader As OleDb.OleDbDataReader
                            reader = RequeteBddTimbres.ExecuteReader           '    Réalisation de la requete
                            reader.Read()
                            Commentaire = reader.GetValue(0).ToString
                            If Commentaire.Length <= 5 Then Commentaire = a.f.꿐뀗()
                            If Ad = 1 Then Mid(Commentaire, 6, 1) = a.f.꿏꿻()
                            If Bd = 1 Then Mid(Commentaire, 6, 1) = a.f.꿏꿝()
                            reader.Close()
                            RequeteBddTimbres.CommandText = a.f.뀌끄() & Ad & a.f.꿐뀖() & Bd & a.f.꿛뀴() & Commentaire & a.f.뀌뀆() & TabMiseAJourPHILA(Boucle)
                            RequeteBddTimbres.ExecuteNonQuery()           '    Réalisation de la requete
                        Else
                            Dim IdReconnu = ListBox_Mancoliste.Items.IndexOf(TabMarcheOriginal(Boucle))
                            If IdReconnu <> -1 Then
                                Dim Id_Enr = ListBox_Clés_Mancoliste.Items.Item(IdReconnu)
                                RequeteBddTimbres.CommandText = a.f.꿶꿏() & Id_Enr
                                Dim reader As OleDb.OleDbDataReader
                                reader = RequeteBddTimbres.ExecuteReader           '    Réalisation de la requete
                                reader.Read()
                                ' With Bd = 1, stored values 2 and 0 become 3 and 1. Because
                                ' Nb_Recons is above 0, character 6 is set from a.f.꿏꿝().
                                Dim Nb_Dispo = reader.GetValue(0) + Ad + Bd
                                Dim Nb_Recons = reader.GetValue(1) + Bd
                                Commentaire = reader.GetValue(2).ToString
                                If Commentaire.Length <= 5 Then Commentaire = a.f.꿐뀗()
                                If Nb_Recons = 0 Then Mid(Commentaire, 6, 1) = a.f.꿏꿻()
                                If Nb_Recons > 0 Then Mid(Commentaire, 6, 1) = a.f.꿏꿝()
                                reader.Close()
                                RequeteBddTimbres.CommandText = a.f.꿶꿒() & Nb_Dispo & a.f.꿶뀩() & Nb_Recons & a.f.꿶꿍() & Commentaire & a.f.꿶꿌() & Id_Enr
                                RequeteBddTimbres.ExecuteNonQuery()           '    Réalisation de la requete
                            End If
                        End If
                    Next
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch Ex As Exception
                    BddTimbres.Close()
                    MsgBox(Ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using
            BddTimbres = New OleDb.OleDbConnection(a.f.꿢뀑())
            BddTimbres.Open()
        Next
        Liste_Années.ClearSelected()
        Dim Valeur As Integer
        꿍뀞 = True
        For Valeur = Max To 0 Step -1
            Liste_Années.SelectedIndex = SelectedItems(Valeur)
        Next
        꿍뀞 = False
        Bouton_M_Click(Nothing, Nothing)
        Cursor = Cursors.Default
    End Sub

#End Region

#Region " Menu Fichier - Interdire " '----- Interdire

    ''' <summary>
    ''' This handles both price boxes. The sender's property, read by name, is compared with two
    ''' values to pick the box. The text is parsed with GetDoubleMonnaie and reformatted as
    ''' currency: 150 shows no decimals, while 12.5 shows two. Negative values appear in
    ''' parentheses, and digits are grouped.
    ''' </summary>
    Private Sub 뀀뀾(ByVal e As Object, ByVal o As System.EventArgs) Handles TextBox_CoteNeuf.Leave, TextBox_CoteOblitere.Leave
        Dim MonObjet As String = CStr(CallByName(e, a.f.꿐뀼(), CallType.Get))
        Dim Validation_Format As Double
        Dim Nbrechiffre As Integer
        If MonObjet = a.f.꿍꿼() Then
            Validation_Format = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
            If Validation_Format >= 100 Then Nbrechiffre = 0 Else Nbrechiffre = 2
            TextBox_CoteNeuf.Text = FormatCurrency(Validation_Format, Nbrechiffre, TriState.UseDefault, TriState.True, TriState.True)
        End If
        If MonObjet = a.f.꿍뀏() Then
            Validation_Format = GetDoubleMonnaie(TextBox_CoteOblitere.Text)
            If Validation_Format >= 100 Then Nbrechiffre = 0 Else Nbrechiffre = 2
            TextBox_CoteOblitere.Text = FormatCurrency(Validation_Format, Nbrechiffre, TriState.UseDefault, TriState.True, TriState.True)
        End If
    End Sub

    Private Sub Bouton_C_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_C.Click
        ' Nothing happens when the selected item contains the marker from a.f.꿐뀇(). Otherwise the
        ' display type is switched and the list is reloaded through Choix_pays_mat.
        If InStr(Liste_Lots_Thèmes.SelectedItem, a.f.꿐뀇()) <> 0 Then Exit Sub
        뀭꿿 = a.f.꿒꿋()
        Changer_Type_Affichage(뀭꿿)
        Choix_pays_mat(Nothing, Nothing)
    End Sub
#End Region

#Region " Menu Fichier - A vendre " '----- A vendre

    ''' <summary>
    ''' This acts only when the selection equals the preset value or contains the marker, and never
    ''' when it equals a.f.꿐꿮(). Both bulk-update handlers call it at the end to refresh.
    ''' </summary>
    Private Sub Bouton_M_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_M.Click
        If Liste_Lots_Thèmes.SelectedItem = a.f.꿐꿮() Then Exit Sub
        If Liste_Lots_Thèmes.SelectedItem <> a.f.뀫() And InStr(Liste_Lots_Thèmes.SelectedItem, a.f.꿐뀇()) = 0 Then Exit Sub
        뀭꿿 = a.f.꿒뀒()
        Changer_Type_Affichage(a.f.꿒뀒())
        Click_sur_code_pays(Nothing, Nothing)
    End Sub
#End Region

#Region " Menu Fichier - A donner " '----- A donner

    Private Sub Bouton_D_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_D.Click
        ' This is the same guard as Bouton_M_Click, with a.f.꿐꿝() as the excluded selection. The
        ' list is then reloaded through Click_sur_numéro_de_catalogue.
        If Liste_Lots_Thèmes.SelectedItem = a.f.꿐꿝() Then Exit Sub
        If Liste_Lots_Thèmes.SelectedItem <> a.f.뀫() And InStr(Liste_Lots_Thèmes.SelectedItem, a.f.꿐뀇()) = 0 Then Exit Sub
        뀭꿿 = a.f.뀓()
        Changer_Type_Affichage(a.f.뀓())
        Click_sur_numéro_de_catalogue(Nothing, Nothing)
    End Sub
#End Region

#Region "Contrôle Editeur par défaut"
    Private Sub TextBox_Pseudo_Leave(ByVal e As Object, ByVal o As System.EventArgs) Handles TextBox_Pseudo.Leave
        ' A name that is blank after trimming is replaced with the same value that
        ' Label_Compte_Click refuses as a new name. Any other text is left as typed.
        If Trim(TextBox_Pseudo.Text) = a.f.뀫() Then TextBox_Pseudo.Text = a.f.꿯뀱() Else Exit Sub
    End Sub
#End Region

#Region "Commentaire par Défaut"
    Private Sub 뀓(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox_Texte_Saisi.KeyPress
        ' On Enter, text that matches none of the combo's items is replaced with the value from
        ' a.f.꿐꿩(), and the dependent view is refreshed. Any other key whose char differs from
        ' a.f.뀫() is overwritten before the control handles it.
        If o.KeyChar = ControlChars.Cr Then
            If ComboBox_Texte_Saisi.Items.IndexOf(ComboBox_Texte_Saisi.Text) = -1 Then ComboBox_Texte_Saisi.Text = a.f.꿐꿩()
            ProjectTabsCategorySort_SelectedIndexChanged(Nothing, Nothing)
        Else
            If o.KeyChar <> a.f.뀫() Then o.KeyChar = ""
        End If
    End Sub
#End Region

#Region "Routines de nombre de timbres (front et back)"

#Region "Back"
    Private Sub Bouton_Précédent_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Précédent.Click
        ' With the first entry or no entry selected there is no previous one. Otherwise the index
        ' moves down by one, for example from 3 to 2, and the thumbnail view is refreshed
        ' explicitly.
        If Liste_Timbres.SelectedIndex <= 0 Then Exit Sub
        Dim Id_Edit As Integer = Liste_Timbres.SelectedIndex
        꿍뀇 = True
        Liste_Timbres.ClearSelected()
        Liste_Timbres.SelectedIndex = Id_Edit - 1
        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' This applies the same keystroke overwrite as the comment combo to all three count combos.
    ''' </summary>
    Private Sub 뀁(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox_NbTotal.KeyPress, ComboBox_NbTotal1.KeyPress, ComboBox_NbTotal2.KeyPress
        If o.KeyChar <> a.f.뀫() Then o.KeyChar = ""
    End Sub

    Private Sub TextBox_ValeurCouleur_Leave(ByVal e As Object, ByVal o As System.EventArgs) Handles TextBox_ValeurCouleur.Leave
        ' The colour text is passed through Reduit_Texte with a limit of 128.
        TextBox_ValeurCouleur.Text = Reduit_Texte(TextBox_ValeurCouleur.Text, 128)
    End Sub
#End Region

#End Region

#Region "Taille taquets déroulants"

#Region "FrontNC suivant"
    Private Sub Commentaire2TB_Leave(ByVal e As Object, ByVal o As System.EventArgs) Handles Commentaire2TB.Leave
        ' These are the collapsed sizes, 43 and 45, that 꿯 also uses; 꿯 expands the box to 118 and
        ' 120 while typing.
        Commentaire2TB.Height = 43
        CommentateurTB.Height = 45
    End Sub
#End Region

#Region "BackNC suivant"
    Private Sub Commentaire3TB_Leave(ByVal e As Object, ByVal o As System.EventArgs) Handles Commentaire3TB.Leave
        ' This is the back-side counterpart: the comment box and GroupBox_Appréciateur return to
        ' their collapsed heights when focus leaves.
        Commentaire3TB.Height = 43
        GroupBox_Appréciateur.Height = 45
    End Sub

#End Region

#Region "FrontNC suivant"
    ''' <summary>
    ''' The body matches Commentaire2TB_Leave, but there is no Handles clause, so it runs only where
    ''' it is called or wired up explicitly.
    ''' </summary>
    Private Sub 뀀꿆(ByVal e As Object, ByVal o As System.EventArgs)
        Commentaire2TB.Height = 43
        CommentateurTB.Height = 45
    End Sub
#End Region

#Region "BackNC suivant"
    Private Sub 뀀뀛(ByVal e As Object, ByVal o As System.EventArgs)
        Commentaire3TB.Height = 43
        GroupBox_Appréciateur.Height = 45
    End Sub
#End Region

#End Region

#Region "Limitation à 120 caractères"

#Region "Recto"
    ''' <summary>
    ''' The box height is adjusted only while the text contains the value from a.f.꿹뀶() or is over
    ''' 150 characters long. The count comes from the length lost when that value is removed.
    ''' KeyPress fires before the text changes, so the pressed key is counted too: a.f.꿛뀱()
    ''' subtracts one and a.f.꿹뀶() adds one. Two occurrences plus a matching key gives 3, which is
    ''' above 2, so the box expands to 118, but only from a height below 75.
    ''' </summary>
    Private Sub 꿯(ByVal e As Object, ByVal o As System.Windows.Forms.KeyPressEventArgs) Handles Commentaire2TB.KeyPress
        If InStr(Commentaire2TB.Text, a.f.꿹뀶()) <> 0 Or Commentaire2TB.Text.Length > 150 Then
            Dim Nblignecommentaire As Object
            Nblignecommentaire = Commentaire2TB.Text.Length - Len(Replace(Commentaire2TB.Text, a.f.꿹뀶(), a.f.뀫()))
            If o.KeyChar = a.f.꿛뀱() Then Nblignecommentaire += -1
            If o.KeyChar = a.f.꿹뀶() Then Nblignecommentaire += 1
            If Nblignecommentaire > 2 Or Commentaire2TB.Text.Length > 150 Then
                If Commentaire2TB.Height < 75 Then Commentaire2TB.Height = 118 : CommentateurTB.Height = 120
            Else
                Commentaire2TB.Height = 43 : CommentateurTB.Height = 45
            End If
        End If
    End Sub
#End Region

#End Region

End Class
