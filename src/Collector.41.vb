Imports System.Data.OleDb
Imports System.Threading.Thread
Imports Microsoft.Office.Interop
Imports Collector.printing.preview
Imports Collector.Constantes
Imports Collector.Module1
Imports Collector.Outils
Imports System.Drawing.Printing

Partial Public Class Collector
    Inherits Form

    Private importfaciale As Double ' Total de la valeur faciale
    Private importcataloguetimbr As Double ' Total de la valeur catalogue
    Private importdivers As Double ' Total des équilibrages
    Private importneuf As Double ' Total des timbres non oblitérés
    Private importcataloguedivers As Double ' Total *catalogue des équilibrages
    Private importcatalogueneuf As Double ' Total *catalogue des timbres n.o.
    Private IndexCell As Integer ' Colonne de la cellule en cours de modification

    ' Exporte vers code couleur
    Public Function WriteCouleur(ByVal Texte As String) As Object
        ' Returns the hex code of the first constant that Texte equals, testing them from
        ' GlobalForm down to Jaune1, and "#000000" when none match. For example, Orange1 gives
        ' "#FF8C00". If two constants shared a value, only the earlier branch could ever be
        ' reached.
        WriteCouleur = "#000000"
        If Texte = GlobalForm Then
            WriteCouleur = "#000000"
        ElseIf Texte = bleu_clair Then
            WriteCouleur = "#00BFFF"
        ElseIf Texte = GrisCase Then
            WriteCouleur = "#8B0000"
        ElseIf Texte = vertSave Then
            WriteCouleur = "#008000"
        ElseIf Texte = jauneSave Then
            WriteCouleur = "#DAA520"
        ElseIf Texte = Orange1 Then
            WriteCouleur = "#FF8C00"
        ElseIf Texte = Orange2 Then
            WriteCouleur = "#B22222"
        ElseIf Texte = Rose1 Then
            WriteCouleur = "#C71585"
        ElseIf Texte = Rose2 Then
            WriteCouleur = "#800080"
        ElseIf Texte = Bleu3 Then
            WriteCouleur = "#9400D3"
        ElseIf Texte = Bleu4 Then
            WriteCouleur = "#1E90FF"
        ElseIf Texte = Bleu5 Then
            WriteCouleur = "#00FFFF"
        ElseIf Texte = Vert1 Then
            WriteCouleur = "#00008B"
        ElseIf Texte = Vert2 Then
            WriteCouleur = "#6A5ACD"
        ElseIf Texte = Jaune1 Then
            WriteCouleur = "#00FF7F"
        End If
    End Function

    ' Exporte vers code couleur
    Public Function GetCouleur(ByVal Texte As String) As Object
        ' Reverse of WriteCouleur: maps each hex code back to its constant and falls back to
        ' GlobalForm for any unknown code. A round trip such as Rose1 to "#C71585" and back to
        ' Rose1 holds as long as every constant is distinct.
        GetCouleur = GlobalForm
        If Texte = "#000000" Then
            GetCouleur = GlobalForm
        ElseIf Texte = "#00BFFF" Then
            GetCouleur = bleu_clair
        ElseIf Texte = "#8B0000" Then
            GetCouleur = GrisCase
        ElseIf Texte = "#008000" Then
            GetCouleur = vertSave
        ElseIf Texte = "#DAA520" Then
            GetCouleur = jauneSave
        ElseIf Texte = "#FF8C00" Then
            GetCouleur = Orange1
        ElseIf Texte = "#B22222" Then
            GetCouleur = Orange2
        ElseIf Texte = "#C71585" Then
            GetCouleur = Rose1
        ElseIf Texte = "#800080" Then
            GetCouleur = Rose2
        ElseIf Texte = "#9400D3" Then
            GetCouleur = Bleu3
        ElseIf Texte = "#1E90FF" Then
            GetCouleur = Bleu4
        ElseIf Texte = "#00FFFF" Then
            GetCouleur = Bleu5
        ElseIf Texte = "#00008B" Then
            GetCouleur = Vert1
        ElseIf Texte = "#6A5ACD" Then
            GetCouleur = Vert2
        ElseIf Texte = "#00FF7F" Then
            GetCouleur = Jaune1
        End If
    End Function

    ' Rempli la liste déroulante des lots
    Private Sub ChargeComboLot(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboLot.DropDown
        ' On efface la liste si elle n'est pas vide
        If Choix_Pays = Empty And Choix_Lot = Empty Then Exit Sub
        ' Leaves unless the typed text is non-empty and not already in the list. With "Lot A"
        ' typed and absent, IndexOf gives -1, the inner test is True and loading goes on. With an
        ' empty box, or text already listed, the list stays as it is.
        If Not (ComboLot.Items.IndexOf(ComboLot.Text) = -1 And Not ComboLot.Text = Empty) Then Exit Sub

        ' On cherche les données
        Dim MachinBddTimbres As OleDbCommand = BddTimbres.CreateCommand
        ' When both a country and a lot are chosen, the lot query below overwrites this one, so
        ' the lot choice wins.
        If Not Choix_Pays = Empty Then MachinBddTimbres.CommandText = CommandeLot + GetStringSQL(Choix_Pays) + OrderLot
        If Not Choix_Lot = Empty Then MachinBddTimbres.CommandText = CommandeLotDuLot + GetStringSQL(Choix_Lot) + OrderLotDuLot
        Dim UnMachinBddTimbres As OleDbDataReader = MachinBddTimbres.ExecuteReader()

        ' On rempli la liste déroulante
        ComboLot.Items.Clear()
        ' The list is emptied and the typed text is put back first, so the user's entry stays at
        ' index 0 above the database values.
        ComboLot.Items.Add(ComboLot.Text)

        Do While UnMachinBddTimbres.Read()
            ' Skips null values and values already listed, so each lot appears once even if the
            ' query returns it several times.
            If Not IsDBNull(UnMachinBddTimbres.GetValue(0)) And ComboLot.Items.IndexOf(UnMachinBddTimbres.GetValue(0)) = -1 Then ComboLot.Items.Add(UnMachinBddTimbres.GetValue(0))
        Loop

        ' Closing the reader frees the shared connection for the next command run on BddTimbres.
        UnMachinBddTimbres.Close()

    End Sub

    ' Rempli la liste déroulante des pays
    Private Sub ChargeComboPays(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Activités.DropDown
        ' On cherche les données
        Dim MachinBddTimbres As OleDbCommand = BddTimbres.CreateCommand
        MachinBddTimbres.CommandText = CommandePays
        Dim UnMachinBddTimbres As OleDbDataReader = MachinBddTimbres.ExecuteReader()

        ' On rempli la liste déroulante
        If ComboBox_Activités.Items.IndexOf(ComboBox_Activités.Text) = -1 And Not ComboBox_Activités.Text = Empty Then ComboBox_Activités.Items.Add(ComboBox_Activités.Text)

        Do While UnMachinBddTimbres.Read()
            ' Unlike the lot list, this list is never cleared, so items build up across drop-downs
            ' and only the IndexOf test keeps out duplicates.
            If Not IsDBNull(UnMachinBddTimbres.GetValue(0)) And ComboBox_Activités.Items.IndexOf(UnMachinBddTimbres.GetValue(0)) = -1 Then ComboBox_Activités.Items.Add(UnMachinBddTimbres.GetValue(0))
        Loop

        UnMachinBddTimbres.Close()

    End Sub

    ' Rempli la liste déroulante des langues
    Private Sub ChargeComboLangue(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_Produits.DropDown
        ' On cherche les données
        Dim MachinBddTimbres As OleDbCommand = BddTimbres.CreateCommand
        MachinBddTimbres.CommandText = CommandeLangue
        Dim UnMachinBddTimbres As OleDbDataReader = MachinBddTimbres.ExecuteReader()

        ' On rempli la liste déroulante
        If ComboBox_Produits.Items.IndexOf(ComboBox_Produits.Text) = -1 And Not ComboBox_Produits.Text = Empty Then ComboBox_Produits.Items.Add(ComboBox_Produits.Text)

        Do While UnMachinBddTimbres.Read()
            If Not IsDBNull(UnMachinBddTimbres.GetValue(0)) And ComboBox_Produits.Items.IndexOf(UnMachinBddTimbres.GetValue(0)) = -1 Then ComboBox_Produits.Items.Add(UnMachinBddTimbres.GetValue(0))
        Loop

        UnMachinBddTimbres.Close()

    End Sub

    ' Valide le nouveau pays saisi
    Private Sub TransmettreNouveauPays(ByVal sender As Object, ByVal e As System.EventArgs) Handles Bouton_AjoutActivité.Click
        ' Ajout d'un nouveau pays dans la base
        '-------------------------------------
        Champ(1) = ""            ' Blocage du champ "Type"
        ' Each Champ slot is matched to a fixed place in the insert statement built below. Slots 7
        ' to 9 are not filled here and are not used in that statement.
        Champ(2) = GetStringSQL("R") ' Statut 
        Champ(3) = GetStringSQL(ComboBox_Activités.Text)
        Champ(4) = GetStringSQL(ComboBox_Produits.Text)
        Champ(5) = GetDoubleSQL(TextBox_CoteActivité.Text)
        Champ(6) = GetDoubleSQL(TextBox_Prix.Text)
        Champ(10) = GetStringSQL(TextBox_ObsActivité.Text)
        Champ(11) = GetStringPays("A")
        Champ(12) = GetStringSQL(CStr(Calendrier.SelectionRange.Start))

        Dim Machin2BddTimbres As OleDbCommand = BddTimbres.CreateCommand
        Machin2BddTimbres.CommandText = ClefMax
        Dim UnMachin2BddTimbres As OleDbDataReader = Machin2BddTimbres.ExecuteReader()
        UnMachin2BddTimbres.Read()
        ' The new key is the current maximum plus one, or 1 when the table has no rows and the
        ' maximum is null. For example, a maximum of 41 gives 42.
        If IsDBNull(UnMachin2BddTimbres.GetValue(0)) Then
            Clef_Max = 1
        Else
            Clef_Max = UnMachin2BddTimbres.GetValue(0) + 1
        End If
        UnMachin2BddTimbres.Close()

        ' The Using block disposes BddTimbres when it ends, on success or failure, which is why a
        ' new connection is opened afterwards.
        Using BddTimbres
            Try
                ConnectBddTimbres = BddTimbres.BeginTransaction
                RequeteBddTimbres.Connection = BddTimbres
                RequeteBddTimbres.Transaction = ConnectBddTimbres

                ' Str renders the key with a leading space for positive numbers, for example "
                ' 42", inside the statement.
                RequeteBddTimbres.CommandText = RequeteIdentSt & Str(Clef_Max) & RequeteIdentFin & Champ(1) & RequeteTirt & Champ(2) & RequeteVirg & Champ(3) & RequeteVirg & Champ(4) & RequeteVirg & Champ(5) & RequeteVirg & Champ(6) & RequeteApost & Champ(10) & RequeteVirg & Champ(11) & RequeteVirg & Champ(12) & RequeteSep

                ' The insert and the commit run inside the transaction, so the new row is kept
                ' only if Commit is reached.
                RequeteBddTimbres.ExecuteNonQuery()
                ConnectBddTimbres.Commit()
                BddTimbres.Close()

            Catch ex As Exception
                ' On any error the connection is closed and the message is shown. Execution then
                ' continues to reopen the connection and reload the screens.
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End Using

        ' Retour dans la base
        BddTimbres = New OleDbConnection(ConnexionBddTimbres)
        BddTimbres.Open()

        ' -------- Rechargement grille gestion des pays ----

        ' On lit les données dans la base
        AfficherListePays()
        ChargeComboLot(Nothing, Nothing)
        AfficherBilan()
    End Sub

    ' Rempli la liste déroulante des franchises postales
    Private Sub ChargeComboFranchise(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFranchisePostale.DropDown
        ' On cherche les données
        Dim MachinBddTimbres As OleDbCommand = BddTimbres.CreateCommand
        MachinBddTimbres.CommandText = CommandeFranchise
        Dim UnMachinBddTimbres As OleDbDataReader = MachinBddTimbres.ExecuteReader()

        ' On rempli la liste déroulante
        If ComboFranchisePostale.Items.IndexOf(ComboFranchisePostale.Text) = -1 And Not ComboFranchisePostale.Text = Empty Then ComboFranchisePostale.Items.Add(ComboFranchisePostale.Text)

        Do While UnMachinBddTimbres.Read()
            If Not IsDBNull(UnMachinBddTimbres.GetValue(0)) And ComboFranchisePostale.Items.IndexOf(UnMachinBddTimbres.GetValue(0)) = -1 Then ComboFranchisePostale.Items.Add(UnMachinBddTimbres.GetValue(0))
        Loop

        UnMachinBddTimbres.Close()
    End Sub

    ' Affiche la liste des pays ( et des sommes associée )
    Private Sub AfficherListePays()
        Dim MachinBddTimbres As OleDbCommand = BddTimbres.CreateCommand
        MachinBddTimbres.CommandText = CommandePaysGestion
        Dim UnMachinBddTimbres As OleDbDataReader = MachinBddTimbres.ExecuteReader()
        Dim i As Integer ' Compteur
        DataGrid_Activités.Rows.Clear() ' On efface les données précédentes

        i = 0
        ' All totals restart at zero on each reload, so they reflect only the rows read in this
        ' pass.
        importfaciale = 0 ' Re-initialisation des sommes pour grille de gestion des lots
        importcataloguetimbr = 0
        total = 0
        importdivers = 0
        importneuf = 0
        importcatalogueneuf = 0
        importcataloguedivers = 0

        With DataGrid_Activités
            ' Seven columns: the key, the first 10 characters of field 8, then lot, country, type,
            ' face value and catalogue value.
            .ColumnCount = 7

            Do While UnMachinBddTimbres.Read()
                'Chargement de la grille principale
                .RowCount = i + 1

                .Item(0, i).Value = UnMachinBddTimbres.GetValue(0) ' On cherche la clef dans la première colonne

                .Item(1, i).Value = Strings.Left(UnMachinBddTimbres.GetValue(8), 10) ' Exprt
                .Item(1, i).ReadOnly = False
                .Item(2, i).Value = UnMachinBddTimbres.GetValue(3) ' Lot
                ' Null database values become Empty so that the InStr tests below and later edits
                ' always work on strings.
                If IsDBNull(.Item(2, i).Value) Then .Item(2, i).Value = Empty
                .Item(2, i).ReadOnly = False
                .Item(3, i).Value = UnMachinBddTimbres.GetValue(4) ' Pays
                If IsDBNull(.Item(3, i).Value) Then .Item(3, i).Value = Empty
                .Item(3, i).ReadOnly = False
                .Item(4, i).Value = UnMachinBddTimbres.GetValue(7) ' Type
                If IsDBNull(.Item(4, i).Value) Then .Item(4, i).Value = Empty
                .Item(4, i).ReadOnly = False
                .Item(5, i).Value = FormatCurrency(UnMachinBddTimbres.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True) ' Valeur faciale
                .Item(5, i).ReadOnly = False

                ' InStr returns the match position, which counts as True when non-zero. The amount
                ' added is the formatted currency text of the cell, not the raw field. A lot named
                ' "Divers Neuf" is counted in both the divers and the new-stamp totals.
                If InStr(.Item(2, i).Value, "Divers") Then importdivers = importdivers + .Item(5, i).Value
                If InStr(.Item(2, i).Value, "Nouveau") Or InStr(.Item(2, i).Value, "Neuf") Then importneuf = importneuf + .Item(5, i).Value

                .Item(6, i).Value = FormatCurrency(UnMachinBddTimbres.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True) ' Valeur catalogue
                .Item(6, i).ReadOnly = False

                ' Uses the same lot-name tests as the face-value totals, applied to the catalogue
                ' column, so each lot falls into the same groups in both sums.
                If InStr(.Item(2, i).Value, "Nouveau") Or InStr(.Item(2, i).Value, "Neuf") Then importcatalogueneuf = importcatalogueneuf + .Item(6, i).Value
                If InStr(.Item(2, i).Value, "Divers") Then importcataloguedivers = importcataloguedivers + .Item(6, i).Value

                i = i + 1

            Loop
            ' The reader is closed only after the loop, so the connection stays busy while the
            ' grid is filled.
            UnMachinBddTimbres.Close()
            .Focus()
        End With
    End Sub

    ' Début de la modification d'une cellule
    Private Sub DebutModifCellule(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGrid_Activités.CellBeginEdit
        ' A null cell is turned into Empty so that Champ(1) always receives a string value.
        If IsDBNull(DataGrid_Activités.CurrentCell.Value) Then DataGrid_Activités.CurrentCell.Value = Empty
        ' Records the value before editing, the row key from column 0 and the edited column, so
        ' the edit can be related to its database record once it ends.
        Champ(1) = DataGrid_Activités.CurrentCell.Value
        Clef_Lue = DataGrid_Activités.Item(0, DataGrid_Activités.CurrentCell.RowIndex).Value
        CptChamp = DataGrid_Activités.CurrentCell.ColumnIndex
        IndexCell = DataGrid_Activités.CurrentCell.ColumnIndex
    End Sub
    ' Modifie l'aspect de la cellule en cours
    Private Sub ModifCelluleActive(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Activités.CellEnter
        ' Guards the empty grid, where there is no current row to style.
        If DataGrid_Activités.Rows.Count = 0 Then Exit Sub
        DataGrid_Activités.CurrentRow.DefaultCellStyle.Font = New Font(DataGrid_Activités.Font, FontStyle.Bold)
        ' Tracks the column on entry, separately from IndexCell, which changes only when an edit
        ' begins.
        CptChamp = DataGrid_Activités.CurrentCell.ColumnIndex
    End Sub

    ''' <summary>
    ''' Montre les totaux que AfficherListePays a comptés, par les totaux de la grille (Collector.43).
    ''' </summary>
    Private Sub AfficherBilan()
        ' The four totals are passed through shared fields before Affiche_Totaux runs. The
        ' new-stamp face total goes into Total_Avant_Modification, the divers face total into
        ' Total_Après_Modification, the new-stamp catalogue total into Total_Différence and the
        ' divers catalogue total into Total_Avant_DGV_Modif. Calling this before AfficherListePays
        ' would show zeros or stale sums.
        Total_Avant_Modification = importneuf
        Total_Après_Modification = importdivers
        Total_Différence = importcatalogueneuf
        Total_Avant_DGV_Modif = importcataloguedivers
        Affiche_Totaux()
    End Sub

End Class
