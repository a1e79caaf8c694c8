' Drives a multi-page wizard that imports model data from an Excel worksheet into the component
' library, switching pages by collapsing and expanding the panels of the SplitContainerUp,
' SplitContainerDown and SplitContainerParent controls. The file page picks a workbook, sheet and
' import options, and ReadDataFromExcelFile copies the sheet's used range into oExcelTable as text
' columns. The column page checks which of those columns to import, and the mapping page ties each
' Excel column to a library property through DataGridViewMapProp, whose column-1 cell Tag holds
' the property's internal name. PopulateGridView then builds dgvModelList from oExcelTable,
' sorting every keyed row into existing or new models and keeping only those allowed by the chosen
' options. The Excel application object, oExcelTable and the result collections are form-level
' state that later pages read from earlier ones.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.ComponentModel
Imports System.Globalization

Partial Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form



#Region " Handlers "

#Region "Handles Panel 1"

#Region " Handles   for Panel Select Column "

#Region " Next_Click "
    ''' <summary>
    ''' Moves from the column page to the mapping page. At least one checked column is required, and
    ''' ReadProperties runs before any panel changes, so a rejected click leaves the wizard where it
    ''' was.
    ''' </summary>
    Private Sub BtnPanelSelectColumnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BtnPanelSelectColumnNext.Click

        If ChkListBoxSelectColumn.CheckedItems.Count > 0 Then
            ReadProperties()
        Else
            MsgBox(resManager.GetString("SelectColumnsToImport") + ".", MsgBoxStyle.OkOnly, MsgCaption)
            Exit Sub
        End If

        ' Back and Cancel stay disabled while the mapping rows are adjusted and are enabled again
        ' once that is done.
        BtnPanelSelectColumnCancel.Enabled = False
        BtnPanelSelectColumnBack.Enabled = False

        ' TxtCompType.Tag holds the column index chosen in BtnComp_Click, and the call is made
        ' only when a component-type column name has been entered. Both branches make the same
        ' call, whatever the checkbox state.
        If TxtCompType.Text.Trim <> String.Empty Then
            If ChkDataContainsCompType.Checked = True Then

                Call ShowHideGridViewRow(TxtCompType.Tag)

            Else
                Call ShowHideGridViewRow(TxtCompType.Tag)

            End If
        End If

        BtnPanelSelectColumnCancel.Enabled = True
        BtnPanelSelectColumnBack.Enabled = True

        ' Hiding Parent.Panel1 removes the upper file and column pages. Down.Panel1 shows the
        ' mapping page, while Down.Panel2, which holds the model list, stays hidden until
        ' PopulateGridView succeeds.
        SplitContainerParent.Panel1Collapsed = True
        SplitContainerParent.Panel2Collapsed = False
        SplitContainerDown.Panel1Collapsed = False
        SplitContainerDown.Panel2Collapsed = True

        BtnAssignPropr.Enabled = False
        BtnAssignPropNext.Select()

        ' A minimum of 608x428 together with a 0x0 maximum, which WinForms treats as no limit,
        ' makes this page resizable, unlike the fixed-size file and column pages.
        Dim f As New Size
        f.Height = 428
        f.Width = 608

        Me.MinimumSize = f

        f.Height = 0
        f.Width = 0

        Me.MaximumSize = f

        ' Clears the progress bar so that the next PopulateGridView run starts from zero.
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False

    End Sub
#End Region

#Region " Back_Click "
    ''' <summary>
    ''' Returns to the file page (SplitContainerUp.Panel1). Setting equal minimum and maximum sizes
    ''' of 618x428 fixes the window size.
    ''' </summary>
    Private Sub BtnPanelSelectColumnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BtnPanelSelectColumnBack.Click
        Dim f As New Size
        f.Height = 428
        f.Width = 618
        Me.MinimumSize = f
        Me.MaximumSize = f
        SplitContainerUp.Panel2Collapsed = True
        SplitContainerUp.Panel1Collapsed = False
        SplitContainerParent.Panel2Collapsed = True

    End Sub
#End Region

#End Region

#Region " Handles assign Component Type "
    ''' <summary>
    ''' Writes the component type chosen in the dialog into the selected cells of dgvModelList's
    ''' "Component Type" column. Selected cells in other columns are ignored. For example, selecting
    ''' rows 2 and 5 in that column plus one property cell updates only rows 2 and 5.
    ''' </summary>
    Private Sub BtnAssignCompType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles BtnAssignCompType.Click

        'ComponentType 
        Dim mValue As String

        ' The dialog gets the resource manager before it is constructed, so its text comes from
        ' the same localized resources as this form.
        FAssignComponentType.SetResourceManager(resManager)
        Dim FormAsstype As New FAssignComponentType(StrApplicationID, ImportComponentModelData)

        If FormAsstype.ShowDialog() = DialogResult.OK Then
            mValue = FormAsstype.selectedvalue()
            Dim icount As Integer = 0
            Dim CompIndex As Integer
            For icount = 0 To dgvModelList.Columns.Count - 1
                If dgvModelList.Columns(icount).Name = "Component Type" Then
                    CompIndex = dgvModelList.Columns(icount).Index()
                End If
            Next

            For Each cellx As DataGridViewCell In Me.dgvModelList.SelectedCells
                If cellx.ColumnIndex = CompIndex Then
                    dgvModelList.Rows(cellx.RowIndex).Cells(CompIndex).Value = mValue
                End If
            Next

        End If
        FormAsstype = Nothing
    End Sub

