Option Explicit On
Public Class CSoils
    Inherits CCurveSet 'Soil curvesets contained now soil groups A, B, C, D
    Public intVers As Long 'Holds a version portmandeu
    Public Sub New() 'Initiate
    End Sub
    Public Sub AddSoilData(ByVal strData As String, ByVal strGroup As String) 'Add Pt Data
        'Add data points to this curve
        Dim pC As CSoilCurve
        ' The lookup uses both name and group. Data is dropped when no curve matches.
        pC = FindCurve(strActive, strGroup)
        If Not pC Is Nothing Then
            pC.AddData(strData)
        End If
    End Sub
    Public Sub AddCurve(ByVal strCurve As String, ByVal strGroup As String, ByVal dblHold As Double) '๊ณก์„  ์ถ”๊ฐ€
        'Add new soil curve (if necessary)
        Dim pC As CSoilCurve
        pC = FindCurve(strCurve, strGroup)
        If pC Is Nothing Then
            pC = New CSoilCurve
            arrCurves.Add(pC)
            pC.SetName(strCurve)
        End If
        strActive = strCurve
        ' The cap, group and hold are overwritten on every call, including for an existing curve.
        pC.dblMaxValue = 0.95
        pC.strCurveGroup = strGroup
        pC.dblHold = dblHold
    End Sub
End Class
