Imports System.ServiceModel

''' <summary>
''' Makes the symbol data service client: a basic HTTP binding to the address that the setting
''' HyDrawDataServiceAddress holds (the host's configuration may set it), with quotas large enough
''' for a library's images and drawings.
''' </summary>
Public Class HyDrawDataServiceClientConfigurator
    Public Shared Function GetConfiguredClient() As HyDrawDataService.HyDrawDataServiceClient
        Dim oBinding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue, .MaxBufferSize = Integer.MaxValue}
        oBinding.ReaderQuotas = Xml.XmlDictionaryReaderQuotas.Max
        Return New HyDrawDataService.HyDrawDataServiceClient(oBinding, New EndpointAddress(My.Settings.HyDrawDataServiceAddress))
    End Function
End Class
