''' <summary>
''' Maintains the project's imported hydrographs, which are loaded from and saved back to the
''' project's hydrograph file. SetupForm must run before any button handler, because it creates
''' pHydros and records the file name that Save writes to. New and Edit pass the hydrograph returned
''' by FormEditHydro to AddHydro. Import reads a chosen file into a temporary CHydros and opens
''' FormHydroList so the user can pick which curves to add. Every change ends with UpdateList, which
''' re-sorts pHydros and rebuilds the list box.
''' </summary>
Public Class FormHydros
    Dim pHydros As CHydros

    Dim strHydroFile As String
    Dim pProj As CProject

    Public Sub New()
        InitializeComponent()
        ' The help file is expected in the same folder as the executable.
        HelpProv.HelpNamespace = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\LorroLinHelp.chm"

    End Sub

    Public Function SetupForm(pProject As CProject) As Boolean
        Dim pErrors As CErrorList


        pHydros = New CHydros
        pProj = pProject

        strHydroFile = pProject.GetHydroFileName
        ' Returns False on any load error so the caller can skip showing the form; the list is
        ' filled only when loading succeeds.
        pErrors = pHydros.LoadImportHydrographs(strHydroFile)


        If pErrors.GetErrorCount > 0 Then
            MsgBox("Errors")
            Return False
        Else
            UpdateList()
            Return True
        End If
    End Function

    Private Sub UpdateList()
        Dim lCurveCount, lIndex As Long

        ' Sorting pHydros in place keeps the list box positions in the same order as arrCurves.
        pHydros.arrCurves.Sort()

        lstHydros.Items.Clear()
        lCurveCount = pHydros.arrCurves.Count - 1
        For lIndex = 0 To lCurveCount
            Dim pCurve As CHydrograph = pHydros.arrCurves.Item(lIndex)
            lstHydros.Items.Add(pCurve)
        Next

        ' Clearing the list also clears the selection, so Delete, Edit and Export stay disabled
        ' until an item is picked again.
        CheckButtons()
    End Sub

    Private Sub CheckButtons()
        If lstHydros.SelectedIndex >= 0 Then
            cmdDelete.Enabled = True
            cmdEdit.Enabled = True
            cmdExport.Enabled = True
        Else
            cmdDelete.Enabled = False
            cmdEdit.Enabled = False
            cmdExport.Enabled = False
        End If

    End Sub

    Private Sub cmdNew_Click(sender As System.Object, e As System.EventArgs) Handles cmdNew.Click
        Dim frmEdit As FormEditHydro

        frmEdit = New FormEditHydro
        ' Only a dialog closed with blnOk set adds its pHydro to the collection; the list is
        ' rebuilt either way.
        frmEdit.SetupForm(Nothing)
        frmEdit.ShowDialog()
        If frmEdit.blnOk Then
            pHydros.AddHydro(frmEdit.pHydro)
        End If
        UpdateList()
    End Sub

    Private Sub cmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click
        Dim pCurve As CHydrograph
        Dim frmEdit As FormEditHydro

        If lstHydros.SelectedIndex >= 0 Then
            pCurve = lstHydros.SelectedItem
            frmEdit = New FormEditHydro
            frmEdit.SetupForm(pCurve)
            frmEdit.ShowDialog()
            If frmEdit.blnOk Then
                pHydros.AddHydro(frmEdit.pHydro)
            End If
        End If
        UpdateList()
    End Sub


    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        ' Writes to the same file that SetupForm loaded from. Closing the form any other way
        ' leaves this session's changes unsaved.
        pHydros.SaveHydros(strHydroFile)
        Me.Close()
    End Sub

    Private Sub lstHydros_DoubleClick(sender As Object, e As System.EventArgs) Handles lstHydros.DoubleClick
        CheckButtons()
        ' Edit checks the selection itself, so a double-click that leaves nothing selected opens
        ' nothing.
        cmdEdit_Click(sender, e)
    End Sub

    Private Sub lstHydros_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstHydros.SelectedIndexChanged
        CheckButtons()
    End Sub

    Private Sub cmdImport_Click(sender As System.Object, e As System.EventArgs) Handles cmdImport.Click
        Dim pTheseHydros As CHydros
        Dim pCurve As CHydrograph
        Dim strLine, strHydro, strCode As String
        Dim strVersion As String = ""
        Dim pErrors As CErrorList

        OpenFileDlg.Title = "Import Hydrograph from file"
        OpenFileDlg.Filter = "GalreRix 2.2 Input Files (*.99i,*.50i,*.in)|*.99i;*.50i;*.in|" & _
                              "GalreRix 2.5/2.6 Hydrograph Files (*.hyd)|*.hyd|" & _
                               "Comma Separated Files (*.csv)|*.csv"
        If OpenFileDlg.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            pTheseHydros = New CHydros


            ' FilterIndex is one-based, so 1 is the 2.2 input format, 2 the .hyd files and 3 the
            ' CSV files, in the order given in Filter.
            If OpenFileDlg.FilterIndex = 1 Then
                'Input file type
                Try
                    ' File number 1 is fixed; the Finally block closes it even when reading
                    ' throws, though the exception still leaves this handler.
                    FileOpen(1, OpenFileDlg.FileName, OpenMode.Input)
                    strLine = LineInput(1)
                    If strLine.Length > 3 Then
                        strCode = strLine.Substring(0, 3)
                        ' The first line must be longer than three characters and start with code
                        ' 005. Otherwise strVersion stays empty, nothing is read, and the user
                        ' gets the no-readable-hydrographs message.
                        If strCode = "005" Then
                            strVersion = "GalreRix22In"
                        End If
                    End If

                    If strVersion.Length > 0 Then
                        strHydro = ""
                        'Import hydrographs in 2.2 input format
                        Do Until EOF(1)
                            strLine = LineInput(1)
                            'Two types of lines are hydro headers and sub-lines
                            If strVersion = "GalreRix22In" Then
                                ' Lines of three characters or fewer are skipped; they neither
                                ' extend nor end a block.
                                If strLine.Length > 3 Then
                                    strCode = strLine.Substring(0, 3)
                                    If strCode <> "008" And strHydro.Length > 0 Then
                                        'The strHydro variable contains the most recent lines of the hydrograph
                                        pTheseHydros.DecodeHydrograph(strVersion, strHydro)
                                        strHydro = ""
                                    End If
                                    If strCode = "007" Then
                                        strHydro = strLine & vbCrLf
                                    ElseIf strCode = "008" Then
                                        strHydro &= strLine & vbCrLf
                                    End If
                                End If
                            End If
                        Loop
                        ' The last block may end at the end of the file.
                        If strHydro.Length > 0 Then pTheseHydros.DecodeHydrograph(strVersion, strHydro)

                    End If
                Finally

                    FileClose(1)
                End Try
            ElseIf OpenFileDlg.FilterIndex = 2 Then
                ' Load errors are shown but do not stop the import; any curves that did load still
                ' go to the picker below.
                pErrors = pTheseHydros.LoadImportHydrographs(OpenFileDlg.FileName)
                If pErrors.GetErrorCount > 0 Then
                    MsgBox("Errors were found")
                    Dim frmErr As New FormErrors
                    frmErr.SetErrors(pErrors, pProj)
                    frmErr.ShowDialog()
                End If
            ElseIf OpenFileDlg.FilterIndex = 3 Then
                'Comma separated files
                pErrors = pTheseHydros.LoadCSVHydrographs(OpenFileDlg.FileName)
                If pErrors.GetErrorCount > 0 Then
                    MsgBox("Errors were found")
                    Dim frmErr As New FormErrors
                    frmErr.SetErrors(pErrors, pProj)
                    frmErr.ShowDialog()
                End If
            End If

            If pTheseHydros.arrCurves.Count = 0 Then
                MsgBox("No Readable Hydrographs were found")
            Else
                Dim frmHydOpt As New FormHydroList
                Dim lNumHydro, lHydroIndex As Long

                frmHydOpt.SetupForm(pTheseHydros)
                frmHydOpt.ShowDialog()
                ' If the user closes the picker without importing, pHydrosReturn is empty, so this
                ' count is -1 and the loop adds nothing.
                lNumHydro = frmHydOpt.pHydrosReturn.arrCurves.Count - 1
                For lHydroIndex = 0 To lNumHydro
                    pCurve = frmHydOpt.pHydrosReturn.arrCurves.Item(lHydroIndex)
                    pHydros.AddHydro(pCurve)
                Next
            End If
            UpdateList()

        End If

    End Sub

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        Dim pCurve As CHydrograph

        If lstHydros.SelectedIndex >= 0 Then
            pCurve = lstHydros.SelectedItem
            If MsgBox("Do you want to remove hydrograph " & pCurve.strName & " from available imported hydrographs?", MsgBoxStyle.YesNo, "Warning") = MsgBoxResult.Yes Then
                ' Removal is by name, so strName is what identifies the curve in pHydros.
                pHydros.RemoveCurve(pCurve.strName)
            End If
        End If
        UpdateList()
    End Sub

    Private Sub cmdExport_Click(sender As System.Object, e As System.EventArgs) Handles cmdExport.Click
        Dim pHydro As CHydrograph
        Dim pExportForm As FormExport

        If lstHydros.SelectedIndex >= 0 Then
            pHydro = lstHydros.SelectedItem
            pExportForm = New FormExport
            pExportForm.SetupForm(pHydro, 0)
            pExportForm.ShowDialog()
        End If

    End Sub

End Class
