Partial Public Class Results

    Private FormWidthSave as Integer
    Private FormHeightSave as Integer
    Private FormWidthHeightInitialized as boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Results_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ResultsPath As String
        ResultsPath = FilePathAndName
        Try
            Dim sReader As System.IO.StreamReader = Nothing
            Dim sLine As String = Nothing

            If ResultsPath = Nothing Then Return
            ' The results file is the input path with its last extension replaced by ".out", so
            ' "run.dat" becomes "run.out"; a file name with no dot just gets ".out" added.
            Dim locOfDot As Integer = ResultsPath.LastIndexOf(".")
            If locOfDot > ResultsPath.LastIndexOfAny({"\"c, "/"c}) Then '2.53, might not be inside this if statement anymore
                ResultsPath = (Microsoft.VisualBasic.Left(ResultsPath, locOfDot)) '2.53, might not be inside this if statement anymore
            End If '2.53, might not be inside this if statement anymore
            ResultsPath = ResultsPath & ".out"

            sReader = New System.IO.StreamReader(ResultsPath) '2.53

            sLine = sReader.ReadLine

            ' The first line goes in before the loop, so an empty file leaves the box holding a
            ' single line break.
            ResultsBox.Text = sLine & vbCrLf

            While sLine IsNot Nothing
                sLine = sReader.ReadLine
                If sLine IsNot Nothing Then
                    ResultsBox.Text = ResultsBox.Text & sLine & vbCrLf
                End If
            End While

            sReader.Close()

            ' The baseline size is only recorded after the file loads, so Resize events before
            ' this point, including those raised by InitializeComponent, change nothing.
            FormWidthSave = Me.Width '2.53
            FormHeightSave = Me.Height  '2.53
            FormWidthHeightInitialized = True  '2.53

        Catch exc As Exception
            MessageBox.Show(exc.Message) '2.53
            Throw (New Exception())
        End Try
    End Sub '2.53

    Private Sub Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Done.Click
        Close()
    End Sub

    Private Sub Results_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        On Error Resume Next

        Dim iExtraWidth as Integer
        Dim iExtraHeight as Integer
        Dim ptNew As System.Drawing.Point

        If FormWidthHeightInitialized then
            ' Growth is measured against the size at the last event, so each event applies only
            ' its own change; widening by 100 widens the box by 100.
            iExtraWidth = Me.Width - FormWidthSave
            iExtraHeight = Me.Height - FormHeightSave

            'then increase the size of the text box.
            'you want to do a grow box size
            ResultsBox.Width = ResultsBox.Width + iExtraWidth
            ResultsBox.Height = ResultsBox.Height + iExtraHeight

            'then place done in a new location
            ptNew.X = Done.Location.X + (iExtraWidth / 2)
            ptNew.Y = Done.Location.Y + iExtraHeight
            Done.Location = ptNew

            FormWidthSave = Me.Width
            FormHeightSave = Me.Height

        End If
    End Sub 

End Class
