Imports System.IO

''' <summary>
''' Asks at start for the source library. OK closes the dialog with ValidatePathCheck telling
''' whether the folder is a library, checked as FMigrateData.ValidatePath checks it, so FMigrateData
''' shows the dialog again until it is; Cancel closes the program.
''' </summary>
Public Class StartImport

    Public Sub New()
        InitializeComponent()
        PublicModule_New.oresmanager.UpdateFromResourceFile(Me.Controls, Me.Text)
    End Sub

    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        FolderBrowserDialog1.SelectedPath = TxtBoxSourceLibraryPath.Text
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxtBoxSourceLibraryPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ValidatePathCheck = ValidatePath()
    End Sub

    ''' <summary>
    ''' The first check that fails shows its message and gives False.
    ''' </summary>
    Friend Function ValidatePath() As Boolean
        Dim LibraryPath As String = TxtBoxSourceLibraryPath.Text.Trim
        DialogCaption = oresmanager.GetString("HyDrawImportLibrary")
        If LibraryPath = String.Empty Then
            MsgBox(oresmanager.GetString("LibraryPathIsBlank"), , DialogCaption)
        ElseIf Directory.Exists(LibraryPath) = False Then
            MsgBox(oresmanager.GetString("LibraryDoesNotExist"), , DialogCaption)
        ElseIf Directory.Exists(LibraryPath & "\Data") = False Then
            MsgBox(oresmanager.GetString("LibraryDataFolderDoesNotExist"), , DialogCaption)
        ElseIf File.Exists(LibraryPath & "\Data\HyDrawData.mdb") = False Then
            MsgBox(oresmanager.GetString("InvalidDataLibraryFolderDataFileDoesNotExist"), , DialogCaption)
        ElseIf Directory.Exists(LibraryPath & "\Symbol Library") = False Then
            MsgBox(oresmanager.GetString("LibrarySymbolLibraryDoesNotExist"), , DialogCaption)
        Else
            Return True
        End If
        TxtBoxSourceLibraryPath.Focus()
        Return False
    End Function
End Class
