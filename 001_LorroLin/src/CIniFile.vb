' Holds program settings and reads and writes them as key=value lines in a fixed-name ini file in
' the application's startup folder. LoadIniFile first resets every property through ClearValues,
' then overwrites those whose keys appear in the file. SaveFile writes the same keys back and
' keeps the rain-file path in its raw %APPPATH% form while that form still expands to the current
' location.
Imports System.IO

Public Class CIniFile
    ''' <summary>
    ''' Raw sVCRain value as read, which may contain the %APPPATH% token; strVCRainFileLoc holds the
    ''' expanded path. ClearValues does not reset this field.
    ''' </summary>
    Private strVCRainFile As String
    Public Property strVCRainFileLoc As String = ""
    Public Property strEditorPath As String = ""
    Public Property strWorkDir As String = ""
    Public Property strJZone As String = "J"
    Public Property blnDebug As Boolean = False
    Public Property blnOverride As Boolean = False
    Public Property intPageLines As Short = 82
    Public Property intPageWidth As Short = 108

    ''' <summary>
    ''' Same defaults as the property initializers above, so a reload starts from a known state.
    ''' </summary>
    Public Sub ClearValues()
        strVCRainFileLoc = ""
        strEditorPath = ""
        strWorkDir = ""
        strJZone = "J"
        blnDebug = False
        blnOverride = False
        intPageLines = 82
        intPageWidth = 108
    End Sub

    Public Sub LoadIniFile()
        Dim strFullAppPath As String = System.Windows.Forms.Application.StartupPath
        Dim strFullFileName = strFullAppPath & "\GalreRix2.64.ini"
        Dim strLine As String
        Dim separatingChars As Char() = {"="c}
        Dim strKeyValue As String

        Try
            ClearValues()

            'create StreamReader object instance
            Using sr As New StreamReader(strFullFileName)
                strLine = sr.ReadLine
                Do Until strLine Is Nothing
                    'get the full line and split it by the equals operator
                    Dim words As String() = strLine.Split(separatingChars)
                    If words.Length >= 1 Then  'At least one key exists.
                        strKeyValue = words(0)
                        Select Case strKeyValue
                            Case "sVCRain"
                                If words.Length >= 2 Then
                                    strVCRainFile = words(1)
                                    ' Example: raw "%APPPATH%\rain.dat" with startup folder S
                                    ' becomes "S\rain.dat".
                                    strVCRainFileLoc = strVCRainFile.Replace("%APPPATH%", strFullAppPath)
                                Else
                                    strVCRainFileLoc = ""
                                End If
                            Case "sWorkDir"
                                If words.Length >= 2 Then
                                    strWorkDir = words(1)
                                End If
                            Case "sEditor"
                                If words.Length >= 2 Then
                                    strEditorPath = words(1)
                                End If
                            Case "sJZone"
                                If words.Length >= 2 Then
                                    strJZone = words(1)
                                End If
                            Case "iPageLines"
                                If words.Length >= 2 Then
                                    ' TryParse writes 0 into the property when the text is not a
                                    ' valid Short, so a bad value leaves 0 rather than the
                                    ' default.
                                    Call Short.TryParse(words(1), intPageLines)
                                End If
                            Case "iPageWidth"
                                If words.Length >= 2 Then
                                    Call Short.TryParse(words(1), intPageWidth)
                                End If
                            Case "bDebug"
                                If words.Length >= 2 Then
                                    ' Only "true" in any letter case sets True; any other text
                                    ' sets False.
                                    If UCase(words(1)) = "TRUE" Then
                                        blnDebug = True
                                    Else
                                        blnDebug = False
                                    End If
                                End If
                            Case "bOverride"
                                If words.Length >= 2 Then
                                    If UCase(words(1)) = "TRUE" Then
                                        blnOverride = True
                                    Else
                                        blnOverride = False
                                    End If
                                End If
                        End Select
                    End If
                    strLine = sr.ReadLine
                Loop
            End Using

        Catch ex As Exception
            ' A missing or unreadable file is reported only on the console. Settings keep the
            ' ClearValues defaults plus any keys read before the failure.
            Console.WriteLine("The file: " & strFullFileName & ", could not be read.  Message:")
            Console.WriteLine(ex.Message)
        End Try

    End Sub

    Public Sub SaveFile()
        Dim strFullAppPath As String = System.Windows.Forms.Application.StartupPath
        Dim strOverride As String
        Dim strDebug As String
        If blnDebug = True Then
            strDebug = "True"
        Else
            strDebug = "False"
        End If
        If blnOverride = True Then
            strOverride = "True"
        Else
            strOverride = "False"
        End If

        Dim strFileFull = strFullAppPath & "\GalreRix2.64.ini"

        ' There is no Try here, so write errors reach the caller. The key names match those
        ' LoadIniFile reads.
        ' A path chosen in Options replaces the raw value read from the file.
        If strVCRainFile Is Nothing OrElse strVCRainFile.Replace("%APPPATH%", strFullAppPath) <> strVCRainFileLoc Then strVCRainFile = strVCRainFileLoc
        ' Example: raw "%APPPATH%\rain.dat" still expands to the current location, so the token
        ' form is written back. If no raw value was read, the expanded location itself is written.
        Using sw As New StreamWriter(strFileFull)
            sw.WriteLine("[GalreRix2]")
            sw.WriteLine("sVCRain=" & Me.strVCRainFile)
            sw.WriteLine("sWorkDir=" & Me.strWorkDir)
            sw.WriteLine("sEditor=" & Me.strEditorPath)
            sw.WriteLine("sJZone=" & Me.strJZone)
            sw.WriteLine("iPageLines=" & Me.intPageLines.ToString)
            sw.WriteLine("iPageWidth=" & Me.intPageWidth.ToString)
            sw.WriteLine("bDebug=" & strDebug)
            sw.WriteLine("bOverride=" & strOverride)
            sw.Close()
        End Using


    End Sub
End Class
