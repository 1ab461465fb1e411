Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lines up the bottom edges of the selected items. It works on Liste_Timbres_Page when
    ''' anything is selected there, otherwise on Liste_Textes. It selects each item alone and reads
    ''' TextBox_XYTexte and TextBox_LHTexte at that moment as that item's values. Each item's bottom
    ''' is its Y plus the Y read from the size box. The largest bottom becomes the target, and each
    ''' item gets Y = target minus its own offset. Example: Y 10 with 20 gives 30, Y 40 with 5 gives
    ''' 45; the target is 45, so the new Y values are 25 and 40.
    ''' </summary>
    Private Sub Bouton_DeplaceBas_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureAlignBas.Click

        Dim Sauve_Y As Object
        Dim NbItemsSelect, CptItem As Object
        Dim PosY As Object
        Dim TableauIND(), TableauY(), TableauYRef() As Integer
        Dim PosAlb As String

        ' Nothing is aligned while the position box holds the C01 string.
        If TextBox_XYTexte.Text = Chaines.Liste.C01() Then Exit Sub

        NbItemsSelect = Liste_Timbres_Page.SelectedItems.Count
        ' Falls back to the text list only when the page list has nothing selected.
        If Liste_Timbres_Page.SelectedItems.Count = 0 Then NbItemsSelect = Liste_Textes.SelectedItems.Count
        ' Slot 0 of TableauY holds the running maximum, and items use slots 1 to NbItemsSelect.
        ' That is why each array gets one extra element.
        ReDim TableauIND(NbItemsSelect), TableauY(NbItemsSelect), TableauYRef(NbItemsSelect)
        TableauY(0) = 0
        ' The selected indices must be copied before the loops below call ClearSelected, which
        ' would lose the multi-selection.
        For CptItem = 1 To NbItemsSelect
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                TableauIND(CptItem) = Liste_Timbres_Page.SelectedIndices(CptItem - 1)
            Else
                TableauIND(CptItem) = Liste_Textes.SelectedIndices(CptItem - 1)
            End If
        Next CptItem

        For CptItem = 1 To NbItemsSelect
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = TableauIND(CptItem)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = TableauIND(CptItem)
            End If
            ' The Y value is the text after the first C02 separator, read with Mid for up to 20
            ' characters.
            Sauve_Y = InStr(1, TextBox_XYTexte.Text, Chaines.Liste.C02(), CompareMethod.Binary)
            PosY = InStr(1, TextBox_LHTexte.Text, Chaines.Liste.C02(), CompareMethod.Binary) 'Y

            ' Without a separator in the size box, the offset stays 0, so the bottom equals the
            ' item's own Y.
            If PosY > 0 Then
                TableauYRef(CptItem) = CInt(Mid(TextBox_LHTexte.Text, PosY + 1, 20))
            End If
            If Sauve_Y > 0 Then  'orientation paysage et position posy
                ' TableauY is an Integer array, so the Double sum is rounded when stored.
                TableauY(CptItem) = CDbl(Mid(TextBox_XYTexte.Text, Sauve_Y + 1, 20)) + TableauYRef(CptItem)
            End If
        Next CptItem

        ' Setting SelectedIndex here without ClearSelected adds each item back, restoring the
        ' group selection while the maximum is found.
        For CptItem = 1 To NbItemsSelect
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = TableauIND(CptItem)
            Else
                Liste_Textes.SelectedIndex = TableauIND(CptItem)
            End If
            ' The maximum starts at 0, so the target never goes below 0 even if every bottom is
            ' negative.
            If TableauY(CptItem) > TableauY(0) Then TableauY(0) = TableauY(CptItem)
        Next CptItem


        ' Second pass: each item is reselected alone. Its X part (the text before the separator,
        ' or C03 when there is none) is kept, and only its Y is replaced.
        For CptItem = 1 To NbItemsSelect
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.ClearSelected()
                Liste_Timbres_Page.SelectedIndex = TableauIND(CptItem)
            Else
                Liste_Textes.ClearSelected()
                Liste_Textes.SelectedIndex = TableauIND(CptItem)
            End If
            Sauve_Y = InStr(1, TextBox_XYTexte.Text, Chaines.Liste.C02(), CompareMethod.Binary)
            PosAlb = Chaines.Liste.C03()
            If Sauve_Y > 0 Then  'orientation paysage et position posy
                PosAlb = Mid(TextBox_XYTexte.Text, 1, Sauve_Y - 1)
            End If
            TextBox_XYTexte.Text = PosAlb & Chaines.Liste.C02() & CInt(TableauY(0) - TableauYRef(CptItem))
            ' Bouton_ModTexte_Click applies the rewritten position box to the currently selected
            ' item, so it must run inside the loop while that item is the only selection.
            Bouton_ModTexte_Click(Nothing, Nothing)
        Next CptItem

        ' Restores the original multi-selection after the edits.
        For CptItem = 1 To NbItemsSelect
            If Liste_Timbres_Page.SelectedItems.Count <> 0 Then
                Liste_Timbres_Page.SelectedIndex = TableauIND(CptItem)
            Else
                Liste_Textes.SelectedIndex = TableauIND(CptItem)
            End If
        Next CptItem


        ' Clears the hint label and the saved hint text set by the MouseEnter handlers below.
        Label_ErreurTexte.Text = Chaines.Liste.C01()
        My.Forms.Collector.TexteAlbum_Temp = Chaines.Liste.C01()

    End Sub

    ''' <summary>
    ''' Runs when the pointer enters PictureAlignBas. It saves the current label text into
    ''' Collector.TexteAlbum_Temp before replacing it with a hint, so other code can restore it.
    ''' </summary>
    Private Sub Bouton_Supprimer_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles PictureAlignBas.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = Chaines.Liste.C04()

    End Sub

    ''' <summary>
    ''' Same save-then-hint pattern on entering ComboBox_Pas, with the current step text placed
    ''' between two fixed strings.
    ''' </summary>
    Private Sub Bouton_SupprimeP_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ComboBox_Pas.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = Chaines.Liste.C05() & ComboBox_Pas.Text & Chaines.Liste.C06()

    End Sub

    ''' <summary>
    ''' Same pattern for ComboBox_Taille; the hint ends with the current size.
    ''' </summary>
    Private Sub Bouton_SupprimeTail_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles ComboBox_Taille.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = Chaines.Liste.C07() & ComboBox_Taille.Text

    End Sub

    ''' <summary>
    ''' Same pattern when the pointer enters Bouton_AjoutTexte; the hint shows the name the next
    ''' text will get.
    ''' </summary>
    Private Sub Bouton_DecoupeAlbum_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles Bouton_AjoutTexte.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = Chaines.Liste.C08() & TextBox_Prochain.Text & Chaines.Liste.C09()
    End Sub

    ''' <summary>
    ''' Adds a text entry to the current album page. First it enables the text editing controls and
    ''' works out a default position. Then it fills Collector.Champ slots and inserts one row with
    ''' the next free key in a transaction. Finally it reopens the connection, reloads the page's
    ''' texts into Liste_Textes and Collector.Textes, redraws through AfficheHTML and proposes the
    ''' next name.
    ''' </summary>
    Public Sub Bouton_AjoutTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bouton_AjoutTexte.Click
        Dim Valeur As String
        Dim Catalogue As Object
        Dim RSBdd As System.Data.OleDb.OleDbDataReader
        Dim Connect As System.Data.OleDb.OleDbCommand
        Dim RS As System.Data.OleDb.OleDbDataReader
        Dim cpt As Integer


        TextBox_Prochain.Enabled = True
        ComboBox_Pas.Enabled = True
        ComboBox_Taille.Enabled = True
        TextBox_Texte.Enabled = True
        cbGras.Enabled = True
        cbItalique.Enabled = True
        cbSouligné.Enabled = True
        ListBox_Couleur.Enabled = True
        cbGauche.Enabled = True
        cbCentre.Enabled = True
        cbDroite.Enabled = True

        ' The list is capped at 50 texts. Beyond that, the text box shows the C10 message and
        ' nothing is written.
        If Liste_Textes.Items.Count > 49 Then
            TextBox_Texte.Text = Chaines.Liste.C10()
            Exit Sub
        End If

        If TextBox_XYTexte.Text = Chaines.Liste.C01() Then
            TextBox_XYTexte.Text = Chaines.Liste.C11()

        Else
            Dim Sauve_Y As Object
            Dim S1, S2 As String

            S1 = Chaines.Liste.C03()
            S2 = Chaines.Liste.C03()
            ' The position is split at the first C02 separator into an X part (S1) and a Y part
            ' (S2, up to 20 characters).
            Sauve_Y = InStr(1, TextBox_XYTexte.Text, Chaines.Liste.C02(), CompareMethod.Binary)


            If Sauve_Y > 0 Then
                S1 = Mid(TextBox_XYTexte.Text, 1, Sauve_Y - 1)
                S2 = Mid(TextBox_XYTexte.Text, Sauve_Y + 1, 20)
            End If

            ' The new text is placed 5 below the previous Y. If X or the shifted Y falls outside 0
            ' to 210 or 0 to 297, the shift is undone. Example: Y 295 becomes 300, which is over
            ' 297, so it goes back to 295.
            S2 = CDbl(S2) + 5
            If Val(S1) <= 0.0# Or Val(S2) <= 0.0# Or Val(S1) > 210 Or Val(S2) > 297 Then
                S2 = CDbl(S2) - 5
            End If
            ' S1 only serves the range check. The rebuilt position uses the fixed C12 prefix, or
            ' C14 when the text equals C13.
            TextBox_XYTexte.Text = Chaines.Liste.C12() & S2
            If TextBox_Texte.Text = Chaines.Liste.C13() Then TextBox_XYTexte.Text = Chaines.Liste.C14() & S2

        End If

        If TextBox_Texte.Text = Chaines.Liste.C01() Then TextBox_Texte.Text = Chaines.Liste.C15()
        If ComboBox_Taille.Text = Chaines.Liste.C01() Then

            ComboBox_Taille.SelectedItem = Chaines.Liste.C16()
            ' The index assignment runs after SelectedItem, so index 3 is what stays selected.
            ComboBox_Taille.SelectedIndex = 3
        End If
        If TextBox_Prochain.Text = Chaines.Liste.C01() Then TextBox_Prochain.Text = Chaines.Liste.C17()

        'CHAMP 1

        My.Forms.Collector.Champ(1) = (TextBox_Prochain.Text)

        'CHAMP 2    TYPE DE PAPIER

        If (My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum)) <> -1 Then My.Forms.Collector.Champ(2) = Chaines.Liste.C18()
        ' These checks run in order and later matches overwrite Champ(2). A match on
        ' ListBox_PaysAlbum (C20 or C21) therefore wins over the list checks.
        If (My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum)) <> -1 Then My.Forms.Collector.Champ(2) = Chaines.Liste.C19()
        If (My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Chaines.Liste.C20()) Or (My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Chaines.Liste.C21()) Then My.Forms.Collector.Champ(2) = Chaines.Liste.C19()


        'CHAMP 3 TYPE D'ALBUM ET COULEUR REGLET RETOUR

        Valeur = ComboBox_Taille.SelectedItem + Chaines.Liste.C22()

        ' Valeur is laid out as size, C22, style flags, colour, C22, then alignment flags. Each
        ' checked box appends its own string.
        If cbGras.Checked = True Then Valeur = Valeur + Chaines.Liste.C23()
        If cbItalique.Checked = True Then Valeur = Valeur + Chaines.Liste.C24()
        If cbSouligné.Checked = True Then Valeur = Valeur + Chaines.Liste.C25()

        Valeur = Valeur + My.Forms.Collector.WriteCouleur(ListBox_Couleur.SelectedItem)
        Valeur = Valeur + Chaines.Liste.C22()  'pour calcul [1]
        If cbGauche.Checked = True Then Valeur = Valeur + Chaines.Liste.C26()
        If cbCentre.Checked = True Then Valeur = Valeur + Chaines.Liste.C27()
        If cbDroite.Checked = True Then Valeur = Valeur + Chaines.Liste.C28()
        ' The assembled format string goes through GetStringSQL before being stored, as do the
        ' text and position fields below.
        My.Forms.Collector.Champ(3) = (My.Forms.Collector.GetStringSQL(Valeur))


        'CHAMP 4    REDUCTEURS

        My.Forms.Collector.Champ(4) = (My.Forms.Collector.GetStringSQL(TextBox_Texte.Text))


        'PAYS DE LA REDUCTION   Champ 11

        If (My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum)) <> -1 _
        Then
            ' Champ(11) gets the country only when SauvePaysLotAlbum is in Liste_Pays, otherwise
            ' C29. The block for Champ 20 may overwrite it.
            My.Forms.Collector.Champ(11) = (My.Forms.Collector.GetStringPays(My.Forms.Collector.SauvePaysLotAlbum))
        Else
            My.Forms.Collector.Champ(11) = (Chaines.Liste.C29())
        End If


        'Etat du timbre Champ 18

        My.Forms.Collector.Champ(18) = (My.Forms.Collector.GetStringSQL(Chaines.Liste.C11()))

        'LOT / ALBUM Champ19

        My.Forms.Collector.Champ(19) = (My.Forms.Collector.GetStringSQL(TextBox_XYTexte.Text))


        'PAYS PROVENANCE Champ 20


        If (My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum)) <> -1 Then
            ' For lots or themes, and for the C20/C21 album entries, Champ(11) is overwritten to
            ' match Champ(20). The earlier value stands only in the Else case.
            My.Forms.Collector.Champ(20) = (My.Forms.Collector.GetStringPays(My.Forms.Collector.SauvePaysLotAlbum))
            My.Forms.Collector.Champ(11) = (My.Forms.Collector.GetStringPays(My.Forms.Collector.SauvePaysLotAlbum))
        ElseIf My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Chaines.Liste.C20() Or My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Chaines.Liste.C21() Then
            ' Here the selected album entry is wrapped in C30 on both sides instead of going
            ' through GetStringPays.
            My.Forms.Collector.Champ(20) = Chaines.Liste.C30() + My.Forms.Collector.ListBox_PaysAlbum.SelectedItem + Chaines.Liste.C30()
            My.Forms.Collector.Champ(11) = Chaines.Liste.C30() + My.Forms.Collector.ListBox_PaysAlbum.SelectedItem + Chaines.Liste.C30()
        Else
            My.Forms.Collector.Champ(20) = (Chaines.Liste.C29())

        End If

        'CATALOGUE Champ 21

        Catalogue = Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)


        ' A page named C31 is stored under the C32 catalogue, and the preface button is disabled.
        If My.Forms.Collector.ListBox_PagesAlbum.Text = Chaines.Liste.C31() Then
            Catalogue = Chaines.Liste.C32()
            My.Forms.Collector.Bouton_Préface.Enabled = False
        End If

        ' When the C32 entry is needed but missing from the page list, it is added and selected on
        ' the first tab. If the text box still holds C01, the text, name and position boxes get
        ' default values.
        If My.Forms.Collector.ListBox_PagesAlbum.Items.IndexOf(Chaines.Liste.C32()) = -1 And Catalogue = Chaines.Liste.C32() Then
            My.Forms.Collector.ListBox_PagesAlbum.Items.Add(Chaines.Liste.C32())
            My.Forms.Collector.TabControl_Albums.SelectedIndex = 0
            My.Forms.Collector.ListBox_PagesAlbum.SelectedItem = Chaines.Liste.C32()
            My.Forms.Collector.Bouton_Préface.Enabled = False
            If TextBox_Texte.Text = Chaines.Liste.C01() Then
                TextBox_Texte.Text = Chaines.Liste.C13()
                TextBox_Prochain.Text = Chaines.Liste.C17()
                TextBox_XYTexte.Text = Chaines.Liste.C33()
            End If
        End If

        ' A text equal to C13 also forces the C32 catalogue, whatever page is selected.
        If TextBox_Texte.Text = Chaines.Liste.C13() Then
            Catalogue = Chaines.Liste.C32()
            My.Forms.Collector.Bouton_Préface.Enabled = False
        End If

        My.Forms.Collector.Champ(21) = My.Forms.Collector.GetStringSQL(Catalogue)

        ' Mise en BDD


        Connect = My.Forms.Collector.BddTimbres.CreateCommand
        ' Reads one value, taken as the current highest key. The new key is that value plus 1, or
        ' 1 when the value is DBNull.
        Connect.CommandText = Chaines.Liste.C34()
        RSBdd = Connect.ExecuteReader

        RSBdd.Read() 'defilement du tableau résultat BDD

        If IsDBNull(RSBdd.GetValue(0)) Then
            My.Forms.Collector.Clef_Max = 1
        Else

            My.Forms.Collector.Clef_Max = RSBdd.GetValue(0) + 1
        End If
        RSBdd.Close()


        ' Using disposes BddTimbres when the block ends, which is why a new connection is built
        ' and opened just after it.
        Using My.Forms.Collector.BddTimbres
            My.Forms.Collector.ConnectBddTimbres = My.Forms.Collector.BddTimbres.BeginTransaction

            My.Forms.Collector.RequeteBddTimbres.Connection = My.Forms.Collector.BddTimbres
            My.Forms.Collector.RequeteBddTimbres.Transaction = My.Forms.Collector.ConnectBddTimbres

            ' The insert statement is built by concatenating the fixed fragments with the new key
            ' and the prepared Champ values. The order of the fragments fixes which column each
            ' value lands in.
            My.Forms.Collector.RequeteBddTimbres.CommandText = Chaines.Liste.C35() & Str(My.Forms.Collector.Clef_Max) & Chaines.Liste.C36() & My.Forms.Collector.Champ(1) & _
            Chaines.Liste.C37() & My.Forms.Collector.Champ(2) & Chaines.Liste.C38() & My.Forms.Collector.Champ(3) & Chaines.Liste.C39() & My.Forms.Collector.Champ(4) & Chaines.Liste.C38() & _
            My.Forms.Collector.Champ(11) & Chaines.Liste.C40() & My.Forms.Collector.Champ(19) & Chaines.Liste.C38() & _
            My.Forms.Collector.Champ(18) & Chaines.Liste.C38() & My.Forms.Collector.Champ(20) & Chaines.Liste.C38() & _
            My.Forms.Collector.Champ(21) & Chaines.Liste.C41()

            My.Forms.Collector.RequeteBddTimbres.ExecuteNonQuery()

            ' Commit makes the insert permanent before the connection is closed.
            My.Forms.Collector.ConnectBddTimbres.Commit()
            My.Forms.Collector.BddTimbres.Close()
        End Using

        ''Access Database Connection (Connection à la BdD modifiée)''
        My.Forms.Collector.BddTimbres = New System.Data.OleDb.OleDbConnection(Chaines.Liste.C42())
        ' Open database
        My.Forms.Collector.BddTimbres.Open()
        ' The existing connection is perfect to define our command
        Connect = My.Forms.Collector.BddTimbres.CreateCommand

        ' These checks run in order and a later match replaces the query. The C20/C21 case uses
        ' the same query shape as lots and themes.
        If (My.Forms.Collector.Liste_Pays.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum)) <> -1 Then
            Connect.CommandText = Chaines.Liste.C43() & My.Forms.Collector.GetStringSQL(My.Forms.Collector.SauvePaysLotAlbum) & Chaines.Liste.C44() & My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) & Chaines.Liste.C45()
        End If
        If (My.Forms.Collector.Liste_Lots_Thèmes.Items.IndexOf(My.Forms.Collector.SauvePaysLotAlbum)) <> -1 Then
            Connect.CommandText = Chaines.Liste.C46() & My.Forms.Collector.GetStringSQL(My.Forms.Collector.SauvePaysLotAlbum) & Chaines.Liste.C47() & My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) & Chaines.Liste.C45()
        End If
        If (My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Chaines.Liste.C20()) Or (My.Forms.Collector.ListBox_PaysAlbum.SelectedItem = Chaines.Liste.C21()) Then
            Connect.CommandText = Chaines.Liste.C46() & My.Forms.Collector.GetStringSQL(My.Forms.Collector.SauvePaysLotAlbum) & Chaines.Liste.C47() & My.Forms.Collector.GetStringSQL(Trim(My.Forms.Collector.ListBox_PagesAlbum.Text)) & Chaines.Liste.C45()
        End If

        ' Each row is read as: column 0 key, column 1 name, and columns 2 to 4 optional values.
        ' DBNull in columns 2 to 4 becomes C01, C16 and C01.
        RS = Connect.ExecuteReader

        ' The list and Collector.Textes are rebuilt together so that list position n matches
        ' Textes row n. Textes rows start at 1.
        Liste_Textes.Items.Clear()
        cpt = 0
        While (RS.Read())
            cpt = cpt + 1

            Liste_Textes.Items.Add(RS.GetString(1))

            My.Forms.Collector.Textes(cpt, 0) = RS.GetValue(0)
            My.Forms.Collector.Textes(cpt, 1) = RS.GetString(1)
            If Not IsDBNull(RS.GetValue(2)) Then
                My.Forms.Collector.Textes(cpt, 2) = RS.GetValue(2)
            Else
                My.Forms.Collector.Textes(cpt, 2) = Chaines.Liste.C01()
            End If
            If Not IsDBNull(RS.GetValue(3)) Then
                My.Forms.Collector.Textes(cpt, 3) = RS.GetValue(3)
            Else
                My.Forms.Collector.Textes(cpt, 3) = Chaines.Liste.C16()
            End If
            If Not IsDBNull(RS.GetValue(4)) Then
                My.Forms.Collector.Textes(cpt, 4) = RS.GetValue(4)
            Else
                My.Forms.Collector.Textes(cpt, 4) = Chaines.Liste.C01()
            End If


        End While
        RS.Close()


        ' The page is redrawn from the reloaded data.
        My.Forms.Collector.AfficheHTML()

        ' Selects the entry whose name was just used, if it is in the reloaded list.
        Liste_Textes.SelectedItem = (TextBox_Prochain.Text)
        If Liste_Textes.Items.Count <> 0 Then
            ' The next name is C48 plus the last two characters of the last list entry, read as a
            ' number, plus 1, formatted with C49. For example, an entry ending in 07 gives 8
            ' before formatting. CInt raises an error if those two characters are not numeric.
            TextBox_Prochain.Text = Chaines.Liste.C48() & Format(CInt(Strings.Right(Liste_Textes.Items.Item(Liste_Textes.Items.Count - 1), 2)) + 1, Chaines.Liste.C49())
        Else
            TextBox_Prochain.Text = Chaines.Liste.C17()
        End If

    End Sub

    ''' <summary>
    ''' Hint shown on entering TextBox_Prochain, with the same save-then-replace pattern as the
    ''' other MouseEnter handlers.
    ''' </summary>
    Private Sub Bouton_SupprimeStrate_Click(ByVal e As Object, ByVal o As System.EventArgs) Handles TextBox_Prochain.MouseEnter

        My.Forms.Collector.TexteAlbum_Temp = Label_ErreurTexte.Text
        Label_ErreurTexte.Text = Chaines.Liste.C50() & TextBox_Prochain.Text & Chaines.Liste.C51()

    End Sub

End Class
