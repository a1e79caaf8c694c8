' Drives the symbol library update download for this form. A button or menu sets the mode and
' new-or-modified flag, then starts a background worker, which counts server updates (mode 1),
' downloads selected names (mode 2) or downloads the whole library (mode 3). In download modes the
' worker opens a client, requests drawing names fifty at a time, appends the returned file data to
' VisioDataCollection, then fetches a page data table and closes the client. Failures come back
' through ExceptionOccurred and ServiceEx, and status text goes through ReportProgress to the
' status label. Around this, list view handlers toggle selection, open the comparison dialog for
' the chosen items, and drop repeated or user-modified drawings from the list.
Option Explicit On
Imports System.ComponentModel
Imports GarleFen.HyDrawDataService
Imports System.Management
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports VestLocalization
Imports System.Drawing

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a whole-library download. The selected tab picks the list: index 1 means modified
    ''' symbols, and any other index means new ones. Both branches set mode 3 and the flag before
    ''' RunWorkerAsync so that DoWork reads them.
    ''' </summary>
    Private Sub BtnWholeLib_Click(sender As Object, e As EventArgs) Handles BtnWholeLib.Click

        CompareButton.Enabled = False

        If TabControl1.SelectedIndex = 1 Then   'Modified symbols selected
            IsNewSymbol = False
            Call StartProgressBar()
            ModeForbackgrndWorker = 3
            ComLibrary.Enabled = False
            ' Precondition: the worker must be idle, because RunWorkerAsync throws
            ' InvalidOperationException when it is busy.
            backgrndWorker.RunWorkerAsync()

        Else        'New symbols are selected
            IsNewSymbol = True
            Call StartProgressBar()
            ModeForbackgrndWorker = 3
            ComLibrary.Enabled = False
            backgrndWorker.RunWorkerAsync()

        End If


        ' Puts the toggle back in its select state; SelectAllToolStripMenuItem_Click reads this
        ' exact text to decide whether the next click selects or deselects.
        butSelectAll.Text = resManager.GetString("SelectAll")
        butSelectAll.ToolTipText = resManager.GetString("SelectAll")
        SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")


    End Sub

    'Create a collection of symbols to be updated
    Private Function GetTotItemsTobeUpdated() As Collection

        ' Rebuilds CollDrgNames from scratch and returns that same shared object, not a copy.
        ' Callers that store the result, such as DoWork's DrawingNamesColl, then hold CollDrgNames
        ' itself.
        CollDrgNames = New Collection

        For i As Integer = 0 To ImageDataCollection.Count - 1
            Dim imgdata As ImageData = ImageDataCollection.Item(i)
            ' Only images whose new-symbol flag matches the current IsNewSymbol are kept. For
            ' example, with IsNewSymbol True, three new and two modified images give three names.
            If imgdata.IsNewSymbols = IsNewSymbol Then
                ' Each drawing name is also its key. A second image with the same name makes
                ' Collection.Add throw ArgumentException, and that happens outside the Try below.
                CollDrgNames.Add(imgdata.DrawingName, imgdata.DrawingName)
            End If

        Next

        ' Remove is called by key, so RepDrNameColl must hold drawing names. A name not present
        ' makes Remove throw; the empty Catch then ends the loop, and any later repeated names
        ' stay in the collection.
        Try
            'remove repeated items from the collection
            If RepCount <> 0 Then
                For j As Integer = 0 To RepDrNameColl.Count - 1
                    CollDrgNames.Remove(RepDrNameColl.Item(j))
                Next
            End If
        Catch ex As Exception

        End Try

        Return CollDrgNames

    End Function

    'This Event Handler displays the popupmenu context menu
    Private Sub LstViewImages_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LstViewImages.MouseUp
        ' The menu opens only for a right click on a list that has items.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso LstViewImages.Items.Count > 0 Then
            ' The menu acts on the focused item, which Windows, but not Mono, moves to the item right-clicked.
            LstViewImages.FocusedItem = LstViewImages.GetItemAt(e.X, e.Y)
            ContextMenuSelect.Show(LstViewImages, New Point(e.X, e.Y))
            ' Menu item 1 is enabled only while CollDrgNames holds at least one name.
            If CollDrgNames.Count = 0 Then
                ContextMenuSelect.Items.Item(1).Enabled = False
            Else
                ContextMenuSelect.Items.Item(1).Enabled = True
            End If

        End If

    End Sub

    'menu items 
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click, butSelectAll.Click
        ' Selection changes are ignored while the worker is running.
        If backgrndWorker.IsBusy Then Return

        If LstViewImages.Items.Count > 0 Then

            ' CntSel marks the first use. The first click selects every item whatever the toggle
            ' text says, and then the text check below still runs in the same click.
            If CntSel = 0 Then

                For Each lstItem As ListViewItem In LstViewImages.Items
                    lstItem.Selected = True
                Next
                CntSel = 1

            End If


            ' The menu item's text holds the toggle state, and the button and menu are switched
            ' together. While it reads SelectAll, a click selects all and flips both to
            ' DeselectAll; otherwise a click clears the selection and flips them back. For
            ' example, a first click with the SelectAll text selects twice and leaves the Deselect
            ' text showing.
            If SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll") Then
                For Each lstItem As ListViewItem In LstViewImages.Items
                    lstItem.Selected = True
                Next

                butSelectAll.ToolTipText = resManager.GetString("DeselectAllSymbols")
                SelectAllToolStripMenuItem.Text = resManager.GetString("DeselectAll")
                butSelectAll.Text = resManager.GetString("DeselectAll")

            Else
                For Each lstItem As ListViewItem In LstViewImages.Items
                    lstItem.Selected = False
                Next
                ' With nothing selected, comparison is switched off.
                CompareButton.Enabled = False
                butSelectAll.ToolTipText = resManager.GetString("SelectAllSymbols")
                SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                butSelectAll.Text = resManager.GetString("SelectAll")
            End If

        End If

    End Sub

    'OK button Event handler
    Private Sub CompareButton_Click(sender As Object, e As EventArgs) Handles CompareButton.Click
        ' Gathers the ImageData of each selected list item, found by matching the item's Name to
        ' DrawingName, and passes them to the Compare dialog along with the full collection.
        Dim imgDataSel As New List(Of ImageData)
        Dim frmComp As Compare
        If LstViewImages.SelectedItems.Count > 0 Then


            Dim actImagedata As New ImageData

            If ImageDataCollection IsNot Nothing Then
                If ImageDataCollection.Count <> 0 Then
                    For i As Integer = 0 To LstViewImages.Items.Count - 1
                        If LstViewImages.Items.Item(i).Selected Then

                            For k As Integer = 0 To ImageDataCollection.Count - 1
                                ' The first matching image wins; a selected item with no matching
                                ' DrawingName is skipped silently.
                                If LstViewImages.Items.Item(i).Name = ImageDataCollection.Item(k).DrawingName Then
                                    imgDataSel.Add(ImageDataCollection.Item(k))
                                    Exit For
                                End If


                            Next


                        End If
                    Next

                    Compare.SetResourceManager(resManager)
                    frmComp = New Compare(strSymbolLibraryPath, imgDataSel, ImageDataCollection, ComLibrary.Text)
                    ' ShowDialog blocks until Compare closes, so the cleanup below runs only after
                    ' the user is done.
                    frmComp.ShowDialog()


                    imgDataSel = Nothing

                    If RepCount <> 0 Then
                        'remove repeated items from the collection
                        For i As Integer = 0 To RepDrNameColl.Count - 1
                            ' Walks the list backwards so that removing an item does not shift
                            ' indexes still to be visited. Only the first list item matching each
                            ' repeated name is removed, both from the list and from CollDrgNames.
                            For j As Integer = LstViewImages.Items.Count - 1 To 0 Step -1
                                If LstViewImages.Items.Item(j).Name = RepDrNameColl.Item(i) Then
                                    CollDrgNames.Remove(LstViewImages.Items.Item(j).Name)
                                    LstViewImages.Items.Item(j).Remove()
                                    Exit For
                                End If

                            Next
                        Next
                    End If

                End If
            End If


        Else
            ' Nothing was selected, so a localized prompt is shown instead of the dialog.
            MsgBox(resManager.GetString("ItemsAreNotSelected"))
        End If
    End Sub

    'Shared instance of UpdateLibrary to check whether it is running or not - Multiple instances of UpdateLibrary are not allowed
    Public Shared Function GetInstance() As UpdateLibrary
        ' Only the first call creates the form. While myInstance is set, every later call gets
        ' Nothing, so a caller tests for Nothing to learn that an instance already exists.
        If myInstance Is Nothing Then
            myInstance = New UpdateLibrary
            Return myInstance
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns 1 as soon as any name in CollDrgNames belongs to an ImageData flagged IsUserModify,
    ''' and 0 otherwise. With no As clause, the result is typed Object and holds an Integer.
    ''' </summary>
    Function CheckUserModifiedSymbolInSelectedSymbols()
        Dim UserModify As Integer = 0
        Dim drName As String

        ' The VB Collection is indexed from 1 and ImageDataCollection from 0, hence the different
        ' loop bounds. The cost is names times images comparisons.
        For i As Integer = 1 To CollDrgNames.Count
            drName = CType(CollDrgNames(i), String)
            For j As Integer = 0 To ImageDataCollection.Count - 1
                If drName = ImageDataCollection(j).DrawingName Then
                    If ImageDataCollection(j).IsUserModify = True Then
                        UserModify = 1
                        Return UserModify
                    End If
                End If
            Next
        Next
        Return UserModify
    End Function

    ''' <summary>
    ''' Reads all of GN_PAGEDATA through the ACE OLE DB provider from a fixed local file. Any
    ''' failure is swallowed, and an empty DataTable is returned rather than Nothing.
    ''' </summary>
    Function GetNumberOfUpdates_servertest() As DataTable

        Dim PageDataTable As New DataTable
        Try
            Dim strConn As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=C:\Users\Test\Desktop\HyDrawDataServer\Electrical Symbols\MenuData\ElectricalGenericData.mdb;"
            Dim strQuery As String = "Select * FROM GN_PAGEDATA"

            ' Fill opens and closes the connection itself when it is closed, and the Using block
            ' disposes the adapter.
            Using odbclAdapter As New OleDbDataAdapter(strQuery, strConn)
                odbclAdapter.Fill(PageDataTable)
            End Using
        Catch
        End Try

        Return PageDataTable
    End Function

    ''' <summary>
    ''' Runs on the worker thread, and the mode set before RunWorkerAsync picks the branch. Early
    ''' exits report an empty status or just return; ExceptionOccurred and ServiceEx are what tell
    ''' the caller why.
    ''' </summary>
    Private Sub backgrndWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles backgrndWorker.DoWork

        ' Cleared so that a fault left over from an earlier run is not reported for this one.
        ServiceEx = Nothing

        Dim resxMgr As New ResManager

        Select Case ModeForbackgrndWorker

            Case 1  'check the number of updates without opening Updatelibrary form
                backgrndWorker.ReportProgress(0, resxMgr.GetString("Connecting"))
                Application.DoEvents()

                Dim oHydrawServices As New PublicFunctions

                If oHydrawServices.OpenClient(ExceptionOccurred, ServiceEx) = True Then

                    backgrndWorker.ReportProgress(0, resxMgr.GetString("CheckingForUpdates"))
                    Application.DoEvents()
                    ExceptionOccurred = False
                    ' Server and local page data are both loaded before any comparison starts.
                    ServerDataTable = oHydrawServices.GetNumberOfUpdates_new(ComLibraryName)

                    LocalPAGEDATA = oLibraryData.GetNumberOfUpdates
                    ' The new-symbol search gets copies, and the combined search gets the original
                    ' tables, so each search works on its own table objects.
                    Dim serverTable As DataTable = ServerDataTable.Copy
                    Dim localTable As DataTable = LocalPAGEDATA.Copy

                    Dim modifiedsymbolTable As DataTable = FetchNewAndModifiedSymbolsFromServer(ServerDataTable, LocalPAGEDATA)
                    NewsymbolDT = FetchNewSymbolsFromServer(serverTable, localTable)
                    ModifiedSymbolDT = FetchModifiedSymbolsFromServer(modifiedsymbolTable, NewsymbolDT)

                    ModifiedSymbolDT = RemoveUpdatedRow(ModifiedSymbolDT)    'Check whether the updated modified symbol is there in the table

                    ' The count covers both kinds; for example, 4 new rows and 6 modified rows
                    ' give 10.
                    NumberOfNewAndModifiedSymbols = NewsymbolDT.Rows.Count + ModifiedSymbolDT.Rows.Count

                    ' It reads the modify tree and sets ChkExclude, so it runs on the form's thread.
                    Me.Invoke(New MethodInvoker(AddressOf CheckForUserModifiedSymbol))

                    ' A fault from the calls above stops this mode before any symbol data is
                    ' fetched. In this mode each exit after a successful OpenClient closes the
                    ' client first.
                    If ExceptionOccurred Then
                        oHydrawServices.CloseClient()
                        oHydrawServices = Nothing
                        Exit Sub
                    End If

                    ' With no updates there is nothing to download, and
                    ' NumberOfNewAndModifiedSymbols stays 0 for the caller to read.
                    If NumberOfNewAndModifiedSymbols = 0 Then
                        oHydrawServices.CloseClient()
                        oHydrawServices = Nothing
                        Exit Sub
                    Else
                        backgrndWorker.ReportProgress(0, NumberOfNewAndModifiedSymbols & " " & resxMgr.GetString("NewModifiedSymbolsDownloadingUpdates"))
                    End If

                    ' ImageDataCollection is replaced wholesale by the server's image and menu
                    ' data for the new and modified tables.
                    ImageDataCollection = oHydrawServices.FetchImageAndMenudataServices_new(ExceptionOccurred, ServiceEx, ComLibraryName, tempMenuDataTable, NewsymbolDT, ModifiedSymbolDT, modifiedsymbolTable)

                    If ImageDataCollection Is Nothing Or ExceptionOccurred = True Then
                        oHydrawServices.CloseClient()
                        oHydrawServices = Nothing
                        Exit Sub
                    Else
                        ' Component types are fetched with codes 1 to 3, one code per field, and
                        ' only while HydComponentTypes is Nothing. Only that field is tested, so
                        ' the pneumatic and electrical fields are refreshed along with it.
                        If HydComponentTypes Is Nothing Then
                            HydComponentTypes = oHydrawServices.GetComponentTypes(ExceptionOccurred, 1, ServiceEx)
                            PneumComponentTypes = oHydrawServices.GetComponentTypes(ExceptionOccurred, 2, ServiceEx)
                            ElectComponentTypes = oHydrawServices.GetComponentTypes(ExceptionOccurred, 3, ServiceEx)
                        End If
                        oHydrawServices.CloseClient()
                        oHydrawServices = Nothing
                    End If


                    If ExceptionOccurred Then
                        Exit Sub
                    End If
                End If

            Case 2      'selected symbols
                ' Names are copied into an array indexed from 0 for the page-data request. An
                ' empty collection gives a zero-length array, since the upper bound is -1.
                Dim DrName(CollDrgNames.Count - 1) As Object
                For i As Integer = 1 To CollDrgNames.Count
                    DrName(i - 1) = CollDrgNames(i)
                Next

                ' IsNewSymbol picks the service calls. The modified path also passes
                ' ModifiedSymbolDT to both the file fetch and the page-data fetch.
                If Not IsNewSymbol Then
                    backgrndWorker.ReportProgress(0, resxMgr.GetString("Connecting"))
                    Application.DoEvents()
                    Dim ohyDrawServices As New PublicFunctions

                    If ohyDrawServices.OpenClient(ExceptionOccurred, ServiceEx) = True Then
                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols"))
                        Application.DoEvents()
                        ExceptionOccurred = False

                        Dim j As Integer = 0
                        ' Names go to the server fifty at a time. For example, 120 names give
                        ' chunks of 50, 50 and 20. j always advances by 50, the array length
                        ' rather than the number of slots filled, which ends the loop after the
                        ' short last chunk. That chunk's unused slots stay Nothing.
                        Do While j < CollDrgNames.Count
                            Dim imgArray(49) As Object
                            For i As Integer = 0 To 49
                                If j + i + 1 > CollDrgNames.Count Then
                                    Exit For
                                End If
                                imgArray(i) = CollDrgNames(j + i + 1)
                            Next
                            ' The remaining count is the number of names not yet requested: 120,
                            ' then 70, then 20 in the example above.
                            backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols") & "  " & resxMgr.GetString("ItemsRemaining") & " " & CollDrgNames.Count - j)
                            j = j + imgArray.Length

                            Dim ListTempVisioFilesData As New BindingList(Of VisioFilesData)

                            ListTempVisioFilesData = ohyDrawServices.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, ComLibraryName, imgArray,
                                                                False, ModifiedSymbolDT, IsVisioFile)
                            ' A fault in any chunk abandons the whole download, but chunks already
                            ' appended stay in VisioDataCollection.
                            If ExceptionOccurred Then
                                backgrndWorker.ReportProgress(0, String.Empty)
                                Application.DoEvents()
                                ohyDrawServices.CloseClient()
                                ohyDrawServices = Nothing
                                Exit Sub
                            End If

                            ' This branch does not recreate VisioDataCollection, so the downloaded
                            ' files are added to whatever it already holds.
                            For t As Integer = 0 To ListTempVisioFilesData.Count - 1
                                VisioDataCollection.Add(ListTempVisioFilesData.Item(t))
                            Next

                        Loop

                        If VisioDataCollection Is Nothing Or ExceptionOccurred Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            Application.DoEvents()
                            ohyDrawServices.CloseClient()
                            ohyDrawServices = Nothing
                            Exit Sub
                        End If


                        'modify the query to get records for selected symbol only 
                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingLibraryData"))
                        Application.DoEvents()

                        ' Page data is requested for the selected names only, with the flag False.
                        ' The client is closed before the result is checked, so both outcomes
                        ' release it.
                        PageDataTableWithUpdates = ohyDrawServices.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, DrName, False, DiskID, ModifiedSymbolDT)

                        ohyDrawServices.CloseClient()
                        ohyDrawServices = Nothing

                        If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            Application.DoEvents()
                            Exit Sub
                        End If

                    End If

                Else    'new symbol
                    backgrndWorker.ReportProgress(0, resxMgr.GetString("Connecting"))
                    Application.DoEvents()

                    Dim ohyDrawServices As New PublicFunctions

                    If ohyDrawServices.OpenClient(ExceptionOccurred, ServiceEx) = True Then
                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols"))
                        Application.DoEvents()
                        ExceptionOccurred = False


                        ' New-symbol downloads start from an empty VisioDataCollection.
                        VisioDataCollection = New BindingList(Of VisioFilesData)

                        Dim j As Integer = 0
                        Do While j < CollDrgNames.Count
                            Dim imgArray(49) As Object
                            For i As Integer = 0 To 49
                                ' Unlike the modified branch, this loop does not stop early; slots
                                ' past the last name are simply left as Nothing, with the same
                                ' effect.
                                If j + i + 1 <= CollDrgNames.Count Then
                                    imgArray(i) = CollDrgNames(j + i + 1)
                                End If
                            Next
                            backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols") & "  " & resxMgr.GetString("ItemsRemaining") & " " & CollDrgNames.Count - j)
                            j = j + imgArray.Length

                            Dim ListTempVisioFilesData As New BindingList(Of VisioFilesData)

                            ListTempVisioFilesData = ohyDrawServices.FetchNewVisioFilesService_new(ExceptionOccurred, ServiceEx, ComLibraryName, imgArray,
                                                                 False, IsVisioFile)

                            If ExceptionOccurred Then
                                backgrndWorker.ReportProgress(0, String.Empty)
                                Application.DoEvents()
                                ohyDrawServices.CloseClient()
                                ohyDrawServices = Nothing
                                Exit Sub
                            End If

                            For t As Integer = 0 To ListTempVisioFilesData.Count - 1
                                VisioDataCollection.Add(ListTempVisioFilesData.Item(t))
                            Next

                        Loop

                        If VisioDataCollection Is Nothing Or ExceptionOccurred Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            Application.DoEvents()
                            ohyDrawServices.CloseClient()
                            ohyDrawServices = Nothing
                            Exit Sub
                        End If


                        'modify the query to get records for selected symbol only 
                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingLibraryData"))
                        Application.DoEvents()

                        ' The new-symbol page-data call takes no modified table, and its flag is
                        ' False for a selection.
                        PageDataTableWithUpdates = ohyDrawServices.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, DrName, False, DiskID)

                        ohyDrawServices.CloseClient()
                        ohyDrawServices = Nothing

                        If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            Application.DoEvents()
                            Exit Sub
                        End If

                    End If

                End If

            ' For the whole library, the names come from GetTotItemsTobeUpdated instead of the
            ' user's selection, and the page-data calls pass True where the selected path passes
            ' False.
            Case 3      'whole library

                If Not IsNewSymbol Then
                    backgrndWorker.ReportProgress(0, resxMgr.GetString("Connecting"))
                    Application.DoEvents()

                    ' DrawingNamesColl must already exist because Clear is called on it. It is
                    ' then replaced by the returned collection, which is CollDrgNames itself.
                    DrawingNamesColl.Clear()
                    DrawingNamesColl = GetTotItemsTobeUpdated()

                    Dim DrName(DrawingNamesColl.Count - 1) As Object
                    For i As Integer = 1 To DrawingNamesColl.Count
                        DrName(i - 1) = DrawingNamesColl(i)
                    Next
                    Dim ohyDrawServices As New PublicFunctions

                    If ohyDrawServices.OpenClient(ExceptionOccurred, ServiceEx) = True Then
                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols"))
                        Application.DoEvents()

                        ' Unlike the selected modified path, this branch starts from an empty
                        ' VisioDataCollection.
                        VisioDataCollection = New BindingList(Of VisioFilesData)

                        Dim j As Integer = 0

                        ' Uses the same fifty-name chunking as the selected path, stepping j by
                        ' the array length of 50.
                        Do While j < DrawingNamesColl.Count

                            Dim imgArray(49) As Object
                            For i As Integer = 0 To 49
                                If j + i + 1 > DrawingNamesColl.Count Then
                                    Exit For
                                End If
                                imgArray(i) = DrawingNamesColl(j + i + 1)

                            Next

                            backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols") & "  " & resxMgr.GetString("ItemsRemaining") & " " & DrawingNamesColl.Count - j)
                            j = j + imgArray.Length
                            Dim ListTempVisioFilesData As New BindingList(Of VisioFilesData)
                            ListTempVisioFilesData = ohyDrawServices.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, ComLibraryName, imgArray,
                                                                False, ModifiedSymbolDT, IsVisioFile)
                            If ExceptionOccurred Then
                                backgrndWorker.ReportProgress(0, String.Empty)
                                Application.DoEvents()
                                ohyDrawServices.CloseClient()
                                ohyDrawServices = Nothing
                                Exit Sub
                            End If
                            For t As Integer = 0 To ListTempVisioFilesData.Count - 1
                                VisioDataCollection.Add(ListTempVisioFilesData.Item(t))
                            Next

                        Loop


                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingLibraryData"))
                        Application.DoEvents()

                        ' Passing True together with ModifiedSymbolDT requests page data for the
                        ' whole modified set.
                        PageDataTableWithUpdates = ohyDrawServices.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, DrName, True, DiskID, ModifiedSymbolDT)
                        ohyDrawServices.CloseClient()
                        ohyDrawServices = Nothing

                        If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            Application.DoEvents()
                            Exit Sub
                        End If

                    End If

                Else    'new symbols
                    backgrndWorker.ReportProgress(0, resxMgr.GetString("Connecting"))
                    Application.DoEvents()

                    ' Same preparation as the modified branch, but GetTotItemsTobeUpdated now
                    ' keeps only the images flagged as new.
                    DrawingNamesColl.Clear()
                    DrawingNamesColl = GetTotItemsTobeUpdated()

                    Dim DrName(DrawingNamesColl.Count - 1) As Object
                    For i As Integer = 1 To DrawingNamesColl.Count
                        DrName(i - 1) = DrawingNamesColl(i)
                    Next
                    Dim ohyDrawServices As New PublicFunctions

                    If ohyDrawServices.OpenClient(ExceptionOccurred, ServiceEx) = True Then
                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols"))
                        Application.DoEvents()

                        VisioDataCollection = New BindingList(Of VisioFilesData)
                        Dim j As Integer = 0

                        Do While j < DrawingNamesColl.Count
                            Dim imgArray(49) As Object
                            For i As Integer = 0 To 49
                                If j + i + 1 <= DrawingNamesColl.Count Then
                                    imgArray(i) = DrawingNamesColl(j + i + 1)
                                End If
                            Next
                            backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingSymbols") & "  " & resxMgr.GetString("ItemsRemaining") & " " & DrawingNamesColl.Count - j)
                            j = j + imgArray.Length

                            Dim ListTempVisioFilesData As New BindingList(Of VisioFilesData)

                            ListTempVisioFilesData = ohyDrawServices.FetchNewVisioFilesService_new(ExceptionOccurred, ServiceEx, ComLibraryName, imgArray,
                                                                False, IsVisioFile)

                            If ExceptionOccurred Then
                                backgrndWorker.ReportProgress(0, String.Empty)
                                Application.DoEvents()
                                ohyDrawServices.CloseClient()
                                ohyDrawServices = Nothing
                                Exit Sub
                            End If

                            For t As Integer = 0 To ListTempVisioFilesData.Count - 1
                                VisioDataCollection.Add(ListTempVisioFilesData.Item(t))
                            Next

                        Loop

                        backgrndWorker.ReportProgress(0, resxMgr.GetString("DownloadingLibraryData"))
                        Application.DoEvents()

                        ' Passing True requests whole-library page data for new symbols; unlike
                        ' the modified call, no modified table is sent.
                        PageDataTableWithUpdates = ohyDrawServices.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibraryName, DrName, True, DiskID)
                        ohyDrawServices.CloseClient()
                        ohyDrawServices = Nothing

                        If PageDataTableWithUpdates Is Nothing Or ExceptionOccurred Then
                            backgrndWorker.ReportProgress(0, String.Empty)
                            Application.DoEvents()
                            Exit Sub
                        End If

                    End If

                End If

        End Select
        resxMgr = Nothing
    End Sub

    ''' <summary>
    ''' Shows the worker's status text from the form's thread: under Mono, a status label changed
    ''' from the worker's thread races with the painting of its strip.
    ''' </summary>
    Private Sub backgrndWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles backgrndWorker.ProgressChanged
        ' UserState is an Object, and the assignment relies on late conversion to String, which
        ' this file allows because Option Strict is not turned on.
        statuslbl.Text = e.UserState
    End Sub

    ''' <summary>
    ''' Removes server rows for drawings already updated locally. A row is dropped when the matching
    ''' local row has a VESTModified date later than its own DateModified. For example, a local
    ''' DateModified earlier than VESTModified makes Date.Compare return a negative value, so the
    ''' row goes, while a null VESTModified keeps it. The table is changed in place and the same
    ''' object is returned.
    ''' </summary>
    Private Function RemoveUpdatedRow(TempTable As DataTable) As DataTable

        ' Walks backwards so that RemoveAt does not shift rows still to be checked. Exit For moves
        ' on to the next server row once one is removed.
        For j As Integer = TempTable.Rows.Count - 1 To 0 Step -1
            Dim ModifiedDateOfServer As DateTime = CType(TempTable.Rows(j).Item("DateModified"), DateTime)
            For i As Integer = 0 To LocalPAGEDATA.Rows.Count - 1
                If TempTable.Rows(j).Item("DrawingName") = LocalPAGEDATA.Rows(i).Item("DrawingName") Then
                    Dim tempDrawingName As String = CType(TempTable.Rows(j).Item(0), String)
                    If Not IsDBNull(LocalPAGEDATA.Rows(i).Item("VESTModified")) Then
                        Dim result As Integer = Date.Compare(CType(LocalPAGEDATA.Rows(i).Item("DateModified"), DateTime), CType(LocalPAGEDATA.Rows(i).Item("VESTModified"), DateTime))
                        If result < 0 Then
                            TempTable.Rows.RemoveAt(j)
                            Exit For
                        End If

                    End If

                End If
            Next
        Next

        Return TempTable


    End Function

    ''' <summary>
    ''' Flags the given ImageData as user-modified when a local row with its drawing name in column
    ''' 0 has a ModifiedBy other than VEST in upper, title or lower case.
    ''' </summary>
    Private Sub AddTagToUserModifiedSymbols(ByRef ImagedataUser As ImageData)
        For j As Integer = 0 To LocalPAGEDATA.Rows.Count - 1
            ' DBNull.Equals with a string is False, so the Not part passes for null values; the
            ' IsDBNull test is what excludes those rows.
            If Not (LocalPAGEDATA.Rows(j).Item("ModifiedBy").Equals("VEST") _
            Or LocalPAGEDATA.Rows(j).Item("ModifiedBy").Equals("Vest") _
            Or LocalPAGEDATA.Rows(j).Item("ModifiedBy").Equals("vest")) _
            AndAlso IsDBNull(LocalPAGEDATA.Rows(j).Item("ModifiedBy")) = False Then
                ' The first matching row decides, and the loop stops there.
                If ImagedataUser.DrawingName = LocalPAGEDATA.Rows(j).Item(0) Then
                    ImagedataUser.IsUserModify = True
                    Exit For
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Removes from the list view each item whose name belongs to an ImageData flagged
    ''' IsUserModify, so only drawings not changed by the user stay on offer.
    ''' </summary>
    Private Sub ExcludeModifiedSymbols()
        For i As Integer = 0 To ImageDataCollection.Count - 1
            If ImageDataCollection(i).IsUserModify = True Then

                Dim ImgDrwName As String = ImageDataCollection.Item(i).DrawingName

                For Each item As ListViewItem In LstViewImages.Items

                    If item.Name = ImgDrwName Then
                        item.Remove()
                    End If

                Next

            End If

        Next


    End Sub

End Class
