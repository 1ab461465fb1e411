Imports System.IO.File
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports VB = Microsoft.VisualBasic


Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Dim Ancien_Pays As String
    Dim Ancien_Lot As Int32
    Dim Ancien_Pays_Lot2 As Int32
    Dim Ancien_Pays_Lots2 As String
    Dim Dezoom As Boolean
    Dim App_Paused_30 As Boolean
    Dim Ratio_Image As Double
    Dim Zone_Image As RectangleF
    Private ReadOnly LockObject_30 As Object
    Dim Angle_30 As Double
    Dim Orientation_30 As String
    Dim Couleur_30 As Object
    Dim Detail_30 As Boolean
    Dim Debrayage_30 As Int32
    Dim Compteur_30 As Int32
    Dim Archive_30 As String
    Dim Recto_Verso_30 As String
    Dim id_30 As Int32

#Region "Trace de recherche"

#Region "Choix du pays"

    '------------------------------------------------------ Pays classés par  Continent ------------------------------------------------------

    Private Sub Choix_Pays_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------Ici, il faut imposer que la listeboite des pays ait la même largeur que la listeboite des lots
        By_Pays.Width = 155
        ' All three lists get the same width here, whatever Largeur_Auto holds.
        By_Lot.Width = 155
        By_Sous_Lot.Width = 155
        Bouton_Rouge.Text = Label_Help.GetToolTip(pays).Replace("Informations pour : ", "")
        '-------------------------- Pour une remise à zéro des timbres--------------------------
        If pays.SelectedItems.Count <> 0 Or List_filtre.SelectedItems.Count <> 0 Or For_prog.SelectedItems.Count <> 0 Or For_theme.SelectedItems.Count <> 0 Then
            ReSet_choix_theme_pays_mat()
        End If

    End Sub

    Private Sub Champ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any edit marks the detail as changed; the branches below take the mark back when the
        ' text only matches the stored value.
        Detail_30 = True
        ' Debrayage_30 is set to 1 once a reset prompt has run, so the next text change after it
        ' is swallowed here and only clears the flag.
        If Debrayage_30 = 1 Then
            Debrayage_30 = 0
            Exit Sub
        End If
        Debrayage_30 = 0

        If sender.Name = "Code" Then
            Initialise_Controles()
        End If

        ' Both sides go through Nettoyer, so a change that leaves the cleaned text equal to
        ' Archive_30 does not count as an edit.
        If sender.Name = "Choix_Archive" AndAlso Nettoyer(Choix_Archive.Text) = Nettoyer(Archive_30) Then
            Detail_30 = False
            Debrayage_30 = 0
            Exit Sub
        End If

        If sender.Name = "Recto_Verso" AndAlso Nettoyer(Recto_Verso.Text) = Nettoyer(Recto_Verso_30) Then
            Detail_30 = False
            Debrayage_30 = 0
            Exit Sub
        End If

        If sender.Name = "Lot" Then
            ' T.N and T.P lots lock the lot and denomination fields and leave at once; any other
            ' lot text unlocks them again.
            If Lot.Text = "T.N" Then
                Lot.Enabled = False
                Denomination.Enabled = False
                Choix_Denomination.Enabled = False
                Num_Denomination.Enabled = False
                Choix_Denomination.BackColor = Color.WhiteSmoke
                Num_Denomination.BackColor = Color.WhiteSmoke
                Exit Sub
            End If
            If Lot.Text = "T.P" Then
                Lot.Enabled = False
                Denomination.Enabled = False
                Choix_Denomination.Enabled = False
                Num_Denomination.Enabled = False
                Choix_Denomination.BackColor = Color.WhiteSmoke
                Num_Denomination.BackColor = Color.WhiteSmoke
                Exit Sub
            End If
            Lot.Enabled = True
            Denomination.Enabled = True
            Choix_Denomination.Enabled = True
            Num_Denomination.Enabled = True
            Choix_Denomination.BackColor = Color.LemonChiffon
            Num_Denomination.BackColor = Color.LemonChiffon
        End If

        If sender.Name = "Note" Then
            Compteur_Note.Text = Note.Text.Length & " caractères"
        End If

        If sender.Name = "Commentaire" Then
            Compteur_Commentaire.Text = Commentaire.Text.Length & " caractères"
        End If
    End Sub

    '-------------------------- Pour une remise à zéro des timbres--------------------------
    Private Sub ReSet_choix_theme_pays_mat()
        ' The question is asked only for an edited detail, and only when no text change is waiting
        ' to be swallowed.
        If Detail_30 And Debrayage_30 = 0 Then
            Bouton_RAZ.BackColor = Color.PaleGreen
            If MsgBox("Etes vous sur de vouloir remettre à zéro la recherche ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "Remise à zero") = MsgBoxResult.Yes Then
                ' Bouton_RAZ is run only in search mode 0; in other modes a Yes just closes the
                ' question.
                If Mode_Recherche.SelectedIndex = 0 Then
                    Bouton_RAZ.Focus()
                    Bouton_RAZ_Click(Nothing, Nothing)
                End If
            Else
                Bouton_RAZ.BackColor = Color.White
            End If
            ' Detail_30 is cleared whatever the answer, so one edit raises the question at most
            ' once. Debrayage_30 = 1 makes the next text change be ignored.
            Detail_30 = False
            Debrayage_30 = 1
        End If
        Detail_30 = False
    End Sub

    Private Sub Choix_Lots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Detail_30 = False
        Debrayage_30 = 0
        Choix_Lot = By_Lot.SelectedItem
        Ancien_Pays_Lot2 = By_Lot.SelectedIndex
        Initialise_Controles()

        If Choix_Lot <> "" Then
            By_Pays.ClearSelected()
            ' Choix_Pays is emptied here, so each query below always takes its Lot branch.
            Choix_Pays = ""

            ' A lot containing "T." that is not exactly T.N or T.P leaves Orientation_30 and the
            ' display mode as they were.
            If InStr(Choix_Lot, "T.") = 0 Then
                Orientation_30 = "Standard"
                Afficher_Mode("Standard")
            End If
            If Choix_Lot = "T.N" Then
                Orientation_30 = "Special_TN"
                Afficher_Mode("Special_TN")
            End If
            If Choix_Lot = "T.P" Then
                Orientation_30 = "Special_TP"
                Afficher_Mode("Special_TP")
            End If

            Lot.Text = Choix_Lot

            'Utilisation de la base BddTimbres pour renseigner les listes
            Dim Cmd_Lot As OleDbCommand = BddTimbres.CreateCommand
            ' Every row returned carries the same value Choix_Lot, so By_Sous_Lot gets one entry
            ' per stamp of the lot and its count is the number of stamps.
            Cmd_Lot.CommandText = "SELECT Lot FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY Lot "
            Dim Data_Lot As OleDbDataReader = Cmd_Lot.ExecuteReader()

            By_Sous_Lot.Items.Clear()
            pays.Items.Clear()
            List_filtre.Items.Clear()
            For_prog.Items.Clear()
            For_theme.Items.Clear()
            While Data_Lot.Read = True
                By_Sous_Lot.Items.Add(Data_Lot.GetValue(0))
            End While
            ' One row shows "Lot" and several show the count, e.g. 3 rows give "3 Titres". No row
            ' resets both labels to their plain captions.
            If By_Sous_Lot.Items.Count <> 0 Then
                If By_Sous_Lot.Items.Count = 1 Then
                    Nombre_Lot.Text = "Lot"
                End If
                If By_Sous_Lot.Items.Count > 1 Then
                    Nombre_Lot.Text = By_Sous_Lot.Items.Count & " Titres"
                End If
            Else
                Nombre_Lot.Text = "Titres"
                Nombre_Timbre.Text = "Timbres"
            End If
            ' Str keeps a leading space for the sign, so a count of 3 shows as " 3".
            Total_Lot.Text = Str(By_Sous_Lot.Items.Count)
            Nombre_Pays.Text = ""
            Data_Lot.Close()

            uniformisation(False, True, False)

            historiquePays.Enabled = False
            Historique_Filtre.Enabled = False
            Cadre_Historique.BackColor = Color.WhiteSmoke

            '------------------------------------------------------------Méthode d'affichage plus rapide-------------------------------------------

            Dim view_Lot As OleDbCommand = BddTimbres.CreateCommand

            If Choix_Pays <> "" Then
                view_Lot.CommandText = "SELECT DISTINCT Pays FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Pays) + " ORDER BY Pays" & " ASC"
            End If

            If Choix_Lot <> "" Then
                view_Lot.CommandText = "SELECT DISTINCT Lot FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY Lot" & " ASC"
            End If

            Dim Ds_view_Lot As OleDbDataReader = view_Lot.ExecuteReader()
            Lots_Pays.Items.Clear()

            While Ds_view_Lot.Read = True
                ' Null values are skipped, and IndexOf keeps the list free of duplicates whatever
                ' the query returns.
                If Not IsDBNull(Ds_view_Lot.GetValue(0)) And Lots_Pays.Items.IndexOf(Ds_view_Lot.GetValue(0)) = -1 Then
                    Lots_Pays.Items.Add(Ds_view_Lot.GetValue(0))
                End If
            End While

            Ds_view_Lot.Close()

            '----------------------------------------------AFFICHER PAR ORDRE DECROISSANT-----------------------------------------------------
            Dim view_Lot_In_desc As OleDbCommand = BddTimbres.CreateCommand

            If Choix_Pays <> "" Then
                view_Lot_In_desc.CommandText = "SELECT DISTINCT Lot FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays) + " ORDER BY Lot" & " DESC"
            End If

            If Choix_Lot <> "" Then
                view_Lot_In_desc.CommandText = "SELECT DISTINCT Lot FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY Lot" & " DESC"
            End If

            Dim Ds_view_Lot_In_desc As OleDbDataReader = view_Lot_In_desc.ExecuteReader()
            Lot_Desc.Items.Clear()

            While Ds_view_Lot_In_desc.Read = True
                If Not IsDBNull(Ds_view_Lot_In_desc.GetValue(0)) And Lot_Desc.Items.IndexOf(Ds_view_Lot_In_desc.GetValue(0)) = -1 Then
                    Lot_Desc.Items.Add(Ds_view_Lot_In_desc.GetValue(0))
                End If
            End While
            Ds_view_Lot_In_desc.Close()

            '---------------------------------------------------------------dates du pays--------------------
            Dim view_Lot_Dates As OleDbCommand = BddTimbres.CreateCommand

            If Choix_Pays <> "" Then
                view_Lot_Dates.CommandText = "SELECT DISTINCT DateTimbre FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays) + " ORDER BY DateTimbre" & " Asc"
            End If

            If Choix_Lot <> "" Then
                view_Lot_Dates.CommandText = "SELECT DISTINCT DateTimbre FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY DateTimbre" & " Asc"
            End If

            Dim Ds_view_Lot_Dates As OleDbDataReader = view_Lot_Dates.ExecuteReader()
            Dates.Items.Clear()

            While Ds_view_Lot_Dates.Read = True
                If Not IsDBNull(Ds_view_Lot_Dates.GetValue(0)) And Dates.Items.IndexOf(Ds_view_Lot_Dates.GetValue(0)) = -1 Then
                    Dates.Items.Add(Ds_view_Lot_Dates.GetValue(0))
                End If
            End While

            Ds_view_Lot_Dates.Close()

            '--------------------------------------------------------------code du lot----------------------------------------------------------
            Dim view_Lot_Numero As OleDbCommand = BddTimbres.CreateCommand

            If Choix_Pays <> "" Then
                view_Lot_Numero.CommandText = "SELECT DISTINCT Numero FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays) + " ORDER BY Numero" & " Asc"
            End If

            If Choix_Lot <> "" Then
                view_Lot_Numero.CommandText = "SELECT DISTINCT Numero FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY Numero" & " Asc"
            End If

            Dim Ds_view_Lot_Numero As OleDbDataReader = view_Lot_Numero.ExecuteReader()
            codeLot.Items.Clear()

            While Ds_view_Lot_Numero.Read = True
                If Not IsDBNull(Ds_view_Lot_Numero.GetValue(0)) And codeLot.Items.IndexOf(Ds_view_Lot_Numero.GetValue(0)) = -1 Then
                    codeLot.Items.Add(Ds_view_Lot_Numero.GetValue(0))
                End If
            End While

            Ds_view_Lot_Numero.Close()

            '------------------------------Historique des timbres, un timbre peut y avoir plusieurs historiques (ou provenances différentes)-------------------------
            Dim view_Lot_Proveniences As OleDbCommand = BddTimbres.CreateCommand
            If Choix_Pays <> "" Then
                view_Lot_Proveniences.CommandText = "SELECT DISTINCT HistoriqueTimbre FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays) + " ORDER BY Historique" & " Asc"
            End If

            If Choix_Lot <> "" Then
                view_Lot_Proveniences.CommandText = "SELECT DISTINCT HistoriqueTimbre FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY Historique" & " Asc"
            End If

            Dim Ds_view_Lot_Proveniences As OleDbDataReader = view_Lot_Proveniences.ExecuteReader()
            historiquePays.Items.Clear()

            While Ds_view_Lot_Proveniences.Read = True
                If Not IsDBNull(Ds_view_Lot_Proveniences.GetValue(0)) And historiquePays.Items.IndexOf(Ds_view_Lot_Proveniences.GetValue(0)) = -1 Then
                    historiquePays.Items.Add(Ds_view_Lot_Proveniences.GetValue(0))
                End If
            End While

            '------------------------------------------------'pour ne pas effacer dans la case d'un pays------------------
            If Choix_Lot <> "" AndAlso historiquePays.Items.IndexOf(Choix_Lot) = -1 Then
                historiquePays.Items.Add(Choix_Lot)
            End If
            Ds_view_Lot_Proveniences.Close()

            historiquePays.Text = "Toutes provenances"
            Nombre_Timbre.Text = "0"
            Total_Timbre.Text = "0"
        End If

    End Sub

#End Region

    Private Sub Choix_Lot_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs)

        '------------------------Ici, il faut imposer que la liste boite des pays ait la même largeur que la listeboite des lots
        If Largeur_Auto.Checked Then
            By_Pays.Width = 155
            By_Lot.Width = 240
            By_Sous_Lot.Width = 155
        End If

        ' The tooltip text, without its "Informations pour : " prefix, becomes the caption of
        ' Bouton_Rouge.
        Bouton_Rouge.Text = Label_Help.GetToolTip(By_Lot).Replace("Informations pour : ", "")

        '-------------------------- Pour une remise à zéro des timbres--------------------------

        If pays.SelectedItems.Count <> 0 Or List_filtre.SelectedItems.Count <> 0 Or For_prog.SelectedItems.Count <> 0 Or For_theme.SelectedItems.Count <> 0 Then
            ReSet_choix_theme_pays_mat()
        End If

    End Sub

