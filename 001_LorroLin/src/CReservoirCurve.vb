' Stores a reservoir table whose points hold stage, storage, outflow and storage plus or minus
' half a time step's outflow volume. AddUpdateRes builds the table in stage order.
' CalculateDeltaStorage then derives the plus/minus columns and the peak stage. Validate checks
' that storage and stage rise from point to point and reports into the inherited error list.
Option Explicit On
Public Class CReservoirCurve
    Inherits CCurve
    Public dblMaxStage As Double
    Public dblMinStorage As Double
    Public Sub New() 'Set default values
        strPointType = "double"
        strXParam = "STORAGE+"
        strYParam = "STAGE"
        strZParam = "OUTFLOW"
        strWParam = "STORAGE-"
        strVParam = "STORAGE"

    End Sub
    Public Sub CalculateDeltaStorage(ByVal intTimeInterval As Short)
        '    'Calculate max stage and 1/2delta storage
        '    'in feet and seconds
        Dim i As Long
        Dim pRP As CCurvePoint
        Dim dblCalc As Double
        For i = 0 To arrPoints.Count - 1
            pRP = arrPoints(i)
            If i = 0 Then
                dblMinStorage = pRP.dblV
            End If
            ' Half the outflow times the interval in seconds, divided by 43,560 square feet per
            ' acre, gives acre-feet. Outflow 100 over 15 minutes gives 50*60*15/43560 ≈ 1.033, so
            ' W = V - 1.033 and X = V + 1.033.
            dblCalc = (pRP.dblZ / 2) * 60 * intTimeInterval / 43560 ' convert to Ac-ft
            pRP.dblW = pRP.dblV - dblCalc
            pRP.dblX = pRP.dblV + dblCalc
            '    'Fix <0 flow
            If pRP.dblY < 0 Then
                pRP.dblY = 0
            End If
            ' dblMaxStage is never reset here, so repeated calls keep the highest stage seen in
            ' any of them.
            If pRP.dblY > dblMaxStage Then
                dblMaxStage = pRP.dblY
            End If
        Next

    End Sub
    Public Sub Validate()
        Dim i As Long
        Dim pRP1 As CCurvePoint
        Dim pRP2 As CCurvePoint
        pErrors.Clear()
        ' Pairs are checked from the end backwards, and only the first failing test in each pair
        ' is reported, storage before stage. The point number is the zero-based index of the later
        ' point.
        For i = arrPoints.Count - 2 To 0 Step -1
            pRP1 = arrPoints(i)
            pRP2 = arrPoints(i + 1)
            If pRP2.dblV = pRP1.dblV Then
                pErrors.AddError(CError.ERROR_TYPE.WARNING, 1212, "RESERVOIR CURVE", strName & "", "Reservoir storage volume contains a point that is has the same volume as the next point.  Unexpected results may occur.  Point Number: " & i + 1)
            ElseIf pRP2.dblV < pRP1.dblV Then
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 1210, "RESERVOIR CURVE", strName & "", "Reservoir storage volume contains a point that is out of order.  This point will need to be corrected. Point Number: " & i + 1)
            ElseIf pRP2.dblY = pRP1.dblY Then
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 1213, "RESERVOIR CURVE", strName & "", "Reservoir elevation contains a point that is at the same elevation as the next point.  Unexpected results may occur. Point Number: " & i + 1)
            ElseIf pRP2.dblY < pRP1.dblY Then
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 1211, "RESERVOIR CURVE", strName & "", "Reservoir elevation contains a point that is out of order.  This point will need to be corrected. Point Number: " & i + 1)
            End If
        Next

    End Sub
    Public Sub AddUpdateRes(dblY As Double, dblV As Double, dblZ As Double)
        'dblY ELEV
        'dblX STORAGE+
        'dblW STROAGE-
        'dblV STORAGE
        'dblZ SURFACE AREA
        Dim pP As CCurvePoint
        Dim pP2 As CCurvePoint
        Dim i As Long
        Dim blnInsert As Boolean
        'Find point
        For i = 0 To arrPoints.Count - 1
            pP = arrPoints(i)
            ' Points stay in ascending stage order. A stage goes before the first larger one. A
            ' stage equal to two decimals updates storage and outflow in place, and one above
            ' every point is appended. The less-than test runs first, so 11.996 is inserted before
            ' 12.00 rather than merged.
            If dblY < pP.dblY Then
                'Insert point
                pP2 = New CCurvePoint(0, dblY, dblZ, 0, dblV)
                arrPoints.Insert(i, pP2)
                blnInsert = True
                Exit For
            ElseIf Format(dblY, "0.00") = Format(pP.dblY, "0.00") Then
                'Update existing point
                pP.dblV = dblV
                pP.dblZ = dblZ
                blnInsert = True
                Exit For
            End If
        Next
        If blnInsert = False Then
            'Add to list
            pP2 = New CCurvePoint(0, dblY, dblZ, 0, dblV)
            arrPoints.Add(pP2)
        End If
    End Sub
    Public Function GetMaxStage() As Double
        Dim i As Integer
        Dim pRP As CCurvePoint
        ' The result starts at 0, so an empty table or one with only negative stages returns 0.
        For i = 0 To arrPoints.Count - 1
            pRP = arrPoints(i)
            If pRP.dblY > GetMaxStage Then
                GetMaxStage = pRP.dblY
            End If
        Next

    End Function

End Class
