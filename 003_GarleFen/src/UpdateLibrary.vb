' Declares the controls and private state of a Windows Forms dialog, together with its Dispose
' override and a Win32 interop declaration. The dialog is built from a library combo box, two tab
' pages that each hold a TreeView, an image ListView, radio buttons, a checkbox and a status strip
' with a progress bar. The Win32 constants and SendMessageA let the form set native extended
' styles on its TreeView controls.
Imports System.Data
Imports System.ComponentModel
Imports System.Diagnostics
Imports GarleFen.My.Resources
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization. The Nothing check covers a form whose container was never
        ' assigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not the container existed, so the form's own window and
        ' child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents PanelBtm As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnWholeLib As System.Windows.Forms.Button
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents TStripStsLbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenuSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateSymbolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabMod As System.Windows.Forms.TabPage
    Friend WithEvents TVModify As System.Windows.Forms.TreeView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents BtnUpSelectedSymbols As System.Windows.Forms.ToolStripButton
    Friend WithEvents butSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents CompareButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents statuslbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLasteUpdated As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' This is a ToolStripProgressBar, not a standalone ProgressBar, so it is shown as an item
    ''' inside a tool strip or status strip.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PanelUpdates As System.Windows.Forms.Panel
    Friend WithEvents TabAdd As System.Windows.Forms.TabPage
    Friend WithEvents TVAdd As System.Windows.Forms.TreeView
    Friend WithEvents RadDwg As System.Windows.Forms.RadioButton
    Friend WithEvents RadVisio As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkExclude As System.Windows.Forms.CheckBox
    Friend WithEvents CompareSelectedSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailsOfSelectedSymbol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LstViewImages As System.Windows.Forms.ListView
    Friend WithEvents LblNoModifySymbols As System.Windows.Forms.Label
    Friend WithEvents butCheckUpdates As System.Windows.Forms.Button
    Friend WithEvents PanelNoModifySymbol As System.Windows.Forms.Panel
    Friend WithEvents LblNoNewSymbols As System.Windows.Forms.Label
    Friend WithEvents PanelNoNewSymbol As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class


Partial Public Class UpdateLibrary

    Private oLibList As CLibraryList
    Private symbolLibPath As String  'the library path where symbol is stored
    Private oCNodeData As CNodeData
    Private IsNewSymbol As Boolean
    ''' <summary>
    ''' Because this field is Shared, it holds one reference for the whole class, not one per form
    ''' instance.
    ''' </summary>
    Private Shared myInstance As UpdateLibrary
    Private DrName1 As String
    Private ExistSymbol As Boolean
    Private MouseX As Integer

    ''' <summary>
    ''' The Hyd, Pneum and Elect fields form three parallel sets, each with one VB Collection
    ''' (1-based indexing) and one DataTable.
    ''' </summary>
    Private AssignedComponnentTypesHyd As Collection
    Private AssignedComponnentTypesPneum As Collection
    Private AssignedComponnentTypesElect As Collection
    Private HydComponentTypes As DataTable
    Private PneumComponentTypes As DataTable
    Private ElectComponentTypes As DataTable
    ''' <summary>
    ''' Until it is assigned, this field holds DateTime.MinValue.
    ''' </summary>
    Private LastModifiedServerDate As DateTime
    ''' <summary>
    ''' Friend Shared makes this single resource manager reachable from anywhere in the assembly
    ''' without a form instance.
    ''' </summary>
    Friend Shared resManager As VestLocalization.ResManager

End Class


Partial Public Class UpdateLibrary
    ''' <summary>
    ''' TV_FIRST (&amp;H1100) plus 44 gives TVM_SETEXTENDEDSTYLE. Its wParam is the mask of
    ''' extended-style bits to change, and its lParam gives their new values.
    ''' </summary>
    Private Const TVM_SETEXTENDEDSTYLE = &H1100 + 44
    ''' <summary>
    ''' If TVS_EX_DOUBLEBUFFER is passed as both mask and value, the tree view draws through an
    ''' off-screen buffer, which reduces flicker while nodes are repainted.
    ''' </summary>
    Private Const TVS_EX_DOUBLEBUFFER = &H4

    Private ServerDataTable As DataTable

    ''' <summary>
    ''' This is the ANSI entry point. The handle, wParam and lParam are IntPtr so they stay
    ''' pointer-sized in both 32-bit and 64-bit processes.
    ''' </summary>
    Private Declare Function SendMessageA Lib "User32" (ByVal hWnd As IntPtr, ByVal m As Int32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
End Class
