Option Strict Off
Option Explicit On
Partial Public Class clsTabReport

    '************************ Failure files of version 3.15 and later ************************
    ' Each reader takes its section of the open file in the order FormatFractureFile314 calls
    ' them. A section whose length is not fixed is read up to the first line of the next one,
    ' which is handed on in mvDummy.

    ''' <summary>
    ''' The method name already read into mvDummy sets the form and the section title. The title
    ''' text is the one FormatFracTitles looks for.
    ''' </summary>
    Private Sub WriteFormTitleBS7910(ByVal iFNum As Short)
        Dim sCode As String

        Select Case LCase(Trim(CStr(mvDummy)))
            Case "bs7910 level 2a", "bs 7910 level 2a"
                miFracForm = 0
                sCode = "BS 7910 Level 2A"
            Case "bs7910 level 2b", "bs 7910 level 2b"
                miFracForm = 1
                sCode = "BS 7910 Level 2B"
            Case "api rp 579 level 3a"
                miFracForm = 3
                sCode = "API RP 579 Level 3A"
            Case "api rp 579 level 3b"
                miFracForm = 4
                sCode = "API RP 579 Level 3B"
            Case Else
                miFracForm = 5
                sCode = "CSA Z662-03 Annex K"
        End Select
        ' The failure chart takes the form of the file from giFracForm.
        giFracForm = miFracForm

        If miFrFile = 1 Then
            mvDummy2 = sCode & " Flaw Assessment"
        ElseIf miFrFile = 2 Then
            mvDummy2 = sCode & " Fatigue Life Failure Assessment"
        Else
            mvDummy2 = sCode & " Critical Flaw Assessment"
        End If
        frmMain.rtfSumReport.AppendText(vbLf & "Failure Analysis - " & mvDummy2 & vbLf & vbLf)
    End Sub

    Private Sub WriteFormTitleNG18(ByVal iFNum As Short)
        miFracForm = 2
        giFracForm = miFracForm

        If miFrFile = 1 Then
            mvDummy2 = "NG18 Flaw Assessment"
        ElseIf miFrFile = 2 Then
            mvDummy2 = "NG18 Fatigue Life Failure Assessment"
        Else
            mvDummy2 = "NG18 Critical Flaw Assessment"
        End If
        frmMain.rtfSumReport.AppendText(vbLf & "Failure Analysis - " & mvDummy2 & vbLf & vbLf)
    End Sub

    ''' <summary>
    ''' "Case Details - " and its four fields, the weld orientation and bending restraint lines of
    ''' the BS 7910 and API files, then the units line and its unit.
    ''' </summary>
    Private Sub WriteFracCaseDetails314(ByVal iFNum As Short)
        Dim i As Short

        frmMain.rtfSumReport.AppendText("Failure run details" & vbLf)
        Input(iFNum, mvDummy2)
        For i = 0 To 3
            Input(iFNum, mvDummy)
            If i > 0 Then mvDummy2 = mvDummy2 & ", "
            mvDummy2 = mvDummy2 & mvDummy
            ReportRunType(mvDummy)
        Next i
        frmMain.rtfSumReport.AppendText(mvDummy2 & vbLf)

        If miFracForm <> 2 And miFracForm <> 5 Then
            For i = 1 To 2
                Input(iFNum, mvDummy)
                frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
            Next i
        End If

        ' OLDReportFracCaseDetail_Units sets the units and joins the unit field to the line.
        Input(iFNum, mvDummy2)
        OLDReportFracCaseDetail_Units(iFNum)
        frmMain.rtfSumReport.AppendText(mvDummy2)
    End Sub

    ''' <summary>
    ''' Reads the geometry up to its last line: the flaw size, the *.cgd file of a fatigue file,
    ''' whose path must open, or the critical flaw sizes heading.
    ''' </summary>
    Private Sub WriteFracGeo314(ByVal iFNum As Short)
        Dim iTempFile As Short
        Dim i As Short

        mbFracCgdRead = False
        Input(iFNum, mvDummy)
        frmMain.rtfSumReport.AppendText(vbLf & Replace(CStr(mvDummy), ":", "") & vbLf)
        Do
            Input(iFNum, mvDummy)
            If LCase(Left(mvDummy, 14)) = "pipe diameter " Then gclsFracTab.fPipeDForm = Val(Mid(mvDummy, InStr(mvDummy, "=") + 1))
            If LCase(Left(mvDummy, 15)) = "wall thickness " Then gclsFracTab.fWallThickForm = Val(Mid(mvDummy, InStr(mvDummy, "=") + 1))

            If LCase(Trim(mvDummy)) = "*.cgd file -" Then
                mbFracCgdRead = True
                Input(iFNum, mvDummy2)
                iTempFile = FreeFile()
                FileOpen(iTempFile, mvDummy2, OpenMode.Input)
                FileClose(iTempFile)
                mbFracCgdRead = False
                msRptCgdFile = mvDummy2
                frmMain.rtfSumReport.AppendText(mvDummy & mvDummy2 & vbLf)
                Exit Do
            ElseIf LCase(Trim(mvDummy)) = "critical flaw sizes" Then
                frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
                Exit Do
            ElseIf LCase(Left(mvDummy, 5)) = "depth" Or InStr(mvDummy, "2a =") > 0 Then
                ' The flaw size: embedded flaws give three fields, the other flaws two. The
                ' first two are kept for the failure chart, as its one flaw.
                mvDummy2 = mvDummy
                gclsFracTab.mfCnt = 1
                ReDim gclsFracTab.mf_aDepthFrac(1), gclsFracTab.mf_cLenFrac(1)
                gclsFracTab.mf_aDepthFrac(1) = Val(Mid(mvDummy, InStr(mvDummy, "=") + 1))
                For i = 1 To IIf(gclsFracTab.iFlawType = 3, 2, 1)
                    Input(iFNum, mvDummy)
                    If i = 1 Then gclsFracTab.mf_cLenFrac(1) = Val(Mid(mvDummy, InStr(mvDummy, "=") + 1))
                    mvDummy2 = mvDummy2 & ", " & mvDummy
                Next i
                frmMain.rtfSumReport.AppendText(mvDummy2 & vbLf)
                Exit Do
            End If
            frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
        Loop
    End Sub

    ''' <summary>
    ''' Each material is a name line and a line of yield, ultimate and toughness. NG18 files hold
    ''' the base metal only; the other files may add a weld metal and a stress-strain file, and
    ''' the line after them starts the stresses.
    ''' </summary>
    Private Sub WriteMats314(ByVal iFNum As Short)
        Dim i As Short
        Dim sName As String

        frmMain.rtfSumReport.AppendText(vbLf & "Material Information" & vbLf)
        Input(iFNum, mvDummy)
        Do While LCase(Left(mvDummy, 20)) = "base metal material " Or LCase(Left(mvDummy, 15)) = "weld material =" Or LCase(Left(mvDummy, 19)) = "stress-strain file:"
            If LCase(Left(mvDummy, 19)) = "stress-strain file:" Then
                Input(iFNum, mvDummy2)
                gclsFracTab.sStressStrainFile = mvDummy2
                frmMain.rtfSumReport.AppendText(mvDummy & mvDummy2 & vbLf)
            Else
                sName = mvDummy
                mvDummy2 = ""
                For i = 1 To 3
                    Input(iFNum, mvDummy)
                    If i > 1 Then mvDummy2 = mvDummy2 & ", "
                    mvDummy2 = mvDummy2 & mvDummy
                    ' The strengths of the base metal, or of the weld metal in Annex K files.
                    If LCase(Left(sName, 4)) = "base" Or miFracForm = 5 Then
                        If i = 1 Then gclsFracTab.fYs = Val(Mid(mvDummy, InStr(mvDummy, "=") + 1))
                        If i = 2 Then gclsFracTab.fUTS = Val(Mid(mvDummy, InStr(mvDummy, "=") + 1))
                    End If
                Next i
                frmMain.rtfSumReport.AppendText(sName & vbLf & mvDummy2 & vbLf)
            End If
            If miFracForm = 2 Then Exit Sub
            Input(iFNum, mvDummy)
        Loop
    End Sub

    ''' <summary>
    ''' mvDummy holds the first line: a stress file, "Stresses not defined" or the heading of the
    ''' entered stresses, whose lines run up to the stress concentration factors.
    ''' </summary>
    Private Sub WriteStresses314(ByVal iFNum As Short)
        mbStressFile = (LCase(Left(mvDummy, 8)) = "stress =")
        frmMain.rtfSumReport.AppendText(vbLf & Trim(mvDummy) & vbLf)
        Input(iFNum, mvDummy)
        Do Until LCase(Left(mvDummy, 28)) = "stress concentration factors"
            frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
            Input(iFNum, mvDummy)
        Loop
    End Sub

    ''' <summary>
    ''' The stress concentration factors in mvDummy, then the product line of an Annex K file, or
    ''' the partial safety factors and, except in batch files, the leak before break line.
    ''' </summary>
    Private Sub WriteFracOpts314(ByVal iFNum As Short)
        frmMain.rtfSumReport.AppendText(vbLf & "Options" & vbLf & mvDummy & vbLf)
        Input(iFNum, mvDummy)
        frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
        If miFracForm <> 5 Then
            Input(iFNum, mvDummy)
            If LCase(Left(mvDummy, 16)) = "leak before brea" Then
                frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
                Input(iFNum, mvDummy)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The SIF units line in mvDummy, the results heading, one field of twelve column titles and
    ''' a row of twelve fields per case (ten, the last a QA comment, for a batch row that could not
    ''' be assessed), written as two tables. The case names and the ratios
    ''' are kept for the failure chart.
    ''' </summary>
    Private Sub WriteFr1OrFr2_314(ByVal iFNum As Short)
        Dim sTitles() As String
        Dim sRow(11) As String
        Dim sTable1, sTable2 As String
        Dim iCase, i As Short

        frmMain.rtfSumReport.AppendText(vbLf & mvDummy & vbLf)
        Input(iFNum, mvDummy)
        frmMain.rtfSumReport.AppendText(mvDummy & vbLf & vbLf)
        Input(iFNum, mvDummy)
        sTitles = Split(CStr(mvDummy), ", ")
        sTable1 = String.Join(vbTab, sTitles, 0, 5) & vbLf
        sTable2 = sTitles(0) & vbTab & String.Join(vbTab, sTitles, 5, 7) & vbLf

        With gclsFracTab
            ReDim .msCaseName(0), .mf_LrRes(0), .mf_DelrRes(0), .mfFailLineRes(0)
            iCase = 0
            Do Until EOF(iFNum)
                iCase = iCase + 1
                ReDim sRow(11)
                For i = 0 To 11
                    Input(iFNum, sRow(i))
                    ' A batch row that could not be assessed ends with its QA comment in place of the time.
                    If i = 9 And Not IsNumeric(sRow(i)) Then Exit For
                Next i
                ReDim Preserve .msCaseName(iCase), .mf_LrRes(iCase), .mf_DelrRes(iCase), .mfFailLineRes(iCase)
                .msCaseName(iCase) = sRow(0)
                .mf_LrRes(iCase) = Val(sRow(5))
                .mf_DelrRes(iCase) = Val(sRow(6))
                .mfFailLineRes(iCase) = Val(sRow(8))
                sTable1 = sTable1 & String.Join(vbTab, sRow, 0, 5) & vbLf
                sTable2 = sTable2 & sRow(0) & vbTab & String.Join(vbTab, sRow, 5, 7) & vbLf
            Loop
        End With
        frmMain.rtfSumReport.AppendText(sTable1 & vbLf & sTable2)
    End Sub

    ''' <summary>
    ''' The case name in mvDummy, the results heading and column titles, then for surface and
    ''' embedded flaws five blocks of nine rows, each under its fraction of pressure or stress,
    ''' and for through and edge flaws one block of ten rows. Each row is a, 2c and a/t.
    ''' </summary>
    Private Sub WriteFr3_314(ByVal iFNum As Short)
        Dim iBlock, iRow, iNumBlock, iNumRow As Short
        Dim fA, fC, fAt As Single

        frmMain.rtfSumReport.AppendText(vbLf & mvDummy & vbLf)
        Input(iFNum, mvDummy)
        frmMain.rtfSumReport.AppendText(mvDummy & vbLf)
        Input(iFNum, mvDummy)

        With gclsFracTab
            If .iFlawType = 1 Or .iFlawType = 3 Then
                iNumBlock = 5
                iNumRow = 9
                If .iFlawType = 1 Then
                    mvDummy = " Depth, a"
                Else
                    mvDummy = " Depth, 2a"
                End If
                mvDummy = mvDummy & vbTab & vbTab & " Length, 2c" & vbTab & vbTab & "Depth to Thickness Ratio, a/t" & vbLf
            Else
                iNumBlock = 1
                iNumRow = 10
                If .iFlawType = 2 Then
                    mvDummy = " Length, 2a"
                Else
                    mvDummy = " Length, a"
                End If
                mvDummy = mvDummy & vbTab & vbTab & "Fraction of Applied Stress" & vbLf
            End If
            frmMain.rtfSumReport.AppendText(mvDummy)

            ReDim .mf_cFracResCrit(iNumBlock, iNumRow), .mf_atFracResCrit(iNumBlock, iNumRow)
            For iBlock = 1 To iNumBlock
                If iNumBlock = 5 Then
                    Input(iFNum, mvDummy)
                    If LCase(Left(mvDummy, 8)) = "pressure" Then
                        .iOptStressFrac = 1
                    Else
                        .iOptStressFrac = 2
                    End If
                    frmMain.rtfSumReport.AppendText(vbLf & mvDummy & vbLf)
                End If
                For iRow = 1 To iNumRow
                    Input(iFNum, fA)
                    Input(iFNum, fC)
                    Input(iFNum, fAt)
                    .mf_cFracResCrit(iBlock, iRow) = fC
                    .mf_atFracResCrit(iBlock, iRow) = fAt
                    If iNumBlock = 5 Then
                        mvDummy = fA.ToString("##0.000") & vbTab & vbTab & vbTab & fC.ToString("###0.0") & vbTab & vbTab & vbTab & vbTab & fAt & vbLf
                    Else
                        mvDummy = fC.ToString("###0.0") & vbTab & vbTab & vbTab & vbTab & fAt.ToString("###0.0") & vbLf
                    End If
                    frmMain.rtfSumReport.AppendText(mvDummy)
                Next iRow
            Next iBlock
        End With
    End Sub

    '************************ Batch summary files (*.bch) ************************
    ' The program title, the 18 column titles, then 18 fields per case. Cases are kept from
    ' column 1 of the arrays; numbers are read with Val, so the N/A of a refused row gives 0.

    ''' <summary>
    ''' Fatigue and failure summaries: texts 1-7 are the case to the location, numbers 1-9 the
    ''' diameter to the cycles, texts 8-9 the fail parameter and the failure mode.
    ''' </summary>
    Private Sub ReadBatchFile(ByVal iFNum As Short, ByRef sBatchStrs(,) As String, ByRef sBatchDeps(,) As Single, ByRef sBatchLbls() As String)
        Dim sField As String = ""
        Dim iCase, i As Short

        Input(iFNum, sField)
        For i = 1 To 18
            Input(iFNum, sBatchLbls(i))
        Next i
        iCase = 0
        Do Until EOF(iFNum)
            iCase = iCase + 1
            ReDim Preserve sBatchStrs(9, iCase)
            ReDim Preserve sBatchDeps(9, iCase)
            For i = 1 To 18
                Input(iFNum, sField)
                If i <= 7 Then
                    sBatchStrs(i, iCase) = sField
                ElseIf i <= 16 Then
                    sBatchDeps(i - 7, iCase) = Val(sField)
                Else
                    sBatchStrs(i - 9, iCase) = sField
                End If
            Next i
        Loop
    End Sub

    ''' <summary>
    ''' S-N summaries: texts are the case, analysis, units, curve detail, curve, location, result
    ''' and comment; numbers the thickness, yield, thickness effect limit, both slopes and
    ''' intercepts, the slope limit, the Palmgren-Miner limit and the cycles. The result keeps the
    ''' number after its "=".
    ''' </summary>
    Private Sub ReadSNBatchFile(ByVal iFNum As Short, ByRef sBatchStrs(,) As String, ByRef sBatchDeps(,) As Single, ByRef sBatchLbls() As String)
        Dim sField As String = ""
        Dim iCase, i As Short

        ReDim sBatchDeps(10, 0)
        Input(iFNum, sField)
        For i = 1 To 18
            Input(iFNum, sBatchLbls(i))
        Next i
        iCase = 0
        Do Until EOF(iFNum)
            iCase = iCase + 1
            ReDim Preserve sBatchStrs(9, iCase)
            ReDim Preserve sBatchDeps(10, iCase)
            For i = 1 To 18
                Input(iFNum, sField)
                Select Case i
                    Case 1, 2, 3
                        sBatchStrs(i, iCase) = sField
                    Case 4
                        sBatchDeps(1, iCase) = Val(sField)
                    Case 5
                        sBatchStrs(4, iCase) = sField
                    Case 6, 7
                        sBatchDeps(i - 4, iCase) = Val(sField)
                    Case 8, 9
                        sBatchStrs(i - 3, iCase) = sField
                    Case 10 To 15
                        sBatchDeps(i - 6, iCase) = Val(sField)
                    Case 16
                        sBatchStrs(7, iCase) = CStr(Val(Mid(sField, InStr(sField, "=") + 1)))
                    Case 17
                        sBatchDeps(10, iCase) = Val(sField)
                    Case 18
                        sBatchStrs(8, iCase) = sField
                End Select
            Next i
        Loop
    End Sub

    '************************ Charts and saving ************************

    ''' <summary>
    ''' The S-N damage chart of the *.sna last inserted, else the crack growth of a *.cgd file the
    ''' user picks.
    ''' </summary>
    Public Sub CMDSumFtgChart()
        Dim bInsertFile As Boolean = True

        If LCase(Right(msRptFtgFile, 4)) = ".sna" Then
            miModule = 6
        Else
            miModule = 3
            OpenReportFile(bInsertFile)
        End If
        If bInsertFile Then
            frmFinalResultsGraph.ShowDialog()
            frmFinalResultsGraph.Dispose()
            frmMain.Backup()
        End If
    End Sub

    ''' <summary>
    ''' The chart of the failure file last inserted.
    ''' </summary>
    Public Sub CMDSumFracChart()
        miModule = 4

        If (msRptFrFile = "") Or Not (mbFRead) Then
            MessageBox.Show("Please select a Failure Results File", "Please select a file", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        frmFinalResultsGraph.ShowDialog()
        frmFinalResultsGraph.Dispose()
        frmMain.Backup()
    End Sub

    ''' <summary>
    ''' Saves the report as rich text, which keeps the inserted charts.
    ''' </summary>
    Public Sub CMDSummarySave()
        Dim SaveDlg As New SaveFileDialog

        SaveDlg.Filter = "Rich Text Format (*.rtf)|*.rtf"
        SaveDlg.OverwritePrompt = True
        SaveDlg.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
        If SaveDlg.ShowDialog = DialogResult.OK Then
            frmMain.rtfSumReport.SaveFile(SaveDlg.FileName, RichTextBoxStreamType.RichText)
            gsLastFilePath = SaveDlg.FileName
        End If
    End Sub
End Class
