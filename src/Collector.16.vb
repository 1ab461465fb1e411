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

    Private Sub Choix_Pays_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Timbres.Click
        '-------------------------Ici, il faut imposer que la listeboite des pays ait la même largeur que la listeboite des lots
        Liste_Pays.Width = 155
        ' All three lists get the same width here, whatever CheckBox_LongPays holds.
        Liste_Lots_Thèmes.Width = 155
        Liste_Années.Width = 155
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(Liste_Timbres).Replace("Informations pour : ", "")
        '-------------------------- Pour une remise à zéro des timbres--------------------------
        If Liste_Timbres.SelectedItems.Count <> 0 Or Liste_Timbres2.SelectedItems.Count <> 0 Or ListBox_Mancoliste.SelectedItems.Count <> 0 Or ListBox_Dispoliste.SelectedItems.Count <> 0 Then
            ReSet_choix_theme_pays_mat()
        End If

    End Sub

    Private Sub Champ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Choix_Archive.TextChanged, Recto_Verso.TextChanged, ComboBox_Lots.TextChanged, RichTextBox_Observation.TextChanged, TextBox_Description.TextChanged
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

        If sender.Name = "ComboBox_Lots" Then
            ' T.N and T.P lots lock the lot and denomination fields and leave at once; any other
            ' lot text unlocks them again.
            If ComboBox_Lots.Text = "T.N" Then
                ComboBox_Lots.Enabled = False
                Denomination.Enabled = False
                Choix_Denomination.Enabled = False
                Num_Denomination.Enabled = False
                Choix_Denomination.BackColor = Color.WhiteSmoke
                Num_Denomination.BackColor = Color.WhiteSmoke
                Exit Sub
            End If
            If ComboBox_Lots.Text = "T.P" Then
                ComboBox_Lots.Enabled = False
                Denomination.Enabled = False
                Choix_Denomination.Enabled = False
                Num_Denomination.Enabled = False
                Choix_Denomination.BackColor = Color.WhiteSmoke
                Num_Denomination.BackColor = Color.WhiteSmoke
                Exit Sub
            End If
            ComboBox_Lots.Enabled = True
            Denomination.Enabled = True
            Choix_Denomination.Enabled = True
            Num_Denomination.Enabled = True
            Choix_Denomination.BackColor = Color.LemonChiffon
            Num_Denomination.BackColor = Color.LemonChiffon
        End If

        If sender.Name = "RichTextBox_Observation" Then
            Label_Car_Obs.Text = RichTextBox_Observation.Text.Length & " caractères"
        End If

        If sender.Name = "TextBox_Description" Then
            Label_Car_Desc.Text = TextBox_Description.Text.Length & " caractères"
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

    Private Sub Choix_Lots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Lots_Thèmes.SelectedIndexChanged, Liste_Pays.SelectedIndexChanged
        ' A country picked in Liste_Pays comes here too: its twin in Collector.14
        ' (Pays_SelectedIndexChanged) builds every query from hidden texts. The lot choice is
        ' cleared, and each query below takes its Pays branch.
        If sender Is Liste_Pays Then
            If Liste_Pays.SelectedIndex = -1 Then Exit Sub
            Choix_Pays = Liste_Pays.SelectedItem
            Liste_Lots_Thèmes.ClearSelected()
        End If
        Detail_30 = False
        Debrayage_30 = 0
        Choix_Lot = Liste_Lots_Thèmes.SelectedItem
        Ancien_Pays_Lot2 = Liste_Lots_Thèmes.SelectedIndex
        Initialise_Controles()

        If Choix_Lot <> "" Or sender Is Liste_Pays Then
            If Choix_Lot <> "" Then
                Liste_Pays.ClearSelected()
                ' Choix_Pays is emptied here, so each query below takes its Lot branch.
                Choix_Pays = ""

                ' A lot containing "T." that is not exactly T.N or T.P leaves the list mode 뀭꿿 and the
                ' display mode as they were.
                If InStr(Choix_Lot, "T.") = 0 Then
                    뀭꿿 = "Standard"
                    Changer_Type_Affichage("Standard")
                End If
                If Choix_Lot = "T.N" Then
                    뀭꿿 = "Special_TN"
                    Changer_Type_Affichage("Special_TN")
                End If
                If Choix_Lot = "T.P" Then
                    뀭꿿 = "Special_TP"
                    Changer_Type_Affichage("Special_TP")
                End If
            Else
                뀭꿿 = "Standard"
                Changer_Type_Affichage("Standard")
                ComboBox_Pays.Text = Choix_Pays
            End If

            ComboBox_Lots.Text = Choix_Lot

            'Utilisation de la base BddTimbres pour renseigner les listes
            Dim Cmd_Lot As OleDbCommand = BddTimbres.CreateCommand
            ' The years of the country or of the lot, once each: Collector.14 reads the chosen year
            ' (zx) from Liste_Années to list its stamps.
            If Choix_Pays <> "" Then
                Cmd_Lot.CommandText = "SELECT DISTINCT Année FROM Timbres WHERE Pays = ? ORDER BY Année"
                Cmd_Lot.Parameters.AddWithValue("@Pays", Choix_Pays)
            End If
            If Choix_Lot <> "" Then
                Cmd_Lot.CommandText = "SELECT DISTINCT Année FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY Année "
            End If
            Dim Data_Lot As OleDbDataReader = Cmd_Lot.ExecuteReader()

            Liste_Années.Items.Clear()
            Liste_Timbres.Items.Clear()
            Liste_Timbres2.Items.Clear()
            ListBox_Mancoliste.Items.Clear()
            ListBox_Dispoliste.Items.Clear()
            While Data_Lot.Read = True
                Liste_Années.Items.Add(Data_Lot.GetValue(0))
            End While
            ' One row shows "Lot" and several show the count, e.g. 3 rows give "3 Titres". No row
            ' resets both labels to their plain captions.
            If Liste_Années.Items.Count <> 0 Then
                If Liste_Années.Items.Count = 1 Then
                    Nombre_Lot.Text = "Lot"
                End If
                If Liste_Années.Items.Count > 1 Then
                    Nombre_Lot.Text = Liste_Années.Items.Count & " Titres"
                End If
            Else
                Nombre_Lot.Text = "Titres"
                Nombre_Timbre.Text = "Timbres"
            End If
            ' Str keeps a leading space for the sign, so a count of 3 shows as " 3".
            TextBox_Nb_Années.Text = Str(Liste_Années.Items.Count)
            Nombre_Pays.Text = ""
            Data_Lot.Close()

            ActiverPagesEtapes(False, True, False)

            historiquePays.Enabled = False
            Historique_Filtre.Enabled = False
            Cadre_Historique.BackColor = Color.WhiteSmoke

            '------------------------------------------------------------Méthode d'affichage plus rapide-------------------------------------------

            Dim view_Lot As OleDbCommand = BddTimbres.CreateCommand

            If Choix_Pays <> "" Then
                view_Lot.CommandText = "SELECT DISTINCT Pays FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays) + " ORDER BY Pays" & " ASC"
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
                view_Lot_Proveniences.CommandText = "SELECT DISTINCT HistoriqueTimbre FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays) + " ORDER BY HistoriqueTimbre" & " Asc"
            End If

            If Choix_Lot <> "" Then
                view_Lot_Proveniences.CommandText = "SELECT DISTINCT HistoriqueTimbre FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Lot) + " ORDER BY HistoriqueTimbre" & " Asc"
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

    Private Sub Choix_Lot_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Lots_Thèmes.Click

        '------------------------Ici, il faut imposer que la liste boite des pays ait la même largeur que la listeboite des lots
        If CheckBox_LongPays.Checked Then
            Liste_Pays.Width = 155
            Liste_Lots_Thèmes.Width = 240
            Liste_Années.Width = 155
        End If

        ' The tooltip text, without its "Informations pour : " prefix, becomes the caption of
        ' Label_ListeTimbresInfoOrigine.
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(Liste_Lots_Thèmes).Replace("Informations pour : ", "")

        '-------------------------- Pour une remise à zéro des timbres--------------------------

        If Liste_Timbres.SelectedItems.Count <> 0 Or Liste_Timbres2.SelectedItems.Count <> 0 Or ListBox_Mancoliste.SelectedItems.Count <> 0 Or ListBox_Dispoliste.SelectedItems.Count <> 0 Then
            ReSet_choix_theme_pays_mat()
        End If

    End Sub

