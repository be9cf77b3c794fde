' Text helpers for a sectioned settings format and for percent encoding. FetchString reads one
' typed value from text made of [Section] headers and tab-indented ID=t"value" lines, where t is
' n, s or b, and PasteString builds such a line. URLEncode and URLDecode convert between plain
' text and a %XX form in which space is '+' and each line break is %0D%0A, with Chex handling
' character codes. TextEncode turns a %XX string into bytes and reads them as UTF-8.
Option Strict Off
Option Explicit On

Module modFunction

    '=============================================
    '-- Add information to string --
    Public Function FetchString(ByVal sContent As String, ByVal sSection As String, ByVal sID As String, ByVal nType As Integer) As String
        Dim strContent, LastString, tmpString, tmpString2, tmpString3, SearchTitle As String
        Dim iLenContent, i As Integer
        Dim bDataFound, bCloseSection As Boolean
        Dim tmpArray() As String
        Dim tmpArray1() As String
        Dim tmpArray2() As String
        Dim tmpArray3() As String
        Dim mString As String
        Dim got_str As Boolean

        strContent = sContent
        Dim cr As Char()
        ReDim cr(0)
        cr(0) = Chr(10)
        ' Lines are split on LF only and any trailing CR is cut off next, so text with either CRLF
        ' or LF endings parses. A value over several lines comes back with CRLF between them.
        tmpArray = strContent.Split(cr)
        iLenContent = tmpArray.Length
        bDataFound = False
        bCloseSection = False
        LastString = ""

        For i = 0 To iLenContent - 1
            cr(0) = Chr(13)
            tmpArray1 = tmpArray(i).Split(cr)
            ' Only the text before the first CR is kept, which removes the CR of a CRLF ending.
            tmpString = tmpArray1(0)

            got_str = False
            If bDataFound = True Then

                If tmpString <> "" Then
                    LastString = LastString + tmpString
                    ' The value ends on the line whose last character is the closing quote, which
                    ' is not part of the value.
                    If tmpString(tmpString.Length - 1) = ChrW(34) Then
                        LastString = LastString.Substring(0, LastString.Length - 1)
                        bDataFound = False
                        got_str = True
                        Exit For
                    End If

                    LastString = LastString + Chr(13) + Chr(10)

                Else
                    ' A blank line inside a value adds two line breaks on top of the one added
                    ' after the previous line, so the lines a, then blank, then b" give a, three
                    ' CRLFs, then b.
                    LastString = LastString + Chr(13) + Chr(10) + Chr(13) + Chr(10)
                End If


            ElseIf tmpString <> "" Then

                ' Only a header equal to "[sSection]" opens the section, and the comparison is
                ' exact and case-sensitive; any other header closes it, so keys are matched only
                ' inside that section.
                If tmpString(0) = "[" Then
                    SearchTitle = "[" + sSection + "]"

                    If SearchTitle = tmpString Then
                        bCloseSection = True
                    Else
                        bCloseSection = False

                    End If
                ElseIf bCloseSection = True Then

                    ReDim cr(0)
                    cr(0) = Chr(61)
                    tmpArray2 = tmpString.Split(cr)

                    If tmpArray2.Length > 1 Then

                        cr(0) = Chr(9)
                        ' The key is the text after the last tab before the '=', so leading tabs
                        ' are dropped but spaces are not.
                        tmpArray3 = tmpArray2(0).Split(cr)

                        tmpString2 = tmpArray3(tmpArray3.Length - 1)

                        If tmpString2 = sID Then

                            tmpString3 = Trim(tmpArray2(1))
                            mString = "s"

                            ' nType 0 maps to n, 1 to s and 2 to b, and any other value falls back
                            ' to s.
                            Select Case nType
                                Case 0
                                    mString = "n"
                                Case 1
                                    mString = "s"
                                Case 2
                                    mString = "b"
                            End Select

                            ' When the type letter differs, LastString is cleared and scanning
                            ' goes on, so a later line with the same ID and the right type can
                            ' still match.
                            If tmpString3(0) = mString Then
                                cr(0) = Chr(34)
                                tmpArray3 = tmpString3.Split(cr)

                                ' Splitting on quotes gives three parts when the value closes on
                                ' the same line. With two parts the value carries on over later
                                ' lines until one that ends with a quote.
                                If tmpArray3.Length > 1 Then

                                    ' The piece between the first and second quotes is the value;
                                    ' s"Door" splits into s, Door and an empty piece.
                                    LastString = tmpArray3(1)
                                    If tmpArray3.Length = 3 Then

                                        got_str = True
                                        Exit For
                                    End If

                                    bDataFound = True
                                    LastString = LastString + Chr(13) + Chr(10)
                                End If
                            Else
                                LastString = ""
                            End If

                        End If

                    End If

                End If

            End If

        Next i

        ' Reaching the end without a match, or with a value never closed by a quote, returns "".
        If got_str = False Then
            LastString = ""
        End If

        FetchString = LastString

    End Function

    '=============================================
    '-- Add information to string --
    Public Function PasteString(ByVal sID As String, ByVal nType As Integer, ByVal sContent As String) As String
        ' Builds one settings line in the format FetchString reads; nType outside 0 to 2 returns
        ' "". sContent must not hold a double quote, because FetchString ends the value at the
        ' next quote.
        PasteString = ""
        Select Case nType
            Case 0
                PasteString = Chr(9) + sID + "=n" + Chr(34) + sContent + Chr(34) + Chr(13) + Chr(10)
            Case 1
                PasteString = Chr(9) + sID + "=s" + Chr(34) + sContent + Chr(34) + Chr(13) + Chr(10)
            Case 2
                PasteString = Chr(9) + sID + "=b" + Chr(34) + sContent + Chr(34) + Chr(13) + Chr(10)
        End Select

    End Function

    '=============================================
    '-- Decode Information to normal string s --
    Public Function URLDecode(ByVal strIn As String) As String
        Dim strOut As String
        Dim lngLoop As Integer
        Dim strChar As String

        strOut = ""

        If strIn <> "" Then

            For lngLoop = 1 To Len(strIn)

                strChar = Mid(strIn, lngLoop, 1)

                ' Plain characters, including the five that URLEncode leaves unescaped, are copied
                ' unchanged.
                If strChar = "+" Then
                    strOut = strOut & " "
                ElseIf strChar = Chr(42) Then
                    strOut = strOut & "*"        '-- "*"
                ElseIf strChar = Chr(45) Then
                    strOut = strOut & "-"        '-- "-"
                ElseIf strChar = Chr(46) Then
                    strOut = strOut & "."        '-- "."
                ElseIf strChar = Chr(64) Then
                    strOut = strOut & "@"        '-- "@"
                ElseIf strChar = Chr(95) Then
                    strOut = strOut & "_"        '-- "_"
                ElseIf strChar = "%" Then
                    ' %0D is dropped, so %0D%0A decodes to a single LF.
                    If CInt(Val("&h" & Mid(strIn, lngLoop + 1, 2))) <> 13 Then
                        strOut = strOut & Chr(CInt(Val("&h" & Mid(strIn, lngLoop + 1, 2))))
                    End If
                    ' This skips the two hex digits; Next then moves past the last of them.
                    lngLoop = lngLoop + 2
                Else
                    strOut = strOut & Chex(Asc(Mid(strIn, lngLoop, 1)))
                End If

            Next lngLoop

        End If

        URLDecode = strOut

    End Function

    '=============================================
    '-- Hex Code --
    Function Chex(ByVal intIn As Integer) As String
        If intIn < 0 Then
            Dim test As String
            ' A negative code is a double-byte character: adding 65536 gives its two bytes, so
            ' -23636 becomes A3AC and is written %A3%AC.
            test = Hex(intIn + 65536)
            Chex = "%" & Left(test, 2) & "%" & Right(test, 2)
        Else
            Chex = Chr(intIn)
        End If
    End Function

    '=============================================
    '-- Encode Information to change file contetnts to string s --
    Public Function URLEncode(ByVal strIn As String) As String

        'function: turns real-world string into coded (via % formatting) URL string.
        Dim strOut As String
        Dim lngLoop As Integer
        Dim lngAsc As Integer

        strOut = ""

        If strIn <> "" Then

            For lngLoop = 1 To Len(strIn)

                lngAsc = Asc(Mid(strIn, lngLoop, 1))

                Select Case lngAsc
                    Case 0 To 9
                        ' For 0 to 9 the decimal digit is the same as the hex digit, so this gives
                        ' %00 to %09.
                        strOut = strOut & "%0" & CStr(lngAsc)
                    Case 10
                        strOut = strOut & "%0D%0A"
                    Case 11, 12, 14, 15
                        strOut = strOut & "%0" & Hex(lngAsc)
                    Case 13
                        '-- don't do anything, part of CR+LF sequence has already been done
                    Case 16 To 31
                        strOut = strOut & "%" & Hex(lngAsc)
                    Case 32
                        strOut = strOut & "+"
                    Case 33 To 41
                        strOut = strOut & "%" & Hex(lngAsc)
                    Case 42
                        strOut = strOut & Chr(42)        '-- "*"
                    Case 43
                        ' '+' has to be escaped because URLDecode reads a bare '+' as a space.
                        strOut = strOut & "%2B"
                    Case 44
                        strOut = strOut & "%2C"
                    Case 45
                        strOut = strOut & Chr(45)        '-- "-"
                    Case 46
                        strOut = strOut & Chr(46)        '-- "."
                    Case 47
                        strOut = strOut & "%2F"
                    Case 58 To 63
                        strOut = strOut & "%" & Hex(lngAsc)
                    Case 64
                        strOut = strOut & Chr(64)        '-- "@"
                    Case 91 To 94, 96
                        strOut = strOut & "%" & Hex(lngAsc)
                    Case 95
                        strOut = strOut & Chr(95)        '-- "_"
                    Case 123 To 128
                        strOut = strOut & "%" & Hex(lngAsc)
                    Case 129 To 160
                        strOut = strOut & "%3F"
                    Case Else
                        strOut = strOut & Chex(lngAsc)
                End Select

            Next lngLoop

        End If

        URLEncode = strOut

    End Function

    '=============================================
    '-- Display string s --
    Public Function TextEncode(ByVal strIn As String) As String
        On Error GoTo fin
        Dim strOut As String
        Dim lngLoop, X As Integer
        Dim Temp As String
        Dim UniCodeBuffer() As Byte
        Dim index As Integer

        ' Each input character or escape writes at most one byte, so Len+1 bytes are always
        ' enough.
        ReDim UniCodeBuffer(Len(strIn))
        strOut = ""
        Temp = ""
        index = 1

        If strIn <> "" Then
            For lngLoop = 1 To Len(strIn)
                If Mid(strIn, lngLoop, 1) = "%" Then

                    If "%" = Mid(strIn, lngLoop + 1, 1) Then    'escape % character
                        UniCodeBuffer(index - 1) = Asc(Mid(strIn, lngLoop + 1, 1))
                        lngLoop = lngLoop + 1
                    Else
                        Temp = "&h" & (Mid(strIn, lngLoop + 1, 2))
                        UniCodeBuffer(index - 1) = CInt(Val(Temp))
                        lngLoop = lngLoop + 2
                    End If
                Else
                    UniCodeBuffer(index - 1) = Asc(Mid(strIn, lngLoop, 1))
                End If
                ' index is one past the number of bytes written, and it sets the length passed to
                ' GetString.
                index = index + 1
            Next lngLoop
            ' Only the bytes filled above are read, so no trailing NUL follows the text.
            strOut = System.Text.Encoding.UTF8.GetString(UniCodeBuffer, 0, index - 1)
            TextEncode = strOut
        Else
            TextEncode = ""
        End If
        Exit Function

fin:
        TextEncode = strIn
    End Function

End Module
