' Lets the user pick document descriptions from a source ComponentData.mdb and list the source
' documents that the destination database lacks, then import the selected ones. The check list
' holds description texts alongside a parallel list of their IDs. Checking or selecting items runs
' the same query on both databases and keeps source rows with no matching destination row. Those
' rows are shown with file name, root folder path, sub folder name and a status image. The OK
' button confirms, makes sure each description exists in the destination, and inserts or updates
' every selected row, marking it green or yellow. Every query helper opens its own connection
' through the shared oConn field and closes it before returning.
Imports System.Data.OleDb
Imports System.IO
Imports VestLocalization
Imports HyDrawDataManger.ComponentData
Imports System.Text
Imports System.ComponentModel

Public Class FDocuments
    ''' <summary>
    ''' Reassigned by every query helper below; each opens it, fills a table and closes it before
    ''' returning, so no connection is held between calls.
    ''' </summary>
    Dim oConn As OleDbConnection
    Dim connectionString As String
    Dim selectedApp As String
    Dim isLibpopulated As Boolean = False
    Dim IsDocsPopulate As Boolean = False
    ''' <summary>
    ''' Component data object built with an empty string and Nothing; used for the existence check
    ''' in BtnOK_Click and for the description, folder, document and link inserts in UpdateData and
    ''' LInkedDocument.
    ''' </summary>
    Dim mvrComponent As New HyDrawDataManger.ComponentData("", Nothing)
    ''' <summary>
    ''' Read by LInkedDocument, which filters it on a LinkPath column and takes column 0 of each
    ''' matching row as a model code.
    ''' </summary>
    Private DocsTable As DataTable
    ''' <summary>
    ''' Supplies DataPath, the folder of the database that BtnOK_Click opens its connection to.
    ''' </summary>
    Dim oUtility As New HyDrawLibraryManager_Utility.CUtility
    ''' <summary>
    ''' Description IDs in the same order as the items of CompCheckList, so item i's ID is at index
    ''' i; PopulateApp fills both together and list, listAll and the check list handler rely on this
    ''' pairing.
    ''' </summary>
    Dim oCollectionComponentTag As List(Of Integer)
    ''' <summary>
    ''' Grid row index where ListModels and ListAllModels write their next row; callers reset it to
    ''' 0 whenever they clear the grid, since cells are addressed through this counter rather than
    ''' through the value Rows.Add returns.
    ''' </summary>
    Dim IndexForPopulateListModels As Integer = 0
    ''' <summary>
    ''' IDs of the currently checked descriptions, rebuilt on each check list selection change and
    ''' read by Listselected to build its IN list.
    ''' </summary>
    Dim OSelectedCkdItemCollection As List(Of Integer)

    ''' <summary>
    ''' Item 0 is checked before SelectedIndex is set because the SelectedIndexChanged handler
    ''' rebuilds the grid from the checked items; this order makes the first description's documents
    ''' appear at startup. When the source holds no descriptions, SetItemChecked(0) throws, the
    ''' empty Catch absorbs it, and the select all caption is never set.
    ''' </summary>
    Private Sub FDocuments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.BtnAddFolder.Visible = False
            PopulateApp()
            DGVCategory.Rows.Clear()
            Me.CompCheckList.SetItemChecked(0, True)
            Me.CompCheckList.SelectedIndex = 0
            BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Fills the check list from the source database's description table, adding each text and its
    ''' ID together so their indexes stay paired. With no descriptions it shows the empty message
    ''' and returns before the buttons are disabled. Any exception, such as a missing database file,
    ''' is swallowed and leaves the list as far as it got.
    ''' </summary>
    Private Sub PopulateApp()
        Me.CompCheckList.Items.Clear()
        oCollectionComponentTag = New List(Of Integer)

        Try
            Dim documentTable As New DataTable
            documentTable = FetchDocuments(PublicModule.SourceDataPath)
            If documentTable.Rows.Count > 0 Then
                For index = 0 To documentTable.Rows.Count - 1
                    Me.CompCheckList.Items.Add(documentTable.Rows(index).Item(1).ToString)
                    ' Column 0 is the ID and column 1 the text, following the select order in
                    ' FetchDocuments.
                    oCollectionComponentTag.Add(CInt(documentTable.Rows(index).Item(0).ToString))
                Next
            Else
                Me.Lblmsg.Visible = True
                Exit Sub
            End If


            isLibpopulated = True
            ' The buttons stay disabled until the grid has a selection; ListAllModels and
            ' DGVCategory_SelectionChanged enable them.
            Me.BtnOK.Enabled = False
            Me.BtnAddFolder.Enabled = False
            Me.BtnSpecifyURLDoc.Enabled = False
        Catch ex As Exception

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns the source rows that have no destination row with the same first-column value, which
    ''' is FileName for list results. A relation is built from source column 0 to destination column
    ''' 0 without constraints, so duplicates are allowed on either side. The result copies the
    ''' source column names and types. For example, source rows a.pdf and b.pdf against destination
    ''' b.pdf return only a.pdf.
    ''' </summary>
    Private Function FetchDocumentDataTableFromSourceAndDestination(ByVal SourceDataTable As DataTable, ByVal DestinationDataTable As DataTable) As DataTable
        Dim MyDataSet As New DataSet
        Dim NewMDBDataTable As New DataTable("NewAndModifiedComponents")

        SourceDataTable.TableName = "ServerTable"
        DestinationDataTable.TableName = "DestinationTableTable"

        ' A DataTable can belong to only one DataSet, so both inputs must be fresh tables; the
        ' callers pass tables just filled by the query helpers.
        MyDataSet.Tables.Add(SourceDataTable)
        MyDataSet.Tables.Add(DestinationDataTable)

        Dim parentColumn(MyDataSet.Tables(0).Columns.Count - 1) As DataColumn
        For i As Integer = 0 To parentColumn.Length - 1
            parentColumn(i) = SourceDataTable.Columns(i)
            NewMDBDataTable.Columns.Add(MyDataSet.Tables(0).Columns(i).ColumnName, MyDataSet.Tables(0).Columns(i).DataType)
        Next

        Dim ChildColumn(MyDataSet.Tables(1).Columns.Count - 1) As DataColumn
        For i As Integer = 0 To ChildColumn.Length - 1
            ChildColumn(i) = DestinationDataTable.Columns(i)
        Next

        ' Only index 0 of each column array is used, and the two columns need the same data type.
        ' False skips creating a unique constraint on the source column.
        Dim rowrelation As New DataRelation(String.Empty, parentColumn(0), ChildColumn(0), False)
        MyDataSet.Relations.Add(rowrelation)
        ' BeginLoadData suspends notifications and constraint checks during the load; LoadDataRow
        ' with True adds each unmatched row already accepted.
        NewMDBDataTable.BeginLoadData()
        For Each parentrow As DataRow In SourceDataTable.Rows
            Dim childrows As DataRow() = parentrow.GetChildRows(rowrelation)
            If childrows Is Nothing Or childrows.Length = 0 Then
                NewMDBDataTable.LoadDataRow(parentrow.ItemArray, True)
            End If
        Next
        NewMDBDataTable.EndLoadData()
        Return NewMDBDataTable
    End Function
    ''' <summary>
    ''' Reads every description ID and text from the ComponentData.mdb in the given folder through
    ''' the ACE OLE DB provider; PopulateApp indexes the result by column position.
    ''' </summary>
    Private Function FetchDocuments(ByVal path As String) As DataTable
        Dim dataTable As New DataTable()
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + path + "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Dim sql As String = "Select DescriptionID,Description from DocumentDescription"
        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.Fill(dataTable)
        End Using
        oConn.Close()
        Return dataTable
    End Function
    ''' <summary>
    ''' Returns FileName and SubFolderID of the documents under the description paired with check
    ''' list item Index; ListModels runs it against both databases. The ID comes from the integer
    ''' list, so the concatenated SQL holds only a number.
    ''' </summary>
    Private Function list(ByVal path As String, ByVal Index As Integer) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + path + "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Me.Lblmsg.Visible = False
        Dim dataTable As New DataTable()

        Dim sql As String = "Select FileName,SubFolderID from Document Where DescriptionID=" & oCollectionComponentTag(Index)
        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.Fill(dataTable)
        End Using
        oConn.Close()
        Return dataTable
    End Function
    ''' <summary>
    ''' Runs a three-table join on the given database for every description in the check list,
    ''' returning FileName, FolderPath, FolderName and DescriptionID in that order.
    ''' FetchAllDocumentDataTableFromSourceAndDestination matches on columns 0 and 3 of that order.
    ''' Its only caller runs it when the check list has items, so the tag list has at least one ID
    ''' to close the IN list.
    ''' </summary>
    Private Function listAll(ByVal path As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + path + "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Me.Lblmsg.Visible = False
        Dim dataTable As New DataTable()

        Dim sql As String = "Select Document.FileName , DocumentMainFolders.FolderPath, DocumentSubFolders.FolderName,Document.DescriptionID " + _
                            "from Document,DocumentSubFolders,DocumentMainFolders where Document.SubFolderID = DocumentSubFolders.SubFolderID And " + _
                            "DocumentMainFolders.FolderID = DocumentSubFolders.FolderID And Document.DescriptionID  IN ("

        ' Appends each ID followed by a comma and closes the list after the last one; for example,
        ' IDs 3, 8 and 12 give IN (3,8,12).
        For i As Integer = 0 To oCollectionComponentTag.Count - 1
            If i = oCollectionComponentTag.Count - 1 Then
                sql = sql & oCollectionComponentTag(i) & ")"

            Else
                sql = sql & oCollectionComponentTag(i) & ","
            End If

        Next

        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.Fill(dataTable)
        End Using
        oConn.Close()
        Return dataTable
    End Function

    ''' <summary>
    ''' Same join as listAll, limited to the IDs in OSelectedCkdItemCollection. The check list
    ''' handler calls it only when at least one item is checked, so the IN list always gets closed.
    ''' </summary>
    Private Function Listselected(ByVal path As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + path + "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Me.Lblmsg.Visible = False
        Dim dataTable As New DataTable()

        Dim sql As String = "Select Document.FileName , DocumentMainFolders.FolderPath, DocumentSubFolders.FolderName,Document.DescriptionID " + _
                    "from Document,DocumentSubFolders,DocumentMainFolders where Document.SubFolderID = DocumentSubFolders.SubFolderID And " + _
                    "DocumentMainFolders.FolderID = DocumentSubFolders.FolderID And Document.DescriptionID  IN ("

        For i As Integer = 0 To OSelectedCkdItemCollection.Count - 1
            If i = OSelectedCkdItemCollection.Count - 1 Then
                sql = sql & OSelectedCkdItemCollection(i) & ")"

            Else
                sql = sql & OSelectedCkdItemCollection(i) & ","
            End If

        Next

        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.Fill(dataTable)
        End Using
        oConn.Close()
        Return dataTable
    End Function
    ''' <summary>
    ''' Appends each table row to the grid at IndexForPopulateListModels, reading cells by column
    ''' name, so the table must carry FileName, FolderPath and FolderName. Column 3 gets the white
    ''' status image, which BtnOK_Click later replaces with green or yellow. All rows are added
    ''' before sorting, so the counter still matches each new row's index during the loop. The grid
    ''' is then sorted by root folder path, only the first row is left selected, and OK is enabled.
    ''' </summary>
    Private Sub ListAllModels(ByVal temptable As DataTable)
        If Not temptable Is Nothing Then
            If temptable.Rows.Count > 0 Then
                For i As Integer = 0 To temptable.Rows.Count - 1
                    Me.DGVCategory.Rows.Add()
                    Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(3).Value = My.Resources.White1
                    Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(0).Value = temptable.Rows(i)("FileName")
                    Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(2).Value = temptable.Rows(i)("FolderName").ToString
                    Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(1).Value = temptable.Rows(i)("FolderPath").ToString
                    IndexForPopulateListModels = IndexForPopulateListModels + 1
                Next
                DGVCategory.Sort(DGVCategory.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                DGVCategory.Rows(0).Selected = True
            Else

            End If
        Else

        End If
        If Me.DGVCategory.Rows.Count > 0 Then
            For cRow = 0 To DGVCategory.Rows.Count - 1
                If cRow = 0 Then
                    DGVCategory.Rows(cRow).Selected = True
                Else
                    DGVCategory.Rows(cRow).Selected = False
                End If

            Next

            Me.BtnOK.Enabled = True
        End If


        ' Every column except the last one, the status image, is set to share the spare width.
        For i As Integer = 0 To Me.DGVCategory.Columns.Count - 2
            Me.DGVCategory.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next
    End Sub
    ''' <summary>
    ''' Like FetchDocumentDataTableFromSourceAndDestination, but the relation uses columns 0 and 3,
    ''' which in listAll and Listselected results are FileName and DescriptionID. A source row is
    ''' dropped only if the destination has a row with the same file name and the same description
    ''' ID. For example, source (a.pdf, 5) against destination (a.pdf, 7) is still returned.
    ''' </summary>
    Private Function FetchAllDocumentDataTableFromSourceAndDestination(ByVal SourceDataTable As DataTable, ByVal DestinationDataTable As DataTable) As DataTable
        Dim MyDataSet As New DataSet
        Dim NewMDBDataTable As New DataTable("NewAndModifiedComponents")

        SourceDataTable.TableName = "ServerTable"
        DestinationDataTable.TableName = "DestinationTableTable"

        MyDataSet.Tables.Add(SourceDataTable)
        MyDataSet.Tables.Add(DestinationDataTable)

        Dim parentColumn(1) As DataColumn
        parentColumn(0) = SourceDataTable.Columns(0)
        parentColumn(1) = SourceDataTable.Columns(3)


        For i As Integer = 0 To SourceDataTable.Columns.Count - 1
            NewMDBDataTable.Columns.Add(MyDataSet.Tables(0).Columns(i).ColumnName, MyDataSet.Tables(0).Columns(i).DataType)
        Next

        Dim ChildColumn(1) As DataColumn

        ChildColumn(0) = DestinationDataTable.Columns(0)
        ChildColumn(1) = DestinationDataTable.Columns(3)

        ' A multi-column relation pairs the arrays by position, so the parent and child columns at
        ' each index need matching types.
        Dim rowrelation As New DataRelation(String.Empty, parentColumn, ChildColumn, False)
        MyDataSet.Relations.Add(rowrelation)
        NewMDBDataTable.BeginLoadData()
        For Each parentrow As DataRow In SourceDataTable.Rows
            Dim childrows As DataRow() = parentrow.GetChildRows(rowrelation)
            If childrows Is Nothing Or childrows.Length = 0 Then
                NewMDBDataTable.LoadDataRow(parentrow.ItemArray, True)
            End If
        Next
        NewMDBDataTable.EndLoadData()
        Return NewMDBDataTable
    End Function
    ''' <summary>
    ''' Returns the FolderPath of a main folder by its ID, always from the source database.
    ''' </summary>
    Private Function getFolderpathtable(ByVal folderId As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + PublicModule.SourceDataPath + "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Me.Lblmsg.Visible = False
        Dim dataTable As New DataTable()

        Dim sql As String = "Select FolderPath from DocumentMainFolders Where FolderID=" & folderId
        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.Fill(dataTable)
        End Using
        oConn.Close()
        Return dataTable
    End Function
    ''' <summary>
    ''' Returns FolderName and FolderID of a sub folder by its ID, from the source database;
    ''' ListModels passes the FolderID column to getFolderpathtable.
    ''' </summary>
    Private Function getfolderidTable(ByVal subFolderid As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + PublicModule.SourceDataPath + "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Me.Lblmsg.Visible = False
        Dim dataTable As New DataTable()

        Dim sql As String = "Select FolderName,FolderID from DocumentSubFolders Where SubFolderID=" & subFolderid
        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.Fill(dataTable)
        End Using
        oConn.Close()
        Return dataTable
    End Function
    ''' <summary>
    ''' Per-description grid fill that compares source and destination on file name only. For each
    ''' missing document it resolves the sub folder name and the main folder path with two extra
    ''' queries per row. If the sub folder lookup finds nothing, columns 1 and 2 stay empty, and
    ''' BtnOK_Click skips rows whose column 2 is empty. A missing main folder row makes Rows(0)
    ''' throw, which the Catch in populate absorbs.
    ''' </summary>
    Private Sub ListModels(ByVal index As Integer)

        Dim tempfoldertable As New DataTable
        Dim temptable As New DataTable
        Dim FolderpathTable As DataTable
        Dim tempSourcetable As New DataTable
        Dim temptableDestination As New DataTable
        Dim Componentstable As New DataTable
        tempSourcetable = list(PublicModule.SourceDataPath, index)
        temptableDestination = list(PublicModule.DestinationDataPath, index)
        Componentstable = FetchDocumentDataTableFromSourceAndDestination(tempSourcetable, temptableDestination)
        If Not Componentstable Is Nothing Then
            If Componentstable.Rows.Count > 0 Then
                For i As Integer = 0 To Componentstable.Rows.Count - 1
                    Me.DGVCategory.Rows.Add()
                    Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(3).Value = My.Resources.White1
                    ' Column 0 of the list result is FileName; column 1, the SubFolderID, drives
                    ' the folder lookups below.
                    Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(0).Value = Componentstable.Rows(i)(0).ToString

                    tempfoldertable = getfolderidTable(Componentstable.Rows(i)(1).ToString)
                    If tempfoldertable.Rows.Count > 0 Then
                        Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(2).Value = tempfoldertable.Rows(0)(0).ToString()
                        FolderpathTable = getFolderpathtable(tempfoldertable.Rows(0)(1).ToString())
                        Me.DGVCategory.Rows(IndexForPopulateListModels).Cells(1).Value = FolderpathTable.Rows(0)(0).ToString()
                    End If

                    IndexForPopulateListModels = IndexForPopulateListModels + 1

                Next
                DGVCategory.Sort(DGVCategory.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                DGVCategory.Rows(0).Selected = True
            Else

            End If
        Else

        End If
        If Me.DGVCategory.Rows.Count > 0 Then
            For cRow = 0 To DGVCategory.Rows.Count - 1
                If cRow = 0 Then
                    DGVCategory.Rows(cRow).Selected = True
                Else
                    DGVCategory.Rows(cRow).Selected = False
                End If

            Next

            Me.BtnOK.Enabled = True
        End If


        For i As Integer = 0 To Me.DGVCategory.Columns.Count - 2
            Me.DGVCategory.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next
    End Sub


    Private Sub GetFileNameAndFolderFromUrl(ByRef FileName As String, ByRef Folder As String, ByRef SubFolder As String, ByVal uri As Uri)
        Folder = uri.AbsoluteUri.Replace(uri.PathAndQuery, String.Empty)
        Dim parts As String() = uri.PathAndQuery.Split(New [Char]() {"/"c})
        FileName = parts(parts.Length - 1)
        SubFolder = uri.PathAndQuery.Replace(FileName, String.Empty)
    End Sub
    ''' <summary>
    ''' Builds the longest leading run of backslash-separated segments of the row's column 3 text,
    ''' leaving out the last segment, that ExitInAllPath accepts. For segments A, B, C and a file
    ''' name, it tries A, then A\B, then A\B\C, and returns the last accepted prefix or an empty
    ''' string.
    ''' </summary>
    Private Function DifaultRootpathDisplay(ByVal selIndex As Integer) As String
        DifaultRootpathDisplay = String.Empty
        Dim SplittedData() As String = DGVCategory.Rows(selIndex).Cells(3).Value.Split("\")
        Dim RootPath As String = String.Empty
        For I As Integer = 0 To SplittedData.Length - 2
            Dim DummyRootPath As String
            If RootPath <> String.Empty Then
                DummyRootPath = RootPath + "\" + SplittedData(I)
            Else
                DummyRootPath = SplittedData(I)
            End If
            If ExitInAllPath(DummyRootPath) Then
                RootPath = DummyRootPath
            Else
                Return RootPath
            End If
        Next
        Return RootPath
    End Function
    ''' <summary>
    ''' Returns False as soon as a row's column 3 text does not begin with the given path. Empty
    ''' cells and values starting with http are ignored, so a grid holding only those returns True
    ''' for any path.
    ''' </summary>
    Private Function ExitInAllPath(ByVal path As String) As Boolean
        For i As Integer = 0 To DGVCategory.RowCount - 1
            If Not DGVCategory.Rows(i).Cells(3).Value Is Nothing Then
                If Not DGVCategory.Rows(i).Cells(3).Value.ToString.StartsWith("http") Then
                    If Not DGVCategory.Rows(i).Cells(3).Value.ToString.StartsWith(path) Then
                        Return False
                    End If
                End If
            End If

        Next
        Return True
    End Function
    ''' <summary>
    ''' The localized texts are applied after InitializeComponent because the controls exist only
    ''' once it has run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PublicModule_New.oresmanager.UpdateFromResourceFile(Me.Controls, Me.Text)

    End Sub

    ''' <summary>
    ''' Writes the chosen folder into column 2 of each selected cell in that column. A cell that
    ''' already holds the same path is left as is, and a message is shown instead. The ShowDialog
    ''' result is not checked; only an empty SelectedPath stops the handler.
    ''' </summary>
    Private Sub BtnAddFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAddFolder.Click
        FolderBrowserDialog1.Description = "Select the root folder for Documents"
        FolderBrowserDialog1.ShowDialog()
        Dim FolderName As String = FolderBrowserDialog1.SelectedPath
        If FolderName Is String.Empty Then
            Exit Sub
        End If
        For Each objSelCell As DataGridViewCell In Me.DGVCategory.SelectedCells
            If objSelCell.ColumnIndex = 2 Then
                Dim RowCellValue As String = CStr(Me.DGVCategory.Rows(objSelCell.RowIndex).Cells(2).Value)
                If RowCellValue = FolderName Then
                    PublicModule.DialogCaption = PublicModule_New.oresmanager.GetString("HyDrawImportLibrary")

                    MsgBox(PublicModule_New.oresmanager.GetString("TheRootpathCanNotBeSameAsFolderpath"), , PublicModule.DialogCaption)

                Else
                    Me.DGVCategory.Rows(objSelCell.RowIndex).Cells(objSelCell.ColumnIndex).Value = FolderName
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Imports each selected grid row after a Yes on the confirmation prompt. For each row with a
    ''' filled sub folder cell, it reads the description from the source database and makes sure
    ''' that text exists in the destination. It then inserts the document if mvrComponent does not
    ''' know the file name and updates it otherwise. Any exception outside the inner insert ends the
    ''' loop; the outer handler marks only the row in progress yellow, and later rows are left
    ''' untouched.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOK.Click
        ' Read before the Try so the outer handler always has a row to mark; the loop overwrites
        ' it so a failure marks the row being processed. DGVCategory_SelectionChanged disables OK
        ' when no row is selected.
        Dim CurrentRow As Integer = Me.DGVCategory.SelectedRows(0).Index
        Try
            Dim Connectionstring1 As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + oUtility.DataPath & "\ComponentData.mdb"
            Using Conn1 As New OleDbConnection(Connectionstring1)
                Dim Command As New OleDbCommand
                Command.Connection = Conn1

                PublicModule.DialogCaption = PublicModule_New.oresmanager.GetString("HyDrawImportLibrary")
                If MsgBox(PublicModule_New.oresmanager.GetString("AreYouSureYouWantToImportTheDocuments"), MsgBoxStyle.YesNo, PublicModule.DialogCaption) = MsgBoxResult.Yes Then
                    Conn1.Open()
                    lblStaus.Visible = True
                    ' DoEvents lets the status label paint before the loop keeps the UI thread
                    ' busy.
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                    Dim rootfolder As String
                    Dim FileName As String
                    Dim FolderName As String
                    Dim Cnt As Integer = 0
                    Dim Description As String
                    Dim IsWebFolder As Boolean
                    Dim All As Boolean = False

                    For i As Integer = 0 To Me.DGVCategory.SelectedRows.Count - 1

                        CurrentRow = Me.DGVCategory.SelectedRows(i).Index
                        Dim modelCodeid As Integer = PublicModule.GetModelCodeIDFromDocumentFileName(Me.DGVCategory.Rows(CurrentRow).Cells(0).Value())


                        ' Rows with an empty sub folder cell are skipped without being counted and
                        ' keep their status image.
                        If Not String.IsNullOrEmpty(Me.DGVCategory.Rows(CurrentRow).Cells(2).Value()) Then

                            FileName = Me.DGVCategory.Rows(CurrentRow).Cells(0).Value()
                            Description = Me.GetDescription(FileName, PublicModule.SourceDataPath)
                            FolderName = Me.DGVCategory.Rows(CurrentRow).Cells(2).Value 'Folder Name
                            rootfolder = Me.DGVCategory.Rows(CurrentRow).Cells(1).Value

                            Me.CheckAndInsertDocumentDescription(Description)
                            ' Any root starting with http, including https, counts as a web
                            ' folder; the comparison is case-sensitive.
                            If rootfolder.StartsWith("http") Then
                                IsWebFolder = True
                            Else
                                IsWebFolder = False
                            End If

                            If mvrComponent.isDocumentExists(FileName) = False Then
                                ' Insert exceptions are caught here, so they never reach the outer
                                ' handler: the row is marked as failed and the next row is imported.
                                Try
                                    PublicModule.mvarComponentData.InsertDocumentsCopy(FileName, Description, FolderName, rootfolder, IsWebFolder)

                                Catch ex As Exception
                                    Me.DGVCategory.Rows(CurrentRow).Cells(3).Value = My.Resources.yellow
                                    Me.DGVCategory.Rows(CurrentRow).Cells(3).ToolTipText = PublicModule_New.oresmanager.GetString("ErrorInImportViewLogFile")
                                    PublicModule.log(PublicModule_New.oresmanager.GetString("ExceptionInImportDocuments") + ex.Message.ToString)
                                    Continue For
                                End Try

                            Else
                                'update
                                PublicModule.mvarComponentData.UpdateDocument(FileName, FileName, Description, FolderName, rootfolder, IsWebFolder)

                            End If
                            ' Cnt counts both inserts and updates; failed inserts bypass it
                            ' through Continue For.
                            Cnt = Cnt + 1
                            LblCount.Text = Cnt
                            System.Windows.Forms.Application.DoEvents()
                            System.Windows.Forms.Application.DoEvents()

                            ' Rows skipped because their sub folder cell is empty keep their status.
                            Me.DGVCategory.Rows(CurrentRow).Cells(3).Value = My.Resources.GreenTick
                            Me.DGVCategory.Rows(CurrentRow).Cells(3).ToolTipText = PublicModule_New.oresmanager.GetString("SuccessfulImport")
                        End If

                    Next
                    lblStaus.Visible = False
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Application.DoEvents()
                End If
            End Using
        Catch ex As Exception
            ' The counter label is hidden along with the status label, so a partial count is not
            ' left on screen.
            LblCount.Visible = False
            lblStaus.Visible = False
            Me.DGVCategory.Rows(CurrentRow).Cells(3).Value = My.Resources.yellow
            Me.DGVCategory.Rows(CurrentRow).Cells(3).ToolTipText = PublicModule_New.oresmanager.GetString("ErrorInImportViewLogFile")

            PublicModule.log(PublicModule_New.oresmanager.GetString("ExceptionInImportDocuments") + ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the document's description ID by file name, then that ID's text, both in the
    ''' database at Path. OleDb binds ? placeholders by position, so the parameter name is only a
    ''' label. If no document matches, ExecuteScalar gives Nothing and CInt turns it into 0. If the
    ''' second query returns no row, Rows(0) throws to the caller.
    ''' </summary>
    Private Function GetDescription(ByVal FileName As String, ByVal Path As String) As String
        Dim ConnectionString As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path & "\ComponentData.mdb"
        Dim Conn As New OleDbConnection(ConnectionString)
        Conn.Open()
        Dim SqlString As String = "Select DescriptionID from Document where FileName=?"
        Dim com As New OleDbCommand(SqlString, Conn)
        com.Parameters.AddWithValue("@FileName", FileName)
        Dim DescriptionId As Integer = CInt(com.ExecuteScalar)
        Dim MySQL As String = "Select Description From DocumentDescription Where DescriptionID=" & DescriptionId & ""
        Dim MyDataTables As New DataTable
        Dim DocDesc As String
        Using MyOleDbDataAdapter As New OleDbDataAdapter(MySQL, Conn)
            MyOleDbDataAdapter.Fill(MyDataTables)
        End Using
        DocDesc = CStr(MyDataTables.Rows(0).Item(0))
        Conn.Close()
        Return DocDesc
    End Function
    ''' <summary>
    ''' Adds the description text to the destination's description table only if no row already has
    ''' it, so importing several documents under one description inserts it once. Insert errors are
    ''' swallowed, and BtnOK_Click goes on with the document itself.
    ''' </summary>
    Private Sub CheckAndInsertDocumentDescription(ByVal Description As String)
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + PublicModule.DestinationDataPath & "\ComponentData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Me.Lblmsg.Visible = False
        Dim dataTable As New DataTable()

        Dim sql As String = "Select * from DocumentDescription where Description=?"
        Using dataAdapter As New OleDbDataAdapter(sql, oConn)
            dataAdapter.SelectCommand.Parameters.AddWithValue("@Description", Description)
            dataAdapter.Fill(dataTable)
        End Using
        Dim IsAlreadyPresent = False
        If (dataTable.Rows.Count > 0) Then
            IsAlreadyPresent = True
        End If
        If (IsAlreadyPresent = False) Then
            Try
                Dim sql1 As String = "Insert Into DocumentDescription(Description) Values(?)"
                Dim cmd As New OleDbCommand(sql1, oConn)
                cmd.Parameters.AddWithValue("@Description", Description)
                cmd.ExecuteNonQuery()
            Catch
            Finally
            End Try
        End If
        oConn.Close()
    End Sub

    Private Sub LInkedDocument(ByVal DocsPath As String, ByVal FileName As String, ByVal RootPath As String, ByVal IsWebFolder As Boolean)
        Dim DocumentID As String
        Dim LinkedModelCode As String
        Dim Rows() As DataRow
        If IsWebFolder Then
            Rows = DocsTable.Select("LinkPath ='" & DocsPath & FileName & "'")
        Else
            Rows = DocsTable.Select("LinkPath ='" & DocsPath & "\" & FileName & "'")
        End If

        ' GetUpperBound(0) is -1 when nothing matched, so the loop does not run.
        For j As Integer = 0 To Rows.GetUpperBound(0)
            If mvrComponent.IsModelCodeExists(CStr(Rows(j)(0))) = True Then
                DocumentID = CStr(mvrComponent.GetDocumentID(FileName))
                LinkedModelCode = CStr(mvrComponent.getModelCodeIDbyModelCode(CStr(Rows(j)(0))))
                mvrComponent.InsertDocsLink(LinkedModelCode, DocumentID)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Derives the sub folder as DocsPath with the RootPath prefix and one leading backslash
    ''' removed. For example, root C:\Docs and path C:\Docs\Pumps give Pumps. DocsPath must start
    ''' with RootPath and be at least as long, or Substring throws. Every exception is swallowed
    ''' silently.
    ''' </summary>
    Private Sub UpdateData(ByVal CatagoryName As String, ByVal DocsPath As String, ByVal RootPath As String, ByVal FileName As String, ByVal IsWebFolder As Boolean)
        Try
            Dim FolderSubString As String = DocsPath.Substring(RootPath.Length, DocsPath.Length - RootPath.Length)
            If FolderSubString.StartsWith("\") Then
                FolderSubString = FolderSubString.Remove(0, 1)
            End If
            Dim subFolder As String = FolderSubString
            mvrComponent.AddDocsDescription(CatagoryName)
            Dim DescriptionId As Integer = mvrComponent.GetDocsDescriptionId(CatagoryName)
            ' The main folder is inserted and its ID read back before the sub folder, which is
            ' stored under that ID.
            mvrComponent.InsertDocsMainFolder(RootPath, IsWebFolder)
            Dim RootFoldeId As Integer = mvrComponent.GetDocsMainFolderID(RootPath)
            mvrComponent.InsertDocsSubFolder(subFolder, RootFoldeId)
            mvrComponent.InsertDocuments(FileName, CatagoryName, subFolder, RootPath, IsWebFolder)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Keeps OK and both folder buttons enabled exactly while at least one row is selected.
    ''' </summary>
    Private Sub DGVCategory_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DGVCategory.SelectionChanged
        If DGVCategory.SelectedRows.Count > 0 Then
            Me.BtnOK.Enabled = True
            Me.BtnAddFolder.Enabled = True
            Me.BtnSpecifyURLDoc.Enabled = True
        Else
            Me.BtnOK.Enabled = False
            Me.BtnAddFolder.Enabled = False
            Me.BtnSpecifyURLDoc.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Opens SpecifyPath seeded with the first selected row's root (column 1) and sub folder
    ''' (column 2). On any result other than Cancel, it writes the dialog's two text boxes into
    ''' columns 1 and 2 of every selected cell in those columns. currentColumnIndex holds the first
    ''' selected row's index.
    ''' </summary>
    Private Sub BtnSpecifyURLDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSpecifyURLDoc.Click
        Dim TxtFolderbox As String
        Dim TextBoxSubFolder As String
        Dim currentColumnIndex As Integer = Me.DGVCategory.SelectedRows(0).Index
        Dim RootFolder As String = Me.DGVCategory.Rows(currentColumnIndex).Cells(1).Value
        Dim ModelCode As String = Me.DGVCategory.Rows(currentColumnIndex).Cells(0).Value.ToString

        Dim objSpecify As New SpecifyPath(Me.DGVCategory.Rows(currentColumnIndex).Cells(1).Value.ToString, Me.DGVCategory.Rows(currentColumnIndex).Cells(2).Value.ToString, True)
        If objSpecify.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            TxtFolderbox = objSpecify.TxtLAN.Text
            TextBoxSubFolder = objSpecify.txtBoxSubLAN.Text
            objSpecify = Nothing
        End If
        For Each objSelCell As DataGridViewCell In Me.DGVCategory.SelectedCells
            If objSelCell.ColumnIndex = 1 Then
                Me.DGVCategory.Rows(objSelCell.RowIndex).Cells(objSelCell.ColumnIndex).Value = TxtFolderbox
            End If
            If objSelCell.ColumnIndex = 2 Then
                Me.DGVCategory.Rows(objSelCell.RowIndex).Cells(objSelCell.ColumnIndex).Value = TextBoxSubFolder
            End If
        Next
        If DGVCategory.Rows.Count = 0 Then
            Me.Lblmsg.Visible = True
        Else
            Me.Lblmsg.Visible = False
        End If

    End Sub

    Private Sub FDocuments_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        LabelsLocation()
    End Sub

    ''' <summary>
    ''' Places the empty message at half the grid height and 100 pixels left of the grid's
    ''' horizontal middle; for example, a 600 by 400 grid gives Left 200 and Top 200.
    ''' </summary>
    Sub LabelsLocation()
        Me.Lblmsg.Top = CInt(DGVCategory.Height / 2)
        Me.Lblmsg.Left = CInt(Me.DGVCategory.Width / 2 - 100)
    End Sub

    ''' <summary>
    ''' The caption doubles as the button's state: it is compared with the localized SelectAll and
    ''' DeselectAll texts, ignoring case, and swapped after each action. Deselecting also switches
    ''' the grid to full-row selection.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If DGVCategory.Rows.Count > 0 Then
            If ToolStripButton1.Text.ToUpper = PublicModule_New.oresmanager.GetString("SelectAll").ToUpper Then

                For i As Integer = 0 To Me.DGVCategory.Rows.Count - 1
                    Me.DGVCategory.Rows(i).Selected = True
                Next

                Me.ToolStripButton1.Text = PublicModule_New.oresmanager.GetString("DeselectAll")
            ElseIf ToolStripButton1.Text.ToUpper = PublicModule_New.oresmanager.GetString("DeselectAll").ToUpper Then

                For i As Integer = 0 To Me.DGVCategory.Rows.Count - 1
                    Me.DGVCategory.Rows(i).Selected = False
                Next
                Me.DGVCategory.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                Me.ToolStripButton1.Text = PublicModule_New.oresmanager.GetString("SelectAll")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles between loading every description and clearing all, using its localized caption,
    ''' SelectAll or None, as the state. Select all rebuilds the grid from listAll results of both
    ''' databases with the two-column match, then checks every item. Changing the check state does
    ''' not change the selected index, so the SelectedIndexChanged handler does not rebuild the grid
    ''' a second time.
    ''' </summary>
    Private Sub BtnSelectAllGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectAllGrid.Click
        Dim index As Integer = 0
        If Me.CompCheckList.Items.Count > 0 Then

            If Me.BtnSelectAllGrid.Text.ToUpper = PublicModule_New.oresmanager.GetString("SelectAll").ToUpper Then
                IndexForPopulateListModels = 0
                Me.DGVCategory.Rows.Clear()
                Dim tempSourcetable As New DataTable
                tempSourcetable = listAll(PublicModule.SourceDataPath)
                Dim temptableDestination As New DataTable
                temptableDestination = listAll(PublicModule.DestinationDataPath)
                Dim Componentstable As New DataTable
                Componentstable = FetchAllDocumentDataTableFromSourceAndDestination(tempSourcetable, temptableDestination)
                Me.ListAllModels(Componentstable)
                For i As Integer = 0 To Me.CompCheckList.Items.Count - 1
                    Me.CompCheckList.SetItemChecked(i, True)
                Next

                If DGVCategory.Rows.Count = 0 Then
                    Me.Lblmsg.Visible = True
                Else
                    Me.Lblmsg.Visible = False
                End If
                Me.BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("None")
            ElseIf Me.BtnSelectAllGrid.Text.ToUpper = PublicModule_New.oresmanager.GetString("None").ToUpper Then
                Me.BtnOK.Enabled = False
                For i As Integer = 0 To Me.CompCheckList.Items.Count - 1
                    Me.CompCheckList.SetItemChecked(i, False)
                Next
                Me.DGVCategory.Rows.Clear()
                Me.Lblmsg.Visible = True
                Me.BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from whatever is checked whenever the selection changes or the list is
    ''' double-clicked. Each checked item is mapped to its ID through its position in Items. If two
    ''' items share the same text, IndexOf returns the first one, so both map to that item's ID.
    ''' Exceptions from the queries are swallowed, leaving the grid as far as it got.
    ''' </summary>
    Private Sub CompCheckList_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompCheckList.SelectedIndexChanged, CompCheckList.DoubleClick
        Try
            Me.IndexForPopulateListModels = 0
            Me.DGVCategory.Rows.Clear()
            Me.OSelectedCkdItemCollection = New List(Of Integer)
            If Me.CompCheckList.CheckedItems.Count = 0 Then
                Me.DGVCategory.Rows.Clear()
                Me.Lblmsg.Visible = True
            Else
                For ckdItems As Integer = 0 To Me.CompCheckList.CheckedItems.Count - 1
                    OSelectedCkdItemCollection.Add(oCollectionComponentTag(Me.CompCheckList.Items.IndexOf(Me.CompCheckList.CheckedItems(ckdItems))))
                Next

                Dim tempSourcetable As New DataTable
                tempSourcetable = Listselected(PublicModule.SourceDataPath)
                Dim temptableDestination As New DataTable
                temptableDestination = Listselected(PublicModule.DestinationDataPath)
                Dim Componentstable As New DataTable
                Componentstable = FetchAllDocumentDataTableFromSourceAndDestination(tempSourcetable, temptableDestination)
                Me.ListAllModels(Componentstable)

            End If
            If Me.DGVCategory.Rows.Count = 0 Then
                Me.Lblmsg.Visible = True
            Else
                Me.Lblmsg.Visible = False
            End If
            ' Keeps the select all caption in step with the check list: with every item checked it
            ' shows None, otherwise SelectAll.
            If Me.CompCheckList.Items.Count = Me.CompCheckList.CheckedItems.Count Then
                Me.BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("None")
            Else
                Me.BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid the ListModels way, one checked description at a time, with a match on
    ''' file name only against the destination. The counter is reset once at the start, so each call
    ''' appends its rows after the previous one. Query errors are swallowed and leave the grid
    ''' partly filled.
    ''' </summary>
    Private Sub populate()
        Try
            Me.IndexForPopulateListModels = 0
            Me.DGVCategory.Rows.Clear()
            If Me.CompCheckList.CheckedItems.Count = 0 Then
                Me.DGVCategory.Rows.Clear()
                Me.Lblmsg.Visible = True
            Else
                For ckdItems As Integer = 0 To Me.CompCheckList.CheckedItems.Count - 1
                    Me.ListModels(Me.CompCheckList.Items.IndexOf(Me.CompCheckList.CheckedItems(ckdItems)))

                Next
            End If
            If Me.DGVCategory.Rows.Count = 0 Then
                Me.Lblmsg.Visible = True
            Else
                Me.Lblmsg.Visible = False
            End If
            If Me.CompCheckList.Items.Count = Me.CompCheckList.CheckedItems.Count Then
                Me.BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("None")
            Else
                Me.BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")
            End If
        Catch
        End Try
    End Sub
    Private Sub CompCheckList_SelectedValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompCheckList.MouseClick

    End Sub
End Class
