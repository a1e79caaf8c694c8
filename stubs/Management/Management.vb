' Stand-in for WMI (System.Management), whose classes throw NotImplementedException under Mono.
' Answers the one query the Update Symbol Library dialog makes (SELECT * FROM Win32_PhysicalMedia)
' from Linux's block devices: one object per disk under /sys/block that is a device (not a loop or
' RAM disk), with the disk's SerialNumber where the kernel tells it. Compiled into 003_GarleFen.
Option Strict On
Option Explicit On

Imports System.Collections
Imports System.Collections.Generic
Imports System.IO

Namespace Global.System.Management

    Friend Class ManagementObject
        Private ReadOnly mProperties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim value As Object = Nothing
                mProperties.TryGetValue(propertyName, value)
                Return value
            End Get
        End Property

        Friend Sub SetProperty(ByVal propertyName As String, ByVal value As Object)
            mProperties(propertyName) = value
        End Sub
    End Class

    Friend Class ManagementObjectCollection
        Implements IEnumerable

        Friend ReadOnly Objects As New List(Of ManagementObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Objects.GetEnumerator()
        End Function
    End Class

    Friend Class ManagementObjectSearcher
        Public Sub New(ByVal queryString As String)
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            If Not Directory.Exists("/sys/block") Then Return result
            For Each disk As String In Directory.GetDirectories("/sys/block")
                If Not Directory.Exists(Path.Combine(disk, "device")) Then Continue For
                Dim media As New ManagementObject
                For Each serialFile As String In {Path.Combine(disk, "serial"), Path.Combine(disk, "device", "serial")}
                    If File.Exists(serialFile) Then media.SetProperty("SerialNumber", File.ReadAllText(serialFile).Trim())
                Next
                result.Objects.Add(media)
            Next
            Return result
        End Function
    End Class
End Namespace
