Option Strict Off
Option Explicit On
''' <summary>
''' One model operation. intOps selects the kind, as the ToString labels show: 0 subarea, 1
''' placeholder, 2 junction, 3 diversion/split, 4 imported hydrograph. Any other value gets no
''' label, no detail text and an error line in the report.
''' </summary>
Public Class COpsSubarea
    Inherits COperationBase
    Public strJct As String
    Public intOps As Short
    'A couple of descriptors for the operations.  The strDesc is the legend on the reports.  The
    'strText0 is extra text which may be on the input cards for the hydrographs.
    Public strDesc As String
    '
    Public strSoil As String
    Public strMass As String
    '
    Public intFreq As Integer
    Public intTC As Short
    Public intImp As Short
    Public intArea As Integer
    'Some flags for Reports.  There are a lot of unused flags which may be available
    'Print the hydrograph
    Public blnHydroPrint As Boolean
    'use the confluence printout
    Public blnConfPrint As Boolean
    'Not currently used
    Public intAR As Integer
    'Which bank gets cleared by Sa operation
    Public strClear As String
    'Flow control for diversions
    Public intSplitType As Short
    Public intSplit As Long
    Public blnClearLateral As Boolean
    'Used Sp and S to identify the source hydrograph which is to be imported
    Public strHydro As String
    '
    '
    '
    Public pRouting As COpsRouting
    Public pRouting2 As COpsRouting
    Public pReservoir As COpsReservoir
    '
    'These are just references to results which are owned by the doc.  This object shouldn't destroy it.
    Public pResults As CResults
    Public pResults2 As CResults
    '
    'Which storm is the project studying?
    Public intProjStorm As Integer
    'Which storm is this operation using?
    Public intUsedStorm As Integer
    '
    Public intResults As Byte
    '
    '
    Public Sub New(ByVal intFrequency As Integer)
        'Basic validation when creating the subarea.  Assumes that the rules were already
        'consideres from the document and will not create a proper structure.
        '
        pRouting = Nothing
        pRouting2 = Nothing
        pResults = Nothing
        pReservoir = Nothing
        strJct = ""
        strHydro = ""
        strClear = ""
        intOps = 0
        blnClearLateral = False
        '
        'Should just match, but it's the storm file's frequency not the storms created later
        intFreq = intFrequency
        intProjStorm = intFrequency
    End Sub
    '
    Public Sub New(ByVal pSub As COpsSubarea)
        'Create a copy of the subarea object
        '
        pRouting = Nothing
        pRouting2 = Nothing
        pResults = Nothing
        pReservoir = Nothing
        strJct = ""
        strHydro = ""
        strClear = ""
        intOps = 0
        blnClearLateral = False
        '
        blnIsDirty = True
        intId = pSub.intId
        strDesc = pSub.strDesc
        strHydroBank = pSub.strHydroBank
        '
        strJct = pSub.strJct
        intOps = pSub.intOps
        intFreq = pSub.intFreq
        intProjStorm = pSub.intProjStorm
        'General Arrangement
        'If they have a subarea, copy its parameters too.  There may be
        'unused values set, but we'll let them lay
        If intOps = 0 Then
            intArea = pSub.intArea
            intImp = pSub.intImp
            intTC = pSub.intTC
            blnClearLateral = pSub.blnClearLateral
            blnHydroPrint = pSub.blnHydroPrint
            strClear = pSub.strClear
            strSoil = pSub.strSoil
            strMass = pSub.strMass
        ElseIf intOps = 1 Then
            blnHydroPrint = pSub.blnHydroPrint
            blnHydroPrint = pSub.blnHydroPrint
        ElseIf intOps = 2 Then
            blnConfPrint = pSub.blnConfPrint
            blnHydroPrint = pSub.blnHydroPrint
        ElseIf intOps = 3 Then
            intSplit = pSub.intSplit
            intSplitType = pSub.intSplitType
            blnHydroPrint = pSub.blnHydroPrint
        ElseIf intOps = 4 Then
            strHydro = pSub.strHydro
            blnHydroPrint = pSub.blnHydroPrint
        End If
        '
        'Copy a routing if the original has one.  Don't worry about "Me"
        'The subarea has an extra rule: it doesn't inherit a routing.  I.E.
        'The routing needs to be triggered by the Document and assigned to the
        'subarea.
        If pSub.pRouting IsNot Nothing Then
            pRouting = New COpsRouting(pSub.pRouting)
        End If
        'Copy a Reservoir if the original has one.  Just in Case
        If pSub.pReservoir IsNot Nothing Then
            pReservoir = New COpsReservoir(pSub.pReservoir)
        End If
        'We need to take care of the Lateral routing for Diversions as well.
        If pSub.pRouting2 IsNot Nothing Then
            pRouting2 = New COpsRouting(pSub.pRouting2)
        End If
    End Sub
    '
    Public Sub AddRouting(ByVal pRout As COpsRouting, Optional ByVal blnLateral As Boolean = False)
        ' Lateral routing goes to pRouting2, which feeds the second card of a diversion and the
        ' reservoir card. Either slot is replaced outright; passing Nothing clears it.
        If (blnLateral) Then
            pRouting2 = pRout
        Else
            pRouting = pRout
        End If

    End Sub
    '
    Public Sub AddReservoir(ByVal pRes As COpsReservoir)
        pReservoir = pRes
    End Sub
    '
    Public Function Validate(ByVal blnOverride As Boolean, ByVal strFirstLast As String) As Boolean
        Dim blnTemp As Boolean
        '
        pErrors.Clear()
        'Check the basic limits on elements
        If intOps = 0 Then
            'TC limits
            If intTC < 5 Then
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1001, "SUBAREA", intId & strHydroBank & " ", "TC is less than 5 minutes.  TC should be between 5 and 30 minutes.")
            ElseIf intTC > 30 Then
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1002, "SUBAREA", intId & strHydroBank & " ", "TC is greater than 30 minutes.  TC should be between 5 and 30 minutes.")
            End If
            'If we run into a 5' x 5' box in this part of the model, it is likely that something has gone
            'wrong.  Someone has set the subarea area too small for GalreRix OR an op somewhere along the line
            'did not move flow and we got a routing at 5-minutes (small area with small TC=min area / min TC)
            If intTC = 5 And intArea = 5 Then
                pErrors.AddError(CError.ERROR_TYPE.CAUTION, 1008, "SUBAREA", intId & strHydroBank & " ", "TC and Area are set to minimum values(5).  May be an attempt to run the model on a smaller area than acceptable to GalreRix.")
            End If
            '
            If intArea < 5 Then
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1009, "SUBAREA", intId & strHydroBank, "Area is less than 5 acres.  Area must be between 5 and 300 acres.  Recommended values are between 40 and 80 acres.")
            ElseIf intArea > 300 Then
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1010, "SUBAREA", intId & strHydroBank, "Area is greater than 300 acres.  Area must be between 5 and 300 acres.  Recommended values are between 40 and 80 acres.")
            End If
        End If
        If intOps = 3 AndAlso intSplitType = 4 Then
            pErrors.AddError(CError.ERROR_TYPE.CAUTION, 1030, "SUBAREA", intId & strHydroBank, "Diversion using 'Above Base in Main' option.  User should verify if the operation is working as intended.")
        End If
        'Now check the reservoir
        If pReservoir IsNot Nothing Then
            If (intOps = 0 Or intOps = 1 Or intOps = 2) Then
                pReservoir.Validate()
                pErrors.RetrieveErrorsFrom(pReservoir.GetErrors())
            Else
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1003, "SUBAREA", intId & strHydroBank & strJct, "Cannot have a reservoir with a diversion or a hydrograph import.")
            End If
            ' This is logged as critical for any reservoir on the first operation, whatever intOps
            ' is.
            If strFirstLast = "F" Then
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 1011, "SUBAREA", intId & strHydroBank & strJct, "Cannot have a reservoir on the first model operation.  Please insert a Dummy operation before this operation.")
            End If
        End If

        ' The warning is only raised when the override is on, because only then is intFreq used
        ' for the card.
        If intProjStorm <> intFreq And blnOverride Then
            pErrors.AddError(CError.ERROR_TYPE.CAUTION, 1004, "SUBAREA", intId & strHydroBank & strJct, "Using a different frequency than the project may lead to unexpected results.")
        End If

        'Validate the routing.
        If pRouting IsNot Nothing Then
            ' A blank stands in for a missing junction so the location label keeps the same width.
            ' For example id 12 bank "A" gives "12A ".
            blnTemp = pRouting.Validate(intId & strHydroBank & If(strJct.Length = 0, " ", strJct))
            pErrors.RetrieveErrorsFrom(pRouting.GetErrors())
            If blnTemp = False Then
                'This is a critical error.  It doesn't make sense to pass this point.
                'Also, I'm pretty sure that this is the only critical error we would have
                'selected in the Validate.
                Return blnTemp
            End If
        End If
        ' The lateral routing is only checked when the main routing passed, or when there is no
        ' main routing.
        If pRouting2 IsNot Nothing Then
            blnTemp = pRouting2.Validate(intId & strHydroBank & If(strJct.Length = 0, " ", strJct))
            pErrors.RetrieveErrorsFrom(pRouting2.GetErrors())
            If blnTemp = False Then
                'This is a critical error.  It doesn't make sense to pass this point.
                'Also, I'm pretty sure that this is the only critical error we would have
                'selected in the Validate.
                Return blnTemp
            End If
        End If
        'No errors found anywhere so we're valid
        Return True
    End Function
    '
    Public Function CreateCard(ByVal intJob As Long, ByVal strFirstLast As String, ByVal pRainCurves As CRain, ByVal blnOverride As Boolean) As String
        Dim strOp As String
        Dim strTemp As String
        Dim strTemp2 As String
        Dim strCard As String
        Dim pUtils As CUtils = New CUtils
        '
        Dim pRainCurve As CRainCurve
        Dim strRet As String
        Dim strReturn As String = vbCrLf
        '
        'Check if this operation is good.  If not don't create a card
        If Validate(blnOverride, strFirstLast) = False Then Return Nothing
        '
        'Check the storm to be used. If az project override is requested then use the subarea level
        'frequency. Otherwise use the project with this subarea deviation
        If blnOverride Then
            intUsedStorm = intFreq
        Else
            intUsedStorm = intProjStorm
        End If
        '
        strTemp = Format(intUsedStorm, "00")
        'Start with the job number
        strOp = "006" & pUtils.FillString(Format(intJob, "0"), 6)
        'Find the subarea number etc
        strOp = strOp & pUtils.FillString(Format(intId, "000"), 5) & strHydroBank
        '
        'If this is interbank then we need to add the junction; otherwise leave a space
        If intOps = 2 Or intOps = 3 Then
            strOp = strOp & strJct
        Else
            strOp = strOp & " "
        End If
        'Drop down subarea data
        If intOps = 0 Then
            'Need to find the proper rain curve ID
            pRainCurve = pRainCurves.FindRainCurve(strMass)
            ' A missing curve is logged as critical but the card is still built, with strMass plus
            ' the two-digit storm as the curve field. For example "RAIN2" with storm 10 gives
            ' "RAIN210".
            If pRainCurve Is Nothing Then
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 1020, "SUBAREA", intId & strHydroBank & strJct, "Unable to find Rain Mass Curve '" & strMass & strTemp & "'.  GalreRix will not be able to run.")
                strRet = strMass & strTemp
            Else
                strRet = pRainCurve.strAltId
            End If
            'Fill in the ramaining half
            strOp = strOp & strSoil & Format(intImp, "000") & Format(intArea, "0000") & Format(intTC, "00") & strRet
        Else
            'We need to pick up a rain curve.  We'll pick J1.  This technically is not correct
            'and if there is a problem users will get it with the spill.  Don't call it to your
            'system as it will run.
            If intOps = 2 Or intOps = 3 Or intOps = 4 Then
                pRainCurve = pRainCurves.FindRainCurve("RAIN1")
                If pRainCurve Is Nothing Then
                    pErrors.AddError(CError.ERROR_TYPE.FATAL, 1020, "SUBAREA", intId & strHydroBank & strJct, "Unable to find Rain Mass Curve 'J" & strTemp & "'.  GalreRix will not be able to run.")
                    strRet = "J" & strTemp
                Else
                    strRet = pRainCurve.strAltId
                End If
                'Put in the operation shell
                strOp = strOp & "010         " & strRet
            Else
                'We need to pick up a rain curve.  We'll pick J1.  This technically is not correct
                'and if there is a problem users will get it with the spill.  Don't call it to your
                'system as it will run.
                pRainCurve = pRainCurves.FindRainCurve("RAIN1")
                If pRainCurve Is Nothing Then
                    pErrors.AddError(CError.ERROR_TYPE.FATAL, 1020, "SUBAREA", intId & strHydroBank & strJct, "Unable to find Rain Mass Curve 'J" & strTemp & "'.  GalreRix will not be able to run.")
                    strRet = "J" & strTemp
                Else
                    strRet = pRainCurve.strAltId
                End If
                'Put in the operation shell
                strOp = strOp & "010      099" & strRet
            End If
        End If
        'Now get routing data if the op has any
        If pRouting IsNot Nothing Then
            ' When there is no routing, blanks hold the routing columns so the split, print and
            ' bank fields stay in place.
            strCard = pRouting.CreateCard(1)
            strOp = strOp & strCard
        Else
            strOp = strOp & "                     "
        End If
        '
        'If a split or diversion we need to add the split flows
        If intOps = 3 Then
            strOp = strOp & Format(intSplit, "0000000") & Format(intSplitType, "0")
        Else
            strOp = strOp & "        "
        End If
        'Everybody gets a space before the Op field
        strOp = strOp & " "
        'Decide to do a hydrograph printout if they want it or they are on the last point.
        'On the first point a hydrograph makes no sense
        If strFirstLast = "F" And blnHydroPrint Then
            strOp = strOp & " "
            pErrors.AddError(CError.ERROR_TYPE.WARNING, 1007, "SUBAREA", intId & strHydroBank & strJct, "Cannot request a hydrograph printout on the first point.  Skipping printout request.")
        ElseIf blnHydroPrint Or strFirstLast = "L" Or pReservoir IsNot Nothing Then
            strOp = strOp & "1"
        Else
            strOp = strOp & " "
        End If
        'Only worry about the Confluence printout for an interbank confluence.  We should have
        'a flag on the screen to prevent it from being selected otherwise
        If blnConfPrint And (intOps = 2 Or intOps = 3) Then
            strOp = strOp & "1"
        Else
            strOp = strOp & " "
        End If
        'Check for bank cleaning.  Keep it simple and clear all depostis on the first payment
        If strFirstLast = "F" Then
            strOp = strOp & "G"
        ElseIf intOps = 4 And strClear.Length = 0 Then
            'This means that a user didn't request the bank clearing.  We cannot have
            'an imported hydrograph clearing it's own sediment isue (causes big problems
            'for the model) so we simply won't print this card. We'll note it because
            'a user actively selected this as an option
            strOp = strOp & " "
            pErrors.AddError(CError.ERROR_TYPE.CAUTION, 1005, "SUBAREA", intId & strHydroBank & strJct, "Imported hydrograph does not clear bank prior to importing.")
        ElseIf (intOps = 0 Or intOps = 1 Or intOps = 4) And strClear.Length = 1 Then
            strOp = strOp & strClear
            'If this has been selected, we'll throw a warning if we're clearing another bank.  We normally
            'don't want to clear another bank.  This is poor model setup which leads to uneven responses
            'in the models. i.e. you have a 20 bank after a 10 on the same channel and the bank was not
            'cleared
            If strClear <> strHydroBank And strClear <> "G" Then
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1006, "SUBAREA", intId & strHydroBank & strJct, "Clear Hydrograph is clearing a bank other than the current bank: " & strClear & ".")
            End If
        Else
            'Normal situation.  Keep the deposit
            strOp = strOp & " "
        End If
        'Some hydrograph stufff.  These junctions are in the middle.  The special ops
        'are at the top or bottom.  Only those are used on subareas.
        If strFirstLast = "F" Then
            strOp = strOp & "1"
        ElseIf strFirstLast = "L" Then
            strOp = strOp & "2"
        Else
            strOp = strOp & " "
        End If
        'One more for the Hydrograph printout.
        If intOps = 4 Then
            strOp = strOp & "A"
        Else
            strOp = strOp & " "
        End If
        'Put in another blank
        strOp = strOp & " "
        '
        'After all that has been done, create the first route card
        If pRouting IsNot Nothing Then
            ' The second routing part ends the line, so no padding is needed when it is absent.
            strCard = pRouting.CreateCard(2)
            strOp = strOp & strCard
        End If
        'Put in a return.
        strOp = strOp & strReturn
        'Handle reservoirs
        If pReservoir IsNot Nothing Then
            ' The reservoir card reads its routing from pReservoir.pRouting, so the lateral
            ' routing is lent to it only while its card is built. It is then reset so the
            ' reservoir holds no reference to this operation's routing between calls.
            pReservoir.pRouting = pRouting2
            strCard = pReservoir.CreateCard(intJob, strTemp, pRainCurves)
            strOp = strOp & strCard
            'Reset so we don't keep this around
            pReservoir.pRouting = Nothing
        End If
        'Create a new operation as the divert path if necessary then stick together.  Do the routing if it has any
        'The reservoirs can only be where they are now.
        If intOps = 3 Then
            strTemp2 = "006" & pUtils.FillString(Format(intJob, "0"), 6)
            'Find the subarea number etc
            strTemp2 = strTemp2 & pUtils.FillString(Format(intId, "000"), 5) & strJct & " "
            'Need to find the proper rain curve ID
            pRainCurve = pRainCurves.FindCurve("J" & strTemp)
            If pRainCurve Is Nothing Then
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 1020, "SUBAREA", intId & strHydroBank & strJct, "Unable to find Rain Mass Curve 'J" & strTemp & "'.  GalreRix will not be able to run.")
                strRet = "J" & strTemp
            Else
                strRet = pRainCurve.strAltId
            End If
            'Fill in the ramaining half
            strTemp2 = strTemp2 & "010      099" & strRet
            'Now get routing data if the op has any
            If pRouting2 IsNot Nothing Then
                strTemp2 = strTemp2 & pRouting2.CreateCard(1)
            Else
                strTemp2 = strTemp2 & "                     "
            End If
            'Fill space
            strTemp2 = strTemp2 & "        "
            'Everybody gets a space between the route and the print option
            strTemp2 = strTemp2 & " "
            'Decide to do a hydrograph printout if they want it or they are on the last point.
            'On the first point a hydrograph makes no sense
            If blnHydroPrint Or strFirstLast = "L" Then
                strTemp2 = strTemp2 & "1"
            Else
                strTemp2 = strTemp2 & " "
            End If
            'Add the confluence data.  Not sure what to do here?
            If blnClearLateral Then
                strTemp2 = strTemp2 & " " & strJct
            Else
                strTemp2 = strTemp2 & "  "
            End If
            'I guess we're using this as a Hydrograph case too.
            strTemp2 = strTemp2 & "   "
            'If we have a lateral routing then put it in
            If pRouting2 IsNot Nothing Then
                strTemp2 = strTemp2 & pRouting2.CreateCard(2)
            End If
            'Add a return and add to the original string
            strOp = strOp & strTemp2 & strReturn
        End If
        '
        'Now we have an operation or two.  Return it 
        Return strOp
    End Function
    'Creates the header operation(s) for the subarea to output the subarea.
    Public Function CreateHeader(ByVal intJob As Long) As String
        Dim strHeader As String
        Dim strTemp As String
        Dim pUtils As CUtils = New CUtils
        '
        'Create an operation of format (NOT GOOD)
        '
        '"005" + <job#> + <Subarea> + <Bank> + <JCT> + space + << <Results data>> 
        '
        strHeader = "005" & pUtils.FillString(Format(intJob, "0"), 6)
        'Find the subarea number etc
        strHeader = strHeader & pUtils.FillString(Format(intId, "000"), 5) & strHydroBank
        'If this is interbank then we need to add the junction; otherwise leave a space
        If intOps = 2 Or intOps = 3 Then
            strTemp = strJct
        Else
            strTemp = " "
        End If
        strHeader = strHeader & strTemp & "Header place holder"
        'Now look for a split to put in a second operation
        If intOps = 3 Then
            strTemp = "005" & pUtils.FillString(Format(intJob, "0"), 6)
            strTemp = strTemp & pUtils.FillString(Format(intId, "000"), 5) & strJct & " Split Header place holder"
            strHeader = strHeader & vbCrLf & strTemp
        End If
        Return strHeader
    End Function
    '
    Public Overrides Function ToString() As String
        Dim pUtils As CUtils = New CUtils
        Dim strSummary As String = ""
        '
        Select Case intOps
            Case 0
                strSummary = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & vbTab & "SUBAREA"
            Case 1
                strSummary = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & vbTab & "PLACE HOLD"
            Case 2
                strSummary = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & strJct & vbTab & "JUNCTION"
            Case 3
                strSummary = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & strJct & vbTab & "DIV/SPLIT"
            Case 4
                strSummary = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & vbTab & "IMPORT HYDRO"
        End Select
        '
        If strDesc IsNot Nothing Then
            strSummary = strSummary & vbTab & strDesc
        End If
        '
        Return strSummary
    End Function
    '
    Public Function GetDetail() As String
        Dim pUtils As CUtils = New CUtils
        Dim strDetail As String
        Dim strReturn As String = vbCrLf
        '
        strDetail = ""
        '
        Select Case intOps
            Case 0
                strDetail = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & vbTab & "SUBAREA" & vbTab & "Area: " & intArea & vbTab & "Imp: " & intImp & vbTab & "TC:" & intTC & vbTab & "Zone: " & strMass & strReturn
            Case 1
                strDetail = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & vbTab & "PLACE HOLD" & strReturn
            Case 2
                strDetail = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & strJct & vbTab & "JUNCTION" & strReturn
            Case 3
                strDetail = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & strJct & vbTab & "DIV/SPLIT" & vbTab & "Split Flow: " & intSplit & strReturn
            Case 4
                strDetail = pUtils.FillString(Format(intId, "000"), 6) & strHydroBank & vbTab & "IMPORT HYDRO" & vbTab & "Area: " & intArea & vbTab & "Hydro Name: " & strHydro & strReturn
        End Select
        'Now add reservoir and routing
        If pReservoir IsNot Nothing Then
            strDetail = strDetail & strReturn & pReservoir.GetDetail()
        End If
        'Now add routing and routing2 information
        If pRouting IsNot Nothing Then
            strDetail = strDetail & strReturn & "Routing  " & pRouting.GetDetail()
        End If
        If pRouting2 IsNot Nothing Then
            strDetail = strDetail & strReturn & "Lateral Routing  " & pRouting2.GetDetail()
        End If
        '
        Return strDetail
    End Function
    '
    Public Overrides Function CreateOutput(ByRef intLines As Integer, Optional ByVal intFormat As Integer = 0) As String
        Dim pUtils As CUtils = New CUtils
        Dim strOutput As String
        Dim strReturn As String = vbCrLf
        Dim strDetail As String = ""
        Dim strSplit As String = ""
        Dim strDetail2 As String = ""
        Dim strTc As String
        Dim strTc2 As String = ""
        Dim strCurrent As String
        Dim intCount As Integer
        '
        'Check if we have any results to print.  Create a dummy record if we don't
        If pResults Is Nothing Then
            'This can lead to a mismatch in the balance check
            'Previosly I put in a dummy route of 39mins to blast us out of the error.
            'The error check should have tripped prior to this section of code so I need
            'to find out where this is occuring.
            intLines = 1
            pErrors.AddError(CError.ERROR_TYPE.FATAL, 1000, "SUBAREA", intId & strHydroBank & strJct, "GalreRix Program Error.  No results were returned.")
            Return "    " & pUtils.FillString(Format(intId, "0"), 5) & strHydroBank & strJct & " --------- ERROR NO RESULTS RETURNED ------------" & strReturn
        End If
        '
        'Now we're good so go ahead and process to the results
        'Initialize
        intLines = 0
        strOutput = ""

        'Check if we are printing in the format for the Hydrograph report
        If intFormat = 1 Then
            strOutput = "-----------------------------------------------------------------------------------------------------" & strReturn
            ' A diversion header leaves out the junction, because the junction names the lateral
            ' bank printed from pResults2.
            If intOps = 3 Then
                strOutput = strOutput & "            HYDROGRAPH PRINTOUT AT: " & pUtils.FillString(intId, 4) & strHydroBank & strReturn
            Else
                strOutput = strOutput & "            HYDROGRAPH PRINTOUT AT: " & pUtils.FillString(intId, 4) & strHydroBank & strJct & strReturn
            End If
            strOutput = strOutput & "-----------------------------------------------------------------------------------------------------" & strReturn
            intLines = intLines + 3
        End If
        'Check for a message
        If (strDesc IsNot Nothing) AndAlso strDesc.Length > 0 Then
            If intFormat = 0 Then
                strOutput = strOutput & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & ":  " & strDesc & strReturn
            ElseIf intFormat = 1 Then
                strOutput = strOutput & "            DESCRIPTION: " & strDesc & strReturn
            End If
            intLines = intLines + 1
        End If
        'Check for a bank clearing message
        If strClear.Length > 0 Then
            strOutput = strOutput & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(strHydroBank & strJct, 2, True) & ":  Clearing Hydrograph Bank:  " & strClear & strReturn
            intLines = intLines + 1
        End If
        'Check for a lateral clearing message
        If blnClearLateral Then
            strOutput = strOutput & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(strHydroBank & strJct, 2, True) & ":  Clearing Lateral Bank:  " & strJct & strReturn
            intLines = intLines + 1
        End If
        'Don't let the TC be blank
        If pResults.intTotQTime = 0 Then
            strTc = "----"
        Else
            strTc = pUtils.FillString(pResults.intTotQTime, 4)
        End If
        If pResults2 IsNot Nothing Then
            If pResults2.intTotQTime = 0 Then
                strTc2 = "----"
            Else
                strTc2 = pUtils.FillString(pResults2.intTotQTime, 4)
            End If
        End If

        '
        'Create the detals and line counts for the routing
        If pRouting IsNot Nothing And intFormat = 0 Then
            If pResults.intRout > 0 Then
                If pResults.intRout <> pRouting.intType Then
                    strCurrent = "#"
                Else
                    strCurrent = " "
                End If
                Select Case pResults.intRout
                    Case 1
                        strDetail = strCurrent & "MOUNTAIN " & pUtils.FillString(pResults.intLength.ToString, 6) & "  " & Format(pResults.dblSlope, "0.00000") & "    ---     ----    -----  -----    --     --"
                    Case 2
                        strDetail = strCurrent & "VALLEY   " & pUtils.FillString(pResults.intLength.ToString, 6) & "  " & Format(pResults.dblSlope, "0.00000") & "    ---     ----    -----  -----    --     --"
                    Case 3
                        strDetail = strCurrent & "40' ROAD " & pUtils.FillString(pResults.intLength.ToString, 6) & "  " & Format(pResults.dblSlope, "0.00000") & "    ---     ----    -----  -----    --     --"
                    Case 4
                        strDetail = strCurrent & "PIPE     " & pUtils.FillString(pResults.intLength.ToString, 6) & "  " & Format(pResults.dblSlope, "0.00000") & "  " & pUtils.FillString(Format(pResults.dblSize, "0.00"), 8) & "  ----    -----  -----    --     --"
                    Case 5
                        strDetail = strCurrent & "CHANNEL  " & pUtils.FillString(pResults.intLength.ToString, 6) & "  " & Format(pResults.dblSlope, "0.00000") & "  " & pUtils.FillString(Format(pResults.dblSize, "0"), 5) & "     " & Format(pResults.dblZ, "0.00") & "    " & Format(pRouting.dblBottomN, "0.000") & "  " & Format(pRouting.dblSideN, "0.000") & "    --     --"
                    Case 6
                        strDetail = strCurrent & "CHANNELV " & pUtils.FillString(pResults.intLength.ToString, 6) & "  " & Format(pResults.dblSlope, "0.00000") & "  " & pUtils.FillString(Format(pResults.dblSize, "0"), 5) & "     " & Format(pResults.dblZ, "0.00") & "    " & Format(pRouting.dblBottomN, "0.000") & "  " & Format(pRouting.dblSideN, "0.000") & "    " & pUtils.FillString(Format(pRouting.intMaxVel, "0"), 2) & "     " & pUtils.FillString(Format(pRouting.intMaxDepth, "0"), 2)
                    Case Else
                        strDetail = ""
                End Select
            Else
                strDetail = " ---------------------- Unknown Routing Error --------------------------"
            End If
        Else
            'Remove the routing indicator for the reserovir (Reason its last)
            strDetail = " -------    ----  -------    ---     ----    -----  -----    --     --"
        End If
        'If we're in the regular format, we need a deper output to stick
        'the soil and MASS information on the first line
        If intFormat = 0 Then
            Select Case intOps
                Case 0
                    'If doing a subarea then fill the soils and the MASS
                    'Get it
                    Dim strIntensity As String
                    ' RAIN1 to RAIN4 print as letters A to D. Any other mass name prints as is,
                    ' followed by the storm, e.g. "RAIN2" with storm 25 gives "B25".
                    Select Case strMass
                        Case "RAIN1"
                            strIntensity = "A"
                        Case "RAIN2"
                            strIntensity = "B"
                        Case "RAIN3"
                            strIntensity = "C"
                        Case "RAIN4"
                            strIntensity = "D"
                        Case Else
                            strIntensity = strMass
                    End Select
                    'Use the storm that this operation used for its card
                    strDetail2 = "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & "  " & Format(pResults.intSoil, "000") & "   " & pUtils.FillString(strIntensity & Format(intUsedStorm, "00"), 6, True) & " " & pUtils.FillString(pResults.intTc, 2) & "  " & pUtils.FillString(pResults.intPctImp, 3) & " " & pUtils.FillString(pResults.intSubArea, 6) & " " & pUtils.FillString(pResults.intSubQ, 6) & "  " & pUtils.FillString(pResults.intTotArea, 7) & "  " & pUtils.FillString(pResults.intTotQ, 6) & "   " & strTc & "   " & strDetail & strReturn
                    intCount = 1
                Case 1
                    strDetail2 = "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & "  ---   ---    --   --    ---    ---  " & pUtils.FillString(pResults.intTotArea, 7) & "  " & pUtils.FillString(pResults.intTotQ, 6) & "   " & strTc & "   " & strDetail & strReturn
                    intCount = 1
                Case 2
                    'If doing a confluence then we need to list all the results based on the bank
                    'get the bank order and call the appropriate value.
                    'Sometimes these two printouts will be different, sometimes they will

                    If blnConfPrint Then
                        'Do the printout and then drop down to do the main confluence
                        strDetail2 = "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True)
                        strDetail2 = strDetail2 & "  **********************************************************************************************************" & strReturn
                        strDetail2 = strDetail2 & "            *          Peak in " & pResults.strBank1 & ": " & pUtils.FillString(Format(pResults.dblPeak1, "0.00"), 11) & " cfs @ " & pUtils.FillString(pResults.intTime1, 4) & " min  Q in " & pResults.strBank2 & ": " & pUtils.FillString(Format(pResults.dblQ1b, "0.00"), 11) & " cfs  Combined Q: " & pUtils.FillString(Format(pResults.dblQ1a, "0.00"), 11) & " cfs   *" & strReturn
                        strDetail2 = strDetail2 & "            *          Peak in " & pResults.strBank2 & ": " & pUtils.FillString(Format(pResults.dblPeak2, "0.00"), 11) & " cfs @ " & pUtils.FillString(pResults.intTime2, 4) & " min  Q in " & pResults.strBank1 & ": " & pUtils.FillString(Format(pResults.dblQ2b, "0.00"), 11) & " cfs  Combined Q: " & pUtils.FillString(Format(pResults.dblQ2a, "0.00"), 11) & " cfs   *" & strReturn
                        strDetail2 = strDetail2 & "            *      Combined Peak: " & pUtils.FillString(Format(pResults.dblPeak3, "0.00"), 11) & " cfs @ " & pUtils.FillString(pResults.intTotQTime, 4) & " min  Q in " & pResults.strBank1 & ": " & pUtils.FillString(Format(pResults.dblQ3a, "0.00"), 11) & " cfs      Q in " & pResults.strBank2 & ": " & pUtils.FillString(Format(pResults.dblQ3b, "0.00"), 11) & " cfs   *" & strReturn
                        strDetail2 = strDetail2 & "            **********************************************************************************************************" & strReturn
                        ' Six lines: the five boxed confluence lines plus the row appended after
                        ' this If.
                        intCount = 6
                    Else
                        intCount = 1
                        strDetail2 = ""
                    End If
                    strDetail2 = strDetail2 & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & "  ---   ---    --   -- " & pUtils.FillString(pResults.intSubArea, 6) & " " & pUtils.FillString(pResults.intSubQ, 6) & "  " & pUtils.FillString(pResults.intTotArea, 7) & "  " & pUtils.FillString(pResults.intTotQ, 6) & "   " & strTc & "   " & strDetail & strReturn
                Case 3
                    'For diversions, we need to handle multiple verisions of the output. We'll use the splitType as a flag.

                    'Now get the split type parameters on line 1
                    Select Case intSplitType
                        Case 1
                            strSplit = "Proportioned to Q " & pUtils.FillString(pResults.intSplit, 7) & "%       "
                        Case 2
                            strSplit = pUtils.FillString(intSplit, 3) & "% to channel " & strHydroBank & "                "
                        Case 3
                            strSplit = "Up to " & pUtils.FillString(pResults.intSplit, 7) & "cfs to channel " & strHydroBank & "    "
                        Case 4
                            strSplit = "Above " & pUtils.FillString(pResults.intSplit, 7) & "cfs to channel " & strHydroBank & "    "
                    End Select
                    strDetail2 = "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & ":  Control/Diversion: " & strSplit & strReturn
                    intCount = 1
                    'Technically, we have an Op with a Q-Split-1 in the system
                    If blnConfPrint Then
                        strDetail2 = strDetail2 & "            **********************************************************************************************************" & strReturn
                        strDetail2 = strDetail2 & "            *      Combined Peak: " & pUtils.FillString(Format(pResults.dblPeak1, "0.00"), 11) & " cfs @ " & pUtils.FillString(pResults.intTime1, 4) & " min  Q in " & pResults.strBank1 & ": " & pUtils.FillString(Format(pResults.dblQ1a, "0.00"), 11) & " cfs      Q in " & pResults.strBank2 & ": " & pUtils.FillString(Format(pResults.dblQ1b, "0.00"), 11) & " cfs   *" & strReturn
                        strDetail2 = strDetail2 & "            *          Peak in " & pResults.strBank1 & ": " & pUtils.FillString(Format(pResults.dblPeak3, "0.00"), 11) & " cfs @ " & pUtils.FillString(pResults.intTotQTime, 4) & " min  Q in " & pResults.strBank2 & ": " & pUtils.FillString(Format(pResults.dblQ3b, "0.00"), 11) & " cfs  Combined Q: " & pUtils.FillString(Format(pResults.dblQ3a, "0.00"), 11) & " cfs   *" & strReturn
                        strDetail2 = strDetail2 & "            *          Peak in " & pResults.strBank2 & ": " & pUtils.FillString(Format(pResults.dblPeak2, "0.00"), 11) & " cfs @ " & pUtils.FillString(pResults.intTime2, 4) & " min  Q in " & pResults.strBank1 & ": " & pUtils.FillString(Format(pResults.dblQ2a, "0.00"), 11) & " cfs  Combined Q: " & pUtils.FillString(Format(pResults.dblQ2b, "0.00"), 11) & " cfs   *" & strReturn
                        strDetail2 = strDetail2 & "            **********************************************************************************************************" & strReturn
                        ' Five boxed lines here. The row below adds the last count.
                        intCount = intCount + 5
                    End If
                    'All types have a second half
                    strDetail2 = strDetail2 & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & "  ---   ---    --   --    ---    ---  " & pUtils.FillString(pResults.intTotArea, 7) & "  " & pUtils.FillString(pResults.intTotQ, 6) & "   " & strTc & "   " & strDetail & strReturn
                    intCount = intCount + 1
                Case 4
                    'Need to get the info on the Hydrograph
                    strDetail2 = "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & ":  Import Hydro: " & pUtils.FillString(strHydro, 42, True) & strReturn
                    strDetail2 = strDetail2 & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & "  ---   ---    --   -- " & pUtils.FillString(pResults.intSubArea, 6) & " " & pUtils.FillString(pResults.intSubQ, 6) & "  " & pUtils.FillString(pResults.intTotArea, 7) & "  " & pUtils.FillString(pResults.intTotQ, 6) & "   " & strTc & "   " & strDetail & strReturn
                    intCount = 2
                    '
                Case Else
                    strDetail2 = "    " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults.strBank, 2, True) & "    Error Unknown Operation" & strReturn
                    intCount = 1
            End Select
        End If
        'Get the "Total Area" for the hydrograh printout
        If intFormat = 1 Then
            ' Format 1 skips the table block above, so this starts the output fresh. It is one
            ' area line, plus three hydrograph lines when a hydrograph exists.
            strDetail2 = "            TOTAL AREA TO HYDROGRAPH: " & pUtils.FillString(pResults.intTotArea, 7) & "    acres" & strReturn
            intCount = 1
            'Add information that comes from the hydrograph if it exists.  It SHOULD exist
            If pResults IsNot Nothing Then
                If pResults.pHydro IsNot Nothing Then
                    ' The peak and the volume are computed here, so the fields read below are
                    ' current.
                    pResults.pHydro.FindPeak()
                    pResults.pHydro.CalculateVolume()
                    'We don't print the start time of this 'hydrograph at 'This hydrograph

                    strDetail2 = strDetail2 & "            HYDROGRAPH PEAK:          " & pUtils.FillString(Format(pResults.pHydro.dblPeakQ, "0"), 7) & "    cfs" & strReturn
                    strDetail2 = strDetail2 & "            TIME OF PEAK:             " & pUtils.FillString(pResults.pHydro.intPeakTime, 7) & "    minutes" & strReturn
                    ' Volume divided by 43560, the cubic feet in one acre-foot. For example 87120
                    ' gives "2.00".
                    strDetail2 = strDetail2 & "            HYDROGRAPH VOLUME:        " & pUtils.FillString(Format(pResults.pHydro.intOutVolume / 43560.0#, "0.00"), 10) & " acre-ft" & strReturn
                    intCount = intCount + 3
                Else
                    'Did not have a hydrograph so did not add to the output count
                End If
            End If
        End If
        'Add to the string and count lines
        strOutput = strOutput & strDetail2
        intLines = intLines + intCount
        ' intCount is reset because it is reused to receive the reservoir's line count.
        intCount = 0
        strDetail2 = ""
        'Clear out detail from any resutls2  - Just in case
        '
        'Work the second bank on diversion cases if you want it here
        '
        If pResults2 IsNot Nothing Then
            'Need to double check the printout
            If intFormat = 0 Then
                'For standard printout
                If pRouting2 IsNot Nothing And intFormat = 0 Then
                    If pResults2.intRout > 0 Then
                        If pResults2.intRout <> pRouting2.intType Then
                            strCurrent = "#"
                        Else
                            strCurrent = " "
                        End If
                        Select Case pResults2.intRout
                            Case 1
                                strDetail = strCurrent & "MOUNTAIN " & pUtils.FillString(pResults2.intLength.ToString, 6) & "  " & Format(pResults2.dblSlope, "0.00000") & "    ---     ----    -----  -----    --     --"
                            Case 2
                                strDetail = strCurrent & "VALLEY   " & pUtils.FillString(pResults2.intLength.ToString, 6) & "  " & Format(pResults2.dblSlope, "0.00000") & "    ---     ----    -----  -----    --     --"
                            Case 3
                                strDetail = strCurrent & "40' ROAD " & pUtils.FillString(pResults2.intLength.ToString, 6) & "  " & Format(pResults2.dblSlope, "0.00000") & "    ---     ----    -----  -----    --     --"
                            Case 4
                                strDetail = strCurrent & "PIPE     " & pUtils.FillString(pResults2.intLength.ToString, 6) & "  " & Format(pResults2.dblSlope, "0.00000") & "  " & pUtils.FillString(Format(pResults2.dblSize, "0.00"), 8) & "  ----    -----  -----    --     --"
                            Case 5
                                strDetail = strCurrent & "CHANNEL  " & pUtils.FillString(pResults2.intLength.ToString, 6) & "  " & Format(pResults2.dblSlope, "0.00000") & "  " & pUtils.FillString(Format(pResults2.dblSize, "0"), 5) & "     " & Format(pResults2.dblZ, "0.00") & "    " & Format(pRouting2.dblBottomN, "0.000") & "  " & Format(pRouting2.dblSideN, "0.000") & "    --     --"
                            Case 6
                                strDetail = strCurrent & "CHANNELV " & pUtils.FillString(pResults2.intLength.ToString, 6) & "  " & Format(pResults2.dblSlope, "0.00000") & "  " & pUtils.FillString(Format(pResults2.dblSize, "0"), 5) & "     " & Format(pResults2.dblZ, "0.00") & "    " & Format(pRouting2.dblBottomN, "0.000") & "  " & Format(pRouting2.dblSideN, "0.000") & "    " & pUtils.FillString(Format(pRouting2.intMaxVel, "0"), 2) & "     " & pUtils.FillString(Format(pRouting2.intMaxDepth, "0"), 2)
                            Case Else
                                strDetail = ""
                        End Select
                    Else
                        strDetail = " ---------------------- Unknown Routing Error --------------------------"
                    End If
                    'Only print the second section for diff
                    If intOps = 3 Then
                        strDetail2 = "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults2.strBank, 2, True) & ":  Lateral Flow after Split/Diversion" & strReturn
                        strDetail2 = strDetail2 & "   " & pUtils.FillString(Format(intId, "0"), 5) & pUtils.FillString(pResults2.strBank, 2, True) & "  ---   ---    --   --    ---    ---  " & pUtils.FillString(pResults2.intTotArea, 7) & "  " & pUtils.FillString(pResults2.intTotQ, 6) & "   " & strTc2 & "   " & strDetail & strReturn
                        intLines = intLines + 2
                        strOutput = strOutput & strDetail2
                    End If
                End If
            ElseIf intFormat = 3 Then
                'Repeat the hugo routine because this was already zapped above
                strOutput = "-----------------------------------------------------------------------------------------------------" & strReturn
                If intOps = 3 Then
                    strOutput = strOutput & "            HYDROGRAPH PRINTOUT AT: " & pUtils.FillString(intId, 4) & strJct & strReturn
                Else
                    strOutput = strOutput & "            HYDROGRAPH PRINTOUT AT: " & pUtils.FillString(intId, 4) & strHydroBank & strJct & strReturn
                End If
                strOutput = strOutput & "-----------------------------------------------------------------------------------------------------" & strReturn
                intLines = intLines + 3
                'Now print the second half
                strDetail2 = "            TOTAL AREA TO HYDROGRAPH: " & pUtils.FillString(pResults2.intTotArea, 7) & "    acres" & strReturn
                intCount = 1
                'Add information that comes from the hydrograph if it exists.  It SHOULD exist
                If pResults2.pHydro IsNot Nothing Then
                    pResults2.pHydro.FindPeak()
                    pResults2.pHydro.CalculateVolume()
                    'We don't print the start time of this 'hydrograph at 'This hydrograph
                    strDetail2 = strDetail2 & "            HYDROGRAPH PEAK:          " & pUtils.FillString(Format(pResults2.pHydro.dblPeakQ, "0"), 7) & "    cfs" & strReturn
                    strDetail2 = strDetail2 & "            TIME OF PEAK:             " & pUtils.FillString(pResults2.pHydro.intPeakTime, 7) & "    minutes" & strReturn
                    strDetail2 = strDetail2 & "            HYDROGRAPH VOLUME:        " & pUtils.FillString(Format(pResults2.pHydro.intOutVolume / 43560.0#, "0.00"), 10) & " acre-ft" & strReturn
                    intCount = intCount + 3
                Else
                    'Did not have a hydrograph so did not add to the output count
                End If
                strOutput = strOutput & strDetail2
                intLines = intLines + intCount
            End If
        Else
            'we need a dummy spot here for the reservoir
            strDetail = " -------    ----  -------    ---     ----    -----  -----    --     --"
        End If
        '
        'Cycle through the remainder of the reservoirs and geth the detail for them
        'Do this regardless of results1 or results2
        'Note: We can only get one reservoir on any operation
        '
        If pReservoir IsNot Nothing Then
            'Set the strRouting flag on the reservoir for it to use
            'in the second portion of the output.  For now this should be a dummy routing
            pReservoir.strRouting = strDetail
            strDetail = pReservoir.CreateOutput(intCount, intFormat)
            strOutput = strOutput & strDetail
            intLines = intLines + intCount
        End If
        '
        'Return the output
        Return strOutput

    End Function

End Class
