''' <summary>
''' Appends new pressure history data to a previously saved range file and reruns the rainflow
''' count, with all results held in the shared gclsRainTab object and shown on frmMain.
''' Load_Oldrange lets the user pick an .rgm or .rgt file and calls SelectRGTRoutine, which reads
''' the file's title to get its version (mfMajor, mfMinor, mfRev). That version chooses one of three
''' clsFileIORead readers. cmdOpenRgm_Click then converts units, recalculates with
''' clsCalcRain.RainflowNew and publishes the totals through RainGlobalLbls. Load_history and
''' ReadAppCSVs add history files to gclsRainTab.msFileList and enable cmdRain, which runs
''' CalcRainflowAppend. The mbReadFile flag carries success from one step to the next.
''' </summary>
Public Class frmRainflow_Append

    ''' <summary>
    ''' File name of the chosen range file with its folder removed, set in Load_Oldrange.
    ''' </summary>
    Private msOrigRGMFile As String
    ''' <summary>
    ''' Success flag shared by the loading steps and passed ByRef into the readers. Cancel,
    ''' exceptions or a failed read clear it, and later steps are skipped while it is False.
    ''' </summary>
    Private mbReadFile As Boolean

    ''' <summary>
    ''' Load type passed ByRef to the range-file readers and to UnitsConversion.
    ''' </summary>
    Private mioldLoadType As Short

    'Added for reading the pre-5.0 version of FlawCheck

    Dim m_fsInput As System.IO.FileStream
    ''' <summary>
    ''' Opened only inside SelectRGTRoutine and closed in its Finally block.
    ''' </summary>
    Dim m_brBinaryRead As System.IO.BinaryReader

    ''' <summary>
    ''' Version parts parsed from the file title. mfMajor is reset to 0 on each check, so a file
    ''' with no version in its title stays below 5 and goes to the older readers.
    ''' </summary>
    Dim mfMinor, mfMajor, mfRev As Single

    ''' <summary>
    ''' Closes the form and then resets the rain tab state and chart controls so that no partial
    ''' append is left on frmMain. bRainCancel tells the rest of the program that the append was
    ''' abandoned.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.Close()
        With frmMain
            gclsRainTab.ResetNewDataRain()
            gclsRainTab.IsEnabledSmallCycs(False)
            gclsRainTab.ResetGblfrmRain()
            gclsRainTab.ResetRainChart()
            gclsRainTab.bRainCancel = True
            .cmdRainPrintChart.Enabled = False
            .cboRainChart.Enabled = False
        End With

    End Sub

    ''' <summary>
    ''' Starts each append with a single-element time array and zero new time. cmdRain stays
    ''' disabled until ReadAppCSVs has read history files.
    ''' </summary>
    Private Sub frmRainflow_Append_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ReDim gclsRainTab.msTimeArr(0)
        gclsRainTab.fNewTime = 0

        SetgsUnits()
        lblNewDataUnits.Text = gclsRainTab.sRainUnits
        lstPressureList.Items.Clear()
        lblOld_maxrange.Text = ""
        lblOldUnits.Text = ""
        lblLoadtype.Text = "Stress"
        lblOldUnits.Enabled = False
        cmdRain.Enabled = False
        lstPressureList.Items.Clear()
        lblTotaltime.Text = ""
        txtDescription.Text = ""

    End Sub
    '   Set the new units
    Private Sub SetgsUnits()

        With frmMain
            ' The unit text comes from iLoadUnits together with the load-type index. For example,
            ' index 1 gives kPa when iLoadUnits is 0 but psi when it is 1. Any other combination
            ' leaves sRainUnits as it was.
            If gclsRainTab.iLoadUnits = 0 Then
                If .cboTypeLoad.SelectedIndex = 0 Or .cboTypeLoad.SelectedIndex = 4 Then
                    gclsRainTab.sRainUnits = "MPa"
                ElseIf .cboTypeLoad.SelectedIndex = 2 Then
                    gclsRainTab.sRainUnits = "N"
                ElseIf .cboTypeLoad.SelectedIndex = 3 Then
                    gclsRainTab.sRainUnits = "N-mm"
                ElseIf .cboTypeLoad.SelectedIndex = 1 Then
                    gclsRainTab.sRainUnits = "kPa"
                End If
            ElseIf gclsRainTab.iLoadUnits = 1 Then
                If .cboTypeLoad.SelectedIndex = 0 Or .cboTypeLoad.SelectedIndex = 1 Or .cboTypeLoad.SelectedIndex = 4 Then
                    gclsRainTab.sRainUnits = "psi"
                ElseIf .cboTypeLoad.SelectedIndex = 2 Then
                    gclsRainTab.sRainUnits = "lbf"
                ElseIf .cboTypeLoad.SelectedIndex = 3 Then
                    gclsRainTab.sRainUnits = "lbf-in"
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Selects the existing description text when the box gets focus.
    ''' </summary>
    Private Sub txtDescription_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDescription.Enter

        HighlightTxtVal(txtDescription)

    End Sub

    ''' <summary>
    ''' fDataLowLimit is filled ByRef by UnitsConversion. If UnitsConversion fails, the Exit Sub
    ''' also skips the gbRGT reset at the end.
    ''' </summary>
    Private Sub cmdOpenRgm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpenRgm.Click
        Dim fDataLowLimit As Single

        Try
            lblOldUnits.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            lblNewDataUnits.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            lblLoadtype.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            lblLoadtypeNEW.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
            Load_Oldrange()

            If mbReadFile Then
                mbReadFile = gclsRainTab.UnitsConversion(False, fDataLowLimit, mioldLoadType)
                If Not mbReadFile Then
                    Exit Sub
                End If
                ' The pressure array is cut to one element before the recalculation, and again
                ' after the labels are set, so old samples do not carry into the next append.
                ReDim gclsRainTab.mfPressure(0)
                Dim clsCalcR As New clsCalcRain()
                With clsCalcR
                    .SetCalcVars()
                    mbReadFile = .RainflowNew(False)
                    If mbReadFile Then
                        ' Called after RainflowNew succeeds and before RainGlobalLbls, which reads
                        ' the new maximum, mean and range values.
                        .GetCalcVars()
                        RainGlobalLbls()
                        ' Zeroed after RainGlobalLbls has copied them into the totals.
                        gclsRainTab.fNewTime = 0
                        gclsRainTab.fNewMeanPressure = 0
                        ReDim gclsRainTab.mfPressure(0)

                        ' A value above -1 is shown as the conversion factor, rounded to 6
                        ' decimals (1.23456789 shows as 1.234568). The first time step then
                        ' becomes the history base.
                        If fDataLowLimit > -1 Then
                            lblOldUnits.Enabled = True
                            lblConvFact.Enabled = True
                            lblConvFactUnits.Enabled = True

                            lblconvAppend.Enabled = True
                            lblconvAppend.Text = System.Math.Round(CDbl(fDataLowLimit), 6)
                            gclsRainTab.sHistBaseDt = gclsRainTab.sTimeStep(1)
                        Else
                            lblOldUnits.Enabled = False
                        End If

                    End If

                End With
                clsCalcR.Dispose()
                clsCalcR = Nothing
            End If
        Catch enumEx As Exception
            MessageBox.Show("Error in file load.", "Error in file load.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        gbRGT = False
    End Sub

    Public Sub RainGlobalLbls()
        '   Set the globals for the rainflow and
        Dim fRangeUsed As Single

        ' A bin range outside 0.01 to 10000 is passed through a two-digit scientific string. For
        ' example, 12345.6 becomes "1.23E+04" and then 12300.
        fRangeUsed = GetBinRng(gclsRainTab.fAbsMaxRange)
        With gclsRainTab
            ' A positive new time replaces the total. Otherwise the total is copied into the new
            ' time, so both end up equal.
            If .fNewTime > 0 Then
                .fTotalTime = .fNewTime
            Else
                .fNewTime = .fTotalTime
            End If
            .fMaxP = .fNewMaxP
            .fMeanPressure = .fNewMeanPressure
            .fMaxrange = .fNewMaxRange
        End With
        frmMain.SetRainTabUnits()
        If fRangeUsed > 10000 Or fRangeUsed < 0.01 Then
            fRangeUsed = CSng(fRangeUsed.ToString("0.00E+00"))
        End If
        frmMain.txtRainBinRange.Text = CStr(fRangeUsed)
        frmMain.cboRainChart.Enabled = True
        gclsRainTab.IsEnabledRainChrtCtrls(True)
    End Sub

    Private Sub Load_Oldrange()
        Dim mbFileExists As Boolean

        Dim dlgOpenDlg As New System.Windows.Forms.OpenFileDialog
        Dim shLocation As Integer
        Dim vsTemp, sFileType As String
        Dim iLenth As Short
        Dim ansr As System.Windows.Forms.DialogResult
        Dim vsFileName As String

        Try
            With dlgOpenDlg
                .CheckFileExists = True
                .Filter = "Pressure Range (*.rgm;*.rgt)|*.rgm;*.rgt"
                ' A newly created dialog has an empty FileName, so it opens at gsLastFilePath.
                If .FileName = String.Empty Then
                    .FileName = gsLastFilePath
                Else
                    shLocation = Len(dlgOpenDlg.FileName)
                    sFileType = Mid(.FileName, shLocation - 3, 1)
                    If sFileType = "." Then
                        .FileName = .FileName.Substring(shLocation - 4)
                    End If
                End If
                ansr = .ShowDialog()
                If ansr = System.Windows.Forms.DialogResult.Cancel Then
                    mbReadFile = False
                    Exit Sub
                End If

                mbReadFile = True

                lblOldUnits.Enabled = False
                vsFileName = .FileName
                iLenth = vsFileName.Length
                ' InStrRev gives the 1-based position of the last backslash, and that number
                ' serves as the 0-based Substring start. For "C:\d\a.rgm", the position is 5 and
                ' Substring(5) gives "a.rgm". With no backslash it gives 0 and the whole name is
                ' kept.
                iLenth = iLenth - (vsFileName.Length - InStrRev(vsFileName, "\"))
                vsFileName = vsFileName.Substring(iLenth)
                vsTemp = "Appended Name:   " & vsFileName
                msOrigRGMFile = vsFileName
                frmMain.lblRainFileName.Text = vsTemp
                gclsRainTab.ResetRGTRainVars()
                gclsRainTab.fNewMaxP = 0

                ' Only a case-insensitive "RGM" extension sets bRGMFile; .rgt and anything else
                ' clear it.
                sFileType = .FileName.Substring(.FileName.Length - 3)
                sFileType = sFileType.ToUpper
                If sFileType = "RGM" Then
                    gclsRainTab.bRGMFile = True

                Else
                    gclsRainTab.bRGMFile = False
                End If

                ' Set before SelectRGTRoutine, which clears it if the file cannot be read;
                ' mbReadFile then follows it.
                gclsRainTab.bFRead = True

                'Added for reading the pre-5.0 version of FlawCheck

                mbFileExists = SelectRGTRoutine(.FileName)
                If Not gclsRainTab.bFRead Then mbReadFile = False


                If gclsRainTab.bFRead Then
                    With New clsFileIORead()

                        ' Version 5 and later uses the v5 reader and sets gbRGT. Older files use
                        ' OLDReadRgmFile when SelectRGTRoutine returned True (up to 3.14, or no
                        ' FlawCheck title), and ReadRGTFilev314 otherwise. gsLastFilePath is
                        ' updated only after a successful read in the older branches.
                        If mfMajor >= 5.0 Then
                            gbRGT = True
                            .ReadRGTFilev5(dlgOpenDlg.FileName, mioldLoadType, 0, mbReadFile)
                        Else
                            If mbFileExists = False Then
                                .ReadRGTFilev314(dlgOpenDlg.FileName, mioldLoadType, 0, mbReadFile)
                            Else
                                .OLDReadRgmFile(dlgOpenDlg.FileName, mioldLoadType, 0, 0, mbReadFile)
                            End If

                            If mbReadFile Then
                                gsLastFilePath = dlgOpenDlg.FileName
                            End If
                        End If
                        .Dispose()
                    End With

                End If

            End With

        Catch enumEx As Exception
            ' Clears the flag and the file-name label so that a failed load leaves nothing for
            ' cmdOpenRgm_Click to convert.
            lblOldUnits.Enabled = False
            mbReadFile = False
            frmMain.lblRainFileName.Text = ""
            MessageBox.Show("Error in file load.", "Error in file load.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True for old-format files: an empty title, a title not starting with "flaw", or a
    ''' version up to 3.14. Returns False for newer versions and on read errors, and in the error
    ''' case also clears bFRead.
    ''' </summary>
    Public Function SelectRGTRoutine(ByVal sRGTFile As String) As Boolean

        Dim strTitle As String
        Dim blnIsFlawCheck As Boolean

        'Check if the input file is pre-5.0 version of FlawCheck then subsequent on loads are deemed  successful

        Try

            blnIsFlawCheck = True
            mfMajor = 0

            'initialized the stream and reader for the RGT file
            m_fsInput = New System.IO.FileStream((sRGTFile), IO.FileMode.Open, IO.FileAccess.Read)
            m_brBinaryRead = New IO.BinaryReader(CType(m_fsInput, IO.Stream))

            ' BinaryReader.ReadString reads a length-prefixed string, so only the leading title is
            ' read.
            strTitle = m_brBinaryRead.ReadString()

            If String.IsNullOrEmpty(strTitle) Then
                blnIsFlawCheck = True
                ' Exit Try jumps past the handlers to the final Return, giving True with mfMajor
                ' still 0.
                Exit Try
            End If


            If strTitle.ToLower.StartsWith("flaw") Then

                GetVersion(mfMajor, mfMinor, mfRev, strTitle)

                ' A major below 3, or major 3 with minor up to 14, is the old format. For example,
                ' 3.14 returns True, while 3.20 and 4.0 return False.
                If mfMajor < 3 Or (mfMajor = 3 And mfMinor <= 14) Then
                    blnIsFlawCheck = True
                Else
                    blnIsFlawCheck = False
                End If

            Else
                blnIsFlawCheck = True
            End If

            Return blnIsFlawCheck


        Catch enumEx As Exception
            MessageBox.Show("Error in range-time file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            gclsRainTab.bFRead = False
            Return False
        Finally
            ' Both reader and stream are closed whether the check returns or fails.
            If m_brBinaryRead IsNot Nothing Then m_brBinaryRead.Close()
            If m_fsInput IsNot Nothing Then m_fsInput.Close()
        End Try

        Return blnIsFlawCheck

    End Function

    Private Sub cmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSelect.Click
        ' The progress bar is visible only while the file dialog and reads run.
        pbAppend.Visible = True
        Load_history()
        pbAppend.Visible = False
    End Sub

    Private Sub Load_history()

        Dim dlgOpenDlg As New System.Windows.Forms.OpenFileDialog
        Dim ansr As System.Windows.Forms.DialogResult

        ' Reset at the start so an earlier failure does not block this selection; Cancel exits
        ' without reading anything.
        mbReadFile = True

        With dlgOpenDlg
            .CheckFileExists = True
            .Filter = "Pressure History File (*.txt;*.csv)|*.txt;*.csv"
            .FileName = gsLastFilePath
            .FilterIndex = 1
            .Multiselect = True
            ansr = .ShowDialog()
            If ansr = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' With several files selected, FileName holds the first one.
            gsLastFilePath = .FileName
            ReadAppCSVs(dlgOpenDlg)
        End With

    End Sub
    Private Sub ReadAppCSVs(ByVal dlgOpenDlg As System.Windows.Forms.OpenFileDialog)

        Dim i, icount As Short
        Dim fBase As Single
        Dim sHistFile As String
        Dim vsFiles() As String
        Dim iUpperval As Short
        Dim iIndex As Short

        sHistFile = dlgOpenDlg.FileName
        vsFiles = dlgOpenDlg.FileNames
        icount = CShort(vsFiles.Length)
        ' New names are added after the current upper bound of msFileList.
        iUpperval = CShort(gclsRainTab.msFileList.GetUpperBound(0))
        ' A failed unit conversion stops the process before any file is read.
        If Not gclsRainTab.UnitsConversion(False, fBase, mioldLoadType) Then Exit Sub
        ' The selected files are ordered by date first, so they are read and listed in that order.
        gclsRainTab.SortCSVFilesByDate(vsFiles, mbReadFile, 0)

        With New clsFileIORead

            If icount = 0 And mbReadFile Then
                .SetCsvVals()
                .ReadCsvFile(vsFiles(0), mbReadFile, fBase, 1, 1)
                .GetCsvVals()
                If Not mbReadFile Then
                    Me.Close()
                End If
            Else
                If mbReadFile Then
                    For i = 0 To icount - 1
                        .SetCsvVals()
                        ' Each file gets the total count and its 1-based position: three files are
                        ' read as 1 of 3, 2 of 3 and 3 of 3. If mbReadFile goes False, the form
                        ' closes after the loop.
                        .ReadCsvFile(vsFiles(i), mbReadFile, fBase, icount, CShort(i + 1))
                        .GetCsvVals()
                    Next
                    If Not mbReadFile Then
                        Me.Close()
                    End If
                End If
            End If

            .Dispose()
        End With

        ' The list grows by the number of files. For example, upper bound 2 with three files
        ' becomes 5, and entries 3 to 5 take the sorted names, which are also shown in
        ' lstNewFiles.
        If mbReadFile Then
            sHistFile = ""
            If icount = 0 Then
                ReDim Preserve gclsRainTab.msFileList(iUpperval + 1)
            Else
                ReDim Preserve gclsRainTab.msFileList(iUpperval + icount)
            End If

            If icount = 0 Then
                sHistFile = dlgOpenDlg.FileName
                gclsRainTab.msFileList(iUpperval + 1) = sHistFile
                lstNewFiles.Items.Add(sHistFile)
            Else
                For i = 1 To icount
                    iIndex = iUpperval + i
                    gclsRainTab.msFileList(iIndex) = vsFiles(i - 1)
                    lstNewFiles.Items.Add(vsFiles(i - 1))
                Next
            End If
            cmdRain.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The bin range is read back from frmMain's text box after the append calculation and
    ''' reformatted there.
    ''' </summary>
    Private Sub cmdRain_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRain.Click

        Dim clsCalc As New clsCalcRain

        gbRGT = False

        clsCalc.SetCalcVars()
        clsCalc.CalcRainflowAppend()
        clsCalc.GetCalcVars()
        clsCalc.Dispose()
        clsCalc = Nothing

        Dim fBinRg As Single = CSng(frmMain.txtRainBinRange.Text)

        RainGlobalLblsApp(fBinRg)
        Me.Close()

    End Sub
    ''' <summary>
    ''' ByRef, so the caller's value is also replaced. The text box always gets two-digit scientific
    ''' form, for example 250 shows as "2.50E+02", and values outside 0.01 to 10000 are first
    ''' rounded to that precision.
    ''' </summary>
    Private Sub RainGlobalLblsApp(ByRef fBinRg As Single)
        'Set the globals for the rainflow

        With frmMain
            .SetRainTabUnits()
            gclsRainTab.IsEnabledRainChrtCtrls(True)
            If fBinRg > 10000 Or fBinRg < 0.01 Then
                fBinRg = CSng(fBinRg.ToString("0.00E+00"))
            End If
            .txtRainBinRange.Text = fBinRg.ToString("0.00E+00")
            .cboRainChart.Enabled = True
        End With

    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        ' Opens the append topic from the compiled help file.
        Help.ShowHelp(CType(Me, Control), "FlawCheck.chm", HelpNavigator.Topic, "html\append_form.htm")
    End Sub

End Class
