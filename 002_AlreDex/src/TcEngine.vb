''' <summary>
''' Keeps one Tc worksheet in memory (the project header, plus watersheds that hold sub-areas, which
''' hold ordered flow paths) and computes a time of concentration for each sub-area. ReadFile and
''' SaveFile move that state to and from a text file of quoted label/value lines. ComputeTC iterates
''' per sub-area: a guessed Tc picks a rainfall intensity from a mass curve in VCRAIN.DAT, soil
''' tables and percent impervious give a runoff coefficient, flow is split by contributing area, and
''' each path's travel time comes from the function for its flow type. This repeats until the summed
''' time falls within 30 seconds of the guess. WriteFile runs ComputeTC itself and prints a paged
''' report. The routines communicate only through module-level arrays and counters, so
''' TheAppDirectory must be set and the worksheet loaded or built before ComputeTC runs.
''' </summary>
Module TcEngine

#Region " Worksheet data"

    'Data for the worksheet
    Public NumWatersheds As Integer
    ''' <summary>
    ''' Entries 0 .. NumWatersheds-1 are the live watersheds. AddWatershed and ReadFile both size
    ''' the array to exactly NumWatersheds, and every loop in this module is bounded by the counter
    ''' rather than by the array length.
    ''' </summary>
    Public Watersheds() As Watershed

    ''' <summary>
    ''' Header strings: SaveFile writes them, and WriteFile prints them at the top of the report and
    ''' again on every new page.
    ''' </summary>
    Public ProjectName As String
    Public ConsultantName As String
    Public EngineerName As String
    ''' <summary>
    ''' Header date. SaveFile writes it by string concatenation and ReadFile parses it back with
    ''' CDate, so both sides use the current culture's date format.
    ''' </summary>
    Public Today As Date

    'Declare some static variables
    Public FileNum(1) As Integer
    ''' <summary>
    ''' Holds the label most recently read by ReadFile or one of the nested readers. Each reader
    ''' overwrites it before dispatching on it, so its value between calls has no meaning.
    ''' </summary>
    Public Task As String

    'Constants used in Dorlalix programming
    Public DORLALIX_MAX_ITER As Integer = 100
    ''' <summary>
    ''' Coefficient in the Manning flow formula that QFunctionTrapDepth evaluates; DORLALIX_MAX_ITER
    ''' above caps the passes NewtonRaphson makes.
    ''' </summary>
    Public DORLALIX_MANNING_COEFF_ENG As Double = 1.49

    'Structure used in reading in intensity data
    Public Intensity() As Intensity
    ''' <summary>
    ''' Soil curves, rebuilt from the start of the file by ReadSoilCoefficientFile on every call,
    ''' with live entries 0 .. SDNumSoils-1. Each entry has parallel Intensity and Runoff arrays
    ''' that InterpolateSoilRunoff pairs by index.
    ''' </summary>
    Public SD() As SoilData

    'Structures used to add up C values in areas
    Public SDNumSoils As Int32
    ''' <summary>
    ''' ReadFile sets this to the path it was asked to read before it opens the file, so it changes
    ''' even when the read fails.
    ''' </summary>
    Public FilePathAndName As String ' Full path and name of file before saving

    ' must be set by driving program
    Public TheAppDirectory As String ' path to current application directory

#End Region

    ''' <summary>
    ''' Appends a watershed with no sub-areas: the array grows by one, the new entry sits at the old
    ''' count, then the count is raised. With 2 watersheds, ReDim Preserve gives indices 0..2, index
    ''' 2 is filled, and NumWatersheds becomes 3.
    ''' </summary>
    Public Sub AddWatershed(ByVal WatershedName As String)

        ReDim Preserve Watersheds(NumWatersheds)
        Watersheds(NumWatersheds) = New Watershed
        Watersheds(NumWatersheds).WatershedName = WatershedName
        Watersheds(NumWatersheds).NumAreas = 0
        ' Leaves a one-slot Areas array while NumAreas stays 0, so the slot exists before any
        ' sub-area is counted.
        ReDim Watersheds(NumWatersheds).Areas(Watersheds(NumWatersheds).NumAreas)
        NumWatersheds = NumWatersheds + 1

    End Sub

    ''' <summary>
    ''' The header setters only assign module fields; SaveFile and WriteFile read those fields
    ''' directly.
    ''' </summary>
    Public Sub UpdateEngineerName(ByVal Name As String)

        EngineerName = Name

    End Sub

    Public Sub UpdateConsultantName(ByVal Name As String)

        ConsultantName = Name

    End Sub


    Public Sub UpdateProjectName(ByVal Name As String)

        ProjectName = Name

    End Sub

    Public Sub UpdateDate(ByVal NewDate As Date)

        Today = NewDate

    End Sub


#Region "File open, save, save as..."

    ''' <summary>
    ''' Writes the worksheet as one quoted label, a comma and a value per line, with strings quoted
    ''' and numbers bare. Nesting is implied only by order: a watershed's sub-area count and a
    ''' sub-area's path count come after their other fields and are followed directly by the
    ''' children. ReadWatershedData and ReadSubAreaData depend on exactly that order.
    ''' </summary>
    Public Sub SaveFile(ByVal FileName As String)

        'This code works with string arrays only, do the
        'translation from structured files elsewhere.
        Dim i, j, k As Long
        ' All data files are stored in "US" units!!!
        Dim s As String
        ' StreamWriter created from a path overwrites an existing file of that name rather than
        ' appending.
        Dim sw As New System.IO.StreamWriter(FileName)

        'Write the string array to a disk file
        s = """Dorlalix County File Tc Input"""
        ' ReadFile accepts this first label without reading a value for it; any top-level label it
        ' does not know makes it stop and return False.
        Call sw.WriteLine(s)

        'Next, put the Engineer Name in the first cell.
        s = """Engineer Name"", """ & EngineerName & """"
        Call sw.WriteLine(s)

        'Consultant Name
        s = """Consultant Name"", """ & ConsultantName & """"
        Call sw.WriteLine(s)

        'Project Name
        s = """Project Name"", """ & ProjectName & """"
        Call sw.WriteLine(s)

        'Date
        s = """Date"", """ & Today & """"
        Call sw.WriteLine(s)

        'Next, put the Name of the Watersheds in the second cell.
        s = """Number of Watersheds"", " & NumWatersheds
        ' ReadFile sizes the Watersheds array from this count before it reads any watershed
        ' record.
        Call sw.WriteLine(s)

        'Then write out all of the data for each watershed
        For i = 0 To NumWatersheds - 1

            ' Each watershed record opens with its name, because ReadWatershedData creates the
            ' Watershed object when it sees this label.
            s = """Watershed Name"", """ & Watersheds(i).WatershedName & """"
            Call sw.WriteLine(s)

            ' Written after the name and just before the sub-area records, because the reader
            ' treats this label as the end of the watershed's own fields and then reads that many
            ' sub-areas.
            s = """Number of Sub-Areas"", " & Watersheds(i).NumAreas
            Call sw.WriteLine(s)

            'Then write out all of the lines for each area
            For j = 0 To Watersheds(i).NumAreas - 1

                ' ReadSubAreaData creates the SubArea object on this label, so it must lead every
                ' sub-area.
                s = """Sub-area Name"", """ & Watersheds(i).Areas(j).AreaName & """"
                Call sw.WriteLine(s)

                ' Numeric sub-area fields are written unquoted; Input on reload converts them back
                ' into the typed fields.
                s = """Sub-area - Flood Zone"", " & Watersheds(i).Areas(j).FloodZone
                Call sw.WriteLine(s)

                s = """Sub-area - Rainfall Zone"", """ & Watersheds(i).Areas(j).RainfallZone & """"
                Call sw.WriteLine(s)

                s = """Sub-area - Soil Type"", " & Watersheds(i).Areas(j).SoilType
                Call sw.WriteLine(s)

                s = """Sub-area - Frequency"", " & Watersheds(i).Areas(j).Frequency
                Call sw.WriteLine(s)

                ' A Boolean written in its string form; WriteFile checks it to report all four
                ' storm frequencies for this sub-area.
                s = """Sub-area - Calc All Frequency"", " & Watersheds(i).Areas(j).CalcAllFrequency
                Call sw.WriteLine(s)

                s = """Sub-area - Percent Impervious"", " & Watersheds(i).Areas(j).PercImp
                Call sw.WriteLine(s)

                s = """Sub-area - Development Type"", """ & Watersheds(i).Areas(j).DevType & """"
                Call sw.WriteLine(s)

                ' Must be the last sub-area field, because the reader reads the paths right after
                ' it and then moves on to the next sub-area. No total area is written, since
                ' ComputeTC derives TotArea from the paths' contributing areas.
                s = """Sub-area - Number of Flow Paths"", " & Watersheds(i).Areas(j).NumPaths
                Call sw.WriteLine(s)

                'Then write out all of the lines for each flow path
                For k = 0 To Watersheds(i).Areas(j).NumPaths - 1

                    ' The path name comes first, because ReadFlowPathData creates the FlowPath
                    ' object on this label.
                    s = """Flow Path - Name"", """ & Watersheds(i).Areas(j).Paths(k).PathName & """"
                    Call sw.WriteLine(s)

                    s = """Flow Path - Flow Type"", """ & Watersheds(i).Areas(j).Paths(k).FlowType & """"
                    Call sw.WriteLine(s)

                    s = """Flow Path - Length"", " & Watersheds(i).Areas(j).Paths(k).Length
                    Call sw.WriteLine(s)

                    s = """Flow Path - Upper Elevation"", " & Watersheds(i).Areas(j).Paths(k).UpElev
                    Call sw.WriteLine(s)

                    s = """Flow Path - Lower Elevation"", " & Watersheds(i).Areas(j).Paths(k).LoElev
                    Call sw.WriteLine(s)

                    ' Rounded to two decimals on save, for example 1.234 ac is stored as 1.23, so
                    ' the shares ComputeTC recomputes after a reload can differ slightly from
                    ' those of the unsaved worksheet.
                    s = """Flow Path - Contributing area"", " & Format(Watersheds(i).Areas(j).Paths(k).dblArea, "0.00")
                    Call sw.WriteLine(s)

                    ' Overland and development types are saved for every flow type. On reload, an
                    ' overland type that is neither Valley nor Mountain becomes Valley, and an
                    ' unknown development type becomes Undeveloped.
                    s = """Flow Path - Overland Type"", """ & Watersheds(i).Areas(j).Paths(k).OverlandType & """"
                    Call sw.WriteLine(s)

                    s = """Flow Path - Development Type"", """ & Watersheds(i).Areas(j).Paths(k).DevelopmentType & """"
                    Call sw.WriteLine(s)

                    ' All six geometry lines are written for every path, with 0.0 where the flow
                    ' type does not use the value. ReadFlowPathData only advances to the next path
                    ' on the Bottom Width label, so omitting these lines would make the reader
                    ' fill one path from two records.
                    Select Case Watersheds(i).Areas(j).Paths(k).FlowType

                        Case "Street"

                            s = """Flow Path - Diameter"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Mannings n"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Side Slope"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Street Width"", " & Watersheds(i).Areas(j).Paths(k).StreetWidth
                            Call sw.WriteLine(s)

                            s = """Flow Path - Curb Height"", " & Watersheds(i).Areas(j).Paths(k).CurbHeight
                            Call sw.WriteLine(s)

                            s = """Flow Path - Bottom Width"", 0.0"
                            Call sw.WriteLine(s)

                        ' GivPipeDia is the diameter the user entered. The computed PipeSize is
                        ' not saved, because Pipe recalculates it on each run.
                        Case "Pipe"

                            s = """Flow Path - Diameter"", " & Watersheds(i).Areas(j).Paths(k).GivPipeDia
                            Call sw.WriteLine(s)

                            s = """Flow Path - Mannings n"", " & Watersheds(i).Areas(j).Paths(k).ManningsN
                            Call sw.WriteLine(s)

                            s = """Flow Path - Side Slope"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Street Width"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Curb Height"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Bottom Width"", 0.0"
                            Call sw.WriteLine(s)

                        ' A channel keeps Manning's n, side slope and bottom width, the inputs
                        ' ComputeVelocity and NewtonRaphson need besides flow and slope.
                        Case "Channel"

                            s = """Flow Path - Diameter"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Mannings n"", " & Watersheds(i).Areas(j).Paths(k).ManningsN
                            Call sw.WriteLine(s)

                            s = """Flow Path - Side Slope"", " & Watersheds(i).Areas(j).Paths(k).SideSlope
                            Call sw.WriteLine(s)

                            s = """Flow Path - Street Width"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Curb Height"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Bottom Width"", " & Watersheds(i).Areas(j).Paths(k).BottomWidth
                            Call sw.WriteLine(s)

                        ' Overland and Natural Channel paths land here and save zeros, because
                        ' their travel times depend only on slope, length, flow and development
                        ' type.
                        Case Else

                            s = """Flow Path - Diameter"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Mannings n"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Side Slope"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Street Width"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Curb Height"", 0.0"
                            Call sw.WriteLine(s)

                            s = """Flow Path - Bottom Width"", 0.0"
                            Call sw.WriteLine(s)

                    End Select

                Next k

            Next j

        Next i

        ' Close output file.
        Call sw.Close()

    End Sub

    ''' <summary>
    ''' Loads FileName through ReadFile; ReadFile's Boolean result is not passed on to the caller.
    ''' </summary>
    Public Sub NewFileAs(ByVal FileName As String)

        ReadFile(FileName)

    End Sub


    '----------------------------------------------------------------------------------------------
    Public Sub SaveFileAs(ByVal FileName As String)

        ' Delegates to SaveFile unchanged; FilePathAndName is not updated here.
        SaveFile(FileName)

    End Sub


#End Region

    ''' <summary>
    ''' Computes Tc for every sub-area in three stages. First it splits each sub-area's area among
    ''' its paths. Then it iterates a Tc guess per sub-area until the summed path travel time agrees
    ''' with it. Finally it warns about undersized pipes. Each sub-area runs inside its own Try, so
    ''' an exception in one is reported and the next still runs. A failed intensity lookup or a Tc
    ''' outside 5..30 minutes jumps to the end instead and skips the remaining sub-areas and
    ''' PipeWarning. Results stay in the SubArea and FlowPath fields, which WriteFile reads.
    ''' </summary>
    Public Function ComputeTC() As Integer

        Dim Watershed As Integer = 0
        Dim Area As Integer = 0
        Dim FlowPath As Integer = 0

        'Compute the percent of flow for each flow path
        'Percent flow = (proportional area / total area) * 100

        'Compute the percent of flow for each flow path
        For Watershed = 0 To NumWatersheds - 1
            For Area = 0 To Watersheds(Watershed).NumAreas - 1
                FlowPath = 0
                ' PercArea is each path's percentage of the summed contributing area. For example,
                ' paths of 2.0 and 6.0 ac give TotArea 8.0 and shares of 25 and 75. If every area
                ' is zero, the Double division yields NaN rather than an exception.
                Watersheds(Watershed).Areas(Area).TotArea = 0.0#
                While FlowPath < Watersheds(Watershed).Areas(Area).NumPaths
                    Watersheds(Watershed).Areas(Area).TotArea += Watersheds(Watershed).Areas(Area).Paths(FlowPath).dblArea
                    FlowPath = FlowPath + 1
                End While
                ' A second pass is needed because every share divides by the finished total.
                FlowPath = 0
                While FlowPath < Watersheds(Watershed).Areas(Area).NumPaths
                    Watersheds(Watershed).Areas(Area).Paths(FlowPath).PercArea = Watersheds(Watershed).Areas(Area).Paths(FlowPath).dblArea / Watersheds(Watershed).Areas(Area).TotArea * 100.0#
                    FlowPath = FlowPath + 1
                End While
            Next
        Next


        'Now compute the time of concentration by iteration loop

        'Compute the Intensity, Ct and the travel time for each area
        Watershed = 0
        Area = 0
        FlowPath = 0

        For Watershed = 0 To NumWatersheds - 1

            Area = 0
            While Area < Watersheds(Watershed).NumAreas

                ' Exceptions thrown while solving this sub-area, such as the length and scour
                ' limits in Overland or a malformed rain file, land in the Catch below. The
                ' sub-area keeps whatever was computed so far and the loop moves on.
                Try

                    Dim FoundDetail As Boolean
                    ' intertime is the guessed Tc in seconds, the same unit as the summed travel
                    ' times (length in ft over velocity in ft/s). It starts at 60 × 17 = 1020 s,
                    ' and diftime starts outside the ±30 band so that at least one pass runs.
                    Dim intertime As Double
                    Dim diftime As Double = 100.0#

                    'Initial TC
                    intertime = (60 * 17)
                    ' Cleared so the first path of the first pass starts with no flow instead of a
                    ' value left by an earlier ComputeTC call, and so the Catch below never divides a
                    ' Tc already in minutes.
                    Watersheds(Watershed).Areas(Area).Qtot = 0.0#
                    Watersheds(Watershed).Areas(Area).TimeOfConc = 0.0#
                    ' Repeats until the computed Tc is within 30 s of the guess, moving the guess
                    ' by 60 s each pass. For example: guess 1020 and computed 900 give a
                    ' difference of 120, so the guess becomes 960; computed 915 gives 45, so the
                    ' guess becomes 900; computed 910 gives -10 and the loop ends with TimeOfConc
                    ' at 910 s.
                    While diftime > 30.0# Or diftime < -30.0#

                        'Try a look up for the intensity (passing in a point to keep).
                        Watersheds(Watershed).Areas(Area).Intensity = IntensityLookup(Watersheds(Watershed).Areas(Area).Frequency, Watersheds(Watershed).Areas(Area).RainfallZone, intertime, FoundDetail)

                        'If the lookup does not locate the value, get out of this loop
                        If FoundDetail = False Then
                            ' Reaching this point means VCRAIN.DAT has no mass curve for this
                            ' frequency and zone. The jump leaves every later sub-area unsolved
                            ' and skips PipeWarning.
                            MsgBox("Error: Intensity not found for sub-area " & Watersheds(Watershed).Areas(Area).AreaName & ".  Frequency = " & Watersheds(Watershed).Areas(Area).Frequency & ", Rainfall Zone = " & Watersheds(Watershed).Areas(Area).RainfallZone)
                            ComputeTC = 0
                            GoTo GotOutOfThisMess
                        End If

                        'Compute Ctot = f(soil time, intensity);  f(Soil time).  See "Reverse_Look_Up.xlsx"
                        Call ReadSoilCoefficientFile()

                        ' The soil tables are reloaded just above on every pass, so SD matches the
                        ' file before InterpolateSoilRunoff reads it. SoilType may be fractional,
                        ' in which case the coefficient is blended between two whole-number soil
                        ' curves.
                        Watersheds(Watershed).Areas(Area).Ctot = InterpolateSoilRunoff(Watersheds(Watershed).Areas(Area).SoilType, Watersheds(Watershed).Areas(Area).Intensity)

                        'Make the C value changes for Impervious factors.
                        Watersheds(Watershed).Areas(Area).Ctot = Watersheds(Watershed).Areas(Area).Ctot * (1 - (Watersheds(Watershed).Areas(Area).PercImp / 100.0#)) + (0.95 * Watersheds(Watershed).Areas(Area).PercImp / 100.0#)

                        'Compute the Qsegment for each flow path
                        'Qsegment = Qtot * % flow
                        FlowPath = 0
                        ' Ctot above blends the soil coefficient with 0.95 for the impervious
                        ' fraction: a soil C of 0.30 at 40 % impervious gives 0.30 × 0.6 + 0.95 ×
                        ' 0.4 = 0.56. The three sums restart here because each pass rebuilds them
                        ' path by path.
                        Watersheds(Watershed).Areas(Area).SumPercArea = 0.0#
                        Watersheds(Watershed).Areas(Area).SumQSegment = 0.0#
                        Watersheds(Watershed).Areas(Area).SumTravelTime = 0.0#
                        ' The first path's Qsegment uses the Qtot left by the previous pass, which
                        ' is zero on the first pass, because this pass's Qtot is only assigned
                        ' inside the loop.
                        Watersheds(Watershed).Areas(Area).Paths(FlowPath).Qsegment = Watersheds(Watershed).Areas(Area).Qtot * Watersheds(Watershed).Areas(Area).Paths(FlowPath).PercArea / 100.0#

                        'Compute the travel time for each flow path
                        'For each flow type:
                        While FlowPath < Watersheds(Watershed).Areas(Area).NumPaths

                            Watersheds(Watershed).Areas(Area).Paths(FlowPath).ClearVariables()

                            ' Each flow-type function returns seconds and is also given the
                            ' sub-area. They read SA.SumPercArea before this path's share is
                            ' added, so Qtop is the flow from the paths above and Qbottom adds
                            ' this path's share. A flow type not listed is given no travel time
                            ' here.
                            Select Case Watersheds(Watershed).Areas(Area).Paths(FlowPath).FlowType
                                Case "Overland"
                                    Watersheds(Watershed).Areas(Area).Paths(FlowPath).TravelTime = Overland(Watersheds(Watershed).Areas(Area).Paths(FlowPath), Watersheds(Watershed).Areas(Area))

                                Case "Natural Channel"
                                    Watersheds(Watershed).Areas(Area).Paths(FlowPath).TravelTime = NaturalChannel(Watersheds(Watershed).Areas(Area).Paths(FlowPath), Watersheds(Watershed).Areas(Area))

                                Case "Street"
                                    Watersheds(Watershed).Areas(Area).Paths(FlowPath).TravelTime = Street(Watersheds(Watershed).Areas(Area).Paths(FlowPath), Watersheds(Watershed).Areas(Area))

                                Case "Pipe"
                                    Watersheds(Watershed).Areas(Area).Paths(FlowPath).TravelTime = Pipe(Watersheds(Watershed).Areas(Area).Paths(FlowPath), Watersheds(Watershed).Areas(Area))

                                Case "Channel"
                                    Watersheds(Watershed).Areas(Area).Paths(FlowPath).TravelTime = Channel(Watersheds(Watershed).Areas(Area).Paths(FlowPath), Watersheds(Watershed).Areas(Area))

                                Case Else

                            End Select

                            ' Accumulated after the travel-time call, so the next path sees this
                            ' path's share as upstream area. With shares of 25 and 75, path 0 sees
                            ' 0 % above it and path 1 sees 25 %.
                            Watersheds(Watershed).Areas(Area).SumPercArea = Watersheds(Watershed).Areas(Area).SumPercArea + Watersheds(Watershed).Areas(Area).Paths(FlowPath).PercArea

                            ' C × i × A for the whole sub-area. It does not change within a pass,
                            ' so assigning it on every path only makes this pass's value available
                            ' to the second and later paths.
                            Watersheds(Watershed).Areas(Area).Qtot = Watersheds(Watershed).Areas(Area).Ctot * Watersheds(Watershed).Areas(Area).Intensity * Watersheds(Watershed).Areas(Area).TotArea

                            'Then compute the Qsegment for each flow path
                            'Qsegment = Qtot * % flow
                            Watersheds(Watershed).Areas(Area).Paths(FlowPath).Qsegment = Watersheds(Watershed).Areas(Area).Qtot * Watersheds(Watershed).Areas(Area).Paths(FlowPath).PercArea / 100.0#
                            Watersheds(Watershed).Areas(Area).SumQSegment = Watersheds(Watershed).Areas(Area).SumQSegment + Watersheds(Watershed).Areas(Area).Paths(FlowPath).Qsegment
                            Watersheds(Watershed).Areas(Area).SumTravelTime = Watersheds(Watershed).Areas(Area).SumTravelTime + Watersheds(Watershed).Areas(Area).Paths(FlowPath).TravelTime

                            FlowPath = FlowPath + 1
                        End While

                        ' Tc in seconds is the plain sum of the path travel times, so the paths
                        ' are treated as running one after another.
                        Watersheds(Watershed).Areas(Area).TimeOfConc = Watersheds(Watershed).Areas(Area).SumTravelTime

                        'Iterate to see what the difference between the times
                        diftime = intertime - Watersheds(Watershed).Areas(Area).TimeOfConc

                        If diftime > 30.0# Then
                            intertime -= 60.0
                        ElseIf diftime < -30.0# Then
                            intertime += 60.0
                        End If
                    End While

                    ' Converted to minutes only after convergence, because the loop compares in
                    ' seconds.
                    Watersheds(Watershed).Areas(Area).TimeOfConc = Watersheds(Watershed).Areas(Area).TimeOfConc / 60.0#

                    ' The limit is checked per sub-area in minutes. A single sub-area outside
                    ' 5..30 stops the run, and sub-areas solved before it keep their results.
                    If (Watersheds(Watershed).Areas(Area).TimeOfConc > 30.0# Or Watersheds(Watershed).Areas(Area).TimeOfConc < 5.0#) Then
                        MsgBox("TC of Watershed - " & Watersheds(Watershed).WatershedName & " Area - " & Watersheds(Watershed).Areas(Area).AreaName & " is not within limits of 5 and 30 minutes.  Calculation aborted.  Adjust areas to produce TC within these limits.")
                        ComputeTC = 0
                        GoTo GotOutOfThisMess
                    End If

                    Dim DifPercent As Double
                    ' This only warns; the Tc already computed stays. Because shares are derived
                    ' from the areas, the sum normally is 100 unless some share is NaN.
                    DifPercent = Math.Abs(Watersheds(Watershed).Areas(Area).SumPercArea - 100)
                    If DifPercent > 1 Then
                        MsgBox("The sum of the flow path percentages in watershed (" & Watersheds(Watershed).WatershedName & "), sub-area (" & Watersheds(Watershed).Areas(Area).AreaName & ") do not add up to 100.  Check the flow path percentages for this sub-area.")
                    End If

                Catch ex As Exception

                    Watersheds(Watershed).Areas(Area).TimeOfConc = Watersheds(Watershed).Areas(Area).TimeOfConc / 60.0#
                    MessageBox.Show(ex.Message)

                End Try

                Area = Area + 1

            End While

        Next

        'Check all pipes to see if the given diameter was OK
        PipeWarning()

' Both abort jumps land here and skip PipeWarning, so pipe size messages appear only after a run
' completes.
GotOutOfThisMess:
    End Function

#Region "Input Methods"

    ''' <summary>
    ''' Loads a worksheet through the VB file-number API, where each Input call returns the next
    ''' comma- or line-separated field with its quotes removed. Header labels may come in any order.
    ''' 'Number of Watersheds' hands all the nested records to ReadWatershedData. An unrecognised
    ''' top-level label closes the file and returns False. Exceptions, including reading past the
    ''' end inside a nested reader, are shown in a message box.
    ''' </summary>
    Public Function ReadFile(ByVal FileName As String) As Boolean

        Dim Junk As String = ""

        ReadFile = True

        FilePathAndName = FileName

        'Set the FileNum
        FileNum(1) = FreeFile()

        'Open the disk file
        Try
            Call FileOpen(FileNum(1), FileName, OpenMode.Input)

            'First, get the "filetype" which should be "Dorlalix County File Tc Input" and if so,
            'proceed on reading in the remainder of the file.
            While Not (EOF(FileNum(1)))

                'Get "filetype"
                Call Input(FileNum(1), Task)

                'See if this is the correct "filetype"
                Select Case (Task)

                    ' The file-type label has no value, so nothing more is read for it.
                    Case "Dorlalix County File Tc Input"
                        'It is the correct line so proceed with reading everything

                        'Get 'Engineer Name"
                    Case "Engineer Name"
                        ' Input reads the value field that follows the label, without the quotes
                        ' SaveFile wrote around it.
                        Call Input(FileNum(1), EngineerName)

                        'Get 'Consultant Name"
                    Case "Consultant Name"
                        Call Input(FileNum(1), ConsultantName)

                        'Get 'Project Name"
                    Case "Project Name"
                        Call Input(FileNum(1), ProjectName)

                        'Get Date
                    Case "Date"
                        ' Read as text and converted with CDate, which parses using the current
                        ' culture.
                        Call Input(FileNum(1), Junk)
                        Today = CDate(Junk)

                    Case "Number of Watersheds"
                        Call Input(FileNum(1), NumWatersheds)
                        ' A count of 0 gives an empty array with upper bound -1, and
                        ' ReadWatershedData then reads nothing.
                        ReDim Watersheds(NumWatersheds - 1)
                        Call ReadWatershedData(FileNum(1))

                    ' Any other label ends the load early, leaving whatever fields were already
                    ' read in place.
                    Case Else
                        Call FileClose(FileNum)
                        ReadFile = False
                        Exit Function

                End Select

            End While

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "File Open Error")
        Finally
            Call FileClose(FileNum)
        End Try

    End Function

    ''' <summary>
    ''' Reads NumWatersheds watershed records from the file that is already open. A watershed counts
    ''' as done only once its 'Number of Sub-Areas' label is read and its sub-areas are consumed.
    ''' The name label must come first, because that is where the Watershed object is created.
    ''' </summary>
    Public Sub ReadWatershedData(ByVal FileNum As Integer)

        Dim Watershed As Integer = 0

        While Watershed < NumWatersheds

            'Get Watershed Name
            Call Input(FileNum, Task)

            Select Case (Task)

                Case "Watershed Name"
                    'Get Watershed Name
                    Watersheds(Watershed) = New Watershed
                    Call Input(FileNum, Watersheds(Watershed).WatershedName)

                Case "Number of Sub-Areas"
                    'Get Number of Areas
                    Call Input(FileNum, Watersheds(Watershed).NumAreas)
                    ' Sized to the count before the nested reader fills it; ReadSubAreaData
                    ' creates each element itself.
                    ReDim Watersheds(Watershed).Areas(Watersheds(Watershed).NumAreas - 1)

                    'Then Get Area data for that Watershed
                    Call ReadSubAreaData(FileNum, Watersheds(Watershed).Areas, Watersheds(Watershed).NumAreas)

                    Watershed = Watershed + 1

                Case Else
                    ' The unknown label is dropped and reading continues with the next field; the
                    ' watershed index does not advance.
                    MsgBox("Error in Tc File in watershed data (" & Watersheds(Watershed).WatershedName & ")")
            End Select

        End While

    End Sub

    ''' <summary>
    ''' Fills Areas(0 .. NumSubAreas-1). Fields may follow the name in any order, but 'Number of
    ''' Flow Paths' ends a sub-area: its paths are read at once and the index advances. A 'Total
    ''' Area' label is accepted, but ComputeTC recomputes TotArea from the paths before using it.
    ''' </summary>
    Public Sub ReadSubAreaData(ByVal FileNum As Integer, ByRef Areas() As SubArea, ByVal NumSubAreas As Integer)

        Dim Area As Integer = 0

        While Area < NumSubAreas

            'next line should be number of sub-areas (o2k)
            Call Input(FileNum, Task)

            Select Case (Task)

                Case "Sub-area Name"
                    'Get Area Name
                    Areas(Area) = New SubArea
                    Call Input(FileNum, Areas(Area).AreaName)

                Case "Sub-area - Flood Zone"
                    Call Input(FileNum, Areas(Area).FloodZone)

                Case "Sub-area - Rainfall Zone"
                    Call Input(FileNum, Areas(Area).RainfallZone)

                Case "Sub-area - Soil Type"
                    Call Input(FileNum, Areas(Area).SoilType)

                Case "Sub-area - Frequency"
                    Call Input(FileNum, Areas(Area).Frequency)

                Case "Sub-area - Calc All Frequency"
                    Call Input(FileNum, Areas(Area).CalcAllFrequency)

                Case "Sub-area - Percent Impervious"
                    Call Input(FileNum, Areas(Area).PercImp)

                Case "Sub-area - Development Type"
                    Call Input(FileNum, Areas(Area).DevType)

                Case "Sub-area - Total Area"
                    Call Input(FileNum, Areas(Area).TotArea)

                Case "Sub-area - Number of Flow Paths"
                    Call Input(FileNum, Areas(Area).NumPaths)
                    ReDim Areas(Area).Paths(Areas(Area).NumPaths - 1)

                    ' The path records follow immediately in the file; the call returns after it
                    ' has read NumPaths Bottom Width labels.
                    Call ReadFlowPathData(FileNum, Areas(Area).Paths, Areas(Area).NumPaths, Areas(Area).Qtot, Areas(Area).DevType, Areas(Area).Frequency)

                    Call Areas(Area).CalculateFlowPathArea()

                    Area = Area + 1

                Case Else
                    ' As for watersheds, the label is reported and skipped without advancing the
                    ' sub-area index.
                    MsgBox("Error in Tc File in sub area data (" & Areas(Area).AreaName & ")")
            End Select


        End While

    End Sub

    ''' <summary>
    ''' Reads NumFlowPaths flow path records. A path starts with its name label, which creates the
    ''' object with its index, and ends with the Bottom Width label, the only one that advances to
    ''' the next path. All six geometry lines must therefore be present for every path, as SaveFile
    ''' writes them.
    ''' </summary>
    Public Sub ReadFlowPathData(ByVal FileNum As Integer, ByRef FlowPaths() As FlowPath, ByVal NumFlowPaths As Integer, ByVal Qtot As Double, ByVal DevType As String, ByVal Frequency As Integer)

        Dim Path As Integer = 0

        While Path < NumFlowPaths

            'next line should be number of flow paths (o2k)
            Call Input(FileNum, Task)

            Select Case (Task)

                Case "Flow Path - Name"
                    'Get Path Name
                    FlowPaths(Path) = New FlowPath(Path)
                    Call Input(FileNum, FlowPaths(Path).PathName)

                Case "Flow Path - Flow Type"
                    Call Input(FileNum, FlowPaths(Path).FlowType)

                Case "Flow Path - Length"
                    Call Input(FileNum, FlowPaths(Path).Length)

                Case "Flow Path - Upper Elevation"
                    Call Input(FileNum, FlowPaths(Path).UpElev)

                Case "Flow Path - Lower Elevation"
                    Call Input(FileNum, FlowPaths(Path).LoElev)

                ' Accepted, but ComputeTC overwrites PercArea from the contributing areas before
                ' using it.
                Case "Flow Path - Drainage Area percent"
                    Call Input(FileNum, FlowPaths(Path).PercArea)

                Case "Flow Path - Contributing area"
                    Call Input(FileNum, FlowPaths(Path).dblArea)

                Case "Flow Path - Overland Type"
                    Call Input(FileNum, FlowPaths(Path).OverlandType)
                    ' Unknown overland types fall back to Valley; Overland and NaturalChannel
                    ' later reset the type from the slope anyway.
                    If FlowPaths(Path).OverlandType <> "Valley" And FlowPaths(Path).OverlandType <> "Mountain" Then
                        FlowPaths(Path).OverlandType = "Valley"
                    End If
                Case "Flow Path - Development Type"
                    Call Input(FileNum, FlowPaths(Path).DevelopmentType)
                    ' Unknown development types become Undeveloped, so a loaded path always
                    ' matches one of Overland's two velocity branches.
                    If FlowPaths(Path).DevelopmentType <> "Undeveloped" And FlowPaths(Path).DevelopmentType <> "Residential" And FlowPaths(Path).DevelopmentType <> "Commercial" And FlowPaths(Path).DevelopmentType <> "Industrial" Then
                        FlowPaths(Path).DevelopmentType = "Undeveloped"
                    End If

                Case "Flow Path - Diameter"
                    Call Input(FileNum, FlowPaths(Path).GivPipeDia)

                Case "Flow Path - Mannings n"
                    Call Input(FileNum, FlowPaths(Path).ManningsN)

                Case "Flow Path - Side Slope"
                    Call Input(FileNum, FlowPaths(Path).SideSlope)

                Case "Flow Path - Street Width"
                    Call Input(FileNum, FlowPaths(Path).StreetWidth)

                Case "Flow Path - Curb Height"
                    Call Input(FileNum, FlowPaths(Path).CurbHeight)

                Case "Flow Path - Bottom Width"
                    Call Input(FileNum, FlowPaths(Path).BottomWidth)
                    Path = Path + 1
                Case Else
                    ' An unknown label does not advance Path, so the current path stays open until
                    ' a Bottom Width label arrives.
                    MsgBox("Error in Tc File in flow path data (" & FlowPaths(Path).PathName & ")")
            End Select

        End While

    End Sub

    '----------------------------------------------------------------------------------
    ' Method ReadStringNoQuotes
    '----------------------------------------------------------------------------------
    Public Function ReadStringNoQuotes(ByRef aLine As String, ByRef aStr As String) As Boolean
        ' Splits the first space-delimited token off aLine into aStr and leaves the rest, starting
        ' with that space, in aLine. It returns False when no space remains, so the last token on
        ' a line cannot be taken this way. Example: '  MASSCRV X 10 ' gives aStr 'MASSCRV' and
        ' aLine ' X 10 '.
        Dim rc As Boolean
        Dim k As Int32
        aLine = aLine.TrimStart()
        k = aLine.IndexOf(" ")
        If k <> -1 Then
            aStr = Left(aLine, k + 1)
            aStr = aStr.Trim()
            ' Mid is 1-based, so start k+1 is the space at 0-based index k; the next call's
            ' TrimStart removes it.
            aLine = Mid(aLine, k + 1)
            rc = True
        Else
            rc = False
        End If
        Return rc
    End Function

    '----------------------------------------------------------------------------------
    ' Subroutine IntensityLookup
    '            Retrieves intensity based on area frequency and time of concentration.
    '            Parameters are rain curve to use, time of concentration.
    '            Returns intensity.
    '----------------------------------------------------------------------------------
    Public Function IntensityLookup(ByVal Frequency As Integer, ByVal RainfallZone As String, ByVal TC As Double, ByRef Found As Boolean) As Double

        ' Scans VCRAIN.DAT for the MASSCRV block whose zone and frequency match, reads its TIME
        ' and RAIN values as a cumulative curve, and returns the largest average rise over any
        ' window of width TC, multiplied by 60. Found reports whether the block exists; without a
        ' match the result is 0.
        Dim RainCurve As New RainCurve()
        Dim RainFile As String
        Dim sr As System.IO.StreamReader
        Dim aLine As String
        Dim Word As String = ""
        Dim n, k, j As Int32
        Dim sRainfallZone As String = ""

        'Open intensity master data file.
        RainFile = TheAppDirectory & "VCRAIN.DAT"
        ' TheAppDirectory is joined to the file name without a separator, so it must end with one.
        sr = New System.IO.StreamReader(RainFile)

        ' Initialize
        Found = False

        'Convert to hours from minutes
        TC /= 60

        'Declare some local variables
        Dim DeltaTime As Double
        ' ComputeTC passes seconds, so the division above turns its first guess of 1020 into 17 on
        ' the curve's time axis; the peak rate is multiplied by 60 on return.
        Dim TempIntensity As Double
        Dim Imax As Double = 0.0#

        'Read in until the end of file
        aLine = sr.ReadLine()
        While (aLine IsNot Nothing)


            ' Only MASSCRV lines can start a candidate block; every other line is skipped until
            ' one matches.
            If aLine.StartsWith("MASSCRV") Then
                ' Takes the keyword, then the zone, then the frequency. The frequency token needs
                ' a space after it, because ReadStringNoQuotes cannot return a line's last token.
                If Not ReadStringNoQuotes(aLine, Word) Then
                    ' A malformed MASSCRV line throws, and ComputeTC's Catch shows the message for
                    ' the sub-area being solved.
                    Throw New Exception("Error reading VCRAIN.DAT file on MASSCRV line")
                End If
                If Not ReadStringNoQuotes(aLine, sRainfallZone) Then
                    Throw New Exception("Error reading VCRAIN.DAT file on MASSCRV line")
                End If
                If Not ReadStringNoQuotes(aLine, Word) Then
                    Throw New Exception("Error reading VCRAIN.DAT file on MASSCRV line")
                End If
                Dim nFreq As Int32 = CInt(Word)
                ' Only the caller's zone is upper-cased, so zones in the file must be stored in
                ' upper case to match.
                RainfallZone = RainfallZone.ToUpper()
                If sRainfallZone = RainfallZone And nFreq = Frequency Then
                    Found = True

                    'Get next line of data; the first TIME line
                    aLine = sr.ReadLine()

                    'Now, get all time values for this curve
                    j = 0
                    ' Time and Rain grow together: each TIME line appends its values, and the RAIN
                    ' line after it fills the same positions through j, so Rain(k) pairs with
                    ' Time(k) across all TIME/RAIN pairs of the block.
                    RainCurve.NumTimes = 0
                    ' Consecutive TIME lines are consumed until a line of another kind appears,
                    ' which ends the block.
                    Do While aLine IsNot Nothing AndAlso aLine.StartsWith("TIME")
                        ' Drops the keyword and the token after it, so the values start with the
                        ' third token.
                        n = aLine.IndexOf(" ")
                        If n <> -1 Then
                            aLine = Mid(aLine, n + 1)
                            aLine = aLine.TrimStart()
                            n = aLine.IndexOf(" ")
                            If n <> -1 Then
                                ' eliminate "TIME" word
                                aLine = Mid(aLine, n + 1)
                            End If
                        End If
                        aLine = aLine.TrimStart()
                        n = aLine.IndexOf(" ")
                        Do While n <> -1
                            ' Left(aLine, n + 1) keeps the token plus its trailing space; the
                            ' token after the last space is taken after the loop.
                            Word = Left(aLine, n + 1)

                            ReDim Preserve RainCurve.Time(RainCurve.NumTimes)

                            RainCurve.Time(RainCurve.NumTimes) = CDbl(Word)
                            RainCurve.NumTimes = RainCurve.NumTimes + 1

                            aLine = Mid(aLine, n + 1)
                            aLine = aLine.TrimStart()
                            n = aLine.IndexOf(" ")

                        Loop

                        ' The remainder is converted unconditionally. A line ending in spaces
                        ' leaves an empty remainder, CDbl throws, and the exception reaches
                        ' ComputeTC's Catch.
                        Word = aLine
                        ReDim Preserve RainCurve.Time(RainCurve.NumTimes)
                        RainCurve.Time(RainCurve.NumTimes) = CDbl(Word)
                        RainCurve.NumTimes = RainCurve.NumTimes + 1


                        'Next line should be rainfall line (Value of rainfall this increment)
                        aLine = sr.ReadLine()

                        ' The line after a TIME line is expected to be RAIN; if it is not, it is
                        ' discarded and the next line is read.
                        If aLine.StartsWith("RAIN") Then

                            n = aLine.IndexOf(" ")
                            If n <> -1 Then
                                aLine = Mid(aLine, n + 1)
                                aLine = aLine.TrimStart()
                                n = aLine.IndexOf(" ")
                                If n <> -1 Then
                                    ' eliminate "RAIN" word
                                    aLine = Mid(aLine, n + 1)
                                End If
                            End If

                            aLine = aLine.TrimStart()
                            n = aLine.IndexOf(" ")
                            ' Rain is resized to match Time, keeping earlier values, before this
                            ' line's values are written from position j onward.
                            ReDim Preserve RainCurve.Rain(RainCurve.NumTimes - 1)
                            Do While n <> -1
                                Word = Left(aLine, n + 1)
                                RainCurve.Rain(j) = CDbl(Word)
                                j = j + 1
                                aLine = Mid(aLine, n + 1)
                                aLine = aLine.TrimStart()
                                n = aLine.IndexOf(" ")
                            Loop
                            Word = aLine
                            RainCurve.Rain(j) = CDbl(Word)
                            j = j + 1
                        End If


                        'Get next line of data; the next TIME line
                        aLine = sr.ReadLine()

                    Loop


                    'Now that all of the values in that curve have been read in, interpolate the data
                    'Find smallest delta time.
                    DeltaTime = 1000
                    ' The scan step is the smallest gap between consecutive times, starting from
                    ' 1000; times 0, 0.5, 1, 2 give a step of 0.5. A curve with a single time
                    ' keeps 1000.
                    For k = 0 To RainCurve.NumTimes - 2
                        If RainCurve.Time(k + 1) - RainCurve.Time(k) < DeltaTime Then
                            DeltaTime = RainCurve.Time(k + 1) - RainCurve.Time(k)
                        End If
                    Next

                    'Iterate through the time values, computing Rainfall/Time and compare
                    Dim RainTime1 As Double
                    Dim RainTime12 As Double
                    Dim RainTime2 As Double
                    Dim RainTime22 As Double

                    Imax = 0.0#

                    RainTime1 = 0.0#
                    ' Slides a window of width TC along the curve and keeps the largest rise per
                    ' unit time. Example: times 0, 1, 2 with cumulative rain 0, 0.4, 1.0 and TC
                    ' 0.5. The window at 0 gives (0.2 − 0) / 0.5 = 0.4 and the window at 1 gives
                    ' (0.7 − 0.4) / 0.5 = 0.6, so Imax is 0.6 and the function returns 36.
                    While (RainTime1 < RainCurve.Time(RainCurve.NumTimes - 1))

                        'find the value of the rainfall at time (x) RainTime1
                        For k = 0 To RainCurve.NumTimes - 2
                            ' Segments are half-open, from Time(k) up to but not including Time(k
                            ' + 1). A point at or after the last time matches no segment, and the
                            ' previously interpolated value is kept.
                            If RainTime1 >= RainCurve.Time(k) And RainTime1 < RainCurve.Time(k + 1) Then
                                RainTime12 = (((RainCurve.Rain(k + 1) - RainCurve.Rain(k)) * (RainTime1 - RainCurve.Time(k)) / (RainCurve.Time(k + 1) - RainCurve.Time(k))) + RainCurve.Rain(k))
                                Exit For
                            End If
                        Next

                        'First, find the value of the rainfall at time (x + TC) RainTime2
                        RainTime2 = RainTime1 + TC
                        ' The same linear interpolation at the window's end. If that end lies past
                        ' the last time, RainTime22 keeps its value from the previous step.
                        For k = 0 To RainCurve.NumTimes - 2
                            If RainTime2 >= RainCurve.Time(k) And RainTime2 < RainCurve.Time(k + 1) Then
                                RainTime22 = ((RainCurve.Rain(k + 1) - RainCurve.Rain(k)) * (RainTime2 - RainCurve.Time(k)) / (RainCurve.Time(k + 1) - RainCurve.Time(k))) + RainCurve.Rain(k)
                                Exit For
                            End If
                        Next

                        'Now compute the actual intensity
                        TempIntensity = (RainTime22 - RainTime12) / TC

                        'get the largest temp intensity value for this segment (rainfall curve)
                        If TempIntensity > Imax Then
                            Imax = TempIntensity
                        End If

                        'Increment time by delta
                        RainTime1 = RainTime1 + DeltaTime

                    End While

                    ' Stops reading once the matching block is processed, so a later block with
                    ' the same zone and frequency is never used.
                    Exit While ' found the curve so get out of the loop

                End If


            End If


            aLine = sr.ReadLine()

        End While

        sr.Close()

        ' Imax is 0 when no block matched or no window showed a positive rise.
        Return (Imax * 60.0#)

    End Function

    '----------------------------------------------------------------------------------
    ' Subroutine ReadSoilCoefficientFile
    '            Reads in file of soil coefficients.
    '----------------------------------------------------------------------------------
    Public Sub ReadSoilCoefficientFile()


        'Open intensity master data file.
        Dim SoilFile As String = TheAppDirectory & "VCRAIN.DAT"
        ' Soil curves are read from the same VCRAIN.DAT as the rain curves, using only its SOILCRV
        ' blocks. SDNumSoils is reset so every call rebuilds SD from the top of the file.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(SoilFile)

        'Read in until the end of file
        SDNumSoils = 0
        Dim aLine As String
        Dim Temp As String
        Dim n As Int32
        Do
            aLine = sr.ReadLine()
            If aLine Is Nothing Then
                Exit Do
            End If

            'Get SOILCRV
            If aLine.StartsWith("SOILCRV") Then

                'Redim the array to add another curve...
                'get the time values
                ReDim Preserve SD(SDNumSoils)
                ' ReDim Preserve with the running count keeps the curves already read in this call
                ' and drops any longer array left from an earlier call.
                SD(SDNumSoils) = New SoilData

                ' The soil ID is the two characters at 1-based positions 9 and 10 of the SOILCRV
                ' line, so 'SOILCRV 03' gives 3; InterpolateSoilRunoff matches curves on this ID.
                Temp = Mid(aLine, 9, 2)
                SD(SDNumSoils).SoilID = CInt(Temp)

                'Next line should be time lines
                aLine = sr.ReadLine()

                'Now, get all intensities for this curve
                If aLine.StartsWith("INTENSI") Then

                    ' Skips the keyword and the token after it, as for the TIME lines of the rain
                    ' curves, so intensity values start with the third token.
                    n = aLine.IndexOf(" ")
                    If n <> -1 Then
                        aLine = Mid(aLine, n + 1)
                        aLine = aLine.TrimStart()
                        n = aLine.IndexOf(" ")
                        If n <> -1 Then
                            ' eliminate "TIME" word
                            aLine = Mid(aLine, n + 1)
                        End If
                    End If

                    aLine = aLine.TrimStart()
                    n = aLine.IndexOf(" ")
                    ' Intensities are appended one per space-delimited token, with the final token
                    ' handled after the loop.
                    SD(SDNumSoils).NumIntensity = 0
                    Do While n <> -1

                        Temp = Left(aLine, n + 1)

                        ReDim Preserve SD(SDNumSoils).Intensity(SD(SDNumSoils).NumIntensity)

                        SD(SDNumSoils).Intensity(SD(SDNumSoils).NumIntensity) = CDbl(Temp)

                        SD(SDNumSoils).NumIntensity = SD(SDNumSoils).NumIntensity + 1

                        aLine = Mid(aLine, n + 1)
                        aLine = aLine.TrimStart()
                        n = aLine.IndexOf(" ")

                    Loop

                    Temp = aLine.Trim()
                    ' Unlike IntensityLookup, an empty remainder is skipped here, so trailing
                    ' spaces add no value.
                    If Temp.Length <> 0 Then

                        ReDim Preserve SD(SDNumSoils).Intensity(SD(SDNumSoils).NumIntensity)
                        SD(SDNumSoils).Intensity(SD(SDNumSoils).NumIntensity) = CDbl(Temp)

                        SD(SDNumSoils).NumIntensity = SD(SDNumSoils).NumIntensity + 1

                    End If

                    'Next line should be C values
                    aLine = sr.ReadLine()

                    'Now, get all columns for this curve
                    If aLine.StartsWith("RUNOFF") Then

                        ' RUNOFF values are parsed the same way; Runoff(m) must correspond to
                        ' Intensity(m), which InterpolateSoilRunoff relies on.
                        n = aLine.IndexOf(" ")
                        If n <> -1 Then
                            aLine = Mid(aLine, n + 1)
                            aLine = aLine.TrimStart()
                            n = aLine.IndexOf(" ")
                            If n <> -1 Then
                                ' eliminate "TIME" word
                                aLine = Mid(aLine, n + 1)
                            End If
                        End If

                        aLine = aLine.TrimStart()
                        n = aLine.IndexOf(" ")
                        SD(SDNumSoils).NumRunoff = 0
                        Do While n <> -1

                            Temp = Left(aLine, n + 1)

                            ReDim Preserve SD(SDNumSoils).Runoff(SD(SDNumSoils).NumRunoff)

                            SD(SDNumSoils).Runoff(SD(SDNumSoils).NumRunoff) = CDbl(Temp)

                            SD(SDNumSoils).NumRunoff = SD(SDNumSoils).NumRunoff + 1

                            aLine = Mid(aLine, n + 1)
                            aLine = aLine.TrimStart()
                            n = aLine.IndexOf(" ")

                        Loop

                        Temp = aLine.Trim()

                        If Temp.Length <> 0 Then

                            ReDim Preserve SD(SDNumSoils).Runoff(SD(SDNumSoils).NumRunoff)
                            SD(SDNumSoils).Runoff(SD(SDNumSoils).NumRunoff) = CDbl(Temp)

                            SD(SDNumSoils).NumRunoff = SD(SDNumSoils).NumRunoff + 1

                        End If

                    End If

                End If

                ' Counted even when the INTENSI or RUNOFF line is missing, in which case the curve
                ' is left without values.
                SDNumSoils = SDNumSoils + 1

            End If

        Loop Until aLine Is Nothing

        sr.Close()

    End Sub

    Public Function InterpolateSoilRunoff(ByRef SoilType As Double, ByVal Intensity As Double) As Double

        ' First interpolates C along intensity within the two whole-number soil curves around
        ' SoilType, then interpolates linearly between those curves by the fractional part.
        ' Example: SoilType 2.4 needs adjacent curves with IDs 2 and 3; if they give 0.30 and 0.40
        ' at this intensity, the result is 0.30 + 0.10 × 0.4 = 0.34. A whole SoilType such as 3
        ' still needs curve 4 stored right after curve 3, even though its weight is 0.
        Dim k, m As Integer

        Dim SoilID1 As Integer
        Dim SoilID2 As Integer

        SoilID1 = CInt(Math.Floor(SoilType))
        SoilID2 = SoilID1 + 1

        Dim x1, y1, x2, y2, x3, y3, x4, y4, C1, C2 As Double
        ' The two curves must be stored next to each other, in file order, with IDs n and n + 1;
        ' the first such pair found is used.
        For k = 0 To SDNumSoils - 2
            If SD(k).SoilID = SoilID1 And SD(k + 1).SoilID = SoilID2 Then
                For m = 0 To SD(k).NumIntensity - 2
                    ' An intensity outside the table finds no bracket; x and y then stay zero and
                    ' the result is NaN, not an exception. The same happens when no adjacent pair
                    ' of curves is found.
                    If SD(k).Intensity(m) <= Intensity And SD(k).Intensity(m + 1) > Intensity Then
                        ' this works because the soil intensity entries are parallel (each column corresponds)
                        x1 = SD(k).Intensity(m)
                        x2 = SD(k).Intensity(m + 1)
                        y1 = SD(k).Runoff(m)
                        y2 = SD(k).Runoff(m + 1)
                        Exit For
                    End If
                Next
                For m = 0 To SD(k + 1).NumIntensity - 2
                    If SD(k + 1).Intensity(m) <= Intensity And SD(k + 1).Intensity(m + 1) > Intensity Then
                        x3 = SD(k + 1).Intensity(m)
                        x4 = SD(k + 1).Intensity(m + 1)
                        y3 = SD(k + 1).Runoff(m)
                        y4 = SD(k + 1).Runoff(m + 1)
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next

        'Find Ctot for lower soil
        C1 = (((y2 - y1) / (x2 - x1) * (Intensity - x1)) + y1)
        ' The same straight-line interpolation, on the upper soil curve at the same intensity.
        C2 = (((y4 - y3) / (x4 - x3) * (Intensity - x3)) + y3)
        ' The weight is SoilType − SoilID1, between 0 and 1, because SoilID2 − SoilID1 is 1.
        C1 = (((C2 - C1) / (SoilID2 - SoilID1)) * (SoilType - SoilID1)) + C1

        Return C1

    End Function

#End Region

#Region "Flow Path Calculations"

    ''' <summary>
    ''' Returns the travel time in seconds for sheet flow: Length divided by an average velocity
    ''' taken from a polynomial in slope for the sub-area's storm frequency. It throws for the
    ''' length limits (200 ft developed, 1000 ft undeveloped) and, on undeveloped ground, for a
    ''' scour velocity above 6 ft/s; ComputeTC's Catch reports these. The effective slope and
    ''' OverlandType are derived here and override any stored values.
    ''' </summary>
    Public Function Overland(ByRef FP As FlowPath, ByRef SA As SubArea) As Double

        'Check the developed flow length to see if greater than 200'
        If FP.DevelopmentType <> "Undeveloped" And FP.Length > 200.0 Then
            Throw New Exception("Flow length is greater than 200 feet for a developed flowpath.  Please revise flow length and recompute.  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)
        End If

        'Check the undeveloped flow length to see if greater than 1000'
        If FP.DevelopmentType = "Undeveloped" And FP.Length > 1000.0 Then
            Throw New Exception("Flow length is greater than 1000 feet for an undeveloped flowpath.  Please revise flow length and recompute.  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)
        End If

        FP.blnScourCheck = False
        FP.dblScourVel = 0
        ' Map slope as rise over run; a zero Length gives an infinite or NaN slope rather than an
        ' exception, because the division is in Double.
        FP.Slope = (FP.UpElev - FP.LoElev) / FP.Length
        ' A slope above 0.6 only produces a warning; the calculation continues.
        If FP.Slope > 0.6 Then
            MsgBox("Slope exceeds 0.6 maximum slope for flow type " & FP.FlowType & ".  Please revise flow lengths and subareas.  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)
        End If
        ' Undeveloped ground at 10 % slope or more uses a reduced effective slope; a slope of 0.2
        ' gives 1.2683 × 0.008 − 2.0672 × 0.04 + 1.1595 × 0.2 ≈ 0.159.
        If FP.DevelopmentType = "Undeveloped" Then
            If FP.Slope < 0.1 Then
                FP.SlopeEff = FP.Slope
            Else
                FP.SlopeEff = 1.2683 * (FP.Slope ^ 3) - 2.0672 * (FP.Slope ^ 2) + 1.1595 * FP.Slope
            End If
        Else
            FP.SlopeEff = FP.Slope
        End If

        ' OverlandType is set from the slope (below 5 % Valley, otherwise Mountain), so the value
        ' read from the file has no effect here.
        If FP.Slope < 0.05 Then
            FP.OverlandType = "Valley"
        Else
            FP.OverlandType = "Mountain"
        End If

        ' For undeveloped paths this velocity only feeds the scour check, and Vavg is overwritten
        ' below by the frequency polynomial. Qsegment is whatever the path holds when ComputeTC
        ' calls in, because ComputeTC assigns this pass's value only after the call.
        If FP.DevelopmentType = "Undeveloped" And FP.OverlandType = "Mountain" Then
            FP.Vavg = 5.6 * (FP.Qsegment ^ 0.333) * (FP.SlopeEff ^ 0.5)
            FP.dblScourVel = FP.Vavg
            If FP.Vavg <= 6 Then
                FP.blnScourCheck = True
            Else
                FP.blnScourCheck = False
                ' Throwing here skips the remaining paths of this pass; ComputeTC's Catch shows
                ' the message.
                Throw New Exception("Overland Scour velocity is greater than 6.0 fps, please revise flow lengths and subareas.  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)


            End If
        End If
        If FP.DevelopmentType = "Undeveloped" And FP.OverlandType = "Valley" Then
            FP.Vavg = (7.0 + 8.0 * (FP.Qsegment ^ 0.352)) * (FP.SlopeEff ^ 0.5)
            FP.dblScourVel = FP.Vavg
            If FP.Vavg <= 6 Then
                FP.blnScourCheck = True
            Else
                FP.blnScourCheck = False
                Throw New Exception("Overland Scour velocity is greater than 6.0 fps, please revise flow lengths and subareas.  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)

            End If
        End If

        ' The velocity polynomials take the slope capped at 0.35. Only frequencies 10, 25, 50 and
        ' 100 have a polynomial, so any other frequency leaves Vavg as it was.
        Dim adjSlope As Double
        ' Residential paths share the undeveloped velocity curves, but not the scour check or the
        ' 1000 ft length limit.
        If FP.DevelopmentType = "Undeveloped" Or FP.DevelopmentType = "Residential" Then
            If FP.Slope > 0.35 Then
                adjSlope = 0.35

            Else
                adjSlope = FP.Slope
            End If
            If SA.Frequency = 10 Then
                ' For example, a slope of 0.02 at 10 years gives −67.605 × 0.000008 + 35.825 ×
                ' 0.0004 + 0.0873 × 0.02 + 0.4021 ≈ 0.418 ft/s, so 150 ft takes about 359 s.
                FP.Vavg = ((-67.605) * (adjSlope ^ 3)) + (35.825 * (adjSlope ^ 2)) + (0.0873 * (adjSlope)) + 0.4021
            End If
            If SA.Frequency = 25 Then
                FP.Vavg = ((-69.403) * (adjSlope ^ 3)) + (35.066 * (adjSlope ^ 2)) + (0.3861 * (adjSlope)) + 0.5089
            End If
            If SA.Frequency = 50 Then
                FP.Vavg = ((-70.841) * (adjSlope ^ 3)) + (34.459 * (adjSlope ^ 2)) + (0.6252 * (adjSlope)) + 0.5943
            End If
            If SA.Frequency = 100 Then
                FP.Vavg = ((-67.855) * (adjSlope ^ 3)) + (32.753 * (adjSlope ^ 2)) + (0.8791 * (adjSlope)) + 0.7902
            End If
        End If
        ' Commercial and industrial paths use the same curves with a velocity floor: 0.5 ft/s for
        ' 10 and 25 years, 1 ft/s for 50 and 100. At a slope of 0.02 and 10 years, 0.418 is raised
        ' to 0.5, so 150 ft takes 300 s.
        If FP.DevelopmentType = "Commercial" Or FP.DevelopmentType = "Industrial" Then
            If FP.Slope > 0.35 Then
                adjSlope = 0.35
            Else
                adjSlope = FP.Slope
            End If
            If SA.Frequency = 10 Then
                FP.Vavg = ((-67.605) * (adjSlope ^ 3)) + (35.825 * (adjSlope ^ 2)) + (0.0873 * (adjSlope)) + 0.4021
                If FP.Vavg < 0.5 Then FP.Vavg = 0.5
            End If
            If SA.Frequency = 25 Then
                FP.Vavg = ((-69.403) * (adjSlope ^ 3)) + (35.066 * (adjSlope ^ 2)) + (0.3861 * (adjSlope)) + 0.5089
                If FP.Vavg < 0.5 Then FP.Vavg = 0.5
            End If
            If SA.Frequency = 50 Then
                FP.Vavg = ((-70.841) * (adjSlope ^ 3)) + (34.459 * (adjSlope ^ 2)) + (0.6252 * (adjSlope)) + 0.5943
                If FP.Vavg < 1 Then FP.Vavg = 1
            End If
            If SA.Frequency = 100 Then
                FP.Vavg = ((-67.855) * (adjSlope ^ 3)) + (32.753 * (adjSlope ^ 2)) + (0.8791 * (adjSlope)) + 0.7902
                If FP.Vavg < 1 Then FP.Vavg = 1
            End If
        End If

        ' A zero velocity returns 0 s instead of dividing.
        If FP.Vavg = 0 Then
            Overland = 0.0#
        Else
            Overland = (FP.Length / FP.Vavg)
        End If
    End Function

    ''' <summary>
    ''' Returns the travel time in seconds for a natural channel. Velocities at the top and bottom
    ''' of the reach come from the upstream and cumulative flows, are averaged, and are raised by a
    ''' factor of 1.5 to a wave velocity. It relies on SA.Qtot and SA.SumPercArea as ComputeTC
    ''' leaves them, before this path's share is added.
    ''' </summary>
    Public Function NaturalChannel(ByRef FP As FlowPath, ByRef SA As SubArea) As Double

        FP.Slope = (FP.UpElev - FP.LoElev) / FP.Length

        'Compute the channel effective slope
        If FP.Slope < 0.1 Then
            ' The same effective-slope curve as undeveloped overland flow.
            FP.SlopeEff = FP.Slope
        Else
            FP.SlopeEff = 1.2683 * (FP.Slope ^ 3) - 2.0672 * (FP.Slope ^ 2) + 1.1595 * FP.Slope
        End If

        'Qtop = Qtot * SumPercArea / 100
        FP.Qtop = SA.Qtot * SA.SumPercArea / 100.0#

        'Qbottom = Qtot * (SumPercArea + cf PercArea) / 100
        FP.Qbottom = SA.Qtot * (SA.SumPercArea + FP.PercArea) / 100.0#

        ' Valley or Mountain is again derived from the slope, overriding the stored type.
        If FP.Slope < 0.05 Then
            FP.OverlandType = "Valley"
        Else
            FP.OverlandType = "Mountain"
        End If

        'Vtop = f(Qtop, Effective slope, manning)
        'Vbottom = f(Qbottom, Effective slope, manning)
        If FP.OverlandType = "Mountain" Then
            ' In the Mountain form a zero Qtop gives Vtop 0, because 0 raised to a positive power
            ' is 0.
            FP.Vtop = 5.6 * (FP.Qtop ^ 0.333) * (FP.SlopeEff ^ 0.5)
            FP.Vbottom = 5.6 * (FP.Qbottom ^ 0.333) * (FP.SlopeEff ^ 0.5)
        End If

        If FP.OverlandType = "Valley" Then
            ' Worked example for Valley with SlopeEff 0.02, Qtop 0 and Qbottom 10: Vtop = 7 ×
            ' 0.1414 = 0.99 and Vbottom = (7 + 8 × 2.249) × 0.1414 = 3.53. That gives Vavg 2.26
            ' and Vwave 3.39 ft/s, so 500 ft takes about 147 s.
            FP.Vtop = (7.0 + 8.0 * (FP.Qtop ^ 0.352)) * (FP.SlopeEff ^ 0.5)
            FP.Vbottom = (7.0 + 8.0 * (FP.Qbottom ^ 0.352)) * (FP.SlopeEff ^ 0.5)
        End If

        'Vavg = (Vtop + Vbottom)/2
        FP.Vavg = (FP.Vtop + FP.Vbottom) / 2.0#

        'Vwave = Vavg * 1.5
        FP.Vwave = FP.Vavg * 1.5

        ' A zero wave velocity returns 0 s rather than dividing.
        If FP.Vwave = 0 Then
            NaturalChannel = 0.0#
        Else
            NaturalChannel = FP.Length / FP.Vwave
        End If

    End Function

    ''' <summary>
    ''' Returns the travel time in seconds for gutter flow. Velocity is a power law in flow and map
    ''' slope, with coefficients chosen by an exact match of StreetWidth 32 or 40 ft with CurbHeight
    ''' 6 or 8. Any other pair computes no velocity and triggers the error message below.
    ''' </summary>
    Public Function Street(ByRef FP As FlowPath, ByRef SA As SubArea) As Double

        ' Streets use the map slope directly, without the effective-slope reduction.
        FP.Slope = (FP.UpElev - FP.LoElev) / FP.Length

        ' Qtop = Qtot * sumpercent / 100.0
        FP.Qtop = SA.Qtot * SA.SumPercArea / 100.0#
        'Qbottom = Qtot * (sumpercent + Fp percent) / 100.0
        FP.Qbottom = SA.Qtot * (SA.SumPercArea + FP.PercArea) / 100.0#

        'Get width, height
        'Look up velocity based on width and height

        'if width = 32 and height = 6
        If FP.StreetWidth = 32.0# And FP.CurbHeight = 6.0# Then

            ' Vtop = 10^0.97103 * Qtop.^ 0.2515 *     slope.^ 0.37742
            FP.Vtop = (10.0 ^ 0.97103) * (FP.Qtop ^ 0.2515) * (FP.Slope ^ 0.37742)

            ' Vbot = 10^0.97103 * Qbottom ^ 0.2515 * slope^0.37742
            FP.Vbottom = (10.0 ^ 0.97103) * (FP.Qbottom ^ 0.2515) * (FP.Slope ^ 0.37742)

        End If

        'if width = 32 and height = 8
        If FP.StreetWidth = 32.0# And FP.CurbHeight = 8.0# Then

            ' Vtop = 10^0.93956 * Qtop.^ 0.26616 *     slope.^ 0.36768
            FP.Vtop = (10.0 ^ 0.93956) * (FP.Qtop ^ 0.26616) * (FP.Slope ^ 0.36768)

            ' Vbot = 10^0.93956 * Qbottom ^ 0.26616 * slope^0.36768
            FP.Vbottom = (10.0 ^ 0.93956) * (FP.Qbottom ^ 0.26616) * (FP.Slope ^ 0.36768)

        End If

        'if width = 40 and height = 6
        If FP.StreetWidth = 40.0# And FP.CurbHeight = 6.0# Then

            ' Vtop = 10^0.99690 * Qtop.^ 0.23222 *     slope.^ 0.38224
            FP.Vtop = (10.0 ^ 0.9969) * (FP.Qtop ^ 0.23222) * (FP.Slope ^ 0.38224)

            ' Vbot = 10^0.99690 * Qbottom ^ 0.23222 * slope^0.38224
            FP.Vbottom = (10.0 ^ 0.9969) * (FP.Qbottom ^ 0.23222) * (FP.Slope ^ 0.38224)

        End If

        'if width = 40 and height = 8
        If FP.StreetWidth = 40.0# And FP.CurbHeight = 8.0# Then

            ' Vtop = 10^0.98475 * Qtop.^ 0.24114 *     slope.^ 0.3798
            FP.Vtop = (10.0 ^ 0.98475) * (FP.Qtop ^ 0.24114) * (FP.Slope ^ 0.3798)

            ' Vbot = 10^0.98475 * Qbottom ^ 0.24114 * slope^0.3798
            FP.Vbottom = (10.0 ^ 0.98475) * (FP.Qbottom ^ 0.24114) * (FP.Slope ^ 0.3798)

        End If

        ' This also fires when Qtop is 0, as for a street that is the first path, because 0 raised
        ' to a positive power is 0.
        If FP.Vtop = 0 Or FP.Vbottom = 0 Then
            MsgBox("Error in street information.  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)
        End If

        ' Vavg = (Vtop + Vbottom)/2
        FP.Vavg = (FP.Vtop + FP.Vbottom) / 2.0#

        ' Vwave = Vavg * 1.5
        FP.Vwave = FP.Vavg * 1.5

        If FP.Vwave = 0 Then
            Street = 0.0#
        Else
            Street = FP.Length / FP.Vwave
        End If

    End Function

    ''' <summary>
    ''' Returns the travel time in seconds through a pipe. It sizes the pipe for the cumulative flow
    ''' at its lower end, takes the full-flow capacity of the diameter actually used, and scales the
    ''' full-flow velocity by the partial-flow percentages from PipeVelocity. Any exception is shown
    ''' with the sub-area and path names and gives 0 s, so ComputeTC continues. PipeSize stays on
    ''' the path for PipeWarning and the report.
    ''' </summary>
    Public Function Pipe(ByRef FP As FlowPath, ByRef SA As SubArea) As Double

        ' velocity in fp/sec
        ' Qtop = Qtot * SumPercArea / 100.0
        ' Qbottom = Qtot * (SumPercArea + FpPercArea) / 100.0      
        '
        ' Compute the minimum pipe diameter
        ' Dreq = (Qreq * ManningsN / (.463 * slope ^0.5))^0.375
        ' round up to the next 3-inch or 6-inch section
        ' compute pipe flow (Qfull) using Q = K * Area * Hydraulic Radius ^ 2/3 * Slope ^ 0.5
        '
        ' If Qfull < Qreq then add a pipe section and recalculate
        '
        ' compute Vfull =  Qfull/Area of pipe)
        ' percVfull = Qreq / Qfull * 100 
        '
        ' Lookup pipe capacity in useful charts passing in percent.
        Try
            
            ' A zero slope makes the diameter formula divide by zero; the resulting infinity makes
            ' CInt throw, and the Catch returns 0.
            FP.Slope = (FP.UpElev - FP.LoElev) / FP.Length
            FP.Qtop = SA.Qtot * SA.SumPercArea / 100.0#
            FP.Qbottom = SA.Qtot * (SA.SumPercArea + FP.PercArea) / 100.0#

            'Get pipe size
            Dim dblDia As Double        'used to calc pipe size
            Dim Qfull As Double
            Dim Vfull As Double         'actual velocity in full pipe
            Dim Qreq As Double
            Dim percentQ As Double      'Qreq / Qfull
            Dim VelV As Double
            Dim VelVWave As Double
            Dim pipeDia As Integer


            ' Required diameter in feet from Qbottom. With Qbottom 10 cfs, n 0.013 and slope 0.01:
            ' (0.13 / 0.0463)^0.375 ≈ 1.473 ft.
            dblDia = (FP.Qbottom * FP.ManningsN / (FP.Slope ^ 0.5 * 0.463)) ^ 0.375

            ' Converted to whole inches with CInt (which rounds to even on .5), then rounded up to
            ' a 3-inch step below 3.5 ft or a 6-inch step above; 1.473 ft becomes 18 in and stays
            ' 18.
            If dblDia < 3.5 Then
                pipeDia = CInt(dblDia * 12)
                FP.PipeSize = Math.Ceiling(pipeDia / 3.0) * 3.0
            Else
                pipeDia = CInt(dblDia * 12)
                FP.PipeSize = Math.Ceiling(pipeDia / 6.0) * 6.0
            End If

            ' Full-flow capacity of the chosen size: 18 in at slope 0.01 and n 0.013 gives 0.463 ×
            ' 1.5^(8/3) × 0.1 / 0.013 ≈ 10.5 cfs, enough for 10 cfs.
            Qfull = 0.463 * ((FP.PipeSize / 12.0) ^ (8.0 / 3.0)) * (FP.Slope ^ 0.5) / FP.ManningsN

            ' Grows the pipe until it carries Qbottom, in 3-inch steps below 42 in and 6-inch
            ' steps from there. A zero Qbottom leaves PipeSize at 0 and skips the loop.
            Do While Qfull < FP.Qbottom
                If FP.PipeSize < 42 Then
                    FP.PipeSize = FP.PipeSize + 3
                Else
                    FP.PipeSize = FP.PipeSize + 6
                End If
                Qfull = 0.463 * ((FP.PipeSize / 12.0) ^ (8.0 / 3.0)) * (FP.Slope ^ 0.5) / FP.ManningsN
            Loop

            'Check the given pipe size with the calculated one
            If FP.GivPipeDia < FP.PipeSize Then
                'Use the calculated size
                FP.dblUsedDiameter = FP.PipeSize
            Else
                'Use the given pipe size, and its own full-flow capacity
                FP.dblUsedDiameter = FP.GivPipeDia
                Qfull = 0.463 * ((FP.dblUsedDiameter / 12.0) ^ (8.0 / 3.0)) * (FP.Slope ^ 0.5) / FP.ManningsN
            End If

            'look up pipe capacity and pipe velocity in useful charts.
            'velocity in ft/sec.
            Vfull = Qfull / (Math.PI * (FP.dblUsedDiameter / 12) ^ 2 / 4)

            ' Velocity is based on the mean of the flows entering and leaving the reach. With
            ' non-negative flows, sizing keeps Qfull at or above Qbottom, which is at least Qtop,
            ' so percentQ stays within 0..100, the range of the lookup tables.
            Qreq = (FP.Qtop + FP.Qbottom) / 2

            ' PercQ = Qreq/Qmax*100
            If Qreq = 0 Then
                ' A zero flow is passed on as 0 percent, for which PipeVelocity throws; the
                ' message appears and the path gets 0 s.
                percentQ = 0.0#
            Else
                percentQ = Qreq / Qfull * 100.0#
            End If

            'By table lookup (input PercQ into table) get flow velocity (Points of (Vel.*100 /Qmax)/10 --> PercV, index into table (round up/down where necessary.  May need to add points here to bracket the input value for the chart
            PipeVelocity(percentQ, VelV, VelVWave)


            ' if Qperc <= 0 then Vwave = 0.0# Else Vwave = VelVwave / 100 * Vfull for avg velocity
            ' same with VelV
            If Vfull = 0 Then
                FP.Vwave = 0.0
                FP.Vavg = 0.0
            Else
                ' The table results are percentages of the full-flow velocity; a PercVwave of 57
                ' gives Vwave = 0.57 × Vfull.
                FP.Vwave = (VelVWave / 100.0#) * Vfull
                FP.Vavg = (VelV / 100.0#) * Vfull
            End If

            If FP.Vwave = 0 Then
                Pipe = 0.0#
            Else
                ' Travel time uses the wave velocity, as for streets and channels.
                Pipe = FP.Length / FP.Vwave
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & ".  Sub Area = " & SA.AreaName & ", Flow Path = " & FP.PathName)
            Pipe = 0
        End Try


    End Function

    ''' <summary>
    ''' Returns the travel time in seconds for a trapezoidal or rectangular channel. Manning
    ''' velocities at the top and bottom flows, found through ComputeVelocity, are averaged and then
    ''' converted to a wave velocity using the normal depth at the mean flow. BottomWidth must be
    ''' positive, otherwise ComputeVelocity returns 0 and the path gets 0 s.
    ''' </summary>
    Public Function Channel(ByRef FP As FlowPath, ByRef SA As SubArea) As Double

        FP.Slope = (FP.UpElev - FP.LoElev) / FP.Length

        ' Qtop = Qtot * SumPercArea / 100.0
        FP.Qtop = SA.Qtot * SA.SumPercArea / 100.0#

        ' Qbottom = Qtot * (SumPercArea + FpPercArea) / 100.0
        FP.Qbottom = SA.Qtot * (SA.SumPercArea + FP.PercArea) / 100.0#

        ' Qsegment = (Qtop + Qbottom)/2.0
        FP.Qsegment = (FP.Qtop + FP.Qbottom) / 2.0#

        ' Vtop = f(Qtop, manningsn, bottomwidth, sideslope, slope)
        ' Vbot = f(Qbottom, manningsn, bottomwidth, sideslope, slope)
        FP.Vtop = ComputeVelocity(FP.Qtop, FP.ManningsN, FP.BottomWidth, FP.SideSlope, FP.Slope)
        FP.Vbottom = ComputeVelocity(FP.Qbottom, FP.ManningsN, FP.BottomWidth, FP.SideSlope, FP.Slope)

        ' Vavg = (Vtop + Vbottom)/2.0
        FP.Vavg = (FP.Vtop + FP.Vbottom) / 2.0#

        'Compute wave velocity
        'Vwave = f(Qsegment...4 params)
        ' If Qsegment is zero vwave = 0
        Dim MaxDepth As Double

        ' Depth for the wave factor is solved at the mean flow set just above; ComputeTC later
        ' replaces Qsegment with Qtot × share / 100 for the report.
        MaxDepth = NewtonRaphson(0.01, 500000, 0.001, FP.Qsegment, FP.ManningsN, FP.BottomWidth, FP.SideSlope, FP.Slope)
        ' Rectangular section: the factor is (5b + 6d) / (3b + 6d), so b = 10 ft and d = 1 ft give
        ' 56/36 ≈ 1.56.
        If FP.SideSlope = 0 Then
            FP.Vwave = FP.Vavg * ((5 * FP.BottomWidth) + 6 * MaxDepth) / ((3 * FP.BottomWidth) + (6 * MaxDepth))
        Else
            Dim theta As Double             'theta (radians) from the channel design handbook, page B-5
            Dim Tm As Double                'width at max depth.  Channel design handbook, page 1-7
            ' Sloped section, for example z 2, b 10, d 1: theta = atan(0.5) with cos 0.894, Tm =
            ' 10 + 2√5 ≈ 14.47, and the factor is 5/3 − 4/3 × 1 / (14.47 × 0.894) ≈ 1.564.
            theta = Math.Atan(1 / FP.SideSlope)
            Tm = FP.BottomWidth + 2 * MaxDepth * Math.Sqrt(1 + (FP.SideSlope ^ 2))
            FP.Vwave = FP.Vavg * (5 / 3 - (4 / 3) * (MaxDepth / (Tm * Math.Cos(theta))))
        End If

        If FP.Vwave = 0 Then
            Channel = 0.0#
        Else
            Channel = FP.Length / FP.Vwave
        End If

    End Function

    ''' <summary>
    ''' Turns a percent of full flow into a percent of full-flow velocity (PercV) and of wave
    ''' velocity (PercVwave). It reads the two 101-entry tables at the whole percentages on either
    ''' side of PercQavg and interpolates linearly. For 2.5 %, entries 2 and 3 give PercV = 37 + (42
    ''' − 37) × 0.5 = 39.5 and PercVwave = 53 + (61 − 53) × 0.5 = 57. It throws at 0 %, where the
    ''' upper entry is 0, and values above 100 index past the tables.
    ''' </summary>
    Public Function PipeVelocity(ByVal PercQavg As Double, ByRef PercV As Double, ByRef PercVwave As Double)
        'Based partly on the chart in chapter 15 in the VDOT tc manual in the FHWA training manual called Highway drainage guidelines
        Dim PipeLookup As Double()
        Dim PipeVelocities As Double()
        Dim PipeVwave As Double()

        PipeLookup = New Double() {0.0#, 1.0#, 2.0#, 3.0#, 4.0#, 5.0#, 6.0#, 7.0#, 8.0#, 9.0#, 10.0#, 11.0#, 12.0#, 13.0#, 14.0#, 15.0#, 16.0#, 17.0#, 18.0#, 19.0#, 20.0#, 21.0#, 22.0#, 23.0#, 24.0#, 25.0#, 26.0#, 27.0#, 27.0#, 28.0#, 29.0#, 30.0#, 31.0#, 32.0#, 33.0#, 34.0#, 35.0#, 36.0#, 37.0#, 38.0#, 39.0#, 40.0#, 41.0#, 42.0#, 43.0#, 44.0#, 45.0#, 46.0#, 47.0#, 48.0#, 49.0#, 50.0#, 51.0#, 52.0#, 53.0#, 54.0#, 55.0#, 56.0#, 57.0#, 58.0#, 59.0#, 60.0#, 61.0#, 62.0#, 63.0#, 64.0#, 65.0#, 66.0#, 67.0#, 68.0#, 69.0#, 70.0#, 71.0#, 72.0#, 73.0#, 74.0#, 75.0#, 76.0#, 77.0#, 78.0#, 79.0#, 80.0#, 81.0#, 82.0#, 83.0#, 84.0#, 85.0#, 86.0#, 87.0#, 88.0#, 89.0#, 90.0#, 91.0#, 92.0#, 93.0#, 94.0#, 95.0#, 96.0#, 97.0#, 98.0#, 99.0#, 100.0#}
        ' Entry i is used for i percent of full flow; New Double(100) gives indices 0..100.
        PipeVelocities = New Double(100) {0.0#, 30.0#, 37.0#, 42.0#, 46.0#, 50.0#, 53.0#, 55.0#, 57.0#, 59.0#, 62.0#, 64.0#, 66.0#, 68.0#, 69.0#, 71.0#, 72.0#, 74.0#, 75.0#, 76.0#, 77.0#, 78.0#, 79.0#, 81.0#, 82.0#, 83.0#, 84.0#, 85.0#, 86.0#, 86.0#, 87.0#, 88.0#, 89.0#, 90.0#, 90.0#, 91.0#, 92.0#, 93.0#, 93.0#, 94.0#, 95.0#, 95.0#, 96.0#, 96.0#, 97.0#, 97.0#, 98.0#, 98.0#, 99.0#, 100.0#, 100.0#, 101.0#, 101.0#, 101.0#, 102.0#, 102.0#, 103.0#, 103.0#, 104.0#, 104.0#, 105.0#, 105.0#, 105.0#, 106.0#, 106.0#, 106.0#, 107.0#, 107.0#, 107.0#, 108.0#, 108.0#, 108.0#, 109.0#, 109.0#, 109.0#, 110.0#, 110.0#, 110.0#, 111.0#, 111.0#, 111.0#, 111.0#, 112.0#, 112.0#, 112.0#, 112.0#, 112.0#, 113.0#, 113.0#, 113.0#, 113.0#, 113.0#, 113.0#, 113.0#, 114.0#, 114.0#, 114.0#, 114.0#, 114.0#, 114.0#, 114.0#}
        PipeVwave = New Double(100) {0.0#, 43.0#, 53.0#, 61.0#, 66.0#, 70.0#, 74.0#, 78.0#, 81.0#, 84.0#, 88.0#, 91.0#, 93.0#, 95.0#, 97.0#, 99.0#, 101.0#, 106.0#, 108.0#, 107.0#, 108.0#, 110.0#, 111.0#, 112.0#, 113.0#, 115.0#, 116.0#, 117.0#, 118.0#, 119.0#, 120.0#, 121.0#, 122.0#, 123.0#, 124.0#, 125.0#, 126.0#, 126.0#, 127.0#, 128.0#, 128.0#, 129.0#, 130.0#, 130.0#, 131.0#, 131.0#, 132.0#, 132.0#, 133.0#, 133.0#, 133.0#, 134.0#, 134.0#, 135.0#, 135.0#, 135.0#, 136.0#, 136.0#, 136.0#, 136.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#, 137.0#}

        Dim indexdown As Integer = 0
        Dim indexup As Integer = 0
        Dim PercVdown As Integer
        Dim PercVup As Integer
        Dim PercVwavedown As Integer
        Dim PercVwaveup As Integer

        ' Counts up to the floor of the percentage, so indexdown ends at Floor(PercQavg). For a
        ' whole percentage, Floor and Ceiling coincide and the interpolation weight is 0.
        While indexdown <> Math.Floor(PercQavg)
            indexdown += 1
        End While
        PercVdown = PipeVelocities(indexdown)
        PercVwavedown = PipeVwave(indexdown)

        While indexup <> Math.Ceiling(PercQavg)
            indexup += 1
        End While
        PercVup = PipeVelocities(indexup)
        PercVwaveup = PipeVwave(indexup)

        If PercVup = 0 Or PercVwaveup = 0 Then
            Throw New Exception("Error in pipe velocities.")
        End If

        PercV = (PercVup - PercVdown) * (PercQavg - Math.Floor(PercQavg)) + PercVdown
        PercVwave = (PercVwaveup - PercVwavedown) * (PercQavg - Math.Floor(PercQavg)) + PercVwavedown

        Return PercV And PercVwave

    End Function

    ''' <summary>
    ''' Mean velocity Q/A at normal depth for a trapezoidal section: NewtonRaphson finds the depth
    ''' where the Manning flow equals channelflow, and the area is b·d + z·d². Near-zero flow,
    ''' roughness, slope or bottom width returns 0 without solving, so a triangular channel (b = 0)
    ''' gets 0 here.
    ''' </summary>
    Public Function ComputeVelocity(ByVal channelflow As Double, ByVal mannings As Double, ByVal bottomwidth As Double, ByVal sideslope As Double, ByVal channelslope As Double) As Double

        'This formula was taken from UDFC ver 2.07 vpath.bas file unless otherwise noted

        If channelflow < 0.0000000000001 Or mannings < 0.0000000000001 Or channelslope < 0.0000000000001 Or bottomwidth < 0.0000000000001 Then
            ComputeVelocity = 0
        Else
            Const acc As Double = 0.001
            Dim trydepth As Double = NewtonRaphson(0.01, 500000, acc, channelflow, mannings, bottomwidth, sideslope, channelslope)

            Dim area As Double = sideslope * trydepth ^ 2 + bottomwidth * trydepth
            ComputeVelocity = channelflow / area

        End If
    End Function

    ''' <summary>
    ''' Searches between x1 and x2 for a depth at which the Manning flow from QFunctionTrapDepth
    ''' reaches Y; callers pass 0.01 and 500000 ft. ComputeVelocity and Channel use the result as
    ''' the flow depth. It stops on a step smaller than xacc or an unchanged estimate, and after
    ''' DORLALIX_MAX_ITER passes returns the last estimate.
    ''' </summary>
    Public Function NewtonRaphson(ByVal x1 As Double, ByVal x2 As Double, ByVal xacc As Double, ByVal Y As Double, ByVal mannings As Double, ByVal bottomwidth As Double, ByVal sideslope As Double, ByVal channelslope As Double) As Double
        Dim fl, xl, f, df, dxold, rtn, temp, dx, fh, xh As Double
        Dim j As Integer

        ' Flow is evaluated at both ends of the depth range; the derivative returned by these two
        ' calls is not used.
        QFunctionTrapDepth(x1, fl, df, mannings, bottomwidth, sideslope, channelslope)
        QFunctionTrapDepth(x2, fh, df, mannings, bottomwidth, sideslope, channelslope)
        If fl = Y Then
            NewtonRaphson = x1
        Else
            If fh = Y Then
                NewtonRaphson = x2
            Else
                ' Orients the bracket so that xl is the depth whose flow is below Y and xh the one
                ' above, whichever end that turns out to be.
                If fl < Y Then
                    xl = x1
                    xh = x2
                Else
                    xh = x1
                    xl = x2
                End If
                ' Starts from the midpoint; for the callers' range of 0.01 to 500000 ft that is
                ' about 250000 ft, so the early steps narrow a very wide bracket.
                rtn = 0.5 * (x1 + x2)
                dxold = Math.Abs(x2 - x1)
                dx = dxold
                QFunctionTrapDepth(rtn, f, df, mannings, bottomwidth, sideslope, channelslope)
                For j = 1 To DORLALIX_MAX_ITER
                    ' Falls back to bisection when a Newton step would leave the range between xl
                    ' and xh, or would not at least halve the step before last; otherwise it takes
                    ' a Newton step.
                    If (((rtn - xh) * df - f) * ((rtn - xl) * df - f) > 0) Or (Math.Abs(2.0 * f) > Math.Abs(dxold * df)) Then
                        'bisect initial guess
                        dxold = dx
                        dx = 0.5 * (xh - xl)
                        rtn = xl + dx
                        If xl = rtn Then
                            'change in root is negligible
                            NewtonRaphson = rtn
                            Exit Function
                        End If
                    Else
                        'newton iterate
                        dxold = dx
                        dx = f / df
                        temp = rtn
                        rtn = rtn - dx
                        If temp = rtn Then
                            'change in root is negligible
                            NewtonRaphson = rtn
                            Exit Function
                        End If
                    End If

                    ' The search has converged once the last step is smaller than xacc, which is
                    ' 0.001 ft in both callers.
                    If (Math.Abs(dx) < xacc) Then
                        NewtonRaphson = rtn
                        Exit Function
                    End If
                    QFunctionTrapDepth(rtn, f, df, mannings, bottomwidth, sideslope, channelslope)
                    ' Keeps the root bracketed: the new estimate replaces whichever end has flow
                    ' on the same side of Y.
                    If f < Y Then
                        xl = rtn
                    Else
                        xh = rtn
                    End If
                Next

                'tc problem if we reach this point was always math overflow
                NewtonRaphson = rtn
            End If
        End If
    End Function

    ''' <summary>
    ''' Manning flow (flow) and its derivative with respect to depth (dflow) for a trapezoidal
    ''' channel of bottom width b and side slope z at depth dtry, using DORLALIX_MANNING_COEFF_ENG.
    ''' </summary>
    Public Sub QFunctionTrapDepth(ByVal dtry As Double, ByRef flow As Double, ByRef dflow As Double, ByVal mannings As Double, ByVal bottomwidth As Double, ByVal sideslope As Double, ByVal channelslope As Double)
        ' Worked example with b 10, z 2, d 1, n 0.03 and S 0.01: the area is 12, wtop is the
        ' wetted perimeter 10 + 2√5 ≈ 14.47, R ≈ 0.829, and the flow is about 1.49 / 0.03 × 12 ×
        ' 0.883 × 0.1 ≈ 52.6 cfs.
        Dim area, wtop, d1, d2, d3 As Double

        area = bottomwidth * dtry + (dtry ^ 2) * sideslope
        wtop = bottomwidth + 2.0 * dtry * Math.Sqrt((sideslope ^ 2) + 1.0)
        flow = DORLALIX_MANNING_COEFF_ENG / mannings * area * (area / wtop) ^ (2.0 / 3.0) * Math.Sqrt(channelslope)
        ' dflow is the product-rule derivative of the flow: d1 is dA/dd, d3 is the derivative of
        ' wtop, d2 is A·R^(−1/3), and (d1/wtop − A·d3/wtop²) is dR/dd.
        d1 = bottomwidth + 2 * dtry * sideslope
        d2 = area / ((area / wtop) ^ (1.0 / 3.0))
        d3 = 2.0 * Math.Sqrt((sideslope ^ 2) + 1)
        dflow = DORLALIX_MANNING_COEFF_ENG / mannings * d1 * ((area / wtop) ^ (2.0 / 3.0)) * Math.Sqrt(channelslope) + DORLALIX_MANNING_COEFF_ENG / mannings * (2.0 / 3.0) * d2 * Math.Sqrt(channelslope) * ((d1 / wtop) - (area / (wtop ^ 2)) * d3)

    End Sub

#End Region

#Region "Writing the output file"
    ''' <summary>
    ''' Writes the printable report beside the input with the extension replaced by .out, so tc.dat
    ''' becomes tc.out; a file name with no dot gets .out appended.
    ''' </summary>
    Public Sub WriteFile(ByVal Filename As String)
        Dim Watershed, Area, FlowPath, index As Integer
        Dim JunkString As String
        Dim sw As System.IO.StreamWriter
        ' The four storm frequencies reported when a sub-area asks for all of them; FreqIndex is
        ' their count.
        Dim Frequencies() As Integer = {10, 25, 50, 100}
        Dim FreqIndex As Integer = 4
        Dim storefreq As Integer
        Dim ProgVer As ProgramVersion = New ProgramVersion()

        Dim pagebreak As String = vbFormFeed
        Watershed = 0
        Area = 0
        FlowPath = 0

        'Open output file
        index = Filename.LastIndexOf(".")
        ' A dot counts as an extension only if it comes after the last path separator, so a dot in
        ' a folder name is not cut.
        If index > Filename.LastIndexOfAny({"\"c, "/"c}) Then
            Filename = Left(Filename, index)
        End If
        Filename &= ".out"

        ' Overwrites any existing report of the same name.
        sw = New System.IO.StreamWriter(Filename)

        'Write the header
        sw.WriteLine("DORLALIX COUNTY WATERSHED PROTECTION DISTRICT")
        sw.WriteLine("TIME OF CONCENTRATION")
        JunkString = "TC Program Version: " & ProgVer.Version
        sw.WriteLine(JunkString)
        JunkString = "Project: " & ProjectName
        sw.WriteLine(JunkString)
        JunkString = "Date: " & Today
        sw.WriteLine(JunkString)
        JunkString = "Engineer: " & EngineerName
        sw.WriteLine(JunkString)
        JunkString = "Consultant: " & ConsultantName
        sw.WriteLine(JunkString)
        JunkString = "------------------------------------------------------------------------"
        sw.WriteLine(JunkString)

        'compute Tc
        ComputeTC()

        ' Results printed for ordinary sub-areas come from the ComputeTC run just above. If that
        ' run aborted, later sub-areas print the values left in their fields.
        While Watershed < NumWatersheds

            'Write the Watershed Name
            JunkString = "Watershed Name: " & Watersheds(Watershed).WatershedName
            sw.WriteLine(JunkString)
            JunkString = "------------------------------------------------------------------------"
            sw.WriteLine(JunkString)

            Area = 0
            While Area < Watersheds(Watershed).NumAreas

                ' Each sub-area after the first in a watershed starts a new page with a form feed
                ' and a repeated header.
                If Area > 0 Then
                    sw.WriteLine(pagebreak)

                    'write the standard header on each page
                    JunkString = "Project: " & ProjectName
                    sw.WriteLine(JunkString)
                    JunkString = "Date: " & Today
                    sw.WriteLine(JunkString)
                    JunkString = "Engineer: " & EngineerName
                    sw.WriteLine(JunkString)
                    JunkString = "Consultant: " & ConsultantName
                    sw.WriteLine(JunkString)
                    JunkString = "------------------------------------------------------------------------"
                    sw.WriteLine(JunkString)
                End If
                JunkString = "Sub-Area Name: " & Watersheds(Watershed).Areas(Area).AreaName
                sw.WriteLine(JunkString)

                If Watersheds(Watershed).Areas(Area).CalcAllFrequency = True Then

                    JunkString = "Computing Tc for all rainfall frequencies for sub-area " & Watersheds(Watershed).Areas(Area).AreaName & "..."
                    sw.WriteLine(JunkString)
                    JunkString = "------------------------------------------------------------------------"
                    sw.WriteLine(JunkString)
                    ' Each frequency sets this sub-area's Frequency and reruns ComputeTC for the
                    ' whole worksheet, so messages from other sub-areas can repeat. The stored
                    ' frequency is put back afterwards, while the fields keep the 100-year
                    ' results.
                    storefreq = Watersheds(Watershed).Areas(Area).Frequency
                    For index = 0 To FreqIndex - 1
                        'compute Tc for this frequency
                        Watersheds(Watershed).Areas(Area).Frequency = Frequencies(index)
                        ComputeTC()
                        ' TimeOfConc is already in minutes once ComputeTC returns.
                        JunkString = "Tc for frequency = " & FormatNumber(Frequencies(index)) & ": " & FormatNumber(Watersheds(Watershed).Areas(Area).TimeOfConc, 3) & " Minutes"
                        sw.WriteLine(JunkString)
                        JunkString = "DATA FOR SUB AREA " & Area + 1
                        sw.WriteLine(JunkString)
                        JunkString = "------------------------------------------------------------------------"
                        sw.WriteLine(JunkString)
                        Call WriteSubAreaData(sw, Watersheds(Watershed).Areas(Area))
                        JunkString = "------------------------------------------------------------------------"
                        sw.WriteLine(JunkString)

                        FlowPath = 0
                        While FlowPath < Watersheds(Watershed).Areas(Area).NumPaths
                            JunkString = "DATA FOR FLOW PATH " & FlowPath + 1
                            sw.WriteLine(JunkString)
                            JunkString = "------------------------------------------------------------------------"
                            sw.WriteLine(JunkString)
                            Call WriteFlowPathData(sw, Watersheds(Watershed).Areas(Area).Paths(FlowPath))

                            FlowPath = FlowPath + 1

                        End While
                    Next
                    Watersheds(Watershed).Areas(Area).Frequency = storefreq

                Else
                    JunkString = "Tc: " & FormatNumber(Watersheds(Watershed).Areas(Area).TimeOfConc, 3) & " Minutes"
                    sw.WriteLine(JunkString)
                    JunkString = "DATA FOR SUB AREA " & Area + 1
                    sw.WriteLine(JunkString)
                    JunkString = "------------------------------------------------------------------------"
                    sw.WriteLine(JunkString)
                    Call WriteSubAreaData(sw, Watersheds(Watershed).Areas(Area))

                    FlowPath = 0
                    While FlowPath < Watersheds(Watershed).Areas(Area).NumPaths
                        JunkString = "------------------------------------------------------------------------"
                        sw.WriteLine(JunkString)
                        JunkString = "DATA FOR FLOW PATH " & FlowPath + 1
                        sw.WriteLine(JunkString)
                        JunkString = "------------------------------------------------------------------------"
                        sw.WriteLine(JunkString)
                        Call WriteFlowPathData(sw, Watersheds(Watershed).Areas(Area).Paths(FlowPath))

                        FlowPath = FlowPath + 1

                    End While

                End If


                Area = Area + 1

            End While

            Watershed = Watershed + 1

        End While

        sw.Close()

    End Sub

    ''' <summary>
    ''' Prints one sub-area's inputs and results. Tc appears both to three decimals and rounded to
    ''' whole minutes, while the summed travel time stays in seconds.
    ''' </summary>
    Public Sub WriteSubAreaData(ByRef sw As System.IO.StreamWriter, ByRef sa As SubArea)
        Dim Jibberish As String

        Jibberish = "SUB AREA TIME OF CONCENTRATION: " & FormatNumber(sa.TimeOfConc, 3) & " min. = " & FormatNumber(sa.TimeOfConc, 0) & " min."
        sw.WriteLine(Jibberish)
        Jibberish = "------------------------------------------------------------------------"
        sw.WriteLine(Jibberish)
        Jibberish = "SUB AREA INPUT DATA"
        sw.WriteLine(Jibberish)
        Jibberish = "------------------------------------------------------------------------"
        sw.WriteLine(Jibberish)
        Jibberish = "Sub Area Name: " & sa.AreaName
        sw.WriteLine(Jibberish)
        Jibberish = "Total Area (ac): " & sa.TotArea
        sw.WriteLine(Jibberish)
        Jibberish = "Flood Zone: " & sa.FloodZone
        sw.WriteLine(Jibberish)
        Jibberish = "Rainfall Zone: " & sa.RainfallZone
        sw.WriteLine(Jibberish)
        Jibberish = "Storm Frequency (years): " & sa.Frequency
        sw.WriteLine(Jibberish)
        Jibberish = "Development Type: " & sa.DevType
        sw.WriteLine(Jibberish)
        Jibberish = "Soil Type: " & FormatNumber(sa.SoilType, 2)
        sw.WriteLine(Jibberish)
        Jibberish = "Percent Impervious: " & sa.PercImp
        sw.WriteLine(Jibberish)
        Jibberish = "SUB AREA OUTPUT"
        sw.WriteLine(Jibberish)
        Jibberish = "------------------------------------------------------------------------"
        sw.WriteLine(Jibberish)
        Jibberish = "Intensity (in/hr): " & FormatNumber(sa.Intensity, 3)
        sw.WriteLine(Jibberish)
        Jibberish = "C Total: " & FormatNumber(sa.Ctot, 3)
        sw.WriteLine(Jibberish)
        Jibberish = "Sum Q Segments (cfs): " & FormatNumber(sa.SumQSegment, 2)
        sw.WriteLine(Jibberish)
        Jibberish = "Q Total (cfs): " & FormatNumber(sa.Qtot, 2)
        sw.WriteLine(Jibberish)
        Jibberish = "Sum Percent Area (%): " & FormatNumber(sa.SumPercArea, 1)
        sw.WriteLine(Jibberish)
        Jibberish = "Sum of Flow Path Travel Times (sec): " & FormatNumber(sa.SumTravelTime, 2)
        sw.WriteLine(Jibberish)
        Jibberish = "Time of Concentration (min): " & FormatNumber(sa.TimeOfConc, 3)
        sw.WriteLine(Jibberish)

    End Sub

    ''' <summary>
    ''' Prints a flow path's inputs and computed values. The fields shown depend on FlowType, and an
    ''' unknown type prints only the common lines. TravelTime is stored in seconds and shown here in
    ''' minutes.
    ''' </summary>
    Public Sub WriteFlowPathData(ByRef sw As System.IO.StreamWriter, ByRef fp As FlowPath)
        Dim Jibberish As String
        Dim WrittenString As String

        Jibberish = "Flow Path Name: " & fp.PathName
        sw.WriteLine(Jibberish)
        Jibberish = "FLOW PATH TRAVEL TIME (min): " & FormatNumber(fp.TravelTime / 60, 4)
        sw.WriteLine(Jibberish)
        Jibberish = "Flow Type: " & fp.FlowType
        sw.WriteLine(Jibberish)
        Jibberish = "Length (ft): " & fp.Length
        sw.WriteLine(Jibberish)
        Jibberish = "Top Elevation (ft): " & fp.UpElev
        sw.WriteLine(Jibberish)
        Jibberish = "Bottom Elevation (ft): " & fp.LoElev
        sw.WriteLine(Jibberish)
        Jibberish = "Contributing Area (acres): " & fp.dblArea
        sw.WriteLine(Jibberish)
        ' PercArea is the share ComputeTC computed from the contributing areas, not a value read
        ' from the file.
        Jibberish = "Percent of Sub-Area (%): " & Format(fp.PercArea, "0.0")
        sw.WriteLine(Jibberish)

        Select Case fp.FlowType

            Case "Overland"
                Jibberish = "Overland Type: " & fp.OverlandType
                sw.WriteLine(Jibberish)
                Jibberish = "Development Type: " & fp.DevelopmentType
                sw.WriteLine(Jibberish)

            Case "Natural Channel"
                Jibberish = "Overland Type: " & fp.OverlandType
                sw.WriteLine(Jibberish)

            Case "Street"
                Jibberish = "Street Width (ft): " & fp.StreetWidth
                sw.WriteLine(Jibberish)
                Jibberish = "Curb Height (in): " & fp.CurbHeight
                sw.WriteLine(Jibberish)


            Case "Pipe"
                Jibberish = "Initial Pipe Diameter (in): " & fp.GivPipeDia
                sw.WriteLine(Jibberish)
                Jibberish = "Calculated Pipe Diameter (in): " & fp.PipeSize
                sw.WriteLine(Jibberish)
                Jibberish = "Used Pipe Diameter (in): " & fp.dblUsedDiameter
                sw.WriteLine(Jibberish)
                Jibberish = "Manning's N: " & fp.ManningsN
                sw.WriteLine(Jibberish)

            Case "Channel"
                Jibberish = "Bottom Width (ft): " & fp.BottomWidth
                sw.WriteLine(Jibberish)
                Jibberish = "Side Slope (H:V): " & fp.SideSlope
                sw.WriteLine(Jibberish)
                Jibberish = "Manning's N: " & fp.ManningsN
                sw.WriteLine(Jibberish)

            Case Else

        End Select

        ' Slope and the values below come from the last ComputeTC run, so this must be called
        ' after it.
        Jibberish = "Map Slope: " & FormatNumber(fp.Slope, 4)
        sw.WriteLine(Jibberish)

        Select Case fp.FlowType

            Case "Overland"
                Jibberish = "Effective Slope: " & FormatNumber(fp.SlopeEff, 4)
                sw.WriteLine(Jibberish)
                Jibberish = "Q for Flow Path (cfs): " & FormatNumber(fp.Qsegment, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Avg Velocity (ft/s): " & FormatNumber(fp.Vavg, 2)
                sw.WriteLine(Jibberish)
                If (fp.blnScourCheck = True) Then
                    WrittenString = "YES"
                Else
                    WrittenString = "No"
                End If
                ' Scour results apply only to undeveloped paths, the only ones Overland checks for
                ' scour.
                If fp.DevelopmentType = "Undeveloped" Then
                    Jibberish = "Passed Scour Check: " & WrittenString
                    sw.WriteLine(Jibberish)
                    Jibberish = "Scour Velocity (ft/sec): " & Format(fp.dblScourVel, "0.00")
                    sw.WriteLine(Jibberish)

                Else
                    Jibberish = "Passed Scour Check: N/A"
                    sw.WriteLine(Jibberish)
                End If
            Case "Natural Channel"
                Jibberish = "Effective Slope: " & FormatNumber(fp.SlopeEff, 4)
                sw.WriteLine(Jibberish)
                Jibberish = "Q for Flow Path (cfs): " & FormatNumber(fp.Qsegment, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Top (cfs): " & FormatNumber(fp.Qtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Bottom (cfs): " & FormatNumber(fp.Qbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Velocity Top (ft/s): " & FormatNumber(fp.Vtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Velocity Bottom (ft/s): " & FormatNumber(fp.Vbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Avg Velocity (ft/s): " & FormatNumber(fp.Vavg, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Wave Velocity (ft/s): " & FormatNumber(fp.Vwave, 2)
                sw.WriteLine(Jibberish)

            Case "Street"
                Jibberish = "Q for Flow Path (cfs): " & FormatNumber(fp.Qsegment, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Top (cfs): " & FormatNumber(fp.Qtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Bottom (cfs): " & FormatNumber(fp.Qbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Velocity Top (ft/s): " & FormatNumber(fp.Vtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Velocity Bottom (ft/s): " & FormatNumber(fp.Vbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Avg Velocity (ft/s): " & FormatNumber(fp.Vavg, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Wave Velocity (ft/s): " & FormatNumber(fp.Vwave, 2)
                sw.WriteLine(Jibberish)

            Case "Pipe"
                Jibberish = "Q for Flow Path (cfs): " & FormatNumber(fp.Qsegment, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Top (cfs): " & FormatNumber(fp.Qtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Bottom (cfs): " & FormatNumber(fp.Qbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Avg Velocity (ft/s): " & FormatNumber(fp.Vavg, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Wave Velocity (ft/s): " & FormatNumber(fp.Vwave, 2)
                sw.WriteLine(Jibberish)

            Case "Channel"
                Jibberish = "Q for Flow Path (cfs): " & FormatNumber(fp.Qsegment, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Top (cfs): " & FormatNumber(fp.Qtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Q Bottom (cfs): " & FormatNumber(fp.Qbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Velocity Top (ft/s): " & FormatNumber(fp.Vtop, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Velocity Bottom (ft/s): " & FormatNumber(fp.Vbottom, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Avg Velocity (ft/s): " & FormatNumber(fp.Vavg, 2)
                sw.WriteLine(Jibberish)
                Jibberish = "Wave Velocity (ft/s): " & FormatNumber(fp.Vwave, 2)
                sw.WriteLine(Jibberish)

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' After a complete ComputeTC run, shows a message for each pipe path whose entered diameter is
    ''' below the size Pipe calculated; Pipe has already used the calculated size for those paths.
    ''' </summary>
    Public Sub PipeWarning()

        Dim Watershed As Integer = 0
        Dim Area As Integer = 0
        Dim Path As Integer = 0

        While Watershed < NumWatersheds
            Area = 0
            While Area < Watersheds(Watershed).NumAreas
                Path = 0
                While Path < Watersheds(Watershed).Areas(Area).NumPaths

                    If Watersheds(Watershed).Areas(Area).Paths(Path).FlowType = "Pipe" Then
                        'Check to see if the given pipe is too small.
                        If Watersheds(Watershed).Areas(Area).Paths(Path).GivPipeDia < Watersheds(Watershed).Areas(Area).Paths(Path).PipeSize Then
                            MsgBox("Given pipe size of Watershed - " & Watersheds(Watershed).WatershedName & ", Area - " & Watersheds(Watershed).Areas(Area).AreaName & ", Subarea - " & Watersheds(Watershed).Areas(Area).Paths(Path).PathName & " was too small.  The calculated size of " & Watersheds(Watershed).Areas(Area).Paths(Path).PipeSize & " in. was used.")
                        End If
                    End If

                    Path = Path + 1
                End While

                Area = Area + 1
            End While
            Watershed = Watershed + 1
        End While


    End Sub
#End Region

End Module
