Imports HyDrawDataManger
Imports System.Data.OleDb
Friend Class CLibraryList
    ''' <summary>
    ''' Parallel arrays: index i across all seven holds one library, and RedimArrays keeps their
    ''' upper bounds equal to mvarCount.
    ''' </summary>
    Private mvarLibraryId() As String
    Private mvarLibraryName() As String
    Private mvarDatabaseName() As String
    Private mvarDatabasePath() As String
    Private mvarSymbolLibraryPath() As String
    ''' <summary>
    ''' The Boolean flags are stored as strings ("True"/"False") and turned back into Boolean by
    ''' GetIsUserData and GetIsDefaultData.
    ''' </summary>
    Private mvarIsUserData() As String
    Private mvarIsDefaultData() As String
    ''' <summary>
    ''' Number of libraries loaded, which is also the highest filled index; as a Short, going past
    ''' 32767 rows raises an overflow error in RedimArrays.
    ''' </summary>
    Private mvarCount As Short
    Private ostrRootFolder As String

    ''' <summary>
    ''' Copies each LibraryDetails row into the arrays, in the LibraryName order set by the query;
    ''' it needs the arrays to be sized by Class_Initialize_Renamed first.
    ''' </summary>
    Private Sub GetLibraryData()
        Dim CurDir As String = String.Empty
        Dim strDataBaseName, strLibraryId, strLibraryName As String
        Dim strRoot As String
        Dim strDataBasePath As Object = String.Empty
        Dim strLibraryPath As String
        Dim IsUserData As Boolean
        Dim IsDefaultData As Boolean
        Dim oHyDrawGenData As New HyDrawGenData(ostrRootFolder & "\Data", Nothing)

        Dim dt As DataTable = GetLibraryDetailsList(SourceDataPath)
        For counter As Integer = 0 To dt.Rows.Count - 1

            strLibraryId = dt.Rows(counter)("ID")
            strLibraryName = dt.Rows(counter)("LibraryName")
            strDataBaseName = dt.Rows(counter)("DatabaseName")
            ' The symbol folder and the menu database path are built from the same base:
            ' base\LibraryName\Symbols and base\LibraryName\MenuData\DatabaseName.
            strLibraryPath = strDataBasePath & "\" & strLibraryName & "\Symbols"
            IsUserData = dt.Rows(counter)("IsUserData")
            IsDefaultData = dt.Rows(counter)("IsDefaultData")
            strRoot = strDataBasePath & "\" & strLibraryName & "\MenuData\" & strDataBaseName

            ' Grows every array by one before the writes below, so the first row lands at index 1,
            ' the second at 2, and so on.
            RedimArrays()
            mvarLibraryId(mvarCount) = strLibraryId
            mvarLibraryName(mvarCount) = strLibraryName
            mvarDatabaseName(mvarCount) = strDataBaseName
            mvarDatabasePath(mvarCount) = strRoot
            mvarSymbolLibraryPath(mvarCount) = strLibraryPath
            mvarIsUserData(mvarCount) = IsUserData
            mvarIsDefaultData(mvarCount) = IsDefaultData
        Next counter

        dt.Dispose()
        dt = Nothing
        oHyDrawGenData.Dispose()
        oHyDrawGenData = Nothing
    End Sub

    ''' <summary>
    ''' Opens path\HyDrawData.mdb through the ACE OLE DB provider and returns LibraryDetails rows
    ''' sorted by LibraryName, leaving out sub-system libraries where that column can be queried.
    ''' </summary>
    Public Function GetLibraryDetailsList(ByVal path As String) As DataTable
        Dim sSql As String = "Select * from LibraryDetails where IsSubSystem=false order by LibraryName "
        Dim dt As DataTable
        dt = New DataTable
        Dim strconnection As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & path & "\HyDrawData.mdb"
        Using con As OleDbConnection = New OleDbConnection(strconnection)
            con.Open()
            Using da As OleDbDataAdapter = New OleDbDataAdapter(sSql, con)
                Try
                    da.Fill(dt)
                Catch ex As Exception
                    ' Any failure of the filtered query, such as a database with no IsSubSystem
                    ' column, falls back to loading every library on the same open connection into
                    ' the same table.
                    sSql = "Select * from LibraryDetails order by LibraryName"
                    Using da1 As OleDbDataAdapter = New OleDbDataAdapter(sSql, con)
                        da1.Fill(dt)
                    End Using
                End Try
            End Using
            con.Close()
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' Raises mvarCount and extends all seven arrays to that bound, keeping existing entries;
    ''' example: with mvarCount 2, bounds become 3 and index 3 is free.
    ''' </summary>
    Private Sub RedimArrays()
        mvarCount = mvarCount + 1
        ReDim Preserve mvarLibraryId(mvarCount)
        ReDim Preserve mvarLibraryName(mvarCount)
        ReDim Preserve mvarDatabaseName(mvarCount)
        ReDim Preserve mvarDatabasePath(mvarCount)
        ReDim Preserve mvarSymbolLibraryPath(mvarCount)
        ReDim Preserve mvarIsUserData(mvarCount)
        ReDim Preserve mvarIsDefaultData(mvarCount)
    End Sub

    ''' <summary>
    ''' Sets each array to a single unused slot 0 with a count of zero, then loads the data, so the
    ''' list is full as soon as construction ends.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        mvarCount = 0
        ReDim mvarLibraryId(mvarCount)
        ReDim mvarLibraryName(mvarCount)
        ReDim mvarDatabaseName(mvarCount)
        ReDim mvarDatabasePath(mvarCount)
        ReDim mvarSymbolLibraryPath(mvarCount)
        ReDim mvarIsUserData(mvarCount)
        ReDim mvarIsDefaultData(mvarCount)
        GetLibraryData()

    End Sub

    ''' <summary>
    ''' The root folder is saved before initialization because GetLibraryData uses it.
    ''' </summary>
    Public Sub New(ByVal strRootFolder As String)
        ostrRootFolder = strRootFolder
        Class_Initialize_Renamed()
    End Sub

    Public Function getCount() As Short
        getCount = mvarCount
    End Function

    ''' <summary>
    ''' Valid indexes run from 1 to getCount(); index 0 returns Nothing, and higher indexes throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Function GetLibraryID(ByVal Index As Short) As String
        GetLibraryID = mvarLibraryId(Index)
    End Function

    Public Function GetLibraryName(ByVal Index As Short) As String
        GetLibraryName = mvarLibraryName(Index)
    End Function

    Public Function GetDataBaseName(ByVal Index As Short) As String
        GetDataBaseName = mvarDatabaseName(Index)
    End Function

    Public Function GetDataBasePath(ByVal Index As Short) As String
        GetDataBasePath = mvarDatabasePath(Index)
    End Function

    Public Function GetSymbolLibraryPath(ByVal Index As Short) As String
        GetSymbolLibraryPath = mvarSymbolLibraryPath(Index)
    End Function
    ''' <summary>
    ''' The implicit String-to-Boolean conversion succeeds only because these slots were written
    ''' from Boolean values.
    ''' </summary>
    Public Function GetIsUserData(ByVal Index As Short) As Boolean
        GetIsUserData = mvarIsUserData(Index)
    End Function
    Public Function GetIsDefaultData(ByVal Index As Short) As Boolean
        GetIsDefaultData = mvarIsDefaultData(Index)
    End Function


End Class
