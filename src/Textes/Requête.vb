''' <summary>
''' Requêtes des statistiques d'un pays ou d'un lot (Collector.30), sur la table Timbres. Les
''' morceaux se lisent « début + GetStringSQL(pays ou lot) + fin ». Les lignes des deux lots
''' particuliers (T.P la Mancoliste, T.N la Dispoliste) doublent des timbres du catalogue : les comptes par pays
''' et les comptes globaux les écartent. Un timbre est en collection quand NombreTotal > 0 (sa
''' valeur est dans Prix) ; le premier caractère « C » de Etat marque une série.
''' </summary>
Public NotInheritable Class Requête

    Private Sub New()
    End Sub

    Private Const HorsListes As String = "(Lot IS NULL OR Lot NOT IN ('T.P', 'T.N'))"
    Private Const Série As String = "Etat LIKE 'C%'"
    Private Const Cote As String = "SUM(CoteNeuf * (NombreTotal - NombreOblitere) + CoteOblitere * NombreOblitere)"

    ' Tout le catalogue.
    Public Const Type_de_collection As String = "SELECT COUNT(*) FROM Timbres WHERE " & HorsListes
    Public Const Total_des_objets As String = "SELECT COUNT(*) FROM Timbres WHERE " & HorsListes
    Public Const Quantité_déclarée As String = "SELECT COUNT(*) FROM Timbres WHERE NombreTotal > 0 AND " & HorsListes
    Public Const Quantité_déclarée_lot As String = "SELECT COUNT(*) FROM Timbres WHERE " & Série & " AND " & HorsListes
    Public Const Quantité_de_pays_déclaré As String = "SELECT COUNT(*) FROM Timbres WHERE NombreTotal > 0 AND " & Série & " AND " & HorsListes
    Public Const Quantité_de_références As String = "SELECT SUM(CoteNeuf) FROM Timbres WHERE " & HorsListes
    Public Const Quantité_déclarée_références As String = "SELECT SUM(Prix) FROM Timbres WHERE NombreTotal > 0 AND " & HorsListes
    Public Const Quantité_de_références_de_base As String = "SELECT SUM(CoteNeuf) FROM Timbres WHERE " & Série & " AND " & HorsListes
    Public Const Quantité_de_références_déclarées_de_base As String = "SELECT SUM(Prix) FROM Timbres WHERE NombreTotal > 0 AND " & Série & " AND " & HorsListes

    ' Un pays : début + GetStringSQL(Choix_Pays) + fin.
    Public Const Est_alors_cette_condition_vraie1 As String = "SELECT COUNT(*) FROM Timbres WHERE Pays = "
    Public Const Est_alors_cette_condition_vraie2 As String = " AND " & HorsListes
    Public Const Quantité_déclarée_lot1 As String = "SELECT COUNT(*) FROM Timbres WHERE Pays = "
    Public Const Quantité_de_lots_déclarés1 As String = "SELECT COUNT(*) FROM Timbres WHERE NombreTotal > 0 AND Pays = "
    Public Const Valeur_déclarée1 As String = "SELECT SUM(Prix) FROM Timbres WHERE NombreTotal > 0 AND Pays = "
    Public Const Cotation_déclarée1 As String = "SELECT " & Cote & " FROM Timbres WHERE Pays = "
    Public Const Cotation_déclarée2 As String = " AND NombreTotal > 0 AND " & HorsListes
    Public Const Quantité_blocs2 As String = " AND " & Série & " AND " & HorsListes
    Public Const Quantité_blocs_déclarés2 As String = " AND " & Série & " AND NombreTotal > 0 AND " & HorsListes

    ' Un lot : début + GetStringSQL(Choix_Lot) + fin.
    Public Const Est_alors_cette_condition_vraie4 As String = "SELECT COUNT(*) FROM Timbres WHERE Lot = "
    Public Const Est_alors_cette_condition_vraie3 As String = " AND Pays IS NOT NULL"
    Public Const Quantité_déclarée_lot3 As String = "SELECT COUNT(*) FROM Timbres WHERE Lot = "
    Public Const Quantité_de_lots_déclarés3 As String = "SELECT COUNT(*) FROM Timbres WHERE NombreTotal > 0 AND Lot = "
    Public Const Valeur_déclarée3 As String = "SELECT SUM(Prix) FROM Timbres WHERE NombreTotal > 0 AND Lot = "
    Public Const Cotation_déclarée3 As String = "SELECT " & Cote & " FROM Timbres WHERE Lot = "
    Public Const Cotation_déclarée4 As String = " AND NombreTotal > 0"
    ''' <summary>Pays et numéro des timbres du lot : la photo est Images en couleur\Pays\Numero.jpg.</summary>
    Public Const Quantité_de_object_déclarés1 As String = "SELECT Pays, Numero FROM Timbres WHERE Lot = "

End Class
