Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>
''' Makes libraries for the tests from the schemas that ship with the data layer, in the test run's
''' temp folder: the Data folder with its three databases, and symbol libraries with their MenuData.
''' </summary>
Public Module TestLibrary
    Private ReadOnly SchemaFolder As String = Path.Combine(Path.GetDirectoryName(GetType(TestLibrary).Assembly.Location), "Schemas")

    Public Sub MakeDatabase(ByVal DatabaseFile As String, ByVal Schema As String, ByVal ParamArray Statements() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(DatabaseFile))
        File.WriteAllBytes(DatabaseFile, {})
        Run(DatabaseFile, {File.ReadAllText(Path.Combine(SchemaFolder, Schema & ".sql"))}.Concat(Statements).ToArray())
    End Sub

    ''' <summary>
    ''' A new library folder; its Data folder path is returned.
    ''' </summary>
    Public Function NewLibrary(ByVal Name As String) As String
        Dim DataPath As String = Path.Combine(Root(), Name & Guid.NewGuid().ToString("N").Substring(0, 6), "Data")
        MakeDatabase(Path.Combine(DataPath, "ComponentData.mdb"), "ComponentData")
        MakeDatabase(Path.Combine(DataPath, "GeometryData.mdb"), "GeometryData")
        MakeDatabase(Path.Combine(DataPath, "HyDrawData.mdb"), "HyDrawData")
        Return DataPath
    End Function

    ''' <summary>
    ''' Runs statements on one of a library's databases.
    ''' </summary>
    Public Sub Run(ByVal DatabaseFile As String, ByVal ParamArray Statements() As String)
        Using oConn As New SqliteConnection("Data Source=" & DatabaseFile & ";FailIfMissing=True")
            oConn.Open()
            For Each Sql As String In Statements
                Using oCmd As New SqliteCommand(Sql, oConn)
                    oCmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Function Query(ByVal DatabaseFile As String, ByVal Sql As String) As Object
        Using oConn As New SqliteConnection("Data Source=" & DatabaseFile & ";FailIfMissing=True")
            oConn.Open()
            Using oCmd As New SqliteCommand(Sql, oConn)
                Return oCmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
