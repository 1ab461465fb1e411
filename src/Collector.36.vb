Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.InteropServices


Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zero while loading; the album redraw handlers refresh nothing until it is nonzero.
    ''' </summary>
    Dim zd As Integer

#Region "Génération site Web"

    ''' <summary>
    ''' Returns the path of listing.txt, or "" when zd is 0 or the file cannot be written. Each row
    ''' of Tableau holds one stamp and each column holds one field.
    ''' </summary>
    Function GenerateHtmlPhotos(ByVal sAnneeNumber As Integer, ByVal sPays As String, ByVal bNumerotation As Boolean, ByVal bEncadrement As Boolean, ByVal bFondNoir As Boolean, ByVal bPhotos As Boolean, ByVal dCoeff1 As Double, ByVal bClassés As Boolean, ByVal bZoom As Boolean, ByVal bEnCollection As Boolean)

        If Len(sAnneeNumber) = 0 Then
            Return ""
        End If

        If zd = 0 Then
            Return ""
        End If

        Dim Tableau(1000, 20) As String
        Dim i As Integer
        Dim j As Integer
        Dim Indice As Object
        Dim cMaCommandeTimbre As OleDb.OleDbCommand
        Dim RecordsetTimbre As OleDb.OleDbDataReader
        Dim BddTimbres_Avant As OleDb.OleDbConnection
        Dim iCpt As Integer
        Dim iColonne As Integer
        Dim iLigne As Double
        Dim iMargeLeft As Integer
        Dim iPosX As Integer
        Dim iPosY As Integer
        Dim StrCellule As String
        Dim StrValeur As Object
        Dim StrLibTav As Object

        BddTimbres_Avant = BddTimbres
        Using BddTimbres_Avant
            Try

                ' A country name found in Liste_Pays is matched against the French name column;
                ' any other name is matched against the English column.
                If Me.Liste_Pays.Items.IndexOf(sPays) <> -1 Then
                    If bEnCollection = False Then
                        cMaCommandeTimbre = New OleDb.OleDbCommand("SELECT * FROM CatalogueEmissionTimbres WHERE ANNEE = " & sAnneeNumber & " AND PAYS_LANGUE_FR = " + GetStringSQL(sPays) + " ORDER BY CD1_PAYS_CODE, CD5_TIMBRE_NO", BddTimbres)
                    Else
                        ' "In collection" accepts only Q = 'O', as in the English branch below.
                        cMaCommandeTimbre = New OleDb.OleDbCommand("SELECT * FROM CatalogueEmissionTimbres WHERE ANNEE = " & sAnneeNumber & " AND PAYS_LANGUE_FR = " + GetStringSQL(sPays) + " AND Q = 'O' ORDER BY CD1_PAYS_CODE, CD5_TIMBRE_NO", BddTimbres)
                    End If
                Else
                    If bEnCollection = False Then
                        cMaCommandeTimbre = New OleDb.OleDbCommand("SELECT * FROM CatalogueEmissionTimbres WHERE ANNEE = " & sAnneeNumber & " AND PAYS_LANGUE_EN = " + GetStringSQL(sPays) + " ORDER BY CD1_PAYS_CODE, CD5_TIMBRE_NO", BddTimbres)
                    Else
                        cMaCommandeTimbre = New OleDb.OleDbCommand("SELECT * FROM CatalogueEmissionTimbres WHERE ANNEE = " & sAnneeNumber & " AND PAYS_LANGUE_EN = " + GetStringSQL(sPays) + " AND Q = 'O' ORDER BY CD1_PAYS_CODE, CD5_TIMBRE_NO", BddTimbres)
                    End If
                End If
                ' Rows come back ordered by country code, then stamp number, so Tableau keeps that
                ' order and the HTML does too.
                RecordsetTimbre = cMaCommandeTimbre.ExecuteReader
                While RecordsetTimbre.Read()
                    ' Besides the SQL filter, column 1 of each row must equal the requested year
                    ' as text; rows that fail this are skipped and do not advance i.
                    If CStr(RecordsetTimbre.Item(1)) = sAnneeNumber Then
                        Tableau(i, 0) = CStr(RecordsetTimbre.Item(0)) 'Pays
                        Tableau(i, 1) = CStr(RecordsetTimbre.Item(1)) 'Année
                        Tableau(i, 2) = CStr(RecordsetTimbre.Item(2)) 'Ordre
                        ' Column 9 drops every apostrophe and keeps at most 64 characters; a
                        ' 70-character value becomes its first 64 characters plus "...", 67 in
                        ' all.
                        Tableau(i, 9) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(8)) Then
                            Tableau(i, 9) = CStr(RecordsetTimbre.Item(8)).Replace(Chr(39), "")
                            If Tableau(i, 9).ToString.Length > 64 Then
                                Tableau(i, 9) = Mid(Tableau(i, 9), 1, 64) + "..."
                            End If
                        End If
                        Tableau(i, 7) = "-"
                        If Not IsDBNull(RecordsetTimbre.Item(6)) Then
                            Tableau(i, 7) = CStr(RecordsetTimbre.Item(6)) 'Nominal num
                        End If
                        Tableau(i, 18) = "-"
                        If Not IsDBNull(RecordsetTimbre.Item(16)) Then
                            Tableau(i, 18) = CStr(RecordsetTimbre.Item(16)) 'Coin date NW
                        End If
                        Tableau(i, 19) = "-"
                        If Not IsDBNull(RecordsetTimbre.Item(17)) Then
                            Tableau(i, 19) = CStr(RecordsetTimbre.Item(17)) 'Coin date SE
                        End If
                        Tableau(i, 8) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(7)) Then
                            Tableau(i, 8) = CStr(RecordsetTimbre.Item(7)) 'Nominal code
                            If Tableau(i, 8).ToString.Length > 180 Then
                                Tableau(i, 8) = Mid(Tableau(i, 8), 1, 135) + "..."
                            End If
                        End If
                        Tableau(i, 11) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(10)) Then
                            Tableau(i, 11) = CStr(RecordsetTimbre.Item(10))
                        End If
                        Tableau(i, 12) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(11)) Then
                            Tableau(i, 12) = CStr(RecordsetTimbre.Item(11))
                        End If
                        Tableau(i, 13) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(12)) Then
                            Tableau(i, 13) = CStr(RecordsetTimbre.Item(12))
                            If Tableau(i, 13).ToString.Length > 180 Then
                                Tableau(i, 13) = Mid(Tableau(i, 13), 1, 116) + "..."
                            End If
                        End If
                        ' Columns 14 to 17 hold "N/A" rather than an empty string when the
                        ' database value is null.
                        Tableau(i, 14) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(13)) Then
                            Tableau(i, 14) = CStr(RecordsetTimbre.Item(13))
                        Else
                            Tableau(i, 14) = "N/A"
                        End If
                        Tableau(i, 15) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(5)) Then
                            Tableau(i, 15) = CStr(RecordsetTimbre.Item(5))
                        Else
                            Tableau(i, 15) = "N/A"
                        End If
                        Tableau(i, 16) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(14)) Then
                            Tableau(i, 16) = CStr(RecordsetTimbre.Item(14))
                        Else
                            Tableau(i, 16) = "N/A"
                        End If
                        Tableau(i, 17) = ""
                        If Not IsDBNull(RecordsetTimbre.Item(15)) Then
                            Tableau(i, 17) = CStr(RecordsetTimbre.Item(15))
                        Else
                            Tableau(i, 17) = "N/A"
                        End If
                        StrLibTav = ""
                        StrValeur = ""
                        If Not IsDBNull(RecordsetTimbre.Item(3)) Then StrLibTav = CStr(RecordsetTimbre.Item(3)) 'Position dans le classeur
                        If Not IsDBNull(RecordsetTimbre.Item(4)) Then StrValeur = CStr(RecordsetTimbre.Item(4)) 'Valeur observée
                        Tableau(i, 5) = "-"
                        Tableau(i, 6) = "-"
                        ' Column 4 of the row is split at the first " - ", compared
                        ' case-sensitively. For "12 - 30", Indice is 3, column 5 gets "12" and
                        ' column 6 gets at most 20 characters from position 4, here "- 30".
                        Indice = InStr(1, StrValeur, " - ", vbBinaryCompare)
                        If Indice > 0 Then
                            Tableau(i, 5) = Mid(StrValeur, 1, Indice - 1)
                            Tableau(i, 6) = Mid(StrValeur, Indice + 1, 20)
                        End If
                        ' With no separator found, column 5 becomes "BF" and column 6 becomes
                        ' "-X-".
                        If Tableau(i, 5) = "-" Then Tableau(i, 5) = "BF"
                        If Tableau(i, 6) = "-" Then Tableau(i, 6) = "-X-"
                        Tableau(i, 20) = RecordsetTimbre.Item(9)
                        i = i + 1
                        ' Once 999 rows are filled, i stays at 999, so every further row
                        ' overwrites index 999 and the count never exceeds 999.
                        If i > 999 Then i = i - 1
                    End If
                End While

                ' The loop runs to i inclusive, one slot past the last row read. Column 3 receives
                ' MsgBoxResultStr for every row. Column 4 is 15 + iCpt × 45 + Fix(iCpt / 6) ×
                ' 25.35; for iCpt = 7 that is 15 + 315 + 25.35 = 355.35.
                iCpt = 0
                iMargeLeft = 15
                iPosX = 45
                For iCpt = 0 To i
                    Tableau(iCpt, 3) = MsgBoxResultStr
                    iColonne = iCpt
                    iLigne = Fix(iCpt / 6)
                    Tableau(iCpt, 4) = iMargeLeft + (iColonne * iPosX) + (iLigne * 25.35)
                Next

                ' The reader is closed only on the success path.
                RecordsetTimbre.Close()


            Catch ex As Exception
                ' On any database error the connection is closed and the method goes on with the
                ' rows already in Tableau, so a partial listing is still written.
                BddTimbres.Close()
            End Try

            BddTimbres = New OleDb.OleDbConnection(ConnexionBddTimbres)
            BddTimbres.Open()
        End Using

        Dim PathFile As String

        PathFile = Dossier_Appli + "\Site Web\listing.txt"

        Try
            ' The file is overwritten, not appended, and encoded as UTF-8 on each call.
            Dim MonFichier As New StreamWriter(PathFile, False, System.Text.Encoding.UTF8)
            Dim LigneCSS As String
            Dim ChL As Integer
            Dim ChC As Integer

            LigneCSS = ""
            MonFichier.WriteLine("<head>" + Chr(13) + Chr(10) + "<link href=""styles/styles.css"" type=""text/css"" rel=""stylesheet"" />" + Chr(13) + Chr(10) + "")
            ChL = 13
            ChC = 10
            LigneCSS = LigneCSS + "</head>"
            ' The zoom scripts link each preview image to the single jqzoom viewer: a click copies
            ' its href, rev and image source into it and cancels the navigation.
            If bZoom = True Then
                LigneCSS = LigneCSS + "<script src=""jquery-latest.js"" type=""text/javascript"" charset=""utf-8""></script>"
                LigneCSS = LigneCSS + "<script src=""jquery.jqzoom-core.js"" type=""text/javascript""></script>"
                LigneCSS = LigneCSS + "<script src=""jquery.light.js"" type=""text/javascript""></script>"
                LigneCSS = LigneCSS + "<link href=""jquery.light.css""type=""text/css"" rel=""stylesheet"" media=""screen"" />"
                LigneCSS = LigneCSS + "<link rel=""stylesheet""href=""jquery.jqzoom.css""type=""text/css""/>"
                LigneCSS = LigneCSS + "<script type=""text/javascript""src=""jquery.js""></script>"
                LigneCSS = LigneCSS + "<script type=""text/javascript""src=""TabLib.js""></script>"
                LigneCSS = LigneCSS + "<script type=""text/javascript"">"
                LigneCSS = LigneCSS + "$(document).ready(function()"
                LigneCSS = LigneCSS + "{"
                LigneCSS = LigneCSS + "$(""#preview_images a"").click(function()"
                LigneCSS = LigneCSS + "{"
                LigneCSS = LigneCSS + "$("".jqzoom"").attr('href', $(this).attr(""href""));"
                LigneCSS = LigneCSS + "$("".jqzoom"").attr('rev', $(this).attr(""rev""));"
                LigneCSS = LigneCSS + "  $("".jqzoom img"").attr(""src"", $(this).find(""img"").attr(""src""))[0];"
                LigneCSS = LigneCSS + "return false;"
                LigneCSS = LigneCSS + "});"
                LigneCSS = LigneCSS + "});"
                LigneCSS = LigneCSS + "$(function()"
                LigneCSS = LigneCSS + "{"
                ' The zoom window is 400 by 450 pixels, offset 5 pixels horizontally, and the
                ' gallery scroller is bound to the left and right buttons.
                LigneCSS = LigneCSS + "$(""a.jqzoom"").jqzoom({ zoomWidth: 400, zoomHeight:450 ,xOffset:5,yOffset:0});"
                LigneCSS = LigneCSS + "$(""#gallery"").jqGalScroll({ prev: ""#left button"", next: ""#right button"" });"
                LigneCSS = LigneCSS + "});"
                LigneCSS = LigneCSS + "</script>"
            End If
            LigneCSS = LigneCSS + "</head>"
            LigneCSS = LigneCSS + "<body>" + "<div id=""page"">"

            ' The title becomes upper-cased country, year and count. For example, 13 stamps of
            ' "France" in 1960 give "FRANCE - 1960 - 13 timbres", with the singular for one stamp
            ' and "Aucun timbre" for none.
            If i <> 0 Then
                If i = 1 Then
                    sPays = sPays.ToUpper + " - " + sAnneeNumber.ToString + " - " + i.ToString + " timbre"

                    ' The " - Zone : " suffix is added only for an in-collection listing whose
                    ' album selection is neither "Zone indéfinie" nor "Satinovo".
                    If (bEnCollection = True) And (Me.ListBox_PaysAlbum.SelectedItem <> "Zone indéfinie") And (Me.ListBox_PaysAlbum.SelectedItem <> "Satinovo") Then
                        sPays = sPays + " - Zone : "
                    End If
                Else
                    sPays = sPays.ToUpper + " - " + sAnneeNumber.ToString + " - " + i.ToString + " timbres"

                    If (bEnCollection = True) And (Me.ListBox_PaysAlbum.SelectedItem <> "Zone indéfinie") And (Me.ListBox_PaysAlbum.SelectedItem <> "Satinovo") Then
                        sPays = sPays + " - Zone : "
                    End If
                End If
            Else
                sPays = sPays.ToUpper + " - " + sAnneeNumber.ToString + " - Aucun timbre"
            End If

            Dim nbL As Object
            ' nbL is the number of six-stamp pages, rounded up: for i = 13, Fix gives 2 and the
            ' remainder raises it to 3; for i = 12 it stays 2.
            nbL = Fix(i / 6)
            If i / 6 - Int(i / 6) <> 0 Then nbL = nbL + 1

            ' Sizes scale with dCoeff1. With dCoeff1 = 1 the title cell is CInt(13 − 8) = 5 px
            ' high, with padding CInt(10) − CInt(6) = 4 px.
            LigneCSS += "<div id=""gallery""><table class=""tab""><tr><td style=""height:" + CStr(CInt(ChL * dCoeff1 - 8)) + "px; padding-top:" + CStr(CInt(ChC * dCoeff1) - CInt(6 * dCoeff1)) + "px;"">" + FontSelection + Chr(34) + "Pays_Annee_Titre" + Chr(34) + " width=""" + CStr(CInt(5 * dCoeff1)) + """ align=" + Chr(34) + "center"">" + sPays

            ' nbL is 0 only when i is 0, and then only an empty row opener is added instead of the
            ' preview table.
            If nbL <> 0 Then
                LigneCSS += "</td></tr></table></div><div id=""preview_images""><table class=""tab""><tr>" + FontSelection + Chr(34) + "Pays_Annee_Titre" + Chr(34)
                LigneCSS = LigneCSS + " width=""" + CStr(CInt(4 * dCoeff1)) + """ rowspan=""" + CStr(nbL) + """ align=""center"">"
            Else
                LigneCSS += "<tr>"
            End If
            LigneCSS += "</tr>"

            ' Everything built so far is written as one line: the head scripts, the body opener
            ' and the title table.
            MonFichier.WriteLine(LigneCSS)
            LigneCSS = ""
            Dim ch2 As Object
            ch2 = 1

            If nbL > 1 Then
                ' A banner is written for each later page that has stamps. For i = 13 and nbL = 3,
                ' ch2 = 1 gives "Page 2 / 3" and ch2 = 2 gives "Page 3 / 3", while ch2 = 3 fails
                ' 13 > 18. Its top padding for ch2 = 1 and dCoeff1 = 1 is CInt(305.35) − 6 = 299
                ' px.
                For ch2 = 1 To nbL
                    If i > 6 * ch2 Then
                        LigneCSS += "<div id=""gallery""><table class=""tab""><tr><td style=""height:" + CStr(CInt(ChL * dCoeff1 - 8)) + "px; padding-top:" + CStr(CInt((ChC + 295.35 * ch2) * dCoeff1) - CInt(6 * dCoeff1)) + "px;"">" + FontSelection + Chr(34) + "Pays_Annee_Titre" + Chr(34) + " width=""" + CStr(CInt(5 * dCoeff1)) + """ align=" + Chr(34) + "center"">" + sPays + "</td><td " + Chr(34) + FontSelection + Chr(34) + "Pays_Annee_Titre" + Chr(34) + " width=""" + CStr(CInt(4 * dCoeff1)) + """ align=" + Chr(34) + "center"">Page " + CStr(ch2 + 1) + " / " + CStr(nbL) + "</td></tr></table></div>"
                        MonFichier.WriteLine(LigneCSS)
                        LigneCSS = ""
                    End If
                Next
            End If

            ' Progress is shown only for listings of more than 25 stamps; the label is hidden
            ' again after the file is closed.
            If i > 25 Then
                Me.Label_ExportMC.Visible = True
            End If

            For j = 0 To i - 1
                ' For large listings, every third stamp (j = 1, 4, 7, …) processes pending UI
                ' events, which is where CancelPressed can become True. The flag is reset before
                ' asking, so one press gives one prompt. Answering Yes stops the loop, but the
                ' file is still closed and its path returned.
                If j Mod 3 = 1 And i > 25 Then
                    System.Windows.Forms.Application.DoEvents()
                    Me.Label_ExportMC.Text = "Explorer année - Timbre n°: " + Tableau(j, 0).ToString + " ...."
                    Me.Label_ExportMC.Refresh()

                    If CancelPressed = True Then
                        CancelPressed = False
                        If MsgBox("Abandon ? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Attention !") = MsgBoxResult.Yes Then
                            Exit For
                        End If
                    End If
                End If

                Dim cpt As Object
                Dim cpt2 As Object
                Dim v As Object
                Dim v2 As Object

                ' Column 5 is the value tested by the filter below; column 4 supplies the
                ' horizontal position passed as an integer.
                v = Tableau(j, 5)
                v2 = Tableau(j, 6)
                cpt = Tableau(j, 3)
                cpt2 = Tableau(j, 4)

                ' Only stamps with positive values in columns 3 and 5 produce HTML. A column 5
                ' that is no number, such as "BF", produces none.
                If CDbl(cpt) > 0 AndAlso IsNumeric(v) AndAlso CDbl(v) > 0 Then
                    Dim Timbre As Object
                    ' Val reads the leading number of a text and gives 0 for "-", so the nominal
                    ' and north-west coin date arguments are 0 when the database held null.
                    Timbre = GenerateHtmlTimbreAnnee(CInt(Val(Tableau(j, 7))), CInt(Val(Tableau(j, 18))), Tableau(j, 8), Tableau(j, 9), dCoeff1, Tableau(j, 0), Tableau(j, 1), Tableau(j, 2), CInt(cpt), CInt(cpt2), bNumerotation, bEncadrement, bFondNoir, bPhotos, bClassés, True, bZoom, Tableau(j, 11), Tableau(j, 12), Tableau(j, 13), Tableau(j, 14), Tableau(j, 15), Tableau(j, 16), Tableau(j, 17), Tableau(j, 19), Tableau(j, 20))

                    MonFichier.WriteLine(Timbre)
                End If
            Next j

            ' The closing tag is written even when the loop was stopped early, and the file is
            ' flushed and closed before the path is returned.
            LigneCSS = "</table>"
            MonFichier.WriteLine(LigneCSS)

            MonFichier.Flush()
            MonFichier.Close()
            Me.Label_ExportMC.Visible = False

        Catch ex As Exception
            ' A listing that could not be written is shown as an error, and no path is returned,
            ' so the caller does not show the page.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            PathFile = ""
        End Try   'Gestion de l'erreur

        ' The caller receives the full listing path on success, or "" after a write error.
        Return PathFile

    End Function
#End Region

End Class
