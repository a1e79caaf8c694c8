<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FConfProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.BtnOk = New System.Windows.Forms.Button
        Me.BtnChange = New System.Windows.Forms.Button
        Me.DataGridViewProp = New System.Windows.Forms.DataGridView
        Me.OldProp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NewProp = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGridViewProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Location = New System.Drawing.Point(448, 420)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(67, 25)
        Me.BtnOk.TabIndex = 2
        Me.BtnOk.Text = "Save"
        Me.BtnOk.UseVisualStyleBackColor = True
        '
        'BtnChange
        '
        Me.BtnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnChange.Location = New System.Drawing.Point(294, 420)
        Me.BtnChange.Name = "BtnChange"
        Me.BtnChange.Size = New System.Drawing.Size(148, 25)
        Me.BtnChange.TabIndex = 3
        Me.BtnChange.Text = "Specify Equivalent Property"
        Me.BtnChange.UseVisualStyleBackColor = True
        '
        'DataGridViewProp
        '
        Me.DataGridViewProp.AllowUserToAddRows = False
        Me.DataGridViewProp.AllowUserToDeleteRows = False
        Me.DataGridViewProp.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        Me.DataGridViewProp.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewProp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridViewProp.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewProp.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridViewProp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridViewProp.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewProp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewProp.ColumnHeadersHeight = 25
        Me.DataGridViewProp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridViewProp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OldProp, Me.NewProp})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewProp.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewProp.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridViewProp.Location = New System.Drawing.Point(9, 9)
        Me.DataGridViewProp.MultiSelect = False
        Me.DataGridViewProp.Name = "DataGridViewProp"
        Me.DataGridViewProp.RowHeadersVisible = False
        Me.DataGridViewProp.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewProp.Size = New System.Drawing.Size(506, 401)
        Me.DataGridViewProp.TabIndex = 3
        '
        'OldProp
        '
        Me.OldProp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.OldProp.FillWeight = 1.0!
        Me.OldProp.HeaderText = "HyDraw V410 Properties"
        Me.OldProp.Name = "OldProp"
        Me.OldProp.ReadOnly = True
        Me.OldProp.Width = 230
        '
        'NewProp
        '
        Me.NewProp.FillWeight = 1.949239!
        Me.NewProp.HeaderText = "Equivalent HyDraw V415 Properties"
        Me.NewProp.Name = "NewProp"
        Me.NewProp.ReadOnly = True
        '
        'FConfProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(525, 459)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnChange)
        Me.Controls.Add(Me.DataGridViewProp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FConfProperties"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Text = " Configure Properties"
        CType(Me.DataGridViewProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents DataGridViewProp As System.Windows.Forms.DataGridView
    Friend WithEvents BtnChange As System.Windows.Forms.Button
    Friend WithEvents OldProp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NewProp As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
