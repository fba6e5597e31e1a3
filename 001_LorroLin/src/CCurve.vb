''' <summary>
''' Holds an ordered list of curve points and answers lookups along it by linear interpolation. The
''' point type string picks the element class: CCurvePoint with a Double X for "double", CIntPoint
''' with a Long X otherwise, and adds, inserts and lookups branch on it, so it must be set before
''' any point is added. Values arrive as text lines through AddData, by parameter name through the
''' other AddData form, or in X order through InsertIn and AddUpdate. The parameter-name fields map
''' names to the X, Y, Z, W, V and U slots. The lookup functions walk consecutive point pairs and
''' assume the axis ascends, extending the end lines beyond the first and last points.
''' </summary>
Public Class CCurve
    ''' <summary>
    ''' Elements are read back by direct cast, so every element must match strPointType: all
    ''' CCurvePoint on a "double" curve, all CIntPoint otherwise; a mismatched element makes the
    ''' cast throw.
    ''' </summary>
    Public arrPoints As New System.Collections.ArrayList
    Public strName As String
    Public strBank As String
    ''' <summary>
    ''' Only "double" and "integer" are tested by name; most methods treat any other value as the
    ''' integer form, but the X branches of AddData and DeletePoint act only on those exact strings.
    ''' </summary>
    Public strPointType As String = "double"
    ''' <summary>
    ''' Parameter names compared with = against the name given to AddData to choose the slot a value
    ''' fills; the first matching field in the order X, Y, Z, W, V, U wins.
    ''' </summary>
    Public strXParam As String
    ''' <summary>
    ''' Largest X seen by AddXDec only; it starts at 0, so a curve with only negative X keeps 0, and
    ''' InsertIn, AddXInt and AddIntPoint never change it.
    ''' </summary>
    Public dblMaxX As Double
    Public strYParam As String
    Public strZParam As String
    Public strWParam As String
    Public strVParam As String
    Public strUParam As String
    Public strType As String
    Public strCurveGroup As String
    Protected pErrors As New CErrorList       'list of errors for curve
    ''' <summary>
    ''' Returns the list object itself, so errors the caller adds or clears through it change this
    ''' curve's list.
    ''' </summary>
    Public Function GetErrors() As CErrorList
        Return (pErrors)
    End Function
    Public Sub SetCurveGroup(ByVal strCurveGroupIn As String)
        strCurveGroup = strCurveGroupIn
    End Sub
    ''' <summary>
    ''' Parses one text line of the form name, start position, then values, e.g. "X 3 1.5 2.5": the
    ''' name selects the slot, the 3 becomes index 2, and each following word fills the next index
    ''' through the Add...Dec or AddXInt helpers.
    ''' </summary>
    Public Sub AddData(ByVal strData As String)
        Dim strParam As String = ""     'value of strParam
        Dim strVal As String = ""       'value of strVal
        Dim intPlace As Short
        Dim intPointPlace As Short      'x, y, z points
        Dim intPointCount As Short      'Number of points in each vertex
        Dim utils As New CUtils
        'Get parameter
        intPlace = utils.GetWord(strData, strParam, 0, " ")
        intPlace = utils.GetWord(strData, strVal, intPlace, " ")
        ' The second word is treated as a 1-based position; subtracting 1 gives the index of the
        ' first value, and intPointPlace, starting at 0, adds one per value read.
        intPointCount = CInt(strVal) - 1  '0 based point count
        Do While intPlace >= 0
            intPlace = utils.GetWord(strData, strVal, intPlace, " ")
            'parse data depending on parameter type
            If strParam = strXParam Then
                If strPointType = "double" Then
                    'Decimal
                    Dim dblVal As Double
                    ' Implicit String-to-Double conversion throws on a word that is not a number.
                    dblVal = strVal
                    AddXDec(intPointCount + intPointPlace, dblVal)
                ElseIf strPointType = "integer" Then
                    'Integer
                    Dim intVal As Long
                    ' The text value is rounded to a whole Long by the implicit conversion.
                    intVal = strVal
                    AddXInt(intPointCount + intPointPlace, intVal)
                End If
            ElseIf strParam = strYParam Then
                'Decimal
                Dim dblVal As Double
                dblVal = strVal
                ' AddYDec itself branches on the point type, which is why this branch has no
                ' point-type test, unlike the Z, W and V branches.
                AddYDec(intPointCount + intPointPlace, dblVal)
            ElseIf strParam = strZParam Then
                If strPointType = "double" Then
                    'Decimal
                    Dim dblVal As Double
                    dblVal = strVal
                    AddZDec(intPointCount + intPointPlace, dblVal)
                End If
            ElseIf strParam = strWParam Then
                If strPointType = "double" Then
                    'Decimal
                    Dim dblVal As Double
                    dblVal = strVal
                    AddWDec(intPointCount + intPointPlace, dblVal)
                End If
            ElseIf strParam = strVParam Then
                If strPointType = "double" Then
                    'Decimal
                    Dim dblVal As Double
                    dblVal = strVal
                    AddVDec(intPointCount + intPointPlace, dblVal)
                End If
            End If
            ' Advances even when the name matched no slot, so indexes stay aligned with word
            ' order.
            intPointPlace = intPointPlace + 1
        Loop
    End Sub
    ''' <summary>
    ''' Stores one value by parameter name at a given index, with the same slot order as the text
    ''' form. On an "integer" curve an X is rounded to Long with halves going to even, e.g. 4.5
    ''' becomes 4 and 5.5 becomes 6. The Long index is narrowed to Short for the helpers, so an
    ''' index above the Short range throws.
    ''' </summary>
    Public Sub AddData(ByVal strParam As String, ByVal intPlace As Long, ByVal dblVal As Double)
        If strParam = strXParam Then
            If strPointType = "double" Then
                'Decimal
                AddXDec(intPlace, dblVal)
            ElseIf strPointType = "integer" Then
                'Integer
                Dim intVal As Long
                intVal = dblVal
                AddXInt(intPlace, intVal)
            End If
        ElseIf strParam = strYParam Then
            AddYDec(intPlace, dblVal)
        ElseIf strParam = strZParam Then
            AddZDec(intPlace, dblVal)
        ElseIf strParam = strWParam Then
            AddWDec(intPlace, dblVal)
        ElseIf strParam = strVParam Then
            AddVDec(intPlace, dblVal)
        ElseIf strParam = strUParam Then
            AddUDec(intPlace, dblVal)
        End If
    End Sub
    ''' <summary>
    ''' Appends a CIntPoint at the end without checking strPointType or X order, so callers must add
    ''' points in ascending X for the lookups and sorted inserts to stay correct.
    ''' </summary>
    Public Sub AddIntPoint(ByVal intX As Long, ByVal dblY As Double, Optional ByVal dblZ As Double = 0, Optional ByVal dblW As Double = 0)
        Dim pIntPoint As New CIntPoint
        pIntPoint.intX = intX
        pIntPoint.dblY = dblY
        pIntPoint.dblZ = dblZ
        pIntPoint.dblW = dblW
        arrPoints.Add(pIntPoint)

    End Sub
    ''' <summary>
    ''' An index below Count overwrites X on that point; any larger index appends one new point at
    ''' the end, so with 2 points an index of 7 creates index 2.
    ''' </summary>
    Public Sub AddXDec(ByVal intPlace As Short, ByVal dblVal As Double)
        Dim pPoint As CCurvePoint
        If intPlace < arrPoints.Count Then
            pPoint = arrPoints(intPlace)
            pPoint.dblX = dblVal
        Else
            pPoint = New CCurvePoint
            pPoint.dblX = dblVal
            arrPoints.Add(pPoint)
        End If
        ' Updated on both overwrites and appends; overwriting a large X with a smaller one does
        ' not lower it.
        If dblVal > dblMaxX Then dblMaxX = dblVal
    End Sub
    ''' <summary>
    ''' Same overwrite-or-append rule as AddXDec, but it picks CCurvePoint or CIntPoint from
    ''' strPointType, so Y can be set on either curve form.
    ''' </summary>
    Public Sub AddYDec(ByVal intPlace As Short, ByVal dblVal As Double)
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint
        If intPlace < arrPoints.Count Then
            If strPointType = "double" Then
                pPoint = arrPoints(intPlace)
                pPoint.dblY = dblVal
            Else
                pIntPoint = arrPoints(intPlace)
                pIntPoint.dblY = dblVal
            End If
        Else
            If strPointType = "double" Then
                pPoint = New CCurvePoint
                pPoint.dblY = dblVal
                arrPoints.Add(pPoint)
            Else
                pIntPoint = New CIntPoint
                pIntPoint.dblY = dblVal
                arrPoints.Add(pIntPoint)
            End If

        End If
    End Sub
    ''' <summary>
    ''' The Z, W and V helpers follow the AddYDec pattern, each writing only its own field.
    ''' </summary>
    Public Sub AddZDec(ByVal intPlace As Short, ByVal dblVal As Double)
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint
        If intPlace < arrPoints.Count Then
            If strPointType = "double" Then
                pPoint = arrPoints(intPlace)
                pPoint.dblZ = dblVal
            Else
                pIntPoint = arrPoints(intPlace)
                pIntPoint.dblZ = dblVal
            End If
        Else
            If strPointType = "double" Then
                pPoint = New CCurvePoint
                pPoint.dblZ = dblVal
                arrPoints.Add(pPoint)
            Else
                pIntPoint = New CIntPoint
                pIntPoint.dblZ = dblVal
                arrPoints.Add(pIntPoint)
            End If


        End If
    End Sub
    Public Sub AddWDec(ByVal intPlace As Short, ByVal dblVal As Double)
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint
        If intPlace < arrPoints.Count Then
            If strPointType = "double" Then
                pPoint = arrPoints(intPlace)
                pPoint.dblW = dblVal
            Else
                pIntPoint = arrPoints(intPlace)
                pIntPoint.dblW = dblVal
            End If
        Else
            If strPointType = "double" Then
                pPoint = New CCurvePoint
                pPoint.dblW = dblVal
                arrPoints.Add(pPoint)
            Else
                pIntPoint = New CIntPoint
                pIntPoint.dblW = dblVal
                arrPoints.Add(pIntPoint)
            End If

        End If

    End Sub
    ''' <summary>
    ''' CIntPoint carries V too, so V can be set on either form; GetVValueFromY reads it only on
    ''' double curves.
    ''' </summary>
    Public Sub AddVDec(ByVal intPlace As Short, ByVal dblVal As Double)
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint
        If intPlace < arrPoints.Count Then
            If strPointType = "double" Then
                pPoint = arrPoints(intPlace)
                pPoint.dblV = dblVal
            Else
                pIntPoint = arrPoints(intPlace)
                pIntPoint.dblV = dblVal
            End If
        Else
            If strPointType = "double" Then
                pPoint = New CCurvePoint
                pPoint.dblV = dblVal
                arrPoints.Add(pPoint)
            Else
                pIntPoint = New CIntPoint
                pIntPoint.dblV = dblVal
                arrPoints.Add(pIntPoint)
            End If
        End If
    End Sub
    ''' <summary>
    ''' U exists only on the integer form: on a "double" curve the value is dropped, both for
    ''' existing and new indexes.
    ''' </summary>
    Public Sub AddUDec(ByVal intPlace As Short, ByVal dblVal As Double)
        Dim pIntPoint As CIntPoint
        If intPlace < arrPoints.Count Then
            If strPointType <> "double" Then
                pIntPoint = arrPoints(intPlace)
                pIntPoint.dblU = dblVal
            End If
        Else
            If strPointType <> "double" Then
                pIntPoint = New CIntPoint
                pIntPoint.dblU = dblVal
                arrPoints.Add(pIntPoint)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Integer-form counterpart of AddXDec with the same overwrite-or-append rule; it does not
    ''' touch dblMaxX.
    ''' </summary>
    Public Sub AddXInt(ByVal intPlace As Short, ByVal intVal As Long)
        Dim pIntPoint As CIntPoint
        If intPlace < arrPoints.Count Then
            pIntPoint = arrPoints(intPlace)
            pIntPoint.intX = intVal
        Else
            pIntPoint = New CIntPoint
            pIntPoint.intX = intVal
            arrPoints.Add(pIntPoint)
        End If
    End Sub
    ''' <summary>
    ''' Inserts a point in X order on a double curve, keeping the list sorted if it already was; an
    ''' X already present leaves the existing point and its Y and Z unchanged. On a non-double curve
    ''' X is rounded to Long and the Long overload takes over; that overload hands back only for
    ''' "double", so the two never call each other in a loop.
    ''' </summary>
    Public Sub InsertIn(ByVal dblX As Double, ByVal dblY As Double, Optional ByVal dblZ As Double = 0)
        Dim intXIn As Long
        Dim pPoint As CCurvePoint
        If strPointType <> "double" Then
            InsertIn(CLng(dblX), dblY, dblZ)
        ElseIf arrPoints.Count = 0 Then
            pPoint = New CCurvePoint(dblX, dblY, dblZ, 0, 0)
            arrPoints.Add(pPoint)
        Else
            Dim intX As Long
            Dim intLastX As Long
            Dim intPlace As Long
            Dim bolFound As Boolean
            ' Any exception, such as an X too large for Long after scaling, is swallowed and the
            ' point may simply not be added.
            Try
                ' X values are compared in thousandths rounded to Long: 2.0004 and 2.0 both become
                ' 2000, so the second is treated as already present and not added.
                intXIn = dblX * 1000
                intLastX = CType(arrPoints(0), CCurvePoint).dblX * 1000
                ' A new X below the first point goes to index 0; the loop below still runs but
                ' finds no further gap because the later X values are all larger.
                If intXIn < intLastX Then
                    'adding point as first point
                    pPoint = New CCurvePoint(dblX, dblY, dblZ, 0, 0)
                    arrPoints.Insert(0, pPoint)
                    bolFound = True
                ElseIf intXIn = intLastX Then
                    'point exists return
                    bolFound = True
                End If
                For intPlace = 1 To arrPoints.Count - 1
                    pPoint = arrPoints(intPlace)
                    intX = pPoint.dblX * 1000   'convert to mils
                    ' Looks for the gap between neighbours, e.g. existing X 1.0 and 3.0 with new X
                    ' 2.0 gives 1000 < 2000 < 3000, so the point goes to index 1.
                    If intXIn > intLastX And intXIn < intX Then
                        'add data
                        pPoint = New CCurvePoint(dblX, dblY, dblZ, 0, 0)
                        arrPoints.Insert(intPlace, pPoint)
                        bolFound = True
                        Exit For
                    ElseIf intXIn = intX Then
                        'already have this point in the curve
                        bolFound = True
                        Exit For
                    End If
                    intLastX = intX
                Next intPlace
                ' No gap or match was found, meaning X is larger than every point, so it is
                ' appended.
                If Not bolFound Then
                    pPoint = New CCurvePoint(dblX, dblY, dblZ, 0, 0)
                    arrPoints.Add(pPoint)
                End If
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Integer-curve form with exact X comparison. A whole-number X on a double curve goes to the
    ''' Double form.
    ''' </summary>
    Public Sub InsertIn(ByVal intXIn As Long, ByVal dblY As Double, Optional ByVal dblZ As Double = 0)
        Dim intNewX As Long
        Dim intX As Long
        Dim intLastX As Long
        Dim pPoint As CIntPoint
        If strPointType = "double" Then
            InsertIn(CDbl(intXIn), dblY, dblZ)
        ElseIf arrPoints.Count = 0 Then
            pPoint = New CIntPoint(intXIn, dblY, dblZ)
            arrPoints.Add(pPoint)
        Else
            Dim intPlace As Long
            Dim bolFound As Boolean
            Try
                intNewX = intXIn
                ' Same search as the Double overload but on exact Long X, so no rounding merges
                ' nearby values; the first element must be a CIntPoint.
                intLastX = CType(arrPoints(0), CIntPoint).intX
                If intNewX < intLastX Then
                    'adding point as first point
                    pPoint = New CIntPoint(intXIn, dblY, dblZ)
                    arrPoints.Insert(0, pPoint)
                    bolFound = True
                ElseIf intNewX = intLastX Then
                    'point exists return
                    bolFound = True
                End If
                For intPlace = 1 To arrPoints.Count - 1
                    pPoint = arrPoints(intPlace)
                    intX = pPoint.intX
                    If intNewX > intLastX And intNewX < intX Then
                        'add data
                        pPoint = New CIntPoint(intXIn, dblY, dblZ)
                        arrPoints.Insert(intPlace, pPoint)
                        bolFound = True
                        Exit For
                    ElseIf intNewX = intX Then
                        'already have this point in the curve
                        bolFound = True
                        Exit For
                    End If
                    intLastX = intX
                Next intPlace
                If Not bolFound Then
                    pPoint = New CIntPoint(intXIn, dblY, dblZ)
                    arrPoints.Add(pPoint)
                End If
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Interpolates Y at dblX over consecutive point pairs, assuming X ascends; with fewer than two
    ''' points it returns 0. E.g. points (0,0), (10,100), (20,150): X 15 falls in 10..20, giving
    ''' 50/10*5+100 = 125.
    ''' </summary>
    Public Overridable Function GetYValueFromX(ByVal dblX As Double) As Double
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint

        Dim dblYTemp As Double = 0
        Dim dblXTempLast, dblYTempLast As Double
        Dim dblXTemp1, dblYTemp1 As Double
        Dim dblXTemp2, dblYTemp2 As Double
        Dim intPlace As Long
        Dim bolFound As Boolean

        If arrPoints.Count < 2 Then
            GetYValueFromX = 0
        Else
            If strPointType = "double" Then
                pPoint = arrPoints(0)
                dblXTemp1 = pPoint.dblX
                dblYTemp1 = pPoint.dblY
                ' Before the first point on a double curve, the line through the first two points
                ' is extended backwards.
                If dblX < dblXTemp1 Then
                    pPoint = arrPoints(1)
                    dblXTemp2 = pPoint.dblX
                    dblYTemp2 = pPoint.dblY
                    dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                Else
                    For intPlace = 1 To arrPoints.Count - 1
                        pPoint = arrPoints(intPlace)
                        dblXTemp2 = pPoint.dblX
                        dblYTemp2 = pPoint.dblY
                        ' The first pair whose range contains dblX is used; a shared end point
                        ' gives the same value from either pair.
                        If dblX >= dblXTemp1 And dblX <= dblXTemp2 Then
                            dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                            bolFound = True
                        End If
                        If bolFound Then Exit For
                        ' The left point is saved before shifting, so after a full loop Last and 1
                        ' hold the last two points for extrapolation.
                        dblXTempLast = dblXTemp1
                        dblYTempLast = dblYTemp1
                        dblXTemp1 = dblXTemp2
                        dblYTemp1 = dblYTemp2
                    Next intPlace
                    ' Past the last point the line through the last two is extended: X 25 on the
                    ' example gives 50/10*(25-10)+100 = 175.
                    If Not bolFound And dblXTemp1 < dblX Then    'Found point not in curve use last two points in curve to extrapolate
                        dblYTemp = (dblYTemp1 - dblYTempLast) / (dblXTemp1 - dblXTempLast) * (dblX - dblXTempLast) + dblYTempLast
                    End If
                End If
            Else 'Integer curve
                ' The integer form has no backward extension: an X below the first point matches
                ' no pair and fails the past-end test, so the result stays 0.
                pIntPoint = arrPoints(0)
                dblXTemp1 = pIntPoint.intX
                dblYTemp1 = pIntPoint.dblY
                For intPlace = 1 To arrPoints.Count - 1
                    pIntPoint = arrPoints(intPlace)
                    dblXTemp2 = pIntPoint.intX
                    dblYTemp2 = pIntPoint.dblY
                    If dblX >= dblXTemp1 And dblX <= dblXTemp2 Then
                        dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                        bolFound = True
                    End If
                    If bolFound Then Exit For
                    dblXTempLast = dblXTemp1
                    dblYTempLast = dblYTemp1
                    dblXTemp1 = dblXTemp2
                    dblYTemp1 = dblYTemp2
                Next intPlace
                If Not bolFound And dblXTemp1 < dblX Then 'Found point not in curve use last two points in curve to extrapolate
                    dblYTemp = (dblYTemp1 - dblYTempLast) / (dblXTemp1 - dblXTempLast) * (dblX - dblXTempLast) + dblYTempLast
                End If

            End If
            Return dblYTemp
        End If
    End Function
    ''' <summary>
    ''' Same walk and extension as GetYValueFromX but reading Z; fewer than two points, or an X
    ''' below the first point on an integer curve, give 0.
    ''' </summary>
    Public Overridable Function GetZValueFromX(ByVal dblX As Double) As Double
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint

        Dim dblYTemp As Double = 0
        Dim dblXTempLast, dblYTempLast As Double
        Dim dblXTemp1, dblYTemp1 As Double
        Dim dblXTemp2, dblYTemp2 As Double
        Dim intPlace As Long
        Dim bolFound As Boolean

        If arrPoints.Count < 2 Then
            GetZValueFromX = 0
        Else
            If strPointType = "double" Then
                pPoint = arrPoints(0)
                dblXTemp1 = pPoint.dblX
                dblYTemp1 = pPoint.dblZ
                If dblX < dblXTemp1 Then
                    pPoint = arrPoints(1)
                    dblXTemp2 = pPoint.dblX
                    dblYTemp2 = pPoint.dblZ
                    dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                Else
                    For intPlace = 1 To arrPoints.Count - 1
                        pPoint = arrPoints(intPlace)
                        dblXTemp2 = pPoint.dblX
                        dblYTemp2 = pPoint.dblZ
                        If dblX >= dblXTemp1 And dblX <= dblXTemp2 Then
                            ' A pair with equal X gives 0 rather than dividing by a zero width.
                            If (dblXTemp2 - dblXTemp1) = 0 Then
                                dblYTemp = 0
                            Else
                                dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                            End If
                            bolFound = True
                        End If
                        If bolFound Then Exit For
                        dblXTempLast = dblXTemp1
                        dblYTempLast = dblYTemp1
                        dblXTemp1 = dblXTemp2
                        dblYTemp1 = dblYTemp2
                    Next intPlace
                    If Not bolFound And dblXTemp1 < dblX Then    'Found point not in curve use last two points in curve to extrapolate
                        dblYTemp = (dblYTemp1 - dblYTempLast) / (dblXTemp1 - dblXTempLast) * (dblX - dblXTempLast) + dblYTempLast
                    End If
                End If
            Else 'Integer curve
                pIntPoint = arrPoints(0)
                dblXTemp1 = pIntPoint.intX
                dblYTemp1 = pIntPoint.dblZ
                For intPlace = 1 To arrPoints.Count - 1
                    pIntPoint = arrPoints(intPlace)
                    dblXTemp2 = pIntPoint.intX
                    dblYTemp2 = pIntPoint.dblZ
                    If dblX >= dblXTemp1 And dblX <= dblXTemp2 Then
                        dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                        bolFound = True
                    End If
                    If bolFound Then Exit For
                    dblXTempLast = dblXTemp1
                    dblYTempLast = dblYTemp1
                    dblXTemp1 = dblXTemp2
                    dblYTemp1 = dblYTemp2
                Next intPlace
                If Not bolFound And dblXTemp1 < dblX Then 'Found point not in curve use last two points in curve to extrapolate
                    dblYTemp = (dblYTemp1 - dblYTempLast) / (dblXTemp1 - dblXTempLast) * (dblX - dblXTempLast) + dblYTempLast
                End If

            End If
            Return dblYTemp
        End If
    End Function
    ''' <summary>
    ''' Same walk as GetYValueFromX reading W, but the default result is -1, returned for fewer than
    ''' two points and, on an integer curve, for an X below the first point.
    ''' </summary>
    Public Overridable Function GetWValueFromX(ByVal dblX As Double) As Double
        Dim pPoint As CCurvePoint
        Dim pIntPoint As CIntPoint

        Dim dblYTemp As Double = -1
        Dim dblXTempLast, dblYTempLast As Double
        Dim dblXTemp1, dblYTemp1 As Double
        Dim dblXTemp2, dblYTemp2 As Double
        Dim intPlace As Long
        Dim bolFound As Boolean

        If arrPoints.Count < 2 Then
            GetWValueFromX = -1
        Else
            If strPointType = "double" Then
                pPoint = arrPoints(0)
                dblXTemp1 = pPoint.dblX
                dblYTemp1 = pPoint.dblW
                If dblX < dblXTemp1 Then
                    pPoint = arrPoints(1)
                    dblXTemp2 = pPoint.dblX
                    dblYTemp2 = pPoint.dblW
                    dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                Else
                    For intPlace = 1 To arrPoints.Count - 1
                        pPoint = arrPoints(intPlace)
                        dblXTemp2 = pPoint.dblX
                        dblYTemp2 = pPoint.dblW
                        If dblX >= dblXTemp1 And dblX <= dblXTemp2 Then
                            dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                            bolFound = True
                        End If
                        If bolFound Then Exit For
                        dblXTempLast = dblXTemp1
                        dblYTempLast = dblYTemp1
                        dblXTemp1 = dblXTemp2
                        dblYTemp1 = dblYTemp2
                    Next intPlace
                    If Not bolFound And dblXTemp1 < dblX Then    'Found point not in curve use last two points in curve to extrapolate
                        dblYTemp = (dblYTemp1 - dblYTempLast) / (dblXTemp1 - dblXTempLast) * (dblX - dblXTempLast) + dblYTempLast
                    End If
                End If
            Else 'Integer curve
                pIntPoint = arrPoints(0)
                dblXTemp1 = pIntPoint.intX
                dblYTemp1 = pIntPoint.dblW
                For intPlace = 1 To arrPoints.Count - 1
                    pIntPoint = arrPoints(intPlace)
                    dblXTemp2 = pIntPoint.intX
                    dblYTemp2 = pIntPoint.dblW
                    If dblX >= dblXTemp1 And dblX <= dblXTemp2 Then
                        dblYTemp = (dblYTemp2 - dblYTemp1) / (dblXTemp2 - dblXTemp1) * (dblX - dblXTemp1) + dblYTemp1
                        bolFound = True
                    End If
                    If bolFound Then Exit For
                    dblXTempLast = dblXTemp1
                    dblYTempLast = dblYTemp1
                    dblXTemp1 = dblXTemp2
                    dblYTemp1 = dblYTemp2
                Next intPlace
                If Not bolFound And dblXTemp1 < dblX Then 'Found point not in curve use last two points in curve to extrapolate
                    dblYTemp = (dblYTemp1 - dblYTempLast) / (dblXTemp1 - dblXTempLast) * (dblX - dblXTempLast) + dblYTempLast
                End If

            End If
            Return dblYTemp
        End If
    End Function
    ''' <summary>
    ''' Inverse lookup: Y is the axis and V is interpolated, so points must be in ascending Y. E.g.
    ''' (Y 0, V 5) and (Y 10, V 25) at Y 4 give 20/10*4+5 = 13. Only double curves are handled; any
    ''' other point type returns 0.
    ''' </summary>
    Public Overridable Function GetVValueFromY(ByVal dblY As Double) As Double
        Dim pPoint As CCurvePoint

        Dim dblXTemp As Double = 0
        Dim dblYTempLast, dblXTempLast As Double
        Dim dblYTemp1, dblXTemp1 As Double
        Dim dblYTemp2, dblXTemp2 As Double
        Dim intPlace As Long
        Dim bolFound As Boolean

        If arrPoints.Count < 2 Then
            Return 0
        Else
            If strPointType = "double" Then
                pPoint = arrPoints(0)
                dblYTemp1 = pPoint.dblY
                dblXTemp1 = pPoint.dblV
                If dblY < dblYTemp1 Then
                    pPoint = arrPoints(1)
                    dblYTemp2 = pPoint.dblY
                    dblXTemp2 = pPoint.dblV
                    dblXTemp = (dblXTemp2 - dblXTemp1) / (dblYTemp2 - dblYTemp1) * (dblY - dblYTemp1) + dblXTemp1
                Else
                    For intPlace = 1 To arrPoints.Count - 1
                        pPoint = arrPoints(intPlace)
                        dblYTemp2 = pPoint.dblY
                        dblXTemp2 = pPoint.dblV
                        If dblY >= dblYTemp1 And dblY <= dblYTemp2 Then
                            dblXTemp = (dblXTemp2 - dblXTemp1) / (dblYTemp2 - dblYTemp1) * (dblY - dblYTemp1) + dblXTemp1
                            bolFound = True
                        End If
                        If bolFound Then Exit For
                        dblYTempLast = dblYTemp1
                        dblXTempLast = dblXTemp1
                        dblYTemp1 = dblYTemp2
                        dblXTemp1 = dblXTemp2
                    Next intPlace
                    If Not bolFound And dblYTemp1 < dblY Then    'Found point not in curve use last two points in curve to extrapolate
                        dblXTemp = (dblXTemp1 - dblXTempLast) / (dblYTemp1 - dblYTempLast) * (dblY - dblYTempLast) + dblXTempLast
                    End If
                End If
            End If
            Return dblXTemp
        End If
    End Function
    Public Overridable Sub SetName(ByVal strInName As String)
        strName = strInName
    End Sub
    ''' <summary>
    ''' Linear search for the first CIntPoint with this exact X; returns -1 when none matches and
    ''' always on a "double" curve.
    ''' </summary>
    Public Function GetIndex(ByVal intX As Long) As Long
        Dim pPoint As CIntPoint
        Dim intIndex As Long
        If strPointType = "double" Then
            Return -1
        Else
            For intIndex = 0 To arrPoints.Count - 1
                pPoint = arrPoints(intIndex)
                If pPoint.intX = intX Then Return intIndex
            Next intIndex
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Keeps an integer curve in ascending X: inserts before the first larger X, overwrites Y on an
    ''' equal X, unlike InsertIn which keeps the old point, or appends. E.g. X 10 and 20 with new X
    ''' 15 inserts at index 1. New points get Z = 0, and CIntPoint elements are required.
    ''' </summary>
    Public Sub AddUpdate(ByVal intX As Long, ByVal dblY As Double)
        Dim pPoint As CIntPoint
        Dim pNewPoint As CIntPoint
        Dim intIndex As Long
        Dim bolFound As Boolean
        For intIndex = 0 To arrPoints.Count - 1
            pPoint = arrPoints(intIndex)
            If intX < pPoint.intX Then
                pNewPoint = New CIntPoint(intX, dblY, 0)
                arrPoints.Insert(intIndex, pNewPoint)
                bolFound = True
                Exit For
            ElseIf intX = pPoint.intX Then
                pPoint.dblY = dblY
                bolFound = True
                Exit For
            End If
        Next intIndex
        If Not bolFound Then
            pNewPoint = New CIntPoint(intX, dblY, 0)
            arrPoints.Add(pNewPoint)
        End If
    End Sub
    ''' <summary>
    ''' Removes only the first point whose X matches, and only when strPointType is exactly
    ''' "integer"; no match leaves the list unchanged.
    ''' </summary>
    Public Sub DeletePoint(ByVal intX As Long)
        Dim intDelPoint As Long
        Dim intIndex As Long
        Dim pPoint As CIntPoint
        intDelPoint = -1
        If strPointType = "integer" Then
            For intIndex = 0 To arrPoints.Count - 1
                pPoint = arrPoints(intIndex)
                If intX = pPoint.intX Then
                    intDelPoint = intIndex
                    Exit For
                End If
            Next intIndex
            If intDelPoint >= 0 Then arrPoints.RemoveAt(intDelPoint)
        End If
    End Sub
End Class
