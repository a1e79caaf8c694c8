Imports HyDrawLibraryManager_Utility

Namespace Global.HyDrawLibraryManager_AddGeometry
    ''' <summary>
    ''' The CAD files of a library: GeometryData.mdb in its Data folder. A file lies in a sub folder
    ''' of a folder path and belongs to a category. An empty data path means the installed library
    ''' (CUtility.DataPath).
    ''' </summary>
    Public Class GeometryData
        Private ReadOnly mvarDatabase As HyDrawDataManger.AccessDatabase

        Public Sub New(ByVal DataPath As String, Optional ByVal Connection As Object = Nothing)
            If String.IsNullOrEmpty(DataPath) Then DataPath = New CUtility().DataPath
            mvarDatabase = New HyDrawDataManger.AccessDatabase(DataPath & "\GeometryData.mdb")
        End Sub

        Private Function ID(ByVal Sql As String, ByVal ParamArray Values() As Object) As Integer
            Dim Value As Object = mvarDatabase.Scalar(Sql, Values)
            Return If(Value Is Nothing, 0, CInt(Value))
        End Function

        ''' <summary>
        ''' Adds the CAD file, with its category, folder path and sub folder where they are missing.
        ''' A folder path that starts with "http" is a web folder.
        ''' </summary>
        Public Sub InsertGeometry(ByVal FileName As String, ByVal Category As String, ByVal FolderPath As String, ByVal SubFolder As String, ByVal IsWebFolder As Boolean)
            If ID("Select CategoryID from Category where CategoryName=?", Category) = 0 Then
                mvarDatabase.Execute("Insert into Category(CategoryName) Values(?)", Category)
            End If
            If ID("Select ID from FolderPath where FolderPath=?", FolderPath) = 0 Then
                mvarDatabase.Execute("Insert into FolderPath(FolderPath) Values(?)", FolderPath)
            End If
            Dim FolderID As Integer = ID("Select ID from FolderPath where FolderPath=?", FolderPath)
            If ID("Select SubFolderID from SubFolders where FolderName=? and FolderID=?", SubFolder, FolderID) = 0 Then
                mvarDatabase.Execute("Insert into SubFolders(FolderName,FolderID) Values(?,?)", SubFolder, FolderID)
            End If
            mvarDatabase.Execute("Insert into CADFiles(FileName,CategoryID,SubFolderID) Values(?,?,?)", FileName,
                                 ID("Select CategoryID from Category where CategoryName=?", Category),
                                 ID("Select SubFolderID from SubFolders where FolderName=? and FolderID=?", SubFolder, FolderID))
        End Sub

        ''' <summary>
        ''' 0 when no CAD file has this name.
        ''' </summary>
        Public Function GetGeometryId(ByVal FileName As String) As Integer
            Return ID("Select ID from CADFiles where FileName=?", FileName)
        End Function
    End Class
End Namespace
