-- Content of the Access database EDVShop.mdb. The Jet stand-in (stubs/OleDb.vb) makes the
-- database file from this script where the file is missing.
CREATE TABLE Produkte (
  ID INTEGER PRIMARY KEY,
  Name TEXT NOT NULL,
  Preis DOUBLE NOT NULL,
  Kategorie INTEGER NOT NULL
);
INSERT INTO Produkte VALUES (1, 'Amiga 500', 100, 23);
INSERT INTO Produkte VALUES (2, 'Amiga 2000', 250, 23);
INSERT INTO Produkte VALUES (3, 'Atari ST', 90, 23);
INSERT INTO Produkte VALUES (4, 'Commodore 64', 75, 23);
INSERT INTO Produkte VALUES (5, 'Laserdrucker', 399, 11);
