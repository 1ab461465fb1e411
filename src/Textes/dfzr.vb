''' <summary>
''' Textes de Collector.21 (lecture d'une recherche dans la grille, choix d'un pays ou d'un lot
''' de l'album) : chaîne vide, dossier des images (avec le "\" de tête, Dossier_Appli n'en ayant
''' pas), séparateur, extension des images et page des navigateurs de l'album.
''' </summary>
Module Textes_dfzr

    Public Const dfzr As String = ""
    Public Const dfzr_Images As String = "\Images\"
    Public Const dfzr_slash As String = "\"
    Public Const dfzr_suffixeImageCodifiee As String = ".jpg"
    ' Page vide des navigateurs de l'album, comme DicoRM "Adresse_Navigation" (Collector.13).
    Public Const dfzr_SiteInternet As String = "about:blank"

End Module
