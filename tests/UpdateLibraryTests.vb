Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports GarleFen
Imports HyDrawLibraryManager_Utility

''' <summary>
''' The Update Symbol Library dialog (003) against the symbol data service stand-in, hosted on a free
''' loopback port over a service folder. The installed library has V1 and V2 (Valves) and P1 (Pumps);
''' the service has V2 changed and C1, C2 new in Cylinders\Double acting, of its type Cylinder, which
''' the installed library lacks (it has Valve 1, Pump 2, Actuator 5 and the pneumatic Air Cylinder 6).
''' </summary>
Public Class UpdateLibraryTests
    Implements IDisposable

    ''' <summary>
    ''' LibraryFile is the installed library's MenuData database, SymbolsPath its Symbols folder,
    ''' and ServiceFolder the folder the hosted service reads from. Each test class instance builds
    ''' all three anew under a uniquely named library from NewLibrary, so tests never share these
    ''' files.
    ''' </summary>
    Private ReadOnly LibraryFile, SymbolsPath, ServiceFolder As String
    ''' <summary>
    ''' Dispose closes this host, and some tests close it early so that the service can no longer be
    ''' reached.
    ''' </summary>
    Private ReadOnly oHost As ServiceModel.ServiceHost
    ''' <summary>
    ''' This is set only by OpenAndCheckForUpdates, so Dispose closes the dialog only when a test
    ''' opened it and it is still alive.
    ''' </summary>
    Private oForm As UpdateLibrary
    ''' <summary>
    ''' Holds the managed thread IDs on which the status label's text or the Compare button's
    ''' Enabled changed. Tests assert it holds just the test thread's ID, which proves the worker
    ''' never touched those controls from its own thread.
    ''' </summary>
    Private ReadOnly StatusThreads As New HashSet(Of Integer)

    ''' <summary>
    ''' V1 and V2 sit under node 1 (Valves) and P1 under node 2 (Pumps), all dated 2020-01-01. The
    ''' fifth value is the component type ID that the type-assignment test checks. Both the
    ''' installed and the service databases start from these rows, so only the service's later
    ''' UPDATE makes V2 differ.
    ''' </summary>
    Private Const Pages As String = "INSERT INTO GN_PAGEDATA VALUES ('V1',1,'Valves',0,1,1,'2020-01-01 10:00:00','2020-01-01 10:00:00',1,'VEST','2020-01-01 10:00:00'), ('V2',1,'Valves',0,1,1,'2020-01-01 10:00:00','2020-01-01 10:00:00',2,'VEST','2020-01-01 10:00:00'), ('P1',2,'Pumps',0,2,1,'2020-01-01 10:00:00','2020-01-01 10:00:00',1,'VEST','2020-01-01 10:00:00')"
    ''' <summary>
    ''' These are the two top-level folders, with parent 0, that both databases share.
    ''' </summary>
    Private Const Menu As String = "INSERT INTO GN_MENUDATA VALUES (1,'Valves',0,0,1,'00000000-0000-0000-0000-000000000001'), (2,'Pumps',0,0,2,'00000000-0000-0000-0000-000000000002')"

    Public Sub New()
        ' The Data folder sits inside a library folder named "Update" plus six random hex digits.
        ' The Symbol Library is built beside it through "..".
        Dim DataPath As String = NewLibrary("Update")
        ' This row ties the library name to the MenuData file name and the symbol folder name used
        ' in the paths built below.
        Run(Path.Combine(DataPath, "HyDrawData.mdb"), "INSERT INTO LibraryDetails (LibraryName, DatabaseName, SymbolLibraryPath) VALUES ('Hydraulic Symbols', 'HydraulicGenericData.mdb', 'Hydraulic Symbols')")
        ' Local types are Valve 1, Pump 2 and Actuator 5 under application 1, and Air Cylinder 6
        ' under application 2. The service's Cylinder and Pneumatic Cylinder have no local type of
        ' the same name, so adding them opens AssignComponentType.
        Run(Path.Combine(DataPath, "ComponentData.mdb"), "INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, HasSymbol, ApplicationID) VALUES (1,'Valve',1,1), (2,'Pump',1,1), (5,'Actuator',1,1), (6,'Air Cylinder',1,2)")
        Dim Library As String = Path.Combine(DataPath, "..", "Symbol Library", "Hydraulic Symbols")
        LibraryFile = Path.Combine(Library, "MenuData", "HydraulicGenericData.mdb")
        SymbolsPath = Path.Combine(Library, "Symbols")
        ' The installed MenuData gets only the shared base rows, so its V2 keeps the 2020 date.
        MakeDatabase(LibraryFile, "SymbolLibrary", Menu, Pages)
        ' Only the valves get files locally. P1 has a row but no gif or dwg.
        For Each Name As String In {"V1", "V2"}
            SaveSymbol(SymbolsPath, "Valves", Name, Color.Gray)
        Next

        ' The service folder is a sibling of the library folder under the same unique root, so it
        ' is discarded together with it.
        ServiceFolder = Path.Combine(Path.GetDirectoryName(DataPath), "Service")
        MakeDatabase(Path.Combine(ServiceFolder, "ComponentData.mdb"), "ComponentData", "INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, HasSymbol, ApplicationID) VALUES (1,'Valve',1,1), (2,'Pump',1,1), (3,'Cylinder',1,1), (4,'Pneumatic Cylinder',1,2)")
        ' The service copy adds Cylinders (node 3, top level) with its child Double acting (node
        ' 4, parent 3), redates V2 to 2024-05-01, and adds C1 and C2 under node 4 with type 3
        ' (Cylinder).
        MakeDatabase(Path.Combine(ServiceFolder, "Hydraulic Symbols", "MenuData", "HydraulicGenericData.mdb"), "SymbolLibrary", Menu, Pages,
                     "INSERT INTO GN_MENUDATA VALUES (3,'Cylinders',0,0,3,'00000000-0000-0000-0000-000000000003'), (4,'Double acting',3,0,1,'00000000-0000-0000-0000-000000000004')",
                     "UPDATE GN_PAGEDATA SET DateModified='2024-05-01 12:00:00', VESTModified='2024-05-01 12:00:00' WHERE DrawingName='V2'",
                     "INSERT INTO GN_PAGEDATA VALUES ('C1',4,'Cylinders',0,3,1,'2024-06-01 12:00:00','2024-06-01 12:00:00',1,'VEST','2024-06-01 12:00:00'), ('C2',4,'Cylinders',0,3,1,'2024-06-01 12:00:00','2024-06-01 12:00:00',2,'VEST','2024-06-01 12:00:00')")
        ' Service files are green and local ones gray. A dwg therefore reads "V2 Green" once
        ' replaced from the service and "V2 Gray" while untouched.
        For Each Name As String In {"V1", "V2", "C1", "C2"}
            SaveSymbol(Path.Combine(ServiceFolder, "Hydraulic Symbols", "Symbols"), If(Name.StartsWith("V"), "Valves", "Cylinders"), Name, Color.Green)
        Next

        ' The utility points at this test's Data folder, and its SymbolLibraryPath is the parent
        ' "Symbol Library" folder, not the library itself. It is stored in PublicModule, which
        ' every constructor overwrites.
        Dim oUtility As CUtility = NewUtility()
        oUtility.DataPath = DataPath
        oUtility.SymbolLibraryPath = Path.GetDirectoryName(Library)
        PublicModule.oUtility = oUtility
        ' Binding port 0 lets the OS pick a free loopback port. The listener is stopped at once so
        ' the service can bind that same port.
        Dim oListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oListener.Start()
        Dim Port As Integer = CType(oListener.LocalEndpoint, Net.IPEndPoint).Port
        oListener.Stop()
        oHost = Global.SymbolDataService.SymbolDataService.Start(ServiceFolder, Port)
        ' The client setting is pointed at the chosen port, so the dialog talks to the service
        ' started above.
        GarleFen.My.MySettings.Default("HyDrawDataServiceAddress") = "http://127.0.0.1:" & Port & "/HyDrawDataService"
        ' With this context on the test thread, BackgroundWorker posts its progress and completion
        ' events back here. They then run while WaitFor or a modal dialog pumps messages, not on
        ' the worker's thread.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is closed through Answering so that any close warning gets answered instead of
        ' blocking the test.
        If oForm IsNot Nothing AndAlso Not oForm.IsDisposed Then
            Answering(Sub() oForm.Close())
        End If
        oHost.Close()
    End Sub

    ''' <summary>
    ''' A symbol's gif and dwg as the library keeps them: Path\Pathgif\Name.gif, Path\Pathdwg\Name.dwg.
    ''' </summary>
    Private Shared Sub SaveSymbol(ByVal Symbols As String, ByVal SymbolPath As String, ByVal Name As String, ByVal Colour As Color)
        ' "gif" and "dwg" are appended to the folder name as text, not as path segments. For
        ' example, Symbols\Valves plus Valves gives Symbols\Valves\Valvesgif and
        ' Symbols\Valves\Valvesdwg.
        Dim Folder As String = Path.Combine(Symbols, SymbolPath, SymbolPath)
        Directory.CreateDirectory(Folder & "gif")
        Directory.CreateDirectory(Folder & "dwg")
        ' A 40×30 image filled with one colour is enough, since the tests only check that the gif
        ' exists.
        Using oBitmap As New Bitmap(40, 30)
            Graphics.FromImage(oBitmap).Clear(Colour)
            oBitmap.Save(Path.Combine(Folder & "gif", Name & ".gif"), Imaging.ImageFormat.Gif)
        End Using
        ' The dwg holds just the name and colour name, such as "C2 Green", so a test can tell
        ' which copy ended up on disk.
        File.WriteAllText(Path.Combine(Folder & "dwg", Name & ".dwg"), Name & " " & Colour.Name)
    End Sub

    Private Shared Sub WaitFor(ByVal Condition As Func(Of Boolean))
        ' Messages are pumped every 20 ms for up to 60 seconds, so that worker completions posted
        ' to the UI context can run. If the condition still fails, the assertion lists the titles
        ' of the open forms to show which dialog was blocking.
        Dim Deadline As Date = Date.Now.AddSeconds(60)
        Do Until Condition() OrElse Date.Now > Deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Assert.True(Condition(), "Open: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(oOpen) oOpen.Text)))
    End Sub

    ''' <summary>
    ''' Answers AssignComponentType: for each missing type, the library type that Choices names,
    ''' noting the types offered in Offered.
    ''' </summary>
    Private Shared Function Assigning(ByVal Choices As Dictionary(Of String, String), ByVal Offered As Dictionary(Of String, String())) As Action(Of Form)
        ' Each combo's Tag is the missing type's name. Its items are recorded in Offered, and then
        ' the choice for that Tag is selected. A Tag not found in Choices throws
        ' KeyNotFoundException inside the dialog. OK is clicked last, after every combo is set.
        Return Sub(oDialog)
                   For Each oCombo As ComboBox In CType(oDialog, AssignComponentType).TableTypes.Controls.OfType(Of ComboBox)()
                       Offered(oCombo.Tag) = oCombo.Items.Cast(Of String)().ToArray()
                       oCombo.SelectedItem = Choices(oCombo.Tag)
                   Next
                   CType(oDialog, AssignComponentType).BtnOK.PerformClick()
               End Sub
    End Function

    Private Sub OpenAndCheckForUpdates()
        ' The resource manager is set before GetInstance creates the form.
        UpdateLibrary.SetResourceManager(New VestLocalization.ResManager)
        oForm = UpdateLibrary.GetInstance()
        ' Both handlers are attached before Show, so every change from the first check onward is
        ' recorded.
        AddHandler oForm.statuslbl.TextChanged, Sub() StatusThreads.Add(Thread.CurrentThread.ManagedThreadId)
        AddHandler oForm.CompareButton.EnabledChanged, Sub() StatusThreads.Add(Thread.CurrentThread.ManagedThreadId)
        oForm.Show()
        ' The button stays disabled while the check runs, so waiting for it to be enabled again
        ' waits for the check to finish.
        oForm.butCheckUpdates.PerformClick()
        WaitFor(Function() oForm.butCheckUpdates.Enabled)
    End Sub

    ''' <summary>
    ''' Opens the Modified Symbols tab's Valves and right-clicks V2, as a user does before its menu.
    ''' </summary>
    Private Sub RightClickModifiedV2()
        ' Tab 1 is Modified Symbols. PopulateImages is given False here and True for the add
        ' tree's folders.
        oForm.TabControl1.SelectedIndex = 1
        oForm.PopulateImages(oForm.TVModify.Nodes(0), False)
        ' V2 is selected before the right-click so that the context menu acts on it.
        oForm.LstViewImages.Items("V2").Selected = True
        RightClick(oForm.LstViewImages, "V2")
    End Sub

    <Fact>
    Public Sub AReplaceThatFailsLeavesTheSymbolAsItWas()
        OpenAndCheckForUpdates()
        RightClickModifiedV2()
        ' Its drawing open elsewhere: the error reaches the user and the database row stays.
        Using New FileStream(Path.Combine(SymbolsPath, "Valves", "Valvesdwg", "V2.dwg"), FileMode.Open, FileAccess.Read, FileShare.Read)
            ' The open handle shares only reading, so writing V2.dwg fails, and Answering returns
            ' exactly one entry, the error.
            Assert.Equal(1, Answering(Sub() oForm.UpdateSymbolsToolStripMenuItem.PerformClick()).Count)
        End Using
        Assert.NotNull(oForm.LstViewImages.Items("V2"))
        ' DateModified keeps the local 2020 value rather than the service's 2024 one, so the
        ' failed replace wrote nothing to the database.
        Assert.Equal(#1/1/2020 10:00:00 AM#, CDate(Query(LibraryFile, "SELECT DateModified FROM GN_PAGEDATA WHERE DrawingName = 'V2'")))

        ' The service gone: Compare's Replace says so, and the symbol stays in the list.
        oHost.Close()
        ' An exception thrown inside the deferred call would surface on the UI loop rather than
        ' reach the test, so it is caught and asserted afterwards.
        Dim Failure As Exception = Nothing
        ' The third argument handles the Compare form when it appears. BeginInvoke queues the
        ' Replace click on the form's message loop, so it runs only after the form is shown, and
        ' then the form is closed.
        Dim Shown As List(Of String) = Answering(Sub() oForm.CompareSelectedSymbol.PerformClick(), ,
            Sub(oCompare) oCompare.BeginInvoke(
                Sub()
                    Try
                        CType(oCompare, Compare).ButtonReplace.PerformClick()
                    Catch ex As Exception
                        Failure = ex
                    End Try
                    oCompare.Close()
                End Sub))
        Assert.Null(Failure)
        ' Two entries come back for the Replace attempted against a closed host.
        Assert.Equal(2, Shown.Count)
        Assert.NotNull(oForm.LstViewImages.Items("V2"))
    End Sub

    <Fact>
    Public Sub UpdatesAreFoundThenTwoSymbolsAddedAndOneReplaced()
        OpenAndCheckForUpdates()
        ' Only Cylinders is new at the top level, and only Valves holds a changed symbol (V2).
        ' Pumps is unchanged, so it is in neither tree.
        Assert.Equal({"Cylinders"}, oForm.TVAdd.Nodes.Cast(Of TreeNode)().Select(Function(oNode) oNode.Text))
        Assert.Equal({"Valves"}, oForm.TVModify.Nodes.Cast(Of TreeNode)().Select(Function(oNode) oNode.Text))

        ' A folder's new symbols, both selected and added; Cylinder is assigned to Actuator.
        oForm.PopulateImages(oForm.TVAdd.Nodes(0), True)
        Assert.Equal({"C1", "C2"}, oForm.LstViewImages.Items.Cast(Of ListViewItem)().Select(Function(oItem) oItem.Name))
        For Each oItem As ListViewItem In oForm.LstViewImages.Items
            oItem.Selected = True
        Next
        ' Offered is filled only when AssignComponentType appears, so Offered.Count = 1 shows the
        ' dialog was answered once.
        Dim Offered As New Dictionary(Of String, String())
        Answering(Sub()
                      oForm.BtnUpSelectedSymbols.PerformClick()
                      ' This waits inside Answering so the type dialog raised by the worker's
                      ' completion is answered while the wait pumps messages.
                      WaitFor(Function() oForm.butCheckUpdates.Enabled AndAlso Offered.Count = 1)
                  End Sub, , Assigning(New Dictionary(Of String, String) From {{"Cylinder", "Actuator"}}, Offered))
        Assert.True(File.Exists(Path.Combine(SymbolsPath, "Cylinders", "Cylindersgif", "C2.gif")))
        Assert.Equal("C2 Green", File.ReadAllText(Path.Combine(SymbolsPath, "Cylinders", "Cylindersdwg", "C2.dwg")))
        ' The nested query finds Double acting under the local folder that carries the service's
        ' FolderID for Cylinders. So the added folders keep the service's folder IDs, and both C1
        ' and C2 land there with type 5.
        Assert.Equal(2L, Query(LibraryFile, "SELECT COUNT(*) FROM GN_PAGEDATA WHERE ComponentTypeID = 5 AND NodeID = (SELECT NodeID FROM GN_MENUDATA WHERE NodeName = 'Double acting' AND ParentID = (SELECT NodeID FROM GN_MENUDATA WHERE FolderID = '00000000-0000-0000-0000-000000000003'))"))
        Assert.NotNull(Query(LibraryFile, "SELECT Update_Date FROM Last_Update_Info WHERE Item_Name = 'Server_Time_DWG'"))
        ' The server time is set back to a known past value so that the replace below can be seen
        ' to record it again.
        Run(LibraryFile, "UPDATE Last_Update_Info SET Update_Date = '2020-01-02 08:00:00'")

        ' The modified symbol replaced from the list's context menu.
        RightClickModifiedV2()
        oForm.UpdateSymbolsToolStripMenuItem.PerformClick()
        Assert.Equal("V2 Green", File.ReadAllText(Path.Combine(SymbolsPath, "Valves", "Valvesdwg", "V2.dwg")))
        ' The row now carries the service's 2024-05-01 date and its ModifiedBy.
        Assert.Equal(#5/1/2024 12:00:00 PM#, CDate(Query(LibraryFile, "SELECT DateModified FROM GN_PAGEDATA WHERE DrawingName = 'V2'")))
        Assert.Equal("VEST", Query(LibraryFile, "SELECT ModifiedBy FROM GN_PAGEDATA WHERE DrawingName = 'V2'"))
        Assert.NotEqual(#1/2/2020 8:00:00 AM#, CDate(Query(LibraryFile, "SELECT Update_Date FROM Last_Update_Info WHERE Item_Name = 'Server_Time_DWG'")))
        ' V2 was the only modified symbol in Valves, so replacing it empties the list.
        Assert.Equal(0, oForm.LstViewImages.Items.Count)
        ' Under Mono a status label or strip button changed from the worker's thread races with the strip's painting.
        Assert.Equal({Thread.CurrentThread.ManagedThreadId}, StatusThreads)
    End Sub

    <Fact>
    Public Sub EachFolderClickedShowsItsImagesAtTheFirstClick()
        ' A new top-level folder, Motors (node 5), with M1 is added only on the service, so the
        ' add tree gets a second folder.
        Run(Path.Combine(ServiceFolder, "Hydraulic Symbols", "MenuData", "HydraulicGenericData.mdb"),
            "INSERT INTO GN_MENUDATA VALUES (5,'Motors',0,0,4,'00000000-0000-0000-0000-000000000005')",
            "INSERT INTO GN_PAGEDATA VALUES ('M1',5,'Motors',0,2,1,'2024-06-01 12:00:00','2024-06-01 12:00:00',1,'VEST','2024-06-01 12:00:00')")
        SaveSymbol(Path.Combine(ServiceFolder, "Hydraulic Symbols", "Symbols"), "Motors", "M1", Color.Blue)
        OpenAndCheckForUpdates()
        ' The test visits Motors, then Cylinders, then Motors again. Each single click must show
        ' that folder's images, including on the return to a folder already shown.
        For Each Folder As String() In {({"Motors", "M1"}), ({"Cylinders", "C1,C2"}), ({"Motors", "M1"})}
            Dim oNode As TreeNode = oForm.TVAdd.Nodes.Cast(Of TreeNode)().Single(Function(o) o.Text = Folder(0))
            For Each Handler As String In {"OnMouseDown", "OnMouseUp"}
                ' TreeView has no PerformClick, so the protected OnMouseDown and OnMouseUp are
                ' invoked by reflection at a point 5 pixels inside the node's bounds.
                GetType(Control).GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oForm.TVAdd, {New MouseEventArgs(MouseButtons.Left, 1, oNode.Bounds.X + 5, oNode.Bounds.Y + 5, 0)})
            Next
            ' DoEvents lets any posted handlers run before the list is read.
            Application.DoEvents()
            Assert.Equal(Folder(1), String.Join(",", oForm.LstViewImages.Items.Cast(Of ListViewItem)().Select(Function(oItem) oItem.Name)))
        Next
    End Sub

    <Fact>
    Public Sub AfterNoAtTheCloseWarningTheDialogStillChecksForUpdates()
        OpenAndCheckForUpdates()
        RightClickModifiedV2()
        ' A replace is done first, and then Close is answered No at the warning.
        oForm.UpdateSymbolsToolStripMenuItem.PerformClick()
        Answering(Sub() oForm.Close(), DialogResult.No)
        ' The dialog must stay open and its check must still work afterwards.
        Assert.False(oForm.IsDisposed)
        oForm.butCheckUpdates.PerformClick()
        WaitFor(Function() oForm.butCheckUpdates.Enabled)
        Assert.Equal({"Cylinders"}, oForm.TVAdd.Nodes.Cast(Of TreeNode)().Select(Function(oNode) oNode.Text))
        Assert.Equal({Thread.CurrentThread.ManagedThreadId}, StatusThreads)
    End Sub

    <Fact>
    Public Sub MissingComponentTypesAreAssignedWithinTheirApplication()
        ' PC1 is pneumatic, of a type the library lacks; C3's type Pump has another ID in the service.
        Run(Path.Combine(ServiceFolder, "Hydraulic Symbols", "MenuData", "HydraulicGenericData.mdb"),
            "INSERT INTO GN_PAGEDATA VALUES ('PC1',4,'Cylinders',0,4,2,'2024-06-01 12:00:00','2024-06-01 12:00:00',3,'VEST','2024-06-01 12:00:00'), ('C3',4,'Cylinders',0,12,1,'2024-06-01 12:00:00','2024-06-01 12:00:00',4,'VEST','2024-06-01 12:00:00')")
        ' The service gives Pump the ID 12, while the local Pump is 2. C3 must be matched by name
        ' and therefore gets 2 without being offered in the dialog.
        Run(Path.Combine(ServiceFolder, "ComponentData.mdb"), "INSERT INTO ComponentTypes (ComponentTypeID, ComponentType, HasSymbol, ApplicationID) VALUES (12,'Pump',1,1)")
        SaveSymbol(Path.Combine(ServiceFolder, "Hydraulic Symbols", "Symbols"), "Cylinders", "PC1", Color.Blue)
        SaveSymbol(Path.Combine(ServiceFolder, "Hydraulic Symbols", "Symbols"), "Cylinders", "C3", Color.Blue)
        OpenAndCheckForUpdates()

        Dim Offered As New Dictionary(Of String, String())
        Answering(Sub()
                      oForm.BtnWholeLib.PerformClick()
                      ' Only Cylinder and Pneumatic Cylinder lack a local match, so the dialog
                      ' shows exactly two combos.
                      WaitFor(Function() oForm.butCheckUpdates.Enabled AndAlso Offered.Count = 2)
                  End Sub, , Assigning(New Dictionary(Of String, String) From {{"Cylinder", "Actuator"}, {"Pneumatic Cylinder", "Air Cylinder"}}, Offered))
        ' Pneumatic Cylinder belongs to application 2, so it is offered only Air Cylinder, the
        ' local type of that application.
        Assert.Equal({"Air Cylinder"}, Offered("Pneumatic Cylinder"))
        ' Expected results are C1 → Actuator 5, PC1 → Air Cylinder 6, and C3 → Pump 2 by name.
        For Each Symbol As String() In {({"C1", "5"}), ({"PC1", "6"}), ({"C3", "2"})}
            Assert.Equal(CLng(Symbol(1)), Query(LibraryFile, "SELECT ComponentTypeID FROM GN_PAGEDATA WHERE DrawingName = '" & Symbol(0) & "'"))
        Next
    End Sub

    <Fact>
    Public Sub OnlySymbolsTheLibraryLacksAreNewAndOnlyChangedOnesModified()
        Dim oServer As New DataTable, oLocal As New DataTable
        For Each oTable As DataTable In {oServer, oLocal}
            oTable.Columns.Add("DrawingName", GetType(String))
            oTable.Columns.Add("NodeID", GetType(Integer))
            oTable.Columns.Add("DateModified", GetType(Date))
        Next
        ' A is the same on both sides, B is newer on the server, C exists only on the server, D
        ' exists only locally, and E has the same date but moved from node 2 to node 3.
        oServer.Rows.Add("A", 1, #1/1/2020#) : oServer.Rows.Add("B", 1, #5/1/2024#) : oServer.Rows.Add("C", 2, #6/1/2024#) : oServer.Rows.Add("E", 3, #1/1/2020#)
        oLocal.Rows.Add("A", 1, #1/1/2020#) : oLocal.Rows.Add("B", 1, #1/1/2020#) : oLocal.Rows.Add("D", 1, #1/1/2020#) : oLocal.Rows.Add("E", 2, #1/1/2020#)
        UpdateLibrary.SetResourceManager(New VestLocalization.ResManager)
        Using oList As New UpdateLibrary
            ' Copies are passed so that the next call works on unaltered tables, whatever this one
            ' does to its inputs.
            Dim oNew As DataTable = oList.FetchNewSymbolsFromServer(oServer.Copy(), oLocal.Copy())
            ' The modified rows are taken from the new-and-modified rows minus the new ones.
            Dim oModified As DataTable = oList.FetchModifiedSymbolsFromServer(oList.FetchNewAndModifiedSymbolsFromServer(oServer, oLocal), oNew)
            ' Only C is new, and D, which exists only locally, is neither new nor modified.
            Assert.Equal({"C"}, oNew.Rows.Cast(Of DataRow)().Select(Function(oRow) oRow(0)))
            ' E counts as modified although its date is unchanged, because a change of node alone
            ' is enough.
            Assert.Equal({"B", "E"}, oModified.Rows.Cast(Of DataRow)().Select(Function(oRow) oRow(0)))
        End Using
    End Sub

    ''' <summary>
    ''' Closing while the worker adds the new symbols: the worker ends while the close warning waits,
    ''' and after No its symbols are still added.
    ''' </summary>
    <Fact>
    Public Sub AnUpdateEndingWhileTheCloseWarningWaitsIsSavedAfterNo()
        OpenAndCheckForUpdates()
        RightClickModifiedV2()
        oForm.UpdateSymbolsToolStripMenuItem.PerformClick()
        ' Tab 0 is New Symbols, so the whole-library button adds C1 and C2.
        oForm.TabControl1.SelectedIndex = 0
        Dim WorkDone As New ManualResetEvent(False)
        ' backgrndWorker is a non-public property read by reflection. DoWork handlers run in the
        ' order they were attached, so this one fires after those the form attached earlier have
        ' run.
        AddHandler CType(GetType(UpdateLibrary).GetProperty("backgrndWorker", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm), ComponentModel.BackgroundWorker).DoWork, Sub() WorkDone.Set()
        oForm.BtnWholeLib.PerformClick()
        ' Blocking here keeps the worker's completion queued on the UI context. It can then run
        ' only while the close warning pumps messages.
        WorkDone.WaitOne()
        ' Close is answered No, and the type dialog raised by the completion maps Cylinder to
        ' Actuator.
        Answering(Sub() oForm.Close(), DialogResult.No, Assigning(New Dictionary(Of String, String) From {{"Cylinder", "Actuator"}}, New Dictionary(Of String, String())))
        Assert.True(oForm.ComLibrary.Enabled)
        Assert.Equal(2L, Query(LibraryFile, "SELECT COUNT(*) FROM GN_PAGEDATA WHERE DrawingName IN ('C1', 'C2')"))
    End Sub

    <Fact>
    Public Sub AReplaceWhileTheServiceIsDownTellsSoAndLeavesTheSymbol()
        OpenAndCheckForUpdates()
        RightClickModifiedV2()
        ' The host is closed after the list is filled, so only the replace itself finds the
        ' service gone.
        oHost.Close()
        Assert.Single(Answering(Sub() oForm.UpdateSymbolsToolStripMenuItem.PerformClick()))
        ' The local dwg still reads gray, so nothing was overwritten.
        Assert.Equal("V2 Gray", File.ReadAllText(Path.Combine(SymbolsPath, "Valves", "Valvesdwg", "V2.dwg")))
        Assert.NotNull(oForm.LstViewImages.Items("V2"))
    End Sub

    <Fact>
    Public Sub ASymbolFileThatCannotBeSavedIsToldAndNotRecorded()
        Dim Dwg As String = Path.Combine(SymbolsPath, "Valves", "Valvesdwg", "V2.dwg")
        ' A directory now takes V2.dwg's name, so the file cannot be saved there.
        File.Delete(Dwg)
        Directory.CreateDirectory(Dwg)
        OpenAndCheckForUpdates()
        oForm.TabControl1.SelectedIndex = 1
        Assert.Single(Answering(Sub()
                                    oForm.BtnWholeLib.PerformClick()
                                    ' ComLibrary being enabled again marks the end of the
                                    ' whole-library update.
                                    WaitFor(Function() oForm.ComLibrary.Enabled)
                                End Sub))
        ' The date stays at 2020, so the failed save was not recorded in the database.
        Assert.Equal(#1/1/2020 10:00:00 AM#, CDate(Query(LibraryFile, "SELECT DateModified FROM GN_PAGEDATA WHERE DrawingName = 'V2'")))
    End Sub

    ''' <summary>
    ''' Valves holds the folders A, with VA that the user modified, and B, with VB; the service changed both.
    ''' </summary>
    <Fact>
    Public Sub ExcludingEveryModifiedSymbolOfAFolderTakesItOffTheModifyTree()
        ' A (node 5) and B (node 6) are subfolders of Valves, node 1.
        Dim Folders As String = "INSERT INTO GN_MENUDATA VALUES (5,'A',1,0,1,'00000000-0000-0000-0000-000000000005'), (6,'B',1,0,2,'00000000-0000-0000-0000-000000000006')"
        ' VA's ModifiedBy is 'User', while VB's is 'VEST'.
        Dim Symbols As String = "INSERT INTO GN_PAGEDATA VALUES ('VA',5,'Valves',0,1,1,'2020-01-01 10:00:00','2020-01-01 10:00:00',3,'User','2020-01-01 10:00:00'), ('VB',6,'Valves',0,1,1,'2020-01-01 10:00:00','2020-01-01 10:00:00',4,'VEST','2020-01-01 10:00:00')"
        Run(LibraryFile, Folders, Symbols)
        Run(Path.Combine(ServiceFolder, "Hydraulic Symbols", "MenuData", "HydraulicGenericData.mdb"), Folders, Symbols, "UPDATE GN_PAGEDATA SET DateModified='2024-05-01 12:00:00', VESTModified='2024-05-01 12:00:00', ModifiedBy='VEST' WHERE DrawingName IN ('VA','VB')")
        For Each Name As String In {"VA", "VB"}
            SaveSymbol(Path.Combine(ServiceFolder, "Hydraulic Symbols", "Symbols"), "Valves", Name, Color.Green)
        Next
        OpenAndCheckForUpdates()
        oForm.TabControl1.SelectedIndex = 1
        ' The tree is expanded so that the child node A has real bounds to click within.
        oForm.TVModify.ExpandAll()
        Dim oNode As TreeNode = oForm.TVModify.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(o) o.Text = "A")
        For Each Handler As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(Handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oForm.TVModify, {New MouseEventArgs(MouseButtons.Left, 1, oNode.Bounds.X + 5, oNode.Bounds.Y + 5, 0)})
        Next
        ' Unchecking is done through Answering because it raises a message. Afterwards VA shows in
        ' A's list.
        Answering(Sub() oForm.ChkExclude.Checked = False)
        Assert.Equal({"VA"}, oForm.LstViewImages.Items.Cast(Of ListViewItem)().Select(Function(oItem) oItem.Name))
        ' Checking it again starts a new check, awaited through butCheckUpdates. A's only modified
        ' symbol is VA, so A drops off the tree and only B remains.
        oForm.ChkExclude.Checked = True
        WaitFor(Function() oForm.butCheckUpdates.Enabled)
        Assert.Equal({"B"}, oForm.TVModify.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(o) o.Text))
    End Sub
End Class
