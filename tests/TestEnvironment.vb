Imports System.IO
Imports HyDrawLibraryManager_Utility

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives every test run a settings folder of its own, so that CUtility's Config.xml, Settings.xml
''' and ProxySettings.dat are made there and not in the user's folder.
''' </summary>
Public Module TestEnvironment
    Private mvarRoot As String

    Public Function Root() As String
        If mvarRoot Is Nothing Then
            mvarRoot = Path.Combine(Path.GetTempPath(), "LibraryManagerTests" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(mvarRoot)
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(mvarRoot, "config"))
        End If
        Return mvarRoot
    End Function

    Public Function NewUtility() As CUtility
        Root()
        Return New CUtility()
    End Function

    ''' <summary>
    ''' Right-clicks the list's item, as a user does to open its context menu.
    ''' </summary>
    Public Sub RightClick(ByVal oList As ListView, ByVal Name As String)
        Dim Bounds As Drawing.Rectangle = oList.Items(Name).Bounds
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oList, {New MouseEventArgs(MouseButtons.Right, 1, Bounds.X + 5, Bounds.Y + 5, 0)})
    End Sub

    ''' <summary>
    ''' Runs the step, answering each modal dialog that it opens, once, from a timer that runs while
    ''' the dialog waits: a message box with Result, another dialog through Answer where one is given,
    ''' else with Yes. Gives what the dialogs showed (a log's text, else the caption), in order.
    ''' </summary>
    Public Function Answering(ByVal Step_ As Action, Optional ByVal Result As DialogResult = DialogResult.Yes, Optional ByVal Answer As Action(Of Form) = Nothing) As List(Of String)
        Dim Answered As New HashSet(Of Form)
        Dim Shown As New List(Of String)
        Using oTimer As New Timer With {.Interval = 50}
            AddHandler oTimer.Tick, Sub()
                                        For Each oOpen As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                            If oOpen.Modal AndAlso Answered.Add(oOpen) Then
                                                Dim Log As Control() = oOpen.Controls.Find("TxtLog", True)
                                                Shown.Add(If(Log.Length > 0, Log(0).Text, oOpen.Text))
                                                If oOpen.GetType().Name = "MessageBoxForm" Then
                                                    oOpen.DialogResult = Result
                                                ElseIf Answer IsNot Nothing Then
                                                    Answer(oOpen)
                                                Else
                                                    oOpen.DialogResult = DialogResult.Yes
                                                End If
                                            End If
                                        Next
                                    End Sub
            oTimer.Start()
            Step_()
        End Using
        Return Shown
    End Function
End Module
