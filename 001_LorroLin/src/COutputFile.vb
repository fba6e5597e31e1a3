'represents the output file
Public Class COutputFile
    Private pProj As CProject     'the current project shortcut
    Public pErrors As CErrorList 'the list of errors and warnings from model executions (errors are currently listed when discovered during reading tapes)

    ''' <summary>
    ''' pErrors starts empty for each output object. CreateOutput fills it while reading the
    ''' tapes and checking the reservoirs.
    ''' </summary>
    Sub New(ByVal pProject As CProject)
        pProj = pProject
        pErrors = New CErrorList
    End Sub

    'creates the output file FROM THE PROJECT and saves it in strFile - blnRun22 True if error checking is not enabled for this run
    Public Sub CreateOutput(ByVal strFile As String, ByVal pProj As CProject, Optional ByVal blnRun22 As Boolean = False)
        ' Builds the report in this order: title page, model results, issues/warnings,
        ' hydrograph printouts, model input. The tapes must be read before the results are
        ' printed, because the operations' output uses the results added from them.
        Dim strHeader As String     'holds the header lines of the current section of the output file
        Dim strOut As String        'the current output line
        Dim strCode As String       'holds the line break for output files
        Dim strCheck As String      'holds the page break for output files
        Dim strQLabel As String     'temporary hold for current label of Q being read (HYDRO, FATTENED, etc...)
        Dim strQNode As String      'temporary hold for the current line code or node identifier of Q being read
        Dim lngJct As Long          'the current node identifier of a Q being read
        Dim lngPageNum As Long      'holds the current page number
        Dim intPageLines As Integer 'the maximum number of lines per output page
        Dim i As Long               'counters
        Dim lngPt As Long           'the current point or character position
        Dim strTmp As String        'temporary holder
        Dim CUt As New CUtils       'the utility object
        Dim COp As COperationBase   'the current operation being printed
        Dim pRes As COpsReservoir   'the current reservoir operation
        Dim pSub As COpsSubarea     'the current subarea operation
        Dim intLines As Integer     'the number of lines the current section header takes
        Dim intCopyLines As Integer 'the number of lines used by the copyright area
        Dim intPos As Integer       'the current line of the page that the output reaches
        Dim intCol As Integer       'the number of values placed on the current row
        Dim ipt As CIntPoint        'temporary holder for an intpoint
        Dim pError As CError        'current error when spooling through
        Dim blnInRes As Boolean     'True if we are currently in the reservoir node
        Dim blnPrint As Boolean     'True if the current row is complete and ready to print
        Dim strP As String          'the name of the file to open
        Dim intEndLine As Integer   'the number of lines an operation takes
        Dim intPageWidth As Integer 'the maximum width of a page
        Dim strCopyRt As String     'the top text block including copyright information
        Dim strTextEditor As String 'the text editor used to view the output file
        Dim strDos As String        'the DOS EXE version information
        Dim intMaxRows As Integer   'the number of header rows for the reservoir routing table
        Dim ProgramVersion As New ProgramVersion    'version of the program

        If Not pProj Is Nothing Then
            strQLabel = ""          'initialize the label
            strQNode = ""
            If blnRun22 = True Then
                ' This caution is added before any tape is read. It is reported with the error
                ' type, not as a warning.
                pErrors.AddError(CError.ERROR_TYPE.CAUTION, 0, "GalreRix2.6", "Model", "Caution:  Running a GalreRix 2.2 model with import and error checking off.")
            End If

            strCode = vbCrLf                    'holds the line break for output files
            ' Each form feed starts a new printed page.
            strCheck = vbFormFeed               'holds the page break for output files
            intPageLines = pProj.GetPageLines()                 'get the number of lines per page from the project
            intPageWidth = pProj.GetPageWidth 'get the number of characters in a page of the output file
            strTextEditor = pProj.GetEditor         'get the text editor for opening the output file
            Dim fTmp As String
            'Work directory is now where the output is processed
            fTmp = pProj.GetWorkDirectory

            Try
                'open the output file
                FileOpen(1, strFile, OpenMode.Output)
                'print out the text
                For i = 1 To 5
                    'initialize output file text
                    Print(1, strCode)
                Next

                'print copyright area
                strOut = CUt.Center("Regional Flood Management Agency", intPageWidth) & strCode
                ' strCopyRt collects the block that is repeated at the top of every later
                ' page. The "Results Report" title is printed only on page 1.
                strCopyRt = strOut
                Print(1, strOut)
                strOut = CUt.Center("Modified Rational Method Hydrology Program (GalreRix v2.64)", intPageWidth) & strCode
                strCopyRt = strCopyRt & strOut
                Print(1, strOut)
                ' Only one blank line goes into strCopyRt, although two are printed here.
                strCopyRt = strCopyRt & strCode
                Print(1, strCode)
                Print(1, strCode)
                strOut = CUt.Center("Modified Rational Model Results Report", intPageWidth) & strCode
                Print(1, strOut)
                Print(1, strCode)
                Print(1, strCode)

                ' The job number is padded to 6 characters.
                strOut = CUt.Center("Job: " & CUt.FillString(Format(pProj.intJobNum, "0"), 6, False) & "  Project: " & pProj.strProjectName, intPageWidth) & strCode
                strCopyRt = strCopyRt & strOut     'print project name and job number

                'number of lines used by the copyright area of the output file
                intCopyLines = 4

                Print(1, strOut)
                Print(1, strCode)       'print two breaks to the lines of text that were printed
                Print(1, strCode)

                'print description
                Print(1, "      Project Description" & strCode)
                Print(1, "      ---------------------------------------------------------------------------------------------------------------------------------------------" & strCode)
                For i = 0 To pProj.arrDesc.Count - 1
                    strOut = pProj.arrDesc.Item(i)
                    Print(1, "      " & strOut & strCode)
                Next
                Print(1, strCode & strCode)
                Print(1, "      ---------------------------------------------------------------------------------------------------------------------------------------------" & strCode)

                'get the version information
                Print(1, strCode)
                'print the version of GalreRix used
                Print(1, "      GalreRix version:    " & ProgramVersion.Version & strCode)
                'print the version of the rainfall model used to generate the rainfall
                If Not pProj.GetSoils Is Nothing Then
                    Print(1, "      VCRain version:   " & CStr(pProj.GetSoils.intVers) & strCode)
                End If

                'print the DOS EXE version
                strP = fTmp & "\TAPE05"
                ' TAPE05 stays open as file 2. After the first four lines are checked for the
                ' DOS line, the results loop at PassOne continues from the current position
                ' instead of from the top.
                FileOpen(2, strP, OpenMode.Input)
                For i = 1 To 4
                    If EOF(2) = True Then
                        ' If TAPE05 ends within its first four lines, the curve set and curve
                        ' A-D lines are not printed.
                        GoTo PassOne
                    End If
                    strTmp = LineInput(2).Trim
                    ' A length over 39 guarantees that Substring(37, 2) fits. The offsets
                    ' apply to the trimmed line.
                    If strTmp.Length > 39 Then
                        'the DOS EXE line
                        If strTmp.Substring(37, 2) = "PC" Then
                            'get the ending information from the DOS exe line
                            strDos = strTmp.Substring(37)
                            Print(1, "      DOS EXE version:  " & strDos & strCode)
                        End If
                    End If
                Next

                'print first three lines of information to output file
                'determine the curvesets used
                strTmp = pProj.GetCurveSetName
                Print(1, "      VCRain Curve Set: " & strTmp & strCode)
                Dim pCurve As CCurveInfo = pProj.GetRainCurveInfo(pProj.strRain1)
                If pCurve Is Nothing Then
                    strTmp = "      Curve A:          None"
                Else
                    strTmp = "      Curve A: " & CUt.FillString(pProj.strRain1 & ":", 6, False) & "   " & pCurve.ToString
                End If
                'print curve A information
                Print(1, strTmp & strCode)
                pCurve = pProj.GetRainCurveInfo(pProj.strRain2)
                If pCurve Is Nothing Then
                    strTmp = "      Curve B:          None"
                Else
                    strTmp = "      Curve B: " & CUt.FillString(pProj.strRain2 & ":", 6, False) & "   " & pCurve.ToString
                End If
                Print(1, strTmp & strCode)
                pCurve = pProj.GetRainCurveInfo(pProj.strRain3)
                If pCurve Is Nothing Then
                    strTmp = "      Curve C:          None"
                Else
                    strTmp = "      Curve C: " & CUt.FillString(pProj.strRain3 & ":", 6, False) & "   " & pCurve.ToString
                End If
                Print(1, strTmp & strCode)
                pCurve = pProj.GetRainCurveInfo(pProj.strRain4)
                If pCurve Is Nothing Then
                    strTmp = "      Curve D:          None"
                Else
                    strTmp = "      Curve D: " & CUt.FillString(pProj.strRain4 & ":", 6, False) & "    " & pCurve.ToString
                End If
                Print(1, strTmp & strCode)

                'print the hydrograph information and read the results of the model from the remaining TAPE05 lines
