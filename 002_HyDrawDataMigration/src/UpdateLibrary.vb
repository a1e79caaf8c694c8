Imports HyDrawDataManger

Imports System.Security.Cryptography
Imports CurrentLibraryManager
Imports Microsoft.VisualBasic.FileIO
Imports BaseLibraryManager
Imports MathEngine
Imports DrawingManager.Base
Imports DrawingManager.Document
Imports DrawingManager
Imports HyDrawLibraryManager_Utility.clsSymbol
Imports HyDrawSystem
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports VestLocalization
Imports HyDrawDataMigration.xmlcategories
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
    Private ServerDataTable As DataTable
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
                ShowlastUpdateStatus(symbolLibPath & oLibList.GetDataBasePath(i))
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

    Private Sub PopulateImages(ByVal oNode As TreeNode, ByVal IsNew As Boolean)
        Throw New NotImplementedException("The Symbols tab's tree is not written yet.")
    End Sub

    Private Sub ExcludeModifiedSymbols()
        Throw New NotImplementedException("The Symbols tab's tree is not written yet.")
    End Sub

    Private Sub CheckForUserModifiedSymbol()
        Throw New NotImplementedException("The Symbols tab's tree is not written yet.")
    End Sub
End Class
