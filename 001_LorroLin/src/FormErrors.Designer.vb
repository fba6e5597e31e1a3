Partial Public Class FormErrors
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lstErrors = New System.Windows.Forms.ListBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLoc = New System.Windows.Forms.TextBox()
        Me.txtError = New System.Windows.Forms.TextBox()
        Me.txtOps = New System.Windows.Forms.TextBox()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'lstErrors
        '
        Me.HelpProv.SetHelpKeyword(Me.lstErrors, "LorroLin/Program/Dialogs/ErrorsDlg.htm#List")
        Me.HelpProv.SetHelpNavigator(Me.lstErrors, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstErrors.Location = New System.Drawing.Point(16, 24)
        Me.lstErrors.Name = "lstErrors"
        Me.HelpProv.SetShowHelp(Me.lstErrors, True)
        Me.lstErrors.Size = New System.Drawing.Size(728, 251)
        Me.lstErrors.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdClose, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Close")
        Me.HelpProv.SetHelpNavigator(Me.cmdClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdClose.Location = New System.Drawing.Point(661, 371)
        Me.cmdClose.Name = "cmdClose"
        Me.HelpProv.SetShowHelp(Me.cmdClose, True)
        Me.cmdClose.Size = New System.Drawing.Size(87, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/Dialogs/ErrorsDlg.htm#List")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "List of Issues, Warnings and Errors:"
        '
        'txtLoc
        '
        Me.HelpProv.SetHelpKeyword(Me.txtLoc, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Location")
        Me.HelpProv.SetHelpNavigator(Me.txtLoc, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtLoc.Location = New System.Drawing.Point(75, 291)
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtLoc, True)
        Me.txtLoc.Size = New System.Drawing.Size(131, 20)
        Me.txtLoc.TabIndex = 3
        '
        'txtError
        '
        Me.HelpProv.SetHelpKeyword(Me.txtError, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Number")
        Me.HelpProv.SetHelpNavigator(Me.txtError, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtError.Location = New System.Drawing.Point(448, 287)
        Me.txtError.Name = "txtError"
        Me.txtError.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtError, True)
        Me.txtError.Size = New System.Drawing.Size(80, 20)
        Me.txtError.TabIndex = 4
        '
        'txtOps
        '
        Me.HelpProv.SetHelpKeyword(Me.txtOps, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Operation")
        Me.HelpProv.SetHelpNavigator(Me.txtOps, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtOps.Location = New System.Drawing.Point(75, 317)
        Me.txtOps.Name = "txtOps"
        Me.txtOps.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtOps, True)
        Me.txtOps.Size = New System.Drawing.Size(453, 20)
        Me.txtOps.TabIndex = 5
        '
        'txtMessage
        '
        Me.HelpProv.SetHelpKeyword(Me.txtMessage, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Message")
        Me.HelpProv.SetHelpNavigator(Me.txtMessage, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtMessage.Location = New System.Drawing.Point(75, 343)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtMessage, True)
        Me.txtMessage.Size = New System.Drawing.Size(453, 51)
        Me.txtMessage.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.Label2, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Location")
        Me.HelpProv.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(18, 294)
        Me.Label2.Name = "Label2"
        Me.HelpProv.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Location:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.Label3, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Number")
        Me.HelpProv.SetHelpNavigator(Me.Label3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label3.Location = New System.Drawing.Point(322, 290)
        Me.Label3.Name = "Label3"
        Me.HelpProv.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Issue/Warning Number:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.Label4, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Operation")
        Me.HelpProv.SetHelpNavigator(Me.Label4, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label4.Location = New System.Drawing.Point(12, 320)
        Me.Label4.Name = "Label4"
        Me.HelpProv.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Operation:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.Label5, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Message")
        Me.HelpProv.SetHelpNavigator(Me.Label5, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label5.Location = New System.Drawing.Point(18, 346)
        Me.Label5.Name = "Label5"
        Me.HelpProv.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Message:"
        '
        'cmdSave
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdSave, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Save")
        Me.HelpProv.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Location = New System.Drawing.Point(661, 336)
        Me.cmdSave.Name = "cmdSave"
        Me.HelpProv.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(87, 23)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Save As File..."
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdHelp
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdHelp, "LorroLin/Program/Dialogs/ErrorsDlg.htm#Help")
        Me.HelpProv.SetHelpNavigator(Me.cmdHelp, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdHelp.Location = New System.Drawing.Point(534, 371)
        Me.cmdHelp.Name = "cmdHelp"
        Me.HelpProv.SetShowHelp(Me.cmdHelp, True)
        Me.cmdHelp.Size = New System.Drawing.Size(75, 23)
        Me.cmdHelp.TabIndex = 12
        Me.cmdHelp.Text = "Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'FormErrors
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(760, 406)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.txtOps)
        Me.Controls.Add(Me.txtError)
        Me.Controls.Add(Me.txtLoc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lstErrors)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/Dialogs/ErrorsDlg.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormErrors"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "The following Issures, Warning and/or Errors were detected"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ' properties
    Friend WithEvents cmdClose As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLoc As TextBox
    Friend WithEvents txtError As TextBox
    Friend WithEvents txtOps As TextBox
    Friend WithEvents txtMessage As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents cmdSave As Button
    Friend WithEvents cmdHelp As Button
    Friend WithEvents SaveFileDlg As SaveFileDialog
    Friend WithEvents HelpProv As HelpProvider
    Friend WithEvents lstErrors As ListBox

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
