' Shows the settings held by CIniFile so the user can edit them, and writes them back on save. The
' Load handler creates the CIniFile, reads it and fills each control. The save handler copies the
' controls back into that same object and calls SaveFile, so it depends on Load having run. The
' browse buttons only fill text boxes, and nothing is written until save; cancel closes without
' writing.
Option Strict On
Option Explicit On
Imports System.IO
Public Class FormOptions

    ''' <summary>
    ''' Created and loaded in the Load handler; the save handler writes into this same instance.
    ''' </summary>
    Dim pIniFile As CIniFile

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The zone index depends on this order: index 0 stands for "J" and index 1 for "J'" in
        ' both the load and save handlers.
        cmbZone.Items.Add("J Zone")
        cmbZone.Items.Add("J Prime Zone")
        '' special hook to run the GalreRix help file
        Me.HelpProv.HelpNamespace = Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"
        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FormOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pIniFile = New CIniFile
        pIniFile.LoadIniFile()
        txtRain.Text = pIniFile.strVCRainFileLoc
        txtEditor.Text = pIniFile.strEditorPath
        txtPageLines.Text = pIniFile.intPageLines.ToString
        txtWidth.Text = pIniFile.intPageWidth.ToString
        chkOverride.Checked = pIniFile.blnOverride
        chkDebugFiles.Checked = pIniFile.blnDebug
        ' Any stored value other than "J" selects the second entry, so on save it is written back
        ' as "J'".
        If pIniFile.strJZone = "J" Then
            cmbZone.SelectedIndex = 0
        Else
            cmbZone.SelectedIndex = 1
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim strtext As String

        strtext = txtRain.Text
        If strtext Is Nothing Then strtext = ""
        ' An empty box leaves the stored path unchanged, so a path cannot be cleared from this
        ' form.
        If strtext.Length > 0 Then
            pIniFile.strVCRainFileLoc = strtext
        End If

        strtext = txtEditor.Text
        If strtext Is Nothing Then strtext = ""
        If strtext.Length > 0 Then
            pIniFile.strEditorPath = strtext
        End If

        strtext = txtPageLines.Text
        If strtext Is Nothing Then strtext = ""
        ' Text that is not numeric, or whose magnitude exceeds Short.MaxValue, is skipped and the
        ' old value stays. For example, "40000" is ignored, while "-5" is stored as -5.
        If IsNumeric(strtext) AndAlso Math.Abs(CDbl(strtext)) <= Short.MaxValue Then
            ' CInt rounds before narrowing to Short, so "65.5" becomes 66. A value outside the
            ' Short range is not taken.
            pIniFile.intPageLines = CShort(CInt(strtext))
        End If

        strtext = txtWidth.Text
        If strtext Is Nothing Then strtext = ""
        If IsNumeric(strtext) AndAlso Math.Abs(CDbl(strtext)) <= Short.MaxValue Then
            pIniFile.intPageWidth = CShort(CInt(strtext))
        End If

        If chkOverride.Checked = True Then
            pIniFile.blnOverride = True
        Else
            pIniFile.blnOverride = False
        End If

        If cmbZone.SelectedIndex = 0 Then
            pIniFile.strJZone = "J"
        Else
            pIniFile.strJZone = "J'"
        End If

        If chkDebugFiles.Checked = True Then
            pIniFile.blnDebug = True
        Else
            pIniFile.blnDebug = False
        End If

        ' SaveFile runs once, after every control has been copied into pIniFile.
        pIniFile.SaveFile()
        Me.Close()
    End Sub

    Private Sub cmdRain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRain.Click
        Dim objUtils As New CUtils
        ''need to find vcrain.dat file location
        Dim strVCRain, sRead As String
        Dim FileNum As Integer
        OpenFileDlg.Filter = "GalreRix Data Files (*.dat)|*.dat"
        OpenFileDlg.Title = "Locate VCRain.dat file"
        If OpenFileDlg.ShowDialog() <> DialogResult.Cancel Then
            strVCRain = OpenFileDlg.FileName
            ' A fixed file number is used with the legacy file functions; the Finally block closes
            ' it whether or not the header check passes.
            FileNum = 3
            Try
                FileOpen(FileNum, strVCRain, OpenMode.Input)
                sRead = LineInput(FileNum)
                ' Only the first line is checked, after trimming and upper-casing, so " vcrain.dat
                ' v2.64 " is accepted. The path goes into the text box only when this header
                ' matches.
                If sRead.Trim.ToUpper <> "VCRAIN.DAT V2.64" Then
                    'throw error can not open file
                    MsgBox("This is not a valid GalreRix 2.64 VCRain.dat file.  Please choose the correct file.", MsgBoxStyle.OkOnly, "File Error")
                Else
                    txtRain.Text = strVCRain
                End If
            Catch ex As Exception
                MsgBox(ex.Message & "  Please choose the correct file.", MsgBoxStyle.OkOnly, "File Error")
            Finally
                FileClose(FileNum)
            End Try
        End If
    End Sub

    Private Sub cmdEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditor.Click
        Dim strEditorPath As String
        Dim objUtils As New CUtils
        OpenFileDlg.Filter = "Executable Files (*.exe)|*.exe"
        OpenFileDlg.Title = "Select a Text Editor to open model results"
        ' The chosen path is only placed in the text box and reaches the settings when save is
        ' pressed.
        If OpenFileDlg.ShowDialog() <> DialogResult.Cancel Then
            strEditorPath = OpenFileDlg.FileName
            txtEditor.Text = strEditorPath
        End If
    End Sub
End Class
