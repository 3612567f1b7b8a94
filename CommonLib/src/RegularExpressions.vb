Imports System.Text.RegularExpressions

Public Class RegularExpressions

    ''' <summary>
    ''' The patterns have no anchors, so they also find matches inside longer text; the IBAN pattern
    ''' takes 2 letters, 2 digits, 4 alphanumerics, 7 digits and then up to 16 more alphanumerics.
    ''' </summary>
    Public Const _strIBANRegex As String = "[a-zA-Z]{2}[0-9]{2}[a-zA-Z0-9]{4}[0-9]{7}([a-zA-Z0-9]?){0,16}"
    Public Const _strBICRegex As String = "([a-zA-Z]{4}[a-zA-Z]{2}[a-zA-Z0-9]{2}([a-zA-Z0-9]{3})?)"
    Public Const _strEUVatRegistrationNumber As String = "((FI)?[0-9]{8})"

    ''' <summary>
    ''' Returns the text of each match, found left to right without overlap, or an empty list when
    ''' nothing matches.
    ''' </summary>
    Public Shared Function CheckFormat(strRegex As String, strText As String) As List(Of String)

        Dim lstRetVal As New List(Of String)

        Dim rgRegex As New Regex(strRegex)

        Dim matches As MatchCollection = rgRegex.Matches(strText)

        For Each match As Match In matches
            lstRetVal.Add(match.Value)
        Next

        Return lstRetVal

    End Function

End Class