#End Region

    Private Sub Choix_pays_mat(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Dezoom stops this handler from running again while it changes the pays selection itself.
        If Not Dezoom Then
            ' With nothing selected y is -1, both loops are skipped, and pays is left cleared.
            Dim y As Object = List_filtre.SelectedItems.Count - 1
            Dezoom = True
            pays.ClearSelected()

            ' z grows by one slot per pass, so after the loop it holds the selected items plus one
            ' empty slot at the end.
            Dim z(0) As Object
            For A As Integer = 0 To y
                z(A) = ListBox_filtre.Items(List_filtre.SelectedIndices.Item(A))
                ReDim Preserve z(A + 1)
            Next
            ' The items are copied first, then each one is looked up by value in Actifs to pick
            ' the pays index.
            For A As Integer = 0 To y
                pays.SelectedIndex = Actifs.Items.IndexOf(z(A))
            Next

            Dezoom = False
            Orientation_30 = "Standard"
            Afficher_Mode(Orientation_30)
            Detail_30 = False
        End If
    End Sub

    Private Sub Marquage_thème_pays_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim other As Object
        other = sender
        By_Pays.Width = 155
        By_Lot.Width = 155
        Bouton_Rouge.Text = Label_Help.GetToolTip(other).Replace("Informations pour : ", "")
        '-------------------------- Pour une remise à zéro des timbres--------------------------
        If pays.SelectedItems.Count <> 0 Or List_filtre.SelectedItems.Count <> 0 Or For_prog.SelectedItems.Count <> 0 Or For_theme.SelectedItems.Count <> 0 Then
            ReSet_choix_theme_pays_mat()
        End If
    End Sub

    Private Sub Choix_Pays_Lots_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim Index_Pays_Lots As Integer = Pays_Lots.SelectedIndex
            Ancien_Lot = Choix_Pays_Lots.SelectedIndex

            ' When nothing is selected in Choix_Pays_Lots, leave without touching the other
            ' controls.
            If Ancien_Lot = -1 Then
                Exit Sub
            End If

            Choix_Pays_Lots2 = Choix_Pays_Lots.SelectedItem

            If Ancien_Lot = -1 Then
                idem.Enabled = False
                Exit Sub
            End If

            Pays_Lots.ClearSelected()
            idem.Enabled = True
            By_Materiaux.Enabled = False
            By_Mat.Enabled = False
            Lots.Enabled = False
            Filtre_Theme.Enabled = False
            Filtre_Materiau.Enabled = False
            Filtre_Filigrane.Enabled = False
            Catalogue.Text = "Catalogue"
            Catalogue.Enabled = False

            Dim Idem_pays As OleDbCommand = BddTimbres.CreateCommand

            If By_Pays.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                Idem_pays.CommandText = "SELECT Lot FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays_Lots2) + " ORDER BY Lot"
            End If

            ' A name found in both lists is queried as a lot, since this assignment comes last.
            If By_Lot.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                Idem_pays.CommandText = "SELECT Lot FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Pays_Lots2) + " ORDER BY Lot ASC"
            End If

            ' If the name is in neither list, the command has no text and ExecuteReader throws.
            ' The Catch then leaves silently, with the controls above already disabled.
            Dim DS_idem_Pays As OleDbDataReader = Idem_pays.ExecuteReader()
            Dim mmm As Object
            ' The previous idem index is kept before the list is refilled, so it can be restored
            ' afterwards.
            mmm = idem.SelectedIndex
            idem.Items.Clear()
            ' Index 0 is always "Tous les Lots", so the counts below subtract one: 4 items give "3
            ' Titres" and 2 give "1 Lot".
            idem.Items.Add("Tous les Lots")

            While DS_idem_Pays.Read = True
                idem.Items.Add(DS_idem_Pays.GetValue(0))
            End While

            DS_idem_Pays.Close()

            '-----------------------------------------Ici pour afficher le nombre ,dans idem------------------------

            If idem.Items.Count = 2 Then
                Titres.Text = (idem.Items.Count - 1).ToString & " Lot"
            ElseIf idem.Items.Count > 2 Then
                Titres.Text = (idem.Items.Count - 1).ToString & " Titres"
            Else
                Titres.Text = "Titres"
            End If

            If Ancien_Pays_Lots2 <> "" And mmm = -1 Then
                ' IndexOf matches by value and type, so the stored lot is found only when idem
                ' holds it as a Double. CDbl throws on non-numeric text, and the Catch then
                ' leaves.
                idem.SelectedIndex = idem.Items.IndexOf(CDbl(Ancien_Pays_Lots2))
                Ancien_Pays = idem.SelectedItem
            ElseIf idem.Items.Count > mmm Then
                ' With no previous selection, index 1 is chosen, which is the first real lot after
                ' "Tous les Lots".
                If mmm = -1 Then
                    mmm = 1
                End If
                idem.SelectedIndex = mmm
            Else
                ' When the old index lies beyond the new list, index 1 is selected and Pays_Lots
                ' gets back the index it had before ClearSelected.
                idem.SelectedIndex = 1
                Pays_Lots.SelectedIndex = Index_Pays_Lots
            End If

            TicketcataloguesDataGridView.Columns(7).HeaderText = "Filigranes du Pays"

            If Choix_Pays_Lots2 = "T.P" Then
                TicketcataloguesDataGridView.Columns(7).HeaderText = "Filigranes des Lots"
                ' For each special lot, id_30 and Pays_Lots.SelectedIndex are set to the same
                ' value. T.P exits before the T.N check is reached.
                id_30 = 9
                Pays_Lots.SelectedIndex = 9
                Affiche_Lots()
                Exit Sub
            End If

            If Choix_Pays_Lots2 = "T.N" Then
                '-----------------------------Ici, option choix pays/lots--------------
                TicketcataloguesDataGridView.Columns(7).HeaderText = "Filigranes du Pays"
                id_30 = 10
                Pays_Lots.SelectedIndex = 10
                Affiche_Lots()
            End If
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub returnTotimbres(ByVal sender As Object, ByVal e As System.EventArgs)
        '------------------------ gestion de toutes les procédures dont la valeur pays_Lots2 est déclarée----------------------------------------------
        If idem.SelectedIndex <> (-1) Then
            ' While paused, only the Pays_Lots controls are re-enabled; the grid and the
            ' selections stay as they are.
            If App_Paused_30 Then

                Pays_Lots.Enabled = True
                Lots.Enabled = False
                Valider_Pays_Lots.Enabled = True
                Filtre_Theme.Enabled = False
                Filtre_Materiau.Enabled = False
                Filtre_Filigrane.Enabled = False
            Else
                TicketcataloguesDataGridView.Rows.Clear()
                By_Mat.SelectedIndex = 0
                By_Mat.Enabled = False
                Dim g As Object = Pays_Lots.SelectedIndex
                Ancien_Index_Recherche = -1
                ' Clearing before assigning the same index again makes it a change, so the
                ' selection events fire even though the index ends up unchanged.
                Pays_Lots.ClearSelected()
                Pays_Lots.SelectedIndex = g
            End If
        End If
    End Sub


End Class
