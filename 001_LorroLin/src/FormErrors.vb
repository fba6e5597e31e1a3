' Lists error objects in a dialog, shows the details of the selected one, opens keyword help for
' its error number, and saves every listed error to a paginated text report. SetErrors fills the
' list box and stores the project. The save handler later reads page size, job number and project
' name from that project, so SetErrors must run before Save is clicked. List items are the CError
' objects themselves, so selection, help and save all read them back as CError.
Imports System.IO

Public Class FormErrors
    ''' <summary>
    ''' Set only by SetErrors, and dereferenced throughout cmdSave_Click.
    ''' </summary>
    Private pProject As CProject        ' Project Object

#Region " Constructors "


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        HelpProv.HelpNamespace = Path.GetDirectoryName(Application.ExecutablePath) + "\LorroLinHelp.chm" '** was: App.HelpFile

    End Sub

#End Region

#Region " Methods "
    ''' <summary>
    ''' Reset rewinds the list's cursor, and GetNextError returns Nothing once the list is
    ''' exhausted, which ends the loop. Items are added without clearing, so a second call appends
    ''' to the entries already shown.
    ''' </summary>
    Public Sub SetErrors(ByVal pErrorList As CErrorList, ByVal pProj As CProject)
        Dim pError As CError

        pErrorList.Reset()
        pError = pErrorList.GetNextError
        Do Until pError Is Nothing
            lstErrors.Items.Add(pError)
            pError = pErrorList.GetNextError
        Loop
        pProject = pProj
    End Sub
#End Region

