' Loads every library record into parallel arrays at construction and serves them by index.
' Tree-node records are stored the same way through AddNode, and a symbol's path, application and
' component type can be looked up by drawing name. CLibraryList reads the library details list
' once from HyDrawGenData, disposes it, and grows all its arrays together, so one index reaches
' the same library in each. Both list classes fill slots from 1 to getCount.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports HyDrawDataManger

Class CLibraryList
    Private mvarLibraryId() As String
    Private mvarLibraryName() As String
    Private mvarDatabaseName() As String
    Private mvarDatabasePath() As String
    Private mvarSymbolLibraryPath() As String
    ''' <summary>
    ''' Flags are held as strings: a Boolean stored here becomes "True" or "False" and is converted
    ''' back by GetIsUserData and GetIsDefaultData.
    ''' </summary>
    Private mvarIsUserData() As String
    Private mvarIsDefaultData() As String
    Private mvarParentLibraryID() As String
    Private mvarIsSubSystem() As String
    ''' <summary>
    ''' Number of filled slots, which is also the highest valid index; as a Short it overflows if a
    ''' 32768th library is added.
    ''' </summary>
    Private mvarCount As Short
    Private Sub GetLibraryData()
        Dim strDatabaseName As String
        Dim strSymbolPath As String
        Dim strLibraryID As String
        Dim strLibraryName As String
        ' Declared as Object and left empty, so every built path starts with a backslash. With
        ' LibraryName Lib1, DatabaseName Lib1.mdb and SymbolLibraryPath Lib1, the paths are
        ' \Lib1\MenuData\Lib1.mdb and \Lib1\Symbols.
        Dim strDatabasePath As Object = String.Empty
        Dim strMenuDataPath As String
        Dim blnIsUserData As Boolean
        Dim blnIsDefaultData As Boolean
        Dim oLibData As New HyDrawGenData
        Dim oDataTable As DataTable
        Dim strParentLibraryID As String
        ' The table is fetched before the data object is disposed, so the loop reads only the
        ' returned DataTable.
        oDataTable = oLibData.GetLibraryDetailsList()
        If Not oLibData Is Nothing Then
            oLibData.Dispose()
            oLibData = Nothing
        End If
        strParentLibraryID = String.Empty
        For nRowCtr As Integer = 0 To oDataTable.Rows.Count - 1
            strLibraryID = oDataTable.Rows(nRowCtr).Item("ID")
            strLibraryName = oDataTable.Rows(nRowCtr).Item("LibraryName")
            strDatabaseName = oDataTable.Rows(nRowCtr).Item("DatabaseName")
            strSymbolPath = strDatabasePath & "\" & oDataTable.Rows(nRowCtr).Item("SymbolLibraryPath") & "\Symbols"
            blnIsUserData = oDataTable.Rows(nRowCtr).Item("IsUserData")
            blnIsDefaultData = oDataTable.Rows(nRowCtr).Item("IsDefaultData")
            Try
                ' A null ParentLibraryID becomes an empty string through ToString, and
                ' isChildLibrary treats that as a top-level library.
                strParentLibraryID = oDataTable.Rows(nRowCtr).Item("ParentLibraryID").ToString.Trim
            Catch ex As Exception

            End Try

            strMenuDataPath = strDatabasePath & "\" & strLibraryName & "\" & "MenuData\" & strDatabaseName
            ' Slots must be grown before writing, since each array's upper bound reaches mvarCount
            ' only after RedimArrays.
            RedimArrays()
            mvarLibraryId(mvarCount) = strLibraryID
            mvarLibraryName(mvarCount) = strLibraryName
            mvarDatabaseName(mvarCount) = strDatabaseName
            mvarDatabasePath(mvarCount) = strMenuDataPath
            mvarSymbolLibraryPath(mvarCount) = strSymbolPath
            mvarIsUserData(mvarCount) = blnIsUserData
            mvarIsDefaultData(mvarCount) = blnIsDefaultData

            mvarParentLibraryID(mvarCount) = strParentLibraryID
            mvarIsSubSystem(mvarCount) = oDataTable.Rows(nRowCtr).Item("IsSubSystem")
        Next nRowCtr
        oDataTable = Nothing
    End Sub
    ''' <summary>
    ''' Raises the count first, then grows each of the nine arrays to the new upper bound with
    ''' Preserve so earlier entries stay. An array left out here would fail with an index error when
    ''' GetLibraryData writes to it.
    ''' </summary>
    Private Sub RedimArrays()
        mvarCount = mvarCount + 1
        ReDim Preserve mvarLibraryId(mvarCount)
        ReDim Preserve mvarLibraryName(mvarCount)
        ReDim Preserve mvarDatabaseName(mvarCount)
        ReDim Preserve mvarDatabasePath(mvarCount)
        ReDim Preserve mvarSymbolLibraryPath(mvarCount)
        ReDim Preserve mvarIsUserData(mvarCount)
        ReDim Preserve mvarIsDefaultData(mvarCount)

        ReDim Preserve mvarParentLibraryID(mvarCount)
        ReDim Preserve mvarIsSubSystem(mvarCount)
    End Sub
    ''' <summary>
    ''' Resets every array to a single empty slot 0 with count 0 and then loads the data, so the
    ''' list is complete when the constructor returns.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mvarCount = 0
        ReDim mvarLibraryId(mvarCount)
        ReDim mvarLibraryName(mvarCount)
        ReDim mvarDatabaseName(mvarCount)
        ReDim mvarDatabasePath(mvarCount)
        ReDim mvarSymbolLibraryPath(mvarCount)
        ReDim mvarIsUserData(mvarCount)
        ReDim mvarIsDefaultData(mvarCount)

        ReDim Preserve mvarParentLibraryID(mvarCount)
        ReDim mvarIsSubSystem(mvarCount)
        GetLibraryData()

    End Sub
    Sub New()
        MyBase.New()
        Class_Initialize_Renamed()

    End Sub
    Public Function getCount() As Short
        getCount = mvarCount
    End Function
    Public Function GetLibraryID(ByVal Index As Short) As String
        GetLibraryID = mvarLibraryId(Index)
    End Function
    Public Function GetLibraryName(ByVal Index As Short) As String
        GetLibraryName = mvarLibraryName(Index)
    End Function
    Public Function GetDataBaseName(ByVal Index As Short) As String
        GetDataBaseName = mvarDatabaseName(Index)
    End Function
    Public Function GetDataBasePath(ByVal Index As Short) As String
        GetDataBasePath = mvarDatabasePath(Index)
    End Function
    Public Function GetSymbolLibraryPath(ByVal Index As Short) As String
        GetSymbolLibraryPath = mvarSymbolLibraryPath(Index)

    End Function
    Public Function GetIsUserData(ByVal Index As Short) As Boolean

        Return mvarIsUserData(Index)
    End Function
    Public Function GetIsDefaultData(ByVal Index As Short) As Boolean
        Return mvarIsDefaultData(Index)

    End Function
    Public Function IsSubSystem(ByVal Index As Short) As Boolean
        Return mvarIsSubSystem(Index)
    End Function
    ''' <summary>
    ''' VB string comparison treats Nothing as empty, so index 0 also gives False; any non-empty
    ''' trimmed parent ID marks a child library.
    ''' </summary>
    Public Function isChildLibrary(ByVal Index As Short) As Boolean
        If mvarParentLibraryID(Index) <> String.Empty Then
            Return True
        Else
            Return False
        End If
    End Function
