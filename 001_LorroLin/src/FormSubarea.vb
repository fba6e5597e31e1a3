Imports System.IO

''' <summary>
''' Edits one model operation on a working copy. The caller reads pSubarea and blnSave after the
''' dialog closes.
''' </summary>
Public Class FormSubarea
    'Form to edit a subarea operation
    Public pSubarea As COpsSubarea 'The operation to work with
    Private pRout As COpsRouting 'The routing operation to work with
    Private pRout2 As COpsRouting 'The second routing operation to work with
    Private pReservoir As COpsReservoir 'The reservoir operation to work with
    Private pProj As CProject 'The project file
    Public intArrayId As Long 'The index for the subarea in the Sbs array

    ''' <summary>
    ''' Set only by cmdOk_Click after ErrorCheck passes, so closing the form any other way leaves it
    ''' False.
    ''' </summary>
    Public blnSave As Boolean 'Flag to indicate to save the subarea or not
    ''' <summary>
    ''' True only when both the ini file and the project allow overriding the project storm for a
    ''' Subarea.
    ''' </summary>
    Public blnCanOverride As Boolean 'Flag to indicate the storm frequency can be overridden

    Public Sub New()
        'Constructor
        InitializeComponent()
        'Populate comboboxes with possible choices
        cmbClearBank.Items.Add("") 'blank choice
        ' cmbClearBank starts with a blank entry, so its indexes run one ahead of cmbBank and
        ' cmbBank2. "C" is index 2 in the bank lists but index 3 here.
        Dim i As Long
        For i = 0 To 5
            'up to 6 banks A through F
            cmbBank.Items.Add(Chr(65 + i).ToString) 'use the ascii char numbers for A,B,C,D,E,F
            cmbBank2.Items.Add(Chr(65 + i).ToString) 'the int goes from 0 to 5, char 65 is A
            cmbClearBank.Items.Add(Chr(65 + i).ToString)
        Next i
        'add type of operations to available list
        cmbOperation.Items.Add("Subarea")
        cmbOperation.Items.Add("Dummy/Place-Holder")
        cmbOperation.Items.Add("Confluence/Junction")
        cmbOperation.Items.Add("Diversion/Split")
        cmbOperation.Items.Add("Import Hydrograph")
        'the sides of the split, the ordering matters as the index decides the split type
        cmbSplit.Items.Add("Proportional To Q")
        cmbSplit.Items.Add("Percent left in Main")
        cmbSplit.Items.Add("0 to Q left in Main")
        cmbSplit.Items.Add("Above Base in Main")

        'add the storms that can be chosen
        cmbFrequency.Items.Clear()
        cmbFrequency.Items.Add("10 year")
        cmbFrequency.Items.Add("25 year")
        cmbFrequency.Items.Add("50 year")
        cmbFrequency.Items.Add("100 year")

        'set the directory for the help file
        HelpProv.HelpNamespace = Path.GetDirectoryName(Application.ExecutablePath) + "\LorroLinHelp.chm"
    End Sub


    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        'Click the ok button
        If ErrorCheck() = True Then
            'there was an error so return
            Exit Sub
        End If
        'pull data off the form and into the selected subarea
        Dim intFreq As Integer 'frequency to run at
        Dim strTemp As String 'Temporary name
        pSubarea.intOps = cmbOperation.SelectedIndex
        strTemp = txtSubarea.Text
        If strTemp.Length > 5 Then
            'Truncate name to 5 characters
            strTemp = strTemp.Substring(0, 5)
        End If
        ' ErrorCheck tests the boxes only for operations that show them, so a hidden box that does
        ' not hold a number keeps the operation's value. CType rounds halves to even, so "12.5"
        ' saves as 12 and "13.5" as 14.
        If IsNumeric(txtTc.Text) Then pSubarea.intTC = CType(txtTc.Text, Integer) 'time of concentration in minutes
        If IsNumeric(txtArea.Text) Then pSubarea.intArea = CType(txtArea.Text, Integer) 'area in acres
        If IsNumeric(txtImp.Text) Then pSubarea.intImp = CType(txtImp.Text, Integer) 'percent impervious
        pSubarea.strSoil = cmbSoils.Text 'the soil curve name
        Dim pRain As CCurveInfo
        ' The selected item is a CCurveInfo added in SetupForm and carries the RAIN key set there.
        pRain = cmbRain.SelectedItem()
        If pRain IsNot Nothing Then
            pSubarea.strMass = pRain.GetKey
        Else
            pSubarea.strMass = ""
        End If
        ' Clear-lateral is taken from the form only for Diversion/Split. Other operations keep the
        ' value copied from the edited operation.
        If pSubarea.intOps = 3 Then
            pSubarea.blnClearLateral = chkClearLateral.Checked
        End If
        ' The frequency combobox is used only for a Subarea when overriding is allowed. With no
        ' frequency selected the project storm is used.
        If pSubarea.intOps = 0 Then
            If blnCanOverride = True Then
                Select Case cmbFrequency.SelectedIndex
                    'convert the frequency to an integer
                    Case 0 'this index is 10 for 10 year
                        intFreq = 10
                    Case 1 'this index is 25 for 25 year
                        intFreq = 25
                    Case 2 'this index is 50 for 50 year
                        intFreq = 50
                    Case 3 'this index is 100 for 100 year
                        intFreq = 100 '100 year
                    Case Else
                        intFreq = pSubarea.intProjStorm 'no frequency picked, run at the project storm
                End Select
            Else
                intFreq = pSubarea.intProjStorm
            End If
        Else
            ' Operations other than Subarea always run at the project storm held in pSubarea.
            intFreq = pSubarea.intProjStorm
            If intFreq = 0 Then
                intFreq = 100 'special case in commands with negative frequency designator
            End If
        End If
        pSubarea.intFreq = intFreq 'the storm frequency for which to run
        pSubarea.strHydroBank = cmbBank.Text 'the hydrograph storage bank for this subarea
        pSubarea.strJct = cmbBank2.Text 'the lateral hydrograph storage bank for this subarea
        pSubarea.blnConfPrint = chkConf.Checked 'should there be means/details printed for the confluence
        pSubarea.blnHydroPrint = chkHydroPrint.Checked 'should the hydrograph be printed
        ' Index 0 to 3 becomes type 1 to 4, so "Above Base in Main" at index 3 is saved as type 4,
        ' and with nothing selected the type is 0. The list order in New must stay in step with
        ' this.
        pSubarea.intSplitType = cmbSplit.SelectedIndex + 1
        'convert the selected index to type 1 for proportional or type 2 for percent main
        pSubarea.intSplit = CType(txtSplit.Text, Integer) 'the value to split for, either flow or percent
        pSubarea.strDesc = txtDesc.Text 'the user entered description
        If cmbHydro.SelectedIndex < 0 Then
            'no hydrograph chosen to import
            pSubarea.strHydro = ""
        Else
            pSubarea.strHydro = CStr(cmbHydro.SelectedItem)
        End If
        ' The working routings and reservoir go into pSubarea only here. A reservoir added before
        ' switching to Diversion/Split or Import stays in pReservoir and is saved here even though
        ' its group is hidden.
        pSubarea.pRouting = pRout 'the routing operation, it can be nothing
        pSubarea.pRouting2 = pRout2 'the second routing operation, it can be nothing
        pSubarea.pReservoir = pReservoir 'the reservoir route, it can be nothing
        ' Choosing the blank first entry saves an empty string, the same as having no selection.
        If cmbClearBank.SelectedItem IsNot Nothing Then
            pSubarea.strClear = CStr(cmbClearBank.SelectedItem)
        Else
            pSubarea.strClear = ""
        End If
        pSubarea.blnIsDirty = True 'the file needs saved
        blnSave = True 'should we save the changes made
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True when an entry is wrong, after showing a message and focusing a control, and
    ''' stops at the first failure. The checks depend only on the operation index, so
    ''' Dummy/Place-Holder has none.
    ''' </summary>
    Private Function ErrorCheck() As Boolean
        'Check the data entered into the data for proper entries
        'field by field, there is probably a better way but for now this will work
        If cmbOperation.SelectedIndex = 0 Then 'Subarea
            If cmbSoils.SelectedIndex < 0 Then 'need to select a curve
                MsgBox("Must Select a soil Curve")
                cmbSoils.Focus()
                Return True
            End If
            If IsNumeric(txtTc.Text) = False Then
                MsgBox("Time of Concentration must be a numberic value between 5 and 30 minutes.")
                txtTc.Focus()
                Return True
            Else
                ' New subareas start with Tc and area at "0", so the first Ok on a new subarea
                ' stops here until real values are typed.
                If CDbl(txtTc.Text) < 5 Or CDbl(txtTc.Text) > 30 Then
                    'outside the allowed range
                    MsgBox("Time of Concentration must be a numberic value between 5 and 30 minutes.")
                    txtTc.Focus()
                    Return True
                End If
            End If
            If IsNumeric(txtImp.Text) = False Then
                MsgBox("Percent Impervious must be a numberic value between 0 and 95 percent.")
                txtImp.Focus()
                Return True
            Else
                If CDbl(txtImp.Text) < 0 Or CDbl(txtImp.Text) > 95 Then
                    'outside the allowed range
                    MsgBox("Percent Impervious must be a numberic value between 0 and 95 percent.")
                    txtImp.Focus()
                    Return True
                End If
            End If
            If IsNumeric(txtArea.Text) = False Then
                MsgBox("Area must be a numberic value between 5 and 300 acres.  Recommended values are 40 to 80 acres.")
                txtArea.Focus()
                Return True
            Else
                If CDbl(txtArea.Text) < 5 Or CDbl(txtArea.Text) > 300 Then
                    'zero is an error
                    MsgBox("Area must be a numberic value between 5 and 300 acres.  Recommended values are 40 to 80 acres.")
                    txtArea.Focus()
                    Return True
                End If
            End If
        End If
        If cmbOperation.SelectedIndex = 2 Then 'Confluence
            If cmbBank2.SelectedIndex < 0 Then 'need a lateral bank
                MsgBox("Must select a Lateral Bank greater than the Main bank.")
                cmbBank2.Focus()
                Return True
            Else
                ' Asc compares the first character codes, so with banks A to F the lateral must
                ' come later in the alphabet. Main B allows C to F, and main F leaves no valid
                ' lateral.
                If Asc(cmbBank2.Text) <= Asc(cmbBank.Text) Then 'lateral must be greater  in letter than main
                    MsgBox("Must select a Lateral Bank greater than the Main bank.")
                    cmbBank2.Focus()
                    Return True
                End If
            End If
        End If
        If cmbOperation.SelectedIndex = 3 Then 'then we are a diversion
            If cmbSplit.SelectedIndex < 0 Or cmbSplit.SelectedIndex > 3 Then
                'need to select a way to make the split
                MsgBox("Must select a Diversion/Split Type.")
                cmbSplit.Focus()
                Return True
            End If
            If IsNumeric(txtSplit.Text) = False Then
                'need a value for the split
                MsgBox("The Split Flow/Percent must be a numeric value.")
                txtSplit.Focus()
                Return True
            Else
                If cmbSplit.SelectedIndex = 1 Then
                    ' The value is rounded as CInt would before the range test, so 0.4 becomes 0 and
                    ' 99.6 becomes 100, and both are rejected even though IsNumeric accepted them.
                    If Math.Round(CDbl(txtSplit.Text)) <= 0 Or Math.Round(CDbl(txtSplit.Text)) >= 100 Then 'outside limits
                        MsgBox("Split percentage must be greater than 0 but less than 100.")
                        cmbSplit.Focus()
                        Return True
                    End If
                Else
                    ' Every split index except 1 is a flow, accepted from 1 to 9,999,999 after
                    ' rounding.
                    If Math.Round(CDbl(txtSplit.Text)) <= 0 Or Math.Round(CDbl(txtSplit.Text)) > 9999999 Then 'outside limits
                        MsgBox("Split flow must be greater than 0 but less than 9,999,999.")
                        cmbSplit.Focus()
                        Return True
                    End If
                End If
            End If
            If cmbBank2.SelectedIndex < 0 Then 'need a lateral bank
                MsgBox("Must select a Lateral Bank greater than the Main bank.")
                cmbBank2.Focus()
                Return True
            Else
                If Asc(cmbBank2.Text) <= Asc(cmbBank.Text) Then 'lateral must be greater  in letter than main
                    MsgBox("Must select a Lateral Bank greater than the Main bank.")
                    cmbBank2.Focus()
                    Return True
                End If
            End If
        End If
        If cmbOperation.SelectedIndex = 4 Then 'then we are an Import 
            If cmbHydro.SelectedItem Is Nothing Then
                'no hydrograph chosen to import
                MsgBox("You must select a hydrograph to import for this point.", MsgBoxStyle.OkOnly, "Error")
                cmbHydro.Focus()
                Return True
            End If

            If IsNumeric(txtArea.Text) = False Then
                MsgBox("Area must be a numberic value between 10 and 9,999,999 acres.")
                txtArea.Focus()
                Return True
            Else
                ' An imported hydrograph's area allows 10 to 9,999,999 acres, a wider range than
                ' the 5 to 300 of a computed subarea.
                If CDbl(txtArea.Text) < 10 Or CDbl(txtArea.Text) > 9999999 Then
                    'outside the allowed range
                    MsgBox("Area must be a numberic value between 10 and 9,999,999 acres.")
                    txtArea.Focus()
                    Return True
                End If
            End If
        End If
        Return False 'selected subarea doesnt break the above rules
    End Function

    ''' <summary>
    ''' intOperation picks the operation and intId the node number only for a new entry, when pSub
    ''' is Nothing. When editing, the stored values are used instead.
    ''' </summary>
    Public Sub SetupForm(pSub As COpsSubarea, pProject As CProject, intId As Long, Optional intOperation As Integer = 0)
        'Put the information in the selected subarea onto the form
        Dim i As Long
        Dim pCrv As CCurveInfo
        Dim pSoil As CSoils
        Dim pSoilCrv As CSoilCurve
        Dim pIni As CIniFile
        Dim j As Long

        pIni = New CIniFile
        pIni.LoadIniFile()
        ' Override is allowed only when both the ini setting and the project allow it. The ini
        ' file is read again each time the form is set up.
        blnCanOverride = pIni.blnOverride
        pIni = Nothing

        ' pProj must be set before cmbOperation.SelectedIndex is assigned below. That assignment
        ' raises SelectedIndexChanged, and UpdateForm reads pProj.GetHydroFileName when the
        ' operation is Import Hydrograph.
        pProj = pProject
        If pProj.blnOverride = False Then
            blnCanOverride = False 'pin the variable to false if the project cannot override
        End If
        pSoil = pProject.GetSoils 'get the soils object

        'Populate the soils curves allowed for the group chosen in the project
        For i = 0 To pSoil.arrCurves.Count - 1
            'there is no difference for soilcurves of what type they are so this caste is fine, but data types can cause bugs later
            pSoilCrv = pSoil.arrCurves(i)
            ' Only curves in the project's chosen curve set are offered, so cmbSoils.Text below
            ' can only select a name from this filtered list.
            If pSoilCrv.strCurveGroup = pProject.strUseCurveSet Then
                cmbSoils.Items.Add(pSoilCrv.strName) 'add to list
            End If
        Next i
        'populate the rainfall zones, the rain1-4 keys are what is saved but they are not shown this way on the form
        i = 0
        ' i counts only the rain curves actually added, so j is a combobox index, not the RAIN
        ' number. If the project has no curve for strRain1, RAIN2 lands at index 0.
        j = -1 'no rain curve selected until a matching one is found
        pCrv = pProject.GetRainCurveInfo(pProject.strRain1)
        If pCrv IsNot Nothing Then
            ' cmdOk_Click saves this key into strMass, not the display text, so a saved subarea
            ' always holds RAIN1 to RAIN4.
            pCrv.SetKey("RAIN1")
            cmbRain.Items.Add(pCrv)
            If pSub IsNot Nothing Then
                If pSub.strMass = "RAIN1" Then
                    j = i
                End If
            End If
            i += 1
        End If
        pCrv = pProject.GetRainCurveInfo(pProject.strRain2)
        If pCrv IsNot Nothing Then
            pCrv.SetKey("RAIN2")
            cmbRain.Items.Add(pCrv)
            If pSub IsNot Nothing Then
                If pSub.strMass = "RAIN2" Then
                    j = i
                End If
            End If
            i += 1
        End If
        pCrv = pProject.GetRainCurveInfo(pProject.strRain3)
        If pCrv IsNot Nothing Then
            pCrv.SetKey("RAIN3")
            cmbRain.Items.Add(pCrv)
            If pSub IsNot Nothing Then
                If pSub.strMass = "RAIN3" Then
                    j = i
                End If
            End If
            i += 1
        End If
        pCrv = pProject.GetRainCurveInfo(pProject.strRain4)
        If pCrv IsNot Nothing Then
            pCrv.SetKey("RAIN4")
            cmbRain.Items.Add(pCrv)
            If pSub IsNot Nothing Then
                If pSub.strMass = "RAIN4" Then
                    j = i
                End If
            End If
            i += 1
        End If
        If pSub Is Nothing Then
            'New operation
            pSubarea = New COpsSubarea(pProject.intStorm)
            'and give it some default values
            pSubarea.intId = intId
            txtSubarea.Text = intId
            ' The boxes start at "0" so the integer conversions in cmdOk_Click have numeric text
            ' for operations that never validate them.
            txtTc.Text = "0"
            txtArea.Text = "0"
            txtImp.Text = "0"
            cmbBank.Text = "A"
            cmbBank2.Text = ""
            cmbOperation.SelectedIndex = intOperation
            cmbSplit.SelectedIndex = 0
            chkHydroPrint.Checked = False
            chkConf.Checked = False
            cmbSplit.SelectedIndex = 2
            txtSplit.Text = "0"
            cmbClearBank.Text = ""
            chkClearLateral.Checked = False
            j = 0
        Else
            ' The form edits a fresh COpsSubarea and leaves pSub untouched. The caller sees the
            ' changes only through pSubarea, and blnSave tells it whether Ok was pressed.
            pSubarea = New COpsSubarea(pProject.intStorm) 'we are editing a currently selected operation
            'Make a copy for the editing process just in case we need to back out
            With pSubarea
                .intId = pSub.intId
                .intArea = pSub.intArea
                .intImp = pSub.intImp
                .intTC = pSub.intTC
                .strMass = pSub.strMass
                .strSoil = pSub.strSoil
                .strHydroBank = pSub.strHydroBank
                .strJct = pSub.strJct
                .strDesc = pSub.strDesc
                .intOps = pSub.intOps
                .blnConfPrint = pSub.blnConfPrint
                .blnHydroPrint = pSub.blnHydroPrint
                .intSplit = pSub.intSplit
                .intSplitType = pSub.intSplitType
                .strHydro = pSub.strHydro
                .pRouting = pSub.pRouting
                .pRouting2 = pSub.pRouting2
                .pReservoir = pSub.pReservoir
                .strClear = pSub.strClear
                .intFreq = pSub.intFreq
                .blnClearLateral = pSub.blnClearLateral
            End With
            ' Assigning the index raises cmbOperation_SelectedIndexChanged straight away. intOps
            ' must be 0 to 4, the positions added in New, or the ComboBox throws.
            cmbOperation.SelectedIndex = pSubarea.intOps
            txtTc.Text = pSubarea.intTC
            txtArea.Text = pSubarea.intArea
            txtImp.Text = pSubarea.intImp
            txtSubarea.Text = pSubarea.intId
            cmbSoils.Text = pSubarea.strSoil
            ' j stays -1 when strMass matches none of the curves added above, and that clears the
            ' selection.
            cmbRain.SelectedIndex = j 'pick the storm, if the curve isnt found nothing is selected
            cmbBank.Text = pSubarea.strHydroBank
            cmbBank2.Text = pSubarea.strJct
            txtDesc.Text = pSubarea.strDesc
            chkConf.Checked = pSubarea.blnConfPrint
            chkHydroPrint.Checked = pSubarea.blnHydroPrint
            ' intSplitType is stored one higher than the list index, so 0 clears the selection and
            ' 1 to 4 pick the four split types; any other value throws.
            cmbSplit.SelectedIndex = pSubarea.intSplitType - 1
            If pSubarea.intSplitType = 2 Then
                lblQ.Text = "% of Flow:" 'They are entering percentages of the flow
            Else
                lblQ.Text = "Flow (cfs):"
            End If
            txtSplit.Text = pSubarea.intSplit
            cmbClearBank.Text = pSubarea.strClear
            chkClearLateral.Checked = pSubarea.blnClearLateral
            ' Any other stored frequency leaves cmbFrequency unselected.
            Select Case pSubarea.intFreq 'set the storm
                Case 10 'this fall in index 0
                    cmbFrequency.SelectedIndex = 0
                Case 25 'this fall in index 1
                    cmbFrequency.SelectedIndex = 1
                Case 50 'this fall in index 2
                    cmbFrequency.SelectedIndex = 2
                Case 100 'this fall in index 3
                    cmbFrequency.SelectedIndex = 3
            End Select
            If pSubarea.pRouting Is Nothing = False Then
                'work on a copy of the routing
                pRout = New COpsRouting(pSubarea.pRouting)
                txtRout.Text = pRout.ToString
            Else
                pRout = Nothing
                txtRout.Text = ""
            End If
            If pSubarea.pRouting2 Is Nothing = False Then
                'work on a copy of the second routing
                pRout2 = New COpsRouting(pSubarea.pRouting2)
                txtRout2.Text = pRout2.ToString
            Else
                pRout2 = Nothing
                txtRout2.Text = ""
            End If
            If pSubarea.pReservoir Is Nothing = False Then
                'work on a copy of the reservoir
                pReservoir = New COpsReservoir(pSubarea.pReservoir)
                txtReservoir.Text = pReservoir.ToString
            Else
                pReservoir = Nothing
                txtReservoir.Text = ""
            End If
            ' cmbHydro is filled only while the operation is Import Hydrograph, so for other
            ' operations there is nothing here to match.
            If pSubarea.strHydro.Length > 0 Then
                cmbHydro.SelectedItem = pSubarea.strHydro
            End If
        End If
        ' Setting cmbOperation above already ran UpdateForm, but before pRout, pRout2 and
        ' pReservoir were filled in. This second call redraws the routing groups and delete
        ' buttons from their final values.
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Shows and hides controls for the selected operation, sets the help topics and enables the
    ''' delete buttons. It runs on every operation change and after a routing or reservoir is
    ''' deleted.
    ''' </summary>
    Private Sub UpdateForm()
        'set the options available and needed for the selected item
        Dim pAllHydros As CHydros
        Dim pHydrograph As CHydrograph
        Dim strHydroName As String
        Dim i As Long
        Select Case cmbOperation.SelectedIndex
            Case 0
                'subarea was seleected
                SetHelp("LorroLin/Program/ModelOps/Subarea.htm") 'Select help file and topic
                SetResHelp("LorroLin/Program/ModelOps/ResInfo.htm")
                lblBank2.Visible = False
                cmbBank2.Visible = False
                lblTc.Visible = True
                txtTc.Visible = True
                lblImp.Visible = True
                txtImp.Visible = True
                lblArea.Visible = True
                txtArea.Visible = True
                lblSoils.Visible = True
                cmbSoils.Visible = True
                lblRain.Visible = True
                cmbRain.Visible = True
                lblTotalRain.Visible = True
                txtTotalRain.Visible = True
                chkConf.Visible = False
                chkHydroPrint.Visible = True
                lblSplit.Visible = False
                lblQ.Visible = False
                cmbSplit.Visible = False
                txtSplit.Visible = False
                lblHydro.Visible = False
                cmbHydro.Visible = False
                ' With a reservoir, the two routing groups become the routings before and after
                ' it. Without one, the second routing group is hidden for this operation.
                If pReservoir Is Nothing = False Then
                    GroupRout1.Text = "Channel Routing Before Reservoir"
                    lblRout2.Visible = True
                    txtRout2.Visible = True
                    cmdAddEdit2.Visible = True
                    cmdDelete2.Visible = True
                    GroupRout2.Text = "Channel Routing After Reservoir"
                    GroupRout2.Visible = True
                Else
                    GroupRout1.Text = "Main Channel Routing"
                    GroupRout2.Text = "Lateral Channel Routing"
                    GroupRout2.Visible = False
                    lblRout2.Visible = False
                    txtRout2.Visible = False
                    cmdAddEdit2.Visible = False
                    cmdDelete2.Visible = False
                End If
                lblClearBank.Visible = True
                cmbClearBank.Visible = True
                lblFrequency.Visible = True
                cmbFrequency.Visible = True
                If blnCanOverride = True Then
                    cmbFrequency.Enabled = True
                Else
                    cmbFrequency.Enabled = False
                End If
                GroupRes.Visible = True
                lblRes.Visible = True
                txtReservoir.Visible = True
                cmdAddRes.Visible = True
                cmdDeleteRes.Visible = True
                chkClearLateral.Visible = False
                lblSplitMsg.Visible = False
            Case 1
                'Dummy Node
                SetHelp("LorroLin/Program/ModelOps/Dummy.htm") 'Select help file and topic
                SetResHelp("LorroLin/Program/ModelOps/ResInfo.htm")
                lblBank2.Visible = False
                cmbBank2.Visible = False
                lblTc.Visible = False
                txtTc.Visible = False
                lblImp.Visible = False
                txtImp.Visible = False
                lblArea.Visible = False
                txtArea.Visible = False
                lblSoils.Visible = False
                cmbSoils.Visible = False
                lblRain.Visible = False
                cmbRain.Visible = False
                lblTotalRain.Visible = False
                txtTotalRain.Visible = False
                chkConf.Visible = False
                chkHydroPrint.Visible = True
                lblSplit.Visible = False
                lblQ.Visible = False
                cmbSplit.Visible = False
                txtSplit.Visible = False
                lblHydro.Visible = False
                cmbHydro.Visible = False
                If pReservoir Is Nothing = False Then
                    GroupRout1.Text = "Channel Routing Before Reservoir"
                    lblRout2.Visible = True
                    txtRout2.Visible = True
                    cmdAddEdit2.Visible = True
                    cmdDelete2.Visible = True
                    GroupRout2.Text = "Channel Routing After Reservoir"
                    GroupRout2.Visible = True
                Else
                    GroupRout1.Text = "Main Channel Routing"
                    GroupRout2.Text = "Lateral Channel Routing"
                    GroupRout2.Visible = False
                    lblRout2.Visible = False
                    txtRout2.Visible = False
                    cmdAddEdit2.Visible = False
                    cmdDelete2.Visible = False
                End If
                lblClearBank.Visible = True
                cmbClearBank.Visible = True
                lblFrequency.Visible = False
                cmbFrequency.Visible = False
                GroupRes.Visible = True
                lblRes.Visible = True
                txtReservoir.Visible = True
                cmdAddRes.Visible = True
                cmdDeleteRes.Visible = True
                chkClearLateral.Visible = False
                lblSplitMsg.Visible = False
            Case 2
                'confluence/junction
                SetHelp("LorroLin/Program/ModelOps/conf.htm") 'Select help file and topic
                SetResHelp("LorroLin/Program/ModelOps/ResInfo.htm")
                lblBank2.Visible = True
                cmbBank2.Visible = True
                lblTc.Visible = False
                txtTc.Visible = False
                lblImp.Visible = False
                txtImp.Visible = False
                lblArea.Visible = False
                txtArea.Visible = False
                lblSoils.Visible = False
                cmbSoils.Visible = False
                lblRain.Visible = False
                cmbRain.Visible = False
                lblTotalRain.Visible = False
                txtTotalRain.Visible = False
                chkConf.Visible = True
                chkHydroPrint.Visible = True
                lblSplit.Visible = False
                lblQ.Visible = False
                cmbSplit.Visible = False
                txtSplit.Visible = False
                lblHydro.Visible = False
                cmbHydro.Visible = False
                If pReservoir Is Nothing = False Then
                    GroupRout1.Text = "Channel Routing Before Reservoir"
                    lblRout2.Visible = True
                    txtRout2.Visible = True
                    cmdAddEdit2.Visible = True
                    cmdDelete2.Visible = True
                    GroupRout2.Text = "Channel Routing After Reservoir"
                    GroupRout2.Visible = True
                Else
                    GroupRout1.Text = "Main Channel Routing"
                    GroupRout2.Text = "Lateral Channel Routing"
                    GroupRout2.Visible = False
                    lblRout2.Visible = False
                    txtRout2.Visible = False
                    cmdAddEdit2.Visible = False
                    cmdDelete2.Visible = False
                End If
                lblClearBank.Visible = False
                cmbClearBank.Visible = False
                lblFrequency.Visible = False
                cmbFrequency.Visible = False
                GroupRes.Visible = True
                lblRes.Visible = True
                txtReservoir.Visible = True
                cmdAddRes.Visible = True
                cmdDeleteRes.Visible = True
                chkClearLateral.Visible = False
                lblSplitMsg.Visible = False
            Case 3
                'Diversion/split
                SetHelp("LorroLin/Program/ModelOps/Divert.htm") 'Select help file and topic
                SetResHelp("LorroLin/Program/ModelOps/Divert.htm")
                lblBank2.Visible = True
                cmbBank2.Visible = True
                lblTc.Visible = False
                txtTc.Visible = False
                lblImp.Visible = False
                txtImp.Visible = False
                lblArea.Visible = False
                txtArea.Visible = False
                lblSoils.Visible = False
                cmbSoils.Visible = False
                lblRain.Visible = False
                cmbRain.Visible = False
                lblTotalRain.Visible = False
                txtTotalRain.Visible = False
                chkConf.Visible = True
                chkHydroPrint.Visible = True
                lblSplit.Visible = True
                lblQ.Visible = True
                cmbSplit.Visible = True
                txtSplit.Visible = True
                lblHydro.Visible = False
                cmbHydro.Visible = False
                ' A diversion always shows the lateral routing and hides the reservoir group,
                ' whether or not pReservoir is set.
                GroupRout1.Text = "Main Channel Routing"
                txtRout2.Visible = True
                cmdAddEdit2.Visible = True
                cmdDelete2.Visible = True
                lblRout2.Visible = True
                GroupRout2.Visible = True
                GroupRout2.Text = "Lateral Channel Routing"
                lblClearBank.Visible = False
                cmbClearBank.Visible = False
                lblFrequency.Visible = False
                cmbFrequency.Visible = False
                GroupRes.Visible = False
                lblRes.Visible = False
                txtReservoir.Visible = False
                cmdAddRes.Visible = False
                cmdDeleteRes.Visible = False
                chkClearLateral.Visible = True
                chkClearLateral.Enabled = True
                If cmbSplit.Text = "Above Base in Main" Then
                    lblSplitMsg.Visible = True
                Else
                    lblSplitMsg.Visible = False
                End If
            Case 4
                'import Hydrograph
                SetHelp("LorroLin/Program/ModelOps/Import.htm") 'Select help file and topic
                SetResHelp("LorroLin/Program/ModelOps/Import.htm")
                lblBank2.Visible = False
                cmbBank2.Visible = False
                lblTc.Visible = False
                txtTc.Visible = False
                lblImp.Visible = False
                txtImp.Visible = False
                lblArea.Visible = True
                txtArea.Visible = True
                lblSoils.Visible = False
                cmbSoils.Visible = False
                lblRain.Visible = False
                cmbRain.Visible = False
                lblTotalRain.Visible = False
                txtTotalRain.Visible = False
                chkConf.Visible = False
                chkHydroPrint.Visible = True
                lblSplit.Visible = False
                lblQ.Visible = False
                cmbSplit.Visible = False
                txtSplit.Visible = False
                lblHydro.Visible = True
                cmbHydro.Visible = True
                GroupRout2.Visible = False
                txtRout2.Visible = False
                cmdAddEdit2.Visible = False
                cmdDelete2.Visible = False
                lblRout2.Visible = False
                lblClearBank.Visible = True
                cmbClearBank.Visible = True
                lblFrequency.Visible = False
                cmbFrequency.Visible = False
                GroupRes.Visible = False
                lblRes.Visible = False
                txtReservoir.Visible = False
                cmdAddRes.Visible = False
                cmdDeleteRes.Visible = False
                chkClearLateral.Visible = False
                lblSplitMsg.Visible = False
                ' The list is rebuilt from the project's import file on every redraw, so the
                ' current choice is kept by name and reselected after reloading. strHydroName stays
                ' Nothing when nothing was selected.
                strHydroName = CStr(cmbHydro.SelectedItem) 'remember the selected hydrograph
                cmbHydro.Items.Clear()
                pAllHydros = New CHydros
                pAllHydros.LoadImportHydrographs(pProj.GetHydroFileName())
                For i = 0 To pAllHydros.arrCurves.Count - 1
                    pHydrograph = pAllHydros.arrCurves(i)
                    cmbHydro.Items.Add(pHydrograph.strName)
                Next i
                If strHydroName Is Nothing = False Then
                    cmbHydro.SelectedItem = strHydroName
                End If
        End Select
        ' Each delete button is enabled only while its routing or reservoir exists.
        If pSubarea IsNot Nothing Then
            If pRout Is Nothing = True Then
                cmdDelete.Enabled = False
            Else
                cmdDelete.Enabled = True
            End If
            If pRout2 Is Nothing = True Then
                cmdDelete2.Enabled = False
            Else
                cmdDelete2.Enabled = True
            End If
            If pReservoir Is Nothing = True Then
                cmdDeleteRes.Enabled = False
            Else
                cmdDeleteRes.Enabled = True
            End If
        End If
        UpdateRain()
    End Sub

    ''' <summary>
    ''' txtTotalRain shows a placeholder while a zone is chosen and is cleared otherwise. It stays
    ''' disabled, so it is display only.
    ''' </summary>
    Private Sub UpdateRain()
        'update the total rainfall for the selected item
        If CType(cmbRain.SelectedItem, CCurveInfo) IsNot Nothing Then
            txtTotalRain.Text = "TBD"
        Else
            txtTotalRain.Text = "" 'wipe out old value
        End If
        txtTotalRain.Enabled = False
    End Sub

    Private Sub cmbOperation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbOperation.SelectedIndexChanged
        'switch to a new operation
        UpdateForm()
    End Sub

    Private Sub cmbRain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRain.SelectedIndexChanged
        UpdateRain()
    End Sub

    Private Sub cmbFrequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFrequency.SelectedIndexChanged
        Select Case cmbFrequency.SelectedIndex
            Case 0
                'do nothing
            Case 1
                'do nothing
            Case 2
                'do nothing
            Case 3
                'do nothing
        End Select
        ' Changing the storm refreshes the total rainfall box.
        UpdateRain()
    End Sub

    ''' <summary>
    ''' Only index 1 is a percentage, matching the 1 to 99 check in ErrorCheck. Index 3 also shows
    ''' the base formula hint.
    ''' </summary>
    Private Sub cmbSplit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSplit.SelectedIndexChanged
        'the choice changed in the type of split from proportional
        If cmbSplit.SelectedIndex = 1 Then
            lblQ.Text = "% of Flow:"
            lblSplitMsg.Visible = False
        ElseIf cmbSplit.SelectedIndex = 3 Then
            lblQ.Text = "Flow (cfs):"
            lblSplitMsg.Visible = True
        Else
            lblQ.Text = "Flow (cfs):"
            lblSplitMsg.Visible = False
        End If
    End Sub

    Private Sub cmdAddEdit_Click(sender As Object, e As EventArgs) Handles cmdAddEdit.Click
        'add a main channel routing
        Dim pRoutForm As FormRouting
        pRoutForm = New FormRouting
        pRoutForm.SetupForm(pRout)
        pRoutForm.ShowDialog()
        If pRoutForm.blnOk Then
            'copy the item over to the pRout object
            pRout = New COpsRouting(pRoutForm.pRouting)
            txtRout.Text = pRout.ToString
        Else
            'do nothing
        End If
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        'delete a main channel routing
        If MsgBox("Do you want to delete the routing operation for this subarea?", MsgBoxStyle.YesNo, "Warning! Deleting Data") = MsgBoxResult.Yes Then
            txtRout.Text = ""
            ' Only the working routing is cleared. pSubarea.pRouting changes only when Ok is
            ' pressed.
            pRout = Nothing
            UpdateForm()
        Else
            'do nothing
        End If
    End Sub

    Private Sub cmdAddRes_Click(sender As Object, e As EventArgs) Handles cmdAddRes.Click
        'add a reservoir operation
        Dim pResForm As FormReservoir
        pResForm = New FormReservoir
        ' The bank passed on is the one held in pSubarea, not the current cmbBank choice, which is
        ' copied into pSubarea only on Ok.
        pResForm.SetupForm(pReservoir, pSubarea.intId, pSubarea.strHydroBank)
        pResForm.ShowDialog()
        If pResForm.blnOk Then
            'copy the item over to the pReservoir object
            pReservoir = New COpsReservoir(pResForm.pRes)
            txtReservoir.Text = pReservoir.ToString
        Else
            'do nothing
        End If
        ' Adding a reservoir switches the routing groups to the before and after reservoir titles,
        ' so the layout is redrawn even when the reservoir form was cancelled.
        UpdateForm()
    End Sub

    Private Sub cmdDeleteRes_Click(sender As Object, e As EventArgs) Handles cmdDeleteRes.Click
        'delete reservoir operation
        If MsgBox("Do you want to delete the reservoir operation for this subarea?", MsgBoxStyle.YesNo, "Warning! Deleting Data") = MsgBoxResult.Yes Then
            txtReservoir.Text = ""
            ' Only the working reservoir is cleared, and UpdateForm then turns the routing groups
            ' back to main and lateral.
            pReservoir = Nothing
            UpdateForm()
        Else
            'do nothing
        End If
    End Sub

    Private Sub cmdAddEdit2_Click(sender As Object, e As EventArgs) Handles cmdAddEdit2.Click
        'add a channel routing
        Dim pRoutForm As FormRouting
        pRoutForm = New FormRouting
        pRoutForm.SetupForm(pRout2)
        pRoutForm.ShowDialog()
        If pRoutForm.blnOk Then
            'copy the item over to the pRout2 object
            pRout2 = New COpsRouting(pRoutForm.pRouting)
            txtRout2.Text = pRout2.ToString
        Else
            'do nothing
        End If
    End Sub

    Private Sub cmdDelete2_Click(sender As Object, e As EventArgs) Handles cmdDelete2.Click
        'delete a channel routing
        Dim strMsg As String

        If pReservoir Is Nothing = False Then
            'There is a reservoir so this routing is the routing after the reservoir
            strMsg = "Do you want to delete the routing after the reservoir for this subarea?"
        Else
            'There is no reservoir so this is a normal lateral routing after the Main Bank
            strMsg = "Do you want to delete the lateral routing operation for this subarea?"
        End If
        If MsgBox(strMsg, MsgBoxStyle.YesNo, "Warning! Deleting Data") = MsgBoxResult.Yes Then
            txtRout2.Text = ""
            pRout2 = Nothing
            UpdateForm()
        Else
            'do nothing
        End If
    End Sub

    ''' <summary>
    ''' Each keyword is the topic path plus an anchor in the help file, for example Subarea.htm with
    ''' #TC for the time of concentration box.
    ''' </summary>
    Private Sub SetHelp(strFile As String)
        'Set all the things with help
        HelpProv.SetHelpKeyword(Me, strFile)
        'Node
        HelpProv.SetHelpKeyword(lblNode, strFile & "#Number")
        HelpProv.SetHelpKeyword(txtSubarea, strFile & "#Number")
        'Operation
        HelpProv.SetHelpKeyword(lblOperation, strFile & "#Operation")
        HelpProv.SetHelpKeyword(cmbOperation, strFile & "#Operation")
        'Hydro Bank
        HelpProv.SetHelpKeyword(lblBank, strFile & "#Bank")
        HelpProv.SetHelpKeyword(cmbBank, strFile & "#Bank")
        'Lateral Bank
        HelpProv.SetHelpKeyword(lblBank2, strFile & "#Lateral")
        HelpProv.SetHelpKeyword(cmbBank2, strFile & "#Lateral")
        'Clear Bank
        HelpProv.SetHelpKeyword(lblClearBank, strFile & "#Clear")
        HelpProv.SetHelpKeyword(cmbClearBank, strFile & "#Clear")
        'Description
        HelpProv.SetHelpKeyword(lblDesc, strFile & "#Desc")
        HelpProv.SetHelpKeyword(txtDesc, strFile & "#Desc")
        'Time of Concentration
        HelpProv.SetHelpKeyword(lblTc, strFile & "#TC")
        HelpProv.SetHelpKeyword(txtTc, strFile & "#TC")
        'Percent Impervious
        HelpProv.SetHelpKeyword(lblImp, strFile & "#Imp")
        HelpProv.SetHelpKeyword(txtImp, strFile & "#Imp")
        'Area
        HelpProv.SetHelpKeyword(lblArea, strFile & "#Area")
        HelpProv.SetHelpKeyword(txtArea, strFile & "#Area")
        'Soil Curve
        HelpProv.SetHelpKeyword(lblSoils, strFile & "#Soils")
        HelpProv.SetHelpKeyword(cmbSoils, strFile & "#Soils")
        'Rainfall Zone
        HelpProv.SetHelpKeyword(lblRain, strFile & "#Rain")
        HelpProv.SetHelpKeyword(cmbRain, strFile & "#Rain")
        'Total Rainfall 
        HelpProv.SetHelpKeyword(lblTotalRain, strFile & "#TotalRain")
        HelpProv.SetHelpKeyword(txtTotalRain, strFile & "#TotalRain")
        'Confluence Printout
        HelpProv.SetHelpKeyword(chkConf, strFile & "#Conf")
        'Hydrograph Printout
        HelpProv.SetHelpKeyword(chkHydroPrint, strFile & "#HydroPrint")
        'Split Type
        HelpProv.SetHelpKeyword(lblSplit, strFile & "#SplitQ")
        HelpProv.SetHelpKeyword(lblQ, strFile & "#SplitQ")
        HelpProv.SetHelpKeyword(cmbSplit, strFile & "#Split")
        HelpProv.SetHelpKeyword(txtSplit, strFile & "#Split")
        'import hydrograph
        HelpProv.SetHelpKeyword(lblHydro, strFile & "#Hydro")
        HelpProv.SetHelpKeyword(cmbHydro, strFile & "#Hydro")
        'Main routing
        HelpProv.SetHelpKeyword(GroupRout1, strFile & "#Rout1")
        HelpProv.SetHelpKeyword(lblRout1, strFile & "#Rout1")
        HelpProv.SetHelpKeyword(txtRout, strFile & "#Rout1")
        HelpProv.SetHelpKeyword(cmdAddEdit, strFile & "#Rout1Add")
        HelpProv.SetHelpKeyword(cmdDelete, strFile & "#Rout1Delete")
        'Frequency
        HelpProv.SetHelpKeyword(lblFrequency, strFile & "#Freq")
        HelpProv.SetHelpKeyword(cmbFrequency, strFile & "#Freq")
        'Clear lateral
        HelpProv.SetHelpKeyword(chkClearLateral, strFile & "#ClearLat")
    End Sub

    ''' <summary>
    ''' Kept apart from SetHelp so Diversion/Split and Import can point the second routing and the
    ''' reservoir at their own page, while the other operations use ResInfo.htm.
    ''' </summary>
    Private Sub SetResHelp(strFile As String)
        'Lateral Routing
        HelpProv.SetHelpKeyword(GroupRout2, strFile & "#Rout2")
        HelpProv.SetHelpKeyword(lblRout2, strFile & "#Rout2")
        HelpProv.SetHelpKeyword(txtRout2, strFile & "#Rout2")
        HelpProv.SetHelpKeyword(cmdAddEdit2, strFile & "#Rout2Add")
        HelpProv.SetHelpKeyword(cmdDelete2, strFile & "#Rout2Delete")
        'Reservior
        HelpProv.SetHelpKeyword(GroupRes, strFile & "#Res")
        HelpProv.SetHelpKeyword(lblRes, strFile & "#Res")
        HelpProv.SetHelpKeyword(txtReservoir, strFile & "#Res")
        HelpProv.SetHelpKeyword(cmdAddRes, strFile & "#ResAdd")
        HelpProv.SetHelpKeyword(cmdDeleteRes, strFile & "#ResDelete")
    End Sub
End Class
