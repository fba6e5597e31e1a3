<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHydroFileSelect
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormHydroFileSelect))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.HelpProv.SetHelpKeyword(Me.Label1, "GalreRix26/Program/ProjectInfo.htm#Import_Hydrograph_File_Dialog")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(2, 25)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Hydrograph File Name:"
        '
        'txtName
        '
        Me.HelpProv.SetHelpKeyword(Me.txtName, "GalreRix26/Program/ProjectInfo.htm#Import_Hydrograph_File_Dialog")
        Me.HelpProv.SetHelpNavigator(Me.txtName, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtName.Location = New System.Drawing.Point(123, 22)
        Me.txtName.Name = "txtName"
        Me.HelpProv.SetShowHelp(Me.txtName, True)
        Me.txtName.Size = New System.Drawing.Size(306, 20)
        Me.txtName.TabIndex = 1
        '
        'cmdSave
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdSave, "GalreRix26/Program/ProjectInfo.htm#Import_Hydrograph_File_Dialog")
        Me.HelpProv.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Location = New System.Drawing.Point(435, 143)
        Me.cmdSave.Name = "cmdSave"
        Me.HelpProv.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "Set Name"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.HelpProv.SetHelpKeyword(Me.TextBox2, "GalreRix26/Program/ProjectInfo.htm#Import_Hydrograph_File_Dialog")
        Me.HelpProv.SetHelpNavigator(Me.TextBox2, System.Windows.Forms.HelpNavigator.Topic)
        Me.TextBox2.Location = New System.Drawing.Point(123, 57)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.TextBox2, True)
        Me.TextBox2.Size = New System.Drawing.Size(306, 109)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        '
        'FormHydroFileSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 178)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "GalreRix26/Program/ProjectInfo.htm#Import_Hydrograph_File_Dialog")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormHydroFileSelect"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.Text = "Hydrograph File Name"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
End Class
