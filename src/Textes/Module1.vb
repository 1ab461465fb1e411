''' <summary>
''' Constantes de l'onglet Budget (Collector.41, importé par "Imports Collector.Module1", et
''' Collector.42) : noms des couleurs de la liste des textes de la mise en page (WriteCouleur et
''' GetCouleur), requêtes sur la table Activites, morceaux de l'ajout et de la modification d'une
''' ligne, libellés d'activité comptés dans les totaux et chaîne de connexion.
''' Colonnes de Activites, dans l'ordre lu par les grilles : Clef, Type, Statut, Activite, Produit,
''' Cote, Prix, Observation, DateActivite, Pays.
''' </summary>
Module Module1

    ''' <summary>Texte vide : liste déroulante ou cellule sans valeur.</summary>
    Public Const Empty As String = ""

    ' Les 15 couleurs de la liste des textes (MiseEnPage), dans l'ordre de WriteCouleur ; la première
    ' est la couleur par défaut.
    Public Const GlobalForm As String = "Noir"
    Public Const bleu_clair As String = "Bleu ciel"
    Public Const GrisCase As String = "Rouge foncé"
    Public Const vertSave As String = "Vert"
    Public Const jauneSave As String = "Jaune d'or"
    Public Const Orange1 As String = "Orange"
    Public Const Orange2 As String = "Brique"
    Public Const Rose1 As String = "Fuchsia"
    Public Const Rose2 As String = "Pourpre"
    Public Const Bleu3 As String = "Violet"
    Public Const Bleu4 As String = "Bleu"
    Public Const Bleu5 As String = "Cyan"
    Public Const Vert1 As String = "Bleu marine"
    Public Const Vert2 As String = "Bleu ardoise"
    Public Const Jaune1 As String = "Vert printemps"

    ' Listes déroulantes (Collector.41)
    Public Const CommandeLot As String = "SELECT DISTINCT Lot FROM Timbres WHERE Pays = "
    Public Const OrderLot As String = " ORDER BY Lot"
    Public Const CommandeLotDuLot As String = "SELECT DISTINCT Lot FROM Timbres WHERE Lot = "
    Public Const OrderLotDuLot As String = " ORDER BY Lot"
    Public Const CommandePays As String = "SELECT DISTINCT Activite FROM Activites ORDER BY Activite"
    Public Const CommandeLangue As String = "SELECT DISTINCT Produit FROM Activites ORDER BY Produit"
    Public Const CommandeFranchise As String = "SELECT DISTINCT Observation FROM Activites ORDER BY Observation"

    ' Grille des activités : toutes les lignes, colonnes lues par leur rang (0 à 8)
    Public Const CommandePaysGestion As String = "SELECT Clef, Type, Statut, Activite, Produit, Cote, Prix, Observation, DateActivite FROM Activites ORDER BY Clef"
    Public Const ClefMax As String = "SELECT MAX(Clef) FROM Activites"

    ' Ajout d'une ligne : Clef, Type (entre apostrophes, Champ(1) brut), puis les valeurs déjà
    ' mises en forme SQL (Statut, Activite, Produit, Cote, Prix, Observation, Pays, DateActivite)
    Public Const RequeteIdentSt As String = "INSERT INTO Activites (Clef, Type, Statut, Activite, Produit, Cote, Prix, Observation, Pays, DateActivite) VALUES ("
    Public Const RequeteIdentFin As String = ", '"
    Public Const RequeteTirt As String = "', "
    Public Const RequeteVirg As String = ", "
    Public Const RequeteApost As String = ", "
    Public Const RequeteSep As String = ")"

    ' Modification d'une cellule (Collector.42, selon la colonne de la grille)
    Public Const RETOUR_FACT_SQL As String = "UPDATE Activites SET DateActivite = "
    Public Const NUMERO_PIECE_SQL As String = "UPDATE Activites SET Activite = "
    Public Const ID_TIERS_SQL As String = "UPDATE Activites SET Produit = "
    Public Const ID_MODELE_COMPTE_SQL As String = "UPDATE Activites SET Observation = "
    Public Const MONTANT_DEBIT_SQL As String = "UPDATE Activites SET Cote = "
    Public Const MONTANT_CREDIT_SQL As String = "UPDATE Activites SET Prix = "
    Public Const RETOUR_FACT_WHERE As String = " WHERE Clef = "
    Public Const DELETE_TIMBRES_SQL As String = "DELETE FROM Activites WHERE Clef = "

    ' Modification d'une ligne entière : Type (entre apostrophes, Champ(1) brut), puis les valeurs
    ' déjà mises en forme SQL
    Public Const ENTETE_SQL_NUMERO_DU_COMPTE As String = "UPDATE Activites SET Type = '"
    Public Const ENTETE_SQL_FORMULE_Champ_2 As String = "', Activite = "
    Public Const ENTETE_SQL_FORMULE_Champ_3 As String = ", Produit = "
    Public Const ENTETE_SQL_FORMULE_Champ_4 As String = ", Observation = "
    Public Const ENTETE_SQL_FORMULE_Champ_5 As String = ", Cote = "
    Public Const ENTETE_SQL_FORMULE_Champ_6 As String = ", Prix = "
    Public Const ENTETE_SQL_FORMULE_Champ_7 As String = ", Pays = "
    Public Const ENTETE_SQL_FORMULE_Champ_8 As String = ", DateActivite = "

    ' Champ(1) (Type) et Champ(2) (Statut) d'une ligne, comme à l'ajout (Collector.41)
    Public Const RETOUR_FACT As String = ""
    Public Const NUMERO_PIECE As String = "R"
    ''' <summary>Valeur de la colonne Pays d'une ligne d'activité, comme à l'ajout (Collector.41).</summary>
    Public Const PAYS As String = "A"

    ''' <summary>Texte d'une cellule sans valeur.</summary>
    Public Const MONTANT_VIRGULE As String = ""

    ' Libellés d'activité comptés dans les totaux (les mêmes que Collector.41)
    Public Const A_PAYER_LETTER As String = "Divers"
    Public Const DISPARAIS_SANS_LETTER As String = "Nouveau"
    Public Const TRAITE_PAR_LETTER As String = "Neuf"

    ' Listes de la grille (Collector.42) : toutes les lignes (bouton Tout voir) ; les revenus, lignes
    ' dont l'activité contient A_PAYER_LETTER, que les totaux comptent au crédit (bouton Revenus) ;
    ' les dépenses, lignes dont l'activité contient DISPARAIS_SANS_LETTER ou TRAITE_PAR_LETTER,
    ' comptées au débit (bouton Dépenses) ; les lignes dont l'activité, le produit ou l'observation
    ' contient le texte cherché, donné en paramètres (bouton Rechercher)
    Public Const AFFICHER_TOUT_SQL As String = CommandePaysGestion
    Public Const AFFICHER_UNIQUEMENT_RETOUR As String = "SELECT Clef, Type, Statut, Activite, Produit, Cote, Prix, Observation, DateActivite FROM Activites WHERE Activite LIKE '%" & A_PAYER_LETTER & "%' ORDER BY Clef"
    Public Const AFFICHER_UNIQUEMENT_DEPENSES As String = "SELECT Clef, Type, Statut, Activite, Produit, Cote, Prix, Observation, DateActivite FROM Activites WHERE Activite LIKE '%" & DISPARAIS_SANS_LETTER & "%' OR Activite LIKE '%" & TRAITE_PAR_LETTER & "%' ORDER BY Clef"
    Public Const AFFICHER_RECHERCHE As String = "SELECT Clef, Type, Statut, Activite, Produit, Cote, Prix, Observation, DateActivite FROM Activites WHERE Activite LIKE ? OR Produit LIKE ? OR Observation LIKE ? ORDER BY Clef"

    ''' <summary>Chaîne de connexion de la base des timbres (la même que celle du démarrage).</summary>
    Public ReadOnly Property ConnexionBddTimbres As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

    ''' <summary>Chaîne de connexion de la base des timbres (Collector.42).</summary>
    Public ReadOnly Property APPPATH As String
        Get
            Return Trad.StockCar(37)
        End Get
    End Property

End Module
