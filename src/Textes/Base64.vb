''' <summary>
''' Textes de la fermeture du programme (Collector.12) : fichiers du dossier du programme (avec le
''' "\" de tête), chaînes de connexion, messages, noms des valeurs du registre (les mêmes que ceux
''' que le démarrage relit, Trad.StockCar) et séparateurs des chaînes d'options.
''' </summary>
Public NotInheritable Class Base64

    ''' <summary>
    ''' Holds only constants and shared properties; the private constructor blocks instantiation.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Const lf As String = ""
    Public Const ts As String = "0"
    Public Const hyp4 As String = "-1"
    ''' <summary>
    ''' Three separate constants share the same ";" value, so changing one separator leaves the
    ''' others unchanged.
    ''' </summary>
    Public Const xk As String = ";"
    Public Const xr As String = ";"
    Public Const hyp5 As String = ";"
    Public Const xm As String = "Substring"
    ''' <summary>
    ''' The extension alone has no leading backslash, unlike the file constants below, which start
    ''' with "\" so they can follow Application.StartupPath directly.
    ''' </summary>
    Public Const mdb As String = ".mdb"
    Public Const xa As String = "\Timbres.mdb"
    Public Const xb As String = "\Timbres.sav"
    Public Const pk As String = "\Classeur"
    Public Const bd As String = "\Copie_Classeur"
    Public Const precision_date_ As String = "\Classeur_Nouveau.mdb"
    Public Const TexteDansContactEtRecherche As String = "\Notes.rtf"
    Public Const xh As String = "\Notes.bak"
    Public Const TextesDeDédicaceSoumis As String = "\Dedicaces.txt"
    Public Const xd As String = "\Dedicaces.bak"
    Public Const insertion As String = "insertion"
    ''' <summary>
    ''' Removes rows linked to neither a country nor a lot; a row with either column set is kept.
    ''' </summary>
    Public Const requête1 As String = "DELETE FROM Timbres WHERE Pays IS NULL AND Lot IS NULL"

    ''' <summary>
    ''' A property rather than a constant, because it calls Trad.StockCar(465) and reads StartupPath
    ''' on each access; the result is that text, then the program folder, then "\Classeur" with no
    ''' extension.
    ''' </summary>
    Public Shared ReadOnly Property Get1S As String
        Get
            Return Trad.StockCar(465) & Application.StartupPath & pk
        End Get
    End Property

    ''' <summary>
    ''' Same prefix and folder as Get1S, ending in "\Copie_Classeur".
    ''' </summary>
    Public Shared ReadOnly Property Get1S2 As String
        Get
            Return Trad.StockCar(465) & Application.StartupPath & bd
        End Get
    End Property

    ''' <summary>
    ''' Unlike the two above, this one ends with a file name that carries its extension.
    ''' </summary>
    Public Shared ReadOnly Property Get1S3 As String
        Get
            Return Trad.StockCar(465) & Application.StartupPath & xa
        End Get
    End Property

    ' Valeurs du registre : les mêmes noms que ceux que Catalogue_Load relit.
    Public Const clé0 As String = "Affiche_SerieNe"
    ''' <summary>
    ''' Only the string values matter to the registry, and the constant numbering skips 2, 11 and
    ''' 16. Changing a value here without changing the matching name read at startup leaves the
    ''' stored value unread.
    ''' </summary>
    Public Const clé1 As String = "Blocage"
    Public Const clé3 As String = "Afficher_Loupe"
    Public Const clé4 As String = "Afficher_Couleurs"
    Public Const clé5 As String = "Default_Tab"
    Public Const clé6 As String = "Options"
    Public Const clé7 As String = "Criteres"
    Public Const clé8 As String = "Afficher_Colonne"
    Public Const clé9 As String = "Afficher_Date"
    Public Const clé10 As String = "Onglet_Prefere"
    Public Const clé12 As String = "Taille_Moyen"
    Public Const clé13 As String = "Periode"
    Public Const clé14 As String = "CommandOnglet"
    Public Const clé15 As String = "Default_Loupe"
    Public Const clé17 As String = "Afficher_Serie"
    ''' <summary>
    ''' The Phil_ group reuses the numbers 7 to 12 with a suffix, so clé7 and clé7phil are distinct
    ''' values.
    ''' </summary>
    Public Const clé7phil As String = "Phil_Pays"
    Public Const clé8phil As String = "Phil_Lot"
    Public Const clé9phil As String = "Phil_Annee"
    Public Const clé10phil As String = "Phil_Timbre"
    Public Const clé11phil As String = "Phil_Page"
    Public Const clé12phil As String = "Phil_Classeur"
    Public Const critère_tri As String = "Critere_Tri"
    Public Const critère_av_tri As String = "Critere_Avant_Tri"
    Public Const dernier_fichier As String = "Dernier_Fichier"

    ''' <summary>
    ''' The message fragments carry their own leading and trailing spaces, such as " du " and " à ",
    ''' so they are joined without adding spaces.
    ''' </summary>
    Public Const msgBox1 As String = "La base de données n'a pas pu être ouverte. Elle a été restaurée depuis la sauvegarde du classeur "
    Public Const msgBox2 As String = " du "
    Public Const msgBox3 As String = "Restauration de la copie"
    Public Const msgBox4 As String = " est illisible : la copie de secours va être essayée."
    Public Const msgBox5 As String = "La base de données a été restaurée depuis la copie de secours du classeur "
    Public Const msgBox6 As String = "."
    Public Const msgBox7 As String = "Restauration de la sauvegarde"
    Public Const msgBox8 As String = "La sauvegarde du classeur "
    Public Const msgBox9 As String = " à "
    Public Const msgBox10 As String = "La copie de secours du classeur "
    Public Const msgBox11 As String = " est illisible."
    Public Const msgBox12 As String = "Restauration impossible"
    Public Const msgBox13 As String = "Aucune sauvegarde de la base de données n'est disponible."
    ''' <summary>
    ''' msgBox14 ends with a space and msgBox15 starts with one, so a binder name fits between them.
    ''' </summary>
    Public Const msgBox14 As String = "Voulez-vous archiver le classeur "
    Public Const msgBox15 As String = " avant de quitter ?"
    Public Const msgBox16 As String = "Archivage"

End Class
