''' <summary>
''' Holds one error record of severity, number, owner, location name and message, and turns the
''' severity into text for display. ToString joins state, owner, "Err" plus the number, a "Loc:"
''' field passed through utils.FillString with 9, and the message, separated by tabs.
''' </summary>
Public Class CError
    Public intState As ERROR_TYPE
    Public intErrorNumber As Integer
    Public strOwner As String
    Public strName As String
    Public strError As String
    ''' <summary>
    ''' Values rise with severity; CErrorList compares them with &gt; to keep the highest seen.
    ''' </summary>
    Public Enum ERROR_TYPE As Byte
        INFO = 1
        CAUTION = 2
        WARNING = 3
        FATAL = 4
    End Enum
    Public Function GetErrorState() As String
        Select Case intState
            Case ERROR_TYPE.CAUTION
                Return ("Caution")
            Case ERROR_TYPE.FATAL
                Return ("Fatal")
            Case ERROR_TYPE.INFO
                Return ("Info")
            Case ERROR_TYPE.WARNING
                Return ("Warning")
            Case Else
                Return ("Unknown")
        End Select
    End Function
    Public Overrides Function ToString() As String
        Dim strState As String
        Dim strName As String
        Dim utils As New CUtils
        Select Case intState
            Case ERROR_TYPE.CAUTION
                strState = "Caution"
            Case ERROR_TYPE.FATAL
                strState = "Fatal"
            Case ERROR_TYPE.INFO
                strState = "Info"
            Case ERROR_TYPE.WARNING
                strState = "Warning"
            Case Else
                strState = "Unknown"
        End Select
        ' strName must not be Nothing here since its Length is read; an empty name prints as "Loc:
        ' Unknown".
        If Me.strName.Length > 0 Then
            strName = "Loc: " & Me.strName
        Else
            strName = "Loc: Unknown"
        End If
        Return strState & vbTab & strOwner & vbTab & "Err" & Me.intErrorNumber.ToString & vbTab & utils.FillString(strName, 9, True) & vbTab & strError
    End Function
End Class
