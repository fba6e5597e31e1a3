''' <summary>
''' Holds a flow-versus-time curve built on CCurve and derives its peak, rising-limb position and
''' runoff volume from the points in arrPoints. FindPeak and CalculateVolume store their results in
''' public fields that CreateOutput and CGraph read, so they need to run again after the points
''' change; Standardize calls both before copying. Standardize resamples the curve onto a fixed 0 to
''' 1500 grid, and CreateOutput writes either the raw points or that resampled copy as text.
''' SetLocId and SetParams supply header values for the card format, and CompareTo orders
''' hydrographs by location id, then by name.
''' </summary>
Public Class CHydrograph : Inherits CCurve : Implements IComparable
    Public arrDesc As ArrayList
    Public intPeakTime As Long
    Public dblPeakQ As Double
    Public intInVolume As Long
    Public intOutVolume As Long
    Public intArea As Long
    Public strAreaType As String
    Public intTc As Long
    Public strInfo As String
    Public intRisingLimb As Integer
    Public intLocId As Integer
    Public Enum OutputType
        GalreRix2Card = 1
        GalreRix3 = 2
        CSV = 3
    End Enum

    Public intJobNum As Long


    ''' <summary>
    ''' Marks the curve as integer-X points with TIME on X and FLOW on Y; the text fields start
    ''' empty rather than Nothing, which CreateOutput and ToString rely on when reading them.
    ''' </summary>
    Public Sub New()
        strPointType = "integer"
        strXParam = "TIME"
        strYParam = "FLOW"
        strType = "HYDROGRAPH"
        arrDesc = New ArrayList
        strBank = ""
        strName = ""
        strInfo = ""
    End Sub

    Public Sub SetLocId(intLoc As Integer, strBankId As String, intJob As Long)
        intJobNum = intJob
        intLocId = intLoc
        strBank = strBankId
    End Sub

    ''' <summary>
    ''' Scans every point for the largest flow; because the test is strictly greater, the first of
    ''' several equal peaks wins. intRisingLimb is the 1-based position of the peak, so a peak at
    ''' index 3 gives 4. If no flow exceeds 0, peak time and flow stay 0, and intRisingLimb keeps
    ''' its earlier value.
    ''' </summary>
    Public Sub FindPeak()
        Dim i As Long
        Dim pPoint As CIntPoint

        intPeakTime = 0
        dblPeakQ = 0
        For i = 0 To arrPoints.Count - 1
            pPoint = arrPoints.Item(i)
            If pPoint.dblY > dblPeakQ Then
                dblPeakQ = pPoint.dblY
                intPeakTime = pPoint.intX
                intRisingLimb = i + 1
            End If
        Next
    End Sub

    Public Sub SetParams(intInArea As Long, dblRain As Double)
        intArea = intInArea
        ' Input volume is area × 43,560 × rain / 12, rounded into a Long; for example, 10 and 1.2
        ' give 43,560.
        intInVolume = intInArea * 43560 * dblRain / 12.0#
    End Sub

    ''' <summary>
    ''' Integrates flow over time with the trapezoid rule between consecutive points, taken in list
    ''' order.
    ''' </summary>
    Public Sub CalculateVolume()
        Dim i As Long, pPoint As CIntPoint
        Dim dblY1 As Double, dblY2 As Double
        Dim intVol As Long
        Dim intX1 As Long
        Dim intX2 As Long

        intOutVolume = 0
        ' With fewer than two points the volume stays 0.
        If arrPoints.Count > 1 Then
            pPoint = arrPoints(0)
            dblY1 = pPoint.dblY
            intX1 = pPoint.intX
            For i = 1 To arrPoints.Count - 1
                pPoint = arrPoints.Item(i)
                dblY2 = pPoint.dblY
                intX2 = pPoint.intX
                ' Average flow times the time step, times 60 to turn minute steps into seconds;
                ' flows 10 and 20 five minutes apart give 15 × 5 × 60 = 4,500. Each step is
                ' rounded to a Long before it is added.
                intVol = (dblY2 + dblY1) / 2.0# * (intX2 - intX1) * 60.0#
                intOutVolume += intVol
                dblY1 = dblY2
                intX1 = intX2
            Next
        End If
    End Sub

    ''' <summary>
    ''' Description lines are appended to any already present, and points are appended only when
    ''' blnPoints is True; intTc, strAreaType and intRisingLimb are not copied.
    ''' </summary>
    Public Sub CopyHydrograph(pHydro As CHydrograph, Optional blnPoints As Boolean = True)
        If pHydro IsNot Nothing Then
            With pHydro
                strName = .strName
                strBank = .strBank
                strType = .strType
                strXParam = .strXParam
                strYParam = .strYParam
                strZParam = .strZParam
                strWParam = .strWParam
                strInfo = .strInfo
                strPointType = .strPointType
                intArea = .intArea
                intInVolume = .intInVolume
                intOutVolume = .intOutVolume
                dblPeakQ = .dblPeakQ
                intPeakTime = .intPeakTime
                intJobNum = .intJobNum
                intLocId = .intLocId
                Dim i As Long
                Dim strDesc As String
                Dim pI1 As CIntPoint
                For i = 0 To .arrDesc.Count - 1
                    strDesc = .arrDesc(i)
                    arrDesc.Add(strDesc)
                Next
                If blnPoints Then
                    For i = 0 To .arrPoints.Count - 1
                        pI1 = .arrPoints.Item(i)
                        arrPoints.Add(pI1)

                    Next
                End If
            End With
        End If
    End Sub

    Public Sub AddDesc(aDesc As ArrayList)
        Dim i As Long
        Dim strDesc As String
        If aDesc IsNot Nothing Then
            For i = 0 To aDesc.Count - 1
                strDesc = aDesc.Item(i)
                arrDesc.Add(strDesc)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Negative values from the base curve are returned as 0.
    ''' </summary>
    Public Overrides Function GetYValueFromX(dblX As Double) As Double
        Dim dblY As Double
        dblY = MyBase.GetYValueFromX(dblX)
        If dblY < 0 Then dblY = 0
        GetYValueFromX = dblY
    End Function

    Public Sub ShiftHydrograph(intTime As Long)
        Dim i As Long
        Dim pPoint As CIntPoint
        ' Only positive shifts move the points; a time of 0 or less leaves them unchanged, and
        ' each point's time is changed in place.
        If intTime > 0 Then
            For i = 0 To (arrPoints.Count - 1)
                pPoint = arrPoints(i)
                pPoint.intX += intTime
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refreshes this curve's peak and volume first so that the header copied into the new
    ''' hydrograph is current; this curve's points are not altered.
    ''' </summary>
    Public Function Standardize() As CHydrograph
        Dim pHydro As New CHydrograph
        Dim x As Long, y As Double
        Dim z As Double

        FindPeak()
        CalculateVolume()

        ' Points are left out here because the curve is rebuilt below from resampled values.
        pHydro.CopyHydrograph(Me, False)

        x = 0
        ' The time step is 100 up to 1000, then 50, then 10, then 1 from 1130 up to 1300, then 10,
        ' 20 and 40. This gives 200 points from 0 to 1500, densest between 1130 and 1299.
        Do While x <= 1500
            y = GetYValueFromX(x)
            ' Flow is rounded to a whole number (CInt rounds halves to even) but is kept as a
            ' Double.
            y = CInt(y)
            z = GetZValueFromX(x)
            pHydro.AddIntPoint(x, y, z, 0)
            If x < 1000 Then
                x = x + 100
            ElseIf x < 1100 Then
                x = x + 50
            ElseIf x < 1130 Then
                x = x + 10
            ElseIf x < 1300 Then
                x = x + 1
            ElseIf x < 1400 Then
                x = x + 10
            ElseIf x < 1460 Then
                x = x + 20
            Else
                x = x + 40
            End If
        Loop
        ' Peak and volume are recomputed from the resampled points, so they can differ from the
        ' source curve's values.
        pHydro.FindPeak()
        pHydro.CalculateVolume()

        Standardize = pHydro
    End Function

    ''' <summary>
    ''' Builds text in one of three formats; a type outside the enum gives an empty string.
    ''' </summary>
    Public Function CreateOutput(eType As OutputType) As String
        Dim strOut As String
        Dim strLine As String
        Dim strLine1 As String, strLine2 As String
        Dim strCrLf As String
        Dim pU As New CUtils, i As Long
        Dim pPoint As CIntPoint
        Dim pHydro As CHydrograph
        Dim intCol As Integer

        strCrLf = vbCrLf
        strOut = ""
        Select Case eType
            Case OutputType.GalreRix3
                strOut = "IMPORTHYDRO GalreRix3 " & strName & strCrLf
                If strInfo.Length > 0 Then
                    strOut = strOut & "DESC " & strInfo & strCrLf
                End If
                ' Writes rows of up to 10 values as a TIME line and a FLOW line; each pair of
                ' lines is labelled with the 1-based index of its first point.
                strLine1 = "TIME   1"
                strLine2 = "FLOW   1"
                intCol = 0
                For i = 0 To arrPoints.Count - 1
                    If intCol >= 10 Then
                        strOut = strOut & strLine1 & strCrLf
                        strOut = strOut & strLine2 & strCrLf
                        ' From point 1000 on, the index is written without FillString; lower
                        ' indexes go through FillString with width 3.
                        If i > 999 Then
                            strLine1 = "TIME " & i + 1
                            strLine2 = "FLOW " & i + 1
                        Else
                            strLine1 = "TIME " & pU.FillString(i + 1, 3)
                            strLine2 = "FLOW " & pU.FillString(i + 1, 3)
                        End If
                        intCol = 0
                    End If
                    pPoint = arrPoints.Item(i)
                    strLine1 = strLine1 & " " & pU.FillString(pPoint.intX.ToString, 6)
                    ' Larger flows get fewer decimals so each value fits a width of 6: none above
                    ' 999.9, one above 99.99, and two otherwise.
                    If pPoint.dblY > 999.9 Then
                        strLine2 = strLine2 & " " & pU.FillString(Format(pPoint.dblY, "0"), 6)
                    ElseIf pPoint.dblY > 99.99 Then
                        strLine2 = strLine2 & " " & pU.FillString(Format(pPoint.dblY, "0.0"), 6)
                    Else
                        strLine2 = strLine2 & " " & pU.FillString(Format(pPoint.dblY, "0.00"), 6)
                    End If
                    intCol = intCol + 1
                Next
                strOut = strOut & strLine1 & strCrLf
                strOut = strOut & strLine2 & strCrLf
            Case OutputType.GalreRix2Card
                ' The card format writes the standardized copy, so the point count is 200 and
                ' peak, peak time and rising limb come from the resampled curve.
                pHydro = Standardize()
                strLine = "007" & pU.FillString(pHydro.intJobNum.ToString, 6) & pU.FillString(pHydro.intLocId, 5) & strBank
                strLine = strLine & pU.FillString(pHydro.intArea.ToString, 8) & pU.FillString(pHydro.intRisingLimb.ToString, 3)
                strLine = strLine & pU.FillString(pHydro.intPeakTime.ToString, 4) & pU.FillString(CLng(pHydro.dblPeakQ).ToString, 8)
                strLine = strLine & pU.FillString(pHydro.arrPoints.Count.ToString, 3) & "  4" & strCrLf
                strOut = strLine
                strLine1 = "008  5"
                intCol = 0
                For i = 0 To pHydro.arrPoints.Count - 1
                    ' Each 008 card holds 5 time/flow pairs; the first card is labelled 5 and each
                    ' later card i + 5, the 1-based index of its last pair, so i = 5 gives 10.
                    If intCol > 4 Then
                        strOut = strOut & strLine1 & strCrLf
                        If (i + 4) > pHydro.arrPoints.Count Then
                            intCol = pHydro.arrPoints.Count
                        Else
                            intCol = i + 4
                        End If
                        strLine1 = "008" & pU.FillString(intCol + 1, 3)
                        intCol = 0
                    End If
                    pPoint = pHydro.arrPoints.Item(i)
                    strLine1 = strLine1 & pU.FillString(pPoint.intX, 5)
                    strLine1 = strLine1 & pU.FillString(CLng(pPoint.dblY), 8)
                    intCol = intCol + 1
                Next
                strOut = strOut & strLine1 & strCrLf
            ' CSV output uses this object's stored peak and volume fields, so FindPeak and
            ' CalculateVolume need to have run since the points last changed.
            Case OutputType.CSV
                strOut = "Name," & strName & strCrLf
                strOut = strOut & "Peak(cfs)," & Format(dblPeakQ, "0.00") & strCrLf
                strOut = strOut & "Time of Peak(min)," & intPeakTime & strCrLf
                strOut = strOut & "Volume(cf)," & Format(intOutVolume, "0") & strCrLf
                strOut = strOut & "Volume(af)," & Format(intOutVolume / 43560.0#, "0.00") & strCrLf
                strOut = strOut & "Time(min),Flow(cfs)" & strCrLf
                For i = 0 To arrPoints.Count - 1
                    pPoint = arrPoints.Item(i)
                    strOut = strOut & pPoint.intX.ToString & "," & Format(pPoint.dblY, "0.00") & strCrLf
                Next
        End Select

        CreateOutput = strOut
    End Function

    Public Overrides Function ToString() As String
        ToString = strName & vbTab & arrPoints.Count & " Points" & vbTab & strInfo
    End Function

    ''' <summary>
    ''' Orders by intLocId through their difference, then by name with String.CompareTo; this
    ''' hydrograph sorts after any object that is not a CHydrograph, including Nothing.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        Dim intReturn As Integer
        Dim pH As CHydrograph
        intReturn = 1
        If TypeOf obj Is CHydrograph Then
            pH = CType(obj, CHydrograph)
            intReturn = intLocId - pH.intLocId
            If intReturn = 0 Then intReturn = strName.CompareTo(pH.strName)
        End If
        CompareTo = intReturn
    End Function

End Class
