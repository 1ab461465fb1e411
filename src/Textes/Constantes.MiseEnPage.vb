''' <summary>
''' Textes de MiseEnPage.7 (suppression d'un texte, copie des textes choisis sur la page suivante,
''' état de la fenêtre à la fermeture) : requêtes sur la table des textes de l'album (PointsAlbum),
''' pièces de la chaîne de style, nom du prochain texte et messages. Constantes est une classe
''' partielle : les membres Constantes.* de Collector.35 (Tiret, TexteVide…) et ceux que
''' Collector.41 importe peuvent y être ajoutés dans leur propre fichier ; ils ne commencent pas
''' par Form_.
''' </summary>
Partial Public NotInheritable Class Constantes

    Public Const Form_Mep_ChaineVide As String = ""
    ''' <summary>Séparateur du pas, de la taille et de la couleur mémorisés (StatusMEP), relu par Collector.40.</summary>
    Public Const Form_Mep_Tiret As String = " - "

    ''' <summary>Marque qui suit la taille de la police dans le style, et précède le code d'alignement.</summary>
    Public Const Form_Mep_Px As String = "px"
    ' Marques de style : gras, italique, souligné.
    Public Const Form_Mep_Stamp As String = "Gras"
    Public Const Form_Mep_0 As String = "Italique"
    Public Const Form_Mep_Ms As String = "Souligné"
    ' Codes d'alignement, dernier caractère du style : gauche, centré, droite.
    Public Const Form_Mep_AlignG As String = "G"
    Public Const Form_Mep_AlignC As String = "C"
    Public Const Form_Mep_AlignD As String = "D"

    ' Suppression d'un texte.
    Public Const Form_Mep_QRY_Recup_Texte As String = "DELETE FROM PointsAlbum WHERE Clef = "

    ' Textes d'une page : colonnes 0 Clef, 1 Nom, 2 Position, 3 Style, 4 Texte.
    Public Const Form_Mep_SELECT_Recup_Info_Page As String = "SELECT Clef, Nom, Position, Style, Texte FROM PointsAlbum WHERE RecherchePays = "
    Public Const Form_Mep_SELECT_Recup_Info_Page2 As String = "SELECT Clef, Nom, Position, Style, Texte FROM PointsAlbum WHERE RechercheLot = "
    Public Const Form_Mep_AndNumPage As String = " AND Page = "
    Public Const Form_Mep_AndCatNumPage As String = " AND Page = "
    ''' <summary>Tri par nom : le dernier texte porte le plus grand numéro.</summary>
    Public Const Form_Mep_FinOrderNumPage As String = " ORDER BY Nom"

    ' Clef d'un texte du même nom sur la page visée.
    Public Const Form_Mep_INSERT_New_Page As String = "SELECT Clef FROM PointsAlbum WHERE Nom = "
    Public Const Form_Mep_CheminTitreAlbumChemin As String = " AND RecherchePays = "
    Public Const Form_Mep_CheminTitreCataloguePLus As String = " AND RechercheLot = "
    Public Const Form_Mep_AndCatNumPage2 As String = " AND Page = "

    ' Mise à jour du texte trouvé : Texte, Page, Position, Style, WHERE Clef.
    Public Const Form_Mep_UPDATE_Insert_New_Page_Title As String = "UPDATE PointsAlbum SET Texte = "
    Public Const Form_Mep_UPDATE_1_SET_Num_page As String = ", Page = "
    Public Const Form_Mep_UPDATE_2_SET_LgOng As String = ", Position = "
    Public Const Form_Mep_UPDATE_3_SET_NomPage As String = ", Style = "
    Public Const Form_Mep_UPDATE_4_WHERE_Num As String = " WHERE Clef = "

    Public Const Form_Mep_SELECT_Num_Insert_New_Page As String = "SELECT MAX(Clef) FROM PointsAlbum"

    ' INSERT d'un texte ; valeurs dans l'ordre : clef, nom (sans guillemets dans le code), type,
    ' style, texte, pays, position, état, lot, page.
    Public Const Form_Mep_INSERT_Insert_New_Page As String = "INSERT INTO PointsAlbum (Clef, Nom, TypeTexte, Style, Texte, RecherchePays, Position, Etat, RechercheLot, Page) VALUES ("
    Public Const Form_Mep_Virg As String = ", '"
    Public Const Form_Mep_Pt_Virg2 As String = "', "
    Public Const Form_Mep_Pt_Virg As String = ", "
    Public Const Form_Mep_Virg_Pt_Virg As String = ", "
    Public Const Form_Mep_Virg_Pt_Virg2 As String = ", "
    Public Const Form_Mep_End_INSERT As String = ")"

    ' Type du texte (colonne TypeTexte), avec ses guillemets : album d'un pays, album d'un lot.
    Public Const Form_Mep_Champ2_TypeAlbum As String = "'Pays'"
    Public Const Form_Mep_Champ2_TypeCatalogue As String = "'Lot'"
    ''' <summary>État d'un texte copié (colonne Etat), comme MiseEnPage.6 l'écrit (Chaines.Liste.C11).</summary>
    Public Const Form_Mep_Champ18_TypeOng As String = "10-10"
    ''' <summary>Valeur SQL d'une colonne sans pays ni lot.</summary>
    Public Const Form_Mep_IncPage As String = "NULL"
    ''' <summary>Guillemet d'une valeur SQL.</summary>
    Public Const Form_Mep_PagesCat As String = "'"

    ' Entrées particulières de la liste des albums (les mêmes que Collector.40).
    Public Const Form_Mep_ClassPays As String = "Albums & autres"
    Public Const Form_FRM_inv_mode_clas As String = "Hab & textes"
    ''' <summary>Page de titre de l'album (Chaines.Liste.C32).</summary>
    Public Const Form_Mep_AjoutPays As String = "Titre"

    ' Nom du prochain texte : 6 caractères puis le numéro sur 2 chiffres ; nom du premier.
    Public Const Form_Mep_NumPage As String = "Texte "
    Public Const Form_Mep_FormatNum As String = "00"
    Public Const Form_Mep_1Timbre As String = "Texte 00"

    ' Messages.
    Public Const Form_Mep_Cpt_Depla As String = "Il n'y a pas de page après celle-ci : créez d'abord la page suivante."
    Public Const Form_Mep_VersionTitre As String = "Collector"
    Public Const Form_Mep_FRM_Mep_TexteAlbum_GotFocus As String = "Supprimer le texte choisi"
    Public Const Form_Mep_FRM_Mep_TexteAlbum_GotFocus2 As String = "Copier les textes choisis sur la page suivante"

    ''' <summary>Chaîne de connexion de la base des timbres.</summary>
    Public Shared ReadOnly Property Connexion_Timbres As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

End Class
