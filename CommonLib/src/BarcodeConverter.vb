''' <summary>
''' Turns text into strings for barcode fonts. It keeps no state and cannot be instantiated.
''' </summary>
Public Class BarcodeConverter
    Private Sub New()
    End Sub

    ''' <summary>
    ''' http://fonts.tagcreator.net/css/tinos-truetype-encode-code128.php
    ''' Calculate the value of a providing string, encoded as CODE 128 B + C.
    ''' Conditions:
    ''' 1.) If value contains no digits > 3, complete string is encoded as CODE B
    '''     2.) If value contains at least 4 consecutive digits, the string will
    '''         be encoded as subtype B ==> C ==> B (if present)
    '''         3.) The string always can start with 4 digits (2 or more double digit numbers)
    '''             ==> start with C and switch to B only if a special string (4 or more numbers)
    '''                 was found
    '''</summary>
    ''' <param name="value">Original value</param>
    ''' <returns>String which represent a CODE 128 encoded string</returns>
    Public Shared Function StringToBarcodeCode128(ByVal value As String) As String
        Dim resultValue As String = String.Empty
        Dim length As Integer
        Dim startC As Boolean = True
        Dim forceB As Boolean = True
        Dim curC As Integer
        Dim checkSum As Integer
        Dim firstC As Integer

        ' Empty input returns an empty string, and Nothing throws here.
        If value.Length > 0 Then
            For i = 0 To value.Length - 1
                curC = AscW(Char.Parse(value.Substring(i, 1)))

                ' Any character outside 32 to 126 makes the whole result empty.
                If curC < 32 OrElse curC > 126 Then
                    forceB = False
                    Exit For
                End If
            Next

            If forceB Then
                length = 0

                While length < value.Length
                    ' While startC is True, characters are copied in set B. While it is False,
                    ' digit pairs are packed in set C.
                    If startC Then
                        ' ( first signs are numbers AND mixed string
                        ' ) OR just the end of value
                        If length = 0 OrElse length + 4 = value.Length Then
                            ' try to take 4 digits
                            firstC = 4
                        Else
                            ' try to take 6 digits
                            firstC = 6
                        End If

                        ' check if enough digits found
                        firstC = IsNumber(value, length, firstC)
                        ' A negative result from IsNumber means every character in the window is a
                        ' digit.
                        If firstC < 0 Then
                            If length = 0 Then
                                ' Under the font offset of 100, 0xCD is value 105 (Start C), 0xCC
                                ' is 104 (Start B), 0xC7 is 99 (switch to C), 0xC8 is 100 (switch
                                ' to B) and 0xCE is 106 (Stop).
                                resultValue = Char.ConvertFromUtf32(&HCD)
                            Else
                                resultValue &= Char.ConvertFromUtf32(&HC7)
                            End If

                            startC = False
                        ElseIf length = 0 Then
                            resultValue = Char.ConvertFromUtf32(&HCC)
                        End If
                    End If
                    If startC = False Then

                        ' CODE C
                        ' check whether the next two signs are digits
                        firstC = 2
                        firstC = IsNumber(value, length, firstC)
                        ' A non-digit, or a single digit left at the end, ends set C, and that
                        ' character is then copied in set B.
                        If firstC < 0 Then
                            ' two digits found. Add them to code as one sign
                            ' calculate value of code
                            curC = Integer.Parse(value.Substring(length, 2))
                            ' Values 0 to 94 map to characters 32 to 126, and 95 to 99 map to 195
                            ' to 199. The checksum loop reverses this mapping.
                            If curC < 95 Then
                                curC += 32
                            Else
                                curC += 100
                            End If

                            ' Save 2 signs
                            resultValue &= ChrW(curC)
                            length += 2
                        Else
                            ' no digit pair found. Switch back to code B
                            resultValue &= Char.ConvertFromUtf32(&HC8)
                            startC = True
                        End If
                    End If
                    If startC Then
                        ' CODE B: copy actual sign
                        resultValue &= value.Substring(length, 1)
                        length += 1
                    End If
                End While

                ' calculate checksum
                checkSum = 0
                For i = 0 To resultValue.Length - 1
                    curC = AscW(Char.Parse(resultValue.Substring(i, 1)))

                    ' use offset because the following character are present double in the font
                    curC = If(curC < 127, curC - 32, curC - 100)

                    If i = 0 Then
                        ' The start character has weight 1 and character i has weight i. Taking
                        ' mod 103 at each step gives the same result as at the end. Example: "AB"
                        ' yields Start B 104, then 33 and 34, so 104 + 33 + 2 × 34 = 205, and 205
                        ' mod 103 = 102, written as character 202.
                        checkSum = curC
                    Else
                        checkSum = (checkSum + i * curC) Mod 103
                    End If
                Next

                If checkSum < 95 Then
                    checkSum += 32
                Else
                    checkSum += 100
                End If

                ' add checksum and stop sign to result value
                resultValue &= ChrW(checkSum).ToString() & Char.ConvertFromUtf32(&HCE)
            End If
        End If
        Return resultValue
    End Function

    ''' <summary>
    ''' Count repeating numbers, beginning from the CharPos
    ''' If minimum Value = 2, x repeating pairs of numbers can result in 4 -1 >= returnValue >= -3
    ''' </summary>
    ''' <param name="InputValue">Provided string</param>
    ''' <param name="CharPos">Value char which should be check for number</param>
    ''' <param name="MinCharPos">Minimum amount of repeating numbers</param>
    ''' <returns>Minimum amount of repeations</returns>
    ''' <remarks>If minimum Value = 2, x repeating pairs of numbers can result in 4 -1 >= returnValue >= -3</remarks>
    Private Shared Function IsNumber(ByVal InputValue As String, ByVal CharPos As Integer, ByVal MinCharPos As Integer) As Integer
        ' check for the next numbers
        MinCharPos -= 1
        ' If the window runs past the end, no character is tested and MinCharPos minus 1 is
        ' returned. That is never negative for a window of at least 1.
        If CharPos + MinCharPos < InputValue.Length Then
            While MinCharPos >= 0
                If Char.Parse(InputValue.Substring(CharPos + MinCharPos, 1)) < "0"c OrElse Char.Parse(InputValue.Substring(CharPos + MinCharPos, 1)) > "9"c Then
                    Exit While
                End If

                MinCharPos -= 1
            End While
        End If

        ' Returns -1 only when all MinCharPos characters from CharPos are digits. Otherwise it
        ' returns the offset of the first non-digit found scanning back from the end of the
        ' window.
        Return MinCharPos
    End Function

    ''' <summary>
    ''' Overload without a check character.
    ''' </summary>
    Public Shared Function StringToBarcodeCode39(ByVal value As String) As String
        Return BarcodeConverter.StringToBarcodeCode39(value, False)
    End Function

    Public Shared Function StringToBarcodeCode39(ByVal value As String, ByVal addChecksum As Boolean) As String
        Dim resultValue As String = String.Empty
        Dim curChar As Char
        Dim forceCode39 As Boolean = True
        Dim checkSum As Integer = 0

        If value.Length > 0 Then
            For i = 0 To value.Length - 1
                curChar = Char.Parse(value.Substring(i, 1))
                ' Is invalud sign found?
                If (Not (curChar >= "0"c AndAlso curChar <= "9"c)) AndAlso (Not (curChar >= "A"c AndAlso curChar <= "Z"c)) AndAlso curChar <> " "c AndAlso curChar <> "-"c AndAlso curChar <> "."c AndAlso curChar <> "$"c AndAlso curChar <> "/"c AndAlso curChar <> "+"c AndAlso curChar <> "%"c Then
                    forceCode39 = False
                    Exit For
                End If
            Next

            If forceCode39 Then
                ' start with a * sign
                resultValue = "*"
                For i = 0 To value.Length - 1
                    curChar = Char.Parse(value.Substring(i, 1))
                    resultValue &= curChar.ToString()

                    ' Calculate check sum value
                    If curChar >= "0"c AndAlso curChar <= "9"c Then
                        ' Check values: digits 0 to 9, letters 10 to 35, then - 36, . 37, space
                        ' 38, $ 39, / 40, + 41, % 42.
                        checkSum += AscW(curChar) - AscW("0"c)
                    ElseIf curChar >= "A"c AndAlso curChar <= "Z"c Then
                        checkSum += AscW(curChar) - AscW("A"c) + 10
                    ElseIf curChar = "-"c Then
                        ' In this and the following branches the AscW difference is always zero,
                        ' so only the constant counts.
                        checkSum += AscW(curChar) - AscW("-"c) + 36
                    ElseIf curChar = "."c Then
                        checkSum += AscW(curChar) - AscW("."c) + 37
                    ElseIf curChar = "$"c Then
                        checkSum += AscW(curChar) - AscW("$"c) + 39
                    ElseIf curChar = "/"c Then
                        checkSum += AscW(curChar) - AscW("/"c) + 40
                    ElseIf curChar = "+"c Then
                        checkSum += AscW(curChar) - AscW("+"c) + 41
                    ElseIf curChar = "%"c Then
                        checkSum += AscW(curChar) - AscW("%"c) + 42
                    ElseIf curChar = " "c Then
                        checkSum += AscW(curChar) - AscW(" "c) + 38
                    End If
                Next

                If addChecksum Then
                    ' add checksum code 39 ::= mod(43)
                    checkSum = checkSum Mod 43
                    ' Example: "A1" sums 10 + 1 = 11, which maps to "B", giving "*A1B*".
                    If checkSum >= 0 AndAlso checkSum <= 9 Then
                        resultValue &= ChrW(checkSum + AscW("0"c)).ToString()
                    ElseIf checkSum >= 10 AndAlso checkSum <= 35 Then
                        resultValue &= ChrW(checkSum + AscW("A"c) - 10).ToString()
                    Else
                        Select Case checkSum
                            Case 36
                                resultValue += "-"
                            Case 37
                                resultValue += "."
                            Case 38
                                resultValue += " "
                            Case 39
                                resultValue += "$"
                            Case 40
                                resultValue += "/"
                            Case 41
                                resultValue += "+"
                            Case 42
                                resultValue += "%"
                        End Select
                    End If
                End If

                ' Terminate with a * sign
                resultValue += "*"
            End If
        End If

        Return resultValue
    End Function
End Class
