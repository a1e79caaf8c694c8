''' <summary>
''' Keeps a flat list of tree nodes as four parallel string arrays (ID, name, parent ID, tag) that
''' share one index. AddNode fills them starting at index 1, and the getters read any slot back by
''' that index. Separately, the class looks up a drawing's symbol path, application name and
''' component type through the HyDrawDataManger data classes.
''' </summary>
Friend Class CNodeData
    Private mvarNodeID() As String
    Private mvarNodeName() As String
    Private mvarNodeParentID() As String
    Private mvarNodeTag() As String
    ''' <summary>
    ''' Holds the number of nodes added and, because of the 1-based layout, also the highest filled
    ''' index.
    ''' </summary>
    Private mvarCount As Short
    Private Sub Class_Initialize_Renamed()
        mvarCount = 0
        ' ReDim to 0 creates a single slot at index 0 that no node is stored in, so real nodes
        ' occupy 1 to mvarCount.
        ReDim mvarNodeID(mvarCount)
        ReDim mvarNodeName(mvarCount)
        ReDim mvarNodeParentID(mvarCount)
        ReDim mvarNodeTag(mvarCount)
    End Sub
    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    Public Sub AddNode(ByVal oNodeID As String, ByVal oParenID As String, ByVal oNodeName As String, ByVal oNodeTag As String)
        ' The count is raised before the arrays grow, so the third call writes to index 3; being a
        ' Short, the count overflows past 32767 nodes.
        mvarCount = mvarCount + 1
        ReDim Preserve mvarNodeID(mvarCount)
        ReDim Preserve mvarNodeName(mvarCount)
        ReDim Preserve mvarNodeParentID(mvarCount)
        ReDim Preserve mvarNodeTag(mvarCount)

        mvarNodeID(mvarCount) = oNodeID
        mvarNodeName(mvarCount) = oNodeName
        mvarNodeParentID(mvarCount) = oParenID
        mvarNodeTag(mvarCount) = oNodeTag
    End Sub
    Public Function getCount() As Short
        getCount = mvarCount
    End Function
    ''' <summary>
    ''' Valid indexes run from 1 to getCount; index 0 holds no node, and an index above the count
    ''' raises an out-of-range error.
    ''' </summary>
    Public Function getNodeTag(ByVal Index As Short) As String
        getNodeTag = mvarNodeTag(Index)
    End Function
    Public Function getNodeID(ByVal Index As Short) As String
        getNodeID = mvarNodeID(Index)
    End Function
    Public Function getNodeName(ByVal Index As Short) As String
        getNodeName = mvarNodeName(Index)
    End Function
    Public Function getNodeParentID(ByVal Index As Short) As String
        getNodeParentID = mvarNodeParentID(Index)
    End Function

    ''Function to check the database and fetch the path of the symbol that is selected in the library dialog
    Public Function GetSymbolDetailsByDrawingName(ByVal strDatabasePath As String, ByVal strDrawingName As String, ByRef strPath As String, ByRef strSymbolType As String, ByRef strCompType As String, ByRef strMsg As String) As Boolean

        Dim blnReturn As Boolean = False
        Dim lrsDrawings As DataTable
        Dim objLibrariesData As HyDrawDataManger.LibrariesData
        Dim objHyDrawGenData As HyDrawDataManger.HyDrawGenData
        Dim objComponentData As HyDrawDataManger.ComponentData

        objLibrariesData = New HyDrawDataManger.LibrariesData(strDatabasePath, String.Empty, Nothing)
        lrsDrawings = objLibrariesData.GetSymbolDetailsByDrawingName(strDrawingName)

        objHyDrawGenData = New HyDrawDataManger.HyDrawGenData("", Nothing)
        objComponentData = New HyDrawDataManger.ComponentData("", Nothing)

        Try
            ' Each row overwrites the ByRef outputs, so the last matching row wins; with no rows,
            ' the outputs are left untouched and False is returned.
            For intCount As Integer = 0 To lrsDrawings.Rows.Count - 1
                strPath = CStr(lrsDrawings.Rows(intCount)("Path"))
                strSymbolType = objHyDrawGenData.GetApplicationName(CInt(lrsDrawings.Rows(intCount)("ApplicationID")))
                strCompType = objComponentData.GetCompTypeFromCompTypeID(CInt(lrsDrawings.Rows(intCount)("ComponentTypeID")))
                blnReturn = True
            Next
        Finally
            ' Runs even when a column conversion throws, disposing all three data objects before
            ' the exception propagates.
            lrsDrawings = Nothing
            objLibrariesData.Dispose()
            objLibrariesData = Nothing
            objHyDrawGenData.Dispose()
            objHyDrawGenData = Nothing
            objComponentData.Dispose()
            objComponentData = Nothing
        End Try

        GetSymbolDetailsByDrawingName = blnReturn
    End Function
End Class
