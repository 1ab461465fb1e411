''' <summary>
''' Textes de la licence (Collector.11, Récupération_Date_Limite_Configuration).
''' </summary>
Module Textes_Licence

    ''' <summary>Chaîne vide : valeur d'une saisie annulée.</summary>
    Public Const Nouvelle_Chaine As String = ""
    Public Const LBL_Titre As String = "Licence Collector"
    Public Const Séparateur As String = "-"
    Public Const Clef_par_défaut As String = "CONFIG-INITIALE-0000"
    Public Const Msg_Erreur_Mot_Passe As String = "Cette licence n'est pas valide."
    Public Const MU_Version_Complète As String = "Version complète"
    Public Const LFR As String = "Microsoft Sans Serif"
    Public Const Dernier_Accès_Module As String = "Licence"
    ''' <summary>Clé RC4 du chiffrement de la date limite dans le registre.</summary>
    Public Const Mot_Passe_Cr_Dates As String = "Collector-Dates"
    ''' <summary>Date limite écrite par défaut pour une licence valide : aucune.</summary>
    Public Const C_D_B_L As String = ""

End Module
