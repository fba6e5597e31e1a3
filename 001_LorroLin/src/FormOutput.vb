Public Class FormOutput

    Public strOutName As String

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim u As New CUtils

        ' Only the extension length is checked, so "run.txt" passes and "run" fails. On failure
        ' the name stays unchanged and the form stays open.
        If u.GetExt(txtName.Text).Length <> 3 Then
            MsgBox("Output file name does not contain a proper three letter file extension.  You should end your file name whit "".txt"" or "".out"" without the quotes.")
            txtName.Focus()
            Exit Sub
        End If

        strOutName = txtName.Text
        Close()
    End Sub

    ''' <summary>
    ''' Sets both so that closing without Set Name keeps this name.
    ''' </summary>
    Public Sub SetName(ByVal strName As String)
        strOutName = strName
        txtName.Text = strName
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Sets the Help file to proper location in relationship of the execuatable.
        HelpProv.HelpNamespace = IO.Path.GetDirectoryName(Application.ExecutablePath) & "\GalreRix26Help.chm"

        ' Add any initialization after the InitializeComponent() call.
    End Sub
End Class
