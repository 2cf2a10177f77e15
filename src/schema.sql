-- The tables that IntraSellContext maps. Text columns are utf8mb4: MySql.Data 6.9 cannot read
-- MariaDB's utf8mb3. The Vorgang_* columns are the keys that EF adds for Vorgang.Positionen and
-- Vorgang.Eigenschaften.
ALTER DATABASE CHARACTER SET utf8mb4;

CREATE TABLE `grArtikel-Kategorien` (
  ArtKatNr INT AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(100) NOT NULL,
  ArtKatNrParent INT NULL,
  Stylesheet VARCHAR(50) NULL
);

CREATE TABLE grArtikel (
  ArtNr INT AUTO_INCREMENT PRIMARY KEY,
  EAN VARCHAR(20) NULL,
  Barcode VARCHAR(20) NULL,
  ArtKatNr INT NOT NULL,
  Bezeichnung VARCHAR(200) NOT NULL,
  PreisATS DECIMAL(18,2) NOT NULL,
  PreisATS_Brutto DECIMAL(18,2) NOT NULL,
  EKPreis DECIMAL(18,2) NULL,
  MWST INT NULL,
  Gewicht DECIMAL(18,2) NULL,
  ProduktAktiv TINYINT(1) NOT NULL,
  ProduktAktivOnline TINYINT(1) NOT NULL,
  LagerArtikel TINYINT(1) NOT NULL,
  Picture VARCHAR(255) NULL,
  Modifikationen TEXT NULL,
  Style VARCHAR(50) NULL,
  L DECIMAL(18,2) NULL,
  B DECIMAL(18,2) NULL,
  H DECIMAL(18,2) NULL,
  MaximalStkJePaket INT NULL
);

CREATE TABLE buchsetartikel (
  SetId INT AUTO_INCREMENT PRIMARY KEY,
  ArtNr INT NOT NULL,
  UnterArtNr INT NOT NULL,
  Stk DECIMAL(18,2) NOT NULL
);

CREATE TABLE `grartikel-vertriebskosten` (
  TKId INT AUTO_INCREMENT PRIMARY KEY,
  Typ VARCHAR(50) NOT NULL,
  Methode VARCHAR(100) NULL,
  FixeKosten DECIMAL(18,2) NOT NULL,
  Destination VARCHAR(500) NULL,
  Kundengruppe VARCHAR(255) NULL,
  PlzVon VARCHAR(20) NULL,
  PlzBis VARCHAR(20) NULL,
  VariableKostenNachGewicht DECIMAL(18,2) NOT NULL,
  VariableKostenNachUmsatz DECIMAL(18,2) NOT NULL,
  GewichtVon DECIMAL(18,2) NULL,
  GewichtBis DECIMAL(18,2) NULL,
  MaxGurtMass DECIMAL(18,2) NULL,
  MaxGewicht DECIMAL(18,2) NULL,
  MinLaenge DECIMAL(18,2) NULL,
  MaxLaenge DECIMAL(18,2) NULL,
  MinVolumen DECIMAL(18,2) NULL,
  MaxVolumen DECIMAL(18,2) NULL,
  Laufzeit VARCHAR(50) NULL,
  Notiz VARCHAR(255) NULL,
  Zuschlag TINYINT(1) NULL,
  EigenesPaket TINYINT(1) NULL,
  UmsatzVon DECIMAL(18,2) NULL,
  UmsatzBis DECIMAL(18,2) NULL
);

CREATE TABLE ofDokumente (
  Id INT AUTO_INCREMENT PRIMARY KEY,
  DokumenteName VARCHAR(200) NOT NULL,
  TabelleName VARCHAR(100) NULL,
  FilterString VARCHAR(500) NULL,
  ErstelltAm DATETIME NULL
);

CREATE TABLE grLand (
  Idnr INT AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(100) NOT NULL,
  Iso2 VARCHAR(2) NULL,
  Iso3 VARCHAR(3) NULL,
  Currency VARCHAR(10) NULL
);

CREATE TABLE ofMitarbeiter (
  Idnr INT AUTO_INCREMENT PRIMARY KEY,
  Land INT NULL,
  Name VARCHAR(100) NOT NULL,
  Vorname VARCHAR(50) NULL,
  PLZ VARCHAR(20) NULL,
  Ort VARCHAR(100) NULL,
  Username VARCHAR(50) NULL,
  Passwort VARCHAR(100) NULL
);

CREATE TABLE ofVars (
  Id INT AUTO_INCREMENT PRIMARY KEY,
  Name VARCHAR(100) NOT NULL,
  Wert VARCHAR(255) NULL
);

CREATE TABLE ofAdressen (
  Idnr INT AUTO_INCREMENT PRIMARY KEY
);

CREATE TABLE `ofAdressen-weitere` (
  Id INT AUTO_INCREMENT PRIMARY KEY,
  Idnr INT NOT NULL,
  Land INT NULL,
  Name TEXT NULL,
  Vorname TEXT NULL,
  Firma TEXT NULL,
  Adresse TEXT NULL,
  PLZ TEXT NULL,
  Ort TEXT NULL,
  Tel TEXT NULL,
  Mobil TEXT NULL,
  Email TEXT NULL
);

CREATE TABLE buchVorgang (
  Nummer INT NOT NULL,
  Typ VARCHAR(10) NOT NULL,
  KundNr INT NOT NULL,
  KundNr2 INT NULL,
  MitarbeiterNr INT NULL,
  Summe DECIMAL(18,2) NULL,
  SummeBrutto DECIMAL(18,2) NULL,
  SummeMWST DECIMAL(18,2) NULL,
  Datum DATETIME NOT NULL,
  Zustellzeit TEXT NULL,
  ZustellzeitBestaetigt TEXT NULL,
  ZahlungsMethode TEXT NULL,
  ZahlungsBedingung TEXT NULL,
  TransportMethode TEXT NULL,
  Abgeschlossen TINYINT(1) NOT NULL,
  Ausgedruckt TINYINT(1) NOT NULL,
  Bezahlt TINYINT(1) NOT NULL,
  Notiz TEXT NULL,
  Woher TEXT NULL,
  Wohin TEXT NULL,
  ExterneReferenz TEXT NULL,
  PRIMARY KEY (Nummer, Typ, KundNr)
);

CREATE TABLE `buchVorgang-Artikel` (
  Id INT AUTO_INCREMENT,
  Nummer INT NOT NULL,
  Typ VARCHAR(10) NOT NULL,
  ArtNr INT NOT NULL,
  Stk DECIMAL(18,2) NOT NULL,
  Preis_Netto DECIMAL(18,2) NOT NULL,
  Preis_Brutto DECIMAL(18,2) NOT NULL,
  MWST DECIMAL(18,2) NOT NULL,
  Bezeichnung VARCHAR(200) NULL,
  Beschreibung VARCHAR(500) NULL,
  MWSTSatz DECIMAL(18,2) NULL,
  Vorgang_Nummer INT NULL,
  Vorgang_Typ VARCHAR(10) NULL,
  Vorgang_KundNr INT NULL,
  PRIMARY KEY (Id, Nummer, Typ, ArtNr)
);

CREATE TABLE buchVorgaengeEigenschaften (
  Id INT AUTO_INCREMENT PRIMARY KEY,
  Nummer INT NOT NULL,
  VorgangTyp TEXT NULL,
  Name TEXT NULL,
  Value TEXT NULL,
  ErstelltAm DATETIME NOT NULL,
  Vorgang_Nummer INT NULL,
  Vorgang_Typ VARCHAR(10) NULL,
  Vorgang_KundNr INT NULL
);
