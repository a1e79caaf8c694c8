<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LinkLabelDetails
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblSN = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblCT = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblPP = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LblDC = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblDM = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblMB = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblVM = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Symbol name"
        '
        'LblSN
        '
        Me.LblSN.AutoSize = True
        Me.LblSN.Location = New System.Drawing.Point(130, 12)
        Me.LblSN.Name = "LblSN"
        Me.LblSN.Size = New System.Drawing.Size(400, 13)
        Me.LblSN.TabIndex = 1
        Me.LblSN.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Component type"
        '
        'LblCT
        '
        Me.LblCT.AutoSize = True
        Me.LblCT.Location = New System.Drawing.Point(130, 32)
        Me.LblCT.Name = "LblCT"
        Me.LblCT.Size = New System.Drawing.Size(400, 13)
        Me.LblCT.TabIndex = 3
        Me.LblCT.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Physical path"
        '
        'LblPP
        '
        Me.LblPP.AutoSize = True
        Me.LblPP.Location = New System.Drawing.Point(130, 132)
        Me.LblPP.Name = "LblPP"
        Me.LblPP.Size = New System.Drawing.Size(400, 13)
        Me.LblPP.TabIndex = 5
        Me.LblPP.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Date created"
        '
        'LblDC
        '
        Me.LblDC.AutoSize = True
        Me.LblDC.Location = New System.Drawing.Point(130, 52)
        Me.LblDC.Name = "LblDC"
        Me.LblDC.Size = New System.Drawing.Size(400, 13)
        Me.LblDC.TabIndex = 7
        Me.LblDC.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Date modified"
        '
        'LblDM
        '
        Me.LblDM.AutoSize = True
        Me.LblDM.Location = New System.Drawing.Point(130, 72)
        Me.LblDM.Name = "LblDM"
        Me.LblDM.Size = New System.Drawing.Size(400, 13)
        Me.LblDM.TabIndex = 9
        Me.LblDM.Text = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Modified by"
        '
        'LblMB
        '
        Me.LblMB.AutoSize = True
        Me.LblMB.Location = New System.Drawing.Point(130, 92)
        Me.LblMB.Name = "LblMB"
        Me.LblMB.Size = New System.Drawing.Size(400, 13)
        Me.LblMB.TabIndex = 11
        Me.LblMB.Text = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "VEST modified"
        '
        'LblVM
        '
        Me.LblVM.AutoSize = True
        Me.LblVM.Location = New System.Drawing.Point(130, 112)
        Me.LblVM.Name = "LblVM"
        Me.LblVM.Size = New System.Drawing.Size(400, 13)
        Me.LblVM.TabIndex = 13
        Me.LblVM.Text = ""
        '
        'LinkLabelDetails
        '
        Me.ClientSize = New System.Drawing.Size(540, 190)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblSN)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblCT)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LblPP)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LblDC)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LblDM)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LblMB)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LblVM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "LinkLabelDetails"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Symbol Property"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblSN As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblCT As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblPP As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LblDC As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblDM As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblMB As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblVM As System.Windows.Forms.Label
End Class
