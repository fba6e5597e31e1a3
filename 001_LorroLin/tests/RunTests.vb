''' <summary>
''' Run Model through the main window: the engine stand-in GalreRix.exe (built beside LorroLin) runs in a
''' work directory of the test's own, and the report goes to the project's folder.
''' </summary>
Public Class RunTests
    Implements IDisposable

    Private ReadOnly pBase As New LorroLinTests
    ''' <summary>
    ''' Field initializers run in declaration order, so pBase must be declared first for strWork to
    ''' read from it.
    ''' </summary>
    Private ReadOnly strWork As String = pBase.strWork

    Public Sub New()
        ' Every test starts with bDebug on; some rewrite the ini with it off.
        WriteIni(True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pBase.Dispose()
    End Sub

    Private Sub WriteIni(blnDebug As Boolean, Optional strMore As String = "")
        ' The editor copies the report it is handed into seen/.
        Directory.CreateDirectory(strWork & "/seen")
        ' VCRAIN.DAT goes beside the test host. Concatenating the Boolean writes "True" or
        ' "False"; strMore adds extra key lines such as iPageWidth=58.
        pBase.WriteIni(pBase.strHere & "/VCRAIN.DAT", "sEditor=cp -t " & strWork & "/seen" & vbCrLf & "bDebug=" & blnDebug & vbCrLf & strMore)
    End Sub

    ''' <summary>Closes the next FormErrors shown and hands back the errors it lists.</summary>
    Private Shared Function CloseErrors() As List(Of CError)
        ' The list is returned empty and filled by the tick once FormErrors shows, so callers read
        ' it only after the run command returns.
        Dim arrErr As New List(Of CError)
        Dim tmr As New Timer With {.Interval = 30}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is FormErrors AndAlso f.Visible Then
                                         tmr.Stop()
                                         ' Errors are copied before Close so they are still held
                                         ' after the form is gone.
                                         arrErr.AddRange(CType(f, FormErrors).lstErrors.Items.Cast(Of CError))
                                         f.Close()
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return arrErr
    End Function

    Private Shared Function NewSub(intId As Long, intOps As Short, strBank As String, Optional strJct As String = "") As COpsSubarea
        ' Gives every subarea the same soil, mass curve, area, TC and impervious values unless a
        ' caller overrides them.
        Return New COpsSubarea(100) With {.intId = intId, .intOps = intOps, .strHydroBank = strBank, .strJct = strJct, .strSoil = "056", .strMass = "RAIN1", .intArea = 60, .intTC = 12, .intImp = 20}
    End Function

    Private Function NewProject(ByVal arrOps As COpsSubarea()) As FormMain
        Dim f As New FormMain
        ' Imported hydrograph named INFLOW with a flow peak of 80, which the import operation
        ' should report as its subarea flow.
        File.WriteAllText(strWork & "/in.hyd", "PROGRAM GALRERIX2.5HYDRO" & vbCrLf & "IMPORTHYDRO GalreRix3 INFLOW" & vbCrLf & "TIME   1      0    600   1500" & vbCrLf & "FLOW   1   0.00  80.00   0.00" & vbCrLf)
        With f.pProj
            .strProjectName = "Canyon Creek"
            ' With the project path set to the work directory, deck, tapes and report all land
            ' where the tests read them.
            .strProjectPath = strWork
            .strOutput = "canyon.out"
            .strImpHydroFile = "in.hyd"
            .strRain1 = "J16"
            .arrData.AddRange(arrOps)
        End With
        ' Fills lstOps from arrData, since fields were set directly rather than through the UI.
        f.UpdateList()
        Return f
    End Function

    ''' <summary>Subareas on banks A and B, their confluence, a diversion to C, an import on C and a reservoir.</summary>
    Private Function FullModel() As COpsSubarea()
        Dim pRes As New COpsReservoir With {.intId = 6, .strHydroBank = "A", .blnReservoir = True, .dblSpillway = 104.5, .dblFreeboard = 110}
        ' Rating points are added in ascending elevation through AddUpdateRes.
        For Each arrP() As Double In {New Double() {100, 0, 0}, New Double() {105, 2.5, 50}, New Double() {110, 6.125, 300}}
            pRes.pRes.AddUpdateRes(arrP(0), arrP(1), arrP(2))
        Next
        ' Ids run 1 to 6 in list order; the copy constructor lets a NewSub base take extra
        ' settings. Index 2 is the confluence, 3 the diversion, 4 the import and 5 the reservoir
        ' subarea.
        Return {NewSub(1, 0, "A"),
                NewSub(2, 0, "B"),
                New COpsSubarea(NewSub(3, 2, "A", "B")) With {.blnConfPrint = True},
                New COpsSubarea(NewSub(4, 3, "A", "C")) With {.intSplitType = 2, .intSplit = 40, .pRouting2 = New COpsRouting With {.intType = 4, .intLength = 800, .dblSlope = 0.01}},
                New COpsSubarea(NewSub(5, 4, "C")) With {.strHydro = "INFLOW", .intArea = 120, .blnHydroPrint = True},
                New COpsSubarea(NewSub(6, 0, "A")) With {.pRouting = New COpsRouting With {.intLength = 1500, .dblSlope = 0.02}, .pReservoir = pRes}}
    End Function

    <Fact>
    Public Sub RunModelWritesDeckTapesAndReport()
        Dim f As FormMain = NewProject(FullModel())
        ' Armed before the run so the error list shown during it is captured and closed.
        Dim arrErr As List(Of CError) = CloseErrors()
        f.mnuRunModel.PerformClick()
        Dim strDeck As String = File.ReadAllText(strWork & "/GalreRix.dat")
        Dim strReport As String = File.ReadAllText(strWork & "/canyon.out")
        ' Each card is matched as a substring of the engine input deck GalreRix.dat.
        For Each strCard As String In {"006     1  001A 056020006012J16", "006     1  004C 010      099J16", "007     1    5C     120", "111  104.50", "0090561 14", "010J165037"}
            Assert.Contains(strCard, strDeck)
        Next
        Assert.True(File.Exists(strWork & "/TAPE04") And File.Exists(strWork & "/TAPE06"))
        ' The editor command may finish after the run returns, so the copy in seen/ is awaited for
        ' up to five seconds.
        Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(strWork & "/seen/canyon.out"), 5000))
        Assert.Equal(1005, arrErr.Single.intErrorNumber)
        ' The confluence at index 2 totals the two 60-acre subareas on banks A and B: 60 + 60 =
        ' 120.
        Assert.Equal(120, CType(f.pProj.arrData(2), COpsSubarea).pResults.intTotArea)
        ' The import operation's flow equals the 80 peak of in.hyd.
        Assert.Equal(80, CType(f.pProj.arrData(4), COpsSubarea).pResults.intSubQ)
        For Each strText As String In {"1A   056   A100   12   20     60", "RESERVOIR OUTFLOW:   PEAK (cfs):", "HYDROGRAPH PRINTOUT AT:    5C", "Combined Peak:      363.", "Err1005", "GalreRix Model Input", "006     1  006A 056020006012J16"}
            Assert.Contains(strText, strReport)
        Next
    End Sub

    <Fact>
    Public Sub ProjectInfoStormReachesTheOperationsAndTheirFlows()
        Dim f As FormMain = NewProject({NewSub(1, 0, "A")})
        Dim pSub As COpsSubarea = f.pProj.arrData(0)
        ' The first run gives the baseline flow at the default storm.
        f.mnuRunModel.PerformClick()
        Dim intQ100 As Long = pSub.pResults.intSubQ
        LorroLinTests.OnShown(Of FormProjectInfo)(Sub(p)
                                                      p.cmbStorm.SelectedIndex = 0
                                                      p.cmdOk.PerformClick()
                                                  End Sub)
        LorroLinTests.Run(f, f.mnuProjectInfo)
        f.mnuRunModel.PerformClick()
        ' After choosing the first storm and rerunning, flow must stay positive and be at most 70%
        ' of the first run; the report line changes from A100 to A10.
        Assert.InRange(pSub.pResults.intSubQ, 1, intQ100 * 0.7)
        Assert.Contains("1A   056   A10    12", File.ReadAllText(strWork & "/canyon.out"))
    End Sub

    <Fact>
    Public Sub FatalInputErrorStopsTheRun()
        ' The second subarea differs from the first only in id and strMass.
        Dim f As FormMain = NewProject({NewSub(1, 0, "A"), New COpsSubarea(NewSub(2, 0, "A")) With {.strMass = "RAIN2"}})
        Dim arrErr As List(Of CError) = CloseErrors()
        f.mnuRunModel.PerformClick()
        Assert.Equal(CError.ERROR_TYPE.FATAL, arrErr.Single.intState)
        Assert.Equal(1020, arrErr.Single.intErrorNumber)
        ' A single fatal input error must stop the run before TAPE05 or the report exists.
        Assert.False(File.Exists(strWork & "/TAPE05") Or File.Exists(strWork & "/canyon.out"))
    End Sub

    <Fact>
    Public Sub EngineErrorReachesErrorsAndReport()
        Dim arrOps() As COpsSubarea = FullModel()
        ' With bDebug off, the run removes its TAPE files and the deck, as the last two asserts
        ' check.
        WriteIni(False)
        ' Subarea 7 has a time of concentration of 0, so the engine stops there.
        Dim f As FormMain = NewProject({arrOps(0), arrOps(5), New COpsSubarea(NewSub(7, 0, "A")) With {.intTC = 0}})
        Dim arrErr As List(Of CError) = CloseErrors()
        f.mnuRunModel.PerformClick()
        ' Only the error owned by GALRERIX is checked; others may be listed too.
        Dim pErr As CError = arrErr.Single(Function(p) p.strOwner = "GALRERIX")
        Assert.Equal("7A", pErr.strName)
        Assert.Equal(7, pErr.intErrorNumber)
        Assert.Contains("Fatal      Err7     GALRERIX         7A  Processing discontinued because time of concentration", File.ReadAllText(strWork & "/canyon.out"))
        Assert.Empty(Directory.GetFiles(strWork, "TAPE0*"))
        Assert.False(File.Exists(strWork & "/GalreRix.dat"))
    End Sub

    <Fact>
    Public Sub NarrowPageCutsLongWordsAndReportGoesOnPastAnUnreachedReservoir()
        Dim arrOps() As COpsSubarea = FullModel()
        ' At a page width of 58, "concentration" cannot fit after 46 spaces, so 12 letters stay
        ' (46 + 12 = 58) and "n was" continues on the next line indented 45.
        Dim strCut As String = New String(" "c, 46) & "concentratio" & vbCrLf & New String(" "c, 45) & "n was"
        WriteIni(False, "iPageWidth=58" & vbCrLf)
        ' Subarea 7 stops the engine before the reservoir at arrOps(5) is reached, yet the report
        ' must still carry the input listing.
        Dim f As FormMain = NewProject({arrOps(0), New COpsSubarea(NewSub(7, 0, "A")) With {.intTC = 0}, arrOps(5)})
        ' Saves the error list to a file so the same line cut can be checked there and in the
        ' report.
        LorroLinTests.OnShown(Of FormErrors)(Sub(e)
                                                 e.SaveFileDlg.FileName = strWork & "/errors.txt"
                                                 LorroLinTests.Answer("Save")
                                                 e.cmdSave.PerformClick()
                                                 e.Close()
                                             End Sub)
        f.mnuRunModel.PerformClick()
        Assert.Contains(strCut, File.ReadAllText(strWork & "/errors.txt"))
        Assert.Contains(strCut, File.ReadAllText(strWork & "/canyon.out"))
        Assert.Contains("GalreRix Model Input", File.ReadAllText(strWork & "/canyon.out"))
    End Sub
    '''<summary>Red (curve) pixels of the graph panel above its zero line.</summary>
    Private Shared Function RedAbove(pPanel As Panel) As Integer
        Dim bmp As New Drawing.Bitmap(pPanel.Width, pPanel.Height)
        Dim intRed As Integer
        pPanel.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, bmp.Width, bmp.Height))
        For x As Integer = 0 To bmp.Width - 1
            ' Only rows 0 to 300 are scanned, so the panel must be at least 301 pixels high; only
            ' exact Color.Red pixels count.
            For y As Integer = 0 To 300
                If bmp.GetPixel(x, y).ToArgb = Drawing.Color.Red.ToArgb Then intRed += 1
            Next
        Next
        Return intRed
    End Function

    <Fact>
    Public Sub ViewHydrographsGraphsEverySeriesAndExportsThem()
        Dim arrOps() As COpsSubarea = FullModel()
        Dim arrSeen As New List(Of String)
        ' Printing the diversion's hydrograph adds its 4A and 4C series to the viewer.
        arrOps(3).blnHydroPrint = True
        Dim f As FormMain = NewProject(arrOps)
        CloseErrors()
        f.mnuRunModel.PerformClick()
        LorroLinTests.OnShown(Of FormViewHydros)(
            Sub(v)
                For i As Integer = 0 To v.lstHydros.Items.Count - 1
                    v.lstHydros.SelectedIndex = i
                    ' Reservoir results have several curves chosen in cmbHydro; other items are
                    ' drawn once.
                    Dim blnRes As Boolean = TypeOf v.lstHydros.SelectedItem Is CReservoirResultsCurve
                    For j As Integer = 0 To If(blnRes, v.cmbHydro.Items.Count - 1, 0)
                        If blnRes Then v.cmbHydro.SelectedIndex = j
                        ' The name is the list text before its tab, plus the curve name for a
                        ' reservoir, e.g. "6A" and "Elevation" give "6AElevation".
                        If RedAbove(v.PanelGraph) > 0 Then arrSeen.Add(v.lstHydros.Text.Split(vbTab)(0) & If(blnRes, v.cmbHydro.Text, ""))
                    Next
                Next
                ' Each row is {list index, export format index, file name}; all.csv also ticks
                ' chkAll so every reservoir curve is written.
                For Each arrX() As Object In {New Object() {2, 0, "5c.hyd"}, New Object() {2, 1, "5c.in"}, New Object() {4, 2, "res.csv"}, New Object() {4, 2, "all.csv"}}
                    v.lstHydros.SelectedIndex = arrX(0)
                    v.cmbHydro.SelectedIndex = v.cmbHydro.Items.Count - 1
                    LorroLinTests.OnShown(Of FormExport)(Sub(x)
                                                             x.cmbFormat.SelectedIndex = arrX(1)
                                                             x.chkAll.Checked = arrX(2) = "all.csv"
                                                             x.SaveFileDlg.FileName = strWork & "/" & arrX(2)
                                                             LorroLinTests.Answer("Save")
                                                             x.cmdExport.PerformClick()
                                                         End Sub)
                    v.cmdExport.PerformClick()
                Next
                v.Close()
            End Sub)
        f.mnuViewHydros.PerformClick()
        Assert.Equal({"4A", "4C", "5C", "6A", "6APre-Adj", "6AInflow", "6AOutflow", "6AElevation"}, arrSeen)
        Assert.StartsWith("PROGRAM GALRERIX2.5HYDRO" & vbCrLf & "IMPORTHYDRO GalreRix3 5C" & vbCrLf & "TIME   1      0      5", File.ReadAllText(strWork & "/5c.hyd"))
        Assert.StartsWith("007     1    5C     192", File.ReadAllText(strWork & "/5c.in"))
        Assert.Contains("Name,6A_ELEVATION" & vbCrLf & "Peak(cfs),108.", File.ReadAllText(strWork & "/res.csv"))
        ' Substring(8) drops "Name,6A_", leaving the four curve names in order.
        Assert.Equal({"Pre-Adj", "Inflow", "Outflow", "Elevation"}, From l In File.ReadAllLines(strWork & "/all.csv") Where l.StartsWith("Name,6A_") Select l.Substring(8))
    End Sub

    <Fact>
    Public Sub ResultLinesGoToTheOperationAndBankTheyName()
        Dim pProj As New CProject With {.intJobNum = 3}
        Dim pDiv As COpsSubarea = NewSub(4, 3, "A", "C")
        Dim pSub As COpsSubarea = FullModel()(5)
        Dim strHydro As String = "                             0        0.00    5        0.65   10        1.30   15        1.95   20        2.60"
        pProj.arrData.AddRange({pDiv, pSub})
        ' Lines for one id go to the operation with that id; for the diversion, bank A fills
        ' pResults and bank C fills pResults2, as the areas 48 and 72 show.
        pProj.AddResults(4, "SUB", "+                 4A      0          0        48        15    0       0   0.00000     0.00  0.00       40   010   0   J16  0.00  1205")
        pProj.AddResults(4, "SUB", "+                 4C      0          0        72        22    4     800   0.01000     1.97  0.00        0   010  99   P16  0.00  1205")
        pProj.AddResults(6, "RES", "+                 6A      0          0       108        13    0       0   0.00000     0.00  0.00        0   056  12   J16  0.20  1225")
        pProj.AddResults(9, "SUB", "+                 9A     60         18        60        18    0       0   0.00000     0.00  0.00        0   056  12   J16  0.20  1205")
        ' strHydro holds five time and flow pairs (0 to 20 minutes); the bank-C hydrograph goes to
        ' pResults2 and leaves pResults.pHydro empty.
        pProj.AddHydrograph(4, "HYDRO", strHydro, "C")
        pProj.AddHydrograph(6, "HYDRO", strHydro, "A")
        Assert.Equal(48, pDiv.pResults.intTotArea)
        Assert.Equal(72, pDiv.pResults2.intTotArea)
        Assert.Null(pDiv.pResults.pHydro)
        Assert.Equal("4C", pDiv.pResults2.pHydro.strName)
        Assert.Equal(5, pDiv.pResults2.pHydro.arrPoints.Count)
        ' 1225 is the last field of the RES line.
        Assert.Equal(1225, pSub.pReservoir.pResults.intTotQTime)
        ' The fifth point carries the last flow, 2.60, in dblU.
        Assert.Equal(2.6, CType(pSub.pReservoir.pResults.pRes.arrPoints(4), CIntPoint).dblU)
        ' The single HYDRO line for 6A fills both the reservoir curve and the subarea's own
        ' hydrograph.
        Assert.Equal(5, pSub.pResults.pHydro.arrPoints.Count)
        ' A routing-only decode of a fresh record still reads the subarea fields.
        Dim pFirst As New CResults
        ' True asks for a routing-only decode, yet intTc still comes out as 12, the value after
        ' soil 056.
        pFirst.Decode("+                 9A     60         18        60        18    0       0   0.00000     0.00  0.00        0   056  12   J16  0.20  1205", True)
        Assert.Equal(12, pFirst.intTc)
        ' An engine stop is the worst error the run can have.
        pProj.pErrors.Clear()
        pProj.pErrors.AddGalreRixError("PROCESSING DISCONTINUED AT NODE 7A        ERROR:    7")
        Assert.Equal(CError.ERROR_TYPE.FATAL, pProj.pErrors.GetMaxError)
    End Sub
End Class
