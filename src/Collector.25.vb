Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.Stream
Imports System.IO.StreamReader
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private CocheBox_Acheteur As Boolean
    Private CocheBox_Vendeur As Boolean
    Private Composant_Temp_Enter As String
    Private CocheBox_Changement As Boolean

#Region " Standard BDD "
    Private Sub Modifie_Timbre(ByVal e As Object)
        'Champ 1
        Erreur = 0
        Champ(1) = Trim(Texte_Nom.Text.Replace(a.f.꿐꿔(), a.f.뀫()))
        If Champ(1) = a.f.뀫() Then
            Label_Message.Text = a.f.꿎꿺()
            Texte_Nom.Focus()
            Texte_Nom.Select()
            Erreur = 1
            Exit Sub
        End If

        'Champ 2
        If IsNumeric(Texte_Annee.Text) = False Then Champ(2) = a.f.뀫() Else Champ(2) = CDbl(Texte_Annee.Text)
        If IsNumeric(Texte_Annee.Text) = True And CDbl(GetDoubleSQL(Texte_Annee.Text)) < 1801 Then Champ(2) = a.f.뀫() Else Champ(2) = CDbl(GetDoubleSQL(Texte_Annee.Text))
        If Champ(2) = a.f.뀫() Or Champ(2) = a.f.꿐꿛() Then
            Label_Message.Text = a.f.꿎꿿()
            Texte_Annee.Focus()
            Texte_Annee.Select()
            Erreur = 1
            Exit Sub
        End If

        'Champ 3 à 21
        Champ(3) = GetStringSQL(Texte_Description.Text.Replace(a.f.꿢뀔(), a.f.뀫()))
        Champ(4) = GetStringSQL(Texte_Categorie.Text)
        Champ(5) = GetDoubleSQL(Texte_CoteNeuf.Text)
        Champ(6) = GetDoubleSQL(Texte_CoteOblitere.Text)
        Champ(9) = GetStringSQL(Texte_Reference.Text)
        If IsDate(Texte_Date1.Text) Then Champ(11) = GetStringSQL(FormatDateTime(Texte_Date1.Text, DateFormat.ShortDate).Replace(a.f.꿢끃(), a.f.꿢뀉())) Else Champ(11) = a.f.뀟뀅()
        If IsDate(Texte_Date2.Text) Then Champ(12) = GetStringSQL(FormatDateTime(Texte_Date2.Text, DateFormat.ShortDate).Replace(a.f.꿢끃(), a.f.꿢뀉())) Else Champ(12) = a.f.뀟뀅()
        Champ(13) = GetDoubleSQL(Val(Texte_Valeur.Text))
        Champ(14) = GetStringSQL(Texte_Remarque.Text)
        Champ(15) = GetStringSQL(Texte_Etat.Text)
        Champ(16) = GetStringSQL(Texte_Provenance.Text)

        Champ(19) = GetStringPays(Texte_Pays.Text)
        If Champ(19) = a.f.꿅꿪() Then
            Label_Message.Text = a.f.꿎뀳()
            Texte_Pays.Focus()
            Texte_Pays.Select()
            Erreur = 1
            Exit Sub
        End If
        Champ(20) = extrait(Combo_Lot.Text)
        If Combo_Lot.Text = a.f.뀫() Then Champ(20) = a.f.뀟뀅() Else Champ(20) = extrait(Combo_Lot.Text) : Choix_Lot = Combo_Lot.Text
        Champ(21) = GetStringSQL(Texte_Observation.Text)

        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction()
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres
                RequeteBddTimbres.CommandText = a.f.꿎꿗() + Champ(1) + a.f.꿎꿣() + Champ(2) + a.f.꿎뀚() + Champ(3) + a.f.꿎꿑() + Champ(4) + a.f.꿎뀪() + Champ(5) + a.f.꿎뀮() + Champ(6) + a.f.꿎뀫() + Champ(9) + a.f.꿎끃() + Champ(11) + a.f.꿎꿋() + Champ(12) + a.f.꿎뀷() + Champ(13) + a.f.꿎뀝() + Champ(14) + a.f.꿎뀇() + Champ(15) + a.f.꿎뀿() + Champ(16) + a.f.꿎뀞() + Champ(19) + a.f.꿎꿟() + Champ(20) + a.f.꿎꿴() + Champ(21) + a.f.뀟꿴() + Str(e)
                RequeteBddTimbres.ExecuteNonQuery()
                ConnectBddTimbres.Commit()
                BddTimbres.Close()
            Catch ex As Exception
                BddTimbres.Close()
            Finally
            End Try
        End Using

        BddTimbres = New OleDbConnection(a.f.꿢뀑())
        BddTimbres.Open()
        Actualise_Grille(e, RequeteBddTimbres.CommandText, a.f.뀫(), 0, 0)
        CocheBox_Changement = False
    End Sub

    Private Function Reduit_Texte(ByVal Fctext As String, ByVal Ctext As Integer) As Object

        If Fctext = a.f.뀫() Then Return Fctext
        Do While InStr(Fctext, a.f.꿎끀()) <> 0
            Fctext = Trim(Mid(Fctext.Replace(a.f.꿎끀(), a.f.꿢뀈()), 1, Ctext))
        Loop
        Return Fctext

    End Function

    Private Function Actualise_Grille(ByVal e As Object, ByVal textchamp As String, ByVal usercaract As String, ByVal SoldeA As Integer, ByVal SoldeB As Integer) As Boolean

        'Recup Position Curseur
        Dim compte1 As Integer = 0
        Dim compte2 As Integer = 0
        If Combo_Vue.SelectedIndex <> -1 Then
            If Grille_Timbres.Rows.Count <> 0 Then

                'Activation Réparateur Document
                Dim RepairLine As Integer = -1

                'Active Changed
                For Each ChangedLine As DataGridViewRow In Me.Grille_Timbres.Rows 'Read Contenu Grid
                    If Grille_Timbres.Rows(ChangedLine.Index).Visible = True Then
                        If ChangedLine.Cells(0).Value = e Then
                            RepairLine = ChangedLine.Index
                            Grille_Timbres.CurrentCell = Grille_Timbres(1, RepairLine)
                            If InStr(textchamp, a.f.꿎뀕()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(1).Value = Trim(Texte_Nom.Text)
                            If InStr(textchamp, a.f.꿎꿉()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(2).Value = Trim(Texte_Annee.Text)
                            If InStr(textchamp, a.f.꿎뀒()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(17).Value = Trim(Texte_Pays.Text)
                            If InStr(textchamp, a.f.꿎꿥()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(3).Value = Texte_Description.Text
                            If InStr(textchamp, a.f.꿎뀅()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(4).Value = Texte_Categorie.Text
                            If InStr(textchamp, a.f.꿎뀠()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(5).Value = CDec(Texte_CoteNeuf.Text.ToString)
                            If InStr(textchamp, a.f.꿎끁()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(6).Value = CDec(Texte_CoteOblitere.Text.ToString)
                            If (Texte_Acompte1.Focused = True Or usercaract = a.f.꿏뀎()) And InStr(textchamp, a.f.꿎꿊()) <> 0 Then
                                If (IsNumeric(Texte_Acompte1.Text)) = False Then Texte_Acompte1.Text = a.f.꿎꿲()
                                Grille_Timbres.Rows(RepairLine).Cells(7).Value = CDec(Texte_Acompte1.Text.ToString)
                            End If
                            If (Texte_Acompte2.Focused = True Or usercaract = a.f.꿏꿕()) And InStr(textchamp, a.f.꿎꿊()) <> 0 Then
                                If (IsNumeric(Texte_Acompte2.Text)) = False Then Texte_Acompte2.Text = a.f.꿎꿲()
                                Grille_Timbres.Rows(RepairLine).Cells(7).Value = CDec(Texte_Acompte2.Text.ToString)
                            End If
                            If (Texte_Acompte3.Focused = True Or usercaract = a.f.꿏꿤()) And InStr(textchamp, a.f.꿎꿊()) <> 0 Then
                                If (IsNumeric(Texte_Acompte3.Text)) = False Then Texte_Acompte3.Text = a.f.꿎꿲()
                                Grille_Timbres.Rows(RepairLine).Cells(7).Value = CDec(Texte_Acompte3.Text.ToString)
                            End If
                            If InStr(textchamp, a.f.꿎꿡()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(8).Value = Texte_Note.Text
                            If InStr(textchamp, a.f.꿎뀗()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(9).Value = Texte_Emplacement.Text
                            If InStr(textchamp, a.f.꿎꿞()) <> 0 Then Grille_Timbres.Rows(RepairLine).Cells(10).Value = Texte_Commentaire.Text
                            If Texte_Neuf1.Focused = True Or Texte_Oblitere1.Focused = True Or usercaract = a.f.꿏뀎() Then
                                Grille_Timbres.Rows(RepairLine).Cells(11).Value = CDec(Val(Texte_Neuf1.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                Grille_Timbres.Rows(RepairLine).Cells(12).Value = CDec(Val(Texte_Oblitere1.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                Grille_Timbres.Rows(RepairLine).Cells(13).Value = CDec((Grille_Timbres.Rows(RepairLine).Cells(5).Value * Grille_Timbres.Rows(ChangedLine.Index).Cells(11).Value) + (Grille_Timbres.Rows(RepairLine).Cells(6).Value * Grille_Timbres.Rows(RepairLine).Cells(12).Value))
                            End If
                            If Texte_Neuf2.Focused = True Or Texte_Oblitere2.Focused = True Or usercaract = a.f.꿏꿕() Then
                                Grille_Timbres.Rows(RepairLine).Cells(11).Value = CDec(Val(Texte_Neuf2.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                Grille_Timbres.Rows(RepairLine).Cells(12).Value = CDec(Val(Texte_Oblitere2.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                Grille_Timbres.Rows(RepairLine).Cells(13).Value = CDec((Grille_Timbres.Rows(RepairLine).Cells(5).Value * Grille_Timbres.Rows(RepairLine).Cells(11).Value) + (Grille_Timbres.Rows(RepairLine).Cells(6).Value * Grille_Timbres.Rows(RepairLine).Cells(12).Value))
                            End If
                            If Texte_Neuf3.Focused = True Or Texte_Oblitere3.Focused = True Or usercaract = a.f.꿏꿤() Then
                                Grille_Timbres.Rows(RepairLine).Cells(11).Value = CDec(Val(Texte_Neuf3.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                Grille_Timbres.Rows(RepairLine).Cells(12).Value = CDec(Val(Texte_Oblitere3.Text.Replace(a.f.꿏꿪(), a.f.꿐꿛())))
                                Grille_Timbres.Rows(RepairLine).Cells(13).Value = CDec((Grille_Timbres.Rows(RepairLine).Cells(5).Value * Grille_Timbres.Rows(RepairLine).Cells(11).Value) + (Grille_Timbres.Rows(RepairLine).Cells(6).Value * Grille_Timbres.Rows(RepairLine).Cells(12).Value))
                            End If
                            If Case_Coche1.Focused = True Or usercaract = a.f.꿏뀎() Then
                                If Case_Coche1.Checked = True Then Grille_Timbres.Rows(RepairLine).Cells(14).Value = a.f.꿐꿞()
                                If Case_Coche1.Checked = False Then Grille_Timbres.Rows(RepairLine).Cells(14).Value = a.f.뀫()
                            End If
                            If Case_Coche2.Focused = True Or usercaract = a.f.꿏꿕() Then
                                If Case_Coche2.Checked = True Then Grille_Timbres.Rows(RepairLine).Cells(14).Value = a.f.꿐꿞()
                                If Case_Coche2.Checked = False Then Grille_Timbres.Rows(RepairLine).Cells(14).Value = a.f.뀫()
                            End If
                            If Case_Coche3.Focused = True Or usercaract = a.f.꿏꿤() Then
                                If Case_Coche3.Checked = True Then Grille_Timbres.Rows(RepairLine).Cells(14).Value = a.f.꿐꿞()
                                If Case_Coche3.Checked = False Then Grille_Timbres.Rows(RepairLine).Cells(14).Value = a.f.뀫()
                            End If
                            If usercaract = a.f.뀁꿶() Then
                                Grille_Timbres.Rows(RepairLine).Cells(11).Value = CDec(SoldeA)
                                Grille_Timbres.Rows(RepairLine).Cells(12).Value = CDec(SoldeB)
                                Grille_Timbres.Rows(RepairLine).Cells(13).Value = CDec((Grille_Timbres.Rows(RepairLine).Cells(5).Value * Grille_Timbres.Rows(RepairLine).Cells(11).Value) + (Grille_Timbres.Rows(RepairLine).Cells(6).Value * Grille_Timbres.Rows(RepairLine).Cells(12).Value))
                            End If
                            If usercaract = a.f.뀁뀁() Then Grille_Timbres.Rows(RepairLine).Cells(9).Value = textchamp
                            Grille_Timbres.BeginEdit(True)
                            Exit For
                        End If
                    End If
                Next

                If RepairLine <> -1 Then
                    Grille_Timbres.Rows(RepairLine).Selected = True
                    Grille_Timbres.Rows(RepairLine).DefaultCellStyle.Font = New Font(Grille_Timbres.Font, FontStyle.Bold)
                    CocheBox_Vendeur = False : CocheBox_Acheteur = True
                    If InStr(textchamp, a.f.꿎뀒()) <> 0 Then CocheBox_Vendeur = True

                    Dim Totale_Joueurs As Double = 0 : Dim Totale_Douceurs As Double = 0 : Dim Totale_Timbres As Double = 0 : Dim Totale_Acompte As Double = 0 : Dim TotDo2Exp As Double = 0 : Dim TotDo2Cmp As Double = 0 : Dim Banque As Double = 0

                    'Totaux / Selection
                    For Each SumChange As DataGridViewRow In Me.Grille_Timbres.Rows
                        Totale_Joueurs = Totale_Joueurs + Grille_Timbres.Rows(SumChange.Index).Cells(5).Value
                        Totale_Douceurs = Totale_Douceurs + Grille_Timbres.Rows(SumChange.Index).Cells(6).Value
                        Totale_Timbres = Totale_Timbres + Grille_Timbres.Rows(SumChange.Index).Cells(11).Value
                        Totale_Timbres = Totale_Timbres + Grille_Timbres.Rows(SumChange.Index).Cells(12).Value
                        TotDo2Exp = TotDo2Exp + Grille_Timbres.Rows(SumChange.Index).Cells(12).Value
                        If Grille_Timbres.Rows(SumChange.Index).Cells(11).Value <> 0 Then compte1 = compte1 + 1
                        If Grille_Timbres.Rows(SumChange.Index).Cells(12).Value <> 0 Then compte2 = compte2 + 1
                        Banque = Banque + Grille_Timbres.Rows(SumChange.Index).Cells(13).Value
                        TotDo2Cmp = TotDo2Cmp + (Grille_Timbres.Rows(SumChange.Index).Cells(12).Value * Grille_Timbres.Rows(SumChange.Index).Cells(6).Value)
                        Totale_Acompte = Totale_Acompte + Grille_Timbres.Rows(SumChange.Index).Cells(7).Value
                    Next

                    'Extrait Displayed
                    Dim Lot
                    Lot = a.f.뀫()
                    Label_Totaux.Text = a.f.꿢뀔() + Combo_Collection.SelectedItem
                    If Liste_Selection.SelectedItems.Count = 1 Or Liste_Selection.SelectedIndex = 0 Then
                        Label_Totaux.Text = Label_Totaux.Text + a.f.꿢뀗() + CStr(Liste_Selection.SelectedItem) + a.f.꿢뀗() + Right(Combo_Vue.SelectedItem, Combo_Vue.SelectedItem.ToString.Length - 5)
                    Else
                        Dim Activ_Extrait As String = a.f.꿐꿸()
                        For Each itm As String In Liste_Selection.SelectedItems
                            If itm > Activ_Extrait Then Activ_Extrait = itm
                        Next
                        Label_Totaux.Text = Label_Totaux.Text + a.f.꿢뀗() + CStr(Liste_Selection.SelectedItem) + a.f.꿢끁() + Activ_Extrait + a.f.꿢뀗() + Right(Combo_Vue.SelectedItem, Combo_Vue.SelectedItem.ToString.Length - 5)
                    End If
                    If Combo_Vue.SelectedIndex > 16 And Combo_Vue.SelectedIndex < 31 Then Lot = a.f.뀟꿱() + Texte_NumeroLot.Text + a.f.뀟뀯()
                    Label_Totaux.Text = Label_Totaux.Text.Replace(a.f.뀟꿓(), CStr(Lot)) + a.f.뀟뀑() + CStr(Grille_Timbres.RowCount)
                    Label_Totaux.Text = Label_Totaux.Text + a.f.뀟끄() + FormatCurrency(Totale_Joueurs, 2, TriState.UseDefault, TriState.True, TriState.True)
                    Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀼() + FormatCurrency(Totale_Douceurs, 2, TriState.UseDefault, TriState.True, TriState.True)

                    'Totaux / Trapaigneurs
                    If Combo_Vue.SelectedIndex = 9 Then
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀆() + CStr(Totale_Timbres) + a.f.뀟꿆() + CStr(Totale_Timbres - TotDo2Exp) + a.f.뀟뀛() + CStr(TotDo2Exp) + a.f.뀟뀵()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀙() + CStr(compte1) + a.f.뀟꿈() + CStr(compte2) + a.f.뀟뀵()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀎() + FormatCurrency(Banque, 2, TriState.UseDefault, TriState.True, TriState.True)
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟꿩() + FormatCurrency(Totale_Acompte, 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If
                    'Totaux / Commissionnaires
                    If Combo_Vue.SelectedIndex = 10 Then
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟꿚() + CStr(Totale_Timbres) + a.f.뀟꿆() + CStr(Totale_Timbres - TotDo2Exp) + a.f.뀟뀛() + CStr(TotDo2Exp) + a.f.뀟뀵()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀥() + CStr(compte1) + a.f.뀟꿈() + CStr(compte2) + a.f.뀟뀵()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀺() + FormatCurrency(Banque, 2, TriState.UseDefault, TriState.True, TriState.True)
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀈() + FormatCurrency(Totale_Acompte, 2, TriState.UseDefault, TriState.True, TriState.True)
                    ElseIf Combo_Vue.SelectedIndex <> 9 And Combo_Vue.SelectedIndex <> 10 Then
                        'Totaux
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟뀽() + CStr(Totale_Timbres) + a.f.뀟꿆() + CStr(Totale_Timbres - TotDo2Exp) + a.f.뀟뀛() + CStr(TotDo2Exp) + a.f.뀟뀵()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟꿸() + CStr(compte1) + a.f.뀟뀛() + CStr(compte2) + a.f.뀟뀵()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟꿦() + FormatCurrency(Banque, 2, TriState.UseDefault, TriState.True, TriState.True)
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟꿰() + FormatCurrency(Banque - TotDo2Cmp, 2, TriState.UseDefault, TriState.True, TriState.True) + a.f.뀟뀢() + FormatCurrency(TotDo2Cmp, 2, TriState.UseDefault, TriState.True, TriState.True) + a.f.뀟뀖()
                        Label_Totaux.Text = Label_Totaux.Text + a.f.뀟꿖() + FormatCurrency(Totale_Acompte, 2, TriState.UseDefault, TriState.True, TriState.True)
                    End If

                    Texte_Temp2 = Label_Totaux.Text
                End If
            End If
        End If

    End Function

    Private Sub Composant_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If CType(Me.ActiveControl, Control).Name <> Composant_Actif Then
            Composant_Actif = Me.ActiveControl.Name
        End If

        'Décoche Case avant Modif
        Label_Message.Text = a.f.꿎꿠()

        Select Case Composant_Temp_Enter
            Case a.f.꿒뀒()
                Label_Message.Text = a.f.꿎꿫()
            Case a.f.뀓()
                Label_Message.Text = a.f.꿎뀾()
        End Select

    End Sub
#End Region

End Class
