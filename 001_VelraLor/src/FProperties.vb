' Shows a dialog that lists property names from a component-data table and lets the user pick one.
' Load fills the combo box and disables OK, and the combo box handlers enable OK only while an
' item is selected. OK stores the chosen name and looks up its internal name through the same
' component-data object, and Cancel clears the choice. After the form closes, the caller reads
' both results through selectedvalue and InternalName.
Imports VestLocalization


Public Class FProperties
    Dim strselectedvalue As String
    Dim strInternalName As String
    Dim oComponentData As New HyDrawDataManger.ComponentData("", Nothing)
    Private Shared resManager As ResManager
    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Throws a NullReferenceException if SetResourceManager has not run yet, because
        ' resManager is Shared and starts as Nothing.
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Private Sub FProperties_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Kept: under Mono the OK button closes the form before its Click handler reads the data.
        Me.oComponentData.Dispose()
    End Sub

    Private Sub FProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PropertiesTable As DataTable
        PropertiesTable = oComponentData.GetProperties()

        ' Cleared first so that a repeated Load does not add every name twice.
        ComboBox1.Items.Clear()

        If Not PropertiesTable Is Nothing Then
            If PropertiesTable.Rows.Count > 0 Then
                Dim iii As Integer
                For iii = 0 To PropertiesTable.Rows.Count - 1
                    ' Column index 2 holds the display name, and BtnOK_Click later passes that
                    ' same string to GetPropertyInternalName.
                    ComboBox1.Items.Add(PropertiesTable.Rows(iii).Item(2).ToString)
                Next
            End If
        End If
        BtnOK.Enabled = False
    End Sub

    Public Function selectedvalue() As String
        Return strselectedvalue
    End Function

    Public Function InternalName() As String
        Return strInternalName
    End Function

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        Try
            ' With no selection, or when the internal name cannot be read, this throws; the dialog
            ' still closes, but with no value, so the caller keeps its mapping.
            strselectedvalue = Me.ComboBox1.SelectedItem.ToString()
            strInternalName = Me.oComponentData.GetPropertyInternalName(strselectedvalue)
        Catch oExc As Exception
            ' Only the display value is reset here, and strInternalName keeps any earlier value,
            ' so treat InternalName as valid only when selectedvalue is not Nothing.
            strselectedvalue = Nothing
        End Try
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        strselectedvalue = Nothing
        Me.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Me.ComboBox1.SelectedItem Is Nothing Then
            BtnOK.Enabled = False
        Else
            BtnOK.Enabled = True
        End If
    End Sub


    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        If Me.ComboBox1.SelectedItem Is Nothing Then
            BtnOK.Enabled = False
        ElseIf Me.ComboBox1.Text.ToUpper <> Me.ComboBox1.SelectedText.ToUpper Then
            BtnOK.Enabled = False
        Else
            BtnOK.Enabled = True
        End If
    End Sub


End Class
