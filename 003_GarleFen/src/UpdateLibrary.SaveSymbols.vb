' Carries an incoming symbol library into the local one: component type IDs on the incoming page
' rows are remapped to local IDs, with a dialog for type names that have no local match, then
' image, Visio and DWG files are written under strSymbolLibraryPath, and the local menu tree and
' page records are brought in line. Drawings are driven by CollDrgNames, whose rows are found in
' PageDataTableWithUpdates and whose folders are found in tempMenuDataTable by NodeID and
' FolderID. Each file save first passes its paths through IsInSymbolLibrary. UpdatePageDataTable
' reads local node IDs by FolderID, so folders added by UpdateMenuDataTable must exist before it
' runs.
Imports System.IO
Imports System.IO.Compression
Imports VestLocalization
Imports System.Configuration.ConfigurationManager
Imports System.Threading.Thread

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

#Region "Declaration"
#End Region

    ''' <summary>
    ''' Rewrites ComponentTypeID on every row of PageDataTableWithUpdates to the local ID of the
    ''' same type name, and returns False if any assignment dialog returns False. The name is read
    ''' from the incoming type table in the current language and trimmed, then resolved locally; a
    ''' result of 0 means no local match, so a name already chosen earlier in
    ''' AssignedComponnentTypes* is used, or else the name and row index are kept for the dialog.
    ''' </summary>
    Private Function CheckAndUpdateComponentTypes() As Boolean
        Dim oComponentData As New HyDrawDataManger.ComponentData("", Nothing)
        Dim dtReturn As DataRow
        ' Keyed by type name, so each missing name is offered to the user once even when many rows
        ' share it.
        Dim uniqueMissingCompTypesHyd As New Collection
        Dim uniqueMissingCompTypesPneum As New Collection
        Dim uniqueMissingCompTypesElect As New Collection
        ' Holds row indexes, not names, in a 1-based Collection; rows of all three applications go
        ' into this one list, so each later pass filters it by ApplicationID.
        Dim indexList As New Collection
        Dim missingType As String
        Dim compTypeID, applicationID, i2, tempCompTypeID As Integer
        For index As Integer = 0 To PageDataTableWithUpdates.Rows.Count - 1
            ' The ApplicationID values 1, 2 and 3 select the
            ' hydraulic, pneumatic or electrical type table.
            tempCompTypeID = PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID")
            applicationID = PageDataTableWithUpdates.Rows(index).Item("ApplicationID")
            'To make sure which application is used.
            Try
                If applicationID = 1 Then
                    dtReturn = HydComponentTypes.Select("ComponentTypeID=" & tempCompTypeID).GetValue(0)
                    If oUtility.Language = "it-IT" Then
                        missingType = dtReturn.Item("ComponentType_IT")
                    Else
                        missingType = dtReturn.Item("ComponentType")
                    End If
                    missingType = missingType.Trim()
                    ' Example: a pneumatic row with ID 7 whose name is "Valve " is looked up as
                    ' "Valve"; if the local lookup returns 12 the row becomes 12, and if it
                    ' returns 0 the name waits for the dialog.
                    compTypeID = oComponentData.GetCompTypeIDFromCompType(missingType, applicationID)
                    If compTypeID = 0 Then
                        If Not (AssignedComponnentTypesHyd.Contains(missingType)) Then
                            ' Collection.Add with a key that already exists raises an error, so
                            ' the name is checked first.
                            If Not (uniqueMissingCompTypesHyd.Contains(missingType)) Then
                                uniqueMissingCompTypesHyd.Add(missingType, missingType)
                            End If
                            indexList.Add(index)
                        Else
                            PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID") = AssignedComponnentTypesHyd.Item(missingType)
                        End If
                    Else
                        If compTypeID <> tempCompTypeID Then
                            PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID") = compTypeID
                        End If
                    End If
                ElseIf applicationID = 2 Then
                    dtReturn = PneumComponentTypes.Select("ComponentTypeID=" & tempCompTypeID).GetValue(0)
                    If oUtility.Language = "it-IT" Then
                        missingType = dtReturn.Item("ComponentType_IT")
                    Else
                        missingType = dtReturn.Item("ComponentType")
                    End If
                    missingType = missingType.Trim()
                    compTypeID = oComponentData.GetCompTypeIDFromCompType(missingType, applicationID)
                    If compTypeID = 0 Then
                        If Not (AssignedComponnentTypesPneum.Contains(missingType)) Then
                            If Not (uniqueMissingCompTypesPneum.Contains(missingType)) Then
                                uniqueMissingCompTypesPneum.Add(missingType, missingType)
                            End If
                            indexList.Add(index)
                        Else
                            PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID") = AssignedComponnentTypesPneum.Item(missingType)
                        End If
                    Else
                        If compTypeID <> tempCompTypeID Then
                            PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID") = compTypeID
                        End If
                    End If
                ElseIf applicationID = 3 Then
                    dtReturn = ElectComponentTypes.Select("ComponentTypeID=" & tempCompTypeID).GetValue(0)
                    If oUtility.Language = "it-IT" Then
                        missingType = dtReturn.Item("ComponentType_IT")
                    Else
                        missingType = dtReturn.Item("ComponentType")
                    End If
                    missingType = missingType.Trim()
                    compTypeID = oComponentData.GetCompTypeIDFromCompType(missingType, applicationID)
                    If compTypeID = 0 Then
                        If Not (AssignedComponnentTypesElect.Contains(missingType)) Then
                            If Not (uniqueMissingCompTypesElect.Contains(missingType)) Then
                                uniqueMissingCompTypesElect.Add(missingType, missingType)
                            End If
                            indexList.Add(index)
                        Else
                            PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID") = AssignedComponnentTypesElect.Item(missingType)
                        End If
                    Else
                        If compTypeID <> tempCompTypeID Then
                            PageDataTableWithUpdates.Rows(index).Item("ComponentTypeID") = compTypeID
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        ' The data object is no longer needed once every row has been resolved, so it is released
        ' before any dialog opens.
        oComponentData.Dispose()
        oComponentData = Nothing
        If uniqueMissingCompTypesHyd.Count > 0 Then
            AssignComponentType.SetResourceManager(resManager)
            Dim frmassigncomptype As New AssignComponentType
            ' AssignedComponnentTypesHyd is passed in so the dialog can fill it with the chosen
            ' local ID for each missing name; the loop below reads those IDs back by name.
            If frmassigncomptype.AssignComponentTypes(AssignedComponnentTypesHyd, 1, uniqueMissingCompTypesHyd) = False Then
                frmassigncomptype = Nothing
                ' Returning here leaves rows already remapped in the first pass with their new IDs
                ' and skips the pneumatic and electrical dialogs.
                Return False
            End If
            For i As Integer = 1 To indexList.Count
                i2 = indexList.Item(i)
                If PageDataTableWithUpdates.Rows(i2).Item("ApplicationID") <> 1 Then Continue For
                ' The ID read here is still the incoming one, because rows in indexList were never
                ' rewritten in the first pass, so the same type table lookup gives back the same
                ' name.
                compTypeID = PageDataTableWithUpdates.Rows(i2).Item("ComponentTypeID")
                dtReturn = HydComponentTypes.Select("ComponentTypeID=" & compTypeID).GetValue(0)
                If oUtility.Language = "it-IT" Then
                    missingType = dtReturn.Item("ComponentType_IT")
                Else
                    missingType = dtReturn.Item("ComponentType")
                End If
                missingType = missingType.Trim()
                ' Every row that shares a missing name gets the same chosen ID.
                PageDataTableWithUpdates.Rows(i2).Item("ComponentTypeID") = AssignedComponnentTypesHyd.Item(missingType)
            Next
            frmassigncomptype = Nothing
        End If
        If uniqueMissingCompTypesPneum.Count > 0 Then
            Dim frmassigncomptype As New AssignComponentType
            ' Same flow as the hydraulic block, with application 2 and the pneumatic table and
            ' collection.
            If frmassigncomptype.AssignComponentTypes(AssignedComponnentTypesPneum, 2, uniqueMissingCompTypesPneum) = False Then
                frmassigncomptype = Nothing
                Return False
            End If
            For i As Integer = 1 To indexList.Count
                i2 = indexList.Item(i)
                If PageDataTableWithUpdates.Rows(i2).Item("ApplicationID") <> 2 Then Continue For
                compTypeID = PageDataTableWithUpdates.Rows(i2).Item("ComponentTypeID")
                dtReturn = PneumComponentTypes.Select("ComponentTypeID=" & compTypeID).GetValue(0)
                If oUtility.Language = "it-IT" Then
                    missingType = dtReturn.Item("ComponentType_IT")
                Else
                    missingType = dtReturn.Item("ComponentType")
                End If
                missingType = missingType.Trim()
                PageDataTableWithUpdates.Rows(i2).Item("ComponentTypeID") = AssignedComponnentTypesPneum.Item(missingType)
            Next
            frmassigncomptype = Nothing
        End If
        If uniqueMissingCompTypesElect.Count > 0 Then
            Dim frmassigncomptype As New AssignComponentType
            ' Same flow again, with application 3 and the electrical table and collection.
            If frmassigncomptype.AssignComponentTypes(AssignedComponnentTypesElect, 3, uniqueMissingCompTypesElect) = False Then
                frmassigncomptype = Nothing
                Return False
            End If
            For i As Integer = 1 To indexList.Count
                i2 = indexList.Item(i)
                If PageDataTableWithUpdates.Rows(i2).Item("ApplicationID") <> 3 Then Continue For
                compTypeID = PageDataTableWithUpdates.Rows(i2).Item("ComponentTypeID")
                dtReturn = ElectComponentTypes.Select("ComponentTypeID=" & compTypeID).GetValue(0)
                If oUtility.Language = "it-IT" Then
                    missingType = dtReturn.Item("ComponentType_IT")
                Else
                    missingType = dtReturn.Item("ComponentType")
                End If
                missingType = missingType.Trim()
                PageDataTableWithUpdates.Rows(i2).Item("ComponentTypeID") = AssignedComponnentTypesElect.Item(missingType)
            Next
            frmassigncomptype = Nothing
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the bytes to filePath and replaces any existing file. Failures are logged and raised,
    ''' so the update stops before the library's database records a symbol whose file is not saved.
    ''' </summary>
    Private Sub SaveFiles(ByVal filePath As String, ByVal imgOrVisio() As Byte)
        Try
            Dim ms As New MemoryStream()
            Dim zipStream As New DeflateStream(ms, CompressionMode.Compress, True)
            zipStream.Write(imgOrVisio, 0, imgOrVisio.Length)
            zipStream.Close()
            Dim fs As Stream
            ' FileMode.Create truncates an existing file, so a symbol that is being updated is
            ' overwritten and not appended to.
            fs = New FileStream(filePath, FileMode.Create)
            fs.Write(imgOrVisio, 0, imgOrVisio.GetLength(0))
            fs.Close()
            ' Lets the form repaint and update statuslbl between writes, since the save runs on
            ' the UI thread.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
        Catch ex As Exception
            log("File is not saved")
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Returns True only when every given path, after full resolution, lies strictly below the
    ''' library root; with no paths it returns True. Example: with root C:\Lib\, C:\Lib\Pid\x.gif
    ''' passes, C:\Lib\..\Other resolves to C:\Other and fails, and C:\LibX\a fails because the root
    ''' keeps its trailing separator.
    ''' </summary>
    Private Function IsInSymbolLibrary(ByVal ParamArray paths() As String) As Boolean
        Try
            Dim root As String = System.IO.Path.GetFullPath(strSymbolLibraryPath & "\")
            If Not root.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                root &= System.IO.Path.DirectorySeparatorChar
            End If
            For Each p As String In paths
                Dim full As String = System.IO.Path.GetFullPath(p)
                ' The length test rejects the root itself, so a path part that is empty cannot
                ' make a file land directly in the library folder.
                If Not full.StartsWith(root, StringComparison.OrdinalIgnoreCase) OrElse full.Length <= root.Length Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' FileSystemObject.CreateFolder makes one level only and fails if the parent is missing, so
    ''' callers create the outer folder first.
    ''' </summary>
    Private Sub CreateFolderpath(ByVal path)
        Dim objLib As Object
        objLib = CreateObject("Scripting.FileSystemObject")
        If objLib.FolderExists(path) = False Then
            objLib.CreateFolder(path)
        End If
    End Sub


    ''' <summary>
    ''' For each drawing name, takes the first entry in ImageDataCollection with that DrawingName,
    ''' marks it updated and writes its image as Path\Path+"gif"\DrawingName.gif. Example: Path Pid
    ''' and drawing DT01D0101 give Symbol_library\Pid\Pidgif\DT01D0101.gif.
    ''' </summary>
    Private Sub SaveImageFiles()
        Dim objLib As Object
        objLib = CreateObject("Scripting.FileSystemObject")
        statuslbl.Text = resManager.GetString("SavingImages")
        Application.DoEvents()
        For index As Integer = 1 To CollDrgNames.Count
            For i As Integer = 0 To ImageDataCollection.Count - 1
                Dim oitem As HyDrawDataService.ImageData
                oitem = ImageDataCollection.Item(i)
                If CollDrgNames.Item(index).ToString = oitem.DrawingName Then
                    ' All folders that might be created below, and the target file, are checked;
                    ' if any resolves outside the library this drawing is skipped without being
                    ' marked updated.
                    If Not IsInSymbolLibrary(strSymbolLibraryPath & "\" & oitem.Path,
                                             strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "gif",
                                             strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "vss",
                                             strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "dwg",
                                             strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "gif" & "\" & oitem.DrawingName & ".gif") Then
                        Exit For
                    End If
                    ' Set before the write, so an entry stays marked even if SaveFiles then
                    ' raises.
                    ImageDataCollection.Item(i).IsUpdated = True
                    'Image and gif files are saved in the parent directory of
                    'the corresponding drawingname folder (ex:Symbol_library\Pid\DT01D0101gif).
                    Dim imageFilePath = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "gif" & "\" & oitem.DrawingName & ".gif"
                    If System.IO.File.Exists(imageFilePath) = True Then
                        'DT01D0101_.gif exists
                        SaveFiles(imageFilePath, oitem.Image)
                        ' Only the first matching image is handled for each drawing name.
                        Exit For
                    Else
                        Dim cmd
                        cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "gif"
                        'If the path all ready exists then save the file
                        If objLib.FolderExists(cmd) = True Then
                            SaveFiles(imageFilePath, oitem.Image)
                        Else
                            'if path doesn't exist then create and save the file
                            cmd = strSymbolLibraryPath & "\" & oitem.Path
                            ' Outer folder first, then the gif folder inside it, because
                            ' CreateFolderpath creates only one level.
                            CreateFolderpath(cmd)
                            cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "gif"
                            CreateFolderpath(cmd)
                            ' The folder for the symbol file itself is also prepared here, vss
                            ' when IsVisioFile is set and dwg otherwise, so the later Visio or DWG
                            ' save finds it.
                            If IsVisioFile Then
                                cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "vss"
                                CreateFolderpath(cmd)
                            Else
                                cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "dwg"
                                CreateFolderpath(cmd)
                            End If
                            SaveFiles(imageFilePath, oitem.Image)
                        End If
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Writes every entry of VisioDataCollection, not only those in CollDrgNames, as
    ''' Path\Path+"vss"\Drawingname.vss, creating the two folder levels when the vss folder is
    ''' missing.
    ''' </summary>
    Private Sub SaveVisioFiles()
        Dim objLib As Object
        objLib = CreateObject("Scripting.FileSystemObject")
        statuslbl.Text = resManager.GetString("SavingVisioFiles")
        Application.DoEvents()
        For i1 As Integer = 0 To VisioDataCollection.Count - 1
            Dim oitem As HyDrawDataService.VisioFilesData
            oitem = VisioDataCollection.Item(i1)
            Dim vssFilePath = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "vss" & "\" & oitem.Drawingname & ".vss"
            If Not IsInSymbolLibrary(strSymbolLibraryPath & "\" & oitem.Path,
                                     strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "vss",
                                     vssFilePath) Then
                ' An entry whose path leaves the library is skipped and the loop carries on with
                ' the next one.
                Continue For
            End If
            If System.IO.File.Exists(vssFilePath) = True Then
                SaveFiles(vssFilePath, oitem.VisioFile)
            Else
                Dim cmd
                cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "vss"
                'If the path all ready exists then save the file
                If objLib.FolderExists(cmd) = True Then
                    SaveFiles(vssFilePath, oitem.VisioFile)
                Else
                    'if path doesn't exist then create and save the file
                    cmd = strSymbolLibraryPath & "\" & oitem.Path
                    CreateFolderpath(cmd)
                    cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "vss"
                    CreateFolderpath(cmd)
                    SaveFiles(vssFilePath, oitem.VisioFile)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Same layout and folder handling as SaveVisioFiles, but under Path\Path+"dwg" with a .dwg
    ''' extension, writing each entry's VisioFile bytes.
    ''' </summary>
    Private Sub SaveDwgFiles()
        Dim objLib As Object
        objLib = CreateObject("Scripting.FileSystemObject")
        statuslbl.Text = resManager.GetString("SavingDwgFiles")
        Application.DoEvents()
        For i1 As Integer = 0 To VisioDataCollection.Count - 1
            Dim oitem As HyDrawDataService.VisioFilesData
            oitem = VisioDataCollection.Item(i1)
            Dim dwgFilePath = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "dwg" & "\" & oitem.Drawingname & ".dwg"
            If Not IsInSymbolLibrary(strSymbolLibraryPath & "\" & oitem.Path,
                                     strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "dwg",
                                     dwgFilePath) Then
                Continue For
            End If
            If System.IO.File.Exists(dwgFilePath) = True Then
                SaveFiles(dwgFilePath, oitem.VisioFile)
            Else
                Dim cmd
                cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "dwg"
                'If the path all ready exists then save the file
                If objLib.FolderExists(cmd) = True Then
                    SaveFiles(dwgFilePath, oitem.VisioFile)
                Else
                    'if path doesn't exist then create and save the file
                    cmd = strSymbolLibraryPath & "\" & oitem.Path
                    CreateFolderpath(cmd)
                    cmd = strSymbolLibraryPath & "\" & oitem.Path & "\" & oitem.Path & "dwg"
                    CreateFolderpath(cmd)
                    SaveFiles(dwgFilePath, oitem.VisioFile)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Adds to the local menu data every folder of each drawing that is not there yet, parents
    ''' before children. It first walks up from the drawing's folder in tempMenuDataTable,
    ''' collecting folder IDs until it reaches one that already has local rows or a root with
    ''' ParentID 0, then inserts the collected folders from the top down.
    ''' </summary>
    Private Sub UpdateMenuDataTable()
        Dim rowcount As Integer
        Dim FolderCheck As Boolean = True
        Dim folderId, NodeName As String
        Dim IsStackable As Boolean
        Dim prevNodeId As String = ""
        Dim ModifiedComponentInMenuData As New Collection

        For index As Integer = 1 To CollDrgNames.Count
            FolderCheck = True
            Dim SearchDrgNameFoldername As DataRow() = PageDataTableWithUpdates.Select("DrawingName='" & CollDrgNames(index).ToString & "'")
            If SearchDrgNameFoldername.Length > 0 Then
                Dim tempDataRow As DataRow = SearchDrgNameFoldername.GetValue(0)
                ' The first row for the drawing gives the incoming NodeID, which leads to its
                ' folder in tempMenuDataTable.
                prevNodeId = tempDataRow("NodeID").ToString
                Dim tempFolderRow As DataRow() = tempMenuDataTable.Select("NodeID=" & prevNodeId)
                tempDataRow = tempFolderRow.GetValue(0)
                folderId = tempDataRow("FolderID").ToString
                While FolderCheck = True
                    ' The folder is collected before its existence test, so the list ends with the
                    ' first existing ancestor or the root.
                    ModifiedComponentInMenuData.Add(folderId)
                    Dim rowcount1 As Integer = oLibraryData.GetRowCountInMenuData(folderId)
                    If rowcount1 > 0 Then
                        FolderCheck = False
                    Else
                        tempFolderRow = tempMenuDataTable.Select("FolderID='" & folderId & "'")
                        tempDataRow = tempFolderRow.GetValue(0)

                        Dim oParentID As Integer = tempDataRow.Item("ParentID")
                        If oParentID = 0 Then
                            'top most parent is reached
                            Exit While
                        End If
                        tempFolderRow = tempMenuDataTable.Select("NodeID=" & oParentID)
                        tempDataRow = tempFolderRow.GetValue(0)
                        folderId = tempDataRow("FolderID").ToString

                    End If

                End While
                'Now update tempmenutable with corresponding sortorder, inserting items into temp table
                For i As Integer = ModifiedComponentInMenuData.Count To 1 Step -1
                    rowcount = oLibraryData.GetRowCountInMenuData(ModifiedComponentInMenuData.Item(i).ToString)
                    ' Folders already present locally, such as the existing ancestor that stopped
                    ' the walk, are skipped but still serve as the parent of the next one.
                    If rowcount <= 0 Then
                        Dim ParentId As Integer
                        If i < ModifiedComponentInMenuData.Count Then
                            ParentId = oLibraryData.GetNodeIdFromMenuData(ModifiedComponentInMenuData.Item(i + 1))
                        Else
                            ' The top of the list has no collected parent, so it is placed at the
                            ' menu root.
                            ParentId = 0
                        End If
                        tempFolderRow = tempMenuDataTable.Select("FolderID='" & ModifiedComponentInMenuData.Item(i).ToString & "'")
                        tempDataRow = tempFolderRow.GetValue(0)
                        prevNodeId = tempDataRow("NodeID")
                        NodeName = tempDataRow("NodeName")
                        IsStackable = tempDataRow("IsStackable")
                        Dim SortOrder As Integer = tempDataRow("SortOrder")
                        folderId = tempDataRow("FolderID").ToString
                        ' Finds the sibling just above this folder in the incoming menu: same
                        ' ParentID, lower SortOrder, highest of those.
                        Dim SearchRows As IOrderedEnumerable(Of DataRow) = From row In tempMenuDataTable.Select("SortOrder< " & SortOrder & " AND ParentID = " & ParentId)
                                                                           Order By row.Item("SortOrder") Descending
                        If SearchRows.Count > 0 Then
                            tempDataRow = SearchRows.First
                            Dim siblingFolderId As String = tempDataRow("FolderID").ToString
                            ' Example: incoming siblings with orders 1 and 3 and a new folder at 5
                            ' pick the order-3 sibling; if that sibling sits at local order 4,
                            ' entries below order 4 are shifted and the new folder goes in at 5.
                            SortOrder = oLibraryData.GetMenuSortOrder(oLibraryData.GetNodeIdFromMenuData(siblingFolderId))
                            oLibraryData.MakeSpaceForMenuBelow(SortOrder, ParentId)
                            SortOrder += 1
                        End If
                        ' With no earlier sibling, the folder keeps the SortOrder it has in
                        ' tempMenuDataTable.
                        oLibraryData.AddMenuItem(ParentId, NodeName, IsStackable, SortOrder, folderId)
                    End If
                Next
                ' The list is per drawing, so it is emptied before the next drawing's walk.
                ModifiedComponentInMenuData.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' ExistColumn becomes True only when a column named ModifiedBy is immediately followed by
    ''' VESTModified. Otherwise AlterLocalTable is called and CheckTable becomes the altered table.
    ''' </summary>
    Private Function ExistColumnsOrNot(ByRef CheckTable As DataTable) As Boolean

        Dim ExistColumn As Boolean = False
        ' Compares adjacent column pairs, so the bound stops one short of the last column; a table
        ' with fewer than two columns never enters the loop and is altered.
        For j As Integer = 0 To CheckTable.Columns.Count - 2
            Dim fColumn As String = CheckTable.Columns.Item(j).ColumnName
            Dim sColumn As String = CheckTable.Columns.Item(j + 1).ColumnName
            If fColumn = "ModifiedBy" And sColumn = "VESTModified" Then
                'Check whether the table has the VESTModified column or not
                For Each Column As DataColumn In CheckTable.Columns
                    If Column.ColumnName = "VESTModified" Then
                        ExistColumn = True
                    End If
                Next
            End If
        Next
        If ExistColumn = False Then
            ' CheckTable is passed ByRef, so the caller's variable now refers to the table
            ' AlterLocalTable returns.
            CheckTable = oLibraryData.AlterLocalTable()
        End If
        Return ExistColumn
    End Function

    ''' <summary>
    ''' For each drawing name, finds its incoming node and folder, then writes only the row of that
    ''' node whose DrawingName matches: updated in place if the local database already has the
    ''' drawing, added otherwise, with Status VEST and the current time.
    ''' </summary>
    Private Sub UpdatePageDataTable(ByVal PageTable As DataTable)
        Dim compTypeId As Integer
        Dim symbolPath As String
        Dim isStack As Boolean
        Dim nodeId, apId, sortOrder As Integer
        Dim createdDate, modifiedDate As DateTime
        Dim Status = "VEST"
        Dim modTime As DateTime = DateTime.Now
        statuslbl.Text = resManager.GetString("UpdatingLibraryDatabase")
        Application.DoEvents()
        For index As Integer = 1 To CollDrgNames.Count
            Dim SearchDrgNamerows As DataRow() = PageDataTableWithUpdates.Select("DrawingName='" & CollDrgNames(index).ToString & "'")
            If SearchDrgNamerows.Length > 0 Then
                Dim tempDataRow As DataRow = SearchDrgNamerows.GetValue(0)
                Dim menuRows As DataRow() = tempMenuDataTable.Select("NodeID=" & tempDataRow("NodeID"))
                tempDataRow = menuRows.GetValue(0)
                Dim folderId As String = tempDataRow("FolderID").ToString
                ' Widens to all rows of the same incoming node, then the inner loop stops at the
                ' one that matches this drawing name.
                SearchDrgNamerows = PageDataTableWithUpdates.Select("NodeID=" & tempDataRow("NodeID"))
                For i As Integer = 0 To SearchDrgNamerows.Length - 1
                    tempDataRow = SearchDrgNamerows.GetValue(i)
                    ' The local node ID is read by FolderID, so the folder must already be in the
                    ' local menu data.
                    nodeId = oLibraryData.GetNodeIdFromMenuData(folderId)
                    symbolPath = tempDataRow("Path")
                    isStack = tempDataRow("IsStackable")
                    compTypeId = tempDataRow("ComponentTypeID")
                    apId = tempDataRow("ApplicationID")
                    createdDate = tempDataRow("DateCreated")
                    modifiedDate = tempDataRow("DateModified")
                    sortOrder = 1
                    Integer.TryParse(tempDataRow("DisplayOrder").ToString, sortOrder)
                    If CollDrgNames(index).ToString = tempDataRow("DrawingName") Then
                        ' A drawing already present is updated so it does not get a second record.
                        If oLibraryData.GetCountByDrawingName(tempDataRow("DrawingName")) > 0 Then
                            modTime = DateTime.Now
                            oLibraryData.UpdatePageDataNew(CollDrgNames(index).ToString, nodeId, symbolPath, isStack, compTypeId, apId, createdDate, modifiedDate, modTime, Status)
                        Else
                            modTime = DateTime.Now
                            oLibraryData.AddNewSymbolDataNew(tempDataRow("DrawingName"), nodeId, symbolPath, apId, compTypeId, isStack, createdDate, modifiedDate, sortOrder, modTime, Status)

                        End If
                        ' Once the drawing's row has been written, the remaining rows of the node
                        ' are left for their own pass.
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

End Class
