''' <summary>
''' Asks for the root folder (TxtLAN) and the sub folder (txtBoxSubLAN) of documents, starting
''' from the ones given. A local (LAN) root can be picked with Browse; a web root is typed.
''' </summary>
Public Class SpecifyPath

    Public Sub New(ByVal RootFolder As String, ByVal SubFolder As String, ByVal IsLAN As Boolean)
        InitializeComponent()
        PublicModule_New.oresmanager.UpdateFromResourceFile(Me.Controls, Me.Text)
        TxtLAN.Text = RootFolder
        txtBoxSubLAN.Text = SubFolder
        BtnBrowse.Enabled = IsLAN
    End Sub

    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        FolderBrowserDialog1.SelectedPath = TxtLAN.Text
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtLAN.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
End Class
