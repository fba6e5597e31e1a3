<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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

    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProjectInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHydros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDirectory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstOps As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProjectInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHydros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDirectory = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstOps = New System.Windows.Forms.ListBox()
        Me.MainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        ' The File menu goes before Project and the Run menu after Operations.
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProject, Me.mnuOps, Me.mnuTools, Me.mnuHelp})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(640, 24)
        Me.MainMenu.TabIndex = 0
        '
        'mnuProject
        '
        Me.mnuProject.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProjectInfo, Me.mnuHydros})
        Me.mnuProject.Name = "mnuProject"
        Me.mnuProject.Text = "&Project"
        '
        'mnuProjectInfo
        '
        Me.mnuProjectInfo.Name = "mnuProjectInfo"
        Me.mnuProjectInfo.Text = "Project &Info..."
        '
        'mnuHydros
        '
        Me.mnuHydros.Name = "mnuHydros"
        Me.mnuHydros.Text = "Imported &Hydrographs..."
        '
        'mnuOps
        '
        Me.mnuOps.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdd, Me.mnuEdit, Me.mnuDelete, Me.mnuUp, Me.mnuDown})
        Me.mnuOps.Name = "mnuOps"
        Me.mnuOps.Text = "&Operations"
        '
        'mnuAdd
        '
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.Text = "&Add..."
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Text = "&Edit..."
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Text = "&Delete"
        '
        'mnuUp
        '
        Me.mnuUp.Name = "mnuUp"
        Me.mnuUp.Text = "Move &Up"
        '
        'mnuDown
        '
        Me.mnuDown.Name = "mnuDown"
        Me.mnuDown.Text = "Move D&own"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions, Me.mnuDirectory})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Text = "&Tools"
        '
        'mnuOptions
        '
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Text = "&Options..."
        '
        'mnuDirectory
        '
        Me.mnuDirectory.Name = "mnuDirectory"
        Me.mnuDirectory.Text = "&Working Directory..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuContents})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "&Help"
        '
        'mnuContents
        '
        Me.mnuContents.Name = "mnuContents"
        Me.mnuContents.Text = "&Contents"
        '
        'lstOps
        '
        Me.lstOps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstOps.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.lstOps.IntegralHeight = False
        Me.lstOps.Location = New System.Drawing.Point(0, 24)
        Me.lstOps.Name = "lstOps"
        Me.lstOps.Size = New System.Drawing.Size(640, 396)
        Me.lstOps.TabIndex = 1
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.Controls.Add(Me.lstOps)
        Me.Controls.Add(Me.MainMenu)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "FormMain"
        Me.Text = "LorroLin"
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