End Class

''' <summary>
''' Uses the same 1-based layout as CLibraryList: AddNode fills slots 1 to getCount, and slot 0
''' stays empty.
''' </summary>
Class FNodeData
    Private mvarNodeID() As String
    Private mvarNodeName() As String
    Private mvarNodeParentID() As String
    Private mvarNodeTag() As String
    Private mvarCount As Short
    Private Sub Class_Initialize_Renamed()
        mvarCount = 0
        ReDim mvarNodeID(mvarCount)
        ReDim mvarNodeName(mvarCount)
        ReDim mvarNodeParentID(mvarCount)
        ReDim mvarNodeTag(mvarCount)
    End Sub
    Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' The parent ID is the second argument and the name the third. No duplicate check is made, so
    ''' adding the same ID twice fills two slots.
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
    ''' Only the first matching row is used: its Path is returned as is, and its ApplicationID and
    ''' ComponentTypeID are turned into names by HyDrawGenData and ComponentData. With no rows it
    ''' returns False and leaves the ByRef values unchanged. An error inside the loop returns False,
    ''' possibly after strPath was already set. Errors while building or querying LibrariesData are
    ''' outside the Try and reach the caller.
    ''' </summary>
    Public Function GetSymbolDetailsByDrawingName(ByVal strDatabasePath As String, ByVal strDrawingName As String, ByRef strPath As String, ByRef strSymbolType As String, ByRef strCompType As String, ByRef strMsg As String) As Boolean
        Dim oUtility As New HyDrawLibraryManager_Utility.CUtility
        Dim oDt As DataTable
        Dim strdatapath As String = oUtility.DataPath
        Dim strDBPath As String = strDatabasePath
        ' The symbol query uses the given database path together with the utility's data path, and
        ' the object is disposed as soon as the table is returned.
        Dim oLibData As LibrariesData = New LibrariesData(strDBPath, strdatapath)
        oDt = oLibData.GetSymbolDetailsByDrawingName(strDrawingName)
        If Not oLibData Is Nothing Then
            oLibData.Dispose()
            oLibData = Nothing
        End If
        Dim oHyDrawGenDataManger As HyDrawGenData = New HyDrawGenData(strdatapath)
        Dim ocompdatamanger As ComponentData = New ComponentData(strdatapath)
        ' The Finally disposes both managers on every exit, including the Return inside the loop.
        Try
            For i As Integer = 0 To oDt.Rows.Count - 1
                strPath = oDt.Rows(i).Item("Path")
                strSymbolType = oHyDrawGenDataManger.GetApplicationName(CInt(oDt.Rows(i).Item("ApplicationID")))
                strCompType = ocompdatamanger.GetCompTypeFromCompTypeID(CInt(oDt.Rows(i).Item("ComponentTypeID")))
                Return True
            Next
        Catch ex As Exception
            Return False
        Finally
            If ocompdatamanger IsNot Nothing Then
                ocompdatamanger.Dispose()
                ocompdatamanger = Nothing
            End If
            If oHyDrawGenDataManger IsNot Nothing Then
                oHyDrawGenDataManger.Dispose()
                oHyDrawGenDataManger = Nothing
            End If
            oDt = Nothing
        End Try
        Return False
    End Function

End Class
