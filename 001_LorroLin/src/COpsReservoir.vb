''' <summary>
''' Holds one reservoir operation for a hydrograph: a stage-storage-discharge curve plus adjustment,
''' fattening and spillway settings, all kept in public fields that the caller fills before use.
''' RoutReservoir steps an incoming hydrograph through the curve, recording outflow, stage and
''' inflow at each step and collecting spill periods in arrSpill. CreateCard, CreateHeader and
''' CreateSSDOutput turn the settings into fixed-column card and table text. ToString, GetDetail and
''' CreateOutput describe the settings, and CreateOutput also reports the figures held in pResults,
''' which must be set first or it prints only an error line. Validate records curve problems in
''' pErrors rather than through its return value.
''' </summary>
Public Class COpsReservoir
    Inherits COperationBase

    ''' <summary>
    ''' Routing, Validate, the card writers and CreateOutput all read this curve; its points carry
    ''' stage in dblY, discharge in dblZ and storage in dblV, as CreateSSDOutput prints them.
    ''' </summary>
    Public pRes As New CReservoirCurve 'Stage Storage Discharge curve for the reservoir

    Public strDesc As String  'Card 110 Info
    Public dblSpillway As Double
    Public dblFreeboard As Double
    ''' <summary>
    ''' RoutReservoir only ever raises this, to the highest stage it routes, so it keeps the maximum
    ''' over every routing done on this object.
    ''' </summary>
    Public dblMaxHeight As Double
    ''' <summary>
    ''' A value of 1 or 0 means no adjustment in every writer here; the constructor starts it at 1.
    ''' </summary>
    Public dblAdjust As Double
    ''' <summary>
    ''' 1 fattens with the SCS curve number and rain, from which CalculateRunoff derives dblRunoff;
    ''' 2 uses dblRunoff as given; other values mean no fattening.
    ''' </summary>
    Public intFatten As Byte
    Public dblRain As Double
    Public intScs As Integer
    Public dblRunoff As Double
    ''' <summary>
    ''' A negative value, such as the constructor's -1, leaves the acres field of card 111 blank.
    ''' </summary>
    Public intAcres As Long
    ''' <summary>
    ''' Holds one CSpillInfo per completed spill period from the last RoutReservoir call, which
    ''' clears it first.
    ''' </summary>
    Public arrSpill As New ArrayList

    ''' <summary>
    ''' S selects 5-minute routing steps; any other value routes every minute.
    ''' </summary>
    Public strRunType As String 'Routing runtype
    Public strRouting As String
    Public blnReservoir As Boolean 'Card 114 Info

    ''' <summary>
    ''' When set, CreateCard adds the 115 and 116 routing lines, built partly from it.
    ''' </summary>
    Public pRouting As COpsRouting
    ''' <summary>
    ''' CreateOutput reports from this; when it is Nothing only an error line is produced.
    ''' </summary>
    Public pResults As CResResults

    ''' <summary>
    ''' Defaults mark the acres as unset and the adjustment as none, with the curve present but not
    ''' used.
    ''' </summary>
    Public Sub New()
        intAcres = -1
        dblAdjust = 1
        blnReservoir = False

    End Sub

    ''' <summary>
    ''' Copies the card fields, including the base intId and strHydroBank, and rebuilds the curve
    ''' from new CCurvePoint objects, so editing the copy's points leaves the source curve
    ''' untouched. strRunType, strRouting, pRouting and pResults are not copied, and arrSpill starts
    ''' empty.
    ''' </summary>
    Public Sub New(pResIn As COpsReservoir)

        blnReservoir = pResIn.blnReservoir
        dblAdjust = pResIn.dblAdjust
        dblFreeboard = pResIn.dblFreeboard
        dblMaxHeight = pResIn.dblMaxHeight
        dblRain = pResIn.dblRain
        dblRunoff = pResIn.dblRunoff
        dblSpillway = pResIn.dblSpillway
        intAcres = pResIn.intAcres
        intFatten = pResIn.intFatten
        intId = pResIn.intId
        intScs = pResIn.intScs
        strDesc = pResIn.strDesc
        strHydroBank = pResIn.strHydroBank

        pRes = New CReservoirCurve
        pRes.strName = pResIn.pRes.strName

        For l As Long = 0 To pResIn.pRes.arrPoints.Count - 1

            Dim pPoint As CCurvePoint = pResIn.pRes.arrPoints(l)
            Dim pNew As New CCurvePoint(pPoint.dblX, pPoint.dblY, pPoint.dblZ, pPoint.dblW, pPoint.dblV)

            pRes.arrPoints.Add(pNew)
        Next

    End Sub

    ''' <summary>
    ''' True when the curve is not used and dblRunoff is zero; intFatten is not consulted, so a
    ''' fattening setting with zero runoff still counts as adjust-only.
    ''' </summary>
    Public Function IsAdjustOnly() As Boolean

        If blnReservoir = False And dblRunoff = 0 Then
            Return True
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' Each step averages the previous and current inflow, turns that into a volume added to the
    ''' carried storage, and looks up stage, outflow and the next carried storage on the curve at
    ''' that volume. The result's Y is outflow, Z stage and W inflow, as its parameter labels state.
    ''' After the inflow ends, zero-inflow steps of 5 minutes continue until outflow falls to 0.25
    ''' cfs or below.
    ''' </summary>
    Public Function RoutReservoir(pHydro As CHydrograph) As CHydrograph

        Dim pResult As CHydrograph

        Dim dblHtNew As Double
        Dim dblPeakInflow As Double
        Dim dblAveInflow As Double
        Dim dblStor As Double
        Dim dblVol As Double
        Dim dblInQ As Double
        Dim dblDelta As Double
        Dim dblOutQ As Double
        Dim dblTimeInc As Double

        Dim intModifier As Short

        Dim intNumPoints As Long
        Dim blnSpilling As Boolean
        Dim l As Long

        Dim pSpill As CSpillInfo = Nothing


        arrSpill.Clear()            'Clear out the arrayList for spill calculations
        pHydro.FindPeak()           'Find the peak of the hydrograph

        Dim intTotTime As Long
        Dim intTc As Long
        ' The time of concentration is carried across unchanged to the result at the end.
        intTc = pHydro.intTc
        pResult = New CHydrograph
        pResult.strInfo = "RESERVOIR"
        pResult.strZParam = "STAGE"
        pResult.strWParam = "INFLOW"

        ' dblTimeInc is the step in seconds for the volume arithmetic, while intModifier is the
        ' same step in minutes, matching the amount added to l in the loop.
        If strRunType = "S" Then
            'Set the time increment
            dblTimeInc = 300
            intModifier = 5
        Else
            dblTimeInc = 60
            intModifier = 1
            Dim dblPeakQ As Double = pHydro.dblPeakQ


        End If

        pRes.CalculateDeltaStorage(intModifier) 'Calculate the changes in storage for every intModifier minutes

        ' With at most one hydrograph point the start step is skipped: intTotTime stays 0 so the
        ' loop never runs, and outflow stays 0 so the recession never runs, giving a result with
        ' no points.
        If pHydro.arrPoints.Count <= 1 Then
            GoTo nextstep
        End If

        ' The last point's time is taken as the end of the inflow.
        intTotTime = CType(pHydro.arrPoints(pHydro.arrPoints.Count - 1), CIntPoint).intX 'Get end time for hyd

        dblInQ = pHydro.GetYValueFromX(0)
        ' The first step averages the inflow at time 0 with zero, and starts from the curve's
        ' minimum storage because dblStor is still 0.
        dblAveInflow = dblInQ / 2
        ' Dividing cfs times seconds by 43560 square feet per acre gives acre-feet; e.g. 100 cfs
        ' over a 300-second step adds 30000 / 43560 = 0.689 acre-feet.
        dblDelta = pRes.dblMinStorage + (dblAveInflow * dblTimeInc / 43560)
        dblVol = dblStor + dblDelta
        intNumPoints = 0
        dblHtNew = pRes.GetYValueFromX(dblVol)
        dblOutQ = pRes.GetZValueFromX(dblVol)
        ' The W value read at this volume, not dblVol itself, is the storage carried into the next
        ' step.
        dblStor = pRes.GetWValueFromX(dblVol)

        ' Negative or infinite outflow from the lookup is recorded as zero.
        If dblOutQ < 0 Or Double.IsInfinity(dblOutQ) Then
            dblOutQ = 0
        End If

        pResult.AddIntPoint(0, dblOutQ, dblHtNew, dblInQ)
        ' dblPeakInflow holds the previous step's inflow for the averaging in the loop and is
        ' reset to each new inflow at the end of every step.
        dblPeakInflow = dblInQ

