''' <summary>
''' Lets the user pick hydrographs from a given CHydros collection and gathers the picks in
''' pHydrosReturn, which the caller reads after the dialog closes. SetupForm must run first because
''' it creates a fresh pHydrosReturn, keeps a reference to the source list and fills the list box.
''' Each import moves the selected curve from the list box into pHydrosReturn and leaves the source
''' collection untouched.
''' </summary>
Public Class FormHydroList
    Dim pHydros As CHydros
    Public pHydrosReturn As CHydros

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Sub SetupForm(pHydrosList As CHydros)
        pHydrosReturn = New CHydros
        pHydros = pHydrosList
        cmdImport.Enabled = False

        UpdateList()
    End Sub

    Private Sub UpdateList()
        Dim pCurve As CHydrograph
        Dim lCurveCount, lIndex As Long

        If IsNothing(pHydros) = False Then
            lstHydros.Items.Clear()
            lCurveCount = pHydros.arrCurves.Count - 1
            For lIndex = 0 To lCurveCount
                pCurve = pHydros.arrCurves.Item(lIndex)
                lstHydros.Items.Add(pCurve)
            Next
        End If
    End Sub

    Private Sub lstHydros_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstHydros.SelectedIndexChanged
        If lstHydros.SelectedIndex >= 0 Then
            cmdImport.Enabled = True
        Else
            cmdImport.Enabled = False
        End If
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdImport_Click(sender As System.Object, e As System.EventArgs) Handles cmdImport.Click
        Dim pCurve As CHydrograph
        If lstHydros.SelectedIndex >= 0 Then
            pCurve = lstHydros.SelectedItem
            ' Taking the item out of the list box stops the same curve being imported twice.
            lstHydros.Items.RemoveAt(lstHydros.SelectedIndex)
            pHydrosReturn.AddHydro(pCurve)
        End If
    End Sub
End Class
