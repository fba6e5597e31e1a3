<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRouting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtVelocity As System.Windows.Forms.TextBox
    Friend WithEvents lblBottomN As System.Windows.Forms.Label
    Friend WithEvents txtBottomN As System.Windows.Forms.TextBox
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblSlope As System.Windows.Forms.Label
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbRouting As System.Windows.Forms.ComboBox
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtSlope As System.Windows.Forms.TextBox
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtSideN As System.Windows.Forms.TextBox
    Friend WithEvents txtSideZ As System.Windows.Forms.TextBox
    Friend WithEvents lblDepth As System.Windows.Forms.Label
    Friend WithEvents txtDepth As System.Windows.Forms.TextBox
    Friend WithEvents lblSideZ As System.Windows.Forms.Label
    Friend WithEvents lblSideN As System.Windows.Forms.Label
    Friend WithEvents lblVelocity As System.Windows.Forms.Label
    Friend WithEvents cmdDefaults As System.Windows.Forms.Button
    Friend WithEvents chkAutoPipe As System.Windows.Forms.CheckBox
    Friend WithEvents chkForce As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtVelocity = New System.Windows.Forms.TextBox()
        Me.lblBottomN = New System.Windows.Forms.Label()
        Me.lblSideN = New System.Windows.Forms.Label()
        Me.lblSideZ = New System.Windows.Forms.Label()
        Me.txtBottomN = New System.Windows.Forms.TextBox()
        Me.txtSideN = New System.Windows.Forms.TextBox()
        Me.txtSideZ = New System.Windows.Forms.TextBox()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblSlope = New System.Windows.Forms.Label()
        Me.lblLength = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbRouting = New System.Windows.Forms.ComboBox()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.txtSlope = New System.Windows.Forms.TextBox()
        Me.txtLength = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblVelocity = New System.Windows.Forms.Label()
        Me.lblDepth = New System.Windows.Forms.Label()
        Me.txtDepth = New System.Windows.Forms.TextBox()
        Me.cmdDefaults = New System.Windows.Forms.Button()
        Me.chkAutoPipe = New System.Windows.Forms.CheckBox()
        Me.chkForce = New System.Windows.Forms.CheckBox()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'txtVelocity
        '
        Me.HelpProv.SetHelpKeyword(Me.txtVelocity, "LorroLin/Program/ModelOps/Routing.htm#Velocity")
        Me.HelpProv.SetHelpNavigator(Me.txtVelocity, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtVelocity.Location = New System.Drawing.Point(114, 261)
        Me.txtVelocity.MaxLength = 2
        Me.txtVelocity.Name = "txtVelocity"
        Me.HelpProv.SetShowHelp(Me.txtVelocity, True)
        Me.txtVelocity.Size = New System.Drawing.Size(72, 20)
        Me.txtVelocity.TabIndex = 46
        '
        'lblBottomN
        '
        Me.HelpProv.SetHelpKeyword(Me.lblBottomN, "LorroLin/Program/ModelOps/Routing.htm#BottomN")
        Me.HelpProv.SetHelpNavigator(Me.lblBottomN, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblBottomN.Location = New System.Drawing.Point(231, 224)
        Me.lblBottomN.Name = "lblBottomN"
        Me.HelpProv.SetShowHelp(Me.lblBottomN, True)
        Me.lblBottomN.Size = New System.Drawing.Size(54, 16)
        Me.lblBottomN.TabIndex = 42
        Me.lblBottomN.Text = "Bottom N:"
        '
        'lblSideN
        '
        Me.HelpProv.SetHelpKeyword(Me.lblSideN, "LorroLin/Program/ModelOps/Routing.htm#SideN")
        Me.HelpProv.SetHelpNavigator(Me.lblSideN, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSideN.Location = New System.Drawing.Point(66, 224)
        Me.lblSideN.Name = "lblSideN"
        Me.HelpProv.SetShowHelp(Me.lblSideN, True)
        Me.lblSideN.Size = New System.Drawing.Size(42, 16)
        Me.lblSideN.TabIndex = 41
        Me.lblSideN.Text = "Side N:"
        '
        'lblSideZ
        '
        Me.HelpProv.SetHelpKeyword(Me.lblSideZ, "LorroLin/Program/ModelOps/Routing.htm#Horiz")
        Me.HelpProv.SetHelpNavigator(Me.lblSideZ, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSideZ.Location = New System.Drawing.Point(76, 184)
        Me.lblSideZ.Name = "lblSideZ"
        Me.HelpProv.SetShowHelp(Me.lblSideZ, True)
        Me.lblSideZ.Size = New System.Drawing.Size(112, 16)
        Me.lblSideZ.TabIndex = 40
        Me.lblSideZ.Text = "Side Horiz Proj (ft/ft):"
        '
        'txtBottomN
        '
        Me.HelpProv.SetHelpKeyword(Me.txtBottomN, "LorroLin/Program/ModelOps/Routing.htm#BottomN")
        Me.HelpProv.SetHelpNavigator(Me.txtBottomN, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtBottomN.Location = New System.Drawing.Point(290, 221)
        Me.txtBottomN.MaxLength = 5
        Me.txtBottomN.Name = "txtBottomN"
        Me.HelpProv.SetShowHelp(Me.txtBottomN, True)
        Me.txtBottomN.Size = New System.Drawing.Size(72, 20)
        Me.txtBottomN.TabIndex = 37
        '
        'txtSideN
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSideN, "LorroLin/Program/ModelOps/Routing.htm#SideN")
        Me.HelpProv.SetHelpNavigator(Me.txtSideN, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSideN.Location = New System.Drawing.Point(114, 221)
        Me.txtSideN.MaxLength = 5
        Me.txtSideN.Name = "txtSideN"
        Me.HelpProv.SetShowHelp(Me.txtSideN, True)
        Me.txtSideN.Size = New System.Drawing.Size(72, 20)
        Me.txtSideN.TabIndex = 36
        '
        'txtSideZ
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSideZ, "LorroLin/Program/ModelOps/Routing.htm#Horiz")
        Me.HelpProv.SetHelpNavigator(Me.txtSideZ, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSideZ.Location = New System.Drawing.Point(194, 181)
        Me.txtSideZ.MaxLength = 4
        Me.txtSideZ.Name = "txtSideZ"
        Me.HelpProv.SetShowHelp(Me.txtSideZ, True)
        Me.txtSideZ.Size = New System.Drawing.Size(72, 20)
        Me.txtSideZ.TabIndex = 35
        '
        'lblWidth
        '
        Me.HelpProv.SetHelpKeyword(Me.lblWidth, "LorroLin/Program/ModelOps/Routing.htm#Diameter")
        Me.HelpProv.SetHelpNavigator(Me.lblWidth, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblWidth.Location = New System.Drawing.Point(57, 123)
        Me.lblWidth.Name = "lblWidth"
        Me.HelpProv.SetShowHelp(Me.lblWidth, True)
        Me.lblWidth.Size = New System.Drawing.Size(105, 17)
        Me.lblWidth.TabIndex = 34
        Me.lblWidth.Text = "Channel Width (ft):"
        '
        'lblSlope
        '
        Me.HelpProv.SetHelpKeyword(Me.lblSlope, "LorroLin/Program/ModelOps/Routing.htm#Slope")
        Me.HelpProv.SetHelpNavigator(Me.lblSlope, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblSlope.Location = New System.Drawing.Point(54, 92)
        Me.lblSlope.Name = "lblSlope"
        Me.HelpProv.SetShowHelp(Me.lblSlope, True)
        Me.lblSlope.Size = New System.Drawing.Size(108, 16)
        Me.lblSlope.TabIndex = 33
        Me.lblSlope.Text = "Routing Slope (ft/ft):"
        '
        'lblLength
        '
        Me.HelpProv.SetHelpKeyword(Me.lblLength, "LorroLin/Program/ModelOps/Routing.htm#Length")
        Me.HelpProv.SetHelpNavigator(Me.lblLength, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblLength.Location = New System.Drawing.Point(60, 59)
        Me.lblLength.Name = "lblLength"
        Me.HelpProv.SetShowHelp(Me.lblLength, True)
        Me.lblLength.Size = New System.Drawing.Size(110, 17)
        Me.lblLength.TabIndex = 32
        Me.lblLength.Text = "Routing Length (ft):"
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/ModelOps/Routing.htm#Type")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(16, 27)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(92, 16)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "Routing Type:"
        '
        'cmbRouting
        '
        Me.cmbRouting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HelpProv.SetHelpKeyword(Me.cmbRouting, "LorroLin/Program/ModelOps/Routing.htm#Type")
        Me.HelpProv.SetHelpNavigator(Me.cmbRouting, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbRouting.Location = New System.Drawing.Point(114, 24)
        Me.cmbRouting.Name = "cmbRouting"
        Me.HelpProv.SetShowHelp(Me.cmbRouting, True)
        Me.cmbRouting.Size = New System.Drawing.Size(232, 21)
        Me.cmbRouting.TabIndex = 30
        '
        'txtWidth
        '
        Me.HelpProv.SetHelpKeyword(Me.txtWidth, "LorroLin/Program/ModelOps/Routing.htm#Diameter")
        Me.HelpProv.SetHelpNavigator(Me.txtWidth, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtWidth.Location = New System.Drawing.Point(210, 120)
        Me.txtWidth.MaxLength = 7
        Me.txtWidth.Name = "txtWidth"
        Me.HelpProv.SetShowHelp(Me.txtWidth, True)
        Me.txtWidth.Size = New System.Drawing.Size(64, 20)
        Me.txtWidth.TabIndex = 29
        '
        'txtSlope
        '
        Me.HelpProv.SetHelpKeyword(Me.txtSlope, "LorroLin/Program/ModelOps/Routing.htm#Slope")
        Me.HelpProv.SetHelpNavigator(Me.txtSlope, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSlope.Location = New System.Drawing.Point(168, 88)
        Me.txtSlope.MaxLength = 7
        Me.txtSlope.Name = "txtSlope"
        Me.HelpProv.SetShowHelp(Me.txtSlope, True)
        Me.txtSlope.Size = New System.Drawing.Size(100, 20)
        Me.txtSlope.TabIndex = 28
        '
        'txtLength
        '
        Me.HelpProv.SetHelpKeyword(Me.txtLength, "LorroLin/Program/ModelOps/Routing.htm#Length")
        Me.HelpProv.SetHelpNavigator(Me.txtLength, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtLength.Location = New System.Drawing.Point(168, 56)
        Me.txtLength.MaxLength = 5
        Me.txtLength.Name = "txtLength"
        Me.HelpProv.SetShowHelp(Me.txtLength, True)
        Me.txtLength.Size = New System.Drawing.Size(100, 20)
        Me.txtLength.TabIndex = 27
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdCancel, "LorroLin/Program/ModelOps/Routing.htm#Cancel")
        Me.HelpProv.SetHelpNavigator(Me.cmdCancel, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCancel.Location = New System.Drawing.Point(210, 317)
        Me.cmdCancel.Name = "cmdCancel"
        Me.HelpProv.SetShowHelp(Me.cmdCancel, True)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOk
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdOk, "LorroLin/Program/ModelOps/Routing.htm#Ok")
        Me.HelpProv.SetHelpNavigator(Me.cmdOk, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdOk.Location = New System.Drawing.Point(298, 317)
        Me.cmdOk.Name = "cmdOk"
        Me.HelpProv.SetShowHelp(Me.cmdOk, True)
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 25
        Me.cmdOk.Text = "Ok"
        '
        'lblVelocity
        '
        Me.HelpProv.SetHelpKeyword(Me.lblVelocity, "LorroLin/Program/ModelOps/Routing.htm#Velocity")
        Me.HelpProv.SetHelpNavigator(Me.lblVelocity, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblVelocity.Location = New System.Drawing.Point(15, 264)
        Me.lblVelocity.Name = "lblVelocity"
        Me.HelpProv.SetShowHelp(Me.lblVelocity, True)
        Me.lblVelocity.Size = New System.Drawing.Size(99, 16)
        Me.lblVelocity.TabIndex = 47
        Me.lblVelocity.Text = "Max Velocity (ft/s):"
        '
        'lblDepth
        '
        Me.HelpProv.SetHelpKeyword(Me.lblDepth, "LorroLin/Program/ModelOps/Routing.htm#Depth")
        Me.HelpProv.SetHelpNavigator(Me.lblDepth, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblDepth.Location = New System.Drawing.Point(207, 264)
        Me.lblDepth.Name = "lblDepth"
        Me.HelpProv.SetShowHelp(Me.lblDepth, True)
        Me.lblDepth.Size = New System.Drawing.Size(80, 16)
        Me.lblDepth.TabIndex = 49
        Me.lblDepth.Text = "Max Depth (ft):"
        '
        'txtDepth
        '
        Me.HelpProv.SetHelpKeyword(Me.txtDepth, "LorroLin/Program/ModelOps/Routing.htm#Depth")
        Me.HelpProv.SetHelpNavigator(Me.txtDepth, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDepth.Location = New System.Drawing.Point(290, 261)
        Me.txtDepth.MaxLength = 2
        Me.txtDepth.Name = "txtDepth"
        Me.HelpProv.SetShowHelp(Me.txtDepth, True)
        Me.txtDepth.Size = New System.Drawing.Size(72, 20)
        Me.txtDepth.TabIndex = 48
        '
        'cmdDefaults
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdDefaults, "LorroLin/Program/ModelOps/Routing.htm#Defaults")
        Me.HelpProv.SetHelpNavigator(Me.cmdDefaults, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDefaults.Location = New System.Drawing.Point(18, 317)
        Me.cmdDefaults.Name = "cmdDefaults"
        Me.HelpProv.SetShowHelp(Me.cmdDefaults, True)
        Me.cmdDefaults.Size = New System.Drawing.Size(96, 23)
        Me.cmdDefaults.TabIndex = 50
        Me.cmdDefaults.Text = "Restore Defaults"
        '
        'chkAutoPipe
        '
        Me.HelpProv.SetHelpKeyword(Me.chkAutoPipe, "LorroLin/Program/ModelOps/Routing.htm#PipeAuto")
        Me.HelpProv.SetHelpNavigator(Me.chkAutoPipe, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkAutoPipe.Location = New System.Drawing.Point(280, 120)
        Me.chkAutoPipe.Name = "chkAutoPipe"
        Me.HelpProv.SetShowHelp(Me.chkAutoPipe, True)
        Me.chkAutoPipe.Size = New System.Drawing.Size(72, 24)
        Me.chkAutoPipe.TabIndex = 51
        Me.chkAutoPipe.Text = "Auto Size"
        '
        'chkForce
        '
        Me.chkForce.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.chkForce, "LorroLin/Program/ModelOps/Routing.htm#Force")
        Me.HelpProv.SetHelpNavigator(Me.chkForce, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkForce.Location = New System.Drawing.Point(168, 150)
        Me.chkForce.Name = "chkForce"
        Me.HelpProv.SetShowHelp(Me.chkForce, True)
        Me.chkForce.Size = New System.Drawing.Size(156, 17)
        Me.chkForce.TabIndex = 52
        Me.chkForce.Text = "Force Flow to Stay in Street"
        Me.chkForce.UseVisualStyleBackColor = True
        '
        'FormRouting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 358)
        Me.Controls.Add(Me.chkForce)
        Me.Controls.Add(Me.txtLength)
        Me.Controls.Add(Me.chkAutoPipe)
        Me.Controls.Add(Me.cmdDefaults)
        Me.Controls.Add(Me.lblDepth)
        Me.Controls.Add(Me.txtDepth)
        Me.Controls.Add(Me.lblVelocity)
        Me.Controls.Add(Me.txtVelocity)
        Me.Controls.Add(Me.lblBottomN)
        Me.Controls.Add(Me.lblSideN)
        Me.Controls.Add(Me.lblSideZ)
        Me.Controls.Add(Me.txtBottomN)
        Me.Controls.Add(Me.txtSideN)
        Me.Controls.Add(Me.txtSideZ)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.lblSlope)
        Me.Controls.Add(Me.lblLength)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbRouting)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.txtSlope)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/ModelOps/Routing.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRouting"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Channel Routing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
