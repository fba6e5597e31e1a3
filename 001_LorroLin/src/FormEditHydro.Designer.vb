Partial Class FormEditHydro
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents HelpProv As System.Windows.Forms.HelpProvider

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstPoints = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelGraph = New System.Windows.Forms.Panel()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.txtFlow = New System.Windows.Forms.TextBox()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.PanelGraph.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstPoints
        '
        Me.HelpProv.SetHelpKeyword(Me.lstPoints, "LorroLin/Program/Dialogs/EditHydro.htm#Points")
        Me.HelpProv.SetHelpNavigator(Me.lstPoints, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstPoints.Location = New System.Drawing.Point(24, 59)
        Me.lstPoints.Name = "lstPoints"
        Me.HelpProv.SetShowHelp(Me.lstPoints, True)
        Me.lstPoints.Size = New System.Drawing.Size(192, 355)
        Me.lstPoints.TabIndex = 0
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/Dialogs/EditHydro.htm#Name")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(21, 11)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Hydrograph Name:"
        '
        'PanelGraph
        '
        Me.PanelGraph.Controls.Add(Me.cmdSave)
        Me.HelpProv.SetHelpKeyword(Me.PanelGraph, "LorroLin/Program/Dialogs/EditHydro.htm#Graph")
        Me.HelpProv.SetHelpNavigator(Me.PanelGraph, System.Windows.Forms.HelpNavigator.Topic)
        Me.PanelGraph.Location = New System.Drawing.Point(224, 59)
        Me.PanelGraph.Name = "PanelGraph"
        Me.HelpProv.SetShowHelp(Me.PanelGraph, True)
        Me.PanelGraph.Size = New System.Drawing.Size(544, 424)
        Me.PanelGraph.TabIndex = 3
        '
        'cmdSave
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdSave, "LorroLin/Program/Dialogs/EditHydro.htm#Save")
        Me.HelpProv.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSave.Location = New System.Drawing.Point(464, 392)
        Me.cmdSave.Name = "cmdSave"
        Me.HelpProv.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 11
        Me.cmdSave.Text = "Save"
        '
        'txtTime
        '
        Me.HelpProv.SetHelpKeyword(Me.txtTime, "LorroLin/Program/Dialogs/EditHydro.htm#Time")
        Me.HelpProv.SetHelpNavigator(Me.txtTime, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtTime.Location = New System.Drawing.Point(64, 427)
        Me.txtTime.Name = "txtTime"
        Me.HelpProv.SetShowHelp(Me.txtTime, True)
        Me.txtTime.Size = New System.Drawing.Size(56, 20)
        Me.txtTime.TabIndex = 4
        Me.txtTime.Text = "TextBox1"
        '
        'txtFlow
        '
        Me.txtFlow.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.HelpProv.SetHelpKeyword(Me.txtFlow, "LorroLin/Program/Dialogs/EditHydro.htm#Flow")
        Me.HelpProv.SetHelpNavigator(Me.txtFlow, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtFlow.Location = New System.Drawing.Point(64, 459)
        Me.txtFlow.Name = "txtFlow"
        Me.HelpProv.SetShowHelp(Me.txtFlow, True)
        Me.txtFlow.Size = New System.Drawing.Size(56, 20)
        Me.txtFlow.TabIndex = 5
        Me.txtFlow.Text = "TextBox2"
        '
        'cmdEdit
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdEdit, "LorroLin/Program/Dialogs/EditHydro.htm#add")
        Me.HelpProv.SetHelpNavigator(Me.cmdEdit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdEdit.Location = New System.Drawing.Point(136, 427)
        Me.cmdEdit.Name = "cmdEdit"
        Me.HelpProv.SetShowHelp(Me.cmdEdit, True)
        Me.cmdEdit.Size = New System.Drawing.Size(75, 23)
        Me.cmdEdit.TabIndex = 6
        Me.cmdEdit.Text = "Add/Edit"
        '
        'cmdDelete
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdDelete, "LorroLin/Program/Dialogs/EditHydro.htm#Delete")
        Me.HelpProv.SetHelpNavigator(Me.cmdDelete, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDelete.Location = New System.Drawing.Point(136, 459)
        Me.cmdDelete.Name = "cmdDelete"
        Me.HelpProv.SetShowHelp(Me.cmdDelete, True)
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "Delete"
        '
        'txtName
        '
        Me.HelpProv.SetHelpKeyword(Me.txtName, "LorroLin/Program/Dialogs/EditHydro.htm#Name")
        Me.HelpProv.SetHelpNavigator(Me.txtName, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtName.Location = New System.Drawing.Point(120, 8)
        Me.txtName.Name = "txtName"
        Me.HelpProv.SetShowHelp(Me.txtName, True)
        Me.txtName.Size = New System.Drawing.Size(200, 20)
        Me.txtName.TabIndex = 8
        Me.txtName.Text = "TextBox3"
        '
        'Label2
        '
        Me.HelpProv.SetHelpKeyword(Me.Label2, "LorroLin/Program/Dialogs/EditHydro.htm#Time")
        Me.HelpProv.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(4, 430)
        Me.Label2.Name = "Label2"
        Me.HelpProv.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(66, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Time (min):"
        '
        'Label3
        '
        Me.HelpProv.SetHelpKeyword(Me.Label3, "LorroLin/Program/Dialogs/EditHydro.htm#Flow")
        Me.HelpProv.SetHelpNavigator(Me.Label3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label3.Location = New System.Drawing.Point(8, 462)
        Me.Label3.Name = "Label3"
        Me.HelpProv.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(62, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Flow (cfs):"
        '
        'txtDesc
        '
        Me.HelpProv.SetHelpKeyword(Me.txtDesc, "LorroLin/Program/Dialogs/EditHydro.htm#Desc")
        Me.HelpProv.SetHelpNavigator(Me.txtDesc, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtDesc.Location = New System.Drawing.Point(408, 8)
        Me.txtDesc.Name = "txtDesc"
        Me.HelpProv.SetShowHelp(Me.txtDesc, True)
        Me.txtDesc.Size = New System.Drawing.Size(360, 20)
        Me.txtDesc.TabIndex = 13
        Me.txtDesc.Text = "TextBox3"
        '
        'Label4
        '
        Me.HelpProv.SetHelpKeyword(Me.Label4, "LorroLin/Program/Dialogs/EditHydro.htm#Desc")
        Me.HelpProv.SetHelpNavigator(Me.Label4, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label4.Location = New System.Drawing.Point(338, 11)
        Me.Label4.Name = "Label4"
        Me.HelpProv.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Description:"
        '
        'Label5
        '
        Me.HelpProv.SetHelpKeyword(Me.Label5, "LorroLin/Program/Dialogs/EditHydro.htm#Graph")
        Me.HelpProv.SetHelpNavigator(Me.Label5, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label5.Location = New System.Drawing.Point(227, 47)
        Me.Label5.Name = "Label5"
        Me.HelpProv.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Graph and Statistics"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Time"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(117, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Flow"
        '
        'FormEditHydro
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(776, 490)
        Me.Controls.Add(Me.PanelGraph)
        Me.Controls.Add(Me.lstPoints)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFlow)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/Dialogs/EditHydro.htm")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEditHydro"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Hydrographs"
        Me.PanelGraph.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstPoints As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents txtFlow As System.Windows.Forms.TextBox
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents PanelGraph As System.Windows.Forms.Panel
End Class
