' Queries the database for one year and country, opens each row's image file to measure it, and
' writes a paged HTML file of absolutely positioned image blocks, returning that file's path. The
' read loop fills Tableau_images, one column per row and one index per field, and po counts the
' rows; the writing half reads only that array and po. Each page holds 8 rows of 5 images, with a
' horizontal band drawn over each row and optional number labels. BddTimbres is shared form state:
' the Using block disposes the connection held on entry and leaves a newly opened one in its
' place.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Function GenerateHtmlApercu(ByVal sAnneeNumber As Integer, ByVal sPays As String, ByVal bNumerotation As Boolean, ByVal bCadre As Boolean, ByVal bEnCollection As Boolean)

        ' Both guards return the same a.f.뀫() value that the function uses elsewhere when column 7
        ' has no data, instead of a file path.
        If Len(sAnneeNumber) = 0 Or sPays = Nothing Then Return a.f.뀫()
        If zd = 0 Then Return a.f.뀫()

        ' The fields are on the first dimension because ReDim Preserve can only grow the last one,
        ' so a new row is a new column. Fields are 0 and 1 from the reader, 4 width, 5 height, 6
        ' image path and 7 from reader column 2.
        Dim Tableau_images(7, 0) As String
        Dim po As Integer
        Dim sPaysNumero As String = sPays

        ' Using captures the connection object held at this moment; the object assigned to
        ' BddTimbres inside the block is not disposed at End Using.
        Using newBase As OleDbConnection = BddTimbres
            Dim newCommand As OleDbCommand

            Try
                ' Whether sPays appears in Liste_Pays picks which query shape is used and, later,
                ' which columns name the folder and the title. bEnCollection only changes the
                ' leading piece of the text.
                If Liste_Pays.Items.IndexOf(sPays) <> -1 Then
                    If Not bEnCollection = True Then
                        newCommand = New OleDbCommand((a.f.뀃끄() & sAnneeNumber & a.f.뀃뀞()) + GetStringSQL(sPays) + a.f.꿐뀷(), BddTimbres)
                    Else
                        newCommand = New OleDbCommand((a.f.뀃뀼() & sAnneeNumber & a.f.뀃뀞()) + GetStringSQL(sPays) + a.f.꿐뀷(), BddTimbres)
                    End If
                Else
                    If Not bEnCollection = True Then
                        newCommand = New OleDbCommand((a.f.뀃뀆() & sAnneeNumber & a.f.뀃뀒()) + GetStringSQL(sPays) + a.f.꿐뀷(), BddTimbres)
                    Else
                        newCommand = New OleDbCommand((a.f.뀃꿆() & sAnneeNumber & a.f.뀃뀒()) + GetStringSQL(sPays) + a.f.꿐뀷(), BddTimbres)
                    End If
                End If
                Dim newReader As OleDbDataReader = newCommand.ExecuteReader()
                Dim bEnCollectionChoisie As Boolean = Liste_Pays.Items.IndexOf(sPays) <> -1

                While newReader.Read()

                    Tableau_images(0, po) = newReader.Item(0)
                    Tableau_images(1, po) = newReader.Item(1)  ' Nom Pays
                    Tableau_images(2, po) = a.f.뀃뀛()
                    Tableau_images(3, po) = a.f.뀀뀱()
                    ' When sPays is in the list, the folder comes from column 1. Otherwise it
                    ' comes from column 3, and column 1 becomes the title text.
                    If bEnCollectionChoisie = True Then
                        sPays = Tableau_images(1, po)
                    Else
                        sPays = newReader.Item(3)
                        sPaysNumero = newReader.Item(1)
                    End If
                    Dim sFichier As String = Tableau_images(0, po)
                    Dim sMiniFile As String = a.f.뀃뀵() & sFichier & a.f.꿐꿓()

                    sFichier = a.f.뀃뀙() & sPays & a.f.꿐꿱() & sFichier & a.f.꿐꿓()
                    ' If the image is missing, both the full-size and the small file names switch
                    ' to fixed fallback names, so the rest of the loop still opens a file.
                    If System.IO.File.Exists(Dossier_Appli & a.f.꿢꿠() & sFichier) = False Then
                        sMiniFile = a.f.뀃꿈()
                        sFichier = a.f.뀃뀎()
                    End If

                    Dim NomFicOr As String = Dossier_Appli & a.f.꿢꿠() & sFichier
                    Dim sDossier As String = Dossier_Appli & a.f.꿅뀾() & sPays
                    If System.IO.Directory.Exists(sDossier) = False Then
                        System.IO.Directory.CreateDirectory(sDossier)
                    End If

                    Dim w As Integer
                    Dim h As Integer
                    ' FileShare.ReadWrite lets the file be opened even while another handle has it
                    ' open for writing.
                    Dim fs = New FileStream(NomFicOr, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Try

                        Me.IMAGETIMBRE = Bitmap.FromStream(fs)
                        ' Files over 65536 bytes are shrunk through RedimImage(240, 240) and saved
                        ' once as JPEG in the per-country folder. Later runs reuse that copy, and
                        ' the page points to it instead of the original.
                        If fs.Length > 65536 Then
                            If File.Exists(sDossier & a.f.꿢꿠() & sMiniFile) = False Then
                                IMAGETIMBRE = RedimImage(IMAGETIMBRE, 240, 240)
                                IMAGETIMBRE.Save(sDossier & a.f.꿢꿠() & sMiniFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                            End If
                            sFichier = a.f.뀃꿩() & sPays & a.f.꿢꿠() & sMiniFile
                        End If
                        w = IMAGETIMBRE.Width
                        h = IMAGETIMBRE.Height
                        ' The bitmap is released right after its size is read, so the file is not
                        ' held while the loop goes on.
                        IMAGETIMBRE.Dispose()

                    Catch ex As Exception
                        ' If decoding fails, fixed dimensions and the fallback image are used.
                        ' 308×201 scales through the wide branch to 155×101.
                        w = 308
                        h = 201
                        sFichier = a.f.뀃뀎()
                        MsgBox(a.f.뀃꿚(), MsgBoxStyle.Information, a.f.꿢꿖())
                    End Try
                    ' Closing after the Try means the stream is closed whether decoding succeeded
                    ' or not.
                    fs.Close()

                    Dim r1 = New Decimal(w / h)
                    Dim rr1 = New Decimal(155 / w)
                    Dim rh1 = New Decimal(95 / h)

                    ' Images are scaled to fit a cell. Wide images (ratio at least 1.38) go to
                    ' width 155: 310×200 becomes 155×100. Tall images (ratio under 0.8) go to
                    ' height 155: 100×200 becomes 78×155, since the Decimal-to-Integer conversion
                    ' rounds 77.5 to even. Anything else goes to height 95: 200×200 becomes 95×95.
                    If Convert.ToDouble(r1) >= 1.38 Then
                        w = Decimal.Multiply(New Decimal(w), rr1)
                        h = Decimal.Multiply(New Decimal(h), rr1)
                    ElseIf Convert.ToDouble(r1) < 0.8 Then
                        rh1 = New Decimal(155 / h)
                        w = Decimal.Multiply(New Decimal(w), rh1)
                        h = Decimal.Multiply(New Decimal(h), rh1)

                    Else
                        w = Decimal.Multiply(New Decimal(w), rh1)
                        h = Decimal.Multiply(New Decimal(h), rh1)
                    End If

                    Tableau_images(4, po) = w
                    Tableau_images(5, po) = h
                    Tableau_images(6, po) = sFichier

                    If Not IsNothing(newReader.Item(2)) AndAlso Not IsDBNull(newReader.Item(2)) Then
                        Tableau_images(7, po) = newReader.Item(2)
                    Else
                        Tableau_images(7, po) = a.f.뀫()
                    End If
                    po += 1
                    ' Growing after each row leaves one unfilled column beyond the last row read.
                    ReDim Preserve Tableau_images(7, po)

                    If po > 25 Then
                        Label_ExportMC.Visible = True
                    End If
                    ' Past 25 rows, every third row (28, 31, …) updates the progress label.
                    ' DoEvents lets a cancel click set CancelPressed; any answer other than Yes
                    ' ends the loop and keeps the rows already read.
                    If po Mod 3 = 1 And po > 25 Then
                        Application.DoEvents()
                        Me.Label_ExportMC.Text = a.f.뀃뀥() & Tableau_images(0, po - 1).ToString & a.f.꿅꿓()
                        Label_ExportMC.Refresh()
                        If CancelPressed = True Then
                            CancelPressed = False
                            If MsgBox(a.f.뀃꿱(), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, a.f.뀃꿓()) <> MsgBoxResult.Yes Then
                                Exit While
                            End If
                        End If
                    End If
                End While
                newReader.Close()
            Catch ex As System.Exception
                ' On a query or read error, the rows gathered so far are still written out.
                BddTimbres.Close()
            End Try

            ' Replaces the shared connection, because the one captured by Using is disposed when
            ' the block ends.
            BddTimbres = New OleDbConnection(a.f.꿢뀑())
            BddTimbres.Open()
        End Using

        Label_ExportMC.Visible = False
        Dim total_images_prix As Integer = po

        Dim fichier = Dossier_Appli & a.f.뀃뀺()
        ' False overwrites any earlier file. The first piece is written directly, and the body is
        ' gathered in sHtml and written at the end.
        Using sw = New StreamWriter(fichier, False, System.Text.Encoding.UTF8)

            Dim sRepertoireImage = Dossier_Appli & a.f.뀃뀈()
            Dim sHtml = a.f.뀫()

            sw.WriteLine(a.f.뀃뀽())
            sHtml += a.f.뀃꿸()

            If ListBox_PaysAlbum.SelectedItem = a.f.꿐꿝() Or ListBox_PaysAlbum.SelectedItem = a.f.꿐꿮() Then
                sPaysNumero = ListBox_PaysAlbum.SelectedItem
            End If

            ' Titre à afficher
            sPaysNumero = sPaysNumero.ToUpper() & a.f.꿅뀬() & sAnneeNumber.ToString
            ' The count suffix differs for more than one row, none, and exactly one.
            If po > 1 Then
                sPaysNumero = sPaysNumero & a.f.꿅뀬() & po.ToString & a.f.꿐뀞()
            ElseIf po = 0 Then
                sPaysNumero = sPaysNumero & a.f.뀃꿦()
            Else
                sPaysNumero = sPaysNumero & a.f.꿅뀬() & po.ToString & a.f.꿅뀐()
            End If
            If bEnCollection = True And ListBox_PaysAlbum.SelectedItem <> a.f.꿐꿝() And ListBox_PaysAlbum.SelectedItem <> a.f.꿐꿮() Then
                sPaysNumero = sPaysNumero & a.f.꿐꿟()
            End If

            Dim Titre_MC As String
            Titre_MC = a.f.뀃꿰()

            ' The page count is the row count divided by 40, rounded up: 41 rows gives 1.025,
            ' truncated to 1, plus 1 for the remainder, so 2 pages.
            Dim sngHauteur = Math.Truncate(total_images_prix / 40)
            If total_images_prix / 40 - Int(total_images_prix / 40) <> 0 Then
                sngHauteur = sngHauteur + 1
            End If

            Dim Variable_N As Integer = 0  ' Variable de comptage echantillons images
            Dim wsplidewidth = 50
            Dim wsplideheight = 125
            Dim Port_top = 160
            Dim xnTotalCount = 0
            Dim XN5 = 1
            Dim XN4 = 0
            Dim xzz = 0
            Dim xZIndex = 1122

            ' With no rows there are no pages, so a single header and one set of bands are
            ' written.
            If sngHauteur > 0 Then

                For xzz = 0 To sngHauteur - 1
                    ' En-tête de la page (1 feuille)
                    sHtml += a.f.뀃뀣() & 15 & a.f.뀃꿜() & (10 + (xzz * xZIndex)) & a.f.뀃뀢()
                    sHtml += FontSelection & """"
                    sHtml += a.f.뀃뀰() & Chr(34) & a.f.뀃뀻() & 20
                    sHtml += a.f.뀃뀘() & Chr(34) & a.f.뀃뀖() & sPaysNumero & a.f.뀃꿫() & Chr(34)
                    sHtml += FontSelection & Chr(34)
                    sHtml += a.f.뀃뀰() & Chr(34) & a.f.뀃뀻() & 16
                    sHtml += a.f.뀃뀘() & Chr(34) & a.f.뀃꿖() & xzz + 1 & a.f.꿢끃() & sngHauteur & a.f.뀃꿔()

                    For XN5 = 1 To 8
                        For XN4 = 0 To 4

                            Dim Xbox As String = a.f.뀃끂()
                            ' A cell gets the alternate frame only when bCadre is set and field 7
                            ' converts to 0.
                            If CInt(Tableau_images(7, Variable_N)) = 0 And bCadre Then
                                Xbox = a.f.뀃꿷()
                            End If

                            If Variable_N < total_images_prix Then

                                ' Images sit on a shared bottom line: top = 205 + (row−1)×125 −
                                ' height + page×1122, so a 100-high image in row 1 of page 0
                                ' starts at 105. Left is 8 plus the widths already placed in that
                                ' row. The z-index is 10×row − 9.
                                sHtml += a.f.뀃뀣() & 8 + xnTotalCount & a.f.뀃꿜() & Port_top + wsplidewidth - 5 + (XN5 - 1) * wsplideheight - Tableau_images(5, Variable_N) + xzz * xZIndex & a.f.뀃꿾() & 1 + (XN5 - 1) * 10 & a.f.뀃뀬()
                                sHtml += a.f.뀃꿨() & Tableau_images(6, Variable_N) & a.f.꿶뀳()
                                sHtml += a.f.뀃꿼() & Tableau_images(4, Variable_N)
                                sHtml += a.f.뀃뀮() & Tableau_images(5, Variable_N) & a.f.뀃뀐()
                                sHtml += Xbox
                                sHtml += a.f.뀃뀫()

                                If bNumerotation = True Then
                                    sHtml += a.f.뀃뀡()
                                    sHtml += a.f.뀃꿧()
                                    sHtml += a.f.뀃뀏() & xnTotalCount + 20 & a.f.뀃뀶()
                                    ' The label's top is 160 + (row−1)×125 + page×1122, which is
                                    ' the same top as that row's band.
                                    sHtml += a.f.뀃꿳() & Port_top + wsplidewidth - 50 + (XN5 - 1) * wsplideheight + xzz * xZIndex & a.f.뀃꿽()
                                    sHtml += a.f.뀃꿘() & FontSelection & Chr(34) & a.f.뀃꿕() & Chr(34) & a.f.뀃뀋()

                                    sHtml += a.f.뀃뀻() & 11 & a.f.뀃뀉()
                                    sHtml += Tableau_images(0, Variable_N) & a.f.뀃뀲() & Tableau_images(7, Variable_N)
                                    sHtml += a.f.뀃뀦()
                                End If

                                ' The running left offset grows by each placed width and resets at
                                ' the start of every row.
                                xnTotalCount += Tableau_images(4, Variable_N)

                                Variable_N = Variable_N + 1

                            End If
                        Next XN4
                        xnTotalCount = 0
                    Next XN5

                    For XN5 = 1 To 8
                        ' Bands are 785×50 at top 160 + (row−1)×125 on each page, with z-index
                        ' 10×row, one above the images of the same row.
                        sHtml += a.f.뀃뀣() & 5 & a.f.뀃꿜() & Port_top + wsplideheight * (XN5 - 1) + xzz * xZIndex & a.f.뀃꿾() & XN5 * 10 & a.f.뀃뀬()
                        sHtml += a.f.뀃꿨() & sRepertoireImage & Chr(34)
                        sHtml += a.f.뀃꿼() & 785
                        sHtml += a.f.뀃뀮() & wsplidewidth
                        sHtml += Titre_MC & a.f.꿶꿣()
                        sHtml += a.f.뀃꿙()
                    Next
                Next xzz
            Else
                sHtml += a.f.뀃뀣() & 15 & a.f.뀃꿜() & (10 + (xzz * xZIndex)) & a.f.뀃뀢()
                sHtml += FontSelection & """"
                sHtml += a.f.뀃뀰() & Chr(34) & a.f.뀃뀻() & 20
                sHtml += a.f.뀃뀘() & Chr(34) & a.f.뀃뀖() & sPaysNumero & a.f.꿹꿬()

                For XN5 = 1 To 8
                    sHtml += a.f.뀃뀣() & 5 & a.f.뀃꿜() & Port_top + wsplideheight * (XN5 - 1) + xzz * xZIndex & a.f.뀃꿾() & XN5 * 10 & a.f.뀃뀬()
                    sHtml += a.f.뀃꿨() & sRepertoireImage & Chr(34)
                    sHtml += a.f.뀃꿼() & 785
                    sHtml += a.f.뀃뀮() & wsplidewidth
                    sHtml += Titre_MC & a.f.꿶꿣()
                    sHtml += a.f.뀃꿙()
                Next

            End If

            'Sauvegarde du fichier html
            sw.WriteLine(sHtml)
            ' The closing piece is written after the body so the file ends properly even when
            ' there are no pages.
            sw.WriteLine(a.f.꿹뀀())
            sw.Flush()
            sw.Close()
        End Using

        ' The path is returned even if the query failed and only the title and bands were written.
        Return fichier

    End Function

End Class
