-- Schema and a small data set of the shop database pwwebshop: the tables and columns that
-- Start (003), ImageClient (001) and oblaNor (002) read and write through modDataBase.
CREATE DATABASE IF NOT EXISTS pwwebshop CHARACTER SET utf8mb4;
USE pwwebshop;

DROP VIEW IF EXISTS filialen;
DROP TABLE IF EXISTS shop, Filialen, service_auftragseinstellungen, produkte, versandkostengruppe, orders, ExceptionLog;

CREATE TABLE shop (
  ShopID INT NOT NULL PRIMARY KEY,
  OfflineClientSWVersion VARCHAR(50) NOT NULL
);

CREATE TABLE Filialen (
  ShopID INT NOT NULL,
  FilialeID VARCHAR(50) NOT NULL,
  PrintServerMachineID VARCHAR(100) NOT NULL DEFAULT '',
  Firma VARCHAR(100) NOT NULL DEFAULT '',
  Name VARCHAR(100) NOT NULL DEFAULT '',
  Name1 VARCHAR(100) NOT NULL DEFAULT '',
  Strasse VARCHAR(100) NOT NULL DEFAULT '',
  PLZ VARCHAR(10) NOT NULL DEFAULT '',
  Ort VARCHAR(100) NOT NULL DEFAULT '',
  Land VARCHAR(50) NOT NULL DEFAULT '',
  Telefon VARCHAR(50) NOT NULL DEFAULT '',
  eMail VARCHAR(100) NOT NULL DEFAULT '',
  Web VARCHAR(100) NOT NULL DEFAULT '',
  FreierText1 VARCHAR(255) NOT NULL DEFAULT '',
  FreierText2 VARCHAR(255) NOT NULL DEFAULT '',
  FreierText3 VARCHAR(255) NOT NULL DEFAULT '',
  Abholtext VARCHAR(255) NOT NULL DEFAULT '',
  Hinweistext VARCHAR(255) NOT NULL DEFAULT '',
  InvoiceXML VARCHAR(10) NOT NULL DEFAULT '',
  BoxID VARCHAR(50) NOT NULL DEFAULT '',
  Vat DECIMAL(5,2) NOT NULL DEFAULT 19,
  AutomatischeBildverbesserung INT NOT NULL DEFAULT 0,
  Postversand INT NOT NULL DEFAULT 0,
  VersandkostenDefaultBetrag DECIMAL(10,2) NOT NULL DEFAULT 0,
  VersandShopId VARCHAR(10) NOT NULL DEFAULT '',
  VersandFilialeID VARCHAR(50) NOT NULL DEFAULT '',
  RabattErstbestellung INT NOT NULL DEFAULT 0,
  RabattHinweistext VARCHAR(255) NOT NULL DEFAULT '',
  AktionText VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (ShopID, FilialeID)
);
-- The code queries the branch table under both spellings; table names are case-sensitive here.
CREATE VIEW filialen AS SELECT * FROM Filialen;

CREATE TABLE service_auftragseinstellungen (
  ShopID INT NOT NULL,
  FilialeID VARCHAR(50) NOT NULL,
  Service INT NOT NULL,
  Handlingspreis DECIMAL(10,2) NOT NULL DEFAULT 0,
  `Index` TINYINT(1) NOT NULL DEFAULT 0,
  Indexpreis DECIMAL(10,2) NOT NULL DEFAULT 0,
  IndexPreisFolgeIndex DECIMAL(10,2) NOT NULL DEFAULT 0,
  IndexNoThumbs INT NOT NULL DEFAULT 0,
  CD TINYINT(1) NOT NULL DEFAULT 0,
  CDPreis DECIMAL(10,2) NOT NULL DEFAULT 0,
  DVDPreis DECIMAL(10,2) NOT NULL DEFAULT 0,
  DVDabMB INT NOT NULL DEFAULT 0,
  WeisserRandInMM INT NOT NULL DEFAULT 0,
  `ZweiteOberflächeID` INT NOT NULL DEFAULT 0,
  `ZweiteOberflächeText` VARCHAR(50) NOT NULL DEFAULT '',
  PRIMARY KEY (ShopID, FilialeID, Service)
);

CREATE TABLE produkte (
  ProduktID INT NOT NULL PRIMARY KEY,
  ShopID INT NOT NULL,
  FilialeID VARCHAR(50) NOT NULL,
  Service INT NOT NULL,
  Produktgruppe VARCHAR(50) NOT NULL,
  Kategorie VARCHAR(50) NOT NULL,
  ProduktName VARCHAR(50) NOT NULL,
  PaperWidth INT NOT NULL,
  PaperLength INT NOT NULL,
  Fill TINYINT(1) NOT NULL DEFAULT 1,
  Border INT NOT NULL DEFAULT 0,
  `Oberfläche` INT NOT NULL DEFAULT 0,
  BasisPreis DECIMAL(10,2) NOT NULL,
  Paket TINYINT(1) NOT NULL DEFAULT 0,
  Menge1 INT NOT NULL DEFAULT 0,
  StaffelPreis1 DECIMAL(10,2) NOT NULL DEFAULT 0,
  Menge2 INT NOT NULL DEFAULT 0,
  Staffelpreis2 DECIMAL(10,2) NOT NULL DEFAULT 0,
  Menge3 INT NOT NULL DEFAULT 0,
  Staffelpreis3 DECIMAL(10,2) NOT NULL DEFAULT 0,
  Quality INT NOT NULL DEFAULT 0,
  Crop INT NOT NULL DEFAULT 1,
  Versandkostengruppe VARCHAR(20) NOT NULL DEFAULT ''
);

