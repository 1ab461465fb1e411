Namespace My

    ' My.Resources est le module Resources (My/Resources.Designer.vb) : un espace de noms
    ' My.Resources entrerait en conflit avec lui (BC30179). Cette partie du module, dans son propre
    ' fichier, n'y ajoute que la classe Resource1 ; le fichier généré reste tel quel.
    Partial Friend Module Resources

        ''' <summary>
        ''' Textes de Collector.70 : envoi FTP (progression, fin d'envoi), dossier FTP dans le
        ''' registre, message par défaut, RC4 de la date de licence et impression HTML de la grille
        ''' de recherche (GenerateHtmlChercher).
        ''' </summary>
        Friend NotInheritable Class Resource1

            Private Sub New()
            End Sub

            ' Chaîne vide (valeur initiale, cellule DBNull).
            Friend Const String171 As String = ""

            ' Envoi FTP.
            Friend Const String555 As String = " Ko"
            Friend Const String640 As String = "Une erreur est survenue pendant l'envoi du fichier sur le serveur FTP."
            Friend Const String535 As String = "Envoi FTP"
            Friend Const TitreErreurEnvoi As String = "Erreur d'envoi"
            Friend Const DebutMessageEnvoi As String = "Le fichier a bien été envoyé sur le serveur FTP : "
            Friend Const String785 As String = "."
            Friend Const TitreEnvoiTermine As String = "Envoi terminé"
            ' Texte d'état « envoi terminé » : Collector.65 attend ce même texte (d_char36893).
            Friend Const String100 As String = "Transfert terminé"

            ' Dossier FTP : noms des valeurs du registre (Collector.64 : Language.Item(120) et (121)),
            ' dossier par défaut et suffixe du dossier à créer (Language.Item(124)).
            Friend Const String780 As String = "Chemin_FTP"
            Friend Const String822 As String = "Dossier_FTP"
            Friend Const ValeurDefautCreerDossier As String = "Nouveau dossier"
            Friend Const String649 As String = "/Nouveau dossier"

            ' Objet et texte par défaut du message.
            Friend Const String382 As String = "Objet du message"
            Friend Const String892 As String = "Texte du message"

            ' RC4 : zéro de tête d'un octet hexadécimal, chiffres hexadécimaux.
            Friend Const String46 As String = "0"
            Friend Const String130 As String = "0123456789ABCDEF"

            ' GenerateHtmlChercher : fichier écrit dans Dossier_Appli (sans "\" final).
            Friend Const String141 As String = "\fiche_presentation_recherche.htm"
            Friend Const String779 As String = "<!doctype html>"
            Friend Const String442 As String = "<html><head><meta charset=""utf-8""><title>Recherche</title></head><body><div class=""titre"">"
            ' Titre : "&" échappé, coupé à la tabulation comme dans les autres exports du résumé
            ' (Collector.55 et 61) ; une ligne par partie après le titre, la première commence par le
            ' nombre de timbres.
            Friend Const String882 As String = "&"
            Friend Const String866 As String = "&amp;"
            Friend Const String602 As String = vbTab
            Friend Const String617 As String = "<br>"
            Friend Const String635 As String = "<h2>"
            Friend Const String625 As String = " timbre(s)</h2>"
            Friend Const String484 As String = "</div>"
            ' Tableau : largeur en pixels, lignes, en-têtes et cellules.
            Friend Const String438 As String = "<table border=""1"" cellspacing=""0"" style=""border-collapse: collapse; width: "
            Friend Const String788 As String = "px;"">"
            Friend Const LigneTableauDebut As String = "<tr>"
            Friend Const String448 As String = "</tr>"
            Friend Const String43 As String = "px;"
            Friend Const EnteteColonneDebut As String = "<th style=""width: "
            Friend Const String501 As String = """"
            ' Colonnes 5 et suivantes (cotes, prix, nombres) alignées à droite.
            Friend Const String137 As String = " align=""right"""
            Friend Const String530 As String = ">"
            Friend Const String96 As String = "_"
            Friend Const String520 As String = " "
            Friend Const String397 As String = "<br>"
            Friend Const String573 As String = "</th>"
            Friend Const String47 As String = "<td style=""width: "
            Friend Const String128 As String = " vertical-align: top;"""
            Friend Const String6 As String = ">"
            Friend Const String493 As String = "</td>"
            Friend Const String398 As String = "</table></body></html>"

        End Class

    End Module

End Namespace
