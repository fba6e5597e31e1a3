Partial Class FormReservoir
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents OpenDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbBank1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdDeletePoint As System.Windows.Forms.Button
    Friend WithEvents cmdAddPoint As System.Windows.Forms.Button
    Friend WithEvents lstPoints As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSpill As System.Windows.Forms.TextBox
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSubarea As System.Windows.Forms.TextBox
    Friend WithEvents txtAdjust As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFatten As System.Windows.Forms.ComboBox
    Friend WithEvents txtRain As System.Windows.Forms.TextBox
    Friend WithEvents lblRain As System.Windows.Forms.Label
    Friend WithEvents txtSCS As System.Windows.Forms.TextBox
    Friend WithEvents lblSCS As System.Windows.Forms.Label
    Friend WithEvents txtArea As System.Windows.Forms.TextBox
    Friend WithEvents chkOverride As System.Windows.Forms.CheckBox
    Friend WithEvents txtFree As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtStage As System.Windows.Forms.TextBox
    Friend WithEvents txtStorage As System.Windows.Forms.TextBox
    Friend WithEvents txtDischarge As System.Windows.Forms.TextBox
    Friend WithEvents chkReservoir As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbBank1 = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdDeletePoint = New System.Windows.Forms.Button()
        Me.cmdAddPoint = New System.Windows.Forms.Button()
        Me.lstPoints = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSpill = New System.Windows.Forms.TextBox()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSubarea = New System.Windows.Forms.TextBox()
        Me.txtAdjust = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbFatten = New System.Windows.Forms.ComboBox()
        Me.txtRain = New System.Windows.Forms.TextBox()
        Me.lblRain = New System.Windows.Forms.Label()
        Me.txtSCS = New System.Windows.Forms.TextBox()
        Me.lblSCS = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtArea = New System.Windows.Forms.TextBox()
        Me.chkOverride = New System.Windows.Forms.CheckBox()
        Me.txtFree = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtStage = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtStorage = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDischarge = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkReservoir = New System.Windows.Forms.CheckBox()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.OpenDlg = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDlg = New System.Windows.Forms.SaveFileDialog()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.HelpProv.SetHelpKeyword(Me.Label2, "LorroLin/Program/ModelOps/Reservoir.htm#Bank")
        Me.HelpProv.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(248, 11)
        Me.Label2.Name = "Label2"
        Me.HelpProv.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(144, 16)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "Primary Hydrograph Bank:"
        '
        'cmbBank1
        '
        Me.HelpProv.SetHelpKeyword(Me.cmbBank1, "LorroLin/Program/ModelOps/Reservoir.htm#Bank")
        Me.HelpProv.SetHelpNavigator(Me.cmbBank1, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbBank1.ItemHeight = 13
        Me.cmbBank1.Location = New System.Drawing.Point(392, 8)
        Me.cmbBank1.MaxLength = 1
        Me.cmbBank1.Name = "cmbBank1"
        Me.HelpProv.SetShowHelp(Me.cmbBank1, True)
        Me.cmbBank1.Size = New System.Drawing.Size(80, 21)
        Me.cmbBank1.TabIndex = 68
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdCancel, "LorroLin/Program/ModelOps/Reservoir.htm#Cancel")
        Me.HelpProv.SetHelpNavigator(Me.cmdCancel, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCancel.Location = New System.Drawing.Point(576, 432)
        Me.cmdCancel.Name = "cmdCancel"
        Me.HelpProv.SetShowHelp(Me.cmdCancel, True)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 88
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOk
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdOk, "LorroLin/Program/ModelOps/Reservoir.htm#Ok")
        Me.HelpProv.SetHelpNavigator(Me.cmdOk, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdOk.Location = New System.Drawing.Point(576, 400)
        Me.cmdOk.Name = "cmdOk"
        Me.HelpProv.SetShowHelp(Me.cmdOk, True)
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 87
        Me.cmdOk.Text = "Ok"
        '
        'cmdDeletePoint
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdDeletePoint, "LorroLin/Program/ModelOps/Reservoir.htm#Delete")
        Me.HelpProv.SetHelpNavigator(Me.cmdDeletePoint, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDeletePoint.Location = New System.Drawing.Point(528, 328)
        Me.cmdDeletePoint.Name = "cmdDeletePoint"
        Me.HelpProv.SetShowHelp(Me.cmdDeletePoint, True)
        Me.cmdDeletePoint.Size = New System.Drawing.Size(80, 23)
        Me.cmdDeletePoint.TabIndex = 84
        Me.cmdDeletePoint.Text = "Delete"
        '
        'cmdAddPoint
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdAddPoint, "LorroLin/Program/ModelOps/Reservoir.htm#Add")
        Me.HelpProv.SetHelpNavigator(Me.cmdAddPoint, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAddPoint.Location = New System.Drawing.Point(528, 296)
        Me.cmdAddPoint.Name = "cmdAddPoint"
        Me.HelpProv.SetShowHelp(Me.cmdAddPoint, True)
        Me.cmdAddPoint.Size = New System.Drawing.Size(80, 23)
        Me.cmdAddPoint.TabIndex = 82
        Me.cmdAddPoint.Text = "Add/Update"
        '
        'lstPoints
        '
        Me.lstPoints.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProv.SetHelpKeyword(Me.lstPoints, "LorroLin/Program/ModelOps/Reservoir.htm#SSD")
        Me.HelpProv.SetHelpNavigator(Me.lstPoints, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstPoints.ItemHeight = 14
        Me.lstPoints.Location = New System.Drawing.Point(24, 208)
        Me.lstPoints.Name = "lstPoints"
        Me.HelpProv.SetShowHelp(Me.lstPoints, True)
        Me.lstPoints.Size = New System.Drawing.Size(320, 242)
        Me.lstPoints.TabIndex = 81
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/ModelOps/Reservoir.htm#Spillway")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(375, 163)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(177, 16)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Emergency Spillway Elevation (ft):"
        '
        'txtSpill
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSpill, "LorroLin/Program/ModelOps/Reservoir.htm#Spillway")
        Me.HelpProv.SetHelpNavigator(Me.txtSpill, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSpill.Location = New System.Drawing.Point(552, 160)
        Me.txtSpill.Name = "txtSpill"
        Me.HelpProv.SetShowHelp(Me.txtSpill, True)
        Me.txtSpill.Size = New System.Drawing.Size(64, 20)
        Me.txtSpill.TabIndex = 91
        '
        'txtDesc
        '
        Me.HelpProv.SetHelpKeyword(Me.txtDesc, "LorroLin/Program/ModelOps/Reservoir.htm#Desc")
        Me.HelpProv.SetHelpNavigator(Me.txtDesc, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDesc.Location = New System.Drawing.Point(136, 40)
        Me.txtDesc.Name = "txtDesc"
        Me.HelpProv.SetShowHelp(Me.txtDesc, True)
        Me.txtDesc.Size = New System.Drawing.Size(504, 20)
        Me.txtDesc.TabIndex = 95
        '
        'Label6
        '
        Me.HelpProv.SetHelpKeyword(Me.Label6, "LorroLin/Program/ModelOps/Reservoir.htm#Desc")
        Me.HelpProv.SetHelpNavigator(Me.Label6, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label6.Location = New System.Drawing.Point(16, 43)
        Me.Label6.Name = "Label6"
        Me.HelpProv.SetShowHelp(Me.Label6, True)
        Me.Label6.Size = New System.Drawing.Size(120, 16)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "Reservoir Description:"
        '
        'Label3
        '
        Me.HelpProv.SetHelpKeyword(Me.Label3, "LorroLin/Program/ModelOps/Reservoir.htm#Node")
        Me.HelpProv.SetHelpNavigator(Me.Label3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label3.Location = New System.Drawing.Point(51, 9)
        Me.Label3.Name = "Label3"
        Me.HelpProv.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(85, 16)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "Node Number:"
        '
        'txtSubarea
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSubarea, "LorroLin/Program/ModelOps/Reservoir.htm#Node")
        Me.HelpProv.SetHelpNavigator(Me.txtSubarea, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSubarea.Location = New System.Drawing.Point(136, 8)
        Me.txtSubarea.Name = "txtSubarea"
        Me.txtSubarea.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtSubarea, True)
        Me.txtSubarea.Size = New System.Drawing.Size(89, 20)
        Me.txtSubarea.TabIndex = 92
        '
        'txtAdjust
        '
        Me.HelpProv.SetHelpKeyword(Me.txtAdjust, "LorroLin/Program/ModelOps/Reservoir.htm#Adjust")
        Me.HelpProv.SetHelpNavigator(Me.txtAdjust, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtAdjust.Location = New System.Drawing.Point(184, 72)
        Me.txtAdjust.Name = "txtAdjust"
        Me.HelpProv.SetShowHelp(Me.txtAdjust, True)
        Me.txtAdjust.Size = New System.Drawing.Size(100, 20)
        Me.txtAdjust.TabIndex = 102
        '
        'Label5
        '
        Me.HelpProv.SetHelpKeyword(Me.Label5, "LorroLin/Program/ModelOps/Reservoir.htm#Adjust")
        Me.HelpProv.SetHelpNavigator(Me.Label5, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label5.Location = New System.Drawing.Point(13, 75)
        Me.Label5.Name = "Label5"
        Me.HelpProv.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(168, 16)
        Me.Label5.TabIndex = 101
        Me.Label5.Text = "Hydrograph Adjustment Factor:"
        '
        'Label7
        '
        Me.HelpProv.SetHelpKeyword(Me.Label7, "LorroLin/Program/ModelOps/Reservoir.htm#FattenMethod")
        Me.HelpProv.SetHelpNavigator(Me.Label7, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label7.Location = New System.Drawing.Point(32, 20)
        Me.Label7.Name = "Label7"
        Me.HelpProv.SetShowHelp(Me.Label7, True)
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 104
        Me.Label7.Text = "Fatten Method:"
        '
        'cmbFatten
        '
        Me.HelpProv.SetHelpKeyword(Me.cmbFatten, "LorroLin/Program/ModelOps/Reservoir.htm#FattenMethod")
        Me.HelpProv.SetHelpNavigator(Me.cmbFatten, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFatten.ItemHeight = 13
        Me.cmbFatten.Location = New System.Drawing.Point(136, 120)
        Me.cmbFatten.Name = "cmbFatten"
        Me.HelpProv.SetShowHelp(Me.cmbFatten, True)
        Me.cmbFatten.Size = New System.Drawing.Size(152, 21)
        Me.cmbFatten.TabIndex = 103
        Me.cmbFatten.Text = "ComboBox1"
        '
        'txtRain
        '
        Me.HelpProv.SetHelpKeyword(Me.txtRain, "LorroLin/Program/ModelOps/Reservoir.htm#Rainfall")
        Me.HelpProv.SetHelpNavigator(Me.txtRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtRain.Location = New System.Drawing.Point(552, 120)
        Me.txtRain.Name = "txtRain"
        Me.HelpProv.SetShowHelp(Me.txtRain, True)
        Me.txtRain.Size = New System.Drawing.Size(64, 20)
        Me.txtRain.TabIndex = 106
        '
        'lblRain
        '
        Me.HelpProv.SetHelpKeyword(Me.lblRain, "LorroLin/Program/ModelOps/Reservoir.htm#Rainfall")
        Me.HelpProv.SetHelpNavigator(Me.lblRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblRain.Location = New System.Drawing.Point(456, 19)
        Me.lblRain.Name = "lblRain"
        Me.HelpProv.SetShowHelp(Me.lblRain, True)
        Me.lblRain.Size = New System.Drawing.Size(80, 16)
        Me.lblRain.TabIndex = 105
        Me.lblRain.Text = "Rainfall (in):"
        '
        'txtSCS
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSCS, "LorroLin/Program/ModelOps/Reservoir.htm#SCS")
        Me.HelpProv.SetHelpNavigator(Me.txtSCS, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSCS.Location = New System.Drawing.Point(408, 120)
        Me.txtSCS.Name = "txtSCS"
        Me.HelpProv.SetShowHelp(Me.txtSCS, True)
        Me.txtSCS.Size = New System.Drawing.Size(40, 20)
        Me.txtSCS.TabIndex = 108
        '
        'lblSCS
        '
        Me.HelpProv.SetHelpKeyword(Me.lblSCS, "LorroLin/Program/ModelOps/Reservoir.htm#SCS")
        Me.HelpProv.SetHelpNavigator(Me.lblSCS, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSCS.Location = New System.Drawing.Point(278, 19)
        Me.lblSCS.Name = "lblSCS"
        Me.HelpProv.SetShowHelp(Me.lblSCS, True)
        Me.lblSCS.Size = New System.Drawing.Size(112, 16)
        Me.lblSCS.TabIndex = 107
        Me.lblSCS.Text = "SCS Curve Number:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.lblSCS)
        Me.GroupBox2.Controls.Add(Me.lblRain)
        Me.HelpProv.SetHelpKeyword(Me.GroupBox2, "LorroLin/Program/ModelOps/Reservoir.htm#Fatten")
        Me.HelpProv.SetHelpNavigator(Me.GroupBox2, System.Windows.Forms.HelpNavigator.Topic)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProv.SetShowHelp(Me.GroupBox2, True)
        Me.GroupBox2.Size = New System.Drawing.Size(632, 48)
        Me.GroupBox2.TabIndex = 101
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fatten Hydrograph:"
        '
        'txtArea
        '
        Me.HelpProv.SetHelpKeyword(Me.txtArea, "LorroLin/Program/ModelOps/Reservoir.htm#Area")
        Me.HelpProv.SetHelpNavigator(Me.txtArea, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtArea.Location = New System.Drawing.Point(536, 72)
        Me.txtArea.Name = "txtArea"
        Me.HelpProv.SetShowHelp(Me.txtArea, True)
        Me.txtArea.Size = New System.Drawing.Size(100, 20)
        Me.txtArea.TabIndex = 110
        '
        'chkOverride
        '
        Me.HelpProv.SetHelpKeyword(Me.chkOverride, "LorroLin/Program/ModelOps/Reservoir.htm#Area")
        Me.HelpProv.SetHelpNavigator(Me.chkOverride, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkOverride.Location = New System.Drawing.Point(360, 70)
        Me.chkOverride.Name = "chkOverride"
        Me.HelpProv.SetShowHelp(Me.chkOverride, True)
        Me.chkOverride.Size = New System.Drawing.Size(192, 24)
        Me.chkOverride.TabIndex = 111
        Me.chkOverride.Text = "Override Calculated Area (acres):"
        '
        'txtFree
        '
        Me.HelpProv.SetHelpKeyword(Me.txtFree, "LorroLin/Program/ModelOps/Reservoir.htm#Dam")
        Me.HelpProv.SetHelpNavigator(Me.txtFree, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtFree.Location = New System.Drawing.Point(552, 192)
        Me.txtFree.Name = "txtFree"
        Me.HelpProv.SetShowHelp(Me.txtFree, True)
        Me.txtFree.Size = New System.Drawing.Size(64, 20)
        Me.txtFree.TabIndex = 113
        '
        'Label8
        '
        Me.HelpProv.SetHelpKeyword(Me.Label8, "LorroLin/Program/ModelOps/Reservoir.htm#Dam")
        Me.HelpProv.SetHelpNavigator(Me.Label8, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label8.Location = New System.Drawing.Point(418, 195)
        Me.Label8.Name = "Label8"
        Me.HelpProv.SetShowHelp(Me.Label8, True)
        Me.Label8.Size = New System.Drawing.Size(134, 16)
        Me.Label8.TabIndex = 112
        Me.Label8.Text = "Top of Dam Elevation (ft):"
        '
        'Label9
        '
        Me.HelpProv.SetHelpKeyword(Me.Label9, "LorroLin/Program/ModelOps/Reservoir.htm#SSD")
        Me.HelpProv.SetHelpNavigator(Me.Label9, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label9.Location = New System.Drawing.Point(48, 192)
        Me.Label9.Name = "Label9"
        Me.HelpProv.SetShowHelp(Me.Label9, True)
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 114
        Me.Label9.Text = "Stage (ft)"
        '
        'Label10
        '
        Me.HelpProv.SetHelpKeyword(Me.Label10, "LorroLin/Program/ModelOps/Reservoir.htm#SSD")
        Me.HelpProv.SetHelpNavigator(Me.Label10, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label10.Location = New System.Drawing.Point(136, 192)
        Me.Label10.Name = "Label10"
        Me.HelpProv.SetShowHelp(Me.Label10, True)
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 115
        Me.Label10.Text = "Storage (ac-ft)"
        '
        'Label11
        '
        Me.HelpProv.SetHelpKeyword(Me.Label11, "LorroLin/Program/ModelOps/Reservoir.htm#SSD")
        Me.HelpProv.SetHelpNavigator(Me.Label11, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label11.Location = New System.Drawing.Point(248, 192)
        Me.Label11.Name = "Label11"
        Me.HelpProv.SetShowHelp(Me.Label11, True)
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 116
        Me.Label11.Text = "Discharge (cfs)"
        '
        'txtStage
        '
        Me.HelpProv.SetHelpKeyword(Me.txtStage, "LorroLin/Program/ModelOps/Reservoir.htm#Stage")
        Me.HelpProv.SetHelpNavigator(Me.txtStage, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtStage.Location = New System.Drawing.Point(440, 288)
        Me.txtStage.Name = "txtStage"
        Me.HelpProv.SetShowHelp(Me.txtStage, True)
        Me.txtStage.Size = New System.Drawing.Size(64, 20)
        Me.txtStage.TabIndex = 117
        '
        'Label12
        '
        Me.HelpProv.SetHelpKeyword(Me.Label12, "LorroLin/Program/ModelOps/Reservoir.htm#Stage")
        Me.HelpProv.SetHelpNavigator(Me.Label12, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label12.Location = New System.Drawing.Point(384, 291)
        Me.Label12.Name = "Label12"
        Me.HelpProv.SetShowHelp(Me.Label12, True)
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Stage (ft)"
        '
        'txtStorage
        '
        Me.HelpProv.SetHelpKeyword(Me.txtStorage, "LorroLin/Program/ModelOps/Reservoir.htm#Storage")
        Me.HelpProv.SetHelpNavigator(Me.txtStorage, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtStorage.Location = New System.Drawing.Point(440, 312)
        Me.txtStorage.Name = "txtStorage"
        Me.HelpProv.SetShowHelp(Me.txtStorage, True)
        Me.txtStorage.Size = New System.Drawing.Size(64, 20)
        Me.txtStorage.TabIndex = 119
        '
        'Label13
        '
        Me.HelpProv.SetHelpKeyword(Me.Label13, "LorroLin/Program/ModelOps/Reservoir.htm#Storage")
        Me.HelpProv.SetHelpNavigator(Me.Label13, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label13.Location = New System.Drawing.Point(360, 315)
        Me.Label13.Name = "Label13"
        Me.HelpProv.SetShowHelp(Me.Label13, True)
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Storage (ac-ft)"
        '
        'txtDischarge
        '
        Me.HelpProv.SetHelpKeyword(Me.txtDischarge, "LorroLin/Program/ModelOps/Reservoir.htm#Discharge")
        Me.HelpProv.SetHelpNavigator(Me.txtDischarge, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDischarge.Location = New System.Drawing.Point(440, 336)
        Me.txtDischarge.Name = "txtDischarge"
        Me.HelpProv.SetShowHelp(Me.txtDischarge, True)
        Me.txtDischarge.Size = New System.Drawing.Size(64, 20)
        Me.txtDischarge.TabIndex = 121
        '
        'Label14
        '
        Me.HelpProv.SetHelpKeyword(Me.Label14, "LorroLin/Program/ModelOps/Reservoir.htm#Discharge")
        Me.HelpProv.SetHelpNavigator(Me.Label14, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label14.Location = New System.Drawing.Point(360, 339)
        Me.Label14.Name = "Label14"
        Me.HelpProv.SetShowHelp(Me.Label14, True)
        Me.Label14.Size = New System.Drawing.Size(80, 16)
        Me.Label14.TabIndex = 122
        Me.Label14.Text = "Discharge (cfs)"
        '
        'chkReservoir
        '
        Me.HelpProv.SetHelpKeyword(Me.chkReservoir, "LorroLin/Program/ModelOps/Reservoir.htm#Route")
        Me.HelpProv.SetHelpNavigator(Me.chkReservoir, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkReservoir.Location = New System.Drawing.Point(24, 160)
        Me.chkReservoir.Name = "chkReservoir"
        Me.HelpProv.SetShowHelp(Me.chkReservoir, True)
        Me.chkReservoir.Size = New System.Drawing.Size(216, 16)
        Me.chkReservoir.TabIndex = 123
        Me.chkReservoir.Text = "Route through a reservoir"
        '
        'OpenDlg
        '
        Me.OpenDlg.FileName = "OpenFileDialog1"
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(350, 390)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(75, 23)
        Me.cmdImport.TabIndex = 124
        Me.cmdImport.Text = "Import CSV"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(350, 419)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 125
        Me.cmdExport.Text = "Export CSV"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'FormReservoir
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(664, 463)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.chkReservoir)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtDischarge)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtStorage)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtStage)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtFree)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtArea)
        Me.Controls.Add(Me.chkOverride)
        Me.Controls.Add(Me.txtSCS)
        Me.Controls.Add(Me.txtRain)
        Me.Controls.Add(Me.cmbFatten)
        Me.Controls.Add(Me.txtAdjust)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSubarea)
        Me.Controls.Add(Me.txtSpill)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdDeletePoint)
        Me.Controls.Add(Me.cmdAddPoint)
        Me.Controls.Add(Me.lstPoints)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbBank1)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/ModelOps/Reservoir.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormReservoir"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Reservoir Routing / Fattening"
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
