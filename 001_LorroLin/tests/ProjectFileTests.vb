' The tests answer dialogs from timers over Application.OpenForms and share the ini beside the test
' host, so no two may run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' File menu jobs: save and open a project, open a file that is not one, and the save prompt. The
''' ini, curve files and dialog helpers are LorroLinTests' own.
''' </summary>
Public Class ProjectFileTests
    Implements IDisposable

    Private ReadOnly pBase As New LorroLinTests

    ''' <summary>
    ''' Disposes the per-test LorroLinTests instance, since xUnit builds a new ProjectFileTests for
    ''' every test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        pBase.Dispose()
    End Sub

    ''' <summary>Presses strButton on the next window captioned strCaption; the function returned tells whether one came.</summary>
    Private Shared Function Prompt(strCaption As String, strButton As String) As Func(Of Boolean)
        ' Captured by the Tick lambda and by the returned function, so a click made during a modal
        ' dialog is still visible to the caller afterwards.
        Dim blnSeen As Boolean
        ' A Forms timer ticks on the UI thread only while a message loop pumps, so it fires while
        ' the tested menu command sits in a modal prompt; it must be started before that command
        ' runs, because the command blocks.
        Dim tmr As New Timer With {.Interval = 30}
        AddHandler tmr.Tick, Sub()
                                 For Each fm As Form In Application.OpenForms
                                     ' The timer stops at the first visible form with that caption
                                     ' even if no button matches, so the prompt then counts as
                                     ' seen though nothing was pressed.
                                     If fm.Visible AndAlso fm.Text = strCaption Then
                                         tmr.Stop()
                                         blnSeen = True
                                         For Each c As Control In fm.Controls
                                             ' Mnemonic ampersands are stripped before comparing,
                                             ' so a button captioned "&Cancel" matches "Cancel".
                                             If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = strButton Then
                                                 CType(c, Button).PerformClick()
                                                 Exit Sub
                                             End If
                                         Next
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        ' Calling the returned function also stops the timer, so a prompt that never came cannot
        ' be answered later by a leftover timer.
        Return Function()
                   tmr.Stop()
                   Return blnSeen
               End Function
    End Function

    ''' <summary>Every public value field of a and b is the same (Nothing and "" alike).</summary>
    Private Shared Sub AssertSameValues(a As Object, b As Object)
        ' Lets nested parts such as pRouting2 be compared even when a subarea has none: both sides
        ' must then be Nothing.
        If a Is Nothing Then
            Assert.Null(b)
            Exit Sub
        End If
        ' GetFields() without flags returns public fields only, and only primitive and String ones
        ' are compared; lists and nested objects are skipped, which is why the test checks
        ' arrDesc, routings, reservoir and curve points itself.
        For Each fld As Reflection.FieldInfo In a.GetType.GetFields()
            If fld.FieldType.IsPrimitive Or fld.FieldType Is GetType(String) Then
                ' Appending "" turns Nothing into "", so a field that is Nothing on one side and
                ' empty on the other still passes; the message names the type and field that
                ' differ.
                Assert.True(CStr(fld.GetValue(a)) & "" = CStr(fld.GetValue(b)) & "", a.GetType.Name & "." & fld.Name & ": " & CStr(fld.GetValue(a)) & " <> " & CStr(fld.GetValue(b)))
            End If
        Next
    End Sub

    <Fact>
    Public Sub SavedProjectOpensAgainWithEveryValueInOrder()
        Dim f As New FormMain
        Dim pOld As CProject = f.pProj
        Dim strFile As String = pOld.GetWorkDirectory & "/canyon.vin"
        Dim pSub As COpsSubarea
        With pOld
            .strProjectName = "Canyon Creek" : .intJobNum = 12 : .intStartNum = 10 : .intPrevStartNum = 3 : .intDays = 2 : .intStorm = 25 : .blnOverride = True : .strPathType = "Absolute"
            .strOutput = "canyon.out" : .strImpHydroFile = "canyon.hyd" : .strTCOutput = "tc.out" : .strRain1 = "J16" : .strRain2 = "K16" : .strRain3 = "L16" : .strRain4 = "J'16"
            .arrDesc.Add("Upper canyon") : .arrDesc.Add("above the dam")
        End With
        pSub = New COpsSubarea(25) With {.intId = 10, .strHydroBank = "A", .strDesc = "Upper canyon", .strSoil = "056", .strMass = "RAIN2", .intFreq = 50, .intTC = 12, .intImp = 20, .intArea = 60, .blnHydroPrint = True, .strClear = "B"}
        pSub.pRouting = New COpsRouting With {.intType = 6, .intLength = 1500, .dblSlope = 0.0125, .dblSideProj = 2.5, .dblSideN = 0.03, .dblBottomN = 0.016, .intWidth = 12, .intMaxVel = 9, .intMaxDepth = 30}
        pOld.arrData.Add(pSub)
        pSub = New COpsSubarea(25) With {.intId = 11, .intOps = 2, .strHydroBank = "A", .strJct = "B", .blnConfPrint = True, .strDesc = "Junction"}
        pSub.pReservoir = New COpsReservoir With {.intId = 11, .strHydroBank = "A", .strDesc = "Basin", .blnReservoir = True, .dblSpillway = 104.5, .dblFreeboard = 110, .dblAdjust = 0.9, .intAcres = 80, .intFatten = 1, .dblRain = 3.2, .intScs = 75, .dblRunoff = 1.5}
        ' Points are added out of elevation order (105, 100, 110) so the test can show the saved
        ' order is kept. The constructor puts arrP(0) into dblY, arrP(2) into dblZ and arrP(1)
        ' into dblV; for {105, 2.5, 50} that gives Y=105, Z=50, V=2.5, as checked further down.
        For Each arrP() As Double In {New Double() {105, 2.5, 50}, New Double() {100, 0, 0}, New Double() {110, 6.125, 300}}
            pSub.pReservoir.pRes.arrPoints.Add(New CCurvePoint(0, arrP(0), arrP(2), 0, arrP(1)))
        Next
        pOld.arrData.Add(pSub)
        pSub = New COpsSubarea(25) With {.intId = 12, .intOps = 3, .strHydroBank = "A", .strJct = "C", .intSplitType = 2, .intSplit = 40, .blnClearLateral = True}
        pSub.pRouting2 = New COpsRouting With {.intType = 4, .intLength = 800, .dblSlope = 0.01, .dblDiameter = 3.5}
        pOld.arrData.Add(pSub)
        pOld.arrData.Add(New COpsSubarea(25) With {.intId = 13, .intOps = 4, .strHydroBank = "B", .strHydro = "INFLOW", .intArea = 120})
        ' Marks unsaved changes so that New raises the save prompt.
        pOld.blnIsDirty = True
        ' New asks to save the untitled project, under the name the user gives
        pOld.strInput = strFile
        ' Armed before Run because the prompt blocks until answered.
        Dim blnAsked = Prompt("LorroLin", "Yes")
        LorroLinTests.Answer("Save")
        LorroLinTests.Run(f, f.mnuNew)
        Assert.True(blnAsked())
        ' New leaves an empty operations list.
        Assert.Equal(0, f.lstOps.Items.Count)
        f.OpenDlg.FileName = strFile
        LorroLinTests.Answer("Open")
        LorroLinTests.Run(f, f.mnuOpen)
        Assert.Equal(strFile, f.pProj.strInput)
        Assert.Equal(4, f.lstOps.Items.Count)
        AssertSameValues(pOld, f.pProj)
        Assert.Equal(pOld.arrDesc.ToArray, f.pProj.arrDesc.ToArray)
        ' Four subareas were added, compared index by index, so order must survive the round trip.
        For i As Integer = 0 To 3
            Dim pA As COpsSubarea = pOld.arrData(i)
            Dim pB As COpsSubarea = f.pProj.arrData(i)
            AssertSameValues(pA, pB)
            AssertSameValues(pA.pRouting, pB.pRouting)
            AssertSameValues(pA.pRouting2, pB.pRouting2)
            AssertSameValues(pA.pReservoir, pB.pReservoir)
        Next
        pSub = f.pProj.arrData(1)
        Assert.Equal({105.0, 100.0, 110.0}, From p As CCurvePoint In pSub.pReservoir.pRes.arrPoints Select p.dblY)
        Assert.Equal({2.5, 0.0, 6.125}, From p As CCurvePoint In pSub.pReservoir.pRes.arrPoints Select p.dblV)
        Assert.Equal({50.0, 0.0, 300.0}, From p As CCurvePoint In pSub.pReservoir.pRes.arrPoints Select p.dblZ)
        ' and a run of it writes the same model deck
        pOld.WriteModelFile(strFile & ".before")
        f.pProj.WriteModelFile(strFile & ".after")
        Assert.Equal(File.ReadAllText(strFile & ".before"), File.ReadAllText(strFile & ".after"))
    End Sub

    <Fact>
    Public Sub OpenOfAFileThatIsNotAProjectShowsAMessageAndKeepsTheProject()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        Dim strFile As String = pProj.GetWorkDirectory & "/GalreRix.vin"
        ' One line of text stands in for a file that cannot be read as a project.
        File.WriteAllText(strFile, "005    12  101A Header place holder" & vbCrLf)
        pProj.arrData.Add(New COpsSubarea(100) With {.intId = 1, .strHydroBank = "A"})
        f.UpdateList()
        f.OpenDlg.FileName = strFile
        Dim blnMessage = Prompt("Open Project", "OK")
        LorroLinTests.Answer("Open")
        LorroLinTests.Run(f, f.mnuOpen)
        Assert.True(blnMessage())
        ' Assert.Same shows the project object was not replaced, and the list still shows its one
        ' operation.
        Assert.Same(pProj, f.pProj)
        Assert.Equal(1, f.lstOps.Items.Count)
    End Sub

    <Fact>
    Public Sub NewOpenAndExitAskToSaveAfterAChangeButNotAfterSave()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        ' Shown so that Exit's effect can be read from Visible at the end.
        f.Show()
        pProj.arrData.Add(New COpsSubarea(100) With {.intId = 1, .strHydroBank = "A"})
        ' Renumber, then Cancel: the operations are renumbered all the same
        LorroLinTests.OnShown(Of FormProjectInfo)(Sub(p)
                                                      p.txtStartNum.Text = "20"
                                                      LorroLinTests.Answer("Yes")
                                                      LorroLinTests.Answer("OK")
                                                      p.cmdRenumber.PerformClick()
                                                      p.cmdCancel.PerformClick()
                                                  End Sub)
        LorroLinTests.Run(f, f.mnuProjectInfo)
        ' Cancelling the prompt must stop each of the four commands, so the same project stays and
        ' the window stays open.
        For Each mnu As ToolStripMenuItem In {f.mnuNew, f.mnuOpen, f.mnuImport22, f.mnuExit}
            Dim blnAsked = Prompt("LorroLin", "Cancel")
            LorroLinTests.Run(f, mnu)
            ' The menu text identifies which command failed to ask.
            Assert.True(blnAsked(), mnu.Text)
        Next
        Assert.Same(pProj, f.pProj)
        Assert.True(f.Visible)
        pProj.strInput = pProj.GetWorkDirectory & "/saved.vin"
        LorroLinTests.Answer("Save")
        LorroLinTests.Run(f, f.mnuSaveAs)
        Assert.True(File.Exists(pProj.strInput))
        ' After Save As, Exit must close the window without asking.
        Dim blnAfterSave = Prompt("LorroLin", "Cancel")
        LorroLinTests.Run(f, f.mnuExit)
        Assert.False(blnAfterSave())
        Assert.False(f.Visible)
    End Sub
End Class
