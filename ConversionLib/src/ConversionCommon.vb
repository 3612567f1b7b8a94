' Turns text that may be RTF into plain text for the conversion code, and provides a simple
' number-and-object pair type. CleanString runs the input through a Windows Forms RichTextBox to
' drop RTF markup, rewrites some escapes and paragraph marks by hand, and reparses several more
' times. Finally it strips most control characters.
Imports System.Windows.Forms

Public Class ConversionCommon

    ''' <summary>
    ''' Holds an integer with an arbitrary object beside it. Neither property checks its value.
    ''' </summary>
    Public Class NumberAndValue
        Private m_iNumber As Integer
        Private m_oValue As Object

        Public Property Number As Integer
            Get
                Return m_iNumber
            End Get
            Set(value As Integer)
                m_iNumber = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return m_oValue
            End Get
            Set(value As Object)
                m_oValue = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Nothing gives an empty string. Input that is not RTF makes setting Rtf throw, and the
    ''' exception is swallowed, so that pass leaves the text as it was and the method carries on
    ''' with it.
    ''' </summary>
    Public Shared Function CleanString(ByVal s As String) As String

        ' convert string to rich text box (in order to get plain text)
        If s IsNot Nothing Then
            Dim strReturn As String = s

            Dim oRichTextBox As RichTextBox = Nothing
            Try
                oRichTextBox = New RichTextBox
                oRichTextBox.Rtf = strReturn
                strReturn = oRichTextBox.Text
            Catch ex As Exception

            Finally
                If oRichTextBox IsNot Nothing Then oRichTextBox.Dispose()
            End Try

            ' These run on whatever the first pass left, turning literal escapes for ä, Ä, ö and Ö
            ' into the letters and removing every \par variant. The forms with a closing brace
            ' come first so their braces go with them; the bare \par goes last because it would
            ' otherwise leave those braces behind.
            strReturn = strReturn.Replace("\'e4", "ä")
            strReturn = strReturn.Replace("\'c4", "Ä")
            strReturn = strReturn.Replace("\'f6", "ö")
            strReturn = strReturn.Replace("\'d6", "Ö")

            strReturn = strReturn.Replace("\par }", "")
            strReturn = strReturn.Replace("\par}", "")
            strReturn = strReturn.Replace("\par" & vbLf & "}", "")
            strReturn = strReturn.Replace("\par " & vbLf & "}", "")
            strReturn = strReturn.Replace("\par " & vbLf & " }", "")
            strReturn = strReturn.Replace("\par", "")

            ' Three further identical passes follow, and any one that fails to parse leaves the
            ' text unchanged, so plain text just passes through.
            Try
                oRichTextBox = New RichTextBox
                oRichTextBox.Rtf = strReturn
                strReturn = oRichTextBox.Text
            Catch ex As Exception

            Finally
                If oRichTextBox IsNot Nothing Then oRichTextBox.Dispose()
            End Try

            Try
                oRichTextBox = New RichTextBox
                oRichTextBox.Rtf = strReturn
                strReturn = oRichTextBox.Text
            Catch ex As Exception

            Finally
                If oRichTextBox IsNot Nothing Then oRichTextBox.Dispose()
            End Try

            Try
                oRichTextBox = New RichTextBox
                oRichTextBox.Rtf = strReturn
                strReturn = oRichTextBox.Text
            Catch ex As Exception

            Finally
                If oRichTextBox IsNot Nothing Then oRichTextBox.Dispose()
            End Try

            ' Removes codes 0-7, 11-12 and 14-31; codes 8, tab, line feed and carriage return are
            ' kept, so line breaks survive.
            For i As Integer = 0 To 7
                strReturn = strReturn.Replace(Chr(i), "")
            Next

            For i As Integer = 11 To 12
                strReturn = strReturn.Replace(Chr(i), "")
            Next

            For i As Integer = 14 To 31
                strReturn = strReturn.Replace(Chr(i), "")
            Next


            Return strReturn
        End If

        Return ""
    End Function
End Class
