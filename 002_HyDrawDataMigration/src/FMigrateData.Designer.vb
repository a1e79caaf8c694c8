<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMigrateData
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMigrateData))
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DontDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TsbSymbols = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbComponents = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbAccessories = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbDocuments = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbCADFiles = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbExternalPort = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsbConnection = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.TsbhomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsbhelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelWhole = New System.Windows.Forms.Panel()
        Me.PanelChildForm = New System.Windows.Forms.Panel()
        Me.BtnBrowseMain = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDestLibrarylbl = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDataPath = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblTsbDestinationDataPath = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblTsbSourceDataPath = New System.Windows.Forms.Label()
        Me.LblTsbSourceLibrary = New System.Windows.Forms.Label()
        Me.LblTsbDestinationLibrary = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        Me.PanelWhole.SuspendLayout()
        Me.PanelChildForm.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.Statuslbl, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 720)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(992, 22)
        Me.StatusStrip1.TabIndex = 16
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(45, 17)
        Me.ToolStripStatusLabel1.Text = "Status :"
        Me.ToolStripStatusLabel1.Visible = False
        '
        'Statuslbl
        '
        Me.Statuslbl.Name = "Statuslbl"
        Me.Statuslbl.Size = New System.Drawing.Size(86, 17)
        Me.Statuslbl.Text = "Data Migration"
        Me.Statuslbl.Visible = False
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(250, 16)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DontDeleteToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(992, 24)
        Me.MenuStrip1.TabIndex = 18
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'DontDeleteToolStripMenuItem
        '
        Me.DontDeleteToolStripMenuItem.Name = "DontDeleteToolStripMenuItem"
        Me.DontDeleteToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.DontDeleteToolStripMenuItem.Text = "Dont Delete"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbSymbols, Me.ToolStripSeparator1, Me.TsbComponents, Me.ToolStripSeparator2, Me.TsbAccessories, Me.ToolStripSeparator3, Me.TsbDocuments, Me.ToolStripSeparator5, Me.TsbCADFiles, Me.ToolStripSeparator4, Me.TsbExternalPort, Me.ToolStripSeparator6, Me.TsbConnection, Me.ToolStripSeparator7})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 38)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 3, 4)
        Me.ToolStrip1.Size = New System.Drawing.Size(992, 55)
        Me.ToolStrip1.TabIndex = 50
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TsbSymbols
        '
        Me.TsbSymbols.AutoSize = False
        Me.TsbSymbols.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbSymbols.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbSymbols.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbSymbols.Name = "TsbSymbols"
        Me.TsbSymbols.Size = New System.Drawing.Size(80, 48)
        Me.TsbSymbols.Tag = "Symbols"
        Me.TsbSymbols.Text = "Symbols"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 51)
        '
        'TsbComponents
        '
        Me.TsbComponents.AutoSize = False
        Me.TsbComponents.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbComponents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbComponents.Image = CType(resources.GetObject("TsbComponents.Image"), System.Drawing.Image)
        Me.TsbComponents.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbComponents.Name = "TsbComponents"
        Me.TsbComponents.Size = New System.Drawing.Size(80, 48)
        Me.TsbComponents.Text = "Components"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 51)
        '
        'TsbAccessories
        '
        Me.TsbAccessories.AutoSize = False
        Me.TsbAccessories.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbAccessories.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbAccessories.Image = CType(resources.GetObject("TsbAccessories.Image"), System.Drawing.Image)
        Me.TsbAccessories.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbAccessories.Name = "TsbAccessories"
        Me.TsbAccessories.Size = New System.Drawing.Size(80, 48)
        Me.TsbAccessories.Text = "Accessories"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 51)
        '
        'TsbDocuments
        '
        Me.TsbDocuments.AutoSize = False
        Me.TsbDocuments.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbDocuments.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbDocuments.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbDocuments.Name = "TsbDocuments"
        Me.TsbDocuments.Size = New System.Drawing.Size(80, 48)
        Me.TsbDocuments.Text = "Documents"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 51)
        '
        'TsbCADFiles
        '
        Me.TsbCADFiles.AutoSize = False
        Me.TsbCADFiles.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbCADFiles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbCADFiles.Image = CType(resources.GetObject("TsbCADFiles.Image"), System.Drawing.Image)
        Me.TsbCADFiles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbCADFiles.Name = "TsbCADFiles"
        Me.TsbCADFiles.Size = New System.Drawing.Size(80, 48)
        Me.TsbCADFiles.Text = "CAD Files"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 51)
        '
        'TsbExternalPort
        '
        Me.TsbExternalPort.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbExternalPort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbExternalPort.Image = CType(resources.GetObject("TsbExternalPort.Image"), System.Drawing.Image)
        Me.TsbExternalPort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbExternalPort.Name = "TsbExternalPort"
        Me.TsbExternalPort.Size = New System.Drawing.Size(83, 48)
        Me.TsbExternalPort.Text = "External Ports"
        Me.TsbExternalPort.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 51)
        Me.ToolStripSeparator6.Visible = False
        '
        'TsbConnection
        '
        Me.TsbConnection.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.TsbConnection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TsbConnection.Image = CType(resources.GetObject("TsbConnection.Image"), System.Drawing.Image)
        Me.TsbConnection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbConnection.Name = "TsbConnection"
        Me.TsbConnection.Size = New System.Drawing.Size(78, 48)
        Me.TsbConnection.Text = "Connections"
        Me.TsbConnection.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 51)
        Me.ToolStripSeparator7.Visible = False
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MenuStrip2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MenuStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbhomeToolStripMenuItem, Me.TsbhelpToolStripMenuItem})
        Me.MenuStrip2.Location = New System.Drawing.Point(924, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(64, 24)
        Me.MenuStrip2.TabIndex = 53
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'TsbhomeToolStripMenuItem
        '
        Me.TsbhomeToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbhomeToolStripMenuItem.Image = CType(resources.GetObject("TsbhomeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TsbhomeToolStripMenuItem.Name = "TsbhomeToolStripMenuItem"
        Me.TsbhomeToolStripMenuItem.Size = New System.Drawing.Size(28, 20)
        Me.TsbhomeToolStripMenuItem.Text = "tsbhome"
        '
        'TsbhelpToolStripMenuItem
        '
        Me.TsbhelpToolStripMenuItem.AutoToolTip = True
        Me.TsbhelpToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbhelpToolStripMenuItem.Image = CType(resources.GetObject("TsbhelpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TsbhelpToolStripMenuItem.Name = "TsbhelpToolStripMenuItem"
        Me.TsbhelpToolStripMenuItem.Size = New System.Drawing.Size(28, 20)
        Me.TsbhelpToolStripMenuItem.Text = "tsbhelp"
        Me.TsbhelpToolStripMenuItem.ToolTipText = "Help" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PanelWhole
        '
        Me.PanelWhole.BackColor = System.Drawing.SystemColors.Window
        Me.PanelWhole.Controls.Add(Me.PanelChildForm)
        Me.PanelWhole.Controls.Add(Me.Panel2)
        Me.PanelWhole.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelWhole.Location = New System.Drawing.Point(0, 0)
        Me.PanelWhole.Name = "PanelWhole"
        Me.PanelWhole.Size = New System.Drawing.Size(992, 720)
        Me.PanelWhole.TabIndex = 15
        '
        'PanelChildForm
        '
        Me.PanelChildForm.AutoSize = True
        Me.PanelChildForm.BackColor = System.Drawing.Color.Snow
        Me.PanelChildForm.Controls.Add(Me.BtnBrowseMain)
        Me.PanelChildForm.Controls.Add(Me.Label3)
        Me.PanelChildForm.Controls.Add(Me.TxtDestLibrarylbl)
        Me.PanelChildForm.Controls.Add(Me.Label2)
        Me.PanelChildForm.Controls.Add(Me.TxtDataPath)
        Me.PanelChildForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelChildForm.Location = New System.Drawing.Point(0, 93)
        Me.PanelChildForm.Name = "PanelChildForm"
        Me.PanelChildForm.Size = New System.Drawing.Size(992, 627)
        Me.PanelChildForm.TabIndex = 54
        '
        'BtnBrowseMain
        '
        Me.BtnBrowseMain.Location = New System.Drawing.Point(739, 136)
        Me.BtnBrowseMain.Name = "BtnBrowseMain"
        Me.BtnBrowseMain.Size = New System.Drawing.Size(75, 25)
        Me.BtnBrowseMain.TabIndex = 58
        Me.BtnBrowseMain.Text = "Browse..."
        Me.BtnBrowseMain.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Snow
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label3.Location = New System.Drawing.Point(71, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 16)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Source Library"
        '
        'TxtDestLibrarylbl
        '
        Me.TxtDestLibrarylbl.BackColor = System.Drawing.SystemColors.Control
        Me.TxtDestLibrarylbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.TxtDestLibrarylbl.Location = New System.Drawing.Point(193, 183)
        Me.TxtDestLibrarylbl.Name = "TxtDestLibrarylbl"
        Me.TxtDestLibrarylbl.Size = New System.Drawing.Size(540, 22)
        Me.TxtDestLibrarylbl.TabIndex = 57
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Snow
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label2.Location = New System.Drawing.Point(71, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 16)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Destination Library "
        '
        'TxtDataPath
        '
        Me.TxtDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.TxtDataPath.Location = New System.Drawing.Point(193, 137)
        Me.TxtDataPath.Name = "TxtDataPath"
        Me.TxtDataPath.Size = New System.Drawing.Size(540, 22)
        Me.TxtDataPath.TabIndex = 56
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ToolStrip1)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(992, 93)
        Me.Panel2.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.MenuStrip2)
        Me.Panel1.Controls.Add(Me.LblTsbDestinationDataPath)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LblTsbSourceDataPath)
        Me.Panel1.Controls.Add(Me.LblTsbSourceLibrary)
        Me.Panel1.Controls.Add(Me.LblTsbDestinationLibrary)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 38)
        Me.Panel1.TabIndex = 54
        '
        'LblTsbDestinationDataPath
        '
        Me.LblTsbDestinationDataPath.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.LblTsbDestinationDataPath.Location = New System.Drawing.Point(541, 11)
        Me.LblTsbDestinationDataPath.Name = "LblTsbDestinationDataPath"
        Me.LblTsbDestinationDataPath.Size = New System.Drawing.Size(354, 14)
        Me.LblTsbDestinationDataPath.TabIndex = 61
        Me.LblTsbDestinationDataPath.Text = "Destination"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label4.Location = New System.Drawing.Point(525, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(10, 13)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = ":"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Label1.Location = New System.Drawing.Point(103, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(10, 13)
        Me.Label1.TabIndex = 62
        Me.Label1.Text = ":"
        '
        'LblTsbSourceDataPath
        '
        Me.LblTsbSourceDataPath.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.LblTsbSourceDataPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTsbSourceDataPath.Location = New System.Drawing.Point(119, 10)
        Me.LblTsbSourceDataPath.Name = "LblTsbSourceDataPath"
        Me.LblTsbSourceDataPath.Size = New System.Drawing.Size(299, 14)
        Me.LblTsbSourceDataPath.TabIndex = 60
        Me.LblTsbSourceDataPath.Text = "Source"
        '
        'LblTsbSourceLibrary
        '
        Me.LblTsbSourceLibrary.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.LblTsbSourceLibrary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTsbSourceLibrary.Location = New System.Drawing.Point(13, 10)
        Me.LblTsbSourceLibrary.Name = "LblTsbSourceLibrary"
        Me.LblTsbSourceLibrary.Size = New System.Drawing.Size(90, 14)
        Me.LblTsbSourceLibrary.TabIndex = 56
        Me.LblTsbSourceLibrary.Text = "Source Library    "
        '
        'LblTsbDestinationLibrary
        '
        Me.LblTsbDestinationLibrary.AutoEllipsis = True
        Me.LblTsbDestinationLibrary.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.LblTsbDestinationLibrary.Location = New System.Drawing.Point(425, 10)
        Me.LblTsbDestinationLibrary.Name = "LblTsbDestinationLibrary"
        Me.LblTsbDestinationLibrary.Size = New System.Drawing.Size(94, 14)
        Me.LblTsbDestinationLibrary.TabIndex = 57
        Me.LblTsbDestinationLibrary.Text = "Destination Library"
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipTitle = "cgvbfcvfd"
        '
        'FMigrateData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(992, 742)
        Me.Controls.Add(Me.PanelWhole)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1008, 781)
        Me.Name = "FMigrateData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HyDraw Import Library"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.PanelWhole.ResumeLayout(False)
        Me.PanelWhole.PerformLayout()
        Me.PanelChildForm.ResumeLayout(False)
        Me.PanelChildForm.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DontDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents PanelWhole As System.Windows.Forms.Panel
    Friend WithEvents PanelChildForm As System.Windows.Forms.Panel
    Friend WithEvents BtnBrowseMain As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDestLibrarylbl As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDataPath As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents TsbhomeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsbhelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbSymbols As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbComponents As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbAccessories As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbDocuments As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsbCADFiles As System.Windows.Forms.ToolStripButton
    Friend WithEvents LblTsbSourceLibrary As System.Windows.Forms.Label
    Friend WithEvents LblTsbDestinationDataPath As System.Windows.Forms.Label
    Friend WithEvents LblTsbSourceDataPath As System.Windows.Forms.Label
    Friend WithEvents LblTsbDestinationLibrary As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Public WithEvents Statuslbl As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TsbExternalPort As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents TsbConnection As ToolStripButton
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents Panel2 As Panel
End Class
