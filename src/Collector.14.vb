' Fills a chain of list boxes from OleDb queries on BddTimbres. Choosing an entry in Liste_Pays
' loads Liste_Années and four lists of distinct values. Choosing an entry in Liste_Années then
' sorts the matching rows into Liste_Timbres, Liste_Timbres2, ListBox_Dispoliste and
' ListBox_Mancoliste, and each of these is kept parallel to a key list box and a key array. Each
' query's text is built from a.f string pieces around a selection passed through GetStringSQL, and
' each reader is closed before the next command runs. The year handler reads the display mode 뀭꿿
' that the country handler sets, while the click handlers resize the lists, copy tooltip text into
' an info label and reset selections.
Imports System.Data.OleDb
Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the country chosen in the last Pays_SelectedIndexChanged call, or -1 when
    ''' Liste_Pays has no selection.
    ''' </summary>
    Dim zr As Integer
    ''' <summary>
    ''' Index of the Liste_Années entry taken by the last Reference_SelectedIndexChanged call that
    ''' got past the 꿍끀 check.
    ''' </summary>
    Dim zw As Integer

    ''' <summary>
    ''' While True, Reference_SelectedIndexChanged returns at once, so Liste_Années can change
    ''' without the entry lists being reloaded.
    ''' </summary>
    Dim 꿍끀 As Boolean
    ''' <summary>
    ''' Keys from column 1 for Liste_Timbres, in the same order as ListBox_Clés_Timbres; the array
    ''' always holds one slot more than the entries written.
    ''' </summary>
    Dim 뀭꿛 As Object()
    ''' <summary>
    ''' Keys for Liste_Timbres2, parallel to ListBox_Clés_Collection.
    ''' </summary>
    Dim 뀭꿤 As Object()
    ''' <summary>
    ''' Keys for ListBox_Mancoliste, parallel to ListBox_Clés_Mancoliste.
    ''' </summary>
    Dim 뀭뀔 As Object()
    ''' <summary>
    ''' Keys for ListBox_Dispoliste, parallel to ListBox_Clés_Dispoliste.
    ''' </summary>
    Dim 뀭뀄 As Object()
    ''' <summary>
    ''' Display mode set by the country handler; the year handler uses it to choose which count goes
    ''' into Total_Timbre.
    ''' </summary>
    Dim 뀭꿿 As String
    ''' <summary>
    ''' This flag and 뀭꿑 are reset at the start of both selection handlers.
    ''' </summary>
    Dim 뀭뀚 As Boolean
    Dim 뀭꿑 As Integer

