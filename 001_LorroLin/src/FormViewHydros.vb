''' <summary>
''' Lets the user pick a computed hydrograph or reservoir result from a project, see it plotted and
''' export it. SetupForm fills the list from each subarea's and reservoir's results and skips any
''' that are Nothing. Choosing a list entry, or a curve type in the combo box, rebuilds pGraphHydro,
''' the single curve the graph panel paints on each refresh. CheckButtons keeps the export button
''' and the curve-type combo in step with the selection, and the export button passes the selected
''' item and the combo index to FormExport. A small key and description class, RainMenuItem, follows
''' the form.
''' </summary>
Public Class FormViewHydros

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        HelpProv.HelpNamespace = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"
    End Sub

    ''' <summary>
    ''' The one curve the panel draws. It stays Nothing until a list entry is chosen, and while it
    ''' is Nothing, Paint draws nothing.
    ''' </summary>
    Private pGraphHydro As CHydrograph

    ''' <summary>
    ''' Walks pProj.arrData in order. A subarea can add up to three entries (its two result
    ''' hydrographs and its attached reservoir's result curve), and a standalone reservoir adds one.
    ''' The list is not cleared first, so a second call adds the entries again.
    ''' </summary>
    Public Sub SetupForm(ByVal pProj As CProject)

        Dim pData As COperationBase
        Dim pOpSa As COpsSubarea
        Dim pOpRes As COpsReservoir
        Dim pHydro As CHydrograph
        Dim pResp As CReservoirResultsCurve

        Dim i As Long

        For i = 0 To pProj.arrData.Count - 1
            pData = pProj.arrData.Item(i)
            If TypeOf pData Is COpsSubarea Then
                pOpSa = pData

                If Not pOpSa.pResults Is Nothing Then
                    pHydro = pOpSa.pResults.pHydro
                    If Not pHydro Is Nothing Then
                        lstHydros.Items.Add(pHydro)
                    End If
                End If
                If Not pOpSa.pResults2 Is Nothing Then
                    pHydro = pOpSa.pResults2.pHydro
                    If Not pHydro Is Nothing Then
                        lstHydros.Items.Add(pHydro)
                    End If
                End If

                If Not pOpSa.pReservoir Is Nothing Then
                    pOpRes = pOpSa.pReservoir
                    If Not pOpRes.pResults Is Nothing Then
                        pResp = pOpRes.pResults.pRes
                        If Not pResp Is Nothing Then
                            lstHydros.Items.Add(pResp)
                        End If
                    End If
                End If

            ElseIf TypeOf pData Is COpsReservoir Then
                pOpRes = pData

                If Not pOpRes.pResults Is Nothing Then
                    pResp = pOpRes.pResults.pRes
                    If Not pResp Is Nothing Then
                        lstHydros.Items.Add(pResp)
                    End If
                End If
            End If

        Next
        ' Nothing is selected after filling, so this disables export and hides the combo.
        CheckButtons()
    End Sub

    ''' <summary>
    ''' Export needs a selection. The curve-type combo and its label apply only to reservoir result
    ''' curves, which hold several curves.
    ''' </summary>
    Public Sub CheckButtons()
        If lstHydros.SelectedIndex >= 0 Then
            cmdExport.Enabled = True
            If TypeOf Me.lstHydros.SelectedItem Is CReservoirResultsCurve Then
                Me.lblHydro.Visible = True
                Me.cmbHydro.Visible = True
            Else
                Me.lblHydro.Visible = False
                Me.cmbHydro.Visible = False
            End If
        Else
            cmdExport.Enabled = False
            Me.lblHydro.Visible = False
            Me.cmbHydro.Visible = False
        End If
    End Sub

    Private Sub lstHydros_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstHydros.SelectedIndexChanged
        If lstHydros.SelectedIndex >= 0 Then
            Dim pResp As CReservoirResultsCurve
            Dim pHydro As CHydrograph

            cmdExport.Enabled = True

            If TypeOf lstHydros.SelectedItem Is CReservoirResultsCurve Then
                cmbHydro.Items.Clear()
                pResp = lstHydros.SelectedItem

                ' The choices depend on the flags. Reservoir plus fattening gives five entries,
                ' and adjust alone gives only Pre-Adj. With no flag set, the list stays empty.
                ' Order matters because the combo index is later passed to export as the curve
                ' type.
                If pResp.blnReservoir And pResp.blnFattening Then
                    cmbHydro.Items.Add("Pre-Adj")
                    cmbHydro.Items.Add("Pre-Fat")
                    cmbHydro.Items.Add("Inflow")
                    cmbHydro.Items.Add("Outflow")
                    cmbHydro.Items.Add("Elevation")
                ElseIf pResp.blnReservoir Then
                    cmbHydro.Items.Add("Pre-Adj")
                    cmbHydro.Items.Add("Inflow")
                    cmbHydro.Items.Add("Outflow")
                    cmbHydro.Items.Add("Elevation")
                ElseIf pResp.blnFattening Then
                    cmbHydro.Items.Add("Pre-Adj")
                    cmbHydro.Items.Add("Pre-Fat")
                    cmbHydro.Items.Add("Post-Fat")
                ElseIf pResp.blnAdjust Then
                    cmbHydro.Items.Add("Pre-Adj")
                End If
                If cmbHydro.Items.Count > 0 Then
                    ' Setting the index raises cmbHydro_SelectedIndexChanged, which builds the
                    ' curve named by the upper-cased item text.
                    cmbHydro.SelectedIndex = 0
                Else
                    cmbHydro.SelectedIndex = -1
                End If

                'select the first item
                pGraphHydro = pResp.CreateHydrograph("PRE-ADJ")

            ElseIf TypeOf lstHydros.SelectedItem Is CHydrograph Then
                pHydro = lstHydros.SelectedItem
                pGraphHydro = New CHydrograph
                pGraphHydro.CopyHydrograph(pHydro, True)
            End If

        End If
        CheckButtons()
        Me.PanelGraph.Refresh()
    End Sub

    Private Sub PanelGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelGraph.Paint
        Dim g As Drawing.Graphics = e.Graphics

        ' Drawing errors are shown in a message box instead of escaping the paint handler.
        Try
            Dim pGraph As CGraph = New CGraph()
            pGraph.SetHydro(40, 15, 500, 300)
            pGraph.SetNumberOfGraphs(1)
            If Not pGraphHydro Is Nothing Then
                pGraph.SetName("Results for " & pGraphHydro.strName)
                pGraph.AddCurve(1, pGraphHydro)
                pGraph.DrawGraph(g)
            End If
        Catch exp As Exception
            MsgBox(exp.Message, , "Error")
        End Try
    End Sub

    Private Sub cmbHydro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHydro.SelectedIndexChanged
        Dim pResp As CReservoirResultsCurve

        If Me.lstHydros.SelectedIndex >= 0 Then
            Me.cmdExport.Enabled = True
            If TypeOf lstHydros.SelectedItem Is CReservoirResultsCurve Then
                Dim strType As String
                strType = Me.cmbHydro.SelectedItem
                pResp = lstHydros.SelectedItem
                ' The item text is upper-cased, so "Post-Fat" requests "POST-FAT", the same form
                ' as the "PRE-ADJ" used on list selection.
                pGraphHydro = pResp.CreateHydrograph(strType.ToUpper)
            End If
        End If
        CheckButtons()
        Me.PanelGraph.Refresh()
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Dim pCurve As CCurve
        Dim frmExp As FormExport
        Dim lngType As Long

        If lstHydros.SelectedIndex >= 0 Then
            If TypeOf lstHydros.SelectedItem Is CReservoirResultsCurve Then
                ' The combo index picks which curve to export. Plain hydrographs hold one curve,
                ' so they always pass 0.
                lngType = cmbHydro.SelectedIndex
            Else
                lngType = 0
            End If
            frmExp = New FormExport
            pCurve = Me.lstHydros.SelectedItem
            frmExp.SetupForm(pCurve, lngType)
            frmExp.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frmExp.Dispose()
        End If
    End Sub
End Class
Public Class RainMenuItem
    Private strKey As String
    Private strDesc As String
    Public Sub New(ByVal aKey As String, ByVal aDesc As String)
        strKey = aKey
        strDesc = aDesc
    End Sub
    Public Overrides Function ToString() As String
        ' Gives the display text, so key "R1" with description "Storm" shows as "R1 : Storm".
        ToString = strKey & " : " & strDesc
    End Function
End Class
