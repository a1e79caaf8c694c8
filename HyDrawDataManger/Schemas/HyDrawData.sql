-- HyDrawData.mdb of a library's Data folder: the symbol libraries, the applications, the data's
-- unit (0 metric, 1 imperial) and the connection lines.
-- Make it with: sqlite3 "<library>/Data/HyDrawData.mdb" < HyDrawData.sql
CREATE TABLE LibraryDetails (ID INTEGER PRIMARY KEY AUTOINCREMENT, LibraryName TEXT COLLATE NOCASE, DatabaseName TEXT COLLATE NOCASE, SymbolLibraryPath TEXT COLLATE NOCASE, IsUserData BOOLEAN DEFAULT 0, IsDefaultData BOOLEAN DEFAULT 0, IsSubSystem BOOLEAN DEFAULT 0, ParentLibraryID TEXT DEFAULT '');
CREATE TABLE Applications (ApplicationID INTEGER PRIMARY KEY, ApplicationName TEXT COLLATE NOCASE);
CREATE TABLE DataUnit (UnitType INTEGER);
CREATE TABLE ConnectionLineType (LineTypeID INTEGER PRIMARY KEY AUTOINCREMENT, LineType TEXT COLLATE NOCASE);
CREATE TABLE PipeNTubeMaterial (MaterialID INTEGER PRIMARY KEY AUTOINCREMENT, Material TEXT COLLATE NOCASE);
CREATE TABLE PipesNTubes (RatedPressure DOUBLE, MaterialID INTEGER, NominalSize TEXT COLLATE NOCASE, LineTypeID INTEGER);
INSERT INTO Applications (ApplicationID, ApplicationName) VALUES (1, 'Hydraulic'), (2, 'Pneumatic'), (3, 'Electrical');
INSERT INTO DataUnit (UnitType) VALUES (1);
