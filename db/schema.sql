-- Schema, stored procedures and master data of the object database.
-- Written in the part of T-SQL that SQL Server and the stand-in in stubs/SqlServer both run:
-- batches end with GO, statements with ';', keys are set by the caller (no IDENTITY).

CREATE TABLE Objekt (Objektnr int NOT NULL PRIMARY KEY, Bezeichnung varchar(255), Beschreibung varchar(255),
  Aktiv bit, Erstellt_am datetime, Mutiert_am datetime, Mutierer int, DBOBject varchar(255),
  Stored_Proc_Beziehungen varchar(255), Standardauswertung varchar(255), Parameter varchar(255), ParamObject varchar(255));
CREATE TABLE ObjektBeziehung (Objekt_BeziehungNr int NOT NULL PRIMARY KEY, Objekt1 int, Objekt2 int, Aktiv bit,
  Erstellt_am datetime, Mutiert_am datetime, Mutierer int, Objektname varchar(255), Key_Umdrehen bit);
CREATE TABLE Meldungstexte (Meldungstextnr int NOT NULL PRIMARY KEY, Titel varchar(255), Meldungstext varchar(1000));
CREATE TABLE Beziehungstyp (Keyvalue int NOT NULL PRIMARY KEY, Bezeichnung varchar(255));
CREATE TABLE Verwaltung_durch (Keyvalue int NOT NULL PRIMARY KEY, Bezeichnung varchar(255));
CREATE TABLE Verwaltung_mit (Keyvalue int NOT NULL PRIMARY KEY, Bezeichnung varchar(255));
CREATE TABLE Servicedesk (Keyvalue int NOT NULL PRIMARY KEY, Bezeichnung varchar(255));
CREATE TABLE Auswertung (Auswertungnr int NOT NULL PRIMARY KEY, Bezeichnung varchar(255), Abfrage varchar(4000));
CREATE TABLE SecurityObjekt (Formname varchar(255), Controlname varchar(255), Erstellt_am datetime);
CREATE TABLE SecurityRecht (Mitarbeiternr int, Formname varchar(255), Controlname varchar(255), Recht int);
CREATE TABLE Temporaer_Berechtigung (Keyvalue int NOT NULL PRIMARY KEY, Beziehungnr int, Art int,
  Beschreibung varchar(1000), Unterlagen varchar(1000), Bearbeiter_Isi varchar(255), Kontaktperson_FB varchar(255),
  KontaktID int, KontaktIDSD int, termin datetime);

