-- The MenuData database of a symbol library (<Symbol Library>\<Library>\MenuData\<Database>.mdb):
-- its menu folders, its pages (one row per symbol) and the dates of its last update, whose four items
-- every such database holds, undated until its first update.
-- The template that a new library copies (Templates\SymbolLibraryTemplate.mdb) is made from it.
CREATE TABLE GN_MENUDATA (NodeID INTEGER PRIMARY KEY AUTOINCREMENT, NodeName TEXT COLLATE NOCASE, ParentID INTEGER, IsStackable BOOLEAN DEFAULT 0, SortOrder INTEGER, FolderID TEXT COLLATE NOCASE);
CREATE TABLE GN_PAGEDATA (DrawingName TEXT COLLATE NOCASE, NodeID INTEGER, Path TEXT COLLATE NOCASE, IsStackable BOOLEAN DEFAULT 0, ComponentTypeID INTEGER, ApplicationID INTEGER, DateCreated DATETIME, DateModified DATETIME, DisplayOrder INTEGER, ModifiedBy TEXT COLLATE NOCASE, VESTModified DATETIME);
CREATE TABLE Last_Update_Info (Item_Name CHAR(25) COLLATE NOCASE, Update_Date DATE);
INSERT INTO Last_Update_Info (Item_Name) VALUES ('Server_Time'), ('Update_Client_Time'), ('Server_Time_DWG'), ('Update_Client_Time_DWG');
