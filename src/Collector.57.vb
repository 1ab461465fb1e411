Imports System.IO.File
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.DirectoryServices
Imports System.Data
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private Sub CalculerPrixColonne1()
        뀩뀉.Text = 뀩뀉.Text.Replace(꿢뀉, "").Replace(꿐꿤, "")
        뀀뀨.Text = 뀀뀨.Text.Replace(꿢뀉, "").Replace(꿐꿤, "")
        ' An emptied field is refilled with 꿐꿛 so that it never stays blank after the strip above.
        If 뀩뀉.Text = "" Then 뀩뀉.Text = 꿐꿛
        If 뀀뀨.Text = "" Then 뀀뀨.Text = 꿐꿛
        Dim nombreheures, nombrefacture As Double
        ' The 뀩뀉 copies are priced at 꿐 and the 뀀뀨 copies at 꿢. For 3 and 1 at 2.00 and 5.00, the
        ' base is 2*3 + 5*1 = 11; at 50% and 20% the share is 5.50 + 1.00 = 6.50.
        nombreheures = Val(뀩뀉.Text) + Val(뀀뀨.Text)
        nombrefacture = Val(뀀뀨.Text)
        Dim prixacquisition As Double = 0
        Dim prixinitial As Double = 0
        Dim AppelePourcent, BoulePourcent As Double

        ' The sign 꿢꿋 is stripped before Val, so "20" becomes 0.2. Text Val can't read counts as
        ' 0.
        AppelePourcent = Val(뀀뀉.Text.Replace(꿢꿋, "")) / 100
        BoulePourcent = Val(뀀뀋.Text.Replace(꿢꿋, "")) / 100

        If 꿐.Text <> "" Then prixinitial = 꿬(꿐.Text)
        If 꿢.Text <> "" Then prixacquisition = 꿬(꿢.Text)
        ' Above one copy, the label shows the count. Otherwise it uses fixed text. With zero
        ' copies and the box unchecked, the amount is left untouched and the percentage is hidden.
        If nombreheures > 1 Then
            ' Unchecked shows the amount kept in 꿇뀌. Checked first saves the displayed amount back
            ' into 꿇뀌, so unchecking restores it.
            If 뀀뀲.Checked = False Then
                꿇꿶.Visible = True
                뀩뀦.Text = 꿛꿡 & nombreheures & 꿐뀞
                꿇꿹.BackColor = Color.AliceBlue
                꿇꿹.Text = FormatCurrency(꿬(꿇뀌.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                ' A zero total hides the percentage and replaces the amount with 꿏뀷.
                If 꿇꿹.Text = 0 Then
                    꿇꿶.Visible = False
                    꿇꿹.Text = 꿏뀷
                End If
                ' The value is read back from the formatted text, so the percentage is based on
                ' the amount rounded to 2 decimals.
                Dim tauxrobcolonne As Double = 꿬(꿇꿹.Text)
                ' This is a Double division, so a zero denominator gives Infinity or NaN instead
                ' of throwing. The result is only shown when the check below passes.
                Dim roboldpour100 = 100 * tauxrobcolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)
                ' With both prices at zero, the percentage is hidden even if an amount exists.
                If prixacquisition + prixinitial = 0 Then
                    꿇꿶.Visible = False
                End If
                ' The percentage is truncated toward zero by Int before it is displayed.
                If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                    꿇꿶.Text = 뀌꿾 & Int(roboldpour100) & 꿛뀃
                End If
            Else
                꿇뀌.Text = 꿬(꿇꿹.Text)
                뀩뀦.Text = 꿛뀗 & nombreheures & 꿛꿞
                꿇꿹.BackColor = Color.FromArgb(255, 249, 227)
                꿇꿹.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                꿇꿶.Visible = False
            End If

        Else
            If 뀀뀲.Checked = False Then
                꿇꿶.Visible = True
                뀩뀦.Text = 꿛꿠
                꿇꿹.BackColor = Color.AliceBlue
                ' When the total count is zero, no amount is formatted and only the percentage
                ' label is hidden.
                If nombreheures <> 0 Then
                    꿇꿹.Text = FormatCurrency(꿬(꿇뀌.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                    Dim tauxappelecolonne As Double
                    tauxappelecolonne = 꿬(꿇꿹.Text)
                    Dim boldpour100 = 100 * tauxappelecolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)
                    If prixacquisition + prixinitial = 0 Then
                        꿇꿶.Visible = False
                    End If
                    If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                        꿇꿶.Text = 뀌꿾 & Int(boldpour100) & 꿛뀃
                    End If

                    If 꿇꿹.Text = 0 Then
                        꿇꿶.Visible = False
                        꿇꿹.Text = 꿏뀷
                    End If
                Else
                    꿇꿶.Visible = False
                End If
            Else
                꿇뀌.Text = 꿬(꿇꿹.Text)
                뀩뀦.Text = 꿛꿫
                꿇꿹.BackColor = Color.FromArgb(255, 249, 227)
                꿇꿹.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                꿇꿶.Visible = False
            End If
        End If
        뀭뀚 = False
    End Sub

    ''' <summary>
    ''' Same rules as column 1, using this column's fields and percentage boxes.
    ''' </summary>
    Private Sub CalculerPrixColonne2()

        꿇뀭.Text = 꿇뀭.Text.Replace(꿢뀉, "").Replace(꿐꿤, "")
        뀩꿧.Text = 뀩꿧.Text.Replace(꿢뀉, "").Replace(꿐꿤, "")


        If 꿇뀭.Text = "" Then 꿇뀭.Text = 꿐꿛
        If 뀩꿧.Text = "" Then 뀩꿧.Text = 꿐꿛

        Dim nombreheures, nombrefacture

        nombreheures = Val(꿇뀭.Text) + Val(뀩꿧.Text)
        nombrefacture = Val(뀩꿧.Text)


        Dim prixacquisition, prixinitial As Double
        prixacquisition = 0
        prixinitial = 0
        Dim AppelePourcent, BoulePourcent As Double

        AppelePourcent = Val(꿇꿎.Text.Replace(꿢꿋, "")) / 100
        BoulePourcent = Val(꿇뀸.Text.Replace(꿢꿋, "")) / 100


        If 꿐.Text <> "" Then prixinitial = 꿬(꿐.Text)
        If 꿢.Text <> "" Then prixacquisition = 꿬(꿢.Text)

        If nombreheures > 1 Then
            If 꿇꿅.Checked = False Then
                꿇꿢.Text = 꿛뀾 & nombreheures & 꿐뀞
                꿇꿌.BackColor = Color.AliceBlue
                꿇뀜.Visible = True
                꿇꿌.Text = FormatCurrency(꿬(꿇뀔.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                If 꿇꿌.Text = 0 Then
                    꿇뀜.Visible = False
                    꿇꿌.Text = 꿏뀷
                End If
                Dim tauxrobcolonne As Double = 꿬(꿇꿌.Text)
                Dim roboldpour100 As Double = 100 * tauxrobcolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                    꿇뀜.Text = 뀌꿾 & Int(roboldpour100) & 꿛뀃
                End If
            Else
                꿇뀔.Text = 꿬(꿇꿌.Text)
                꿇꿢.Text = 꿛뀗 & nombreheures & 꿛꿞
                꿇꿌.BackColor = Color.FromArgb(255, 249, 227)
                꿇꿌.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                꿇뀜.Visible = False
            End If

        Else
            If 꿇꿅.Checked = False Then
                꿇꿢.Text = 꿛꿔
                꿇꿌.BackColor = Color.AliceBlue
                If nombreheures <> 0 Then
                    꿇뀜.Visible = True
                    꿇꿌.Text = FormatCurrency(꿬(꿇뀔.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                    Dim tauxappelecolonne As Double
                    tauxappelecolonne = 꿬(꿇꿌.Text)
                    Dim boldpour100 As Double = 100 * tauxappelecolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                    If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                        꿇뀜.Text = 뀌꿾 & Int(boldpour100) & 꿛뀃
                    End If

                    If 꿇꿌.Text = 0 Then
                        꿇뀜.Visible = False
                        꿇꿌.Text = 꿏뀷
                    End If
                Else
                    꿇뀜.Visible = False
                End If
            Else
                꿇뀔.Text = 꿬(꿇꿌.Text)
                꿇꿢.Text = 꿛뀯
                꿇꿌.BackColor = Color.FromArgb(255, 249, 227)
                꿇꿌.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                꿇뀜.Visible = False
            End If
        End If
        뀭뀚 = False
    End Sub

    ''' <summary>
    ''' Same rules as column 1, using this column's fields and percentage boxes.
    ''' </summary>
    Private Sub CalculerPrixColonne3()


        꿇꿒.Text = 꿇꿒.Text.Replace(꿢뀉, "").Replace(꿐꿤, "")
        뀀꿮.Text = 뀀꿮.Text.Replace(꿢뀉, "").Replace(꿐꿤, "")
        If 꿇꿒.Text = "" Then 꿇꿒.Text = 꿐꿛
        If 뀀꿮.Text = "" Then 뀀꿮.Text = 꿐꿛
        Dim nombreheures, nombrefacture
        nombreheures = Val(꿇꿒.Text) + Val(뀀꿮.Text)
        nombrefacture = Val(뀀꿮.Text)
        Dim prixacquisition, prixinitial As Double
        prixacquisition = 0
        prixinitial = 0
        Dim AppelePourcent, BoulePourcent As Double
        AppelePourcent = Val(뀀꿙.Text.Replace(꿢꿋, "")) / 100
        BoulePourcent = Val(뀀뀦.Text.Replace(꿢꿋, "")) / 100

        If 꿐.Text <> "" Then prixinitial = 꿬(꿐.Text)
        If 꿢.Text <> "" Then prixacquisition = 꿬(꿢.Text)
        If nombreheures > 1 Then
            If 뀩꿬.Checked = False Then
                꿇꿪.Visible = True
                꿇뀁.Text = 꿛꿱 & nombreheures & 꿐뀞
                꿇꿏.BackColor = Color.AliceBlue
                꿇꿏.Text = FormatCurrency(꿬(꿇꿛.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                If 꿇꿏.Text = 0 Then
                    꿇꿪.Visible = False
                    꿇꿏.Text = 꿏뀷
                End If
                Dim tauxrobcolonne As Double = 꿬(꿇꿏.Text)
                Dim roboldpour100 As Double = 100 * tauxrobcolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                    꿇꿪.Text = 뀌꿾 & Int(roboldpour100) & 꿛뀃
                End If
            Else
                꿇꿛.Text = 꿬(꿇꿏.Text)
                꿇뀁.Text = 꿛뀗 & nombreheures & 꿛꿞
                꿇꿏.BackColor = Color.FromArgb(255, 249, 227)
                꿇꿏.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                꿇꿪.Visible = False
            End If

        Else
            If 뀩꿬.Checked = False Then
                꿇뀁.Text = 꿛꿓
                꿇꿏.BackColor = Color.AliceBlue
                If nombreheures <> 0 Then
                    꿇꿪.Visible = True
                    꿇꿏.Text = FormatCurrency(꿬(꿇꿛.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                    Dim tauxappelecolonne As Double
                    tauxappelecolonne = 꿬(꿇꿏.Text)
                    Dim boldpour100 As Double = 100 * tauxappelecolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                    If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                        꿇꿪.Text = 뀌꿾 & Int(boldpour100) & 꿛뀃
                    End If

                    If 꿇꿏.Text = 0 Then
                        꿇꿪.Visible = False
                        꿇꿏.Text = 꿏뀷
                    End If
                Else
                    꿇꿪.Visible = False
                End If
            Else
                꿇꿛.Text = 꿬(꿇꿏.Text)
                꿇뀁.Text = 꿛꿫
                꿇꿏.BackColor = Color.FromArgb(255, 249, 227)
                꿇꿏.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                꿇꿪.Visible = False
            End If
        End If
        뀭뀚 = False
    End Sub

    Private Sub RepartirDoubles(ByVal sender As Object, ByVal e As System.EventArgs)
        뀩꿋.Text = 꿎꿔
        Cursor = Cursors.WaitCursor
        꿍뀕 = True
        꿍뀷 = True

        ' The selected indices are copied first because each pass below clears the selection. The
        ' copy also restores the selection at the end.
        Dim indicenombrevuedejaclique() As Integer, i As Integer, taillenombrevuedejaclique
        taillenombrevuedejaclique = 꿇.SelectedItems.Count - 1
        ReDim indicenombrevuedejaclique(taillenombrevuedejaclique)
        꿇.SelectedIndices.CopyTo(indicenombrevuedejaclique, 0)

        ' Each selected entry is processed on its own, selected alone, before its lists are read.
        For i = 0 To taillenombrevuedejaclique

            꿍끀 = True
            꿇.ClearSelected()
            꿍끀 = False
            꿇.SelectedIndex = indicenombrevuedejaclique(i)
            Dim code, id()
            Dim i1 As Integer

            ' With an empty list, code is -1: ReDim gives empty arrays and the loops below don't
            ' run.
            code = 뀩뀍.Items.Count - 1
            ReDim id(code)

            Dim identifiantancien()
            ReDim identifiantancien(code)

            Dim ordreaffichage() As Integer
            ReDim ordreaffichage(code)
            Dim newold(), code2
            Dim nfix() As Integer
            Dim q, j As Integer

            code2 = 뀩꿞.Items.Count - 1
            ReDim newold(code2)
            ReDim nfix(code2)

            뀩뀍.Items.CopyTo(identifiantancien, 0)


            ' This is an identity order, so items are read in list order.
            For i1 = 0 To code
                ordreaffichage(i1) = i1
            Next

            For j = 0 To code2
                nfix(j) = j
            Next


            For t As Integer = 0 To code
                id(t) = 뀩끁.Items(ordreaffichage(t))
            Next

            For q = 0 To code2
                newold(q) = 뀩꿡.Items(nfix(q))
            Next

            ' Using disposes BddTimbres at the end of each pass, so the field has to be reassigned
            ' and reopened below before the next pass or any later caller uses it.
            Using BddTimbres
                Try
                    ' All reads and updates for one selected entry share a single transaction.
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres
                    For t2 As Integer = 0 To code
                        RequeteBddTimbres.CommandText = 꿛꿯 & id(t2)
                        Dim lecture As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader
                        ' The first two columns of the row are taken as the total count and the
                        ' invoiced count.
                        lecture.Read()
                        Dim nhrs, nfact As Integer
                        nhrs = lecture.GetValue(0)
                        nfact = lecture.GetValue(1)
                        lecture.Close()
                        Dim nhrsajout, nfactajout, i5 As Integer
                        nhrsajout = 0
                        nfactajout = 0
                        i5 = 0
                        ' Only entries with more than one copy are split. One copy stays on the
                        ' source record. For nhrs = 5 and nfact = 2: nhrsajout = 4, i5 = 2,
                        ' nfactajout = 2, and the source keeps 1 and 0.
                        If nhrs > 1 Then
                            nhrsajout = nhrs - 1
                            i5 = nhrs - nfact - 1
                            ' With nfact >= nhrs, i5 would go negative. Clamping it gives nhrs =
                            ' 3, nfact = 3 → nfactajout = 2, so the source keeps 1 copy counted as
                            ' 1.
                            If i5 < 0 Then i5 = 0
                            nfactajout = nhrsajout - i5

                            ' If the old identifier is missing from 뀩꿞, the extra counts go
                            ' through 뀌끄 on the same id. Otherwise they are added to the counts
                            ' already on record newold(t2).
                            If 뀩꿞.Items.IndexOf(identifiantancien(t2)) = -1 Then
                                RequeteBddTimbres.CommandText = 뀌끄 & nhrsajout & 꿐뀖 & nfactajout & 꿛꿲 & id(t2)
                                RequeteBddTimbres.ExecuteNonQuery()

                            Else

                                ' newold is indexed by the position in 뀩뀍, so 뀩꿡 must hold an
                                ' entry at that same position whenever this branch runs.
                                RequeteBddTimbres.CommandText = 꿛꿯 & newold(t2)
                                Dim lecture2 As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader
                                lecture2.Read()
                                Dim newnhrs, newnfact As Integer
                                ' The target keeps its own counts and the moved copies are added
                                ' on top.
                                newnhrs = lecture2.GetValue(0) + nhrsajout
                                newnfact = lecture2.GetValue(1) + nfactajout
                                lecture2.Close()
                                RequeteBddTimbres.CommandText = 꿶꿒 & newnhrs & 꿶뀩 & newnfact & 뀟꿴 & newold(t2)
                                RequeteBddTimbres.ExecuteNonQuery()
                            End If
                            ' The source record is rewritten after the target, inside the same
                            ' transaction. It keeps nhrs - nhrsajout, which is always 1.
                            RequeteBddTimbres.CommandText = 꿶꿒 & nhrs - nhrsajout & 꿶뀩 & nfact - nfactajout & 뀟꿴 & id(t2)
                            RequeteBddTimbres.ExecuteNonQuery()

                        End If
                    Next
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                End Try
            End Using

            ' This rebuilds the connection from 꿢뀑 and opens it, because the Using block above has
            ' disposed the previous one.
            BddTimbres = New OleDb.OleDbConnection(꿢뀑)
            BddTimbres.Open()
        Next i

        If 꿤.Items.IndexOf(꿐꿮) = -1 Then 꿍뀸()
        꿇.ClearSelected()
        꿍뀞 = True

        ' The original selection is restored while 꿍뀞 is True, then 꿍뀞 is cleared.
        For i = taillenombrevuedejaclique To 0 Step -1
            꿇.SelectedIndex = indicenombrevuedejaclique(i)
        Next i
        꿍뀞 = False
        뀀꿱(Nothing, Nothing)
        Cursor = Cursors.Default
    End Sub

End Class
