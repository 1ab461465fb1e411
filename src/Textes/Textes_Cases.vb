''' <summary>
''' Textes de Collector.56 : les doubles de la collection passés dans la Dispoliste (les lignes de
''' la Dispoliste sont des copies de la ligne du timbre, au lot de la Dispoliste), l'option
''' d'affichage des cases vides et la copie de la photo recto. Collector.57 (tous les doubles)
''' emploie les mêmes requêtes.
''' </summary>
Module Textes_Cases

    ''' <summary>Lot des lignes de la Dispoliste (le même que Outil.Textes.ModeDoubles, Collector.44).</summary>
    Public Const NonClassé As String = Global.Outil.Textes.ModeDoubles

    ''' <summary>Nombres d'un timbre par sa clef : 0 NombreTotal, 1 NombreOblitere.</summary>
    Public Const Recherche_cases As String = "SELECT NombreTotal, NombreOblitere FROM Timbres WHERE Clef = "

    ''' <summary>
    ''' Nouvelle ligne de la Dispoliste copiée de la ligne du timbre : deplacer_timbre1 &amp; total
    ''' &amp; deplacer_timbre2 &amp; oblitérés &amp; deplacer_timbre3 &amp; clef du timbre.
    ''' </summary>
    Public Const deplacer_timbre1 As String = "INSERT INTO Timbres (Pays, Lot, Année, Numero, ValeurCouleur, Description, CoteNeuf, CoteOblitere, Etat, NombreTotal, NombreOblitere) SELECT Pays, '" & NonClassé & "', Année, Numero, ValeurCouleur, Description, CoteNeuf, CoteOblitere, Etat, "
    Public Const deplacer_timbre2 As String = ", "
    Public Const deplacer_timbre3 As String = " FROM Timbres WHERE Clef = "

    ''' <summary>Nombres d'une ligne : deplacer_case1 &amp; total &amp; deplacer_case2 &amp; oblitérés &amp; deplacer_timbre4 &amp; clef.</summary>
    Public Const deplacer_case1 As String = "UPDATE Timbres SET NombreTotal = "
    Public Const deplacer_case2 As String = ", NombreOblitere = "
    Public Const deplacer_timbre4 As String = " WHERE Clef = "

    ''' <summary>Chaîne de connexion de la base du programme (Timbres.mdb).</summary>
    Public ReadOnly Property AccesBddTimbres As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

    ''' <summary>Valeur du registre (sous Cle_Application) qui garde l'option des cases vides.</summary>
    Public Const AffichageCasesVides As String = "AffichageCasesVides"
    Public Const ActivatedFunc1 As String = "Affichage des cases vides : activé"
    Public Const DisabledFunct As String = "Affichage des cases vides : désactivé"

    ''' <summary>Touche envoyée au contrôle actif : F2 ouvre la cellule en édition (Outil.Textes.ToucheEdition1).</summary>
    Public Const Touches_Envoyer As String = Global.Outil.Textes.ToucheEdition1

    ''' <summary>Menus de la photo : recto de l'image scannée, recto de la liste.</summary>
    Public Const Recto As String = "Recto"
    Public Const Recto_Web As String = "Recto_Web"

End Module