#Region " Event Handlers "

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()     ' unload the form
    End Sub

    Private Sub lstErrors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstErrors.SelectedIndexChanged
        Dim pError As CError

        ' SelectedIndex is -1 when nothing is selected; the detail boxes are then blanked and Help
        ' is disabled.
        If lstErrors.SelectedIndex >= 0 Then
            pError = lstErrors.SelectedItem
            ' Error 12 shows as "Err12", the same keyword cmdHelp_Click looks up in the help
            ' index.
            txtError.Text = "Err" & pError.intErrorNumber
            ' Appending "" turns a Nothing string into an empty one for the text box.
            txtLoc.Text = pError.strName & ""
            txtOps.Text = pError.strOwner & ""
            txtMessage.Text = pError.strError & ""
            cmdHelp.Enabled = True
        Else
            txtError.Text = ""
            txtLoc.Text = ""
            txtOps.Text = ""
            txtMessage.Text = ""
            cmdHelp.Enabled = False
        End If
    End Sub

    Private Sub FormErrors_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        cmdHelp.Enabled = False

    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Dim pError As CError       ' Error object
        Dim sHelpFile As String     'help file
        If lstErrors.SelectedIndex >= 0 Then
            pError = lstErrors.SelectedItem
            sHelpFile = Path.GetDirectoryName(Application.ExecutablePath) + "\LorroLinHelp.chm" '** was: App.HelpFile
            ' Opens the help file's keyword index at "Err" plus the error number of the selected
            ' item.
            Help.ShowHelp(Me, sHelpFile, HelpNavigator.KeywordIndex, "Err" & pError.intErrorNumber.ToString)
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim i_Utils As New CUtils
        Dim jj As Integer
        Dim sCRLF As String
        Dim sCharFF As String
        Dim sHeader As String
        Dim sAllHeaders As String
        Dim pError As CError       ' Error object

        Dim nPage As Integer
        Dim nLineCount As Integer
        Dim nPageLength As Integer
        Dim nPageWidth As Integer
        Dim nHeaderLength As Integer
        Dim nErrRepLen As Integer
        Dim nErrorLines As Integer
        Dim nMsgLines As Integer

        ' errormessage variables
        Dim sMSG As String
        Dim sMSGRemainder As String

        Dim nPos As Integer

        ' Lines per page drive the first page-break check, and the width drives centering and
        ' wrapping.
        nPageLength = pProject.GetPageLines
        nPageWidth = pProject.GetPageWidth

        sCRLF = vbCrLf
        sCharFF = Chr(12)

        ' set up the dialog
        SaveFileDlg.Filter = "Text Files (*.txt)|*.txt"
        SaveFileDlg.Title = "Save Error Messages to Text File"

        If SaveFileDlg.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

            ' Legacy file number 1 in Output mode creates or overwrites the chosen file; every
            ' Print and the FileClose below use that number.
            FileOpen(1, SaveFileDlg.FileName, OpenMode.Output)

            ' write headers
            sHeader = i_Utils.Center("Example Flood Control Agency", nPageWidth) + sCRLF
            ' sAllHeaders collects the two title lines, one blank line and the job line. This
            ' block is reprinted after each form feed, while the report title is printed only on
            ' page one.
            sAllHeaders = sHeader
            Print(1, sHeader)
            sHeader = i_Utils.Center("Modified Rational Method Hydrology Program (GalreRix v2.5)", nPageWidth) + sCRLF
            sAllHeaders = sAllHeaders & sHeader
            Print(1, sHeader)
            sAllHeaders = sAllHeaders & sCRLF
            Print(1, sCRLF)
            Print(1, sCRLF)
            sHeader = i_Utils.Center("Modified Rational Error Results Report", nPageWidth) + sCRLF
            Print(1, sHeader)
            Print(1, sCRLF)
            Print(1, sCRLF)
            sHeader = i_Utils.Center("Job: " + i_Utils.FillString(Format(pProject.intJobNum, "0"), 6, False) + "  Project: " + pProject.strProjectName, nPageWidth) + sCRLF
            sAllHeaders = sAllHeaders & sHeader

            ' Counts the four lines held in sAllHeaders.
            nHeaderLength = 4
            Print(1, sHeader)
            Print(1, sCRLF)

            ' WRITE THE ERROR SECTION
            '------------------------
            nPage = 1
            ' Page one already holds nine lines: two title lines, the report title, the job line
            ' and five blank lines.
            nLineCount = 9
            sMSG = i_Utils.Center("Issue/Warning/Error Messages", nPageWidth) + sCRLF
            sHeader = "      TYPE      ERR NO   PROCEDURE    LOCATION   MESSAGE                                            " + sCRLF
            sMSG = sMSG & sHeader
            sHeader = "     ------------------------------------------------------------------------------------------------" + sCRLF
            sMSG = sMSG & sHeader
            ' sMSG holds three lines: caption, column names and rule.
            nErrRepLen = 3
            nErrorLines = lstErrors.Items.Count

            ' Before the first row, the page needs room for the section block plus two lines; for
            ' example, 9 + 3 + 2 = 14 fits a 60-line page.
            If nLineCount + nErrRepLen + 2 > nPageLength Then
                nPage += 1
                Print(1, sCharFF)
                Print(1, sAllHeaders)
                Print(1, "Page: " + i_Utils.FillString(Format(nPage, "0"), 5, False) + sCRLF)
                ' A new page starts with the four header lines plus the page-number line.
                nLineCount = nHeaderLength + 1
            End If

            Print(1, sMSG)
            nLineCount = nLineCount + nErrRepLen

            If nErrorLines = 0 Then
                sHeader = "       NO OSSUES / WARNINGS / ERRORS DETECTED"
                nLineCount = nLineCount + 1
                Print(1, sHeader + sCRLF)
            End If

            For jj = 0 To nErrorLines - 1
                pError = lstErrors.Items.Item(jj)

                ' FillString pads the fixed columns to widths 9, 4, 10 and 7. With the separators,
                ' the message starts at character index 46.
                sHeader = "     " + i_Utils.FillString(pError.GetErrorState(), 9, True) + _
                       "  Err" + i_Utils.FillString(pError.intErrorNumber.ToString(), 4, True) + _
                        "  " + i_Utils.FillString(pError.strOwner, 10, True) + _
                        "  " + i_Utils.FillString(pError.strName, 7, False) + _
                         "  " + pError.strError
                nMsgLines = 1

                If sHeader.Length > nPageWidth Then
                    sMSGRemainder = sHeader         ' initialize the remainder to the full thing
                    sHeader = ""
                    ' Each pass breaks at the last space at or before nPageWidth. If that space
                    ' lies inside the fixed columns (index 45 or less), the text is cut at exactly
                    ' nPageWidth instead. The remainder keeps its leading space and is indented
                    ' under the message column. With width 80 and the last fitting space at 70,
                    ' characters 0 to 69 form one line and the rest moves on.
                    Do Until sMSGRemainder.Length <= nPageWidth
                        nPos = sMSGRemainder.LastIndexOf(" ", nPageWidth)
                        ' No space after the message column: the word is cut at the page width.
                        If nPos <= 45 Then nPos = nPageWidth
                        If nPos > 0 Then
                            sHeader = sHeader + sMSGRemainder.Substring(0, nPos) + sCRLF
                            sMSGRemainder = "                                             " + sMSGRemainder.Substring(nPos)
                            nMsgLines = nMsgLines + 1
                        End If
                    Loop
                    sHeader = sHeader + sMSGRemainder      ' add the last bit
                End If
                ' A row, wrapped lines included, is never split across pages. After a break, the
                ' count restarts at 4 header lines + 3 section lines + 1 page line = 8.
                If nLineCount + nMsgLines > pProject.intMaxLines Then
                    nPage += 1
                    Print(1, sCharFF)
                    Print(1, sAllHeaders)
                    Print(1, "Page: " + i_Utils.FillString(Format(nPage, "0"), 5, False) + sCRLF)
                    Print(1, sMSG)
                    nLineCount = nHeaderLength + nErrRepLen + 1
                End If

                ' Only the row's last line needs this line break; wrapped lines already carry
                ' their own.
                Print(1, sHeader + sCRLF)
                nLineCount = nLineCount + nMsgLines
            Next jj
            FileClose(1)
        End If
    End Sub

    Private Sub FormErrors_Load_1(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

#End Region
End Class
