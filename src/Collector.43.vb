Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb


Partial Public Class Collector
    Inherits Form

    Dim TextBoxCherchéAvant As String
    Dim TextBoxRechAvant As String

    Dim Total_Avant_Modification As Double
    Dim Total_Après_Modification As Double
    Dim Total_Différence As Double
    Dim Total_Avant_DGV_Modif As Double

    Dim Modif_Cote_Enchainées As Boolean
    Dim Option_Recherche_Multiple As Boolean


#Region "STYLE DES MENUS - 1"
    Private ReadOnly CouleurOrigineODDLignes As Color
    Private ReadOnly CouleurOrigineEVENLignes As Color
    Private ReadOnly CouleurOrigineEnTeteColonnes As Color
#End Region


    Private Sub Remplit_Champs_Depuis_Grille()
        If Not (GrilleAchats.RowCount < 1 Or GrilleAchats.CurrentCellAddress.X = -1) Then
            Achat_Libellé.Text = GrilleAchats(2, GrilleAchats.CurrentCell.RowIndex).Value
            Achat_Vendeur.Text = GrilleAchats(3, GrilleAchats.CurrentCell.RowIndex).Value
            Achat_Référence.Text = GrilleAchats(4, GrilleAchats.CurrentCell.RowIndex).Value
            Choix_Pays_Lot_Refs.Text = Trim(GrilleAchats(5, GrilleAchats.CurrentCell.RowIndex).Value)
            Choix_Pays_Lot_Refs_Leave(Nothing, Nothing)
            Prix_Réel.Text = Trim(GrilleAchats(6, GrilleAchats.CurrentCell.RowIndex).Value)
            Prix_Réel_Leave(Nothing, Nothing)
            If Not IsDate(GrilleAchats(1, GrilleAchats.CurrentCell.RowIndex).Value) Then
                GrilleAchats(1, GrilleAchats.CurrentCell.RowIndex).Value = Today.ToString(Textes.Format_Date())
            End If
            CalendrierAchat.SetDate(GrilleAchats(1, GrilleAchats.CurrentCell.RowIndex).Value)
        End If
    End Sub

    Private Sub Affiche_Totaux()
        TexteTotaux.Text = Textes.Libellé_Écart() + FormatCurrency(Total_Après_Modification - Total_Avant_Modification, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes.Fin_Ligne()
        TexteTotaux.Text &= Textes.Libellé_Avant() + FormatCurrency(Total_Avant_Modification, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes.Fin_Ligne()
        TexteTotaux.Text &= Textes.Libellé_Après() + FormatCurrency(Total_Après_Modification, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes.Fin_Ligne()
        TexteTotaux.Text &= Textes.Libellé_Différence() + FormatCurrency(Total_Différence, 2, TriState.UseDefault, TriState.True, TriState.True) + Textes.Fin_Ligne()
        TexteTotaux.Text &= Textes.Libellé_Avant_Grille() + FormatCurrency(Total_Avant_DGV_Modif, 2, TriState.UseDefault, TriState.True, TriState.True)
        Texte_Temp6 = TexteTotaux.Text
    End Sub


#Region "Evènements"

    Private Sub TabsElements_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            If TabsElements.SelectedIndex = 2 Then

                Ancien_Index_TabPageAlbums = TabsElements.SelectedIndex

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

                If Ancien_Index_Classeur_Album = -1 Then
                    If ComboChoixAlbumClasseur.SelectedIndex <> -1 Then
                        Ancien_Index_Classeur_Album = ComboChoixAlbumClasseur.SelectedIndex
                    Else
                        If Ancien_Index_Année_Album <> -1 Then
                            Ancien_Index_Classeur_Album = Ancien_Index_Année_Album
                        Else
                            Ancien_Index_Classeur_Album = 0
                        End If
                    End If
                    ComboChoixAlbumClasseur.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ComboChoixAlbumClasseur.SelectedIndex = Ancien_Index_Classeur_Album
                    ComboChoixAlbumClasseur.Focus()
                    Exit Sub
                Else
                    If ComboChoixAlbumClasseur.SelectedIndex <> Ancien_Index_Classeur_Album Then
                        If ComboChoixAlbumClasseur.SelectedIndex <> -1 Then
                            Ancien_Index_Classeur_Album = ComboChoixAlbumClasseur.SelectedIndex
                        End If
                    Else
                        ComboChoixAlbumClasseur.Focus()
                        Exit Sub
                    End If
                    ComboChoixAlbumClasseur.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ComboChoixAlbumClasseur.SelectedIndex = Ancien_Index_Classeur_Album
                    ComboChoixAlbumClasseur.Focus()
                End If

            End If


            If TabsElements.SelectedIndex = 1 Then

                Ancien_Index_TabPageAlbums = TabsElements.SelectedIndex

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
                    If ComboChoixAlbumClasseur.SelectedIndex <> -1 Then
                        Ancien_Index_Année_Album = ComboChoixAlbumClasseur.SelectedIndex
                    Else
                        Ancien_Index_Année_Album = 0
                    End If
                    ComboChoixAlbumClasseur.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ComboChoixAlbumClasseur.SelectedIndex = Ancien_Index_Année_Album
                    ComboChoixAlbumClasseur.Focus()
                    Exit Sub
                Else
                    If ComboChoixAlbumClasseur.SelectedIndex <> Ancien_Index_Année_Album Then
                        If ComboChoixAlbumClasseur.SelectedIndex <> -1 Then
                            Ancien_Index_Année_Album = ComboChoixAlbumClasseur.SelectedIndex
                        End If
                    Else
                        ComboChoixAlbumClasseur.Focus()
                        Exit Sub
                    End If
                    ComboChoixAlbumClasseur.ClearSelected()
                    Me.Modif_Cote_Enchainées = False
                    ComboChoixAlbumClasseur.SelectedIndex = Ancien_Index_Année_Album
                    ComboChoixAlbumClasseur.Focus()
                End If
            End If

            If TabsElements.SelectedIndex = 0 Then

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

                If ListBoxFiltresAffichage.Items.Count <> 0 And Filtres.Items.IndexOf(Textes.Élément_Filtre_Exclu()) = -1 Then
                    FiltresListeTimbresAffichés_Disposition_Globale_Modèles.Enabled = True
                End If
                If Filtres.Items.Count > 0 Then
                    Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Enabled = True
                    Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Enabled = True
                Else
                    Bouton_Afficher_Masquer_Tous_Descriptions_Timbres.Enabled = False
                    Bouton_Afficher_Masquer_Toutes_Opt_Affichage.Enabled = False
                End If


                If Ancien_Index_Page_Album = -1 Then

                    If Filtres.SelectedIndex <> -1 Then
                        Ancien_Index_Page_Album = Filtres.SelectedIndex
                    Else
                        Ancien_Index_Page_Album = 0
                    End If
                    Filtres.ClearSelected()
                    Filtres.SelectedIndex = Ancien_Index_Page_Album
                    Filtres.Focus()

                Else

                    If Filtres.SelectedIndex <> -1 Then
                        Ancien_Index_Page_Album = Filtres.SelectedIndex
                    End If
                    Filtres.ClearSelected()
                    Filtres.SelectedIndex = Ancien_Index_Page_Album
                    Filtres.Focus()

                End If
            End If

        Catch ex As Exception
        End Try
    End Sub


#Region "ONGLET Lot / Pays / Référence"


    Private Sub Choix_Pays_Lot_Refs_Leave(sender As Object, e As EventArgs)

        Choix_Pays_Lot_Refs.Text = GetDoubleSQL(Choix_Pays_Lot_Refs.Text)

        If Choix_Pays_Lot_Refs.Text = Textes.Texte_Défaut() Then
            Choix_Pays_Lot_Refs.Text = Textes.Texte_Défaut()
        Else
            Choix_Pays_Lot_Refs.Text = FormatCurrency(ConvertitEnMontant(Choix_Pays_Lot_Refs.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
        End If

    End Sub

    Private Sub Prix_Réel_Leave(sender As Object, e As EventArgs)

        Prix_Réel.Text = GetDoubleSQL(Prix_Réel.Text)

        If Prix_Réel.Text = Textes.Texte_Défaut() Then
            Prix_Réel.Text = Textes.Texte_Défaut()
        Else
            Prix_Réel.Text = FormatCurrency(ConvertitEnMontant(Prix_Réel.Text), 2, TriState.UseDefault, TriState.True, TriState.True)
        End If

    End Sub

    Private Sub Affiche_Info_Référence(sender As Object, e As EventArgs)
        If ComboTypeRecherche.Text = Textes.Texte_Défaut() And Choix_Référence <> Textes.Texte_Défaut() Then
            LabelInfoRecherche.Text = Textes.Message_Référence_Début() + Choix_Référence + Textes.Message_Référence_Fin()
        End If
        If ComboTypeRecherche.Text = Textes.Type_Recherche_Référence() And Choix_Référence <> Textes.Texte_Défaut() Then
            LabelInfoRecherche.Text = Textes.Message_Référence_Début() + Choix_Référence + Textes.Message_Référence_Fin()
        End If
    End Sub

    Private Sub Vérifie_Nom_Lot(sender As Object, e As EventArgs)
        If TexteNomLot.Text = Textes.Texte_Défaut() Then
            LabelInfoRecherche.Text = Textes.Message_Nom_Manquant()
        End If
    End Sub

#End Region


    Private Sub Efface_Notes(sender As Object, e As EventArgs)
        NotesRTF.BringToFront()
        NotesRTF.Clear()
        NotesRTF.Focus()
        NotesRTF.Text = Textes.Texte_Défaut()
    End Sub

    Private Sub Enregistre_Notes(sender As Object, e As EventArgs)
        NotesRTF.BringToFront()
        NotesRTF.SaveFile(Dossier_Appli + Textes.Fichier_Notes(), RichTextBoxStreamType.RichText)
        NotesRTF.Focus()
        NotesRTF.Text = If(NotesRTF.Text, Textes.Texte_Défaut())
    End Sub

    Private Sub MenuLots_Opening(sender As Object, e As EventArgs) Handles Me.FormClosed, FtpClient.DownloadFileCompleted
        Dim Autorisé As Boolean = True
        If ListeLots.SelectedItems.Count <> 0 Then
            If ListeCatégories.SelectedItems.Count = 0 Then
                MenuLots_Catégorie.Enabled = False
            End If
            MenuLots_Sélection.Enabled = True
            MenuLots_Modifier.Enabled = True
            MenuLots_OuvrirFichier.Enabled = Autorisé And (File.Exists(TextBoxCherchéAvant) Or File.Exists(TextBoxCherchéAvant.ToLower().Replace(Textes.Extension_Ancienne(), Textes.Extension_Nouvelle())))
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
            MenuLots_Sélection.Enabled = False
        End If
        If ListeCatégories.SelectedItem = Textes.Catégorie_Particulière_1() Then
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
        If ListeCatégories.SelectedItem = Textes.Catégorie_Particulière_2() Then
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
        If ListeCatégories.SelectedItems.Count > 0 And ListeCatégories.SelectedItem <> Textes.Catégorie_Particulière_2() And ListeCatégories.SelectedItem <> Textes.Catégorie_Particulière_1() Then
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

    Private Sub MenuChoix_Opening(sender As Object, e As CancelEventArgs) Handles FtpClientUpload.UploadFileCompleted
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

    Private Sub Menu_Catalogue_Ouverture(sender As Object, e As EventArgs)
        If ListeCatégories.SelectedItem = Textes.Catégorie_Particulière_1() Or ListeCatégories.SelectedItem = Textes.Catégorie_Particulière_2() Then
            Menu_Ajouter_Catalogue.Enabled = False
        ElseIf Catal_Collec = 0 Then
            Menu_Ajouter_Catalogue.Enabled = True
        Else
            Menu_Ajouter_Catalogue.Enabled = False
        End If
        If Choix_Lot = Textes.Catégorie_Particulière_1() Then
            Menu_Option_Lot.Enabled = False
        End If
    End Sub

    Private Sub Modifie_Champ_Sélection()
        Champ(11) = GetStringSQL(TexteNomLot.Text)
        Dim NbSélection As Object = ListeTimbres.SelectedItems.Count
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
            Using BddTimbres
                Try
                    ConnectBddTimbres = BddTimbres.BeginTransaction()
                    RequeteBddTimbres.Connection = BddTimbres
                    RequeteBddTimbres.Transaction = ConnectBddTimbres
                    If Choix_Pays <> Textes.Texte_Défaut() Then
                        RequeteBddTimbres.CommandText = Textes.SQL_Update_Début() + Champ(11) + Textes.SQL_Where_Pays() + GetStringSQL(Choix_Pays) + Textes.SQL_And() + TextBoxRechAvant + Textes.SQL_Fin_Pays()
                    End If
                    If Choix_Lot <> Textes.Texte_Défaut() Then
                        RequeteBddTimbres.CommandText = Textes.SQL_Update_Début() + Champ(11) + Textes.SQL_Where_Lot() + GetStringSQL(Choix_Lot) + Textes.SQL_And() + TextBoxRechAvant + Textes.SQL_Fin_Lot()
                    End If
                    RequeteBddTimbres.ExecuteNonQuery()
                    ConnectBddTimbres.Commit()
                    BddTimbres.Close()
                Catch ex As Exception
                    BddTimbres.Close()
                End Try
            End Using
            BddTimbres = New OleDbConnection(Textes.Chaîne_Connexion())
            BddTimbres.Open()
        Next
    End Sub

    Private Sub Bouton_Modifier_Click(sender As Object, e As EventArgs)
        Modifie_Champ_Sélection()
    End Sub

    Private Sub MenuTimbres_Opening(sender As Object, e As CancelEventArgs)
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
        If ListeCatégories.SelectedItem = Textes.Catégorie_Particulière_1() Then
            MenuTimbres_Option01.Enabled = False
            MenuTimbres_Option02.Enabled = False
            MenuTimbres_Option03.Enabled = False
            MenuTimbres_Option04.Enabled = False
            MenuTimbres_Option05.Enabled = False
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
        If ListeCatégories.SelectedItem = Textes.Catégorie_Particulière_2() Then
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
        If ListeCatégories.SelectedItems.Count > 0 And ListeCatégories.SelectedItem <> Textes.Catégorie_Particulière_2() And ListeCatégories.SelectedItem <> Textes.Catégorie_Particulière_1() Then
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
        If TexteNomLot.Text = Textes.Texte_Défaut() Then
            TexteNomLot.Text = Textes.Nom_Par_Défaut()
        End If
    End Sub


#End Region


End Class
