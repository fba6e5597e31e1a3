<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSubarea
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkClearLateral As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents lblSplitMsg As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBank = New System.Windows.Forms.Label()
        Me.cmbBank = New System.Windows.Forms.ComboBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.lblNode = New System.Windows.Forms.Label()
        Me.txtSubarea = New System.Windows.Forms.TextBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblImp = New System.Windows.Forms.Label()
        Me.lblTc = New System.Windows.Forms.Label()
        Me.txtImp = New System.Windows.Forms.TextBox()
        Me.txtTc = New System.Windows.Forms.TextBox()
        Me.txtArea = New System.Windows.Forms.TextBox()
        Me.lblTotalRain = New System.Windows.Forms.Label()
        Me.lblRain = New System.Windows.Forms.Label()
        Me.cmbRain = New System.Windows.Forms.ComboBox()
        Me.lblArea = New System.Windows.Forms.Label()
        Me.lblSoils = New System.Windows.Forms.Label()
        Me.txtTotalRain = New System.Windows.Forms.TextBox()
        Me.cmbSoils = New System.Windows.Forms.ComboBox()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.lblOperation = New System.Windows.Forms.Label()
        Me.cmbOperation = New System.Windows.Forms.ComboBox()
        Me.lblBank2 = New System.Windows.Forms.Label()
        Me.cmbBank2 = New System.Windows.Forms.ComboBox()
        Me.chkConf = New System.Windows.Forms.CheckBox()
        Me.chkHydroPrint = New System.Windows.Forms.CheckBox()
        Me.lblSplit = New System.Windows.Forms.Label()
        Me.cmbSplit = New System.Windows.Forms.ComboBox()
        Me.txtSplit = New System.Windows.Forms.TextBox()
        Me.lblQ = New System.Windows.Forms.Label()
        Me.txtRout = New System.Windows.Forms.TextBox()
        Me.lblRout1 = New System.Windows.Forms.Label()
        Me.cmdAddEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.GroupRout1 = New System.Windows.Forms.GroupBox()
        Me.lblHydro = New System.Windows.Forms.Label()
        Me.cmbHydro = New System.Windows.Forms.ComboBox()
        Me.txtReservoir = New System.Windows.Forms.TextBox()
        Me.cmdDeleteRes = New System.Windows.Forms.Button()
        Me.cmdAddRes = New System.Windows.Forms.Button()
        Me.lblRes = New System.Windows.Forms.Label()
        Me.GroupRes = New System.Windows.Forms.GroupBox()
        Me.txtRout2 = New System.Windows.Forms.TextBox()
        Me.cmdDelete2 = New System.Windows.Forms.Button()
        Me.cmdAddEdit2 = New System.Windows.Forms.Button()
        Me.lblRout2 = New System.Windows.Forms.Label()
        Me.GroupRout2 = New System.Windows.Forms.GroupBox()
        Me.lblClearBank = New System.Windows.Forms.Label()
        Me.cmbClearBank = New System.Windows.Forms.ComboBox()
        Me.lblFrequency = New System.Windows.Forms.Label()
        Me.cmbFrequency = New System.Windows.Forms.ComboBox()
        Me.chkClearLateral = New System.Windows.Forms.CheckBox()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.lblSplitMsg = New System.Windows.Forms.Label()
        Me.GroupRout1.SuspendLayout()
        Me.GroupRes.SuspendLayout()
        Me.GroupRout2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBank
        '
        Me.HelpProv.SetHelpNavigator(Me.lblBank, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblBank.Location = New System.Drawing.Point(48, 43)
        Me.lblBank.Name = "lblBank"
        Me.HelpProv.SetShowHelp(Me.lblBank, True)
        Me.lblBank.Size = New System.Drawing.Size(96, 16)
        Me.lblBank.TabIndex = 61
        Me.lblBank.Text = "Hydrograph Bank:"
        '
        'cmbBank
        '
        Me.cmbBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbBank, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbBank.Location = New System.Drawing.Point(150, 40)
        Me.cmbBank.MaxLength = 1
        Me.cmbBank.Name = "cmbBank"
        Me.HelpProv.SetShowHelp(Me.cmbBank, True)
        Me.cmbBank.Size = New System.Drawing.Size(72, 21)
        Me.cmbBank.TabIndex = 1
        '
        'lblDesc
        '
        Me.HelpProv.SetHelpNavigator(Me.lblDesc, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblDesc.Location = New System.Drawing.Point(27, 87)
        Me.lblDesc.Name = "lblDesc"
        Me.HelpProv.SetShowHelp(Me.lblDesc, True)
        Me.lblDesc.Size = New System.Drawing.Size(101, 16)
        Me.lblDesc.TabIndex = 57
        Me.lblDesc.Text = "Node Description:"
        '
        'lblNode
        '
        Me.HelpProv.SetHelpNavigator(Me.lblNode, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblNode.Location = New System.Drawing.Point(12, 11)
        Me.lblNode.Name = "lblNode"
        Me.HelpProv.SetShowHelp(Me.lblNode, True)
        Me.lblNode.Size = New System.Drawing.Size(134, 16)
        Me.lblNode.TabIndex = 53
        Me.lblNode.Text = "Node/Command Number:"
        '
        'txtSubarea
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSubarea, "LorroLin/Program/ModelOps/Subarea.htm#Node")
        Me.HelpProv.SetHelpNavigator(Me.txtSubarea, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSubarea.Location = New System.Drawing.Point(152, 8)
        Me.txtSubarea.Name = "txtSubarea"
        Me.txtSubarea.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtSubarea, True)
        Me.txtSubarea.Size = New System.Drawing.Size(72, 20)
        Me.txtSubarea.TabIndex = 52
        Me.txtSubarea.TabStop = False
        '
        'cmdOk
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdOk, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdOk.Location = New System.Drawing.Point(595, 505)
        Me.cmdOk.Name = "cmdOk"
        Me.HelpProv.SetShowHelp(Me.cmdOk, True)
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 19
        Me.cmdOk.Text = "Ok"
        '
        'lblImp
        '
        Me.HelpProv.SetHelpNavigator(Me.lblImp, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblImp.Location = New System.Drawing.Point(208, 188)
        Me.lblImp.Name = "lblImp"
        Me.HelpProv.SetShowHelp(Me.lblImp, True)
        Me.lblImp.Size = New System.Drawing.Size(129, 16)
        Me.lblImp.TabIndex = 48
        Me.lblImp.Text = "Percent Impervious (%):"
        '
        'lblTc
        '
        Me.HelpProv.SetHelpNavigator(Me.lblTc, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblTc.Location = New System.Drawing.Point(8, 188)
        Me.lblTc.Name = "lblTc"
        Me.HelpProv.SetShowHelp(Me.lblTc, True)
        Me.lblTc.Size = New System.Drawing.Size(152, 16)
        Me.lblTc.TabIndex = 47
        Me.lblTc.Text = "Time of Concentration (min):"
        '
        'txtImp
        '
        Me.HelpProv.SetHelpNavigator(Me.txtImp, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtImp.Location = New System.Drawing.Point(334, 184)
        Me.txtImp.Name = "txtImp"
        Me.HelpProv.SetShowHelp(Me.txtImp, True)
        Me.txtImp.Size = New System.Drawing.Size(48, 20)
        Me.txtImp.TabIndex = 9
        '
        'txtTc
        '
        Me.HelpProv.SetHelpNavigator(Me.txtTc, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtTc.Location = New System.Drawing.Point(159, 184)
        Me.txtTc.Name = "txtTc"
        Me.HelpProv.SetShowHelp(Me.txtTc, True)
        Me.txtTc.Size = New System.Drawing.Size(37, 20)
        Me.txtTc.TabIndex = 8
        '
        'txtArea
        '
        Me.HelpProv.SetHelpNavigator(Me.txtArea, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtArea.Location = New System.Drawing.Point(336, 144)
        Me.txtArea.Name = "txtArea"
        Me.HelpProv.SetShowHelp(Me.txtArea, True)
        Me.txtArea.Size = New System.Drawing.Size(48, 20)
        Me.txtArea.TabIndex = 7
        '
        'lblTotalRain
        '
        Me.HelpProv.SetHelpNavigator(Me.lblTotalRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblTotalRain.Location = New System.Drawing.Point(516, 227)
        Me.lblTotalRain.Name = "lblTotalRain"
        Me.HelpProv.SetShowHelp(Me.lblTotalRain, True)
        Me.lblTotalRain.Size = New System.Drawing.Size(84, 16)
        Me.lblTotalRain.TabIndex = 46
        Me.lblTotalRain.Text = "Total Rain (in):"
        '
        'lblRain
        '
        Me.HelpProv.SetHelpNavigator(Me.lblRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblRain.Location = New System.Drawing.Point(8, 227)
        Me.lblRain.Name = "lblRain"
        Me.HelpProv.SetShowHelp(Me.lblRain, True)
        Me.lblRain.Size = New System.Drawing.Size(80, 16)
        Me.lblRain.TabIndex = 45
        Me.lblRain.Text = "Rainfall Zone:"
        '
        'cmbRain
        '
        Me.cmbRain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbRain.Location = New System.Drawing.Point(92, 224)
        Me.cmbRain.Name = "cmbRain"
        Me.HelpProv.SetShowHelp(Me.cmbRain, True)
        Me.cmbRain.Size = New System.Drawing.Size(218, 21)
        Me.cmbRain.TabIndex = 10
        '
        'lblArea
        '
        Me.HelpProv.SetHelpNavigator(Me.lblArea, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblArea.Location = New System.Drawing.Point(263, 146)
        Me.lblArea.Name = "lblArea"
        Me.HelpProv.SetShowHelp(Me.lblArea, True)
        Me.lblArea.Size = New System.Drawing.Size(74, 16)
        Me.lblArea.TabIndex = 49
        Me.lblArea.Text = "Area (acres):"
        '
        'lblSoils
        '
        Me.HelpProv.SetHelpNavigator(Me.lblSoils, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSoils.Location = New System.Drawing.Point(48, 149)
        Me.lblSoils.Name = "lblSoils"
        Me.HelpProv.SetShowHelp(Me.lblSoils, True)
        Me.lblSoils.Size = New System.Drawing.Size(64, 16)
        Me.lblSoils.TabIndex = 44
        Me.lblSoils.Text = "Soil Curve:"
        '
        'txtTotalRain
        '
        Me.HelpProv.SetHelpNavigator(Me.txtTotalRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtTotalRain.Location = New System.Drawing.Point(606, 223)
        Me.txtTotalRain.Name = "txtTotalRain"
        Me.HelpProv.SetShowHelp(Me.txtTotalRain, True)
        Me.txtTotalRain.Size = New System.Drawing.Size(56, 20)
        Me.txtTotalRain.TabIndex = 40
        Me.txtTotalRain.TabStop = False
        '
        'cmbSoils
        '
        Me.cmbSoils.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbSoils, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbSoils.Location = New System.Drawing.Point(128, 143)
        Me.cmbSoils.Name = "cmbSoils"
        Me.HelpProv.SetShowHelp(Me.cmbSoils, True)
        Me.cmbSoils.Size = New System.Drawing.Size(72, 21)
        Me.cmbSoils.TabIndex = 6
        '
        'txtDesc
        '
        Me.HelpProv.SetHelpNavigator(Me.txtDesc, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDesc.Location = New System.Drawing.Point(128, 84)
        Me.txtDesc.Name = "txtDesc"
        Me.HelpProv.SetShowHelp(Me.txtDesc, True)
        Me.txtDesc.Size = New System.Drawing.Size(542, 20)
        Me.txtDesc.TabIndex = 4
        '
        'lblOperation
        '
        Me.HelpProv.SetHelpNavigator(Me.lblOperation, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblOperation.Location = New System.Drawing.Point(260, 11)
        Me.lblOperation.Name = "lblOperation"
        Me.HelpProv.SetShowHelp(Me.lblOperation, True)
        Me.lblOperation.Size = New System.Drawing.Size(60, 16)
        Me.lblOperation.TabIndex = 64
        Me.lblOperation.Text = "Operation:"
        '
        'cmbOperation
        '
        Me.cmbOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbOperation, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbOperation.Location = New System.Drawing.Point(320, 8)
        Me.cmbOperation.Name = "cmbOperation"
        Me.HelpProv.SetShowHelp(Me.cmbOperation, True)
        Me.cmbOperation.Size = New System.Drawing.Size(256, 21)
        Me.cmbOperation.TabIndex = 0
        '
        'lblBank2
        '
        Me.HelpProv.SetHelpNavigator(Me.lblBank2, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblBank2.Location = New System.Drawing.Point(240, 43)
        Me.lblBank2.Name = "lblBank2"
        Me.HelpProv.SetShowHelp(Me.lblBank2, True)
        Me.lblBank2.Size = New System.Drawing.Size(80, 16)
        Me.lblBank2.TabIndex = 66
        Me.lblBank2.Text = "Lateral Bank:"
        '
        'cmbBank2
        '
        Me.cmbBank2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbBank2, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbBank2.Location = New System.Drawing.Point(320, 40)
        Me.cmbBank2.MaxLength = 1
        Me.cmbBank2.Name = "cmbBank2"
        Me.HelpProv.SetShowHelp(Me.cmbBank2, True)
        Me.cmbBank2.Size = New System.Drawing.Size(72, 21)
        Me.cmbBank2.TabIndex = 2
        '
        'chkConf
        '
        Me.HelpProv.SetHelpNavigator(Me.chkConf, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkConf.Location = New System.Drawing.Point(470, 138)
        Me.chkConf.Name = "chkConf"
        Me.HelpProv.SetShowHelp(Me.chkConf, True)
        Me.chkConf.Size = New System.Drawing.Size(128, 24)
        Me.chkConf.TabIndex = 13
        Me.chkConf.Text = "Confluence Printout"
        '
        'chkHydroPrint
        '
        Me.HelpProv.SetHelpNavigator(Me.chkHydroPrint, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkHydroPrint.Location = New System.Drawing.Point(470, 114)
        Me.chkHydroPrint.Name = "chkHydroPrint"
        Me.HelpProv.SetShowHelp(Me.chkHydroPrint, True)
        Me.chkHydroPrint.Size = New System.Drawing.Size(128, 24)
        Me.chkHydroPrint.TabIndex = 12
        Me.chkHydroPrint.Text = "Hydrograph Printout"
        '
        'lblSplit
        '
        Me.HelpProv.SetHelpNavigator(Me.lblSplit, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSplit.Location = New System.Drawing.Point(405, 171)
        Me.lblSplit.Name = "lblSplit"
        Me.HelpProv.SetShowHelp(Me.lblSplit, True)
        Me.lblSplit.Size = New System.Drawing.Size(69, 16)
        Me.lblSplit.TabIndex = 70
        Me.lblSplit.Text = "Split Type:"
        '
        'cmbSplit
        '
        Me.cmbSplit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbSplit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbSplit.Location = New System.Drawing.Point(470, 168)
        Me.cmbSplit.Name = "cmbSplit"
        Me.HelpProv.SetShowHelp(Me.cmbSplit, True)
        Me.cmbSplit.Size = New System.Drawing.Size(160, 21)
        Me.cmbSplit.TabIndex = 14
        '
        'txtSplit
        '
        Me.HelpProv.SetHelpNavigator(Me.txtSplit, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSplit.Location = New System.Drawing.Point(470, 195)
        Me.txtSplit.Name = "txtSplit"
        Me.HelpProv.SetShowHelp(Me.txtSplit, True)
        Me.txtSplit.Size = New System.Drawing.Size(56, 20)
        Me.txtSplit.TabIndex = 15
        '
        'lblQ
        '
        Me.HelpProv.SetHelpNavigator(Me.lblQ, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblQ.Location = New System.Drawing.Point(405, 198)
        Me.lblQ.Name = "lblQ"
        Me.HelpProv.SetShowHelp(Me.lblQ, True)
        Me.lblQ.Size = New System.Drawing.Size(63, 16)
        Me.lblQ.TabIndex = 72
        Me.lblQ.Text = "Flow (cfs):"
        '
        'txtRout
        '
        Me.HelpProv.SetHelpNavigator(Me.txtRout, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtRout.Location = New System.Drawing.Point(120, 303)
        Me.txtRout.Name = "txtRout"
        Me.txtRout.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtRout, True)
        Me.txtRout.Size = New System.Drawing.Size(336, 20)
        Me.txtRout.TabIndex = 73
        Me.txtRout.TabStop = False
        '
        'lblRout1
        '
        Me.HelpProv.SetHelpNavigator(Me.lblRout1, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblRout1.Location = New System.Drawing.Point(16, 35)
        Me.lblRout1.Name = "lblRout1"
        Me.HelpProv.SetShowHelp(Me.lblRout1, True)
        Me.lblRout1.Size = New System.Drawing.Size(96, 16)
        Me.lblRout1.TabIndex = 74
        Me.lblRout1.Text = "Channel Routing:"
        '
        'cmdAddEdit
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdAddEdit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAddEdit.Location = New System.Drawing.Point(472, 287)
        Me.cmdAddEdit.Name = "cmdAddEdit"
        Me.HelpProv.SetShowHelp(Me.cmdAddEdit, True)
        Me.cmdAddEdit.Size = New System.Drawing.Size(75, 23)
        Me.cmdAddEdit.TabIndex = 17
        Me.cmdAddEdit.Text = "Add/Edit"
        '
        'cmdDelete
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdDelete, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDelete.Location = New System.Drawing.Point(472, 319)
        Me.cmdDelete.Name = "cmdDelete"
        Me.HelpProv.SetShowHelp(Me.cmdDelete, True)
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 15
        Me.cmdDelete.TabStop = False
        Me.cmdDelete.Text = "Delete"
        '
        'GroupRout1
        '
        Me.GroupRout1.Controls.Add(Me.lblRout1)
        Me.HelpProv.SetHelpNavigator(Me.GroupRout1, System.Windows.Forms.HelpNavigator.Topic)
        Me.GroupRout1.Location = New System.Drawing.Point(8, 271)
        Me.GroupRout1.Name = "GroupRout1"
        Me.HelpProv.SetShowHelp(Me.GroupRout1, True)
        Me.GroupRout1.Size = New System.Drawing.Size(560, 80)
        Me.GroupRout1.TabIndex = 77
        Me.GroupRout1.TabStop = False
        Me.GroupRout1.Text = "Main Channel Routing"
        '
        'lblHydro
        '
        Me.HelpProv.SetHelpNavigator(Me.lblHydro, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblHydro.Location = New System.Drawing.Point(5, 118)
        Me.lblHydro.Name = "lblHydro"
        Me.HelpProv.SetShowHelp(Me.lblHydro, True)
        Me.lblHydro.Size = New System.Drawing.Size(128, 16)
        Me.lblHydro.TabIndex = 79
        Me.lblHydro.Text = "Available Hydrographs:"
        '
        'cmbHydro
        '
        Me.cmbHydro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbHydro, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbHydro.Location = New System.Drawing.Point(128, 115)
        Me.cmbHydro.Name = "cmbHydro"
        Me.HelpProv.SetShowHelp(Me.cmbHydro, True)
        Me.cmbHydro.Size = New System.Drawing.Size(248, 21)
        Me.cmbHydro.TabIndex = 5
        '
        'txtReservoir
        '
        Me.HelpProv.SetHelpNavigator(Me.txtReservoir, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtReservoir.Location = New System.Drawing.Point(120, 393)
        Me.txtReservoir.Name = "txtReservoir"
        Me.txtReservoir.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtReservoir, True)
        Me.txtReservoir.Size = New System.Drawing.Size(336, 20)
        Me.txtReservoir.TabIndex = 83
        Me.txtReservoir.TabStop = False
        '
        'cmdDeleteRes
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdDeleteRes, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDeleteRes.Location = New System.Drawing.Point(472, 409)
        Me.cmdDeleteRes.Name = "cmdDeleteRes"
        Me.HelpProv.SetShowHelp(Me.cmdDeleteRes, True)
        Me.cmdDeleteRes.Size = New System.Drawing.Size(75, 23)
        Me.cmdDeleteRes.TabIndex = 82
        Me.cmdDeleteRes.TabStop = False
        Me.cmdDeleteRes.Text = "Delete"
        '
        'cmdAddRes
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdAddRes, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAddRes.Location = New System.Drawing.Point(472, 377)
        Me.cmdAddRes.Name = "cmdAddRes"
        Me.HelpProv.SetShowHelp(Me.cmdAddRes, True)
        Me.cmdAddRes.Size = New System.Drawing.Size(75, 23)
        Me.cmdAddRes.TabIndex = 16
        Me.cmdAddRes.Text = "Add/Edit"
        '
        'lblRes
        '
        Me.HelpProv.SetHelpNavigator(Me.lblRes, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblRes.Location = New System.Drawing.Point(50, 35)
        Me.lblRes.Name = "lblRes"
        Me.HelpProv.SetShowHelp(Me.lblRes, True)
        Me.lblRes.Size = New System.Drawing.Size(56, 16)
        Me.lblRes.TabIndex = 84
        Me.lblRes.Text = "Reservoir:"
        '
        'GroupRes
        '
        Me.GroupRes.Controls.Add(Me.lblRes)
        Me.HelpProv.SetHelpNavigator(Me.GroupRes, System.Windows.Forms.HelpNavigator.Topic)
        Me.GroupRes.Location = New System.Drawing.Point(8, 361)
        Me.GroupRes.Name = "GroupRes"
        Me.HelpProv.SetShowHelp(Me.GroupRes, True)
        Me.GroupRes.Size = New System.Drawing.Size(560, 80)
        Me.GroupRes.TabIndex = 85
        Me.GroupRes.TabStop = False
        Me.GroupRes.Text = "Reservoir Routing"
        '
        'txtRout2
        '
        Me.HelpProv.SetHelpNavigator(Me.txtRout2, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtRout2.Location = New System.Drawing.Point(120, 480)
        Me.txtRout2.Name = "txtRout2"
        Me.txtRout2.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtRout2, True)
        Me.txtRout2.Size = New System.Drawing.Size(336, 20)
        Me.txtRout2.TabIndex = 88
        Me.txtRout2.TabStop = False
        '
        'cmdDelete2
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdDelete2, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDelete2.Location = New System.Drawing.Point(472, 496)
        Me.cmdDelete2.Name = "cmdDelete2"
        Me.HelpProv.SetShowHelp(Me.cmdDelete2, True)
        Me.cmdDelete2.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete2.TabIndex = 87
        Me.cmdDelete2.TabStop = False
        Me.cmdDelete2.Text = "Delete"
        '
        'cmdAddEdit2
        '
        Me.HelpProv.SetHelpNavigator(Me.cmdAddEdit2, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAddEdit2.Location = New System.Drawing.Point(472, 464)
        Me.cmdAddEdit2.Name = "cmdAddEdit2"
        Me.HelpProv.SetShowHelp(Me.cmdAddEdit2, True)
        Me.cmdAddEdit2.Size = New System.Drawing.Size(75, 23)
        Me.cmdAddEdit2.TabIndex = 18
        Me.cmdAddEdit2.Text = "Add/Edit"
        '
        'lblRout2
        '
        Me.HelpProv.SetHelpNavigator(Me.lblRout2, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblRout2.Location = New System.Drawing.Point(16, 35)
        Me.lblRout2.Name = "lblRout2"
        Me.HelpProv.SetShowHelp(Me.lblRout2, True)
        Me.lblRout2.Size = New System.Drawing.Size(96, 16)
        Me.lblRout2.TabIndex = 89
        Me.lblRout2.Text = "Channel Routing:"
        '
        'GroupRout2
        '
        Me.GroupRout2.Controls.Add(Me.lblRout2)
        Me.HelpProv.SetHelpNavigator(Me.GroupRout2, System.Windows.Forms.HelpNavigator.Topic)
        Me.GroupRout2.Location = New System.Drawing.Point(8, 448)
        Me.GroupRout2.Name = "GroupRout2"
        Me.HelpProv.SetShowHelp(Me.GroupRout2, True)
        Me.GroupRout2.Size = New System.Drawing.Size(560, 80)
        Me.GroupRout2.TabIndex = 90
        Me.GroupRout2.TabStop = False
        Me.GroupRout2.Text = "Lateral Channel Routing"
        '
        'lblClearBank
        '
        Me.HelpProv.SetHelpNavigator(Me.lblClearBank, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblClearBank.Location = New System.Drawing.Point(426, 43)
        Me.lblClearBank.Name = "lblClearBank"
        Me.HelpProv.SetShowHelp(Me.lblClearBank, True)
        Me.lblClearBank.Size = New System.Drawing.Size(72, 16)
        Me.lblClearBank.TabIndex = 92
        Me.lblClearBank.Text = "Clear Bank:"
        '
        'cmbClearBank
        '
        Me.cmbClearBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbClearBank, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbClearBank.Location = New System.Drawing.Point(504, 40)
        Me.cmbClearBank.MaxLength = 1
        Me.cmbClearBank.Name = "cmbClearBank"
        Me.HelpProv.SetShowHelp(Me.cmbClearBank, True)
        Me.cmbClearBank.Size = New System.Drawing.Size(72, 21)
        Me.cmbClearBank.TabIndex = 3
        '
        'lblFrequency
        '
        Me.HelpProv.SetHelpNavigator(Me.lblFrequency, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblFrequency.Location = New System.Drawing.Point(316, 227)
        Me.lblFrequency.Name = "lblFrequency"
        Me.HelpProv.SetShowHelp(Me.lblFrequency, True)
        Me.lblFrequency.Size = New System.Drawing.Size(64, 16)
        Me.lblFrequency.TabIndex = 94
        Me.lblFrequency.Text = "Frequency:"
        '
        'cmbFrequency
        '
        Me.cmbFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpNavigator(Me.cmbFrequency, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFrequency.Location = New System.Drawing.Point(386, 224)
        Me.cmbFrequency.Name = "cmbFrequency"
        Me.HelpProv.SetShowHelp(Me.cmbFrequency, True)
        Me.cmbFrequency.Size = New System.Drawing.Size(112, 21)
        Me.cmbFrequency.TabIndex = 11
        '
        'chkClearLateral
        '
        Me.chkClearLateral.AutoSize = True
        Me.HelpProv.SetHelpNavigator(Me.chkClearLateral, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkClearLateral.Location = New System.Drawing.Point(530, 251)
        Me.chkClearLateral.Name = "chkClearLateral"
        Me.HelpProv.SetShowHelp(Me.chkClearLateral, True)
        Me.chkClearLateral.Size = New System.Drawing.Size(132, 17)
        Me.chkClearLateral.TabIndex = 95
        Me.chkClearLateral.Text = "Clear Lateral after Split"
        Me.chkClearLateral.UseVisualStyleBackColor = True
        '
        'lblSplitMsg
        '
        Me.lblSplitMsg.AutoSize = True
        Me.lblSplitMsg.Location = New System.Drawing.Point(532, 198)
        Me.lblSplitMsg.Name = "lblSplitMsg"
        Me.lblSplitMsg.Size = New System.Drawing.Size(145, 13)
        Me.lblSplitMsg.TabIndex = 96
        Me.lblSplitMsg.Text = "Base = Peak - [Entered Flow]"
        '
        'FormSubarea
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(682, 536)
        Me.Controls.Add(Me.lblSplitMsg)
        Me.Controls.Add(Me.txtTc)
        Me.Controls.Add(Me.txtImp)
        Me.Controls.Add(Me.chkClearLateral)
        Me.Controls.Add(Me.lblFrequency)
        Me.Controls.Add(Me.cmbFrequency)
        Me.Controls.Add(Me.lblClearBank)
        Me.Controls.Add(Me.cmbClearBank)
        Me.Controls.Add(Me.txtRout2)
        Me.Controls.Add(Me.cmdDelete2)
        Me.Controls.Add(Me.cmdAddEdit2)
        Me.Controls.Add(Me.GroupRout2)
        Me.Controls.Add(Me.txtReservoir)
        Me.Controls.Add(Me.cmdDeleteRes)
        Me.Controls.Add(Me.cmdAddRes)
        Me.Controls.Add(Me.GroupRes)
        Me.Controls.Add(Me.cmbHydro)
        Me.Controls.Add(Me.lblHydro)
        Me.Controls.Add(Me.txtRout)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAddEdit)
        Me.Controls.Add(Me.cmbSplit)
        Me.Controls.Add(Me.lblQ)
        Me.Controls.Add(Me.txtSplit)
        Me.Controls.Add(Me.chkHydroPrint)
        Me.Controls.Add(Me.chkConf)
        Me.Controls.Add(Me.lblBank2)
        Me.Controls.Add(Me.cmbBank2)
        Me.Controls.Add(Me.lblOperation)
        Me.Controls.Add(Me.cmbOperation)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.lblBank)
        Me.Controls.Add(Me.cmbBank)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.lblNode)
        Me.Controls.Add(Me.txtSubarea)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblImp)
        Me.Controls.Add(Me.lblTc)
        Me.Controls.Add(Me.txtArea)
        Me.Controls.Add(Me.lblTotalRain)
        Me.Controls.Add(Me.lblRain)
        Me.Controls.Add(Me.cmbRain)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.lblSoils)
        Me.Controls.Add(Me.txtTotalRain)
        Me.Controls.Add(Me.cmbSoils)
        Me.Controls.Add(Me.lblSplit)
        Me.Controls.Add(Me.GroupRout1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSubarea"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "Channel Routing"
        Me.Text = "Add/Edit Model Command/Operation"
        Me.GroupRout1.ResumeLayout(False)
        Me.GroupRes.ResumeLayout(False)
        Me.GroupRout2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBank As System.Windows.Forms.Label
    Friend WithEvents cmbBank As System.Windows.Forms.ComboBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents lblNode As System.Windows.Forms.Label
    Friend WithEvents txtSubarea As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtImp As System.Windows.Forms.TextBox
    Friend WithEvents txtTc As System.Windows.Forms.TextBox
    Friend WithEvents txtArea As System.Windows.Forms.TextBox
    Friend WithEvents cmbRain As System.Windows.Forms.ComboBox
    Friend WithEvents txtTotalRain As System.Windows.Forms.TextBox
    Friend WithEvents cmbSoils As System.Windows.Forms.ComboBox
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblOperation As System.Windows.Forms.Label
    Friend WithEvents cmbOperation As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBank2 As System.Windows.Forms.ComboBox
    Friend WithEvents chkConf As System.Windows.Forms.CheckBox
    Friend WithEvents chkHydroPrint As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSplit As System.Windows.Forms.ComboBox
    Friend WithEvents txtSplit As System.Windows.Forms.TextBox
    Friend WithEvents lblImp As System.Windows.Forms.Label
    Friend WithEvents lblTc As System.Windows.Forms.Label
    Friend WithEvents lblTotalRain As System.Windows.Forms.Label
    Friend WithEvents lblRain As System.Windows.Forms.Label
    Friend WithEvents lblArea As System.Windows.Forms.Label
    Friend WithEvents lblSoils As System.Windows.Forms.Label
    Friend WithEvents lblBank2 As System.Windows.Forms.Label
    Friend WithEvents lblSplit As System.Windows.Forms.Label
    Friend WithEvents lblQ As System.Windows.Forms.Label
    Friend WithEvents txtRout As System.Windows.Forms.TextBox
    Friend WithEvents lblRout1 As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents GroupRout1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAddEdit As System.Windows.Forms.Button
    Friend WithEvents lblHydro As System.Windows.Forms.Label
    Friend WithEvents cmbHydro As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDeleteRes As System.Windows.Forms.Button
    Friend WithEvents cmdAddRes As System.Windows.Forms.Button
    Friend WithEvents txtReservoir As System.Windows.Forms.TextBox
    Friend WithEvents txtRout2 As System.Windows.Forms.TextBox
    Friend WithEvents cmdDelete2 As System.Windows.Forms.Button
    Friend WithEvents cmdAddEdit2 As System.Windows.Forms.Button
    Friend WithEvents GroupRout2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupRes As System.Windows.Forms.GroupBox
    Friend WithEvents lblRout2 As System.Windows.Forms.Label
    Friend WithEvents lblClearBank As System.Windows.Forms.Label
    Friend WithEvents cmbClearBank As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents lblFrequency As System.Windows.Forms.Label
    Friend WithEvents lblRes As System.Windows.Forms.Label
End Class
