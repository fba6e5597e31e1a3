''' <summary>
''' Parses fixed-column lines of a text results report into public fields, and collects hydrograph
''' time/flow points into a CHydrograph. Decode handles two kinds of line. Lines starting with "+"
''' carry identification, areas, flows and routing/channel values. Lines starting with "*" carry
''' either two per-bank time/peak/flow sets or a routing total line. The shared flag blnHasResults
''' is set by the first "+" line, so in routing-only mode later "+" lines refresh only the routing
''' values. AddHydrograph reads five time/flow pairs from each HYDRO line into pHydro, which it
''' creates on first use.
''' </summary>
Public Class CBaseResultsEx
    Public intId As Long
    Public strBank As String
    ''' <summary>
    ''' Stays False until Decode has read a "+" line; together with blnRoutingOnly it keeps the
    ''' soil, Tc, storm and split values from the first "+" line.
    ''' </summary>
    Public blnHasResults As Boolean = False

    Public Sub New()

    End Sub
End Class

Public Class CResults
    Inherits CBaseResultsEx

    Public intSubArea As Long
    Public intSubQ As Long
    Public intTotArea As Long
    Public intTotQ As Long
    Public intTotQTime As Integer
    Public intSoil As Integer
    Public intTc As Integer
    Public intPctImp As Integer
    Public strStorm As String
    Public intRout As Integer
    Public intLength As Long
    Public dblSlope As Double
    Public dblSize As Double
    Public dblZ As Double
    Public intSplit As Integer
    Public strBank1 As String
    Public intTime1 As Integer
    Public dblPeak1 As Double
    Public dblQ1a As Double
    Public dblQ1b As Double
    Public strBank2 As String
    Public intTime2 As Integer
    Public dblPeak2 As Double
    Public dblQ2a As Double
    Public dblQ2b As Double
    Public dblPeak3 As Double
    Public dblQ3a As Double
    Public dblQ3b As Double

    ''' <summary>
    ''' Created on the first AddHydrograph call and then reused, so the points from every HYDRO line
    ''' pile up in one hydrograph.
    ''' </summary>
    Public pHydro As CHydrograph


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Offsets are zero-based Substring positions; each trimmed field goes through CLng, CInt or
    ''' CDbl, which throw on blank or non-numeric text. Lines starting with neither "+" nor "*" are
    ''' ignored.
    ''' </summary>
    Public Sub Decode(strLine As String, Optional blnRoutingOnly As Boolean = False)
        ' A line must be at least 127 characters long, which the read of Substring(123, 4) needs;
        ' shorter lines are dropped without an error.
        If strLine.Length <= 126 Then Exit Sub
        Dim strValue As String

        If strLine.Substring(0, 1) = "+" Then
            'Line 1 Values
            If Not blnRoutingOnly Then
                strValue = strLine.Substring(15, 4).Trim
                intId = CLng(strValue)
                strBank = strLine.Substring(19, 2).Trim

                strValue = strLine.Substring(22, 5).Trim
                intSubArea = CLng(strValue)

                strValue = strLine.Substring(29, 9).Trim
                intSubQ = CLng(strValue)

                strValue = strLine.Substring(40, 8).Trim
                intTotArea = CLng(strValue)

                strValue = strLine.Substring(50, 8).Trim
                intTotQ = CLng(strValue)
            End If
            strValue = strLine.Substring(62, 1).Trim
            intRout = CInt(strValue)

            strValue = strLine.Substring(64, 7).Trim
            intLength = CLng(strValue)

            strValue = strLine.Substring(73, 8).Trim
            dblSlope = CDbl(strValue)

            strValue = strLine.Substring(82, 8).Trim
            dblSize = CDbl(strValue)

            strValue = strLine.Substring(91, 5).Trim
            dblZ = CDbl(strValue)

            ' With blnRoutingOnly, this block runs only on the record's first "+" line.
            If Not blnHasResults Or Not blnRoutingOnly Then
                strValue = strLine.Substring(97, 8).Trim
                intSplit = CLng(strValue)

                strValue = strLine.Substring(108, 3).Trim
                intSoil = CInt(strValue)

                strValue = strLine.Substring(113, 2).Trim
                intTc = CInt(strValue)

                strStorm = strLine.Substring(118, 3).Trim
                strValue = strLine.Substring(123, 4).Trim
                ' The text field is implicitly converted to Double and scaled to a whole percent;
                ' for example "0.35" gives 0.35 * 100 = 35.
                intPctImp = CInt(strValue * 100)

                ' This field ends at offset 132, so it is read only from lines of at least 133
                ' characters; otherwise intTotQTime keeps its value, possibly one set earlier by a
                ' routing total line.
                If strLine.Length > 132 Then
                    strValue = strLine.Substring(129, 4)
                    intTotQTime = CLng(strValue)
                End If
            End If
            ' This is set even in routing-only mode, so only the first "+" line fills the soil,
            ' Tc, storm and split block.
            blnHasResults = True
        ElseIf strLine.Substring(0, 1) = "*" Then         'Time and Q
            'two lines are possible here: Time/Q, and the routing total line
            strValue = strLine.Substring(19, 1).Trim
            ' A non-blank bank character at offset 19 marks the two-bank Time/Q line. A blank
            ' marks the routing total line, whose time goes into intTotQTime and whose peak and
            ' flows fill the third set.
            If strValue.Length > 0 Then
                strBank1 = strValue

                strValue = strLine.Substring(25, 4).Trim
                intTime1 = CInt(strValue)

                strValue = strLine.Substring(33, 10).Trim
                dblPeak1 = CDbl(strValue)

                strValue = strLine.Substring(48, 10).Trim
                dblQ1a = CDbl(strValue)

                strValue = strLine.Substring(62, 10).Trim
                dblQ1b = CDbl(strValue)

                strValue = strLine.Substring(85, 1).Trim
                strBank2 = strValue

                strValue = strLine.Substring(91, 4).Trim
                intTime2 = CInt(strValue)

                strValue = strLine.Substring(99, 10).Trim
                dblPeak2 = CDbl(strValue)

                strValue = strLine.Substring(114, 10).Trim
                dblQ2a = CDbl(strValue)

                strValue = strLine.Substring(128, 10).Trim
                dblQ2b = CDbl(strValue)
            Else
                strValue = strLine.Substring(54, 4).Trim
                intTotQTime = CInt(strValue)

                strValue = strLine.Substring(63, 10).Trim
                dblPeak3 = CDbl(strValue)

                strValue = strLine.Substring(77, 10).Trim
                dblQ3a = CDbl(strValue)

                strValue = strLine.Substring(91, 10).Trim
                dblQ3b = CDbl(strValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any other strType only makes sure pHydro exists. For each pair, GetIndex looks up the time:
    ''' a negative index means the time is new and InsertIn adds it with its flow, while an existing
    ''' time gets its flow through AddData("FLOW", index, flow).
    ''' </summary>
    Public Sub AddHydrograph(strType As String, strLine As String)
        If pHydro Is Nothing Then
            pHydro = New CHydrograph
        End If

        If strType = "HYDRO" Then
            'three potential flow/time data per line
            'position 27-30, 34-42
            Dim intTime As Integer = strLine.Substring(26, 4).Trim
            Dim dblFlow As Double = strLine.Substring(33, 9).Trim
            Dim l As Integer = pHydro.GetIndex(intTime)
            If l < 0 Then
                pHydro.InsertIn(CLng(intTime), dblFlow)
                l = pHydro.GetIndex(intTime)
            Else
                pHydro.AddData("FLOW", l, dblFlow)
            End If

            'position 44-47, 51-59
            intTime = strLine.Substring(43, 4).Trim
            dblFlow = strLine.Substring(50, 9).Trim
            l = pHydro.GetIndex(intTime)
            If l < 0 Then
                pHydro.InsertIn(CLng(intTime), dblFlow)
                l = pHydro.GetIndex(intTime)
            Else
                pHydro.AddData("FLOW", l, dblFlow)
            End If

            'position 61-64, 68-76
            intTime = strLine.Substring(60, 4).Trim
            dblFlow = strLine.Substring(67, 9).Trim
            l = pHydro.GetIndex(intTime)
            If l < 0 Then
                pHydro.InsertIn(CLng(intTime), dblFlow)
                l = pHydro.GetIndex(intTime)
            Else
                pHydro.AddData("FLOW", l, dblFlow)
            End If

            'position 78-81, 85-93
            intTime = strLine.Substring(77, 4).Trim
            dblFlow = strLine.Substring(84, 9).Trim
            l = pHydro.GetIndex(intTime)
            If l < 0 Then
                pHydro.InsertIn(CLng(intTime), dblFlow)
                l = pHydro.GetIndex(intTime)
            Else
                pHydro.AddData("FLOW", l, dblFlow)
            End If

            'position 95-98, 102-110
            intTime = strLine.Substring(94, 4).Trim
            dblFlow = strLine.Substring(101, 9).Trim
            l = pHydro.GetIndex(intTime)
            If l < 0 Then
                pHydro.InsertIn(CLng(intTime), dblFlow)
                l = pHydro.GetIndex(intTime)
            Else
                pHydro.AddData("FLOW", l, dblFlow)
            End If
        End If
    End Sub

End Class
