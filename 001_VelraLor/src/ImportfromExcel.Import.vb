' Imports the selected rows of dgvModelList into the component library through mvarComponentData,
' adding models that are not found and updating those that are, depending on two check boxes.
' BtnImport_Click walks the selected rows and looks each one up by its ModelCode or PartNumber
' column, as chosen by rbtnModelCode. New rows go to SaveNewModelData, which checks required
' fields with ValidateForRequiredData before inserting; existing rows go to UpdateModelData. Both
' split the grid columns into properties linked or not linked to the row's component type, and ask
' the user before leaving unlinked values out. Added and updated codes are collected for the log
' that BtnErrorLog shows, the IDs of added models are collected for NewModelCodeIDArray, and a
' BackgroundWorker blinks the log button until Logviewd is set.
Imports VestLocalization

Imports HyDrawSystem
Imports HyDrawDataManger

Partial Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form
#Region "Symbol Component Properties"
    ''' <summary>
    ''' Library access object used for every lookup, insert and update of component models in this
    ''' file.
    ''' </summary>
    Private mvarComponentData As ComponentData = New ComponentData("", Nothing)
    ''' <summary>
    ''' Used only to turn the application name chosen in cmbApplication into an application ID.
    ''' </summary>
    Private mvarGenData As HyDrawGenData = New HyDrawGenData("", Nothing)

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Dialog shown modally by BtnErrorLog_Click after PopulateLog has filled it.
    ''' </summary>
    Private ErrorLog As FErrorLog = New FErrorLog
    ''' <summary>
    ''' Shared between the UI thread and BackgroundWorker1: the worker blinks the log button while
    ''' this is False and stops once BtnErrorLog_Click sets it.
    ''' </summary>
    Private Logviewd As Boolean = False
    Private MissingModelCodeRows As Integer = 0
    ''' <summary>
    ''' True matches grid rows to library models by ModelCode, False by PartNumber;
    ''' rbtnModelCode_CheckedChanged keeps it in step with the radio button.
    ''' </summary>
    Private FindExistingModelsUsingModelCode As Boolean = True

