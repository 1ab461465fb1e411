' Code behind part of a Windows Forms screen that unpacks downloaded image archives, zips an
' exported listing, shows help text and image previews, and searches sale lots. DezipImages reads
' each archive twice: once to count file entries for the progress bar, then again to write files
' under the target folder. Recherche_lots fills Grille_Vente from MainCatalogue and sums the
' class-level totals, which SOLDE_TTC_CLIENT and SOLDE_TTC_COMMISSIONNAIRE then combine in that
' order. ChargementOK stops the year list from querying categories until loading is done.
Imports System.IO
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While this is 0, ChkList_Toutes_SelectedIndexChanged returns at once and runs no category
    ''' query.
    ''' </summary>
    Dim ChargementOK As Integer


    ''' <summary>
    ''' Set to zero and refilled on each search by Recherche_lots and the two balance methods, so
    ''' they only describe the last search.
    ''' </summary>
    Dim TotalTTC As Double
    Dim TotalHT As Double
    Dim TotalDIVERS As Double
    Dim TotalFrais As Double
    Dim TotalTVA As Double
    Dim Drouot_TVA As Double
    Dim Drouot_TTC As Double

    Dim MySerie As Single


    Private Sub Aide_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        ' When this test matches, the help text is shown in red bold, the help button is disabled
        ' and the saved text is cleared.
        If InStr(Lab_Statut.Text, "") = 0 Then
            TextBox_InfoPartage.Font = New Font(Lab_Titre.Font, FontStyle.Bold)
            TextBox_InfoPartage.ForeColor = Color.Red
            Texte_Temp3 = ""
            Btn_Aide.Enabled = False
            Exit Sub
        End If

        ' The current help text is kept in Texte_Temp3 before the tooltip of the control under the
        ' mouse replaces it.
        Texte_Temp3 = TextBox_InfoPartage.Text
        TextBox_InfoPartage.Font = New Font(Lab_Titre.Font, FontStyle.Regular)
        TextBox_InfoPartage.ForeColor = Color.Black
        TextBox_InfoPartage.Text = ToolTip_Aide.GetToolTip(sender).Replace("", "")

        ' The first test below that matches column 1 of the current row chooses the message, built
        ' from column 1, 7 or 9 of that row, and ends the handler.
        If DataGridView_BddImages.RowCount <> 0 Then
            If InStr(DataGridView_BddImages.Item(1, DataGridView_BddImages.CurrentCell.RowIndex).Value, "") <> 0 Then
                TextBox_InfoPartage.Text = "" + DataGridView_BddImages.Item(1, DataGridView_BddImages.CurrentCell.RowIndex).Value + "" + Dossier_Appli + ""
                Exit Sub
            End If

            If InStr(DataGridView_BddImages.Item(1, DataGridView_BddImages.CurrentCell.RowIndex).Value, "") <> 0 Then
                TextBox_InfoPartage.Text = "" + DataGridView_BddImages.Item(7, DataGridView_BddImages.CurrentCell.RowIndex).Value + "" + Dossier_Appli + ""
                Exit Sub
            End If

            If InStr(DataGridView_BddImages.Item(1, DataGridView_BddImages.CurrentCell.RowIndex).Value, "") <> 0 Then
                TextBox_InfoPartage.Text = "" + DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value + Chr(13)
                Exit Sub
            End If

            If InStr(DataGridView_BddImages.Item(1, DataGridView_BddImages.CurrentCell.RowIndex).Value, "") <> 0 Then
                TextBox_InfoPartage.Text = "" + DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value + ""
                Exit Sub
            End If

            If InStr(DataGridView_BddImages.Item(1, DataGridView_BddImages.CurrentCell.RowIndex).Value, "") <> 0 Then
                TextBox_InfoPartage.Text = "" + DataGridView_BddImages.Item(9, DataGridView_BddImages.CurrentCell.RowIndex).Value + ""
            End If
        End If

    End Sub


    ''' <summary>
    ''' Entries whose full path falls outside ExtractDir are never written, and files that already
    ''' exist are left as they are. After a run with no exception the archive file is deleted; after
    ''' an exception it stays on disk.
    ''' </summary>
    Public Sub DezipImages(ByVal zipFilename As String, ByVal ExtractDir As String)
        Dim FileStreamVar As FileStream = Nothing

        Try
            If File.Exists(zipFilename) = False Then Exit Sub
            Cursor = Cursors.WaitCursor

            ' First pass only counts file entries, so the progress bar maximum matches the number
            ' of PerformStep calls made on file entries below.
            Dim str As Object = New ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
            Dim entry As ZipEntry
            entry = str.GetNextEntry()
            While Not (entry Is Nothing)
                If entry.IsDirectory = False Then
                    Nb_ImagesTotal += 1
                End If

                ' A failing GetNextEntry ends the count; the extraction below stops on it and keeps
                ' the archive.
                Try
                    entry = str.GetNextEntry()
                Catch ex As Exception
                    entry = Nothing
                End Try
            End While

            str.Close()


            Me.TextBox_InfoPartage.Text = ") Dézippage en cours... "
            Me.ProgressBar_Partage.Maximum = Nb_ImagesTotal
            Me.ProgressBar_Partage.Step = 1
            Me.ProgressBar_Partage.Value = 0

            Dim Texte_Temp2 As String

            Texte_Temp2 = " images sur " & Nb_ImagesTotal

            Cursor = Cursors.WaitCursor
            Me.Lab_Decom_Nb.Visible = True


            ' The archive is opened again for the second pass, because the counting pass consumed
            ' the first stream.
            Dim str2 As New ZipInputStream(New FileStream(zipFilename, FileMode.Open, FileAccess.Read))
            Dim entry2 As ZipEntry
            entry2 = str2.GetNextEntry()
            Dim Avance As Integer = 0

            While Not (entry2 Is Nothing)

                ' Avance counts every entry, directories included, while the progress bar only
                ' steps on file entries, so the label can read ahead of the bar.
                Avance += 1


                Me.Lab_Decom_Nb.Text = Avance & Texte_Temp2
                Me.Lab_Decom_Nb.Refresh()
                ' DoEvents lets the label and progress bar repaint during a long extraction, and
                ' it also lets other UI events run while the loop is active.
                Application.DoEvents()

                ' Entries rejected by CheminDansDossier are skipped, but a skipped file still
                ' advances the progress bar so the bar can reach its maximum.
                If CheminDansDossier(ExtractDir, entry2.Name) = False Then
                    If entry2.IsDirectory = False Then
                        Me.ProgressBar_Partage.PerformStep()
                    End If
                ElseIf entry2.IsDirectory = True Then
                    Directory.CreateDirectory(ExtractDir & "\" & entry2.Name)
                Else
                    Me.ProgressBar_Partage.PerformStep()

                    ' Parent folders are created first, since archives may list a file before any
                    ' directory entry for its folder.
                    If Directory.Exists(ExtractDir & "\" & Path.GetDirectoryName(entry2.Name)) = False Then
                        Directory.CreateDirectory(ExtractDir & "\" & Path.GetDirectoryName(entry2.Name))
                    End If

                    ' An existing file is never opened or overwritten, and Nb_Images only counts
                    ' files that were newly created.
                    Dim Test_Existance As Object = File.Exists(ExtractDir & "\" & entry2.Name)

                    If Test_Existance = False Then
                        FileStreamVar = New FileStream(ExtractDir & "\" & entry2.Name, FileMode.OpenOrCreate, FileAccess.Write)
                        Nb_Images += 1

                    End If


                    ' The entry data is always read to its end, even when it is not written,
                    ' because the stream must be fully consumed before the next GetNextEntry. VB
                    ' array bounds make this buffer 4097 bytes; 4096 are used.
                    Dim bytesData(4096) As Byte
                    Dim size As Integer = str2.Read(bytesData, 0, 4096)

                    While (size > 0)
                        If Test_Existance = False Then
                            FileStreamVar.Write(bytesData, 0, size)
                        End If
                        size = str2.Read(bytesData, 0, 4096)
                    End While

                    If Test_Existance = False Then
                        FileStreamVar.Close()
                    End If

                End If

                ' A failure here closes the stream and rethrows, so the outer Catch shows the
                ' message and the archive is not deleted.
                Try
                    entry2 = str2.GetNextEntry()
                Catch ex As Exception
                    str2.Close()
                    Throw
                End Try

            End While

            If Not (str2 Is Nothing) Then
                str2.Close()
            End If

            Cursor = Cursors.Default

            Me.Lab_Decom_Nb.Text = ""

            If File.Exists(zipFilename) = True Then
                File.Delete(zipFilename)
            End If


        Catch ex As Exception

            Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            Me.ProgressBar_Partage.Value = 0
            Me.TextBox_InfoPartage.Text = ""
            Me.Lab_Decom_Nb.Visible = False
        End Try
        ' The cursor and progress controls are reset after both the normal and the error path.
        Cursor = Cursors.Default


        Me.ProgressBar_Partage.Value = 0
        Me.TextBox_InfoPartage.Text = ""
        Me.Lab_Decom_Nb.Visible = False

    End Sub


    ''' <summary>
    ''' Resolves both paths and checks that the target still starts with the folder. Example:
    ''' Dossier "C:\Data" and Nom "..\x.jpg" give Base "C:\Data\" and Cible "C:\x.jpg", so the
    ''' result is False; Nom "A\x.jpg" gives "C:\Data\A\x.jpg" and True.
    ''' </summary>
    Private Function CheminDansDossier(ByVal Dossier As String, ByVal Nom As String) As Boolean
        Dim Base As String = Path.GetFullPath(Dossier & "\")
        Dim Cible As String = Path.GetFullPath(Dossier & "\" & Nom)
        Return Cible.StartsWith(Base, StringComparison.OrdinalIgnoreCase)
    End Function


    Public Sub CompressionFichier(ByVal DirectoryToZip As String, ByVal TheZipFile As String)
        ' The output name is the input name with ".csv" swapped for ".xlm" (the listing of
        ' Collector.65 and the archive it uploads). This match is case-sensitive.
        Dim ZipFile As ZipOutputStream = New ZipOutputStream(File.Create(TheZipFile.Replace(".csv", ".xlm")))
        Dim ZipFile_Image As FileStream = File.OpenRead(TheZipFile)
        ' The whole source file is read into memory in one call and written as a single entry.
        Dim BytesToRead As Integer = CInt(ZipFile_Image.Length)
        Dim Buffer(BytesToRead) As Byte
        ZipFile_Image.Read(Buffer, 0, BytesToRead)
        ZipFile_Image.Close()
        ' The entry name is the file path with DirectoryToZip removed. For example, DirectoryToZip
        ' "C:\Out\" and file "C:\Out\list.csv" give the entry "list.csv".
        Dim Fich As New ZipEntry(TheZipFile.Replace(DirectoryToZip, ""))
        ZipFile.PutNextEntry(Fich)
        ZipFile.Write(Buffer, 0, BytesToRead)
        ZipFile.Finish()
        ZipFile.Close()
        ' The source file is removed after zipping, so only the ".xlm" archive remains.
        File.Delete(TheZipFile)
    End Sub

    Private Sub ChkList_Toutes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkList_Toutes.SelectedIndexChanged

        If ChargementOK = 0 Then Exit Sub
        If ChkList_Toutes.SelectedIndex = -1 Then Exit Sub

        Dim ANNEE As String = ChkList_Toutes.Text

        Dim CmdBDD01 As OleDbCommand = BddTimbres.CreateCommand()

        ' Lists the distinct categories for the chosen year in sorted order, to fill the second
        ' list.
        CmdBDD01.CommandText = "select DISTINCT SELECTCAPITAL_CATEGORIEFIELD FROM MainCapitaux where SELECTCAPITAL_YEARFIELD = " + GetStringSQL(ANNEE) + " ORDER BY SELECTCAPITAL_CATEGORIEFIELD"
        Dim MyDr As OleDbDataReader = CmdBDD01.ExecuteReader
        ChkList_Categories.Items.Clear()
        ' A blank first item is added ahead of the categories, so the counts below subtract one.
        ' For example, 3 items mean 2 categories.
        ChkList_Categories.Items.Add("")

        While MyDr.Read
            ChkList_Categories.Items.Add(MyDr.GetValue(0))
        End While


        MyDr.Close()
        ChkList_Categories.SelectedIndex = 0
        ChkList_Categories.Focus()

        If ChkList_Categories.Items.Count = 2 Then
            LAB_STOCK.Text = (ChkList_Categories.Items.Count - 1).ToString & " catégorie comporte "
        ElseIf ChkList_Categories.Items.Count > 2 Then
            LAB_STOCK.Text = (ChkList_Categories.Items.Count - 1).ToString & " catégories comportent "
        Else
            ' Reached only when the blank item is the sole entry, meaning the year has no
            ' categories.
            LAB_STOCK.Text = "0 catégorie affichée"
        End If


    End Sub


    Private Sub List_Images_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List_images.SelectionChanged
        Var_Img.Visible = False
    End Sub

    Private Sub List_images_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles List_images.MouseUp
        Try
            Var_Img.Visible = False


            ' The preview only opens for a clicked cell in columns 0 to 2 or column 19, and not
            ' when the click is in the top 24 pixels of the grid.
            If List_images.RowCount = 0 Then Exit Sub
            If IsNothing(List_images.CurrentCell) Then Exit Sub
            If List_images.CurrentCell.ColumnIndex > 2 And List_images.CurrentCell.ColumnIndex <> 19 Then Exit Sub


            If e.Y < 24 Then Exit Sub

            Dim Item As String = List_images.Item(1, List_images.CurrentCell.RowIndex).Value
            Dim Dossier_Image As String = List_images.Item(17, List_images.CurrentCell.RowIndex).Value
            ' The image path is built from the folder in column 17 and the item in column 1. This
            ' local Texte_Temp3 hides any outer one, such as the variable Aide_MouseEnter saves
            ' text into.
            Dim Texte_Temp3 As String = Dossier_Appli & "Rafales\" & Dossier_Image & "\GT " & Dossier_Image & " " & Item & ".jpg"

            If File.Exists(Texte_Temp3) = False Then
                ' A missing image falls back to NULL.jpg. If that file is missing too, the
                ' FileStream throws and the outer Catch leaves the preview hidden.
                Texte_Temp3 = Dossier_Appli & "Rafales\NULL.jpg"
            End If

            Var_Img.Top = e.Y + List_images.Top - 5
            Var_Img.Left = e.X + List_images.Left - 5

            ' For column 19 the preview is placed 325 pixels left of the cursor, and within 200
            ' pixels of the grid bottom it is moved up by 220 pixels.
            If List_images.CurrentCell.ColumnIndex = 19 Then
                Var_Img.Left = e.X - 325
            End If

            If List_images.Height - e.Y < 200 Then
                Var_Img.Top = e.Y + List_images.Top - 220
            End If

            ' FileShare.ReadWrite lets the image be opened while another process holds it for
            ' writing.
            Dim Img_fs As New FileStream(Texte_Temp3, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

            Try
                Var_Img.Image = Image.FromStream(Img_fs)
                Img_fs.Close()
                Var_Img.Visible = True
            Catch ex As Exception
                Img_fs.Close()
            End Try

        Catch ex As Exception
        End Try
    End Sub


    Private Sub RichTextBox_ARTICLES_VALIDATED(ByVal sender As Object, ByVal e As System.EventArgs)

        If Not (sender.Text = "" Or sender.Text = "") Then
            ' Removes a space before a full stop and turns each double space into a carriage
            ' return.
            RichTextBox_ARTICLES.Text = RichTextBox_ARTICLES.Text.Replace(" .", ".")
            RichTextBox_ARTICLES.Text = RichTextBox_ARTICLES.Text.Replace("  ", Chr(13))

            If Microsoft.VisualBasic.Right(RichTextBox_ARTICLES.Text, 2) = vbCrLf & vbCrLf Then
                RichTextBox_ARTICLES.Text = Microsoft.VisualBasic.Left(RichTextBox_ARTICLES.Text, RichTextBox_ARTICLES.Text.Length - 2) & Chr(13)
            End If
            ' The first article gets the prefix ". " and each later one gets "- ", and every
            ' article ends with Chr(13).
            If RichTextBox_ARTICLES.Text = "" Then
                RichTextBox_ARTICLES.Text += ". " + sender.Text + Chr(13)
            ElseIf RichTextBox_ARTICLES.Text <> "" Then
                RichTextBox_ARTICLES.Text += "- " + sender.Text + Chr(13)
            Else
                If InStr(RichTextBox_ARTICLES.Text, ". ") > 0 And Microsoft.VisualBasic.Right(RichTextBox_ARTICLES.Text, 1) = Chr(13) Then
                    RichTextBox_ARTICLES.Text = Microsoft.VisualBasic.Left(RichTextBox_ARTICLES.Text, RichTextBox_ARTICLES.Text.Length - 1)
                    RichTextBox_ARTICLES.Text += ". " + sender.Text + Chr(13)
                End If

                If InStr(RichTextBox_ARTICLES.Text, ". ") > 0 And Microsoft.VisualBasic.Right(RichTextBox_ARTICLES.Text, 2) = Chr(13) & Chr(13) Then
                    RichTextBox_ARTICLES.Text = Microsoft.VisualBasic.Left(RichTextBox_ARTICLES.Text, RichTextBox_ARTICLES.Text.Length - 2)
                    RichTextBox_ARTICLES.Text += ". " + sender.Text + Chr(13)
                End If

                If InStr(RichTextBox_ARTICLES.Text, ". ") > 0 And Microsoft.VisualBasic.Right(RichTextBox_ARTICLES.Text, 1) = Chr(10) Then
                    RichTextBox_ARTICLES.Text = Microsoft.VisualBasic.Left(RichTextBox_ARTICLES.Text, RichTextBox_ARTICLES.Text.Length - 1)
                    RichTextBox_ARTICLES.Text += ". " + sender.Text + Chr(13)
                End If

                If InStr(RichTextBox_ARTICLES.Text, "- ") > 0 And Microsoft.VisualBasic.Right(RichTextBox_ARTICLES.Text, 1) <> Chr(13) Then
                    RichTextBox_ARTICLES.Text += "- " + sender.Text + Chr(13)
                End If
            End If

            ' Text over 512 characters is cut to 511 characters plus Chr(13), so the result is 512
            ' characters long.
            If RichTextBox_ARTICLES.Text.Length > 512 Then
                RichTextBox_ARTICLES.Text = Microsoft.VisualBasic.Left(RichTextBox_ARTICLES.Text, 511) & Chr(13)
            End If

            ' After the article is appended, the sender's field is reset to "0".
            sender.Text = 0

        End If

    End Sub


    Private Sub RichTextBox_ARTICLES_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RichTextBox_ARTICLES.KeyPress

        ' Enter runs the lot search and moves focus back to the search field.
        If e.KeyChar = Chr(13) Then
            Recherche_lots(Nothing, Nothing)
            Txt_Itm_Lot.Focus()
        End If
    End Sub


    Private Sub Recherche_lots(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim CmdBDD01 As OleDbCommand = BddTimbres.CreateCommand()
        ' OleDb ignores parameter names and binds the four ? markers by position, so the same
        ' search text is bound four times.
        CmdBDD01.CommandText = vbCrLf & vbCrLf & _
"SELECT Category_ItemField,list_Items_CatalogueField, Item_CatalogueField, Theme_lot_CatalogueField, Vendu_CatalogueField, Prix_vendu_CatalogueField,Prix_achat_CatalogueField, Acheteur_CatalogueField,Lot_CatalogueField,Date_VenteField " & _
"FROM MainCatalogue WHERE ((((Instr(list_Items_CatalogueField,?" & _
")>0) OR (Instr(Item_CatalogueField,?)>0))  OR (Instr(Parent_ItemField,?)>0))  OR (Instr(Lot_CatalogueField,?)>0)) ORDER BY Lot_CatalogueField"
        For Index As Integer = 1 To 4
            CmdBDD01.Parameters.AddWithValue("@Lot" & Index, Txt_Itm_Lot.Text)
        Next

        Dim MyDr_DRO As OleDbDataReader = CmdBDD01.ExecuteReader

        Grille_Vente.Rows.Clear()
        Dim Compte As Integer = 0
        TotalTTC = 0
        TotalDIVERS = 0
        TotalFrais = 0
        TotalHT = 0
        TotalTVA = 0
        Drouot_TVA = 0
        Drouot_TTC = 0
        ' Grid columns: 0 category, 1 first 10 characters of the lot, 2 theme, 3 sold field, 4
        ' buyer, 5 sale price, 6 purchase price. Reader indexes 8, 3, 4, 7, 5 and 6 map to grid
        ' columns 1 through 6.
        Grille_Vente.ColumnCount = 7

        While MyDr_DRO.Read

            ' The grid grows by one row for each record read.
            Grille_Vente.RowCount = Compte + 1

            Grille_Vente.Item(0, Compte).Value = MyDr_DRO.GetValue(0)

            Grille_Vente.Item(1, Compte).Value = Microsoft.VisualBasic.Left(MyDr_DRO.GetValue(8), 10)
            Grille_Vente.Item(1, Compte).ReadOnly = False


            Grille_Vente.Item(2, Compte).Value = MyDr_DRO.GetValue(3)
            If IsDBNull(Grille_Vente.Item(2, Compte).Value) = True Then
                Grille_Vente.Item(2, Compte).Value = ""
            End If
            Grille_Vente.Item(2, Compte).ReadOnly = False


            Grille_Vente.Item(3, Compte).Value = MyDr_DRO.GetValue(4)
            If IsDBNull(Grille_Vente.Item(3, Compte).Value) = True Then
                Grille_Vente.Item(3, Compte).Value = ""
            End If
            Grille_Vente.Item(3, Compte).ReadOnly = False


            Grille_Vente.Item(4, Compte).Value = MyDr_DRO.GetValue(7)
            If IsDBNull(Grille_Vente.Item(4, Compte).Value) = True Then
                Grille_Vente.Item(4, Compte).Value = ""
            End If
            Grille_Vente.Item(4, Compte).ReadOnly = False


            Grille_Vente.Item(5, Compte).Value = FormatCurrency(MyDr_DRO.GetValue(5), 2, , TriState.True, TriState.True)
            Grille_Vente.Item(5, Compte).ReadOnly = False

            ' The totals are keyed on the theme text in column 2. Rows containing "Entrée" add to
            ' TotalHT (sale) and Drouot_TTC (purchase); rows containing "Sortie" add to TotalTVA
            ' and Drouot_TVA.
            If InStr(Grille_Vente.Item(2, Compte).Value, "Entrée") <> 0 Then
                ' The cell holds a formatted currency string, which is converted back to Double
                ' when it is added to the total.
                TotalHT += Grille_Vente.Item(5, Compte).Value
            End If

            If InStr(Grille_Vente.Item(2, Compte).Value, "Sortie") <> 0 Then
                TotalTVA += Grille_Vente.Item(5, Compte).Value
            End If

            Grille_Vente.Item(6, Compte).Value = FormatCurrency(MyDr_DRO.GetValue(6), 2, , TriState.True, TriState.True)
            Grille_Vente.Item(6, Compte).ReadOnly = False

            If InStr(Grille_Vente.Item(2, Compte).Value, "Sortie") <> 0 Then
                Drouot_TVA += Grille_Vente.Item(6, Compte).Value
            End If

            If InStr(Grille_Vente.Item(2, Compte).Value, "Entrée") <> 0 Then
                Drouot_TTC += Grille_Vente.Item(6, Compte).Value
            End If

            Compte += 1
        End While


        MyDr_DRO.Close()
        Grille_Vente.Focus()

        ' Order matters, since the agent balance reads TotalTTC. Example: Entrée sale 100 and
        ' purchase 60, Sortie sale 30 and purchase 20 give TotalTTC 70, TotalFrais 40 and
        ' TotalDIVERS 30.
        SOLDE_TTC_CLIENT()
        SOLDE_TTC_COMMISSIONNAIRE()

    End Sub

    ''' <summary>
    ''' Client balance: the sale prices of the "Entrée" rows less those of the "Sortie" rows.
    ''' </summary>
    Private Sub SOLDE_TTC_CLIENT()
        TotalTTC = TotalHT - TotalTVA
    End Sub

    ''' <summary>
    ''' Agent balance: the purchase prices of the "Entrée" rows less those of the "Sortie" rows;
    ''' TotalDIVERS is what remains of the client balance after it.
    ''' </summary>
    Private Sub SOLDE_TTC_COMMISSIONNAIRE()
        TotalFrais = Drouot_TTC - Drouot_TVA
        TotalDIVERS = TotalTTC - TotalFrais
    End Sub
End Class
