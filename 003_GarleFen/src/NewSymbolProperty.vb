''' <summary>
''' Keeps a symbol's creation date, name, component type and path from the constructor, copies them
''' into four labels when EnterValues is called, and closes the form on Escape.
''' </summary>
Public Class NewSymbolProperty
    Private DC As Date
    Private SN, CT, PP As String

    Public Sub New(ByVal DateCreated As Date, ByVal SymbolName As String, ByVal ComponentType As String, ByVal PhysicalPath As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DC = DateCreated
        SN = SymbolName
        CT = ComponentType
        PP = PhysicalPath
    End Sub

    ''' <summary>
    ''' The constructor only stores the values, so the labels stay unfilled until this runs.
    ''' </summary>
    Public Sub EnterValues()
        LblDC.Text = DC.ToString
        LblSN.Text = SN
        LblCT.Text = CT
        LblPP.Text = PP
    End Sub

    Private Sub NewSymbolProperty_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
