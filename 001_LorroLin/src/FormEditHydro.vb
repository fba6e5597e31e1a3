Imports System.IO

Public Class FormEditHydro
    Inherits System.Windows.Forms.Form

    Public pHydro As CHydrograph
    Public blnOk As Boolean

    ''' <summary>
    ''' Initializes the component
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.blnOk = False

        'Setup Help File
        Me.HelpProv.HelpNamespace = Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\LorroLinHelp.chm"
    End Sub


    ''' <summary>
    ''' Sets up the Edit hydrographs form
    ''' </summary>
    ''' <param name="pHydroIn">hydrograph to set points from</param>
    Public Sub SetupForm(ByVal pHydroIn As CHydrograph)

        ' Edits go into a fresh copy, so the hydrograph passed in is left untouched until the
        ' caller reads pHydro back.
        Me.pHydro = New CHydrograph

        If pHydroIn Is Nothing Then
            Me.pHydro.strName = "Untitled"
            Me.pHydro.strInfo = "Hydrograph Description"
            ' A new hydrograph gets the fixed 0 and 1500 minute end points that Delete refuses to
            ' remove.
            Me.pHydro.AddIntPoint(0, 0.0, 0.0, 0.0)
            Me.pHydro.AddIntPoint(1500, 0.0, 0.0, 0.0)
        Else
            Me.pHydro.CopyHydrograph(pHydroIn, True)
        End If

        Me.txtName.Text = Me.pHydro.strName
        Me.txtDesc.Text = Me.pHydro.strInfo
        Me.txtTime.Text = ""
        Me.txtFlow.Text = ""
        Me.cmdDelete.Enabled = False

        Me.UpdateList()

    End Sub

    ''' <summary>
    ''' Updates the hydrograph points list and the hydrograph graph
    ''' </summary>
    Private Sub UpdateList()

        Me.lstPoints.Items.Clear()

        Dim i As Long
        Dim pPoint As CIntPoint
        ' The point objects themselves are listed, so the selected item can be read back as a
        ' CIntPoint.
        For i = 0 To Me.pHydro.arrPoints.Count - 1
            pPoint = Me.pHydro.arrPoints.Item(i)
            lstPoints.Items.Add(pPoint)


        Next i
        ' Refresh raises PanelGraph_Paint, which redraws the curve from pHydro.
        Me.PanelGraph.Refresh()
    End Sub

    ''' <summary>
    ''' checks to see if the dialog is ready to delete things
    ''' </summary>
    Private Sub CheckButtons()

        'enables or disables buttons if user has something selected

        If lstPoints.SelectedIndex >= 0 Then
            cmdDelete.Enabled = True
        Else
            cmdDelete.Enabled = False
        End If

    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' blnOk stays False if the dialog is closed any other way, so the caller should keep
        ' pHydro only when this is True.
        Me.blnOk = True 'To signify that ok button has been pushed and user intended to change the hyd

        ' Stored names never contain spaces; for example "Peak Storm" is saved as "Peak_Storm".
        Me.pHydro.strName = txtName.Text.Replace(" ", "_")
        Me.pHydro.strInfo = txtDesc.Text

        Me.Close()
    End Sub

    Private Sub lstPoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPoints.SelectedIndexChanged
        If Me.lstPoints.SelectedIndex >= 0 Then
            Dim pPoint As CIntPoint
            pPoint = lstPoints.SelectedItem

            Me.txtTime.Text = pPoint.intX
            Me.txtFlow.Text = Format(pPoint.dblY, "0.00")
        End If

        CheckButtons()
    End Sub

    Private Sub PanelGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelGraph.Paint
        Dim g As Graphics = e.Graphics

        Try
            Dim pGraph As CGraph
            pGraph = New CGraph
            pGraph.SetHydro(40, 15, 500, 300)
            pGraph.AddCurve(1, Me.pHydro)
            pGraph.DrawGraph(g)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        'Adds or edits a point

        If Not IsNumeric(txtTime.Text) Then
            MsgBox("Time must be numeric and between 0 and 1500 minutes", MsgBoxStyle.OkOnly, "Error")
            txtTime.Focus()
            Exit Sub
        End If
        ' Both ends are allowed, so 0 and 1500 pass and 1501 is rejected.
        If CType(txtTime.Text, Long) < 0 Or CType(txtTime.Text, Long) > 1500 Then
            MsgBox("Time must be numeric and between 0 and 1500 minutes", MsgBoxStyle.OkOnly, "Error")
            txtTime.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtFlow.Text) Then
            MsgBox("Flow must be numeric and between 0 and 999,999 cfs", MsgBoxStyle.OkOnly, "Error")
            txtFlow.Focus()
            Exit Sub
        End If
        If CType(txtFlow.Text, Double) < 0 Or CType(txtFlow.Text, Double) > 999999 Then
            MsgBox("Flow must be numeric and between 0 and 999,999 cfs", MsgBoxStyle.OkOnly, "Error")
            txtFlow.Focus()
            Exit Sub
        End If

        'Adds or edits the point if it all checks out
        pHydro.AddUpdate(CInt(txtTime.Text), CDbl(txtFlow.Text))

        'Updates the list and graph
        UpdateList()
        CheckButtons()

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click

        If Me.lstPoints.SelectedIndex >= 0 Then
            Dim strTime As String
            Dim strFlow As String
            Dim pPoint As CIntPoint
            pPoint = Me.lstPoints.SelectedItem
            strTime = pPoint.intX

            ' The first and last points are matched by their time as text, so only exactly 0 and
            ' 1500 are protected from deletion.
            If strTime = "0" Or strTime = "1500" Then
                MsgBox("You cannot delete the first or last points of this hydrograph.  All GalreRix 2.5 hydrographs must start at 0 minutes and end at 1500 minutes.", MsgBoxStyle.OkOnly, "Warning")
                Exit Sub
            End If

            strFlow = Format(pPoint.dblY, "0.00")

            If MsgBox("Do you want to delete the value of " & strFlow & " at Time " & strTime & "?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                pHydro.DeletePoint(pPoint.intX)
            End If
        End If

        ' The list is rebuilt even when deletion is declined, which clears the selection and so
        ' disables Delete.
        UpdateList()
        CheckButtons()
    End Sub
End Class
