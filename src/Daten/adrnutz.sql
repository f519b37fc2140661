-- Benutzer und Einstellungen (Daten\adrnutz.mdb)
CREATE TABLE benutzer (dbteilen TEXT, dbname TEXT, dbserver TEXT, dbserverkw TEXT, "dbschlüss" TEXT, dbport TEXT, dbbenutzer TEXT, dbordner TEXT);
CREATE TABLE gebwerte (autotermin TEXT, autodatum TEXT, gebjed TEXT, timer TEXT, lstart TEXT, ganzjahr TEXT, klmonitor TEXT);
CREATE TABLE Farbwerte (ID INTEGER PRIMARY KEY, titel TEXT, farbe TEXT);
INSERT INTO benutzer (dbteilen, dbname) VALUES ('0', 'adrlist');
INSERT INTO gebwerte VALUES ('1', '', '1', '30', '0', '0', '0');
INSERT INTO Farbwerte (titel, farbe) VALUES ('Familie', 'Red'), ('Arbeit', 'Blue'), ('Freizeit', 'Green'), ('Sonstiges', 'Yellow');
