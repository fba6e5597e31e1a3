'Stand-in for the GalreRix engine, the outside DOS program that cannot be had here.
'It reads GalreRix.dat in the current directory (the 006 operation cards, 009 soil curves, 010/011
'mass curves, 007/008 imported hydrographs and the 110-116 reservoir blocks LorroLin writes),
'computes a modified rational method model on a 5-minute step and writes TAPE04 (hydrographs),
'TAPE05 (results), TAPE06 (reservoir routing) and TAPE07 (adjusted/fattened hydrographs) there,
'in the fixed columns LorroLin reads.
Module GalreRix
    Const intStep As Integer = 5
    Private colBanks As New Dictionary(Of String, Double())
    Private colAreas As New Dictionary(Of String, Double)
    Private colSoils As New Dictionary(Of String, List(Of Double()))
    Private colRains As New Dictionary(Of String, List(Of Double()))
    Private colImports As New Dictionary(Of String, List(Of Double()))
    Private colImportAreas As New Dictionary(Of String, Double)
    Private arrStage As New List(Of Double), arrStor As New List(Of Double), arrDisch As New List(Of Double)
    Private arrPending() As Double        'diverted flow waiting for the lateral card
    Private strPendingBank As String
    Private dblPendingArea As Double
    Private strLastCard As String = ""    'the 006 card a reservoir block belongs to

    Sub Main()
        Dim arrLines As New List(Of String)
        Dim strLine As String
        Dim str111 As String = ""
        Dim str116 As String = ""
        Dim strKey As String = ""
        FileOpen(1, "GalreRix.dat", OpenMode.Input)
        Do While Not EOF(1)
            arrLines.Add(LineInput(1))
        Loop
        FileClose(1)
        'Curves and imported hydrographs first, the operations may come before them
        For Each strLine In arrLines
            Select Case Left(strLine, 3)
                Case "009"
                    AddPoints(colSoils, Col(strLine, 3, 3), strLine, 13, 4, 5, 1000, True)
                Case "010"
                    colRains(Col(strLine, 3, 3)) = New List(Of Double())
                Case "011"
                    AddPoints(colRains, Col(strLine, 3, 3), strLine, 13, 4, 5, 1000, False)
                Case "007"
                    strKey = CInt(Val(Col(strLine, 9, 5))).ToString
                    colImports(strKey) = New List(Of Double())
                    'The bank is written unpadded; the 29 columns after the area are fixed
                    colImportAreas(strKey) = Val(Col(strLine, strLine.Length - 29, 8))
                Case "008"
                    AddPoints(colImports, strKey, strLine, 6, 5, 8, 1, False)
            End Select
        Next
        FileOpen(4, "TAPE04", OpenMode.Output)
        FileOpen(5, "TAPE05", OpenMode.Output)
        FileOpen(6, "TAPE06", OpenMode.Output)
        FileOpen(7, "TAPE07", OpenMode.Output)
        'LorroLin reads the first four lines for the DOS EXE version ("PC" at column 37)
        PrintLine(5, " " & "GALRERIX MODIFIED RATIONAL METHOD".PadRight(37) & "PC STAND-IN 1.0")
        PrintLine(5, " JOB " & Col(arrLines.Find(Function(s) Left(s, 3) = "006"), 3, 6).Trim)
        PrintLine(5, "")
        PrintLine(5, "")
        For Each strLine In arrLines
            Select Case Left(strLine, 3)
                Case "006"
                    If Not DoOperation(strLine) Then Exit For
                Case "111"
                    str111 = strLine
                    str116 = ""
                    arrStage.Clear()
                    arrStor.Clear()
                    arrDisch.Clear()
                Case "112"
                    AddFields(arrStage, strLine)
                Case "113"
                    AddFields(arrStor, strLine)
                Case "114"
                    AddFields(arrDisch, strLine)
                Case "116"
                    str116 = strLine
                Case "110"
                    If str111 <> "" Then DoReservoir(str111, str116)
                    str111 = ""
            End Select
        Next
        FileClose(4, 5, 6, 7)
    End Sub

    'One 006 card: clear, compute the node hydrograph, print, route and report it
    Private Function DoOperation(ByVal strCard As String) As Boolean
        Dim strId As String = CInt(Val(Col(strCard, 9, 5))).ToString
        Dim strBank As String = Col(strCard, 14, 1)
        Dim strJct As String = Col(strCard, 15, 1).Trim
        Dim strClear As String = Col(strCard, 63, 1).Trim
        Dim dblArea As Double = Val(Col(strCard, 22, 4))
        Dim intTc As Integer = CInt(Val(Col(strCard, 26, 2)))
        Dim arrSub() As Double = Nothing
        Dim dblSubArea As Double
        Dim lngSplit As Long
        Dim arrStars As New List(Of String)
        Dim intLag As Integer
        Dim dblRoute() As Double
        strLastCard = strCard
        If strClear = "G" Then
            colBanks.Clear()
            colAreas.Clear()
        ElseIf strClear <> "" Then
            colBanks.Remove(strClear)
            colAreas.Remove(strClear)
        End If
        If arrPending IsNot Nothing Then
            AddTo(strPendingBank, arrPending, dblPendingArea)
            arrPending = Nothing
        End If
        If Col(strCard, 65, 1) = "A" Then
            'Imported hydrograph
            If Not colImports.ContainsKey(strId) Then Return ProcessError(strId & strBank, 5)
            arrSub = Resample(colImports(strId))
            dblSubArea = colImportAreas(strId)
        ElseIf strJct <> "" And Col(strCard, 52, 8).Trim <> "" Then
            'Diversion: the main bank keeps its share, the rest waits for the lateral card
            Dim arrC() As Double = GetBank(strBank)
            Dim arrM(arrC.Length - 1) As Double, arrD(arrC.Length - 1) As Double
            Dim dblSplit As Double = Val(Col(strCard, 52, 7))
            Dim intType As Integer = CInt(Val(Col(strCard, 59, 1)))
            Dim dblPeak As Double = Peak(arrC, 0)
            Dim dblShare As Double = 1
            If dblPeak > 0 Then dblShare = Math.Min(1, dblSplit / dblPeak)
            lngSplit = If(intType = 1, CLng(dblShare * 100), CLng(dblSplit))
            For j As Integer = 0 To arrC.Length - 1
                Select Case intType
                    Case 1 : arrM(j) = arrC(j) * dblShare
                    Case 2 : arrM(j) = arrC(j) * dblSplit / 100
                    Case 3 : arrM(j) = Math.Min(arrC(j), dblSplit)
                    Case 4 : arrM(j) = Math.Max(arrC(j) - dblSplit, 0)
                    Case Else : arrM(j) = arrC(j)
                End Select
                arrD(j) = arrC(j) - arrM(j)
            Next
            dblShare = If(Volume(arrC) > 0, Volume(arrD) / Volume(arrC), 0)
            colBanks(strBank) = arrM
            dblPendingArea = Area(strBank) * dblShare
            colAreas(strBank) = Area(strBank) - dblPendingArea
            arrPending = arrD
            strPendingBank = strJct
            StarLines(arrStars, strId, strBank, strJct, arrC, arrM, arrD, arrD, arrM, arrC, arrM, arrC, arrD)
        ElseIf strJct <> "" Then
            'Confluence: the lateral bank joins the main bank
            Dim arrB() As Double = GetBank(strBank)
            Dim arrJ() As Double = GetBank(strJct)
            AddTo(strBank, arrJ, Area(strJct))
            colBanks.Remove(strJct)
            colAreas.Remove(strJct)
            StarLines(arrStars, strId, strBank, strJct, arrB, GetBank(strBank), arrJ, arrJ, GetBank(strBank), arrB, GetBank(strBank), arrB, arrJ)
        ElseIf dblArea > 0 Then
            'Subarea
            If intTc = 0 Then Return ProcessError(strId & strBank, 7)
            If Not colRains.ContainsKey(Col(strCard, 28, 3)) Or Not colSoils.ContainsKey(Col(strCard, 16, 3)) Then Return ProcessError(strId & strBank, 11)
            arrSub = Rational(strCard, dblArea, intTc)
            dblSubArea = dblArea
        End If
        If arrSub IsNot Nothing Then AddTo(strBank, arrSub, dblSubArea)
        If Col(strCard, 61, 1) = "1" Then WriteHydro(4, strId, strBank, "", GetBank(strBank))
        dblRoute = Route(strCard, GetBank(strBank), intLag)
        PrintLine(5, PlusLine(strCard, dblSubArea, Peak(arrSub, 0), dblRoute, lngSplit))
        If Col(strCard, 62, 1) = "1" Then
            For Each strLine As String In arrStars
                PrintLine(5, strLine)
            Next
        End If
        Lag(strBank, intLag)
        Return True
    End Function

    'Adjusts, fattens and routes the node hydrograph of the last 006 card through the reservoir
    Private Sub DoReservoir(ByVal str111 As String, ByVal str116 As String)
        Dim strId As String = CInt(Val(Col(strLastCard, 9, 5))).ToString
        Dim strBank As String = Col(strLastCard, 14, 1)
        Dim arrIn() As Double = GetBank(strBank)
        Dim dblSpill As Double = Val(Col(str111, 3, 8))
        Dim dblAdjust As Double = Val(Col(str111, 11, 11))
        Dim blnFatten As Boolean = Col(str111, 22, 8).Trim <> ""
        Dim dblAcres As Double = If(Col(str111, 30, 8).Trim = "", Area(strBank), Val(Col(str111, 30, 8)))
        Dim arrAdj(arrIn.Length - 1) As Double
        Dim arrFat() As Double
        Dim arrOut() As Double
        Dim arrElev() As Double = Nothing
        Dim intTime As Integer, intLag As Integer, intFrom As Integer = -1, intTo As Integer = -1
        Dim strLine As String
        If dblAdjust = 0 Then dblAdjust = 1
        For j As Integer = 0 To arrIn.Length - 1
            arrAdj(j) = arrIn(j) * dblAdjust
        Next
        arrFat = If(blnFatten, Fatten(arrAdj, Val(Col(str111, 22, 8)) * dblAcres / 12), arrAdj)
        arrOut = If(arrStage.Count > 1, LevelPool(arrFat, arrElev), arrFat)
        PrintLine(5, " " & PutAt(PutAt(PutAt("-", 55, "RESERVOIR AT"), 77, strId.PadLeft(4)), 81, strBank).PadRight(133))
        PrintLine(5, ResLine("#", "INCOMING    PEAK (cfs):", 41, arrIn, False))
        If Math.Abs(dblAdjust - 1) > 0.000001 Then PrintLine(5, ResLine("#", "ADJUSTED    PEAK (cfs):", 41, arrAdj, False))
        If blnFatten Then PrintLine(5, ResLine("#", "ADJ/FATT    PEAK (cfs):", 41, arrFat, False))
        If arrElev IsNot Nothing Then
            PrintLine(5, ResLine("-", "RESERVOIR INFLOW  (cfs):", 35, arrFat, True))
            Dim dblMax As Double = Peak(arrElev, intTime)
            PrintLine(5, " " & PutAt(PutAt(PutAt("-", 10, "MAXIMUM ELEVATION (ft):"), 35, Fmt(dblMax, "0.00", 9)), 63, Fmt(intTime, "0", 4)).PadRight(133))
            For j As Integer = 0 To arrElev.Length - 1
                If dblSpill > 0 And arrElev(j) > dblSpill And intFrom < 0 Then intFrom = j * intStep
                If intFrom >= 0 And intTo < 0 And arrElev(j) <= dblSpill Then intTo = j * intStep
            Next
            If intFrom >= 0 And intTo < 0 Then intTo = (arrElev.Length - 1) * intStep
            If intFrom >= 0 Then PrintLine(5, " " & PutAt("-", 10, "SPILLED FROM " & Fmt(intFrom, "0", 4) & " TO " & Fmt(intTo, "0", 4) & " FOR " & Fmt(intTo - intFrom, "0", 4) & " MINUTES").PadRight(133))
            PrintLine(5, ResLine("-", "RESERVOIR OUTFLOW (cfs):", 35, arrOut, True))
            PrintLine(6, PutAt(PutAt(PutAt("", 44, "RESERVOIR ROUTING AT"), 66, strId.PadLeft(4)), 70, strBank))
            strLine = ""
            For j As Integer = 0 To arrOut.Length - 1 + (arrOut.Length Mod 2)
                Dim k As Integer = Math.Min(j, arrOut.Length - 1)
                Dim intCol As Integer = 48 * (j Mod 2)
                strLine = PutAt(strLine, 11 + intCol, Fmt(k * intStep, "0", 4))
                strLine = PutAt(strLine, 17 + intCol, Fmt(At(arrIn, k * intStep), "0.00", 8))
                strLine = PutAt(strLine, 27 + intCol, Fmt(At(arrFat, k * intStep), "0.00", 8))
                strLine = PutAt(strLine, 37 + intCol, Fmt(arrOut(k), "0.00", 8))
                strLine = PutAt(strLine, 47 + intCol, Fmt(arrElev(k), "0.00", 8))
                If j Mod 2 = 1 Then
                    PrintLine(6, strLine)
                    strLine = ""
                End If
            Next
        End If
        If Math.Abs(dblAdjust - 1) > 0.000001 Or blnFatten Then WriteHydro(7, strId, strBank, "ADJUSTED HYDROGRAPH BEFORE FATTENING", arrAdj)
        If blnFatten Then WriteHydro(7, strId, strBank, "ADJUSTED HYDROGRAPH AFTER FATTENING", arrFat)
        colBanks(strBank) = arrOut
        Dim dblRoute() As Double = Route(str116, arrOut, intLag)
        PrintLine(5, PlusLine(strLastCard, 0, 0, dblRoute, 0))
        Lag(strBank, intLag)
    End Sub

    'Q = C I A on the fixed step: I over Tc from the mass curve, C from the soil curve and % impervious
    Private Function Rational(ByVal strCard As String, ByVal dblArea As Double, ByVal intTc As Integer) As Double()
        Dim pRain As List(Of Double()) = colRains(Col(strCard, 28, 3))
        Dim pSoil As List(Of Double()) = colSoils(Col(strCard, 16, 3))
        Dim dblImp As Double = Val(Col(strCard, 19, 3)) / 100
        Dim arrQ(CInt(pRain(pRain.Count - 1)(0)) \ intStep) As Double
        Dim dblI As Double, dblC As Double
        For j As Integer = 0 To arrQ.Length - 1
            dblI = (Interp(pRain, j * intStep) - Interp(pRain, Math.Max(0, j * intStep - intTc))) / intTc * 60
            dblC = 0.9 * dblImp + (1 - dblImp) * Math.Min(0.95, Interp(pSoil, dblI))
            arrQ(j) = dblC * dblI * dblArea
        Next
        Return arrQ
    End Function

    'Travel time through the reach from the full-flow velocity of a Manning section sized for the peak
    Private Function Route(ByVal strCard As String, ByVal arrQ() As Double, ByRef intLag As Integer) As Double()
        Dim intType As Integer = CInt(Val(Col(strCard, 31, 1)))
        Dim dblLength As Double = Val(Col(strCard, 32, 5))
        Dim dblSlope As Double = Val(Col(strCard, 37, 6)) / 100000
        Dim dblSize As Double = Val(Col(strCard, 46, 6)) / 100
        Dim dblN As Double = Val(Col(strCard, 67, 3)) / 1000
        Dim dblPeak As Double = Peak(arrQ, 0)
        Dim dblD As Double, dblV As Double
        intLag = 0
        If Col(strCard, 31, 21).Trim = "" Then Return New Double() {0, 0, 0, 0, 0}
        If intType = 0 Then intType = 4     'machine routing goes in a pipe
        Select Case intType
            Case 1 : dblN = 0.03
            Case 2 : dblN = 0.04
            Case 3 : dblN = 0.015
            Case 4 : dblN = 0.013
            Case Else : If dblN = 0 Then dblN = 0.014
        End Select
        If dblPeak > 0 Then
            dblD = (dblPeak * dblN / (0.463 * Math.Sqrt(Math.Max(dblSlope, 0.0001)))) ^ 0.375
            dblV = 1.486 / dblN * (dblD / 4) ^ (2 / 3) * Math.Sqrt(Math.Max(dblSlope, 0.0001))
            intLag = CInt(dblLength / dblV / 60 / intStep)
        End If
        If intType < 4 Then
            dblSize = 0
        ElseIf dblSize = 0 Then
            dblSize = dblD
        End If
        Return New Double() {intType, dblLength, dblSlope, dblSize, Val(Col(strCard, 43, 3)) / 100}
    End Function

    'Level pool routing (storage indication) through the 112-114 stage-storage-discharge table
    Private Function LevelPool(ByVal arrIn() As Double, ByRef arrElev() As Double) As Double()
        Dim dblDt As Double = intStep * 60
        Dim pSI As New List(Of Double()), pStage As New List(Of Double())
        Dim arrOut As New List(Of Double), arrE As New List(Of Double)
        Dim dblS As Double = arrStor(0), dblO As Double = arrDisch(0), dblSI As Double, dblO2 As Double
        Dim k As Integer = 1
        For j As Integer = 0 To Math.Min(arrStage.Count, Math.Min(arrStor.Count, arrDisch.Count)) - 1
            pSI.Add(New Double() {2 * arrStor(j) * 43560 / dblDt + arrDisch(j), arrDisch(j)})
            pStage.Add(New Double() {arrStor(j), arrStage(j)})
        Next
        arrOut.Add(dblO)
        arrE.Add(arrStage(0))
        Do
            dblSI = At(arrIn, (k - 1) * intStep) + At(arrIn, k * intStep) + 2 * dblS * 43560 / dblDt - dblO
            dblO2 = Math.Min(Math.Max(0, Interp(pSI, dblSI)), Math.Max(dblSI, 0))
            dblS = (dblSI - dblO2) * dblDt / 2 / 43560
            arrOut.Add(dblO2)
            arrE.Add(Interp(pStage, dblS))
            k = k + 1
            If k > arrIn.Length And (dblO2 < 0.25 Or Math.Abs(dblO2 - dblO) < 0.001 Or k * intStep > 9990) Then Exit Do
            dblO = dblO2
        Loop
        arrElev = arrE.ToArray
        Return arrOut.ToArray
    End Function

    'Brings the volume to dblVol (ac-ft) by reshaping the falling limb, keeping the peak
    Private Function Fatten(ByVal arrQ() As Double, ByVal dblVol As Double) As Double()
        Dim intTime As Integer
        Dim dblPeak As Double = Peak(arrQ, intTime)
        Dim dblLo As Double = 0.05, dblHi As Double = 20, dblP As Double
        Dim arrOut() As Double = arrQ.Clone
        If dblPeak <= 0 Then Return arrOut
        For i As Integer = 1 To 40
            dblP = (dblLo + dblHi) / 2
            For j As Integer = intTime \ intStep + 1 To arrQ.Length - 1
                arrOut(j) = dblPeak * (arrQ(j) / dblPeak) ^ dblP
            Next
            If Volume(arrOut) > dblVol Then dblLo = dblP Else dblHi = dblP
        Next
        Return arrOut
    End Function

    'The "*" confluence lines: peak of X with A and B at that time, for the two banks and the total
    '(the total line keeps column 19 blank and has its bank in column 20)
    Private Sub StarLines(ByVal arrStars As List(Of String), ByVal strId As String, ByVal strB1 As String, ByVal strB2 As String, ParamArray arrQ() As Object)
        Dim arrR(2)() As Double
        Dim strLine As String
        Dim intTime As Integer
        For i As Integer = 0 To 2
            Dim dblPeak As Double = Peak(arrQ(i * 3), intTime)
            arrR(i) = New Double() {intTime, dblPeak, At(arrQ(i * 3 + 1), intTime), At(arrQ(i * 3 + 2), intTime)}
        Next
        strLine = PutAt(PutAt("*", 15, strId.PadLeft(4)), 19, strB1)
        strLine = PutAt(PutAt(PutAt(PutAt(strLine, 25, Fmt(arrR(0)(0), "0", 4)), 33, Fmt(arrR(0)(1), "0.00", 10)), 48, Fmt(arrR(0)(2), "0.00", 10)), 62, Fmt(arrR(0)(3), "0.00", 10))
        strLine = PutAt(PutAt(PutAt(PutAt(PutAt(strLine, 85, strB2), 91, Fmt(arrR(1)(0), "0", 4)), 99, Fmt(arrR(1)(1), "0.00", 10)), 114, Fmt(arrR(1)(2), "0.00", 10)), 128, Fmt(arrR(1)(3), "0.00", 10))
        arrStars.Add(" " & strLine.PadRight(140))
        strLine = PutAt(PutAt(PutAt(PutAt(PutAt(PutAt("*", 15, strId.PadLeft(4)), 20, strB1), 54, Fmt(arrR(2)(0), "0", 4)), 63, Fmt(arrR(2)(1), "0.00", 10)), 77, Fmt(arrR(2)(2), "0.00", 10)), 91, Fmt(arrR(2)(3), "0.00", 10))
        arrStars.Add(" " & strLine.PadRight(140))
    End Sub

    'The "+" result line; columns as CResults.Decode reads them after the carriage-control column
    Private Function PlusLine(ByVal strCard As String, ByVal dblSubArea As Double, ByVal dblSubQ As Double, ByVal dblRoute() As Double, ByVal lngSplit As Long) As String
        Dim strBank As String = Col(strCard, 14, 1)
        Dim intTime As Integer
        Dim dblQ As Double = Peak(GetBank(strBank), intTime)
        Dim strSoil As String = Col(strCard, 16, 3)
        Dim strLine As String = PutAt(PutAt("+", 15, Fmt(Val(Col(strCard, 9, 5)), "0", 4)), 19, strBank)
        If Not IsNumeric(strSoil) Then strSoil = "0"
        strLine = PutAt(PutAt(PutAt(PutAt(strLine, 22, Fmt(dblSubArea, "0", 5)), 29, Fmt(dblSubQ, "0", 9)), 40, Fmt(Area(strBank), "0", 8)), 50, Fmt(dblQ, "0", 8))
        strLine = PutAt(PutAt(PutAt(PutAt(PutAt(strLine, 62, Fmt(dblRoute(0), "0", 1)), 64, Fmt(dblRoute(1), "0", 7)), 73, Fmt(dblRoute(2), "0.00000", 8)), 82, Fmt(dblRoute(3), "0.00", 8)), 91, Fmt(dblRoute(4), "0.00", 5))
        strLine = PutAt(PutAt(PutAt(PutAt(strLine, 97, Fmt(lngSplit, "0", 8)), 108, strSoil.Trim.PadLeft(3)), 113, Fmt(Val(Col(strCard, 26, 2)), "0", 2)), 118, Col(strCard, 28, 3))
        strLine = PutAt(PutAt(strLine, 123, Fmt(Val(Col(strCard, 19, 3)) / 100, "0.00", 4)), 129, Fmt(intTime, "0", 4))
        Return " " & strLine
    End Function

    'A "#" or "-" reservoir line: peak at intCol, optionally its time at 63, volume at 103
    Private Function ResLine(ByVal strCode As String, ByVal strText As String, ByVal intCol As Integer, ByVal arrQ() As Double, ByVal blnTime As Boolean) As String
        Dim intTime As Integer
        Dim strLine As String = PutAt(PutAt(strCode, 10, strText), intCol, Fmt(Peak(arrQ, intTime), "0.00", 9))
        If blnTime Then strLine = PutAt(PutAt(strLine, 58, "@"), 63, Fmt(intTime, "0", 4))
        strLine = PutAt(PutAt(strLine, 80, "VOLUME (acre-ft):"), 103, Fmt(Volume(arrQ), "0.00", 9))
        Return " " & strLine.PadRight(133)
    End Function

    'TAPE04/TAPE07 table: heading, optional label, five time/flow pairs a line (last line filled with its last pair)
    Private Sub WriteHydro(ByVal intFile As Integer, ByVal strId As String, ByVal strBank As String, ByVal strLabel As String, ByVal arrQ() As Double)
        Dim intLast As Integer = 0
        Dim strLine As String = ""
        PrintLine(intFile, PutAt(PutAt(PutAt("", 26, "HYDROGRAPH AT"), 47, strId.PadLeft(4)), 51, strBank).PadRight(90))
        If strLabel <> "" Then PrintLine(intFile, PutAt("", 50, strLabel).PadRight(90))
        For j As Integer = 0 To arrQ.Length - 1
            If arrQ(j) > 0 Then intLast = Math.Min(j + 1, arrQ.Length - 1)
        Next
        For j As Integer = 0 To intLast + 4 - (intLast Mod 5)
            Dim k As Integer = Math.Min(j, intLast)
            strLine = PutAt(PutAt(strLine, 26 + 17 * (j Mod 5), Fmt(k * intStep, "0", 4)), 33 + 17 * (j Mod 5), Fmt(At(arrQ, k * intStep), "0.00", 9))
            If j Mod 5 = 4 Then
                PrintLine(intFile, strLine)
                strLine = ""
            End If
        Next
    End Sub

    Private Function ProcessError(ByVal strNode As String, ByVal intErr As Integer) As Boolean
        PrintLine(5, " PROCESSING DISCONTINUED AT NODE " & strNode.PadRight(6) & "   ERROR:" & Fmt(intErr, "0", 5))
        Return False
    End Function

    Private Function GetBank(ByVal strBank As String) As Double()
        If colBanks.ContainsKey(strBank) Then Return colBanks(strBank)
        Return New Double() {}
    End Function

    Private Function Area(ByVal strBank As String) As Double
        If colAreas.ContainsKey(strBank) Then Return colAreas(strBank)
        Return 0
    End Function

    Private Sub AddTo(ByVal strBank As String, ByVal arrQ() As Double, ByVal dblArea As Double)
        Dim arrOld() As Double = GetBank(strBank)
        Dim arrNew(Math.Max(arrOld.Length, arrQ.Length) - 1) As Double
        For j As Integer = 0 To arrNew.Length - 1
            arrNew(j) = At(arrOld, j * intStep) + At(arrQ, j * intStep)
        Next
        colBanks(strBank) = arrNew
        colAreas(strBank) = Area(strBank) + dblArea
    End Sub

    Private Sub Lag(ByVal strBank As String, ByVal intLag As Integer)
        Dim arrOld() As Double = GetBank(strBank)
        Dim arrNew(arrOld.Length + intLag - 1) As Double
        If intLag <= 0 Or arrOld.Length = 0 Then Exit Sub
        Array.Copy(arrOld, 0, arrNew, intLag, arrOld.Length)
        colBanks(strBank) = arrNew
    End Sub

    Private Function Peak(ByVal arrQ() As Double, ByRef intTime As Integer) As Double
        Dim dblPeak As Double = 0
        intTime = 0
        If arrQ Is Nothing Then Return 0
        For j As Integer = 0 To arrQ.Length - 1
            If arrQ(j) > dblPeak Then
                dblPeak = arrQ(j)
                intTime = j * intStep
            End If
        Next
        Return dblPeak
    End Function

    'Acre-feet by trapezoids
    Private Function Volume(ByVal arrQ() As Double) As Double
        Dim dblVol As Double = 0
        For j As Integer = 1 To arrQ.Length - 1
            dblVol = dblVol + (arrQ(j - 1) + arrQ(j)) / 2 * intStep * 60
        Next
        Return dblVol / 43560
    End Function

    Private Function At(ByVal arrQ() As Double, ByVal intTime As Integer) As Double
        If intTime < 0 Or intTime \ intStep >= arrQ.Length Then Return 0
        Return arrQ(intTime \ intStep)
    End Function

    'Imported hydrograph points onto the fixed step
    Private Function Resample(ByVal pPts As List(Of Double())) As Double()
        Dim arrQ(CInt(pPts(pPts.Count - 1)(0)) \ intStep) As Double
        For j As Integer = 0 To arrQ.Length - 1
            arrQ(j) = Interp(pPts, j * intStep)
        Next
        Return arrQ
    End Function

    'Linear, flat below the first point, extended along the last segment above the last point
    Private Function Interp(ByVal pPts As List(Of Double()), ByVal dblX As Double) As Double
        If pPts.Count = 0 Then Return 0
        If pPts.Count = 1 Or dblX <= pPts(0)(0) Then Return pPts(0)(1)
        For i As Integer = 1 To pPts.Count - 1
            If dblX <= pPts(i)(0) Or i = pPts.Count - 1 Then
                If pPts(i)(0) = pPts(i - 1)(0) Then Return pPts(i)(1)
                Return pPts(i - 1)(1) + (pPts(i)(1) - pPts(i - 1)(1)) * (dblX - pPts(i - 1)(0)) / (pPts(i)(0) - pPts(i - 1)(0))
            End If
        Next
        Return 0
    End Function

    'Fixed-width pairs from intStart; 009 cards hold Y before X
    Private Sub AddPoints(ByVal colCurves As Dictionary(Of String, List(Of Double())), ByVal strKey As String, ByVal strLine As String, ByVal intStart As Integer, ByVal intW1 As Integer, ByVal intW2 As Integer, ByVal dblDiv As Double, ByVal blnYFirst As Boolean)
        If Not colCurves.ContainsKey(strKey) Then colCurves(strKey) = New List(Of Double())
        For intPos As Integer = intStart To strLine.Length - intW1 - intW2 Step intW1 + intW2
            Dim dbl1 As Double = Val(Col(strLine, intPos, intW1)), dbl2 As Double = Val(Col(strLine, intPos + intW1, intW2))
            If blnYFirst Then
                colCurves(strKey).Add(New Double() {dbl2 / dblDiv, dbl1 / dblDiv})
            Else
                colCurves(strKey).Add(New Double() {dbl1, dbl2 / dblDiv})
            End If
        Next
    End Sub

    'Ten 8-column fields from column 3 (cards 112-114)
    Private Sub AddFields(ByVal arrList As List(Of Double), ByVal strLine As String)
        For intPos As Integer = 3 To strLine.Length - 1 Step 8
            If Col(strLine, intPos, 8).Trim <> "" Then arrList.Add(Val(Col(strLine, intPos, 8)))
        Next
    End Sub

    Private Function Col(ByVal strLine As String, ByVal intStart As Integer, ByVal intLen As Integer) As String
        If strLine Is Nothing Or intStart < 0 Then Return ""
        Return Mid(strLine, intStart + 1, intLen)
    End Function

    Private Function PutAt(ByVal strLine As String, ByVal intCol As Integer, ByVal strText As String) As String
        strLine = strLine.PadRight(intCol + strText.Length)
        Return strLine.Substring(0, intCol) & strText & strLine.Substring(intCol + strText.Length)
    End Function

    Private Function Fmt(ByVal dblValue As Double, ByVal strFormat As String, ByVal intWidth As Integer) As String
        Return Format(dblValue, strFormat).PadLeft(intWidth)
    End Function
End Module
