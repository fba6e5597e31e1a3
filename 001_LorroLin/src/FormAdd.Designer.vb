<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAdd
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents cmbCopy As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lstObjects As System.Windows.Forms.ListBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lstObjects = New System.Windows.Forms.ListBox()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.cmbCopy = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/ModelOps/index.htm")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(246, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "What type of command do you want to add?"
        '
        'cmdOk
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdOk, "LorroLin/Program/ModelOps/index.htm#Ok")
        Me.HelpProv.SetHelpNavigator(Me.cmdOk, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdOk.Location = New System.Drawing.Point(246, 177)
        Me.cmdOk.Name = "cmdOk"
        Me.HelpProv.SetShowHelp(Me.cmdOk, True)
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "Ok"
        '
        'lstObjects
        '
        Me.HelpProv.SetHelpKeyword(Me.lstObjects, "LorroLin/Program/ModelOps/index.htm#Commands")
        Me.HelpProv.SetHelpNavigator(Me.lstObjects, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstObjects.Location = New System.Drawing.Point(8, 32)
        Me.lstObjects.Name = "lstObjects"
        Me.HelpProv.SetShowHelp(Me.lstObjects, True)
        Me.lstObjects.Size = New System.Drawing.Size(313, 134)
        Me.lstObjects.TabIndex = 3
        '
        'cmbCopy
        '
        Me.cmbCopy.FormattingEnabled = True
        Me.HelpProv.SetHelpKeyword(Me.cmbCopy, "LorroLin/Program/ModelOps/index.htm#CopyId")
        Me.HelpProv.SetHelpNavigator(Me.cmbCopy, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbCopy.Location = New System.Drawing.Point(143, 177)
        Me.cmbCopy.Name = "cmbCopy"
        Me.HelpProv.SetShowHelp(Me.cmbCopy, True)
        Me.cmbCopy.Size = New System.Drawing.Size(86, 21)
        Me.cmbCopy.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.Label2, "LorroLin/Program/ModelOps/index.htm")
        Me.HelpProv.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(5, 180)
        Me.Label2.Name = "Label2"
        Me.HelpProv.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Copy From Model Number:"
        '
        'FormAdd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(333, 215)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbCopy)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lstObjects)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/ModelOps/index.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAdd"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Insert a new Model Command/Operation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
