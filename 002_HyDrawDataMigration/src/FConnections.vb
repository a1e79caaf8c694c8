' Lets the user pick a connection line type and pipe materials, then lists the pipe-and-tube rows
' (rated pressure, material, nominal size) found in the source database that have no identical row
' in the destination database. The line-type combo and the material checklist are filled from the
' source database. Parallel collections map the combo text to a line type ID and each checklist
' position to a material ID. Checking materials, or pressing the select-all button, runs the same
' select list against both databases, diffs the two results through a DataRelation and fills the
' grid. The database helpers share one connection field and replace it on each call.
Imports HyDrawDataManger
Imports System.ComponentModel
Imports VestLocalization
Public Class FConnections

    Dim mvarConnectionData As ConnectionLineData
    Dim connectionString As String
    Dim compType As String
    Dim selectedApp As String
    ''' <summary>
    ''' Shared by every query helper; each helper builds a new connection here, then opens and
    ''' closes it.
    ''' </summary>
    Dim oConn As System.Data.OleDb.OleDbConnection
    ''' <summary>
    ''' Material IDs of the currently checked items, rebuilt on each checklist change and read by
    ''' Listselected.
    ''' </summary>
    Dim OSelectedCkdItemCollection As List(Of Integer)
    Dim oCollectionMaterialIDValue As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Material IDs held at the same positions as the checklist items, so a checklist index maps
    ''' straight to its ID.
    ''' </summary>
    Dim oCollectionMaterialTag As List(Of Integer)
    ''' <summary>
    ''' Maps the line type text shown in CombType to its LineTypeID, so queries can filter by ID
    ''' from the combo text.
    ''' </summary>
    Dim oDicLineTypeNID As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Next grid row to fill in ListAllModels; callers reset it to 0 whenever they clear the grid.
    ''' </summary>
    Private IndexForPopulateListModels As Integer = 0
    ''' <summary>
    ''' Setting SelectedIndex raises the checklist's SelectedIndexChanged, so the first material is
    ''' diffed and shown as the form opens. This needs at least one material row.
    ''' </summary>
    Private Sub FConnections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        FillcmbTypeCombo(SourceDataPath)

        BtnAssignCompType.Enabled = False
        BtnOk.Enabled = False

        DataGridView1.Rows.Clear()
        CompCheckList.SetItemChecked(0, True)
        CompCheckList.SelectedIndex = 0
        BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")
    End Sub
    ''' <summary>
    ''' Drill-hole and wire line types are excluded by the query. The dictionary is filled before
    ''' SelectedIndex is set, so the combo's change handler and later queries can resolve the
    ''' selected text.
    ''' </summary>
    Private Sub FillcmbTypeCombo(ByVal path As String)
        Dim dt As New DataTable

        oDicLineTypeNID = New Dictionary(Of String, Integer)
        Dim sql = "Select * From ConnectionLineType where LineType not in  ('Drill Hole','Wire','Foro', 'Filo')"
        dt = (FillUsingAdapterAndReturnDataTable(sql, "ConnectionType", path))
        For Each dr As DataRow In dt.Rows
            CombType.Items().Add(dr("LineType".Trim()))

            ' Only the first ID seen for a line type name is kept, so a repeated name maps to its
            ' first ID.
            If Not oDicLineTypeNID.ContainsKey(dr("LineType")) Then
                oDicLineTypeNID.Add(dr("LineType"), dr("LineTypeID").ToString())
            End If
        Next


        ' This raises CombType_SelectedIndexChanged, which reloads the materials, so the call
        ' below reloads them a second time.
        CombType.SelectedIndex = 0
        populateMaterials()

    End Sub
    ''' <summary>
    ''' Column 0 is read as the material ID and column 1 as its name. The tag list and the checklist
    ''' grow together, so their indexes stay aligned.
    ''' </summary>
    Private Sub populateMaterials()
        Dim oMaterials As DataTable
        Dim sqlMaterial = "Select * From PipeNTubeMaterial order by Material"
        oMaterials = FillUsingAdapterAndReturnDataTable(sqlMaterial, "Material", SourceDataPath)
        oCollectionMaterialTag = New List(Of Integer)
        oCollectionMaterialIDValue = New Dictionary(Of Integer, String)
        CompCheckList.Items.Clear()
        If Not oMaterials Is Nothing Then
            For i As Integer = 0 To oMaterials.Rows.Count - 1
                CompCheckList.Items.Add(oMaterials.Rows(i).Item(1).ToString)
                oCollectionMaterialTag.Add(oMaterials.Rows(i).Item(0).ToString)
                If Not oCollectionMaterialIDValue.ContainsKey(oMaterials.Rows(i).Item(0)) Then
                    oCollectionMaterialIDValue.Add(oMaterials.Rows(i).Item(0), oMaterials.Rows(i).Item(1).ToString)
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' An empty box restores the full list. Otherwise the materials are filtered by name prefix,
    ''' for example "St" matches names beginning with "St".
    ''' </summary>
    Private Sub TxtComponentsSearch_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtConnectionTypeSearch.TextChanged
        If TxtConnectionTypeSearch.Text = "" Then
            CompCheckList.Items.Clear()
            populateMaterials()
        Else
            Dim oMaterials As DataTable
            ' Single quotes are doubled so that a typed quote stays inside the SQL string literal.
            Dim sqlMaterial = "Select" & " " & "MaterialID, Material From PipeNTubeMaterial where Material Like " & "'" & TxtConnectionTypeSearch.Text.Trim().Replace("'", "''") & "%" & "'"
            oMaterials = FillUsingAdapterAndReturnDataTable(sqlMaterial, "MaterialLike", SourceDataPath)

            ' When nothing matches, the checklist and tag list keep their previous contents. The
            ' ID-to-name dictionary is not rebuilt here.
            If Not oMaterials Is Nothing AndAlso oMaterials.Rows.Count > 0 Then
                CompCheckList.Items.Clear()
                oCollectionMaterialTag = New List(Of Integer)
                For i As Integer = 0 To oMaterials.Rows.Count - 1
                    CompCheckList.Items.Add(oMaterials.Rows(i).Item(1).ToString)
                    oCollectionMaterialTag.Add(oMaterials.Rows(i).Item(0).ToString)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens HyDrawData.mdb under the given folder through the ACE OLEDB provider. Any failure
    ''' returns Nothing, and the Finally block closes the connection on both paths.
    ''' </summary>
    Private Function FillUsingAdapterAndReturnDataTable(ByVal oSql As String, ByVal tblanme As String, ByVal Path As String) As DataTable
        Try
            connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\HyDrawData.mdb"
            oConn = New System.Data.OleDb.OleDbConnection(connectionString)
            oConn.Open()
            Dim DataTable As New DataTable(tblanme)
            Using oleDBAdapter As New System.Data.OleDb.OleDbDataAdapter(oSql, oConn)
                oleDBAdapter.Fill(DataTable)
            End Using
            Return DataTable
        Catch
            Return Nothing

        Finally
            oConn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Lists the pipes of the selected line type for every material now in the checklist, which
    ''' after a search means only the filtered materials. For example, tags 3 and 7 give "IN (3,7)".
    ''' </summary>
    Private Function listAll(ByVal path As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & path & "\HyDrawData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Lblmsg.Visible = False
        Dim oDatatable As New DataTable
        Dim sql = "Select PipesNTubes.RatedPressure As Pressure ,PipeNTubeMaterial.Material ,PipesNTubes.NominalSize " & _
         "from  PipesNTubes,PipeNTubeMaterial where PipeNTubeMaterial.MaterialID = PipesNTubes.MaterialID " & _
         "And PipesNTubes.LineTypeID =" & oDicLineTypeNID.Item(CombType.Text)
        sql = sql & " " & "And PipeNTubeMaterial.MaterialID IN ("
        For i As Integer = 0 To oCollectionMaterialTag.Count - 1
            If i = oCollectionMaterialTag.Count - 1 Then
                sql = sql & oCollectionMaterialTag.Item(i) & ")"
            Else
                sql = sql & oCollectionMaterialTag.Item(i) & ","
            End If
        Next
        sql = sql & "Order By Material"
        Using oleDBAdapter As New System.Data.OleDb.OleDbDataAdapter(sql, oConn)
            oleDBAdapter.Fill(oDatatable)
        End Using


        oConn.Close()
        Return oDatatable
    End Function
    ''' <summary>
    ''' Handles selection changes and double clicks. Each checked item is mapped back to its
    ''' material ID through its position in Items. Source and destination are then queried with the
    ''' same columns, and only rows missing from the destination are shown.
    ''' </summary>
    Private Sub CompCheckList_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles CompCheckList.SelectedIndexChanged, CompCheckList.DoubleClick
        Try
            IndexForPopulateListModels = 0
            DataGridView1.Rows.Clear()
            OSelectedCkdItemCollection = New List(Of Integer)
            If CompCheckList.CheckedItems.Count = 0 Then
                DataGridView1.Rows.Clear()
                Lblmsg.Visible = True
            Else
                For k As Integer = 0 To CompCheckList.CheckedItems.Count - 1

                    OSelectedCkdItemCollection.Add(oCollectionMaterialTag(CompCheckList.Items.IndexOf(CompCheckList.CheckedItems(k))))
                Next


                Dim SourceDB As New DataTable
                SourceDB = Listselected(SourceDataPath)
                Dim DestinationDB As New DataTable
                DestinationDB = Listselected(DestinationDataPath)
                Dim Results As New DataTable
                Results = FetchAllConnectionDataTableFromSourceAndDestination(SourceDB, DestinationDB)
                ListAllModels(Results)

            End If

            ' The message label shows whenever the grid ends up empty, including when no rows
            ' differ.
            If DataGridView1.Rows.Count = 0 Then
                Lblmsg.Visible = True
            Else
                Lblmsg.Visible = False
            End If

            ' When every item is checked, the button offers "None"; otherwise it offers
            ' "SelectAll". The localized text is also the button's state.
            If CompCheckList.Items.Count = CompCheckList.CheckedItems.Count Then
                BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("None")
            Else
                BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Compares the button text to the localized strings without regard to case, to decide between
    ''' checking everything and clearing everything.
    ''' </summary>
    Private Sub BtnSelectAllGrid_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelectAllGrid.Click
        Dim j As Integer = 0
        If CompCheckList.Items.Count > 0 Then
            If BtnSelectAllGrid.Text.ToUpper = PublicModule_New.oresmanager.GetString("SelectAll").ToUpper Then
                BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("None")
                IndexForPopulateListModels = 0
                Dim SourceDB As New DataTable
                SourceDB = listAll(SourceDataPath)
                Dim DestinationDB As New DataTable
                DestinationDB = listAll(DestinationDataPath)
                Dim Results As New DataTable
                Results = FetchAllConnectionDataTableFromSourceAndDestination(SourceDB, DestinationDB)
                DataGridView1.Rows.Clear()

                ' Every item is checked after the diff has been computed. listAll does not depend
                ' on the checked state, only on the tag list.
                For i As Integer = 0 To CompCheckList.Items.Count - 1
                    CompCheckList.SetItemChecked(i, True)
                Next
                ListAllModels(Results)
                If DataGridView1.Rows.Count = 0 Then
                    Lblmsg.Visible = True
                Else
                    Lblmsg.Visible = False
                End If
            ElseIf BtnSelectAllGrid.Text.ToUpper = PublicModule_New.oresmanager.GetString("None").ToUpper Then
                BtnOk.Enabled = False
                For i As Integer = 0 To CompCheckList.Items.Count - 1
                    CompCheckList.SetItemChecked(i, False)
                Next
                DataGridView1.Rows.Clear()
                Lblmsg.Visible = True
                BtnSelectAllGrid.Text = PublicModule_New.oresmanager.GetString("SelectAll")


            End If

        End If

    End Sub
    ''' <summary>
    ''' Rows are appended at IndexForPopulateListModels, which must equal the grid's row count, so
    ''' callers clear the grid and reset the index first. Cells 0 to 2 hold pressure, material and
    ''' nominal size; cell 3 holds an image.
    ''' </summary>
    Private Sub ListAllModels(ByVal tempTable As DataTable)

        If Not tempTable Is Nothing Then
            If tempTable.Rows.Count > 0 Then

                For i As Integer = 0 To tempTable.Rows.Count - 1
                    DataGridView1.Rows.Add()
                    DataGridView1.Rows(IndexForPopulateListModels).Cells(3).Value = My.Resources.White1
                    DataGridView1.Rows(IndexForPopulateListModels).Cells(0).Value = tempTable.Rows(i).Item(0)
                    DataGridView1.Rows(IndexForPopulateListModels).Cells(1).Value = tempTable.Rows(i).Item(1)
                    DataGridView1.Rows(IndexForPopulateListModels).Cells(2).Value = tempTable.Rows(i).Item(2)
                    IndexForPopulateListModels = IndexForPopulateListModels + 1
                Next
                ' Sorting by column 1 orders the rows by material name. Afterwards only the first
                ' row is left selected, and OK is enabled once rows exist.
                DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                DataGridView1.Rows(tempTable.Rows.Count - 1).Selected = False
                If DataGridView1.Rows.Count > 0 Then
                    For j As Integer = 0 To DataGridView1.Rows.Count - 1
                        If j = 0 Then
                            DataGridView1.Rows(j).Selected = True
                        Else
                            DataGridView1.Rows(j).Selected = False
                        End If
                    Next
                    BtnOk.Enabled = True
                End If
            Else

            End If
        Else

        End If
        ' Runs even for an empty or Nothing table. Every column except the last is set to fill the
        ' spare width.
        For i As Integer = 0 To DataGridView1.Columns.Count - 2
            DataGridView1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next
    End Sub
    ''' <summary>
    ''' Same query as listAll, but limited to the checked material IDs and without ordering.
    ''' </summary>
    Private Function Listselected(ByVal Path As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\HyDrawData.mdb"
        oConn = New System.Data.OleDb.OleDbConnection(connectionString)
        oConn.Open()
        Lblmsg.Visible = False
        Dim oDatatable As New DataTable
        Dim sql = "Select PipesNTubes.RatedPressure As Pressure ,PipeNTubeMaterial.Material ,PipesNTubes.NominalSize " & _
         "from  PipesNTubes,PipeNTubeMaterial where PipeNTubeMaterial.MaterialID = PipesNTubes.MaterialID " & _
         "And PipesNTubes.LineTypeID =" & oDicLineTypeNID.Item(CombType.Text)
        sql = sql & " " & "And PipeNTubeMaterial.MaterialID IN ("
        For i As Integer = 0 To OSelectedCkdItemCollection.Count - 1
            If i = OSelectedCkdItemCollection.Count - 1 Then
                sql = sql & OSelectedCkdItemCollection.Item(i) & ")"
            Else
                sql = sql & OSelectedCkdItemCollection.Item(i) & ","
            End If
        Next
        Using oleDBAdapter As New System.Data.OleDb.OleDbDataAdapter(sql, oConn)
            oleDBAdapter.Fill(oDatatable)
        End Using


        oConn.Close()
        Return oDatatable
    End Function
    ''' <summary>
    ''' Returns the source rows that have no destination row equal in every column. For example,
    ''' (150, Steel, 10) in the source with no such row in the destination is returned. Both inputs
    ''' must have the same column count and types, since all their columns form the relation key.
    ''' </summary>
    Private Function FetchAllConnectionDataTableFromSourceAndDestination(SourceDataTable As DataTable, DestinationDataTable As DataTable) As DataTable
        Dim DsModels As New DataSet
        Dim NewAndModifiedComponents As New DataTable("NewAndModifiedComponents")
        SourceDataTable.TableName = "ServerTable"
        DestinationDataTable.TableName = "DestinationTableTable"
        DsModels.Tables.Add(SourceDataTable)
        DsModels.Tables.Add(DestinationDataTable)
        Dim dcParentColumns(DsModels.Tables(0).Columns.Count - 1) As DataColumn
        Dim i As Integer = 0
        For i = 0 To SourceDataTable.Columns.Count - 1
            dcParentColumns(i) = SourceDataTable.Columns(i)
            NewAndModifiedComponents.Columns.Add(DsModels.Tables(0).Columns(i).ColumnName, DsModels.Tables(0).Columns(i).DataType)
        Next
        Dim dcChildColumns(DsModels.Tables(1).Columns.Count - 1) As DataColumn
        For i = 0 To dcChildColumns.Length - 1
            dcChildColumns(i) = DestinationDataTable.Columns(i)
        Next
        ' The False argument creates the relation without constraints, so duplicate or unmatched
        ' rows are allowed in either table.
        Dim ParentRelation As New DataRelation(String.Empty, dcParentColumns, _
                          dcChildColumns, False)
        DsModels.Relations.Add(ParentRelation)


        Dim parentRow As DataRow
        Dim childRow() As DataRow
        NewAndModifiedComponents.BeginLoadData()

        For Each parentRow In SourceDataTable.Rows
            childRow = parentRow.GetChildRows(ParentRelation)

            ' No child rows means no destination row matches this source row on all columns.
            If (childRow Is Nothing Or childRow.Length = 0) Then

                ' The result table has no primary key, so each call adds a new row holding a copy
                ' of the source values.
                NewAndModifiedComponents.LoadDataRow(parentRow.ItemArray, True)
            End If

        Next parentRow
        NewAndModifiedComponents.EndLoadData()

        Return NewAndModifiedComponents
    End Function

    ''' <summary>
    ''' Clearing the search box can itself reload the materials through its TextChanged handler. The
    ''' grid is emptied because the shown rows belong to the previous line type.
    ''' </summary>
    Private Sub CombType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CombType.SelectedIndexChanged
        TxtConnectionTypeSearch.Text = ""
        populateMaterials()
        DataGridView1.Rows.Clear()
        LblAvailable.Text = "Available" & " " & CombType.Text
    End Sub
    Private Sub FConnections_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        LabelsLocation()
    End Sub

    ''' <summary>
    ''' Places the empty-grid message at half the grid's height, and 100 pixels left of the grid's
    ''' horizontal centre.
    ''' </summary>
    Public Sub LabelsLocation()
        Lblmsg.Top = DataGridView1.Height / 2
        Lblmsg.Left = (DataGridView1.Width / 2) - 100
    End Sub
End Class
