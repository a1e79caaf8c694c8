Imports HyDrawLibraryManager_Utility

''' <summary>
''' The general data of a library: HyDrawData.mdb in its Data folder (the symbol libraries, the
''' applications and the data's unit). An empty data path means the installed library
''' (CUtility.DataPath).
''' </summary>
Public Class HyDrawGenData
    Implements IDisposable

    Private ReadOnly mvarDatabase As AccessDatabase

    Public Sub New(Optional ByVal DataPath As String = "", Optional ByVal Connection As Object = Nothing)
        If String.IsNullOrEmpty(DataPath) Then DataPath = New CUtility().DataPath
        mvarDatabase = New AccessDatabase(DataPath & "\HyDrawData.mdb")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' Registers a symbol library whose menu database and symbols lie in the folder SymbolLibraryPath
    ''' of the symbol library path; a library already registered under this name is left as it is.
    ''' </summary>
    Public Sub AddLibrary(ByVal LibraryName As String, ByVal DatabaseName As String, ByVal SymbolLibraryPath As String, ByVal IsUserData As Integer, ByVal IsDefaultData As Integer, ByVal IsSubSystem As Integer)
        If Not isLibraryExist(LibraryName) Then
            mvarDatabase.Execute("Insert into LibraryDetails(LibraryName,DatabaseName,SymbolLibraryPath,IsUserData,IsDefaultData,IsSubSystem) Values(?,?,?,?,?,?)",
                                 LibraryName, DatabaseName, SymbolLibraryPath, IsUserData <> 0, IsDefaultData <> 0, IsSubSystem <> 0)
        End If
    End Sub

    Public Function GetLibraryDetailsList() As DataTable
        Return mvarDatabase.Table("Select * from LibraryDetails order by LibraryName")
    End Function

    ''' <summary>
    ''' 0 when no library has this name.
    ''' </summary>
    Public Function GetLibraryID(ByVal LibraryName As String) As Integer
        Dim ID As Object = mvarDatabase.Scalar("Select ID from LibraryDetails where LibraryName=?", LibraryName)
        Return If(ID Is Nothing, 0, CInt(ID))
    End Function

    Public Function isLibraryExist(ByVal LibraryName As String) As Boolean
        Return GetLibraryID(LibraryName) <> 0
    End Function

    Public Function GetApplicationName(ByVal ApplicationID As Integer) As String
        Return CStr(mvarDatabase.Scalar("Select ApplicationName from Applications where ApplicationID=?", ApplicationID))
    End Function

    ''' <summary>
    ''' 0 for a name that is not an application (Hydraulic, Pneumatic, Electrical).
    ''' </summary>
    Public Function GetApplicationID(ByVal ApplicationName As String) As Integer
        Dim ID As Object = mvarDatabase.Scalar("Select ApplicationID from Applications where ApplicationName=?", ApplicationName)
        Return If(ID Is Nothing, 0, CInt(ID))
    End Function

    ''' <summary>
    ''' The unit the library's values are stored in; imperial where the library names none.
    ''' </summary>
    Public Function GetCurrentDataUnitType() As Settings.EnumUnitType
        Dim UnitType As Object = mvarDatabase.Scalar("Select UnitType from DataUnit")
        If UnitType Is Nothing Then Return Settings.EnumUnitType.kImperial
        Return CType(CInt(UnitType), Settings.EnumUnitType)
    End Function
End Class

''' <summary>
''' The connection lines of a library (HyDrawData.mdb); its callers read those tables directly.
''' </summary>
Public Class ConnectionLineData
End Class
