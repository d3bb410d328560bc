''' <summary>
''' Converts between settings text and Boolean or Double values, writing a Boolean as "-1" or "0"
''' and returning the caller's default whenever parsing throws.
''' </summary>
Friend Module SafeConvert
    Friend Function CStrAsInt(ByVal booleanValue As Boolean) As String
        Return CStr(CInt(booleanValue))
    End Function
    Friend Function CBoolAsIntOrDefault(ByVal stringValue As String, Optional ByVal [default] As Boolean = False) As Boolean
        Try
            ' Nonzero integer text such as "-1" or "2" gives True and "0" gives False, while text
            ' like "abc" makes CInt throw and falls to the default.
            Return CInt(stringValue) <> 0
        Catch e As Exception
            Return [default]
        End Try
    End Function

    Friend Function CDblOrDefault(ByVal stringValue As String, Optional ByVal [default] As Double = 0) As Double
        Try
            Return CDbl(stringValue)
        Catch e As Exception
            Return [default]
        End Try
    End Function

End Module
