' Owner-draws the nodes of the TVAdd and TVModify tree views, and turns a click on a TVModify
' node's text into loading that node's symbols into LstViewImages. Both draw handlers use the same
' code, painting a selection highlight, an expand or collapse glyph for parent nodes, a folder
' icon and the node text, each at a fixed offset from the node's bounds. The click handler depends
' on form-level state (CntForExclude, CountForCheck, ExcludeForAnotherNode, ChkExclude), and those
' values decide the order in which it calls PopulateImages, ExcludeModifiedSymbols and
' CheckForUserModifiedSymbol.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Data

Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    Private Sub TVAdd_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TVAdd.DrawNode
        Dim r As Rectangle = e.Node.Bounds
        ' The highlight is 5 px wider than the bounds and starts 4 px left of them. X is put back
        ' afterwards so the icon and text offsets below still measure from the bounds, but the
        ' extra width stays. Example: bounds at X=40 with width 60 fill X=36, width 65.
        If e.Node.IsSelected Then
            r.Width += 5
            r.X -= 4
            Using b As New SolidBrush(Color.LightSkyBlue)
                e.Graphics.FillRectangle(b, r)
            End Using
            r.X += 4
        End If

        ' Parent nodes get a glyph 38 px and a folder icon 23 px left of the text, both 2 px below
        ' the top; leaf nodes get only the folder.
        If e.Node.Nodes.Count > 0 Then
            Dim pt As New Point(r.Location.X - 38, r.Location.Y + 2)
            Dim im As Image = Nothing
            ' Nothing is drawn for a node whose bounds start at X zero.
            If Not e.Node.Bounds.X = "0" Then

                ' Inside this branch the node always has children, so IsExpanded alone picks the
                ' glyph: collapse_16 while expanded, Expand otherwise.
                If e.Node.IsExpanded OrElse e.Node.Nodes.Count < 1 Then
                    im = My.Resources.collapse_16
                Else
                    im = My.Resources.Expand
                End If

                Dim gra As Graphics
                gra = Graphics.FromImage(im)
                Dim hdc As IntPtr = gra.GetHdc()
                gra.ReleaseHdc()
                gra.Dispose()

                e.Graphics.DrawImage(im, pt) 'Draw icon
                Dim pt1 As New Point(r.Location.X - 23, r.Location.Y + 2)
                Dim im2 As Image
                If e.Node.IsSelected Then im2 = My.Resources.Open_standing_folder Else im2 = My.Resources.Closed_standing_folder_64_32_24_16

                gra = Graphics.FromImage(im2)
                hdc = gra.GetHdc()
                gra.ReleaseHdc()
                gra.Dispose()

                e.Graphics.DrawImage(im2, pt1)

                Dim font As Font = e.Node.NodeFont
                If font Is Nothing Then font = TVAdd.Font
                Dim brs As Brush = SystemBrushes.WindowText
                Dim bcolor As Color = Color.Red
                Dim bord As Rectangle = r
                bord.Width += 95
                ' The text box is widened by 95 px and then by 6 px on each side, so r at X=40,
                ' width 60 lays out the string in X=34, width 167. The node's own font is used, or
                ' the tree's font if it has none.
                e.Graphics.DrawString(e.Node.Text, font, brs, Rectangle.Inflate(bord, 6, 0))

            End If

        Else
            If Not e.Node.Bounds.X = "0" Then
                Dim pt1 As New Point(r.Location.X - 23, r.Location.Y + 2)
                Dim im2 As Image

                If e.Node.IsSelected Then
                    im2 = My.Resources.Open_standing_folder
                Else
                    im2 = My.Resources.Closed_standing_folder_64_32_24_16

                End If

                e.Graphics.DrawImage(im2, pt1)

                Dim font As Font = e.Node.NodeFont
                If font Is Nothing Then font = TVAdd.Font
                Dim brs As Brush = SystemBrushes.WindowText
                Dim bord As Rectangle = r
                bord.Width += 95
                e.Graphics.DrawString(e.Node.Text, font, brs, Rectangle.Inflate(bord, 6, 0))
            End If

        End If

    End Sub

    Private Sub TVModify_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles TVModify.DrawNode
        Dim r As Rectangle = e.Node.Bounds
        If e.Node.IsSelected Then
            r.Width += 5
            r.X -= 4
            Using b As New SolidBrush(Color.LightSkyBlue)
                e.Graphics.FillRectangle(b, r)
            End Using
            r.X += 4
        End If

        If e.Node.Nodes.Count > 0 Then
            Dim pt As New Point(r.Location.X - 38, r.Location.Y + 2)
            Dim im As Image = Nothing
            If Not e.Node.Bounds.X = "0" Then

                If e.Node.IsExpanded OrElse e.Node.Nodes.Count < 1 Then
                    im = My.Resources.collapse_16
                Else
                    im = My.Resources.Expand
                End If

                Dim gra As Graphics
                gra = Graphics.FromImage(im)
                Dim hdc As IntPtr = gra.GetHdc()
                gra.ReleaseHdc()
                gra.Dispose()

                e.Graphics.DrawImage(im, pt) 'Draw icon
                Dim pt1 As New Point(r.Location.X - 23, r.Location.Y + 2)
                Dim im2 As Image
                If e.Node.IsSelected Then im2 = My.Resources.Open_standing_folder Else im2 = My.Resources.Closed_standing_folder_64_32_24_16

                gra = Graphics.FromImage(im2)
                hdc = gra.GetHdc()
                gra.ReleaseHdc()
                gra.Dispose()

                e.Graphics.DrawImage(im2, pt1)

                Dim font As Font = e.Node.NodeFont
                If font Is Nothing Then font = TVAdd.Font
                Dim brs As Brush = SystemBrushes.WindowText
                Dim bcolor As Color = Color.Red
                Dim bord As Rectangle = r
                bord.Width += 95
                e.Graphics.DrawString(e.Node.Text, font, brs, Rectangle.Inflate(bord, 6, 0))

            End If

        Else
            If Not e.Node.Bounds.X = "0" Then
                Dim pt1 As New Point(r.Location.X - 23, r.Location.Y + 2)
                Dim im2 As Image

                If e.Node.IsSelected Then
                    im2 = My.Resources.Open_standing_folder
                Else
                    im2 = My.Resources.Closed_standing_folder_64_32_24_16

                End If

                e.Graphics.DrawImage(im2, pt1)

                Dim font As Font = e.Node.NodeFont
                If font Is Nothing Then font = TVAdd.Font
                Dim brs As Brush = SystemBrushes.WindowText
                Dim bord As Rectangle = r
                bord.Width += 95
                e.Graphics.DrawString(e.Node.Text, font, brs, Rectangle.Inflate(bord, 6, 0))
            End If

        End If

    End Sub

    ''' <summary>
    ''' A click on a TVModify node's text resets the symbol list, the counters and the import button
    ''' captions, then reloads and filters that node's symbols.
    ''' </summary>
    Private Sub TVModify_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TVModify.NodeMouseClick
        ' Only a single click changes the selection, but the rest of the handler runs for any
        ' click count.
        If e.Clicks = 1 Then
            e.Node.TreeView.SelectedNode = e.Node
        End If

        Dim chk As Boolean = True
        Dim r As Rectangle = e.Node.Bounds
        ' A click at or left of six pixels before the text is ignored, which covers the glyph and
        ' folder icon drawn at 38 and 23 px left. With r.X=40, a click at X=34 or less does
        ' nothing.
        If Not e.Location.X <= r.Location.X - 6 Then
            IsNewSymbol = False
            LstViewImages.Clear()
            cnt = 1
            CntSel = 0
            UpdateSymbolsToolStripMenuItem.Text = oresmanager.GetString("ImportSymbol")
            BtnUpSelectedSymbols.Text = oresmanager.GetString("ImportSelectedSymbols")
            BtnWholeLib.Text = oresmanager.GetString("ImportAllSymbols")
            BtnUpSelectedSymbols.Enabled = False

            Try
                ' A node without a Tag ends the handler here, leaving the list already cleared.
                If e.Node.Tag Is Nothing Then
                    Exit Sub
                Else
                    ' When CntForExclude is 0, the symbols are loaded and exclusion is forced on.
                    ' chk records that the box had been off, so that CheckForUserModifiedSymbol is
                    ' skipped below.
                    If CntForExclude = 0 Then
                        PopulateImages(e.Node, False)
                        If ChkExclude.Checked = False Then
                            chk = False
                            ChkExclude.Checked = True
                        End If
                        ExcludeModifiedSymbols()

                    End If
                    If LstViewImages.Items.Count = 0 Then

                    Else
                        CompareButton.Enabled = True
                        CompareSelectedItem.Enabled = True
                    End If
                End If
            Catch ex As Exception

            End Try
            ' Any exception raised above is discarded and execution continues here. Symbols load
            ' at this point only when CountForCheck is 0 and CntForExclude is 1.
            If CountForCheck = 0 And CntForExclude = 1 Then PopulateImages(e.Node, False)
            If chk = True Then CheckForUserModifiedSymbol()
            If ExcludeForAnotherNode = 1 And ChkExclude.Checked Then ExcludeModifiedSymbols()
            ' After the programmatic Select All click, the selection count decides whether
            ' BtnUpSelectedSymbols is enabled. butSelectAll ends up enabled only when the list has
            ' items, because the next check overrides the one before.
            butSelectAll.PerformClick()
            If LstViewImages.SelectedItems.Count = 0 Then
                butSelectAll.Enabled = False
            Else
                BtnUpSelectedSymbols.Enabled = True
            End If
            If LstViewImages.Items.Count = 0 Then
                butSelectAll.Enabled = False
            Else
                butSelectAll.Enabled = True
            End If

        End If
    End Sub

    Private Sub TabControl1_ForeColorChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub backgrndWorker_Disposed(sender As Object, e As EventArgs)
    End Sub
End Class