PassOne:            Print(1, strCode)
                Print(1, strCheck)      'print the page break

                While EOF(2) = False
                    strOut = LineInput(2)
                    If strOut.Length > 5 Then
                        ' The code character is read from the second column of the line, not
                        ' the first.
                        strQNode = strOut.Substring(1, 1) 'the code character of the line, if it is a + or a *, we are reading q data
                        If strQNode = "+" Or strQNode = "*" Then
                            ' Drop the leading column. From here on, offset 0 is the code
                            ' character, so the fixed offsets below (15, 55, 77, 79) are
                            ' measured from it.
                            strOut = strOut.Substring(1) 'strip the first character out and analyze the file
                            strTmp = strOut.Substring(15, 4).Trim
                            ' When the node field is blank, lngJct keeps the node of the
                            ' previous line.
                            If strTmp.Length > 0 Then
                                lngJct = CLng(strTmp)
                            End If
                            If blnInRes = True Then
                                'add information to the results object
                                pProj.AddResults(lngJct, "RES", strOut)
                            Else
                                pProj.AddResults(lngJct, "SUB", strOut)
                            End If
                            blnInRes = False
                        ElseIf strQNode = "-" Or strQNode = "#" Then
                            strOut = strOut.Substring(1)
                            blnInRes = True
                            If strOut.Substring(55, 10) = "HYDROGRAPH" Then
                                'add information to the results file
                                strTmp = strOut.Substring(79, 4).Trim
                                ' CInt fails on a non-numeric node field. The Catch below then
                                ' ends the report.
                                lngJct = CInt(strTmp)
                            ElseIf strOut.Substring(55, 9) = "RESERVOIR" Then
                                strTmp = strOut.Substring(77, 4).Trim
                                lngJct = CInt(strTmp)
                            End If
                            ' If the line is neither a HYDROGRAPH nor a RESERVOIR heading,
                            ' lngJct keeps its previous value, and the line is stored under
                            ' that node.
                            pProj.AddResults(lngJct, "RES", strOut)
                        ElseIf strQNode = "P" Then
                            'add a new P error
                            pErrors.AddGalreRixError(strOut.Substring(1))
                        End If
                    End If
                End While

                ' File number 2 is reused for each tape, so every tape must be closed before
                ' the next one is opened.
                FileClose(2)
                ' Reset the node before each tape so that a node from the previous tape is not
                ' carried over. strQLabel is not reset, so a label set in one tape stays in
                ' effect in the next until a heading line replaces it.
                lngJct = 0
                strP = fTmp & "\TAPE06"
                FileOpen(2, strP, OpenMode.Input)
                While EOF(2) = False
                    strOut = LineInput(2)
                    'the reading of how to assign JCT for reservoir lines is changed here
                    'should be tested for various model situations
                    If strOut.Length > 69 Then
                        If strOut.Substring(44, 9) = "RESERVOIR" Then
                            strQLabel = "RESERVOIR"
                            strQNode = strOut.Substring(66, 4).Trim
                            lngJct = CInt(strQNode)
                        ElseIf IsNumeric(strOut.Substring(11, 4).Trim) = True Then
                            'store this as an additional Q line
                            pProj.AddHydrograph(lngJct, strQLabel, strOut, "")
                        End If
                    End If
                End While
                FileClose(2)
                lngJct = 0
                strP = fTmp & "\TAPE07"
                FileOpen(2, strP, OpenMode.Input)
                While EOF(2) = False
                    strOut = LineInput(2)
                    ' A length over 88 covers Substring(50, 38), which needs 88 characters.
                    If strOut.Length > 88 Then
                        If strOut.Substring(50, 38).Trim = "ADJUSTED HYDROGRAPH BEFORE FATTENING" Then
                            strQLabel = "ADJUST"
                        ElseIf strOut.Substring(50, 38).Trim = "ADJUSTED HYDROGRAPH AFTER FATTENING" Then
                            strQLabel = "FATTENED"
                        ElseIf strOut.Substring(50, 38).Trim = "HYDROGRAPH AFTER RESERVOIR ROUTING" Then
                            strQLabel = "RESOUT"
                        ElseIf strOut.Substring(26, 13) = "HYDROGRAPH AT" Then
                            'change the hydrograph JCT number
                            strQNode = strOut.Substring(47, 4).Trim
                            lngJct = CInt(strQNode)
                        ElseIf IsNumeric(strOut.Substring(26, 4).Trim) = True Then
                            'store this as an additional Q line
                            pProj.AddHydrograph(lngJct, strQLabel, strOut, "")
                        End If
                    End If
                End While
                FileClose(2)
                lngJct = 0
                strP = fTmp & "\TAPE04"
                FileOpen(2, strP, OpenMode.Input)
                While EOF(2) = False
                    strOut = LineInput(2)
                    If strOut.Length > 88 Then
                        If strOut.Substring(26, 13) = "HYDROGRAPH AT" Then
                            strQLabel = "HYDRO"
                            'change the hydrograph JCT number
                            strQNode = strOut.Substring(47, 4).Trim
                            lngJct = CInt(strQNode)
                            ' TAPE04 also keeps the 2-character field after the node number.
                            ' It is passed with every data line until the next "HYDROGRAPH AT"
                            ' line.
                            strQNode = strOut.Substring(51, 2).Trim
                        ElseIf IsNumeric(strOut.Substring(26, 4).Trim) = True Then
                            'store this as an additional Q line
                            pProj.AddHydrograph(lngJct, strQLabel, strOut, strQNode)
                        End If
                    End If
                End While
                FileClose(2)

                'determine if any subareas (operations) have invalid reservoir information
                For i = 0 To pProj.arrData.Count - 1
                    COp = pProj.arrData.Item(i)
                    pSub = TryCast(COp, COpsSubarea)
                    ' Only subareas with a reservoir are checked. All others are passed over.
                    If pSub IsNot Nothing AndAlso Not pSub.pReservoir Is Nothing Then
                        'see if routing was off and only adjustment information is reported
                        If pSub.pReservoir.IsAdjustOnly = True And Not pSub.pReservoir.pResults Is Nothing Then
                            'report the variable output
                            Dim iTotQTime As Integer
                            Dim iTotQ As Integer
                            Dim pHyd As CHydrograph
                            ' The adjusted curve must be built from dblAdjust before the
                            ' PRE-FAT hydrograph is created from it.
                            pSub.pReservoir.pResults.pRes.CreateAdjustedCurve(pSub.pReservoir.dblAdjust)
                            pHyd = pSub.pReservoir.pResults.pRes.CreateHydrograph("PRE-FAT")
                            pHyd.FindPeak()
                            pHyd.CalculateVolume()
                            ' Divide by 43560 square feet per acre, so a volume in cubic feet
                            ' becomes acre-feet. For example, 87120 / 43560 = 2.00.
                            pSub.pReservoir.pResults.dblAdjVol = pHyd.intOutVolume / 43560
                            pSub.pReservoir.pResults.dblAdjPeak = pHyd.dblPeakQ
                            ' The total-Q time is taken from the subarea results and copied
                            ' into the reservoir results below.
                            iTotQTime = pSub.pResults.intTotQTime
                            iTotQ = pSub.pResults.intTotQ
                            pHyd = pSub.pReservoir.pResults.pRes.CreateHydrograph("PRE-ADJ")
                            pHyd.FindPeak()
                            pHyd.CalculateVolume()
                            'enter the peak and time into the reservoir results
                            pSub.pReservoir.pResults.dblInPeak = pHyd.dblPeakQ
                            pSub.pReservoir.pResults.intInResTime = CInt(pHyd.intPeakTime)
                            pSub.pReservoir.pResults.dblInVol = pHyd.intOutVolume / 43560
                            'enter the total Q
                            pSub.pReservoir.pResults.intTotQTime = iTotQTime
                        Else
                            'determine if the maximum elevation in the routing is greater than the maximum elevation from the .rsv file
                            If Not pSub.pReservoir.pRes Is Nothing And Not pSub.pReservoir.pResults Is Nothing Then
                                ' Warning 1250 is raised when the routed maximum elevation is
                                ' above the highest stage on the reservoir curve. The location
                                ' joins the id, hydro bank and junction with no separator.
                                If pSub.pReservoir.pResults.dblMaxElev > pSub.pReservoir.pRes.GetMaxStage Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 1250, "RESERVOIR", pSub.intId & pSub.strHydroBank & pSub.strJct, "Stage-Storage-Discharge Curve has been exceeded.  This may result in unrealistic results for reservoir outflow.")
                                End If
                            End If
                        End If
                        'determine if fattening reduced the flow
                        If Not pSub.pReservoir.pResults Is Nothing AndAlso pSub.pReservoir.pResults.pRes.blnFattening = True Then
                            'compare the Pre-Fat flow
                            If pSub.pReservoir.pResults.dblAdjVol > pSub.pReservoir.pResults.dblFatVol Then
                                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1260, "FATTENING", pSub.pReservoir.intId & pSub.pReservoir.strHydroBank, "Fattening reduced the volume of the hydrograph.  It is recommended to remove fattening from the model.")
                            End If
                        End If
                    End If
                Next

                'now read in the output information directly from the project and print it to the output file
                'print the headers
                strHeader = CUt.Center("Model Results", intPageWidth) & strCode
                strOut = "   |---------- SUBAREA DATA AND RESULTS --------|-- ACCUMULATED DATA --|------------ ROUTING AFTER ACCUMULATION ---------------------------------|" & strCode
                strHeader = strHeader & strOut
                strOut = "   | NODE   SOIL  RAIN   TC    %    AREA  FLOW  |  AREA    FLOW   TIME |  CHANNEL  LENGTH   SLOPE     SIZE    H:V       N VALUES      VEL  DEPTH |" & strCode
                strHeader = strHeader & strOut
                strOut = "   |  ID    TYPE  ZONE (MIN)  IMP   (AC)  (CFS) |  (AC)    (CFS)  (MIN)|    TYPE    (FT)   (FT/FT)    (FT)    (Z)     CHNL   SIDES  (FT/S)  (FT) |" & strCode
                strHeader = strHeader & strOut
                strOut = "   |--------------------------------------------|----------------------|-------------------------------------------------------------------------|" & strCode
                strHeader = strHeader & strOut
                'print the header for the file
                lngPageNum = 2
                Print(1, strCopyRt)
                Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                Print(1, strHeader)
                intLines = 5            'the lines used by the header
                'the line that we are starting with
                intPos = intCopyLines + intLines + 1
                'prepare the error file for reading
                pErrors.RetrieveErrorsFrom(pProj.pErrors)

                'print the operations
                For i = 0 To pProj.arrData.Count - 1
                    COp = pProj.arrData.Item(i)
                    ' intEndLine is read after this call as the number of lines in the
                    ' returned block.
                    strOut = COp.CreateOutput(intEndLine, 0)
                    'check if adding lines takes us past the end of the page
                    If intPos + intEndLine > intPageLines Then
                        'add a page to the output file
                        lngPageNum = lngPageNum + 1
                        Print(1, strCheck)      'print the page break
                        Print(1, strCopyRt)       'the startup lines
                        Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                        'print the header for the file
                        Print(1, strHeader)
                        intPos = intCopyLines + intLines + 1
                    End If
                    Print(1, strOut)      'print the results
                    intPos = intPos + intEndLine
                Next

                'print the errors and warnings
                'print error start lines
                If intPos + 2 <= intPageLines Then
                    'add 2 lines to the output file for the end of the operations
                    Print(1, strCode)
                    Print(1, strCode)
                    intPos = intPos + 2
                End If

                strHeader = CUt.Center("Issue/Warning Messages", intPageWidth) & strCode
                strOut = "      TYPE      ERR NO   PROCEDURE    LOCATION   MESSAGE                                            " & strCode
                strHeader = strHeader & strOut
                strOut = "     ---------------------------------------------------------------------------------------------------------------------------------------------" & strCode
                strHeader = strHeader & strOut
                intLines = 3
                ' Keep the section header together with room for at least two message lines.
                ' Otherwise start a new page.
                If intPos + intLines + 2 > intPageLines Then
                    lngPageNum = lngPageNum + 1
                    Print(1, strCheck)      'print the page break
                    Print(1, strCopyRt)       'print the startup lines
                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                    intPos = intCopyLines + 1
                End If
                Print(1, strHeader)
                intPos = intPos + intLines
                'print the errors, if any
                pErrors.Reset()
                pError = pErrors.GetNextError
                If pError Is Nothing Then
                    strOut = "       NO ISSUES OR WARNINGS DETECTED"
                    ' The "no issues" line takes one page line.
                    intPos = intPos + 1
                    Print(1, strOut & strCode)
                Else
                    While Not pError Is Nothing
                        'print the error out to the file
                        strOut = "     " & CUt.FillString(pError.GetErrorState(), 9, True) & "  Err" & CUt.FillString(pError.intErrorNumber.ToString, 4, True) & "  " & CUt.FillString(pError.strOwner, 10, True) & "  " & CUt.FillString(pError.strName, 7, False) & "  " & pError.strError
                        intEndLine = 1
                        'break the line up - adding 45 spaces - if it goes onto a second line
                        If strOut.Length > intPageWidth Then
                            'parse the line
                            strTmp = strOut
                            strOut = ""
                            While strTmp.Length > intPageWidth
                                'find the last space in the line
                                lngPt = strTmp.LastIndexOf(" ", intPageWidth)
                                ' No space after the message column: the word is cut at the page width.
                                If lngPt <= 45 Then lngPt = intPageWidth
                                If lngPt > 0 Then
                                    strOut = strOut & strTmp.Substring(0, CInt(lngPt)) & strCode
                                    strTmp = "                                             " & strTmp.Substring(CInt(lngPt))
                                    intEndLine = intEndLine + 1
                                End If
                            End While
                            strOut = strOut & strTmp 'add the remaining part of the line to the output file
                        End If
                        If intPos + intEndLine > intPageLines Then
                            lngPageNum = lngPageNum + 1
                            Print(1, strCheck)      'print the page break
                            Print(1, strCopyRt)       'print the startup lines
                            Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                            Print(1, strHeader)
                            intPos = intCopyLines + intLines + 1
                        End If
                        Print(1, strOut & strCode)
                        intPos = intPos + intEndLine      'increment the number of lines for the line
                        pError = pErrors.GetNextError
                    End While
                End If

                'print the subarea and reservoir hydrograph information for the project
                strHeader = CUt.Center("Hydrograph Printouts", intPageWidth) & strCode
                ' The hydrograph header is the title plus one blank line, so intLines = 2.
                strHeader = strHeader & strCode
                intLines = 2
                'print the operations
                For i = 0 To pProj.arrData.Count - 1
                    COp = CType(pProj.arrData.Item(i), COperationBase)
                    If TypeOf COp Is COpsSubarea Then
                        'print the operation
                        pSub = CType(COp, COpsSubarea)
                        If Not pSub.pResults Is Nothing Then
                            If Not pSub.pResults.pHydro Is Nothing Then
                                'print the results
                                strOut = pSub.CreateOutput(intEndLine, 1)
                                strOut = strOut & strCode
                                strOut = strOut & "     TIME     FLOW    TIME     FLOW    TIME     FLOW    TIME     FLOW    TIME     FLOW" & strCode
                                strOut = strOut & "     (min)    (cfs)   (min)    (cfs)   (min)    (cfs)   (min)    (cfs)   (min)    (cfs)" & strCode
                                strOut = strOut & "     ----------------------------------------------------------------------------------" & strCode
                                ' The 4 counts the line break after the operation text plus
                                ' the three column heading lines.
                                intEndLine = intEndLine + 4
                                'add the hydrograph data
                                strTmp = "     "
                                intCol = 0
                                For lngPt = 0 To pSub.pResults.pHydro.arrPoints.Count - 1
                                    ' Five time/flow pairs per row, each 17 characters wide (4
                                    ' + 2 + 9 + 2), giving rows of 90 characters including the
                                    ' 5-space indent.
                                    If intCol >= 5 Then
                                        strOut = strOut & strTmp & strCode
                                        intEndLine = intEndLine + 1
                                        intCol = 0
                                        strTmp = "     "
                                    End If
                                    ipt = pSub.pResults.pHydro.arrPoints.Item(lngPt)
                                    strTmp = strTmp & CUt.FillString(CStr(ipt.intX), 4, False) & "  " & CUt.FillString(Format(ipt.dblY, "0.00"), 9, False) & "  "
                                    intCol = intCol + 1
                                Next
                                ' The last row is always written, even when it is partial or
                                ' empty. For example, 12 points give rows of 5, 5 and 2, so 3
                                ' data lines.
                                strOut = strOut & strTmp & strCode  'add the last line to the results
                                intEndLine = intEndLine + 1

                                'add the results to the output file
                                If intPos + intEndLine > intPageLines Then
                                    'add a page to the output file
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)       'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    'print the header for the file
                                    Print(1, strHeader)
                                    intPos = intCopyLines + intLines + 1
                                End If
                                Print(1, strOut)      'print the results
                                intPos = intPos + intEndLine
                                'add lines after the results
                                Print(1, strCode & strCode)
                                intPos = intPos + 2
                            End If
                        End If
                        If Not pSub.pResults2 Is Nothing Then
                            If Not pSub.pResults2.pHydro Is Nothing Then
                                'print the results
                                strOut = pSub.CreateOutput(intEndLine, 3)
                                strOut = strOut & strCode
                                strOut = strOut & "     TIME     FLOW    TIME     FLOW    TIME     FLOW    TIME     FLOW    TIME     FLOW" & strCode
                                strOut = strOut & "     (min)    (cfs)   (min)    (cfs)   (min)    (cfs)   (min)    (cfs)   (min)    (cfs)" & strCode
                                strOut = strOut & "     ----------------------------------------------------------------------------------" & strCode
                                intEndLine = intEndLine + 4
                                'add the hydrograph data
                                strTmp = "     "
                                intCol = 0
                                For lngPt = 0 To pSub.pResults2.pHydro.arrPoints.Count - 1
                                    If intCol >= 5 Then
                                        strOut = strOut & strTmp & strCode
                                        intEndLine = intEndLine + 1
                                        intCol = 0
                                        strTmp = "     "
                                    End If
                                    ipt = pSub.pResults2.pHydro.arrPoints.Item(lngPt)
                                    strTmp = strTmp & CUt.FillString(CStr(ipt.intX), 4, False) & "  " & CUt.FillString(Format(ipt.dblY, "0.00"), 9, False) & "  "
                                    intCol = intCol + 1
                                Next
                                strOut = strOut & strTmp & strCode
                                intEndLine = intEndLine + 1

                                'add the results to the output file
                                If intPos + intEndLine > intPageLines Then
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)       'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    'print the header for the file
                                    Print(1, strHeader)
                                    intPos = intCopyLines + intLines + 1
                                End If
                                Print(1, strOut)      'print the results
                                intPos = intPos + intEndLine
                                'add lines after the results
                                Print(1, strCode & strCode)
                                intPos = intPos + 2
                            End If
                        End If
                        'print the reservoir results, if any
                        If Not pSub.pReservoir Is Nothing Then
                            pRes = pSub.pReservoir
                            If Not pRes.pResults Is Nothing Then
                                strOut = pRes.CreateOutput(intEndLine, 1)
                                If intPos + intEndLine > intPageLines Then
                                    'add a page to the output file
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)       'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    'print the header for the file
                                    Print(1, strHeader)
                                    intPos = intCopyLines + intLines + 1
                                End If
                                Print(1, strOut)      'print the results
                                intPos = intPos + intEndLine

                                'create the row headers of the routing table
                                strTmp = strCode
                                ' The column headings depend on the reservoir and fattening
                                ' flags. The same flag order selects the row format below, so
                                ' headings and rows stay matched.
                                If pRes.pResults.pRes.blnReservoir And pRes.pResults.pRes.blnFattening Then
                                    strTmp = strTmp & "            TIME   PRE-ADJ   PRE-FAT   INFLOW   OUTFLOW  ELEVATION" & strCode
                                    strTmp = strTmp & "            (min)   (cfs)     (cfs)     (cfs)    (cfs)     (feet)" & strCode
                                    strTmp = strTmp & "            ------------------------------------------------------" & strCode
                                ElseIf pRes.pResults.pRes.blnReservoir Then
                                    strTmp = strTmp & "            TIME   PRE-ADJ   INFLOW   OUTFLOW  ELEVATION" & strCode
                                    strTmp = strTmp & "            (min)   (cfs)     (cfs)    (cfs)     (feet)" & strCode
                                    strTmp = strTmp & "            --------------------------------------------" & strCode
                                ElseIf pRes.pResults.pRes.blnFattening Then
                                    strTmp = strTmp & "            TIME   PRE-ADJ  PRE-FAT  FATTENED        TIME   PRE-ADJ  PRE-FAT  FATTENED" & strCode
                                    strTmp = strTmp & "            (min)   (cfs)    (cfs)     (cfs)         (min)   (cfs)    (cfs)     (cfs)" & strCode
                                    strTmp = strTmp & "            ---------------------------------------------------------------------------" & strCode
                                ElseIf pRes.IsAdjustOnly Then
                                    strTmp = strTmp & "            TIME   PRE-ADJ  POST-ADJ                 TIME   PRE-ADJ  POST-ADJ  " & strCode
                                    strTmp = strTmp & "            (min)   (cfs)    (cfs)                   (min)   (cfs)    (cfs)    " & strCode
                                    strTmp = strTmp & "            -------------------------------------------------------------------" & strCode
                                End If
                                ' The 4 covers the leading blank line and the three column
                                ' heading lines held in strTmp.
                                intMaxRows = 4
                                'add the row headers to the output file
                                If intPos + intMaxRows + 1 > intPageLines Then
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)       'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    'print the header for the file
                                    Print(1, strHeader)
                                    intPos = intCopyLines + intLines + 1
                                End If
                                Print(1, strTmp)  'print the row headers to the output file
                                intPos = intPos + intMaxRows

                                'print the routing data
                                blnPrint = False
                                strOut = "     "
                                intCol = 0
                                For lngPt = 0 To pRes.pResults.pRes.arrPoints.Count - 1
                                    If blnPrint Then
                                        If intPos + 1 > intPageLines Then
                                            lngPageNum = lngPageNum + 1
                                            Print(1, strCheck)      'print the page break
                                            Print(1, strCopyRt)       'the startup lines
                                            Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                            Print(1, strHeader)
                                            Print(1, strTmp)
                                            ' Continuation pages repeat the section header and
                                            ' the routing column headings: 4 + 2 + 4 + 1 = 11
                                            ' lines used.
                                            intPos = intCopyLines + intLines + intMaxRows + 1
                                        End If
                                        Print(1, strOut & strCode)
                                        intPos = intPos + 1
                                        blnPrint = False
                                        intCol = 0
                                        strOut = "     "
                                    End If
                                    ipt = pRes.pResults.pRes.arrPoints.Item(lngPt)
                                    If pRes.pResults.pRes.blnReservoir And pRes.pResults.pRes.blnFattening Then
                                        strOut = "           " & CUt.FillString(CStr(ipt.intX), 4, False) & "  " & CUt.FillString(Format(ipt.dblU, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblV, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblW, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblY, "0.00"), 8, False) & "   " & CUt.FillString(Format(ipt.dblZ, "0.00"), 8, False)
                                        blnPrint = True
                                    ElseIf pRes.pResults.pRes.blnReservoir Then
                                        strOut = "           " & CUt.FillString(CStr(ipt.intX), 4, False) & "  " & CUt.FillString(Format(ipt.dblU, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblW, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblY, "0.00"), 8, False) & "   " & CUt.FillString(Format(ipt.dblZ, "0.00"), 8, False)
                                        blnPrint = True
                                    ElseIf pRes.pResults.pRes.blnFattening Then
                                        ' Fattening-only and adjust-only tables put two points
                                        ' side by side. blnPrint is set after the second
                                        ' point.
                                        strOut = strOut & "       " & CUt.FillString(CStr(ipt.intX), 4, False) & "  " & CUt.FillString(Format(ipt.dblU, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblV, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblW, "0.00"), 8, False) & "  "
                                        intCol = intCol + 1
                                        If intCol = 2 Then
                                            blnPrint = True
                                        End If
                                    ElseIf pRes.IsAdjustOnly Then
                                        strOut = strOut & "       " & CUt.FillString(CStr(ipt.intX), 4, False) & "  " & CUt.FillString(Format(ipt.dblU, "0.00"), 8, False) & "  " & CUt.FillString(Format(ipt.dblV, "0.00"), 8, False) & "          "
                                        intCol = intCol + 1
                                        If intCol = 2 Then
                                            blnPrint = True
                                        End If
                                    End If
                                Next
                                If intPos + 1 > intPageLines Then
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)       'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    Print(1, strHeader)
                                    Print(1, strTmp)
                                    intPos = intCopyLines + intLines + intMaxRows + 1
                                End If
                                Print(1, strOut & strCode)
                                intPos = intPos + 1
                                ' When the page is full, a new page with both headers is
                                ' started instead of writing the blank line.
                                If intPos + 1 > intPageLines Then
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)       'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    Print(1, strHeader)
                                    Print(1, strTmp)
                                    intPos = intCopyLines + intLines + intMaxRows + 1
                                Else
                                    'print the blank line
                                    Print(1, strCode)
                                    intPos = intPos + 1
                                End If

                                'create the SSD Curve output
                                If Not pRes.pRes Is Nothing AndAlso pRes.pRes.arrPoints.Count > 0 Then
                                    ' intEndLine is set by CreateSSDOutput to the number of
                                    ' lines returned.
                                    intEndLine = 0
                                    strOut = pRes.CreateSSDOutput(intEndLine)
                                    If intPos + intEndLine > intPageLines Then
                                        lngPageNum = lngPageNum + 1
                                        Print(1, strCheck)      'print the page break
                                        Print(1, strCopyRt)       'the startup lines
                                        Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                        Print(1, strHeader)
                                        intPos = intCopyLines + intLines + 1
                                    End If
                                    Print(1, strOut)
                                    intPos = intPos + intEndLine
                                End If

                                'print the blank lines
                                Print(1, strCode & strCode)
                                intPos = intPos + 2
                            End If
                        End If
                    End If
                Next

                'start printing the input file lines
                strHeader = CUt.Center("GalreRix Model Input", intPageWidth) & strCode
                strOut = "Model Lines" & strCode
                strHeader = strHeader & strOut
                strOut = "-----------------------------------------------------------------------------------------------------" & strCode
                strHeader = strHeader & strOut
                intLines = 3
                ' The model input section always starts on a new page, whatever room is left.
                lngPageNum = lngPageNum + 1
                Print(1, strCheck)      'print the page break
                Print(1, strCopyRt)     'print the startup lines
                Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                'print the header for the file
                Print(1, strHeader)
                intPos = intCopyLines + intLines + 1
                strP = fTmp & "\GalreRix.dat"
                FileOpen(2, strP, OpenMode.Input)
                While EOF(2) = False
                    strOut = LineInput(2)
                    ' Lines shorter than 3 characters are dropped, because they carry no line
                    ' code.
                    If strOut.Length >= 3 Then
                        strTmp = strOut.Substring(0, 3)
                        Select Case strTmp
                            ' Input lines coded 009, 010 and 011 are left out of the listing.
                            Case "009", "010", "011" 'these lines are not printed
                            Case Else
                                If intPos + 1 > intPageLines Then
                                    lngPageNum = lngPageNum + 1
                                    Print(1, strCheck)      'print the page break
                                    Print(1, strCopyRt)     'the startup lines
                                    Print(1, "Page: " & CUt.FillString(Format(lngPageNum, "0"), 5, False) & strCode)
                                    'print the header for the file
                                    Print(1, strHeader)
                                    intPos = intCopyLines + intLines + 1
                                End If
                                Print(1, strOut & strCode)
                                intPos = intPos + 1
                        End Select
                    End If
                End While
            Catch ex As Exception
                ' Any exception stops the report at that point. The partial file is still
                ' closed and opened in the editor below.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            End Try

            FileClose(2)     'close the file
            FileClose(1)     'close the file
            'next step - open the file by starting a shell command of the text editor
            strOut = strTextEditor & " """ & strFile & """"
            Try
                ' Shell starts the editor and returns without waiting for it to close.
                Shell(strOut, AppWinStyle.NormalFocus)
            Catch ex As Exception
                MsgBox("Error: " & ex.Message & "  Unable to locate the text editor to show model results.  Use Options in the Tools menu to locate a text editor program.", MsgBoxStyle.OkOnly, "Error")
            End Try

        End If

    End Sub
End Class
