Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If FileIsOpen AndAlso SaveChanges AndAlso MsgBox("Save changes to file '" & OpenFileDialog1.FileName & "'?", MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
            TcEngine.SaveFile(OpenFileDialog1.FileName)
        End If
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents Open As System.Windows.Forms.ToolBarButton
    Friend WithEvents Compute As System.Windows.Forms.ToolBarButton
    Friend WithEvents Report As System.Windows.Forms.ToolBarButton
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Clear As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtEngineer As System.Windows.Forms.TextBox
    Private WithEvents dgSubArea As System.Windows.Forms.DataGrid
    Friend WithEvents dgFlowPath As System.Windows.Forms.DataGrid
    Friend WithEvents gbSubArea As System.Windows.Forms.GroupBox
    Friend WithEvents gbFlowPath As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItemFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemNew As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemTc As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCompute As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemViewReport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemContents As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItemSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemExit As System.Windows.Forms.MenuItem
    Friend WithEvents lblFilePathAndName As System.Windows.Forms.Label
    Friend WithEvents Save As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtWatershed As System.Windows.Forms.TextBox
    Friend WithEvents txtConsultant As System.Windows.Forms.TextBox
    Friend WithEvents txtProject As System.Windows.Forms.TextBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblEngineer As System.Windows.Forms.Label
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblWatershed As System.Windows.Forms.Label
    Friend WithEvents lblConsultant As System.Windows.Forms.Label
    Friend WithEvents lblProject As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblEngineer = New System.Windows.Forms.Label()
        Me.txtEngineer = New System.Windows.Forms.TextBox()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.Clear = New System.Windows.Forms.ToolBarButton()
        Me.Open = New System.Windows.Forms.ToolBarButton()
        Me.Save = New System.Windows.Forms.ToolBarButton()
        Me.Compute = New System.Windows.Forms.ToolBarButton()
        Me.Report = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuItemFile = New System.Windows.Forms.MenuItem()
        Me.MenuItemOpen = New System.Windows.Forms.MenuItem()
        Me.MenuItemNew = New System.Windows.Forms.MenuItem()
        Me.MenuItemSave = New System.Windows.Forms.MenuItem()
        Me.MenuItemSaveAs = New System.Windows.Forms.MenuItem()
        Me.MenuItemExit = New System.Windows.Forms.MenuItem()
        Me.MenuItemTc = New System.Windows.Forms.MenuItem()
        Me.MenuItemCompute = New System.Windows.Forms.MenuItem()
        Me.MenuItemViewReport = New System.Windows.Forms.MenuItem()
        Me.MenuItemHelp = New System.Windows.Forms.MenuItem()
        Me.MenuItemContents = New System.Windows.Forms.MenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.gbSubArea = New System.Windows.Forms.GroupBox()
        Me.dgSubArea = New System.Windows.Forms.DataGrid()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.gbFlowPath = New System.Windows.Forms.GroupBox()
        Me.dgFlowPath = New System.Windows.Forms.DataGrid()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.lblFilePathAndName = New System.Windows.Forms.Label()
        Me.lblWatershed = New System.Windows.Forms.Label()
        Me.txtWatershed = New System.Windows.Forms.TextBox()
        Me.txtConsultant = New System.Windows.Forms.TextBox()
        Me.lblConsultant = New System.Windows.Forms.Label()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.txtProject = New System.Windows.Forms.TextBox()
        Me.gbSubArea.SuspendLayout()
        CType(Me.dgSubArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFlowPath.SuspendLayout()
        CType(Me.dgFlowPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.ContextMenu = Me.ContextMenu1
        Me.TreeView1.Location = New System.Drawing.Point(8, 56)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(248, 608)
        Me.TreeView1.TabIndex = 0
        Me.TreeView1.TabStop = False
        '
        'lblDate
        '
        Me.lblDate.Location = New System.Drawing.Point(497, 56)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(32, 16)
        Me.lblDate.TabIndex = 4
        Me.lblDate.Text = "Date"
        '
        'lblEngineer
        '
        Me.lblEngineer.Location = New System.Drawing.Point(272, 56)
        Me.lblEngineer.Name = "lblEngineer"
        Me.lblEngineer.Size = New System.Drawing.Size(56, 16)
        Me.lblEngineer.TabIndex = 6
        Me.lblEngineer.Text = "Engineer"
        '
        'txtEngineer
        '
        Me.txtEngineer.Enabled = False
        Me.txtEngineer.Location = New System.Drawing.Point(328, 56)
        Me.txtEngineer.Name = "txtEngineer"
        Me.txtEngineer.Size = New System.Drawing.Size(160, 20)
        Me.txtEngineer.TabIndex = 0
        '
        'ToolBar1
        '
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.Clear, Me.Open, Me.Save, Me.Compute, Me.Report})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(752, 28)
        Me.ToolBar1.TabIndex = 11
        '
        'Clear
        '
        Me.Clear.ImageIndex = 0
        Me.Clear.Name = "Clear"
        Me.Clear.Tag = "New"
        Me.Clear.ToolTipText = "New"
        '
        'Open
        '
        Me.Open.ImageIndex = 1
        Me.Open.Name = "Open"
        Me.Open.Tag = "Open"
        Me.Open.ToolTipText = "Open"
        '
        'Save
        '
        Me.Save.ImageIndex = 2
        Me.Save.Name = "Save"
        Me.Save.Tag = "Save"
        Me.Save.ToolTipText = "Save"
        '
        'Compute
        '
        Me.Compute.ImageIndex = 3
        Me.Compute.Name = "Compute"
        Me.Compute.Tag = "Compute"
        Me.Compute.ToolTipText = "Compute"
        '
        'Report
        '
        Me.Report.ImageIndex = 4
        Me.Report.Name = "Report"
        Me.Report.Tag = "Report"
        Me.Report.ToolTipText = "Report"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        '
        'MenuItemFile
        '
        Me.MenuItemFile.Index = 0
        Me.MenuItemFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemOpen, Me.MenuItemNew, Me.MenuItemSave, Me.MenuItemSaveAs, Me.MenuItemExit})
        Me.MenuItemFile.Text = "File"
        '
        'MenuItemOpen
        '
        Me.MenuItemOpen.Index = 0
        Me.MenuItemOpen.Text = "&Open"
        '
        'MenuItemNew
        '
        Me.MenuItemNew.Index = 1
        Me.MenuItemNew.Text = "&New"
        '
        'MenuItemSave
        '
        Me.MenuItemSave.Index = 2
        Me.MenuItemSave.Text = "&Save"
        '
        'MenuItemSaveAs
        '
        Me.MenuItemSaveAs.Index = 3
        Me.MenuItemSaveAs.Text = "Save &As ..."
        '
        'MenuItemExit
        '
        Me.MenuItemExit.Index = 4
        Me.MenuItemExit.Text = "E&xit"
        '
        'MenuItemTc
        '
        Me.MenuItemTc.Index = 1
        Me.MenuItemTc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemCompute, Me.MenuItemViewReport})
        Me.MenuItemTc.Text = "Tc"
        '
        'MenuItemCompute
        '
        Me.MenuItemCompute.Index = 0
        Me.MenuItemCompute.Text = "Compute"
        '
        'MenuItemViewReport
        '
        Me.MenuItemViewReport.Index = 1
        Me.MenuItemViewReport.Text = "View Report"
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.Index = 2
        Me.MenuItemHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemContents})
        Me.MenuItemHelp.Text = "Help"
        '
        'MenuItemContents
        '
        Me.MenuItemContents.Index = 0
        Me.MenuItemContents.Text = "TC Manual"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemFile, Me.MenuItemTc, Me.MenuItemHelp})
        '
        'gbSubArea
        '
        Me.gbSubArea.Controls.Add(Me.dgSubArea)
        Me.gbSubArea.Location = New System.Drawing.Point(264, 152)
        Me.gbSubArea.Name = "gbSubArea"
        Me.gbSubArea.Size = New System.Drawing.Size(480, 240)
        Me.gbSubArea.TabIndex = 12
        Me.gbSubArea.TabStop = False
        Me.gbSubArea.Text = "Sub-Area Data"
        '
        'dgSubArea
        '
        Me.dgSubArea.AllowSorting = False
        Me.dgSubArea.BackgroundColor = System.Drawing.SystemColors.ActiveBorder
        Me.dgSubArea.CaptionVisible = False
        Me.dgSubArea.DataMember = ""
        Me.dgSubArea.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSubArea.Location = New System.Drawing.Point(16, 24)
        Me.dgSubArea.Name = "dgSubArea"
        Me.dgSubArea.PreferredRowHeight = 20
        Me.dgSubArea.Size = New System.Drawing.Size(448, 200)
        Me.dgSubArea.TabIndex = 11
        '
        'dtpDate
        '
        Me.dtpDate.Enabled = False
        Me.dtpDate.Location = New System.Drawing.Point(544, 56)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(194, 20)
        Me.dtpDate.TabIndex = 1
        '
        'gbFlowPath
        '
        Me.gbFlowPath.Controls.Add(Me.dgFlowPath)
        Me.gbFlowPath.Location = New System.Drawing.Point(264, 400)
        Me.gbFlowPath.Name = "gbFlowPath"
        Me.gbFlowPath.Size = New System.Drawing.Size(480, 262)
        Me.gbFlowPath.TabIndex = 17
        Me.gbFlowPath.TabStop = False
        Me.gbFlowPath.Text = "Flow Path Data"
        '
        'dgFlowPath
        '
        Me.dgFlowPath.AllowSorting = False
        Me.dgFlowPath.BackgroundColor = System.Drawing.SystemColors.ActiveBorder
        Me.dgFlowPath.CaptionVisible = False
        Me.dgFlowPath.DataMember = ""
        Me.dgFlowPath.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgFlowPath.Location = New System.Drawing.Point(16, 24)
        Me.dgFlowPath.Name = "dgFlowPath"
        Me.dgFlowPath.PreferredRowHeight = 20
        Me.dgFlowPath.Size = New System.Drawing.Size(448, 224)
        Me.dgFlowPath.TabIndex = 11
        '
        'lblFilePathAndName
        '
        Me.lblFilePathAndName.Location = New System.Drawing.Point(8, 34)
        Me.lblFilePathAndName.Name = "lblFilePathAndName"
        Me.lblFilePathAndName.Size = New System.Drawing.Size(744, 16)
        Me.lblFilePathAndName.TabIndex = 19
        Me.lblFilePathAndName.Text = "C:/"
        '
        'lblWatershed
        '
        Me.lblWatershed.Location = New System.Drawing.Point(264, 120)
        Me.lblWatershed.Name = "lblWatershed"
        Me.lblWatershed.Size = New System.Drawing.Size(64, 16)
        Me.lblWatershed.TabIndex = 6
        Me.lblWatershed.Text = "Watershed"
        '
        'txtWatershed
        '
        Me.txtWatershed.Enabled = False
        Me.txtWatershed.Location = New System.Drawing.Point(328, 120)
        Me.txtWatershed.Name = "txtWatershed"
        Me.txtWatershed.Size = New System.Drawing.Size(160, 20)
        Me.txtWatershed.TabIndex = 0
        '
        'txtConsultant
        '
        Me.txtConsultant.Enabled = False
        Me.txtConsultant.Location = New System.Drawing.Point(328, 88)
        Me.txtConsultant.Name = "txtConsultant"
        Me.txtConsultant.Size = New System.Drawing.Size(160, 20)
        Me.txtConsultant.TabIndex = 0
        '
        'lblConsultant
        '
        Me.lblConsultant.Location = New System.Drawing.Point(264, 88)
        Me.lblConsultant.Name = "lblConsultant"
        Me.lblConsultant.Size = New System.Drawing.Size(64, 16)
        Me.lblConsultant.TabIndex = 6
        Me.lblConsultant.Text = "Consultant"
        '
        'lblProject
        '
        Me.lblProject.Location = New System.Drawing.Point(496, 88)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(40, 16)
        Me.lblProject.TabIndex = 6
        Me.lblProject.Text = "Project"
        '
        'txtProject
        '
        Me.txtProject.Enabled = False
        Me.txtProject.Location = New System.Drawing.Point(544, 88)
        Me.txtProject.Name = "txtProject"
        Me.txtProject.Size = New System.Drawing.Size(176, 20)
        Me.txtProject.TabIndex = 0
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 673)
        Me.Controls.Add(Me.lblFilePathAndName)
        Me.Controls.Add(Me.gbFlowPath)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.gbSubArea)
        Me.Controls.Add(Me.txtEngineer)
        Me.Controls.Add(Me.txtWatershed)
        Me.Controls.Add(Me.txtConsultant)
        Me.Controls.Add(Me.txtProject)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblEngineer)
        Me.Controls.Add(Me.lblWatershed)
        Me.Controls.Add(Me.lblConsultant)
        Me.Controls.Add(Me.lblProject)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(500, 500)
        Me.Name = "Form1"
        Me.Text = "Dorlalix County Tc Calculator"
        Me.gbSubArea.ResumeLayout(False)
        CType(Me.dgSubArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFlowPath.ResumeLayout(False)
        CType(Me.dgFlowPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
