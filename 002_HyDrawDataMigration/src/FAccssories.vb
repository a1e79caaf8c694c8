Imports HyDrawDataManger

''' <summary>
''' The Accessories tab: the source library's accessory models (the models of the component types
''' that have no symbol) whose model code the installed library lacks, per library and accessory
''' type. Import adds each selected one with its properties, its accessory links, documents and CAD
''' files.
''' </summary>
Public Class FAccssories
    Private mvarComponentData As New ComponentData("", Nothing)
    ''' <summary>
    ''' Holds the type IDs in the same order as CompCheckList.Items.
    ''' </summary>
    Private oCollectionComponentTag As List(Of Integer)

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        oresmanager.UpdateFromResourceFile(Controls, Text)
        For Each oColumn As DataGridViewColumn In DataGridView1.Columns
            oColumn.HeaderText = oresmanager.GetString(oColumn.Name)
        Next
    End Sub

    ''' <summary>
    ''' Lists the source's top-level libraries; selecting the first one lists its types and models.
    ''' </summary>
    Private Sub FAccssories_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each oRow As DataRow In New AccessDatabase(SourceDataPath & "\HyDrawData.mdb").Table("Select LibraryName,ParentLibraryID from LibraryDetails where IsSubSystem=false").Rows
            If oRow(1).ToString = "" Then CombApp.Items.Add(oRow(0).ToString)
        Next
        If CombApp.Items.Count > 0 Then CombApp.SelectedIndex = 0
        Lblmsg.Visible = DataGridView1.Rows.Count = 0
    End Sub

    ''' <summary>
    ''' Lists the library's accessory types of the source, all checked.
    ''' </summary>
    Private Sub CombApp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CombApp.SelectedIndexChanged
        Dim Query As String = "Select Distinct ComponentType,ComponentTypeID from ComponentTypes where HasSymbol=False"
        Dim Values As New List(Of Object)
        If FindAppID(CombApp.Text) > 0 Then
            Query &= " and ApplicationID=?"
            Values.Add(FindAppID(CombApp.Text))
        End If
        oCollectionComponentTag = New List(Of Integer)
        CompCheckList.Items.Clear()
        For Each oRow As DataRow In New AccessDatabase(SourceDataPath & "\ComponentData.mdb").Table(Query & " order by ComponentType", Values.ToArray()).Rows
            CompCheckList.Items.Add(oRow(0).ToString, True)
            oCollectionComponentTag.Add(CInt(oRow(1)))
        Next
        ListModels()
    End Sub

    ''' <summary>
    ''' Fills the grid with the source models of the checked types whose model code the installed
    ''' library does not hold. Each row's Tag keeps its source row (ModelCodeID, ComponentTypeID,
    ''' ApplicationID) for the import. DoubleClick is handled because, with CheckOnClick, clicking
    ''' the item already selected changes its check without raising SelectedIndexChanged.
    ''' </summary>
    Private Sub ListModels() Handles CompCheckList.SelectedIndexChanged, CompCheckList.DoubleClick
        DataGridView1.Rows.Clear()
        Dim TypeIDs As New List(Of Object)
        Dim Marks As String = ""
        For Each Item As Object In CompCheckList.CheckedItems
            TypeIDs.Add(oCollectionComponentTag(CompCheckList.Items.IndexOf(Item)))
            Marks &= ",?"
        Next
        If TypeIDs.Count > 0 Then
            Dim InstalledModels As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each oRow As DataRow In New AccessDatabase(DestinationDataPath & "\ComponentData.mdb").Table("Select ModelCode from Components").Rows
                InstalledModels.Add(oRow(0).ToString)
            Next
            For Each oRow As DataRow In New AccessDatabase(SourceDataPath & "\ComponentData.mdb").Table("Select Components.ModelCode,Components.BaseModel,Components.Description,Manufacturer.Manufacturer,Components.ComponentTypeID,Components.ModelCodeID,Components.ApplicationID from Components LEFT JOIN Manufacturer ON Components.ManufacturerID=Manufacturer.ManufacturerID where Components.ComponentTypeID IN (" & Marks.Substring(1) & ") order by Components.ModelCode", TypeIDs.ToArray()).Rows
                If Not InstalledModels.Contains(oRow(0).ToString) Then
                    Dim Index As Integer = DataGridView1.Rows.Add(oRow(0).ToString, oRow(1).ToString, oRow(2).ToString, oRow(3).ToString,
                                                                  CompCheckList.Items(oCollectionComponentTag.IndexOf(CInt(oRow(4)))), My.Resources.White1)
                    DataGridView1.Rows(Index).Tag = oRow
                End If
            Next
        End If
        Lblmsg.Visible = DataGridView1.Rows.Count = 0
        BtnSelectAllGrid.Text = oresmanager.GetString(If(CompCheckList.CheckedItems.Count = CompCheckList.Items.Count, "None", "SelectAll"))
    End Sub

    Private Sub BtnSelectAllGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectAllGrid.Click
        Dim Check As Boolean = BtnSelectAllGrid.Text.ToUpper = oresmanager.GetString("SelectAll").ToUpper
        For i As Integer = 0 To CompCheckList.Items.Count - 1
            CompCheckList.SetItemChecked(i, Check)
        Next
        ListModels()
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.Click
        Dim SelectAll As Boolean = ToolStripButton1.Text.ToUpper = oresmanager.GetString("SelectAll").ToUpper
        For Each oRow As DataGridViewRow In DataGridView1.Rows
            oRow.Selected = SelectAll
        Next
        ToolStripButton1.Text = oresmanager.GetString(If(SelectAll, "DeselectAll", "SelectAll"))
    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        BtnOk.Enabled = DataGridView1.SelectedRows.Count > 0
    End Sub

    Private Sub FAccssories_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Lblmsg.Top = CInt(DataGridView1.Height / 2)
        Lblmsg.Left = CInt(DataGridView1.Width / 2 - 100)
    End Sub

    ''' <summary>
    ''' Imports the selected rows one by one: a green tick and the counter for each one imported, a
    ''' yellow mark and the log for each one that fails.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        DialogCaption = oresmanager.GetString("HyDrawImportLibrary")
        If MsgBox(oresmanager.GetString("AreYouSureYouWantToImportTheAccessories"), MsgBoxStyle.YesNo, DialogCaption) <> MsgBoxResult.Yes Then Exit Sub
        lblStaus.Visible = True
        labelCount.Visible = False
        Application.DoEvents()
        Dim TempCount As Integer = 0
        For Each oGridRow As DataGridViewRow In DataGridView1.SelectedRows
            Try
                ImportAccessory(oGridRow.Tag)
                oGridRow.Cells(5).Value = My.Resources.GreenTick
                oGridRow.Cells(5).ToolTipText = oresmanager.GetString("SuccessfulImport")
                TempCount += 1
                labelCount.Text = TempCount
                labelCount.Visible = True
            Catch ex As Exception
                oGridRow.Cells(5).Value = My.Resources.yellow
                oGridRow.Cells(5).ToolTipText = oresmanager.GetString("ErrorInImportViewLogFile")
                log(oresmanager.GetString("ExceptionInImportAccessories") + ex.Message.ToString)
            End Try
            Application.DoEvents()
        Next
        lblStaus.Visible = False
    End Sub

    ''' <summary>
    ''' Adds the accessory to the installed library: its type, where the installed library has no
    ''' accessory type of that name, then the model row with its properties, the accessories linked
    ''' to it, its links from the installed models that have it as an accessory in the source (with
    ''' their Qty), its documents and CAD files. An accessory already there is left as it is.
    ''' </summary>
    Private Sub ImportAccessory(ByVal SourceRow As DataRow)
        Dim ModelCode As String = SourceRow("ModelCode").ToString
        Dim AppID As Integer = CInt(SourceRow("ApplicationID"))
        Dim CompType As String = CompCheckList.Items(oCollectionComponentTag.IndexOf(CInt(SourceRow("ComponentTypeID"))))
        If mvarComponentData.IsModelCodeExists(ModelCode) Then Exit Sub
        Dim Source As New AccessDatabase(SourceDataPath & "\ComponentData.mdb")
        Dim Destination As New AccessDatabase(DestinationDataPath & "\ComponentData.mdb")
        Dim AccessoryTypes As String() = GetComponentTypeList(AppID, True)
        Dim TypeExists As Boolean = False
        If AccessoryTypes IsNot Nothing Then
            For Each AccessoryType As String In AccessoryTypes
                If String.Compare(AccessoryType, CompType, True) = 0 Then TypeExists = True
            Next
        End If
        If Not TypeExists Then
            Dim oType As DataRow = Source.Table("Select ComponentCode,ComponentTypeGroupID from ComponentTypes where ComponentTypeID=?", CInt(SourceRow("ComponentTypeID"))).Rows(0)
            Destination.Execute("Insert Into ComponentTypes(ComponentType,ComponentCode,HasSymbol,ApplicationID,ComponentTypeGroupID) Values(?,?,False,?,?)",
                    CompType, oType(0), AppID, oType(1))
        End If
        Dim oProp As HyDrawSystem.Properties = mvarComponentData.GetModelPropertiesImport(ModelCode, mvarComponentData.GetCurrentDataUnitType,
            CInt(SourceRow("ModelCodeID")), CInt(SourceRow("ComponentTypeID")), SourceDataPath & "\ComponentData.mdb")
        If Not mvarComponentData.InsertCompData(oProp, mvarComponentData.GetCompTypeIDFromCompType(CompType, AppID), AppID, mvarComponentData.GetCurrentDataUnitType) Then
            Throw New ApplicationException(ModelCode)
        End If
        Dim ModelCodeID As Integer = mvarComponentData.getModelCodeIDbyModelCode(ModelCode)

        'Import Accessories
        PublicModule.ImportAccessories(ModelCode, ModelCodeID)

        'Link it to the installed models that have it as an accessory
        For Each oRow As DataRow In Source.Table("Select Components.ModelCode,ComponentAccessories.Qty from Components,ComponentAccessories where Components.ModelCodeID=ComponentAccessories.ModelCodeID and ComponentAccessories.AccessoryModelCodeID=?", CInt(SourceRow("ModelCodeID"))).Rows
            If mvarComponentData.IsModelCodeExists(oRow(0).ToString) Then
                Destination.Execute("Insert Into ComponentAccessories(ModelCodeID,AccessoryModelCodeID,Qty) Values(?,?,?)",
                        mvarComponentData.getModelCodeIDbyModelCode(oRow(0).ToString), ModelCodeID, oRow(1))
            End If
        Next

        'Importing Documents
        PublicModule.ImportDocuments(ModelCode, ModelCodeID)

        'Importing CAD Files
        PublicModule.ImportCADFiles(ModelCode, ModelCodeID)
    End Sub
End Class
