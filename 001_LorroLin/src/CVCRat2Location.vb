Imports LorroLin.CError

''' <summary>
''' Decodes and maintain a GalreRix 2.4 location.
''' </summary>
''' <remarks></remarks>
Public Class CVCRat2Location
    Inherits GalreRix2

    Public strBank2 As String       '2nd bank position (L,R,C)
    Public strSoil As String        'Soil Type
    Public intImp As Integer        'Percent Impervious
    Public intArea As Integer       'Drainage Area
    Public intTC As Integer         'Time of Concentration
    Public strStorm As String       'Storm Frequency
    Public strZone As String        'Storm Map Zone (A,J-L)
    Public dblRain As Double        'Rainfall Intensity
    Public intRout As Int16         'Routing Format
    Public intLen As Long           'Channel Length
    Public intStorm As Integer      'Time of Peak Discharge Actual Storm Length
    Public dblSlope As Double       'Slope in ft/ft
    Public dblProj As Double        'projection of the initial subarea boundary onto a horizontal surface
    Public dblWidth As Double       'Channel Top Width
    Public intPeak As Long          'Peak Discharge in ft^3/s
    Public strPeak As String        'Print Peak (Y/N)
    Public strDays As String        'Print Duration Times (Y/N)
    Public strHydroPrint As String  'Print Hydrograph (Y/N)
    Public strConfPrint As String   'Print Conflow Corrected Hydrograph (Y/N)
    Public strClear As String       'Initialize (D to initialize any other characters)
    Public strHeader As String      'Adds code to the header (Y/N)
    Public strHydroImport As String 'Import (Y/N)
    Public strAerialRed As String   'Aerial Warming Reduction option (Y/N)
    Public dblNBot As Double        'Manning's N for the bottom of the channel
    Public dblNSides As Double      'Manning's N for the sides of the channel
    Public intMaxDepth As Integer   'Maximum depth of flow
    Public intMaxVel As Integer     'Major velocity

    Private strMapJ As String       'Storm Map for the J Subareas, set via options

    ''' <summary>
    ''' Decodes a GalreRix 2 Location Record.
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <remarks></remarks>
    Public Sub Decode(ByVal strData As String)

        Dim strTest As String
        Dim u As New CUtils

        ' Any failing conversion jumps to the catch, so the later fields keep their earlier
        ' values. Fields already read stay set.
        Try
            ' The last field read ends at index 77, so the record must be at least that long for
            ' Substring not to throw.
            strData = u.FillString(strData, 77, True)   'Verify String is longenuff

            ' A blank subarea number throws and ends the decode with a single error.
            intSubarea = CInt(strData.Substring(9, 5).Trim)              'Subarea Number
            strBank = strData.Substring(14, 1).Trim                      '1st bank position (L,R,C)
            strBank2 = strData.Substring(15, 1).Trim                     '2nd bank position (L,R,C)
            strSoil = strData.Substring(16, 3).Trim                      'Soil Type

            strTest = strData.Substring(19, 3)                          'Percent Impervious
            strTest = u.ReplaceBlank(strTest, "0")
            ' A non-numeric field is skipped and the member keeps its prior value. The same holds
            ' for each numeric field below.
            If IsNumeric(strTest) Then intImp = CInt(strTest)

            strTest = strData.Substring(22, 4)                          'Drainage Area
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intArea = CInt(strTest)

            strTest = strData.Substring(26, 2)                          'Time of Concentration
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intTC = CInt(strTest)

            strStorm = strData.Substring(28, 3)                         'Storm Frequency
            RemapStorm(strStorm)

            strTest = strData.Substring(31, 1)                          'Routing Format
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intRout = CInt(strTest)

            strTest = strData.Substring(32, 5)                          'Channel Length
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intLen = CInt(strTest)

            strTest = strData.Substring(37, 6)                          'Slope in ft/ft
            strTest = u.ReplaceBlank(strTest, "0")
            ' Six digits with five implied decimals: "000125" gives 0.00125.
            If IsNumeric(strTest) Then dblSlope = CLng(strTest) / 100000

            strTest = strData.Substring(43, 3)                          'Projection
            strTest = u.ReplaceBlank(strTest, "0")
            ' Two implied decimals: "150" gives 1.5.
            If IsNumeric(strTest) Then dblProj = CInt(strTest) / 100

            strTest = strData.Substring(46, 6)                          'Channel Top Width
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then
                ' A blank or zero width is stored as -1, not 0. Otherwise it has two implied
                ' decimals: "002550" gives 25.5.
                If CInt(strTest) = 0 Then
                    dblWidth = -1
                Else
                    dblWidth = CInt(strTest) / 100
                End If

            End If

            strTest = strData.Substring(52, 7)                          'Peak Discharge in ft^3/s
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intPeak = CLng(strTest)

            strPeak = strData.Substring(59, 1).Trim()                   'Print Peak (Y/N)
            strDays = strData.Substring(60, 1).Trim()                   'Print Duration Times (Y/N)
            strHydroPrint = strData.Substring(61, 1).Trim()             'Print Hydrograph (Y/N)
            strConfPrint = strData.Substring(62, 1).Trim()              'Print Conflow Corrected Hydrograph (Y/N)

            strClear = strData.Substring(63, 1).Trim()                  'Initialize (D to initialize any other characters)
            ' G is treated the same as a blank column.
            If strClear = "G" Then strClear = ""
            strHeader = strData.Substring(64, 1).Trim                   'Adds code to the header (Y/N)
            strHydroImport = strData.Substring(65, 1).Trim()            'Import Hydrograph (Y/N) (N)
            strAerialRed = strData.Substring(66, 1).Trim()              'Aerial Warming Reduction option (Y/N)

            ' there is an undocumented sub-routine set-up in the T01/Tabulate subroutine, which allows for the Manning's N values to be chosen:
            strTest = strData.Substring(67, 3)                          'Manning's N for the bottom of the channel
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then
                ' A blank or zero value gives 0.014. Otherwise it has three implied decimals:
                ' "013" gives 0.013. The sides field below follows the same rule.
                If CInt(strTest) = 0 Then
                    dblNBot = 0.014
                Else
                    dblNBot = CInt(strTest) / 1000
                End If
            End If

            strTest = strData.Substring(70, 3)                          'Manning's N for the sides of the channel
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then
                If CInt(strTest) = 0 Then
                    dblNSides = 0.014
                Else
                    dblNSides = CInt(strTest) / 1000
                End If

            End If

            strTest = strData.Substring(73, 2)                          'Maximum depth of flow
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intMaxDepth = CInt(strTest)

            strTest = strData.Substring(75, 2)               'Major velocity
            strTest = u.ReplaceBlank(strTest, "0")
            If IsNumeric(strTest) Then intMaxVel = CInt(strTest)

        Catch ex As Exception
            ' The key is the subarea number plus both bank codes. If the subarea did not parse,
            ' that number holds its earlier value.
            pErrors.AddError(ERROR_TYPE.FATAL, 357, "IMPORT 006", CStr(intSubarea) & strBank & strBank2, "Unknown 006 Decode Error: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets intStorm and strZone only. The strStorm member keeps the raw code even when the storm
    ''' is remapped. Expects a code of at least one character, such as "K50".
    ''' </summary>
    Public Sub RemapStorm(ByVal strStorm As String)

        ' Reset first so that a non-numeric code leaves no storm and no zone.
        intStorm = 0
        strZone = ""

        Dim strTemp As String = strStorm.Substring(1)

        If IsNumeric(strTemp) Then              'If Numeric, then is a T-year (1-25) Storm
            Dim intTemp As Integer = CInt(strTemp)             'Retrive T-Value

            strTemp = strStorm.Substring(0, 1).ToUpper  'Retrieve Storm Location (A,J-L)

            ' Codes 97, 98 and 99 must carry A, B and C. A wrong letter is replaced with a
            ' warning, and T01 becomes K50.
            If intTemp = 97 And strTemp <> "A" Then     'Verify if match
                pErrors.AddError(ERROR_TYPE.WARNING, 358, "IMPORT 006", CStr(intSubarea) & strBank & strBank2, "Storm: " & strStorm & " is not a valid GalreRix 2.2 Storm.  Remapping storm to A97.")
                strTemp = "A"
            ElseIf intTemp = 98 And strTemp <> "B" Then
                pErrors.AddError(ERROR_TYPE.WARNING, 359, "IMPORT 006", CStr(intSubarea) & strBank & strBank2, "Storm: " & strStorm & " is not a valid GalreRix 2.2 Storm.  Remapping storm to B98.")
                strTemp = "B"
            ElseIf intTemp = 99 And strTemp <> "C" Then
                pErrors.AddError(ERROR_TYPE.WARNING, 360, "IMPORT 006", CStr(intSubarea) & strBank & strBank2, "Storm: " & strStorm & " is not a valid GalreRix 2.2 Storm.  Remapping storm to C99.")
                strTemp = "C"
            ElseIf intTemp = 1 And strTemp = "T" Then
                pErrors.AddError(ERROR_TYPE.WARNING, 361, "IMPORT 006", CStr(intSubarea) & strBank & strBank2, "T01 Storm is not supported in GalreRix 2.5.  Remapping storm to K50.")
                strTemp = "K"
                intTemp = 50
            End If

            ' Only 10, 25, 50 and 96 to 99 set a storm, and 96 to 99 all mean 100. Any other
            ' number leaves 0.
            Select Case intTemp
                Case 25
                    intStorm = intTemp
                Case 10
                    intStorm = intTemp
                Case 97, 98, 99, 96
                    intStorm = 100
                Case 50
                    intStorm = intTemp
            End Select

            ' A and J take the zone set by SetJZone, so it must be called before Decode. B maps to
            ' K, C to L and D to J. Other letters leave the zone blank.
            Select Case strTemp
                Case "A"
                    strZone = strMapJ
                Case "J"
                    strZone = strMapJ
                Case "K", "L"
                    strZone = strTemp
                Case "B"
                    strZone = "K"
                Case "C"
                    strZone = "L"
                Case "D"
                    strZone = "J"
            End Select

        End If
    End Sub

    Public Sub SetJZone(ByVal strJZone As Object)
        strMapJ = CStr(strJZone)
    End Sub

End Class
