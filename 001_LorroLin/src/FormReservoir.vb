' Lets the user edit one subarea's hydrograph settings and optional reservoir
' stage-storage-discharge curve on a working COpsReservoir (pRes), which the caller reads after
' the form closes. SetupForm must be called before the form is shown: it builds pRes and loads the
' controls. The event handlers keep control states in step through CheckButtons, and the curve is
' changed in place through the add, delete and import buttons. cmdOk runs HasErrors, copies the
' controls back into pRes and sets blnOk, so a caller can tell OK from a plain close.
Imports System.IO
Public Class FormReservoir

    ' Variabes used by the form
    Public pRes As COpsReservoir
    Public pRout As COpsRouting

    ''' <summary>
    ''' Set True only by cmdOk after validation passes; it stays False if the form is closed any
    ''' other way.
    ''' </summary>
    Public blnOk As Boolean

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Dim i As Integer
        ' Fills the bank combo with the letters A through F (character codes 65 to 70).
        For i = 0 To 5
            Me.cmbBank1.Items.Add(Chr(65 + i).ToString)
        Next
        ' The item order matters: the selected index is stored as intFatten, so 0 is none, 1 uses
        ' rain plus SCS curve number and 2 uses a runoff value.
        Me.cmbFatten.Items.Add("None")
        Me.cmbFatten.Items.Add("SCS Curve & Rainfall")
        Me.cmbFatten.Items.Add("Runoff Factor")

        ' The help file is expected in the same folder as the running executable.
        HelpProv.HelpNamespace = Path.GetDirectoryName(Application.ExecutablePath) & "\" & "LorroLinHelp.chm"

    End Sub

    Public Sub SetupForm(pReser As COpsReservoir, intId As Long, strBank As String)

        ' A fresh object is always built, so edits on the form go to pRes and not to the object
        ' passed in.
        pRes = New COpsReservoir
        If pReser Is Nothing Then
            pRes.intId = intId
            pRes.strHydroBank = strBank
            pRes.dblSpillway = 0.0
            pRes.dblFreeboard = 0.0
            pRes.intScs = 0
            pRes.dblRain = 0
            pRes.dblAdjust = 1.0
            ' An acreage of -1 means no area override; the load and save code below both read it
            ' that way.
            pRes.intAcres = -1
            pRes.intFatten = 0
            pRes.strDesc = ""
            pRes.blnReservoir = False
        Else

            pRes.strHydroBank = pReser.strHydroBank
            pRes.intId = pReser.intId
            pRes.dblSpillway = pReser.dblSpillway
            pRes.intScs = pReser.intScs
            pRes.dblRain = pReser.dblRain
            pRes.dblRunoff = pReser.dblRunoff
            pRes.dblAdjust = pReser.dblAdjust
            pRes.intAcres = pReser.intAcres
            pRes.intFatten = pReser.intFatten
            pRes.strDesc = pReser.strDesc
            pRes.dblFreeboard = pReser.dblFreeboard
            pRes.blnReservoir = pReser.blnReservoir
            Dim i As Int16
            ' Adds each existing curve point to the new object's list, so later adds and removals
            ' on the form change only the working list.
            For i = 0 To pReser.pRes.arrPoints.Count - 1
                pRes.pRes.arrPoints.Add(pReser.pRes.arrPoints(i))
            Next

        End If

        txtSubarea.Text = pRes.intId
        cmbBank1.Text = pRes.strHydroBank
        txtDesc.Text = pRes.strDesc

        txtSpill.Text = Format(pRes.dblSpillway, "0.00")
        txtFree.Text = Format(pRes.dblFreeboard, "0.00")
        txtAdjust.Text = Format(pRes.dblAdjust, "0.00000")
        ' A negative acreage unticks the override and shows 0, which leaves the area box disabled
        ' through CheckButtons.
        If pRes.intAcres < 0 Then
            chkOverride.Checked = False
            txtArea.Text = "0"
        Else
            chkOverride.Checked = True
            txtArea.Text = pRes.intAcres
        End If

        ' Setting the index raises cmbFatten_SelectedIndexChanged, which also fills the rain box
        ' from pRes. The branches below fill it directly as well.
        cmbFatten.SelectedIndex = pRes.intFatten
        If pRes.intFatten = 1 Then
            txtRain.Text = Format(pRes.dblRain, "0.00")
            txtSCS.Text = pRes.intScs
        ElseIf pRes.intFatten = 2 Then
            ' The runoff value shares the rain text box; CheckButtons relabels it for this mode.
            txtRain.Text = Format(pRes.dblRunoff, "0.00")
        End If

        ' Setting Checked raises chkReservoir_CheckedChanged, which writes the same value back to
        ' pRes and runs CheckButtons before the list is filled.
        chkReservoir.Checked = pRes.blnReservoir

        FillPointsList()
        CheckButtons()

    End Sub
    ''' <summary>
    ''' Rebuilds the list box from arrPoints in list order, so a list box index is also an index
    ''' into arrPoints. cmdDeletePoint relies on this.
    ''' </summary>
    Private Sub FillPointsList()

        lstPoints.Items.Clear()
        Dim i As Long
        Dim pPoint As CCurvePoint
        For i = 0 To pRes.pRes.arrPoints.Count - 1
            pPoint = pRes.pRes.arrPoints(i)
            ' These display settings are applied every time the list is rebuilt, so points added
            ' by import or AddUpdateRes get them too.
            pPoint.intValues = 3
            pPoint.SetExtendedDecimalFlag(True)
            lstPoints.Items.Add(pPoint)
        Next

    End Sub
    ''' <summary>
    ''' Sets enabled and visible state from the current selections, and is called after any change
    ''' that could affect it. The reservoir section runs last, so when the reservoir box is ticked
    ''' it overrides the delete button state set at the top.
    ''' </summary>
    Private Sub CheckButtons()

        If lstPoints.SelectedIndex >= 0 Then
            cmdDeletePoint.Enabled = True
        Else
            cmdDeletePoint.Enabled = False
        End If

        If chkOverride.Checked Then
            txtArea.Enabled = True
        Else
            txtArea.Enabled = False
        End If

        ' Index 1 shows the rain and SCS boxes, index 2 shows only the shared box labelled as
        ' runoff, and any other index hides all four controls.
        Select Case cmbFatten.SelectedIndex

            Case 1

                lblRain.Visible = True
                lblRain.Text = "Rain (in):"
                txtRain.Visible = True
                lblSCS.Visible = True
                txtSCS.Visible = True

            Case 2

                lblRain.Visible = True
                lblRain.Text = "Runoff (in):"
                txtRain.Visible = True
                lblSCS.Visible = False
                txtSCS.Visible = False

            Case Else

                lblRain.Visible = False
                txtRain.Visible = False
                lblSCS.Visible = False
                txtSCS.Visible = False

        End Select

        If chkReservoir.Checked Then

            txtSpill.Enabled = True
            txtFree.Enabled = True
            txtStage.Enabled = True
            txtStorage.Enabled = True
            txtDischarge.Enabled = True
            cmdAddPoint.Enabled = True
            cmdDeletePoint.Enabled = True
            lstPoints.Enabled = True
            cmdImport.Enabled = True
            ' Export needs at least one point; import stays available so an empty curve can be
            ' loaded.
            If pRes.pRes.arrPoints.Count > 0 Then
                cmdExport.Enabled = True
            Else
                cmdExport.Enabled = False
            End If
        Else

            txtSpill.Enabled = False
            txtFree.Enabled = False
            txtStage.Enabled = False
            txtStorage.Enabled = False
            txtDischarge.Enabled = False
            cmdAddPoint.Enabled = False
            cmdDeletePoint.Enabled = False
            lstPoints.Enabled = False
            cmdImport.Enabled = False
            cmdExport.Enabled = False

        End If


    End Sub

    Private Sub lstDesc_SelectedIndexChanged(sender As Object, e As EventArgs)

        CheckButtons()

    End Sub
    Private Sub lstPoints_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPoints.SelectedIndexChanged

        ' Copies the selected point into the entry boxes, using the same decimals as the list and
        ' the export file, so it can be edited and re-added.
        If lstPoints.SelectedIndex >= 0 Then
            Dim pPoint As CCurvePoint
            pPoint = lstPoints.SelectedItem
            txtStage.Text = Format(pPoint.dblY, "0.00")
            txtStorage.Text = Format(pPoint.dblV, "0.000")
            txtDischarge.Text = Format(pPoint.dblZ, "0.00")
        End If
        CheckButtons()

    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure. It shows a message, moves
    ''' focus to the bad field and returns True. Fields for an unticked or unselected option are not
    ''' checked.
    ''' </summary>
    Private Function HasErrors() As Boolean

        If Not IsNumeric(txtAdjust.Text) Then
            MsgBox("Adjustment factor must be numeric greater than 0 and less than 10", MsgBoxStyle.OkOnly, "Error")
            txtAdjust.Focus()
            Return True
        End If
        ' The accepted range is 0 up to but not including 10; for example 0 passes and 10 fails.
        If CDbl(txtAdjust.Text) < 0 Or CDbl(txtAdjust.Text) >= 10 Then
            MsgBox("Adjustment factor must be numeric greater than 0 and less than 10", MsgBoxStyle.OkOnly, "Error")
            txtAdjust.Focus()
            Return True
        End If

        If chkOverride.Checked Then
            If Not IsNumeric(txtArea.Text) Then
                MsgBox("Area mus be numeric greater or equil to 0 and less than 99999", MsgBoxStyle.OkOnly, "Error")
                txtArea.Focus()
                Return True
            End If
            ' CLng rounds the text to a whole number before the range check, so 12.4 is tested as
            ' 12.
            If CLng(txtArea.Text) < 0 Or CLng(txtArea.Text) > 99999 Then
                MsgBox("Area mus be numeric greater or equil to 0 and less than 99999", MsgBoxStyle.OkOnly, "Error")
                txtArea.Focus()
                Return True
            End If
        End If

        ' Rain and runoff share txtRain, but each mode keeps its own range check and message.
        If cmbFatten.SelectedIndex = 1 Then
            If Not IsNumeric(txtRain.Text) Then
                MsgBox("Rainfall must be numeric greater than 0 and less than 50", MsgBoxStyle.OkOnly, "Error")
                txtRain.Focus()
                Return True
            End If
            If CDbl(txtRain.Text) <= 0 Or CDbl(txtRain.Text) >= 50 Then
                MsgBox("Rainfall must be numeric greater than 0 and less than 50", MsgBoxStyle.OkOnly, "Error")
                txtRain.Focus()
                Return True
            End If
            If Not IsNumeric(txtSCS.Text) Then
                MsgBox("SCS Curve Number mus be numeric greater than o and less than 100", MsgBoxStyle.OkOnly, "Error")
                txtSCS.Focus()
                Return True
            End If
            ' CInt rounds before the check, so 99.4 becomes 99 and passes, while 99.6 becomes 100
            ' and fails.
            If CInt(txtSCS.Text) <= 0 Or CInt(txtSCS.Text) >= 100 Then
                MsgBox("SCS Curve Number mus be numeric greater than o and less than 100", MsgBoxStyle.OkOnly, "Error")
                txtSCS.Focus()
                Return True
            End If
        ElseIf cmbFatten.SelectedIndex = 2 Then
            If Not IsNumeric(txtRain.Text) Then
                MsgBox("Runoff must be numeric greater than 0 and less than 50", MsgBoxStyle.OkOnly, "Error")
                txtRain.Focus()
                Return True
            End If
            If CDbl(txtRain.Text) <= 0 Or CDbl(txtRain.Text) >= 50 Then
                MsgBox("Runoff must be numeric greater than 0 and less than 50", MsgBoxStyle.OkOnly, "Error")
                txtRain.Focus()
                Return True
            End If
        End If

        If chkReservoir.Checked Then
            If Not IsNumeric(txtSpill.Text) Then
                MsgBox("Spillway Elevation must be numeric and greater than 0", MsgBoxStyle.OkOnly, "Error")
                txtSpill.Focus()
                Return True
            End If
            If CDbl(txtSpill.Text) < 0 Or CDbl(txtSpill.Text) >= 100000 Then
                MsgBox("Spillway Elevation must be numeric and greater than 0", MsgBoxStyle.OkOnly, "Error")
                txtSpill.Focus()
                Return True
            End If
            If Not IsNumeric(txtFree.Text) Then
                MsgBox("Freeboard Elevation must be numeric and greater than 0", MsgBoxStyle.OkOnly, "Error")
                txtFree.Focus()
                Return True
            End If
            If CDbl(txtFree.Text) < 0 Or CDbl(txtFree.Text) >= 100000 Then
                MsgBox("Freeboard Elevation must be numeric and greater than 0", MsgBoxStyle.OkOnly, "Error")
                txtFree.Focus()
                Return True
            End If
            ' Freeboard must be strictly above spillway; equal values are rejected.
            If CDbl(txtFree.Text) <= CDbl(txtSpill.Text) Then
                MsgBox("Freeboard Elevation must be higher than the Spillway Elevation", MsgBoxStyle.OkOnly, "Error")
                txtFree.Focus()
                Return True
            End If
            ' A curve with no points and one with a single point get different messages; both
            ' block saving while the reservoir box is ticked.
            If pRes.pRes.arrPoints.Count = 0 Then
                MsgBox("Reservoir Stage-Storage-Discharge Curve does not have any points required for reservoir routing.", MsgBoxStyle.OkOnly, "Error")
                txtStage.Focus()
                Return True
            End If
            If pRes.pRes.arrPoints.Count < 2 Then
                MsgBox("Reservoir Stage-Storage-Discharge Curve must have at least 2 porints for reservoir routing.", MsgBoxStyle.OkOnly, "Error")
                txtStage.Focus()
                Return True
            End If

        End If

        Return False
    End Function
    ''' <summary>
    ''' Writes the controls back into pRes only after HasErrors passes. The text values go into
    ''' numeric fields through implicit conversion, which is why the earlier numeric checks matter.
    ''' </summary>
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click

        If HasErrors() Then
            Exit Sub
        End If

        pRes.strHydroBank = cmbBank1.Text
        pRes.blnReservoir = chkReservoir.Checked
        ' With the reservoir unticked, spillway and freeboard are left as they were in pRes.
        If pRes.blnReservoir Then
            pRes.dblSpillway = txtSpill.Text
            pRes.dblFreeboard = txtFree.Text
        End If
        If txtDesc.Text Is Nothing Then
            pRes.strDesc = ""
        Else
            pRes.strDesc = txtDesc.Text
        End If

        pRes.dblAdjust = txtAdjust.Text
        ' An unticked override stores -1, matching how SetupForm loads it.
        If chkOverride.Checked Then
            pRes.intAcres = txtArea.Text
        Else
            pRes.intAcres = -1
        End If
        pRes.intFatten = cmbFatten.SelectedIndex
        ' Only the fields for the chosen mode are written; the rain, SCS or runoff values from
        ' other modes stay in pRes unchanged.
        If pRes.intFatten = 1 Then
            pRes.dblRain = txtRain.Text
            pRes.intScs = txtSCS.Text
        ElseIf pRes.intFatten = 2 Then
            pRes.dblRunoff = txtRain.Text
        End If

        blnOk = True
        Me.Close()

    End Sub
    ''' <summary>
    ''' Validates the three entry boxes, rounds them to the list's decimals and passes them to
    ''' AddUpdateRes, then rebuilds the list. The range checks compare the text to numbers through
    ''' implicit conversion.
    ''' </summary>
    Private Sub cmdAddPoint_Click(sender As Object, e As EventArgs) Handles cmdAddPoint.Click

        If Not IsNumeric(txtStage.Text) Then
            MsgBox("Stage must be numeric value greater or equil to 0 and less than 99999.99", MsgBoxStyle.OkOnly, "Error")
            txtStage.Focus()
            Exit Sub
        End If
        If txtStage.Text < 0 Or txtStage.Text > 99999.99 Then
            MsgBox("Stage must be numeric value greater or equil to 0 and less than 99999.99", MsgBoxStyle.OkOnly, "Error")
            txtStage.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtStorage.Text) Then
            MsgBox("Storage must be numeric value greater or equil to 0 and less than 99999.999", MsgBoxStyle.OkOnly, "Error")
            txtStorage.Focus()
            Exit Sub
        End If
        ' Storage uses the same 99999.99 limit as stage and discharge.
        If txtStorage.Text < 0 Or txtStorage.Text > 99999.99 Then
            MsgBox("Storage must be numeric value greater or equil to 0 and less than 99999.999", MsgBoxStyle.OkOnly, "Error")
            txtStorage.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtDischarge.Text) Then
            MsgBox("Discharge must be numeric value greater or equil to 0 and less than 99999.99", MsgBoxStyle.OkOnly, "Error")
            txtDischarge.Focus()
            Exit Sub
        End If
        If txtDischarge.Text < 0 Or txtDischarge.Text > 99999.99 Then
            MsgBox("Discharge must be numeric value greater or equil to 0 and less than 99999.99", MsgBoxStyle.OkOnly, "Error")
            txtDischarge.Focus()
            Exit Sub
        End If


        Dim dblStage As Double
        Dim dblStorage As Double
        Dim dblDischarge As Double
        Dim dblOldStorage As Double
        Dim pPoint As CCurvePoint
        Dim i As Long

        ' Format rounds through a string before the value is stored as a Double, so 12.3456
        ' becomes 12.35. Storage keeps three decimals, so 1.23456 becomes 1.235.
        dblStage = Format(CDbl(txtStage.Text), "0.00")
        dblStorage = Format(CDbl(txtStorage.Text), "0.000")
        dblDischarge = Format(CDbl(txtDischarge.Text), "0.00")
        For i = 0 To pRes.pRes.arrPoints.Count - 1
            pPoint = pRes.pRes.arrPoints(i)
            If dblStage <= pPoint.dblY Then
                If dblStorage >= dblOldStorage Then
                    Exit For
                Else
                    Exit For
                End If
            Else
                dblOldStorage = pPoint.dblV
            End If
        Next
        ' Any point added or updated is stored with the rounded values, so it matches what the
        ' list shows.
        pRes.pRes.AddUpdateRes(dblStage, dblStorage, dblDischarge)

        FillPointsList()
        CheckButtons()

    End Sub
    ''' <summary>
    ''' Uses the list index directly as the arrPoints index, which holds because FillPointsList adds
    ''' points in list order. The list is rebuilt even when the user cancels.
    ''' </summary>
    Private Sub cmdDeletePoint_Click(sender As Object, e As EventArgs) Handles cmdDeletePoint.Click

        If lstPoints.SelectedIndex >= 0 Then
            Dim lngId As Long
            Dim pPoint As CCurvePoint
            lngId = lstPoints.SelectedIndex
            pPoint = lstPoints.SelectedItem
            If MsgBox("Do you want to delete this Reservoir point?", MsgBoxStyle.OkCancel, "Warning") = MsgBoxResult.Ok Then
                pRes.pRes.arrPoints.RemoveAt(lngId)
            End If
            FillPointsList()
            CheckButtons()
        End If
    End Sub
    ''' <summary>
    ''' Switching mode reloads the box from the values stored in pRes, so typed but unsaved rain or
    ''' runoff text is replaced.
    ''' </summary>
    Private Sub cmbFatten_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFatten.SelectedIndexChanged

        If cmbFatten.SelectedIndex = 1 Then
            txtSCS.Text = pRes.intScs
            txtRain.Text = Format(pRes.dblRain, "0.00")
        ElseIf cmbFatten.SelectedIndex = 2 Then
            txtRain.Text = Format(pRes.dblRunoff, "0.00")
        End If

        CheckButtons()

    End Sub
    Private Sub chkOverride_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged

        CheckButtons()
    End Sub

    ''' <summary>
    ''' Updates pRes immediately, not only in cmdOk, so the working copy follows the tick box even
    ''' if the form is later cancelled.
    ''' </summary>
    Private Sub chkReservoir_CheckedChanged(sender As Object, e As EventArgs) Handles chkReservoir.CheckedChanged

        pRes.blnReservoir = chkReservoir.Checked
        CheckButtons()

    End Sub

    ''' <summary>
    ''' Writes two header lines and then one comma-separated row per point, using the list's
    ''' decimals. The header lines are not numeric, so cmdImport skips them when the file is read
    ''' back in.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click

        SaveDlg.Filter = "(Comma Delinated Files (*.csv)|*.csv|All Files (*.*)|*.*"
        SaveDlg.FilterIndex = 0
        SaveDlg.Title = "Export Stage-Storage-Discharge curve to a new file"
        If SaveDlg.ShowDialog() = DialogResult.OK Then

            Dim strFilename As String
            Dim strRecord As String
            Dim i As Integer
            Dim pPoint As CCurvePoint

            strFilename = SaveDlg.FileName
            ' Uses file number 1 with the Visual Basic file functions; the same number is reused
            ' by cmdImport.
            FileOpen(1, strFilename, OpenMode.Output)
            strRecord = "Stage-Storage-Discharge Curve Export File - GalreRix v2.6" & vbCrLf
            Print(1, strRecord)
            strRecord = "Stage(ft),Storage(af),Outflow(cfs)" & vbCrLf
            Print(1, strRecord)

            For i = 0 To pRes.pRes.arrPoints.Count - 1
                pPoint = pRes.pRes.arrPoints(i)
                strRecord = Format(pPoint.dblY, "0.00") & "," & Format(pPoint.dblV, "0.000") & "," & Format(pPoint.dblZ, "0.00") & vbCrLf
                Print(1, strRecord)
            Next

            FileClose(1)
            MsgBox("Stage-Storage-Discharge curve has been exported")

        End If

    End Sub
    Private Sub cmdImport_Click(sender As Object, e As EventArgs) Handles cmdImport.Click

        ' The warning appears only when points already exist; only Yes continues.
        If pRes.pRes.arrPoints.Count > 0 Then
            Dim lngMsgResult As MsgBoxResult
            lngMsgResult = MsgBox("Importing a new Stage-Storage-Discharge curve will delete the current curve.  Do you want to continue?", MsgBoxStyle.YesNoCancel, "Warning")
            If lngMsgResult = MsgBoxResult.No Or lngMsgResult = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        OpenDlg.Filter = "(Comma Delinated Files (*.csv)|*.csv"
        OpenDlg.FilterIndex = 0
        OpenDlg.Title = "Import Stage-Storage-Discharge curve"

        If OpenDlg.ShowDialog() = DialogResult.OK Then
            Dim strFilename As String
            Dim strBuf As String
            Dim intCount As Integer
            Dim intCommaPos As Integer
            Dim strToken1 As String
            Dim strToken2 As String
            Dim strToken3 As String
            Dim intPos1 As Integer

            ' The current curve is cleared only after the chosen file is opened.
            strFilename = OpenDlg.FileName
            Try
                FileOpen(1, strFilename, OpenMode.Input)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End Try
            ' empty the current points array
            pRes.pRes.arrPoints.Clear()

            intCount = 0
            ' Each line is split at its first three commas. Text after a third comma is ignored,
            ' and a line with fewer than three fields keeps "N/A" in at least one token, so it
            ' fails the numeric check and is skipped.
            Do While Not EOF(1)
                strBuf = LineInput(1)
                strToken1 = "N/A" ' tokens are set to N/A to see if we have three values
                strToken2 = "N/A"
                strToken3 = "N/A"
                intCommaPos = strBuf.IndexOf(",")
                If intCommaPos >= 0 Then
                    strToken1 = strBuf.Substring(0, intCommaPos)
                    intPos1 = intCommaPos + 1
                    intCommaPos = strBuf.IndexOf(",", intPos1)
                    If intCommaPos >= 0 Then
                        strToken2 = strBuf.Substring(intPos1, intCommaPos - intPos1)
                        intPos1 = intCommaPos + 1
                        intCommaPos = strBuf.IndexOf(",", intPos1)
                        If intCommaPos >= 0 Then
                            strToken3 = strBuf.Substring(intPos1, intCommaPos - intPos1)
                        Else
                            strToken3 = strBuf.Substring(intPos1)
                        End If
                    End If
                End If
                ' Only rows with three numeric fields are stored, and intCount advances only for
                ' those. The stored points are therefore numbered 0, 1, 2 and so on without gaps,
                ' even when header or bad lines come between them.
                If IsNumeric(strToken1.Trim) And IsNumeric(strToken2.Trim) And IsNumeric(strToken3.Trim) Then
                    Try
                        Dim dblStage As Double
                        Dim dblStorage As Double
                        Dim dblDischarge As Double
                        dblStage = CDbl(strToken1.Trim)
                        dblStorage = CDbl(strToken2.Trim)
                        dblDischarge = CDbl(strToken3.Trim)
                        ' Each field is stored under its own key at index intCount. A conversion
                        ' failure inside the Try skips that row silently without advancing the
                        ' count.
                        pRes.pRes.AddData("STAGE", intCount, dblStage)
                        pRes.pRes.AddData("STORAGE", intCount, dblStorage)
                        pRes.pRes.AddData("OUTFLOW", intCount, dblDischarge)
                        intCount = intCount + 1
                    Catch ex As Exception
                    End Try
                End If
            Loop
            FileClose(1)
            ' The count reported is the number of rows stored, not the number of lines read.
            MsgBox("A total of " & intCount.ToString & " Stage-Storage-Discharge points have been added to this reservoir.")
            FillPointsList()
            CheckButtons()
        End If

    End Sub

End Class
