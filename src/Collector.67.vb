' Saves the field the user has just left on the stamp sheet. The Leave handler first requires a
' numeric year, then collects the target rows. These are either the years selected in
' Liste_Années, or the items of whichever stamp list is coloured as active, with that colour kept
' in Couleur_Actif. The control that reports Focused chooses the column fragment built in Requete,
' or a SaveStatus call for quality, series and count boxes. The fragment runs as one UPDATE per
' target inside one OleDb transaction. The handler then opens a new connection, reloads the lists
' and restores the user's selection through the form's selection handlers.
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits System.Windows.Forms.Form

    ' Edit state of the sheet, used only by this file.
    Dim Text_Annee_Erreur As Boolean
    ''' <summary>
    ''' Cleared to False just before the UPDATE statements are built and run.
    ''' </summary>
    Dim Doit_on_sauvegarder As Boolean
    ''' <summary>
    ''' Set to True just before the transaction starts; this file never resets it.
    ''' </summary>
    Dim Traitement_en_cours As Boolean
    ''' <summary>
    ''' True only while the handler reselects items in Liste_Timbres, so the selection changes it
    ''' causes can be told apart from the user's own clicks.
    ''' </summary>
    Dim Selection_en_cours As Boolean
    ''' <summary>
    ''' Reset to False at the normal end of the handler, after the save and reload.
    ''' </summary>
    Dim Modification_en_attente As Boolean
    ''' <summary>
    ''' Set to 1 at the normal end of the handler; early exits leave it unchanged.
    ''' </summary>
    Dim Etat_Saisie As Integer

    ''' <summary>
    ''' One handler serves every editable field. Its Object and EventArgs parameters are unused, and
    ''' the branches below test which control reports Focused.
    ''' </summary>
    Private Sub Valider_Saisie(ByVal e As Object, _
                               ByVal o As EventArgs) Handles TextBox_CoteNeuf.Leave, TextBox_CoteOblitere.Leave, TextBox_ValeurCouleur.Leave, _
        TextBox_Description.Leave, RichTextBox_Observation.Leave, TextBox_DateEmission.Leave, TextBox_DateRetrait.Leave, _
        TextBox_Tirage.Leave, ComboBox_Dentelure.Leave, ComboBox_Impression.Leave, ComboBox_Graveur.Leave, _
        ComboBox_Dessinateur.Leave, ComboBox_Album.Leave, TextBox_Numero2.Leave, ComboBox_Numero3.Leave, _
        ComboBox_Thème.Leave, TextBox_Valeur.Leave, TextBox_Valeur2.Leave, TextBox_Valeur1.Leave, _
        ComboBox_NbNeuf.Leave, ComboBox_NbOblitere.Leave, ComboBox_NbNeuf2.Leave, ComboBox_NbOblitere2.Leave, _
        ComboBox_NbNeuf1.Leave, ComboBox_NbOblitere1.Leave, ComboBox_Qualité.Leave, ComboBox_QualitéDispo.Leave, _
        ComboBox_QualitéManco.Leave, CheckBox_Série.Leave, CheckBox_SérieDispo.Leave, CheckBox_SérieManco.Leave, _
        ComboBox_Lots.Leave, TextBox_Année.Leave

        ' Set only by the count boxes, to the summed total. For every other field it stays 0, and
        ' the reselection after reload then takes the active-list path.
        Dim Quantite As Integer

        ' Captured before any work. It is compared later against the resource names of the year
        ' and lot boxes to choose between the general reload and the year or lot reload at the
        ' end.
        Composant_Actif = Me.ActiveControl.Name

        'Cette partie s'occupe de la validation des cases remplies avant enregistrement
        Dim Nom, Code_Postal As String
        Dim Nb_Decimales, Prenom, Annee As Object

        Nom = Trim(TextBox_Numero_Timbre.Text)
        ' Prenom holds the lot text and Annee the year text. Both are compared at the end with the
        ' country and year that were selected on entry.
        Prenom = Trim(ComboBox_Lots.Text)
        Annee = Trim(TextBox_Année.Text)

        ' Runs whatever field was left, so a blank or non-numeric year blocks every save.
        ' IsNumeric returns False for an empty string.
        If IsNumeric(Annee) = False Then
            Text_Annee_Erreur = True
            Label_ListeTimbresInfoOrigine.Text = Ressources.Chaines.Msg_Champ_Non_Numerique()

            MsgBox(Ressources.Chaines.Msg_Champ_Non_Numerique(), _
                   MsgBoxStyle.Exclamation, Ressources.Chaines.Titre_Message())

            ' This early exit still clears the buffer, as the normal end does.
            Tamp_Supprimer()
            Exit Sub
        End If

        Code_Postal = Trim(ComboBox_Pays.Text)

        ' Each array starts with one element and is regrown with ReDim Preserve to Somme + 1.
        ' Ligne_Selectionnée(0) staying Nothing later marks the id-based update.
        Dim Valeur_à_Modifier(0) As Object
        Dim Ligne_Selectionnée(0) As Object
        Dim Identifiant(0) As Object
        Dim Column(0) As Integer
        Dim Row(0) As Integer
        Dim Index_Selection(0) As Integer
        Dim n, Col, Somme As Integer
        Dim Argument As String

        Dim Requete As String = Ressources.Chaines.Chaine_Vide()
        ' -1 means no target row. It stays -1 when no list qualifies, and the check below the list
        ' branches then exits.
        Somme = -1

        ' Starts as the background colour. Each qualifying list branch overwrites it, so when
        ' several lists qualify the last one tested wins (Mancoliste over Dispoliste over
        ' Liste_Timbres).
        Dim Couleur_Actif As System.Drawing.Color = CouleurFond
        Dim Timbre_Selectionne, Pays_Selectionne As Object

        'on place la ligne séléctionnée dans une variable
        Dim Index_Timbre As Integer = Liste_Années.SelectedIndex - 1

        Index_Timbre.ToString.Replace(Ressources.Chaines.Motif_Index(), 0)

        ' Captured before the update, because the reload below replaces the list contents and
        ' selections. Both values are used to restore the selection and to detect a changed year
        ' or lot.
        Timbre_Selectionne = Liste_Années.SelectedItem
        Pays_Selectionne = Liste_Pays.SelectedItem

        ' Year path: taken when the drawer box is focused, years are selected and no stamp list
        ' has a selection. The selected years themselves become the targets.
        If ComboBox_Dessinateur.Focused And Liste_Années.SelectedItems.Count > 0 _
        And Liste_Timbres.SelectedIndex = -1 And Liste_Timbres2.SelectedIndex = -1 And ListBox_Mancoliste.SelectedIndex = -1 And ListBox_Dispoliste.SelectedIndex = -1 Then

            ' With 2 years selected, Somme = 1 and Ligne_Selectionnée grows to two elements.
            Somme = Liste_Années.SelectedItems.Count - 1
            If Somme < 0 Then Exit Sub

            ReDim Preserve Ligne_Selectionnée(Somme)
            'On copie les timbres sélectionnés
            For n = 0 To Somme
                Ligne_Selectionnée(n) = Liste_Années.SelectedItems.Item(n)
            Next

            Dim Countalpha As Integer = ListBox_Recherches.SelectedIndex

            ' When entry 15 of ListBox_Recherches is selected, the selection is cleared and set
            ' back to the same index, so the list reports a fresh selection change.
            If Countalpha = 15 Then
                ListBox_Recherches.ClearSelected()
                ListBox_Recherches.SelectedIndex = Countalpha
            End If

        Else

            ' Liste_Timbres counts as the active list while its BackColor is either the background
            ' or the selection colour.
            If Liste_Timbres.BackColor = CouleurFond Or Liste_Timbres.BackColor = Couleur_Selection Then
                Dim Id_index As Integer = Liste_Timbres2.SelectedIndex - 1
                Dim Id_Converti As Integer = CInt(Id_index.ToString.Replace(Ressources.Chaines.Motif_Index(), 0).ToString.Replace(Ressources.Chaines.Motif_Code(), 0))

                ' With no item selected, Somme is -1 and the arrays shrink to zero length. CopyTo
                ' then copies nothing, and the check below exits. With 3 selected, Somme = 2 and
                ' each array holds 3 entries.
                Somme = Liste_Timbres.SelectedItems.Count - 1
                ReDim Preserve Row(Somme)
                ReDim Preserve Identifiant(Somme)

                ' Row keeps the selected positions and Identifiant the selected items. Identifiant
                ' is used at the end to reselect stamps after a year or lot reload.
                Liste_Timbres.SelectedIndices.CopyTo(Row, 0)
                Liste_Timbres.SelectedItems.CopyTo(Identifiant, 0)

                If Somme < 0 Then Exit Sub

                Couleur_Actif = CouleurBordSelection
                Dim Vide As Integer = Liste_Timbres2.Items.Count

                ReDim Preserve Valeur_à_Modifier(Somme)
                ReDim Preserve Column(Somme)
                ReDim Preserve Index_Selection(Somme)

                For n = 0 To Somme
                    ' 뀭꿛 is indexed by list position, so it must stay in step with the
                    ' order of Liste_Timbres.
                    Valeur_à_Modifier(n) = 뀭꿛(Liste_Timbres.SelectedIndices(n))
                    ' Index_Selection keeps the positions, so the same rows can be reselected
                    ' after a reload that changed a count.
                    Column(n) = Liste_Timbres.SelectedIndices(n)
                    Index_Selection(n) = Liste_Timbres.SelectedIndices(n)
                Next
            End If
            ' Dispoliste is the target only while it shows the alert colour and has a selection.
            ' Its ids come from 뀭뀄 by list position.
            If ListBox_Dispoliste.BackColor = CouleurAlerte And ListBox_Dispoliste.SelectedItems.Count <> 0 Then
                Dim Prod_index As Integer = ListBox_Dispoliste.SelectedIndex - 1
                Dim Prod_Converti As Integer = CInt(Prod_index.ToString.Replace(Ressources.Chaines.Motif_Index(), 0).ToString.Replace(Ressources.Chaines.Motif_Code(), 0))

                Couleur_Actif = CouleurAlerte
                Somme = ListBox_Dispoliste.SelectedItems.Count - 1
                Dim Vide As Integer = ListBox_Dispoliste.Items.Count

                If Somme < 0 Then Exit Sub

                ReDim Preserve Valeur_à_Modifier(Somme)
                ReDim Preserve Column(Somme)

                For n = 0 To Somme
                    Valeur_à_Modifier(n) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(n))
                    Column(n) = ListBox_Dispoliste.SelectedIndices(n)
                Next

            End If
            ' Mancoliste is the target only while it shows CouleurCaseC and has a selection. Its
            ' ids come from 뀭뀔 by list position.
            If ListBox_Mancoliste.BackColor = CouleurCaseC And ListBox_Mancoliste.SelectedItems.Count <> 0 Then

                Dim Note_index As Integer = ListBox_Mancoliste.SelectedIndex - 1
                Dim Note_Converti As Integer = CInt(Note_index.ToString.Replace(Ressources.Chaines.Motif_Index(), 0).ToString.Replace(Ressources.Chaines.Motif_Code(), 0))
                Couleur_Actif = CouleurCaseC

                Somme = ListBox_Mancoliste.SelectedItems.Count - 1
                Dim Vide As Integer = ListBox_Mancoliste.Items.Count

                If Somme < 0 Then Exit Sub

                ReDim Preserve Valeur_à_Modifier(Somme)
                ReDim Preserve Column(Somme)

                For n = 0 To Somme
                    Valeur_à_Modifier(n) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(n))
                    Column(n) = ListBox_Mancoliste.SelectedIndices(n)
                Next

            End If

            ' Reached when none of the three lists qualified and Somme is still -1, so nothing
            ' would be updated.
            If Somme < 0 Then Exit Sub

        End If

        ' The quality boxes do not build SQL. The chosen index is passed to SaveStatus as the
        ' status, and no choice (-1) is saved as 0. The handler then returns, so no reload runs.
        If ComboBox_Qualité.Focused = True Or ComboBox_QualitéDispo.Focused = True Or ComboBox_QualitéManco.Focused = True Then 'on agit sur la colonne page
            Dim Pages As Integer = -1

            If ComboBox_Qualité.Focused = True Then
                Pages = ComboBox_Qualité.SelectedIndex
                If Pages = -1 Then Pages = 0
            End If
            If ComboBox_QualitéDispo.Focused = True Then
                Pages = ComboBox_QualitéDispo.SelectedIndex
                If Pages = -1 Then Pages = 0
            End If
            If ComboBox_QualitéManco.Focused = True Then
                Pages = ComboBox_QualitéManco.SelectedIndex
                If Pages = -1 Then Pages = 0
            End If
            SaveStatus(Valeur_à_Modifier, Pages)
            Exit Sub
        End If

        ' The series check boxes also go through SaveStatus, with no status argument, and return
        ' at once.
        If CheckBox_Série.Focused = True Or CheckBox_SérieDispo.Focused = True Or CheckBox_SérieManco.Focused = True Then

            SaveStatus(Valeur_à_Modifier)
            Exit Sub
        End If
        ' The two boxes are summed. For example, 3 in ComboBox_NbOblitere and 2 in ComboBox_NbNeuf give
        ' Acheteur = 3 and Vendeur = 5. The entry separator is swapped so that Val reads the
        ' decimal part. The Integer assignments then round the result.
        If ComboBox_NbNeuf.Focused = True Or ComboBox_NbOblitere.Focused = True Then

            Dim Valeur_Texte_Acheteur As Integer = Val(ComboBox_NbOblitere.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))
            Dim Valeur_Texte_Vendeur As Integer = CInt(Val(ComboBox_NbNeuf.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))) + Valeur_Texte_Acheteur

            Quantite = Valeur_Texte_Vendeur

            Requete = Ressources.Chaines.Sql_Echange_Debut() + GetStringSQL(CStr(Valeur_Texte_Vendeur)) + Ressources.Chaines.Sql_Echange_Milieu() + GetStringSQL(CStr(Valeur_Texte_Acheteur))

            ' Status rule from the two numbers: a total of 0 appends the closing fragment and
            ' gives status 0. A positive total with no oblitere gives 2. A total equal to the
            ' oblitere count, which means no neuf, gives 5. Example: neuf 2, oblitere 0 gives 2;
            ' neuf 0, oblitere 4 gives 5; neuf 2, oblitere 3 matches no rule.
            If Valeur_Texte_Vendeur = 0 Then
                Requete = Requete & Ressources.Chaines.Sql_Echange_Fin()
                SaveStatus(Valeur_à_Modifier, 0)
            End If

            If Valeur_Texte_Vendeur > 0 And Valeur_Texte_Acheteur = 0 Then

                SaveStatus(Valeur_à_Modifier, 2)

            End If

            If Valeur_Texte_Vendeur = Valeur_Texte_Acheteur And Valeur_Texte_Vendeur <> 0 Then

                SaveStatus(Valeur_à_Modifier, 5)
            End If

        End If
        ' Same sum and status rule, applied to the second pair of count boxes.
        If ComboBox_NbNeuf2.Focused = True Or ComboBox_NbOblitere2.Focused = True Then

            Dim Valeur_Texte_Acheteur As Integer = Val(ComboBox_NbOblitere2.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))
            Dim Valeur_Texte_Vendeur As Object = CInt(Val(ComboBox_NbNeuf2.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))) + Valeur_Texte_Acheteur

            Quantite = Valeur_Texte_Vendeur
            Requete = Ressources.Chaines.Sql_Echange_Debut() + GetStringSQL(CStr(Valeur_Texte_Vendeur)) + Ressources.Chaines.Sql_Echange_Milieu() + GetStringSQL(CStr(Valeur_Texte_Acheteur))

            If Valeur_Texte_Vendeur = 0 Then
                Requete = Requete & Ressources.Chaines.Sql_Echange_Fin()
                SaveStatus(Valeur_à_Modifier, 0)
            End If
            If Valeur_Texte_Vendeur > 0 And Valeur_Texte_Acheteur = 0 Then

                SaveStatus(Valeur_à_Modifier, 2)

            End If
            If Valeur_Texte_Vendeur = Valeur_Texte_Acheteur And Valeur_Texte_Vendeur <> 0 Then

                SaveStatus(Valeur_à_Modifier, 5)
            End If

        End If
        ' Same sum and status rule, applied to the third pair of count boxes.
        If ComboBox_NbNeuf1.Focused = True Or ComboBox_NbOblitere1.Focused = True Then

            Dim Valeur_Texte_Acheteur As Integer = Val(ComboBox_NbOblitere1.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))
            Dim Valeur_Texte_Vendeur As Object = CInt(Val(ComboBox_NbNeuf1.Text.Replace(Ressources.Chaines.Separateur_Saisie(), Ressources.Chaines.Separateur_Val()))) + Valeur_Texte_Acheteur

            Quantite = Valeur_Texte_Vendeur
            Requete = Ressources.Chaines.Sql_Echange_Debut() + GetStringSQL(CStr(Valeur_Texte_Vendeur)) + Ressources.Chaines.Sql_Echange_Milieu() + GetStringSQL(CStr(Valeur_Texte_Acheteur))

            If Valeur_Texte_Vendeur = 0 Then
                Requete = Requete & Ressources.Chaines.Sql_Echange_Fin()
                SaveStatus(Valeur_à_Modifier, 0)
            End If
            If Valeur_Texte_Vendeur > 0 And Valeur_Texte_Acheteur = 0 Then

                SaveStatus(Valeur_à_Modifier, 2)

            End If
            If Valeur_Texte_Vendeur = Valeur_Texte_Acheteur And Valeur_Texte_Vendeur <> 0 Then

                SaveStatus(Valeur_à_Modifier, 5)
            End If

        End If

        ' GetDoubleSQL gives the SQL form of the number. Swapping its separator back lets
        ' FormatCurrency redisplay it. Amounts from 100 up are shown with no decimals, smaller
        ' ones with two: 150 shows as a whole amount, 12.5 with two decimals.
        If TextBox_CoteNeuf.Focused = True Then 'price
            Requete = Ressources.Chaines.Sql_Colonne_Prix()
            Argument = GetDoubleSQL(TextBox_CoteNeuf.Text)
            If Me.GetDoubleMonnaie(TextBox_CoteNeuf.Text) >= 100 Then
                Nb_Decimales = 0
            Else
                Nb_Decimales = 2
            End If

            TextBox_CoteNeuf.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), Nb_Decimales, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument
        End If
        ' Same conversion and the same 100 threshold for the cote column.
        If TextBox_CoteOblitere.Focused = True Then 'cote
            Requete = Ressources.Chaines.Sql_Colonne_Cote()
            Argument = GetDoubleSQL(TextBox_CoteOblitere.Text)
            If Me.GetDoubleMonnaie(TextBox_CoteOblitere.Text) >= 100 Then
                Nb_Decimales = 0
            Else
                Nb_Decimales = 2
            End If

            TextBox_CoteOblitere.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), Nb_Decimales, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument
        End If
        'on adapte maintenant les différents textes à leur format caractéristique
        If TextBox_ValeurCouleur.Focused = True Then
            TextBox_ValeurCouleur.Text = Reduit_Texte(TextBox_ValeurCouleur.Text, 128) 'on limite le nb de caractères a 128
            Requete = Ressources.Chaines.Sql_Colonne_Titre() 'on ajoute le nom de la colonne concernée
            Argument = GetStringSQL(TextBox_ValeurCouleur.Text) 'on met la valeur textuelle en forme pour SQL
            Requete = Requete & Argument
        End If

        ' The text is cut to 512 characters before it is quoted, so the box and the database hold
        ' the same text.
        If TextBox_Description.Focused = True Then
            TextBox_Description.Text = Reduit_Texte(TextBox_Description.Text, 512) 'on limite le nb de caractères a 512

            Requete = Ressources.Chaines.Sql_Colonne_Pays() 'on ajoute le nom de la colonne concernée

            Argument = GetStringSQL(TextBox_Description.Text) 'on met la valeur textuelle en forme pour SQL
            Requete = Requete & Argument
        End If

        ' The three amount boxes write the same column and always show two decimals, whatever the
        ' size of the amount.
        If TextBox_Valeur.Focused = True Then

            Requete = Ressources.Chaines.Sql_Colonne_Montant()
            Argument = GetDoubleSQL(TextBox_Valeur.Text)
            TextBox_Valeur.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), 2, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument
        End If
        If TextBox_Valeur2.Focused = True Then

            Requete = Ressources.Chaines.Sql_Colonne_Montant()
            Argument = GetDoubleSQL(TextBox_Valeur2.Text)
            TextBox_Valeur2.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), 2, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument

        End If
        If TextBox_Valeur1.Focused = True Then

            Requete = Ressources.Chaines.Sql_Colonne_Montant()
            Argument = GetDoubleSQL(TextBox_Valeur1.Text)
            TextBox_Valeur1.Text = FormatCurrency(Argument.ToString.Replace(Ressources.Chaines.Separateur_Sql(), Ressources.Chaines.Separateur_Affichage()), 2, TriState.UseDefault, TriState.True, TriState.True)
            Requete = Requete & Argument

        End If
        ' Text that is not a date, including an empty box, saves the default date unquoted and
        ' empties the box. Valid dates are quoted with GetStringSQL.
        If TextBox_DateEmission.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_Date_Achat()
            If IsDate(TextBox_DateEmission.Text) Then
                Argument = GetStringSQL(TextBox_DateEmission.Text)
            Else
                Argument = Ressources.Chaines.Date_Par_Defaut() 'on place la date par defaut
                TextBox_DateEmission.Text = Ressources.Chaines.Chaine_Vide()
            End If
            Requete = Requete & Argument
        End If
        If TextBox_DateRetrait.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_Date_Vente()
            If IsDate(TextBox_DateRetrait.Text) Then
                Argument = GetStringSQL(TextBox_DateRetrait.Text)
            Else
                Argument = Ressources.Chaines.Date_Par_Defaut() 'on place la date par defaut
                TextBox_DateRetrait.Text = Ressources.Chaines.Chaine_Vide()
            End If
            Requete = Requete & Argument
        End If
        ' Val reads only the leading number, so "12 p" is saved as 12. The box is then rewritten
        ' with the pages format.
        If TextBox_Tirage.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_Pages()
            Argument = GetDoubleSQL(Val(TextBox_Tirage.Text))

            TextBox_Tirage.Text = Trim(Format(Val(TextBox_Tirage.Text), Ressources.Chaines.Format_Pages()))

            Requete = Requete & Argument
        End If
        ' The producer check runs first, so any change it makes to the box text is the value that
        ' gets saved.
        If ComboBox_Dentelure.Focused = True Then 'code producteur
            Valider_Code_Producteur(Nothing, Nothing)
            Requete = Ressources.Chaines.Sql_Colonne_Producteur()

            Argument = GetStringSQL(ComboBox_Dentelure.Text)
            Requete = Requete & Argument

        End If

        If ComboBox_Album.Focused = True Then
            Requete = Ressources.Chaines.Sql_Colonne_LB_Pays()
            Argument = GetStringSQL(ComboBox_Album.Text)
            Requete = Requete & Argument
        End If

        ' Album and the three free-text boxes below are saved as quoted strings with no other
        ' processing.
        If TextBox_Numero2.Focused = True Then 'zp
            Requete = Ressources.Chaines.Sql_Colonne_Zp()
            Argument = GetStringSQL(TextBox_Numero2.Text)
            Requete = Requete & Argument

        End If
        If ComboBox_Numero3.Focused = True Then 'zs
            Requete = Ressources.Chaines.Sql_Colonne_Zs()
            Argument = GetStringSQL(ComboBox_Numero3.Text)
            Requete = Requete & Argument

        End If
        If ComboBox_Thème.Focused = True Then 'ze
            Requete = Ressources.Chaines.Sql_Colonne_Ze()
            Argument = GetStringSQL(ComboBox_Thème.Text)
            Requete = Requete & Argument
        End If

        ' After the value is taken, a new non-empty exchanger name is added to the drop-down so it
        ' is offered next time.
        If ComboBox_Impression.Focused = True Then
            Valider_Echangeur(Nothing, Nothing) ' on verifie l'echangeur
            Requete = Ressources.Chaines.Sql_Colonne_Echangeur() 'colonne
            Argument = GetStringSQL(ComboBox_Impression.Text)
            Requete = Requete & Argument

            Dim Argument_Temp As Object = ComboBox_Impression.Text
            If ComboBox_Impression.Items.IndexOf(Argument_Temp) = -1 And Argument_Temp <> Ressources.Chaines.Chaine_Vide() Then
                ComboBox_Impression.Items.Add(Argument_Temp)
            End If
        End If

        ' When the box already holds the default code, nothing is saved. A box that is blank after
        ' trimming is reset to the default code and saved that way, but the default is never added
        ' to the drop-down.
        If ComboBox_Graveur.Focused = True And ComboBox_Graveur.Text <> Ressources.Chaines.Code_Timbre_Defaut() Then 'code du timbre
            Requete = Ressources.Chaines.Sql_Colonne_Code_Timbre()
            ComboBox_Graveur.Text = Trim(ComboBox_Graveur.Text)

            If ComboBox_Graveur.Text = Ressources.Chaines.Chaine_Vide() Then
                ComboBox_Graveur.Text = Ressources.Chaines.Code_Timbre_Defaut() 'si la case est vide, alors on lui donne la valeur par defaut
            End If

            Argument = GetStringSQL(ComboBox_Graveur.Text)
            Requete = Requete & Argument

            Dim Argument_Temp As Object = ComboBox_Graveur.Text
            If ComboBox_Graveur.Items.IndexOf(Argument_Temp) = -1 And Argument_Temp <> Ressources.Chaines.Chaine_Vide() And Argument_Temp <> Ressources.Chaines.Code_Timbre_Defaut() Then
                ComboBox_Graveur.Items.Add(Argument_Temp)
            End If
        End If

        ' Skipped when the box holds the default seller. A new non-empty name is added to the
        ' drop-down, and entry 15 of ListBox_Recherches is refreshed as in the year path.
        If ComboBox_Dessinateur.Focused = True And ComboBox_Dessinateur.Text <> Ressources.Chaines.Vendeur_Defaut() Then
            Requete = Ressources.Chaines.Sql_Colonne_Vendeur()

            Argument = GetStringSQL(ComboBox_Dessinateur.Text)
            Requete = Requete & Argument

            Dim Argument_Temp As String = ComboBox_Dessinateur.Text 'on crée une chaine contenant le nom à modifier
            If ComboBox_Dessinateur.Items.IndexOf(Argument_Temp) = -1 And Argument_Temp <> Ressources.Chaines.Chaine_Vide() Then 'si le nom n'existe pas déja 
                'dans la liste et que la case n'est pas vide
                'on ajoute le nom enregistré à la listbox
                ComboBox_Dessinateur.Items.Add(Argument_Temp)
            End If

            Dim Countalpha As Integer = ListBox_Recherches.SelectedIndex

            If Countalpha = 15 Then
                ListBox_Recherches.ClearSelected()
                ListBox_Recherches.SelectedIndex = Countalpha
            End If
        End If
        If RichTextBox_Observation.Focused = True Then
            ' Each pass replaces the page pattern and keeps the first 512 characters. The loop
            ' repeats while the pattern is still found, in case a replacement forms it again.
            While InStr(RichTextBox_Observation.Text, Ressources.Chaines.Motif_Page()) <> 0
                RichTextBox_Observation.Text = Trim(Mid(RichTextBox_Observation.Text.Replace(Ressources.Chaines.Motif_Page(), Ressources.Chaines.Remplacement_Page()), 1, 512))
            End While
            Requete = Ressources.Chaines.Sql_Colonne_Page()
            Argument = GetStringSQL(RichTextBox_Observation.Text)
            Requete = Requete & Argument

        End If

        ' A lot typed while no country is selected, with all four key fields filled, closes the
        ' sheet instead of saving. Because the Else holds all the SQL work, this case skips the
        ' update but still reaches the lot and year reload at the end.
        If ComboBox_Lots.Focused = True And Liste_Pays.SelectedIndex = -1 And Liste_Timbres.BackColor = CouleurFond And _
            Trim(ComboBox_Lots.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(TextBox_Numero_Timbre.Text) <> Ressources.Chaines.Chaine_Vide() And _
            Trim(TextBox_Année.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(ComboBox_Pays.Text) <> Ressources.Chaines.Chaine_Vide() Then

            FERMERFEUILLE()

        Else

            ' With a country selected and the same four fields filled, the lot is saved as a
            ' column value.
            If ComboBox_Lots.Focused = True And Not (Liste_Pays.SelectedIndex = -1) And Liste_Timbres.BackColor = CouleurFond And _
                Trim(ComboBox_Lots.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(TextBox_Numero_Timbre.Text) <> Ressources.Chaines.Chaine_Vide() And _
                Trim(TextBox_Année.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(ComboBox_Pays.Text) <> Ressources.Chaines.Chaine_Vide() Then

                Requete = Ressources.Chaines.Sql_Colonne_Lot()
                Argument = GetStringSQL(ComboBox_Lots.Text)
                Requete = Requete & Argument
            End If

            ' The year is saved only when the stamp number and country are filled. Any year up to
            ' 1800 is replaced by the default year: 1750 becomes the default. Annee is updated so
            ' the check at the end compares the new value.
            If TextBox_Année.Focused = True And Trim(TextBox_Numero_Timbre.Text) <> Ressources.Chaines.Chaine_Vide() And Trim(ComboBox_Pays.Text) <> Ressources.Chaines.Chaine_Vide() Then

                Requete = Ressources.Chaines.Sql_Colonne_Annee()
                If Val(TextBox_Année.Text) <= 1800 Then
                    TextBox_Année.Text = Ressources.Chaines.Annee_Par_Defaut()
                End If

                Annee = TextBox_Année.Text

                Argument = GetStringSQL(TextBox_Année.Text)
                Requete = Requete & Argument

            End If

            ' Nothing was built for the focused control, so the handler returns. The
            ' end-of-handler state reset and buffer clear are skipped on this path.
            If Requete = Ressources.Chaines.Chaine_Vide() Then Exit Sub

            'la requete doit être executée
            Doit_on_sauvegarder = False
            Traitement_en_cours = True

            Try
                ' The command is created before the Using block. Using disposes BddTimbres at End
                ' Using, which is why a new connection is created after the Try.
                Dim Command As OleDbCommand = BddTimbres.CreateCommand
                Using BddTimbres

                    ConnectBddTimbres = BddTimbres.BeginTransaction()  'cette opération assure la transaction SQL
                    Command.Connection = BddTimbres
                    Command.Transaction = ConnectBddTimbres
                    ' Ligne_Selectionnée(0) is still Nothing unless the year path filled it. List
                    ' targets are updated by id, one UPDATE each, and each row is refreshed with
                    ' Actualise_Grille. The final command then runs once, in the same transaction.
                    If IsNothing(Ligne_Selectionnée(0)) = True Then

                        For Col = 0 To Somme
                            Command.CommandText = Ressources.Chaines.Sql_Update_Debut() & Requete & Ressources.Chaines.Sql_Where_Id() & CStr(Valeur_à_Modifier(Col))
                            Command.ExecuteNonQuery()
                            Actualise_Grille(Valeur_à_Modifier(Col), Requete, Ressources.Chaines.Chaine_Vide(), 0, 0)
                        Next
                        Command.CommandText = Ressources.Chaines.Sql_Commande_Finale()
                        Command.ExecuteNonQuery()

                    Else
                        ' Year targets are filtered by country or by lot, plus the year code. A
                        ' chosen lot is assigned last, so it replaces the country filter.
                        For Col = 0 To Somme

                            If Choix_Pays <> Ressources.Chaines.Chaine_Vide() And Choix_Lot = Ressources.Chaines.Chaine_Vide() Then
                                Command.CommandText = Ressources.Chaines.Sql_Update_Debut() + Requete + Ressources.Chaines.Sql_Where_Pays() + GetStringSQL(Choix_Pays) + Ressources.Chaines.Sql_And_Code() + CStr(Ligne_Selectionnée(Col)) + Ressources.Chaines.Sql_Fin_Pays()
                            End If
                            If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                                Command.CommandText = Ressources.Chaines.Sql_Update_Debut() + Requete + Ressources.Chaines.Sql_Where_Lot() + GetStringSQL(Choix_Lot) + Ressources.Chaines.Sql_And_Code() + CStr(Ligne_Selectionnée(Col)) + Ressources.Chaines.Sql_Fin_Lot()
                            End If

                            Command.ExecuteNonQuery()

                        Next

                    End If
                    ' The commit is reached only when every statement succeeded. On an exception
                    ' the Catch closes the connection with the transaction still pending, which
                    ' rolls it back, and shows the error text.
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()

                End Using

            Catch ex As Exception
                BddTimbres.Close()
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
            ' A new open connection replaces the one the Using block disposed, for later callers
            ' and for the reload below.
            BddTimbres = New OleDbConnection(Ressources.Chaines.Chaine_Connexion()) 'on ouvre une connexion SQL
            BddTimbres.Open()

            ' The general reload runs only when the field left was neither the year nor the lot
            ' box, since those two are reloaded at the end, and only while sort mode 1 is chosen.
            If Composant_Actif <> Ressources.Chaines.Nom_Text_Annee() And Composant_Actif <> Ressources.Chaines.Nom_Text_Prenom() Then
                If CB_Mode_Tri.SelectedIndex = 1 Then

                    Chargement_Choix()
                    zq = Ressources.Chaines.Valeur_Zq()
                    ' The lot list is reloaded when a lot is chosen, otherwise the country list.
                    ' This repopulates the years before the stamp is restored.
                    If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                        Choix_Lots_Click(Nothing, Nothing)
                    Else
                        Pays_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    ' Set before Reference_SelectedIndexChanged so that the stamp selected on entry is
                    ' reloaded.
                    zx = CStr(Timbre_Selectionne)
                    Reference_SelectedIndexChanged(Nothing, Nothing)

                    ' The Dispoliste and Mancoliste targets get an extra vignette refresh, since
                    ' their contents depend on the reloaded stamp.
                    If Couleur_Actif = CouleurAlerte Then
                        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    If Couleur_Actif = CouleurCaseC Then
                        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If

                    Selection_en_cours = True
                    Liste_Timbres.ClearSelected()

                    ' Non-count fields, and counts that summed to 0, rebuild the selection by
                    ' walking Liste_Timbres from the end and selecting each item in the active
                    ' list. The empty Catch skips items that list does not hold. A nonzero count
                    ' instead reselects the saved positions in Liste_Timbres.
                    If Quantite = 0 Then
                        For Col = Liste_Timbres.Items.Count - 1 To 0 Step -1
                            Try
                                If Couleur_Actif = CouleurAlerte Then
                                    ListBox_Dispoliste.SelectedItem = Liste_Timbres.Items(Col)
                                End If
                                If Couleur_Actif = CouleurCaseC Then
                                    ListBox_Mancoliste.SelectedItem = Liste_Timbres.Items(Col)
                                End If
                                If Couleur_Actif = CouleurBordSelection Then
                                    Liste_Timbres2.SelectedItem = Liste_Timbres.Items(Col)
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Else
                        For Col = Index_Selection.Length - 1 To 0 Step -1
                            Try
                                Liste_Timbres.SelectedIndex = Index_Selection(Col)
                            Catch ex As Exception
                            End Try
                        Next
                    End If

                    Selection_en_cours = False
                    ' One vignette refresh always follows the reselection, plus a second for
                    ' whichever list was active.
                    Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

                    If Couleur_Actif = CouleurAlerte Then
                        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    If Couleur_Actif = CouleurCaseC Then
                        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    If Couleur_Actif = CouleurBordSelection Then
                        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
                    End If

                    ' Fallback when nothing could be reselected: the last item of the active
                    ' list, and then the first row, when the reloaded list has one.
                    If Liste_Timbres.SelectedItems.Count = 0 Then
                        If Couleur_Actif = CouleurAlerte And ListBox_Dispoliste.Items.Count <> 0 Then
                            Liste_Timbres.SelectedItem = ListBox_Dispoliste.Items(ListBox_Dispoliste.Items.Count - 1)
                        End If
                        If Couleur_Actif = CouleurCaseC And ListBox_Mancoliste.Items.Count <> 0 Then
                            Liste_Timbres.SelectedItem = ListBox_Mancoliste.Items(ListBox_Mancoliste.Items.Count - 1)
                        End If
                        If Couleur_Actif = CouleurBordSelection And Liste_Timbres2.Items.Count <> 0 Then
                            Liste_Timbres.SelectedItem = Liste_Timbres2.Items(Liste_Timbres2.Items.Count - 1)
                        End If
                        If Liste_Timbres.SelectedItems.Count = 0 And Liste_Timbres.Items.Count <> 0 Then
                            Liste_Timbres.SelectedIndex = 0
                        End If
                    End If

                End If
            End If

        End If

        'mise a jour des timbres de même lot ou de même pays
        Try
            ' Runs when the lot box was left and the new lot differs from the country selected on
            ' entry. The lot list is reloaded, the year is restored, and the stamps from
            ' Identifiant are reselected from last to first.
            If Composant_Actif = Ressources.Chaines.Nom_Text_Prenom() And Prenom <> Pays_Selectionne Then
                Chargement_Choix()
                Choix_Lot = CStr(Prenom)
                zq = Ressources.Chaines.Valeur_Zq()
                If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                    Choix_Lots_Click(Nothing, Nothing)
                End If
                zx = CStr(Timbre_Selectionne)
                ' CDbl fails when the saved year is not numeric. The empty Catch then stops the
                ' restore with no message.
                Liste_Années.SelectedItem = CDbl(zx)
                For n = Somme To 0 Step -1
                    Liste_Timbres.SelectedItem = Identifiant(n)
                Next
            End If
            ' Runs when the year box was left and the year changed. The country or lot list is
            ' reloaded as chosen, and the new year is selected instead of the old one.
            If Composant_Actif = Ressources.Chaines.Nom_Text_Annee() And Annee <> Timbre_Selectionne Then
                Chargement_Choix()
                zq = Ressources.Chaines.Valeur_Zq()
                If Choix_Pays <> Ressources.Chaines.Chaine_Vide() And Choix_Lot = Ressources.Chaines.Chaine_Vide() Then
                    Pays_SelectedIndexChanged(Nothing, Nothing)
                End If
                If Choix_Lot <> Ressources.Chaines.Chaine_Vide() Then
                    Choix_Lots_Click(Nothing, Nothing)
                End If
                zx = CStr(Annee)
                Liste_Années.SelectedItem = CDbl(zx)
                For n = Somme To 0 Step -1
                    Liste_Timbres.SelectedItem = Identifiant(n)
                Next
            End If
        Catch ex As Exception
        End Try

        ' Reached after a save, after the sheet is closed for a lot, and after the quality and
        ' count paths finish. The earlier Exit Sub paths never reach it.
        Modification_en_attente = False
        Etat_Saisie = 1
        Tamp_Supprimer()

    End Sub

    ' Routines that only this file calls and that no file defines, under any name: their bodies
    ' are lost. They are declared here so the callers run; each does nothing.
    ' Tamp_Supprimer: clears the edit buffer, on the error exit and at the normal end.
    Private Sub Tamp_Supprimer()
    End Sub

    ' FERMERFEUILLE: a lot typed with no country chosen closes the sheet.
    Private Sub FERMERFEUILLE()
    End Sub

    ' Checks on the typed code and exchanger, run before the value is read.
    Private Sub Valider_Code_Producteur(ByVal e As Object, ByVal o As EventArgs)
    End Sub

    ''' <summary>
    ''' Has the event-handler signature, so the Impression branch calls it with Nothing for both
    ''' arguments, the same way as the producer check.
    ''' </summary>
    Private Sub Valider_Echangeur(ByVal e As Object, ByVal o As EventArgs)
    End Sub

End Class
