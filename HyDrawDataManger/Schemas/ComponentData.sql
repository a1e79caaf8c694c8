-- ComponentData.mdb of a library's Data folder: models, their properties, component types,
-- manufacturers, documents and the links of models to symbols.
-- Make it with: sqlite3 "<library>/Data/ComponentData.mdb" < ComponentData.sql
CREATE TABLE ComponentTypes (ComponentTypeID INTEGER PRIMARY KEY AUTOINCREMENT, ComponentType TEXT COLLATE NOCASE, ComponentCode TEXT COLLATE NOCASE, HasSymbol BOOLEAN DEFAULT 0, ApplicationID INTEGER, ComponentTypeGroupID INTEGER);
CREATE TABLE Components (ModelCodeID INTEGER PRIMARY KEY AUTOINCREMENT, ModelCode TEXT COLLATE NOCASE, Description TEXT COLLATE NOCASE, ManufacturerID INTEGER, ComponentTypeID INTEGER, BaseModel TEXT COLLATE NOCASE, ApplicationID INTEGER);
CREATE TABLE Manufacturer (ManufacturerID INTEGER PRIMARY KEY AUTOINCREMENT, Manufacturer TEXT COLLATE NOCASE);
-- DataType: Text, Numeric, YesNo or Currency.
CREATE TABLE Properties (PropertyID INTEGER PRIMARY KEY AUTOINCREMENT, InternalName TEXT COLLATE NOCASE, DisplayName TEXT COLLATE NOCASE, DataType TEXT COLLATE NOCASE);
CREATE TABLE ComponentTypeProperties (ComponentTypeID INTEGER, PropertyID INTEGER);
CREATE TABLE ComponentProperties (ModelCodeID INTEGER, PropertyID INTEGER, PropertyValue TEXT COLLATE NOCASE);
CREATE TABLE SymbolComponentLink (SymbolName TEXT COLLATE NOCASE, ModelCodeID INTEGER, LibraryID INTEGER);
CREATE TABLE ComponentAccessories (ModelCodeID INTEGER, AccessoryModelCodeID INTEGER, Qty INTEGER);
CREATE TABLE ComponentDocuments (ModelCodeID INTEGER, DocumentID INTEGER);
CREATE TABLE Document (DocumentID INTEGER PRIMARY KEY AUTOINCREMENT, FileName TEXT COLLATE NOCASE, DescriptionID INTEGER, SubFolderID INTEGER);
CREATE TABLE DocumentDescription (DescriptionID INTEGER PRIMARY KEY AUTOINCREMENT, Description TEXT COLLATE NOCASE);
CREATE TABLE DocumentSubFolders (SubFolderID INTEGER PRIMARY KEY AUTOINCREMENT, FolderName TEXT COLLATE NOCASE, FolderID INTEGER);
CREATE TABLE DocumentMainFolders (FolderID INTEGER PRIMARY KEY AUTOINCREMENT, FolderPath TEXT COLLATE NOCASE);
INSERT INTO Properties (InternalName, DisplayName, DataType) VALUES ('ModelCode', 'Model Code', 'Text'), ('PartNumber', 'Part Number', 'Text'), ('BaseModel', 'Model Family', 'Text'), ('Description', 'Description', 'Text'), ('Manufacturer', 'Manufacturer', 'Text');
