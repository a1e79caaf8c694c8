Imports HyDrawLibraryManager_Utility
Imports HyDrawSystem

''' <summary>
''' The component data of a library: ComponentData.mdb in its Data folder. An empty data path means
''' the installed library (CUtility.DataPath). ModelCode, Description, BaseModel and Manufacturer
''' are columns of Components; every other property value is a row of ComponentProperties.
''' </summary>
Public Class ComponentData
    Implements IDisposable

    ''' <summary>
    ''' The folder after the constructor has replaced an empty argument with CUtility.DataPath.
    ''' GetCurrentDataUnitType reads its unit from this same folder, so the unit and the database
    ''' both come from one library.
    ''' </summary>
    Private ReadOnly mvarDataPath As String
    ''' <summary>
    ''' Every statement of this class goes through this one object. It opens a fresh connection for
    ''' each call, so no connection stays open between two calls.
    ''' </summary>
    Private ReadOnly mvarDatabase As AccessDatabase

    Public Sub New(ByVal DataPath As String, Optional ByVal Connection As Object = Nothing)
        ' Both an empty string and Nothing select the installed library, so New ComponentData("")
        ' and New ComponentData(Nothing) work on the same data.
        If String.IsNullOrEmpty(DataPath) Then DataPath = New CUtility().DataPath
        mvarDataPath = DataPath
        ' The file name is joined with a backslash, so "C:\Lib\Data" gives
        ' "C:\Lib\Data\ComponentData.mdb".
        mvarDatabase = New AccessDatabase(DataPath & "\ComponentData.mdb")
    End Sub

    ''' <summary>
    ''' AccessDatabase keeps only a connection string and closes each connection inside its own
    ''' call, so there is nothing here to release.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' Scalar returns Nothing both for no row and for a Null value, so both become an empty string
    ''' here. A lookup that finds nothing looks the same as one that finds an empty value.
    ''' </summary>
    Private Shared Function ToText(ByVal Value As Object) As String
        If Value Is Nothing Then Return String.Empty
        Return Value.ToString()
    End Function

    ''' <summary>
    ''' In this class 0 means "not found": Scalar's Nothing for a missing row becomes 0, and every
    ''' Exists method tests against it. Count(*) results also pass through here, and since they
    ''' always give one row they are never 0 merely because of a missing row.
    ''' </summary>
    Private Shared Function ToID(ByVal Value As Object) As Integer
        If Value Is Nothing Then Return 0
        Return CInt(Value)
    End Function

