''' <summary>
''' Textes de Collector.39 (GenerateHtmlTimbreAnnee : bloc d'un timbre dans le listing d'une année,
''' "\Site Web\listing.txt"). Les chemins commencent par "\", Dossier_Appli n'en ayant pas ; les
''' images sont dans \Images\&lt;pays&gt;\&lt;numéro&gt;.jpg et leurs vignettes mini_&lt;numéro&gt;.jpg à côté.
''' Le listing étant dans "\Site Web", les images s'y lisent par "..".
''' Les membres lus par indice sont des tableaux ; Def_Separateur_guillemet est un texte dont le
''' premier caractère est le guillemet remplacé dans la description et la couleur.
''' </summary>
Public NotInheritable Class modlang

    Private Sub New()
    End Sub

    ' Fichiers et dossiers : vignette (préfixe, extension), dossier du pays (préfixe, séparateur)
    ' et libellé du pays, séparateurs (Windows, échappé pour le script, web), images par défaut.
    Public Shared ReadOnly Def_NomFichierMini As String() = {"mini_", ".jpg"}
    Public Shared ReadOnly Def_Pays As String() = {"\Images\", "\", "Pays : "}
    Public Shared ReadOnly Def_Separateur_Dossier As String() = {"\", "\\", "/"}
    Public Shared ReadOnly Def_NomFichierMini_Inconnu As String() = {"mini_Pas_Image.jpg"}
    Public Const Def_NomFichier_Inconnu As String = "\Images\Pas_Image.jpg"

    ' Image illisible : page ouverte dans le navigateur de l'accueil et message.
    Public Const Def_Collector_Site As String = "about:blank"
    Public Const Def_Collector_Rename As String = "L'image de ce timbre est illisible : l'image par défaut la remplace dans le listing."
    Public Const Def_Collector_Site_Info_Fermer As String = "Image illisible"

    ' Types de tri cherchés dans sTypeSort.
    Public Shared ReadOnly Def_Stamp As String() = {"Timbre"}
    Public Shared ReadOnly Def_Theme As String() = {"Thème"}
    Public Shared ReadOnly Def_Album As String() = {"Album"}

    ' Blocs positionnés : "<div ... left: " & x & "px; top: " & y & ...
    Public Const Def_Div_Position As String = "<div style=""position: absolute; left: "
    Public Const Def_Div_Position_Centre As String = "<div style=""position: absolute; text-align: left; left: "
    Public Const Def_Separateur_Width As String = "px; top: "
    Public Const Def_Div_Width As String = "px;"">"
    Public Const Def_Div_Width_Hauteur As String = "px; width: 12px; text-align: right;"">"
    Public Const Def_Div_Width_Hauteur_Debut As String = "px; width: "
    Public Const Def_Div_Width_Hauteur_fond As String = "px; z-index: -1; background-color: #000000;"">"
    Public Const Def_Div_Width_Hauteur_encadrement As String = "px; border: 1px solid #000000;"">"
    Public Const Def_Div_Fin As String = "</div>"

    ' Image du timbre : source, largeur ou hauteur, couleur du cadre, fin de la balise.
    Public Const Def_Div_Image_Source As String = "<img src="".."
    Public Const Def_Div_Image_Largeur As String = """ width="""
    Public Const Def_Div_Image_Hauteur As String = """ height="""
    Public Const Def_Cadre_Rouge As String = """ style=""border: 1px solid #C00000;"
    Public Const Def_Cadre_noir As String = """ style=""border: 1px solid #000000;"
    Public Const Def_Balise_Fin_Div As String = """ alt="""" />"

    ' Lien du zoom : les valeurs forment un tableau ["image", "pays", "année;numéro",
    ' "description", "couleur", "largeur", "hauteur"] ; la fonction, remontée en tête du script,
    ' écrit un lien qui ouvre l'image dans une fenêtre de cette taille.
    Public Const Def_Div_JavasriptZoomImage As String = "<script type=""text/javascript"">afficherZoom(["""
    Public Const Def_Separateur_Virgule As String = ""","""
    Public Const Def_Separateur_Point_Virgule As String = ";"
    Public Const Def_Separateur_guillemet As String = ""","""
    Public Const Def_Div_JavasriptZoomImage_Fin As String = """]); function afficherZoom(z) { document.write('<a class=""zoom"" href=""#"" title=""' + z[1] + ' ' + z[2] + '"" onclick=""window.open(\'..' + z[0].replace(/\\/g, '/') + '\', \'_blank\', \'width=' + z[5] + ',height=' + z[6] + ',resizable=yes\'); return false;"">+</a>'); }</script>"

    ' Compteurs (neufs, oblitérés), numéro et texte : classe, style, taille de police.
    Public Const Def_Div_Classe As String = "<div class="""
    Public Const Def_Div_TexteImage As String = """ style=""font-size: "
    Public Const Def_Div_Taille As String = "9px; line-height: "
    Public Const Def_Div_TexteImage_Debut As String = "px;"">"
    ''' <summary>Laisse ouvert le bloc de la classe : le premier compteur le ferme.</summary>
    Public Const Def_Div_Classe_Fin As String = vbCrLf
    Public Const Def_Div_Texte_Point As String = "<span id=""n"
    Public Const Def_Div_Font As String = """>"
    Public Const Def_Div_TailleFont_Couleur_Fond As String = "</span><br />"
    Public Const Def_Div_TailleFont12Pts As String = "px; font-size: 12pt;"">"
    Public Const Def_Div_TailleFont8Pts As String = "px; font-size: 8pt;"">"

    ' Fond noir et double cadre : un bloc à la taille de l'image, puis un bloc caché.
    Public Const Def_Div_Largeur As String = "<div style=""width: "
    Public Const Def_Div_Position_Width As String = "px; "
    Public Const Def_Div_Position_Hauteur As String = "height: "
    Public Const Def_Div_TailleFont2 As String = "px; font-size: 2px;""></div></div>"
    Public Const Def_Div_TailleFont8 As String = "px; font-size: 8px;""></div></div>"
    Public Const Def_Div_Left As String = "<div style=""display: none; margin-left: "
    Public Const Def_Div_Top As String = "margin-top: "
    Public Const Def_Div_TailleFont4 As String = "px; font-size: 4px;"">"

    ' Valeur du timbre (FormatCurrency écrit déjà le symbole de la monnaie).
    Public Const Def_Vide As String = ""
    Public Const Def_Devise As String = ""
    Public Const Def_Timbre_Gratuit As String = "Timbre sans valeur"
    Public Const Def_Timbre_Gratuit_Plurel As String = "Timbres sans valeur"
    Public Const Def_Valeur_Timbre As String = "Valeur du timbre : "
    Public Const Def_Valeur_Timbre_Plurel As String = "Valeur des timbres : "
    ' Langue du listing (éléments de AlerteLanguage) et libellés de la valeur dans chacune.
    Public Const Def_Langue_Francais As String = "Français"
    Public Const Def_Langue_Anglais As String = "English"
    Public Const Def_Recherche_Info As String = "Valeur estimée du timbre : "
    Public Const Def_Recherche_Info_Plurel As String = "Valeur estimée des timbres : "
    Public Const Def_Valeur_Timbre_Anglais As String = "Stamp value: "
    Public Const Def_Valeur_Timbre_Plurel_Anglais As String = "Stamps value: "

    ' Nombres d'exemplaires.
    Public Const Def_Timbre_Inconnu As String = "Aucun timbre"
    Public Const Def_Timbre As String = " timbre"
    Public Const Def_Timbre_Pluriel As String = " timbres"
    Public Const Def_Timbre_Obliteres As String = "aucun oblitéré"
    Public Const Def_Timbre_Obliteres_Oblitere As String = " oblitéré"
    Public Const Def_Timbre_Obliteres_Pluriel As String = " oblitérés"
    Public Const Def_Timbre_non_obliteres As String = "aucun neuf"
    Public Const Def_Timbre_non_obliteres_non_obliteres As String = " neuf"
    Public Const Def_Timbre_non_obliteres_pluriel As String = " neufs"

    ' Texte du timbre : pays, année, numéro, description, couleur, cotes, nombre et valeur,
    ' détail neufs / oblitérés, album, page, impression, dentelure et observation.
    Public Const Def_Annee As String = " - Année : "
    Public Const Def_Numero As String = " - N° "
    Public Const Def_Couronne As String = "<br />"
    Public Const Def_Balise_Fin_FontSize As String = "</span>Cotes neuf et oblitéré : "
    Public Const Def_Valeur As String = "<br />Nombre : "
    Public Const Def_Pays_Cote As String = "Détail : "
    Public Const Def_Cote_NON_obliteres As String = ", "
    Public Const Def_Cote_Obliteres As String = "<br />"
    Public Const Def_Pays_Cote_Fin_Font As String = "Album : "
    Public Const Def_Pays_Cote_Page As String = " - Page : "
    Public Const Def_Pays_Cote_Impression As String = "<br />Impression : "
    Public Const Def_Pays_Cote_Dentelure As String = " - Dentelure : "
    Public Const Def_Pays_Cote_Observation As String = "<br />Observation : "

End Class
