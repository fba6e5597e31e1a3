<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHydros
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents lstHydros As System.Windows.Forms.ListBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstHydros = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'lstHydros
        '
        Me.HelpProv.SetHelpKeyword(Me.lstHydros, "LorroLin/Program/Dialogs/ImportHydro.htm#Import")
        Me.HelpProv.SetHelpNavigator(Me.lstHydros, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstHydros.Location = New System.Drawing.Point(16, 56)
        Me.lstHydros.Name = "lstHydros"
        Me.HelpProv.SetShowHelp(Me.lstHydros, True)
        Me.lstHydros.Size = New System.Drawing.Size(384, 329)
        Me.lstHydros.TabIndex = 0
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/Dialogs/ImportHydro.htm#Import")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Imported Hydrographs"
        '
        'cmdImport
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdImport, "LorroLin/Program/Dialogs/ImportHydro.htm#File")
        Me.HelpProv.SetHelpNavigator(Me.cmdImport, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdImport.Location = New System.Drawing.Point(416, 64)
        Me.cmdImport.Name = "cmdImport"
        Me.HelpProv.SetShowHelp(Me.cmdImport, True)
        Me.cmdImport.Size = New System.Drawing.Size(96, 23)
        Me.cmdImport.TabIndex = 2
        Me.cmdImport.Text = "Import From File"
        '
        'cmdNew
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdNew, "LorroLin/Program/Dialogs/ImportHydro.htm#New")
        Me.HelpProv.SetHelpNavigator(Me.cmdNew, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdNew.Location = New System.Drawing.Point(416, 96)
        Me.cmdNew.Name = "cmdNew"
        Me.HelpProv.SetShowHelp(Me.cmdNew, True)
        Me.cmdNew.Size = New System.Drawing.Size(96, 23)
        Me.cmdNew.TabIndex = 3
        Me.cmdNew.Text = "Add New"
        '
        'cmdEdit
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdEdit, "LorroLin/Program/Dialogs/ImportHydro.htm#Edit")
        Me.HelpProv.SetHelpNavigator(Me.cmdEdit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdEdit.Location = New System.Drawing.Point(416, 128)
        Me.cmdEdit.Name = "cmdEdit"
        Me.HelpProv.SetShowHelp(Me.cmdEdit, True)
        Me.cmdEdit.Size = New System.Drawing.Size(96, 23)
        Me.cmdEdit.TabIndex = 4
        Me.cmdEdit.Text = "Edit"
        '
        'cmdDelete
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdDelete, "LorroLin/Program/Dialogs/ImportHydro.htm#Delete")
        Me.HelpProv.SetHelpNavigator(Me.cmdDelete, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDelete.Location = New System.Drawing.Point(416, 192)
        Me.cmdDelete.Name = "cmdDelete"
        Me.HelpProv.SetShowHelp(Me.cmdDelete, True)
        Me.cmdDelete.Size = New System.Drawing.Size(96, 23)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Delete"
        '
        'cmdExport
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdExport, "LorroLin/Program/Dialogs/ImportHydro.htm#Export")
        Me.HelpProv.SetHelpNavigator(Me.cmdExport, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdExport.Location = New System.Drawing.Point(416, 160)
        Me.cmdExport.Name = "cmdExport"
        Me.HelpProv.SetShowHelp(Me.cmdExport, True)
        Me.cmdExport.Size = New System.Drawing.Size(96, 23)
        Me.cmdExport.TabIndex = 7
        Me.cmdExport.Text = "Export"
        '
        'cmdSave
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdSave, "LorroLin/Program/Dialogs/ImportHydro.htm#Save")
        Me.HelpProv.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Location = New System.Drawing.Point(440, 376)
        Me.cmdSave.Name = "cmdSave"
        Me.HelpProv.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(80, 23)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "Save Hydros"
        '
        'SaveFileDlg
        '
        Me.SaveFileDlg.FileName = "doc1"
        '
        'FormHydros
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(528, 405)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstHydros)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/Dialogs/ImportHydro.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormHydros"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Available Imported Hydrographs"
        Me.ResumeLayout(False)

    End Sub

End Class
