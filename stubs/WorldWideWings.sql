-- Catalog WorldWideWings of the SQL Server stand-in (SqlClient.vb): its table FL_Fluege.
CREATE TABLE FL_Fluege (
  Fl_FlugNr INTEGER PRIMARY KEY,
  Fl_Abflugort TEXT NOT NULL,
  Fl_Zielort TEXT NOT NULL,
  Fl_Nichtraucherflug BIT NOT NULL,
  Fl_Plaetze INTEGER NOT NULL,
  Fl_EingerichtetAm DATETIME NOT NULL
);
INSERT INTO FL_Fluege VALUES (101, 'Berlin', 'Rom', 1, 250, '2005-03-01 08:00:00');
INSERT INTO FL_Fluege VALUES (102, 'Hamburg', 'Paris', 1, 120, '2005-04-15 10:30:00');
INSERT INTO FL_Fluege VALUES (103, 'Köln/Bonn', 'London', 0, 180, '2005-06-01 14:00:00');
INSERT INTO FL_Fluege VALUES (104, 'München', 'Madrid', 1, 200, '2005-09-20 07:45:00');
