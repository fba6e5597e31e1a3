''' <summary>
''' Holds the inputs and computed results for one flow segment, and edits them from label/value
''' string pairs. Instances live in TcEngine.Watersheds(ws).Areas(sa).Paths, a dense array whose
''' count is NumPaths. DeleteFlowPath and the "Bottom Elevation" edit work on that shared array
''' instead of only on Me. ValidateKeyPress filters keystrokes for the same labels that SetVariable
''' later parses, so the two Select blocks must stay in step. FlowType decides whether a "Width"
''' entry reaches StreetWidth or BottomWidth in both methods.
''' </summary>
Friend Class FlowPath
    Public PathName As String = "FlowPath"
    Public FlowType As String
    ''' <summary>
    ''' With these defaults a new segment drops 10 units (110 to 100) over a 200-unit length.
    ''' </summary>
    Public Length As Double = 200
    Public UpElev As Double = 110
    Public LoElev As Double = 100
    Public dblArea As Double = 0
    Public PercArea As Double = 0

    Public OverlandType As String = "Valley"
    Public DevelopmentType As String = "Undeveloped"

    Public GivPipeDia As Double = 18
    Public ManningsN As Double = 0.04
    Public SideSlope As Double = 1
    ''' <summary>
    ''' StreetWidth and CurbHeight are Doubles, but SetVariable fills them through CInt, so after an
    ''' edit they hold whole numbers only.
    ''' </summary>
    Public StreetWidth As Double = 32
    Public CurbHeight As Double = 6
    Public BottomWidth As Double = 15
    Public PipeSize As Double = 15

    ''' <summary>
    ''' From here down the fields hold results. ClearVariables zeroes most of them but leaves
    ''' Qsegment, blnScourCheck and dblScourVel as they are.
    ''' </summary>
    Public Qsegment As Double = 0
    Public Slope As Double = 0
    Public SlopeEff As Double = 0
    Public Qtop As Double = 0
    Public Qbottom As Double = 0
    Public Vtop As Double = 0
    Public Vbottom As Double = 0
    Public Vavg As Double = 0
    Public Vwave As Double = 0
    Public TravelTime As Double = 0
    Public dblUsedDiameter As Double = 0
    Public blnScourCheck As Boolean
    Public dblScourVel As Double

    ''' <summary>
    ''' Index 0 makes an overland segment and any other index makes a street segment. "Channel" can
    ''' only be set later through SetVariable's "Type" key.
    ''' </summary>
    Public Sub New(ByVal intIndex As Integer)

        If intIndex = 0 Then
            Me.FlowType = "Overland"
        Else
            Me.FlowType = "Street"
        End If

    End Sub

    ''' <summary>
    ''' Only result fields are reset; inputs such as Length, elevations and geometry keep their
    ''' values.
    ''' </summary>
    Public Sub ClearVariables()
        Slope = 0
        SlopeEff = 0
        Qtop = 0
        Qbottom = 0
        Vtop = 0
        Vbottom = 0
        Vavg = 0
        Vwave = 0
        TravelTime = 0
        dblUsedDiameter = 0
    End Sub
    ''' <summary>
    ''' Acts on the shared TcEngine arrays, so any instance can remove path fp of sub-area sb in
    ''' watershed ws. Example: with NumPaths = 4 and fp = 1, Paths(1) takes Paths(2) and Paths(2)
    ''' takes Paths(3). Paths(3) then becomes Nothing and NumPaths drops to 3. For fp = 3 the loop
    ''' body never runs and only the last slot is cleared.
    ''' </summary>
    Public Sub DeleteFlowPath(ByVal ws As Long, ByVal sb As Long, ByVal fp As Long)

        ' The later paths move down one slot, so the array stays dense and in tree order.
        Dim ifp As Long
        For ifp = fp To TcEngine.Watersheds(ws).Areas(sb).NumPaths - 2
            TcEngine.Watersheds(ws).Areas(sb).Paths(ifp) = TcEngine.Watersheds(ws).Areas(sb).Paths(ifp + 1)
        Next
        TcEngine.Watersheds(ws).Areas(sb).Paths(TcEngine.Watersheds(ws).Areas(sb).NumPaths - 1) = Nothing
        TcEngine.Watersheds(ws).Areas(sb).NumPaths -= 1
    End Sub
    ''' <summary>
    ''' Dispatches on the display label. A numeric field whose text fails IsNumeric shows a message
    ''' box and keeps its old value, and an unknown label changes nothing. The ws, sa and fp indexes
    ''' are read only by "Bottom Elevation", which needs them to point at this path.
    ''' </summary>
    Public Sub SetVariable(strVar As String, strValue As String, Optional ws As Integer = -1, Optional sa As Integer = -1, Optional fp As Integer = -1)

        Select Case strVar
            Case "Name"
                PathName = strValue
            Case "Type"
                FlowType = strValue
            Case "Length"
                ' IsNumeric guards CDbl, so text like "1.2.3" gives a message instead of a
                ' conversion exception.
                If IsNumeric(strValue) Then
                    Length = CDbl(strValue)
                Else
                    MsgBox("'Length' needs to be of type single.")
                End If
            Case "Top Elevation"
                If IsNumeric(strValue) Then
                    UpElev = CDbl(strValue)
                Else
                    MsgBox("'Top Elevation' should be of type Single.")
                End If
            Case "Bottom Elevation"
                If IsNumeric(strValue) Then
                    LoElev = CDbl(strValue)
                    ' Keeps the chain of segments continuous by making the next path's top equal
                    ' this path's bottom. Example: with fp = 0 and NumPaths = 3, Paths(1).UpElev
                    ' becomes LoElev; with fp = 2, the last path, nothing is copied. A "Top
                    ' Elevation" edit does not push back to the previous path.
                    If fp < TcEngine.Watersheds(ws).Areas(sa).NumPaths - 1 Then
                        TcEngine.Watersheds(ws).Areas(sa).Paths(fp + 1).UpElev = LoElev
                    End If
                Else
                    MsgBox("'Bottom Elevation' value needs to be of type Single.")
                End If
            ' No range is enforced, so a value above 100 is stored as typed.
            Case "% of Sub-area"
                If IsNumeric(strValue) Then
                    PercArea = CDbl(strValue)
                Else
                    MsgBox("'% of Sub-area' value needs to be of type Single.")
                End If

            Case "Overland Type"
                OverlandType = strValue
            Case "Development Type"
                DevelopmentType = strValue
            Case "Diameter"
                If IsNumeric(strValue) Then
                    GivPipeDia = CDbl(strValue)
                Else
                    MsgBox("'Diameter' should be of type Single.")
                End If
            Case "Mannings"
                If IsNumeric(strValue) Then
                    ManningsN = CDbl(strValue)
                Else
                    MsgBox("'Mannings' should be of type Single.")
                End If
            Case "Side Slope"
                If IsNumeric(strValue) Then
                    SideSlope = CDbl(strValue)
                Else
                    MsgBox("'Side Slope' should be of type Single.")
                End If
            Case "Width"
                ' Width goes to StreetWidth or BottomWidth by FlowType. For an "Overland" path the
                ' entry is dropped without any message.
                If FlowType = "Street" Then
                    If IsNumeric(strValue) Then
                        ' CInt rounds to the nearest whole number, so pasted text "32.6" stores
                        ' 33.
                        StreetWidth = CInt(strValue)
                    Else
                        MsgBox("'Width' should be of type Integer.")
                    End If
                ElseIf FlowType = "Channel" Then
                    If IsNumeric(strValue) Then
                        BottomWidth = CDbl(strValue)
                    Else
                        MsgBox("'Width' should be of type Single.")
                    End If
                End If

            Case "Curb"
                If IsNumeric(strValue) Then
                    ' Uses the same rounding as street width, which is why ValidateKeyPress blocks
                    ' "." for this field.
                    CurbHeight = CInt(strValue)
                Else
                    MsgBox("'Curb' should be of type Integer.")
                End If
            Case "Contributing Area"
                If IsNumeric(strValue) Then
                    dblArea = CDbl(strValue)
                Else
                    MsgBox("'Area' should be a decimal number.")
                End If
        End Select


    End Sub


    ''' <summary>
    ''' True marks a key to reject. Numeric fields accept digits, ".", Backspace and Escape.
    ''' Street width and Curb also block "." to match their integer conversion. A field not listed
    ''' here, or Width on a flow type other than Street or Channel, returns False.
    ''' </summary>
    Public Function ValidateKeyPress(strVar As String, ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean

        ' Each branch returns the rejection flag and never changes e. The caller must act on the
        ' result itself, for example by setting e.Handled.
        Select Case strVar
            Case "Name"
                ' Letters, digits, spaces and control keys pass; only characters .NET classes as
                ' punctuation or symbols are rejected.
                If Char.IsPunctuation(e.KeyChar) Or Char.IsSymbol(e.KeyChar) Then
                    Return True
                Else
                    Return False
                End If
            Case "Type"
                ' The "!" to "@" range includes the digits as well as most ASCII punctuation, so
                ' digits cannot be typed into Type. Letters, space and the backquote, which falls
                ' between "_" and "{", still pass.
                If (e.KeyChar >= "!" And e.KeyChar <= "@") Or
                    (e.KeyChar >= "[" And e.KeyChar <= "_") Or
                    (e.KeyChar >= "{" And e.KeyChar <= "~") Then
                    Return True
                Else
                    Return False
                End If
            Case "Length"
                ' Rejects any key outside 0-9 other than ".", Backspace and Escape, so "-" and "e"
                ' cannot be typed and negatives are impossible. A second "." is not blocked here;
                ' SetVariable's IsNumeric check catches text like "1.2.3".
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Top Elevation"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Bottom Elevation"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Contributing Area"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "% of Sub-area"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Development Type"
                ' Uses the same range filter as "Type", so digits are rejected here too.
                If (e.KeyChar >= "!" And e.KeyChar <= "@") Or
                    (e.KeyChar >= "[" And e.KeyChar <= "_") Or
                    (e.KeyChar >= "{" And e.KeyChar <= "~") Then
                    Return True
                Else
                    Return False
                End If
            Case "Overland Type"
                ' Uses the same range filter as "Type" and "Development Type".
                If (e.KeyChar >= "!" And e.KeyChar <= "@") Or
                    (e.KeyChar >= "[" And e.KeyChar <= "_") Or
                    (e.KeyChar >= "{" And e.KeyChar <= "~") Then
                    Return True
                Else
                    Return False
                End If
            Case "Diameter"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Mannings"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Side Slope"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If
            Case "Width"
                ' Street width uses the numeric test without "." because SetVariable converts it
                ' with CInt, while channel width keeps "." because it is converted with CDbl.
                If FlowType = "Street" Then
                    If (e.KeyChar < "0" Or e.KeyChar > "9") And
                        e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                        Return True
                    Else
                        Return False
                    End If
                ElseIf FlowType = "Channel" Then
                    If (e.KeyChar < "0" Or e.KeyChar > "9") And e.KeyChar <> "." And
                        e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Case "Curb"
                If (e.KeyChar < "0" Or e.KeyChar > "9") And
                    e.KeyChar <> "DEL" And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> ChrW(Keys.Escape) Then
                    Return True
                Else
                    Return False
                End If

        End Select

    End Function


End Class
