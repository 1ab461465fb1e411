''' <summary>
''' Textes de MiseEnPage.8, par clé : répartition des éléments dans le cadre de l'album,
''' sélection de l'élément cliqué dans la page HTML, aperçu de la police, cases d'alignement, et
''' téléchargement d'un fichier du site (PPWebFunction).
''' </summary>
Public NotInheritable Class Lng

    Private Sub New()
    End Sub

    Public Shared Function L(ByVal Cle As String) As String
        Select Case Cle
            ' Chaîne vide : effacement, remplacement par rien.
            Case "Sync" : Return ""
            ' Séparateur des deux coordonnées (« 12-34 ») et coordonnée par défaut.
            Case "TAuteur" : Return "-"
            Case "Limp" : Return "10"
            ' Cases d'alignement et taille du texte.
            Case "Gauche" : Return "Texte aligné à gauche"
            Case "Droite" : Return "Texte aligné à droite"
            Case "Centre" : Return "Texte centré"
            Case "Taille" : Return "Taille du texte : "
            ' Page HTML de l'album : page vide, élément qui garde l'élément cliqué, son attribut.
            Case "UrlVide" : Return "about:blank"
            Case "IdElement" : Return "ElementChoisi"
            Case "AttrId" : Return "value"
            ' Aperçu : guillemet du nom de la police, unité de la taille.
            Case "Guillemet" : Return """"
            Case "Pt" : Return "pt"
            ' Propriété lue sur la case cochée et noms des trois cases d'alignement.
            Case "NomProp" : Return "Name"
            Case "AlignG" : Return "cbGauche"
            Case "AlignC" : Return "cbCentre"
            Case "AlignD" : Return "cbDroite"
            ' Téléchargement (PPWebFunction).
            Case "SousRep" : Return "\Telechargements"
            Case "zip" : Return "zip"
            Case "LPhotoE" : Return "Ce fichier existe déjà. Voulez-vous le remplacer ?"
            Case "NPhotoE" : Return "Fichier existant"
            Case "TPhotoE" : Return "Le fichier existant a été gardé."
            Case "TExiste" : Return "Téléchargement interrompu"
            Case "Tdl" : Return "Téléchargement refusé par le serveur"
            Case "ErrInternetSlug" : Return "Aucune connexion à Internet n'est disponible."
            Case "TitreErr" : Return "Connexion"
            Case "Slsh" : Return "/"
            ' Réponse du serveur FTP à un identifiant ou un mot de passe refusé.
            Case "BadP" : Return "(530)"
            Case "ErrServ1" : Return "Le serveur a refusé l'identifiant ou le mot de passe."
            Case "Err2" : Return "Le téléchargement a échoué ; le fichier incomplet a été supprimé."
            Case "PhilaTitre" : Return "Collector"
            Case Else : Return ""
        End Select
    End Function

End Class
