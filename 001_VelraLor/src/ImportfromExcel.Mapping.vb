' Lets the user pair spreadsheet columns with library model properties, check imported cell values
' against each property's type, and report the import results. ChkMyDataHasHeader_CheckedChanged
' fills the column checklist with header texts or column-letter labels. ReadProperties turns the
' checked columns into rows of DataGridViewMapProp and pre-fills each row from the mapping last
' saved to ImportModelDataProperty.xml, or from a matching property display name. SaveProperties
' checks the grid and writes it back to that file through propertySetings. Values that fail the
' type checks are added to InvalidDatatypeInExcelSheet, which PopulateLog writes out with the
' other result collections.
Imports System.Xml.Serialization
Imports System.IO
Imports HyDrawDataManger
Imports HyDrawSystem
Imports HyDrawLibraryManager_Utility
Imports VestLocalization

Partial Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks if the current value in the specified column is of correct datatype
    ''' </summary>
    ''' <returns>True if the value is empty or of correct datatype, False in other cases</returns>
    ''' <remarks></remarks>
    Private Function ValidateDataAndPropDataType(ByVal ModelCode As String, ByVal ColumnName As String, ByVal Value As String) As Boolean
        ' A blank or whitespace-only cell passes every check, so an empty value never adds an
        ' entry to the invalid-value list.
        If Value.Trim = String.Empty Then Return True
        ' The three type tests below all use the property's internal name, not the spreadsheet
        ' column label passed in.
        Dim PropInternalName As String = mvarComponentData.GetPropertyInternalName(ColumnName)

        ' The checks run in order, and the first failing one adds its message and returns False,
        ' so each call records at most one message per value.
        If mvarComponentData.IsNumericProperty(mvarGenData, PropInternalName) Then
            If Not IsNumeric(Value) Then
                InvalidDatatypeInExcelSheet.Add(ColumnName + " " + resManager.GetString("Of") + " " + ModelCode + " " + resManager.GetString("IsInvalidTheValueShouldBeNumeric"))
                Return False
            End If
        End If
        If mvarComponentData.IsYesNoProperty(mvarGenData, PropInternalName) Then
            ' The comparison is case-insensitive because the value is upper-cased, so "yes" and
            ' "No" pass while "Y" or "1" fail.
            If Value.ToUpper <> "YES" And Value.ToUpper <> "NO" Then
                InvalidDatatypeInExcelSheet.Add(ColumnName + " " + resManager.GetString("Of") + " " + ModelCode + " " + resManager.GetString("IsInvalidTheValueShouldBeYesNo"))
                Return False
            End If
        End If
        If mvarComponentData.IsPropertyCurencyType(mvarGenData, PropInternalName) Then
            ' FormatCurrency is called only as a test: the formatted result is discarded, and only
            ' whether it throws decides the outcome.
            Try
                FormatCurrency(Value)
            Catch ex As Exception
                ' Messages collected here are written out later by PopulateLog under the
                ' invalid-values heading.
                InvalidDatatypeInExcelSheet.Add(ColumnName + " " + resManager.GetString("Of") + " " + ModelCode + " " + resManager.GetString("IsInvalidTheValueShouldBeCurrencyNumeric"))
                Return False
            End Try
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns index of the column specified in HyDraw library
    ''' </summary>
    ''' <param name="InternalName">Internal name of the column whose index need to be found</param>
    ''' <returns>Index of the column in HyDraw library that matches with the speciffied name</returns>
    ''' <remarks></remarks>
    Private Function FindColumnIndex(ByVal InternalName As String) As Integer
        Dim i As Integer
        For i = 0 To dgvModelList.Columns.Count - 1
            ' Grid columns tagged STATUS or COMPONENTTYPE are never matched. The other tags are
            ' compared ignoring case and surrounding spaces.
            If dgvModelList.Columns(i).Tag.ToString.ToUpper <> "STATUS" And dgvModelList.Columns(i).Tag.ToString.ToUpper <> "COMPONENTTYPE" Then
                ' The result is the grid index minus 2: a match at grid column 5 returns 3. When
                ' nothing matches, the loop ends without a Return, so the function yields 0.
                If dgvModelList.Columns(i).Tag.ToString.ToUpper.Trim = InternalName.ToUpper.Trim Then Return dgvModelList.Columns(i).Index - 2
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns excel column name which is related to the passed hydraw property
    ''' </summary>
    ''' <param name="HyDrawPropertyName">Hydraw property for which corresponding Column Name is to be found</param>
    ''' <returns>Excel column name that matches the passed hydraw proprty name</returns>
    ''' <remarks></remarks>
    Private Function FindColumnNameFromExcel(ByVal HyDrawPropertyName As String) As String
        Dim i As Integer
        For i = 0 To DataGridViewMapProp.Rows.Count - 1
            ' Cell 1 holds the property display name chosen for the row, and cell 0 holds the
            ' spreadsheet column label. When no row matches, the function ends without a Return
            ' and gives Nothing.
            If DataGridViewMapProp.Rows(i).Cells.Item(1).Value.ToString.Trim.ToUpper = HyDrawPropertyName.Trim.ToUpper Then
                Return DataGridViewMapProp.Rows(i).Cells.Item(0).Value
            End If
        Next
    End Function

    ''' <summary>
    ''' Return column index of in excel sheet for the passed excel column name
    ''' </summary>
    ''' <param name="ExcelColumnName">Excel Column name for which column index is to be found</param>
    ''' <returns>Column index of the passed column name</returns>
    ''' <remarks></remarks>
    Private Function FindColumnIndexFromExcel(ByVal ExcelColumnName As String) As Integer
        Dim i As Integer
        For i = 0 To oExcelTable.Columns.Count - 1
            ' The column list holds one label per table column, in the same order: the header text
            ' or the "Column X" label. When nothing matches, the function returns 0.
            If ChkListBoxSelectColumn.Items(i).ToString.ToUpper.Trim = ExcelColumnName.ToUpper.Trim Then
                Return i
            End If
        Next
    End Function
    ''' <summary>
    ''' Return column letter for corresponding number
    ''' </summary>
    ''' <param name="vNumber">Column Number</param>
    ''' <returns>String containing column letter</returns>
    ''' <remarks></remarks>
    Public Function ColumnNameFromIndex(ByVal vNumber) As String
        ' Numbers below 1 give an empty string; larger numbers are split into a high and low
        ' base-26 digit.
        If vNumber < 1 Then Return String.Empty
        Dim s_ColumnName As String = String.Empty
        Dim i_high As Integer, i_low As Integer

        ' Worked examples: 5 gives high 0, so "E"; 28 gives high 1 and low 2, so "AB"; 26 gives
        ' high 1 and low 0, so "Z"; 52 gives high 2 and low 0, so "AZ".
        i_high = Math.DivRem(CInt(vNumber), 26, i_low)

        If i_high > 0 Then
            ' A zero remainder means the last letter is Z, so the leading letter is one less than
            ' the quotient: 702 gives high 27 and low 0, so "ZZ".
            If i_low = 0 Then
                If i_high > 1 Then
                    s_ColumnName = Chr(64 + i_high - 1) & "Z"
                Else
                    s_ColumnName = "Z"
                End If
            Else
                s_ColumnName = Chr(64 + i_high) & Chr(64 + i_low)
            End If
        Else
            s_ColumnName = Chr(64 + vNumber)
        End If

        Return s_ColumnName
    End Function

    Private Sub ChkCompType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDataContainsCompType.CheckedChanged
        ' Unchecking clears the component type and shows every mapping row again, because
        ' ShowHideGridViewRow un-hides the tagged row when the box is unchecked.
        If ChkDataContainsCompType.Checked = False Then
            TxtCompType.Text = String.Empty
            ShowHideGridViewRow(TxtCompType.Tag)
        Else
            ' When the box is checked, the row is hidden only if a component type column has
            ' already been chosen. TxtCompType.Tag holds that column's row index, set in
            ' ReadProperties.
            If TxtCompType.Text <> String.Empty Then
                ShowHideGridViewRow(TxtCompType.Tag)
            End If
        End If
        BtnComp.Enabled = ChkDataContainsCompType.Checked
    End Sub

    ''' <summary>
    ''' Made DataGridview's visible false for a row where row no is passed
    ''' </summary>
    ''' <param name="RowNo">Index of the row in DataGridview whose visibility is to be changed</param>
    ''' <remarks></remarks>
    Private Sub ShowHideGridViewRow(ByVal RowNo As Integer)
        Dim i As Integer
        For i = 0 To DataGridViewMapProp.Rows.Count - 1
            ' Only the row at RowNo can be hidden, and only while the component-type box is
            ' checked. Every other row is always made visible, which undoes any earlier hiding.
            If i = RowNo Then
                If ChkDataContainsCompType.Checked Then
                    DataGridViewMapProp.Rows(i).Visible = False
                Else
                    DataGridViewMapProp.Rows(i).Visible = True
                End If
            Else
                DataGridViewMapProp.Rows(i).Visible = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Map the propertieds of vaule in HyDraw and in Excel sheet
    ''' </summary>
    ''' <returns>True if proeprties are saved successfuly, False if mandatory HyDraw Peoperty is not mapped to any Excel Property</returns>
    ''' <remarks></remarks>
    Private Function SaveProperties() As Boolean
        Dim IsModelCodeImported, IsModelFamilyImported, IsDescriptionImported, IsManufacturerImported, IspartnumberImported As Boolean
        IsModelCodeImported = False
        IsModelFamilyImported = False
        IsDescriptionImported = False
        IsManufacturerImported = False
        IspartnumberImported = False

        Dim oColumns() As Columns
        ' The array has one slot per grid row, so hidden rows, such as the component-type column,
        ' leave Nothing at their index instead of shifting later entries down.
        ReDim Preserve oColumns(DataGridViewMapProp.Rows.Count - 1)
        Dim i As Integer
        For i = 0 To DataGridViewMapProp.Rows.Count - 1
            ' Only visible rows need a mapping, and every visible row must name a property; the
            ' first unmapped row stops the save with a message.
            If DataGridViewMapProp.Rows(i).Visible Then
                Dim oColumn As New Columns
                oColumn.ColumnName = DataGridViewMapProp.Rows(i).Cells(0).Value
                oColumn.ColumnInternalName = DataGridViewMapProp.Rows(i).Cells(0).Tag
                If DataGridViewMapProp.Rows(i).Cells(1).Value <> String.Empty Then
                    oColumn.HyDrawPropertyName = DataGridViewMapProp.Rows(i).Cells(1).Value
                Else
                    MsgBox(resManager.GetString("EquivalentPropertyNotAssignedFor") & " " & DataGridViewMapProp.Rows(i).Cells(0).Value & ".", MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                End If
                ' The entry is stored before the duplicate check, but a failed check returns
                ' before anything is written, so the partial array is discarded.
                oColumns(i) = oColumn
                If IsPropertyAlreadyUsed(i) Then
                    MsgBox(DataGridViewMapProp.Rows(i).Cells(1).Value & " " & resManager.GetString("IsUsedForMultipleColumns"), MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                End If
                ' The required-property flags come from the internal name in cell 1's Tag, set in
                ' ReadProperties, not from the display text.
                Dim currentPropInternalName As String = DataGridViewMapProp.Rows(i).Cells(1).Tag
                If currentPropInternalName.Trim.ToUpper = "MODELCODE" Then IsModelCodeImported = True
                If currentPropInternalName.Trim.ToUpper = "BASEMODEL" Then IsModelFamilyImported = True
                If currentPropInternalName.Trim.ToUpper = "DESCRIPTION" Then IsDescriptionImported = True
                If currentPropInternalName.Trim.ToUpper = "MANUFACTURER" Then IsManufacturerImported = True
                If currentPropInternalName.Trim.ToUpper = "PARTNUMBER" Then IspartnumberImported = True
            End If
        Next
        Dim MissingData As String
        MissingData = String.Empty
        ' Adding new models needs all the required properties checked by
        ' ValidateForRequiredProperties. Updating existing models needs only the key used to find
        ' them: the model code or the part number, depending on FindExistingModelsUsingModelCode.
        If chkAddNewModels.Checked Then
            If ValidateForRequiredProperties(IsModelCodeImported, IsModelFamilyImported, IsDescriptionImported, IsManufacturerImported, IspartnumberImported, MissingData) Then

            Else
                MsgBox(MissingData + " " + resManager.GetString("MustBeThereInTheDataToImportNewModels"), MsgBoxStyle.OkOnly, MsgCaption)
                Return False
            End If
        Else
            If FindExistingModelsUsingModelCode Then
                If IsModelCodeImported Then

                Else
                    MsgBox(resManager.GetString("ModelCodeMustBeThereInTheDataToUpdateExistingModels"), MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                End If
            Else
                If IspartnumberImported Then

                Else
                    MsgBox(resManager.GetString("PartNumberMustBeThereInTheDataToUpdateExistingModels"), MsgBoxStyle.OkOnly, MsgCaption)
                    Return False
                End If
            End If
        End If
        ' A fresh PropertySettings replaces the loaded one, so the saved file holds exactly the
        ' current grid's mapping and component type.
        propertySetings = New PropertySettings
        propertySetings.ComponentType = TxtCompType.Text.Trim
        propertySetings.propertyFormats.Columns = oColumns
        ' The mapping is written to disk only after every check has passed; any failed check
        ' returns False with nothing saved.
        WriteProperties()
        Return True
    End Function
    ''' <summary>
    ''' Checks if any property is used for multiple columns in the Excel Sheet
    ''' </summary>
    ''' <returns>True if any Hydraw Property is used for more than one column in the excel sheet, False in other cases</returns>
    ''' <remarks></remarks>
    Private Function IsPropertyAlreadyUsed(ByVal Index As Integer) As Boolean
        ' Each row is compared only with the rows above it, so the first duplicate is reported at
        ' its second occurrence. The first row can never be a duplicate.
        If Index = 0 Then Return False
        Dim CurrentHydrawPropName As String = DataGridViewMapProp.Rows(Index).Cells(1).Value
        Dim i As Integer
        For i = 0 To Index - 1
            ' The comparison is on the display name in cell 1, as text equality.
            If DataGridViewMapProp.Rows(i).Cells(1).Value = CurrentHydrawPropName Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Validates If the property is mapped for the Mandatory HyDraw Property in DataGridView DataGridViewMapProp
    ''' </summary>
    ''' <param name="MissingDataNames">Parameter is says us what all properties are missing, used for throwing messages</param>
    ''' <returns>True If the propery is there in the datasheet False in other cases</returns>
    ''' <remarks></remarks>
    Private Function ValidateForRequiredProperties(ByVal IsModelCode As Boolean, ByVal IsModelFamily As Boolean, ByVal IsDescription As Boolean, ByVal IsManufacturer As Boolean, ByVal IsPartnumber As Boolean, ByRef MissingDataNames As String) As Boolean
        ' Two strings are built together: MissingDataNames, a comma-joined list using the "C…"
        ' resources, and s, which joins the earlier list to the newest missing item with the
        ' "And…" resource.
        MissingDataNames = String.Empty
        Dim s As String = String.Empty
        If IsModelCode = False Then
            MissingDataNames = resManager.GetString("ModelCode")
            s = MissingDataNames
        End If
        If IsModelFamily = False Then
            If MissingDataNames = String.Empty Then
                MissingDataNames = resManager.GetString("ModelFamily")
                s = MissingDataNames
            Else
                ' Example with model code, family and description all missing: after the family, s
                ' is the model-code text plus AndModelFamily. After the description, s becomes the
                ' comma list of the first two plus AndDescription.
                s = MissingDataNames + " " + resManager.GetString("AndModelFamily")
                MissingDataNames = MissingDataNames & "," & resManager.GetString("CModelFamily")
            End If
        End If
        If IsDescription = False Then
            If MissingDataNames = String.Empty Then
                MissingDataNames = resManager.GetString("Description")
                s = MissingDataNames
            Else
                s = MissingDataNames + " " + resManager.GetString("AndDescription")
                MissingDataNames = MissingDataNames & "," & resManager.GetString("CDescription")
            End If
        End If
        If IsManufacturer = False Then
            If MissingDataNames = String.Empty Then
                MissingDataNames = resManager.GetString("Manufacturer")
                s = MissingDataNames
            Else
                s = MissingDataNames + " " + resManager.GetString("AndManufacturer")
                MissingDataNames = MissingDataNames & "," & resManager.GetString("CManufacturer")
            End If
        End If
        ' Part number is required for new models only when models are matched by part number
        ' rather than by model code.
        If FindExistingModelsUsingModelCode = False Then
            If IsPartnumber = False Then
                If MissingDataNames = String.Empty Then
                    MissingDataNames = resManager.GetString("PartNumber")
                    s = MissingDataNames
                Else
                    s = MissingDataNames + " " + resManager.GetString("AndPartNumber")
                    MissingDataNames = MissingDataNames & "," & resManager.GetString("CPartNumber")
                End If
            End If
        End If
        ' The caller receives the "And" phrasing in s; the comma list is used only to build it.
        MissingDataNames = s
        ' The result is True only when no required property was found missing.
        If MissingDataNames = String.Empty Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Reads the properties that are already saved
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadProperties()
        ' The saved settings are loaded first because both lookup functions below read
        ' propertySetings while the rows are filled.
        propertySetings = ReadFromXMLFile()
        DataGridViewMapProp.Rows.Clear()
        ' ReDim with an upper bound of the checked count gives one more slot than there are
        ' checked items.
        ReDim Preserve ColumnsSelectedToImport(ChkListBoxSelectColumn.CheckedItems.Count)
        Dim i As Integer
        ' Rows are added in the order of the checked items, so row i, ColumnsSelectedToImport(i)
        ' and CheckedItems(i) always refer to the same column.
        For i = 0 To ChkListBoxSelectColumn.CheckedIndices.Count - 1
            DataGridViewMapProp.Rows.Add()
            DataGridViewMapProp.Rows(i).Cells(0).Value = ChkListBoxSelectColumn.CheckedItems(i).ToString.Trim
            ColumnsSelectedToImport(i) = ChkListBoxSelectColumn.CheckedItems(i).ToString.Trim
            DataGridViewMapProp.Rows(i).Cells(1).Value = GetEquivalentHyDrawProp(ChkListBoxSelectColumn.CheckedItems(i).ToString.Trim)
            ' The row Tag keeps the column's position in the full checklist. Per the note in
            ' FindColumnIndexFromExcel, that is also its index in the data table.
            DataGridViewMapProp.Rows(i).Tag = ChkListBoxSelectColumn.CheckedIndices(i)
            ' Cell 1's text and Tag come from two lookups that follow the same rules, so the
            ' display name and internal name describe the same property.
            DataGridViewMapProp.Rows(i).Cells(1).Tag = GetEquivalentHyDrawPropIntertnalName(ChkListBoxSelectColumn.CheckedItems(i).ToString.Trim)
        Next
        ' Because rows follow the order of ColumnsSelectedToImport, this index is also the grid
        ' row that ShowHideGridViewRow hides for the component type.
        Dim ComponentTypeIndex As Integer = Array.IndexOf(ColumnsSelectedToImport, propertySetings.ComponentType)
        ' A match restores the saved component type; without one the text box is cleared.
        If ComponentTypeIndex >= 0 Then
            TxtCompType.Tag = ComponentTypeIndex
            TxtCompType.Text = propertySetings.ComponentType
        Else
            TxtCompType.Text = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Gets the HydrawPropertyInternalName for the specified ColumnName
    ''' </summary>
    ''' <param name="ColumnName">Column Name for which HyDraw Property Internal name to be found</param>
    ''' <returns>String containing hydraw internal name, if no mapping found sends empty string</returns>
    ''' <remarks></remarks>
    Private Function GetEquivalentHyDrawPropIntertnalName(ByVal ColumnName As String) As String
        Dim i As Integer
        ' A saved mapping takes priority: the first saved column with the same label and a
        ' non-empty property wins, and its display name is turned into an internal name.
        For i = 0 To propertySetings.propertyFormats.Count - 1
            If propertySetings.propertyFormats.Columns(i).ColumnName = ColumnName Then
                If propertySetings.propertyFormats.Columns(i).HyDrawPropertyName <> "" Then
                    Return mvarComponentData.GetPropertyInternalName(propertySetings.propertyFormats.Columns(i).HyDrawPropertyName)
                End If
            End If
        Next
        ' Without a saved mapping, a column whose label is itself a model property display name
        ' maps to that property. Otherwise the result is empty and the row is left unmapped.
        If mvarComponentData.IsModelPropertyDisplayNameExists(ColumnName) Then
            Return mvarComponentData.GetPropertyInternalName(ColumnName)
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Gets the HyDrawProperty for the specified ColumnName
    ''' </summary>
    ''' <param name="ColumnName">Name of Column for which HyDraw Property is to found</param>
    ''' <returns>String containing hydraw peoperty, if no mapping found the sends empty string</returns>
    ''' <remarks></remarks>
    Private Function GetEquivalentHyDrawProp(ByVal ColumnName As String) As String
        Dim i As Integer
        For i = 0 To propertySetings.propertyFormats.Count - 1
            ' Saved labels come from cell 0 in SaveProperties, which is the checklist text, so a
            ' column is found again only if its label is unchanged.
            If propertySetings.propertyFormats.Columns(i).ColumnName = ColumnName Then
                If propertySetings.propertyFormats.Columns(i).HyDrawPropertyName <> "" Then
                    Return propertySetings.propertyFormats.Columns(i).HyDrawPropertyName.Trim
                End If
            End If
        Next
        If mvarComponentData.IsModelPropertyDisplayNameExists(ColumnName) Then
            ' The fallback returns the column label itself as the display name, which matches what
            ' GetEquivalentHyDrawPropIntertnalName resolves for the same label.
            Return ColumnName
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Populates the ErrorLog and show to view to the user
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateLog()
        ' The log is rebuilt from scratch each time, with sections always in the same order: new
        ' models, existing models, then warnings and results.
        ErrorLog.ClearLog()
        Dim i, j, k, l, n, m, r As Integer

        ErrorLog.WriteErrorLog(resManager.GetString("NewModelsInTheExcelSheet"))
        ' The collections are read from index 1 to Count. The new and existing sections always
        ' appear, showing the None text when empty.
        If NewModelsInExcelSheet.Count > 0 Then
            For i = 1 To NewModelsInExcelSheet.Count
                ErrorLog.WriteErrorLog(NewModelsInExcelSheet.Item(i))
            Next
        Else
            ErrorLog.WriteErrorLog(resManager.GetString("None"))
        End If

        ErrorLog.WriteErrorLog(String.Empty)

        ErrorLog.WriteErrorLog(resManager.GetString("ModelsInTheExcelSheetExistingInTheHydrawLibrary"))
        If ExistingModelsInExcelSheet.Count > 0 Then
            For j = 1 To ExistingModelsInExcelSheet.Count
                ErrorLog.WriteErrorLog(ExistingModelsInExcelSheet.Item(j))
            Next
        Else
            ErrorLog.WriteErrorLog(resManager.GetString("None"))
        End If
        ' The message names the model code or the part number to match the key that
        ' FindExistingModelsUsingModelCode selects.
        If MissingModelCodeRows > 0 Then
            If FindExistingModelsUsingModelCode Then
                ErrorLog.WriteErrorLog(resManager.GetString("OneOrMoreRowsWithoutModelCodeExistInTheSelectedExcelSheetItemsWithoutModelCodeCannotBeImported"))
            Else
                ErrorLog.WriteErrorLog(resManager.GetString("OneOrMoreRowsWithoutPartNumberExistInTheSelectedExcelSheetItemsWithoutPartNumberCannotBeImported"))
            End If
        End If
        If MissingCoponentTypesInExcelSheet.Count > 0 Then

            ErrorLog.WriteErrorLog(String.Empty)
            ' A single missing component type gets the singular heading; two or more get the
            ' plural one.
            If MissingCoponentTypesInExcelSheet.Count = 1 Then
                ErrorLog.WriteErrorLog(resManager.GetString("FollowingComponentTypeDoesnTExistInTheHydrawLibrary"))
            Else
                ErrorLog.WriteErrorLog(resManager.GetString("FollowingComponentTypesDonTExistInTheHydrawLibrary"))
            End If
            For k = 1 To MissingCoponentTypesInExcelSheet.Count
                ErrorLog.WriteErrorLog(MissingCoponentTypesInExcelSheet.Item(k))
            Next
        End If
        If InvalidDatatypeInExcelSheet.Count > 0 Then
            ErrorLog.WriteErrorLog(String.Empty)
            ErrorLog.WriteErrorLog(resManager.GetString("InvalidPropertyValuesInTheExcelSheet"))
            For l = 1 To InvalidDatatypeInExcelSheet.Count
                ErrorLog.WriteErrorLog(InvalidDatatypeInExcelSheet.Item(l))
            Next
        End If

        If NewModelsAdded.Count > 0 Then
            ErrorLog.WriteErrorLog(String.Empty)
            ErrorLog.WriteErrorLog(resManager.GetString("ModelsImportedIntoTheHydrawLibraryNewItemsAdded"))
            ' Added and updated models are written from the last entry to the first, so the most
            ' recent appears at the top of each section.
            For r = NewModelsAdded.Count To 1 Step -1
                ErrorLog.WriteErrorLog(NewModelsAdded.Item(r))
            Next
        End If
        If ModelsUpdated.Count > 0 Then
            ErrorLog.WriteErrorLog(String.Empty)
            ErrorLog.WriteErrorLog(resManager.GetString("ModelsImportedIntoTheHydrawLibraryItemsUpdated"))
            For n = ModelsUpdated.Count To 1 Step -1
                ErrorLog.WriteErrorLog(ModelsUpdated.Item(n))
            Next
        End If

        If ModelsLinkedToDiffrentPartNumber.Count > 0 Then
            ErrorLog.WriteErrorLog(String.Empty)
            ErrorLog.WriteErrorLog(resManager.GetString("FollowingItemsCannotBeAddedOrUpdatedBecauseTheyWouldCreateDuplicateModelCodes"))
            For m = 1 To ModelsLinkedToDiffrentPartNumber.Count
                ErrorLog.WriteErrorLog(ModelsLinkedToDiffrentPartNumber.Item(m))
            Next
        End If

    End Sub

    Private Sub ChkMyDataHasHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMyDataHasHeader.CheckedChanged
        ' The button is reset to its Select All state here, so the check just below always sets
        ' iCheckStaus to False and every rebuilt item starts unchecked.
        BtnSelection.Text = resManager.GetString("SelectAll")
        BtnSelection.Tag = 1
        Try
            If strArrayColumnHeaders IsNot Nothing Or strArrayColumnHeaders.Length > 0 Then
                Dim i As Integer
                Dim j As Integer
                Dim str As String
                ChkListBoxSelectColumn.Items.Clear()
                Dim iCheckStaus As Boolean
                iCheckStaus = True
                If BtnSelection.Text = resManager.GetString("SelectAll") Then
                    iCheckStaus = False
                End If
                If ChkMyDataHasHeader.Checked = True Then
                    ' A header that is Nothing or blank is replaced by a label built from the
                    ' column letter. UsedRangeColStartIndex shifts the letter so it matches the
                    ' column's real position in the sheet.
                    For i = 0 To strArrayColumnHeaders.Length - 1
                        str = strArrayColumnHeaders(i)
                        If str Is Nothing Then
                            str = resManager.GetString("BColumn") + " " + ColumnNameFromIndex(i + 1 + UsedRangeColStartIndex) & ")"
                        ElseIf str.Trim = String.Empty Then
                            str = resManager.GetString("BColumn") + " " + ColumnNameFromIndex(i + 1 + UsedRangeColStartIndex) & ")"
                        End If
                        ChkListBoxSelectColumn.Items.Add(str, iCheckStaus)
                    Next
                Else
                    For j = 0 To strArrayColumnHeaders.Length - 1
                        ' Without headers, each column gets a label built from its letter. The
                        ' item count still follows strArrayColumnHeaders, so the list keeps one
                        ' item per data column.
                        ChkListBoxSelectColumn.Items.Add(resManager.GetString("Column") + " " + ColumnNameFromIndex(j + 1 + UsedRangeColStartIndex), iCheckStaus)
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub WriteProperties()
        Dim util As New CUtility

        ' The file name and folder are the same ones ReadFromXMLFile uses, so the next
        ' ReadProperties call gets back exactly what was saved here.
        Dim FilePath As String = util.LocalSettingsPath & "\ImportModelDataProperty.xml"

        ' Serialize the settings to XML
        Dim serializer As New XmlSerializer(GetType(PropertySettings))
        ' StreamWriter opened on a path replaces any existing file, so only the latest mapping is
        ' kept.
        Dim writer As New StreamWriter(FilePath)
        serializer.Serialize(writer, propertySetings)
        writer.Close()

        serializer = Nothing
        writer = Nothing
        util = Nothing
    End Sub

    Private Function ReadFromXMLFile() As PropertySettings
        Dim strXMLFiletoBeRead As String
        Dim oPropertySetting As PropertySettings = Nothing

        Dim oUtility As New CUtility

        strXMLFiletoBeRead = oUtility.LocalSettingsPath & "\ImportModelDataProperty.xml"

        ' A missing file gives an empty PropertySettings, so ReadProperties falls back to matching
        ' columns by property display name.
        If File.Exists(strXMLFiletoBeRead) = False Then
            oPropertySetting = New PropertySettings
            Return oPropertySetting
        End If

        Dim deserializer As New XmlSerializer(GetType(PropertySettings))
        Dim reader As New StreamReader(strXMLFiletoBeRead)

        Try
            ' A file that exists but cannot be deserialized also gives an empty PropertySettings,
            ' not an exception.
            oPropertySetting = CType(deserializer.Deserialize(reader), PropertySettings)
        Catch ex As Exception
            oPropertySetting = New PropertySettings
        End Try

        reader.Close()

        deserializer = Nothing
        reader = Nothing
        oUtility = Nothing
        Return oPropertySetting
    End Function
End Class
