''' <summary>
''' The open model: project settings, notes, the operations in run order, and the curve data read
''' from the ini file, VCRAIN.DAT and Rainzones.evp.
''' </summary>
Public Class CProject
    Public strProjectName As String = ""
    Public strInput As String = ""
    Public strOutput As String = ""
    Public strImpHydroFile As String = ""
    Public strTCOutput As String = ""
    Public strPathType As String = ""
    Public strProjectPath As String = ""
    Public strFileTitle As String = ""
    Public strUseCurveSet As String = ""
    Public strRain1 As String = ""
    Public strRain2 As String = ""
    Public strRain3 As String = ""
    Public strRain4 As String = ""
    Public intJobNum As Long
    Public intStartNum As Long
    Public intPrevStartNum As Long
    Public intDays As Integer
    Public intStorm As Integer
    Public intMaxLines As Integer
    Public blnOverride As Boolean
    Public blnIsDirty As Boolean
    Public arrDesc As New ArrayList              'notes, one string a line
    Public arrData As New ArrayList              'COpsSubarea in run order
    Public arrCurveGroups As New ArrayList       'curve set codes
    Public arrCurveGroupNames As New ArrayList   'display names, same order as arrCurveGroups
    Public arrRainCurveNames As New ArrayList    'CCurveInfo menu entries of every curve set
    Public pErrors As New CErrorList
    Public pRainCurves As New CRain              'rain mass curves from VCRAIN.DAT
    Private pSoils As New CSoils                 'soil curves from VCRAIN.DAT
    Private pIni As New CIniFile

    ''' <summary>
    ''' Reads the ini, then the rain and soil curves from the VCRAIN.DAT it names and the curve sets
    ''' from Rainzones.evp beside the program. A missing file leaves its lists empty.
    ''' </summary>
    Public Sub ReloadIniFile()
        Dim strLine As String
        Dim strWord As String = ""
        Dim strGroup As String = ""
        Dim intPlace As Short
        Dim pU As New CUtils
        Dim strZone As String = ""
        Dim strStorm As String = ""
        Dim strAlt As String = ""
        Dim strRain As String = ""

        pIni.LoadIniFile()
        intMaxLines = pIni.intPageLines
        pRainCurves.Clear()
        pSoils.Clear()
        arrCurveGroups.Clear()
        arrCurveGroupNames.Clear()
        arrRainCurveNames.Clear()

        ' MASSCURVE zone storm id rain group, then TIME/RAIN lines; SOILCURVE name group hold, then
        ' INTENSI/RUNOFF lines; VERSION number.
        If File.Exists(pIni.strVCRainFileLoc) Then
            Using sr As New StreamReader(pIni.strVCRainFileLoc)
                strLine = sr.ReadLine
                Do Until strLine Is Nothing
                    intPlace = pU.GetWord(strLine, strWord, 0, " ")
                    Select Case strWord
                        Case "VERSION"
                            pU.GetWord(strLine, strWord, intPlace, " ")
                            pRainCurves.intVers = CLng(strWord)
                            pSoils.intVers = CLng(strWord)
                        Case "MASSCURVE"
                            intPlace = pU.GetWord(strLine, strZone, intPlace, " ")
                            intPlace = pU.GetWord(strLine, strStorm, intPlace, " ")
                            intPlace = pU.GetWord(strLine, strAlt, intPlace, " ")
                            intPlace = pU.GetWord(strLine, strRain, intPlace, " ")
                            pU.GetWord(strLine, strGroup, intPlace, " ")
                            pRainCurves.AddCurve(strZone, strStorm, strAlt)
                            pRainCurves.AddTotalRain(CDbl(strRain))
                            pRainCurves.SetGroup(strGroup.Trim)
                        Case "TIME", "RAIN"
                            pRainCurves.AddRainData(strLine)
                        Case "SOILCURVE"
                            intPlace = pU.GetWord(strLine, strZone, intPlace, " ")
                            intPlace = pU.GetWord(strLine, strGroup, intPlace, " ")
                            pU.GetWord(strLine, strRain, intPlace, " ")
                            strGroup = strGroup.Trim
                            pSoils.AddCurve(strZone, strGroup, CDbl(strRain))
                        Case "INTENSI", "RUNOFF"
                            pSoils.AddSoilData(strLine, strGroup)
                    End Select
                    strLine = sr.ReadLine
                Loop
            End Using
        End If

        ' CURVESET code name, then the menu:id:name records of that set.
        strLine = System.Windows.Forms.Application.StartupPath & "\Rainzones.evp"
        If File.Exists(strLine) Then
            Using sr As New StreamReader(strLine)
                strLine = sr.ReadLine
                Do Until strLine Is Nothing
                    If strLine.StartsWith("CURVESET ") Then
                        intPlace = pU.GetWord(strLine, strWord, 9, " ")
                        strGroup = strWord
                        arrCurveGroups.Add(strGroup)
                        arrCurveGroupNames.Add(strLine.Substring(intPlace).Trim)
                    ElseIf strLine.Contains(":") Then
                        arrRainCurveNames.Add(New CCurveInfo(strLine.Trim, strGroup))
                    End If
                    strLine = sr.ReadLine
                Loop
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Fills this new project from a GalreRix 2.2 deck: the job from the 005 cards, one operation
    ''' per 006 location in deck order (a diversion's lateral card and a reservoir's 116 card give
    ''' its lateral routing), a reservoir from the 111-114 cards after its location, an import's
    ''' area from its 007 card, an operation's description from the first 005 card of its number.
    ''' A subarea's zone picks its rain zone of the LEGACY curve set, the first storm met is the
    ''' project storm. The decode errors go into pErrors; a FATAL one in a
    ''' 006 card stops the reading.
    ''' </summary>
    Public Sub ImportGalreRix22(ByVal strFile As String)
        Dim strLine As String = ""
        Dim pHead As CVCRat2Header
        Dim arrHeads As New CVCRat2Array
        Dim pLoc As CVCRat2Location
        Dim pHydro As CVCRat2HydroHeader
        Dim pResv As CVCRat2Reservoir = Nothing
        Dim arrHydros As New CVCRat2Array
        Dim arrResv As New CVCRat2Array
        Dim arrZones() As String = {GetJZone, "K", "L"}    'rain zones 1-3 of the LEGACY curve set
        Dim blnStorm As Boolean
        Dim pSub As COpsSubarea = Nothing
        Dim pRout As COpsRouting
        Dim i As Integer

        Try
            Using sr As New StreamReader(strFile)
                strLine = sr.ReadLine
                Do Until strLine Is Nothing
                    Select Case Left(strLine, 3)
                        Case "005"
                            pHead = New CVCRat2Header
                            pHead.Decode(strLine)
                            arrHeads.AddData(pHead)
                            intJobNum = pHead.intJob
                            pErrors.RetrieveErrorsFrom(pHead.pErrors)
                        Case "006", "116"
                            pLoc = New CVCRat2Location
                            pLoc.SetJZone(GetJZone)
                            pLoc.Decode(strLine)
                            pErrors.RetrieveErrorsFrom(pLoc.pErrors)
                            If pErrors.GetMaxError = CError.ERROR_TYPE.FATAL Then Exit Do
                            pRout = Nothing
                            If pLoc.intRout > 0 Or pLoc.intLen > 0 Then
                                ' The inverse of COpsRouting.CreateCard: a forced 40' road writes 1 in the width field, depth 13 a blank.
                                pRout = New COpsRouting With {.intType = pLoc.intRout, .intLength = pLoc.intLen, .dblSlope = pLoc.dblSlope, .dblSideProj = pLoc.dblProj,
                                    .dblDiameter = pLoc.dblWidth, .intWidth = pLoc.dblWidth, .blnForceStreet = pLoc.intRout = 3 And pLoc.dblWidth > 0,
                                    .dblBottomN = pLoc.dblNBot, .dblSideN = pLoc.dblNSides, .intMaxDepth = If(pLoc.intMaxDepth = 0, 13, pLoc.intMaxDepth), .intMaxVel = pLoc.intMaxVel}
                            End If
                            If strLine.StartsWith("116") Or (pSub IsNot Nothing AndAlso pSub.intOps = 3 AndAlso pSub.intId = pLoc.intSubarea AndAlso pSub.strJct = pLoc.strBank) Then
                                pSub.AddRouting(pRout, True)
                                pSub.blnClearLateral = pLoc.strClear.Length > 0
                            Else
                                ' The kind, as COpsSubarea.CreateCard writes it: A in the import column, a second
                                ' bank for a confluence (with a split type for a diversion), soil 010 for a place holder.
                                pSub = New COpsSubarea(intStorm) With {.intId = pLoc.intSubarea, .strHydroBank = pLoc.strBank, .strJct = pLoc.strBank2,
                                    .strSoil = pLoc.strSoil, .intImp = pLoc.intImp, .intArea = pLoc.intArea, .intTC = pLoc.intTC, .pRouting = pRout,
                                    .intSplit = pLoc.intPeak, .intSplitType = Val(pLoc.strPeak), .strClear = pLoc.strClear,
                                    .blnHydroPrint = pLoc.strHydroPrint = "1", .blnConfPrint = pLoc.strConfPrint = "1"}
                                If pLoc.strHydroImport = "A" Or pLoc.strHydroImport = "Y" Then
                                    pSub.intOps = 4
                                ElseIf pSub.strJct.Length > 0 Then
                                    pSub.intOps = If(pSub.intSplitType > 0, 3, 2)
                                ElseIf pSub.strSoil = "010" Then
                                    pSub.intOps = 1
                                Else
                                    If pLoc.intStorm > 0 Then
                                        If Not blnStorm Then intStorm = pLoc.intStorm
                                        pSub.intFreq = pLoc.intStorm
                                        blnStorm = True
                                    End If
                                    If Array.IndexOf(arrZones, pLoc.strZone) >= 0 Then pSub.strMass = "RAIN" & (Array.IndexOf(arrZones, pLoc.strZone) + 1)
                                End If
                                arrData.Add(pSub)
                            End If
                        Case "111", "112", "113", "114"
                            If strLine.StartsWith("111") Then
                                pResv = New CVCRat2Reservoir With {.intSubarea = pSub.intId}
                                arrResv.AddData(pResv)
                            End If
                            pResv.Decode(strLine)
                        Case "007"
                            pHydro = New CVCRat2HydroHeader
                            pHydro.Decode(strLine)
                            arrHydros.AddData(pHydro)
                            pErrors.RetrieveErrorsFrom(pHydro.pErrors)
                    End Select
                    strLine = sr.ReadLine
                Loop
            End Using
        Catch ex As Exception
            ' The reservoir records throw on bad text, and a 111 card needs a location before it.
            pErrors.AddError(CError.ERROR_TYPE.FATAL, 362, "IMPORT " & Left(strLine, 3), Mid(strLine, 10, 6).Trim, "Unknown Import Error: " & ex.Message)
        End Try

        For Each pSub In arrData
            pSub.intProjStorm = intStorm
            pResv = arrResv.FindData(pSub.intId)
            If pResv IsNot Nothing Then
                pSub.pReservoir = New COpsReservoir With {.intId = pSub.intId, .strHydroBank = pSub.strHydroBank, .dblSpillway = pResv.dblSpillway,
                    .dblAdjust = pResv.dblReduction, .blnReservoir = pResv.arrStage.Count > 0}
                If pResv.intArea > 0 Then pSub.pReservoir.intAcres = pResv.intArea
                If pResv.dblFatten > 0 Then pSub.pReservoir.intFatten = 2
                pSub.pReservoir.dblRunoff = pResv.dblFatten
                For i = 0 To pResv.arrStage.Count - 1
                    pSub.pReservoir.pRes.AddUpdateRes(pResv.arrStage(i), pResv.arrStorage(i), pResv.arrFlow(i))
                Next
            End If
            pHead = arrHeads.FindData(pSub.intId)
            If pHead IsNot Nothing Then pSub.strDesc = pHead.strDesc
            pHydro = arrHydros.FindData(pSub.intId)
            If pSub.intOps = 4 And pHydro IsNot Nothing Then
                ' Named as Hydrographs > Import names the 007 hydrographs of a deck.
                pSub.strHydro = pHydro.intSubarea & pHydro.strBank
                pSub.intArea = pHydro.intArea
            End If
        Next
        strUseCurveSet = "LEGACY"
        strRain1 = arrZones(0)
        strRain2 = arrZones(1)
        strRain3 = arrZones(2)
        blnIsDirty = True
    End Sub

    Public Function GetWorkDirectory() As String
        Return pIni.strWorkDir
    End Function

    Public Function GetEditor() As String
        Return pIni.strEditorPath
    End Function

    Public Function GetPageLines() As Integer
        Return pIni.intPageLines
    End Function

    Public Function GetPageWidth() As Integer
        Return pIni.intPageWidth
    End Function

    Public Function IsOverrideOn() As Boolean
        Return pIni.blnOverride
    End Function

    Public Function GetJZone() As String
        Return pIni.strJZone
    End Function

    ''' <summary>
    ''' A bare file name is kept in the project's folder; a name with a folder is used as it is.
    ''' </summary>
    Public Function GetHydroFileName() As String
        If strProjectPath.Length = 0 Or strImpHydroFile.Length = 0 Or strImpHydroFile.Contains("\") Or strImpHydroFile.Contains("/") Or strImpHydroFile.Contains(":") Then
            Return strImpHydroFile
        End If
        Return strProjectPath & "\" & strImpHydroFile
    End Function

    Public Function GetSoils() As CSoils
        Return pSoils
    End Function

    ''' <summary>
    ''' Returns a new copy, so a caller may SetKey on it. Nothing for "", "None" or an id not in the
    ''' current curve set.
    ''' </summary>
    Public Function GetRainCurveInfo(ByVal strId As String) As CCurveInfo
        Dim pInfo As CCurveInfo
        For Each pInfo In arrRainCurveNames
            If pInfo.GetGroup = strUseCurveSet And pInfo.GetCurveId = strId And strId <> "None" Then
                Return New CCurveInfo(pInfo.GetMenu & ":" & strId & ":" & pInfo.ToString, pInfo.GetGroup)
            End If
        Next
        Return Nothing
    End Function

    Public Function GetCurveSetName() As String
        Dim i As Integer = arrCurveGroups.IndexOf(strUseCurveSet)
        If i < 0 Then Return ""
        Return CStr(arrCurveGroupNames(i))
    End Function

    ''' <summary>
    ''' Marks the curves chosen as strRain1-4 at the project storm RAIN1-RAIN4. A LEGACY menu names
    ''' the zone (J, J', K, L) instead of the curve id.
    ''' </summary>
    Public Sub UpdateAssignedMassCurves()
        Dim pC As CRainCurve
        Dim arrIds() As String = {strRain1, strRain2, strRain3, strRain4}
        Dim i As Integer
        For Each pC In pRainCurves.arrCurves
            pC.strModelId = ""
            For i = 0 To 3
                If arrIds(i).Length > 0 And pC.strZone = arrIds(i) Then
                    pC.SetUseMass("RAIN" & (i + 1), pC.strAltId, intStorm)
                Else
                    pC.SetUseMass("RAIN" & (i + 1), arrIds(i), intStorm)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Numbers the operations in list order from intStartNum; a reservoir takes its operation's
    ''' number.
    ''' </summary>
    Public Sub RenumberProject()
        Dim i As Integer
        Dim pSub As COpsSubarea
        For i = 0 To arrData.Count - 1
            pSub = arrData(i)
            pSub.intId = intStartNum + i
            If pSub.pReservoir IsNot Nothing Then
                pSub.pReservoir.intId = pSub.intId
            End If
        Next
        blnIsDirty = True
    End Sub

    ''' <summary>
    ''' Writes the project file: a PROGRAM LORROLIN line, then one line a record, keyword first and
    ''' values tab-separated: PROJECT, a NOTE a note line, and for each operation in order OPERATION,
    ''' its ROUTING, LATERAL and RESERVOIR with a POINT (stage, storage, discharge) a table row.
    ''' Results are not saved.
    ''' </summary>
    Public Sub SaveProject(ByVal strFile As String)
        Using sw As New StreamWriter(strFile)
            sw.WriteLine("PROGRAM LORROLIN")
            sw.WriteLine(Join(New Object() {"PROJECT", strProjectName, intJobNum, intStartNum, intPrevStartNum, intDays, intStorm, blnOverride, strPathType, strOutput, strImpHydroFile, strTCOutput, strUseCurveSet, strRain1, strRain2, strRain3, strRain4}, vbTab))
            For Each strNote As String In arrDesc
                sw.WriteLine("NOTE" & vbTab & strNote)
            Next
            For Each pSub As COpsSubarea In arrData
                With pSub
                    sw.WriteLine(Join(New Object() {"OPERATION", .intId, .intOps, .strHydroBank, .strJct, .strDesc, .strSoil, .strMass, .intProjStorm, .intFreq, .intTC, .intImp, .intArea, .blnHydroPrint, .blnConfPrint, .strClear, .intSplitType, .intSplit, .blnClearLateral, .strHydro}, vbTab))
                End With
                WriteRouting(sw, "ROUTING", pSub.pRouting)
                WriteRouting(sw, "LATERAL", pSub.pRouting2)
                If pSub.pReservoir IsNot Nothing Then
                    With pSub.pReservoir
                        sw.WriteLine(Join(New Object() {"RESERVOIR", .intId, .strHydroBank, .strDesc, .blnReservoir, .dblSpillway, .dblFreeboard, .dblAdjust, .intAcres, .intFatten, .dblRain, .intScs, .dblRunoff}, vbTab))
                        For Each pPoint As CCurvePoint In .pRes.arrPoints
                            sw.WriteLine(Join(New Object() {"POINT", pPoint.dblY, pPoint.dblV, pPoint.dblZ}, vbTab))
                        Next
                    End With
                End If
            Next
        End Using
        SetFileName(strFile)
        blnIsDirty = False
    End Sub

    Private Sub WriteRouting(ByVal sw As StreamWriter, ByVal strKey As String, ByVal pRout As COpsRouting)
        If pRout Is Nothing Then Exit Sub
        With pRout
            sw.WriteLine(Join(New Object() {strKey, .intType, .intLength, .dblSlope, .dblDiameter, .intWidth, .blnForceStreet, .dblSideProj, .dblSideN, .dblBottomN, .intMaxVel, .intMaxDepth}, vbTab))
        End With
    End Sub

    ''' <summary>
    ''' Reads a file SaveProject wrote into this project, which should be new. False when the file
    ''' is not a LorroLin project.
    ''' </summary>
    Public Function OpenProject(ByVal strFile As String) As Boolean
        Dim strLine As String
        Dim arrWords() As String
        Dim pSub As COpsSubarea = Nothing
        Dim pRout As COpsRouting

        Try
            Using sr As New StreamReader(strFile)
                If sr.ReadLine <> "PROGRAM LORROLIN" Then Return False
                strLine = sr.ReadLine
                Do Until strLine Is Nothing
                    arrWords = Split(strLine, vbTab)
                    Select Case arrWords(0)
                        Case "PROJECT"
                            strProjectName = arrWords(1)
                            intJobNum = arrWords(2)
                            intStartNum = arrWords(3)
                            intPrevStartNum = arrWords(4)
                            intDays = arrWords(5)
                            intStorm = arrWords(6)
                            blnOverride = arrWords(7)
                            strPathType = arrWords(8)
                            strOutput = arrWords(9)
                            strImpHydroFile = arrWords(10)
                            strTCOutput = arrWords(11)
                            strUseCurveSet = arrWords(12)
                            strRain1 = arrWords(13)
                            strRain2 = arrWords(14)
                            strRain3 = arrWords(15)
                            strRain4 = arrWords(16)
                        Case "NOTE"
                            arrDesc.Add(arrWords(1))
                        Case "OPERATION"
                            pSub = New COpsSubarea(CInt(arrWords(8)))
                            With pSub
                                .intId = arrWords(1)
                                .intOps = arrWords(2)
                                .strHydroBank = arrWords(3)
                                .strJct = arrWords(4)
                                .strDesc = arrWords(5)
                                .strSoil = arrWords(6)
                                .strMass = arrWords(7)
                                .intFreq = arrWords(9)
                                .intTC = arrWords(10)
                                .intImp = arrWords(11)
                                .intArea = arrWords(12)
                                .blnHydroPrint = arrWords(13)
                                .blnConfPrint = arrWords(14)
                                .strClear = arrWords(15)
                                .intSplitType = arrWords(16)
                                .intSplit = arrWords(17)
                                .blnClearLateral = arrWords(18)
                                .strHydro = arrWords(19)
                            End With
                            arrData.Add(pSub)
                        Case "ROUTING", "LATERAL"
                            pRout = New COpsRouting
                            With pRout
                                .intType = arrWords(1)
                                .intLength = arrWords(2)
                                .dblSlope = arrWords(3)
                                .dblDiameter = arrWords(4)
                                .intWidth = arrWords(5)
                                .blnForceStreet = arrWords(6)
                                .dblSideProj = arrWords(7)
                                .dblSideN = arrWords(8)
                                .dblBottomN = arrWords(9)
                                .intMaxVel = arrWords(10)
                                .intMaxDepth = arrWords(11)
                            End With
                            pSub.AddRouting(pRout, arrWords(0) = "LATERAL")
                        Case "RESERVOIR"
                            pSub.AddReservoir(New COpsReservoir)
                            With pSub.pReservoir
                                .intId = arrWords(1)
                                .strHydroBank = arrWords(2)
                                .strDesc = arrWords(3)
                                .blnReservoir = arrWords(4)
                                .dblSpillway = arrWords(5)
                                .dblFreeboard = arrWords(6)
                                .dblAdjust = arrWords(7)
                                .intAcres = arrWords(8)
                                .intFatten = arrWords(9)
                                .dblRain = arrWords(10)
                                .intScs = arrWords(11)
                                .dblRunoff = arrWords(12)
                            End With
                        Case "POINT"
                            pSub.pReservoir.pRes.arrPoints.Add(New CCurvePoint(0, arrWords(1), arrWords(3), 0, arrWords(2)))
                    End Select
                    strLine = sr.ReadLine
                Loop
            End Using
        Catch ex As Exception
            Return False
        End Try
        SetFileName(strFile)
        Return True
    End Function

    ''' <summary>
    ''' The project is known by its file from here on: relative files are kept beside it.
    ''' </summary>
    Private Sub SetFileName(ByVal strFile As String)
        strInput = strFile
        strProjectPath = Path.GetDirectoryName(strFile)
        strFileTitle = Path.GetFileNameWithoutExtension(strFile)
    End Sub

    ''' <summary>
    ''' Puts one TAPE05 line into the operation numbered lngJct: "SUB" into its results (a
    ''' diversion's lateral bank into pResults2), "RES" into its reservoir's results.
    ''' </summary>
    Public Sub AddResults(ByVal lngJct As Long, ByVal strType As String, ByVal strLine As String)
        Dim pSub As COpsSubarea
        For Each pSub In arrData
            If pSub.intId = lngJct Then
                If strType = "RES" Then
                    If pSub.pReservoir IsNot Nothing Then
                        If pSub.pReservoir.pResults Is Nothing Then pSub.pReservoir.pResults = New CResResults
                        pSub.pReservoir.pResults.Decode(strLine)
                    End If
                ElseIf pSub.intOps = 3 And strLine.Length > 21 AndAlso strLine.StartsWith("+") AndAlso strLine.Substring(19, 2).Trim = pSub.strJct Then
                    If pSub.pResults2 Is Nothing Then pSub.pResults2 = New CResults
                    pSub.pResults2.Decode(strLine)
                Else
                    If pSub.pResults Is Nothing Then pSub.pResults = New CResults
                    pSub.pResults.Decode(strLine)
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts one hydrograph line into the operation numbered lngJct: HYDRO into its results by bank
    ''' (and its reservoir's results), RESERVOIR, ADJUST and FATTENED into its reservoir's results.
    ''' The curves are named by id and bank, as View Hydrographs lists and exports them.
    ''' </summary>
    Public Sub AddHydrograph(ByVal lngJct As Long, ByVal strLabel As String, ByVal strLine As String, ByVal strBank As String)
        Dim pSub As COpsSubarea
        For Each pSub In arrData
            If pSub.intId = lngJct Then
                If strLabel = "HYDRO" Then
                    If pSub.intOps = 3 And strBank = pSub.strJct Then
                        If pSub.pResults2 Is Nothing Then pSub.pResults2 = New CResults
                        pSub.pResults2.AddHydrograph(strLabel, strLine)
                        pSub.pResults2.pHydro.strName = pSub.intId & strBank
                        pSub.pResults2.pHydro.SetLocId(pSub.intId, strBank, intJobNum)
                        pSub.pResults2.pHydro.intArea = pSub.pResults2.intTotArea
                    Else
                        If pSub.pResults Is Nothing Then pSub.pResults = New CResults
                        pSub.pResults.AddHydrograph(strLabel, strLine)
                        pSub.pResults.pHydro.strName = pSub.intId & pSub.strHydroBank
                        pSub.pResults.pHydro.SetLocId(pSub.intId, pSub.strHydroBank, intJobNum)
                        pSub.pResults.pHydro.intArea = pSub.pResults.intTotArea
                    End If
                End If
                If pSub.pReservoir IsNot Nothing And (strLabel = "HYDRO" Or strLabel = "RESERVOIR" Or strLabel = "ADJUST" Or strLabel = "FATTENED") Then
                    If pSub.pReservoir.pResults Is Nothing Then pSub.pReservoir.pResults = New CResResults
                    pSub.pReservoir.pResults.AddHydrograph(strLabel, strLine)
                    pSub.pReservoir.pResults.pRes.strName = pSub.intId & pSub.strHydroBank
                End If
                Exit For
            End If
        Next
    End Sub

    Public Function IsDebugOn() As Boolean
        Return pIni.blnDebug
    End Function

    ''' <summary>
    ''' Writes the model deck to strFile: each operation's header, an import operation's hydrograph
    ''' (007/008), its cards (with its reservoir's and lateral card), then the soil cards of the curve
    ''' set and the rain cards of the curves the 006/116 cards name at the project storm. The errors
    ''' of the operations and their reservoirs are collected in pErrors.
    ''' </summary>
    Public Sub WriteModelFile(ByVal strFile As String)
        Dim pSub As COpsSubarea
        Dim pHydros As New CHydros
        Dim pHydro As CHydrograph
        Dim pC As CCurve
        Dim arrRain As New ArrayList
        Dim strFL As String
        Dim strCards As String
        Dim strLine As String
        Dim i As Integer

        UpdateAssignedMassCurves()
        pErrors.Clear()
        If strImpHydroFile.Length > 0 Then pHydros.LoadImportHydrographs(GetHydroFileName)
        FileOpen(1, strFile, OpenMode.Output)
        For i = 0 To arrData.Count - 1
            pSub = arrData(i)
            strFL = If(i = 0, "F", If(i = arrData.Count - 1, "L", ""))
            PrintLine(1, pSub.CreateHeader(intJobNum))
            If pSub.intOps = 4 Then
                pHydro = pHydros.LinkHydrograph(pSub.strHydro, pSub.intId, pSub.strHydroBank, pSub.intArea, intJobNum)
                If pHydro IsNot Nothing Then Print(1, pHydro.CreateOutput(CHydrograph.OutputType.GalreRix2Card))
            End If
            strCards = pSub.CreateCard(intJobNum, strFL, pRainCurves, blnOverride)
            Print(1, strCards)
            pErrors.RetrieveErrorsFrom(pSub.GetErrors)
            If pSub.pReservoir IsNot Nothing Then pErrors.RetrieveErrorsFrom(pSub.pReservoir.GetErrors)
            For Each strLine In Split(strCards & "", vbCrLf)
                If strLine.Length > 30 AndAlso (strLine.StartsWith("006") Or strLine.StartsWith("116")) Then
                    For Each pC In pRainCurves.arrCurves
                        If CType(pC, CRainCurve).strAltId = strLine.Substring(28, 3) And CType(pC, CRainCurve).intStorm = intStorm And Not arrRain.Contains(pC) Then arrRain.Add(pC)
                    Next
                End If
            Next
        Next
        For Each pC In pSoils.arrCurves
            If pC.strCurveGroup = strUseCurveSet Then Print(1, CType(pC, CSoilCurve).CreateCard())
        Next
        For Each pC In arrRain
            Print(1, CType(pC, CRainCurve).CreateCard())
        Next
        FileClose(1)
    End Sub
End Class
