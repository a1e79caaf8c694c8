''' <summary>
''' A Windows Forms dialog that steps through a list of symbols, showing each item's stored image
''' bytes beside the matching gif from the local symbol library, and lets the user replace the
''' symbol. Next, Previous and Remove move SelCount, which every handler uses to pick the current
''' item, and PopulateImageInCompareUI redraws both picture boxes from it. Replace runs
''' ReplaceItemsAndUpdate, then GetDrawingNameForPictureboxSymbol for the service fetch and save,
''' then ReplaceFailed. On success it stamps a tick onto the image, writes the bytes back into the
''' list and sets IsUpdated so Replace stays off for that item. The shared ExceptionOccurred and
''' ServiceEx flags carry failure between those steps, and SetResourceManager must run before any
''' instance is built.
''' </summary>
Public Class Compare
    ''' <summary>
    ''' Root folder of the local symbol library; PopulateImageInCompareUI builds each local gif path
    ''' under it.
    ''' </summary>
    Private strSymbolLibraryPath As String
    ''' <summary>
    ''' Library name passed in by the caller; the link-label handlers use it for the details path
    ''' and for the service lookups.
    ''' </summary>
    Private cLibraryName As String
    ''' <summary>
    ''' Symbols being compared, in display order; SelCount indexes into it, and Replace writes the
    ''' ticked image bytes and the IsUpdated flag back into its items. The constructor assigns the
    ''' caller's list object, so those changes and Remove's deletions act on that same list.
    ''' </summary>
    Dim oCollection As New List(Of HyDrawDataService.ImageData)
    ''' <summary>
    ''' Index of the symbol now shown; starts at 0 and is kept within 0 to oCollection.Count - 1 by
    ''' Next and Previous.
    ''' </summary>
    Dim SelCount As Integer = 0
    Dim Bval As Boolean = False
    ''' <summary>
    ''' Names of symbols replaced while this dialog is open; it grows by one per replacement and is
    ''' passed whole to GetReplaceDrName, while ReplaceFailed takes back the name of a replacement
    ''' that failed.
    ''' </summary>
    Dim CollForRemoveFromListViewImages As New List(Of String)
    Dim count As Integer = 0
    Dim Dname As String
    Dim NewColl As New List(Of String)
    Dim SelectedItemsCount As Integer = 0
    Dim EnableRep As Integer = 0
    ''' <summary>
    ''' The caller's list of library symbols; Replace and the link labels search it by DrawingName
    ''' to read IsUserModify.
    ''' </summary>
    Dim ImageDataCollection As New ComponentModel.BindingList(Of HyDrawDataService.ImageData)
    ''' <summary>
    ''' Declared As Object, so UpdateFromResourceFile and GetString are resolved at run time; being
    ''' Shared, one value serves every instance.
    ''' </summary>
    Private Shared resManager As Object
    ''' <summary>
    ''' Must run before any Compare is constructed, because the constructor calls into resManager
    ''' and a late-bound call on Nothing fails.
    ''' </summary>
    Public Shared Sub SetResourceManager(ByVal oResourceManager As VestLocalization.ResManager)
        resManager = oResourceManager
    End Sub

    ''' <summary>
    ''' Reads the whole file into an array sized from the stream length; any exception, such as a
    ''' missing file, yields Nothing instead. An empty file gives Length - 1 = -1, which declares a
    ''' zero-length array.
    ''' </summary>
    Private Function ImageToByte(ByVal FilePath As String) As Byte()
        Try
            'Open a file stream to read
            Dim fs As New System.IO.FileStream(FilePath, IO.FileMode.Open, IO.FileAccess.Read)

            'Create a byte array of the size of the file
            Dim bytestr(CInt(fs.Length - 1)) As Byte

            'Read the stream into the array
            fs.Read(bytestr, 0, CInt(fs.Length))

            'Close the stream
            fs.Close()

            ' Lets queued window messages be processed before the bytes are returned.
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            'Return the byte array
            Return bytestr
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' Drops only this form's reference; the caller's list itself is untouched.
        oCollection = Nothing
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stores the caller's lists and paths before Load runs; Load and every handler read them, and
    ''' Load displays index 0 at once, so the collection must hold at least one item.
    ''' </summary>
    Public Sub New(ByVal LibPath As String, ByVal cCollection As List(Of HyDrawDataService.ImageData), ByVal oImageDataCollection As ComponentModel.BindingList(Of HyDrawDataService.ImageData), ByVal LibraryName As String)
        InitializeComponent()
        strSymbolLibraryPath = LibPath
        oCollection = cCollection
        ImageDataCollection = oImageDataCollection
        cLibraryName = LibraryName
        '******************************************************************************
        'Call to UpdateFromResourceFile sub by passing form controls and current text
        '******************************************************************************
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub
    ''' <summary>
    ''' Moves one step forward unless already at the last index, and disables Next on arriving
    ''' there. For three items, SelCount 1 becomes 2, which equals Count - 1, so Next turns off;
    ''' Replace is then enabled only if that item has not been replaced already.
    ''' </summary>
    Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
        ButtonPrevious.Enabled = True

        If SelCount < oCollection.Count - 1 Then
            ButtonNext.Enabled = True
            SelCount = SelCount + 1
        Else
            ButtonNext.Enabled = False
        End If

        If SelCount = oCollection.Count - 1 Then
            ButtonNext.Enabled = False
        End If

        PopulateImageInCompareUI(SelCount)
        ' IsUpdated is set by ReplaceItemsAndUpdate, so a symbol replaced once cannot be replaced
        ' again while browsing.
        If oCollection(SelCount).IsUpdated = True Then
            Me.ButtonReplace.Enabled = False
        Else
            Me.ButtonReplace.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Mirror of Next: steps back unless already at index 0 and disables Previous on reaching it.
    ''' </summary>
    Private Sub ButtonPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrevious.Click
        ButtonNext.Enabled = True

        If SelCount > 0 Then
            ButtonPrevious.Enabled = True
            SelCount = SelCount - 1
        Else
            ButtonPrevious.Enabled = False
        End If

        If SelCount = 0 Then
            ButtonPrevious.Enabled = False
        End If
        PopulateImageInCompareUI(SelCount)
        If oCollection(SelCount).IsUpdated = True Then
            Me.ButtonReplace.Enabled = False
        Else
            Me.ButtonReplace.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Remove stays hidden. A single symbol leaves nothing to step to, so Next and Remove are
    ''' disabled; Previous always starts off because display begins at index 0.
    ''' </summary>
    Private Sub Compare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ButtonRemove.Visible = False
        SelectedItemsCount = oCollection.Count

        If oCollection.Count = 1 Then
            ButtonRemove.Enabled = False
            ButtonNext.Enabled = False
        End If
        ButtonPrevious.Enabled = False
        PopulateImageInCompareUI(0)

    End Sub
    ''' <summary>
    ''' Shows the list item's stored image bytes in PictureBox1 and the local library gif in
    ''' PictureBox2.
    ''' </summary>
    Private Sub PopulateImageInCompareUI(ByVal Indx As Integer)
        Dim ByStrearm As Byte() = oCollection.Item(Indx).Image
        Dim bFileStream As New System.IO.MemoryStream(ByStrearm)
        Dim oImage1 As Image = Image.FromStream(bFileStream)
        PictureBox1.Image = oImage1

        Dim oImageData As HyDrawDataService.ImageData = oCollection(Indx)

        ' The item's Path is used as a folder and again as the prefix of a "gif" subfolder: Path
        ' "Valves" and DrawingName "V1" give LibPath\Valves\Valvesgif\V1.gif.
        Dim FileName As String = strSymbolLibraryPath & "\" & oImageData.Path & "\" & oImageData.Path & "gif\" & oImageData.DrawingName & ".gif"
        ' When no local gif exists, PictureBox2 is left as it was and can still show the previous
        ' symbol's gif.
        If System.IO.File.Exists(FileName) Then
            Dim fs As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim bytestr(CInt(fs.Length - 1)) As Byte
            fs.Read(bytestr, 0, CInt(fs.Length))
            fs.Close()
            ' Left open for the Image, as the server image's stream above.
            Dim bGifStream As New System.IO.MemoryStream(bytestr)
            Dim oImage As Image = Image.FromStream(bGifStream)
            PictureBox2.Image = oImage
        End If

    End Sub
    Private Sub ButtonReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplace.Click
        ReplaceItemsAndUpdate()

    End Sub
    ''' <summary>
    ''' True after a failed service call or save, which replaced nothing: the user is told (a failed
    ''' save was told already), and the shown symbol's name leaves the names to remove from the list.
    ''' </summary>
    Private Function ReplaceFailed() As Boolean
        ' No failure was recorded, so the replacement went through.
        If ExceptionOccurred = False Then Return False
        ' ServiceEx is Nothing after a failed save, whose message
        ' GetDrawingNameForPictureboxSymbol has already shown, so only service exceptions are
        ' reported here.
        If ServiceEx IsNot Nothing Then
            Dim ObjHydException As New HyDrawException.HyDrawException
            ObjHydException.ProcessServiceException(ServiceEx, False, Me)
        End If
        ' Takes back the name ReplaceItemsAndUpdate just added; once none remain, RepCount returns
        ' to 0 from the 1 it was set to.
        CollForRemoveFromListViewImages.Remove(oCollection(SelCount).DrawingName)
        If CollForRemoveFromListViewImages.Count = 0 Then RepCount = 0
        Return True
    End Function

    ''' <summary>
    ''' Finds the shown symbol's entry in ImageDataCollection by DrawingName and handles only the
    ''' first match; with no match nothing happens. Both branches perform the same replacement, but
    ''' a user-modified symbol first needs a Yes to the warning.
    ''' </summary>
    Sub ReplaceItemsAndUpdate()
        Dim ReplaceDrgNamesColl As New List(Of String)
        For i As Integer = 0 To ImageDataCollection.Count - 1
            If ImageDataCollection(i).DrawingName = oCollection(SelCount).DrawingName Then
                If ImageDataCollection(i).IsUserModify = True Then
                    Dim strDelMessage As String = resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")

                    ' DefaultButton2 makes No the default, so pressing Enter keeps the modified
                    ' symbol.
                    Dim style = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
                    Dim response = MsgBox(strDelMessage, style, DialogCaption)

                    ' Declining leaves everything unchanged, because no list or flag has been
                    ' touched yet.
                    If Not response = MsgBoxResult.Yes Then
                        Exit Sub
                    End If
                    EnableRep = EnableRep + 1

                    ' RepCount 1 marks a replacement in progress; ReplaceFailed sets it back to 0
                    ' when this failed one was the only name in the list.
                    RepCount = 1
                    CollForRemoveFromListViewImages.Add(oCollection(SelCount).DrawingName)
                    ReplaceDrgNamesColl.Add(oCollection(SelCount).DrawingName)
                    ' Fetches and saves the symbol through the service; it signals failure only
                    ' through ExceptionOccurred and ServiceEx, which ReplaceFailed reads next.
                    GetDrawingNameForPictureboxSymbol(ReplaceDrgNamesColl)
                    ' A failed service call or save replaced nothing.
                    If ReplaceFailed() Then Exit Sub

                    Dim im As Image = My.Resources.tick
                    Dim iMedium As Image = My.Resources.tick_medium
                    Dim iSmall As Image = My.Resources.tick_small
                    ' Copies the shown image so the tick is drawn onto a new bitmap rather than
                    ' onto the image already in the picture box.
                    Dim bmp As New Bitmap(Me.PictureBox1.Image)
                    ' Pixels matching the form's background colour become transparent in the copy.
                    bmp.MakeTransparent(BackColor)
                    Dim g As Graphics = Graphics.FromImage(bmp)
                    g.DrawImage(Me.PictureBox1.Image, 0, 0)

                    ' Tick size and position depend on image height. Up to 20 pixels, the small
                    ' tick goes at (0, -3). From 21 to 44, the medium tick goes at (-1, height -
                    ' 30), so height 40 gives y 10. At 45 and above, the full tick goes at the
                    ' same offset, so height 60 gives y 30.
                    If Me.PictureBox1.Image.Height <= 20 Then
                        g.DrawImage(iSmall, 0, -3)
                    ElseIf Me.PictureBox1.Image.Height > 20 And Me.PictureBox1.Image.Height < 45 Then
                        g.DrawImage(iMedium, -1, Me.PictureBox1.Image.Height - 30)
                    Else
                        g.DrawImage(im, -1, Me.PictureBox1.Image.Height - 30)
                    End If

                    Me.PictureBox1.Image = bmp
                    Dim ImageConv As New ImageConverter
                    ' The ticked image is stored back as bytes, so PopulateImageInCompareUI shows
                    ' the tick again when the user returns to this symbol.
                    Dim Imgbyr As Byte() = ImageConv.ConvertTo(PictureBox1.Image, GetType(Byte()))
                    oCollection(SelCount).Image = Imgbyr
                    oCollection(SelCount).IsUpdated = True
                    ' Passes the whole list of names replaced so far in this dialog, not just this
                    ' one.
                    GetReplaceDrName(CollForRemoveFromListViewImages)
                    ReplaceDrgNamesColl = Nothing
                    ' Replace stays off for this symbol, and Next and Previous keep it off because
                    ' IsUpdated is now True.
                    Me.ButtonReplace.Enabled = False
                    Exit Sub
                Else
                    ' Same steps as above without the warning, for a symbol the user has not
                    ' modified.
                    EnableRep = EnableRep + 1

                    RepCount = 1
                    CollForRemoveFromListViewImages.Add(oCollection(SelCount).DrawingName)
                    ReplaceDrgNamesColl.Add(oCollection(SelCount).DrawingName)
                    GetDrawingNameForPictureboxSymbol(ReplaceDrgNamesColl)
                    If ReplaceFailed() Then Exit Sub
                    Dim im As Image = My.Resources.tick
                    Dim iMedium As Image = My.Resources.tick_medium
                    Dim iSmall As Image = My.Resources.tick_small
                    Dim bmp As New Bitmap(Me.PictureBox1.Image)
                    bmp.MakeTransparent(BackColor)
                    Dim g As Graphics = Graphics.FromImage(bmp)
                    g.DrawImage(Me.PictureBox1.Image, 0, 0)

                    If Me.PictureBox1.Image.Height <= 20 Then
                        g.DrawImage(iSmall, 0, -3)
                    ElseIf Me.PictureBox1.Image.Height > 20 And Me.PictureBox1.Image.Height < 45 Then
                        g.DrawImage(iMedium, -1, Me.PictureBox1.Image.Height - 30)
                    Else
                        g.DrawImage(im, -1, Me.PictureBox1.Image.Height - 30)
                    End If

                    Me.PictureBox1.Image = bmp

                    Dim ImageConv As New ImageConverter
                    Dim Imgbyr As Byte() = ImageConv.ConvertTo(PictureBox1.Image, GetType(Byte()))
                    oCollection(SelCount).Image = Imgbyr
                    oCollection(SelCount).IsUpdated = True
                    GetReplaceDrName(CollForRemoveFromListViewImages)
                    ReplaceDrgNamesColl = Nothing
                    Me.ButtonReplace.Enabled = False
                    Exit Sub
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs the service side of one replacement: opens a client, fetches the updated file data and
    ''' page table for the symbol, then saves. Only the first name in DrgNamesColl is sent. Every
    ''' way out closes the client, and failure is signalled through ExceptionOccurred and ServiceEx
    ''' rather than by throwing.
    ''' </summary>
    Private Sub GetDrawingNameForPictureboxSymbol(ByVal DrgNamesColl As List(Of String))

        Dim resxMgr As New VestLocalization.ResManager
        Application.DoEvents()
        Dim arDrawingNames(0) As Object
        arDrawingNames(0) = DrgNamesColl(0)

        Dim VisioFilesDataCol As New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        Dim oPublicFunctions As New PublicFunctions
        ' OpenClient receives the shared failure flags; when it returns False, the fetch and save
        ' are skipped and only the check further down runs.
        If oPublicFunctions.OpenClient(ExceptionOccurred, ServiceEx) Then

            Try
                ' Exceptions thrown by the fetch are swallowed here; the ExceptionOccurred check
                ' decides whether to go on.
                VisioFilesDataCol = New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)(oPublicFunctions.FetchUpdatedVisioFilesServices_new(ExceptionOccurred, ServiceEx, LibraryName, arDrawingNames, False, ModifiedSymbolDT, False))
            Catch ex As Exception
            End Try
            ' A failed fetch leaves the list empty; the caller tells the user.
            If ExceptionOccurred = True Then
                oPublicFunctions.CloseClient()
                oPublicFunctions = Nothing
                Exit Sub
            End If
            ' Only the first fetched item is kept, so a successful fetch must return at least one
            ' entry.
            VisioDataCollection.Add(VisioFilesDataCol(0))
            Try
                Dim tblPageTemp1 As DataTable = oPublicFunctions.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, LibraryName, arDrawingNames, False, "", ModifiedSymbolDT)
            Catch ex As Exception

            End Try
            ' The page table is stored in the shared PageDataTableWithUpdates before the save
            ' runs.
            PageDataTableWithUpdates = oPublicFunctions.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, ExceptionOccurred, ServiceEx, LibraryName, arDrawingNames, False, "", ModifiedSymbolDT)
            Try
                SaveFilesAndUpdateDatabaseModule(DrgNamesColl)
            Catch ex As Exception
                ' A symbol file that cannot be written is told here; the caller leaves the symbol.
                MsgBox(ex.Message, MsgBoxStyle.Critical, DialogCaption)
                ' Setting ServiceEx to Nothing tells ReplaceFailed that the message is already
                ' shown, so it does not also report a service exception.
                ExceptionOccurred = True
                ServiceEx = Nothing
            End Try

            If ExceptionOccurred = True Then
                oPublicFunctions.CloseClient()
                oPublicFunctions = Nothing
                Exit Sub
            End If
        End If
        ' Also covers a failed OpenClient, which skips the block above.
        If ExceptionOccurred = True Then
            oPublicFunctions.CloseClient()
            oPublicFunctions = Nothing
            Exit Sub
        End If
        oPublicFunctions.CloseClient()
        oPublicFunctions = Nothing
    End Sub
    ''' <summary>
    ''' Shows a details dialog for the current symbol, read from the local library database at
    ''' oLibraryPath. It looks for the selected name in oCollection and then in ImageDataCollection,
    ''' shows the dialog for the first match and exits.
    ''' </summary>
    Public Sub CmpLnkLabelDetails_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CmpLnkLabelDetails.LinkClicked
        Dim DisplayCompanyString As String
        Dim oComponentData As New HyDrawDataManger.ComponentData("", Nothing)
        '------------------------------------------------------------------------------------
        'Here oLibrariesData variable is reading the DB from Original library data base for 
        'the information of time created and modified of images populated by the method
        'or sub routine named Sub PopulateImagesInEachCategory()
        '------------------------------------------------------------------------------------
        Dim oLibrariesData As New HyDrawDataManger.LibrariesData(oLibraryPath, String.Empty, Nothing)

        For I As Integer = 0 To oCollection.Count - 1
            ' Items are matched to the selected one by name, so the first item sharing that name
            ' is the one used.
            If oCollection(I).DrawingName = oCollection(SelCount).DrawingName Then
                For j As Integer = 0 To ImageDataCollection.Count - 1
                    If ImageDataCollection(j).IsUserModify Then
                        If ImageDataCollection(j).DrawingName = oCollection(I).DrawingName Then
                            '------------------------------------------------------------------------------------
                            'Here oLibrariesData variable is reading the DB from Original library data base for 
                            'the information of time created and modified of images populated by the method
                            'or sub routine named Sub PopulateImagesInEachCategory()
                            '------------------------------------------------------------------------------------
                            Dim DateModified As DateTime = oLibrariesData.GetDateModifiedOfSelectedItem(oCollection(I).DrawingName)
                            Dim VESTModified As DateTime = oLibrariesData.GetVESTModifiedOfSelectedItem(oCollection(I).DrawingName)
                            Dim DrgName As String = oCollection(I).DrawingName & ".dwg"
                            Dim CompTypeID As String = oLibrariesData.GetComponentTypeID(oCollection(I).DrawingName)
                            ' CompTypeID must hold numeric text, since CInt throws on anything
                            ' else.
                            Dim CompType As String = oComponentData.GetCompTypeFromCompTypeID(CInt(CompTypeID))
                            Dim sPath As String = oLibrariesData.GetPath(oCollection(I).DrawingName)
                            Dim DateCreated As DateTime = oLibrariesData.GetDateCreatedOfSelectedItem(oCollection(I).DrawingName)
                            ' The vbNewLine breaks split the shown path into three lines: with
                            ' SymbolLibraryPath "C:\Lib", library "L1", path "Valves" and name
                            ' "V1" it reads "C:\Lib\", then "L1\Symbols\Valves\Valvesdwg\", then
                            ' "V1.dwg".
                            Dim Sourcedir As String = oUtility.SymbolLibraryPath & "\" & vbNewLine & cLibraryName & "\Symbols\" & sPath & "\" & sPath & "dwg\" & vbNewLine & oCollection(I).DrawingName & ".dwg"
                            Dim DesignedBy As String = oLibrariesData.GetModifiedByOfSelectedItem(oCollection(I).DrawingName)
                            ' A ModifiedBy of "NONE" is also shown as the company; any other value
                            ' is shown as "VEST".
                            If DesignedBy = "NONE" Then
                                DisplayCompanyString = "NONE"
                            Else
                                DisplayCompanyString = "VEST"
                            End If

                            If VESTModified = DateModified Then
                                'Here Date Modified of GSTV-LIB_1 and GSTV_LIB_2 database are the same for a particular Symbol, So  Date modified is showing 
                                'corresponding time and for VEST modified nothing is displaying
                                Dim oLinkLabelDetails1 As New LinkLabelDetails(DisplayCompanyString, DateModified, DesignedBy, DrgName, CompType, Sourcedir, "NONE", DateCreated, Nothing)
                                oLinkLabelDetails1.EnterValues()
                                oLinkLabelDetails1.Location = MousePosition
                                oLinkLabelDetails1.ShowDialog()
                                oLinkLabelDetails1 = Nothing
                            Else
                                ' The two modified dates differ, so the VEST-modified date is
                                ' passed in place of "NONE".
                                Dim oLinkLabelDetails1 As New LinkLabelDetails(DisplayCompanyString, DateModified, DesignedBy, DrgName, CompType, Sourcedir, CDate(VESTModified.ToString), DateCreated)
                                oLinkLabelDetails1.EnterValues()
                                oLinkLabelDetails1.Location = MousePosition
                                oLinkLabelDetails1.ShowDialog()
                                oLinkLabelDetails1 = Nothing
                            End If
                            Exit Sub
                        End If
                    ElseIf ImageDataCollection(j).DrawingName = oCollection(I).DrawingName Then
                        Dim DesignedBy As String = oLibrariesData.GetModifiedByOfSelectedItem(oCollection(I).DrawingName)
                        If DesignedBy = "NONE" Then
                            DisplayCompanyString = "NONE"
                        Else
                            DisplayCompanyString = "VEST"
                        End If
                        Dim VESTModified As DateTime = oLibrariesData.GetVESTModifiedOfSelectedItem(oCollection(I).DrawingName)
                        Dim DateModified As DateTime = oLibrariesData.GetDateModifiedOfSelectedItem(oCollection(I).DrawingName)
                        Dim DrgName As String = oCollection(I).DrawingName & ".dwg"
                        Dim CompTypeID As String = oLibrariesData.GetComponentTypeID(oCollection(I).DrawingName)
                        Dim CompType As String = oComponentData.GetCompTypeFromCompTypeID(CInt(CompTypeID))
                        Dim DateCreated As DateTime = oLibrariesData.GetDateCreatedOfSelectedItem(oCollection(I).DrawingName)
                        Dim sPath As String = oLibrariesData.GetPath(oCollection(I).DrawingName)
                        Dim Sourcedir As String = oUtility.SymbolLibraryPath & "\" & vbNewLine & cLibraryName & "\Symbols\" & sPath & "\" & sPath & "dwg\" & vbNewLine & oCollection(I).DrawingName & ".dwg"
                        Dim oLinkLabelDetails1 As New LinkLabelDetails(DisplayCompanyString, DateModified, DesignedBy, DrgName, CompType, Sourcedir, CDate(VESTModified.ToString), DateCreated)
                        oLinkLabelDetails1.EnterValues()
                        oLinkLabelDetails1.Location = MousePosition
                        oLinkLabelDetails1.ShowDialog()
                        oLinkLabelDetails1 = Nothing
                        Exit Sub
                    End If
                Next
            End If
        Next
        oComponentData.Dispose()
        oLibrariesData.Dispose()
    End Sub
    ''' <summary>
    ''' Shows the same dialog as the link above, but every value comes from the service for
    ''' cLibraryName, and the source shown is a fixed string. The designer is always "VEST". The
    ''' client opened first is closed on every path out.
    ''' </summary>
    Private Sub CmpLnkLblDetailsMod_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CmpLnkLblDetailsMod.LinkClicked
        Dim DisplayCompanyString As String
        Dim oPublicFunctions As New PublicFunctions
        If oPublicFunctions.OpenClient(ExceptionOccurred, ServiceEx) Then
            For i As Integer = 0 To oCollection.Count - 1
                If oCollection(i).DrawingName = oCollection(SelCount).DrawingName Then
                    For j As Integer = 0 To ImageDataCollection.Count - 1
                        If ImageDataCollection(j).IsUserModify Then
                            If ImageDataCollection(j).DrawingName = oCollection(i).DrawingName Then
                                Dim DateModified As DateTime = oPublicFunctions.GetDateModifiedOfSelectedItem(cLibraryName, oCollection(i).DrawingName)
                                Dim VESTModified As DateTime = oPublicFunctions.GetVESTModifiedOfSelectedItem(cLibraryName, oCollection(i).DrawingName)
                                Dim DrgName As String = oCollection(i).DrawingName & ".dwg"
                                Dim CompTypeID As String = oPublicFunctions.GetComponentTypeID(cLibraryName, oCollection(i).DrawingName)
                                Dim CompType As String = oPublicFunctions.GetCompTypeFromCompTypeID(CInt(CompTypeID))
                                Dim sPath As String = oPublicFunctions.GetPath(cLibraryName, oCollection(i).DrawingName)
                                Dim DateCreated As DateTime = oPublicFunctions.GetDateCreatedOfSelectedItem(cLibraryName, oCollection(i).DrawingName)
                                Dim Sourcedir As String = "SymbolSource.example"
                                DisplayCompanyString = "VEST"
                                Dim oLinkLabelDetails1 As New LinkLabelDetails(DisplayCompanyString, DateModified, DisplayCompanyString, DrgName, CompType, Sourcedir, CDate(VESTModified.ToString), DateCreated)
                                oLinkLabelDetails1.EnterValues()
                                oLinkLabelDetails1.Location = MousePosition
                                oLinkLabelDetails1.ShowDialog()
                                oLinkLabelDetails1 = Nothing
                                ' Closed here because the early exit skips the closing code after
                                ' the loops.
                                oPublicFunctions.CloseClient()
                                Exit Sub
                            End If
                        Else
                            If ImageDataCollection(j).DrawingName = oCollection(i).DrawingName Then
                                Dim DateModified As DateTime = oPublicFunctions.GetDateModifiedOfSelectedItem(cLibraryName, oCollection(i).DrawingName)
                                Dim VESTModified As DateTime = oPublicFunctions.GetVESTModifiedOfSelectedItem(cLibraryName, oCollection(i).DrawingName)
                                Dim DesignedBy As String = "VEST"
                                Dim DrgName As String = oCollection(i).DrawingName & ".dwg"
                                Dim CompTypeID As String = oPublicFunctions.GetComponentTypeID(cLibraryName, oCollection(i).DrawingName)
                                Dim CompType As String = oPublicFunctions.GetCompTypeFromCompTypeID(CInt(CompTypeID))
                                Dim sPath As String = oPublicFunctions.GetPath(cLibraryName, oCollection(i).DrawingName)
                                Dim DateCreated As DateTime = oPublicFunctions.GetDateCreatedOfSelectedItem(cLibraryName, oCollection(i).DrawingName)
                                Dim Sourcedir As String = "SymbolSource.example"
                                Dim oLinkLabelDetails1 As New LinkLabelDetails(DesignedBy, DateModified, DesignedBy, DrgName, CompType, Sourcedir, CDate(VESTModified.ToString), DateCreated)
                                oLinkLabelDetails1.EnterValues()
                                oLinkLabelDetails1.Location = MousePosition
                                oLinkLabelDetails1.ShowDialog()
                                oLinkLabelDetails1 = Nothing
                                oPublicFunctions.CloseClient()
                                Exit Sub
                            End If
                        End If

                    Next
                End If
            Next
            '---------------------------------------------------------------------------
            If ExceptionOccurred = True Then
                oPublicFunctions.CloseClient()
                oPublicFunctions = Nothing
                Exit Sub
            End If
            '-------------------------------------------------------------------------------
            oPublicFunctions.CloseClient()
            oPublicFunctions = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Removes the shown symbol from the list; with one item left it does nothing, so this handler
    ''' never empties the list. Otherwise the view moves to the previous index, or stays at 0, where
    ''' the next item has moved up. With three items and SelCount 2, item 2 is removed and index 1
    ''' is shown.
    ''' </summary>
    Private Sub ButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        If oCollection.Count - 1 = 0 Then
            Exit Sub
        End If
        ButtonRemove.Enabled = True
        oCollection.RemoveAt(SelCount)
        If SelCount <> 0 Then
            PopulateImageInCompareUI(SelCount - 1)
            SelCount = SelCount - 1
        Else
            PopulateImageInCompareUI(SelCount)
        End If
        ' With one symbol left there is nowhere to move and nothing to remove, so all three
        ' buttons are turned off.
        If oCollection.Count = 1 Then
            ButtonRemove.Enabled = False
            ButtonNext.Enabled = False
            ButtonPrevious.Enabled = False
        End If
    End Sub
End Class
