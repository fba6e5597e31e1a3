' Lets the user edit a project's settings, notes, output and hydrograph file names, storm,
' override flag, path type and rain curve choices. SetProject must run first: it fills the working
' copy pProj from an existing project or from defaults, reloads the rain curve list and fills
' every control. The note buttons, file buttons and curve-set menu then edit pProj while the form
' is open. cmdOk_Click validates the inputs, writes the controls back into pProj, sets blnOk and
' closes the form, so the caller reads pProj only when blnOk is True. UpdateCurves rebuilds the
' four rain menus whenever the selected curve set changes.
Imports System.IO

Public Class FormProjectInfo

    ''' <summary>
    ''' Working project built by SetProject and read or written by every handler below, so it must
    ''' be set before the user can click anything.
    ''' </summary>
    Public pProj As CProject
    ''' <summary>
    ''' Set to True only in cmdOk_Click after ValidateData passes; any other way of closing leaves
    ''' it False.
    ''' </summary>
    Public blnOk As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The help file is looked for in the same folder as the running executable.
        HelpProv.HelpNamespace = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"

        ' Add any initialization after the InitializeComponent() call.
        cmbStorm.Items.Clear()
        ' The order of these entries is the index map that SetProject and cmdOk_Click use: 0=10,
        ' 1=25, 2=50, 3=100 year.
        cmbStorm.Items.Add("10 year")
        cmbStorm.Items.Add("25 year")
        cmbStorm.Items.Add("50 year")
        cmbStorm.Items.Add("100 year")


        cmbStorm.SelectedIndex = 3
        ' The Tc output controls are hidden; SetProject still fills txtTcOut, but cmdOk_Click
        ' never reads it back.
        Label6.Hide()
        txtTcOut.Hide()
        cmdTCOut.Hide()


    End Sub

    ''' <summary>
    ''' Builds the working project from pProject, or from defaults when pProject is Nothing. It then
    ''' fills the controls. The curve-set list is built before the rain menus, and the rain curve
    ''' data is loaded before those menus.
    ''' </summary>
    Public Sub SetProject(ByVal pProject As CProject)

        ' code to set up the project form from a project file.

        ' set up temp project working file.
        pProj = New CProject
        Dim i As Long
        Dim blnCanOverride As Boolean

        If Not (pProject Is Nothing) Then

            ' blnCanOverride stays False for a new project, so with blnOverride also False the
            ' override box ends up hidden and disabled.
            blnCanOverride = pProject.IsOverrideOn

            ' copy simple data
            pProj.strProjectName = pProject.strProjectName
            pProj.strInput = pProject.strInput
            pProj.strOutput = pProject.strOutput
            pProj.strImpHydroFile = pProject.strImpHydroFile
            pProj.strTCOutput = pProject.strTCOutput
            pProj.intDays = pProject.intDays
            pProj.intJobNum = pProject.intJobNum
            pProj.intStartNum = pProject.intStartNum
            pProj.intPrevStartNum = pProject.intPrevStartNum
            pProj.intStorm = pProject.intStorm
            pProj.blnOverride = pProject.blnOverride
            pProj.strPathType = pProject.strPathType
            pProj.strProjectPath = pProject.strProjectPath
            pProj.strFileTitle = pProject.strFileTitle


            ' copy notes
            For i = 0 To pProject.arrDesc.Count - 1
                ' Notes are appended in their original order; the add, edit, move and delete
                ' handlers below work on pProj.arrDesc.
                pProj.arrDesc.Add(pProject.arrDesc.Item(CInt(i)))
            Next i

            ' loop through rain data and copy
            For i = 0 To pProject.arrData.Count - 1
                pProj.arrData.Add(pProject.arrData.Item(CInt(i)))
            Next i

            ' choose current selected curve set
            Dim intSelect As Long
            Dim SetInfo As CCurveInfo

            intSelect = -1
            pProj.strUseCurveSet = pProject.strUseCurveSet

            For i = 0 To pProject.arrCurveGroups.Count - 1

                ' Groups and their names are appended together, so group i, name i and combo item
                ' i share one index.
                pProj.arrCurveGroups.Add(pProject.arrCurveGroups.Item(CInt(i)))
                pProj.arrCurveGroupNames.Add(pProject.arrCurveGroupNames.Item(CInt(i)))

                ' The label is built in the seq:id:desc form with seq 0, and the group code is
                ' passed alongside it.
                SetInfo = New CCurveInfo(CType("0:X:" & pProject.arrCurveGroupNames.Item(CInt(i)), String), CType(pProject.arrCurveGroups.Item(CInt(i)), String))
                cmbCurveSet.Items.Add(SetInfo)

                ' check if this one is currently selected
                If (pProject.strUseCurveSet = pProject.arrCurveGroups.Item(CInt(i))) Then
                    intSelect = i
                End If

            Next

            ' A curve set missing from the list falls back to the first one.
            If intSelect < 0 And cmbCurveSet.Items.Count > 0 Then intSelect = 0
            If intSelect >= 0 Then
                ' Setting SelectedIndex fires cmbCurveSet_SelectedIndexChanged and so
                ' UpdateCurves. At this point strRain1-4 and the reloaded curve list are not set
                ' yet, so the menus that count come from the later UpdateCurves call.
                cmbCurveSet.SelectedIndex = CType(intSelect, Integer)
            End If

            pProj.strRain1 = pProject.strRain1
            pProj.strRain2 = pProject.strRain2
            pProj.strRain3 = pProject.strRain3
            pProj.strRain4 = pProject.strRain4

        Else

            ' make up defaults
            pProj.strProjectName = "enter project name"
            pProj.strInput = "untitled.vin"
            pProj.strOutput = ""
            pProj.strImpHydroFile = ""
            pProj.strTCOutput = ""
            pProj.intJobNum = 1
            pProj.intStartNum = 1
            pProj.intPrevStartNum = 1
            pProj.intDays = 4
            pProj.intStorm = 100
            pProj.blnOverride = False
            pProj.strPathType = "Relative"
            pProj.strRain1 = ""
            pProj.strRain2 = ""
            pProj.strRain3 = ""
            pProj.strRain4 = ""


        End If

        ' load any rain data from the Rainzones.evp file for new menu lookups, replacing any data in the project.
        pProj.ReloadIniFile()


        ' update screen
        txtProject.Text = pProj.strProjectName
        txtOutput.Text = pProj.strOutput
        txtHydroFile.Text = pProj.strImpHydroFile
        txtTcOut.Text = pProj.strTCOutput
        txtJobNum.Text = CStr(pProj.intJobNum)
        txtStartNum.Text = CStr(pProj.intStartNum)
        ' Any storm value other than 10, 25, 50 or 100 shows as 10 year. For example, intStorm 5
        ' would be saved as 10 when OK is pressed.
        Select Case pProj.intStorm
            Case 10
                cmbStorm.SelectedIndex = 0
            Case 25
                cmbStorm.SelectedIndex = 1
            Case 50
                cmbStorm.SelectedIndex = 2
            Case 100
                cmbStorm.SelectedIndex = 3
            Case Else
                cmbStorm.SelectedIndex = 0
        End Select

        chkOverride.Checked = pProj.blnOverride
        ' If override is allowed, the box is shown and editable. If not, the box is shown
        ' read-only when override is already on, and hidden when it is off.
        If blnCanOverride Then
            ' allow user to change
            chkOverride.Visible = True
            chkOverride.Enabled = True
        Else
            ' prevent user from changing
            If pProj.blnOverride Then
                chkOverride.Visible = True
                chkOverride.Enabled = False
            Else
                chkOverride.Visible = False
                chkOverride.Enabled = False
            End If
        End If

        ' UpdateTypeDesc is called directly so the description and the New Hydrograph button match
        ' the path type even if setting Text raises no change event.
        cmbPathType.Text = pProj.strPathType
        UpdateTypeDesc()

        UpdateList()

        UpdateCurves()

        ' This runs after the rain menus are filled.
        pProj.UpdateAssignedMassCurves()

    End Sub

    ''' <summary>
    ''' Splits each rain curve entry of the form seq:id:desc and adds it to the menus its seq
    ''' allows. Seq 0 goes to all four menus, and 1-4 go to that menu only. For example, "2:K7:Wet"
    ''' is added only to cmbRain2, with id K7.
    ''' </summary>
    Private Sub LoadRainMenus()


        Dim sTemp, sTemp1, sSeq, sCurveId, sDes As String
        Dim lSelect As Long
        Dim intWord As Short
        Dim cl As New CUtils

        sTemp1 = ""
        If Not (pProj Is Nothing) Then

            For lSelect = 0 To pProj.arrRainCurveNames.Count - 1

                sTemp = pProj.arrRainCurveNames.Item(CType(lSelect, Integer))

                ' string is formatted seq#:id:desc
                intWord = cl.GetWord(sTemp, sTemp1, 0, ":")
                sSeq = sTemp1

                intWord = cl.GetWord(sTemp, sTemp1, intWord, ":")
                sCurveId = sTemp1

                intWord = cl.GetWord(sTemp, sTemp1, intWord, ":") 'get name from string
                sDes = sTemp1

                ' sort these to the appropriate rain menu
                If sSeq = "0" Or sSeq = "1" Then
                    cmbRain1.Items.Add(New RainMenuItem(sDes, sCurveId))
                End If
                If sSeq = "0" Or sSeq = "2" Then
                    cmbRain2.Items.Add(New RainMenuItem(sDes, sCurveId))
                End If
                If sSeq = "0" Or sSeq = "3" Then
                    cmbRain3.Items.Add(New RainMenuItem(sDes, sCurveId))
                End If
                If sSeq = "0" Or sSeq = "4" Then
                    cmbRain4.Items.Add(New RainMenuItem(sDes, sCurveId))
                End If

            Next lSelect

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the list box from pProj.arrDesc. Clearing the list drops the selection, so the
    ''' following CheckButtons call disables Edit, Delete, Up and Down until a row is picked again.
    ''' </summary>
    Private Sub UpdateList()

        Dim i As Long
        Dim sText As String

        lstDesc.Items.Clear()

        For i = 0 To pProj.arrDesc.Count - 1
            sText = CType(pProj.arrDesc.Item(CInt(i)), String)
            lstDesc.Items.Add(sText)
        Next i

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' add a desc. line
        Dim sText As String

        ' InputBox returns an empty string on Cancel. Because the test needs more than one
        ' character, both Cancel and one-character entries add nothing.
        sText = InputBox("Enter a Project Description or Note.  Each line is limited to 100 characters.  Any lines exceeding 100 characters will be truncated.", "Project Info")

        If sText.Length > 1 Then
            ' Longer entries keep only their first 120 characters; for example, a 150-character
            ' note is stored as its first 120.
            If sText.Length > 120 Then
                sText = sText.Remove(120)
            End If
            pProj.arrDesc.Add(sText)
        End If

        UpdateList()
        CheckButtons()

    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click

        Dim sText As String
        Dim lIndex As Long

        ' edit a desc. line
        If lstDesc.SelectedIndex >= 0 Then
            lIndex = lstDesc.SelectedIndex
            sText = CType(lstDesc.SelectedItem, String)

            ' The current text is offered for editing; Cancel returns an empty string, which
            ' leaves the stored note unchanged.
            sText = InputBox("Edit a Project Description or Note.  Each line is limited to 100 characters.  Any lines exceeding 100 characters will be truncated.", "Project Info", sText)

            If sText.Length > 1 Then
                If sText.Length > 120 Then
                    sText = sText.Remove(120)
                End If
                pProj.arrDesc.Item(CInt(lIndex)) = sText
            End If
            UpdateList()
            CheckButtons()
        End If

    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click

        Dim sText As String
        Dim lIndex As Long

        ' move up an item
        If lstDesc.SelectedIndex > 0 Then
            lIndex = lstDesc.SelectedIndex

            ' swap rows.
            sText = CType(pProj.arrDesc.Item(CInt(lIndex)), String)
            pProj.arrDesc.Item(CInt(lIndex)) = pProj.arrDesc.Item(CInt(lIndex - 1))
            pProj.arrDesc.Item(CInt(lIndex - 1)) = sText
            UpdateList()
            CheckButtons()
        End If

    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click

        Dim sText As String
        Dim lIndex As Long

        ' move down an item
        If lstDesc.SelectedIndex >= 0 And lstDesc.SelectedIndex < lstDesc.Items.Count - 1 Then
            lIndex = lstDesc.SelectedIndex

            ' swap rows.
            sText = CType(pProj.arrDesc.Item(CInt(lIndex)), String)
            pProj.arrDesc.Item(CInt(lIndex)) = pProj.arrDesc.Item(CInt(lIndex + 1))
            pProj.arrDesc.Item(CInt(lIndex + 1)) = sText
            UpdateList()
            CheckButtons()
        End If


    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        Dim sText As String
        Dim lIndex As Long

        ' delete a desc. line
        If lstDesc.SelectedIndex >= 0 Then
            lIndex = lstDesc.SelectedIndex
            sText = CType(lstDesc.SelectedItem, String)

            ' Choosing Cancel keeps the note, but the list is still rebuilt and its selection
            ' cleared.
            If MsgBox("Do you want to delete this description or note?", MsgBoxStyle.OkCancel, "Warning") = MsgBoxResult.Ok Then
                pProj.arrDesc.RemoveAt(CInt(lIndex))
            End If

            UpdateList()
            CheckButtons()
        End If

    End Sub

    ''' <summary>
    ''' In Relative mode a name-only dialog is used. In any other mode a full save dialog is used
    ''' and the path is kept as chosen.
    ''' </summary>
    Private Sub cmdOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutput.Click
        ' user wants to pick or change the name and location of the model output file.

        Dim sTemp As String
        Dim cl As New CUtils
        If cmbPathType.Text = "Relative" Then
            Dim DlgBox As New FormOutput

            ' A stored path with a drive or folder part is reduced to its file name before it is
            ' shown in the Relative dialog.
            If pProj.strOutput.Contains(":") Or pProj.strOutput.Contains("\") Then
                DlgBox.SetName(cl.GetFileName(pProj.strOutput))
            Else
                DlgBox.SetName(pProj.strOutput)
            End If

            ' Whatever strOutName holds after the dialog closes is stored, with no check of the
            ' dialog result.
            DlgBox.ShowDialog()
            pProj.strOutput = DlgBox.strOutName
            txtOutput.Text = pProj.strOutput

        Else
            SaveFileDlg.Filter = "GalreRix Output Files (*.out)|*.out|All Files (*.*)|*.*"


            ' The default output name is the input file name with its extension removed.
            SaveFileDlg.FileName = cl.RemoveExt(pProj.strInput)
            SaveFileDlg.Title = "Save Model Output As"

            If SaveFileDlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                sTemp = SaveFileDlg.FileName
                pProj.strOutput = sTemp
                txtOutput.Text = sTemp
            End If
        End If

        cl = Nothing

    End Sub

    ''' <summary>
    ''' Checks, in order, the path characters, the job number and the subarea start number. The
    ''' first failure shows a message, moves focus to the field at fault and returns False; only a
    ''' full pass returns True.
    ''' </summary>
    Private Function ValidateData() As Boolean

        'validate data
        'jobnum must be numeric 1-999,999
        'subarea start must be numeric 1-99,000

        If cmbPathType.Text = "Relative" Then
            ' Relative names may not hold a folder or drive part. For example, "C:\run\a.out"
            ' fails and "a.out" passes.
            If txtOutput.Text.Contains("\") = True Or txtOutput.Text.Contains(":") = True Then
                MsgBox("Output File name contains illegial characters for the Relative Path Type.  Please select a new file name")
                cmdOutput.Focus()
                Return False
            End If

            If txtHydroFile.Text.Contains("\") = True Or txtHydroFile.Text.Contains(":") = True Then
                MsgBox("Import Hydrograph File name contains illegial characters for the Relative Path Type.  Please select a new file name")
                cmdHydroFile.Focus()
                Return False
            End If
        Else
            If txtOutput.Text.Contains("*") = True Then
                MsgBox("Output File name contains illegial characters for the Absolute Path Type.  Please select a new file name")
                cmdOutput.Focus()
                Return False
            End If

            If txtHydroFile.Text.Contains("*") = True Then
                MsgBox("Import Hydrograph File name contains illegial characters for the Absolute Path Type.  Please select a new file name")
                cmdHydroFile.Focus()
                Return False
            End If
        End If

        Dim lTemp As Long

        If Not IsNumeric(txtJobNum.Text) Then
            MsgBox("Job Number must be numeric value between 1 and 999999", MsgBoxStyle.OkOnly, "Error")
            txtJobNum.Focus()

            Return False
        Else
            ' IsNumeric also accepts decimals, and CLng rounds them. For example, "12.7" becomes
            ' 13, which is in range.
            lTemp = CLng(txtJobNum.Text)
            If (lTemp < 1 Or lTemp > 999999) Then
                MsgBox("Job Number must be numeric value between 1 and 999999", MsgBoxStyle.OkOnly, "Error")
                txtJobNum.Focus()

                Return False
            End If
        End If

        If Not IsNumeric(txtStartNum.Text) Then
            MsgBox("Subarea Start Number must be numeric value between 1 and 99999", MsgBoxStyle.OkOnly, "Error")
            txtStartNum.Focus()

            Return False
        Else
            lTemp = CLng(txtStartNum.Text)
            ' Start numbers from 1 to 99000 are allowed; for example, 99500 is rejected here.
            If (lTemp < 1 Or lTemp > 99000) Then
                MsgBox("Subarea Start Number must be numeric value between 1 and 99000", MsgBoxStyle.OkOnly, "Error")
                txtStartNum.Focus()

                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Commits the controls into pProj only when validation passes; otherwise the form stays open
    ''' with pProj untouched by this click.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' save data

        Dim lSetIndex As Long
        Dim SetInfo As CCurveInfo

        If ValidateData() Then

            ' A curve set must be selected. lSetIndex indexes arrCurveGroups, whose order matches
            ' cmbCurveSet's items as added in SetProject.
            lSetIndex = cmbCurveSet.SelectedIndex
            pProj.intJobNum = CLng(txtJobNum.Text)
            pProj.intStartNum = CLng(txtStartNum.Text)
            pProj.strProjectName = txtProject.Text
            pProj.strOutput = txtOutput.Text

            ' This is the inverse of the storm mapping in SetProject.
            Select Case cmbStorm.SelectedIndex
                Case 0
                    pProj.intStorm = 10
                Case 1
                    pProj.intStorm = 25
                Case 2
                    pProj.intStorm = 50
                Case 3
                    pProj.intStorm = 100
            End Select
            ' The operations are shared with the open project and run at its storm.
            For Each pSub As COpsSubarea In pProj.arrData
                pSub.intProjStorm = pProj.intStorm
            Next
            pProj.blnOverride = chkOverride.Checked

            pProj.strPathType = cmbPathType.Text

            ' store selected curve set
            pProj.strUseCurveSet = CType(pProj.arrCurveGroups.Item(CInt(lSetIndex)), String)

            ' go through and store data

            Dim nOffset As Short

            ' nOffset sets which menu index still counts as a real choice. For the VC2016 set it
            ' is 0, so index 0 (the None entry UpdateCurves puts first) stores an empty id and
            ' index 2 stores that item's curve id. For other sets it is -1, so index 0 is stored
            ' as well.
            nOffset = -1
            If pProj.strUseCurveSet = "VC2016" Then
                nOffset = 0
            End If


            pProj.strRain1 = ""

            If Me.cmbRain1.SelectedIndex > nOffset Then
                SetInfo = CType(Me.cmbRain1.SelectedItem, CCurveInfo)
                pProj.strRain1 = SetInfo.GetCurveId
            Else
                pProj.strRain1 = ""
            End If

            pProj.strRain2 = ""
            If Me.cmbRain2.SelectedIndex > nOffset Then
                SetInfo = CType(Me.cmbRain2.SelectedItem, CCurveInfo)
                pProj.strRain2 = SetInfo.GetCurveId
            Else
                pProj.strRain2 = ""
            End If

            pProj.strRain3 = ""
            If Me.cmbRain3.SelectedIndex > nOffset Then
                SetInfo = CType(Me.cmbRain3.SelectedItem, CCurveInfo)
                pProj.strRain3 = SetInfo.GetCurveId
            Else
                pProj.strRain3 = ""
            End If
            pProj.strRain4 = ""
            ' Menu 4 always starts with the None entry in UpdateCurves, so its index 0 always maps
            ' to an empty id whatever the curve set.
            If Me.cmbRain4.SelectedIndex > 0 Then
                SetInfo = CType(Me.cmbRain4.SelectedItem, CCurveInfo)
                pProj.strRain4 = SetInfo.GetCurveId
            Else
                pProj.strRain4 = ""
            End If

            ' The dirty flag and blnOk are set only here, after every field has been written back.
            blnOk = True
            pProj.blnIsDirty = True
            Me.Close()

        End If
    End Sub

    Private Sub lstDesc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDesc.DoubleClick

        ' A double-click edits the row under the cursor, using the same path as the Edit button.
        CheckButtons()

        cmdEdit_Click(sender, e)

    End Sub

    Private Sub lstDesc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDesc.SelectedIndexChanged

        CheckButtons()


    End Sub

    ''' <summary>
    ''' Enables all four note buttons when a row is selected. It then turns off Up on the first row
    ''' and Down on the last row. With one note selected, both are off. With an empty list the index
    ''' is -1, which equals Count-1, so Down is off as well.
    ''' </summary>
    Private Sub CheckButtons()

        If lstDesc.SelectedIndex >= 0 Then
            cmdEdit.Enabled = True
            cmdDelete.Enabled = True
            cmdUp.Enabled = True
            cmdDown.Enabled = True
        Else
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
            cmdUp.Enabled = False
            cmdDown.Enabled = False
        End If

        If lstDesc.SelectedIndex = 0 Then
            cmdUp.Enabled = False
        End If

        If lstDesc.SelectedIndex = lstDesc.Items.Count - 1 Then
            cmdDown.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' In Relative mode the chosen name is stored before the file is checked. A missing file is
    ''' created holding only the header line, and an existing file must start with that header. In
    ''' other modes the chosen file is checked first and stored only if its header matches.
    ''' </summary>
    Private Sub cmdHydroFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHydroFile.Click


        Dim sTemp As String
        Dim sFileName As String

        Dim cl As New CUtils
        If cmbPathType.Text = "Relative" Then
            Dim DlgBox As New FormHydroFileSelect
            If pProj.strImpHydroFile.Contains(":") Or pProj.strImpHydroFile.Contains("\") Then
                DlgBox.SetName(cl.GetFileName(pProj.strImpHydroFile))
            Else
                DlgBox.SetName(pProj.strImpHydroFile)
            End If

            DlgBox.ShowDialog()
            pProj.strImpHydroFile = DlgBox.strOutName
            txtHydroFile.Text = pProj.strImpHydroFile

            ' check if imported hydro file exists, and if not create it with just the header.
            Dim strHydroFileName As String


            ' pProj.GetHydroFileName gives the path used for the existence check and the file
            ' access below.
            strHydroFileName = pProj.GetHydroFileName()
            If Microsoft.VisualBasic.FileIO.FileSystem.FileExists(strHydroFileName) = False Then
                ' file does not exist.  Create file and save a default copy of it.

                Try
                    ' Legacy file number 1 is opened, written and closed within this block.
                    FileOpen(1, strHydroFileName, OpenMode.Output)

                    Print(1, "PROGRAM GALRERIX2.5HYDRO")

                    FileClose(1)

                Catch ex As Exception
                    MsgBox("Unable to open file " & strHydroFileName & "for error " & ex.ToString)
                End Try


            Else

                ' file exist, read first line and make sure we have a GalreRix hydro file.
                Try
                    FileOpen(1, strHydroFileName, OpenMode.Input)
                    ' An empty file counts as not being a hydrograph file.
                    If EOF(1) = True Then
                        FileClose(1)
                        MsgBox("This file is not a GalreRix 2.5/2.6 Hydrograph file.  Please select a proper hydrograph file.", MsgBoxStyle.OkOnly, "File Error")
                        Exit Sub
                    End If
                    sTemp = LineInput(1) ' first line of file.


                    FileClose(1)

                    ' The header comparison ignores case and surrounding spaces.
                    If sTemp.ToUpper.Trim <> "PROGRAM GALRERIX2.5HYDRO" Then
                        MsgBox("This file is not a GalreRix 2.5/2.6 Hydrograph file.  Please select a proper hydrograph file.", MsgBoxStyle.OkOnly, "File Error")
                        Exit Sub
                    End If

                Catch ex As Exception
                    MsgBox("Unable to open file " & strHydroFileName & "for error " & ex.ToString)

                End Try

            End If
        Else
            OpenFileDlg.Filter = "GalreRix Hydrograph Files (*.hyd)|*.hyd|All Files (*.*)|*.*"
            OpenFileDlg.Title = "Select an existing GalreRix 2.5/2.6 hydrograph file"

            If OpenFileDlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                sFileName = OpenFileDlg.FileName

                ' read first line and make sure we have a GalreRix 2.x hydro file.
                FileOpen(1, sFileName, OpenMode.Input)
                If EOF(1) = True Then
                    FileClose(1)
                    MsgBox("This file is not a GalreRix 2.5/2.6 Hydrograph file.  Please select a proper hydrograph file.", MsgBoxStyle.OkOnly, "File Error")
                    Exit Sub
                End If
                sTemp = LineInput(1) ' first line of file.


                FileClose(1)

                If sTemp.ToUpper.Trim <> "PROGRAM GALRERIX2.5HYDRO" Then
                    MsgBox("This file is not a GalreRix 2.5/2.6 Hydrograph file.  Please select a proper hydrograph file.", MsgBoxStyle.OkOnly, "File Error")
                    Exit Sub
                End If

                pProj.strImpHydroFile = sFileName
                txtHydroFile.Text = sFileName

            End If
        End If
        cl = Nothing
    End Sub

    ''' <summary>
    ''' Creates a new hydrograph file containing only the header line. The suggested name is the
    ''' input name without extension plus "_hydros_in". OpenMode.Output replaces any existing file
    ''' once the overwrite prompt is accepted.
    ''' </summary>
    Private Sub cmdNewHydro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewHydro.Click

        Dim sTemp As String

        Dim cl As New CUtils
        SaveFileDlg.Title = "Enter a Name for a New GalreRix 2.5/2.6 Imported Hydrographs File"
        SaveFileDlg.Filter = "GalreRix Hydrograph Files (*.hyd)|*.hyd|All Files (*.*)|*.*"
        SaveFileDlg.FileName = cl.RemoveExt(pProj.strInput) & "_hydros_in"
        SaveFileDlg.OverwritePrompt = True

        If SaveFileDlg.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            sTemp = SaveFileDlg.FileName


            pProj.strImpHydroFile = sTemp
            txtHydroFile.Text = sTemp

            ' save header to new hydro file.
            FileOpen(1, pProj.strImpHydroFile, OpenMode.Output)

            Print(1, "PROGRAM GALRERIX2.5HYDRO")

            FileClose(1)

        End If
        cl = Nothing
    End Sub

    Private Sub cmdRenumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRenumber.Click

        ' Validate commits any pending control edit before the start number is read.
        Me.Validate()
        Dim lStart As Long

        'renumbers project starting with user input start number.
        If Not IsNumeric(txtStartNum.Text) Then
            MsgBox("Subarea Start Number must be numeric value between 1 and 99000", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        lStart = CLng(txtStartNum.Text)

        If MsgBox("Do you want to renumber your project starting with " & txtStartNum.Text & "?", MsgBoxStyle.YesNo, "Renumber Subareas") = MsgBoxResult.Yes Then


            ' updates numbers
            pProj.intStartNum = lStart
            pProj.RenumberProject()


            MsgBox("Renumber is complete", MsgBoxStyle.OkOnly, "Complete")
        End If

    End Sub

    Private Sub cmbPathType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPathType.SelectedIndexChanged
        UpdateTypeDesc()


    End Sub
    ''' <summary>
    ''' Shows the text for the chosen path type. The New Hydrograph button is hidden only in
    ''' Relative mode, where file names are handled by the name-only dialogs.
    ''' </summary>
    Private Sub UpdateTypeDesc()

        If cmbPathType.Text = "Relative" Then
            txtTypeDesc.Text = "Output and Hydrograph files will be stored in the same directory as input file. (GalreRix 2.6 default)"
            cmdNewHydro.Enabled = False
            cmdNewHydro.Visible = False

        ElseIf cmbPathType.Text = "Absolute" Then
            txtTypeDesc.Text = "Output and Hydrograph files will be stored using absolute file names and locations (GalreRix 2.5 behavior)"
            cmdNewHydro.Enabled = True
            cmdNewHydro.Visible = True

        Else
            txtTypeDesc.Text = ""
            cmdNewHydro.Enabled = True
            cmdNewHydro.Visible = True

        End If


    End Sub


    ''' <summary>
    ''' Refills the four rain menus from pProj.arrRainCurveNames, keeping entries of the selected
    ''' curve set's group. Menu 0 entries go to every menu, and menus 1-4 get only their own. Each
    ''' menu selects the entry whose id matches the stored strRain value, or else index 0. With no
    ''' curve set selected, the menus are left empty.
    ''' </summary>
    Private Sub UpdateCurves()
        cmbRain1.Items.Clear()
        cmbRain2.Items.Clear()
        cmbRain3.Items.Clear()
        cmbRain4.Items.Clear()

        Dim SetInfo As CCurveInfo
        Dim SelInfo1 As CCurveInfo
        Dim SelInfo2 As CCurveInfo
        Dim SelInfo3 As CCurveInfo
        Dim SelInfo4 As CCurveInfo
        Dim lSel1, lSel2, lSel3, lSel4 As Long
        Dim i As Long
        Dim blnR1, blnR2, blnR3, blnR4 As Boolean

        lSel1 = -1
        lSel2 = -1
        lSel3 = -1
        lSel4 = -1


        SetInfo = CType(Me.cmbCurveSet.SelectedItem, CCurveInfo)
        If SetInfo Is Nothing Then Exit Sub

        ' get list of compatable curves
        blnR1 = False
        blnR2 = False
        blnR3 = False
        blnR4 = False

        ' LEGACY sets get no None entry in menus 1-3. Menu 4 gets its None entry for every set, so
        ' blnR4 is always True.
        If SetInfo.GetGroup = "LEGACY" Then
            ' nothing for none entry
        Else
            SelInfo1 = New CCurveInfo("1:None:None", "VC2016")
            cmbRain1.Items.Add(SelInfo1)
            blnR1 = True
            SelInfo2 = New CCurveInfo("2:None:None", "VC2016")
            cmbRain2.Items.Add(SelInfo2)
            blnR2 = True
            SelInfo3 = New CCurveInfo("3:None:None", "VC2016")
            cmbRain3.Items.Add(SelInfo3)
            blnR3 = True
        End If
        SelInfo4 = New CCurveInfo("4:None:None", "VC2016")
        cmbRain4.Items.Add(SelInfo4)
        blnR4 = True


        For i = 0 To pProj.arrRainCurveNames.Count - 1

            SelInfo1 = CType(pProj.arrRainCurveNames.Item(CInt(i)), CCurveInfo)

            If SelInfo1.GetGroup() = SetInfo.GetGroup Then

                ' need item
                If SelInfo1.GetMenu = 0 Or SelInfo1.GetMenu = 1 Then
                    ' For LEGACY sets, menu 1 gets only the curve whose id equals
                    ' pProj.GetJZone(). It is never matched against strRain1, so index 0 is
                    ' selected.
                    If SetInfo.GetGroup = "LEGACY" Then
                        If SelInfo1.GetCurveId = pProj.GetJZone() Then
                            cmbRain1.Items.Add(SelInfo1)
                            blnR1 = True
                        End If

                    Else
                        cmbRain1.Items.Add(SelInfo1)
                        blnR1 = True
                        If pProj.strRain1 = SelInfo1.GetCurveId Then
                            ' For example, a non-LEGACY set with curve A (menu 0) and curve B
                            ' (menu 2), where strRain2 is B's id, gives cmbRain2 items None, A, B
                            ' and lSel2 = 2.
                            lSel1 = cmbRain1.Items.Count - 1
                        End If
                    End If


                End If
                If SelInfo1.GetMenu = 0 Or SelInfo1.GetMenu = 2 Then
                    cmbRain2.Items.Add(SelInfo1)
                    blnR2 = True
                    If pProj.strRain2 = SelInfo1.GetCurveId Then
                        lSel2 = cmbRain2.Items.Count - 1
                    End If
                End If
                If SelInfo1.GetMenu = 0 Or SelInfo1.GetMenu = 3 Then
                    cmbRain3.Items.Add(SelInfo1)
                    blnR3 = True
                    If pProj.strRain3 = SelInfo1.GetCurveId Then
                        lSel3 = cmbRain3.Items.Count - 1
                    End If
                End If
                If SelInfo1.GetMenu = 0 Or SelInfo1.GetMenu = 4 Then
                    cmbRain4.Items.Add(SelInfo1)
                    blnR4 = True
                    If pProj.strRain4 = SelInfo1.GetCurveId Then
                        lSel4 = cmbRain4.Items.Count - 1
                    End If
                End If

            End If

        Next i
        ' set defaults
        If blnR1 And lSel1 < 0 Then
            lSel1 = 0
        End If
        If blnR2 And lSel2 < 0 Then
            lSel2 = 0
        End If
        If blnR3 And lSel3 < 0 Then
            lSel3 = 0
        End If
        If blnR4 And lSel4 < 0 Then
            lSel4 = 0 'curve 4 is the none setting
        End If

        ' set selected index
        cmbRain1.SelectedIndex = CType(lSel1, Integer)
        cmbRain2.SelectedIndex = CType(lSel2, Integer)
        cmbRain3.SelectedIndex = CType(lSel3, Integer)
        cmbRain4.SelectedIndex = CType(lSel4, Integer)


    End Sub
    ''' <summary>
    ''' The stored strRain values change only on OK, so switching curve sets and back reselects the
    ''' original curves.
    ''' </summary>
    Private Sub cmbCurveSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCurveSet.SelectedIndexChanged

        UpdateCurves()

    End Sub

    Private Sub FormProjectInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
