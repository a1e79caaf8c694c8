Imports System.Data.OleDb

''' <summary>
''' Runs the data classes' statements, and those of the programs that use them, on one Access
''' database file, each on a connection of its own. Values are passed as positional parameters, in
''' the order of the ? markers.
''' </summary>
Public Class AccessDatabase
    Private ReadOnly mvarConnectionString As String

    Public Sub New(ByVal DatabaseFile As String)
        mvarConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DatabaseFile
    End Sub

    Private Function NewCommand(ByVal oConn As OleDbConnection, ByVal Sql As String, ByVal Values() As Object) As OleDbCommand
        Dim oCmd As New OleDbCommand(Sql, oConn)
        For Each oValue As Object In Values
            oCmd.Parameters.AddWithValue("?", If(oValue, DBNull.Value))
        Next
        Return oCmd
    End Function

    Public Function Execute(ByVal Sql As String, ByVal ParamArray Values() As Object) As Integer
        Using oConn As New OleDbConnection(mvarConnectionString)
            oConn.Open()
            Return NewCommand(oConn, Sql, Values).ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' The first column of the first row, or Nothing when there is no row or the value is Null.
    ''' </summary>
    Public Function Scalar(ByVal Sql As String, ByVal ParamArray Values() As Object) As Object
        Using oConn As New OleDbConnection(mvarConnectionString)
            oConn.Open()
            Dim oValue As Object = NewCommand(oConn, Sql, Values).ExecuteScalar()
            If IsDBNull(oValue) Then Return Nothing
            Return oValue
        End Using
    End Function

    Public Function Table(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
        Dim oTable As New DataTable
        Using oConn As New OleDbConnection(mvarConnectionString)
            oConn.Open()
            Using oAdapter As New OleDbDataAdapter(NewCommand(oConn, Sql, Values))
                oAdapter.Fill(oTable)
            End Using
        End Using
        Return oTable
    End Function
End Class
