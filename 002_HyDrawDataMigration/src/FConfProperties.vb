' Loads rows from the Property table of the migration database into a two-column grid. Column 0
' holds the old property name. Column 1 holds a display name, reached by turning the stored index
' into an internal name and then into a display name. Clicking a cell enables the change button,
' whose picker dialog can overwrite column 1 of the current row. On OK, each row's display name is
' turned back into an ID and written to V415PropertyIndex, and the main panel is shown again.
Imports System.Data.OleDb
Public Class FConfProperties
   Dim oConn As OleDbConnection
   Dim connectionString As String
   Private dataPath As String
   Dim TempProp As New DataSet()
   Dim mvarComponentData As New HyDrawDataManger.ComponentData("", Nothing)
   Dim opath As New HyDrawLibraryManager_Utility.CUtility

   Private Sub FConfProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
       Dim da As New OleDbDataAdapter
       Dim dt As New DataTable()
       ' This connection targets the data folder path itself; the query below runs through the
       ' helper, which opens its own connection to the migration file.
       connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + GetPropertyPath()

       Try
           oConn = New OleDbConnection(connectionString)
           oConn.Open()

       Catch ex As Exception
       End Try

       Dim strSQL As String = "select V410PropertyName,V415PropertyIndex from Property"
       dt = FillUsingAdapterAndReturnDataTable(strSQL, "PropTable")

       ' Grid rows are added alongside table rows, so grid row r matches table row r only while
       ' the grid starts empty.
       For r As Integer = 0 To dt.Rows.Count - 1
           DataGridViewProp.Rows.Add()
           DataGridViewProp.Rows.Item(r).Cells(0).Value = dt.Rows(r)(0).ToString()
           DataGridViewProp.Rows.Item(r).Cells(1).Value = mvarComponentData.GetPropertyDisplayname(mvarComponentData.GetPropertyInternalName(dt.Rows(r)(1)))
       Next

       DataGridViewProp.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
       If DataGridViewProp.Rows.Count > 0 Then
           ' Clears the default selection so no row looks chosen until a cell click, which is what
           ' enables BtnChange.
           DataGridViewProp.Rows.Item(0).Selected = False
       End If
       BtnChange.Enabled = False
   End Sub

   Private Sub ReadV415Property()
       connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + GetPropertyPath() + "\ComponentData.mdb"
       Try
           oConn = New OleDbConnection(connectionString)
           oConn.Open()
           Dim sqlselectCommand As String = "select * from Properties"

           Using da As New OleDbDataAdapter(sqlselectCommand, oConn)
               da.Fill(TempProp, "Property")
           End Using
       Catch ex As Exception
       End Try
   End Sub

   Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
       Me.Close()
       FMigrateData.PanelWhole.Visible = True
       FMigrateData.Statuslbl.Text = "Data Migration"
   End Sub

   Private Sub BtnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnChange.Click
       FProperties.ShowDialog()
       Dim value As String = FProperties.selectedvalue
       ' A Nothing result leaves the cell as it was.
       If value IsNot Nothing Then
           ' BtnChange starts disabled and is enabled only by a cell click, so CurrentRow is the
           ' row the user picked.
           DataGridViewProp.Rows.Item(DataGridViewProp.CurrentRow.Index).Cells(1).Value = value
       End If
   End Sub

    Private Sub DataGridViewProp_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProp.CellClick
        BtnChange.Enabled = True
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Dim ID As Integer
        For r As Integer = 0 To DataGridViewProp.Rows.Count - 1
            ' Reverses the load-time mapping, from the display name in column 1 back to a property
            ' ID.
            ID = mvarComponentData.GetPropertyID(DataGridViewProp.Rows.Item(r).Cells(1).Value)
            Dim updateProp As String = "update Property set V415PropertyIndex =" & ID & " where V410PropertyName = ?"
            ' The update runs through the fill helper, so Fill executes it and the returned table
            ' is ignored.
            FillUsingAdapterAndReturnDataTable(updateProp, "Prop1Table", CStr(DataGridViewProp.Rows.Item(r).Cells(0).Value))
        Next

        Me.Close()
        FMigrateData.PanelWhole.Visible = True

    End Sub

    Public Function GetPropertyPath() As String
            Return opath.DataPath
    End Function

    Private Function FillUsingAdapterAndReturnDataTable(ByVal sqlselectCommand As String, ByVal TableName As String, ByVal ParamArray parameterValues() As Object) As DataTable
        ' Each call opens a new connection to HyDrawDataMigration.mdb under the data path, and
        ' Finally closes it even when Fill throws.
        connectionString = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" + GetPropertyPath() + "\HyDrawDataMigration.mdb"
        oConn = New OleDbConnection(connectionString)
        oConn.Open()
        Dim dt As New DataTable(TableName)
        Try
            Using da As New OleDbDataAdapter(sqlselectCommand, oConn)
                For Each parameterValue As Object In parameterValues
                    ' OLE DB binds parameters by position, not by name, so values must come in the
                    ' same order as the "?" marks.
                    da.SelectCommand.Parameters.AddWithValue("?", parameterValue)
                Next
                da.Fill(dt)
            End Using

            Return dt
        Finally
            oConn.Close()
        End Try
    End Function

End Class
