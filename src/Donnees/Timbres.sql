-- Schéma de la base Timbres.mdb (SQLite dans ce portage), créée vide par la construction.
-- Timbres : le catalogue ; la Mancoliste et la Dispoliste sont les timbres des lots spéciaux.
-- Etat : 10 caractères ; le 1er est la marque de série ("C"), le 6e le chiffre d'état, le 7e
-- la marque de photo.
CREATE TABLE Timbres (
    Clef INTEGER PRIMARY KEY,
    Pays TEXT(100),
    Lot TEXT(100),
    Numero TEXT(16),
    Année INTEGER,
    DateTimbre TEXT(30),
    ValeurCouleur TEXT(128),
    Description TEXT(512),
    OBS TEXT(512),
    CoteNeuf DOUBLE NOT NULL DEFAULT 0,
    CoteOblitere DOUBLE NOT NULL DEFAULT 0,
    Prix DOUBLE NOT NULL DEFAULT 0,
    NombreTotal INTEGER NOT NULL DEFAULT 0,
    NombreOblitere INTEGER NOT NULL DEFAULT 0,
    Tirage DOUBLE,
    DateEmission TEXT(30),
    DateRetrait TEXT(30),
    Dentelure TEXT(50),
    Impression TEXT(50),
    Graveur TEXT(100),
    Dessinateur TEXT(100),
    HistoriqueTimbre TEXT(255),
    Classeur TEXT(100),
    Page TEXT(20),
    Position TEXT(20),
    Pochette TEXT(20),
    Taille TEXT(20),
    Etat TEXT(10) DEFAULT '0000000000',
    Nom_Image TEXT(255),
    txt_1 TEXT(255) DEFAULT '',
    txt_2 TEXT(255),
    txt_3 TEXT(255),
    Valider TEXT(10)
);
CREATE TABLE LotsTimbres (LOT_TI_Numero TEXT(16), LOT_TI_Pays TEXT(100), LOT_TI_Lots TEXT(100), LOT_TI_Annees TEXT(30));
CREATE TABLE LOTS (Id INTEGER PRIMARY KEY, Pays TEXT(100), [Lot/Annee- jour] TEXT(100), Choix_edition_sort DOUBLE);
CREATE TABLE tblChoixBDD (Reference TEXT(100), Critere TEXT(100), Valeur TEXT(255), Item TEXT(255));
-- Budget : activités, achats et ventes.
CREATE TABLE Activites (
    Clef INTEGER PRIMARY KEY,
    Type TEXT(50),
    Statut TEXT(10),
    Activite TEXT(100),
    Produit TEXT(100),
    Cote DOUBLE,
    Prix DOUBLE,
    Observation TEXT(255),
    DateActivite TEXT(30),
    Pays TEXT(100),
    Mois TEXT(20),
    Agent TEXT(100),
    PieceJointe TEXT(255)
);
-- Albums : textes et pochettes placés sur les pages (fenêtre de mise en page).
CREATE TABLE PointsAlbum (Clef INTEGER PRIMARY KEY, Nom TEXT(100), Position TEXT(20), Style TEXT(100), Texte TEXT(255), TypeTexte TEXT(10), RecherchePays TEXT(100), Etat TEXT(10), RechercheLot TEXT(100), Page TEXT(20), Pays TEXT(100), lotalbum TEXT(100));
CREATE TABLE TIMBRE (Nom TEXT(100), Clef INTEGER, Position TEXT(20), Taille TEXT(20), RecherchePays TEXT(100), Pays TEXT(100), RechercheLot TEXT(100), lotalbum TEXT(100));
CREATE TABLE Albums (Type_Album TEXT(50));
CREATE TABLE CatalogueEmissionTimbres (ANNEE INTEGER, PAYS_LANGUE_FR TEXT(100), PAYS_LANGUE_EN TEXT(100), Q TEXT(1), CD1_PAYS_CODE TEXT(10), CD5_TIMBRE_NO TEXT(16));
-- Tables relues par la mise à niveau du démarrage (Collector.10) : B_Id passe de GUID à Counter.
CREATE TABLE Trans (B_Id GUID, B_Libelle TEXT(255));
CREATE TABLE Trans_CV (TB_Id INTEGER, TB_PARENT_IMAGE GUID);
CREATE TABLE Images_Timbres (IT_Id INTEGER, IT_Trans_Id GUID);
-- Panneaux de la Collection et de la Dispoliste (Collector.52) : une ligne de la liste vue par ses
-- champs du panneau. N_Specimen la clef, Emission le prix, EX le nombre d'exemplaires (oblitérés
-- compris), EC les oblitérés, Nom_Dico_Val l'état ; le panneau écrit dans Timbres.
CREATE VIEW Specimen AS SELECT Clef AS N_Specimen, Prix AS Emission, NombreTotal AS EX, NombreOblitere AS EC, Etat AS Nom_Dico_Val FROM Timbres;
CREATE TRIGGER Specimen_Modifier INSTEAD OF UPDATE ON Specimen BEGIN
    UPDATE Timbres SET Prix = NEW.Emission, NombreTotal = NEW.EX, NombreOblitere = NEW.EC, Etat = NEW.Nom_Dico_Val WHERE Clef = OLD.N_Specimen;
END;
CREATE TRIGGER Specimen_Supprimer INSTEAD OF DELETE ON Specimen BEGIN
    DELETE FROM Timbres WHERE Clef = OLD.N_Specimen;
END;
