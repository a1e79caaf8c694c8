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
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private NodeIDField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PathField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private VisioFileField() As Byte
        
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
        ''' The data member name comes from the property name, so renaming the property changes what
        ''' the service must send.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Drawingname() As String
            Get
                Return Me.DrawingnameField
            End Get
            Set
                ' Strings are compared by reference, so assigning an equal string held in a
                ' different instance still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.DrawingnameField, value) <> true) Then
                    Me.DrawingnameField = value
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
                If (Object.ReferenceEquals(Me.PathField, value) <> true) Then
                    Me.PathField = value
                    Me.RaisePropertyChanged("Path")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property VisioFile() As Byte()
            Get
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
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
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DrawingNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ImageField() As Byte
        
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace
