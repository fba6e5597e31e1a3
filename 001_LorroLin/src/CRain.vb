' Keeps a set of rain curves and routes incoming values to the active one. AddCurve must run
' first: it finds or creates the curve for a zone plus storm and sets strActive, which AddRainData
' and AddTotalRain then use to find their target. FindRainCurve instead matches the model id that
' CRainCurve.SetUseMass assigns.
Option Explicit On
Public Class CRain
    Inherits CCurveSet '๊ด€๋ฆฌ๊ฐ•์šฐ๋Ÿ‰์„ ์„ ๊ด€๋ฆฌํ•˜๋Š” ์—ญํ• 
    Public intVers As Long '๋ฒ„์ „
    Public Sub New() 'ํด๋ž˜์Šค๊ฐ€ ๋งŒ๋“ค์–ด์งˆ๋•Œ ์‹คํ–‰๋จ
    End Sub
    Public Sub AddRainData(ByVal strData As String) 'ํ˜„์žฌ ํ™œ์„ฑํ™”๋œ๊ณก์„ ์— ๊ฐ•์šฐ๋Ÿ‰๋ฐ์ดํ„ฐ ์ถ”๊ฐ€
        Dim pC As CRainCurve
        pC = FindCurve(strActive)
        If Not pC Is Nothing Then
            pC.AddData(strData)
        End If
    End Sub
    Public Sub AddTotalRain(ByVal dblRain As Double) 'ํ˜„ ํ™œ์„ฑํ™”๋œ ์†Œ๊ตฌ์—ญ๋ช…์˜ ๊ฐ•์šฐ๋Ÿ‰๊ฐ’ ์ž…๋ ฅ
        Dim pC As CRainCurve
        pC = FindCurve(strActive)
        If Not pC Is Nothing Then
            pC.dblRain = dblRain
        End If
    End Sub
    ''' <summary>
    ''' Searches by model id rather than by name, treating every item in arrCurves as a CRainCurve;
    ''' with no match it returns Nothing.
    ''' </summary>
    Public Function FindRainCurve(ByVal strCurve As String) As CCurve
        Dim i As Short
        Dim pC As CRainCurve = Nothing
        Dim blnFound As Boolean
        'strCurve์— ๋งค๊ฐœ๋ณ€์ˆ˜ ๋ณต์‚ฌ: ์†Œ๊ตฌ์—ญ
        For i = 0 To arrCurves.Count - 1
            pC = arrCurves(i)
            If pC.strModelId = strCurve Then
                blnFound = True
                Exit For
            End If
        Next
        If blnFound Then
            '์†Œ๊ตฌ์—ญ ์Œ
            FindRainCurve = pC
        Else
            FindRainCurve = Nothing
        End If
    End Function
    Public Sub AddCurve(ByVal strZone As String, ByVal strStorm As String, ByVal strAlt As String)
        'Create new curve
        'Set active
        '์†Œ๊ตฌ์—ญ์ด๋ฆ„๊ณผ ๊ฐ•์šฐ๋Ÿ‰๋ช…์„ ๋”ํ•ด๋‹น ์ด๋ฆ„์— ๋Œ€ํ•œ ๊ณก์„ ์„ ์ฐพ๋Š”๋‹ค.
        Dim pC As CRainCurve
        Dim strStorm2 As String
        ' The key is zone followed by storm, e.g. K and 24 give K24, the same string SetRainName
        ' stores as the curve name.
        strStorm2 = strZone & strStorm
        pC = FindCurve(strStorm2)
        If pC Is Nothing Then
            pC = New CRainCurve
            arrCurves.Add(pC)
            pC.SetRainName(strZone, strStorm)
            pC.SetAltName(strAlt)
        End If
        strActive = strStorm2
    End Sub
End Class
