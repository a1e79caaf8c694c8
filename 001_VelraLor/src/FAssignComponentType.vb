Imports VestLocalization
Imports HyDrawDataManger

''' <summary>
''' Picks one of a library's component types: those of the application AppID (of every
''' application without one), only the types that have symbols when SymbolTypesOnly is True. With
''' an application, the installed library's; without, those of the library that SetDataPath names
''' (the Data Migration program's source library), the installed one until one is named.
''' </summary>
Public Class FAssignComponentType
    Dim strselectedvalue As String
    Private Shared resManager As ResManager
    Private Shared mvarDataPath As String = ""

    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub

    Public Shared Sub SetDataPath(ByVal DataPath As String)
        mvarDataPath = DataPath
    End Sub

    Public Sub New(ByVal AppID As Integer, ByVal SymbolTypesOnly As Boolean)
        Me.New(AppID, SymbolTypesOnly, "")
    End Sub

    Private Sub New(ByVal AppID As Integer, ByVal SymbolTypesOnly As Boolean, ByVal DataPath As String)
        InitializeComponent()
        If resManager Is Nothing Then resManager = New ResManager
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        Dim oComponentData As New ComponentData(DataPath, Nothing)
        For Each oRow As DataRow In oComponentData.GetComponentTypes(AppID, SymbolTypesOnly).Rows
            ListBox1.Items.Add(oRow("ComponentType"))
        Next
        oComponentData.Dispose()
    End Sub

    Public Sub New(ByVal SymbolTypesOnly As Boolean)
        Me.New(0, SymbolTypesOnly, mvarDataPath)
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
