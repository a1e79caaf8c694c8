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
End Module
