' Shows a pick list of the DisplayName values from the Properties table in ComponentData.mdb and
' records which one the user chose. OK stays disabled until the list is clicked. OK stores the
' list box text and closes, while Cancel stores Nothing and closes. A caller reads the choice
' through selectedvalue after the form closes, and gets Nothing unless OK was pressed.
Imports System.Data.OleDb
Imports HyDrawLibraryManager_Utility
Public Class FProperties

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Localization support
        PublicModule_New.oresmanager.UpdateFromResourceFile(Me.Controls, Me.Text)

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Variable declaration
    Dim strselectedvalue As String
#End Region

    Private Sub FProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objptr As CUtility = New CUtility
        Dim strConnection, SQL As String
        ' The database file is looked for in the folder given by CUtility.DataPath.
        strConnection = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & _
               "" & objptr.DataPath & "\ComponentData.mdb"
        Dim myconn As New OleDbConnection(strConnection)
        myconn.Open()
        SQL = "Select DisplayName from Properties"

        Dim table As DataTable = New DataTable()
        Using da As OleDbDataAdapter = New OleDbDataAdapter(SQL, myconn)
            da.Fill(table)
        End Using

        ListBox1.DataSource = table
        ListBox1.DisplayMember = "DisplayName"

        ' Binding selects the first row, so clearing it keeps nothing chosen while OK is disabled.
        ListBox1.SelectedItem = Nothing
        myconn.Close()
        table = Nothing
        objptr = Nothing
        BtnOK.Enabled = False
    End Sub
    Public Function selectedvalue() As String

        Return strselectedvalue

    End Function

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' Text is the DisplayName of the selected row, set through DisplayMember.
        strselectedvalue = ListBox1.Text
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        ' Nothing tells the caller no property was chosen.
        strselectedvalue = Nothing
        Me.Close()
    End Sub

    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        BtnOK.Enabled = True
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub
End Class
