''' <summary>
''' Keeps a growing list of drawing records (name, path, display order) in three parallel arrays
''' that share one index, with entries at 1 through getCount and slot 0 left empty from
''' construction. AddDrawingData appends to all three arrays together, and the getters read by that
''' index.
''' </summary>
Friend Class FDrawingData

    Private mvarDrawingName() As String
    Private mvarDrawingPath() As String
    Private mvarDrawingDispOrder() As Integer
    Private mvarCount As Short

    Private Sub Class_Initialize_Renamed()
        mvarCount = 0
        ReDim mvarDrawingName(mvarCount)
        ReDim mvarDrawingPath(mvarCount)
        ReDim mvarDrawingDispOrder(mvarCount)
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Public Sub AddDrawingData(ByVal oDrawingName As String, ByVal oPath As String, Optional ByVal oDispOrder As Integer = 0)
        ' The count is raised before resizing, so each new entry lands at index mvarCount. For
        ' example, after two adds the count is 2 and each array holds indices 0 to 2.
        mvarCount = mvarCount + 1
        ReDim Preserve mvarDrawingName(mvarCount)
        ReDim Preserve mvarDrawingPath(mvarCount)
        ReDim Preserve mvarDrawingDispOrder(mvarCount)
        mvarDrawingName(mvarCount) = oDrawingName
        mvarDrawingPath(mvarCount) = oPath
        mvarDrawingDispOrder(mvarCount) = oDispOrder
    End Sub
    Public Function getDrawingName(ByVal Index As Short) As String
        getDrawingName = mvarDrawingName(Index)
    End Function
    Public Function getDrawingPath(ByVal Index As Short) As String
        getDrawingPath = mvarDrawingPath(Index)
    End Function
    Public Function getDisplayOrder(ByVal Index As Short) As String
        ' The display order is stored as an Integer but returned as text.
        getDisplayOrder = CStr(mvarDrawingDispOrder(Index))
    End Function
    Public Function getCount() As Short
        getCount = mvarCount
    End Function

End Class
