Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb


Partial Public Class Collector
    Inherits Form

    ''' <summary>
    ''' Inserted as is into both UPDATE statements built by Modifie_Champ_Sélection, after the And
    ''' fragment and before the closing fragment. It must therefore already hold valid condition
    ''' text when that method runs. Nothing in this file assigns it.
    ''' </summary>
    Dim TextBoxRechAvant As String

    ''' <summary>
    ''' These four totals are displayed by Affiche_Totaux. Its first line, the écart, is worked out
    ''' as Après minus Avant on every call. Total_Différence is shown as stored and is not
    ''' recomputed from the other two.
    ''' </summary>
    Dim Total_Avant_Modification As Double
    Dim Total_Après_Modification As Double
    Dim Total_Différence As Double
    Dim Total_Avant_DGV_Modif As Double

    ''' <summary>
    ''' The tab handler sets this to False just before it reselects a row of ListBox_AnnéesAlbum, so
    ''' the selection events raised by that reselection see False.
    ''' </summary>
    Dim Modif_Cote_Enchainées As Boolean
    ''' <summary>
    ''' Modifie_Champ_Sélection holds this True only while it clears ListeTimbres. It sets it back
    ''' to False before it selects the next single index.
    ''' </summary>
    Dim Option_Recherche_Multiple As Boolean


#Region "STYLE DES MENUS - 1"
    ''' <summary>
    ''' All three colours are SystemColors.Window. MenuChoix_Opening compares each choice list's
    ''' BackColor with one of them to pick which list its items apply to.
    ''' </summary>
    Private ReadOnly CouleurOrigineODDLignes As Color = SystemColors.Window
    Private ReadOnly CouleurOrigineEVENLignes As Color = SystemColors.Window
    Private ReadOnly CouleurOrigineEnTeteColonnes As Color = SystemColors.Window
