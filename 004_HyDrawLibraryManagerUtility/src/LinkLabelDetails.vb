''' <summary>
''' The details of an installed symbol: who changed it last (and how the caller names that), its
''' dates, component type and path. Shown from the symbol lists and Compare of parts 002 and 003.
''' </summary>
Public Class LinkLabelDetails
    Private DM, DC As Date
    Private MB, WB, DN, CT, SP, VM As String

    Public Sub New(ByVal ModifyBy As String, ByVal DateModified As Date, ByVal ModifiedBy As String, ByVal DrawingName As String, ByVal CompType As String, ByVal SymbolPath As String, ByVal VestDateModified As Date, ByVal DateCreated As Date)
        Me.New(ModifyBy, DateModified, ModifiedBy, DrawingName, CompType, SymbolPath, VestDateModified.ToString, DateCreated, Nothing)
    End Sub

    ''' <summary>
    ''' With a title, the details are shown at once, without EnterValues.
    ''' </summary>
    Public Sub New(ByVal ModifyBy As String, ByVal DateModified As Date, ByVal ModifiedBy As String, ByVal DrawingName As String, ByVal CompType As String, ByVal SymbolPath As String, ByVal VestDateModified As String, ByVal DateCreated As Date, ByVal Title As String)
        InitializeComponent()
        MB = ModifyBy
        DM = DateModified
        WB = ModifiedBy
        DN = DrawingName
        CT = CompType
        SP = SymbolPath
        VM = VestDateModified
        DC = DateCreated
        If Title IsNot Nothing Then
            Me.Text = Title
            EnterValues()
        End If
    End Sub

    Public Sub EnterValues()
        LblSN.Text = DN
        LblCT.Text = CT
        LblPP.Text = SP
        LblDC.Text = DC.ToString
        LblDM.Text = DM.ToString
        LblMB.Text = If(MB = WB, MB, MB & " (" & WB & ")")
        LblVM.Text = VM
    End Sub

    Private Sub LinkLabelDetails_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
