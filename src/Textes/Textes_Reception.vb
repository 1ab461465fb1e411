''' <summary>
''' Textes de Collector.69 (réception d'une collection du serveur et fusion avec la table
''' Timbres) : chemin des éléments du XML reçu et noms de leurs balises (les mêmes que ceux de
''' l'envoi, Textes_Envoi, pour les mêmes champs), marques, remplacements, et morceaux des
''' requêtes. Un élément Timbre porte le pays, l'année, le numéro, les champs communs et, pour
''' chaque liste (Collection ; Dispoliste, Lot = 'T.N' ; Mancoliste, Lot = 'T.P'), les neufs,
''' les oblitérés, le prix et l'observation.
''' </summary>
Module Textes_Reception

    ' Valeurs par défaut : texte vide, nombre nul.
    Public Const Chaine_Audace As String = ""
    Public Const Chaine_ExNihilo As String = "0"
    Public Const Chaine_Export_Vide As String = ""

    ' Chemin des éléments et noms des balises.
    Public Const Chaine_Export_Entre_Id As String = "/Collection/Timbre"
    Public Const Chaine_Export_MS_85 As String = "/Collection/Entete"
    ' Marques : timbre modifié, retiré, nouveau ; la marque posée.
    Public Const Chaine_Export_MV_0 As String = "Modifie"
    Public Const Chaine_Export_MV_5 As String = "Retire"
    Public Const Chaine_Export_MV_8 As String = "Nouveau"
    Public Const Chaine_Export_Arrow As String = "X"
    ' Clé : pays (64 caractères), année, numéro (16 caractères).
    Public Const Chaine_Export_MV_27 As String = "Pays"
    Public Const Chaine_Export_MV_41 As String = "Année"
    Public Const Chaine_Export_MV_44 As String = "Numero"
    ' Quantités des trois listes.
    Public Const Chaine_Export_MV_47 As String = "NeufCollection"
    Public Const Chaine_Export_MV_50 As String = "OblitereCollection"
    Public Const Chaine_Export_MV_53 As String = "NeufDispoliste"
    Public Const Chaine_Export_MV_56 As String = "OblitereDispoliste"
    Public Const Chaine_Export_MV_68 As String = "NeufMancoliste"
    Public Const Chaine_Export_MV_70 As String = "OblitereMancoliste"
    ' Champs communs.
    Public Const Chaine_Export_MV_124 As String = "ValeurCouleur"
    Public Const Chaine_Export_MV_69 As String = "Description"
    Public Const Chaine_Export_MV_75 As String = "CoteNeuf"
    Public Const Chaine_Export_MV_76 As String = "CoteOblitere"
    Public Const Chaine_Export_MV_73 As String = "DateEmission"
    Public Const Chaine_Export_MV_74 As String = "DateRetrait"
    Public Const Chaine_Export_MV_82 As String = "Tirage"
    Public Const Chaine_Export_MV_83 As String = "Dentelure"
    Public Const Chaine_Export_MV_84 As String = "Impression"
    Public Const Chaine_Export_MV_85 As String = "Graveur"
    Public Const Chaine_Export_MV_86 As String = "Dessinateur"
    ' Observation de chaque liste (Intitule_CopA, B, C).
    Public Const Chaine_Export_MV_88 As String = "ObsCollection"
    Public Const Chaine_Export_MV_89 As String = "ObsDispoliste"
    Public Const Chaine_Export_MV_90 As String = "ObsMancoliste"
    ' Prix de chaque liste : VueProduitC va à la Collection, A à la Dispoliste, B à la
    ' Mancoliste (l'ordre des requêtes de ExportBase_Click).
    Public Const Chaine_Export_MV_93 As String = "PrixCollection"
    Public Const Chaine_Export_MV_91 As String = "PrixDispoliste"
    Public Const Chaine_Export_MV_92 As String = "PrixMancoliste"

    ' Nettoyage des valeurs : tabulation en espace ; point décimal en virgule avant CDec (la
    ' virgule sépare aussi les dernières valeurs des INSERT).
    Public Const Chaine_Export_2_9 As String = vbTab
    Public Const Chaine_Export_10 As String = " "
    Public Const Chaine_Magic_0 As String = "."
    Public Const Chaine_Magic_1 As String = ","
    ' Date réduite à l'année : on la complète au 1er janvier.
    Public Const Chaine_Export_Date As String = "01/01/"
    ' Pays jamais proposés comme nouveaux.
    Public Const Chaine_Export_1_5 As String = ""
    Public Const Chaine_Export_1_6 As String = "?"

    ' Remise à zéro, avant la fusion, des quantités de la Collection des pays reçus, et
    ' suppression de leurs lignes de Dispoliste et de Mancoliste déjà dans la base.
    Public Const Chaine_Export_UPDate As String = "UPDATE Timbres SET NombreTotal = 0, NombreOblitere = 0 WHERE Pays = "
    Public Const Chaine_Setdate1 As String = " AND (Lot IS NULL OR Lot NOT IN ('T.N', 'T.P'))"
    Public Const Chaine_Export_UPDate_Base As String = "DELETE FROM Timbres WHERE Lot IN ('T.N', 'T.P') AND (Pays = "
    Public Const Chaine_Magic_2 As String = ")"

    ' Lecture d'un timbre de la Collection : 25 colonnes (la 2e, l'année, entre apostrophes).
    Public Const Chaine_Select As String = "SELECT Clef, Numero, Année, ValeurCouleur, Description, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, Pays, DateEmission, DateRetrait, Tirage, Dentelure, Impression, Graveur, Dessinateur, Lot, Prix, OBS, Classeur, Page, Position, Pochette, Etat FROM "
    Public Const Chaine_Export_Export As String = "Timbres"
    Public Const Chaine_Where As String = " WHERE "
    Public Const Chaine_WhereIdentifier As String = "Pays = "
    Public Const Chaine_ETANUMEROTECOLL As String = " AND Année = "
    Public Const Chaine_ETIDENTIFIER As String = " AND Numero = "

    ' Mise à jour d'un timbre de la Collection.
    Public Const Chaine_Maj As String = "UPDATE Timbres SET NombreTotal = "
    Public Const Chaine_Virgule7 As String = ", NombreOblitere = "
    Public Const Chaine_ScripOptimum As String = ", ValeurCouleur = "
    Public Const Chaine_Virgule11 As String = ", Description = "
    Public Const Chaine_Virgule24 As String = ", CoteNeuf = "
    Public Const Chaine_Virgule4 As String = ", CoteOblitere = "
    Public Const Chaine_Virgule As String = ", Pays = "
    Public Const Chaine_Virgule13 As String = ", DateEmission = "
    Public Const Chaine_Virgule25 As String = ", DateRetrait = "
    Public Const Chaine_Virgule5 As String = ", Tirage = "
    Public Const Chaine_Virgule3 As String = ", Dentelure = "
    Public Const Chaine_Virgule30 As String = ", Impression = "
    Public Const Chaine_Virgule9 As String = ", Graveur = "
    Public Const Chaine_Virgule8 As String = ", Dessinateur = "
    Public Const Chaine_Magic_3 As String = ", Prix = "
    Public Const Chaine_Magic_4 As String = ", OBS = "
    Public Const Chaine_Export_Setselect As String = " WHERE "

    ' Ajout d'un timbre ; Lot marque la liste : NULL (Collection), 'T.N', 'T.P'.
    Public Const Chaine_ExportInsertInto As String = "INSERT INTO "
    Public Const Chaine_Export_UPDATE_23 As String = "Timbres"
    Public Const Chaine_Values As String = " (Numero, Année, ValeurCouleur, Description, CoteNeuf, CoteOblitere, NombreTotal, NombreOblitere, Pays, DateEmission, DateRetrait, Tirage, Dentelure, Impression, Graveur, Lot, Dessinateur, Prix, OBS) VALUES ("
    Public Const Chaine_Virgule1 As String = ", "
    Public Const Chaine_Virgule26 As String = ", NULL, "
    Public Const Chaine_Virgule27 As String = ", 'T.N', "
    Public Const Chaine_Virgule28 As String = ", 'T.P', "

    ' Progression et fin.
    Public Const Chaine_Export_Fleche_2 As String = ")"
    Public Const Chaine_Export_Fini As String = "Réception terminée"
    Public Const Chaine_Saut As String = vbCrLf

    ''' <summary>La base des timbres, rouverte après la fusion.</summary>
    Public ReadOnly Property ChaineConnection As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

End Module
