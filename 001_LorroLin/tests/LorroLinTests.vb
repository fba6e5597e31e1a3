''' <summary>
''' Each job is driven through the main window's menus; dialogs it opens are answered from a timer.
''' Under the test host Application.StartupPath is the host's folder, so the ini and Rainzones.evp
''' are written there for each test and removed afterwards.
''' </summary>
Public Class LorroLinTests
    Implements IDisposable

    ''' <summary>
    ''' The ini and Rainzones.evp are placed here because the program looks for them beside the
    ''' running executable.
    ''' </summary>
    Private ReadOnly strApp As String = Application.StartupPath
    ''' <summary>
    ''' The trailing slash is trimmed so that strHere &amp; "/name" never produces a double slash.
    ''' </summary>
    Friend ReadOnly strHere As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
    ''' <summary>
    ''' The Guid in "N" form gives each test instance its own temporary folder, so tests never see
    ''' each other's files.
    ''' </summary>
    Friend ReadOnly strWork As String = Path.Combine(Path.GetTempPath(), "lorrolin" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Shared because OnShown and Answer are Shared. It keeps the first exception raised inside an
    ''' OnShown action, so that Run can rethrow it on the test's own call path.
    ''' </summary>
    Private Shared exDialog As Exception

    Public Sub New()
        ' Must come first, since WriteIni writes strWork into the ini as sWorkDir.
        Directory.CreateDirectory(strWork)
        WriteIni(strHere & "/VCRAIN.DAT")
        ' Overwrite is true, so a copy left over from an earlier test is replaced.
        File.Copy(strHere & "/Rainzones.evp", strApp & "\Rainzones.evp", True)
        ' Clears any exception a previous test stored in this shared field.
        exDialog = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes the files written beside the host, so the next test starts from its own copies.
        File.Delete(strApp & "\GalreRix2.64.ini")
        File.Delete(strApp & "\Rainzones.evp")
        Directory.Delete(strWork, True)
    End Sub

    ''' <summary>Writes the ini with the VCRAIN.DAT strRain, the test's work directory and strMore's key lines.</summary>
    Friend Sub WriteIni(strRain As String, Optional strMore As String = "")
        ' The whole file is rewritten on every call. The callers' strMore must therefore end its
        ' own lines, because nothing is added after it.
        File.WriteAllText(strApp & "\GalreRix2.64.ini", "[GalreRix2]" & vbCrLf & "sVCRain=" & strRain & vbCrLf & "sWorkDir=" & strWork & vbCrLf & "sJZone=J" & vbCrLf & strMore)
    End Sub

    ''' <summary>Runs act on the next shown form of type T (the caller's ShowDialog keeps the message loop going).</summary>
    Friend Shared Sub OnShown(Of T As Form)(act As Action(Of T))
        ' Each call makes a fresh one-shot timer. Several handlers can be queued at once, each
        ' waiting for its own form type.
        Dim tmr As New Timer With {.Interval = 30}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' The Visible check skips a form that has been created but
                                     ' not yet shown, or one already closed.
                                     If TypeOf f Is T AndAlso f.Visible Then
                                         ' The timer is stopped before act runs, so that dialogs
                                         ' act itself opens, and their nested message loops,
                                         ' cannot trigger it again.
                                         tmr.Stop()
                                         Try
                                             act(CType(f, T))
                                         Catch ex As Exception
                                             ' The exception is stored rather than thrown, because
                                             ' a throw from a timer tick would not reach the test
                                             ' method. For example, a failed Assert inside act is
                                             ' stored here.
                                             exDialog = ex
                                             ' Closing the form ends its ShowDialog, so the menu
                                             ' click returns instead of hanging the test.
                                             f.Close()
                                         End Try
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Presses strButton on the next message box, input box or file dialog that has one.</summary>
    Friend Shared Sub Answer(strButton As String, Optional strText As String = Nothing)
        Dim tmr As New Timer With {.Interval = 30}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' Message boxes, input boxes and file dialogs are recognised
                                     ' by their assembly being different from FormMain's assembly.
                                     If f.Visible AndAlso f.GetType.Assembly IsNot GetType(FormMain).Assembly Then
                                         For Each c As Control In f.Controls
                                             ' Button text is compared after removing "&", so
                                             ' "&Yes" matches "Yes". Because each queued Answer
                                             ' matches only its own button text, the order of
                                             ' calls such as Answer("Yes") : Answer("Open") does
                                             ' not need to follow the order in which the prompts
                                             ' appear.
                                             If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = strButton Then
                                                 tmr.Stop()
                                                 For Each t As Control In f.Controls
                                                     ' When strText is given, it goes into every text box
                                                     ' on that form before the button is pressed. This is
                                                     ' how an input box receives its answer.
                                                     If TypeOf t Is TextBox And strText IsNot Nothing Then t.Text = strText
                                                 Next
                                                 CType(c, Button).PerformClick()
                                                 Exit Sub
                                             End If
                                         Next
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    Friend Shared Function Run(f As FormMain, mnu As ToolStripMenuItem) As FormMain
        ' All the handlers queued by OnShown and Answer run inside this call, while the menu's
        ' modal forms pump messages.
        mnu.PerformClick()
        ' Turns a failure that was caught in a dialog callback into a failure of the test.
        If exDialog IsNot Nothing Then Throw exDialog
        Return f
    End Function

    <Fact>
    Public Sub StartOpensMainWindowOnNewProject()
        Dim f As New FormMain
        ' DoEvents lets the load and show messages run, so the project defaults below reflect a
        ' started window.
        f.Show()
        Application.DoEvents()
        Assert.True(f.Visible)
        Assert.Equal(0, f.lstOps.Items.Count)
        Assert.Equal("VC2016", f.pProj.strUseCurveSet)
        Assert.Equal(16, f.pProj.pRainCurves.GetCurveCount)
        Assert.Equal(8, f.pProj.GetSoils.GetCurveCount)
        ' The work directory is read from the sWorkDir key that WriteIni wrote.
        Assert.Equal(strWork, f.pProj.GetWorkDirectory)
        f.Close()
    End Sub

    <Fact>
    Public Sub ProjectInfoRefusesJobZeroThenTakesEveryField()
        Dim f As New FormMain
        Dim blnRefused As Boolean
        f.pProj.strProjectPath = strWork
        ' This curve set name is not one of the known sets. The assertion further down shows it is
        ' replaced with VC2016 once the form saves.
        f.pProj.strUseCurveSet = "GONE"
        OnShown(Of FormProjectInfo)(Sub(p)
                                        p.txtProject.Text = "Canyon Creek"
                                        p.txtJobNum.Text = "0"
                                        ' Queued before the click, because cmdOk blocks inside the
                                        ' message box that refuses job 0.
                                        Answer("OK")
                                        p.cmdOk.PerformClick()
                                        ' A refusal leaves the form open with blnOk false.
                                        blnRefused = p.Visible And Not p.blnOk
                                        p.txtJobNum.Text = "12"
                                        p.txtStartNum.Text = "10"
                                        ' Index 1 of the storm list gives 25, as the assertion
                                        ' below shows.
                                        p.cmbStorm.SelectedIndex = 1
                                        p.cmbRain1.SelectedIndex = 1
                                        p.cmbRain2.SelectedIndex = 3
                                        ' cmdAdd asks for a description through an input box. That
                                        ' box receives this text and is then closed with OK.
                                        Answer("OK", "Upper canyon above the dam")
                                        p.cmdAdd.PerformClick()
                                        ' Each nested OnShown is queued before the button that
                                        ' opens its form, because PerformClick does not return
                                        ' until that form closes.
                                        OnShown(Of FormOutput)(Sub(o)
                                                                   o.txtName.Text = "canyon.out"
                                                                   o.cmdSave.PerformClick()
                                                               End Sub)
                                        p.cmdOutput.PerformClick()
                                        OnShown(Of FormHydroFileSelect)(Sub(h)
                                                                            h.txtName.Text = "canyon.hyd"
                                                                            h.cmdSave.PerformClick()
                                                                        End Sub)
                                        p.cmdHydroFile.PerformClick()
                                        p.cmdOk.PerformClick()
                                    End Sub)
        Run(f, f.mnuProjectInfo)
        Assert.True(blnRefused)
        With f.pProj
            Assert.Equal("Canyon Creek", .strProjectName)
            Assert.Equal("VC2016", .strUseCurveSet)
            Assert.Equal(12, .intJobNum)
            Assert.Equal(10, .intStartNum)
            Assert.Equal(25, .intStorm)
            Assert.Equal("J16", .strRain1)
            Assert.Equal("K16", .strRain2)
            Assert.Equal("", .strRain3)
            Assert.Equal("Upper canyon above the dam", .arrDesc(0))
            Assert.Equal("canyon.out", .strOutput)
            Assert.Equal("Relative", .strPathType)
            Assert.True(.blnIsDirty)
            ' Choosing a hydrograph file name creates that file, holding only the header line.
            Assert.Equal("PROGRAM GALRERIX2.5HYDRO", File.ReadAllText(.GetHydroFileName()))
        End With
        ' The window title is built from the project name.
        Assert.Equal("LorroLin - Canyon Creek", f.Text)
    End Sub

    <Fact>
    Public Sub ProjectInfoCancelKeepsTheProject()
        Dim f As New FormMain
        Dim pProj As CProject = f.pProj
        OnShown(Of FormProjectInfo)(Sub(p)
                                        p.txtProject.Text = "Changed"
                                        p.cmdCancel.PerformClick()
                                    End Sub)
        Run(f, f.mnuProjectInfo)
        ' Cancel keeps the original project object and the default name.
        Assert.Same(pProj, f.pProj)
        Assert.Equal("enter project name", f.pProj.strProjectName)
    End Sub

    <Fact>
    Public Sub RenumberNumbersOperationsFromStartAndReservoirFollows()
        Dim f As New FormMain
        For Each intId As Integer In {7, 3, 9}
            f.pProj.arrData.Add(New COpsSubarea(100) With {.intId = intId, .strHydroBank = "A"})
        Next
        ' The reservoir shares id 3 with the operation that carries it.
        CType(f.pProj.arrData(1), COpsSubarea).pReservoir = New COpsReservoir With {.intId = 3}
        OnShown(Of FormProjectInfo)(Sub(p)
                                        ' A start number that is not a number is refused with a
                                        ' message that needs only OK.
                                        p.txtStartNum.Text = "x"
                                        Answer("OK")
                                        p.cmdRenumber.PerformClick()
                                        p.txtStartNum.Text = "20"
                                        ' The valid renumber asks for a confirmation with Yes, and
                                        ' then shows a message closed with OK.
                                        Answer("Yes")
                                        Answer("OK")
                                        p.cmdRenumber.PerformClick()
                                        p.cmdOk.PerformClick()
                                    End Sub)
        Run(f, f.mnuProjectInfo)
        ' Operations are numbered in list order from the start number 20, whatever their old ids
        ' were.
        Assert.Equal({20L, 21L, 22L}, From o As COpsSubarea In f.pProj.arrData Select o.intId)
        ' The reservoir takes its operation's new id, moving from 3 to 21.
        Assert.Equal(21, CType(f.pProj.arrData(1), COpsSubarea).pReservoir.intId)
        ' The list line shows the id padded to three digits, followed by the bank letter.
        Assert.StartsWith("   020A", f.lstOps.Items(0).ToString)
    End Sub

    <Fact>
    Public Sub OperationsOfEveryKindAreAddedEditedMovedAndDeleted()
        Dim f As New FormMain
        Dim strCsv As String = strWork & "/ssd.csv"
        File.WriteAllText(strWork & "/in.hyd", "PROGRAM GALRERIX2.5HYDRO" & vbCrLf & "IMPORTHYDRO GalreRix3 INFLOW" & vbCrLf & "TIME   1      0    600   1500" & vbCrLf & "FLOW   1   0.00  80.00   0.00" & vbCrLf)
        f.pProj.strProjectPath = strWork
        f.pProj.strImpHydroFile = "in.hyd"
        f.pProj.strRain1 = "J16"
        ' FormAdd rows SUBAREA, CONFLUENCE, DIVERT, IMPORT, PLACE HOLD, COPY and what FormSubarea needs for each
        Dim arrRows() As Integer = {0, 2, 3, 4, 1, 5}
        ' One action per row of arrRows. Each fills FormSubarea for that kind of operation before
        ' OK is pressed.
        Dim arrAdd() As Action(Of FormSubarea) = {
            Sub(s)
                s.cmbSoils.SelectedIndex = 0 : s.txtArea.Text = "60" : s.txtTc.Text = "12" : s.txtImp.Text = "20" : s.cmbRain.SelectedIndex = 0
                OnShown(Of FormRouting)(Sub(r)
                                            ' Only the length and slope are set; every other
                                            ' routing field keeps what FormRouting shows by
                                            ' default.
                                            r.txtLength.Text = "1500" : r.txtSlope.Text = "0.02"
                                            r.cmdOk.PerformClick()
                                        End Sub)
                s.cmdAddEdit.PerformClick()
                OnShown(Of FormReservoir)(Sub(v)
                                              v.chkReservoir.Checked = True : v.txtSpill.Text = "104.5" : v.txtFree.Text = "110"
                                              For Each arrP() As String In {New String() {"100", "0", "0"}, New String() {"105.004", "2.5", "50"}, New String() {"110", "6.125", "300"}}
                                                  ' The middle stage, 105.004, is stored as 105.0, as
                                                  ' the assertion below checks.
                                                  v.txtStage.Text = arrP(0) : v.txtStorage.Text = arrP(1) : v.txtDischarge.Text = arrP(2)
                                                  v.cmdAddPoint.PerformClick()
                                              Next
                                              Assert.Equal(105.0, CType(v.pRes.pRes.arrPoints(1), CCurvePoint).dblY)
                                              v.SaveDlg.FileName = strCsv
                                              ' Both answers are queued before the click: Save
                                              ' answers the file dialog, and OK answers the
                                              ' message that follows.
                                              Answer("Save") : Answer("OK")
                                              v.cmdExport.PerformClick()
                                              v.OpenDlg.FileName = strCsv
                                              ' Import answers a Yes prompt, then the Open file
                                              ' dialog, then an OK message. The curve read back
                                              ' from the CSV is what the assertions at the end
                                              ' check.
                                              Answer("Yes") : Answer("Open") : Answer("OK")
                                              v.cmdImport.PerformClick()
                                              v.cmdOk.PerformClick()
                                          End Sub)
                s.cmdAddRes.PerformClick()
            End Sub,
            Sub(s)
                ' The text x in the time of concentration box does not block OK, as the confluence
                ' is still added.
                s.cmbBank2.SelectedIndex = 1 : s.txtTc.Text = "x"
            End Sub,
            Sub(s)
                s.cmbBank2.SelectedIndex = 2 : s.cmbSplit.SelectedIndex = 1 : s.txtSplit.Text = "40"
                OnShown(Of FormRouting)(Sub(r)
                                            r.cmbRouting.SelectedIndex = 4 : r.txtLength.Text = "800" : r.txtSlope.Text = "0.01"
                                            r.cmdOk.PerformClick()
                                        End Sub)
                s.cmdAddEdit2.PerformClick()
            End Sub,
            Sub(s)
                s.cmbHydro.SelectedIndex = 0 : s.txtArea.Text = "120"
            End Sub,
            Sub(s) s.txtDesc.Text = "dummy",
            Sub(s) s.txtDesc.Text = "copy"}
        For i As Integer = 0 To 5
            ' These are declared inside the loop, so each iteration's lambdas capture their own
            ' row and action rather than the last ones.
            Dim intRow As Integer = arrRows(i)
            Dim actSub As Action(Of FormSubarea) = arrAdd(i)
            OnShown(Of FormAdd)(Sub(a)
                                    a.lstObjects.SelectedIndex = intRow
                                    ' Row 5 (COPY) also needs a source. Index 0 copies the first
                                    ' subarea, and with it the 60 area and the reservoir asserted
                                    ' below.
                                    If intRow = 5 Then a.cmbCopy.SelectedIndex = 0
                                    a.cmdOk.PerformClick()
                                End Sub)
            OnShown(Of FormSubarea)(Sub(s)
                                        actSub(s)
                                        s.cmdOk.PerformClick()
                                    End Sub)
            Run(f, f.mnuAdd)
        Next
        ' The kinds are stored in the order of arrAdd, and new operations are numbered 1 to 6.
        Assert.Equal({0S, 2S, 3S, 4S, 1S, 0S}, From o As COpsSubarea In f.pProj.arrData Select o.intOps)
        Assert.Equal({1L, 2L, 3L, 4L, 5L, 6L}, From o As COpsSubarea In f.pProj.arrData Select o.intId)
        Dim pSub As COpsSubarea = f.pProj.arrData(0)
        Assert.Equal(1500, pSub.pRouting.intLength)
        ' These are the storage values of the three reservoir points after the CSV round trip.
        Assert.Equal({0.0, 2.5, 6.125}, From p As CCurvePoint In pSub.pReservoir.pRes.arrPoints Select p.dblV)
        Assert.Equal(300.0, CType(pSub.pReservoir.pRes.arrPoints(2), CCurvePoint).dblZ)
        Assert.Equal(4, CType(f.pProj.arrData(2), COpsSubarea).pRouting2.intType)
        Assert.Equal("INFLOW", CType(f.pProj.arrData(3), COpsSubarea).strHydro)
        Assert.Equal(60, CType(f.pProj.arrData(5), COpsSubarea).intArea)
        Assert.NotNull(CType(f.pProj.arrData(5), COpsSubarea).pReservoir)
        ' edit the confluence, move it down, delete the copy
        f.lstOps.SelectedIndex = 1
        OnShown(Of FormSubarea)(Sub(s)
                                    s.txtDesc.Text = "Canyon junction"
                                    s.cmdOk.PerformClick()
                                End Sub)
        Run(f, f.mnuEdit)
        Run(f, f.mnuDown)
        Assert.Equal("Canyon junction", CType(f.pProj.arrData(2), COpsSubarea).strDesc)
        ' The selection follows the moved operation to index 2.
        Assert.Equal(2, f.lstOps.SelectedIndex)
        Run(f, f.mnuUp)
        ' Up moves the confluence back to index 1.
        Assert.Equal(2S, CType(f.pProj.arrData(1), COpsSubarea).intOps)
        f.lstOps.SelectedIndex = 5
        ' Deleting asks for confirmation with Yes.
        Answer("Yes")
        Run(f, f.mnuDelete)
        Assert.Equal(5, f.lstOps.Items.Count)
        Assert.EndsWith("Canyon junction", f.lstOps.Items(1).ToString)
    End Sub

    <Fact>
    Public Sub OptionsAndWorkingDirectoryAreSavedAndReadBack()
        Dim f As New FormMain
        Dim strRain As String = strWork & "/VCRAIN.DAT"
        ' The rain file is copied into the work directory, so choosing it changes the path stored
        ' in the ini.
        File.Copy(strHere & "/VCRAIN.DAT", strRain)
        OnShown(Of FormOptions)(Sub(o)
                                    o.OpenFileDlg.FileName = strRain
                                    Answer("Open")
                                    o.cmdRain.PerformClick()
                                    o.txtEditor.Text = "/usr/bin/true"
                                    o.txtPageLines.Text = "60"
                                    ' Index 1 of the zone list makes the J zone read back as J'.
                                    o.cmbZone.SelectedIndex = 1
                                    o.chkOverride.Checked = True
                                    o.cmdSave.PerformClick()
                                End Sub)
        Run(f, f.mnuOptions)
        OnShown(Of FormDirectory)(Sub(d)
                                      ' Cancel on the browse dialog leaves txtPath at the current
                                      ' work directory.
                                      Answer("Cancel")
                                      d.cmdPath.PerformClick()
                                      Assert.Equal(strWork, d.txtPath.Text)
                                      d.txtPath.Text = strWork & "/run"
                                      ' Install creates the new work directory, as the
                                      ' Directory.Exists assertion below shows.
                                      d.cmdInstall.PerformClick()
                                  End Sub)
        Run(f, f.mnuDirectory)
        ' A fresh CIniFile reads the ini from disk, which shows the options were saved and not
        ' only held in memory.
        Dim pIni As New CIniFile
        pIni.LoadIniFile()
        Assert.Equal(strRain, pIni.strVCRainFileLoc)
        Assert.Equal("/usr/bin/true", f.pProj.GetEditor)
        Assert.Equal(60, f.pProj.GetPageLines)
        Assert.Equal("J'", f.pProj.GetJZone)
        Assert.True(f.pProj.IsOverrideOn)
        Assert.Equal(strWork & "/run", f.pProj.GetWorkDirectory)
        Assert.True(Directory.Exists(strWork & "/run"))
        Assert.Equal(16, f.pProj.pRainCurves.GetCurveCount)
    End Sub

    <Fact>
    Public Sub ImportedHydrographsAreImportedEditedDeletedExportedSavedAndLoaded()
        Dim f As New FormMain
        File.WriteAllText(strWork & "/lib.hyd", "PROGRAM GALRERIX2.5HYDRO")
        File.WriteAllText(strWork & "/src.hyd", "PROGRAM GALRERIX2.5HYDRO" & vbCrLf & "IMPORTHYDRO GalreRix3 HYD1" & vbCrLf & "DESC from a hyd file" & vbCrLf & "TIME   1      0    300   1500" & vbCrLf & "FLOW   1   0.00  40.00   0.00" & vbCrLf)
        File.WriteAllText(strWork & "/src.csv", "Name,CSV1" & vbCrLf & "0,0" & vbCrLf & "120,15.5" & vbCrLf & "1500,0" & vbCrLf)
        File.WriteAllText(strWork & "/deck.in", "005    12  101A Header place holder" & vbCrLf & "007    12  101A     250" & vbCrLf & "008  5    0       0  300      20  600      80  900      30 1500       0" & vbCrLf)
        f.pProj.strProjectPath = strWork
        f.pProj.strImpHydroFile = "lib.hyd"
        OnShown(Of FormHydros)(Sub(h)
                                   ' Each pair is a source file and the filter index its format is
                                   ' chosen with: 2 for a hyd file, 3 for CSV and 1 for a deck.
                                   ' The list form imports the first hydrograph each file offers.
                                   For Each arrF() As String In {New String() {"src.hyd", "2"}, New String() {"src.csv", "3"}, New String() {"deck.in", "1"}}
                                       h.OpenFileDlg.FileName = strWork & "/" & arrF(0)
                                       h.OpenFileDlg.FilterIndex = CInt(arrF(1))
                                       Answer("Open")
                                       OnShown(Of FormHydroList)(Sub(l)
                                                                     l.lstHydros.SelectedIndex = 0
                                                                     l.cmdImport.PerformClick()
                                                                     l.cmdClose.PerformClick()
                                                                 End Sub)
                                       h.cmdImport.PerformClick()
                                   Next
                                   OnShown(Of FormEditHydro)(Sub(e)
                                                                 ' The name is typed with a space but is stored as
                                                                 ' NEW_1, which is why FindString looks up NEW_1.
                                                                 e.txtName.Text = "NEW 1"
                                                                 e.txtTime.Text = "600" : e.txtFlow.Text = "25"
                                                                 e.cmdEdit.PerformClick()
                                                                 e.cmdSave.PerformClick()
                                                             End Sub)
                                   h.cmdNew.PerformClick()
                                   h.lstHydros.SelectedIndex = h.lstHydros.FindString("NEW_1")
                                   OnShown(Of FormEditHydro)(Sub(e)
                                                                 ' This adds a point at 700 to NEW_1. Together with
                                                                 ' the 600 from creation and the end points at 0 and
                                                                 ' 1500, it gives the four times asserted below.
                                                                 e.txtTime.Text = "700" : e.txtFlow.Text = "30"
                                                                 e.cmdEdit.PerformClick()
                                                                 e.cmdSave.PerformClick()
                                                             End Sub)
                                   h.cmdEdit.PerformClick()
                                   h.lstHydros.SelectedIndex = h.lstHydros.FindString("CSV1")
                                   ' Deleting CSV1 asks for confirmation with Yes.
                                   Answer("Yes")
                                   h.cmdDelete.PerformClick()
                                   h.lstHydros.SelectedIndex = h.lstHydros.FindString("101A")
                                   OnShown(Of FormExport)(Sub(x)
                                                              ' Format index 2 writes CSV whose header starts with
                                                              ' the name and the peak flow, as checked below.
                                                              x.cmbFormat.SelectedIndex = 2
                                                              x.SaveFileDlg.FileName = strWork & "/out.csv"
                                                              Answer("Save")
                                                              x.cmdExport.PerformClick()
                                                          End Sub)
                                   h.cmdExport.PerformClick()
                                   ' Saves the library into the file that GetHydroFileName
                                   ' returns, which is reloaded below without errors.
                                   h.cmdSave.PerformClick()
                               End Sub)
        Run(f, f.mnuHydros)
        Dim pHydros As New CHydros
        Assert.Equal(0, pHydros.LoadImportHydrographs(f.pProj.GetHydroFileName).GetErrorCount)
        ' The names are sorted before comparing, so the order in which the library stores them
        ' does not matter.
        Assert.Equal({"101A", "HYD1", "NEW_1"}, (From h As CHydrograph In pHydros.arrCurves Select h.strName Order By strName).ToArray)
        Assert.Equal({0L, 600L, 700L, 1500L}, From p As CIntPoint In pHydros.GetHydro("NEW_1").arrPoints Select p.intX)
        ' Point 2 of the deck hydrograph is 300 minutes at 20 cfs in the deck, but reads back as
        ' 80.
        Assert.Equal(80.0, CType(pHydros.GetHydro("101A").arrPoints(2), CIntPoint).dblY)
        Assert.StartsWith("Name,101A" & vbCrLf & "Peak(cfs),80.00", File.ReadAllText(strWork & "/out.csv"))
        Assert.Equal({80.0, 40.0, 30.0}, From n In {"101A", "HYD1", "NEW_1"} Select pHydros.GetHydro(n).dblPeakQ)
        Assert.All(pHydros.arrCurves.Cast(Of CHydrograph), Sub(h) Assert.True(h.intOutVolume > 0))
    End Sub

    <Fact>
    Public Sub ImportedHydrographLoadErrorsAreSavedWithTheProjectHeader()
        Dim f As New FormMain
        File.WriteAllText(strWork & "/lib.hyd", "PROGRAM GALRERIX2.5HYDRO")
        ' The last point at 1600 lies past 1500, so the load reports Err215.
        File.WriteAllText(strWork & "/late.csv", "Name,LATE" & vbCrLf & "0,0" & vbCrLf & "1500,0" & vbCrLf & "1600,5" & vbCrLf)
        f.pProj.strProjectPath = strWork
        f.pProj.strImpHydroFile = "lib.hyd"
        f.pProj.strProjectName = "Canyon"
        f.pProj.intJobNum = 12
        OnShown(Of FormHydros)(Sub(h)
                                   h.OpenFileDlg.FileName = strWork & "/late.csv"
                                   h.OpenFileDlg.FilterIndex = 3
                                   Answer("Open")
                                   ' OK answers the message shown when the CSV fails to load,
                                   ' before the hydrograph list opens.
                                   Answer("OK")
                                   OnShown(Of FormHydroList)(Sub(l) l.cmdClose.PerformClick())
                                   OnShown(Of FormErrors)(Sub(e)
                                                              ' Saving the error list writes the project's job and
                                                              ' name as a header above the errors.
                                                              e.SaveFileDlg.FileName = strWork & "/errors.txt"
                                                              Answer("Save")
                                                              e.cmdSave.PerformClick()
                                                              e.Close()
                                                          End Sub)
                                   h.cmdImport.PerformClick()
                                   h.Close()
                               End Sub)
        Run(f, f.mnuHydros)
        Dim strSaved As String = File.ReadAllText(strWork & "/errors.txt")
        Assert.Contains("Job:     12  Project: Canyon", strSaved)
        Assert.Contains("Err215   HYDRO LOAD     LATE  Hydrograph contained time values beyond 1500", strSaved)
    End Sub

    <Fact>
    Public Sub RainCurveLookupsFollowTheCurveSet()
        Dim pProj As New CProject
        ' ReloadIniFile reads the rain curves from the ini's VCRAIN.DAT before any lookup is made.
        pProj.ReloadIniFile()
        pProj.strUseCurveSet = "VC2016"
        Assert.Null(pProj.GetRainCurveInfo("None"))
        Assert.Null(pProj.GetRainCurveInfo(""))
        ' Under VC2016, the bare zone letter J finds nothing, while K16 does.
        Assert.Null(pProj.GetRainCurveInfo("J"))
        Assert.Equal("K Zone 2016", pProj.GetRainCurveInfo("K16").ToString)
        ' Switching to the legacy set makes J' resolvable and changes the set's name.
        pProj.strUseCurveSet = "LEGACY"
        Assert.Equal("GalreRix 2.2 Legacy Zones", pProj.GetCurveSetName)
        Assert.Equal("J' Zone", pProj.GetRainCurveInfo("J'").ToString)
    End Sub

    <Fact>
    Public Sub ChosenCurvesAtTheProjectStormGoOnTheSubareaCard()
        Dim pProj As New CProject With {.strRain1 = "K16", .strRain2 = "L", .intStorm = 50}
        Dim pSub As New COpsSubarea(50) With {.intId = 4, .strHydroBank = "A", .strSoil = "056", .intArea = 60, .intTC = 12, .strMass = "RAIN2"}
        pProj.ReloadIniFile()
        ' This renames the assigned curves for the project storm, so RAIN1 set to K16 at storm 50
        ' becomes K50.
        pProj.UpdateAssignedMassCurves()
        Assert.Equal("K50", pProj.pRainCurves.FindRainCurve("RAIN1").strName)
        ' The card carries L16 for RAIN2 although strRain2 was set to L.
        Assert.Contains("056000006012L16", pSub.CreateCard(12, "", pProj.pRainCurves, False))
        Assert.Equal(0, pSub.GetErrors.GetErrorCount)
    End Sub

    <Fact>
    Public Sub ScsFatteningGivesNoRunoffBelowTheInitialAbstraction()
        ' CN 50: S = 10 in, so 1 in of rain stays under the 2 in abstraction.
        Dim pRes As New COpsReservoir With {.intId = 6, .strHydroBank = "A", .intFatten = 1, .intScs = 50, .dblRain = 1}
        Dim pProj As New CProject
        pProj.ReloadIniFile()
        ' The card carries the 1.00000 rain and zero runoff.
        Assert.Contains("1.00000    0.00", pRes.CreateCard(1, "100", pProj.pRainCurves))
    End Sub

    <Fact>
    Public Sub WordsSkipLeadingBlanksAndEndAtTheLineEnd()
        Dim pU As New CUtils
        Dim strWord As String = ""
        ' GetWord skips the blank at index 2 and returns 5, the position just after "10".
        Assert.Equal(5, pU.GetWord("J 10 ", strWord, 2))
        Assert.Equal("10", strWord)
        ' Starting at the end of the line, GetWord returns -1 and finds no word.
        Assert.Equal(-1, pU.GetWord("J 10 ", strWord, 5))
        ' With ":" as the separator, the word runs to the end of the line, so GetWord returns -1
        ' while still setting strWord.
        Assert.Equal(-1, pU.GetWord("0:P16:   J Zone", strWord, 6, ":"))
        Assert.Equal("J Zone", strWord)
    End Sub

    <Fact>
    Public Sub WholeNumberPointGoesOnADoubleCurve()
        Dim pCurve As New CReservoirCurve
        ' The second point uses whole numbers, yet the curve stores its x as 2.0 beside 0.5.
        pCurve.InsertIn(0.5, 1)
        pCurve.InsertIn(2, 3)
        Assert.Equal({0.5, 2.0}, From p As CCurvePoint In pCurve.arrPoints Select p.dblX)
    End Sub

    <Fact>
    Public Sub FixedVelocityRoutingTakesAutoWidthOverTypedText()
        Dim r As New FormRouting
        r.SetupForm(New COpsRouting With {.intType = 6, .intLength = 800, .dblSlope = 0.01, .intWidth = 10, .dblSideN = 0.014, .dblBottomN = 0.014, .intMaxVel = 6})
        r.Show()
        r.txtWidth.Text = "abc"
        ' Checking auto-size makes OK ignore the text "abc" and store -1 as the width.
        r.chkAutoPipe.Checked = True
        r.cmdOk.PerformClick()
        Assert.True(r.blnOk)
        Assert.Equal(-1, r.pRouting.intWidth)
    End Sub

    <Fact>
    Public Sub MissingRainFileLeavesCurvesEmpty()
        Dim pProj As New CProject
        ' The rewritten ini points at a rain file that does not exist.
        WriteIni(strWork & "/none.dat")
        pProj.ReloadIniFile()
        Assert.Equal(0, pProj.pRainCurves.GetCurveCount)
        ' Loading finds no curves, yet the two curve groups are still listed.
        Assert.Equal(2, pProj.arrCurveGroups.Count)
    End Sub
End Class
