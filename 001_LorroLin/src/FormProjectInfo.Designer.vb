<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProjectInfo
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

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTcOut As System.Windows.Forms.TextBox
    Friend WithEvents cmdHydroFile As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHydroFile As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdOutput As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents lstDesc As System.Windows.Forms.ListBox
    Friend WithEvents txtProject As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtJobNum As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdTCOut As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtStartNum As System.Windows.Forms.TextBox
    Friend WithEvents cmbStorm As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdNewHydro As Button
    Friend WithEvents OpenFileDlg As OpenFileDialog
    Friend WithEvents HelpProv As HelpProvider
    Friend WithEvents chkOverride As CheckBox
    Friend WithEvents cmdRenumber As Button
    Friend WithEvents cmbPathType As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTypeDesc As TextBox
    Friend WithEvents cmbRain1 As ComboBox
    Friend WithEvents cmbRain2 As ComboBox
    Friend WithEvents cmbRain4 As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbCurveSet As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRain3 As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProjectInfo))
        Me.cmdTCOut = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTcOut = New System.Windows.Forms.TextBox()
        Me.cmdHydroFile = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHydroFile = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdOutput = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.lstDesc = New System.Windows.Forms.ListBox()
        Me.txtProject = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJobNum = New System.Windows.Forms.TextBox()
        Me.SaveFileDlg = New System.Windows.Forms.SaveFileDialog()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtStartNum = New System.Windows.Forms.TextBox()
        Me.cmbStorm = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdNewHydro = New System.Windows.Forms.Button()
        Me.OpenFileDlg = New System.Windows.Forms.OpenFileDialog()
        Me.HelpProv = New System.Windows.Forms.HelpProvider()
        Me.chkOverride = New System.Windows.Forms.CheckBox()
        Me.cmdRenumber = New System.Windows.Forms.Button()
        Me.cmbPathType = New System.Windows.Forms.ComboBox()
        Me.txtTypeDesc = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbRain1 = New System.Windows.Forms.ComboBox()
        Me.cmbRain2 = New System.Windows.Forms.ComboBox()
        Me.cmbRain4 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbCurveSet = New System.Windows.Forms.ComboBox()
        Me.cmbRain3 = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cmdTCOut
        '
        Me.cmdTCOut.Image = CType(resources.GetObject("cmdTCOut.Image"), System.Drawing.Image)
        Me.cmdTCOut.Location = New System.Drawing.Point(469, 298)
        Me.cmdTCOut.Name = "cmdTCOut"
        Me.cmdTCOut.Size = New System.Drawing.Size(24, 23)
        Me.cmdTCOut.TabIndex = 43
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(55, 301)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "TC Output File:"
        '
        'txtTcOut
        '
        Me.HelpProv.SetHelpNavigator(Me.txtTcOut, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtTcOut.Location = New System.Drawing.Point(141, 298)
        Me.txtTcOut.Name = "txtTcOut"
        Me.txtTcOut.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtTcOut, True)
        Me.txtTcOut.Size = New System.Drawing.Size(320, 20)
        Me.txtTcOut.TabIndex = 41
        '
        'cmdHydroFile
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdHydroFile, "LorroLin/Program/ProjectInfo.htm#ImportedHydros")
        Me.HelpProv.SetHelpNavigator(Me.cmdHydroFile, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdHydroFile.Image = CType(resources.GetObject("cmdHydroFile.Image"), System.Drawing.Image)
        Me.cmdHydroFile.Location = New System.Drawing.Point(469, 266)
        Me.cmdHydroFile.Name = "cmdHydroFile"
        Me.HelpProv.SetShowHelp(Me.cmdHydroFile, True)
        Me.cmdHydroFile.Size = New System.Drawing.Size(24, 23)
        Me.cmdHydroFile.TabIndex = 40
        '
        'Label5
        '
        Me.HelpProv.SetHelpKeyword(Me.Label5, "LorroLin/Program/ProjectInfo.htm#ImportedHydros")
        Me.HelpProv.SetHelpNavigator(Me.Label5, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label5.Location = New System.Drawing.Point(5, 269)
        Me.Label5.Name = "Label5"
        Me.HelpProv.SetShowHelp(Me.Label5, True)
        Me.Label5.Size = New System.Drawing.Size(144, 16)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Imported Hydrographs File:"
        '
        'txtHydroFile
        '
        Me.HelpProv.SetHelpKeyword(Me.txtHydroFile, "LorroLin/Program/ProjectInfo.htm#ImportedHydros")
        Me.HelpProv.SetHelpNavigator(Me.txtHydroFile, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtHydroFile.Location = New System.Drawing.Point(141, 266)
        Me.txtHydroFile.Name = "txtHydroFile"
        Me.txtHydroFile.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtHydroFile, True)
        Me.txtHydroFile.Size = New System.Drawing.Size(320, 20)
        Me.txtHydroFile.TabIndex = 38
        '
        'Label3
        '
        Me.HelpProv.SetHelpKeyword(Me.Label3, "LorroLin/Program/ProjectInfo.htm#ProjDescList")
        Me.HelpProv.SetHelpNavigator(Me.Label3, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label3.Location = New System.Drawing.Point(16, 358)
        Me.Label3.Name = "Label3"
        Me.HelpProv.SetShowHelp(Me.Label3, True)
        Me.Label3.Size = New System.Drawing.Size(326, 16)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Project Descriptions:  (Add as many single line entries as needed)"
        '
        'cmdDown
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdDown, "LorroLin/Program/ProjectInfo.htm#ProjDescDown")
        Me.HelpProv.SetHelpNavigator(Me.cmdDown, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(594, 438)
        Me.cmdDown.Name = "cmdDown"
        Me.HelpProv.SetShowHelp(Me.cmdDown, True)
        Me.cmdDown.Size = New System.Drawing.Size(24, 23)
        Me.cmdDown.TabIndex = 34
        '
        'cmdUp
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdUp, "LorroLin/Program/ProjectInfo.htm#ProjDescUp")
        Me.HelpProv.SetHelpNavigator(Me.cmdUp, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(562, 438)
        Me.cmdUp.Name = "cmdUp"
        Me.HelpProv.SetShowHelp(Me.cmdUp, True)
        Me.cmdUp.Size = New System.Drawing.Size(24, 23)
        Me.cmdUp.TabIndex = 33
        '
        'cmdDelete
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdDelete, "LorroLin/Program/ProjectInfo.htm#ProjDescDelete")
        Me.HelpProv.SetHelpNavigator(Me.cmdDelete, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDelete.Location = New System.Drawing.Point(554, 478)
        Me.cmdDelete.Name = "cmdDelete"
        Me.HelpProv.SetShowHelp(Me.cmdDelete, True)
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 32
        Me.cmdDelete.Text = "Delete"
        '
        'cmdEdit
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdEdit, "LorroLin/Program/ProjectInfo.htm#ProjDescEdit")
        Me.HelpProv.SetHelpNavigator(Me.cmdEdit, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdEdit.Location = New System.Drawing.Point(554, 406)
        Me.cmdEdit.Name = "cmdEdit"
        Me.HelpProv.SetShowHelp(Me.cmdEdit, True)
        Me.cmdEdit.Size = New System.Drawing.Size(75, 23)
        Me.cmdEdit.TabIndex = 31
        Me.cmdEdit.Text = "Edit"
        '
        'cmdAdd
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdAdd, "LorroLin/Program/ProjectInfo.htm#ProjDescAdd")
        Me.HelpProv.SetHelpNavigator(Me.cmdAdd, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdAdd.Location = New System.Drawing.Point(554, 374)
        Me.cmdAdd.Name = "cmdAdd"
        Me.HelpProv.SetShowHelp(Me.cmdAdd, True)
        Me.cmdAdd.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd.TabIndex = 30
        Me.cmdAdd.Text = "Add"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.HelpProv.SetHelpKeyword(Me.cmdCancel, "LorroLin/Program/ProjectInfo.htm#CancelButton")
        Me.HelpProv.SetHelpNavigator(Me.cmdCancel, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdCancel.Location = New System.Drawing.Point(562, 638)
        Me.cmdCancel.Name = "cmdCancel"
        Me.HelpProv.SetShowHelp(Me.cmdCancel, True)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 29
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOk
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdOk, "LorroLin/Program/ProjectInfo.htm#OkButton")
        Me.HelpProv.SetHelpNavigator(Me.cmdOk, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdOk.Location = New System.Drawing.Point(562, 606)
        Me.cmdOk.Name = "cmdOk"
        Me.HelpProv.SetShowHelp(Me.cmdOk, True)
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 28
        Me.cmdOk.Text = "Ok"
        '
        'cmdOutput
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdOutput, "LorroLin/Program/ProjectInfo.htm#ModelResultsReport")
        Me.HelpProv.SetHelpNavigator(Me.cmdOutput, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdOutput.Image = CType(resources.GetObject("cmdOutput.Image"), System.Drawing.Image)
        Me.cmdOutput.Location = New System.Drawing.Point(469, 234)
        Me.cmdOutput.Name = "cmdOutput"
        Me.HelpProv.SetShowHelp(Me.cmdOutput, True)
        Me.cmdOutput.Size = New System.Drawing.Size(24, 23)
        Me.cmdOutput.TabIndex = 27
        '
        'Label2
        '
        Me.HelpProv.SetHelpKeyword(Me.Label2, "LorroLin/Program/ProjectInfo.htm#ModelResultsReport")
        Me.HelpProv.SetHelpNavigator(Me.Label2, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label2.Location = New System.Drawing.Point(21, 237)
        Me.Label2.Name = "Label2"
        Me.HelpProv.SetShowHelp(Me.Label2, True)
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Model Results Report:"
        '
        'Label1
        '
        Me.HelpProv.SetHelpKeyword(Me.Label1, "LorroLin/Program/ProjectInfo.htm#ProjectName")
        Me.HelpProv.SetHelpNavigator(Me.Label1, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label1.Location = New System.Drawing.Point(63, 15)
        Me.Label1.Name = "Label1"
        Me.HelpProv.SetShowHelp(Me.Label1, True)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Project Name:"
        '
        'txtOutput
        '
        Me.HelpProv.SetHelpKeyword(Me.txtOutput, "LorroLin/Program/ProjectInfo.htm#ModelResultsReport")
        Me.HelpProv.SetHelpNavigator(Me.txtOutput, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtOutput.Location = New System.Drawing.Point(141, 234)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtOutput, True)
        Me.txtOutput.Size = New System.Drawing.Size(320, 20)
        Me.txtOutput.TabIndex = 24
        '
        'lstDesc
        '
        Me.HelpProv.SetHelpKeyword(Me.lstDesc, "LorroLin/Program/ProjectInfo.htm#ProjDescList")
        Me.HelpProv.SetHelpNavigator(Me.lstDesc, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstDesc.Location = New System.Drawing.Point(16, 374)
        Me.lstDesc.Name = "lstDesc"
        Me.HelpProv.SetShowHelp(Me.lstDesc, True)
        Me.lstDesc.Size = New System.Drawing.Size(528, 277)
        Me.lstDesc.TabIndex = 23
        '
        'txtProject
        '
        Me.HelpProv.SetHelpKeyword(Me.txtProject, "LorroLin/Program/ProjectInfo.htm#ProjectName")
        Me.HelpProv.SetHelpNavigator(Me.txtProject, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProv.SetHelpString(Me.txtProject, "")
        Me.txtProject.Location = New System.Drawing.Point(141, 12)
        Me.txtProject.Name = "txtProject"
        Me.HelpProv.SetShowHelp(Me.txtProject, True)
        Me.txtProject.Size = New System.Drawing.Size(352, 20)
        Me.txtProject.TabIndex = 22
        '
        'Label4
        '
        Me.HelpProv.SetHelpKeyword(Me.Label4, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label4, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label4.Location = New System.Drawing.Point(69, 46)
        Me.Label4.Name = "Label4"
        Me.HelpProv.SetShowHelp(Me.Label4, True)
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Job Number:"
        '
        'txtJobNum
        '
        Me.HelpProv.SetHelpKeyword(Me.txtJobNum, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.txtJobNum, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtJobNum.Location = New System.Drawing.Point(141, 44)
        Me.txtJobNum.Name = "txtJobNum"
        Me.HelpProv.SetShowHelp(Me.txtJobNum, True)
        Me.txtJobNum.Size = New System.Drawing.Size(72, 20)
        Me.txtJobNum.TabIndex = 44
        '
        'SaveFileDlg
        '
        Me.SaveFileDlg.FileName = "doc1"
        '
        'Label7
        '
        Me.HelpProv.SetHelpKeyword(Me.Label7, "LorroLin/Program/ProjectInfo.htm#SubareaStartNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label7, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label7.Location = New System.Drawing.Point(259, 46)
        Me.Label7.Name = "Label7"
        Me.HelpProv.SetShowHelp(Me.Label7, True)
        Me.Label7.Size = New System.Drawing.Size(129, 16)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Subarea Start  Number:"
        '
        'txtStartNum
        '
        Me.HelpProv.SetHelpKeyword(Me.txtStartNum, "LorroLin/Program/ProjectInfo.htm#SubareaStartNumber")
        Me.HelpProv.SetHelpNavigator(Me.txtStartNum, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtStartNum.Location = New System.Drawing.Point(389, 43)
        Me.txtStartNum.Name = "txtStartNum"
        Me.HelpProv.SetShowHelp(Me.txtStartNum, True)
        Me.txtStartNum.Size = New System.Drawing.Size(72, 20)
        Me.txtStartNum.TabIndex = 46
        '
        'cmbStorm
        '
        Me.cmbStorm.DisplayMember = "ComboBox1"
        Me.HelpProv.SetHelpKeyword(Me.cmbStorm, "LorroLin/Program/ProjectInfo.htm#StormFrequency")
        Me.HelpProv.SetHelpNavigator(Me.cmbStorm, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbStorm.Location = New System.Drawing.Point(141, 330)
        Me.cmbStorm.Name = "cmbStorm"
        Me.HelpProv.SetShowHelp(Me.cmbStorm, True)
        Me.cmbStorm.Size = New System.Drawing.Size(121, 21)
        Me.cmbStorm.TabIndex = 48
        Me.cmbStorm.ValueMember = "ComboBox1"
        '
        'Label8
        '
        Me.HelpProv.SetHelpKeyword(Me.Label8, "LorroLin/Program/ProjectInfo.htm#StormFrequency")
        Me.HelpProv.SetHelpNavigator(Me.Label8, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label8.Location = New System.Drawing.Point(47, 333)
        Me.Label8.Name = "Label8"
        Me.HelpProv.SetShowHelp(Me.Label8, True)
        Me.Label8.Size = New System.Drawing.Size(96, 16)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Storm Frequency:"
        '
        'cmdNewHydro
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdNewHydro, "LorroLin/Program/ProjectInfo.htm#ImportedHydros")
        Me.HelpProv.SetHelpNavigator(Me.cmdNewHydro, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdNewHydro.Location = New System.Drawing.Point(501, 266)
        Me.cmdNewHydro.Name = "cmdNewHydro"
        Me.HelpProv.SetShowHelp(Me.cmdNewHydro, True)
        Me.cmdNewHydro.Size = New System.Drawing.Size(48, 23)
        Me.cmdNewHydro.TabIndex = 50
        Me.cmdNewHydro.Text = "New"
        '
        'OpenFileDlg
        '
        '
        'chkOverride
        '
        Me.HelpProv.SetHelpKeyword(Me.chkOverride, "LorroLin/Program/ProjectInfo.htm#Override")
        Me.HelpProv.SetHelpNavigator(Me.chkOverride, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkOverride.Location = New System.Drawing.Point(285, 330)
        Me.chkOverride.Name = "chkOverride"
        Me.HelpProv.SetShowHelp(Me.chkOverride, True)
        Me.chkOverride.Size = New System.Drawing.Size(248, 24)
        Me.chkOverride.TabIndex = 51
        Me.chkOverride.Text = "Allow Subareas to override storm frequency"
        '
        'cmdRenumber
        '
        Me.HelpProv.SetHelpKeyword(Me.cmdRenumber, "LorroLin/Program/ProjectInfo.htm#Renumber")
        Me.HelpProv.SetHelpNavigator(Me.cmdRenumber, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdRenumber.Location = New System.Drawing.Point(469, 41)
        Me.cmdRenumber.Name = "cmdRenumber"
        Me.HelpProv.SetShowHelp(Me.cmdRenumber, True)
        Me.cmdRenumber.Size = New System.Drawing.Size(75, 23)
        Me.cmdRenumber.TabIndex = 52
        Me.cmdRenumber.Text = "Renumber"
        '
        'cmbPathType
        '
        Me.cmbPathType.FormattingEnabled = True
        Me.HelpProv.SetHelpKeyword(Me.cmbPathType, "LorroLin/Program/ProjectInfo.htm#ProjectPathType")
        Me.HelpProv.SetHelpNavigator(Me.cmbPathType, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbPathType.Items.AddRange(New Object() {"Absolute", "Relative"})
        Me.cmbPathType.Location = New System.Drawing.Point(141, 186)
        Me.cmbPathType.Name = "cmbPathType"
        Me.HelpProv.SetShowHelp(Me.cmbPathType, True)
        Me.cmbPathType.Size = New System.Drawing.Size(92, 21)
        Me.cmbPathType.TabIndex = 53
        '
        'txtTypeDesc
        '
        Me.HelpProv.SetHelpKeyword(Me.txtTypeDesc, "LorroLin/Program/ProjectInfo.htm#ProjectPathType")
        Me.HelpProv.SetHelpNavigator(Me.txtTypeDesc, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtTypeDesc.Location = New System.Drawing.Point(239, 187)
        Me.txtTypeDesc.Multiline = True
        Me.txtTypeDesc.Name = "txtTypeDesc"
        Me.txtTypeDesc.ReadOnly = True
        Me.HelpProv.SetShowHelp(Me.txtTypeDesc, True)
        Me.txtTypeDesc.Size = New System.Drawing.Size(305, 41)
        Me.txtTypeDesc.TabIndex = 55
        '
        'Label9
        '
        Me.HelpProv.SetHelpKeyword(Me.Label9, "LorroLin/Program/ProjectInfo.htm#ProjectPathType")
        Me.HelpProv.SetHelpNavigator(Me.Label9, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label9.Location = New System.Drawing.Point(39, 191)
        Me.Label9.Name = "Label9"
        Me.HelpProv.SetShowHelp(Me.Label9, True)
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "Project Path Type:"
        '
        'cmbRain1
        '
        Me.cmbRain1.DisplayMember = "ComboBox1"
        Me.HelpProv.SetHelpKeyword(Me.cmbRain1, "LorroLin/Program/ProjectInfo.htm#Rain_Zone_Curves")
        Me.HelpProv.SetHelpNavigator(Me.cmbRain1, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbRain1.Location = New System.Drawing.Point(141, 117)
        Me.cmbRain1.Name = "cmbRain1"
        Me.HelpProv.SetShowHelp(Me.cmbRain1, True)
        Me.cmbRain1.Size = New System.Drawing.Size(195, 21)
        Me.cmbRain1.TabIndex = 56
        Me.cmbRain1.ValueMember = "ComboBox1"
        '
        'cmbRain2
        '
        Me.cmbRain2.DisplayMember = "ComboBox1"
        Me.HelpProv.SetHelpKeyword(Me.cmbRain2, "LorroLin/Program/ProjectInfo.htm#Rain_Zone_Curves")
        Me.HelpProv.SetHelpNavigator(Me.cmbRain2, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbRain2.Location = New System.Drawing.Point(141, 150)
        Me.cmbRain2.Name = "cmbRain2"
        Me.HelpProv.SetShowHelp(Me.cmbRain2, True)
        Me.cmbRain2.Size = New System.Drawing.Size(195, 21)
        Me.cmbRain2.TabIndex = 57
        Me.cmbRain2.ValueMember = "ComboBox1"
        '
        'cmbRain4
        '
        Me.cmbRain4.DisplayMember = "ComboBox1"
        Me.HelpProv.SetHelpKeyword(Me.cmbRain4, "LorroLin/Program/ProjectInfo.htm#Rain_Zone_Curves")
        Me.HelpProv.SetHelpNavigator(Me.cmbRain4, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbRain4.Location = New System.Drawing.Point(420, 150)
        Me.cmbRain4.Name = "cmbRain4"
        Me.HelpProv.SetShowHelp(Me.cmbRain4, True)
        Me.cmbRain4.Size = New System.Drawing.Size(195, 21)
        Me.cmbRain4.TabIndex = 58
        Me.cmbRain4.ValueMember = "ComboBox1"
        '
        'Label10
        '
        Me.HelpProv.SetHelpKeyword(Me.Label10, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label10, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label10.Location = New System.Drawing.Point(63, 117)
        Me.Label10.Name = "Label10"
        Me.HelpProv.SetShowHelp(Me.Label10, True)
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.TabIndex = 59
        Me.Label10.Text = "Rain Zone 1:"
        '
        'Label11
        '
        Me.HelpProv.SetHelpKeyword(Me.Label11, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label11, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label11.Location = New System.Drawing.Point(63, 153)
        Me.Label11.Name = "Label11"
        Me.HelpProv.SetShowHelp(Me.Label11, True)
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Rain Zone 2:"
        '
        'Label12
        '
        Me.HelpProv.SetHelpKeyword(Me.Label12, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label12, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label12.Location = New System.Drawing.Point(342, 120)
        Me.Label12.Name = "Label12"
        Me.HelpProv.SetShowHelp(Me.Label12, True)
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 61
        Me.Label12.Text = "Rain Zone 3:"
        '
        'Label13
        '
        Me.HelpProv.SetHelpKeyword(Me.Label13, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label13, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label13.Location = New System.Drawing.Point(342, 153)
        Me.Label13.Name = "Label13"
        Me.HelpProv.SetShowHelp(Me.Label13, True)
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 62
        Me.Label13.Text = "Rain Zone 4:"
        '
        'Label14
        '
        Me.HelpProv.SetHelpKeyword(Me.Label14, "LorroLin/Program/ProjectInfo.htm#JobNumber")
        Me.HelpProv.SetHelpNavigator(Me.Label14, System.Windows.Forms.HelpNavigator.Topic)
        Me.Label14.Location = New System.Drawing.Point(63, 80)
        Me.Label14.Name = "Label14"
        Me.HelpProv.SetShowHelp(Me.Label14, True)
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 64
        Me.Label14.Text = "Curve Set:"
        '
        'cmbCurveSet
        '
        Me.cmbCurveSet.DisplayMember = "ComboBox1"
        Me.HelpProv.SetHelpKeyword(Me.cmbCurveSet, "LorroLin/Program/ProjectInfo.htm#Curve_Set")
        Me.HelpProv.SetHelpNavigator(Me.cmbCurveSet, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbCurveSet.Location = New System.Drawing.Point(141, 80)
        Me.cmbCurveSet.Name = "cmbCurveSet"
        Me.HelpProv.SetShowHelp(Me.cmbCurveSet, True)
        Me.cmbCurveSet.Size = New System.Drawing.Size(247, 21)
        Me.cmbCurveSet.TabIndex = 63
        Me.cmbCurveSet.ValueMember = "ComboBox1"
        '
        'cmbRain3
        '
        Me.cmbRain3.DisplayMember = "ComboBox1"
        Me.cmbRain3.Location = New System.Drawing.Point(420, 115)
        Me.cmbRain3.Name = "cmbRain3"
        Me.cmbRain3.Size = New System.Drawing.Size(195, 21)
        Me.cmbRain3.TabIndex = 57
        Me.cmbRain3.ValueMember = "ComboBox1"
        '
        'FormProjectInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(641, 676)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmbCurveSet)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbRain4)
        Me.Controls.Add(Me.cmbRain3)
        Me.Controls.Add(Me.cmbRain2)
        Me.Controls.Add(Me.cmbRain1)
        Me.Controls.Add(Me.txtTypeDesc)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbPathType)
        Me.Controls.Add(Me.cmdRenumber)
        Me.Controls.Add(Me.chkOverride)
        Me.Controls.Add(Me.cmdNewHydro)
        Me.Controls.Add(Me.txtStartNum)
        Me.Controls.Add(Me.cmbStorm)
        Me.Controls.Add(Me.txtTcOut)
        Me.Controls.Add(Me.txtHydroFile)
        Me.Controls.Add(Me.txtProject)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtJobNum)
        Me.Controls.Add(Me.cmdTCOut)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmdHydroFile)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdOutput)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.lstDesc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.HelpProv.SetHelpKeyword(Me, "LorroLin/Program/ProjectInfo.htm#Rain_Zone_Curves")
        Me.HelpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormProjectInfo"
        Me.HelpProv.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Info"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