#Region " Sélection par pays puis lot par timbre "

    Private Sub Pays_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        뀭뀚 = False
        뀭꿑 = 0

        Choix_Pays = Liste_Pays.SelectedItem
        zr = Liste_Pays.SelectedIndex

        ' Initialise_Controles runs before the test below, so a selection equal to a.f.뀫() still
        ' resets the controls but loads nothing.
        Initialise_Controles()

        If Not Choix_Pays = a.f.뀫() Then

            ' With Choix_Lot cleared here, the lot branches of the four queries below are skipped
            ' and the country text is used.
            Choix_Lot = a.f.뀫()
            Liste_Lots_Thèmes.ClearSelected()
            뀭꿿 = a.f.꿒꿋()
            Changer_Type_Affichage(a.f.꿒꿋())
            ComboBox_Pays.Text = Choix_Pays
            ComboBox_Lots.Text = a.f.뀫()

            Dim cmdRef As OleDbCommand
            cmdRef = BddTimbres.CreateCommand()
            ' The first column of each row becomes an entry of Liste_Années in reader order, with
            ' no duplicate check.
            cmdRef.CommandText = a.f.꿐뀰() + GetStringSQL(Choix_Pays) + a.f.꿐뀻()
            Dim drRef As OleDbDataReader
            drRef = cmdRef.ExecuteReader()
            ' The lists that depend on the earlier choice are emptied so entries from a previous
            ' country do not remain.
            Liste_Années.Items.Clear() : Liste_Timbres.Items.Clear() : Liste_Timbres2.Items.Clear() : ListBox_Mancoliste.Items.Clear() : ListBox_Dispoliste.Items.Clear()
            While drRef.Read()
                Liste_Années.Items.Add(drRef.GetValue(0))
            End While
            ' No rows sets both Nombre_Lot and Nombre_Timbre. One row uses the single text. Three rows give "3"
            ' followed by a.f.꿐뀤().
            If Not Liste_Années.Items.Count = 0 Then
                If Liste_Années.Items.Count = 1 Then
                    Nombre_Lot.Text = a.f.꿐뀘()
                End If
                If Liste_Années.Items.Count > 1 Then
                    Nombre_Lot.Text = Liste_Années.Items.Count & a.f.꿐뀤()
                End If
            Else
                Nombre_Lot.Text = a.f.뀐()
                Nombre_Timbre.Text = a.f.뀶()
            End If

            ' Str puts a leading space before a non-negative number, so 12 entries give " 12".
            TextBox_Nb_Années.Text = Str(Liste_Années.Items.Count)
            ' Each reader is closed before the next ExecuteReader, because an OleDbConnection
            ' serves only one open reader at a time.
            drRef.Close()

            ' The country step passes True, True, False; the year step passes False, True, True.
            ActiverPagesEtapes(True, True, False)

            historiquePays.Enabled = False
            Historique_Filtre.Enabled = False
            Cadre_Historique.BackColor = Color.WhiteSmoke

            Dim cmdA As OleDbCommand
            cmdA = BddTimbres.CreateCommand()
            ' If both conditions held, the second assignment would replace the first, so lot text
            ' takes priority over country text.
            If Not Choix_Pays = a.f.뀫() Then
                cmdA.CommandText = a.f.꿢뀼() + GetStringSQL(Choix_Pays) + a.f.꿐뀍()
            End If
            If Not Choix_Lot = a.f.뀫() Then
                cmdA.CommandText = a.f.꿐뀂() + GetStringSQL(Choix_Lot) + a.f.꿐뀧()
            End If
            Dim drA As OleDbDataReader
            drA = cmdA.ExecuteReader()
            Lots_Pays.Items.Clear()
            While drA.Read()
                ' Only the first column is kept, nulls are skipped, and IndexOf keeps each value
                ' once: rows A, A, null, B give two items.
                If Not IsDBNull(drA.GetValue(0)) And Lots_Pays.Items.IndexOf(drA.GetValue(0)) = -1 Then
                    Lots_Pays.Items.Add(drA.GetValue(0))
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
            Lot_Desc.Items.Clear()
            While drB.Read()
                If Not IsDBNull(drB.GetValue(0)) And Lot_Desc.Items.IndexOf(drB.GetValue(0)) = -1 Then
                    Lot_Desc.Items.Add(drB.GetValue(0))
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
            Dates.Items.Clear()
            While drC.Read()
                If Not IsDBNull(drC.GetValue(0)) And Dates.Items.IndexOf(drC.GetValue(0)) = -1 Then
                    Dates.Items.Add(drC.GetValue(0))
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
            codeLot.Items.Clear()
            While drD.Read()
                If Not IsDBNull(drD.GetValue(0)) And codeLot.Items.IndexOf(drD.GetValue(0)) = -1 Then
                    codeLot.Items.Add(drD.GetValue(0))
                End If
            End While
            drD.Close()

            Dim cmdPays As OleDbCommand
            cmdPays = BddTimbres.CreateCommand()
            ' This query has no selection part, so historiquePays lists values for every country.
            cmdPays.CommandText = a.f.꿐꿑()
            Dim drPays As OleDbDataReader
            drPays = cmdPays.ExecuteReader()
            historiquePays.Items.Clear()
            While drPays.Read()
                If Not IsDBNull(drPays.GetValue(0)) And historiquePays.Items.IndexOf(drPays.GetValue(0)) = -1 Then
                    historiquePays.Items.Add(drPays.GetValue(0))
                End If
            End While
            ' The chosen country is added if the query did not return it, so it always appears in
            ' historiquePays.
            If Not Choix_Pays = a.f.뀫() Then
                If historiquePays.Items.IndexOf(Choix_Pays) = -1 Then
                    historiquePays.Items.Add(Choix_Pays)
                End If
            End If
            drPays.Close()
            ' Nombre_Timbre and Total_Timbre both show the same a.f.꿐뀪() text until an entry is
            ' chosen in Liste_Années.
            historiquePays.Text = a.f.꿌뀇() : Nombre_Timbre.Text = a.f.꿐뀪() : Total_Timbre.Text = a.f.꿐뀪()
        End If
    End Sub
    Private Sub Pays_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Pays.Click
        If CheckBlocage.Checked = True Then
            ' This widens the country list and narrows the other two; Reference_Click does the
            ' reverse for Liste_Années.
            Liste_Pays.Width = 240 : Liste_Lots_Thèmes.Width = 155 : Liste_Années.Width = 155
        End If
        ' The label shows Liste_Pays's tooltip text with every a.f.꿐뀮() replaced by a.f.뀫().
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(Liste_Pays).Replace(a.f.꿐뀮(), a.f.뀫())
        ' Or evaluates all four counts. ReSet_choix_theme_pays_mat() runs if any of the four lists
        ' has a selection.
        If Liste_Timbres.SelectedItems.Count <> 0 Or Liste_Timbres2.SelectedItems.Count <> 0 Or ListBox_Mancoliste.SelectedItems.Count <> 0 Or ListBox_Dispoliste.SelectedItems.Count <> 0 Then : ReSet_choix_theme_pays_mat() : End If
    End Sub
    Private Sub Selection_Reinitialiser(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Pays.Click, Liste_Lots_Thèmes.Click
        Dim source As Object = sender
        ' CallByName reads the property named by a.f.꿐뀫() through late binding, because sender is
        ' typed Object (Liste_Pays or Liste_Lots_Thèmes). The reset is skipped when that value is
        ' a.f.꿍뀭() and Liste_Pays has no selection, or when it is a.f.꿍꿒() and Liste_Lots_Thèmes
        ' has no selection.
        If Not ((CallByName(source, a.f.꿐뀫(), CallType.Get) = a.f.꿍뀭()) And Liste_Pays.SelectedIndices.Count = 0) Then
            If Not ((CallByName(source, a.f.꿐뀫(), CallType.Get) = a.f.꿍꿒()) And Liste_Lots_Thèmes.SelectedIndices.Count = 0) Then
                ' Each click that passes both checks sets Catal_Collec back to 0 and switches the
                ' display to "Standard".
                Catal_Collec = 0 : Changer_Type_Affichage("Standard")
            End If
        End If
    End Sub
#End Region
#Region " Sélection par lot puis timbre "

    Private Sub Reference_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Années.SelectedIndexChanged

        뀭뀚 = False
        뀭꿑 = 0

        If 꿍끀 = False Then

            Choix_Pays = Liste_Pays.SelectedItem : Choix_Lot = Liste_Lots_Thèmes.SelectedItem
            ' Choix_Référence is cleared so that a reference chosen under the previous entry does
            ' not carry over.
            zx = Liste_Années.SelectedItem : zw = Liste_Années.SelectedIndex : Choix_Référence = a.f.뀫()
            Historique_Filtre.Enabled = False : Cadre_Historique.BackColor = Color.WhiteSmoke
            If Not zx = a.f.뀫() Then
                historiquePays.Enabled = True

            End If

            If Not zx = a.f.뀫() Then

                Dim cmdTimbres As OleDbCommand
                cmdTimbres = BddTimbres.CreateCommand()
                ' Country text is used only when no lot is chosen; when a lot is chosen, the next
                ' If sets the command text instead.
                If Not Choix_Pays = a.f.뀫() And Choix_Lot = a.f.뀫() Then
                    cmdTimbres.CommandText = a.f.꿐끃() + GetStringSQL(Choix_Pays) + a.f.꿐꿋() + GetStringSQL(zx) + a.f.꿐뀷()
                End If
                If Not Choix_Lot = a.f.뀫() Then
                    cmdTimbres.CommandText = a.f.꿐뀝() + GetStringSQL(Choix_Lot) + a.f.꿐꿋() + GetStringSQL(zx) + a.f.꿐뀷()
                End If

                Dim drTimbres As OleDbDataReader
                drTimbres = cmdTimbres.ExecuteReader()

                Liste_Timbres.Items.Clear() : ListBox_Clés_Timbres.Items.Clear() : Liste_Timbres2.Items.Clear() : ListBox_Clés_Collection.Items.Clear() : ListBox_Mancoliste.Items.Clear() : ListBox_Clés_Mancoliste.Items.Clear() : ListBox_Dispoliste.Items.Clear() : ListBox_Clés_Dispoliste.Items.Clear()
                ' ReDim Preserve to (0) leaves one slot, index 0, which keeps its old value until
                ' the first matching row overwrites it.
                ReDim Preserve 뀭꿛(0) : ReDim Preserve 뀭꿤(0) : ReDim Preserve 뀭뀔(0) : ReDim Preserve 뀭뀄(0)
                Dim nbTous, nbDispo, nbTypeB, nbTypeA As Integer
                Dim numero As Object
                Dim typeValeur As String
                nbTous = 0 : nbDispo = 0 : nbTypeB = 0 : nbTypeA = 0
                While drTimbres.Read()
                    ' Column 0 is the entry shown, column 1 its key, column 2 a quantity and
                    ' column 3 a type value that routes the row.
                    numero = drTimbres.GetString(0)
                    typeValeur = drTimbres.GetValue(3).ToString()
                    ' In lot mode every row enters Liste_Timbres; in country mode only rows whose
                    ' type value equals a.f.뀫() do.
                    If typeValeur = a.f.뀫() Or Not Choix_Lot = a.f.뀫() Then
                        Liste_Timbres.Items.Add(numero)
                        뀭꿛(nbTous) = drTimbres.GetValue(1)
                        ListBox_Clés_Timbres.Items.Add(뀭꿛(nbTous))
                        nbTous = nbTous + 1
                        ' Growing the array after each write keeps index nbTous valid for the next
                        ' row: after two rows nbTous is 2 and the slots run from 0 to 2.
                        ReDim Preserve 뀭꿛(nbTous)
                    End If
                    ' Val reads only a leading number: "3 x" gives 3, and non-numeric text or a
                    ' null quantity gives 0, which leaves the row out.
                    If InStr(typeValeur, a.f.꿐뀇()) = 0 And Val(drTimbres.GetValue(2).ToString) > 0 Then

                        ' In country mode only rows with type value a.f.뀫() qualify; in lot mode
                        ' only rows with another type value do.
                        If Choix_Lot = a.f.뀫() And typeValeur = a.f.뀫() Then
                            Liste_Timbres2.Items.Add(drTimbres.GetString(0))
                            뀭꿤(nbDispo) = drTimbres.GetValue(1)
                            ListBox_Clés_Collection.Items.Add(뀭꿤(nbDispo))
                            nbDispo = nbDispo + 1
                            ReDim Preserve 뀭꿤(nbDispo)
                        End If

                        ' This branch and the one above exclude each other, so a row is added at
                        ' most once to Liste_Timbres2.
                        If Not Choix_Lot = a.f.뀫() And Not typeValeur = a.f.뀫() Then
                            Liste_Timbres2.Items.Add(drTimbres.GetString(0))
                            뀭꿤(nbDispo) = drTimbres.GetValue(1)
                            ListBox_Clés_Collection.Items.Add(뀭꿤(nbDispo))
                            nbDispo = nbDispo + 1
                            ReDim Preserve 뀭꿤(nbDispo)
                        End If

                    End If

                    ' These two tests are independent of the ones above, so one row can appear in
                    ' Liste_Timbres, Liste_Timbres2 and one of these lists at the same time.
                    If typeValeur = a.f.꿐꿮() Then

                        ListBox_Dispoliste.Items.Add(numero)
                        뀭뀄(nbTypeA) = drTimbres.GetValue(1)
                        ListBox_Clés_Dispoliste.Items.Add(뀭뀄(nbTypeA))
                        nbTypeA = nbTypeA + 1
                        ReDim Preserve 뀭뀄(nbTypeA)
                    End If

                    If typeValeur = a.f.꿐꿝() Then

                        ListBox_Mancoliste.Items.Add(numero)
                        뀭뀔(nbTypeB) = drTimbres.GetValue(1)
                        ListBox_Clés_Mancoliste.Items.Add(뀭뀔(nbTypeB))
                        nbTypeB = nbTypeB + 1
                        ReDim Preserve 뀭뀔(nbTypeB)
                    End If
                End While
                If Not Liste_Timbres.Items.Count = 0 Then
                    If Liste_Timbres.Items.Count = 1 Then
                        Nombre_Timbre.Text = a.f.꿐뀿()
                    End If
                    If Liste_Timbres.Items.Count > 1 Then
                        ' Four entries give "4" followed by a.f.꿐뀞().
                        Nombre_Timbre.Text = Liste_Timbres.Items.Count & a.f.꿐뀞()
                    End If
                Else
                    Nombre_Timbre.Text = a.f.뀶()
                End If
                ' 뀭꿿 decides which count goes into Total_Timbre. The country handler sets it to a.f.꿒꿋().
                If 뀭꿿 = a.f.꿒꿋() Then : Total_Timbre.Text = Liste_Timbres2.Items.Count & a.f.꿐꿟() : End If
                ' When 뀭꿿 matches none of the three values, Total_Timbre keeps its previous text.
                If 뀭꿿 = a.f.꿒뀒() Then : Total_Timbre.Text = ListBox_Mancoliste.Items.Count & a.f.꿐꿴() : End If
                If 뀭꿿 = a.f.뀓() Then : Total_Timbre.Text = ListBox_Dispoliste.Items.Count & a.f.꿐끀() : End If
                ComboBox_Pays.Text = Choix_Pays : ComboBox_Lots.Text = Choix_Lot : TextBox_Nb_Timbres.Text = Str(Liste_Timbres.Items.Count)
                TextBox_Année.Text = zx
                drTimbres.Close()
                ' The first step is switched off and the third is switched on now that the entry
                ' lists are filled.
                ActiverPagesEtapes(False, True, True)
                historiquePays.Text = a.f.꿌뀇()
                뀭뀚 = False

            End If

        End If
    End Sub
    ''' <summary>
    ''' This mirrors Pays_Click for Liste_Années: it widens this list, takes the label text from its
    ''' tooltip and resets the choices if any entry list has a selection.
    ''' </summary>
    Private Sub Reference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Années.Click

        ' The widths change only while CheckBlocage is checked. Otherwise the current widths stay.
        If CheckBlocage.Checked = True Then
            Liste_Pays.Width = 155
            Liste_Lots_Thèmes.Width = 155
            Liste_Années.Width = 240
        End If
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(Liste_Années).Replace(a.f.꿐뀮(), a.f.뀫())
        If Liste_Timbres.SelectedItems.Count <> 0 Or Liste_Timbres2.SelectedItems.Count <> 0 Or ListBox_Mancoliste.SelectedItems.Count <> 0 Or ListBox_Dispoliste.SelectedItems.Count <> 0 Then : ReSet_choix_theme_pays_mat() : End If
    End Sub
#End Region

End Class
