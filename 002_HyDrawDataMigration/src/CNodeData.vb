''' <summary>
''' Holds a flat list of tree nodes (ID, parent ID, name, tag) in parallel 1-based arrays that grow
''' by one slot on each AddNode call. It can also look up a symbol by drawing name in a library
''' database. That lookup returns the symbol's path, application name and component type through
''' ByRef arguments.
''' </summary>
Friend Class CNodeData

    Private mvarNodeID() As String
    Private mvarNodeName() As String
    Private mvarNodeParentID() As String
    Private mvarNodeTag() As String
    ''' <summary>
    ''' Count of added nodes and also the last filled index; slot 0 of every array stays empty.
    ''' </summary>
    Private mvarCount As Short

    Private Sub Class_Initialize_Renamed()

        mvarCount = 0
        ReDim mvarNodeID(mvarCount)
        ReDim mvarNodeName(mvarCount)
        ReDim mvarNodeParentID(mvarCount)
        ReDim mvarNodeTag(mvarCount)

    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Grows all four arrays together, then writes at the new top index, so the first node added is
    ''' at index 1 and a parent ID is stored as given, with no check that it exists.
    ''' </summary>
    Public Sub AddNode(ByVal oNodeID As String, ByVal oParenID As String, ByVal oNodeName As String, ByVal oNodeTag As String)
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
    ''' Index ranges from 1 to getCount(); 0 gives Nothing, and a larger index throws.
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

    ''' <summary>
    ''' Returns True only if the drawing name matches at least one row; strPath, strSymbolType and
    ''' strCompType are left unchanged when nothing matches.
    ''' </summary>
    Public Function GetSymbolDetailsByDrawingName(ByVal strDatabasePath As String, ByVal strDrawingName As String, ByRef strPath As String,
                                                  ByRef strSymbolType As String, ByRef strCompType As String, ByRef strMsg As String) As Boolean
        GetSymbolDetailsByDrawingName = False
        Dim strconnection As String = strDatabasePath
        Dim c As New HyDrawDataManger.LibrariesData(strconnection, String.Empty, Nothing)
        Dim dt As DataTable
        Dim comptypeID As Integer
        ' strDatabasePath is passed to LibrariesData as its connection argument, unchanged.
        dt = c.GetSymbolDetailsByDrawingName(strDrawingName)
        Dim oHyDrawGenData As New HyDrawDataManger.HyDrawGenData("", Nothing)
        Dim oComponentData As New HyDrawDataManger.ComponentData("", Nothing)

        ' Each matching row overwrites the ByRef outputs, so with several matches the caller gets
        ' the values from the last row.
        For counter As Integer = 0 To dt.Rows.Count - 1
            strPath = dt.Rows(counter)("Path")
            ' ApplicationID and ComponentTypeID are stored as IDs, so they are turned into names
            ' through HyDrawGenData and ComponentData for the caller.
            strSymbolType = oHyDrawGenData.GetApplicationName(dt.Rows(counter)("ApplicationID"))
            comptypeID = dt.Rows(counter)("ComponentTypeID")
            strCompType = oComponentData.GetCompTypeFromCompTypeID(comptypeID)
            GetSymbolDetailsByDrawingName = True
        Next counter
        dt = Nothing
        ' The three data-manager objects are disposed only on the normal path; an exception in the
        ' loop skips these calls.
        c.Dispose()
        c = Nothing

        oHyDrawGenData.Dispose()
        oHyDrawGenData = Nothing
        oComponentData.Dispose()
        oComponentData = Nothing

    End Function


End Class
