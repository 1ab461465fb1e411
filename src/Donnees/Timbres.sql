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
-- Ajout d'un timbre par la fiche (Collector.29) : ses requêtes nomment le catalogue BddTimbres et
-- ses colonnes d'après les champs de la fiche (Champ(n)) ; c'est la table Timbres sous d'autres noms.
-- Les colonnes sans pendant dans Timbres (types de cote, numéro Michel, statut, administration
-- annexe, chemin de l'image) ne sont pas gardées.
CREATE VIEW BddTimbres AS SELECT Clef AS Timbre_ID, Numero AS Symbol, Année AS Annee, ValeurCouleur AS Denomination, Description AS AutreDesc, CoteNeuf AS ValeurFaciale, CoteOblitere AS CoteMonetaire, NULL AS TypeCote, NULL AS DegreeCote, NULL AS Type, OBS AS Entier, Pays, DateEmission, DateRetrait AS DateSurcharge, Tirage AS Numerisation, Dentelure AS ObservationSurcharge, Impression AS NumeroYvert, Graveur AS NumeroYT, NULL AS NumeroMichel, Dessinateur AS Autres, Lot AS Administration, NULL AS Statut, NULL AS AdministrationAnnexe, Etat, NULL AS CheminImage FROM Timbres;
CREATE TRIGGER BddTimbres_Ajouter INSTEAD OF INSERT ON BddTimbres BEGIN
    INSERT INTO Timbres (Clef, Numero, Année, ValeurCouleur, Description, CoteNeuf, CoteOblitere, OBS, Pays, DateEmission, DateRetrait, Tirage, Dentelure, Impression, Graveur, Dessinateur, Lot, Etat)
    VALUES (NEW.Timbre_ID, NEW.Symbol, NEW.Annee, NEW.Denomination, NEW.AutreDesc, IFNULL(NEW.ValeurFaciale, 0), IFNULL(NEW.CoteMonetaire, 0), NEW.Entier, NEW.Pays, NEW.DateEmission, NEW.DateSurcharge, NEW.Numerisation, NEW.ObservationSurcharge, NEW.NumeroYvert, NEW.NumeroYT, NEW.Autres, NEW.Administration, IFNULL(NEW.Etat, '0000000000'));
END;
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
    PieceJointe TEXT(255)
);
-- Albums : textes et pochettes placés sur les pages (fenêtre de mise en page).
-- Pays et lotalbum : la page du texte, sous les noms que Collector.40 lit pour un album de pays
-- et pour un album de lot (colonnes calculées sur Page, que la mise en page écrit).
CREATE TABLE PointsAlbum (Clef INTEGER PRIMARY KEY, Nom TEXT(100), Position TEXT(20), Style TEXT(100), Texte TEXT(255), TypeTexte TEXT(10), RecherchePays TEXT(100), Etat TEXT(10), RechercheLot TEXT(100), Page TEXT(20), Pays TEXT(20) AS (Page), lotalbum TEXT(20) AS (Page));
-- TIMBRE : les pochettes des pages d'album, c'est-à-dire les timbres du catalogue placés sur une
-- page (colonnes lues par Collector.40 : 0 nom, 1 clef, 2 position « x-y », 3 taille « l-h » ;
-- album de pays : RecherchePays = le pays, Pays = la page ; album de lot : RechercheLot = le lot,
-- lotalbum = la page). La position que la mise en page enregistre va dans Timbres, que l'album
-- dessine.
CREATE VIEW TIMBRE AS SELECT IFNULL(Numero, '') AS Nom, Clef, IFNULL(Position, '') AS Position, IFNULL(Taille, '') AS Taille, Pays AS RecherchePays, Page AS Pays, Lot AS RechercheLot, Page AS lotalbum FROM Timbres;
CREATE TRIGGER TIMBRE_Position INSTEAD OF UPDATE OF Position ON TIMBRE BEGIN UPDATE Timbres SET Position = NEW.Position WHERE Clef = OLD.Clef; END;
CREATE TABLE Albums (Type_Album TEXT(50));
-- Listing d'une année (Collector.36, SELECT * lu par position) : 0 numéro (nom de l'image), 1 année,
-- 2 pays (dossier des images), 3 position, 4 valeur « a - b » (a > 0), 5 page, 6 nombre, 7 description,
-- 8 couleur, 9 clé, 10 et 11 cotes neuf et oblitéré, 12 observation, 13 album, 14 impression,
-- 15 dentelure, 16 nombre oblitéré, 17 valeur ; puis le pays en anglais, la marque de collection
-- (Q : 'O' ou 'N') et les clés de tri.
CREATE TABLE CatalogueEmissionTimbres (NUMERO TEXT(16), ANNEE INTEGER, PAYS_LANGUE_FR TEXT(100), POSITION TEXT(20), VALEUR TEXT(30), PAGE TEXT(20), NOMBRE INTEGER, DESCRIPTION TEXT(512), COULEUR TEXT(128), CLE INTEGER, COTE_NEUF DOUBLE, COTE_OBLITERE DOUBLE, OBSERVATION TEXT(512), ALBUM TEXT(100), IMPRESSION TEXT(50), DENTELURE TEXT(50), NOMBRE_OBLITERE INTEGER, PRIX DOUBLE, PAYS_LANGUE_EN TEXT(100), Q TEXT(1), CD1_PAYS_CODE TEXT(10), CD5_TIMBRE_NO TEXT(16));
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
