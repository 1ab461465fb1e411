''' <summary>
''' Textes de Collector.13 (onglets Recherches, Albums, Bases de données et Budget), par clé comme un
''' ResourceManager : la valeur « aucun choix » (celle que prennent Choix_Pays et Choix_Lot, comme
''' Base64.lf dans Collector.12), l'adresse des aperçus vides, le compte des pays trouvés, les
''' requêtes des listes déroulantes et des types d'albums, l'emplacement du serveur FTP. Une clé
''' inconnue rend Nothing, comme ResourceManager.GetString.
''' </summary>
Public NotInheritable Class DicoRM

    Private Sub New()
    End Sub

    Public Shared Function GetString(ByVal Clé As String) As String
        Select Case Clé
            Case "Choix" : Return ""
            Case "Adresse_Navigation" : Return "about:blank"
            Case "_pays_trouvé" : Return " pays trouvé"
            Case "_pays_trouvé_p" : Return " pays trouvés"
            Case "Aucun_Pays_Trouvé" : Return "Aucun pays trouvé"
            Case "SQL_Types_Albums" : Return "SELECT DISTINCT Type_Album FROM Albums ORDER BY Type_Album"
            Case "Albums_Dim" : Return "Dimensions"
            Case "Albums_Pager" : Return "Pages"
            Case "SQL_Catégories_Âge" : Return "SELECT DISTINCT Activite FROM Activites ORDER BY Activite"
            Case "SQL_Catégories_Lots" : Return "SELECT DISTINCT Produit FROM Activites ORDER BY Produit"
            Case "FTP_Loc" : Return "Local"
        End Select
        Return Nothing
    End Function

End Class
