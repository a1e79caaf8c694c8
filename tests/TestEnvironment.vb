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
    ''' Clicks the button of the next message box, from a timer that runs while it waits.
    ''' </summary>
    Public Sub Answer(ByVal ButtonText As String)
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        For Each oButton As Button In oForm.Controls.OfType(Of Button).Where(Function(b) b.Text.Replace("&", "") = ButtonText).ToArray()
                                            oTimer.Stop()
                                            oButton.PerformClick()
                                            Return
                                        Next
                                    Next
                                End Sub
        oTimer.Start()
    End Sub
End Module
