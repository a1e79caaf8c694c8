Partial Class UpdateLibrary
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateLibrary))
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComLibrary = New System.Windows.Forms.ComboBox()
        Me.BtnWholeLib = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.PanelUpdates = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabAdd = New System.Windows.Forms.TabPage()
        Me.PanelNoNewSymbol = New System.Windows.Forms.Panel()
        Me.LblNoNewSymbols = New System.Windows.Forms.Label()
        Me.TVAdd = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabMod = New System.Windows.Forms.TabPage()
        Me.PanelNoModifySymbol = New System.Windows.Forms.Panel()
        Me.LblNoModifySymbols = New System.Windows.Forms.Label()
        Me.TVModify = New System.Windows.Forms.TreeView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblSymbol = New System.Windows.Forms.Label()
        Me.Statuslbl = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ChkExclude = New System.Windows.Forms.CheckBox()
        Me.lblLasteUpdated = New System.Windows.Forms.Label()
        Me.butCheckUpdates = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LstViewImages = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.butSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnUpSelectedSymbols = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CompareButton = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateSymbolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetailsOfSelectedSymbol = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompareSelectedItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuPanel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImportAndAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.PanelUpdates.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabAdd.SuspendLayout()
        Me.PanelNoNewSymbol.SuspendLayout()
        Me.TabMod.SuspendLayout()
        Me.PanelNoModifySymbol.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuSelect.SuspendLayout()
        Me.ContextMenuPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Library"
        '
        'ComLibrary
        '
        Me.ComLibrary.AccessibleName = ""
        Me.ComLibrary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComLibrary.FormattingEnabled = True
        Me.ComLibrary.Location = New System.Drawing.Point(47, 6)
        Me.ComLibrary.Name = "ComLibrary"
        Me.ComLibrary.Size = New System.Drawing.Size(125, 21)
        Me.ComLibrary.TabIndex = 1
        '
        'BtnWholeLib
        '
        Me.BtnWholeLib.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnWholeLib.Location = New System.Drawing.Point(259, 8)
        Me.BtnWholeLib.Name = "BtnWholeLib"
        Me.BtnWholeLib.Size = New System.Drawing.Size(128, 25)
        Me.BtnWholeLib.TabIndex = 1
        Me.BtnWholeLib.Text = "Update All Symbols"
        Me.BtnWholeLib.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.PanelUpdates)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        Me.SplitContainer1.Panel1MinSize = 392
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.LstViewImages)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(969, 611)
        Me.SplitContainer1.SplitterDistance = 392
        Me.SplitContainer1.TabIndex = 5
        '
        'PanelUpdates
        '
        Me.PanelUpdates.Controls.Add(Me.TabControl1)
        Me.PanelUpdates.Controls.Add(Me.Panel1)
        Me.PanelUpdates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelUpdates.Enabled = False
        Me.PanelUpdates.Location = New System.Drawing.Point(0, 82)
        Me.PanelUpdates.Name = "PanelUpdates"
        Me.PanelUpdates.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.PanelUpdates.Size = New System.Drawing.Size(390, 527)
        Me.PanelUpdates.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabAdd)
        Me.TabControl1.Controls.Add(Me.TabMod)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(25, 4)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(390, 479)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 6
        '
        'TabAdd
        '
        Me.TabAdd.Controls.Add(Me.PanelNoNewSymbol)
        Me.TabAdd.Controls.Add(Me.TVAdd)
        Me.TabAdd.Location = New System.Drawing.Point(4, 24)
        Me.TabAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.TabAdd.Name = "TabAdd"
        Me.TabAdd.Size = New System.Drawing.Size(382, 451)
        Me.TabAdd.TabIndex = 1
        Me.TabAdd.Text = "New Symbols"
        Me.TabAdd.UseVisualStyleBackColor = True
        '
        'PanelNoNewSymbol
        '
        Me.PanelNoNewSymbol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNoNewSymbol.Controls.Add(Me.LblNoNewSymbols)
        Me.PanelNoNewSymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNoNewSymbol.Location = New System.Drawing.Point(0, 0)
        Me.PanelNoNewSymbol.Name = "PanelNoNewSymbol"
        Me.PanelNoNewSymbol.Size = New System.Drawing.Size(382, 451)
        Me.PanelNoNewSymbol.TabIndex = 2
        '
        'LblNoNewSymbols
        '
        Me.LblNoNewSymbols.AutoSize = True
        Me.LblNoNewSymbols.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LblNoNewSymbols.ForeColor = System.Drawing.Color.Blue
        Me.LblNoNewSymbols.Location = New System.Drawing.Point(88, 145)
        Me.LblNoNewSymbols.Name = "LblNoNewSymbols"
        Me.LblNoNewSymbols.Size = New System.Drawing.Size(170, 17)
        Me.LblNoNewSymbols.TabIndex = 1
        Me.LblNoNewSymbols.Text = "No new symbols available"
        '
        'TVAdd
        '
        Me.TVAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVAdd.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.TVAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TVAdd.FullRowSelect = True
        Me.TVAdd.HideSelection = False
        Me.TVAdd.ImageIndex = 2
        Me.TVAdd.ImageList = Me.ImageList1
        Me.TVAdd.Indent = 16
        Me.TVAdd.ItemHeight = 19
        Me.TVAdd.Location = New System.Drawing.Point(0, 0)
        Me.TVAdd.Name = "TVAdd"
        Me.TVAdd.SelectedImageIndex = 2
        Me.TVAdd.Size = New System.Drawing.Size(382, 451)
        Me.TVAdd.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Folder.gif")
        Me.ImageList1.Images.SetKeyName(1, "openfolder.gif")
        Me.ImageList1.Images.SetKeyName(2, "Image.png")
        '
        'TabMod
        '
        Me.TabMod.Controls.Add(Me.PanelNoModifySymbol)
        Me.TabMod.Controls.Add(Me.TVModify)
        Me.TabMod.Location = New System.Drawing.Point(4, 24)
        Me.TabMod.Margin = New System.Windows.Forms.Padding(0)
        Me.TabMod.Name = "TabMod"
        Me.TabMod.Size = New System.Drawing.Size(382, 453)
        Me.TabMod.TabIndex = 0
        Me.TabMod.Text = "Modified Symbols"
        Me.TabMod.UseVisualStyleBackColor = True
        '
        'PanelNoModifySymbol
        '
        Me.PanelNoModifySymbol.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelNoModifySymbol.Controls.Add(Me.LblNoModifySymbols)
        Me.PanelNoModifySymbol.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNoModifySymbol.Location = New System.Drawing.Point(0, 0)
        Me.PanelNoModifySymbol.Name = "PanelNoModifySymbol"
        Me.PanelNoModifySymbol.Size = New System.Drawing.Size(382, 453)
        Me.PanelNoModifySymbol.TabIndex = 1
        '
        'LblNoModifySymbols
        '
        Me.LblNoModifySymbols.AutoSize = True
        Me.LblNoModifySymbols.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LblNoModifySymbols.ForeColor = System.Drawing.Color.Blue
        Me.LblNoModifySymbols.Location = New System.Drawing.Point(80, 145)
        Me.LblNoModifySymbols.Name = "LblNoModifySymbols"
        Me.LblNoModifySymbols.Size = New System.Drawing.Size(198, 17)
        Me.LblNoModifySymbols.TabIndex = 2
        Me.LblNoModifySymbols.Text = "No modified symbols available"
        '
        'TVModify
        '
        Me.TVModify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVModify.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.TVModify.HideSelection = False
        Me.TVModify.ImageIndex = 2
        Me.TVModify.ImageList = Me.ImageList1
        Me.TVModify.Indent = 16
        Me.TVModify.ItemHeight = 19
        Me.TVModify.Location = New System.Drawing.Point(0, 0)
        Me.TVModify.Margin = New System.Windows.Forms.Padding(0)
        Me.TVModify.Name = "TVModify"
        Me.TVModify.SelectedImageIndex = 2
        Me.TVModify.Size = New System.Drawing.Size(382, 453)
        Me.TVModify.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LblSymbol)
        Me.Panel1.Controls.Add(Me.Statuslbl)
        Me.Panel1.Controls.Add(Me.BtnWholeLib)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 483)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(390, 44)
        Me.Panel1.TabIndex = 1
        '
        'LblSymbol
        '
        Me.LblSymbol.AutoSize = True
        Me.LblSymbol.Location = New System.Drawing.Point(6, 21)
        Me.LblSymbol.Name = "LblSymbol"
        Me.LblSymbol.Size = New System.Drawing.Size(68, 13)
        Me.LblSymbol.TabIndex = 2
        Me.LblSymbol.Text = "Total Symbol"
        Me.LblSymbol.Visible = False
        '
        'Statuslbl
        '
        Me.Statuslbl.AutoSize = True
        Me.Statuslbl.Location = New System.Drawing.Point(6, 3)
        Me.Statuslbl.Name = "Statuslbl"
        Me.Statuslbl.Size = New System.Drawing.Size(37, 13)
        Me.Statuslbl.TabIndex = 2
        Me.Statuslbl.Text = "Status"
        Me.Statuslbl.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ChkExclude)
        Me.Panel3.Controls.Add(Me.lblLasteUpdated)
        Me.Panel3.Controls.Add(Me.butCheckUpdates)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.ComLibrary)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(390, 82)
        Me.Panel3.TabIndex = 1
        '
        'ChkExclude
        '
        Me.ChkExclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkExclude.AutoSize = True
        Me.ChkExclude.Location = New System.Drawing.Point(230, 6)
        Me.ChkExclude.Name = "ChkExclude"
        Me.ChkExclude.Size = New System.Drawing.Size(155, 17)
        Me.ChkExclude.TabIndex = 20
        Me.ChkExclude.Text = "Exclude Symbols I Modified"
        Me.ChkExclude.UseVisualStyleBackColor = True
        Me.ChkExclude.Visible = False
        '
        'lblLasteUpdated
        '
        Me.lblLasteUpdated.AutoSize = True
        Me.lblLasteUpdated.ForeColor = System.Drawing.Color.Blue
        Me.lblLasteUpdated.Location = New System.Drawing.Point(3, 36)
        Me.lblLasteUpdated.Name = "lblLasteUpdated"
        Me.lblLasteUpdated.Size = New System.Drawing.Size(72, 13)
        Me.lblLasteUpdated.TabIndex = 19
        Me.lblLasteUpdated.Text = "Last updated:"
        Me.lblLasteUpdated.Visible = False
        '
        'butCheckUpdates
        '
        Me.butCheckUpdates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCheckUpdates.Location = New System.Drawing.Point(232, 50)
        Me.butCheckUpdates.Name = "butCheckUpdates"
        Me.butCheckUpdates.Size = New System.Drawing.Size(150, 25)
        Me.butCheckUpdates.TabIndex = 17
        Me.butCheckUpdates.Text = "Check for Updates"
        Me.butCheckUpdates.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 81)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(390, 1)
        Me.Panel4.TabIndex = 16
        '
        'LstViewImages
        '
        Me.LstViewImages.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LstViewImages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LstViewImages.Cursor = System.Windows.Forms.Cursors.Default
        Me.LstViewImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstViewImages.HideSelection = False
        Me.LstViewImages.Location = New System.Drawing.Point(0, 30)
        Me.LstViewImages.Name = "LstViewImages"
        Me.LstViewImages.OwnerDraw = True
        Me.LstViewImages.ShowGroups = False
        Me.LstViewImages.ShowItemToolTips = True
        Me.LstViewImages.Size = New System.Drawing.Size(571, 579)
        Me.LstViewImages.TabIndex = 2
        Me.LstViewImages.UseCompatibleStateImageBehavior = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.ToolStrip1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(571, 30)
        Me.Panel2.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 29)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(571, 1)
        Me.Panel6.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Available Symbols"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butSelectAll, Me.ToolStripSeparator1, Me.BtnUpSelectedSymbols, Me.ToolStripSeparator2, Me.CompareButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(302, 3)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(271, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'butSelectAll
        '
        Me.butSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butSelectAll.Enabled = False
        Me.butSelectAll.Image = CType(resources.GetObject("butSelectAll.Image"), System.Drawing.Image)
        Me.butSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.butSelectAll.Name = "butSelectAll"
        Me.butSelectAll.Size = New System.Drawing.Size(59, 22)
        Me.butSelectAll.Text = "Select All"
        Me.butSelectAll.ToolTipText = "Select All"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtnUpSelectedSymbols
        '
        Me.BtnUpSelectedSymbols.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtnUpSelectedSymbols.Enabled = False
        Me.BtnUpSelectedSymbols.Image = CType(resources.GetObject("BtnUpSelectedSymbols.Image"), System.Drawing.Image)
        Me.BtnUpSelectedSymbols.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnUpSelectedSymbols.Name = "BtnUpSelectedSymbols"
        Me.BtnUpSelectedSymbols.Size = New System.Drawing.Size(128, 22)
        Me.BtnUpSelectedSymbols.Text = "Add Selected Symbols"
        Me.BtnUpSelectedSymbols.ToolTipText = "Add All Selected Symbols"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'CompareButton
        '
        Me.CompareButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CompareButton.Enabled = False
        Me.CompareButton.Image = CType(resources.GetObject("CompareButton.Image"), System.Drawing.Image)
        Me.CompareButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CompareButton.Name = "CompareButton"
        Me.CompareButton.Size = New System.Drawing.Size(60, 22)
        Me.CompareButton.Text = "Compare"
        Me.CompareButton.ToolTipText = "Select Symbol to Compare with Library Symbol"
        '
        'ContextMenuSelect
        '
        Me.ContextMenuSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.UpdateSymbolsToolStripMenuItem, Me.DetailsOfSelectedSymbol, Me.CompareSelectedItem})
        Me.ContextMenuSelect.Name = "ContextMenuSelect"
        Me.ContextMenuSelect.Size = New System.Drawing.Size(140, 92)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'UpdateSymbolsToolStripMenuItem
        '
        Me.UpdateSymbolsToolStripMenuItem.Enabled = False
        Me.UpdateSymbolsToolStripMenuItem.Name = "UpdateSymbolsToolStripMenuItem"
        Me.UpdateSymbolsToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.UpdateSymbolsToolStripMenuItem.Text = "Add Symbol"
        '
        'DetailsOfSelectedSymbol
        '
        Me.DetailsOfSelectedSymbol.Name = "DetailsOfSelectedSymbol"
        Me.DetailsOfSelectedSymbol.Size = New System.Drawing.Size(139, 22)
        Me.DetailsOfSelectedSymbol.Text = "Details"
        '
        'CompareSelectedItem
        '
        Me.CompareSelectedItem.Name = "CompareSelectedItem"
        Me.CompareSelectedItem.Size = New System.Drawing.Size(139, 22)
        Me.CompareSelectedItem.Text = "Compare"
        '
        'ContextMenuPanel
        '
        Me.ContextMenuPanel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportAndAddFolder})
        Me.ContextMenuPanel.Name = "ContextMenuPanel"
        Me.ContextMenuPanel.Size = New System.Drawing.Size(147, 26)
        '
        'ImportAndAddFolder
        '
        Me.ImportAndAddFolder.Name = "ImportAndAddFolder"
        Me.ImportAndAddFolder.Size = New System.Drawing.Size(146, 22)
        Me.ImportAndAddFolder.Text = "Import Folder"
        '
        'UpdateLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(969, 611)
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(985, 650)
        Me.Name = "UpdateLibrary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import Symbol Library"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.PanelUpdates.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabAdd.ResumeLayout(False)
        Me.PanelNoNewSymbol.ResumeLayout(False)
        Me.PanelNoNewSymbol.PerformLayout()
        Me.TabMod.ResumeLayout(False)
        Me.PanelNoModifySymbol.ResumeLayout(False)
        Me.PanelNoModifySymbol.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuSelect.ResumeLayout(False)
        Me.ContextMenuPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComLibrary As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnWholeLib As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateSymbolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LstViewImages As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
End Class
