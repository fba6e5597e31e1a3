''' <summary>
''' Drives the AlreDex main form through its menus and tree context menu, then checks the shared
''' TcEngine data that the clicks build, delete, save, reopen and compute. NewForm shows a form and
''' starts a new project. FormWithOnePath builds a one-path project on top of that through
''' PickFromTreeMenu. AnswerDialog must be armed before any click that opens a modal dialog, because
''' that click does not return until the dialog closes. Project and report files go to the temp
''' folder strDir. TcEngine is shared by every form, so each test starts from NewForm or resets
''' NumWatersheds itself.
''' </summary>
Public Class JobTests

    ' The folder VCRAIN.DAT is copied to; under the test host it comes without the trailing separator TcEngine needs.
    Friend Shared ReadOnly strAppDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & Path.DirectorySeparatorChar
    Private ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "AlreDexTests") & Path.DirectorySeparatorChar

    Public Sub New()
        ' CreateDirectory does nothing when the folder already exists, so each test instance can
        ' call it.
        Directory.CreateDirectory(strDir)
    End Sub

    Private Function NewForm() As Form1
        Dim f As New Form1
        f.Show()
        ' RuleTests points TheAppDirectory at another folder, so every new form sets it back here.
        TcEngine.TheAppDirectory = strAppDir
        ' The tests count watersheds and paths from zero after this, so they rely on File > New
        ' emptying the shared project.
        f.MenuItemNew.PerformClick()
        Return f
    End Function

    ' Right-clicks a tree node (Nothing: empty space) through TreeView1's own mouse handlers, then picks
    ' the caption from the menu they built. An empty stand-in menu is shown, so nothing blocks.
    Private Sub PickFromTreeMenu(f As Form1, tn As TreeNode, strCaption As String)
        ' Lets the tree finish pending layout so that tn.Bounds is current.
        Application.DoEvents()
        ' A node whose Bounds start at (20, 40) is clicked at (22, 42), just inside its label. The
        ' fixed (100, 500) is taken to lie below every node.
        Dim pt As Point = If(tn Is Nothing, New Point(100, 500), New Point(tn.Bounds.X + 2, tn.Bounds.Y + 2))
        Dim e As New MouseEventArgs(MouseButtons.Right, 1, pt.X, pt.Y, 0)
        f.TreeView1.ContextMenu = New ContextMenu
        For Each strHandler In {"OnMouseDown", "OnMouseUp"}
            ' OnMouseDown and OnMouseUp are protected members of Control, so they are reached by
            ' reflection. Calling them raises MouseDown and then MouseUp, and Form1's handlers run
            ' as they would for a real right-click.
            GetType(Control).GetMethod(strHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TreeView1, {e})
        Next
        ' Single throws when no item, or more than one, has the caption, so a wrong caption fails
        ' the test instead of clicking nothing.
        f.ContextMenu1.MenuItems.Cast(Of MenuItem)().Single(Function(mi) mi.Text = strCaption).PerformClick()
    End Sub

    ' A timer answers the next modal dialog: it presses the button with the caption, or closes the
    ' dialog, which a file dialog reports as Cancel, when strButton is Nothing.
    Private Sub AnswerDialog(f As Form1, strButton As String)
        ' A Tick timer runs on the UI thread, and the modal dialog's message loop keeps pumping
        ' it. The 300 ms delay gives the menu click time to open the dialog.
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 ' Stopping first makes the handler run once, even if the dialog
                                 ' stays open.
                                 tmr.Stop()
                                 Dim frmDialog As Form = Application.OpenForms.Cast(Of Form)().Last(Function(frm) frm IsNot f)
                                 If strButton Is Nothing Then
                                     frmDialog.Close()
                                 Else
                                     ' Removing "&" drops the mnemonic marker, so a button
                                     ' captioned "&Yes" matches "Yes".
                                     AllControls(frmDialog).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = strButton).PerformClick()
                                 End If
                             End Sub
        tmr.Start()
    End Sub

    ' Picks File > Open. The dialog starts in the folder of OpenFileDialog1.FileName with that name
    ' filled in.
    Private Sub OpenFromMenu(f As Form1, blnCancel As Boolean)
        ' Armed before the click, because PerformClick blocks until the dialog is answered.
        AnswerDialog(f, If(blnCancel, Nothing, "Open"))
        f.MenuItemOpen.PerformClick()
    End Sub

    Private Function AllControls(c As Control) As IEnumerable(Of Control)
        ' Depth-first: each child is followed by all its descendants, so buttons nested in panels
        ' are found too.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

    ' One watershed, sub-area and 600 ft overland path of 5 acres dropping 30 ft, built from the tree menu.
    Private Function FormWithOnePath() As Form1
        Dim f As Form1 = NewForm()
        PickFromTreeMenu(f, Nothing, "New Watershed")
        ' The menu captions carry the default names the new nodes get, 'Watershed' and then
        ' 'SubArea'.
        PickFromTreeMenu(f, f.TreeView1.Nodes(0), "New Sub-Area for Watershed 'Watershed'")
        PickFromTreeMenu(f, f.TreeView1.Nodes(0).Nodes(0), "New Flow Path for Sub-Area 'SubArea'")
        ' The values go straight into TcEngine by variable name and bypass the grids.
        With TcEngine.Watersheds(0).Areas(0).Paths(0)
            .SetVariable("Length", "600")
            .SetVariable("Top Elevation", "130")
            .SetVariable("Contributing Area", "5")
        End With
        Return f
    End Function

    <Fact>
    Public Sub TreeMenuAddsWatershedSubAreaAndFlowPath()
        Dim f As Form1 = FormWithOnePath()
        ' Adds a second path to the same sub-area. That path, at index 1, is expected to default
        ' to "Street".
        PickFromTreeMenu(f, f.TreeView1.Nodes(0).Nodes(0), "New Flow Path for Sub-Area 'SubArea'")
        PickFromTreeMenu(f, Nothing, "Collapse All")
        Assert.False(f.TreeView1.Nodes(0).IsExpanded)
        PickFromTreeMenu(f, Nothing, "Expand All")
        Assert.True(f.TreeView1.Nodes(0).Nodes(0).IsExpanded)
        Assert.Equal(1, TcEngine.NumWatersheds)
        Assert.Equal(2, TcEngine.Watersheds(0).Areas(0).NumPaths)
        Assert.Equal("Street", TcEngine.Watersheds(0).Areas(0).Paths(1).FlowType)
        Assert.Equal(2, f.TreeView1.Nodes(0).Nodes(0).Nodes.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteKeepsArraysDenseAndInTreeOrder()
        ' No form is used here, so the count is cleared directly instead of through File > New.
        TcEngine.NumWatersheds = 0
        ' Every sub-area goes into watershed 0 and every path into its sub-area 0. Watershed 0
        ' ends with SA SB SC, sub-area SA holds PA PB PC, and watersheds B and C stay empty.
        For Each strName In {"A", "B", "C"}
            TcEngine.AddWatershed(strName)
            TcEngine.Watersheds(0).AddSubArea(0, "S" & strName)
            TcEngine.Watersheds(0).Areas(0).AddFlowPath(0, 0, "P" & strName)
        Next
        ' Removes PA, which leaves PB and PC at indices 0 and 1.
        TcEngine.Watersheds(0).Areas(0).Paths(0).DeleteFlowPath(0, 0, 0)
        ' Called through SB with sub-area index 1, so SB goes and SC moves up to index 1.
        TcEngine.Watersheds(0).Areas(1).DeleteSubArea(0, 1)
        ' Removes B. D is then appended at index 2, and "A C D" shows the gap was closed up.
        TcEngine.Watersheds(1).DeleteWatershed(1)
        TcEngine.AddWatershed("D")
        Assert.Equal("A C D", String.Join(" ", TcEngine.Watersheds.Take(TcEngine.NumWatersheds).Select(Function(w) w.WatershedName)))
        Assert.Equal("SA SC", String.Join(" ", TcEngine.Watersheds(0).Areas.Take(2).Select(Function(s) s.AreaName)))
        Assert.Equal("PB PC", String.Join(" ", TcEngine.Watersheds(0).Areas(0).Paths.Take(2).Select(Function(p) p.PathName)))
        ' There is no assert, so the test passes as long as saving the compacted arrays does not
        ' throw.
        TcEngine.SaveFile(strDir & "deleted.vtc")
    End Sub

    <Fact>
    Public Sub DeletingTheLastNodeLeavesNothingSelected()
        Dim f As Form1 = FormWithOnePath()
        ' The delete is expected to ask for confirmation and to go ahead only on Yes.
        AnswerDialog(f, "Yes")
        PickFromTreeMenu(f, f.TreeView1.Nodes(0).Nodes(0).Nodes(0), "Delete Flow Path 'FlowPath'")
        Assert.Equal(0, TcEngine.Watersheds(0).Areas(0).NumPaths)
        Assert.Equal("Flow Path Data (none selected)", f.gbFlowPath.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub SavedFileOpensWithSameTreeAndValues()
        Dim f As Form1 = FormWithOnePath()
        f.txtEngineer.Text = "R. Hydro"
        ' No dialog is armed, so the test relies on Save writing to this name without showing the
        ' dialog.
        f.SaveFileDialog1.FileName = strDir & "trip.vtc"
        f.MenuItemSave.PerformClick()
        f.Close()

        ' Starting a new project first means the values asserted next can only come from the file.
        f = NewForm()
        f.OpenFileDialog1.FileName = strDir & "trip.vtc"
        OpenFromMenu(f, False)
        Assert.Equal("R. Hydro", f.txtEngineer.Text)
        Assert.Equal(Date.Today, TcEngine.Today.Date)
        Assert.Equal("FlowPath", f.TreeView1.Nodes(0).Nodes(0).Nodes(0).Text)
        Assert.Equal(600, TcEngine.Watersheds(0).Areas(0).Paths(0).Length)
        f.Close()
    End Sub

    <Fact>
    Public Sub OpenCancelKeepsProjectAndOpenClearsSelection()
        Dim f As Form1 = FormWithOnePath()
        f.SaveFileDialog1.FileName = strDir & "keep.vtc"
        f.MenuItemSave.PerformClick()
        f.OpenFileDialog1.FileName = strDir & "keep.vtc"
        ' Opens keep.vtc once so that it is the current project before the cancelled open.
        OpenFromMenu(f, False)
        f.TreeView1.SelectedNode = f.TreeView1.Nodes(0).Nodes(0).Nodes(0)
        f.txtEngineer.Text = "Edited"
        ' Cancelling must leave the edited engineer name in TcEngine.
        OpenFromMenu(f, True)
        Assert.Equal("Edited", TcEngine.EngineerName)
        ' The opened project has nothing selected, so the watershed box renames nothing.
        OpenFromMenu(f, False)
        Assert.Equal("Flow Path Data (none selected)", f.gbFlowPath.Text)
        f.txtWatershed.Text = "Renamed"
        Assert.Equal("Watershed", TcEngine.Watersheds(0).WatershedName)
        f.Close()
    End Sub

    <Fact>
    Public Sub ComputeWritesOutFileAndShowsResults()
        Dim f As Form1 = FormWithOnePath()
        f.SaveFileDialog1.FileName = strDir & "job.vtc"
        ' The report is expected beside the project file, with .out in place of .vtc.
        TcEngine.FilePathAndName = f.SaveFileDialog1.FileName
        f.MenuItemCompute.PerformClick()
        Dim strOut As String = File.ReadAllText(strDir & "job.out")
        ' The figures agree with Q = C I A for the 5-acre path: 0.581 × 3.051 × 5 ≈ 8.86. The
        ' report's 8.87 differs only in the last digit, as rounding would cause.
        Assert.Contains("Tc: 11.019 Minutes", strOut)
        Assert.Contains("Intensity (in/hr): 3.051", strOut)
        Assert.Contains("C Total: 0.581", strOut)
        Assert.Contains("Q Total (cfs): 8.87", strOut)
        ' Single also checks that exactly one Results window was opened.
        Dim frmResults As Results = Application.OpenForms.OfType(Of Results)().Single()
        Assert.Contains("Q Total (cfs): 8.87", frmResults.ResultsBox.Text)
        frmResults.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub ViewReportShowsLastReport()
        Dim f As Form1 = NewForm()
        ' The report is written by hand, so View Report must show the existing .out file without
        ' computing.
        File.WriteAllText(strDir & "last.out", "Tc: 12.5 Minutes")
        f.SaveFileDialog1.FileName = strDir & "last.vtc"
        TcEngine.FilePathAndName = f.SaveFileDialog1.FileName
        f.MenuItemViewReport.PerformClick()
        Dim frmResults As Results = Application.OpenForms.OfType(Of Results)().Single()
        Assert.Contains("Tc: 12.5 Minutes", frmResults.ResultsBox.Text)
        frmResults.Close()
        f.Close()
    End Sub

End Class
