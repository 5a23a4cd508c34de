-- An example project database for MDB konverteris: two elevations, the second without glass and of a
-- type that Priedu_lentele.xlsx lacks. Make it with: sqlite3 projektas.db < example.sql
CREATE TABLE Elevations (ElevationID INTEGER PRIMARY KEY, TypeID INTEGER, Name TEXT, Color TEXT, System TEXT,
  Supplier TEXT, Amount INTEGER, Unit TEXT, Length REAL, Price REAL, Width REAL, Height REAL, Area REAL,
  Perimeter REAL, Weight REAL, Uw REAL, Comment1 TEXT, Comment2 TEXT, Comment3 TEXT, Comment4 TEXT,
  Comment5 TEXT, Description1 TEXT, Description2 TEXT);
CREATE TABLE Insertions (InsertionID INTEGER PRIMARY KEY, ElevationId INTEGER);
CREATE TABLE Glass (GlassID INTEGER PRIMARY KEY, InsertionId INTEGER, Weight REAL);
INSERT INTO Elevations VALUES
  (1, 10, 'L-01', 'Balta', 'S-70', 'UAB Langas', 2, 'vnt', 1.5, 250.5, 1.2, 1.5, 1.8, 5.4, 30.5, 1.1,
   'k1', 'k2', 'k3', 'k4', 'k5', 'Langas', 'Virtuvė'),
  (2, 99, 'D-02', NULL, 'S-80', NULL, 1, 'vnt', NULL, 400, 0.9, 2.1, 1.89, 6, 10, NULL,
   NULL, NULL, NULL, NULL, NULL, NULL, NULL);
INSERT INTO Insertions VALUES (1, 1), (2, 1);
INSERT INTO Glass VALUES (1, 1, 12.5), (2, 2, 7.25);