#Region "Properties"
    Public Function GetProperties() As DataTable
        ' Ordering by PropertyID gives the properties in the order they were numbered, not by
        ' name.
        Return mvarDatabase.Table("Select * from Properties order by PropertyID")
    End Function

    Public Function GetPropertyInternalName(ByVal DisplayName As String) As String
        ' When several properties share a display name, the first row the database returns is the
        ' one used.
        Return ToText(mvarDatabase.Scalar("Select InternalName from Properties where DisplayName=?", DisplayName))
    End Function

    Public Function GetPropertyInternalName(ByVal PropertyID As Integer) As String
        Return ToText(mvarDatabase.Scalar("Select InternalName from Properties where PropertyID=?", PropertyID))
    End Function

    Public Function GetPropertyDisplayname(ByVal InternalName As String) As String
        Return ToText(mvarDatabase.Scalar("Select DisplayName from Properties where InternalName=?", InternalName))
    End Function

    Public Function GetPropertyID(ByVal DisplayName As String) As Integer
        Return ToID(mvarDatabase.Scalar("Select PropertyID from Properties where DisplayName=?", DisplayName))
    End Function

    ''' <summary>
    ''' True when GetPropertyID finds an ID. A display name that is not found gives 0 and so False.
    ''' </summary>
    Public Function IsModelPropertyDisplayNameExists(ByVal DisplayName As String) As Boolean
        Return GetPropertyID(DisplayName) <> 0
    End Function

    Private Function IsPropertyOfDataType(ByVal InternalName As String, ByVal DataType As String) As Boolean
        ' The text in the DataType column decides the type; any count above zero counts as a
        ' match.
        Return ToID(mvarDatabase.Scalar("Select Count(*) from Properties where InternalName=? and DataType=?", InternalName, DataType)) > 0
    End Function

    Public Function IsNumericProperty(ByVal GenData As HyDrawGenData, ByVal InternalName As String) As Boolean
        ' Only the Properties table answers this: the property is numeric when its DataType is
        ' "Numeric".
        Return IsPropertyOfDataType(InternalName, "Numeric")
    End Function

    Public Function IsYesNoProperty(ByVal GenData As HyDrawGenData, ByVal InternalName As String) As Boolean
        ' The same check as IsNumericProperty, with the type text "YesNo".
        Return IsPropertyOfDataType(InternalName, "YesNo")
    End Function

    Public Function IsPropertyCurencyType(ByVal GenData As HyDrawGenData, ByVal InternalName As String) As Boolean
        ' The same check as IsNumericProperty, with the type text "Currency".
        Return IsPropertyOfDataType(InternalName, "Currency")
    End Function

    Public Function IsPropertyLinkedToComponentType(ByVal ComponentTypeID As Integer, ByVal PropertyID As Integer) As Boolean
        ' True when ComponentTypeProperties holds at least one row that pairs this type with this
        ' property.
        Return ToID(mvarDatabase.Scalar("Select Count(*) from ComponentTypeProperties where ComponentTypeID=? and PropertyID=?", ComponentTypeID, PropertyID)) > 0
    End Function
#End Region

#Region "Models"
    Public Function IsModelCodeExists(ByVal ModelCode As String) As Boolean
        Return getModelCodeIDbyModelCode(ModelCode) <> 0
    End Function

    ''' <summary>
    ''' 0 when no model has this model code.
    ''' </summary>
    Public Function getModelCodeIDbyModelCode(ByVal ModelCode As String) As Integer
        ' When a model code occurs more than once, the first row returned is the one given.
        Return ToID(mvarDatabase.Scalar("Select ModelCodeID from Components where ModelCode=?", ModelCode))
    End Function

    Public Function IsPartNumberExists(ByVal PartNumber As String) As Boolean
        Return getModelCodeIDbyPartNumber(PartNumber) <> 0
    End Function

    ''' <summary>
    ''' 0 when no model has this part number.
    ''' </summary>
    Public Function getModelCodeIDbyPartNumber(ByVal PartNumber As String) As Integer
        ' A part number is not a Components column. It is a ComponentProperties row whose property
        ' has the internal name PartNumber, so the lookup joins on PropertyID and compares the
        ' stored value as text.
        Return ToID(mvarDatabase.Scalar("Select ComponentProperties.ModelCodeID from ComponentProperties, Properties where ComponentProperties.PropertyID=Properties.PropertyID and Properties.InternalName='PartNumber' and ComponentProperties.PropertyValue=?", PartNumber))
    End Function

    Public Function GetModelCompType(ByVal ModelCode As String) As String
        ' A model code that is not found gives ID 0, which matches no Components row, so the
        ' result is an empty string.
        Return GetModelComponentType(getModelCodeIDbyModelCode(ModelCode))
    End Function

    Public Function GetModelComponentType(ByVal ModelCodeID As Integer) As String
        Return ToText(mvarDatabase.Scalar("Select ComponentTypes.ComponentType from Components, ComponentTypes where Components.ComponentTypeID=ComponentTypes.ComponentTypeID and Components.ModelCodeID=?", ModelCodeID))
    End Function

    Public Sub UpdateComponentCompType(ByVal ModelCodeID As Integer, ByVal ComponentTypeID As Integer)
        ' Only the model's type link changes; its ComponentProperties rows stay as they are.
        mvarDatabase.Execute("Update Components set ComponentTypeID=? where ModelCodeID=?", ComponentTypeID, ModelCodeID)
    End Sub

    ''' <summary>
    ''' Adds a model with its properties. The values are in the library's unit.
    ''' </summary>
    Public Function InsertCompData(ByVal oProperties As Properties, ByVal ComponentTypeID As Integer, ByVal ApplicationID As Integer, ByVal UnitType As Settings.EnumUnitType) As Boolean
        ' Any failure ends in False. Each statement commits on its own connection, so rows written
        ' before the failure remain.
        Try
            ' ModelCode, Description, Manufacturer and BaseModel are read by name and go straight
            ' into the new Components row.
            Dim ModelCode As String = oProperties("ModelCode").Value
            ' ManufacturerIDFor runs before the insert. A new manufacturer name is added to
            ' Manufacturer first and its ID is stored; a blank name stores 0.
            mvarDatabase.Execute("Insert into Components(ModelCode,Description,ManufacturerID,ComponentTypeID,BaseModel,ApplicationID) Values(?,?,?,?,?,?)",
                                 ModelCode, oProperties("Description").Value, ManufacturerIDFor(oProperties("Manufacturer").Value),
                                 ComponentTypeID, oProperties("BaseModel").Value, ApplicationID)
            ' The new model's ID is read back as the highest ModelCodeID carrying this code. Max
            ' returns a single value even where the code occurs in more than one row.
            Dim ModelCodeID As Integer = ToID(mvarDatabase.Scalar("Select Max(ModelCodeID) from Components where ModelCode=?", ModelCode))
            For Index As Integer = 0 To oProperties.Count - 1
                ' The four Components columns were written by the insert above, so only the other
                ' properties become rows. For example, a list of those four plus PartNumber adds
                ' one ComponentProperties row.
                If Not IsComponentsColumn(oProperties(Index).InternalName) Then
                    UpdatePropertyValueImport(oProperties(Index).InternalName, ModelCodeID, oProperties(Index).Value)
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each property that has a value onto the model; empty values leave the model's own.
    ''' </summary>
    Public Function UpdateComponentData(ByVal oProperties As Properties, ByVal ModelCodeID As Integer, ByRef ComponentDataLink As String, ByVal UnitType As Settings.EnumUnitType) As Boolean
        Try
            For Index As Integer = 0 To oProperties.Count - 1
                ' Blank values are skipped, so "  " leaves the stored value just as "" does. A
                ' Nothing value throws at Trim, and the Catch turns that into False. Unlike
                ' InsertCompData, the Components columns are written here too, through
                ' UpdatePropertyValueImport.
                If oProperties(Index).Value.Trim <> String.Empty Then
                    UpdatePropertyValueImport(oProperties(Index).InternalName, ModelCodeID, oProperties(Index).Value)
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function IsComponentsColumn(ByVal InternalName As String) As Boolean
        ' Names are upper-cased before matching, so "modelcode" and "ModelCode" both count as
        ' Components columns.
        Select Case InternalName.ToUpper
            Case "MODELCODE", "DESCRIPTION", "BASEMODEL", "MANUFACTURER"
                Return True
        End Select
        Return False
    End Function

    Private Function ManufacturerIDFor(ByVal Manufacturer As String) As Integer
        ' A blank name gives 0 and adds no Manufacturer row.
        If Manufacturer.Trim = String.Empty Then Return 0
        ' An unknown name is added and its new ID returned; a known name is only looked up. This
        ' path therefore never adds a second row for a name it can find.
        If Not IsManufacturerExists(Manufacturer) Then Return InsertManufacturer(Manufacturer)
        Return GetManufacturerID(Manufacturer)
    End Function

    ''' <summary>
    ''' Sets one property of a model, by its internal name.
    ''' </summary>
    Public Sub UpdatePropertyValueImport(ByVal InternalName As String, ByVal ModelCodeID As Integer, ByVal Value As String)
        ' These are the same four names that IsComponentsColumn recognises, matched without regard
        ' to case.
        Select Case InternalName.ToUpper
            Case "MODELCODE", "DESCRIPTION", "BASEMODEL"
                ' The internal name is used as the column name as given. Only the three names in
                ' this Case reach this line, and each spells a Components column.
                mvarDatabase.Execute("Update Components set " & InternalName & "=? where ModelCodeID=?", Value, ModelCodeID)
            Case "MANUFACTURER"
                mvarDatabase.Execute("Update Components set ManufacturerID=? where ModelCodeID=?", ManufacturerIDFor(Value), ModelCodeID)
            Case Else
                ' An internal name missing from Properties gives PropertyID 0.
                Dim PropertyID As Integer = ToID(mvarDatabase.Scalar("Select PropertyID from Properties where InternalName=?", InternalName))
                ' Update first, and insert only when no row changed. Execute returns the number of
                ' rows affected, so 0 means the model has no value for this property yet. The
                ' first call for a pair inserts a row; later calls update it.
                If mvarDatabase.Execute("Update ComponentProperties set PropertyValue=? where ModelCodeID=? and PropertyID=?", Value, ModelCodeID, PropertyID) = 0 Then
                    mvarDatabase.Execute("Insert into ComponentProperties(ModelCodeID,PropertyID,PropertyValue) Values(?,?,?)", ModelCodeID, PropertyID, Value)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Every property of the model ModelCodeID in the ComponentData.mdb at MdbFile (another
    ''' library's, when importing from it): the Components columns, then its other values.
    ''' </summary>
    Public Function GetModelPropertiesImport(ByVal ModelCode As String, ByVal UnitType As Settings.EnumUnitType, ByVal ModelCodeID As Integer, ByVal ComponentTypeID As Integer, ByVal MdbFile As String) As Properties
        ' The source is opened on its own AccessDatabase, not on mvarDatabase, so this object's
        ' data path plays no part in the read.
        Dim oSource As New AccessDatabase(MdbFile)
        Dim oProperties As New Properties
        ' The LEFT JOIN keeps a model that has no manufacturer; its Null Manufacturer becomes an
        ' empty string through ToText. The four column names become both internal name and display
        ' name, matching IsComponentsColumn, so InsertCompData writes them back into Components.
        Dim oModel As DataTable = oSource.Table("Select Components.ModelCode, Components.Description, Components.BaseModel, Manufacturer.Manufacturer from Components LEFT JOIN Manufacturer ON Components.ManufacturerID=Manufacturer.ManufacturerID where Components.ModelCodeID=?", ModelCodeID)
        ' An unknown ModelCodeID returns no row, so the four column properties are left out.
        If oModel.Rows.Count > 0 Then
            For Each oColumn As DataColumn In oModel.Columns
                oProperties.AddProperty(New PropertySpec With {.InternalName = oColumn.ColumnName, .Name = oColumn.ColumnName, .Value = ToText(oModel.Rows(0)(oColumn))})
            Next
        End If
        ' Each stored value comes with its property's internal and display name, as text.
        For Each oRow As DataRow In oSource.Table("Select Properties.InternalName, Properties.DisplayName, ComponentProperties.PropertyValue from ComponentProperties, Properties where ComponentProperties.PropertyID=Properties.PropertyID and ComponentProperties.ModelCodeID=?", ModelCodeID).Rows
            oProperties.AddProperty(New PropertySpec With {.InternalName = ToText(oRow(0)), .Name = ToText(oRow(1)), .Value = ToText(oRow(2))})
        Next
        Return oProperties
    End Function

    Public Function GetCurrentDataUnitType() As Settings.EnumUnitType
        ' HyDrawGenData reads the unit from the same folder as the database.
        Return New HyDrawGenData(mvarDataPath).GetCurrentDataUnitType()
    End Function
#End Region

#Region "Component types and manufacturers"
    Public Function IsComponentTypeExist(ByVal ComponentType As String, ByVal ApplicationID As Integer) As Boolean
        Return GetCompTypeIDFromCompType(ComponentType, ApplicationID) <> 0
    End Function

    ''' <summary>
    ''' 0 when the application has no component type of this name.
    ''' </summary>
    Public Function GetCompTypeIDFromCompType(ByVal ComponentType As String, ByVal ApplicationID As Integer) As Integer
        ' ApplicationID is part of the match, so the same type name under different applications
        ' gives different IDs.
        Return ToID(mvarDatabase.Scalar("Select ComponentTypeID from ComponentTypes where ComponentType=? and ApplicationID=?", ComponentType, ApplicationID))
    End Function

    ''' <summary>
    ''' The component types of the application (of every application for 0), by name; with
    ''' SymbolTypesOnly, only the types that have symbols.
    ''' </summary>
    Public Function GetComponentTypes(ByVal ApplicationID As Integer, ByVal SymbolTypesOnly As Boolean) As DataTable
        ' Each filter is written as "(test or off-switch)", and the ? markers are positional, so
        ' ApplicationID is passed twice and then SymbolTypesOnly. With ApplicationID 0 and
        ' SymbolTypesOnly False, both switches are true and every type is returned.
        Return mvarDatabase.Table("Select ComponentTypeID, ComponentType from ComponentTypes where (ApplicationID=? or ?=0) and (HasSymbol=True or ?=False) order by ComponentType", ApplicationID, ApplicationID, SymbolTypesOnly)
    End Function

    Public Function GetCompTypeFromCompTypeID(ByVal ComponentTypeID As Integer) As String
        Return ToText(mvarDatabase.Scalar("Select ComponentType from ComponentTypes where ComponentTypeID=?", ComponentTypeID))
    End Function

    Public Function IsManufacturerExists(ByVal Manufacturer As String) As Boolean
        Return GetManufacturerID(Manufacturer) <> 0
    End Function

    Public Function InsertManufacturer(ByVal Manufacturer As String) As Integer
        ' There is no existence check here; ManufacturerIDFor checks before calling. The ID is
        ' read back by name, so with duplicate names the first row found is returned.
        mvarDatabase.Execute("Insert into Manufacturer(Manufacturer) Values(?)", Manufacturer)
        Return GetManufacturerID(Manufacturer)
    End Function

    Public Function GetManufacturerID(ByVal Manufacturer As String) As Integer
        Return ToID(mvarDatabase.Scalar("Select ManufacturerID from Manufacturer where Manufacturer=?", Manufacturer))
    End Function
#End Region

#Region "Symbols"
    Public Sub LinkComponentToSymbol(ByVal DrawingName As String, ByVal ModelCodeID As Integer, ByVal LibraryID As Integer)
        ' One link row is added per call; nothing checks for an existing link first.
        mvarDatabase.Execute("Insert into SymbolComponentLink(SymbolName,ModelCodeID,LibraryID) Values(?,?,?)", DrawingName, ModelCodeID, LibraryID)
    End Sub

    ''' <summary>
    ''' The ModelCodeID and LibraryID of each model of the application that is linked to the symbol.
    ''' </summary>
    Public Function GetModelDataLinkedToSymbol(ByVal DrawingName As String, ByVal ApplicationID As Integer) As DataTable
        ' The join to Components keeps only links whose model belongs to the given application.
        Return mvarDatabase.Table("Select SymbolComponentLink.ModelCodeID, SymbolComponentLink.LibraryID from SymbolComponentLink, Components where SymbolComponentLink.ModelCodeID=Components.ModelCodeID and SymbolComponentLink.SymbolName=? and Components.ApplicationID=?", DrawingName, ApplicationID)
    End Function

    ''' <summary>
    ''' The symbols linked to the manufacturer's models, in the library LibraryID or, for 0, in any.
    ''' </summary>
    Public Function GetSymbolsLinkedToManufacturer(ByVal Manufacturer As String, ByVal LibraryID As Integer) As DataTable
        ' Distinct gives each symbol once even when several of the manufacturer's models link to
        ' it. LibraryID is passed twice, as in GetComponentTypes.
        Return mvarDatabase.Table("Select Distinct SymbolComponentLink.SymbolName from SymbolComponentLink, Components, Manufacturer where SymbolComponentLink.ModelCodeID=Components.ModelCodeID and Components.ManufacturerID=Manufacturer.ManufacturerID and Manufacturer.Manufacturer=? and (SymbolComponentLink.LibraryID=? or ?=0)", Manufacturer, LibraryID, LibraryID)
    End Function
#End Region

#Region "Documents"
    Public Sub AddDocsDescription(ByVal Description As String)
        ' A row is added only when the description is missing, so this path never repeats a
        ' description text.
        If GetDocsDescriptionId(Description) = 0 Then mvarDatabase.Execute("Insert into DocumentDescription(Description) Values(?)", Description)
    End Sub

    Public Function GetDocsDescriptionId(ByVal Description As String) As Integer
        Return ToID(mvarDatabase.Scalar("Select DescriptionID from DocumentDescription where Description=?", Description))
    End Function

    ''' <summary>
    ''' A root folder that starts with "http" is a web folder.
    ''' </summary>
    Public Sub InsertDocsMainFolder(ByVal RootFolder As String, ByVal IsWebFolder As Boolean)
        ' Only FolderPath is matched and stored; a path already present is not added again.
        If GetDocsMainFolderID(RootFolder) = 0 Then mvarDatabase.Execute("Insert into DocumentMainFolders(FolderPath) Values(?)", RootFolder)
    End Sub

    Public Function GetDocsMainFolderID(ByVal RootFolder As String) As Integer
        Return ToID(mvarDatabase.Scalar("Select FolderID from DocumentMainFolders where FolderPath=?", RootFolder))
    End Function

    Public Sub InsertDocsSubFolder(ByVal SubFolder As String, ByVal RootFolderID As Integer)
        ' Sub folders are matched by name and root folder together, so the same name under two
        ' roots gives two rows.
        If GetDocsSubFolderID(SubFolder, RootFolderID) = 0 Then mvarDatabase.Execute("Insert into DocumentSubFolders(FolderName,FolderID) Values(?,?)", SubFolder, RootFolderID)
    End Sub

    Private Function GetDocsSubFolderID(ByVal SubFolder As String, ByVal RootFolderID As Integer) As Integer
        Return ToID(mvarDatabase.Scalar("Select SubFolderID from DocumentSubFolders where FolderName=? and FolderID=?", SubFolder, RootFolderID))
    End Function

    ''' <summary>
    ''' The description, root folder and sub folder of a document, added where they are missing.
    ''' </summary>
    Private Sub DocumentPlace(ByVal Description As String, ByVal SubFolder As String, ByVal RootFolder As String, ByVal IsWebFolder As Boolean, ByRef DescriptionID As Integer, ByRef SubFolderID As Integer)
        ' Each add is followed by a lookup, so the IDs come back whether the row was just added or
        ' already existed.
        AddDocsDescription(Description)
        DescriptionID = GetDocsDescriptionId(Description)
        InsertDocsMainFolder(RootFolder, IsWebFolder)
        Dim RootFolderID As Integer = GetDocsMainFolderID(RootFolder)
        ' The root folder is resolved first because a sub folder row needs its root's ID.
        InsertDocsSubFolder(SubFolder, RootFolderID)
        SubFolderID = GetDocsSubFolderID(SubFolder, RootFolderID)
    End Sub

    Public Sub InsertDocuments(ByVal FileName As String, ByVal Description As String, ByVal SubFolder As String, ByVal RootFolder As String, ByVal IsWebFolder As Boolean)
        Dim DescriptionID, SubFolderID As Integer
        DocumentPlace(Description, SubFolder, RootFolder, IsWebFolder, DescriptionID, SubFolderID)
        ' One Document row is added per call. isDocumentExists tells whether the file name is
        ' already present.
        mvarDatabase.Execute("Insert into Document(FileName,DescriptionID,SubFolderID) Values(?,?,?)", FileName, DescriptionID, SubFolderID)
    End Sub

    Public Sub InsertDocumentsCopy(ByVal FileName As String, ByVal Description As String, ByVal SubFolder As String, ByVal RootFolder As String, ByVal IsWebFolder As Boolean)
        ' Identical to InsertDocuments.
        InsertDocuments(FileName, Description, SubFolder, RootFolder, IsWebFolder)
    End Sub

    Public Sub UpdateDocument(ByVal OldFileName As String, ByVal NewFileName As String, ByVal Description As String, ByVal SubFolder As String, ByVal RootFolder As String, ByVal IsWebFolder As Boolean)
        Dim DescriptionID, SubFolderID As Integer
        DocumentPlace(Description, SubFolder, RootFolder, IsWebFolder, DescriptionID, SubFolderID)
        ' Rows are matched by their old file name, so every row with that name is changed. New
        ' descriptions and folders are added first by DocumentPlace.
        mvarDatabase.Execute("Update Document set FileName=?, DescriptionID=?, SubFolderID=? where FileName=?", NewFileName, DescriptionID, SubFolderID, OldFileName)
    End Sub

    Public Function GetDocumentID(ByVal FileName As String) As Integer
        ' With duplicate file names, the first row returned gives the ID.
        Return ToID(mvarDatabase.Scalar("Select DocumentID from Document where FileName=?", FileName))
    End Function

    Public Function isDocumentExists(ByVal FileName As String) As Boolean
        ' True when GetDocumentID finds an ID; a file name that is not found gives 0 and so False.
        Return GetDocumentID(FileName) <> 0
    End Function

    Public Sub InsertDocsLink(ByVal ModelCodeID As Integer, ByVal DocumentID As Integer)
        ' One link row is added per call, with no existence check.
        mvarDatabase.Execute("Insert into ComponentDocuments(ModelCodeID,DocumentID) Values(?,?)", ModelCodeID, DocumentID)
    End Sub
#End Region
End Class
