' The program keeps its data in the shared TcEngine module, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithTreeAndGrids()
        Dim f As New AlreDex.Form1
        f.Show()
        Application.DoEvents()
        Assert.True(f.Visible)
        Assert.Equal(5, f.ImageList1.Images.Count)
        Assert.NotNull(f.dgFlowPath.DataSource)
        ' The sub-area grid has focus at start; leaving it for the tree must not throw.
        f.TreeView1.Focus()
        Application.DoEvents()
        f.Close()
    End Sub

End Class
