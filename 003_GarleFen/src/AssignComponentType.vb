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
            Dim oCombo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill, .Tag = MissingType}
            For Each oRow As DataRow In oTypes.Rows
                oCombo.Items.Add(oRow("ComponentType"))
            Next
            AddHandler oCombo.SelectedIndexChanged, AddressOf Combo_SelectedIndexChanged
            TableTypes.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            TableTypes.Controls.Add(New Label With {.Text = MissingType, .AutoSize = True, .Anchor = AnchorStyles.Left Or AnchorStyles.Top}, 0, TableTypes.RowCount)
            TableTypes.Controls.Add(oCombo, 1, TableTypes.RowCount)
            TableTypes.RowCount += 1
        Next
        Dim Assigned As Boolean = ShowDialog() = DialogResult.OK
        If Assigned Then
            For Each oCombo As ComboBox In TableTypes.Controls.OfType(Of ComboBox)()
                AssignedTypes.Add(oComponentData.GetCompTypeIDFromCompType(oCombo.SelectedItem, ApplicationID), oCombo.Tag)
            Next
        End If
        oComponentData.Dispose()
        Return Assigned
    End Function

    Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        BtnOK.Enabled = TableTypes.Controls.OfType(Of ComboBox)().All(Function(oCombo) oCombo.SelectedIndex >= 0)
    End Sub
End Class
