Imports System.IO
Imports System.Data.OleDb

Partial Public Class Collector
    Inherits Form

#Region " Déclaration des variables "

    Dim Niveau_de_choix As String
    Dim Index_Pays As Integer
    Dim Index_Lot As Integer
    Dim Index_Catalogue As Integer
    Dim Chaine_Recherche As String
    Dim Index_Recherche As Integer
    Dim Prix_de_base As Double
    Dim Quantité_de_base, Quantité_déclarée As Double
    Dim Quantité_de_base_spécialisée, Quantité_déclarée_spécialisée As Double
    Dim Quantité_exemplaires_de_base, Quantité_exemplaires_déclarés As Double
    Dim Valeur_déclarée, Cotation_déclarée As Double
    Dim Bloqué, Cliquer_RadioButton, Cliquer_Case_à_Cocher, Lecture_base As Boolean

#End Region

#Region " Sub 'Trier les objets sélectionnés'"

    ''' <summary>
    ''' Refreshes the photo count and the count and rating labels for the chosen country or lot,
    ''' then calls Mise_à_jour_des_nouveaux_objets. Runs as the Collections page, which shows these
    ''' labels, is entered.
    ''' </summary>
    Private Sub Trier_les_Objets_Sélectionnés() Handles TabPage_Timbre.Enter

        Dim Quantité_de_pays As OleDbCommand
        Dim Reconstituer_Objets_Sélectionnés As OleDbCommand
        Dim Quantité_de_pays_déclaré As OleDbCommand
        Dim Quantité_de_lots As OleDbCommand
        Dim Quantité_déclarée_lot As OleDbCommand
        Dim Quantité_de_références As OleDbCommand
        Dim Quantité_de_référence_de_base As OleDbCommand
        Dim Quantité_de_base_sélectionnée As OleDbCommand
        Dim Quantité_de_blocs As OleDbCommand
        Dim Quantité_de_blocs_déclarés As OleDbCommand
        Dim Quantité_exemplaires_de_base_déclarés As OleDbCommand
        Dim Quantité_de_lots_déclarés As OleDbCommand
        Dim Somme_des_cotations_déclarées As OleDbCommand
        Dim Somme_des_valeurs_déclarées As OleDbCommand
        Dim Quantité_de_objects_déclarés As OleDbCommand
        Dim Quantité_déclarée_référence As OleDbCommand
        Dim Quantité_de_références_déclarées As OleDbCommand
        Dim Photographie As OleDbDataReader
        Dim Rotation_du_cliché As Object
        Dim Type_de_cliché, Sens_d_impression As Object
        Dim Cotation_théorique_de_base As Double
        Dim Valeur_déclarée_de_base As Double
        Dim Cotation_théorique_déclarée As Double
        Dim Valeur_déclarée_déclarée_de_base As Double
        Dim Quantité_de_lots_déclarés_de_base As Integer
        Dim Quantité_de_fichiers As Integer
        Dim Répertoire As String
        Dim Nom_du_pays As String

        ' With nothing selected in either list, no query runs and the photo path shows
        ' Langue.Aucune_photographie.
        If Me.Liste_Pays.SelectedIndices.Count + Me.Liste_Lots_Thèmes.SelectedIndices.Count = 0 Then
            Chemin_Photographie.Text = Langue.Aucune_photographie
            Exit Sub
        End If

        ' Choix_Pays and Choix_Lot are read from the lists before the command texts are built
        ' from them, so the queries and the labels below both follow the current selection.
        Choix_Pays = Me.Liste_Pays.SelectedItem
        Choix_Lot = Me.Liste_Lots_Thèmes.SelectedItem

        Quantité_de_pays = BddTimbres.CreateCommand
        Reconstituer_Objets_Sélectionnés = BddTimbres.CreateCommand
        Quantité_de_pays_déclaré = BddTimbres.CreateCommand
        Quantité_de_lots = BddTimbres.CreateCommand
        Quantité_déclarée_lot = BddTimbres.CreateCommand
        Quantité_de_références = BddTimbres.CreateCommand
        Quantité_de_référence_de_base = BddTimbres.CreateCommand
        Quantité_de_base_sélectionnée = BddTimbres.CreateCommand
        Quantité_de_blocs = BddTimbres.CreateCommand
        Quantité_de_blocs_déclarés = BddTimbres.CreateCommand
        Quantité_exemplaires_de_base_déclarés = BddTimbres.CreateCommand
        Quantité_de_lots_déclarés = BddTimbres.CreateCommand
        Somme_des_cotations_déclarées = BddTimbres.CreateCommand
        Somme_des_valeurs_déclarées = BddTimbres.CreateCommand
        Quantité_de_objects_déclarés = BddTimbres.CreateCommand
        Quantité_déclarée_référence = BddTimbres.CreateCommand
        Quantité_de_références_déclarées = BddTimbres.CreateCommand

        Quantité_de_pays.CommandText = Requête.Type_de_collection
        ' Prix_de_base is the figure shown later in Référence_affichée.
        Prix_de_base = Quantité_de_pays.ExecuteScalar

        Reconstituer_Objets_Sélectionnés.CommandText = Requête.Quantité_déclarée
        Quantité_de_pays_déclaré.CommandText = Requête.Quantité_de_pays_déclaré

        Quantité_déclarée = 0
        ' Each IsDBNull test and each assignment call ExecuteScalar separately, so every query
        ' checked this way runs twice. A NULL result leaves the value at 0.
        If Not IsDBNull(Reconstituer_Objets_Sélectionnés.ExecuteScalar) Then
            Quantité_déclarée = Reconstituer_Objets_Sélectionnés.ExecuteScalar
        End If

        Quantité_de_base_spécialisée = 0
        If Not IsDBNull(Quantité_de_pays_déclaré.ExecuteScalar) Then
            Quantité_de_base_spécialisée = Quantité_de_pays_déclaré.ExecuteScalar
        End If

        Quantité_de_lots.CommandText = Requête.Total_des_objets
        Quantité_déclarée_lot.CommandText = Requête.Quantité_déclarée_lot

        If IsDBNull(Quantité_de_lots.ExecuteScalar) Then
            Quantité_déclarée_spécialisée = 0
        Else
            Quantité_déclarée_spécialisée = Quantité_de_lots.ExecuteScalar
        End If

        If IsDBNull(Quantité_déclarée_lot.ExecuteScalar) Then
            Quantité_exemplaires_de_base = 0
        Else
            Quantité_exemplaires_de_base = Quantité_déclarée_lot.ExecuteScalar
        End If

        Quantité_de_références.CommandText = Requête.Quantité_de_références
        Quantité_déclarée_référence.CommandText = Requête.Quantité_déclarée_références
        Quantité_de_référence_de_base.CommandText = Requête.Quantité_de_références_de_base
        Quantité_de_références_déclarées.CommandText = Requête.Quantité_de_références_déclarées_de_base

        If IsDBNull(Quantité_de_références.ExecuteScalar) Then
            Cotation_théorique_de_base = 0
        Else
            Cotation_théorique_de_base = Quantité_de_références.ExecuteScalar
        End If

        If IsDBNull(Quantité_déclarée_référence.ExecuteScalar) Then
            Valeur_déclarée_de_base = 0
        Else
            Valeur_déclarée_de_base = Quantité_déclarée_référence.ExecuteScalar
        End If

        If IsDBNull(Quantité_de_référence_de_base.ExecuteScalar) Then
            Cotation_théorique_déclarée = 0
        Else
            Cotation_théorique_déclarée = Quantité_de_référence_de_base.ExecuteScalar
        End If

        If IsDBNull(Quantité_de_références_déclarées.ExecuteScalar) Then
            Valeur_déclarée_déclarée_de_base = 0
        Else
            Valeur_déclarée_déclarée_de_base = Quantité_de_références_déclarées.ExecuteScalar
        End If

        If Choix_Pays <> Langue.Aucun_pays_trouvé Then

            Quantité_de_base_sélectionnée.CommandText = Requête.Est_alors_cette_condition_vraie1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Est_alors_cette_condition_vraie2
            Quantité_exemplaires_de_base_déclarés.CommandText = Requête.Quantité_déclarée_lot1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Est_alors_cette_condition_vraie2
            Quantité_de_lots_déclarés.CommandText = Requête.Quantité_de_lots_déclarés1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Est_alors_cette_condition_vraie2
            Somme_des_valeurs_déclarées.CommandText = Requête.Valeur_déclarée1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Est_alors_cette_condition_vraie2
            Somme_des_cotations_déclarées.CommandText = Requête.Cotation_déclarée1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Cotation_déclarée2
            Quantité_de_blocs.CommandText = Requête.Est_alors_cette_condition_vraie1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Quantité_blocs2
            Quantité_de_blocs_déclarés.CommandText = Requête.Est_alors_cette_condition_vraie1 + GetStringSQL(Choix_Pays) _
                                                    + Requête.Quantité_blocs_déclarés2
        End If

        ' When both a country and a lot are set, this block replaces the five commands built by
        ' the country block and only the block counts keep the country. It is also the only place
        ' that gives Quantité_de_objects_déclarés a command text.
        If Choix_Lot <> Langue.Aucun_pays_trouvé Then

            Quantité_de_base_sélectionnée.CommandText = Requête.Est_alors_cette_condition_vraie4 + GetStringSQL(Choix_Lot) _
                                                    + Requête.Est_alors_cette_condition_vraie3
            Quantité_exemplaires_de_base_déclarés.CommandText = Requête.Quantité_déclarée_lot3 + GetStringSQL(Choix_Lot) _
                                                    + Requête.Est_alors_cette_condition_vraie3
            Quantité_de_lots_déclarés.CommandText = Requête.Quantité_de_lots_déclarés3 + GetStringSQL(Choix_Lot) _
                                                    + Requête.Est_alors_cette_condition_vraie3
            Somme_des_valeurs_déclarées.CommandText = Requête.Valeur_déclarée3 + GetStringSQL(Choix_Lot) _
                                                    + Requête.Est_alors_cette_condition_vraie3
            Somme_des_cotations_déclarées.CommandText = Requête.Cotation_déclarée3 + GetStringSQL(Choix_Lot) _
                                                    + Requête.Cotation_déclarée4
            Quantité_de_objects_déclarés.CommandText = Requête.Quantité_de_object_déclarés1 + GetStringSQL(Choix_Lot) _
                                                    + Requête.Est_alors_cette_condition_vraie3

        End If

        Quantité_de_fichiers = 0

        ' Only a country without a lot counts the whole folder. Every other case counts photos row
        ' by row through the reader, which runs the command built in the lot block.
        If Choix_Pays <> Langue.Aucun_pays_trouvé And Choix_Lot = Langue.Aucun_pays_trouvé Then

            'Si le répertoire existe
            If Directory.Exists(Dossier_Appli & "\Images en couleur" & "\" & Choix_Pays) Then

                Dim Quantité As New DirectoryInfo(Dossier_Appli & "\Images en couleur" & "\" & Choix_Pays)

                ' GetFiles counts every file in the folder whatever its extension, while the lot
                ' branch counts only existing .jpg files named after a row.
                Quantité_de_fichiers = Quantité.GetFiles.Length
                ' 0 files show Aucune_photographie and 1 shows Une_photographie. Any other count
                ' shows the number and Langue.Photographie, e.g. "3 " & Langue.Photographie.
                Répertoire = Quantité_de_fichiers.ToString & " " & Langue.Photographie

                If Quantité_de_fichiers = 0 Then
                    Répertoire = Langue.Aucune_photographie
                ElseIf Quantité_de_fichiers = 1 Then
                    Répertoire = Langue.Une_photographie
                End If

            Else
                Répertoire = Langue.Aucune_photographie
            End If  'Directory.Exists(Dossier_Appli & "\Images en couleur" & "\" & Choix_Pays)

        Else

            Photographie = Quantité_de_objects_déclarés.ExecuteReader

            Do While Photographie.Read

                Nom_du_pays = Photographie.GetValue(0)
                Rotation_du_cliché = Photographie.GetValue(1)

                ' Column 0 names the sub-folder and column 1 the file name without extension, as
                ' Dossier_Appli\Images en couleur\<col0>\<col1>.jpg. Rows whose file is absent are
                ' not counted.
                If File.Exists(Dossier_Appli & "\Images en couleur" & "\" & Nom_du_pays & "\" & Rotation_du_cliché & ".jpg") Then
                    Quantité_de_fichiers += 1
                End If

            Loop

            ' The reader is closed before the scalar queries below run on the same BddTimbres
            ' connection.
            Photographie.Close()

            ' Same wording rule as the folder count: none, one, or the number followed by
            ' Langue.Photographie.
            If Quantité_de_fichiers <> 0 Then
                If Quantité_de_fichiers = 1 Then
                    Répertoire = Langue.Une_photographie
                Else
                    Répertoire = Quantité_de_fichiers & " " & Langue.Photographie
                End If
            Else
                Répertoire = Langue.Aucune_photographie
            End If

        End If

        Label_Nb_Images.Text = Répertoire

        ' With neither a country nor a lot chosen, only placeholder texts are set and none of the
        ' scalar queries below runs.
        If Choix_Pays = Langue.Aucun_pays_trouvé And Choix_Lot = Langue.Aucun_pays_trouvé Then
            Label_NbTimbres_Pays.Text = Langue.Aucune_case_cochée
            Informations_sur_la_cotation_déclarée.Text = Langue.Aucun_pays_trouvé
        Else

            Quantité_de_base = Quantité_de_base_sélectionnée.ExecuteScalar
            Quantité_exemplaires_déclarés = 0
            Type_de_cliché = 0
            Sens_d_impression = 0
            Quantité_de_lots_déclarés_de_base = 0

            If Not IsDBNull(Quantité_exemplaires_de_base_déclarés.ExecuteScalar) Then
                Quantité_exemplaires_déclarés = Quantité_exemplaires_de_base_déclarés.ExecuteScalar
            End If

            ' Block counts are read only for a country without a lot. For a lot they stay 0, and
            ' the state label shows Aucun_pays_trouvé instead.
            If Choix_Lot = Langue.Aucun_pays_trouvé Then
                If Not IsDBNull(Quantité_de_blocs.ExecuteScalar) Then
                    Type_de_cliché = Quantité_de_blocs.ExecuteScalar
                End If
                If Not IsDBNull(Quantité_de_blocs_déclarés.ExecuteScalar) Then
                    Sens_d_impression = Quantité_de_blocs_déclarés.ExecuteScalar
                End If
            End If

            If Not IsDBNull(Quantité_de_lots_déclarés.ExecuteScalar) Then
                Quantité_de_lots_déclarés_de_base = Quantité_de_lots_déclarés.ExecuteScalar
            End If

            Valeur_déclarée = 0
            Cotation_déclarée = 0

            If Not IsDBNull(Somme_des_valeurs_déclarées.ExecuteScalar) Then
                Valeur_déclarée = Somme_des_valeurs_déclarées.ExecuteScalar
            End If

            If Not IsDBNull(Somme_des_cotations_déclarées.ExecuteScalar) Then
                Cotation_déclarée = Somme_des_cotations_déclarées.ExecuteScalar
            End If

            Référence_affichée.Text = Catalogue.Text & " : " & Catalogues.Text & " " & Prix_de_base & " " _
                                            & Langue.Objets

            If Choix_Pays <> Langue.Aucun_pays_trouvé And Choix_Lot = Langue.Aucun_pays_trouvé Then

                Label_Titre_Pays.Text = Langue.Territoire & " " & Choix_Pays
                Label_NbTimbres_Pays.Text = Langue.Lot & " " & Choix_Pays & " : " & Quantité_de_base & " " _
                                                            & Langue.Lots

            Else

                Label_Titre_Pays.Text = Langue.Lot & " " & Choix_Lot
                Label_NbTimbres_Pays.Text = Langue.Valeurs & " " & Choix_Lot & " : " & Quantité_de_base & " " _
                                                            & Langue.Lots

                If Choix_Lot = Langue.Manque Then
                    Label_NbTimbres_Pays.Text = Langue.Manques & " " & Choix_Lot & " : " & Quantité_de_base & " " _
                                                                & Langue.Lots
                End If

                If Choix_Lot = Langue.Substitution Then
                    Label_NbTimbres_Pays.Text = Langue.Substitutions & " " & Choix_Lot & " : " & Quantité_de_base & " " _
                                                                & Langue.Lots
                End If

            End If

            ' Shows the total, the difference and the declared count. With
            ' Quantité_déclarée_spécialisée = 120 and Quantité_déclarée = 45, the middle figure is
            ' 75.
            Informations_sur_les_objects_catalogués_total.Text = Langue.Références_et_Lots & " : " & Quantité_déclarée_spécialisée _
                                                                & " " & Langue.Bauges & " " & Quantité_déclarée_spécialisée - Quantité_déclarée _
                                                                & " " & Langue.Total & " " & Quantité_déclarée & " " _
                                                                & Langue.Timbres & "."

            ' FormatCurrency keeps two decimals, groups digits and puts negatives in parentheses,
            ' following the current culture's currency format. The euro sign is then appended as
            ' literal text.
            Informations_sur_la_cotation.Text = Langue.Cotation & " " & FormatCurrency(Cotation_théorique_de_base, 2, TriState.UseDefault, TriState.True, TriState.True) _
                                               & " - " & FormatCurrency(Valeur_déclarée_de_base, 2, TriState.UseDefault, TriState.True, TriState.True) & " € "

            ' The middle figure is Quantité_exemplaires_de_base minus
            ' Quantité_de_base_spécialisée, e.g. 30 - 12 = 18.
            Informations_sur_les_objects_en_feuilles_total.Text = Langue.Feuilles_et_blocs & " : " & Quantité_exemplaires_de_base & " " _
                                                                & Langue.Bauges & " " & Quantité_exemplaires_de_base - Quantité_de_base_spécialisée _
                                                                & " " & Langue.Total & " " & Quantité_de_base_spécialisée _
                                                                & " " & Langue.Timbres & "."

            Informations_sur_la_valeur.Text = Langue.Cotation & " " & FormatCurrency(Cotation_théorique_déclarée, 2, TriState.UseDefault, TriState.True, TriState.True) _
                                               & " - " & FormatCurrency(Valeur_déclarée_déclarée_de_base, 2, TriState.UseDefault, TriState.True, TriState.True) & " € "

            ' Quantité_de_lots_déclarés_de_base is an Integer subtracted from a Double, so the
            ' middle figure is a Double, e.g. 10 - 4 = 6.
            Informations_sur_les_exemplaires_en_feuille_déclarés.Text = Langue.Mis_en_dépôt & " : " & Quantité_exemplaires_déclarés & " " _
                                                                & Langue.Bauges & " " & Quantité_exemplaires_déclarés - Quantité_de_lots_déclarés_de_base _
                                                                & " " & Langue.Total & " " & Quantité_de_lots_déclarés_de_base _
                                                                & " " & Langue.Timbres & "."

            ' These two checks must come after the general text above, since they replace it for
            ' the Manque and Substitution lots.
            If Choix_Lot = Langue.Manque Then
                Informations_sur_les_exemplaires_en_feuille_déclarés.Text = Langue.Manques & " : " & Quantité_exemplaires_déclarés & " " _
                                                                & Langue.Bauges & " " & Quantité_exemplaires_déclarés - Quantité_de_lots_déclarés_de_base _
                                                                & " " & Langue.Total & " " & Quantité_de_lots_déclarés_de_base _
                                                                & " " & Langue.Timbres & "."
            End If

            If Choix_Lot = Langue.Substitution Then
                Informations_sur_les_exemplaires_en_feuille_déclarés.Text = Langue.Substitutions & " : " & Quantité_exemplaires_déclarés & " " _
                                                                & Langue.Bauges & " " & Quantité_exemplaires_déclarés - Quantité_de_lots_déclarés_de_base _
                                                                & " " & Langue.Total & " " & Quantité_de_lots_déclarés_de_base _
                                                                & " " & Langue.Timbres & "."
            End If

            ' Like the other rating labels, this one shows the declared rating first and the declared
            ' value second.
            Informations_sur_la_cotation_déclarée.Text = Langue.Cotation & " " & FormatCurrency(Cotation_déclarée, 2, TriState.UseDefault, TriState.True, TriState.True) _
                                               & " - " & FormatCurrency(Valeur_déclarée, 2, TriState.UseDefault, TriState.True, TriState.True) & " € "

            If Choix_Lot <> Langue.Aucun_pays_trouvé Then
                Label_EtatPays.Text = Langue.Aucun_pays_trouvé
            Else
                Label_EtatPays.Text = Langue.Etat_déclaré1 & CStr(Type_de_cliché) & Langue.Etat_déclaré2 _
                                                    & CStr(Sens_d_impression) & Langue.Etat_déclaré3
            End If

        End If

        ' Reached on every path past the early exit, including when neither a country nor a lot is
        ' chosen.
        Mise_à_jour_des_nouveaux_objets()

    End Sub

    ''' <summary>
    ''' Refresh that follows the statistics. No file defines it or shows what it refreshes, so it
    ''' does nothing.
    ''' </summary>
    Private Sub Mise_à_jour_des_nouveaux_objets()
    End Sub

#End Region

#Region " Sub 'Nouvelle ligne par rapport aux objects déjà sélectionnés"

    ''' <summary>
    ''' Chooses the country row from Niveau_de_choix. Routine calls this only when Liste_Pays has
    ''' items, so index 0 exists there.
    ''' </summary>
    Private Sub Se_positionner_sur_nouvelle_ligne()

        'Se positionne en fonction de la sélection du pays

        If Niveau_de_choix = Langue.Démarrage Then
            'Aucun catalogue n'a déjà été choisi.
            Liste_Pays.SelectedIndex = 0
            Liste_Années.SelectedIndex = 0

            ' The first document is preferred. The first document type is selected only when
            ' Liste_Timbres2 is empty.
            If Liste_Timbres2.Items.Count > 0 Then
                Liste_Timbres2.SelectedIndex = 0
            Else
                Liste_Timbres.SelectedIndex = 0
            End If

        ElseIf Niveau_de_choix = Langue.Sélection_Catalogue Then
            'Catalogue sélectionné.

            Index_Pays = Liste_Pays.Items.IndexOf(ComboBox_Pays.Text)
            ' IndexOf gives -1 when ComboBox_Pays.Text is not in the list, which clears the
            ' selection.
            Liste_Pays.SelectedIndex = Index_Pays

        ElseIf Niveau_de_choix = Langue.Récupération_du_catalogue Then
            'Catalogue choisi à partir d'une chaine de recherche.

            Index_Pays = Liste_Pays.Items.IndexOf(ComboBox_Pays.Text)
            Liste_Pays.SelectedIndex = Index_Pays

        ElseIf Niveau_de_choix = Langue.Sélection_Lot AndAlso Choix_Pays <> Langue.Aucun_pays_trouvé Then
            'Des lots ont été choisis mais on a toujours le pays de base.

            Index_Pays = Liste_Pays.Items.IndexOf(Choix_Pays)

            ' Fallback order: the kept country, then the first country, then the first lot.
            If Index_Pays <> -1 Then
                'Sélectionne le pays de base
                Liste_Pays.SelectedIndex = Index_Pays
            ElseIf Liste_Pays.Items.Count <> 0 Then
                'Sélectionne le premier pays
                Liste_Pays.SelectedIndex = 0
            ElseIf Liste_Lots_Thèmes.Items.Count <> 0 Then
                'Sélectionne le premier lot
                Liste_Lots_Thèmes.SelectedIndex = 0
            End If  'Index_Pays <> -1
        End If  'Niveau_de_choix

    End Sub

    ''' <summary>
    ''' Selects the catalogue number for the current Niveau_de_choix. Liste_Années items are matched
    ''' against a Double, so a text that does not convert to Double throws InvalidCastException, and
    ''' an item stored as another numeric type is not found.
    ''' </summary>
    Private Sub Se_positionner_sur_nouvelle_ligne_numéro()

        'Se positionne en fonction de la sélection du numéro de catalogue

        If Niveau_de_choix = Langue.Sélection_Catalogue Then
            'Catalogue sélectionné.

            Index_Catalogue = Liste_Années.Items.IndexOf(CType(TextBox_Année.Text, Double))
            ' Cliquer_Case_à_Cocher is True only while the selection is cleared, and is back to
            ' False before the new index is set.
            Cliquer_Case_à_Cocher = True
            Liste_Années.ClearSelected()
            Cliquer_Case_à_Cocher = False
            ' An index of -1, when the number is not in the list, leaves the list with no
            ' selection.
            Liste_Années.SelectedIndex = Index_Catalogue

        ElseIf Niveau_de_choix = Langue.Récupération_du_catalogue Then
            'Catalogue choisi à partir d'une chaine de recherche.

            Index_Catalogue = Liste_Années.Items.IndexOf(CType(TextBox_Année.Text, Double))
            Liste_Années.SelectedIndex = Index_Catalogue

        ElseIf Niveau_de_choix = Langue.Sélection_Lot Then
            'Des lots ont été choisis mais on a toujours le pays de base.

            Index_Catalogue = Liste_Années.Items.IndexOf(CType(Chaine_Recherche, Double))

            ' Chaine_Recherche must convert to Double. If its number is absent the first row is
            ' taken, and an empty list keeps no selection.
            If Index_Catalogue <> -1 Then
                'Sélectionne le numéro de base.
                Liste_Années.SelectedIndex = Index_Catalogue
            Else
                'Sélectionne le premier numéro.
                If Liste_Années.Items.Count <> 0 Then
                    Liste_Années.SelectedIndex = 0
                End If
            End If  'Index_Catalogue <> -1
        End If  'Niveau_de_choix

    End Sub

    Private Sub Se_positionner_sur_nouvelle_ligne_type()

        'Se positionne en fonction de la sélection de la chaine de recherche

        If Niveau_de_choix = Langue.Sélection_Catalogue Then
            'Catalogue sélectionné à partir de "Type_de_Catalogue"
            Liste_Timbres.SelectedIndex = Liste_Timbres.Items.IndexOf(TextBox_Numero_Timbre.Text)

        ElseIf Niveau_de_choix = Langue.Récupération_du_catalogue Then
            'Catalogue choisi à partir d'une chaine de recherche
            Index_Recherche = Liste_Timbres.Items.IndexOf(TextBox_Numero_Timbre.Text)
            Liste_Timbres.SelectedIndex = Index_Recherche

        ElseIf Niveau_de_choix = Langue.Sélection_Lot Then
            'Des lots ont été choisis mais on a toujours le pays de base.

            Index_Recherche = Liste_Timbres.Items.IndexOf(Choix_Référence)

            If Index_Recherche <> -1 Then
                'Sélectionne le type de référence de base.
                Liste_Timbres.SelectedIndex = Index_Recherche
            Else
                'Sélectionne la première page.
                If Liste_Timbres.Items.Count <> 0 Then
                    Liste_Timbres.SelectedIndex = 0
                End If
            End If  'Index_Recherche <> -1
        Else
            'Aucun catalogue est sélectionné lors du démarrage de l'application.
            TextBox_Numero_Timbre.Focus()
            ' For any other level, including start-up, the caret goes to the end of the search
            ' text with nothing selected.
            TextBox_Numero_Timbre.Select(Len(TextBox_Numero_Timbre.Text), 0)

        End If  'Niveau_de_choix

    End Sub

    ''' <summary>
    ''' Lot counterpart of the country positioning. Routine calls it only when Liste_Pays is empty and
    ''' Liste_Lots_Thèmes has items.
    ''' </summary>
    Private Sub Se_positionner_sur_nouvelle_ligne_lot()

        'Se positionne en fonction de la sélection du lot

        If Niveau_de_choix = Langue.Démarrage Then
            'Aucun catalogue n'a déjà été choisi.
            Liste_Lots_Thèmes.SelectedIndex = 0
            Liste_Années.SelectedIndex = 0

            If Liste_Timbres2.Items.Count > 0 Then
                Liste_Timbres2.SelectedIndex = 0
            Else
                Liste_Timbres.SelectedIndex = 0
            End If

        ElseIf Niveau_de_choix = Langue.Sélection_Catalogue Then
            'Catalogue sélectionné.

            Index_Lot = Liste_Lots_Thèmes.Items.IndexOf(ComboBox_Lots.Text)
            Liste_Lots_Thèmes.SelectedIndex = Index_Lot

        ElseIf Niveau_de_choix = Langue.Récupération_du_catalogue Then
            'Catalogue choisi à partir d'une chaine de recherche.

            Index_Lot = Liste_Lots_Thèmes.Items.IndexOf(ComboBox_Lots.Text)
            Liste_Lots_Thèmes.SelectedIndex = Index_Lot

        ElseIf Niveau_de_choix = Langue.Sélection_Lot AndAlso Choix_Lot <> Langue.Aucun_pays_trouvé Then
            'Un lot est sélectionné

            Index_Lot = Liste_Lots_Thèmes.Items.IndexOf(Choix_Lot)

            If Index_Lot <> -1 Then
                'Sélectionne le lot de base.
                Liste_Lots_Thèmes.SelectedIndex = Index_Lot
            ElseIf Liste_Lots_Thèmes.Items.Count <> 0 Then
                'Sélectionne le premier lot.
                Liste_Lots_Thèmes.SelectedIndex = 0
            ElseIf Liste_Pays.Items.Count <> 0 Then
                'Sélectionne le premier pays.
                Liste_Pays.SelectedIndex = 0
            End If  'Index_Lot <> -1
        End If  'Niveau_de_choix

    End Sub

