''' <summary>
''' The MenuData database of one symbol library (GN_MENUDATA: its menu folders; GN_PAGEDATA: one
''' row per symbol; Last_Update_Info: the dates of its last update), given by its file path.
''' </summary>
Public Class LibrariesData
    Implements IDisposable

    Private ReadOnly mvarDatabase As AccessDatabase

    Public Sub New(ByVal DatabaseFile As String, Optional ByVal DataPath As String = "", Optional ByVal Connection As Object = Nothing)
        mvarDatabase = New AccessDatabase(DatabaseFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    Private Function PageValue(ByVal Column As String, ByVal DrawingName As String) As Object
        Return mvarDatabase.Scalar("Select " & Column & " from GN_PAGEDATA where DrawingName=?", DrawingName)
    End Function

#Region "Pages"
    ''' <summary>
    ''' The page table: one row per symbol, DrawingName first.
    ''' </summary>
    Public Function GetNumberOfUpdates() As DataTable
        Return mvarDatabase.Table("Select * from GN_PAGEDATA")
    End Function

    Public Function GetSymbolDetailsByDrawingName(ByVal DrawingName As String) As DataTable
        Return mvarDatabase.Table("Select Path, ApplicationID, ComponentTypeID from GN_PAGEDATA where DrawingName=?", DrawingName)
    End Function

    Public Function GetNodeDataTable(ByVal NodeID As Integer) As DataTable
        Return mvarDatabase.Table("Select DrawingName from GN_PAGEDATA where NodeID=?", NodeID)
    End Function

    Public Function GetCountByDrawingName(ByVal DrawingName As String) As Integer
        Return CInt(mvarDatabase.Scalar("Select Count(*) from GN_PAGEDATA where DrawingName=?", DrawingName))
    End Function

    Public Function GetComponentTypeID(ByVal DrawingName As String) As String
        Return CStr(PageValue("ComponentTypeID", DrawingName))
    End Function

    Public Function GetPath(ByVal DrawingName As String) As String
        Return CStr(PageValue("Path", DrawingName))
    End Function

    Public Function GetDateCreatedOfSelectedItem(ByVal DrawingName As String) As Date
        Return CDate(PageValue("DateCreated", DrawingName))
    End Function

    Public Function GetDateModifiedOfSelectedItem(ByVal DrawingName As String) As Date
        Return CDate(PageValue("DateModified", DrawingName))
    End Function

    Public Function GetVESTModifiedOfSelectedItem(ByVal DrawingName As String) As Date
        Return CDate(PageValue("VESTModified", DrawingName))
    End Function

    ''' <summary>
    ''' VEST for a symbol as the maker gave it, the user's name for one the user changed, NONE where
    ''' the library does not say.
    ''' </summary>
    Public Function GetModifiedByOfSelectedItem(ByVal DrawingName As String) As String
        Dim ModifiedBy As String = CStr(PageValue("ModifiedBy", DrawingName))
        Return If(String.IsNullOrEmpty(ModifiedBy), "NONE", ModifiedBy)
    End Function

    Public Sub UpdatePageDataNew(ByVal DrawingName As String, ByVal NodeID As Integer, ByVal Path As String, ByVal IsStackable As Boolean, ByVal ComponentTypeID As Integer, ByVal ApplicationID As Integer, ByVal DateCreated As Date, ByVal DateModified As Date, ByVal VESTModified As Date, ByVal ModifiedBy As String)
        mvarDatabase.Execute("Update GN_PAGEDATA set NodeID=?, Path=?, IsStackable=?, ComponentTypeID=?, ApplicationID=?, DateCreated=?, DateModified=?, VESTModified=?, ModifiedBy=? where DrawingName=?",
                             NodeID, Path, IsStackable, ComponentTypeID, ApplicationID, DateCreated, DateModified, VESTModified, ModifiedBy, DrawingName)
    End Sub

    Public Sub AddNewSymbolDataNew(ByVal DrawingName As String, ByVal NodeID As Integer, ByVal Path As String, ByVal ApplicationID As Integer, ByVal ComponentTypeID As Integer, ByVal IsStackable As Boolean, ByVal DateCreated As Date, ByVal DateModified As Date, ByVal DisplayOrder As Integer, ByVal VESTModified As Date, ByVal ModifiedBy As String)
        mvarDatabase.Execute("Insert into GN_PAGEDATA(DrawingName,NodeID,Path,IsStackable,ComponentTypeID,ApplicationID,DateCreated,DateModified,DisplayOrder,ModifiedBy,VESTModified) Values(?,?,?,?,?,?,?,?,?,?,?)",
                             DrawingName, NodeID, Path, IsStackable, ComponentTypeID, ApplicationID, DateCreated, DateModified, DisplayOrder, ModifiedBy, VESTModified)
    End Sub

    ''' <summary>
    ''' Gives the page table its ModifiedBy and VESTModified columns where it lacks them.
    ''' </summary>
    Public Function AlterLocalTable() As DataTable
        Dim oPages As DataTable = GetNumberOfUpdates()
        If Not oPages.Columns.Contains("ModifiedBy") Then mvarDatabase.Execute("Alter Table GN_PAGEDATA Add Column ModifiedBy Text")
        If Not oPages.Columns.Contains("VESTModified") Then mvarDatabase.Execute("Alter Table GN_PAGEDATA Add Column VESTModified DateTime")
        Return GetNumberOfUpdates()
    End Function

    ''' <summary>
    ''' Removes the pages whose symbol is not among the SymbolName column of Symbols.
    ''' </summary>
    Public Sub DeleteSymbolNamesExcept(ByVal Symbols As DataTable)
        For Each oPage As DataRow In GetNumberOfUpdates().Rows
            If Symbols.Select("SymbolName='" & CStr(oPage("DrawingName")).Replace("'", "''") & "'").Length = 0 Then
                mvarDatabase.Execute("Delete from GN_PAGEDATA where DrawingName=?", oPage("DrawingName"))
            End If
        Next
    End Sub
#End Region

#Region "Menu"
    Public Function GetNodeIdFromParentIdTableMenuDataLocal(ByVal ParentID As Integer) As DataTable
        Return mvarDatabase.Table("Select NodeID from GN_MENUDATA where ParentID=?", ParentID)
    End Function

    Public Function GetRowCountInMenuData(ByVal FolderID As String) As Integer
        Return CInt(mvarDatabase.Scalar("Select Count(*) from GN_MENUDATA where FolderID=?", FolderID))
    End Function

    ''' <summary>
    ''' 0 when no menu folder has this FolderID.
    ''' </summary>
    Public Function GetNodeIdFromMenuData(ByVal FolderID As String) As Integer
        Dim NodeID As Object = mvarDatabase.Scalar("Select NodeID from GN_MENUDATA where FolderID=?", FolderID)
        Return If(NodeID Is Nothing, 0, CInt(NodeID))
    End Function

    Public Function GetMenuSortOrder(ByVal NodeID As Integer) As Integer
        Dim SortOrder As Object = mvarDatabase.Scalar("Select SortOrder from GN_MENUDATA where NodeID=?", NodeID)
        Return If(SortOrder Is Nothing, 0, CInt(SortOrder))
    End Function

    ''' <summary>
    ''' Moves the folders of the parent that come after SortOrder one place down.
    ''' </summary>
    Public Sub MakeSpaceForMenuBelow(ByVal SortOrder As Integer, ByVal ParentID As Integer)
        mvarDatabase.Execute("Update GN_MENUDATA set SortOrder=SortOrder+1 where ParentID=? and SortOrder>?", ParentID, SortOrder)
    End Sub

    Public Sub AddMenuItem(ByVal ParentID As Integer, ByVal NodeName As String, ByVal IsStackable As Boolean, ByVal SortOrder As Integer, ByVal FolderID As String)
        mvarDatabase.Execute("Insert into GN_MENUDATA(NodeName,ParentID,IsStackable,SortOrder,FolderID) Values(?,?,?,?,?)", NodeName, ParentID, IsStackable, SortOrder, FolderID)
    End Sub

    ''' <summary>
    ''' Removes the menu folders that hold no symbol and no other folder, until none is left.
    ''' </summary>
    Public Sub DeleteUnusedMenuItem()
        Do While mvarDatabase.Execute("Delete from GN_MENUDATA where NodeID not in (Select NodeID from GN_PAGEDATA where NodeID is not null) and NodeID not in (Select ParentID from GN_MENUDATA where ParentID is not null)") > 0
        Loop
    End Sub
#End Region

#Region "Last update"
    ''' <summary>
    ''' The date of the last update of the library's Visio or DWG symbols; Date.MinValue when the
    ''' library was never updated.
    ''' </summary>
    Public Function GetLastUpdateDate(ByVal IsVisioFile As Boolean) As Date
        Dim UpdateDate As Object = mvarDatabase.Scalar("Select Update_Date from Last_Update_Info where Item_Name=?", If(IsVisioFile, "Server_Time", "Server_Time_DWG"))
        Return If(UpdateDate Is Nothing, Date.MinValue, CDate(UpdateDate))
    End Function

    Private Sub SetLastUpdateInfo(ByVal ItemName As String, ByVal UpdateDate As Date)
        If mvarDatabase.Execute("Update Last_Update_Info set Update_Date=? where Item_Name=?", UpdateDate, ItemName) = 0 Then
            mvarDatabase.Execute("Insert into Last_Update_Info(Item_Name,Update_Date) Values(?,?)", ItemName, UpdateDate)
        End If
    End Sub

    ''' <summary>
    ''' Records the update of the library's Visio symbols at UpdateDate, made on this computer now.
    ''' </summary>
    Public Sub UpdateDateInLastUpdateInfo(ByVal UpdateDate As Date)
        SetLastUpdateInfo("Server_Time", UpdateDate)
        SetLastUpdateInfo("Update_Client_Time", Date.Now)
    End Sub

    ''' <summary>
    ''' Records the update of the library's DWG symbols at UpdateDate, made on this computer now.
    ''' </summary>
    Public Sub UpdateDateInLastUpdateInfoForDWG(ByVal UpdateDate As Date)
        SetLastUpdateInfo("Server_Time_DWG", UpdateDate)
        SetLastUpdateInfo("Update_Client_Time_DWG", Date.Now)
    End Sub
#End Region
End Class
