''' <summary>
''' Base operation holding an id, bank name, dirty flag and its own CErrorList. HasErrors returns
''' the list's intMaxError as a byte, or 0 when the list is empty. CreateOutput is an overridable
''' stub that returns empty text and zero lines.
''' </summary>
Public Class COperationBase
    Protected pErrors As New CErrorList()
    Public intId As Long
    Public strHydroBank As String
    Public blnIsDirty As Boolean
    Public Function HasErrors() As Byte 'ERROR_TYPE
        If pErrors.GetErrorCount() <> 0 Then
            Return CByte(pErrors.intMaxError)
        End If
        Return 0
    End Function

    Public Function GetErrors() As CErrorList
        Return pErrors
    End Function

    Public Overridable Function CreateOutput(ByRef intLines As Integer, Optional intFormat As Integer = 0) As String
        intLines = 0
        Return ""
    End Function

End Class
