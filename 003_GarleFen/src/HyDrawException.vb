Imports System.ServiceModel

Namespace Global.HyDrawException
    ''' <summary>
    ''' Tells the user why a call to the symbol data service failed: the service could not be
    ''' reached, or it answered with an error. With CloseOwner the window that made the call closes.
    ''' </summary>
    Public Class HyDrawException
        Public Sub ProcessServiceException(ByVal ex As Exception, ByVal CloseOwner As Boolean, ByVal Owner As Form)
            Dim oResManager As New VestLocalization.ResManager
            Dim Message As String = oResManager.GetString("TheSymbolDataServiceAnsweredWithAnError")
            If (TypeOf ex Is CommunicationException AndAlso Not TypeOf ex Is FaultException) OrElse TypeOf ex Is TimeoutException Then
                Message = oResManager.GetString("TheSymbolDataServiceCannotBeReached")
            End If
            MessageBox.Show(Owner, Message & Environment.NewLine & ex.Message, Owner.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If CloseOwner Then Owner.Close()
        End Sub
    End Class
End Namespace
