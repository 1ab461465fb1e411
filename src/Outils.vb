Namespace Global.Outils

    ''' <summary>
    ''' Paramètres lus par les initialiseurs de champs de Collector (COLLECTOR.2.vb), avant
    ''' InitializeComponent : aucune de ces fonctions ne doit lever d'exception.
    ''' </summary>
    Public NotInheritable Class Parametres

        Private Sub New()
        End Sub

        ''' <summary>Adresse du serveur FTP de partage et de mises à jour (réglage SiteFtp), sans "/" final.</summary>
        Public Shared Function GetSiteFtp() As String
            Return Global.Collector.My.Settings.SiteFtp
        End Function

        ''' <summary>Dossier du serveur FTP de partage et de mises à jour (réglage DossierFtp).</summary>
        Public Shared Function GetDossierFtp() As String
            Return Global.Collector.My.Settings.DossierFtp
        End Function

        ''' <summary>Base de données, relative au dossier du programme (réglage NomBdd).</summary>
        Public Shared Function GetNomBdd() As String
            Return Global.Collector.My.Settings.NomBdd
        End Function

        ''' <summary>Fichier de configuration des classeurs, relatif au dossier du programme (réglage NomFichier).</summary>
        Public Shared Function GetNomFichier() As String
            Return Global.Collector.My.Settings.NomFichier
        End Function

        ' Les paramètres initiaux et A à E n'ont aucun réglage : aucun code ne lit les champs qu'ils remplissent.
        Public Shared Function GetParamInitial1() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamInitial2() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamInitial3() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamA() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamB() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamC() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamD() As Object
            Return Nothing
        End Function

        Public Shared Function GetParamE() As Object
            Return Nothing
        End Function

    End Class

End Namespace
