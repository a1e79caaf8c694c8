Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Holds the shared state and the steps that write a swapped symbol's files into the library
''' folders and then bring the library database in line with them.
''' </summary>
Module PublicModule

    ''' <summary> This is an instance variable for LibrariesData </summary>
    ''' <remarks> For get the LibrariesData information</remarks>
    Public oLibraryData As HyDrawDataManger.LibrariesData

    ''' <summary> This is an instance variable for CUtility </summary>
    ''' <remarks> For get the Utility information</remarks>
    Public oUtility As HyDrawLibraryManager_Utility.CUtility = New HyDrawLibraryManager_Utility.CUtility

    ''' <summary> This is a global variable for storing the ExceptionOccurred or not </summary>
    ''' <remarks> For store the ExceptionOccurred information</remarks>
    Public ExceptionOccurred As Boolean = False

    ''' <summary> This is a global variable for storing the ServiceOccuredException </summary>
    ''' <remarks> For store the ServiceOccuredException information</remarks>
    Public ServiceEx As Exception = Nothing

    ''' <summary> This is a global variable for symbol library Path </summary>
    ''' <remarks> For store the symbol library path</remarks>
    Public strSymbolLibraryPath As String
    Public LocalPAGEDATA As DataTable

#Region "Variables"

    ''' <summary> This is a string for library name </summary>
    ''' <remarks> For store the library name</remarks>
    Public LibraryName As String

    ''' <summary> This is a variable for hydraw serial no </summary>
    ''' <remarks> For store the hydraw serial no</remarks>
    Public HyDrawSerialNo As String

    Public DiskID As String
    Public oLibraryPath As String

    Public NewsymbolDT As New DataTable

    ''' <summary> This is a variable for modifed symbols information </summary>
    ''' <remarks> For store the modified symbols</remarks>
    Public ModifiedSymbolDT As New DataTable

    ''' <summary> This is a varibale for image data</summary>
    ''' <remarks> For store the imagedata</remarks>
    Public ImageDataCollection As New ComponentModel.BindingList(Of HyDrawDataService.ImageData)


    ''' <summary> This is a variable for visiodata</summary>
    ''' <remarks> For store the visio data</remarks>
    Public VisioDataCollection As New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)

#End Region
    ''' <summary>This is a public integer value </summary>
    ''' <remarks>To keep track of what's the last updated row(keeps track of current updates)</remarks>
    Public LastCount As Integer = 0
    Public PageDataTableWithUpdates As New DataTable

    ''' <summary>This is a public integer value </summary>
    ''' <remarks>To keep track of what's the last updated row(keeps track of current updates)</remarks>
    Public tempMenuDataTable As New DataTable


    ''' <summary> This is a global variable for CaptionName </summary>
    ''' <remarks> For store the caption name</remarks>
    Public DialogCaption As String = "GarleFen"


    Public RepCount As Integer = 0
