''' <summary>
''' Textes de Collector.65 (envoi de la collection au serveur FTP) : la liste de la collection est
''' un fichier XML (nommé code.csv, puis compressé en code.xlm) avec un élément Timbre par pays,
''' année et numéro, dont les balises portent les champs des trois listes (Collection, Dispoliste
''' où Lot = 'T.N', Mancoliste où Lot = 'T.P') ; requêtes sur la table Timbres, dossiers (sous le
''' dossier du programme, d'où le "\" de tête), photos des timbres (\Images\pays\numéro.jpg et la
''' miniature _m.jpg), messages et textes de la progression.
''' </summary>
Module Textes_Envoi

    ' Messages et titre.
    Public Const d_char39 As String = "Envoi de la collection"
    Public Const d_char56 As String = "Saisissez le code de votre compte : il nomme le fichier envoyé au serveur."
    Public Const d_char57 As String = "La base ne contient aucun timbre à envoyer."
    Public Const d_char47056 As String = "Aucun timbre à envoyer pour « "
    Public Const d_char47058 As String = " »."
    Public Const d_char48030 As String = "Arrêter la préparation de la liste ?"
    Public Const d_char48032 As String = "Envoi de la collection"
    Public Const d_char126773 As String = "Arrêter la préparation des photos ?"
    Public Const d_char126774 As String = "Envoi des photos"

    ' Fichiers : la liste (Dossier_Appli & d_char2 & code & ".csv"), la base de son entrée dans
    ' l'archive, le dossier de préparation des photos et le dossier distant (sous Site_ftp).
    ' Les photos réduites sont écrites par GDI+ (Bitmap.Save), qui ne passe pas par MONO_IOMAP :
    ' le dossier de préparation et ses sous-dossiers prennent le séparateur du système ("\" sous
    ' Windows).
    Public Const d_char2 As String = "\"
    Public Const d_char41154 As String = "\"
    Public ReadOnly d_char2025 As String = IO.Path.DirectorySeparatorChar
    Public ReadOnly d_char41146 As String = d_char2025 & "Envoi" & d_char2025
    Public Const d_char60009 As String = ""
    Public ReadOnly d_char41175 As String = d_char2025 & d_char60009
    Public Const d_char41170 As String = "/Collector/"

    ' Photos : dossier des images, préfixe et fins des deux fichiers d'un timbre.
    Public Const d_char2842 As String = "\Images\"
    Public Const d_char49714 As String = ""
    Public ReadOnly d_char41174 As String = d_char2025 & d_char49714
    Public Const d_char3115 As String = ".jpg"
    Public Const d_char3245 As String = "_m.jpg"
    ' Identifiants : séparateur de « pays;année;numéro » et liaison des parties.
    Public Const d_char60002 As String = ";"
    Public Const d_char43 As String = "_"

    ' En-tête, éléments et fin du XML.
    Public Const d_char12041 As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
    Public Const d_char13 As String = "<Collection>"
    Public Const d_char12042 As String = "<Entete>"
    Public Const d_char12043 As String = "<Version>"
    Public Const d_char12044 As String = "</Version>"
    Public Const d_char49 As String = "<Code />"
    Public Const d_char50 As String = "<Nom /></Entete>"
    Public Const d_char12045 As String = "<Code>"
    Public Const d_char12046 As String = "</Code>"
    Public Const d_char12047 As String = "<Nom>"
    Public Const d_char48 As String = "</Nom></Entete>"
    Public Const d_char12048 As String = "<Timbre>"
    Public Const d_char12051 As String = "</Timbre>"
    Public Const d_char12052 As String = "</Collection>"

    ' Balises des champs communs (colonnes 2 à 15 de d_char54).
    Public Const d_char12049 As String = "ValeurCouleur"
    Public Const d_char12050 As String = "Description"
    Public Const d_char3424 As String = "Tirage"
    Public Const d_char3549 As String = "CoteNeuf"
    Public Const d_char3659 As String = "CoteOblitere"
    Public Const d_char3236 As String = "Dentelure"
    Public Const d_char3923 As String = "Impression"
    Public Const d_char41214 As String = "DateEmission"
    Public Const d_char41320 As String = "DateRetrait"
    Public Const d_char41191 As String = "Graveur"
    Public Const d_char13631 As String = "Dessinateur"
    Public Const d_char13647 As String = "Pochette"
    Public Const d_char3283 As String = "Page"
    Public Const d_char3166 As String = "Position"
    ' Balises de chaque liste : neufs (total - oblitérés), oblitérés, prix, observation.
    Public Const d_char3207 As String = "NeufCollection"
    Public Const d_char3411 As String = "OblitereCollection"
    Public Const d_char41288 As String = "PrixCollection"
    Public Const d_char41227 As String = "ObsCollection"
    Public Const d_char60005 As String = "NeufDispoliste"
    Public Const d_char60006 As String = "OblitereDispoliste"
    Public Const d_char3164 As String = "PrixDispoliste"
    Public Const d_char3216 As String = "ObsDispoliste"
    Public Const d_char3576 As String = "NeufMancoliste"
    Public Const d_char3460 As String = "OblitereMancoliste"
    Public Const d_char3223 As String = "PrixMancoliste"
    Public Const d_char3239 As String = "ObsMancoliste"
    ' Balises des photos jointes et valeur « oui » (aussi le 7e caractère de Etat quand le timbre
    ' a une photo).
    Public Const d_char41230 As String = "Photo"
    Public Const d_char3999 As String = "PhotoJointe"
    Public Const d_char4161 As String = "PhotoMiniature"
    Public Const d_char41358 As String = "PhotoMiniatureJointe"
    Public Const d_char40702 As String = "1"

    ' Requêtes. Les timbres des trois listes : la Collection (NombreTotal > 0) et les lignes de la
    ' Dispoliste et de la Mancoliste.
    Public Const d_char60001 As String = "SELECT DISTINCT Pays, Année, Numero FROM Timbres"
    Public Const d_char51 As String = " WHERE Pays IS NOT NULL AND Année IS NOT NULL AND Numero IS NOT NULL AND (NombreTotal > 0 OR Lot IN ('T.N', 'T.P')) ORDER BY Pays, Année, Numero"
    Public Const d_char52 As String = " WHERE Pays = "
    Public Const d_char53 As String = " AND Année IS NOT NULL AND Numero IS NOT NULL AND (NombreTotal > 0 OR Lot IN ('T.N', 'T.P')) ORDER BY Année, Numero"
    ' Un timbre d'une liste : 0 total, 1 oblitérés, 2 à 15 champs communs, 16 prix et 17
    ' observation de la liste, 18 état.
    Public Const d_char54 As String = "SELECT NombreTotal, NombreOblitere, ValeurCouleur, Description, Tirage, CoteNeuf, CoteOblitere, Dentelure, Impression, DateEmission, DateRetrait, Graveur, Dessinateur, Pochette, Page, Position, Prix, OBS, Etat FROM Timbres"
    Public Const d_char3562 As String = " AND Année = "
    Public Const d_char55 As String = " AND Numero = "
    Public Const d_char60003 As String = " AND (Lot IS NULL OR Lot NOT IN ('T.N', 'T.P'))"
    Public Const d_char60004 As String = " AND Lot = 'T.N'"
    Public Const d_char60007 As String = d_char54
    Public Const d_char60008 As String = d_char3562
    Public Const d_char58 As String = d_char55
    Public Const d_char3402 As String = " AND Lot = 'T.P'"
    ' Photos d'un pays (LIKE : le nom est en minuscules) : liste (1 année, 2 numéro) et nombre ;
    ' pour un pays d'une autre source, seulement les timbres marqués « photo » dans Etat.
    Public Const d_char47153 As String = "SELECT Clef, Année, Numero FROM Timbres WHERE Pays LIKE "
    Public Const d_char47132 As String = "SELECT COUNT(*) FROM Timbres WHERE Pays LIKE "
    Public Const d_char51581 As String = " AND Numero IS NOT NULL AND (NombreTotal > 0 OR Lot IN ('T.N', 'T.P'))"
    Public Const d_char4080 As String = " AND Numero IS NOT NULL AND (NombreTotal > 0 OR Lot IN ('T.N', 'T.P')) AND Etat LIKE '??????1*'"
    ' Pays de la base (Charger_Liste_Areas) ; premier choix de ComboBox_Area.
    Public Const RequeteListeAreas As String = "SELECT DISTINCT Pays FROM Timbres WHERE Pays IS NOT NULL AND (NombreTotal > 0 OR Lot IN ('T.N', 'T.P')) ORDER BY Pays"
    Public Const ToutesLesAreas As String = "(Tous les pays)"

    ' Progression : « Timbre 8 sur 120 - France, 1960 - préparation... », temps écoulé.
    Public Const d_char46 As String = "Timbre "
    Public Const d_char47 As String = " sur "
    Public Const d_char51031 As String = " - "
    Public Const d_char50993 As String = ", "
    Public Const d_char53206 As String = "préparation de la liste..."
    Public Const d_char12053 As String = "Photos de "
    Public Const d_char2432 As String = "..."
    Public Const d_char46965 As String = "Temps écoulé : "
    Public Const d_char36895 As String = " min "
    Public Const d_char36898 As String = " s"

    ' Confirmation de l'envoi : taille, nombre de photos, code du compte.
    Public Const d_char41105 As String = "Envoyer la liste de la collection ("
    Public Const d_char261508 As String = ") sous le code "
    Public Const d_char45887 As String = ", avec "
    Public Const d_char26500 As String = " photo(s)) sous le code "
    Public Const d_char34892 As String = " ?"
    Public Const d_char42789 As String = " Mo"
    Public Const d_char32529 As String = " Ko"

    ' Serveur injoignable, mode hors connexion.
    Public Const d_char41177 As String = "Envoi FTP"
    Public Const d_char26500633 As String = "Le serveur FTP ne répond pas : la collection n'a pas été envoyée."
    Public Const d_char41112 As String = "Le mode hors connexion est coché : la collection n'a pas été envoyée."

    ' État de l'envoi dans lblnb1ma : en cours, terminé (le texte qu'y met
    ' FtpClientUpload_UploadFileCompleted de Collector.70), repos.
    Public Const d_char41089 As String = "Envoi en cours..."
    Public Const d_char36893 As String = My.Resources.Resource1.String100
    Public Const d_char41074 As String = ""

    ''' <summary>
    ''' Une balise XML et sa valeur, échappée : CreerXmlTag("Page", 12) donne "&lt;Page&gt;12&lt;/Page&gt;".
    ''' DBNull et Nothing donnent une balise vide.
    ''' </summary>
    Public Function CreerXmlTag(ByVal Balise As String, ByVal Valeur As Object) As String
        Return "<" & Balise & ">" & System.Security.SecurityElement.Escape(Convert.ToString(Valeur)) & "</" & Balise & ">"
    End Function

    ''' <summary>
    ''' Les identifiants d'un timbre de la liste : pays, pays_année et pays_année_numéro.
    ''' </summary>
    Public Function CreerXmlObject(ByVal Zone As String, ByVal Serie As String, ByVal Identifiant As String) As String
        Return CreerXmlTag("Zone", Zone) & CreerXmlTag("Serie", Serie) & CreerXmlTag("Id", Identifiant)
    End Function

End Module
