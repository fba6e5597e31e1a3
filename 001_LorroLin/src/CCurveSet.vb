''' <summary>
''' Keeps an ordered list of CCurve objects and finds or removes entries by name, by name and group,
''' or by bank. Each search takes the first match in list order and returns Nothing when none
''' matches, including on an empty list. Each removal drops only that first match. SetGroup works on
''' the curve named by strActive, which no code here assigns, so a derived class must set it first.
''' </summary>
Public Class CCurveSet

  Public arrCurves As ArrayList
  Protected strActive As String

  Public Sub New()
    MyBase.New()
    arrCurves = New ArrayList
  End Sub

  Public Function FindCurve(strCurve As String) As CCurve
    Dim intCurve As Short
    Dim crvHold As CCurve
    Dim blnFound As Boolean

    ' crvHold keeps the last curve examined even when nothing matched, so blnFound, not crvHold,
    ' decides the result.
    crvHold = Nothing
    blnFound = False
    For intCurve = 0 To arrCurves.Count - 1
      crvHold = CType(arrCurves.Item(intCurve), CCurve)
      If crvHold.strName = strCurve Then
        blnFound = True
        Exit For
      End If
    Next
    If blnFound Then
      FindCurve = crvHold
    Else
      FindCurve = Nothing
    End If

  End Function

  Public Function FindCurve(strCurve As String, strGroup As String) As CCurve
    Dim intCurve As Short
    Dim crvHold As CCurve
    Dim blnFound As Boolean

    crvHold = Nothing
    blnFound = False
    For intCurve = 0 To arrCurves.Count - 1
      crvHold = CType(arrCurves.Item(intCurve), CCurve)
      ' Both name and group must be equal, so a curve with the right name in another group is
      ' skipped.
      If crvHold.strName = strCurve And crvHold.strCurveGroup = strGroup Then
        blnFound = True
        Exit For
      End If
    Next
    If blnFound Then
      FindCurve = crvHold
    Else
      FindCurve = Nothing
    End If

  End Function

  Public Sub RemoveCurve(strCurve As String)
    Dim intCurve As Short

    ' The loop exits right after RemoveAt, so the shifted indices are never read again; later
    ' curves with the same name stay in the list.
    For intCurve = 0 To arrCurves.Count - 1
      If CType(arrCurves.Item(intCurve), CCurve).strName = strCurve Then
        With arrCurves
          .RemoveAt(intCurve)
        End With
        Exit For
      End If
    Next
  End Sub

  Public Function FindCurveBank(strBank As String) As CCurve
    Dim intCurve As Short
    Dim crvHold As CCurve
    Dim blnFound As Boolean

    crvHold = Nothing
    blnFound = False
    For intCurve = 0 To arrCurves.Count - 1
      crvHold = CType(arrCurves.Item(intCurve), CCurve)
      If crvHold.strBank = strBank Then
        blnFound = True
        Exit For
      End If
    Next
    If blnFound Then
      FindCurveBank = crvHold
    Else
      FindCurveBank = Nothing
    End If
  End Function

  Public Sub RemoveCurveBank(strBank As String)
    Dim intCurve As Short

    ' Matches on bank rather than name but follows the same remove-first-and-stop rule as
    ' RemoveCurve.
    For intCurve = 0 To arrCurves.Count - 1
      If CType(arrCurves.Item(intCurve), CCurve).strBank = strBank Then
        With arrCurves
          .RemoveAt(intCurve)
        End With
        Exit For
      End If
    Next
  End Sub

  Public Sub Clear()

    arrCurves.Clear()

  End Sub

  Public Sub SetGroup(strGroup)

    ' If no curve has the name in strActive, FindCurve returns Nothing and this call throws.
    FindCurve(strActive).SetCurveGroup(strGroup)

  End Sub

  Public Function GetCurveAt(index As Long) As CCurve
    Dim crvCurve As CCurve

    crvCurve = Nothing
    ' An index at or past Count returns Nothing, e.g. index 3 in a list of three curves.
    If arrCurves.Count > index Then
      crvCurve = CType(arrCurves.Item(index), CCurve)
    End If
    GetCurveAt = crvCurve

  End Function

  Public Function GetCurveCount() As Long
    GetCurveCount = arrCurves.Count
  End Function

End Class
