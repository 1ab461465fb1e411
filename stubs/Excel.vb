' Stand-in for the Excel interop (Microsoft.Office.Interop.Excel); there is no COM and no Excel here. The
' workbook is kept in memory (values, formulas, formats of cells, rows and columns, sizes, pictures). The
' program never saves: it shows Excel (ApplicationClass.Visible = True) to the user, and showing writes each
' workbook in the program's folder as an Excel 2003 XML spreadsheet (SpreadsheetML), Export.xml (then
' Export2.xml …): formats as Styles, width 0 as a hidden column, A1 formulas in R1C1 form. SpreadsheetML
' holds no picture: each is copied, as Excel embeds it, into the folder Export.images and listed in
' Export.images.txt, a line a picture: file, left, top, width, height (points, tab-separated). Only what the
' program calls is here (what it only sets is WriteOnly).

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
    End Enum

    Public Class ApplicationClass
        Public ReadOnly Property Workbooks As Workbooks = New Workbooks()
        Public WriteOnly Property Visible As Boolean
            Set(ByVal value As Boolean)
                ' Setting False writes nothing here, unlike Excel, which hides its window. Each
                ' True writes the files again for every workbook still open, numbered by its place
                ' in the list.
                For n As Integer = 1 To If(value, Workbooks.Liste.Count, 0)
                    Workbooks.Liste(n - 1).Ecrire(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Export" & If(n = 1, "", n.ToString()) & ".xml"))
                Next
            End Set
        End Property
        ' Excel closes, and its workbooks with it, unsaved and unshown.
        Public Sub Quit()
            Workbooks.Liste.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Liste As New List(Of Workbook)
        ''' <summary>
        ''' Template is ignored here and an empty workbook is always added, whereas Excel builds the
        ''' new workbook from the template file or sheet type it is given.
        ''' </summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
            Liste.Add(New Workbook()) : Return Liste.Last()
        End Function
    End Class
    ' A new workbook has one sheet, Feuil1, the active one.
    Public Class Workbook
        Public ReadOnly Property Sheets As Sheets = New Sheets()
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Sheets(1) : End Get : End Property
        Friend Sub Ecrire(ByVal chemin As String)
            Dim styles As New List(Of String), xml As New Text.StringBuilder(), liste As New Text.StringBuilder(), n As Integer = 0
            Dim dossier As String = IO.Path.ChangeExtension(chemin, ".images"), f As Worksheet = Sheets.Feuille
            Dim Id = Function(d As Dictionary(Of String, Object)) As String ' a format's ss:StyleID, its Style made once
                         Dim x As String = Worksheet.StyleXml(d)
                         If x <> "" AndAlso Not styles.Contains(x) Then styles.Add(x)
                         Return If(x = "", "", " ss:StyleID=""s" & (styles.IndexOf(x) + 1).ToString() & """")
                     End Function
            xml.Append("<Worksheet ss:Name=""" & Worksheet.Esc(f.mName) & """><Table>")
            For Each c As Integer In New SortedSet(Of Integer)(f.Largeurs.Keys.Concat(f.FmtColonnes.Keys))
                Dim w As Double = If(f.Largeurs.ContainsKey(c), f.Largeurs(c), -1) ' in characters; points = (7 w + 5) × 0.75
                xml.Append("<Column ss:Index=""" & c.ToString() & """" & If(w < 0, "", " ss:AutoFitWidth=""0"" ss:Width=""" & If(w = 0, "0"" ss:Hidden=""1", Worksheet.Nb((w * 7 + 5) * 0.75)) & """") &
                    If(f.FmtColonnes.ContainsKey(c), Id(f.FmtColonnes(c)), "") & "/>")
            Next
            For Each l As Integer In New SortedSet(Of Integer)(f.Hauteurs.Keys.Concat(f.FmtLignes.Keys).Concat(f.Cellules.Keys))
                xml.Append("<Row ss:Index=""" & l.ToString() & """" & If(f.Hauteurs.ContainsKey(l), " ss:AutoFitHeight=""0"" ss:Height=""" & Worksheet.Nb(f.Hauteurs(l)) & """", "") &
                    If(f.FmtLignes.ContainsKey(l), Id(f.FmtLignes(l)), "") & ">")
                For Each p In If(f.Cellules.ContainsKey(l), f.Cellules(l), New SortedDictionary(Of Integer, Cellule))
                    Dim fmt = f.Effectif(l, p.Key), texte As String = Nothing, genre As String = Worksheet.Typer(p.Value.Valeur, fmt, texte)
                    xml.Append("<Cell ss:Index=""" & p.Key.ToString() & """" & Id(fmt))
                    If p.Value.Formule IsNot Nothing Then xml.Append(" ss:Formula=""" & Worksheet.Esc(Worksheet.EnR1C1(p.Value.Formule, l, p.Key)) & """")
                    xml.Append(If(genre Is Nothing, "/>", "><Data ss:Type=""" & genre & """>" & Worksheet.Esc(texte) & "</Data></Cell>"))
                Next
                xml.Append("</Row>")
            Next
            If IO.Directory.Exists(dossier) Then IO.Directory.Delete(dossier, True)
            For Each image As Shape In f.Images ' an embedded picture as its copy, a linked one as its file
                n += 1
                Dim fichier As String = If(image.Octets Is Nothing, image.Fichier, IO.Path.Combine(IO.Directory.CreateDirectory(dossier).FullName, n.ToString() & "_" & image.Fichier.Substring(image.Fichier.LastIndexOfAny({"\"c, "/"c}) + 1)))
                If image.Octets IsNot Nothing Then IO.File.WriteAllBytes(fichier, image.Octets)
                liste.AppendLine(String.Join(vbTab, {fichier}.Concat(image.Pos.Select(Function(v) v.ToString("R", Globalization.CultureInfo.InvariantCulture)))))
            Next
            Dim tete As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<?mso-application progid=""Excel.Sheet""?>" & vbCrLf &
                "<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:o=""urn:schemas-microsoft-com:office:office"" xmlns:x=""urn:schemas-microsoft-com:office:excel"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet""><Styles>" &
                String.Concat(styles.Select(Function(s, i) "<Style ss:ID=""s" & (i + 1).ToString() & """>" & s & "</Style>" & vbCrLf)) & "</Styles>"
            IO.File.WriteAllText(chemin, tete & xml.ToString() & "</Table></Worksheet></Workbook>", New Text.UTF8Encoding(False))
            IO.File.WriteAllText(dossier & ".txt", liste.ToString())
        End Sub
    End Class
    Public Class Sheets
        Friend ReadOnly Feuille As New Worksheet()
        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                ' A sheet that does not exist gives Nothing here, whereas Excel throws. A string
                ' "1" is taken here as the first sheet, where Excel would look for a sheet named
                ' 1.
                Return If(CStr(Index) = "1" OrElse String.Equals(CStr(Index), Feuille.mName, StringComparison.OrdinalIgnoreCase), Feuille, Nothing) : End Get : End Property
    End Class
    Friend Class Cellule
        Friend Valeur As Object, Formule As String, Fmt As New Dictionary(Of String, Object)
    End Class

    Public Class Worksheet
        Friend Const MaxL As Integer = 65536, MaxC As Integer = 256
        Friend mName As String = "Feuil1", Images As New List(Of Shape)
        Friend Cellules As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Cellule))
        Friend FmtLignes As New Dictionary(Of Integer, Dictionary(Of String, Object)), FmtColonnes As New Dictionary(Of Integer, Dictionary(Of String, Object))
        Friend Hauteurs As New Dictionary(Of Integer, Double), Largeurs As New Dictionary(Of Integer, Double)
        Public ReadOnly Property Shapes As Shapes = New Shapes With {.Feuille = Me}
        Public ReadOnly Property Cells As Range = New Range(Me, 1, 1, MaxL, MaxC, 0)
        Public ReadOnly Property Rows As Range = New Range(Me, 1, 1, MaxL, MaxC, 1)
        Public ReadOnly Property Columns As Range = New Range(Me, 1, 1, MaxL, MaxC, 2)
        ' Excel refuses an empty name, more than 31 characters, or one of : \ / ? * [ ]
        Public WriteOnly Property Name As String
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny(":\/?*[]".ToCharArray()) >= 0 Then Throw Erreur("Nom de feuille incorrect : " & value)
                mName = value : End Set : End Property
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim a As Range = If(TypeOf Cell1 Is Range, Cell1, Excel.Range.Lire(Me, CStr(Cell1))), b As Range = If(Cell2 Is Nothing, a, If(TypeOf Cell2 Is Range, Cell2, Excel.Range.Lire(Me, CStr(Cell2))))
                Return New Range(Me, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2), If(a.Genre = b.Genre, a.Genre, 0)) : End Get : End Property
        Friend Function Cellule(ByVal l As Integer, ByVal c As Integer, ByVal creer As Boolean) As Cellule
            If Not Cellules.ContainsKey(l) Then If creer Then Cellules(l) = New SortedDictionary(Of Integer, Cellule) Else Return Nothing
            If Not Cellules(l).ContainsKey(c) Then If creer Then Cellules(l)(c) = New Cellule() Else Return Nothing
            Return Cellules(l)(c)
        End Function
        ' The format in force at a cell: its column's, overridden by its row's, then by its own.
        Friend Function Effectif(ByVal l As Integer, ByVal c As Integer) As Dictionary(Of String, Object)
            Dim d As New Dictionary(Of String, Object)
            For Each source In {If(FmtColonnes.ContainsKey(c), FmtColonnes(c), Nothing), If(FmtLignes.ContainsKey(l), FmtLignes(l), Nothing), Cellule(l, c, False)?.Fmt}.Where(Function(x) x IsNot Nothing)
                For Each p In source : d(p.Key) = p.Value : Next
            Next
            Return d
        End Function
        ' A value's SpreadsheetML type and text; as in Excel, a text read as a number is one unless formatted @.
        Friend Shared Function Typer(ByVal v As Object, ByVal fmt As Dictionary(Of String, Object), ByRef texte As String) As String
            If v Is Nothing Then Return Nothing
            Dim code As TypeCode = Type.GetTypeCode(v.GetType()), d As Double
            If code = TypeCode.Boolean Then texte = If(CBool(v), "1", "0") : Return "Boolean"
            If code >= TypeCode.SByte AndAlso code <= TypeCode.Decimal Then texte = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture) : Return "Number"
            texte = v.ToString()
            If Not (fmt.ContainsKey("Format") AndAlso CStr(fmt("Format")) = "@") AndAlso Double.TryParse(texte, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) AndAlso Not Double.IsNaN(d) AndAlso Not Double.IsInfinity(d) Then texte = Nb(d) : Return "Number"
            Return "String"
        End Function
        Friend Shared Function Nb(ByVal d As Double) As String
            Return d.ToString("R", Globalization.CultureInfo.InvariantCulture)
        End Function
        Friend Shared Function Erreur(ByVal message As String) As Exception
            Return New System.Runtime.InteropServices.COMException(message, &H800A03EC)
        End Function
        ' XML text or attribute: escaped, line breaks kept as &#10;, characters XML forbids dropped.
        Friend Shared Function Esc(ByVal s As String) As String
            s = Text.RegularExpressions.Regex.Replace(If(s, ""), "[^\t\n\r\u0020-\uFFFD]", "")
            Return Security.SecurityElement.Escape(s).Replace(vbCr, "&#13;").Replace(vbLf, "&#10;").Replace(vbTab, "&#9;")
        End Function
        ' A1 references (A1, $A$1) to R1C1 from the cell at row l, column c: =SUM(I4:I12) in I13 is =SUM(R[-9]C:R[-1]C).
        Friend Shared Function EnR1C1(ByVal formule As String, ByVal l As Integer, ByVal c As Integer) As String
            Return Text.RegularExpressions.Regex.Replace(formule, "(?<![A-Za-z0-9_.""])(\$?)([A-Za-z]{1,3})(\$?)([0-9]+)(?![0-9A-Za-z_(])",
                Function(m) "R" & If(m.Groups(3).Value = "$", m.Groups(4).Value, If(CInt(m.Groups(4).Value) = l, "", "[" & (CInt(m.Groups(4).Value) - l).ToString() & "]")) &
                            "C" & If(m.Groups(1).Value = "$", Excel.Range.Col(m.Groups(2).Value).ToString(), If(Excel.Range.Col(m.Groups(2).Value) = c, "", "[" & (Excel.Range.Col(m.Groups(2).Value) - c).ToString() & "]")))
        End Function
        ' A format as the inside of a SpreadsheetML Style ("" when it sets nothing). HorizontalAlignment -4131 left,
        ' -4152 right, -4108 centre; Borders 7 left, 8 top, 9 bottom, 10 right, Excel's weights 1 hairline, 2 thin,
        ' -4138 medium, 4 thick being 0 to 3 here; ColorIndex in Excel's 56 default colours.
        Friend Shared Function StyleXml(ByVal d As Dictionary(Of String, Object)) As String
            Dim Vu = Function(k As String) d.ContainsKey(k) AndAlso Not Equals(d(k), False)
            Dim a As String = If(Vu("Align") AndAlso {-4131, -4152, -4108}.Contains(CInt(d("Align"))), " ss:Horizontal=""" & {"Left", "Right", "Center"}(Array.IndexOf({-4131, -4152, -4108}, CInt(d("Align")))) & """", "") &
                If(Vu("Retour"), " ss:WrapText=""1""", "") & If(Vu("Ajuster"), " ss:ShrinkToFit=""1""", "")
            Dim b As String = String.Concat({7, 8, 9, 10}.Where(Function(i) Vu("B" & i.ToString())).Select(Function(i) "<Border ss:Position=""" & {"Left", "Top", "Bottom", "Right"}(i - 7) &
                """ ss:LineStyle=""Continuous"" ss:Weight=""" & Math.Max(1, Array.IndexOf({1, 2, -4138, 4}, CInt(d("B" & i.ToString())))).ToString() & """/>"))
            Dim f As String = If(Vu("Gras"), " ss:Bold=""1""", "") & If(Vu("Taille"), " ss:Size=""" & Nb(CDbl(d("Taille"))) & """", "")
            Return If(a = "", "", "<Alignment" & a & "/>") & If(b = "", "", "<Borders>" & b & "</Borders>") & If(f = "", "", "<Font" & f & "/>") &
                If(Vu("Fond") AndAlso CInt(d("Fond")) >= 1 AndAlso CInt(d("Fond")) <= 56, "<Interior ss:Color=""#" & Palette.Substring(6 * CInt(d("Fond")) - 6, 6) & """ ss:Pattern=""Solid""/>", "") &
                If(Vu("Format"), "<NumberFormat ss:Format=""" & Esc(CStr(d("Format"))) & """/>", "")
        End Function
        Private Const Palette As String = "000000FFFFFFFF000000FF000000FFFFFF00FF00FF00FFFF800000008000000080808000800080008080C0C0C0808080" &
            "9999FF993366FFFFCCCCFFFF660066FF80800066CCCCCCFF000080FF00FFFFFF0000FFFF8000808000000080800000FF00CCFFCCFFFFCCFFCCFFFF99" &
            "99CCFFFF99CCCC99FFFFCC993366FF33CCCC99CC00FFCC00FF9900FF6600666699969696003366339966003300333300993300993366333399333333"
    End Class

    ' A block of cells (Genre 0), whole rows (1) or whole columns (2) of a sheet, bounds included.
    Public Class Range
        Friend ReadOnly Feuille As Worksheet, R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer, Genre As Integer
        Friend Sub New(ByVal f As Worksheet, ByVal l1 As Integer, ByVal k1 As Integer, ByVal l2 As Integer, ByVal k2 As Integer, ByVal g As Integer)
            If Math.Min(l1, k1) < 1 OrElse l2 > Worksheet.MaxL OrElse k2 > Worksheet.MaxC Then Throw Worksheet.Erreur("Plage hors de la feuille")
            Feuille = f : R1 = Math.Min(l1, l2) : C1 = Math.Min(k1, k2) : R2 = Math.Max(l1, l2) : C2 = Math.Max(k1, k2) : Genre = g
        End Sub
        ' "A1", "$A$1:P2", "C:C", "A", "3", "1:3".
        Friend Shared Function Lire(ByVal f As Worksheet, ByVal adresse As String) As Range
            Dim m = Text.RegularExpressions.Regex.Match(adresse.Replace("$", "").Trim().ToUpperInvariant(), "^([A-Z]*)([0-9]*)(:([A-Z]*)([0-9]*))?$")
            Dim k1 As String = m.Groups(1).Value, l1 As String = m.Groups(2).Value, k2 As String = If(m.Groups(3).Success, m.Groups(4).Value, k1), l2 As String = If(m.Groups(3).Success, m.Groups(5).Value, l1)
            ' Unions such as "A1,C3" and defined names are accepted by Excel's Range, but they
            ' throw here as incorrect addresses.
            If Not m.Success OrElse k1 & l1 = "" OrElse (k1 = "") <> (k2 = "") OrElse (l1 = "") <> (l2 = "") Then Throw Worksheet.Erreur("Adresse incorrecte : " & adresse)
            ' A lone "A" gives column A here, and a lone "3" gives row 3 on the next line, whereas
            ' Excel refuses both as addresses.
            If l1 = "" Then Return New Range(f, 1, Col(k1), Worksheet.MaxL, Col(k2), 2)
            If k1 = "" Then Return New Range(f, CInt(l1), 1, CInt(l2), Worksheet.MaxC, 1)
            Return New Range(f, CInt(l1), Col(k1), CInt(l2), Col(k2), 0)
        End Function
        Friend Shared Function Col(ByVal lettres As String) As Integer
            Return lettres.ToUpperInvariant().Aggregate(0, Function(n, ch) n * 26 + AscW(ch) - 64)
        End Function
        ' Cells(r, c), Rows(n), Columns(n or "C:C"): Get gives that range, Set writes its value.
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Return Sous(RowIndex, ColumnIndex) : End Get
            Set(ByVal value As Object)
                Sous(RowIndex, ColumnIndex).Value = value : End Set : End Property
        Private Function Sous(ByVal i As Object, ByVal j As Object) As Range
            If Genre <> 0 AndAlso j Is Nothing AndAlso TypeOf i Is String Then Return Lire(Feuille, CStr(i))
            If Genre = 1 AndAlso j Is Nothing Then Return New Range(Feuille, R1 + CInt(i) - 1, 1, R1 + CInt(i) - 1, Worksheet.MaxC, 1)
            If Genre = 2 AndAlso j Is Nothing Then Return New Range(Feuille, 1, C1 + CInt(i) - 1, Worksheet.MaxL, C1 + CInt(i) - 1, 2)
            Dim l As Integer = R1 + CInt(i) - 1, c As Integer = C1 + If(TypeOf j Is String, Col(CStr(j)), CInt(j)) - 1
            Return New Range(Feuille, l, c, l, c, 0)
        End Function
        ' Every cell of the block, made if absent.
        Private Function Toutes() As IEnumerable(Of Cellule)
            ' A block of more than a million cells throws here, whereas Excel writes a value or a
            ' format to a range of any size on the sheet.
            If CLng(R2 - R1 + 1) * (C2 - C1 + 1) > 1000000 Then Throw New NotSupportedException("Plage trop grande pour le stand-in Excel")
            Return From l In Enumerable.Range(R1, R2 - R1 + 1) From c In Enumerable.Range(C1, C2 - C1 + 1) Select Feuille.Cellule(l, c, True)
        End Function
        ' A format set on a block goes to its cells; on rows or columns, to them and to their cells already made.
        Friend Sub Mettre(ByVal cle As String, ByVal v As Object)
            If Genre = 0 Then Toutes().ToList().ForEach(Sub(cel) cel.Fmt(cle) = v) : Return
            Dim d = If(Genre = 1, Feuille.FmtLignes, Feuille.FmtColonnes)
            For k As Integer = If(Genre = 1, R1, C1) To If(Genre = 1, R2, C2)
                If Not d.ContainsKey(k) Then d(k) = New Dictionary(Of String, Object)
                d(k)(cle) = v
            Next
            For Each ligne In Feuille.Cellules.Where(Function(p) p.Key >= R1 AndAlso p.Key <= R2)
                For Each p In ligne.Value.Where(Function(q) q.Key >= C1 AndAlso q.Key <= C2) : p.Value.Fmt(cle) = v : Next
            Next
        End Sub
        Public WriteOnly Property Value As Object
            Set(ByVal v As Object)
                For Each cel As Cellule In Toutes() : cel.Valeur = If(TypeOf v Is DBNull, Nothing, v) : cel.Formule = Nothing : Next : End Set : End Property
        Public WriteOnly Property Formula As Object
            Set(ByVal v As Object)
                If Not TypeOf v Is String OrElse Not CStr(v).StartsWith("=") Then Value = v : Return
                ' The formula is kept as text and not computed, so the cell is left without a
                ' value, whereas Excel calculates it at once.
                For Each cel As Cellule In Toutes() : cel.Formule = CStr(v) : cel.Valeur = Nothing : Next : End Set : End Property
        Public ReadOnly Property Borders As Borders = New Borders With {.Plage = Me}
        Public ReadOnly Property Interior As Interior = New Interior With {.Plage = Me}
        Public ReadOnly Property Font As Font = New Font With {.Plage = Me}
        Public WriteOnly Property RowHeight As Object
            Set(ByVal v As Object)
                ' Any height is stored here, whereas Excel refuses a row height above 409 points.
                For l As Integer = R1 To R2 : Feuille.Hauteurs(l) = CDbl(v) : Next : End Set : End Property
        Public WriteOnly Property ColumnWidth As Object
            Set(ByVal v As Object)
                ' Any width is stored here, whereas Excel refuses a column width above 255
                ' characters.
                For c As Integer = C1 To C2 : Feuille.Largeurs(c) = CDbl(v) : Next : End Set : End Property
        Public WriteOnly Property WrapText As Object
            Set(ByVal v As Object)
                Mettre("Retour", CBool(v)) : End Set : End Property
        Public WriteOnly Property ShrinkToFit As Object
            Set(ByVal v As Object)
                Mettre("Ajuster", CBool(v)) : End Set : End Property
        Public WriteOnly Property HorizontalAlignment As Object
            Set(ByVal v As Object)
                Mettre("Align", CInt(v)) : End Set : End Property
        Public WriteOnly Property NumberFormat As Object
            Set(ByVal v As Object)
                Mettre("Format", CStr(v)) : End Set : End Property
    End Class

    Public Class Borders
        Friend Plage As Range
        ' The edge of the block that the border draws: 7 left, 8 top, 9 bottom, 10 right.
        Default Public ReadOnly Property Item(ByVal Index As XlBordersIndex) As Border
            Get
                Dim p As Range = Plage, i As Integer = CInt(Index)
                Return New Border With {.Cle = "B" & i.ToString(), .Plage = New Range(p.Feuille, If(i = 9, p.R2, p.R1), If(i = 10, p.C2, p.C1), If(i = 8, p.R1, p.R2), If(i = 7, p.C1, p.C2), p.Genre)} : End Get : End Property
    End Class
    Public Class Border
        Friend Plage As Range, Cle As String
        Public WriteOnly Property Weight As Object
            Set(ByVal v As Object)
                Plage.Mettre(Cle, CInt(v)) : End Set : End Property
    End Class
    Public Class Interior
        Friend Plage As Range
        Public WriteOnly Property ColorIndex As Object
            Set(ByVal v As Object)
                Plage.Mettre("Fond", CInt(v)) : End Set : End Property
    End Class
    Public Class Font
        Friend Plage As Range
        Public WriteOnly Property Bold As Object
            Set(ByVal v As Object)
                Plage.Mettre("Gras", CBool(v)) : End Set : End Property
        Public WriteOnly Property Size As Object
            Set(ByVal v As Object)
                Plage.Mettre("Taille", CDbl(v)) : End Set : End Property
    End Class

    Public Class Shapes
        Friend Feuille As Worksheet
        ' SaveWithDocument: Excel embeds a copy, so the file may change afterwards; LinkToFile alone links it.
        Public Function AddPicture(ByVal Filename As String, ByVal LinkToFile As Object, ByVal SaveWithDocument As Object,
                                   ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single) As Shape
            If Not CBool(LinkToFile) AndAlso Not CBool(SaveWithDocument) Then Throw Worksheet.Erreur("Image ni liée ni enregistrée")
            ' A missing file throws FileNotFoundException here, where Excel raises a COMException.
            ' The file is also not checked to be a picture, whereas Excel refuses one it cannot
            ' read as an image.
            If Not IO.File.Exists(Filename) Then Throw New IO.FileNotFoundException("Image introuvable", Filename)
            Feuille.Images.Add(New Shape With {.Fichier = Filename, .Pos = {Left, Top, Width, Height}, .Octets = If(CBool(SaveWithDocument), IO.File.ReadAllBytes(Filename), Nothing)})
            Return Feuille.Images.Last()
        End Function
    End Class
    Public Class Shape
        Friend Fichier As String, Pos As Single(), Octets As Byte()
    End Class

End Namespace
