''' <summary>
''' Draws a hydrograph chart onto a caller-supplied Graphics surface: a framed plot area with axis
''' ticks and labels, up to two flow curves in red and blue, and a legend block under the plot for
''' each curve. SetHydro must run first, because it fixes the plot rectangle and sets the type to
''' "Hydro", and both AddCurve and DrawGraph check that type. In that mode, AddCurve on slot 1 also
''' fills slot 2 with the standardized copy of the same curve. DrawHydro sets the axis ranges in
''' shared fields, and DrawBase and GetPoint then read those fields, so the ranges must be set
''' before either is used.
''' </summary>
Public Class CGraph
    Private strType As String
    Private blnY2 As Boolean
    Private intXStart As Long
    Private intYStart As Long
    Private intXLength As Long
    Private intYLength As Long
    Private intXMin As Long
    Private intXMax As Long
    Private intYMin As Long
    Private intYMax As Long
    Private intY2Min As Long
    Private intY2Max As Long
    Private pCurve1 As CCurve
    Private pCurve2 As CCurve
    Private intXText As Long
    Private intYText As Long
    Private blnDraw2 As Boolean
    Private strName1 As String

    ''' <summary>
    ''' intX2 and intY2 are the plot width and height, not a far corner, so the frame spans intX1 to
    ''' intX1 + intX2 and intY1 to intY1 + intY2; both curves are shown by default.
    ''' </summary>
    Public Sub SetHydro(intX1 As Long, intY1 As Long, intX2 As Long, intY2 As Long)
        intXStart = intX1
        intYStart = intY1
        intXLength = intX2
        intYLength = intY2
        ' Legend text starts 7 px left of the plot and 14 px below its bottom edge; for example, a
        ' plot at (60, 20) with height 300 puts it at (53, 334).
        intXText = intXStart - 7
        intYText = intYStart + intYLength + 14
        strType = "Hydro"
        blnY2 = False
        blnDraw2 = True
        strName1 = "Imported Hydrograph"
    End Sub

    Public Sub SetNumberOfGraphs(intCount As Integer)
        ' Any count other than 1, including 0, turns the second curve and its legend back on.
        If intCount = 1 Then
            blnDraw2 = False
        Else
            blnDraw2 = True
        End If
    End Sub

    Public Sub SetName(strName As String)
        strName1 = strName
    End Sub

    ''' <summary>
    ''' Slot numbers other than 1 or 2 are ignored; in Hydro mode the slot 1 curve is converted to
    ''' CHydrograph for standardizing, so it must be a hydrograph.
    ''' </summary>
    Public Sub AddCurve(intNum As Int16, pCurve As CCurve)
        Dim pHydro As CHydrograph
        Select Case intNum
            Case 1
                pCurve1 = pCurve
                ' Slot 2 is overwritten here, so a curve given to slot 2 before slot 1 is lost;
                ' call AddCurve(2, ...) afterwards to replace the standardized copy.
                If strType = "Hydro" Then
                    pHydro = pCurve
                    pCurve2 = pHydro.Standardize
                End If

            Case 2
                pCurve2 = pCurve
        End Select
    End Sub


    ''' <summary>
    ''' Clears the whole surface to white, then draws the frame, two ticks per axis and the min/max
    ''' labels from the current range fields; the Long values become text by implicit conversion.
    ''' </summary>
    Private Sub DrawBase(pGraph As Drawing.Graphics)
        Dim blackPen As Drawing.Pen = New Drawing.Pen(Drawing.Color.Black, 2)
        Dim newPen As Drawing.Pen = New Drawing.Pen(Drawing.Color.Black, 1)
        Dim labelFont As Drawing.Font = New Drawing.Font("Arial", 9)
        Dim textBrush As Drawing.SolidBrush = New Drawing.SolidBrush(Drawing.Color.Black)
        Dim strXMin As String
        Dim strXMax As String
        Dim strYMin As String
        Dim strYMax As String
        Dim intTX As Long

        strXMin = intXMin
        strXMax = intXMax
        strYMin = intYMin
        strYMax = intYMax
        pGraph.Clear(Drawing.Color.White)
        pGraph.DrawRectangle(blackPen, intXStart, intYStart, intXLength, intYLength)

        '   Draw Lower X-Axis Tick marks
        pGraph.DrawLine(newPen, intXStart, intYStart + intYLength, intXStart, intYStart + intYLength + 5)
        pGraph.DrawLine(newPen, intXStart + intXLength, intYStart + intYLength, intXStart + intXLength, intYStart + intYLength + 5)

        '   Draw Lower X-Axis labels
        pGraph.DrawString(strXMin, labelFont, textBrush, intXStart - 6, intYStart + intYLength)
        pGraph.DrawString(strXMax, labelFont, textBrush, intXStart + intXLength - 30, intYStart + intYLength)

        ' Draw Left Y-Axis Tick marks
        pGraph.DrawLine(newPen, intXStart - 5, intYStart, intXStart, intYStart)
        pGraph.DrawLine(newPen, intXStart - 5, intYStart + intYLength, intXStart, intYStart + intYLength)

        'Draw Left Y Axis labels
        pGraph.DrawString(strYMin, labelFont, textBrush, intXStart - 15, intYStart + intYLength - 5)

        'Draw Left Y-Axis upper label
        intTX = intXStart - strYMax.Length * 10 - 5
        ' The upper Y label is moved left about 10 px per character plus 5, then clamped to x = 1
        ' so it stays on the surface; for example, intXStart 50 and "1000" give 50 - 40 - 5 = 5.
        If intTX < 1 Then intTX = 1
        pGraph.DrawString(strYMax, labelFont, textBrush, intTX, intYStart - 5)
        blackPen.Dispose()
        newPen.Dispose()
        labelFont.Dispose()
        textBrush.Dispose()

    End Sub

    ''' <summary>
    ''' Scales the Y axis from the first curve present (slot 1, else slot 2), draws both curves and
    ''' their legends, and disposes its pens, font and brush through the Cleanup label.
    ''' </summary>
    Private Sub DrawHydro(pGraph As Drawing.Graphics)
        Dim redPen As Drawing.Pen = New Drawing.Pen(Drawing.Color.Red, 2)
        Dim bluePen As Drawing.Pen = New Drawing.Pen(Drawing.Color.Blue, 2)
        Dim labelFont As Drawing.Font = New Drawing.Font("Arial", 9)
        Dim textBrush As Drawing.SolidBrush = New Drawing.SolidBrush(Drawing.Color.Black)
        Dim pPoint1 As Drawing.Point
        Dim pPoint2 As Drawing.Point
        Dim pInt1 As CIntPoint
        Dim pHydro As CHydrograph
        Dim strText As String
        Dim intX As Long
        Dim i As Long
        Dim dblMax As Double
        Dim intMax As Long

        If pCurve1 IsNot Nothing Then
            pHydro = pCurve1
        Else
            ' With no curve at all, nothing is drawn, not even the white background.
            If pCurve2 Is Nothing Then GoTo Cleanup
            pHydro = pCurve2
        End If

        intXMin = 0
        ' The X range is fixed at 0 to 1500, the same span that CHydrograph.Standardize samples.
        intXMax = 1500
        intYMin = 0

        ' The Y top is the peak rounded up to the next step of its decade, even when the peak
        ' already lies on a step: 237 gives 300, 50 gives 60, 100 gives 200, and 12500 gives
        ' 20000; anything below 40 is raised to 40.
        dblMax = pHydro.dblPeakQ
        If dblMax < 100 Then
            intMax = CLng((Int(dblMax / 10) + 1) * 10)
        ElseIf dblMax < 1000 Then
            intMax = CLng((Int(dblMax / 100) + 1) * 100)
        ElseIf dblMax < 10000 Then
            intMax = CLng((Int(dblMax / 1000) + 1) * 1000)
        Else
            intMax = CLng((Int(dblMax / 10000) + 1) * 10000)
        End If
        If intMax < 40 Then intMax = 40
        intYMax = intMax
        DrawBase(pGraph)

        'Plot Hydro
        pPoint1.X = -1
        pPoint2.X = -1
        If pCurve1 IsNot Nothing Then
            pHydro = pCurve1
            For i = 0 To pHydro.arrPoints.Count - 1
                pInt1 = pHydro.arrPoints.Item(i)
                pPoint2 = GetPoint(pInt1.intX, pInt1.dblY)
                ' An X of -1 on the previous point marks the start of a curve, so the first point
                ' only seeds pPoint1; any point that maps to X of 0 or less breaks the line, and
                ' zero-length segments are skipped.
                If pPoint2.X > 0 And pPoint1.X > 0 Then
                    If pPoint2.X <> pPoint1.X Or pPoint2.Y <> pPoint1.Y Then
                        pGraph.DrawLine(redPen, pPoint1, pPoint2)
                    End If
                End If
                pPoint1 = pPoint2
            Next
        End If

        ' The blue curve is drawn over the red one unless SetNumberOfGraphs was called with 1.
        If blnDraw2 Then
            pPoint1.X = -1
            pPoint2.X = -1
            If pCurve2 IsNot Nothing Then
                pHydro = pCurve2
                For i = 0 To pHydro.arrPoints.Count - 1
                    pInt1 = pHydro.arrPoints.Item(i)
                    pPoint2 = GetPoint(pInt1.intX, pInt1.dblY)
                    If pPoint2.X > 0 And pPoint1.X > 0 Then
                        If pPoint2.X <> pPoint1.X Or pPoint2.Y <> pPoint1.Y Then
                            pGraph.DrawLine(bluePen, pPoint1, pPoint2)
                        End If
                    End If
                    pPoint1 = pPoint2
                Next
            End If
        End If

        If pCurve1 IsNot Nothing Then
            pHydro = pCurve1

            ' Draw Legend
            intX = intXText
            ' Each legend entry has a short line sample in the curve's colour, then its name, then
            ' four values in a column 105 px to the right, on rows 14 px apart.
            pGraph.DrawLine(redPen, intX - 7, intYText + 5, intX + 7, intYText + 5)
            pGraph.DrawString(strName1, labelFont, textBrush, intX + 12, intYText)
            pGraph.DrawString("Peak Flow(cfs):", labelFont, textBrush, intX, intYText + 14)
            strText = Format(pHydro.dblPeakQ, "0.00")
            pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 14)
            pGraph.DrawString("Peak Time(min):", labelFont, textBrush, intX, intYText + 28)
            strText = pHydro.intPeakTime
            pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 28)
            pGraph.DrawString("Hydro Volume(cf):", labelFont, textBrush, intX, intYText + 42)
            strText = Format(pHydro.intOutVolume, "#,###,###,##0")
            pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 42)
            pGraph.DrawString("Hydro Volume(af):", labelFont, textBrush, intX, intYText + 56)
            ' Acre-feet are cubic feet divided by 43,560; for example, 87,120 cf shows as 2.00.
            strText = Format(pHydro.intOutVolume / 43560.0#, "0.00")
            pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 56)
        End If

        If blnDraw2 Then
            If pCurve2 IsNot Nothing Then
                pHydro = pCurve2

                ' Draw Legend
                intX = intXText
                ' The second legend sits 225 px to the right of the first, on the same rows.
                intX = intX + 225
                pGraph.DrawLine(bluePen, intX - 7, intYText + 5, intX + 7, intYText + 5)
                pGraph.DrawString("Hydrograph Used By GalreRix 2.6", labelFont, textBrush, intX + 12, intYText)
                pGraph.DrawString("Peak Flow(cfs):", labelFont, textBrush, intX, intYText + 14)
                strText = Format(pHydro.dblPeakQ, "0.00")
                pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 14)
                pGraph.DrawString("Peak Time(min):", labelFont, textBrush, intX, intYText + 28)
                strText = pHydro.intPeakTime
                pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 28)
                pGraph.DrawString("Hydro Volume(cf):", labelFont, textBrush, intX, intYText + 42)
                strText = Format(pHydro.intOutVolume, "#,###,###,##0")
                pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 42)
                pGraph.DrawString("Hydro Volume(af):", labelFont, textBrush, intX, intYText + 56)
                strText = Format(pHydro.intOutVolume / 43560.0#, "0.00")
                pGraph.DrawString(strText, labelFont, textBrush, intX + 105, intYText + 56)
            End If
        End If
Cleanup:
        redPen.Dispose()
        bluePen.Dispose()
        labelFont.Dispose()
        textBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Only the "Hydro" type draws anything, so before SetHydro this call does nothing.
    ''' </summary>
    Public Sub DrawGraph(pGraph As Drawing.Graphics)
        Select Case strType
            Case "Hydro"
                DrawHydro(pGraph)
        End Select
    End Sub

    ''' <summary>
    ''' Maps a data pair linearly into the plot rectangle using the current axis ranges; for
    ''' example, a width of 600 over 0 to 1500 gives 0.4 px per unit, so x = 750 lands 300 px right
    ''' of intXStart. Fractions are rounded when assigned to the integer Point fields.
    ''' </summary>
    Private Function GetPoint(dblX As Double, dblY As Double) As Drawing.Point
        Dim pPoint As Drawing.Point
        Dim dblScale As Double
        Dim dblX1 As Double

        dblScale = intXLength / (intXMax - intXMin)
        dblX1 = dblScale * (dblX - intXMin) + intXStart
        pPoint.X = dblX1
        ' Y is flipped because screen Y grows downward, so intYMin lands on the bottom edge and
        ' intYMax on the top edge.
        dblScale = intYLength / (intYMax - intYMin)
        dblX1 = intYStart + intYLength - dblScale * (dblY - intYMin)
        pPoint.Y = dblX1
        Return pPoint
    End Function

End Class
