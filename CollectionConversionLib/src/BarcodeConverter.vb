''' <summary>
''' Turns text into character strings for Code 128 and Code 39 barcode fonts. Empty input, or input
''' holding an unsupported character, gives an empty string. The Code 128 path walks the text once
''' and uses IsNumber to decide when to switch between writing single characters and writing
''' two-digit pairs, then appends a weighted mod 103 check character and a stop character. The Code
''' 39 path wraps the text in asterisks and can add a mod 43 check character. Every member is shared
''' and the class holds no state.
''' </summary>
Public Class BarcodeConverter

    ''' <summary>
    ''' Private so the class cannot be instantiated; callers use only the shared functions.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Converts value to Barcode enabled string
    ''' </summary>
    ''' <param name="value">String to be converted</param>
    ''' <returns>Barcode enabled string</returns>
    Public Shared Function StringToBarcodeCode128(ByVal value As String) As String
        Dim intCharCode As Integer
        Dim intCharPos As Integer
        Dim intChecksum As Integer
        ' True while characters are written one at a time, after the 204 start or a 200 switch;
        ' False while digit pairs are written, after 205 or 199.
        Dim blnIsTableMode As Boolean = True
        Dim blnAllOk As Boolean = True
        Dim intNumber As Integer
        Dim strReturn As String = String.Empty

        If value.Length > 0 Then

            'Make sure that all characters are valid
            For intCharPos = 0 To value.Length - 1
                intCharCode = AscW(Char.Parse(value.Substring(intCharPos, 1)))
                ' Only printable characters 32 to 126 are accepted; the first one outside that
                ' range stops the scan, and the function returns an empty string.
                If intCharCode < 32 OrElse intCharCode > 126 Then
                    blnAllOk = False
                    Exit For
                End If
            Next

            If blnAllOk Then

                intCharPos = 0
                Do While intCharPos < value.Length

                    If blnIsTableMode Then
                        ' Switching to pairs needs a run of 4 digits at the start or when exactly
                        ' 4 characters remain, and 6 digits elsewhere. For "12345", position 0
                        ' checks "1234", so 205 is written followed by pairs 12 and 34; the lone 5
                        ' fails the 2-digit check, so 200 is added and 5 is written as itself.
                        If intCharPos = 0 OrElse intCharPos + 4 = value.Length Then
                            intNumber = 4
                        Else
                            intNumber = 6
                        End If

                        ' A negative result means the whole window fits in the text and is all
                        ' digits; a window that runs past the end counts as not numeric, so text
                        ' shorter than 4 characters starts with 204.
                        intNumber = IsNumber(value, intCharPos, intNumber)
                        If intNumber < 0 Then
                            If intCharPos = 0 Then
                                strReturn = ChrW(205) 'ASCII="M" CODE=205 USE BY ME START128C
                            Else
                                strReturn &= ChrW(199).ToString() 'ASCII="G" CODE=199 USE BY ME CODE C
                            End If
                            blnIsTableMode = False
                        ElseIf intCharPos = 0 Then
                            strReturn = ChrW(204) 'ASCII="L" CODE=204 USE BY ME START128B
                        End If
                    End If

                    If Not blnIsTableMode Then
                        intNumber = 2
                        ' A pair needs both characters to be digits; an odd trailing digit fails
                        ' the window-fits test and sends output back to single characters.
                        intNumber = IsNumber(value, intCharPos, intNumber)
                        If intNumber < 0 Then
                            intCharCode = Integer.Parse(value.Substring(intCharPos, 2)) 'Get next two characters
                            ' Pair values 0 to 94 become characters 32 to 126, and 95 to 99 become
                            ' 195 to 199, the same split the checksum loop undoes. For "12", 12
                            ' becomes 44, a comma.
                            If intCharCode < 95 Then
                                intCharCode = intCharCode + 32
                            Else
                                intCharCode = intCharCode + 100
                            End If
                            strReturn &= ChrW(intCharCode).ToString()
                            intCharPos = intCharPos + 2 'Step two steps forward
                        Else
                            strReturn &= ChrW(200).ToString() 'ASCII="H" CODE=200 USE BY ME CODE B
                            blnIsTableMode = True
                        End If
                    End If

                    ' This runs in the same pass as a switch back from pairs, so the character
                    ' that ended the pairs is written at once.
                    If blnIsTableMode Then
                        strReturn &= value.Substring(intCharPos, 1)
                        intCharPos = intCharPos + 1
                    End If

                Loop

                'Calculate Checksum from encoded char,
                'intChecksum = (CODE OF FIRST CHAR) +
                '              2*(CODE OF SECOND CHAR) +
                '              3*(CODE OF THIRD CHAR) +
                'And so on
                intChecksum = 0
                ' Worked for "1234": the output so far is 205, 44, 66, which map to values 105, 12
                ' and 34; (105 + 12) mod 103 = 14, then 14 + 2*34 = 82.
                For intCharPos = 0 To strReturn.Length - 1
                    intCharCode = AscW(Char.Parse(strReturn.Substring(intCharPos, 1)))
                    'If the code is less than 127
                    '   Checksum will get value of CODE - 32
                    'Else
                    '   Checksum will get value of CODE - 100
                    If intCharCode < 127 Then intCharCode = intCharCode - 32 Else intCharCode = intCharCode - 100
                    If intCharPos = 0 Then
                        intChecksum = intCharCode
                    Else
                        intChecksum = (intChecksum + (intCharPos * intCharCode)) Mod 103
                    End If
                Next

                ' The check value uses the same split as the pairs, so 82 becomes 114 ("r") and
                ' "1234" encodes as 205, ",B", "r", 206.
                If intChecksum < 95 Then intChecksum = intChecksum + 32 Else intChecksum = intChecksum + 100
                'ASCII="N" CODE=206 USE BY ME STOP128
                strReturn = strReturn & ChrW(intChecksum).ToString() & ChrW(206).ToString()

            End If
        End If

        Return strReturn

    End Function

    ''' <summary>
    ''' Returns a negative value if the MinCharPos characters starting at CharPos are all digits
    ''' </summary>
    Private Shared Function IsNumber(ByVal InputValue As String, ByVal CharPos As Integer, ByVal MinCharPos As Integer) As Integer
        ' Scans the window from its last character back to its first and returns the window offset
        ' of the first non-digit met, or -1 when all are digits. When the window does not fit,
        ' nothing is scanned and count minus one is returned. Callers only test the sign.
        MinCharPos = MinCharPos - 1
        If CharPos + MinCharPos < InputValue.Length Then
            Do While MinCharPos >= 0
                If Char.Parse(InputValue.Substring(CharPos + MinCharPos, 1)) < "0"c OrElse
                    Char.Parse(InputValue.Substring(CharPos + MinCharPos, 1)) > "9"c Then Exit Do
                MinCharPos = MinCharPos - 1
            Loop
        End If
        Return MinCharPos
    End Function

    ''' <summary>
    ''' Convert string to barcode code 39 string
    ''' </summary>
    ''' <param name="value">String to be converted</param>
    ''' <returns>Barcode enabled string</returns>
    Public Shared Function StringToBarcodeCode39(ByVal value As String) As String

        ' This overload never adds the check character.
        Return StringToBarcodeCode39(value, False)

    End Function

    ''' <summary>
    ''' Convert string to barcode code 39 string
    ''' </summary>
    ''' <param name="value">String to be converted</param>
    ''' <param name="addChecksum">Use checksum</param>
    ''' <returns>Barcode enabled string</returns>
    Public Shared Function StringToBarcodeCode39(ByVal value As String, ByVal addChecksum As Boolean) As String
        Dim intChecksum As Integer
        Dim intCharPos As Integer
        Dim blnAllOk As Boolean = True
        Dim strReturn As String = String.Empty

        intChecksum = 0
        If value.Length > 0 Then
            For intCharPos = 0 To value.Length - 1
                Select Case Char.Parse(value.Substring(intCharPos, 1))
                    ' Only digits, upper-case letters, space and - . $ / + % pass; a lower-case
                    ' letter or an asterisk makes the function return an empty string.
                    Case "0"c To "9"c, "A"c To "Z"c, " "c, "-"c, "."c, "$"c, "/"c, "+"c, "%"c
                    Case Else : blnAllOk = False : Exit For
                End Select
            Next
            If blnAllOk Then

                ' The asterisk opens and closes the result; the check above keeps it out of the
                ' text itself.
                strReturn = "*"
                For intCharPos = 0 To value.Length - 1
                    Select Case Char.Parse(value.Substring(intCharPos, 1))
                        Case "0"c To "9"c
                            ' Each branch adds the character's value from 0 to 42: digits 0-9,
                            ' letters 10-35, "-" 36, "." 37, space 38, "$" 39, "/" 40, "+" 41, "%"
                            ' 42. This is the same order used below to map the check value back to
                            ' a character.
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) - 48
                        Case "A"c To "Z"c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) - 55
                        Case "-"c, "."c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) - 9
                        Case "$"c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) + 3
                        Case "/"c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) - 7
                        Case "+"c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) - 2
                        Case "%"c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) + 5
                        Case " "c
                            intChecksum = intChecksum + AscW(Char.Parse(value.Substring(intCharPos, 1))) + 6
                    End Select
                    strReturn = strReturn & Char.Parse(value.Substring(intCharPos, 1)).ToString()
                Next

                If addChecksum Then

                    ' The sum is never negative, so the remainder is 0 to 42 and always matches
                    ' one branch. For "AB1": 10 + 11 + 1 = 22, which maps to 22 + 55, "M", giving
                    ' "*AB1M*".
                    intChecksum = intChecksum Mod 43
                    If intChecksum >= 0 AndAlso intChecksum <= 9 Then
                        strReturn &= ChrW(intChecksum + 48).ToString()
                    ElseIf intChecksum >= 10 AndAlso intChecksum <= 35 Then
                        strReturn &= ChrW(intChecksum + 55).ToString()
                    Else
                        Select Case intChecksum
                            Case 36 : strReturn &= "-"
                            Case 37 : strReturn &= "."
                            Case 38 : strReturn &= " "
                            Case 39 : strReturn &= "$"
                            Case 40 : strReturn &= "/"
                            Case 41 : strReturn &= "+"
                            Case 42 : strReturn &= "%"
                        End Select
                    End If
                End If

                strReturn &= "*"
            End If
        End If

        Return strReturn

    End Function

End Class
