<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDocuments
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FDocuments))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CompCheckList = New System.Windows.Forms.CheckedListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.BtnSelectAllGrid = New System.Windows.Forms.Button()
        Me.Lblmsg = New System.Windows.Forms.Label()
        Me.DGVCategory = New System.Windows.Forms.DataGridView()
        Me.DocName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RootPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DocsPath = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusCol = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BtnSpecifyURLDoc = New System.Windows.Forms.Button()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.lblStaus = New System.Windows.Forms.Label()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnAddFolder = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.DGVCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 1)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CompCheckList)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel4)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Lblmsg)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DGVCategory)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(896, 487)
        Me.SplitContainer1.SplitterDistance = 210
        Me.SplitContainer1.TabIndex = 0
        '
        'CompCheckList
        '
        Me.CompCheckList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CompCheckList.CheckOnClick = True
        Me.CompCheckList.FormattingEnabled = True
        Me.CompCheckList.Location = New System.Drawing.Point(2, 70)
        Me.CompCheckList.Name = "CompCheckList"
        Me.CompCheckList.Size = New System.Drawing.Size(203, 379)
        Me.CompCheckList.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(2, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Categories"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(208, 36)
        Me.Panel3.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(3, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Search by"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.BtnSelectAllGrid)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 440)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(208, 45)
        Me.Panel4.TabIndex = 4
        '
        'BtnSelectAllGrid
        '
        Me.BtnSelectAllGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSelectAllGrid.Location = New System.Drawing.Point(128, 13)
        Me.BtnSelectAllGrid.Name = "BtnSelectAllGrid"
        Me.BtnSelectAllGrid.Size = New System.Drawing.Size(75, 23)
        Me.BtnSelectAllGrid.TabIndex = 0
        Me.BtnSelectAllGrid.Text = "Select All"
        Me.BtnSelectAllGrid.UseVisualStyleBackColor = True
        '
        'Lblmsg
        '
        Me.Lblmsg.AutoSize = True
        Me.Lblmsg.BackColor = System.Drawing.Color.White
        Me.Lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblmsg.ForeColor = System.Drawing.Color.Blue
        Me.Lblmsg.Location = New System.Drawing.Point(200, 259)
        Me.Lblmsg.Name = "Lblmsg"
        Me.Lblmsg.Size = New System.Drawing.Size(154, 16)
        Me.Lblmsg.TabIndex = 3
        Me.Lblmsg.Text = "No documents available"
        Me.Lblmsg.Visible = False
        '
        'DGVCategory
        '
        Me.DGVCategory.AllowUserToAddRows = False
        Me.DGVCategory.AllowUserToDeleteRows = False
        Me.DGVCategory.AllowUserToOrderColumns = True
        Me.DGVCategory.AllowUserToResizeColumns = False
        Me.DGVCategory.AllowUserToResizeRows = False
        Me.DGVCategory.BackgroundColor = System.Drawing.Color.White
        Me.DGVCategory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGVCategory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGVCategory.ColumnHeadersHeight = 30
        Me.DGVCategory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGVCategory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DocName, Me.RootPath, Me.DocsPath, Me.StatusCol})
        Me.DGVCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVCategory.Location = New System.Drawing.Point(0, 36)
        Me.DGVCategory.Name = "DGVCategory"
        Me.DGVCategory.ReadOnly = True
        Me.DGVCategory.RowHeadersVisible = False
        Me.DGVCategory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGVCategory.Size = New System.Drawing.Size(680, 404)
        Me.DGVCategory.TabIndex = 1
        '
        'DocName
        '
        Me.DocName.HeaderText = "File Name"
        Me.DocName.Name = "DocName"
        Me.DocName.ReadOnly = True
        Me.DocName.Width = 150
        '
        'RootPath
        '
        Me.RootPath.HeaderText = "Root Folder"
        Me.RootPath.Name = "RootPath"
        Me.RootPath.ReadOnly = True
        Me.RootPath.Width = 200
        '
        'DocsPath
        '
        Me.DocsPath.HeaderText = "Sub Folder"
        Me.DocsPath.Name = "DocsPath"
        Me.DocsPath.ReadOnly = True
        Me.DocsPath.Width = 280
        '
        'StatusCol
        '
        Me.StatusCol.HeaderText = "Status"
        Me.StatusCol.Name = "StatusCol"
        Me.StatusCol.ReadOnly = True
        Me.StatusCol.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.StatusCol.Width = 50
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(680, 36)
        Me.Panel1.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(603, 6)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(71, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripButton1.Text = "Select All"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Available documents"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.BtnSpecifyURLDoc)
        Me.Panel2.Controls.Add(Me.LblCount)
        Me.Panel2.Controls.Add(Me.lblStaus)
        Me.Panel2.Controls.Add(Me.BtnOK)
        Me.Panel2.Controls.Add(Me.BtnAddFolder)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 440)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(680, 45)
        Me.Panel2.TabIndex = 4
        '
        'BtnSpecifyURLDoc
        '
        Me.BtnSpecifyURLDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSpecifyURLDoc.Location = New System.Drawing.Point(474, 11)
        Me.BtnSpecifyURLDoc.Name = "BtnSpecifyURLDoc"
        Me.BtnSpecifyURLDoc.Size = New System.Drawing.Size(127, 25)
        Me.BtnSpecifyURLDoc.TabIndex = 2
        Me.BtnSpecifyURLDoc.Text = "Change Path"
        Me.BtnSpecifyURLDoc.UseVisualStyleBackColor = True
        '
        'LblCount
        '
        Me.LblCount.AutoSize = True
        Me.LblCount.Location = New System.Drawing.Point(121, 16)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(37, 13)
        Me.LblCount.TabIndex = 10
        Me.LblCount.Text = "10000"
        Me.LblCount.Visible = False
        '
        'lblStaus
        '
        Me.lblStaus.AutoSize = True
        Me.lblStaus.Location = New System.Drawing.Point(3, 16)
        Me.lblStaus.Name = "lblStaus"
        Me.lblStaus.Size = New System.Drawing.Size(114, 13)
        Me.lblStaus.TabIndex = 10
        Me.lblStaus.Text = "Importing documents .."
        Me.lblStaus.Visible = False
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Location = New System.Drawing.Point(606, 11)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(67, 25)
        Me.BtnOK.TabIndex = 3
        Me.BtnOK.Text = "Import"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnAddFolder
        '
        Me.BtnAddFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAddFolder.Location = New System.Drawing.Point(342, 10)
        Me.BtnAddFolder.Name = "BtnAddFolder"
        Me.BtnAddFolder.Size = New System.Drawing.Size(127, 25)
        Me.BtnAddFolder.TabIndex = 100
        Me.BtnAddFolder.Text = "Specify Root Folder"
        Me.BtnAddFolder.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "Status"
        Me.DataGridViewImageColumn1.Image = Global.HyDrawDataMigration.My.Resources.Resources.Blank
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn1.Width = 50
        '
        'FDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(898, 489)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDocuments"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Text = "Import Documents"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        CType(Me.DGVCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DGVCategory As System.Windows.Forms.DataGridView
    Friend WithEvents Lblmsg As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BtnAddFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblStaus As System.Windows.Forms.Label
    Friend WithEvents LblCount As System.Windows.Forms.Label
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents BtnSpecifyURLDoc As System.Windows.Forms.Button
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtnSelectAllGrid As System.Windows.Forms.Button
    Friend WithEvents CompCheckList As System.Windows.Forms.CheckedListBox
    Friend WithEvents DocName As DataGridViewTextBoxColumn
    Friend WithEvents RootPath As DataGridViewTextBoxColumn
    Friend WithEvents DocsPath As DataGridViewTextBoxColumn
    Friend WithEvents StatusCol As DataGridViewImageColumn
End Class
