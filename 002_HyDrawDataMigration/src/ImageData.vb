''' <summary>
''' Record for one symbol shown in the symbol list: its drawing name, its gif image bytes, its
''' folder path in the library, whether it was imported and whether the user modified the
''' installed one.
''' </summary>
Public Class ImageData
    Public Property DrawingName As String
    Public Property Image As Byte()
    Public Property Path As String
    Public Property IsUpdated As Boolean
    Public Property IsUserModify As Boolean
End Class
