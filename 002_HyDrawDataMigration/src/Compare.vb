' Shows a comparison form for a list of symbol images, with the incoming image on the left and the
' gif already in the library on disk on the right. It lets the user page through the list and
' replace the library symbol. SelCount indexes oCollection and is shared by navigation, removal,
' replacement and the detail links, which all act on oCollection(SelCount). Replacing looks the
' symbol up in ImageDataCollection by drawing name, asks first when that entry is user-modified,
' saves files and database rows through module routines, stamps a tick on the left image and marks
' the item updated. ButtonReplace_Click then refreshes the model data linked to it, and the detail
' links open the source or destination library database and show a LinkLabelDetails popup at the
' mouse position.
Imports System.Drawing
Imports System.IO
Imports System.Data
Imports HyDrawDataManger.LibrariesData
Imports HyDrawDataMigration.PublicModule
Imports VestLocalization
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports HyDrawDataMigration.PublicModule_New
Imports HyDrawDataManger

Public Class Compare

#Region "Variable Declaration"
    ''' <summary>
    ''' Root of the symbol library on disk; PopulateImageInCompareUI builds the path of the
    ''' right-hand gif under it.
    ''' </summary>
    Private strSymbolLibraryPath As String
    ''' <summary>
    ''' Library name given to the constructor; the destination detail link uses it only in the
    ''' drawing path it displays, while database paths are built from LibraryName.
    ''' </summary>
    Dim cLibraryName As String
    Dim oCollection As New List(Of ImageData) 'This collection is populated with either differned or updated symbols
    ''' <summary>
    ''' Index of the item currently shown; navigation, removal, replacement and the detail links all
    ''' act on oCollection at this index.
    ''' </summary>
    Dim SelCount As Integer = 0
    Dim Bval As Boolean = False
    ''' <summary>
    ''' Names of the symbols replaced while this form is open; it only grows, and the whole list is
    ''' passed to GetReplaceDrName after each replacement.
    ''' </summary>
    Dim CollForRemoveFromListViewImages As New List(Of String)
    Dim count As Integer = 0
    Private Dname As String
    Private NewColl As New List(Of String)
    Private SelectedItemsCount As Integer = 0
    ''' <summary>
    ''' Counts accepted replacements, one per symbol replaced.
    ''' </summary>
    Private EnableRep As Integer = 0
    ''' <summary>
    ''' Full set of symbols, searched by drawing name for the IsUserModify flag and for the entries
    ''' whose links are refreshed.
    ''' </summary>
    Private ImageDataCollection As New BindingList(Of ImageData)
    ''' <summary>
    ''' Shared by all Compare forms, so setting it through SetResourceManager affects every
    ''' instance.
    ''' </summary>
    Private Shared resManager As ResManager
    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub
#End Region

#Region "Functions"

#Region "Get Image Bytes Data"

    ''' <summary>
    ''' Reads the whole file into a byte array sized from the stream length. Any failure, such as a
    ''' missing or locked file, returns Nothing instead of throwing, so a caller must check for
    ''' Nothing.
    ''' </summary>
    Private Function ImageToByte(ByVal FilePath As String) As Byte()
        Try
            Dim fs As New FileStream(FilePath, FileMode.Open, FileAccess.Read)
            Dim bytData(fs.Length() - 1) As Byte
            fs.Read(bytData, 0, fs.Length())
            fs.Close()
            Application.DoEvents()
            Application.DoEvents()
            Application.DoEvents()
            Return bytData
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Drops only the form's own reference to the symbol list before closing; the caller's list and
    ''' the items in it are untouched.
    ''' </summary>
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        oCollection = Nothing
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Leaves the library path unset and both collections new and empty. Compare_Load reads
    ''' oCollection(0), so this form has nothing to show when built this way.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' 19 Nov 2013
    ''' constructor called.
    ''' </summary>
    ''' <param name="LibPath"></param>
    ''' <param name="cCollection"></param>
    ''' <param name="oImageDataCollection"></param>
    ''' <remarks></remarks>
    Sub New(ByVal LibPath As String, ByVal cCollection As List(Of ImageData), ByVal oImageDataCollection As BindingList(Of ImageData), ByVal LibraryName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ''19 Nov 2013 : Variable intialization as on the current form, lib path is not passed through other form
        strSymbolLibraryPath = LibPath
        ' The list objects themselves are kept, not copies, so removals and the Image and
        ' IsUpdated changes made here are seen by the caller.
        oCollection = cCollection
        ImageDataCollection = oImageDataCollection
        cLibraryName = LibraryName
        ' Localizes the controls and caption after the designer has created them, which is why
        ' this follows InitializeComponent.
        oresmanager.UpdateFromResourceFile(Me.Controls, Text)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region "Compare Load Section"

    ''' <summary>
    ''' Starts on the first item, so Previous is disabled; with a single item Next and
    ''' Replace-related Remove are disabled too. The collection must hold at least one item, because
    ''' oCollection(0) is read at once.
    ''' </summary>
    Private Sub Compare_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ButtonRemove.Visible = False
        SelectedItemsCount = oCollection.Count

        If oCollection.Count = 1 Then
            ButtonRemove.Enabled = False
            ButtonNext.Enabled = False
        End If
        ButtonPrevious.Enabled = False
        PopulateImageInCompareUI(0)
    End Sub
