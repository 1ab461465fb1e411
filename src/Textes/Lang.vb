''' <summary>
''' Textes de Collector.59 (Chargement : lecture des listes de mises à jour du serveur FTP) :
''' noms des six listes sur le serveur et de leurs copies locales (dans le dossier du programme,
''' d'où le "\" de tête), journal des versions installées par collection, séparateurs, préfixes
''' des chemins distants de la colonne 0 de la grille, états, libellés de la liste des mises à
''' jour et messages. Le journal et ses séparateurs sont ceux de Collector.45 (Chaines.Textes).
''' </summary>
Public NotInheritable Class Lang

    Private Sub New()
    End Sub

    ' Listes du serveur (dossier Dossier_ftp) et leurs copies locales, effacées après lecture.
    ' Chaque liste : une ligne de nombre, une ligne vide, puis par enregistrement 8 lignes et une
    ' ligne de séparation.
    Public Const atims As String = "programme.txt"
    Public Const finv As String = "\programme.tmp"
    Public Const btt As String = "base.txt"
    Public Const ftagbt As String = "\base.tmp"
    Public Const go As String = "documents.txt"
    Public Const fgo As String = "\documents.tmp"
    Public Const desequilibredat As String = "pays.txt"
    Public Const desequilibretmp As String = "\pays.tmp"
    Public Const clu As String = "images.txt"
    Public Const fcluster As String = "\images.tmp"
    Public Const moy As String = "lots.txt"
    Public Const fmoy As String = "\lots.tmp"

    ' Journal des versions installées : Dossier_Appli & outf1 & n° de la collection & outf2, une
    ' ligne "PAYS;version" par pays ou lot. La fin du fichier (ReadLine rend Nothing, égal à "")
    ' arrête la lecture, comme la ligne vide MoisEncours.
    Public Const outf1 As String = "\Journal"
    Public Const outf2 As String = ".txt"
    Public Const fich1code As String = ";"
    ' Séparateur des codes (pays ou lots) de la colonne 9.
    Public Const Sp5 As String = ","
    Public Const MoisEncours As String = ""

    ' Colonne 1 de la liste du programme : la date "2024-05-01" s'affiche "2024/05/01".
    Public Const Grid As String = ""
    Public Const Moins As String = "-"
    Public Const Slash As String = "/"

    ' Colonne 0 : chemin du paquet sous Dossier_ftp (dossier de la liste, ou dossier du nom de la
    ' colonne 1 pour la base et les images).
    Public Const Grd As String = "Programme/"
    Public Const Tag As String = ""
    Public Const TCA As String = "/"
    Public Const Gop As String = "Documents/"
    Public Const Vir As String = "Pays/"
    Public Const Moiy As String = "Lots/"

    ' États de la colonne 10.
    Public Const TB As String = "À jour"
    Public Const AR As String = "À mettre à jour"
    Public Const Tcode As String = "Non installé"

    ' Étapes du chargement.
    Public Const BTTrait As String = "Lecture de la base..."
    Public Const GOTrait As String = "Lecture des documents..."
    Public Const TagEnerr As String = "Lecture du journal des versions..."
    Public Const Cluster As String = "Lecture des images..."
    Public Const Termoyense As String = "Lecture des lots..."
    Public Const Termine As String = "Listes des mises à jour chargées"

    ' Serveur injoignable, mode hors connexion.
    Public Const noftp As String = "Le serveur des mises à jour ne répond pas : le programme passe en mode hors connexion."
    Public Const FS As String = "Le mode hors connexion est coché : décochez-le pour charger les mises à jour."
    Public Const HSSI As String = "Mises à jour"
    Public Const Hors_Ligne As String = "Hors connexion"
    Public Const Arret As String = "Chargement arrêté"

    ' Liste des mises à jour (Liste_Avancement) : libellés, puis " (nombre)" ajouté au chargement.
    Public Const Secteur0 As String = "Toutes les mises à jour"
    Public Const Secteur1 As String = "Pays"
    Public Const Secteur2 As String = "Lots"
    Public Const Secteur3 As String = "Images"
    Public Const Secteur4 As String = "Programme"
    Public Const Secteur5 As String = "Base"
    Public Const Secteur6 As String = "Documents"
    Public Const TagVir2 As String = " ("
    Public Const TagVir As String = ")"
    Public Const TotalInit As String = "0"

    ' Nombre de mises à jour à installer (ligne d'état 뀩뀘).
    Public Const OCSUsecteur As String = "1 mise à jour à installer"
    Public Const OCSsecteur As String = " mises à jour à installer"
    Public Const NTBsecteur As String = "Aucune mise à jour à installer"

End Class
