' Sets up and closes the import dialog. On load it fixes the window size, collapses both split
' panels, sets the default model options and reads the database's current unit type. On close it
' may report OK and stops the error log blink.
Imports System.Data.OleDb
Imports VestLocalization
Imports VB = Microsoft.VisualBasic
Imports HyDrawDataManger

Partial Public Class ImportfromExcel
    Inherits System.Windows.Forms.Form

    Friend WithEvents JalnoVikColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents BtnErrorLog As System.Windows.Forms.Button

    ''' <summary>
    ''' Being shared, this sets one manager for every instance of the form; the Close caption
    ''' checked on closing is read through it.
    ''' </summary>
    Public Shared Sub SetResourceManager(ByVal oResourceManager As ResManager)
        resManager = oResourceManager
    End Sub

    Private Sub BtnPanelSelectColumnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPanelSelectColumnCancel.Click
        Me.Close()
    End Sub


    Private Sub ImportfromExcel_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When the cancel button carries the Close caption, closing reports OK to the caller.
        If Me.BtnImportCancel.Text = resManager.GetString("Close") Then
            Me.DialogResult = DialogResult.OK
        End If
        ' Ends the error log button's blink, as viewing the log does.
        Logviewd = True
    End Sub
    Private Sub ImportfromExcel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Height = 428
        Me.Width = 618
        SplitContainerUp.Panel2Collapsed = True
        SplitContainerParent.Panel2Collapsed = True
        RichTextBoxNote.Text = NoteAddNewModels
        chkAddNewModels.Checked = True
        ' Equal minimum and maximum sizes keep the 618 by 428 dialog from being resized.
        Dim fixedSize As Size
        fixedSize.Height = 428
        fixedSize.Width = 618
        Me.MinimumSize = fixedSize
        Me.MaximumSize = fixedSize

        ' A temporary data object is created only to read the unit type and is disposed at once.
        Dim moJalnoVikData As New HyDrawGenData("", Nothing)
        CurrentUnitInDatabase = moJalnoVikData.GetCurrentDataUnitType()
        moJalnoVikData.Dispose()
        moJalnoVikData = Nothing
        ' When linking to a symbol, updating existing models is switched off and cannot be chosen.
        If IsLinkToSymbol Then
            chkUpdateExistingModels.Checked = False
            chkUpdateExistingModels.Enabled = False
        End If
        ' The first application is preselected only when the list is shown.
        If cmbApplication.Visible Then
            cmbApplication.SelectedIndex = 0

        End If

    End Sub
End Class
