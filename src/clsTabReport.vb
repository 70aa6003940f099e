' Builds a rich-text summary report on frmMain from analysis files (spectrum, fatigue, fracture,
' batch) and a generated title page, holding the shared state those steps need. The usual path is
' CMDSummarySpm, then OpenReportFile (which picks a file filtered by iModule), then FileToRichText
' (which dispatches on iModule). For spectra that means FormatSpectrumFile, which chooses an old
' or new reader by file version and then writes sections one after another with WriteToClipboard.
' Fields such as mbFRead, mlStart, mlEnding and mvDummy are shared between these methods, so a
' failing step clears mbFRead and later steps skip their writes. LockWindowUpdate brackets
' multi-step edits so the report is not redrawn mid-change.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Public Class clsTabReport

    ''''' GET TEMP. FILE '''''

    Private mbFracSIUnits As Boolean
    ''' <summary>
    ''' Text that InsertParse1 splits on carriage returns; the parse consumes it, so callers reload
    ''' it before each call.
    ''' </summary>
    Private mvParseDummy1 As Object
    ''' <summary>
    ''' Scratch text buffer reused for each piece passed to WriteToClipboard.
    ''' </summary>
    Private mvDummy As Object
    Private mvDummy2 As Object
    Private mvParseDummy2 As Object
    Private mbFracCgdRead As Boolean
    
    Private mbRightHeader As Boolean
    Private mbStressFile As Boolean

    'variables to control insert file
    Public mlEnding As Integer
    ''' <summary>
    ''' Report position where the current insertion began; SetUpRichTxt and CMDInsertTPage set it,
    ''' and FormatTitlePage searches from it up to mlEnding.
    ''' </summary>
    Public mlStart As Integer
    Public miFracForm As Int16
    Private msTitle As String
    Public mfRptSMYS As Single

    Private msVersion As String
    Public mbFRead As Boolean
    ''' <summary>
    ''' Count of failure-result files added since the report was last cleared; FileToRichText
    ''' increments it and CMDSummaryClear resets it to 0.
    ''' </summary>
    Public miNFracFiles As Int16
    ''' <summary>
    ''' Spectrum file version from SelectSpmRoutine; it stays 1 when the first line carries no
    ''' version, and FormatSpectrumFile writes the rainflow matrix only from 4.2 up.
    ''' </summary>
    Public mfVersion As Single
    Public miMajor As Integer
    Public miMinor As Integer
    Public mbMultiStress As Boolean     'used to determine if multi stress files were used to calculate fatigue results
    Public msCaseName() As String 'used to save the case name of each stress definition file
    Public miFrFile As Int16 '1=fr1 2=fr2 3=fr3
    Private miSectionType As Integer    'used to determine which page header to use

    Public mbUndoRpt As Boolean
    
    Private miModule As Integer
    ''' <summary>
    ''' Selects the file kind: 1 spectrum, 2 or 6 fatigue (.ftg/.sna), 3 crack growth, 4 failure
    ''' results, 5 batch; OpenReportFile uses it for the filter and FileToRichText uses it for the
    ''' formatter.
    ''' </summary>
    Public Property iModule() As Integer
        Get
            Return miModule
        End Get
        Set(ByVal value As Integer)
            miModule = value
        End Set
    End Property


    Private mbRptReadSpm As Boolean
    Public Property bRptReadSpm() As Boolean
        Get
            Return mbRptReadSpm
        End Get
        Set(ByVal value As Boolean)
            mbRptReadSpm = value
        End Set
    End Property

    Private msRptSpmFile As String
    Public Property sRptSpmFile() As String
        Get
            Return msRptSpmFile
        End Get
        Set(ByVal value As String)
            msRptSpmFile = value
        End Set
    End Property

    Private mbGraphIn As Boolean
    Public Property bGraphIn() As Boolean
        Get
            Return mbGraphIn
        End Get
        Set(ByVal value As Boolean)
            mbGraphIn = value
        End Set
    End Property

    Private msAnalysisTitle As String
    Public Property sAnalysisTitle() As String
        Get
            Return msAnalysisTitle
        End Get
        Set(ByVal value As String)
            msAnalysisTitle = value
        End Set
    End Property

    Private msNProj As String
    Public Property sNProj() As String
        Get
            Return msNProj
        End Get
        Set(ByVal value As String)
            msNProj = value
        End Set
    End Property

    Private msCompleteBy As String
    Public Property sCompleteBy() As String
        Get
            Return msCompleteBy
        End Get
        Set(ByVal value As String)
            msCompleteBy = value
        End Set
    End Property

    Private msCompDt As String
    Public Property sCompDt() As String
        Get
            Return msCompDt
        End Get
        Set(ByVal value As String)
            msCompDt = value
        End Set
    End Property

    Private msCompInfo As String
    Public Property sCompInfo() As String
        Get
            Return msCompInfo
        End Get
        Set(ByVal value As String)
            msCompInfo = value
        End Set
    End Property

    Private msRptFtgFile As String
    Public Property sRptFtgFile() As String
        Get
            Return msRptFtgFile
        End Get
        Set(ByVal value As String)
            msRptFtgFile = value
        End Set
    End Property

    Private msRptCgdFile As String
    Public Property sRptCgdFile() As String
        Get
            Return msRptCgdFile
        End Get
        Set(ByVal value As String)
            msRptCgdFile = value
        End Set
    End Property

    Private msRptFrFile As String
    Public Property sRptFrFile() As String
        Get
            Return msRptFrFile
        End Get
        Set(ByVal value As String)
            msRptFrFile = value
        End Set
    End Property

    Private msRptBCHFile As String
    Public Property sRptBCHFile() As String
        Get
            Return msRptBCHFile
        End Get
        Set(ByVal value As String)
            msRptBCHFile = value
        End Set
    End Property


    '================================================================
    Public Sub InitializeReportVars()
        sAnalysisTitle = ""
        sNProj = ""
        sCompleteBy = ""
        sCompInfo = "Company Name Here"
        ' Today is a Date, so with Option Strict Off it becomes a string using the current
        ' culture's short date format.
        sCompDt = Today
        IsEnabledRepTabCmds()
        With frmMain
            .Backup()
            ' Rendering of the report is suspended while its font and alignment are reset, and
            ' passing 0 resumes it.
            LockWindowUpdate(.rtfSumReport.Handle.ToInt32)
            .rtfSumReport.Font = New Font("Arial", 10, FontStyle.Regular)
            .rtfSumReport.SelectionAlignment = HorizontalAlignment.Left
            LockWindowUpdate(0)
        End With
        bGraphIn = True
    End Sub

    Public Sub IsEnabledResultCMDs(ByVal bEnabled As Boolean)
        With frmMain
            .cmdSumSpmChrt.Enabled = bEnabled
            .cmdSumFtgChrt.Enabled = bEnabled
            .cmdSumFracChrt.Enabled = bEnabled
        End With
    End Sub
    
    Public Sub CMDSummaryClear()
        Dim lResult As Long
        With frmMain
            SendMessage(.rtfSumReport.Handle.ToInt32, 771, 0, lResult)
            .rtfSumReport.Text = ""
            .rtfSumReport.SelectionStart = 0
            .rtfSumReport.SelectionLength = 0
            ' Only the spectrum, fatigue and failure paths are cleared here, so the crack-growth
            ' and batch paths keep their last values.
            sRptSpmFile = ""
            sRptFtgFile = ""
            sRptFrFile = ""
            IsEnabledRepTabCmds()
            .ClearUndo()
            ' Resets the fracture file count so the next failure file added counts as the first.
            miNFracFiles = 0
            .Backup()
        End With
    End Sub

    Public Sub IsEnabledRepTabCmds()
        With frmMain
            ' Turns off all three chart commands plus fatigue chart and save, so nothing can act
            ' on report content until a file is added again.
            IsEnabledResultCMDs(False)
            .cmdFatigueChart.Enabled = False
            .cmdSumSave.Enabled = False
        End With


    End Sub

    Public Sub CMDSummaryTitlePage()
        frmTitlePage.ShowDialog()
        bGraphIn = False
        frmMain.Backup()
    End Sub

    Public Sub CMDInsertTPage_Click()
        Dim iNReturns As Int16
        Dim I As Short
        Dim bFoundRet As Boolean
        Dim vParse3 As Object = Nothing
        With frmMain
            ' The caret is saved and then moved to 0, so the title page is always written at the
            ' top of the report.
            mlEnding = .rtfSumReport.SelectionStart
            .rtfSumReport.SelectionStart = 0
            mlStart = 0
            LockWindowUpdate(.rtfSumReport.Handle.ToInt32)
            .rtfSumReport.SelectionAlignment = HorizontalAlignment.Center
            mvParseDummy1 = sAnalysisTitle
            'Perform the parse routine
            InsertParse1(vParse3, iNReturns, bFoundRet)
            mvDummy = vbLf & vbLf & vbLf & vbLf & vbLf
            WriteToClipboard((mvDummy))
            WriteToClipboard((sAnalysisTitle))
            mvDummy = vbLf & "Project No: " & sNProj
            WriteToClipboard((mvDummy))
            mvDummy = ""
            ' For a one-line title iNReturns is 1, so 15 - 1 - 4 gives 10 line feeds before the
            ' completed-by block.
            For I = 1 To (15 - iNReturns - 4)
                mvDummy = mvDummy + vbLf
            Next
            WriteToClipboard((mvDummy))
            mvParseDummy1 = sCompleteBy
            ' Re-counts lines for sCompleteBy; the padding after it shrinks by one line per extra
            ' line of the name.
            InsertParse1(vParse3, iNReturns, bFoundRet)
            mvDummy = vbLf
            WriteToClipboard((mvDummy))

            WriteToClipboard("Completed By: " & vbLf)
            WriteToClipboard((sCompleteBy))
            WriteToClipboard((mvDummy))


            Dim iNumLoop As Short
            iNumLoop = (22 - iNReturns - 2)

            ' mvDummy already holds one vbLf, so for a one-line name this adds 22 - 1 - 2 = 19
            ' more, writing 20 line feeds.
            For I = 1 To iNumLoop
                mvDummy = mvDummy & vbLf
            Next I
            mvParseDummy1 = sCompInfo
            InsertParse1(vParse3, iNReturns, bFoundRet)
            WriteToClipboard((mvDummy))
            WriteToClipboard((sCompInfo))
            WriteToClipboard(vbLf & vbLf & vbLf & vbLf & vbLf & vbLf & vbLf)
            WriteToClipboard((sCompDt))
            mvDummy = ""
            ' Uses the line count of sCompInfo from the parse above; one line gives 12 - 1 - 2 = 9
            ' trailing line feeds.
            For I = 1 To (12 - iNReturns - 2)
                mvDummy = mvDummy & vbLf
            Next
            WriteToClipboard((mvDummy))

            ' The caret position after all writes marks the end of the range that FormatTitlePage
            ' searches.
            mlEnding = .rtfSumReport.SelectionStart
            FormatTitlePage()

            .rtfSumReport.SelectionStart = mlEnding
            LockWindowUpdate(0)
            .Backup()

        End With
    End Sub

    ''' <summary>
    ''' Counts lines in mvParseDummy1 by cutting off text up to each vbCr until none is left, for
    ''' example "A" &amp; vbCr &amp; "B" gives 2 and an empty string gives 1; vParse3 ends as "" and
    ''' mvParseDummy1 ends as the last segment.
    ''' </summary>
    Private Sub InsertParse1(ByRef vParse3 As Object, ByRef iNReturns As Short, ByRef bFoundRet As Boolean)

        Dim iPos1 As Integer
        Dim iLenthParse1 As Integer

        iNReturns = 0
        bFoundRet = True
        Do While bFoundRet = True

            iPos1 = InStr(1, mvParseDummy1, vbCr, CompareMethod.Text)

            iLenthParse1 = Len(mvParseDummy1)

            ' With no vbCr, iPos1 is 0 and Left returns "", which ends the loop after this pass is
            ' counted.
            vParse3 = Trim(Left(mvParseDummy1, iPos1))

            ' Right takes everything after the vbCr; when iPos1 is 0 it keeps the whole remaining
            ' text.
            mvParseDummy2 = Trim(Right(mvParseDummy1, iLenthParse1 - iPos1))

            mvParseDummy1 = mvParseDummy2

            iNReturns = iNReturns + 1

            If vParse3 = "" Then
                bFoundRet = False

            End If
        Loop


    End Sub

    Private Sub FormatTitlePage()
        Dim iLocation As Integer
        With frmMain
            ' Find selects the match, so the larger font below applies only to the title text
            ' between mlStart and mlEnding.
            iLocation = .rtfSumReport.Find(sAnalysisTitle, mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)

            If iLocation <> -1 Then
                .rtfSumReport.SelectionFont = New Font("Arial", 14, FontStyle.Regular)
            End If


        End With

    End Sub

    ''' <summary>
    ''' Fills a 255-character buffer through the Win32 GetTempFileName call with prefix "bb" and
    ''' unique value 0, so the API picks the name; it returns True when the call reports a nonzero
    ''' result, and the name is trimmed at its first null.
    ''' </summary>
    Public Function GetTempFile(ByRef lpTempFilename As String) As Boolean
        lpTempFilename = New String(vbNullChar, 255)
        GetTempFile = (0 < GetTempFilename(temppath, "bb", 0, lpTempFilename))
        lpTempFilename = StripTerminator(lpTempFilename)
    End Function

    Public Function temppath() As String

        Dim lReturnValue As Integer
        Dim sPathName As String
        sPathName = New String(vbNullChar, 255)
        ' GetTempPath returns the number of characters written, which is used to cut off the
        ' unused buffer.
        lReturnValue = GetTempPath(255, sPathName)

        If (0 < lReturnValue) Then
            'valid temp path; strip of remainder of string
            sPathName = Left(sPathName, lReturnValue)
        End If

        temppath = sPathName

        '  make sure we don't end up with a double \ at the end at the end of the path.:
        If Right(temppath, 1) = "\" Then
            temppath = Left(temppath, Len(temppath) - 1)
        End If

    End Function
    Public Function StripTerminator(ByVal strString As String) As String

        ' Search for a terminating null; if present, strip it and all
        '  characters following; if not present, pass back original string.
        Dim intZeroPos As Int16

        ' Keeps only the text before the first null, as in a buffer filled by a Win32 call.
        intZeroPos = InStr(strString, vbNullChar)
        If (intZeroPos > 0) Then
            StripTerminator = Left(strString, intZeroPos - 1)
        Else
            StripTerminator = strString
        End If
    End Function

    Public Sub CMDSummarySpm()


        Dim bInsertFile As Boolean


        ' Set before the dialog so OpenReportFile offers the spectrum filter, and set again before
        ' FileToRichText so the spectrum branch runs.
        iModule = 1

        bInsertFile = True
        OpenReportFile(bInsertFile)
        If bInsertFile Then
            mbFRead = True
            iModule = 1
            FileToRichText()            'fills the report
            ' mbFRead is cleared by any failing read or format step, so the chart command is
            ' enabled only after a complete spectrum section.
            If mbFRead Then
                frmMain.Backup()
                bGraphIn = False
                frmMain.cmdSumSpmChrt.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Used to control the file (IO.file) portion of the InsertFile sub
    ''' </summary>
    ''' <param name="bInsertFile">returns true if an IO.file is selected otherwise IO.file is returned as false</param>
    ''' <remarks>Just opens the Ftg IO.file and sets bInsertFile espectively</remarks>
    Public Sub OpenReportFile(ByRef bInsertFile As Boolean)
        Dim OpenDlg As OpenFileDialog
        Dim testCancelled As DialogResult

        OpenDlg = New OpenFileDialog
        Try

            If iModule = 1 Then
                OpenDlg.Filter = "Spectrum File (*spm)|*.spm"
            ElseIf iModule = 2 Or iModule = 6 Then
                OpenDlg.Filter = "Global Fatigue Results File (*ftg;*.sna)|*.ftg;*.sna"
            ElseIf iModule = 3 Then
                OpenDlg.Filter = "Crack Growth Data (*cgd)|*.cgd"
            ElseIf iModule = 4 Then
                OpenDlg.Filter = "Failure Results File (*.fr1;*.fr2;*.fr3)|*.fr1;*.fr2;*.fr3"
            ElseIf iModule = 5 Then
                OpenDlg.Filter = "Batch Summary File (*bch)|*.bch"
            End If
            OpenDlg.CheckFileExists = True
            ' Drops the last four characters (a dot and three-letter extension) of the previous
            ' file, so the dialog starts from the same base name; a path shorter than four
            ' characters throws and ends in the Catch below.
            OpenDlg.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
            ' With multiple stress definitions the suggested name gets "1" appended.
            If mbMultiStress Then OpenDlg.FileName = OpenDlg.FileName & "1"
            testCancelled = OpenDlg.ShowDialog
            If testCancelled = DialogResult.Cancel Then
                bInsertFile = False
                ' On cancel, gsLastFilePath and the stored report paths stay unchanged.
                Exit Sub
            Else
                If iModule = 1 Then
                    sRptSpmFile = OpenDlg.FileName

                ElseIf iModule = 2 Or iModule = 6 Then
                    sRptFtgFile = OpenDlg.FileName

                ElseIf iModule = 3 Then
                    sRptCgdFile = OpenDlg.FileName

                ElseIf iModule = 4 Then
                    sRptFrFile = OpenDlg.FileName
                    ' The extension sets miFrFile to 1, 2 or 3; any other extension leaves the
                    ' previous value in place.
                    Dim sLast3 As String = LCase(Right(sRptFrFile, 3))
                    If sLast3 = "fr1" Then miFrFile = 1
                    If sLast3 = "fr2" Then miFrFile = 2
                    If sLast3 = "fr3" Then miFrFile = 3


                ElseIf iModule = 5 Then
                    sRptBCHFile = OpenDlg.FileName

                End If
                mbFRead = True
            End If
            gsLastFilePath = OpenDlg.FileName

        Catch excep As Exception
            bInsertFile = False
            mbFRead = False
            ' The error message is suppressed when Err.Number is 2, but the flags above are
            ' cleared in either case.
            If Err.Number <> 2 Then
                MessageBox.Show("Error in file load." & vbCrLf & "Incorrect file type", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Public Sub FileToRichText()

        'VARIBLES
        Dim sFile As String
        sFile = ""
        ' Modules 3 and 6 have no branch here, so for them only the focus and redraw steps below
        ' run.
        If iModule = 1 Then
            FormatSpectrumFile()

        ElseIf iModule = 2 Then
            ' Matches the .sna extension, in any case.
            If IO.Path.GetExtension(msRptFtgFile).ToUpper = ".SNA" Then
                FormatSNAFile()
            Else
                FormatFTGFile()

            End If


        ElseIf iModule = 4 Then
            ' Counts every failure file attempted, and mbFRead is reset to True so this file's
            ' readers alone decide success.
            miNFracFiles = miNFracFiles + 1
            mbFRead = True
            ' SelectFRRoutine picks the format: True uses the older fracture formatter and False
            ' uses the 3.14 formatter.
            If SelectFRRoutine(msRptFrFile) Then
                If mbFRead Then
                    OLDFormatFractureFile(sFile)
                End If
            Else
                If mbFRead Then
                    FormatFractureFile314()
                End If
            End If
            If mbFRead Then
                frmMain.cmdSumFrac.Enabled = True
                frmMain.cmdSumFracChrt.Enabled = True
            End If

        ElseIf iModule = 5 Then
            FormatBatchFile()

        End If

        'File  is now added to the report
        frmMain.rtfSumReport.Focus()
        ' Resumes drawing even when a formatter returned early without unlocking.
        LockWindowUpdate(0)


    End Sub

    Public Sub FormatSpectrumFile()
        'VARIABLES

        Dim bOldSPM As Boolean
        Try
            mbRptReadSpm = True

            ' This also sets mfVersion and miMajor/miMinor, which the writers below and
            ' AddZeroRgstoArray depend on.
            bOldSPM = SelectSpmRoutine(sRptSpmFile)

            Dim clsReadSpm As New clsFileIORead
            If bOldSPM Then
                clsReadSpm.OLDViewSpmReadFile(sRptSpmFile)

            Else
                clsReadSpm.ReadSpmv314(sRptSpmFile)
                ' Missing range bins are filled in only after a successful new-format read.
                If mbFRead Then
                    AddZeroRgstoArray()
                End If


            End If
            clsReadSpm.Dispose()
            clsReadSpm = Nothing
            With gclsFtgTab
                ' Old units are checked before the spectrum file units; any of psi, lbf-in or lbf
                ' in either one (in any letter case) selects units code 1, and anything else gives
                ' 0.
                If LCase(.sOldUnits) = "psi" Or LCase(.sOldUnits) = "lbf-in" Or LCase(.sOldUnits) = "lbf" Then
                    .iFTGUnits = 1
                ElseIf LCase(.sSpmFileUnits) = "psi" Or LCase(.sSpmFileUnits) = "lbf-in" Or LCase(.sSpmFileUnits) = "lbf" Then
                    .iFTGUnits = 1
                Else
                    .iFTGUnits = 0  'get these values from spm file
                End If

                .iLoadFtg = .iSPMType
            End With
            If mbFRead Then
                ' Records the insertion start and suspends drawing; each write below appends in
                ' this fixed order to build the spectrum section.
                SetUpRichTxt()

                WriteSpmHeader()

                If bOldSPM = True Then
                    WriteOldSpmQYE()

                Else
                    WriteSpmEq()
                End If

                WriteSpmPRange()

                If mfVersion >= 4.2F Then
                    WriteRain3DMatrix()
                End If

                WriteSpmLoadRate()
                WriteSpmRratio()

                FormatEndPg()
                ' Cleared before FormatSpectrumPage, which runs after the spectrum read is marked
                ' complete.
                mbRptReadSpm = False
                FormatSpectrumPage()

                frmMain.rtfSumReport.SelectionStart = (mlEnding)

                LockWindowUpdate(0)
            End If

        Catch excep As Exception
            If Err.Number <> 2 Then
                MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show(excep.Message)
                mbFRead = False
            End If
        End Try

    End Sub

    ''''''''''''''''''''''
    'RETURNS TRUE IF NEED TO USE ORIGANAL INPUT ROUTINES
    'RETURN FALSE IF CAN USE NEW SPM INPUT ROUTINE
    '''''''''''''''''''''
    Public Function SelectSpmRoutine(ByVal sSpmFile As String) As Boolean
        ' Returns True for the old reader and False for the 3.14-and-later reader, based on a
        ' version parsed from the file's first input field.
        Dim fMajor As Single
        Dim fMinor As Single
        Dim fRev As Single
        Dim iFile As Int16
        Dim bOldInput As Boolean
        Dim sInputFileLine As String = ""

        Try

            mfVersion = 1
            bOldInput = True  'default is old input

            ' FreeFile gives an unused file number, so this read cannot collide with other open
            ' legacy file handles.
            iFile = FreeFile()
            FileOpen(CInt(iFile), sSpmFile, OpenMode.Input)

            Input(CInt(iFile), sInputFileLine)            'Version
            If sInputFileLine.ToLower.Contains("flaw") Then
                GetVersion(fMajor, fMinor, fRev, sInputFileLine)
                miMajor = fMajor
                miMinor = fMinor
                ' The old reader is used for versions up to 3.14, the minor part counting only at major 3:
                ' 3.14 uses it, while 4.0 and 3.15 do not. Files whose first line lacks "flaw"
                ' also use it, with mfVersion left at 1.
                If fMajor < 3 Or (fMajor = 3 And fMinor <= 14) Then
                    bOldInput = True
                Else
                    bOldInput = False

                End If
                Dim sVersion As String
                ' The version is built as text and converted to Single, so major 4 with minor 2
                ' gives "4.2", and then 4.2 for mfVersion.
                sVersion = fMajor & "." & fMinor
                mfVersion = sVersion
            Else
                bOldInput = True
            End If

            SelectSpmRoutine = bOldInput
            mbFRead = True

        Catch excep As Exception
            MessageBox.Show("Error in spectrum file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            MessageBox.Show(excep.Message)
            mbFRead = False
        Finally
            FileClose(CInt(iFile))
            ' Runs even when the read fails or has no version; the copied values are then whatever
            ' miMajor and miMinor held from before.
            gclsFtgTab.miMajor = miMajor
            gclsFtgTab.miMinor = miMinor
        End Try

    End Function

    ''' <summary>
    ''' Inserts missing pressure-range bins when there are more mean bins than range bins. It
    ''' expects range values to be whole multiples of the first value, and each gap is filled with a
    ''' bin of zero frequency and cleared mean counts.
    ''' </summary>
    Private Sub AddZeroRgstoArray()
        Dim sBadLocation As Boolean
        Dim I As Int16
        Dim J As Int16
        Dim imeanspts As Int16
        Dim tempFreq() As Single
        Dim sortPrng() As Single
        Dim fTemp As Single

        ' With And binding tighter than Or, this passes for major 4 with minor 2 or more, and for
        ' any major above 4; 4.1 fails and 5.0 passes.
        If (gclsFtgTab.miMajor >= 4 And gclsFtgTab.miMinor >= 2) And gclsFtgTab.miMajor >= 4 Or gclsFtgTab.miMajor > 4 Then
            With gclsRainTab
                sortPrng = gclsFtgTab.mfSpmFilePRange
                tempFreq = gclsFtgTab.mfSpmFileFreq


                ' IF THERES MORE MEAN BINS STARTS FROM ZERO

                If UBound(gclsFtgTab.mfMeanBins) > UBound(sortPrng) Then
                    ' The step between bins is the first range value; fTemp holds the value
                    ' expected at position I.
                    fTemp = (sortPrng(1))


                    For I = 1 To UBound(sortPrng)

                        sBadLocation = False

                        For J = 1 To UBound(sortPrng)

                            If fTemp = sortPrng(I) Then sBadLocation = True

                        Next

                        ' Example: ranges 10, 20, 40 with step 10; at I = 3 fTemp is 30 and does
                        ' not match 40, so 30 is inserted at 3 and 40 moves to 4.
                        If sBadLocation = False Then

                            ' The width of the mean-frequency rows is taken from the last row and
                            ' used to size the new last row.
                            imeanspts = UBound(.mutMeanPts(UBound(sortPrng)).lMeanFreq)
                            'RE-DIMENSION ARRAYS
                            ReDim Preserve sortPrng(UBound(sortPrng) + 1)
                            ReDim Preserve tempFreq(UBound(tempFreq) + 1)
                            ReDim Preserve .mutMeanPts(UBound(sortPrng))
                            ReDim .mutMeanPts(UBound(sortPrng)).lMeanFreq(imeanspts)
                            'INSERT ZERO WHERE BAD
                            For J = UBound(sortPrng) To I + 1 Step -1
                                sortPrng(J) = sortPrng(J - 1)
                                tempFreq(J) = tempFreq(J - 1)
                                .mutMeanPts(J).lMeanFreq = .mutMeanPts(J - 1).lMeanFreq.Clone
                            Next
                            'FILL INSERT WITH ZEROS I=FLAW J=MEAN BIN
                            sortPrng(I) = fTemp     'THIS SHOULD EQ 0.0000001
                            tempFreq(I) = 0.0#
                            For J = 1 To imeanspts
                                ' Assigning Nothing sets each mean count to its type's default
                                ' value.
                                .mutMeanPts(I).lMeanFreq(J) = Nothing
                            Next J

                        End If

                        ' The expected value advances one step each time, whether or not a bin was
                        ' inserted.
                        fTemp = fTemp + sortPrng(1)
                    Next

                    ' Copies are stored back, and the mean-point rows were changed in place on
                    ' gclsRainTab.
                    gclsFtgTab.mfSpmFilePRange = sortPrng.Clone
                    gclsFtgTab.mfSpmFileFreq = tempFreq.Clone

                End If

            End With
        End If

    End Sub

    Private Sub SetUpRichTxt()

        LockWindowUpdate(frmMain.rtfSumReport.Handle.ToInt32)

        ' The current caret becomes the start of the section about to be written.
        mlStart = frmMain.rtfSumReport.SelectionStart

        frmMain.rtfSumReport.SelectionAlignment = HorizontalAlignment.Left

    End Sub

    Private Sub WriteSpmHeader()

        'VARIABLES
        Dim iSpmFile As Short
        Dim GrandOlTotal As Short
        With gclsFtgTab
            mvDummy = vbLf & "Load Characterization"
            WriteToClipboard((mvDummy + vbLf + vbLf))


            ' The file list is read from index 1 to its upper bound, so index 0 is skipped and an
            ' upper bound of 0 lists no files.
            GrandOlTotal = .msSpmFileList.GetUpperBound(0)
            For iSpmFile = 1 To GrandOlTotal
                mvDummy = (vbLf)
                WriteToClipboard(mvDummy)
                ' The "Loading Data Files:" label is written once, ahead of the first file name.
                If iSpmFile = 1 Then
                    mvDummy = ("Loading Data Files: ")
                    WriteToClipboard(vbLf + mvDummy + vbLf)
                End If

                WriteToClipboard(vbLf + .msSpmFileList(iSpmFile))


            Next

            mvDummy = ("User Description:")
            WriteToClipboard((vbLf + vbLf + mvDummy))

            WriteToClipboard(vbLf & .sSpmFileDesc & vbLf & vbLf)

            mvDummy = ("Data Summary Information:")
            WriteToClipboard((vbCrLf + mvDummy))

            mvDummy = ("Time(days) = ") & .fSpmFileTime.ToString
            WriteToClipboard((vbLf + mvDummy))

            mvDummy = ("Units = ") & .sSpmFileUnits
            WriteToClipboard((vbCrLf + mvDummy))

            mvDummy = ("Max pressure = ") & .fSpmFileMaxP.ToString
            WriteToClipboard((vbCrLf + mvDummy))

            mvDummy = ("Max pressure range = ") & .fSpmFileAbsMaxRg.ToString
            WriteToClipboard((vbCrLf + mvDummy))

            mvDummy = ("Mean pressure = ") & .fSpmFileGlobMeanLoad.ToString
            WriteToClipboard((vbCrLf + mvDummy))

        End With

    End Sub

    Private Sub WriteOldSpmQYE()

        mvDummy = ("Annual Spectrum Indicator Cycles = " + gclsFtgTab.dQYieldCycle.ToString)
        WriteToClipboard((vbCrLf + mvDummy))

        ' Writes the tab-separated column heading for the pressure/frequency rows that
        ' WriteSpmPRange writes next.
        mvDummy = (vbLf & vbLf & "Pressure" & vbTab & vbTab & "Frequency" & vbLf)
        WriteToClipboard((vbCrLf & vbCrLf + mvDummy))

    End Sub

End Class
