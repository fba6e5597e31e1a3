Option Explicit On
Public Class CSoilCurve
    Inherits CCurve
    Public dblMaxValue As Double
    Public dblHold As Double
    Public Sub New() 'Init default values (soil loss curve)
        strPointType = "double"
        strXParam = "INTENSI"
        strYParam = "RUNOFF"
        strType = "SOIL"

    End Sub
    ''' <summary>
    ''' dblMaxValue defaults to 0, so positive values come back as 0 until it is set. CSoils sets it
    ''' to 0.95.
    ''' </summary>
    Public Overrides Function GetYValueFromX(dblX As Double) As Double 'Add soil limits
        'Limit return to DblMaxValue
        GetYValueFromX = MyBase.GetYValueFromX(dblX)
        If GetYValueFromX > dblMaxValue Then
            GetYValueFromX = dblMaxValue
        End If

    End Function
    Public Function CreateCard() As String 'GalreRix์— ๋“ค์–ด๊ฐˆ ์นด๋“œ ๋งŒ๋“œ๋Š” ํ•จ์ˆ˜ ๋ชฉ๋ก!!!์ˆ˜์ •
        'Create card as string
        Dim pU As New CUtils
        Dim intPoints As Integer
        Dim i As Long
        Dim pP As CCurvePoint
        Dim strLine As String
        Dim strLine2 As String = ""
        intPoints = arrPoints.Count
        ' At most 14 points are written, seven per line.
        If intPoints > 14 Then
            intPoints = 14
        End If
        '010{zo}{group}14  7 --> ๊ณต๋ฐฑ 2์นธ 7
        '010{zo}14 14  /  010{zo}14 14 --> 14 14 ์˜ ๊ฒฝ์šฐ 
        strLine = "009" & strName & "1 14  7"
        ' The last header field is the highest point number on that line: 7, then 14.
        For i = 0 To intPoints - 1
            pP = arrPoints(i)
            ' Y comes first as 4 digits, then X as 5, both times 1000. E.g. Y 0.25 and X 1.5 give
            ' "0250" "01500".
            strLine = strLine & Format(pP.dblY * 1000, "0000") & Format(pP.dblX * 1000, "00000")
            ' Switches to the second line after the seventh point.
            If i = 6 Then
                strLine2 = strLine & vbCrLf
                strLine = "009" & strName & "1 14 14"
            End If
        Next
        ' With 7 or fewer points strLine2 is empty and one line is written. With exactly 7, the
        ' second line holds only its prefix.
        CreateCard = strLine2 & strLine & vbCrLf
    End Function
End Class
