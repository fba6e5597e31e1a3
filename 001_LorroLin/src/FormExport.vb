' Dialog that writes a curve to a hydrograph file in one of three formats, either as a new file or
' appended to an existing one. SetupForm must run before the form is shown: it stores the curve in
' pHydroOut, fills the series list for reservoir results and sets a default name. The change
' handlers and CheckButtons then read that shared field to keep the name box and controls in step.
' The export button picks a file, opens file number 1, turns the chosen series into text through
' CreateHydrograph and CreateOutput, prints it, closes the file and closes the form.
Option Strict Off
Option Explicit On 

Imports System.Windows.Forms

Public Class FormExport
	
	''' <summary>
	''' Curve being exported, set only by SetupForm; every handler branches on its runtime type, and
	''' none of them does anything useful while it is Nothing.
	''' </summary>
	Private pHydroOut As CCurve
	
    Public Sub New()
        InitializeComponent()

        ' Item order matters: SetupForm selects index 0, so the .hyd format is the default, and
        ' the keys must match the strings tested in CheckButtons and cmdExport_Click.
        cmbFormat.Items.Clear()
        Dim ft As CExportFileType
        ft = New CExportFileType("GalreRix2.6", "GalreRix 2.5/2.6/2.64 Import File (*.hyd)")
        cmbFormat.Items.Add(ft)

        ft = New CExportFileType("GalreRix2", "Old GalreRix 2.2 Hydrograph File (*.in)")
        cmbFormat.Items.Add(ft)

        ft = New CExportFileType("CSV", "Excel / Comma Delineated (*.csv)")
        cmbFormat.Items.Add(ft)

        HelpProv.HelpNamespace = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"

    End Sub
    Public Sub SetupForm(pCurve As CCurve, intSelect As Integer)
		
		pHydroOut = pCurve
		cmbHydros.Items.Clear()
		' Changing SelectedIndex raises cmbFormat_SelectedIndexChanged, which runs CheckButtons;
		' pHydroOut is already set by then, so that call sees the new curve.
		cmbFormat.SelectedIndex = 0
		
		Dim pResCurve As CReservoirResultsCurve
		Dim pHydro As CHydrograph
		Dim strType As String
		
		If TypeOf pHydroOut Is CReservoirResultsCurve Then
			pResCurve = pHydroOut
			
			' The series offered depend on the flags. For example, with both reservoir and
			' fattening set there are five entries and intSelect 4 picks Elevation. intSelect must
			' index an entry of the list built here.
			If pResCurve.blnReservoir And pResCurve.blnFattening Then
				cmbHydros.Items.Add("Pre-Adj")
				cmbHydros.Items.Add("Pre-Fat")
				cmbHydros.Items.Add("Inflow")
				cmbHydros.Items.Add("Outflow")
				cmbHydros.Items.Add("Elevation")
			ElseIf pResCurve.blnReservoir Then 
				cmbHydros.Items.Add("Pre-Adj")
				cmbHydros.Items.Add("Inflow")
				cmbHydros.Items.Add("Outflow")
				cmbHydros.Items.Add("Elevation")
            ElseIf pResCurve.blnFattening Then
                cmbHydros.Items.Add("Pre-Adj")
                cmbHydros.Items.Add("Pre-Fat")
                cmbHydros.Items.Add("Post-Fat")
            ElseIf pResCurve.blnAdjust Then
                cmbHydros.Items.Add("Pre-Adj")
            End If
			
			' This raises cmbHydros_SelectedIndexChanged, which also sets txtName.
			cmbHydros.SelectedIndex = intSelect
			
			strType = cmbHydros.SelectedItem
			' For example, curve name Dam1 with Outflow selected gives Dam1_OUTFLOW.
			txtName.Text = pResCurve.strName & "_" & strType.ToUpper
		ElseIf TypeOf pHydroOut Is CHydrograph Then 
			pHydro = pHydroOut
			txtName.Text = pHydro.strName
		End If
		
		CheckButtons()
		
	End Sub
	''' <summary>
	''' Shows the series controls only for reservoir results. The All box is enabled only for CSV,
	''' and while it is checked the series list is disabled because every series will be written.
	''' </summary>
	Public Sub CheckButtons()
		
		If TypeOf pHydroOut Is CHydrograph Then 
			lblHydros.Visible = False
			cmbHydros.Visible = False
			chkAll.Visible = False
		ElseIf TypeOf pHydroOut Is CReservoirResultsCurve Then 
			lblHydros.Visible = True
			cmbHydros.Visible = True
			chkAll.Visible = True
			
			If cmbFormat.SelectedIndex >= 0 Then
				Dim SelFormat As CExportFileType = cmbFormat.SelectedItem
				If SelFormat.strKey = "CSV" Then
					chkAll.Enabled = True
					If chkAll.Checked = True Then
						cmbHydros.Enabled = False
					Else
						cmbHydros.Enabled = True
					End If
					
				Else
					chkAll.Enabled = False
					cmbHydros.Enabled = True
				End If
			End If
		End If
		
	End Sub
	Private Sub cmbFormat_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged
		
		CheckButtons()
		
	End Sub
	''' <summary>
	''' Also used by chkAll_CheckedChanged: the default name becomes the curve name plus _ALL when
	''' All is checked, otherwise plus the upper-cased series.
	''' </summary>
	Private Sub cmbHydros_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbHydros.SelectedIndexChanged
		
		Dim pResCurve As CReservoirResultsCurve
		Dim strType As String
		
		If TypeOf pHydroOut Is CReservoirResultsCurve Then
			pResCurve = pHydroOut
			
			If chkAll.Checked Then
				strType = "ALL"
			Else
				strType = cmbHydros.SelectedItem
			End If
			
			txtName.Text = pResCurve.strName & "_" & strType.ToUpper
		End If
		
		CheckButtons()
		
	End Sub
	Private Sub chkAll_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAll.CheckedChanged
		
		Dim pResCurve As CReservoirResultsCurve
		Dim strType As String
		
		If TypeOf pHydroOut Is CReservoirResultsCurve Then
			pResCurve = pHydroOut
			
			If chkAll.Checked Then
				strType = "ALL"
			Else
				strType = cmbHydros.SelectedItem
			End If
			
			txtName.Text = pResCurve.strName & "_" & strType.ToUpper
		End If
		
		CheckButtons()
		
	End Sub
	Private Sub cmdExport_Click(sender As Object, e As System.EventArgs) Handles cmdExport.Click
		
		Dim strOut As String
		Dim strInput As String
		Dim strType As String
		Dim SelFormat As CExportFileType
		Dim pHydro As CHydrograph
		
		SelFormat = cmbFormat.SelectedItem
		If Not SelFormat Is Nothing Then
			
			strOut = ""
			' Appending uses the open dialog because the target must already exist. A new file
			' uses the save dialog. If either dialog is cancelled, strOut stays empty, nothing is
			' written and the form stays open.
			If chkAppend.Checked Then
				If SelFormat.strKey = "GalreRix2.6" Then
					OpenFileDlg.Filter = "(GalreRix Hydrograph Files (*.hyd)|*.hyd|All Files (*.*)|*.*"
				ElseIf SelFormat.strKey = "GalreRix2" Then 
					OpenFileDlg.Filter = "(GalreRix 2 Input Hydrograph Files (*.in)|*.in|All Files (*.*)|*.*"
				ElseIf SelFormat.strKey = "CSV" Then 
					OpenFileDlg.Filter = "(Comma Delinated Files (*.csv)|*.csv|All Files (*.*)|*.*"
				End If
				OpenFileDlg.FilterIndex = 0
				OpenFileDlg.Title = "Select an existing GalreRix 2.5/2.6 Hydrograph File to Append the hydrographs"
				If OpenFileDlg.ShowDialog = DialogResult.OK Then
					strOut = OpenFileDlg.FileName
				End If
			Else
				If SelFormat.strKey = "GalreRix2.6" Then
					SaveFileDlg.Filter = "(GalreRix Hydrograph Files (*.hyd)|*.hyd|All Files (*.*)|*.*"
				ElseIf SelFormat.strKey = "GalreRix2" Then 
					SaveFileDlg.Filter = "(GalreRix 2 Input Hydrograph Files (*.in)|*.in|All Files (*.*)|*.*"
				ElseIf SelFormat.strKey = "CSV" Then 
					SaveFileDlg.Filter = "(Comma Delinated Files (*.csv)|*.csv|All Files (*.*)|*.*"
				End If
				SaveFileDlg.FilterIndex = 0
				SaveFileDlg.Title = "Save Hydrograph to a new file"
				If SaveFileDlg.ShowDialog = DialogResult.OK Then
					strOut = SaveFileDlg.FileName
				End If
			End If
			
			If strOut.Length > 0 Then
				If chkAppend.Checked Then
					' The fixed file number 1 stays open until FileClose(1) below, so any write
					' between here and there goes to this file.
					FileOpen(1, strOut, OpenMode.Append, OpenAccess.Write)
				Else
					FileOpen(1, strOut, OpenMode.Output, OpenAccess.Write)
				End If
				
				If TypeOf pHydroOut Is CHydrograph Then 
					pHydro = pHydroOut
					' The text box name replaces the hydrograph's name before output.
					pHydro.strName = txtName.Text
					
					If SelFormat.strKey = "GalreRix2.6" Then
						strInput = pHydro.CreateOutput(CHydrograph.OutputType.GalreRix3)
						If Not chkAppend.Checked Then
							' The header line is written only to new files, so appending does not
							' repeat it part-way through the file.
							strInput = "PROGRAM GALRERIX2.5HYDRO" & ControlChars.CrLf & strInput
						End If
						
						Print(1, strInput)
					ElseIf SelFormat.strKey = "GalreRix2" Then 
						strInput = pHydro.CreateOutput(CHydrograph.OutputType.GalreRix2Card)
						Print(1, strInput)
					ElseIf SelFormat.strKey = "CSV" Then 
						strInput = pHydro.CreateOutput(CHydrograph.OutputType.CSV)
						Print(1, strInput)
					End If
					
				ElseIf TypeOf pHydroOut Is CReservoirResultsCurve And chkAll.Enabled And chkAll.Checked Then
					' All Hydrographs, enabled for CSV alone, writes every series in the list under its own name.
					For Each strType In cmbHydros.Items
						' Each series is written under the name CreateHydrograph gives it; the
						' text box name is not used in this branch.
						Print(1, CType(pHydroOut, CReservoirResultsCurve).CreateHydrograph(strType).CreateOutput(CHydrograph.OutputType.CSV))
					Next
				ElseIf TypeOf pHydroOut Is CReservoirResultsCurve Then 
					strType = cmbHydros.SelectedItem
					pHydro = CType(pHydroOut, CReservoirResultsCurve).CreateHydrograph(strType)
					
					' If CreateHydrograph returns Nothing, no data is printed, but the file has
					' already been opened (and emptied in Output mode) and is still closed below.
					If Not pHydro Is Nothing Then
						pHydro.strName = txtName.Text
						
						If SelFormat.strKey = "GalreRix2.6" Then
							strInput = pHydro.CreateOutput(CHydrograph.OutputType.GalreRix3)
							If Not chkAppend.Checked Then
								strInput = "PROGRAM GALRERIX2.5HYDRO" & ControlChars.CrLf & strInput
							End If
							Print(1, strInput)
						ElseIf SelFormat.strKey = "GalreRix2" Then 
							strInput = pHydro.CreateOutput(CHydrograph.OutputType.GalreRix2Card)
							Print(1, strInput)
						ElseIf SelFormat.strKey = "CSV" Then 
							strInput = pHydro.CreateOutput(CHydrograph.OutputType.CSV)
							Print(1, strInput)
						End If
					End If
				End If
				FileClose(1)
				Me.Close()
			End If
		End If
		
	End Sub
	
End Class

''' <summary>
''' Pairs a format key, which the form compares in code, with the label shown to the user. ToString
''' returns the label, so the combo box displays strName while SelectedItem still gives back the
''' whole object.
''' </summary>
Public Class CExportFileType
	Public strKey As String
	Public strName As String
	
	Public Sub New(strKey As String, strName As String)
		Me.strKey = strKey
		Me.strName = strName
	End Sub
	Public Overrides Function ToString() As String
		Return strName
	End Function
End Class
