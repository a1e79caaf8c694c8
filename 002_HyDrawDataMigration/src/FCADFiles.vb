Imports System.IO
Imports HyDrawDataManger

''' <summary>
''' The CAD Files tab: the CAD files of the source library's GeometryData.mdb whose file name the
''' installed library's GeometryData.mdb lacks, per category. A CAD file lies on disk at
''' FolderPath\SubFolder\FileName. Import copies it into the same sub folder of the installed
''' library's folder path, adds its rows there and links it to the installed models that have it in
''' the source.
''' </summary>
Public Class FCADFiles
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        oresmanager.UpdateFromResourceFile(Controls, Text)
        For Each oColumn As DataGridViewColumn In DGVCADFiles.Columns
            oColumn.HeaderText = oresmanager.GetString(oColumn.Name)
        Next
    End Sub

    ''' <summary>
    ''' Lists the source's categories, all checked, and their CAD files.
    ''' </summary>
    Private Sub FCADFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each oRow As DataRow In New AccessDatabase(SourceDataPath & "\GeometryData.mdb").Table("Select CategoryName from Category order by CategoryName").Rows
            CompCheckList.Items.Add(oRow(0).ToString, True)
        Next
        ListCADFiles()
    End Sub

    ''' <summary>
    ''' Fills the grid with the source CAD files of the checked categories that the installed library
    ''' does not hold: file name, category, folder path and sub folder. DoubleClick is handled
    ''' because, with CheckOnClick, clicking the item already selected changes its check without
    ''' raising SelectedIndexChanged.
    ''' </summary>
    Private Sub ListCADFiles() Handles CompCheckList.SelectedIndexChanged, CompCheckList.DoubleClick
        DGVCADFiles.Rows.Clear()
        Dim CategoryIDs As New List(Of Object)
        Dim Marks As String = ""
        For Each Item As Object In CompCheckList.CheckedItems
            CategoryIDs.Add(GetCategoryID(Item.ToString, SourceDataPath))
            Marks &= ",?"
        Next
        If CategoryIDs.Count > 0 Then
            Dim InstalledFiles As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each oRow As DataRow In New AccessDatabase(DestinationDataPath & "\GeometryData.mdb").Table("Select FileName from CADFiles").Rows
                InstalledFiles.Add(oRow(0).ToString)
            Next
            For Each oRow As DataRow In New AccessDatabase(SourceDataPath & "\GeometryData.mdb").Table("Select CADFiles.FileName,Category.CategoryName,FolderPath.FolderPath,SubFolders.FolderName from CADFiles,Category,SubFolders,FolderPath where CADFiles.CategoryID=Category.CategoryID and CADFiles.SubFolderID=SubFolders.SubFolderID and SubFolders.FolderID=FolderPath.ID and CADFiles.CategoryID IN (" & Marks.Substring(1) & ") order by CADFiles.FileName", CategoryIDs.ToArray()).Rows
                If Not InstalledFiles.Contains(oRow(0).ToString) Then
                    DGVCADFiles.Rows.Add(oRow(0).ToString, oRow(1).ToString, oRow(2).ToString, oRow(3).ToString, My.Resources.White1)
                End If
            Next
        End If
        Lblmsg.Visible = DGVCADFiles.Rows.Count = 0
        BtnSelectAllGrid.Text = oresmanager.GetString(If(CompCheckList.CheckedItems.Count = CompCheckList.Items.Count, "None", "SelectAll"))
    End Sub

    Private Sub BtnSelectAllGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectAllGrid.Click
        Dim Check As Boolean = BtnSelectAllGrid.Text.ToUpper = oresmanager.GetString("SelectAll").ToUpper
        For i As Integer = 0 To CompCheckList.Items.Count - 1
            CompCheckList.SetItemChecked(i, Check)
        Next
        ListCADFiles()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        Dim SelectAll As Boolean = ToolStripButton1.Text.ToUpper = oresmanager.GetString("SelectAll").ToUpper
        For Each oRow As DataGridViewRow In DGVCADFiles.Rows
            oRow.Selected = SelectAll
        Next
        ToolStripButton1.Text = oresmanager.GetString(If(SelectAll, "DeselectAll", "SelectAll"))
    End Sub

    Private Sub DGVCADFiles_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DGVCADFiles.SelectionChanged
        BtnOk.Enabled = DGVCADFiles.SelectedRows.Count > 0
    End Sub

    Private Sub FCADFiles_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Lblmsg.Top = CInt(DGVCADFiles.Height / 2)
        Lblmsg.Left = CInt(DGVCADFiles.Width / 2 - 100)
    End Sub

    ''' <summary>
    ''' Imports the selected rows one by one: a green tick and the counter for each one imported, a
    ''' yellow mark and the log for each one that fails.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOk.Click
        DialogCaption = oresmanager.GetString("HyDrawImportLibrary")
        If MsgBox(oresmanager.GetString("AreYouSureYouWantToImportTheCADFiles"), MsgBoxStyle.YesNo, DialogCaption) <> MsgBoxResult.Yes Then Exit Sub
        lblStaus.Visible = True
        labelCount.Visible = False
        Application.DoEvents()
        Dim Cnt As Integer = 0
        For Each oGridRow As DataGridViewRow In DGVCADFiles.SelectedRows
            Try
                ImportCADFile(oGridRow.Cells(0).Value, oGridRow.Cells(1).Value, oGridRow.Cells(2).Value, oGridRow.Cells(3).Value)
                oGridRow.Cells(4).Value = My.Resources.GreenTick
                oGridRow.Cells(4).ToolTipText = oresmanager.GetString("SuccessfulImport")
                Cnt += 1
                labelCount.Text = Cnt
                labelCount.Visible = True
            Catch ex As Exception
                oGridRow.Cells(4).Value = My.Resources.yellow
                oGridRow.Cells(4).ToolTipText = oresmanager.GetString("ErrorInImportViewLogFile")
                log(oresmanager.GetString("ExceptionInImportCADFiles") + ex.Message.ToString)
            End Try
            Application.DoEvents()
        Next
        lblStaus.Visible = False
    End Sub

    ''' <summary>
    ''' The installed library's folder for CAD files: the first folder path of its GeometryData.mdb
    ''' that is not a web folder, or an empty string when it has none.
    ''' </summary>
    Private Function InstalledFolderPath() As String
        For Each oRow As DataRow In New AccessDatabase(DestinationDataPath & "\GeometryData.mdb").Table("Select FolderPath from FolderPath order by ID").Rows
            If Not oRow(0).ToString.StartsWith("http") Then Return oRow(0).ToString
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Copies the file into its sub folder under the installed library's folder path and adds it
    ''' there (a web file, or one for a library without a folder path, keeps its folder path and is
    ''' not copied). It is then linked to each installed model whose model code is linked to it in
    ''' the source. A file the installed library already holds is left as it is.
    ''' </summary>
    Private Sub ImportCADFile(ByVal CADFileName As String, ByVal Category As String, ByVal FolderPath As String, ByVal SubFolder As String)
        If mvrGeometry.GetGeometryId(CADFileName) <> 0 Then Exit Sub
        Dim IsWebFolder As Boolean = FolderPath.StartsWith("http")
        Dim InstalledFolder As String = InstalledFolderPath()
        If Not IsWebFolder AndAlso InstalledFolder <> String.Empty AndAlso InstalledFolder <> FolderPath Then
            Directory.CreateDirectory(InstalledFolder & "\" & SubFolder)
            File.Copy(FolderPath & "\" & SubFolder & "\" & CADFileName, InstalledFolder & "\" & SubFolder & "\" & CADFileName, True)
            FolderPath = InstalledFolder
        End If
        mvrGeometry.InsertGeometry(CADFileName, Category, FolderPath, SubFolder, IsWebFolder)

        Dim FileID As Integer = mvrGeometry.GetGeometryId(CADFileName)
        Dim Destination As New AccessDatabase(DestinationDataPath & "\GeometryData.mdb")
        For Each oLink As DataRow In New AccessDatabase(SourceDataPath & "\GeometryData.mdb").Table("Select CompID from ComponentCADFile where FileID=?", GetCADFileIDFromCADFileName(CADFileName)).Rows
            Dim oModel As DataTable = New AccessDatabase(SourceDataPath & "\ComponentData.mdb").Table("Select ModelCode from Components where ModelCodeID=?", CInt(oLink(0)))
            If oModel.Rows.Count > 0 AndAlso mvarComponentData.IsModelCodeExists(oModel.Rows(0)(0).ToString) Then
                Destination.Execute("Insert into ComponentCADFile(CompID,FileID) Values(?,?)", mvarComponentData.getModelCodeIDbyModelCode(oModel.Rows(0)(0).ToString), FileID)
            End If
        Next
    End Sub
End Class
