Partial Public Class COpsRouting
    Inherits LorroLin.COperationBase
    Public intType As Short 'Routing type
    Public intLength As Long  'length of routing
    Public dblSlope As Double 'Routing slope, decp
    Public intMaxVel As Integer 'Max velocity in ft/sec
    Public intMaxDepth As Integer 'Max depth in feet*10
    Public dblDiameter As Double 'Diameter in feet for pipes
    Public intWidth As Long 'Routing width in feet
    Public blnForceStreet As Boolean 'True if flows are forced to remain onthe street on 40' roads
    Public dblDepth As Double 'Calculated depth for the output
    Public dblSideProj As Double 'Side slope projection (run per feet rise)
    Public dblSideN As Double 'Side manning's N-value
    Public dblBottomN As Double 'Bottom manning's N-value

    Public Sub New()
        intType = 1
        intLength = 0
        dblDiameter = 0
        intWidth = 0
        dblSlope = 0
        dblBottomN = 0.014
        dblSideN = 0.014
        dblSideProj = 0
        intMaxDepth = 0
        intMaxVel = 0
        blnForceStreet = False
    End Sub
    ''' <summary>
    ''' If pRout is Nothing, every field keeps its type default of zero, not the defaults from
    ''' New(). dblDepth is never copied.
    ''' </summary>
    Public Sub New(ByVal pRout As COpsRouting)
        If pRout Is Nothing Then Return
        With pRout
            Me.intType = .intType
            Me.intLength = .intLength
            Me.dblDiameter = .dblDiameter
            Me.intWidth = .intWidth
            Me.dblSlope = .dblSlope
            Me.dblBottomN = .dblBottomN
            Me.dblSideN = .dblSideN
            Me.dblSideProj = .dblSideProj
            Me.intMaxDepth = .intMaxDepth
            Me.intMaxVel = .intMaxVel
            Me.blnForceStreet = .blnForceStreet
        End With
    End Sub

    Public Overrides Function ToString() As String
        Return "ROUTING / " & Me.GetTypeText & " / Len: " & Me.intLength.ToString
    End Function
    ''' <summary>
    ''' Codes outside 0-6 return an empty string.
    ''' </summary>
    Public Function GetTypeText() As String
        Select Case Me.intType
            Case 0
                Return "Machine"
            Case 1
                Return "Mountain"
            Case 2
                Return "Valley"
            Case 3
                Return "40' Road"
            Case 4
                Return "Pipe"
            Case 5
                Return "Rect/Trap"
            Case 6
                Return "Max Vel/Depth"
            Case Else
                Return ""
        End Select

    End Function 'Returns text identifier 
    Public Function Validate(ByVal strid As String) As Boolean
        'Validates the routing parameters.  Any errors are added to the pErrors object.
        Me.pErrors.Clear()
        'Check diameter
        If Me.intType = 4 Then
            'Pipe
            If Me.dblDiameter > 0 Then
                ' Any positive diameter triggers this warning, because zero means the pipe is
                ' auto-sized.
                Me.pErrors.AddError(CError.ERROR_TYPE.WARNING, 1101, "ROUTING", strid.Trim, "Pipe diameter was specified.  Unrealistic velocities may result.  Use Auto-pipe size instead.")
            End If
            If Me.dblDiameter > 8 Then
                Me.pErrors.AddError(CError.ERROR_TYPE.WARNING, 1102, "ROUTING", strid.Trim, "Pipe sizes are valid up to 8 feet.  This size may be an error.")
            End If
        ElseIf Me.intType = 3 Then
            '40' road
            If Me.blnForceStreet = True Then
                Me.pErrors.AddError(CError.ERROR_TYPE.WARNING, 1103, "ROUTING", strid.Trim, "Forcing all flows to remain in a 40' Road.  May lead to unrealistic flows on road.")
            End If
        End If
        'Check length
        If Me.intLength > 9999 Then
            Me.pErrors.AddError(CError.ERROR_TYPE.WARNING, 1104, "ROUTING", strid.Trim, "Length of routing reach is 10,000 feet or longer.")
        End If
        'Check slope
        If Me.dblSlope <= 0 Or Me.dblSlope >= 1 Then
            ' Slope must lie strictly between 0 and 1. This is logged as an error, not a warning.
            Me.pErrors.AddError(CError.ERROR_TYPE.FATAL, 1105, "ROUTING", strid.Trim, "Routing slope should be greater than 0 and less than 1.")
        End If
        ' Always returns True, even when errors were logged, so callers must inspect pErrors to
        ' see whether the reach is usable.
        Return True
    End Function
    Public Function CreateCard(ByVal intPart As Integer) As String
        'Creates a hydrograph card for the operations file.  
        Dim strCard As String
        ' Stays empty for any part other than 1 or 2, and for part 2 on types other than 5 and 6.
        CreateCard = ""
        If intPart = 1 Then
            If Me.intType = 0 Then
                strCard = " "  'Machine routing
            Else
                ' The type code is converted to a single character for codes 1-6. Machine routing
                ' (0) gets a blank in that column instead of "0".
                strCard = Me.intType
            End If
            ' Length fills five digits. A length above 99999 widens the field and shifts every
            ' later column, while Validate only warns above 9999.
            strCard = strCard & Format(Me.intLength, "00000") 'Length of card & type
            ' Slope is written as six digits, scaled by 100000 and rounded by Format. For example,
            ' 0.0125 becomes 001250.
            strCard = strCard & Format(Me.dblSlope * 100000, "000000") 'Slope in 10ths of a % * 1000
            If Me.intType = 5 Or Me.intType = 6 Then
                'Rectangular or trapezoidal
                If Me.dblSideProj > 0 Then
                    ' Side projection is scaled by 100, so 2.5 becomes 250. Values of 10 or more
                    ' produce four digits.
                    strCard = strCard & Format(Me.dblSideProj * 100, "000") 'Side slope projection in feet
                Else
                    strCard = strCard & "   " 'Rectangular
                End If
            Else
                strCard = strCard & "   "
            End If
            If Me.intType = 3 Then
                'Forcing all routings to remain in the street
                If Me.blnForceStreet = True Then
                    strCard = strCard & "   1  " 'Forcing routing to the street
                Else
                    strCard = strCard & "      " 'Not forcing routing to the street
                End If
            ElseIf Me.intType = 4 Then
                'Forcing pipe diameters
                If Me.dblDiameter <= 0 Then
                    strCard = strCard & "      " 'Pipe diameter not specified
                Else
                    ' Diameter is scaled by 100, so 3.5 feet becomes 000350. A zero or negative
                    ' diameter leaves the field blank for auto-sizing.
                    strCard = strCard & Format(Me.dblDiameter * 100, "000000")
                End If
            ElseIf Me.intType = 5 Or Me.intType = 6 Then
                'Specifying dimensions for a rect or trap routing
                If Me.intWidth <= 0 Then
                    strCard = strCard & "      "
                Else
                    ' Width is scaled by 100, so 12 feet becomes 001200.
                    strCard = strCard & Format((Me.intWidth * 100), "000000")
                End If
            Else
                strCard = strCard & "      "
            End If
            CreateCard = strCard
        ElseIf intPart = 2 Then
            'Part 2 contains the n-values for rectangular / trapezoidal routings
            If Me.intType = 5 Or Me.intType = 6 Then
                Dim intTemp As Integer
                ' An n-value of 0.014 scales to 14 and is left blank, matching the default set in
                ' New(). Other values fill three digits, so 0.013 becomes 013.
                intTemp = CInt(Me.dblBottomN * 1000)
                If intTemp = 14 Then
                    strCard = "   "
                Else
                    strCard = Format(intTemp, "000") 'Bottom n-value * 1000
                End If
                intTemp = CInt(Me.dblSideN * 1000)
                If intTemp = 14 Then
                    strCard = strCard & "   "
                Else
                    strCard = strCard & Format(intTemp, "000")
                End If
                CreateCard = strCard
                If Me.intType = 6 Then
                    'Adding depth / velocity information
                    If Me.intMaxDepth = 13 Then
                        'charathizitc of the mapping program
                        strCard = "  "
                    Else
                        ' A maximum depth of 13 is written as two blanks. Any other value fills
                        ' two digits, in feet*10.
                        strCard = Format(Me.intMaxDepth, "00")
                    End If
                    ' Maximum velocity fills two digits. Values above 99 widen the card.
                    strCard = strCard & Format(Me.intMaxVel, "00")
                    CreateCard = CreateCard & strCard
                End If
            End If

        End If
    End Function 'Creates the operations card for GALRERIX.DAT 
    Public Function GetDetail() As String
        Dim strTemp, strCRLF As String
        ' Each detail ends with a line break so summaries can be concatenated.
        strCRLF = vbCrLf
        GetDetail = ""
        strTemp = " Length: " & Me.intLength & " Slope: " & Format(Me.dblSlope, "0.00000")
        Select Case Me.intType
            Case 0
                GetDetail = "Machine Routing: " & strTemp
            Case 1
                GetDetail = "Natural Mountain: " & strTemp
            Case 2
                GetDetail = "Natural Valley: " & strTemp
            Case 3
                GetDetail = "40' Road: " & strTemp
                If Me.blnForceStreet = True Then
                    GetDetail = GetDetail & " (FORCE)"
                End If
            Case 4
                GetDetail = "Pipe: " & strTemp
                If Me.dblDiameter <= 0 Then
                    strTemp = " Diameter: Auto"
                Else
                    strTemp = " Diameter: " & Format(Me.dblDiameter, "0.00")
                End If
                GetDetail = GetDetail & strTemp
            Case 5, 6
                If Me.dblSideProj = 0 Then
                    GetDetail = "Rectangular: " & strTemp
                Else
                    GetDetail = "Trapezoidal: " & strTemp & " Side Slope: " & Format(Me.dblSideProj, "0.0000")
                End If
                If Me.intWidth <= 0 Then
                    strTemp = " Width: Auto"
                Else
                    strTemp = " Width: " & Me.intWidth
                End If
                GetDetail = GetDetail & strTemp
                If Me.intType = 6 Then 'Velocity/Depth
                    GetDetail = GetDetail & "  Max Velocity: " & Me.intMaxVel
                End If

        End Select
        GetDetail = GetDetail & strCRLF
    End Function 'Returns details for this operation type
End Class
