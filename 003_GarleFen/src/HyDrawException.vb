Namespace Global.HyDrawException
    ''' <summary>
    ''' Tells the user that a call to the symbol data service failed, and why. With CloseOwner the
    ''' window that made the call closes.
    ''' </summary>
    Public Class HyDrawException
        Public Sub ProcessServiceException(ByVal ex As Exception, ByVal CloseOwner As Boolean, ByVal Owner As Form)
            MsgBox(GarleFen.UpdateLibrary.resManager.GetString("TheSymbolDataServiceCannotBeReached") & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, GarleFen.DialogCaption)
            If CloseOwner Then Owner.Close()
        End Sub
    End Class
End Namespace
