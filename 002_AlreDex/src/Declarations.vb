''' <summary>
''' Data classes for a watershed model: a rain curve of time and rainfall arrays, and watersheds
''' that hold sub-areas, which in turn hold flow paths. The add and delete methods ignore the
''' instance they are called on and work on the shared Watersheds array by index. Each array keeps a
''' separate count (NumWatersheds, NumAreas, NumPaths), and the count, not the array length, marks
''' which slots are in use. SubArea also maps editor field labels onto its fields, screens
''' keystrokes for those fields, and fills in missing flow-path areas from percentages of its total
''' area.
''' </summary>
Friend Class RainCurve
    Public NumTimes As Integer
    Public Time() As Double
    Public Rain() As Double
End Class

Friend Class Watershed
    Public WatershedName As String
    Public NumAreas As Integer
    ''' <summary>
    ''' Only the first NumAreas entries are live; slots past the count may hold Nothing or stale
    ''' references.
    ''' </summary>
    Public Areas() As SubArea

    ''' <summary>
    ''' ReDim Preserve to upper bound NumSA+1 makes index NumSA available for the new sub-area. When
    ''' areas already exist, the new one copies the settings of the last one, but not its paths, so
    ''' each new sub-area starts from its neighbour's inputs.
    ''' </summary>
    Public Sub AddSubArea(ByVal ws As Long, ByVal SubAreaName As String)

        Dim NumSA As Long = Watersheds(ws).NumAreas

        ReDim Preserve Watersheds(ws).Areas(NumSA + 1)
        If Watersheds(ws).NumAreas > 0 Then
            Watersheds(ws).Areas(NumSA) = New SubArea(Watersheds(ws).Areas(NumSA - 1))
        Else
            Watersheds(ws).Areas(NumSA) = New SubArea()
        End If
        Watersheds(ws).Areas(NumSA).AreaName = SubAreaName
        Watersheds(ws).NumAreas += 1
    End Sub

    ''' <summary>
    ''' The later watersheds move down one slot, so the array stays dense and in tree order.
    ''' </summary>
    Public Sub DeleteWatershed(ByVal ws As Long)
        Dim isa As Long, ifp As Long, iws As Long

        ' Clears every path and sub-area reference of the removed watershed before the array is
        ' shifted down over it.
        For isa = 0 To Watersheds(ws).NumAreas - 1
            For ifp = 0 To Watersheds(ws).Areas(isa).NumPaths - 1
                Watersheds(ws).Areas(isa).Paths(ifp) = Nothing
            Next
            Watersheds(ws).Areas(isa) = Nothing
        Next

        For iws = ws To NumWatersheds - 2
            Watersheds(iws) = Watersheds(iws + 1)
        Next
        ' After the shift the old last slot would still point at the watershed now one slot lower,
        ' so it is cleared. Example: with three watersheds and ws = 0, slot 0 takes slot 1, slot 1
        ' takes slot 2, and slot 2 becomes Nothing, leaving a count of 2.
        Watersheds(NumWatersheds - 1) = Nothing
        NumWatersheds -= 1


    End Sub

End Class

Friend Class SubArea

    'the floodzone, rainfall zone, soil type, impervious, calcAll and devtype are variables used in the storm browser.
    'they are used to derive intensity which is important.  They do not necessarily
    'need to be saved in the skel.
    Public AreaName As String 
    Public FloodZone as Integer 
    Public RainfallZone as String 
    Public SoilType as Double 
    Public Intensity as Double 
    Public Ctot As Double
    Public Qtot As Double
    Public SumPercArea as Double
    Public Frequency As Integer 
    Public PercImp As Integer 
    Public CalcAllFrequency as Boolean
    Public DevType As String
    Public TotArea as Double
    ''' <summary>
    ''' Number of used slots in Paths, which can be longer than this count.
    ''' </summary>
    Public NumPaths as Integer
    Public SumQSegment As Double
    Public Paths() As FlowPath
    Public TimeOfConc As Double 
    Public SumTravelTime As Double 


    ''' <summary>
    ''' Defaults for a brand-new sub-area when there is no earlier one to copy.
    ''' </summary>
    Sub New()
       AreaName = "SubArea"
        FloodZone = 3
        RainfallZone = "K"
        SoilType = 4.6
        Frequency = 100
        CalcAllFrequency = False
        PercImp = 23
        DevType = "Undeveloped"
        TotArea = 24
        NumPaths = 0

    End Sub


    ''' <summary>
    ''' Copies only the user-entered settings. NumPaths is reset to 0 and Paths is left empty, and
    ''' the derived values (Intensity, Ctot, Qtot, sums, times) start at zero.
    ''' </summary>
    Public Sub New(ByRef SA As SubArea)
        AreaName = SA.AreaName
        FloodZone = SA.FloodZone
        RainfallZone = SA.RainfallZone
        SoilType = SA.SoilType
        Frequency = SA.Frequency
        CalcAllFrequency = SA.CalcAllFrequency
        PercImp = SA.PercImp
        DevType = SA.DevType
        TotArea = SA.TotArea
        NumPaths = 0
    End Sub

    ''' <summary>
    ''' Works on Watersheds(ws).Areas(sb) rather than on Me. The new FlowPath receives its own index
    ''' NumFP.
    ''' </summary>
    Public Sub AddFlowPath(ByVal ws As Long, ByVal sb As Long, ByVal fpName As String)

        'This new flow path will be at position NumPaths in the array
        Dim NumFP As Long = Watersheds(ws).Areas(sb).NumPaths

        'resize the array by one unit
        ReDim Preserve Watersheds(ws).Areas(sb).Paths(NumFP + 1)

        'assign a new flow path to the array at position NumPaths
        Watersheds(ws).Areas(sb).Paths(NumFP) = New FlowPath(NumFP)
        Watersheds(ws).Areas(sb).Paths(NumFP).PathName = fpName
        'increment the number of paths
        Watersheds(ws).Areas(sb).NumPaths += 1

    End Sub   

    ''' <summary>
    ''' The later sub-areas move down one slot, so the array stays dense and in tree order.
    ''' </summary>
    Public Sub DeleteSubArea(ByVal ws As Long, ByVal sb As Long)
        Dim ifp As Long, isa As Long

        ' Releases the removed sub-area's paths before later sub-areas are shifted down, just as
        ' DeleteWatershed does.
        For ifp = 0 To Watersheds(ws).Areas(sb).NumPaths - 1
            Watersheds(ws).Areas(sb).Paths(ifp) = Nothing
        Next

        For isa = sb To Watersheds(ws).NumAreas - 2
            Watersheds(ws).Areas(isa) = Watersheds(ws).Areas(isa + 1)
        Next
        ' Clears the duplicated final slot and then shrinks the count; the array length stays the
        ' same.
        Watersheds(ws).Areas(Watersheds(ws).NumAreas - 1) = Nothing
        Watersheds(ws).NumAreas -= 1

    End Sub

    ''' <summary>
    ''' strVar is a field label. Numeric fields are set only when IsNumeric passes; otherwise a
    ''' message is shown and the old value is kept. Labels not listed are ignored.
    ''' </summary>
    Public Sub SetVariable(ByVal strVar As String, ByVal strValue As String)


        Select Case strVar

            Case "Name"
                AreaName = strValue

            Case "Flood Zone"
                If IsNumeric(strValue) Then
                    FloodZone = strValue
                Else
                    MsgBox("'Flood Zone' value needs to be an integer.")
                End If

            Case "Rainfall Zone"
                RainfallZone = strValue

            Case "Soil Type"
                If IsNumeric(strValue) Then
                    SoilType = strValue
                Else
                    MsgBox("'Soil Type' should be of type Single.")
                End If


                ' 1.14.2004  allow Storm Frequency = All
            Case "Storm Frequency"
                ' "All" only sets the flag and keeps the previous Frequency. Any other text is
                ' converted straight to Integer with no IsNumeric check.
                If strValue = "All" Then
                    CalcAllFrequency = True
                Else
                    Frequency = strValue
                    CalcAllFrequency = False
                End If


            Case "% Impervious"
                If IsNumeric(strValue) Then
                    PercImp = strValue
                Else
                    MsgBox("'% Impervious' value needs to be an integer.")
                End If

            Case "Development Type"
                ' Re-selecting the same type exits early, so a hand-edited PercImp is not
                ' overwritten.
                If DevType = strValue Then Exit Sub
                '7-2002 (Tasks 77)
                DevType = strValue
                ' The type sets a preset imperviousness, for example "Commercial" gives 50. Any
                ' other type name leaves PercImp unchanged.
                Select Case DevType
                    Case "Undeveloped"
                        PercImp = 0
                    Case "Residential"
                        PercImp = 23   'DEC 2007 (change PercImp from 25 to 23)
                    Case "Commercial"
                        PercImp = 50
                    Case "Industrial"
                        PercImp = 70
                End Select  

            Case "Sub-area Area"
                If IsNumeric(strValue) Then
                    TotArea = strValue
                Else
                    MsgBox("'Sub-area Area' should be of type Single.")
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Returns True for a key that should be rejected for the given field, and False when the key
    ''' is acceptable. Unknown labels accept every key.
    ''' </summary>
    Public Function ValidateKeyPress(ByVal strVar As String, ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean

        ValidateKeyPress = False

        Select Case strVar

            Case "Name"
                If Char.IsPunctuation(e.KeyChar) Or _
                    Char.IsSymbol(e.KeyChar) Then
                    ValidateKeyPress = True
                End If

            Case "Flood Zone"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And _
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And _
                    e.KeyChar <> ChrW(Keys.Escape) Then
                    ValidateKeyPress = True
                End If

            Case "Rainfall Zone"
                If (e.KeyChar < "A" Or e.KeyChar > "Z") And _
                    (e.KeyChar < "a" Or e.KeyChar > "z") Then
                    ValidateKeyPress = True
                End If

            Case "Soil Type"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And _
                    e.KeyChar <> "." And _
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And _
                    e.KeyChar <> ChrW(Keys.Escape) Then
                    ValidateKeyPress = True
                End If

            Case "Storm Frequency"
                ' Every key is rejected, so this field cannot be typed into through this check.
                ValidateKeyPress = True

            Case "% Impervious"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And _
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And _
                    e.KeyChar <> ChrW(Keys.Escape) Then
                    ValidateKeyPress = True
                End If

            Case "Development Type"
                ' Blocks '!' through '@' (which includes the digits), '[' through '_', and '{'
                ' through '~'. Letters and spaces pass.
                If (e.KeyChar >= "!" And e.KeyChar <= "@") Or _
                   (e.KeyChar >= "[" And e.KeyChar <= "_") Or _
                   (e.KeyChar >= "{" And e.KeyChar <= "~") Then
                    ValidateKeyPress = True
                End If

            Case "Sub-area Area"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And _
                    e.KeyChar <> "." And _
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And _
                    e.KeyChar <> ChrW(Keys.Escape) Then
                    ValidateKeyPress = True
                End If

        End Select

    End Function

    ''' <summary>
    ''' Only paths whose dblArea is still 0 are filled in, so areas already set are kept. Example:
    ''' PercArea 25 and TotArea 24 give 6, which is formatted to "6.00" and stored as 6, rounded to
    ''' two decimals.
    ''' </summary>
    Public Sub CalculateFlowPathArea()
        Dim i As Integer
        Dim A As Double

        For i = 0 To NumPaths - 1
            If Paths(i).dblArea = 0 Then
                A = Paths(i).PercArea / 100 * TotArea
                Paths(i).dblArea = Format(A, "0.00")
            End If
        Next i 

    End Sub

End Class
