''' <summary>
''' The program's main window: the open project's operations in run order, and the menus that reach
''' every form.
''' </summary>
Public Class FormMain
    Public pProj As CProject 'the open project

    Public Sub New()
        InitializeComponent()
        NewProject()
    End Sub

    ''' <summary>
    ''' Starts a new project with the defaults Project Info gives one, on the first curve set.
    ''' </summary>
    Public Sub NewProject()
        pProj = New CProject
        pProj.strProjectName = "enter project name"
        pProj.strInput = "untitled.vin"
        pProj.strPathType = "Relative"
        pProj.intJobNum = 1
        pProj.intStartNum = 1
        pProj.intPrevStartNum = 1
        pProj.intDays = 4
        pProj.intStorm = 100
        pProj.ReloadIniFile()
        If pProj.arrCurveGroups.Count > 0 Then
            pProj.strUseCurveSet = CStr(pProj.arrCurveGroups(0))
        End If
        UpdateList()
    End Sub

    Public Sub UpdateList()
        Dim i As Integer
        lstOps.Items.Clear()
        For i = 0 To pProj.arrData.Count - 1
            lstOps.Items.Add(pProj.arrData(i))
        Next
        Me.Text = "LorroLin - " & pProj.strProjectName
    End Sub

    Friend OpenDlg As New OpenFileDialog With {.Filter = "LorroLin Project (*.vin)|*.vin|All Files (*.*)|*.*"}
    Friend SaveDlg As New SaveFileDialog With {.Filter = "LorroLin Project (*.vin)|*.vin", .DefaultExt = "vin"}

    ''' <summary>
    ''' Asks to save unsaved changes first. False when the user cancels, here or in Save As.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        If Not pProj.blnIsDirty Then Return True
        Select Case MsgBox("Do you want to save the changes to " & pProj.strInput & "?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "LorroLin")
            Case MsgBoxResult.Yes
                Return SaveProject(False)
            Case MsgBoxResult.No
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Save As, and Save of a project that has no file yet, ask for the file name.
    ''' </summary>
    Private Function SaveProject(ByVal blnAsk As Boolean) As Boolean
        If blnAsk Or pProj.strProjectPath.Length = 0 Then
            SaveDlg.FileName = pProj.strInput
            If SaveDlg.ShowDialog() <> DialogResult.OK Then Return False
            pProj.strInput = SaveDlg.FileName
        End If
        pProj.SaveProject(pProj.strInput)
        Return True
    End Function

    Private Sub mnuNew_Click(sender As Object, e As EventArgs) Handles mnuNew.Click
        If SaveChanges() Then NewProject()
    End Sub

    ''' <summary>
    ''' The file is read into a new project, so one that is not a project leaves the open one as it is.
    ''' </summary>
    Private Sub mnuOpen_Click(sender As Object, e As EventArgs) Handles mnuOpen.Click
        Dim pNew As New CProject
        If Not SaveChanges() OrElse OpenDlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Not pNew.OpenProject(OpenDlg.FileName) Then
            MsgBox(OpenDlg.FileName & " is not a LorroLin project.", MsgBoxStyle.Exclamation, "Open Project")
            Exit Sub
        End If
        pProj = pNew
        pProj.ReloadIniFile()
        UpdateList()
    End Sub

    Private Sub mnuSave_Click(sender As Object, e As EventArgs) Handles mnuSave.Click
        SaveProject(False)
    End Sub

    Private Sub mnuSaveAs_Click(sender As Object, e As EventArgs) Handles mnuSaveAs.Click
        SaveProject(True)
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not SaveChanges()
    End Sub

    Private Sub FormMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' First start: the ini has no working directory yet.
        If pProj.GetWorkDirectory.Length = 0 Then
            mnuDirectory_Click(sender, e)
        End If
    End Sub

    Private Sub mnuProjectInfo_Click(sender As Object, e As EventArgs) Handles mnuProjectInfo.Click
        Dim f As New FormProjectInfo
        f.SetProject(pProj)
        f.ShowDialog()
        If f.blnOk Then
            pProj = f.pProj
        End If
        ' A Renumber changes the listed operations even when the dialog is then cancelled.
        If f.pProj.blnIsDirty Then pProj.blnIsDirty = True
        ' Renumber acts on the listed operations at once, so the list is redrawn either way.
        UpdateList()
    End Sub

    Private Sub mnuHydros_Click(sender As Object, e As EventArgs) Handles mnuHydros.Click
        Dim f As New FormHydros
        If f.SetupForm(pProj) Then
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The new operation goes after the selected one (at the end when none is), numbered one past
    ''' the operation before it.
    ''' </summary>
    Private Sub mnuAdd_Click(sender As Object, e As EventArgs) Handles mnuAdd.Click
        Dim fAdd As New FormAdd
        Dim fSub As New FormSubarea
        Dim pSub As COpsSubarea = Nothing
        Dim intPlace As Integer = lstOps.SelectedIndex + 1
        Dim intId As Long = pProj.intStartNum

        If intPlace = 0 Then intPlace = pProj.arrData.Count
        If intPlace > 0 Then intId = CType(pProj.arrData(intPlace - 1), COpsSubarea).intId + 1
        fAdd.SetupForm(pProj)
        fAdd.ShowDialog()
        If Not fAdd.blnOk Then Exit Sub
        If fAdd.strObject = "COPY" Then
            For Each pOp As COpsSubarea In pProj.arrData
                If pOp.intId = fAdd.intId Then
                    pSub = New COpsSubarea(pOp)
                    Exit For
                End If
            Next
            pSub.intId = intId
            fSub.SetupForm(pSub, pProj, intId)
        Else
            fSub.SetupForm(Nothing, pProj, intId, Array.IndexOf(New String() {"SUBAREA", "PLACE HOLD", "CONFLUENCE", "DIVERT", "IMPORT"}, fAdd.strObject))
        End If
        fSub.ShowDialog()
        If fSub.blnSave Then
            pProj.arrData.Insert(intPlace, fSub.pSubarea)
            pProj.blnIsDirty = True
            UpdateList()
            lstOps.SelectedIndex = intPlace
        End If
    End Sub

    Private Sub mnuEdit_Click(sender As Object, e As EventArgs) Handles mnuEdit.Click, lstOps.DoubleClick
        Dim intPlace As Integer = lstOps.SelectedIndex
        Dim fSub As New FormSubarea
        Dim pSub As COpsSubarea

        If intPlace < 0 Then Exit Sub
        pSub = pProj.arrData(intPlace)
        fSub.SetupForm(pSub, pProj, pSub.intId)
        fSub.ShowDialog()
        If fSub.blnSave Then
            pProj.arrData(intPlace) = fSub.pSubarea
            pProj.blnIsDirty = True
            UpdateList()
            lstOps.SelectedIndex = intPlace
        End If
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As EventArgs) Handles mnuDelete.Click
        Dim intPlace As Integer = lstOps.SelectedIndex

        If intPlace < 0 Then Exit Sub
        If MsgBox("Do you want to delete model operation " & CType(pProj.arrData(intPlace), COpsSubarea).intId & "?", MsgBoxStyle.YesNo, "Warning! Deleting Data") = MsgBoxResult.Yes Then
            pProj.arrData.RemoveAt(intPlace)
            pProj.blnIsDirty = True
            UpdateList()
        End If
    End Sub

    Private Sub mnuUp_Click(sender As Object, e As EventArgs) Handles mnuUp.Click
        MoveOperation(-1)
    End Sub

    Private Sub mnuDown_Click(sender As Object, e As EventArgs) Handles mnuDown.Click
        MoveOperation(1)
    End Sub

    Private Sub MoveOperation(ByVal intStep As Integer)
        Dim intPlace As Integer = lstOps.SelectedIndex
        Dim pHold As Object

        If intPlace < 0 Or intPlace + intStep < 0 Or intPlace + intStep >= pProj.arrData.Count Then Exit Sub
        pHold = pProj.arrData(intPlace)
        pProj.arrData(intPlace) = pProj.arrData(intPlace + intStep)
        pProj.arrData(intPlace + intStep) = pHold
        pProj.blnIsDirty = True
        UpdateList()
        lstOps.SelectedIndex = intPlace + intStep
    End Sub

    ''' <summary>
    ''' Writes GalreRix.dat from the project into the work directory and runs it, unless an
    ''' operation has a fatal error.
    ''' </summary>
    Private Sub mnuRunModel_Click(sender As Object, e As EventArgs) Handles mnuRunModel.Click
        pProj.WriteModelFile(pProj.GetWorkDirectory & "\GalreRix.dat")
        If pProj.pErrors.GetMaxError = CError.ERROR_TYPE.FATAL Then
            ShowErrors(pProj.pErrors)
        Else
            RunModelFile()
        End If
    End Sub

    ''' <summary>
    ''' Runs the engine on the GalreRix.dat in the work directory, writes the report from its tapes
    ''' (blnRun22 for a GalreRix 2.2 deck run as it is) and shows the run's errors and warnings. The
    ''' intermediate files are removed afterwards unless the ini's debug setting is on.
    ''' </summary>
    Public Sub RunModelFile(Optional ByVal blnRun22 As Boolean = False)
        Dim strWork As String = pProj.GetWorkDirectory
        Dim strFile As String = pProj.strOutput
        Dim pOut As COutputFile
        Dim pInfo As ProcessStartInfo
        Dim i As Integer

        If pProj.strPathType = "Relative" Then strFile = Path.Combine(pProj.strProjectPath, strFile)
        For i = 4 To 7
            File.Delete(strWork & "\TAPE0" & i)
        Next
        Try
            pInfo = New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GalreRix.exe"))
            pInfo.WorkingDirectory = strWork
            pInfo.UseShellExecute = False
            Process.Start(pInfo).WaitForExit()
        Catch ex As Exception
            MsgBox("Unable to run GalreRix.exe: " & ex.Message, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try
        For Each pSub As COpsSubarea In pProj.arrData
            pSub.pResults = Nothing
            pSub.pResults2 = Nothing
            If pSub.pReservoir IsNot Nothing Then pSub.pReservoir.pResults = Nothing
        Next
        pOut = New COutputFile(pProj)
        pOut.CreateOutput(strFile, pProj, blnRun22)
        If pOut.pErrors.GetErrorCount > 0 Then ShowErrors(pOut.pErrors)
        If Not pProj.IsDebugOn Then
            For i = 4 To 7
                File.Delete(strWork & "\TAPE0" & i)
            Next
            File.Delete(strWork & "\GalreRix.dat")
        End If
    End Sub

    Public Sub ShowErrors(ByVal pErrors As CErrorList)
        Dim f As New FormErrors
        f.SetErrors(pErrors, pProj)
        f.ShowDialog()
    End Sub

    Private Sub mnuViewHydros_Click(sender As Object, e As EventArgs) Handles mnuViewHydros.Click
        Dim f As New FormViewHydros
        f.SetupForm(pProj)
        f.ShowDialog()
    End Sub

    Private Sub mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click
        Dim f As New FormOptions
        f.ShowDialog()
        pProj.ReloadIniFile()
    End Sub

    Private Sub mnuDirectory_Click(sender As Object, e As EventArgs) Handles mnuDirectory.Click
        Dim f As New FormDirectory
        f.ShowDialog()
        pProj.ReloadIniFile()
    End Sub

    ''' <summary>
    ''' A new project from a GalreRix 2.2 deck; a FATAL decode error keeps the open project.
    ''' </summary>
    Private Sub mnuImport22_Click(sender As Object, e As EventArgs) Handles mnuImport22.Click
        Dim dlg As New OpenFileDialog With {.Filter = "GalreRix 2.2 Model (*.dat;*.in)|*.dat;*.in|All Files (*.*)|*.*", .Title = "Import GalreRix 2.2 Model"}
        Dim pOld As CProject = pProj

        If Not SaveChanges() OrElse dlg.ShowDialog <> DialogResult.OK Then Exit Sub
        NewProject()
        pProj.ImportGalreRix22(dlg.FileName)
        If pProj.pErrors.GetErrorCount > 0 Then ShowErrors(pProj.pErrors)
        If pProj.pErrors.GetMaxError = CError.ERROR_TYPE.FATAL Then pProj = pOld
        UpdateList()
    End Sub

    ''' <summary>
    ''' Runs a GalreRix 2.2 deck as it is: no import and no error checking, the report says so.
    ''' </summary>
    Private Sub mnuRun22_Click(sender As Object, e As EventArgs) Handles mnuRun22.Click
        Dim dlg As New OpenFileDialog With {.Filter = "GalreRix 2.2 Model (*.dat;*.in)|*.dat;*.in|All Files (*.*)|*.*", .Title = "Run GalreRix 2.2 Model File"}

        If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
        File.Copy(dlg.FileName, pProj.GetWorkDirectory & "\GalreRix.dat", True)
        RunModelFile(True)
    End Sub

    Private Sub mnuContents_Click(sender As Object, e As EventArgs) Handles mnuContents.Click
        Help.ShowHelp(Me, Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm")
    End Sub
End Class
