' Holds routed reservoir results per time step and extracts single series from them as
' hydrographs. TurnBit records which result sets exist, and ToString reports them as a hydrograph
' count. V holds U scaled by a factor only after CreateAdjustedCurve has run.
Option Explicit On
Public Class CReservoirResultsCurve
    Inherits CCurve
    Public blnReservoir As Boolean
    Public blnFattening As Boolean
    Public blnAdjust As Boolean
    Public Sub New()
        'set default variable names
        strPointType = "integer"
        strXParam = "TIME"
        strYParam = "OUTFLOW"
        strZParam = "ELEVATION"
        strUParam = "PRE-ADJ"
        strVParam = "PRE-FAT"
        strWParam = "INFLOW"
    End Sub
    Public Sub TurnBit(ByVal strParam As String)
        Select Case strParam
            Case "RESERVOIR"
                blnReservoir = True
            Case "FATTENED"
                blnFattening = True
            Case "ADJUST"
                blnAdjust = True
        End Select
    End Sub
    Public Overrides Function ToString() As String
        'Return curve name and values
        Dim s As String
        If blnReservoir And blnFattening Then
            s = "5 Hydrographs"
        ElseIf blnReservoir Then
            s = "4 Hydrographs"
        ElseIf blnFattening Then
            s = "3 Hydrographs"
        ElseIf blnAdjust Then
            s = "1 Hydrograph"
        Else
            s = "0 Hydrographs"
        End If
        Return strName & vbTab & "Reservoir" & vbTab & s
    End Function
    Public Sub CreateAdjustedCurve(dblAdjust As Double)
        Dim i As Integer
        For i = 0 To arrPoints.Count - 1
            ' Every point must be a CIntPoint, or CType throws InvalidCastException.
            With CType(arrPoints(i), CIntPoint)
                .dblV = .dblU * dblAdjust
            End With
        Next

    End Sub
    Public Function CreateHydrograph(ByVal strParam As String) As CHydrograph
        Dim pH As New CHydrograph
        Dim pP As CIntPoint
        Dim i As Long
        Dim intTime As Long
        Dim dblY As Double
        For i = 0 To arrPoints.Count - 1
            pP = arrPoints(i)
            intTime = pP.intX
            ' strParam is upper-cased to match the parameter names. A name that matches no case
            ' reuses the previous point's value, or 0 for the first point.
            Select Case strParam.ToUpper
                Case strYParam
                    dblY = pP.dblY
                Case strZParam
                    dblY = pP.dblZ
                Case strVParam, "POST-ADJ"
                    dblY = pP.dblV
                Case strUParam
                    dblY = pP.dblU
                Case strWParam, "POST-FAT"
                    dblY = pP.dblW
            End Select
            pH.AddIntPoint(intTime, dblY, 0, 0)
        Next
        ' The name keeps the caller's casing, so curve R1 asked for outflow is named R1_outflow.
        pH.strName = strName & "_" & strParam
        pH.FindPeak()
        pH.CalculateVolume()
        Return pH
    End Function

End Class
