' Parses fixed-column header cards for imported hydrograph data and keeps the results by subarea.
' GalreRix2 supplies the shared subarea, bank and error list. CVCRat2Header reads 005 cards and
' CVCRat2HydroHeader reads 007 cards; both record problems in pErrors rather than throwing, and
' HasErrors reports them. CVCRat2Array collects decoded objects and finds them by subarea.
Option Explicit On
Public Class GalreRix2
    Public pErrors As New CErrorList
    Public intSubarea As Integer
    Public strBank As String
    Public Function HasErrors() As Boolean
        If pErrors.GetErrorCount > 0 Then
            HasErrors = True
        Else
            HasErrors = False
        End If
    End Function
End Class
Public Class CVCRat2Array
    Private arrData As New ArrayList
    Public Sub New()
    End Sub
    Public Sub AddData(ByVal pGalreRix2 As GalreRix2)
        If Not pGalreRix2 Is Nothing Then
            arrData.Add(pGalreRix2)
        End If
    End Sub
    Public Function FindData(ByVal intId As Integer) As GalreRix2

        Dim i As Long
        Dim pV As GalreRix2 = Nothing
        Dim blnFound As Boolean
        For i = 0 To arrData.Count - 1
            pV = arrData(i)
            If pV.intSubarea = intId Then
                blnFound = True
                ' Setting i to the last index ends the loop after this pass, so pV keeps the first
                ' match.
                i = arrData.Count - 1
            End If
        Next
        If blnFound Then
            FindData = pV
        Else
            FindData = Nothing
        End If
    End Function
End Class
Public Class CVCRat2Header
    Inherits GalreRix2
    Public strBank2 As String
    Public strDesc As String
    Public intJob As Long
    Public Sub New()
    End Sub
    Public Sub Decode(ByVal strData As String)
        Try
            ' Column 0-2 holds the card code, 3-8 the job, 9-13 the subarea, 14 and 15 the bank
            ' letters, and 16 onward the description. Numeric fields convert implicitly, so
            ' non-digits raise an exception that becomes error 352.
            If strData.Length > 17 Then 'Must have at least name and id
                If strData.Substring(0, 3) = "005" Then 'Special hydrograph code
                    intJob = strData.Substring(3, 6).Trim
                    intSubarea = strData.Substring(9, 5).Trim
                    strBank = strData.Substring(14, 1).Trim
                    strBank2 = strData.Substring(15, 1).Trim
                    strDesc = strData.Substring(16).Trim
                Else
                    ' Error keys use whatever subarea and banks are set at this point, which are
                    ' the defaults if nothing has been parsed yet.
                    pErrors.AddError(CError.ERROR_TYPE.FATAL, 350, "IMPORT 005", intSubarea & strBank & strBank2, "Not a Valid 005 Card")
                End If
            Else
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 351, "005", intSubarea & strBank & strBank2, "Header Card is too short to be valid")
            End If
        Catch ex As Exception
            pErrors.AddError(CError.ERROR_TYPE.FATAL, 352, "005", intSubarea & strBank & strBank2, "Unknown Error: " & ex.Message)
        End Try
    End Sub
End Class
Public Class CVCRat2HydroHeader
    Inherits GalreRix2
    Public intArea As Long
    Public Sub New()
    End Sub
    Public Sub Decode(ByVal strData As String)
        'In FLO file, data is shifted one to the left, but not in GalreRix FLO file
        Try

            ' A 007 card needs 24 characters so that the eight-column area field at 15-22 exists;
            ' the subarea sits at 9-13 and the bank at 14.
            If strData.Length > 23 Then 'Must have at least name and id
                If strData.Substring(0, 3) = "007" Then
                    intSubarea = CInt(strData.Substring(9, 5).Trim)
                    strBank = strData.Substring(14, 1).Trim
                    ' An area that fails to parse is caught here on its own, so the subarea and
                    ' bank already read are kept.
                    Try
                        intArea = strData.Substring(15, 8).Trim
                    Catch ex As Exception
                        pErrors.AddError(CError.ERROR_TYPE.FATAL, 353, "IMPORT 007", intSubarea & strBank, "Area Value error: " & ex.Message)
                    End Try
                Else
                    pErrors.AddError(CError.ERROR_TYPE.FATAL, 354, "IMPORT 007", intSubarea & strBank, "Not a Valid 007 Card")
                End If
            Else
                pErrors.AddError(CError.ERROR_TYPE.FATAL, 355, "IMPORT 007", intSubarea & strBank, "Hydrograph header card is too short and is missing required parameters.")
            End If
        Catch ex As Exception
            pErrors.AddError(CError.ERROR_TYPE.FATAL, 356, "IMPORT 007", intSubarea & strBank, "Unknown Hydrograph Error: " & ex.Message)
        End Try
    End Sub
End Class
