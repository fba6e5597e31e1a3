<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbHydros As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents lblHydros As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents chkAppend As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.chkAppend = New System.Windows.Forms.CheckBox()
        Me.cmbFormat = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHydros = New System.Windows.Forms.Label()
        Me.cmbHydros = New System.Windows.Forms.ComboBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'cmdExport
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdExport, "LorroLin/Program/Exporting.htm#Export")
        Me.HelpProv.SetHelpNavigator(Me.cmdExport, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdExport.Location = New System.Drawing.Point(320, 136)
        Me.cmdExport.Name = "cmdExport"
        Me.HelpProv.SetShowHelp(Me.cmdExport, True)
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 0
        Me.cmdExport.Text = "Export"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdClose, "LorroLin/Program/Exporting.htm#Cancel")
        Me.HelpProv.SetHelpNavigator(Me.cmdClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdClose.Location = New System.Drawing.Point(320, 168)
        Me.cmdClose.Name = "cmdClose"
        Me.HelpProv.SetShowHelp(Me.cmdClose, True)
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        '
        'chkAppend
        '
        Me.HelpProv.SetHelpKeyword(Me.chkAppend, "LorroLin/Program/Exporting.htm#Append")
        Me.HelpProv.SetHelpNavigator(Me.chkAppend, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.chkAppend, "")
        Me.chkAppend.Location = New System.Drawing.Point(136, 136)
        Me.chkAppend.Name = "chkAppend"
        Me.HelpProv.SetShowHelp(Me.chkAppend, True)
        Me.chkAppend.Size = New System.Drawing.Size(136, 24)
        Me.chkAppend.TabIndex = 2
        Me.chkAppend.Text = "Append to existing file"
        '
        'cmbFormat
        '
        Me.HelpProv.SetHelpKeyword(Me.cmbFormat, "LorroLin/Program/Exporting.htm#Format")
        Me.HelpProv.SetHelpNavigator(Me.cmbFormat, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.cmbFormat, "")
        Me.cmbFormat.Location = New System.Drawing.Point(136, 56)
        Me.cmbFormat.Name = "cmbFormat"
        Me.HelpProv.SetShowHelp(Me.cmbFormat, True)
        Me.cmbFormat.Size = New System.Drawing.Size(192, 21)
        Me.cmbFormat.TabIndex = 3
        Me.cmbFormat.Text = "ComboBox1"
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/Exporting.htm#Format")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(21, 59)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(107, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Hydrograph Format:"
        '
        'lblHydros
        '
        Me.HelpProv.SetHelpKeyword(Me.lblHydros, "LorroLin/Program/Exporting.htm#SelectHydros")
        Me.HelpProv.SetHelpNavigator(Me.lblHydros, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblHydros.Location = New System.Drawing.Point(18, 19)
        Me.lblHydros.Name = "lblHydros"
        Me.HelpProv.SetShowHelp(Me.lblHydros, True)
        Me.lblHydros.Size = New System.Drawing.Size(112, 16)
        Me.lblHydros.TabIndex = 6
        Me.lblHydros.Text = "Select Hydrograph:"
        '
        'cmbHydros
        '
        Me.HelpProv.SetHelpKeyword(Me.cmbHydros, "LorroLin/Program/Exporting.htm#SelectHydros")
        Me.HelpProv.SetHelpNavigator(Me.cmbHydros, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.cmbHydros, "")
        Me.cmbHydros.Location = New System.Drawing.Point(136, 16)
        Me.cmbHydros.Name = "cmbHydros"
        Me.HelpProv.SetShowHelp(Me.cmbHydros, True)
        Me.cmbHydros.Size = New System.Drawing.Size(121, 21)
        Me.cmbHydros.TabIndex = 5
        Me.cmbHydros.Text = "ComboBox1"
        '
        'txtName
        '
        Me.HelpProv.SetHelpKeyword(Me.txtName, "LorroLin/Program/Exporting.htm#Name")
        Me.HelpProv.SetHelpNavigator(Me.txtName, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.txtName, "")
        Me.txtName.Location = New System.Drawing.Point(136, 96)
        Me.txtName.Name = "txtName"
        Me.HelpProv.SetShowHelp(Me.txtName, True)
        Me.txtName.Size = New System.Drawing.Size(184, 20)
        Me.txtName.TabIndex = 7
        Me.txtName.Text = "TextBox1"
        '
        'Label3
        '
        Me.HelpProv.SetHelpKeyword(Me.Label3, "LorroLin/Program/Exporting.htm#Name")
        Me.HelpProv.SetHelpNavigator(Me.Label3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label3.Location = New System.Drawing.Point(22, 99)
        Me.Label3.Name = "Label3"
        Me.HelpProv.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(106, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Hydrograph Name:"
        '
        'chkAll
        '
        Me.HelpProv.SetHelpKeyword(Me.chkAll, "LorroLin/Program/Exporting.htm#SelectHydros")
        Me.HelpProv.SetHelpNavigator(Me.chkAll, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.chkAll, "")
        Me.chkAll.Location = New System.Drawing.Point(280, 16)
        Me.chkAll.Name = "chkAll"
        Me.HelpProv.SetShowHelp(Me.chkAll, True)
        Me.chkAll.Size = New System.Drawing.Size(104, 24)
        Me.chkAll.TabIndex = 9
        Me.chkAll.Text = "All Hydrographs"
        '
        'SaveFileDlg
        '
        Me.SaveFileDlg.FileName = "doc1"
        '
        'FormExport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(410, 207)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblHydros)
        Me.Controls.Add(Me.cmbHydros)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbFormat)
        Me.Controls.Add(Me.chkAppend)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/Exporting.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormExport"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Hydrograph"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
