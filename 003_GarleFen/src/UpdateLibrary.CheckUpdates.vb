Imports VestLocalization
Partial Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the server rows that have no local row equal to them on every compared column, so a
    ''' row comes back when it is new or when any compared value differs. It joins through a
    ''' DataRelation: the parent columns are all the server columns and the child columns are the
    ''' local ones. For example, server row (A, 2) against local row (A, 1) finds no child, so (A,
    ''' 2) is returned.
    ''' </summary>
    Public Function FetchNewAndModifiedSymbolsFromServer(ServerDT As DataTable, LocalDT As DataTable) As DataTable
        ' FinalDt copies the server table's column names and types, so each returned row can be
        ' loaded from a server row's ItemArray as it is.
        Dim joinDS As New DataSet, ServerdColumns() As DataColumn, ClientColumns() As DataColumn, FinalDt As New DataTable("NewAndModifiedSymbols"), Relation As DataRelation
        ' A DataSet cannot hold two tables with the same name, so both tables are renamed first.
        ' The caller's tables keep these names and stay owned by joinDS afterwards, so they cannot
        ' be added to another DataSet while it holds them.
        ServerDT.TableName = "ServerTable"
        LocalDT.TableName = "ClientTable"
        joinDS.Tables.Add(ServerDT)
        joinDS.Tables.Add(LocalDT)
        ' ReDim takes the upper bound, so Count - 1 gives exactly one slot per server column.
        ReDim ServerdColumns(joinDS.Tables(0).Columns.Count - 1)
        For i = 0 To ServerdColumns.Length - 1
            ServerdColumns(i) = ServerDT.Columns(i)
            FinalDt.Columns.Add(joinDS.Tables(0).Columns(i).ColumnName, joinDS.Tables(0).Columns(i).DataType)
        Next
        ' With the SQL library the last local column is left out of the comparison. DataRelation
        ' needs equal column counts on both sides, so in that mode the local table must have one
        ' column more than the server table.
        If oUtility.UseSQLLibrary Then
            ReDim ClientColumns(joinDS.Tables(1).Columns.Count - 2)
        Else
            ReDim ClientColumns(joinDS.Tables(1).Columns.Count - 1)
        End If

        For j = 0 To ClientColumns.Length - 1
            ClientColumns(j) = LocalDT.Columns(j)
        Next
        ' DataRelation needs equal column counts and matching data types on both sides, or the
        ' constructor or Relations.Add throws. Any such exception is swallowed here.
        Try
            ' With createConstraints False, no unique constraint is put on the server columns and
            ' no foreign key on the local ones. Duplicate server rows and local rows without a
            ' server match are therefore accepted.
            Relation = New DataRelation(String.Empty, ServerdColumns, ClientColumns, False)
            joinDS.Relations.Add(Relation)
        Catch ex As Exception

        End Try
        ' BeginLoadData suspends notifications, index upkeep and constraints while rows are
        ' loaded. EndLoadData turns them back on.
        FinalDt.BeginLoadData()
        Dim ClientRows() As DataRow
        For Each parentrow As DataRow In ServerDT.Rows
            ' GetChildRows gives the local rows whose compared columns equal this server row's
            ' values. An empty array means no local row matches.
            ClientRows = parentrow.GetChildRows(Relation)
            If ClientRows Is Nothing Or ClientRows.Length = 0 Then
                ' FinalDt has no primary key, so LoadDataRow always appends a new row. Passing
                ' True accepts changes, which leaves each loaded row Unchanged.
                FinalDt.LoadDataRow(parentrow.ItemArray(), True)
            End If
        Next
        FinalDt.EndLoadData()
        Return FinalDt
    End Function

    ''' <summary>
    ''' Works like the method above but matches only on the first column of each table. A server row
    ''' is returned only when its first-column value is missing from the local table. For example,
    ''' server keys A and B against local key A return only B.
    ''' </summary>
    Public Function FetchNewSymbolsFromServer(ServerDT As DataTable, LocalDT As DataTable) As DataTable
        Dim joinDS As New DataSet, ServerdColumns() As DataColumn, ClientColumns() As DataColumn, FinalDt As New DataTable("NewAndModifiedSymbols"), Relation As DataRelation
        ServerDT.TableName = "ServerTable"
        LocalDT.TableName = "ClientTable"
        joinDS.Tables.Add(ServerDT)
        joinDS.Tables.Add(LocalDT)
        ReDim ServerdColumns(joinDS.Tables(0).Columns.Count - 1)
        For i = 0 To ServerdColumns.Length - 1
            ServerdColumns(i) = ServerDT.Columns(i)
            FinalDt.Columns.Add(joinDS.Tables(0).Columns(i).ColumnName, joinDS.Tables(0).Columns(i).DataType)
        Next
        ' All local columns are collected, but only the first one takes part in the relation
        ' below.
        ReDim ClientColumns(joinDS.Tables(1).Columns.Count - 1)
        For j = 0 To ClientColumns.Length - 1
            ClientColumns(j) = LocalDT.Columns(j)
        Next
        ' The single-column relation requires the first columns of both tables to have the same
        ' data type.
        Relation = New DataRelation(String.Empty, ServerdColumns(0), ClientColumns(0), False)
        joinDS.Relations.Add(Relation)
        FinalDt.BeginLoadData()
        Dim ClientRows() As DataRow
        For Each parentrow As DataRow In ServerDT.Rows
            ClientRows = parentrow.GetChildRows(Relation)
            If ClientRows Is Nothing Or ClientRows.Length = 0 Then
                FinalDt.LoadDataRow(parentrow.ItemArray(), True)
            End If
        Next
        FinalDt.EndLoadData()
        Return FinalDt
    End Function

    ''' <summary>
    ''' Derives the modified-only set by subtraction: it keeps the rows of NewAndModifiedDT whose
    ''' first-column value is absent from NewSymbolsDT. For example, new-and-modified {A, B, C}
    ''' minus new {C} gives {A, B}. The two methods above return tables that belong to no DataSet,
    ''' so their results can be passed in here and added to JoinDs.
    ''' </summary>
    Public Function FetchModifiedSymbolsFromServer(NewAndModifiedDT As DataTable, NewSymbolsDT As DataTable) As DataTable
        Dim FinalDt As New DataTable("ModifiedSymbols"), JoinDs As New DataSet
        NewAndModifiedDT.TableName = "ServerDTFunction"
        NewSymbolsDT.TableName = "NewSymbolsDT"
        JoinDs.Tables.Add(NewAndModifiedDT)
        JoinDs.Tables.Add(NewSymbolsDT)
        Dim NewAndModifiedColumns() As DataColumn, NewSymbolsColumns() As DataColumn
        ReDim NewAndModifiedColumns(JoinDs.Tables(0).Columns.Count - 1)
        For i = 0 To NewAndModifiedColumns.Length - 1
            NewAndModifiedColumns(i) = NewAndModifiedDT.Columns(i)
            FinalDt.Columns.Add(JoinDs.Tables(0).Columns(i).ColumnName, JoinDs.Tables(0).Columns(i).DataType)
        Next

        ReDim NewSymbolsColumns(JoinDs.Tables(1).Columns.Count - 1)
        For j = 0 To NewSymbolsColumns.Length - 1
            NewSymbolsColumns(j) = NewSymbolsDT.Columns(j)
        Next
        ' The match is on the first column only, so a modified row drops out whenever a new row
        ' has the same first-column value, whatever its other columns hold.
        Dim Rel As New DataRelation(String.Empty, NewAndModifiedColumns(0), NewSymbolsColumns(0), False)
        JoinDs.Relations.Add(Rel)

        FinalDt.BeginLoadData()
        Dim NewSymbolRows() As DataRow

        For Each ParentRow As DataRow In NewAndModifiedDT.Rows
            NewSymbolRows = ParentRow.GetChildRows(Rel)
            If NewSymbolRows Is Nothing Or NewSymbolRows.Length = 0 Then
                FinalDt.LoadDataRow(ParentRow.ItemArray(), True)
            End If
        Next
        FinalDt.EndLoadData()

        Return FinalDt
    End Function

    Dim LastUpdateDateStored As DateTime = New DateTime()
    ''' <summary>
    ''' Filled by FetchTableToPopulateTreeView just before each PopulateTreeView call. It is emptied
    ''' in mode 3 before a tree is rebuilt.
    ''' </summary>
    Dim tmpTableForTreeVw As DataTable = New DataTable
    Dim DrawingNamesColl As New Collection
    ''' <summary>
    ''' Keyed Collection of the Tags of selected list items. The list's selection handler adds and
    ''' removes entries, and it is cleared after each update. Its indexes start at 1.
    ''' </summary>
    Dim CollDrgNames As New Collection
    ''' <summary>
    ''' Tag of the item most recently selected in LstViewImages; reset to empty when an item is
    ''' deselected.
    ''' </summary>
    Dim HighlightedDrName As String = String.Empty
    Dim PrgrssBarCounter As Integer = 5
    ''' <summary>
    ''' Set to 1 after the first exclusion. Together with CntForExclude it decides whether an
    ''' emptied tree node is deleted, and butCheckUpdates resets both to 0.
    ''' </summary>
    Dim ExcludeForAnotherNode As Integer = 0
    Dim CountForCheck As Integer = 0
    Dim IncludeCount As Integer = 0
    Dim RCount As Integer = 0
    ''' <summary>
    ''' When this is 1, selecting symbols also enables CompareButton.
    ''' </summary>
    Dim cnt As Integer = 0
    Dim CntForExclude As Integer = 0
    Dim EnableRep As Integer = 0
    Dim CollForRemoveFromListViewImages As New List(Of String)
    Dim CntSel As Integer = 0
    ''' <summary>
    ''' Tells the completion handler which job has finished: 1 is a check for updates, set by
    ''' butCheckUpdates. Modes 2 and 3 save the files and then rebuild or empty the tree. It goes
    ''' back to 0 after every completion.
    ''' </summary>
    Dim ModeForbackgrndWorker As Integer = 0
    Dim ComLibraryName As String = String.Empty
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on the completion handler binds to this worker.
    ''' </summary>
    Dim WithEvents backgrndWorker As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' When this is zero after a check, the user is told that no update is available instead of
    ''' having the trees built.
    ''' </summary>
    Dim NumberOfNewAndModifiedSymbols As Integer = 0
    Dim isFormClosed As Boolean = False
    Dim IsVisioFile As Boolean = False

    ''' <summary>
    ''' Runs when the background work ends and applies its result to the form according to
    ''' ModeForbackgrndWorker. The early exit keeps it from touching the form's controls once the
    ''' form has been closed.
    ''' </summary>
    Private Sub backgrndWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles backgrndWorker.RunWorkerCompleted

        'If the User pressed the 'X' button then return from this sub.
        If isFormClosed Then
            Exit Sub
        End If

        ' Failure is signalled through ExceptionOccurred and ServiceEx, not through e.Error. Both
        ' are reset in the Else branch so the next run starts clean.
        If ExceptionOccurred = False Then

            Select Case ModeForbackgrndWorker
                Case 1

                    ' The tab with index 1 lists modified symbols and the other tab lists new
                    ' ones. The whole-library button and the "no symbols" panel follow the row
                    ' count of the table behind the visible tab.
                    If TabControl1.SelectedIndex = 1 Then
                        If ModifiedSymbolDT.Rows.Count = 0 Then
                            BtnWholeLib.Enabled = False
                            LblNoModifySymbols.Visible = True
                            PanelNoModifySymbol.Visible = True
                        Else
                            BtnWholeLib.Enabled = True
                            LblNoModifySymbols.Visible = False
                            PanelNoModifySymbol.Visible = False
                        End If
                    Else
                        If NewsymbolDT.Rows.Count = 0 Then
                            BtnWholeLib.Enabled = False
                            PanelNoNewSymbol.Visible = True
                            LblNoNewSymbols.Visible = True
                        Else
                            BtnWholeLib.Enabled = True
                            PanelNoNewSymbol.Visible = False
                            LblNoNewSymbols.Visible = False
                        End If
                    End If
                    If NumberOfNewAndModifiedSymbols > 0 Then
                        If ImageDataCollection Is Nothing Then

                        Else
                            If ImageDataCollection.Count = 0 Then

                            Else
                                PanelUpdates.Enabled = True
                                ' The modified tree is built with False and the new tree with
                                ' True. The last fetch leaves tmpTableForTreeVw holding the
                                ' modified-symbols table.
                                tmpTableForTreeVw = Me.FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, False)
                                PopulateTreeView(TVModify)
                                tmpTableForTreeVw = Me.FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, True)
                                PopulateTreeView(TVAdd)
                                tmpTableForTreeVw = Me.FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, False)
                            End If
                        End If
                    Else
                        MsgBox(resManager.GetString("ThereIsNoUpdateAvailable"), , Me.Text)
                    End If

                ' Mode 2 saves the chosen symbols and then refetches and rebuilds the tree of the
                ' current kind.
                Case 2


                    If Not IsNewSymbol Then
                        statuslbl.Text = resManager.GetString("UpdatingModifiedSymbols")
                    Else
                        statuslbl.Text = resManager.GetString("AddingNewSymbolsToLibrary")
                    End If

                    ' DoEvents lets the new status text paint before SaveFilesAndUpdateDatabase
                    ' runs on this thread.
                    Application.DoEvents()
                    SaveFilesAndUpdateDatabase()
                    Dim NameOfTheSelectedNode As String = String.Empty
                    Dim tmpStrings() As String
                    LstViewImages.Clear()

                    If IsNewSymbol = True Then

                        Dim tmpNode As TreeNode = TVAdd.SelectedNode
                        If Not tmpNode Is Nothing Then
                            NameOfTheSelectedNode = tmpNode.FullPath
                            tmpStrings = NameOfTheSelectedNode.Split("\")
                        End If
                        ''code to update the treevw here
                        tmpTableForTreeVw = Me.FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, IsNewSymbol)
                        PopulateTreeView(TVAdd)

                    Else


                        Dim tmpNode As TreeNode = TVModify.SelectedNode
                        If Not tmpNode Is Nothing Then
                            NameOfTheSelectedNode = tmpNode.FullPath
                            tmpStrings = NameOfTheSelectedNode.Split("\")
                        End If
                        tmpTableForTreeVw = Me.FetchTableToPopulateTreeView(ComLibraryName, ImageDataCollection, False)
                        PopulateTreeView(TVModify)
                        ' Clears the user-modified flag on each symbol that was just updated. This
                        ' has to run before CollDrgNames is cleared below, because that collection
                        ' names the symbols.
                        RemoveTagIsUserModify()

                    End If


                    butSelectAll.Text = resManager.GetString("SelectAll")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                    CollDrgNames.Clear()
                    CheckForUserModifiedSymbol()

                ' Mode 3 saves like mode 2 but empties the tree table and its tree instead of
                ' fetching it again.
                Case 3

                    If Not IsNewSymbol Then
                        statuslbl.Text = resManager.GetString("UpdatingModifiedSymbols")
                    Else
                        statuslbl.Text = resManager.GetString("AddingNewSymbolsToLibrary")
                    End If

                    Application.DoEvents()
                    SaveFilesAndUpdateDatabase()

                    If IsNewSymbol = False Then
                        tmpTableForTreeVw.Clear()
                        PopulateTreeView(TVModify)
                    Else
                        tmpTableForTreeVw.Clear()
                        PopulateTreeView(TVAdd)
                    End If

                    butSelectAll.Text = resManager.GetString("SelectAll")
                    SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
                    LstViewImages.Clear()
                    CollDrgNames.Clear()
                    CheckForUserModifiedSymbol()

            End Select

        Else

            ' The message is shown through HyDrawException without closing this form.
            If Not IsNothing(ServiceEx) Then
                GetException(ServiceEx)
                ServiceEx = Nothing
            End If
            ExceptionOccurred = False
        End If

        ' This runs for every mode and outcome. It re-enables the controls that butCheckUpdates
        ' disabled and resets the mode for the next run.
        ComLibrary.Enabled = True
        butCheckUpdates.Enabled = True
        StopProgressBar()
        ModeForbackgrndWorker = 0
        CheckForUserModifiedSymbol()

    End Sub

    ''' <summary>
    ''' Compares every selected name against every image entry and clears IsUserModify on all
    ''' matches, not only the first. CollDrgNames starts at index 1 while ImageDataCollection starts
    ''' at 0.
    ''' </summary>
    Sub RemoveTagIsUserModify()
        For j As Integer = 1 To CollDrgNames.Count
            For k As Integer = 0 To ImageDataCollection.Count - 1
                If CollDrgNames.Item(j) = ImageDataCollection.Item(k).DrawingName Then
                    ImageDataCollection.Item(k).IsUserModify = False
                End If
            Next
        Next
    End Sub

    Public Sub RemoveTagIsUserModifyFoc()
        ' Needs a focused item in LstViewImages; only the first matching entry is cleared.
        Dim CurrentSymb As String = LstViewImages.Items(LstViewImages.FocusedItem.Index).Name
        For j As Integer = 0 To ImageDataCollection.Count - 1
            If CurrentSymb = ImageDataCollection.Item(j).DrawingName Then
                ImageDataCollection.Item(j).IsUserModify = False
                Exit For
            End If
        Next
    End Sub

    Private Sub butCheckUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butCheckUpdates.Click
        ' The demo library is never checked against the service.
        If ComLibrary.Text = resManager.GetString("DemoSymbols") Then
            MsgBox(resManager.GetString("ThereIsNoUpdateAvailable"))
            Exit Sub
        End If
        LibraryName = ComLibrary.Text
        DetailsOfSelectedSymbol.Enabled = False
        CompareSelectedSymbol.Enabled = False
        CntForExclude = 0
        ExcludeForAnotherNode = 0
        butCheckUpdates.Enabled = False
        StartProgressBar()

        ' The mode is set before RunWorkerAsync because the completion handler reads it. The list
        ' and trees are cleared on this thread while the work runs.
        ModeForbackgrndWorker = 1
        ComLibrary.Enabled = False
        PanelUpdates.Enabled = False
        backgrndWorker.RunWorkerAsync()
        butSelectAll.PerformClick()
        LstViewImages.Clear()
        TVAdd.Nodes.Clear()
        TVModify.Nodes.Clear()
        CompareButton.Enabled = False
        ChkExclude.Enabled = False

        If IsNewSymbol Then
            PanelNoNewSymbol.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Places each label at half its panel's height and 60 pixels left of the horizontal centre.
    ''' The Double result is rounded to Integer on assignment, with halves going to even: a panel
    ''' 300 wide and 101 high gives Left 90 and Top 50.
    ''' </summary>
    Public Sub LocationNoSymbolLabels()
        LblNoNewSymbols.Top = (PanelNoNewSymbol.Height / 2) - 0
        LblNoNewSymbols.Left = (PanelNoNewSymbol.Width / 2) - 60

        LblNoModifySymbols.Top = (PanelNoModifySymbol.Height / 2) - 0
        LblNoModifySymbols.Left = (PanelNoModifySymbol.Width / 2) - 60

    End Sub


    ''' <summary>
    ''' Passes False so this form stays open after the error message.
    ''' </summary>
    Private Function GetException(ByVal Excp As Exception) As Boolean
        Dim ObjHydException As New HyDrawException.HyDrawException
        ObjHydException.ProcessServiceException(Excp, False, Me)
        ObjHydException = Nothing
    End Function

    Private Sub RadVisio_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadVisio.CheckedChanged
        ' The Visio choice is saved to settings at once. The trees and list are cleared because
        ' their contents belong to the other file type.
        My.Settings.UpdateVisioSymbols = RadVisio.Checked
        My.Settings.Save()
        Me.ShowlastUpdateStatus()
        Me.TVAdd.Nodes.Clear()
        Me.TVModify.Nodes.Clear()
        Me.LstViewImages.Items.Clear()
    End Sub

    Private Sub RadDwg_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadDwg.CheckedChanged
        ' Recomputes the library path for the current library before the last-update status is
        ' shown again.
        LibraryPath(ComLibrary.Text)
        Me.ShowlastUpdateStatus()
        Me.TVAdd.Nodes.Clear()
        Me.TVModify.Nodes.Clear()
        Me.LstViewImages.Items.Clear()
    End Sub

    ''' <summary>
    ''' Acts only once the symbol list is empty. It removes the node and then each ancestor left
    ''' without children. For A\B\C, where C is B's only child and A also holds D, it removes C and
    ''' then B, and stops at A. If removal fails it tries once more, and if that also fails it
    ''' reruns the check for updates to rebuild the trees.
    ''' </summary>
    Private Sub DeleteNode(node As TreeNode)
        If LstViewImages.Items.Count = 0 Then
            Dim nodeToDelete As TreeNode = node
            Try
                node = node.Parent
                If Not IsNothing(nodeToDelete) Then
                    ' Removed from its parent's nodes: under Mono the tree's own Nodes.Remove takes top nodes only.
                    nodeToDelete.Remove()
                End If
                ' The parent goes too only when no other folder is left under it.
                If Not IsNothing(node) AndAlso node.Nodes.Count = 0 Then Call DeleteNode(node)
            Catch excep As Exception
                Try
                    If Not IsNothing(nodeToDelete) Then
                        nodeToDelete.Remove()
                        Exit Sub
                    End If
                Catch
                    butCheckUpdates.PerformClick()
                End Try

            End Try
        End If
    End Sub

    Private Sub TVAdd_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TVAdd.AfterSelect

    End Sub

    Private Sub TVModify_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TVModify.AfterSelect

    End Sub


    ''' <summary>
    ''' Localisation has to follow InitializeComponent because it walks the controls that call
    ''' creates. Double buffering with painting in WM_PAINT reduces flicker.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        resManager.UpdateFromResourceFile(Me.Controls, Me.Text)
        Me.CompareButton.ToolTipText = resManager.GetString("CompareSelectedSymbolsWithSymbolsInTheLibrary")
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)

    End Sub


    ''' <summary>
    ''' Unchecking the box means user-modified symbols are included, which needs confirmation; the
    ''' dialog defaults to No. Answering No sets the box back to checked, which raises this handler
    ''' again and takes the exclusion branch. When IncludeCount is nonzero, Yes reruns the whole
    ''' check instead of repopulating the images.
    ''' </summary>
    Private Sub ChkExclude_CheckedChanged(sender As Object, e As EventArgs) Handles ChkExclude.CheckedChanged

        If ChkExclude.Checked = False Then
            CheckForUserModifiedSymbol()


            Dim AnswerMsg As Object = MsgBox(resManager.GetString("IfYouReplaceSymbolsThatYouModifiedThenYouWillPermanentlyLoseYourModifications"), (MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2), DialogCaption)
            If IncludeCount = 0 Then

                If AnswerMsg = MsgBoxResult.Yes Then
                    CntForExclude = 1
                    PopulateImages(TVModify.SelectedNode, False)
                    butSelectAll.PerformClick()
                Else
                    ChkExclude.Checked = True
                End If
            Else
                If AnswerMsg = MsgBoxResult.Yes Then
                    butCheckUpdates.PerformClick()
                    CountForCheck = 1
                    CntForExclude = 1
                End If
            End If
        Else
            ' Checking the box excludes the user-modified symbols. The tree node is deleted only
            ' if an exclusion has been made before and the list has ended up empty.
            CheckForUserModifiedSymbol()
            If LstViewImages.Items.Count = 0 Then
                butSelectAll.Enabled = False
            End If
            ExcludeModifiedSymbols()

            If (ExcludeForAnotherNode = 1 Or CntForExclude = 1) AndAlso LstViewImages.Items.Count = 0 Then
                DeleteNode(TVModify.SelectedNode)
            End If

            ' Recorded after this exclusion so that a later exclusion on another node can delete a
            ' node it empties.
            ExcludeForAnotherNode = 1
        End If

    End Sub


    Private Sub CompareSelectedSymbol_Click(sender As System.Object, e As System.EventArgs) Handles CompareSelectedSymbol.Click
        ' RepCount is reset before the dialog opens. A nonzero value afterwards is treated as the
        ' symbol having been replaced, and the symbol is then dropped from the list and from
        ' CollDrgNames.
        RepCount = 0
        Dim ObjcompData As New HyDrawDataManger.ComponentData("", Nothing)
        Dim Symbol As String = LstViewImages.Items(LstViewImages.FocusedItem.Index).Name
        Dim ListSymbolDataObj As New List(Of GarleFen.HyDrawDataService.ImageData)

        If ImageDataCollection Is Nothing Then

        Else
            If ImageDataCollection.Count = 0 Then

            Else

                For i As Integer = 0 To ImageDataCollection.Count - 1
                    If Symbol = ImageDataCollection.Item(i).DrawingName Then
                        ListSymbolDataObj.Add(ImageDataCollection.Item(i))
                        Exit For
                    End If
                Next
            End If
            ' The dialog still opens when ImageDataCollection is empty, with an empty symbol list;
            ' it is skipped only when the collection is Nothing.
            Compare.SetResourceManager(resManager)
            Dim CompareForm As New Compare(strSymbolLibraryPath, ListSymbolDataObj, ImageDataCollection, ComLibrary.Text)
            CompareForm.ShowDialog()
            ListSymbolDataObj = Nothing

            If RepCount <> 0 Then
                ' Walks the list backwards so that removing an item cannot shift the indexes still
                ' to be visited.
                For i As Integer = LstViewImages.Items.Count - 1 To 0 Step -1
                    If LstViewImages.Items(i).Name = Symbol Then
                        CollDrgNames.Remove(LstViewImages.Items(i).Name)
                        LstViewImages.Items(i).Remove()
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the properties of the focused symbol. An existing symbol is read from the local
    ''' library data and shown in LinkLabelDetails. A new symbol is read from the service and shown
    ''' in NewSymbolProperty. Every path that shows a dialog disposes ObjcompData and exits, so at
    ''' most one dialog appears.
    ''' </summary>
    Private Sub DetailsOfSelectedSymbol_Click(sender As System.Object, e As System.EventArgs) Handles DetailsOfSelectedSymbol.Click
        Dim ObjcompData As New HyDrawDataManger.ComponentData("", Nothing)
        Dim ObjlibrariesData As New HyDrawDataManger.LibrariesData(oLibraryPath, String.Empty, Nothing)
        Dim Index As Integer = LstViewImages.FocusedItem.Index
        Dim Symbol As String = LstViewImages.Items(Index).Name
        Dim oImageData As New GarleFen.HyDrawDataService.ImageData
        Dim ifexists As Boolean = False

        If Symbol <> String.Empty Then

            ' This first pass only records whether the name exists; the work is done by the
            ' indexed loop below.
            For Each oImageData In ImageDataCollection

                If Symbol = oImageData.DrawingName Then
                    ifexists = True
                    Exit For
                End If

            Next

            For i As Integer = 0 To ImageDataCollection.Count - 1


                If Symbol = ImageDataCollection.Item(i).DrawingName Then

                    If Not ImageDataCollection.Item(i).IsNewSymbols Then
                        Dim DrawingName As String = Symbol & ".dwg"
                        Dim CompId As String = oLibraryData.GetComponentTypeID(Symbol)
                        Dim CompType As String = ObjcompData.GetCompTypeFromCompTypeID(CompId)
                        Dim Path As String = oLibraryData.GetPath(Symbol)
                        Dim SymbolPath As String = oUtility.SymbolLibraryPath & "\" & vbCrLf & LibraryName & "\Symbols\" & Path & "\" & Path & "dwg\" & vbCrLf & Symbol & ".dwg"
                        Dim DateModified As Date = oLibraryData.GetDateModifiedOfSelectedItem(Symbol)
                        Dim DateCreated As Date = ObjlibrariesData.GetDateCreatedOfSelectedItem(Symbol)
                        Dim VestDateModified As Date = oLibraryData.GetVESTModifiedOfSelectedItem(Symbol)



                        ' For a user-modified symbol the modifier label reads None or User. When
                        ' the vendor date equals the modified date, the #12:00:00 AM# literal is
                        ' passed in place of VestDateModified.
                        If ImageDataCollection.Item(i).IsUserModify Then
                            Dim modified_By As String = ObjlibrariesData.GetModifiedByOfSelectedItem(Symbol)
                            Dim ModifyBy As String

                            If modified_By = "NONE" Then
                                ModifyBy = resManager.GetString("None")
                            Else
                                ModifyBy = resManager.GetString("User")
                            End If

                            If VestDateModified = DateModified Then

                                Dim FileDetails As New LinkLabelDetails(ModifyBy, DateModified, modified_By, DrawingName, CompType, SymbolPath, #12:00:00 AM#, DateCreated)
                                FileDetails.EnterValues()
                                FileDetails.Location = MousePosition
                                FileDetails.ShowDialog()
                                FileDetails = Nothing
                                ObjcompData.Dispose()
                                Exit Sub
                            Else
                                Dim FileDetails As New LinkLabelDetails(ModifyBy, DateModified, modified_By, DrawingName, CompType, SymbolPath, VestDateModified, DateCreated)
                                FileDetails.EnterValues()
                                FileDetails.Location = MousePosition
                                FileDetails.ShowDialog()
                                FileDetails = Nothing
                                ObjcompData.Dispose()
                                Exit Sub
                            End If


                        Else

                            ' For a symbol that is not user-modified the modifier label reads None
                            ' or Vest.
                            Dim ModifiedBy As String = ObjlibrariesData.GetModifiedByOfSelectedItem(Symbol)
                            Dim ModifyBy As String

                            If ModifiedBy = "NONE" Then
                                ModifyBy = resManager.GetString("None")
                            Else
                                ModifyBy = resManager.GetString("Vest")
                            End If
                            SymbolPath = "symbols.example"
                            Dim FileDetails As New LinkLabelDetails(ModifyBy, DateModified, ModifiedBy, DrawingName, CompType, SymbolPath, VestDateModified, DateCreated)
                            FileDetails.EnterValues()
                            FileDetails.Location = MousePosition
                            FileDetails.ShowDialog()
                            FileDetails = Nothing
                            ObjcompData.Dispose()
                            Exit Sub

                        End If

                    Else
                        Dim objPublicFunctions As New PublicFunctions
                        ' Nothing is shown for a new symbol if the service client cannot be
                        ' opened. Failures are left in ExceptionOccurred and ServiceEx.
                        If objPublicFunctions.OpenClient(ExceptionOccurred, ServiceEx) Then
                            Dim DrawingName As String = Symbol & ".dwg"
                            Dim CompId As String = objPublicFunctions.GetComponentTypeID(ComLibraryName, Symbol)
                            Dim CompType As String = objPublicFunctions.GetCompTypeFromCompTypeID(CompId)
                            Dim Path As String = objPublicFunctions.GetPath(ComLibraryName, Symbol)
                            Dim SymbolPath As String = "symbols.example"
                            Dim DateCreated As Date = objPublicFunctions.GetDateCreatedOfSelectedItem(ComLibraryName, Symbol)

                            Dim FileDetails As New NewSymbolProperty(DateCreated, DrawingName, CompType, SymbolPath)
                            FileDetails.EnterValues()
                            FileDetails.Location = MousePosition
                            FileDetails.ShowDialog()
                            FileDetails = Nothing
                            objPublicFunctions.CloseClient()
                            objPublicFunctions = Nothing
                            ObjcompData.Dispose()
                            Exit Sub

                        End If

                    End If

                End If

            Next

            ObjcompData.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' Tab 1 enables comparing and details, while tab 0 enables details only. While the background
    ''' work runs, any selection is undone at once. Each selected item's Tag is kept once in
    ''' CollDrgNames.
    ''' </summary>
    Private Sub LstViewImages_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles LstViewImages.ItemSelectionChanged
        UpdateSymbolsToolStripMenuItem.Enabled = True
        If e.Item.Selected Then
            If TabControl1.SelectedIndex = 1 Then
                DetailsOfSelectedSymbol.Enabled = True
                CompareButton.Enabled = True
                CompareSelectedSymbol.Enabled = True
            ElseIf TabControl1.SelectedIndex = 0 Then
                CompareButton.Enabled = False
                DetailsOfSelectedSymbol.Enabled = True
                CompareSelectedSymbol.Enabled = False
            End If
            HighlightedDrName = e.Item.Tag

        Else
            If Me.LstViewImages.SelectedItems.Count = 0 Then
                CompareSelectedSymbol.Enabled = False
                DetailsOfSelectedSymbol.Enabled = False

            End If
            HighlightedDrName = String.Empty
        End If
        If backgrndWorker.IsBusy Then
            e.Item.Selected = False

            Exit Sub
        End If
        Dim tmpColl As ListView.ListViewItemCollection = LstViewImages.Items
        ' The Tag of the changing item is the key looked up with Collection.Contains, so adding it
        ' again when it is already present is avoided.
        Dim str As String = tmpColl(e.ItemIndex).Tag

        If Not e.Item.Name = String.Empty Then
            If e.Item.Selected Then
                For i As Integer = 0 To LstViewImages.SelectedItems.Count - 1
                    If CollDrgNames.Contains(str) = False Then
                        CollDrgNames.Add(str, str)
                    End If
                Next
            Else
                e.Item.Selected = False 'for purpose enabling the MOUSE click toggle
                If CollDrgNames.Contains(str) Then

                    CollDrgNames.Remove(str)
                End If
            End If
        End If


        If LstViewImages.SelectedItems.Count > 0 Then
            BtnUpSelectedSymbols.Enabled = True

            If cnt = 1 Then
                CompareButton.Enabled = True
            End If
            ' When every item is selected, the select button and menu item switch to Deselect All;
            ' no selection switches them back.
            If LstViewImages.Items.Count = LstViewImages.SelectedItems.Count Then
                butSelectAll.Text = resManager.GetString("DeselectAll")
                butSelectAll.ToolTipText = resManager.GetString("DeselectAllSymbols")
                SelectAllToolStripMenuItem.Text = resManager.GetString("DeselectAll")
            End If
        Else
            butSelectAll.Text = resManager.GetString("SelectAll")
            butSelectAll.ToolTipText = resManager.GetString("SelectAllSymbols")
            SelectAllToolStripMenuItem.Text = resManager.GetString("SelectAll")
            BtnUpSelectedSymbols.Enabled = False
            CompareButton.Enabled = False

        End If
        tmpColl = Nothing
    End Sub

    ''' <summary>
    ''' The right-click menu runs the same replace-and-update routine as the rest of the form.
    ''' </summary>
    Private Sub UpdateSymbolsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateSymbolsToolStripMenuItem.Click
        ReplaceItemsAndUpdateThroughRightClick()
    End Sub

End Class
