Imports System.Text.RegularExpressions

Public Class Conversions

    Private Shared Function IsNumber(InputValue As String, CharPos As Integer, MinCharPos As Integer) As Integer
        MinCharPos = MinCharPos - 1
        If CharPos + MinCharPos < InputValue.Length Then
            Do While MinCharPos >= 0
                If Char.Parse(InputValue.Substring(CharPos + MinCharPos, 1)) < "0"c OrElse Char.Parse(InputValue.Substring(CharPos + MinCharPos, 1)) > "9"c Then
                    Return MinCharPos
                End If
                MinCharPos = MinCharPos - 1
            Loop
        End If
        Return MinCharPos
    End Function

    Private Shared Function FormatCrystalValue(strValue As String) As String
        If IsNumeric(strValue) Then Return strValue
        Return "'" & ConvStr(strValue, "").Replace("'", "") & "'"
    End Function

    Public Shared Function ConvertToCrystalRecordSelectionFormula(strFieldName As String, strValueRanges As String, enmDatatype As enmDatatypes) As String

        Dim strValue As String = strValueRanges

        Dim arrValues() As String
        arrValues = strValue.Split(",")
        Dim strSummary As String = ""
        Dim intValueList As New List(Of String), intValueRangeList As New List(Of String)
        Dim strValueRangesFormula As String

        For Each strIndividualValue In arrValues
            If strIndividualValue.Contains("-") Then
                Dim arrRange() As String = strIndividualValue.Split("-")
                If arrRange.Count >= 2 Then
                    If arrRange(0).Trim <> "" And arrRange(1).Trim <> "" Then
                        Dim strRangeFormula As String = "(" & strFieldName & ">=" & FormatCrystalValue(arrRange(0)) & " AND " & strFieldName & "<=" & FormatCrystalValue(arrRange(1)) & ")"
                        intValueRangeList.Add(strRangeFormula)
                    End If
                End If
            Else
                If strIndividualValue.Trim <> "" Then intValueList.Add(FormatCrystalValue(strIndividualValue))
            End If
        Next
        strValueRangesFormula = String.Join(" OR ", intValueRangeList)
        Dim strValueListFormula As String = ""

        strValueListFormula = strFieldName & "=" & String.Join(" OR " & strFieldName & "=", intValueList)


        If intValueRangeList.Count > 0 And intValueList.Count > 0 Then strSummary = strValueRangesFormula & " OR " & strValueListFormula
        If intValueRangeList.Count > 0 And intValueList.Count = 0 Then strSummary = strValueRangesFormula
        If intValueRangeList.Count = 0 And intValueList.Count > 0 Then strSummary = strValueListFormula

        Return strSummary
    End Function

    Public Shared Function ProcessCrystalWhereClause(strTableName As String, strFieldName As String, ByRef strRecordSelectionFormula As String, oSelectionValues As Object, Optional oSelectionValueEnd As Object = Nothing, Optional eOperator As SQLOperator = SQLOperator.AND) As String
        Dim strOperate As String = ""
        Dim strField As String = "{" & strTableName & "." & strFieldName & "}"
        If TypeOf oSelectionValues Is String Then
            Dim strValue As String = ConvStr(oSelectionValues, "")
            strValue = ConvStr(strValue, "").Replace("'", "")
            Dim arrValues() As String
            arrValues = strValue.Split(",")
            Dim intValueList As New List(Of String), intValueRangeList As New List(Of String)
            Dim strValueRangesFormula As String
            For Each strIndividualValue In arrValues
                If strIndividualValue.Contains("-") Then
                    Dim arrRange() As String = strIndividualValue.Split("-")
                    If arrRange.Count >= 2 Then
                        If arrRange(0).Trim <> "" And arrRange(1).Trim <> "" Then
                            Dim strRangeFormula As String = "(" & strField & ">=" & FormatCrystalValue(arrRange(0)) & " AND " & strField & "<=" & FormatCrystalValue(arrRange(1)) & ")"
                            intValueRangeList.Add(strRangeFormula)
                        End If
                    End If
                Else

                    If strIndividualValue.Trim <> "" Then
                        If IsNumeric(strIndividualValue) Then
                            intValueList.Add(strIndividualValue)
                        Else
                            intValueList.Add("'" & strIndividualValue.Trim & "'")
                        End If
                    End If
                End If
            Next
            strValueRangesFormula = String.Join(" OR ", intValueRangeList)
            Dim strValueListFormula As String = ""
            strValueListFormula = strField & "=" & String.Join(" OR " & strField & "=", intValueList)
            If intValueRangeList.Count > 0 And intValueList.Count > 0 Then strOperate = strValueRangesFormula & " OR " & strValueListFormula
            If intValueRangeList.Count > 0 And intValueList.Count = 0 Then strOperate = strValueRangesFormula
            If intValueRangeList.Count = 0 And intValueList.Count > 0 Then strOperate = strValueListFormula
        ElseIf TypeOf oSelectionValues Is Date Or TypeOf oSelectionValues Is DateTime Then
            'This is Crystal date format!
            If oSelectionValues IsNot Nothing AndAlso oSelectionValueEnd IsNot Nothing Then
                strOperate = "DATE(" & strField & ") >= " & ConvDate(oSelectionValues, enmDateConversionTypes.Crystal) & " AND DATE(" & strField & ") <= " & ConvDate(oSelectionValueEnd, enmDateConversionTypes.Crystal)
            ElseIf oSelectionValues IsNot Nothing Then
                strOperate = "DATE(" & strField & ") >= " & ConvDate(oSelectionValues, enmDateConversionTypes.Crystal)
            ElseIf oSelectionValueEnd IsNot Nothing Then
                strOperate = "DATE(" & strField & ") <= " & ConvDate(oSelectionValueEnd, enmDateConversionTypes.Crystal)
            End If
        ElseIf TypeOf oSelectionValues Is Boolean Then
            strOperate = strField & "=" & CBool(oSelectionValues).ToString.ToLower
        End If

        If strOperate = "" Then Return strRecordSelectionFormula
        If strRecordSelectionFormula <> "" Then
            Select Case eOperator
                Case SQLOperator.AND
                    strRecordSelectionFormula &= " AND (" & strOperate & ")"
                Case SQLOperator.OR
                    strRecordSelectionFormula &= " OR (" & strOperate & ")"
            End Select
        Else
            strRecordSelectionFormula = "(" & strOperate & ")"
        End If
        Return strRecordSelectionFormula
    End Function

    ''' <summary>
    ''' Insert necessary SQL formatting into strRecordSelectionFormula and return it back to caller
    ''' </summary>
    ''' <param name="strTableName">Name of table which contains the field</param>
    ''' <param name="strFieldName">Name of field</param>
    ''' <param name="strRecordSelectionFormula">Reference variable for filter formula. Used with chained calls</param>
    ''' <param name="oSelectionValues">Values selected for filtering. Can be a value, multiple values separated by commas, or ranges of values separated with hyphen</param>
    ''' <param name="oSelectionValueEnd">End range value (optional)</param>
    ''' <param name="eOperator">SQL operator used for combining this clause to existing formula</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Provide oSelectionValue as object. Accepted object types are string, date, boolean and datetime.
    '''  - String: comma separated values or hyphen separated ranges. Values containing * are compared with LIKE.
    '''  - Boolean: Given directly to query without further conversions
    '''  - Date: will be converted to yyyy-MM-dd within quotations.
    ''' strRecordSelection is reference variable = strRecordSelection for next round</remarks>
    Public Shared Function ProcessSQLWhereClause(strTableName As String, strFieldName As String, ByRef strRecordSelectionFormula As String, oSelectionValues As Object, Optional oSelectionValueEnd As Object = Nothing, Optional eOperator As SQLOperator = SQLOperator.AND) As String
        Dim strOperate As String = ""
        Dim strField As String = strTableName & "." & strFieldName
        If strTableName = "" Then strField = strFieldName

        If TypeOf oSelectionValues Is String Then
            Dim strValue As String = ConvStr(oSelectionValues, "")
            strValue = ConvStr(strValue, "").Replace("'", "")
            Dim arrValues() As String
            arrValues = strValue.Split(",")
            Dim intValueList As New List(Of String), intValueRangeList As New List(Of String)
            Dim strValueRangesFormula As String
            For Each strIndividualValue In arrValues
                strIndividualValue = ConvStr(strIndividualValue, "").Trim
                If strIndividualValue.Contains("-") Then
                    Dim arrRange() As String = strIndividualValue.Split("-")
                    If arrRange.Count >= 2 Then
                        If arrRange(0).Trim <> "" And arrRange(1).Trim <> "" Then
                            If Not IsNumeric(arrRange(0).Trim) Then arrRange(0) = "'" & arrRange(0).Trim & "'"
                            If Not IsNumeric(arrRange(1).Trim) Then arrRange(1) = "'" & arrRange(1).Trim & "'"
                            Dim strRangeFormula As String = "(" & strField & ">=" & arrRange(0) & " AND " & strField & "<=" & arrRange(1) & ")"
                            intValueRangeList.Add(strRangeFormula)
                        End If
                    End If
                Else
                    If strIndividualValue.Trim <> "" Then
                        'Modified 10.03.2023: Force quotations on value
                        intValueList.Add("'" & strIndividualValue & "'")
                    End If
                End If
            Next
            strValueRangesFormula = String.Join(" OR ", intValueRangeList)
            Dim strValueListFormula As String = ""

            For Each strListValue As String In intValueList
                Dim blContainsAsterix As Boolean = False
                Dim strComparisonOperator As String
                strListValue = ConvStr(strListValue, "")
                If strListValue.Contains("*") Then
                    strListValue = strListValue.Replace("*", "%")
                    blContainsAsterix = True
                End If
                strComparisonOperator = "="
                If blContainsAsterix Then strComparisonOperator = " LIKE "
                If strValueListFormula <> "" Then strValueListFormula &= " OR "
                strValueListFormula &= strField & strComparisonOperator & strListValue
            Next

            If intValueRangeList.Count > 0 And intValueList.Count > 0 Then strOperate = strValueRangesFormula & " OR " & strValueListFormula
            If intValueRangeList.Count > 0 And intValueList.Count = 0 Then strOperate = strValueRangesFormula
            If intValueRangeList.Count = 0 And intValueList.Count > 0 Then strOperate = strValueListFormula
        ElseIf TypeOf oSelectionValues Is Date Or TypeOf oSelectionValues Is DateTime Then
            If oSelectionValues IsNot Nothing AndAlso oSelectionValueEnd IsNot Nothing Then
                strOperate = strField & " >= '" & CDate(oSelectionValues).ToString("yyyy-MM-dd") & "' AND " & strField & " <= '" & CDate(oSelectionValueEnd).ToString("yyyy-MM-dd") & "'"
            ElseIf oSelectionValues IsNot Nothing Then
                strOperate = strField & " >= '" & CDate(oSelectionValues).ToString("yyyy-MM-dd") & "'"
            ElseIf oSelectionValueEnd IsNot Nothing Then
                strOperate = strField & " <= '" & CDate(oSelectionValueEnd).ToString("yyyy-MM-dd") & "'"
            End If
        ElseIf TypeOf oSelectionValues Is Boolean Then
            strOperate = strField & "=" & CBool(oSelectionValues).ToString.ToLower
        End If

        If strOperate = "" Then Return strRecordSelectionFormula
        If strRecordSelectionFormula <> "" Then
            Select Case eOperator
                Case SQLOperator.AND
                    strRecordSelectionFormula &= " AND (" & strOperate & ")"
                Case SQLOperator.OR
                    strRecordSelectionFormula &= " OR (" & strOperate & ")"
            End Select
        Else
            strRecordSelectionFormula = "(" & strOperate & ")"
        End If

        Return strRecordSelectionFormula
    End Function


    Public Shared Function ConvertToBarcode(strValue As String) As String
        'Code 128 C is used for digits to get barcode more short,
        'because we don't want a very large barcode.
        'For other characters code B is used.

        'Characters must be ">Chr(31) And <=Chr(126)", otherwise empty string is returned

        Dim blIsNumber As Boolean = True
        Dim blOK As Boolean = True
        Dim iPos As Integer
        Dim iCC1, iCC As Integer
        Dim iRank As Integer
        Dim cCar As Char

        Dim strValueChecksum As String = String.Empty

        If strValue.Length <= 0 Then
            Return strValueChecksum
        End If

        'check all characters if < Chr(32) or > Chr(126)
        For iPos = 0 To strValue.Length - 1
            iRank = Asc(strValue.Chars(iPos))
            If iRank < 32 OrElse iRank > 126 Then
                'because we want to read barcode correctly.
                blOK = False
                Exit For
            End If
        Next

        If blOK = False Then
            Return strValueChecksum
        End If

        iPos = 0
        While iPos < strValue.Length

            If blIsNumber Then
                'Test if on 4 first characters, first character is a number
                'if 4 characters are numbers, that's better to use code C

                If iPos = 0 OrElse iPos + 4 = strValue.Length Then
                    iCC = 4
                Else
                    'test 6 numbers
                    iCC = 6
                End If

                If IsNumber(strValue, iPos, iCC) < 0 Then 'enough numbers
                    If iPos = 0 Then
                        cCar = ChrW(205)
                        'code C
                        strValueChecksum = cCar.ToString
                    Else
                        'char Ç
                        cCar = ChrW(199)
                        strValueChecksum = (strValueChecksum & cCar.ToString)
                    End If
                    blIsNumber = False
                Else
                    If iPos = 0 Then
                        cCar = ChrW(204)
                        'start B Code
                        strValueChecksum = cCar.ToString
                    End If
                End If

            End If

            If Not blIsNumber Then
                'Code C
                iCC = 2
                If IsNumber(strValue, iPos, iCC) < 0 Then
                    iRank = Integer.Parse(strValue.Substring(iPos, 2))
                    iRank = IIf(iRank < 95, iRank + 32, iRank + 100)
                    cCar = ChrW(iRank)
                    strValueChecksum &= cCar
                    iPos = iPos + 2
                Else
                    'Switch to code B
                    strValueChecksum &= "È"
                    blIsNumber = True
                End If
            End If

            If blIsNumber Then
                strValueChecksum &= strValue.Chars(iPos)
                iPos = iPos + 1
            End If

        End While

        iCC1 = 0
        iPos = 0
        While iPos < strValueChecksum.Length
            iRank = Asc(strValueChecksum.Chars(iPos))
            iRank = IIf(iRank < 127, iRank - 32, iRank - 100)

            If iPos = 0 Then
                iCC1 = iRank
            Else
                iCC1 = (iCC1 + iPos * iRank) Mod 103
            End If

            iPos = iPos + 1
        End While

        'barcode's checksum
        iCC1 = IIf(iCC1 < 95, iCC1 + 32, iCC1 + 100)
        cCar = ChrW(iCC1)
        Return strValueChecksum & cCar.ToString & "Î"
    End Function

    Public Shared Function ConvInt(ByVal oValue As Object, Optional ByVal iDefaultValue As Integer = 0) As Integer
        Dim ReturnValue As Integer = iDefaultValue
        If Not (oValue Is Nothing) AndAlso Not IsDBNull(oValue) And ConvStr(oValue, "") <> "" Then
            Try
                ReturnValue = CInt(oValue)
            Catch eC As Exception
                Return iDefaultValue
            End Try
        End If
        Return ReturnValue
    End Function
    Public Shared Function ConvNullableInt(ByVal oValue As Object) As Nullable(Of Integer)
        Dim ReturnValue As Nullable(Of Integer)
        Try
            If (oValue Is Nothing Or IsDBNull(oValue)) Then
                Return ReturnValue
            Else
                ReturnValue = ConvInt(oValue)
            End If
        Catch ex As Exception
        End Try
        Return ReturnValue
    End Function
    Public Shared Function ConvBool(ByVal oValue As Object, Optional ByVal bDefaultValue As Boolean = False) As Boolean
        Dim ReturnValue As Boolean = bDefaultValue
        If Not (oValue Is Nothing) AndAlso Not IsDBNull(oValue) Then
            If oValue.ToString.ToUpper = "TRUE" Then
                Return True
            ElseIf oValue.ToString.ToUpper = "FALSE" Then
                Return False
            Else
                Return (ConvInt(oValue.ToString, 0))
            End If
        End If
        Return ReturnValue
    End Function

    Public Shared Function ConvNullableBool(ByVal oValue As Object) As Nullable(Of Boolean)
        Dim ReturnValue As Nullable(Of Boolean)
        Try
            If (oValue Is Nothing Or IsDBNull(oValue)) Then
                Return ReturnValue
            Else
                ReturnValue = ConvBool(oValue)
            End If
        Catch ex As Exception
        End Try
        Return ReturnValue
    End Function
    Public Shared Function ConvStr(ByVal oValue As Object, Optional ByVal strDefaultValue As String = "") As String
        Dim ReturnValue As String = strDefaultValue
        If Not (oValue Is Nothing) AndAlso Not IsDBNull(oValue) Then
            ReturnValue = oValue.ToString.Trim
        End If
        Return ReturnValue
    End Function
    Public Shared Function ConvDouble(ByVal oValue As Object, Optional ByVal dblDefaultValue As Double = 0.0) As Double
        Dim ReturnValue As Double = dblDefaultValue
        If Not (oValue Is Nothing) AndAlso Not IsDBNull(oValue) Then
            Try
                ReturnValue = CDbl(oValue.ToString.Replace(".", ","))
            Catch e As Exception

            End Try
        End If
        Return ReturnValue
    End Function
    Public Shared Function ConvDec(ByVal oValue As Object, Optional ByVal dDefaultValue As Decimal = 0.0) As Decimal
        Dim ReturnValue As Decimal = dDefaultValue
        If Not (oValue Is Nothing) AndAlso Not IsDBNull(oValue) Then
            Try
                If ConvStr(oValue, "") = "" Then oValue = 0
                ReturnValue = CDec(oValue.ToString.Replace(".", ","))
            Catch e As Exception

            End Try
        End If
        Return ReturnValue
    End Function
    Public Shared Function ConvNullableDec(ByVal oValue As Object) As Nullable(Of Decimal)
        Dim ReturnValue As Nullable(Of Decimal)
        Try
            If (oValue Is Nothing Or IsDBNull(oValue)) Then
                Return ReturnValue
            Else
                If oValue.ToString = "" Then Return ReturnValue
                ReturnValue = ConvDec(oValue)
            End If
        Catch ex As Exception
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Convert date to allowed format
    ''' </summary>
    ''' <param name="oValue">Date to be converted</param>
    ''' <returns>Date value or Nothing if given value is not a valid date</returns>
    ''' <remarks>Typically used for oValue.ToString method</remarks>
    'Modified 07.12.2021 to return Nullable(Of Date)
    Public Shared Function ConvDate(ByVal oValue As Object) As Nullable(Of Date)
        Dim ReturnValue As Nullable(Of Date)
        If Not (oValue Is Nothing) AndAlso Not IsDBNull(oValue) Then
            If IsDate(oValue) Then
                If CDate(oValue) > Date.MinValue And CDate(oValue) < Date.MaxValue Then
                    ReturnValue = CDate(oValue)
                End If
            End If
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Converts date object to string. Can return to different formats depending on given enumerated parameter
    ''' </summary>
    ''' <param name="dtDate"></param>
    ''' <param name="enmDatetype"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvDate(dtDate As Date, enmDatetype As enmDateConversionTypes) As String
        Select Case enmDatetype
            Case enmDateConversionTypes.SqlServer
                Return "CONVERT(DATE,'" & dtDate & "',104)"
            Case enmDateConversionTypes.Crystal
                Return "Date(" & Year(dtDate) & "," & Month(dtDate) & "," & Day(dtDate) & ")"
            Case enmDateConversionTypes.Csv
                If Val(dtDate) = 0 Then Return ""
                Return Year(dtDate) & "." & Month(dtDate) & "." & Day(dtDate)
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Returns first day in month of selected day
    ''' </summary>
    ''' <param name="dtDate">Select day</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FirstDayInMonth(dtDate As Date) As Date
        Return DateSerial(Year(dtDate), Month(dtDate), 1)
    End Function

    ''' <summary>
    ''' Returns last day in month of selected day
    ''' </summary>
    ''' <param name="dtDate">Select day</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LastDayInMonth(dtDate As Date) As Date
        Return DateSerial(Year(dtDate), Month(dtDate) + 1, 0)
    End Function


    ''' <summary>
    ''' Returns first day in previous month of selected day
    ''' </summary>
    ''' <param name="dtDate">Select day</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FirstDayInPreviousMonth(dtDate As Date) As Date
        Return DateSerial(Year(dtDate), Month(dtDate) - 1, 1)
    End Function

    ''' <summary>
    ''' Returns first day in next month of selected day
    ''' </summary>
    ''' <param name="dtDate">Select day</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FirstDayInNextMonth(dtDate As Date) As Date
        Return DateSerial(Year(dtDate), Month(dtDate) + 1, 1)
    End Function

    ''' <summary>
    ''' Returns last day in previous month of selected day
    ''' </summary>
    ''' <param name="dtDate">Select day</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LastDayInPreviousMonth(dtDate As Date) As Date
        Return DateSerial(Year(dtDate), Month(dtDate), 0)
    End Function

    ''' <summary>
    ''' Returns last day in next month of selected day
    ''' </summary>
    ''' <param name="dtDate">Select day</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LastDayInNextMonth(dtDate As Date) As Date
        Return DateSerial(Year(dtDate), Month(dtDate) + 2, 0)
    End Function

    ''' <summary>
    ''' Convert DateTime type to GalneVanPRC API format
    ''' </summary>
    ''' <param name="dtDateTime">Given date and optional time</param>
    ''' <returns>XML compliant date format</returns>
    ''' <remarks>https://www.w3schools.com/xml/ref_dt_ref_timepoint.asp</remarks>
    Public Shared Function ConvertToXMLTimeStamp(dtDateTime As DateTime) As String
        Return dtDateTime.ToString("yyyy-MM-dd'T'HH:mm:ss")
    End Function

    Public Shared Function ConvertBusinessIdentityCodeToVAT(strBusinessIdentityCode As String) As String
        If strBusinessIdentityCode Is Nothing Then Return ""
        If strBusinessIdentityCode.Contains("FI") Then Return strBusinessIdentityCode
        Return "FI" & ConvStr(strBusinessIdentityCode, "").Replace("-", "")
    End Function

    ''' <summary>
    ''' Converts RF invoice reference
    ''' </summary>
    ''' <param name="strInvoiceReference"></param>
    ''' <returns>RF invoice reference in groups of four characters</returns>
    Public Shared Function ConvertRfInvoiceReference(strInvoiceReference As String) As String

        Dim i As Integer           'counter
        Dim r As Integer

        Dim PType As String = ""
        Dim Before As String = ""
        Dim a_RF As String = ""
        Dim RFtekstit As String = ""

        Dim result As String = ""

        'cln temporary variables
        Before = ""
        a_RF = ""
        RFtekstit = ""

        strInvoiceReference = Left(Replace(strInvoiceReference.ToUpper, " ", ""), 20)

        'siivous ja tarvittava muotoilu
        PType = Left(strInvoiceReference, 20) & "RF00"

        ' RF-viite [A-Z0-9]
        For i = 0 To Len(PType) - 1
            If IsNumeric(PType.Chars(i)) Then
                RFtekstit = RFtekstit & PType.Chars(i)
            Else
                RFtekstit = RFtekstit & Asc(PType.Chars(i)) - 55
            End If
        Next i

        ' Rahoituslaitoksen RF-tunnus

        Before = Right(New String("0"c, 49) & RFtekstit, 49)
        r = ConvInt(Left(Before, 7), 0) Mod 97
        a_RF = CStr(r) & Mid(Before, 8, 7)
        r = ConvInt(a_RF, 0) Mod 97
        a_RF = CStr(r) & Mid(Before, 15, 7)
        r = ConvInt(a_RF, 0) Mod 97
        a_RF = CStr(r) & Mid(Before, 22, 7)
        r = ConvInt(a_RF, 0) Mod 97
        a_RF = CStr(r) & Mid(Before, 29, 7)
        r = ConvInt(a_RF, 0) Mod 97
        a_RF = CStr(r) & Mid(Before, 36, 7)
        r = ConvInt(a_RF, 0) Mod 97
        a_RF = CStr(r) & Mid(Before, 43, 7)
        r = ConvInt(a_RF, 0) Mod 97

        PType = "RF" & Right("00" & (98 - r), 2) & strInvoiceReference

        For i = 0 To Len(PType) - 1
            If (i Mod 4) = 0 Then
                result = result & " " & PType.Chars(i)
            Else
                result = result & PType.Chars(i)
            End If
        Next i

        ConvertRfInvoiceReference = result.Trim

    End Function

    'Converts Iban, invoice sum, invoice rf reference and invoice due date to Finnish Bankcode format
    ''' <summary>
    ''' Converts Iban, invoice sum, invoice rf reference and invoice due date to Finnish Bankcode format
    ''' </summary>
    ''' <param name="strIban">Ibanin tulee olla muodosa FI1234567891234567</param>
    ''' <param name="dInvoiceSum">Invoice sum maximimized to 999999</param>
    ''' <param name="strInvoiceRfReference">Maksimi merkkimäärä on 20 plus maksimissaan 2 etuliitettä RF_ taikka _RF_, joita ei lasketa, kun määritellään pituuksia</param>
    ''' <param name="dtDueDate">Laskun eräpäivä</param>
    ''' <returns></returns>
    ''' <remarks> Varsinaisiksi parametreiksi hyväksytään laskun summa, RF-viite, tilinumero ja eräpäivä.
    ''' </remarks>
    Public Shared Function ConvertRfBankcode(strIban As String, dInvoiceSum As Double, strInvoiceRfReference As String, dtDueDate As DateTime) As String

        Dim strInvoiceSum As String = ""

        'Temporary variables
        Dim pankkiviivakoodi As String = "", eindate As String = ""

        'siivous ja tarvittava muotoilu
        eindate = ""

        strIban = Replace(strIban, " ", "")
        strIban = Mid(strIban, 3)
        'tarkistetaan tilinumeron muoto
        If Len(strIban) <> 16 Then
            'virhe: palautetaan tyhjä merkkijono
            ConvertRfBankcode = ""
            Exit Function
        End If

        'RF-viite
        'viite muotoiltu käyttäen tunnusta RF
        strInvoiceRfReference = Replace(strInvoiceRfReference, " ", "")
        strInvoiceRfReference = Replace(strInvoiceRfReference.ToUpper, "RF", "")
        strInvoiceRfReference = Left(strInvoiceRfReference, 2) & Right("0000000000000000000000000" & Right(strInvoiceRfReference, Len(strInvoiceRfReference) - 2), 21)

        'Convert invoice sum to whole sum without decimals
        'invoicesumsupports maximum 6 integers and 2 decimals
        'Maximum accepted sum is 999999
        If dInvoiceSum < 0 Or dInvoiceSum > 999999 Then dInvoiceSum = 0

        dInvoiceSum = Math.Round(dInvoiceSum * 100) 'remove decimal sign
        strInvoiceSum = Right("00000000" & ConvStr(dInvoiceSum, ""), 8)

        If dtDueDate = Nothing Then
            'For some reason due date was not selected
            'Set zero value to due date
            eindate = "000000"
        Else
            eindate = Right("00" & Year(dtDueDate), 2) & Right("00" & Month(dtDueDate), 2) & Right("00" & Day(dtDueDate), 2)
        End If

        ' Pankkiviivakoodirakenne:
        ' Tunnus (1) & Tilinumero (16) & Rahasumma (8) & Viite (23) & Eräpäivä (6)
        ' Tunnus = 5
        pankkiviivakoodi = "5" & strIban & strInvoiceSum & strInvoiceRfReference & eindate

        ConvertRfBankcode = pankkiviivakoodi

    End Function

    ''' <summary>
    ''' Calculates town name from given address string (Expect finnish address format consisting of at least street name with numbers, postal code and town name)
    ''' </summary>
    ''' <param name="strAddress">Address as full string</param>
    ''' <returns>Only town name or string.empty</returns>
    Public Shared Function GetTownNameFromAddress(strAddress As String) As String
        If strAddress Is Nothing Then Return ""
        If strAddress.Split(" ").Count > 1 Then  'Address must consist of more than one word
            Dim strPostalCode As String = FindNumberFromString(strAddress)
            If strPostalCode = "" Then Return ""
            Return strAddress.Substring(strAddress.LastIndexOf(strPostalCode) + strPostalCode.Length).Trim 'Takes text after postal code
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Calculates postal code from given address string (Expect finnish address format consisting of at least street name with numbers, postal code and town name)
    ''' </summary>
    ''' <param name="strAddress">Address as full string</param>
    ''' <returns>Only postal code or string.empty</returns>
    Public Shared Function GetPostalCodeFromAddress(strAddress As String) As String
        If strAddress Is Nothing Then Return ""
        If strAddress.Split(" ").Count > 1 Then 'At least numbers after street name
            Return FindNumberFromString(strAddress)
        Else
            Return ""
        End If
    End Function


    ''' <summary>
    ''' Returns last consistent sequence of digits found in given string
    ''' </summary>
    ''' <param name="strString"></param>
    ''' <returns>In normal Finnish address scheme XXX NN, NNNNN YYY -> returns NNNNN</returns>
    ''' <remarks>About regular expression  pattern: ?<number> Simply a name given for this pattern match, ( Start of pattern (*)+?) etsii pienintä numeroketju (?) ei ole välttämätön</remarks>
    Public Shared Function FindNumberFromString(strString As String) As String
        Dim strFinalValue As String = ""
        'This should be string
        strString = ConvStr(strString, "")
        'This should digit which can fin e.g. from text  XXX12345 -> expects to contain postal code
        Dim regex As Regex = New Regex("(?<number>(\d*))+?")
        Dim matchCollection As MatchCollection = regex.Matches(strString)

        For Each match As Match In matchCollection
            If match.Groups("number") IsNot Nothing AndAlso match.Groups("number").Length > 0 Then
                Dim textForSearch As String = match.Groups("number").Value
                strFinalValue = textForSearch
            End If
        Next
        Return strFinalValue
    End Function


    ''' <summary>
    ''' Truncates given string value to max length
    ''' </summary>
    ''' <param name="strString">Given string value</param>
    ''' <param name="iMaxLength">Max value for string passed back</param>
    ''' <returns></returns>
    ''' <remarks>Usually when putting too long string value to table field, the value cannot be saved to database = error in process</remarks>
    Public Shared Function Truncate(ByVal strString As String, ByVal iMaxLength As Integer) As String
        Return strString.PadRight(iMaxLength).Substring(0, iMaxLength).TrimEnd
    End Function

    ''' <summary>
    ''' Rounds given value into 5 cents
    ''' </summary>
    ''' <param name="dValue">Value to be rounded</param>
    ''' <returns>Value rounded into 5 cents</returns>
    ''' <remarks></remarks>
    Public Shared Function RoundTo5Cents(dValue As Decimal) As Decimal
        Return (Math.Round(CDbl(dValue) / 0.05) * 0.05)
    End Function

    ''' <summary>
    ''' Gets list of integers within given range
    ''' </summary>
    ''' <param name="iMinValue">Range start value</param>
    ''' <param name="iMaxValue">Range end value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetIntegerValuesFromRange(iMinValue As Integer, iMaxValue As Integer) As List(Of Integer)

        Dim intReturnList As New List(Of Integer)
        For i As Integer = iMinValue To iMaxValue
            intReturnList.Add(i)
        Next

        Return intReturnList
    End Function

    ''' <summary>
    ''' Gets list of integers detection from comma or hyphen separated string
    ''' </summary>
    ''' <param name="strValue">String input. Can contain integer values, individual comma separated strings (i.e "1,2,3") or range of int values (i.e. "1-3").</param>
    ''' <returns>List of integers</returns>
    ''' <remarks></remarks>
    Public Shared Function GetIntegersFromString(strValue As String) As List(Of Integer)
        Dim intReturnList As New List(Of Integer)

        strValue = ConvStr(strValue, "")

        If strValue.Contains("-") And strValue.Contains(",") Then
            Throw New Exception("Tämä toiminto ei tue numerovälin ja pilkkueroteltujen arvojen yhdistämistä")
        End If

        If strValue.Contains("-") Then
            Dim arrRange() As String = strValue.Split("-")
            Dim iMinValue As Integer = ConvInt(arrRange(0), 0)
            Dim iMaxValue As Integer = ConvInt(arrRange(1), 0)

            Dim intRange As List(Of Integer) = GetIntegerValuesFromRange(iMinValue, iMaxValue)
            intReturnList = intRange
        Else
            Dim arrValue() As String = strValue.Split(",")
            Dim intValues As List(Of Integer) = arrValue.Where(Function(s) IsNumeric(s)).Select(Function(s) ConvInt(s, 0)).ToList
            intReturnList = intValues
        End If
        Return intReturnList

    End Function

    Public Enum enmDatatypes
        Int
        Dbl
        Str
        Numeric = Int
        stringtype = Str
    End Enum


    Public Enum enmDateConversionTypes
        SqlServer
        Crystal
        Csv
        CrystalDate = Crystal
        dctCrystalReports = Crystal
    End Enum

    Public Enum SQLOperator
        [AND]
        [OR]
    End Enum
End Class
