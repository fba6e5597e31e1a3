''' <summary>
''' Plain data holder for a maximum height, three spill times and a peak flow.
''' </summary>
Public Class CSpillInfo
    Public dblMaxHeight As Double
    Public intStartSpill As Long
    Public intEndSpill As Long
    Public intTimeSpill As Long
    Public dblPeakQ As Double
End Class
