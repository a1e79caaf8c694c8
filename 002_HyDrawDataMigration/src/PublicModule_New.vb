Imports System.ComponentModel
Imports System.Data.OleDb

''' <summary>
''' The program's shared state: the installed library's settings, the string table, the connection
''' that PublicModule's routines open, and what the Symbols tab and Compare hand to each other.
''' </summary>
Module PublicModule_New

    ''' <summary>The installed (destination) library's settings.</summary>
    Public oUtility As New HyDrawLibraryManager_Utility.CUtility

    ''' <summary>The user interface texts; each tab replaces it with a new one.</summary>
    Public oresmanager As New VestLocalization.ResManager

    ''' <summary>The connection that PublicModule's routines assign and close.</summary>
    Public oConn As OleDbConnection

    ''' <summary>Destination ModelCodeID to source LibraryID of the models linked to a symbol.</summary>
    Public DesModelCodeIDList As New Dictionary(Of Integer, Integer)

    ''' <summary>The installed library's Symbol Library folder.</summary>
    Public symbolLibPath As String

    ''' <summary>The symbol library chosen on the Symbols tab.</summary>
    Public LibraryName As String

    Public RepCount As Integer = 0

    ''' <summary>The names of the symbols imported through Compare.</summary>
    Public RepDrNameColl As List(Of String)

    Public ModifiedSymbolDT As New DataTable
    Public VisioDataCollection As New BindingList(Of VisioFilesData)
    Public PageDataTableWithUpdates As New DataTable

    ''' <summary>
    ''' Keeps the caller's list itself, so later changes to it are seen through RepDrNameColl.
    ''' </summary>
    Public Sub GetReplaceDrName(ByVal NewColl As List(Of String))
        RepDrNameColl = NewColl
    End Sub

    ''' <summary>
    ''' The dwg files of the named symbols of the source library's symbol library Libraryname.
    ''' </summary>
    Public Function FetchUpdatedVisioFiles(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbolDT As DataTable, ByVal IsVisioFile As Boolean) As IList(Of VisioFilesData)
        Throw New NotImplementedException("The Symbols tab's import is not written yet.")
    End Function

    ''' <summary>
    ''' The page rows of the named symbols in the source library's symbol library librarayName.
    ''' </summary>
    Public Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbolDT As DataTable) As DataTable
        Throw New NotImplementedException("The Symbols tab's import is not written yet.")
    End Function

    ''' <summary>
    ''' Writes the fetched files and page rows of the named symbols into the installed library.
    ''' </summary>
    Public Sub SaveFilesAndUpdateDatabaseModule(ByVal DrgNamesColl As List(Of String), ByVal ImageDataCollection As BindingList(Of ImageData))
        Throw New NotImplementedException("The Symbols tab's import is not written yet.")
    End Sub
End Module
