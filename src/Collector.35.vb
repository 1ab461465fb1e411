' Builds one HTML album page from the stamps database and writes it to a fixed file in the
' application folder. GenerateHtmlPage first reads the matching stamp rows into a fixed array,
' then opens the file and writes, in order, a page header, a head block with or without the zoom
' script, one background opening, the frame, title and page-number blocks, one fragment per stored
' stamp from GenerateHtmlTimbre, and a page footer. It relies on form state: the BddTimbres
' connection, LCadre and HCadre for the frame size, TrackBar1 for the zoom factor, FontSelection
' and Dossier_Appli.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text

Partial Public Class Collector
    Inherits Form

#Region "Création d'une page Html"
    ''' <summary>
    ''' Builds the album page for one country and page. It returns empty text when the page number
    ''' is empty or zd is 0. Otherwise it overwrites the page file and returns its path.
    ''' </summary>
    Public Function GenerateHtmlPage(ByVal sPageNumber As String, ByVal sPays As String, ByVal bNumerotation As Boolean, ByVal bEncadrement As Boolean, ByVal bFondNoir As Boolean, ByVal bPhotos As Boolean, ByVal dCoeff As Double, ByVal bClasses As Boolean, ByVal bGrille As Boolean, ByVal bTextes As Boolean, ByVal bZoom As Boolean, ByVal bCadreExt As Boolean, ByVal bCTitre As Boolean, ByVal bCPage As Boolean, ByVal bPhiligrane As Boolean, ByVal bValeurCouleur As Boolean) As Object

        ' The locals are mostly declared As Object, so the arithmetic and concatenation on them
        ' below is late-bound.
        Dim SelectCommand As OleDbCommand
        Dim Reader As OleDbDataReader

        ' Each row holds one stamp in 12 columns: 0 to 2 are read straight from the query, 3 to 6
        ' are the split positions, 7 is the frame, 8 the image, 9 and 10 the two detail texts, 11
        ' the type. Rows 0 to 100 give 101 slots.
        Dim Stamp(,) As Object
        Dim i As Object
        Dim j As Object
        Dim FileName As Object
        Dim oFileStream As StreamWriter
        Dim HtmlCode As Object
        Dim LMargeGauche As Object
        Dim HMargeHaute As Object
        Dim LargeurCadre As Object
        Dim HauteurCadre As Object

        ' Both early exits return before the database or the file is touched, so an existing page
        ' file is left as it was.
        If Len(sPageNumber) = 0 Then Return Constantes.TexteVide
        If zd = 0 Then Return Constantes.TexteVide

        ReDim Stamp(100, 11)
        j = 0

        ' End Using disposes the connection BddTimbres held on entry, not the one assigned inside
        ' the block, so the field leaves this block holding the new open connection.
        Using BddTimbres
            Try
                If Liste_Pays.Items.IndexOf(sPays) <> -1 Then
                    ' Single quotes in the page number are doubled so it stays inside the SQL
                    ' string literal. The query is chosen by whether sPays is one of the countries
                    ' in Liste_Pays.
                    SelectCommand = New OleDbCommand(Tbf_Product_Select_FromPage & sPageNumber.Replace("'", "''") & Tbf_Product_Select_FromPage2 & GetStringSQL(sPays) & Tbf_Product_Select_EndSQL, BddTimbres)
                Else
                    ' In the no-country branch the country text is still appended, after the
                    ' no-country ending fragment.
                    SelectCommand = New OleDbCommand(Tbf_Product_Select_FromPage_NoCountry & sPageNumber.Replace("'", "''") & Tbf_Product_Select_EndSQL_NoCountry & GetStringSQL(sPays), BddTimbres)
                End If

                ' The query column order is fixed: columns 0 to 10 are read by index below, so
                ' reordering the query fields breaks the mapping into Stamp.
                Reader = SelectCommand.ExecuteReader()

                'Tant qu'il y a des lignes :
                Do While Reader.Read()

                    'Limitation à une page : on dimensionne à 100 dans le tableau
                    If CType(Reader(5), String) = sPageNumber Then
                        ' Only rows whose sixth column equals sPageNumber exactly, as text, are
                        ' kept, so a row for page "05" is skipped when the page asked for is "5".
                        Stamp(j, 0) = CType(Reader(0), String)        'CodeReference
                        Stamp(j, 1) = CType(Reader(1), String)        'CodeFirstValueColor
                        Stamp(j, 2) = CType(Reader(2), String)        'CodeSecondValueColor

                        'Zone de détail : Valeur1 :
                        Stamp(j, 9) = Constantes.TexteVide
                        ' The first detail text has its line-break occurrence removed, while the
                        ' second has it replaced; a null column leaves the slot empty.
                        If IsDBNull(Reader(8)) = False Then Stamp(j, 9) = CType(Reader(8), String).Replace(Constantes.OccurenceRechercheRetourLigne1, Constantes.TexteVide)

                        'Zone de détail : Valeur 2 :
                        Stamp(j, 10) = Constantes.TexteVide
                        If IsDBNull(Reader(9)) = False Then Stamp(j, 10) = CType(Reader(9), String).Replace(Constantes.OccurenceRechercheRetourLigne2, Constantes.OccurenceRemplacementRetourLigne2)

                        'Zone de cadre :
                        Stamp(j, 7) = Constantes.AttributCadreVide
                        ' A null frame or type column falls back to AttributCadreVide, the same
                        ' default as the position slots.
                        If IsDBNull(Reader(6)) = False Then Stamp(j, 7) = CType(Reader(6), String)

                        'Zone de type :
                        Stamp(j, 11) = Constantes.AttributCadreVide
                        If IsDBNull(Reader(10)) = False Then Stamp(j, 11) = CType(Reader(10), String)

                        'Zone d'image :
                        Stamp(j, 8) = Constantes.TexteVide
                        If IsDBNull(Reader(7)) = False Then Stamp(j, 8) = CType(Reader(7), String)

                        'Ligne du haut
                        Dim sBadH As Object = Constantes.TexteVide
                        ' The two position texts come from columns 3 and 4; each is expected to
                        ' hold two parts joined by Constantes.Tiret.
                        Dim sBadV As Object = Constantes.TexteVide

                        If IsDBNull(Reader(3)) = False Then sBadH = CType(Reader(3), String)
                        If IsDBNull(Reader(4)) = False Then sBadV = CType(Reader(4), String)

                        ' The defaults stay when a position text has no separator, since InStr
                        ' then returns 0 and the split is skipped.
                        Stamp(j, 3) = Constantes.AttributCadreVide
                        Stamp(j, 4) = Constantes.AttributCadreVide
                        'Ligne du bas
                        Stamp(j, 5) = Constantes.AttributCadreVide
                        Stamp(j, 6) = Constantes.AttributCadreVide

                        ' Split at the first separator: for a 5-character text with the separator
                        ' at position 3, slot 3 gets characters 1 to 2 and slot 4 gets characters
                        ' 4 to 5; the right part is cut at 20 characters.
                        Dim p As Object = InStr(1, sBadH, Constantes.Tiret, CompareMethod.Binary)
                        If p > 0 Then
                            Stamp(j, 3) = Mid(sBadH, 1, p - 1)
                            Stamp(j, 4) = Mid(sBadH, p + 1, 20)
                        End If

                        ' Column 4 is split the same way into slots 5 and 6, which the writing
                        ' loop later reads as x1 and y1.
                        p = InStr(1, sBadV, Constantes.Tiret, CompareMethod.Binary)
                        If p > 0 Then
                            Stamp(j, 5) = Mid(sBadV, 1, p - 1)
                            Stamp(j, 6) = Mid(sBadV, p + 1, 20)
                        End If

                        'On incrémente
                        j = j + 1
                        ' Once 100 rows are stored, j stays at 100, so every later matching row
                        ' overwrites the spare slot 100 and the page never shows more than 100 stamps.
                        If j > 100 Then j = j - 1
                    End If
                Loop
                ' Rows after the first failure are not read, because any exception jumps to the
                ' Catch.
                Reader.Close()
            Catch ex As Exception
                ' After a failure the method goes on with the j stamps already stored, so the page
                ' is still written, possibly with fewer stamps.
                BddTimbres.Close()
            End Try

            ' The shared BddTimbres variable is given a new connection built from
            ' Connexion_Timbres and opened before the method goes on.
            BddTimbres = New OleDbConnection(Constantes.Connexion_Timbres)
            ' The reopened connection is what later calls on BddTimbres find.
            BddTimbres.Open()
        End Using

        'Nom du fichier
        FileName = Dossier_Appli & Constantes.FichierHtml
        ' Append is False, so the file is truncated and rewritten in UTF-8 on every call.
        oFileStream = New StreamWriter(CType(FileName, String), False, Encoding.UTF8)
        Try

            HtmlCode = Constantes.TexteVide
            ' The page header goes to the file on its own line before any of the assembled
            ' HtmlCode.
            oFileStream.WriteLine(Constantes.EntetePage)

            'Décalages dus aux marges
            LMargeGauche = (210 - LCadre) / 2
            HMargeHaute = (290 - HCadre) / 2

            LargeurCadre = LCadre
            HauteurCadre = HCadre

            'Entête
            HtmlCode = HtmlCode + Constantes.Html_HBAL_HEAD_BBAL
            ' Both branches build the head block from fixed fragments and close it with Html_47;
            ' only the zoom branch inserts the computed zoom factor.
            If bZoom = True Then

                HtmlCode = HtmlCode + Constantes.html_Script_Zoom1
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom2
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom3
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom4
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom5
                HtmlCode = HtmlCode + Constantes.EnteteHtml1
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom7
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom8
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom9
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom10
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom11
                ' The zoom factor is 10 divided by TrackBar1.Value, not dCoeff. For example, 4 gives
                ' 2.5. The local decimal separator is swapped so the script reads the number
                ' correctly. The same fragment is repeated further down.
                HtmlCode = HtmlCode + (Constantes.html_Script_Zoom13 & CStr(10 / TrackBar1.Value).Replace(Constantes.SeparateurDecimalLocal, Constantes.SeparateurDecimalHtml) & Constantes.html_Script_Zoom14)

                HtmlCode = HtmlCode + Constantes.html_Script_Zoom15
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom16
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom17
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom18
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom19
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom20

                HtmlCode = HtmlCode + Constantes.html_Script_Zoom21
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom22
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom23
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom24
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom25
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom26
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom27
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom28
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom11
                ' Second insertion of the same zoom factor, built the same way as the first.
                HtmlCode = HtmlCode + (Constantes.html_Script_Zoom13 & CStr(10 / TrackBar1.Value).Replace(Constantes.SeparateurDecimalLocal, Constantes.SeparateurDecimalHtml) & Constantes.html_Script_Zoom14)
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom30
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom16
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom17
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom18
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom34
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom35
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom36
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom11
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom38
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom39
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom40
                HtmlCode = HtmlCode + Constantes.html_Script_Zoom41
                HtmlCode = HtmlCode + Constantes.Html_47

            Else

                HtmlCode = HtmlCode + Constantes.EnteteHtml1
                HtmlCode = HtmlCode + Constantes.Html_2
                HtmlCode = HtmlCode + Constantes.Html_3
                HtmlCode = HtmlCode + Constantes.Html_4
                HtmlCode = HtmlCode + Constantes.Html_5
                HtmlCode = HtmlCode + Constantes.Html_6
                HtmlCode = HtmlCode + Constantes.Html_7
                HtmlCode = HtmlCode + Constantes.Html_8
                HtmlCode = HtmlCode + Constantes.Html_9
                HtmlCode = HtmlCode + Constantes.Html_10
                HtmlCode = HtmlCode + Constantes.Html_11
                HtmlCode = HtmlCode + Constantes.Html_11_1
                HtmlCode = HtmlCode + Constantes.Html_11_2
                HtmlCode = HtmlCode + Constantes.Html_11_3
                HtmlCode = HtmlCode + Constantes.Html_12
                HtmlCode = HtmlCode + Constantes.Html_13
                HtmlCode = HtmlCode + Constantes.Html_14
                HtmlCode = HtmlCode + Constantes.Html_15
                HtmlCode = HtmlCode + Constantes.Html_16
                HtmlCode = HtmlCode + Constantes.Html_17
                HtmlCode = HtmlCode + Constantes.Html_18
                HtmlCode = HtmlCode + Constantes.Html_19
                HtmlCode = HtmlCode + Constantes.Html_20
                HtmlCode = HtmlCode + Constantes.Html_21
                HtmlCode = HtmlCode + Constantes.Html_22
                HtmlCode = HtmlCode + Constantes.Html_23
                HtmlCode = HtmlCode + Constantes.Html_24
                HtmlCode = HtmlCode + Constantes.Html_25
                HtmlCode = HtmlCode + Constantes.Html_15
                HtmlCode = HtmlCode + Constantes.Html_26
                HtmlCode = HtmlCode + Constantes.Html_27
                HtmlCode = HtmlCode + Constantes.Html_28
                HtmlCode = HtmlCode + Constantes.Html_29
                HtmlCode = HtmlCode + Constantes.Html_30
                HtmlCode = HtmlCode + Constantes.Html_31
                HtmlCode = HtmlCode + Constantes.Html_32
                HtmlCode = HtmlCode + Constantes.Html_33
                HtmlCode = HtmlCode + Constantes.Html_34
                HtmlCode = HtmlCode + Constantes.Html_35
                HtmlCode = HtmlCode + Constantes.Html_36
                HtmlCode = HtmlCode + Constantes.Html_37
                HtmlCode = HtmlCode + Constantes.Html_33
                HtmlCode = HtmlCode + Constantes.Html_38
                HtmlCode = HtmlCode + Constantes.Html_39
                HtmlCode = HtmlCode + Constantes.Html_40
                HtmlCode = HtmlCode + Constantes.Html_41
                HtmlCode = HtmlCode + Constantes.Html_42
                HtmlCode = HtmlCode + Constantes.Html_43
                HtmlCode = HtmlCode + Constantes.Html_44
                HtmlCode = HtmlCode + Constantes.Html_45
                HtmlCode = HtmlCode + Constantes.Html_46
                HtmlCode = HtmlCode + Constantes.Html_46_1
                HtmlCode = HtmlCode + Constantes.Html_46_2
                HtmlCode = HtmlCode + Constantes.Html_46_3
                HtmlCode = HtmlCode + Constantes.Html_46_4
                HtmlCode = HtmlCode + Constantes.Html_47
            End If

            ' The head and the closing fragments are joined after both branches, so they appear
            ' whatever bZoom is.
            HtmlCode = CType(HtmlCode, String) & Constantes.Html_48
            HtmlCode = CType(HtmlCode, String) & Constantes.Html_HBAL_HTML_BBAL

            ' Exactly one body opening is added across the three blocks below: a watermark, the
            ' grid, or the plain one.
            If bPhiligrane = True Then

                'Voir si les fichiers images d'état existe ...
                Dim bOrange As Boolean, bVert As Boolean, bRouge As Boolean

                Dim sEnd As Object = Constantes.NomImageEtat
                ' The three candidate image files share the NomImageEtat base name and differ only
                ' by ending.
                bOrange = System.IO.File.Exists(CType(Dossier_Appli & Constantes.DossierImage & sEnd & Constantes.ExtensionGif, String))
                bVert = System.IO.File.Exists(CType(Dossier_Appli & Constantes.DossierImage & sEnd & Constantes.SuffixeImageVert, String))
                bRouge = System.IO.File.Exists(CType(Dossier_Appli & Constantes.DossierImage & sEnd & Constantes.SuffixeImageRouge, String))

                If bOrange = False And bVert = False And bRouge = False Then
                    HtmlCode = HtmlCode + Constantes.Html_HBAL_BODY_BBAL
                Else

                    ' When several of the images exist, the first found in the order orange,
                    ' green, red wins.
                    If bOrange = True Then
                        HtmlCode = HtmlCode + Constantes.html_Filigrane_Image_Orange
                    ElseIf bVert = True Then
                        HtmlCode = HtmlCode + Constantes.html_Filigrane_Image_Vert
                    ElseIf bRouge = True Then
                        HtmlCode = HtmlCode + Constantes.html_Filigrane_Image_Rouge
                    End If
                End If

            End If

            ' The grid is only used without the watermark; with both flags on, the watermark block
            ' decides the body opening.
            If bGrille And Not bPhiligrane Then
                HtmlCode = HtmlCode + Constantes.html_Grille
            End If

            If bGrille = False And bPhiligrane = False Then
                HtmlCode = HtmlCode + Constantes.Html_HBAL_BODY_BBAL
            End If

            ' Every left and top value below is a margin or frame size multiplied by dCoeff and
            ' rounded with CInt, which rounds halves to even, so 9.5 gives 10 and 280.5 gives 280.
            HtmlCode = HtmlCode + Constantes.html_Div
            HtmlCode = HtmlCode + Constantes.Html_HBAL_DIV_BBAL

            'Définition des bibliothèques de timbres
            If bCPage = True Then HtmlCode = HtmlCode & Constantes.Accoladeouverte & (CInt((LMargeGauche + LargeurCadre) * dCoeff) - 100) & Constantes.DivPositionLeft & (CInt(HMargeHaute * dCoeff) + CInt(HauteurCadre * dCoeff) + 2) & Constantes.html_Bib_Timbre_Page1 & FontSelection & """"c & Constantes.html_Bib_Timbre_Page2 & """"c & Constantes.html_Bib_Timbre_Page3 & CStr(CInt(3 * dCoeff)) & Constantes.html_Bib_Timbre_Page4 & """"c & Constantes.html_Bib_Timbre_Page5 & sPageNumber & Constantes.html_Bib_Timbre_Page6
            'Valeurs

            If bCPage = True Then HtmlCode = HtmlCode & Constantes.Accoladeouverte2 & CInt(LMargeGauche * dCoeff) & Constantes.DivPositionLeft & (CInt(HMargeHaute * dCoeff) + CInt(HauteurCadre * dCoeff) + 2) & Constantes.html_Bib_Timbre_Page7 & FontSelection & """"c & Constantes.html_Bib_Timbre_Page2 & """"c & Constantes.html_Bib_Timbre_Page3 & CStr(CInt(3 * dCoeff)) & Constantes.html_Bib_Timbre_Page4 & """"c & Constantes.html_Bib_Timbre_Page5 & Constantes.html_Bib_Timbre_Page8 & Constantes.html_Bib_Timbre_Page9

            ' Three page blocks sit under the frame: with margins of 10, a frame of 190 by 270 and
            ' dCoeff 4, the page number starts at (10 + 190) * 4 - 100 = 700 and the blocks start
            ' 2 below the frame bottom, 40 + 1080 + 2 = 1122. This last one is placed 24 above the
            ' frame bottom.
            If bCPage = True Then HtmlCode = HtmlCode & Constantes.Accoladeouverte & CInt(LMargeGauche * dCoeff) & Constantes.DivPositionLeft & (CInt(HMargeHaute * dCoeff) + CInt(HauteurCadre * dCoeff) - 24) & Constantes.html_BibPage_Carte2

            ' The outer frame is drawn as four separate blocks: top edge, left edge, bottom edge,
            ' right edge.
            If bCadreExt = True Then
                HtmlCode = HtmlCode & Constantes.html_Bord_Page2 & CInt(LMargeGauche * dCoeff) & Constantes.DivPositionLeft & CInt(HMargeHaute * dCoeff) & Constantes.html_Bord_Page3 & CInt(LargeurCadre * dCoeff) & Constantes.html_Bord_Page4 & CInt(LargeurCadre * dCoeff) & Constantes.html_Bord_Page5
                HtmlCode = HtmlCode & Constantes.html_Bord_Page2 & CInt(LMargeGauche * dCoeff) & Constantes.DivPositionLeft & CInt(HMargeHaute * dCoeff) & Constantes.html_Bord_Page6 & CInt(HauteurCadre * dCoeff) & Constantes.html_Bord_Page7 & CInt(HauteurCadre * dCoeff) & Constantes.html_Bord_Page8
                ' The bottom and right edges are one unit longer than the others, so they also
                ' cover the lower-right corner where they meet.
                HtmlCode = HtmlCode & Constantes.html_Bord_Page2 & CInt(LMargeGauche * dCoeff) & Constantes.DivPositionLeft & CInt((HMargeHaute + HauteurCadre) * dCoeff) & Constantes.html_Bord_Page3 & CInt(LargeurCadre * dCoeff) & Constantes.html_Bord_Page4 & (CInt(LargeurCadre * dCoeff) + 1) & Constantes.html_Bord_Page5
                HtmlCode = HtmlCode & Constantes.html_Bord_Page2 & CInt((LMargeGauche + LargeurCadre) * dCoeff) & Constantes.DivPositionLeft & CInt(HMargeHaute * dCoeff) & Constantes.html_Bord_Page6 & (CInt(HauteurCadre * dCoeff) + 1) & Constantes.html_Bord_Page7 & (CInt(HauteurCadre * dCoeff) + 1) & Constantes.html_Bord_Page8
            End If

            'Titre
            If bCTitre = True Then HtmlCode = HtmlCode & Constantes.html_Bord_Page2 & CInt((LMargeGauche + LargeurCadre / 2) * dCoeff - Len(sPays) * CInt(2 * dCoeff)) & Constantes.DivPositionLeft & (CInt(HMargeHaute * dCoeff) - CInt(3 * dCoeff)) & Constantes.DivPositionTop & (Len(sPays) * CInt(4 * dCoeff) + 50) & Constantes.html_Titre1 & (Len(sPays) * CInt(4.25 * dCoeff)) & Constantes.html_Titre2 & CInt(5 * dCoeff) & Constantes.html_Titre3
            'Valeurs
            If bCTitre = True Then HtmlCode = HtmlCode & Constantes.html_Bord_Page2 & CInt(LMargeGauche * dCoeff) & Constantes.DivPositionLeft & (CInt(HMargeHaute * dCoeff) - CInt(5 * dCoeff)) & Constantes.html_TitreMD1 & CInt(LargeurCadre * dCoeff) & Constantes.html_TitreMD2 & FontSelection & """"c & Constantes.html_Bib_Timbre_Page2 & """"c & Constantes.html_Bib_Timbre_Page3 & CStr(CInt(6 * dCoeff)) & Constantes.html_Bib_Timbre_Page4 & """"c & Constantes.html_TitreMD4 & UCase(sPays) & Constantes.html_TitreMD5

            ' Everything before the stamps is written as one line; each stamp then gets its own
            ' line.
            oFileStream.WriteLine(HtmlCode)


            ' With no matching rows j is 0, so the loop does not run and the page has only its
            ' header, decorations and footer.
            For i = 0 To j - 1
                Dim x1 As Object = Stamp(i, 5)
                Dim y1 As Object = Stamp(i, 6)
                Dim x2 As Object = Stamp(i, 3)
                Dim y2 As Object = Stamp(i, 4)
                ' Column 3 gives x2 and y2 and column 4 gives x1 and y1; a stamp is written only
                ' when both x values are zero or more. A value that cannot be converted to Double
                ' throws, and the exception leaves the method after the Finally closes the file.
                If CType(x2, Double) >= 0 And CType(x1, Double) >= 0 Then
                    ' The type text goes through Integer before String, so a stored "07" reaches
                    ' GenerateHtmlTimbre as "7"; x2 and y2 are passed as whole numbers, x1 and y1
                    ' as Double.
                    Dim OneStampCode As Object = GenerateHtmlTimbre(CType(Stamp(i, 7), Integer), CType(CType(Stamp(i, 11), Integer), String), CType(Stamp(i, 8), String), CType(Stamp(i, 9), String), dCoeff, CType(Stamp(i, 0), String), CType(Stamp(i, 1), String), CType(Stamp(i, 2), String), CType(x2, Integer), CType(y2, Integer), CType(x1, Double), CType(y1, Double), bNumerotation, bEncadrement, bFondNoir, bPhotos, bClasses, bTextes, CType(Stamp(i, 10), String), bZoom, bValeurCouleur)
                    Try
                        ' A stamp whose line cannot be written is skipped, and the loop goes on to
                        ' the next one.
                        oFileStream.WriteLine(OneStampCode)
                    Catch
                        'Mauvais caractère ...
                    End Try
                End If
            Next

            ' The footer is written only when every stamp conversion succeeded, because an
            ' exception in the loop skips it.
            oFileStream.WriteLine(Constantes.FinPage)
        Finally
            ' The writer is closed even when building the page throws, so the file handle is
            ' released, though the file may then be incomplete.
            oFileStream.Close()
        End Try
        ' On success the same path built above is returned, as an Object.
        Return FileName
    End Function
#End Region

End Class
