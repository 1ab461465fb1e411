' Backs part of the Collector form: a magnifier over the envelope photo, a reset of every entry
' field, focus-loss checks on dates, sizes and prices, helpers that turn text into SQL literals or
' amounts, and loading generated HTML pages into the browser controls. LabelPicture acts as the
' shared status line, and most handlers write their messages there. The magnifier reads the two
' bitmaps and the crop geometry from this class's fields, so those must be populated before FilePh
' is set. InitialiserFormulaire clears FilePh, and that switches the magnifier off until a new
' photo is set.
Imports System.Math
Imports System.Data.OleDb
Imports System.DirectoryServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The magnifier runs only while FilePh differs from ChaineVide. InitialiserFormulaire clears
    ''' both fields.
    ''' </summary>
    Dim FileTy As String, FilePh As String
    Dim bm As Bitmap, bmapp As Bitmap
    ''' <summary>
    ''' Icrop and Jcrop hold the last pointer position in control coordinates. Wcrop and Hcrop give
    ''' the size of the source rectangle that is cloned. Ecrop and Fcrop are divisors that turn
    ''' control offsets into bitmap coordinates.
    ''' </summary>
    Dim Icrop As Integer, Jcrop As Integer, Wcrop As Integer, Hcrop As Integer, Ecrop As Double, Fcrop As Double
    ''' <summary>
    ''' Ri and Rj are typed Object, so the arithmetic on them is late-bound. They give the inset
    ''' margin on each side of PictureEnvelopes within which the magnifier responds.
    ''' </summary>
    Dim Ri, Rj As Object
    Dim NewRec As RectangleF
    ''' <summary>
    ''' In this code DeplacerPhoto is only ever set, to False, when the pointer leaves a picture.
    ''' </summary>
    Dim DeplacerPhoto As Object
    Dim NewWindow As Boolean
    ''' <summary>
    ''' Before each photo page is generated, AfficheHTMLdePhotos resets Large to three rows and one
    ''' column.
    ''' </summary>
    Dim Large(,) As String

    ''' <summary>
    ''' Shows a zoomed crop of the photo under the cursor and its pixel colour. Nothing happens
    ''' until a photo file is set and CheckBox_Loupe is checked. Any exception, such as a crop reaching
    ''' past the bitmap edge, is swallowed so mouse movement never raises.
    ''' </summary>
    Private Sub PictureEnvelopes_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureEnvelopes.MouseMove
        If FilePh <> ChaineVide Then
            If CheckBox_Loupe.Checked = True Then
                Try
                    Icrop = e.X
                    Jcrop = e.Y
                    ' These variables have no declared type, so they are Object and are compared
                    ' and divided late-bound.
                    Dim X2, Y2, i, j
                    i = Ri
                    j = Rj
                    X2 = 0
                    Y2 = 0
                    ' The pointer must lie inside the control, inset by Ri on the left and right
                    ' and by Rj on the top and bottom. With a width of 400 and Ri = 20, X must
                    ' fall between 20 and 380.
                    If Icrop >= i And Icrop <= PictureEnvelopes.Width - Ri _
                       And Jcrop >= j And Jcrop <= PictureEnvelopes.Height - Rj Then
                        ' Worked example: with Icrop = 120, Ri = 20 and Ecrop = 2, X2 = 50, which
                        ' is bitmap column 50.
                        X2 = (Icrop - Ri) / Ecrop
                        Y2 = (Jcrop - Rj) / Fcrop
                        NewRec = New RectangleF(X2, Y2, Wcrop, Hcrop)
                        ' Clone throws if the rectangle reaches past bmapp's bounds; the empty
                        ' Catch absorbs that.
                        PictureBox_Zoom.BackgroundImage = bmapp.Clone(NewRec, bmapp.PixelFormat)
                    End If
                    ' A non-zero sum marks a mapped point. A pointer exactly at (Ri, Rj) maps to 0
                    ' + 0, so the label is not updated there.
                    If X2 + Y2 <> 0 Then
                        ' The colour comes from bm, not bmapp. Int drops the fraction, and because
                        ' X2 and Y2 are not negative here this is plain truncation.
                        Dim c As Color = bm.GetPixel(Int(X2), Int(Y2))
                        LabelPicture.Text = CodeDensite + CStr(Int(X2)) + CodeVirgule + CStr(Int(Y2)) _
                                            + CodeRVert + c.R.ToString + CodeVVert + c.G.ToString _
                                            + CodeBVert + c.B.ToString
                        LabelPicture.Text += RetourChariot + LabelMMEtape6.Text
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both pictures share this handler. The zoom reset happens only in magnifier mode, but the
    ''' logo is restored every time.
    ''' </summary>
    Private Sub PictPhotos_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureEnvelopes.MouseLeave, PictureBox_Zoom.MouseLeave
        DeplacerPhoto = False
        If CheckBox_Loupe.Checked = True Then
            PictEtape6.Visible = False
            PictSurImage.Visible = True
            PictureEnvelopes.BackColor = Color.Black
            PictureBox_Zoom.BackgroundImage = Nothing
            PictureBox_Zoom.BackColor = Color.White
            PictureEnvelopes.Cursor = Cursors.Hand
        End If
        LogoSlide.Image = My.Resources.logo_slide_min
    End Sub

    ''' <summary>
    ''' Returns the form to a blank record. A combo's companion text is cleared only when nothing is
    ''' selected in that combo. An unselected format combo is flagged in CouleurJaune instead of
    ''' being cleared.
    ''' </summary>
    Private Sub InitialiserFormulaire()
        If PaysComboBox.SelectedIndex = -1 Then
            PaysBox.Text = ChaineVide
        End If
        If CodePaysComboBox.SelectedIndex = -1 Then
            ListCodePays.Text = ChaineVide
        End If
        If TypeEnvComboBox.SelectedIndex = -1 Then
            LblCombo2.Text = ChaineVide
        End If
        If FormatEnvComboBox.SelectedIndex = -1 Then
            FormatEnvComboBox.BackColor = CouleurJaune
        End If
        Label97.Text = ChaineVide
        Reference.Text = TexteParDefaut
        TextCote.Text = TexteParDefaut
        TextNbEx.Text = TexteParDefaut
        LibelleBox.Text = TexteParDefaut
        TBCondir.Text = TexteParDefaut
        tbfdpInter.Text = TexteParDefaut
        tbPrixBox.Text = TexteParDefaut
        TextNbPho.Text = TexteParDefaut
        TextSalcode.Text = TexteParDefaut
        SiteEbay.Text = NumCptEbay
        TextBox_DateEmission.Text = ChaineVide
        TextBox_DateRetrait.Text = ChaineVide
        tbPrixBox1.Text = ChaineVide
        LotBox.Text = ChaineVide
        ListCdProduto.Text = ChaineVide
        TextEcheance.Text = ChaineVide
        List_Perso_Supp_Desc.Text = ChaineVide
        FormatPieceComboBox.Text = ChaineVide
        LotComboBox.Text = ChaineVide
        List_Perso_On_Him.Text = ChaineVide
        List_Perso_Photos.Text = ChaineVide
        TextNumero.Text = ChaineVide
        TextPoids.Text = ChaineVide
        TextDimensions.Text = ChaineVide
        RichTextBox_Observation.Text = ChaineVide
        TextEtat.Text = ChaineVide
        TextBox_Tirage.Text = ChaineVide
        ComboBox_Dentelure.Text = ChaineVide
        TextFiligrane.Text = ChaineVide
        TextCouleur.Text = ChaineVide
        CheckROK.Checked = False
        CheckMAC.Checked = False
        CheckHOK.Checked = False
        ' Items(0) requires each of these three lists to hold at least one entry, otherwise this
        ' throws.
        List_Del_Gen_Desc.Text = List_Del_Gen_Desc.Items(0)
        List_Gen_Degr_Desc.Text = List_Gen_Degr_Desc.Items(0)
        List_Gen_Tri_Desc.Text = List_Gen_Tri_Desc.Items(0)
        BoutonExcel.Enabled = False
        CptDos = 0
        ' Clearing FilePh turns the magnifier off until a new photo is set.
        FilePh = ChaineVide
        FileTy = ChaineVide
        ' Each picture gets the placeholder resource, and its ImageLocation is cleared so nothing
        ' is reloaded from disk on refresh.
        PictureEnvelopes.Image = Global.Collector.My.Resources.ficheneant
        PictureEnvelopes.ImageLocation = ChaineVide
        PictureEnvelopes.Refresh()
        PictureTimbre.Image = Global.Collector.My.Resources.ficheneant
        PictureTimbre.ImageLocation = ChaineVide
        PictureTimbre.Refresh()
        PictureFiche.Image = Global.Collector.My.Resources.ficheneant
        PictureFiche.ImageLocation = ChaineVide
        PictureFiche.Refresh()
        PictureScan.Image = Global.Collector.My.Resources.ficheneant
        PictureScan.ImageLocation = ChaineVide
        PictureScan.Refresh()
        NewWindow = False
    End Sub

    Private Sub DateDe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_DateEmission.LostFocus
        ' IsDate follows the current culture. Text it rejects is wiped and Msg170 is shown.
        If Not IsDate(TextBox_DateEmission.Text) Then
            TextBox_DateEmission.Text = ChaineVide
            LabelPicture.Text = Msg170
            NewWindow = False
        End If
    End Sub

    Private Sub DateA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_DateRetrait.LostFocus
        If Not IsDate(TextBox_DateRetrait.Text) Then
            TextBox_DateRetrait.Text = ChaineVide
            LabelPicture.Text = Msg170
            NewWindow = False
        End If
    End Sub

    Private Sub DateA_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_DateRetrait.MouseEnter
        LabelPicture.Text = Msg172
    End Sub

    ''' <summary>
    ''' Refills the lot list from the database each time it drops down. If neither filter is set,
    ''' the list is left as it was.
    ''' </summary>
    Private Sub SelectionSurOngletPays(ByVal sender As Object, ByVal e As System.EventArgs) Handles LotComboBox.DropDown
        LabelPicture.Text = Msg173
        If Choix_Pays <> ChaineVide Or Choix_Lot <> ChaineVide Then
            Dim SimpleCommand As OleDbCommand = BddTimbres.CreateCommand()
            If Choix_Pays <> ChaineVide Then
                SimpleCommand.CommandText = Syl0 + GetStringSQL(Choix_Pays) + SylAnd
            End If
            ' When both filters are set, this assignment replaces the previous one, so only the
            ' Choix_Lot query runs.
            If Choix_Lot <> ChaineVide Then
                SimpleCommand.CommandText = Syl1 + GetStringSQL(Choix_Lot) + SylSeries
            End If
            ' ExecuteReader needs BddTimbres to be open already.
            Dim MyReader As OleDbDataReader = SimpleCommand.ExecuteReader()
            LotComboBox.Items.Clear()
            ' After clearing, the typed text is added back first so that it stays selectable.
            If LotComboBox.Items.IndexOf(LotComboBox.Text) = -1 And LotComboBox.Text <> ChaineVide Then
                LotComboBox.Items.Add(LotComboBox.Text)
            End If
            While MyReader.Read()
                ' Null values and values already in the list are skipped, so each lot appears
                ' once.
                If Not IsDBNull(MyReader.GetValue(0)) And LotComboBox.Items.IndexOf(MyReader.GetValue(0)) = -1 Then
                    LotComboBox.Items.Add(MyReader.GetValue(0))
                End If
            End While
            MyReader.Close()
        End If
    End Sub

    Private Sub FormatPieceComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FormatPieceComboBox.LostFocus
        If FormatPieceComboBox.Text <> ChaineVide Then
            ' The size is normalised to width, then xFude, then height: spaces and
            ' SeparateurFormat are removed and the text is lowercased before it is split at the
            ' first xFude.
            FormatPieceComboBox.Text = FormatPieceComboBox.Text.Replace(xEspace, ChaineVide).Replace(SeparateurFormat, ChaineVide).ToLower
            Dim i As Object = InStr(1, FormatPieceComboBox.Text, xFude, CompareMethod.Binary)
            Dim largeur As String = CodeVide, hauteur As String = CodeVide
            If i > 0 Then
                largeur = Mid(FormatPieceComboBox.Text, 1, i - 1)
                ' Mid takes up to 20 characters after the separator, which is enough for the
                ' height.
                hauteur = Mid(FormatPieceComboBox.Text, i + 1, 20)
            End If
            ' Val reads digits up to the first character it cannot parse, with '.' as the decimal
            ' point, so "90mm" gives 90. The accepted ranges are above 0 and up to 210 for the
            ' width, and above 0 and up to 297 for the height.
            If CDbl(Val(largeur)) <= 0 Or CDbl(Val(hauteur)) <= 0 Or Val(largeur) > 210 _
                Or Val(hauteur) > 297 Then
                LabelPicture.Text = Msg101
                FormatPieceComboBox.Text = ChaineVide
            Else
                ' Int drops any fraction, so 95.8 is stored as 95.
                FormatPieceComboBox.Text = Int(Val(largeur)) & xFude & Int(Val(hauteur))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as FormatPieceComboBox_LostFocus, but both sides are limited to 300. A rejected
    ''' value falls back to LastLotComboBox.Text.
    ''' </summary>
    Private Sub LotComboBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LotComboBox.LostFocus
        If LotComboBox.Text <> ChaineVide Then
            ' The alert is cleared first, so only a failed check leaves it showing.
            Label_Alerte_Pochette.Text = ChaineVide
            LotComboBox.Text = LotComboBox.Text.Replace(xEspace, ChaineVide).Replace(SeparateurFormat, ChaineVide).ToLower
            Dim i As Object = InStr(1, LotComboBox.Text, xFude, CompareMethod.Binary)
            Dim largeur As String = CodeVide, hauteur As String = CodeVide
            If i > 0 Then
                largeur = Mid(LotComboBox.Text, 1, i - 1)
                hauteur = Mid(LotComboBox.Text, i + 1, 20)
            End If
            If Val(largeur) <= 0 Or Val(hauteur) <= 0 Or Val(largeur) > 300 _
                Or Val(hauteur) > 300 Then
                Label_Alerte_Pochette.Text = Msg140
                LabelPicture.Text = Msg138
                If LastLotComboBox.Text <> ChaineVide Then
                    LotComboBox.Text = LastLotComboBox.Text
                Else
                    LotComboBox.Text = ChaineVide
                End If
            Else
                LotComboBox.Text = Int(Val(largeur)) & xFude & Int(Val(hauteur))
            End If
            ' Refreshes the size shown under the image. The handler ignores its arguments, so
            ' passing Nothing is fine.
            PaysComboBox_MouseLeave(Nothing, Nothing)
        End If
    End Sub

    Private Sub PrixBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPrixBox1.LostFocus
        ' 2147483647 is Int32.MaxValue; larger prices are replaced by the message text, which is
        ' then left as it is.
        If GetDoubleSQL(tbPrixBox1.Text) > 2147483647 Then
            tbPrixBox1.Text = Msg139
        End If
        ' Val reads the sign directly from the text, so a negative entry is cleared.
        If Val(tbPrixBox1.Text) < 0 Then
            tbPrixBox1.Text = ChaineVide
        End If
        If tbPrixBox1.Text <> ChaineVide And tbPrixBox1.Text <> Msg139 Then
            ' Reformatting goes through Val, which reads only '.' as a decimal point: "12,5"
            ' becomes 12 before ChaineDouble is applied.
            tbPrixBox1.Text = Trim(Format(Val(tbPrixBox1.Text), ChaineDouble))
        End If
        NewWindow = False
    End Sub

    ''' <summary>
    ''' Wraps text in xApostrophe after turning inner xApostrophe characters into xGuillemet, so
    ''' those characters no longer match the delimiters. ChaineVide yields SylNull unquoted.
    ''' </summary>
    Public Function GetStringSQL(ByVal Stmp As String)
        If Stmp = ChaineVide Then
            Return SylNull
        End If
        Return xApostrophe & Stmp.Replace(xApostrophe, xGuillemet) & xApostrophe
    End Function

    ''' <summary>
    ''' Returns the absolute value as text, or the Integer 0 when the input is not numeric in either
    ''' form, so a minus sign is lost: "-5" gives "5". The two passes try each decimal separator in
    ''' turn because IsNumeric and CDbl follow the current culture. Either pass returns the number
    ''' with VirgulePoint as its decimal separator, the form SQL needs.
    ''' </summary>
    Public Function GetDoubleSQL(ByVal sTmp As String)
        Dim ResultatD As Object
        ' SylNull and ChaineVide are mapped to CodeVide before parsing.
        If sTmp = SylNull Or sTmp = ChaineVide Then
            sTmp = CodeVide
        End If
        ResultatD = 0
        ' Currency markers are stripped first so that only the number is left.
        sTmp = Replace(sTmp, CodeApostEuro, ChaineVide)
        sTmp = Replace(sTmp, xFudeEuro, ChaineVide)
        ' The first pass tries xFudeVirgule as the decimal mark, and the second pass tries
        ' VirgulePoint.
        sTmp = Trim(Replace(sTmp, VirgulePoint, xFudeVirgule))
        If IsNumeric(sTmp) Then
            ResultatD = Replace(CStr(Math.Abs(CDbl(sTmp))), xFudeVirgule, VirgulePoint)
        Else
            sTmp = Replace(sTmp, xFudeVirgule, VirgulePoint)
            If IsNumeric(sTmp) Then
                ResultatD = Replace(CStr(Math.Abs(CDbl(sTmp))), xFudeVirgule, VirgulePoint)
            End If
        End If
        Return ResultatD
    End Function

    ''' <summary>
    ''' Returns the absolute value formatted with FormatCurrency in the current culture, with two
    ''' decimals and a leading zero. Text that is not numeric returns the Integer 0. Spaces are
    ''' removed first, so grouped digits still parse.
    ''' </summary>
    Private Function GetStringMonnaie(ByVal e As String) As Object
        If e = SylNull Or e = ChaineVide Then
            e = CodeVide
        End If
        Dim ResultatM As Object = 0
        e = Replace(e, VirgulePoint, xFudeVirgule)
        e = Replace(e, CodeEuro, ChaineVide)
        e = Replace(e, xFudeEspace, ChaineVide)
        e = Replace(e, xEspace, ChaineVide)
        If IsNumeric(e) Then
            ResultatM = FormatCurrency(Math.Abs(CDbl(e)), 2, TriState.UseDefault, TriState.True, TriState.True)
        Else
            e = Replace(e, xFudeVirgule, VirgulePoint)
            If IsNumeric(e) Then
                ResultatM = FormatCurrency(Math.Abs(CDbl(e)), 2, TriState.UseDefault, TriState.True, TriState.True)
            End If
        End If
        Return ResultatM
    End Function

    ''' <summary>
    ''' Unlike the two functions above, this keeps the sign and makes a single culture-dependent
    ''' CDbl pass. CDbl throws InvalidCastException on text that is not numeric after stripping.
    ''' ChaineVide returns the Integer 0.
    ''' </summary>
    Private Function GetDoubleMonnaie(ByVal e As String) As Object
        Dim ResultatM As Object = 0
        If e <> ChaineVide Then
            ResultatM = CDbl(e.Replace(CodeEuro, ChaineVide).Replace(xEspace, ChaineVide).Replace(CodeApostEuro, ChaineVide).Replace(xFudeEspace, ChaineVide).Replace(xFudeEuro, ChaineVide).Replace(xFudeMonnaie, ChaineVide))
        End If
        Return ResultatM
    End Function

    ''' <summary>
    ''' Strips quoting, spacing and line-break characters and trims the result. As a side effect,
    ''' the cleaned value is written to PaysBox before being quoted as GetStringSQL does. It never
    ''' returns SylNull.
    ''' </summary>
    Public Function GetStringPays(ByVal Stmp As String)
        Stmp = Stmp.Replace(CodeEspace, ChaineVide)
        Stmp = Stmp.Replace(xFudeEspace, ChaineVide)
        Stmp = Stmp.Replace(CodeSautLigne, ChaineVide)
        Stmp = Stmp.Replace(CodeGuillemet, ChaineVide)
        Stmp = Stmp.Replace(CodeCote, ChaineVide)
        Stmp = Stmp.Replace(CodeApostrophe, ChaineVide)
        Stmp = Stmp.Replace(xPointVirgule, ChaineVide)
        Stmp = Stmp.Replace(Guillemet_, ChaineVide)
        Stmp = Trim(Stmp)
        PaysBox.Text = Stmp
        Return xApostrophe & Stmp.Replace(xApostrophe, xGuillemet) & xApostrophe
    End Function

    ''' <summary>
    ''' Same cleaning as GetStringPays, but the cleaned value goes to ListCodePays.
    ''' </summary>
    Private Function GetStringNumeroPays(ByVal e As String)
        e = e.Replace(CodeEspace, ChaineVide)
        e = e.Replace(xFudeEspace, ChaineVide)
        e = e.Replace(CodeSautLigne, ChaineVide)
        e = e.Replace(CodeGuillemet, ChaineVide)
        e = e.Replace(CodeCote, ChaineVide)
        e = e.Replace(CodeApostrophe, ChaineVide)
        e = e.Replace(xPointVirgule, ChaineVide)
        e = e.Replace(Guillemet_, ChaineVide)
        e = Trim(e)
        ListCodePays.Text = e
        Return xApostrophe & e.Replace(xApostrophe, xGuillemet) & xApostrophe
    End Function

    ''' <summary>
    ''' Left-pads to a width of ten with xEspace, so "123" gets seven pad characters in front.
    ''' StrDup throws ArgumentException when the input is longer than ten characters.
    ''' </summary>
    Private Function GetStringNumeroTimbre(ByVal e As String)
        Return StrDup(10 - e.Length, xEspace) & e
    End Function

    Private Sub ActiverPagesEtapes(ByVal Page3 As Boolean, ByVal Page4 As Boolean, ByVal Page5 As Boolean)
        Generation_Courriers_Timbres.Enabled = Page3
        Generation_HTML.Enabled = Page4
        Generation_Ebay.Enabled = Page5
    End Sub

    ''' <summary>
    ''' GenerateHtmlPage returns the page path. A zero length means nothing is navigated.
    ''' </summary>
    Sub AfficheHTML()
        ' The TrackBar1 value is scaled down tenfold: 15 is passed as 1.5.
        Dim DirFic As Object = GenerateHtmlPage(Trim(ListBox_PagesAlbum.Text), ListBox_PaysAlbum.Text, cbNumerotation.Checked, cbEncadrement.Checked, cbFondNoir.Checked, cbPhotos.Checked, TrackBar1.Value / 10, cbCadre.Checked, cbGrille.Checked, cbTextes.Checked, cbZoom.Checked, cbCadreExt.Checked, cbTitre.Checked, cbPage.Checked, cbPhiligrane.Checked, cB_Valeur_Couleur.Checked)
        If Len(DirFic) > 0 Then
            ' With DeplacerWeb set, the browser is refreshed and GifComplement is appended to the
            ' address.
            If DeplacerWeb = True Then
                WebBrowser_Pages.Refresh()
                WebBrowser_Pages.Navigate(New Uri(DirFic + GifComplement))
            Else
                WebBrowser_Pages.Navigate(New Uri(DirFic))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs at least one country and a selected year, because CInt converts the year text.
    ''' </summary>
    Private Sub AfficheHTMLdePhotos()
        If ListBox_PaysAlbum.Items.Count = 0 Then Exit Sub
        If ListBox_AnnéesAlbum.SelectedIndex = -1 Then Exit Sub
        Dim DirFic As String
        ReDim Large(2, 0)
        DirFic = GenerateHtmlPhotos(CInt(ListBox_AnnéesAlbum.Text), ListBox_PaysAlbum.Text, cbNumerotation.Checked, _
                                    cbEncadrement.Checked, cbFondNoir.Checked, cbPhotos.Checked, _
                                    TrackBar1.Value / 10, cbCadre.Checked, cbZoom.Checked, _
                                    cbEnCollection.Checked)
        If Len(DirFic) > 0 Then
            ' Navigate returns at once, so the wait cursor only covers the start of the call, not
            ' the page load.
            Me.Cursor = Cursors.WaitCursor
            WebBrowser_Photos.Navigate(New Uri(DirFic))
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' The year selection is not checked here, so CInt throws if ListBox_AnnéesAlbum has no valid
    ''' text.
    ''' </summary>
    Private Sub ScannerVignettesPhotos()
        If ListBox_PaysAlbum.Items.Count = 0 Then Exit Sub
        Dim DirFic As Object
        DirFic = GenerateHtmlApercu(CInt(ListBox_AnnéesAlbum.Text), ListBox_PaysAlbum.Text, _
                                    cbNumerotation.Checked, cbCadre.Checked, _
                                    cbEnCollection.Checked)
        If Len(DirFic) > 0 Then
            Me.Cursor = Cursors.WaitCursor
            WebBrowser_Aperçu.Navigate(New Uri(DirFic))
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Reporte la taille de pochette choisie (largeur x hauteur, en mm) sous l'image.
    ''' </summary>
    Private Sub PaysComboBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PaysComboBox.MouseLeave
        ' With an empty lot size, the status label is left unchanged.
        If LotComboBox.Text <> ChaineVide Then LabelPicture.Text = LotComboBox.Text & SeparateurFormat
    End Sub

End Class
