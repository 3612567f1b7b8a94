''' <summary>
''' Splits an argument at its first colon: "/db:x" gives "/DB:" and "x"; with no colon, the key is
''' "" and the value is the whole argument.
''' </summary>
Public Class CommandlineParameters

    Public Shared Function Parameter(ByVal strParameterString As String) As String

        Return Strings.Left(strParameterString.ToUpper, InStr(strParameterString, ":"))

    End Function
    Public Shared Function ParameterValue(ByVal strParameterString As String) As String

        Return Mid(strParameterString, InStr(strParameterString, ":") + 1)

    End Function

End Class
