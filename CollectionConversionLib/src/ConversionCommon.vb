''' <summary>
''' Shared helpers turn loosely typed values (Nothing, DBNull, strings, numbers) into typed results
''' with caller-chosen defaults, and build text for SQL, Crystal Reports selection formulas, CSV and
''' XML. ConvStr and ConvInt are the base that ConvDec, ConvBool, ConvShort, ConvNullableInt and the
''' RF reference code reuse for their parsing. Filter text made of comma-separated values, ranges
''' and wildcards is parsed by ConvertToSQL and ProcessSQLWhereClause into OR-joined conditions. The
''' payment helpers build Code 128 barcode text, RF creditor references with a mod-97 check, and a
''' bank barcode string from IBAN, amount, reference and due date. The class has no fields, so calls
''' can be made in any order.
''' </summary>
Public Class ConversionCommon
    ''' <summary>
    ''' Picks the check in IsNumericType: INT accepts only whole numbers, NUMERIC accepts anything
    ''' IsNumeric does.
    ''' </summary>
    Public Enum enmNumericDataTypes
        NUMERIC
        INT
    End Enum

    Public Enum enmDateConversionTypes
        SqlServer
        Crystal
        Csv
    End Enum
    'Convert data to number -type
    'Palauttaa totuusarvon onko Tieto numeroa vai ei. Tulosta voi rajata eli numero voi olla vain 
    'kokonaislukua vaikka tieto sisältäisikin siinä olevien pisteiden perusteella desimaaliarvon
    Public Shared Function IsNumericType(oObject As Object, enmNumericDataType As enmNumericDataTypes) As Boolean
        Try
            ' Any failed conversion lands in the Catch and gives False, so a value such as "abc"
            ' is not numeric for either kind.
            Select Case enmNumericDataType
                Case enmNumericDataTypes.INT
                    ' The value is converted both to Integer and to Decimal, and the two differ
                    ' only when there is a fractional part: 2.5 becomes 2 as Integer, differs from
                    ' 2.5 and returns False, while 7 returns True.
                    Dim iValue As Integer = CType(oObject, Integer)
                    If CDec(oObject) <> iValue Then Return False
                Case Else
                    Return IsNumeric(oObject)
            End Select
            Return True
        Catch ex As Exception
            Return False 'tietotyyppi ei vastaa haettua
        End Try
    End Function

    'Palauttaa totuusarvon onko Tieto päivämääräarvo
    Public Shared Function IsDateType(oObject As Object) As Boolean
        ' IsDate accepts Date values and strings that parse as dates in the current culture.
        Return IsDate(oObject)
    End Function

    'Jos objekti sisältää tietoa palautetaan tieto string:nä -
    'muuten palautetaan oDefaultValue
    Public Shared Function ConvStr(oValue As Object, Optional ByVal strDefaultValue As String = "") As String
        Dim strString As String

        ' The default is returned only for Nothing and DBNull; an empty or blank string returns ""
        ' after trimming, not the default.
        strString = strDefaultValue

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                strString = oValue.ToString()
                strString = strString.Trim()
            End If
        End If

        ConvStr = strString

    End Function

    'Jos objekti sisältää tietoa palautetaan tieto decimal:nä -
    'muuten palautetaan oDefaultValue
    Public Shared Function ConvDec(oValue As Object, Optional ByVal dDefaultValue As Decimal = 0) As Decimal
        Dim dValue As Decimal

        dValue = dDefaultValue

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                ' ConvStr with "" filters out blank text, so "  " keeps the default instead of
                ' reaching the Decimal conversion.
                If ConvStr(oValue, "") <> "" Then
                    Try
                        If TypeOf oValue Is Decimal? Then
                            Dim decimalValue = CType(oValue, Decimal?)
                            If decimalValue.HasValue Then
                                dValue = decimalValue.Value
                            End If
                        Else
                            ' Dots become commas before the culture-dependent conversion, so "1.5"
                            ' is parsed as "1,5". The Try has no Catch, so text that still cannot
                            ' be converted throws to the caller.
                            dValue = CType(oValue.ToString.Replace(".", ","), Decimal)
                        End If

                    Finally

                    End Try
                End If
            End If
        End If

        ConvDec = dValue

    End Function

    'Jos objekti sisältää tietoa palautetaan tieto double:na -
    'muuten palautetaan oDefaultValue
    Public Shared Function ConvDbl(oValue As Object, Optional ByVal dblDefaultValue As Double = 0) As Double
        Dim dblValue As Double

        dblValue = dblDefaultValue

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                Try
                    ' A failure here is swallowed and the default kept, so "" or "abc" gives
                    ' dblDefaultValue.
                    dblValue = CDbl(oValue.ToString.Replace(".", ","))
                Catch ex As Exception

                End Try
            End If
        End If

        ConvDbl = dblValue

    End Function

    'Leikkaa string -tiedon palautetta varten -
    'muuten palautetaan oDefaultValue
    Public Shared Function TruncStr(oValue As Object, iMaxLenght As Integer) As String
        ' Left cuts to at most iMaxLenght characters and TrimEnd drops trailing spaces, so "abc
        ' def" with 5 gives "abc"; Nothing and DBNull give "".
        TruncStr = Left(ConvStr(oValue), iMaxLenght).TrimEnd()
    End Function

    'Jos objekti sisältää tietoa palautetaan tieto Nullable(of Decimal):nä -
    'muuten palautetaan nothing
    Public Shared Function ConvNullableDec(oValue As Object) As Decimal?

        ' Only Nothing and DBNull give Nothing; blank text still goes through ConvDec and gives 0.
        If (oValue Is Nothing) Or (IsDBNull(oValue)) Then
            Return Nothing
        End If

        Return CType(ConvDec(oValue, 0.0), Decimal?)

    End Function

    'Jos objekti sisältää tietoa palautetaan tieto integer:nä -
    'muuten palautetaan oDefaultValue
    Public Shared Function ConvInt(oValue As Object, Optional ByVal iDefaultValue As Integer = 0) As Integer
        Dim iValue As Integer

        iValue = iDefaultValue

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                Try
                    ' CType parses strings and rounds fractional numbers to the nearest even
                    ' integer, so 2.5 gives 2 and 3.5 gives 4; anything that cannot be converted
                    ' or overflows returns the default.
                    iValue = CType(oValue, Integer)
                Catch ex As Exception
                    Return iDefaultValue
                End Try
            End If
        End If

        Return iValue

    End Function

    Public Shared Function ConvNullableInt(oValue As Object) As Integer?
        Dim iValue As Integer?
        Try
            ' Nothing and DBNull return the unset Integer?; any other value goes through ConvInt
            ' with 0 as default, so "abc" gives 0 rather than Nothing.
            If (oValue Is Nothing) Or (IsDBNull(oValue)) Then
                Return iValue
            End If
            iValue = ConvInt(oValue, 0)
        Catch ex As Exception
        End Try
        Return iValue
    End Function


    'Jos objekti sisältää tietoa palautetaan tieto long:nä -
    'muuten palautetaan oDefaultValue
    Public Shared Function ConvLng(oValue As Object, Optional ByVal iDefaultValue As Long = 0) As Long
        Dim iValue As Long

        iValue = iDefaultValue

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                Try
                    ' Same rules as ConvInt, widened to Long so values beyond Integer's range
                    ' still convert.
                    iValue = CType(oValue, Long)
                Catch ex As Exception
                    Return iDefaultValue
                End Try
            End If
        End If

        Return iValue

    End Function


    Public Shared Function ConvShort(oValue As Object, Optional ByVal iDefaultValue As Short? = 0) As Short?
        Dim iValue As Short?

        ' The default is an Integer? of 0, not Nothing, unless the caller passes Nothing.
        iValue = iDefaultValue

        'COMMON Käytetään tässä tarkistusta "AndAlso" johon short ei ole
        If Not oValue Is Nothing AndAlso Not IsDBNull(oValue) And Not ConvStr(oValue, "") = "" Then
            Try
                ' The value is first converted with ConvInt; an Integer beyond Short's range, such
                ' as 40000, makes the narrowing CType throw and the default is returned.
                iValue = CType(ConvInt(oValue, 0), Short)
            Catch ex As Exception
                Return iDefaultValue
            End Try
        End If

        Return iValue

    End Function

    'Jos objekti sisältää tietoa palautetaan tieto date:ksi
    Public Shared Function ConvDate(oValue As Object) As Date?
        ' Returns Nothing unless the value passes IsDate and lies strictly between Date.MinValue
        ' and Date.MaxValue, so those two limit values also give Nothing.
        ConvDate = Nothing

        'not null?
        If Not oValue Is Nothing Then
            'not dbnull?
            If Not IsDBNull(oValue) Then
                'convertable date?
                If IsDate(oValue) Then
                    'min-max range?
                    If CDate(oValue) > Date.MinValue And CDate(oValue) < Date.MaxValue Then
                        Return CDate(oValue)
                    End If
                End If
            End If
        End If
    End Function

    'Jos date-objekti sisältää tietoa palautetaan tieto string:nä
    Public Shared Function ConvDate(dtDate As DateTime, enmDatetype As enmDateConversionTypes) As String
        Select Case enmDatetype
            Case enmDateConversionTypes.SqlServer
                ' The date becomes text through VB's own Date-to-String conversion and is wrapped
                ' in CONVERT with style 104, which SQL Server reads as day.month.year.
                Return "CONVERT(DATE,'" & dtDate & "',104)"
            Case enmDateConversionTypes.Crystal
                ' Builds a Date(year,month,day) call from the numeric parts, so no text formatting
                ' or culture is involved.
                Return "Date(" & Year(dtDate) & "," & Month(dtDate) & "," & Day(dtDate) & ")"
            Case enmDateConversionTypes.Csv
                If Val(dtDate) = 0 Then
                    Return ""
                Else
                    ' Parts are joined by dots without zero padding, so month 3 and day 5 end in
                    ' ".3.5".
                    Return Year(dtDate) & "." & Month(dtDate) & "." & Day(dtDate)
                End If
            Case Else
                Return ""
        End Select
    End Function

    Public Enum enumDateTimeFormatType
        YYYYMMDD_HHMMSS
    End Enum

    'Jos date-objekti sisältää tietoa palautetaan tieto string:nä halutussa formatissa
    Public Shared Function ConvDateTimeToString(dtDateTime As DateTime, eFormat As enumDateTimeFormatType) As String
        ' Only one format is defined; any other value falls back to the culture-dependent
        ' ToString.
        Select Case eFormat
            Case enumDateTimeFormatType.YYYYMMDD_HHMMSS
                Return Format(dtDateTime, "yyyyMMdd_HHmmss")
            Case Else
                Return dtDateTime.ToString()
        End Select

    End Function

    Public Shared Function ConvDateTo(dtDateTime As DateTime, strFormat As String) As String
        ' Thin wrapper over VB's Format, so strFormat follows .NET custom date format strings such
        ' as "dd.MM.yyyy".
        Return Format(dtDateTime, strFormat)

    End Function

    'Jos objekti sisältää tietoa palautetaan tieto system.guid:nä -
    'muuten palautetaan vakioarvona nullguid (string.Empty)
    Public Shared Function ConvGuid(oValue As Object) As Guid
        ' Unparsable text, Nothing and DBNull all end with the default Guid, which equals
        ' Guid.Empty.
        Dim oGuid As Guid

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                Try
                    oGuid = New Guid(oValue.ToString())
                Catch ex As Exception
                    Return Guid.Empty
                End Try
            End If
        End If

        Return oGuid

    End Function

    'Jos objekti sisältää tietoa palautetaan tieto true/false -arvona -
    'muuten palautetaan oDefaultValue
    Public Shared Function ConvBool(oValue As Object, Optional ByVal bDefaultValue As Boolean = False) As Boolean
        Dim bValue As Boolean

        bValue = bDefaultValue

        If Not oValue Is Nothing Then
            If Not IsDBNull(oValue) Then
                ' TRUE and FALSE match in any letter case. Other text is read as an integer, where
                ' non-zero is True, so "2" gives True. Text that is not a number gets ConvInt's 0
                ' and so False even when bDefaultValue is True, because the default applies only
                ' to Nothing and DBNull.
                If oValue.ToString().ToUpper() = "TRUE" Then
                    bValue = True
                ElseIf oValue.ToString().ToUpper() = "FALSE" Then
                    bValue = False
                Else
                    bValue = ConvInt(oValue.ToString(), 0) <> 0
                End If
            End If
        End If

        ConvBool = bValue

    End Function

    Public Shared Function FixXMLValueToSQLValue(strValue As String) As String
        Dim strString As String

        strString = ConvStr(strValue)

        ' Like's ? matches one character and * any run, so only timestamps shaped
        ' yyyy-MM-ddTHH:mm:ss, with anything after the seconds and then a +hh:mm offset, become
        ' SQL date text; a Z or a negative offset is left as it is.
        If strString Like "????-??-??T??:??:??*+??:??" Then
            strString = FixXMLDateToSQLDate(strString)
        End If

        ' Doubling single quotes lets the result sit inside a quoted SQL literal, so it's becomes
        ' it''s.
        strString = strString.Replace("'", "''")

        FixXMLValueToSQLValue = strString

    End Function

    Public Shared Function FixXMLDateToSQLDate(strValue As String) As String
        ' DateTime.Parse applies the offset and returns local time, which is then written without
        ' any offset.
        FixXMLDateToSQLDate = DateTime.Parse(strValue).ToString("yyyy-MM-dd HH:mm:ss")
    End Function

    <Obsolete("EI SAA KÄYTTÄÄ: Löytyy CollectionComputerLib.cComputerInfo")>
    Public Shared Function FromBase36(ByVal IBase36 As String) As Long

        ' Convert from Base 36
        IBase36 = IBase36.ToUpper
        ' Valid chars
        Dim Base36Chars(35) As String
        Base36Chars(0) = "0"
        Base36Chars(1) = "1"
        Base36Chars(2) = "2"
        Base36Chars(3) = "3"
        Base36Chars(4) = "4"
        Base36Chars(5) = "5"
        Base36Chars(6) = "6"
        Base36Chars(7) = "7"
        Base36Chars(8) = "8"
        Base36Chars(9) = "9"
        Base36Chars(10) = "A"
        Base36Chars(11) = "B"
        Base36Chars(12) = "C"
        Base36Chars(13) = "D"
        Base36Chars(14) = "E"
        Base36Chars(15) = "F"
        Base36Chars(16) = "G"
        Base36Chars(17) = "H"
        Base36Chars(18) = "I"
        Base36Chars(19) = "J"
        Base36Chars(20) = "K"
        Base36Chars(21) = "L"
        Base36Chars(22) = "M"
        Base36Chars(23) = "N"
        Base36Chars(24) = "O"
        Base36Chars(25) = "P"
        Base36Chars(26) = "Q"
        Base36Chars(27) = "R"
        Base36Chars(28) = "S"
        Base36Chars(29) = "T"
        Base36Chars(30) = "U"
        Base36Chars(31) = "V"
        Base36Chars(32) = "W"
        Base36Chars(33) = "X"
        Base36Chars(34) = "Y"
        Base36Chars(35) = "Z"

        Dim i As Integer
        Dim Retval, Mul As Long
        ' Digits are read from the right, and each digit's index in Base36Chars is multiplied by
        ' 36 raised to its distance from the end, so "1Z" gives 1*36 + 35 = 71. An empty string
        ' gives 0, and a character outside 0-9 and A-Z throws InvalidCastException.
        For i = IBase36.Length - 1 To 0 Step -1

            Mul = Math.Round(36 ^ ((IBase36.Length - 1) - i))

            If Base36Chars.Contains(IBase36(i).ToString) Then
                Retval += Array.LastIndexOf(Base36Chars, IBase36(i).ToString) * Mul
            Else
                Throw New InvalidCastException
            End If

        Next

        FromBase36 = Retval

    End Function

    <Obsolete("EI SAA KÄYTTÄÄ: Löytyy CollectionComputerLib.cComputerInfo")>
    Public Shared Function ToBase36(ByVal IBase36 As Double) As String

        ' Valid chars
        Dim Base36Chars(35) As String
        Base36Chars(0) = "0"
        Base36Chars(1) = "1"
        Base36Chars(2) = "2"
        Base36Chars(3) = "3"
        Base36Chars(4) = "4"
        Base36Chars(5) = "5"
        Base36Chars(6) = "6"
        Base36Chars(7) = "7"
        Base36Chars(8) = "8"
        Base36Chars(9) = "9"
        Base36Chars(10) = "A"
        Base36Chars(11) = "B"
        Base36Chars(12) = "C"
        Base36Chars(13) = "D"
        Base36Chars(14) = "E"
        Base36Chars(15) = "F"
        Base36Chars(16) = "G"
        Base36Chars(17) = "H"
        Base36Chars(18) = "I"
        Base36Chars(19) = "J"
        Base36Chars(20) = "K"
        Base36Chars(21) = "L"
        Base36Chars(22) = "M"
        Base36Chars(23) = "N"
        Base36Chars(24) = "O"
        Base36Chars(25) = "P"
        Base36Chars(26) = "Q"
        Base36Chars(27) = "R"
        Base36Chars(28) = "S"
        Base36Chars(29) = "T"
        Base36Chars(30) = "U"
        Base36Chars(31) = "V"
        Base36Chars(32) = "W"
        Base36Chars(33) = "X"
        Base36Chars(34) = "Y"
        Base36Chars(35) = "Z"

        ' Calculate step by step
        Dim Current As Decimal
        Dim Retval As String = ""
        Dim Rest As Long
        ' Each pass prepends the digit for value Mod 36 and then divides by 36 through Long, so 71
        ' gives "Z", then 1 gives "1", returning "1Z"; values below 1 return "".
        While IBase36 >= 1

            Current = ConvDec(IBase36 Mod 36, 0)
            Retval = Base36Chars(ConvInt(Current, 0)) + Retval
            IBase36 = Math.DivRem(Long.Parse(ConvStr(IBase36, "")), 36, Rest)

        End While

        ToBase36 = Retval

    End Function

    'Konvertoi String -tieto CR-ominaisuuden mukaiselle tietomuodolle
    Public Shared Function ConvertToCRW(strData As String, strFieldname As String, Optional ByVal iDatatype As Integer = 0) As String
        ' Braces mark the name as a Crystal field, and after ConvertToSQL builds the condition
        ' every single quote becomes a double quote.
        ConvertToCRW = Replace(ConvertToSQL(strData, "{" & strFieldname & "}", iDatatype), "'", """")
    End Function

    'Konvertoi String -tieto SQL-tietokanatasolle tyypin iType mukaisesti
    Public Shared Function ConvertToSQL(strLimits As String, strField As String, Optional ByVal iType As Integer = 0) As String
        Dim idash, inotdash, ix As Integer
        Dim sStr As String
        Dim strLimArray(255) As String

        ConvertToSQL = ""

        ' iType 0 means numeric: all quotes are removed and values are read with Val. Any other
        ' iType keeps text, turns single quotes into double quotes and wraps values in single
        ' quotes through sStr.
        If iType <> 0 Then
            strLimits = strLimits.Replace("'"c, """"c)
        Else
            strLimits = strLimits.Replace("'", "")
            strLimits = strLimits.Replace("""", "")
        End If

        If iType = 0 Then
            sStr = ""
        Else
            sStr = "'"
        End If

        strLimArray = strLimits.Split(",")

        For ix = 0 To UBound(strLimArray)
            strLimArray(ix) = strLimArray(ix).Trim
            ' Processing stops at the first blank item, so "1,,3" uses only 1.
            If strLimArray(ix) = "" Then Exit For
            If ConvertToSQL <> "" Then ConvertToSQL = ConvertToSQL & " OR "
            idash = InStr(strLimArray(ix), "-")
            inotdash = InStr(strLimArray(ix), """-""")
            ' A dash counts as a range only when it is neither the first nor the last character,
            ' so "-5" and "5-" are single values. Numeric ends go through Val, which reads the
            ' leading number and gives 0 for text.
            If idash > 1 And idash < Len(strLimArray(ix)) Then

                ' With iType 0 all double quotes were removed above, so these quoted branches are
                ' reached only for text types; a quoted pair such as "A"-"B" is split at the "-"
                ' sequence.
                If strLimArray(ix).StartsWith("""") And strLimArray(ix).EndsWith("""") Then

                    If inotdash <> 0 Then
                        ConvertToSQL = ConvertToSQL + "(" + strField + ">=" + Left(strLimArray(ix), inotdash).Trim + " AND " + strField + "<=" + Mid(strLimArray(ix), inotdash + 2).Trim + ")"
                    Else
                        'Tehty juuri tällaselle tapaukselle että kentässä on "MoneyNet-"
                        ConvertToSQL = ConvertToSQL + strField + "=" + sStr + strLimArray(ix).Replace("""", "").Trim + sStr
                    End If
                ElseIf iType = 0 Then
                    'Numeerinen -tyyppi
                    ConvertToSQL = ConvertToSQL + "(" + strField + ">=" + Trim(Str(Val(Trim(Left(strLimArray(ix), idash - 1))))) + " AND " + strField + "<=" + Trim(Str(Val(Trim(Mid(strLimArray(ix), idash + 1))))) + ")"
                Else

                    ' For text, both ends are trimmed and wrapped in single quotes, so A-C gives
                    ' (F>='A' AND F<='C').
                    ConvertToSQL = ConvertToSQL + "(" + strField + ">=" + sStr + Trim(Left(strLimArray(ix), idash - 1)) + sStr + " AND " + strField + "<=" + sStr + Trim(Mid(strLimArray(ix), idash + 1)) + sStr + ")"
                End If
            ElseIf iType = 0 Then
                'Numeerinen -tyyppi
                ConvertToSQL = ConvertToSQL + strField + "=" + Trim(Str(Val(strLimArray(ix))))
            ElseIf (Right(UCase(strField), 9) <> "PROJEKTI}" And Right(UCase(strField), 8) <> "PROJECT}") And InStr(1, strLimArray(ix), "*") <> 0 Then 'Projekti -magic
                Dim strTmp As String
                ' For fields not ending in PROJEKTI} or PROJECT}, a * keeps only the part before
                ' it as a prefix, so AB* gives Left(F,2)='AB'; any text after the * is ignored.
                strTmp = Microsoft.VisualBasic.Left(strLimArray(ix), InStr(1, strLimArray(ix), "*") - 1)
                ConvertToSQL = ConvertToSQL + "Left(" + strField + "," & Len(strTmp) & ")=" + sStr + strTmp + sStr
            Else
                Dim sQuote As String = sStr
                ' A value already wrapped in double quotes is compared as written, without extra
                ' single quotes.
                If Microsoft.VisualBasic.Left(strLimArray(ix), 1) = """" And Microsoft.VisualBasic.Right(strLimArray(ix), 1) = """" Then
                    sQuote = ""
                End If
                ConvertToSQL = ConvertToSQL + strField + "=" + sQuote + Trim(strLimArray(ix)) + sQuote
            End If
        Next
        ' The OR-joined result is always wrapped in parentheses, so "1-3, 7" on Nr gives ((Nr>=1
        ' AND Nr<=3) OR Nr=7), and empty input gives ().
        ConvertToSQL = "(" & ConvertToSQL & ")"

    End Function

    Public Shared Function RoundTo5Cent(dblValue As Double) As Double
        RoundTo5Cent = dblValue

        ' The result is the adjustment, not the rounded value: the amount is divided by 5, rounded
        ' to two decimals, multiplied back and the original subtracted, so 12.33 gives 12.35 -
        ' 12.33 = 0.02.
        RoundTo5Cent = Math.Round(Math.Round(dblValue / 5, 2) * 5 - dblValue, 2)
    End Function

    Public Shared Function TruncateStr(ByVal strString As String, ByVal iMaxLength As Integer) As String
        ' Padding to iMaxLength before Substring keeps short strings from throwing, so "abc" with
        ' 5 gives "abc"; Nothing gives "", and a negative length throws.
        TruncateStr = ConvStr(strString, "").PadRight(iMaxLength).Substring(0, iMaxLength).TrimEnd
    End Function

    Public Shared Function ConvertToXMLTimeStamp(ByVal dtDateTime As DateTime) As String
        Dim xmlDataTypeFormat As String = "yyyy-MM-dd'T'HH:mm:ss"
        ' The quoted T is written literally; no fraction or time-zone offset is added.
        ConvertToXMLTimeStamp = dtDateTime.ToString(xmlDataTypeFormat)
    End Function

    Public Shared Function ConvertToVatCode(ByVal strFinnisVatCode As String) As String
        ' Removes dashes and spaces and prefixes FI, so "1234567-8" gives "FI12345678"; input that
        ' already starts with FI gets a second prefix.
        Return "FI" & Replace(Replace(strFinnisVatCode, "-", ""), " ", "")
    End Function

    Public Shared Function FormatInvoiceReferenceToEpiRemittanceInfoIdentifier(ByVal strReference As String) As String
        ' Padding to 20 with zeros happens before spaces are removed, so spaces count toward the
        ' 20 characters and shorten the result.
        Return Replace(strReference.PadLeft(20, "0"), " ", "")
    End Function

    Public Shared Function GetTownNameFromAddress(ByVal strAddress As String) As String

        Dim strValue As String = ""

        If strAddress Is Nothing Then
            Return strValue
        End If

        ' Text with no space returns "".
        If strAddress.Split(" ").Count > 1 Then
            ' Perusmuoto:
            ' * ylinrivi: katuosoite
            ' * Viimeinen rivi:  [postinumero] [postitoimipaikka]
            Dim strRowNumber = FindNumberFromString(strAddress)

            ' Every occurrence of the last digit run is removed, so "00100 Town" gives "Town".
            strValue = strAddress.Replace(strRowNumber, "").Trim()
        End If

        GetTownNameFromAddress = strValue

    End Function

    Public Shared Function GetPostalCodeFromAddress(ByVal strAddress As String) As String
        Dim strValue As String = ""

        If strAddress Is Nothing Then
            Return strValue
        End If

        ' For "00100 Town" this returns "00100", the last run of digits anywhere in the text.
        If strAddress.Split(" ").Count > 1 Then
            ' Perusmuoto:
            ' * ylinrivi: katuosoite
            ' * Viimeinen rivi:  [postinumero] [postitoimipaikka]
            strValue = FindNumberFromString(strAddress)
        End If

        GetPostalCodeFromAddress = strValue

    End Function

    Public Shared Function FindNumberFromString(ByVal strString As String) As String
        Dim strResult As String = ""
        Dim strNumber As String

        strString = ConvStr(strString, "")

        ' The pattern also matches empty strings between digits, so the loop skips zero-length
        ' matches and keeps the last non-empty digit run: "A 12 B 345" gives "345", and text
        ' without digits gives "".
        Dim matchNumberExpression As System.Text.RegularExpressions.Regex = New _
            System.Text.RegularExpressions.Regex("(?<number>(\d*))+?")
        Dim itemNumberString As System.Text.RegularExpressions.MatchCollection = matchNumberExpression.Matches(strString)

        For Each expressionMatch As System.Text.RegularExpressions.Match In itemNumberString
            If Not expressionMatch.Groups("number") Is Nothing Then

                If expressionMatch.Groups("number").Length > 0 Then
                    strNumber = expressionMatch.Groups("number").Value
                    strResult = strNumber
                End If

            End If
        Next

        Return strResult

    End Function

    Public Shared Function GetIntegerValuesFromRange(ByVal iMinValue As Integer, iMaxValue As Integer) As List(Of Integer)
        GetIntegerValuesFromRange = New List(Of Integer)

        ' Both ends are included, so 3 and 5 give 3, 4, 5; a minimum above the maximum gives an
        ' empty list.
        For i As Integer = iMinValue To iMaxValue
            GetIntegerValuesFromRange.Add(i)
        Next

    End Function

    Public Shared Function GetIntegersFromString(ByVal strValue As String) As List(Of Integer)
        GetIntegersFromString = New List(Of Integer)

        strValue = ConvStr(strValue, "")

        ' A range and a comma list cannot be mixed; such input throws.
        If strValue.Contains("-") And strValue.Contains(",") Then
            Throw New Exception("Tämä toiminto ei tue numerovälin ja pilkkueroteltujen arvojen yhdistämistä")
        End If

        If strValue.Contains("-") Then

            ' Only the first two parts are used, and a missing or non-numeric end becomes 0
            ' through ConvInt, so "-5" gives 0 to 5.
            Dim strArr = strValue.Split("-")

            Dim iRangeMin = ConvInt(strArr(0), 0)

            Dim iRangeMax = ConvInt(strArr(1), 0)

            Dim lsInteger = GetIntegerValuesFromRange(iRangeMin, iRangeMax)

            GetIntegersFromString = lsInteger

        Else

            Dim strArr As String() = strValue.Split(",")

            ' Parts failing IsNumeric are dropped, so "1,x,3" gives 1 and 3, and an empty string
            ' gives an empty list.
            GetIntegersFromString = strArr.Where(Function(s) IsNumeric(s)).Select(Function(s) ConvInt(s, 0)).ToList

        End If


    End Function

    Public Shared Function ConvertToBarcode(ByVal strValue As String) As String

        ' Produces Code 128 font text: a start character, data written one character at a time or
        ' as digit pairs, a mod-103 checksum character and the stop character Î. While bModeC is
        ' True characters are written one at a time; while it is False digits are written in
        ' pairs.
        Dim bModeC As Boolean = True
        Dim bOkToEncode As Boolean = True

        Dim iCounter As Integer
        Dim iNextChar As Integer
        Dim iChkSum As Integer
        Dim sBarcod As String = String.Empty
        Dim sNextChar As Char

        ' No data entered so exit
        If strValue.Length <= 0 Then
            Return sBarcod
        End If

        ' Now check we are ok to encode as mode 99 is our indicator to use either A or B
        ' All characters are encodable but some do not exist on the barcode (ie ASCII 0 = Start A/NULL exists in A but not on bar code in B)
        ' So all ASCII from 32 to 126 are suitable for barcode so anything else we must either use the optimal mode or A or B.
        ' In our case A or B
        ' Note we are not going to implement the SHIFT character
        For iCounter = 0 To strValue.Length - 1
            ' Any character outside 32 to 126 makes the whole value unencodable, and "" is
            ' returned.
            iNextChar = Asc(strValue.Chars(iCounter))
            If iNextChar < 32 OrElse iNextChar > 126 Then
                bOkToEncode = False
                Exit For
            End If
        Next

        ' If we are not encodable return nothing
        If bOkToEncode = False Then
            Return sBarcod
        End If

        ' OK Encode the Barcode
        iCounter = 0

        While iCounter < strValue.Length

            ' Check for mode C first
            If bModeC = True Then

                ' Pair mode starts only when enough digits follow: 4 at the start or when exactly
                ' 4 characters remain, otherwise 6, because IsNumber returns a negative value only
                ' if every character in that window is a digit.
                Dim iLength As Integer = 6
                If iCounter = 0 Or iCounter + 4 = strValue.Length Then iLength = 4

                If IsNumber(strValue, iCounter, iLength) < 0 Then

                    If iCounter = 0 Then
                        ' Starting into mode C
                        sNextChar = ChrW(205)
                        sBarcod = sNextChar.ToString
                    Else
                        ' Changing from mode A/B to mode C
                        sNextChar = ChrW(199)
                        sBarcod += sNextChar.ToString
                    End If

                    ' Checking we are either in mode C or just starting
                    bModeC = False

                ElseIf iCounter = 0 Then
                    ' First character is not a number we start in mode B
                    sNextChar = ChrW(204)
                    sBarcod = sNextChar.ToString
                End If

            End If

            ' In pair mode each two digits become one character: 12 maps to 12+32 = 44, a comma,
            ' and values of 95 and above are shifted by 100. When the next two characters are not
            ' both digits, È is written and the same pass returns to single characters.
            If bModeC = False Then

                Dim iLength As Integer = 2

                If IsNumber(strValue, iCounter, iLength) < 0 Then

                    ' We have a number so encode it in mode C
                    iNextChar = Integer.Parse(strValue.Substring(iCounter, 2))
                    iNextChar = CType(IIf(iNextChar < 95, iNextChar + 32, iNextChar + 100), Integer)
                    sNextChar = ChrW(iNextChar)
                    sBarcod = sBarcod & sNextChar

                    ' Increment the counter to the next character to encode
                    iCounter += 2

                Else

                    ' We have to change back to mode B
                    sBarcod = sBarcod & "È"
                    bModeC = True

                End If

            End If

            ' In single mode the character is written as it is, since data characters 32 to 126
            ' appear unchanged.
            If bModeC = True Then

                ' Print the next character.
                sBarcod = sBarcod & strValue.Chars(iCounter)

                ' Increment the counter to the next character to encode
                iCounter += 1

            End If

        End While

        ' OK the final part we add the checksum and add the Stop character
        iChkSum = 0
        For iCounter = 0 To sBarcod.Length - 1

            ' Convert the character to the character we are interested in ie between 0 and 102
            iNextChar = Asc(sBarcod.Chars(iCounter))
            ' Reverses the mapping used when writing to get each character's value: below 127
            ' subtract 32, otherwise subtract 100.
            iNextChar = CType(IIf(iNextChar < 127, iNextChar - 32, iNextChar - 100), Integer)

            ' Worked through "123456": the start ChrW(205) counts as 105, then ",", "B" and "X"
            ' count as 12, 34 and 56. So (105 + 12*1 + 34*2 + 56*3) Mod 103 = 44, which is written
            ' as ChrW(76), "L", before the stop character.
            If iCounter = 0 Then
                ' If this is the first character it is the start character
                iChkSum = iNextChar
            Else
                ' For all other characters the check sum value = (Character value * position number) mod 103 added together.
                iChkSum = (iChkSum + (iCounter * iNextChar)) Mod 103
            End If
        Next

        ' Add the checksum to the string
        iChkSum = CType(IIf(iChkSum < 95, iChkSum + 32, iChkSum + 100), Integer)
        sNextChar = ChrW(iChkSum)
        sBarcod = sBarcod & sNextChar.ToString & "Î"

        ConvertToBarcode = sBarcod

    End Function

    ''' <summary>
    ''' Checks the MinCharPos characters starting at CharPos, from the right end leftwards. It
    ''' returns -1 when all are digits, the offset of the first non-digit found otherwise, and a
    ''' non-negative value without checking when the window runs past the end of the string.
    ''' </summary>
    Private Shared Function IsNumber(ByVal InputValue As String, ByVal CharPos As Integer, ByVal MinCharPos As Integer) As Integer

        MinCharPos = MinCharPos - 1

        ' First check we are not going to exceed the string length
        If CharPos + MinCharPos < InputValue.Length Then
            Do While MinCharPos >= 0
                ' Now check if the character is between 0 and 9
                If Char.Parse(InputValue.Substring((CharPos + MinCharPos), 1)) < "0"c OrElse Char.Parse(InputValue.Substring((CharPos + MinCharPos), 1)) > "9"c Then
                    Return MinCharPos
                End If
                MinCharPos = MinCharPos - 1
            Loop
        End If

        Return MinCharPos

    End Function

    Public Shared Function ConvertRfInvoiceReference(ByVal strInvoiceReference As String) As String

        Dim s8 As String = ""
        Dim s7 As String = ""
        Dim sVar As String = ""
        ConvertRfInvoiceReference = ""

        Dim iCheckSum As Integer
        Dim iChkSumInterval1 As Integer
        Dim iChkSumInterval2 As Integer
        Dim iChkSumInterval3 As Integer
        Dim iChkSumInterval4 As Integer

        Dim iVar As Integer
        ' Spaces are removed, letters uppercased, and only the first 20 characters are used.
        strInvoiceReference = Replace(strInvoiceReference.ToUpper, " ", "")
        strInvoiceReference = Left(strInvoiceReference, 20)
        ' The reference is followed by RF00, and each letter then becomes two digits through Asc -
        ' 55 (A = 10, Z = 35), so RF00 turns into 271500.
        s8 = Left(strInvoiceReference, 20) & "RF00"

        ' Convert Letters to numbers
        For iVar = 0 To Len(s8) - 1
            If IsNumeric(s8(iVar)) Then
                sVar = sVar & s8(iVar)
            Else
                sVar = sVar & (Asc(s8(iVar)) - 55)
            End If
        Next

        ' And add leading 0's
        s7 = Right(New String("0"c, 49) & sVar, 49)

        ' OK now for the modulus 97 complex bit
        iChkSumInterval1 = ConvInt(Left(s7, 7), 0) Mod 97

        ' The 49-digit string is reduced 7 digits at a time, each chunk prefixed with the previous
        ' remainder, which keeps every number within Integer range and equals the whole number Mod
        ' 97.
        iChkSumInterval2 = ConvInt(ConvStr(iChkSumInterval1, "") & Mid(s7, 8, 7), 0) Mod 97
        iChkSumInterval3 = ConvInt(ConvStr(iChkSumInterval2, "") & Mid(s7, 15, 7), 0) Mod 97
        iChkSumInterval4 = ConvInt(ConvStr(iChkSumInterval3, "") & Mid(s7, 22, 7), 0) Mod 97

        iCheckSum = ConvInt(ConvStr(iChkSumInterval4, "") & Mid(s7, 29, 7), 0) Mod 97
        iCheckSum = ConvInt(ConvStr(iCheckSum, "") & Mid(s7, 36, 7), 0) Mod 97
        iCheckSum = ConvInt(ConvStr(iCheckSum, "") & Mid(s7, 43, 7), 0) Mod 97

        ' Overall Complex Modulus 97 calculation
        ' The following link explains this
        '
        ' http://www.fin.ee/index.php?219783,224071,,page
        '
        s8 = "RF" & Right("00" & (98 - iCheckSum), 2) & strInvoiceReference

        ' Lets Group this so we see the full reference
        For iVar = 0 To Len(s8) - 1
            ' Worked through "12345": 12345271500 Mod 97 is 20, the check digits are 98 - 20 = 78,
            ' and grouping in fours gives "RF78 1234 5".
            If iVar Mod 4 = 0 Then
                ConvertRfInvoiceReference = ConvertRfInvoiceReference + " " + s8(iVar)
            Else
                ConvertRfInvoiceReference = ConvertRfInvoiceReference + s8(iVar)
            End If
        Next

        ' Return the value
        ConvertRfInvoiceReference = ConvertRfInvoiceReference.Trim

    End Function

    Public Shared Function ConvertRfBankcode(ByVal strIban As String, ByVal dInvoiceSum As Double, ByVal strInvoiceRfReference As String, ByVal dtDueDate As DateTime) As String

        Dim strBarCode As String = ""
        Dim sInvoiceSum As String = ""
        Dim sDueDate As String = ""
        ConvertRfBankcode = ""

        strIban = Replace(strIban, " ", "")
        ' The first two characters of the IBAN, its country code, are dropped; the rest must be
        ' exactly 16 characters, otherwise "" is returned.
        strIban = Mid(strIban, 3)

        If Len(strIban) = 16 Then

            'RF reference might already contain "0000....." as trailing zeroes
            'Clean reference up and add the original trailing zero characters (more or less)
            strInvoiceRfReference = Replace(strInvoiceRfReference, " ", "")
            ' After spaces and RF are removed, the two check digits are kept and the rest is
            ' left-padded with zeros to 21 characters, giving 23 in total.
            strInvoiceRfReference = Replace(strInvoiceRfReference.ToUpper, "RF", "")

            strInvoiceRfReference = Left(strInvoiceRfReference, 2) & Right("0000000000000000000000000" & Right(strInvoiceRfReference, Len(strInvoiceRfReference) - 2), 21)

            ' Amounts outside 0 to 999999 are written as zero; the amount is then counted in
            ' cents, so 12.5 gives 00001250.
            If dInvoiceSum < 0.0 Or dInvoiceSum > 999999.0 Then
                dInvoiceSum = 0.0
            End If

            dInvoiceSum = Math.Round(dInvoiceSum * 100)

            ' Configure the InvoiceSum to the correct format
            sInvoiceSum = Right("00000000" & ConvStr(dInvoiceSum, ""), 8)

            ' Configure the DueDate to the correct format
            If dtDueDate = Nothing Then
                ' An unset DateTime gives 000000; otherwise two-digit year, month and day are
                ' written. The result is 5 followed by 16 + 8 + 23 + 6 characters, 54 in all.
                sDueDate = "000000"
            Else
                sDueDate = Right("00" & Year(dtDueDate), 2) & Right("00" & Month(dtDueDate), 2) & Right("00" & Day(dtDueDate), 2)
            End If

            ' Return the Barcode String
            ConvertRfBankcode = "5" & strIban & sInvoiceSum & strInvoiceRfReference & sDueDate

        End If

    End Function

    Public Shared Function ConvertBusinessIdentityCodeToVAT(ByVal strBusinessIdentityCode As String) As String
        Dim strVATNumber As String = ""

        If strBusinessIdentityCode Is Nothing Then
            Return strVATNumber
        End If

        ' Input containing FI anywhere is returned unchanged; otherwise dashes are removed and FI
        ' prefixed, keeping any spaces, unlike ConvertToVatCode.
        If strBusinessIdentityCode.Contains("FI") Then
            strVATNumber = strBusinessIdentityCode
        Else
            strVATNumber = "FI" & ConvStr(strBusinessIdentityCode, "").Replace("-", "")
        End If

        Return strVATNumber

    End Function

    '###########################################################################################################################
    '# Helper funtion for rounding decimal values to 5 cent accuracy (used also in rounding invoice prices and row total prices
    '##########################################################################################################################
    Public Shared Function RoundTo5Cents(dValue As Decimal) As Decimal

        ' Works through Double: the value is divided by 0.05, rounded to a whole number with
        ' Math.Round's to-even rule and multiplied back, so 12.33 gives 246.6, then 247, then
        ' 12.35.
        Return New Decimal(Math.Round(Convert.ToDouble(dValue) / 0.05) * 0.05)

    End Function

    ''' <summary>
    ''' Get the MD5 -hash value of a string
    ''' </summary>
    ''' <param name="strText">Target plain text</param>
    ''' <returns>The hash value as a string</returns>
    ''' <remarks>This is a critical software component.</remarks>
    Public Shared Function ConvToMD5(ByVal strText As String) As String


        Dim hashValue As Byte()

        Dim strHash As String = ""
        Dim cencoder As System.Text.UnicodeEncoding

        cencoder = New System.Text.UnicodeEncoding

        Dim bytes As Byte()
        ' UnicodeEncoding gives UTF-16 little-endian bytes, so the hash differs from one taken
        ' over UTF-8 text; a Nothing string makes GetBytes throw.
        bytes = cencoder.GetBytes(strText)

        Dim crypto As New System.Security.Cryptography.MD5CryptoServiceProvider

        hashValue = crypto.ComputeHash(bytes)

        ' The 16-byte hash is returned as 24 Base64 characters, not as hexadecimal.
        strHash = System.Convert.ToBase64String(hashValue)

        Return strHash

    End Function


    ''' <summary>
    ''' Chooses how ProcessSQLWhereClause joins a new condition to an existing formula.
    ''' </summary>
    Public Enum enumSQLOperatorType
        [AND]
        [OR]
    End Enum

    Public Enum enumDataType
        Int ' Integer
        Dbl ' Double
        Str ' String
    End Enum

    Public Shared Function ProcessSQLWhereClause(ByVal strTableName As String, ByVal strFieldName As String, ByRef strRecordSelectionFormula As String, ByVal oSelectionValues As Object, Optional ByVal oSelectionValueEnd As Object = Nothing, Optional eOperator As enumSQLOperatorType = enumSQLOperatorType.AND) As String

        Dim strWhereClause As String = ""

        ' An empty table name leaves the field name unqualified.
        Dim sSQLCommand As String = strTableName + "." + strFieldName

        If strTableName = "" Then
            sSQLCommand = strFieldName
        End If

        'Määritellään taulukko halutulla kentällä esiintyville sallituille arvoille.
        Dim alForApproval As List(Of String)


        ' Only String, Date and Boolean selections add a condition; any other type, or input that
        ' yields no condition, returns the formula unchanged.
        If TypeOf oSelectionValues Is String Then

            Dim strInput As String = CollectionConversionLib.ConversionCommon.ConvStr(oSelectionValues, "")

            ' Single quotes are removed so that the quotes added around values below are the only
            ' ones.
            strInput = CollectionConversionLib.ConversionCommon.ConvStr(strInput, "").Replace("'", "")

            ' Muutetaan suodatusehtoon syötetty arvoparametri stringi kentäksi osissa esiintyvistä arvoista. 
            'Otetaan pilkun perusteella osiin ja sen jälkeen muutetaan se taulukoksi. Trimmataan ylimääräiset välit pois
            Dim strSelectionsArray() As String

            Dim strSelection As String
            Dim strRangeArr(), strLimits, strOperator As String


            strSelectionsArray = strInput.Split(",")

            alForApproval = New List(Of String)
            Dim alSqlQueries = New List(Of String)

            For Each strSelectionValue As String In strSelectionsArray
                strSelection = strSelectionValue
                strSelection = CollectionConversionLib.ConversionCommon.ConvStr(strSelection).Trim

                'Erotellaan arvo-parametreista aikavälin vaih- ja lopetus-arvo.
                If strSelection.Contains("-") Then
                    strRangeArr = strSelection.Split("-")

                    ' A part with a dash becomes an inclusive range only when its first two pieces
                    ' are non-blank; further dashes are ignored and a blank side drops the part.
                    ' Non-numeric ends are quoted, so A-C gives (F>='A' AND F<='C').
                    If strRangeArr.Count >= 2 Then

                        If Not strRangeArr(0).Trim = "" And Not strRangeArr(1).Trim = "" Then

                            If Not IsNumeric(strRangeArr(0).Trim) Then
                                strRangeArr(0) = "'" & strRangeArr(0).Trim & "'"
                            End If

                            If Not IsNumeric(strRangeArr(1).Trim) Then
                                strRangeArr(1) = "'" & strRangeArr(1).Trim & "'"
                            End If

                            strLimits = "(" + sSQLCommand + ">=" + (strRangeArr(0)) + " AND " + sSQLCommand + "<=" + (strRangeArr(1)) + ")"
                            alSqlQueries.Add(strLimits)
                        End If

                    End If
                Else

                    ' Other non-blank parts are quoted and collected for equality or LIKE tests.
                    If Not CollectionConversionLib.ConversionCommon.ConvStr(strSelection.Trim, "") = "" Then 'oikeaa arvoa, ei välistä.
                        alForApproval.Add("'" + strSelection + "'")

                    End If
                End If
            Next

            strLimits = String.Join(" OR ", alSqlQueries)

            'Tarkistvaan, halutulla kentällä esiintyvistä arvoista ne, jotka ovat sallittuja.
            strOperator = ""

            Dim blWildcard As Boolean

            For Each strApprovedString As String In alForApproval
                blWildcard = False

                'Tarkistetaan oliko alkuperäisessä suodatusreunaehdossa määritelty tällä kentällä "wildcard" eli "*"-merkki, jonka tilalle tietokantahakua varten laitetaan "%".
                strApprovedString = CollectionConversionLib.ConversionCommon.ConvStr(strApprovedString, "")

                ' A * becomes the SQL % wildcard and switches the test to LIKE, so A* gives F LIKE
                ' 'A%'.
                If strApprovedString.Contains("*") Then
                    strApprovedString = strApprovedString.Replace("*", "%")
                    blWildcard = True
                End If
                Dim strOperator2 As String = "="

                If blWildcard Then
                    strOperator2 = " LIKE "
                End If
                If Not strOperator = "" Then
                    strOperator = strOperator & " OR "
                End If

                strOperator = strOperator + sSQLCommand & strOperator2 & strApprovedString
            Next

            ' Ranges come first and values after, joined by OR; for "1-3, A*" on T.Nr this gives
            ' (T.Nr>=1 AND T.Nr<=3) OR T.Nr LIKE 'A%'.
            If Not alSqlQueries.Count = 0 And Not alForApproval.Count = 0 Then 'Aikaväli- ja arvoparametreja, molempia yhtä aikaa  
                strWhereClause = strLimits & " OR " & strOperator

            ElseIf Not alSqlQueries.Count = 0 And alForApproval.Count = 0 Then   'Pelkästään aikaväliparametreja   
                strWhereClause = strLimits

            ElseIf alSqlQueries.Count = 0 And Not alForApproval.Count = 0 Then 'Pelkästään arvoparametreja   
                strWhereClause = strOperator

            End If


        ElseIf TypeOf oSelectionValues Is Date Or TypeOf oSelectionValues Is DateTime Then 'Dateparametri 

            ' Date and DateTime are one type in VB. A start with an end gives an inclusive
            ' yyyy-MM-dd range; a start alone gives only a lower bound.
            If Not oSelectionValues Is Nothing AndAlso Not oSelectionValueEnd Is Nothing Then
                strWhereClause = sSQLCommand & " >= '" & CDate(oSelectionValues).ToString("yyyy-MM-dd") & "' AND " & sSQLCommand & " <= '" & CDate(oSelectionValueEnd).ToString("yyyy-MM-dd") & "'"

            ElseIf Not oSelectionValues Is Nothing Then  'Pelkkä timeFrom-arvo

                strWhereClause = sSQLCommand & " >= '" & CDate(oSelectionValues).ToString("yyyy-MM-dd") & "'"

            ElseIf Not oSelectionValueEnd Is Nothing Then 'Pelkkä timeTo-arvo

                strWhereClause = sSQLCommand & " <= '" & CDate(oSelectionValueEnd).ToString("yyyy-MM-dd") & "'"

            End If

        ElseIf TypeOf oSelectionValues Is Boolean Then 'Boolean-parametri

            ' Booleans are written as lowercase true or false.
            strWhereClause = sSQLCommand & "=" & CBool(oSelectionValues).ToString.ToLower

        End If

        If strWhereClause = "" Then Return strRecordSelectionFormula

        'Muodostetaan SQL-where-lausake
        If Not strRecordSelectionFormula = "" Then

            ' An existing formula gets the new clause in parentheses after AND or OR; an empty one
            ' becomes just "(clause)", so the example above ends as ((T.Nr>=1 AND T.Nr<=3) OR T.Nr
            ' LIKE 'A%'). The ByRef formula is updated as well as returned.
            Select Case eOperator
                Case enumSQLOperatorType.AND

                    strRecordSelectionFormula = strRecordSelectionFormula & " AND (" & strWhereClause & ")"
                Case enumSQLOperatorType.OR
                    strRecordSelectionFormula = strRecordSelectionFormula & " OR (" & strWhereClause & ")"

            End Select

        Else
            strRecordSelectionFormula = "(" & strWhereClause & ")"
        End If

        Return strRecordSelectionFormula

    End Function

End Class
