Imports HyDrawLibraryManager_Utility

''' <summary>
''' The host's part for each library of this project, as the Library Manager program would do it.
''' The first argument names the part: Utility, UpdateLibrary.
''' </summary>
Module Program
    Function Main(ByVal args As String()) As Integer
        Select Case If(args.Length > 0, args(0), String.Empty)
            Case "Utility"
                Dim oUtility As New CUtility
                Console.WriteLine("Settings folder: " & oUtility.LocalSettingsPath)
                Console.WriteLine("DataPath: " & oUtility.DataPath)
                Console.WriteLine("SymbolLibraryPath: " & oUtility.SymbolLibraryPath)
                Dim currentID As String = If(args.Length > 1, args(1), String.Empty)
                Console.WriteLine("Next item ID after '" & currentID & "': " & CUtility.GetNewItemID(currentID))
            Case "UpdateLibrary"
                GarleFen.UpdateLibrary.SetResourceManager(New VestLocalization.ResManager)
                Application.Run(GarleFen.UpdateLibrary.GetInstance())
            Case Else
                Console.WriteLine("Usage: Examples.exe Utility [itemID] | UpdateLibrary")
                Return 1
        End Select
        Return 0
    End Function
End Module
