<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FAccssories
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CompCheckList = New System.Windows.Forms.CheckedListBox()
        Me.LblAccessoryType = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CombApp = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BtnSelectAllGrid = New System.Windows.Forms.Button()
        Me.Lblmsg = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ModelCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModelFamily = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Manufacturer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccessoryType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewImageColumn()
        Me.PanalAvailableLabel = New System.Windows.Forms.Panel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.LblAvailable = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.labelCount = New System.Windows.Forms.Label()
        Me.lblStaus = New System.Windows.Forms.Label()
        Me.BtnOk = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanalAvailableLabel.SuspendLayout()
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
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.Panel1.Controls.Add(Me.CompCheckList)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblAccessoryType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CombApp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Lblmsg)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PanalAvailableLabel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(909, 527)
        Me.SplitContainer1.SplitterDistance = 210
        Me.SplitContainer1.TabIndex = 0
        '
        'CompCheckList
        '
        Me.CompCheckList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CompCheckList.CheckOnClick = True
        Me.CompCheckList.FormattingEnabled = True
        Me.CompCheckList.Location = New System.Drawing.Point(6, 100)
        Me.CompCheckList.Name = "CompCheckList"
        Me.CompCheckList.Size = New System.Drawing.Size(199, 364)
        Me.CompCheckList.TabIndex = 1
        '
        'LblAccessoryType
        '
        Me.LblAccessoryType.AutoSize = True
        Me.LblAccessoryType.Location = New System.Drawing.Point(3, 81)
        Me.LblAccessoryType.Name = "LblAccessoryType"
        Me.LblAccessoryType.Size = New System.Drawing.Size(81, 13)
        Me.LblAccessoryType.TabIndex = 7
        Me.LblAccessoryType.Text = "Accessory Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Library"
        '
        'CombApp
        '
        Me.CombApp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CombApp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CombApp.FormattingEnabled = True
        Me.CombApp.Location = New System.Drawing.Point(6, 53)
        Me.CombApp.Name = "CombApp"
        Me.CombApp.Size = New System.Drawing.Size(199, 21)
        Me.CombApp.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(208, 30)
        Me.Panel1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Search by"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.BtnSelectAllGrid)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 479)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(208, 46)
        Me.Panel3.TabIndex = 6
        '
        'BtnSelectAllGrid
        '
        Me.BtnSelectAllGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSelectAllGrid.Location = New System.Drawing.Point(130, 10)
        Me.BtnSelectAllGrid.Name = "BtnSelectAllGrid"
        Me.BtnSelectAllGrid.Size = New System.Drawing.Size(75, 25)
        Me.BtnSelectAllGrid.TabIndex = 2
        Me.BtnSelectAllGrid.Text = "Select All"
        Me.BtnSelectAllGrid.UseVisualStyleBackColor = True
        '
        'Lblmsg
        '
        Me.Lblmsg.AutoSize = True
        Me.Lblmsg.BackColor = System.Drawing.Color.White
        Me.Lblmsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblmsg.ForeColor = System.Drawing.Color.Blue
        Me.Lblmsg.Location = New System.Drawing.Point(247, 245)
        Me.Lblmsg.Name = "Lblmsg"
        Me.Lblmsg.Size = New System.Drawing.Size(160, 16)
        Me.Lblmsg.TabIndex = 3
        Me.Lblmsg.Text = "No accessories available"
        Me.Lblmsg.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.ColumnHeadersHeight = 30
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ModelCode, Me.ModelFamily, Me.Description, Me.Manufacturer, Me.AccessoryType, Me.Status})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 30)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(693, 449)
        Me.DataGridView1.TabIndex = 3
        '
        'ModelCode
        '
        Me.ModelCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ModelCode.Name = "ModelCode"
        '
        'ModelFamily
        '
        Me.ModelFamily.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ModelFamily.Name = "ModelFamily"
        '
        'Description
        '
        Me.Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Description.Name = "Description"
        '
        'Manufacturer
        '
        Me.Manufacturer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Manufacturer.Name = "Manufacturer"
        '
        'AccessoryType
        '
        Me.AccessoryType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AccessoryType.Name = "AccessoryType"
        '
        'Status
        '
        Me.Status.Name = "Status"
        Me.Status.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Status.Width = 50
        '
        'PanalAvailableLabel
        '
        Me.PanalAvailableLabel.BackColor = System.Drawing.SystemColors.Control
        Me.PanalAvailableLabel.Controls.Add(Me.ToolStrip1)
        Me.PanalAvailableLabel.Controls.Add(Me.LblAvailable)
        Me.PanalAvailableLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanalAvailableLabel.Location = New System.Drawing.Point(0, 0)
        Me.PanalAvailableLabel.Name = "PanalAvailableLabel"
        Me.PanalAvailableLabel.Size = New System.Drawing.Size(693, 30)
        Me.PanalAvailableLabel.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(622, 2)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(71, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripButton1.Text = "Select All"
        '
        'LblAvailable
        '
        Me.LblAvailable.AutoSize = True
        Me.LblAvailable.ForeColor = System.Drawing.Color.Blue
        Me.LblAvailable.Location = New System.Drawing.Point(2, 9)
        Me.LblAvailable.Name = "LblAvailable"
        Me.LblAvailable.Size = New System.Drawing.Size(111, 13)
        Me.LblAvailable.TabIndex = 0
        Me.LblAvailable.Text = "Available accessories"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.labelCount)
        Me.Panel2.Controls.Add(Me.lblStaus)
        Me.Panel2.Controls.Add(Me.BtnOk)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 479)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(693, 46)
        Me.Panel2.TabIndex = 4
        '
        'labelCount
        '
        Me.labelCount.AutoSize = True
        Me.labelCount.Location = New System.Drawing.Point(132, 16)
        Me.labelCount.Name = "labelCount"
        Me.labelCount.Size = New System.Drawing.Size(37, 13)
        Me.labelCount.TabIndex = 11
        Me.labelCount.Text = "0"
        Me.labelCount.Visible = False
        '
        'lblStaus
        '
        Me.lblStaus.AutoSize = True
        Me.lblStaus.Location = New System.Drawing.Point(3, 16)
        Me.lblStaus.Name = "lblStaus"
        Me.lblStaus.Size = New System.Drawing.Size(123, 13)
        Me.lblStaus.TabIndex = 11
        Me.lblStaus.Text = "Importing accessories ..."
        Me.lblStaus.Visible = False
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Enabled = False
        Me.BtnOk.Location = New System.Drawing.Point(617, 10)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(67, 25)
        Me.BtnOk.TabIndex = 6
        Me.BtnOk.Text = "Import"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'FAccssories
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(911, 529)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FAccssories"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Text = "Import Accessories"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanalAvailableLabel.ResumeLayout(False)
        Me.PanalAvailableLabel.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CompCheckList As System.Windows.Forms.CheckedListBox
    Friend WithEvents LblAccessoryType As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CombApp As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BtnSelectAllGrid As System.Windows.Forms.Button
    Friend WithEvents Lblmsg As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ModelCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModelFamily As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Manufacturer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccessoryType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents PanalAvailableLabel As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents LblAvailable As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents labelCount As System.Windows.Forms.Label
    Friend WithEvents lblStaus As System.Windows.Forms.Label
    Friend WithEvents BtnOk As System.Windows.Forms.Button
End Class
