Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private Total_DEBIT As Double
    Private Total_CREDIT As Double
    Private Total_DEBIT_Piece As Double
    Private Total_CREDIT_Piece As Double
    Private Total_COMPTE_DEBIT As Double
    Private Total_COMPTE_CREDIT As Double
    Private Total_CREDIT_A_PAYER As Double
    Private A_Ajouter As Boolean
    Private NB_Colonne As Integer

    ''' <summary>
    ''' Handles CellEndEdit, not a value-changed event. CptChamp picks which UPDATE prefix is used
    ''' for the row whose key is Clef_Lue, and only values 1 to 6 set CommandText. For any other
    ''' value the command has no text, so ExecuteNonQuery raises an error, the Catch shows it, and
    ''' nothing is committed. Amount edits (5 and 6) also shift the running totals in place instead
    ''' of reloading the grid.
    ''' </summary>
    Private Sub Clien_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid_Activités.CellEndEdit
        Dim MajBddTimbres As OleDbCommand

        ' Mise à jour(MAJ) de la cellule
        MajBddTimbres = BddTimbres.CreateCommand

        Dim Choix_Ligne As Object
        Dim Choix_Colonne As Object
        Choix_Ligne = DataGrid_Activités.CurrentCell.RowIndex
        Choix_Colonne = DataGrid_Activités.CurrentCell.ColumnIndex

        ' End Using disposes BddTimbres even after the explicit Close. That is why a new
        ' connection is built and opened after the block.
        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction
            MajBddTimbres.Connection = BddTimbres
            MajBddTimbres.Transaction = ConnectBddTimbres
            Try
                ' For CptChamp 1 the typed value is kept only when IsDate accepts it. Otherwise
                ' Champ(2) is replaced by the start of the calendar selection, so a date column
                ' never receives free text from this path.
                If CptChamp = 1 Then
                    Champ(2) = GetStringSQL(DataGrid_Activités.CurrentCell.Value)
                    If IsDate(DataGrid_Activités.CurrentCell.Value) Then
                    Else
                        Champ(2) = GetStringSQL(Calendrier.SelectionRange.Start)
                    End If
                    ' Str adds a leading space for non-negative numbers, so a key of 42 is
                    ' appended as " 42" after RETOUR_FACT_WHERE.
                    MajBddTimbres.CommandText = RETOUR_FACT_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 2 Then
                    Champ(2) = GetStringSQL(DataGrid_Activités.CurrentCell.Value)
                    MajBddTimbres.CommandText = NUMERO_PIECE_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 3 Then
                    Champ(2) = GetStringSQL(DataGrid_Activités.CurrentCell.Value)
                    MajBddTimbres.CommandText = ID_TIERS_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 4 Then
                    Champ(2) = GetStringSQL(DataGrid_Activités.CurrentCell.Value)
                    MajBddTimbres.CommandText = ID_MODELE_COMPTE_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                ' For CptChamp 5, non-numeric input and negative numbers both become 0. For
                ' example, "abc" stores 0, and -12 also stores 0. GetDoubleSQL formats the stored
                ' value, while the cell is rewritten with GetStringMonnaie so the grid shows the
                ' money format.
                If CptChamp = 5 Then
                    Dim ChampNUM As Object
                    ChampNUM = DataGrid_Activités.CurrentCell.Value     'Tel que saisi : GetDoubleSQL met le point de SQL

                    If IsNumeric(ChampNUM) Then
                    Else : ChampNUM = 0
                    End If
                    If ChampNUM < 0 Then
                        ChampNUM = 0
                    End If

                    Champ(2) = GetDoubleSQL(ChampNUM)

                    DataGrid_Activités.CurrentCell.Value = GetStringMonnaie(ChampNUM)
                    MajBddTimbres.CommandText = MONTANT_DEBIT_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                    Dim Col_Avant As Object
                    ' The edited cell is column 5, so subtracting 3 reaches column 2. After a
                    ' load, column 2 holds reader field 3, and the letters found there decide
                    ' which total moves.
                    Col_Avant = DataGrid_Activités.CurrentCell.ColumnIndex - 3
                    Dim Ligne_Avant As Object
                    Ligne_Avant = DataGrid_Activités.CurrentCell.RowIndex

                    ' InStr returns 0 when the letter is absent and a position otherwise, so the
                    ' Or is true if either letter appears. The total moves by the new value minus
                    ' Champ(1). With Champ(1) at 10 and a new amount of 25, Total_COMPTE_DEBIT
                    ' rises by 15.
                    If InStr(DataGrid_Activités.Item(Col_Avant, Ligne_Avant).Value, DISPARAIS_SANS_LETTER) Or InStr(DataGrid_Activités.Item(Col_Avant, Ligne_Avant).Value, TRAITE_PAR_LETTER) Then
                        Total_COMPTE_DEBIT = Total_COMPTE_DEBIT + GetStringMonnaie(Champ(2)) - GetStringMonnaie(Champ(1))
                    End If

                    If InStr(DataGrid_Activités.Item(Col_Avant, Ligne_Avant).Value, A_PAYER_LETTER) Then
                        Total_COMPTE_CREDIT = Total_COMPTE_CREDIT + GetStringMonnaie(Champ(2)) - GetStringMonnaie(Champ(1))
                    End If
                End If

                ' CptChamp 6 follows the same clamping as 5 but writes MONTANT_CREDIT_SQL. It
                ' subtracts 4 from column 6, which lands on the same column 2.
                If CptChamp = 6 Then
                    Dim ChampNUM As Object
                    ChampNUM = DataGrid_Activités.CurrentCell.Value     'Tel que saisi : GetDoubleSQL met le point de SQL

                    If IsNumeric(ChampNUM) Then
                    Else : ChampNUM = 0
                    End If
                    If ChampNUM < 0 Then
                        ChampNUM = 0
                    End If

                    Champ(2) = GetDoubleSQL(ChampNUM)
                    DataGrid_Activités.CurrentCell.Value = GetStringMonnaie(ChampNUM)
                    MajBddTimbres.CommandText = MONTANT_CREDIT_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                    Dim Col_Avant As Object
                    Col_Avant = DataGrid_Activités.CurrentCell.ColumnIndex - 4
                    Dim Ligne_Avant As Object
                    Ligne_Avant = DataGrid_Activités.CurrentCell.RowIndex

                    If InStr(DataGrid_Activités.Item(Col_Avant, Ligne_Avant).Value, DISPARAIS_SANS_LETTER) Or InStr(DataGrid_Activités.Item(Col_Avant, Ligne_Avant).Value, TRAITE_PAR_LETTER) Then
                        ' Unlike case 5, the credit column adjusts Total_CREDIT_Piece and
                        ' Total_CREDIT_A_PAYER. The full reload in AFFICHAGE fills those same
                        ' totals from column 6.
                        Total_CREDIT_Piece = Total_CREDIT_Piece + GetStringMonnaie(Champ(2)) - GetStringMonnaie(Champ(1))
                    End If

                    If InStr(DataGrid_Activités.Item(Col_Avant, Ligne_Avant).Value, A_PAYER_LETTER) Then
                        Total_CREDIT_A_PAYER = Total_CREDIT_A_PAYER + GetStringMonnaie(Champ(2)) - GetStringMonnaie(Champ(1))
                    End If

                End If

                ' Commit runs only after a successful write. If anything above throws, control
                ' jumps to the Catch, the connection is closed without Commit, and the message is
                ' shown to the user.
                MajBddTimbres.ExecuteNonQuery()      'Transaction écriture
                ConnectBddTimbres.Commit() 'Valider la transaction
                BddTimbres.Close()

            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Using

        ' The connection is rebuilt from APPPATH and left open. Other handlers, such as
        ' SupprimeEnregistrement and AFFICHAGE, call BddTimbres.CreateCommand directly and need it
        ' open.
        BddTimbres = New OleDbConnection(APPPATH)
        BddTimbres.Open()

        ' Only the totals area is refreshed here; the grid rows are not reloaded after a cell
        ' edit.
        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    ''' <summary>
    ''' RowCount is an Integer used as a condition, so any nonzero count passes. The key is read
    ''' from hidden-in-meaning column 0 of the current row, which AFFICHAGE fills from reader field
    ''' 0. The DELETE runs on the open shared connection without a transaction.
    ''' </summary>
    Private Sub SupprimeEnregistrement(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_SupprActivité.Click

        If DataGrid_Activités.RowCount Then
            Clef_Lue = CDbl(DataGrid_Activités.Item(0, DataGrid_Activités.CurrentCell.RowIndex).Value)

            'Code qui supprime cet enregistrement et son code est Clef_Lue

            Dim SelectBddTimbres As OleDbCommand
            SelectBddTimbres = BddTimbres.CreateCommand
            SelectBddTimbres.CommandText = DELETE_TIMBRES_SQL + Str(Clef_Lue)
            SelectBddTimbres.ExecuteNonQuery()
            ' AFFICHAGE reloads every row and recomputes all totals, so the grid drops the deleted
            ' line. The two calls after it repeat the totals refresh that AFFICHAGE already ends
            ' with.
            AFFICHAGE(Nothing, Nothing)

            Veriffie_Debit_Credit()
            Afficher_Entete()
        End If
    End Sub

    ''' <summary>
    ''' Builds one UPDATE from the form controls for the current grid row, writes it inside a
    ''' transaction, then patches the visible row and reloads the grid. The row index is saved first
    ''' so the selection can be restored after the reload.
    ''' </summary>
    Private Sub Changer_Entete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_ModActivité.Click

        If DataGrid_Activités.Rows.Count Then
            Dim Ligne_Trie As Object

            Ligne_Trie = DataGrid_Activités.CurrentCell.RowIndex
            ' Champ(1) and Champ(2) take the constants RETOUR_FACT and NUMERO_PIECE, while slots 3
            ' to 6 and 10 to 12 take SQL-formatted control values.
            Champ(1) = RETOUR_FACT

            Champ(2) = NUMERO_PIECE
            Champ(3) = GetStringSQL(ComboBox_Activités.Text)
            Champ(4) = GetStringSQL(ComboBox_Produits.Text)
            Champ(5) = GetDoubleSQL(TextBox_CoteActivité.Text)
            Champ(6) = GetDoubleSQL(TextBox_Prix.Text)
            Champ(10) = GetStringSQL(TextBox_ObsActivité.Text)

            Champ(11) = GetStringPays(Module1.PAYS)
            Champ(12) = GetStringSQL(Calendrier.SelectionRange.Start)

            Clef_Lue = CDbl(DataGrid_Activités.Item(0, DataGrid_Activités.CurrentCell.RowIndex).Value)

            Using BddTimbres  'BddTimbres assure qu'une fois utilisée, la connexion sera
                'automatiquement fermée

                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction          'Début de transaction
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    ' The Champ slots are spliced in the order 1, 3, 4, 10, 5, 6, 11, 12, each
                    ' between fixed fragments. Adding a field means inserting both a fragment and
                    ' a slot at the matching position.
                    RequeteBddTimbres.CommandText = ENTETE_SQL_NUMERO_DU_COMPTE + Champ(1) + ENTETE_SQL_FORMULE_Champ_2 + Champ(3) + ENTETE_SQL_FORMULE_Champ_3 + Champ(4) + ENTETE_SQL_FORMULE_Champ_4 + Champ(10) + ENTETE_SQL_FORMULE_Champ_5 + Champ(5) + ENTETE_SQL_FORMULE_Champ_6 + Champ(6) + ENTETE_SQL_FORMULE_Champ_7 + Champ(11) + ENTETE_SQL_FORMULE_Champ_8 + Champ(12) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                    RequeteBddTimbres.ExecuteNonQuery()      'Transaction écriture
                    ConnectBddTimbres.Commit() 'Valider la transaction
                    BddTimbres.Close()
                Catch ex As Exception   'En cas de défaut de connexion, au lieu de fermer le programme, 
                    ' il sera plutôt de rouvrir la bd
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using


            ' The Using block above disposed the connection, so a fresh open one is needed before
            ' AFFICHAGE queries again.
            BddTimbres = New OleDbConnection(APPPATH)
            BddTimbres.Open()
            '#########AFFICHAGE#######
            DataGrid_Activités.Item(2, DataGrid_Activités.CurrentCell.RowIndex).Value = ComboBox_Activités.Text
            ' These cell writes mirror the update in the grid. The reload that follows replaces
            ' the grid contents with what the database returns.
            DataGrid_Activités.Item(3, DataGrid_Activités.CurrentCell.RowIndex).Value = ComboBox_Produits.Text
            DataGrid_Activités.Item(4, DataGrid_Activités.CurrentCell.RowIndex).Value = TextBox_ObsActivité.Text
            If IsNumeric(TextBox_CoteActivité.Text) Then
                ' Non-numeric amount boxes display MONTANT_VIRGULE instead of a formatted value.
                DataGrid_Activités.Item(5, DataGrid_Activités.CurrentCell.RowIndex).Value = GetStringMonnaie(TextBox_CoteActivité.Text)
            Else : DataGrid_Activités.Item(5, DataGrid_Activités.CurrentCell.RowIndex).Value = MONTANT_VIRGULE
            End If
            If IsNumeric(TextBox_Prix.Text) Then
                DataGrid_Activités.Item(6, DataGrid_Activités.CurrentCell.RowIndex).Value = GetStringMonnaie(TextBox_Prix.Text)
            Else : DataGrid_Activités.Item(6, DataGrid_Activités.CurrentCell.RowIndex).Value = MONTANT_VIRGULE
            End If

            ' Left keeps the first 10 characters of the date's string form, dropping any time part
            ' that follows a 10-character date.
            DataGrid_Activités.Item(1, DataGrid_Activités.CurrentCell.RowIndex).Value = Microsoft.VisualBasic.Left(Calendrier.SelectionRange.Start, 10)

            AFFICHAGE(Nothing, Nothing)
            ' Restores the selection to the saved row index in column 1 after the grid is rebuilt.
            DataGrid_Activités.Item(1, CInt(Ligne_Trie)).Selected = True
            Afficher_Entete()
            Veriffie_Debit_Credit()
        End If
    End Sub

    ''' <summary>
    ''' Runs after every grid sort. When A_Ajouter is set, it moves the current cell once and then
    ''' clears the flag.
    ''' </summary>
    Private Sub TRIE_PAR_DATE(ByVal sender As Object, ByVal e As EventArgs) Handles DataGrid_Activités.Sorted
        If A_Ajouter Then

            Dim Ligne_Trie, Colonne_Trie As Object

            Ligne_Trie = DataGrid_Activités.CurrentCell.RowIndex
            Colonne_Trie = DataGrid_Activités.CurrentCell.ColumnIndex

            ' Tracing the arithmetic: at row 4 in a column other than NB_Colonne, the row becomes
            ' 5 and then 4 again, so it stays put. At row 4 in column NB_Colonne, it becomes 3. At
            ' row 0, it becomes -1 and is then clamped to 0.
            If Colonne_Trie <> NB_Colonne And Ligne_Trie <> 0 Then
                Ligne_Trie = Ligne_Trie + 1
            End If
            Ligne_Trie = Ligne_Trie - 1
            If Ligne_Trie = -1 Then
                Ligne_Trie = 0
            End If

            DataGrid_Activités.CurrentCell = DataGrid_Activités.Rows.Item(CInt(Ligne_Trie)).Cells.Item(Colonne_Trie)

            A_Ajouter = False

        End If

        ' The totals are refreshed after every sort, whether or not A_Ajouter was set.
        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    ''' <summary>
    ''' Reloads every record with AFFICHER_TOUT_SQL into 7 columns, zeroing all seven totals first.
    ''' Reader fields map to columns as 0 to 0, 8 to 1, 3 to 2, 4 to 3, 7 to 4, 5 to 5, and 6 to 6.
    ''' Column 2 is then scanned for the letters that route the amounts into totals.
    ''' </summary>
    Private Sub AFFICHAGE(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_ToutVoir.Click

        Dim SelectBddTimbres As OleDbCommand
        SelectBddTimbres = BddTimbres.CreateCommand

        'Commande pour l'affichage des enregistrements
        SelectBddTimbres.CommandText = AFFICHER_TOUT_SQL

        'Extracting the data into the DataTimbres object/variables
        Dim TimbresDonneesLu As OleDbDataReader

        TimbresDonneesLu = SelectBddTimbres.ExecuteReader

        ' NoRow starts at 0 because a VB Integer is initialised to zero.
        DataGrid_Activités.Rows.Clear()
        Dim NoRow As Integer       'Compteur de ligne 0

        'Pour le total pour chaque compte
        Total_CREDIT = 0 'Pour le total (Crédit ou Débit)
        Total_DEBIT = 0 '((Crédit ou Débit))
        Total_DEBIT_Piece = 0
        Total_COMPTE_CREDIT = 0
        Total_COMPTE_DEBIT = 0
        Total_CREDIT_Piece = 0
        Total_CREDIT_A_PAYER = 0

        DataGrid_Activités.ColumnCount = 7

        Do While TimbresDonneesLu.Read = True

            ' The row count grows one row per record, so Item(column, NoRow) always addresses a
            ' row that exists.
            DataGrid_Activités.RowCount = NoRow + 1

            DataGrid_Activités.Item(0, NoRow).Value = TimbresDonneesLu.GetValue(0)
            DataGrid_Activités.Item(1, NoRow).Value = Microsoft.VisualBasic.Left(TimbresDonneesLu.GetValue(8), 10)
            DataGrid_Activités.Item(1, NoRow).ReadOnly = False

            DataGrid_Activités.Item(2, NoRow).Value = TimbresDonneesLu.GetValue(3)
            ' DBNull is replaced with MONTANT_VIRGULE so the later InStr calls on column 2 receive
            ' a string.
            If IsDBNull(DataGrid_Activités.Item(2, NoRow).Value) Then DataGrid_Activités.Item(2, NoRow).Value = MONTANT_VIRGULE
            DataGrid_Activités.Item(2, NoRow).ReadOnly = False

            DataGrid_Activités.Item(3, NoRow).Value = TimbresDonneesLu.GetValue(4)
            If IsDBNull(DataGrid_Activités.Item(3, NoRow).Value) Then DataGrid_Activités.Item(3, NoRow).Value = MONTANT_VIRGULE
            DataGrid_Activités.Item(3, NoRow).ReadOnly = False

            DataGrid_Activités.Item(4, NoRow).Value = TimbresDonneesLu.GetValue(7)
            If IsDBNull(DataGrid_Activités.Item(4, NoRow).Value) Then DataGrid_Activités.Item(4, NoRow).Value = MONTANT_VIRGULE
            DataGrid_Activités.Item(4, NoRow).ReadOnly = False

            ' FormatCurrency uses 2 decimals, the default leading-digit setting, parentheses for
            ' negatives and digit grouping. The totals below add these formatted strings, relying
            ' on VB converting them back to numbers.
            DataGrid_Activités.Item(5, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
            DataGrid_Activités.Item(5, NoRow).ReadOnly = False

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                ' The checks are independent. A column 2 value containing A_PAYER_LETTER and also
                ' one of the other letters adds the same amount to both Total_COMPTE_CREDIT and
                ' Total_COMPTE_DEBIT.
                Total_COMPTE_CREDIT = (Total_COMPTE_CREDIT + DataGrid_Activités.Item(5, NoRow).Value)
            End If

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Or InStr(DataGrid_Activités.Item(2, NoRow).Value, TRAITE_PAR_LETTER) Then
                Total_COMPTE_DEBIT = (Total_COMPTE_DEBIT + DataGrid_Activités.Item(5, NoRow).Value)
            End If

            DataGrid_Activités.Item(6, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True)
            DataGrid_Activités.Item(6, NoRow).ReadOnly = False

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Or InStr(DataGrid_Activités.Item(2, NoRow).Value, TRAITE_PAR_LETTER) Then
                Total_CREDIT_Piece = (Total_CREDIT_Piece + DataGrid_Activités.Item(6, NoRow).Value)
            End If

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_CREDIT_A_PAYER = (Total_CREDIT_A_PAYER + DataGrid_Activités.Item(6, NoRow).Value)
            End If

            NoRow = NoRow + 1

        Loop

        ' The reader is closed before any other command uses the shared connection.
        TimbresDonneesLu.Close()

        'Libérer l'état du clavier
        DataGrid_Activités.Focus()
        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    ''' <summary>
    ''' One handler serves three buttons. Comparing sender with each button selects the query, and
    ''' Bouton_Revenus falls through to AFFICHER_UNIQUEMENT_RETOUR. The row filling and total rules
    ''' repeat AFFICHAGE, so a change to the column map must be made in both places.
    ''' </summary>
    Private Sub PASSER_FACTURE_CLICK(ByVal sender As Object, ByVal e As EventArgs) Handles Bouton_Revenus.Click, Bouton_Dépenses.Click, Bouton_RechActiv.Click

        Dim SelectBddTimbres As OleDbCommand
        SelectBddTimbres = BddTimbres.CreateCommand

        'Commande pour l'affichage des enregistrements : les revenus, les dépenses, ou les lignes
        'dont l'activité, le produit ou l'observation contient le texte cherché
        If sender Is Bouton_Dépenses Then
            SelectBddTimbres.CommandText = AFFICHER_UNIQUEMENT_DEPENSES
        ElseIf sender Is Bouton_RechActiv Then
            SelectBddTimbres.CommandText = AFFICHER_RECHERCHE
            ' OleDb binds parameters by position, not by name, so these three must stay in the
            ' placeholder order of AFFICHER_RECHERCHE. The % wrapping makes each one match the
            ' search text anywhere inside the field.
            SelectBddTimbres.Parameters.AddWithValue("Activite", "%" & TextBox_SaisieRechActiv.Text & "%")
            SelectBddTimbres.Parameters.AddWithValue("Produit", "%" & TextBox_SaisieRechActiv.Text & "%")
            SelectBddTimbres.Parameters.AddWithValue("Observation", "%" & TextBox_SaisieRechActiv.Text & "%")
        Else
            SelectBddTimbres.CommandText = AFFICHER_UNIQUEMENT_RETOUR
        End If

        'Extracting the data into the DataTimbres object/variables
        Dim TimbresDonneesLu As OleDbDataReader

        TimbresDonneesLu = SelectBddTimbres.ExecuteReader
        DataGrid_Activités.Rows.Clear()

        Dim NoRow As Integer       'Compteur de ligne 0
        'Pour le total pour chaque compte
        Total_COMPTE_CREDIT = 0
        Total_COMPTE_DEBIT = 0
        Total_CREDIT_Piece = 0
        Total_CREDIT_A_PAYER = 0

        NoRow = 0 'C'est le chiffre de la ligne du datagrid
        Total_CREDIT = 0 'Pour le total (Crédit ou Débit)
        Total_DEBIT = 0 '((Crédit ou Débit))
        Total_DEBIT_Piece = 0
        DataGrid_Activités.ColumnCount = 7

        Do While TimbresDonneesLu.Read = True

            DataGrid_Activités.RowCount = NoRow + 1

            DataGrid_Activités.Item(0, NoRow).Value = TimbresDonneesLu.GetValue(0)
            DataGrid_Activités.Item(1, NoRow).Value = Microsoft.VisualBasic.Left(TimbresDonneesLu.GetValue(8), 10)
            DataGrid_Activités.Item(1, NoRow).ReadOnly = False

            DataGrid_Activités.Item(2, NoRow).Value = TimbresDonneesLu.GetValue(3)
            If IsDBNull(DataGrid_Activités.Item(2, NoRow).Value) Then DataGrid_Activités.Item(2, NoRow).Value = MONTANT_VIRGULE
            DataGrid_Activités.Item(2, NoRow).ReadOnly = False

            DataGrid_Activités.Item(3, NoRow).Value = TimbresDonneesLu.GetValue(4)
            If IsDBNull(DataGrid_Activités.Item(3, NoRow).Value) Then DataGrid_Activités.Item(3, NoRow).Value = MONTANT_VIRGULE
            DataGrid_Activités.Item(3, NoRow).ReadOnly = False

            DataGrid_Activités.Item(4, NoRow).Value = TimbresDonneesLu.GetValue(7)
            If IsDBNull(DataGrid_Activités.Item(4, NoRow).Value) Then DataGrid_Activités.Item(4, NoRow).Value = MONTANT_VIRGULE
            DataGrid_Activités.Item(4, NoRow).ReadOnly = False

            DataGrid_Activités.Item(5, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
            DataGrid_Activités.Item(5, NoRow).ReadOnly = False
            If InStr(DataGrid_Activités.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_COMPTE_CREDIT = (Total_COMPTE_CREDIT + DataGrid_Activités.Item(5, NoRow).Value)
            End If

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Or InStr(DataGrid_Activités.Item(2, NoRow).Value, TRAITE_PAR_LETTER) Then
                Total_COMPTE_DEBIT = (Total_COMPTE_DEBIT + DataGrid_Activités.Item(5, NoRow).Value)
            End If

            DataGrid_Activités.Item(6, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True)
            DataGrid_Activités.Item(6, NoRow).ReadOnly = False

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Or InStr(DataGrid_Activités.Item(2, NoRow).Value, TRAITE_PAR_LETTER) Then
                Total_CREDIT_Piece = (Total_CREDIT_Piece + DataGrid_Activités.Item(6, NoRow).Value)
            End If

            If InStr(DataGrid_Activités.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_CREDIT_A_PAYER = (Total_CREDIT_A_PAYER + DataGrid_Activités.Item(6, NoRow).Value)
            End If

            NoRow = NoRow + 1

        Loop
        ' The reader is closed before any other command uses the shared connection.
        TimbresDonneesLu.Close()

        'Libérer l'état du clavier
        DataGrid_Activités.Focus()
        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    ' Affiche les totaux des lignes listées dans la zone des totaux
    Private Sub Afficher_Entete()
        ' Copies four running totals into the shared display values in a fixed pairing.
        ' Affiche_Totaux then renders them, so this must run after the totals change.
        Total_Avant_Modification = Total_COMPTE_DEBIT
        Total_Après_Modification = Total_COMPTE_CREDIT
        Total_Différence = Total_CREDIT_Piece
        Total_Avant_DGV_Modif = Total_CREDIT_A_PAYER
        Affiche_Totaux()
    End Sub

    ' Un écart négatif (débit supérieur au crédit) s'affiche en rouge dans la zone des totaux
    Private Sub Veriffie_Debit_Credit()
        ' Only the two compte totals decide the colour. A credit of 100 against a debit of 150
        ' gives -50, which turns the text red. Equal totals give 0 and keep the default text
        ' colour.
        If Total_COMPTE_CREDIT - Total_COMPTE_DEBIT < 0 Then
            TexteTotaux.ForeColor = Color.Red
        Else
            TexteTotaux.ForeColor = SystemColors.WindowText
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired up elsewhere. AFFICHAGE already refreshes
    ''' the totals, so the two calls after it repeat that work.
    ''' </summary>
    Private Sub TRIE_CLASSIFIE_DATE(ByVal sender As Object, ByVal e As EventArgs)
        AFFICHAGE(Nothing, Nothing)
        Afficher_Entete()
        Veriffie_Debit_Credit()
    End Sub

End Class
