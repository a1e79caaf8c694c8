''' <summary>
''' Holds one drawing's data as plain get/set properties: a drawing name, an integer node ID, a path
''' and the file contents as a byte array. Nothing is validated or copied, so whoever assigns or
''' reads VisioFile shares the same array reference.
''' </summary>
Public Class VisioFilesData
    Private _drawingName As String
    Public Property Drawingname() As String
        Get
            Return Me._drawingName
        End Get
        Set(ByVal value As String)
            Me._drawingName = value
        End Set
    End Property
    Private _nodeID As Integer
    Public Property NodeID() As Integer
        Get
            Return Me._nodeID
        End Get
        Set(ByVal value As Integer)
            Me._nodeID = value
        End Set
    End Property
    Private _Path As String
    Public Property Path() As String
        Get
            Return Me._Path
        End Get
        Set(ByVal value As String)
            Me._Path = value
        End Set
    End Property
    Private _visioFile As Byte()
    Public Property VisioFile() As Byte()
        Get
            Return Me._visioFile
        End Get
        Set(ByVal value As Byte())
            Me._visioFile = value
        End Set
    End Property
End Class
