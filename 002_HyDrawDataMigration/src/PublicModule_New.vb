Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO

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

    ''' <summary>The menu folders of the chosen library in the source library.</summary>
    Public tempMenuDataTable As New DataTable

    ''' <summary>
    ''' The application of a library, by the names the import uses: 1, 2 or 3 for the hydraulic,
    ''' pneumatic and electrical symbols, otherwise 0 (every application).
    ''' </summary>
    Public Function FindAppID(ByVal LibraryName As String) As Integer
        Return Array.IndexOf({"Hydraulic Symbols", "Pneumatic Symbols", "Electrical Symbols"}, LibraryName) + 1
    End Function

    ''' <summary>
    ''' Keeps the caller's list itself, so later changes to it are seen through RepDrNameColl.
    ''' </summary>
    Public Sub GetReplaceDrName(ByVal NewColl As List(Of String))
        RepDrNameColl = NewColl
    End Sub

    ''' <summary>
    ''' The source library's symbol library Libraryname: its folder in the source Symbol Library.
    ''' </summary>
    Private Function SourceLibraryPath(ByVal Libraryname As String) As String
        Return SourceSymbolLibraryPath & "\" & Libraryname
    End Function

    ''' <summary>
    ''' The menu folders (GN_MENUDATA) of the source library's symbol library Libraryname.
    ''' </summary>
    Public Function FetchMenuDataTable(ByVal Libraryname As String) As DataTable
        Dim oTable As New DataTable
        Using oradapter As New OleDbDataAdapter("Select * from GN_MENUDATA", "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceLibraryPath(Libraryname) & "\MenuData\" & DataBaseName)
            oradapter.Fill(oTable)
        End Using
        Return oTable
    End Function

    ''' <summary>
    ''' The gif images of the given new and modified symbols of the source library's symbol library
    ''' Libraryname, with the menu node and folder path of each.
    ''' </summary>
    Public Function FetchImages(ByVal Libraryname As String, ByVal NewsymbolDT As DataTable, ByVal ModifiedSymbolDT As DataTable) As BindingList(Of ImageData)
        Dim ImageDataColl As New BindingList(Of ImageData)
        For Each oTable As DataTable In {NewsymbolDT, ModifiedSymbolDT}
            For Each oRow As DataRow In oTable.Rows
                Dim oImageData As New ImageData
                oImageData.DrawingName = oRow("DrawingName")
                oImageData.NodeID = oRow("NodeID")
                oImageData.Path = oRow("Path")
                oImageData.IsNewSymbols = oTable Is NewsymbolDT
                oImageData.Image = File.ReadAllBytes(SourceLibraryPath(Libraryname) & "\Symbols\" & oRow("Path") & "\" & oRow("Path") & "gif\" & oRow("DrawingName") & ".gif")
                ImageDataColl.Add(oImageData)
            Next
        Next
        Return ImageDataColl
    End Function

    ''' <summary>
    ''' The dwg files of the named symbols (of all symbols of ModifiedSymbolDT when the whole library
    ''' is updated) of the source library's symbol library Libraryname.
    ''' </summary>
    Public Function FetchUpdatedVisioFiles(ByVal Libraryname As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbolDT As DataTable, ByVal IsVisioFile As Boolean) As IList(Of VisioFilesData)
        Dim VisioFiles As New List(Of VisioFilesData)
        For Each oRow As DataRow In FetchDatabaseForModifiedSymbolsAndServerDate(String.Empty, Libraryname, CollArray, IsWholeLibUpdated, String.Empty, ModifiedSymbolDT).Rows
            Dim oVisioFile As New VisioFilesData
            oVisioFile.Drawingname = oRow("DrawingName")
            oVisioFile.NodeID = oRow("NodeID")
            oVisioFile.Path = oRow("Path")
            oVisioFile.VisioFile = File.ReadAllBytes(SourceLibraryPath(Libraryname) & "\Symbols\" & oRow("Path") & "\" & oRow("Path") & "dwg\" & oRow("DrawingName") & ".dwg")
            VisioFiles.Add(oVisioFile)
        Next
        Return VisioFiles
    End Function

    ''' <summary>
    ''' The page rows of the named symbols (of all symbols of ModifiedSymbolDT when the whole library
    ''' is updated) in the source library's symbol library librarayName.
    ''' </summary>
    Public Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal HyDrawSerialNo As String, ByVal librarayName As String, ByVal CollArray As Object(), ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbolDT As DataTable) As DataTable
        Dim oPages As DataTable = New HyDrawDataManger.LibrariesData(SourceLibraryPath(librarayName) & "\MenuData\" & DataBaseName, String.Empty, Nothing).GetNumberOfUpdates()
        Dim oTable As DataTable = oPages.Clone()
        For Each oRow As DataRow In oPages.Rows
            If IsWholeLibUpdated Then
                If ModifiedSymbolDT.Select("DrawingName='" & oRow("DrawingName") & "'").Length > 0 Then oTable.ImportRow(oRow)
            ElseIf Array.IndexOf(CollArray, oRow("DrawingName")) >= 0 Then
                oTable.ImportRow(oRow)
            End If
        Next
        Return oTable
    End Function

    ''' <summary>
    ''' Writes the fetched gif images of the named symbols and every fetched dwg file into their
    ''' folders of the installed symbol library, records the update in Last_Update_Info, then adds
    ''' the menu folders the installed library lacks and the symbols' page rows. A library the
    ''' installed side lacks is made first.
    ''' </summary>
    Public Sub SaveFilesAndUpdateDatabaseModule(ByVal DrgNamesColl As List(Of String), ByVal ImageDataCollection As BindingList(Of ImageData))
        If Not Directory.Exists(oUtility.SymbolLibraryPath & "\" & LibraryName) Then AddNewLibrary(LibraryName, String.Empty)
        Dim strSymbolLibraryPath As String = oUtility.SymbolLibraryPath & "\" & LibraryName & "\Symbols"
        For Each objImage As ImageData In ImageDataCollection
            If DrgNamesColl.Contains(objImage.DrawingName) Then
                objImage.IsUpdated = True
                SaveFiles(strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "gif", objImage.DrawingName & ".gif", objImage.Image)
            End If
        Next
        For Each objVisio As VisioFilesData In VisioDataCollection
            SaveFiles(strSymbolLibraryPath & "\" & objVisio.Path & "\" & objVisio.Path & "dwg", objVisio.Drawingname & ".dwg", objVisio.VisioFile)
        Next
        UpdateDateInLastUpdateInfoForDWG(Date.Now)
        Dim oLibraryData As New HyDrawDataManger.LibrariesData(oUtility.SymbolLibraryPath & "\" & LibraryName & "\MenuData\" & DataBaseName, String.Empty, Nothing)
        For Each DrawingName As String In DrgNamesColl
            UpdateMenuDataTable(oLibraryData, DrawingName)
            UpdatePageDataTable(oLibraryData, DrawingName)
        Next
        oLibraryData.Dispose()
    End Sub

    Private Sub SaveFiles(ByVal Folder As String, ByVal FileName As String, ByVal imgOrVisio As Byte())
        Directory.CreateDirectory(Folder)
        File.WriteAllBytes(Folder & "\" & FileName, imgOrVisio)
    End Sub

    ''' <summary>
    ''' Walks up the source menu from the drawing's folder to the first folder the installed library
    ''' holds (or the top), then adds the missing folders top-down, each after the folder that
    ''' precedes it in the source.
    ''' </summary>
    Private Sub UpdateMenuDataTable(ByVal oLibraryData As HyDrawDataManger.LibrariesData, ByVal DrawingName As String)
        Dim Matches() As DataRow = PageDataTableWithUpdates.Select("DrawingName='" & DrawingName & "'")
        If Matches.Length = 0 Then Exit Sub
        Dim FolderRows As New List(Of DataRow)
        Dim row As DataRow = tempMenuDataTable.Select("NodeID=" & Matches(0)("NodeID"))(0)
        Do While oLibraryData.GetRowCountInMenuData(row("FolderID").ToString) = 0
            FolderRows.Insert(0, row)
            If row("ParentID") = 0 Then Exit Do
            row = tempMenuDataTable.Select("NodeID=" & row("ParentID"))(0)
        Loop
        For Each row In FolderRows
            Dim ParentID As Integer = 0
            If row("ParentID") <> 0 Then ParentID = oLibraryData.GetNodeIdFromMenuData(tempMenuDataTable.Select("NodeID=" & row("ParentID"))(0)("FolderID").ToString)
            Dim SortOrder As Integer = row("SortOrder")
            Dim PrecedingRows() As DataRow = tempMenuDataTable.Select("SortOrder<" & SortOrder & " AND ParentID=" & row("ParentID"), "SortOrder DESC")
            If PrecedingRows.Length > 0 Then
                SortOrder = oLibraryData.GetMenuSortOrder(oLibraryData.GetNodeIdFromMenuData(PrecedingRows(0)("FolderID").ToString))
                oLibraryData.MakeSpaceForMenuBelow(SortOrder, ParentID)
                SortOrder = SortOrder + 1
            End If
            oLibraryData.AddMenuItem(ParentID, row("NodeName"), row("IsStackable"), SortOrder, row("FolderID").ToString)
        Next
    End Sub

    ''' <summary>
    ''' Updates or adds the drawing's page row, under the installed menu folder of its source folder.
    ''' An updated row is stamped VEST now; a new one keeps the source's VESTModified.
    ''' </summary>
    Private Sub UpdatePageDataTable(ByVal oLibraryData As HyDrawDataManger.LibrariesData, ByVal DrawingName As String)
        For Each row As DataRow In PageDataTableWithUpdates.Select("DrawingName='" & DrawingName & "'")
            Dim NodeId As Integer = oLibraryData.GetNodeIdFromMenuData(tempMenuDataTable.Select("NodeID=" & row("NodeID"))(0)("FolderID").ToString)
            Dim iDisplayOrder As Integer = 1
            Integer.TryParse(row("DisplayOrder").ToString, iDisplayOrder)
            If oLibraryData.GetCountByDrawingName(DrawingName) > 0 Then
                oLibraryData.UpdatePageDataNew(DrawingName, NodeId, row("Path"), row("IsStackable"), row("ComponentTypeID"), row("ApplicationID"), row("DateCreated"), row("DateModified"), Date.Now, "VEST")
            Else
                Dim VESTModified As Object = row("VESTModified")
                If IsDBNull(VESTModified) Then VESTModified = row("DateModified")
                oLibraryData.AddNewSymbolDataNew(DrawingName, NodeId, row("Path"), row("ApplicationID"), row("ComponentTypeID"), row("IsStackable"), row("DateCreated"), row("DateModified"), iDisplayOrder, VESTModified, "VEST")
            End If
            Exit For
        Next
    End Sub
End Module
