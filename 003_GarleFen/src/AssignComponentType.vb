Imports System.Data.OleDb

Imports HyDrawSystem
Imports HyDrawDataManger
Imports HyDrawLibraryManager_AddGeometry

''' <summary>
''' Lets the user give each component type of the symbol service that the installed library lacks
''' one of the library's component types of the same application.
''' </summary>
Public Class AssignComponentType
    Private Shared resManager As VestLocalization.ResManager

    Public Shared Sub SetResourceManager(ByVal oResourceManager As VestLocalization.ResManager)
        resManager = oResourceManager
    End Sub

    Public Sub New()
        InitializeComponent()
        If resManager Is Nothing Then resManager = New VestLocalization.ResManager
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    ''' <summary>
    ''' Shows one row per name of MissingTypes; on OK adds to AssignedTypes, keyed by that name, the
    ''' ID of the library's component type chosen for it and returns True. Cancel returns False.
    ''' </summary>
    Public Function AssignComponentTypes(ByVal AssignedTypes As Collection, ByVal ApplicationID As Integer, ByVal MissingTypes As Collection) As Boolean
        Dim oComponentData As New ComponentData("", Nothing)
        Dim oTypes As DataTable = oComponentData.GetComponentTypes(ApplicationID, False)
        For Each MissingType As String In MissingTypes
            Dim oCombo As New ComboBox
            oCombo.DropDownStyle = ComboBoxStyle.DropDownList
            oCombo.Dock = DockStyle.Fill
            oCombo.Tag = MissingType
            For Each oRow As DataRow In oTypes.Rows
                oCombo.Items.Add(oRow("ComponentType"))
            Next
            AddHandler oCombo.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
            Dim oLabel As New Label
            oLabel.Text = MissingType
            oLabel.AutoSize = True
            oLabel.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            TableTypes.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            TableTypes.Controls.Add(oLabel, 0, TableTypes.RowCount)
            TableTypes.Controls.Add(oCombo, 1, TableTypes.RowCount)
            TableTypes.RowCount += 1
        Next
        Dim Assigned As Boolean = ShowDialog() = DialogResult.OK
        If Assigned Then
            For Each oControl As Control In TableTypes.Controls
                If TypeOf oControl Is ComboBox Then
                    AssignedTypes.Add(oComponentData.GetCompTypeIDFromCompType(CType(oControl, ComboBox).SelectedItem, ApplicationID), oControl.Tag)
                End If
            Next
        End If
        oComponentData.Dispose()
        Return Assigned
    End Function

    Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim AllChosen As Boolean = True
        For Each oControl As Control In TableTypes.Controls
            If TypeOf oControl Is ComboBox AndAlso CType(oControl, ComboBox).SelectedIndex < 0 Then
                AllChosen = False
            End If
        Next
        BtnOK.Enabled = AllChosen
    End Sub
End Class
