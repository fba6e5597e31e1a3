' Lets the user pick a working folder. The box is prefilled with the work directory saved in the
' ini file, or with a fixed default path when none is saved. Install creates the folder if it is
' missing, saves it through CIniFile, and closes the form.
Imports Microsoft.VisualBasic.FileIO
Public Class FormDirectory
    Private Sub cmdPath_Click(sender As Object, e As EventArgs) Handles cmdPath.Click
        FolderBrowserDlg.ShowNewFolderButton = True
        If FolderBrowserDlg.ShowDialog() = DialogResult.OK Then txtPath.Text = FolderBrowserDlg.SelectedPath
    End Sub

    Private Sub cmdInstall_Click(sender As Object, e As EventArgs) Handles cmdInstall.Click
        Dim ini As New CIniFile
        ini.LoadIniFile()
        Dim strDir As String = txtPath.Text
        ' CreateDirectory also creates any missing parent folders in the path.
        If Not FileSystem.DirectoryExists(strDir) Then FileSystem.CreateDirectory(strDir)

        ini.strWorkDir = strDir
        ini.SaveFile()
        Me.Close()
    End Sub

    Public Sub New()

        Dim ini As New CIniFile
        ini.LoadIniFile()
        Dim strDir As String = ini.strWorkDir
        If strDir.Length = 0 Then strDir = "C:\GalreRixWorkspace"

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtPath.Text = strDir
    End Sub
End Class
