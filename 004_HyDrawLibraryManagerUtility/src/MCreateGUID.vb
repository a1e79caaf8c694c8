Module MCreateGUID
    Private Declare Function CoCreateGuid Lib "ole32.dll" (ByRef pGuid As GUID) As Integer

    ''' <summary>
    ''' Returns 32 uppercase hex digits with no dashes, from a new random Guid.
    ''' </summary>
    Public Function GetGUID() As String
        Dim strGUID As String
        Dim strID As String

        strGUID = System.Guid.NewGuid.ToString
        strID = strGUID.ToUpper().Replace("-", String.Empty)
        GetGUID = strID
    End Function

End Module
