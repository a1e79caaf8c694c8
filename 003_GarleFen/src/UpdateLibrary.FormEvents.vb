' Handles the update-library form's lifecycle events. When the window handle is created, double
' buffering is turned on for the two tree views if the form itself is double-buffered. A shared
' resource manager, set before use, supplies the localized text for the closing prompt. On
' closing, the user is warned about pending image updates, then any running background worker is
' cancelled and the kept form instance is disposed.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.IO.Path
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports HyDrawException
Imports Microsoft.Win32




Partial Public Class UpdateLibrary
    Inherits System.Windows.Forms.Form

#Region "Refresh Treeview Node"

    ''' <summary>
    ''' The mask only ever holds the double-buffer bit, so if DoubleBuffered is False, exStyle stays
    ''' 0 and neither tree view gets a message. wParam is the mask of bits to change and lParam
    ''' their new values.
    ''' </summary>
    Private Sub UpdateExtendedStyles()
        Dim exStyle As Integer = 0
        If Me.DoubleBuffered Then
            exStyle = exStyle Or TVS_EX_DOUBLEBUFFER
        End If
        If exStyle <> 0 Then
            SendMessageA(TVModify.Handle, TVM_SETEXTENDEDSTYLE, CType(TVS_EX_DOUBLEBUFFER, IntPtr), CType(exStyle, IntPtr))
            SendMessageA(TVAdd.Handle, TVM_SETEXTENDEDSTYLE, CType(TVS_EX_DOUBLEBUFFER, IntPtr), CType(exStyle, IntPtr))
        End If
    End Sub

    ''' <summary>
    ''' The base call runs first so the handle exists. The styles are reapplied each time the handle
    ''' is created, since they belong to the native window.
    ''' </summary>
    Protected Overloads Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        UpdateExtendedStyles()
    End Sub
#End Region

    ''' <summary>
    ''' The field is shared, so it must be set before any instance builds its closing message;
    ''' FormClosing reads it without a null check.
    ''' </summary>
    Public Shared Sub SetResourceManager(oResourceManager As VestLocalization.ResManager)
        resManager = oResourceManager
    End Sub

#Region "Form Cosing Event"

    Private Sub UpdateLibrary_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '==========================================================================================================================================================
        '       Purpose         --> To diposed update library form instances
        '=======================================================================================================================================================
        Dim imageCount As Integer = 0
        If ImageDataCollection IsNot Nothing Then
            For i As Integer = 0 To ImageDataCollection.Count - 1
                Dim ImgData As HyDrawDataService.ImageData = ImageDataCollection.Item(i)
                If ImgData.IsUpdated = False Then imageCount = imageCount + 1
            Next
            ' The prompt appears only on partial progress. With 10 images and 3 not updated it
            ' asks; with 0 or all 10 not updated it closes silently.
            If imageCount > 0 And Not imageCount = ImageDataCollection.Count Then
                Dim msg As String = resManager.GetString("ThereAre") & " " & imageCount & " " & resManager.GetString("UpdatesRemainingYouMayLoseTheseUpdatesIfYouCloseTheProgram")
                msg = msg + Environment.NewLine + resManager.GetString("AreYouSureYouWantToCloseTheProgram")

                ' Answering No cancels the close and returns before the worker is stopped and
                ' myInstance released, so the form, its instance and a running worker's results stay.
                If MsgBox(msg, vbYesNo, Me.Text) = MsgBoxResult.No Then e.Cancel = True : Exit Sub
            End If
        End If
#Region "Finalize Backgroundworker"
        '========================================================================================================================================================   
        '    Purpose         --> Tobackgrndworker dispose
        '   ================================================================================================================================================================
        isFormClosed = True
        If backgrndWorker.IsBusy Then
            ' Support is enabled before CancelAsync, which throws when the worker does not support
            ' cancellation.
            backgrndWorker.WorkerSupportsCancellation = True
            backgrndWorker.CancelAsync()
            backgrndWorker.Dispose()
        End If
#End Region
        ' Setting the reference to Nothing after disposing keeps the disposed form from being
        ' reached through myInstance.
        If myInstance IsNot Nothing Then
            myInstance.Dispose()
            myInstance = Nothing
        End If
    End Sub
#End Region

End Class
