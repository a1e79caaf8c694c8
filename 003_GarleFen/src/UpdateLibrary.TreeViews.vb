' Loads the symbol library list, resolves the chosen library's paths and data object, and builds
' the new-symbol and modified-symbol tree views from a flat table of menu nodes. The Load handler
' fills the library combo, calls LibraryPath to set oLibraryData and strSymbolLibraryPath, and
' then sets up the tabs through TabControl1_Click. FetchTableToPopulateTreeView copies the chosen
' nodes and all their ancestors from tempMenuDataTable into the shared tmpTableForTreeVw.
' PopulateTreeView turns that table into TreeNodes through oCNodeData and the recursive
' PopulateChildNode. Each node's Tag holds its node ID as a string, and the click, select and
' user-modified checks compare those tags. DesigntmpTableTreeVw must run before any fetch, and
' LibraryPath must run before anything reads oLibraryData.
Option Explicit On

Imports System.ServiceModel
Imports HyDrawDataManger
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports System.Management
Imports VestLocalization
Imports System.Data.SqlClient
Imports GarleFen.HyDrawDataService
Imports System.Data

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the form in a fixed order: the component-type collections, the temporary tree table,
    ''' the library list, then the library paths. The tree table must be built before any fetch
    ''' fills it.
    ''' </summary>
    Private Sub UpdateLibrary_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strCurrentTime As String = DateTime.Now.ToShortTimeString()
        AssignedComponnentTypesHyd = New Collection
        AssignedComponnentTypesPneum = New Collection
        AssignedComponnentTypesElect = New Collection
        ' Turns off the cross-thread check for all controls, so code running on backgrndWorker can
        ' set control properties without raising an exception.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        backgrndWorker.WorkerReportsProgress = True
        statuslbl.Text = String.Empty
        HyDrawSerialNo = "CAD500-99999"
        ' Fills the form field DiskID by reference. It keeps its previous value when the drive
        ' reports no serial number.
        GetDiskId(DiskID)
        DialogCaption = resManager.GetString("HydrawUpdateSymbolLibrary")
        DesigntmpTableTreeVw()
        Dim strDefaultLibraryName As String = String.Empty
        oLibList = New CLibraryList()

        ComLibrary.Items.Clear()

        ' The library list is indexed from 1 up to getCount inclusive. Only entries that are
        ' neither user data nor subsystems are offered in the combo.
        For i As Short = 1 To oLibList.getCount()
            If oLibList.GetIsUserData(i) = False And oLibList.IsSubSystem(i) = False Then
                ComLibrary.Items.Add(oLibList.GetLibraryName(i))
                If oLibList.GetIsDefaultData(i) = True Then
                    strDefaultLibraryName = oLibList.GetLibraryName(i)
                End If
            End If

        Next

        ' Selects the localized hydraulic-symbols entry by its text. Any exception is ignored, and
        ' the combo keeps whatever text it had.
        Try

            ComLibrary.Text = resManager.GetString("HydraulicSymbols")

        Catch ex As Exception

        End Try
        ' If the combo text matches no list entry, LibPath comes back empty, so oLibraryPath is
        ' just the base symbol path and symbolLibPath keeps its earlier value.
        LibraryPath(ComLibrary.Text)
        RadDwg.Checked = True
        ' Called directly with no sender so that the button captions and panels match the
        ' initially selected tab.
        TabControl1_Click(Nothing, Nothing)
        ' TabControl1_Click makes ChkExclude visible, so it is hidden again here for the first
        ' display.
        ChkExclude.Visible = False
        ChkExclude.Enabled = False
        LocationNoSymbolLabels()
    End Sub

    ''' <summary>
    ''' Takes the first Win32_PhysicalMedia result from WMI and copies its SerialNumber into DiskId.
    ''' The function returns True whether or not a serial was found.
    ''' </summary>
    Public Function GetDiskId(ByRef DiskId As String) As Boolean

        Dim disks As New ManagementObjectSearcher("SELECT * FROM Win32_PhysicalMedia")
        Dim i As Integer = 0
        Dim disk As ManagementObject = CType(disks.Get()(0), ManagementObject)
        If Not disk("SerialNumber") Is Nothing Then
            DiskId = disk("SerialNumber").ToString
        End If
        Return True
    End Function


    ''' <summary>
    ''' Resolves the named library and stores three results in form fields: oLibraryPath, a new
    ''' oLibraryData for it, and strSymbolLibraryPath. The last uses symbolLibPath, which
    ''' GetDatabaseNamebyLibraryName sets as a side effect, so the lookup has to happen first. Paths
    ''' are joined by plain concatenation with no separator added. For example, a base of
    ''' "D:\Symbols\" and an entry path of "Hyd.mdb" give "D:\Symbols\Hyd.mdb".
    ''' </summary>
    Private Sub LibraryPath(ByVal libraryName As String)
        Dim returnvalue As String
        Dim LibPath As String = String.Empty
        Dim LibName As String = String.Empty

        returnvalue = GetDatabaseNamebyLibraryName(libraryName, LibName, LibPath)
        oLibraryPath = oUtility.SymbolLibraryPath & LibPath
        oLibraryData = New HyDrawDataManger.LibrariesData(oLibraryPath, String.Empty, Nothing)
        ' When a SQL library is in use, the symbol path is built on SQLSymbolLibrary instead of
        ' the file-based base path.
        If oUtility.UseSQLLibrary = True Then
            strSymbolLibraryPath = oUtility.SQLSymbolLibrary & symbolLibPath
        Else
            strSymbolLibraryPath = oUtility.SymbolLibraryPath & symbolLibPath
        End If

    End Sub

    ''' <summary>
    ''' Matches the name against the list without regard to case (via UCase), and the first match
    ''' wins. It returns the database name and passes the library name and database path back by
    ''' reference. With no match, all three are empty strings and symbolLibPath is left untouched.
    ''' </summary>
    Private Function GetDatabaseNamebyLibraryName(ByVal LibraryName As String, ByRef DataLibrary As String, ByRef DatabasePath As String) As String
        Dim sDatabaseName As String = String.Empty
        Dim i As Short
        Dim strLibraryName As String = String.Empty
        Dim strDatabasePath As String

        strDatabasePath = ""

        For i = 1 To oLibList.getCount()


            If UCase(LibraryName) = UCase(oLibList.GetLibraryName(i)) Then

                sDatabaseName = oLibList.GetDataBaseName(i)
                strLibraryName = oLibList.GetLibraryName(i)
                strDatabasePath = oLibList.GetDataBasePath(i)

                ' Writes to a form field rather than an output parameter. LibraryPath reads this
                ' value right after the call.
                symbolLibPath = oLibList.GetSymbolLibraryPath(i)
                Exit For

            End If

        Next

        GetDatabaseNamebyLibraryName = sDatabaseName
        DataLibrary = strLibraryName
        DatabasePath = strDatabasePath

    End Function

    ''' <summary>
    ''' Locks the split container and shows a marquee bar while long work runs, and must be paired
    ''' with StopProgressBar. DoEvents lets the wait cursor and the bar paint before the caller
    ''' blocks the UI thread.
    ''' </summary>
    Private Sub StartProgressBar()
        SplitContainer1.Enabled = False
        ProgressBar1.Value = 0
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Application.DoEvents()
        ProgressBar1.Visible = True
        ProgressBar1.Style = ProgressBarStyle.Marquee

        Application.DoEvents()

    End Sub

    Private Sub StopProgressBar()
        SplitContainer1.Enabled = True
        ProgressBar1.Visible = False
        Application.DoEvents()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Clearing the status text here means any final status message has to be set after this
        ' call.
        statuslbl.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Re-resolves the library before refreshing the label, because ShowlastUpdateStatus reads the
    ''' oLibraryData that LibraryPath has just replaced.
    ''' </summary>
    Private Sub ComLibrary_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComLibrary.SelectedIndexChanged
        ComLibraryName = ComLibrary.Text
        LibraryPath(ComLibrary.Text)
        ShowlastUpdateStatus()
    End Sub

    Private Sub ShowlastUpdateStatus()
        Dim dtmLastUpdate As Date = oLibraryData.GetLastUpdateDate(IsVisioFile)
        ' Year 1 is the default Date value, which is taken to mean the library has never been
        ' updated.
        If dtmLastUpdate.Year = 1 Then
            lblLasteUpdated.Text = resManager.GetString("UpdatingForTheFirstTime")
        Else
            ' The date is turned into text by implicit conversion, so its format follows the
            ' current culture.
            lblLasteUpdated.Text = resManager.GetString("MyLastUpdate") & " " & dtmLastUpdate
        End If
        lblLasteUpdated.Visible = True
    End Sub

    ''' <summary>
    ''' Column names must match tempMenuDataTable, because ImportRow fills only columns whose names
    ''' match. The type comes from the name string.
    ''' </summary>
    Private Sub DesigntmpTableTreeVw()
        ' Builds the six columns in this order: NodeID, NodeName, ParentID, IsStackable, SortOrder
        ' and FolderID (a Guid).
        tmpTableForTreeVw = New DataTable("tmpTableForTreeVw")
        Dim NodeID1, NodeName1, ParentID1, IsStackable1 As DataColumn
        NodeID1 = Nothing
        CreateColumnsInDataTable(NodeID1, "NodeID", "System.Int32", tmpTableForTreeVw)

        NodeName1 = Nothing

        CreateColumnsInDataTable(NodeName1, "NodeName", "System.String", tmpTableForTreeVw)

        ParentID1 = Nothing

        CreateColumnsInDataTable(ParentID1, "ParentID", "System.Int32", tmpTableForTreeVw)

        IsStackable1 = Nothing

        CreateColumnsInDataTable(IsStackable1, "IsStackable", "System.String", tmpTableForTreeVw)
        Dim SortOrder1 As DataColumn = Nothing

        CreateColumnsInDataTable(SortOrder1, "SortOrder", "System.Int32", tmpTableForTreeVw)
        Dim FolderID1 As DataColumn = Nothing

        CreateColumnsInDataTable(FolderID1, "FolderID", "System.Guid", tmpTableForTreeVw)
    End Sub

    ''' <summary>
    ''' Creates the column and sets its type from the full type name. Names in System such as
    ''' "System.Int32" or "System.Guid" resolve without an assembly name.
    ''' </summary>
    Private Sub CreateColumnsInDataTable(ByRef Column As DataColumn, ByRef ColmName As String, ByRef ColmType As String, ByRef Table As DataTable)
        Column = New DataColumn(ColmName)
        Column.DataType = System.Type.GetType(ColmType)
        Table.Columns.Add(Column)
    End Sub

    ''' <summary>
    ''' Picks items whose IsNewSymbols equals IsNewFlag and that are not yet updated, and adds each
    ''' one with all its ancestors. It returns the shared tmpTableForTreeVw itself, so a later call
    ''' clears and overwrites any table returned earlier. libraryName does not affect the result.
    ''' </summary>
    Public Function FetchTableToPopulateTreeView(ByVal libraryName As String, ByVal ImageDataColl As System.ComponentModel.BindingList(Of GarleFen.HyDrawDataService.ImageData), ByVal IsNewFlag As Boolean) As DataTable

        tmpTableForTreeVw.Clear()

        For Counter As Integer = 0 To ImageDataColl.Count - 1

            Dim ImgageData As ImageData = ImageDataColl(Counter)

            If ImgageData.IsNewSymbols = IsNewFlag And ImgageData.IsUpdated = False Then
                FillTmpTableTreeVw(ImgageData.NodeID)
            End If
        Next

        Return tmpTableForTreeVw
    End Function

    ''' <summary>
    ''' Copies one node row and then climbs ParentID links until it reaches 0, so every selected
    ''' node arrives with its full ancestor chain. A node already present stops the climb, so shared
    ''' ancestors are copied once. For example, node 12 with parent 5 (whose parent is 0) imports 12
    ''' and 5. A later node 13 under 5 imports only 13. An ID missing from tempMenuDataTable makes
    ''' GetValue(0) throw, the exception is swallowed, and that node is skipped.
    ''' </summary>
    Private Sub FillTmpTableTreeVw(ByVal nodeID As Integer)
        Dim parentNodeID As Integer
        Dim dtrParentNode As DataRow
        Dim TmpRowSearchVar As DataRow() = tempMenuDataTable.Select("NodeID=" & nodeID)
        Dim tmpRowSearchVar2 As DataRow() = tmpTableForTreeVw.Select("NodeId=" & nodeID)
        If tmpRowSearchVar2.Length = 0 Then
            Try
                tmpTableForTreeVw.ImportRow(TmpRowSearchVar.GetValue(0))
                dtrParentNode = TmpRowSearchVar.GetValue(0)
                ' A DBNull ParentID fails this conversion after the row is already imported, so
                ' that row is kept but its ancestors are not climbed.
                parentNodeID = dtrParentNode("ParentID")
                If parentNodeID <> 0 Then
                    FillTmpTableTreeVw(parentNodeID)
                End If
            Catch

            End Try

        End If
    End Sub
    ''' <summary>
    ''' The selected node's Tag string is converted to Integer. With no node selected, the null
    ''' reference is swallowed and ChkExclude stays as it was.
    ''' </summary>
    Public Sub CheckForUserModifiedSymbol()

        Try
            CheckUserModifiedSymbolForEveryNode(TVModify.SelectedNode.Tag)
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Walks down from ParentId, matching each drawing name in a node's data to
    ''' ImageDataCollection. Only the first matching image counts for each drawing. A user-modified
    ''' match enables ChkExclude and ends this call at once; an unmodified match disables it and
    ''' moves on to the next drawing. Exit Sub returns only from the current recursion level, so
    ''' callers re-check ChkExclude.Enabled where they must stop early.
    ''' </summary>
    Public Sub CheckUserModifiedSymbolForEveryNode(ByVal ParentId As Integer)
        Dim localSubNodeDatatTable As DataTable
        Dim ZeroNodes As DataTable = oLibraryData.GetNodeIdFromParentIdTableMenuDataLocal(ParentId)
        Dim nodecount As Integer
        ' ParentId has no child rows, so it is treated as a leaf and only its own drawings are
        ' checked.
        If ZeroNodes.Rows.Count = 0 Then
            localSubNodeDatatTable = oLibraryData.GetNodeDataTable(ParentId)
            For i As Integer = 0 To localSubNodeDatatTable.Rows.Count - 1
                For j1 As Integer = 0 To ImageDataCollection.Count - 1
                    If localSubNodeDatatTable.Rows(i)("DrawingName") = ImageDataCollection.Item(j1).DrawingName Then
                        If ImageDataCollection.Item(j1).IsUserModify Then
                            ChkExclude.Enabled = True
                            Exit Sub
                        Else
                            ChkExclude.Enabled = False
                            Exit For
                        End If
                    End If
                Next

            Next

        Else
            For nodecount = 0 To ZeroNodes.Rows.Count - 1
                ' A child row whose NodeId is 0 makes this branch check ParentId's own drawings.
                ' When ParentId has none, the method recurses with that child's NodeId.
                If ZeroNodes.Rows(nodecount)("NodeId") = 0 Then

                    localSubNodeDatatTable = oLibraryData.GetNodeDataTable(ParentId)
                    Try
                        If localSubNodeDatatTable.Rows.Count = 0 Then
                            ChkExclude.Enabled = False
                            CheckUserModifiedSymbolForEveryNode(ZeroNodes.Rows(nodecount)("NodeId"))
                            Continue For
                        End If
                        For i As Integer = 0 To localSubNodeDatatTable.Rows.Count - 1
                            For j1 As Integer = 0 To ImageDataCollection.Count - 1
                                If localSubNodeDatatTable.Rows(i)("DrawingName") = ImageDataCollection.Item(j1).DrawingName Then
                                    If ImageDataCollection.Item(j1).IsUserModify Then
                                        ChkExclude.Enabled = True
                                        Exit Sub
                                    Else
                                        ChkExclude.Enabled = False
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    Catch ex As Exception
                        ' Any exception while reading drawing rows ends the check and leaves
                        ' ChkExclude as it was last set.
                        Exit Sub
                    End Try
                Else
                    ' For any other child, that child's drawings are checked. If it has none, the
                    ' method recurses into it and stops as soon as the subtree has enabled
                    ' ChkExclude. The loop below then runs over the empty table and does nothing.
                    localSubNodeDatatTable = oLibraryData.GetNodeDataTable(ZeroNodes.Rows(nodecount)("NodeId"))
                    If localSubNodeDatatTable.Rows.Count = 0 Then
                        ChkExclude.Enabled = False
                        CheckUserModifiedSymbolForEveryNode(ZeroNodes.Rows(nodecount)("NodeId"))
                        If ChkExclude.Enabled = True Then
                            Exit Sub
                        End If

                    End If
                    Try
                        For i As Integer = 0 To localSubNodeDatatTable.Rows.Count - 1
                            For j1 As Integer = 0 To ImageDataCollection.Count - 1
                                If localSubNodeDatatTable.Rows(i)("DrawingName") = ImageDataCollection.Item(j1).DrawingName Then
                                    If ImageDataCollection.Item(j1).IsUserModify Then
                                        ChkExclude.Enabled = True
                                        Exit Sub
                                    Else
                                        ChkExclude.Enabled = False
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    Catch ex As Exception
                        Exit Sub
                    End Try

                End If


            Next
        End If


    End Sub
    ''' <summary>
    ''' Resets the shared buttons and image list, then applies captions for the current tab: index 1
    ''' uses the "replace" wording for modified symbols, and any other index uses the "add" wording
    ''' for new symbols.
    ''' </summary>
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ChkExclude.Visible = True
        ChkExclude.Enabled = False
        CompareButton.Enabled = False
        LstViewImages.Clear()
        UpdateSymbolsToolStripMenuItem.Text = resManager.GetString("ReplaceSymbol")

        BtnUpSelectedSymbols.Text = resManager.GetString("ReplaceSelectedSymbols")
        BtnWholeLib.Text = resManager.GetString("ReplaceAllSymbols")
        If TabControl1.SelectedIndex = 1 Then
            ' ModifiedSymbolDT decides whether the "no modified symbols" panel covers the tree.
            If ModifiedSymbolDT.Rows.Count > 0 Then
                LblNoModifySymbols.Visible = False
                PanelNoModifySymbol.Visible = False
            Else
                ChkExclude.Enabled = False
                LblNoModifySymbols.Visible = True
                PanelNoModifySymbol.Visible = True
            End If
            BtnUpSelectedSymbols.ToolTipText = resManager.GetString("ReplaceAllSelectedSymbols")
            If TVModify.Nodes.Count = 0 Then

                ' The status text is cleared only when the worker is idle, so a running job's
                ' message is not wiped.
                If backgrndWorker.IsBusy <> True Then
                    statuslbl.Text = String.Empty
                End If
            Else
                ' Clearing the selection makes the next node click count as a new selection, which
                ' reloads the images.
                TVModify.SelectedNode = Nothing
                BtnWholeLib.Enabled = True
            End If
        Else
            BtnUpSelectedSymbols.ToolTipText = resManager.GetString("AddAllSelectedSymbols")
            ChkExclude.Visible = False
            CompareButton.Enabled = False
            UpdateSymbolsToolStripMenuItem.Text = resManager.GetString("AddSymbol")

            BtnUpSelectedSymbols.Text = resManager.GetString("AddSelectedSymbols")
            BtnWholeLib.Text = resManager.GetString("AddAllSymbols")

            If TVAdd.Nodes.Count = 0 Then
                PanelNoNewSymbol.Visible = True
                LblNoNewSymbols.Visible = True

                BtnWholeLib.Enabled = False
                If backgrndWorker.IsBusy <> True Then
                    statuslbl.Text = String.Empty
                End If

                BtnUpSelectedSymbols.Enabled = False
            Else
                PanelNoNewSymbol.Visible = False
                BtnWholeLib.Enabled = True
                CompareButton.Enabled = False
                TVAdd.SelectedNode = Nothing
            End If

        End If
        ' Applied after both branches, so ChkExclude always starts disabled. Only
        ' CheckUserModifiedSymbolForEveryNode enables it again.
        ChkExclude.Enabled = False
    End Sub

    ''' <summary>
    ''' Works like the public overload but reads from the table passed in. Any exception is shown in
    ''' a critical message box titled with DialogCaption, and the tree keeps whatever roots were
    ''' added before the failure.
    ''' </summary>
    Private Sub PopulateTreeView(ByVal TreeView1 As TreeView, ByVal localtmpTableForTreeVw As DataTable)

        oCNodeData = New CNodeData()

        Dim strNodeID As String = ""
        Dim strParentID As String = String.Empty

        Dim oTreeNode As TreeNode

        If (Not (localtmpTableForTreeVw) Is Nothing) Then
            For i As Integer = 0 To localtmpTableForTreeVw.Rows.Count - 1
                strNodeID = localtmpTableForTreeVw.Rows(i).Item("NodeID")
                Try
                    ' A DBNull ParentID cannot be converted to String, so the exception is caught
                    ' and the parent becomes an empty string.
                    strParentID = localtmpTableForTreeVw.Rows(i).Item("ParentID")
                Catch
                    strParentID = String.Empty
                End Try

                oCNodeData.AddNode(strNodeID, strParentID, localtmpTableForTreeVw.Rows(i).Item("NodeName"), localtmpTableForTreeVw.Rows(i).Item("NodeID"))
            Next
        End If

        TreeView1.Nodes.Clear()

        Try
            For i As Integer = 1 To oCNodeData.getCount()
                ' Roots are entries whose parent ID is 0. Each root's subtree is built before the
                ' root is added to the tree.
                If oCNodeData.getNodeParentID(i) = 0 Then

                    oTreeNode = New TreeNode(oCNodeData.getNodeName(i))
                    oTreeNode.Tag = oCNodeData.getNodeID(i).ToString
                    PopulateChildNode(oTreeNode, oCNodeData.getNodeID(i).ToString)
                    TreeView1.Nodes.Add(oTreeNode)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, DialogCaption)
        Finally
            oTreeNode = Nothing
            ' oCNodeData is released here, so PopulateChildNode only works while one of the
            ' PopulateTreeView overloads is running.
            oCNodeData = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Reads the shared tmpTableForTreeVw, so FetchTableToPopulateTreeView must fill it before this
    ''' is called.
    ''' </summary>
    Public Sub PopulateTreeView(ByVal TreeView1 As TreeView)

        oCNodeData = New CNodeData()

        Dim strNodeID As String = ""
        Dim strParentID As String = String.Empty

        Dim oTreeNode As TreeNode

        If (Not (tmpTableForTreeVw) Is Nothing) Then
            For i As Integer = 0 To tmpTableForTreeVw.Rows.Count - 1


                strNodeID = tmpTableForTreeVw.Rows(i).Item("NodeID")

                Try
                    strParentID = tmpTableForTreeVw.Rows(i).Item("ParentID")
                Catch
                    strParentID = String.Empty
                End Try

                oCNodeData.AddNode(strNodeID, strParentID, tmpTableForTreeVw.Rows(i).Item("NodeName"), tmpTableForTreeVw.Rows(i).Item("NodeID"))
            Next
        End If

        TreeView1.Nodes.Clear()

        Try
            For i As Integer = 1 To oCNodeData.getCount()
                If oCNodeData.getNodeParentID(i) = 0 Then

                    oTreeNode = New TreeNode(oCNodeData.getNodeName(i))
                    oTreeNode.Tag = oCNodeData.getNodeID(i).ToString
                    PopulateChildNode(oTreeNode, oCNodeData.getNodeID(i).ToString)
                    TreeView1.Nodes.Add(oTreeNode)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, DialogCaption)
        Finally
            oTreeNode = Nothing
            oCNodeData = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Adds every entry whose parent ID equals ParendID, tags it with its own ID, and recurses into
    ''' it. Each level scans all entries, so the cost grows with the square of the node count.
    ''' Parent links are expected to form a tree.
    ''' </summary>
    Private Sub PopulateChildNode(ByRef oTreeNode As TreeNode, ByVal ParendID As String)
        For i As Integer = 1 To oCNodeData.getCount()
            If oCNodeData.getNodeParentID(i) = ParendID Then
                oTreeNode.Nodes.Add(oCNodeData.getNodeName(i))

                oTreeNode.LastNode.Tag = oCNodeData.getNodeID(i).ToString
                PopulateChildNode(oTreeNode.LastNode, oCNodeData.getNodeID(i).ToString)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Shared by both trees; sender is the tree itself. The image list is cleared only when moving
    ''' from one selected node to a node with a different tag. A first selection leaves the list as
    ''' it is.
    ''' </summary>
    Private Sub TVModify_BeforeSelect(sender As Object, e As TreeViewCancelEventArgs) Handles TVModify.BeforeSelect, TVAdd.BeforeSelect
        If sender.SelectedNode Is Nothing = False Then
            If e.Node.Tag <> sender.SelectedNode.Tag Then
                LstViewImages.Items.Clear()
            End If
        End If

    End Sub
    Private Sub TVAdd_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TVAdd.NodeMouseClick


        ' A single click on a node with children selects it explicitly.
        If e.Node.Nodes.Count > 0 And e.Clicks = 1 Then
            e.Node.TreeView.SelectedNode = e.Node
        End If

        If TVAdd.SelectedNode Is Nothing = False Then
            If e.Node.Tag <> TVAdd.SelectedNode.Tag Then
                LstViewImages.Items.Clear()

            End If
        End If

        Dim rBound As Rectangle = e.Node.Bounds
        ' Only clicks to the right of the node's left bound load images.
        If e.Location.X > rBound.Location.X Then
            ' Selected first, as on Windows, where the selection comes before the click, so that
            ' BeforeSelect clears the list before it is filled; Mono selects after the click.
            e.Node.TreeView.SelectedNode = e.Node

            ' Resets the counter and disables the selected-symbols button before images load.
            cnt = 0
            BtnUpSelectedSymbols.Enabled = False
            Try
                ' An untagged node has no ID to load images for.
                If e.Node.Tag Is Nothing Then
                    Exit Sub
                End If
                ' Any error while loading images is ignored, and the select-all step still runs.
                PopulateImages(e.Node, True)
            Catch ex As Exception

            End Try
            ' Selects every loaded image through the select-all button's own handler, then
            ' disables comparison.
            butSelectAll.PerformClick()
            CompareButton.Enabled = False

        End If


    End Sub
    ''' <summary>
    ''' Adds the node's Tag and then, depth first, every descendant's Tag to nodeTags, each keyed by
    ''' its own text. A VB Collection rejects a duplicate key with an exception, so tags must be
    ''' unique across the subtree and must not already be in the collection.
    ''' </summary>
    Private Sub GetNodeTages(ByVal node As TreeNode, ByRef nodeTags As Collection)
        nodeTags.Add(node.Tag, CType(node.Tag, String))

        If node.Nodes.Count > 0 Then
            For Each tmpNode As TreeNode In node.Nodes
                GetNodeTages(tmpNode, nodeTags)
            Next
        End If

    End Sub
End Class
