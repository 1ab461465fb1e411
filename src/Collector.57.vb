' Prices the copies of one item in three columns of the form and moves surplus copies into the
' Dispoliste records in the database. Three CheckedChanged handlers each read their own count
' boxes and rate boxes, and all three read the two quotes in TextBox_CoteNeuf and
' TextBox_CoteOblitere. Checking a box saves the displayed amount in a hidden save box and shows
' counts times quotes times rates. Unchecking restores the saved amount and shows it as a whole
' percentage of counts times quotes. RepartirDoubles handles each entry selected in Liste_Années
' in turn, selecting it alone, and runs one database transaction for it over the records listed in
' Liste_Timbres2; each pass disposes BddTimbres through Using and opens a new connection, so
' BddTimbres must be open when a pass starts.
Imports System.IO.File
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports System.DirectoryServices
Imports System.Data
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on each toggle of CheckBox_TauxCollec. nombreheures is the sum of both count boxes and
    ''' nombrefacture is the second count alone, so the first count is rebuilt as their difference
    ''' in every formula. The total-above-1 branch and the 0-or-1 branch use the same amount
    ''' formulas. They differ in the Label_Qté_Collection wording and in how the percentage is
    ''' shown.
    ''' </summary>
    Private Sub CalculerPrixColonne1() Handles CheckBox_TauxCollec.CheckedChanged
        ' Val stops at the first character it cannot read, so both strings are removed before the
        ' counts are parsed; the cleaned text is also written back into the boxes.
        ComboBox_NbNeuf.Text = ComboBox_NbNeuf.Text.Replace(a.f.꿢뀉(), "").Replace(a.f.꿐꿤(), "")
        ComboBox_NbOblitere.Text = ComboBox_NbOblitere.Text.Replace(a.f.꿢뀉(), "").Replace(a.f.꿐꿤(), "")
        ' An emptied field is refilled with a.f.꿐꿛() so that it never stays blank after the strip above.
        If ComboBox_NbNeuf.Text = "" Then ComboBox_NbNeuf.Text = a.f.꿐꿛()
        If ComboBox_NbOblitere.Text = "" Then ComboBox_NbOblitere.Text = a.f.꿐꿛()
        Dim nombreheures, nombrefacture As Double
        ' The ComboBox_NbNeuf copies are priced at TextBox_CoteNeuf and the ComboBox_NbOblitere copies at TextBox_CoteOblitere. For 3 and 1 at 2.00 and 5.00, the
        ' base is 2*3 + 5*1 = 11; at 50% and 20% the share is 5.50 + 1.00 = 6.50.
        nombreheures = Val(ComboBox_NbNeuf.Text) + Val(ComboBox_NbOblitere.Text)
        ' Only the second count, so nombreheures - nombrefacture below is the first count: for
        ' boxes 3 and 1 that gives 4 - 1 = 3.
        nombrefacture = Val(ComboBox_NbOblitere.Text)
        Dim prixacquisition As Double = 0
        Dim prixinitial As Double = 0
        Dim AppelePourcent, BoulePourcent As Double

        ' The sign a.f.꿢꿋() is stripped before Val, so "20" becomes 0.2. Text Val can't read counts as
        ' 0.
        AppelePourcent = Val(ComboBox_TauxNeufCollec.Text.Replace(a.f.꿢꿋(), "")) / 100
        BoulePourcent = Val(ComboBox_TauxOblitCollec.Text.Replace(a.f.꿢꿋(), "")) / 100

        ' GetDoubleMonnaie is called only on a non-empty quote; an empty quote leaves its price at
        ' 0, which removes that half from every base and share below.
        If TextBox_CoteNeuf.Text <> "" Then prixinitial = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
        If TextBox_CoteOblitere.Text <> "" Then prixacquisition = GetDoubleMonnaie(TextBox_CoteOblitere.Text)
        ' A total of 2 or more takes this branch and shows the count in the quantity label; 0 or 1
        ' goes to the Else with fixed label texts.
        If nombreheures > 1 Then
            ' Unchecked shows the amount kept in TextBox_Valeur_Sauve. Checked first saves the displayed amount back
            ' into TextBox_Valeur_Sauve, so unchecking restores it.
            If CheckBox_TauxCollec.Checked = False Then
                Label_Pourcent_Collection.Visible = True
                ' The total is placed between two fixed texts; the checked branch puts other texts
                ' around the same total.
                Label_Qté_Collection.Text = a.f.꿛꿡() & nombreheures & a.f.꿐뀞()
                TextBox_Valeur.BackColor = Color.AliceBlue
                ' FormatCurrency here gives 2 decimals, the default leading digit, parentheses for
                ' negatives and digit grouping; every amount in this file uses the same arguments.
                TextBox_Valeur.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur_Sauve.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                ' A zero total hides the percentage and replaces the amount with a.f.꿏뀷().
                If TextBox_Valeur.Text = 0 Then
                    Label_Pourcent_Collection.Visible = False
                    TextBox_Valeur.Text = a.f.꿏뀷()
                End If
                Dim tauxrobcolonne As Double = GetDoubleMonnaie(TextBox_Valeur.Text)
                ' With a saved 6.50 against the 11.00 base of the example above, 100*6.5/11 is
                ' 59.09 and Int shows 59. A zero base gives Infinity or NaN in this Double
                ' division, not an exception, and the guard below then leaves the old label text.
                Dim roboldpour100 = 100 * tauxrobcolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)
                ' Two zero quotes hide the percentage. With a non-zero quote the base can still be
                ' 0, for example only the first quote set and every copy in the second count; the
                ' label then stays visible with its previous text.
                If prixacquisition + prixinitial = 0 Then
                    Label_Pourcent_Collection.Visible = False
                End If
                If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                    Label_Pourcent_Collection.Text = a.f.뀌꿾() & Int(roboldpour100) & a.f.꿛뀃()
                End If
            Else
                ' The save happens before TextBox_Valeur is overwritten, because that box holds
                ' the only copy of the entered amount. It is stored as a plain number and
                ' reformatted with FormatCurrency when it is restored.
                TextBox_Valeur_Sauve.Text = GetDoubleMonnaie(TextBox_Valeur.Text)
                Label_Qté_Collection.Text = a.f.꿛뀗() & nombreheures & a.f.꿛꿞()
                TextBox_Valeur.BackColor = Color.FromArgb(255, 249, 227)
                TextBox_Valeur.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                Label_Pourcent_Collection.Visible = False
            End If

        Else
            ' With 0 or 1 copies the quantity label takes a fixed text that has no count in it.
            If CheckBox_TauxCollec.Checked = False Then
                Label_Pourcent_Collection.Visible = True
                Label_Qté_Collection.Text = a.f.꿛꿠()
                TextBox_Valeur.BackColor = Color.AliceBlue
                ' A total of 0 hides the percentage and leaves TextBox_Valeur untouched; the saved
                ' amount is restored only when there is one copy.
                If nombreheures <> 0 Then
                    TextBox_Valeur.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur_Sauve.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                    Dim tauxappelecolonne As Double
                    tauxappelecolonne = GetDoubleMonnaie(TextBox_Valeur.Text)
                    Dim boldpour100 = 100 * tauxappelecolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)
                    If prixacquisition + prixinitial = 0 Then
                        Label_Pourcent_Collection.Visible = False
                    End If
                    If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                        Label_Pourcent_Collection.Text = a.f.뀌꿾() & Int(boldpour100) & a.f.꿛뀃()
                    End If

                    ' Here the zero test comes after the percentage text is written, the reverse
                    ' of the total-above-1 branch, so a zero amount still updates the label before
                    ' hiding it.
                    If TextBox_Valeur.Text = 0 Then
                        Label_Pourcent_Collection.Visible = False
                        TextBox_Valeur.Text = a.f.꿏뀷()
                    End If
                Else
                    Label_Pourcent_Collection.Visible = False
                End If
            Else
                ' Same save-then-compute order as the checked branch above, with the fixed
                ' single-copy label instead of the count.
                TextBox_Valeur_Sauve.Text = GetDoubleMonnaie(TextBox_Valeur.Text)
                Label_Qté_Collection.Text = a.f.꿛꿫()
                TextBox_Valeur.BackColor = Color.FromArgb(255, 249, 227)
                TextBox_Valeur.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                Label_Pourcent_Collection.Visible = False
            End If
        End If
        뀭뀚 = False
    End Sub

    ''' <summary>
    ''' Same steps for the Dispoliste column: the ...2 count and value boxes, the
    ''' ComboBox_Taux*Dispo rates and the two quotes. In its total-above-1 unchecked branch, two
    ''' zero quotes do not hide the percentage.
    ''' </summary>
    Private Sub CalculerPrixColonne2() Handles CheckBox_TauxDispo.CheckedChanged

        ComboBox_NbNeuf2.Text = ComboBox_NbNeuf2.Text.Replace(a.f.꿢뀉(), "").Replace(a.f.꿐꿤(), "")
        ComboBox_NbOblitere2.Text = ComboBox_NbOblitere2.Text.Replace(a.f.꿢뀉(), "").Replace(a.f.꿐꿤(), "")


        If ComboBox_NbNeuf2.Text = "" Then ComboBox_NbNeuf2.Text = a.f.꿐꿛()
        If ComboBox_NbOblitere2.Text = "" Then ComboBox_NbOblitere2.Text = a.f.꿐꿛()

        ' Declared without a type, these two hold Val's Double results as Object, so the
        ' arithmetic below is late-bound but gives the same values as in column 1.
        Dim nombreheures, nombrefacture

        nombreheures = Val(ComboBox_NbNeuf2.Text) + Val(ComboBox_NbOblitere2.Text)
        nombrefacture = Val(ComboBox_NbOblitere2.Text)


        Dim prixacquisition, prixinitial As Double
        prixacquisition = 0
        prixinitial = 0
        Dim AppelePourcent, BoulePourcent As Double

        AppelePourcent = Val(ComboBox_TauxNeufDispo.Text.Replace(a.f.꿢꿋(), "")) / 100
        BoulePourcent = Val(ComboBox_TauxOblitDispo.Text.Replace(a.f.꿢꿋(), "")) / 100


        If TextBox_CoteNeuf.Text <> "" Then prixinitial = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
        If TextBox_CoteOblitere.Text <> "" Then prixacquisition = GetDoubleMonnaie(TextBox_CoteOblitere.Text)

        If nombreheures > 1 Then
            If CheckBox_TauxDispo.Checked = False Then
                Label_Qté_Dispoliste.Text = a.f.꿛뀾() & nombreheures & a.f.꿐뀞()
                TextBox_Valeur2.BackColor = Color.AliceBlue
                Label_Pourcent_Dispoliste.Visible = True
                TextBox_Valeur2.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur_Sauve2.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                ' The zero test runs before the percentage is computed, as in column 1's
                ' total-above-1 branch.
                If TextBox_Valeur2.Text = 0 Then
                    Label_Pourcent_Dispoliste.Visible = False
                    TextBox_Valeur2.Text = a.f.꿏뀷()
                End If
                Dim tauxrobcolonne As Double = GetDoubleMonnaie(TextBox_Valeur2.Text)
                Dim roboldpour100 As Double = 100 * tauxrobcolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                    Label_Pourcent_Dispoliste.Text = a.f.뀌꿾() & Int(roboldpour100) & a.f.꿛뀃()
                End If
            Else
                ' Saved first because the line after the caption replaces TextBox_Valeur2 with the
                ' computed share.
                TextBox_Valeur_Sauve2.Text = GetDoubleMonnaie(TextBox_Valeur2.Text)
                Label_Qté_Dispoliste.Text = a.f.꿛뀗() & nombreheures & a.f.꿛꿞()
                TextBox_Valeur2.BackColor = Color.FromArgb(255, 249, 227)
                TextBox_Valeur2.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                Label_Pourcent_Dispoliste.Visible = False
            End If

        Else
            If CheckBox_TauxDispo.Checked = False Then
                Label_Qté_Dispoliste.Text = a.f.꿛꿔()
                TextBox_Valeur2.BackColor = Color.AliceBlue
                ' With no copies the percentage is hidden and TextBox_Valeur2 keeps its current
                ' text.
                If nombreheures <> 0 Then
                    Label_Pourcent_Dispoliste.Visible = True
                    TextBox_Valeur2.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur_Sauve2.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                    Dim tauxappelecolonne As Double
                    tauxappelecolonne = GetDoubleMonnaie(TextBox_Valeur2.Text)
                    Dim boldpour100 As Double = 100 * tauxappelecolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                    If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                        Label_Pourcent_Dispoliste.Text = a.f.뀌꿾() & Int(boldpour100) & a.f.꿛뀃()
                    End If

                    If TextBox_Valeur2.Text = 0 Then
                        Label_Pourcent_Dispoliste.Visible = False
                        TextBox_Valeur2.Text = a.f.꿏뀷()
                    End If
                Else
                    Label_Pourcent_Dispoliste.Visible = False
                End If
            Else
                TextBox_Valeur_Sauve2.Text = GetDoubleMonnaie(TextBox_Valeur2.Text)
                Label_Qté_Dispoliste.Text = a.f.꿛뀯()
                TextBox_Valeur2.BackColor = Color.FromArgb(255, 249, 227)
                TextBox_Valeur2.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                Label_Pourcent_Dispoliste.Visible = False
            End If
        End If
        뀭뀚 = False
    End Sub

    ''' <summary>
    ''' Same steps for the Mancoliste column, with the ...1 count and value boxes and the
    ''' ComboBox_Taux*Manco rates. Each column is recomputed only when its own checkbox changes, so
    ''' a change to a quote is shown in a column only once that column's handler runs again.
    ''' </summary>
    Private Sub CalculerPrixColonne3() Handles CheckBox_TauxManco.CheckedChanged


        ComboBox_NbNeuf1.Text = ComboBox_NbNeuf1.Text.Replace(a.f.꿢뀉(), "").Replace(a.f.꿐꿤(), "")
        ComboBox_NbOblitere1.Text = ComboBox_NbOblitere1.Text.Replace(a.f.꿢뀉(), "").Replace(a.f.꿐꿤(), "")
        If ComboBox_NbNeuf1.Text = "" Then ComboBox_NbNeuf1.Text = a.f.꿐꿛()
        If ComboBox_NbOblitere1.Text = "" Then ComboBox_NbOblitere1.Text = a.f.꿐꿛()
        Dim nombreheures, nombrefacture
        nombreheures = Val(ComboBox_NbNeuf1.Text) + Val(ComboBox_NbOblitere1.Text)
        nombrefacture = Val(ComboBox_NbOblitere1.Text)
        Dim prixacquisition, prixinitial As Double
        prixacquisition = 0
        prixinitial = 0
        Dim AppelePourcent, BoulePourcent As Double
        AppelePourcent = Val(ComboBox_TauxNeufManco.Text.Replace(a.f.꿢꿋(), "")) / 100
        BoulePourcent = Val(ComboBox_TauxOblitManco.Text.Replace(a.f.꿢꿋(), "")) / 100

        If TextBox_CoteNeuf.Text <> "" Then prixinitial = GetDoubleMonnaie(TextBox_CoteNeuf.Text)
        If TextBox_CoteOblitere.Text <> "" Then prixacquisition = GetDoubleMonnaie(TextBox_CoteOblitere.Text)
        If nombreheures > 1 Then
            If CheckBox_TauxManco.Checked = False Then
                Label_Pourcent_Mancoliste.Visible = True
                Label_Qté_Mancoliste.Text = a.f.꿛꿱() & nombreheures & a.f.꿐뀞()
                TextBox_Valeur1.BackColor = Color.AliceBlue
                TextBox_Valeur1.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur_Sauve1.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                If TextBox_Valeur1.Text = 0 Then
                    Label_Pourcent_Mancoliste.Visible = False
                    TextBox_Valeur1.Text = a.f.꿏뀷()
                End If
                Dim tauxrobcolonne As Double = GetDoubleMonnaie(TextBox_Valeur1.Text)
                Dim roboldpour100 As Double = 100 * tauxrobcolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                    Label_Pourcent_Mancoliste.Text = a.f.뀌꿾() & Int(roboldpour100) & a.f.꿛뀃()
                End If
            Else
                TextBox_Valeur_Sauve1.Text = GetDoubleMonnaie(TextBox_Valeur1.Text)
                Label_Qté_Mancoliste.Text = a.f.꿛뀗() & nombreheures & a.f.꿛꿞()
                TextBox_Valeur1.BackColor = Color.FromArgb(255, 249, 227)
                TextBox_Valeur1.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                Label_Pourcent_Mancoliste.Visible = False
            End If

        Else
            If CheckBox_TauxManco.Checked = False Then
                Label_Qté_Mancoliste.Text = a.f.꿛꿓()
                TextBox_Valeur1.BackColor = Color.AliceBlue
                If nombreheures <> 0 Then
                    Label_Pourcent_Mancoliste.Visible = True
                    TextBox_Valeur1.Text = FormatCurrency(GetDoubleMonnaie(TextBox_Valeur_Sauve1.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
                    Dim tauxappelecolonne As Double
                    tauxappelecolonne = GetDoubleMonnaie(TextBox_Valeur1.Text)
                    Dim boldpour100 As Double = 100 * tauxappelecolonne / (prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture)

                    If prixinitial * (nombreheures - nombrefacture) + prixacquisition * nombrefacture <> 0 Then
                        Label_Pourcent_Mancoliste.Text = a.f.뀌꿾() & Int(boldpour100) & a.f.꿛뀃()
                    End If

                    If TextBox_Valeur1.Text = 0 Then
                        Label_Pourcent_Mancoliste.Visible = False
                        TextBox_Valeur1.Text = a.f.꿏뀷()
                    End If
                Else
                    Label_Pourcent_Mancoliste.Visible = False
                End If
            Else
                TextBox_Valeur_Sauve1.Text = GetDoubleMonnaie(TextBox_Valeur1.Text)
                ' This fixed text is the same one column 1 uses in its single-copy checked branch;
                ' column 2 uses its own.
                Label_Qté_Mancoliste.Text = a.f.꿛꿫()
                TextBox_Valeur1.BackColor = Color.FromArgb(255, 249, 227)
                TextBox_Valeur1.Text = FormatCurrency(prixinitial * (nombreheures - nombrefacture) * AppelePourcent + prixacquisition * nombrefacture * BoulePourcent, 2, TriState.UseDefault, TriState.True, TriState.True)
                Label_Pourcent_Mancoliste.Visible = False
            End If
        End If
        뀭뀚 = False
    End Sub

    ''' <summary>
    ''' For each entry selected in Liste_Années, selects that entry alone and reduces every record
    ''' in Liste_Timbres2 that has two or more copies to one copy. The surplus goes into the
    ''' matching Dispoliste record when the same identifier appears in ListBox_Dispoliste, and
    ''' through deplacer_timbre1..3 otherwise. The selected indices are copied first because each
    ''' pass clears the selection.
    ''' </summary>
    Private Sub RepartirDoubles(ByVal sender As Object, ByVal e As System.EventArgs) Handles DANSLADISPOLISTEToolStripMenuItem.Click
        Label_ListeTimbresInfoOrigine.Text = Outil.Textes.MsgTraitementEnCours
        Cursor = Cursors.WaitCursor
        꿍뀕 = True
        꿍뀷 = True

        Dim indicenombrevuedejaclique() As Integer, i As Integer, taillenombrevuedejaclique
        ' Count minus one, so with no selection this is -1, the ReDim gives an empty array and
        ' both loops over it are skipped.
        taillenombrevuedejaclique = Liste_Années.SelectedItems.Count - 1
        ReDim indicenombrevuedejaclique(taillenombrevuedejaclique)
        Liste_Années.SelectedIndices.CopyTo(indicenombrevuedejaclique, 0)

        For i = 0 To taillenombrevuedejaclique

            꿍끀 = True
            ' The flag set just before is raised only around ClearSelected and lowered before the
            ' single entry is selected.
            Liste_Années.ClearSelected()
            꿍끀 = False
            Liste_Années.SelectedIndex = indicenombrevuedejaclique(i)
            Dim code, id()
            Dim i1 As Integer

            ' Upper bound, not count: an empty Liste_Timbres2 gives -1 and empty arrays, so that
            ' pass opens and commits a transaction with no updates.
            code = Liste_Timbres2.Items.Count - 1
            ReDim id(code)

            Dim identifiantancien()
            ReDim identifiantancien(code)

            Dim ordreaffichage() As Integer
            ReDim ordreaffichage(code)
            Dim newold(), code2
            Dim nfix() As Integer
            Dim q, j As Integer

            code2 = ListBox_Dispoliste.Items.Count - 1
            ReDim newold(code2)
            ReDim nfix(code2)

            Liste_Timbres2.Items.CopyTo(identifiantancien, 0)


            ' ordreaffichage and nfix map each position to itself, so id and newold are plain
            ' copies of the two key lists in list order.
            For i1 = 0 To code
                ordreaffichage(i1) = i1
            Next

            For j = 0 To code2
                nfix(j) = j
            Next


            ' id(t) is paired with entry t of Liste_Timbres2, so ListBox_Clés_Collection must hold
            ' at least as many items as Liste_Timbres2.
            For t As Integer = 0 To code
                id(t) = ListBox_Clés_Collection.Items(ordreaffichage(t))
            Next

            ' newold is paired position by position with ListBox_Dispoliste in the same way.
            For q = 0 To code2
                newold(q) = ListBox_Clés_Dispoliste.Items(nfix(q))
            Next

            Using BddTimbres
                Try
                    ' BeginTransaction needs an open connection: the first pass uses BddTimbres as
                    ' it was on entry, and each later pass uses the connection reopened at the end
                    ' of the previous one.
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres
                    For t2 As Integer = 0 To code
                        RequeteBddTimbres.CommandText = Recherche_cases & id(t2)
                        ' Only the first row is read; its first two values become nhrs and nfact.
                        Dim lecture As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader
                        lecture.Read()
                        Dim nhrs, nfact As Integer
                        nhrs = lecture.GetValue(0)
                        nfact = lecture.GetValue(1)
                        ' The reader is closed before the command runs again on the same
                        ' connection, which cannot take a new command while a reader is open.
                        lecture.Close()
                        Dim nhrsajout, nfactajout, i5 As Integer
                        nhrsajout = 0
                        nfactajout = 0
                        i5 = 0
                        ' One copy always stays; i5 is the number of moved copies outside nfact
                        ' (never below 0), and nfactajout is the remaining moved copies. For nhrs
                        ' 4 and nfact 1: 3 move, i5 is 2, nfactajout is 1, leaving 1 and 0. For
                        ' nhrs 3 and nfact 3: 2 move, i5 is 0, nfactajout is 2, leaving 1 and 1.
                        If nhrs > 1 Then
                            nhrsajout = nhrs - 1
                            i5 = nhrs - nfact - 1
                            If i5 < 0 Then i5 = 0
                            nfactajout = nhrsajout - i5

                            ' If the old identifier is missing from ListBox_Dispoliste, the extra counts go
                            ' through deplacer_timbre1 on the same id. Otherwise they are added to the counts
                            ' already on the Dispoliste record of the same stamp.
                            If ListBox_Dispoliste.Items.IndexOf(identifiantancien(t2)) = -1 Then
                                RequeteBddTimbres.CommandText = deplacer_timbre1 & nhrsajout & deplacer_timbre2 & nfactajout & deplacer_timbre3 & id(t2)
                                RequeteBddTimbres.ExecuteNonQuery()

                            Else

                                ' newold is parallel to ListBox_Dispoliste, so the record is taken at the
                                ' position of the same stamp in ListBox_Dispoliste, not at its position in
                                ' Liste_Timbres2.
                                RequeteBddTimbres.CommandText = Recherche_cases & newold(ListBox_Dispoliste.Items.IndexOf(identifiantancien(t2)))
                                Dim lecture2 As OleDb.OleDbDataReader = RequeteBddTimbres.ExecuteReader
                                lecture2.Read()
                                Dim newnhrs, newnfact As Integer
                                ' The new counts are the Dispoliste record's stored values plus
                                ' the moved ones: a record at 1 and 0 that receives 3 and 1
                                ' becomes 4 and 1.
                                newnhrs = lecture2.GetValue(0) + nhrsajout
                                newnfact = lecture2.GetValue(1) + nfactajout
                                lecture2.Close()
                                ' IndexOf is evaluated again here and finds the same position as
                                ' for the read above, because the list does not change in between.
                                RequeteBddTimbres.CommandText = deplacer_case1 & newnhrs & deplacer_case2 & newnfact & deplacer_timbre4 & newold(ListBox_Dispoliste.Items.IndexOf(identifiantancien(t2)))
                                RequeteBddTimbres.ExecuteNonQuery()
                            End If
                            ' & binds more loosely than -, so both differences are computed before
                            ' they are joined into the command text. The source record is lowered
                            ' after the destination is updated in both branches, within the same
                            ' transaction.
                            RequeteBddTimbres.CommandText = deplacer_case1 & nhrs - nhrsajout & deplacer_case2 & nfact - nfactajout & deplacer_timbre4 & id(t2)
                            RequeteBddTimbres.ExecuteNonQuery()

                        End If
                    Next
                    ' There is one commit per selected entry, so a failure undoes only the current
                    ' pass, and earlier entries stay committed.
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    ' Closing without Commit rolls the pass back, so no half-moved doubles are kept.
                    BddTimbres.Close()
                    ' After the message, the loop continues with the next selected entry.
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using

            ' This rebuilds the connection from AccesBddTimbres and opens it, because the Using block above has
            ' disposed the previous one.
            BddTimbres = New OleDb.OleDbConnection(AccesBddTimbres)
            BddTimbres.Open()
        Next i

        ' Chargement_Choix runs only when NonClassé is absent from Liste_Lots_Thèmes.
        If Liste_Lots_Thèmes.Items.IndexOf(NonClassé) = -1 Then Chargement_Choix()
        Liste_Années.ClearSelected()
        꿍뀞 = True

        ' Selects each captured index again, last first, while the flag set just before stays
        ' raised for the whole loop.
        For i = taillenombrevuedejaclique To 0 Step -1
            Liste_Années.SelectedIndex = indicenombrevuedejaclique(i)
        Next i
        꿍뀞 = False
        ' Called with Nothing for both sender and e after the selection is restored, so that
        ' handler must not depend on either argument.
        Bouton_D_Click(Nothing, Nothing)
        ' The wait cursor set at the start is reset only here, after every pass and the
        ' reselection.
        Cursor = Cursors.Default
    End Sub

End Class
