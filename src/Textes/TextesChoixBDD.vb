''' <summary>
''' Textes de Collector.23 (listes de choix de la table tblChoixBDD), appelés sans préfixe : la
''' recherche d'une ligne par référence, critère, valeur et élément, chacun en paramètre « ? », le
''' milieu de l'INSERT (après le critère, qui nomme la colonne : l'élément ajouté, une clé
''' numérique, suit un SELECT en paramètre lui aussi, qui termine l'instruction) et la chaîne de
''' connexion qui rouvre la base.
''' </summary>
Public Module TextesChoixBDD

    Public Const Requete_Simple1 As String = "SELECT * FROM tblChoixBDD WHERE Reference = ?"
    Public Const Requete_Simple2 As String = " AND Critere = ?"
    Public Const Requete_Simple3 As String = " AND Valeur = ?"
    Public Const Requete_Simple4 As String = " AND Item = ?"
    Public Const Requete_Insert2 As String = ") SELECT ?"

    Public ReadOnly Property Connexion_BDD1 As String
        Get
            Return Base64.Get1S3
        End Get
    End Property

End Module
