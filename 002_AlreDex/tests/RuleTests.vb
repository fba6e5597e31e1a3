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
