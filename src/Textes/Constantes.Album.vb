''' <summary>
''' Textes de Collector.35 (GenerateHtmlPage : page de l'album virtuel). Constantes est une classe
''' partielle (voir Constantes.MiseEnPage.vb) ; cette partie porte les membres de Collector.35,
''' la chaîne de connexion étant Connexion_Timbres.
''' La page est un HTML à positions absolues en pixels (mm × dCoeff) : entête et script du zoom,
''' feuille de style, corps (filigrane, grille ou fond blanc), numéro de page, cadre extérieur,
''' titre, puis un bloc par timbre (Collector.38) et la fin de page, avec l'ancre "bas" que
''' GifComplement (#bas) vise.
''' </summary>
Partial Public NotInheritable Class Constantes

    ' Texte vide, sauts de ligne de l'observation et leur forme HTML.
    Public Const TexteVide As String = ""
    Public Const OccurenceRechercheRetourLigne1 As String = vbCrLf
    Public Const OccurenceRechercheRetourLigne2 As String = vbCrLf
    Public Const OccurenceRemplacementRetourLigne2 As String = "<br />"

    ''' <summary>Valeur d'un cadre, d'un type ou d'une position absents : se convertit en Integer et
    ''' en Double, et une position négative cache le timbre.</summary>
    Public Const AttributCadreVide As String = "-1"
    ''' <summary>Séparateur des positions "x-y" et des tailles "l-h" (en mm).</summary>
    Public Const Tiret As String = "-"

    ''' <summary>Fichier de la page (Dossier_Appli n'a pas de "\" final).</summary>
    Public Const FichierHtml As String = "\Album.htm"

    ' Séparateurs décimaux : celui de la culture (virgule) et celui du script (point).
    Public Const SeparateurDecimalLocal As String = ","
    Public Const SeparateurDecimalHtml As String = "."

    ' Images d'état du filigrane : \Images\Filigrane.gif (orange), Filigrane_vert.gif et
    ' Filigrane_rouge.gif ; une seule est installée (Collector.68).
    Public Const DossierImage As String = "\Images\"
    Public Const NomImageEtat As String = "Filigrane"
    Public Const ExtensionGif As String = ".gif"
    Public Const SuffixeImageVert As String = "_vert.gif"
    Public Const SuffixeImageRouge As String = "_rouge.gif"

    ' Début et fin de la page.
    Public Const EntetePage As String = "<html>"
    Public Const Html_HBAL_HEAD_BBAL As String = "<head>"
    Public Const EnteteHtml1 As String = "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />"
    Public Const Html_48 As String = "</head>"
    ''' <summary>Entre l'entête et le corps : un saut de ligne.</summary>
    Public Const Html_HBAL_HTML_BBAL As String = vbCrLf
    Public Const FinPage As String = "<a name=""bas""></a></div></div></body></html>"

    ' Script du zoom (bZoom) : zoomer(id) agrandit un timbre, zoomerTexte(id) un texte, dezoomer()
    ' rend sa taille à l'élément agrandi ; le facteur est 10 / TrackBar1.Value.
    Public Const html_Script_Zoom1 As String = "<script type=""text/javascript"">"
    Public Const html_Script_Zoom2 As String = "var zoomActif = null;"
    Public Const html_Script_Zoom3 As String = "var zoomLargeur = 0, zoomHauteur = 0;"
    Public Const html_Script_Zoom4 As String = "var facteur = 1;"
    Public Const html_Script_Zoom5 As String = "</script>"
    Public Const html_Script_Zoom7 As String = "<script type=""text/javascript"">"
    Public Const html_Script_Zoom8 As String = "function zoomer(id) {"
    Public Const html_Script_Zoom9 As String = "dezoomer();"
    Public Const html_Script_Zoom10 As String = "var el = document.getElementById(id);"
    Public Const html_Script_Zoom11 As String = "facteur = "
    Public Const html_Script_Zoom13 As String = "parseFloat('"
    Public Const html_Script_Zoom14 As String = "');"
    Public Const html_Script_Zoom15 As String = "if (el == null) return;"
    Public Const html_Script_Zoom16 As String = "zoomActif = el;"
    Public Const html_Script_Zoom17 As String = "zoomLargeur = el.offsetWidth;"
    Public Const html_Script_Zoom18 As String = "zoomHauteur = el.offsetHeight;"
    Public Const html_Script_Zoom19 As String = "el.style.width = Math.round(zoomLargeur * facteur) + 'px';"
    Public Const html_Script_Zoom20 As String = "el.style.height = Math.round(zoomHauteur * facteur) + 'px';"
    Public Const html_Script_Zoom21 As String = "el.style.zIndex = 100;"
    Public Const html_Script_Zoom22 As String = "}"
    Public Const html_Script_Zoom23 As String = "function dezoomer() {"
    Public Const html_Script_Zoom24 As String = "if (zoomActif != null) {"
    Public Const html_Script_Zoom25 As String = "zoomActif.style.width = zoomLargeur + 'px';"
    Public Const html_Script_Zoom26 As String = "zoomActif.style.height = zoomHauteur + 'px';"
    Public Const html_Script_Zoom27 As String = "zoomActif.style.zIndex = 1;"
    Public Const html_Script_Zoom28 As String = "zoomActif.style.zoom = 1; zoomActif = null; }"
    Public Const html_Script_Zoom30 As String = "} function zoomerTexte(id) { dezoomer(); var el = document.getElementById(id); if (el == null) return;"
    Public Const html_Script_Zoom34 As String = "el.style.zoom = facteur;"
    Public Const html_Script_Zoom35 As String = "el.style.zIndex = 100;"
    Public Const html_Script_Zoom36 As String = "}"
    Public Const html_Script_Zoom38 As String = "Math.max(facteur, 1);"
    Public Const html_Script_Zoom39 As String = "</script>"
    Public Const html_Script_Zoom40 As String = "<style type=""text/css"">"
    Public Const html_Script_Zoom41 As String = "body { margin: 0px; padding: 0px; background-color: #FFFFFF; }"

    ' Feuille de style sans zoom ; Html_47 ferme le style dans les deux cas.
    Public Const Html_2 As String = "<style type=""text/css"">"
    Public Const Html_3 As String = "body {"
    Public Const Html_4 As String = "margin: 0px;"
    Public Const Html_5 As String = "padding: 0px;"
    Public Const Html_6 As String = "background-color: #FFFFFF;"
    Public Const Html_7 As String = "font-family: Arial, Helvetica, sans-serif;"
    Public Const Html_8 As String = "font-size: 10px;"
    Public Const Html_9 As String = "color: #000000;"
    Public Const Html_10 As String = "overflow: auto; }"
    Public Const Html_11 As String = "img {"
    Public Const Html_11_1 As String = "border: 0px;"
    Public Const Html_11_2 As String = "margin: 0px;"
    Public Const Html_11_3 As String = "padding: 0px;"
    Public Const Html_12 As String = "vertical-align: top;"
    Public Const Html_13 As String = "-ms-interpolation-mode: bicubic;"
    Public Const Html_14 As String = "display: inline;"
    Public Const Html_15 As String = "}"
    Public Const Html_16 As String = "div {"
    Public Const Html_17 As String = "margin: 0px 0px 0px 0px;"
    Public Const Html_18 As String = "padding: 0px 0px 0px 0px;"
    Public Const Html_19 As String = "border-width: 0px;"
    Public Const Html_20 As String = "overflow: visible;"
    Public Const Html_21 As String = "line-height: normal;"
    Public Const Html_22 As String = "font-style: normal;"
    Public Const Html_23 As String = "font-weight: normal;"
    Public Const Html_24 As String = "text-decoration: none;"
    Public Const Html_25 As String = "text-align: left;"
    Public Const Html_26 As String = "a {"
    Public Const Html_27 As String = "color: #000080;"
    Public Const Html_28 As String = "border: 0px none;"
    Public Const Html_29 As String = "cursor: pointer;"
    Public Const Html_30 As String = "outline: none; }"
    Public Const Html_31 As String = "div.cadre {"
    Public Const Html_32 As String = "z-index: 1;"
    Public Const Html_33 As String = "position: absolute;"
    Public Const Html_34 As String = "border: 1px solid #000000; }"
    Public Const Html_35 As String = "div.fond {"
    Public Const Html_36 As String = "z-index: -1;"
    Public Const Html_37 As String = "background-color: #000000;"
    Public Const Html_38 As String = "overflow: hidden; }"
    Public Const Html_39 As String = "div.numero {"
    Public Const Html_40 As String = "text-align: center;"
    Public Const Html_41 As String = "font-size: 9px;"
    Public Const Html_42 As String = "white-space: nowrap; }"
    Public Const Html_43 As String = "div.texte {"
    Public Const Html_44 As String = "white-space: normal;"
    Public Const Html_45 As String = "word-wrap: break-word;"
    Public Const Html_46 As String = "line-height: 1.1;"
    Public Const Html_46_1 As String = "overflow: visible; }"
    Public Const Html_46_2 As String = "@media print {"
    Public Const Html_46_3 As String = "a.zoom { display: none; }"
    Public Const Html_46_4 As String = "body { margin: 0px; } }"
    Public Const Html_47 As String = "</style>"

    ' Ouverture du corps : simple, filigrane (orange, vert ou rouge) ou grille (\Images\Grille.gif).
    Public Const Html_HBAL_BODY_BBAL As String = "<body>"
    Public Const html_Filigrane_Image_Orange As String = "<body style=""background-image: url('Images/Filigrane.gif'); background-repeat: no-repeat; background-position: center center;"">"
    Public Const html_Filigrane_Image_Vert As String = "<body style=""background-image: url('Images/Filigrane_vert.gif'); background-repeat: no-repeat; background-position: center center;"">"
    Public Const html_Filigrane_Image_Rouge As String = "<body style=""background-image: url('Images/Filigrane_rouge.gif'); background-repeat: no-repeat; background-position: center center;"">"
    Public Const html_Grille As String = "<body style=""background-image: url('Images/Grille.gif'); background-repeat: repeat;"">"
    ' Les deux blocs de la page, fermés par FinPage.
    Public Const html_Div As String = "<div style=""position: absolute; left: 0px; top: 0px;"">"
    Public Const Html_HBAL_DIV_BBAL As String = "<div>"

    ' Blocs positionnés : "<div ... left: " & x & "px; top: " & y & ...
    Public Const Accoladeouverte As String = "<div style=""position: absolute; left: "
    Public Const Accoladeouverte2 As String = "<div class=""valeurs"" style=""position: absolute; left: "
    Public Const DivPositionLeft As String = "px; top: "
    Public Const DivPositionTop As String = "px; width: "

    ' Numéro de page (à droite sous le cadre) et mention de l'album (à gauche) : police
    ' FontSelection, couleur, taille en px.
    Public Const html_Bib_Timbre_Page1 As String = "px; width: 100px; text-align: right;""><font face="""
    Public Const html_Bib_Timbre_Page2 As String = " color="
    Public Const html_Bib_Timbre_Page3 As String = "#000000"" style=""font-size: "
    Public Const html_Bib_Timbre_Page4 As String = "px;"
    Public Const html_Bib_Timbre_Page5 As String = ">"
    Public Const html_Bib_Timbre_Page6 As String = "</font></div>"
    Public Const html_Bib_Timbre_Page7 As String = "px;""><font face="""
    Public Const html_Bib_Timbre_Page8 As String = "Album Collector"
    Public Const html_Bib_Timbre_Page9 As String = "</font></div>"
    Public Const html_BibPage_Carte2 As String = "px; font-size: 1px;"">&nbsp;</div>"

    ' Cadre extérieur : bords haut et bas (largeur), gauche et droit (hauteur), d'un pixel.
    Public Const html_Bord_Page2 As String = "<div style=""position: absolute; left: "
    Public Const html_Bord_Page3 As String = "px; width: "
    Public Const html_Bord_Page4 As String = "px; height: 1px; font-size: 1px; overflow: hidden; background-color: #000000;""><span style=""display: block; width: "
    Public Const html_Bord_Page5 As String = "px;""></span></div>"
    Public Const html_Bord_Page6 As String = "px; width: 1px; height: "
    Public Const html_Bord_Page7 As String = "px; font-size: 1px; overflow: hidden; background-color: #000000;""><span style=""display: block; height: "
    Public Const html_Bord_Page8 As String = "px;""></span></div>"

    ' Titre : bande blanche qui coupe le cadre, puis le nom du pays ou du lot centré.
    Public Const html_Titre1 As String = "px; text-align: center;""><div style=""margin: 0px auto; width: "
    Public Const html_Titre2 As String = "px; height: "
    Public Const html_Titre3 As String = "px; background-color: #FFFFFF;""></div></div>"
    Public Const html_TitreMD1 As String = "px; width: "
    Public Const html_TitreMD2 As String = "px; text-align: center;""><font face="""
    Public Const html_TitreMD4 As String = "><b>"
    Public Const html_TitreMD5 As String = "</b></font></div>"

End Class
