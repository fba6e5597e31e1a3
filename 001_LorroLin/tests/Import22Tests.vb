''' <summary>
''' File > Import GalreRix 2.2 Model and Run > Run GalreRix 2.2 Model File, through the main window's
''' menus; the file dialog and FormErrors are answered from a timer. The ini and Rainzones.evp go
''' beside the test host, as in LorroLinTests.
''' </summary>
Public Class Import22Tests
    Implements IDisposable

    Private ReadOnly strApp As String = Application.StartupPath
    Private ReadOnly strHere As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    Private ReadOnly strWork As String = Path.Combine(Path.GetTempPath(), "lorrolin" & Guid.NewGuid.ToString("N"))
    Private ReadOnly arrShown As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(strWork)
        File.WriteAllText(strApp & "\GalreRix2.64.ini", "[GalreRix2]" & vbCrLf & "sVCRain=" & strHere & "/VCRAIN.DAT" & vbCrLf & "sWorkDir=" & strWork & vbCrLf & "sJZone=J" & vbCrLf & "sEditor=/bin/true" & vbCrLf)
        File.Copy(strHere & "/Rainzones.evp", strApp & "\Rainzones.evp", True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(strApp & "\GalreRix2.64.ini")
        File.Delete(strApp & "\Rainzones.evp")
        Directory.Delete(strWork, True)
    End Sub

    ''' <summary>Writes strDeck, chooses it in the menu's file dialog and keeps what FormErrors lists.</summary>
    Private Function Choose(f As FormMain, mnu As ToolStripMenuItem, strDeck As String) As FormMain
        Dim strFile As String = strWork & "/deck.dat"
        Dim tmr As New Timer With {.Interval = 30}
        File.WriteAllText(strFile, strDeck)
        AddHandler tmr.Tick, Sub()
                                 For Each d As Form In Application.OpenForms
                                     If d.Visible And TypeOf d Is FormErrors Then
                                         tmr.Stop()
                                         arrShown.AddRange(From p In CType(d, FormErrors).lstErrors.Items Select CStr(p.ToString))
                                         d.Close()
                                         Exit Sub
                                     ElseIf d.Visible And d.GetType.Assembly IsNot GetType(FormMain).Assembly Then
                                         For Each c As Control In d.Controls
                                             If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = strFile
                                         Next
                                         For Each c As Control In d.Controls
                                             If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = "Open" Then CType(c, Button).PerformClick()
                                         Next
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        mnu.PerformClick()
        tmr.Stop()
        Return f
    End Function

    ''' <summary>The cards the program writes for each operation, joined as in the deck.</summary>
    Private Shared Function Cards(pProj As CProject) As String
        Dim strOut As String = ""
        pProj.UpdateAssignedMassCurves()
        For i As Integer = 0 To pProj.arrData.Count - 1
            Dim pSub As COpsSubarea = pProj.arrData(i)
            strOut = strOut & pSub.CreateHeader(pProj.intJobNum) & vbCrLf & pSub.CreateCard(pProj.intJobNum, If(i = 0, "F", If(i = pProj.arrData.Count - 1, "L", "")), pProj.pRainCurves, False)
        Next
        Return strOut
    End Function

    <Fact>
    Public Sub ImportGivesBackTheOperationsOfADeckTheProgramWrote()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        Dim pRes As New COpsReservoir With {.intId = 105, .strHydroBank = "A", .blnReservoir = True, .dblSpillway = 104.5, .dblAdjust = 0.9, .intFatten = 2, .dblRunoff = 2, .intAcres = 120}
        Dim pHydro As New CHydrograph With {.intArea = 250}
        For Each arrP() As Double In {New Double() {100, 0, 0}, New Double() {105, 2.5, 50}, New Double() {110, 6.125, 300}}
            pRes.pRes.AddUpdateRes(arrP(0), arrP(1), arrP(2))
        Next
        pHydro.AddIntPoint(0, 0) : pHydro.AddIntPoint(300, 80) : pHydro.AddIntPoint(900, 0)
        pHydro.SetLocId(106, "A", 12)
        With pProj
            .intJobNum = 12 : .intStorm = 50 : .strRain1 = "K16" : .strRain2 = "J16"
            .arrData.Add(New COpsSubarea(50) With {.intId = 101, .strHydroBank = "A", .strSoil = "056", .intImp = 20, .intArea = 60, .intTC = 12, .strMass = "RAIN1",
                         .pRouting = New COpsRouting With {.intType = 6, .intLength = 1500, .dblSlope = 0.02, .dblSideProj = 2.5, .intWidth = 12, .dblBottomN = 0.02, .dblSideN = 0.03, .intMaxDepth = 13, .intMaxVel = 8}})
            .arrData.Add(New COpsSubarea(50) With {.intId = 102, .strHydroBank = "A", .intOps = 1})
            .arrData.Add(New COpsSubarea(50) With {.intId = 103, .strHydroBank = "A", .strJct = "B", .intOps = 2, .blnConfPrint = True})
            .arrData.Add(New COpsSubarea(50) With {.intId = 104, .strHydroBank = "A", .strJct = "C", .intOps = 3, .intSplitType = 2, .intSplit = 40, .blnClearLateral = True,
                         .pRouting2 = New COpsRouting With {.intType = 4, .intLength = 800, .dblSlope = 0.01, .dblDiameter = -1}})
            .arrData.Add(New COpsSubarea(50) With {.intId = 105, .strHydroBank = "A", .strSoil = "032", .intImp = 5, .intArea = 40, .intTC = 9, .strMass = "RAIN2", .pReservoir = pRes,
                         .pRouting2 = New COpsRouting With {.intType = 3, .intLength = 500, .dblSlope = 0.05, .blnForceStreet = True}})
            .arrData.Add(New COpsSubarea(50) With {.intId = 106, .strHydroBank = "A", .intOps = 4, .strHydro = "IN1", .strClear = "A"})
        End With
        Dim strDeck As String = Cards(pProj) & pHydro.CreatOutput(CHydrograph.OutputType.GalreRix2Card)
        Choose(f, f.mnuImport22, strDeck)
        Assert.NotSame(pProj, f.pProj)
        Assert.Equal(6, f.lstOps.Items.Count)
        Assert.Equal({0S, 1S, 2S, 3S, 0S, 4S}, From o As COpsSubarea In f.pProj.arrData Select o.intOps)
        Assert.Equal({"RAIN1", "K", "J"}, {CType(f.pProj.arrData(0), COpsSubarea).strMass, f.pProj.strRain1, f.pProj.strRain2})
        Assert.Equal({"106A", "250"}, {CType(f.pProj.arrData(5), COpsSubarea).strHydro, CType(f.pProj.arrData(5), COpsSubarea).intArea.ToString})
        Assert.Equal(Cards(pProj), Cards(f.pProj))
    End Sub

    <Fact>
    Public Sub HandWrittenDeckComesInWithItsZonesStormsAndReservoir()
        Dim f As New FormMain
        Choose(f, f.mnuImport22, "005    12  101A  Canyon" & vbCrLf & "006    12  101A 056020006012A97" & vbCrLf & "006    12  102A 041000004015T01100800002000" & vbCrLf &
               "111  104.50" & vbCrLf & "112  100.00  105.00" & vbCrLf & "113   0.000   2.500" & vbCrLf & "114    0.00   50.00" & vbCrLf & "006    12  103AB")
        Dim pSub As COpsSubarea = f.pProj.arrData(1)
        Assert.Equal({0S, 0S, 2S}, From o As COpsSubarea In f.pProj.arrData Select o.intOps)
        Assert.Equal({"J", "K", "RAIN2"}, {f.pProj.strRain1, f.pProj.strRain2, pSub.strMass})
        Assert.Equal({100, 50}, {f.pProj.intStorm, pSub.intFreq})
        Assert.Equal({12L, 800L}, {f.pProj.intJobNum, pSub.pRouting.intLength})
        Assert.Equal({0.0, 2.5}, From p As CCurvePoint In pSub.pReservoir.pRes.arrPoints Select p.dblV)
        Assert.Equal(104.5, pSub.pReservoir.dblSpillway)
        Assert.Contains(arrShown, Function(s) s.Contains("Err361") And s.Contains("102A"))
    End Sub

    <Fact>
    Public Sub BrokenLocationCardShowsItsErrorAndImportsNothing()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        Choose(f, f.mnuImport22, "005    12  101A  Canyon" & vbCrLf & "006    12  101A 056020006012A97" & vbCrLf & "006    12  1x2A 041")
        Assert.Same(pProj, f.pProj)
        Assert.Equal(0, f.lstOps.Items.Count)
        Assert.Contains(arrShown, Function(s) s.StartsWith("Fatal") And s.Contains("Err357"))
    End Sub
End Class
