Imports System.Data.OleDb
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Dim zr As Integer
    Dim zw As Integer

    Dim 꿍끀 As Boolean
    Dim 뀭꿛 As Object()
    Dim 뀭꿤 As Object()
    Dim 뀭뀔 As Object()
    Dim 뀭뀄 As Object()
    Dim 뀭꿿 As String
    Dim 뀭뀚 As Boolean
    Dim 뀭꿑 As Integer

#Region " Sélection par pays puis lot par timbre "

    Private Sub Pays_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        뀭뀚 = False
        뀭꿑 = 0

        Choix_Pays = 꿒().SelectedItem
        zr = 꿒().SelectedIndex

        꿍꿭()

        If Not Choix_Pays = a.f.뀫() Then

            ' Choix_Lot is reset before the queries below, so cmdA to cmdD keep their country text
            ' instead of the lot text.
            Choix_Lot = a.f.뀫()
            꿤().ClearSelected()
            뀭꿿 = a.f.꿒꿋()
            뀭(a.f.꿒꿋())
            뀄().Text = Choix_Pays
            꿪().Text = a.f.뀫()

            Dim cmdRef As OleDbCommand
            cmdRef = BddTimbres.CreateCommand()
            cmdRef.CommandText = a.f.꿐뀰() + GetStringSQL(Choix_Pays) + a.f.꿐뀻()
            Dim drRef As OleDbDataReader
            drRef = cmdRef.ExecuteReader()
            꿇().Items.Clear() : 뀩().Items.Clear() : 뀩뀍().Items.Clear() : 뀩꿠().Items.Clear() : 뀩꿞().Items.Clear()
            While drRef.Read()
                꿇().Items.Add(drRef.GetValue(0))
            End While
            ' No rows sets both 꿒꿇() and 꿒꿍(). One row uses the single text. Three rows give "3"
            ' followed by a.f.꿐뀤().
            If Not 꿇().Items.Count = 0 Then
                If 꿇().Items.Count = 1 Then
                    꿒꿇().Text = a.f.꿐뀘()
                End If
                If 꿇().Items.Count > 1 Then
                    꿒꿇().Text = 꿇().Items.Count & a.f.꿐뀤()
                End If
            Else
                꿒꿇().Text = a.f.뀐()
                꿒꿍().Text = a.f.뀶()
            End If

            꿵().Text = Str(꿇().Items.Count)
            drRef.Close()

            꿬(True, True, False)

            뀩뀣().Enabled = False
            꿇뀝().Enabled = False
            뀩꿗().BackColor = Color.WhiteSmoke

            ' Each reader below is closed before the next command runs on BddTimbres, so only one
            ' reader is open at a time.
            Dim cmdA As OleDbCommand
            cmdA = BddTimbres.CreateCommand()
            If Not Choix_Pays = a.f.뀫() Then
                cmdA.CommandText = a.f.꿢뀼() + GetStringSQL(Choix_Pays) + a.f.꿐뀍()
            End If
            ' When both Choix_Pays and Choix_Lot are set, the lot text wins because it is assigned
            ' last.
            If Not Choix_Lot = a.f.뀫() Then
                cmdA.CommandText = a.f.꿐뀂() + GetStringSQL(Choix_Lot) + a.f.꿐뀧()
            End If
            Dim drA As OleDbDataReader
            drA = cmdA.ExecuteReader()
            꿑().Items.Clear()
            While drA.Read()
                ' Null values and repeats are skipped, and values keep the order they were first
                ' read in. And evaluates both sides, so IndexOf also runs for null values, and
                ' each IndexOf scans the whole list.
                If Not IsDBNull(drA.GetValue(0)) And 꿑().Items.IndexOf(drA.GetValue(0)) = -1 Then
                    꿑().Items.Add(drA.GetValue(0))
                End If
            End While
            drA.Close()


            Dim cmdB As OleDbCommand
            cmdB = BddTimbres.CreateCommand()
            If Not Choix_Pays = a.f.뀫() Then
                cmdB.CommandText = a.f.꿢꿆() + GetStringSQL(Choix_Pays) + a.f.꿐뀴()
            End If
            If Not Choix_Lot = a.f.뀫() Then
                cmdB.CommandText = a.f.꿐뀱() + GetStringSQL(Choix_Lot) + a.f.꿐뀊()
            End If
            Dim drB As OleDbDataReader
            drB = cmdB.ExecuteReader()
            꿔().Items.Clear()
            While drB.Read()
                If Not IsDBNull(drB.GetValue(0)) And 꿔().Items.IndexOf(drB.GetValue(0)) = -1 Then
                    꿔().Items.Add(drB.GetValue(0))
                End If
            End While
            drB.Close()

            Dim cmdC As OleDbCommand
            cmdC = BddTimbres.CreateCommand()
            If Not Choix_Pays = a.f.뀫() Then
                cmdC.CommandText = a.f.꿐뀣() + GetStringSQL(Choix_Pays) + a.f.꿐꿺()
            End If
            If Not Choix_Lot = a.f.뀫() Then
                cmdC.CommandText = a.f.꿐꿿() + GetStringSQL(Choix_Lot) + a.f.꿐뀳()
            End If
            Dim drC As OleDbDataReader
            drC = cmdC.ExecuteReader()
            뀚().Items.Clear()
            While drC.Read()
                If Not IsDBNull(drC.GetValue(0)) And 뀚().Items.IndexOf(drC.GetValue(0)) = -1 Then
                    뀚().Items.Add(drC.GetValue(0))
                End If
            End While
            drC.Close()

            Dim cmdD As OleDbCommand
            cmdD = BddTimbres.CreateCommand()
            If Not Choix_Pays = a.f.뀫() Then
                cmdD.CommandText = a.f.꿢뀵() + GetStringSQL(Choix_Pays) + a.f.꿐꿗()
            End If
            If Not Choix_Lot = a.f.뀫() Then
                cmdD.CommandText = a.f.꿐꿣() + GetStringSQL(Choix_Lot) + a.f.꿐뀚()
            End If
            Dim drD As OleDbDataReader
            drD = cmdD.ExecuteReader()
            꿣().Items.Clear()
            While drD.Read()
                If Not IsDBNull(drD.GetValue(0)) And 꿣().Items.IndexOf(drD.GetValue(0)) = -1 Then
                    꿣().Items.Add(drD.GetValue(0))
                End If
            End While
            drD.Close()

            Dim cmdPays As OleDbCommand
            cmdPays = BddTimbres.CreateCommand()
            cmdPays.CommandText = a.f.꿐꿑()
            Dim drPays As OleDbDataReader
            drPays = cmdPays.ExecuteReader()
            뀩뀣().Items.Clear()
            While drPays.Read()
                If Not IsDBNull(drPays.GetValue(0)) And 뀩뀣().Items.IndexOf(drPays.GetValue(0)) = -1 Then
                    뀩뀣().Items.Add(drPays.GetValue(0))
                End If
            End While
            ' The chosen country is added if the query did not return it, so it always appears in
            ' 뀩뀣().
            If Not Choix_Pays = a.f.뀫() Then
                If 뀩뀣().Items.IndexOf(Choix_Pays) = -1 Then
                    뀩뀣().Items.Add(Choix_Pays)
                End If
            End If
            drPays.Close()
            뀩뀣().Text = a.f.꿌뀇() : 꿒꿍().Text = a.f.꿐뀪() : 뀩꿲().Text = a.f.꿐뀪()
        End If
    End Sub
    Private Sub Pays_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If 뀀뀯().Checked = True Then
            꿒().Width = 240 : 꿤().Width = 155 : 꿇().Width = 155
        End If
        뀩꿋().Text = 뀀뀫().GetToolTip(꿒()).Replace(a.f.꿐뀮(), a.f.뀫())
        ' Or evaluates all four counts. 꿍꿯() runs if any of the four lists has a selection.
        If 뀩().SelectedItems.Count <> 0 Or 뀩뀍().SelectedItems.Count <> 0 Or 뀩꿠().SelectedItems.Count <> 0 Or 뀩꿞().SelectedItems.Count <> 0 Then : 꿍꿯() : End If
    End Sub
    Private Sub Selection_Reinitialiser(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosed, FtpClient.DownloadFileCompleted
        Dim source As Object = sender
        ' CallByName reads the property named by a.f.꿐뀫() through late binding, because sender can
        ' be the form or FtpClient. The reset is skipped when that value is a.f.꿍뀭() and 꿒() has
        ' no selection, or when it is a.f.꿍꿒() and 꿤() has no selection.
        If Not ((CallByName(source, a.f.꿐뀫(), CallType.Get) = a.f.꿍뀭()) And 꿒().SelectedIndices.Count = 0) Then
            If Not ((CallByName(source, a.f.꿐뀫(), CallType.Get) = a.f.꿍꿒()) And 꿤().SelectedIndices.Count = 0) Then
                Catal_Collec = 0 : 꿍뀄()
            End If
        End If
    End Sub
#End Region
#Region " Sélection par lot puis timbre "

    Private Sub Reference_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        뀭뀚 = False
        뀭꿑 = 0

        ' The whole refresh is skipped while 꿍끀 is True.
        If 꿍끀 = False Then

            Choix_Pays = 꿒().SelectedItem : Choix_Lot = 꿤().SelectedItem
            zx = 꿇().SelectedItem : zw = 꿇().SelectedIndex : Choix_Référence = a.f.뀫()
            꿇뀝().Enabled = False : 뀩꿗().BackColor = Color.WhiteSmoke
            If Not zx = a.f.뀫() Then
                뀩뀣().Enabled = True

            End If

            If Not zx = a.f.뀫() Then

                Dim cmdTimbres As OleDbCommand
                cmdTimbres = BddTimbres.CreateCommand()
                If Not Choix_Pays = a.f.뀫() And Choix_Lot = a.f.뀫() Then
                    cmdTimbres.CommandText = a.f.꿐끃() + GetStringSQL(Choix_Pays) + a.f.꿐꿋() + GetStringSQL(zx) + a.f.꿐뀷()
                End If
                ' A set lot takes priority. The country query is used only when no lot is chosen.
                If Not Choix_Lot = a.f.뀫() Then
                    cmdTimbres.CommandText = a.f.꿐뀝() + GetStringSQL(Choix_Lot) + a.f.꿐꿋() + GetStringSQL(zx) + a.f.꿐뀷()
                End If

                Dim drTimbres As OleDbDataReader
                drTimbres = cmdTimbres.ExecuteReader()

                뀩().Items.Clear() : 뀩꿊().Items.Clear() : 뀩뀍().Items.Clear() : 뀩끁().Items.Clear() : 뀩꿠().Items.Clear() : 뀩뀗().Items.Clear() : 뀩꿞().Items.Clear() : 뀩꿡().Items.Clear()
                ' Each array shrinks to one slot. Every fill writes at the current count and then
                ' grows the array by one, so an array always holds count + 1 elements. For
                ' example, after 3 rows nbTous is 3 and 뀭꿛 spans 0 to 3.
                ReDim Preserve 뀭꿛(0) : ReDim Preserve 뀭꿤(0) : ReDim Preserve 뀭뀔(0) : ReDim Preserve 뀭뀄(0)
                Dim nbTous, nbDispo, nbTypeB, nbTypeA As Integer
                Dim numero As Object
                Dim typeValeur As String
                nbTous = 0 : nbDispo = 0 : nbTypeB = 0 : nbTypeA = 0
                While drTimbres.Read()
                    ' GetString needs column 0 to hold text. Column 1 of the same row goes into
                    ' the parallel array, so list index i and array index i describe one stamp.
                    numero = drTimbres.GetString(0)
                    typeValeur = drTimbres.GetValue(3).ToString()
                    ' With a lot chosen, every row enters the full list. Without one, only rows
                    ' whose type equals a.f.뀫() enter it.
                    If typeValeur = a.f.뀫() Or Not Choix_Lot = a.f.뀫() Then
                        뀩().Items.Add(numero)
                        뀭꿛(nbTous) = drTimbres.GetValue(1)
                        뀩꿊().Items.Add(뀭꿛(nbTous))
                        nbTous = nbTous + 1
                        ReDim Preserve 뀭꿛(nbTous)
                    End If
                    ' Val reads only a leading number: "3 x" gives 3, and non-numeric text gives
                    ' 0, which leaves the row out.
                    If InStr(typeValeur, a.f.꿐뀇()) = 0 And Val(drTimbres.GetValue(2)) > 0 Then

                        If Choix_Lot = a.f.뀫() And typeValeur = a.f.뀫() Then
                            뀩뀍().Items.Add(drTimbres.GetString(0))
                            뀭꿤(nbDispo) = drTimbres.GetValue(1)
                            뀩끁().Items.Add(뀭꿤(nbDispo))
                            nbDispo = nbDispo + 1
                            ReDim Preserve 뀭꿤(nbDispo)
                        End If

                        ' This branch and the one above exclude each other, so a row is added at
                        ' most once to 뀩뀍().
                        If Not Choix_Lot = a.f.뀫() And Not typeValeur = a.f.뀫() Then
                            뀩뀍().Items.Add(drTimbres.GetString(0))
                            뀭꿤(nbDispo) = drTimbres.GetValue(1)
                            뀩끁().Items.Add(뀭꿤(nbDispo))
                            nbDispo = nbDispo + 1
                            ReDim Preserve 뀭꿤(nbDispo)
                        End If

                    End If

                    ' Matching is exact, so a row can be in the full list and also in one of the
                    ' two type lists.
                    If typeValeur = a.f.꿐꿮() Then

                        뀩꿞().Items.Add(numero)
                        뀭뀄(nbTypeA) = drTimbres.GetValue(1)
                        뀩꿡().Items.Add(뀭뀄(nbTypeA))
                        nbTypeA = nbTypeA + 1
                        ReDim Preserve 뀭뀄(nbTypeA)
                    End If

                    If typeValeur = a.f.꿐꿝() Then

                        뀩꿠().Items.Add(numero)
                        뀭뀔(nbTypeB) = drTimbres.GetValue(1)
                        뀩뀗().Items.Add(뀭뀔(nbTypeB))
                        nbTypeB = nbTypeB + 1
                        ReDim Preserve 뀭뀔(nbTypeB)
                    End If
                End While
                If Not 뀩().Items.Count = 0 Then
                    If 뀩().Items.Count = 1 Then
                        꿒꿍().Text = a.f.꿐뀿()
                    End If
                    If 뀩().Items.Count > 1 Then
                        꿒꿍().Text = 뀩().Items.Count & a.f.꿐뀞()
                    End If
                Else
                    꿒꿍().Text = a.f.뀶()
                End If
                ' 뀭꿿 decides which count goes into 뀩꿲(). The country handler sets it to a.f.꿒꿋().
                If 뀭꿿 = a.f.꿒꿋() Then : 뀩꿲().Text = 뀩뀍().Items.Count & a.f.꿐꿟() : End If
                If 뀭꿿 = a.f.꿒뀒() Then : 뀩꿲().Text = 뀩꿠().Items.Count & a.f.꿐꿴() : End If
                If 뀭꿿 = a.f.뀓() Then : 뀩꿲().Text = 뀩꿞().Items.Count & a.f.꿐끀() : End If
                뀄().Text = Choix_Pays : 꿪().Text = Choix_Lot : 뀔().Text = Str(뀩().Items.Count)
                뀓().Text = zx
                drTimbres.Close()
                꿬(False, True, True)
                뀩뀣().Text = a.f.꿌뀇()
                뀭뀚 = False

            End If

        End If
    End Sub
    Private Sub Reference_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The widths change only while 뀀뀯() is checked. Otherwise the current widths stay.
        If 뀀뀯().Checked = True Then
            꿒().Width = 155
            꿤().Width = 155
            꿇().Width = 240
        End If
        뀩꿋().Text = 뀀뀫().GetToolTip(꿇()).Replace(a.f.꿐뀮(), a.f.뀫())
        If 뀩().SelectedItems.Count <> 0 Or 뀩뀍().SelectedItems.Count <> 0 Or 뀩꿠().SelectedItems.Count <> 0 Or 뀩꿞().SelectedItems.Count <> 0 Then : 꿍꿯() : End If
    End Sub
#End Region

End Class
