''' <summary>
''' Textes et constantes de Collector.48 (changement de classeur, noms des classeurs et des
''' utilisateurs, fichier de configuration, aperçu des scans), appelés sans préfixe : un module.
''' Les fichiers, la chaîne de connexion, le titre et la ligne de sauvegarde sont ceux que
''' Collector.10 relit au démarrage (Trad.StockCar), pris ici à la même source.
''' </summary>
Public Module Constantes_Classeurs

    ' Champ vide, et le séparateur des 25 champs du fichier de configuration, un par ligne
    ' (Collector.10 les relit avec ReadLine).
    Public Const FIELD_EMPTY As String = ""
    Public Const SEPARATEURfull As String = vbCrLf

    ' Fichiers du dossier du programme : la base en service, la copie de chaque classeur
    ' (BDD_BAK & n & BDD_EXT), le fichier de configuration et sa copie.
    Public ReadOnly Property BDD_FILE As String
        Get
            Return Trad.StockCar(460)
        End Get
    End Property
    Public ReadOnly Property BDD_BAK As String
        Get
            Return Trad.StockCar(485)
        End Get
    End Property
    Public ReadOnly Property BDD_INDEX_PREFIX As String
        Get
            Return Trad.StockCar(485)
        End Get
    End Property
    Public ReadOnly Property BDD_EXT As String
        Get
            Return Trad.StockCar(36)
        End Get
    End Property
    Public ReadOnly Property XML_LOT_FILE As String
        Get
            Return Trad.StockCar(461)
        End Get
    End Property
    Public ReadOnly Property COPY_XML_LOT_FILE As String
        Get
            Return Trad.StockCar(482)
        End Get
    End Property
    ' La connexion à la base en service.
    Public ReadOnly Property ConnectMDB As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

    ' Mise à niveau du schéma, la même qu'au démarrage (Collector.10) : B_Id passe de GUID à
    ' compteur, et les deux colonnes qui s'y réfèrent à entier long.
    Public Const TBL_TIMBRES As String = "Trans"
    Public Const FLD_CODE_NUM As String = "B_Id"
    Public Const UPD_TBL_TIMBRES1 As String = "ALTER TABLE Trans ALTER COLUMN B_Id Counter"
    Public Const UPD_TBL_TIMBRES2 As String = "ALTER TABLE Trans_CV ALTER COLUMN TB_PARENT_IMAGE Long"
    Public Const UPD_TBL_TIMBRES3 As String = "ALTER TABLE Images_Timbres ALTER COLUMN IT_Trans_Id Long"

    ' Titre de la fenêtre (« Collector - Classeur : X - Utilisateur : Y »), ligne du classeur de
    ' l'accueil (« Classeur 1 - Classeur 3.mdb ») et ligne de sauvegarde (« Sauvegarde du
    ' classeur 3 du <date> à <heure> »), comme au démarrage.
    Public ReadOnly Property LABEL_FILE_2 As String
        Get
            Return Trad.StockCar(64)
        End Get
    End Property
    Public ReadOnly Property LABEL_FILE_3 As String
        Get
            Return Trad.StockCar(58)
        End Get
    End Property
    Public ReadOnly Property CLASS_INDEX_BDD As String
        Get
            Return Trad.StockCar(39)
        End Get
    End Property
    Public ReadOnly Property FILE_SAUVEGARDE As String
        Get
            Return Trad.StockCar(117)
        End Get
    End Property
    Public ReadOnly Property DB_OBSOLETE As String
        Get
            Return Trad.StockCar(49)
        End Get
    End Property
    Public ReadOnly Property DB_OBSOLETE_DATE As String
        Get
            Return Trad.StockCar(486)
        End Get
    End Property
    Public ReadOnly Property DB_OBSOLETE_UNKNOWN As String
        Get
            Return Trad.StockCar(62)
        End Get
    End Property
    ' « Classeur 3 : base de données en cours », puis le chemin de la base à la ligne suivante.
    Public Const ENC As String = " : base de données en cours"

    ' Option des info-bulles, la même valeur du registre qu'au démarrage : "1" cochée, "0" non.
    Public ReadOnly Property COLLECTOR_PROG As String
        Get
            Return Trad.StockCar(470)
        End Get
    End Property
    Public ReadOnly Property CP_AUTOSTART As String
        Get
            Return Trad.StockCar(467)
        End Get
    End Property
    Public ReadOnly Property CP_HIDE_AUTOSTART As String
        Get
            Return Trad.StockCar(42)
        End Get
    End Property

    ' Messages des renommages et du changement de classeur.
    Public Const MSG_11 As String = "(vide)"
    Public Const MSG_ERROR_18 As String = "Le nom de classeur « "
    Public Const MSG_ERROR_19 As String = " » est vide ou déjà donné à un autre classeur."
    Public Const MSG_ERROR_20 As String = "Renommer le classeur"
    Public Const ENTER_A_TITLE_MSG As String = "(vide)"
    Public Const MSG_ERROR_16 As String = "Le nom d'utilisateur « "
    Public Const MSG_ERROR_17 As String = " » est vide ou déjà donné à un autre utilisateur."
    Public Const MSG_ERROR_17_SUITE As String = "Saisissez un autre nom."
    Public Const MSG_ARE_YOU_SURE As String = "Renommer l'utilisateur"
    Public Const MSG_ERROR_26 As String = "Ce classeur n'a pas encore de sauvegarde : la base de données reste celle du classeur précédent."
    Public Const ANNEES_RECENTES As String = "Années récentes"

    ' Aperçu des scans (petit et grand) : images de remplacement, page vide des navigateurs,
    ' marque des grands scans dans le nom du fichier, textes de la résolution et des dimensions
    ' (« 600x400 pixels 300 DPI 50.8x33.9mm; 200 Ko », comme Collector.49).
    Public Const MSG_ERROR_LECTURE_IMAGE As String = "L'image "
    Public Const MSG_ERROR_29 As String = " est illisible : elle va être supprimée."
    Public Const ERREUR_LECTURE As String = "Erreur de lecture"
    Public Const NOT_WORKING1 As String = "Indisponible"
    Public Const EMPTY_SMALL_PICTURE_FILE As String = "\Images\Scan_Vide_Petit.jpg"
    Public Const EMPTY_BIG_PICTURE_FILE As String = "\Images\Scan_Vide_Grand.jpg"
    Public Const DEFAULT_IMAGE_URL As String = "about:blank"
    Public Const CP_BIG_PICTURE_RATIO As String = "_grand"
    Public Const NA1 As String = " (introuvable)"
    Public Const FORMAT_MEDIUM_PORTRAIT As String = "Résolution : "
    Public Const PPP As String = " ppp"
    Public Const OOO_FORMAT As String = "x"
    Public Const PRINTFULLPAGE As String = "Image : "
    Public Const PRINTPARTIAL As String = "Aperçu : "
    Public Const LARGEUR As String = "x"
    Public Const HAUTEUR As String = " pixels "
    Public Const PPP_DIM As String = " DPI "
    Public Const PRECISION_CENTIMETRE As String = "0.0"
    Public Const MM As String = "mm; "
    Public Const BITMAP_SIZE_FORMAT As String = "0"
    Public Const K_PRINT As String = " Ko"

End Module
