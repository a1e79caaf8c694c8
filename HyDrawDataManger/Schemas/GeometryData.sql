-- GeometryData.mdb of a library's Data folder: the CAD files and their links to models.
-- Make it with: sqlite3 "<library>/Data/GeometryData.mdb" < GeometryData.sql
CREATE TABLE CADFiles (ID INTEGER PRIMARY KEY AUTOINCREMENT, FileName TEXT COLLATE NOCASE, CategoryID INTEGER, SubFolderID INTEGER);
CREATE TABLE Category (CategoryID INTEGER PRIMARY KEY AUTOINCREMENT, CategoryName TEXT COLLATE NOCASE);
CREATE TABLE SubFolders (SubFolderID INTEGER PRIMARY KEY AUTOINCREMENT, FolderName TEXT COLLATE NOCASE, FolderID INTEGER);
CREATE TABLE FolderPath (ID INTEGER PRIMARY KEY AUTOINCREMENT, FolderPath TEXT COLLATE NOCASE);
CREATE TABLE ComponentCADFile (CompID INTEGER, FileID INTEGER);
