''' <summary>
''' Keeps a named set of hydrographs in CCurveSet's arrCurves list, fills it from CSV text, from the
''' headed import file or from a fixed-column text block, and writes it back in the headed format.
''' The two file loaders clear the set first, while DecodeHydrograph adds to it. Each loader builds
''' one working CHydrograph at a time. When that hydrograph is closed, the loader calls FindPeak and
''' CalculateVolume and then hands it to AddHydro, which stores a new CHydrograph in its place. The
''' loaders report problems as warnings and fatal entries in a returned CErrorList instead of
''' throwing. UnLinkHydrographs and LinkHydrograph clear and set each hydrograph's location link.
''' </summary>
Public Class CHydros
    Inherits CCurveSet

    ''' <summary>
    ''' Keyed by strName: a curve that FindCurve finds under the same name is removed first, so a
    ''' repeated name replaces the earlier entry instead of adding a second one. A Nothing argument
    ''' is ignored.
    ''' </summary>
    Public Sub AddHydro(pHydrograph As CHydrograph)
        Dim curH As CHydrograph
        Dim newH As CHydrograph

        If pHydrograph Is Nothing Then
            Exit Sub
        End If
        curH = FindCurve(pHydrograph.strName)
        If curH IsNot Nothing Then
            RemoveCurve(pHydrograph.strName)
        End If
        ' The list receives this new instance, filled by CopyHydrograph with True, rather than
        ' pHydrograph itself, so GetHydro later returns this stored object.
        newH = New CHydrograph
        newH.CopyHydrograph(pHydrograph, True)
        arrCurves.Add(newH)

    End Sub

    ''' <summary>
    ''' Looks up by name through FindCurve and returns the stored instance that AddHydro created,
    ''' not the object originally passed in.
    ''' </summary>
    Public Function GetHydro(strName As String) As CHydrograph
        GetHydro = FindCurve(strName)
    End Function

    ''' <summary>
    ''' Same replace-then-add steps as AddHydro, but keyed on strBank through FindCurveBank and
    ''' RemoveCurveBank. Two hydrographs with different names but the same bank therefore replace
    ''' each other here.
    ''' </summary>
    Public Sub AddHydroBank(pHydrograph As CHydrograph)
        Dim curH As CHydrograph
        Dim newH As CHydrograph

        If pHydrograph Is Nothing Then
            Exit Sub
        End If
        curH = FindCurveBank(pHydrograph.strBank)
        If curH IsNot Nothing Then
            RemoveCurveBank(pHydrograph.strBank)
        End If
        newH = New CHydrograph
        newH.CopyHydrograph(pHydrograph, True)
        arrCurves.Add(newH)

    End Sub

    Public Function GetHydroBank(strName As String) As CHydrograph
        GetHydroBank = FindCurveBank(strName)

    End Function
    ''' <summary>
    ''' Reads lines of the form KEY,VALUE with any later fields ignored. A NAME or NAME: key (any
    ''' case, trimmed) closes the current hydrograph and opens a new one named by VALUE; a numeric
    ''' key with a numeric value is a time,flow point. Lines with no comma are skipped, and numeric
    ''' rows before the first NAME line are skipped because nHydro is still Nothing. An empty path
    ''' returns an empty list without clearing the set.
    ''' </summary>
    Public Function LoadCSVHydrographs(strImpHydroFile As String) As CErrorList
        Dim objFileIO As CUtils
        Dim strIn As String
        Dim strFlowVal As String
        Dim intTimeVal As Integer
        Dim dblFlowVal As Double
        Dim intEndSearch As Integer
        Dim intBegStr As Integer
        Dim pErrors As CErrorList
        Dim nHydro As CHydrograph
        Dim strName As String
        Dim blnNeedsZero As Boolean
        Dim blnNeedsFinal As Boolean
        Dim strVarName As String
        Dim intErrNum As Integer
        Dim blnOutOfBounds1 As Boolean
        Dim blnMinusValue As Boolean
        Dim blnNegValue As Boolean
        Dim blnZeroVal As Boolean


        ' Used when the caught exception has no "Number" entry in its Data, so the lookup below
        ' yields Nothing.
        Const ERROR_LOAD_LINE1 As Integer = 200

        objFileIO = New CUtils
        pErrors = New CErrorList

        nHydro = Nothing
        strName = ""
        blnNeedsZero = True
        blnNeedsFinal = False
        blnOutOfBounds1 = False
        blnNegValue = False
        blnMinusValue = False
        blnZeroVal = False

        If strImpHydroFile.Length > 0 Then
            ' The set is emptied only once a path is given, so a file that then fails to open
            ' still leaves the set empty.
            Call Me.Clear()
            Try
                ' File number 3 is also used by LoadImportHydrographs; the Finally block closes it
                ' however the Try ends.
                FileOpen(3, strImpHydroFile, OpenMode.Input)
                Do Until EOF(3)
                    strIn = LineInput(3)

                    'first look for a delimiter.  We expect non-numeric values to be hydrograph name and numeric values to be time and flow
                    intEndSearch = strIn.IndexOf(",", 0)
                    If intEndSearch >= 0 Then 'this is a line with data on it
                        ' Example: "30, 12.5,x" gives strVarName "30" and strFlowVal " 12.5"
                        ' (trimmed when tested), and the third field is dropped. "NAME,Basin A"
                        ' gives strFlowVal "Basin A", which is used untrimmed as the name.
                        strVarName = strIn.Substring(0, intEndSearch)
                        intBegStr = intEndSearch + 1
                        intEndSearch = strIn.IndexOf(",", intBegStr)
                        If intEndSearch >= 0 Then
                            strFlowVal = strIn.Substring(intBegStr, intEndSearch - intBegStr)
                        Else 'just go to end of string
                            strFlowVal = strIn.Substring(intBegStr)
                        End If
                        strVarName = strVarName.Trim.ToUpper
                        If strVarName = "NAME" Or strVarName = "NAME:" Then
                            strName = strFlowVal
                            ' Closing the previous hydrograph: a missing time 0 or time 1500 point
                            ' is inserted with zero flow and reported as warning 212 or 213. The
                            ' flags gathered from its rows then become warnings 214 to 217, before
                            ' FindPeak, CalculateVolume and AddHydro run. The same block is
                            ' repeated after the loop for the last hydrograph, so the two copies
                            ' have to change together.
                            If nHydro IsNot Nothing Then
                                'Add last hydrograph
                                If blnNeedsZero Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 212, "HYDRO LOAD", nHydro.strName, "Hydrograph did not start with a zero time value.  One was added by GalreRix.")
                                    nHydro.InsertIn(0, 0, 0)
                                    ' Setting blnZeroVal after inserting the zero point stops
                                    ' warning 216 from firing for a hydrograph that had no time 0
                                    ' row at all.
                                    blnZeroVal = True
                                End If
                                If blnNeedsFinal Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 213, "HYDRO LOAD", nHydro.strName, "Hydrograph did not end with a 1500 time value.  One was added by GalreRix.")
                                    nHydro.InsertIn(1500, 0, 0)
                                End If
                                If blnMinusValue Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 214, "HYDRO LOAD", nHydro.strName, "Hydrograph contained negative time values.  These values were not imported.")
                                End If
                                If blnOutOfBounds1 Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 215, "HYDRO LOAD", nHydro.strName, "Hydrograph contained time values beyond 1500 minutes.  These values were not imported.")
                                End If
                                ' Fires when a time 0 row was accepted but its flow was above
                                ' zero. For example, "0,5" clears blnNeedsZero but leaves
                                ' blnZeroVal False.
                                If blnZeroVal = False Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 216, "HYDRO LOAD", nHydro.strName, "Flow at time 0 contains flow greater than zero.  The first point of the hydrograph needs to be zero.")
                                End If
                                If blnNegValue Then
                                    pErrors.AddError(CError.ERROR_TYPE.WARNING, 217, "HYDRO LOAD", nHydro.strName, "Flow for a hydrograph point was negative.  These values were not imported.")
                                End If
                                nHydro.FindPeak()
                                nHydro.CalculateVolume()
                                Me.AddHydro(nHydro)
                            End If
                            ' The flags are reset for each hydrograph. blnNeedsFinal starts True
                            ' here, unlike its initial False, so each hydrograph has to show its
                            ' own time 1500 row.
                            nHydro = New CHydrograph
                            nHydro.strName = strName
                            blnNeedsZero = True
                            blnNeedsFinal = True
                            blnOutOfBounds1 = False
                            blnMinusValue = False
                            blnNegValue = False
                            blnZeroVal = False
                        End If
                        ' The key is already trimmed and uppercased. Both parts must pass
                        ' IsNumeric, and a failed conversion is swallowed so that one bad row does
                        ' not end the load.
                        If IsNumeric(strVarName) And IsNumeric(strFlowVal.Trim) Then
                            Try
                                ' CInt rounds a fractional time to the nearest integer, with ties
                                ' going to even: "12.7" becomes 13 and "12.5" becomes 12.
                                intTimeVal = CInt(strVarName)
                                dblFlowVal = CDbl(strFlowVal.Trim)
                                If nHydro IsNot Nothing Then
                                    ' Only times from 0 to 1500 with flows from 0 up to but not
                                    ' including 1000000 are inserted. "1600,4" and "20,-3" are
                                    ' dropped and set blnOutOfBounds1 and blnNegValue; a flow of
                                    ' 1000000 or more is dropped with no flag.
                                    If intTimeVal >= 0 And intTimeVal <= 1500 And dblFlowVal >= 0 And dblFlowVal < 1000000 Then
                                        nHydro.InsertIn(intTimeVal, dblFlowVal, 0)
                                    End If
                                    If intTimeVal = 0 And dblFlowVal >= 0 And dblFlowVal < 1000000 Then
                                        blnNeedsZero = False
                                        If dblFlowVal = 0 Then
                                            blnZeroVal = True
                                        End If
                                    End If
                                    ' A 1500 row satisfies the end check only when its flow passed
                                    ' the same range test as the insert above.
                                    If intTimeVal = 1500 And dblFlowVal >= 0 And dblFlowVal < 1000000 Then
                                        blnNeedsFinal = False
                                    End If
                                    If intTimeVal > 1500 Then
                                        blnOutOfBounds1 = True
                                    End If
                                    If intTimeVal < 0 Then
                                        blnMinusValue = True
                                    End If
                                    If dblFlowVal < 0 Then
                                        blnNegValue = True
                                    End If
                                End If
                            Catch ex As Exception
                                'Do nothing.  Bad numeric entry
                            End Try
                        End If
                    End If
                Loop
                'Save last Hydrograph
                If nHydro IsNot Nothing Then
                    If blnNeedsZero Then
                        pErrors.AddError(CError.ERROR_TYPE.WARNING, 212, "HYDRO LOAD", nHydro.strName, "Hydrograph did not start with a zero time value.  One was added by GalreRix.")
                        nHydro.InsertIn(0, 0, 0)
                        blnZeroVal = True
                    End If
                    If blnNeedsFinal Then
                        pErrors.AddError(CError.ERROR_TYPE.WARNING, 213, "HYDRO LOAD", nHydro.strName, "Hydrograph did not end with a 1500 time value.  One was added by GalreRix.")
                        nHydro.InsertIn(1500, 0, 0)
                    End If
                    If blnMinusValue Then
                        pErrors.AddError(CError.ERROR_TYPE.WARNING, 214, "HYDRO LOAD", nHydro.strName, "Hydrograph contained negative time values.  These values were not imported.")
                    End If
                    If blnOutOfBounds1 Then
                        pErrors.AddError(CError.ERROR_TYPE.WARNING, 215, "HYDRO LOAD", nHydro.strName, "Hydrograph contained time values beyond 1500 minutes.  These values were not imported.")
                    End If
                    If blnZeroVal = False Then
                        pErrors.AddError(CError.ERROR_TYPE.WARNING, 216, "HYDRO LOAD", nHydro.strName, "Flow at time 0 contains flow greater than zero.  The first point of the hydrograph needs to be zero.")
                    End If
                    If blnNegValue Then
                        pErrors.AddError(CError.ERROR_TYPE.WARNING, 217, "HYDRO LOAD", nHydro.strName, "Flow for a hydrograph point was negative.  These values were not imported.")
                    End If
                    nHydro.FindPeak()
                    nHydro.CalculateVolume()
                    Me.AddHydro(nHydro)
                End If
            Catch ex As Exception
                ' A missing "Number" entry in the exception's Data reads as Nothing, which gives
                ' ERROR_LOAD_LINE1.
                If IsNothing(ex.Data.Item("Number")) Then
                    intErrNum = ERROR_LOAD_LINE1
                Else
                    intErrNum = CInt(ex.Data.Item("Number"))
                End If
                ' Any exception ends the whole load at that line. Hydrographs already closed by a
                ' later NAME line stay in the set, but the one being built is not added.
                pErrors.AddError(CError.ERROR_TYPE.FATAL, intErrNum, "HYDRO LOAD", "FILE", ex.Message)
            Finally
                FileClose(3)
            End Try
        End If

        LoadCSVHydrographs = pErrors
    End Function

    ''' <summary>
    ''' Reads the headed format that SaveHydros writes. The first line must equal the program header
    ''' after uppercasing, or fatal 201 is recorded and nothing loads. After that, an IMPORTHYDRO
    ''' line closes the current hydrograph and opens one whose bank and name are its next two words,
    ''' DESC sets the description, and other lines are parsed according to the current bank value.
    ''' </summary>
    Public Function LoadImportHydrographs(strImpHydroFile As String) As CErrorList

        Dim strIn As String
        Dim strCol As String
        Dim strBank As String
        Dim strKey As String
        Dim lngNumCol As Long

        Dim objFileIO As CUtils
        Dim nHydro As CHydrograph
        Dim intIndex As Short
        Dim lngTimeVal As Long
        Dim dblFlowVal As Double
        Dim pErrors As CErrorList
        Dim lngErrCount As Long

        Const ERROR_LOAD_LINE1 As Integer = 200
        Const ERROR_LOAD_FILE As Integer = 201
        Const ERROR_LOAD_LINE As Integer = 202

        Const ERROR_LOAD_MINCOL As Integer = 210
        Const ERROR_LOAD_MINROW As Integer = 211

        strBank = ""
        strCol = ""
        nHydro = Nothing

        pErrors = New CErrorList
        objFileIO = New CUtils
        If strImpHydroFile.Length > 0 Then
            Call Me.Clear()
            Try
                FileOpen(3, strImpHydroFile, OpenMode.Input)
                ' Reading past the end of an empty file raises an exception, which the outer Catch
                ' records as fatal 200.
                strIn = LineInput(3)
                If strIn.ToUpper = "PROGRAM GALRERIX2.5HYDRO" Then
                    Do Until EOF(3)
                        ' The inner Try limits a bad line to that line: its exception becomes
                        ' fatal 202 and reading continues. For example, a DESC, TIME or FLOW line
                        ' before any IMPORTHYDRO line fails on the Nothing nHydro and is logged
                        ' this way.
                        Try
                            strIn = LineInput(3)
                            strIn = strIn.Trim
                            If strIn.IndexOf(ControlChars.Tab) <> 0 Then
                                strIn = strIn.Replace(ControlChars.Tab, " ")
                            End If
                            ' The value returned is passed as the start position of the next
                            ' GetWord call and as the Substring start for DESC text, so chained
                            ' calls read key, bank and name in turn.
                            lngNumCol = objFileIO.GetWord(strIn, strCol, 0, " ")
                            strKey = strCol.ToUpper
                            If strKey = "IMPORTHYDRO" Then
                                If nHydro IsNot Nothing Then
                                    nHydro.FindPeak()
                                    nHydro.CalculateVolume()
                                    Me.AddHydro(nHydro)
                                End If
                                ' The bank word is kept as written, not uppercased, and is
                                ' compared case-sensitively below to choose how every following
                                ' line up to the next IMPORTHYDRO is parsed.
                                lngNumCol = objFileIO.GetWord(strIn, strBank, CShort(lngNumCol), " ")
                                lngNumCol = objFileIO.GetWord(strIn, strCol, CShort(lngNumCol), " ")
                                nHydro = New CHydrograph
                                nHydro.SetName(strCol)
                            ElseIf strKey = "DESC" Then
                                nHydro.strInfo = strIn.Substring(CInt(lngNumCol)).Trim
                            ElseIf strBank = "GALRERIX2IN" Then
                                ' In the fixed-column bank, only lines whose FillString result is
                                ' "008" carry points; all others are skipped.
                                strKey = objFileIO.FillString(strIn, 3, True)
                                If strKey = "008" Then
                                    strIn = objFileIO.FillString(strIn, 80, True) 'Ensure 80 columns

                                    ' Each line holds up to five time/flow pairs spaced 13 columns
                                    ' apart: a 5-character time at 13*i+6 and an 8-character flow
                                    ' at 13*i+11. Pair 0 therefore uses columns 6–10 and 11–18,
                                    ' and pair 4 uses 58–62 and 63–70. A pair whose time field is
                                    ' blank is skipped.
                                    For intIndex = 0 To 4
                                        strCol = strIn.Substring(intIndex * 13 + 6, 5)
                                        If strCol.Trim.Length > 0 Then
                                            ' This snapshot of the error count is how the check
                                            ' below detects a non-numeric field: a fatal entry for
                                            ' either field raises the count. As a result, a stale
                                            ' lngTimeVal or dblFlowVal left from an earlier pair
                                            ' is never stored.
                                            lngErrCount = pErrors.GetErrorCount
                                            strCol = objFileIO.ReplaceBlank(strCol, "0")
                                            If Not IsNumeric(strCol) Then
                                                pErrors.AddError(CError.ERROR_TYPE.FATAL, ERROR_LOAD_MINCOL, "HYDRO LOAD", "GALRERIX2IN", "Time must be a numeric value.  Value=" & strCol)
                                            Else
                                                lngTimeVal = CLng(strCol)
                                            End If
                                            strCol = strIn.Substring(intIndex * 13 + 11, 8)
                                            strCol = objFileIO.ReplaceBlank(strCol, "0")
                                            If Not IsNumeric(strCol) Then
                                                pErrors.AddError(CError.ERROR_TYPE.FATAL, ERROR_LOAD_MINROW, "HYDRO LOAD", "GALRERIX2IN", "Flow must be a numeric value.  Value=" & strCol)
                                            Else
                                                dblFlowVal = CDbl(strCol)
                                            End If
                                            ' Skip the point when no hydrograph has been started or a field is not numeric
                                            If nHydro IsNot Nothing And pErrors.GetErrorCount = lngErrCount Then

                                                nHydro.AddIntPoint(lngTimeVal, dblFlowVal, 0, 0)

                                            End If
                                        End If
                                    Next
                                End If
                            ElseIf strBank = "GalreRix3" Then
                                ' Only TIME and FLOW lines are passed on; other GalreRix3 lines are
                                ' ignored.
                                If strKey = "TIME" Or strKey = "FLOW" Then 'all other GalreRix 3 data
                                    ' AddData receives the whole trimmed line, key word included,
                                    ' with tabs turned into spaces.
                                    nHydro.AddData(strIn)
                                End If
                            End If
                        Catch ex As Exception
                            pErrors.AddError(CError.ERROR_TYPE.FATAL, ERROR_LOAD_LINE, "HYDRO LOAD", "FILE", ex.Message)
                        End Try
                    Loop
                    ' The last hydrograph has no following IMPORTHYDRO line to close it, so it is
                    ' finished here.
                    If nHydro IsNot Nothing Then
                        nHydro.FindPeak()
                        nHydro.CalculateVolume()
                        Call Me.AddHydro(nHydro)
                    End If
                Else
                    ' The header failure is thrown with Number 201 so the shared Catch below
                    ' records it with that code instead of 200.
                    Dim exLoad As New Exception("Not a Valid GalreRix 2.5 Hydrograph File.")
                    exLoad.Data.Add("Number", ERROR_LOAD_FILE)
                    Throw exLoad
                End If
            Catch ex As Exception
                Dim intErrNum As Integer
                If IsNothing(ex.Data.Item("Number")) Then
                    intErrNum = ERROR_LOAD_LINE1
                Else
                    intErrNum = CInt(ex.Data.Item("Number"))
                End If
                pErrors.AddError(CError.ERROR_TYPE.FATAL, intErrNum, "HYDRO LOAD", "FILE", ex.Message)
            Finally
                FileClose(3)
            End Try
        End If
        LoadImportHydrographs = pErrors
    End Function

    ''' <summary>
    ''' Writes the header line and then each hydrograph's CreateOutput text, in arrCurves order.
    ''' Print adds no line ending itself, hence the explicit vbCrLf. LoadImportHydrographs rejects
    ''' any file whose first line differs from this header.
    ''' </summary>
    Public Sub SaveHydros(strFile As String)
        Dim intIndex As Long
        Dim pHold As CHydrograph

        Const intFileNo As Integer = 2

        Try
            FileOpen(intFileNo, strFile, OpenMode.Output)

            'Write program name to file for later identification
            Print(intFileNo, "PROGRAM GALRERIX2.5HYDRO" & vbCrLf)
            For intIndex = 0 To arrCurves.Count - 1
                pHold = CType(arrCurves(CInt(intIndex)), CHydrograph)
                Print(intFileNo, pHold.CreateOutput(CHydrograph.OutputType.GalreRix3))
            Next intIndex
        Catch ex As Exception
            ' Errors are shown in a message box, not returned. FileClose runs after the Try
            ' whether or not the open succeeded.
            MsgBox(ex.Message, , "Error")


        End Try
        FileClose(intFileNo)

    End Sub

    ''' <summary>
    ''' Parses a block of fixed-column text and adds to the set without clearing it. A "007" line
    ''' starts a hydrograph, taking its name from columns 9–14 and its area from columns 15–22. Each
    ''' "008" line after it adds up to five time/flow pairs.
    ''' </summary>
    Public Sub DecodeHydrograph(strType As String, strData As String)
        Dim strArray() As String
        Dim strLine As String
        Dim strTmp As String
        Dim strFirstWord As String
        Dim nHydro As CHydrograph
        Dim intLineIndex As Integer
        Dim intIndex As Integer
        Dim intTime As Integer
        Dim dblFlow As Double

        Dim objUtil As CUtils

        'Now a type of output is decided by the Selected option
        'type can be GalreRix2.2In for the GetHydrograph in GalreRix2.2
        objUtil = New CUtils

        ' Nothing data, or any type other than "GalreRix22In", adds nothing.
        If Not strData Is Nothing Then
            nHydro = Nothing
            Select Case strType
                Case Is = "GalreRix22In"
                    ' CChar keeps only the first character of vbCrLf, so the split happens on
                    ' carriage returns. Each following piece therefore starts with a line feed,
                    ' which the next step strips: "007…\r\n008…" gives "007…" and "\n008…".
                    strArray = strData.Split(CChar(vbCrLf))
                    For intLineIndex = 0 To strArray.Length - 1
                        strLine = strArray(intLineIndex)
                        If strLine.Length > 0 Then
                            strTmp = strLine.Substring(0, 1)
                            If strTmp = ControlChars.Lf Then strLine = strLine.Substring(1)
                        End If
                        ' Lines of three characters or fewer hold nothing beyond the record code
                        ' and are skipped.
                        If strLine.Length > 3 Then
                            strFirstWord = strLine.Substring(0, 3)
                            If strFirstWord = "007" Then
                                nHydro = New CHydrograph
                                strTmp = strLine.Substring(9, 6).Trim
                                nHydro.strName = strTmp
                                strTmp = strLine.Substring(15, 8)
                                ' CLng throws on a non-numeric area field; with no Try in this
                                ' method, that exception reaches the caller.
                                nHydro.intArea = CLng(strTmp)
                            ElseIf strFirstWord = "008" And Not nHydro Is Nothing Then
                                strLine = objUtil.FillString(strLine, 80, True)
                                ' Same five-pair column layout as the GALRERIX2IN lines in
                                ' LoadImportHydrographs.
                                For intIndex = 0 To 4
                                    strTmp = strLine.Substring(intIndex * 13 + 6, 5)
                                    If strTmp.Trim.Length > 0 Then
                                        strTmp = objUtil.ReplaceBlank(strTmp, "0")
                                        ' Unlike the import loader, there is no IsNumeric check
                                        ' here, so a non-numeric time or flow field throws out of
                                        ' this method.
                                        intTime = CInt(strTmp)
                                        strTmp = strLine.Substring(intIndex * 13 + 11, 8)
                                        strTmp = objUtil.ReplaceBlank(strTmp, "0")
                                        dblFlow = CDbl(strTmp)
                                        If Not nHydro Is Nothing Then
                                            nHydro.AddIntPoint(intTime, dblFlow, 0, 0)
                                        End If
                                    End If
                                Next intIndex
                            End If
                        End If
                    Next intLineIndex
            End Select
            ' AddHydro runs once, after the loop, with whichever hydrograph nHydro holds at that
            ' point.
            If Not nHydro Is Nothing Then
                nHydro.FindPeak()
                nHydro.CalculateVolume()
                Me.AddHydro(nHydro)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets intLocId to 0 on every hydrograph in the set; LinkHydrograph assigns a location again
    ''' through SetLocId.
    ''' </summary>
    Public Sub UnLinkHydrographs()
        Dim intIndex As Long
        Dim nCur As CHydrograph

        For intIndex = 0 To arrCurves.Count - 1
            nCur = CType(arrCurves(CInt(intIndex)), CHydrograph)
            nCur.intLocId = 0
        Next

    End Sub

    ''' <summary>
    ''' Finds the hydrograph by name, sets its area and passes location, bank and job to SetLocId.
    ''' The list is re-sorted on every call, even when no match is found and Nothing is returned.
    ''' CInt narrows intLoc from Long and overflows above the Integer range.
    ''' </summary>
    Public Function LinkHydrograph(strName As String, intLoc As Long, strBank As String, intArea As Long, intJob As Long) As CHydrograph
        Dim nCur As CHydrograph

        nCur = FindCurve(strName)
        If Not nCur Is Nothing Then
            nCur.intArea = intArea
            nCur.SetLocId(CInt(intLoc), strBank, intJob)
        End If
        arrCurves.Sort()
        LinkHydrograph = nCur
    End Function
End Class
