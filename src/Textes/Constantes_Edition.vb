''' <summary>
''' Textes et constantes de Collector.26 (suppression d'entrées de la table LOTS et du fichier
''' d'historique, sauvegarde de la base dans la copie du classeur, base vidée pour une nouvelle
''' collection), appelés sans préfixe : un module. Les noms de fichiers sont ceux de Collector.10
''' et 12 (Trad.StockCar, Base64), avec le "\" de tête puisque Dossier_Appli n'en a pas.
''' </summary>
Public Module Constantes_Edition

    ' Valeur vide (aucun pays, aucun lot, fin du fichier d'historique), et l'index -1 ramené à 0.
    Public Const APP_EDIT_separation As String = ""
    Public Const APP_EDIT_mettre_a_jour As String = "-1"

    ' Actions de ChercheExtraction (la dernière est aussi affichée comme action par défaut).
    Public Const APP_EDIT_importe As String = "Supprimer les entrées choisies"
    Public Const APP_EDIT_supprimer_selection As String = "Supprimer la sélection"
    Public Const APP_EDIT_supprimer_tout_soit_afficher As String = "Tout supprimer"
    Public Const APP_EDIT_indicator As String = "Supprimer les numéros choisis"

    ' Requêtes : une entrée de LOTS par sa clé (suivie de la clé), et la table LOTS créée dans la
    ' copie du classeur quand elle n'y est pas encore (l'erreur d'une table déjà là est ignorée).
    Public Const APP_EDIT_requete_select_pays As String = "DELETE FROM LOTS WHERE Id = "
    Public Const APP_EDIT_creer_ma_BDD As String = "CREATE TABLE LOTS (Id COUNTER PRIMARY KEY, Pays TEXT(100), [Lot/Annee- jour] TEXT(100), Choix_edition_sort DOUBLE)"

    ' Fichiers : la copie du classeur n (APP_EDIT_annuaire & n & file_extension_DAO), la base en
    ' service et sa copie de secours.
    Public Const APP_EDIT_annuaire As String = "\Classeur"
    Public Const file_extension_DAO As String = ".mdb"
    Public Const file_name_dao_timbrecollect As String = "\Timbres.mdb"
    Public Const file_name_dao_timbrecollect_backnd As String = "\Timbres.sav"

    ' Connexions : le début de toute chaîne Jet, et la base en service (celle du démarrage).
    Public Const ConnectionString_00 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Public ReadOnly Property APP_OPEN_avec_extension As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

    ' Messages : copie faite, date de la sauvegarde du classeur (la même ligne qu'au démarrage),
    ' base absente.
    Public Const msge_copie As String = "Copie de "
    Public Const msg_copie As String = " enregistrée dans la sauvegarde "
    Public Const msg_copie_1 As String = "."
    Public Const msge_derniere_met_a_jour As String = "Sauvegarde du classeur "
    Public Const msg_derniere_met_a_jour_1 As String = " du "
    Public Const msge_derniere_met_a_jour_point As String = " à "
    Public Const msg_pas_de_dao As String = "La base de données est introuvable : aucune copie n'a été faite."

    ' Compteurs et états des listes.
    Public Const APP_EDIT_archive_selectionnee As String = " archive sélectionnée"
    Public Const APP_EDIT_archives_selectionnees As String = " archives sélectionnées"
    Public Const APP_EDIT_archive_nulle As String = "Aucune archive"
    Public Const APP_EDIT_jamais_mis_a_jour As String = "Jamais mis à jour"
    Public Const APP_EDIT_tous_afficher As String = "Tout afficher"
    Public Const APP_EDIT_TOUTES_annees As String = "Toutes les années"
    Public Const APP_EDIT_lots_selectionner As String = "Lots sélectionnés"
    Public Const APP_EDIT_tout_charger As String = "Chargement en cours..."

End Module
