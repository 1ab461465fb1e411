' Builds a text summary of the rows currently visible in DataGrid_Listes and writes it to
' TextBox_Résultat. Each visible row's grid columns are added into running totals and counters,
' then a header is assembled from the selected items of ListBox_Pays_Lots, ListBox_Années and
' ListBox_Recherches. The index selected in ListBox_Recherches picks an optional country or lot
' filter phrase and one of three closing blocks. The finished text is also copied into
' Texte_Temp2.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.IO.Compression

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

#Region "INDICATEURS"

    Private Sub INDICATEURS()

        ' With no search selected, the method shows the placeholder, disables export and returns
        ' before any totalling, so Texte_Temp2 keeps its previous value.
        If ListBox_Recherches.SelectedIndex = -1 Then
            TextBox_Résultat.Text = LNG.INDICATOR_NONE
            Bouton_Exportxls.Enabled = False
            Exit Sub
        End If

        Dim TOTAL_MONTANT As Double = 0
        Dim TOTAL_MONTANT_RECU As Double = 0
        Dim TOTAL_PRIME As Double = 0
        Dim TOTAL_VIREMENT As Double = 0
        Dim TOTAL_TVA As Double = 0
        Dim TOTAL_NET As Double = 0
        Dim TOTAL_AFFREMENT As Double = 0
        Dim COMPTEUR As Integer
        Dim COMPTEUR_LIGNE As Integer = 0
        Dim COMPTEUR_LIGNE_PRIME As Integer = 0

        ' Only visible rows are summed, so rows hidden by filtering add nothing; cell values are
        ' converted implicitly when added to the Double totals.
        For Each row As DataGridViewRow In DataGrid_Listes.Rows
            If DataGrid_Listes.Rows(row.Index).Visible = True Then
                COMPTEUR += 1
                TOTAL_MONTANT += DataGrid_Listes.Rows(row.Index).Cells(5).Value
                TOTAL_MONTANT_RECU += DataGrid_Listes.Rows(row.Index).Cells(6).Value
                TOTAL_PRIME += DataGrid_Listes.Rows(row.Index).Cells(11).Value
                ' Column 12 is added to TOTAL_PRIME as well as to TOTAL_VIREMENT, so the later
                ' TOTAL_PRIME - TOTAL_VIREMENT gives back the column 11 total. For example, 30 and
                ' 20 give a prime of 50, a transfer of 20, and a difference of 30.
                TOTAL_PRIME += DataGrid_Listes.Rows(row.Index).Cells(12).Value
                TOTAL_VIREMENT += DataGrid_Listes.Rows(row.Index).Cells(12).Value
                ' Rows are counted only where the value is strictly positive, so zero or negative
                ' cells are skipped.
                If DataGrid_Listes.Rows(row.Index).Cells(11).Value > 0 Then
                    COMPTEUR_LIGNE_PRIME += 1
                End If
                If DataGrid_Listes.Rows(row.Index).Cells(12).Value > 0 Then
                    COMPTEUR_LIGNE += 1
                End If
                TOTAL_TVA += DataGrid_Listes.Rows(row.Index).Cells(13).Value
                ' This is a per-row product summed over rows. For example, 0.1 in column 12 and
                ' 200 in column 6 add 20.
                TOTAL_AFFREMENT += DataGrid_Listes.Rows(row.Index).Cells(12).Value * DataGrid_Listes.Rows(row.Index).Cells(6).Value
                TOTAL_NET += DataGrid_Listes.Rows(row.Index).Cells(7).Value
            End If
        Next

        Dim TEXTE_AFFICHER As String = LNG.INDICATOR_NONE

        TextBox_Résultat.Text = LNG.INDICATOR_INFO + ListBox_Pays_Lots.SelectedItem

        'VERIFIE SI L UTILISATEUR A SELECTIONNE 1 ENTREPRISE OU PLUSIEURS
        If ListBox_Années.SelectedItems.Count = 1 Or ListBox_Années.SelectedIndex = 0 Then
            ' Or evaluates both sides. This branch appends the first selected year and the search
            ' label without its first five characters, so a 12-character label keeps its last 7.
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_SEPARATION_ENTERPRISES & ListBox_Années.SelectedItem & LNG.INDICATOR_SEPARATION_ENTERPRISES & Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
        Else
            Dim TEMP As String = LNG.INDICATOR_ENTERPRISE_START
            For Each LISTE As String In ListBox_Années.SelectedItems
                If LISTE > TEMP Then
                    TEMP = LISTE
                End If
            Next
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_SEPARATION_ENTERPRISES & ListBox_Années.SelectedItem & LNG.INDICATOR_SEPARATION_ENTREPRISE_MULTI & TEMP & LNG.INDICATOR_SEPARATION_ENTERPRISES & Microsoft.VisualBasic.Right(ListBox_Recherches.SelectedItem, ListBox_Recherches.SelectedItem.ToString.Length - 5)
        End If

        ' Search index 15 adds the country typed in ComboBox_Texte_Saisi to the filter phrase.
        If ListBox_Recherches.SelectedIndex = 15 Then
            Dim PAYS As String = ComboBox_Texte_Saisi.Text
            TEXTE_AFFICHER = LNG.INDICATOR_WHERE_COUNTRY & PAYS & LNG.INDICATOR_END_WHERE
        End If
        ' Indices 17 through 30 add the lot number instead. Index 16 and indices outside these
        ' ranges leave the phrase as LNG.INDICATOR_NONE.
        If ListBox_Recherches.SelectedIndex > 16 And ListBox_Recherches.SelectedIndex < 31 Then
            TEXTE_AFFICHER = LNG.INDICATOR_WHERE_LOT & Texte_NumeroLot.Text & LNG.INDICATOR_END_WHERE
        End If
        ' The placeholder inside the header is replaced by the filter phrase, and the visible row
        ' count is appended after it.
        TextBox_Résultat.Text = TextBox_Résultat.Text.Replace(LNG.INDICATOR_PLACE_SEPARATION, TEXTE_AFFICHER) & LNG.INDICATOR_NUMBER_AWB & COMPTEUR

        TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_COLLECT_AMOUNT & FormatCurrency(TOTAL_MONTANT, 2, , TriState.True, TriState.True)
        TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_COLLECTED_FUNDS & FormatCurrency(TOTAL_MONTANT_RECU, 2, , TriState.True, TriState.True)

        If ListBox_Recherches.SelectedIndex = 9 Then
            ' The prime figures in this block are appended as raw numbers, while the other amounts
            ' pass through FormatCurrency.
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_HAS_AERIENNE_PREMIUM & TOTAL_PRIME & LNG.INDICATOR_SEPARATION_AWB & (TOTAL_PRIME - TOTAL_VIREMENT) & LNG.INDICATOR_OFFER_AERIENNE & TOTAL_VIREMENT & LNG.INDICATOR_FINISH_AERIENNE_PREMIUM
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_NUMBER_PRIME_AERIENNE & COMPTEUR_LIGNE_PRIME & LNG.INDICATOR_SEPARATION_SECTION & COMPTEUR_LIGNE & LNG.INDICATOR_FINISH_AERIENNE_PREMIUM
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_FEES & FormatCurrency(TOTAL_TVA, 2, , TriState.True, TriState.True)
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_RECEIVE & FormatCurrency(TOTAL_NET, 2, , TriState.True, TriState.True)
        End If

        ' Indices 9 and 10 each get their own closing block, and any other index falls to the
        ' final branch.
        If ListBox_Recherches.SelectedIndex = 10 Then
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_HAS_RIVER_PREMIUM & TOTAL_PRIME & LNG.INDICATOR_SEPARATION_AWB & (TOTAL_PRIME - TOTAL_VIREMENT) & LNG.INDICATOR_OFFER_AERIENNE & TOTAL_VIREMENT & LNG.INDICATOR_FINISH_AERIENNE_PREMIUM
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_NUMBER_PRIME_RIVER & COMPTEUR_LIGNE_PRIME & LNG.INDICATOR_SEPARATION_SECTION & COMPTEUR_LIGNE & LNG.INDICATOR_FINISH_AERIENNE_PREMIUM
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_FEES_RIVER & FormatCurrency(TOTAL_TVA, 2, , TriState.True, TriState.True)
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_RECEIVE_RIVER & FormatCurrency(TOTAL_NET, 2, , TriState.True, TriState.True)

        ElseIf ListBox_Recherches.SelectedIndex <> 9 And ListBox_Recherches.SelectedIndex <> 10 Then
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_HAS_ROAD_PREMIUM & TOTAL_PRIME & LNG.INDICATOR_SEPARATION_AWB & (TOTAL_PRIME - TOTAL_VIREMENT) & LNG.INDICATOR_OFFER_AERIENNE & TOTAL_VIREMENT & LNG.INDICATOR_FINISH_AERIENNE_PREMIUM
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_NUMBER_PRIME_ROAD & COMPTEUR_LIGNE_PRIME & LNG.INDICATOR_SEPARATION_SECTION & COMPTEUR_LIGNE & LNG.INDICATOR_FINISH_AERIENNE_PREMIUM
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_FEES_ROAD & FormatCurrency(TOTAL_TVA, 2, , TriState.True, TriState.True)
            ' TOTAL_TVA is split into two shown parts, TOTAL_TVA - TOTAL_AFFREMENT and
            ' TOTAL_AFFREMENT. For example, 100 and 20 show 80 and 20.
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_NEXT_AERIENNE & FormatCurrency(TOTAL_TVA - TOTAL_AFFREMENT, 2, , TriState.True, TriState.True) & LNG.INDICATOR_THROUGH_LOAD & FormatCurrency(TOTAL_AFFREMENT, 2, , TriState.True, TriState.True) & LNG.INDICATOR_CLOSE_PARENTHESE
            TextBox_Résultat.Text = TextBox_Résultat.Text & LNG.INDICATOR_NET_COLLECT & FormatCurrency(TOTAL_NET, 2, , TriState.True, TriState.True)
        End If
        ' Texte_Temp2 keeps a copy of the finished summary, which is written only when a search is
        ' selected.
        Texte_Temp2 = TextBox_Résultat.Text
    End Sub
#End Region

End Class
