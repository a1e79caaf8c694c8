Imports HyDrawDataManger

Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports HyDrawSystem
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports VestLocalization
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UpdateLibrary
    Inherits Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabMod As System.Windows.Forms.TabPage
    Friend WithEvents TVModify As System.Windows.Forms.TreeView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnUpSelectedSymbols As System.Windows.Forms.ToolStripButton
    Friend WithEvents butSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents CompareButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents butCheckUpdates As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PanelUpdates As System.Windows.Forms.Panel
    Friend WithEvents TabAdd As System.Windows.Forms.TabPage
    Friend WithEvents TVAdd As System.Windows.Forms.TreeView
    Friend WithEvents lblLasteUpdated As System.Windows.Forms.Label
    Friend WithEvents ChkExclude As System.Windows.Forms.CheckBox
    Friend WithEvents LblNoModifySymbols As System.Windows.Forms.Label
    Friend WithEvents LblNoNewSymbols As System.Windows.Forms.Label
    Friend WithEvents DetailsOfSelectedSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelNoNewSymbol As System.Windows.Forms.Panel
    Friend WithEvents PanelNoModifySymbol As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuPanel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImportAndAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompareSelectedItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblSymbol As System.Windows.Forms.Label
    Friend WithEvents Statuslbl As System.Windows.Forms.Label

    Private oCollectionnodeID As List(Of Integer)

    Private TempTableNodes As DataTable

    ''' <summary>
    ''' Date is a value type. Until assigned it holds 1/1/0001, never a null reference.
    ''' </summary>
    Private LastUpdateDateStored As Date
    Private oLibList As CLibraryList
    Private tmpTableForTreeVw As DataTable

    Private DrawingNamesColl As Collection
    Private CollDrgNames As Collection
    Dim HighlightedDrName As String
    Private oCNodeData As CNodeData

    ''' <summary>
    ''' Shared, so one field exists per process, not per form. The form it refers to stays reachable
    ''' until this field is cleared.
    ''' </summary>
    Private Shared myInstance As UpdateLibrary

    Dim PrgrssBarCounter As Integer
    Dim ExcludeForAnotherNode As Integer
    Dim CountForCheck As Integer

    Dim IncludeCount As Integer
    Dim RCount As Integer
    Dim DrName1 As String

    Private NewCollDrgNames As Collection
    Private ModifiedCollDrgNames As Collection
    Dim SelectedImageList As BindingList(Of ImageData)
    ''' <summary>
    ''' Declared without New, so it is Nothing until created. The default String comparer is
    ''' case-sensitive, and Add throws on a duplicate key.
    ''' </summary>
    Dim NewTempdic As Dictionary(Of String, ImageData)
    Dim ModifiedTempdic As Dictionary(Of String, ImageData)
    Dim cnt As Integer
    Dim CntForExclude As Integer

    Dim ExistSymbol As Boolean

    Dim EnableRep As Integer

    Dim CollForRemoveFromListViewImages As List(Of String)

    Dim CntSel As Integer
    Dim ModeForbackgrndWorker As Integer

    Dim ComLibraryName As String

    ''' <summary>
    ''' Because this is WithEvents, assigning a new worker detaches the Handles-bound handlers from
    ''' the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents backgrndWorker As System.ComponentModel.BackgroundWorker

    Dim AssignedComponnentTypesHyd As Collection
    Dim AssignedComponnentTypesPneum As Collection
    Dim AssignedComponnentTypesElect As Collection
    Dim HydComponentTypes As DataTable
    Dim PneumComponentTypes As DataTable
    Dim ElectComponentTypes As DataTable
    Private LastModifiedServerDate As Date

    Private ExceptionOccurred As Boolean
    Private NumberOfNewAndModifiedSymbols As Integer
    Private ServiceEx As Exception
    Private HyDrawSerialNo As String
    Private DiskID As String
    Private isFormClosed As Boolean
    Private IsVisioFile As Boolean
    Private IsNewSymbol As Boolean

    Private Shared resManager As ResManager
    Private SourceDataTable As DataTable
    Private LocalPAGEDATA As DataTable
    Private NewsymbolDT As New DataTable
    Private ImageDataCollection As New BindingList(Of ImageData)
    ''' <summary>The chosen library's MenuData database in the installed library.</summary>
    Private oLibraryPath As String
    ''' <summary>
    ''' Win32 TVM_SETEXTENDEDSTYLE (0x112C, TV_FIRST + 44). In this message wParam is the mask of
    ''' extended styles to change and lParam their new values, so passing TVS_EX_DOUBLEBUFFER (4) in
    ''' both turns tree view double buffering on and leaves the other extended styles alone.
    ''' </summary>
    Private Const TVM_SETEXTENDEDSTYLE As Integer = 4396
    Private Const TVS_EX_DOUBLEBUFFER As Integer = 4
    Private strRootFolder As String
    Private strlibarriespath As String
    ''' <summary>
    ''' Taking IntPtr for the handle and both parameters keeps them pointer-sized, so the call
    ''' matches the native signature in both 32-bit and 64-bit processes.
    ''' </summary>
    Private Declare Function SendMessageA Lib "User32" (ByVal hWnd As IntPtr, ByVal m As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. On the finalizer path
        ' (disposing False) they may already be finalized. components stays Nothing when the
        ' designer added none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are always released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' RootFolder is the source library and LibrariesPath its Symbol Library folder. The shared
    ''' resource manager must already be set through SetResourceManager.
    ''' </summary>
    Public Sub New(ByVal RootFolder As String, ByVal LibrariesPath As String)
        InitializeComponent()
        strRootFolder = RootFolder
        strlibarriespath = LibrariesPath
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub

    ''' <summary>
    ''' Lists the source library's symbol libraries; choosing the first one shows its state.
    ''' </summary>
    Private Sub UpdateLibrary_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        oLibList = New CLibraryList(strRootFolder)
        ComLibrary.Items.Clear()
        For i As Short = 1 To oLibList.getCount()
            ComLibrary.Items.Add(oLibList.GetLibraryName(i))
        Next
        If ComLibrary.Items.Count > 0 Then ComLibrary.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Takes the chosen library's name, its database and the installed Symbol Library folder,
    ''' which PublicModule and Compare read, and shows when the installed copy was last updated.
    ''' </summary>
    Private Sub ComLibrary_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComLibrary.SelectedIndexChanged
        ComLibraryName = ComLibrary.Text
        For i As Short = 1 To oLibList.getCount()
            If UCase(oLibList.GetLibraryName(i)) = UCase(ComLibraryName) Then
                LibraryName = oLibList.GetLibraryName(i)
                DataBaseName = oLibList.GetDataBaseName(i)
                symbolLibPath = oUtility.SymbolLibraryPath
                oLibraryPath = symbolLibPath & oLibList.GetDataBasePath(i)
                ShowlastUpdateStatus(oLibraryPath)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' A library that the installed one does not hold yet has never been updated.
    ''' </summary>
    Private Sub ShowlastUpdateStatus(ByVal DatabaseFile As String)
        Dim dtmLastUpdate As Date = Date.MinValue
        If System.IO.File.Exists(DatabaseFile) Then dtmLastUpdate = New LibrariesData(DatabaseFile, String.Empty, Nothing).GetLastUpdateDate(IsVisioFile)
        If dtmLastUpdate.Year = 1 Then
            lblLasteUpdated.Text = resManager.GetString("UpdatingForTheFirstTime")
        Else
            lblLasteUpdated.Text = resManager.GetString("MyLastUpdate") & " " & dtmLastUpdate
        End If
        lblLasteUpdated.Visible = True
    End Sub

    ''' <summary>
    ''' Compares the chosen library of the source library with the installed one: the symbols the
    ''' installed library lacks fill the New tab's tree, those modified at another time the Modified
    ''' tab's, each under its source menu folders.
    ''' </summary>
    Private Sub butCheckUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCheckUpdates.Click
        DetailsOfSelectedSymbol.Enabled = False
        CompareSelectedItem.Enabled = False
        CompareButton.Enabled = False
        ChkExclude.Enabled = False
        CntForExclude = 0
        ExcludeForAnotherNode = 0
        LstViewImages.Clear()
        Me.Cursor = Cursors.WaitCursor
        SourceDataTable = New LibrariesData(strlibarriespath & "\" & LibraryName & "\MenuData\" & DataBaseName, String.Empty, Nothing).GetNumberOfUpdates()
        tempMenuDataTable = FetchMenuDataTable(LibraryName)
        If System.IO.File.Exists(oLibraryPath) Then LocalPAGEDATA = New LibrariesData(oLibraryPath, String.Empty, Nothing).GetNumberOfUpdates() Else LocalPAGEDATA = SourceDataTable.Clone()
        FetchNewAndModifiedSymbols()
        NumberOfNewAndModifiedSymbols = NewsymbolDT.Rows.Count + ModifiedSymbolDT.Rows.Count
        ImageDataCollection = FetchImages(LibraryName, NewsymbolDT, ModifiedSymbolDT)
        For Each oImageData As ImageData In ImageDataCollection
            AddTagToUserModifiedSymbols(oImageData)
        Next
        PanelUpdates.Enabled = True
        PopulateTreeView(TVModify, False)
        PopulateTreeView(TVAdd, True)
        Me.Cursor = Cursors.Default
        If NumberOfNewAndModifiedSymbols = 0 Then MsgBox(oresmanager.GetString("ThereIsNoUpdateAvailable"), , DialogCaption)
    End Sub

    ''' <summary>
    ''' New: the source's symbols that the installed library lacks. Modified: those whose installed
    ''' copy has another DateModified.
    ''' </summary>
    Private Sub FetchNewAndModifiedSymbols()
        NewsymbolDT = SourceDataTable.Clone()
        ModifiedSymbolDT = SourceDataTable.Clone()
        For Each oRow As DataRow In SourceDataTable.Rows
            Dim LocalRows As DataRow() = LocalPAGEDATA.Select("DrawingName='" & oRow("DrawingName") & "'")
            If LocalRows.Length = 0 Then
                NewsymbolDT.ImportRow(oRow)
            ElseIf Not LocalRows(0)("DateModified").Equals(oRow("DateModified")) Then
                ModifiedSymbolDT.ImportRow(oRow)
            End If
        Next
    End Sub

    ''' <summary>
    ''' An installed symbol that someone other than VEST modified last is the user's.
    ''' </summary>
    Private Sub AddTagToUserModifiedSymbols(ByVal ImagedataUser As ImageData)
        For Each oRow As DataRow In LocalPAGEDATA.Select("DrawingName='" & ImagedataUser.DrawingName & "'")
            ImagedataUser.IsUserModify = Not IsDBNull(oRow("ModifiedBy")) AndAlso UCase(oRow("ModifiedBy")) <> "VEST"
        Next
    End Sub

    ''' <summary>
    ''' Shows the source menu folders of the symbols of the tree's kind not yet imported, and
    ''' "No ... symbols available" over an empty tree.
    ''' </summary>
    Private Sub PopulateTreeView(ByVal TreeView1 As TreeView, ByVal IsNewFlag As Boolean)
        tmpTableForTreeVw = tempMenuDataTable.Clone()
        For Each oImageData As ImageData In ImageDataCollection
            If oImageData.IsNewSymbols = IsNewFlag And oImageData.IsUpdated = False Then FillTmpTableTreeVw(oImageData.NodeID)
        Next
        TreeView1.Nodes.Clear()
        PopulateChildNode(TreeView1.Nodes, 0)
        If IsNewFlag Then PanelNoNewSymbol.Visible = TreeView1.Nodes.Count = 0 Else PanelNoModifySymbol.Visible = TreeView1.Nodes.Count = 0
        If (TabControl1.SelectedIndex <> 1) = IsNewFlag Then BtnWholeLib.Enabled = TreeView1.Nodes.Count > 0
    End Sub

    ''' <summary>
    ''' Takes a folder and its parents up to the top, stopping at one already taken.
    ''' </summary>
    Private Sub FillTmpTableTreeVw(ByVal nodeID As Integer)
        Dim TmpRowSearchVar As DataRow() = tempMenuDataTable.Select("NodeID=" & nodeID)
        If TmpRowSearchVar.Length > 0 AndAlso tmpTableForTreeVw.Select("NodeID=" & nodeID).Length = 0 Then
            tmpTableForTreeVw.ImportRow(TmpRowSearchVar(0))
            If TmpRowSearchVar(0)("ParentID") <> 0 Then FillTmpTableTreeVw(TmpRowSearchVar(0)("ParentID"))
        End If
    End Sub

    ''' <summary>
    ''' Each folder's Tag is its NodeID.
    ''' </summary>
    Private Sub PopulateChildNode(ByVal oNodes As TreeNodeCollection, ByVal ParendID As Integer)
        For Each oRow As DataRow In tmpTableForTreeVw.Select("ParentID=" & ParendID, "SortOrder")
            Dim oTreeNode As TreeNode = oNodes.Add(oRow("NodeName"))
            oTreeNode.Tag = oRow("NodeID").ToString
            PopulateChildNode(oTreeNode.Nodes, oRow("NodeID"))
        Next
    End Sub

    Private Sub GetNodeTages(ByVal node As TreeNode, ByRef nodeTags As Collection)
        nodeTags.Add(node.Tag, CType(node.Tag, String))
        For Each tmpNode As TreeNode In node.Nodes
            GetNodeTages(tmpNode, nodeTags)
        Next
    End Sub

    Private Sub TVAdd_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TVAdd.NodeMouseClick
        If e.Clicks = 1 Then e.Node.TreeView.SelectedNode = e.Node
        If Not e.Location.X <= e.Node.Bounds.X - 6 Then
            IsNewSymbol = True
            cnt = 0
            CntSel = 0
            UpdateSymbolsToolStripMenuItem.Text = oresmanager.GetString("ImportSymbol")
            BtnUpSelectedSymbols.Text = oresmanager.GetString("ImportSelectedSymbols")
            BtnWholeLib.Text = oresmanager.GetString("ImportAllSymbols")
            BtnUpSelectedSymbols.Enabled = False
            If e.Node.Tag Is Nothing Then Exit Sub
            PopulateImages(e.Node, True)
            butSelectAll.PerformClick()
            CompareButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Lists the symbols of the kind given under the folder and its sub-folders not yet imported, as
    ''' images all drawn in one cell size, the largest image's (at most 256), each with its name (an
    ''' item without text takes a whole row under Mono).
    ''' </summary>
    Private Sub PopulateImages(ByVal oNode As TreeNode, ByVal IsNew As Boolean)
        Dim collNodeTage As New Collection
        GetNodeTages(oNode, collNodeTage)
        LstViewImages.Clear()
        Dim oImages As New List(Of Image)
        Dim oNames As New List(Of String)
        Dim cellWidth As Integer = 16
        Dim cellHeight As Integer = 16
        For Each oImageData As ImageData In ImageDataCollection
            If collNodeTage.Contains(oImageData.NodeID) And oImageData.IsUpdated = False And oImageData.IsNewSymbols = IsNew Then
                Dim image As Image = Image.FromStream(New System.IO.MemoryStream(oImageData.Image))
                cellWidth = Math.Max(cellWidth, Math.Min(image.Width + 10, 256))
                cellHeight = Math.Max(cellHeight, Math.Min(image.Height + 50, 256))
                oImages.Add(image)
                oNames.Add(oImageData.DrawingName)
            End If
        Next
        Dim ImageList As New ImageList
        ImageList.ImageSize = New Size(cellWidth, cellHeight)
        For i As Integer = 0 To oImages.Count - 1
            Dim bm As New Bitmap(cellWidth, cellHeight)
            Dim scale As Double = Math.Min(1, Math.Min(cellWidth / oImages(i).Width, cellHeight / oImages(i).Height))
            Graphics.FromImage(bm).DrawImage(oImages(i), 0, 0, CInt(oImages(i).Width * scale), CInt(oImages(i).Height * scale))
            ImageList.Images.Add(bm)
            Dim LstVi As New ListViewItem(oNames(i), i)
            LstVi.Tag = oNames(i)
            LstVi.Name = oNames(i)
            LstViewImages.Items.Add(LstVi)
        Next
        butSelectAll.Enabled = LstViewImages.Items.Count > 0
        LstViewImages.LargeImageList = ImageList
    End Sub

    Private Sub LstViewImages_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles LstViewImages.DrawItem
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Takes the symbols the user modified off the list.
    ''' </summary>
    Private Sub ExcludeModifiedSymbols()
        For Each oImageData As ImageData In ImageDataCollection
            If oImageData.IsUserModify Then LstViewImages.Items.RemoveByKey(oImageData.DrawingName)
        Next
    End Sub

    ''' <summary>
    ''' "Exclude Symbols I Modified" can be changed only where the chosen folder holds such a symbol.
    ''' </summary>
    Private Sub CheckForUserModifiedSymbol()
        Try
            Dim collNodeTage As New Collection
            GetNodeTages(TVModify.SelectedNode, collNodeTage)
            Dim Found As Boolean = False
            For Each oImageData As ImageData In ImageDataCollection
                If oImageData.IsUserModify And oImageData.IsUpdated = False And collNodeTage.Contains(oImageData.NodeID) Then Found = True
            Next
            ChkExclude.Enabled = Found
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Unticked, after a warning, the list shows the symbols the user modified too; ticked, it leaves
    ''' them out.
    ''' </summary>
    Private Sub ChkExclude_CheckedChanged(sender As Object, e As EventArgs) Handles ChkExclude.CheckedChanged
        If ChkExclude.Checked = False Then
            If MsgBox(oresmanager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModifications"), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, DialogCaption) = MsgBoxResult.Yes Then
                CntForExclude = 1
                CntSel = 0
                PopulateImages(TVModify.SelectedNode, False)
                butSelectAll.PerformClick()
            Else
                ChkExclude.Checked = True
            End If
        Else
            CheckForUserModifiedSymbol()
            ExcludeModifiedSymbols()
            butSelectAll.Enabled = LstViewImages.Items.Count > 0
            ExcludeForAnotherNode = 1
        End If
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        ChkExclude.Visible = TabControl1.SelectedIndex = 1
        ChkExclude.Enabled = False
        CompareButton.Enabled = False
        BtnUpSelectedSymbols.Enabled = False
        LstViewImages.Clear()
        TVAdd.SelectedNode = Nothing
        TVModify.SelectedNode = Nothing
        If TabControl1.SelectedIndex = 1 Then BtnWholeLib.Enabled = TVModify.Nodes.Count > 0 Else BtnWholeLib.Enabled = TVAdd.Nodes.Count > 0
    End Sub

    ''' <summary>
    ''' The first click after a folder is listed selects all its symbols; later clicks deselect all
    ''' when all are selected and select all otherwise.
    ''' </summary>
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click, butSelectAll.Click
        Dim SelectAll As Boolean = CntSel = 0 OrElse SelectAllToolStripMenuItem.Text = oresmanager.GetString("SelectAll")
        CntSel = 1
        For Each lstItem As ListViewItem In LstViewImages.Items
            lstItem.Selected = SelectAll
        Next
        LstViewImages_ItemSelectionChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The buttons follow the selection: Compare only on the Modified tab, and Select All turns
    ''' into Deselect All when all are selected.
    ''' </summary>
    Private Sub LstViewImages_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles LstViewImages.ItemSelectionChanged
        Dim Selected As Boolean = LstViewImages.SelectedItems.Count > 0
        BtnUpSelectedSymbols.Enabled = Selected
        CompareButton.Enabled = Selected And cnt = 1
        CompareSelectedItem.Enabled = CompareButton.Enabled
        DetailsOfSelectedSymbol.Enabled = Selected
        UpdateSymbolsToolStripMenuItem.Enabled = Selected
        Dim strKey As String = "SelectAll"
        If Selected And LstViewImages.SelectedItems.Count = LstViewImages.Items.Count Then strKey = "DeselectAll"
        butSelectAll.Text = oresmanager.GetString(strKey)
        butSelectAll.ToolTipText = oresmanager.GetString(strKey & "Symbols")
        SelectAllToolStripMenuItem.Text = butSelectAll.Text
    End Sub

    Private Sub LstViewImages_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstViewImages.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso LstViewImages.Items.Count > 0 Then
            ' The menu acts on the focused item, which Windows, but not Mono, moves to the item right-clicked.
            LstViewImages.FocusedItem = LstViewImages.GetItemAt(e.X, e.Y)
            ContextMenuSelect.Show(LstViewImages, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Imports the selected symbols after a confirmation, a warning where the user modified one.
    ''' </summary>
    Private Sub BtnUpSelectedSymbols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpSelectedSymbols.Click
        Dim DrgNamesColl As New List(Of String)
        For Each lstItem As ListViewItem In LstViewImages.SelectedItems
            DrgNamesColl.Add(lstItem.Name)
        Next
        Dim confirmationstr As String = oresmanager.GetString("AreYouSureYouWantToAddAllTheSelectedSymbols")
        If TabControl1.SelectedIndex = 1 Then confirmationstr = oresmanager.GetString("AreYouSureYouWantToReplaceAllTheSelectedSymbols")
        For Each oImageData As ImageData In ImageDataCollection
            If oImageData.IsUserModify And DrgNamesColl.Contains(oImageData.DrawingName) Then confirmationstr = oresmanager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")
        Next
        If MsgBox(confirmationstr, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, DialogCaption) = MsgBoxResult.Yes Then ImportSymbols(DrgNamesColl)
    End Sub

    ''' <summary>
    ''' Imports every symbol of the current tab not yet imported.
    ''' </summary>
    Private Sub BtnWholeLib_Click(sender As Object, e As EventArgs) Handles BtnWholeLib.Click
        IsNewSymbol = TabControl1.SelectedIndex <> 1
        Dim DrgNamesColl As New List(Of String)
        For Each oImageData As ImageData In ImageDataCollection
            If oImageData.IsNewSymbols = IsNewSymbol And oImageData.IsUpdated = False Then DrgNamesColl.Add(oImageData.DrawingName)
        Next
        ImportSymbols(DrgNamesColl)
    End Sub

    ''' <summary>
    ''' Imports the symbol right-clicked, asking first where the user modified the installed one.
    ''' </summary>
    Private Sub UpdateSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateSymbolsToolStripMenuItem.Click
        Dim Drname As String = LstViewImages.FocusedItem.Name
        If FindImageData(Drname).IsUserModify AndAlso MsgBox(oresmanager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols"), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, DialogCaption) <> MsgBoxResult.Yes Then Exit Sub
        Dim DrgNamesColl As New List(Of String)
        DrgNamesColl.Add(Drname)
        ImportSymbols(DrgNamesColl)
    End Sub

    ''' <summary>
    ''' The first of ImageDataCollection with the drawing name, Nothing where none has it.
    ''' </summary>
    Private Function FindImageData(ByVal DrawingName As String) As ImageData
        For Each oImageData As ImageData In ImageDataCollection
            If oImageData.DrawingName = DrawingName Then Return oImageData
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Takes the symbols' dwg files and page rows from the source library, writes them with the
    ''' images into the installed library, then the model data linked to them, and takes them off
    ''' the list (and the folders left empty off the tree).
    ''' </summary>
    Private Sub ImportSymbols(ByVal DrgNamesColl As List(Of String))
        Me.Cursor = Cursors.WaitCursor
        Dim DrName As Object() = DrgNamesColl.ToArray()
        VisioDataCollection = New BindingList(Of VisioFilesData)(FetchUpdatedVisioFiles(LibraryName, DrName, False, ModifiedSymbolDT, IsVisioFile))
        PageDataTableWithUpdates = FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo, LibraryName, DrName, False, DiskID, ModifiedSymbolDT)
        SaveFilesAndUpdateDatabaseModule(DrgNamesColl, ImageDataCollection)
        DrawingNamesColl = New Collection
        For Each DrawingName As String In DrgNamesColl
            DrawingNamesColl.Add(DrawingName)
        Next
        ImportmodelDataLinkedtoSymbols(DrawingNamesColl, LibraryName)
        RemoveImportedSymbols(DrgNamesColl)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub RemoveImportedSymbols(ByVal DrgNamesColl As List(Of String))
        For Each DrawingName As String In DrgNamesColl
            LstViewImages.Items.RemoveByKey(DrawingName)
        Next
        If LstViewImages.Items.Count = 0 Then
            If IsNewSymbol Then PopulateTreeView(TVAdd, True) Else PopulateTreeView(TVModify, False)
        End If
        LstViewImages_ItemSelectionChanged(Nothing, Nothing)
        butSelectAll.Enabled = LstViewImages.Items.Count > 0
        ShowlastUpdateStatus(oLibraryPath)
    End Sub

    ''' <summary>
    ''' Compares the selected symbols with the installed ones, one at a time, where each can be
    ''' imported.
    ''' </summary>
    Private Sub CompareButton_Click(sender As Object, e As EventArgs) Handles CompareButton.Click, CompareSelectedItem.Click
        Dim imgDataSel As New List(Of ImageData)
        For Each oImageData As ImageData In ImageDataCollection
            If LstViewImages.Items.ContainsKey(oImageData.DrawingName) AndAlso LstViewImages.Items(oImageData.DrawingName).Selected Then imgDataSel.Add(oImageData)
        Next
        If imgDataSel.Count = 0 Then
            MsgBox(oresmanager.GetString("ItemsAreNotSelected"))
            Exit Sub
        End If
        RepCount = 0
        Dim frmComp As New Compare(symbolLibPath & "\" & LibraryName & "\Symbols", imgDataSel, ImageDataCollection, ComLibrary.Text)
        frmComp.ShowDialog()
        If RepCount <> 0 Then RemoveImportedSymbols(RepDrNameColl)
    End Sub

    ''' <summary>
    ''' The properties of the right-clicked symbol: of the installed one, or of the source's for a
    ''' new symbol.
    ''' </summary>
    Private Sub DetailsOfSelectedSymbol_Click(sender As System.Object, e As System.EventArgs) Handles DetailsOfSelectedSymbol.Click
        Dim Symbol As String = LstViewImages.FocusedItem.Name
        Dim oImageData As ImageData = FindImageData(Symbol)
        Dim strRoot As String = symbolLibPath
        Dim strCaption As String = "Destination Symbol Property"
        If oImageData.IsNewSymbols Then
            strRoot = strlibarriespath
            strCaption = "Source Symbol Property"
        End If
        Dim ObjlibrariesData As New LibrariesData(strRoot & "\" & LibraryName & "\MenuData\" & DataBaseName, String.Empty, Nothing)
        Dim ObjcompData As New ComponentData("", Nothing)
        Dim Path As String = ObjlibrariesData.GetPath(Symbol)
        Dim ModifiedBy As String = ObjlibrariesData.GetModifiedByOfSelectedItem(Symbol)
        Dim ModifyBy As String = "VEST"
        If oImageData.IsUserModify Then ModifyBy = "USER"
        If ModifiedBy = "NONE" Then ModifyBy = "NONE"
        Dim SymbolPath As String = strRoot & "\" & vbNewLine & LibraryName & "\Symbols\" & Path & "\" & Path & "dwg\" & vbNewLine & Symbol & ".dwg"
        Dim FileDetails As New LinkLabelDetails(ModifyBy, ObjlibrariesData.GetDateModifiedOfSelectedItem(Symbol), ModifiedBy, Symbol & ".dwg", ObjcompData.GetCompTypeFromCompTypeID(ObjlibrariesData.GetComponentTypeID(Symbol)), SymbolPath,
                                                ObjlibrariesData.GetVESTModifiedOfSelectedItem(Symbol).ToString(), ObjlibrariesData.GetDateCreatedOfSelectedItem(Symbol), strCaption)
        FileDetails.Location = MousePosition
        FileDetails.Show()
        ObjcompData.Dispose()
        ObjlibrariesData.Dispose()
    End Sub
End Class
