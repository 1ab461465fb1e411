' Saving stamp collection edits to an OleDb database, for the Collector form, and working out the
' price-to-catalogue percentages shown beside the price boxes. Every save goes through the shared
' connection BddTimbres, command RequeteBddTimbres and transaction ConnectBddTimbres. Each save
' wraps BddTimbres in a Using block, which disposes it, so afterwards a new connection is built
' from Trad.StockCar(37) and opened; that reopen must come before the list and grid refreshes that
' follow. The Nom_Dico_Val code string is padded to ten characters when it has five or fewer, and
' then only positions 1 and 6 are rewritten.
Imports System.Collections.Specialized.StringCollection
Imports System.Diagnostics.Process
Imports System.Data.OleDb
Imports System.Security.Cryptography

Imports System.ComponentModel

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop.Excel.XlVAlign
Imports Microsoft.Office.Interop.Excel.XlColumnDataType
Imports Microsoft.Office.Interop.Excel.XlClipboardFormat

Imports System.Runtime.InteropServices.Marshal

Imports Microsoft.VisualBasic
Imports Timbres

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private Pays_Select_list As String
    Private Ancienval As String
    ''' <summary>
    ''' Set True by the batch update and by both validation buttons; no code here sets it back to
    ''' False.
    ''' </summary>
    Private BEtape_Index_Par_Pays As Boolean
    Private BEtape_Reselection_Specimen As Boolean
    ''' <summary>
    ''' Raised only around Liste_Années.ClearSelected inside the batch update's per-specimen loop.
    ''' </summary>
    Private BEtape_analyse_liste_chiffres_terminée_par_dernier_trempage As Boolean
    ''' <summary>
    ''' True while the batch update runs; each validation button sets it to False before saving.
    ''' </summary>
    Private Modification_Enregistrement As Boolean
    ''' <summary>
    ''' Compared with Liste_Timbres.BackColor after a Collection save to decide whether the list is
    ''' reloaded even though EX is not 0.
    ''' </summary>
    Private ReadOnly CouleurFondRadioBouton As Color
    ''' <summary>
    ''' Chooses which group of price, count and percentage controls the Leave handler recalculates.
    ''' </summary>
    Private Nom_Colonne_En_Cours As String
    ''' <summary>
    ''' Cleared once a Collection entry has been saved.
    ''' </summary>
    Private Modification_Specimen As Boolean

    ''' <summary>
    ''' For each selected Liste_Années entry in turn, sets position 6 of Nom_Dico_Val to "0" for
    ''' every lot listed in Liste_Timbres, or tries an insert where no matching Timbres row exists;
    ''' then it restores the original selection and refreshes.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal e As Object, ByVal o As System.EventArgs)

        Dim NTimbre As Integer

        Label_ListeTimbresInfoOrigine.Text = "Modification des lignes"
        Me.Cursor = Cursors.WaitCursor

        Modification_Enregistrement = True

        BEtape_Index_Par_Pays = True

        Dim IndexPays = Choix_Pays

        ' Selected indices are copied before the loop because ClearSelected below empties
        ' SelectedIndices; with no selection NbSelection is -1 and the loop is skipped.
        Dim NbSelection = Liste_Années.SelectedItems.Count - 1
        Dim iReverse(NbSelection) As Integer
        Liste_Années.SelectedIndices.CopyTo(iReverse, 0)

        For j As Integer = 0 To NbSelection

            BEtape_analyse_liste_chiffres_terminée_par_dernier_trempage = True
            Liste_Années.ClearSelected()
            BEtape_analyse_liste_chiffres_terminée_par_dernier_trempage = False
            ' Selecting one index at a time means Liste_Timbres and ListBox_Clés_Timbres are read
            ' while exactly one Liste_Années entry is selected.
            Liste_Années.SelectedIndex = iReverse(j)

            ' With an empty Liste_Timbres, n_NLot is -1, the arrays are empty and the lot loops do
            ' nothing, so only an empty transaction is committed.
            Dim n_NLot = Liste_Timbres.Items.Count - 1
            Dim NLot(n_NLot), tempo_NLot(n_NLot) As Object
            Dim toto(n_NLot) As Integer

            Liste_Timbres.Items.CopyTo(tempo_NLot, 0)
            For i As Integer = 0 To n_NLot
                toto(i) = i
            Next
            For i As Integer = 0 To n_NLot
                ' NLot is read from ListBox_Clés_Timbres at the same positions as tempo_NLot from
                ' Liste_Timbres, so both lists must be parallel and the temp list at least as long.
                NLot(i) = ListBox_Clés_Timbres.Items(toto(i))
            Next

            ' End Using disposes BddTimbres even after the Close inside the Try, which is why a
            ' new connection is opened after the block.
            Using BddTimbres

                Try

                    ' One transaction per specimen: if any lot fails, the connection is closed
                    ' without Commit and the error shown, so that specimen's changes are not
                    ' committed while earlier specimens stay saved.
                    ConnectBddTimbres = BddTimbres.BeginTransaction()

                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    For i As Integer = 0 To n_NLot

                        RequeteBddTimbres.Parameters.Clear()
                        RequeteBddTimbres.CommandText = "SELECT * FROM Lots WHERE N_Lot= ?"
                        RequeteBddTimbres.Parameters.AddWithValue("?", NLot(i))

                        ' Read's result is not checked, so a lot key with no Lots row makes
                        ' GetValue throw; that lands in the Catch and the specimen's transaction
                        ' is left uncommitted.
                        Dim Read_Lot = RequeteBddTimbres.ExecuteReader
                        Read_Lot.Read()

                        ' The first two columns of the Lots row are read as Integers; only the
                        ' second (Access_Nominal_Lot) decides what happens when no Timbres row
                        ' matches.
                        Dim Access_Pays_Lot As Integer = Read_Lot.GetValue(0)
                        Dim Access_Nominal_Lot As Integer = Read_Lot.GetValue(1)

                        Read_Lot.Close()

                        RequeteBddTimbres.Parameters.Clear()
                        ' The Timbres row must match the chosen country, the Liste_Años text
                        ' currently selected and the lot label shown in Liste_Timbres.
                        RequeteBddTimbres.CommandText = "SELECT * FROM Timbres WHERE N_Pays= ? AND Val = ? AND N_Lot = ?"
                        RequeteBddTimbres.Parameters.AddWithValue("?", IndexPays)
                        RequeteBddTimbres.Parameters.AddWithValue("?", Liste_Années.SelectedItem)
                        RequeteBddTimbres.Parameters.AddWithValue("?", CStr(tempo_NLot(i)))

                        Dim lecture01 = RequeteBddTimbres.ExecuteReader
                        Dim TrouveTimbre As Boolean = False

                        lecture01.Read()

                        ' HasRows is true when the query returned at least one row; only the first
                        ' row's key is kept in NTimbre.
                        If lecture01.HasRows = True Then

                            TrouveTimbre = True
                            NTimbre = lecture01.GetValue(0)

                        End If

                        lecture01.Close()

                        If TrouveTimbre = False Then

                            ' When no Timbres row matches, only lots whose second column is 0 get
                            ' an insert; other lots are left alone.
                            If Access_Nominal_Lot = 0 Then

                                RequeteBddTimbres.Parameters.Clear()
                                RequeteBddTimbres.CommandText = "SELECT * FROM Lots WHERE N_Lot = ?"
                                RequeteBddTimbres.Parameters.AddWithValue("?", NLot(i))

                                Dim lecture02 = RequeteBddTimbres.ExecuteReader

                                lecture02.Read()

                                Dim Nominal = lecture02.GetValue(0).ToString

                                lecture02.Close()

                                ' Padding makes position 6 exist: "C1203" (length 5) becomes
                                ' "0000000000", and "ABCDEFG" becomes "ABCDE0G" after the Mid
                                ' statement.
                                If Nominal.Length <= 5 Then

                                    Nominal = "0000000000"
                                End If

                                Mid(Nominal, 6, 1) = "0"

                                RequeteBddTimbres.Parameters.Clear()
                                RequeteBddTimbres.CommandText = "INSERT INTO Timbres(N_Pays,N_Lot,Val,Datage) VALUES (?,?"
                                RequeteBddTimbres.Parameters.AddWithValue("?", Nominal)
                                RequeteBddTimbres.Parameters.AddWithValue("?", NLot(i))

                                RequeteBddTimbres.ExecuteNonQuery()

                            End If
                        Else

                            RequeteBddTimbres.Parameters.Clear()
                            RequeteBddTimbres.CommandText = "SELECT Nom_Dico_Val FROM Timbres WHERE N_Timbre = ?"
                            RequeteBddTimbres.Parameters.AddWithValue("?", NTimbre)

                            Dim lecture03 = RequeteBddTimbres.ExecuteReader
                            lecture03.Read()

                            If lecture03.HasRows Then

                                Dim Valeur = lecture03.GetValue(0).ToString
                                lecture03.Close()

                                ' Same rule as for inserts, e.g. "C12345678" is stored back as
                                ' "C12340678".
                                If Valeur.Length <= 5 Then

                                    Valeur = "0000000000"
                                End If

                                Mid(Valeur, 6, 1) = "0"

                                RequeteBddTimbres.Parameters.Clear()
                                RequeteBddTimbres.CommandText = "UPDATE Timbres Set Nom_Dico_Val=? WHERE N_Timbre=?"
                                RequeteBddTimbres.Parameters.AddWithValue("?", Valeur)
                                RequeteBddTimbres.Parameters.AddWithValue("?", NTimbre)
                                RequeteBddTimbres.ExecuteNonQuery()

                            End If

                        End If

                    Next

                    RequeteBddTimbres.Parameters.Clear()
                    ' Commit comes only after every lot of the specimen has been processed.
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()

                Catch ex As Exception

                    RequeteBddTimbres.Parameters.Clear()
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)

                End Try

            End Using

            ' A new connection replaces the one disposed by Using, so the next specimen and the
            ' later refreshes have an open BddTimbres.
            BddTimbres = New OleDbConnection(Trad.StockCar(37))
            BddTimbres.Open()

        Next

        ' Chargement_Choix runs only when Liste_Lots_Thèmes contains no "0" item.
        If Liste_Lots_Thèmes.Items.IndexOf("0") = -1 Then
            Chargement_Choix()
        End If

        ' The original selection is applied again from last to first, with
        ' BEtape_Reselection_Specimen raised for the whole loop.
        Liste_Années.ClearSelected()
        BEtape_Reselection_Specimen = True

        For i = NbSelection To 0 Step -1

            Liste_Années.SelectedIndex = iReverse(i)

        Next

        BEtape_Reselection_Specimen = False

        ' Called with Nothing arguments purely to refresh the display for the restored selection.
        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves the price, counts, quality and set flag of the current Collection entry into the
    ''' Specimen row keyed by IdVignette.
    ''' </summary>
    Private Sub Button118_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Valider_Collection.Click

        If Liste_Timbres.SelectedItems.Count = 0 Then Exit Sub

        Modification_Enregistrement = False
        BEtape_Index_Par_Pays = True

        Dim x As String = TextBox_Valeur.Text
        ' Val only accepts "." as a decimal point, hence the Replace; the Double is then rounded
        ' into an Integer, so "2,5" gives 2 and "3,5" gives 4.
        Dim EC As Integer = Val(ComboBox_NbOblitere.Text.Replace(",", "."))
        Dim EX As Integer = Val(ComboBox_NbNeuf.Text.Replace(",", ".")) + EC
        Dim Nom_dico_val As String = TextBox_Qualité_Sauve.Text

        TextBox_Valeur_Sauve.Text = x

        If Nom_dico_val.Length <= 5 Then
            Nom_dico_val = "0000000000"
        End If

        ' Mid with length 1 writes only the first character of the quality index text, so index 3
        ' puts "3" at position 6 and "-2" is turned into "0".
        Mid(Nom_dico_val, 6, 1) = ComboBox_Qualité.SelectedIndex.ToString.Replace("-2", "0")

        Champ(2) = GetDoubleSQL(x)

        ' With no copies at all, the price is stored as 0 and the quality position is reset to
        ' "0".
        If EX = 0 Then
            Champ(2) = "0"
            Mid(Nom_dico_val, 6, 1) = "0"
        End If

        ' Position 1 holds "C" when the set box is ticked, otherwise "0".
        If CheckBox_Série.Checked Then
            Mid(Nom_dico_val, 1, 1) = "C"
        Else
            Mid(Nom_dico_val, 1, 1) = "0"
        End If

        Using BddTimbres

            Try

                ConnectBddTimbres = BddTimbres.BeginTransaction()

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                ' Values are written into the SQL text directly: Champ(2) from GetDoubleSQL, the
                ' code string through GetStringSQL, and the row picked by IdVignette.
                RequeteBddTimbres.CommandText = "UPDATE Specimen SET Emission = " & Champ(2) & ",EX = " & EX & ", EC=" & EC & ",Nom_Dico_Val=" & GetStringSQL(Nom_dico_val) & " WHERE N_Specimen= " & CStr(IdVignette)

                RequeteBddTimbres.ExecuteNonQuery()

                ConnectBddTimbres.Commit()

                BddTimbres.Close()

            Catch exc As Exception

                BddTimbres.Close()
                MsgBox(exc.Message, MsgBoxStyle.Exclamation)

            End Try

        End Using

        ' A fresh connection is opened because the Using block disposed the previous one.
        BddTimbres = New OleDbConnection(Trad.StockCar(37))
        BddTimbres.Open()

        ' The list is reloaded and the previous selected index y put back, so the user stays on
        ' the same line after the reload.
        If EX = 0 Or Liste_Timbres.BackColor = CouleurFondRadioBouton Then
            Dim y As Integer = Liste_Timbres.SelectedIndex

            Reference_SelectedIndexChanged(Nothing, Nothing)

            Liste_Timbres.SelectedIndex = y
            Couleur_Fond_TextBox("Liste_Timbres")

        End If

        ' e is the sender here, so e.Name is resolved at run time; Actualise_Grille receives the
        ' UPDATE text that was just run.
        Actualise_Grille(IdVignette, RequeteBddTimbres.CommandText, e.Name, 0, 0)

        Modification_Specimen = False

        DernierEvenementAction_ListBoxSpecimen()

    End Sub

    ''' <summary>
    ''' Texte_Temp2 keeps the previous TextBox16 text so Button147_Click can restore it; only one
    ''' level is kept, so each press overwrites it.
    ''' </summary>
    Private Sub Button83_Click(ByVal e As Object, ByVal o As System.EventArgs)

        ' The sender's Name picks the value written; any other sender leaves the text unchanged
        ' but still overwrites Texte_Temp2.
        Texte_Temp2 = TextBox16.Text

        If e.Name = "Button68" Then TextBox16.Text = "-2"
        If e.Name = "Button69" Then TextBox16.Text = "-1"
        If e.Name = "Button70" Then TextBox16.Text = "-3"
        If e.Name = "Button71" Then TextBox16.Text = "-4"

    End Sub

    ''' <summary>
    ''' Puts back the text saved by Button83_Click.
    ''' </summary>
    Private Sub Button147_Click(ByVal e As Object, ByVal o As System.EventArgs)
        TextBox16.Text = Texte_Temp2
    End Sub

    ''' <summary>
    ''' Enables or disables the three validation buttons of the grid's context menu before it opens.
    ''' </summary>
    Private Sub DataGridView2_Menu_Opening(ByVal e As Object, ByVal o As System.ComponentModel.CancelEventArgs) Handles Menu_Grille_Timbre.Opening

        Try

            ' Or does not short-circuit, so every operand is evaluated even when the grid is
            ' empty; an exception in any of them only disables Bouton_Valider_Mancoliste.
            If DataGrid_Listes.Rows.Count = 0 Or IsNothing(DataGrid_Listes.CurrentCell) Or ComboBox_Pays.SelectedIndex = -1 Then

                ' Bouton_Valider_Collection and Bouton_Valider_Dispoliste are only touched in the other
                ' branch, so here they keep whatever state they had.
                Bouton_Valider_Mancoliste.Enabled = False

            Else

                Bouton_Valider_Mancoliste.Enabled = True
                Bouton_Valider_Collection.Enabled = True
                Bouton_Valider_Dispoliste.Enabled = True

                ' InStr returns a position and Or combines the two bitwise, so the result is
                ' non-zero when either selected lot or country text contains "*".
                If (InStr(ComboBox_Lots.SelectedItem, "*") Or InStr(ComboBox_Pays.SelectedItem, "*")) Then

                    Bouton_Valider_Collection.Enabled = False
                    Bouton_Valider_Dispoliste.Enabled = False

                End If

            End If

        Catch ex As Exception

            Bouton_Valider_Mancoliste.Enabled = False

        End Try

    End Sub

    ''' <summary>
    ''' Runs when any of the three price boxes loses focus; the branch depends on
    ''' Nom_Colonne_En_Cours, not on which box raised the event.
    ''' </summary>
    Private Sub TextBox17_TextAlignChanged(ByVal e As Object, ByVal o As System.EventArgs) Handles TextBox_Valeur.Leave, TextBox_Valeur1.Leave, TextBox_Valeur2.Leave
        Dim Ex_Texte, Ec_Texte As Object
        Dim Ex_Val, Ec_Val As Double

        Select Case Nom_Colonne_En_Cours

            Case "Emission"

                ' Counts are shown with "," after this, and Val stops at the comma, so "2,5"
                ' counts as 2 in the sums below.
                ComboBox_NbNeuf2.Text = ComboBox_NbNeuf2.Text.Replace(".", ",")
                ComboBox_NbOblitere2.Text = ComboBox_NbOblitere2.Text.Replace(".", ",")

                If CheckBox_TauxDispo.Checked = True Then
                    Label_Pourcent_Dispoliste.Visible = False
                End If

                ' The price is shown again as currency with two decimals before it is read back as
                ' a Double.
                TextBox_Valeur2.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur2.Text), 2, TriState.UseDefault, TriState.True, TriState.True)

                Ex_Texte = Val(ComboBox_NbNeuf2.Text) + Val(ComboBox_NbOblitere2.Text)
                Ec_Texte = Val(ComboBox_NbOblitere2.Text)
                Ec_Val = 0
                Ex_Val = 0

                ' Ec_Val takes the TextBox_CoteNeuf value and Ex_Val the TextBox_CoteOblitere
                ' value; a "-" counts as 0.
                If TextBox_CoteNeuf.Text <> "-" Then Ec_Val = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
                If TextBox_CoteOblitere.Text <> "-" Then Ex_Val = GetDoubleMonnaie(TextBox_CoteOblitere.Text)

                ' The percentage is computed only when the catalogue base is non-zero, which
                ' avoids a division by zero; otherwise the label keeps its old text.
                If Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte <> 0 Then

                    If CheckBox_TauxDispo.Checked = False Then

                        Label_Pourcent_Dispoliste.Visible = True

                    End If

                    Dim Em As Double = TextBox_Valeur2.Text
                    Dim Pour_Emi As Double

                    ' Price as a percentage of catalogue value. Example: ComboBox_NbNeuf2 "3",
                    ' ComboBox_NbOblitere2 "2" give Ex_Texte 5 and Ec_Texte 2. With TextBox_CoteNeuf
                    ' 1,50 and TextBox_CoteOblitere 4,00 the base is 1,5*3 + 4*2 = 12,5, and a price of
                    ' 25 shows "(200%)".
                    Pour_Emi = 100 * Em / (Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte)
                    ' Int rounds down, so 199,6 % is shown as "(199%)".
                    Label_Pourcent_Dispoliste.Text = "(" & Int(Pour_Emi) & "%)"

                End If

            ' Same calculation for the Mancoliste controls, shown in Label_Pourcent_Mancoliste.
            Case "Valeur"

                ComboBox_NbNeuf1.Text = ComboBox_NbNeuf1.Text.Replace(".", ",")
                ComboBox_NbOblitere1.Text = ComboBox_NbOblitere1.Text.Replace(".", ",")

                If CheckBox_TauxManco.Checked = True Then
                    Label_Pourcent_Mancoliste.Visible = False
                End If

                TextBox_Valeur1.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur1.Text), 2, TriState.UseDefault, TriState.True, TriState.True)

                Ex_Texte = Val(ComboBox_NbNeuf1.Text) + Val(ComboBox_NbOblitere1.Text)
                Ec_Texte = Val(ComboBox_NbOblitere1.Text)
                Ec_Val = 0 : Ex_Val = 0

                If TextBox_CoteNeuf.Text <> "-" Then Ec_Val = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
                If TextBox_CoteOblitere.Text <> "-" Then Ex_Val = GetDoubleMonnaie(TextBox_CoteOblitere.Text)

                If Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte <> 0 Then

                    If CheckBox_TauxManco.Checked = False Then
                        Label_Pourcent_Mancoliste.Visible = True
                    End If

                    Dim Va As Double = TextBox_Valeur1.Text
                    Dim Pour_Val As Double

                    Pour_Val = 100 * Va / (Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte)
                    Label_Pourcent_Mancoliste.Text = "(" & Int(Pour_Val) & "%)"

                End If

            ' Same calculation for the Collection controls, with one extra hiding rule below.
            Case Else

                ComboBox_NbNeuf.Text = ComboBox_NbNeuf.Text.Replace(".", ",")
                ComboBox_NbOblitere.Text = ComboBox_NbOblitere.Text.Replace(".", ",")

                If CheckBox_TauxCollec.Checked = True Then
                    Label_Pourcent_Collection.Visible = False

                End If

                TextBox_Valeur.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur.Text), 2, TriState.UseDefault, TriState.True, TriState.True)

                Ex_Texte = Val(ComboBox_NbNeuf.Text) + Val(ComboBox_NbOblitere.Text)
                Ec_Texte = Val(ComboBox_NbOblitere.Text)
                Ec_Val = 0 : Ex_Val = 0

                If TextBox_CoteNeuf.Text <> "-" Then Ec_Val = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
                If TextBox_CoteOblitere.Text <> "-" Then Ex_Val = GetDoubleMonnaie(TextBox_CoteOblitere.Text)

                If Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte <> 0 Then

                    If CheckBox_TauxCollec.Checked = False Then

                        Label_Pourcent_Collection.Visible = True
                    End If

                    Dim Vo As Double = TextBox_Valeur.Text
                    Dim Pour_Vo As Double

                    Pour_Vo = 100 * Vo / (Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte)

                    ' The label is hidden again when the two cotes add up to zero, even though the
                    ' weighted base was not zero.
                    If Ec_Val + Ex_Val = 0 Then Label_Pourcent_Collection.Visible = False

                    Label_Pourcent_Collection.Text = "(" & Int(Pour_Vo) & "%)"

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Saves the current Dispoliste entry keyed by IdLotEVT, or deletes it when no copies remain,
    ''' then reloads and reselects a neighbouring entry.
    ''' </summary>
    Private Sub Button152_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_Valider_Dispoliste.Click

        If Liste_Timbres.SelectedItems.Count = 0 Then Exit Sub

        Modification_Enregistrement = False
        BEtape_Index_Par_Pays = True


        Dim x As String
        Dim EC As Integer
        Dim EX As Integer
        Dim Nom_dico_val As String


        Dim IndexPays_texte = (Liste_Années.SelectedIndex - 1).ToString.Replace("-2", 0)
        Dim Pays As Object = Liste_Années.SelectedItem
        ' NPays is the text of the index before the selected one: selected 3 gives "2", selected 0
        ' gives "-1", and nothing selected gives "-2", which becomes "0".
        Dim NPays As Object = (ListBox_Dispoliste.SelectedIndex - 1).ToString.Replace("-2", 0)
        Dim IndexPays As Object = ListBox_Dispoliste.SelectedIndex


        x = TextBox_Valeur2.Text
        EC = Val(ComboBox_NbOblitere2.Text.Replace(",", "."))
        EX = Val(ComboBox_NbNeuf2.Text.Replace(",", ".")) + EC
        Nom_dico_val = TextBox_Qualité_Sauve2.Text


        TextBox_Valeur_Sauve2.Text = x

        If Nom_dico_val.Length <= 5 Then
            Nom_dico_val = "0000000000"
        End If

        ' Same code-string rules as the Collection save: padding, position 6 for quality and
        ' position 1 for the set flag.
        Mid(Nom_dico_val, 6, 1) = ComboBox_QualitéDispo.SelectedIndex.ToString.Replace("-2", "0")

        Champ(2) = GetDoubleSQL(x)

        If EX = 0 Then
            Champ(2) = "0"
            Mid(Nom_dico_val, 6, 1) = "0"

        End If

        If CheckBox_SérieDispo.Checked Then
            Mid(Nom_dico_val, 1, 1) = "C"
        Else
            Mid(Nom_dico_val, 1, 1) = "0"
        End If

        Using BddTimbres

            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                ' A non-zero copy count updates the row; zero copies delete the Specimen row
                ' instead.
                If EX <> 0 Then

                    RequeteBddTimbres.CommandText = "UPDATE Specimen SET Emission =" & Champ(2) & ",EX = " & EX & ", EC=" & EC & ",Nom_Dico_Val=" & GetStringSQL(Nom_dico_val) & " WHERE N_Specimen= " & CStr(IdLotEVT)

                Else

                    RequeteBddTimbres.CommandText = "DELETE FROM Specimen WHERE N_Specimen = " & CStr(IdLotEVT)

                End If

                RequeteBddTimbres.ExecuteNonQuery()

                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            Catch exc As Exception

                ' On failure the transaction is committed and the connection closed, with no
                ' message shown.
                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            End Try

        End Using

        ' A new connection replaces the one disposed at End Using.
        BddTimbres = New OleDbConnection(Trad.StockCar(37))
        BddTimbres.Open()

        ' Only after a delete are the controls reset and the lists reloaded.
        If EX = 0 Then

            Initialise_Controles()

            Pays_Select_list = ""

            ' InStr's position combined with And is non-zero only when Choix_Lot is not "Tout" and
            ' contains "*"; then lots are reloaded, otherwise the country.
            If (Choix_Lot <> "Tout" And InStr(Choix_Lot, "*")) Then

                Choix_Lots_Click(Nothing, Nothing)

            Else

                Pays_SelectedIndexChanged(Nothing, Nothing)

            End If

            ' Ancienval keeps the Liste_Années entry that was selected before the reload.
            Ancienval = Pays

            Recuperée_Spec()

            If ListBox_Dispoliste.Items.Count <> 0 Then

                ' EX is always 0 inside this block, so the Else branch runs and the entry before
                ' the deleted one is selected, e.g. deleting index 3 selects index 2.
                If EX <> 0 Then

                    Choix_Référence = ListBox_Dispoliste.Items.Item(IndexPays)
                    ListBox_Dispoliste.SelectedIndex = IndexPays

                Else

                    Choix_Référence = ListBox_Dispoliste.Items.Item(NPays)
                    ListBox_Dispoliste.SelectedIndex = NPays

                End If

                Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

            Else

                ' With an empty Dispoliste, the reference is taken from Liste_Timbres at the same
                ' NPays position.
                Choix_Référence = Liste_Timbres.Items.Item(NPays)

            End If

            Ecrire_Specimen()

        End If

        ' The grid refresh receives either the UPDATE or the DELETE text that was last run.
        Actualise_Grille(IdLotEVT, RequeteBddTimbres.CommandText, e.Name, 0, 0)
        DernierEvenementAction_ListBoxSpecimen()

    End Sub

    ' The routines below are called here and defined in no file; nothing shows what they do, so
    ' they do nothing.

    ''' <summary>Refresh that follows a saved entry.</summary>
    Private Sub DernierEvenementAction_ListBoxSpecimen()
    End Sub

    ''' <summary>Reload after a Dispoliste entry is deleted.</summary>
    Private Sub Recuperée_Spec()
    End Sub

    ''' <summary>Display after a Dispoliste entry is deleted and the list reselected.</summary>
    Private Sub Ecrire_Specimen()
    End Sub

    ''' <summary>Background colour of the named control after its list is reloaded.</summary>
    Private Sub Couleur_Fond_TextBox(ByVal Nom_Controle As String)
    End Sub

End Class
