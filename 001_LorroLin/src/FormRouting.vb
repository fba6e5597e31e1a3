''' <summary>
''' Edits one routing record in a dialog. The caller passes an existing COpsRouting, or Nothing, to
''' SetupForm, which copies it into pRouting, fills the controls and lays them out. The routing type
''' is the combo index, and CheckForm shows or hides the pipe, channel and fixed velocity/depth
''' fields for that type. The combo and autosize checkbox handlers reload width values from pRouting
''' and then call CheckForm again. On OK, ErrorCheck validates the text boxes; only when it passes
''' are the values written into pRouting, blnOk set and the form closed. A width or diameter of -1
''' marks a size left to autosizing.
''' </summary>
Public Class FormRouting
    ''' <summary>
    ''' Working copy created by SetupForm, never the caller's object. Only SetupForm and cmdOk_Click
    ''' write to it, so control edits do not reach it until OK succeeds. The handlers read it, so
    ''' SetupForm must run before the form is used.
    ''' </summary>
    Public pRouting As COpsRouting
    ''' <summary>
    ''' This class only ever sets it to True, in cmdOk_Click after ErrorCheck passes; closing the
    ''' form any other way leaves it as it was.
    ''' </summary>
    Public blnOk As Boolean

    Public Sub New()
        InitializeComponent()
        ' The add order fixes each type's index, and intType stores that index: 0 to 2 are the
        ' first three entries, 3 is the 40-foot road, 4 pipe, 5 rectangular/trapezoidal channel
        ' and 6 fixed velocity/depth. Every Select Case in this class depends on this order.
        cmbRouting.Items.Add("Machine Routing")
        cmbRouting.Items.Add("Natural Mountain")
        cmbRouting.Items.Add("Natural Valley")
        cmbRouting.Items.Add("40-Foot Road")
        cmbRouting.Items.Add("Pipe")
        cmbRouting.Items.Add("Rectangular /Trapezoidal")
        cmbRouting.Items.Add("Fixed Velocity / Depth")
        ' The help file is looked up in the folder the executable runs from.
        HelpProv.HelpNamespace = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"
    End Sub

    ''' <summary>
    ''' Loads the dialog from pInRouting, or from defaults when it is Nothing, and fills every
    ''' control from the resulting pRouting.
    ''' </summary>
    Public Sub SetupForm(ByVal pInRouting As COpsRouting)
        ' A fresh object is always made, so the caller's instance is never edited; the caller
        ' reads results back from pRouting.
        pRouting = New COpsRouting
        If pInRouting Is Nothing Then
            'Set routing DEFAULTS
            With pRouting
                ' Default type 1 selects the second combo entry. The size fields use -1 to mark
                ' autosizing, and the 13 and 6 match what cmdDefaults restores.
                .intType = 1
                .intLength = 0
                .dblDiameter = -1           'Streets must be autosized
                .intWidth = -1              'Streets must be autosized
                .dblSlope = 0
                .dblBottomN = 0.014
                .dblSideN = 0.014
                .dblSideProj = 0
                .intMaxDepth = 13           'Default value
                .intMaxVel = 6              'Default value
                .blnForceStreet = False
            End With
        Else
            With pInRouting
                pRouting.intType = .intType
                pRouting.intLength = .intLength
                pRouting.dblDiameter = .dblDiameter
                pRouting.intWidth = .intWidth
                pRouting.dblSlope = .dblSlope
                pRouting.dblBottomN = .dblBottomN
                pRouting.dblSideN = .dblSideN
                pRouting.dblSideProj = .dblSideProj
                pRouting.intMaxDepth = .intMaxDepth
                pRouting.intMaxVel = .intMaxVel
                pRouting.blnForceStreet = .blnForceStreet
            End With
        End If

        ' pRouting must already be filled here, because changing SelectedIndex raises
        ' cmbRouting_SelectedIndexChanged, which reads pRouting.dblDiameter and intWidth to fill
        ' txtWidth. If the index does not change, the event does not fire and only the code below
        ' sets the controls.
        Me.cmbRouting.SelectedIndex = pRouting.intType
        Me.txtLength.Text = pRouting.intLength.ToString
        Me.txtSlope.Text = Format$(pRouting.dblSlope, "0.00000")
        ' A stored size of zero or less, including the -1 default, checks chkAutoPipe; a positive
        ' size unchecks it and is shown. Changing Checked raises chkAutoPipe_CheckedChanged, which
        ' also reads pRouting. For example, a pipe with dblDiameter 2.5 shows "2.50" with autosize
        ' off.
        Select Case pRouting.intType
            Case 4      'Pipe
                'Reset pipe width if input
                If pRouting.dblDiameter <= 0 Then
                    chkAutoPipe.Checked = True
                Else
                    chkAutoPipe.Checked = False
                    txtWidth.Text = Format$(pRouting.dblDiameter, "0.00")
                End If
            Case 5, 6
                If pRouting.intWidth <= 0 Then
                    chkAutoPipe.Checked = True
                Else
                    chkAutoPipe.Checked = False
                    txtWidth.Text = pRouting.intWidth.ToString
                End If
            Case 3      '40-Foot Road
                'Do nothing
        End Select
        chkForce.Checked = pRouting.blnForceStreet
        Me.txtSideZ.Text = Format$(pRouting.dblSideProj, "0.00000")
        Me.txtSideN.Text = Format$(pRouting.dblSideN, "0.0000")
        Me.txtBottomN.Text = Format$(pRouting.dblBottomN, "0.0000")
        Me.txtVelocity.Text = pRouting.intMaxVel.ToString
        Me.txtDepth.Text = pRouting.intMaxDepth.ToString
        chkForce.Checked = pRouting.blnForceStreet
        ' Lays out the controls for the selected type once all values are in place.
        CheckForm()

    End Sub

    ''' <summary>
    ''' Only toggles Visible, Enabled and the width label text and never changes values, so every
    ''' handler can call it repeatedly.
    ''' </summary>
    Private Sub CheckForm()
        'Formats the form based on the streettype
        Select Case cmbRouting.SelectedIndex
            ' Types 0 to 4 use none of the channel fields. An index of -1 (nothing selected) also
            ' lands here and hides them all.
            Case Is < 5
                Me.lblSideZ.Visible = False
                Me.txtSideZ.Visible = False
                Me.lblSideN.Visible = False
                Me.txtSideN.Visible = False
                Me.lblBottomN.Visible = False
                Me.txtBottomN.Visible = False
                Me.lblVelocity.Visible = False
                Me.txtVelocity.Visible = False
                Me.lblDepth.Visible = False
                Me.txtDepth.Visible = False
                ' For the pipe, txtWidth holds the diameter and can be edited only while autosize
                ' is off.
                If cmbRouting.SelectedIndex = 4 Then
                    'Pipe style routing
                    chkForce.Visible = False
                    chkForce.Enabled = False
                    lblWidth.Visible = True
                    lblWidth.Text = "Pipe Diameter (ft):"
                    txtWidth.Visible = True
                    chkAutoPipe.Visible = True      'Autopipe option
                    'Check if user wants to force pipe size
                    If chkAutoPipe.Checked Then
                        txtWidth.Enabled = False
                    Else
                        txtWidth.Enabled = True
                    End If
                Else
                    'Not pipe style routing
                    If cmbRouting.SelectedIndex = 3 Then
                        'Street routing
                        chkForce.Visible = True
                        chkForce.Enabled = True
                    Else
                        chkForce.Visible = False
                        chkForce.Enabled = False
                    End If
                    lblWidth.Visible = False
                    txtWidth.Visible = False
                    chkAutoPipe.Visible = False     'Autopipe
                End If
                cmdDefaults.Visible = False

            ' Types 5 and 6 share the channel fields and the defaults button. Here txtWidth is a
            ' channel width, again locked while autosize is checked.
            Case Else
                'Channel flow
                Me.lblSideZ.Visible = True
                Me.txtSideZ.Visible = True
                Me.lblSideN.Visible = True
                Me.txtSideN.Visible = True
                Me.lblBottomN.Visible = True
                Me.txtBottomN.Visible = True
                txtWidth.Visible = True
                lblWidth.Visible = True
                lblWidth.Text = "Channel Width (ft):"
                chkAutoPipe.Visible = True      'Autopipe option
                'Check if user wants to force pipe size
                If chkAutoPipe.Checked Then
                    txtWidth.Enabled = False
                Else
                    txtWidth.Enabled = True
                End If
                cmdDefaults.Visible = True
                chkForce.Visible = False
                chkForce.Enabled = False
                ' Only type 6 also takes a maximum velocity and depth.
                If cmbRouting.SelectedIndex = 6 Then
                    'Fixed Velocity/Depth
                    Me.lblVelocity.Visible = True
                    Me.txtVelocity.Visible = True
                    Me.lblDepth.Visible = True
                    Me.txtDepth.Visible = True
                Else
                    Me.lblVelocity.Visible = False
                    Me.txtVelocity.Visible = False
                    Me.lblDepth.Visible = False
                    Me.txtDepth.Visible = False
                End If
        End Select


    End Sub
    ''' <summary>
    ''' Switching to type 4, 5 or 6 refills txtWidth from the stored pRouting values, replacing
    ''' whatever width was typed before.
    ''' </summary>
    Private Sub cmbRouting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRouting.SelectedIndexChanged
        ' Runs first so the controls for the new type are shown before their values are set.
        CheckForm()
        'Load stored values for the street type
        Select Case cmbRouting.SelectedIndex
            Case 4
                ' A stored diameter of zero or less shows "0.00", which passes ErrorCheck's 0 to 8
                ' range, and checks autosize. A stored 1.5 shows "1.50" with autosize off.
                If pRouting.dblDiameter <= 0 Then
                    'Autopipe the value
                    Me.txtWidth.Text = "0.00"
                    chkAutoPipe.Checked = True
                Else
                    'Force pipe to be this value
                    Me.txtWidth.Text = Format$(pRouting.dblDiameter, "0.00")
                    chkAutoPipe.Checked = False
                End If
            Case 5, 6
                ' The stored width is shown as it is, so the -1 default appears as "-1". The
                ' autosize checkbox keeps whatever state it had.
                Me.txtWidth.Text = pRouting.intWidth.ToString
        End Select
        ' Runs again because setting chkAutoPipe.Checked above changes whether txtWidth should be
        ' enabled.
        CheckForm()
    End Sub


    ''' <summary>
    ''' ErrorCheck returns True on failure. The handler then leaves the form open with the bad field
    ''' focused and pRouting untouched.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Check the values on form
        If ErrorCheck() = True Then Exit Sub
        'Fill routing values
        blnOk = True
        pRouting.dblSlope = CDbl(txtSlope.Text)
        pRouting.intLength = CLng(txtLength.Text)
        pRouting.intType = CShort(cmbRouting.SelectedIndex)
        'Set zeros
        pRouting.intWidth = 0
        ' Every type-specific field is cleared first, so only the branch below for the chosen type
        ' puts values back. For example, a record switched from type 6 to pipe loses its velocity
        ' and depth.
        pRouting.dblBottomN = 0
        pRouting.dblDepth = 0
        pRouting.dblDiameter = 0
        pRouting.dblSideN = 0
        pRouting.dblSideProj = 0
        pRouting.intMaxVel = 0
        pRouting.intMaxDepth = 0
        pRouting.blnForceStreet = False

        Select Case pRouting.intType
            Case 3 '40-Foot Road
                If chkForce.Checked Then
                    pRouting.blnForceStreet = True
                End If

            Case 4 'Pipe
                If chkAutoPipe.Checked Then
                    ' -1 is the autosize marker, which SetupForm and the handlers read back
                    ' through their "zero or less" tests.
                    pRouting.dblDiameter = -1
                Else
                    pRouting.dblDiameter = CDbl(txtWidth.Text)
                End If
            Case 5, 6 'Rectangular/Trapezoidal or user defined Velocity/Depth
                'Set width
                If chkAutoPipe.Checked Then
                    pRouting.intWidth = -1
                Else
                    ' CInt rounds to the nearest whole number, with halves going to the even one,
                    ' so a typed width of 12.5 is stored as 12 and 13.5 as 14.
                    pRouting.intWidth = CInt(txtWidth.Text)
                End If
                pRouting.dblBottomN = CDbl(txtBottomN.Text)
                pRouting.dblSideN = CDbl(txtSideN.Text)
                pRouting.dblSideProj = CDbl(txtSideZ.Text)

                ' Velocity and depth are kept only for type 6; for type 5 they remain zero from
                ' the clearing above.
                If pRouting.intType = 6 Then
                    pRouting.intMaxVel = CInt(txtVelocity.Text)
                    pRouting.intMaxDepth = CInt(txtDepth.Text)
                End If
        End Select
        ' The form closes only on this path, after validation has passed and pRouting has been
        ' filled.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True when a check fails and False only when all checks pass. The first failing check
    ''' shows its message, moves focus to that box and stops, so each click reports one problem.
    ''' </summary>
    Private Function ErrorCheck() As Boolean

        ' Starting at True means each Exit Function below reports an error without setting the
        ' result again; only the final Return False reports success.
        ErrorCheck = True
        'Check to see if everything has been filled in
        If cmbRouting.SelectedIndex < 0 Then
            MsgBox("You must select a routing type")
            cmbRouting.Focus()
            Exit Function
        End If
        If Not IsNumeric(txtLength.Text) Then
            MsgBox("Length must be numeric and greater than 0 and less than 99,999")
            txtLength.Focus()
            Exit Function
        End If
        ' IsNumeric is tested first so CLng gets numeric text. CLng rounds, so "0.4" becomes 0 and
        ' is rejected, while "99999.4" becomes 99999 and passes.
        If CLng(txtLength.Text) <= 0 Or CLng(txtLength.Text) > 99999 Then
            MsgBox("Length must be numeric and greater than 0 and less than 99,999")
            txtLength.Focus()
            Exit Function
        End If
        If Not IsNumeric(txtSlope.Text) Then
            MsgBox("Slope must be numeric and greater than 0 and less than 1")
            txtSlope.Focus()
            Exit Function
        End If
        ' Slope must be above 0 and at most 1, so 0 is rejected and 1 is accepted.
        If CDbl(txtSlope.Text) <= 0 Or CDbl(txtSlope.Text) > 1 Then
            MsgBox("Slope must be numeric and greater than 0 and less than 1")
            txtSlope.Focus()
            Exit Function
        End If
        'Check different types of routing
        Select Case cmbRouting.SelectedIndex
            ' The diameter is checked even with autosize on. The "0.00" the handlers put there
            ' passes, since 0 to 8 inclusive is allowed.
            Case 4  'Pipe 
                If Not IsNumeric(txtWidth.Text) Then
                    MsgBox("Pipe Diameter must be numeric and equil or greater than 0 and less than or equil to 8")
                    txtWidth.Focus()
                    Exit Function
                End If
                If CDbl(txtWidth.Text) < 0 Or CDbl(txtWidth.Text) > 8 Then
                    MsgBox("Pipe Diameter must be numeric and equil or greater than 0 and less than or equil to 8")
                    txtWidth.Focus()
                    Exit Function
                End If
            Case 5, 6               'Rectangular/Trapezoidal or User defined
                ' With autosize on, the width box is skipped here.
                If Not chkAutoPipe.Checked Then
                    If Not IsNumeric(txtWidth.Text) Then
                        MsgBox("Channel Width must be numeric and greater than or equil to 0 and less than 99,999")
                        txtWidth.Focus()
                        Exit Function
                    End If
                    ' The allowed width runs from 0 up to, but not including, 100000.
                    If CDbl(txtWidth.Text) < 0 Or CDbl(txtWidth.Text) >= 100000 Then
                        MsgBox("Channel Width must be numeric and greater than or equil to 0 and less than 99,999")
                        txtWidth.Focus()
                        Exit Function
                    End If
                End If
                If Not IsNumeric(txtSideZ.Text) Then
                    MsgBox("Side Horizontal Projection must be numeric and greater than or equil to 0 and less than 10")
                    txtSideZ.Focus()
                    Exit Function
                End If
                ' The side projection must be at least 0 and below 10.
                If CDbl(txtSideZ.Text) < 0 Or CDbl(txtSideZ.Text) >= 10 Then
                    MsgBox("Left Horizontal Projection must be numeric and greater than or equil to 0 and less than 10")
                    txtSideZ.Focus()
                    Exit Function
                End If
                If Not IsNumeric(txtSideN.Text) Then
                    MsgBox("Side Manning's N must be numeric and greater than 0 and less than 0.1")
                    txtSideN.Focus()
                    Exit Function
                End If
                ' Both Manning's N values must be above 0 and below 0.1, so the 0.014 default
                ' passes.
                If CDbl(txtSideN.Text) <= 0 Or CDbl(txtSideN.Text) >= 0.1 Then
                    MsgBox("Left Manning's N must be numeric and greater than 0 and less than 0.1.")
                    txtSideN.Focus()
                    Exit Function
                End If
                If Not IsNumeric(txtBottomN.Text) Then
                    MsgBox("Bottom Manning's N must be numeric and greater than 0 and less than .1.")
                    txtBottomN.Focus()
                    Exit Function
                End If
                If CDbl(txtBottomN.Text) <= 0 Or CDbl(txtBottomN.Text) >= 0.1 Then
                    MsgBox("Bottom Manning's N must be numeric and greater than 0 and less than .1.")
                    txtBottomN.Focus()
                    Exit Function
                End If

                ' Velocity and depth are checked only for type 6. Each must be a whole number from
                ' 0 to 99 after CInt rounding.
                If cmbRouting.SelectedIndex = 6 Then
                    If Not IsNumeric(txtVelocity.Text) Then
                        MsgBox("Max Velocity must be numeric greater than 0 and less than 99.")
                        txtVelocity.Focus()
                        Exit Function
                    End If
                    If CInt(txtVelocity.Text) < 0 Or CInt(txtVelocity.Text) > 99 Then
                        MsgBox("Max Velocity must be numeric greater than 0 and less than 99.")
                        txtVelocity.Focus()
                        Exit Function
                    End If
                    'depth
                    If Not IsNumeric(txtDepth.Text) Then
                        MsgBox("Max Depth must be numeric greater than 0 and less than 99.")
                        txtDepth.Focus()
                        Exit Function
                    End If
                    If CInt(txtDepth.Text) < 0 Or CInt(txtDepth.Text) > 99 Then
                        MsgBox("Max Depth must be numeric greater than 0 and less than 99.")
                        txtDepth.Focus()
                        Exit Function
                    End If
                    'Check other possibilities for errors
                    If CInt(txtDepth.Text) > 0 And CInt(txtVelocity.Text) > 0 And CInt(txtWidth.Text) > 0 Then
                        MsgBox("You cannot specify a Depth, Velocity and Width for this type of routing.  One of these parameters must be zero.")
                        txtDepth.Focus()
                        Exit Function
                    End If

                    If CInt(txtDepth.Text) = 0 And CInt(txtVelocity.Text) = 0 And CInt(txtWidth.Text) = 0 Then
                        MsgBox("You must specify two of the following parameters: Depth, Velocity or Width for this type of routing.")
                        txtVelocity.Focus()
                        Exit Function
                    End If
                    If CInt(txtDepth.Text) = 0 And CInt(txtVelocity.Text) = 0 And CInt(txtWidth.Text) > 0 Then
                        MsgBox("You must specify either Depth, or Velocity if the Width is specified for this type of routing.")
                        txtVelocity.Focus()
                        Exit Function
                    End If
                    If CInt(txtDepth.Text) = 0 And CInt(txtVelocity.Text) > 0 And CInt(txtWidth.Text) = 0 Then
                        MsgBox("You must specify either Depth, or Width if the Velcoity is specified for this type of routing.")
                        txtDepth.Focus()
                        Exit Function
                    End If
                    If CInt(txtDepth.Text) > 0 And CInt(txtVelocity.Text) = 0 And CInt(txtWidth.Text) = 0 Then
                        MsgBox("You must specify either Width, or Velocity if the Depth is specified for this type of routing.")
                        txtVelocity.Focus()
                        Exit Function
                    End If

                End If
        End Select
        ' Reached only when no check above failed.
        Return False
    End Function

    ''' <summary>
    ''' Restores both Manning's N values and, for type 6, the velocity 6 and depth 13 defaults that
    ''' SetupForm uses. The side projection and width are left unchanged. The button is visible only
    ''' for types 5 and 6.
    ''' </summary>
    Private Sub cmdDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaults.Click
        'Sets the values back to the street defaults
        If cmbRouting.SelectedIndex >= 5 Then
            Me.txtSideN.Text = "0.014"
            Me.txtBottomN.Text = "0.014"
        End If
        If cmbRouting.SelectedIndex = 6 Then
            Me.txtVelocity.Text = "6"
            Me.txtDepth.Text = "13"
        End If

    End Sub

    ''' <summary>
    ''' When autosize is turned on, txtWidth is refilled from the stored pRouting values; when it is
    ''' turned off, the current text is left for editing. The type tested is pRouting.intType, the
    ''' type stored by SetupForm, not the combo's current selection.
    ''' </summary>
    Private Sub chkAutoPipe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoPipe.CheckedChanged
        If chkAutoPipe.Checked Then
            If pRouting.intType = 4 Then
                If pRouting.dblDiameter <= 0 Then
                    txtWidth.Text = "0.00"
                Else
                    txtWidth.Text = Format$(pRouting.dblDiameter, "0.00")
                End If
            ElseIf pRouting.intType = 5 Or pRouting.intType = 6 Then
                If pRouting.intWidth <= 0 Then
                    txtWidth.Text = "0"
                Else
                    txtWidth.Text = pRouting.intWidth.ToString
                End If
            End If
        End If
        ' Runs the layout again so txtWidth is enabled or disabled to match the new checkbox
        ' state.
        CheckForm()
    End Sub

End Class
