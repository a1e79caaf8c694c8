Imports HyDrawLibraryManager_Utility
Imports VestLocalization
Imports VelraLor

''' <summary>
''' The host's part for each library of this project, as the Library Manager program would do it.
''' The first argument names the part: Utility, ImportfromExcel, UpdateLibrary.
''' </summary>
Module Program
    <STAThread>
    Function Main(ByVal args As String()) As Integer
        Select Case If(args.Length > 0, args(0), String.Empty)
            Case "Utility"
                Dim oUtility As New CUtility
                Console.WriteLine("Settings folder: " & oUtility.LocalSettingsPath)
                Console.WriteLine("DataPath: " & oUtility.DataPath)
                Console.WriteLine("SymbolLibraryPath: " & oUtility.SymbolLibraryPath)
                Dim currentID As String = If(args.Length > 1, args(1), String.Empty)
                Console.WriteLine("Next item ID after '" & currentID & "': " & CUtility.GetNewItemID(currentID))
            Case "ImportfromExcel"
                ' For the application appID (1 Hydraulic, 2 Pneumatic, 3 Electrical) and component type,
                ' not linked to a symbol: models may be added and updated.
                ImportfromExcel.SetResourceManager(New ResManager)
                Dim appID As Integer = If(args.Length > 1, CInt(args(1)), 1)
                Dim componentType As String = If(args.Length > 2, args(2), String.Empty)
                Dim oImport As New ImportfromExcel(appID, componentType, False, True)
                Console.WriteLine("Result: " & oImport.ShowDialog().ToString())
                Dim newIDs As Integer() = oImport.NewModelCodeIDArray()
                Console.WriteLine("New model IDs: " & If(newIDs Is Nothing, "none", String.Join(", ", newIDs)))
            Case "UpdateLibrary"
                GarleFen.UpdateLibrary.SetResourceManager(New VestLocalization.ResManager)
                Application.Run(GarleFen.UpdateLibrary.GetInstance())
            Case Else
                Console.WriteLine("Usage: Examples.exe Utility [itemID] | ImportfromExcel [appID] [componentType] | UpdateLibrary")
                Return 1
        End Select
        Return 0
    End Function
End Module
