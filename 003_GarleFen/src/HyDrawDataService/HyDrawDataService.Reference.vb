Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization


Namespace HyDrawDataService
    
    ''' <summary>
    ''' Data contract for a drawing file sent by the data service. The contract name and namespace
    ''' must match the service's, or fields will not be filled when messages are read.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="VisioFilesData", [Namespace]:="http://schemas.datacontract.org/2004/07/HyDrawDataService"),  _
     System.SerializableAttribute()>  _
    Public Class VisioFilesData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members sent by the service that this class does not declare, so they are sent
        ''' back unchanged. It is left out of binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept data that lacks this field, leaving it
        ''' at its default.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DrawingnameField As String
        
        ''' <summary>
        ''' When binary data lacks NodeID, it stays at 0. That can't be told apart from a node whose
        ''' ID really is 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NodeIDField As Integer
        
        ''' <summary>
        ''' Path stays Nothing when it is absent. This holds for the data contract reader, because
        ''' the member is not marked required, and for binary data, because of OptionalField.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PathField As String
        
        ''' <summary>
        ''' Holds the whole file in memory. A reply comes back as one array of these objects, so
        ''' every file's bytes in that reply are held at once.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VisioFileField() As Byte
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids and designers. The serializer still
        ''' reads and writes it through IExtensibleDataObject.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                ' Unlike the data member setters, this raises no PropertyChanged, so bindings are
                ' never told when the extension data is replaced.
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The data member name comes from the property name, so renaming the property changes what
        ''' the service must send.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Drawingname() As String
            Get
                ' Members without an Order are read in ordinal alphabetical order: Drawingname,
                ' NodeID, Path, VisioFile. An element that arrives out of that order is not
                ' matched. It is kept in ExtensionData, and its property stays at the default.
                Return Me.DrawingnameField
            End Get
            Set
                ' Strings are compared by reference, so assigning an equal string held in a
                ' different instance still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.DrawingnameField, value) <> true) Then
                    Me.DrawingnameField = value
                    ' The data contract reader fills members through these setters, so the event
                    ' fires while a reply is read, on a new object that has no handlers attached
                    ' yet. Binary deserialization sets the fields directly and raises nothing.
                    Me.RaisePropertyChanged("Drawingname")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NodeID() As Integer
            Get
                Return Me.NodeIDField
            End Get
            Set
                ' Value types are compared by value, so setting the same number again raises no
                ' event.
                If (Me.NodeIDField.Equals(value) <> true) Then
                    Me.NodeIDField = value
                    Me.RaisePropertyChanged("NodeID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Path() As String
            Get
                Return Me.PathField
            End Get
            Set
                ' Path is compared by reference, so replacing Nothing with Nothing raises nothing.
                ' Replacing Nothing with an empty string does raise the event.
                If (Object.ReferenceEquals(Me.PathField, value) <> true) Then
                    Me.PathField = value
                    Me.RaisePropertyChanged("Path")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VisioFile() As Byte()
            Get
                ' Returns the stored array itself, not a copy. Writing through it changes this
                ' object's bytes for every holder of the same reference.
                Return Me.VisioFileField
            End Get
            Set
                ' Only a new array raises the event. Changing bytes inside the current array does
                ' not.
                If (Object.ReferenceEquals(Me.VisioFileField, value) <> true) Then
                    Me.VisioFileField = value
                    Me.RaisePropertyChanged("VisioFile")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Handlers run synchronously on whichever thread calls a setter, including the thread that
        ''' reads a reply.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected rather than Private, so a derived class can announce changes to its own
        ''' members through the same event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so the setters work before any
            ' binding.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Data contract for a symbol's preview image and its flags, with the same name, namespace and
    ''' member rules as VisioFilesData.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ImageData", [Namespace]:="http://schemas.datacontract.org/2004/07/HyDrawDataService"),  _
     System.SerializableAttribute()>  _
    Public Class ImageData
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' DrawingName with a capital N is a different XML element from VisioFilesData's
        ''' Drawingname. Element names are case sensitive, so each class matches only its own
        ''' spelling.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DrawingNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImageField() As Byte
        
        ''' <summary>
        ''' The three flags default to False when missing. A reply without them reads as an image
        ''' that is not new, not updated and not modified by the user.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsNewSymbolsField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsUpdatedField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private IsUserModifyField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NodeIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PathField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Ordinal alphabetical order here is DrawingName, Image, IsNewSymbols, IsUpdated,
        ''' IsUserModify, NodeID, Path. Image comes before IsNewSymbols because 'm' sorts before
        ''' 's', and IsUpdated comes before IsUserModify because 'p' sorts before 's'.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DrawingName() As String
            Get
                Return Me.DrawingNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.DrawingNameField, value) <> true) Then
                    Me.DrawingNameField = value
                    Me.RaisePropertyChanged("DrawingName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Image is Nothing when the element is missing or sent as nil. It is a zero-length array
        ''' when the service sends zero bytes.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Image() As Byte()
            Get
                Return Me.ImageField
            End Get
            Set
                ' As with VisioFile, bound lists are told of a change only when a new array is
                ' assigned.
                If (Object.ReferenceEquals(Me.ImageField, value) <> true) Then
                    Me.ImageField = value
                    Me.RaisePropertyChanged("Image")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsNewSymbols() As Boolean
            Get
                Return Me.IsNewSymbolsField
            End Get
            Set
                If (Me.IsNewSymbolsField.Equals(value) <> true) Then
                    Me.IsNewSymbolsField = value
                    Me.RaisePropertyChanged("IsNewSymbols")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsUpdated() As Boolean
            Get
                Return Me.IsUpdatedField
            End Get
            Set
                ' SaveImageFiles sets this to True on the image it writes. Setting True again
                ' raises no event.
                If (Me.IsUpdatedField.Equals(value) <> true) Then
                    Me.IsUpdatedField = value
                    Me.RaisePropertyChanged("IsUpdated")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property IsUserModify() As Boolean
            Get
                Return Me.IsUserModifyField
            End Get
            Set
                If (Me.IsUserModifyField.Equals(value) <> true) Then
                    Me.IsUserModifyField = value
                    Me.RaisePropertyChanged("IsUserModify")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NodeID() As Integer
            Get
                Return Me.NodeIDField
            End Get
            Set
                If (Me.NodeIDField.Equals(value) <> true) Then
                    Me.NodeIDField = value
                    Me.RaisePropertyChanged("NodeID")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Path() As String
            Get
                Return Me.PathField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PathField, value) <> true) Then
                    Me.PathField = value
                    Me.RaisePropertyChanged("Path")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each object has its own event, so a handler added to one ImageData hears only that
        ''' object's changes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Every setter passes its own property name as a string literal. Renaming a property means
        ''' changing that string too, or bindings keep listening for the old name.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The operations of the symbol data service. Action names follow from the contract's namespace
    ''' and name, so the service must declare the same ones.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://tempuri.org/", ConfigurationName:="HyDrawDataService.IHyDrawDataService")>  _
    Public Interface IHyDrawDataService
        
        ''' <summary>
        ''' Operation names default to method names and must be unique within a contract. The _UNI
        ''' and _new variants are therefore separate operations, not overloads, and the service must
        ''' expose each one under exactly this name.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetComponentTypesWithSymbol(ByVal ApplicationID As Integer) As System.Data.DataTable
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetComponentTypesWithSymbol_UNI(ByVal SerialNo As String, ByVal ApplicationID As Integer, ByVal SymbolTypesOnly As Boolean, ByVal Language As String) As System.Data.DataTable
        
        ''' <summary>
        ''' LastModifiedDateOnServer is ByRef. Its value goes out with the request and is then
        ''' overwritten by the value in the reply, alongside the Integer result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function TotalUpdatedSymbols(ByVal LibraryName As String, ByVal UpdatedServerDate As Date, ByRef LastModifiedDateOnServer As Date) As Integer
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchMenuDataTable(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DiskID As String) As System.Data.DataTable
        
        ''' <summary>
        ''' An empty list in the reply gives a zero-length array. A nil list gives Nothing, so
        ''' callers see two different empty cases.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchImages(ByVal LibraryName As String, ByVal UpdatedServerDate As Date) As ImageData()
        
        ''' <summary>
        ''' DrawingNames is typed Object, so each element is written with its runtime type.
        ''' Primitives such as String and Integer serialize. An element of a type the serializer
        ''' does not know makes the call fail before anything is sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchUpdatedVisioFiles(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData()
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchNewVisioFiles(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData()
        
        ''' <summary>
        ''' UpdatedServerDate travels both ways: the caller's value is sent, and the value in the
        ''' reply replaces it after the call returns.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As System.Data.DataTable
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchDatabaseForNewSymbolsAndServerDate(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As System.Data.DataTable
        
        ''' <summary>
        ''' A DataTable result carries its schema, so its columns arrive with the types the service
        ''' gave them.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetNumberOfUpdates_newByLibraryName(ByVal LibraryName As String) As System.Data.DataTable
        
        ''' <summary>
        ''' NewSymbols and ModifiedSymbols are sent with their schema and rows. A DataTable whose
        ''' TableName is empty cannot be serialized, so each table needs a name before the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchImages_new(ByVal LibraryName As String, ByVal NewSymbols As System.Data.DataTable, ByVal ModifiedSymbols As System.Data.DataTable) As ImageData()
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchUpdatedVisioFiles_new(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbols As System.Data.DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData()
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchNewVisioFiles_new(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal NewSymbols As System.Data.DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData()
        
        ''' <summary>
        ''' The _new forms take a table of symbols instead of the ByRef date, so only the returned
        ''' table comes back.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchDatabaseForModifiedSymbolsAndServerDate_new(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbols As System.Data.DataTable) As System.Data.DataTable
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function FetchDatabaseForNewSymbolsAndServerDate_new(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal NewSymbols As System.Data.DataTable) As System.Data.DataTable
        
        ''' <summary>
        ''' The serializer keeps each Date's Kind as the service wrote it, so a Utc value stays Utc
        ''' here. Comparing two Dates looks only at ticks, so a Utc value and a Local value are
        ''' compared without any conversion.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetDateModifiedOfSelectedItemByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Date
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetVESTModifiedOfSelectedItemByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Date
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetDateCreatedOfSelectedItemByLibrary(ByVal LibraryName As String, ByVal DrawingName As String) As Date
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetComponentTypeIDByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetCompTypeFromCompTypeID(ByVal ComponentTypeID As Integer) As String
        
        <System.ServiceModel.OperationContractAttribute()>  _
        Function GetPathByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As String
    End Interface
    
    ''' <summary>
    ''' The client of the symbol data service; each call goes through the channel that Open makes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class HyDrawDataServiceClient
        Inherits System.ServiceModel.ClientBase(Of IHyDrawDataService)
        Implements IHyDrawDataService
        
        ''' <summary>
        ''' The binding and address come from the caller, so this constructor reads no endpoint
        ''' configuration. The contract's ConfigurationName matters only to constructors that look
        ''' an endpoint up in configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' ClientBase builds a channel factory from these arguments, and this client owns it.
            ' Closing or aborting the client releases the factory and its channel.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Runs a call without the caller's synchronization context: Mono's HTTP client may post the
        ''' end of a request to it, and a window's thread that waits for the call never runs it.
        ''' </summary>
        Private Function WithoutContext(Of T)(ByVal Operation As System.Func(Of T)) As T
            ' On threads without a context, such as pool threads, Current is Nothing, and the
            ' Finally block just sets Nothing again.
            Dim Context As System.Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current
            ' This clears the context for the current thread only. Other threads, and the context
            ' object itself, are left as they were.
            System.Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
            Try
                ' The call runs synchronously and blocks this thread until the reply arrives or
                ' the call fails. A timeout or a service fault surfaces here as an exception.
                Return Operation()
            Finally
                ' Restores the context even when Operation throws, so code that runs on this
                ' thread after a failed call still sees its own context.
                System.Threading.SynchronizationContext.SetSynchronizationContext(Context)
            End Try
        End Function
        
        ''' <summary>
        ''' Every call goes through one shared channel. Once that channel faults, later calls
        ''' through this client throw until a new client is made.
        ''' </summary>
        Public Function GetComponentTypesWithSymbol(ByVal ApplicationID As Integer) As System.Data.DataTable Implements IHyDrawDataService.GetComponentTypesWithSymbol
            ' The lambda captures the ByVal parameters, so any method without a ByRef parameter
            ' can be wrapped in WithoutContext this way.
            Return WithoutContext(Function() MyBase.Channel.GetComponentTypesWithSymbol(ApplicationID))
        End Function
        
        Public Function GetComponentTypesWithSymbol_UNI(ByVal SerialNo As String, ByVal ApplicationID As Integer, ByVal SymbolTypesOnly As Boolean, ByVal Language As String) As System.Data.DataTable Implements IHyDrawDataService.GetComponentTypesWithSymbol_UNI
            Return WithoutContext(Function() MyBase.Channel.GetComponentTypesWithSymbol_UNI(SerialNo, ApplicationID, SymbolTypesOnly, Language))
        End Function
        
        Public Function TotalUpdatedSymbols(ByVal LibraryName As String, ByVal UpdatedServerDate As Date, ByRef LastModifiedDateOnServer As Date) As Integer Implements IHyDrawDataService.TotalUpdatedSymbols
            ' A Visual Basic lambda cannot use a ByRef parameter. This call therefore goes
            ' straight to the channel and runs with the caller's synchronization context in place.
            Return MyBase.Channel.TotalUpdatedSymbols(LibraryName, UpdatedServerDate, LastModifiedDateOnServer)
        End Function
        
        Public Function FetchMenuDataTable(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DiskID As String) As System.Data.DataTable Implements IHyDrawDataService.FetchMenuDataTable
            Return WithoutContext(Function() MyBase.Channel.FetchMenuDataTable(SerialNo, LibraryName, DiskID))
        End Function
        
        Public Function FetchImages(ByVal LibraryName As String, ByVal UpdatedServerDate As Date) As ImageData() Implements IHyDrawDataService.FetchImages
            Return WithoutContext(Function() MyBase.Channel.FetchImages(LibraryName, UpdatedServerDate))
        End Function
        
        Public Function FetchUpdatedVisioFiles(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles
            Return WithoutContext(Function() MyBase.Channel.FetchUpdatedVisioFiles(LibraryName, DrawingNames, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile))
        End Function
        
        Public Function FetchNewVisioFiles(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal UpdatedServerDate As Date, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles
            Return WithoutContext(Function() MyBase.Channel.FetchNewVisioFiles(LibraryName, DrawingNames, IsWholeLibUpdated, UpdatedServerDate, IsVisioFile))
        End Function
        
        Public Function FetchDatabaseForModifiedSymbolsAndServerDate(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As System.Data.DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate
            ' The ByRef UpdatedServerDate keeps this call out of WithoutContext, as with
            ' TotalUpdatedSymbols, so it runs under the caller's context.
            Return MyBase.Channel.FetchDatabaseForModifiedSymbolsAndServerDate(SerialNo, LibraryName, DrawingNames, IsWholeLibUpdated, UpdatedServerDate, DiskID)
        End Function
        
        Public Function FetchDatabaseForNewSymbolsAndServerDate(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByRef UpdatedServerDate As Date, ByVal DiskID As String) As System.Data.DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate
            ' The ByRef date here also rules out the lambda, so the request is made with the
            ' caller's context still set.
            Return MyBase.Channel.FetchDatabaseForNewSymbolsAndServerDate(SerialNo, LibraryName, DrawingNames, IsWholeLibUpdated, UpdatedServerDate, DiskID)
        End Function
        
        Public Function GetNumberOfUpdates_newByLibraryName(ByVal LibraryName As String) As System.Data.DataTable Implements IHyDrawDataService.GetNumberOfUpdates_newByLibraryName
            Return WithoutContext(Function() MyBase.Channel.GetNumberOfUpdates_newByLibraryName(LibraryName))
        End Function
        
        Public Function FetchImages_new(ByVal LibraryName As String, ByVal NewSymbols As System.Data.DataTable, ByVal ModifiedSymbols As System.Data.DataTable) As ImageData() Implements IHyDrawDataService.FetchImages_new
            Return WithoutContext(Function() MyBase.Channel.FetchImages_new(LibraryName, NewSymbols, ModifiedSymbols))
        End Function
        
        Public Function FetchUpdatedVisioFiles_new(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal ModifiedSymbols As System.Data.DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchUpdatedVisioFiles_new
            ' The table and the array are captured by reference and serialized inside
            ' WithoutContext. Any change to them must be finished before the call is made.
            Return WithoutContext(Function() MyBase.Channel.FetchUpdatedVisioFiles_new(LibraryName, DrawingNames, IsWholeLibUpdated, ModifiedSymbols, IsVisioFile))
        End Function
        
        Public Function FetchNewVisioFiles_new(ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal NewSymbols As System.Data.DataTable, ByVal IsVisioFile As Boolean) As VisioFilesData() Implements IHyDrawDataService.FetchNewVisioFiles_new
            Return WithoutContext(Function() MyBase.Channel.FetchNewVisioFiles_new(LibraryName, DrawingNames, IsWholeLibUpdated, NewSymbols, IsVisioFile))
        End Function
        
        Public Function FetchDatabaseForModifiedSymbolsAndServerDate_new(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal ModifiedSymbols As System.Data.DataTable) As System.Data.DataTable Implements IHyDrawDataService.FetchDatabaseForModifiedSymbolsAndServerDate_new
            Return WithoutContext(Function() MyBase.Channel.FetchDatabaseForModifiedSymbolsAndServerDate_new(SerialNo, LibraryName, DrawingNames, IsWholeLibUpdated, DiskID, ModifiedSymbols))
        End Function
        
        Public Function FetchDatabaseForNewSymbolsAndServerDate_new(ByVal SerialNo As String, ByVal LibraryName As String, ByVal DrawingNames() As Object, ByVal IsWholeLibUpdated As Boolean, ByVal DiskID As String, ByVal NewSymbols As System.Data.DataTable) As System.Data.DataTable Implements IHyDrawDataService.FetchDatabaseForNewSymbolsAndServerDate_new
            Return WithoutContext(Function() MyBase.Channel.FetchDatabaseForNewSymbolsAndServerDate_new(SerialNo, LibraryName, DrawingNames, IsWholeLibUpdated, DiskID, NewSymbols))
        End Function
        
        Public Function GetDateModifiedOfSelectedItemByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Date Implements IHyDrawDataService.GetDateModifiedOfSelectedItemByLibraryName
            Return WithoutContext(Function() MyBase.Channel.GetDateModifiedOfSelectedItemByLibraryName(LibraryName, DrawingName))
        End Function
        
        Public Function GetVESTModifiedOfSelectedItemByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Date Implements IHyDrawDataService.GetVESTModifiedOfSelectedItemByLibraryName
            Return WithoutContext(Function() MyBase.Channel.GetVESTModifiedOfSelectedItemByLibraryName(LibraryName, DrawingName))
        End Function
        
        Public Function GetDateCreatedOfSelectedItemByLibrary(ByVal LibraryName As String, ByVal DrawingName As String) As Date Implements IHyDrawDataService.GetDateCreatedOfSelectedItemByLibrary
            Return WithoutContext(Function() MyBase.Channel.GetDateCreatedOfSelectedItemByLibrary(LibraryName, DrawingName))
        End Function
        
        Public Function GetComponentTypeIDByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As Integer Implements IHyDrawDataService.GetComponentTypeIDByLibraryName
            ' An Integer result can never be Nothing, so the reply's value is returned as it
            ' stands.
            Return WithoutContext(Function() MyBase.Channel.GetComponentTypeIDByLibraryName(LibraryName, DrawingName))
        End Function
        
        Public Function GetCompTypeFromCompTypeID(ByVal ComponentTypeID As Integer) As String Implements IHyDrawDataService.GetCompTypeFromCompTypeID
            ' The string result is Nothing when the reply carries nil, so callers see Nothing
            ' rather than an empty string in that case.
            Return WithoutContext(Function() MyBase.Channel.GetCompTypeFromCompTypeID(ComponentTypeID))
        End Function
        
        Public Function GetPathByLibraryName(ByVal LibraryName As String, ByVal DrawingName As String) As String Implements IHyDrawDataService.GetPathByLibraryName
            Return WithoutContext(Function() MyBase.Channel.GetPathByLibraryName(LibraryName, DrawingName))
        End Function
    End Class
End Namespace
