Partial Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Panel2Bottom = New System.Windows.Forms.Panel()
        BtnPanelSelectColumnNext = New System.Windows.Forms.Button()
        BtnPanelSelectColumnCancel = New System.Windows.Forms.Button()
        BtnPanelSelectColumnBack = New System.Windows.Forms.Button()
        BtnSelection = New System.Windows.Forms.Button()
        ChkMyDataHasHeader = New System.Windows.Forms.CheckBox()
        ChkListBoxSelectColumn = New System.Windows.Forms.CheckedListBox()
        FileDialog = New System.Windows.Forms.OpenFileDialog()
        Splitter1 = New System.Windows.Forms.Splitter()
        SplitContainerUp = New System.Windows.Forms.SplitContainer()
        rbtnPartNumber = New System.Windows.Forms.RadioButton()
        rbtnModelCode = New System.Windows.Forms.RadioButton()
        Panel3 = New System.Windows.Forms.Panel()
        ProgressBar2 = New System.Windows.Forms.ProgressBar()
        BtnPanelFileNext = New System.Windows.Forms.Button()
        BtnPanelFileCancel = New System.Windows.Forms.Button()
        GroupLine5 = New HyDrawControls.GroupLine()
        LblFile = New System.Windows.Forms.Label()
        GroupLine3 = New HyDrawControls.GroupLine()
        BtnBrowse = New System.Windows.Forms.Button()
        chkAddNewModels = New System.Windows.Forms.CheckBox()
        TxtFilePath = New System.Windows.Forms.TextBox()
        chkUpdateExistingModels = New System.Windows.Forms.CheckBox()
        Label1 = New System.Windows.Forms.Label()
        RichTextBoxNote = New System.Windows.Forms.RichTextBox()
        CmbSheets = New System.Windows.Forms.ComboBox()
        LabelApp = New System.Windows.Forms.Label()
        cmbApplication = New System.Windows.Forms.ComboBox()
        PanelSelectColumnTop = New System.Windows.Forms.Panel()
        GroupLine4 = New HyDrawControls.GroupLine()
        SplitContainerParent = New System.Windows.Forms.SplitContainer()
        SplitContainerDown = New System.Windows.Forms.SplitContainer()
        PanelMapPropertiesTop = New System.Windows.Forms.Panel()
        RichTextBoxCompMsgBox = New System.Windows.Forms.RichTextBox()
        BtnAssignPropr = New System.Windows.Forms.Button()
        GroupLine1 = New HyDrawControls.GroupLine()
        ChkDataContainsCompType = New System.Windows.Forms.CheckBox()
        DataGridViewMapProp = New System.Windows.Forms.DataGridView()
        ExcelColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        HyDrawColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LblCompColumn = New System.Windows.Forms.Label()
        BtnComp = New System.Windows.Forms.Button()
        TxtCompType = New System.Windows.Forms.TextBox()
        Panel1 = New System.Windows.Forms.Panel()
        Panel4 = New System.Windows.Forms.Panel()
        ProgressBar1 = New System.Windows.Forms.ProgressBar()
        BtnAssignPropNext = New System.Windows.Forms.Button()
        BtnAssignPropCancel = New System.Windows.Forms.Button()
        BtnAssignPropBack1 = New System.Windows.Forms.Button()
        BtnAssignPropBack = New System.Windows.Forms.Button()
        Button3 = New System.Windows.Forms.Button()
        PanelAvailableModelDataTop = New System.Windows.Forms.Panel()
        dgvModelList = New System.Windows.Forms.DataGridView()
        PanelAssCompType = New System.Windows.Forms.Panel()
        BtnAssignCompType = New System.Windows.Forms.Button()
        ChkRemoveImportedItems = New System.Windows.Forms.CheckBox()
        GroupLine2 = New HyDrawControls.GroupLine()
        Panel2 = New System.Windows.Forms.Panel()
        ProgressBarImport = New System.Windows.Forms.ProgressBar()
        BtnErrorLog = New System.Windows.Forms.Button()
        BtnImport = New System.Windows.Forms.Button()
        BtnImportCancel = New System.Windows.Forms.Button()
        BtnImportBack = New System.Windows.Forms.Button()
        BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Panel2Bottom.SuspendLayout()
        CType(SplitContainerUp, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitContainerUp.Panel1.SuspendLayout()
        SplitContainerUp.Panel2.SuspendLayout()
        SplitContainerUp.SuspendLayout()
        Panel3.SuspendLayout()
        PanelSelectColumnTop.SuspendLayout()
        CType(SplitContainerParent, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitContainerParent.Panel1.SuspendLayout()
        SplitContainerParent.Panel2.SuspendLayout()
        SplitContainerParent.SuspendLayout()
        CType(SplitContainerDown, System.ComponentModel.ISupportInitialize).BeginInit()
        SplitContainerDown.Panel1.SuspendLayout()
        SplitContainerDown.Panel2.SuspendLayout()
        SplitContainerDown.SuspendLayout()
        PanelMapPropertiesTop.SuspendLayout()
        CType(DataGridViewMapProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        Panel4.SuspendLayout()
        PanelAvailableModelDataTop.SuspendLayout()
        CType(dgvModelList, System.ComponentModel.ISupportInitialize).BeginInit()
        PanelAssCompType.SuspendLayout()
        Panel2.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel2Bottom
        ' 
        Panel2Bottom.Controls.Add(BtnPanelSelectColumnNext)
        Panel2Bottom.Controls.Add(BtnPanelSelectColumnCancel)
        Panel2Bottom.Controls.Add(BtnPanelSelectColumnBack)
        Panel2Bottom.Controls.Add(BtnSelection)
        Panel2Bottom.Dock = DockStyle.Bottom
        Panel2Bottom.Location = New Point(6, 278)
        Panel2Bottom.Name = "Panel2Bottom"
        Panel2Bottom.Size = New Size(548, 38)
        Panel2Bottom.TabIndex = 7
        ' 
        ' BtnPanelSelectColumnNext
        ' 
        BtnPanelSelectColumnNext.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnPanelSelectColumnNext.Location = New Point(386, 6)
        BtnPanelSelectColumnNext.Name = "BtnPanelSelectColumnNext"
        BtnPanelSelectColumnNext.Size = New Size(75, 25)
        BtnPanelSelectColumnNext.TabIndex = 1
        BtnPanelSelectColumnNext.Text = "Next"
        BtnPanelSelectColumnNext.UseVisualStyleBackColor = True
        ' 
        ' BtnPanelSelectColumnCancel
        ' 
        BtnPanelSelectColumnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnPanelSelectColumnCancel.Location = New Point(467, 6)
        BtnPanelSelectColumnCancel.Name = "BtnPanelSelectColumnCancel"
        BtnPanelSelectColumnCancel.Size = New Size(75, 25)
        BtnPanelSelectColumnCancel.TabIndex = 2
        BtnPanelSelectColumnCancel.Text = "Cancel"
        BtnPanelSelectColumnCancel.UseVisualStyleBackColor = True
        ' 
        ' BtnPanelSelectColumnBack
        ' 
        BtnPanelSelectColumnBack.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnPanelSelectColumnBack.Location = New Point(305, 6)
        BtnPanelSelectColumnBack.Name = "BtnPanelSelectColumnBack"
        BtnPanelSelectColumnBack.Size = New Size(75, 25)
        BtnPanelSelectColumnBack.TabIndex = 5
        BtnPanelSelectColumnBack.Text = "Back"
        BtnPanelSelectColumnBack.UseVisualStyleBackColor = True
        ' 
        ' BtnSelection
        ' 
        BtnSelection.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnSelection.Location = New Point(6, 6)
        BtnSelection.Name = "BtnSelection"
        BtnSelection.Size = New Size(90, 25)
        BtnSelection.TabIndex = 4
        BtnSelection.Text = "Select All"
        BtnSelection.UseVisualStyleBackColor = True
        ' 
        ' ChkMyDataHasHeader
        ' 
        ChkMyDataHasHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ChkMyDataHasHeader.AutoSize = True
        ChkMyDataHasHeader.Location = New Point(6, 23)
        ChkMyDataHasHeader.Name = "ChkMyDataHasHeader"
        ChkMyDataHasHeader.Size = New Size(125, 17)
        ChkMyDataHasHeader.TabIndex = 5
        ChkMyDataHasHeader.Text = "My data has headers"
        ChkMyDataHasHeader.UseVisualStyleBackColor = True
        ' 
        ' ChkListBoxSelectColumn
        ' 
        ChkListBoxSelectColumn.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ChkListBoxSelectColumn.CheckOnClick = True
        ChkListBoxSelectColumn.ColumnWidth = 150
        ChkListBoxSelectColumn.FormattingEnabled = True
        ChkListBoxSelectColumn.Items.AddRange(New Object() {"Column A", "Column B"})
        ChkListBoxSelectColumn.Location = New Point(4, 45)
        ChkListBoxSelectColumn.MultiColumn = True
        ChkListBoxSelectColumn.Name = "ChkListBoxSelectColumn"
        ChkListBoxSelectColumn.Size = New Size(538, 229)
        ChkListBoxSelectColumn.TabIndex = 0
        ' 
        ' FileDialog
        ' 
        FileDialog.FileName = "OpenFileDialog1"
        ' 
        ' Splitter1
        ' 
        Splitter1.Location = New Point(0, 0)
        Splitter1.Name = "Splitter1"
        Splitter1.Size = New Size(3, 597)
        Splitter1.TabIndex = 4
        Splitter1.TabStop = False
        ' 
        ' SplitContainerUp
        ' 
        SplitContainerUp.Dock = DockStyle.Fill
        SplitContainerUp.Location = New Point(0, 0)
        SplitContainerUp.Name = "SplitContainerUp"
        ' 
        ' SplitContainerUp.Panel1
        ' 
        SplitContainerUp.Panel1.Controls.Add(rbtnPartNumber)
        SplitContainerUp.Panel1.Controls.Add(rbtnModelCode)
        SplitContainerUp.Panel1.Controls.Add(Panel3)
        SplitContainerUp.Panel1.Controls.Add(GroupLine5)
        SplitContainerUp.Panel1.Controls.Add(LblFile)
        SplitContainerUp.Panel1.Controls.Add(GroupLine3)
        SplitContainerUp.Panel1.Controls.Add(BtnBrowse)
        SplitContainerUp.Panel1.Controls.Add(chkAddNewModels)
        SplitContainerUp.Panel1.Controls.Add(TxtFilePath)
        SplitContainerUp.Panel1.Controls.Add(chkUpdateExistingModels)
        SplitContainerUp.Panel1.Controls.Add(Label1)
        SplitContainerUp.Panel1.Controls.Add(RichTextBoxNote)
        SplitContainerUp.Panel1.Controls.Add(CmbSheets)
        SplitContainerUp.Panel1.Controls.Add(LabelApp)
        SplitContainerUp.Panel1.Controls.Add(cmbApplication)
        SplitContainerUp.Panel1.Padding = New Padding(6)
        ' 
        ' SplitContainerUp.Panel2
        ' 
        SplitContainerUp.Panel2.Controls.Add(PanelSelectColumnTop)
        SplitContainerUp.Panel2.Controls.Add(Panel2Bottom)
        SplitContainerUp.Panel2.Padding = New Padding(6)
        SplitContainerUp.Size = New Size(1158, 322)
        SplitContainerUp.SplitterDistance = 594
        SplitContainerUp.TabIndex = 5
        ' 
        ' rbtnPartNumber
        ' 
        rbtnPartNumber.AutoSize = True
        rbtnPartNumber.Location = New Point(27, 256)
        rbtnPartNumber.Name = "rbtnPartNumber"
        rbtnPartNumber.Size = New Size(84, 17)
        rbtnPartNumber.TabIndex = 15
        rbtnPartNumber.Text = "Part Number"
        rbtnPartNumber.UseVisualStyleBackColor = True
        ' 
        ' rbtnModelCode
        ' 
        rbtnModelCode.AutoSize = True
        rbtnModelCode.Checked = True
        rbtnModelCode.Location = New Point(27, 229)
        rbtnModelCode.Name = "rbtnModelCode"
        rbtnModelCode.Size = New Size(82, 17)
        rbtnModelCode.TabIndex = 15
        rbtnModelCode.TabStop = True
        rbtnModelCode.Text = "Model Code"
        rbtnModelCode.UseVisualStyleBackColor = True
        ' 
        ' Panel3
        ' 
        Panel3.Controls.Add(ProgressBar2)
        Panel3.Controls.Add(BtnPanelFileNext)
        Panel3.Controls.Add(BtnPanelFileCancel)
        Panel3.Dock = DockStyle.Bottom
        Panel3.Location = New Point(6, 278)
        Panel3.Name = "Panel3"
        Panel3.Size = New Size(582, 38)
        Panel3.TabIndex = 10
        ' 
        ' ProgressBar2
        ' 
        ProgressBar2.Location = New Point(11, 8)
        ProgressBar2.Name = "ProgressBar2"
        ProgressBar2.Size = New Size(381, 23)
        ProgressBar2.TabIndex = 3
        ProgressBar2.Visible = False
        ' 
        ' BtnPanelFileNext
        ' 
        BtnPanelFileNext.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnPanelFileNext.Location = New Point(422, 8)
        BtnPanelFileNext.Name = "BtnPanelFileNext"
        BtnPanelFileNext.Size = New Size(75, 25)
        BtnPanelFileNext.TabIndex = 1
        BtnPanelFileNext.Text = "Next"
        BtnPanelFileNext.UseVisualStyleBackColor = True
        ' 
        ' BtnPanelFileCancel
        ' 
        BtnPanelFileCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnPanelFileCancel.Location = New Point(500, 8)
        BtnPanelFileCancel.Name = "BtnPanelFileCancel"
        BtnPanelFileCancel.Size = New Size(75, 25)
        BtnPanelFileCancel.TabIndex = 2
        BtnPanelFileCancel.Text = "Cancel"
        BtnPanelFileCancel.UseVisualStyleBackColor = True
        ' 
        ' GroupLine5
        ' 
        GroupLine5.Caption = "Find existing models using"
        GroupLine5.LineColor = Color.DarkGray
        GroupLine5.Location = New Point(14, 204)
        GroupLine5.Margin = New Padding(0)
        GroupLine5.Name = "GroupLine5"
        GroupLine5.Size = New Size(217, 19)
        GroupLine5.TabIndex = 14
        GroupLine5.TextColor = SystemColors.ActiveCaption
        ' 
        ' LblFile
        ' 
        LblFile.AutoSize = True
        LblFile.Location = New Point(8, 12)
        LblFile.Name = "LblFile"
        LblFile.Size = New Size(96, 13)
        LblFile.TabIndex = 0
        LblFile.Text = "Select file to import"
        ' 
        ' GroupLine3
        ' 
        GroupLine3.Caption = "Import options"
        GroupLine3.LineColor = Color.DarkGray
        GroupLine3.Location = New Point(11, 117)
        GroupLine3.Margin = New Padding(0)
        GroupLine3.Name = "GroupLine3"
        GroupLine3.Size = New Size(230, 19)
        GroupLine3.TabIndex = 14
        GroupLine3.TextColor = SystemColors.ActiveCaption
        ' 
        ' BtnBrowse
        ' 
        BtnBrowse.Location = New Point(510, 29)
        BtnBrowse.Name = "BtnBrowse"
        BtnBrowse.Size = New Size(75, 25)
        BtnBrowse.TabIndex = 2
        BtnBrowse.Text = "Browse ..."
        BtnBrowse.UseVisualStyleBackColor = True
        ' 
        ' chkAddNewModels
        ' 
        chkAddNewModels.AutoSize = True
        chkAddNewModels.Location = New Point(24, 141)
        chkAddNewModels.Name = "chkAddNewModels"
        chkAddNewModels.Size = New Size(104, 17)
        chkAddNewModels.TabIndex = 3
        chkAddNewModels.Text = "Add new models"
        chkAddNewModels.UseVisualStyleBackColor = True
        ' 
        ' TxtFilePath
        ' 
        TxtFilePath.Location = New Point(9, 32)
        TxtFilePath.Name = "TxtFilePath"
        TxtFilePath.ReadOnly = True
        TxtFilePath.Size = New Size(495, 20)
        TxtFilePath.TabIndex = 1
        ' 
        ' chkUpdateExistingModels
        ' 
        chkUpdateExistingModels.AutoSize = True
        chkUpdateExistingModels.Location = New Point(24, 169)
        chkUpdateExistingModels.Name = "chkUpdateExistingModels"
        chkUpdateExistingModels.Size = New Size(135, 17)
        chkUpdateExistingModels.TabIndex = 3
        chkUpdateExistingModels.Text = "Update existing models"
        chkUpdateExistingModels.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(8, 61)
        Label1.Name = "Label1"
        Label1.Size = New Size(109, 13)
        Label1.TabIndex = 4
        Label1.Text = "Select sheet to import"
        ' 
        ' RichTextBoxNote
        ' 
        RichTextBoxNote.BackColor = SystemColors.Control
        RichTextBoxNote.BorderStyle = BorderStyle.None
        RichTextBoxNote.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RichTextBoxNote.ForeColor = SystemColors.WindowText
        RichTextBoxNote.Location = New Point(270, 143)
        RichTextBoxNote.Name = "RichTextBoxNote"
        RichTextBoxNote.ReadOnly = True
        RichTextBoxNote.Size = New Size(309, 51)
        RichTextBoxNote.TabIndex = 1
        RichTextBoxNote.Text = "Import new model data only."
        ' 
        ' CmbSheets
        ' 
        CmbSheets.DropDownStyle = ComboBoxStyle.DropDownList
        CmbSheets.FormattingEnabled = True
        CmbSheets.Location = New Point(11, 77)
        CmbSheets.Name = "CmbSheets"
        CmbSheets.Size = New Size(230, 21)
        CmbSheets.TabIndex = 5
        ' 
        ' LabelApp
        ' 
        LabelApp.AutoSize = True
        LabelApp.Location = New Point(267, 61)
        LabelApp.Name = "LabelApp"
        LabelApp.Size = New Size(59, 13)
        LabelApp.TabIndex = 9
        LabelApp.Text = "Application"
        LabelApp.Visible = False
        ' 
        ' cmbApplication
        ' 
        cmbApplication.DropDownStyle = ComboBoxStyle.DropDownList
        cmbApplication.FormattingEnabled = True
        cmbApplication.Items.AddRange(New Object() {"Hydraulic", "Pneumatic", "Electrical"})
        cmbApplication.Location = New Point(270, 77)
        cmbApplication.Name = "cmbApplication"
        cmbApplication.Size = New Size(167, 21)
        cmbApplication.TabIndex = 8
        cmbApplication.Visible = False
        ' 
        ' PanelSelectColumnTop
        ' 
        PanelSelectColumnTop.Controls.Add(GroupLine4)
        PanelSelectColumnTop.Controls.Add(ChkMyDataHasHeader)
        PanelSelectColumnTop.Controls.Add(ChkListBoxSelectColumn)
        PanelSelectColumnTop.Dock = DockStyle.Fill
        PanelSelectColumnTop.Location = New Point(6, 6)
        PanelSelectColumnTop.Name = "PanelSelectColumnTop"
        PanelSelectColumnTop.Size = New Size(548, 272)
        PanelSelectColumnTop.TabIndex = 8
        ' 
        ' GroupLine4
        ' 
        GroupLine4.Caption = "Select columns to import"
        GroupLine4.Dock = DockStyle.Top
        GroupLine4.LineColor = Color.DarkGray
        GroupLine4.Location = New Point(0, 0)
        GroupLine4.Margin = New Padding(0)
        GroupLine4.Name = "GroupLine4"
        GroupLine4.Size = New Size(548, 19)
        GroupLine4.TabIndex = 14
        GroupLine4.TextColor = SystemColors.ActiveCaption
        ' 
        ' SplitContainerParent
        ' 
        SplitContainerParent.Dock = DockStyle.Fill
        SplitContainerParent.Location = New Point(3, 0)
        SplitContainerParent.Name = "SplitContainerParent"
        SplitContainerParent.Orientation = Orientation.Horizontal
        ' 
        ' SplitContainerParent.Panel1
        ' 
        SplitContainerParent.Panel1.Controls.Add(SplitContainerUp)
        ' 
        ' SplitContainerParent.Panel2
        ' 
        SplitContainerParent.Panel2.AutoScroll = True
        SplitContainerParent.Panel2.Controls.Add(SplitContainerDown)
        SplitContainerParent.Size = New Size(1158, 597)
        SplitContainerParent.SplitterDistance = 322
        SplitContainerParent.TabIndex = 6
        ' 
        ' SplitContainerDown
        ' 
        SplitContainerDown.Dock = DockStyle.Fill
        SplitContainerDown.Location = New Point(0, 0)
        SplitContainerDown.Name = "SplitContainerDown"
        ' 
        ' SplitContainerDown.Panel1
        ' 
        SplitContainerDown.Panel1.AutoScroll = True
        SplitContainerDown.Panel1.Controls.Add(PanelMapPropertiesTop)
        SplitContainerDown.Panel1.Controls.Add(Panel1)
        SplitContainerDown.Panel1.Padding = New Padding(6)
        ' 
        ' SplitContainerDown.Panel2
        ' 
        SplitContainerDown.Panel2.Controls.Add(PanelAvailableModelDataTop)
        SplitContainerDown.Panel2.Controls.Add(Panel2)
        SplitContainerDown.Panel2.Padding = New Padding(6)
        SplitContainerDown.Size = New Size(1158, 271)
        SplitContainerDown.SplitterDistance = 593
        SplitContainerDown.TabIndex = 6
        ' 
        ' PanelMapPropertiesTop
        ' 
        PanelMapPropertiesTop.Controls.Add(RichTextBoxCompMsgBox)
        PanelMapPropertiesTop.Controls.Add(BtnAssignPropr)
        PanelMapPropertiesTop.Controls.Add(GroupLine1)
        PanelMapPropertiesTop.Controls.Add(ChkDataContainsCompType)
        PanelMapPropertiesTop.Controls.Add(DataGridViewMapProp)
        PanelMapPropertiesTop.Controls.Add(LblCompColumn)
        PanelMapPropertiesTop.Controls.Add(BtnComp)
        PanelMapPropertiesTop.Controls.Add(TxtCompType)
        PanelMapPropertiesTop.Dock = DockStyle.Fill
        PanelMapPropertiesTop.Location = New Point(6, 6)
        PanelMapPropertiesTop.Name = "PanelMapPropertiesTop"
        PanelMapPropertiesTop.Size = New Size(581, 224)
        PanelMapPropertiesTop.TabIndex = 12
        ' 
        ' RichTextBoxCompMsgBox
        ' 
        RichTextBoxCompMsgBox.BackColor = SystemColors.Control
        RichTextBoxCompMsgBox.BorderStyle = BorderStyle.None
        RichTextBoxCompMsgBox.Location = New Point(286, 17)
        RichTextBoxCompMsgBox.Name = "RichTextBoxCompMsgBox"
        RichTextBoxCompMsgBox.ReadOnly = True
        RichTextBoxCompMsgBox.Size = New Size(286, 55)
        RichTextBoxCompMsgBox.TabIndex = 8
        RichTextBoxCompMsgBox.Text = "If you don't have component type data in the selected Excel file then go to the next page to specify the component type for the models.                                                      "
        ' 
        ' BtnAssignPropr
        ' 
        BtnAssignPropr.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAssignPropr.Location = New Point(467, 193)
        BtnAssignPropr.Name = "BtnAssignPropr"
        BtnAssignPropr.Size = New Size(106, 25)
        BtnAssignPropr.TabIndex = 7
        BtnAssignPropr.Text = "Map Property"
        BtnAssignPropr.UseVisualStyleBackColor = True
        ' 
        ' GroupLine1
        ' 
        GroupLine1.Caption = "Map properties"
        GroupLine1.Dock = DockStyle.Top
        GroupLine1.LineColor = Color.DarkGray
        GroupLine1.Location = New Point(0, 0)
        GroupLine1.Margin = New Padding(0)
        GroupLine1.Name = "GroupLine1"
        GroupLine1.Size = New Size(581, 19)
        GroupLine1.TabIndex = 14
        GroupLine1.TextColor = SystemColors.ActiveCaption
        ' 
        ' ChkDataContainsCompType
        ' 
        ChkDataContainsCompType.AutoSize = True
        ChkDataContainsCompType.Location = New Point(4, 26)
        ChkDataContainsCompType.Name = "ChkDataContainsCompType"
        ChkDataContainsCompType.Size = New Size(191, 17)
        ChkDataContainsCompType.TabIndex = 0
        ChkDataContainsCompType.Text = "My data contains component types"
        ChkDataContainsCompType.UseVisualStyleBackColor = True
        ' 
        ' DataGridViewMapProp
        ' 
        DataGridViewMapProp.AllowUserToAddRows = False
        DataGridViewMapProp.AllowUserToDeleteRows = False
        DataGridViewMapProp.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = Color.Beige
        DataGridViewMapProp.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewMapProp.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        DataGridViewMapProp.BackgroundColor = SystemColors.Window
        DataGridViewMapProp.BorderStyle = BorderStyle.Fixed3D
        DataGridViewMapProp.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = SystemColors.Control
        DataGridViewCellStyle2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle2.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = DataGridViewTriState.True
        DataGridViewMapProp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewMapProp.ColumnHeadersHeight = 25
        DataGridViewMapProp.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewMapProp.Columns.AddRange(New DataGridViewColumn() {ExcelColumn, HyDrawColumn})
        DataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = SystemColors.Window
        DataGridViewCellStyle3.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle3.ForeColor = SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = DataGridViewTriState.False
        DataGridViewMapProp.DefaultCellStyle = DataGridViewCellStyle3
        DataGridViewMapProp.EditMode = DataGridViewEditMode.EditProgrammatically
        DataGridViewMapProp.Location = New Point(3, 78)
        DataGridViewMapProp.Name = "DataGridViewMapProp"
        DataGridViewMapProp.ReadOnly = True
        DataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = SystemColors.Control
        DataGridViewCellStyle4.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle4.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = DataGridViewTriState.True
        DataGridViewMapProp.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        DataGridViewMapProp.RowHeadersVisible = False
        DataGridViewMapProp.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewMapProp.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewMapProp.ShowCellErrors = False
        DataGridViewMapProp.ShowEditingIcon = False
        DataGridViewMapProp.ShowRowErrors = False
        DataGridViewMapProp.Size = New Size(572, 110)
        DataGridViewMapProp.TabIndex = 6
        ' 
        ' ExcelColumn
        ' 
        ExcelColumn.HeaderText = "Column Name"
        ExcelColumn.Name = "ExcelColumn"
        ExcelColumn.ReadOnly = True
        ExcelColumn.Width = 200
        ' 
        ' HyDrawColumn
        ' 
        HyDrawColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        HyDrawColumn.HeaderText = "Equivalent HyDraw Property"
        HyDrawColumn.Name = "HyDrawColumn"
        HyDrawColumn.ReadOnly = True
        ' 
        ' LblCompColumn
        ' 
        LblCompColumn.AutoSize = True
        LblCompColumn.Location = New Point(25, 51)
        LblCompColumn.Name = "LblCompColumn"
        LblCompColumn.Size = New Size(71, 13)
        LblCompColumn.TabIndex = 1
        LblCompColumn.Text = "Column name"
        LblCompColumn.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' BtnComp
        ' 
        BtnComp.Enabled = False
        BtnComp.Location = New Point(255, 45)
        BtnComp.Name = "BtnComp"
        BtnComp.Size = New Size(25, 23)
        BtnComp.TabIndex = 5
        BtnComp.Text = "..."
        BtnComp.UseVisualStyleBackColor = True
        ' 
        ' TxtCompType
        ' 
        TxtCompType.Location = New Point(106, 47)
        TxtCompType.Name = "TxtCompType"
        TxtCompType.ReadOnly = True
        TxtCompType.Size = New Size(143, 20)
        TxtCompType.TabIndex = 3
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(Panel4)
        Panel1.Controls.Add(BtnAssignPropBack)
        Panel1.Controls.Add(Button3)
        Panel1.Dock = DockStyle.Bottom
        Panel1.Location = New Point(6, 230)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(581, 35)
        Panel1.TabIndex = 10
        ' 
        ' Panel4
        ' 
        Panel4.Controls.Add(ProgressBar1)
        Panel4.Controls.Add(BtnAssignPropNext)
        Panel4.Controls.Add(BtnAssignPropCancel)
        Panel4.Controls.Add(BtnAssignPropBack1)
        Panel4.Dock = DockStyle.Bottom
        Panel4.Location = New Point(0, -3)
        Panel4.Name = "Panel4"
        Panel4.Size = New Size(581, 38)
        Panel4.TabIndex = 8
        ' 
        ' ProgressBar1
        ' 
        ProgressBar1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ProgressBar1.Location = New Point(5, 8)
        ProgressBar1.Name = "ProgressBar1"
        ProgressBar1.Size = New Size(323, 23)
        ProgressBar1.TabIndex = 6
        ' 
        ' BtnAssignPropNext
        ' 
        BtnAssignPropNext.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAssignPropNext.Location = New Point(422, 8)
        BtnAssignPropNext.Name = "BtnAssignPropNext"
        BtnAssignPropNext.Size = New Size(75, 25)
        BtnAssignPropNext.TabIndex = 1
        BtnAssignPropNext.Text = "Next"
        BtnAssignPropNext.UseVisualStyleBackColor = True
        ' 
        ' BtnAssignPropCancel
        ' 
        BtnAssignPropCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAssignPropCancel.Location = New Point(500, 8)
        BtnAssignPropCancel.Name = "BtnAssignPropCancel"
        BtnAssignPropCancel.Size = New Size(75, 25)
        BtnAssignPropCancel.TabIndex = 2
        BtnAssignPropCancel.Text = "Cancel"
        BtnAssignPropCancel.UseVisualStyleBackColor = True
        ' 
        ' BtnAssignPropBack1
        ' 
        BtnAssignPropBack1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAssignPropBack1.Location = New Point(341, 8)
        BtnAssignPropBack1.Name = "BtnAssignPropBack1"
        BtnAssignPropBack1.Size = New Size(75, 25)
        BtnAssignPropBack1.TabIndex = 5
        BtnAssignPropBack1.Text = "Back"
        BtnAssignPropBack1.UseVisualStyleBackColor = True
        ' 
        ' BtnAssignPropBack
        ' 
        BtnAssignPropBack.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAssignPropBack.Location = New Point(315, 5)
        BtnAssignPropBack.Name = "BtnAssignPropBack"
        BtnAssignPropBack.Size = New Size(42, 25)
        BtnAssignPropBack.TabIndex = 3
        BtnAssignPropBack.Text = "Back"
        BtnAssignPropBack.UseVisualStyleBackColor = True
        ' 
        ' Button3
        ' 
        Button3.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Button3.Location = New Point(508, 5)
        Button3.Name = "Button3"
        Button3.Size = New Size(67, 25)
        Button3.TabIndex = 2
        Button3.Text = "Cancel"
        Button3.UseVisualStyleBackColor = True
        ' 
        ' PanelAvailableModelDataTop
        ' 
        PanelAvailableModelDataTop.Controls.Add(dgvModelList)
        PanelAvailableModelDataTop.Controls.Add(PanelAssCompType)
        PanelAvailableModelDataTop.Controls.Add(GroupLine2)
        PanelAvailableModelDataTop.Dock = DockStyle.Fill
        PanelAvailableModelDataTop.Location = New Point(6, 6)
        PanelAvailableModelDataTop.Name = "PanelAvailableModelDataTop"
        PanelAvailableModelDataTop.Size = New Size(549, 221)
        PanelAvailableModelDataTop.TabIndex = 11
        ' 
        ' dgvModelList
        ' 
        dgvModelList.AllowUserToAddRows = False
        dgvModelList.AllowUserToDeleteRows = False
        dgvModelList.AllowUserToOrderColumns = True
        dgvModelList.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = Color.Beige
        dgvModelList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        dgvModelList.BackgroundColor = SystemColors.Window
        dgvModelList.BorderStyle = BorderStyle.Fixed3D
        DataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = SystemColors.Control
        DataGridViewCellStyle6.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle6.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = DataGridViewTriState.True
        dgvModelList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        dgvModelList.ColumnHeadersHeight = 25
        dgvModelList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle7.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = SystemColors.Window
        DataGridViewCellStyle7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle7.ForeColor = SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = DataGridViewTriState.False
        dgvModelList.DefaultCellStyle = DataGridViewCellStyle7
        dgvModelList.Dock = DockStyle.Fill
        dgvModelList.EditMode = DataGridViewEditMode.EditProgrammatically
        dgvModelList.Location = New Point(0, 19)
        dgvModelList.Name = "dgvModelList"
        dgvModelList.ReadOnly = True
        DataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = SystemColors.Control
        DataGridViewCellStyle8.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        DataGridViewCellStyle8.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = DataGridViewTriState.True
        dgvModelList.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        dgvModelList.RowHeadersVisible = False
        dgvModelList.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dgvModelList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvModelList.ShowCellErrors = False
        dgvModelList.ShowCellToolTips = False
        dgvModelList.ShowEditingIcon = False
        dgvModelList.Size = New Size(549, 168)
        dgvModelList.TabIndex = 11
        ' 
        ' PanelAssCompType
        ' 
        PanelAssCompType.Controls.Add(BtnAssignCompType)
        PanelAssCompType.Controls.Add(ChkRemoveImportedItems)
        PanelAssCompType.Dock = DockStyle.Bottom
        PanelAssCompType.Location = New Point(0, 187)
        PanelAssCompType.Name = "PanelAssCompType"
        PanelAssCompType.Size = New Size(549, 34)
        PanelAssCompType.TabIndex = 10
        ' 
        ' BtnAssignCompType
        ' 
        BtnAssignCompType.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnAssignCompType.Location = New Point(398, 5)
        BtnAssignCompType.Name = "BtnAssignCompType"
        BtnAssignCompType.Size = New Size(146, 25)
        BtnAssignCompType.TabIndex = 6
        BtnAssignCompType.Text = "Assign Component Type"
        BtnAssignCompType.UseVisualStyleBackColor = True
        ' 
        ' ChkRemoveImportedItems
        ' 
        ChkRemoveImportedItems.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        ChkRemoveImportedItems.AutoSize = True
        ChkRemoveImportedItems.Location = New Point(7, 10)
        ChkRemoveImportedItems.Name = "ChkRemoveImportedItems"
        ChkRemoveImportedItems.Size = New Size(118, 17)
        ChkRemoveImportedItems.TabIndex = 7
        ChkRemoveImportedItems.Text = "Hide imported items"
        ChkRemoveImportedItems.UseVisualStyleBackColor = True
        ' 
        ' GroupLine2
        ' 
        GroupLine2.Caption = "Available model data"
        GroupLine2.Dock = DockStyle.Top
        GroupLine2.LineColor = Color.DarkGray
        GroupLine2.Location = New Point(0, 0)
        GroupLine2.Margin = New Padding(0)
        GroupLine2.Name = "GroupLine2"
        GroupLine2.Size = New Size(549, 19)
        GroupLine2.TabIndex = 14
        GroupLine2.TextColor = SystemColors.ActiveCaption
        ' 
        ' Panel2
        ' 
        Panel2.Controls.Add(ProgressBarImport)
        Panel2.Controls.Add(BtnErrorLog)
        Panel2.Controls.Add(BtnImport)
        Panel2.Controls.Add(BtnImportCancel)
        Panel2.Controls.Add(BtnImportBack)
        Panel2.Dock = DockStyle.Bottom
        Panel2.Location = New Point(6, 227)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(549, 38)
        Panel2.TabIndex = 9
        ' 
        ' ProgressBarImport
        ' 
        ProgressBarImport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        ProgressBarImport.Location = New Point(3, 10)
        ProgressBarImport.Name = "ProgressBarImport"
        ProgressBarImport.Size = New Size(236, 23)
        ProgressBarImport.TabIndex = 8
        ProgressBarImport.Visible = False
        ' 
        ' BtnErrorLog
        ' 
        BtnErrorLog.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnErrorLog.BackColor = SystemColors.Control
        BtnErrorLog.Location = New Point(247, 8)
        BtnErrorLog.Name = "BtnErrorLog"
        BtnErrorLog.Size = New Size(67, 25)
        BtnErrorLog.TabIndex = 6
        BtnErrorLog.Text = "View Log"
        BtnErrorLog.UseVisualStyleBackColor = True
        ' 
        ' BtnImport
        ' 
        BtnImport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnImport.Location = New Point(398, 8)
        BtnImport.Name = "BtnImport"
        BtnImport.Size = New Size(75, 25)
        BtnImport.TabIndex = 1
        BtnImport.Text = "Import"
        BtnImport.UseVisualStyleBackColor = True
        ' 
        ' BtnImportCancel
        ' 
        BtnImportCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnImportCancel.Location = New Point(476, 8)
        BtnImportCancel.Name = "BtnImportCancel"
        BtnImportCancel.Size = New Size(67, 25)
        BtnImportCancel.TabIndex = 2
        BtnImportCancel.Text = "Cancel"
        BtnImportCancel.UseVisualStyleBackColor = True
        ' 
        ' BtnImportBack
        ' 
        BtnImportBack.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        BtnImportBack.Location = New Point(320, 8)
        BtnImportBack.Name = "BtnImportBack"
        BtnImportBack.Size = New Size(75, 25)
        BtnImportBack.TabIndex = 5
        BtnImportBack.Text = "Back"
        BtnImportBack.UseVisualStyleBackColor = True
        ' 
        ' BackgroundWorker1
        ' 
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' 
        ' ImportfromExcel
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1165, 597)
        Controls.Add(SplitContainerParent)
        Controls.Add(Splitter1)
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New Size(604, 427)
        Name = "ImportfromExcel"
        Padding = New Padding(0, 0, 4, 0)
        ShowIcon = False
        ShowInTaskbar = False
        SizeGripStyle = SizeGripStyle.Show
        StartPosition = FormStartPosition.CenterParent
        Text = "Import Model Data from Excel"
        Panel2Bottom.ResumeLayout(False)
        SplitContainerUp.Panel1.ResumeLayout(False)
        SplitContainerUp.Panel1.PerformLayout()
        SplitContainerUp.Panel2.ResumeLayout(False)
        CType(SplitContainerUp, System.ComponentModel.ISupportInitialize).EndInit()
        SplitContainerUp.ResumeLayout(False)
        Panel3.ResumeLayout(False)
        PanelSelectColumnTop.ResumeLayout(False)
        PanelSelectColumnTop.PerformLayout()
        SplitContainerParent.Panel1.ResumeLayout(False)
        SplitContainerParent.Panel2.ResumeLayout(False)
        CType(SplitContainerParent, System.ComponentModel.ISupportInitialize).EndInit()
        SplitContainerParent.ResumeLayout(False)
        SplitContainerDown.Panel1.ResumeLayout(False)
        SplitContainerDown.Panel2.ResumeLayout(False)
        CType(SplitContainerDown, System.ComponentModel.ISupportInitialize).EndInit()
        SplitContainerDown.ResumeLayout(False)
        PanelMapPropertiesTop.ResumeLayout(False)
        PanelMapPropertiesTop.PerformLayout()
        CType(DataGridViewMapProp, System.ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel4.ResumeLayout(False)
        PanelAvailableModelDataTop.ResumeLayout(False)
        CType(dgvModelList, System.ComponentModel.ISupportInitialize).EndInit()
        PanelAssCompType.ResumeLayout(False)
        PanelAssCompType.PerformLayout()
        Panel2.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

End Class
