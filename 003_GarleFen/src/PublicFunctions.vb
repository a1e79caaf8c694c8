' Wraps the HyDrawDataService WCF client so the symbol-library update code can ask the server for
' component types, update counts, symbol dates and paths, images, menu data, Visio files and
' database tables. OpenClient builds the configured client, applies proxy settings through
' ProxyChecking, sets the service user name and password from settings and opens it. The query
' methods then all work through that one client field, and CloseClient closes and drops it, so
' queries belong between OpenClient and CloseClient. Failures of the service calls are reported
' rather than thrown: the methods catch them, set ExceptionOccurred, keep the exception in
' ServiceEx and return Nothing, 0 or a default value.
Imports System.Net
Imports System.ServiceModel
Imports VestLocalization

Public Class PublicFunctions
    ''' <summary>
    ''' Filled in the constructor from the localized resource string "HydrawUpdateSymbolLibrary".
    ''' </summary>
    Dim msgboxCaption As String
    ''' <summary>
    ''' Service credentials are read from application settings when the object is created and copied
    ''' onto every client before it is opened.
    ''' </summary>
    Dim userName As String = My.Settings.HyDrawDataServiceUserName
    Dim passWord As String = My.Settings.HyDrawDataServicePassword
    ''' <summary>
    ''' Shared by every query method; it is set only by OpenClient or Testing and reset to Nothing
    ''' by CloseClient.
    ''' </summary>
    Private client As HyDrawDataService.HyDrawDataServiceClient
    Dim oResManager As New ResManager

    Public Sub New()
        msgboxCaption = oResManager.GetString("HydrawUpdateSymbolLibrary")
    End Sub

    ''' <summary>
    ''' Creates a fresh client on every call, replacing any earlier one without closing it. Returns
    ''' True once Open succeeds; on any failure it returns False and hands the exception back
    ''' through the ByRef parameters.
    ''' </summary>
    Public Function OpenClient(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception) As Boolean
        client = HyDrawDataServiceClientConfigurator.GetConfiguredClient()
        Try
            ' Proxy setup runs before Open because it may replace WebRequest.DefaultWebProxy and
            ' its credentials.
            ProxyChecking()
            client.ClientCredentials.UserName.UserName = userName
            client.ClientCredentials.UserName.Password = passWord
            client.Open()
            Return True
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Does the same open sequence as OpenClient, then makes one real service call as a probe and
    ''' discards the result; the Finally always closes the client, so a later query still needs
    ''' OpenClient.
    ''' </summary>
    Public Function Testing() As Boolean
        client = HyDrawDataServiceClientConfigurator.GetConfiguredClient()
        Try
            ProxyChecking()
            client.ClientCredentials.UserName.UserName = userName
            client.ClientCredentials.UserName.Password = passWord
            client.Open()
            Dim TEST = client.GetComponentTypesWithSymbol(1)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
        Finally
            CloseClient()
        End Try

    End Function

    Public Sub CloseClient()

        ' A client in Faulted or Closed state is not closed here, only released below; Close
        ' errors are swallowed so shutdown never raises.
        If client.State = ServiceModel.CommunicationState.Created Or client.State = ServiceModel.CommunicationState.Opened Then

            Try
                client.Close()
            Catch ex As Exception
            End Try
        End If

        ' After this, query methods that reach client inside their Try report a null-reference
        ' failure through ExceptionOccurred.
        client = Nothing

    End Sub
    ''' <summary>
    ''' Uses HyDrawSerialNo and oUtility.Language as they stand outside this method; returns Nothing
    ''' when the call fails, so callers check ExceptionOccurred before using the table.
    ''' </summary>
    Public Function GetComponentTypes(ByRef ExceptionOccurred As Boolean, ApplicationID As Integer, ByRef ServiceEx As Exception) As DataTable
        ExceptionOccurred = False
        Dim datatable As DataTable = Nothing
        Try
            datatable = client.GetComponentTypesWithSymbol_UNI(HyDrawSerialNo, ApplicationID, False, oUtility.Language)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
        End Try
        Return datatable
    End Function
    Public Function GetComponentTypes() As DataTable
        ExceptionOccurred = False
        Dim datatable As DataTable = Nothing
        Try
            datatable = client.GetComponentTypesWithSymbol(1)
        Catch ex As Exception
            ' Logs the channel state so a failure can be told apart from a faulted or closed
            ' client.
            Call log("exc : " + client.State.ToString())
            ExceptionOccurred = True
            ServiceEx = ex
        End Try
        Return datatable
    End Function
    ''' <summary>
    ''' LastModifiedDateOnServer is passed through by reference so the service result can fill it.
    ''' On failure the count is 0, which looks like no updates unless ExceptionOccurred is checked.
    ''' </summary>
    Public Function GetNumberOfUpdates(LibraryName As String, UpdatedServerDateStored As DateTime, ByRef LastModifiedDateOnServer As DateTime) As Integer
        Try
            ExceptionOccurred = False
            Call log("GetNumberOfupdates : " + client.State.ToString())
            GetNumberOfUpdates = client.TotalUpdatedSymbols(LibraryName, UpdatedServerDateStored, LastModifiedDateOnServer)

        Catch ex As Exception
            Call log("exc : " + client.State.ToString())
            ExceptionOccurred = True
            ServiceEx = ex
            GetNumberOfUpdates = 0
        End Try

    End Function

    ''' <summary>
    ''' Makes two calls in order, menu data first and then images. If the image call fails,
    ''' tempMenuDataTable may already hold the new menu table while the returned list is Nothing.
    ''' </summary>
    Public Function FetchImageAndMenudataServices(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, LibraryName As String, ByRef tempMenuDataTable As DataTable, UpdatedServerDate As Date, DiskID As String) As ComponentModel.BindingList(Of HyDrawDataService.ImageData)
        ExceptionOccurred = False

        ' Starts as an empty list; it is replaced by a list wrapping the service array on success
        ' and set to Nothing on failure, so Nothing means error and an empty list means no images.
        Dim tempImageData As New ComponentModel.BindingList(Of HyDrawDataService.ImageData)

        Try
            tempMenuDataTable = client.FetchMenuDataTable(HyDrawSerialNo, LibraryName, DiskID)
            tempImageData = New ComponentModel.BindingList(Of HyDrawDataService.ImageData)(client.FetchImages(LibraryName, UpdatedServerDate))

        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            tempImageData = Nothing
        End Try
        Return tempImageData

    End Function
    ''' <summary>
    ''' CollArray and IsWholeLibUpdated are passed straight to the service, which decides which
    ''' Visio files to return; the result is wrapped in a BindingList for binding.
    ''' </summary>
    Public Function FetchUpdatedVisioFilesServices(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, Libraryname As String, CollArray As Object(), IsWholeLibUpdated As Boolean, UpdatedServerDate As Date, IsVisioFile As Boolean) As ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False
        Dim VisioFileData As New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        Try

            VisioFileData = New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchUpdatedVisioFiles(Libraryname, CollArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile))
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            VisioFileData = Nothing
        End Try
        Return VisioFileData
    End Function
    ''' <summary>
    ''' UpdatedServerDate is ByRef so the server date the service returns comes back to the caller
    ''' along with the table.
    ''' </summary>
    Public Function FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, librarayName As String, CollArray As Object, IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, DiskID As String) As DataTable
        Dim DatabaseData As New DataTable
        ExceptionOccurred = False

        Try
            ' The DataTable created above is replaced by the service result, or by Nothing in the
            ' catch, so the caller never receives that initial empty table.
            DatabaseData = client.FetchDatabaseForModifiedSymbolsAndServerDate(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
        Catch ex As Exception

            ExceptionOccurred = True
            ServiceEx = ex
            DatabaseData = Nothing
        End Try
        Return DatabaseData
    End Function
    ''' <summary>
    ''' Same pattern as FetchUpdatedVisioFilesServices, but it asks for new drawings named in
    ''' CollDrNamesArray instead of modified ones.
    ''' </summary>
    Public Function FetchNewVisioFilesService(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollDrNamesArray As Object(), IsWholeLibUpdated As Boolean, UpdatedServerDate As Date, IsVisioFile As Boolean) As ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        Dim VisioFileData As New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False

        Try
            VisioFileData = New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchNewVisioFiles(libraryName, CollDrNamesArray, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile))
        Catch ex As Exception

            ExceptionOccurred = True
            ServiceEx = ex
            VisioFileData = Nothing
        End Try
        Return VisioFileData
    End Function
    ''' <summary>
    ''' Counterpart of FetchDatabaseForModifiedSymbolsAndServerDate for new symbols;
    ''' UpdatedServerDate is ByRef for the same reason.
    ''' </summary>
    Public Function FetchDatabaseForNewSymbolsAndServerDate(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, librarayName As String, CollArray As Object(), IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, DiskID As String) As DataTable
        Dim DatabaseData As New DataTable
        ExceptionOccurred = False

        Try
            DatabaseData = client.FetchDatabaseForNewSymbolsAndServerDate(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, UpdatedServerDate, DiskID)
        Catch ex As Exception

            ExceptionOccurred = True
            ServiceEx = ex
            DatabaseData = Nothing
        End Try
        Return DatabaseData

    End Function
    ''' <summary>
    ''' Configures the process-wide web proxy from the stored proxy settings. The locals start empty
    ''' or with defaults and are handed to ReadProxySettings, and the branches below use whatever
    ''' values they hold after that call.
    ''' </summary>
    Public Sub ProxyChecking()
        Dim ProxyAddress As String = ""
        Dim ProxyPort As String = ""
        Dim ProxyUserName As String = ""
        Dim ProxyPassWord As String = ""
        Dim AuthenticationFromCredential As Boolean = False
        Dim UseDefaultCredintials As Boolean = True
        Dim ProxyUri As String = ""
        Dim GLIsProxySiteNeedCredintials As Boolean = False
        Dim IsError As Boolean = False
        Dim oUtility As New HyDrawLibraryManager_Utility.CUtility
        oUtility.ReadProxySettings(ProxyAddress, ProxyPort, ProxyUserName, ProxyPassWord, AuthenticationFromCredential, UseDefaultCredintials)
        oUtility = Nothing
        ' Without credential authentication, the stored user name and password are set on the
        ' existing default proxy only when UseDefaultCredintials is True; otherwise the default
        ' proxy is left as it is.
        If AuthenticationFromCredential = False Then
            If UseDefaultCredintials Then
                Dim C As New NetworkCredential(ProxyUserName, ProxyPassWord)
                WebRequest.DefaultWebProxy.Credentials = C
            End If
        Else

            ' A separate probe client checks whether the service can be reached with the current
            ' proxy before any explicit proxy is built.
            Dim ProxyClient As HyDrawDataService.HyDrawDataServiceClient
            ProxyClient = HyDrawDataServiceClientConfigurator.GetConfiguredClient()
            Try
                If ProxyClient Is Nothing Then
                    ' A missing configured client ends the whole application, not only this sub.
                    System.Windows.Forms.Application.Exit()
                    Exit Sub
                End If

            Catch ex As NullReferenceException
                System.Windows.Forms.Application.Exit()
                Exit Sub
            End Try

            Try
                ProxyClient.ClientCredentials.UserName.UserName = userName
                ProxyClient.ClientCredentials.UserName.Password = passWord
                ProxyClient.Open()
                GLIsProxySiteNeedCredintials = True
            Catch ex As Exception

                ' Only these two exception types, matched by type name, trigger the explicit proxy
                ' below; any other failure leaves the default proxy unchanged.
                If ex.GetType.Name = "ProtocolException" Or ex.GetType.Name = "EndpointNotFoundException" Then
                    IsError = True
                End If
            Finally
                ' The probe is always closed when it was created or opened, so it never outlives
                ' this check.
                If ProxyClient.State = ServiceModel.CommunicationState.Created Or ProxyClient.State = ServiceModel.CommunicationState.Opened Then
                    ProxyClient.Close()
                End If
            End Try

            If IsError Then
                ' With UseDefaultCredintials False, the proxy is built with an empty user name and
                ' password rather than the stored ones.
                If UseDefaultCredintials = False Then
                    ProxyUserName = ""
                    ProxyPassWord = ""
                End If

                If ProxyAddress.Contains("http://") Then
                    ProxyUri = ProxyAddress + ":" + ProxyPort + "/"
                Else
                    ProxyUri = "http://" + ProxyAddress + ":" + ProxyPort + "/"
                End If

                Dim proxyAddress1 As Uri = New Uri(ProxyUri)
                ' The True argument makes the proxy bypass local addresses.
                Dim myProxy As WebProxy = New WebProxy(proxyAddress1, True)
                Dim newCredential As NetworkCredential = New NetworkCredential(ProxyUserName, ProxyPassWord)
                myProxy.Credentials = newCredential

                ' Replaces the default proxy for the whole process, so later web requests use it
                ' too.
                WebRequest.DefaultWebProxy = myProxy

            End If
        End If

        ' Turns off the 100-Continue handshake for every later HTTP request in the process, so
        ' request bodies are sent without waiting for the server's interim reply.
        If (ServicePointManager.Expect100Continue = True) Then
            ServicePointManager.Expect100Continue = False

        End If
    End Sub

    ''' <summary>
    ''' Like FetchImageAndMenudataServices, but the images are chosen from the new and modified
    ''' symbol tables instead of a date. The menu call uses HyDrawSerialNo and DiskID as they stand
    ''' outside this method, not parameters.
    ''' </summary>
    Public Function FetchImageAndMenudataServices_new(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, LibraryName As String, ByRef tempMenuDataTable As DataTable,
                                                      NewDataTable As DataTable, ModifyDatatatble As DataTable,
                                                      NewAndModifiedSymbolsDT As DataTable) As ComponentModel.BindingList(Of HyDrawDataService.ImageData)

        ExceptionOccurred = False

        Dim tempImageData As New ComponentModel.BindingList(Of HyDrawDataService.ImageData)

        Try
            tempMenuDataTable = client.FetchMenuDataTable(HyDrawSerialNo, LibraryName, DiskID)
            tempImageData = New ComponentModel.BindingList(Of HyDrawDataService.ImageData)(client.FetchImages_new(LibraryName, NewDataTable, ModifyDatatatble))

        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            tempImageData = Nothing
        End Try
        Return tempImageData

    End Function

    ''' <summary>
    ''' Takes the modified-symbol table in place of a date; on failure it returns Nothing, as the
    ''' older variant does.
    ''' </summary>
    Public Function FetchUpdatedVisioFilesServices_new(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, Libraryname As String, CollArray As Object(), IsWholeLibUpdated As Boolean, ModifiedSymbolDT As DataTable, IsVisioFile As Boolean) As ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False
        Dim VisioFileData As New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        Try

            VisioFileData = New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchUpdatedVisioFiles_new(Libraryname, CollArray, IsWholeLibUpdated, ModifiedSymbolDT, IsVisioFile))
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            VisioFileData = Nothing
        End Try
        Return VisioFileData
    End Function

    ''' <summary>
    ''' Date-free variant of FetchDatabaseForModifiedSymbolsAndServerDate: the modified-symbol table
    ''' tells the service which rows to return, so no server date is returned.
    ''' </summary>
    Public Function FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, librarayName As String, CollArray As Object(), IsWholeLibUpdated As Boolean, DiskID As String, ModifiedSymbolDT As DataTable) As DataTable
        Dim DatabaseData As New DataTable
        ExceptionOccurred = False

        Try
            DatabaseData = client.FetchDatabaseForModifiedSymbolsAndServerDate_new(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, DiskID, ModifiedSymbolDT)
        Catch ex As Exception

            ExceptionOccurred = True
            ServiceEx = ex
            DatabaseData = Nothing
        End Try
        Return DatabaseData
    End Function

    ''' <summary>
    ''' Sends NewsymbolDT, which is resolved outside this method, as the set of new symbols whose
    ''' Visio files are wanted.
    ''' </summary>
    Public Function FetchNewVisioFilesService_new(ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, libraryName As String, CollDrNamesArray As Object(), IsWholeLibUpdated As Boolean, IsVisioFile As Boolean) As ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        Dim VisioFileData As New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)
        ExceptionOccurred = False

        Try
            VisioFileData = New ComponentModel.BindingList(Of HyDrawDataService.VisioFilesData)(client.FetchNewVisioFiles_new(libraryName, CollDrNamesArray, IsWholeLibUpdated, NewsymbolDT, IsVisioFile))
        Catch ex As Exception

            ExceptionOccurred = True
            ServiceEx = ex
            VisioFileData = Nothing
        End Try
        Return VisioFileData
    End Function

    ''' <summary>
    ''' Also sends NewsymbolDT, so it must hold the new-symbol set before this is called.
    ''' </summary>
    Public Function FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo As String, ByRef ExceptionOccurred As Boolean, ByRef ServiceEx As Exception, librarayName As String, CollArray As Object(), IsWholeLibUpdated As Boolean, DiskID As String) As DataTable
        Dim DatabaseData As New DataTable
        ExceptionOccurred = False
        Try
            DatabaseData = client.FetchDatabaseForNewSymbolsAndServerDate_new(HyDrawSerialNo, librarayName, CollArray, IsWholeLibUpdated, DiskID, NewsymbolDT)
        Catch ex As Exception

            ExceptionOccurred = True
            ServiceEx = ex
            DatabaseData = Nothing
        End Try
        Return DatabaseData

    End Function

    'Function used to detect the  updated symbols in the library where log is maintained
    Public Function GetNumberOfUpdates_new(librarayName As String) As DataTable
        ' Reused as a scratch variable for all three date columns of each row.
        Dim getDateModifiedDataBase As Date
        Dim NumberOfUpdates As New DataTable
        Try
            ExceptionOccurred = False
            NumberOfUpdates = client.GetNumberOfUpdates_newByLibraryName(librarayName)
            'Convert the date created values to universal time value becaue time zone is converting
            For l As Integer = 0 To NumberOfUpdates.Rows.Count - 1
                getDateModifiedDataBase = NumberOfUpdates.Rows(l)("DateCreated")
                NumberOfUpdates.Rows(l)("DateCreated") = getDateModifiedDataBase.ToUniversalTime()
                getDateModifiedDataBase = NumberOfUpdates.Rows(l)("DateModified")
                NumberOfUpdates.Rows(l)("DateModified") = getDateModifiedDataBase.ToUniversalTime()
                getDateModifiedDataBase = NumberOfUpdates.Rows(l)("VESTModified")
                NumberOfUpdates.Rows(l)("VESTModified") = getDateModifiedDataBase.ToUniversalTime()
            Next
            Return NumberOfUpdates

        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' On failure Return Nothing gives the Date default, 01/01/0001 00:00, so callers check
    ''' ExceptionOccurred rather than the value.
    ''' </summary>
    Public Function GetDateModifiedOfSelectedItem(librarayName As String, Dname As String) As Date
        Try
            ExceptionOccurred = False
            GetDateModifiedOfSelectedItem = client.GetDateModifiedOfSelectedItemByLibraryName(librarayName, Dname)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same failure behaviour as GetDateModifiedOfSelectedItem, but it reads the VESTModified date
    ''' instead.
    ''' </summary>
    Public Function GetVESTModifiedOfSelectedItem(librarayName As String, Dname As String) As Date
        Try
            ExceptionOccurred = False
            GetVESTModifiedOfSelectedItem = client.GetVESTModifiedOfSelectedItemByLibraryName(librarayName, Dname)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The failure value 0 becomes the string "0" because the function returns a String.
    ''' </summary>
    Public Function GetCompTypeFromCompTypeID(compID As Integer) As String
        Try
            ExceptionOccurred = False
            GetCompTypeFromCompTypeID = client.GetCompTypeFromCompTypeID(compID)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' The state log runs before the Try, so if client is Nothing the exception reaches the caller
    ''' instead of ExceptionOccurred; on a service failure the result is the string "0".
    ''' </summary>
    Public Function GetComponentTypeID(librarayName As String, Dname As String) As String
        Call log("StartComponentTypeId")
        Call log("Get ComponentTypeID : " + client.State.ToString())
        Try
            ExceptionOccurred = False
            Dim compTypeID As String = client.GetComponentTypeIDByLibraryName(librarayName, Dname)
            Call log("successful ComponentTypeID")
            Return compTypeID
        Catch ex As Exception
            Call log("exc : " + client.State.ToString())
            ExceptionOccurred = True
            ServiceEx = ex
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' On failure the returned Date is the default 01/01/0001 00:00.
    ''' </summary>
    Public Function GetDateCreatedOfSelectedItem(librarayName As String, Dname As String) As Date
        Try
            ExceptionOccurred = False
            GetDateCreatedOfSelectedItem = client.GetDateCreatedOfSelectedItemByLibrary(librarayName, Dname)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing instead of a path on failure, so callers check for it before building file
    ''' names.
    ''' </summary>
    Public Function GetPath(librarayName As String, drawingName As String) As String
        Try
            ExceptionOccurred = False
            GetPath = client.GetPathByLibraryName(librarayName, drawingName)
        Catch ex As Exception
            ExceptionOccurred = True
            ServiceEx = ex
            Return Nothing
        End Try
    End Function

End Class
