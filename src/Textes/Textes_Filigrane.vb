''' <summary>
''' Textes de Collector.68 : pose de l'image du filigrane des pages de l'album. Les trois variantes
''' sont les fichiers que GenerateHtmlPage (Collector.35) cherche, dans cet ordre : orange
''' (\Images\Filigrane.gif), vert (Filigrane_vert.gif), rouge (Filigrane_rouge.gif) ; une seule doit
''' exister. Les noms viennent de Constantes (Textes/Constantes.Album.vb).
''' </summary>
Module Textes_Filigrane

    ' Dossier des images d'état, sous Dossier_Appli.
    Public Const RepScript As String = Constantes.DossierImage
    ' Nom proposé par la boîte de choix ; sans autre correspondance, l'image choisie devient la
    ' variante orange.
    Public Const FIScriptCfrg As String = Constantes.NomImageEtat & Constantes.ExtensionGif
    Public Const CfgFichierScript As String = "Images GIF (*.gif)|*.gif"
    Public Const TitreComEchange As String = "Choisir l'image du filigrane"
    ' Aide du bouton de choix du filigrane.
    Public Const TitreConsultScript As String = "Choisir l'image du filigrane des pages (orange, vert ou rouge)"

    ' Une des images déjà posées (chemin mis en minuscules) : rien à copier.
    Public ReadOnly CfgCollectorScript As String = (Constantes.DossierImage.Replace("\"c, IO.Path.DirectorySeparatorChar) & Constantes.NomImageEtat).ToLower()

    ' Les trois variantes : nom cherché dans le chemin choisi et nom de la copie.
    Public Const CfgImportScript As String = Constantes.NomImageEtat & Constantes.ExtensionGif
    Public Const CfgExportScript As String = Constantes.NomImageEtat & Constantes.SuffixeImageVert
    Public ReadOnly CfgTobeCalledScripts As String = (Constantes.NomImageEtat & Constantes.SuffixeImageRouge).ToLower()
    Public Const CfgCalledScripts As String = Constantes.NomImageEtat & Constantes.SuffixeImageRouge

    ' Les deux autres variantes, effacées après la copie : orange, vert, rouge.
    Public Const FODataScriptFormat As String = CfgImportScript
    Public Const FIDataTobeCalled As String = CfgExportScript
    Public Const FIScriptFormatHTML As String = CfgCalledScripts

End Module
