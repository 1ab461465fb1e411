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

    Private Sub Clien_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim MajBddTimbres As OleDbCommand

        ' Mise à jour(MAJ) de la cellule
        MajBddTimbres = BddTimbres.CreateCommand

        Dim Choix_Ligne As Object
        Dim Choix_Colonne As Object
        Choix_Ligne = Clien.CurrentCell.RowIndex
        Choix_Colonne = Clien.CurrentCell.ColumnIndex

        Using BddTimbres
            ConnectBddTimbres = BddTimbres.BeginTransaction
            MajBddTimbres.Connection = BddTimbres
            MajBddTimbres.Transaction = ConnectBddTimbres
            Try
                If CptChamp = 1 Then
                    Champ(2) = GetStringSQL(Clien.CurrentCell.Value)
                    If IsDate(Champ(2)) Then
                    Else
                        Champ(2) = GetStringSQL(Espace_Texte.SelectionRange.Start)
                    End If
                    MajBddTimbres.CommandText = RETOUR_FACT_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 2 Then
                    Champ(2) = GetStringSQL(Clien.CurrentCell.Value)
                    MajBddTimbres.CommandText = NUMERO_PIECE_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 3 Then
                    Champ(2) = GetStringSQL(Clien.CurrentCell.Value)
                    MajBddTimbres.CommandText = ID_TIERS_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 4 Then
                    Champ(2) = GetStringSQL(Clien.CurrentCell.Value)
                    MajBddTimbres.CommandText = ID_MODELE_COMPTE_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                End If

                If CptChamp = 5 Then
                    Dim ChampNUM As Object
                    ChampNUM = Clien.CurrentCell.Value
                    ChampNUM = ChampNUM.ToString.Replace(",", ".")     'Corriger avec virgule en point (,->.)

                    If IsNumeric(ChampNUM) Then
                    Else : ChampNUM = 0
                    End If
                    If ChampNUM < 0 Then
                        ChampNUM = 0
                    End If

                    Champ(2) = GetDoubleSQL(ChampNUM)

                    Clien.CurrentCell.Value = StrConvert(ChampNUM)
                    MajBddTimbres.CommandText = MONTANT_DEBIT_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                    Dim Col_Avant As Object
                    Col_Avant = Clien.CurrentCell.ColumnIndex - 3
                    Dim Ligne_Avant As Object
                    Ligne_Avant = Clien.CurrentCell.RowIndex

                    If InStr(Clien.Item(Col_Avant, Ligne_Avant).Value, DISPARAIS_SANS_LETTER) Or InStr(Clien.Item(Col_Avant, Ligne_Avant).Value, TRAITE_PAR_LETTER) Then
                        Total_COMPTE_DEBIT = Total_COMPTE_DEBIT + StrConvert(Champ(2)) - StrConvert(Champ(1))
                    End If

                    If InStr(Clien.Item(Col_Avant, Ligne_Avant).Value, A_PAYER_LETTER) Then
                        Total_COMPTE_CREDIT = Total_COMPTE_CREDIT + StrConvert(Champ(2)) - StrConvert(Champ(1))
                    End If
                End If

                If CptChamp = 6 Then
                    Dim ChampNUM As Object
                    ChampNUM = Clien.CurrentCell.Value
                    ChampNUM = ChampNUM.ToString.Replace(",", ".")     'Corriger avec virgule en point (,->.)

                    If IsNumeric(ChampNUM) Then
                    Else : ChampNUM = 0
                    End If
                    If ChampNUM < 0 Then
                        ChampNUM = 0
                    End If

                    Champ(2) = GetDoubleSQL(ChampNUM)
                    Clien.CurrentCell.Value = StrConvert(ChampNUM)
                    MajBddTimbres.CommandText = MONTANT_CREDIT_SQL + Champ(2) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                    Dim Col_Avant As Object
                    Col_Avant = Clien.CurrentCell.ColumnIndex - 4
                    Dim Ligne_Avant As Object
                    Ligne_Avant = Clien.CurrentCell.RowIndex

                    If InStr(Clien.Item(Col_Avant, Ligne_Avant).Value, DISPARAIS_SANS_LETTER) Or InStr(Clien.Item(Col_Avant, Ligne_Avant).Value, TRAITE_PAR_LETTER) Then
                        Total_CREDIT_Piece = Total_CREDIT_Piece + StrConvert(Champ(2)) - StrConvert(Champ(1))
                    End If

                    If InStr(Clien.Item(Col_Avant, Ligne_Avant).Value, A_PAYER_LETTER) Then
                        Total_CREDIT_A_PAYER = Total_CREDIT_A_PAYER + StrConvert(Champ(2)) - StrConvert(Champ(1))
                    End If

                End If

                MajBddTimbres.ExecuteNonQuery()      'Transaction écriture
                ConnectBddTimbres.Commit() 'Valider la transaction
                BddTimbres.Close()

            Catch ex As Exception
                BddTimbres.Close()
            End Try
        End Using

        BddTimbres = New OleDbConnection(APPPATH)
        BddTimbres.Open()

        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    Private Sub SupprimeEnregistrement()

        If Clien.RowCount Then
            Clef_Lue = CDbl(Clien.Item(0, Clien.CurrentCell.RowIndex).Value)

            'Code qui supprime cet enregistrement et son code est Clef_Lue

            Dim SelectBddTimbres As OleDbCommand
            SelectBddTimbres = BddTimbres.CreateCommand
            SelectBddTimbres.CommandText = DELETE_TIMBRES_SQL + Str(Clef_Lue)
            SelectBddTimbres.ExecuteNonQuery()
            Lister_case()

            Veriffie_Debit_Credit()
            Afficher_Entete()
        End If
    End Sub

    Private Sub Changer_Entete(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Clien.Rows.Count Then
            Dim Ligne_Trie As Object

            Ligne_Trie = Clien.CurrentCell.RowIndex
            Champ(1) = RETOUR_FACT

            Champ(2) = NUMERO_PIECE
            Champ(3) = GetStringSQL(Client.Text)
            Champ(4) = GetStringSQL(Compte.Text)
            Champ(5) = GetDoubleSQL(MONTANT_DEBIT.Text)
            Champ(6) = GetDoubleSQL(MONTANT_CREDIT.Text)
            Champ(10) = GetStringSQL(LIBELLER_PIECE.Text)

            Champ(11) = GetStringPays(PAYS)
            Champ(12) = GetStringSQL(Espace_Texte.SelectionRange.Start)

            Clef_Lue = CDbl(Clien.Item(0, Clien.CurrentCell.RowIndex).Value)

            Using BddTimbres  'BddTimbres assure qu'une fois utilisée, la connexion sera
                'automatiquement fermée

                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction          'Début de transaction
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres

                    RequeteBddTimbres.CommandText = ENTETE_SQL_NUMERO_DU_COMPTE + Champ(1) + ENTETE_SQL_FORMULE_Champ_2 + Champ(3) + ENTETE_SQL_FORMULE_Champ_3 + Champ(4) + ENTETE_SQL_FORMULE_Champ_4 + Champ(10) + ENTETE_SQL_FORMULE_Champ_5 + Champ(5) + ENTETE_SQL_FORMULE_Champ_6 + Champ(6) + ENTETE_SQL_FORMULE_Champ_7 + Champ(11) + ENTETE_SQL_FORMULE_Champ_8 + Champ(12) + RETOUR_FACT_WHERE + Str(Clef_Lue)
                    RequeteBddTimbres.ExecuteNonQuery()      'Transaction écriture
                    ConnectBddTimbres.Commit() 'Valider la transaction
                    BddTimbres.Close()
                Catch ex As Exception   'En cas de défaut de connexion, au lieu de fermer le programme, 
                    ' il sera plutôt de rouvrir la bd
                    BddTimbres.Close()
                End Try
            End Using


            BddTimbres = New OleDbConnection(APPPATH)
            BddTimbres.Open()
            '#########AFFICHAGE#######
            Clien.Item(2, Clien.CurrentCell.RowIndex).Value = Client.Text
            Clien.Item(3, Clien.CurrentCell.RowIndex).Value = Compte.Text
            Clien.Item(4, Clien.CurrentCell.RowIndex).Value = LIBELLER_PIECE.Text
            If IsNumeric(MONTANT_DEBIT.Text) Then
                Clien.Item(5, Clien.CurrentCell.RowIndex).Value = StrConvert(MONTANT_DEBIT.Text)
            Else : Clien.Item(5, Clien.CurrentCell.RowIndex).Value = MONTANT_VIRGULE
            End If
            If IsNumeric(MONTANT_CREDIT.Text) Then
                Clien.Item(6, Clien.CurrentCell.RowIndex).Value = StrConvert(MONTANT_CREDIT.Text)
            Else : Clien.Item(6, Clien.CurrentCell.RowIndex).Value = MONTANT_VIRGULE
            End If

            Clien.Item(1, Clien.CurrentCell.RowIndex).Value = Microsoft.VisualBasic.Left(Espace_Texte.SelectionRange.Start, 10)

            Lister_case()
            Clien.Item(1, CInt(Ligne_Trie)).Selected = True
            Afficher_Entete()
            Veriffie_Debit_Credit()
        End If
    End Sub

    Private Sub TRIE_PAR_DATE(ByVal sender As Object, ByVal e As EventArgs)
        If A_Ajouter Then

            Dim Ligne_Trie, Colonne_Trie As Object

            Ligne_Trie = Clien.CurrentCell.RowIndex
            Colonne_Trie = Clien.CurrentCell.ColumnIndex

            If Colonne_Trie <> NB_Colonne And Ligne_Trie <> 0 Then
                Ligne_Trie = Ligne_Trie + 1
            End If
            Ligne_Trie = Ligne_Trie - 1
            If Ligne_Trie = -1 Then
                Ligne_Trie = 0
            End If

            Clien.CurrentCell = Clien.Rows.Item(CInt(Ligne_Trie)).Cells.Item(Colonne_Trie)

            A_Ajouter = False

        End If

        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    Private Sub AFFICHAGE(ByVal sender As Object, ByVal e As EventArgs)

        Dim SelectBddTimbres As OleDbCommand
        SelectBddTimbres = BddTimbres.CreateCommand

        'Commande pour l'affichage des enregistrements
        SelectBddTimbres.CommandText = AFFICHER_TOUT_SQL

        'Extracting the data into the DataTimbres object/variables
        Dim TimbresDonneesLu As OleDbDataReader

        TimbresDonneesLu = SelectBddTimbres.ExecuteReader

        Clien.Rows.Clear()
        Dim NoRow As Integer       'Compteur de ligne 0

        'Pour le total pour chaque compte
        Total_CREDIT = 0 'Pour le total (Crédit ou Débit)
        Total_DEBIT = 0 '((Crédit ou Débit))
        Total_DEBIT_Piece = 0
        Total_COMPTE_CREDIT = 0
        Total_COMPTE_DEBIT = 0
        Total_CREDIT_Piece = 0

        Clien.ColumnCount = 7

        Do While TimbresDonneesLu.Read = True

            Clien.RowCount = NoRow + 1

            Clien.Item(0, NoRow).Value = TimbresDonneesLu.GetValue(0)
            Clien.Item(1, NoRow).Value = Microsoft.VisualBasic.Left(TimbresDonneesLu.GetValue(8), 10)
            Clien.Item(1, NoRow).ReadOnly = False

            Clien.Item(2, NoRow).Value = TimbresDonneesLu.GetValue(3)
            If IsDBNull(Clien.Item(2, NoRow).Value) Then Clien.Item(2, NoRow).Value = MONTANT_VIRGULE
            Clien.Item(2, NoRow).ReadOnly = False

            Clien.Item(3, NoRow).Value = TimbresDonneesLu.GetValue(4)
            If IsDBNull(Clien.Item(3, NoRow).Value) Then Clien.Item(3, NoRow).Value = MONTANT_VIRGULE
            Clien.Item(3, NoRow).ReadOnly = False

            Clien.Item(4, NoRow).Value = TimbresDonneesLu.GetValue(7)
            If IsDBNull(Clien.Item(4, NoRow).Value) Then Clien.Item(4, NoRow).Value = MONTANT_VIRGULE
            Clien.Item(4, NoRow).ReadOnly = False

            Clien.Item(5, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
            Clien.Item(5, NoRow).ReadOnly = False

            If InStr(Clien.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_COMPTE_CREDIT = (Total_COMPTE_CREDIT + Clien.Item(5, NoRow).Value)
            End If

            If InStr(Clien.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Then
                Total_COMPTE_DEBIT = (Total_COMPTE_DEBIT + Clien.Item(5, NoRow).Value)
            End If

            Clien.Item(6, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True)
            Clien.Item(6, NoRow).ReadOnly = False

            If InStr(Clien.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Then
                Total_CREDIT_Piece = (Total_CREDIT_Piece + Clien.Item(6, NoRow).Value)
            End If

            If InStr(Clien.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_CREDIT_A_PAYER = (Total_CREDIT_A_PAYER + Clien.Item(6, NoRow).Value)
            End If

            NoRow = NoRow + 1

        Loop

        TimbresDonneesLu.Close()

        'Libérer l'état du clavier
        Clien.Focus()
        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    Private Sub PASSER_FACTURE_CLICK(ByVal sender As Object, ByVal e As EventArgs)

        Dim SelectBddTimbres As OleDbCommand
        SelectBddTimbres = BddTimbres.CreateCommand

        'Commande pour l'affichage des enregistrements
        SelectBddTimbres.CommandText = AFFICHER_UNIQUEMENT_RETOUR

        'Extracting the data into the DataTimbres object/variables
        Dim TimbresDonneesLu As OleDbDataReader

        TimbresDonneesLu = SelectBddTimbres.ExecuteReader
        Clien.Rows.Clear()

        Dim NoRow As Integer       'Compteur de ligne 0
        'Pour le total pour chaque compte
        Total_COMPTE_CREDIT = 0
        Total_COMPTE_DEBIT = 0
        Total_CREDIT_Piece = 0

        NoRow = 0 'C'est le chiffre de la ligne du datagrid
        Total_CREDIT = 0 'Pour le total (Crédit ou Débit)
        Total_DEBIT = 0 '((Crédit ou Débit))
        Total_DEBIT_Piece = 0
        Clien.ColumnCount = 7

        Do While TimbresDonneesLu.Read = True

            Clien.RowCount = NoRow + 1

            Clien.Item(0, NoRow).Value = TimbresDonneesLu.GetValue(0)
            Clien.Item(1, NoRow).Value = Microsoft.VisualBasic.Left(TimbresDonneesLu.GetValue(8), 10)
            Clien.Item(1, NoRow).ReadOnly = False

            Clien.Item(2, NoRow).Value = TimbresDonneesLu.GetValue(3)
            If IsDBNull(Clien.Item(2, NoRow).Value) Then Clien.Item(2, NoRow).Value = MONTANT_VIRGULE
            Clien.Item(2, NoRow).ReadOnly = False

            Clien.Item(3, NoRow).Value = TimbresDonneesLu.GetValue(4)
            If IsDBNull(Clien.Item(3, NoRow).Value) Then Clien.Item(3, NoRow).Value = MONTANT_VIRGULE
            Clien.Item(3, NoRow).ReadOnly = False

            Clien.Item(4, NoRow).Value = TimbresDonneesLu.GetValue(7)
            If IsDBNull(Clien.Item(4, NoRow).Value) Then Clien.Item(4, NoRow).Value = MONTANT_VIRGULE
            Clien.Item(4, NoRow).ReadOnly = False

            Clien.Item(5, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(5), 2, TriState.UseDefault, TriState.True, TriState.True)
            Clien.Item(5, NoRow).ReadOnly = False
            If InStr(Clien.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_COMPTE_CREDIT = (Total_COMPTE_CREDIT + Clien.Item(5, NoRow).Value)
            End If

            If InStr(Clien.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Then
                Total_COMPTE_DEBIT = (Total_COMPTE_DEBIT + Clien.Item(5, NoRow).Value)
            End If

            Clien.Item(6, NoRow).Value = FormatCurrency(TimbresDonneesLu.GetValue(6), 2, TriState.UseDefault, TriState.True, TriState.True)
            Clien.Item(6, NoRow).ReadOnly = False

            If InStr(Clien.Item(2, NoRow).Value, DISPARAIS_SANS_LETTER) Then
                Total_CREDIT_Piece = (Total_CREDIT_Piece + Clien.Item(6, NoRow).Value)
            End If

            If InStr(Clien.Item(2, NoRow).Value, A_PAYER_LETTER) Then
                Total_CREDIT_A_PAYER = (Total_CREDIT_A_PAYER + Clien.Item(6, NoRow).Value)
            End If

            NoRow = NoRow + 1

        Loop
        TimbresDonneesLu.Close()

        'Libérer l'état du clavier
        Clien.Focus()
        Afficher_Entete()
        Veriffie_Debit_Credit()

    End Sub

    Private Sub TRIE_CLASSIFIE_DATE(ByVal sender As Object, ByVal e As EventArgs)
        Lister_case()
        Afficher_Entete()
        Veriffie_Debit_Credit()
    End Sub

End Class
