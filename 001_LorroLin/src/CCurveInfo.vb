''' <summary>
''' Holds one curve's descriptor read from a colon-separated record of menu number, curve id and
''' display name, plus the group passed in and a key that stays empty until SetKey. ToString returns
''' the name, so lists that show this object display the name.
''' </summary>
Public Class CCurveInfo

  Private strCurveId As String
  Private strCurveName As String
  Private strGroup As String
  Private intMenu As Short
  Private strKey As String

  Public Sub New(strData As String, strGroupId As String)
    Dim intPosition As Long
    Dim strWord As String
    Dim objUtils As CUtils

    strWord = ""
    objUtils = New CUtils

    ' The three fields are read in order, each GetWord call starting at the position the previous
    ' call returned; a first field that CInt cannot convert throws.
    intPosition = objUtils.GetWord(strData, strWord, 0, ":")
    intMenu = CInt(strWord)
    intPosition = objUtils.GetWord(strData, strWord, intPosition, ":")
    strCurveId = strWord
    intPosition = objUtils.GetWord(strData, strWord, intPosition, ":")
    strCurveName = strWord
    strGroup = strGroupId
    strKey = ""
  End Sub

  Public Sub SetKey(strKeyIn As String)
    strKey = strKeyIn
  End Sub

  Public Overrides Function ToString() As String
    Return strCurveName
  End Function

  Public Function GetCurveId() As String
    GetCurveId = strCurveId
  End Function

  Public Function GetGroup() As String
    GetGroup = strGroup
  End Function

  Public Function GetMenu() As Short
    GetMenu = intMenu
  End Function

  Public Function GetKey() As String
    GetKey = strKey
  End Function

End Class
