Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Picks one of the installed library's component types: those of the application AppID (of every
''' application without one), only the types that have symbols when SymbolTypesOnly is True.
''' </summary>
Public Class FAssignComponentType
    Dim strselectedvalue As String
    Private Shared resManager As ResManager

    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub

    Public Sub New(ByVal AppID As Integer, ByVal SymbolTypesOnly As Boolean)
        InitializeComponent()
        If resManager Is Nothing Then resManager = New ResManager
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        Dim oComponentData As New ComponentData("", Nothing)
        For Each oRow As DataRow In oComponentData.GetComponentTypes(AppID, SymbolTypesOnly).Rows
            ListBox1.Items.Add(oRow("ComponentType"))
        Next
        oComponentData.Dispose()
    End Sub

    Public Sub New(ByVal SymbolTypesOnly As Boolean)
        Me.New(0, SymbolTypesOnly)
    End Sub

    ''' <summary>
    ''' The chosen component type; Nothing when the dialog was cancelled.
    ''' </summary>
    Public Function selectedvalue() As String
        Return strselectedvalue
    End Function

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        strselectedvalue = ListBox1.SelectedItem
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        strselectedvalue = Nothing
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        BtnOK.Enabled = ListBox1.SelectedIndex >= 0
    End Sub
End Class
