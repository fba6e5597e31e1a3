' Asks for a hydrograph output file name. The name is accepted only when CUtils.GetExt returns a
' three-letter extension equal to HYD in any letter case. The accepted name is left in strOutName
' for the caller, and SetName preloads both that field and the text box. The help file is looked
' for in the executable's folder.
Imports System.IO
Public Class FormHydroFileSelect
    Public strOutName As String

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim util As New CUtils
        Dim strOutExt As String = util.GetExt(txtName.Text)

        If Not strOutExt.Length = 3 Then
            MsgBox("Hydrograph file name does not contain a proper three letter file extension.  You should end your file name with "".hyd"" without the quotes.")
            txtName.Focus()
            Exit Sub
        End If

        If Not strOutExt.ToUpper = "HYD" Then
            MsgBox("Hydrograph file name does not contain a proper three letter file extension.  You should end your file name with "".hyd"" without the quotes.")
            txtName.Focus()
            Exit Sub
        End If

        ' strOutName changes only here, on a valid save; closing the form any other way leaves
        ' whatever SetName stored.
        strOutName = txtName.Text
        Me.Close()
    End Sub

    Public Sub SetName(ByVal strName As String)
        strOutName = strName
        txtName.Text = strName
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        HelpProv.HelpNamespace = Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"
    End Sub
End Class