#End Region

    Private Sub Choix_pays_mat(ByVal sender As Object, ByVal e As System.EventArgs) Handles Liste_Timbres2.SelectedIndexChanged

        ' Dezoom stops this handler from running again while it changes the Liste_Timbres selection itself.
        If Not Dezoom Then
            ' With nothing selected y is -1, both loops are skipped, and Liste_Timbres is left cleared.
            Dim y As Object = Liste_Timbres2.SelectedItems.Count - 1
            Dezoom = True
            Liste_Timbres.ClearSelected()

            ' z grows by one slot per pass, so after the loop it holds the selected items plus one
            ' empty slot at the end.
            Dim z(0) As Object
            For A As Integer = 0 To y
                z(A) = ListBox_Clés_Collection.Items(Liste_Timbres2.SelectedIndices.Item(A))
                ReDim Preserve z(A + 1)
            Next
            ' The items are copied first, then each one is looked up by value in ListBox_Clés_Timbres
            ' to pick the Liste_Timbres index.
            For A As Integer = 0 To y
                Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(z(A))
            Next

            Dezoom = False
            뀭꿿 = "Standard"
            Changer_Type_Affichage(뀭꿿)
            Detail_30 = False
        End If
    End Sub

    Private Sub Marquage_thème_pays_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Liste_Timbres2.Click, ListBox_Mancoliste.Click, ListBox_Dispoliste.Click

        Dim other As Object
        other = sender
        Liste_Pays.Width = 155
        Liste_Lots_Thèmes.Width = 155
        Label_ListeTimbresInfoOrigine.Text = ToolTip_Aide.GetToolTip(other).Replace("Informations pour : ", "")
        '-------------------------- Pour une remise à zéro des timbres--------------------------
        If Liste_Timbres.SelectedItems.Count <> 0 Or Liste_Timbres2.SelectedItems.Count <> 0 Or ListBox_Mancoliste.SelectedItems.Count <> 0 Or ListBox_Dispoliste.SelectedItems.Count <> 0 Then
            ReSet_choix_theme_pays_mat()
        End If
    End Sub

    Private Sub Choix_Pays_Lots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox_Pays_Lots.Click

        Try
            Dim Index_Pays_Lots As Integer = ListBox_Recherches.SelectedIndex
            Ancien_Lot = ListBox_Pays_Lots.SelectedIndex

            ' When nothing is selected in ListBox_Pays_Lots, leave without touching the other
            ' controls.
            If Ancien_Lot = -1 Then
                Exit Sub
            End If

            Choix_Pays_Lots2 = ListBox_Pays_Lots.SelectedItem

            If Ancien_Lot = -1 Then
                ListBox_Années.Enabled = False
                Exit Sub
            End If

            ListBox_Recherches.ClearSelected()
            ListBox_Années.Enabled = True
            By_Materiaux.Enabled = False
            ComboBox_Filtrer_Recherche.Enabled = False
            Lots_Recherche.Enabled = False
            Filtre_Theme.Enabled = False
            Filtre_Materiau.Enabled = False
            Filtre_Filigrane.Enabled = False
            Bouton_Catalogue.Text = "Catalogue"
            Bouton_Catalogue.Enabled = False

            Dim Idem_pays As OleDbCommand = BddTimbres.CreateCommand

            If Liste_Pays.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                Idem_pays.CommandText = "SELECT DISTINCT Année FROM Timbres " & "WHERE Pays=" + GetStringSQL(Choix_Pays_Lots2) + " ORDER BY Année"
            End If

            ' A name found in both lists is queried as a lot, since this assignment comes last.
            If Liste_Lots_Thèmes.Items.IndexOf(Choix_Pays_Lots2) <> -1 Then
                Idem_pays.CommandText = "SELECT DISTINCT Année FROM Timbres " & "WHERE Lot=" + GetStringSQL(Choix_Pays_Lots2) + " ORDER BY Année ASC"
            End If

            ' If the name is in neither list, the command has no text and ExecuteReader throws.
            ' The Catch then leaves silently, with the controls above already disabled.
            Dim DS_idem_Pays As OleDbDataReader = Idem_pays.ExecuteReader()
            Dim mmm As Object
            ' The previous ListBox_Années index is kept before the list is refilled, so it can be restored
            ' afterwards.
            mmm = ListBox_Années.SelectedIndex
            ListBox_Années.Items.Clear()
            ' Index 0 is always "Tous les Lots", so the counts below subtract one: 4 items give "3
            ' Titres" and 2 give "1 Lot".
            ListBox_Années.Items.Add("Tous les Lots")

            While DS_idem_Pays.Read = True
                ListBox_Années.Items.Add(DS_idem_Pays.GetValue(0))
            End While

            DS_idem_Pays.Close()

            '-----------------------------------------Ici pour afficher le nombre ,dans ListBox_Années------------------------

            If ListBox_Années.Items.Count = 2 Then
                Titres.Text = (ListBox_Années.Items.Count - 1).ToString & " Lot"
            ElseIf ListBox_Années.Items.Count > 2 Then
                Titres.Text = (ListBox_Années.Items.Count - 1).ToString & " Titres"
            Else
                Titres.Text = "Titres"
            End If

            If Ancien_Pays_Lots2 <> "" And mmm = -1 Then
                ' IndexOf matches by value and type, so the stored year is found only when ListBox_Années
                ' holds it as a Double. CDbl throws on non-numeric text, and the Catch then
                ' leaves.
                ListBox_Années.SelectedIndex = ListBox_Années.Items.IndexOf(CDbl(Ancien_Pays_Lots2))
                Ancien_Pays = ListBox_Années.SelectedItem
            ElseIf ListBox_Années.Items.Count > mmm Then
                ' With no previous selection, index 1 is chosen, which is the first year after
                ' "Tous les Lots".
                If mmm = -1 Then
                    mmm = 1
                End If
                ListBox_Années.SelectedIndex = mmm
            Else
                ' When the old index lies beyond the new list, index 1 is selected and ListBox_Recherches
                ' gets back the index it had before ClearSelected.
                ListBox_Années.SelectedIndex = 1
                ListBox_Recherches.SelectedIndex = Index_Pays_Lots
            End If

            DataGrid_Listes.Columns(7).HeaderText = "Filigranes du Pays"

            If Choix_Pays_Lots2 = "T.P" Then
                DataGrid_Listes.Columns(7).HeaderText = "Filigranes des Lots"
                ' For each special lot, id_30 and ListBox_Recherches.SelectedIndex are set to the same
                ' value. T.P exits before the T.N check is reached.
                id_30 = 9
                ListBox_Recherches.SelectedIndex = 9
                Affiche_Lots()
                Exit Sub
            End If

            If Choix_Pays_Lots2 = "T.N" Then
                '-----------------------------Ici, option choix pays/lots--------------
                DataGrid_Listes.Columns(7).HeaderText = "Filigranes du Pays"
                id_30 = 10
                ListBox_Recherches.SelectedIndex = 10
                Affiche_Lots()
            End If
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Private Sub returnTotimbres(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox_Années.SelectedIndexChanged
        '------------------------ gestion de toutes les procédures dont la valeur pays_Lots2 est déclarée----------------------------------------------
        If ListBox_Années.SelectedIndex <> (-1) Then
            ' While paused, only the ListBox_Recherches controls are re-enabled; the grid and the
            ' selections stay as they are.
            If App_Paused_30 Then

                ListBox_Recherches.Enabled = True
                Lots_Recherche.Enabled = False
                Valider_Pays_Lots.Enabled = True
                Filtre_Theme.Enabled = False
                Filtre_Materiau.Enabled = False
                Filtre_Filigrane.Enabled = False
            Else
                DataGrid_Listes.Rows.Clear()
                ComboBox_Filtrer_Recherche.SelectedIndex = 0
                ComboBox_Filtrer_Recherche.Enabled = False
                Dim g As Object = ListBox_Recherches.SelectedIndex
                Ancien_Index_Recherche = -1
                ' Clearing before assigning the same index again makes it a change, so the
                ' selection events fire even though the index ends up unchanged.
                ListBox_Recherches.ClearSelected()
                ListBox_Recherches.SelectedIndex = g
            End If
        End If
    End Sub

    ' Texte comparé par Champ_TextChanged : sans les espaces de début et de fin (Nothing donne "").
    Private Function Nettoyer(ByVal Texte As String) As String
        Return Trim(Texte)
    End Function

    '-------------------------- Remise à zéro de la recherche : aucun timbre sélectionné, fiche vidée--------------------------
    Private Sub Bouton_RAZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_RAZ.Click
        Liste_Timbres.ClearSelected()
        Liste_Timbres2.ClearSelected()
        ListBox_Mancoliste.ClearSelected()
        ListBox_Dispoliste.ClearSelected()
        Initialise_Controles()
        Bouton_RAZ.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Affiche dans la grille des recherches les timbres du lot spécial choisi : la Mancoliste pour
    ''' le type 9 (lot T.P), la Dispoliste pour le type 10 (lot T.N).
    ''' </summary>
    Private Sub Affiche_Lots()
        Dim Lot_Spécial As String = If(id_30 = 9, "T.P", "T.N")
        zp = uSQL.uAllFields & uSQL.uAndNotLike & GetStringSQL(Lot_Spécial) & " ORDER BY Numero"
        Lire_Timbres_Recherche()
    End Sub

End Class
