' Migrates component data between two folders, each holding Access databases named
' ComponentData.mdb and GeometryData.mdb. The import routines find a model's source ModelCodeID by
' its model code, then copy its symbol links, accessories, documents and CAD file links onto a
' destination model whose ID the caller supplies. Symbol import runs in a fixed order:
' ImportmodelDataLinkedtoSymbols opens the shared oConn on the source, GetModelDataLinkedToSymbol
' reads a symbol's links, UpdateAllModelCodeLinkToSymbolToDestination fills DesModelCodeIDList,
' and UpdateImportModelDataLinkedToSymbol writes that map. SourceDataPath and DestinationDataPath
' must be set before any import, and most methods reassign the one shared oConn, so their calls
' must not overlap. Smaller helpers cover ID lookups, component-type lists, a log file, new
' library folders and update-date stamps.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports VB = Microsoft.VisualBasic

Module PublicModule


    ''' <summary>
    ''' Shared ComponentData instance that ImportDocuments uses to add documents and read back their
    ''' IDs. UpdateAllModelCodeLinkToSymbolToDestination and AddNewLibrary declare locals of the
    ''' same name, which hide it inside those methods.
    ''' </summary>
    Public mvarComponentData As New HyDrawDataManger.ComponentData("", Nothing)

    ''' <summary>
    ''' File name of the library database that UpdateDateInLastUpdateInfoForDWG opens inside the
    ''' library's MenuData folder.
    ''' </summary>
    Public DataBaseName As String = String.Empty
    Public SymbolPath As String = String.Empty



    ''' <summary>
    ''' AddNewLibrary uses this instance to register each library it sets up.
    ''' </summary>
    Dim oHyDrawGenData As New HyDrawDataManger.HyDrawGenData("", Nothing)
    Public ValidatePathCheck As Boolean = False
    ''' <summary>
    ''' Folder of the source ComponentData.mdb and GeometryData.mdb. Import methods append a
    ''' backslash and the file name, so the value should carry no trailing separator.
    ''' </summary>
    Public SourceDataPath As String
    ''' <summary>
    ''' Folder of the destination databases that the imports write to. Set it together with
    ''' SourceDataPath before any import runs.
    ''' </summary>
    Public DestinationDataPath As String
    Public SourceSymbolLibraryPath As String
    ''' <summary>
    ''' Used as the title of the message boxes shown by ImportmodelDataLinkedtoSymbols and
    ''' AddNewLibrary.
    ''' </summary>
    Public DialogCaption As String

    ''' <summary>
    ''' Shared geometry helper that ImportCADFiles uses to add CAD file records and read back their
    ''' IDs.
    ''' </summary>
    Public mvrGeometry As New HyDrawLibraryManager_AddGeometry.GeometryData("", Nothing)
    ''' <summary>
    ''' Reads the type name for a ComponentTypeID from the ComponentData.mdb in Path, through the
    ''' shared oConn. Rows(0) throws when the ID is absent; the Catch then shows the message and the
    ''' function returns Nothing, the default for String. The Finally block closes oConn on both
    ''' paths, including after Exit Function.
    ''' </summary>
    Public Function GetComponentTypeFromComponentTypeID(ByVal ComponentTypeID As Integer, ByVal Path As String) As String
        Try
            Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\ComponentData.mdb"
            oConn = New OleDbConnection(ConStr)
            oConn.Open()
            Dim ComponentTypeCommand As String = "SELECT ComponentType from ComponentTypes  WHERE ComponentTypeID=" & ComponentTypeID & ""
            Dim ComponentTypetable As DataTable = New DataTable
            Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(ComponentTypeCommand, oConn)
                oradapter.Fill(ComponentTypetable)
            End Using
            GetComponentTypeFromComponentTypeID = ComponentTypetable.Rows(0)(0).ToString
            Exit Function
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
        Finally
            oConn.Close()

        End Try

    End Function
    ''' <summary>
    ''' Returns the ManufacturerID for a manufacturer name in the source database, converted to
    ''' String. An Integer ID such as 7 comes back as "7". When no row matches, ExecuteScalar gives
    ''' Nothing, so the result is Nothing. A null name is sent as an empty string.
    ''' </summary>
    Public Function GetManufacturerID(ByVal Manufacturer As String) As String
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        Dim adoCon As OleDbConnection = New OleDbConnection(ConStr)
        Dim adoCmd As OleDbCommand = New OleDbCommand()
        adoCmd.Connection = adoCon
        adoCon.Open()
        adoCmd.CommandText = "Select ManufacturerID FROM Manufacturer WHERE Manufacturer =?"
        adoCmd.Parameters.AddWithValue("?", If(Manufacturer, String.Empty))
        Return adoCmd.ExecuteScalar()

    End Function
    ''' <summary>
    ''' Copies the symbol links of one source model to the destination model whose ID is
    ''' InsertedModelCode. The source ModelCodeID is found by model code. An unknown code makes
    ''' ExecuteScalar return Nothing, which becomes 0, so only links stored under ID 0 would be
    ''' read. The source connection is closed before oConn is pointed at the destination, because
    ''' both use the one shared field.
    ''' </summary>
    Public Sub ImportSymbolsLinkedToModelData(ByVal modelcode As String, ByVal InsertedModelCode As String, ByVal libraryID As Integer)
        Dim ConStr As String
        Dim cmd As OleDbCommand
        Dim SymbolNameList As New List(Of String)
        Dim LibraryIDList As New List(Of Integer)
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select ModelCodeID from Components where ModelCode=?"
        cmd = New OleDbCommand(sql_Component, oConn)
        cmd.Parameters.AddWithValue("?", If(modelcode, String.Empty))
        Dim modelcodeID As Integer = cmd.ExecuteScalar
        sql_Component = "Select SymbolName,LibraryID from SymbolComponentLink where ModelCodeID=" & modelcodeID & ""
        Dim symbolCompLinktable As DataTable = New DataTable
        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
            oradapter.Fill(symbolCompLinktable)
        End Using
        Dim indx As Integer
        For indx = 0 To symbolCompLinktable.Rows.Count - 1
            ' Symbol names and library IDs are buffered here so the source connection can close
            ' before the destination one opens. Only the names are used below.
            SymbolNameList.Add(symbolCompLinktable.Rows(indx).Item(0))
            LibraryIDList.Add(symbolCompLinktable.Rows(indx).Item(1))
        Next

        oConn.Close()
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim CheckAvailability As DataTable

        Dim i As Integer
        For i = 0 To SymbolNameList.Count - 1
            ' Each symbol is checked on its own, so a model gets every source symbol it lacks.
            sql_Component = "Select SymbolName from SymbolComponentLink where ModelCodeID=? and SymbolName=?"
            CheckAvailability = New DataTable
            Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
                ' InsertedModelCode must hold a whole number. CInt("42") gives 42, while
                ' non-numeric text throws InvalidCastException and ends the import.
                oradapter.SelectCommand.Parameters.AddWithValue("?", CInt(InsertedModelCode))
                oradapter.SelectCommand.Parameters.AddWithValue("?", SymbolNameList(i))
                oradapter.Fill(CheckAvailability)
            End Using
            If CheckAvailability.Rows.Count = 0 Then
                Dim Command As New OleDbCommand

                Command.Connection = oConn
                ' New links take the libraryID argument rather than the LibraryID stored with the
                ' source link, so every symbol added in one call lands in the same library.
                Command.CommandText = "Insert Into SymbolComponentLink(SymbolName,ModelCodeID,LibraryId) Values(?,?," & libraryID & ")"
                Command.Parameters.AddWithValue("?", SymbolNameList(i))
                Command.Parameters.AddWithValue("?", CInt(InsertedModelCode))
                Command.ExecuteNonQuery()
            End If

        Next
        SymbolNameList = Nothing
        LibraryIDList = Nothing
        oConn.Close()

    End Sub
    ''' <summary>
    ''' Copies the accessories of one source model to the destination model InsertedModelCode. For
    ''' each accessory it reuses any destination component with the same model code, or else inserts
    ''' a copy of the source row. It then adds a ComponentAccessories link with quantity 1 and
    ''' copies the accessory's non-blank properties. When the source model has no accessories, the
    ''' method returns right after the first queries.
    ''' </summary>
    Public Sub ImportAccessories(ByVal modelcode As String, ByVal InsertedModelCode As String)
        Dim ConStr As String
        Dim cmd As OleDbCommand
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()

        Dim sql_Component As String = "Select ModelCodeID from Components where ModelCode=?"
        cmd = New OleDbCommand(sql_Component, oConn)
        cmd.Parameters.AddWithValue("?", If(modelcode, String.Empty))

        Dim modelcodeID As Integer = cmd.ExecuteScalar
        sql_Component = "Select AccessoryModelCodeID from ComponentAccessories where ModelCodeID=" & modelcodeID & ""
        cmd = New OleDbCommand(sql_Component, oConn)
        Dim accessorytable As DataTable = New DataTable

        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
            oradapter.Fill(accessorytable)
        End Using
        If accessorytable.Rows.Count > 0 Then
            ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\ComponentData.mdb"
            Dim oConnNew As OleDbConnection
            oConnNew = New OleDbConnection(ConStr)
            oConnNew.Open()
            Dim indy As Integer
            For indy = 0 To accessorytable.Rows.Count - 1
                ' Accessory rows whose AccessoryModelCodeID is 0 are passed over.
                If accessorytable.Rows(indy).Item(0) <> 0 Then
                    Dim data As DataTable = New DataTable
                    ' The Select * row is read by position: 0 ModelCodeID, 1 ModelCode, 2
                    ' Description, 3 ManufacturerID, 4 ComponentTypeID, 5 BaseModel and 6
                    ' ApplicationID, as the INSERT below maps them. Rows(0) throws when the
                    ' accessory ID has no source component.
                    sql_Component = "Select * from Components where ModelCodeID=" & accessorytable.Rows(indy).Item(0)

                    Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
                        oradapter.Fill(data)
                    End Using
                    Dim ModelProperty As HyDrawSystem.Properties

                    Dim AccmvarComponentData As New HyDrawDataManger.ComponentData("", Nothing)
                    Dim Path As String = SourceDataPath & "\ComponentData.mdb"
                    ' Properties are read from the source database before anything is written. The
                    ' call uses the current unit type, the model code, the source ModelCodeID and
                    ' the ComponentTypeID. The properties are applied to the destination row only
                    ' after that row is found or created.
                    ModelProperty = AccmvarComponentData.GetModelPropertiesImport(data.Rows(0).Item(1), AccmvarComponentData.GetCurrentDataUnitType(), data.Rows(0).Item(0), data.Rows(0).Item(4), Path)
                    ' An accessory with an empty model code gets no destination row, no link and
                    ' no properties.
                    If data.Rows(0).Item(1) <> "" Then
                        Dim sqlCheck As String = "Select * from Components where modelcode=?"
                        Dim dataCheck As DataTable = New DataTable
                        Dim finaldataCheck As DataTable = New DataTable
                        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlCheck, oConnNew)
                            oradapter.SelectCommand.Parameters.AddWithValue("?", data.Rows(0).Item(1))
                            oradapter.Fill(dataCheck)
                        End Using
                        ' Every destination row with the same model code gets a link. If the code
                        ' appears twice there, the model gets two accessory links.
                        If dataCheck.Rows.Count > 0 Then
                            Dim indx As Integer
                            For indx = 0 To dataCheck.Rows.Count - 1
                                Dim AccModelCodeID As Integer = dataCheck.Rows(indx).Item(0)


                                Dim Command_Add_Accessory As New OleDbCommand

                                Command_Add_Accessory.Connection = oConnNew
                                Command_Add_Accessory.CommandText = "Insert Into ComponentAccessories(ModelCodeID,AccessoryModelCodeID, Qty) Values(?," & AccModelCodeID & "," & 1 & ")"
                                Command_Add_Accessory.Parameters.AddWithValue("?", CInt(InsertedModelCode))
                                Command_Add_Accessory.ExecuteNonQuery()
                            Next
                        Else
                            Dim Command_Insert_Accessory As New OleDbCommand
                            Dim Command_Add_Accessory As New OleDbCommand
                            Command_Insert_Accessory.Connection = oConnNew

                            ' The source ManufacturerID, ComponentTypeID and ApplicationID numbers
                            ' go into the destination row unchanged. The text columns are passed
                            ' as parameters in the order ModelCode, Description, BaseModel.
                            Command_Insert_Accessory.CommandText = "INSERT INTO Components(ModelCode,Description,ManufacturerID,ComponentTypeID,BaseModel,ApplicationID) VALUES(?,?," & data.Rows(0).Item(3) & "," & data.Rows(0).Item(4) & ",?," & data.Rows(0).Item(6) & ")"
                            Command_Insert_Accessory.Parameters.AddWithValue("?", data.Rows(0).Item(1))
                            Command_Insert_Accessory.Parameters.AddWithValue("?", data.Rows(0).Item(2))
                            Command_Insert_Accessory.Parameters.AddWithValue("?", data.Rows(0).Item(5))
                            Command_Insert_Accessory.ExecuteNonQuery()
                            ' The new ModelCodeID is read back by model code because the INSERT
                            ' does not return it. finaldataCheck stays empty in the other branch,
                            ' and the property loop below relies on that to pick its table.
                            Dim sqlSelect As String = "Select ModelCodeID from Components where ModelCode = ?"
                            Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlSelect, oConnNew)
                                oradapter.SelectCommand.Parameters.AddWithValue("?", data.Rows(0).Item(1))
                                oradapter.Fill(finaldataCheck)
                            End Using
                            Command_Insert_Accessory.Parameters.Clear()
                            ' The command object is reused for the link. Its parameters are
                            ' cleared first so that the single ? binds only InsertedModelCode.
                            Command_Insert_Accessory.CommandText = "Insert Into ComponentAccessories(ModelCodeID,AccessoryModelCodeID, Qty) Values(?," & finaldataCheck.Rows(0).Item(0) & "," & 1 & ")"
                            Command_Insert_Accessory.Parameters.AddWithValue("?", CInt(InsertedModelCode))
                            Command_Insert_Accessory.ExecuteNonQuery()
                        End If
                        AccmvarComponentData = New HyDrawDataManger.ComponentData("", Nothing)
                        Dim X As Integer
                        For X = 0 To ModelProperty.Count - 1
                            Dim Accname As String
                            Accname = ModelProperty.Item(X).InternalName
                            ' Identity columns already written on the row itself are skipped.
                            ' Blank values are skipped too, so a property left empty in the source
                            ' never overwrites a destination value.
                            If Accname.ToUpper = "MODELCODE" Or Accname.ToUpper = "BASEMODEL" Or Accname.ToUpper = "DESCRIPTION" Or Accname.ToUpper = "MANUFACTURER" Then
                                Continue For
                            End If

                            If ModelProperty.Item(X).Value.Trim = "" Then
                                Continue For

                            End If
                            ' Properties are attached to the accessory's destination row: the
                            ' one read back into finaldataCheck, or the first one that existed.
                            AccmvarComponentData.UpdatePropertyValueImport(ModelProperty.Item(X).InternalName, If(finaldataCheck.Rows.Count > 0, finaldataCheck, dataCheck).Rows(0).Item(0), ModelProperty.Item(X).Value)
                        Next
                    End If
                End If

            Next
            oConnNew.Close()
            oConn.Close()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Copies the document links of one source model to the destination model InsertedModelCodeID.
    ''' For each linked document it reads the file name, description, subfolder and main folder path
    ''' from the source. It reuses a destination Document row with the same file name, or else adds
    ''' one through mvarComponentData. It then writes a ComponentDocuments row that links the
    ''' document to the model.
    ''' </summary>
    Public Sub ImportDocuments(ByVal ModelCode As String, ByVal InsertedModelCodeID As Integer)
        Dim ConStr As String
        Dim cmd As OleDbCommand
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select ModelCodeID from Components where ModelCode=?"
        cmd = New OleDbCommand(sql_Component, oConn)
        cmd.Parameters.AddWithValue("?", If(ModelCode, String.Empty))
        Dim modelcodeID As Integer = cmd.ExecuteScalar
        sql_Component = "Select DocumentID from ComponentDocuments where ModelCodeID=" & modelcodeID & ""
        cmd = New OleDbCommand(sql_Component, oConn)
        Dim documentTable As DataTable = New DataTable
        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
            oradapter.Fill(documentTable)
        End Using
        If documentTable.Rows.Count > 0 Then
            Dim oConnNew As OleDbConnection
            Dim ConStrNew As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\ComponentData.mdb"
            oConnNew = New OleDbConnection(ConStrNew)
            oConnNew.Open()
            Dim indx As Integer
            For indx = 0 To documentTable.Rows.Count - 1

                ' The four-table join returns FileName, Description, FolderName and FolderPath, in
                ' that order. A document whose description or folder rows are missing returns no
                ' row, so its file name stays empty and the document is skipped.
                sql_Component = "Select Document.FileName,DocumentDescription.Description,DocumentSubFolders.FolderName,DocumentMainFolders.FolderPath from Document,DocumentDescription,DocumentSubFolders,DocumentMainFolders where Document.DescriptionID=DocumentDescription.DescriptionID and Document.SubFolderID=DocumentSubFolders.SubFolderID and DocumentSubFolders.FolderID=DocumentMainFolders.FolderID and Document.DocumentID=" & documentTable.Rows(indx).Item(0) & ""
                Dim DocumentTable_FolderNames As DataTable = New DataTable
                Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
                    oradapter.Fill(DocumentTable_FolderNames)
                End Using

                Dim DocumentFileName As String = String.Empty

                If DocumentTable_FolderNames.Rows.Count > 0 Then
                    DocumentFileName = DocumentTable_FolderNames.Rows(0).Item(0)
                End If
                If DocumentFileName <> String.Empty Then
                    Dim sqlCheck As String = "Select * from Document where FileName=?"
                    Dim dataCheck As DataTable = New DataTable
                    Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlCheck, oConnNew)
                        oradapter.SelectCommand.Parameters.AddWithValue("?", DocumentFileName)
                        oradapter.Fill(dataCheck)
                    End Using

                    Dim DocumentIDNew As Integer = 0
                    If dataCheck.Rows.Count = 0 Then

                        Try
                            Dim FolderpathAvail As Boolean = False
                            ' A folder path that begins with "http" (case-sensitive) sets the flag
                            ' passed to InsertDocuments. A null FolderPath makes this call throw,
                            ' and the empty Catch then skips the insert.
                            If DocumentTable_FolderNames.Rows(0).Item(3).StartsWith("http") = True Then
                                FolderpathAvail = True
                            End If

                            mvarComponentData.InsertDocuments(DocumentTable_FolderNames.Rows(0).Item(0), DocumentTable_FolderNames.Rows(0).Item(1), DocumentTable_FolderNames.Rows(0).Item(2), DocumentTable_FolderNames.Rows(0).Item(3), FolderpathAvail)
                        Catch ex As Exception

                        End Try

                        ' The ID is read by file name whether or not the insert above succeeded.
                        DocumentIDNew = mvarComponentData.GetDocumentID(DocumentTable_FolderNames.Rows(0).Item(0))
                    Else
                        ' Column 0 of the Select * row on Document is taken as its DocumentID.
                        DocumentIDNew = dataCheck.Rows(0).Item(0)
                    End If

                    Dim Command As New OleDbCommand
                    Command.Connection = oConnNew

                    ' Both IDs are Integers, so the concatenated VALUES list holds only digits.
                    Command.CommandText = "Insert Into ComponentDocuments(ModelCodeID,DocumentID) Values(" & InsertedModelCodeID & "," & DocumentIDNew & ")"
                    Command.ExecuteNonQuery()
                End If
            Next
            oConnNew.Close()
            oConn.Close()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Reads the source components with the given model code, then compares their ModelCodeIDs with
    ''' those listed in the destination's ComponentDocuments table. Both reads go through the shared
    ''' oConn, which is reassigned to the destination after the source read.
    ''' </summary>
    Public Sub ImportComponents(ByVal modelcode As String)
        Dim ConStr As String
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select * from Components where ModelCode=?"
        Dim componentTable As DataTable = New DataTable

        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
            oradapter.SelectCommand.Parameters.AddWithValue("?", If(modelcode, String.Empty))
            oradapter.Fill(componentTable)
        End Using

        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()

        Dim sqlMainCategory As String = "Select ModelCodeID from ComponentDocuments"
        Dim mainCat As OleDbCommand = New OleDbCommand(sqlMainCategory, oConn)
        Dim maincategory As DataTable = New DataTable
        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlMainCategory, oConn)
            oradapter.Fill(maincategory)
        End Using

        Dim i As Integer

        ' A source model with several document links in the destination matches once per link row.
        For i = 0 To componentTable.Rows.Count - 1
            Dim x As Integer
            For x = 0 To maincategory.Rows.Count - 1
                If componentTable.Rows(i).Item(0) = maincategory.Rows(x).Item(0) Then
                    Dim Command As New OleDbCommand
                    Command.Connection = oConn

                    Command.CommandText = "Update Components Set Description='" & componentTable.Rows(i).Item(2) & "' , ManufacturerID=" & componentTable.Rows(i).Item(3) & ",ComponentTypeID=" & componentTable.Rows(i).Item(4) & ",BaseModel=" & componentTable.Rows(i).Item(5) & ", ApplicationID=" & componentTable.Rows(i).Item(6) & "Where ModelCodeID=" & maincategory.Rows(x).Item(0) & ""

                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Returns the accessories of a model in Path's ComponentData.mdb, with columns ModelCode,
    ''' Description, Manufacturer (the name), ModelCodeID, ComponentTypeID and Qty. The joins are
    ''' inner, so an accessory whose ManufacturerID has no Manufacturer row is left out. oConn is
    ''' closed before the filled table is returned.
    ''' </summary>
    Public Function GetLinkAccessoryData(ByVal modelCodeID As Integer, ByVal path As String) As DataTable
        Dim ConStr As String
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & path & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select  ModelCode,Description,Manufacturer,Components.ModelCodeID,ComponentTypeID,ComponentAccessories.Qty from Components,Manufacturer,ComponentAccessories "
        sql_Component = sql_Component & " Where  Manufacturer.ManufacturerID = Components.ManufacturerID and Components.ModelCodeID = ComponentAccessories.AccessoryModelCodeID And  ComponentAccessories.ModelCodeID = " & modelCodeID
        Dim accdataTable As DataTable = New DataTable

        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
            oradapter.Fill(accdataTable)
        End Using
        oConn.Close()
        GetLinkAccessoryData = accdataTable

    End Function
    ''' <summary>
    ''' Copies CAD file links in the same way ImportDocuments copies documents, but against
    ''' GeometryData.mdb. The ModelCodeID comes from the source ComponentData.mdb. That connection
    ''' is then closed and oConn is reopened on the source GeometryData.mdb, where ComponentCADFile
    ''' keys files by CompID.
    ''' </summary>
    Public Sub ImportCADFiles(ByVal ModelCode As String, ByVal InsertedModelCodeID As Integer)
        Dim ConStr As String
        Dim cmd As OleDbCommand
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select ModelCodeID from Components where ModelCode=?"
        cmd = New OleDbCommand(sql_Component, oConn)
        cmd.Parameters.AddWithValue("?", If(ModelCode, String.Empty))
        Dim modelcodeID As Integer = cmd.ExecuteScalar
        oConn.Close()
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\GeometryData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        sql_Component = "Select FileID from ComponentCADFile where CompID=" & modelcodeID & ""
        cmd = New OleDbCommand(sql_Component, oConn)
        Dim DocumentTable As DataTable = New DataTable
        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
            oradapter.Fill(DocumentTable)
        End Using
        If DocumentTable.Rows.Count > 0 Then
            Dim oConnNew As OleDbConnection
            Dim ConStrNew As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\GeometryData.mdb"
            oConnNew = New OleDbConnection(ConStrNew)
            oConnNew.Open()
            Dim indx As Integer
            For indx = 0 To DocumentTable.Rows.Count - 1

                ' The join returns FileName, CategoryName, FolderName and FolderPath, in that
                ' order. A file without matching category or folder rows returns nothing and is
                ' skipped.
                sql_Component = "Select CADFiles.FileName,Category.CategoryName,SubFolders.FolderName,FolderPath.FolderPath from CADFiles,Category,SubFolders,FolderPath where CADFiles.CategoryID=Category.CategoryID and CADFiles.SubFolderID=SubFolders.SubFolderID and SubFolders.FolderID=FolderPath.ID and CADFiles.ID=" & DocumentTable.Rows(indx).Item(0) & ""
                Dim DocumentTable_FolderNames As DataTable = New DataTable
                Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sql_Component, oConn)
                    oradapter.Fill(DocumentTable_FolderNames)
                End Using
                Dim DocumentFileName As String = String.Empty

                If DocumentTable_FolderNames.Rows.Count > 0 Then
                    DocumentFileName = DocumentTable_FolderNames.Rows(0).Item(0)
                End If
                ' Unlike ImportDocuments, a name made only of spaces also counts as blank here.
                If DocumentFileName.Trim <> "" Then
                    Dim sqlCheck As String = "Select * from CADFiles where FileName=?"
                    Dim dataCheck As DataTable = New DataTable
                    Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlCheck, oConnNew)
                        oradapter.SelectCommand.Parameters.AddWithValue("?", DocumentFileName)
                        oradapter.Fill(dataCheck)
                    End Using
                    Dim DocumentIDNew As Integer = 0
                    If dataCheck.Rows.Count = 0 Then

                        Try
                            Dim FolderpathAvail As Boolean = False
                            If DocumentTable_FolderNames.Rows(0).Item(3).StartsWith("http") = True Then
                                FolderpathAvail = True
                            End If
                            ' InsertGeometry receives the folder path before the subfolder name,
                            ' which is the reverse of the argument order InsertDocuments gets in
                            ' ImportDocuments.
                            mvrGeometry.InsertGeometry(DocumentTable_FolderNames.Rows(0).Item(0), DocumentTable_FolderNames.Rows(0).Item(1), DocumentTable_FolderNames.Rows(0).Item(3), DocumentTable_FolderNames.Rows(0).Item(2), FolderpathAvail)
                        Catch ex As Exception

                        End Try

                        DocumentIDNew = mvrGeometry.GetGeometryId(DocumentTable_FolderNames.Rows(0).Item(0))
                    Else
                        DocumentIDNew = dataCheck.Rows(0).Item(0)
                    End If

                    Dim Command As New OleDbCommand
                    Command.Connection = oConnNew

                    ' CompID takes the destination model ID, and FileID takes either the reused or
                    ' the newly added CADFiles ID.
                    Command.CommandText = "Insert into ComponentCADFile(CompID,FileID) Values(" & InsertedModelCodeID & "," & DocumentIDNew & ")"
                    Command.ExecuteNonQuery()
                End If
            Next
            oConnNew.Close()
            oConn.Close()
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Looks up a ComponentTypeID by type name within one application in Path's ComponentData.mdb.
    ''' A missing type makes ExecuteScalar return Nothing, which becomes 0. When several rows match,
    ''' the first row returned wins.
    ''' </summary>
    Public Function GetCompTypeIDFromCompType(ByVal CompType As String, ByVal ApplicationId As Integer, ByVal Path As String) As Integer
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\ComponentData.mdb"
        Dim adoCon As OleDbConnection = New OleDbConnection(ConStr)
        adoCon.Open()
        Dim sql As String = "Select ComponentTypeID"
        sql = sql & " from ComponentTypes"
        sql = sql & " where componenttype=?"
        sql = sql & " and ApplicationID=" & ApplicationId
        Dim cmd As OleDbCommand = New OleDbCommand(sql, adoCon)
        cmd.Parameters.AddWithValue("?", If(CompType, String.Empty))
        Dim ID As Integer
        ID = cmd.ExecuteScalar
        adoCon.Close()
        Return ID
    End Function
    ''' <summary>
    ''' Returns the DocumentID for a file name in Path's ComponentData.mdb, or 0 when no Document
    ''' row has that name.
    ''' </summary>
    Public Function GetDocumentID(ByVal FileName As String, ByVal Path As String) As Integer
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\ComponentData.mdb"
        Dim adoCon As OleDbConnection = New OleDbConnection(ConStr)
        adoCon.Open()
        Dim sql As String = "Select DocumentID from Document where FileName=?"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, adoCon)
        cmd.Parameters.AddWithValue("?", If(FileName, String.Empty))
        Dim ID As Integer
        ID = cmd.ExecuteScalar
        adoCon.Close()
        Return ID
    End Function
    ''' <summary>
    ''' Returns the DescriptionID stored on the Document row with this file name, or 0 when the file
    ''' is absent.
    ''' </summary>
    Public Function GetDescriptionID(ByVal FileName As String, ByVal Path As String) As Integer
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\ComponentData.mdb"
        Dim adoCon As OleDbConnection = New OleDbConnection(ConStr)
        adoCon.Open()
        Dim sql As String = "Select DescriptionID from Document where FileName=?"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, adoCon)
        cmd.Parameters.AddWithValue("?", If(FileName, String.Empty))
        Dim ID As Integer
        ID = cmd.ExecuteScalar
        adoCon.Close()
        Return ID
    End Function
    ''' <summary>
    ''' Reads CategoryID from Path's GeometryData.mdb, not ComponentData.mdb. The result is 0 when
    ''' the category name is absent.
    ''' </summary>
    Public Function GetCategoryID(ByVal Category As String, ByVal Path As String) As Integer
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path & "\GeometryData.mdb"
        Dim adoCon As OleDbConnection = New OleDbConnection(ConStr)
        adoCon.Open()
        Dim sql As String = "Select CategoryID From Category where CategoryName=?"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, adoCon)
        cmd.Parameters.AddWithValue("?", If(Category, String.Empty))
        Dim ID As Integer
        ID = cmd.ExecuteScalar
        adoCon.Close()
        Return ID
    End Function
    ''' <summary>
    ''' Runs two lookups in the source: file name to DocumentID, then DocumentID to ModelCodeID. An
    ''' unknown file name gives DocumentID 0, so the second query searches links stored under 0, and
    ''' a missing link also gives 0. When several models link to one document, the first row the
    ''' database returns is used.
    ''' </summary>
    Public Function GetModelCodeIDFromDocumentFileName(ByVal FileName As String) As Integer
        Dim ConStr As String
        Dim cmd As OleDbCommand
        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select DocumentID from Document where FileName=?"
        cmd = New OleDbCommand(sql_Component, oConn)
        cmd.Parameters.AddWithValue("?", If(FileName, String.Empty))
        Dim DocumentID As Integer = cmd.ExecuteScalar
        sql_Component = "Select ModelCodeID from ComponentDocuments where DocumentID=" & DocumentID & ""
        cmd = New OleDbCommand(sql_Component, oConn)
        Dim ModelCodeID As Integer = cmd.ExecuteScalar
        oConn.Close()
        Return ModelCodeID
    End Function
    ''' <summary>
    ''' Returns the CADFiles ID for the file name, and 0 when the file is absent.
    ''' </summary>
    Public Function GetCADFileIDFromCADFileName(ByVal FileName As String) As Integer
        ' Reads the source GeometryData.mdb through the shared oConn and closes it before
        ' returning. When several rows share the name, the first row returned wins.
        Dim cmd As OleDbCommand
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\GeometryData.mdb"
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Dim sql_Component As String = "Select ID from CADFiles where FileName=?"
        cmd = New OleDbCommand(sql_Component, oConn)
        cmd.Parameters.AddWithValue("?", If(FileName, String.Empty))
        Dim Id As Integer = cmd.ExecuteScalar
        oConn.Close()
        Return Id
    End Function
    ''' <summary>
    ''' Builds DesModelCodeIDList, a map from destination ModelCodeID to source LibraryID, for the
    ''' rows of modelData (column 0 is ModelCodeID and column 1 is LibraryID, as
    ''' GetModelDataLinkedToSymbol returns them). Each source component is read through the shared
    ''' oConn, which the caller must already have opened on the source database. When the
    ''' destination already has the model code, its row is overwritten with the source's
    ''' description, manufacturer, type, base model and application values. The map is replaced at
    ''' the start of each call.
    ''' </summary>
    Public Sub UpdateAllModelCodeLinkToSymbolToDestination(ByVal modelData As DataTable)
        DesModelCodeIDList = New Dictionary(Of Integer, Integer)
        Dim index As Integer
        For index = 0 To modelData.Rows.Count - 1
            Dim sqlModelCode As String = "Select * from Components where ModelCodeID =" & modelData.Rows(index).Item(0)
            Dim modelTable As DataTable = New DataTable
            Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlModelCode, oConn)
                oradapter.Fill(modelTable)
            End Using
            ' Rows(0) throws when the source has no component with this ID. That exception ends
            ' the caller's whole loop through its Catch.
            Dim SourceModelCode As String = modelTable.Rows(0).Item(1)
            Dim SourceDescription As String = modelTable.Rows(0).Item(2)
            Dim SourceManufacturer As String = modelTable.Rows(0).Item(3)
            Dim SourceCompTypeID As String = modelTable.Rows(0).Item(4)
            Dim SourceAppID As String = modelTable.Rows(0).Item(6)
            Dim SourceBaseModel As String = modelTable.Rows(0).Item(5)
            Dim mvarComponentData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("", Nothing)
            ' The destination here is the ComponentData.mdb under oUtility.DataPath, not
            ' DestinationDataPath. IsModelCodeExists and getModelCodeIDbyModelCode are called on a
            ' new ComponentData instance.
            Dim Path As String = oUtility.DataPath & "\ComponentData.mdb"

            Dim oConnNew As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & Path)
            Dim Command As New OleDbCommand

            Command.Connection = oConnNew
            oConnNew.Open()
            Dim modelcodeID As String = Nothing
            If mvarComponentData.IsModelCodeExists(SourceModelCode) Then
                modelcodeID = mvarComponentData.getModelCodeIDbyModelCode(SourceModelCode)
                Command.CommandText = "UPDATE Components SET ModelCode=?,Description=?,ManufacturerID=" & SourceManufacturer & ",ComponentTypeID=" & SourceCompTypeID & ",BaseModel=?,ApplicationID=" & SourceAppID & " WHERE ModelCodeID=" & modelcodeID & ""
                Command.Parameters.AddWithValue("?", SourceModelCode)
                Command.Parameters.AddWithValue("?", SourceDescription)
                Command.Parameters.AddWithValue("?", SourceBaseModel)
                Command.ExecuteNonQuery()
            End If
            Command.Parameters.Clear()
            Command.CommandText = "Select ModelCodeID from Components Where ModelCode =?"
            Command.Parameters.AddWithValue("?", SourceModelCode)
            Dim dr As OleDbDataReader = Command.ExecuteReader
            ' When several rows share the model code, the loop leaves the last one read in
            ' modelcodeID.
            While dr.Read
                modelcodeID = dr.Item(0)
            End While
            ' Dictionary.Add throws ArgumentException on a repeated key. Two source rows that
            ' resolve to the same destination ModelCodeID therefore fail here. A model that the
            ' destination lacks is left out, so no symbol is linked to it: modelcodeID starts
            ' each row as Nothing.
            If modelcodeID IsNot Nothing Then DesModelCodeIDList.Add(modelcodeID, modelData.Rows(index).Item(1))
            mvarComponentData = Nothing
            oConnNew.Close()
        Next
    End Sub
    ''' <summary>
    ''' Imports the model links of each symbol in DrawingNamesColl. The shared oConn is opened on
    ''' the source here and stays open for GetModelDataLinkedToSymbol and
    ''' UpdateAllModelCodeLinkToSymbolToDestination, which both read through it. For each symbol,
    ''' UpdateAll must run first because it fills DesModelCodeIDList, which
    ''' UpdateImportModelDataLinkedToSymbol then writes. Any exception stops the remaining symbols,
    ''' is logged, and is reported in a single message box.
    ''' </summary>
    Public Sub ImportmodelDataLinkedtoSymbols(ByVal DrawingNamesColl As Collection, ByVal LibraryName As String)
        Try
            Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & SourceDataPath & "\ComponentData.mdb"
            oConn = New OleDbConnection(ConStr)
            oConn.Open()
            ' A Visual Basic Collection indexes from 1, which is why the loop runs from 1 To
            ' Count.
            For idx As Integer = 1 To DrawingNamesColl.Count
                Dim oNewTable As DataTable = GetModelDataLinkedToSymbol(DrawingNamesColl(idx), oConn)
                If oNewTable.Rows.Count > 0 Then
                    'Update all modelcodeID  based on Modelcode in DestinationMDB
                    UpdateAllModelCodeLinkToSymbolToDestination(oNewTable)
                    UpdateImportModelDataLinkedToSymbol(oNewTable, DrawingNamesColl(idx))
                End If
            Next
        Catch ex As Exception
            log(oresmanager.GetString("ExceptionInImportComponents") + ex.Message.ToString)
            MsgBox(oresmanager.GetString("ErrorInImportViewLogFile"), , DialogCaption)
        Finally
            oConn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the ModelCodeID and LibraryID rows linked to one symbol name. It reads through the
    ''' connection passed in, which must already be open; the parameter hides the shared oConn.
    ''' </summary>
    Public Function GetModelDataLinkedToSymbol(ByVal symbolName As String, ByVal oConn As OleDbConnection) As DataTable
        Dim SqlCmd As String = "Select ModelCodeID , LibraryID from SymbolComponentLink where SymbolName =?"
        Dim oTable As New DataTable
        Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(SqlCmd, oConn)
            oradapter.SelectCommand.Parameters.AddWithValue("?", If(symbolName, String.Empty))
            oradapter.Fill(oTable)
        End Using
        Return oTable

    End Function
    ''' <summary>
    ''' Wraps the text in single quotes without other changes, so abc becomes 'abc'.
    ''' </summary>
    Public Function AddQuotes(ByVal oStr As String) As String
        Return "'" & oStr & "'"
    End Function
    ''' <summary>
    ''' Fills a DataTable named TableName from the destination ComponentData.mdb through the shared
    ''' oConn. An OleDbException returns the table as it stands, usually empty. Other exceptions
    ''' reach the caller.
    ''' </summary>
    Private Function FillUsingAdapterAndReturnDataTable(ByVal sqlselectCommand As String, ByVal TableName As String) As DataTable
        Dim oTable As New DataTable(TableName)
        Try
            Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & DestinationDataPath & "\ComponentData.mdb"
            oConn = New OleDbConnection(ConStr)
            oConn.Open()
            Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(sqlselectCommand, oConn)
                oradapter.Fill(oTable)
            End Using
            Return oTable
        Catch ex As OleDbException
            Return oTable
        End Try

    End Function
    ''' <summary>
    ''' Returns the ComponentType names (column 1) for one application: types without symbols when
    ''' Accessories is True, and types with symbols otherwise. For example, three matching rows give
    ''' a three-element array with upper bound 2. Errors and an empty result both return Nothing
    ''' rather than an empty array, so callers must test for Nothing.
    ''' </summary>
    Public Function GetComponentTypeList(ByVal applicationID As Integer, ByVal Accessories As Boolean) As String()
        Dim oCompTypeTable As DataTable = Nothing
        Try
            If Accessories Then
                oCompTypeTable = GetComponentTypeAcce(applicationID)
            Else
                oCompTypeTable = GetComponentTypesWithSymbol(applicationID)
            End If
        Catch ex As Exception
        End Try
        If Not oCompTypeTable Is Nothing Then
            If oCompTypeTable.Rows.Count > 0 Then
                Dim oStrArray(oCompTypeTable.Rows.Count - 1) As String
                For idx As Integer = 0 To oCompTypeTable.Rows.Count - 1
                    oStrArray(idx) = oCompTypeTable.Rows(idx)(1)
                Next
                Return oStrArray
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    Public Function GetComponentTypeAcce(ByVal appID As Integer) As DataTable
        ' Selects only types flagged HasSymbol = False, sorted by name. The column order matches
        ' GetComponentTypesWithSymbol, so GetComponentTypeList can read column 1 from either
        ' table.
        Dim sqlcmd As String = "Select ComponentTypeID,ComponentType,HasSymbol From ComponentTypes Where ApplicationId = " & appID & "and HasSymbol = False order by ComponentType"
        Return FillUsingAdapterAndReturnDataTable(sqlcmd, "ComponentType")
    End Function
    ''' <summary>
    ''' Get all the Component Types that have a Symbol
    ''' </summary>
    ''' <returns>Datatable that returns  the Component Types that have a Symbol</returns>
    ''' <remarks>Gets data from the destination ComponentData.mdb file</remarks>
    Public Function GetComponentTypesWithSymbol(ByVal applicationID As Integer) As DataTable
        ' Results are sorted by ComponentType. Any OleDbException yields an empty table through
        ' the helper.
        Dim oCmd As String = "Select ComponentTypeID,ComponentType,HasSymbol From ComponentTypes Where HasSymbol = True and ApplicationID = " & applicationID & " order by ComponentType"
        Return FillUsingAdapterAndReturnDataTable(oCmd, "ComponentType")
    End Function
    ''' <summary>
    ''' Appends to a fixed log file, making its folder where it is missing, and ignores any write
    ''' error.
    ''' </summary>
    Public Sub log(ByVal str As String)
        Dim strFile As String
        strFile = "C:\VEST\ImportLibrary.log"
        Try
            ' Backslashes are replaced with the platform separator before GetDirectoryName runs.
            ' CreateDirectory does nothing when the folder already exists.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strFile.Replace("\"c, System.IO.Path.DirectorySeparatorChar)))
            Using objWriter As New System.IO.StreamWriter(strFile, True)
                ' Each entry is the local time, a colon and the message, followed by a blank line.
                objWriter.WriteLine(Now & ":" & str & vbNewLine)
                objWriter.Close()
            End Using
        Catch ex As Exception
            Return
        End Try
    End Sub
    ''' <summary>
    ''' Writes DesModelCodeIDList into the destination SymbolComponentLink table for one symbol,
    ''' using its own connection, which hides the shared oConn.
    ''' UpdateAllModelCodeLinkToSymbolToDestination must already have filled the map for this
    ''' symbol. Any error ends the method silently, and the pairs processed before it stay written.
    ''' </summary>
    Public Sub UpdateImportModelDataLinkedToSymbol(ByVal ModelDataTable As DataTable, ByVal SymbolName As String)
        Dim ConStr As String = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & DestinationDataPath & "\ComponentData.mdb"
        Dim oConn As New OleDbConnection(ConStr)
        Dim oCmd As New OleDbCommand
        oCmd.Connection = oConn
        Try
            oConn.Open()
            ' DoEvents lets the window process pending messages before the queries run.
            Application.DoEvents()
            Application.DoEvents()

            Dim strSql As String = "Select SymbolName from SymbolComponentLink where SymbolName =?"
            Dim ch_Availability As DataTable = New DataTable
            Using oradapter As OleDbDataAdapter = New OleDbDataAdapter(strSql, oConn)
                oradapter.SelectCommand.Parameters.AddWithValue("?", If(SymbolName, String.Empty))
                oradapter.Fill(ch_Availability)
            End Using
            oCmd.Connection = oConn
            ' For a symbol that is already linked, each pass rewrites the row that links the
            ' pair's model, and adds one where there is none, so every pair ends up linked.
            If ch_Availability.Rows.Count > 0 Then
                ' Example: with pairs 12→3 and 15→3 and an existing link for 12 only, the update
                ' for 12 changes one row and sets its LibraryID to 3. The update for 15 changes no
                ' rows, so a new row (symbol, 15, 3) is inserted.
                For Each keyPair As KeyValuePair(Of Integer, Integer) In DesModelCodeIDList
                    oCmd.CommandText = "Update SymbolComponentLink Set ModelCodeID=" & keyPair.Key & " , LibraryID=" & keyPair.Value & " where SymbolName=? and ModelCodeID=?"
                    oCmd.Parameters.Clear()
                    oCmd.Parameters.AddWithValue("?", If(SymbolName, String.Empty))
                    oCmd.Parameters.AddWithValue("?", keyPair.Key)
                    If oCmd.ExecuteNonQuery() = 0 Then
                        oCmd.CommandText = "INSERT INTO SymbolComponentLink (SymbolName,ModelCodeID,LibraryID)  VALUES(?," & keyPair.Key & "," & keyPair.Value & ")"
                        oCmd.Parameters.Clear()
                        oCmd.Parameters.AddWithValue("?", If(SymbolName, String.Empty))
                        oCmd.ExecuteNonQuery()
                    End If
                Next

            Else

                ' When the symbol has no links yet, each pair in the map becomes a new row.
                For Each keyPair As KeyValuePair(Of Integer, Integer) In DesModelCodeIDList
                    oCmd.CommandText = "INSERT INTO SymbolComponentLink (SymbolName,ModelCodeID,LibraryID)  VALUES(?," & keyPair.Key & "," & keyPair.Value & ")"
                    oCmd.Parameters.Clear()
                    oCmd.Parameters.AddWithValue("?", If(SymbolName, String.Empty))
                    oCmd.ExecuteNonQuery()
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Creates the folder layout of a symbol library under symbolLibPath: the library folder, its
    ''' MenuData folder holding LibraryName.mdb, and a Symbols folder. It then registers the library
    ''' through oHyDrawGenData. symbolLibPath is refreshed from oUtility.SymbolLibraryPath and kept
    ''' in the shared field that UpdateDateInLastUpdateInfoForDWG reads. Errors are shown in a
    ''' message box.
    ''' </summary>
    Public Sub AddNewLibrary(ByVal LibraryName As String, ByVal ParentLibrary As String)
        Try

            Dim newLibraryfolderCreated As Boolean = False
            Dim ParentApplication As String = String.Empty
            symbolLibPath = oUtility.SymbolLibraryPath
            Dim symbolDataPath As String = symbolLibPath
            If Not System.IO.Directory.Exists(symbolLibPath & "\" & LibraryName) Then
                newLibraryfolderCreated = True
                System.IO.Directory.CreateDirectory(symbolLibPath & "\" & LibraryName)
            End If
            If Not System.IO.Directory.Exists(symbolLibPath & "\" & LibraryName & "\MenuData") Then
                System.IO.Directory.CreateDirectory(symbolLibPath & "\" & LibraryName & "\MenuData")
            End If

            Dim symbolMDBPath As String = symbolLibPath & "\" & LibraryName & "\MenuData\" & LibraryName & ".mdb"
            ' The template database is copied only when this call created the library folder
            ' itself. In that case MenuData is new as well, so the target file cannot already
            ' exist. An existing library folder keeps whatever database it already holds.
            If newLibraryfolderCreated Then
                System.IO.File.Copy(My.Application.Info.DirectoryPath & "\Templates\SymbolLibraryTemplate.mdb", symbolMDBPath)
            End If

            If Not System.IO.Directory.Exists(symbolLibPath & "\" & LibraryName & "\Symbols") Then
                System.IO.Directory.CreateDirectory(symbolLibPath & "\" & LibraryName & "\Symbols")
            End If
            ' Registration runs whether or not the folders were new.
            oHyDrawGenData.AddLibrary(LibraryName, LibraryName & ".mdb", LibraryName, 1, 0, 0)
            If ParentApplication.Trim <> String.Empty Then
                Dim mvarComponentData As HyDrawDataManger.ComponentData = New HyDrawDataManger.ComponentData("", Nothing)
                Dim rs As DataTable = mvarComponentData.GetSymbolsLinkedToManufacturer(ParentApplication, 0)
                mvarComponentData.Dispose()
                mvarComponentData = Nothing

                Dim oLibData As New HyDrawDataManger.LibrariesData(symbolMDBPath, String.Empty, Nothing)
                oLibData.DeleteSymbolNamesExcept(rs)
                oLibData.DeleteUnusedMenuItem()
                oLibData.Dispose()
                oLibData = Nothing
            End If
        Catch ex As Exception
            MsgBox(oresmanager.GetString("FollowingErrorOccurredWhileAddingNewLibrary") & Environment.NewLine & ex.Message, , DialogCaption)
        End Try
    End Sub

    ''' <summary>
    ''' Stamps the library database at symbolLibPath\LibraryName\MenuData\DataBaseName:
    ''' Server_Time_DWG gets updateDate and Update_Client_Time_DWG gets the current time.
    ''' LibraryName here is the shared field, not a parameter. The connection opens outside the Try,
    ''' so a failure to open reaches the caller.
    ''' </summary>
    Public Function UpdateDateInLastUpdateInfoForDWG(ByVal updateDate As DateTime) As Boolean
        Dim sqlCmd As String
        Dim ConStr As String
        Dim adoCmd As OleDbCommand
        ' A DateTimeFormatInfo created with New is culture-independent. Dates therefore print as
        ' month/day/year with 24-hour time, the order Access reads inside # delimiters, whatever
        ' the machine's regional settings.
        Dim localeInfo As Globalization.DateTimeFormatInfo = New Globalization.DateTimeFormatInfo()

        ConStr = "Provider=Microsoft.ACE.OLEDB.12.0; Data Source=" & symbolLibPath & "\" & LibraryName & "\MenuData\" & DataBaseName
        oConn = New OleDbConnection(ConStr)
        oConn.Open()
        Try
            sqlCmd = "Update Last_Update_Info set Update_Date=#" & updateDate.ToString(localeInfo) & "# where Item_Name='Server_Time_DWG'"
            adoCmd = New OleDbCommand(sqlCmd, oConn)
            adoCmd.ExecuteNonQuery()
            sqlCmd = "Update Last_Update_Info set Update_Date=#" & Date.Now.ToString(localeInfo) & "# where Item_Name='Update_Client_Time_DWG'"
            adoCmd = New OleDbCommand(sqlCmd, oConn)
            adoCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' An UPDATE that matches no rows does not throw, so this branch runs only when a
            ' statement fails, for example when the table is missing. It then creates the table
            ' and inserts four rows: the two DWG items plus Server_Time and Update_Client_Time.
            ' Errors here, such as the table already existing, are ignored.
            Try
                sqlCmd = "Create table Last_Update_Info(Item_Name char(25),Update_Date Date)"
                adoCmd = New OleDbCommand(sqlCmd, oConn)
                adoCmd.ExecuteNonQuery()
                sqlCmd = "Insert into Last_Update_Info  (Item_Name, Update_Date) values('Server_Time',#" & updateDate.ToString(localeInfo) & "#)"
                adoCmd = New OleDbCommand(sqlCmd, oConn)
                adoCmd.ExecuteNonQuery()

                sqlCmd = "Insert into Last_Update_Info  (Item_Name, Update_Date) values('Update_Client_Time',#" & Date.Now.ToString(localeInfo) & "#)"
                adoCmd = New OleDbCommand(sqlCmd, oConn)
                adoCmd.ExecuteNonQuery()

                sqlCmd = "Insert into Last_Update_Info  (Item_Name, Update_Date) values('Server_Time_DWG',#" & updateDate.ToString(localeInfo) & "#)"
                adoCmd = New OleDbCommand(sqlCmd, oConn)
                adoCmd.ExecuteNonQuery()

                sqlCmd = "Insert into Last_Update_Info  (Item_Name, Update_Date) values('Update_Client_Time_DWG',#" & Date.Now.ToString(localeInfo) & "#)"
                adoCmd = New OleDbCommand(sqlCmd, oConn)
                adoCmd.ExecuteNonQuery()
            Catch

            End Try

        End Try
        oConn.Close()
    End Function
End Module
