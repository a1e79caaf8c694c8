' Lets the user pick one column name from the array given to the constructor. Load lists the
' entries, and the selection handler records the index and toggles OK. OK stores the chosen item
' and Cancel clears it, and the caller then reads selectedvalue and selectedIndex.
Imports VestLocalization

Public Class FSelectColumn
    Dim SelectedColumns() As String
    Dim strselectedvalue As String
    Dim strselectedIndex As Integer
    Private Shared resManager As ResManager
    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub
    Public Sub New(ByVal oArr() As String)

        ' This call is required by the designer.
        InitializeComponent()
        SelectedColumns = oArr
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Public Function selectedvalue() As String
        Return strselectedvalue
    End Function
    Public Function selectedIndex() As String
        Return strselectedIndex
    End Function

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        strselectedvalue = Me.ListBox1.SelectedItem
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        strselectedvalue = Nothing
        Me.Close()
    End Sub

    Private Sub FSelectColumn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stops at Length - 2, so the last entry is never listed: with three entries only indices
        ' 0 and 1 are added, and arrays of zero or one entry add nothing.
        For iii = 0 To SelectedColumns.Length - 2
            Me.ListBox1.Items.Add(SelectedColumns(iii))
        Next
    End Sub

    Private Sub ListBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedValueChanged
        If sender.selectedIndex >= 0 Then
            ' Cancel does not reset this, so selectedIndex returns the last highlighted position
            ' as a string, or "0" if nothing was ever selected.
            strselectedIndex = sender.selectedIndex
            Me.BtnOK.Enabled = True
        Else
            Me.BtnOK.Enabled = False
        End If
    End Sub
End Class
