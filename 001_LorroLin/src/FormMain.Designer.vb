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
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRunModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewHydros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRun22 As System.Windows.Forms.ToolStripMenuItem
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
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRunModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewHydros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRun22 = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuProject, Me.mnuOps, Me.mnuRun, Me.mnuTools, Me.mnuHelp})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.Size = New System.Drawing.Size(640, 24)
        Me.MainMenu.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuImport22, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Text = "&New"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.Text = "&Open..."
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Text = "&Save"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Text = "Save &As..."
        '
        'mnuImport22
        '
        Me.mnuImport22.Name = "mnuImport22"
        Me.mnuImport22.Text = "&Import GalreRix 2.2 Model..."
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "E&xit"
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
        'mnuRun
        '
        Me.mnuRun.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRunModel, Me.mnuViewHydros, Me.mnuRun22})
        Me.mnuRun.Name = "mnuRun"
        Me.mnuRun.Text = "&Run"
        '
        'mnuRunModel
        '
        Me.mnuRunModel.Name = "mnuRunModel"
        Me.mnuRunModel.Text = "&Run Model"
        '
        'mnuViewHydros
        '
        Me.mnuViewHydros.Name = "mnuViewHydros"
        Me.mnuViewHydros.Text = "&View Hydrographs..."
        '
        'mnuRun22
        '
        Me.mnuRun22.Name = "mnuRun22"
        Me.mnuRun22.Text = "Run GalreRix &2.2 Model File..."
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
