Imports System.IO
Imports HyDrawDataManger
Imports HyDrawLibraryManager_Utility
Imports HyDrawSystem

Public Class DataLayerTests
    ''' <summary>
    ''' Each test instance gets a fresh library, so inserts in one test do not reach another.
    ''' </summary>
    Private ReadOnly DataPath As String = NewLibrary("DataLayer")
    Private ReadOnly ComponentFile As String = Path.Combine(DataPath, "ComponentData.mdb")

    Public Sub New()
        ' Type 1 (the Pump row inserted here) is linked to every property except Sealed. The link
        ' check for Sealed therefore expects False.
        Run(ComponentFile,
            "INSERT INTO ComponentTypes (ComponentType, HasSymbol, ApplicationID) VALUES ('Pump', 1, 1)",
            "INSERT INTO Properties (InternalName, DisplayName, DataType) VALUES ('RatedFlow', 'Rated Flow', 'Numeric'), ('Price', 'Price', 'Currency'), ('Sealed', 'Sealed', 'YesNo')",
            "INSERT INTO ComponentTypeProperties (ComponentTypeID, PropertyID) SELECT 1, PropertyID FROM Properties WHERE InternalName <> 'Sealed'")
    End Sub

    ''' <summary>
    ''' Each key is used as both InternalName and Name. Only ModelCode, Manufacturer and PartNumber
    ''' vary; Description, BaseModel and RatedFlow always hold "Gear pump", "GP" and "12.5".
    ''' </summary>
    Private Function Model(ByVal ModelCode As String, ByVal Manufacturer As String, ByVal PartNumber As String) As Properties
        Dim oProperties As New Properties
        For Each Value As String() In {({"ModelCode", ModelCode}), ({"Description", "Gear pump"}), ({"BaseModel", "GP"}), ({"Manufacturer", Manufacturer}), ({"PartNumber", PartNumber}), ({"RatedFlow", "12.5"})}
            oProperties.AddProperty(New PropertySpec With {.InternalName = Value(0), .Name = Value(0), .Value = Value(1)})
        Next
        Return oProperties
    End Function

    <Fact>
    Public Sub AModelIsInsertedWithItsPropertiesAndReadBack()
        Dim oData As New ComponentData(DataPath, Nothing)
        ' The type is looked up as "pump" while the row holds "Pump". The later GetModelCompType
        ' check returning "Pump" shows this lookup finds the stored row.
        Dim TypeID As Integer = oData.GetCompTypeIDFromCompType("pump", 1)
        Assert.True(oData.InsertCompData(Model("GP-10", "Acme", "PN-10"), TypeID, 1, Settings.EnumUnitType.kImperial))
        ' The second model's manufacturer differs only in case ("ACME" against "Acme"). The
        ' Manufacturer count of 1 shows the insert reuses the existing row rather than adding one.
        Assert.True(oData.InsertCompData(Model("GP-20", "ACME", "PN-20"), TypeID, 1, Settings.EnumUnitType.kImperial))

        ' Looked up in lower case. The equality with the part-number lookup shows it finds GP-10.
        Dim ModelCodeID As Integer = oData.getModelCodeIDbyModelCode("gp-10")
        Assert.Equal(ModelCodeID, oData.getModelCodeIDbyPartNumber("PN-10"))
        Assert.Equal("Pump", oData.GetModelCompType("GP-10"))
        ' A part number with no model gives 0 rather than an error.
        Assert.Equal(0, oData.getModelCodeIDbyPartNumber("PN-99"))
        Dim oRead As Properties = oData.GetModelPropertiesImport("GP-10", Settings.EnumUnitType.kImperial, ModelCodeID, TypeID, ComponentFile)
        Assert.Equal("Acme", oRead("Manufacturer").Value)
        Assert.Equal("12.5", oRead("RatedFlow").Value)
        Assert.Equal("GP", oRead("BaseModel").Value)
        Assert.Equal(1L, Query(ComponentFile, "SELECT COUNT(*) FROM Manufacturer"))

        Dim Link As String = String.Empty
        Dim oUpdate As New Properties
        oUpdate.AddProperty(New PropertySpec With {.InternalName = "RatedFlow", .Value = "14"})
        ' An empty Description is passed in the update. The read-back still shows "Gear pump", so
        ' empty values do not overwrite stored ones, while RatedFlow 14 does replace 12.5.
        oUpdate.AddProperty(New PropertySpec With {.InternalName = "Description", .Value = ""})
        Assert.True(oData.UpdateComponentData(oUpdate, ModelCodeID, Link, Settings.EnumUnitType.kImperial))
        oRead = oData.GetModelPropertiesImport("GP-10", Settings.EnumUnitType.kImperial, ModelCodeID, TypeID, ComponentFile)
        Assert.Equal("14", oRead("RatedFlow").Value)
        Assert.Equal("Gear pump", oRead("Description").Value)
    End Sub

    <Fact>
    Public Sub PropertiesKeepTheirDataTypesAndLinks()
        Dim oData As New ComponentData(DataPath, Nothing)
        ' HyDrawGenData opens the same library and is passed to each data-type check.
        Dim oGenData As New HyDrawGenData(DataPath, Nothing)
        Assert.True(oData.IsNumericProperty(oGenData, "RatedFlow"))
        ' Price is stored as Currency, so it counts as currency but not as numeric; each type
        ' check answers only for its own DataType.
        Assert.False(oData.IsNumericProperty(oGenData, "Price"))
        Assert.True(oData.IsPropertyCurencyType(oGenData, "Price"))
        Assert.True(oData.IsYesNoProperty(oGenData, "Sealed"))
        Assert.Equal("RatedFlow", oData.GetPropertyInternalName("Rated Flow"))
        Assert.True(oData.IsPropertyLinkedToComponentType(1, oData.GetPropertyID("Price")))
        Assert.False(oData.IsPropertyLinkedToComponentType(1, oData.GetPropertyID("Sealed")))
        ' The Hydraulic application and its ID 1 are not inserted by this test.
        Assert.Equal(1, oGenData.GetApplicationID("Hydraulic"))
        Assert.Equal(Settings.EnumUnitType.kImperial, oData.GetCurrentDataUnitType())
    End Sub

    <Fact>
    Public Sub ADocumentIsFiledOnceAndLinked()
        Dim oData As New ComponentData(DataPath, Nothing)
        ' Both calls file a document with the same description and subfolder. The counts of 1 in
        ' DocumentSubFolders and DocumentDescription show the second call reuses those rows.
        oData.InsertDocuments("a.pdf", "Datasheet", "Pumps", "/docs", False)
        oData.InsertDocumentsCopy("b.pdf", "Datasheet", "Pumps", "/docs", False)
        ' The name is checked as "A.PDF" against the stored "a.pdf", so the existence check
        ' ignores case.
        Assert.True(oData.isDocumentExists("A.PDF"))
        Assert.Equal(1L, Query(ComponentFile, "SELECT COUNT(*) FROM DocumentSubFolders"))
        Assert.Equal(1L, Query(ComponentFile, "SELECT COUNT(*) FROM DocumentDescription"))
        oData.InsertDocsLink(7, oData.GetDocumentID("b.pdf"))
        ' b.pdf was filed second and has DocumentID 2. Query returns it as Long for model 7's
        ' link.
        Assert.Equal(2L, Query(ComponentFile, "SELECT DocumentID FROM ComponentDocuments WHERE ModelCodeID = 7"))
        ' b.pdf is renamed to c.pdf and moved to description Manual. The join shows c.pdf now
        ' points at a Manual description row.
        oData.UpdateDocument("b.pdf", "c.pdf", "Manual", "Valves", "/docs", False)
        Assert.Equal("Manual", Query(ComponentFile, "SELECT Description FROM Document, DocumentDescription WHERE Document.DescriptionID = DocumentDescription.DescriptionID AND FileName = 'c.pdf'"))
    End Sub

    <Fact>
    Public Sub LibraryPagesAreCountedAndTheLastUpdateIsKept()
        ' The menu database is placed under the Symbol Library\Hydraulic Symbols\MenuData folder
        ' beside the library, and MakeDatabase builds it from the SymbolLibrary schema.
        Dim MenuFile As String = Path.Combine(DataPath, "..", "Symbol Library", "Hydraulic Symbols", "MenuData", "HydraulicGenericData.mdb")
        MakeDatabase(MenuFile, "SymbolLibrary")
        Dim oLibrary As New LibrariesData(MenuFile, String.Empty, Nothing)
        ' Before any update has been recorded, the last update date reads as Date.MinValue.
        Assert.Equal(Date.MinValue, oLibrary.GetLastUpdateDate(False))
        ' The two top-level items get sort orders 1 and 2 and keys F1 and F2.
        oLibrary.AddMenuItem(0, "Pumps", False, 1, "F1")
        oLibrary.AddMenuItem(0, "Valves", False, 2, "F2")
        Dim NodeID As Integer = oLibrary.GetNodeIdFromMenuData("F1")
        oLibrary.AddNewSymbolDataNew("P1", NodeID, "Pumps", 1, 1, False, #1/2/2020#, #1/3/2020#, 1, #1/3/2020#, "VEST")
        oLibrary.AddNewSymbolDataNew("P2", NodeID, "Pumps", 1, 1, False, #1/2/2020#, #1/3/2020#, 2, #1/3/2020#, "VEST")
        ' P2's modified date moves to 2/3/2021. The later lookup uses "p2" in lower case and still
        ' finds that date.
        oLibrary.UpdatePageDataNew("P2", NodeID, "Pumps", False, 1, 1, #1/2/2020#, #2/3/2021#, #2/3/2021#, "VEST")
        Assert.Equal(2, oLibrary.GetNumberOfUpdates().Rows.Count)
        Assert.Equal(2, oLibrary.GetNodeDataTable(NodeID).Rows.Count)
        Assert.Equal(#2/3/2021#, oLibrary.GetDateModifiedOfSelectedItem("p2"))

        ' Making space below sort order 1 at the top level shifts Valves (F2) from 2 to 3.
        oLibrary.MakeSpaceForMenuBelow(1, 0)
        Assert.Equal(3, oLibrary.GetMenuSortOrder(oLibrary.GetNodeIdFromMenuData("F2")))
        ' Only F1 has pages, and F2's row count drops to 0, so the empty item is the one removed.
        oLibrary.DeleteUnusedMenuItem()
        Assert.Equal(0, oLibrary.GetRowCountInMenuData("F2"))

        ' The second, later date replaces the first. The True flag reads a separate value that
        ' stays at Date.MinValue.
        oLibrary.UpdateDateInLastUpdateInfoForDWG(#3/4/2022 10:20:30 AM#)
        oLibrary.UpdateDateInLastUpdateInfoForDWG(#3/5/2022 10:20:30 AM#)
        Assert.Equal(#3/5/2022 10:20:30 AM#, oLibrary.GetLastUpdateDate(False))
        Assert.Equal(Date.MinValue, oLibrary.GetLastUpdateDate(True))
    End Sub
End Class
