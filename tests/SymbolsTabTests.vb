Imports System.Drawing
Imports System.IO
Imports HyDrawDataMigration

''' <summary>
''' The Symbols tab (UpdateLibrary) and Compare of the Data Migration program, on the symbol library
''' Hydraulic Symbols of a source library and of the installed one: Valves is new (Valve2x2,
''' Valve4x2), Pump1 and Pump2 are modified in the source (Pump2 by the user in the installed one),
''' Motor is the same in both.
''' </summary>
Public Class SymbolsTabTests
    ''' <summary>
    ''' Source is the parent of the folder that NewLibrary made, and its source paths below are
    ''' built from it. Installed is the folder NewLibrary returned.
    ''' </summary>
    Private ReadOnly Source As String = Path.GetDirectoryName(NewLibrary("Source"))
    Private ReadOnly Installed As String = NewLibrary("Installed")
    ''' <summary>
    ''' The installed symbol library lives in "Symbol Library", beside the installed data folder.
    ''' </summary>
    Private ReadOnly Symbols As String = Path.Combine(Path.GetDirectoryName(Installed), "Symbol Library", "Hydraulic Symbols")
    Private ReadOnly InstalledMenuData As String = Path.Combine(Symbols, "MenuData", "HydraulicGenericData.mdb")

    Public Sub New()
        Dim u = NewUtility() : u.DataPath = Installed : u.SymbolLibraryPath = Path.GetDirectoryName(Symbols)
        PublicModule_New.oUtility = u
        PublicModule.SourceDataPath = Path.Combine(Source, "Data")
        PublicModule.SourceSymbolLibraryPath = Path.Combine(Source, "Symbol Library")
        PublicModule.DestinationDataPath = Installed
        ' The module made its HyDrawGenData when first touched, before this test named its installed library.
        GetType(PublicModule).GetField("oHyDrawGenData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, New HyDrawDataManger.HyDrawGenData(Installed, Nothing))
        ' Both libraries register the same symbol library and hold model V-100 as ModelCodeID 1 of
        ' type 7.
        For Each DataPath As String In {PublicModule.SourceDataPath, Installed}
            Run(Path.Combine(DataPath, "HyDrawData.mdb"), "INSERT INTO LibraryDetails (LibraryName, DatabaseName, SymbolLibraryPath) VALUES ('Hydraulic Symbols', 'HydraulicGenericData.mdb', 'Hydraulic Symbols')")
            Run(Path.Combine(DataPath, "ComponentData.mdb"), "INSERT INTO Components VALUES (1, 'V-100', 'Valve', 0, 7, 'V100', 1)")
        Next
        ' Only the source links Valve4x2 to model 1. The first test expects this link in the
        ' installed library after the import.
        Run(Path.Combine(PublicModule.SourceDataPath, "ComponentData.mdb"), "INSERT INTO SymbolComponentLink VALUES ('Valve4x2', 1, 1)")
        ' The source menu has the folders Valves and Pumps. Valve2x2, Valve4x2, Pump1 and Pump2
        ' were modified after they were made, and Motor was not. The installed menu has only
        ' Pumps: Pump1 and Motor are unchanged, and Pump2 carries a later local edit by another
        ' user. The last-update row feeds the label.
        MakeDatabase(Path.Combine(PublicModule.SourceSymbolLibraryPath, "Hydraulic Symbols", "MenuData", "HydraulicGenericData.mdb"), "SymbolLibrary",
                     "INSERT INTO GN_MENUDATA VALUES (1, 'Valves', 0, 0, 1, 'F-V'), (2, 'Pumps', 0, 0, 2, 'F-P')",
                     "INSERT INTO GN_PAGEDATA VALUES ('Valve2x2', 1, 'Valves', 0, 7, 1, '2024-01-01 00:00:00', '2024-03-01 00:00:00', 1, 'VEST', '2024-03-01 00:00:00'), ('Valve4x2', 1, 'Valves', 0, 7, 1, '2024-01-01 00:00:00', '2024-03-01 00:00:00', 2, 'VEST', '2024-03-01 00:00:00'),
                     ('Pump1', 2, 'Pumps', 0, 7, 1, '2024-01-01 00:00:00', '2024-03-01 00:00:00', 1, 'VEST', '2024-03-01 00:00:00'), ('Pump2', 2, 'Pumps', 0, 7, 1, '2024-01-01 00:00:00', '2024-03-01 00:00:00', 2, 'VEST', '2024-03-01 00:00:00'), ('Motor', 2, 'Pumps', 0, 7, 1, '2024-01-01 00:00:00', '2024-01-01 00:00:00', 3, 'VEST', '2024-01-01 00:00:00')")
        MakeDatabase(InstalledMenuData, "SymbolLibrary",
                     "INSERT INTO GN_MENUDATA VALUES (1, 'Pumps', 0, 0, 1, 'F-P')",
                     "INSERT INTO GN_PAGEDATA VALUES ('Pump1', 1, 'Pumps', 0, 7, 1, '2024-01-01 00:00:00', '2024-01-01 00:00:00', 1, 'VEST', '2024-01-01 00:00:00'), ('Pump2', 1, 'Pumps', 0, 7, 1, '2024-01-01 00:00:00', '2024-02-01 00:00:00', 2, 'Jane', '2024-01-01 00:00:00'), ('Motor', 1, 'Pumps', 0, 7, 1, '2024-01-01 00:00:00', '2024-01-01 00:00:00', 3, 'VEST', '2024-01-01 00:00:00')",
                     "UPDATE Last_Update_Info SET Update_Date = '2024-05-01 10:00:00' WHERE Item_Name = 'Server_Time_DWG'")
        ' Each symbol gets one gif and one dwg. For example, "Valves\Valve2x2" gives
        ' Symbols\Valves\Valvesgif\Valve2x2.gif and Symbols\Valves\Valvesdwg\Valve2x2.dwg.
        For Each Symbol As String In {"Valves\Valve2x2", "Valves\Valve4x2", "Pumps\Pump1", "Pumps\Pump2", "Pumps\Motor"}
            ' The folder name appears twice here, once as the parent and once as a stem. Adding
            ' "gif" or "dwg" to that stem names each file folder.
            Dim Folder As String = Path.Combine(PublicModule.SourceSymbolLibraryPath, "Hydraulic Symbols", "Symbols", Symbol.Split("\"c)(0), Symbol.Split("\"c)(0))
            Directory.CreateDirectory(Folder & "gif")
            Directory.CreateDirectory(Folder & "dwg")
            ' The bitmap is blank because only the file's presence matters. The leading Call is
            ' needed because a Visual Basic statement cannot begin with New.
            Call New Bitmap(40, 30).Save(Path.Combine(Folder & "gif", Symbol.Split("\"c)(1) & ".gif"), Imaging.ImageFormat.Gif)
            ' The dwg text names its symbol, so an assert can tell which file was copied where.
            File.WriteAllText(Path.Combine(Folder & "dwg", Symbol.Split("\"c)(1) & ".dwg"), "dwg of " & Symbol)
        Next
        UpdateLibrary.SetResourceManager(New VestLocalization.ResManager)
    End Sub

    ''' <summary>
    ''' The form is shown and its update check run, so the add and modify trees are filled. Callers
    ''' dispose the form with Using.
    ''' </summary>
    Private Function NewForm() As UpdateLibrary
        Dim oForm As New UpdateLibrary(Source, PublicModule.SourceSymbolLibraryPath)
        oForm.Show()
        oForm.butCheckUpdates.PerformClick()
        Return oForm
    End Function

    ''' <summary>
    ''' Clicks the folder's text, as a user does to list its symbols.
    ''' </summary>
    Private Shared Sub Click(ByVal Node As TreeNode)
        ' OnNodeMouseClick is protected, so reflection calls it. The point lies 5 pixels inside
        ' the node's bounds, so the click lands on the node's text.
        GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Node.TreeView, {New TreeNodeMouseClickEventArgs(Node, MouseButtons.Left, 1, Node.Bounds.X + 5, Node.Bounds.Y + 5)})
    End Sub

    Private Shared Function Listed(ByVal oForm As UpdateLibrary) As String
        ' The item names are joined with commas in list order. An empty list gives an empty
        ' string.
        Return String.Join(",", oForm.LstViewImages.Items.Cast(Of ListViewItem).Select(Function(o) o.Name))
    End Function

    Private Function InstalledValue(ByVal Sql As String) As Object
        Return Query(InstalledMenuData, Sql)
    End Function

    <Fact>
    Public Sub TheSourceLibrariesAreListedAndCheckForUpdatesFindsNewAndModifiedSymbolsAndImportSelectedWritesTheNewOnesAndTheDate()
        Using oForm As UpdateLibrary = NewForm()
            Assert.Equal({"Hydraulic Symbols"}, oForm.ComLibrary.Items.Cast(Of String))
            ' The database name is expected to come from the LibraryDetails row that the
            ' constructor inserted.
            Assert.Equal("HydraulicGenericData.mdb", PublicModule.DataBaseName)
            ' CStr formats the last-update time in the current culture, the same way the label is
            ' expected to.
            Assert.Equal("My last update: " & CStr(New Date(2024, 5, 1, 10, 0, 0)), oForm.lblLasteUpdated.Text)
            Assert.Equal("Valves", oForm.TVAdd.Nodes.Cast(Of TreeNode).Single().Text)
            Assert.Equal("Pumps", oForm.TVModify.Nodes.Cast(Of TreeNode).Single().Text)
            ' The new folder lists both of its symbols, and both start out selected.
            Click(oForm.TVAdd.Nodes(0))
            Assert.Equal("Valve2x2,Valve4x2", Listed(oForm))
            Assert.Equal(2, oForm.LstViewImages.SelectedItems.Count)
            Answering(Sub() oForm.BtnUpSelectedSymbols.PerformClick())
            ' After the import, the add tree is empty and the last-update label has moved on.
            Assert.Equal(0, oForm.TVAdd.Nodes.Count)
            Assert.NotEqual("My last update: " & CStr(New Date(2024, 5, 1, 10, 0, 0)), oForm.lblLasteUpdated.Text)
        End Using
        For Each Symbol As String In {"Valve2x2", "Valve4x2"}
            Assert.True(File.Exists(Path.Combine(Symbols, "Symbols", "Valves", "Valvesgif", Symbol & ".gif")))
            Assert.Equal("dwg of Valves\" & Symbol, File.ReadAllText(Path.Combine(Symbols, "Symbols", "Valves", "Valvesdwg", Symbol & ".dwg")))
        Next
        ' The two new symbols appear under the Valves node with folder ID F-V.
        Assert.Equal("Valve2x2|Valves,Valve4x2|Valves", InstalledValue("SELECT group_concat(DrawingName || '|' || NodeName) FROM (SELECT DrawingName, NodeName FROM GN_PAGEDATA p, GN_MENUDATA m WHERE p.NodeID = m.NodeID AND m.FolderID = 'F-V' ORDER BY DrawingName)"))
        Assert.NotEqual("2024-05-01 10:00:00", InstalledValue("SELECT Update_Date FROM Last_Update_Info WHERE Item_Name = 'Server_Time_DWG'"))
        ' The source link of Valve4x2 to model 1 is copied.
        Assert.Equal("Valve4x2|1", Query(Path.Combine(Installed, "ComponentData.mdb"), "SELECT group_concat(SymbolName || '|' || ModelCodeID) FROM SymbolComponentLink"))
    End Sub

    <Fact>
    Public Sub CompareImportsTheModifiedSymbolShown()
        ' The installed library already links Pump1 to model 1. The dictionary maps 1 to 1.
        Run(Path.Combine(Installed, "ComponentData.mdb"), "INSERT INTO SymbolComponentLink VALUES ('Pump1', 1, 1)")
        PublicModule_New.DesModelCodeIDList = New Dictionary(Of Integer, Integer) From {{1, 1}}
        Using oForm As UpdateLibrary = NewForm()
            oForm.TabControl1.SelectedIndex = 1
            Click(oForm.TVModify.Nodes(0))
            ' Only Pump1 is listed, because Pump2 carries a local edit and is left out at first.
            Assert.Equal("Pump1", Listed(oForm))
            ' In the compare dialog, the replace is clicked first, then Button1. Afterwards the
            ' modified list is expected to be empty.
            Answering(Sub() oForm.CompareButton.PerformClick(), , Sub(oCompare)
                                                                      CType(oCompare, Compare).ButtonReplace.PerformClick()
                                                                      CType(oCompare, Compare).Button1.PerformClick()
                                                                  End Sub)
            Assert.Equal("", Listed(oForm))
        End Using
        Assert.Equal("dwg of Pumps\Pump1", File.ReadAllText(Path.Combine(Symbols, "Symbols", "Pumps", "Pumpsdwg", "Pump1.dwg")))
        ' The installed row takes the modification date and modifier from the source.
        Assert.Equal("2024-03-01 00:00:00|VEST", InstalledValue("SELECT DateModified || '|' || ModifiedBy FROM GN_PAGEDATA WHERE DrawingName = 'Pump1'"))
        ' The existing link remains the only one, so no duplicate is added.
        Assert.Equal("Pump1|1", Query(Path.Combine(Installed, "ComponentData.mdb"), "SELECT group_concat(SymbolName || '|' || ModelCodeID) FROM SymbolComponentLink"))
    End Sub

    <Fact>
    Public Sub SymbolsTheUserModifiedAreLeftOutUntilExcludeIsUntickedAndAreImportedOnlyAfterAYes()
        Using oForm As UpdateLibrary = NewForm()
            oForm.TabControl1.SelectedIndex = 1
            Click(oForm.TVModify.Nodes(0))
            Assert.Equal("Pump1", Listed(oForm))
            ' Unticking Exclude opens a question, which is answered Yes. Pump2 then joins the
            ' list.
            Assert.True(oForm.ChkExclude.Enabled)
            Answering(Sub() oForm.ChkExclude.Checked = False)
            Assert.Equal("Pump1,Pump2", Listed(oForm))
            RightClick(oForm.LstViewImages, "Pump2")
            ' Answering No leaves Pump2's installed row as the local user left it. The later Yes
            ' imports it and drops it from the list.
            Answering(Sub() oForm.UpdateSymbolsToolStripMenuItem.PerformClick(), DialogResult.No)
            Assert.Equal("Jane", InstalledValue("SELECT ModifiedBy FROM GN_PAGEDATA WHERE DrawingName = 'Pump2'"))
            Answering(Sub() oForm.UpdateSymbolsToolStripMenuItem.PerformClick())
            Assert.Equal("Pump1", Listed(oForm))
        End Using
        Assert.Equal("VEST", InstalledValue("SELECT ModifiedBy FROM GN_PAGEDATA WHERE DrawingName = 'Pump2'"))
    End Sub

    <Fact>
    Public Sub ImportAllMakesALibraryTheInstalledOneLacksFromTheTemplate()
        ' "My Symbols" exists only in the source, with one folder and one symbol.
        Dim MyLibrary As String = Path.Combine(PublicModule.SourceSymbolLibraryPath, "My Symbols")
        Run(Path.Combine(PublicModule.SourceDataPath, "HyDrawData.mdb"), "INSERT INTO LibraryDetails (LibraryName, DatabaseName, SymbolLibraryPath) VALUES ('My Symbols', 'My Symbols.mdb', 'My Symbols')")
        MakeDatabase(Path.Combine(MyLibrary, "MenuData", "My Symbols.mdb"), "SymbolLibrary", "INSERT INTO GN_MENUDATA VALUES (1, 'Tanks', 0, 0, 1, 'F-T')",
                     "INSERT INTO GN_PAGEDATA VALUES ('Tank', 1, 'Tanks', 0, 7, 1, '2024-01-01 00:00:00', '2024-03-01 00:00:00', 1, 'VEST', '2024-03-01 00:00:00')")
        Directory.CreateDirectory(Path.Combine(MyLibrary, "Symbols", "Tanks", "Tanksgif"))
        Directory.CreateDirectory(Path.Combine(MyLibrary, "Symbols", "Tanks", "Tanksdwg"))
        Call New Bitmap(40, 30).Save(Path.Combine(MyLibrary, "Symbols", "Tanks", "Tanksgif", "Tank.gif"), Imaging.ImageFormat.Gif)
        File.WriteAllText(Path.Combine(MyLibrary, "Symbols", "Tanks", "Tanksdwg", "Tank.dwg"), "dwg of Tank")
        Using oForm As New UpdateLibrary(Source, PublicModule.SourceSymbolLibraryPath)
            oForm.Show()
            oForm.ComLibrary.Text = "My Symbols"
            ' Before the update check, the label reports a first update, because the installed
            ' library lacks this symbol library.
            Assert.Equal("Updating for the first time.", oForm.lblLasteUpdated.Text)
            oForm.butCheckUpdates.PerformClick()
            oForm.BtnWholeLib.PerformClick()
            Assert.StartsWith("My last update:", oForm.lblLasteUpdated.Text)
        End Using
        ' This local names the new symbol library folder and hides the field of the same name.
        Dim Installed As String = Path.Combine(Path.GetDirectoryName(Symbols), "My Symbols")
        Assert.Equal("dwg of Tank", File.ReadAllText(Path.Combine(Installed, "Symbols", "Tanks", "Tanksdwg", "Tank.dwg")))
        Assert.Equal("Tank|Tanks", Query(Path.Combine(Installed, "MenuData", "My Symbols.mdb"), "SELECT DrawingName || '|' || NodeName FROM GN_PAGEDATA p, GN_MENUDATA m WHERE p.NodeID = m.NodeID"))
    End Sub

    <Fact>
    Public Sub ImportedSymbolsGetEveryModelLinkOfTheSourceThatTheInstalledLibraryHoldsAndAFailureIsShown()
        Dim InstalledComponents As String = Path.Combine(Installed, "ComponentData.mdb")
        ' The source adds V-200 and V-300, plus V-400 with a NULL manufacturer. The installed
        ' library holds only V-100 and V-300 and already links Pump1 to model 1.
        Run(Path.Combine(PublicModule.SourceDataPath, "ComponentData.mdb"), "INSERT INTO Components VALUES (2, 'V-200', 'Valve', 0, 7, 'V200', 1), (3, 'V-300', 'Valve', 0, 7, 'V300', 1), (4, 'V-400', 'Valve', NULL, 7, 'V400', 1)",
            "INSERT INTO SymbolComponentLink VALUES ('Valve4x2', 2, 1), ('Pump1', 1, 1), ('Pump1', 3, 1), ('Valve2x2', 4, 1)")
        Run(InstalledComponents, "INSERT INTO Components VALUES (3, 'V-300', 'Valve', 0, 7, 'V300', 1)", "INSERT INTO SymbolComponentLink VALUES ('Pump1', 1, 1)")
        ' The expected links are Pump1|1, Pump1|3 and Valve4x2|1. Valve4x2's link to V-200 is
        ' dropped because V-200 is not installed, and Pump1|1 is not added twice. The import shows
        ' no dialog.
        Assert.Empty(Answering(Sub() PublicModule.ImportmodelDataLinkedtoSymbols(New Collection From {"Valve4x2", "Pump1"}, "Hydraulic Symbols")))
        Assert.Equal("Pump1|1,Pump1|3,Valve4x2|1", Query(InstalledComponents, "SELECT group_concat(Link) FROM (SELECT SymbolName || '|' || ModelCodeID AS Link FROM SymbolComponentLink ORDER BY Link)"))
        ' Valve2x2 links only V-400, and exactly one dialog is expected.
        Assert.Single(Answering(Sub() PublicModule.ImportmodelDataLinkedtoSymbols(New Collection From {"Valve2x2"}, "Hydraulic Symbols")))
    End Sub

    <Fact>
    Public Sub CompareLeavesTheLinksOfAUserModifiedSymbolWhenTheReplaceIsDeclined()
        ' The installed library links Pump2 to model 1. The dictionary maps 7 to 1.
        Run(Path.Combine(Installed, "ComponentData.mdb"), "INSERT INTO SymbolComponentLink VALUES ('Pump2', 1, 1)")
        PublicModule_New.DesModelCodeIDList = New Dictionary(Of Integer, Integer) From {{7, 1}}
        Using oForm As UpdateLibrary = NewForm()
            oForm.TabControl1.SelectedIndex = 1
            Click(oForm.TVModify.Nodes(0))
            Answering(Sub() oForm.ChkExclude.Checked = False)
            ' Deselecting Pump1 leaves Pump2 as the only symbol compared.
            oForm.LstViewImages.Items("Pump1").Selected = False
            ' The replace asks its question from a dialog of its own, which the timer answers once this tick is over.
            Answering(Sub() oForm.CompareButton.PerformClick(), DialogResult.No, Sub(oCompare) oCompare.BeginInvoke(Sub()
                                                                                                                      CType(oCompare, Compare).ButtonReplace.PerformClick()
                                                                                                                      CType(oCompare, Compare).Button1.PerformClick()
                                                                                                                  End Sub))
            ' Declining the replace leaves both symbols listed.
            Assert.Equal("Pump1,Pump2", Listed(oForm))
        End Using
        ' The link of Pump2 to model 1 is kept.
        Assert.Equal("Pump2|1", Query(Path.Combine(Installed, "ComponentData.mdb"), "SELECT group_concat(SymbolName || '|' || ModelCodeID) FROM SymbolComponentLink"))
    End Sub
End Class
