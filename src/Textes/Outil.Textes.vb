Namespace Global.Outil

    ''' <summary>
    ''' Textes de l'ajout à la collection, de la page album de la fiche d'un timbre et de
    ''' l'exportation de la sélection vers une nouvelle base .mdb (Collector.44, « Imports Outil »).
    ''' La classe porte le nom Textes dans l'espace de noms Outil : dans la fiche, « Textes » seul
    ''' désigne le champ Textes(99, 4), d'où les appels Outil.Textes.X.
    ''' Un timbre du catalogue est en collection quand NombreTotal > 0 ; le sixième caractère de
    ''' son état (Etat) est son chiffre d'état : 1 neuf, 2 oblitéré.
    ''' </summary>
    Public NotInheritable Class Textes

        Private Sub New()
        End Sub

        Public Const Vide As String = ""
        Public Const Marqueur As String = "*"
        Public Const MarqueurInfo As String = " non renseigné"
        Public Const MarqueurRemarque As String = " non renseigné"
        Public Const MarqueurType As String = "Exporter : "
        ''' <summary>
        ''' Noms des deux lots particuliers (colonne Lot, comme Collector.16) : T.N la Dispoliste
        ''' (doubles), T.P la Mancoliste (manquants).
        ''' </summary>
        Public Const ModeDoubles As String = "T.N"
        Public Const ModeManquants As String = "T.P"
        Public Const NomPropriete As String = "Name"
        Public Const PageVide As String = "about:blank"
        ''' <summary>F2 ouvre la cellule en édition, Ctrl+A en sélectionne le texte.</summary>
        Public Const ToucheEdition1 As String = "{F2}"
        Public Const ToucheEdition2 As String = "^a"

        ' Messages.
        Public Const MsgTraitementEnCours As String = "Traitement en cours, veuillez patienter..."
        Public Const MsgAucuneSelection As String = "Aucun timbre sélectionné."
        Public Const MsgVerif1 As String = "Sélectionnez un timbre du catalogue ou de la collection."
        Public Const MsgVerif2 As String = "Sélectionnez un timbre de la liste ou de la collection."
        Public Const MsgVerif3 As String = "Timbre sélectionné."
        Public Const MsgVerif4 As String = "Timbre de la collection sélectionné."

        ' Ajout à la collection (AjouterAuStock) : recherche du timbre déjà en collection par pays
        ' (ou sans pays), année et numéro, lecture et écriture des quantités et de l'état.
        ' Chiffre d'état (6e caractère) : 2 neufs, 5 oblitérés, la règle que relisent les retraits
        ' (Collector.54 : un chiffre sous 5 est celui des neufs ; Texts.Literals.PriceDigitUp*) et le
        ' panneau des quantités (Collector.67).
        Public Const EtatDefaut As String = "0000000000"
        Public Const MarqueNeuf As String = "2"
        Public Const MarqueOblit As String = "5"
        Public Const ReqStockPays1 As String = "SELECT Clef FROM Timbres WHERE NombreTotal > 0 AND (Lot IS NULL OR Lot NOT IN ('T.P', 'T.N')) AND Pays = "
        Public Const ReqStockPays2 As String = " AND Année = '"
        Public Const ReqStockCollec As String = "SELECT Clef FROM Timbres WHERE NombreTotal > 0 AND (Lot IS NULL OR Lot NOT IN ('T.P', 'T.N')) AND Année = '"
        Public Const ReqStockNom As String = "' AND Numero = "
        Public Const FinCritere As String = ";"
        ''' <summary>État du timbre par sa clef (lu avant la première mise en collection).</summary>
        Public Const ReqInsertStock As String = "SELECT Etat FROM Timbres WHERE Clef = "
        Public Const ReqLireStock As String = "SELECT NombreTotal, NombreOblitere, Etat FROM Timbres WHERE Clef = "
        Public Const ReqMajStock1 As String = "UPDATE Timbres SET NombreTotal = "
        Public Const ReqMajStock2 As String = ", NombreOblitere = "
        Public Const ReqMajStock3 As String = ", Etat = '"
        Public Const ReqMajStock4 As String = "' WHERE Clef = "
        Public Const ReqMajQuantite1 As String = "UPDATE Timbres SET NombreTotal = "
        Public Const ReqMajQuantite2 As String = ", NombreOblitere = "
        Public Const ReqMajQuantite3 As String = ", Etat = '"
        Public Const ReqMajQuantite4 As String = "' WHERE Clef = "

        ' Page album de la fiche d'un timbre : classeur, pochette, page, position ; liste des
        ' classeurs d'un pays ou d'un lot.
        Public Const ReqMajInfos1 As String = "UPDATE Timbres SET Classeur = "
        Public Const ReqMajInfos2 As String = ", Pochette = "
        Public Const ReqMajInfos3 As String = ", Page = "
        Public Const ReqMajInfos4 As String = ", Position = "
        Public Const ReqMajInfos5 As String = " WHERE Clef = "
        Public Const ReqValeurs1A As String = "SELECT DISTINCT Classeur FROM Timbres WHERE Pays = "
        Public Const ReqValeurs1B As String = " AND Classeur <> "
        Public Const ReqValeurs2A As String = "SELECT DISTINCT Classeur FROM Timbres WHERE Lot = "
        Public Const ReqValeurs2B As String = " AND Classeur <> "
        Public Const ReqValeursFin As String = " ORDER BY Classeur"

        ' Exportation de la sélection.
        Public Const NomParDefaut As String = "Export"
        Public Const DossierExport As String = "\"
        Public Const FiltreExport As String = "Base Access (*.mdb)|*.mdb"
        Public Const TitreExport As String = "Exporter la sélection"
        Public Const ExtFichier As String = ".mdb"
        Public Const ExtFichierMaj As String = ".MDB"
        Public Const ExtAutre As String = ".accdb"
        Public Const Separateur As String = "_"
        Public Const SepDate As String = "/"
        Public Const SepDossier As String = "\"
        Public Const CarInterdit1 As String = " "
        Public Const CarInterdit2 As String = "'"
        Public Const CarInterdit3 As String = """"
        Public Const CarInterdit4 As String = ":"
        Public Const CarInterdit5 As String = "?"
        Public Const CarInterdit6 As String = "<"
        Public Const CarInterdit7 As String = ">"
        Public Const CarInterdit8 As String = "|"
        Public Const CarInterdit9 As String = "-"
        Public Const CarInterdit10 As String = "."
        Public Const CarInterdit11 As String = "("
        Public Const CarInterdit12 As String = ")"
        ''' <summary>Fichier temporaire du compactage, dans le dossier du programme.</summary>
        Public Const FichierTemp As String = "\Export_Temp.mdb"
        ''' <summary>
        ''' La requête de la liste affichée (zp) est reprise à partir de son FROM, derrière
        ''' « SELECT * INTO [table] ». Pour l'entrée 39 des recherches, le critère porte sur le pays
        ''' ou sur le lot selon la position dans la liste des pays et lots.
        ''' </summary>
        Public Const ReqDebut As String = " FROM "
        Public Const ReqCritere As String = "Pays = "
        Public Const ReqCritereA As String = "Pays = "
        Public Const ReqCritereB As String = "Lot = "
        Public Const ReqExport1 As String = "SELECT * INTO ["
        Public Const ReqExport2 As String = "]"
        ''' <summary>La copie de la base perd le catalogue (Timbres) et la table des lots ; la table exportée y reste.</summary>
        Public Const ReqExportSuite1 As String = "DROP TABLE Timbres"
        Public Const ReqExportSuite2 As String = "DROP TABLE LotsTimbres"
        ' La vue des panneaux (Specimen, Collector.52) sur le catalogue, retirée de la copie d'abord.
        Public Const ReqExportSuite0 As String = "DROP VIEW Specimen"
        Public Const ReqSupprColonne As String = "ALTER TABLE ["
        Public Const ReqSupprColonne2 As String = "ALTER TABLE ["
        Public Const ReqColonne1 As String = "] DROP COLUMN Page"
        Public Const ReqColonne2 As String = "] DROP COLUMN Position"
        Public Const ReqColonne3 As String = "] DROP COLUMN Prix"
        Public Const ReqColonne4 As String = "] DROP COLUMN OBS"
        Public Const MsgGarderColonnes1 As String = "Garder le rangement dans l'album (colonnes Page et Position) ?"
        Public Const TitreGarderColonnes1 As String = "Exporter la sélection"
        Public Const MsgGarderColonnes2 As String = "Garder les prix et les observations (colonnes Prix et OBS) ?"
        Public Const TitreGarderColonnes2 As String = "Exporter la sélection"
        Public Const MsgErreurExport As String = "L'exportation n'a pas pu être réalisée."
        Public Const TitreErreurExport As String = "Exporter la sélection"

        ''' <summary>Chaîne de connexion de la base du programme (Timbres.mdb).</summary>
        Public Shared ReadOnly Property ConnexionBdd As String
            Get
                Return Global.Collector.Trad.StockCar(37)
            End Get
        End Property

        ''' <summary>Chaîne de connexion d'une base .mdb, sans le chemin (ajouté à la suite).</summary>
        Public Shared ReadOnly Property ConnexionExport As String
            Get
                Return Global.Collector.Trad.StockCar(465)
            End Get
        End Property

    End Class

End Namespace
