<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.SerializableAttribute(), System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Partial Public Class Formats

    Private columnsField() As Columns

    Private nameField As String

    Public Sub AddColumn(ByVal oCol As Columns)
        Dim loc As Integer
        If Me.columnsField Is Nothing Then
            loc = 0
        Else
            loc = Me.columnsField.Length
        End If
        ReDim Preserve Me.columnsField(loc)
        Me.columnsField(loc) = oCol
    End Sub

    <System.Xml.Serialization.XmlArray(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified), _
     System.Xml.Serialization.XmlArrayItem("Column", GetType(Columns), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=False)> _
    Public Property Columns() As Columns()
        Get
            Return Me.columnsField
        End Get
        Set(ByVal value As Columns())
            Me.columnsField = value
        End Set
    End Property

    ReadOnly Property Count() As Integer
        Get
            If Me.columnsField Is Nothing Then
                Return 0
            Else
                Return Me.columnsField.Length
            End If
        End Get
    End Property

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.SerializableAttribute(), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)> _
Partial Public Class Columns

    Private ColumnnameField As String

    Dim ColumnInternalNameField As String
    Dim HyDrawPropertyNameField As String

    <System.Xml.Serialization.XmlAttribute()> _
    Public Property ColumnName() As String
        Get
            Return Me.ColumnnameField
        End Get
        Set(ByVal value As String)
            Me.ColumnnameField = value
        End Set
    End Property

<System.Xml.Serialization.XmlAttribute()> _
    Public Property ColumnInternalName() As String
        Get
            Return Me.ColumnInternalNameField
        End Get
        Set(ByVal value As String)
            Me.ColumnInternalNameField = value
        End Set
    End Property

<System.Xml.Serialization.XmlAttribute()> _
    Public Property HyDrawPropertyName() As String
        Get
            Return Me.HyDrawPropertyNameField
        End Get
        Set(ByVal value As String)
            Me.HyDrawPropertyNameField = value
        End Set
    End Property
End Class
