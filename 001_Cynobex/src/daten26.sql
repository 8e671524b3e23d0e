-- Database of CynoBex 2026 (the file Documents\Cynobex2\daten26.mdb) as SQLite: every table the till reads or
-- writes, and the rows a new installation starts with. Create it with: sqlite3 daten26.mdb < daten26.sql
-- Column types give the .NET types the code expects: INTEGER Int64, INT Int32, TEXT String, DOUBLE Double,
-- BIT Boolean. Amounts are DOUBLE. Column order counts where the code reads by position (Item(n)).

-- Registration: Item(1) status, Item(2) e-mail, Item(4) database version (Kasse.Laden.vb), one row with ID 1.
CREATE TABLE Registrierung (ID INTEGER PRIMARY KEY, Status INT, Emailadresse TEXT, Code TEXT, Datenbankversion INT);
INSERT INTO Registrierung VALUES (1, 0, '', '', 2026);

-- Product keys 1-76, read by position: 1 label, 2 price, 3 HTML colour, 4 enabled, 5 VAT %, 6 not printed,
-- 9 deposit, 10 printer (Module1, Kasse.Tasteneingabe.vb). Price, VAT rate and deposit are text as the key editor shows
-- them ("2,50", "19,00"): it finds the key's VAT rate in its list by that text.
CREATE TABLE Tastenbelegung (Taste INT PRIMARY KEY, Artikel TEXT, Preis TEXT, Farbe TEXT, Aktiv BIT, MwSt TEXT,
    BonNichtDrucken BIT, UStID INT, Artikelart INT, Pfand TEXT, DruckerId INT);
WITH RECURSIVE n(Taste) AS (SELECT 1 UNION ALL SELECT Taste + 1 FROM n WHERE Taste < 76)
INSERT INTO Tastenbelegung SELECT Taste, '', '', '', 0, '19,00', 0, 1, 0, '', 1 FROM n;

-- Lists offered by the key editor.
CREATE TABLE Artikel (ID INTEGER PRIMARY KEY AUTOINCREMENT, Artikel TEXT);
CREATE TABLE Preise (ID INTEGER PRIMARY KEY AUTOINCREMENT, Preis TEXT);
CREATE TABLE Pfand (ID INTEGER PRIMARY KEY AUTOINCREMENT, Pfand TEXT);
INSERT INTO Artikel (Artikel) VALUES ('');
INSERT INTO Preise (Preis) VALUES ('0,00');
INSERT INTO Pfand (Pfand) VALUES ('0,00');

-- VAT rates, UStID as the DSFinV-K key (1 regular, 2 reduced, 5 not taxable). Settings show columns 1-3.
CREATE TABLE USt (ID INTEGER PRIMARY KEY AUTOINCREMENT, UStID INT, Prozent DOUBLE, Bezeichnung TEXT);
INSERT INTO USt (UStID, Prozent, Bezeichnung) VALUES (1, 19, 'Regelsteuersatz'), (2, 7, 'Ermäßigter Steuersatz'),
    (5, 0, 'Nicht steuerbar');

-- Waiter keys, read by position: 1 key code, 2 waiter number, 3 colour, 4 name. Rows 1-22 are waiters,
-- row 23 the main till (number 100). "xxx" is the code of a key not given out (Einstellung.Stammdaten.vb).
CREATE TABLE Schluessel (ID INTEGER PRIMARY KEY, Code TEXT, Nr INT, Farbe TEXT, BedName TEXT);
WITH RECURSIVE n(ID) AS (SELECT 1 UNION ALL SELECT ID + 1 FROM n WHERE ID < 23)
INSERT INTO Schluessel SELECT ID, 'xxx', CASE WHEN ID = 23 THEN 100 ELSE ID END, '', '' FROM n;

-- The open receipt; 1-4 are the grid's Anz, Artikel, E-Preis and Preis columns.
CREATE TABLE Bon (Autowert INTEGER PRIMARY KEY AUTOINCREMENT, Anzahl INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE,
    Tastennr INT, BonId INTEGER, MwSt DOUBLE, BonNichtDrucken INT, Tischnr INT, USt_ID INT, USt_Proz TEXT, Test_Bit INT,
    DatUhrzeit TEXT, Bon_Nr INT, Pos_Zeile INT, Bon_Typ TEXT, Bon_Name TEXT, GV_Typ TEXT, Zahlart_Typ TEXT, Inhaus TEXT,
    P_Storno INT, DruckerId INT);
-- The last sale for the Beleg reprint, and the open bills of tables: rows of the receipt.
CREATE TABLE BelegDruck (Autowert INTEGER PRIMARY KEY AUTOINCREMENT, Anzahl INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE,
    Tastennr INT, BonId INTEGER, MwSt DOUBLE, BonNichtDrucken INT, Tischnr INT, USt_ID INT, USt_Proz TEXT, Test_Bit INT,
    DatUhrzeit TEXT, Bon_Nr INT, Pos_Zeile INT, Bon_Typ TEXT, Bon_Name TEXT, GV_Typ TEXT, Zahlart_Typ TEXT, Inhaus TEXT,
    P_Storno INT, DruckerId INT);
CREATE TABLE Tisch (Autowert INTEGER PRIMARY KEY AUTOINCREMENT, Anzahl INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE,
    Tastennr INT, BonId INTEGER, MwSt DOUBLE, BonNichtDrucken INT, Tischnr INT, USt_ID INT, USt_Proz TEXT, Test_Bit INT,
    DatUhrzeit TEXT, Bon_Nr INT, Pos_Zeile INT, Bon_Typ TEXT, Bon_Name TEXT, GV_Typ TEXT, Zahlart_Typ TEXT, Inhaus TEXT,
    P_Storno INT, DruckerId INT);
-- All sales since the last Z: rows of the receipt with waiter, receipt ID, time and date.
CREATE TABLE Gesamt (Autowert INTEGER PRIMARY KEY AUTOINCREMENT, Anzahl INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE,
    Tastennr INT, BonId INTEGER, MwSt DOUBLE, BonNichtDrucken INT, Tischnr INT, USt_ID INT, USt_Proz TEXT, Test_Bit INT,
    DatUhrzeit TEXT, Bon_Nr INT, Pos_Zeile INT, Bon_Typ TEXT, Bon_Name TEXT, GV_Typ TEXT, Zahlart_Typ TEXT, Inhaus TEXT,
    P_Storno INT, DruckerId INT, Bednr INT, Bon_ID INTEGER, Uhrzeit TEXT, Datum TEXT);
CREATE TABLE BonKopf (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bon_ID INTEGER);
CREATE TABLE Bestand (ID INTEGER PRIMARY KEY AUTOINCREMENT, Artikel TEXT, Anzahl INT);

-- Ledgers of the waiters 1-10 and of the main till (100, with its running total).
CREATE TABLE Bedienung1 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung2 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung3 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung4 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung5 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung6 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung7 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung8 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung9 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung10 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE);
CREATE TABLE Bedienung100 (ID INTEGER PRIMARY KEY AUTOINCREMENT, Bednr INT, LaufNr INTEGER, Uhrzeit TEXT, Datum TEXT,
    Anzahl INT, Tastennr INT, Artikel TEXT, EPreis DOUBLE, Preis DOUBLE, MwSt DOUBLE, Summe DOUBLE);