#End Region

    ''' <summary>
    ''' Constructor for a fixed application and component type. InitializeComponent must run first,
    ''' because UpdateFromResourceFile walks Me.Controls to localize them and the three notes are
    ''' later picked by chkAddNewModels_CheckedChanged.
    ''' </summary>
    Public Sub New(ByVal AppID As Integer, ByVal CompType As String, ByVal LinkToSymbol As Boolean, ByVal ImportComponent As Boolean)

        Me.InitializeComponent()

        StrApplicationID = AppID
        SymbolComponentType = CompType

        IsLinkToSymbol = LinkToSymbol

        ImportComponentModelData = ImportComponent

        Call resManager.UpdateFromResourceFile(Me.Controls, Me.Text)

        MsgCaption = resManager.GetString("ImportModelDataFromExcel")


        NoteAddNewModels = resManager.GetString("AddModelsThatDoNotCurrentlyExistInTheHydrawLibrary")
        NoteUpdateExistingModels = resManager.GetString("UpdatePropertiesOfModelsThatCurrentlyExistInTheHydrawLibrary")
        NoteCombined = resManager.GetString("AddModelsThatDoNotCurrentlyExistInTheHydrawLibraryAndUpdatePropertiesOfModelsThatCurrentlyExistInTheLibrary")

    End Sub

    ''' <summary>
    ''' Constructor without a fixed application: it starts with application ID 1 and shows
    ''' cmbApplication so the user can pick another, which ComboBox1_SelectedIndexChanged turns into
    ''' StrApplicationID.
    ''' </summary>
    Public Sub New(ByVal ImportComponent As Boolean)

        Me.InitializeComponent()

        StrApplicationID = 1
        SymbolComponentType = String.Empty
        IsLinkToSymbol = False

        cmbApplication.Visible = True
        LabelApp.Visible = True

        ImportComponentModelData = ImportComponent


        Call resManager.UpdateFromResourceFile(Me.Controls, Me.Text)

        MsgCaption = resManager.GetString("ImportModelDataFromExcel")


        NoteAddNewModels = resManager.GetString("AddModelsThatDoNotCurrentlyExistInTheHydrawLibrary")
        NoteUpdateExistingModels = resManager.GetString("UpdatePropertiesOfModelsThatCurrentlyExistInTheHydrawLibrary")
        NoteCombined = resManager.GetString("AddModelsThatDoNotCurrentlyExistInTheHydrawLibraryAndUpdatePropertiesOfModelsThatCurrentlyExistInTheLibrary")


    End Sub

    Private UsedRangeColStartIndex As Integer = 0
    Private ImportComponentModelData As Boolean = True


    ''' <summary>
    ''' Returns the IDs of the models added by imports so far, in the order they were added, or
    ''' Nothing while no model has been added.
    ''' </summary>
    Public Function NewModelCodeIDArray() As Integer()
        If Not arryNewModelCodeID Is Nothing Then
            Return arryNewModelCodeID
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Runs the import for the selected grid rows. Every row must name a component type, the user
    ''' must confirm, and then each row is added, updated or skipped and marked with a result icon
    ''' in its first cell.
    ''' </summary>
    Private Sub BtnImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnImport.Click
        Dim iRowIndex As Integer
        Dim dgvRowIndex As Integer
        Dim RowComponentType As String
        Dim iResultRowIndex As Integer
        Dim strModelcode As String
        Dim Confirm As MsgBoxResult
        Dim IsUpdated As Boolean
        Dim isDataValid As Boolean
        Dim isModelCodeExist As Boolean
        Dim iArrIndex As Integer

        Dim iSelectedModelCodeID As Integer
        Dim iPartNumberModelCodeID As Integer
        Dim strRowModelCode As String
        Dim ColIndex As Integer

        Dim iArrIndex1 As Integer

        ' First pass, before anything is saved: a single selected row with a blank component type
        ' stops the whole import, with a message worded for one row or for several.
        For iRowIndex = 0 To dgvModelList.SelectedRows.Count - 1
            dgvRowIndex = dgvModelList.SelectedRows(iRowIndex).Index

            RowComponentType = dgvModelList.Rows(dgvRowIndex).Cells("Component Type").Value
            If RowComponentType Is Nothing Or RowComponentType = String.Empty Then
                If dgvModelList.SelectedRows.Count = 1 Then
                    MsgBox(resManager.GetString("ComponentTypeNotSpecifiedForTheSelectedItem"), MsgBoxStyle.OkOnly, MsgCaption)
                    Exit Sub
                Else
                    MsgBox(resManager.GetString("ComponentTypeNotSpecifiedForAllTheSelectedItems"), MsgBoxStyle.OkOnly, MsgCaption)
                    Exit Sub
                End If
            End If
        Next
        ' Starts at No so that with no selected rows neither prompt is shown and nothing is
        ' imported.
        Confirm = MsgBoxResult.No
        If dgvModelList.SelectedRows.Count > 1 Then
            Confirm = MsgBox(resManager.GetString("AreYouSureYouWantToImportTheSelectedComponents"), MsgBoxStyle.YesNo, MsgCaption)
        ElseIf dgvModelList.SelectedRows.Count = 1 Then
            Confirm = MsgBox(resManager.GetString("AreYouSureYouWantToImportTheSelectedComponents"), MsgBoxStyle.YesNo, MsgCaption)
        End If
        If Confirm = MsgBoxResult.Yes Then

            ' These buttons stay disabled during the loop because DoEvents below processes clicks
            ' while the import runs on the UI thread. Import and the grid too, so the loop is not
            ' started again and its selected rows do not change under it.
            BtnErrorLog.Enabled = False
            BtnImportCancel.Enabled = False
            BtnImportBack.Enabled = False
            BtnAssignCompType.Enabled = False
            BtnImport.Enabled = False
            dgvModelList.Enabled = False
            ProgressBarImport.Visible = True


            ' Second pass, once per selected row; SelectedRows is read again on each pass, so the
            ' grid stays disabled until the loop ends.
            For iRowIndex = 0 To dgvModelList.SelectedRows.Count - 1
                dgvRowIndex = dgvModelList.SelectedRows(iRowIndex).Index
                ' The result is marked below on this row by its position now; the row's Tag keeps
                ' its position when the grid was filled, which sorting the grid changes.
                iResultRowIndex = dgvRowIndex

                ' Reset for each row; the save and update functions set it to True through their
                ' ByRef argument when the user cancels or required data is missing, and that keeps
                ' the row from being marked as failed.
                isDataValid = False
                RowComponentType = dgvModelList.Rows(dgvRowIndex).Cells("Component Type").Value
                ' The component type must exist for the current StrApplicationID; otherwise the
                ' row gets a message and the error icon, and no save is tried.
                If mvarComponentData.IsComponentTypeExist(RowComponentType, StrApplicationID) Then
                    IsUpdated = False
                    If FindExistingModelsUsingModelCode Then

                        If dgvModelList.Rows(dgvRowIndex).Cells("ModelCode") IsNot Nothing Then
                            strModelcode = dgvModelList.Rows(dgvRowIndex).Cells("ModelCode").Value
                        End If
                        If strModelcode = "" Then
                            If dgvModelList.Rows(dgvRowIndex).Cells("ModelCode") IsNot Nothing Then
                                strModelcode = dgvModelList.Rows(dgvRowIndex).Cells("ModelCode").Value
                            End If
                        End If
                        ' Decides between adding and updating by model code: an unknown code is
                        ' added only when chkAddNewModels is checked, a known one is updated only
                        ' when chkUpdateExistingModels is checked.
                        isModelCodeExist = mvarComponentData.IsModelCodeExists(strModelcode)
                        If Not isModelCodeExist Then
                            If chkAddNewModels.Checked Then
                                IsUpdated = SaveNewModelData(dgvRowIndex, RowComponentType, isDataValid)
                                If IsUpdated Then
                                    '''*************Populate System Log*************
                                    NewModelsAdded.Add(strModelcode, "K" & strModelcode)
                                    '''*************Populate System Log*************

                                    iArrIndex = 0
                                    If arryNewModelCodeID IsNot Nothing Then
                                        iArrIndex = arryNewModelCodeID.Length
                                    End If
                                    ' Grows the ID list by one slot: with 3 IDs stored iArrIndex
                                    ' is 3, ReDim Preserve (3) gives 4 slots, and the new ID goes
                                    ' in index 3; with no list yet, ReDim (0) makes a single slot.
                                    ReDim Preserve arryNewModelCodeID(iArrIndex)
                                    ' The ID is looked up after the insert, so it is the ID the
                                    ' library gave the new model.
                                    arryNewModelCodeID(iArrIndex) = mvarComponentData.getModelCodeIDbyModelCode(strModelcode)
                                End If
                            End If
                        Else
                            If chkUpdateExistingModels.Checked Then
                                IsUpdated = UpdateModelData(dgvRowIndex,  strModelcode, RowComponentType, FindExistingModelsUsingModelCode, isDataValid)

                                If IsUpdated Then
                                    '''*************Populate System Log*************
                                    If Not NewModelsAdded.Contains("K" & strModelcode) And Not ModelsUpdated.Contains("K" & strModelcode) Then
                                        ModelsUpdated.Add(strModelcode, "K" & strModelcode)
                                    End If
                                    '''*************Populate System Log*************
                                End If
                            End If
                        End If
                    Else
                        ' Part-number matching: the row's ModelCode is looked up as well, so that
                        ' a row whose model code and part number point to different library models
                        ' is neither added nor updated.
                        iSelectedModelCodeID = 0
                        iPartNumberModelCodeID = 0
                        strRowModelCode = String.Empty
                        If dgvModelList.Columns.Contains("ModelCode") Then
                            strRowModelCode = dgvModelList.Rows(dgvRowIndex).Cells("ModelCode").Value
                        End If
                        If strRowModelCode = "" Then
                            If dgvModelList.Columns.Contains("ModelCode") Then
                                strRowModelCode = dgvModelList.Rows(dgvRowIndex).Cells("ModelCode").Value
                            End If
                        End If
                        iSelectedModelCodeID = mvarComponentData.getModelCodeIDbyModelCode(strRowModelCode)
                        ' Scans the columns for one named PartNumber; strModelcode then holds the
                        ' part number for the rest of this branch.
                        For ColIndex = 0 To dgvModelList.Columns.Count - 1
                            If dgvModelList.Columns(ColIndex).Name.Equals("PartNumber") Then
                                strModelcode = dgvModelList.Rows(dgvRowIndex).Cells(dgvModelList.Columns(ColIndex).Name).Value
                                Exit For
                            End If
                        Next

                        isModelCodeExist = mvarComponentData.IsPartNumberExists(strModelcode)
                        iPartNumberModelCodeID = mvarComponentData.getModelCodeIDbyPartNumber(strModelcode)
                        If Not isModelCodeExist Then
                            If chkAddNewModels.Checked Then
                                ' A new part number is added only when the row's model code is not
                                ' in the library either (ID 0); otherwise the part number is
                                ' listed in ModelsLinkedToDiffrentPartNumber.
                                If iSelectedModelCodeID = 0 Then
                                    IsUpdated = SaveNewModelData(dgvRowIndex, RowComponentType, isDataValid)
                                    If IsUpdated Then
                                        '''*************Populate System Log*************
                                        NewModelsAdded.Add(strModelcode, "K" & strModelcode)
                                        '''*************Populate System Log*************

                                        iArrIndex1 = 0
                                        If arryNewModelCodeID IsNot Nothing Then
                                            iArrIndex1 = arryNewModelCodeID.Length
                                        End If
                                        ReDim Preserve arryNewModelCodeID(iArrIndex1)
                                        ' In this branch the log is keyed by part number, while
                                        ' the stored ID is still looked up by the row's model
                                        ' code.
                                        arryNewModelCodeID(iArrIndex1) = mvarComponentData.getModelCodeIDbyModelCode(strRowModelCode)
                                    End If
                                Else
                                    ModelsLinkedToDiffrentPartNumber.Add(strModelcode, Nothing)
                                End If


                            End If
                        Else
                            If chkUpdateExistingModels.Checked Then

                                ' Update only when the model code is unknown or names the same
                                ' model as the part number. For example, model code ID 12 and part
                                ' number ID 15 send the row to ModelsLinkedToDiffrentPartNumber; 0
                                ' and 15, or 15 and 15, update model 15.
                                If iSelectedModelCodeID = 0 Or iSelectedModelCodeID = iPartNumberModelCodeID Then
                                    IsUpdated = UpdateModelData(dgvRowIndex,  strModelcode, RowComponentType, FindExistingModelsUsingModelCode, isDataValid)

                                    If IsUpdated Then
                                        '''*************Populate System Log*************
                                        If Not NewModelsAdded.Contains("K" & strModelcode) And Not ModelsUpdated.Contains("K" & strModelcode) Then
                                            ModelsUpdated.Add(strModelcode, "K" & strModelcode)
                                        End If
                                        '''*************Populate System Log*************
                                    End If
                                Else
                                    ModelsLinkedToDiffrentPartNumber.Add(strModelcode, Nothing)
                                End If
                            End If
                        End If
                    End If
                    ' Success gives a green tick and Tag 1, which ChkRemove_CheckedChanged uses to
                    ' hide or show imported rows. A failure the user did not cancel gives the
                    ' error icon and Tag 0. A cancelled or skipped row keeps whatever its first
                    ' cell showed before.
                    If IsUpdated Then
                        If ChkRemoveImportedItems.Checked = True Then
                            dgvModelList.Rows(iResultRowIndex).Visible = False
                        End If
                        dgvModelList.Rows(iResultRowIndex).Cells(0).Value = My.Resources.GreenTick
                        dgvModelList.Rows(iResultRowIndex).Cells(0).Tag = 1
                    ElseIf isDataValid = False Then
                        dgvModelList.Rows(iResultRowIndex).Cells(0).Value = My.Resources.NetErr
                        dgvModelList.Rows(iResultRowIndex).Cells(0).Tag = 0
                    End If
                Else
                    MsgBox(resManager.GetString("Componenttype") & " " & RowComponentType & " " & resManager.GetString("DoesnotExistInTheLibrary"), MsgBoxStyle.OkOnly)
                    dgvModelList.Rows(iResultRowIndex).Cells(0).Value = My.Resources.NetErr
                End If
                ' Progress is taken before the row is counted: with 4 rows it shows 0, 25, 50 and
                ' 75 and never reaches 100 inside the loop.
                ProgressBarImport.Value = CInt((iRowIndex / dgvModelList.SelectedRows.Count) * 100)
                ' Lets the form repaint the icons and progress bar while the import runs on the UI
                ' thread.
                Application.DoEvents()
                Application.DoEvents()
            Next
            ' Restores the controls disabled before the loop; the cancel button is relabelled
            ' Close once an import has run.
            ProgressBarImport.Visible = False
            BtnErrorLog.Enabled = True
            BtnImportCancel.Enabled = True
            BtnImportCancel.Text = resManager.GetString("Close")
            BtnImportBack.Enabled = True
            BtnAssignCompType.Enabled = True
            BtnImport.Enabled = True
            dgvModelList.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Writes one grid row's property values onto an existing library model, found by model code or
    ''' by part number as updatebyModelCode says. It returns True only when the properties were
    ''' stored, and sets ProcessCancelled when the user skips the row.
    ''' </summary>
    Private Function UpdateModelData(ByVal RowNo As Integer, ByVal valModelcodeORPartNumber As String, _
                                     ByVal ComponentType As String, ByVal updatebyModelCode As Boolean, _
                                     ByRef ProcessCancelled As Boolean) As Boolean

        Dim i, iCompTypeID, iModelCodeID As Integer
        Dim OLstProperty As New Properties
        Dim OLstPropertiesNotLinked As Properties
        Dim ColIndex As Integer
        Dim Propname As PropertySpec
        Dim propID As Integer
        Dim msg As String

        Try

            If updatebyModelCode Then
                iModelCodeID = mvarComponentData.getModelCodeIDbyModelCode(valModelcodeORPartNumber)
            Else
                iModelCodeID = mvarComponentData.getModelCodeIDbyPartNumber(valModelcodeORPartNumber)
            End If
            iCompTypeID = mvarComponentData.GetCompTypeIDFromCompType(ComponentType, StrApplicationID)

            OLstPropertiesNotLinked = New Properties
            ' Columns 0 and 1 are not read as properties; every later column is matched to a
            ' property through its header text.
            For ColIndex = 2 To dgvModelList.Columns.Count - 1
                Propname = New PropertySpec
                Propname.InternalName = mvarComponentData.GetPropertyInternalName(dgvModelList.Columns(ColIndex).HeaderText)
                Propname.Name = dgvModelList.Columns(ColIndex).HeaderText
                Propname.Value = dgvModelList.Rows(RowNo).Cells(ColIndex).Value
                propID = mvarComponentData.GetPropertyID(Propname.Name)

                ' Linked properties are sent even when their value is blank, so a blank cell is
                ' passed on for that property. Unlinked ones are collected only when non-blank, so
                ' empty unlinked columns raise no warning.
                If mvarComponentData.IsPropertyLinkedToComponentType(iCompTypeID, propID) Then
                    OLstProperty.AddProperty(Propname)
                ElseIf Propname.Value.Trim <> String.Empty Then
                    OLstPropertiesNotLinked.AddProperty(Propname)
                End If
            Next

            ' Asks about unlinked properties at most once per component type: after OK the type is
            ' added to ComponentTypeWithPropertiesNotLinked and later rows of that type go ahead
            ' without asking; after Cancel the type is not added, so the next row of that type
            ' asks again.
            If OLstPropertiesNotLinked.Count > 0 And Not ComponentTypeWithPropertiesNotLinked.Contains(ComponentType) Then
                msg = String.Empty
                If OLstPropertiesNotLinked.Count = 1 Then
                    msg = OLstPropertiesNotLinked.Item(0).Name & " " & resManager.GetString("CannotBeUpdatedBecauseThePropertyIsNotLinkedToComponentType") & " " & ComponentType & "."
                Else
                    Dim PropList As String = String.Empty
                    ' Joins the names as a list whose last item follows the localized "And": for
                    ' A, B, C the passes build "A", then "A, B", then "A, B And C"; two names give
                    ' "A And B".
                    For i = 0 To OLstPropertiesNotLinked.Count - 1

                        If i = OLstPropertiesNotLinked.Count - 1 Then
                            PropList = PropList & " " & resManager.GetString("And") & " " & OLstPropertiesNotLinked.Item(i).Name
                        ElseIf i = 0 Then
                            PropList = OLstPropertiesNotLinked.Item(i).Name
                        Else
                            PropList = PropList & ", " & OLstPropertiesNotLinked.Item(i).Name
                        End If
                    Next
                    msg = resManager.GetString("Properties") & " " & PropList & " " & resManager.GetString("CannotBeUpdatedBecauseThePropertiesAreNotLinkedToComponentType") & " " & ComponentType & "."
                End If
                msg = msg & Environment.NewLine & resManager.GetString("ClickOkToContinueOrCancelToSkipTheModel")
                If MsgBox(msg, MsgBoxStyle.OkCancel, MsgCaption) = MsgBoxResult.Cancel Then
                    ProcessCancelled = True
                    Return False
                Else
                    ComponentTypeWithPropertiesNotLinked.Add(resManager.GetString("MessageShown"), ComponentType)
                End If
            End If


            Dim ComponentDataLink As String = String.Empty
            ' Only the linked properties are written; unlinked values are left out even when the
            ' user clicks OK.
            If mvarComponentData.UpdateComponentData(OLstProperty, iModelCodeID, ComponentDataLink, CurrentUnitInDatabase) Then
                ' The model takes the row's component type only once its properties are updated,
                ' so a row cancelled or failed keeps its type.
                mvarComponentData.UpdateComponentCompType(iModelCodeID, iCompTypeID)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Any exception counts as a failed update, so BtnImport_Click marks the row with the
            ' error icon.
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Inserts one grid row as a new model of ComponentType. It returns True only when
    ''' InsertCompData succeeds, and sets ProcessCancelled when required data is missing or the user
    ''' skips the row.
    ''' </summary>
    Private Function SaveNewModelData(ByVal RowNo As Integer, ByVal ComponentType As String, ByRef ProcessCancelled As Boolean) As Boolean

        Dim LstProperty As New Properties
        Dim LstPropertiesNotLinked As New Properties
        Dim iCompTypeID As Integer
        Dim ColIndex As Integer
        Dim Propname As PropertySpec
        Dim propID As Integer
        Dim msg As String, validateMsg As String
        Dim i As Integer

        Try
            iCompTypeID = mvarComponentData.GetCompTypeIDFromCompType(ComponentType, StrApplicationID)
            For ColIndex = 2 To dgvModelList.Columns.Count - 1
                Propname = New PropertySpec
                ' A column with a blank header leaves this PropertySpec without a name or value.
                If Not dgvModelList.Columns(ColIndex).HeaderText = "" Then
                    Propname.InternalName = mvarComponentData.GetPropertyInternalName(dgvModelList.Columns(ColIndex).HeaderText)
                    Propname.Name = dgvModelList.Columns(ColIndex).HeaderText
                    Propname.Value = dgvModelList.Rows(RowNo).Cells(ColIndex).Value
                End If
                propID = mvarComponentData.GetPropertyID(Propname.Name)

                If mvarComponentData.IsPropertyLinkedToComponentType(iCompTypeID, propID) Then
                    LstProperty.AddProperty(Propname)
                ElseIf Propname.Value.Trim <> String.Empty Then
                    LstPropertiesNotLinked.AddProperty(Propname)
                End If
            Next

            validateMsg = String.Empty
            ' Required fields are checked before the unlinked-property prompt, so a row missing
            ' them is refused without asking about unlinked columns.
            If ValidateForRequiredData(LstProperty, validateMsg) = False Then
                If FindExistingModelsUsingModelCode Then
                    ' The localized "And" appears in the list only when two or more fields are
                    ' missing, which picks the "are missing" wording over "is missing".
                    If validateMsg.Contains(resManager.GetString("And")) Then
                        ' The refused row is named by its ModelCode or its PartNumber, matching
                        ' the key being used to find models.
                        MsgBox(LstProperty("ModelCode").Value & " " & resManager.GetString("CannotBeAddedBecause") & " " & validateMsg & " " & resManager.GetString("AreMissing"), MsgBoxStyle.OkOnly, MsgCaption)
                    Else
                        MsgBox(LstProperty("ModelCode").Value & " " & resManager.GetString("CannotBeAddedBecause") & " " & validateMsg & " " & resManager.GetString("IsMissing"), MsgBoxStyle.OkOnly, MsgCaption)
                    End If

                Else
                    If validateMsg.Contains(resManager.GetString("And")) Then
                        MsgBox(LstProperty("PartNumber").Value & " " & resManager.GetString("CannotBeAddedBecause") & " " & validateMsg & " " & resManager.GetString("AreMissing"), MsgBoxStyle.OkOnly, MsgCaption)
                    Else
                        MsgBox(LstProperty("PartNumber").Value & " " & resManager.GetString("CannotBeAddedBecause") & " " & validateMsg & " " & resManager.GetString("IsMissing"), MsgBoxStyle.OkOnly, MsgCaption)
                    End If

                End If
                ProcessCancelled = True
                Return False
            End If


            ' Same once-per-component-type confirmation as in UpdateModelData, with the wording
            ' for import instead of update.
            If LstPropertiesNotLinked.Count > 0 And Not ComponentTypeWithPropertiesNotLinked.Contains(ComponentType) Then
                msg = String.Empty
                If LstPropertiesNotLinked.Count = 1 Then
                    msg = LstPropertiesNotLinked.Item(0).Name & " " & resManager.GetString("CannotBeImportedBecauseThePropertyNotLinkedToComponentType") & " " & ComponentType & "."
                Else
                    Dim PropList As String = String.Empty
                    For i = 0 To LstPropertiesNotLinked.Count - 1

                        If i = LstPropertiesNotLinked.Count - 1 Then
                            PropList = PropList & " " & resManager.GetString("And") & " " & LstPropertiesNotLinked.Item(i).Name
                        ElseIf i = 0 Then
                            PropList = LstPropertiesNotLinked.Item(i).Name
                        Else
                            PropList = PropList & ", " & LstPropertiesNotLinked.Item(i).Name
                        End If
                    Next
                    msg = resManager.GetString("Properties") & " " & PropList & " " & resManager.GetString("CannotBeImportedBecauseThePropertiesNotLinkedToComponentType") & " " & ComponentType & "."
                End If
                msg = msg & Environment.NewLine & resManager.GetString("ClickOkToContinueOrCancelToSkipTheModel")
                If MsgBox(msg, MsgBoxStyle.OkCancel, MsgCaption) = MsgBoxResult.Cancel Then
                    ProcessCancelled = True
                    Return False
                Else
                    ComponentTypeWithPropertiesNotLinked.Add(resManager.GetString("MessageShown"), ComponentType)
                End If
            End If

            ' Only the linked properties are inserted, under the component type and application
            ' resolved above.
            If mvarComponentData.InsertCompData(LstProperty, iCompTypeID, StrApplicationID, CurrentUnitInDatabase) = True Then
                Return True
            Else
                Return False

            End If


        Catch ex As Exception
            Return False
        End Try
    End Function




#Region "Log Report Functionality"

    ''' <summary>
    ''' Sets Logviewd before showing the log, which ends the blinking loop in
    ''' BackgroundWorker1_DoWork. It then resets the button colours and shows the log modally;
    ''' Logviewd goes back to False only after the dialog is closed.
    ''' </summary>
    Private Sub BtnErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnErrorLog.Click
        BackgroundWorker1.CancelAsync()
        Logviewd = True
        PopulateLog()
        BtnErrorLog.BackColor = System.Drawing.SystemColors.Control
        BtnErrorLog.UseVisualStyleBackColor = True
        BtnErrorLog.ForeColor = System.Drawing.SystemColors.ControlText

        ErrorLog.ShowDialog()
        Logviewd = False
    End Sub

