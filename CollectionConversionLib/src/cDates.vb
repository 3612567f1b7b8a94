Imports System.Globalization

Public Class cDates

    ''' <summary>
    ''' Get today's date at the start of the current hour
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetDateAndPreviousHour() As DateTime

        ' Adding the hour count to midnight drops minutes and seconds. For example, 14:37 gives
        ' 14:00 today.
        GetDateAndPreviousHour = DateAdd(DateInterval.Hour, Now.Hour, Now.Date)

    End Function

    ''' <summary>
    ''' Get the date and time from a filename, in format yyyyymmdd_hhmmss
    ''' </summary>
    ''' <param name="strFilename"></param>
    ''' <returns></returns>
    Public Shared Function GetDateAndTimeFromFilename(ByVal strFilename As String) As String

        Dim oMatch As System.Text.RegularExpressions.Match
        ' The stamp is only found when it is wrapped in parentheses inside the name.
        Dim strPattern As String = "\((\d{8}_\d{6})\)"

        oMatch = System.Text.RegularExpressions.Regex.Match(strFilename, strPattern)
        If oMatch.Success Then
            'File name contains date stamp; format (yyyyMMdd_HHmmss)
            'Get date time
            Dim dtValid As DateTime
            ' TryParseExact rejects impossible values such as month 13, and those yield "". The
            ' result is written in the current culture's default format, not the file's format.
            If DateTime.TryParseExact(oMatch.Groups(1).Value, "yyyyMMdd_HHmmss", Nothing, DateTimeStyles.None, dtValid) = True Then
                Return dtValid.ToString()
            End If

        End If

        Return ""

    End Function

    ''' <summary>
    ''' Convert a date and time to a quoted SQL string in the given format
    ''' </summary>
    ''' <param name="dtDatetime"></param>
    ''' <returns></returns>
    Public Shared Function ConvDateTimeToSQL(dtDatetime As DateTime, Optional strFormat As String = "yyyy-MM-dd HH:mm:ss") As String

        ConvDateTimeToSQL = "'" & Format(dtDatetime, strFormat) & "'"

    End Function

    ''' <summary>
    ''' Converting a string YYYYMMDD to VB date
    ''' </summary>
    ''' <param name="oValue">String YYYYMMDD</param>
    ''' <returns>VB date</returns>
    Public Shared Function ConvDateFromVVVVMMDDToDate(ByVal oValue As String) As Date
        Dim oYear As String
        Dim oMonth As String
        Dim oDate As String

        oYear = Left(oValue, 4)
        oMonth = Left(Mid(oValue, 5), 2)
        oDate = Right(oValue, 2)

        ' The value is rebuilt as day.month.year before parsing. For example, "20230105" becomes
        ' "05.01.2023".
        Return DateTime.ParseExact(oDate & "." & oMonth & "." & oYear, "dd.MM.yyyy", CultureInfo.InvariantCulture)

    End Function

    ''' <summary>
    ''' Format the week of a date
    ''' </summary>
    ''' <param name="dtDate"></param>
    ''' <param name="strFormat"></param>
    ''' <returns></returns>
    Public Shared Function ConvWeek(ByVal dtDate As Date, ByVal strFormat As String) As String

        Select Case strFormat

            Case "WW"
                ' This pads to two digits, so week 5 gives "05".
                ConvWeek = Right("0" & WeekNumber(dtDate), 2)

            Case "YYYY/WW"
                ConvWeek = IsoWeekYear(dtDate) & "/" & Right("0" & WeekNumber(dtDate), 2)

            Case "YYYYWW"
                ConvWeek = IsoWeekYear(dtDate) & Right("0" & WeekNumber(dtDate), 2)

            Case Else
                'YYYYWW
                ConvWeek = IsoWeekYear(dtDate) & Right("0" & WeekNumber(dtDate), 2)

        End Select

    End Function

    Private Shared Function IsoWeekYear(ByVal dtDate As Date) As Integer
        Dim iWeek As Integer = WeekNumber(dtDate)
        If Month(dtDate) = 1 And iWeek >= 52 Then Return Year(dtDate) - 1
        If Month(dtDate) = 12 And iWeek = 1 Then Return Year(dtDate) + 1
        Return Year(dtDate)
    End Function

    ''' <summary>
    ''' Get week number
    ''' </summary>
    ''' <param name="dt">Given date</param>
    ''' <returns>Week number</returns>
    ''' <remarks>Based on ISO 8601 system</remarks>
    Public Shared Function WeekNumber(ByVal dt As Date) As Integer
        Dim dayno, wn As Integer

        dayno = Days(dt)
        Dim yFdow As Integer = Weekday(DateSerial(Year(dt), 1, 1)) - 1
        Dim yLdow As Integer = Weekday(DateSerial(Year(dt), 12, 31)) - 1
        Dim lenFirstweek As Integer = 7 - (yFdow - 1)
        Dim lenLastweek As Integer = 7 - (yLdow - 1)
        Dim yOK As Boolean
        If yFdow = 4 Or yLdow = 4 Then
            yOK = True
        Else
            yOK = False
        End If
        ' Weekday counts from Sunday = 1, so the offsets above give 0 = Sunday through 6 =
        ' Saturday, and 4 is Thursday. A year that starts or ends on a Thursday is the only kind
        ' allowed a week 53.
        wn = CInt((dayno - lenFirstweek - 4) / 7)

        Dim yNweek As Integer
        If lenFirstweek >= 4 Then
            yNweek = Fix(wn) + 2
        Else
            yNweek = Fix(wn) + 1
        End If
        ' A week past 52 in a year that cannot have week 53 belongs to week 1 of the next year.
        If yNweek > 52 And yOK = False Then
            yNweek = 1
        End If
        If yNweek = 0 Then
            ' Week 0 days belong to the last week of the previous year. The recursion stops after
            ' one level because 31 December never lands in week 0.
            yNweek = WeekNumber(DateSerial(Year(dt) - 1, 12, 31))
        End If
        Return yNweek
    End Function

    ''' <summary>
    ''' Calculate ordinal date
    ''' </summary>
    ''' <param name="dt">Given date</param>
    ''' <returns>Ordinal date</returns>
    Public Shared Function Days(ByVal dt As Date) As Integer
        ' Day 0 of January is 31 December of the previous year, so 1 January gives 1 and 31
        ' December gives 365 or 366.
        Return CInt(DateDiff(DateInterval.Day, DateSerial(Year(dt), 1, 0), dt))
    End Function

    ''' <summary>
    ''' Convert seconds to HH:MM format
    ''' </summary>
    ''' <param name="iSeconds">Number of seconds</param>
    ''' <param name="bShowPlusSign">Show + sign if positive</param>
    ''' <returns>Formatted string</returns>
    Public Shared Function ConvertSecondsToHHMM(ByVal iSeconds As Long, Optional bShowPlusSign As Boolean = False) As String
        Dim oTime As TimeSpan
        Dim iHours As Integer
        Dim strRetVal As String = ""

        oTime = TimeSpan.FromSeconds(iSeconds)

        iHours = oTime.Hours

        'Convert days
        If oTime.Days <> 0 Then iHours += oTime.Days * 24

        'Format as HH:MM without sign
        strRetVal = (Math.Abs(iHours).ToString.PadLeft(2, "0"c) & ":" & Math.Abs(oTime.Minutes).ToString.PadLeft(2, "0"c))

        'Add minus sign if negative
        If iHours < 0 Or oTime.Minutes < 0 Then
            strRetVal = "-" & strRetVal
        Else
            'Only show plus sign if True
            If bShowPlusSign = True Then strRetVal = "+" & strRetVal
        End If

        Return strRetVal

    End Function

    ''' <summary>
    ''' Convert HH:MM to seconds
    ''' </summary>
    ''' <param name="strHHMM">Time to convert</param>
    ''' <returns>Calculated seconds or nothing if input is invalid</returns>
    Public Shared Function ConvertHHMMToSeconds(ByVal strHHMM As String) As Integer?

        Dim arrTime() As String
        Dim iHours As Integer
        Dim iMinutes As Integer
        Dim decHrs As Decimal?

        'Check for decimals
        If strHHMM.Contains(",") = True Then

            ' A comma means decimal hours. For example, "1,5" hours times 3600 gives 5400 seconds.
            decHrs = ConversionCommon.ConvNullableDec(strHHMM)
            Return ConversionCommon.ConvNullableInt(decHrs * 3600)

        ElseIf strHHMM.Contains(":") Then

            'Default format
            arrTime = strHHMM.Split(":"c)

            If arrTime.Count > 1 Then

                'Calculate
                iHours = ConversionCommon.ConvInt(arrTime(0), 0)
                ' Only the first two parts are used, so a seconds part like "1:30:15" is ignored.
                iMinutes = ConversionCommon.ConvInt(arrTime(1), 0)

                ' Minutes take the sign of the hours, so "-1:30" gives -5400 rather than -3600 +
                ' 1800.
                If iHours < 0 Or arrTime(0).TrimStart().StartsWith("-") Then
                    'Negative hours, negative minutes
                    iMinutes = iMinutes * -1
                End If

                Return iHours * 3600 + iMinutes * 60

            End If

        Else

            'Use the given value
            Return ConversionCommon.ConvNullableInt(strHHMM) * 3600

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Get the first day in month of date
    ''' </summary>
    ''' <param name="dtDate">Given date</param>
    ''' <returns>First day in month x</returns>
    Public Shared Function FirstDayInMonth(ByVal dtDate As Date) As Date

        FirstDayInMonth = DateSerial(Year(dtDate), Month(dtDate), 1)

    End Function

    ''' <summary>
    ''' Get the last day in month of date
    ''' </summary>
    ''' <param name="dtDate">Given date</param>
    ''' <returns>Last day in month x</returns>
    Public Shared Function LastDayInMonth(ByVal dtDate As Date) As Date

        ' Day 0 of the next month is the last day of this month. Month 13 rolls into January of
        ' the next year, and February gives 28 or 29.
        LastDayInMonth = DateSerial(Year(dtDate), Month(dtDate) + 1, 0)

    End Function

    ''' <summary>
    ''' Get the first day in previous month of date
    ''' </summary>
    ''' <param name="dtDate">Given date</param>
    ''' <returns>First day in previous month x</returns>
    Public Shared Function FirstDayInPreviousMonth(ByVal dtDate As Date) As Date

        ' Month 0 rolls back to December of the previous year.
        FirstDayInPreviousMonth = DateSerial(Year(dtDate), Month(dtDate) - 1, 1)

    End Function

    ''' <summary>
    ''' Get the first day in next month of date
    ''' </summary>
    ''' <param name="dtDate">Given date</param>
    ''' <returns>First day in next month x</returns>
    Public Shared Function FirstDayInNextMonth(ByVal dtDate As Date) As Date

        FirstDayInNextMonth = DateSerial(Year(dtDate), Month(dtDate) + 1, 1)

    End Function

    ''' <summary>
    ''' Get the last day in previous month of date
    ''' </summary>
    ''' <param name="dtDate">Given date</param>
    ''' <returns>Last day in previous month x</returns>
    Public Shared Function LastDayInPreviousMonth(ByVal dtDate As Date) As Date

        LastDayInPreviousMonth = DateSerial(Year(dtDate), Month(dtDate), 0)

    End Function

    ''' <summary>
    ''' Get the last day in next month of date
    ''' </summary>
    ''' <param name="dtDate">Given date</param>
    ''' <returns>Last day in next month x</returns>
    Public Shared Function LastDayInNextMonth(ByVal dtDate As Date) As Date

        LastDayInNextMonth = DateSerial(Year(dtDate), Month(dtDate) + 2, 0)

    End Function

End Class
