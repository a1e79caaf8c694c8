Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports VelraLor
Imports VestLocalization

''' <summary>
''' The Import from Excel wizard, driven through its own buttons and controls on workbooks the tests
''' write, into a library made from the schemas. Its message boxes and its log are answered and read
''' by a timer while they are shown.
''' </summary>
Public Class ImportFromExcelTests
    ''' <summary>
    ''' Field initializers run per test instance, so every test imports into its own library.
    ''' </summary>
    Private ReadOnly DataPath As String = NewLibrary("Import")
    Private ReadOnly ComponentFile As String = Path.Combine(DataPath, "ComponentData.mdb")

    Public Sub New()
        Dim oUtility = NewUtility() : oUtility.DataPath = DataPath
        ' The wizard saves its column mapping to this file, and TheSavedMappingIsReadBack shows it
        ' being read back on the next run. Deleting it keeps one test's mapping from changing the
        ' pages of another.
        File.Delete(Path.Combine(oUtility.LocalSettingsPath, "ImportModelDataProperty.xml"))
        ' Type 1 (Pump) is linked to every property, and type 2 (Valve) to none. PV-200 is stored
        ' with P200 under property 2, which is the value the part-number search later matches.
        Run(ComponentFile,
            "INSERT INTO Properties (InternalName, DisplayName, DataType) VALUES ('Pressure', 'Pressure', 'Numeric'), ('Sealed', 'Sealed', 'YesNo'), ('Price', 'Price', 'Currency')",
            "INSERT INTO ComponentTypes (ComponentType, HasSymbol, ApplicationID) VALUES ('Pump', 1, 1), ('Valve', 1, 1)",
            "INSERT INTO ComponentTypeProperties (ComponentTypeID, PropertyID) SELECT 1, PropertyID FROM Properties",
            "INSERT INTO Manufacturer (Manufacturer) VALUES ('Acme')",
            "INSERT INTO Components (ModelCode, Description, ManufacturerID, ComponentTypeID, BaseModel, ApplicationID) VALUES ('PV-200', 'Pump 200', 1, 1, 'PV', 1)",
            "INSERT INTO ComponentProperties (ModelCodeID, PropertyID, PropertyValue) VALUES (1, 2, 'P200')")
        ' The resource manager is set on the shared form type before any wizard is created.
        ImportfromExcel.SetResourceManager(New ResManager)
    End Sub

    ''' <summary>
    ''' A workbook with one sheet "Models" of the rows given (text cells inline, numbers as numbers).
    ''' </summary>
    Private Shared Function Workbook(ByVal ParamArray Rows As Object()()) As String
        ' A new GUID name under Root() gives each workbook its own file.
        Dim FileName As String = Path.Combine(Root(), Guid.NewGuid().ToString("N") & ".xlsx")
        Dim Sheet As New Text.StringBuilder
        For r As Integer = 0 To Rows.Length - 1
            Sheet.Append("<row r=""" & (r + 1) & """>")
            For c As Integer = 0 To Rows(r).Length - 1
                ' Column letters come from ChrW(65 + c), so only columns A to Z can be written.
                ' For example, c = 2 in the first row gives the reference "C1".
                Dim Ref As String = ChrW(65 + c) & (r + 1)
                ' Integers become numeric cells, so 210 reaches the wizard as a number. An empty
                ' string writes no cell at all, so that position is blank in the sheet.
                If TypeOf Rows(r)(c) Is Integer Then
                    Sheet.Append("<c r=""" & Ref & """><v>" & Rows(r)(c) & "</v></c>")
                ElseIf Rows(r)(c) <> "" Then
                    ' Escape replaces XML special characters so that the text cannot break the
                    ' sheet's markup.
                    Sheet.Append("<c r=""" & Ref & """ t=""inlineStr""><is><t>" & Security.SecurityElement.Escape(Rows(r)(c)) & "</t></is></c>")
                End If
            Next
            Sheet.Append("</row>")
        Next
        ' Rels holds the start of a relationships part shared by the two .rels entries. Each entry
        ' ends it with its own type suffix and target.
        Const Rels As String = "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/"
        ' The package holds only what a reader needs to reach the cells: content types, the root
        ' relationship, a workbook with the single sheet "Models", that sheet's relationship, and
        ' the sheet data.
        Using oZip As New ZipArchive(File.Create(FileName), ZipArchiveMode.Create)
            For Each Part As String() In {
                ({"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"}),
                ({"_rels/.rels", Rels & "officeDocument"" Target=""xl/workbook.xml""/></Relationships>"}),
                ({"xl/workbook.xml", "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Models"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"}),
                ({"xl/_rels/workbook.xml.rels", Rels & "worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"}),
                ({"xl/worksheets/sheet1.xml", "<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>" & Sheet.ToString() & "</sheetData></worksheet>"})}
                ' Disposing each writer flushes its text into the entry before the next entry is
                ' created.
                Using oWriter As New StreamWriter(oZip.CreateEntry(Part(0)).Open())
                    oWriter.Write(Part(1))
                End Using
            Next
        End Using
        Return FileName
    End Function

    Private Shared Function Find(Of T As Control)(ByVal oForm As Form, ByVal Name As String) As T
        ' Find searches nested containers and takes the first match. A missing name throws rather
        ' than returning Nothing.
        Return CType(oForm.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' Opens the wizard on the workbook's sheet, on the file page.
    ''' </summary>
    Private Function OnFilePage(ByVal FileName As String, Optional ByVal SymbolType As String = Nothing) As ImportfromExcel
        ' The third argument is True only when a symbol type is given, so the wizard's symbol-type
        ' mode follows SymbolType.
        Dim oForm As New ImportfromExcel(1, SymbolType, SymbolType IsNot Nothing, True)
        oForm.Show()
        Find(Of TextBox)(oForm, "TxtFilePath").Text = FileName
        ' The non-public PopulateSheetsList is called by reflection to fill CmbSheets from the
        ' typed path. It must run before a sheet can be selected.
        GetType(ImportfromExcel).GetMethod("PopulateSheetsList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oForm, Nothing)
        Find(Of ComboBox)(oForm, "CmbSheets").SelectedIndex = 0
        Return oForm
    End Function

    ''' <summary>
    ''' Opens the wizard on the workbook and takes it through the file, columns and mapping pages to
    ''' the model grid, with all columns chosen.
    ''' </summary>
    Private Function ToModelGrid(ByVal FileName As String, ByVal HasHeaders As Boolean, ByVal AddNew As Boolean, ByVal ByPartNumber As Boolean, Optional ByVal SymbolType As String = Nothing) As ImportfromExcel
        Dim oForm = OnFilePage(FileName, SymbolType)
        Find(Of CheckBox)(oForm, "chkAddNewModels").Checked = AddNew
        ' Existing models are updated only when no symbol type is given.
        Find(Of CheckBox)(oForm, "chkUpdateExistingModels").Checked = SymbolType Is Nothing
        Find(Of RadioButton)(oForm, "rbtnPartNumber").Checked = ByPartNumber
        Find(Of Button)(oForm, "BtnPanelFileNext").PerformClick()
        Find(Of CheckBox)(oForm, "ChkMyDataHasHeader").Checked = HasHeaders
        ' BtnSelection chooses the used columns before the columns page moves on.
        Find(Of Button)(oForm, "BtnSelection").PerformClick()
        ' Moving past the columns page can show message boxes, so the click is wrapped in
        ' Answering.
        Answering(Sub() Find(Of Button)(oForm, "BtnPanelSelectColumnNext").PerformClick())
        Return oForm
    End Function

    Private Sub ImportAll(ByVal oForm As ImportfromExcel)
        Dim Grid As DataGridView = Find(Of DataGridView)(oForm, "dgvModelList")
        For Each Row As DataGridViewRow In Grid.Rows
            ' Rows the wizard could not type are set to Pump, so every row has a type when all
            ' rows are selected for import.
            If Row.Cells("Component Type").Value = "" Then Row.Cells("Component Type").Value = "Pump"
        Next
        ' Only selected rows are imported, so SelectAll makes the import cover every row.
        Grid.SelectAll()
        Answering(Sub() Find(Of Button)(oForm, "BtnImport").PerformClick())
    End Sub

    Private Function Description(ByVal ModelCode As String) As Object
        Return Query(ComponentFile, "SELECT Description FROM Components WHERE ModelCode='" & ModelCode & "'")
    End Function

    <Fact>
    Public Sub ImportAddsANewModelAndUpdatesAnExistingOne()
        Dim oForm = ToModelGrid(Workbook({"Model Code", "Model Family", "Description", "Manufacturer", "Part Number", "Pressure"},
                                         {"PV-100", "PV", "Pump 100", "Acme", "P100", 210},
                                         {"PV-200", "PV", "Pump 200 new", "Acme", "P200", 250}), True, True, False)
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        ImportAll(oForm)

        Assert.Equal("Pump 100", Description("PV-100"))
        Assert.Equal("Pump 200 new", Description("PV-200"))
        ' PV-100 is the first new model, so it gets ModelCodeID 2 after PV-200's 1. Its Pressure
        ' of 210 is stored as the text "210" under property 6.
        Assert.Equal("210", Query(ComponentFile, "SELECT PropertyValue FROM ComponentProperties WHERE PropertyID=6 AND ModelCodeID=2"))
        ' Only the model added by this import is listed. The updated PV-200 is not.
        Assert.Equal({2}, oForm.NewModelCodeIDArray())
        ' A cell-0 Tag of 1 marks a row as imported, and both the added and the updated rows carry
        ' it.
        Assert.All(Find(Of DataGridView)(oForm, "dgvModelList").Rows.Cast(Of DataGridViewRow), Sub(Row) Assert.Equal(1, Row.Cells(0).Tag))
        oForm.Close()
        ' Closing after a successful import leaves DialogResult set to OK.
        Assert.Equal(DialogResult.OK, oForm.DialogResult)
    End Sub

    <Fact>
    Public Sub AnImportMarksAndHidesTheRowItImportedOnce()
        Dim oForm = ToModelGrid(Workbook({"Model Code", "Model Family", "Description", "Manufacturer"},
                                         {"PV-100", "PV", "Pump 100", "Acme"},
                                         {"PV-300", "PV", "Pump 300", "Acme"}), True, True, False)
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        Dim Grid As DataGridView = Find(Of DataGridView)(oForm, "dgvModelList")
        ' Sorting descending puts PV-300 in row 0, which is the only row selected and typed.
        Grid.Sort(Grid.Columns("ModelCode"), ComponentModel.ListSortDirection.Descending)
        Find(Of CheckBox)(oForm, "ChkRemoveImportedItems").Checked = True
        Grid.Rows(0).Cells("Component Type").Value = "Pump"
        Grid.ClearSelection() : Grid.Rows(0).Selected = True
        ' Import clicked again while the import marks its row.
        Dim Clicked As Boolean = False
        ' The handler clicks Import once more while the first import is still marking its row.
        ' This checks that a re-entrant click does not import again.
        AddHandler Grid.CellValueChanged, Sub()
                                              If Not Clicked Then Clicked = True : Find(Of Button)(oForm, "BtnImport").PerformClick()
                                          End Sub
        ' Answering returns what it read from the boxes it answered. Exactly one entry shows that
        ' only the first click ran an import.
        Assert.Single(Answering(Sub() Find(Of Button)(oForm, "BtnImport").PerformClick()))
        Assert.Equal("PV-300", Grid.Rows(0).Cells("ModelCode").Value)
        ' With ChkRemoveImportedItems checked, the imported PV-300 row is hidden and tagged 1.
        ' PV-100 stays visible with tag 0.
        Assert.Equal({False, True}, {Grid.Rows(0).Visible, Grid.Rows(1).Visible})
        Assert.Equal({1, 0}, {Grid.Rows(0).Cells(0).Tag, Grid.Rows(1).Cells(0).Tag})
        oForm.Close()
    End Sub

    <Fact>
    Public Sub ASheetThatCannotBeReadLeavesTheFilePageWorking()
        ' One used cell: the range's value is that cell, not an array.
        Dim oForm = OnFilePage(Workbook({"Model Code"}))
        ' Next shows one message for the unreadable sheet. Cancel is still enabled afterwards, so
        ' the page stays usable.
        Assert.Single(Answering(Sub() Find(Of Button)(oForm, "BtnPanelFileNext").PerformClick()))
        Assert.True(Find(Of Button)(oForm, "BtnPanelFileCancel").Enabled)
        oForm.Close()
    End Sub

    <Fact>
    Public Sub WronglyTypedValuesAreLoggedAndLeftOut()
        Dim oForm = ToModelGrid(Workbook({"Model Code", "Model Family", "Description", "Manufacturer", "Pressure", "Sealed", "Price"},
                                         {"PV-100", "PV", "Pump 100", "Acme", "high", "maybe", "cheap"},
                                         {"PV-101", "PV", "Pump 101", "Acme", "", "Yes", "12.5"}), True, True, False)
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        ' The error log is read from the last text Answering captured while the log was shown.
        Dim Log As String = Answering(Sub() oForm.BtnErrorLog.PerformClick()).Last()
        Assert.Contains("Pressure of PV-100 is invalid. The value should be numeric.", Log)
        Assert.Contains("Sealed of PV-100 is invalid. The value should be Yes or No.", Log)
        Assert.Contains("Price of PV-100 is invalid. The value should be a currency (numeric).", Log)
        ' PV-101's blank Pressure, "Yes" and "12.5" pass the checks, so PV-101 has no entries in
        ' the log.
        Assert.DoesNotContain("PV-101 is invalid", Log)
        ' A value that fails its type check is left out of the grid, so PV-100's Pressure cell is
        ' empty.
        Assert.Equal("", Find(Of DataGridView)(oForm, "dgvModelList").Rows(0).Cells("Pressure").Value)
        oForm.Close()
    End Sub

    <Fact>
    Public Sub ExistingModelsAreFoundByModelCodeOrByPartNumber()
        Dim FileName As String = Workbook({"Model Code", "Model Family", "Description", "Manufacturer", "Part Number"},
                                          {"PV-999", "PV", "Pump 999", "Acme", "P200"})
        Dim oForm = ToModelGrid(FileName, True, True, False)
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        ' PV-999 is searched by model code and not found. It therefore gets no component type,
        ' even though its part number P200 belongs to PV-200.
        Assert.Equal("", Find(Of DataGridView)(oForm, "dgvModelList").Rows(0).Cells("Component Type").Value)
        oForm.Close()

        ' By part number, and updating only, with no model code column: P200 is PV-200.
        oForm = ToModelGrid(Workbook({"Part Number", "Description"}, {"P200", "Pump 200 by part"}), True, False, True)
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        ' Searching by part number matches P200 to the existing PV-200, so the row takes that
        ' model's type, Pump.
        Assert.Equal("Pump", Find(Of DataGridView)(oForm, "dgvModelList").Rows(0).Cells("Component Type").Value)
        ImportAll(oForm)
        Assert.Equal("Pump 200 by part", Description("PV-200"))
        oForm.Close()
    End Sub

    <Fact>
    Public Sub TheSavedMappingIsReadBack()
        Dim FileName As String = Workbook({"Type", "Code", "Model Family", "Description", "Manufacturer"},
                                          {"Pump", "PV-100", "PV", "Pump 100", "Acme"})
        Dim oForm = ToModelGrid(FileName, True, True, False)
        Dim Mapping As DataGridView = Find(Of DataGridView)(oForm, "DataGridViewMapProp")
        ' Mapping row 1 is the workbook's second column, "Code". It is assigned Model Code through
        ' the properties dialog that the third argument of Answering drives.
        Mapping.CurrentCell = Mapping.Rows(1).Cells(0)
        ' PerformClick raises Click only on an enabled button, so the button is enabled first.
        Find(Of Button)(oForm, "BtnAssignPropr").Enabled = True
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropr").PerformClick(), ,
                  Sub(oProperties)
                      Find(Of ComboBox)(oProperties, "ComboBox1").SelectedItem = "Model Code"
                      Find(Of Button)(oProperties, "BtnOK").PerformClick()
                  End Sub)
        Find(Of CheckBox)(oForm, "ChkDataContainsCompType").Checked = True
        ' The Tag gives the column index (0, "Type") that the component type is read from. The
        ' Text is the header that is saved with the mapping.
        Find(Of TextBox)(oForm, "TxtCompType").Tag = 0 : Find(Of TextBox)(oForm, "TxtCompType").Text = "Type"
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        Assert.Equal("Pump", Find(Of DataGridView)(oForm, "dgvModelList").Rows(0).Cells("Component Type").Value)
        oForm.Close()

        ' A second run on the same workbook must show the mapping saved by the first run: Code as
        ' Model Code and Type as the component type column.
        oForm = ToModelGrid(FileName, True, True, False)
        Mapping = Find(Of DataGridView)(oForm, "DataGridViewMapProp")
        Assert.Equal("Model Code", Mapping.Rows(1).Cells(1).Value)
        Assert.Equal("Type", Find(Of TextBox)(oForm, "TxtCompType").Text)
        oForm.Close()
    End Sub

    <Fact>
    Public Sub AnImportForASymbolKeepsOnlyModelsOfItsComponentType()
        Dim oForm = ToModelGrid(Workbook({"Type", "Model Code", "Model Family", "Description", "Manufacturer"},
                                         {"Valve", "PV-101", "PV", "Valve 101", "Acme"},
                                         {"Pump", "PV-100", "PV", "Pump 100", "Acme"},
                                         {"", "PV-102", "PV", "Pump 102", "Acme"},
                                         {"Pump", "PV-103", "PV", "Pump 103", "Acme"}), True, True, False, "Pump")
        Find(Of CheckBox)(oForm, "ChkDataContainsCompType").Checked = True
        Find(Of TextBox)(oForm, "TxtCompType").Tag = 0 : Find(Of TextBox)(oForm, "TxtCompType").Text = "Type"
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        Dim Grid As DataGridView = Find(Of DataGridView)(oForm, "dgvModelList")
        ' Only Pump rows are kept for a Pump symbol import. Both the Valve row and the row with a
        ' blank type are dropped, and the rest keep their sheet order.
        Assert.Equal(2, Grid.Rows.Count)
        Assert.Equal("PV-100", Grid.Rows(0).Cells("ModelCode").Value)
        Assert.Equal("PV-103", Grid.Rows(1).Cells("ModelCode").Value)
        oForm.Close()
    End Sub

    <Fact>
    Public Sub WithoutHeadersEachPropertyComesFromItsOwnColumn()
        Dim oForm = ToModelGrid(Workbook({"PV-100", "PV", "Pump 100", "Acme", 210}), False, True, False)
        Dim Mapping As DataGridView = Find(Of DataGridView)(oForm, "DataGridViewMapProp")
        For Each Row As DataGridViewRow In Mapping.Rows
            ' Without headers, mapping row i stands for sheet column i. Its Tag holds the internal
            ' name that GetPropertyInternalName returns for the display name.
            Dim DisplayName As String = {"Model Code", "Model Family", "Description", "Manufacturer", "Flow"}(Row.Index)
            Row.Cells(1).Value = DisplayName : Row.Cells(1).Tag = New HyDrawDataManger.ComponentData(DataPath, Nothing).GetPropertyInternalName(DisplayName)
        Next
        ' Flow, which this library lacks (a mapping saved with another library), fails the grid's fill.
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        ' Filling the grid fails on the unknown property Flow. The lower panel stays collapsed, so
        ' the wizard does not move to the model grid.
        Assert.True(Find(Of SplitContainer)(oForm, "SplitContainerDown").Panel2Collapsed)
        ' Remapping the fifth column to Pressure, which this library has, lets the same Next
        ' succeed. The numeric 210 then shows in the grid as "210".
        Mapping.Rows(4).Cells(1).Value = "Pressure" : Mapping.Rows(4).Cells(1).Tag = "Pressure"
        Answering(Sub() Find(Of Button)(oForm, "BtnAssignPropNext").PerformClick())
        Assert.Equal("Pump 100", Find(Of DataGridView)(oForm, "dgvModelList").Rows(0).Cells("Description").Value)
        Assert.Equal("210", Find(Of DataGridView)(oForm, "dgvModelList").Rows(0).Cells("Pressure").Value)
        oForm.Close()
    End Sub
End Class
