''' <summary>
''' Collects CError records, remembers the highest severity added, and hands records out one at a
''' time. Callers call Reset, then GetNextError until it returns Nothing; that end-of-list call also
''' rewinds the cursor. RetrieveErrorsFrom drains another list into this one, and AddGalreRixError
''' turns a fixed-column "PROCESSING" output line into a fatal record.
''' </summary>
Public Class CErrorList
    Private arrErrors As New System.Collections.ArrayList
    ''' <summary>
    ''' Cursor for GetNextError shared by every reader of this list, so nested walks disturb each
    ''' other.
    ''' </summary>
    Private intPlace As Long
    Public intMaxError As CError.ERROR_TYPE
    Public Sub Clear()
        'Clear array of errors
        arrErrors.Clear()
        intPlace = 0
        ' 0 lies below INFO, so any later error raises the maximum.
        intMaxError = 0
    End Sub
    Public Sub AddError(ByVal intState As CError.ERROR_TYPE, ByVal intErrorNum As Integer, ByVal strOwner As String, ByVal strName As String, ByVal strError As String)
        Dim pError As New CError
        pError.intState = intState
        pError.intErrorNumber = intErrorNum
        pError.strOwner = strOwner
        pError.strError = strError
        pError.strName = strName
        arrErrors.Add(pError)

        If intState > intMaxError Then
            intMaxError = intState
        End If
    End Sub
    Public Sub AddError(ByVal pError As CError)
        ' Copies the fields into a new CError, so later changes to the caller's object do not
        ' reach this list.
        Dim pNewError As New CError
        pNewError.intState = pError.intState
        pNewError.intErrorNumber = pError.intErrorNumber
        pNewError.strError = pError.strError
        pNewError.strOwner = pError.strOwner
        pNewError.strName = pError.strName
        arrErrors.Add(pNewError)
        If pError.intState > intMaxError Then
            intMaxError = pError.intState
        End If
    End Sub
    Public Sub AddGalreRixError(ByVal strLine As String)
        Dim pError As CError
        Dim intErrNum As Short
        Dim strLoc As String
        Dim strTestPart As String
        Dim strErrNum As String
        Dim strErr As String
        ' Column layout: the first 10 characters must read PROCESSING in any case, the location is
        ' 6 characters from index 32, trimmed, and the number is everything from index 47 on;
        ' lines of 49 characters or fewer are ignored, which keeps the Substring calls in range.
        If strLine.Length > 49 Then
            strTestPart = strLine.Substring(0, 10).ToUpper
            If strTestPart = "PROCESSING" Then
                'Get the error and add it to the list
                pError = New CError
                strLoc = strLine.Substring(32, 6).Trim
                strErrNum = strLine.Substring(47).Trim
                If IsNumeric(strErrNum) Then
                    intErrNum = CType(strErrNum, Short)
                    Select Case intErrNum
                        Case 4
                            strErr = "Processing discontinued while calculating search table for partially full pipe when calculating wave velocities."
                        Case 5
                            strErr = "Processing discontinued because it was unable to find imported hydrograph."
                        Case 7
                            strErr = "Processing discontinued because time of concentration was too large or zero."
                        Case 8
                            strErr = "Processing discontinued because it was unable to calculate width for a trapezoidal channel."
                        Case 9
                            strErr = "Processing discontinued while searching for depth while computing wave velocities for a trapezoidal channel."
                        Case 11
                            strErr = "Processing discontinued while searching for runoff rate during computation of subarea hydrograph."
                        Case 12
                            strErr = "Processing discontinued while attempting to route hydrograph due to magnitude of channel flow rate."
                        Case 99
                            strErr = "Processing discontinued because model has exceeded the number of location points."
                        Case Else
                            strErr = "Unknown GalreRix Error: #" & strErrNum
                    End Select
                Else    'Undefined number
                    ' A non-numeric number leaves intErrNum at 0, so the record carries number 0
                    ' with the raw text in the message.
                    strErr = "Unknown GalreRix Error: #" & strErrNum
                End If
                ' These messages are always recorded as fatal with owner "GALRERIX".
                pError.intState = CError.ERROR_TYPE.FATAL
                pError.intErrorNumber = intErrNum
                pError.strOwner = "GALRERIX"
                pError.strName = strLoc
                pError.strError = strErr
                arrErrors.Add(pError)
                ' Set directly since FATAL is the top severity.
                intMaxError = CError.ERROR_TYPE.FATAL
            End If
        End If
    End Sub
    Public Sub Reset()
        'Reset loop counter
        intPlace = 0
    End Sub
    Public Function GetNextError() As CError
        If intPlace < arrErrors.Count Then
            'Get next error object
            GetNextError = arrErrors.Item(intPlace)
            intPlace += 1
        Else
            'Return nothing
            GetNextError = Nothing
            'Set placement back to zero
            intPlace = 0
        End If
    End Function
    Public Function GetErrorCount() As Long
        Return arrErrors.Count
    End Function
    Public Function GetMaxError() As CError.ERROR_TYPE
        Return intMaxError
    End Function
    Public Sub RetrieveErrorsFrom(ByVal pErrorList As CErrorList)
        Dim pError As CError
        'retrieve errors from the passed enumerator,
        If Not pErrorList Is Nothing Then
            If pErrorList.GetErrorCount > 0 Then
                'rip all errors in the passed list
                pErrorList.Reset()
                pError = pErrorList.GetNextError
                Do While Not pError Is Nothing
                    ' The same CError objects are moved, not copied, unlike AddError(CError).
                    arrErrors.Add(pError)
                    If pError.intState > intMaxError Then
                        intMaxError = pError.intState
                    End If
                    pError = pErrorList.GetNextError
                Loop
                'then clear the passed list
                pErrorList.arrErrors.Clear()
            End If
        End If
    End Sub
End Class
