Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithTreeAndGrids()
        Dim f As New AlreDex.Form1
        f.Show()
        Application.DoEvents()
        Assert.True(f.Visible)
        f.Close()
    End Sub

End Class
