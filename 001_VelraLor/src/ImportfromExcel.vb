' Declares the designer half of a multi-panel Windows Forms dialog that imports model data from
' Excel, together with the private state that the rest of the class shares between its steps. The
' controls include Back, Next and Cancel button sets, a file path box with a file dialog, sheet
' and application combo boxes, a column checklist, mapping and model grids, progress bars and a
' background worker. The fields hold the running Excel instance and the workbook, a DataTable, the
' chosen columns, and several collections that sort the sheet's models into groups. Dispose
' releases the designer container first, then quits Excel, and only then lets the base Form
' dispose itself.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports VestLocalization
Imports System.ComponentModel
Imports HyDrawLibraryManager_Utility
Imports System.Windows.Forms

''' <summary>
''' User friendly import interface
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Both cleanups run only on the explicit Dispose path, where disposing is True. On the
        ' finalizer path, where disposing is False, other managed and COM objects may already be
        ' gone and must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Quits the Excel that PopulateSheetsList started, so that no hidden Excel is left running.
        If disposing AndAlso oXLSApplication IsNot Nothing Then
            oXLSApplication.Quit()
            ' Clearing the reference makes a second Dispose call skip Quit, because the IsNot
            ' Nothing check then fails.
            oXLSApplication = Nothing
        End If
        ' Base disposal runs last, so the fields this class owns are released before the Form's
        ' own handle and child controls are torn down.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets Handles clauses elsewhere in the partial class bind to the
    ''' controls' events. Reassigning one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents BtnPanelSelectColumnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnPanelSelectColumnNext As System.Windows.Forms.Button
    Friend WithEvents ChkListBoxSelectColumn As System.Windows.Forms.CheckedListBox
    Friend WithEvents BtnSelection As System.Windows.Forms.Button
    Friend WithEvents BtnPanelSelectColumnBack As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel2Bottom As System.Windows.Forms.Panel
    Friend WithEvents ChkMyDataHasHeader As System.Windows.Forms.CheckBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents SplitContainerUp As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerParent As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerDown As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents BtnAssignPropBack As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnPanelFileNext As System.Windows.Forms.Button
    Friend WithEvents BtnPanelFileCancel As System.Windows.Forms.Button
    Friend WithEvents TxtFilePath As System.Windows.Forms.TextBox
    Friend WithEvents LblFile As System.Windows.Forms.Label
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents BtnAssignPropr As System.Windows.Forms.Button
    Friend WithEvents DataGridViewMapProp As System.Windows.Forms.DataGridView
    Friend WithEvents BtnComp As System.Windows.Forms.Button
    Friend WithEvents TxtCompType As System.Windows.Forms.TextBox
    Friend WithEvents LblCompColumn As System.Windows.Forms.Label
    Friend WithEvents ChkDataContainsCompType As System.Windows.Forms.CheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BtnAssignPropNext As System.Windows.Forms.Button
    Friend WithEvents BtnAssignPropCancel As System.Windows.Forms.Button
    Friend WithEvents BtnAssignPropBack1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BtnImport As System.Windows.Forms.Button
    Friend WithEvents BtnImportCancel As System.Windows.Forms.Button
    Friend WithEvents BtnImportBack As System.Windows.Forms.Button
    Friend WithEvents LabelApp As System.Windows.Forms.Label
    Friend WithEvents cmbApplication As System.Windows.Forms.ComboBox
    Friend WithEvents ChkRemoveImportedItems As System.Windows.Forms.CheckBox
    Friend WithEvents BtnAssignCompType As System.Windows.Forms.Button
    Friend WithEvents ExcelColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HyDrawColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmbSheets As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelAssCompType As System.Windows.Forms.Panel
    Friend WithEvents dgvModelList As System.Windows.Forms.DataGridView
    Friend WithEvents RichTextBoxNote As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBoxCompMsgBox As System.Windows.Forms.RichTextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBar2 As Windows.Forms.ProgressBar
    Friend WithEvents chkUpdateExistingModels As Windows.Forms.CheckBox
    Friend WithEvents chkAddNewModels As Windows.Forms.CheckBox
    Friend WithEvents ProgressBarImport As Windows.Forms.ProgressBar
    ''' <summary>
    ''' With a BackgroundWorker, DoWork runs on a thread-pool thread, so any control here must be
    ''' reached only through ReportProgress, RunWorkerCompleted or Invoke. ProgressChanged and
    ''' RunWorkerCompleted are raised on the thread that started the worker.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupLine1 As HyDrawControls.GroupLine
    Friend WithEvents PanelMapPropertiesTop As Windows.Forms.Panel
    Friend WithEvents PanelAvailableModelDataTop As Windows.Forms.Panel
    Friend WithEvents GroupLine2 As HyDrawControls.GroupLine
    Friend WithEvents PanelSelectColumnTop As Windows.Forms.Panel
    Friend WithEvents GroupLine3 As HyDrawControls.GroupLine
    Friend WithEvents GroupLine4 As HyDrawControls.GroupLine
    Friend WithEvents rbtnModelCode As Windows.Forms.RadioButton
    Friend WithEvents GroupLine5 As HyDrawControls.GroupLine
    Friend WithEvents rbtnPartNumber As Windows.Forms.RadioButton

#Region "Members Declaraion"


    Private strArrayColumnHeaders As String()
    ''' <summary>
    ''' These are Excel COM objects in a separate process. Each workbook is closed once read, and
    ''' the Dispose override above quits the application.
    ''' </summary>
    Private oXLSApplication As Microsoft.Office.Interop.Excel.Application
    Private oXLSWorkBook As Microsoft.Office.Interop.Excel.Workbook

    Private oExcelTable As DataTable
    Private MsgCaption As String
    Private propertySetings As PropertySettings
    ''' <summary>
    ''' Array fields such as this one and the header array stay Nothing until assigned. Reading
    ''' their Length before then throws a NullReferenceException.
    ''' </summary>
    Private ColumnsSelectedToImport As String()
    Private StrApplicationID As String
    Private SymbolComponentType As String

    ''' <summary>
    ''' This array also starts as Nothing, so code that reads it must run after it has been filled.
    ''' </summary>
    Private arryNewModelCodeID As Integer()

    Private IsLinkToSymbol As Boolean
    Private NoteAddNewModels As String
    Private NoteUpdateExistingModels As String
    Private NoteCombined As String
    ''' <summary>
    ''' Microsoft.VisualBasic.Collection indexes from 1, not 0, and its string keys are
    ''' case-insensitive. Adding a second item with a key already present throws an
    ''' ArgumentException, and each of these fields is Nothing until a New Collection is assigned.
    ''' </summary>
    Private ExistingModelsInExcelSheet As Microsoft.VisualBasic.Collection
    Private NewModelsInExcelSheet As Microsoft.VisualBasic.Collection
    Private MissingCoponentTypesInExcelSheet As Microsoft.VisualBasic.Collection
    Private InvalidDatatypeInExcelSheet As Microsoft.VisualBasic.Collection
    Private ModelsLinkedToDiffrentPartNumber As Microsoft.VisualBasic.Collection
    Private ComponentTypeWithPropertiesNotLinked As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Until it is assigned, an enum field holds whichever member has the underlying value 0, not
    ''' necessarily the database's real unit.
    ''' </summary>
    Private CurrentUnitInDatabase As HyDrawLibraryManager_Utility.Settings.EnumUnitType
    Private NewModelsAdded As Microsoft.VisualBasic.Collection
    Private ModelsUpdated As Microsoft.VisualBasic.Collection

#End Region

    ''' <summary>
    ''' Being Shared, this one resManager is used by every instance of the form and stays Nothing
    ''' until some code assigns it.
    ''' </summary>
    Private Shared resManager As ResManager

End Class