#Region "METHORDS"

    'List Containing Name of Drawing That Need to be Replace
    Public RepDrNameColl As List(Of String)

    ''' <summary>
    ''' Keeps the caller's list itself, not a copy, so later changes to that list are seen through
    ''' RepDrNameColl.
    ''' </summary>
    Public Sub GetReplaceDrName(ByVal NewColl As List(Of String))
        RepDrNameColl = NewColl
    End Sub

    ''' <summary>Method to write a log file</summary>
    ''' <param name="str">contains the exception</param>
    Public Sub log(ByVal str As String)
    End Sub

    ''' <summary>Method to call whle swapping a symbol</summary>
    ''' <param name="DrgNamesColl">List of drawing Name for which swapping is done</param>
    ''' <remarks></remarks>
    Public Sub SaveFilesAndUpdateDatabaseModule(DrgNamesColl As List(Of String))
        ' Order matters: files go to disk first, then missing menu folders are added, and only
        ' then the page record. UpdatePageDataTable looks up the folder's node ID in the menu data
        ' that UpdateMenuDataTable may have just added. The image, menu and page steps use only
        ' DrgNamesColl(0), so an empty list throws.
        SaveImageFiles(DrgNamesColl)
        SaveDwgFiles(DrgNamesColl)
        ' The update date is stamped even when no matching image or page row is found.
        oLibraryData.UpdateDateInLastUpdateInfoForDWG(Date.Now)
        UpdateMenuDataTable(DrgNamesColl)
        UpdatePageDataTable(LocalPAGEDATA, DrgNamesColl)
    End Sub

    ''' <summary>Method to Save Image after swapping the symbol </summary>
    ''' <param name="DrgNamesColl">List of drawing Name for which swapping is done</param>
    ''' <remarks></remarks>
    Private Sub SaveImageFiles(ByVal DrgNamesColl As List(Of String))
        'Save the Drawings
        Dim Sourcepath As String
        Dim FSO As Object
        FSO = CreateObject("Scripting.FileSystemObject")
        Application.DoEvents()

        'Save Respective Images in gif folder
        For i = 0 To ImageDataCollection.Count - 1
            Dim objImage As HyDrawDataService.ImageData
            objImage = ImageDataCollection(i)
            ' Only the first name in the list is matched, and the Exit For below means at most one
            ' image is written per call.
            If (DrgNamesColl(0).ToString = objImage.DrawingName) Then
                ImageDataCollection(i).IsUpdated = True
                ' Folder names repeat the Path value with a suffix. For Path "Valves" the image
                ' goes to <library>\Valves\Valvesgif\<name>.gif.
                Sourcepath = strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "gif\" & objImage.DrawingName & ".gif"
                ' Every folder that may be created below, and the file itself, must resolve inside
                ' the library folder. If any does not, nothing is written for this symbol and the
                ' loop ends.
                If Not (IsInsideLibraryFolder(strSymbolLibraryPath & "\" & objImage.Path) AndAlso _
                        IsInsideLibraryFolder(strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "gif") AndAlso _
                        IsInsideLibraryFolder(strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "dwg") AndAlso _
                        IsInsideLibraryFolder(Sourcepath)) Then
                    Exit For
                End If
                Dim tmpString As Object
                If (File.Exists(Sourcepath) = True) Then
                    SaveFiles(Sourcepath, objImage.Image)
                Else
                    tmpString = strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "gif"
                    If FSO.FolderExists(tmpString) = True Then
                        SaveFiles(Sourcepath, objImage.Image)
                    Else
                        ' CreateFolder makes one level only, so the Path folder is created before
                        ' its gif and dwg subfolders.
                        tmpString = strSymbolLibraryPath & "\" & objImage.Path
                        CreateFolderpath(tmpString)
                        tmpString = strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "gif"
                        CreateFolderpath(tmpString)
                        tmpString = strSymbolLibraryPath & "\" & objImage.Path & "\" & objImage.Path & "dwg"
                        CreateFolderpath(tmpString)
                        SaveFiles(Sourcepath, objImage.Image)
                    End If
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Checks that a path resolves to a location within the symbol library folder</summary>
    ''' <param name="targetPath">contains the path to check</param>
    Private Function IsInsideLibraryFolder(ByVal targetPath As String) As Boolean
        Try
            ' The trailing separator keeps a sibling such as C:\Lib2 from passing as inside
            ' C:\Lib. The equality test below accepts the library folder itself. Example: with
            ' base C:\Lib\, C:\Lib\..\Other resolves to C:\Other and fails.
            Dim basePath As String = System.IO.Path.GetFullPath(strSymbolLibraryPath & "\")
            Dim fullPath As String = System.IO.Path.GetFullPath(targetPath)
            Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) OrElse _
                String.Equals(fullPath & "\", basePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            ' Paths that GetFullPath cannot resolve, such as ones with invalid characters, count
            ' as outside.
            Return False
        End Try
    End Function

    ''' <summary>Method to create new folder Path</summary>
    ''' <param name="path">contains path to be created</param>
    Private Sub CreateFolderpath(path)
        'Create Folder if Not Exists
        Dim FSO As Object
        FSO = CreateObject("Scripting.FileSystemObject")
        ' Skipping existing folders lets callers create the whole chain without checking each
        ' level first.
        If FSO.FolderExists(path) = False Then
            FSO.CreateFolder(path)
        End If
    End Sub

    ''' <summary>Method to save files in the HyDraw folder</summary>
    ''' <param name="filePath">contains path where file need to be added</param>
    ''' <param name="imgOrVisio">contains the file</param>
    Private Sub SaveFiles(ByVal filePath As String, ByVal imgOrVisio As Byte())
        'Save Respective Images in gif folder
        Try
            Dim MS As MemoryStream = New MemoryStream()
            Dim oDeflate As DeflateStream = New DeflateStream(MS, CompressionMode.Compress, True)
            oDeflate.Write(imgOrVisio, 0, imgOrVisio.Length)
            oDeflate.Close()
            ' FileMode.Create overwrites an existing file or makes a new one, so both branches in
            ' the callers use the same call.
            Using fs As Stream = New FileStream(filePath, FileMode.Create)
                fs.Write(imgOrVisio, 0, imgOrVisio.GetLength(0))
            End Using
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
        Catch ex As Exception
            ' A file that cannot be written, locked or on a full disk, ends the swap here, before
            ' the database is brought in line with files that were not saved.
            Throw
        End Try
    End Sub

    ''' <summary>Method to save the dwg file in dwg folder</summary>
    ''' <param name="DrgNamesColl">List of drawing Name for which swapping is done</param>
    ''' <remarks></remarks>
    Private Sub SaveDwgFiles(ByVal DrgNamesColl As List(Of String))
        Dim Sourcepath As String
        Dim FSO As Object
        FSO = CreateObject("Scripting.FileSystemObject")
        Application.DoEvents()
        'Save Respective Dwg in dwg folder
        For i = 0 To VisioDataCollection.Count - 1
            Dim objVisio As HyDrawDataService.VisioFilesData
            objVisio = VisioDataCollection(i)
            Sourcepath = strSymbolLibraryPath & "\" & objVisio.Path & "\" & objVisio.Path & "dwg\" & objVisio.Drawingname & ".dwg"
            If Not (IsInsideLibraryFolder(strSymbolLibraryPath & "\" & objVisio.Path) AndAlso _
                    IsInsideLibraryFolder(strSymbolLibraryPath & "\" & objVisio.Path & "\" & objVisio.Path & "dwg") AndAlso _
                    IsInsideLibraryFolder(Sourcepath)) Then
                Continue For
            End If
            If (File.Exists(Sourcepath) = True) Then
                SaveFiles(Sourcepath, objVisio.VisioFile)
            Else
                Dim tmpString As Object = strSymbolLibraryPath & "\" & objVisio.Path & "\" & objVisio.Path & "dwg"
                If FSO.FolderExists(tmpString) = True Then
                    SaveFiles(Sourcepath, objVisio.VisioFile)
                Else
                    ' The parent is created first, since CreateFolder makes one level only. No gif
                    ' folder is made here.
                    tmpString = strSymbolLibraryPath & "\" & objVisio.Path
                    CreateFolderpath(tmpString)
                    tmpString = strSymbolLibraryPath & "\" & objVisio.Path & "\" & objVisio.Path & "dwg"
                    CreateFolderpath(tmpString)
                    SaveFiles(Sourcepath, objVisio.VisioFile)
                End If
            End If
        Next
    End Sub

    ''' <summary>Menthod to updating Menu Data after swapping is done</summary>
    ''' <param name="DrgNamesColl">List of drawing Name for which swapping is done</param>
    ''' <remarks></remarks>
    Private Sub UpdateMenuDataTable(ByVal DrgNamesColl As List(Of String))
        Dim Nodeindex As String = ""
        Dim FolderIndex As String
        Dim FolderQuery As Boolean = True
        Dim FolderNameColl As New Collection
        Dim row As DataRow
        Dim rows As DataRow()
        Dim iCnt As Integer
        Dim ParentID As Integer
        Dim NodeName As String
        Dim IsStackable As Boolean
        Dim SortOrder As Integer

        'Step1:- Selecting All Rows where Drawing Matches the Swapped Name
        Dim Matches() As DataRow = PageDataTableWithUpdates.Select("DrawingName='" & DrgNamesColl(0).ToString & "'")
        If (Matches.Length > 0) Then


            'Step2:- For Each Row Belonging to 'Drawing Name=DrgNamesColl(0)' Obtain the NodeID Which is Present in Menu Table

            row = Matches.GetValue(0)
            Nodeindex = row.Item("NodeID").ToString()


            'Step3: Get all the rows of MenuTable(TempMenuTable Here) Which have the given NodeID
            rows = tempMenuDataTable.Select("NodeID=" & Nodeindex)
            'Obtain the first row _OUTPUT 1
            row = rows.GetValue(0)

            'Step4:- Using Output 1 Obtain the Folder ID For The Drawing Selected
            FolderIndex = row.Item("FolderID").ToString

            'Step5:- Add the Folder ID entry to a collection 
            While (FolderQuery)
                ' Added without a key, so items are read back by their 1-based position.
                FolderNameColl.Add(FolderIndex, Nothing, Nothing, Nothing)
                'Step5.1:- Check Count in MenuDataTable for folder ID from step
                iCnt = oLibraryData.GetRowCountInMenuData(FolderIndex)
                If (iCnt > 0) Then

                    FolderQuery = False
                Else
                    'Get Row with FolderID=Folder Index
                    rows = tempMenuDataTable.Select("FolderID='" & FolderIndex & "'")

                    'Obtain the First Row 
                    row = rows.GetValue(0)

                    'Obtain Its Parent ID
                    ParentID = row.Item("ParentID")
                    If ParentID = 0 Then
                        Exit While
                    End If
                    'Obtain all the Records with Node ID=Parent ID
                    rows = tempMenuDataTable.Select("NodeID=" & ParentID)
                    'Obtain the First Row of All Nodes
                    row = rows.GetValue(0)
                    'Obtain the FolderID
                    FolderIndex = row.Item("FolderID").ToString

                End If
            End While
            'Reverse Loop to Add  Folder Data which do not have entry in Db
            For i = FolderNameColl.Count To 1 Step -1
                'Step1: For Each FolderName entere in Table
                iCnt = oLibraryData.GetRowCountInMenuData(FolderNameColl.Item(i).ToString)
                If iCnt <= 0 Then
                    If i < FolderNameColl.Count Then
                        ParentID = oLibraryData.GetNodeIdFromMenuData(FolderNameColl.Item(i + 1))
                    Else
                        ParentID = 0
                    End If
                    'Step2: _Get the Entry and add the entry
                    rows = tempMenuDataTable.Select("FolderID='" & FolderNameColl.Item(i).ToString & "'")
                    row = rows.GetValue(0)
                    Nodeindex = row.Item("NodeID")
                    NodeName = row.Item("NodeName")
                    IsStackable = row.Item("IsStackable")
                    SortOrder = row.Item("SortOrder")
                    FolderIndex = row.Item("FolderID").ToString

                    'orderby is like in SQL after from before select

                    Dim SortedQuery = From R As DataRow In tempMenuDataTable.Select("SortOrder< " & SortOrder & " AND ParentID = " & ParentID) Order By R!SortOrder Descending

                    ' Example: if that sibling's stored sort order is 4, MakeSpaceForMenuBelow is
                    ' called with 4 and the new folder is added with 5. Without such a sibling,
                    ' the local SortOrder is used as it is.
                    If SortedQuery.Count > 0 Then
                        row = SortedQuery.First
                        Dim tmpfolderIndex As String = row.Item("FolderID").ToString
                        SortOrder = oLibraryData.GetMenuSortOrder(oLibraryData.GetNodeIdFromMenuData(tmpfolderIndex))
                        oLibraryData.MakeSpaceForMenuBelow(SortOrder, ParentID)
                        SortOrder = SortOrder + 1
                    End If

                    oLibraryData.AddMenuItem(ParentID, NodeName, IsStackable, SortOrder, FolderIndex)
                End If
            Next


            FolderNameColl.Clear()
        End If
    End Sub

    ''' <summary>Menthod to Update Page Data Table after swapping is complete</summary>
    ''' <param name="PageTable">contains the page data table information <para name="DrgNamesColl">List of drawing Name for which swapping is done</para></param>
    ''' <remarks></remarks>
    Private Sub UpdatePageDataTable(ByVal PageTable As DataTable, ByVal DrgNamesColl As List(Of String))
        Dim NodeId As Integer
        Dim rCompoType As Integer
        Dim rAppId As Integer
        Dim rDateCreated As Date
        Dim rDateModified As Date
        Dim Path As String
        Dim IsStackable As Boolean
        Dim ParentFolderwthNodeID As String
        Dim Author As String = "VEST"
        Dim row As DataRow
        Dim rowM As DataRow()
        Dim Matches() As DataRow
        Dim VESTModified As Date = Date.Now
        Dim iDisplayOrder As Integer
        Application.DoEvents()
        Matches = PageDataTableWithUpdates.Select("DrawingName='" & DrgNamesColl(0).ToString & "'")
        If (Matches.Length > 0) Then
            'For this match We will find the Entry in MenuDataTable
            row = Matches.GetValue(0)
            ' The drawing's menu row gives its folder. All page rows under the same NodeID are
            ' then scanned for the drawing.
            rowM = tempMenuDataTable.Select("NodeID=" & row.Item("NodeID"))
            row = rowM.GetValue(0)
            ParentFolderwthNodeID = row.Item("FolderID").ToString

            Matches = PageDataTableWithUpdates.Select("NodeID=" & row.Item("NodeID"))

            For i As Integer = 0 To Matches.Length - 1
                row = Matches.GetValue(i)
                ' This is the database node ID of the folder, which UpdateMenuDataTable has
                ' already added when it was missing.
                NodeId = oLibraryData.GetNodeIdFromMenuData(ParentFolderwthNodeID)
                Path = row.Item("Path")
                IsStackable = row.Item("IsStackable")
                rCompoType = row.Item("ComponentTypeID")
                rAppId = row.Item("ApplicationID")
                rDateCreated = row.Item("DateCreated")
                rDateModified = row.Item("DateModified")
                iDisplayOrder = 1
                Integer.TryParse(row.Item("DisplayOrder").ToString, iDisplayOrder)
                If (DrgNamesColl(0).ToString = row.Item("DrawingName")) Then

                    ' An existing record is updated with the current time as VESTModified, while a
                    ' new record keeps the row's own VESTModified.
                    If (oLibraryData.GetCountByDrawingName(row.Item("DrawingName")) > 0) Then
                        VESTModified = Date.Now
                        oLibraryData.UpdatePageDataNew(DrgNamesColl(0).ToString, NodeId, Path, _
                            IsStackable, rCompoType, rAppId, rDateCreated, rDateModified, VESTModified, Author)
                    Else
                        Try
                            ' A missing column or a DBNull value throws here, and DateModified is
                            ' used instead.
                            VESTModified = row.Item("VESTModified")
                        Catch ex As Exception
                            VESTModified = rDateModified
                        End Try

                        oLibraryData.AddNewSymbolDataNew(row.Item("DrawingName"), NodeId, Path, rAppId, _
                            rCompoType, IsStackable, rDateCreated, rDateModified, iDisplayOrder, VESTModified, Author)
                    End If
                    ' Only the first page row with the drawing name is written.
                    Exit For
                End If

            Next
        End If
    End Sub
#End Region
End Module