CREATE TABLE Berechtigung (Keyvalue int NOT NULL PRIMARY KEY, Parentid int, Bezeichnung varchar(255), Beschreibung varchar(1000),
  Aktiv bit, Sequenz int, CID int, VerwaltungMit int, VerwaltungDurch int, Dateneigentuemer int,
  Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
CREATE TABLE Plattform (Keyvalue int NOT NULL PRIMARY KEY, Parentid int, Bezeichnung varchar(255), Beschreibung varchar(1000),
  Aktiv bit, Sequenz int, CID int, VerwaltungMit int, VerwaltungDurch int, Dateneigentuemer int,
  Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
CREATE TABLE Server (Keyvalue int NOT NULL PRIMARY KEY, Parentid int, Bezeichnung varchar(255), Beschreibung varchar(1000),
  Aktiv bit, Sequenz int, CID int, VerwaltungMit int, VerwaltungDurch int, Dateneigentuemer int,
  Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
CREATE TABLE Funktionstelle (Keyvalue int NOT NULL PRIMARY KEY, Parentid int, Bezeichnung varchar(255), Beschreibung varchar(1000),
  Aktiv bit, Sequenz int, CID int, Funktionsstelle varchar(50), Funktionsnummer varchar(50),
  Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
CREATE TABLE Personal (Keyvalue int NOT NULL PRIMARY KEY, Parentid int, Bezeichnung varchar(255), Beschreibung varchar(1000),
  Aktiv bit, Sequenz int, CID int, Name varchar(255), TGNummer varchar(50), NextControlDate varchar(20), EMail varchar(255),
  VerantwTKBMA varchar(50), Hauptnutzer varchar(50), Erstellt_am datetime, Mutiert_am datetime, Mutierer int);

CREATE TABLE Personal_FunktionStelle (Keyvalue int NOT NULL PRIMARY KEY, ObjektNr1 int, ObjektNr2 int, Beschreibung varchar(1000),
  Sequenz int, Beziehungstypnr int, Aktiv bit, Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
CREATE TABLE Personal_Berechtigung (Keyvalue int NOT NULL PRIMARY KEY, ObjektNr1 int, ObjektNr2 int, Beschreibung varchar(1000),
  Sequenz int, Beziehungstypnr int, Aktiv bit, Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
CREATE TABLE Personal_Plattform (Keyvalue int NOT NULL PRIMARY KEY, ObjektNr1 int, ObjektNr2 int, Beschreibung varchar(1000),
  Sequenz int, Beziehungstypnr int, Aktiv bit, Erstellt_am datetime, Mutiert_am datetime, Mutierer int);
GO

-- Object types: Objektnr is the selection type, Bezeichnung the Type name.
INSERT INTO Objekt VALUES (0, 'Berechtigung', 'Berechtigungen', 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Berechtigung', 'pr_Berechtigung_Beziehungen', NULL, NULL, NULL);
INSERT INTO Objekt VALUES (1, 'Funktionstelle', 'Funktionsstellen', 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Funktionstelle', 'pr_Funktionstelle_Beziehungen', NULL, NULL, NULL);
INSERT INTO Objekt VALUES (2, 'Personal', 'Personal', 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal', 'pr_Personal_Beziehungen', '1', '@TGNummer', 'txtTGNummer');
INSERT INTO Objekt VALUES (3, 'Plattform', 'Plattformen', 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Plattform', 'pr_Plattform_Beziehungen', NULL, NULL, NULL);
INSERT INTO Objekt VALUES (4, 'Server', 'Server', 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Server', NULL, NULL, NULL, NULL);

-- Relation rules: Objekt1 is the related type, Objekt2 the shown type; Key_Umdrehen 1 puts the shown
-- record into ObjektNr1 of the relation class.
INSERT INTO ObjektBeziehung VALUES (1, 1, 2, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal_FunktionStelle', 1);
INSERT INTO ObjektBeziehung VALUES (2, 2, 1, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal_FunktionStelle', 0);
INSERT INTO ObjektBeziehung VALUES (3, 0, 2, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal_Berechtigung', 1);
INSERT INTO ObjektBeziehung VALUES (4, 2, 0, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal_Berechtigung', 0);
INSERT INTO ObjektBeziehung VALUES (5, 3, 2, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal_Plattform', 1);
INSERT INTO ObjektBeziehung VALUES (6, 2, 3, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, '_DataClass.db.Personal_Plattform', 0);

INSERT INTO Meldungstexte VALUES (1, 'Hinweis', 'Der Eintrag #1 wurde nach #2 übernommen.');
INSERT INTO Meldungstexte VALUES (3, 'Speichern', 'Sollen die Änderungen gespeichert werden?');
INSERT INTO Meldungstexte VALUES (4, 'Löschen', 'Soll der Eintrag gelöscht werden?');
INSERT INTO Meldungstexte VALUES (5, 'Löschen', 'Sollen die markierten Beziehungen gelöscht werden?');
INSERT INTO Meldungstexte VALUES (7, 'Pflichtfeld', 'Externe Mitarbeiter benötigen einen verantwortlichen Mitarbeiter.');

INSERT INTO Beziehungstyp VALUES (1, 'Zugehörig');
INSERT INTO Beziehungstyp VALUES (2, 'Stellvertretung');
INSERT INTO Beziehungstyp VALUES (3, 'Verantwortlich');
INSERT INTO Verwaltung_durch VALUES (1, 'Informatik');
INSERT INTO Verwaltung_durch VALUES (2, 'Fachbereich');
INSERT INTO Verwaltung_durch VALUES (3, 'Extern');
INSERT INTO Verwaltung_mit VALUES (1, 'Active Directory');
INSERT INTO Verwaltung_mit VALUES (2, 'Applikation');
INSERT INTO Verwaltung_mit VALUES (3, 'Datenbank');
INSERT INTO Servicedesk VALUES (1, 'Servicedesk 1st Level');
INSERT INTO Servicedesk VALUES (2, 'Servicedesk 2nd Level');

INSERT INTO Auswertung VALUES (1, 'Personal mit Funktionsstellen', 'SELECT p.Bezeichnung, p.Name, p.TGNummer, f.Bezeichnung AS Funktionsstelle, r.Beschreibung AS Bemerkung FROM Personal p LEFT JOIN Personal_FunktionStelle r ON r.ObjektNr1 = p.Keyvalue LEFT JOIN Funktionstelle f ON f.Keyvalue = r.ObjektNr2 WHERE p.TGNummer = @TGNummer ORDER BY f.Bezeichnung');
GO

CREATE PROCEDURE dbo.pr_Objekt_Insert
  @iObjektnr int, @sBezeichnung varchar(255), @sBeschreibung varchar(255), @bAktiv bit, @daErstellt_am datetime,
  @daMutiert_am datetime, @iMutierer int, @sDBOBject varchar(255), @sStored_Proc_Beziehungen varchar(255),
  @sStandardauswertung varchar(255), @sParameter varchar(255), @sParamObject varchar(255), @iErrorCode int OUTPUT
AS
BEGIN
  INSERT INTO Objekt (Objektnr, Bezeichnung, Beschreibung, Aktiv, Erstellt_am, Mutiert_am, Mutierer, DBOBject,
    Stored_Proc_Beziehungen, Standardauswertung, Parameter, ParamObject)
  VALUES (@iObjektnr, @sBezeichnung, @sBeschreibung, @bAktiv, COALESCE(@daErstellt_am, CURRENT_TIMESTAMP),
    COALESCE(@daMutiert_am, CURRENT_TIMESTAMP), @iMutierer, @sDBOBject, @sStored_Proc_Beziehungen,
    @sStandardauswertung, @sParameter, @sParamObject);
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_Objekt_Update
  @iObjektnr int, @sBezeichnung varchar(255), @sBeschreibung varchar(255), @bAktiv bit, @daErstellt_am datetime,
  @daMutiert_am datetime, @iMutierer int, @sDBOBject varchar(255), @sStored_Proc_Beziehungen varchar(255),
  @sStandardauswertung varchar(255), @sParameter varchar(255), @sParamObject varchar(255), @iErrorCode int OUTPUT
AS
BEGIN
  UPDATE Objekt SET Bezeichnung = @sBezeichnung, Beschreibung = @sBeschreibung, Aktiv = @bAktiv,
    Erstellt_am = @daErstellt_am, Mutiert_am = COALESCE(@daMutiert_am, CURRENT_TIMESTAMP), Mutierer = @iMutierer,
    DBOBject = @sDBOBject, Stored_Proc_Beziehungen = @sStored_Proc_Beziehungen,
    Standardauswertung = @sStandardauswertung, Parameter = @sParameter, ParamObject = @sParamObject
  WHERE Objektnr = @iObjektnr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_Objekt_Delete @iObjektnr int, @iErrorCode int OUTPUT
AS
BEGIN
  DELETE FROM Objekt WHERE Objektnr = @iObjektnr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_Objekt_SelectOne @iObjektnr int, @iErrorCode int OUTPUT
AS
BEGIN
  SELECT Objektnr, Bezeichnung, Beschreibung, Aktiv, Erstellt_am, Mutiert_am, Mutierer, DBOBject,
    Stored_Proc_Beziehungen, Standardauswertung, Parameter, ParamObject
  FROM Objekt WHERE Objektnr = @iObjektnr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_Objekt_SelectAll @iErrorCode int OUTPUT
AS
BEGIN
  SELECT Objektnr, Bezeichnung, Beschreibung, Aktiv, Erstellt_am, Mutiert_am, Mutierer, DBOBject,
    Stored_Proc_Beziehungen, Standardauswertung, Parameter, ParamObject
  FROM Objekt ORDER BY Objektnr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_ObjektBeziehung_Insert
  @iObjekt_BeziehungNr int, @iObjekt1 int, @iObjekt2 int, @bAktiv bit, @daErstellt_am datetime,
  @daMutiert_am datetime, @iMutierer int, @sObjektname varchar(255), @bKey_Umdrehen bit, @iErrorCode int OUTPUT
AS
BEGIN
  INSERT INTO ObjektBeziehung (Objekt_BeziehungNr, Objekt1, Objekt2, Aktiv, Erstellt_am, Mutiert_am, Mutierer,
    Objektname, Key_Umdrehen)
  VALUES (@iObjekt_BeziehungNr, @iObjekt1, @iObjekt2, @bAktiv, COALESCE(@daErstellt_am, CURRENT_TIMESTAMP),
    COALESCE(@daMutiert_am, CURRENT_TIMESTAMP), @iMutierer, @sObjektname, @bKey_Umdrehen);
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_ObjektBeziehung_Update
  @iObjekt_BeziehungNr int, @iObjekt1 int, @iObjekt2 int, @bAktiv bit, @daErstellt_am datetime,
  @daMutiert_am datetime, @iMutierer int, @sObjektname varchar(255), @bKey_Umdrehen bit, @iErrorCode int OUTPUT
AS
BEGIN
  UPDATE ObjektBeziehung SET Objekt1 = @iObjekt1, Objekt2 = @iObjekt2, Aktiv = @bAktiv, Erstellt_am = @daErstellt_am,
    Mutiert_am = COALESCE(@daMutiert_am, CURRENT_TIMESTAMP), Mutierer = @iMutierer, Objektname = @sObjektname,
    Key_Umdrehen = @bKey_Umdrehen
  WHERE Objekt_BeziehungNr = @iObjekt_BeziehungNr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_ObjektBeziehung_Delete @iObjekt_BeziehungNr int, @iErrorCode int OUTPUT
AS
BEGIN
  DELETE FROM ObjektBeziehung WHERE Objekt_BeziehungNr = @iObjekt_BeziehungNr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_ObjektBeziehung_SelectOne @iObjekt_BeziehungNr int, @iErrorCode int OUTPUT
AS
BEGIN
  SELECT Objekt_BeziehungNr, Objekt1, Objekt2, Aktiv, Erstellt_am, Mutiert_am, Mutierer, Objektname, Key_Umdrehen
  FROM ObjektBeziehung WHERE Objekt_BeziehungNr = @iObjekt_BeziehungNr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_ObjektBeziehung_SelectAll @iErrorCode int OUTPUT
AS
BEGIN
  SELECT Objekt_BeziehungNr, Objekt1, Objekt2, Aktiv, Erstellt_am, Mutiert_am, Mutierer, Objektname, Key_Umdrehen
  FROM ObjektBeziehung ORDER BY Objekt_BeziehungNr;
  SET @iErrorCode = @@ERROR;
END
GO

CREATE PROCEDURE dbo.pr_Meldungstexte_SelectAll @iErrorCode int OUTPUT
AS
BEGIN
  SELECT Meldungstextnr, Titel, Meldungstext FROM Meldungstexte ORDER BY Meldungstextnr;
  SET @iErrorCode = @@ERROR;
END
GO

-- Relation lists of each object type (Objekt.Stored_Proc_Beziehungen): one row per related object.
CREATE PROCEDURE dbo.pr_Personal_Beziehungen @iKeyValue int
AS
BEGIN
  SELECT r.Keyvalue AS id, o.Keyvalue AS mkey, 'Funktionstelle' AS Typ, o.Bezeichnung AS Bezeichnung,
    r.Beschreibung AS Beschreibung, r.Sequenz AS sequenz, t.Bezeichnung AS Beziehungstyp, r.Aktiv AS Aktiv, o.CID AS CID
  FROM Personal_FunktionStelle r INNER JOIN Funktionstelle o ON o.Keyvalue = r.ObjektNr2
    LEFT JOIN Beziehungstyp t ON t.Keyvalue = r.Beziehungstypnr
  WHERE r.ObjektNr1 = @iKeyValue
  UNION ALL
  SELECT r.Keyvalue, o.Keyvalue, 'Berechtigung', o.Bezeichnung, r.Beschreibung, r.Sequenz, t.Bezeichnung, r.Aktiv, o.CID
  FROM Personal_Berechtigung r INNER JOIN Berechtigung o ON o.Keyvalue = r.ObjektNr2
    LEFT JOIN Beziehungstyp t ON t.Keyvalue = r.Beziehungstypnr
  WHERE r.ObjektNr1 = @iKeyValue
  UNION ALL
  SELECT r.Keyvalue, o.Keyvalue, 'Plattform', o.Bezeichnung, r.Beschreibung, r.Sequenz, t.Bezeichnung, r.Aktiv, o.CID
  FROM Personal_Plattform r INNER JOIN Plattform o ON o.Keyvalue = r.ObjektNr2
    LEFT JOIN Beziehungstyp t ON t.Keyvalue = r.Beziehungstypnr
  WHERE r.ObjektNr1 = @iKeyValue
  ORDER BY sequenz;
END
GO

CREATE PROCEDURE dbo.pr_Funktionstelle_Beziehungen @iKeyValue int
AS
BEGIN
  SELECT r.Keyvalue AS id, o.Keyvalue AS mkey, 'Personal' AS Typ, o.Bezeichnung AS Bezeichnung,
    r.Beschreibung AS Beschreibung, r.Sequenz AS sequenz, t.Bezeichnung AS Beziehungstyp, r.Aktiv AS Aktiv, o.CID AS CID
  FROM Personal_FunktionStelle r INNER JOIN Personal o ON o.Keyvalue = r.ObjektNr1
    LEFT JOIN Beziehungstyp t ON t.Keyvalue = r.Beziehungstypnr
  WHERE r.ObjektNr2 = @iKeyValue ORDER BY r.Sequenz;
END
GO

CREATE PROCEDURE dbo.pr_Berechtigung_Beziehungen @iKeyValue int
AS
BEGIN
  SELECT r.Keyvalue AS id, o.Keyvalue AS mkey, 'Personal' AS Typ, o.Bezeichnung AS Bezeichnung,
    r.Beschreibung AS Beschreibung, r.Sequenz AS sequenz, t.Bezeichnung AS Beziehungstyp, r.Aktiv AS Aktiv, o.CID AS CID
  FROM Personal_Berechtigung r INNER JOIN Personal o ON o.Keyvalue = r.ObjektNr1
    LEFT JOIN Beziehungstyp t ON t.Keyvalue = r.Beziehungstypnr
  WHERE r.ObjektNr2 = @iKeyValue ORDER BY r.Sequenz;
END
GO

CREATE PROCEDURE dbo.pr_Plattform_Beziehungen @iKeyValue int
AS
BEGIN
  SELECT r.Keyvalue AS id, o.Keyvalue AS mkey, 'Personal' AS Typ, o.Bezeichnung AS Bezeichnung,
    r.Beschreibung AS Beschreibung, r.Sequenz AS sequenz, t.Bezeichnung AS Beziehungstyp, r.Aktiv AS Aktiv, o.CID AS CID
  FROM Personal_Plattform r INNER JOIN Personal o ON o.Keyvalue = r.ObjektNr1
    LEFT JOIN Beziehungstyp t ON t.Keyvalue = r.Beziehungstypnr
  WHERE r.ObjektNr2 = @iKeyValue ORDER BY r.Sequenz;
END
GO
