Namespace Chaines

    ''' <summary>
    ''' Textes de Collector.45 : titre de la recherche (le même travail que Collector.62),
    ''' installation d'une mise à jour téléchargée du serveur FTP (fichier de lots, base, archive
    ''' d'images, programme d'installation, document) et aide de la ligne d'état. Le journal des
    ''' versions et ses séparateurs sont ceux de Collector.59 (Lang).
    ''' </summary>
    Public NotInheritable Class Textes

        Private Sub New()
        End Sub

        ''' <summary>Chaîne vide (valeur effacée, fin de fichier).</summary>
        Public Shared Function Texte_01() As String
            Return ""
        End Function

        ''' <summary>Point de départ de la recherche de la plus grande année choisie.</summary>
        Public Shared Function Texte_02() As String
            Return ""
        End Function

        ''' <summary>Intervalle d'années : « première à dernière ».</summary>
        Public Shared Function Texte_03() As String
            Return " à "
        End Function

        ' Titre : " " + pays, lot ou dessinateur + " - " + années + " - " + type de recherche +
        ' dossier des téléchargements.
        Public Shared Function Texte_04() As String
            Return " "
        End Function

        Public Shared Function Texte_05() As String
            Return " - "
        End Function

        Public Shared Function Texte_06() As String
            Return ""
        End Function

        Public Shared Function Texte_07() As String
            Return ""
        End Function

        Public Shared Function Texte_08() As String
            Return " - Téléchargements : "
        End Function

        ''' <summary>Dossier des téléchargements, sous le dossier du programme.</summary>
        Public Shared Function Texte_09() As String
            Return "\Telechargements\"
        End Function

        ' Mode hors connexion : message et titre.
        Public Shared Function Texte_10() As String
            Return "Le mode hors connexion est coché : les mises à jour ne peuvent pas être installées."
        End Function

        Public Shared Function Texte_11() As String
            Return "Installation d'une mise à jour"
        End Function

        ''' <summary>État du transfert au départ (DLEncours).</summary>
        Public Shared Function Texte_12() As String
            Return "Téléchargement demandé"
        End Function

        ''' <summary>Avancement pendant le téléchargement.</summary>
        Public Shared Function Texte_13() As String
            Return "Téléchargement en cours..."
        End Function

        ''' <summary>
        ''' Séparateur de la taille et de son unité (colonne 11, « 123456;o ») et du pays et de
        ''' sa version dans le journal : Lang.fich1code.
        ''' </summary>
        Public Shared Function Texte_14() As String
            Return Lang.fich1code
        End Function

        ''' <summary>
        ''' Texte de fin de téléchargement : celui qu'écrit FtpClient_DownloadFileCompleted
        ''' (Collector.63) dans lblnb1ma, un texte caché gardé tel quel ; l'attente de
        ''' Install_corrigerUrls, sur lblnb1ma, finit quand ils sont égaux.
        ''' </summary>
        Public Shared Function Texte_15() As String
            Return "245973"
        End Function

        ' Marques des noms de fichiers : fichier de lots, base complète.
        Public Shared Function Texte_16() As String
            Return ".lot"
        End Function

        Public Shared Function Texte_17() As String
            Return ".bdd"
        End Function

        ''' <summary>Transfert interrompu : le texte que PPWebFunction met dans DLEncours.</summary>
        Public Shared Function Texte_18() As String
            Return Lng.L("TExiste")
        End Function

        Public Shared Function Texte_19() As String
            Return "Les versions des lots installés sont enregistrées."
        End Function

        ' Journal des versions : Dossier_Appli & Texte_20 & n° de collection & Texte_21.
        Public Shared Function Texte_20() As String
            Return Lang.outf1
        End Function

        Public Shared Function Texte_21() As String
            Return Lang.outf2
        End Function

        ''' <summary>Fin d'une ligne d'un nouveau journal : séparateur et version 0.</summary>
        Public Shared Function Texte_22() As String
            Return Lang.fich1code & "0"
        End Function

        ' Colonne 9 : ", " devient ",", puis coupure sur "," (Lang.Sp5).
        Public Shared Function Texte_23() As String
            Return ", "
        End Function

        Public Shared Function Texte_24() As String
            Return Lang.Sp5
        End Function

        Public Shared Function Texte_25() As String
            Return Lang.Sp5
        End Function

        Public Shared Function Texte_26() As String
            Return "Le téléchargement a été interrompu : rien n'a été installé."
        End Function

        ''' <summary>État de la ligne installée (colonne 10).</summary>
        Public Shared Function Texte_27() As String
            Return "Installé"
        End Function

        ' Nombre de mises à jour restant à installer (ceux de Collector.59).
        Public Shared Function Texte_28() As String
            Return Lang.OCSUsecteur
        End Function

        Public Shared Function Texte_29() As String
            Return Lang.OCSsecteur
        End Function

        Public Shared Function Texte_30() As String
            Return Lang.NTBsecteur
        End Function

        Public Shared Function Texte_31() As String
            Return "La base téléchargée est installée."
        End Function

        ''' <summary>Marque d'une archive d'images.</summary>
        Public Shared Function Texte_32() As String
            Return ".zip"
        End Function

        ' Dossier des images d'un pays : Dossier_Appli & Texte_33 & pays & Texte_34.
        Public Shared Function Texte_33() As String
            Return "\Images\"
        End Function

        Public Shared Function Texte_34() As String
            Return ""
        End Function

        ' Compte rendu de l'archive d'images.
        Public Shared Function Texte_35() As String
            Return " images installées sur "
        End Function

        Public Shared Function Texte_36() As String
            Return " dans "
        End Function

        Public Shared Function Texte_37() As String
            Return "\Images"
        End Function

        Public Shared Function Texte_38() As String
            Return "Aucune nouvelle image : les images sont déjà dans "
        End Function

        Public Shared Function Texte_39() As String
            Return "\Images"
        End Function

        ' Programme d'installation : marque du nom, titre, extension lancée.
        Public Shared Function Texte_40() As String
            Return "Setup"
        End Function

        Public Shared Function Texte_41() As String
            Return "Mise à jour du programme"
        End Function

        Public Shared Function Texte_42() As String
            Return ".exe"
        End Function

        ' Document : marque, page de départ du navigateur.
        Public Shared Function Texte_43() As String
            Return ".htm"
        End Function

        Public Shared Function Texte_44() As String
            Return "about:blank"
        End Function

        ' Notice : marque du nom et message.
        Public Shared Function Texte_45() As String
            Return "Notice"
        End Function

        Public Shared Function Texte_46() As String
            Return "La notice est enregistrée dans "
        End Function

        Public Shared Function Texte_47() As String
            Return "\Telechargements."
        End Function

        Public Shared Function Texte_48() As String
            Return "Afficher le document téléchargé ?"
        End Function

        Public Shared Function Texte_49() As String
            Return "Document"
        End Function

        ''' <summary>Adresse d'un fichier local.</summary>
        Public Shared Function Texte_50() As String
            Return "file:///"
        End Function

        ''' <summary>Méthode appelée par CallByName sur le nom du fichier.</summary>
        Public Shared Function Texte_51() As String
            Return "Replace"
        End Function

        Public Shared Function Texte_52() As String
            Return "Le téléchargement de la mise à jour a échoué."
        End Function

        ' Aide de la ligne d'état : marque attendue dans Lab_Statut, message sinon.
        Public Shared Function Texte_53() As String
            Return "Aide"
        End Function

        Public Shared Function Texte_54() As String
            Return "L'aide de la ligne d'état est désactivée."
        End Function

        ''' <summary>Marque d'accès rapide ôtée des infobulles.</summary>
        Public Shared Function Texte_55() As String
            Return "&"
        End Function

    End Class

End Namespace