#End Region

    ''' <summary>
    ''' Fills both boxes for item Indx: the left one from the bytes held in memory, the right one
    ''' from the library file on disk. Indx must be a valid index into oCollection.
    ''' </summary>
    Private Sub PopulateImageInCompareUI(ByVal Indx As Integer)

        Dim SourceDrgPath As String
        'Populating Updated Symbol in First PictureBox
        Dim imagingArray1() As Byte = oCollection(Indx).Image
        ' The stream is left open because an Image made by Image.FromStream needs its stream for
        ' as long as the image is used.
        Dim stream1 As New MemoryStream(imagingArray1)
        Dim image1 As Image = Image.FromStream(stream1)
        PictureBox1.Image = image1
        Dim oImg As ImageData = oCollection(Indx)

        'Define Drawing Path for Second PictureBox in the Library in Hard Disk
        SourceDrgPath = strSymbolLibraryPath & "\" & oImg.Path & "\" & oImg.Path & "gif\" & oImg.DrawingName & ".gif"
        ' The path is library\Path\Path + "gif"\DrawingName.gif, so Path Valves and name V1 give
        ' <library>\Valves\Valvesgif\V1.gif. A missing file clears the right box rather than
        ' leaving the previous symbol's image in it.
        If File.Exists(SourceDrgPath) Then
            'Populating Destination Symbol in Second PictureBox
            Dim fs As New FileStream(SourceDrgPath, FileMode.Open, FileAccess.Read)
            ' The whole file is read into memory and the file closed before decoding, so the gif
            ' on disk is not held open by the picture box. The memory stream stays open, as the
            ' one above, for as long as the image is shown.
            Dim bytData(fs.Length() - 1) As Byte
            fs.Read(bytData, 0, fs.Length())
            fs.Close()
            Dim stream As New MemoryStream(bytData)
            Dim image As Image = Image.FromStream(stream)
            PictureBox2.Image = image
        Else
            PictureBox2.Image = Nothing
        End If

    End Sub


    ''' <summary>
    ''' The library number passed on is 1 for hydraulic, 2 for pneumatic and 3 for electrical. Names
    ''' are compared without regard to case. A symbol whose replace was declined keeps its links.
    ''' </summary>
    Private Sub ButtonReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplace.Click
        ' Replacement runs first. IsUpdated is the only sign that it went through, so a declined
        ' prompt, or a name not found in ImageDataCollection, ends here with no link update.
        ReplaceItemsAndUpdate()
        If Not oCollection(SelCount).IsUpdated Then Exit Sub
        ' Each ImageDataCollection entry with the current drawing name triggers its own lookup, so
        ' repeated names update the links more than once.
        For xCnt As Integer = 0 To ImageDataCollection.Count - 1
            If ImageDataCollection.Item(xCnt).DrawingName = oCollection(SelCount).DrawingName Then

                ' Built with an empty string and Nothing only to query linked model data, and
                ' released for each match.
                Dim oCompTypeData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("", Nothing)

                Dim ModelDatadtbl As DataTable
                If LibraryName.ToUpper() = "Hydraulic Symbols".ToUpper() Then
                    ModelDatadtbl = oCompTypeData.GetModelDataLinkedToSymbol(oCollection(SelCount).DrawingName, 1)
                ElseIf LibraryName.ToUpper() = "Electrical Symbols".ToUpper() Then
                    ModelDatadtbl = oCompTypeData.GetModelDataLinkedToSymbol(oCollection(SelCount).DrawingName, 3)
                ElseIf LibraryName.ToUpper() = "Pneumatic Symbols".ToUpper() Then
                    ModelDatadtbl = oCompTypeData.GetModelDataLinkedToSymbol(oCollection(SelCount).DrawingName, 2)
                End If

                ' Only a non-empty result is passed on to update the imported model data for this
                ' drawing.
                If ModelDatadtbl.Rows.Count > 0 Then
                    UpdateImportModelDataLinkedToSymbol(ModelDatadtbl, oCollection(SelCount).DrawingName)
                End If
                oCompTypeData = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the current symbol using the first ImageDataCollection entry that has the same
    ''' drawing name, then stops; nothing changes when no entry matches. The two branches below do
    ''' the same work, differing only in the confirmation asked for user-modified symbols, so a
    ''' change to one must be made to both.
    ''' </summary>
    Public Sub ReplaceItemsAndUpdate()
        Dim DrgNamesColl As New List(Of String)
        'Checking Coll previously replaced.
        For xCnt As Integer = 0 To ImageDataCollection.Count - 1
            If ImageDataCollection.Item(xCnt).DrawingName = oCollection(SelCount).DrawingName Then
                If ImageDataCollection.Item(xCnt).IsUserModify Then
                    Dim message As String = oresmanager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModificationsAreYouSureYouWantToReplaceTheSymbols")
                    ' No is the default button, so pressing Enter keeps the user's modifications.
                    Dim style = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2
                    Dim Symbolmsg As Object = MsgBox(message, style, DialogCaption)
                    If Symbolmsg = MsgBoxResult.Yes Then
                        EnableRep = EnableRep + 1
                        RepCount = 1
                        'Updating the Status for Total 
                        CollForRemoveFromListViewImages.Add(oCollection(SelCount).DrawingName) 'For Removing Item from the listview
                        DrgNamesColl.Add(oCollection(SelCount).DrawingName)
                        ' Saves the files and database rows for this symbol before the display is
                        ' changed.
                        GetDrawingNameForPictureboxSymbol(DrgNamesColl) 'For Fetching Drawing Name 
                        'Re Drawing Green Tick on the Picturebox for Updated Item.
                        '-------------------------------------------------------
                        Dim imgTick As Image = My.Resources.tick
                        Dim imgTickMedium As Image = My.Resources.tick_medium
                        Dim imgTickSmall As Image = My.Resources.tick_small
                        ' The tick is drawn on a new bitmap copied from the shown image, and that
                        ' bitmap then replaces the displayed one.
                        Dim MyImage As New Bitmap(PictureBox1.Image)
                        MyImage.MakeTransparent(Me.BackColor)
                        Dim g As Graphics = Graphics.FromImage(MyImage)
                        g.DrawImage(PictureBox1.Image, 0, 0)
                        ' Tick size follows the image height: up to 20 pixels gets the small tick
                        ' at (0,-3), 21 to 44 the medium tick, and 45 or more the full tick. The
                        ' larger two sit 30 pixels above the bottom edge, so a 40-pixel image puts
                        ' the medium tick at y=10 and a 100-pixel image puts the full tick at
                        ' y=70.
                        If PictureBox1.Image.Height <= 20 Then
                            g.DrawImage(imgTickSmall, 0, -3)
                        ElseIf (PictureBox1.Image.Height > 20 And PictureBox1.Image.Height < 45) Then
                            g.DrawImage(imgTickMedium, -1, PictureBox1.Image.Height - 30)
                        Else
                            g.DrawImage(imgTick, -1, PictureBox1.Image.Height - 30)
                        End If
                        PictureBox1.Image = MyImage
                        'Draw the Tick Image ends here for Create Canvas.
                        Dim xConverter As New ImageConverter
                        ' The ticked image replaces the stored bytes, so paging back to this item
                        ' shows the tick and the caller's list carries the ticked image.
                        Dim xImgByteArray As Byte() = DirectCast(xConverter.ConvertTo(PictureBox1.Image, GetType(Byte())), Byte())
                        oCollection(SelCount).Image = xImgByteArray 'Replacing Array with User Modified
                        ' IsUpdated lets ButtonReplace_Click go on to the links and keeps Replace
                        ' disabled when navigation comes back to this item.
                        oCollection(SelCount).IsUpdated = True 'Updating ImageCollection proper status
                        ' Passes the whole accumulated list of replaced names, not just this one.
                        GetReplaceDrName(CollForRemoveFromListViewImages)
                        DrgNamesColl = Nothing
                        ButtonReplace.Enabled = False

                        Exit For
                    Else
                        ' Declined: nothing is recorded, the image is unchanged and IsUpdated
                        ' stays False.
                        Exit For
                    End If
                Else
                    'Dont prompt
                    EnableRep = EnableRep + 1
                    RepCount = 1
                    'Updating the Status for Total 
                    CollForRemoveFromListViewImages.Add(oCollection(SelCount).DrawingName) 'For Removing Item from the listview
                    DrgNamesColl.Add(oCollection(SelCount).DrawingName)
                    GetDrawingNameForPictureboxSymbol(DrgNamesColl) 'For Fetching Drawing Name

                    'Re Drawing Green Tick on the Picturebox for Updated Item.
                    '-------------------------------------------------------
                    Dim imgTick As Image = My.Resources.tick
                    Dim imgTickMedium As Image = My.Resources.tick_medium
                    Dim imgTickSmall As Image = My.Resources.tick_small
                    Dim MyImage As New Bitmap(PictureBox1.Image)
                    MyImage.MakeTransparent(Me.BackColor)
                    Dim g As Graphics = Graphics.FromImage(MyImage)
                    g.DrawImage(PictureBox1.Image, 0, 0)
                    If PictureBox1.Image.Height <= 20 Then
                        g.DrawImage(imgTickSmall, 0, -3)
                    ElseIf (PictureBox1.Image.Height > 20 And PictureBox1.Image.Height < 45) Then
                        g.DrawImage(imgTickMedium, -1, PictureBox1.Image.Height - 30)
                    Else
                        g.DrawImage(imgTick, -1, PictureBox1.Image.Height - 30)
                    End If
                    PictureBox1.Image = MyImage
                    'Draw the Tick Image ends here for Create Canvas.
                    Dim xConverter As New ImageConverter
                    Dim xImgByteArray As Byte() = DirectCast(xConverter.ConvertTo(PictureBox1.Image, GetType(Byte())), Byte())
                    oCollection(SelCount).Image = xImgByteArray 'Replacing Array with User Modified
                    oCollection(SelCount).IsUpdated = True 'Updating ImageCollection proper status
                    GetReplaceDrName(CollForRemoveFromListViewImages)
                    DrgNamesColl = Nothing
                    ButtonReplace.Enabled = False
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 19 Nov 2013
    ''' </summary>
    ''' <param name="DrgNamesColl"></param>
    ''' <remarks></remarks>
    Public Sub GetDrawingNameForPictureboxSymbol(ByVal DrgNamesColl As List(Of String))

        Dim resMgr As New ResManager
        ' Lets the form process pending messages before the fetch and save work.
        Application.DoEvents()
        ' The fetch routines take names as an object array; only the first name of the list is put
        ' in it.
        Dim ParaVal(0) As Object
        ParaVal(0) = DrgNamesColl(0)

        Dim oVisioFilesData As New BindingList(Of VisioFilesData)

        Try
            ' Errors from the fetch are swallowed here, leaving the empty list created above.
            oVisioFilesData = New BindingList(Of VisioFilesData)(FetchUpdatedVisioFiles(LibraryName, ParaVal, False, ModifiedSymbolDT, False))
        Catch ex As Exception
        End Try
        ' Appends the first fetched record to the module-level VisioDataCollection.
        VisioDataCollection.Add(oVisioFilesData.Item(0))

        Try
            Dim DatatableNew As DataTable = FetchDatabaseForModifiedSymbolsAndServerDate("", LibraryName, ParaVal, False, "", ModifiedSymbolDT)
        Catch ex As Exception
        End Try
        ' The fetched table of modified symbol pages is kept in PageDataTableWithUpdates for the
        ' save step that follows.
        PageDataTableWithUpdates = FetchDatabaseForModifiedSymbolsAndServerDate("", LibraryName, ParaVal, False, "", ModifiedSymbolDT)
        ' Writes files and database updates for the given names, using the full
        ' ImageDataCollection.
        SaveFilesAndUpdateDatabaseModule(DrgNamesColl, ImageDataCollection)
    End Sub

    ''' <summary>
    ''' Gathers the current symbol's details from its library's generic database into local values
    ''' and returns after the first match without showing them.
    ''' </summary>
    Public Sub CmpLnkLabelDetails_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Dim oComponentData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("", Nothing)

        Dim ModifiedBy As String
        Dim oLibraryData As HyDrawDataManger.LibrariesData

        ' Each of the three library names maps to its own generic .mdb file under
        ' symbolLibPath\LibraryName\MenuData.
        If LibraryName = "Hydraulic Symbols" Then
            oLibraryData = New HyDrawDataManger.LibrariesData(symbolLibPath & "\" & LibraryName & "\MenuData\HydraulicGenericData.mdb", String.Empty, Nothing)
        ElseIf LibraryName = "Electrical Symbols" Then
            oLibraryData = New HyDrawDataManger.LibrariesData(symbolLibPath & "\" & LibraryName & "\MenuData\ElectricalGenericData.mdb", String.Empty, Nothing)
        ElseIf LibraryName = "Pneumatic Symbols" Then
            oLibraryData = New HyDrawDataManger.LibrariesData(symbolLibPath & "\" & LibraryName & "\MenuData\PneumaticGenericData.mdb", String.Empty, Nothing)
        End If

        For xCnt As Integer = 0 To oCollection.Count - 1
            ' Visits every oCollection entry carrying the current name; the first match found in
            ' ImageDataCollection ends the method.
            If oCollection(xCnt).DrawingName = oCollection(SelCount).DrawingName Then
                For yCnt As Integer = 0 To ImageDataCollection.Count - 1

                    If ImageDataCollection.Item(yCnt).IsUserModify Then
                        If ImageDataCollection.Item(yCnt).DrawingName = oCollection(xCnt).DrawingName Then
                            Dim ModDatedate As DateTime = oLibraryData.GetDateModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim VestModDate As DateTime = oLibraryData.GetVESTModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ItemName As String = oCollection(xCnt).DrawingName + ".dwg"
                            Dim CompTypeID As String = oLibraryData.GetComponentTypeID(oCollection(xCnt).DrawingName)
                            Dim ComponentType As String = oComponentData.GetCompTypeFromCompTypeID(CompTypeID)
                            Dim FolderName As String = oLibraryData.GetPath(oCollection(xCnt).DrawingName)
                            Dim Createddate As DateTime = oLibraryData.GetDateCreatedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ModifedBy As String = oLibraryData.GetModifiedByOfSelectedItem(oCollection(xCnt).DrawingName)
                            ' For a user-modified entry ModifiedBy becomes NONE or USER; in the
                            ' other branch it becomes NONE or VEST.
                            If ModifedBy = "NONE" Then
                                ModifiedBy = "NONE"
                            Else
                                ModifiedBy = "USER"
                            End If
                            Exit Sub
                        End If
                    Else
                        If ImageDataCollection.Item(yCnt).DrawingName = oCollection(xCnt).DrawingName Then
                            Dim ModifedBy As String = oLibraryData.GetModifiedByOfSelectedItem(oCollection(xCnt).DrawingName)
                            If ModifedBy = "NONE" Then
                                ModifiedBy = "NONE"
                            Else
                                ModifiedBy = "VEST"
                            End If
                            Dim VestModDate As DateTime = oLibraryData.GetVESTModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ModDatedate As DateTime = oLibraryData.GetDateModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ItemName As String = oCollection(xCnt).DrawingName + ".dwg"
                            Dim CompTypeID As String = oLibraryData.GetComponentTypeID(oCollection(xCnt).DrawingName)
                            Dim ComponentType As String = oComponentData.GetCompTypeFromCompTypeID(CompTypeID)
                            Dim Createddate As DateTime = oLibraryData.GetDateCreatedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim FolderName As String = oLibraryData.GetPath(oCollection(xCnt).DrawingName)
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next
        oComponentData.Dispose()
        oLibraryData.Dispose()
    End Sub
    ''' <summary>
    ''' The source link shows the symbol's properties as held in the source library.
    ''' </summary>
    Private Sub CmpLnkLblDetailsMod_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CmpLnkLblDetailsMod.LinkClicked
        DisplaySourceDetails()
    End Sub
    ''' <summary>
    ''' Opens DataBaseName under SourceSymbolLibraryPath\LibraryName\MenuData and shows a popup for
    ''' the first ImageDataCollection entry with the current name. Both branches build the same
    ''' popup, so the user-modified flag does not change what is shown here.
    ''' </summary>
    Private Sub DisplaySourceDetails()

        Dim oComponentData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("", Nothing)
        Dim ModifedBy As String
        Dim oLibraryData As HyDrawDataManger.LibrariesData
        Dim strLibraryPath As String = SourceSymbolLibraryPath & "\" & LibraryName & "\MenuData\"
        oLibraryData = New HyDrawDataManger.LibrariesData(strLibraryPath & DataBaseName, String.Empty, Nothing)
        For xCnt As Integer = 0 To oCollection.Count - 1
            If oCollection(xCnt).DrawingName = oCollection(SelCount).DrawingName Then
                For yCnt As Integer = 0 To ImageDataCollection.Count - 1
                    If ImageDataCollection.Item(yCnt).IsUserModify Then
                        If ImageDataCollection.Item(yCnt).DrawingName = oCollection(xCnt).DrawingName Then
                            Dim ModDatedate As DateTime = oLibraryData.GetDateModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim VestModDate As DateTime = oLibraryData.GetVESTModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            ModifedBy = oLibraryData.GetModifiedByOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ItemName As String = oCollection(xCnt).DrawingName + ".dwg"
                            Dim CompTypeID As String = oLibraryData.GetComponentTypeID(oCollection(xCnt).DrawingName)
                            Dim ComponentType As String = oComponentData.GetCompTypeFromCompTypeID(CompTypeID)
                            Dim FolderName As String = oLibraryData.GetPath(oCollection(xCnt).DrawingName)
                            Dim Createddate As DateTime = oLibraryData.GetDateCreatedOfSelectedItem(oCollection(xCnt).DrawingName)
                            ' vbNewLine is inserted twice so the long path shows on three lines,
                            ' such as "<source>\", then "Hydraulic
                            ' Symbols\Symbols\Valves\Valvesdwg\", then "V1.dwg".
                            Dim DrwName As String = SourceSymbolLibraryPath + "\" & vbNewLine & LibraryName + "\Symbols" + "\" + FolderName + "\" + FolderName + "dwg\" & vbNewLine & oCollection(xCnt).DrawingName + ".dwg"
                            ' The raw modified-by value is passed both first and third.
                            Dim LblMod As New LinkLabelDetails(ModifedBy, ModDatedate, ModifedBy, ItemName, ComponentType, DrwName, VestModDate.ToString(), Createddate, "Source Symbol Property")
                            ' Control.MousePosition is in screen coordinates, so the popup opens
                            ' at the cursor.
                            LblMod.Location = Control.MousePosition
                            LblMod.Show()
                            LblMod = Nothing
                            Exit Sub
                        End If
                    Else
                        If ImageDataCollection.Item(yCnt).DrawingName = oCollection(xCnt).DrawingName Then
                            Dim ModDatedate As DateTime = oLibraryData.GetDateModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim VestModDate As DateTime = oLibraryData.GetVESTModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            ModifedBy = oLibraryData.GetModifiedByOfSelectedItem(oCollection(xCnt).DrawingName)

                            Dim ItemName As String = oCollection(xCnt).DrawingName + ".dwg"
                            Dim CompTypeID As String = oLibraryData.GetComponentTypeID(oCollection(xCnt).DrawingName)
                            Dim ComponentType As String = oComponentData.GetCompTypeFromCompTypeID(CompTypeID)
                            Dim FolderName As String = oLibraryData.GetPath(oCollection(xCnt).DrawingName)
                            Dim Createddate As DateTime = oLibraryData.GetDateCreatedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim DrwName As String = SourceSymbolLibraryPath + "\" & vbNewLine & LibraryName + "\Symbols" + "\" + FolderName + "\" + FolderName + "dwg\" & vbNewLine & oCollection(xCnt).DrawingName + ".dwg"
                            Dim LblMod As New LinkLabelDetails(ModifedBy, ModDatedate, ModifedBy, ItemName, ComponentType, DrwName, VestModDate.ToString(), Createddate, "Source Symbol Property")
                            LblMod.Location = Control.MousePosition
                            LblMod.Show()
                            LblMod = Nothing
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next

        oComponentData.Dispose()
        oLibraryData.Dispose()
    End Sub
    ''' <summary>
    ''' Destination counterpart of DisplaySourceDetails: reads the current symbol from the library
    ''' under oUtility.SymbolLibraryPath and shows it as Destination Symbol Property. The first
    ''' argument is reduced to NONE, USER or VEST, and the raw modified-by value is passed third.
    ''' </summary>
    Private Sub CmpLnkLblDetails_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CmpLnkLblDetails.LinkClicked
        Dim oComponentData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("", Nothing)
        Dim ModifiedBy As String
        Dim oLibraryData As HyDrawDataManger.LibrariesData
        ' The database path uses LibraryName, while the drawing path shown below uses cLibraryName
        ' from the constructor.
        oLibraryData = New HyDrawDataManger.LibrariesData(oUtility.SymbolLibraryPath & "\" & LibraryName & "\MenuData\" & DataBaseName, String.Empty, Nothing)

        For xCnt As Integer = 0 To oCollection.Count - 1
            If oCollection(xCnt).DrawingName = oCollection(SelCount).DrawingName Then
                For yCnt As Integer = 0 To ImageDataCollection.Count - 1

                    If ImageDataCollection.Item(yCnt).IsUserModify Then
                        If ImageDataCollection.Item(yCnt).DrawingName = oCollection(xCnt).DrawingName Then
                            Dim ModDatedate As DateTime = oLibraryData.GetDateModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim VestModDate As DateTime = oLibraryData.GetVESTModifiedOfSelectedItem(oCollection(xCnt).DrawingName)

                            Dim ItemName As String = oCollection(xCnt).DrawingName + ".dwg"
                            Dim CompTypeID As String = oLibraryData.GetComponentTypeID(oCollection(xCnt).DrawingName)
                            Dim ComponentType As String = oComponentData.GetCompTypeFromCompTypeID(CompTypeID)
                            Dim FolderName As String = oLibraryData.GetPath(oCollection(xCnt).DrawingName)
                            Dim Createddate As DateTime = oLibraryData.GetDateCreatedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim DrwName As String = oUtility.SymbolLibraryPath + "\" & vbNewLine & cLibraryName + "\Symbols" + "\" + FolderName + "\" + FolderName + "dwg\" & vbNewLine & oCollection(xCnt).DrawingName + ".dwg"
                            Dim ModifedBy As String = oLibraryData.GetModifiedByOfSelectedItem(oCollection(xCnt).DrawingName)
                            If ModifedBy = "NONE" Then
                                ModifiedBy = "NONE"
                            Else
                                ModifiedBy = "USER"
                            End If
                            ' For a user-modified symbol whose VEST modified date equals its
                            ' modified date, the VEST date is shown as NONE; otherwise the date
                            ' itself is shown.
                            If VestModDate = ModDatedate Then
                                Dim LblMod As New LinkLabelDetails(ModifiedBy, ModDatedate, ModifedBy, ItemName, ComponentType, DrwName, "NONE", Createddate, "Destination Symbol Property")
                                LblMod.Location = Control.MousePosition
                                LblMod.Show()
                                LblMod = Nothing
                            Else
                                Dim LblMod As New LinkLabelDetails(ModifiedBy, ModDatedate, ModifedBy, ItemName, ComponentType, DrwName, VestModDate.ToString(), Createddate, "Destination Symbol Property")
                                LblMod.Location = Control.MousePosition
                                LblMod.Show()
                                LblMod = Nothing
                            End If

                            Exit Sub
                        End If
                    Else
                        ' A symbol the user has not modified always shows its VEST date.
                        If ImageDataCollection.Item(yCnt).DrawingName = oCollection(xCnt).DrawingName Then
                            Dim ModifedBy As String = oLibraryData.GetModifiedByOfSelectedItem(oCollection(xCnt).DrawingName)
                            If ModifedBy = "NONE" Then
                                ModifiedBy = "NONE"
                            Else
                                ModifiedBy = "VEST"
                            End If
                            Dim VestModDate As DateTime = oLibraryData.GetVESTModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ModDatedate As DateTime = oLibraryData.GetDateModifiedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim ItemName As String = oCollection(xCnt).DrawingName + ".dwg"
                            Dim CompTypeID As String = oLibraryData.GetComponentTypeID(oCollection(xCnt).DrawingName)
                            Dim ComponentType As String = oComponentData.GetCompTypeFromCompTypeID(CompTypeID)

                            Dim Createddate As DateTime = oLibraryData.GetDateCreatedOfSelectedItem(oCollection(xCnt).DrawingName)
                            Dim FolderName As String = oLibraryData.GetPath(oCollection(xCnt).DrawingName)
                            Dim DrwName As String = oUtility.SymbolLibraryPath + "\" & vbNewLine & cLibraryName + "\Symbols" + "\" + FolderName + "\" + FolderName + "dwg\" & vbNewLine & oCollection(xCnt).DrawingName + ".dwg"
                            Dim LblMod As New LinkLabelDetails(ModifiedBy, ModDatedate, ModifedBy, ItemName, ComponentType, DrwName, VestModDate.ToString(), Createddate, "Destination Symbol Property")
                            LblMod.Location = Control.MousePosition
                            LblMod.Show()
                            LblMod = Nothing
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Next
        oComponentData.Dispose()
        oLibraryData.Dispose()
    End Sub


    ''' <summary>
    ''' Removes only while more than one item remains, so the list never becomes empty. With three
    ''' items and SelCount 2, the last item is removed and index 1 is shown with SelCount 1. At
    ''' index 0, the item that moved into index 0 is shown.
    ''' </summary>
    Private Sub ButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        If oCollection.Count - 1 <> 0 Then
            ButtonRemove.Enabled = True
            oCollection.RemoveAt(SelCount)
            If SelCount <> 0 Then
                ' The previous index is passed directly, before SelCount itself is decremented.
                PopulateImageInCompareUI(SelCount - 1)
                SelCount = SelCount - 1
            Else
                PopulateImageInCompareUI(SelCount)
            End If

            ' With one item left there is nothing to page to or remove.
            If oCollection.Count = 1 Then
                ButtonRemove.Enabled = False
                ButtonNext.Enabled = False
                ButtonNext.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves one item forward and stops at the last index; with 3 items and SelCount 1, it moves to
    ''' 2 and disables Next.
    ''' </summary>
    Private Sub ButtonNext_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click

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
        ' Replace is offered only for items not yet replaced.
        If oCollection(SelCount).IsUpdated Then
            ButtonReplace.Enabled = False
        Else
            ButtonReplace.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Mirror of ButtonNext: moves back one item and disables Previous on reaching index 0, as when
    ''' going from 1 to 0.
    ''' </summary>
    Private Sub ButtonPrevious_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrevious.Click
        'Navigating thru ListBox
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
        If oCollection(SelCount).IsUpdated Then
            ButtonReplace.Enabled = False
        Else
            ButtonReplace.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Closes the form, dropping only the form's own reference; the caller's list and any changes
    ''' made to its items remain.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        oCollection = Nothing
        Me.Close()
    End Sub
End Class
