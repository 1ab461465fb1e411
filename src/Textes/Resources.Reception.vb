Namespace My

    ' Une autre partie du module My.Resources (voir Resource1.vb) : les textes de Collector.69,
    ' que le code appelle My.Resources.X.
    Partial Friend Module Resources

        ' Réception d'une collection : adresse du fichier sur le serveur (Chaine_Url_Serveur &
        ' Chaine_Url_Fichier & code & Chaine_XmlZip, le code.xlm que Collector.65 envoie), archive
        ' téléchargée, dossier où elle est décompressée, liste qu'elle contient (code.csv) et
        ' fichier XML lu ensuite, tous sous le dossier du programme.
        Friend ReadOnly Property Chaine_Url_Serveur As String
            Get
                Return Global.Outils.Parametres.GetSiteFtp()
            End Get
        End Property
        Friend Const Chaine_Url_Fichier As String = "/Collector/"
        Friend Const Chaine_XmlZip As String = ".xlm"
        Friend Const Chaine_1_3 As String = "\Reception.zip"
        Friend Const Chaine_1_1 As String = "\Reception"
        Friend Const Chaine_Prefixe_Archive As String = "\Reception\"
        Friend Const Chaine__dot_Zip As String = ".csv"
        Friend Const Chaine_1_2 As String = "\Reception.xml"

        ' Titre, messages et questions.
        Friend Const Chaine_Collection As String = "Réception d'une collection"
        Friend Const Chaine_AudaceMessage As String = "Saisissez le code du compte dont la collection doit être reçue."
        Friend Const Changement_Bdd As String = "La collection reçue du serveur va être fusionnée avec la base des timbres. Continuer ?"
        Friend Const Chaine_Make_2 As String = "La collection n'a pas pu être téléchargée depuis le serveur."
        Friend Const Chaine_Download_3 As String = "Le fichier de la collection reçue est introuvable."
        Friend Const Changement_Bdd2 As String = "La collection reçue est lue. Fusionner ses timbres avec la base ?"
        Friend Const Changement_RAZ As String = "Les quantités de la Collection des pays reçus vont être remises à zéro, et leurs Dispoliste et Mancoliste remplacées. Continuer ?"
        Friend Const Cancel_Gen_7_2 As String = "Arrêter la fusion de la collection reçue ?"
        Friend Const Chaine_Reperage_5 As String = "Réception d'une collection"

        ' Année d'un timbre qui n'en a pas.
        Friend Const Chaine_export_0 As String = "0"

        ' Progression : « Timbre 11 sur 120 (France, 1960) », temps écoulé.
        Friend Const Chaine_Export_1_7 As String = "Timbre "
        Friend Const Chaine_Export_of As String = " sur "
        Friend Const Chaine_Export_Au5 As String = " ("
        Friend Const Chaine_Export_AugmentationExport As String = ", "
        Friend Const Chaine_Rib5_9 As String = "Temps écoulé : "
        Friend Const Chaine_Make_13 As String = " min "
        Friend Const Chaine_Export_Secondes_5_16 As String = " s"

        ' Compte rendu de la fusion.
        Friend Const Chaine_ModifyExport As String = "Timbres de la Collection mis à jour ou ajoutés : "
        Friend Const Chaine_Modif_13 As String = vbCrLf & "Timbres ajoutés à la Dispoliste : "
        Friend Const Chaine_Modif_13add As String = vbCrLf & "Timbres ajoutés à la Mancoliste : "
        Friend Const Chaine_1_Pres As String = " timbre marqué comme modifié a été ajouté."
        Friend Const Chaine_Pres_Prod_18 As String = " timbres marqués comme modifiés ont été ajoutés."
        Friend Const Chaine_1_Visu As String = " nouveau timbre a été ajouté."
        Friend Const Chaine_plsr_Vis As String = " nouveaux timbres ont été ajoutés."
        Friend Const Chaine_1_Pres_Fac As String = " timbre n'a pas d'année."
        Friend Const Chaine_plsr_Pres_Fac As String = " timbres n'ont pas d'année."
        Friend Const Chaine_Toute_MP_dmrr As String = " timbre de la Collection n'a pas été importé."
        Friend Const Chaine_Ttes_MP_demr As String = " timbres de la Collection n'ont pas été importés."
        Friend Const Chaine_1_Pres_Alias As String = vbCrLf & "Nouveau pays :" & vbCrLf
        Friend Const Chaine_plsr_Pres_Alias As String = vbCrLf & "Nouveaux pays :" & vbCrLf
        Friend Const Chaine_Export_Missing As String = "La collection reçue est fusionnée avec la base des timbres."

    End Module

End Namespace
