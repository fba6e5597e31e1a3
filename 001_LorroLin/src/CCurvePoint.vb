''' <summary>
''' Holds up to five coordinates and turns them into tab-separated text whose layout is chosen by
''' intValues and blnFlagDecimal3. Callers set intValues directly, since no constructor does, and
''' may call SetExtendedDecimalFlag before ToString.
''' </summary>
Public Class CCurvePoint

  Public dblX As Double
  Public dblY As Double
  Public dblZ As Double
  Public dblW As Double
  Public dblV As Double
  Public intValues As Short
  Public blnFlagDecimal3 As Boolean

  Public Sub New()
    dblX = 0
    dblY = 0
    dblZ = 0
    dblW = 0
    dblV = 0
  End Sub

  ''' <summary>
  ''' Omitted Z, W and V default to 0; W is stored but ToString never prints it.
  ''' </summary>
  Public Sub New(dblNewX As Double, dblNewY As Double, Optional dblNewZ As Double = 0, Optional dblNewW As Double = 0, Optional dblNewV As Double = 0)
    dblX = dblNewX
    dblY = dblNewY
    dblZ = dblNewZ
    dblW = dblNewW
    dblV = dblNewV
  End Sub

  Public Overrides Function ToString() As String
    Dim strData As String
    Dim objUtils As CUtils
    objUtils = New CUtils
    strData = ""
    ' No constructor sets intValues, so at 0 the result is an empty string. With two values, X 2
    ' and Y 3.5 give "2.0<tab>3.5".
    If intValues = 2 Then
      strData = Format(dblX, "0.0") + vbTab + Format(dblY, "0.0")
    ElseIf intValues = 3 And blnFlagDecimal3 Then
      ' The three-value layout prints Y, V, Z in that order, each padded by FillString to width 9;
      ' the flag only gives V a third decimal.
      strData = objUtils.FillString(Format(dblY, "0.00"), 9, False) + vbTab + objUtils.FillString(Format(dblV, "0.000"), 9, False) + vbTab + objUtils.FillString(Format(dblZ, "0.00"), 9, False)
    ElseIf intValues = 3 Then
      strData = objUtils.FillString(Format(dblY, "0.00"), 9, False) + vbTab + objUtils.FillString(Format(dblV, "0.00"), 9, False) + vbTab + objUtils.FillString(Format(dblZ, "0.00"), 9, False)
    End If
    ToString = strData
  End Function

  Public Sub SetExtendedDecimalFlag(blnSet As Boolean)
    blnFlagDecimal3 = blnSet
  End Sub

End Class
