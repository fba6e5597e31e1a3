''' <summary>
''' Decodes and maintains the storage routing record.
''' </summary>
''' <remarks></remarks>
Public Class CVCRat2Reservoir
    Inherits GalreRix2

    ''' <summary>
    ''' Spillway flow, set only by a 111 record with a positive value; otherwise it keeps its
    ''' previous value.
    ''' </summary>
    Public dblSpillway As Double            'Reservoir Flow in ft^3/s
    Public dblReduction As Double           'Reservoir Reduction
    Public dblFatten As Double              'Fatten Peaks by
    Public intArea As Long                  'Maximum Drainage Area (mi^2)
    ''' <summary>
    ''' Filled only by 112 records and appended across repeated 112 records, so a long stage table
    ''' can span several records.
    ''' </summary>
    Public arrStage As ArrayList            'Stage Array
    ''' <summary>
    ''' Filled only by 113 records, appended the same way as the stage list.
    ''' </summary>
    Public arrStorage As ArrayList          'Storage Array
    ''' <summary>
    ''' Filled only by 114 records, appended the same way as the stage list.
    ''' </summary>
    Public arrFlow As ArrayList             'Discharge Array
    '--------------------------------------------------------------------------------------------------------------
    ' The Decode Procedure
    '
    ' Decodes a storage routing record (111 to 114)
    '--------------------------------------------------------------------------------------------------------------
    Public Sub Decode(ByVal strData As String)

        Dim u As New CUtils
        Dim dblTst As Double
        Dim lngTst As Long
        Dim strTest As String
        Dim i As Int16

        ' The record type is read before padding. Padding to 84 then keeps every fixed-width slice
        ' below in range; the last 112-114 field ends at column 83.
        strTest = strData.Substring(0, 3)              'Retrieve Record Number
        strData = u.FillString(strData, 84, True)     'Verify String is longenuff

        ' Any record type other than 111 to 114 leaves the object unchanged.
        Select Case strTest
            Case "111"
                strTest = strData.Substring(3, 8)
                strTest = u.ReplaceBlank(strTest, "0")
                dblTst = CDbl(strTest)

                ' A blank field becomes "0" and fails this test, so an empty column never wipes a
                ' value set by an earlier 111 record.
                If dblTst > 0 Then dblSpillway = dblTst

                strTest = strData.Substring(11, 11)
                strTest = u.ReplaceBlank(strTest, "0")
                dblTst = CDbl(strTest)

                If dblTst = 1 Then
                    dblReduction = 1
                ElseIf dblTst > 0 Then
                    dblReduction = dblTst
                End If

                strTest = strData.Substring(22, 8)
                strTest = u.ReplaceBlank(strTest, "0")
                dblTst = CDbl(strTest)

                If dblTst > 0 Then dblFatten = dblTst

                strTest = strData.Substring(30, 8)
                strTest = u.ReplaceBlank(strTest, "0")
                lngTst = CLng(strTest)

                If lngTst > 0 Then intArea = lngTst

            Case "112"

                ' Field i starts at column i*8+3, so i=2 reads columns 19-26. Blank fields are
                ' skipped, so values pack together without gaps.
                For i = 0 To 9
                    strTest = strData.Substring(i * 8 + 3, 8)
                    If strTest.Trim.Length > 0 Then
                        strTest = u.ReplaceBlank(strTest, "0")
                        dblTst = CDbl(strTest)
                        arrStage.Add(dblTst)
                    End If
                Next i

            Case "113"

                For i = 0 To 9
                    strTest = strData.Substring(i * 8 + 3, 8)
                    If strTest.Trim.Length > 0 Then
                        strTest = u.ReplaceBlank(strTest, "0")
                        dblTst = CDbl(strTest)
                        arrStorage.Add(dblTst)
                    End If
                Next i

            Case "114"

                For i = 0 To 9
                    strTest = strData.Substring(i * 8 + 3, 8)
                    If strTest.Trim.Length > 0 Then
                        strTest = u.ReplaceBlank(strTest, "0")
                        dblTst = CDbl(strTest)
                        arrFlow.Add(dblTst)
                    End If
                Next i

        End Select

    End Sub

    ''' <summary>
    ''' The lists must exist before Decode runs, because the 112-114 cases only append to them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        arrStorage = New ArrayList
        arrStage = New ArrayList
        arrFlow = New ArrayList
    End Sub
End Class
