' XML-serializable settings root that holds a Formats collection, written as the "Properties"
' element, and a component type, written as an attribute.
<System.Serializable(), System.CodeDom.Compiler.GeneratedCode("xsd", "2.0.50727.42"), System.Xml.Serialization.XmlRoot(Namespace:="", IsNullable:=False), System.Xml.Serialization.XmlType(AnonymousType:=True), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategory("code")> _
Partial Public Class PropertySettings

    Private itemsField As Formats

    Private CompType As String

    <System.Xml.Serialization.XmlElement("Properties", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property propertyFormats() As Formats
        Get
            Return Me.itemsField
        End Get
        Set(ByVal value As Formats)
            Me.itemsField = value
        End Set
    End Property

    Public Sub New()
        ' Starts with an empty Formats, so a freshly built instance has a non-Nothing
        ' propertyFormats, and it stays empty when deserialized XML lacks a Properties element.
        Me.itemsField = New Formats
    End Sub

<System.Xml.Serialization.XmlAttribute()> _
Public property ComponentType() As String
	Get
		Return CompType
	End Get
	Set(ByVal value As String)
		CompType = value
	End Set
End property

End Class
