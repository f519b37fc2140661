-- Adressliste mit Terminen (Daten\adrlist.mdb)
CREATE TABLE Listverz (listenindex INTEGER PRIMARY KEY, name TEXT);
CREATE TABLE Daten ("index" INTEGER PRIMARY KEY AUTOINCREMENT, name TEXT, zusatz TEXT, str TEXT, ort TEXT, tel1 TEXT, geb TEXT, ltztaktu TEXT, intervall TEXT, son1 TEXT, listenindex INTEGER, uhrzeit TEXT, endtag TEXT, farbcode TEXT);
INSERT INTO Listverz (name) VALUES ('Termine'), ('Geburtstage');
