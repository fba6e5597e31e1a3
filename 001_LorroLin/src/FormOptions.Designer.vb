Partial Class FormOptions
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdEditor As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtEditor As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPageLines As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents chkOverride As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdRain As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRain As System.Windows.Forms.TextBox
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents chkDebugFiles As System.Windows.Forms.CheckBox
    Friend WithEvents cmbZone As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOptions))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdEditor = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEditor = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPageLines = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.chkOverride = New System.Windows.Forms.CheckBox()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.cmdRain = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRain = New System.Windows.Forms.TextBox()
        Me.cmbZone = New System.Windows.Forms.ComboBox()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.chkDebugFiles = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.HelpProv.SetHelpKeyword(Me.Label2, "LorroLin/Program/Dialogs/OptionsDlg.htm#Map")
        Me.HelpProv.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(36, 21)
        Me.Label2.Name = "Label2"
        Me.HelpProv.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(140, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Map GalreRix 2.2 J-Zone as:"
        '
        'cmdEditor
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdEditor, "LorroLin/Program/Dialogs/OptionsDlg.htm#TextEditor")
        Me.HelpProv.SetHelpNavigator(Me.cmdEditor, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdEditor.Image = CType(resources.GetObject("cmdEditor.Image"), System.Drawing.Image)
        Me.cmdEditor.Location = New System.Drawing.Point(504, 80)
        Me.cmdEditor.Name = "cmdEditor"
        Me.HelpProv.SetShowHelp(Me.cmdEditor, True)
        Me.cmdEditor.Size = New System.Drawing.Size(24, 23)
        Me.cmdEditor.TabIndex = 33
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/Dialogs/OptionsDlg.htm#TextEditor")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(112, 84)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "Text Editor:"
        '
        'txtEditor
        '
        Me.HelpProv.SetHelpKeyword(Me.txtEditor, "LorroLin/Program/Dialogs/OptionsDlg.htm#TextEditor")
        Me.HelpProv.SetHelpNavigator(Me.txtEditor, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtEditor.Location = New System.Drawing.Point(176, 80)
        Me.txtEditor.Name = "txtEditor"
        Me.txtEditor.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtEditor, True)
        Me.txtEditor.Size = New System.Drawing.Size(320, 20)
        Me.txtEditor.TabIndex = 31
        '
        'Label4
        '
        Me.HelpProv.SetHelpKeyword(Me.Label4, "LorroLin/Program/Dialogs/OptionsDlg.htm#Page")
        Me.HelpProv.SetHelpNavigator(Me.Label4, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label4.Location = New System.Drawing.Point(88, 116)
        Me.Label4.Name = "Label4"
        Me.HelpProv.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Lines per Page:"
        '
        'txtPageLines
        '
        Me.HelpProv.SetHelpKeyword(Me.txtPageLines, "LorroLin/Program/Dialogs/OptionsDlg.htm#Page")
        Me.HelpProv.SetHelpNavigator(Me.txtPageLines, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtPageLines.Location = New System.Drawing.Point(176, 112)
        Me.txtPageLines.Name = "txtPageLines"
        Me.HelpProv.SetShowHelp(Me.txtPageLines, True)
        Me.txtPageLines.Size = New System.Drawing.Size(72, 20)
        Me.txtPageLines.TabIndex = 46
        '
        'Label3
        '
        Me.HelpProv.SetHelpKeyword(Me.Label3, "LorroLin/Program/Dialogs/OptionsDlg.htm#Width")
        Me.HelpProv.SetHelpNavigator(Me.Label3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label3.Location = New System.Drawing.Point(322, 117)
        Me.Label3.Name = "Label3"
        Me.HelpProv.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 49
        Me.Label3.Text = "Page Width:"
        '
        'txtWidth
        '
        Me.HelpProv.SetHelpKeyword(Me.txtWidth, "LorroLin/Program/Dialogs/OptionsDlg.htm#Width")
        Me.HelpProv.SetHelpNavigator(Me.txtWidth, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtWidth.Location = New System.Drawing.Point(400, 112)
        Me.txtWidth.Name = "txtWidth"
        Me.HelpProv.SetShowHelp(Me.txtWidth, True)
        Me.txtWidth.Size = New System.Drawing.Size(72, 20)
        Me.txtWidth.TabIndex = 48
        '
        'cmdSave
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdSave, "LorroLin/Program/Dialogs/OptionsDlg.htm#Save")
        Me.HelpProv.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Location = New System.Drawing.Point(489, 143)
        Me.cmdSave.Name = "cmdSave"
        Me.HelpProv.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 50
        Me.cmdSave.Text = "Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdCancel, "LorroLin/Program/Dialogs/OptionsDlg.htm#Cancel")
        Me.HelpProv.SetHelpNavigator(Me.cmdCancel, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCancel.Location = New System.Drawing.Point(489, 175)
        Me.cmdCancel.Name = "cmdCancel"
        Me.HelpProv.SetShowHelp(Me.cmdCancel, True)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 51
        Me.cmdCancel.Text = "Cancel"
        '
        'chkOverride
        '
        Me.HelpProv.SetHelpKeyword(Me.chkOverride, "LorroLin/Program/Dialogs/OptionsDlg.htm#Override")
        Me.HelpProv.SetHelpNavigator(Me.chkOverride, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkOverride.Location = New System.Drawing.Point(176, 152)
        Me.chkOverride.Name = "chkOverride"
        Me.HelpProv.SetShowHelp(Me.chkOverride, True)
        Me.chkOverride.Size = New System.Drawing.Size(200, 24)
        Me.chkOverride.TabIndex = 52
        Me.chkOverride.Text = "User can Override Storm Period"
        '
        'cmdRain
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdRain, "LorroLin/Program/Dialogs/OptionsDlg.htm#VCRain")
        Me.HelpProv.SetHelpNavigator(Me.cmdRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdRain.Image = CType(resources.GetObject("cmdRain.Image"), System.Drawing.Image)
        Me.cmdRain.Location = New System.Drawing.Point(504, 48)
        Me.cmdRain.Name = "cmdRain"
        Me.HelpProv.SetShowHelp(Me.cmdRain, True)
        Me.cmdRain.Size = New System.Drawing.Size(24, 23)
        Me.cmdRain.TabIndex = 55
        '
        'Label5
        '
        Me.HelpProv.SetHelpKeyword(Me.Label5, "LorroLin/Program/Dialogs/OptionsDlg.htm#VCRain")
        Me.HelpProv.SetHelpNavigator(Me.Label5, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label5.Location = New System.Drawing.Point(56, 52)
        Me.Label5.Name = "Label5"
        Me.HelpProv.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(120, 16)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "VCRain.dat Location:"
        '
        'txtRain
        '
        Me.HelpProv.SetHelpKeyword(Me.txtRain, "LorroLin/Program/Dialogs/OptionsDlg.htm#VCRain")
        Me.HelpProv.SetHelpNavigator(Me.txtRain, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtRain.Location = New System.Drawing.Point(176, 48)
        Me.txtRain.Name = "txtRain"
        Me.txtRain.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtRain, True)
        Me.txtRain.Size = New System.Drawing.Size(320, 20)
        Me.txtRain.TabIndex = 53
        '
        'cmbZone
        '
        Me.HelpProv.SetHelpKeyword(Me.cmbZone, "LorroLin/Program/Dialogs/OptionsDlg.htm#Map")
        Me.HelpProv.SetHelpNavigator(Me.cmbZone, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbZone.Location = New System.Drawing.Point(176, 16)
        Me.cmbZone.Name = "cmbZone"
        Me.HelpProv.SetShowHelp(Me.cmbZone, True)
        Me.cmbZone.Size = New System.Drawing.Size(184, 21)
        Me.cmbZone.TabIndex = 56
        Me.cmbZone.Text = "ComboBox1"
        '
        'chkDebugFiles
        '
        Me.HelpProv.SetHelpKeyword(Me.chkDebugFiles, "LorroLin/Program/Dialogs/OptionsDlg.htm#Intermediate")
        Me.HelpProv.SetHelpNavigator(Me.chkDebugFiles, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkDebugFiles.Location = New System.Drawing.Point(176, 175)
        Me.chkDebugFiles.Name = "chkDebugFiles"
        Me.HelpProv.SetShowHelp(Me.chkDebugFiles, True)
        Me.chkDebugFiles.Size = New System.Drawing.Size(200, 24)
        Me.chkDebugFiles.TabIndex = 57
        Me.chkDebugFiles.Text = "Save Intermediate Files (Debugging)"
        '
        'FormOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(576, 206)
        Me.Controls.Add(Me.chkDebugFiles)
        Me.Controls.Add(Me.cmbZone)
        Me.Controls.Add(Me.cmdRain)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtRain)
        Me.Controls.Add(Me.chkOverride)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPageLines)
        Me.Controls.Add(Me.cmdEditor)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEditor)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/Dialogs/OptionsDlg.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOptions"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "GalreRix 2.6 Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
