<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssignComponentType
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
        Me.LblComponentType = New System.Windows.Forms.Label()
        Me.LblAssignTo = New System.Windows.Forms.Label()
        Me.TableTypes = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.TableTypes.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableTypes
        '
        Me.TableTypes.AutoScroll = True
        Me.TableTypes.ColumnCount = 2
        Me.TableTypes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableTypes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableTypes.RowCount = 1
        Me.TableTypes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Me.TableTypes.Controls.Add(Me.LblComponentType, 0, 0)
        Me.TableTypes.Controls.Add(Me.LblAssignTo, 1, 0)
        Me.TableTypes.Location = New System.Drawing.Point(9, 8)
        Me.TableTypes.Name = "TableTypes"
        Me.TableTypes.Size = New System.Drawing.Size(380, 238)
        Me.TableTypes.TabIndex = 0
        '
        'LblComponentType
        '
        Me.LblComponentType.AutoSize = True
        Me.LblComponentType.Name = "LblComponentType"
        Me.LblComponentType.Text = "Component Type"
        '
        'LblAssignTo
        '
        Me.LblAssignTo.AutoSize = True
        Me.LblAssignTo.Name = "LblAssignTo"
        Me.LblAssignTo.Text = "Assign To"
        '
        'BtnOK
        '
        Me.BtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOK.Enabled = False
        Me.BtnOK.Location = New System.Drawing.Point(249, 257)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(67, 25)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(322, 257)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(67, 25)
        Me.BtnCancel.TabIndex = 2
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'AssignComponentType
        '
        Me.AcceptButton = Me.BtnOK
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(398, 292)
        Me.Controls.Add(Me.TableTypes)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AssignComponentType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assign Component Types"
        Me.TableTypes.ResumeLayout(False)
        Me.TableTypes.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblComponentType As System.Windows.Forms.Label
    Friend WithEvents LblAssignTo As System.Windows.Forms.Label
    Friend WithEvents TableTypes As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
End Class
