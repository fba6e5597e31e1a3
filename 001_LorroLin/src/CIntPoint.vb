''' <summary>
''' Point with a whole-number X and five double values, all zero by default; ToString shows X, two
''' tabs, then Y to two decimals, so 5 and 2.5 give "5", two tabs, "2.50".
''' </summary>
Public Class CIntPoint

  Public intX As Long
  Public dblY As Double
  Public dblZ As Double
  Public dblW As Double
  Public dblV As Double
  Public dblU As Double

  Public Sub New()
    intX = 0
    dblY = 0
    dblZ = 0
    dblW = 0
    dblV = 0
    dblU = 0
  End Sub

  ''' <summary>
  ''' W, V and U keep their default of zero here.
  ''' </summary>
  Public Sub New(intNewX As Long, dblNewY As Double, Optional dblNewZ As Double = 0)
    intX = intNewX
    dblY = dblNewY
    dblZ = dblNewZ
  End Sub

  Public Overrides Function ToString() As String
    ToString = intX & vbTab & vbTab & Format(dblY, "0.00")
  End Function

End Class
