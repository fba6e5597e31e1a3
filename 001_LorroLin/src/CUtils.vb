Option Explicit On
Public Class CUtils
    ''' <summary>
    ''' Returns the word starting at intPlace (leading whitespace skipped) and the index just past
    ''' the next strChar, or -1 when no separator follows. E.g. "AB CD" at 0 gives "AB" and 3; at 3
    ''' it gives "CD" and -1.
    ''' </summary>
    Public Function GetWord(ByVal strLine As String, ByRef strWord As String, ByVal intPlace As Short, Optional ByVal strChar As String = " ") As Short
        'strLine์„ strChar ๊ธฐ์ค€์œผ๋กœ ๋ถ„๋ฆฌ ํ›„ intPlace ๋ฒˆ์งธ ์ธ๋ฑ์Šค ๋ฌธ์ž์—ด ๋ฐ˜ํ™˜ :: characters ์ฐธ๊ณ 
        '์ฆ‰์‹œ strLine์„ strChar ๊ธฐ์ค€์œผ๋กœ intPlacebํŒŒ ํ๊ธฐ ํ›„ strWord์— ํ• ๋‹น
        'intPlace ๊ธฐ์ค€์œผ๋กœ strChar๋ฅผ ์ œ์™ธํ•œ ๋ฌธ์ž์—ด strLine์ด๋ผ๊ณ  ๊ฐ€์ • ์‹œ ๊ฐ€์žฅ ์ฒ˜์Œ ๋‚˜์˜ค๋Š” strChar์˜ ์ธ๋ฑ์Šค intX๋ผ 
        'LastOf(intX)strSubLine : intPlace ๊ธฐ์ค€ intX๊ฐœ ์ œ์™ธ
        'strLine์˜ intX~๋ ๋ถ€๋ถ„ ๋ฌธ์ž์—ด strWord์— ํ• ๋‹น
        'strChar ๊ธฐ์ค€ strWord ์ดํ›„๋ฌธ์ž์—ด์˜ ์ธ๋ฑ์Šค +1 ๋ฐ˜ํ™˜
        Dim strWord2 As String
        Dim strLine2 As String
        Dim intX As Short
        Dim intIndex As Short = -1

        ' intPlace equal to the line length is allowed and yields an empty word.
        If intPlace > strLine.Length Then
            GetWord = -1
            strWord = ""
            Exit Function
        ElseIf intPlace < 0 Then
            GetWord = -1
            strWord = ""
            Exit Function
        End If
        ' TrimStart removes whitespace only, not strChar.
        strLine2 = strLine.Substring(intPlace).TrimStart
        intX = strLine.Length - strLine2.Length
        If intX < strLine.Length Then
            intIndex = strLine.IndexOf(strChar, intX)
            ' With no separator, the rest of the line from intX is returned.
            If intIndex >= 0 Then
                strWord2 = strLine.Substring(intX, intIndex - intX)
            Else
                strWord2 = strLine.Substring(intX)
            End If
        Else
            strWord2 = ""
        End If
        strWord = strWord2
        ' An all-blank remainder leaves intIndex at -1, so the result is -1 with an empty word.
        If intIndex >= 0 Then
            intIndex = intIndex + 1
        End If
        'Return index of letter between words
        GetWord = intIndex
    End Function
    Public Function RemoveExt(ByVal strFile As String) As String 'ํŒŒ์ผ๋ช…์—์„œ ํ™•์žฅ์ž ์ œ์™ธ ํ•จ์ˆ˜
        'remove file extension
        Dim intPos As Long
        If strFile.Length = 0 Then
            RemoveExt = strFile
            Exit Function
        End If
        ' Cuts at the last dot anywhere in the string, including a dot in a folder name.
        intPos = strFile.LastIndexOf(".")
        If intPos >= 0 Then
            RemoveExt = strFile.Substring(0, intPos)
        Else
            RemoveExt = strFile
        End If
    End Function
    Public Function Center(ByVal strData As String, ByVal intlength As Integer) As String 'intLenghth์— ์ •์ค‘์•™ ์ •๋ ฌ ๋ฌธ์ž์—ด
        Dim length As Integer
        Dim intIndent As Integer
        Dim strData2 As String
        If strData Is Nothing Then
            Center = ""
            Exit Function
        ElseIf strData.Length = 0 Then
            Center = ""
            Exit Function
        End If
        length = strData.Length
        If intlength > length Then
            ' The Integer conversion rounds halves to even, e.g. "AB" in 7 gives an indent of 2
            ' and "  AB". No trailing padding is added.
            intIndent = (intlength - length) / 2
            strData2 = FillString(strData, length + intIndent)
        Else
            strData2 = strData
        End If
        Center = strData2
    End Function
    ''' <summary>
    ''' Null becomes all blanks. Longer input is truncated.
    ''' </summary>
    Public Function FillString(ByVal strData As String, ByVal intLength As Short, Optional ByVal right As Boolean = False) As String '๋„ˆ๋น„๊ฐ€ intLength์ด๋ฉด์„œ ๋ฌธ์ž isrData๊ฐ€ ์ •์ค‘์•™ ๋˜๋Š” ์šฐ ์ •๋ ฌ๋œ ๋ฌธ์ž์—ด ๋ฐ˜ํ™˜, ๋‚˜๋จธ์ง€๋Š” ๊ณต๋ฐฑ
        'Return a string of correct length
        Dim i As Long
        Dim chars() As Char
        If strData Is Nothing Then
            strData = ""
        End If
        If strData.Length > intLength Then
            'Truncate string
            FillString = strData.Substring(0, intLength)
        ElseIf right Then
            ' right=True left-aligns the text; the default right-aligns it.
            FillString = strData.PadRight(intLength)
        Else
            FillString = strData.PadLeft(intLength)
        End If
        ' Control characters below code 32 become spaces after padding, so the width stays fixed.
        chars = FillString.ToCharArray
        For i = 0 To FillString.Length - 1
            If Asc(chars(i)) < 32 Then
                chars(i) = " "
            End If
        Next
        FillString = New String(chars)
    End Function
    Public Function GetTimeString(ByVal intTime As Long) As String 'intTime์„ ๊ธฐ์ค€์œผ๋กœ "D ์ผ "+ ":"๊ตฌ๋ถ„ 'hh:mm'๋ฌธ์ž์—ด ๋ฐ˜ํ™˜
        'returns time in min into 'days hh:mm' format.
        Dim intDay As Integer
        Dim intMin As Long
        Dim intHour As Integer
        Dim intMin2 As Integer
        ' E.g. 1530 minutes gives day index 1 and 90 minutes, i.e. "D2 01:30".
        intDay = Int(intTime / 1440)
        intMin = intTime - (intDay * 1440)
        intHour = Int(intMin / 60)
        intMin2 = intMin - (intHour * 60)
        ' Days are shown 1-based.
        intDay = intDay + 1
        GetTimeString = "D" & intDay.ToString & " " & Format(intHour, "00") & ":" & Format(intMin2, "00")
    End Function
    Public Function ReplaceBlank(ByVal strData As String, Optional ByVal strChar As String = "0") As String '์ฒซ ๋ฌธ์ž ์ œ์™ธ ๋ชจ๋“  ๊ณต๋ฐฑ์„ strChar๋กœ ๋ณ€ํ™˜ ํ•จ์ˆ˜
        'this funciton replaces blanks (spaces) with zeros
        If strChar.Length < 1 Then
            ReplaceBlank = " "
        ElseIf strChar.Length > 1 Then
            ReplaceBlank = strChar.Substring(0, 1)
        Else
            ReplaceBlank = strChar
        End If
        ' Only the first character of strChar is used. An empty strChar leaves the spaces as they
        ' are.
        ReplaceBlank = strData.Replace(" ", ReplaceBlank)
    End Function
    ''' <summary>
    ''' Only backslash separators are recognised. The result has no trailing backslash.
    ''' </summary>
    Public Function GetPath(ByVal strFile As String) As String 'strFile์˜ ๊ฒฝ๋กœ ๋ฐ˜ํ™˜
        '์ฐพ์•„์„œ return
        Dim intPos As Long
        intPos = strFile.LastIndexOf("\")
        If intPos >= 0 Then
            GetPath = strFile.Substring(0, intPos)
        Else
            GetPath = ""
        End If
    End Function
    ''' <summary>
    ''' Any other name is returned unchanged, in its original case.
    ''' </summary>
    Public Function ConvertStorm(ByVal strStorm As String) As String '์ž…๋ ฅ๋ฐ›์€ ๋ฌธ์ž์—ด๋‹ค์‹œ ์ €์žฅ :: characters ์ฐธ๊ณ 
        'Convert storm name into alt id
        Select Case strStorm.ToUpper
            Case "J99"
                ConvertStorm = "A97"
            Case "K99"
                ConvertStorm = "B98"
            Case "L99"
                ConvertStorm = "C99"
            Case Else
                ConvertStorm = strStorm
        End Select
    End Function

    Public Function GetFileTitle(ByVal strFile As String) As String 'strFile์˜ ํŒŒ์ผ๋ช… ๋ฐ˜ํ™˜, ํ™•์žฅ์ž ์ œ์™ธ
        'find the file name of a path
        '๊ฒฝ๋กœ์—์„œ ํŒŒ์ผ์ด๋ฆ„ ์ฐพ์•„์„œ return
        Dim intPos As Long
        intPos = strFile.LastIndexOf("\")
        If intPos >= 0 Then
            GetFileTitle = strFile.Substring(intPos + 1)
        Else
            GetFileTitle = strFile
        End If
        GetFileTitle = RemoveExt(GetFileTitle)
    End Function
    Public Function GetFileName(ByVal strFile As String) As String 'strFile์˜ ์ด๋ฆ„ return
        Dim intPos As Long
        intPos = strFile.LastIndexOf("\")
        If intPos >= 0 Then
            GetFileName = strFile.Substring(intPos + 1)
        Else
            GetFileName = strFile
        End If
    End Function
    ''' <summary>
    ''' Returns everything after the last dot, of any length.
    ''' </summary>
    Public Function GetExt(ByVal strFile As String) As String '๋ฌธ์ž์—ด์ด "."๋งˆ์ง€๋ง‰์ค„์ด๋ฉด "", ์นด๋“œํ˜•์‹์ด๋ฉด "FLD", "CRV"๋ฌธ์ž์—ด intIndex ๋ฐ˜ํ™˜
        'Return the 3-character file extension
        Dim intPos As Long
        If strFile.Length = 0 Then
            GetExt = strFile
            Exit Function
        End If
        intPos = strFile.LastIndexOf(".")
        If intPos >= 0 Then
            GetExt = strFile.Substring(intPos + 1)
        Else
            GetExt = ""
        End If
    End Function
End Class
