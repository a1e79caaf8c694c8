''' <summary>
''' The details of an installed symbol: who changed it last (and how the caller names that), its
''' dates, component type and path. Shown from the symbol lists and Compare of parts 002 and 003.
''' </summary>
Public Class LinkLabelDetails
    Private mvarDateModified, mvarDateCreated As Date
    Private mvarModifyBy, mvarModifiedBy, mvarDrawingName, mvarCompType, mvarSymbolPath, mvarVestDateModified As String

    Public Sub New(ByVal ModifyBy As String, ByVal DateModified As Date, ByVal ModifiedBy As String, ByVal DrawingName As String, ByVal CompType As String, ByVal SymbolPath As String, ByVal VestDateModified As Date, ByVal DateCreated As Date)
        Me.New(ModifyBy, DateModified, ModifiedBy, DrawingName, CompType, SymbolPath, VestDateModified.ToString, DateCreated, Nothing)
    End Sub

    ''' <summary>
    ''' With a title, the details are shown at once, without EnterValues.
    ''' </summary>
    Public Sub New(ByVal ModifyBy As String, ByVal DateModified As Date, ByVal ModifiedBy As String, ByVal DrawingName As String, ByVal CompType As String, ByVal SymbolPath As String, ByVal VestDateModified As String, ByVal DateCreated As Date, ByVal Title As String)
        InitializeComponent()
        mvarModifyBy = ModifyBy
        mvarDateModified = DateModified
        mvarModifiedBy = ModifiedBy
        mvarDrawingName = DrawingName
        mvarCompType = CompType
        mvarSymbolPath = SymbolPath
        mvarVestDateModified = VestDateModified
        mvarDateCreated = DateCreated
        If Title IsNot Nothing Then
            Me.Text = Title
            EnterValues()
        End If
    End Sub

    Public Sub EnterValues()
        LblSN.Text = mvarDrawingName
        LblCT.Text = mvarCompType
        LblPP.Text = mvarSymbolPath
        LblDC.Text = mvarDateCreated.ToString
        LblDM.Text = mvarDateModified.ToString
        LblMB.Text = If(mvarModifyBy = mvarModifiedBy, mvarModifyBy, mvarModifyBy & " (" & mvarModifiedBy & ")")
        LblVM.Text = mvarVestDateModified
    End Sub

    Private Sub LinkLabelDetails_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
