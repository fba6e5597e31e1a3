Public Class RuleTests

    Public Sub New()
        TcEngine.TheAppDirectory = JobTests.strAppDir
    End Sub

    <Fact>
    Public Sub IntensityIsSteepestMassCurveWindowInterpolatedBetweenTimes()
        Dim blnFound As Boolean
        ' Zone K, 100 years, Tc 450 s: the 7.5 minute window ends halfway between two 5 minute points.
        Assert.Equal(3.68, TcEngine.IntensityLookup(100, "k", 450, blnFound), 3)
        Assert.True(blnFound)
        Assert.Equal(0, TcEngine.IntensityLookup(100, "Z", 450, blnFound))
        Assert.False(blnFound)
        ' The same curve as the last block of a data file.
        TcEngine.TheAppDirectory = Path.Combine(Path.GetTempPath(), "AlreDexRain") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(TcEngine.TheAppDirectory)
        File.WriteAllLines(TcEngine.TheAppDirectory & "VCRAIN.DAT", File.ReadLines(JobTests.strAppDir & "VCRAIN.DAT").SkipWhile(Function(s) Not s.StartsWith("MASSCRV K   100")).Take(7))
        Assert.Equal(3.68, TcEngine.IntensityLookup(100, "k", 450, blnFound), 3)
    End Sub

    <Fact>
    Public Sub RunoffCoefficientInterpolatesIntensityThenSoilType()
        TcEngine.ReadSoilCoefficientFile()
        ' Soil 4 gives 0.385 and soil 5 gives 0.42 at 2.25 in/hr; 4.6 lies 0.6 of the way.
        Assert.Equal(0.406, TcEngine.InterpolateSoilRunoff(4.6, 2.25), 6)
        ' An intensity on a tabulated value takes that row: 0.36 and 0.40 at 2.0 in/hr.
        Assert.Equal(0.384, TcEngine.InterpolateSoilRunoff(4.6, 2.0), 6)
    End Sub

    <Fact>
    Public Sub GivenPipeLargerThanCalculatedFlowsAtItsOwnFullVelocity()
        ' 10 cfs at slope 0.01 and n 0.013 needs 18 in. A given 24 in pipe flows 22.6 cfs full at 7.20
        ' ft/s, so the mean 5 cfs runs 22.1 percent full at a wave of 111.1 percent: 8.0 ft/s over 1000 ft.
        Dim fp As New FlowPath(1) With {.FlowType = "Pipe", .Length = 1000, .PercArea = 100, .ManningsN = 0.013, .GivPipeDia = 24}
        Assert.Equal(125.0, TcEngine.Pipe(fp, New SubArea With {.Qtot = 10}), 1)
        Assert.Equal(18, fp.PipeSize)
    End Sub

    <Fact>
    Public Sub DevelopedOverlandPathOver200FeetIsRefused()
        Dim fp As New FlowPath(0) With {.DevelopmentType = "Residential", .Length = 250}
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() TcEngine.Overland(fp, New SubArea))
        Assert.Contains("greater than 200 feet", ex.Message)
    End Sub

    <Fact>
    Public Sub KeystrokeChecksRefuseBadInput()
        Dim sa As New SubArea
        Assert.True(sa.ValidateKeyPress("% Impervious", New KeyPressEventArgs("x"c)))
        Assert.False(sa.ValidateKeyPress("% Impervious", New KeyPressEventArgs("7"c)))
        Assert.True(New FlowPath(1).ValidateKeyPress("Curb", New KeyPressEventArgs("."c)))
    End Sub

End Class
