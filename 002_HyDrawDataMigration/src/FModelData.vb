' Lets the user pick an application library, check component types, and compare the component
' models of the source ComponentData.mdb with those of the destination, listing in DataGridView1
' only the source models that have no match in the destination. The user can change the base model
' (column 1) and component type (column 4) of listed rows and then import the selected rows. For
' each row, the import writes the component type, manufacturer, component row and property values,
' then hands the old model code and new ModelCodeID to PublicModule for symbols, accessories,
' documents and CAD files. All database methods share the single oConn field and the
' connectionString field, and each replaces them with a new connection. The checked list and
' oCollectionComponentTag are filled together so that item i's ComponentTypeID is at tag position
' i. Grid fills depend on IndexForPopulateListModels being reset whenever the grid is cleared.
Imports System.Data.OleDb
Imports VestLocalization
Imports HyDrawSystem
Imports HyDrawDataManger
Imports HyDrawLibraryManager_Utility
Public Class FModelData
    ''' <summary>
    ''' Shared helper used by ReadAndUpdateData and LinkedToSymbol for property names, type IDs,
    ''' model code IDs and symbol links.
    ''' </summary>
    Private mvarComponentData As New ComponentData("", Nothing)

    ''' <summary>
    ''' Used by the import to turn the combo's library name into the LibraryID passed to the symbol
    ''' import.
    ''' </summary>
    Private mvrGenData As New HyDrawGenData("", Nothing)
    ''' <summary>
    ''' Its DataPath locates HyDrawDataMigration.mdb for property mapping and the ComponentData.mdb
    ''' that the import writes into.
    ''' </summary>
    Dim oUtility As New CUtility
    ''' <summary>
    ''' Shared by most methods. Each one assigns a fresh connection here, so a method that calls
    ''' another database method afterwards holds the callee's connection, not its own.
    ''' </summary>
    Dim oConn As OleDbConnection
    Dim connectionString As String
    Dim compType As String
    Dim selectedApp As String
    ''' <summary>
    ''' Stays False until populateApplication has filled CombApp, so CombApp_SelectedValueChanged
    ''' does not rebuild the type list while the combo is still being loaded.
    ''' </summary>
    Dim isApppopulated As Boolean = False
    ''' <summary>
    ''' Rows of LibraryDetails with columns LibraryName, DatabaseName and ParentLibraryID, read by
    ''' position (0, 1, 2) in populateApplication and populateCompType.
    ''' </summary>
    Dim AppTable As DataTable
    ''' <summary>
    ''' Parallel to CompCheckList.Items: position i holds the ComponentTypeID of item i. It is used
    ''' to turn checked items into IDs for the IN lists and for the List query.
    ''' </summary>
    Private oCollectionComponentTag As List(Of Integer)
    ''' <summary>
    ''' Index of the next grid row to write. Rows are added one at a time and addressed by this
    ''' counter, so it must equal the row count already in the grid. Every caller clears the grid
    ''' and zeroes it together.
    ''' </summary>
    Dim IndexForPopulateListModels As Integer = 0
    ''' <summary>
    ''' ComponentTypeIDs of the currently checked items. It is rebuilt in the CompCheckList handler
    ''' and read by Listselected to build its IN list.
    ''' </summary>
    Private OSelectedCkdItemCollection As List(Of Integer)
    ''' <summary>
    ''' Maps ComponentTypeID to the first type name seen for it. ListAllModels uses it to show names
    ''' in column 4. Only populateCompType rebuilds it, so after a search it still holds the last
    ''' full list.
    ''' </summary>
    Private oCollectionComponentIDValue As Dictionary(Of Integer, String)
    ''' <summary>
    ''' The first type is checked before SelectedIndex is set, so the SelectedIndexChanged handler
    ''' sees a checked item and fills the grid. If the list is empty, SetItemChecked(0) throws and
    ''' the swallowed exception skips the remaining lines, including the label text.
    ''' </summary>
    Private Sub FModelData_Load(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            populateApplication(SourceDataPath)
            BtnAssignCompType.Enabled = False
            Btnmodelfamily.Enabled = False
            BtnOk.Enabled = False
            Btnmodelfamily.Visible = False

            DataGridView1.Rows.Clear()
            CompCheckList.SetItemChecked(0, True)
            CompCheckList.SelectedIndex = 0
            BtnSelectAllGrid.Text = oresmanager.GetString("SelectAll")
        Catch ex As Exception
        End Try

    End Sub
    Private Sub populateApplication(ByVal Path As String)
        Try
            ' HyDrawData.mdb in the given folder holds the library catalogue.
            connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path + "\" + "HyDrawData.mdb"
            oConn = New OleDbConnection(connectionString)
            oConn.Open()

            ' This first query keeps only libraries with IsSubSystem false. If it throws for any
            ' reason, the Catch below retries without that filter, so every library row is read.
            Dim Query As String = "Select LibraryName,DatabaseName,ParentLibraryID from LibraryDetails where IsSubSystem=false"

            AppTable = New DataTable
            Dim Query2 As String
            Using dataAdapter As New OleDbDataAdapter(Query, oConn)
                Try
                    dataAdapter.Fill(AppTable)
                Catch
                    Query2 = "Select LibraryName,DatabaseName,ParentLibraryID from LibraryDetails"
                    Using dataAdapter2 As New OleDbDataAdapter(Query2, oConn)
                        dataAdapter2.Fill(AppTable)
                    End Using
                End Try
            End Using
            oConn.Close()

            ' A DBNull ParentLibraryID gives "" from ToString, so only top-level libraries reach
            ' the combo, and child libraries stay in AppTable unused here.
            For i As Integer = 0 To AppTable.Rows.Count - 1
                If AppTable.Rows(i)(2).ToString = "" Then
                    CombApp.Items.Add(AppTable.Rows(i)(0))
                End If
            Next
            ' Raises CombApp's change events. SelectedIndexChanged calls populateCompType, while
            ' SelectedValueChanged is still blocked by isApppopulated. With no top-level rows this
            ' line throws, the flag stays False and the call below is skipped.
            CombApp.SelectedIndex = 0
            isApppopulated = True
            ' A second Close on an already closed OleDbConnection has no effect.
            oConn.Close()
            oConn = Nothing
            populateCompType()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the checked list, tag list and ID-to-name map from the component types of the
    ''' library chosen in CombApp. FetchComponentTable runs outside the Try, so its open or query
    ''' failures reach the caller, while later failures are swallowed.
    ''' </summary>
    Private Sub populateCompType()

        oCollectionComponentTag = New List(Of Integer)
        oCollectionComponentIDValue = New Dictionary(Of Integer, String)
        CompCheckList.Items.Clear()
        Dim strAppname As String
        ' If no AppTable row matches the combo text, selectedApp keeps its previous value and the
        ' type query filters on the old application.
        For i As Integer = 0 To AppTable.Rows.Count - 1
            strAppname = AppTable.Rows(i)(0).ToString
            If strAppname = CombApp.Text Then
                selectedApp = AppTable.Rows(i)(0).ToString
                Exit For
            End If
        Next
        FindAppID(selectedApp)
        Dim tbl As New DataTable
        tbl = FetchComponentTable(SourceDataPath)
        Try
            If tbl.Rows.Count > 0 Then
                For i As Integer = 0 To tbl.Rows.Count - 1
                    ' Items are added unchecked. Adding them to the list does not raise the
                    ' SelectedIndexChanged handler, so the grid is left as it was.
                    CompCheckList.Items.Add(tbl.Rows(i)(0).ToString, False)
                    ' Each row adds a tag, even when the same ID repeats under another name,
                    ' keeping tags aligned with items. The map below keeps only the first name per
                    ' ID.
                    oCollectionComponentTag.Add(CInt(tbl.Rows(i)(1).ToString))
                    If oCollectionComponentIDValue.ContainsKey(tbl.Rows(i)(1)) = False Then
                        oCollectionComponentIDValue.Add(tbl.Rows(i)(1), tbl.Rows(i)(0).ToString)
                    End If
                Next
                ' FetchComponentTable leaves its connection open, so it is closed here on both
                ' branches.
                oConn.Close()

            Else
                ' An empty type list clears the grid and shows Lblmsg in its place.
                DataGridView1.Rows.Clear()
                Lblmsg.Visible = True
                oConn.Close()
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Returns the source rows that have no destination row with the same values in columns 0 and
    ''' 4, which are ModelCode and ComponentTypeID in the Listselected/ListAll schema. For example,
    ''' source ("A-1",…,7) is dropped if the destination has ("A-1",…,7) but kept if the destination
    ''' only has ("A-1",…,8). Both input tables are renamed and become members of ds2. A table
    ''' already in another DataSet cannot be added, and the same table cannot be passed for both
    ''' arguments.
    ''' </summary>
    Private Function FetchAllComponentDataTableFromSourceAndDestination(ByVal SourceDataTable As DataTable,
                                                                         ByVal DestinationDataTable As DataTable) As DataTable
        Dim dtsource2, dtdest2 As System.Data.DataTable
        Dim ds2 As New DataSet
        Dim dtComponents As New DataTable("NewAndModifiedComponents")

        Dim ParentRelation As DataRelation
        Dim ParentColumns(1) As DataColumn
        Dim ChildColumns(1) As DataColumn

        dtsource2 = SourceDataTable
        dtsource2.TableName = "ServerTable"

        dtdest2 = DestinationDataTable
        dtdest2.TableName = "DestinationTableTable"

        ds2.Tables.Add(dtsource2)
        ds2.Tables.Add(dtdest2)

        ParentColumns(0) = dtsource2.Columns(0)
        ParentColumns(1) = dtsource2.Columns(4)

        ' The result gets the source's column names and types in the same order, so ItemArray
        ' copies below line up by position.
        For i As Integer = 0 To SourceDataTable.Columns.Count - 1
            dtComponents.Columns.Add(ds2.Tables(0).Columns(i).ColumnName,
                                     ds2.Tables(0).Columns(i).DataType)
        Next

        ChildColumns(0) = dtdest2.Columns(0)
        ChildColumns(1) = dtdest2.Columns(4)

        ' createConstraints False lets the relation link tables that have no unique key and may
        ' hold duplicate model codes. Paired columns must have matching data types, which holds
        ' when both tables come from the same query.
        ParentRelation = New DataRelation(String.Empty, ParentColumns, ChildColumns, False)
        ds2.Relations.Add(ParentRelation)

        ' Because dtComponents has no primary key, each LoadDataRow call appends a new row, and
        ' True marks it unchanged.
        dtComponents.BeginLoadData()
        For Each parentrow As DataRow In SourceDataTable.Rows
            Dim childrows As DataRow() = parentrow.GetChildRows(ParentRelation)
            If childrows Is Nothing Or childrows.Length = 0 Then
                dtComponents.LoadDataRow(parentrow.ItemArray, True)
            End If
        Next
        dtComponents.EndLoadData()

        Return dtComponents
    End Function

    ''' <summary>
    ''' Same comparison as FetchAllComponentDataTableFromSourceAndDestination, but the relation
    ''' pairs only column 0 (ModelCode in List's schema). A source model is dropped when the
    ''' destination holds that model code under any type. Both tables are renamed and taken into ds2
    ''' in the same way.
    ''' </summary>
    Private Function FetchComponentDataTableFromSourceAndDestination(ByVal SourceDataTable As DataTable,
                                                                     ByVal DestinationDataTable As DataTable) As DataTable
        Dim dtsource2, dtdest2 As System.Data.DataTable
        Dim ds2 As New DataSet
        Dim dtComponents As New DataTable("NewAndModifiedComponents")

        Dim ParentRelation As DataRelation

        dtsource2 = SourceDataTable
        dtsource2.TableName = "ServerTable"

        dtdest2 = DestinationDataTable
        dtdest2.TableName = "DestinationTableTable"

        ds2.Tables.Add(dtsource2)
        ds2.Tables.Add(dtdest2)

        Dim ParentColumns(ds2.Tables(0).Columns.Count - 1) As DataColumn
        For i As Integer = 0 To ParentColumns.Length - 1
            ParentColumns(i) = dtsource2.Columns(i)
            dtComponents.Columns.Add(ds2.Tables(0).Columns(i).ColumnName,
                                     ds2.Tables(0).Columns(i).DataType)

        Next

        Dim ChildColumns(ds2.Tables(1).Columns.Count - 1) As DataColumn
        For i As Integer = 0 To ChildColumns.Length - 1
            ChildColumns(i) = dtdest2.Columns(i)
        Next
        ' Only the first entries of the two column arrays form the relation, although both arrays
        ' are filled with every column.
        ParentRelation = New DataRelation(String.Empty, ParentColumns(0), ChildColumns(0), False)

        ds2.Relations.Add(ParentRelation)
        dtComponents.BeginLoadData()
        For Each parentrow As DataRow In SourceDataTable.Rows
            Dim childrows As DataRow() = parentrow.GetChildRows(ParentRelation)
            If childrows Is Nothing Or childrows.Length = 0 Then
                dtComponents.LoadDataRow(parentrow.ItemArray, True)
            End If
        Next
        dtComponents.EndLoadData()

        Return dtComponents
    End Function
    ''' <summary>
    ''' Opens oConn and leaves it open for the caller to close. The application filter is chosen
    ''' from selectedApp: "Hydraulic Symbols" gives ApplicationID 1, "Pneumatic Symbols" 2,
    ''' "Electrical Symbols" 3, and any other name gives all applications.
    ''' </summary>
    Private Function FetchComponentTable(ByVal Path As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path + "\" + "ComponentData.mdb"
        oConn = New OleDbConnection(connectionString)
        oConn.Open()
        Dim Query As String
        If selectedApp = "Hydraulic Symbols" Then
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes WHERE HasSymbol=True AND ApplicationID=1"
        ElseIf selectedApp = "Pneumatic Symbols" Then
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes WHERE HasSymbol=True AND ApplicationID=2"
        ElseIf selectedApp = "Electrical Symbols" Then
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes WHERE HasSymbol=True AND ApplicationID=3"
        Else
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes  WHERE HasSymbol=True"
        End If


        Dim dt As New DataTable
        Using dataAdapter As New OleDbDataAdapter(Query, oConn)
            dataAdapter.Fill(dt)
        End Using
        Return dt
    End Function
    ''' <summary>
    ''' Lists the models of one type, taking its ID from oCollectionComponentTag at Index, so Index
    ''' must be a valid position in the checked list. The LEFT JOIN keeps models with no
    ''' manufacturer, whose Manufacturer is then DBNull.
    ''' </summary>
    Private Function List(Path As String, Index As Integer) As DataTable
        ' Open failures are swallowed in OpenSourceConnection. OleDbDataAdapter.Fill opens and
        ' closes a closed connection itself, so the query still runs and fails there if the file
        ' cannot be opened.
        OpenSourceConnection(Path)
        Lblmsg.Visible = False
        Dim dt As New DataTable
        Dim Query1 As String = "Select Components.ModelCode,Components.BaseModel,Components.Description,Manufacturer.Manufacturer from Components LEFT JOIN Manufacturer ON Components.ManufacturerID=Manufacturer.ManufacturerID WHERE Components.ComponentTypeID=" & oCollectionComponentTag(Index)

        Using dataAdapter As New OleDbDataAdapter(Query1, oConn)
            dataAdapter.Fill(dt)
        End Using
        CloseSourceConnection()
        Return dt
    End Function
    Private Sub OpenSourceConnection(ByVal Path As String)
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path + "\" + "ComponentData.mdb"
        oConn = New OleDbConnection(connectionString)
        Try
            oConn.Open()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub CloseSourceConnection()
        Try
            oConn.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Lists the models of every checked type, with ComponentTypeID as the fifth column, which
    ''' ListAllModels reads by name. The IN list is built from OSelectedCkdItemCollection. For IDs
    ''' {3, 7} the clause ends "IN (3,7)". The list is only built when at least one item is checked,
    ''' because an empty list leaves the clause without its closing bracket.
    ''' </summary>
    Private Function Listselected(ByVal Path As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path + "\" + "ComponentData.mdb"
        oConn = New OleDbConnection(connectionString)
        oConn.Open()
        Lblmsg.Visible = False
        Dim dt As New DataTable
        Dim Query1 As String = "Select Components.ModelCode,Components.BaseModel,Components.Description,Manufacturer.Manufacturer,Components.ComponentTypeID from Components LEFT JOIN Manufacturer ON Components.ManufacturerID=Manufacturer.ManufacturerID where Components.ComponentTypeID IN ("
        For i As Integer = 0 To OSelectedCkdItemCollection.Count - 1
            If i = OSelectedCkdItemCollection.Count - 1 Then
                Query1 &= OSelectedCkdItemCollection(i) & ")"
            Else
                Query1 &= OSelectedCkdItemCollection(i) & ","

            End If

        Next

        Using dataAdapter As New OleDbDataAdapter(Query1, oConn)
            dataAdapter.Fill(dt)
        End Using

        oConn.Close()
        Return dt
    End Function
    ''' <summary>
    ''' Same as Listselected but over every ID in oCollectionComponentTag. It is reached only when
    ''' CompCheckList has items, and the tag list then has the same count.
    ''' </summary>
    Private Function ListAll(ByVal Path As String) As DataTable

        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path + "\" + "ComponentData.mdb"
        oConn = New OleDbConnection(connectionString)
        oConn.Open()
        Lblmsg.Visible = False
        Dim dt As New DataTable
        Dim Query1 As String = "Select Components.ModelCode,Components.BaseModel,Components.Description,Manufacturer.Manufacturer,Components.ComponentTypeID from Components LEFT JOIN Manufacturer ON Components.ManufacturerID=Manufacturer.ManufacturerID where Components.ComponentTypeID IN ("
        For i As Integer = 0 To oCollectionComponentTag.Count - 1
            If i = oCollectionComponentTag.Count - 1 Then
                Query1 &= oCollectionComponentTag(i) & ")"
            Else
                Query1 &= oCollectionComponentTag(i) & ","

            End If

        Next
        Using dataAdapter As New OleDbDataAdapter(Query1, oConn)
            dataAdapter.Fill(dt)
        End Using

        oConn.Close()
        Return dt
    End Function
    ''' <summary>
    ''' Appends the rows of tempTable to the grid. It expects IndexForPopulateListModels to equal
    ''' the grid's row count and the table to have a ComponentTypeID column. Cells(5) gets the white
    ''' status image until an import marks the row. Columns 0 to 3 are copied as text. Column 4 ends
    ''' up holding the type name from oCollectionComponentIDValue, or the raw ID text if the map has
    ''' no entry.
    ''' </summary>
    Private Sub ListAllModels(ByVal tempTable As DataTable)



        If Not tempTable Is Nothing Then
            If tempTable.Rows.Count > 0 Then
                For i As Integer = 0 To tempTable.Rows.Count - 1
                    DataGridView1.Rows.Add()
                    DataGridView1.Rows(IndexForPopulateListModels).Cells(5).Value = My.Resources.White1
                    Dim ComponentTyIDval As Integer = tempTable.Rows(i)("ComponentTypeID")
                    For j As Integer = 0 To tempTable.Columns.Count - 1
                        DataGridView1.Rows(IndexForPopulateListModels).Cells(j).Value = tempTable.Rows(i)(j).ToString
                        If oCollectionComponentIDValue.ContainsKey(ComponentTyIDval) Then
                            DataGridView1.Rows(IndexForPopulateListModels).Cells(4).Value = oCollectionComponentIDValue(ComponentTyIDval)
                        End If

                    Next
                    IndexForPopulateListModels += 1

                Next
                ' Sorting by column 1 (BaseModel) reorders rows, so row indexes after this point
                ' no longer match tempTable positions.
                DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                DataGridView1.Rows(tempTable.Rows.Count - 1).Selected = False
                If DataGridView1.Rows.Count > 0 Then
                    ' Leaves only the first sorted row selected, which raises SelectionChanged and
                    ' so enables BtnOk and BtnAssignCompType.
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
        ' All columns except the last (the status image) are set to fill the grid width.
        For i As Integer = 0 To DataGridView1.Columns.Count - 2
            DataGridView1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next

    End Sub
    ''' <summary>
    ''' Fills the grid with the models of the type at Index that are in the source but whose model
    ''' code is absent from the destination. Column 4 gets the checked list's item text for that
    ''' type.
    ''' </summary>
    Private Sub ListModels(ByVal Index As Integer)
        Dim dtsource As New DataTable
        dtsource = List(SourceDataPath, Index)

        Dim dtDest As New DataTable
        dtDest = List(DestinationDataPath, Index)

        Dim dtComponents As New DataTable
        dtComponents = FetchComponentDataTableFromSourceAndDestination(dtsource, dtDest)

        If Not dtComponents Is Nothing Then
            If dtComponents.Rows.Count > 0 Then
                For i As Integer = 0 To dtComponents.Rows.Count - 1
                    DataGridView1.Rows.Add()
                    DataGridView1.Rows(IndexForPopulateListModels).Cells(5).Value = My.Resources.White1
                    For j As Integer = 0 To dtComponents.Columns.Count - 1
                        DataGridView1.Rows(IndexForPopulateListModels).Cells(j).Value = dtComponents.Rows(i)(j).ToString
                        DataGridView1.Rows(IndexForPopulateListModels).Cells(4).Value = CompCheckList.Items(Index)
                    Next
                    IndexForPopulateListModels += 1
                Next

                DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
                DataGridView1.Rows(dtComponents.Rows.Count - 1).Selected = False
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
        For i As Integer = 0 To DataGridView1.Columns.Count - 2
            DataGridView1.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Next

    End Sub

    ''' <summary>
    ''' Takes the part before the first '-' and keeps at most its first four characters. "ABCDE-12"
    ''' gives "ABCD" and "AB-3" gives "AB". An empty code returns empty.
    ''' </summary>
    Private Function GetModelFamily(ByVal modelcode As String) As String
        If modelcode Is String.Empty Then
            Return String.Empty
        Else
            Dim strArr As String() = modelcode.Split(New Char() {"-"c})
            If strArr(0).Length > 4 Then
                Return strArr(0).Substring(0, 4)
            Else
                Return strArr(0)
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes the type chosen in FAssignComponentType into the selected cells of column 4 only.
    ''' Selected cells in other columns are ignored, and a Nothing result leaves the grid unchanged.
    ''' </summary>
    Private Sub BtnAssignCompType_Click(ByVal sender As System.Object,
                                      ByVal e As System.EventArgs) Handles BtnAssignCompType.Click
        Dim fcompType As New FAssignComponentType(False)
        fcompType.ShowDialog()
        Dim s As String = fcompType.selectedvalue()
        If Not s Is Nothing Then
            For Each cell As DataGridViewCell In DataGridView1.SelectedCells
                If cell.ColumnIndex = 4 Then
                    DataGridView1.Rows(cell.RowIndex).Cells(cell.ColumnIndex).Value = s
                End If
            Next
        End If
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        oresmanager.UpdateFromResourceFile(Controls, Text)
    End Sub

    ''' <summary>
    ''' Clicking any cell, including a header or empty area, enables the type and model family
    ''' buttons.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object,
                                       ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        BtnAssignCompType.Enabled = True
        Btnmodelfamily.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads one model's row from the "&lt;selectedApp&gt;_ComponentData" table of
    ''' UserCompData.mdb. It maps each column to a property internal name through
    ''' ReadEquivalentProperty and mvarComponentData, adds a BaseModel property holding modelfamily,
    ''' and inserts the set for the type's ID. Only row 0 is used, so a model code with no row
    ''' throws and the whole method is skipped silently.
    ''' </summary>
    Private Sub ReadAndUpdateData(ByVal modelcode As String, ByVal CompType As String, ByVal modelfamily As String)
        Try
            Dim oClsProperties As New HyDrawSystem.Properties
            Dim dtnew As New DataTable

            Dim oClsComponent As New Component()
            connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\UserCompData.mdb"
            oConn = New OleDbConnection(connectionString)
            oConn.Open()

            Dim Query1 As String = "Select ModelCode,PartNumber,Price,Description,CavityFootprint,Manufacturer," +
            "RatedFlowGPM,RatedPressurePSI,TightingTorqueLBFT,Free2,Free3,Free4,Free5 from  " & selectedApp & "_ComponentData where modelcode=?"
            Using da As New OleDbDataAdapter(Query1, oConn)
                da.SelectCommand.Parameters.AddWithValue("@ModelCode", If(modelcode, ""))
                da.Fill(dtnew)
            End Using
            For j As Integer = 0 To dtnew.Columns.Count - 1
                Dim osrc As New PropertySpec()

                If dtnew.Columns(j).ColumnName <> "" Then
                    ' ReadEquivalentProperty opens its own connection and stores it in oConn.
                    Dim Index As Integer = ReadEquivalentProperty(dtnew.Columns(j).ColumnName, CompType)
                    osrc.InternalName = mvarComponentData.GetPropertyInternalName(Index)
                    osrc.Value = dtnew.Rows(0)(j).ToString
                End If
                oClsProperties.AddProperty(osrc)

            Next
            Dim modelfamilyproperty As New PropertySpec
            modelfamilyproperty.InternalName = "BaseModel"
            modelfamilyproperty.Name = "Base Model"
            modelfamilyproperty.Value = modelfamily
            oClsProperties.AddProperty(modelfamilyproperty)

            ' The 1 passed here and to InsertCompData is fixed and does not follow the combo's
            ' application.
            Dim CompTypeID As Integer
            CompTypeID = mvarComponentData.GetCompTypeIDFromCompType(CompType, 1)
            mvarComponentData.InsertCompData(oClsProperties, CompTypeID, 1, Utilities.EnumUnitType.Inch)
            oClsProperties = Nothing
            oClsComponent = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Maps one column name of the _ComponentData table to a V415PropertyIndex in
    ''' HyDrawDataMigration.mdb. Any failure, including an empty lookup, leaves the function without
    ''' a Return, so it yields 0.
    ''' </summary>
    Private Function ReadEquivalentProperty(ByVal columnName As String, ByVal CompType As String) As Integer
        Try
            Dim dt As New DataTable
            Dim Query1 As String
            Dim paramValue As String
            connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & oUtility.DataPath & "\" & "HyDrawDataMigration.mdb"
            oConn = New OleDbConnection(connectionString)
            oConn.Open()
            ' A column whose name contains "Free" is mapped in two steps: read that column's value
            ' in ComponentTypeProperty for the type (for "Free2", the Free2 cell of the row whose
            ' V410ComponentType equals CompType), then look that value up as V410PropertyName.
            ' Other columns match V410ColumnName directly.
            If columnName.Contains("Free") Then
                Dim dt1 As New DataTable
                Query1 = "select " & columnName & " from ComponentTypeProperty where V410ComponentType =?"
                Using dataAdapter As New OleDbDataAdapter(Query1, oConn)
                    dataAdapter.SelectCommand.Parameters.AddWithValue("@ComponentType", If(CompType, ""))
                    dataAdapter.Fill(dt1)
                End Using
                Dim str As String
                ' A DBNull cell here throws when assigned to String, and the Catch returns 0.
                str = dt1.Rows(0)(0)

                Query1 = "select V415PropertyIndex from property where V410PropertyName =?"
                paramValue = If(str, "")
            Else
                Query1 = "select V415PropertyIndex from property where V410ColumnName =?"
                paramValue = columnName

            End If
            Using dataAdapter As New OleDbDataAdapter(Query1, oConn)
                dataAdapter.SelectCommand.Parameters.AddWithValue("@Name", paramValue)
                dataAdapter.Fill(dt)
            End Using
            oConn.Close()
            Return dt.Rows(0)(0)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Imports every selected grid row that has a component type in column 4 and marks each success
    ''' with a green tick and a running count. The first exception stops the loop, marks the row
    ''' being processed yellow and logs the message, so later selected rows are not imported.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As Object,
                            ByVal e As System.EventArgs) Handles BtnOk.Click
        ' Set before the Try so the Catch has a row to mark. It throws if no row is selected.
        ' SelectionChanged keeps the button disabled in that case.
        Dim Index As Integer = DataGridView1.SelectedRows(0).Index

        Try
            Dim ModelCodeV415 As String = String.Empty
            DialogCaption = oresmanager.GetString("HyDrawImportLibrary")
            If (MsgBox(oresmanager.GetString("AreYouSureYouWantToImportTheComponents"),
                       MsgBoxStyle.YesNo, DialogCaption) = MsgBoxResult.Yes) Then

                lblStaus.Visible = True

                ' Pumps pending window messages so the status label is drawn before the long
                ' import starts.
                Application.DoEvents()
                Application.DoEvents()

                Dim ModelCodeID As String
                Dim dt As New DataTable
                Dim TempCount As Integer = 0
                Dim CompTypeID1 As String = String.Empty

                ' Defaults to 1 when the combo text is none of the three known library names.
                Dim currentapp As Integer = 1
                If CombApp.Text = "Hydraulic Symbols" Then
                    currentapp = 1
                ElseIf CombApp.Text = "Pneumatic Symbols" Then
                    currentapp = 2
                ElseIf CombApp.Text = "Electrical Symbols" Then
                    currentapp = 3
                End If
                For n As Integer = 0 To DataGridView1.SelectedRows.Count - 1
                    Index = DataGridView1.SelectedRows(n).Index
                    ModelCodeV415 = DataGridView1.Rows(Index).Cells(0).Value.ToString
                    ' Rows whose column 4 is empty are skipped without a marker or count.
                    If Not String.IsNullOrEmpty(DataGridView1.Rows(Index).Cells(4).Value) Then

                        Dim Modelcodefromgrid As String
                        Dim DescInGrid As String
                        Dim modelfamily As String
                        Dim ManufacturerInGrid As String
                        Dim ManufacturerIDInGrid As String = String.Empty
                        Modelcodefromgrid = DataGridView1.Rows(Index).Cells(0).Value
                        ' Calls the form's own lookup, which reads the source library. It returns
                        ' 0 when the model code is not found there.
                        ModelCodeID = getModelCodeIDbyModelCode(Modelcodefromgrid)
                        DescInGrid = DataGridView1.Rows(Index).Cells(2).Value
                        ManufacturerInGrid = DataGridView1.Rows(Index).Cells(3).Value
                        modelfamily = DataGridView1.Rows(Index).Cells(1).Value

                        compType = DataGridView1.Rows(Index).Cells(4).Value
                        ' The type ID is resolved by name in the source library.
                        ' CheckAndInsertComponentType then copies it into the destination, or takes
                        ' the destination's ID for the name, before any component row refers to it.
                        CompTypeID1 = PublicModule.GetCompTypeIDFromCompType(compType, currentapp, SourceDataPath)
                        CheckAndInsertComponentType(CompTypeID1, compType)


                        Dim ComponentData As New HyDrawDataManger.ComponentData("", Nothing)
                        Dim strLib As String
                        strLib = SourceDataPath & "\ComponentData.mdb"

                        ' The manufacturer is added only if missing, and the ID is read back by
                        ' name in every case, so the value returned by the insert is overwritten.
                        If Not ComponentData.IsManufacturerExists(ManufacturerInGrid) Then
                            ManufacturerIDInGrid = ComponentData.InsertManufacturer(ManufacturerInGrid)
                        End If
                        ManufacturerIDInGrid = ComponentData.GetManufacturerID(ManufacturerInGrid)

                        Dim oProp As HyDrawSystem.Properties

                        ' Properties are read from the source library with the source ModelCodeID.
                        ' This must run before ModelCodeID is replaced further down.
                        oProp = ComponentData.GetModelPropertiesImport(ModelCodeV415, ComponentData.GetCurrentDataUnitType,
                CInt(ModelCodeID), CInt(CompTypeID1), strLib)
                        ' A new ComponentData is used for the destination writes that follow.
                        ComponentData = New HyDrawDataManger.ComponentData("", Nothing)

                        Dim strLib1 As String
                        ' The component row is written to the ComponentData.mdb under
                        ' oUtility.DataPath.
                        strLib1 = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & oUtility.DataPath & "\ComponentData.mdb"
                        Using importConn As New OleDbConnection(strLib1)
                            Dim ocmd1 As New OleDbCommand
                            ocmd1.Connection = importConn
                            importConn.Open()

                            ' An existing model code is updated in place. Otherwise a new row is
                            ' inserted. OleDb binds the ? placeholders by position, so the three
                            ' AddWithValue calls must stay in the order ModelCode, Description,
                            ' BaseModel. The IDs and application number are written into the SQL
                            ' text directly.
                            If ComponentData.IsModelCodeExists(Modelcodefromgrid) Then
                                ModelCodeID = ComponentData.getModelCodeIDbyModelCode(Modelcodefromgrid)
                                ocmd1.CommandText = "UPDATE Components SET ModelCode=?,Description=?" &
                            ",ManufacturerID=" & ManufacturerIDInGrid & ",ComponentTypeID=" & CompTypeID1 &
                            ",BaseModel=?,ApplicationID=" & currentapp &
                            " WHERE ModelCodeID=" & ModelCodeID
                                ocmd1.Parameters.AddWithValue("@ModelCode", If(Modelcodefromgrid, ""))
                                ocmd1.Parameters.AddWithValue("@Description", If(DescInGrid, ""))
                                ocmd1.Parameters.AddWithValue("@BaseModel", If(modelfamily, ""))
                                ocmd1.ExecuteNonQuery()
                            Else
                                ocmd1.CommandText = "INSERT INTO Components(ModelCode,Description,ManufacturerID,ComponentTypeID,BaseModel,ApplicationID) VALUES(?,?," & ManufacturerIDInGrid & "," & CompTypeID1 &
                            ",?," & currentapp & ")"
                                ocmd1.Parameters.AddWithValue("@ModelCode", If(Modelcodefromgrid, ""))
                                ocmd1.Parameters.AddWithValue("@Description", If(DescInGrid, ""))
                                ocmd1.Parameters.AddWithValue("@BaseModel", If(modelfamily, ""))
                                ocmd1.ExecuteNonQuery()
                            End If

                            ' The parameters are cleared before reusing the command, so the SELECT
                            ' gets only its own one value. If the code occurs more than once,
                            ' ModelCodeID ends as the last row read.
                            ocmd1.Parameters.Clear()
                            ocmd1.CommandText = "Select ModelCodeID from Components Where ModelCode =?"
                            ocmd1.Parameters.AddWithValue("@ModelCode", If(Modelcodefromgrid, ""))
                            Dim reader1 As OleDbDataReader = ocmd1.ExecuteReader()
                            While reader1.Read()
                                ModelCodeID = reader1.Item(0)
                            End While

                            ' The properties read from the source are copied onto the new
                            ' ModelCodeID. ModelCode, BaseModel, Descriptions and Manufacturer are
                            ' skipped because the component row already carries them, and blank
                            ' values are not written.
                            For PropCount As Integer = 0 To oProp.Count - 1

                                Dim strIName As String = oProp(PropCount).InternalName

                                If strIName.ToUpper() = "MODELCODE" Or strIName.ToUpper() = "BASEMODEL" _
                                Or strIName.ToUpper() = "DESCRIPTIONS" Or strIName.ToUpper() = "MANUFACTURER" Then Continue For
                                If oProp(PropCount).Value.Trim <> "" Then
                                    ComponentData.UpdatePropertyValueImport(oProp(PropCount).InternalName, ModelCodeID, oProp(PropCount).Value)
                                End If


                            Next
                            ComponentData = Nothing
                            oProp = Nothing
                        End Using
                        Dim LibraryID As Integer
                        ' The symbol import below gets this ID for the library named in the combo.
                        LibraryID = mvrGenData.GetLibraryID(CombApp.Text)

                        'Import Associated Symbols
                        PublicModule.ImportSymbolsLinkedToModelData(ModelCodeV415, ModelCodeID, LibraryID)

                        'Import Accessories
                        PublicModule.ImportAccessories(ModelCodeV415, ModelCodeID)

                        'Importing Documents
                        PublicModule.ImportDocuments(ModelCodeV415, ModelCodeID)

                        'Importing CAD Files
                        PublicModule.ImportCADFiles(ModelCodeV415, ModelCodeID)


                        ' The green tick and tooltip go on the row at Index, which is the current
                        ' selected row's index after the sort.
                        DataGridView1.Rows(Index).Cells(5).Value = My.Resources.GreenTick
                        DataGridView1.Rows(Index).Cells(5).ToolTipText = oresmanager.GetString("SuccessfulImport")
                        TempCount += 1
                        ' The count is shown as rows are imported, and DoEvents repaints the label
                        ' and tick between rows.
                        labelCount.Text = TempCount
                        labelCount.Visible = True
                        Application.DoEvents()
                        Application.DoEvents()

                    End If

                Next

                dt = Nothing
                lblStaus.Visible = False
                labelCount.Visible = False

            End If
        Catch ex As Exception
            ' The failing row is the one at Index when the exception occurs. The status labels are
            ' hidden and the message is logged with a localized prefix.
            labelCount.Visible = False
            lblStaus.Visible = False
            DataGridView1.Rows(Index).Cells(5).Value = My.Resources.yellow
            DataGridView1.Rows(Index).Cells(5).ToolTipText = oresmanager.GetString("ErrorInImportViewLogFile")
            log(oresmanager.GetString("ExceptionInImportComponents") + ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up a model's ModelCodeID in the source library. ExecuteScalar returns Nothing when no
    ''' row matches, and CInt(Nothing) gives 0. With duplicate model codes the first row returned
    ''' wins.
    ''' </summary>
    Public Function getModelCodeIDbyModelCode(ByVal modelCode As String) As Integer

        Dim strLib1 As String
        strLib1 = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        Dim sourceConn As New OleDbConnection(strLib1)
        Dim ocmd1 As New OleDbCommand
        ocmd1.Connection = sourceConn
        sourceConn.Open()
        ocmd1.CommandText = "Select ModelCodeID from Components Where ModelCode =?"
        ocmd1.Parameters.AddWithValue("@ModelCode", If(modelCode, ""))
        Dim res As Integer
        res = CInt(ocmd1.ExecuteScalar())
        sourceConn.Close()
        Return res
    End Function
    ''' <summary>
    ''' Makes the destination hold the source type under the same ComponentTypeID, so IDs resolved
    ''' from the source are valid in the destination. Where the destination already holds the type
    ''' name under another ID, ComponentTypeID is set to that ID.
    ''' </summary>
    Private Sub CheckAndInsertComponentType(ByRef ComponentTypeID As Integer,
                                            ByVal ComponentType As String)
        ' The outer Finally closes oConn even when the inner Catch has swallowed a failure. Close
        ' on a closed connection does nothing.
        Try
            Try
                connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + SourceDataPath + "\" + "ComponentData.mdb"
                oConn = New OleDbConnection(connectionString)
                oConn.Open()
                Lblmsg.Visible = False
                Dim dt As New DataTable
                Dim sql As String
                ' Reads the full source row for the type. An ID with no source row makes the
                ' dt.Rows(0) reads below throw, and the inner Catch then leaves ComponentTypeID
                ' unchanged.
                sql = "Select * from ComponentTypes where ComponentTypeID =" & ComponentTypeID & " "

                Using dataAdapter As New OleDbDataAdapter(sql, oConn)
                    dataAdapter.Fill(dt)
                End Using
                oConn.Close()

                connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + DestinationDataPath + "\" + "ComponentData.mdb"
                oConn = New OleDbConnection(connectionString)
                oConn.Open()
                Lblmsg.Visible = False
                Dim dtsournew As New DataTable
                ' The name match in the destination only counts types with HasSymbol True. Because
                ' the parameter is ByRef, the caller's variable, a String in BtnOk_Click, receives
                ' the matched ID converted back to text.
                Dim Query1 As String = "Select * From ComponentTypes where HasSymbol=True and ComponentType = ?"

                Using dataAdapter As New OleDbDataAdapter(Query1, oConn)
                    dataAdapter.SelectCommand.Parameters.AddWithValue("@ComponentType", If(ComponentType, ""))
                    dataAdapter.Fill(dtsournew)
                End Using
                Dim CompTypeDest As Boolean = False

                If dtsournew.Rows.Count > 0 Then
                    CompTypeDest = True
                    ComponentTypeID = dtsournew.Rows(0)("ComponentTypeID")
                End If
                If Not CompTypeDest Then

                    Try
                        ' The source columns are read by position: 1 and 2 as name and code, and
                        ' 3, 4 and 5 as HasSymbol, ApplicationID and ComponentTypeGroupID. This
                        ' depends on the source table keeping that column order.
                        Dim Strsql1 As String = "Insert Into ComponentTypes(ComponentTypeID,ComponentType,ComponentCode,HasSymbol,ApplicationID,ComponentTypeGroupID) Values(" & ComponentTypeID & ",?,?," & dt.Rows(0)(3) & "," & dt.Rows(0)(4) & "," & dt.Rows(0)(5) & ")"
                        Dim ocmd1 As New OleDbCommand(Strsql1, oConn)
                        ocmd1.Parameters.AddWithValue("@ComponentType", dt.Rows(0)(1))
                        ocmd1.Parameters.AddWithValue("@ComponentCode", dt.Rows(0)(2))
                        ocmd1.ExecuteNonQuery()
                    Catch
                        ' If the insert throws for any reason, such as the ID already being taken
                        ' by another name, the row with that ID is overwritten with the source
                        ' values and HasSymbol is set True.
                        Dim Strsql1 As String = "Update  ComponentTypes Set ComponentType=?,ComponentCode=?,HasSymbol=True,ApplicationID=" & dt.Rows(0)(4) & ",ComponentTypeGroupID=" & dt.Rows(0)(5) & " where ComponentTypeID=" & ComponentTypeID & ""
                        Dim ocmd1 As New OleDbCommand(Strsql1, oConn)
                        ocmd1.Parameters.AddWithValue("@ComponentType", dt.Rows(0)(1))
                        ocmd1.Parameters.AddWithValue("@ComponentCode", dt.Rows(0)(2))
                        ocmd1.ExecuteNonQuery()

                    End Try
                End If
                oConn.Close()
            Catch ex As Exception

            End Try
        Finally
            oConn.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Links a model to a drawing in the library named by the combo. If the combo text is
    ''' "Hydraulic" and no library has that name (ID 0), it retries with "Hydraulic Symbols". No
    ''' link is made while the ID is 0 or below.
    ''' </summary>
    Private Sub LinkedToSymbol(ByVal modelcode As String, ByVal DrawingName As String)
        Dim ModelCodeID As Integer
        Dim LibraryID As Integer
        Dim oGenData As New HyDrawDataManger.HyDrawGenData("", Nothing)
        LibraryID = oGenData.GetLibraryID(CombApp.Text)
        If LibraryID = 0 And CombApp.Text = "Hydraulic" Then
            LibraryID = oGenData.GetLibraryID("Hydraulic Symbols")
        End If

        If LibraryID > 0 Then
            ModelCodeID = mvarComponentData.getModelCodeIDbyModelCode(modelcode)
            mvarComponentData.LinkComponentToSymbol(DrawingName, ModelCodeID, LibraryID)
        End If
    End Sub
    ''' <summary>
    ''' Runs the query on whatever oConn currently holds. An OleDbException returns Nothing, and any
    ''' other exception reaches the caller.
    ''' </summary>
    Private Function FillUsingAdapterAndReturnDataTable(ByVal sqlselectCommand As String, ByVal TableName As String) As DataTable
        Dim dt As New DataTable(TableName)
        Try
            Using dataAdapter As New OleDbDataAdapter(sqlselectCommand, oConn)
                dataAdapter.Fill(dt)
            End Using
            Return dt
        Catch ex As OleDbException
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Import and type assignment are enabled only while at least one whole row is selected.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object,
                                               ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        If DataGridView1.SelectedRows.Count > 0 Then
            BtnOk.Enabled = True
            BtnAssignCompType.Enabled = True
        Else
            BtnOk.Enabled = False
            BtnAssignCompType.Enabled = False
        End If
    End Sub

    Private Sub CombApp_SelectedValueChanged(ByVal sender As System.Object,
                                              ByVal e As System.EventArgs) Handles CombApp.SelectedValueChanged
        ' Blocks rebuilds while populateApplication is still filling the combo.
        If isApppopulated = True Then
            populateCompType()
        End If
    End Sub

    ''' <summary>
    ''' Same as BtnAssignCompType_Click, but writes the chosen model family into column 1
    ''' (BaseModel) of the selected cells.
    ''' </summary>
    Private Sub Btnmodelfamily_Click(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) Handles Btnmodelfamily.Click
        Dim fmdodelfamily As New FAssignFamily(False)
        fmdodelfamily.ShowDialog()
        Dim s As String = fmdodelfamily.selectedmodelfamily()
        If Not s Is Nothing Then
            For Each cell As DataGridViewCell In DataGridView1.SelectedCells
                If cell.ColumnIndex = 1 Then
                    DataGridView1.Rows(cell.RowIndex).Cells(cell.ColumnIndex).Value = s
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Refills the checked list and tag list with the types whose names start with the search text.
    ''' AppID is not read, because SearchComponentType filters by selectedApp.
    ''' oCollectionComponentIDValue is not rebuilt, and items are added unchecked.
    ''' </summary>
    Private Sub PopulateCompTypesSearch(ByVal AppID As Integer)

        CompCheckList.Items.Clear()
        oCollectionComponentTag = New List(Of Integer)
        Dim tbl As New DataTable
        tbl = SearchComponentType(SourceDataPath, TxtComponentsSearch.Text)
        Try
            If tbl.Rows.Count > 0 Then
                For i As Integer = 0 To tbl.Rows.Count - 1
                    CompCheckList.Items.Add(tbl.Rows(i)(0).ToString)
                    oCollectionComponentTag.Add(CInt(tbl.Rows(i)(1).ToString))
                Next

            Else
                DataGridView1.Rows.Clear()
                Lblmsg.Visible = True
                oConn.Close()
                Exit Sub
            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' The search text gets "%" appended, so "Val" matches every type name starting with "Val".
    ''' Results are sorted by name, and the connection is left open.
    ''' </summary>
    Private Function SearchComponentType(ByVal Path As String, ByVal SearchString As String) As DataTable
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + Path + "\" + "ComponentData.mdb"
        oConn = New OleDbConnection(connectionString)
        oConn.Open()
        Dim Query As String
        If selectedApp = "Hydraulic Symbols" Then
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes WHERE HasSymbol=True AND ApplicationID=1 " _
            & " AND ComponentType Like ?"

        ElseIf selectedApp = "Pneumatic Symbols" Then
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes WHERE HasSymbol=True AND ApplicationID=2" _
& " AND ComponentType Like ?"
        ElseIf selectedApp = "Electrical Symbols" Then
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes WHERE HasSymbol=True AND ApplicationID=3" _
& " AND ComponentType Like ?"
        Else
            Query = "SELECT Distinct ComponentType,ComponentTypeID from ComponentTypes  WHERE HasSymbol=True AND ComponentType Like ?"
        End If
        Query = Query & " order by ComponentType"
        Dim dt As New DataTable
        Using dataAdapter As New OleDbDataAdapter(Query, oConn)
            dataAdapter.SelectCommand.Parameters.AddWithValue("@Search", SearchString & "%")
            dataAdapter.Fill(dt)
        End Using
        Return dt
    End Function

    Private Sub TxtComponentsSearch_TextChanged(ByVal sender As System.Object,
                                        ByVal e As System.EventArgs) Handles TxtComponentsSearch.TextChanged
        ' Clearing the search restores the full type list and empties the grid. Any other text
        ' runs a search scoped to the current application.
        If TxtComponentsSearch.Text = "" Then
            populateCompType()
            DataGridView1.Rows.Clear()
            Lblmsg.Visible = True
        Else
            If selectedApp = "Hydraulic Symbols" Then
                PopulateCompTypesSearch(1)
            ElseIf selectedApp = "Pneumatic Symbols" Then
                PopulateCompTypesSearch(2)
            ElseIf selectedApp = "Electrical Symbols" Then
                PopulateCompTypesSearch(3)
            Else
                PopulateCompTypesSearch(4)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the search box raises TextChanged when the box held text, which also rebuilds the
    ''' list, and then the list is rebuilt again here.
    ''' </summary>
    Private Sub CombApp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CombApp.SelectedIndexChanged
        TxtComponentsSearch.Text = ""
        populateCompType()
        DataGridView1.Rows.Clear()
    End Sub


    Private Sub FModelData_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LabelsLocation()
    End Sub
    ''' <summary>
    ''' Places Lblmsg at half the grid's height and 100 pixels left of its horizontal centre. A grid
    ''' 800 wide and 400 high puts it at left 300, top 200.
    ''' </summary>
    Public Sub LabelsLocation()
        Lblmsg.Top = CInt(DataGridView1.Height / 2)
        Lblmsg.Left = CInt(DataGridView1.Width / 2 - 100)
    End Sub

    ''' <summary>
    ''' Toggles on the button's localized text. "SelectAll" lists every type's models that are
    ''' missing from the destination (by ModelCode and ComponentTypeID), checks every item and flips
    ''' the text to "None". "None" unchecks all, clears the grid and flips back. SetItemChecked does
    ''' not raise SelectedIndexChanged, so the grid is filled once here.
    ''' </summary>
    Private Sub BtnSelectAllGrid_Click(ByVal sender As System.Object,
                                       ByVal e As System.EventArgs) Handles BtnSelectAllGrid.Click
        Dim iCount As Integer = 0
        If CompCheckList.Items.Count > 0 Then
            If BtnSelectAllGrid.Text.ToUpper = oresmanager.GetString("SelectAll").ToUpper Then
                BtnSelectAllGrid.Text = oresmanager.GetString("None")
                IndexForPopulateListModels = 0
                Dim dt As New DataTable
                dt = ListAll(SourceDataPath)

                Dim dtDest As New DataTable
                dtDest = ListAll(DestinationDataPath)

                Dim dtComponents As New DataTable
                dtComponents = FetchAllComponentDataTableFromSourceAndDestination(dt, dtDest)

                DataGridView1.Rows.Clear()
                For i As Integer = 0 To CompCheckList.Items.Count - 1
                    CompCheckList.SetItemChecked(i, True)
                Next
                ListAllModels(dtComponents)
                If DataGridView1.Rows.Count = 0 Then
                    Lblmsg.Visible = True
                Else
                    Lblmsg.Visible = False
                End If

            ElseIf BtnSelectAllGrid.Text.ToUpper = oresmanager.GetString("None").ToUpper Then
                BtnOk.Enabled = False
                For i As Integer = 0 To CompCheckList.Items.Count - 1
                    CompCheckList.SetItemChecked(i, False)

                Next
                DataGridView1.Rows.Clear()
                Lblmsg.Visible = True
                BtnSelectAllGrid.Text = oresmanager.GetString("SelectAll")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects or deselects every grid row, with the localized button text as the toggle state.
    ''' Each change raises SelectionChanged, which resets BtnOk and BtnAssignCompType.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object,
                                       ByVal e As EventArgs) Handles ToolStripButton1.Click
        If DataGridView1.Rows.Count > 0 Then
            If ToolStripButton1.Text.ToUpper = oresmanager.GetString("SelectAll").ToUpper Then


                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(i).Selected = True


                Next
                ToolStripButton1.Text = oresmanager.GetString("DeselectAll")


            ElseIf ToolStripButton1.Text.ToUpper = oresmanager.GetString("DeselectAll").ToUpper Then


                For i As Integer = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(i).Selected = False

                Next
                BtnAssignCompType.Enabled = False
                ToolStripButton1.Text = oresmanager.GetString("SelectAll")

            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from every checked type whenever the selection changes or the list is
    ''' double-clicked. The checked items' IDs are passed to Listselected for both libraries, and
    ''' only source models missing from the destination are shown. Any failure is swallowed, leaving
    ''' the grid partly filled.
    ''' </summary>
    Private Sub CompCheckList_SelectedValueChanged(ByVal sender As Object,
                                                  ByVal e As System.EventArgs) Handles CompCheckList.SelectedIndexChanged, CompCheckList.DoubleClick

        Try
            IndexForPopulateListModels = 0
            DataGridView1.Rows.Clear()
            OSelectedCkdItemCollection = New List(Of Integer)
            If CompCheckList.CheckedItems.Count = 0 Then
                DataGridView1.Rows.Clear()
                Lblmsg.Visible = True

            Else
                For k As Integer = 0 To CompCheckList.CheckedItems.Count - 1


                    ' IndexOf finds the first item with equal text, so two types sharing a name
                    ' both resolve to the first one's ID.
                    OSelectedCkdItemCollection.Add(oCollectionComponentTag(CompCheckList.Items.IndexOf(CompCheckList.CheckedItems(k))))

                Next
                Dim dt As New DataTable
                dt = Listselected(SourceDataPath)

                Dim dtDest As New DataTable
                dtDest = Listselected(DestinationDataPath)

                Dim dtComponents As New DataTable
                dtComponents = FetchAllComponentDataTableFromSourceAndDestination(dt, dtDest)
                ListAllModels(dtComponents)
            End If


            If DataGridView1.Rows.Count = 0 Then
                Lblmsg.Visible = True
            Else
                Lblmsg.Visible = False
            End If
            ' The select-all button offers "None" only when every item is checked.
            If CompCheckList.Items.Count = CompCheckList.CheckedItems.Count Then
                BtnSelectAllGrid.Text = oresmanager.GetString("None")
            Else
                BtnSelectAllGrid.Text = oresmanager.GetString("SelectAll")
            End If
        Catch

        End Try
    End Sub

    Private Sub CompCheckList_SelectedValueChange(ByVal sender As Object,
                                                      ByVal e As System.EventArgs) Handles CompCheckList.MouseClick

    End Sub


End Class
