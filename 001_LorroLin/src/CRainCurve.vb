' Holds one rain curve of time against rain values and turns it into intensities and fixed-width
' text cards. SetRainName and SetAltName fill zone, storm number and alternate id at creation.
' SetUseMass later links the curve to a model id when both alternate id and storm match.
' CreateCard and GetMassId map intUseCurve to the same mass ids.
Option Explicit On
Public Class CRainCurve
    Inherits CCurve
    Public dblRain As Double
    Public strZone As String
    Public intStorm As Integer
    Public strAltId As String
    Public strModelId As String
    Public Sub New()
        strPointType = "double"
        strXParam = "TIME"
        strYParam = "RAIN"
        strType = "RAIN"
        strModelId = ""
    End Sub
    Public Sub SetRainName(ByVal strInZone As String, ByVal strStorm As String) 'Set rain values from name
        strName = strInZone & strStorm
        strZone = strInZone
        ' A storm name that is not numeric leaves intStorm unchanged, 0 for a new curve, so
        ' SetUseMass can then match it only with storm 0.
        If IsNumeric(strStorm) Then
            intStorm = strStorm
        End If
    End Sub
    Public Sub SetAltName(ByVal strAlt As String)
        ' An alternate name that is not exactly three characters long is ignored, and the earlier
        ' strAltId stays.
        If strAlt.Length = 3 Then 'MKS Card Zone
            strAltId = strAlt
        End If
    End Sub
    Public Function GetIntensity(ByVal dblRain As Double, ByVal intTime As Long, ByVal intTc As Short) As Double 'Get Intesity rate
        'Run procedure over Time Time-Tc and convert to CFS
        Dim intTime2 As Long
        Dim dblY As Double
        Dim dblY2 As Double
        ' The curve difference over the window intTime - intTc (floored at 0) to intTime is
        ' multiplied by the total rain, divided by intTc and scaled by 60. Example: Y(60)=0.5,
        ' Y(45)=0.4, rain 2, Tc 15 gives 0.1*2/15*60 = 0.8. The arithmetic is Double, so an intTc
        ' of 0 gives infinity or NaN rather than an exception.
        intTime2 = intTime - intTc
        If intTime2 < 0 Then '0์‹œ์ž‘? 
            intTime2 = 0
        End If
        dblY = GetYValueFromX(intTime)
        dblY2 = GetYValueFromX(intTime2)
        Return ((dblY - dblY2) * dblRain) / intTc * 60
    End Function
    Public Sub SetUseMass(ByVal strUseId As String, ByVal strMass As String, ByVal intStorm As Short)
        If strAltId = strMass And Me.intStorm = intStorm Then
            strModelId = strUseId
        End If
    End Sub
    Public Function GetMassId(Optional intUseCurve As Short = 0) As String 'CSRFC ์ฐธ๊ณ ๋งค๊ฐœ๋ณ€์ˆ˜ ๊ฐ€์ ธ์˜ค๊ธฐ
        If strCurveGroup = "LEGACY" Then
            GetMassId = strAltId
        Else
            Select Case intUseCurve
                Case 0 'ALT
                    GetMassId = strAltId
                Case 1
                    GetMassId = "A97"
                Case 2
                    GetMassId = "B98"
                Case 3
                    GetMassId = "C99"
                Case 4
                    GetMassId = "D96"
                Case Else 'ALT
                    GetMassId = strAltId
            End Select
        End If
    End Function
    Public Function CreateCard(Optional ByVal intUseCurve As Short = 0) As String 'GalreRix ์ž…๋ ฅ์— ์‚ฌ์šฉ๋˜๋Š” ํŒŒ์ผ ๋ชฉ๋ก ๋งŒ๋“œ๋Š” ๊บค๋ฆฌํ‚คetFileList
        'Create card as string
        Dim pU As New CUtils
        Dim intPoints As Integer
        Dim i As Long
        Dim pP As CCurvePoint
        Dim strLine As String
        Dim intGroup As Integer
        Dim cnt As Integer
        Dim intMaxPoint As Integer
        Dim strMass As String
        intPoints = arrPoints.Count
        ' Only the first 200 points are written. The group digit is 3 for exactly 40 points and 5
        ' otherwise, and strMass follows GetMassId's mapping without its LEGACY check.
        If intPoints > 200 Then 'calculate 200 point rain curve
            intPoints = 200
        End If
        If intPoints = 40 Then '3-h points
            intGroup = 3
        ElseIf intPoints = 200 And strZone = "T" Then 'T-Zone
            intGroup = 5
        ElseIf intPoints = 200 Then 'K-L-M Zone 200
            intGroup = 5
        Else
            intGroup = 5
        End If
        Select Case intUseCurve
            Case 0
                strMass = strAltId
            Case 1
                strMass = "A97"
            Case 2
                strMass = "B98"
            Case 3
                strMass = "C99"
            Case 4
                strMass = "D96"
            Case Else
                strMass = strAltId
        End Select
        CreateCard = "010" & strMass & intGroup & Format(intPoints, "000") & vbCrLf
        intMaxPoint = cnt * 7 + 7
        If intMaxPoint > intPoints Then
            intMaxPoint = intPoints
        End If
        '                                          '       ๋ฌธ์ž, ์ •์ˆ˜
        strLine = "011" & strMass & intGroup & Format(intPoints, "000") & Format(intMaxPoint, "000")
        For i = 0 To intPoints - 1
            pP = arrPoints(i)
            ' X is written as four digits and Y times 1000 as five, so X 15 and Y 0.25 become
            ' 001500250.
            strLine = strLine & Format(pP.dblX, "0000") & Format(pP.dblY * 1000, "00000")

            If (i + 1) Mod 7 = 0 Then 'break file into 7-element groups
                cnt = cnt + 1
                intMaxPoint = cnt * 7 + 7
                If intMaxPoint > intPoints Then
                    intMaxPoint = intPoints
                End If
                CreateCard = CreateCard & strLine & vbCrLf
                strLine = "011" & strMass & intGroup & Format(intPoints, "000") & Format(intMaxPoint, "000")
            End If
        Next
        CreateCard = CreateCard & strLine & vbCrLf
    End Function
    Public Overrides Function ToString() As String '๋ฌธ์žํ™”
        'Return curve name and values

        Select Case strZone
            Case "J"
                Return "J Zone"
            Case "J'"
                Return "J' Zone"
            Case "K"
                Return "K Zone"
            Case "L"
                Return "L Zone"
            Case "M"
                Return "M Zone"
            Case "T"
                Return "Thunderstorm"
            Case Else
                Return strZone & ": " & strName
        End Select

    End Function
End Class
