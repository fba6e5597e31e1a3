Partial Public Class Results
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Done As System.Windows.Forms.Button
    Friend WithEvents ResultsBox As System.Windows.Forms.TextBox
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Done = New System.Windows.Forms.Button
        Me.ResultsBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Done
        '
        Me.Done.Location = New System.Drawing.Point(248, 368)
        Me.Done.Name = "Done"
        Me.Done.TabIndex = 1
        Me.Done.Text = "Done"
        '
        'ResultsBox
        '
        Me.ResultsBox.Location = New System.Drawing.Point(8, 8)
        Me.ResultsBox.Multiline = True
        Me.ResultsBox.Name = "ResultsBox"
        Me.ResultsBox.ReadOnly = True
        Me.ResultsBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ResultsBox.Size = New System.Drawing.Size(552, 344)
        Me.ResultsBox.TabIndex = 2
        Me.ResultsBox.Text = ""
        '
        'Results
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(568, 406)
        Me.Controls.Add(Me.ResultsBox)
        Me.Controls.Add(Me.Done)
        Me.MinimumSize = New System.Drawing.Size(250, 250)
        Me.Name = "Results"
        Me.Text = "Results"
        Me.ResumeLayout(False)

    End Sub

End Class
