Imports System.Data.OleDb

''' <summary>
''' Picks one of the installed library's model families (the BaseModel of its models); with
''' SymbolTypesOnly, only those of models whose component type has symbols.
''' </summary>
Public Class FAssignFamily
    Dim strselectedvalue As String

    Public Sub New(ByVal SymbolTypesOnly As Boolean)
        InitializeComponent()
        PublicModule_New.oresmanager.UpdateFromResourceFile(Me.Controls, Me.Text)
        Dim myconn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & PublicModule_New.oUtility.DataPath & "\ComponentData.mdb")
        myconn.Open()
        Dim SQL As String = "Select Distinct Components.BaseModel from Components, ComponentTypes where Components.ComponentTypeID=ComponentTypes.ComponentTypeID and (ComponentTypes.HasSymbol=True or ?=False) and Components.BaseModel<>'' order by Components.BaseModel"
        Dim table As New DataTable
        Using da As New OleDbDataAdapter(SQL, myconn)
            da.SelectCommand.Parameters.AddWithValue("?", SymbolTypesOnly)
            da.Fill(table)
        End Using
        myconn.Close()
        For Each oRow As DataRow In table.Rows
            ListBox1.Items.Add(oRow(0).ToString)
        Next
        BtnOK.Enabled = False
    End Sub

    ''' <summary>
    ''' The chosen model family; Nothing when the dialog was cancelled.
    ''' </summary>
    Public Function selectedmodelfamily() As String
        Return strselectedvalue
    End Function

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        strselectedvalue = ListBox1.Text
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        strselectedvalue = Nothing
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        BtnOK.Enabled = ListBox1.SelectedIndex >= 0
    End Sub
End Class
