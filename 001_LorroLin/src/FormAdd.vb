' A dialog for choosing what to add to a project. SetupForm fills the list with fixed add choices.
' When the project already holds operations, it also adds a copy choice and fills a combo with the
' existing operation ids. The combo is enabled only while the copy entry is selected. On OK the
' chosen code goes to strObject and blnOk becomes True; for copy, the selected id is also parsed
' into intId.
Partial Public Class FormAdd
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Stays False if the form closes without a confirmed selection, so callers can treat False as
    ''' a cancel.
    ''' </summary>
    Public blnOk As Boolean

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The help file is looked up in the folder of the running executable.
        Me.HelpProv.HelpNamespace =
                System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"

    End Sub

    Public Sub SetupForm(ByVal pProject As CProject)
        Dim item As New CAddListItems("SUBAREA", "Add Subarea ")
        lstObjects.Items.Add(item)
        item = New CAddListItems("PLACE HOLD", "Add Dummy / Place-Holder Area")
        lstObjects.Items.Add(item)
        item = New CAddListItems("CONFLUENCE", "Add Confluence Point")
        lstObjects.Items.Add(item)
        item = New CAddListItems("DIVERT", "Add Diversion / Split Flow Point")
        lstObjects.Items.Add(item)
        item = New CAddListItems("IMPORT", "Read-In an Imported Hydrograph")
        lstObjects.Items.Add(item)
        ' The copy choice appears only when there is at least one operation to copy from.
        If pProject.arrData.Count > 0 Then
            item = New CAddListItems("COPY", "Copy from Existing Model Operation")
            lstObjects.Items.Add(item)
            For intIndex As Long = 0 To pProject.arrData.Count - 1
                Dim pOperation As COperationBase
                pOperation = pProject.arrData.Item(intIndex)
                ' The combo lists ids in arrData order; cmdOk_Click reads the chosen one back from
                ' the combo text.
                cmbCopy.Items.Add(pOperation.intId)
            Next intIndex
        End If
        cmbCopy.Enabled = False
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If (lstObjects.SelectedIndex >= 0) Then
            Dim pItem As CAddListItems
            pItem = lstObjects.SelectedItem
            If (pItem.strCode = "COPY") Then
                ' A copy with no id chosen keeps the form open and returns focus to the combo.
                If (cmbCopy.SelectedIndex < 0) Then
                    MsgBox("You must select model operation number to complete the copy operation.")
                    cmbCopy.Focus()
                    Exit Sub
                Else
                    intId = CInt(cmbCopy.Text)
                End If
            End If
            blnOk = True
            strObject = pItem.strCode
        End If
        ' The form closes even when nothing is selected, leaving blnOk False.
        Me.Close()
    End Sub

    Public strObject As String
    ''' <summary>
    ''' This is set only for the copy choice; for other choices it keeps its earlier value.
    ''' </summary>
    Public intId As Long

    Private Sub lstObjects_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstObjects.SelectedIndexChanged
        If (lstObjects.SelectedIndex >= 0) Then
            Dim pItem As CAddListItems
            pItem = lstObjects.SelectedItem
            If (pItem.strCode = "COPY") Then
                cmbCopy.Enabled = True
            Else
                cmbCopy.Enabled = False
            End If
        End If
    End Sub

    Private Sub lstObjects_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstObjects.MouseDoubleClick
        If (lstObjects.SelectedIndex >= 0) Then
            Dim pItem As CAddListItems
            pItem = lstObjects.SelectedItem
            If (pItem.strCode = "COPY") Then
                cmbCopy.Enabled = True
            Else
                cmbCopy.Enabled = False
            End If
        End If
        ' A double-click confirms the current selection, just as the OK button does.
        cmdOk_Click(sender, e)
    End Sub
End Class

Public Class CAddListItems
    Public strCode As String
    Public strDesc As String
    Public Overrides Function ToString() As String
        ' PadRight(10) keeps the descriptions aligned. For example, "DIVERT" becomes "DIVERT" plus
        ' four spaces before the tab, and the 10-character codes get no padding.
        Return strCode.PadRight(10) & vbTab & strDesc
    End Function
    Sub New(ByVal strCode0 As String, ByVal strDesc0 As String)
        strCode = strCode0
        strDesc = strDesc0
    End Sub
End Class
