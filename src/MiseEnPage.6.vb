Partial Public Class MiseEnPage
    Inherits System.Windows.Forms.Form

    Private Sub Bouton_DeplaceBas_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Dim Sauve_Y As Object
        Dim NbItemsSelect, CptItem As Object
        Dim PosY As Object
        Dim TableauIND(), TableauY(), TableauYRef() As Integer
        Dim PosAlb As String

        If TextePosition.Text = Chaines.Liste.C01() Then Exit Sub

        NbItemsSelect = ListeTextesPage.SelectedItems.Count
        If ListeTextesPage.SelectedItems.Count = 0 Then NbItemsSelect = ListeTextes.SelectedItems.Count
        ReDim TableauIND(NbItemsSelect), TableauY(NbItemsSelect), TableauYRef(NbItemsSelect)
        TableauY(0) = 0
        For CptItem = 1 To NbItemsSelect
            If ListeTextesPage.SelectedItems.Count <> 0 Then
                TableauIND(CptItem) = ListeTextesPage.SelectedIndices(CptItem - 1)
            Else
                TableauIND(CptItem) = ListeTextes.SelectedIndices(CptItem - 1)
            End If
        Next CptItem

        For CptItem = 1 To NbItemsSelect
            If ListeTextesPage.SelectedItems.Count <> 0 Then
                ListeTextesPage.ClearSelected()
                ListeTextesPage.SelectedIndex = TableauIND(CptItem)
            Else
                ListeTextes.ClearSelected()
                ListeTextes.SelectedIndex = TableauIND(CptItem)
            End If
            Sauve_Y = InStr(1, TextePosition.Text, Chaines.Liste.C02(), CompareMethod.Binary)
            PosY = InStr(1, TexteOrigine.Text, Chaines.Liste.C02(), CompareMethod.Binary) 'Y

            If PosY > 0 Then
                TableauYRef(CptItem) = CInt(Mid(TexteOrigine.Text, PosY + 1, 20))
            End If
            If Sauve_Y > 0 Then  'orientation paysage et position posy
                TableauY(CptItem) = CDbl(Mid(TextePosition.Text, Sauve_Y + 1, 20)) + TableauYRef(CptItem)
            End If
        Next CptItem

        For CptItem = 1 To NbItemsSelect
            If ListeTextesPage.SelectedItems.Count <> 0 Then
                ListeTextesPage.SelectedIndex = TableauIND(CptItem)
            Else
                ListeTextes.SelectedIndex = TableauIND(CptItem)
            End If
            If TableauY(CptItem) > TableauY(0) Then TableauY(0) = TableauY(CptItem)
        Next CptItem


        For CptItem = 1 To NbItemsSelect
            If ListeTextesPage.SelectedItems.Count <> 0 Then
                ListeTextesPage.ClearSelected()
                ListeTextesPage.SelectedIndex = TableauIND(CptItem)
            Else
                ListeTextes.ClearSelected()
                ListeTextes.SelectedIndex = TableauIND(CptItem)
            End If
            Sauve_Y = InStr(1, TextePosition.Text, Chaines.Liste.C02(), CompareMethod.Binary)
            PosAlb = Chaines.Liste.C03()
            If Sauve_Y > 0 Then  'orientation paysage et position posy
                PosAlb = Mid(TextePosition.Text, 1, Sauve_Y - 1)
            End If
            TextePosition.Text = PosAlb & Chaines.Liste.C02() & CInt(TableauY(0) - TableauYRef(CptItem))
            Bouton_ModTexte_Click(Nothing, Nothing)
        Next CptItem

        For CptItem = 1 To NbItemsSelect
            If ListeTextesPage.SelectedItems.Count <> 0 Then
                ListeTextesPage.SelectedIndex = TableauIND(CptItem)
            Else
                ListeTextes.SelectedIndex = TableauIND(CptItem)
            End If
        Next CptItem


        TexteCommande.Text = Chaines.Liste.C01()
        Bdd_AfficherVersion.TexteAlbum_Temp = Chaines.Liste.C01()

    End Sub

    Private Sub Bouton_Supprimer_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Bdd_AfficherVersion.TexteAlbum_Temp = TexteCommande.Text
        TexteCommande.Text = Chaines.Liste.C04()

    End Sub

    Private Sub Bouton_SupprimeP_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Bdd_AfficherVersion.TexteAlbum_Temp = TexteCommande.Text
        TexteCommande.Text = Chaines.Liste.C05() & TexteParam.Text & Chaines.Liste.C06()

    End Sub

    Private Sub Bouton_SupprimeTail_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Bdd_AfficherVersion.TexteAlbum_Temp = TexteCommande.Text
        TexteCommande.Text = Chaines.Liste.C07() & ComboTypeAlbum.Text

    End Sub

    Private Sub Bouton_DecoupeAlbum_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Bdd_AfficherVersion.TexteAlbum_Temp = TexteCommande.Text
        TexteCommande.Text = Chaines.Liste.C08() & TexteAlbum.Text & Chaines.Liste.C09()
    End Sub

    Public Sub Bouton_AjoutTexte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Valeur As String
        Dim Catalogue As Object
        Dim RSBdd As System.Data.OleDb.OleDbDataReader
        Dim Connect As System.Data.OleDb.OleDbCommand
        Dim RS As System.Data.OleDb.OleDbDataReader
        Dim cpt As Integer


        TexteAlbum.Enabled = True
        TexteParam.Enabled = True
        ComboTypeAlbum.Enabled = True
        TexteReducteurs.Enabled = True
        CaseOption1.Enabled = True
        CaseOption2.Enabled = True
        CaseOption3.Enabled = True
        ComboCouleur.Enabled = True
        Choix1.Enabled = True
        Choix2.Enabled = True
        Choix3.Enabled = True

        If ListeTextes.Items.Count > 49 Then
            TexteReducteurs.Text = Chaines.Liste.C10()
            Exit Sub
        End If

        If TextePosition.Text = Chaines.Liste.C01() Then
            TextePosition.Text = Chaines.Liste.C11()

        Else
            Dim Sauve_Y As Object
            Dim S1, S2 As String

            S1 = Chaines.Liste.C03()
            S2 = Chaines.Liste.C03()
            Sauve_Y = InStr(1, TextePosition.Text, Chaines.Liste.C02(), CompareMethod.Binary)


            If Sauve_Y > 0 Then
                S1 = Mid(TextePosition.Text, 1, Sauve_Y - 1)
                S2 = Mid(TextePosition.Text, Sauve_Y + 1, 20)
            End If

            S2 = CDbl(S2) + 5
            If Val(S1) <= 0.0# Or Val(S2) <= 0.0# Or Val(S1) > 210 Or Val(S2) > 297 Then
                S2 = CDbl(S2) - 5
            End If
            TextePosition.Text = Chaines.Liste.C12() & S2
            If TexteReducteurs.Text = Chaines.Liste.C13() Then TextePosition.Text = Chaines.Liste.C14() & S2

        End If

        If TexteReducteurs.Text = Chaines.Liste.C01() Then TexteReducteurs.Text = Chaines.Liste.C15()
        If ComboTypeAlbum.Text = Chaines.Liste.C01() Then

            ComboTypeAlbum.SelectedItem = Chaines.Liste.C16()
            ComboTypeAlbum.SelectedIndex = 3
        End If
        If TexteAlbum.Text = Chaines.Liste.C01() Then TexteAlbum.Text = Chaines.Liste.C17()

        'CHAMP 1

        Bdd_AfficherVersion.Champ(1) = (TexteAlbum.Text)

        'CHAMP 2    TYPE DE PAPIER

        If (Bdd_AfficherVersion.ListePaysA.Items.IndexOf(Bdd_AfficherVersion.SauvePaysLotAlbum)) <> -1 Then Bdd_AfficherVersion.Champ(2) = Chaines.Liste.C18()
        If (Bdd_AfficherVersion.ListePaysB.Items.IndexOf(Bdd_AfficherVersion.SauvePaysLotAlbum)) <> -1 Then Bdd_AfficherVersion.Champ(2) = Chaines.Liste.C19()
        If (Bdd_AfficherVersion.ComboPays.SelectedItem = Chaines.Liste.C20()) Or (Bdd_AfficherVersion.ComboPays.SelectedItem = Chaines.Liste.C21()) Then Bdd_AfficherVersion.Champ(2) = Chaines.Liste.C19()


        'CHAMP 3 TYPE D'ALBUM ET COULEUR REGLET RETOUR

        Valeur = ComboTypeAlbum.SelectedItem + Chaines.Liste.C22()

        If CaseOption1.Checked = True Then Valeur = Valeur + Chaines.Liste.C23()
        If CaseOption2.Checked = True Then Valeur = Valeur + Chaines.Liste.C24()
        If CaseOption3.Checked = True Then Valeur = Valeur + Chaines.Liste.C25()

        Valeur = Valeur + Bdd_AfficherVersion.WriteCouleur(ComboCouleur.SelectedItem)
        Valeur = Valeur + Chaines.Liste.C22()  'pour calcul [1]
        If CaseStyle1.Checked = True Then Valeur = Valeur + Chaines.Liste.C26()
        If CaseStyle2.Checked = True Then Valeur = Valeur + Chaines.Liste.C27()
        If CaseStyle3.Checked = True Then Valeur = Valeur + Chaines.Liste.C28()
        Bdd_AfficherVersion.Champ(3) = (Bdd_AfficherVersion.GetStringSQL(Valeur))


        'CHAMP 4    REDUCTEURS

        Bdd_AfficherVersion.Champ(4) = (Bdd_AfficherVersion.GetStringSQL(TexteReducteurs.Text))


        'PAYS DE LA REDUCTION   Champ 11

        If (Bdd_AfficherVersion.ListePaysA.Items.IndexOf(Bdd_AfficherVersion.SauvePaysLotAlbum)) <> -1 _
        Then
            Bdd_AfficherVersion.Champ(11) = (Bdd_AfficherVersion.GetStringPays(Bdd_AfficherVersion.SauvePaysLotAlbum))
        Else
            Bdd_AfficherVersion.Champ(11) = (Chaines.Liste.C29())
        End If


        'Etat du timbre Champ 18

        Bdd_AfficherVersion.Champ(18) = (Bdd_AfficherVersion.GetStringSQL(Chaines.Liste.C11()))

        'LOT / ALBUM Champ19

        Bdd_AfficherVersion.Champ(19) = (Bdd_AfficherVersion.GetStringSQL(TextePosition.Text))


        'PAYS PROVENANCE Champ 20


        If (Bdd_AfficherVersion.ListePaysB.Items.IndexOf(Bdd_AfficherVersion.SauvePaysLotAlbum)) <> -1 Then
            Bdd_AfficherVersion.Champ(20) = (Bdd_AfficherVersion.GetStringPays(Bdd_AfficherVersion.SauvePaysLotAlbum))
            Bdd_AfficherVersion.Champ(11) = (Bdd_AfficherVersion.GetStringPays(Bdd_AfficherVersion.SauvePaysLotAlbum))
        ElseIf Bdd_AfficherVersion.ComboPays.SelectedItem = Chaines.Liste.C20() Or Bdd_AfficherVersion.ComboPays.SelectedItem = Chaines.Liste.C21() Then
            Bdd_AfficherVersion.Champ(20) = Chaines.Liste.C30() + Bdd_AfficherVersion.ComboPays.SelectedItem + Chaines.Liste.C30()
            Bdd_AfficherVersion.Champ(11) = Chaines.Liste.C30() + Bdd_AfficherVersion.ComboPays.SelectedItem + Chaines.Liste.C30()
        Else
            Bdd_AfficherVersion.Champ(20) = (Chaines.Liste.C29())

        End If

        'CATALOGUE Champ 21

        Catalogue = Trim(Bdd_AfficherVersion.ComboCatalogue.Text)


        If Bdd_AfficherVersion.ComboCatalogue.Text = Chaines.Liste.C31() Then
            Catalogue = Chaines.Liste.C32()
            Bdd_AfficherVersion.BoutonCatalogue.Enabled = False
        End If

        If Bdd_AfficherVersion.ComboCatalogue.Items.IndexOf(Chaines.Liste.C32()) = -1 And Catalogue = Chaines.Liste.C32() Then
            Bdd_AfficherVersion.ComboCatalogue.Items.Add(Chaines.Liste.C32())
            Bdd_AfficherVersion.ComboCatalogue2.SelectedIndex = 0
            Bdd_AfficherVersion.ComboCatalogue.SelectedItem = Chaines.Liste.C32()
            Bdd_AfficherVersion.BoutonCatalogue.Enabled = False
            If TexteReducteurs.Text = Chaines.Liste.C01() Then
                TexteReducteurs.Text = Chaines.Liste.C13()
                TexteAlbum.Text = Chaines.Liste.C17()
                TextePosition.Text = Chaines.Liste.C33()
            End If
        End If

        If TexteReducteurs.Text = Chaines.Liste.C13() Then
            Catalogue = Chaines.Liste.C32()
            Bdd_AfficherVersion.BoutonCatalogue.Enabled = False
        End If

        Bdd_AfficherVersion.Champ(21) = Bdd_AfficherVersion.GetStringSQL(Catalogue)

        ' Mise en BDD


        Connect = Bdd_AfficherVersion.BddTimbres.CreateCommand
        Connect.CommandText = Chaines.Liste.C34()
        RSBdd = Connect.ExecuteReader

        RSBdd.Read() 'defilement du tableau résultat BDD

        If IsDBNull(RSBdd.GetValue(0)) Then
            Bdd_AfficherVersion.Clef_Max = 1
        Else

            Bdd_AfficherVersion.Clef_Max = RSBdd.GetValue(0) + 1
        End If
        RSBdd.Close()


        Using Bdd_AfficherVersion.BddTimbres
            Bdd_AfficherVersion.ConnectBddTimbres = Bdd_AfficherVersion.BddTimbres.BeginTransaction

            Bdd_AfficherVersion.RequeteBddTimbres.Connection = Bdd_AfficherVersion.BddTimbres
            Bdd_AfficherVersion.RequeteBddTimbres.Transaction = Bdd_AfficherVersion.ConnectBddTimbres

            Bdd_AfficherVersion.RequeteBddTimbres.CommandText = Chaines.Liste.C35() & Str(Bdd_AfficherVersion.Clef_Max) & Chaines.Liste.C36() & Bdd_AfficherVersion.Champ(1) & _
            Chaines.Liste.C37() & Bdd_AfficherVersion.Champ(2) & Chaines.Liste.C38() & Bdd_AfficherVersion.Champ(3) & Chaines.Liste.C39() & Bdd_AfficherVersion.Champ(4) & Chaines.Liste.C38() & _
            Bdd_AfficherVersion.Champ(11) & Chaines.Liste.C40() & Bdd_AfficherVersion.Champ(19) & Chaines.Liste.C38() & _
            Bdd_AfficherVersion.Champ(18) & Chaines.Liste.C38() & Bdd_AfficherVersion.Champ(20) & Chaines.Liste.C38() & _
            Bdd_AfficherVersion.Champ(21) & Chaines.Liste.C41()

            Bdd_AfficherVersion.RequeteBddTimbres.ExecuteNonQuery()

            Bdd_AfficherVersion.ConnectBddTimbres.Commit()
            Bdd_AfficherVersion.BddTimbres.Close()
        End Using

        ''Access Database Connection (Connection à la BdD modifiée)''
        Bdd_AfficherVersion.BddTimbres = New System.Data.OleDb.OleDbConnection(Chaines.Liste.C42())
        ' Open database
        Bdd_AfficherVersion.BddTimbres.Open()
        ' The existing connection is perfect to define our command
        Connect = Bdd_AfficherVersion.BddTimbres.CreateCommand

        If (Bdd_AfficherVersion.ListePaysA.Items.IndexOf(Bdd_AfficherVersion.SauvePaysLotAlbum)) <> -1 Then
            Connect.CommandText = Chaines.Liste.C43() & Bdd_AfficherVersion.GetStringSQL(Bdd_AfficherVersion.SauvePaysLotAlbum) & Chaines.Liste.C44() & Bdd_AfficherVersion.GetStringSQL(Trim(Bdd_AfficherVersion.ComboCatalogue.Text)) & Chaines.Liste.C45()
        End If
        If (Bdd_AfficherVersion.ListePaysB.Items.IndexOf(Bdd_AfficherVersion.SauvePaysLotAlbum)) <> -1 Then
            Connect.CommandText = Chaines.Liste.C46() & Bdd_AfficherVersion.GetStringSQL(Bdd_AfficherVersion.SauvePaysLotAlbum) & Chaines.Liste.C47() & Bdd_AfficherVersion.GetStringSQL(Trim(Bdd_AfficherVersion.ComboCatalogue.Text)) & Chaines.Liste.C45()
        End If
        If (Bdd_AfficherVersion.ComboPays.SelectedItem = Chaines.Liste.C20()) Or (Bdd_AfficherVersion.ComboPays.SelectedItem = Chaines.Liste.C21()) Then
            Connect.CommandText = Chaines.Liste.C46() & Bdd_AfficherVersion.GetStringSQL(Bdd_AfficherVersion.SauvePaysLotAlbum) & Chaines.Liste.C47() & Bdd_AfficherVersion.GetStringSQL(Trim(Bdd_AfficherVersion.ComboCatalogue.Text)) & Chaines.Liste.C45()
        End If

        RS = Connect.ExecuteReader

        ListeTextes.Items.Clear()
        cpt = 0
        While (RS.Read())
            cpt = cpt + 1

            ListeTextes.Items.Add(RS.GetString(1))

            Bdd_AfficherVersion.Textes(cpt, 0) = RS.GetValue(0)
            Bdd_AfficherVersion.Textes(cpt, 1) = RS.GetString(1)
            If Not IsDBNull(RS.GetValue(2)) Then
                Bdd_AfficherVersion.Textes(cpt, 2) = RS.GetValue(2)
            Else
                Bdd_AfficherVersion.Textes(cpt, 2) = Chaines.Liste.C01()
            End If
            If Not IsDBNull(RS.GetValue(3)) Then
                Bdd_AfficherVersion.Textes(cpt, 3) = RS.GetValue(3)
            Else
                Bdd_AfficherVersion.Textes(cpt, 3) = Chaines.Liste.C16()
            End If
            If Not IsDBNull(RS.GetValue(4)) Then
                Bdd_AfficherVersion.Textes(cpt, 4) = RS.GetValue(4)
            Else
                Bdd_AfficherVersion.Textes(cpt, 4) = Chaines.Liste.C01()
            End If


        End While
        RS.Close()


        Bdd_AfficherVersion.AfficheHTML()

        ListeTextes.SelectedItem = (TexteAlbum.Text)
        If ListeTextes.Items.Count <> 0 Then
            TexteAlbum.Text = Chaines.Liste.C48() & Format(CInt(Strings.Right(ListeTextes.Items.Item(ListeTextes.Items.Count - 1), 2)) + 1, Chaines.Liste.C49())
        Else
            TexteAlbum.Text = Chaines.Liste.C17()
        End If

    End Sub

    Private Sub Bouton_SupprimeStrate_Click(ByVal e As Object, ByVal o As System.EventArgs)

        Bdd_AfficherVersion.TexteAlbum_Temp = TexteCommande.Text
        TexteCommande.Text = Chaines.Liste.C50() & TexteAlbum.Text & Chaines.Liste.C51()

    End Sub

End Class
