''' <summary>
''' Collects one element's results from a fixed-column text report. Decode is fed the report lines
''' one at a time and fills the summary fields from the header line (first character "+") and from
''' the "#" and "-" result lines that follow it. AddHydrograph fills pRes with per-time hydrograph
''' values. Every value is read from fixed character positions, so a change in the report layout
''' means changing these offsets. Zero in a peak or volume field stands for "not yet read", and
''' several branches write only while the field is still zero, so the order in which lines arrive
''' decides which value is kept.
''' </summary>
Public Class CResResults
    Inherits CBaseResultsEx

    Public intTotArea As Long
    Public intTotQ As Long
    ''' <summary>
    ''' Set only when the header line is longer than 132 characters; otherwise it keeps its previous
    ''' value, which is zero on a new instance.
    ''' </summary>
    Public intTotQTime As Integer
    Public intRout As Integer
    Public intLength As Long
    Public dblSlope As Double
    Public dblSize As Double
    Public dblZ As Double
    Public intSplit As Integer
    ''' <summary>
    ''' Zero means no incoming peak has been read yet; the "-" INCOMING HY branch reads only while
    ''' this is still zero.
    ''' </summary>
    Public dblInPeak As Double
    Public dblInVol As Double
    Public dblAdjPeak As Double
    Public dblAdjVol As Double
    Public dblFatPeak As Double
    Public dblFatVol As Double
    Public dblInResPeak As Double
    Public dblInResVol As Double
    Public intInResTime As Integer
    Public dblOutResPeak As Double
    Public dblOutResVol As Double
    Public intOutResTime As Integer
    Public dblMaxElev As Double
    Public intMaxElevTime As Integer
    Public intSpillFrom As Integer
    Public intSpillTo As Integer
    Public intSpillTime As Integer
    ''' <summary>
    ''' Per-time curve, created on the first AddHydrograph call; it stays Nothing if AddHydrograph
    ''' is never called.
    ''' </summary>
    Public pRes As CReservoirResultsCurve

    ''' <summary>
    ''' Dispatches on the first character of the line, then on a keyword at column 10. Header fields
    ''' are converted without checks, so a non-numeric header field throws. Result fields are stored
    ''' only when IsNumeric accepts them, so blank or non-numeric fields keep the earlier value.
    ''' </summary>
    Public Sub Decode(ByVal strLine As String)
        Dim strData As String
        ' The furthest read in any branch ends at index 111 (103 + 9 - 1), so dropping lines of
        ' 126 characters or fewer keeps every Substring call within the line.
        If strLine.Length <= 126 Then Exit Sub
        Select Case strLine.Substring(0, 1)
            Case "+"
                blnHasResults = True 'lines following this that start with "#" have results in them
                strData = strLine.Substring(15, 4).Trim
                intId = CLng(strData)
                strBank = strLine.Substring(19, 2).Trim
                strData = strLine.Substring(40, 8).Trim
                intTotArea = CLng(strData)
                strData = strLine.Substring(50, 8).Trim
                intTotQ = CLng(strData)
                strData = strLine.Substring(62, 1).Trim
                intRout = CInt(strData)
                strData = strLine.Substring(64, 7).Trim
                intLength = CLng(strData)
                strData = strLine.Substring(73, 8).Trim
                dblSlope = CDbl(strData)
                strData = strLine.Substring(82, 8).Trim
                dblSize = CDbl(strData)
                strData = strLine.Substring(91, 5).Trim
                dblZ = CDbl(strData)
                strData = strLine.Substring(97, 8).Trim
                intSplit = CLng(strData)
                strData = strLine.Substring(108, 3).Trim
                ' Substring(129, 4) needs indices 129 to 132, so 133 characters is the shortest
                ' line that holds this time; a 130-character line leaves intTotQTime unchanged.
                If strLine.Length > 132 Then
                    strData = strLine.Substring(129, 4)
                    intTotQTime = CLng(strData)
                End If
            Case "#"
                ' The eight-character keyword sits at columns 10 to 17. Peak and volume always
                ' come from columns 41 and 103, nine characters each.
                Select Case strLine.Substring(10, 8)
                    Case "INCOMING"
                        strData = strLine.Substring(41, 9).Trim
                        If IsNumeric(strData) Then dblInPeak = CDbl(strData)
                        strData = strLine.Substring(103, 9).Trim
                        If IsNumeric(strData) Then dblInVol = CDbl(strData)
                    Case "ADJUSTED"
                        strData = strLine.Substring(41, 9).Trim
                        If IsNumeric(strData) Then dblAdjPeak = CDbl(strData)
                        strData = strLine.Substring(103, 9).Trim
                        If IsNumeric(strData) Then dblAdjVol = CDbl(strData)
                    Case "ADJ/FATT"
                        strData = strLine.Substring(41, 9).Trim
                        If IsNumeric(strData) Then dblFatPeak = CDbl(strData)
                        strData = strLine.Substring(103, 9).Trim
                        If IsNumeric(strData) Then dblFatVol = CDbl(strData)
                End Select
            Case "-"
                Select Case strLine.Substring(10, 11)
                    Case "INCOMING HY"
                        ' A value already taken from a "#" INCOMING line wins. When dblInPeak is
                        ' non-zero, the whole line, volume included, is skipped. A true peak of
                        ' zero cannot be told apart from "not read" here.
                        If dblInPeak <> 0.0 Then Exit Sub
                        strData = strLine.Substring(41, 9)
                        If IsNumeric(strData) Then dblInPeak = CDbl(strData)
                        strData = strLine.Substring(103, 9).Trim
                        If IsNumeric(strData) Then dblInVol = CDbl(strData)
                    Case "RESERVOIR I"
                        strData = strLine.Substring(35, 9).Trim
                        If IsNumeric(strData) Then
                            dblInResPeak = CDbl(strData)
                            ' Fallback: the reservoir inflow peak stands in for the adjusted peak
                            ' only while no ADJUSTED value is held. An ADJUSTED "#" line read
                            ' later still overwrites it.
                            If dblAdjPeak = 0.0 Then dblAdjPeak = dblInResPeak
                        End If
                        strData = strLine.Substring(63, 4).Trim
                        If IsNumeric(strData) Then intInResTime = CInt(strData)
                        strData = strLine.Substring(103, 9).Trim
                        If IsNumeric(strData) Then
                            dblInResVol = CDbl(strData)
                            ' Same fallback for the volume: dblAdjVol takes the reservoir inflow
                            ' volume only while it is zero.
                            If dblAdjVol = 0.0 Then dblAdjVol = dblInResVol
                        End If
                    Case "MAXIMUM ELE"
                        ' Reservoir lines place the peak or elevation at column 35 and the time at
                        ' column 63, unlike the column 41 used by the "#" lines.
                        strData = strLine.Substring(35, 9).Trim
                        If IsNumeric(strData) Then dblMaxElev = CDbl(strData)
                        strData = strLine.Substring(63, 4).Trim
                        If IsNumeric(strData) Then intMaxElevTime = CInt(strData)
                    Case "SPILLED FRO"
                        strData = strLine.Substring(23, 4).Trim
                        If IsNumeric(strData) Then intSpillFrom = CInt(strData)
                        strData = strLine.Substring(31, 4).Trim
                        If IsNumeric(strData) Then intSpillTo = CInt(strData)
                        strData = strLine.Substring(40, 4).Trim
                        If IsNumeric(strData) Then intSpillTime = CInt(strData)
                    Case "RESERVOIR O"
                        strData = strLine.Substring(35, 9).Trim
                        If IsNumeric(strData) Then dblOutResPeak = CDbl(strData)
                        strData = strLine.Substring(63, 4).Trim
                        If IsNumeric(strData) Then intOutResTime = CInt(strData)
                        strData = strLine.Substring(103, 9).Trim
                        If IsNumeric(strData) Then dblOutResVol = CDbl(strData)
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Stores one report line of hydrograph values into pRes under the series chosen by strType.
    ''' Each line carries several time/value groups. Each group's time is looked up in pRes, and a
    ''' zeroed entry is inserted first when the time is new, so equal times from different line
    ''' types share one index. CInt and CDbl throw on blank or non-numeric text, so every group on
    ''' the line must be filled. An unknown strType only creates pRes.
    ''' </summary>
    Public Sub AddHydrograph(strType As String, strLine As String)
        Dim intTime As Integer
        Dim dblIn As Double, dblOut As Double, dblAdj As Double, dblElev As Double, dblFat As Double
        Dim i As Integer
        If pRes Is Nothing Then pRes = New CReservoirResultsCurve
        Select Case strType
            Case "RESERVOIR"
                pRes.TurnBit("RESERVOIR")
                ' A RESERVOIR line holds two groups, each a time plus four values. The second
                ' group starts 48 characters after the first (11 to 59, 47 to 95), so the line
                ' must be at least 103 characters long.
                intTime = CInt(strLine.Substring(11, 4).Trim)
                dblAdj = CDbl(strLine.Substring(17, 8).Trim)
                dblIn = CDbl(strLine.Substring(27, 8).Trim)
                dblOut = CDbl(strLine.Substring(37, 8).Trim)
                dblElev = CDbl(strLine.Substring(47, 8).Trim)
                i = pRes.GetIndex(intTime)
                ' A negative index means the time is not yet in the curve. InsertIn adds it with
                ' zeros, and the index is then looked up again, because the value from InsertIn is
                ' not used here.
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                pRes.AddData("PRE-ADJ", i, dblAdj)
                pRes.AddData("INFLOW", i, dblIn)
                pRes.AddData("OUTFLOW", i, dblOut)
                pRes.AddData("ELEVATION", i, dblElev)
                ' Second group of the RESERVOIR line, written to the same four series as the
                ' first.
                intTime = CInt(strLine.Substring(59, 4).Trim)
                dblAdj = CDbl(strLine.Substring(65, 8).Trim)
                dblIn = CDbl(strLine.Substring(75, 8).Trim)
                dblOut = CDbl(strLine.Substring(85, 8).Trim)
                dblElev = CDbl(strLine.Substring(95, 8).Trim)
                i = pRes.GetIndex(intTime)
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                pRes.AddData("PRE-ADJ", i, dblAdj)
                pRes.AddData("INFLOW", i, dblIn)
                pRes.AddData("OUTFLOW", i, dblOut)
                pRes.AddData("ELEVATION", i, dblElev)
            Case "ADJUST", "FATTENED", "HYDRO"
                pRes.TurnBit(strType)
                ' These lines hold five time/value pairs, 17 characters apart. Times are at 26,
                ' 43, 60, 77 and 94; values are at 33, 50, 67, 84 and 101. The line must therefore
                ' reach index 109, a length of 110.
                intTime = CInt(strLine.Substring(26, 4).Trim)
                dblFat = CDbl(strLine.Substring(33, 9).Trim)
                i = pRes.GetIndex(intTime)
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                ' ADJUST always writes PRE-FAT. FATTENED and HYDRO write INFLOW and PRE-ADJ only
                ' while pRes.blnReservoir is False, so once that flag is set, those series as
                ' filled by RESERVOIR lines are left as they are.
                If strType = "ADJUST" Then
                    pRes.AddData("PRE-FAT", i, dblFat)
                ElseIf strType = "FATTENED" Then
                    If pRes.blnReservoir = False Then pRes.AddData("INFLOW", i, dblFat)
                ElseIf strType = "HYDRO" Then
                    If pRes.blnReservoir = False Then pRes.AddData("PRE-ADJ", i, dblFat)
                End If
                ' Second pair; the lookup and series choice repeat for each of the five pairs.
                intTime = CInt(strLine.Substring(43, 4).Trim)
                dblFat = CDbl(strLine.Substring(50, 9).Trim)
                i = pRes.GetIndex(intTime)
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                If strType = "ADJUST" Then
                    pRes.AddData("PRE-FAT", i, dblFat)
                ElseIf strType = "FATTENED" Then
                    If pRes.blnReservoir = False Then pRes.AddData("INFLOW", i, dblFat)
                ElseIf strType = "HYDRO" Then
                    If pRes.blnReservoir = False Then pRes.AddData("PRE-ADJ", i, dblFat)
                End If
                intTime = CInt(strLine.Substring(60, 4).Trim)
                dblFat = CDbl(strLine.Substring(67, 9).Trim)
                i = pRes.GetIndex(intTime)
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                If strType = "ADJUST" Then
                    pRes.AddData("PRE-FAT", i, dblFat)
                ElseIf strType = "FATTENED" Then
                    If pRes.blnReservoir = False Then pRes.AddData("INFLOW", i, dblFat)
                ElseIf strType = "HYDRO" Then
                    If pRes.blnReservoir = False Then pRes.AddData("PRE-ADJ", i, dblFat)
                End If
                intTime = CInt(strLine.Substring(77, 4).Trim)
                dblFat = CDbl(strLine.Substring(84, 9).Trim)
                i = pRes.GetIndex(intTime)
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                If strType = "ADJUST" Then
                    pRes.AddData("PRE-FAT", i, dblFat)
                ElseIf strType = "FATTENED" Then
                    If pRes.blnReservoir = False Then pRes.AddData("INFLOW", i, dblFat)
                ElseIf strType = "HYDRO" Then
                    If pRes.blnReservoir = False Then pRes.AddData("PRE-ADJ", i, dblFat)
                End If
                ' Fifth and last pair; every branch leaves the method after storing it.
                intTime = CInt(strLine.Substring(94, 4).Trim)
                dblFat = CDbl(strLine.Substring(101, 9).Trim)
                i = pRes.GetIndex(intTime)
                If i < 0 Then
                    pRes.InsertIn(intTime, 0.0, 0.0)
                    i = pRes.GetIndex(intTime)
                End If
                If strType = "ADJUST" Then
                    pRes.AddData("PRE-FAT", i, dblFat)
                    Exit Sub
                ElseIf strType = "FATTENED" Then
                    If pRes.blnReservoir = False Then pRes.AddData("INFLOW", i, dblFat)
                    Exit Sub
                ElseIf strType = "HYDRO" Then
                    If pRes.blnReservoir = False Then pRes.AddData("PRE-ADJ", i, dblFat)
                    Exit Sub
                End If
        End Select
    End Sub
End Class
