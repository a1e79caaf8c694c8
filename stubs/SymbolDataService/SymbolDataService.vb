' Stand-in for the maker's symbol data service, the web service that 003_GarleFen's Update Symbol
' Library dialog reaches through HyDrawDataService.HyDrawDataServiceClient. It hosts the same
' contract (the contract file of 003 is linked in) over plain HTTP on 127.0.0.1 and answers from a
' folder that holds the symbol libraries it serves:
'   <folder>\ComponentData.mdb                      the component types (ComponentTypes; a
'                                                   ComponentType_IT column is optional)
'   <folder>\<Library>\MenuData\<Database>.mdb      the library's menu and page tables
'   <folder>\<Library>\Symbols\<Path>\<Path>gif\<DrawingName>.gif, <Path>dwg\*.dwg, <Path>vss\*.vss
' Every .mdb is an SQLite file read through the Access stand-in (stubs/OleDb). Serial numbers and
' disk IDs are taken and not checked. Start: mono SymbolDataService.exe <folder> [port] (port 8733).
Imports System.Data.OleDb
Imports System.IO
Imports System.ServiceModel
Imports SymbolDataService.HyDrawDataService

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, UseSynchronizationContext:=False, IncludeExceptionDetailInFaults:=True)>
Public Class SymbolDataService
    Implements IHyDrawDataService

    Private ReadOnly mvarFolder As String

    Public Sub New(ByVal Folder As String)
        mvarFolder = Folder
    End Sub

    ''' <summary>
    ''' Hosts a service over Folder at http://127.0.0.1:Port/HyDrawDataService; Close the host to stop.
    ''' </summary>
    Public Shared Function Start(ByVal Folder As String, ByVal Port As Integer) As ServiceHost
        Dim oBinding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue, .MaxBufferSize = Integer.MaxValue}
        oBinding.ReaderQuotas = Xml.XmlDictionaryReaderQuotas.Max
        Dim oHost As New ServiceHost(New SymbolDataService(Folder))
        oHost.AddServiceEndpoint(GetType(IHyDrawDataService), oBinding, "http://127.0.0.1:" & Port & "/HyDrawDataService")
        oHost.Open()
        Return oHost
    End Function

#Region "Folder"
    Private Function Query(ByVal DatabaseFile As String, ByVal TableName As String, ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
        Dim oTable As New DataTable(TableName)
        Using oConn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DatabaseFile)
            oConn.Open()
            Dim oCmd As New OleDbCommand(Sql, oConn)
            For Each oValue As Object In Values
                oCmd.Parameters.AddWithValue("?", oValue)
            Next
            Using oAdapter As New OleDbDataAdapter(oCmd)
                oAdapter.Fill(oTable)
            End Using
        End Using
        Return oTable
    End Function

    Private Function LibraryFolder(ByVal LibraryName As String) As String
        Dim Folder As String = Path.Combine(mvarFolder, LibraryName)
        If Not Directory.Exists(Folder) Then Throw New FaultException("No symbol library " & LibraryName)
        Return Folder
    End Function

    Private Function Database(ByVal LibraryName As String) As String
        Return Directory.GetFiles(Path.Combine(LibraryFolder(LibraryName), "MenuData"), "*.mdb")(0)
    End Function

    Private Function PageTable(ByVal LibraryName As String) As DataTable
        Return Query(Database(LibraryName), "GN_PAGEDATA", "Select * from GN_PAGEDATA")
    End Function

    Private Function PageValue(ByVal LibraryName As String, ByVal Column As String, ByVal DrawingName As String) As Object
        Dim oRows() As DataRow = PageTable(LibraryName).Select("DrawingName='" & DrawingName.Replace("'", "''") & "'")
        If oRows.Length = 0 Then Throw New FaultException("No symbol " & DrawingName & " in " & LibraryName)
        Return oRows(0)(Column)
    End Function

    ''' <summary>
    ''' The page rows of the library for the names asked for (Nothing entries left out) that Listed
    ''' holds, or for every symbol that Listed holds when IsWhole.
    ''' </summary>
    Private Function Pages(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWhole As Boolean, ByVal Listed As DataTable) As DataTable
        Dim Names As New HashSet(Of String)(From oRow As DataRow In Listed.Rows Select CStr(oRow("DrawingName")))
        If Not IsWhole Then Names.IntersectWith(From Name As Object In If(DrawingNames, {}) Where Name IsNot Nothing Select CStr(Name))
        Dim oPages As DataTable = PageTable(LibraryName)
        For Each oRow As DataRow In oPages.Select()
            If Not Names.Contains(CStr(oRow("DrawingName"))) Then oPages.Rows.Remove(oRow)
        Next
        Return oPages
    End Function

    ''' <summary>
    ''' The page rows of the symbols made (IsNew) or else changed since a date.
    ''' </summary>
    Private Function PagesSince(ByVal LibraryName As String, ByVal Since As Date, ByVal IsNew As Boolean) As DataTable
        Dim oPages As DataTable = PageTable(LibraryName)
        For Each oRow As DataRow In oPages.Select()
            If (oRow("DateCreated") > Since) <> IsNew OrElse oRow("DateModified") <= Since Then oPages.Rows.Remove(oRow)
        Next
        Return oPages
    End Function

    Private Function SymbolFile(ByVal LibraryName As String, ByVal oPage As DataRow, ByVal Kind As String) As String
        Return Path.Combine(LibraryFolder(LibraryName), "Symbols", oPage("Path"), oPage("Path") & Kind, oPage("DrawingName") & "." & Kind)
    End Function

    Private Function Images(ByVal LibraryName As String, ByVal oPages As DataTable, ByVal IsNew As Boolean) As IEnumerable(Of ImageData)
        Return From oPage As DataRow In oPages.Rows
               Let GifFile = SymbolFile(LibraryName, oPage, "gif")
               Select New ImageData With {.DrawingName = oPage("DrawingName"), .NodeID = oPage("NodeID"), .Path = oPage("Path"), .IsNewSymbols = IsNew,
                                          .Image = If(File.Exists(GifFile), File.ReadAllBytes(GifFile), Nothing)}
    End Function

    Private Function Files(ByVal LibraryName As String, ByVal oPages As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData()
        Return (From oPage As DataRow In oPages.Rows
                Let FileName = SymbolFile(LibraryName, oPage, If(IsVisioFile, "vss", "dwg"))
                Where File.Exists(FileName)
                Select New VisioFilesData With {.Drawingname = oPage("DrawingName"), .NodeID = oPage("NodeID"), .Path = oPage("Path"), .VisioFile = File.ReadAllBytes(FileName)}).ToArray()
    End Function
#End Region

#Region "Component types"
    Public Function GetComponentTypesWithSymbol_UNI(ByVal SerialNo As String, ByVal ApplicationID As Integer, ByVal SymbolTypesOnly As Boolean, ByVal Language As String) As DataTable Implements IHyDrawDataService.GetComponentTypesWithSymbol_UNI
        Dim oTypes As DataTable = Query(Path.Combine(mvarFolder, "ComponentData.mdb"), "ComponentTypes", "Select * from ComponentTypes where ApplicationID=? and (HasSymbol=True or ?=False)", ApplicationID, SymbolTypesOnly)
        If Not oTypes.Columns.Contains("ComponentType_IT") Then oTypes.Columns.Add("ComponentType_IT", GetType(String), "ComponentType")
        Return oTypes.DefaultView.ToTable("ComponentTypes", False, "ComponentTypeID", "ComponentType", "ComponentType_IT")
    End Function

    Public Function GetComponentTypesWithSymbol(ByVal ApplicationID As Integer) As DataTable Implements IHyDrawDataService.GetComponentTypesWithSymbol
        Return GetComponentTypesWithSymbol_UNI(String.Empty, ApplicationID, True, String.Empty)
    End Function

    Public Function GetCompTypeFromCompTypeID(ByVal ComponentTypeID As Integer) As String Implements IHyDrawDataService.GetCompTypeFromCompTypeID
        Dim oTypes As DataTable = Query(Path.Combine(mvarFolder, "ComponentData.mdb"), "ComponentTypes", "Select ComponentType from ComponentTypes where ComponentTypeID=?", ComponentTypeID)
        Return If(oTypes.Rows.Count = 0, String.Empty, CStr(oTypes.Rows(0)(0)))
    End Function
#End Region

#Region "Libraries"
    ''' <summary>
    ''' The library's page table. Its dates are UTC clock times; they go out as this computer's
    ''' times, which the client takes back to UTC.
    ''' </summary>
    Public Function GetNumberOfUpdates_newByLibraryName(ByVal LibraryName As String) As DataTable Implements IHyDrawDataService.GetNumberOfUpdates_newByLibraryName
        Dim oPages As DataTable = PageTable(LibraryName)
        For Each oRow As DataRow In oPages.Rows
            For Each Column As String In {"DateCreated", "DateModified", "VESTModified"}
                If Not IsDBNull(oRow(Column)) Then oRow(Column) = Date.SpecifyKind(oRow(Column), DateTimeKind.Utc).ToLocalTime()
            Next
        Next
        Return oPages
    End Function

    Public Function FetchMenuDataTable(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchMenuDataTable
        Return Query(Database(LibraryName), "GN_MENUDATA", "Select * from GN_MENUDATA")
    End Function

    Public Function FetchImages_new(ByVal LibraryName As String, ByVal NewSymbols As DataTable, ByVal ModifiedSymbols As DataTable) As ImageData() Implements IHyDrawDataService.FetchImages_new
        Return Images(LibraryName, Pages(LibraryName, Nothing, True, NewSymbols), True).Concat(Images(LibraryName, Pages(LibraryName, Nothing, True, ModifiedSymbols), False)).ToArray()
    End Function

    Public Function FetchUpdatedVisioFiles_new(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbols As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles_new
        Return Files(LibraryName, Pages(LibraryName, DrawingNames, IsWholeLibUpdated, ModifiedSymbols), IsVisioFile)
    End Function

    Public Function FetchNewVisioFiles_new(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal NewSymbols As DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles_new
        Return Files(LibraryName, Pages(LibraryName, DrawingNames, IsWholeLibUpdated, NewSymbols), IsVisioFile)
    End Function

    Public Function FetchDatabaseForModifiedSymbolsAndServerDate_new(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbols As DataTable) As DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate_new
        Return Pages(LibraryName, DrawingNames, IsWholeLibUpdated, ModifiedSymbols)
    End Function

    Public Function FetchDatabaseForNewSymbolsAndServerDate_new(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal NewSymbols As DataTable) As DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate_new
        Return Pages(LibraryName, DrawingNames, IsWholeLibUpdated, NewSymbols)
    End Function

    Public Function GetDateModifiedOfSelectedItemByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Date Implements IHyDrawDataService.GetDateModifiedOfSelectedItemByLibraryName
        Return PageValue(LibraryName, "DateModified", DrawingName)
    End Function

    Public Function GetVESTModifiedOfSelectedItemByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Date Implements IHyDrawDataService.GetVESTModifiedOfSelectedItemByLibraryName
        Return PageValue(LibraryName, "VESTModified", DrawingName)
    End Function

    Public Function GetDateCreatedOfSelectedItemByLibrary(ByVal LibraryName As String, ByVal DrawingName As String) As Date Implements IHyDrawDataService.GetDateCreatedOfSelectedItemByLibrary
        Return PageValue(LibraryName, "DateCreated", DrawingName)
    End Function

    Public Function GetComponentTypeIDByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Integer Implements IHyDrawDataService.GetComponentTypeIDByLibraryName
        Return PageValue(LibraryName, "ComponentTypeID", DrawingName)
    End Function

    Public Function GetPathByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As String Implements IHyDrawDataService.GetPathByLibraryName
        Return PageValue(LibraryName, "Path", DrawingName)
    End Function
#End Region

#Region "Updates since a date"
    Public Function TotalUpdatedSymbols(ByVal LibraryName As String, ByVal UpdatedServerDate As Date, ByRef LastModifiedDateOnServer As Date) As Integer Implements IHyDrawDataService.TotalUpdatedSymbols
        Dim oPages As DataTable = PageTable(LibraryName)
        LastModifiedDateOnServer = If(oPages.Compute("Max(DateModified)", String.Empty), Date.MinValue)
        Return oPages.Select("DateModified > #" & UpdatedServerDate.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#").Length
    End Function

    Public Function FetchImages(ByVal LibraryName As String, ByVal UpdatedServerDate As Date) As ImageData() Implements IHyDrawDataService.FetchImages
        Return Images(LibraryName, PagesSince(LibraryName, UpdatedServerDate, True), True).Concat(Images(LibraryName, PagesSince(LibraryName, UpdatedServerDate, False), False)).ToArray()
    End Function

    Public Function FetchUpdatedVisioFiles(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles
        Return Files(LibraryName, Pages(LibraryName, DrawingNames, IsWholeLibUpdated, PagesSince(LibraryName, UpdatedServerDate, False)), IsVisioFile)
    End Function

    Public Function FetchNewVisioFiles(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles
        Return Files(LibraryName, Pages(LibraryName, DrawingNames, IsWholeLibUpdated, PagesSince(LibraryName, UpdatedServerDate, True)), IsVisioFile)
    End Function

    ''' <summary>
    ''' UpdatedServerDate comes back as the service's time of the answer.
    ''' </summary>
    Public Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate
        Dim oPages As DataTable = Pages(LibraryName, DrawingNames, IsWholeLibUpdated, PagesSince(LibraryName, UpdatedServerDate, False))
        UpdatedServerDate = Date.UtcNow
        Return oPages
    End Function

    Public Function FetchDatabaseForNewSymbolsAndServerDate(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate
        Dim oPages As DataTable = Pages(LibraryName, DrawingNames, IsWholeLibUpdated, PagesSince(LibraryName, UpdatedServerDate, True))
        UpdatedServerDate = Date.UtcNow
        Return oPages
    End Function
#End Region
End Class

Module Program
    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.WriteLine("Usage: SymbolDataService.exe <folder> [port]")
            Return 1
        End If
        Dim oHost As ServiceModel.ServiceHost = SymbolDataService.Start(args(0), If(args.Length > 1, CInt(args(1)), 8733))
        Console.WriteLine("Serving " & args(0) & " at " & oHost.Description.Endpoints(0).Address.ToString() & "; Enter stops.")
        If Console.ReadLine() Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
        oHost.Close()
        Return 0
    End Function
End Module
