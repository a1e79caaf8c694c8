<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewSymbolProperty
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblDC = New System.Windows.Forms.Label()
        Me.LblSN = New System.Windows.Forms.Label()
        Me.LblCT = New System.Windows.Forms.Label()
        Me.LblPP = New System.Windows.Forms.Label()
        Me.LblColonNewDC = New System.Windows.Forms.Label()
        Me.LblColonNewSN = New System.Windows.Forms.Label()
        Me.LblColonNewCT = New System.Windows.Forms.Label()
        Me.LblColonNewPP = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date created"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Symbol name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Physical path"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Component type"
        '
        'LblDC
        '
        Me.LblDC.AutoSize = True
        Me.LblDC.Location = New System.Drawing.Point(110, 10)
        Me.LblDC.Name = "LblDC"
        Me.LblDC.Size = New System.Drawing.Size(39, 13)
        Me.LblDC.TabIndex = 5
        Me.LblDC.Text = "Label1"
        '
        'LblSN
        '
        Me.LblSN.AutoSize = True
        Me.LblSN.Location = New System.Drawing.Point(110, 35)
        Me.LblSN.Name = "LblSN"
        Me.LblSN.Size = New System.Drawing.Size(39, 13)
        Me.LblSN.TabIndex = 6
        Me.LblSN.Text = "Label2"
        '
        'LblCT
        '
        Me.LblCT.AutoSize = True
        Me.LblCT.Location = New System.Drawing.Point(110, 60)
        Me.LblCT.Name = "LblCT"
        Me.LblCT.Size = New System.Drawing.Size(39, 13)
        Me.LblCT.TabIndex = 7
        Me.LblCT.Text = "Label3"
        '
        'LblPP
        '
        Me.LblPP.AutoSize = True
        Me.LblPP.Location = New System.Drawing.Point(110, 85)
        Me.LblPP.Name = "LblPP"
        Me.LblPP.Size = New System.Drawing.Size(39, 13)
        Me.LblPP.TabIndex = 8
        Me.LblPP.Text = "Label4"
        '
        'LblColonNewDC
        '
        Me.LblColonNewDC.AutoSize = True
        Me.LblColonNewDC.Location = New System.Drawing.Point(100, 9)
        Me.LblColonNewDC.Name = "LblColonNewDC"
        Me.LblColonNewDC.Size = New System.Drawing.Size(10, 13)
        Me.LblColonNewDC.TabIndex = 9
        Me.LblColonNewDC.Text = ":"
        '
        'LblColonNewSN
        '
        Me.LblColonNewSN.AutoSize = True
        Me.LblColonNewSN.Location = New System.Drawing.Point(100, 34)
        Me.LblColonNewSN.Name = "LblColonNewSN"
        Me.LblColonNewSN.Size = New System.Drawing.Size(10, 13)
        Me.LblColonNewSN.TabIndex = 10
        Me.LblColonNewSN.Text = ":"
        '
        'LblColonNewCT
        '
        Me.LblColonNewCT.AutoSize = True
        Me.LblColonNewCT.Location = New System.Drawing.Point(100, 59)
        Me.LblColonNewCT.Name = "LblColonNewCT"
        Me.LblColonNewCT.Size = New System.Drawing.Size(10, 13)
        Me.LblColonNewCT.TabIndex = 11
        Me.LblColonNewCT.Text = ":"
        '
        'LblColonNewPP
        '
        Me.LblColonNewPP.AutoSize = True
        Me.LblColonNewPP.Location = New System.Drawing.Point(100, 84)
        Me.LblColonNewPP.Name = "LblColonNewPP"
        Me.LblColonNewPP.Size = New System.Drawing.Size(10, 13)
        Me.LblColonNewPP.TabIndex = 12
        Me.LblColonNewPP.Text = ":"
        '
        'NewSymbolProperty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(449, 141)
        Me.Controls.Add(Me.LblColonNewPP)
        Me.Controls.Add(Me.LblColonNewCT)
        Me.Controls.Add(Me.LblColonNewSN)
        Me.Controls.Add(Me.LblColonNewDC)
        Me.Controls.Add(Me.LblPP)
        Me.Controls.Add(Me.LblCT)
        Me.Controls.Add(Me.LblSN)
        Me.Controls.Add(Me.LblDC)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewSymbolProperty"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "New Symbol Property"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents LblDC As Label
    Friend WithEvents LblSN As Label
    Friend WithEvents LblCT As Label
    Friend WithEvents LblPP As Label
    Friend WithEvents LblColonNewDC As Label
    Friend WithEvents LblColonNewSN As Label
    Friend WithEvents LblColonNewCT As Label
    Friend WithEvents LblColonNewPP As Label
End Class
