' Builds thumbnails for the symbols under a tree node, tracks which ones the user selects, and
' replaces or adds them from the service, either one at a time or in bulk. PopulateImages makes
' two passes over ImageDataCollection: the first only measures a shared cell size, and the second
' draws each matching image into a bitmap of that size. Each list item carries the drawing name in
' both Tag and Name. LstViewImages_ItemChecked keeps CollDrgNames in step with the selection, and
' BtnUpSelectedSymbols_Click reads it to decide whether to warn before starting the background
' worker in mode 2. ReplaceItemsAndUpdateThroughRightClick instead handles the focused item on the
' UI thread through ReplaceDoWork, which fetches by the selected tab, saves, and removes the item.
Imports System.ComponentModel
Imports VestLocalization
Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    'Added on 18 Jan 2017
    ''Implementing Background Worker For Usability Point of view.

    'Added on 1 Feb 2017
    'Mode 1 For Fetching. Mode 2 For Replace/ Update.

    'For ResourceManager

    Public Sub PopulateImages(ByVal node As TreeNode, ByVal IsNewFlag As Boolean)

        ' The outer Try swallows every exception, so this method never reports a failure to its
        ' caller.
        Try

            Dim imgData() As Byte
            Dim ImageList As ImageList
            Dim collNodeTage As New Collection
            ' Collection.Contains tests keys, not values. The key, which is the tag as a string,
            ' is therefore what the NodeID check below matches against. The children are passed to
            ' GetNodeTages with the same collection.
            collNodeTage.Add(node.Tag, CType(node.Tag, String))

            If node.Nodes.Count > 0 Then
                For Each subNode As TreeNode In node.Nodes
                    GetNodeTages(subNode, collNodeTage)
                Next
            End If

            statuslbl.Text = resManager.GetString("PopulatingImages")
            ' Lets the status label repaint before the long image loops block the UI thread.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            ' CollDrgNames is cleared together with the list, so selections from a previously
            ' shown node do not survive into the new thumbnails.
            LstViewImages.Clear()
            CollDrgNames.Clear()

            Dim nextIImage As Integer = 0
            LstViewImages.OwnerDraw = False
            Dim imax As Integer
            Dim iMay As Integer
            ' Cells start at 16x16 and only ever grow during the measuring pass.
            Dim cellWidth As Integer = 16
            Dim cellHeight As Integer = 16
            imax = 0
            iMay = 0
            ImageList = New ImageList

            'Addded on 19 Jul 2017 
            'Mainly used While Adding New Symbols.
            Try
                ' First pass, measuring only. Each matching image asks for its width + 10 and its
                ' height + 50, each capped at 256. For example, a 120x300 image asks for 130x256,
                ' and the cell becomes at least that large.
                For index As Integer = 0 To ImageDataCollection.Count - 1
                    Dim ImageData As HyDrawDataService.ImageData = ImageDataCollection(index)
                    'add thid fun for AR-6626  not showing full image.
                    AddTagToUserModifiedSymbols(ImageData)
                    Dim FoundFlag As Boolean = False
                    If collNodeTage.Contains(ImageData.NodeID) Then
                        FoundFlag = True
                    End If
                    ' A symbol qualifies when its NodeID is in the node's subtree, it is not yet
                    ' updated, and its new-symbol flag equals IsNewFlag. Both passes apply the
                    ' same filter, so they see the same images.
                    If FoundFlag = True And ImageData.IsUpdated = False And ImageData.IsNewSymbols = IsNewFlag Then
                        'AR-2295 new symbols area big to take the image data
                        Try
                            imgData = ImageData.Image
                            Dim ImageStream As New System.IO.MemoryStream(imgData)
                            Dim image As Image = Image.FromStream(ImageStream)
                            imax = image.Width + 10
                            iMay = image.Height + 50

                            If imax > 256 Then imax = 256
                            If iMay > 256 Then iMay = 256

                            If imax > cellWidth Then cellWidth = imax
                            If iMay > cellHeight Then cellHeight = iMay
                        Catch ex As Exception
                            ' An image that cannot be decoded is left out of the sizing. The
                            ' second pass fails on it the same way and silently skips it too.
                            Continue For
                        End Try

                    End If

                Next


                ' Every image in an ImageList shares one ImageSize. This is why the largest cell
                ' has to be known before any bitmap is added.
                ImageList.ImageSize = New Size(cellWidth, cellHeight)
                For index As Integer = 0 To ImageDataCollection.Count - 1
                    Dim ImageData As HyDrawDataService.ImageData = ImageDataCollection(index)
                    'add this fun for AR-6626  not showing full image.
                    AddTagToUserModifiedSymbols(ImageData)
                    Dim FoundFlag As Boolean = False
                    If collNodeTage.Contains(ImageData.NodeID) Then
                        FoundFlag = True
                    End If
                    If FoundFlag = True And ImageData.IsUpdated = False And ImageData.IsNewSymbols = IsNewFlag Then
                        ' User-modified symbols get the edit icon drawn over the thumbnail. Other
                        ' symbols are drawn plain in the Else branch, using the same fitting rule.
                        If ImageData.IsUserModify = True Then

                            'AR-2295 new symbols area big to take the image data
                            Try
                                imgData = ImageData.Image
                                Dim ImageStream As New System.IO.MemoryStream(imgData)
                                Dim image As Image = Image.FromStream(ImageStream)
                                'If ImageData Is User Modified Then Display edit Over Icon.

                                Dim im As Image = My.Resources.edit

                                Dim bm As Bitmap
                                Dim g As Graphics
                                bm = New Bitmap(cellWidth, cellHeight)
                                g = Graphics.FromImage(bm)
                                ' An image that fits is drawn unscaled at the top-left. A larger
                                ' one is scaled by the smaller of the width and height ratios,
                                ' which keeps its aspect ratio. For example, a 400x200 image in a
                                ' 130x256 cell gives y = 0.325 and is drawn 129x64.
                                If image.Width <= cellWidth And image.Height <= cellHeight Then
                                    g.DrawImage(image, 0, 0)
                                    ' The edit icon starts 20 pixels in from the cell's right
                                    ' edge, at the top.
                                    g.DrawImage(im, bm.Width - 20, 0)
                                Else
                                    Dim y As Double = cellWidth / image.Width 'Make width Fit

                                    If y > (cellHeight / image.Height) Then
                                        y = cellHeight / image.Height
                                    End If
                                    g.DrawImage(image, 0, 0, CInt(image.Width * y) - 1, CInt(image.Height * y) - 1)
                                    g.DrawImage(im, bm.Width - 20, 0)
                                End If

                                ImageList.Images.Add(bm)

                                ' nextIImage is advanced only after both the bitmap and the item
                                ' have been added. The item's image index therefore stays equal to
                                ' the bitmap's position in ImageList.
                                Dim LstVi As New ListViewItem("", nextIImage)

                                LstVi.Tag = ImageData.DrawingName
                                LstViewImages.Items.Add(LstVi)
                                nextIImage = nextIImage + 1
                                ' Name holds the drawing name so that later code can find the item
                                ' by name: the right-click replace path and the removal in
                                ' ReplaceDoWork both do this.
                                LstVi.Name() = LstVi.Tag

                            Catch ex As Exception

                            End Try
                        Else
                            Try

                                imgData = ImageData.Image
                                Dim ImageStream As New System.IO.MemoryStream(imgData)
                                Dim image As Image = Image.FromStream(ImageStream)

                                Dim bm As Bitmap
                                Dim g As Graphics
                                bm = New Bitmap(cellWidth, cellHeight)
                                g = Graphics.FromImage(bm)
                                If image.Width <= cellWidth And image.Height <= cellHeight Then
                                    g.DrawImage(image, 0, 0)
                                Else
                                    Dim y As Double = cellWidth / image.Width 'Make width Fit

                                    If y > (cellHeight / image.Height) Then
                                        y = cellHeight / image.Height
                                    End If
                                    g.DrawImage(image, 0, 0, CInt(image.Width * y) - 1, CInt(image.Height * y) - 1)
                                End If
                                ImageList.Images.Add(bm)

                                Dim LstVi As New ListViewItem("", nextIImage)

                                LstVi.Tag = ImageData.DrawingName
                                LstViewImages.Items.Add(LstVi)
                                nextIImage += 1
                                LstVi.Name() = LstVi.Tag
                            Catch ex As Exception

                            End Try

                        End If
                    End If
                Next
            Catch ex As Exception
                ' Resets the cursor if a loop fails outright. The steps below still run, so the
                ' items already built are shown.
                Me.Cursor = Cursors.Default
            End Try
            ' Select All is usable only when at least one thumbnail was produced.
            If LstViewImages.Items.Count > 0 Then
                butSelectAll.Enabled = True
            Else
                butSelectAll.Enabled = False
            End If

            ' The image list is attached only after all bitmaps are in it.
            LstViewImages.LargeImageList = ImageList

            Me.Cursor = Cursors.Default
            statuslbl.Text = String.Empty

            Application.DoEvents()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Crops the image to the box found by GetNonWhitePixel, its last row and column included. On an
    ''' all-white image every side is 0, which gives the top-left pixel.
    ''' </summary>
    Private Function RemoveWhiteSpaceFromImage(myImage As Image) As Bitmap
        Dim myBitMap As Bitmap
        Dim rect As Rectangle

        Dim top, left, bottom, right As Integer

        ' A copy is made, so the cropped clone comes from a bitmap owned here rather than from the
        ' caller's image.
        myBitMap = New Bitmap(myImage)
        top = GetNonWhitePixel(myBitMap, 1)
        left = GetNonWhitePixel(myBitMap, 2)
        bottom = GetNonWhitePixel(myBitMap, 3)
        right = GetNonWhitePixel(myBitMap, 4)
        ' Right and bottom are inclusive, hence the + 1. For example, top 2, left 3, bottom 10 and
        ' right 8 give a rectangle at (3,2) of size 6x9.
        rect = New Rectangle(left, top, right - left + 1, bottom - top + 1)
        Return myBitMap.Clone(rect, myBitMap.PixelFormat)

    End Function
    ''' <summary>
    ''' Side codes are 1 top, 2 left, 3 bottom and 4 right. The bitmap is scanned line by line
    ''' inward from that side, and the index of the first line holding a non-white pixel is
    ''' returned.
    ''' </summary>
    Public Function GetNonWhitePixel(ByVal objBmp As Bitmap, ByVal iPixelType As Integer) As Integer
        Dim objColor As Color
        Dim iX As Integer
        Dim iY As Integer

        Select Case iPixelType
            Case 1 'Top
                For iY = 0 To objBmp.Height - 1
                    For iX = 0 To objBmp.Width - 1
                        objColor = objBmp.GetPixel(iX, iY)
                        ' Hex does not pad. Only when every channel is FF is the joined text the
                        ' six characters FFFFFF, so any other colour counts, for example
                        ' 255,255,254 gives FFFFFE. Alpha is not compared.
                        If Hex(objColor.R) & Hex(objColor.G) & Hex(objColor.B) <> "FFFFFF" Then
                            GetNonWhitePixel = iY
                            Exit Function
                        End If
                    Next iX
                Next iY
            Case 2 'Left
                For iX = 0 To objBmp.Width - 1
                    For iY = 0 To objBmp.Height - 1
                        objColor = objBmp.GetPixel(iX, iY)
                        If Hex(objColor.R) & Hex(objColor.G) & Hex(objColor.B) <> "FFFFFF" Then
                            GetNonWhitePixel = iX
                            Exit Function
                        End If
                    Next iY
                Next iX
            Case 3 ' Bottum
                ' The bottom and right cases walk backward from the last row or column, so they
                ' return the outermost non-white line on that side.
                For iY = objBmp.Height - 1 To 0 Step -1
                    For iX = 0 To objBmp.Width - 1
                        objColor = objBmp.GetPixel(iX, iY)
                        If Hex(objColor.R) & Hex(objColor.G) & Hex(objColor.B) <> "FFFFFF" Then
                            GetNonWhitePixel = iY
                            Exit Function
                        End If
                    Next iX
                Next iY
            Case 4 'Right
                For iX = objBmp.Width - 1 To 0 Step -1
                    For iY = 0 To objBmp.Height - 1
                        objColor = objBmp.GetPixel(iX, iY)
                        If Hex(objColor.R) & Hex(objColor.G) & Hex(objColor.B) <> "FFFFFF" Then
                            GetNonWhitePixel = iX
                            Exit Function
                        End If
                    Next iY
                Next iX
        End Select
        ' Reached when every pixel is white or when the side code is not 1 to 4.
        Return 0
    End Function
    ''' <summary>
    ''' Although this handles ItemChecked, it works from the item's Selected state, and CollDrgNames
    ''' is kept as the set of selected drawing names.
    ''' </summary>
    Private Sub LstViewImages_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles LstViewImages.ItemChecked

        'Added on 18 Jan 2017 'Here due to the background worker If background worker is Busy then
        'Do not consider any event happend on the form. Only check for the Busy flag on the
        'background worker and stop processing If the background worker is Busy
        If (backgrndWorker.IsBusy) Then
            e.Item.Selected = False
            Exit Sub
        End If

        Dim Litem As ListView.ListViewItemCollection
        Dim DrawingNamestr As String
        ' The collection wraps the list's own items, so indexing it by e.Item.Index returns
        ' e.Item.
        Litem = New ListView.ListViewItemCollection(LstViewImages)
        Dim i As Integer
        DrawingNamestr = Litem(e.Item.Index).Tag
        ' Only items built by PopulateImages carry a Name, and items without one are not tracked.
        If e.Item.Name <> String.Empty Then
            If e.Item.Selected = True Then
                For i = 0 To LstViewImages.SelectedItems.Count - 1
                    ' Collection.Add throws on a key that is already present. The Contains test
                    ' keeps each drawing name at most once, however many times the loop runs.
                    If CollDrgNames.Contains(DrawingNamestr) = False Then
                        CollDrgNames.Add(DrawingNamestr, DrawingNamestr)
                    End If
                Next
            Else
                e.Item.Selected = False
                If CollDrgNames.Contains(DrawingNamestr) = True Then
                    CollDrgNames.Remove(DrawingNamestr)
                End If
            End If
        End If

        If LstViewImages.SelectedItems.Count > 0 Then
            BtnUpSelectedSymbols.Enabled = True
            ' The compare button is enabled only when cnt is 1. Otherwise it keeps whatever state
            ' it had.
            If cnt = 1 Then 'If Only one Symbol Is Select then compare button is enable.
                CompareButton.Enabled = True
            End If
            ' When every item is selected, the toggle and the menu item switch to Deselect All.
            If LstViewImages.Items.Count = LstViewImages.SelectedItems.Count Then
                butSelectAll.Text = resManager.GetString("DeselectAll")
                butSelectAll.ToolTipText = resManager.GetString("DeselectAllSymbols")
                SelectAllToolStripMenuItem.Text = resManager.GetString("DeselectAll")
            End If
        Else
            ' With nothing selected, the Select All labels are restored and update and compare are
            ' disabled.
            butSelectAll.Text = resManager.GetString("SelectAll")
            butSelectAll.ToolTipText = resManager.GetString("SelectAllSymbols")
            SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
            BtnUpSelectedSymbols.Enabled = False
            CompareButton.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Needs a focused item; it acts on that item's drawing name only.
    ''' </summary>
    Public Sub ReplaceItemsAndUpdateThroughRightClick()
        Dim Drname As String
        Dim Rp As Integer
        Drname = LstViewImages.Items(LstViewImages.FocusedItem.Index).Name
        ' The first ImageData with that drawing name is handled, and the Exit Sub in both branches
        ' ends the scan there.
        For Rp = 0 To ImageDataCollection.Count - 1
            If Drname = ImageDataCollection(Rp).DrawingName Then
                ' Replacing a user-modified symbol discards the user's edits, so the user is asked
                ' first, with No as the default button.
                If ImageDataCollection(Rp).IsUserModify = True Then

                    Dim confirmationstr As String
                    Dim confirmation As Object
                    Dim msgStyle As Object
                    Dim collIgnoredDrgNames As List(Of String)
                    confirmationstr = resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")
                    msgStyle = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo
                    confirmation = MsgBox(confirmationstr, msgStyle, DialogCaption)
                    collIgnoredDrgNames = New List(Of String)
                    ' On No, nothing is replaced, but the controls below are still re-enabled and
                    ' the progress bar stopped.
                    If confirmation = MsgBoxResult.Yes Then


                        ' Setting RepCount to 1 makes ReplaceDoWork remove the focused item from
                        ' the list once the save succeeds.
                        EnableRep = EnableRep + 1
                        RepCount = 1
                        RemoveTagIsUserModifyFoc()

                        ' ReplaceDoWork takes this name back out if the fetch or save fails, so
                        ' GetReplaceDrName receives it only after success.
                        CollForRemoveFromListViewImages.Add(Drname)
                        collIgnoredDrgNames.Add(Drname)
                        ' Runs on the UI thread, unlike the bulk path, which goes through the
                        ' background worker.
                        ReplaceDoWork(collIgnoredDrgNames)
                        GetReplaceDrName(CollForRemoveFromListViewImages)
                    End If
                    collIgnoredDrgNames = Nothing
                    'Enabled controls after replace/update.
                    ComLibrary.Enabled = True
                    butCheckUpdates.Enabled = True
                    StopProgressBar()
                    'for modefied symbol in dashboard.
                    CheckForUserModifiedSymbol()
                    If LstViewImages.Items.Count > 0 Then
                        butSelectAll.Enabled = True
                    End If


                    Exit Sub

                Else
                    ' Symbols the user has not modified are replaced without asking.
                    Dim collIgnoredDrgNames As List(Of String)
                    collIgnoredDrgNames = New List(Of String)
                    EnableRep = EnableRep + 1
                    RepCount = 1
                    CollForRemoveFromListViewImages.Add(Drname)
                    collIgnoredDrgNames.Add(Drname)
                    ReplaceDoWork(collIgnoredDrgNames)
                    GetReplaceDrName(CollForRemoveFromListViewImages)
                    collIgnoredDrgNames = Nothing
                    'Enabled controls after replace/update.
                    ComLibrary.Enabled = True
                    butCheckUpdates.Enabled = True
                    StopProgressBar()
                    If LstViewImages.Items.Count > 0 Then
                        butSelectAll.Enabled = True
                    End If
                    Exit Sub
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Only the first name in the list is fetched and saved.
    ''' </summary>
    Private Sub ReplaceDoWork(ByVal DrgNamesColl As List(Of String))
        Dim PubFuns As New PublicFunctions
        ' If the client cannot be opened, every step is skipped, but CloseClient at the end still
        ' runs.
        If PubFuns.OpenClient(ExceptionOccurred, ServiceEx) Then
            ' This local ResManager hides the form's resManager within this method.
            Dim resManager As VestLocalization.ResManager = New VestLocalization.ResManager
            System.Windows.Forms.Application.DoEvents()

            Dim list As Object()
            ' The service calls take a one-element object array holding the drawing name.
            list = New Object(0) {}
            list(0) = DrgNamesColl.Item(0)
            Dim vcoll As BindingList(Of HyDrawDataService.VisioFilesData) = New BindingList(Of HyDrawDataService.VisioFilesData)
            Try
                ' The modified-symbol operations serve the modified tab (1), the new-symbol ones the new tab.
                If TabControl1.SelectedIndex = 1 Then
                    ' Tab 1 lists modified symbols and uses the updated-file fetch with
                    ' ModifiedSymbolDT. Any other tab lists new symbols.
                    vcoll = New BindingList(Of HyDrawDataService.VisioFilesData)(PubFuns.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, ComLibrary.Text, list, False, ModifiedSymbolDT, False))
                Else
                    vcoll = New BindingList(Of HyDrawDataService.VisioFilesData)(PubFuns.FetchNewVisioFilesService_new(ExceptionOccurred, ServiceEx, ComLibrary.Text, list, False, False))
                End If
            Catch ex As Exception
            End Try
            ' vcoll(0) needs the service to return at least one entry. The Try above leaves vcoll
            ' empty if the fetch throws; then the service's error is shown, nothing is replaced and
            ' the symbol stays for a later update.
            If vcoll.Count = 0 Then
                If ExceptionOccurred Then GetException(ServiceEx)
                CollForRemoveFromListViewImages.Remove(list(0))
                PubFuns.CloseClient()
                Exit Sub
            End If
            ' Only the first returned entry is kept for saving.
            VisioDataCollection.Add(vcoll(0))

            Try
                Dim table As System.Data.DataTable
                table = PubFuns.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibrary.Text, list, False, DiskID, ModifiedSymbolDT)
            Catch ex As Exception
            End Try

            ' PageDataTableWithUpdates is filled from the same tab choice as the fetch above,
            ' before the save below runs.
            If TabControl1.SelectedIndex = 1 Then
                PageDataTableWithUpdates = PubFuns.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibrary.Text, list, False, DiskID, ModifiedSymbolDT)
            Else
                PageDataTableWithUpdates = PubFuns.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, ComLibrary.Text, list, False, DiskID)
            End If
            Try
                SaveFilesAndUpdateDatabaseModule(DrgNamesColl)
            Catch ex As Exception
                ' A symbol file that cannot be written is told, and the symbol stays in the list.
                MsgBox(ex.Message, MsgBoxStyle.Critical, DialogCaption)
                CollForRemoveFromListViewImages.Remove(list(0))
                PubFuns.CloseClient()
                Exit Sub
            End Try
            ' Nonzero only on the right-click path, so the list item is removed there directly.
            If RepCount <> 0 Then
                Dim SelText As String

                SelText = LstViewImages.Items(LstViewImages.FocusedItem.Index).Name

                ' Walks backward and stops at the first item whose Name matches the focused one.
                ' The removal therefore cannot shift an item that is still to be visited.
                For i As Integer = LstViewImages.Items.Count - 1 To 0 Step -1

                    If LstViewImages.Items(i).Name = SelText Then
                        LstViewImages.Items(i).Remove()
                        Exit For
                    End If

                Next
            End If
        End If
        PubFuns.CloseClient()
        PubFuns = Nothing


    End Sub
    ''' <summary>
    ''' Starts the bulk replace or add for every name in CollDrgNames through the background worker.
    ''' </summary>
    Private Sub BtnUpSelectedSymbols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpSelectedSymbols.Click
        Dim Rp As Integer
        Dim Res As Object
        Dim Count As Integer
        Dim replace As Boolean = False

        ' Collection is 1-based, hence the loop from 1 to Count. Exit For leaves only the inner
        ' loop, but replace stays True once any selected symbol is user-modified.
        For Count = 1 To CollDrgNames.Count
            For Rp = 0 To ImageDataCollection.Count - 1
                If CollDrgNames.Item(Count) = ImageDataCollection(Rp).DrawingName Then
                    If ImageDataCollection(Rp).IsUserModify = True Then
                        replace = True 'This Means User Modified Symbols are Selected
                        Exit For
                    End If
                End If
            Next
        Next
        ' Any user-modified symbol among the selection triggers the stronger warning, with No as
        ' the default.
        If replace Then
            Dim conf As String
            Dim msgStyle As Object
            conf = resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")
            msgStyle = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo
            Res = MsgBox(conf, msgStyle, DialogCaption)
            Dim IgnoredDrgNames As List(Of String)
            IgnoredDrgNames = New List(Of String)

            If Res = MsgBoxResult.Yes Then
                Try
                    CompareButton.Enabled = False
                    StartProgressBar()
                    ' IsNewSymbol follows the tab, tab 1 being modified symbols, and tells the
                    ' background worker which kind to replace.
                    If TabControl1.SelectedIndex = 1 Then
                        IsNewSymbol = False
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        ' RunWorkerAsync throws if the worker is still busy. The surrounding Catch
                        ' swallows that, so the click then does nothing further.
                        backgrndWorker.RunWorkerAsync()
                    Else
                        IsNewSymbol = True
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()
                    End If
                    ' Selection buttons stay disabled while the worker runs.
                    butSelectAll.Enabled = False
                    BtnUpSelectedSymbols.Enabled = False
                Catch ex As Exception

                End Try
            Else
                Exit Sub
            End If
        Else
            Dim confirmationstr As String
            Dim confirmation As Object
            Dim msgStyle As Object
            Dim collIgnoredDrgNames As List(Of String)

            If TabControl1.SelectedIndex = 1 Then
                ' The wording of the question depends on the tab: replace on the modified tab, add
                ' on the new tab.
                confirmationstr = resManager.GetString("AreYouSureYouWantToReplaceAllTheSelectedSymbols")
            Else
                confirmationstr = resManager.GetString("AreYouSureYouWantToAddAllTheSelectedSymbols")
            End If

            msgStyle = MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNo
            confirmation = MsgBox(confirmationstr, msgStyle, DialogCaption)
            collIgnoredDrgNames = New List(Of String)

            If confirmation = MsgBoxResult.Yes Then
                Try
                    CompareButton.Enabled = False
                    StartProgressBar()
                    If TabControl1.SelectedIndex = 1 Then
                        IsNewSymbol = False
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()
                    Else
                        IsNewSymbol = True
                        ComLibrary.Enabled = False
                        ModeForbackgrndWorker = 2
                        backgrndWorker.RunWorkerAsync()
                    End If
                    butSelectAll.Enabled = False
                    BtnUpSelectedSymbols.Enabled = False
                    CheckForUserModifiedSymbol()
                Catch ex As Exception

                End Try
            Else
                Exit Sub
            End If
        End If
        ' Runs after either confirmed branch. In the second branch it follows the call already
        ' made inside the Try.
        CheckForUserModifiedSymbol()

    End Sub

    Public Sub SaveFilesAndUpdateDatabase()

        ' Nothing is saved when the component-type check fails.
        If CheckAndUpdateComponentTypes() = False Then Exit Sub

        Try
            ' Image files are saved first in both branches. An exception here skips the remaining
            ' files and the date update.
            SaveImageFiles()
            If IsVisioFile Then
                SaveVisioFiles()
                ' The last-update date is recorded with the local time, once the files of the
                ' chosen kind are saved.
                oLibraryData.UpdateDateInLastUpdateInfo(Date.Now)
            Else
                SaveDwgFiles()
                oLibraryData.UpdateDateInLastUpdateInfoForDWG(Date.Now)
            End If

            ' The menu and page tables are updated only after the files are saved, and an
            ' exception from any step before this skips them and is shown.
            UpdateMenuDataTable()
            UpdatePageDataTable(LocalPAGEDATA)
            ' Refreshes the last-update status only when every preceding step has succeeded.
            ShowlastUpdateStatus()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, DialogCaption)
        End Try

    End Sub


End Class
