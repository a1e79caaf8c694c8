<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Compare
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Compare))
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.ButtonReplace = New System.Windows.Forms.Button()
        Me.ButtonPrevious = New System.Windows.Forms.Button()
        Me.ButtonNext = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.ButtonRemove = New System.Windows.Forms.Button()
        Me.LabelModified = New System.Windows.Forms.Label()
        Me.LabelMyLibrary = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CmpLnkLabelDetails = New System.Windows.Forms.LinkLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.CmpLnkLblDetailsMod = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.ButtonReplace)
        Me.PanelBottom.Controls.Add(Me.ButtonPrevious)
        Me.PanelBottom.Controls.Add(Me.ButtonNext)
        Me.PanelBottom.Controls.Add(Me.ButtonClose)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 289)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(571, 36)
        Me.PanelBottom.TabIndex = 2
        '
        'ButtonReplace
        '
        Me.ButtonReplace.Location = New System.Drawing.Point(406, 6)
        Me.ButtonReplace.Name = "ButtonReplace"
        Me.ButtonReplace.Size = New System.Drawing.Size(75, 25)
        Me.ButtonReplace.TabIndex = 3
        Me.ButtonReplace.Text = "Replace"
        Me.ButtonReplace.UseVisualStyleBackColor = True
        '
        'ButtonPrevious
        '
        Me.ButtonPrevious.Image = CType(resources.GetObject("ButtonPrevious.Image"), System.Drawing.Image)
        Me.ButtonPrevious.Location = New System.Drawing.Point(258, 7)
        Me.ButtonPrevious.Name = "ButtonPrevious"
        Me.ButtonPrevious.Size = New System.Drawing.Size(22, 20)
        Me.ButtonPrevious.TabIndex = 3
        Me.ButtonPrevious.Text = " "
        Me.ButtonPrevious.UseVisualStyleBackColor = True
        '
        'ButtonNext
        '
        Me.ButtonNext.Image = CType(resources.GetObject("ButtonNext.Image"), System.Drawing.Image)
        Me.ButtonNext.Location = New System.Drawing.Point(290, 7)
        Me.ButtonNext.Name = "ButtonNext"
        Me.ButtonNext.Size = New System.Drawing.Size(22, 20)
        Me.ButtonNext.TabIndex = 2
        Me.ButtonNext.Text = " "
        Me.ButtonNext.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ButtonClose.Location = New System.Drawing.Point(487, 6)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(75, 25)
        Me.ButtonClose.TabIndex = 1
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.ButtonRemove)
        Me.PanelTop.Controls.Add(Me.LabelModified)
        Me.PanelTop.Controls.Add(Me.LabelMyLibrary)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(571, 25)
        Me.PanelTop.TabIndex = 3
        '
        'ButtonRemove
        '
        Me.ButtonRemove.Location = New System.Drawing.Point(487, 2)
        Me.ButtonRemove.Name = "ButtonRemove"
        Me.ButtonRemove.Size = New System.Drawing.Size(75, 22)
        Me.ButtonRemove.TabIndex = 4
        Me.ButtonRemove.Text = " Remove"
        Me.ButtonRemove.UseVisualStyleBackColor = True
        '
        'LabelModified
        '
        Me.LabelModified.AutoSize = True
        Me.LabelModified.Location = New System.Drawing.Point(287, 10)
        Me.LabelModified.Name = "LabelModified"
        Me.LabelModified.Size = New System.Drawing.Size(82, 13)
        Me.LabelModified.TabIndex = 1
        Me.LabelModified.Text = "Modified symbol"
        Me.LabelModified.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelMyLibrary
        '
        Me.LabelMyLibrary.AutoSize = True
        Me.LabelMyLibrary.Location = New System.Drawing.Point(6, 9)
        Me.LabelMyLibrary.Name = "LabelMyLibrary"
        Me.LabelMyLibrary.Size = New System.Drawing.Size(98, 13)
        Me.LabelMyLibrary.TabIndex = 0
        Me.LabelMyLibrary.Text = "Symbol in my library"
        Me.LabelMyLibrary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CmpLnkLabelDetails)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmpLnkLblDetailsMod)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(571, 264)
        Me.SplitContainer1.SplitterDistance = 283
        Me.SplitContainer1.TabIndex = 4
        Me.SplitContainer1.TabStop = False
        '
        'CmpLnkLabelDetails
        '
        Me.CmpLnkLabelDetails.AutoSize = True
        Me.CmpLnkLabelDetails.Location = New System.Drawing.Point(241, 248)
        Me.CmpLnkLabelDetails.Name = "CmpLnkLabelDetails"
        Me.CmpLnkLabelDetails.Size = New System.Drawing.Size(39, 13)
        Me.CmpLnkLabelDetails.TabIndex = 3
        Me.CmpLnkLabelDetails.TabStop = True
        Me.CmpLnkLabelDetails.Text = "Details"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox2.Location = New System.Drawing.Point(9, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(271, 256)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'CmpLnkLblDetailsMod
        '
        Me.CmpLnkLblDetailsMod.AutoSize = True
        Me.CmpLnkLblDetailsMod.Location = New System.Drawing.Point(233, 248)
        Me.CmpLnkLblDetailsMod.Name = "CmpLnkLblDetailsMod"
        Me.CmpLnkLblDetailsMod.Size = New System.Drawing.Size(39, 13)
        Me.CmpLnkLblDetailsMod.TabIndex = 2
        Me.CmpLnkLblDetailsMod.TabStop = True
        Me.CmpLnkLblDetailsMod.Text = "Details"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(3, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(271, 256)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Compare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(571, 325)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(446, 310)
        Me.Name = "Compare"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Compare Symbols"
        Me.TransparencyKey = System.Drawing.Color.Gray
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LabelMyLibrary As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelModified As System.Windows.Forms.Label
    Friend WithEvents ButtonReplace As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonPrevious As System.Windows.Forms.Button
    Friend WithEvents ButtonNext As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents CmpLnkLabelDetails As System.Windows.Forms.LinkLabel
    Friend WithEvents CmpLnkLblDetailsMod As System.Windows.Forms.LinkLabel
    Friend WithEvents ButtonRemove As System.Windows.Forms.Button

End Class
