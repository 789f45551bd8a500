-- The gas database of the SprintEVO and SprintV ("SprintV V1.0.mdb" beside it): the fuels each
-- region's instruments can hold. The program opens it through the Access stand-in (SQLite),
-- whose Jet* declared types give back the types Jet gives (Short, Single, Text).
-- Rebuild the file from this text:  sqlite3 "SprintV V1.0.mdb" < "SprintV V1.0.sql"
CREATE TABLE Fuels (
	ID JetShort PRIMARY KEY,
	Name JetText,
	Constant0 JetSingle,
	Constant1 JetSingle,
	Constant2 JetSingle,
	Constant3 JetSingle,
	Constant4 JetSingle,
	Constant5 JetSingle,
	Constant6 JetSingle,
	Constant7 JetSingle,
	Category JetShort,
	RegionCode JetShort
);
INSERT INTO Fuels VALUES (1, 'Natural Gas', 11.7, 0.350, 0.390, 9.0, 20.9, 38.7, 34.9, 0.0, 0, 1);
INSERT INTO Fuels VALUES (2, 'Propane', 13.7, 0.420, 0.450, 7.5, 20.9, 93.2, 86.0, 0.0, 0, 1);
INSERT INTO Fuels VALUES (3, 'Butane', 14.0, 0.430, 0.460, 7.3, 20.9, 121.8, 112.4, 0.0, 0, 1);
INSERT INTO Fuels VALUES (4, 'LPG', 13.8, 0.420, 0.450, 7.4, 20.9, 100.0, 92.0, 0.0, 0, 1);
INSERT INTO Fuels VALUES (5, 'Light Oil', 15.5, 0.480, 0.510, 6.0, 20.9, 45.6, 42.7, 0.0, 1, 1);
INSERT INTO Fuels VALUES (6, 'Heavy Oil', 15.8, 0.510, 0.540, 5.5, 20.9, 43.4, 41.0, 0.0, 1, 1);
INSERT INTO Fuels VALUES (7, 'Kerosene', 15.4, 0.470, 0.500, 6.2, 20.9, 46.2, 43.1, 0.0, 1, 1);
INSERT INTO Fuels VALUES (8, 'Gas Oil', 15.5, 0.480, 0.510, 6.0, 20.9, 45.5, 42.6, 0.0, 1, 1);
INSERT INTO Fuels VALUES (9, 'Coal', 18.4, 0.630, 0.660, 4.5, 20.9, 30.0, 29.0, 0.0, 2, 1);
INSERT INTO Fuels VALUES (10, 'Wood Pellets', 20.3, 0.650, 0.690, 4.0, 20.9, 18.0, 16.5, 0.0, 2, 1);
INSERT INTO Fuels VALUES (11, 'Biogas', 16.5, 0.550, 0.600, 5.0, 20.9, 23.0, 20.7, 0.0, 0, 1);
INSERT INTO Fuels VALUES (12, 'Town Gas', 10.4, 0.330, 0.370, 10.0, 20.9, 19.0, 17.0, 0.0, 0, 1);
INSERT INTO Fuels VALUES (101, 'Natural Gas', 11.7, 0.350, 0.390, 9.0, 20.9, 38.7, 34.9, 0.0, 0, 2);
INSERT INTO Fuels VALUES (102, 'No. 2 Oil', 15.5, 0.480, 0.510, 6.0, 20.9, 45.6, 42.7, 0.0, 1, 2);
