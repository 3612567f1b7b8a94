''' <summary>
''' Converts time-tracking CSV text in two ways. ConvertFromToggleDetailedReport rewrites a
''' comma-separated, quoted export into semicolon-separated text with six known columns in a fixed
''' order, and ConvertKPCSVToWorktimeRows parses semicolon-separated text into cWorktimeRow objects.
''' Both read the first line as a header and look up each title in GetFinnishColumnNames or
''' GetEnglishColumnNames. A Hashtable stores the list position as key and the source column index
''' as value, and later rows are read through it. ConvDate and GetDuration turn the start and
''' duration fields into a DateTime and a number of hours.
''' </summary>
Public Class cCSVConverter

    Public Shared Function ConvertFromToggleDetailedReport(ByVal strOriginalCSVString As String) As String
        ' The untouched text is kept for the already-converted check on the header row.
        Dim strUnchangedCSVString As String = strOriginalCSVString
        ' Semicolons become the new field separator, so any already present in the data are
        ' dropped first.
        strOriginalCSVString = strOriginalCSVString.Replace(";", "")

        Dim strCharSeparatorChar As String = ","
        Dim strLineSeparatorChar As String = ";"

        Dim strCSVString As String = ""

        Dim blnScanEnable As Boolean = False
        Dim objCurrentChar As Char
        Dim objPreviousChar As Char

        For Each objneChar As Char In strOriginalCSVString
            objCurrentChar = objneChar
            ' A quote not directly after another quote flips blnScanEnable, which is True inside a
            ' quoted field. Commas inside quotes stay as text; commas outside quotes become
            ' semicolons.
            If CStr(objCurrentChar) = """"c And Not CStr(objPreviousChar) = """"c Then
                If Not blnScanEnable Then
                    blnScanEnable = True
                Else
                    blnScanEnable = False
                End If
            End If
            ' A doubled quote gives one literal quote and leaves the state inside the field.
            ' Traced on "a""b": the first quote opens the field, the second closes it, the third
            ' sees a quote before it, emits one quote and reopens, and the last closes, giving
            ' a"b.
            If CStr(objCurrentChar) = """" And CStr(objPreviousChar) = """" Then
                blnScanEnable = True
                strCSVString = strCSVString & """"
            ElseIf CStr(objCurrentChar) = strCharSeparatorChar And blnScanEnable = False Then
                strCSVString = strCSVString & strLineSeparatorChar
            Else
                ' Quote characters themselves never reach the output.
                If Not CStr(objCurrentChar) = """" And Not CStr(objCurrentChar) = strLineSeparatorChar Then
                    strCSVString = strCSVString & CStr(objCurrentChar)
                End If
            End If
            ' Inside a quoted field the previous character is cleared, so only a quote that has
            ' just closed a field can pair with the next quote.
            If blnScanEnable Then objPreviousChar = Nothing Else objPreviousChar = objCurrentChar
        Next

        ' Lines are split on CR LF only.
        Dim aCSVLines As String() = strCSVString.Split(New String() {vbNewLine}, StringSplitOptions.None)
        Dim intRow As Integer = 0
        Dim aCSVRow As String()
        Dim intAddCol As Integer = 0
        Dim intCol As Integer = 0

        strCSVString = ""

        If aCSVLines.Count > 0 Then

            intRow = 0
            Dim colSortedOutputColumnNames As List(Of String) = GetFinnishColumnNames()
            Dim colInputColumnNames As List(Of String) = GetEnglishColumnNames()
            Dim colAppropriateColumns As List(Of Integer) = New List(Of Integer)
            Dim ListSortHashtable As New Hashtable()

            '-  Find out column locations
            For Each objstrCSVLine In aCSVLines
                ' A trailing empty line, left when the text ends in a line break, is skipped.
                If objstrCSVLine.Length = 0 AndAlso intRow = aCSVLines.Length - 1 Then Exit For
                aCSVRow = objstrCSVLine.Split(";"c)
                intAddCol = 0
                '-  If the colcount is same as colSortedOutputColumnNames.count, it implies that
                '   it was already in simplified format and no conversion is needed.
                If intRow = 0 AndAlso strUnchangedCSVString.Split(New String() {vbNewLine}, StringSplitOptions.None)(0).Split(";"c).Count = GetFinnishColumnNames.Count Then Return strUnchangedCSVString
                If intRow = 0 Then
                    For Each strTitleColumn In aCSVRow
                        ' A title may be in either language; its list position becomes its output
                        ' position. For the header Duration,User,Client,Project,Description,Start
                        ' date, key 5 holds 0, key 0 holds 1 and so on, so the row 1:30,u,c,p,d,x
                        ' is written as u;c;p;d;x;1:30;.
                        If colSortedOutputColumnNames.Contains(strTitleColumn) Or colInputColumnNames.Contains(strTitleColumn) Then
                            colAppropriateColumns.Add(intAddCol)
                            Dim intTitleLoc As Integer = 0
                            If colSortedOutputColumnNames.Contains(strTitleColumn) Then
                                intTitleLoc = colSortedOutputColumnNames.IndexOf(strTitleColumn)
                            ElseIf colInputColumnNames.Contains(strTitleColumn) Then
                                intTitleLoc = colInputColumnNames.IndexOf(strTitleColumn)
                            End If
                            ' Hashtable.Add throws on a key already present, so a header naming
                            ' one column twice, or in both languages, stops the conversion with an
                            ' exception.
                            ListSortHashtable.Add(intTitleLoc, intAddCol)
                        End If
                        intAddCol = intAddCol + 1
                    Next
                    ' The header line keeps its own titles, reordered, in whatever language they
                    ' came in.
                    For intCol = 0 To colSortedOutputColumnNames.Count - 1
                        Try
                            ' Every field written is followed by a semicolon, so each row ends
                            ' with one. An exception while reading a field is caught, and that
                            ' field is left out of the row.
                            If aCSVRow.Length > ConvInt(ListSortHashtable.Item(intCol), 0) Then
                                strCSVString = strCSVString & aCSVRow(ConvInt(ListSortHashtable.Item(intCol), 0)) & ";"
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                Else
                    For intCol = 0 To colSortedOutputColumnNames.Count - 1
                        Try
                            If aCSVRow.Length > ConvInt(ListSortHashtable.Item(intCol), 0) Then
                                strCSVString = strCSVString & aCSVRow(ConvInt(ListSortHashtable.Item(intCol), 0)) & ";"
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If
                strCSVString = strCSVString & vbNewLine
                intRow = intRow + 1
            Next

        End If
        ' Removes the line break after the last row.
        If strCSVString.EndsWith(vbNewLine) Then strCSVString = strCSVString.Substring(0, strCSVString.Length - vbNewLine.Length)
        Return strCSVString

    End Function

    ''' <summary>
    ''' Expects semicolon-separated text with a header line. Unlike the converter above, it has no
    ''' already-converted shortcut and throws instead of skipping a bad field.
    ''' </summary>
    Public Shared Function ConvertKPCSVToWorktimeRows(ByVal strCSVString As String) As List(Of cWorktimeRow)
        Dim colWorkRows As New List(Of cWorktimeRow)

        Dim strCharSeparatorChar As String = ";"
        Dim strLineSeparatorChar As String = ";"

        Dim strCSVString2 As String = ""

        Dim blnScanEnable As Boolean = False
        Dim objCurrentChar As Char
        Dim objPreviousChar As Char

        For Each objneChar As Char In strCSVString
            objCurrentChar = objneChar
            If CStr(objCurrentChar) = """"c And Not CStr(objPreviousChar) = """"c Then
                If Not blnScanEnable Then
                    blnScanEnable = True
                Else
                    blnScanEnable = False
                End If
            End If
            If CStr(objCurrentChar) = """" And CStr(objPreviousChar) = """" Then
                blnScanEnable = True
                strCSVString2 = strCSVString2 & """"
            Else
                strCSVString2 = strCSVString2 & CStr(objCurrentChar)
            End If
        Next

        ' Lines are split on CR LF only, and the first line is read as the header.
        Dim aCSVLines As String() = strCSVString2.Split(New String() {vbNewLine}, StringSplitOptions.None)
        Dim intRow As Integer = 0
        Dim aCSVRow As String()
        Dim intAddCol As Integer = 0
        Dim intCol As Integer = 0



        If aCSVLines.Count > 0 Then

            intRow = 0
            Dim colSortedOutputColumnNames As List(Of String) = GetFinnishColumnNames()
            Dim colInputColumnNames As List(Of String) = GetEnglishColumnNames()
            Dim colAppropriateColumns As List(Of Integer) = New List(Of Integer)
            Dim ListSortHashtable As New Hashtable()

            '-  Find out column locations
            For Each objstrCSVLine In aCSVLines
                ' Fields are split on every semicolon, quoted or not.
                aCSVRow = objstrCSVLine.Split(";"c)
                intAddCol = 0
                If intRow = 0 Then
                    For Each strTitleColumn In aCSVRow
                        If colSortedOutputColumnNames.Contains(strTitleColumn) Or colInputColumnNames.Contains(strTitleColumn) Then
                            colAppropriateColumns.Add(intAddCol)
                            Dim intTitleLoc As Integer = 0
                            If colSortedOutputColumnNames.Contains(strTitleColumn) Then
                                intTitleLoc = colSortedOutputColumnNames.IndexOf(strTitleColumn)
                            ElseIf colInputColumnNames.Contains(strTitleColumn) Then
                                intTitleLoc = colInputColumnNames.IndexOf(strTitleColumn)
                            End If
                            ' As in the converter above, a repeated title makes Add throw.
                            ListSortHashtable.Add(intTitleLoc, intAddCol)
                        End If
                        intAddCol = intAddCol + 1
                    Next
                Else
                    Try
                        ' Key 5 is the Duration position, and only that index is checked. A row
                        ' that is too short for it is skipped silently, while a missing field at
                        ' any other index throws and is reported below.
                        If aCSVRow.Length > ConvInt(ListSortHashtable.Item(5), 0) Then
                            Dim objWorkRow As cWorktimeRow = New cWorktimeRow
                            ' intCol is set before each read so the error message names the source
                            ' column that failed.
                            intCol = ConvInt(ListSortHashtable.Item(0), 0)
                            objWorkRow.User = aCSVRow(ConvInt(ListSortHashtable.Item(0), 0))
                            intCol = ConvInt(ListSortHashtable.Item(1), 0)
                            objWorkRow.Customer = aCSVRow(ConvInt(ListSortHashtable.Item(1), 0))
                            intCol = ConvInt(ListSortHashtable.Item(2), 0)
                            objWorkRow.Project = aCSVRow(ConvInt(ListSortHashtable.Item(2), 0))
                            intCol = ConvInt(ListSortHashtable.Item(3), 0)
                            objWorkRow.Description = aCSVRow(ConvInt(ListSortHashtable.Item(3), 0))
                            intCol = ConvInt(ListSortHashtable.Item(4), 0)
                            objWorkRow.StartDate = ConvDate(aCSVRow(ConvInt(ListSortHashtable.Item(4), 0)))
                            intCol = ConvInt(ListSortHashtable.Item(5), 0)
                            objWorkRow.DurationHours = GetDuration(ConvStr(aCSVRow(ConvInt(ListSortHashtable.Item(5), 0))))
                            colWorkRows.Add(objWorkRow)
                        End If
                    Catch ex As Exception
                        ' The message adds the row index, with the header as 0, and the source
                        ' column index, then the original exception text. The original is not
                        ' attached as InnerException.
                        Throw New Exception(ex.Message & vbNewLine & "Virhe tiedoston rivillä " & intRow.ToString & " sarakkeessa " & intCol.ToString & vbNewLine & vbNewLine & ex.ToString)
                    End Try
                End If
                intRow = intRow + 1
            Next

        End If

        Return colWorkRows

    End Function

    ''' <summary>
    ''' Position in this list sets the output column order and the keys 0 to 5 that
    ''' ConvertKPCSVToWorktimeRows reads by number; GetEnglishColumnNames must keep the same order.
    ''' A new list is built on every call.
    ''' </summary>
    Private Shared Function GetFinnishColumnNames() As List(Of String)

        Dim ListOutputColumns As List(Of String) = New List(Of String)
        ListOutputColumns.Add("Käyttäjä")
        ListOutputColumns.Add("Asiakas")
        ListOutputColumns.Add("Projekti")
        ListOutputColumns.Add("Kuvaus")
        ListOutputColumns.Add("Aloituspäivämäärä")
        ListOutputColumns.Add("Kesto")
        Return ListOutputColumns

    End Function


    ''' <summary>
    ''' Entry i names the same column as entry i of the Finnish list.
    ''' </summary>
    Private Shared Function GetEnglishColumnNames() As List(Of String)

        Dim ListOutputColumns As List(Of String) = New List(Of String)
        ListOutputColumns.Add("User")
        ListOutputColumns.Add("Client")
        ListOutputColumns.Add("Project")
        ListOutputColumns.Add("Description")
        ListOutputColumns.Add("Start date")
        ListOutputColumns.Add("Duration")
        Return ListOutputColumns

    End Function

    ''' <summary>
    ''' Reads year, month and day, in that order, from the first three dash-separated parts, and
    ''' ignores any further parts. With fewer than three parts the default DateTime is returned. An
    ''' out-of-range month or day makes the DateTime constructor throw.
    ''' </summary>
    Public Shared Function ConvDate(strDate As String) As DateTime
        Dim aDateParts As String() = strDate.Split("-")
        Dim objReturnDate As DateTime
        If aDateParts.Count >= 3 Then
            objReturnDate = New DateTime(ConvInt(aDateParts(0), 0), ConvInt(aDateParts(1), 0), ConvInt(aDateParts(2), 0))
        End If
        Return objReturnDate
    End Function

    ''' <summary>
    ''' Accepts h:m:s, h:m or a plain number of hours. "1:30:36" gives 1 + 30/60 + 36/3600 = 1.51,
    ''' and "2:15" gives 2.25; a fourth part is ignored.
    ''' </summary>
    Public Shared Function GetDuration(ByVal strDuration As String) As Double
        Dim intHour As Integer
        Dim intMinute As Integer
        Dim intSecond As Integer
        Dim dbl As Double = 0

        Dim aParts As String() = strDuration.Split(":")
        If aParts.Count > 2 Then
            intHour = ConvInt(aParts(0), 0)
            intMinute = ConvInt(aParts(1), 0)
            intSecond = ConvInt(aParts(2), 0)
            dbl = intHour
            dbl = dbl + intMinute / 60
            dbl = dbl + intSecond / 3600
        ElseIf aParts.Count > 1 Then
            intHour = ConvInt(aParts(0), 0)
            intMinute = ConvInt(aParts(1), 0)
            dbl = intHour
            dbl = dbl + intMinute / 60
        ElseIf aParts.Count = 1 Then
            dbl = CDbl(ConvDec(strDuration, Nothing))
        End If

        Return dbl

    End Function

End Class
