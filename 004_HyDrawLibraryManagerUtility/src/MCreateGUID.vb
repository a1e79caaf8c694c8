Module MCreateGUID
    ''' <summary>
    ''' Returns 32 uppercase hex digits with no dashes, from a new random Guid.
    ''' </summary>
    Public Function GetGUID() As String
        Return System.Guid.NewGuid.ToString.ToUpper().Replace("-", String.Empty)
    End Function

End Module
