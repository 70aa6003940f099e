' Reads a spectrum data file into the shared gclsFtgTab object, reconciles its units with the
' analysis units, and fills the spectrum viewer form. OLDViewSpmReadFile opens the file and parses
' it in order through m_frRead: file list, description, summary values, spectrum type, then
' range/frequency pairs. It then passes the still-open reader to ReadNewSpmCalcs for the trailing
' sections, and the reader is closed only after that. CheckSpmConversion decides whether to
' prompt, convert or cancel, and signals cancellation through gbCancel. FrmViewSpmSetLbls runs
' last, so the form shows values after any unit scaling.
Option Strict Off
Option Explicit On

Imports System.IO
Imports FlawCheck2008.modGlobalVars
Imports FlawCheck2008.modUtils

Partial Public Class clsFileIORead

    ''' <summary>
    ''' Parses the whole file in one pass, so each ReadLine depends on the exact line layout. The
    ''' path comes from sSpmFile unless gclsReportTab.bRptReadSpm is set, in which case
    ''' gclsReportTab.sRptSpmFile is used and the form lists are left untouched. gclsFtgTab.mbFRead
    ''' is set True only after every step succeeds; any exception clears it instead.
    ''' </summary>
    Public Sub OLDViewSpmReadFile(ByRef sSpmFile As String)
        Try
            'Used to read the male RGM datafile format
            Dim nItem As Integer
            Dim nFilelistItems As Short
            Dim nCount As Short
            Dim sReadData As String
            Dim sItems() As String
            Dim bContinue As Boolean
            Dim pos1 As Integer
            Dim posLen As Integer
            Dim sTmp1 As String
            Dim e As Exception
            Try
                gclsFtgTab.bRGMFile = False
                If gclsReportTab.bRptReadSpm = False Then
                    m_fsInput = New FileStream(sSpmFile, FileMode.Open, FileAccess.Read)
                Else
                    m_fsInput = New FileStream(gclsReportTab.sRptSpmFile, FileMode.Open, FileAccess.Read)
                End If
                m_frRead = New StreamReader(m_fsInput)

                'Get the file list header
                sReadData = m_frRead.ReadLine()

                ' The first line is either a header whose characters at positions 1 to 4 (after
                ' the first character) read "flaw", with the count on the next line, or the count
                ' itself.
                If sReadData.ToLower.Substring(1, 4) = "flaw" Then
                    nFilelistItems = CShort(m_frRead.ReadLine())
                Else
                    nFilelistItems = CInt(sReadData)
                End If
                ' ReDim to the count gives indices 0..n. Entries are filled from 1, so index 0
                ' stays unused, matching the 1-based loops elsewhere.
                ReDim gclsFtgTab.msSpmFileList(nFilelistItems)
                frmViewSpectrum.lstFilelist.Items.Clear()
                For nItem = 1 To nFilelistItems
                    gclsFtgTab.msSpmFileList(nItem) = m_frRead.ReadLine
                    If gclsReportTab.bRptReadSpm = False Then
                        frmViewSpectrum.lstFilelist.Items.Add(gclsFtgTab.msSpmFileList(nItem))
                    End If
                Next

                'Get spectrum description info
                gclsFtgTab.sSpmFileDesc = m_frRead.ReadLine()
                sReadData = m_frRead.ReadLine()
                ' Description lines are joined with CRLF until a line whose text from position 1
                ' starts with "chart" or "unit". The first such line ends the loop.
                Do While sReadData.ToLower.Substring(1, 5) <> "chart" And sReadData.ToLower.Substring(1, 4) <> "unit"
                    gclsFtgTab.sSpmFileDesc = gclsFtgTab.sSpmFileDesc + vbCrLf + sReadData
                    sReadData = m_frRead.ReadLine()
                Loop
                'If Chart Title is included remove it
                If LCase(Trim(sReadData)) = "chart title:" Then
                    ' When the marker is a "Chart Title:" line, the title line and the line after
                    ' it are both skipped.
                    sReadData = m_frRead.ReadLine()
                    sReadData = m_frRead.ReadLine()
                End If
                ' One more line is discarded, so the summary values come from the line after it.
                sReadData = m_frRead.ReadLine
                'Read in summary info
                sReadData = m_frRead.ReadLine
                ' The summary line holds five comma-separated fields: units, time, max value,
                ' absolute max range, and global mean. Quotes in the units are turned into spaces
                ' and trimmed, so "\"psi\"" becomes "psi". With fewer than five fields, the
                ' indexing raises an exception, which the Catch below handles.
                sItems = sReadData.Split(","c)
                gclsFtgTab.sSpmFileUnits = sItems(0)
                'Remove quotes from the units
                gclsFtgTab.sSpmFileUnits = gclsFtgTab.sSpmFileUnits.Replace(Chr(34), " ")
                gclsFtgTab.sSpmFileUnits = gclsFtgTab.sSpmFileUnits.Trim()
                gclsFtgTab.fSpmFileTime = CSng(sItems(1))
                gclsFtgTab.fSpmFileMaxP = CSng(sItems(2))
                gclsFtgTab.fSpmFileAbsMaxRg = CSng(sItems(3))
                gclsFtgTab.fSpmFileGlobMeanLoad = CSng(sItems(4))
                sReadData = m_frRead.ReadLine
                ' If this line is not already one of the four type headings, it is taken to carry
                ' a yield-cycle value after a colon.
                If LCase(Trim(sReadData)) <> "pressure, frequency" And _
                        LCase(Trim(sReadData)) <> "stress, frequency" And _
                        LCase(Trim(sReadData)) <> "load, frequency" And _
                        LCase(Trim(sReadData)) <> "moment, frequency" Then

                    pos1 = sReadData.IndexOf(":", 1)
                    posLen = sReadData.Length()
                    ' Takes the text after the first colon and drops its last character. For "abc:
                    ' 12x" (length 8, colon at 3), Right takes 4 characters, giving " 12x", then
                    ' "12x" after trimming, then "12".
                    sTmp1 = Trim(Right(sReadData, posLen - pos1 - 1))
                    sTmp1 = sTmp1.Substring(0, sTmp1.Length() - 1)
                    gclsFtgTab.dQYieldCycle = CDbl(sTmp1)
                    sReadData = m_frRead.ReadLine
                    'Replace quotes if user input file was not done with Notepad
                    sReadData = sReadData.Replace(Chr(34), " ")
                    sReadData = sReadData.Trim
                    ' After quotes are removed, a line starting with "QYE" (any case) is skipped,
                    ' so the type search below starts on the following line.
                    If sReadData.Substring(0, 3).ToUpper = "QYE" Then
                        sReadData = m_frRead.ReadLine
                    End If
                End If
                'NOTE:added back to the code.  For RGM
                'Determine the spectrum type
                bContinue = True
                ' Each candidate line is trimmed and lowercased, then its first and last
                ' characters (the quotes) are dropped before matching. Pressure, stress, load and
                ' moment map to iSPMType 0 to 3. Non-matching lines are skipped until one matches.
                Do While bContinue = True
                    sTmp1 = LCase(Trim(sReadData))
                    'Remove quotes again for user input file
                    sTmp1 = sTmp1.Substring(1, sTmp1.Length - 2)
                    If sTmp1 = "pressure, frequency" Then
                        gclsFtgTab.iSPMType = 0
                        bContinue = False
                    ElseIf sTmp1 = "stress, frequency" Then
                        gclsFtgTab.iSPMType = 1
                        bContinue = False
                    ElseIf sTmp1 = "load, frequency" Then
                        gclsFtgTab.iSPMType = 2
                        bContinue = False
                    ElseIf sTmp1 = "moment, frequency" Then
                        gclsFtgTab.iSPMType = 3
                        bContinue = False
                    Else
                        sReadData = m_frRead.ReadLine
                    End If
                Loop

                'Read the pressure ranges and frequencies
                nCount = 0
                sReadData = m_frRead.ReadLine()
                ' Reads "range,frequency" rows until a blank line or end of stream. Both arrays
                ' grow by one per row, staying 1-based. For example, rows "100,5" and "200,3" give
                ' mfSpmFilePRange(1)=100, mfSpmFileFreq(1)=5, mfSpmFilePRange(2)=200, and an upper
                ' bound of 2.
                Do Until sReadData = ""
                    nCount = nCount + 1
                    ReDim Preserve gclsFtgTab.mfSpmFilePRange(nCount)
                    ReDim Preserve gclsFtgTab.mfSpmFileFreq(nCount)
                    sItems = sReadData.Split(","c)
                    gclsFtgTab.mfSpmFilePRange(nCount) = CSng(sItems(0))
                    gclsFtgTab.mfSpmFileFreq(nCount) = CSng(sItems(1))
                    'Termination check for eof added for RGM process.
                    If m_frRead.EndOfStream = False Then
                        sReadData = m_frRead.ReadLine
                    Else
                        sReadData = ""
                    End If
                Loop

                ' Continues reading from the current reader position, so it must run here, before
                ' the Finally closes m_frRead.
                ReadNewSpmCalcs()

                ' gbCancel is cleared first, because CheckSpmConversion and its helpers set it to
                ' True to stop the run.
                gbCancel = False
                CheckSpmConversion()

                'Set labels
                FrmViewSpmSetLbls()
                gclsFtgTab.mbFRead = True

            Catch e
                ' In batch mode no dialog is shown; the error is recorded in msBatchQA for the
                ' batch report instead.
                If gbBatchmode = False Then
                    MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsFtgTab.msBatchQA = "BatchError - Error in spectrum file load"
                End If
                gclsFtgTab.mbFRead = False
            End Try

        Finally
            ' The outer Finally closes the reader and the stream whether parsing succeeded or was
            ' caught above.
            If m_frRead IsNot Nothing Then m_frRead.Close()
            If m_fsInput IsNot Nothing Then m_fsInput.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads two optional sections that follow the main pairs: PT range/frequency, then R-ratio
    ''' range/frequency. Each array is first reset to a single element (index 0), so a file that
    ''' ends early leaves it with upper bound 0. Each section is entered only if data remains. Its
    ''' first line is read and discarded, and the second is the first data row. Rows are read until
    ''' a blank line or end of stream, just like the main pairs.
    ''' </summary>
    Public Sub ReadNewSpmCalcs()
        'Reads in some new spectrum calcs that should go into the RGM datafile
        Dim sReadData As String
        Dim sItems() As String
        Dim nCount As Short

        'Read in the PT ranges
        ReDim gclsFtgTab.mfPTRange(0)
        ReDim gclsFtgTab.mfPTFreq(0)
        If m_frRead.EndOfStream = False Then
            nCount = 0
            sReadData = m_frRead.ReadLine()
            sReadData = m_frRead.ReadLine()
            Do Until sReadData = ""
                nCount = nCount + 1
                ReDim Preserve gclsFtgTab.mfPTRange(nCount)
                ReDim Preserve gclsFtgTab.mfPTFreq(nCount)
                sItems = sReadData.Split(","c)
                gclsFtgTab.mfPTRange(nCount) = CSng(sItems(0))
                gclsFtgTab.mfPTFreq(nCount) = CSng(sItems(1))
                'Termination check for eof added for RGM process.
                If m_frRead.EndOfStream = False Then
                    sReadData = m_frRead.ReadLine
                Else
                    sReadData = ""
                End If
            Loop
        End If


        'Read in the R ratio ranges
        ReDim gclsFtgTab.mfRratioRange(0)
        ReDim gclsFtgTab.mfRratioFreq(0)
        If m_frRead.EndOfStream = False Then
            nCount = 0
            sReadData = m_frRead.ReadLine()
            sReadData = m_frRead.ReadLine()
            Do Until sReadData = ""
                nCount = nCount + 1
                ReDim Preserve gclsFtgTab.mfRratioRange(nCount)
                ReDim Preserve gclsFtgTab.mfRratioFreq(nCount)
                sItems = sReadData.Split(","c)
                gclsFtgTab.mfRratioRange(nCount) = CSng(sItems(0))
                gclsFtgTab.mfRratioFreq(nCount) = CSng(sItems(1))
                'Termination check for eof added for RGM process.
                If m_frRead.EndOfStream = False Then
                    sReadData = m_frRead.ReadLine
                Else
                    sReadData = ""
                End If
            Loop
            gclsFtgTab.bRGMFile = False
        End If
    End Sub

    ''' <summary>
    ''' Units are compared case-insensitively. In interactive mode, off tab index 3, a mismatch is
    ''' checked for convertibility. If convertible, the user chooses: Yes scales the data, No keeps
    ''' it as is, and Cancel sets gbCancel. If not convertible, SpmMsg1 reports the error and
    ''' cancels. The ElseIf branch runs ConvertBatchSpm in batch mode, or for a mismatch on tab 3.
    ''' Matching units in interactive mode leave the data unchanged.
    ''' </summary>
    Public Sub CheckSpmConversion()
        'Checks for spectrum units conversion.  If spectrum units
        'don't match user selected units and they are both
        'PSI or both KPA, asks user if they wish to convert
        'the file units to agree with user selected units.
        Dim bResult As Boolean
        Dim sMsgStr As String = ""
        Dim iResult As Short
        Dim tempTab As clsTabFtg

        tempTab = gclsFtgTab
        If LCase(tempTab.sSpmFileUnits) <> LCase(tempTab.sUnits) And _
        frmMain.tabFlawCheck.SelectedIndex <> 3 And gbBatchmode = False Then
            'Possible conversion is KPA<->PSI
            bResult = CheckSPMUnits()
            If bResult = True Then
                SpmMsg2(sMsgStr)
                ' The MsgBox result is converted to Short and compared against the MsgBoxResult
                ' values.
                iResult = CShort(MsgBox(sMsgStr, MsgBoxStyle.YesNoCancel, "Units Warning"))
                If iResult = MsgBoxResult.Yes Then
                    ConvertSpectrum()
                ElseIf iResult = MsgBoxResult.Cancel Then
                    gbCancel = True  'Exit out.  Don't run the program at all.
                    Exit Sub
                End If
            Else
                SpmMsg1()
                Exit Sub
            End If
        ElseIf LCase(tempTab.sSpmFileUnits) <> LCase(tempTab.sUnits) Or gbBatchmode = True Then
            ConvertBatchSpm()
        End If
        tempTab = Nothing
    End Sub

    ''' <summary>
    ''' Maps iSPMType and iLoadTypeFtg (0 to 3) to display names for the error text. Any other value
    ''' leaves the name empty. Always sets gbCancel, so the caller's run stops after this message.
    ''' </summary>
    Private Sub SpmMsg1()
        Dim sMsgSPM, sMsgForm As String
        Dim tempTab As clsTabFtg

        sMsgSPM = ""
        sMsgForm = ""

        tempTab = gclsFtgTab

        'Determine the Spectrum units for message
        If tempTab.iSPMType = 0 Then
            sMsgSPM = "Pressure"
        ElseIf tempTab.iSPMType = 1 Then
            sMsgSPM = "Stress"
        ElseIf tempTab.iSPMType = 2 Then
            sMsgSPM = "Axial Load"
        ElseIf tempTab.iSPMType = 3 Then
            sMsgSPM = "Moment Load"
        End If

        'Determine the Analysis units for the message
        If tempTab.iLoadTypeFtg = 0 Then
            sMsgForm = "Pressure"
        ElseIf tempTab.iLoadTypeFtg = 1 Then
            sMsgForm = "Stress"
        ElseIf tempTab.iLoadTypeFtg = 2 Then
            sMsgForm = "Axial Load"
        ElseIf tempTab.iLoadTypeFtg = 3 Then
            sMsgForm = "Moment Load"
        End If

        MessageBox.Show("The file selected is incompatible with the selected analysis." + vbCr + _
                    "    The spectrum file is in units of " + sMsgSPM + ". They are " + _
                    tempTab.sSpmFileUnits + "." + vbCr + "    The chosen analysis is in units of " + sMsgForm + _
                    ". They are " + tempTab.sUnits + "." + vbCr + vbCr + _
                    "Therefore, the analysis cannot be completed.", _
                    "Units Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        tempTab = Nothing
        gbCancel = True

    End Sub

    ''' <summary>
    ''' Fills the caller's string with the Yes/No/Cancel prompt text; no other state changes.
    ''' </summary>
    Private Sub SpmMsg2(ByRef sMsgStr As String)
        sMsgStr = "The units contained within the selected " & _
            "spectrum file do not match the chosen analysis!  " & vbCr & _
            "    If you wish to convert the spectrum data TO the FORM DEFINED units, click Yes. " & vbCr & _
            "    If you wish to accept the current data without converting, click No (ERRORS MAY RESULT!)." & vbCr & _
            "    If you have made a file selection error, click Cancel." & vbCr & vbCr & _
            "Default units:" & vbCr & _
            "    Metric units of PRESSURE in a CURVED SHELL = kPa " & vbCr & _
            "    Metric units of STRESS in a FLAT PLATE = MPa " & vbCr & _
            "    Metric units of LOAD = N " & vbCr & _
            "    Metric units of MOMENT = N-mm " & vbCr & vbCr & _
            "    Imperial units of PRESSURE in a CURVED SHELL = psi " & vbCr & _
            "    Imperial units of STRESS in a FLAT PLATE = psi " & vbCr & _
            "    Imperial units of LOAD = lbf " & vbCr & _
            "    Imperial units of MOMENT = lbf-in "
    End Sub

    ''' <summary>
    ''' Pressure pairs (kPa/psi) count only when both iSPMType and iLoadTypeFtg are 0. Stress pairs
    ''' (MPa/psi) count only when both are 1. The force (N/lbf) and moment (N-mm/lbf-in) pairs are
    ''' accepted without checking the type fields. Any other combination returns False.
    ''' </summary>
    Public Function CheckSPMUnits() As Boolean
        'Determine if the selected spectrum data is in units that
        'can be converted EASILY:  KPA <-> PSI
        'Returns TRUE if compatible
        'Returns FALSE if incompatible

        Dim bResult As Boolean = True
        Dim tempTab As clsTabFtg

        tempTab = gclsFtgTab
        'Determine whether the units are compatible with the selected analysis.
        If (LCase(tempTab.sSpmFileUnits) = "kpa" And LCase(tempTab.sUnits) = "psi" And tempTab.iSPMType = 0 And tempTab.iLoadTypeFtg = 0) Or _
            (LCase(tempTab.sSpmFileUnits) = "psi" And LCase(tempTab.sUnits) = "kpa" And tempTab.iSPMType = 0 And tempTab.iLoadTypeFtg = 0) Or _
            (LCase(tempTab.sSpmFileUnits) = "mpa" And LCase(tempTab.sUnits) = "psi" And tempTab.iSPMType = 1 And tempTab.iLoadTypeFtg = 1) Or _
            (LCase(tempTab.sSpmFileUnits) = "psi" And LCase(tempTab.sUnits) = "mpa" And tempTab.iSPMType = 1 And tempTab.iLoadTypeFtg = 1) Or _
            (LCase(tempTab.sSpmFileUnits) = "n" And LCase(tempTab.sUnits) = "lbf") Or _
            (LCase(tempTab.sSpmFileUnits) = "lbf" And LCase(tempTab.sUnits) = "n") Or _
            (LCase(tempTab.sSpmFileUnits) = "n-mm" And LCase(tempTab.sUnits) = "lbf-in") Or _
            (LCase(tempTab.sSpmFileUnits) = "lbf-in" And LCase(tempTab.sUnits) = "n-mm") Then
            bResult = True
        Else
            bResult = False
        End If
        tempTab = Nothing

        CheckSPMUnits = bResult

    End Function

    ''' <summary>
    ''' iFTGUnits 0 selects a factor for the imperial analysis and 1 for the metric analysis. Metric
    ''' factors are the reciprocals of the same module constants. Each branch records the other
    ''' system's unit name in sOldUnits. An unmatched unit shows an error and returns without
    ''' scaling. For any other iFTGUnits value, neither branch runs and fConvFactor is passed on
    ''' with its default of 0.
    ''' </summary>
    Public Sub ConvertSpectrum()
        Dim fConvFactor As Single
        'If the user clicks YES to convert the spectrum, then the
        'conversion happens here.

        Dim tempTab As clsTabFtg
        tempTab = gclsFtgTab

        If tempTab.iFTGUnits = 0 Then
            'Convert from spectrum units to Imperial
            If LCase(tempTab.sSpmFileUnits) = "psi" And tempTab.iSPMType = 0 Then
                fConvFactor = CSng(PSI_KPA)
                tempTab.sOldUnits = "kPa"
            ElseIf LCase(tempTab.sSpmFileUnits) = "psi" And tempTab.iSPMType = 1 Then
                fConvFactor = CSng(PSI_MPA)
                tempTab.sOldUnits = "MPa"
            ElseIf LCase(tempTab.sSpmFileUnits) = "lbf" Then
                fConvFactor = CSng(LBF_N)
                tempTab.sOldUnits = "N"
            ElseIf LCase(tempTab.sSpmFileUnits) = "lbf-in" Then
                fConvFactor = CSng(LBFIN_NMM)
                tempTab.sOldUnits = "N-mm"
            Else
                'No conversion is needed or there is a problem
                MessageBox.Show("The file selected is incompatible with the selected analysis." + vbCr + _
                    "    The file units are " + tempTab.sSpmFileUnits + "." + vbCr + _
                    "    The selected analysis units are " + tempTab.sUnits + "." + vbCr + vbCr + _
                    "Therefore, the analysis cannot be completed.", _
                    "Units Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        ElseIf tempTab.iFTGUnits = 1 Then
            'Convert FROM spectrum units TO Metric
            If LCase(tempTab.sSpmFileUnits) = "kpa" And tempTab.iSPMType = 0 Then
                fConvFactor = CSng((1 / PSI_KPA))
                tempTab.sOldUnits = "psi"
            ElseIf LCase(tempTab.sSpmFileUnits) = "mpa" And tempTab.iSPMType = 1 Then
                fConvFactor = CSng((1 / PSI_MPA))
                tempTab.sOldUnits = "psi"
            ElseIf LCase(tempTab.sSpmFileUnits) = "n" Then
                fConvFactor = CSng((1 / LBF_N))
                tempTab.sOldUnits = "lbf"
            ElseIf LCase(tempTab.sSpmFileUnits) = "n-mm" Then
                fConvFactor = CSng((1 / LBFIN_NMM))
                tempTab.sOldUnits = "lbf-in"
            Else
                'No conversion is needed or there is a problem
                MessageBox.Show("The file selected is incompatible with the selected analysis." + vbCr + _
                    "    The file units are " + tempTab.sSpmFileUnits + "." + vbCr + _
                    "    The selected analysis units are " + tempTab.sUnits + "." + vbCr + vbCr + _
                    "Therefore, the analysis cannot be completed.", _
                    "Units Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        tempTab = Nothing

        ConvertSpm(fConvFactor)
    End Sub

    ''' <summary>
    ''' Multiplies the three summary values and each range from index 1 to the upper bound by the
    ''' factor. Frequencies, time, and the PT and R-ratio arrays are left unchanged.
    ''' </summary>
    Private Sub ConvertSpm(ByRef fConvFactor As Single)
        Dim nUBound1 As Short
        Dim nPressElem As Short
        Dim tempTab As clsTabFtg

        tempTab = gclsFtgTab
        nUBound1 = CShort(tempTab.mfSpmFilePRange.GetUpperBound(0))
        tempTab.fSpmFileMaxP = tempTab.fSpmFileMaxP * fConvFactor
        tempTab.fSpmFileAbsMaxRg = tempTab.fSpmFileAbsMaxRg * fConvFactor
        tempTab.fSpmFileGlobMeanLoad = tempTab.fSpmFileGlobMeanLoad * fConvFactor

        For nPressElem = 1 To nUBound1
            tempTab.mfSpmFilePRange(nPressElem) = tempTab.mfSpmFilePRange(nPressElem) * fConvFactor
        Next nPressElem
        tempTab = Nothing
    End Sub

    ''' <summary>
    ''' The factor is chosen from the file units alone: kPa uses 0.001, psi/lbf/lbf-in use the
    ''' module constants, and anything else uses 1, which leaves values unchanged.
    ''' </summary>
    Public Sub ConvertBatchSpm()
        Dim fConvFactor As Single
        Dim nUBound1 As Short
        Dim nPressElem As Short
        Dim tempTab As clsTabFtg

        tempTab = gclsFtgTab
        If LCase(tempTab.sSpmFileUnits) = "kpa" Then
            fConvFactor = 0.001  'Convert to MPa
        ElseIf LCase(tempTab.sSpmFileUnits) = "psi" Then
            fConvFactor = CSng(PSI_MPA)
        ElseIf LCase(tempTab.sSpmFileUnits) = "lbf" Then
            fConvFactor = CSng(LBF_N)
        ElseIf LCase(tempTab.sSpmFileUnits) = "lbf-in" Then
            fConvFactor = CSng(LBFIN_NMM)
        Else
            fConvFactor = 1 'Means no conversion / invalid case
        End If

        '3 cases where no conversion is needed
        'Case 1 - KPA analysis
        '       - PSI units imported and KPA converted
        'Case 2 - PSI analysis
        '       - KPA units imported and PSI converted
        'Case 3 - FLAT EXP analysis
        '       - Imperial units imported and filament stress converted
        If Not (gbBatchmode = True And gclsBatch.iBatchSelect = 5 And LCase(tempTab.sSpmFileUnits) = LCase(tempTab.sUnits)) _
            Or LCase(tempTab.sSpmFileUnits) <> LCase(tempTab.sUnits) Then

            'Convert spectrum units from KPA/PSI to Metric/Imperial
            tempTab.fSpmFileMaxP = tempTab.fSpmFileMaxP * fConvFactor
            tempTab.fSpmFileAbsMaxRg = tempTab.fSpmFileAbsMaxRg * fConvFactor
            tempTab.fSpmFileGlobMeanLoad = tempTab.fSpmFileGlobMeanLoad * fConvFactor
            nUBound1 = CShort(tempTab.mfSpmFilePRange.GetUpperBound(0))
            For nPressElem = 1 To nUBound1
                tempTab.mfSpmFilePRange(nPressElem) = tempTab.mfSpmFilePRange(nPressElem) * fConvFactor
            Next
        End If
        tempTab = Nothing
    End Sub

    ''' <summary>
    ''' Fills the viewer only when not reading for a report. Time and description are shown as they
    ''' are. Values above 10000 are shown in "0.00E+00" form, and others are rounded to one decimal.
    ''' For example, 12345 shows as "1.23E+04" and 123.456 as "123.5".
    ''' </summary>
    Public Sub FrmViewSpmSetLbls()
        'Sets the labels for the Form ViewSpm screen

        Dim nUBound, nCount As Short
        Dim sFlawSPM As String
        With frmViewSpectrum
            If gclsReportTab.bRptReadSpm = False Then
                ' Relies on Option Strict Off to convert the Single to label text.
                .lblTime.Text = gclsFtgTab.fSpmFileTime
                .txtUserInfo.Text = gclsFtgTab.sSpmFileDesc

                FormatViewSpmLbls(.lblMaxPressure, gclsFtgTab.fSpmFileMaxP)
                FormatViewSpmLbls(.lblMaxRange, gclsFtgTab.fSpmFileAbsMaxRg)
                FormatViewSpmLbls(.lblMeanPressure, gclsFtgTab.fSpmFileGlobMeanLoad)

                .lstRangeFreq.Items.Clear()
                nUBound = CShort(gclsFtgTab.mfSpmFilePRange.GetUpperBound(0))
                For nCount = 1 To nUBound
                    'Turn the single into a string and then put it into
                    'the ListBox.
                    If gclsFtgTab.mfSpmFilePRange(nCount) > 10000 Then
                        sFlawSPM = gclsFtgTab.mfSpmFilePRange(nCount).ToString("0.00E+00") + ", " + gclsFtgTab.mfSpmFileFreq(nCount).ToString
                    Else
                        sFlawSPM = System.Math.Round(gclsFtgTab.mfSpmFilePRange(nCount), 1).ToString + ", " + gclsFtgTab.mfSpmFileFreq(nCount).ToString
                    End If
                    .lstRangeFreq.Items.Add(sFlawSPM)
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Applies the same 10000 threshold as the range list, so labels and list entries share one
    ''' format rule.
    ''' </summary>
    Private Sub FormatViewSpmLbls(ByRef lblLBL As Label, ByRef fFormatVal As Single)

        If (fFormatVal > 10000) Then
            lblLBL.Text = fFormatVal.ToString("0.00E+00")
        Else
            lblLBL.Text = System.Math.Round(fFormatVal, 1).ToString
        End If
    End Sub

End Class
