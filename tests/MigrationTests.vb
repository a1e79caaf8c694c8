Imports System.IO
Imports HyDrawDataMigration

''' <summary>
''' The Data Migration program (002) on two libraries made from the schemas: a source library and
''' the installed one that Config.xml names.
''' </summary>
Public Class MigrationTests
    ''' <summary>
    ''' NewLibrary runs once per field, and xUnit makes a new instance for each test, so every test
    ''' gets two fresh libraries. Field initialisers run before the constructor body, so these paths
    ''' are ready when it runs.
    ''' </summary>
    Private ReadOnly Source As String = NewLibrary("Source")
    Private ReadOnly Installed As String = NewLibrary("Installed")
    ''' <summary>
    ''' The component database of each library. The tests below seed these two files and query them.
    ''' </summary>
    Private ReadOnly SourceComponents As String = Path.Combine(Source, "ComponentData.mdb")
    Private ReadOnly InstalledComponents As String = Path.Combine(Installed, "ComponentData.mdb")

    ''' <summary>
    ''' The utility treats the installed library as its data folder. Its symbol library is the
    ''' "Symbol Library" folder beside that data folder, under the same parent.
    ''' </summary>
    Public Sub New()
        Dim u = NewUtility() : u.DataPath = Installed : u.SymbolLibraryPath = Path.Combine(Path.GetDirectoryName(Installed), "Symbol Library")
        ' These are shared module fields, so each test overwrites what the last one set. The
        ' assembly-wide DisableTestParallelization keeps two tests from changing them at once.
        PublicModule_New.oUtility = u
        PublicModule.mvarComponentData = New HyDrawDataManger.ComponentData("", Nothing)
        PublicModule.SourceDataPath = Source
        PublicModule.DestinationDataPath = Installed
        ' Both libraries register the same symbol library row. A lookup by its name therefore
        ' finds a match in the source and in the installed library.
        For Each DataPath As String In {Source, Installed}
            Run(Path.Combine(DataPath, "HyDrawData.mdb"), "INSERT INTO LibraryDetails (LibraryName, DatabaseName, SymbolLibraryPath) VALUES ('Hydraulic Symbols', 'HydraulicGenericData.mdb', 'Hydraulic Symbols')")
        Next
        ' The seed holds type Valve with ID 7 and type Fitting with ID 8, and one manufacturer
        ' with ID 4. Its models are V-100 (ID 1), V-200 (ID 2) and F-1 (ID 3), and F-1 appears in
        ' ComponentAccessories with V-100. V-100 links to the symbols Valve4x2 and Valve4x3, and
        ' V-200 links to Valve2x2. Two documents sit in the sub folder Valves.
        Run(SourceComponents,
            "INSERT INTO ComponentTypes VALUES (7, 'Valve', 'V', 1, 1, 0), (8, 'Fitting', 'F', 0, 1, 0)",
            "INSERT INTO Manufacturer VALUES (4, 'Acme')",
            "INSERT INTO Components VALUES (1, 'V-100', 'Valve one', 4, 7, 'V100', 1), (2, 'V-200', 'Valve two', 4, 7, 'V200', 1), (3, 'F-1', 'Fitting', 4, 8, 'F', 1)",
            "INSERT INTO ComponentProperties VALUES (1, 2, 'PN-100'), (2, 2, 'PN-200'), (3, 2, 'PN-F1')",
            "INSERT INTO ComponentAccessories VALUES (1, 3, 1)",
            "INSERT INTO SymbolComponentLink VALUES ('Valve4x2', 1, 1), ('Valve4x3', 1, 1), ('Valve2x2', 2, 1)",
            "INSERT INTO DocumentMainFolders VALUES (1, 'C:\Docs')",
            "INSERT INTO DocumentSubFolders VALUES (1, 'Valves', 1)",
            "INSERT INTO DocumentDescription VALUES (1, 'Data Sheet')",
            "INSERT INTO Document VALUES (1, 'v100.pdf', 1, 1), (2, 'v200.pdf', 1, 1)")
    End Sub

    ''' <summary>
    ''' The asserts compare the result with a single value. Queries that match many rows therefore
    ''' fold them with group_concat over an ordered subquery.
    ''' </summary>
    Private Function InstalledValue(ByVal Sql As String) As Object
        Return Query(InstalledComponents, Sql)
    End Function

    ''' <summary>
    ''' This calls libc's readlink, which returns the length of the link target without a
    ''' terminating null, or -1 on failure. It ties OpenHandles to a system with /proc.
    ''' </summary>
    Private Declare Function readlink Lib "libc" (ByVal Link As String, ByVal Target As Byte(), ByVal Size As Integer) As Integer

    ''' <summary>How many files of this process are open on the database.</summary>
    Private Function OpenHandles(ByVal DatabaseFile As String) As Integer
        ' The buffer holds 4096 bytes. A target longer than that comes back cut short and then
        ' never equals the database path.
        Dim Target(4095) As Byte
        Dim Count As Integer = 0
        ' Each entry of /proc/self/fd is a link to the file that a descriptor of this process has
        ' open. Counting the entries whose target equals the path gives the number of descriptors
        ' still on the database. The match is exact, so the path must be absolute in the form the
        ' kernel reports.
        For Each Link As String In Directory.GetFileSystemEntries("/proc/self/fd")
            Dim Length As Integer = readlink(Link, Target, Target.Length)
            ' Length > 0 skips failed reads, such as a descriptor that closes between the listing
            ' and the readlink.
            If Length > 0 AndAlso Text.Encoding.UTF8.GetString(Target, 0, Length) = DatabaseFile Then Count += 1
        Next
        Return Count
    End Function

    <Fact>
    Public Sub TheConnectionsTabAndTheModelLookupCloseTheSourceDatabases()
        ' One line type and one material give the connections tab rows to load. The handle count
        ' is taken while each form is still alive, so a connection the form kept open would be
        ' counted.
        Run(Path.Combine(Source, "HyDrawData.mdb"), "INSERT INTO ConnectionLineType VALUES (1, 'Hose')", "INSERT INTO PipeNTubeMaterial VALUES (1, 'Rubber')")
        Using oForm As New FConnections
            oForm.Show()
            Assert.Equal(0, OpenHandles(Path.Combine(Source, "HyDrawData.mdb")))
        End Using
        Using oForm As New FModelData
            oForm.getModelCodeIDbyModelCode("V-100")
            Assert.Equal(0, OpenHandles(SourceComponents))
        End Using
    End Sub

    <Fact>
    Public Sub AModelIsImportedWithTheInstalledLibrarysIDOfItsTypeName()
        ' The installed library holds Valve under ID 3, while the source holds it under ID 7. The
        ' assert expects the imported V-100 to resolve to the installed type by its name.
        Run(InstalledComponents, "INSERT INTO ComponentTypes VALUES (3, 'Valve', 'V', 1, 1, 0)")
        Using oForm As New FModelData
            oForm.Show()
            ' DoEvents runs the work queued on the message loop by Show, so the grid is filled
            ' before OK is clicked.
            Application.DoEvents()
            Answering(Sub() oForm.BtnOk.PerformClick())
        End Using
        Assert.Equal("Valve", InstalledValue("SELECT t.ComponentType FROM Components c, ComponentTypes t WHERE c.ComponentTypeID = t.ComponentTypeID AND c.ModelCode = 'V-100'"))
    End Sub

    <Fact>
    Public Sub HelpWithoutTheLibraryManagerBesideTheProgramLeavesTheProgramOpen()
        ' The executable is expected beside the test assembly. It is renamed away so the help
        ' click cannot find it, and the Finally renames it back so the later help test still finds
        ' it.
        Dim Manager As String = Path.Combine(Path.GetDirectoryName(GetType(FMigrateData).Assembly.Location), "HyDraw Library Manager 2021.exe")
        File.Move(Manager, Manager & ".away")
        Try
            Using oForm As New FMigrateData
                oForm.TsbhelpToolStripMenuItem.PerformClick()
                Assert.False(oForm.IsDisposed)
            End Using
        Finally
            File.Move(Manager & ".away", Manager)
        End Try
    End Sub

    <Fact>
    Public Sub TheComponentsTabImportsTheSelectedModelsWithTheirPropertiesAndSymbols()
        ' F-1 is already installed. With three source models, the grid is expected to list only
        ' the two that are not yet in the installed library.
        Run(InstalledComponents, "INSERT INTO Components (ModelCode, ComponentTypeID, ApplicationID) VALUES ('F-1', 8, 1)")
        Using oForm As New FModelData
            oForm.Show()
            Application.DoEvents()
            Assert.Equal(2, oForm.DataGridView1.Rows.Count)
            For Each oRow As DataGridViewRow In oForm.DataGridView1.Rows
                oRow.Selected = True
            Next
            Answering(Sub() oForm.BtnOk.PerformClick())

            ' The count label reports two imported models. Column 5 of the second row carries the
            ' import result as its tooltip.
            Assert.Equal("2", oForm.labelCount.Text)
            Assert.Equal("Successful Import", oForm.DataGridView1.Rows(1).Cells(5).ToolTipText)
        End Using
        ' The installed library had no Valve type before this import, and afterwards ID 7 names
        ' Valve there, as in the source.
        Assert.Equal("Valve", InstalledValue("SELECT ComponentType FROM ComponentTypes WHERE ComponentTypeID = 7"))
        Assert.Equal("PN-100", InstalledValue("SELECT PropertyValue FROM ComponentProperties p, Components c WHERE p.ModelCodeID = c.ModelCodeID AND c.ModelCode = 'V-100'"))
        Assert.Equal("Acme", InstalledValue("SELECT Manufacturer FROM Manufacturer m, Components c WHERE m.ManufacturerID = c.ManufacturerID AND c.ModelCode = 'V-200'"))
        ' V-100 brings both of its symbol links.
        Assert.Equal("Valve4x2,Valve4x3", InstalledValue("SELECT group_concat(SymbolName) FROM (SELECT SymbolName FROM SymbolComponentLink l, Components c WHERE l.ModelCodeID = c.ModelCodeID AND c.ModelCode = 'V-100' ORDER BY SymbolName)"))
        ' The join only finds the row if F-1, already installed before the import, carries its
        ' source property and is listed as an accessory.
        Assert.Equal("PN-F1", InstalledValue("SELECT PropertyValue FROM ComponentProperties p, Components c, ComponentAccessories a WHERE p.ModelCodeID = c.ModelCodeID AND c.ModelCodeID = a.AccessoryModelCodeID AND c.ModelCode = 'F-1'"))
    End Sub

    <Fact>
    Public Sub ChangeComponentTypeListsTheSourceLibrarysTypesAndTheModelIsImportedWithTheOneChosen()
        ' Check Valve exists only in the source and Motor only in the installed library. The
        ' expected list at the end names the three source types in sorted order and leaves out
        ' Motor.
        Run(SourceComponents, "INSERT INTO ComponentTypes VALUES (9, 'Check Valve', 'CV', 1, 1, 0)")
        Run(InstalledComponents, "INSERT INTO ComponentTypes VALUES (3, 'Motor', 'M', 1, 1, 0)")
        ' ValidatePath is private, so reflection calls it. The source root must hold a "Symbol
        ' Library" folder for validation to pass.
        Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(Source), "Symbol Library"))
        Using oMigrate As New FMigrateData
            oMigrate.TxtDataPath.Text = Path.GetDirectoryName(Source)
            Assert.True(GetType(FMigrateData).GetMethod("ValidatePath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMigrate, Nothing))
        End Using
        Dim Listed As String = Nothing
        Using oForm As New FModelData
            oForm.Show()
            Application.DoEvents()
            For Each oRow As DataGridViewRow In oForm.DataGridView1.Rows
                ' Only the V-100 row ends up selected. Every other row is deselected by the same
                ' assignment.
                oRow.Selected = oRow.Cells(0).Value = "V-100"
            Next
            ' The answer reads the type list, picks Check Valve and clicks OK, then closes the
            ' dialog itself.
            Answering(Sub() oForm.BtnAssignCompType.PerformClick(), , Sub(oDialog)
                                                                          Dim oList As ListBox = oDialog.Controls.Find("ListBox1", True)(0)
                                                                          Listed = String.Join(",", oList.Items.Cast(Of String))
                                                                          oList.SelectedItem = "Check Valve"
                                                                          CType(oDialog.Controls.Find("BtnOK", True)(0), Button).PerformClick()
                                                                          oDialog.Close()
                                                                      End Sub)
            Answering(Sub() oForm.BtnOk.PerformClick())
        End Using
        Assert.Equal("Check Valve,Fitting,Valve", Listed)
        Assert.Equal("Check Valve", InstalledValue("SELECT t.ComponentType FROM Components c, ComponentTypes t WHERE c.ComponentTypeID = t.ComponentTypeID AND c.ModelCode = 'V-100'"))
    End Sub

    <Fact>
    Public Sub TheDocumentsTabImportsTheSelectedDocuments()
        ' root.pdf has no sub folder, so it is not imported and not marked as imported.
        Run(SourceComponents, "INSERT INTO DocumentSubFolders VALUES (2, '', 1)", "INSERT INTO Document VALUES (3, 'root.pdf', 1, 2)")
        Using oForm As New FDocuments
            oForm.Show()
            Application.DoEvents()
            ' The grid shows three rows: the two seeded documents and root.pdf.
            Assert.Equal(3, oForm.DGVCategory.Rows.Count)
            For Each oRow As DataGridViewRow In oForm.DGVCategory.Rows
                oRow.Selected = True
            Next
            Answering(Sub() oForm.BtnOK.PerformClick())

            Assert.Equal("2", oForm.LblCount.Text)
            For Each oRow As DataGridViewRow In oForm.DGVCategory.Rows
                ' Each row shows the success tooltip exactly when it is not root.pdf.
                Assert.Equal(CStr(oRow.Cells(0).Value) <> "root.pdf", oRow.Cells(3).ToolTipText = "Successful Import")
            Next
        End Using
        ' The query checks the full chain of description, sub folder and main folder, so each
        ' imported document must keep every link.
        Assert.Equal("v100.pdf,v200.pdf", InstalledValue("SELECT group_concat(FileName) FROM (SELECT FileName FROM Document d, DocumentDescription e, DocumentSubFolders s, DocumentMainFolders m WHERE d.DescriptionID = e.DescriptionID AND e.Description = 'Data Sheet' AND d.SubFolderID = s.SubFolderID AND s.FolderName = 'Valves' AND s.FolderID = m.FolderID AND m.FolderPath = 'C:\Docs' ORDER BY FileName)"))
    End Sub

    <Fact>
    Public Sub StartImportAcceptsOnlyAFolderWithTheLibraryDatabaseAndSymbols()
        ' The root is the parent of the source data folder. Validation is expected to pass only
        ' while that root holds both the library database and the symbol library.
        Dim Root As String = Path.GetDirectoryName(Source)
        Directory.CreateDirectory(Path.Combine(Root, "Symbol Library"))
        Using oForm As New StartImport
            oForm.TxtBoxSourceLibraryPath.Text = Root
            Assert.True(oForm.ValidatePath())
            ' Once HyDrawData.mdb is deleted, validation must fail. Answering clicks away any
            ' dialog that the failure opens.
            File.Delete(Path.Combine(Source, "HyDrawData.mdb"))
            Answering(Sub() Assert.False(oForm.ValidatePath()))
        End Using
    End Sub

    <Fact>
    Public Sub ASymbolIsLinkedOnlyToTheModelsTheInstalledLibraryHolds()
        ' The installed library holds V-100 under ModelCodeID 5, not the source's 1. Valve2x2
        ' links only V-200, which the installed library lacks, so its link is dropped and Valve4x2
        ' maps to 5.
        Run(InstalledComponents, "INSERT INTO Components (ModelCodeID, ModelCode, ComponentTypeID, ApplicationID) VALUES (5, 'V-100', 7, 1)")
        Dim Names As New Collection From {"Valve4x2", "Valve2x2"}
        PublicModule.ImportmodelDataLinkedtoSymbols(Names, "Hydraulic Symbols")
        Assert.Equal("Valve4x2|5", InstalledValue("SELECT group_concat(SymbolName || '|' || ModelCodeID) FROM SymbolComponentLink"))
    End Sub

    ''' <summary>Whether the control draws anything other than its back colour.</summary>
    Private Function Inked(ByVal oControl As Control) As Boolean
        ' The method draws the whole control and scans the pixels column by column. It returns at
        ' the first pixel that differs from the back colour, so a blank control costs width times
        ' height reads.
        Using oImage As New Drawing.Bitmap(oControl.Width, oControl.Height)
            oControl.DrawToBitmap(oImage, New Drawing.Rectangle(0, 0, oControl.Width, oControl.Height))
            For x As Integer = 0 To oImage.Width - 1
                For y As Integer = 0 To oImage.Height - 1
                    ' The colours are compared as ARGB integers, because Color equality also
                    ' compares how a colour was named.
                    If oImage.GetPixel(x, y).ToArgb() <> oControl.BackColor.ToArgb() Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Fact>
    Public Sub TheStartShowsTheSourceAndInstalledLibrariesInTheHeader()
        Dim Root As String = Path.GetDirectoryName(Source)
        Directory.CreateDirectory(Path.Combine(Root, "Symbol Library"))
        Using oForm As New FMigrateData
            ' Showing the form opens the start dialog, which is modal. The answer fills in the
            ' source root and clicks OK.
            Answering(Sub() oForm.Show(), , Sub(oDialog)
                                                 CType(oDialog, StartImport).TxtBoxSourceLibraryPath.Text = Root
                                                 CType(oDialog, StartImport).BtnOK.PerformClick()
                                             End Sub)
            ' A long path may be shown cut short with trailing dots. After the dots are trimmed,
            ' the label text must be the start of the full path.
            Assert.StartsWith(oForm.LblTsbSourceDataPath.Text.TrimEnd("."c), Root)
            Assert.StartsWith(oForm.LblTsbDestinationDataPath.Text.TrimEnd("."c), Installed)
            ' Each header label must draw something besides its back colour.
            For Each oLabel As Label In {oForm.LblTsbSourceLibrary, oForm.LblTsbSourceDataPath, oForm.LblTsbDestinationLibrary, oForm.LblTsbDestinationDataPath}
                Assert.True(Inked(oLabel), oLabel.Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpLinkOfTheLibraryManagersConfigurationAndTheProgramStaysOpen()
        Using oForm As New FMigrateData
            oForm.TsbhelpToolStripMenuItem.PerformClick()
            ' strOnlineHelp is private and is read through reflection. The expected link is a file
            ' URL to the stub help page, four folders above the test assembly's folder.
            Assert.Equal("file://" & Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(FMigrateData).Assembly.Location), "..", "..", "..", "..", "stubs", "LibraryManager", "Help.html")), GetType(FMigrateData).GetField("strOnlineHelp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm))
            Assert.False(oForm.IsDisposed)
        End Using
    End Sub
End Class
