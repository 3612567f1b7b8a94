' Rewrites CSV exports into a fixed six-column semicolon layout and parses that layout into
' cWorktimeRow objects. Both public routines read the header row, look each name up in the Finnish
' or English column list, and record in a Hashtable which input column holds each of the six
' slots; later rows are read through that map. ConvertFromToggleDetailedReport emits text with the
' slots in list order, while ConvertKPCSVToWorktimeRows builds rows, using ConvDate and
' GetDuration for the date and duration slots. The two name lists must keep the same order,
' because a name's position in either is its slot number.
Imports CommonLib

Public Class cCSVConverter

    ''' <summary>
    ''' Input is comma-separated; output puts the known columns in slot order, each field followed
    ''' by a semicolon, with lines joined by CRLF. Example: a header of
    ''' Duration,User,Client,Project,Description,Start date maps slots 5,0,1,2,3,4 to columns 0-5,
    ''' so each output line reads user;client;project;description;start date;duration; in that
    ''' order.
    ''' </summary>
    Public Shared Function ConvertFromToggleDetailedReport _
        (ByVal strOriginalCSVString As String) As String

        ' The untouched copy serves the already-converted check below and is what gets returned if
        ' that check passes.
        Dim strUnchangedCSVString As String = strOriginalCSVString
        ' Stripping semicolons first means every semicolon in the working text is a converted
        ' delimiter, so a value can never be split by one.
        strOriginalCSVString = strOriginalCSVString.Replace(";", "")

        Dim delimiterChar As String = ","
        Dim delimiterReplaceChar As String = ";"

        Dim strLines() As String

        Dim strReturn As String = ""
        Dim bIsBetweenQuotationMarks As Boolean = False
        Dim cPrevious As Char = ""

        ' Every quote mark flips whether commas count as data, and quote marks themselves are not
        ' written. A comma inside a quoted field therefore stays in the value, and a doubled quote
        ' inside one is written as one quote.
        For Each c As Char In strOriginalCSVString
            ' handle quotation marks
            If (CStr(c) = """" And CStr(cPrevious) <> """") Then
                If Not bIsBetweenQuotationMarks Then
                    bIsBetweenQuotationMarks = True
                Else
                    bIsBetweenQuotationMarks = False
                End If
            End If

            ' quotation mark found
            If (CStr(c) = """" And CStr(cPrevious) = """") Then
                bIsBetweenQuotationMarks = True
                strReturn &= """"
            ElseIf (CStr(c) = ",") And bIsBetweenQuotationMarks = False Then
                strReturn &= delimiterReplaceChar
            ElseIf (CStr(c) <> """") And CStr(c) <> delimiterReplaceChar Then
                strReturn &= c
            End If
            ' Inside quotes cPrevious is cleared, so a closing quote only counts as the previous
            ' quote once the field is left; a quote right after it then reopens the field and
            ' writes one quote. Example: "a,b""c",d becomes a,b"c;d.
            If bIsBetweenQuotationMarks Then cPrevious = Nothing Else cPrevious = c
        Next

        ' Lines end in CR or CRLF; the LF of a CRLF is dropped so it does not lead the next line.
        strLines = strReturn.Replace(vbLf, "").Split(vbCr)
        strReturn = ""

        If strLines.Count > 0 Then
            ' go through lines
            Dim iRowNumber As Integer = 0
            Dim lsFinnishColumnNames As List(Of String) = GetFinnishColumnNames()
            Dim lsEnglishColumnNames As List(Of String) = GetEnglishColumnNames()
            Dim liValidColumns As New List(Of Integer)
            Dim hsFinToCols As New Hashtable

            For Each strLine As String In strLines
                If strLine.Length = 0 AndAlso iRowNumber = strLines.Length - 1 Then Exit For
                Dim strFields() As String = strLine.Split(";")
                Dim iColumnIndex As Integer = 0

                ' A header of six semicolon-separated columns is already in this format.
                If iRowNumber = 0 AndAlso strUnchangedCSVString.Replace(vbLf, "").Split(vbCr)(0).Split(";"c).Count = GetFinnishColumnNames().Count Then
                    Return strUnchangedCSVString
                End If

                ' The header's own names are written in slot order too, in whichever language the
                ' input used.
                If iRowNumber = 0 Then
                    ' go through fields in this row
                    For Each strField As String In strFields
                        ' determine if this field is valid
                        If lsFinnishColumnNames.Contains(strField) Or lsEnglishColumnNames.Contains(strField) Then
                            ' valid column name
                            liValidColumns.Add(iColumnIndex)
                            Dim iFinIndex As Integer = 0
                            If lsFinnishColumnNames.Contains(strField) Then
                                iFinIndex = (lsFinnishColumnNames.IndexOf(strField))
                            ElseIf lsEnglishColumnNames.Contains(strField) Then
                                iFinIndex = (lsEnglishColumnNames.IndexOf(strField))
                            End If
                            ' A name found twice in the header, or in both languages, makes
                            ' Hashtable.Add throw; this is outside any Try, so the exception
                            ' leaves the method.
                            hsFinToCols.Add(iFinIndex, iColumnIndex)
                        End If

                        iColumnIndex += 1
                    Next

                    For iFinIndex = 0 To lsFinnishColumnNames.Count - 1
                        Try
                            ' Hashtable.Item gives Nothing for a slot with no header column, and
                            ' ConvInt turns that into the index used. Because of the length check
                            ' and the Try, a row too short for a slot gets no entry at all, not an
                            ' empty one, and its later fields move left.
                            If strFields.Length > ConvInt(hsFinToCols.Item(iFinIndex), 0) Then
                                strReturn &= strFields(ConvInt(hsFinToCols.Item(iFinIndex), 0)) & ";"
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                Else
                    ' convert columns
                    For iFinIndex = 0 To lsFinnishColumnNames.Count - 1
                        ' Data fields follow the same slot order as the header, so each line lines
                        ' up under the header written above.
                        Try
                            If strFields.Length > ConvInt(hsFinToCols.Item(iFinIndex), 0) Then
                                strReturn &= strFields(ConvInt(hsFinToCols.Item(iFinIndex), 0)) & ";"
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If
                ' Every line gets CRLF; the empty line after a trailing CR is skipped above.
                strReturn &= vbCrLf

                iRowNumber += 1
            Next
        End If

        ' Drops only the final CRLF, so the output has no blank last line.
        If strReturn.EndsWith(vbCrLf) Then
            strReturn = strReturn.Substring(0, strReturn.Length - 2)
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Input is already semicolon-separated, and each line is split on every semicolon. Each data
    ''' line becomes one cWorktimeRow built from the six slots; the header line yields no row.
    ''' </summary>
    Public Shared Function ConvertKPCSVToWorktimeRows _
        (ByVal strCSVString As String) As List(Of cWorktimeRow)

        Dim lsRows As New List(Of cWorktimeRow)

        Dim delimiterChar As String = ";"
        Dim delimiterReplaceChar As String = ";"
        Dim strLines() As String


        Dim strReturn As String = ""
        Dim bIsBetweenQuotationMarks As Boolean = False
        Dim cPrevious As Char = ""

        For Each c As Char In strCSVString
            ' handle quotation marks
            If (CStr(c) = """" And CStr(cPrevious) <> """") Then
                If Not bIsBetweenQuotationMarks Then
                    bIsBetweenQuotationMarks = True
                Else
                    bIsBetweenQuotationMarks = False
                End If
            End If

            ' quotation mark found
            If (CStr(c) = """" And CStr(cPrevious) = """") Then
                bIsBetweenQuotationMarks = True
                strReturn &= """"
            Else
                strReturn &= c
            End If
        Next

        ' There is no empty-line skip here. A trailing CR leaves an empty last line, which gets
        ' past the check below only when the duration slot maps to column 0.
        strLines = strReturn.Replace(vbLf, "").Split(vbCr)

        If strLines.Count > 0 Then
            ' go through lines
            Dim iRowNumber As Integer = 0
            Dim lsFinnishColumnNames As List(Of String) = GetFinnishColumnNames()
            Dim lsEnglishColumnNames As List(Of String) = GetEnglishColumnNames()
            Dim liValidColumns As New List(Of Integer)
            Dim hsFinToCols As New Hashtable

            For Each strLine As String In strLines
                Dim strFields() As String = strLine.Split(";")
                Dim iColumnIndex As Integer = 0

                If iRowNumber = 0 Then
                    ' go through fields in this row
                    For Each strField As String In strFields
                        ' determine if this field is valid
                        If lsFinnishColumnNames.Contains(strField) Or lsEnglishColumnNames.Contains(strField) Then
                            ' valid column name
                            liValidColumns.Add(iColumnIndex)
                            Dim iFinIndex As Integer = 0
                            If lsFinnishColumnNames.Contains(strField) Then
                                iFinIndex = (lsFinnishColumnNames.IndexOf(strField))
                            ElseIf lsEnglishColumnNames.Contains(strField) Then
                                iFinIndex = (lsEnglishColumnNames.IndexOf(strField))
                            End If
                            ' As in ConvertFromToggleDetailedReport, a repeated name makes Add
                            ' throw here, outside the Try.
                            hsFinToCols.Add(iFinIndex, iColumnIndex)
                        End If

                        iColumnIndex += 1
                    Next

                Else
                    ' convert columns
                    Try
                        ' Only the duration column's index is checked. A row that reaches it is
                        ' assumed to reach the others, and a row that does not is dropped
                        ' silently.
                        If strFields.Length > ConvInt(hsFinToCols.Item(5), 0) Then
                            Dim row As New cWorktimeRow
                            ' iColumnIndex is set before each read so the error message below
                            ' names the column that failed.
                            iColumnIndex = ConvInt(hsFinToCols.Item(0), 0)
                            row.User = strFields(ConvInt(hsFinToCols.Item(0), 0))
                            iColumnIndex = ConvInt(hsFinToCols.Item(1), 0)
                            row.Customer = strFields(ConvInt(hsFinToCols.Item(1), 0))
                            iColumnIndex = ConvInt(hsFinToCols.Item(2), 0)
                            row.Project = strFields(ConvInt(hsFinToCols.Item(2), 0))
                            iColumnIndex = ConvInt(hsFinToCols.Item(3), 0)
                            row.Description = strFields(ConvInt(hsFinToCols.Item(3), 0))
                            iColumnIndex = ConvInt(hsFinToCols.Item(4), 0)
                            row.StartDate = ConvDate(strFields(ConvInt(hsFinToCols.Item(4), 0)))
                            iColumnIndex = ConvInt(hsFinToCols.Item(5), 0)
                            row.DurationHours = GetDuration(ConvStr(strFields(ConvInt(hsFinToCols.Item(5), 0)), ""))

                            lsRows.Add(row)
                        End If
                    Catch ex As Exception
                        ' Any failure, such as an index past the row end or an invalid date, is
                        ' rethrown with a Finnish message carrying the zero-based line index (the
                        ' header is 0) and the column index, followed by the original exception
                        ' text.
                        Throw New Exception(ex.Message & vbCrLf & "Virhe tiedoston rivillä " & iRowNumber & " sarakkeessa " & iColumnIndex & vbCrLf & vbCrLf & ex.ToString)
                    End Try
                End If

                iRowNumber += 1

            Next
        End If

        Return lsRows

    End Function

    ''' <summary>
    ''' Positions 0-5 are the slot numbers: user, client, project, description, start date,
    ''' duration. A new list is built on each call.
    ''' </summary>
    Private Shared Function GetFinnishColumnNames() As List(Of String)
        GetFinnishColumnNames = New List(Of String)
        GetFinnishColumnNames.Add("Käyttäjä")
        GetFinnishColumnNames.Add("Asiakas")
        GetFinnishColumnNames.Add("Projekti")
        GetFinnishColumnNames.Add("Kuvaus")
        GetFinnishColumnNames.Add("Aloituspäivämäärä")
        GetFinnishColumnNames.Add("Kesto")
    End Function

    ''' <summary>
    ''' Must match the Finnish list position for position, since a name's index here is used as the
    ''' same slot number.
    ''' </summary>
    Private Shared Function GetEnglishColumnNames() As List(Of String)
        GetEnglishColumnNames = New List(Of String)
        GetEnglishColumnNames.Add("User")
        GetEnglishColumnNames.Add("Client")
        GetEnglishColumnNames.Add("Project")
        GetEnglishColumnNames.Add("Description")
        GetEnglishColumnNames.Add("Start date")
        GetEnglishColumnNames.Add("Duration")
    End Function

    ''' <summary>
    ''' Expects year, month and day separated by hyphens, and ignores any extra parts. New Date
    ''' throws on out-of-range parts such as month 13. With fewer than three parts no Return runs,
    ''' so the function gives Date's default value, which becomes a non-empty StartDate.
    ''' </summary>
    Public Shared Function ConvDate(ByVal strDate As String) As Date
        Dim strDateParts() As String = strDate.Split("-")

        If strDateParts.Count >= 3 Then
            Return New Date(ConvInt(strDateParts(0), 0), ConvInt(strDateParts(1), 0), ConvInt(strDateParts(2), 0))
        End If
    End Function

    ''' <summary>
    ''' Hours:minutes:seconds or hours:minutes become decimal hours; VB's / divides in floating
    ''' point, so 1:30 gives 1 + 30/60 = 1.5 and 1:30:36 gives 1 + 0.5 + 36/3600 = 1.51. Parts after
    ''' the third are ignored. Split always returns at least one part, so text without a colon
    ''' reaches the last branch and is read whole by ConvDec.
    ''' </summary>
    Public Shared Function GetDuration(ByVal strDuration As String) As Double
        GetDuration = 0

        Dim strDurationParts() As String = strDuration.Split(":")

        If strDurationParts.Count > 2 Then
            Dim iHours As Integer = ConvInt(strDurationParts(0), 0)
            Dim iMinutes As Integer = ConvInt(strDurationParts(1), 0)
            Dim iSeconds As Integer = ConvInt(strDurationParts(2), 0)

            GetDuration = iHours
            GetDuration += iMinutes / 60
            GetDuration += iSeconds / (60 * 60)

        ElseIf strDurationParts.Count > 1 Then
            Dim iHours As Integer = ConvInt(strDurationParts(0), 0)
            Dim iMinutes As Integer = ConvInt(strDurationParts(1), 0)

            GetDuration = iHours
            GetDuration += iMinutes / 60
        ElseIf strDurationParts.Count = 1 Then
            GetDuration = ConvDec(strDuration, 0)
        End If
    End Function

End Class
