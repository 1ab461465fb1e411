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
    Private BEtape_Index_Par_Pays As Boolean
    Private BEtape_Reselection_Specimen As Boolean
    Private BEtape_analyse_liste_chiffres_terminée_par_dernier_trempage As Boolean
    Private Modification_Enregistrement As Boolean
    Private ReadOnly CouleurFondRadioBouton As Color
    Private Nom_Colonne_En_Cours As String
    Private NSpecimen_Vente As Object
    Private NSpecimen_Emission As Object
    Private Modification_Specimen As Boolean

    Private Sub ComboBox5_SelectedIndexChanged(ByVal e As Object, ByVal o As System.EventArgs)

        Dim NTimbre As Integer

        LabelChargementSpecimen.Text = "Modification des lignes"
        Me.Cursor = Cursors.WaitCursor

        Modification_Enregistrement = True

        BEtape_Index_Par_Pays = True

        Dim IndexPays = Choix_Pays

        Dim NbSelection = ListBoxSpecimen.SelectedItems.Count - 1
        Dim iReverse(NbSelection) As Integer
        ' The selected indices are copied before ClearSelected below, since clearing empties
        ' SelectedIndices; each specimen is then selected alone so the lot lists reflect it.
        ListBoxSpecimen.SelectedIndices.CopyTo(iReverse, 0)

        For j As Integer = 0 To NbSelection

            ' The flag is raised only while the selection is cleared, so selection handlers can
            ' tell this clearing apart from a user action.
            BEtape_analyse_liste_chiffres_terminée_par_dernier_trempage = True
            ListBoxSpecimen.ClearSelected()
            BEtape_analyse_liste_chiffres_terminée_par_dernier_trempage = False
            ListBoxSpecimen.SelectedIndex = iReverse(j)

            Dim n_NLot = ListeBoxNlot.Items.Count - 1
            Dim NLot(n_NLot), tempo_NLot(n_NLot) As Object
            Dim toto(n_NLot) As Integer

            ListeBoxNlot.Items.CopyTo(tempo_NLot, 0)
            For i As Integer = 0 To n_NLot
                toto(i) = i
            Next
            For i As Integer = 0 To n_NLot
                ' NLot is read from ListeBoxNlot_Temp at the same positions as tempo_NLot from
                ' ListeBoxNlot, so both lists must be parallel and the temp list at least as long.
                NLot(i) = ListeBoxNlot_Temp.Items(toto(i))
            Next

            ' Using disposes the shared connection at the end of each pass, so a new open
            ' connection is assigned below before the next specimen is processed.
            Using BddTimbres

                Try

                    ' One transaction per specimen: if any lot fails, the connection is closed
                    ' without Commit, so that specimen's changes are not committed while earlier
                    ' specimens stay saved.
                    ConnectBddTimbres = BddTimbres.BeginTransaction()

                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    For i As Integer = 0 To n_NLot

                        RequeteBddTimbres.Parameters.Clear()
                        RequeteBddTimbres.CommandText = "SELECT * FROM Lots WHERE N_Lot= ?"
                        RequeteBddTimbres.Parameters.AddWithValue("?", NLot(i))

                        Dim Read_Lot = RequeteBddTimbres.ExecuteReader
                        Read_Lot.Read()

                        ' This relies on column order in Lots: column 0 is the country, column 1
                        ' the nominal.
                        Dim Access_Pays_Lot As Integer = Read_Lot.GetValue(0)
                        Dim Access_Nominal_Lot As Integer = Read_Lot.GetValue(1)

                        ' Each reader is closed before the command is reused, since the same
                        ' command and connection cannot run another query while a reader is open.
                        Read_Lot.Close()

                        RequeteBddTimbres.Parameters.Clear()
                        RequeteBddTimbres.CommandText = "SELECT * FROM Timbres WHERE N_Pays= ? AND Val = ? AND N_Lot = ?"
                        RequeteBddTimbres.Parameters.AddWithValue("?", IndexPays)
                        RequeteBddTimbres.Parameters.AddWithValue("?", ListBoxSpecimen.SelectedItem)
                        RequeteBddTimbres.Parameters.AddWithValue("?", CStr(tempo_NLot(i)))

                        Dim lecture01 = RequeteBddTimbres.ExecuteReader
                        Dim TrouveTimbre As Boolean = False

                        lecture01.Read()

                        If lecture01.HasRows = True Then

                            TrouveTimbre = True
                            NTimbre = lecture01.GetValue(0)

                        End If

                        lecture01.Close()

                        If TrouveTimbre = False Then

                            If Access_Nominal_Lot = 0 Then

                                RequeteBddTimbres.Parameters.Clear()
                                RequeteBddTimbres.CommandText = "SELECT * FROM Lots WHERE N_Lot = ?"
                                RequeteBddTimbres.Parameters.AddWithValue("?", NLot(i))

                                Dim lecture02 = RequeteBddTimbres.ExecuteReader

                                lecture02.Read()

                                Dim Nominal = lecture02.GetValue(0).ToString

                                lecture02.Close()

                                If Nominal.Length <= 5 Then

                                    Nominal = "0000"
                                End If

                                ' Mid as a statement overwrites the sixth character in place and
                                ' keeps the string length unchanged.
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

                                If Valeur.Length <= 5 Then

                                    Valeur = "0000"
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
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()

                Catch ex As Exception

                    RequeteBddTimbres.Parameters.Clear()
                    BddTimbres.Close()

                End Try

            End Using

            BddTimbres = New OleDbConnection("<chaîne de connexion>")
            BddTimbres.Open()

        Next

        If ComboBox9.Items.IndexOf("0") = -1 Then
            Module_41()
        End If

        ListBoxSpecimen.ClearSelected()
        BEtape_Reselection_Specimen = True

        ' Reselecting runs in reverse order of the saved indices, with the reselection flag set so
        ' handlers know the selection is being restored.
        For i = NbSelection To 0 Step -1

            ListBoxSpecimen.SelectedIndex = iReverse(i)

        Next

        BEtape_Reselection_Specimen = False

        ListBox2_SelectedIndexChanged(Nothing, Nothing)

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button118_Click(ByVal e As Object, ByVal o As System.EventArgs)

        If ListeBoxNlot.SelectedItems.Count = 0 Then Exit Sub

        Modification_Enregistrement = False
        BEtape_Index_Par_Pays = True

        Dim x As String = TextBox41.Text
        ' Val only reads "." as the decimal separator, hence the replace; assigning to Integer
        ' then rounds. Example: "3" and "2" give EC 3 and EX 5, so EX is the total count including
        ' EC.
        Dim EC As Integer = Val(TextBox42.Text.Replace(",", "."))
        Dim EX As Integer = Val(TextBox45.Text.Replace(",", ".")) + EC
        Dim Nom_dico_val As String = ListBoxDenomination.Text

        ComboBoxVente.Text = x

        If Nom_dico_val.Length <= 5 Then
            Nom_dico_val = "0000"
        End If

        ' Character 6 of Nom_Dico_Val carries the condition index and character 1 carries "C" or
        ' "0" depending on the checkbox.
        Mid(Nom_dico_val, 6, 1) = ComboBoxEtatVente.SelectedIndex.ToString.Replace("-2", "0")

        Champ(2) = GetDoubleSQL(x)

        ' With no specimens left, the price is stored as 0 and the condition character is reset.
        If EX = 0 Then
            Champ(2) = "0"
            Mid(Nom_dico_val, 6, 1) = "0"
        End If

        If Button82.Checked Then
            Mid(Nom_dico_val, 1, 1) = "C"
        Else
            Mid(Nom_dico_val, 1, 1) = "0"
        End If

        Using BddTimbres

            Try

                ConnectBddTimbres = BddTimbres.BeginTransaction()

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                RequeteBddTimbres.CommandText = "UPDATE Specimen SET Emission = " & Champ(2) & ",EX = " & EX & ", EC=" & EC & ",Nom_Dico_Val=" & GetStringSQL(Nom_dico_val) & " WHERE N_Specimen= " & CStr(NSpecimen_Vente)

                RequeteBddTimbres.ExecuteNonQuery()

                ConnectBddTimbres.Commit()

                BddTimbres.Close()

            Catch exc As Exception

                BddTimbres.Close()

            End Try

        End Using

        BddTimbres = New OleDbConnection("<chaîne de connexion>")
        BddTimbres.Open()

        ' Reloading the specimen resets the lot list, so its selected index is saved first and
        ' restored afterwards.
        If EX = 0 Or ListeBoxNlot.BackColor = CouleurFondRadioBouton Then
            Dim y As Integer = ListeBoxNlot.SelectedIndex

            ListBoxSpecimen_SelectedIndexChanged(Nothing, Nothing)

            ListeBoxNlot.SelectedIndex = y
            Couleur_Fond_TextBox("ListeBoxNlot")

        End If

        ' CommandText is read after execution, so the SQL just run is recorded; e must be a
        ' control with a Name.
        Save_Etat_Controls(NSpecimen_Vente, RequeteBddTimbres.CommandText, e.Name, 0, 0)

        Modification_Specimen = False

        DernierEvenementAction_ListBoxSpecimen()

    End Sub

    Private Sub Button83_Click(ByVal e As Object, ByVal o As System.EventArgs)

        ' The current text is kept so Button147 can restore it; only these four button names
        ' overwrite it.
        Texte_Temp2 = TextBox16.Text

        If e.Name = "Button68" Then TextBox16.Text = "-2"
        If e.Name = "Button69" Then TextBox16.Text = "-1"
        If e.Name = "Button70" Then TextBox16.Text = "-3"
        If e.Name = "Button71" Then TextBox16.Text = "-4"

    End Sub

    Private Sub Button147_Click(ByVal e As Object, ByVal o As System.EventArgs)
        TextBox16.Text = Texte_Temp2
    End Sub

    Private Sub DataGridView2_Menu_Opening(ByVal e As Object, ByVal o As System.ComponentModel.CancelEventArgs)

        Try

            ' Or does not short-circuit, so every operand is evaluated even when the grid is
            ' empty; an exception in any of them only disables Button117.
            If DataGridView2.Rows.Count = 0 Or IsNothing(DataGridView2.CurrentCell) Or ComboBox8.SelectedIndex = -1 Then

                ' Button118 and Button152 are only touched in the other branch, so here they keep
                ' whatever state they had.
                Button117.Enabled = False

            Else

                Button117.Enabled = True
                Button118.Enabled = True
                Button152.Enabled = True

                ' InStr returns a position, and any non-zero result counts as True, so an entry
                ' containing "*" in either combo disables both save actions.
                If (InStr(ComboBox11.SelectedItem, "*") Or InStr(ComboBox8.SelectedItem, "*")) Then

                    Button118.Enabled = False
                    Button152.Enabled = False

                End If

            End If

        Catch ex As Exception

            Button117.Enabled = False

        End Try

    End Sub

    Private Sub TextBox17_TextAlignChanged(ByVal e As Object, ByVal o As System.EventArgs)
        Dim Ex_Texte, Ec_Texte As Object
        Dim Ex_Val, Ec_Val As Double

        Select Case Nom_Colonne_En_Cours

            Case "Emission"

                TextBox19.Text = TextBox19.Text.Replace(".", ",")
                TextBox29.Text = TextBox29.Text.Replace(".", ",")

                If CheckBox15.Checked = True Then
                    TextBox30.Visible = False
                End If

                TextBox28.Text = FormatCurrency(Valeur_Double(TextBox28.Text), 2, TriState.UseDefault, TriState.True, TriState.True)

                ' Val stops at the first comma, so only the whole part of each count is used here.
                Ex_Texte = Val(TextBox19.Text) + Val(TextBox29.Text)
                Ec_Texte = Val(TextBox29.Text)
                Ec_Val = 0
                Ex_Val = 0

                ' "-" means no catalogue value and counts as zero.
                If TextBox43.Text <> "-" Then Ec_Val = Valeur_Double(TextBox43.Text)
                If TextBox44.Text <> "-" Then Ex_Val = Valeur_Double(TextBox44.Text)

                ' A zero base skips the division; the percentage label then keeps its previous
                ' text.
                If Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte <> 0 Then

                    If CheckBox15.Checked = False Then

                        TextBox30.Visible = True

                    End If

                    Dim Em As Double = TextBox28.Text
                    Dim Pour_Emi As Double

                    ' Price as a percentage of catalogue value. Example: TextBox19 "3", TextBox29
                    ' "2" give Ex_Texte 5 and Ec_Texte 2. With TextBox43 1,50 and TextBox44 4,00
                    ' the base is 1,5*3 + 4*2 = 12,5, and a price of 25 shows "(200%)".
                    Pour_Emi = 100 * Em / (Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte)
                    TextBox30.Text = "(" & Int(Pour_Emi) & "%)"

                End If

            Case "Valeur"

                TextBox26.Text = TextBox26.Text.Replace(".", ",")
                TextBox34.Text = TextBox34.Text.Replace(".", ",")

                If CheckBox17.Checked = True Then
                    TextBox33.Visible = False
                End If

                TextBox25.Text = FormatCurrency(Valeur_Double(TextBox25.Text), 2, TriState.UseDefault, TriState.True, TriState.True)

                Ex_Texte = Val(TextBox26.Text) + Val(TextBox34.Text)
                Ec_Texte = Val(TextBox34.Text)
                Ec_Val = 0 : Ex_Val = 0

                If TextBox43.Text <> "-" Then Ec_Val = Valeur_Double(TextBox43.Text)
                If TextBox44.Text <> "-" Then Ex_Val = Valeur_Double(TextBox44.Text)

                If Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte <> 0 Then

                    If CheckBox17.Checked = False Then
                        TextBox33.Visible = True
                    End If

                    Dim Va As Double = TextBox25.Text
                    Dim Pour_Val As Double

                    Pour_Val = 100 * Va / (Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte)
                    TextBox33.Text = "(" & Int(Pour_Val) & "%)"

                End If

            Case Else

                TextBox45.Text = TextBox45.Text.Replace(".", ",")
                TextBox42.Text = TextBox42.Text.Replace(".", ",")

                If CheckBox19.Checked = True Then
                    TextBox36.Visible = False

                End If

                TextBox41.Text = FormatCurrency(Valeur_Double(TextBox41.Text), 2, TriState.UseDefault, TriState.True, TriState.True)

                Ex_Texte = Val(TextBox45.Text) + Val(TextBox42.Text)
                Ec_Texte = Val(TextBox42.Text)
                Ec_Val = 0 : Ex_Val = 0

                If TextBox43.Text <> "-" Then Ec_Val = Valeur_Double(TextBox43.Text)
                If TextBox44.Text <> "-" Then Ex_Val = Valeur_Double(TextBox44.Text)

                If Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte <> 0 Then

                    If CheckBox19.Checked = False Then

                        TextBox36.Visible = True
                    End If

                    Dim Vo As Double = TextBox41.Text
                    Dim Pour_Vo As Double

                    Pour_Vo = 100 * Vo / (Ec_Val * (Ex_Texte - Ec_Texte) + Ex_Val * Ec_Texte)

                    If Ec_Val + Ex_Val = 0 Then TextBox36.Visible = False

                    TextBox36.Text = "(" & Int(Pour_Vo) & "%)"

                End If

        End Select

    End Sub

    Private Sub Button152_Click(ByVal e As Object, ByVal o As System.EventArgs)

        If ListeBoxNlot.SelectedItems.Count = 0 Then Exit Sub

        Modification_Enregistrement = False
        BEtape_Index_Par_Pays = True


        Dim x As String
        Dim EC As Integer
        Dim EX As Integer
        Dim Nom_dico_val As String


        Dim IndexPays_texte = (ListBoxSpecimen.SelectedIndex - 1).ToString.Replace("-2", 0)
        Dim Pays As Object = ListBoxSpecimen.SelectedItem
        ' The reference to reselect after a deletion is the one just before the current one.
        ' Example: index 3 gives "2"; no selection (-1) gives "-2", which becomes "0".
        Dim NPays As Object = (ListBoxReference.SelectedIndex - 1).ToString.Replace("-2", 0)
        Dim IndexPays As Object = ListBoxReference.SelectedIndex


        x = TextBox28.Text
        EC = Val(TextBox29.Text.Replace(",", "."))
        EX = Val(TextBox19.Text.Replace(",", ".")) + EC
        Nom_dico_val = ListBoxDenominationEmission.Text


        ComboBoxEmission.Text = x

        If Nom_dico_val.Length <= 5 Then
            Nom_dico_val = "0000"
        End If

        Mid(Nom_dico_val, 6, 1) = ComboBox5.SelectedIndex.ToString.Replace("-2", "0")

        Champ(2) = GetDoubleSQL(x)

        If EX = 0 Then
            Champ(2) = "0"
            Mid(Nom_dico_val, 6, 1) = "0"

        End If

        If Button78.Checked Then
            Mid(Nom_dico_val, 1, 1) = "C"
        Else
            Mid(Nom_dico_val, 1, 1) = "0"
        End If

        Using BddTimbres

            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()

                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                ' A zero total deletes the specimen row instead of saving zero quantities.
                If EX <> 0 Then

                    RequeteBddTimbres.CommandText = "UPDATE Specimen SET Emission =" & Champ(2) & ",EX = " & EX & ", EC=" & EC & ",Nom_Dico_Val=" & GetStringSQL(Nom_dico_val) & " WHERE N_Specimen= " & CStr(NSpecimen_Emission)

                Else

                    RequeteBddTimbres.CommandText = "DELETE FROM Specimen WHERE N_Specimen = " & CStr(NSpecimen_Emission)

                End If

                RequeteBddTimbres.ExecuteNonQuery()

                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            Catch exc As Exception

                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            End Try

        End Using

        BddTimbres = New OleDbConnection("<chaîne de connexion>")
        BddTimbres.Open()

        If EX = 0 Then

            Supprimer_Colonne_Specimen()

            ' Clearing the list forces the filters below to rebuild the grid from the database
            ' after the deletion.
            Pays_Select_list = ""

            ' The lot filter is used only when a specific lot marked with "*" is chosen; "Tout"
            ' falls back to the country filter.
            If (Choix_Lot <> "Tout" And InStr(Choix_Lot, "*")) Then

                Filtrer_Par_Lot_DGV()

            Else

                Filtre_Par_Pays()

            End If

            Ancienval = Pays

            Recuperée_Spec()

            If ListBoxReference.Items.Count <> 0 Then

                If EX <> 0 Then

                    Choix_Référence = ListBoxReference.Items.Item(IndexPays)
                    ListBoxReference.SelectedIndex = IndexPays

                Else

                    Choix_Référence = ListBoxReference.Items.Item(NPays)
                    ListBoxReference.SelectedIndex = NPays

                End If

                ListBox2_SelectedIndexChanged(Nothing, Nothing)

            Else

                Choix_Référence = ListeBoxNlot.Items.Item(NPays)

            End If

            Ecrire_Specimen()

        End If

        Save_Etat_Controls(NSpecimen_Emission, RequeteBddTimbres.CommandText, e.Name, 0, 0)
        DernierEvenementAction_ListBoxSpecimen()

    End Sub

End Class
