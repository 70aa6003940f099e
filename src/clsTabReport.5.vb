Imports C1.Win.C1Chart

Partial Public Class clsTabReport
#Region "Class Property Variables"

    'Failure Assessment
    'Fracure Assessment Variables

    'To force printing of the fracture file if fracture file call is first in

#End Region

    Private Sub FormatFtgPage()

        Dim iReturnPointer As Integer

        With frmMain
            ' Each Find is limited to the range mlStart to mlEnding and formats only the first
            ' match in that range. A return of -1 means the text was not found and nothing is
            ' formatted.
            iReturnPointer = .rtfSumReport.Find("BS7910", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                ' Find has already selected the matched text; this gives the control focus before
                ' the font is applied.
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 12, FontStyle.Bold)
            End If

            iReturnPointer = .rtfSumReport.Find("BS 7910", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 12, FontStyle.Bold)
            End If

            iReturnPointer = .rtfSumReport.Find("API RP 579", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 12, FontStyle.Bold)
            End If

            iReturnPointer = .rtfSumReport.Find("Fatigue Analysis", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 12, FontStyle.Bold)
            End If

            ' Headings above are bold 12 point; the field labels from here on are underlined 10
            ' point.
            iReturnPointer = .rtfSumReport.Find("Fatigue run details", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Case Name", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Depth, af", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            ' Whole-word, match-case search needs the exact spacing, so the two-space variant of
            ' this label is searched separately.
            iReturnPointer = .rtfSumReport.Find("Depth,  af", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Width, 2af", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Depth,  t", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Length, 2cf", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Length, cf", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Length, af", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Length, 2af", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Life (years)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If

            iReturnPointer = .rtfSumReport.Find("Cycles", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If iReturnPointer <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
            End If
        End With
    End Sub
    Public Sub CMDSummaryFrac()
        Dim bInsertFile As Boolean = True
        ' Module code 4 marks this call as coming from the fracture summary.
        miModule = 4
        OpenReportFile(bInsertFile)
        If bInsertFile = True Then
            mbFRead = True
            ' The report is written only when a file was chosen, and the backup is taken after
            ' the text is in place.
            FileToRichText()
            frmMain.Backup()

            mbGraphIn = False
        End If
    End Sub
    'This decides if the file is fr1 or fr2 as class constants
    Public Function SelectFRRoutine(ByVal sFRFile As String) As Boolean
        Dim bOK As Boolean
        Dim iFileNum As Short
        Dim sRevMajor, sRevMinor, sRevPoint As Single
        Dim sLine As Object
        Try
            bOK = True
            iFileNum = FreeFile()
            FileOpen(iFileNum, sFRFile, OpenMode.Input)
            ' Input reads one comma-delimited field, not a whole line.
            Input(iFileNum, sLine)
            If LCase(Left(sLine, 4)) = "flaw" Then
                GetVersion(sRevMajor, sRevMinor, sRevPoint, sLine)
                ' Returns True when the version is at most 3.14, comparing the major part first and
                ' the minor part only when the major part is 3. For example, 2.15 returns True.
                If sRevMajor < 3 Or (sRevMajor = 3 And sRevMinor <= 14) Then
                    'if the file is fr1
                    bOK = True
                Else
                    bOK = False
                End If
            Else
                ' Files without the "flaw" version line return True.
                bOK = True
            End If
            SelectFRRoutine = bOK
        Catch ex As Exception
            MessageBox.Show("Error in fracture file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mbFRead = False 'Prevents the filetorichtext statement from executing
        Finally
            FileClose(iFileNum)
        End Try
    End Function 'SelectFRRoutine

    'This sorts through and adds the Level or Form (i.e. Level 2A or Essential) for the fracture file
    Public Sub OLDFormatFractureFile(ByRef sChrtTitle As String)

        Dim iFileNum As Short
        Dim iChrtOpts As Short
        Dim sCode, sLevel As String
        Dim dv(10) As String

        sLevel = ""
        sCode = ""

        Try
            '* Opens file ************************************************
            OpenSumFile(iFileNum, msRptFrFile)
            Input(iFileNum, mvDummy)
            '*********************************************************
            If LCase(Left(mvDummy, 4)) = "flaw" Then
                'this is to account for a blank line at start of fr1
                Input(iFileNum, mvDummy)
            End If
            '**** Determines what type of file is being worked with - sets Failure Analysis Title ********
            SetUpRichTxt()
            '************ Reads the header line from the .fr1 file *************
            If LCase(mvDummy) = "bs7910" Or LCase(Trim(mvDummy)) = "bs7910 level 2a" Or LCase(Trim(mvDummy)) = "bs7910 level 2b" Or LCase(Trim(mvDummy)) = "bs 7910 level 2a" Or LCase(Trim(mvDummy)) = "bs 7910 level 2b" Or LCase(Trim(mvDummy)) = "api rp 579 level 3a" Or LCase(Trim(mvDummy)) = "api rp 579 level 3b" Or LCase(Trim(mvDummy)) = "csa z662-03 annex k" Then
                If LCase(Trim(mvDummy)) = "bs7910 level 2a" Or LCase(Trim(mvDummy)) = "bs 7910 level 2a" Or LCase(Trim(mvDummy)) = "bs7910" Then
                    sCode = "BS 7910 "
                    sLevel = "Level 2A"
                    ' miFracForm is set to 0 for Level 2A, 1 for 2B, 3 and 4 for API RP 579, 2 for
                    ' NG18 and 5 for Annex K. Later branches and FormatFracturePage depend on
                    ' these values.
                    miFracForm = 0
                ElseIf LCase(Trim(mvDummy)) = "bs7910 level 2b" Or LCase(Trim(mvDummy)) = "bs 7910 level 2b" Then
                    sCode = "BS 7910 "
                    sLevel = "Level 2B"
                    miFracForm = 1
                ElseIf LCase(Trim(mvDummy)) = "api rp 579 level 3a" Then
                    sCode = "API RP 579 "
                    sLevel = "Level 3-A"
                    miFracForm = 3
                ElseIf LCase(Trim(mvDummy)) = "api rp 579 level 3b" Then
                    sCode = "API RP 579 "
                    sLevel = "Level 3-B"
                    miFracForm = 4
                ElseIf LCase(Trim(mvDummy)) = "csa z662-03 annex k" Then
                    sCode = "CSA Z662-03 "
                    sLevel = "Annex K"
                    miFracForm = 5
                    giFracForm = 5
                End If

                ' Any miFrFile value other than 1 or 2 is handled as fr3.
                If miFrFile = 1 Then
                    'Fr1 Title is set here
                    mvDummy2 = sCode & sLevel & " Flaw Assessment"

                    iChrtOpts = 3
                ElseIf miFrFile = 2 Then
                    'fr2 Title is set here
                    mvDummy2 = sCode & sLevel & " Fatigue Life Failure Assessment"

                    iChrtOpts = 4
                Else
                    'Fr3 Title is set here
                    mvDummy2 = sCode & sLevel & " Critical Flaw Assessment"

                    iChrtOpts = 5
                End If

                'http://support.microsoft.com/kb/164411
                mvDummy = vbLf & "Failure Analysis - " + mvDummy2 + vbLf + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy) ' Prints the case title

                ' Each Write routine reads on from the same file handle, so the order of these
                ' calls must follow the order of sections in the file.
                OLDWriteFracCaseDetails(iFileNum) '* Subroutine Writes to RichTextBox1
                OLDWriteResFracGeo(iFileNum)   '* Subroutine Writes to RichTextBox1

                ' Annex K files use their own materials, stress and results sections, so they are
                ' read by a separate sequence of routines.
                If miFracForm = 5 Then

                    If miFrFile = 1 Or miFrFile = 2 Then

                        OLDWriteMats(iFileNum)

                    Else

                        OLDWriteAppKCritMtls(iFileNum)

                    End If

                    OLDWriteAppKStresses(iFileNum)

                    OLDWriteAppKOpts(iFileNum)
                    '****************************************

                    If miFrFile = 1 Then
                        WriteAppKSingleResults(iFileNum)
                    ElseIf miFrFile = 2 Then
                        WriteAppKFtgResults(iFileNum)
                    Else
                        WriteAppKCritResults(iFileNum)
                    End If

                Else

                    OLDWriteMats(iFileNum)                        'Writes out the Materials details into the report

                    OLDWriteStresses(iFileNum, dv, sChrtTitle)   'Writes out the stress details into the report

                    If miFrFile = 1 Or miFrFile = 2 Then      'If Not EPRI
                        OLDWriteFr1OrFr2(iFileNum, dv)
                    Else
                        OLDWriteFr3(iFileNum)
                    End If
                End If  'miFracForm = 5

            Else
                miFracForm = 2
                If miFrFile = 1 Then
                    mvDummy2 = "NG18 Flaw Assessment"
                    iChrtOpts = 6
                ElseIf miFrFile = 2 Then
                    mvDummy2 = "NG18 Fatigue Life Failure Assessment"
                    iChrtOpts = 7
                Else
                    mvDummy2 = "NG18 Critical Flaw Assessment"
                    iChrtOpts = 8
                End If
                mvDummy = vbLf & "Failure Analysis - " + mvDummy2 + vbLf + vbLf + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)    ' Prints the case title
                OLDWriteFracCaseDetails(iFileNum)
                OLDWriteResFracGeo(iFileNum)
                OLDWriteMats(iFileNum)
                OLDWritePressures(iFileNum)
                If miFrFile = 1 Or miFrFile = 2 Then
                    OLDWriteFr1OrFr2NG18(iFileNum)
                Else
                    OLDWriteFr3NG18(iFileNum)
                End If

            End If

            FormatEndPg()
            FormatFracturePage()
            ' FormatFracturePage moves the selection to 0, so the caret is put back at the end of
            ' the report here.
            frmMain.rtfSumReport.SelectionStart = mlEnding
            ' Passing 0 to LockWindowUpdate releases the window lock so the report is redrawn.
            LockWindowUpdate(0)
        Catch ex As Exception
            If Err.Number <> 2 Then

                If mbFracCgdRead = True Then
                    MessageBox.Show("The *.cgd file path is invalid for the selected file." + Chr(13) + "Open the *.fr2 file in NOTEPAD OR WordPad and insert a valid path.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' A failed .cgd path sets mbUndoRpt so the backup copy of the report is kept.
                    mbUndoRpt = True
                Else
                    MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' Clearing mbFRead stops CMDSummaryFrac from writing the report after a failed
                ' load.
                mbFRead = False
            End If
        Finally
            ' The file is closed whether the read worked or failed.
            FileClose(iFileNum)
        End Try
    End Sub 'OLDFormatFractureFile
    '************************************************ End of Fracture

    Private Sub FormatFracturePage()

        ' Formatting starts from the top of the report.
        frmMain.rtfSumReport.SelectionStart = 0

        '*** Formatting below for all levels **********************************************************
        FormatFracTitles()

        '** FORMATTING FOR FR1 or FR2 ******************************************************
        If miFrFile = 1 Or miFrFile = 2 Then  'SET FOR FR1 and FR2
            FormatFracFr1orFr2()
        Else 'fr3     'SET FOR Fr3
            FormatFracFr3()

        End If

    End Sub 'FormatFracturePage

    '*************************************************Failure Assessment Sub Routines***********
    Private Sub OLDWriteFracCaseDetails(ByVal iFNum As Short)
        'Gets the details of the fracture assumptions from the fracfile file

        Dim iVar1, iVar2 As Integer
        'Variables for InStr and Len functions.
        Dim iLine As Short

        iLine = 1

        ' Lines are read only while mbRightHeader is False, so callers must have it False on
        ' entry. OLDReportFracCaseDetail_1 sets it True when the closing geometry header is seen.
        While (mbRightHeader = False)

            '*******Read The next line of the fracture file data if the header is not right
            If mbRightHeader = False Then
                Input(iFNum, mvDummy2)
                ' InStr returns 0 when the line has no "=", so the left part becomes empty and the
                ' right part holds the whole line. For "Plate width = 500", iVar1 is 13, the left
                ' part is "Plate width =" with the "=" kept, and the right part is "500".
                iVar1 = InStr(1, CStr(mvDummy2), "=", CompareMethod.Text)
                iVar2 = Len(mvDummy2)
                mvParseDummy1 = Trim(Left(CStr(mvDummy2), iVar1))
                mvParseDummy2 = Trim(Right(CStr(mvDummy2), iVar2 - iVar1))
                '******* Collects the fracture geometry data in mmBreak the line into parts

                OLDReportFracCaseDetail_1() '*checks to see if the last site
                '************************
                'Reports the data but checking to see that you do not go past the wanted info
                If mbRightHeader = False Then
                    OLDReportFracCaseDetails(iFNum) '*Report to Report Pane
                    OLDReportFracCaseDetail_Units(iFNum) '***Change units
                    If LCase(mvDummy2) = "geometry (mm):" Then
                        mvDummy2 = "Geometry (mm)"
                    ElseIf LCase(mvDummy2) = "geometry (in):" Then
                        mvDummy2 = "Geometry (in)"
                    End If

                    If iLine = 1 Then
                        frmMain.rtfSumReport.AppendText(mvDummy2 & vbCrLf)
                    Else
                        If miFracForm = 2 Then
                            ' For NG18 the fourth line is written without a line break, so the
                            ' next line read continues on the same report line.
                            If iLine = 4 Then
                                frmMain.rtfSumReport.AppendText(mvDummy2)
                            Else
                                frmMain.rtfSumReport.AppendText(mvDummy2 & vbCrLf)
                            End If
                        Else
                            frmMain.rtfSumReport.AppendText(mvDummy2 & vbCrLf)
                        End If
                    End If
                    '****************************** End of Geometry Data Cases

                    iLine = iLine + 1
                End If
            End If
        End While
    End Sub 'OLDWriteFracCaseDetails

    Private Sub OLDReportFracCaseDetail_1()
        'Subroutine that checks each line, and spots the ending geom header
        'Should only be called within OLDWriteFracCaseDetails since the values must
        '      already have been calculated prior to hitting here
        '****end of header check
        If miFracForm <> 2 Then
            Select Case LCase(mvParseDummy1)
                ' The match includes the "=" because the left part keeps the delimiter.
                Case "plate width ="
                    mbRightHeader = True
                    mvDummy2 = mvDummy2 + vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy2)
            End Select  '*** Select Case LCase(mvParseDummy1)
        Else 'ng18
            Select Case LCase(mvParseDummy1)
                Case "wall thickness ="
                    mbRightHeader = True
                    ' NG18 puts a blank line before the closing header, while the other forms only
                    ' add the trailing line feed.
                    mvDummy2 = mvDummy2 + vbLf
                    frmMain.rtfSumReport.AppendText(vbCrLf & mvDummy2)
            End Select  '*** Select Case LCase(mvParseDummy1)
        End If
    End Sub

    Private Sub OLDReportFracCaseDetails(ByVal iFNum As Short)
        'Get run details, format string to be printed, call ReportRunType
        'This is the opening text that Prints the RUN memo boxes

        Select Case LCase(mvDummy2)
            ' Compared in lower case, so this matches the full field "Case details - " including
            ' its trailing space.
            Case "case details - "
                mvDummy = "Failure run details" & vbLf
                frmMain.rtfSumReport.AppendText(mvDummy) ' Prints the case title
                Dim i As Short 'Reads the case title from the FR1 file

                ' Reads the next four fields after the case header and joins them onto the header
                ' text with ", ", giving "Case details - a, b, c, d". The caller then prints the
                ' joined line.
                For i = 0 To 3
                    Input(iFNum, mvDummy)
                    If i > 0 Then
                        mvDummy2 = mvDummy2 & ", " & mvDummy
                    Else
                        mvDummy2 = mvDummy2 & mvDummy
                    End If
                    ReportRunType(mvDummy)
                Next i
        End Select  '*** Select Case LCase(mvDummy2), Get Run Details string-basically just reads the line passed
    End Sub  'OLDReportFracCaseDetails


End Class 'clsTabReport
