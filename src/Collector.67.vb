Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    Private Sub Valider_Saisie(ByVal e As Object, _
                               ByVal o As EventArgs)

        Dim Quantite As Integer

        ' Saved before anything else, because the reloads below move the focus. The saved name
        ' decides which reload path runs after the update.
        Composant_Actif = Me.ActiveControl.Name

        'Cette partie s'occupe de la validation des cases remplies avant enregistrement
        Dim Nom, Code_Postal As String
        Dim Nb_Decimales, Prenom, Annee As Object

        Nom = Trim(Text_Nom.Text)
        Prenom = Trim(Text_Prenom.Text)
        Annee = Trim(Text_Annee.Text)

        ' A non-numeric year stops before any SQL is built. The buffer is still cleared, as at
        ' the normal end.
        If IsNumeric(Annee) = False Then
            Text_Annee_Erreur = True
            Label_Text_Annee_Erreur.Text = Ressources.Chaines.Msg_Champ_Non_Numerique()

            MsgBox(Ressources.Chaines.Msg_Champ_Non_Numerique(), _
                   MsgBoxStyle.Exclamation, Ressources.Chaines.Titre_Message())

            Tamp_Supprimer()
            Exit Sub
        End If

        Code_Postal = Trim(Text_Code_Postal.Text)

        Dim Valeur_à_Modifier(0) As Object
        Dim Ligne_Selectionnée(0) As Object
        Dim Identifiant(0) As Object
        Dim Column(0) As Integer
        Dim Row(0) As Integer
        Dim Index_Selection(0) As Integer
        Dim n, Col, Somme As Integer
        Dim Argument As String

        Dim Requete As String = Ressources.Chaines.Chaine_Vide()
        ' -1 means "no rows". Every branch that selects rows must raise it, or the method
        ' exits before writing.
        Somme = -1

        Dim Couleur_Actif As System.Drawing.Color = Couleur_Defaut
        Dim Timbre_Selectionne, Pays_Selectionne As Object

        'on place la ligne séléctionnée dans une variable
        Dim Index_Timbre As Integer = CBID_Code_Timbre.SelectedIndex - 1

        Index_Timbre.ToString.Replace(Ressources.Chaines.Motif_Index(), 0)

        Timbre_Selectionne = CBID_Code_Timbre.SelectedItem
        Pays_Selectionne = CBID_Choix_Pays.SelectedItem

        ' The seller field with several stamps selected and no row picked in the ID, product,
        ' note or code lists updates by stamp code rather than by row id.
        If LB_SELLER.Focused And CBID_Code_Timbre.SelectedItems.Count > 0 _
        And LB_ID.SelectedIndex = -1 And CBID_Code_ID.SelectedIndex = -1 And LB_NOTE.SelectedIndex = -1 And LB_PROD.SelectedIndex = -1 Then

            Somme = CBID_Code_Timbre.SelectedItems.Count - 1
            If Somme < 0 Then Exit Sub

            ' Grows the array to Somme + 1 slots. For example, 3 selected stamps give Somme =
            ' 2 and slots 0 to 2.
            ReDim Preserve Ligne_Selectionnée(Somme)
            'On copie les timbres sélectionnés
            For n = 0 To Somme
                Ligne_Selectionnée(n) = CBID_Code_Timbre.SelectedItems.Item(n)
            Next

            Dim Countalpha As Integer = CB_Choix_Alphabétique.SelectedIndex

            ' Clearing and then setting the same index raises a selection change, which
            ' setting the unchanged index alone would not.
            If Countalpha = 15 Then
                CB_Choix_Alphabétique.ClearSelected()
                CB_Choix_Alphabétique.SelectedIndex = Countalpha
            End If

        Else

            If LB_ID.BackColor = Couleur_Defaut Or LB_ID.BackColor = Couleur_Selection Then
                Dim Id_index As Integer = CBID_Code_ID.SelectedIndex - 1
                Dim Id_Converti As Integer = CInt(Id_index.ToString.Replace(Ressources.Chaines.Motif_Index(), 0).ToString.Replace(Ressources.Chaines.Motif_Code(), 0))

                ' With nothing selected Somme is -1, so the arrays resize to zero length and
                ' CopyTo copies nothing before the exit below.
                Somme = LB_ID.SelectedItems.Count - 1
                ReDim Preserve Row(Somme)
                ReDim Preserve Identifiant(Somme)

                CBID_Code_ID.SelectedIndices.CopyTo(Row, 0)
                LB_ID.SelectedItems.CopyTo(Identifiant, 0)

                If Somme < 0 Then Exit Sub

                Couleur_Actif = Couleur_ID
                Dim Vide As Integer = CBID_Code_ID.Items.Count

                ReDim Preserve Valeur_à_Modifier(Somme)
                ReDim Preserve Column(Somme)
                ReDim Preserve Index_Selection(Somme)

                For n = 0 To Somme
                    ' Tab_ID is indexed by list position, so it must stay in step with the
                    ' order of LB_ID.
                    Valeur_à_Modifier(n) = Tab_ID(LB_ID.SelectedIndices(n))
                    Column(n) = LB_ID.SelectedIndices(n)
                    Index_Selection(n) = LB_ID.SelectedIndices(n)
                Next
            End If
            ' These blocks run in order and each overwrites the arrays and the active colour.
            ' When several lists qualify, notes win over products, and products over ids.
            ' Index_Selection and Identifiant are only filled by the ID block.
            If LB_PROD.BackColor = Couleur_Prod And LB_PROD.SelectedItems.Count <> 0 Then
                Dim Prod_index As Integer = LB_PROD.SelectedIndex - 1
                Dim Prod_Converti As Integer = CInt(Prod_index.ToString.Replace(Ressources.Chaines.Motif_Index(), 0).ToString.Replace(Ressources.Chaines.Motif_Code(), 0))

                Couleur_Actif = Couleur_Prod
                Somme = LB_PROD.SelectedItems.Count - 1
                Dim Vide As Integer = LB_PROD.Items.Count

                If Somme < 0 Then Exit Sub

                ReDim Preserve Valeur_à_Modifier(Somme)
                ReDim Preserve Column(Somme)

                For n = 0 To Somme
                    Valeur_à_Modifier(n) = Tab_Prod(LB_PROD.SelectedIndices(n))
                    Column(n) = LB_PROD.SelectedIndices(n)
                Next

            End If
            If LB_NOTE.BackColor = Couleur_Note And LB_NOTE.SelectedItems.Count <> 0 Then

                Dim Note_index As Integer = LB_NOTE.SelectedIndex - 1
                Dim Note_Converti As Integer = CInt(Note_index.ToString.Replace(Ressources.Chaines.Motif_Index(), 0).ToString.Replace(Ressources.Chaines.Motif_Code(), 0))
                Couleur_Actif = Couleur_Note

                Somme = LB_NOTE.SelectedItems.Count - 1
                Dim Vide As Integer = LB_NOTE.Items.Count

                If Somme < 0 Then Exit Sub

                ReDim Preserve Valeur_à_Modifier(Somme)
                ReDim Preserve Column(Somme)

                For n = 0 To Somme
                    Valeur_à_Modifier(n) = Tab_Note(LB_NOTE.SelectedIndices(n))
                    Column(n) = LB_NOTE.SelectedIndices(n)
                Next

            End If

            If Somme < 0 Then Exit Sub

        End If

        ' Page and option controls only change the ticket state and return. No SQL or reload
        ' runs, and the resets at the end are skipped too. A missing selection counts as index
        ' 0.
        If CB_Page_Nombre.Focused = True Or LB_PAGE.Focused = True Or LB_Pages.Focused = True Then 'on agit sur la colonne page
            Dim Pages As Integer = -1

            If CB_Page_Nombre.Focused = True Then
                Pages = CB_Page_Nombre.SelectedIndex
                If Pages = -1 Then Pages = 0
            End If
            If LB_PAGE.Focused = True Then
                Pages = LB_PAGE.SelectedIndex
                If Pages = -1 Then Pages = 0
            End If
            If LB_Pages.Focused = True Then
                Pages = LB_Pages.SelectedIndex
                If Pages = -1 Then Pages = 0
            End If
            Modif_LB_TICKET(Valeur_à_Modifier, Pages)
            Exit Sub
        End If

        If CB_Option_A.Focused = True Or CB_Option_B.Focused = True Or CB_Option_C.Focused = True Then

            Modif_LB_TICKET(Valeur_à_Modifier)
            Exit Sub
        End If
        ' The two boxes are summed. For example, 3 in TB_Vendeur and 2 in LB_Acheteur give
        ' Acheteur = 3 and Vendeur = 5. The entry separator is swapped so that Val reads the
        ' decimal part. The Integer assignments then round the result.
        If LB_Acheteur.Focused = True Or TB_Vendeur.Focused = True Then

            Dim Valeur_Texte_Acheteur As Integer = Val(TB_Vendeur.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))
            Dim Valeur_Texte_Vendeur As Integer = CInt(Val(LB_Acheteur.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))) + Valeur_Texte_Acheteur

            Quantite = Valeur_Texte_Vendeur

            Requete = Ressources.Chaines.Sql_Echange_Debut() + GetStringSQL(CStr(Valeur_Texte_Vendeur)) + Ressources.Chaines.Sql_Echange_Milieu() + GetStringSQL(CStr(Valeur_Texte_Acheteur))

            ' State 0 when the total is zero, 2 when only the other box holds a quantity, and
            ' 5 when the total equals this box alone. A negative total, or two different
            ' non-zero values, sets no state. Only the zero case appends the closing SQL.
            If Valeur_Texte_Vendeur = 0 Then
                Requete = Requete & Ressources.Chaines.Sql_Echange_Fin()
                Modif_LB_TICKET(Valeur_à_Modifier, 0)
            End If

            If Valeur_Texte_Vendeur > 0 And Valeur_Texte_Acheteur = 0 Then

                Modif_LB_TICKET(Valeur_à_Modifier, 2)

            End If

            If Valeur_Texte_Vendeur = Valeur_Texte_Acheteur And Valeur_Texte_Vendeur <> 0 Then

                Modif_LB_TICKET(Valeur_à_Modifier, 5)
            End If

        End If
        If LB_Vendeur.Focused = True Or TB_Acheteur.Focused = True Then

            Dim Valeur_Texte_Acheteur As Integer = Val(TB_Acheteur.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))
            Dim Valeur_Texte_Vendeur As Object = CInt(Val(LB_Vendeur.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))) + Valeur_Texte_Acheteur

            Quantite = Valeur_Texte_Vendeur
            Requete = Ressources.Chaines.Sql_Echange_Debut() + GetStringSQL(CStr(Valeur_Texte_Vendeur)) + Ressources.Chaines.Sql_Echange_Milieu() + GetStringSQL(CStr(Valeur_Texte_Acheteur))

            If Valeur_Texte_Vendeur = 0 Then
                Requete = Requete & Ressources.Chaines.Sql_Echange_Fin()
                Modif_LB_TICKET(Valeur_à_Modifier, 0)
            End If
            If Valeur_Texte_Vendeur > 0 And Valeur_Texte_Acheteur = 0 Then

                Modif_LB_TICKET(Valeur_à_Modifier, 2)

            End If
            If Valeur_Texte_Vendeur = Valeur_Texte_Acheteur And Valeur_Texte_Vendeur <> 0 Then

                Modif_LB_TICKET(Valeur_à_Modifier, 5)
            End If

        End If
        If LB_Echange.Focused = True Or TB_Echange.Focused = True Then

            Dim Valeur_Texte_Acheteur As Integer = Val(TB_Echange.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))
            Dim Valeur_Texte_Vendeur As Object = CInt(Val(LB_Echange.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))) + Valeur_Texte_Acheteur

            Quantite = Valeur_Texte_Vendeur
            Requete = Ressources.Chaines.Sql_Echange_Debut() + GetStringSQL(CStr(Valeur_Texte_Vendeur)) + Ressources.Chaines.Sql_Echange_Milieu() + GetStringSQL(CStr(Valeur_Texte_Acheteur))

            If Valeur_Texte_Vendeur = 0 Then
                Requete = Requete & Ressources.Chaines.Sql_Echange_Fin()
                Modif_LB_TICKET(Valeur_à_Modifier, 0)
            End If
            If Valeur_Texte_Vendeur > 0 And Valeur_Texte_Acheteur = 0 Then

                Modif_LB_TICKET(Valeur_à_Modifier, 2)

            End If
            If Valeur_Texte_Vendeur = Valeur_Texte_Acheteur And Valeur_Texte_Vendeur <> 0 Then

                Modif_LB_TICKET(Valeur_à_Modifier, 5)
            End If

        End If

        If Text_Prix.Focused = True Then 'price
            Requete = Ressources.Chaines.Sql_Colonne_Prix()
            Argument = GetDoubleSQL(Text_Prix.Text)
            ' Amounts of 100 or more show no decimals, and smaller ones show two. For example,
            ' 150 gives no decimals and 12.5 gives two. The SQL separator is swapped first so
            ' that FormatCurrency parses the text in the current culture. Argument keeps the
            ' SQL form.
            If Me.Valeur_Prix(Text_Prix.Text) >= 100 Then
                Nb_Decimales = 0
            Else
                Nb_Decimales = 2
            End If

            Text_Prix.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), Nb_Decimales, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument
        End If
        If Text_Cote.Focused = True Then 'cote
            Requete = Ressources.Chaines.Sql_Colonne_Cote()
            Argument = GetDoubleSQL(Text_Cote.Text)
            If Me.Valeur_Prix(Text_Cote.Text) >= 100 Then
                Nb_Decimales = 0
            Else
                Nb_Decimales = 2
            End If

            Text_Cote.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), Nb_Decimales, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument
        End If
        'on adapte maintenant les différents textes à leur format caractéristique
        If Text_Titre.Focused = True Then
            Text_Titre.Text = Modification_Case_Texte(Text_Titre.Text, 128) 'on limite le nb de caractères a 128
            Requete = Ressources.Chaines.Sql_Colonne_Titre() 'on ajoute le nom de la colonne concernée
            Argument = GetStringSQL(Text_Titre.Text) 'on met la valeur textuelle en forme pour SQL
            Requete = Requete & Argument
        End If

        If Text_Pays.Focused = True Then
            Text_Pays.Text = Modification_Case_Texte(Text_Pays.Text, 512) 'on limite le nb de caractères a 512

            Requete = Ressources.Chaines.Sql_Colonne_Pays() 'on ajoute le nom de la colonne concernée

            Argument = GetStringSQL(Text_Pays.Text) 'on met la valeur textuelle en forme pour SQL
            Requete = Requete & Argument
        End If

        ' These three amount fields always format with two decimals, unlike price and cote.
        If Label_MONTANT_TOTAL.Focused = True Then

            Requete = Ressources.Chaines.Sql_Colonne_Montant()
            Argument = GetDoubleSQL(Label_MONTANT_TOTAL.Text)
            Label_MONTANT_TOTAL.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), 2, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument
        End If
        If LABEL_MONTANT_EXPEDITION.Focused = True Then

            Requete = Ressources.Chaines.Sql_Colonne_Montant()
            Argument = GetDoubleSQL(LABEL_MONTANT_EXPEDITION.Text)
            LABEL_MONTANT_EXPEDITION.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), 2, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument

        End If
        If Label_NET_A_PAYER.Focused = True Then

            Requete = Ressources.Chaines.Sql_Colonne_Montant()
            Argument = GetDoubleSQL(Label_NET_A_PAYER.Text)
            Label_NET_A_PAYER.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), 2, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument

        End If
        If Text_Date_Achat.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_Date_Achat()
            ' A date that does not parse writes the default date and empties the box.
            If IsDate(Text_Date_Achat.Text) Then
                Argument = GetStringSQL(Text_Date_Achat.Text)
            Else
                Argument = Ressources.Chaines.Date_Par_Defaut() 'on place la date par defaut
                Text_Date_Achat.Text = Ressources.Chaines.Chaine_Vide()
            End If
            Requete = Requete & Argument
        End If
        If Text_Date_Vente.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_Date_Vente()
            If IsDate(Text_Date_Vente.Text) Then
                Argument = GetStringSQL(Text_Date_Vente.Text)
            Else
                Argument = Ressources.Chaines.Date_Par_Defaut() 'on place la date par defaut
                Text_Date_Vente.Text = Ressources.Chaines.Chaine_Vide()
            End If
            Requete = Requete & Argument
        End If
        If Text_Pages.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_Pages()
            ' Val takes the leading number only, so "12 p" stores 12.
            Argument = GetDoubleSQL(Val(Text_Pages.Text))

            Text_Pages.Text = Trim(Format(Val(Text_Pages.Text), Ressources.Chaines.Format_Pages()))

            Requete = Requete & Argument
        End If
        If Text_Code_Producteur.Focused = True Then 'code producteur
            ' Runs before the text is read, so the value written is whatever this validation
            ' leaves in the box.
            Valider_Code_Producteur(Nothing, Nothing)
            Requete = Ressources.Chaines.Sql_Colonne_Producteur()

            Argument = GetStringSQL(Text_Code_Producteur.Text)
            Requete = Requete & Argument

        End If

        If LB_Pays.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_LB_Pays()
            Argument = GetStringSQL(LB_Pays.Text)
            Requete = Requete & Argument
        End If

        If Text_Zp.Focused = True Then 'zp
            Requete = Ressources.Chaines.Sql_Colonne_Zp()
            Argument = GetStringSQL(Text_Zp.Text)
            Requete = Requete & Argument

        End If
        If Text_Zs.Focused = True Then 'zs
            Requete = Ressources.Chaines.Sql_Colonne_Zs()
            Argument = GetStringSQL(Text_Zs.Text)
            Requete = Requete & Argument

        End If
        If Text_Ze.Focused = True Then 'ze
            Requete = Ressources.Chaines.Sql_Colonne_Ze()
            Argument = GetStringSQL(Text_Ze.Text)
            Requete = Requete & Argument
        End If

        If Text_EchangeursID.Focused = True Then
            Valider_Echangeur(Nothing, Nothing) ' on verifie l'echangeur
            Requete = Ressources.Chaines.Sql_Colonne_Echangeur() 'colonne
            Argument = GetStringSQL(Text_EchangeursID.Text)
            Requete = Requete & Argument

            Dim Argument_Temp As Object = Text_EchangeursID.Text
            ' A new exchanger is added to the dropdown once. An empty value is not added.
            If Text_EchangeursID.Items.IndexOf(Argument_Temp) = -1 And Argument_Temp <> Ressources.Chaines.Chaine_Vide() Then
                Text_EchangeursID.Items.Add(Argument_Temp)
            End If
        End If

        ' A code still at its default is not written. A code cleared to empty is reset to the
        ' default and written, but the default is never added to the list.
        If Text_CodeTimbre.Focused = True And Text_CodeTimbre.Text <> Ressources.Chaines.Code_Timbre_Defaut() Then 'code du timbre
            Requete = Ressources.Chaines.Sql_Colonne_Code_Timbre()
            Text_CodeTimbre.Text = Trim(Text_CodeTimbre.Text)

            If Text_CodeTimbre.Text = Ressources.Chaines.Chaine_Vide() Then
                Text_CodeTimbre.Text = Ressources.Chaines.Code_Timbre_Defaut() 'si la case est vide, alors on lui donne la valeur par defaut
            End If

            Argument = GetStringSQL(Text_CodeTimbre.Text)
            Requete = Requete & Argument

            Dim Argument_Temp As Object = Text_CodeTimbre.Text
            If Text_CodeTimbre.Items.IndexOf(Argument_Temp) = -1 And Argument_Temp <> Ressources.Chaines.Chaine_Vide() And Argument_Temp <> Ressources.Chaines.Code_Timbre_Defaut() Then
                Text_CodeTimbre.Items.Add(Argument_Temp)
            End If
        End If

        ' The default seller text is never written.
        If LB_SELLER.Focused = True And LB_SELLER.Text <> Ressources.Chaines.Vendeur_Defaut() Then
            Requete = Ressources.Chaines.Sql_Colonne_Vendeur()

            Argument = GetStringSQL(LB_SELLER.Text)
            Requete = Requete & Argument

            Dim Argument_Temp As String = LB_SELLER.Text 'on crée une chaine contenant le nom à modifier
            If LB_SELLER.Items.IndexOf(Argument_Temp) = -1 And Argument_Temp <> Ressources.Chaines.Chaine_Vide() Then 'si le nom n'existe pas déja 
                'dans la liste et que la case n'est pas vide
                'on ajoute le nom enregistré à la listbox
                LB_SELLER.Items.Add(Argument_Temp)
            End If

            Dim Countalpha As Integer = CB_Choix_Alphabétique.SelectedIndex

            If Countalpha = 15 Then
                CB_Choix_Alphabétique.ClearSelected()
                CB_Choix_Alphabétique.SelectedIndex = Countalpha
            End If
        End If
        If Text_Page.Focused = True Then
            ' Replace makes a single pass, so the loop repeats it until no occurrence is left,
            ' cutting to 512 characters each time.
            While InStr(Text_Page.Text, Ressources.Chaines.Motif_Page()) <> 0
                Text_Page.Text = Trim(Mid(Text_Page.Text.Replace(Ressources.Chaines.Motif_Page(), Ressources.Chaines.Remplacement_Page()), 1, 512))
            End While
            Requete = Ressources.Chaines.Sql_Colonne_Page()
            Argument = GetStringSQL(Text_Page.Text)
            Requete = Requete & Argument

        End If

        ' An edited lot field, with no country chosen and all four identity fields filled,
        ' only calls FERMERFEUILLE. No SQL is built in that case, since the update block sits
        ' in the Else.
        If Text_Prenom.Focused = True And CBID_Choix_Pays.SelectedIndex = -1 And LB_ID.BackColor = Couleur_Defaut And _
            Trim(Text_Prenom.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(Text_Nom.Text) <> Ressources.Chaines.Chaine_Vide() And _
            Trim(Text_Annee.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(Text_Code_Postal.Text) <> Ressources.Chaines.Chaine_Vide() Then

            FERMERFEUILLE()

        Else

            If Text_Prenom.Focused = True And Not (CBID_Choix_Pays.SelectedIndex = -1) And LB_ID.BackColor = Couleur_Defaut And _
                Trim(Text_Prenom.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(Text_Nom.Text) <> Ressources.Chaines.Chaine_Vide() And _
                Trim(Text_Annee.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(Text_Code_Postal.Text) <> Ressources.Chaines.Chaine_Vide() Then

                Requete = Ressources.Chaines.Sql_Colonne_Lot()
                Argument = GetStringSQL(Text_Prenom.Text)
                Requete = Requete & Argument
            End If

            If Text_Annee.Focused = True And Trim(Text_Nom.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(Text_Code_Postal.Text) <> Ressources.Chaines.Chaine_Vide() Then

                Requete = Ressources.Chaines.Sql_Colonne_Annee()
                ' Years of 1800 or below are replaced with the default year. For example, 1750
                ' becomes the default.
                If Val(Text_Annee.Text) <= 1800 Then
                    Text_Annee.Text = Ressources.Chaines.Annee_Par_Defaut()
                End If

                Annee = Text_Annee.Text

                Argument = GetStringSQL(Text_Annee.Text)
                Requete = Requete & Argument

            End If

            ' No recognised field had focus, so there is nothing to write.
            If Requete = Ressources.Chaines.Chaine_Vide() Then Exit Sub

            'la requete doit être executée
            Doit_on_sauvegarder = False
            Traitement_en_cours = True

            Try
                ' The command is created before the Using block, which disposes BddTimbres on
                ' every exit. A new connection is therefore opened afterwards, whether the
                ' commit succeeded or not. Closing in the Catch drops the uncommitted
                ' transaction, so a failed row leaves none of the rows changed.
                Dim Command As OleDbCommand = BddTimbres.CreateCommand
                Using BddTimbres

                    ConnectBddTimbres = BddTimbres.BeginTransaction()  'cette opération assure la transaction SQL
                    Command.Connection = BddTimbres
                    Command.Transaction = ConnectBddTimbres
                    ' Chooses the key for the UPDATE. An empty first slot means the ID,
                    ' product or note lists supplied row ids. Otherwise stamp codes were
                    ' copied in the seller branch, and the update goes by country or lot.
                    If IsNothing(Ligne_Selectionnée(0)) = True Then

                        For Col = 0 To Somme
                            ' One UPDATE and one history entry per selected id. The final
                            ' command runs inside the same transaction, so it commits or fails
                            ' together with the updates.
                            Command.CommandText = Ressources.Chaines.Sql_Update_Debut() & Requete & Ressources.Chaines.Sql_Where_Id() & CStr(Valeur_à_Modifier(Col))
                            Command.ExecuteNonQuery()
                            Ajout_Story(Valeur_à_Modifier(Col), Requete, Ressources.Chaines.Chaine_Vide(), 0, 0)
                        Next
                        Command.CommandText = Ressources.Chaines.Sql_Commande_Finale()
                        Command.ExecuteNonQuery()

                    Else
                        For Col = 0 To Somme

                            ' Both tests run on each pass, so when a lot and a country are
                            ' both set, the lot statement overwrites the country one.
                            If Choix_Pays <> Ressources.Chaines.Chaine_Vide() And Choix_Lot = Ressources.Chaines.Chaine_Vide() Then
                                Command.CommandText = Ressources.Chaines.Sql_Update_Debut() + Requete + Ressources.Chaines.Sql_Where_Pays() + GetStringSQL(Choix_Pays) + Ressources.Chaines.Sql_And_Code() + CStr(Ligne_Selectionnée(Col)) + Ressources.Chaines.Sql_Fin_Pays()
                            End If
                            If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                                Command.CommandText = Ressources.Chaines.Sql_Update_Debut() + Requete + Ressources.Chaines.Sql_Where_Lot() + GetStringSQL(Choix_Lot) + Ressources.Chaines.Sql_And_Code() + CStr(Ligne_Selectionnée(Col)) + Ressources.Chaines.Sql_Fin_Lot()
                            End If

                            Command.ExecuteNonQuery()

                        Next

                    End If
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()

                End Using

            Catch ex As Exception
                BddTimbres.Close()
            End Try
            ' Always reopened, because the Using block disposed the previous connection.
            BddTimbres = New OleDbConnection(Ressources.Chaines.Chaine_Connexion()) 'on ouvre une connexion SQL
            BddTimbres.Open()

            ' Year and lot edits skip this reload. They are reloaded by the block after the
            ' If, which reselects by stamp code and saved ids.
            If Composant_Actif <> Ressources.Chaines.Nom_Text_Annee() And Composant_Actif <> Ressources.Chaines.Nom_Text_Prenom() Then
                ' The lists are only rebuilt in sort mode 1.
                If CB_Mode_Tri.SelectedIndex = 1 Then

                    Vider_Listes()
                    zq = Ressources.Chaines.Valeur_Zq()
                    If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                        Charger_Par_Lot()
                    Else
                        Charger_Par_Pays()
                    End If
                    ' Set before Remplir_Listes so that the stamp selected on entry is
                    ' reloaded.
                    zx = CStr(Timbre_Selectionne)
                    Remplir_Listes()

                    If Couleur_Actif = Couleur_Prod Then
                        Afficher_Prod(Nothing, Nothing)
                    End If
                    If Couleur_Actif = Couleur_Note Then
                        Afficher_Note(Nothing, Nothing)
                    End If

                    ' Held True only while the selection is rebuilt, and cleared before
                    ' Actualiser runs.
                    Selection_en_cours = True
                    LB_ID.ClearSelected()

                    ' A zero quantity reselects by item value, because the saved positions no
                    ' longer apply. Otherwise the saved indices are restored. Each attempt is
                    ' wrapped so that one missing item does not stop the others.
                    If Quantite = 0 Then
                        For Col = LB_ID.Items.Count - 1 To 0 Step -1
                            Try
                                If Couleur_Actif = Couleur_Prod Then
                                    LB_PROD.SelectedItem = LB_ID.Items(Col)
                                End If
                                If Couleur_Actif = Couleur_Note Then
                                    LB_NOTE.SelectedItem = LB_ID.Items(Col)
                                End If
                                If Couleur_Actif = Couleur_ID Then
                                    CBID_Code_ID.SelectedItem = LB_ID.Items(Col)
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Else
                        ' Restored from last to first. An index past the end of the reloaded
                        ' list throws and is skipped.
                        For Col = Index_Selection.Length - 1 To 0 Step -1
                            Try
                                LB_ID.SelectedIndex = Index_Selection(Col)
                            Catch ex As Exception
                            End Try
                        Next
                    End If

                    Selection_en_cours = False
                    Actualiser(Nothing, Nothing)

                    If Couleur_Actif = Couleur_Prod Then
                        Afficher_Prod(Nothing, Nothing)
                    End If
                    If Couleur_Actif = Couleur_Note Then
                        Afficher_Note(Nothing, Nothing)
                    End If
                    If Couleur_Actif = Couleur_ID Then
                        Afficher_ID(Nothing, Nothing)
                    End If

                    ' Fallback when nothing could be reselected: the last item of the active
                    ' list, and then the first row.
                    If LB_ID.SelectedItems.Count = 0 Then
                        If Couleur_Actif = Couleur_Prod And LB_PROD.Items.Count <> 0 Then
                            LB_ID.SelectedItem = LB_PROD.Items(LB_PROD.Items.Count - 1)
                        End If
                        If Couleur_Actif = Couleur_Note And LB_NOTE.Items.Count <> 0 Then
                            LB_ID.SelectedItem = LB_NOTE.Items(LB_NOTE.Items.Count - 1)
                        End If
                        If Couleur_Actif = Couleur_ID And CBID_Code_ID.Items.Count <> 0 Then
                            LB_ID.SelectedItem = CBID_Code_ID.Items(CBID_Code_ID.Items.Count - 1)
                        End If
                        If LB_ID.SelectedItems.Count = 0 Then
                            LB_ID.SelectedIndex = 0
                        End If
                    End If

                End If
            End If

        End If

        'mise a jour des timbres de même lot ou de même pays
        Try
            ' Runs only when the new lot text differs from the selected country item. The
            ' lists are reloaded for that lot and the saved ids are reselected.
            If Composant_Actif = Ressources.Chaines.Nom_Text_Prenom() And Prenom <> Pays_Selectionne Then
                Vider_Listes()
                Choix_Lot = CStr(Prenom)
                zq = Ressources.Chaines.Valeur_Zq()
                If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                    Charger_Par_Lot()
                End If
                zx = CStr(Timbre_Selectionne)
                ' The stamp list is matched as Double. A non-numeric value throws here, and
                ' the outer Try skips the rest of the block.
                CBID_Code_Timbre.SelectedItem = CDbl(zx)
                For n = Somme To 0 Step -1
                    LB_ID.SelectedItem = Identifiant(n)
                Next
            End If
            ' The list is reloaded for the stamp whose code equals the new year.
            If Composant_Actif = Ressources.Chaines.Nom_Text_Annee() And Annee <> Timbre_Selectionne Then
                Vider_Listes()
                zq = Ressources.Chaines.Valeur_Zq()
                If Choix_Pays <> Ressources.Chaines.Chaine_Vide() And Choix_Lot = Ressources.Chaines.Chaine_Vide() Then
                    Charger_Par_Pays()
                End If
                If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                    Charger_Par_Lot()
                End If
                zx = CStr(Annee)
                CBID_Code_Timbre.SelectedItem = CDbl(zx)
                For n = Somme To 0 Step -1
                    LB_ID.SelectedItem = Identifiant(n)
                Next
            End If
        Catch ex As Exception
        End Try

        ' Reached only by paths that did not exit early. The exits above skip these resets.
        Modification_en_attente = False
        Etat_Saisie = 1
        Tamp_Supprimer()

    End Sub

End Class