#End Region

#Region " Handles assign property "

    ''' <summary>
    ''' Stores the chosen property against the current mapping row: its display name goes in cell
    ''' 1's Value and its internal name in cell 1's Tag. FindColumnNameInExcelUsingTag and
    ''' PopulateGridView read that Tag. Nothing changes when the dialog returns no value or no row
    ''' is current.
    ''' </summary>
    Private Sub BtnAssignPropr_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles BtnAssignPropr.Click
        Dim mValue As String
        Dim internalValue As String

        FProperties.SetResourceManager(resManager)
        Dim FPropFormAss As New FProperties
        If FPropFormAss.ShowDialog() = DialogResult.OK Then

            mValue = FPropFormAss.selectedvalue()
            internalValue = FPropFormAss.InternalName
            If mValue IsNot Nothing Then
                If Not DataGridViewMapProp.CurrentRow Is Nothing Then
                    DataGridViewMapProp.Rows(DataGridViewMapProp.CurrentRow.Index).Cells(1).Value = mValue.Trim()
                    DataGridViewMapProp.Rows(DataGridViewMapProp.CurrentRow.Index).Cells(1).Tag = internalValue.Trim()
                End If
            End If
        End If
        FPropFormAss = Nothing
    End Sub
#End Region

#Region " Handles Panel 2"

    ''' <summary>
    ''' The filter limits the choice to .xls and .xlsx files. A confirmed, non-empty pick replaces
    ''' the path and reloads the sheet names.
    ''' </summary>
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click

        FileDialog.Filter = "Excel File (*.xls;*.xlsx)|*.xls;*.xlsx"
        FileDialog.Title = resManager.GetString("SelectExcelFile")
        FileDialog.FileName = String.Empty
        If FileDialog.ShowDialog = DialogResult.OK Then
            If FileDialog.FileName <> String.Empty Then
                TxtFilePath.Text = FileDialog.FileName
                PopulateSheetsList()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Validates in a fixed order (file path, then sheet, then at least one of add-new or
    ''' update-existing), reads the sheet, and moves to the column page. The two DoEvents calls let
    ''' the progress bar paint before the blocking Excel read. Cancel stays disabled during the read
    ''' so the form cannot be closed partway through.
    ''' </summary>
    Private Sub BtnPanelFileNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPanelFileNext.Click

        If TxtFilePath.Text.Trim() = "" Then
            MsgBox(resManager.GetString("SelectTheExcelFileToImportModelData"), MsgBoxStyle.OkOnly, MsgCaption)
            Exit Sub
        End If

        If CmbSheets.Text = "" Then
            MsgBox(resManager.GetString("SelectTheSheetYouWantToImport"), MsgBoxStyle.OkOnly, MsgCaption)
            Exit Sub
        End If
        If chkAddNewModels.Checked = False And chkUpdateExistingModels.Checked = False Then
            MsgBox(resManager.GetString("SelectTheImportOption"), MsgBoxStyle.OkOnly, MsgCaption)
            Exit Sub

        End If

        ProgressBar2.Value = 0
        ProgressBar2.Visible = True
        ProgressBar2.Refresh()

        Application.DoEvents()
        Application.DoEvents()
        BtnPanelFileCancel.Enabled = False

        ' A sheet that cannot be read leaves the wizard on the file page with its workbook closed.
        Try
            Call ReadDataFromExcelFile()
        Catch ex As Exception
            If oXLSWorkBook IsNot Nothing Then oXLSWorkBook.Close()
            oXLSWorkBook = Nothing
            MsgBox(resManager.GetString("FollowingErrorOccurredWhileOpeningTheFile") + System.Environment.NewLine + ex.Message, MsgBoxStyle.Critical, Me.Text)
            ProgressBar2.Value = 0
            ProgressBar2.Visible = False
            BtnPanelFileCancel.Enabled = True
            Exit Sub
        End Try

        ' A sheet whose rows are all blank gives an empty table, so the wizard stays on the file
        ' page with Cancel enabled again.
        If oExcelTable.Rows.Count = 0 Then
            MsgBox(resManager.GetString("ThereIsNoModelInTheSelectedSheet"), MsgBoxStyle.OkOnly, Me.Text)
            ProgressBar2.Value = 0
            ProgressBar2.Visible = False
            BtnPanelFileCancel.Enabled = True
            Exit Sub
        End If
        BtnPanelFileCancel.Enabled = True
        ProgressBar2.Refresh()

        Application.DoEvents()
        Application.DoEvents()
        ProgressBar2.Visible = False

        ' Shows the column page (SplitContainerUp.Panel2) and hides the lower half, then fixes the
        ' window at 604x428.
        SplitContainerUp.Panel1Collapsed = True
        SplitContainerUp.Panel2Collapsed = False
        SplitContainerParent.Panel2Collapsed = True

        BtnPanelSelectColumnNext.Select()

        Dim f As New Size
        f.Height = 428
        f.Width = 604
        Me.MinimumSize = f
        Me.MaximumSize = f
    End Sub

    Private Sub BtnPanelFileCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnPanelFileCancel.Click

        Me.Close()
        Me.Finalize()

    End Sub

#End Region

#End Region

#Region "Handles Panel 3"

    ''' <summary>
    ''' Goes back from the model list to the mapping page. The grid contents are kept, but the
    ''' progress bar is reset.
    ''' </summary>
    Private Sub BtnImportBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnImportBack.Click

        SplitContainerDown.Panel1Collapsed = False
        SplitContainerDown.Panel2Collapsed = True
        ProgressBar1.Value = 0
        ProgressBar1.Visible = False


    End Sub

    Private Sub BtnImportCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnImportCancel.Click

        Me.Close()
        Me.Finalize()

    End Sub

#End Region
#Region "Handles Panel 4"

#Region "Handles for properties"

    ''' <summary>
    ''' Builds the model list from the mapping. When the data is flagged as containing component
    ''' types, a column name is required first. If SaveProperties fails, the wizard stays on this
    ''' page with Cancel and Back enabled again.
    ''' </summary>
    Private Sub BtnAssignPropNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAssignPropNext.Click

        If ChkDataContainsCompType.Checked = True Then
            If TxtCompType.Text.Trim = "" Then
                MsgBox(resManager.GetString("SpecifyNameOfTheColumnContainingTheComponentType"), MsgBoxStyle.OkOnly, MsgCaption)
                Exit Sub
            End If

        End If


        ' ProgressBar1 starts at 1 so the bar is visibly running before PopulateGridView begins
        ' updating it.
        BtnAssignCompType.Enabled = False
        ProgressBar1.Value = 1
        ProgressBar1.Visible = True

        BtnAssignPropCancel.Enabled = False
        BtnAssignPropBack1.Enabled = False

        If SaveProperties() = False Then

            BtnAssignPropCancel.Enabled = True
            BtnAssignPropBack1.Enabled = True

            Exit Sub
        End If

        ' All eight result collections are recreated so each run starts empty. PopulateGridView
        ' adds to ExistingModelsInExcelSheet, NewModelsInExcelSheet and
        ' MissingCoponentTypesInExcelSheet as it scans.
        ExistingModelsInExcelSheet = New Microsoft.VisualBasic.Collection
        NewModelsInExcelSheet = New Microsoft.VisualBasic.Collection
        MissingCoponentTypesInExcelSheet = New Microsoft.VisualBasic.Collection
        InvalidDatatypeInExcelSheet = New Microsoft.VisualBasic.Collection

        NewModelsAdded = New Microsoft.VisualBasic.Collection
        ModelsUpdated = New Microsoft.VisualBasic.Collection
        ModelsLinkedToDiffrentPartNumber = New Microsoft.VisualBasic.Collection
        ComponentTypeWithPropertiesNotLinked = New Microsoft.VisualBasic.Collection

        ' On success the model list page (Down.Panel2) and the lower half are shown. The manual
        ' component-type panel is hidden when models take their type from the linked symbol.
        If PopulateGridView() = True Then
            SplitContainerDown.Panel1Collapsed = True
            SplitContainerDown.Panel2Collapsed = False
            SplitContainerParent.Panel2Collapsed = False

            If IsLinkToSymbol = True Then
                PanelAssCompType.Visible = False
            Else
                PanelAssCompType.Visible = True
            End If

            ' The background worker runs only when missing component types or invalid data were
            ' recorded. CancelAsync first asks any earlier run to stop, and no new run starts
            ' while one is still busy.
            If MissingCoponentTypesInExcelSheet.Count > 0 Or InvalidDatatypeInExcelSheet.Count > 0 Then
                BackgroundWorker1.CancelAsync()

                If BackgroundWorker1.IsBusy <> True Then
                    ' Start the asynchronous operation; closing the dialog stopped an earlier one.
                    Logviewd = False
                    BackgroundWorker1.RunWorkerAsync()
                End If
            End If

            ' Clearing the default selection keeps BtnAssignCompType from acting on a cell the
            ' grid selected automatically.
            dgvModelList.ClearSelection()
        Else
            ' When population fails, the wizard stays on the mapping page and only the progress
            ' bar is reset.
            ProgressBar1.Value = 0
        End If

        BtnAssignPropCancel.Enabled = True
        BtnAssignPropBack1.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns to the column page and restores its fixed 604x428 size, undoing the resizable bounds
    ''' set on the way forward.
    ''' </summary>
    Private Sub BtnAssignPropBack1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAssignPropBack1.Click
        SplitContainerParent.Panel1Collapsed = False
        SplitContainerParent.Panel2Collapsed = True
        SplitContainerUp.Panel1Collapsed = True
        SplitContainerUp.Panel2Collapsed = False

        Dim f As New Size
        f.Height = 428
        f.Width = 604
        Me.MinimumSize = f
        Me.MaximumSize = f
    End Sub

    Private Sub BtnAssignPropCancel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAssignPropCancel.Click
        Me.Close()
        Me.Finalize()
    End Sub

    ''' <summary>
    ''' Chooses the column that holds component types from ColumnsSelectedToImport. The index goes
    ''' in TxtCompType.Tag, which the column page's Next passes to ShowHideGridViewRow, and the name
    ''' goes in TxtCompType.Text, which PopulateGridView looks up with FindColumnIndexFromExcel.
    ''' </summary>
    Private Sub BtnComp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnComp.Click
        FSelectColumn.SetResourceManager(resManager)
        Dim form As FSelectColumn = New FSelectColumn(Me.ColumnsSelectedToImport)

        form.ShowDialog()

        If form.DialogResult = DialogResult.OK Then
            TxtCompType.Tag = form.selectedIndex()
            TxtCompType.Text = form.selectedvalue()
        End If
        form = Nothing
    End Sub

#End Region

#Region " Populate List"
    'Populate List of Sheets in selectSheet
    Private Sub PopulateSheetsList()

        Dim oWb As Excel.Workbook = Nothing
        Dim myCultureInfo As CultureInfo = New CultureInfo("en-US")
        Try 'to open excel 
            ' A failure to start Excel or to open the workbook leaves the sheet list as it was.
            ' One Excel serves every file browsed to; Dispose quits it.
            If oXLSApplication Is Nothing Then oXLSApplication = CreateObject("Excel.Application")
        Catch ex As Exception
            MsgBox(resManager.GetString("FollowingErrorOccurredWhileOpeningExcel") + System.Environment.NewLine + ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try

        Try
            'excel GetSheet

            oWb = oXLSApplication.Workbooks.Open(TxtFilePath.Text.Trim)

        Catch ex As Exception

            MsgBox(resManager.GetString("FollowingErrorOccurredWhileOpeningTheFile") + System.Environment.NewLine + ex.Message, MsgBoxStyle.Critical, Me.Text)

            Exit Sub

        End Try

        ' The list is cleared only after the workbook has opened.
        CmbSheets.Items.Clear()

        ' Excel's Worksheets collection is 1-based, hence i + 1. With three sheets, i runs 0 to 2
        ' and reads sheets 1 to 3.
        Dim i As Integer
        For i = 0 To oWb.Worksheets.Count - 1
            CmbSheets.Items.Add(oWb.Worksheets(i + 1).name)
        Next
        ' Only the names are read here; Next opens the workbook again to read the sheet.
        oWb.Close()

    End Sub

#End Region

#Region " RowData "
#End Region

    ''' <summary>
    ''' Reopens the workbook and copies the selected sheet's used range into a new oExcelTable, one
    ''' text column per sheet column. It also fills the column checklist and strArrayColumnHeaders.
    ''' The caller catches any failure here and closes the workbook.
    ''' </summary>
    Private Sub ReadDataFromExcelFile()
        oExcelTable = New DataTable
        ' Unchecks the header option on every read so that a setting made for a previous sheet
        ' does not skip a row of this one.
        ChkMyDataHasHeader.Checked = False

        Dim MaxColNo As Integer
        Dim MaxRowNo As Integer

        Dim ColumnName As String
        Dim HeaderRow As Boolean

        Dim strArrayRowData() As String
        Dim strArrayData As Object(,)
        Dim rowindex As Integer
        Dim colindex As Integer
        Dim oRow As DataRow

        'Open Workbook
        oXLSWorkBook = oXLSApplication.Workbooks.Open(TxtFilePath.Text.Trim)

        'Select Sheet
        Dim SelectedSheet As Excel.Worksheet
        ' The sheet is looked up by the name shown in the combo box. A name that no longer exists
        ' throws, which the caller reports.
        SelectedSheet = oXLSWorkBook.Worksheets(CmbSheets.Text)

        'Range of Selected Sheet to import
        MaxRowNo = SelectedSheet.UsedRange.Rows.Count

        MaxColNo = SelectedSheet.UsedRange.Columns.Count
        Dim XlRange As Excel.Range

        XlRange = SelectedSheet.UsedRange
        ' Column names are offset by where the used range starts. A range beginning in the third
        ' sheet column gives a start index of 2, so its first column passes 3 to
        ' ColumnNameFromIndex.
        UsedRangeColStartIndex = XlRange.Column - 1

        ChkListBoxSelectColumn.Items.Clear()

        'Retriving ColumnName
        'Here i inserted ColumnName in excelTable and Listbox of Mapping.
        MaxColNo = XlRange.Columns.Count

        ' Holds one header text per column, filled from the first non-blank row.
        ReDim strArrayColumnHeaders(XlRange.Columns.Count - 1)
        Dim iStart As Integer = 1
        Dim i As Integer
        For i = iStart To MaxColNo
            ColumnName = "Column " + ColumnNameFromIndex(i + UsedRangeColStartIndex)
            oExcelTable.Columns.Add(ColumnName)
            ChkListBoxSelectColumn.Items.Add(ColumnName, False)
        Next

        BtnSelection.Text() = resManager.GetString("SelectAll")
        BtnSelection.Tag = 1

        'Retriving Cell's Value
        'Here i inserted Cell's as Rows in ExcelTable.
        strArrayData = CType(XlRange.Value, Object(,))

        HeaderRow = False

        ' The used range's values come back as an array indexed from 1 in both dimensions, which
        ' is why both loops start at 1. When there are no values, the table keeps its columns but
        ' gets no rows.
        If strArrayData IsNot Nothing Then
            For rowindex = 1 To MaxRowNo
                ' Each row gets a fresh array. Empty cells convert to Nothing, which IsEmptyRow
                ' counts as empty.
                ReDim strArrayRowData(MaxColNo - 1)
                For colindex = 1 To MaxColNo
                    strArrayRowData(colindex - 1) = CType(strArrayData(rowindex, colindex), String)
                Next

                'Check if row is blank or not
                'If empty row is found then it will not be inserted in Excel Table
                If IsEmptyRow(strArrayRowData) = False Then
                    'Create New row
                    oRow = oExcelTable.Rows.Add()

                    'Reinitialise the MaxRowNo to reflect the recent addition
                    'in Excel Table
                    MaxRowNo = oExcelTable.Rows.Count
                    ' Copies the row into the DataRow. Only the first non-blank row also fills
                    ' strArrayColumnHeaders, because HeaderRow is set True right after it.
                    For i = 0 To strArrayRowData.Length - 1
                        'Insert CellValue in Excel Table
                        oRow.Item(i) = strArrayRowData.GetValue(i)
                        If HeaderRow = False Then
                            'Populate strArrayColumn for Column Name.
                            strArrayColumnHeaders.SetValue(strArrayRowData.GetValue(i), i)
                        End If
                    Next
                    HeaderRow = True
                End If

                ' Progress is based on the sheet row position, not on rows kept. For example,
                ' sheet row 50 of 200 shows 25.
                ProgressBar2.Value = CType(CType(rowindex, Double) / CType(XlRange.Rows.Count, Double) * 100, Integer)
            Next
        End If


        'Close Workbook
        oXLSWorkBook.Close()

        ' Only the workbook is closed and released. The Excel application stays open for later
        ' reads.
        SelectedSheet = Nothing
        oXLSWorkBook = Nothing

    End Sub

    ''' <summary>
    ''' Returns True when every element is Nothing or "", since VB string comparison treats Nothing
    ''' as equal to "". It stops at the first non-empty cell. A zero-length array counts as empty.
    ''' </summary>
    Private Function IsEmptyRow(ByRef rowData() As String) As Boolean

        Dim i As Integer
        For i = 0 To rowData.Length - 1
            If rowData(i) <> String.Empty Then
                IsEmptyRow = False
                Exit Function
            End If
        Next

        IsEmptyRow = True
    End Function

    ''' <summary>
    ''' Turns the first row of a 2-D cell array into a 0-based string array. Because Length counts
    ''' all elements, it equals the column count only for a single-row array. For example, a 1x3
    ''' array gives three strings, with Nothing or empty cells becoming "".
    ''' </summary>
    Private Function ConvertCellArraytoStringArray(ByRef oArr As System.Array, rowNo As Integer) As String()
        Dim oRetArr(oArr.Length - 1) As String
        Dim colindex As Integer

        For colindex = 1 To oArr.Length
            If Convert.ToString(oArr(1, colindex)) <> String.Empty Then
                oRetArr(colindex - 1) = oArr(1, colindex).ToString
            Else
                oRetArr(colindex - 1) = String.Empty
            End If
        Next

        Return oRetArr

    End Function

#Region "Button to Select Component"


    ''' <summary>
    ''' Checks or unchecks every column in one click, deciding by whether the button currently shows
    ''' the localized "SelectAll" text. The Tag mirrors that state, 1 for select-all and 0 for none.
    ''' </summary>
    Private Sub BtnSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSelection.Click
        Dim iCount As Integer
        Dim iCount1 As Integer
        If BtnSelection.Text.Trim = resManager.GetString("SelectAll") Then
            For iCount = 0 To ChkListBoxSelectColumn.Items.Count - 1
                ChkListBoxSelectColumn.SetItemChecked(iCount, True)
            Next
            BtnSelection.Text = resManager.GetString("None")
            BtnSelection.Tag = 0
        Else
            For iCount1 = 0 To ChkListBoxSelectColumn.Items.Count - 1
                ChkListBoxSelectColumn.SetItemChecked(iCount1, False)
            Next
            BtnSelection.Text = resManager.GetString("SelectAll")
            BtnSelection.Tag = 1

        End If


    End Sub
#End Region

    'Enhancement 452
    Private Function FindColumnNameInExcelUsingTag() As String
        ' Finds the mapping row whose cell-1 Tag holds the key property: ModelCode or PartNumber,
        ' depending on how existing models are matched. It returns that row's Excel column name
        ' from cell 0, or Nothing when the key property is not mapped.
        Dim ExcelColName As String = String.Empty
        Dim propertytag As String = String.Empty

        If FindExistingModelsUsingModelCode = True Then
            propertytag = "ModelCode"
        Else
            propertytag = "PartNumber"
        End If

        Dim columncount As Integer
        For columncount = 0 To DataGridViewMapProp.RowCount - 1
            If DataGridViewMapProp.Rows(columncount).Cells(1).Tag = propertytag Then
                ExcelColName = DataGridViewMapProp.Rows(columncount).Cells(0).Value.ToString.Trim
                Return ExcelColName
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilds dgvModelList: a status image column at index 0, a component-type column at index 1,
    ''' and then one column per visible mapping row. Rows are then added for sheet rows that have a
    ''' key value and pass the add/update options. It returns False, after showing a message, when
    ''' no row results or anything throws.
    ''' </summary>
    Private Function PopulateGridView() As Boolean
        Dim NewRowIndex As Integer
        Try
            MissingModelCodeRows = 0

            dgvModelList.Rows.Clear()
            dgvModelList.Columns.Clear()

            ' Add Column Status 
            Dim ImageColumn As New DataGridViewImageColumn()
            ImageColumn.HeaderText = resManager.GetString("Status")
            ImageColumn.Name = "Status"
            ImageColumn.Width = 50
            dgvModelList.Columns.Insert(0, ImageColumn)
            dgvModelList.Columns(0).Tag = "Status"

            ' Add Column for Component Type
            Dim ComponentTypeColumn As New DataGridViewTextBoxColumn()
            ComponentTypeColumn.HeaderText = resManager.GetString("ComponentType")
            ComponentTypeColumn.Name = "Component Type"
            ComponentTypeColumn.Width = 150
            dgvModelList.Columns.Insert(1, ComponentTypeColumn)
            dgvModelList.Columns(1).Tag = "ComponentType"

            Dim iCount As Integer
            Dim col As Integer
            ' Each visible mapping row adds a column named by the property's internal name and
            ' headed by its display name, with its internal-name Tag copied over. Hidden rows add
            ' nothing.
            For iCount = 0 To DataGridViewMapProp.RowCount - 1
                If DataGridViewMapProp.Rows(iCount).Visible Then
                    ' Add column for each property
                    col = dgvModelList.Columns.Add(mvarComponentData.GetPropertyInternalName(DataGridViewMapProp.Rows(iCount).Cells(1).Value.ToString.Trim), DataGridViewMapProp.Rows(iCount).Cells(1).Value.ToString.Trim)

                    dgvModelList.Columns(col).Tag = DataGridViewMapProp.Rows(iCount).Cells(1).Tag
                    Dim col1 As Integer = dgvModelList.Columns.Count
                    dgvModelList.Columns(col1 - 1).Tag = DataGridViewMapProp.Rows(iCount).Cells(1).Tag
                Else
                    dgvModelList.Columns("Component Type").Tag = "ComponentType"
                End If

            Next

            Dim strComponentType As String = String.Empty
            Dim ComponenttypefromExcel As Boolean
            ComponenttypefromExcel = False

            Dim columnnameindex As Integer = -1
            Dim excelColumnName As String = String.Empty
            ' The key column's index in oExcelTable is what every later row lookup uses.
            columnnameindex = FindColumnIndexFromExcel(FindColumnNameInExcelUsingTag())

            Dim filter As String
            Dim foundRows As DataRow()
            Dim Compname As String

            Try
                ' If the Select below finds no rows, ComponenttypefromExcel becomes True and rows
                ' are kept only when their type matches SymbolComponentType.
                If IsLinkToSymbol = True And ChkDataContainsCompType.Checked = True Then
                    Compname = oExcelTable.Columns.Item(FindColumnIndexFromExcel(TxtCompType.Text)).Caption
                    filter = "'" + Compname + "'=" + "'" + SymbolComponentType.Trim + "'"
                    foundRows = oExcelTable.Select(filter)
                    If foundRows.Length = 0 Then
                        ComponenttypefromExcel = True
                    End If
                End If
            Catch ex As Exception

            End Try
            ' With the header option set, the first table row is skipped. That row is the first
            ' non-blank sheet row, because blank rows were never stored.
            Dim FirstRowtoImport As Integer
            FirstRowtoImport = 0
            If ChkMyDataHasHeader.Checked = True Then
                FirstRowtoImport = 1
            End If
            'Enhancement518
            Dim ComptypefromExcelindex As Integer
            For iCount = FirstRowtoImport To oExcelTable.Rows.Count - 1

                strComponentType = String.Empty
                Dim ldrValue As String
                ' A row with an empty key cell is not imported and is only counted in
                ' MissingModelCodeRows.
                ldrValue = oExcelTable.Rows(iCount).Item(columnnameindex).ToString()

                If ldrValue <> String.Empty Then

                    Dim ImportRowofdata As Boolean = False
                    Dim ModelCodeExists As Boolean = False

                    ' Existence is checked by model code or by part number. For an existing model,
                    ' the library's component type is kept as the fallback type for its row.
                    If FindExistingModelsUsingModelCode = True Then

                        ModelCodeExists = mvarComponentData.IsModelCodeExists(ldrValue)

                        If ModelCodeExists = True Then
                            strComponentType = mvarComponentData.GetModelCompType(ldrValue)
                        End If

                    Else

                        ModelCodeExists = mvarComponentData.IsPartNumberExists(ldrValue)

                        If ModelCodeExists = True Then
                            'Enhancement 453
                            strComponentType = mvarComponentData.GetModelComponentType(mvarComponentData.getModelCodeIDbyPartNumber(ldrValue))

                        End If

                    End If

                    ' Every keyed row is recorded as existing or new whatever the options are, but
                    ' it is imported only when the matching option is checked. For example, with
                    ' only update checked, a new model is recorded but gets no grid row.
                    If ModelCodeExists = True Then
                        'existing
                        ExistingModelsInExcelSheet.Add(ldrValue)
                        If chkUpdateExistingModels.Checked = True Then
                            ImportRowofdata = True
                        End If
                    Else
                        'New Model
                        NewModelsInExcelSheet.Add(ldrValue)
                        If chkAddNewModels.Checked = True Then

                            ImportRowofdata = True

                        End If
                    End If
                    If ImportRowofdata = True Then

                        ComptypefromExcelindex = FindColumnIndexFromExcel(TxtCompType.Text)
                        If IsLinkToSymbol = True Then
                            If ComponenttypefromExcel = False Then
                                NewRowIndex = dgvModelList.Rows.Add()
                            Else
                                ' Case-insensitive comparison with the symbol's component type.
                                ' Rows of any other type, or with none, are skipped before a grid
                                ' row is created.
                                If Not SymbolComponentType.ToUpper = oExcelTable.Rows(iCount).Item(ComptypefromExcelindex).ToString.ToUpper Then
                                    Continue For
                                Else
                                    NewRowIndex = dgvModelList.Rows.Add()
                                End If
                            End If
                        Else
                            NewRowIndex = dgvModelList.Rows.Add()
                        End If
                        ' Each new row starts with the Blank status image and a status Tag of 0.
                        dgvModelList.Rows(NewRowIndex).Cells(0).Value = My.Resources.Blank
                        dgvModelList.Rows(NewRowIndex).Cells(0).Tag = 0
                        Dim iColumn As Integer
                        ' For each property column from index 2, the grid column's internal name
                        ' is turned into a display name, then into the mapped Excel column name,
                        ' then into a table index. A value that fails ValidateDataAndPropDataType
                        ' is left empty. The row Tag records the grid row index.
                        For iColumn = 2 To dgvModelList.ColumnCount - 1
                            excelColumnName = FindColumnNameFromExcel(mvarComponentData.GetPropertyDisplayname(dgvModelList.Columns(iColumn).Name))
                            col = FindColumnIndexFromExcel(excelColumnName)
                            Dim Valueofdata As String
                            Valueofdata = oExcelTable.Rows(iCount).Item(col).ToString().Trim()
                            If Not ValidateDataAndPropDataType(ldrValue, dgvModelList.Columns(iColumn).HeaderText, Valueofdata) Then
                                dgvModelList.Rows(NewRowIndex).Cells(iColumn).Value = ""
                            Else
                                dgvModelList.Rows(NewRowIndex).Cells(iColumn).Value = Valueofdata

                            End If
                            dgvModelList.Rows(NewRowIndex).Tag = NewRowIndex
                        Next

                        ' The component type is taken from the Excel column when the data has one:
                        ' the value is used only if it exists for StrApplicationID, otherwise it
                        ' is recorded as missing and the cell stays blank. Otherwise it is the
                        ' symbol's type when linking to a symbol, and otherwise the library type
                        ' found above, which is empty for new models.
                        If ChkDataContainsCompType.Checked Then

                            Dim ComponentTypefromExcel1 As String

                            ComponentTypefromExcel1 = oExcelTable.Rows(iCount).Item(ComptypefromExcelindex).ToString()

                            If ComponentTypefromExcel1.Trim <> String.Empty Then
                                If mvarComponentData.IsComponentTypeExist(ComponentTypefromExcel1, StrApplicationID) Then
                                    dgvModelList.Rows(NewRowIndex).Cells("Component Type").Value = ComponentTypefromExcel1
                                Else
                                    MissingCoponentTypesInExcelSheet.Add(ComponentTypefromExcel1)
                                End If
                            End If
                        ElseIf IsLinkToSymbol = True Then
                            'IsLinkToSymbol 
                            dgvModelList.Rows(NewRowIndex).Cells("Component Type").Value = SymbolComponentType
                        Else
                            dgvModelList.Rows(NewRowIndex).Cells("Component Type").Value = strComponentType
                        End If
                    End If


                Else
                    MissingModelCodeRows = MissingModelCodeRows + 1
                End If


                ' Progress uses the table row position. For example, row 3 of 4 shows 75.
                ProgressBar1.Value = CType(CType(iCount, Double) / CType(oExcelTable.Rows.Count, Double) * 100, Integer)
            Next
            ' When linking to a symbol with component types in the data, an empty grid gets a
            ' message naming the symbol's type. Other empty results get a message that depends on
            ' whether only add-new was chosen.
            If ChkDataContainsCompType.Checked And IsLinkToSymbol Then
                If dgvModelList.Rows.Count = 0 Then
                    Dim myValue() As String = {resManager.GetString("ThereIsNoNewModelWithComponentType"), " ", SymbolComponentType, " ", resManager.GetString("InTheSelectedSheet")}
                    MsgBox(String.Concat(myValue), MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                End If

            End If
            If dgvModelList.Rows.Count = 0 Then
                If chkAddNewModels.Checked = True And chkUpdateExistingModels.Checked = False Then
                    MsgBox(resManager.GetString("AllModelsInTheSelectedSheetAlreadyExistInTheLibrary"), MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                Else
                    MsgBox(resManager.GetString("ThereIsNoValidModelDataInTheSelectedSheet"), MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                End If
            End If
        Catch ex As Exception

            ' Any exception while building the list is reported and returns False, so the caller
            ' keeps the wizard on the mapping page.
            MsgBox(resManager.GetString("FollowingErrorOccurredWhilePopulatingTheModelData") + System.Environment.NewLine + ex.Message, MsgBoxStyle.OkOnly, MsgCaption)
            Return False
        End Try
        Return True
    End Function

#End Region

#End Region

End Class
