' Fills a checked list with the library names from the LibraryDetails table of HyDrawData.mdb in
' the root folder, keeping only names that isLibraryExist accepts. It also resets a progress bar,
' appends to a text log and checks library folders. The constructor must store the root folder
' before Load runs populateData, because the connection string is built from it.
Imports System.Data
Imports System.Data.OleDb
Imports System.Globalization

''' <summary>
''' Lists libraries from HyDrawData.mdb in the root folder passed to the constructor, so the form
''' must be created through New(RootFolder, LibrariesPath).
''' </summary>
Public Class FUpdatePortName
    Private strRootFolder As String
    Private strlibarriespath As String
    Private connectionString As String
    Private oHydrawLib As New HyDrawDataManger.HyDrawGenData()
    Private oUtility As New HyDrawLibraryManager_Utility.CUtility
    Private oConn As OleDb.OleDbConnection
    ''' <summary>
    ''' Filled by populateData and never cleared, so a second fill would append the rows again and
    ''' list each library twice.
    ''' </summary>
    Private oTable As New DataTable


    ''' <summary>
    ''' The list is filled first; if opening the database throws, the remaining progress bar setup
    ''' is skipped.
    ''' </summary>
    Private Sub FUpdatePortName_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label3.Visible = False
        populateData()
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0
    End Sub

    Private Sub populateData()
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & strRootFolder & "\HyDrawData.mdb"
        oConn = New OleDb.OleDbConnection(connectionString)
        ' Open is outside the Try, so a failed open throws without reaching Close; once the
        ' connection is open, Close runs even if Fill fails.
        oConn.Open()
        Try
            Dim strString As String = "select * from LibraryDetails"
            Using oAdapt As New OleDbDataAdapter(strString, oConn)
                oAdapt.Fill(oTable)
            End Using
        Finally
            oConn.Close()
        End Try

        ' Column index 1 of each row is taken as the library name; rows whose name isLibraryExist
        ' rejects are left out.
        For i As Integer = 0 To oTable.Rows.Count - 1
            If oHydrawLib.isLibraryExist(oTable.Rows(i).Item(1)) Then
                CheckedListBox1.Items.Add(oTable.Rows(i).Item(1))
            End If
        Next
    End Sub
    Public Sub New(ByVal RootFolder As String, LibrariesPath As String)
        InitializeComponent()
        strRootFolder = RootFolder
        strlibarriespath = LibrariesPath
    End Sub

    ''' <summary>
    ''' Returns True only when LibPath has MenuData and Symbols subfolders and the first file listed
    ''' in MenuData ends in .mdb in any letter case. For example, C:\Lib with Symbols and
    ''' MenuData\Lib.MDB passes. Every failure shows the same message and returns False.
    ''' </summary>
    Private Function validatepath(ByVal LibPath As String) As Boolean
        Dim oCultureInfo As CultureInfo
        Dim strResult() As String
        Dim strresult1 As String
        Dim strExtension As String

        oCultureInfo = New CultureInfo("en-US")
        If IO.Directory.Exists(LibPath & "\MenuData") = False Then
            MsgBox(oresmanager.GetString("SelectedLibraryPathIsInvalid") & LibPath & " does not exist", , Text)
            Return False
        End If

        If IO.Directory.Exists(LibPath & "\Symbols") = False Then
            MsgBox(oresmanager.GetString("SelectedLibraryPathIsInvalid") & LibPath & " does not exist", , Text)
            Return False
        End If

        strResult = IO.Directory.GetFiles(LibPath & "\MenuData")
        If strResult.GetLength(0) = 0 Then
            MsgBox(oresmanager.GetString("SelectedLibraryPathIsInvalid") & LibPath & " does not exist", , Text)
            Return False
        End If
        strresult1 = strResult(0)
        strExtension = strresult1
        If strExtension.ToUpper(oCultureInfo).EndsWith(".mdb".ToUpper(oCultureInfo)) = False Then
            MsgBox(oresmanager.GetString("SelectedLibraryPathIsInvalid") & LibPath & " does not exist", , Text)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Any change of check state sets the bar back to 0.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' A newline is added before each entry, so the log always starts with a blank line.
    ''' </summary>
    Private Sub WriteInLog(ByVal str As String)
        TxtLog.Text = TxtLog.Text + vbNewLine + str
    End Sub
End Class