#End Region

#Region " Sub 'Routine'"

    ''' <summary>
    ''' The country list takes precedence, and lots are used only when there are no countries. With
    ''' both lists empty nothing is selected. Row, number and type are set in that fixed order.
    ''' </summary>
    Private Sub Routine()

        'Met en place la bonne séquence des évènements selon la sélection

        If Me.Liste_Pays.Items.Count <> 0 Then
            Se_positionner_sur_nouvelle_ligne()
            Se_positionner_sur_nouvelle_ligne_numéro()
            Se_positionner_sur_nouvelle_ligne_type()

        ElseIf Me.Liste_Pays.Items.Count = 0 And Me.Liste_Lots_Thèmes.Items.Count <> 0 Then
            Se_positionner_sur_nouvelle_ligne_lot()
            Se_positionner_sur_nouvelle_ligne_numéro()
            Se_positionner_sur_nouvelle_ligne_type()
        End If

    End Sub

#End Region

#Region " Evènement 'Click' sur la case à cocher des types de document"

    ''' <summary>
    ''' Rebuilds the chosen document types and passes them through MiseAJourEtat. It then
    ''' repositions the number and reselects the types with Cliquer_RadioButton raised.
    ''' </summary>
    Private Sub Click_sur_Case_à_Cocher_LstTypeDeDocument(ByVal Expéditeur As Object, ByVal E As System.EventArgs)

        Dim NuméroDeIndice As Integer
        Dim ValeurMémorisée As Object

        ' The cursor returns to default only at the end of the method.
        Me.Cursor = Cursors.WaitCursor

        ' Lecture_base and Bloqué are set here and not reset in this method.
        Lecture_base = True
        Bloqué = True

        'Selection des objets sélectionnés
        NuméroDeIndice = Me.Liste_Timbres.SelectedItems.Count - 1
        Dim SélectionnerUnItem(NuméroDeIndice) As Object
        For i As Integer = 0 To NuméroDeIndice
            ' 뀭꿛 must stay in step with Liste_Timbres's rows, since selected
            ' positions index it directly.
            SélectionnerUnItem(i) = 뀭꿛(Liste_Timbres.SelectedIndices(i))
        Next i

        'Mémorise l'objet sélectionné
        ValeurMémorisée = SélectionnerUnItem
        MiseAJourEtat(ValeurMémorisée, NuméroDeIndice)
        ' SélectionnerUnItem is read back from ValeurMémorisée. The loop below still counts from
        ' NuméroDeIndice, so that array needs at least NuméroDeIndice + 1 items.
        SélectionnerUnItem = ValeurMémorisée

        ' Set before the number positioning, which branches on it and under this level reads
        ' TextBox_Année.Text.
        Niveau_de_choix = Langue.Sélection_Catalogue

        Se_positionner_sur_nouvelle_ligne_numéro()

        Reference_SelectedIndexChanged(Nothing, Nothing)

        ' Cliquer_RadioButton is True only while the selection is restored.
        Cliquer_RadioButton = True

        ' Each item's position is looked up in ListBox_Clés_Timbres and set as
        ' Liste_Timbres's index, last item first. An item not found gives -1.
        For i As Integer = NuméroDeIndice To 0 Step -1
            Liste_Timbres.SelectedIndex = ListBox_Clés_Timbres.Items.IndexOf(SélectionnerUnItem(i))
        Next i

        Cliquer_RadioButton = False

        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)

        Cadre_Type_de_document.Enabled = True

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region " Evènement 'Click' sur la case à cocher des lots"

    ''' <summary>
    ''' Valeur decides which list is read and which handler follows. A value matching none of the
    ''' three cases only sets the two flags. Runs as the series box of an entry's panel is clicked:
    ''' the chosen entries of the active list change their series mark.
    ''' </summary>
    Private Sub Check_Catalogue_Click(ByVal Expéditeur As Object, ByVal E As System.EventArgs) Handles CheckBox_Série.Click, CheckBox_SérieManco.Click, CheckBox_SérieDispo.Click

        Dim NuméroDeIndice As Integer
        Dim ValeurMémorisée As Object

        ' Both flags stay True when this method returns.
        Lecture_base = True
        Bloqué = True

        Select Case 뀭꿿
            Case Langue.Type_de_catalogue
                ' Every case follows the same pattern: selected positions index the parallel
                ' array, the result goes through MiseAJourEtat, then the matching handler
                ' runs.
                NuméroDeIndice = Me.Liste_Timbres2.SelectedItems.Count - 1
                Dim SélectionnerUnItem(NuméroDeIndice) As Object
                For i As Integer = 0 To NuméroDeIndice
                    SélectionnerUnItem(i) = 뀭꿤(Liste_Timbres2.SelectedIndices(i))
                Next i

                ValeurMémorisée = SélectionnerUnItem
                MiseAJourEtat(ValeurMémorisée, NuméroDeIndice)
                SélectionnerUnItem = ValeurMémorisée

                Choix_pays_mat(Nothing, Nothing)

            Case Langue.Type_de_collection
                NuméroDeIndice = Me.ListBox_Mancoliste.SelectedItems.Count - 1
                Dim SélectionnerUnItem(NuméroDeIndice) As Object
                For i As Integer = 0 To NuméroDeIndice
                    SélectionnerUnItem(i) = 뀭뀔(ListBox_Mancoliste.SelectedIndices(i))
                Next i

                ValeurMémorisée = SélectionnerUnItem
                MiseAJourEtat(ValeurMémorisée, NuméroDeIndice)
                SélectionnerUnItem = ValeurMémorisée

                Click_sur_code_pays(Nothing, Nothing)

            Case Langue.Type_de_timbre
                NuméroDeIndice = Me.ListBox_Dispoliste.SelectedItems.Count - 1
                Dim SélectionnerUnItem(NuméroDeIndice) As Object
                For i As Integer = 0 To NuméroDeIndice
                    SélectionnerUnItem(i) = 뀭뀄(ListBox_Dispoliste.SelectedIndices(i))
                Next i

                ValeurMémorisée = SélectionnerUnItem
                MiseAJourEtat(ValeurMémorisée, NuméroDeIndice)
                SélectionnerUnItem = ValeurMémorisée

                Click_sur_numéro_de_catalogue(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region " Marque de série"

    ''' <summary>
    ''' Inverse la marque de série (premier caractère de l'état, "C") des timbres dont les clés sont
    ''' données, de 0 à Nbre.
    ''' </summary>
    Private Sub MiseAJourEtat(ByRef Clés As Object, ByVal Nbre As Integer)
        Dim Lecture As OleDbCommand = BddTimbres.CreateCommand()
        Dim Ecriture As OleDbCommand = BddTimbres.CreateCommand()
        Lecture.CommandText = "SELECT Etat FROM Timbres WHERE Clef = ?"
        Ecriture.CommandText = "UPDATE Timbres SET Etat = ? WHERE Clef = ?"
        For i As Integer = 0 To Nbre
            Lecture.Parameters.Clear()
            Lecture.Parameters.AddWithValue("?", Clés(i))
            Dim Etat As String = Lecture.ExecuteScalar() & ""
            Etat = Etat.PadRight(10, "0"c)
            Etat = If(Etat.StartsWith("C"), "0", "C") & Etat.Substring(1)
            Ecriture.Parameters.Clear()
            Ecriture.Parameters.AddWithValue("?", Etat)
            Ecriture.Parameters.AddWithValue("?", Clés(i))
            Ecriture.ExecuteNonQuery()
        Next
    End Sub

    ''' <summary>
    ''' Après une marque dans la Mancoliste ou la Dispoliste : la fiche du timbre choisi est relue.
    ''' </summary>
    Private Sub Click_sur_code_pays(ByVal sender As Object, ByVal e As System.EventArgs)
        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub Click_sur_numéro_de_catalogue(ByVal sender As Object, ByVal e As System.EventArgs)
        Objets_pour_vignette_SelectedIndexChanged(Nothing, Nothing)
    End Sub

#End Region

End Class    'Collector
