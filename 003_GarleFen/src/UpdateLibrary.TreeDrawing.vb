' Owner-draws the nodes of the TVAdd and TVModify tree views and handles mouse clicks on TVModify
' nodes. Both draw handlers fill a light sky blue highlight behind the selected node and draw an
' expand or collapse glyph for parents. They then draw a folder icon, open when the node is
' selected and closed otherwise, followed by the node text. The click handler resets the image
' list view and the localized button captions, then fills the list through PopulateImages. The
' form fields CntForExclude, CountForCheck and ExcludeForAnotherNode decide whether it repopulates
' the list and excludes modified symbols.
Imports VestLocalization
Imports System.CodeDom.Compiler

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    Private Sub TVAdd_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles _
TVAdd.DrawNode
        Dim Rect As Rectangle = e.Node.Bounds
        If e.Node.IsSelected Then
            ' The highlight starts 4 px left of the node bounds and ends 1 px past them, so bounds
            ' X=50, W=100 fill from 46 with width 105; Rect.X is restored afterwards, but the
            ' extra width is kept.
            Rect.Width = Rect.Width + 5
            Rect.X = Rect.X - 4
            Dim myBrush As SolidBrush = New SolidBrush(Color.LightSkyBlue)
            e.Graphics.FillRectangle(myBrush, Rect)
            myBrush.Dispose()
            Rect.X += 4
        End If
        ' Nodes with children get a glyph at X-38 and a folder icon at X-23, both 2 px below the
        ' top; with X=50 they land at 12 and 27.
        If e.Node.Nodes.Count > 0 Then
            Dim FolderLocation As Point = New Point(Rect.Location.X - 38, Rect.Location.Y + 2)
            Dim imgFolderNode As Image = Nothing

            ' Any node whose bounds X is 0 gets no glyph, icon or text.
            If e.Node.Bounds.X <> "0" Then
                ' The glyph shows collapse_16 when the node is expanded and Expand when it is
                ' collapsed.
                If e.Node.IsExpanded OrElse e.Node.Nodes.Count < 1 Then
                    imgFolderNode = My.Resources.collapse_16
                Else
                    imgFolderNode = My.Resources.Expand
                End If

                ' Draw the image to the bitmap
                Dim g As Graphics = Graphics.FromImage(imgFolderNode)
                Dim hdc As IntPtr = g.GetHdc
                g.ReleaseHdc()
                g.Dispose()
                e.Graphics.DrawImage(imgFolderNode, FolderLocation)

                Dim ImageLocation As Point = New Point(Rect.Location.X - 23, Rect.Location.Y + 2)
                Dim imgNode As Image
                If e.Node.IsSelected Then
                    imgNode = My.Resources.Open_standing_folder
                Else
                    imgNode = My.Resources.Closed_standing_folder_64_32_24_16
                End If
                ' Draw the image to the bitmap
                g = Graphics.FromImage(imgNode)
                hdc = g.GetHdc
                g.ReleaseHdc()
                g.Dispose()
                e.Graphics.DrawImage(imgNode, ImageLocation)
                ' A null NodeFont means the node has no font of its own, so the tree's font is
                ' used.
                Dim nodeFont As Font = e.Node.NodeFont
                If nodeFont Is Nothing Then nodeFont = TVAdd.Font
                Dim Clr As Brush = SystemBrushes.WindowText
                ' The text box is widened by 95 and inflated by 6 on each side. Rect X=50, W=105
                ' becomes X=44, W=212. The text uses WindowText whether or not the node is
                ' selected.
                Dim r As Rectangle = Rect
                r.Width = r.Width + 95
                e.Graphics.DrawString(e.Node.Text, nodeFont, Clr, Rectangle.Inflate(r, 6, 0))
            End If
        ElseIf e.Node.Bounds.X <> "0" Then
            Dim ImageLocation As Point = New Point(Rect.Location.X - 23, Rect.Location.Y + 2)
            Dim imgNode As Image
            If e.Node.IsSelected Then
                imgNode = My.Resources.Open_standing_folder
            Else
                imgNode = My.Resources.Closed_standing_folder_64_32_24_16
            End If
            e.Graphics.DrawImage(imgNode, ImageLocation)
            Dim nodeFont As Font = e.Node.NodeFont
            If nodeFont Is Nothing Then nodeFont = TVAdd.Font
            Dim Clr As Brush = SystemBrushes.WindowText
            Dim r As Rectangle = Rect
            r.Width = r.Width + 95
            e.Graphics.DrawString(e.Node.Text, nodeFont, Clr, Rectangle.Inflate(r, 6, 0))
        End If
    End Sub

    ''' <summary>
    ''' Draws TVModify nodes with the same offsets, images and text layout as the TVAdd handler.
    ''' </summary>
    Private Sub TVModify_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles _
TVModify.DrawNode
        Dim Rect As Rectangle = e.Node.Bounds
        If e.Node.IsSelected Then
            Rect.Width = Rect.Width + 5
            Rect.X = Rect.X - 4
            Dim myBrush As SolidBrush = New SolidBrush(Color.LightSkyBlue)
            e.Graphics.FillRectangle(myBrush, Rect)
            myBrush.Dispose()
            Rect.X += 4
        End If
        If e.Node.Nodes.Count > 0 Then
            Dim FolderLocation As Point = New Point(Rect.Location.X - 38, Rect.Location.Y + 2)
            Dim imgFolderNode As Image = Nothing

            If e.Node.Bounds.X <> "0" Then
                If e.Node.IsExpanded OrElse e.Node.Nodes.Count < 1 Then
                    imgFolderNode = My.Resources.collapse_16
                Else
                    imgFolderNode = My.Resources.Expand
                End If

                ' Draw the image to the bitmap
                Dim g As Graphics = Graphics.FromImage(imgFolderNode)
                Dim hdc As IntPtr = g.GetHdc
                g.ReleaseHdc()
                g.Dispose()
                e.Graphics.DrawImage(imgFolderNode, FolderLocation)

                Dim ImageLocation As Point = New Point(Rect.Location.X - 23, Rect.Location.Y + 2)
                Dim imgNode As Image
                If e.Node.IsSelected Then
                    imgNode = My.Resources.Open_standing_folder
                Else
                    imgNode = My.Resources.Closed_standing_folder_64_32_24_16
                End If
                ' Draw the image to the bitmap
                g = Graphics.FromImage(imgNode)
                hdc = g.GetHdc
                g.ReleaseHdc()
                g.Dispose()
                e.Graphics.DrawImage(imgNode, ImageLocation)
                Dim nodeFont As Font = e.Node.NodeFont
                If nodeFont Is Nothing Then nodeFont = TVAdd.Font
                Dim Clr As Brush = SystemBrushes.WindowText
                Dim r As Rectangle = Rect
                r.Width = r.Width + 95
                e.Graphics.DrawString(e.Node.Text, nodeFont, Clr, Rectangle.Inflate(r, 6, 0))
            End If
        ElseIf e.Node.Bounds.X <> "0" Then
            Dim ImageLocation As Point = New Point(Rect.Location.X - 23, Rect.Location.Y + 2)
            Dim imgNode As Image
            If e.Node.IsSelected Then
                imgNode = My.Resources.Open_standing_folder
            Else
                imgNode = My.Resources.Closed_standing_folder_64_32_24_16
            End If
            e.Graphics.DrawImage(imgNode, ImageLocation)
            Dim nodeFont As Font = e.Node.NodeFont
            If nodeFont Is Nothing Then nodeFont = TVAdd.Font
            Dim Clr As Brush = SystemBrushes.WindowText
            Dim r As Rectangle = Rect
            r.Width = r.Width + 95
            e.Graphics.DrawString(e.Node.Text, nodeFont, Clr, Rectangle.Inflate(r, 6, 0))
        End If
    End Sub

    Private Sub TVModify_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVModify.NodeMouseClick
        ' A single click anywhere on a parent node, including its glyph, selects it.
        If e.Node.Nodes.Count > 0 And e.Clicks = 1 Then
            e.Node.TreeView.SelectedNode = e.Node
        End If
        Dim Rect As Rectangle = e.Node.Bounds
        ' The glyph and icon are drawn left of the bounds, so only clicks on the text area reach
        ' the list refresh.
        If e.Location.X > Rect.Location.X Then
            ' Selected first, as on Windows, where the selection comes before the click, so that
            ' BeforeSelect clears the list before it is filled; Mono selects after the click.
            e.Node.TreeView.SelectedNode = e.Node
            LstViewImages.Clear()
            ' Resets the counters cnt and CntSel before any new population.
            cnt = 1
            CntSel = 0
            ' The captions are reloaded from resManager in their replace wording each time a node
            ' is clicked.
            UpdateSymbolsToolStripMenuItem.Text = resManager.GetString("ReplaceSymbol")
            BtnUpSelectedSymbols.Text = resManager.GetString("ReplaceSelectedSymbols")
            BtnWholeLib.Text = resManager.GetString("ReplaceAllSymbols")
            BtnUpSelectedSymbols.Enabled = False
            Try
                ' A node without a Tag leaves the list empty, and Exit Sub skips every later step,
                ' including the select-all clicks.
                If e.Node.Tag Is Nothing Then Exit Sub
                ' PopulateImages and the exclusion run here only when CntForExclude is 0. The
                ' exclude box is checked first, so ExcludeModifiedSymbols runs with it set.
                If CntForExclude = 0 Then
                    PopulateImages(e.Node, False)     'Populate the listview images for the selected node
                    ChkExclude.Checked = True
                    ExcludeModifiedSymbols()
                End If
                CompareButton.Enabled = True
                If LstViewImages.Items.Count <> 0 Then
                    CompareButton.Enabled = True
                End If
            Catch ex As Exception
            End Try
            CheckForUserModifiedSymbol()
            ' These checks run after CheckForUserModifiedSymbol, so the counter values it leaves
            ' decide whether the list is filled a second time and filtered again.
            If CountForCheck = 0 And CntForExclude = 1 Then
                PopulateImages(e.Node, False)
            End If
            If ExcludeForAnotherNode = 1 And ChkExclude.Checked = True Then
                ExcludeModifiedSymbols()
            End If
            butSelectAll.PerformClick()
            ' The selected-items check sits between the two select-all clicks, so it sees the
            ' selection made by the first click.
            If LstViewImages.SelectedItems.Count <> 0 Then
                BtnUpSelectedSymbols.Enabled = True
            End If
            butSelectAll.PerformClick()
        End If
    End Sub

End Class
