''' <summary>
''' Holds one soil's intensity and runoff value arrays, each alongside its own separate count field.
''' </summary>
Class SoilData
    Public SoilID As Integer    'Soil ID
    Public NumIntensity As Integer
    Public Intensity() As Double
    Public NumRunoff As Integer
    Public Runoff() As Double
End Class
Class Intensity
    Public f() As Double
    Public NumValues As Integer
    Public MyIntensity As Double
End Class
