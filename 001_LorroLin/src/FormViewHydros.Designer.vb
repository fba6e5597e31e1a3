Partial Class FormViewHydros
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

    Friend WithEvents PanelGraph As System.Windows.Forms.Panel
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents lstHydros As System.Windows.Forms.ListBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbHydro As System.Windows.Forms.ComboBox
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents lblHydro As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PanelGraph = New System.Windows.Forms.Panel
        Me.cmdExport = New System.Windows.Forms.Button
        Me.lstHydros = New System.Windows.Forms.ListBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbHydro = New System.Windows.Forms.ComboBox
        Me.lblHydro = New System.Windows.Forms.Label
        Me.HelpProv = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'PanelGraph
        '
        Me.HelpProv.SetHelpKeyword(Me.PanelGraph, "LorroLin/Program/ViewHydros.htm#HydrographGraph")
        Me.HelpProv.SetHelpNavigator(Me.PanelGraph, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.PanelGraph, "Sinple Hydrograph Graph")
        Me.PanelGraph.Location = New System.Drawing.Point(248, 30)
        Me.PanelGraph.Name = "PanelGraph"
        Me.HelpProv.SetShowHelp(Me.PanelGraph, True)
        Me.PanelGraph.Size = New System.Drawing.Size(544, 424)
        Me.PanelGraph.TabIndex = 5
        '
        'cmdExport
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdExport, "LorroLin/Program/ViewHydros.htm#Export")
        Me.HelpProv.SetHelpNavigator(Me.cmdExport, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.cmdExport, "")
        Me.cmdExport.Location = New System.Drawing.Point(800, 392)
        Me.cmdExport.Name = "cmdExport"
        Me.HelpProv.SetShowHelp(Me.cmdExport, True)
        Me.cmdExport.Size = New System.Drawing.Size(75, 23)
        Me.cmdExport.TabIndex = 11
        Me.cmdExport.Text = "Export"
        '
        'lstHydros
        '
        Me.HelpProv.SetHelpKeyword(Me.lstHydros, "LorroLin/Program/ViewHydros.htm#ListOfHydrograph")
        Me.HelpProv.SetHelpNavigator(Me.lstHydros, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.lstHydros, "")
        Me.lstHydros.Location = New System.Drawing.Point(24, 30)
        Me.lstHydros.Name = "lstHydros"
        Me.HelpProv.SetShowHelp(Me.lstHydros, True)
        Me.lstHydros.Size = New System.Drawing.Size(216, 420)
        Me.lstHydros.TabIndex = 4
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdClose, "LorroLin/Program/ViewHydros.htm#Canel")
        Me.HelpProv.SetHelpNavigator(Me.cmdClose, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.cmdClose, "")
        Me.cmdClose.Location = New System.Drawing.Point(800, 432)
        Me.cmdClose.Name = "cmdClose"
        Me.HelpProv.SetShowHelp(Me.cmdClose, True)
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 12
        Me.cmdClose.Text = "Close"
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/ViewHydros.htm#ListOfHydrograph")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "List of Hydrographs"
        '
        'cmbHydro
        '
        Me.HelpProv.SetHelpKeyword(Me.cmbHydro, "LorroLin/Program/ViewHydros.htm#ViewHydrograph")
        Me.HelpProv.SetHelpNavigator(Me.cmbHydro, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.cmbHydro, "")
        Me.cmbHydro.Location = New System.Drawing.Point(344, 0)
        Me.cmbHydro.Name = "cmbHydro"
        Me.HelpProv.SetShowHelp(Me.cmbHydro, True)
        Me.cmbHydro.Size = New System.Drawing.Size(184, 21)
        Me.cmbHydro.TabIndex = 14
        Me.cmbHydro.Text = "ComboBox1"
        '
        'lblHydro
        '
        Me.HelpProv.SetHelpKeyword(Me.lblHydro, "LorroLin/Program/ViewHydros.htm#ViewHydrograph")
        Me.HelpProv.SetHelpNavigator(Me.lblHydro, System.Windows.Forms.HelpNavigator.Topic)
        Me.lblHydro.Location = New System.Drawing.Point(248, 8)
        Me.lblHydro.Name = "lblHydro"
        Me.HelpProv.SetShowHelp(Me.lblHydro, True)
        Me.lblHydro.Size = New System.Drawing.Size(96, 16)
        Me.lblHydro.TabIndex = 15
        Me.lblHydro.Text = "View Hydrograph:"
        '
        'FormViewHydros
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(882, 463)
        Me.Controls.Add(Me.lblHydro)
        Me.Controls.Add(Me.cmbHydro)
        Me.Controls.Add(Me.lstHydros)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.PanelGraph)
        Me.Controls.Add(Me.cmdExport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/ViewHydros.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormViewHydros"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Model Hydrographs"
        Me.ResumeLayout(False)

    End Sub

End Class