#End Region

    ''' <summary>
    ''' Enables BtnAssignPropr once any cell of the property mapping grid has been clicked.
    ''' </summary>
    Private Sub DataGridViewAssignProp_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewMapProp.CellClick
        BtnAssignPropr.Enabled = True

    End Sub
    Private Sub DataGridViewDisplay_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvModelList.CellClick

    End Sub

    ''' <summary>
    ''' When the data is marked as containing a component type and the box is not empty, the grid
    ''' rows are shown or hidden through the value held in the text box's Tag.
    ''' </summary>
    Private Sub TxtCompType_TextChanged(sender As Object, e As EventArgs) Handles TxtCompType.TextChanged

        If ChkDataContainsCompType.Checked AndAlso Not Me.TxtCompType.Text = String.Empty Then
            ShowHideGridViewRow(TxtCompType.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides only rows whose first cell has Tag 1, the rows BtnImport_Click marked as
    ''' imported; failed rows (Tag 0) and untouched rows always stay visible.
    ''' </summary>
    Private Sub ChkRemove_CheckedChanged(sender As Object, e As EventArgs) Handles ChkRemoveImportedItems.CheckedChanged
        Dim i As Integer
        If dgvModelList.Rows.Count > 0 Then
            If ChkRemoveImportedItems.Checked = False Then
                For i = 0 To dgvModelList.Rows.Count - 1
                    If dgvModelList.Rows(i).Cells(0).Tag = 1 Then
                        dgvModelList.Rows(i).Visible = True
                    End If
                Next
            Else
                If ChkRemoveImportedItems.Checked = True Then
                    For i = 0 To dgvModelList.Rows.Count - 1
                        If dgvModelList.Rows(i).Cells(0).Tag = 1 Then
                            dgvModelList.Rows(i).Visible = False
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbApplication.SelectedIndexChanged
        StrApplicationID = mvarGenData.GetApplicationID(cmbApplication.Text)
    End Sub

    ''' <summary>
    ''' Handles both check boxes and shows the note for their combination: add only, update only,
    ''' both, or no note when neither is checked.
    ''' </summary>
    Private Sub chkAddNewModels_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdateExistingModels.CheckedChanged, chkAddNewModels.CheckedChanged
        If chkAddNewModels.Checked = True And chkUpdateExistingModels.Checked = False Then
            RichTextBoxNote.Text = NoteAddNewModels
        ElseIf chkAddNewModels.Checked = False And chkUpdateExistingModels.Checked = True Then
            RichTextBoxNote.Text = NoteUpdateExistingModels
        ElseIf chkAddNewModels.Checked = True And chkUpdateExistingModels.Checked = True Then
            RichTextBoxNote.Text = NoteCombined
        Else
            RichTextBoxNote.Text = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' The Next button of the column selection panel is enabled only while CheckedItems holds at
    ''' least one column.
    ''' </summary>
    Private Sub ChkListBoxSelectColumn_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles ChkListBoxSelectColumn.ItemCheck
        If ChkListBoxSelectColumn.CheckedItems.Count > 0 Then
            BtnPanelSelectColumnNext.Enabled = True
        Else
            BtnPanelSelectColumnNext.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Blinks the error log button every 0.8 seconds until BtnErrorLog_Click or FormClosed sets
    ''' Logviewd; the loop does not check CancellationPending. The colour is changed on the form's
    ''' thread, in ProgressChanged.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim start As TimeSpan = Now().TimeOfDay
        Do While Threading.Volatile.Read(Logviewd) = False
            ' Compares seconds since midnight and sends a tick once more than 0.8 seconds have
            ' passed since the last one; the 50 ms sleep keeps the polling loop from spinning.
            If Now().TimeOfDay.TotalSeconds - start.TotalSeconds > 0.8 Then
                BackgroundWorker1.ReportProgress(0)

                start = Now().TimeOfDay

            End If
            Threading.Thread.Sleep(50)
        Loop

    End Sub

    ''' <summary>
    ''' Each tick swaps the button between the highlight colour and the form's background colour, so
    ''' two ticks make one blink.
    ''' </summary>
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        If BtnErrorLog.BackColor = System.Drawing.SystemColors.Highlight Then
            BtnErrorLog.BackColor = Me.BackColor
        Else
            BtnErrorLog.BackColor = System.Drawing.SystemColors.Highlight
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when ModelCode, BaseModel, Description and Manufacturer all have values;
    ''' because the comparison is with String.Empty, a Nothing value also counts as missing.
    ''' MissingDataNames receives the localized names of the missing fields as one phrase.
    ''' </summary>
    Public Function ValidateForRequiredData(ByVal oCompData As Properties, ByRef MissingDataNames As String) As Boolean
        MissingDataNames = String.Empty
        Dim strData = String.Empty
        ' Two strings are kept: MissingDataNames joins names with the "C" resources, and strData
        ' is the same list with its last name joined by an "And" resource. If ModelCode, BaseModel
        ' and Manufacturer are missing, strData ends as ModelCode, CModelFamily, then " " and
        ' AndManufacturer.
        If oCompData.Item("ModelCode").Value = String.Empty Then
            MissingDataNames = resManager.GetString("ModelCode")
            strData = MissingDataNames
        End If
        If oCompData.Item("BaseModel").Value = String.Empty Then
            If MissingDataNames = String.Empty Then
                MissingDataNames = resManager.GetString("ModelFamily")
                strData = MissingDataNames
            Else
                strData = MissingDataNames & " " & resManager.GetString("AndModelFamily")
                MissingDataNames = MissingDataNames & resManager.GetString("CModelFamily")
            End If
        End If
        If oCompData.Item("Description").Value = String.Empty Then
            If MissingDataNames = String.Empty Then
                MissingDataNames = resManager.GetString("Description")
                strData = MissingDataNames
            Else
                strData = MissingDataNames & " " & resManager.GetString("AndDescription")
                MissingDataNames = MissingDataNames & resManager.GetString("CDescription")
            End If
        End If
        If oCompData.Item("Manufacturer").Value = String.Empty Then
            If MissingDataNames = String.Empty Then
                MissingDataNames = resManager.GetString("Manufacturer")
                strData = MissingDataNames
            Else
                strData = MissingDataNames & " " & resManager.GetString("AndManufacturer")
                MissingDataNames = MissingDataNames & resManager.GetString("CManufacturer")
            End If
        End If
        ' Only the "And" form is returned; the caller tests it for the localized "And" to choose
        ' singular or plural wording.
        MissingDataNames = strData
        If MissingDataNames = String.Empty Then
            Return True
        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Changing the radio button only affects imports started after the change.
    ''' </summary>
    Private Sub rbtnModelCode_CheckedChanged(sender As Object, e As EventArgs) Handles rbtnModelCode.CheckedChanged
        FindExistingModelsUsingModelCode = rbtnModelCode.Checked
    End Sub

    ''' <summary>
    ''' Import and Assign component type are usable only while at least one row is selected.
    ''' </summary>
    Private Sub dgvModelList_SelectionChanged(sender As Object, e As EventArgs) Handles dgvModelList.SelectionChanged
        If dgvModelList.SelectedRows.Count > 0 Then
            BtnImport.Enabled = True
            BtnAssignCompType.Enabled = True
        Else
            BtnImport.Enabled = False
            BtnAssignCompType.Enabled = False
        End If
    End Sub
End Class