nextstep:

        ' l advances before each lookup, so the first loop step is at 5 or 1 minutes; when the end
        ' time is not a multiple of the step the last step lands past it, e.g. an end of 12 in an
        ' S run gives steps 5, 10 and 15.
        Do While l < intTotTime

            If strRunType = "S" Then
                l = l + 5
            Else
                l = l + 1
            End If

            dblInQ = pHydro.GetYValueFromX(l)

            ' Trapezoidal average of inflow across the step, e.g. 80 and 120 cfs give 100 cfs.
            dblAveInflow = (dblPeakInflow + dblInQ) / 2

            dblDelta = dblAveInflow * dblTimeInc / 43560
            dblVol = dblStor + dblDelta

            dblHtNew = pRes.GetYValueFromX(dblVol)
            dblOutQ = pRes.GetZValueFromX(dblVol)
            dblStor = pRes.GetWValueFromX(dblVol)
            If dblOutQ < 0 Or Double.IsInfinity(dblOutQ) Then
                dblOutQ = 0
            End If

            If strRunType = "S" Then
                pResult.AddIntPoint(l, dblOutQ, dblHtNew, dblInQ)
            Else
                pResult.AddIntPoint(l, dblOutQ, dblHtNew, dblInQ)

            End If
            dblPeakInflow = dblInQ
            ' Records the last routed time, where the recession steps pick up.
            intNumPoints = l

            If dblHtNew > dblMaxHeight Then
                dblMaxHeight = dblHtNew
            End If

            ' A spill period opens at the first step whose stage rises above dblSpillway and
            ' records that step's time; while it lasts, the highest stage and the outflow at that
            ' stage are kept.
            If dblHtNew > dblSpillway Then  'Spilling
                If blnSpilling = False Then 'Reservoir started spilling
                    blnSpilling = True
                    pSpill = New CSpillInfo
                    pSpill.intStartSpill = l
                End If

                If dblHtNew > pSpill.dblMaxHeight Then ' New peak elevation for spill
                    pSpill.dblMaxHeight = dblHtNew
                    pSpill.dblPeakQ = dblOutQ
                End If

            End If

            ' The period closes at the first step back at or below the spillway, with a duration
            ' of end minus start in minutes, e.g. 40 to 65 gives 25. A period still open when the
            ' inflow loop ends is not added to arrSpill.
            If blnSpilling = True And dblHtNew <= dblSpillway Then 'We were spilling and now we are no longer spilling, calc total time spilling
                blnSpilling = False
                pSpill.intEndSpill = l
                pSpill.intTimeSpill = pSpill.intEndSpill - pSpill.intStartSpill
                arrSpill.Add(pSpill)
            End If


        Loop

        Dim intLast As Long

        intLast = intNumPoints

        ' The recession always uses 5-minute steps, so the curve is prepared again for 5 minutes
        ' even after a 1-minute run.
        pRes.CalculateDeltaStorage(5)
        ' Inflow is zero from here, so each step only drains the carried storage; the step that
        ' first brings outflow to 0.25 cfs or less is still recorded.
        While dblOutQ > 0.25
            intLast = intLast + 5
            dblHtNew = pRes.GetYValueFromX(dblStor)
            dblOutQ = pRes.GetZValueFromX(dblStor)
            ' dblStor is overwritten last because the two lookups above must use the storage from
            ' the previous step.
            dblStor = pRes.GetWValueFromX(dblStor)

            If dblOutQ < 0 Or Double.IsInfinity(dblOutQ) Then
                dblOutQ = 0
            End If
            pResult.AddIntPoint(intLast, dblOutQ, dblHtNew, 0)
        End While

        ' Area, bank and Tc are set on the result alongside the FindPeak and CalculateVolume
        ' summaries.
        pResult.intArea = pHydro.intArea
        pResult.strBank = strHydroBank
        pResult.FindPeak()
        pResult.CalculateVolume()
        pResult.intTc = intTc

        Dim dblSpill As Double = dblMaxHeight
        Dim dblMaxElev As Double = pRes.dblMaxStage


        RoutReservoir = pResult
    End Function


    ''' <summary>
    ''' Curve state comes first, then the adjustment (1 or 0 shown as None), then fattening only
    ''' when intFatten is 1 or 2. A curve with points but blnReservoir False reads Res Not Used; a
    ''' curve with no points reads No Reservoir whatever the flag.
    ''' </summary>
    Public Overrides Function ToString() As String

        If pRes.arrPoints.Count > 0 And blnReservoir = True Then
            ToString = "Res Spill: " & Format$(dblSpillway, "0.00")
        ElseIf pRes.arrPoints.Count > 0 And blnReservoir = False Then
            ToString = "Res Not Used"
        Else
            ToString = "No Reservoir"
        End If

        If dblAdjust <> 1 And dblAdjust <> 0 Then
            ToString = ToString & " / Adjust: " & Format$(dblAdjust, "0.0000")
        Else
            ToString = ToString & " / Adjust: None"
        End If

        If intFatten = 1 Then
            ToString = ToString & " / Fatten SCS: " & intScs & " Rain: " & Format$(dblRain, "0.00")
        ElseIf intFatten = 2 Then
            ToString = ToString & " / Fatten Runoff: " & Format$(dblRunoff, "0.00")
        End If

    End Function


    ''' <summary>
    ''' pErrors is cleared first, so only this call's findings remain, and the curve's own errors
    ''' are copied in before the checks here; the return value is True whatever is found. The
    ''' spillway and point checks apply only when the curve has points: a spillway of 0 and a first
    ''' point with nonzero storage are warnings, a single point is fatal.
    ''' </summary>
    Public Function Validate() As Boolean

        pErrors.Clear()

        If Not pRes Is Nothing Then
            If pRes.strName Is Nothing Then         'SHOULD NEVER GET HERE, SETS THE NAME TO THE ID AND BANK
                pRes.strName = intId & strHydroBank
            End If
            pRes.Validate()
            pErrors.RetrieveErrorsFrom(pRes.GetErrors)

        End If

        If Not pRes Is Nothing Then
            If pRes.arrPoints.Count > 0 Then

                If dblSpillway = 0 Then
                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 1201, "RESERVOIR", intId & strHydroBank, "Reservoir spillway is undefined.  Spill information will be incorrect.")
                End If

                If CType(pRes.arrPoints(0), CCurvePoint).dblV <> 0 Then
                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 1202, "RESERVOIR", intId & strHydroBank, "Stage-Storage-Discharge Curve must start with 0 volume.  Non-zero may not calculate the correct maximum elevation.")
                End If

                If pRes.arrPoints.Count = 1 Then
                    pErrors.AddError(CError.ERROR_TYPE.FATAL, 1203, "RESERVOIR", intId & strHydroBank, "Stage-Storage-Discharge Curve must have at least 2 points in order to be a valid curve.  This curve cannot be used in the model.")
                End If
            End If
        End If

        Return True 'For now, reservoir checks are done in form
    End Function

    ''' <summary>
    ''' Writes the reservoir cards as fixed-width text: 110, then 111 with spillway, adjustment,
    ''' runoff and acres, then 112 to 114 rows of stage, storage and discharge when the curve is
    ''' used, optional 115 and 116 routing lines, and a closing 110. The rain curve is looked up
    ''' under J plus the storm name; when it is absent a fatal error is recorded and that name is
    ''' written as the key in place of the curve's strAltId.
    ''' </summary>
    Public Function CreateCard(intJob As Long, strStorm As String, pRainCurves As CRain) As String

        Dim strOut As String
        Dim strTemp As String
        Dim pUtil As New CUtils
        Dim str110 As String
        Dim strEOL As String
        Dim str112 As String
        Dim str113 As String
        Dim str114 As String
        Dim strV As String
        Dim intLine As Integer

        strEOL = vbCrLf

        'RainId information - needed here because it is also on 5A1 (Routing Card)
        Dim pRain As CRainCurve
        pRain = pRainCurves.FindCurve("J" & strStorm)
        Dim strRainKey As String
        If pRain Is Nothing Then
            pErrors.AddError(CError.ERROR_TYPE.FATAL, 1220, "RESERVOIR", intId & strHydroBank, "Unable to find Rain Mass Curve 'J" & strStorm & "'.  GalreRix will not be able to run.")
            strRainKey = "J" & strStorm
        Else
            strRainKey = pRain.strAltId
        End If


        'Create lines 110, 112 - 114
        'Cards 110 & 111-----------------------
        str110 = "110" & strEOL
        strTemp = "111"
        ' The spillway field is blank in the same cases where the 112 to 114 rows are left out.
        If blnReservoir = False Or pRes.arrPoints.Count = 0 Then
            strTemp = strTemp & "        "
        Else
            strTemp = strTemp & pUtil.FillString(Format$(dblSpillway, "0.00"), 8, False)
        End If

        ' The comparison is on the rounded text, so a factor that rounds to 1 or 0 at five
        ' decimals, e.g. 0.000004, is written as 1.00000.
        strV = Format$(dblAdjust, "0.00000")
        If strV <> "1.00000" And strV <> "0.00000" Then
            strTemp = strTemp & pUtil.FillString(Format$(dblAdjust, "0.00000"), 11, False)
        Else
            strTemp = strTemp & pUtil.FillString(Format$(1, "0.00000"), 11, False)
        End If

        ' For SCS fattening dblRunoff is recomputed here, so the card and later reports use the
        ' derived runoff rather than the stored one.
        If intFatten = 1 Then
            CalculateRunoff()
        End If

        If intFatten = 1 Or intFatten = 2 Then
            strTemp = strTemp & pUtil.FillString(Format$(dblRunoff, "0.00"), 8, False)
        Else
            strTemp = strTemp & "        "
        End If

        ' Acres are written as a whole number with .00 appended, e.g. 640 becomes 640.00.
        If intAcres >= 0 Then
            strTemp = strTemp & pUtil.FillString(intAcres.ToString & ".00", 8, False)
        Else
            strTemp = strTemp & "        "
        End If

        str110 = str110 & strTemp & strEOL

        'Create Storage / Discharge Lines
        'Cards 112 - 114 --------------
        str112 = "112"
        str113 = "113"
        str114 = "114"
        If blnReservoir = True And pRes.arrPoints.Count > 0 Then

            For l As Long = 0 To pRes.arrPoints.Count - 1

                Dim pCurve As CCurvePoint = pRes.arrPoints(l)

                ' Each card line holds at most 10 points; a curve of 12 points gives a row of 10
                ' and a continuation row of 2 for each of 112, 113 and 114, with the three rows
                ' kept in step.
                If intLine >= 10 Then
                    str112 = str112 & strEOL & "112"
                    str113 = str113 & strEOL & "113"
                    str114 = str114 & strEOL & "114"
                    intLine = 0
                End If

                str112 = str112 & pUtil.FillString(Format$(pCurve.dblY, "0.00"), 8, False)
                ' Storage below 10000 gets three decimals and larger values two, so e.g. 12345.68
                ' fits the 8 columns that 12345.678 would overrun.
                If pCurve.dblV < 10000 Then
                    str113 = str113 & pUtil.FillString(Format$(pCurve.dblV, "0.000"), 8, False)
                Else
                    str113 = str113 & pUtil.FillString(Format$(pCurve.dblV, "0.00"), 8, False)
                End If
                str114 = str114 & pUtil.FillString(Format$(pCurve.dblZ, "0.00"), 8, False)
                intLine = intLine + 1

            Next

            str110 = str110 & str112 & strEOL
            str110 = str110 & str113 & strEOL
            str110 = str110 & str114 & strEOL

        End If

        strOut = str110
        If Not pRouting Is Nothing Then
            strOut = strOut & "115" & strEOL
            strTemp = "116" & pUtil.FillString(Format(intJob, "0"), 6, False) & pUtil.FillString(Format(intId, "000"), 5, False) & strHydroBank
            strOut = strOut & strTemp & " 010      099" & strRainKey
            If Not pRouting Is Nothing Then
                strTemp = pRouting.CreateCard(1) 'First routing line
                strOut = strOut & strTemp
            Else
                strOut = strOut & "                     "
            End If
            strOut = strOut & "               "
            If Not pRouting Is Nothing Then
                strTemp = pRouting.CreateCard(2) 'Second routing line
                strOut = strOut & strTemp
            End If
            strOut = strOut & strEOL
        End If


        ' A closing 110 line ends the block.
        strOut = strOut & "110" & strEOL
        CreateCard = strOut
    End Function


    ''' <summary>
    ''' Applies the SCS curve-number runoff equation with S = 1000/CN - 10; e.g. CN 80 gives S =
    ''' 2.5, and 3 inches of rain gives (3 - 0.5)^2 / (3 + 2) = 1.25 inches. A curve number outside
    ''' 1 to 99, or rain of 0 or less, leaves dblRunoff as it was.
    ''' </summary>
    Public Sub CalculateRunoff()

        Dim dblTemp As Double

        If intScs > 0 And intScs < 100 And dblRain > 0 Then
            dblTemp = 1000 / intScs - 10
            dblRunoff = ((dblRain - 0.2 * dblTemp) ^ 2) / (dblRain + 0.8 * dblTemp)
            ' Rain below the initial abstraction 0.2S gives no runoff.
            If dblRain < 0.2 * dblTemp Then
                dblRunoff = 0
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the 005 header line from the job number, three-digit id and bank, followed by a space
    ''' and fixed placeholder text.
    ''' </summary>
    Public Function CreateHeader(intJob As Long) As String
        Dim strTemp As String
        Dim pUtil As New CUtils

        strTemp = "005" & pUtil.FillString(Format(intJob, "0"), 6, False)

        strTemp = strTemp & pUtil.FillString(Format(intId, "000"), 5, False) & strHydroBank & " "

        Return strTemp & "Reservoir Header place holder"
    End Function

    ''' <summary>
    ''' Gives a one-line description ending in a line break, built like ToString but also giving the
    ''' top of dam, and for SCS fattening the runoff as well as the rain.
    ''' </summary>
    Public Function GetDetail() As String

        Dim strOut As String
        Dim strTemp As String

        strTemp = vbCrLf

        If pRes.arrPoints.Count > 0 And blnReservoir = True Then
            strOut = "Spill: " & Format$(dblSpillway, "0.00") & " Top of Dam: " & Format$(dblFreeboard, "0.00")
        ElseIf pRes.arrPoints.Count > 0 And blnReservoir = False Then
            strOut = " Reservoir not used"
        Else
            strOut = " No Reservoir Routing"
        End If

        If dblAdjust <> 1 And dblAdjust <> 0 Then
            strOut = strOut & "   Adjust: " & Format$(dblAdjust, "0.0000")
        Else
            strOut = strOut & "   Adjust: None (1.0000)"
        End If

        If intFatten = 1 Then
            strOut = strOut & "   Fatten SCS: " & intScs & " Rain: " & Format$(dblRain, "0.00") & " Runoff: " & Format$(dblRunoff, "0.00")
        ElseIf intFatten = 2 Then
            strOut = strOut & "   Fatten Runoff: " & Format$(dblRunoff, "0.00")
        End If

        strOut = "Reservoir - " + strOut + strTemp

        Return strOut

    End Function

    ''' <summary>
    ''' Prints the curve as a stage, storage, discharge table. intLines is added to, three for the
    ''' headings plus one per point, so the caller can keep a running line count.
    ''' </summary>
    Public Function CreateSSDOutput(ByRef intLines As Integer) As String

        Dim pUtil As New CUtils
        Dim strEOL As String
        Dim strOut As String

        strEOL = vbCrLf
        strOut = "           Stage - Storage - Discharge Curve for Reservoir at " & intId & strHydroBank & strEOL
        strOut = strOut & "           STAGE (ft)       STORAGE (ac-ft)     DISCHARGE (cfs)" & strEOL
        strOut = strOut & "           ----------------------------------------------------" & strEOL
        intLines = intLines + 3

        For l As Long = 0 To pRes.arrPoints.Count - 1

            Dim pPoint As CCurvePoint = pRes.arrPoints(l)

            strOut = strOut & "          " & pUtil.FillString(Format$(pPoint.dblY, "#,##0.00"), 10, False) & "         " & pUtil.FillString(Format$(pPoint.dblV, "#,##0.000"), 10, False) & "           " & pUtil.FillString(Format$(pPoint.dblZ, "#,##0.00"), 10, False) & strEOL
            intLines = intLines + 1

        Next

        CreateSSDOutput = strOut


    End Function

    ''' <summary>
    ''' Unlike CreateSSDOutput, this resets intLines and returns only this block's line count.
    ''' intFormat 1 adds a banner and a DESCRIPTION line; 0 prefixes the description with id and
    ''' bank and appends a summary row.
    ''' </summary>
    Public Overrides Function CreateOutput(ByRef intLines As Integer, Optional intFormat As Integer = 0) As String

        Dim pUtil As New CUtils
        Dim strEOL As String
        Dim strOut As String
        Dim strTemp As String
        Dim strVol As String
        strEOL = vbCrLf

        If pResults Is Nothing Then
            intLines = 1
            CreateOutput = "    " & pUtil.FillString(Format$(intId, "0"), 5, False) & strHydroBank & "  --------- ERROR NO RESULTS RETURNED ------------" & strEOL
            Exit Function
        End If

        intLines = 0
        strOut = ""


        ' Banner title priority is routing, then fattening, then adjustment.
        If intFormat = 1 Then   'Ultra Formatting
            strOut = "--------------------------------------------------------------------------------------------------------------------------------------------------" & strEOL

            If blnReservoir = True Then
                strOut = strOut & "            RESERVOIR ROUTING AT   " & pUtil.FillString(intId, 4, False) & strHydroBank & strEOL
            ElseIf intFatten <> 0 Then
                strOut = strOut & "            HYDROGRAPH FATTENED AT " & pUtil.FillString(intId, 4, False) & strHydroBank & strEOL
            ElseIf dblAdjust <> 1 Then
                strOut = strOut & "            HYDROGRAPH ADJUSTED AT " & pUtil.FillString(intId, 4, False) & strHydroBank & strEOL
            End If
            strOut = strOut & "--------------------------------------------------------------------------------------------------------------------------------------------------" & strEOL
            intLines = intLines + 3

        End If

        If strDesc Is Nothing = False AndAlso strDesc.Length > 0 Then
            If intFormat = 0 Then
                strOut = strOut & "    " & pUtil.FillString(Format$(intId, "0"), 5, False) & pUtil.FillString(pResults.strBank, 2, True) & ":  " & strDesc & strEOL
            ElseIf intFormat = 1 Then
                strOut = strOut & "            DESCRIPTION: " & strDesc & strEOL
            End If
            intLines = intLines + 1
        End If

        strTemp = "            ********************************************************************************************" & strEOL
        strOut = strOut + strTemp
        intLines = intLines + 1


        If pResults.dblInPeak > 0 Then

            strTemp = "            *      INCOMING HYDROGRAPH  PEAK (cfs): " & pUtil.FillString(Format$(pResults.dblInPeak, "0.00"), 9, False) & "         VOLUME (acre-ft): " & pUtil.FillString(Format$(pResults.dblInVol, "0.00"), 9, False) & "      *"
            strOut = strOut & strTemp & strEOL
            intLines = intLines + 1

        End If

        ' No adjustment is judged on the factor rounded to five decimals, as in CreateCard, not on
        ' the raw value that ToString and GetDetail compare.
        If Format$(dblAdjust, "0.00000") = "1.00000" Or Format$(dblAdjust, "0.00000") = "0.00000" Then

            strTemp = "            *      NO HYDROGRAPH ADJUSTMENT                                                            *"
            intLines = intLines + 1

        Else
            ' A zero adjusted volume prints N/A instead of 0.00.
            If pResults.dblAdjVol = 0 Then
                strVol = "      N/A"
            Else
                strVol = pUtil.FillString(Format$(pResults.dblAdjVol, "0.00"), 9, False)
            End If


            strTemp = "            *      HYDROGRAPH ADJUSTMENT FACTOR:         " & Format$(dblAdjust, "0.00000") & "                                       *" & strEOL
            strTemp = strTemp & "            *      ADJUSTED HYDROGRAPH  PEAK (cfs): " & pUtil.FillString(Format$(pResults.dblAdjPeak, "0.00"), 9, False) & "         VOLUME (acre-ft): " & strVol & "      *"
            intLines = intLines + 2

        End If

        strOut = strOut & strTemp & strEOL

        If intFatten = 1 Then

            strTemp = "            *      RUNOFF FACTOR(in): " & pUtil.FillString(Format$(dblRunoff, "0.00"), 6, False) & "      TOTAL RAIN(in): " & pUtil.FillString(Format$(dblRain, "0.00"), 6, False) & "      SCS Curve: " & intScs.ToString & "            *"
        ElseIf intFatten = 2 Then

            strTemp = "            *      RUNOFF FACTOR(in): " & pUtil.FillString(Format$(dblRunoff, "0.00"), 6, False) & "                                                           *"

        Else
            strTemp = "            *      NO HYDROGRAPH FATTENING                                                             *"
        End If
        intLines = intLines + 1

        strOut = strOut + strTemp + strEOL


        If intFatten <> 0 Then
            strTemp = "            *      FATTENED HYDROGRAPH  PEAK (cfs): " & pUtil.FillString(Format$(pResults.dblFatPeak, "0.00"), 9, False) & "         VOLUME (acre-ft): " & pUtil.FillString(Format$(pResults.dblFatVol, "0.00"), 9, False) & "      *"
            intLines = intLines + 1
            strOut = strOut & strTemp & strEOL
        End If

        ' The storage volume at the maximum elevation, looked up from the curve by stage.
        Dim dblEndVol As Double = pRes.GetVValueFromY(pResults.dblMaxElev)
        Dim dblDif As Double

        'Calculate difference between end stage & spill stage
        Dim dblSpillVol As Double = pRes.GetVValueFromY(dblSpillway)
        ' A positive difference is volume still free below the spillway; a negative one is volume
        ' stored above it.
        dblDif = dblSpillVol - dblEndVol

        If blnReservoir = True And pRes.arrPoints.Count > 0 Then
            strTemp = "            *      RESERVOIR INFLOW:    PEAK (cfs): " & pUtil.FillString(Format$(pResults.dblInResPeak, "0.00"), 9, False) & " @ " & pResults.intInResTime & "  VOLUME (acre-ft): " & pUtil.FillString(Format$(pResults.dblInResVol, "0.00"), 9, False) & "      *"
            strOut = strOut & strTemp & strEOL
            strTemp = "            *      MAXIMUM ELEVATION:   STAGE (ft): " & pUtil.FillString(Format$(pResults.dblMaxElev, "0.00"), 9, False) & " @ " & pUtil.FillString(pResults.intMaxElevTime, 4, False) & "  VOLUME (acre-ft): " & pUtil.FillString(Format$(dblEndVol, "0.00"), 9, False) & "      *"
            strOut = strOut & strTemp & strEOL

            strTemp = "            *      EMERGENCY SPILLWAY:   ELEV (ft): " & pUtil.FillString(Format$(dblSpillway, "0.00"), 9, False) & "         VOLUME (acre-ft): " & pUtil.FillString(Format$(dblSpillVol, "0.00"), 9, False) & "      *"
            strOut = strOut & strTemp & strEOL

            ' Above the spillway the stage difference is shown with a sign, along with the spill
            ' period from pResults; otherwise the share of spillway volume still free is shown,
            ' e.g. 30 of 120 acre-feet gives 25.0%.
            If pResults.dblMaxElev - dblSpillway > 0 Then
                strTemp = "            *          DIFFERENCE:   IN STAGE (ft):" & pUtil.FillString(Format$(pResults.dblMaxElev - dblSpillway, "+0.00"), 10, False) & "      IN VOLUME (acre-ft): " & pUtil.FillString(Format$(dblDif, "0.00"), 9, False) & "      *"
                strOut = strOut & strTemp & strEOL

                strTemp = "            *          SPILLED FROM " & pUtil.FillString(pResults.intSpillFrom, 4, False) & " TO " & pUtil.FillString(pResults.intSpillTo, 4, False) & " FOR " & pUtil.FillString(pResults.intSpillTime, 4, False) & " MINUTES                                      *"
                strOut = strOut & strTemp & strEOL

            Else
                strTemp = "            *          DIFFERENCE:   IN STAGE (ft):" & pUtil.FillString(Format$(pResults.dblMaxElev - dblSpillway, "0.00"), 10, False) & "      IN VOLUME (acre-ft): " & pUtil.FillString(Format$(dblDif, "0.00"), 9, False) & "      *"
                strOut = strOut & strTemp & strEOL

                strTemp = "            *          NO SPILL EXPECTED.       PERCNT OF VOLUME REMAINING TO SPILLWAY:    " & pUtil.FillString(Format$(dblDif / dblSpillVol * 100, "0.0"), 5, False) & "%      *"
                strOut = strOut & strTemp & strEOL

            End If

            'Calculate difference between end stage & freeboard
            Dim dblFreeboardVol As Double = pRes.GetVValueFromY(dblFreeboard)
            dblDif = dblFreeboardVol - dblEndVol

            strTemp = "            *      TOP OF DAM:           ELEV (ft): " & pUtil.FillString(Format$(dblFreeboard, "0.00"), 9, False) & "         VOLUME (acre-ft):  " & pUtil.FillString(Format$(dblFreeboardVol, "0.00"), 8, False) & "      *"
            strOut = strOut & strTemp & strEOL

            ' A negative difference means the maximum stage stored more than the top of dam
            ' volume, which is reported as overtopping; otherwise the free share of that volume is
            ' printed the same way as for the spillway.
            If dblDif < 0 Then
                strTemp = "            *          DIFFERENCE    IN STAGE (ft): " & pUtil.FillString(Format$(pResults.dblMaxElev - dblFreeboard, "+0.00"), 9, False) & "      IN VOLUME (acre-ft):  " & pUtil.FillString(Format$(dblFreeboardVol - dblEndVol, "0.00"), 8, False) & "      *"
                strOut = strOut & strTemp & strEOL

                strTemp = "            *          STAGE HAS EXCEEDED THE TOP OF THE DAM.                                          *"
                strOut = strOut & strTemp & strEOL
            Else
                strTemp = "            *          DIFFERENCE    IN STAGE (ft): " & pUtil.FillString(Format$(pResults.dblMaxElev - dblFreeboard, "0.00"), 9, False) & "      IN VOLUME (acre-ft):  " & pUtil.FillString(Format$(dblFreeboardVol - dblEndVol, "0.00"), 8, False) & "      *"
                strOut = strOut & strTemp & strEOL

                strTemp = "            *          NO OVERTOP EXPECTED.   PERCNT OF VOLUME REMAINING TO TOP OF DAM:    " & pUtil.FillString(Format$(dblDif / dblFreeboardVol * 100, "0.0"), 5, False) & "%      *"
                strOut = strOut & strTemp & strEOL
            End If


            strTemp = "            *      RESERVOIR OUTFLOW:   PEAK (cfs): " & pUtil.FillString(Format$(pResults.dblOutResPeak, "0.00"), 9, False) & " @ " & pResults.intOutResTime & "  VOLUME (acre-ft): " & pUtil.FillString(Format$(pResults.dblOutResVol, "0.00"), 9, False) & "      *"
            strOut = strOut & strTemp & strEOL
            ' Nine lines: inflow, maximum elevation, spillway with its difference and message, top
            ' of dam with its difference and message, and outflow.
            intLines = intLines + 9

        End If


        strTemp = "            ********************************************************************************************" & strEOL
        strOut = strOut + strTemp
        intLines = intLines + 1

        Dim strTQ As String

        ' A zero total-flow time prints as dashes.
        If pResults.intTotQTime = 0 Then
            strTQ = "----"
        Else
            strTQ = pUtil.FillString(pResults.intTotQTime, 4, False)
        End If

        ' Only the plain format appends the summary row, with dashes in the columns this operation
        ' has no values for and strRouting at the end.
        If intFormat = 0 Then
            strTemp = "   " & pUtil.FillString(Format$(intId, "0"), 5, False) & pUtil.FillString(pResults.strBank, 2, True) & "  ---   ---    --   --    ---    ---  " & pUtil.FillString(pResults.intTotArea, 7, False) & "  " & pUtil.FillString(pResults.intTotQ, 6, False) & "   " & strTQ & "   " & strRouting & strEOL
            Dim intLinesUsed As Integer = 1
            strOut = strOut + strTemp
            intLines += intLinesUsed
        End If

        CreateOutput = strOut

    End Function

End Class