CREATE TABLE versandkostengruppe (
  ShopID INT NOT NULL,
  VersandkostenID VARCHAR(20) NOT NULL,
  VersandkostenBetrag DECIMAL(10,2) NOT NULL,
  PRIMARY KEY (ShopID, VersandkostenID)
);

CREATE TABLE orders (
  Auftragsnummer BIGINT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  ShopID INT NOT NULL,
  FilialeID VARCHAR(50) NOT NULL,
  ClientVersion VARCHAR(20) NOT NULL DEFAULT '',
  SizeInKB INT NOT NULL DEFAULT 0,
  DatumBestellungAngelegt DATETIME NULL,
  DatumBestellungUpload DATETIME NULL,
  DatumBestellungDownload DATETIME NULL,
  FTPVerzeichnis VARCHAR(255) NULL,
  Bemerkung VARCHAR(255) NULL
);

CREATE TABLE ExceptionLog (
  ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  Programm VARCHAR(255) NOT NULL,
  Funktion VARCHAR(255) NOT NULL,
  logType INT NOT NULL,
  Message TEXT NOT NULL,
  Datum DATETIME NOT NULL
);

INSERT INTO shop VALUES (10, '10_1.0.17');

INSERT INTO Filialen (ShopID, FilialeID, Firma, Name, Name1, Strasse, PLZ, Ort, Land, Telefon, eMail, Web,
  FreierText1, FreierText2, FreierText3, Abholtext, Hinweistext, InvoiceXML, BoxID, Vat, AutomatischeBildverbesserung,
  Postversand, VersandkostenDefaultBetrag, RabattErstbestellung, RabattHinweistext, AktionText)
VALUES (10, 'Renrotra', 'Foto Service Daldanor', 'Filiale Renrotra', 'Fotoabteilung', 'Marktplatz 1', '12345', 'Renrotra',
  'Deutschland', '01234 56789', 'renrotra@localhost', 'http://localhost/renrotra',
  'Mo-Fr 9:00-18:00 Uhr', 'Sa 9:00-14:00 Uhr', '', 'Ihre Bilder liegen nach 2 Tagen zur Abholung bereit.', '', '0', 'BOX1',
  19, -1, -1, 4.90, 10, 'Ihre erste Bestellung erhält 10 % Rabatt, wenn Sie Ihre E-Mail-Adresse angeben.', '');

INSERT INTO service_auftragseinstellungen (ShopID, FilialeID, Service, Handlingspreis, `Index`, Indexpreis,
  IndexPreisFolgeIndex, IndexNoThumbs, CD, CDPreis, DVDPreis, DVDabMB, WeisserRandInMM, `ZweiteOberflächeID`, `ZweiteOberflächeText`)
VALUES (10, 'Renrotra', 1, 1.50, 1, 0.99, 0.49, 20, 1, 4.95, 7.95, 650, 0, 2, 'matt'),
       (10, 'Renrotra', 2, 2.50, 0, 0, 0, 0, 1, 5.95, 8.95, 650, 3, 0, '');

INSERT INTO produkte (ProduktID, ShopID, FilialeID, Service, Produktgruppe, Kategorie, ProduktName, PaperWidth, PaperLength,
  `Oberfläche`, BasisPreis, Menge1, StaffelPreis1, Menge2, Staffelpreis2, Menge3, Staffelpreis3, Quality, Crop, Versandkostengruppe)
VALUES (101, 10, 'Renrotra', 1, 'Fotos', 'Standard', '9x13', 89, 127, 1, 0.19, 50, 0.15, 100, 0.12, 200, 0.10, 1500, 1, 'Brief'),
       (102, 10, 'Renrotra', 1, 'Fotos', 'Standard', '10x15', 102, 152, 1, 0.25, 50, 0.20, 100, 0.17, 200, 0.14, 1800, 1, 'Brief'),
       (103, 10, 'Renrotra', 1, 'Fotos', 'Standard', '13x18', 127, 178, 1, 0.49, 25, 0.39, 50, 0.35, 0, 0, 2100, 1, 'Brief'),
       (104, 10, 'Renrotra', 1, 'Fotos', 'Panorama', '10x30', 102, 305, 1, 1.99, 10, 1.79, 0, 0, 0, 0, 3600, 1, 'Paket'),
       (105, 10, 'Renrotra', 1, 'Poster', 'Poster', '20x30', 203, 305, 1, 4.99, 5, 4.49, 10, 3.99, 0, 0, 3600, 1, 'Paket'),
       (106, 10, 'Renrotra', 1, 'Poster', 'Poster', '30x45', 305, 457, 1, 9.99, 5, 8.99, 0, 0, 0, 0, 5400, 1, 'Paket');

INSERT INTO versandkostengruppe VALUES (10, 'Brief', 2.50), (10, 'Paket', 6.90);
