''' <summary>
''' File > Import GalreRix 2.2 Model and Run > Run GalreRix 2.2 Model File, through the main window's
''' menus; the file dialog and FormErrors are answered from a timer. The ini and Rainzones.evp go
''' beside the test host by LorroLinTests.
''' </summary>
Public Class Import22Tests
    Implements IDisposable

    ''' <summary>
    ''' Declared before strWork on purpose: field initializers run in declaration order, and strWork
    ''' reads pBase.strWork, so the base must already exist. Its constructor has made the work
    ''' directory, written the ini and copied Rainzones.evp beside the test host.
    ''' </summary>
    Private ReadOnly pBase As New LorroLinTests
    Private ReadOnly strWork As String = pBase.strWork
    ''' <summary>
    ''' Holds the text of every item listed by each FormErrors that Choose closes. It accumulates
    ''' across all Choose calls in one test instance, and the tests search it with Assert.Contains.
    ''' </summary>
    Private ReadOnly arrShown As New List(Of String)

    Public Sub New()
        ' Rewrites the ini that pBase's constructor has just written, adding sEditor=/bin/true
        ' after the standard keys. The trailing vbCrLf is needed because WriteIni appends strMore
        ' exactly as given.
        pBase.WriteIni(pBase.strHere & "/VCRAIN.DAT", "sEditor=/bin/true" & vbCrLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' pBase deletes the ini, Rainzones.evp and the whole work directory, which also removes
        ' the deck.dat and GalreRix.dat files written here.
        pBase.Dispose()
    End Sub

    ''' <summary>Writes strDeck, chooses it in the menu's file dialog and keeps what FormErrors lists.</summary>
    Private Function Choose(f As FormMain, mnu As ToolStripMenuItem, strDeck As String) As FormMain
        ' Every call overwrites the same deck.dat, so one test can import several decks in turn.
        Dim strFile As String = strWork & "/deck.dat"
        ' The timer only ticks while a message loop runs. Here that loop is the modal file dialog,
        ' and later FormErrors, both opened inside mnu.PerformClick.
        Dim tmr As New Timer With {.Interval = 30}
        File.WriteAllText(strFile, strDeck)
        AddHandler tmr.Tick, Sub()
                                 For Each d As Form In Application.OpenForms
                                     ' FormErrors is checked before any other form, so once the
                                     ' import reports, its list is saved and the form is closed,
                                     ' letting the menu click return.
                                     If d.Visible And TypeOf d Is FormErrors Then
                                         tmr.Stop()
                                         arrShown.AddRange(From p In CType(d, FormErrors).lstErrors.Items Select CStr(p.ToString))
                                         d.Close()
                                         Exit Sub
                                     ElseIf d.Visible And d.GetType.Assembly IsNot GetType(FormMain).Assembly Then
                                         For Each c As Control In d.Controls
                                             ' Only an editable combo box takes typed text, and
                                             ' the deck path is typed into it before Open is
                                             ' pressed; "&Open" matches because the mnemonic
                                             ' ampersand is removed.
                                             If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = strFile
                                         Next
                                         For Each c As Control In d.Controls
                                             If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = "Open" Then CType(c, Button).PerformClick()
                                         Next
                                         ' Leaving the sub without stopping the timer lets a later
                                         ' tick catch the FormErrors that the import may show
                                         ' after the file dialog closes.
                                         Exit Sub
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        ' Blocks until every dialog the menu opens has closed.
        mnu.PerformClick()
        ' Stopping the timer here keeps it from acting on forms that a later step shows, for
        ' example when this import opened no FormErrors.
        tmr.Stop()
        Return f
    End Function

    ''' <summary>The operation cards (005, 006, 110-116) of the GalreRix.dat Run Model writes for pProj.</summary>
    Private Function Cards(pProj As CProject) As IEnumerable(Of String)
        ' Writes the model file for pProj, then reads it back, so the result reflects what the
        ' program itself produces.
        pProj.WriteModelFile(strWork & "/GalreRix.dat")
        ' The "11" prefix keeps every card from 110 to 119. For example, "111  104.50" is kept
        ' while a 007 card is dropped. The order of the file is preserved, which Assert.Equal
        ' relies on.
        Return From l In File.ReadAllLines(strWork & "/GalreRix.dat") Where l.StartsWith("005") Or l.StartsWith("006") Or l.StartsWith("11")
    End Function

    <Fact>
    Public Sub ImportGivesBackTheOperationsOfADeckTheProgramWrote()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        Dim pRes As New COpsReservoir With {.intId = 105, .strHydroBank = "A", .blnReservoir = True, .dblSpillway = 104.5, .dblAdjust = 0.9, .intFatten = 2, .dblRunoff = 2, .intAcres = 120}
        For Each arrP() As Double In {New Double() {100, 0, 0}, New Double() {105, 2.5, 50}, New Double() {110, 6.125, 300}}
            ' Adds three points to the reservoir curve of operation 105.
            pRes.pRes.AddUpdateRes(arrP(0), arrP(1), arrP(2))
        Next
        ' A hydrograph file holding IN1, which operation 106 imports.
        File.WriteAllText(strWork & "/in.hyd", "PROGRAM GALRERIX2.5HYDRO" & vbCrLf & "IMPORTHYDRO GalreRix3 IN1" & vbCrLf & "TIME   1      0    300    900" & vbCrLf & "FLOW   1   0.00  80.00   0.00" & vbCrLf)
        With pProj
            .intJobNum = 12 : .intStorm = 50 : .strRain1 = "J16" : .strRain2 = "K16" : .strProjectPath = strWork : .strImpHydroFile = "in.hyd"
            .arrData.Add(New COpsSubarea(50) With {.intId = 101, .strHydroBank = "A", .strSoil = "056", .intImp = 20, .intArea = 60, .intTC = 12, .strMass = "RAIN2",
                         .pRouting = New COpsRouting With {.intType = 6, .intLength = 1500, .dblSlope = 0.02, .dblSideProj = 2.5, .intWidth = 12, .dblBottomN = 0.02, .dblSideN = 0.03, .intMaxDepth = 13, .intMaxVel = 8}})
            .arrData.Add(New COpsSubarea(50) With {.intId = 102, .strHydroBank = "A", .intOps = 1})
            .arrData.Add(New COpsSubarea(50) With {.intId = 103, .strHydroBank = "A", .strJct = "B", .intOps = 2, .blnConfPrint = True})
            .arrData.Add(New COpsSubarea(50) With {.intId = 104, .strHydroBank = "A", .strJct = "C", .intOps = 3, .intSplitType = 2, .intSplit = 40, .blnClearLateral = True,
                         .pRouting2 = New COpsRouting With {.intType = 4, .intLength = 800, .dblSlope = 0.01, .dblDiameter = -1}})
            .arrData.Add(New COpsSubarea(50) With {.intId = 105, .strHydroBank = "A", .strSoil = "032", .intImp = 5, .intArea = 40, .intTC = 9, .strMass = "RAIN1", .pReservoir = pRes,
                         .pRouting2 = New COpsRouting With {.intType = 3, .intLength = 500, .dblSlope = 0.05, .blnForceStreet = True}})
            .arrData.Add(New COpsSubarea(50) With {.intId = 106, .strHydroBank = "A", .intOps = 4, .strHydro = "IN1", .intArea = 250, .strClear = "A"})
        End With
        ' Captured before the import, so the later comparison is against the cards written from
        ' the hand-built project.
        Dim arrCards() As String = Cards(pProj).ToArray
        Choose(f, f.mnuImport22, File.ReadAllText(strWork & "/GalreRix.dat"))
        ' A successful import replaces the project object instead of filling the old one.
        Assert.NotSame(pProj, f.pProj)
        Assert.Equal(6, f.lstOps.Items.Count)
        Assert.Equal({0S, 1S, 2S, 3S, 0S, 4S}, From o As COpsSubarea In f.pProj.arrData Select o.intOps)
        ' The rain zones come back as their letters J and K rather than J16 and K16, while the
        ' subarea keeps RAIN2.
        Assert.Equal({"RAIN2", "J", "K"}, {CType(f.pProj.arrData(0), COpsSubarea).strMass, f.pProj.strRain1, f.pProj.strRain2})
        ' On import, the hydrograph is renamed after its operation (106 with bank A) instead of
        ' IN1, and the area survives.
        Assert.Equal({"106A", "250"}, {CType(f.pProj.arrData(5), COpsSubarea).strHydro, CType(f.pProj.arrData(5), COpsSubarea).intArea.ToString})
        ' Writing the imported project again yields the same operation cards, line for line.
        Assert.Equal(arrCards, Cards(f.pProj))
    End Sub

    <Fact>
    Public Sub HandWrittenDeckComesInWithItsZonesStormsAndReservoir()
        Dim f As New FormMain
        Choose(f, f.mnuImport22, "005    12  101A  Canyon" & vbCrLf & "006    12  101A 056020006012A97" & vbCrLf & "006    12  102A 041000004015T01100800002000" & vbCrLf &
               "111  104.50" & vbCrLf & "112  100.00  105.00" & vbCrLf & "113   0.000   2.500" & vbCrLf & "114    0.00   50.00" & vbCrLf & "006    12  103AB")
        Dim pSub As COpsSubarea = f.pProj.arrData(1)
        Assert.Equal({0S, 0S, 2S}, From o As COpsSubarea In f.pProj.arrData Select o.intOps)
        Assert.Equal({"J", "K", "RAIN2"}, {f.pProj.strRain1, f.pProj.strRain2, pSub.strMass})
        ' The 005 description attaches only to the first operation; the second has none.
        Assert.Equal({"Canyon", Nothing}, From o As COpsSubarea In f.pProj.arrData Take 2 Select o.strDesc)
        ' The project storm reads 100, while the second subarea keeps its own frequency of 50.
        Assert.Equal({100, 50}, {f.pProj.intStorm, pSub.intFreq})
        Assert.Equal({12L, 800L}, {f.pProj.intJobNum, pSub.pRouting.intLength})
        Assert.Equal({0.0, 2.5}, From p As CCurvePoint In pSub.pReservoir.pRes.arrPoints Select p.dblV)
        Assert.Equal(104.5, pSub.pReservoir.dblSpillway)
        ' The import still loads the operations here, yet it lists an Err361 that names 102A.
        Assert.Contains(arrShown, Function(s) s.Contains("Err361") And s.Contains("102A"))
    End Sub

    <Fact>
    Public Sub BrokenLocationCardShowsItsErrorAndImportsNothing()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        ' The third card's location 1x2A is not readable.
        Choose(f, f.mnuImport22, "005    12  101A  Canyon" & vbCrLf & "006    12  101A 056020006012A97" & vbCrLf & "006    12  1x2A 041")
        ' A fatal error leaves the old project object in place and adds nothing to the list.
        Assert.Same(pProj, f.pProj)
        Assert.Equal(0, f.lstOps.Items.Count)
        Assert.Contains(arrShown, Function(s) s.StartsWith("Fatal") And s.Contains("Err357"))
    End Sub

    <Fact>
    Public Sub RunDeckAsItIsWritesTheReportWithTheCaution()
        Dim f As New FormMain
        With f.pProj
            .strProjectPath = strWork : .strOutput = "run22.out" : .strRain1 = "J16"
            .arrData.Add(New COpsSubarea(100) With {.intId = 7, .strHydroBank = "A", .strSoil = "056", .intImp = 20, .intArea = 60, .intTC = 12, .strMass = "RAIN1"})
        End With
        ' Called only to write GalreRix.dat; the returned cards are not used.
        Cards(f.pProj)
        Choose(f, f.mnuRun22, File.ReadAllText(strWork & "/GalreRix.dat"))
        ' The caution is written into the report file named by strOutput in the project path.
        Assert.Contains("Caution:  Running a GalreRix 2.2 model", File.ReadAllText(strWork & "/run22.out"))
        ' The same caution also appears in the FormErrors list that Choose captured.
        Assert.Contains(arrShown, Function(s) s.StartsWith("Caution") And s.Contains("GalreRix 2.2"))
    End Sub
End Class
