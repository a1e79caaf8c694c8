Imports System.Data.OleDb

Imports HyDrawSystem
Imports HyDrawDataManger
Imports HyDrawLibraryManager_AddGeometry

''' <summary>
''' Declares no members, so instances carry no state or behavior.
''' </summary>
Public Class AssignComponentType

End Class