#End Region


    ''' <summary>
    ''' A click copies the current row into the edit fields: column 2 to the activity combo, 3 to
    ''' the product combo, 4 to the note box, 5 to the cote box and 6 to the price box. Nothing
    ''' happens when the grid has no rows or no column is current (X of -1).
    ''' </summary>
    Private Sub Remplit_Champs_Depuis_Grille(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_Activités.CellClick
        If Not (DataGrid_Activités.RowCount < 1 Or DataGrid_Activités.CurrentCellAddress.X = -1) Then
            ComboBox_Activités.Text = DataGrid_Activités(2, DataGrid_Activités.CurrentCell.RowIndex).Value
            ComboBox_Produits.Text = DataGrid_Activités(3, DataGrid_Activités.CurrentCell.RowIndex).Value
            TextBox_ObsActivité.Text = DataGrid_Activités(4, DataGrid_Activités.CurrentCell.RowIndex).Value
            TextBox_CoteActivité.Text = Trim(DataGrid_Activités(5, DataGrid_Activités.CurrentCell.RowIndex).Value)
            ' The Leave handler is called directly with Nothing arguments, so the copied cote gets
            ' the same currency formatting as when the user leaves the box; the price is handled
            ' the same way below.
            Choix_Pays_Lot_Refs_Leave(Nothing, Nothing)
            TextBox_Prix.Text = Trim(DataGrid_Activités(6, DataGrid_Activités.CurrentCell.RowIndex).Value)
            Prix_Réel_Leave(Nothing, Nothing)
            ' If column 1 holds no readable date, today's date is first written back into the grid
            ' cell in Format_Date's pattern. This ensures Calendrier.SetDate below always receives
            ' a date.
            If Not IsDate(DataGrid_Activités(1, DataGrid_Activités.CurrentCell.RowIndex).Value) Then
                DataGrid_Activités(1, DataGrid_Activités.CurrentCell.RowIndex).Value = Today.ToString(Textes_Achats.Format_Date())
            End If
            Calendrier.SetDate(DataGrid_Activités(1, DataGrid_Activités.CurrentCell.RowIndex).Value)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds TexteTotaux as five labelled lines joined by Fin_Ligne. Each amount goes through
    ''' FormatCurrency with two decimals, parentheses for negatives and digit grouping. For example,
    ''' Avant 120 and Après 95.5 give an écart of -24.5, shown as 24.50 in parentheses with the
    ''' culture's currency symbol.
    ''' </summary>
    Private Sub Affiche_Totaux()
        TexteTotaux.Text = Textes_Achats.Libellé_Écart() + FormatCurrency(Total_Après_Modification - Total_Avant_Modification, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes_Achats.Fin_Ligne()
        TexteTotaux.Text &= Textes_Achats.Libellé_Avant() + FormatCurrency(Total_Avant_Modification, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes_Achats.Fin_Ligne()
        TexteTotaux.Text &= Textes_Achats.Libellé_Après() + FormatCurrency(Total_Après_Modification, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes_Achats.Fin_Ligne()
        TexteTotaux.Text &= Textes_Achats.Libellé_Différence() + FormatCurrency(Total_Différence, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes_Achats.Fin_Ligne()
        TexteTotaux.Text &= Textes_Achats.Libellé_Avant_Grille() + FormatCurrency(Total_Avant_DGV_Modif, 2, TriState.UseDefault, TriState.True, TriState.True)
        ' The finished text is also kept in Texte_Temp6.
        Texte_Temp6 = TexteTotaux.Text
    End Sub


#Region "Evènements"

    ''' <summary>
    ''' The enabled state of the album controls depends on which tab is shown. Tabs 2 and 1 both
    ''' drive ListBox_AnnéesAlbum, but each remembers its own last row (Ancien_Index_Classeur_Album
    ''' and Ancien_Index_Année_Album). Tab 0 drives ListBox_PagesAlbum through
    ''' Ancien_Index_Page_Album. Any exception is swallowed by the empty Catch, leaving the controls
    ''' as far as the running branch had set them.
    ''' </summary>
    Private Sub TabsElements_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl_Albums.SelectedIndexChanged
        Try
            ' Tab 2 disables the search, sort, display and save controls and leaves only
            ' TabsPropriétés and the select-all buttons usable. Tab 1 below differs by keeping the
            ' found list, its filters, sorting, search options and the fiche display group
            ' enabled.
            If TabControl_Albums.SelectedIndex = 2 Then

                Ancien_Index_TabPageAlbums = TabControl_Albums.SelectedIndex

                TabPageAlbums.Enabled = False
                RechercheAlbums.Enabled = False
                TabsAlbums.Enabled = False
                ListeTimbresCataloguesTrouvés.Enabled = False
                BoutonsSelectionneTout.Enabled = True
                FiltresListeTimbresTrouvés.Enabled = False
                GroupeOptionsTri.Enabled = False
                GroupeOptionsRecherche.Enabled = False
                GroupeOptionsAffichage.Enabled = False
                GroupeAffichageOngletFichesTimbre.Enabled = False
                BoutonEnregistrer.Enabled = False
                Separate_WinTabPageRechercheAvancée.Enabled = False
                Bouton_Recherche.Enabled = False
                TabsPropriétés.Enabled = True
                CochesOngletsPays.Enabled = False
                FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Enabled = False
                Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Enabled = False
                Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Enabled = False

                ' On the first visit (stored index -1), the row is seeded from the current list
                ' selection, then from the year tab's remembered index, then 0. For example, if
                ' the list is on row 3, the tab remembers 3, clears the list and selects 3 again.
                If Ancien_Index_Classeur_Album = -1 Then
                    If ListBox_AnnéesAlbum.SelectedIndex <> -1 Then
                        Ancien_Index_Classeur_Album = ListBox_AnnéesAlbum.SelectedIndex
                    Else
                        If Ancien_Index_Année_Album <> -1 Then
                            Ancien_Index_Classeur_Album = Ancien_Index_Année_Album
                        Else
                            Ancien_Index_Classeur_Album = 0
                        End If
                    End If
                    ' Clearing before setting SelectedIndex makes the list raise a selection
                    ' change even when the same index is put back, so the list's handlers run
                    ' again for that row.
                    ListBox_AnnéesAlbum.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ListBox_AnnéesAlbum.SelectedIndex = Ancien_Index_Classeur_Album
                    ListBox_AnnéesAlbum.Focus()
                    Exit Sub
                Else
                    ' On later visits, if the list still shows the remembered row, the handler
                    ' only focuses the list and leaves without reselecting. A different row
                    ' replaces the remembered one. No selection (-1) keeps the old index, which is
                    ' then selected again.
                    If ListBox_AnnéesAlbum.SelectedIndex <> Ancien_Index_Classeur_Album Then
                        If ListBox_AnnéesAlbum.SelectedIndex <> -1 Then
                            Ancien_Index_Classeur_Album = ListBox_AnnéesAlbum.SelectedIndex
                        End If
                    Else
                        ListBox_AnnéesAlbum.Focus()
                        Exit Sub
                    End If
                    ListBox_AnnéesAlbum.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ListBox_AnnéesAlbum.SelectedIndex = Ancien_Index_Classeur_Album
                    ListBox_AnnéesAlbum.Focus()
                End If

            End If


            ' Tab 1 follows the same remember-and-reselect pattern as tab 2. On a first visit it
            ' seeds only from the current selection or 0, with no fallback to the other tab's
            ' index.
            If TabControl_Albums.SelectedIndex = 1 Then

                Ancien_Index_TabPageAlbums = TabControl_Albums.SelectedIndex

                TabPageAlbums.Enabled = False
                RechercheAlbums.Enabled = False
                TabsAlbums.Enabled = False
                ListeTimbresCataloguesTrouvés.Enabled = True
                BoutonsSelectionneTout.Enabled = True
                FiltresListeTimbresTrouvés.Enabled = True
                GroupeOptionsTri.Enabled = True
                GroupeOptionsRecherche.Enabled = True
                GroupeOptionsAffichage.Enabled = False
                GroupeAffichageOngletFichesTimbre.Enabled = True
                BoutonEnregistrer.Enabled = False
                Separate_WinTabPageRechercheAvancée.Enabled = False
                Bouton_Recherche.Enabled = False
                TabsPropriétés.Enabled = True
                CochesOngletsPays.Enabled = False
                FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Enabled = False
                Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Enabled = False
                Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Enabled = False

                If Ancien_Index_Année_Album = -1 Then
                    If ListBox_AnnéesAlbum.SelectedIndex <> -1 Then
                        Ancien_Index_Année_Album = ListBox_AnnéesAlbum.SelectedIndex
                    Else
                        Ancien_Index_Année_Album = 0
                    End If
                    ListBox_AnnéesAlbum.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ListBox_AnnéesAlbum.SelectedIndex = Ancien_Index_Année_Album
                    ListBox_AnnéesAlbum.Focus()
                    Exit Sub
                Else
                    If ListBox_AnnéesAlbum.SelectedIndex <> Ancien_Index_Année_Album Then
                        If ListBox_AnnéesAlbum.SelectedIndex <> -1 Then
                            Ancien_Index_Année_Album = ListBox_AnnéesAlbum.SelectedIndex
                        End If
                    Else
                        ListBox_AnnéesAlbum.Focus()
                        Exit Sub
                    End If
                    ListBox_AnnéesAlbum.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ListBox_AnnéesAlbum.SelectedIndex = Ancien_Index_Année_Album
                    ListBox_AnnéesAlbum.Focus()
                End If
            End If

            ' Tab 0 re-enables search, sorting, display options and saving, and disables
            ' TabsPropriétés. Unlike tabs 1 and 2, it does not record Ancien_Index_TabPageAlbums.
            If TabControl_Albums.SelectedIndex = 0 Then

                TabPageAlbums.Enabled = True
                RechercheAlbums.Enabled = True
                TabsAlbums.Enabled = True
                ListeTimbresCataloguesTrouvés.Enabled = True
                BoutonsSelectionneTout.Enabled = True
                FiltresListeTimbresTrouvés.Enabled = True
                GroupeOptionsTri.Enabled = True
                GroupeOptionsRecherche.Enabled = True
                GroupeOptionsAffichage.Enabled = True
                GroupeAffichageOngletFichesTimbre.Enabled = True
                BoutonEnregistrer.Enabled = True
                Separate_WinTabPageRechercheAvancée.Enabled = True
                Bouton_Recherche.Enabled = True
                TabsPropriétés.Enabled = False
                CochesOngletsPays.Enabled = True
                Bouton_Liste_Pays.Enabled = True

                ' The layout-filter group is switched on only when display filters exist and
                ' ListBox_PagesAlbum does not contain Élément_Filtre_Exclu. Otherwise it keeps its
                ' current state, which tabs 1 and 2 set to disabled.
                If ListBoxFiltresAffichage.Items.Count <> 0 And ListBox_PagesAlbum.Items.IndexOf(Textes_Achats.Élément_Filtre_Exclu()) = -1 Then
                    FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Enabled = True
                End If
                ' Both show/hide-all buttons follow whether the page list has any item.
                If ListBox_PagesAlbum.Items.Count > 0 Then
                    Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Enabled = True
                    Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Enabled = True
                Else
                    Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Enabled = False
                    Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Enabled = False
                End If


                ' Tab 0 has no shortcut for an unchanged row: the page list is always cleared and
                ' reselected, so its handlers run on every return to this tab. With an empty list,
                ' setting index 0 throws, and the Catch ends the handler there.
                If Ancien_Index_Page_Album = -1 Then

                    If ListBox_PagesAlbum.SelectedIndex <> -1 Then
                        Ancien_Index_Page_Album = ListBox_PagesAlbum.SelectedIndex
                    Else
                        Ancien_Index_Page_Album = 0
                    End If
                    ListBox_PagesAlbum.ClearSelected()
                    ListBox_PagesAlbum.SelectedIndex = Ancien_Index_Page_Album
                    ListBox_PagesAlbum.Focus()

                Else

                    If ListBox_PagesAlbum.SelectedIndex <> -1 Then
                        Ancien_Index_Page_Album = ListBox_PagesAlbum.SelectedIndex
                    End If
                    ListBox_PagesAlbum.ClearSelected()
                    ListBox_PagesAlbum.SelectedIndex = Ancien_Index_Page_Album
                    ListBox_PagesAlbum.Focus()

                End If
            End If

        Catch ex As Exception
        End Try
    End Sub


#Region "ONGLET Lot / Pays / Référence"


    ''' <summary>
    ''' On leaving the cote box, its text is normalised by passing it through GetDoubleSQL. Any
    ''' result other than Texte_Défaut is then reformatted by FormatCurrency from GetStringMonnaie,
    ''' with two decimals, parentheses for negatives and grouped digits. Text equal to Texte_Défaut
    ''' stays as it is. The grid click also calls this handler.
    ''' </summary>
    Private Sub Choix_Pays_Lot_Refs_Leave(sender As Object, e As EventArgs) Handles TextBox_CoteActivité.Leave

        TextBox_CoteActivité.Text = GetDoubleSQL(TextBox_CoteActivité.Text)

        If TextBox_CoteActivité.Text = Textes_Achats.Texte_Défaut() Then
            TextBox_CoteActivité.Text = Textes_Achats.Texte_Défaut()
        Else
            TextBox_CoteActivité.Text = FormatCurrency(GetStringMonnaie(TextBox_CoteActivité.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
        End If

    End Sub

    ''' <summary>
    ''' The price box follows the same steps as the cote box: GetDoubleSQL first, then currency
    ''' formatting for anything but Texte_Défaut. The grid click calls it right after filling the
    ''' price.
    ''' </summary>
    Private Sub Prix_Réel_Leave(sender As Object, e As EventArgs) Handles TextBox_Prix.Leave

        TextBox_Prix.Text = GetDoubleSQL(TextBox_Prix.Text)

        If TextBox_Prix.Text = Textes_Achats.Texte_Défaut() Then
            TextBox_Prix.Text = Textes_Achats.Texte_Défaut()
        Else
            TextBox_Prix.Text = FormatCurrency(GetStringMonnaie(TextBox_Prix.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
        End If

    End Sub

    ''' <summary>
    ''' Both tests produce the same message, built around Choix_Référence. It appears when the
    ''' search type is the default text or the reference type and a reference has been chosen. In
    ''' every other case the label keeps its previous text.
    ''' </summary>
    Private Sub Affiche_Info_Référence(sender As Object, e As EventArgs) Handles ComboTypeRecherche.TextChanged
        If ComboTypeRecherche.Text = Textes_Achats.Texte_Défaut() And Choix_Référence <> Textes_Achats.Texte_Défaut() Then
            LabelInfoRecherche.Text = Textes_Achats.Message_Référence_Début() + Choix_Référence + Textes_Achats.Message_Référence_Fin()
        End If
        If ComboTypeRecherche.Text = Textes_Achats.Type_Recherche_Référence() And Choix_Référence <> Textes_Achats.Texte_Défaut() Then
            LabelInfoRecherche.Text = Textes_Achats.Message_Référence_Début() + Choix_Référence + Textes_Achats.Message_Référence_Fin()
        End If
    End Sub

    ''' <summary>
    ''' This only shows a message when the lot name is still the default text. It does not keep
    ''' focus in the box or change the name.
    ''' </summary>
    Private Sub Vérifie_Nom_Lot(sender As Object, e As EventArgs) Handles TexteNomLot.Leave
        If TexteNomLot.Text = Textes_Achats.Texte_Défaut() Then
            LabelInfoRecherche.Text = Textes_Achats.Message_Nom_Manquant()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' After Clear, the box is set to Texte_Défaut, so it ends holding that text rather than
    ''' staying as Clear left it.
    ''' </summary>
    Private Sub Efface_Notes(sender As Object, e As EventArgs) Handles Bouton_Effacer.Click
        RichTextBox.BringToFront()
        RichTextBox.Clear()
        RichTextBox.Focus()
        RichTextBox.Text = Textes_Achats.Texte_Défaut()
    End Sub

    ''' <summary>
    ''' Saves the notes as rich text to the path made by concatenating Dossier_Appli and
    ''' Fichier_Notes. Errors from SaveFile are not caught in this handler. The If call that follows
    ''' falls back to Texte_Défaut only when Text is Nothing.
    ''' </summary>
    Private Sub Enregistre_Notes(sender As Object, e As EventArgs) Handles Bouton_Enregistrer.Click
        RichTextBox.BringToFront()
        RichTextBox.SaveFile(Dossier_Appli + Textes_Achats.Fichier_Notes(), RichTextBoxStreamType.RichText)
        RichTextBox.Focus()
        RichTextBox.Text = If(RichTextBox.Text, Textes_Achats.Texte_Défaut())
    End Sub

    ''' <summary>
    ''' Item states are applied in layers, with later blocks overwriting earlier ones: first the
    ''' lot-selection block, then special category 1, then special category 2, then any other
    ''' selected category. Autorisé is always True here, so the open-file item depends only on the
    ''' file checks.
    ''' </summary>
    Private Sub MenuLots_Opening(sender As Object, e As EventArgs) Handles MenuLots.Opening
        Dim Autorisé As Boolean = True
        If ListeLots.SelectedItems.Count <> 0 Then
            If ListeCatégories.SelectedItems.Count = 0 Then
                MenuLots_Catégorie.Enabled = False
            End If
            MenuLots_Sélection.Enabled = True
            MenuLots_Modifier.Enabled = True
            ' The file counts as present if Chemin_Destination exists as is, or if a lower-cased
            ' copy with Extension_Ancienne replaced by Extension_Nouvelle exists. The two file
            ' sub-options follow that result.
            MenuLots_OuvrirFichier.Enabled = Autorisé And (File.Exists(Chemin_Destination) Or File.Exists(Chemin_Destination.ToLower().Replace(Textes_Achats.Extension_Ancienne(), Textes_Achats.Extension_Nouvelle())))
            If MenuLots_OuvrirFichier.Enabled Then
                MenuLots_FichierOption1.Enabled = True
                MenuLots_FichierOption2.Enabled = True
            Else
                MenuLots_FichierOption1.Enabled = False
                MenuLots_FichierOption2.Enabled = False
            End If
            MenuLots_Option01.Enabled = True
            MenuLots_Option02.Enabled = True
            MenuLots_Option03.Enabled = True
            MenuLots_Option04.Enabled = True
            MenuLots_Option05.Enabled = True
            MenuLots_Option06.Enabled = True
            MenuLots_Option07.Enabled = True
            MenuLots_Option08.Enabled = True
            MenuLots_Option09.Enabled = True
            MenuLots_Option10.Enabled = True
            MenuLots_Option11.Enabled = True
        Else
            ' With no lot selected, only Sélection is disabled. The other items keep their
            ' previous state unless one of the category blocks below sets them.
            MenuLots_Sélection.Enabled = False
        End If
        ' Special category 1 leaves options 9 to 11 on, special category 2 leaves options 6 to 8
        ' on, and any other selected category leaves options 1 to 5 and Modifier on. When no
        ' category is selected, none of these blocks run.
        If ListeCatégories.SelectedItem = Textes_Achats.Catégorie_Particulière_1() Then
            MenuLots_Catégorie.Enabled = True
            MenuLots_Modifier.Enabled = False
            MenuLots_Option01.Enabled = False
            MenuLots_Option02.Enabled = False
            MenuLots_Option03.Enabled = False
            MenuLots_Option04.Enabled = False
            MenuLots_Option05.Enabled = False
            MenuLots_Option06.Enabled = False
            MenuLots_Option07.Enabled = False
            MenuLots_Option08.Enabled = False
            MenuLots_Option09.Enabled = True
            MenuLots_Option10.Enabled = True
            MenuLots_Option11.Enabled = True
        End If
        If ListeCatégories.SelectedItem = Textes_Achats.Catégorie_Particulière_2() Then
            MenuLots_Catégorie.Enabled = True
            MenuLots_Modifier.Enabled = False
            MenuLots_Option01.Enabled = False
            MenuLots_Option02.Enabled = False
            MenuLots_Option03.Enabled = False
            MenuLots_Option04.Enabled = False
            MenuLots_Option05.Enabled = False
            MenuLots_Option06.Enabled = True
            MenuLots_Option07.Enabled = True
            MenuLots_Option08.Enabled = True
            MenuLots_Option09.Enabled = False
            MenuLots_Option10.Enabled = False
            MenuLots_Option11.Enabled = False
        End If
        If ListeCatégories.SelectedItems.Count > 0 And ListeCatégories.SelectedItem <> Textes_Achats.Catégorie_Particulière_2() And ListeCatégories.SelectedItem <> Textes_Achats.Catégorie_Particulière_1() Then
            MenuLots_Catégorie.Enabled = True
            MenuLots_Modifier.Enabled = True
            MenuLots_Option01.Enabled = True
            MenuLots_Option02.Enabled = True
            MenuLots_Option03.Enabled = True
            MenuLots_Option04.Enabled = True
            MenuLots_Option05.Enabled = True
            MenuLots_Option06.Enabled = False
            MenuLots_Option07.Enabled = False
            MenuLots_Option08.Enabled = False
            MenuLots_Option09.Enabled = False
            MenuLots_Option10.Enabled = False
            MenuLots_Option11.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The first list, checked in the order countries, lots, references, whose BackColor equals its
    ''' original colour and which has a selection decides the menu. Only the countries list enables
    ''' options 1 and 2. Since all three colours are SystemColors.Window, the order of the tests
    ''' matters. When no list matches, only Principal is disabled and the other items keep their
    ''' previous state.
    ''' </summary>
    Private Sub MenuChoix_Opening(sender As Object, e As CancelEventArgs) Handles MenuChoix.Opening
        If ListeChoixPays.BackColor = CouleurOrigineODDLignes And ListeChoixPays.SelectedItems.Count <> 0 Then
            MenuChoix_Option1.Enabled = True
            MenuChoix_Option2.Enabled = True
            MenuChoix_Principal.Enabled = True
            If ListeCatégories.SelectedItems.Count = 0 Then
                MenuChoix_Catégorie.Enabled = False
            Else
                MenuChoix_Catégorie.Enabled = True
            End If
        ElseIf ListeChoixLots.BackColor = CouleurOrigineEVENLignes And ListeChoixLots.SelectedItems.Count <> 0 Then
            MenuChoix_Option1.Enabled = False
            MenuChoix_Option2.Enabled = False
            MenuChoix_Principal.Enabled = True
            If ListeCatégories.SelectedItems.Count = 0 Then
                MenuChoix_Catégorie.Enabled = False
            Else
                MenuChoix_Catégorie.Enabled = True
            End If
        ElseIf ListeChoixRéférences.BackColor = CouleurOrigineEnTeteColonnes And ListeChoixRéférences.SelectedItems.Count <> 0 Then
            MenuChoix_Option1.Enabled = False
            MenuChoix_Option2.Enabled = False
            MenuChoix_Principal.Enabled = True
            If ListeCatégories.SelectedItems.Count = 0 Then
                MenuChoix_Catégorie.Enabled = False
            Else
                MenuChoix_Catégorie.Enabled = True
            End If
        Else
            MenuChoix_Principal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Add-to-catalogue is enabled only when neither special category is selected and Catal_Collec
    ''' is 0. Menu_Option_Lot is disabled when Choix_Lot equals special category 1 and is never
    ''' re-enabled by this handler.
    ''' </summary>
    Private Sub Menu_Catalogue_Ouverture(sender As Object, e As EventArgs) Handles Menu_Catalogue.Opening
        If ListeCatégories.SelectedItem = Textes_Achats.Catégorie_Particulière_1() Or ListeCatégories.SelectedItem = Textes_Achats.Catégorie_Particulière_2() Then
            Menu_Ajouter_Catalogue.Enabled = False
        ElseIf Catal_Collec = 0 Then
            Menu_Ajouter_Catalogue.Enabled = True
        Else
            Menu_Ajouter_Catalogue.Enabled = False
        End If
        If Choix_Lot = Textes_Achats.Catégorie_Particulière_1() Then
            Menu_Option_Lot.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Puts the lot name into Champ(11). Then, for each stamp selected in ListeTimbres, it selects
    ''' that stamp alone and runs one UPDATE inside its own transaction, building the WHERE clause
    ''' from the current country or lot and TextBoxRechAvant. With no selection, both loops are
    ''' skipped and only Champ(11) changes.
    ''' </summary>
    Private Sub Modifie_Champ_Sélection()
        Champ(11) = GetStringSQL(TexteNomLot.Text)
        Dim NbSélection As Object = ListeTimbres.SelectedItems.Count
        ' Sélection has NbSélection + 1 slots: slot 0 is unused and slots 1 to N hold the indices
        ' as strings. The snapshot is taken before the loop because ClearSelected empties
        ' SelectedIndices. For example, with rows 2 and 5 selected, Sélection(1) is "2" and
        ' Sélection(2) is "5".
        Dim Sélection(NbSélection) As String
        Dim i As Object
        For i = 1 To NbSélection
            Sélection(i) = ListeTimbres.SelectedIndices(i - 1)
        Next
        For i = 1 To NbSélection
            Option_Recherche_Multiple = True
            ListeTimbres.ClearSelected()
            Option_Recherche_Multiple = False
            ListeTimbres.SelectedIndex = Sélection(i)
            ' Using disposes BddTimbres at the end of the block whether or not the UPDATE
            ' succeeded. A new connection is therefore built and opened after each pass, and the
            ' method leaves BddTimbres open when it returns.
            Using BddTimbres
                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres
                    ' The lot condition is tested second, so when both Choix_Pays and Choix_Lot
                    ' differ from the default, the lot UPDATE text replaces the country one.
                    If Choix_Pays <> Textes_Achats.Texte_Défaut() Then
                        RequeteBddTimbres.CommandText = Textes_Achats.SQL_Update_Début() + Champ(11) + Textes_Achats.SQL_Where_Pays() + GetStringSQL(Choix_Pays) + Textes_Achats.SQL_And() + TextBoxRechAvant + Textes_Achats.SQL_Fin_Pays()
                    End If
                    If Choix_Lot <> Textes_Achats.Texte_Défaut() Then
                        RequeteBddTimbres.CommandText = Textes_Achats.SQL_Update_Début() + Champ(11) + Textes_Achats.SQL_Where_Lot() + GetStringSQL(Choix_Lot) + Textes_Achats.SQL_And() + TextBoxRechAvant + Textes_Achats.SQL_Fin_Lot()
                    End If
                    RequeteBddTimbres.ExecuteNonQuery()
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    BddTimbres.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                End Try
            End Using
            BddTimbres = New OleDbConnection(Textes_Achats.Chaîne_Connexion())
            BddTimbres.Open()
        Next
    End Sub

    ''' <summary>
    ''' Gives the lot TexteNomLot to the stamps selected in ListeTimbres. Not a budget job, and not
    ''' wired to Bouton_Modifier, whose Click is the catalogue's record change (Collector.24
    ''' Valider_Modification): it is left for the lists of the searches to call.
    ''' </summary>
    Private Sub Bouton_Modifier_Click(sender As Object, e As EventArgs)
        Modifie_Champ_Sélection()
    End Sub

    ''' <summary>
    ''' Item states are again applied in layers. The base case needs a stamp selected and no lot
    ''' selected: it enables Principal, options 1 to 9 and add-to-catalogue, and disables options 10
    ''' to 15. The category blocks then override it, and finally an empty stamp list disables
    ''' Principal.
    ''' </summary>
    Private Sub MenuTimbres_Opening(sender As Object, e As CancelEventArgs) Handles MenuTimbres.Opening
        If Not ListeTimbres.SelectedIndex = -1 And ListeLots.SelectedIndex = -1 Then
            MenuTimbres_Principal.Enabled = True
            MenuTimbres_Option01.Enabled = True
            MenuTimbres_Option02.Enabled = True
            MenuTimbres_Option03.Enabled = True
            MenuTimbres_Option04.Enabled = True
            MenuTimbres_Option05.Enabled = True
            Menu_Ajouter_Catalogue.Enabled = True
            MenuTimbres_Option06.Enabled = True
            MenuTimbres_Option07.Enabled = True
            MenuTimbres_Option08.Enabled = True
            MenuTimbres_Option09.Enabled = True
            MenuTimbres_Option10.Enabled = False
            MenuTimbres_Option11.Enabled = False
            MenuTimbres_Option12.Enabled = False
            MenuTimbres_Option13.Enabled = False
            MenuTimbres_Option14.Enabled = False
            MenuTimbres_Option15.Enabled = False
        Else
            MenuTimbres_Principal.Enabled = False
        End If
        ' Special category 1 leaves only options 13 to 15 on, special category 2 leaves only 10 to
        ' 12, and any other selected category leaves 1 to 3 and 8.
        If ListeCatégories.SelectedItem = Textes_Achats.Catégorie_Particulière_1() Then
            MenuTimbres_Option01.Enabled = False
            MenuTimbres_Option02.Enabled = False
            MenuTimbres_Option03.Enabled = False
            MenuTimbres_Option04.Enabled = False
            MenuTimbres_Option05.Enabled = False
            ' Menu_Ajouter_Catalogue is also set by Menu_Catalogue_Ouverture, so its state depends
            ' on which of the two menus opened last.
            Menu_Ajouter_Catalogue.Enabled = False
            MenuTimbres_Option06.Enabled = False
            MenuTimbres_Option07.Enabled = False
            MenuTimbres_Option08.Enabled = False
            MenuTimbres_Option09.Enabled = False
            MenuTimbres_Option10.Enabled = False
            MenuTimbres_Option11.Enabled = False
            MenuTimbres_Option12.Enabled = False
            MenuTimbres_Option13.Enabled = True
            MenuTimbres_Option14.Enabled = True
            MenuTimbres_Option15.Enabled = True
        End If
        If ListeCatégories.SelectedItem = Textes_Achats.Catégorie_Particulière_2() Then
            MenuTimbres_Option01.Enabled = False
            MenuTimbres_Option02.Enabled = False
            MenuTimbres_Option03.Enabled = False
            MenuTimbres_Option04.Enabled = False
            MenuTimbres_Option05.Enabled = False
            Menu_Ajouter_Catalogue.Enabled = False
            MenuTimbres_Option08.Enabled = False
            MenuTimbres_Option09.Enabled = False
            MenuTimbres_Option10.Enabled = True
            MenuTimbres_Option11.Enabled = True
            MenuTimbres_Option12.Enabled = True
            MenuTimbres_Option13.Enabled = False
            MenuTimbres_Option06.Enabled = False
            MenuTimbres_Option07.Enabled = False
            MenuTimbres_Option14.Enabled = False
            MenuTimbres_Option15.Enabled = False
        End If
        If ListeCatégories.SelectedItems.Count > 0 And ListeCatégories.SelectedItem <> Textes_Achats.Catégorie_Particulière_2() And ListeCatégories.SelectedItem <> Textes_Achats.Catégorie_Particulière_1() Then
            MenuTimbres_Option01.Enabled = True
            MenuTimbres_Option02.Enabled = True
            MenuTimbres_Option03.Enabled = True
            MenuTimbres_Option04.Enabled = False
            MenuTimbres_Option05.Enabled = False
            Menu_Ajouter_Catalogue.Enabled = False
            MenuTimbres_Option08.Enabled = True
            MenuTimbres_Option09.Enabled = False
            MenuTimbres_Option10.Enabled = False
            MenuTimbres_Option11.Enabled = False
            MenuTimbres_Option12.Enabled = False
            MenuTimbres_Option13.Enabled = False
            MenuTimbres_Option06.Enabled = False
            MenuTimbres_Option07.Enabled = False
            MenuTimbres_Option14.Enabled = False
            MenuTimbres_Option15.Enabled = False
        End If
        If ListeTimbres.Items.Count = 0 Then
            MenuTimbres_Principal.Enabled = False
        End If
        ' When the lot name still equals Texte_Défaut, it is replaced by Nom_Par_Défaut as the
        ' menu opens. Modifie_Champ_Sélection reads this box for Champ(11).
        If TexteNomLot.Text = Textes_Achats.Texte_Défaut() Then
            TexteNomLot.Text = Textes_Achats.Nom_Par_Défaut()
        End If
    End Sub


#End Region


End Class
