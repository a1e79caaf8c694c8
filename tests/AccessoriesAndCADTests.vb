Imports System.IO
Imports HyDrawDataMigration

''' <summary>
''' The Data Migration program's Accessories and CAD Files tabs (002) on two libraries made from the
''' schemas: a source library and the installed one that Config.xml names.
''' </summary>
Public Class AccessoriesAndCADTests
    ''' <summary>
    ''' Field initializers run once per instance, and xUnit makes a new instance for each test, so
    ''' each test builds its own Source and Installed libraries with NewLibrary.
    ''' </summary>
    Private ReadOnly Source As String = NewLibrary("Source")
    Private ReadOnly Installed As String = NewLibrary("Installed")
    ''' <summary>
    ''' Each CAD folder sits beside its library folder, under the library's parent directory. The
    ''' constructor writes these paths into the FolderPath tables, so imported drawings are expected
    ''' under InstalledCAD\Hyd.
    ''' </summary>
    Private ReadOnly SourceCAD As String = Path.Combine(Path.GetDirectoryName(Source), "CAD")
    Private ReadOnly InstalledCAD As String = Path.Combine(Path.GetDirectoryName(Installed), "CAD")

    ''' <summary>
    ''' The forms read their libraries from shared module state, so the constructor sets that state
    ''' before any test opens a form. Destination paths and the utility's DataPath all point at
    ''' Installed, and the source path points at Source.
    ''' </summary>
    Public Sub New()
        Dim u = NewUtility() : u.DataPath = Installed
        PublicModule_New.oUtility = u
        PublicModule.mvarComponentData = New HyDrawDataManger.ComponentData("", Nothing)
        PublicModule.mvrGeometry = New HyDrawLibraryManager_AddGeometry.GeometryData("", Nothing)
        PublicModule.SourceDataPath = Source
        PublicModule.DestinationDataPath = Installed
        Run(Path.Combine(Source, "HyDrawData.mdb"), "INSERT INTO LibraryDetails (LibraryName) VALUES ('Hydraulic Symbols')")
        ' V-100 (ID 1) is the parent, and F-1 and F-2 are its accessories. The check on
        ' ComponentAccessories reads them back with quantities 2 and 4. F-3 is in Components but
        ' is not linked as an accessory, so the tab lists two rows.
        Run(Path.Combine(Source, "ComponentData.mdb"),
            "INSERT INTO ComponentTypes VALUES (7, 'Valve', 'V', 1, 1, 0), (8, 'Fitting', 'F', 0, 1, 0)",
            "INSERT INTO Manufacturer VALUES (4, 'Acme')",
            "INSERT INTO Components VALUES (1, 'V-100', 'Valve', 4, 7, 'V', 1), (2, 'F-1', 'Fitting one', 4, 8, 'F', 1), (3, 'F-2', 'Fitting two', 4, 8, 'F', 1), (4, 'F-3', 'Installed', 4, 8, 'F', 1)",
            "INSERT INTO ComponentProperties VALUES (2, 2, 'PN-F1')",
            "INSERT INTO ComponentAccessories VALUES (1, 2, 2), (1, 3, 4)")
        ' The installed library already has V-100, as ModelCodeID 5. Imported accessory links must
        ' therefore be re-keyed from source parent 1 to 5, which is why the checks expect "5 F-1
        ' 2,5 F-2 4" and "5 v100.dwg".
        Run(Path.Combine(Installed, "ComponentData.mdb"), "INSERT INTO Components (ModelCodeID, ModelCode, ComponentTypeID, ApplicationID) VALUES (5, 'V-100', 1, 1), (6, 'F-3', 2, 1)")
        ' The three source drawings are filed under category Valves and subfolder Hyd of
        ' SourceCAD. ComponentCADFile links component 1 (V-100) to file 1 (v100.dwg).
        Run(Path.Combine(Source, "GeometryData.mdb"),
            "INSERT INTO Category VALUES (1, 'Valves')", "INSERT INTO FolderPath VALUES (1, '" & SourceCAD & "')", "INSERT INTO SubFolders VALUES (1, 'Hyd', 1)",
            "INSERT INTO CADFiles VALUES (1, 'v100.dwg', 1, 1), (2, 'v200.dwg', 1, 1), (3, 'old.dwg', 1, 1)",
            "INSERT INTO ComponentCADFile VALUES (1, 1)")
        ' old.dwg is already in the installed CADFiles. The CAD tab lists only two of the three
        ' source files.
        Run(Path.Combine(Installed, "GeometryData.mdb"), "INSERT INTO FolderPath VALUES (1, '" & InstalledCAD & "')", "INSERT INTO CADFiles (FileName) VALUES ('old.dwg')")
        ' Only v100.dwg and v200.dwg exist on disk. Their text content lets the copy be checked
        ' byte for byte after import.
        Directory.CreateDirectory(Path.Combine(SourceCAD, "Hyd"))
        File.WriteAllText(Path.Combine(SourceCAD, "Hyd", "v100.dwg"), "v100")
        File.WriteAllText(Path.Combine(SourceCAD, "Hyd", "v200.dwg"), "v200")
    End Sub

    Private Function InstalledValue(ByVal Database As String, ByVal Sql As String) As Object
        Return Query(Path.Combine(Installed, Database), Sql)
    End Function

    <Fact>
    Public Sub TheAccessoriesTabImportsTheSelectedAccessoriesWithTheirLinks()
        ' DoEvents lets the form's load-time work fill the grid before the row count is asserted.
        Using oForm As New FAccssories
            oForm.Show()
            Application.DoEvents()
            Assert.Equal(2, oForm.DataGridView1.Rows.Count)
            For Each oRow As DataGridViewRow In oForm.DataGridView1.Rows
                oRow.Selected = True
            Next
            ' The click is wrapped in Answering so that message boxes shown during the import are
            ' answered and the click returns.
            Answering(Sub() oForm.BtnOk.PerformClick())

            Assert.Equal("2", oForm.labelCount.Text)
            Assert.Equal("Successful Import", oForm.DataGridView1.Rows(1).Cells(5).ToolTipText)
        End Using
        ' The installed library had no Fitting type. Exactly one is added, with HasSymbol 0.
        Assert.Equal(1L, InstalledValue("ComponentData.mdb", "SELECT count(*) FROM ComponentTypes WHERE ComponentType = 'Fitting' AND HasSymbol = 0"))
        Assert.Equal("PN-F1", InstalledValue("ComponentData.mdb", "SELECT PropertyValue FROM ComponentProperties p, Components c WHERE p.ModelCodeID = c.ModelCodeID AND c.ModelCode = 'F-1'"))
        ' The inner ORDER BY Qty fixes the order group_concat sees, so the joined string is
        ' stable: quantity 2 comes before 4.
        Assert.Equal("5 F-1 2,5 F-2 4", InstalledValue("ComponentData.mdb", "SELECT group_concat(a.ModelCodeID || ' ' || c.ModelCode || ' ' || a.Qty) FROM (SELECT * FROM ComponentAccessories ORDER BY Qty) a, Components c WHERE a.AccessoryModelCodeID = c.ModelCodeID"))
    End Sub

    <Fact>
    Public Sub TheCADFilesTabCopiesTheSelectedFilesIntoTheInstalledLibraryAndLinksThem()
        Using oForm As New FCADFiles
            oForm.Show()
            Application.DoEvents()
            Assert.Equal(2, oForm.DGVCADFiles.Rows.Count)
            For Each oRow As DataGridViewRow In oForm.DGVCADFiles.Rows
                oRow.Selected = True
            Next
            Answering(Sub() oForm.BtnOk.PerformClick())

            Assert.Equal("2", oForm.labelCount.Text)
            Assert.Equal("Successful Import", oForm.DGVCADFiles.Rows(0).Cells(4).ToolTipText)
        End Using
        ' The file's text shows it was copied from SourceCAD\Hyd into the same subfolder name
        ' under InstalledCAD.
        Assert.Equal("v200", File.ReadAllText(Path.Combine(InstalledCAD, "Hyd", "v200.dwg")))
        ' Both new rows must resolve through Category, SubFolders and FolderPath to Valves, Hyd
        ' and InstalledCAD. The inner ORDER BY keeps the joined names in a fixed order.
        Assert.Equal("v100.dwg,v200.dwg", InstalledValue("GeometryData.mdb", "SELECT group_concat(FileName) FROM (SELECT FileName FROM CADFiles f, Category c, SubFolders s, FolderPath p WHERE f.CategoryID = c.CategoryID AND c.CategoryName = 'Valves' AND f.SubFolderID = s.SubFolderID AND s.FolderName = 'Hyd' AND s.FolderID = p.ID AND p.FolderPath = '" & InstalledCAD & "' ORDER BY FileName)"))
        Assert.Equal("5 v100.dwg", InstalledValue("GeometryData.mdb", "SELECT group_concat(l.CompID || ' ' || f.FileName) FROM ComponentCADFile l, CADFiles f WHERE l.FileID = f.ID"))
    End Sub

    <Fact>
    Public Sub ACADFileMissingOnDiskIsLoggedAndNotAdded()
        ' v100.dwg is removed before the form opens, so it is still listed; row 0 is the one whose
        ' status is checked.
        File.Delete(Path.Combine(SourceCAD, "Hyd", "v100.dwg"))
        Using oForm As New FCADFiles
            oForm.Show()
            Application.DoEvents()
            Answering(Sub() oForm.BtnOk.PerformClick())

            Assert.Equal("Error in import view log file.", oForm.DGVCADFiles.Rows(0).Cells(4).ToolTipText)
        End Using
        Assert.Contains("Exception in import CAD files." & "Could not find file", File.ReadAllText("C:\VEST\ImportLibrary.log"))
        ' The log text must contain the source library folder's name, which shows that the failing
        ' path is written to the log.
        Assert.Contains(Path.GetFileName(Path.GetDirectoryName(Source)), File.ReadAllText("C:\VEST\ImportLibrary.log"))
        Assert.Equal(0L, InstalledValue("GeometryData.mdb", "SELECT count(*) FROM CADFiles WHERE FileName = 'v100.dwg'"))
    End Sub
End Class
