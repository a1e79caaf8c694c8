Namespace Global.HyDrawSystem
    ''' <summary>
    ''' One property of a model: its internal name (as in the library's Properties table), its
    ''' display name and its value.
    ''' </summary>
    Public Class PropertySpec
        Public Property InternalName As String = String.Empty
        Public Property Name As String = String.Empty
        Public Property Value As String = String.Empty
    End Class

    ''' <summary>
    ''' The properties of one model, in the order they were added, also found by internal name.
    ''' </summary>
    Public Class Properties
        Private ReadOnly mvarProperties As New List(Of PropertySpec)

        Public Sub AddProperty(ByVal oProperty As PropertySpec)
            mvarProperties.Add(oProperty)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mvarProperties.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As PropertySpec
            Get
                Return mvarProperties(Index)
            End Get
        End Property

        ''' <summary>
        ''' A property that is not in the list comes back with an empty value.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal InternalName As String) As PropertySpec
            Get
                For Each oProperty As PropertySpec In mvarProperties
                    If String.Equals(oProperty.InternalName, InternalName, StringComparison.OrdinalIgnoreCase) Then Return oProperty
                Next
                Return New PropertySpec With {.InternalName = InternalName}
            End Get
        End Property
    End Class

    Public Class Component
    End Class

    Public Class Utilities
        ''' <summary>
        ''' The unit of a model's values; the same numbers as Settings.EnumUnitType.
        ''' </summary>
        Public Enum EnumUnitType
            Millimeter = 0
            Inch = 1
        End Enum
    End Class
End Namespace
