Option Strict Off
Option Explicit On

''' <summary>
''' Reads a batch CSV file into the global arrays gutBatch (fracture mechanics), gutSNBatch (S-N) or
''' gutLOADBatch (load characterization) and checks each case against its limits. Errors are shown
''' in a message box when gclsBatch.miBatchRun is 0, otherwise stored in gclsBatch.msProbBatchError,
''' where each new error replaces the last.
''' </summary>
Public Class clsFileIOReadBatch
    Implements IDisposable

    ''' <summary>
    ''' Count of S-N rows read so far; the current row is at index miNumSN - 1.
    ''' </summary>
    Private miNumSN As Long
    ''' <summary>
    ''' The current row is gutBatch(miFrac - 1), which every BatchChk routine reads.
    ''' </summary>
    Public miFrac As Long 'Number of frac batch jobs
    ''' <summary>
    ''' Index of the load-characterization case being checked; set by the loop in ReadBatchCsvFile.
    ''' </summary>
    Private miNumLd As Long
    ''' <summary>
    ''' True when the row just read is an S-N row; decides which Get and Chk routines run for it.
    ''' </summary>
    Private mbSNRun As Boolean
    ''' <summary>
    ''' Set by SelectSpmRoutine: True after the spectrum file's first field was read, False when
    ''' that probe failed. The spectrum readers are called only while it is True.
    ''' </summary>
    Public mbFRead As Boolean

    'check the version of the file being read in
    Public mfVersion As Single
    ''' <summary>
    ''' Keep the values from the last rainflow file probed and are copied to gclsFtgTab on every
    ''' SelectSpmRoutine call.
    ''' </summary>
    Public miMajor As Integer
    Public miMinor As Integer
    Private disposedValue As Boolean = False        ' To detect redundant calls

    '***************************************************************************************************************************
    'The following routine reads the batch CSV (comma separated) file.
    '***************************************************************************************************************************
    Public Function ReadBatchCsvFile(ByVal sFName As String) As Boolean

        Dim iCsvFN As Short
        Dim iErrTypes As Short
        Dim fLnCnt As Single
        Dim iNLoad As Short

        Try
            iCsvFN = FreeFile()
            FileOpen(iCsvFN, sFName, OpenMode.Input)

            iErrTypes = 0 'Flag for error code return
            fLnCnt = 1  'Line count for spreadsheet
            iNLoad = 0

            ' Counts restart at 0 so GetAnalysisAndFormul's first ReDim, made without Preserve,
            ' drops arrays from an earlier read.
            miNumSN = 0  '***No SN runs in batch
            miFrac = 0   'Initialize number of batch jobs
            miNumLd = 0 'Initialize number of batch loading characterization batches

            ' Set before the first row because the spectrum readers called during the checks
            ' report failure by clearing this flag, and the loop stops when it is False.
            gclsFtgTab.mbFRead = True 'Initialize read completion flag
            Do While Not EOF(iCsvFN)
                If Not GetBatchStructInfo(fLnCnt, iCsvFN, sFName) Then
                    iErrTypes = 1
                    Dim iZero As Integer = 0
                    ' VB's / divides as Double, so 1 / 0 gives Infinity, and storing that in an
                    ' Integer throws OverflowException. The throw jumps to Catch, where iErrTypes
                    ' = 1 selects the "not compatible" message instead of the raw exception text.
                    Dim iForceErr As Integer = 1 / iZero 'Force a bad batch file error
                End If

                ' In load-characterization mode GetRainBatch has already read the whole file to
                ' EOF, so every case is checked here and the Do loop ends after one pass.
                If gclsBatch.iBatchSelect = 6 Then 'Loading characterization
                    ' miNumLd is the loop variable because ChkBatchLoadVars and BatchLoadChkSSI
                    ' read it as the case index; miNumLd + 1 is the 1-based column number used in
                    ' their messages.
                    For miNumLd = 0 To UBound(gutLOADBatch)
                        ' A failed case ends the checks at once and skips the remaining cases;
                        ' the file is refused and Run stays disabled.
                        If Not ChkBatchLoadVars(miNumLd + 1) Then frmBatch.cmdExecute.Enabled = False : Return False
                    Next
                    Exit Do
                Else
                    ' mbSNRun was set for this row by GetAnalysisAndFormul; S-N rows occur only
                    ' when iBatchSelect is 5.
                    If Not mbSNRun And Not gclsBatch.iBatchSelect = 5 Then  'Set fracture mechanics arrays and variables
                        ' Passing fLnCnt - 1 makes the "Line" in messages, which add 1, equal
                        ' fLnCnt; the S-N call below passes fLnCnt, so its messages show fLnCnt +
                        ' 1.
                        If Not ChkBatchFracVars(fLnCnt - 1, iNLoad) Then
                            iErrTypes = 2
                            Dim iZero As Integer = 0
                            ' Same forced throw as above; iErrTypes = 2 marks a fracture-mechanics
                            ' row that failed its checks, after the check routine has already
                            ' reported the specific column.
                            Dim iForceErr As Integer = 1 / iZero 'Force a bad batch file error
                        End If
                    Else   'Otherwise set S-N arrays and variables
                        If Not ChkBatchSNVars(fLnCnt) Then
                            iErrTypes = 3
                            Dim iZero As Integer = 0
                            ' Same forced throw; iErrTypes = 3 marks an S-N row that failed its
                            ' checks.
                            Dim iForceErr As Integer = 1 / iZero 'Force a bad batch file error
                        End If
                    End If
                    fLnCnt = fLnCnt + 1
                    ' The loop ends as soon as a spectrum read has left gclsFtgTab.mbFRead False.
                    If gclsFtgTab.mbFRead = False Then Exit Do
                End If
            Loop

EndSub:
            If iNLoad > 0 And Not gclsBatch.iBatchSelect = 6 Then
                MsgBox("The section type, flaw orientation and flaw type have been set to 1." & CR & "(Curved shell, Axial, Surface)")
            End If
            Return True

        Catch ex As Exception
            ' Any failure in reading or checking leaves the Execute button disabled, so a rejected
            ' file cannot be run.
            frmBatch.cmdExecute.Enabled = False

            ' Codes 1 to 3 come only from the forced throws; any other exception, such as an
            ' unreadable file, shows its own message.
            If iErrTypes = 1 Or iErrTypes = 2 Or iErrTypes = 3 Then
                MsgBox("The file selected is not compatible with the analyses selected." & vbCrLf & "Please verify that the formulation was correctly defined. ", MsgBoxStyle.Critical, "Batch File Error")
            Else
                MsgBox(ex.Message)
            End If

            Return False
        Finally
            ' Runs on every path, including the forced throws, so the FreeFile number is always
            ' released.
            FileClose(iCsvFN)
        End Try

    End Function

    ''' <summary>
    ''' Reads one row, or in mode 6 the whole file, into the global arrays. Returns False when the
    ''' formulation does not fit the selected batch type or a field cannot be read; the caller turns
    ''' False into the "not compatible" error.
    ''' </summary>
    Private Function GetBatchStructInfo(ByVal fNLine As Single, ByVal iFNum As Short, ByVal sFName As String) As Boolean
        Dim iFormul As Short
        Try
            If gclsBatch.iBatchSelect = 6 Then
                GetRainBatch(iFNum)
            Else
                Dim sAnalysName As String = ""
                If Not GetAnalysisAndFormul(iFNum, sAnalysName, iFormul) Then Return False
                If Not mbSNRun Then
                    GetRegularBatch(iFNum, sAnalysName, iFormul)
                ElseIf mbSNRun Then
                    GetSNBatch(iFNum, sAnalysName, iFormul)
                End If
            End If
            Return True
        Catch ex As Exception
            ' Input raises here when a field cannot be converted to its member's type or the file
            ' ends mid-row. This box is shown and the caller's compatibility box follows.
            MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                                "Error in file load of " & sFName & vbCr & "Please check Batch file.", _
                             "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load-characterization files are transposed: each of the first 16 lines is one input, and
    ''' each comma-separated value on it belongs to one case, left to right. Every line after the
    ''' 16th, to the end of the file, is a filename row. Line position fixes meaning, so no line can
    ''' be added or dropped.
    ''' </summary>
    Private Sub GetRainBatch(ByVal iFNum As Short)
        ' Get Axial batch information
        Dim iNumFilesPerCaseName As Short
        Dim sNextLine As Object = LineInput(iFNum) 'case name
        ParseLoadInputs(sNextLine, 1)
        sNextLine = LineInput(iFNum) 'case units
        ParseLoadInputs(sNextLine, 2)
        sNextLine = LineInput(iFNum) 'load type
        ParseLoadInputs(sNextLine, 3)
        sNextLine = LineInput(iFNum) 'conversion factor (epsilon)
        ParseLoadInputs(sNextLine, 4)
        sNextLine = LineInput(iFNum) 'Bin Size - Percent of the Maximum Range of the Data
        ParseLoadInputs(sNextLine, 5)
        sNextLine = LineInput(iFNum) 'Bin Size - Percent of the Mean of the Data
        ParseLoadInputs(sNextLine, 6)
        sNextLine = LineInput(iFNum) 'Bin Size - Specified value
        ParseLoadInputs(sNextLine, 7)
        sNextLine = LineInput(iFNum) 'Severity Ind
        ParseLoadInputs(sNextLine, 8)
        sNextLine = LineInput(iFNum) 'Severity Analysis Type
        ParseLoadInputs(sNextLine, 9)
        sNextLine = LineInput(iFNum) 'thickness for Z664 analysis
        ParseLoadInputs(sNextLine, 10)
        sNextLine = LineInput(iFNum) 'Diameter for BS7910
        ParseLoadInputs(sNextLine, 11)
        sNextLine = LineInput(iFNum) 'Depth for BS7910
        ParseLoadInputs(sNextLine, 12)
        sNextLine = LineInput(iFNum) 'Length for BS7910
        ParseLoadInputs(sNextLine, 13)
        sNextLine = LineInput(iFNum) 'Yield strength
        ParseLoadInputs(sNextLine, 14)
        sNextLine = LineInput(iFNum) '% yield for wall thickness
        ParseLoadInputs(sNextLine, 15)
        sNextLine = LineInput(iFNum) 'Filepath (if necessary)
        ParseLoadInputs(sNextLine, 16)
        ' Counts filename rows, not files per case; each row may hold one filename per case.
        iNumFilesPerCaseName = 0
        Do While Not EOF(iFNum)  'filenames (multiple per case name)
            sNextLine = LineInput(iFNum)
            ParseLoadInputs(sNextLine, 17, iNumFilesPerCaseName)
            iNumFilesPerCaseName += 1
        Loop
    End Sub

    ''' <summary>
    ''' Splits one line at commas and stores value n in case n - 1 under the member chosen by
    ''' iInputIdx. Row 1 (case names) is the only row that grows gutLOADBatch, so later rows must
    ''' not hold more values than row 1. A blank line stores nothing.
    ''' </summary>
    Private Sub ParseLoadInputs(ByVal vStrParse As Object, ByVal iInputIdx As Short, Optional ByVal iNFiles As Short = 0)
        'Load input strings into structure information
        Dim iNextUnusedChar As Integer
        Dim iCommaPos As Integer
        ' Despite its name this is the case index: 0 for the first value on the line, 1 for the
        ' second, and so on. On row 1, three names leave UBound(gutLOADBatch) = 2.
        Dim iNumFilesPerCaseName As Short = 0

        Do While vStrParse <> ""
            iCommaPos = InStr(1, vStrParse, ",", CompareMethod.Text)
            iNextUnusedChar = Len(vStrParse) 'get length of string 1st time through
            Dim vNextData As Object
            If iCommaPos > 0 Then
                'string to the left of the current comma
                vNextData = Trim(Left(vStrParse, iCommaPos - 1))
            Else 'Use whole string if there is no comma
                ' The last value on a line has no comma after it and is stored as read, without
                ' Trim.
                vNextData = vStrParse
            End If
            'See if this is a new case name (to determine if we need to allocate space). Only 1 case name per line
            If iInputIdx = 1 Then ReDim Preserve gutLOADBatch(iNumFilesPerCaseName)

            'Set the  parsed data to the appropriate structure member
            Select Case iInputIdx
                ' Case numbers follow the line order in GetRainBatch; rows 6 and 7 have no Case,
                ' so their values are parsed and dropped.
                Case 1
                    gutLOADBatch(iNumFilesPerCaseName).sCaseName = CStr(vNextData)
                Case 2
                    gutLOADBatch(iNumFilesPerCaseName).iUnits = CShort(vNextData)
                Case 3
                    gutLOADBatch(iNumFilesPerCaseName).iLoadType = CShort(vNextData)
                Case 4
                    gutLOADBatch(iNumFilesPerCaseName).fConvFact = CSng(vNextData)
                Case 5
                    gutLOADBatch(iNumFilesPerCaseName).fBinSz = CSng(vNextData)
                Case 8
                    gutLOADBatch(iNumFilesPerCaseName).iSSI = CShort(vNextData)
                Case 9
                    gutLOADBatch(iNumFilesPerCaseName).iSSIAnal = CShort(vNextData)
                ' Rows 10 to 15 are stored only when rows 8 and 9 of the same case, read earlier,
                ' set iSSI to 1. iSSIAnal 2 gives them the linear-flag and transfer-function
                ' meaning; any other value gives the thickness, diameter, depth and length
                ' meaning.
                Case 10
                    If gutLOADBatch(iNumFilesPerCaseName).iSSI = 1 Then
                        'No need to store data if not being used
                        If gutLOADBatch(iNumFilesPerCaseName).iSSIAnal = 2 Then
                            gutLOADBatch(iNumFilesPerCaseName).iLinear = CShort(vNextData)
                        Else
                            ''Z664 Wall thickness
                            gutLOADBatch(iNumFilesPerCaseName).fThick = CSng(vNextData)
                        End If
                    End If
                Case 11
                    If gutLOADBatch(iNumFilesPerCaseName).iSSI = 1 Then
                        If gutLOADBatch(iNumFilesPerCaseName).iSSIAnal = 2 Then
                            gutLOADBatch(iNumFilesPerCaseName).fMemTF = CSng(vNextData)
                        Else
                            'Z664 Diam lxt
                            gutLOADBatch(iNumFilesPerCaseName).fDiamOrPlateW = CSng(vNextData)
                        End If
                    End If
                Case 12
                    If gutLOADBatch(iNumFilesPerCaseName).iSSI = 1 Then
                        If gutLOADBatch(iNumFilesPerCaseName).iSSIAnal = 2 Then
                            gutLOADBatch(iNumFilesPerCaseName).fBendTF = CSng(vNextData)
                        Else
                            'Z664 Depth
                            gutLOADBatch(iNumFilesPerCaseName).fDepth = CSng(vNextData)
                        End If
                    End If
                Case 13
                    If gutLOADBatch(iNumFilesPerCaseName).iSSI = 1 Then
                        If gutLOADBatch(iNumFilesPerCaseName).iSSIAnal <> 2 Then
                            'Z664 Length
                            gutLOADBatch(iNumFilesPerCaseName).fLength = CSng(vNextData)
                        End If
                    End If
                Case 14
                    If gutLOADBatch(iNumFilesPerCaseName).iSSI = 1 Then
                        'Z664 yield strength
                        gutLOADBatch(iNumFilesPerCaseName).fYS = CSng(vNextData)
                    End If
                Case 15
                    If gutLOADBatch(iNumFilesPerCaseName).iSSI = 1 Then
                        'Z664 % of Yield
                        gutLOADBatch(iNumFilesPerCaseName).fFrac = CSng(vNextData)
                    End If
                Case 16
                    gutLOADBatch(iNumFilesPerCaseName).sFilePath = CStr(vNextData)
                    ' The trailing backslash lets ChkBatchLoadVars join path and filename by plain
                    ' concatenation.
                    If Right(gutLOADBatch(iNumFilesPerCaseName).sFilePath, 1) <> "\" Then _
                        gutLOADBatch(iNumFilesPerCaseName).sFilePath = gutLOADBatch(iNumFilesPerCaseName).sFilePath & "\"
                Case 17
                    ' An empty cell gives that case no file on this row, so cases can list
                    ' different numbers of files.
                    If vNextData <> "" Then
                        ReDim Preserve gutLOADBatch(iNumFilesPerCaseName).sFileName(iNFiles)
                        gutLOADBatch(iNumFilesPerCaseName).sFileName(iNFiles) = CStr(vNextData)
                    End If

            End Select

            If iCommaPos = 0 Then Exit Do
            ''Chop string to return for loop
            vStrParse = Trim(Right(vStrParse, iNextUnusedChar - iCommaPos))
            iNumFilesPerCaseName += 1 'Possible multiple instances of data
        Loop
    End Sub

    ''' <summary>
    ''' Reads columns A and B of a row and allocates its slot. Formulation 7 is the S-N formulation
    ''' and is accepted only when iBatchSelect is 5; any other formulation only when it is not 5. A
    ''' mismatch returns False without reading further.
    ''' </summary>
    Private Function GetAnalysisAndFormul(ByVal iFNum As Short, ByRef sAnalysName As String, _
                                          ByRef iFormul As Short) As Boolean

        Dim bRet As Boolean = True

        Input(iFNum, sAnalysName)
        Input(iFNum, iFormul)

        'Set up correct number of structures
        If gclsBatch.iBatchSelect = 5 And iFormul = 7 Then 'S-N analysis
            miNumSN += 1
            ' The first row uses ReDim without Preserve to clear an earlier read. The array keeps
            ' one spare slot: after three rows UBound is 3 and the data sit at 0 to 2.
            If miNumSN = 1 Then
                ReDim gutSNBatch(miNumSN)
            Else
                ReDim Preserve gutSNBatch(miNumSN)
            End If
            mbSNRun = True
        ElseIf Not gclsBatch.iBatchSelect = 5 And Not iFormul = 7 Then
            'All others
            miFrac += 1
            ' Same sizing rule as the S-N branch; the current row is gutBatch(miFrac - 1).
            If miFrac = 1 Then
                ReDim gutBatch(miFrac)
            Else
                ReDim Preserve gutBatch(miFrac)
            End If
            mbSNRun = False
        Else
            bRet = False
        End If
        GetAnalysisAndFormul = bRet
    End Function

    ''' <summary>
    ''' Input takes the next comma-separated field on each call, so this order must match the file's
    ''' columns exactly, from C on. Adding or removing one call shifts every later column, and the
    ''' column letters in the check messages follow this order.
    ''' </summary>
    Private Sub GetRegularBatch(ByVal iFNum As Short, ByVal sAnalysName As String, ByVal iFormul As Short)
        'Get the FRACTURE MECHANICS batch information
        Dim i As Integer

        i = miFrac - 1
        gutBatch(i).sAnalysisName = sAnalysName
        gutBatch(i).iFormulation = iFormul
        Input(iFNum, gutBatch(i).iUnits)
        Input(iFNum, gutBatch(i).iSectionType)
        Input(iFNum, gutBatch(i).iFlawType)
        Input(iFNum, gutBatch(i).iCSLoadType)
        Input(iFNum, gutBatch(i).iCSInOut)
        Input(iFNum, gutBatch(i).iOrientationType)
        Input(iFNum, gutBatch(i).iLocation)
        Input(iFNum, gutBatch(i).iRelativeOrient)
        Input(iFNum, gutBatch(i).fDepth)
        Input(iFNum, gutBatch(i).fLength)
        Input(iFNum, gutBatch(i).fDiameter)
        Input(iFNum, gutBatch(i).fPlateWidth)
        Input(iFNum, gutBatch(i).fThickness)
        Input(iFNum, gutBatch(i).fFlawDepth)
        Input(iFNum, gutBatch(i).sMatName)
        Input(iFNum, gutBatch(i).dCbatch)  '{$s23}
        Input(iFNum, gutBatch(i).dm)  '{$s23}
        Input(iFNum, gutBatch(i).dC2batch)  '{$s23}
        Input(iFNum, gutBatch(i).dm2)  '{$s23}
        Input(iFNum, gutBatch(i).dDeltaK)  ' {$s23}

        Input(iFNum, gutBatch(i).fYS)
        Input(iFNum, gutBatch(i).fUTS)
        Input(iFNum, gutBatch(i).fCTOD)
        Input(iFNum, gutBatch(i).fE)   '{$s7}
        Input(iFNum, gutBatch(i).fCVN)
        Input(iFNum, gutBatch(i).fCVNArea)
        Input(iFNum, gutBatch(i).fPoisson)
        Input(iFNum, gutBatch(i).sMatNameWM)
        Input(iFNum, gutBatch(i).fYSWM)
        Input(iFNum, gutBatch(i).fUTSWM)
        Input(iFNum, gutBatch(i).fCTODWM)
        Input(iFNum, gutBatch(i).sStressStrainFile)
        Input(iFNum, gutBatch(i).sSpmFile)


        'Analysis inputs
        Input(iFNum, gutBatch(i).fMemTF)
        Input(iFNum, gutBatch(i).fBendTF)
        Input(iFNum, gutBatch(i).fMeanStress)
        Input(iFNum, gutBatch(i).fPriMem)
        Input(iFNum, gutBatch(i).fPriBend)
        Input(iFNum, gutBatch(i).fMaxMemMech)
        Input(iFNum, gutBatch(i).fMaxBendMech)
        Input(iFNum, gutBatch(i).fSecMem)
        Input(iFNum, gutBatch(i).fSecBend)
        Input(iFNum, gutBatch(i).iDKThresh)
        Input(iFNum, gutBatch(i).iSpmRandom)  '{$v-}

        Input(iFNum, gutBatch(i).fExTime)
        Input(iFNum, gutBatch(i).fExPrange)
        Input(iFNum, gutBatch(i).fExFreq)
        Input(iFNum, gutBatch(i).fGeoLmt)
        Input(iFNum, gutBatch(i).fTimeLmt)
        Input(iFNum, gutBatch(i).fPSFa)
        Input(iFNum, gutBatch(i).fPSFy)
        Input(iFNum, gutBatch(i).fPSFd)
        Input(iFNum, gutBatch(i).fPSFs)
        Input(iFNum, gutBatch(i).iLBB)
        Input(iFNum, gutBatch(i).iSCF)
        Input(iFNum, gutBatch(i).f_ktm)
        Input(iFNum, gutBatch(i).f_ktb)
        Input(iFNum, gutBatch(i).f_km)

        Input(iFNum, gutBatch(i).iFtgRetard)
        Input(iFNum, gutBatch(i).fRtdMeanMem)
        Input(iFNum, gutBatch(i).fRtdMeanBend)
        Input(iFNum, gutBatch(i).iRtdLdEvent)
        Input(iFNum, gutBatch(i).fRtdParam)
    End Sub

    ''' <summary>
    ''' Same positional rule as GetRegularBatch, for the S-N column layout.
    ''' </summary>
    Private Sub GetSNBatch(ByVal iFNum As Short, ByVal sAnalysName As String, ByVal iFormul As Short)
        'Get the S-N batch information
        Dim i As Integer

        i = miNumSN - 1
        gutSNBatch(i).sAnalysisName = sAnalysName
        gutSNBatch(i).iFormulation = iFormul
        Input(iFNum, gutSNBatch(i).iUnits)
        Input(iFNum, gutSNBatch(i).fWallThick)
        Input(iFNum, gutSNBatch(i).sCrvDetail)
        Input(iFNum, gutSNBatch(i).fSNYS)
        Input(iFNum, gutSNBatch(i).fThickEffLmt)
        Input(iFNum, gutSNBatch(i).iSNCrv)
        Input(iFNum, gutSNBatch(i).iSNCrvLoc)
        Input(iFNum, gutSNBatch(i).fSlope1)
        Input(iFNum, gutSNBatch(i).fIntcpt1)
        Input(iFNum, gutSNBatch(i).fSlope2)
        Input(iFNum, gutSNBatch(i).fIntcpt2)
        Input(iFNum, gutSNBatch(i).dCycleLmt)
        Input(iFNum, gutSNBatch(i).fThickExp)
        Input(iFNum, gutSNBatch(i).iLdType)
        Input(iFNum, gutSNBatch(i).fMemTF)
        Input(iFNum, gutSNBatch(i).fBendTF)
        Input(iFNum, gutSNBatch(i).sSpmFile)
        Input(iFNum, gutSNBatch(i).fInfLdTime)
        Input(iFNum, gutSNBatch(i).fPfLdMag)
        Input(iFNum, gutSNBatch(i).fPfLdFreq)
        Input(iFNum, gutSNBatch(i).fPMSumLmt)
        Input(iFNum, gutSNBatch(i).fTimeLmt)
    End Sub

    ''' <summary>
    ''' fLineCnt is the 1-based case number, which is the column in the transposed load file, so
    ''' messages read "Column n, Row r". Returns False at the first failed check, after its message
    ''' has been shown.
    ''' </summary>
    Private Function ChkBatchLoadVars(ByVal fLineCnt As Single) As Boolean
        'Checks the inputs of one load characterization batch

        Dim bRet As Boolean = False    'Flag for valid input
        Dim sErrMsg As String

        Dim i As Integer = miNumLd

        'Load and analysis type
        sErrMsg = "Column " & fLineCnt & ", Row 2 - Units Error."
        If CheckBatchVars(sErrMsg, gutLOADBatch(i).iUnits, 1, 2) <> "" Then Exit Function
        sErrMsg = "Column " & fLineCnt & ", Row 3 - Load Type Error."
        If CheckBatchVars(sErrMsg, gutLOADBatch(i).iLoadType, 0, 4) <> "" Then Exit Function

        If gutLOADBatch(i).iLoadType = 4 Then
            If Not IsNumeric(gutLOADBatch(i).fConvFact) Then
                sErrMsg = "Column " & fLineCnt & ", Row 4 - Conversion Factor Error."
                MessageBox.Show(sErrMsg, "Load Characterization Batching Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If

        sErrMsg = "Column " & fLineCnt & ", Row 5 - Bin Size Error."
        ' Row 5 is the bin size as a percent of the maximum range; any value from 0 to 1.0E+15
        ' passes.
        If CheckBatchVars(sErrMsg, gutLOADBatch(i).fBinSz, 0, 1.0E+15) <> "" Then Exit Function
        sErrMsg = "Column " & fLineCnt & ", Row 6 - Bin Size Error."
        If CheckBatchVars(sErrMsg, gutLOADBatch(i).fBinSz, 0, 1.0E+15) <> "" Then Exit Function
        sErrMsg = "Column " & fLineCnt & ", Row 7 - Bin Size Error."
        If CheckBatchVars(sErrMsg, gutLOADBatch(i).fBinSz, 0, 1.0E+15) <> "" Then Exit Function

        'This number determines if we need additional rows
        sErrMsg = "Column " & fLineCnt & ", Row 8 - Spectrum Severity Indicator Error."
        ' Row 8 is 0 or 1; 1 turns on rows 9 to 15, checked in BatchLoadChkSSI.
        If CheckBatchVars(sErrMsg, gutLOADBatch(i).iSSI, 0, 1) <> "" Then Exit Function
        If Not BatchLoadChkSSI(fLineCnt) Then Exit Function

        ''Check to see if the files exist

        Dim imax As Short = UBound(gutLOADBatch(i).sFileName)
        Dim j As Short
        Dim sFName As String
        For j = 0 To imax
            ' sFilePath already ends in a backslash, so path and name are joined directly.
            sFName = gutLOADBatch(i).sFilePath & gutLOADBatch(i).sFileName(j)
            If My.Computer.FileSystem.FileExists(sFName) = False Then
                sErrMsg = "Column " & fLineCnt & ", Loading CSV File Error." & vbCrLf & vbCrLf & "FlawCheck could not find " & gutLOADBatch(i).sFileName(j) & vbCrLf & vbCrLf & "Please check that file and the path are correct."
                MessageBox.Show(sErrMsg, "Load Characterization Batching Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        Next
        bRet = True

        Return bRet

    End Function

    ''' <summary>
    ''' Returns sErrMsg when fVal lies outside [fMinVal, fMaxVal] and "" otherwise; callers test for
    ''' a non-empty result. Both limits are inclusive. Every argument is converted to Single on the
    ''' way in, so Double values and limits are compared at Single precision, and integer codes such
    ''' as units are compared as numbers. In interactive mode (miBatchRun = 0) the message is shown;
    ''' in a batch run it replaces gclsBatch.msProbBatchError, so only the latest error is kept.
    ''' </summary>
    Private Function CheckBatchVars(ByRef sErrMsg As String, _
                                    ByVal fVal As Single, _
                                    ByVal fMinVal As Single, ByVal fMaxVal As Single) As String
        'This generic routine checks the input value against the min and max values passed in.
        'This routine should only be used for single values; other methods must be used for
        'arrays.
        Dim bVar As Boolean = True

        ' fVal is already a Single when it arrives, so this test is True for it. Text that would
        ' not convert was rejected earlier, where the field was read by Input or CSng.
        bVar = IsNumeric(fVal)
        If bVar And (fVal < fMinVal Or fVal > fMaxVal) Then
            CheckBatchVars = sErrMsg
            If gclsBatch.miBatchRun = 0 Then
                MsgBox("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & sErrMsg, MsgBoxStyle.Critical)
            Else
                gclsBatch.msProbBatchError = sErrMsg
            End If
        Else
            CheckBatchVars = ""
        End If

    End Function

    ''' <summary>
    ''' Checks rows 9 to 15 of a load case whose row 8 is 1. iSSIAnal 2 is the ASTM-1049 path
    ''' (linear flag and transfer functions); 0 and 1 are the BS 7910 path, 0 with a pipe diameter
    ''' and 1 with a plate width. Yield strength and percent of yield apply to both.
    ''' </summary>
    Private Function BatchLoadChkSSI(ByVal fLineCnt As Single) As Boolean
        Dim bRet As Boolean = True
        Dim sErrMsg As String
        Dim fLowVal As Single
        Dim fMaxVal As Single
        Dim i As Integer = miNumLd

        BatchLoadChkSSI = False
        If gutLOADBatch(i).iSSI = 1 Then 'This means that we are working with SSI 
            sErrMsg = "Column " & fLineCnt & ", Row 9 - Spectrum Severity Analysis Type Error."
            If CheckBatchVars(sErrMsg, gutLOADBatch(i).iSSIAnal, 0, 2) <> "" Then bRet = False
            If gutLOADBatch(i).iSSIAnal = 2 Then
                'ERROR CHECKING FOR ASTM-1049 ANALYSIS
                sErrMsg = "Column " & fLineCnt & ", Row 10 - SN Curve Error."
                If CheckBatchVars(sErrMsg, gutLOADBatch(i).iLinear, 0, 1) <> "" Then bRet = False

                sErrMsg = "Column " & fLineCnt & ", Row 11 - Membrane Transfer Function Error."
                If CheckBatchVars(sErrMsg, gutLOADBatch(i).fMemTF, 0, 1.0E+15) <> "" Then bRet = False
                sErrMsg = "Column " & fLineCnt & ", Row 12 - Bending Transfer Function Error."
                If CheckBatchVars(sErrMsg, gutLOADBatch(i).fBendTF, 0, 1.0E+15) <> "" Then bRet = False

                'TF can not both equal zero - otherwise there is a Divide by Zero in the analysis
                If gutLOADBatch(i).fMemTF = 0 And gutLOADBatch(i).fBendTF = 0 Then
                    Dim sMsg As String = "Column " & fLineCnt & ", Rows 11 and 12 - Spectrum Severity Analysis Error." & vbCrLf & vbCrLf & "Both Membrane and Bending Transfer Functions cannot equal 0." & vbCrLf & vbCrLf & "Please revise Spectrum Batch inputs."
                    MsgBox(sMsg, , "Load Characterization Batching Error")
                    bRet = False
                End If
            Else ' this is the BS-7910 analyses
                'GENERAL A, 2C LIMITS
                If gutLOADBatch(i).iSSIAnal = 1 And gutLOADBatch(i).iLoadType = 0 Then
                    Dim sMsg As String = "Column " & fLineCnt & ", Row 9 - Spectrum Severity Analysis Type Error." & vbCrLf & vbCrLf & "Loading cannot be of type Pressure and SSI be BS 7910 Crack Growth (Flat Plate)." & vbCrLf & vbCrLf & "Please select a different loading or SSI analysis type."
                    MsgBox(sMsg, , "Load Characterization Batching Error")
                    bRet = False
                End If

                ' iUnits 1 and 2 carry separate limits; thickness must lie in 1 to 250 or in 0.04
                ' to 10.
                If gutLOADBatch(i).iUnits = 1 Then 'Set units
                    fLowVal = 1
                    fMaxVal = 250
                Else
                    fLowVal = 0.04
                    fMaxVal = 10
                End If

                sErrMsg = "Column " & fLineCnt & ", Row 10 - Wall Thickness Error."
                If CheckBatchVars(sErrMsg, gutLOADBatch(i).fThick, fLowVal, fMaxVal) <> "" Then bRet = False

                ' Diameter or plate width must be at least twice the thickness, with a cap set by
                ' units and analysis type: fThick = 10, units 1, iSSIAnal 0 allows 20 to 2500.
                fLowVal = 2 * gutLOADBatch(i).fThick
                If gutLOADBatch(i).iUnits = 1 Then 'Set units
                    If gutLOADBatch(i).iSSIAnal = 0 Then
                        fMaxVal = 2500
                    Else
                        fMaxVal = 10000
                    End If
                Else
                    If gutLOADBatch(i).iSSIAnal = 0 Then
                        fMaxVal = 100
                    Else
                        fMaxVal = 400
                    End If
                End If
                If gutLOADBatch(i).iSSIAnal = 0 Then
                    sErrMsg = "Column " & fLineCnt & ", Row 11 - Diameter Error."
                    If CheckBatchVars(sErrMsg, gutLOADBatch(i).fDiamOrPlateW, fLowVal, fMaxVal) <> "" Then bRet = False
                Else
                    sErrMsg = "Column " & fLineCnt & ", Row 11 - Plate Width Error."
                    If CheckBatchVars(sErrMsg, gutLOADBatch(i).fDiamOrPlateW, fLowVal, fMaxVal) <> "" Then bRet = False
                End If

                If gutLOADBatch(i).iUnits = 1 Then 'Set units
                    fLowVal = 0.01
                    ' Depth a may reach 95% of the thickness: fThick = 10 gives 9.5.
                    fMaxVal = 0.95 * gutLOADBatch(i).fThick
                Else
                    fLowVal = 0.0004
                    fMaxVal = 0.95 * gutLOADBatch(i).fThick
                End If
                sErrMsg = "Column " & fLineCnt & ", Row 12 - Depth (a) Error."
                If CheckBatchVars(sErrMsg, gutLOADBatch(i).fDepth, fLowVal, fMaxVal) <> "" Then bRet = False

                If gutLOADBatch(i).iUnits = 1 Then 'Set units
                    fLowVal = 0.01
                    ' Length 2c may reach 80% of the diameter or plate width: 500 gives 400.
                    fMaxVal = 0.8 * gutLOADBatch(i).fDiamOrPlateW
                Else
                    fLowVal = 0.0004
                    fMaxVal = 0.8 * gutLOADBatch(i).fDiamOrPlateW
                End If
                sErrMsg = "Column " & fLineCnt & ", Row 13 - Length (2c) Error."
                If CheckBatchVars(sErrMsg, gutLOADBatch(i).fLength, fLowVal, fMaxVal) <> "" Then bRet = False
            End If

            'COMMON TO BOTH
            If gutLOADBatch(i).iUnits = 1 Then 'Set units
                ' Same yield limits as GetBatchLmts: 65 to 2000 for units 1, 10000 to 300000
                ' otherwise.
                fLowVal = 65
                fMaxVal = 2000
            Else
                fLowVal = 10000
                fMaxVal = 300000
            End If
            sErrMsg = "Column " & fLineCnt & ", Row 14 - Yield Strength Error."
            If CheckBatchVars(sErrMsg, gutLOADBatch(i).fYS, fLowVal, fMaxVal) <> "" Then Exit Function
            sErrMsg = "Column " & fLineCnt & ", Row 15 - Percent of Yield Error."
            If CheckBatchVars(sErrMsg, gutLOADBatch(i).fFrac, 0, 100) <> "" Then Exit Function
        End If

        'FILENAME CHECK MOVED TO FRONT OF SUBROUTINE
        BatchLoadChkSSI = bRet
    End Function

    ''' <summary>
    ''' Runs the fracture-mechanics checks for the current row in a fixed order; each stage stops at
    ''' its first failure and later stages do not run. BatchChk1 comes first because the limits from
    ''' GetBatchLmts depend on units, section and flaw type.
    ''' </summary>
    Public Function ChkBatchFracVars(ByVal fLineCnt As Single, ByRef iTypeErrs As Short) As Boolean
        'The subroutine controls the looping
        Dim dBLmts(,) As Double = New Double(0, 0) {} 'Limits array
        ChkBatchFracVars = False

        If Not BatchChk1(fLineCnt) Then Exit Function

        ' The pre-check (bPreChk = 1, so True) fills only the geometry limits BatchChk2 needs.
        ' BatchChk2 may write defaults into fLength and fPlateWidth, so the full set is rebuilt
        ' afterwards from the updated row.
        GetBatchLmts(1, dBLmts)
        If Not BatchChk2(fLineCnt, dBLmts) Then Exit Function

        ' The ReDim inside GetBatchLmts discards the pre-check limits, including those BatchChk2
        ' changed. SetFormulation, run inside BatchChk3, can still change section, flaw type,
        ' orientation and location after this set is built.
        GetBatchLmts(0, dBLmts)
        If Not BatchChk3(fLineCnt, dBLmts, iTypeErrs) Then Exit Function
        If Not BatchChk4(fLineCnt, dBLmts) Then Exit Function
        If Not BatchChk5(fLineCnt, dBLmts) Then Exit Function
        If Not BatchChk6(fLineCnt, dBLmts) Then Exit Function

        ChkBatchFracVars = True
    End Function

    ''' <summary>
    ''' Validates the codes the limit table depends on: units 1 or 2, section 1 or 2, then flaw
    ''' type. This runs before BatchChkFormulation, so iFormulation may still be out of range here.
    ''' </summary>
    Private Function BatchChk1(ByVal fLineCnt As Single) As Boolean
        BatchChk1 = True        'Set default condiction for valid input
        Dim i As Integer = miFrac - 1
        Dim sErrMsg As String

        'Load and analysis type
        sErrMsg = "Line " & fLineCnt + 1 & ", Column C - Units Error."
        If CheckBatchVars(sErrMsg, gutBatch(i).iUnits, 1, 2) <> "" Then BatchChk1 = False

        If BatchChk1 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column D - Section Type Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).iSectionType, 1, 2) <> "" Then BatchChk1 = False
        End If

        ' Formulation 6 rejects flaw types 2 and 4; cylinders otherwise allow types 1 to 3, other
        ' sections 1 to 4.
        If BatchChk1 And gutBatch(i).iFormulation = 6 Then
            If gutBatch(i).iFlawType = 2 Or gutBatch(i).iFlawType = 4 Then
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show("Error Number " & CStr(Err.Number) & _
                                    " Line " & fLineCnt + 1 & ", Column E - Flaw Type Error." & vbCrLf & "The CSA Z662-03 Annex K Formulation is limited to Surface & Embedded Flaws only.", _
                                    "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "Line " & fLineCnt + 1 & ", Column E - Flaw Type Error. The CSA Z662-03 Annex K Formulation is limited to Surface & Embedded Flaws only."
                End If
                BatchChk1 = False
            End If
        ElseIf BatchChk1 Then
            If gutBatch(i).iSectionType = 1 Then    'CYLINDER
                sErrMsg = "Line " & fLineCnt + 1 & ", Column E - Flaw Type Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).iFlawType, 1, 3) <> "" Then BatchChk1 = False
            Else                                    'SPHERE OR FLAT PLATE
                sErrMsg = "Line " & fLineCnt + 1 & ", Column E - Flaw Type Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).iFlawType, 1, 4) <> "" Then BatchChk1 = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the limit table for the current fracture row: dBLmts(1, n) is the minimum and
    ''' dBLmts(2, n) the maximum for item n; row 0 and column 0 are not used. The ReDim zeros every
    ''' entry, so any limit not set here is 0. Items: 1 flaw depth, 2 flaw length, 3 diameter, 4
    ''' plate width or cylinder length, 5 thickness, 9 yield and ultimate strength, 10 C, 11 m, 12
    ''' CTOD, 13 Young's modulus, 14 Charpy energy, 15 Charpy area, 16 stresses, 17 transfer
    ''' functions, 18 extreme-load time, 19 extreme-load magnitude, 20 end geometry limit, 21
    ''' partial safety factors, 22 Delta K transition. With bPreChk True only items 1, 3, 4, 5 and 9
    ''' are filled.
    ''' </summary>
    Private Sub GetBatchLmts(ByVal bPreChk As Boolean, ByRef dBLmts(,) As Double)
        'Index for zero is set so the nth position in the array can be forced to zero for special cases


        'Define the temporary array of limits values (this array is [0-index, BS7910 values, X.52 values,,,])
        ReDim dBLmts(2, 22)

        Dim i As Integer = miFrac - 1

        If gutBatch(i).iUnits = 1 Then 'Set units
            dBLmts(1, 9) = 65.0#
            dBLmts(2, 9) = 2000.0#
        Else
            dBLmts(1, 9) = 10000
            dBLmts(2, 9) = 300000
        End If

        'These values force the nth place in the array to limits. In the future 
        '            it would probably be better to use actual labels rather than numbers.
        ' dLmts(1,nth)=0 , special case was nth element is SET to 0.0#
        dBLmts(1, 1) = 0.000000001 ' fYS {$s8}
        ' A lower limit of 1E-9 rejects zero and negative values and accepts any positive input.
        ' The flaw-depth cap is 95% of the wall: fThickness = 20 gives 19.
        dBLmts(1, 5) = 0.000000001  ' Pipe thickness, fThickness  (used #s for all aligned with frmbatch)
        dBLmts(2, 5) = 1.0E+09  ' Pipe thickness, fThickness  (used #s for all aligned with frmbatch)
        dBLmts(2, 3) = 1.0E+09 '{$s7}
        dBLmts(2, 4) = 1.0E+09 '{$s7}

        'special cases for T less than thickness
        dBLmts(2, 1) = 0.95 * gutBatch(i).fThickness  ' {$s23}.   

        dBLmts(1, 3) = 0.000000001  ' pipe diameter
        'Diameter has no initial limt in SpecBatchEXE
        If Not gutBatch(i).iFormulation = 3 And Not gutBatch(i).iFormulation = 8 Then
            ' For formulations 3 and 8 the plate-width minimum stays 0.
            dBLmts(1, 4) = 0.000000001 ' length defined in chk2c
        End If

        If Not bPreChk Then

            '******
            'SM Data
            If gutBatch(miFrac - 1).iUnits = 1 Then  '(Same units)
                ' iUnits 1 and 2 each carry their own limits for CTOD, modulus and Charpy values.
                dBLmts(1, 12) = 0.009 ' {$s8}
                dBLmts(2, 12) = 1.5 ' {$s8}
                dBLmts(1, 13) = 50000  ' {$s8}
                dBLmts(2, 13) = 500000 ' {$s8}
                dBLmts(1, 14) = 1.3 ' {$s8}
                dBLmts(2, 14) = 130.0#  ' {$s8}
                dBLmts(1, 15) = 20.0#  ' {$s8}
                dBLmts(2, 15) = 320.0#  ' {$s8}
                dBLmts(2, 22) = 10000  '{s8}   'max ktheash for Kisa = 10000
            Else
                dBLmts(1, 12) = 0.0003  ' {$s8}
                dBLmts(2, 12) = 0.06  ' {$s8}
                dBLmts(1, 13) = 7000000  ' {$s8}
                dBLmts(2, 13) = 70000000  ' {$s8}
                dBLmts(1, 14) = 1  ' {$s8}
                dBLmts(2, 14) = 100  ' {$s8}
                dBLmts(1, 15) = 0.03  ' {$s8}
                dBLmts(2, 15) = 0.5 ' {$s8}
                dBLmts(2, 22) = 300000  '{s8}
            End If
            dBLmts(1, 2) = 0.000000001  ' circumf angle for embedded/surface

            'LIMT FOR VOID LOCATION IN THICKNESS {$s8}
            dBLmts(1, 6) = 0.000000001 'needed for new void method
            dBLmts(2, 6) = 1.0E+09

            dBLmts(1, 8) = 0.000000001  ' 2c for surface/embedded, circum angle for void {$s9}
            dBLmts(2, 8) = 1.0E+09

            'VARIABLE LIMTS AS A FUNCTION OF OUTPUT BOUND TYPE
            Dim ind As Integer = miFrac - 1
            dBLmts(1, 7) = 0.0 ' {$s8}	                'OUTPUT I + BOUND
            ' CheckBatchVars compares as Single, so the least positive Single keeps a C of 0 out.
            dBLmts(1, 10) = Single.Epsilon ' {$s8}        'OUTPUT I - BOUND
            dBLmts(1, 11) = 1#  '{$s9}        'OUTPUT %I+BOUND
            dBLmts(1, 22) = 0  '{$s23}

            '-----------K/FREQ ANALYSIS------------
            'OUTPUT K BOUND
            dBLmts(1, 17) = -500 ' {$s8}
            'OUTPUT FREQUENCY BOUND
            dBLmts(1, 18) = 0.0  ' {$s8}
            dBLmts(1, 19) = 0.0 ' {$s8}
            If gutBatch(ind).iFlawType = 1 Or gutBatch(ind).iFlawType = 3 Then    'Surface & Embedded
                ' The end geometry limit may not be below the flaw's present size in percent:
                ' depth 5 in thickness 20 gives 25. Through-wall types use length over plate width
                ' instead, and a plate width of 0 leaves the minimum at 0.
                dBLmts(1, 20) = gutBatch(ind).fDepth / gutBatch(ind).fThickness * 100
            ElseIf gutBatch(ind).fPlateWidth <> 0 Then
                dBLmts(1, 20) = gutBatch(ind).fLength / gutBatch(ind).fPlateWidth * 100
            End If
            dBLmts(1, 21) = 1.0  ' {$s8}

            If gutBatch(ind).iFormulation = 3 Or gutBatch(ind).iFormulation = 8 Then
                ' For formulations 3 and 8 the flaw-length cap is twice the row's own fLength; for
                ' the others it is 80% of plate width, so 2c = 400 passes with a width of 500.
                dBLmts(2, 2) = 2 * gutBatch(ind).fLength  ' {$s19}
            Else
                dBLmts(2, 2) = 0.8 * gutBatch(ind).fPlateWidth  ' {$s19}	'2C/W
            End If

            dBLmts(2, 7) = (gutBatch(ind).fPlateWidth - gutBatch(ind).fDepth) / 2  ' {$s19}
            dBLmts(2, 10) = 0.00001  ' {$s19}
            dBLmts(2, 11) = 10  ' {$s19}

            'OUTPT K BOUND UPPER LIMT
            dBLmts(2, 17) = 1000000  ' {$s8}
            'OUTPUT FREQUENCY BOUND UPPER LIMT
            dBLmts(2, 18) = 200  ' {$s8}
            'UPPER LIMITS FOR OUTPUT BOUND
            dBLmts(2, 19) = 1.0E+20  ' {$s8}    'OUTPUT BOUND - I
            'OUTPT %I BOUND - UPPER LIMTS
            If gutBatch(ind).iFlawType = 4 Then
                ' Upper end geometry limit: 60% for flaw type 4, 80% for a cylinder with flaw type
                ' 2, 95% otherwise.
                dBLmts(2, 20) = 60
            ElseIf gutBatch(ind).iSectionType = 1 And gutBatch(ind).iFlawType = 2 Then
                dBLmts(2, 20) = 80
            Else
                dBLmts(2, 20) = 95  ' {$s19}
            End If
            dBLmts(2, 21) = 10  ' {$s19}

            'for pressure vessel calcs (primary membrane stress)
            If Not gutBatch(ind).iFormulation = 3 And Not gutBatch(ind).iFormulation = 8 Then
                If Not gutBatch(ind).iLocation = 2 Or gutBatch(ind).iFormulation = 6 Then
                    ' Stresses are bounded by ±3 × yield: fYS = 400 gives -1200 to 1200.
                    ' Weld-metal rows (location 2) outside formulation 6 use fYSWM instead.
                    dBLmts(1, 16) = -3 * gutBatch(ind).fYS
                    'for annex K in hoop stress, apply pmax range check as primary membrane check (Z662-07 Section 11 in WM)
                    '      thickness in hoop stress eqn not considered to be constant and limited to 3*YS(psi)
                    dBLmts(2, 16) = 3 * gutBatch(ind).fYS
                Else
                    If Not gutBatch(ind).iLocation = 1 Then
                        dBLmts(1, 16) = -3 * gutBatch(ind).fYSWM   'bounds for "matl 2" (WM)
                        dBLmts(2, 16) = 3 * gutBatch(ind).fYSWM
                    End If
                End If
            Else    'case of NG-18 analysis
                dBLmts(1, 16) = 0   'in NG-18 condition is based on hoop stress limitation so use 0 
                'determine stress limit based on NG-18 hoop stress
                If gutBatch(ind).fDiameter <= 0 Then
                    MessageBox.Show("Divide by ZERO (Diameter) - NG18 Analysis Stress Limit", "Invalid Data!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' The NG-18 cap is 3 × YS × 2t / D: YS 400, t 10, D 500 gives 48, then 48000 for
                ' iUnits 1. The lower bound is 0, so negative stresses fail for these
                ' formulations.
                dBLmts(2, 16) = 3 * gutBatch(ind).fYS * 2 * gutBatch(ind).fThickness / gutBatch(ind).fDiameter
                'convert to MPa
                If gutBatch(ind).iUnits = 1 Then
                    dBLmts(2, 16) = dBLmts(2, 16) * 1000.0
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks flaw depth, diameter, plate width or cylinder length, thickness, and yield and
    ''' ultimate strength against the pre-check limits, and may write defaults into fLength and
    ''' fPlateWidth.
    ''' </summary>
    Private Function BatchChk2(ByVal fLineCnt As Single, ByRef dLmts(,) As Double) As Boolean
        'Check these values
        '  this checks height, length, thickness, YS, UTS (not CTOD), 
        'Other routines will check CTOD and the weld metal input values if appropriate
        BatchChk2 = True        'Set default condiction for valid input
        Dim sErrMsg As String
        Dim i As Integer = miFrac - 1

        ' Batch type 3 skips the flaw-depth and Annex K checks.
        If gclsBatch.iBatchSelect <> 3 Then
            'VERIFY FLAW DEPTH
            'Allow flaw depth > thickness for thermal stress calcs
            If Not gutBatch(i).iFormulation = 6 And Not frmBatch.cboBatchType.SelectedIndex = 4 And _
            (gutBatch(i).iFlawType = 1 Or gutBatch(i).iFlawType = 3) Then    'Surface & Embedded
                'fFlawDepth CHECK
                sErrMsg = "Line " & fLineCnt + 1 & ", Column K - Flaw Depth Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fDepth, dLmts(1, 1), dLmts(2, 1)) <> "" Then BatchChk2 = False
            ElseIf gutBatch(i).iFormulation = 6 Then
                'This is for CSA 662-03 Annex K
                If Not BatchChkAppK(fLineCnt) Then BatchChk2 = False
            End If
        End If

        'VERIFY DIAMETER LIMITS FOR BOTH CYLINDER AND SPHERES
        If BatchChk2 And gutBatch(i).iSectionType = 1 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column M - Diameter Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fDiameter, dLmts(1, 3), dLmts(2, 3)) <> "" Then BatchChk2 = False
        End If

        'VERIFY LENGTH OF FLAT PLATE (OR CIRCUMFERENIAL PCNT OF CYLINDER OR CIRC DEGREES OF SPHERE)
        '     OR FLAW LENGTH (NORMAL) OF FLAT PLATE, CYL, OR SPHERE
        'Set batch flaw type
        gclsBatch.iFlawLen = 1
        ' A surface flaw whose length equals the plate width is treated as full width (iFlawLen
        ' 2). When both are 0 the length becomes π × D, e.g. 1570.795 for D = 500.
        If Not gutBatch(i).iFormulation = 6 Then
            If gutBatch(i).iFlawType = 1 And gutBatch(i).fLength = gutBatch(i).fPlateWidth Then
                gclsBatch.iFlawLen = 2
                If gutBatch(i).fLength = 0 Then
                    gutBatch(i).fLength = 3.14159 * gutBatch(i).fDiameter
                End If
            End If
        End If

        If gclsBatch.iFlawLen = 2 Then
            ' For a full-width flaw the plate width must be at least 90% of the flaw length.
            dLmts(1, 4) = 0.9 * gutBatch(i).fLength
        End If

        ' Combo index 4 skips the axial-cylinder and plate-width checks but not the
        ' circumferential one.
        If BatchChk2 And gutBatch(i).iSectionType = 1 And gutBatch(i).iOrientationType = 1 And Not frmBatch.cboBatchType.SelectedIndex = 4 Then
            'CYLINDER 
            'fLength CHECK
            sErrMsg = "Line " & fLineCnt + 1 & ", Column N - Cylinder Length Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fPlateWidth, dLmts(1, 4), dLmts(2, 4)) <> "" Then BatchChk2 = False
        ElseIf BatchChk2 And gutBatch(i).iSectionType = 1 And gutBatch(i).iOrientationType = 2 Then
            'CYLINDER
            'circumferential case
            dLmts(2, 4) = System.Math.Round(3.14159 * gutBatch(i).fDiameter)
            ' A blank circumference defaults to π × D. The cap above is π × D rounded to a whole
            ' number: D = 500 gives a default of 1570.795 and a cap of 1571.
            If gutBatch(i).fPlateWidth = 0 Then gutBatch(i).fPlateWidth = 3.14159 * gutBatch(i).fDiameter
            sErrMsg = "Line " & fLineCnt + 1 & ", Column N - Circumference Limit Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fPlateWidth, dLmts(1, 4), dLmts(2, 4)) <> "" Then BatchChk2 = False
        ElseIf BatchChk2 And Not frmBatch.cboBatchType.SelectedIndex = 4 Then
            'OTHERS
            'fPlateWidth CHECK
            sErrMsg = "Line " & fLineCnt + 1 & ", Column N - Plate Width Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fPlateWidth, dLmts(1, 4), dLmts(2, 4)) <> "" Then BatchChk2 = False
        End If

        'VERIFY THICKNESS
        If BatchChk2 Then
            'fThickness CHECK
            sErrMsg = "Line " & fLineCnt + 1 & ", Column O - Thickness Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fThickness, dLmts(1, 5), dLmts(2, 5)) <> "" Then BatchChk2 = False
        End If

        'VERIFY YIELD AND ULTIMATE STRENGTHS - for HAZ, they can be set to 0
        If gutBatch(i).iFormulation = 2 Or gutBatch(i).iFormulation = 5 Or _
        (gutBatch(i).iLocation = 2 And Not gutBatch(i).iFormulation = 6) Then
            'fYS and fUTS CHECK
        ElseIf BatchChk2 Then
            'fYS CHECK
            sErrMsg = "Line " & fLineCnt + 1 & ", Column W - Yield Strength Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fYS, dLmts(1, 9), dLmts(2, 9)) <> "" Then BatchChk2 = False
            If BatchChk2 Then
                'fUTS CHECK
                sErrMsg = "Line " & fLineCnt + 1 & ", Column X - Ultimate Strength Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fUTS, dLmts(1, 9), dLmts(2, 9)) <> "" Then BatchChk2 = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Annex K (formulation 6): flaw depth at most half the wall for liquid lines (iRelativeOrient
    ''' 1) and a quarter for gas; flaw length at most 10% of π × D. The depth test uses the
    ''' unrounded limit; fWallLim, rounded to 2 or 3 decimals by units, only appears in the message.
    ''' Example: t = 10, liquid, allows depth 5; D = 500 allows length 157.0795.
    ''' </summary>
    Private Function BatchChkAppK(ByVal fLnCnt As Single) As Boolean
        'This routine checks Appendix K boundaries
        BatchChkAppK = True
        Dim dWallFac As Double
        Dim fWallLim As Single

        Dim i As Integer = miFrac - 1

        If gutBatch(i).iFormulation = 6 Then
            If gutBatch(i).iRelativeOrient = 1 Then
                'Liquid pipeline
                dWallFac = 0.5 * gutBatch(i).fThickness
            Else
                'Gas pipeline
                dWallFac = 0.25 * gutBatch(i).fThickness
            End If
            If gutBatch(i).iUnits = 1 Then
                fWallLim = CSng(System.Math.Round(dWallFac, 2))
            Else
                fWallLim = CSng(System.Math.Round(dWallFac, 3))
            End If

            'THE FOLLOWING VERIFIES THAT THE FLAW DEPTH IS LESS THAN 50 or 25% OF THE WALL THICKNESS (depending on pipeline type)
            If dWallFac < gutBatch(i).fDepth Then
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                       "Line " & fLnCnt + 1 & ", Column K - Annex K Flaw Depth Error. (Max = " & fWallLim & ")", _
                       "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column K - Annex K Flaw Depth Error. (Max = " & fWallLim & ")"
                End If
                BatchChkAppK = False
            End If

            'THE FOLLOWING VERIFIES THAT THE FLAW LENGTH IS LESS THAN 10% OF THE CIRCUMFERENCE
            If BatchChkAppK Then
                If gutBatch(i).fDiameter * 3.14159 * 0.1 < gutBatch(i).fLength Then
                    If gclsBatch.miBatchRun = 0 Then
                        MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                        "Line " & fLnCnt + 1 & ", Column L - Annex K Flaw Length Error.  The flaw length cannot exceed 10% of the pipe circumference.", _
                        "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column L - Annex K Flaw Length Error.  The flaw length cannot exceed 10% of the pipe circumference."
                    End If
                    BatchChkAppK = False
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' SetFormulation runs only after the formulation is accepted, so every later check here sees
    ''' the section, orientation and location it forces.
    ''' </summary>
    Private Function BatchChk3(ByVal fLineCnt As Single, ByRef dLmts(,) As Double, _
                               ByRef iTypeErrs As Short) As Boolean
        BatchChk3 = True        'Set default condiction for valid input
        Dim sErrMsg As String
        Dim i As Integer = miFrac - 1

        If Not BatchChkFormulation(fLineCnt) Then BatchChk3 = False
        If BatchChk3 Then Call SetFormulation(miFrac)

        'LOAD TYPE AND SECTION TYPE
        If BatchChk3 And gutBatch(i).iSectionType = 1 Then
            ' Batch type 1 with formulations 3, 8 or 6 accepts any load type.
            If gclsBatch.iBatchSelect = 1 And (gutBatch(i).iFormulation = 3 _
            Or gutBatch(i).iFormulation = 8 Or gutBatch(i).iFormulation = 6) Then 'Allow no limit on load type
            Else
                sErrMsg = "Line " & fLineCnt + 1 & ", Column F - Load Type Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).iCSLoadType, 1, 2) <> "" Then BatchChk3 = False
            End If
        End If

        'FLAW LOCATION 
        If BatchChk3 Then
            If BatchChkInOutSurf(fLineCnt) = False Then
                BatchChk3 = False
            End If
        End If

        'FLAW ORIENTATION
        If BatchChk3 And gutBatch(i).iSectionType = 1 Then    'Cylinder
            sErrMsg = "Line " & fLineCnt + 1 & ", Column H - Flaw Orientation Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).iOrientationType, 1, 2) <> "" Then BatchChk3 = False
        End If

        'FLAW LOCATION
        If BatchChk3 And (gutBatch(i).iFormulation = 1 Or gutBatch(i).iFormulation = 4) Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column I - Flaw Location Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).iLocation, 1, 3) <> "" Then BatchChk3 = False
        ElseIf BatchChk3 And (gutBatch(i).iFormulation = 2 Or gutBatch(i).iFormulation = 5) Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column I - Flaw Location Error. The HAZ location can not have a stress-strain file."
            If CheckBatchVars(sErrMsg, gutBatch(i).iLocation, 1, 2) <> "" Then BatchChk3 = False
        End If

        'Can not have nonzero geom correction variable (fRelativeOrient, 1 liquid, 2 gas, zero = base metal)
        If BatchChk3 And gutBatch(i).iFormulation = 6 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column J - Product Error: Liquid or Gas."
            If CheckBatchVars(sErrMsg, gutBatch(i).iRelativeOrient, 1, 2) <> "" Then BatchChk3 = False
        ElseIf BatchChk3 And (Not gutBatch(i).iFormulation = 3 And Not gutBatch(i).iFormulation = 8) Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column J - Relative Orientation Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).iRelativeOrient, 0, 2) <> "" Then BatchChk3 = False
        End If

    End Function

    ''' <summary>
    ''' Valid formulations are 1 to 6 and 8; 7 belongs to S-N rows. iBatchSelect 0 accepts any
    ''' value.
    ''' </summary>
    Private Function BatchChkFormulation(ByVal fLnCnt As Single) As Boolean
        'Check for valid identifiers
        Dim bRet As Boolean = True
        Dim i As Integer = miFrac - 1

        If (gutBatch(i).iFormulation < 1 Or (gutBatch(i).iFormulation > 6 And _
        Not gutBatch(i).iFormulation = 8)) And Not gclsBatch.iBatchSelect = 0 Then
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                    "Line " & fLnCnt + 1 & ", Column B - Formulation Error.", _
                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column B - Formulation Error."
            End If
            bRet = False
        End If
        BatchChkFormulation = bRet
    End Function

    ''' <summary>
    ''' Overwrites section, orientation and location (and flaw type for 3 and 8) for formulations 3,
    ''' 8 and 6 whether or not they already matched; the message only reports the reset. fLine is
    ''' passed miFrac, so the message names line miFrac + 1.
    ''' </summary>
    Private Sub SetFormulation(ByVal fLine As Single)
        'If Z-662 AppK is selected then force CYLINDER, CIRCUMFERENTIALLY-oriented, 
        '  WELD, (flaw depth is < 0.5*wall), (if length crosses weld direction increment 
        '  flaw depth unless it's gas and then < 0.25*wall)

        Dim i As Integer = miFrac - 1

        'Reset batch inputs for certain formulations
        If gutBatch(i).iFormulation = 3 Then 'NG-18 criteria for surface axial
            If Not gutBatch(i).iSectionType = 1 Or Not gutBatch(i).iFlawType = 1 Or Not gutBatch(i).iOrientationType = 1 Then
                If gclsBatch.miBatchRun = 0 Then 'This is also printed to the Status Box, not needed when in batch run mode
                    MessageBox.Show("The PRCI NG18 pipeline formulation is only applicable to " & vbCrLf & _
                                    "Axially oriented Surface flaws in a Curved Shell. The inputs on line " & fLine + 1 & _
                                    " will be reset.", "Formulation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "The PRCI NG18 pipeline formulation is only applicable to Axially oriented Surface flaws in a Curved Shell. The inputs on line " & fLine + 1 & " will be reset."
                End If
            End If
            gutBatch(i).iSectionType = 1
            gutBatch(i).iFlawType = 1
            gutBatch(i).iOrientationType = 1
            gutBatch(i).iLocation = 1
        ElseIf gutBatch(i).iFormulation = 8 Then 'New formulation based on NG-18 and modification to LN-Secant
            If Not gutBatch(i).iSectionType = 1 Or Not gutBatch(i).iFlawType = 1 Or Not gutBatch(i).iOrientationType = 1 Then
                If gclsBatch.miBatchRun = 0 Then 'This is also printed to the Status Box, not needed when in batch run mode
                    MessageBox.Show("The NG18/Modified LN-Secant pipeline formulation is only applicable to " & vbCrLf & _
                                    "Axially oriented Surface flaws in a Curved Shell. The inputs on line " & fLine + 1 & _
                                    " will be reset.", "Formulation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "The  NG18/Modified LN-Secant pipeline formulation is only applicable to Axially oriented Surface flaws in a Curved Shell. The inputs on line " & fLine + 1 & " will be reset."
                End If
            End If
            gutBatch(i).iSectionType = 1
            gutBatch(i).iFlawType = 1
            gutBatch(i).iOrientationType = 1
            gutBatch(i).iLocation = 1
        ElseIf gutBatch(i).iFormulation = 6 Then 'Z-662 AppK criteria for circ oriented weld flaw
            If Not gutBatch(i).iSectionType = 1 Or Not gutBatch(i).iLocation = 2 Or Not gutBatch(i).iOrientationType = 2 Then
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show("The CSA Z662-03 Annex K pipeline formulation is only applicable to " & vbCrLf & _
                                    "Circumferentially oriented flaws in the Weld Material of a Curved Shell. " & _
                                    vbCrLf & "The inputs on line " & fLine + 1 & " will be reset.", "Formulation Error", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "The CSA Z662-03 Annex K pipeline formulation is only applicable to " & vbCrLf & "Circumferentially oriented flaws in the Weld Material of a Curved Shell. The inputs on line " & fLine + 1 & " will be reset."
                End If
            End If
            gutBatch(i).iSectionType = 1 'Cylinder
            gutBatch(i).iOrientationType = 2 'Circumferentially
            gutBatch(i).iLocation = 2 'Weld Metal
        End If
    End Sub

    ''' <summary>
    ''' Only cylinder surface flaws under load type 2, outside formulations 3 and 6, are limited to
    ''' codes up to 2; everything else passes.
    ''' </summary>
    Private Function BatchChkInOutSurf(ByVal fLnCnt As Single) As Boolean
        'This routine checks the inner/outer surface inputs
        BatchChkInOutSurf = True
        Dim bNumChk As Boolean = True

        Dim i As Integer = miFrac - 1

        bNumChk = IsNumeric(gutBatch(i).iCSInOut)
        If bNumChk = False Or (Not gutBatch(i).iFormulation = 3 And _
                               Not gutBatch(i).iFormulation = 6 And _
                               gutBatch(i).iSectionType = 1 And _
                               gutBatch(i).iFlawType = 1 And _
                               gutBatch(i).iCSLoadType = 2 And _
                               gutBatch(i).iCSInOut > 2) Then
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                  "Line " & fLnCnt + 1 & ", Column G - Flaw Inner or Outer Surface Location Error.", _
                  "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column G - Flaw Inner or Outer Surface Location Error."
            End If
            BatchChkInOutSurf = False
        End If

    End Function

    ''' <summary>
    ''' Batch types 1, 3 and 4 skip C and m; batch type 0 skips every material property.
    ''' </summary>
    Private Function BatchChk4(ByVal fLineCnt As Single, ByRef dLmts(,) As Double) As Boolean
        'These are somewhat material specific
        BatchChk4 = True        'Set default condiction for valid input
        Dim sErrMsg As String
        Dim i As Integer = miFrac - 1

        'Verify LENGTH OF THE FLAW
        If Not BatchChk2c(fLineCnt, dLmts(1, 2), dLmts(2, 2)) Then BatchChk4 = False

        'VERIFY FLAW DEPTH
        If BatchChk4 Then
            If BatchChkFlawDepth(fLineCnt) = False Then BatchChk4 = False
        End If

        'Bayes C & m
        If BatchChk4 And Not gclsBatch.iBatchSelect = 1 And Not gclsBatch.iBatchSelect = 4 And _
        Not gclsBatch.iBatchSelect = 3 Then
            'C constant - Can not have zero value (nonrecursive)
            sErrMsg = "Line " & fLineCnt + 1 & ", Column R - Constant (C) Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).dCbatch, dLmts(1, 10), dLmts(2, 10)) <> "" Then BatchChk4 = False
            ' C2, m2 and Delta K are optional: 0 or less means not given and skips the check.
            If BatchChk4 And gutBatch(i).dC2batch > 0 Then
                'C2 constant
                sErrMsg = "Line " & fLineCnt + 1 & ", Column T - Constant (C2) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).dC2batch, dLmts(1, 10), dLmts(2, 10)) <> "" Then BatchChk4 = False
            End If

            'm constant
            If BatchChk4 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column S - Constant (m) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).dm, dLmts(1, 11), dLmts(2, 11)) <> "" Then BatchChk4 = False
            End If

            If BatchChk4 And gutBatch(i).dm2 > 0 Then
                'm2 constant
                sErrMsg = "Line " & fLineCnt + 1 & ", Column U - Constant (m2) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).dm2, dLmts(1, 11), dLmts(2, 11)) <> "" Then BatchChk4 = False
            End If

            If BatchChk4 And gutBatch(i).dDeltaK > 0 Then
                'Delta K
                sErrMsg = "Line " & fLineCnt + 1 & ", Column V - Delta K Transition Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).dDeltaK, dLmts(1, 22), dLmts(2, 22)) <> "" Then BatchChk4 = False
            End If
        End If

        If BatchChk4 And Not gclsBatch.iBatchSelect = 0 Then
            ' CTOD is checked for base metal only, and not for formulations 3 and 8, which are
            ' checked on Charpy values below.
            If Not gutBatch(i).iLocation = 2 And (Not gutBatch(i).iFormulation = 3 And Not gutBatch(i).iFormulation = 8) Then
                'Base-metal, CTOD
                sErrMsg = "Line " & fLineCnt + 1 & ", Column Y - CTOD Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fCTOD, dLmts(1, 12), dLmts(2, 12)) <> "" Then BatchChk4 = False
            End If

            'Young's modulus
            If BatchChk4 Then
                'Base-metal
                sErrMsg = "Line " & fLineCnt + 1 & ", Column Z - Young's Modulus Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fE, dLmts(1, 13), dLmts(2, 13)) <> "" Then BatchChk4 = False
            End If

            'Charpy values
            If BatchChk4 And (gutBatch(i).iFormulation = 3 Or gutBatch(i).iFormulation = 8) Then
                'Base-metal
                'fCVN {$s8}
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AA - Charpy Energy Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fCVN, dLmts(1, 14), dLmts(2, 14)) <> "" Then BatchChk4 = False
                'fCVNArea {$s8}
                If BatchChk4 Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column AB - Charpy Area Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fCVNArea, dLmts(1, 15), dLmts(2, 15)) <> "" Then BatchChk4 = False
                End If
            End If

            If BatchChk4 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AC - Poisson Ratio Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fPoisson, 0, 1) <> "" Then BatchChk4 = False
            End If
        End If

        'HAZ METAL
        If BatchChk4 And (Not gclsBatch.iBatchSelect = 0 And gutBatch(i).iLocation > 1) And Not gutBatch(i).iFormulation = 6 Then
            'fYSWM (S&C)  {$s8}
            sErrMsg = "Line " & fLineCnt + 1 & ", Column AE - Yield Strength Error."
            ' Weld-metal properties apply to locations above 1, except formulation 6; formulation
            ' 3 skips the weld CTOD.
            If CheckBatchVars(sErrMsg, gutBatch(i).fYSWM, dLmts(1, 9), dLmts(2, 9)) <> "" Then BatchChk4 = False
            If BatchChk4 Then
                'fUTSWM (S&C)  {$s8}
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AF - Ultimate Strength Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fUTSWM, dLmts(1, 9), dLmts(2, 9)) <> "" Then BatchChk4 = False
            End If

            'fCTODWM (S&C)  {$s8}
            If BatchChk4 And Not gutBatch(i).iFormulation = 3 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AG - CTOD Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fCTODWM, dLmts(1, 12), dLmts(2, 12)) <> "" Then BatchChk4 = False
            End If
        End If

    End Function

    ''' <summary>
    ''' vMinVal and vMaxVal are item 2 of the limit table. A surface flaw whose length equals the
    ''' plate width skips the range check and sets iFlawLen to 2; any other flaw sets iFlawLen to 1,
    ''' whether or not the check passes.
    ''' </summary>
    Private Function BatchChk2c(ByVal fLnCnt As Single, ByVal vMinVal As Object, ByVal vMaxVal As Object) As Boolean
        'This routine checks the length of the flaw 
        '   (2c for embedded and surface; angle for voids)
        '     Set flawlen variable  with the fPlateWidth variable.  This makes sure 
        '     the formulations with a full plate width flaw have the correct variables set.
        BatchChk2c = True
        Dim bChkNum As Boolean = True

        Dim i As Integer = miFrac - 1

        'VERIFY LENGTH OF THE FLAW
        bChkNum = IsNumeric(gutBatch(i).fLength)
        If bChkNum Then
            If Not gutBatch(i).iFormulation = 6 And (gutBatch(i).iFlawType = 1 And gutBatch(i).fLength = gutBatch(i).fPlateWidth) Then
                'Set batch flaw type
                gclsBatch.iFlawLen = 2
            Else
                If gutBatch(i).fLength < vMinVal Or gutBatch(i).fLength > vMaxVal Then
                    If gclsBatch.miBatchRun = 0 Then
                        MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                            "Line " & fLnCnt + 1 & ", Column L - Flaw Length Error.", _
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column L - Flaw Length Error."
                    End If
                    BatchChk2c = False
                End If
                gclsBatch.iFlawLen = 1
            End If
        Else
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                    "Line " & fLnCnt + 1 & ", Column L - Flaw Length Error.", _
                     "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column L - Flaw Length Error."
            End If
            BatchChk2c = False
        End If

    End Function

    ''' <summary>
    ''' Column P has two meanings: for embedded flaws (type 3) it must be positive and fit inside
    ''' the wall with the depth; for surface flaws at location 3 it is the weld width used for
    ''' weld-toe factors.
    ''' </summary>
    Private Function BatchChkFlawDepth(ByVal fLnCnt As Single) As Boolean
        'This routine checks for appropriate flaw depth and height for embedded and surface flaws 
        '   (2a+2t and a respectively)
        BatchChkFlawDepth = True
        Dim bChkNum As Boolean = True
        Dim fAxialDepth As Single
        Dim iWeldFlag As Short

        Dim i As Integer = miFrac - 1

        'VERIFY WELD PARAMETER FOR AXIAL OR CIRC CASE
        bChkNum = IsNumeric(gutBatch(i).fFlawDepth)
        If (bChkNum = False Or gutBatch(i).fFlawDepth <= 0) And gutBatch(i).iFlawType = 3 Then
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                "Line " & fLnCnt + 1 & ", Column P - Embedded Flaw Depth Error.", _
                 "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column P - Embedded Flaw Depth Error."
            End If
            BatchChkFlawDepth = False
        End If

        If (bChkNum = False Or gutBatch(i).fFlawDepth <= 0) And _
        gutBatch(i).iFlawType = 1 And gutBatch(i).iLocation = 3 Then
            If gclsBatch.miBatchRun = 0 Then
                iWeldFlag = MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
                "Line " & fLnCnt + 1 & ", Column P - Weld Width Error." & vbCrLf & _
                "Used to calculate weld toe stress concentration factors." & vbCrLf & vbCrLf & _
                "To continue without weld toe stress concentration factors - Click YES." & vbCrLf & _
                "To revise the input value - Click NO.", "Information Required", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question)
            Else
                iWeldFlag = vbYes
            End If
            ' DialogResult.Yes and vbYes both have the value 6, so the test works for either
            ' source. Accepting, or any batch run, moves the row to location 2, which drops the
            ' weld-toe stress concentration factors.
            If iWeldFlag = vbYes Then
                gutBatch(i).iLocation = 2
            Else
                BatchChkFlawDepth = False
            End If
        End If

        'VERIFY D AXIAL FOR TOTAL CRACKED WALL THICKNESS
        fAxialDepth = gutBatch(i).fDepth + 2 * gutBatch(i).fFlawDepth
        ' Equal to the thickness passes: fDepth 4 and fFlawDepth 3 give 10, accepted for t = 10
        ' and rejected for t = 9.
        If fAxialDepth > gutBatch(i).fThickness And gutBatch(i).iFlawType = 3 Then
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & _
              "Line " & fLnCnt + 1 & ", Column P - Embedded Flaw Depth Error {(2a+2p)<t}.", _
               "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column P - Embedded Flaw Depth Error {(2a+2p)<t}."
            End If
            BatchChkFlawDepth = False
        End If

    End Function

    ''' <summary>
    ''' Formulations 2 and 5 need a stress-strain file. Batch types 1 and 3 replace the spectrum,
    ''' stress and end-limit checks with BatchChkGeoLmts.
    ''' </summary>
    Private Function BatchChk5(ByVal fLineCnt As Single, ByRef dLmts(,) As Double) As Boolean
        'This routine checks the input variables related to miSNCode<>1 OR 3
        BatchChk5 = True        'Set default condiction for valid input
        Dim sErrMsg As String
        Dim i As Integer = miFrac - 1

        'Special case to check stress-strain
        If gutBatch(i).iFormulation = 2 Or gutBatch(i).iFormulation = 5 Then
            If BatchChkStressStrain(fLineCnt) = False Then BatchChk5 = False
        End If

        If BatchChk5 And Not gclsBatch.iBatchSelect = 1 And Not gclsBatch.iBatchSelect = 3 Then

            'RUN TYPE SPECTRA MUST BE SOFT, AND RAINFLOW MUST BE CHKD
            'AND STANDARD DEVIATIONS MUST BE CALCULATED 
            If BatchChk5 Then
                If BatchChkSpm(fLineCnt) = False Then BatchChk5 = False
            End If

            'fMemTf and fBendTF CHECK
            sErrMsg = "Line " & fLineCnt + 1 & ", Column AJ - Membrane Transfer Function Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fMemTF, dLmts(1, 17), dLmts(2, 17)) <> "" Then BatchChk5 = False
            If BatchChk5 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AK - Bending Transfer Function Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fBendTF, dLmts(1, 17), dLmts(2, 17)) <> "" Then BatchChk5 = False
            End If

            ' Batch type 4 may have both transfer functions at zero; elsewhere their sum must be
            ' non-zero, so 1 and -1 fail as well as 0 and 0.
            If BatchChk5 And gutBatch(i).fMemTF + gutBatch(i).fBendTF = 0 And Not gclsBatch.iBatchSelect = 4 Then
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show("Line " & fLineCnt + 1 & ", Columns AJ and AK - Transfer Function Error. " & _
                                    "Their Sum can not be ZERO!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "Line " & fLineCnt + 1 & ", Columns AJ and AK - Transfer Function Error. " & _
                                    "Their Sum can not be ZERO!"
                End If
                BatchChk5 = False
            End If

            'fMeanStress
            If BatchChk5 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AL - Mean Stress Error."
                ' Mean stress uses the same item-16 bounds as the primary stresses.
                If CheckBatchVars(sErrMsg, gutBatch(i).fMeanStress, dLmts(1, 16), dLmts(2, 16)) <> "" Then BatchChk5 = False
            End If

            'CHANGE OF STRESS GRADIENT CRACK RETARDATION PARAMETERS AND DELTAK THRESHOLDS
            If BatchChk5 And (gclsBatch.iBatchSelect = 0 Or gclsBatch.iBatchSelect = 2) Then
                'Get crack retardation DK thresh parameters
                BatchChk5 = CheckBatchDKRetard(fLineCnt)
            End If

            'fExTime CHECK
            If BatchChk5 Then
                ' For batch types 0 and 2 the result of CheckBatchDKRetard replaced BatchChk5
                ' above.
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AU - Infrequent extreme load Time Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fExTime, dLmts(1, 18), dLmts(2, 18)) <> "" Then BatchChk5 = False
            End If

            'fExPRange CHECK
            If BatchChk5 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AV - Infrequent extreme load Magnitude Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fExPrange, dLmts(1, 19), dLmts(2, 19)) <> "" Then BatchChk5 = False
            End If

            'fExFreq CHECK
            If BatchChk5 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AW - Infrequent extreme load Frequency Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fExFreq, 0, 1000) <> "" Then BatchChk5 = False
            End If

            'fGeoLmt CHECK
            If BatchChk5 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AX - Analysis End Geometry Limit Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fGeoLmt, dLmts(1, 20), dLmts(2, 20)) <> "" Then BatchChk5 = False
            End If

            'fTimeLmt CHECK
            If BatchChk5 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AY - Analysis End Time Limit Error."
                ' End time must lie in 0.1 to 1.0E+7; extreme-load frequency above in 0 to 1000.
                If CheckBatchVars(sErrMsg, gutBatch(i).fTimeLmt, 0.1, 1.0E+7) <> "" Then BatchChk5 = False
            End If
        ElseIf BatchChk5 And (gclsBatch.iBatchSelect = 1 Or gclsBatch.iBatchSelect = 3) Then
            'Geometry limit check for a single analysis with different calculator options (just do for 1st data pt)
            If Not BatchChkGeoLmts(fLineCnt) Then BatchChk5 = False
        End If

    End Function

    ''' <summary>
    ''' The message box appears in batch runs too; msProbBatchError is not set here.
    ''' </summary>
    Private Function BatchChkStressStrain(ByVal fLnCnt As Single) As Boolean
        'This routine checks the stress-strain array inputs
        Dim sErrMsg As String

        Dim i As Integer = miFrac - 1

        Dim sSSFile As String = gutBatch(i).sStressStrainFile
        If My.Computer.FileSystem.FileExists(sSSFile) Then
            Return True
        Else
            sErrMsg = "Line " & fLnCnt + 1 & ", Column AH" _
                    & CR & CR & "Invalid path or file name: " _
                    & CR & CR & sSSFile & CR & CR _
                    & "Verify selected Stress-Strain file."
            MessageBox.Show(sErrMsg, "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
            BatchChkStressStrain = False
        End If

    End Function

    ''' <summary>
    ''' An existing spectrum file is read, and the reader reports through gclsFtgTab.mbFRead. A
    ''' missing file is accepted only for combo index 4, or index 1 with a non-zero primary membrane
    ''' or bending stress, where default values replace the spectrum. In a batch run no box is
    ''' shown; the message goes to msProbBatchError.
    ''' </summary>
    Private Function BatchChkSpm(ByVal fLnCnt As Single) As Boolean
        Dim sErrMsg As String = ""
        Dim cboBatch As ComboBox = frmBatch.cboBatchType

        'SPECTRUM CHECK
        Dim sSpmFile As String
        Dim clsFIO As clsFileIORead
        Dim bFileExists As Boolean

        Dim i As Integer = miFrac - 1

        sSpmFile = gutBatch(i).sSpmFile

        bFileExists = My.Computer.FileSystem.FileExists(sSpmFile)


        ''for NG18 check setup only (no spectrum file)
        If bFileExists Then
            clsFIO = New clsFileIORead
            ' SelectSpmRoutine picks the reader for the file's version and sets mbFRead; when its
            ' probe fails no read is made.
            If SelectSpmRoutine(sSpmFile) Then
                'OLD VERSION PRE MAY 22, 07 
                If mbFRead Then clsFIO.OLDViewSpmReadFile(sSpmFile)
            Else
                If mbFRead Then clsFIO.ReadSpmv314(sSpmFile)
            End If
            clsFIO.Dispose()
            clsFIO = Nothing

            'check the result of the read
            If gclsFtgTab.mbFRead = False Then
                BatchChkSpm = False
                If gclsBatch.miBatchRun = 0 Then
                    sErrMsg = "Line " & fLnCnt + 1 & ", Column R" _
                        & CR & CR & "Error reading spectrum file: " _
                        & CR & CR & sSpmFile & CR & CR _
                        & "Verify selected Spectrum file."
                Else    'for batch run files
                    gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column R: Error reading spectrum file: " & sSpmFile & " Verify selected Spectrum file."
                End If
            Else
                BatchChkSpm = True
            End If
        ElseIf (Not cboBatch.SelectedIndex = 1 And Not cboBatch.SelectedIndex = 4) Or _
        (cboBatch.SelectedIndex = 1 And gutBatch(i).fPriMem = 0 And gutBatch(i).fPriBend = 0) Then 'Not DS18 Case or becoming NG18 Case
            If gclsBatch.miBatchRun = 0 Then
                sErrMsg = "Line " & fLnCnt + 1 & ", Column AI" _
                    & CR & CR & "Invalid path or file name: " _
                    & CR & CR & sSpmFile & CR & CR _
                    & "Verify selected Spectrum file."
            Else 'for batch run files
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & ", Column AI: Invalid path or file name: " & sSpmFile & " Verify selected Spectrum file."
            End If
            BatchChkSpm = False
        Else    'no Spectrum file needed as we are using default values 
            'for NG18 analysis or DS_18
            BatchChkSpm = True
        End If
        If BatchChkSpm = False Then
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show(sErrMsg, "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Function

    ''' <summary>
    ''' Threshold method is 0 to 2 and retardation 0 or 1. With the BS 7910 threshold (iDKThresh 2)
    ''' mean stress must lie above -UTS and at most UTS, and fSecMem + fSecBend within ±UTS: for UTS
    ''' 500 a mean of -500 fails and 500 passes. With retardation on, the mean membrane and bending
    ''' values must be numeric, the load event 0 or 1, and the parameter not negative.
    ''' </summary>
    Private Function CheckBatchDKRetard(ByVal fLineCnt As Single) As Boolean
        'This routine checks the SIF retard parameters and threshold method.
        Dim bRet As Boolean = True
        Dim i As Integer = miFrac - 1

        Dim sErrMsg As String
        Dim sUnits As String
        'check the threshold type
        sErrMsg = "Line " & fLineCnt + 1 & ", Column AS - Stress Intensity Threshold Error."
        If CheckBatchVars(sErrMsg, gutBatch(i).iDKThresh, 0, 2) <> "" Then bRet = False

        'check the crack retard variables
        If bRet Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column AT - Crack Retardation Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).iFtgRetard, 0, 1) <> "" Then bRet = False
        End If

        'BS 7910 threshold method must have a minimum compressive mean stress 
        '(present in stress-strain case) to avoid divide by zero
        If bRet And gutBatch(i).iDKThresh = 2 Then
            'use ultimate strength to judge if we have data possibility to cause divide by zero.
            'also check on compressive stress value inputed.
            If gutBatch(i).fMeanStress <= -gutBatch(i).fUTS Or gutBatch(i).fMeanStress > gutBatch(i).fUTS Then
                bRet = False
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AL - Mean Stress Error.  " _
                     & vbCrLf & "SIF Threshold using the BS 7910 equation or Crack Retardation has been included.  " _
                     & vbCrLf & "Please enter a reasonable Mean Loading value less than the material ultimate strength: " _
                     & CStr(System.Math.Round(gutBatch(i).fUTS))
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show(sErrMsg, "Invalid data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "Line " & fLineCnt + 1 & ", Column AL - Mean Stress Error.  SIF Threshold using the BS 7910 equation or Crack Retardation has been included.  Please enter a reasonable Mean Loading value less than the material ultimate strength: " & CStr(System.Math.Round(gutBatch(i).fUTS))
                End If

            End If

        End If

        'Check that secondary stresses do not exceed Ultimate Strength
        If bRet And gutBatch(i).iDKThresh = 2 Then
            'to be used in BS 7910 threshold method
            Dim fSumSec As Single = gutBatch(i).fSecMem + gutBatch(i).fSecBend
            If gutBatch(i).iUnits = 1 Then
                sUnits = "MPa"
            Else
                sUnits = "psi"
            End If
            If fSumSec < -gutBatch(i).fUTS Or fSumSec > gutBatch(i).fUTS Then
                sErrMsg = "Line " & fLineCnt + 1 _
                  & ", Columns AQ and AR - Stress Error.  " _
                  & vbCrLf & "SIF Threshold has been included using the BS 7910 equation.  " _
                  & vbCrLf & "Please enter reasonable Secondary Membrane and Bending values." _
                  & vbCrLf & "Their sum should not exceed the ultimate strength of the material: " _
                  & CStr(System.Math.Round(gutBatch(i).fUTS, 0)) & " " & sUnits
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show(sErrMsg, "Invalid data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "Line " _
                    & fLineCnt + 1 _
                  & ", Columns AQ and AR - Stress Error.  " _
                  & "SIF Threshold has been included using the BS 7910 equation.  Please enter reasonable Secondary Membrane and Bending values.  " _
                  & "Their sum should not exceed the ultimate strength of the material: " _
                  & CStr(System.Math.Round(gutBatch(i).fUTS, 0)) & " " & sUnits

                End If
                bRet = False
            End If

        End If

        If bRet Then
            If gutBatch(i).iFtgRetard = 1 Then
                'We need the mean membrane and bending stress for retardation
                If Not IsNumeric(gutBatch(i).fRtdMeanMem) Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column BJ - Crack Retardation Mean Membrane Error.  " & vbCrLf & _
                            "Please enter a numeric value."
                    If gclsBatch.miBatchRun = 0 Then
                        MessageBox.Show(sErrMsg, "Invalid data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        gclsBatch.msProbBatchError = sErrMsg
                    End If
                    bRet = False
                End If

                If bRet Then
                    If Not IsNumeric(gutBatch(i).fRtdMeanBend) Then
                        sErrMsg = "Line " & fLineCnt + 1 & ", Column BK - Crack Retardation Mean Bending Error.  " & vbCrLf & _
                            "Please enter a numeric value."
                        If gclsBatch.miBatchRun = 0 Then
                            MessageBox.Show(sErrMsg, "Invalid data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            gclsBatch.msProbBatchError = sErrMsg
                        End If
                        bRet = False
                    End If
                End If

                'on load order can be all load events (0) or just 'infrequent' load events (1)
                If bRet Then
                    If Not IsNumeric(gutBatch(i).iRtdLdEvent) Or gutBatch(i).iRtdLdEvent < 0 Or gutBatch(i).iRtdLdEvent > 1 Then
                        sErrMsg = "Line " & fLineCnt + 1 & ", Column BL - Crack Retardation Load Event Error.  " & vbCrLf & _
                            "Please enter either 0 (All Load Events) or 1 (Infrequent Load Events)."
                        If gclsBatch.miBatchRun = 0 Then
                            MessageBox.Show(sErrMsg, "Invalid data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            gclsBatch.msProbBatchError = sErrMsg
                        End If
                        bRet = False
                    End If
                End If

                'retard value number
                If bRet Then
                    If Not IsNumeric(gutBatch(i).fRtdParam) Or gutBatch(i).fRtdParam < 0 Then
                        sErrMsg = "Line " & fLineCnt + 1 & ", Column BM - Crack Retardation Parameter Error.  " & vbCrLf & _
                            "Please enter a value greater than 0."
                        If gclsBatch.miBatchRun = 0 Then
                            MessageBox.Show(sErrMsg, "Invalid data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            gclsBatch.msProbBatchError = sErrMsg
                        End If
                        bRet = False
                    End If
                End If
            End If
        End If

        CheckBatchDKRetard = bRet
    End Function

    ''' <summary>
    ''' Limits flaw size against section size for batch types 1 and 3. Formulations 1, 2 and 4 fail
    ''' when a type 4 flaw exceeds 60% of plate width or a cylinder type 2 flaw exceeds 80%.
    ''' Otherwise depth over thickness above 0.95 fails for types 1 and 3, and length over width
    ''' above 0.95 for types 2 and 4: depth 9.6 in t = 10 gives 0.96.
    ''' </summary>
    Private Function BatchChkGeoLmts(ByVal fLnCnt As Single) As Boolean
        'This routine checks the geometry limit variables loaded into an array based on 
        'material and flaw type.  In spreadsheet version, the variables are in a worksheet typically labeled "Other Determinants"
        Dim bRet As Boolean
        Dim strFlawLength As String = ""
        bRet = True

        Dim i As Integer = miFrac - 1

        If gutBatch(i).iFormulation <> 3 Then
            If (gutBatch(i).iFormulation = 1 Or gutBatch(i).iFormulation = 2 Or gutBatch(i).iFormulation = 3 _
            Or gutBatch(i).iFormulation = 4) _
            And ((gutBatch(i).iFlawType = 4 And gutBatch(i).fLength / gutBatch(i).fPlateWidth > 0.6 _
                  ) _
                  Or (gutBatch(i).iFlawType = 2 And gutBatch(i).iSectionType = 1 _
                      And gutBatch(i).fLength / gutBatch(i).fPlateWidth > 0.8)) Then

                bRet = False
            ElseIf ((gutBatch(i).iFlawType = 1 Or gutBatch(i).iFlawType = 3) _
            And gutBatch(i).fDepth / gutBatch(i).fThickness > 0.95) _
            Or ((gutBatch(i).iFlawType = 2 Or gutBatch(i).iFlawType = 4) _
            And gutBatch(i).fLength / gutBatch(i).fPlateWidth > 0.95) Then
                bRet = False
            End If

            If Not bRet Then
                If gutBatch(i).iFlawType = 1 Or gutBatch(i).iFlawType = 3 Then
                    strFlawLength = " Columns K and O"
                Else
                    strFlawLength = " Columns L and N"
                End If
                If gclsBatch.miBatchRun = 0 Then
                    MessageBox.Show("Error Number " & CStr(Err.Number) & " Line " & fLnCnt + 1 & "," & strFlawLength & " - Geometry Limit Error.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & "," & strFlawLength & " - Geometry Limit Error."
                End If
            End If

        ElseIf gutBatch(i).fLength > 0.6 * gutBatch(i).fDiameter Then
            bRet = False
            strFlawLength = " Columns L and M"
            If gclsBatch.miBatchRun = 0 Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " Line " & fLnCnt + 1 _
                & "," & strFlawLength & " - Geometry Limit Error.", "Error", _
                 MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsBatch.msProbBatchError = "Line " & fLnCnt + 1 & "," & strFlawLength & " - Geometry Limit Error."
            End If
        End If

        BatchChkGeoLmts = bRet

    End Function

    ''' <summary>
    ''' Batch type 0 and combo index 4 skip everything here except the secondary stresses and SCF
    ''' inputs.
    ''' </summary>
    Private Function BatchChk6(ByVal fLineCnt As Single, ByRef dLmts(,) As Double) As Boolean
        BatchChk6 = True        'Set default condiction for valid input
        Dim sErrMsg As String
        Dim i As Integer = miFrac - 1

        If Not gclsBatch.iBatchSelect = 0 And Not frmBatch.cboBatchType.SelectedIndex = 4 Then
            '   this routine checks stress related items
            '   Bounds are 0 to +-3*YS
            'fPriMem CHECK
            sErrMsg = "Line " & fLineCnt + 1 & ", Column AM - Membrane Stress Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fPriMem, dLmts(1, 16), dLmts(2, 16)) <> "" Then BatchChk6 = False

            ' NG-18 pressure cases (batch type 4, formulations 3 and 8) read column AN as a
            ' pressure that must be non-zero and below fPriMem.
            If BatchChk6 And gclsBatch.iBatchSelect = 4 And (gutBatch(i).iFormulation = 3 _
            Or gutBatch(i).iFormulation = 8) Then 'NG18 PIPELINE

                'Geometry Limit check.  Bending stress MUST be present as a result of pressure
                'or the analysis will be invalid.
                If gutBatch(i).fPriBend = 0 Then
                    BatchChk6 = False
                    If gclsBatch.miBatchRun = 0 Then
                        If gutBatch(i).iFormulation = 3 Then
                            MessageBox.Show("Line " & fLineCnt + 1 & " , Colunm AN - NG18 Failure Analysis Pressure Error.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Line " & fLineCnt + 1 & " , Colunm AN - Modified LN-Secant Failure Analysis Pressure Error.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        If gutBatch(i).iFormulation = 3 Then
                            gclsBatch.msProbBatchError = "Line " & fLineCnt + 1 & " , Colunm AN - NG18 Failure Analysis Pressure Error."
                        Else
                            gclsBatch.msProbBatchError = "Line " & fLineCnt + 1 & " , Colunm AN - Modified LN-Secant Failure Analysis Pressure Error."
                        End If
                    End If

                    'Geometry limit check.  Pm MUST be > Pi for same reason as above.
                ElseIf gutBatch(i).fPriBend >= gutBatch(i).fPriMem Then
                    BatchChk6 = False
                    If gclsBatch.miBatchRun = 0 Then
                        MessageBox.Show("Line " & fLineCnt + 1 & "  Colunm AN - NG18 Failure Analysis Pressure Error. " & vbCrLf & _
                                "Failure Pressure > Critical Depth Pressure - Failure would be immediate!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        gclsBatch.msProbBatchError = "Line " & fLineCnt + 1 & "  Colunm AN - NG18 Failure Analysis Pressure Error.  Failure Pressure > Critical Depth Pressure - Failure would be immediate!"
                    End If
                End If
                ' Leaving here means the secondary stress and SCF checks below do not run for
                ' NG-18 pressure cases.
                Return BatchChk6
            ElseIf BatchChk6 Then
                sErrMsg = "Line " & fLineCnt + 1 & ", Column AN - Bending Stress Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fPriBend, dLmts(1, 16), dLmts(2, 16)) <> "" Then BatchChk6 = False
            End If

            'fMaxMemMech AND fMaxBendMech CHECK (Mechanical Stress)
            If BatchChk6 And gutBatch(i).iSectionType = 1 And gutBatch(i).iCSLoadType = 2 Then
                ' Mechanical stresses are checked only for cylinders under load type 2.
                sErrMsg = "Line " & fLineCnt + 1 & ", Column A0 - Mechanical Membrane Stress Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).fMaxMemMech, dLmts(1, 16), dLmts(2, 16)) <> "" _
                Then BatchChk6 = False
                If BatchChk6 Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column AP - Mechanical Bending Stress Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fMaxBendMech, dLmts(1, 16), dLmts(2, 16)) <> "" Then BatchChk6 = False
                End If
            End If

            'ADDITIONAL C662-07 ANNEX K STRESS REQS (ONLY FOR WELD MATL AND IF COMPARING SINGLE MATL AT DIFFERENT PRESSURES 
            '   THEN INPREP NEEDS TO PUMP IN SINGLE LOCATION IN C66207 AND ALLOW PRESSURE INPUT).
            If BatchChk6 And gutBatch(i).iFormulation = 1 Or gutBatch(i).iFormulation = 4 Then

                'SAFETY FACTOR FOR FLAW DEPTH
                If (gutBatch(i).iFlawType = 1 Or gutBatch(i).iFlawType = 3) Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column AZ - Flaw Depth Partial Safety Factor Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fPSFa, dLmts(1, 21), dLmts(2, 21)) <> "" Then BatchChk6 = False
                End If

                'SAFETY FACTOR FOR FLAW LENGTH
                If BatchChk6 And gutBatch(i).iFormulation = 1 And (gutBatch(i).iFlawType = 2 _
                Or gutBatch(i).iFlawType = 4) Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column BA - Flaw Length Partial Safety Factor Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fPSFa, dLmts(1, 21), dLmts(2, 21)) <> "" Then BatchChk6 = False
                End If

                'SAFETY FACTOR FOR YIELD STRENGTH
                If BatchChk6 And gutBatch(i).iFormulation = 4 Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column BA - Yield Strength Partial Safety Factor Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fPSFy, dLmts(1, 21), dLmts(2, 21)) <> "" Then BatchChk6 = False
                End If

                If BatchChk6 And (gutBatch(i).iFormulation = 1) Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column BA - Yield Strength Partial Safety Factor Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fPSFy, dLmts(1, 21), dLmts(2, 21)) <> "" Then BatchChk6 = False
                End If

                'SAFETY FACTOR FOR TOUGHNESS (CTOD)
                If BatchChk6 Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column BB - Toughness (CTOD) Partial Safety Factor Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fPSFd, dLmts(1, 21), dLmts(2, 21)) <> "" Then BatchChk6 = False
                End If

                'SAFETY FACTOR FOR PRIMARY AND SECONDARY (I.E. THERMAL) STRESSES
                If BatchChk6 Then
                    sErrMsg = "Line " & fLineCnt + 1 & ", Column BC - Primary Stress Partial Safety Factor Error."
                    If CheckBatchVars(sErrMsg, gutBatch(i).fPSFs, dLmts(1, 21), dLmts(2, 21)) <> "" Then BatchChk6 = False
                End If
            End If

            'LBB OPTION
            If BatchChk6 And (gutBatch(i).iFormulation = 1 Or gutBatch(i).iFormulation = 2) _
            And gutBatch(i).iSectionType = 1 Then
                ' LBB is 0 or 1 and is checked only for formulations 1 and 2 on cylinders.
                sErrMsg = "Line " & fLineCnt + 1 & ", Column BD - Leak Before Break (LBB) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).iLBB, 0, 1) <> "" Then BatchChk6 = False
            End If
        End If


        'fSecMem and fSecBend CHECK
        If BatchChk6 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column AQ - Secondary Membrane Stress Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fSecMem, dLmts(1, 16), dLmts(2, 16)) <> "" Then BatchChk6 = False
        End If
        If BatchChk6 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column AR - Secondary Bending Stress Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).fSecBend, dLmts(1, 16), dLmts(2, 16)) <> "" Then BatchChk6 = False
        End If

        'fSCF CHECK
        If BatchChk6 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column BE - Stress Concentration Factor (SCF) Error."
            If CheckBatchVars(sErrMsg, gutBatch(i).iSCF, 0, 1) <> "" Then BatchChk6 = False
            ' With iSCF = 1, ktm, ktb and km must each lie in 1 to 1000; with 0 they are not
            ' checked.
            If BatchChk6 And gutBatch(i).iSCF = 1 Then
                'f_ktm
                sErrMsg = "Line " & fLineCnt + 1 & ", Column BF - Stress Concentration Factor (ktm) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).f_ktm, 1, 1000) <> "" Then BatchChk6 = False
            End If
            If BatchChk6 And gutBatch(i).iSCF = 1 Then
                'f_ktb
                sErrMsg = "Line " & fLineCnt + 1 & ", Column BG - Stress Concentration Factor (ktb) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).f_ktb, 1, 1000) <> "" Then BatchChk6 = False
            End If
            If BatchChk6 And gutBatch(i).iSCF = 1 Then
                'f_km
                sErrMsg = "Line " & fLineCnt + 1 & ", Column BH - Stress Concentration Factor (km) Error."
                If CheckBatchVars(sErrMsg, gutBatch(i).f_km, 1, 1000) <> "" Then BatchChk6 = False
            End If
        End If

        Return BatchChk6

    End Function

    ''' <summary>
    ''' Checks one S-N row in column order and returns False at the first failure. Units come first
    ''' because GetBatchSNLmts picks its limit set from them.
    ''' </summary>
    Private Function ChkBatchSNVars(ByVal fLineCnt As Single) As Boolean
        'Checks the inputs of one S-N batch line

        Dim dBLmts(,) As Double = New Double(0, 0) {} 'Limits array
        ChkBatchSNVars = False

        Dim sErrMsg As String
        sErrMsg = "Line " & fLineCnt + 1 & ", Column C - Units Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(miNumSN - 1).iUnits, 1, 2) <> "" Then Exit Function

        'Table Values Thicknesses: Handled through a special routine
        GetBatchSNLmts(dBLmts)

        Dim i As Integer = miNumSN - 1

        'UNITS
        sErrMsg = "Line " & fLineCnt + 1 & ", Column C - Units Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).iUnits, 1, 2) <> "" Then Exit Function

        sErrMsg = "Line " & fLineCnt + 1 & ", Column D - Wall Thickness Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fWallThick, dBLmts(1, 7), dBLmts(2, 7)) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column F - SN Yield Strength Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fSNYS, dBLmts(1, 1), dBLmts(2, 1)) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column G - Thickness Effect Limit Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fThickEffLmt, dBLmts(1, 2), dBLmts(2, 2)) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column H - S-N Curve Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).iSNCrv, 1, 2) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column I - S-N Curve Location Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).iSNCrvLoc, 1, 2) <> "" Then Exit Function

        sErrMsg = "Line " & fLineCnt + 1 & ", Column J - Slope, m1 Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fSlope1, dBLmts(1, 3), dBLmts(2, 3)) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column K - Intercept 1 Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fIntcpt1, dBLmts(1, 3), dBLmts(2, 3)) <> "" Then Exit Function
        ' Slope 2, intercept 2 and the cycle limit apply only to the two-segment curve (iSNCrv 2);
        ' slopes and intercepts share the 0 to 50 range.
        If gutSNBatch(i).iSNCrv = 2 Then
            sErrMsg = "Line " & fLineCnt + 1 & ", Column L - Slope, m2 Error."
            If CheckBatchVars(sErrMsg, gutSNBatch(i).fSlope2, dBLmts(1, 3), dBLmts(2, 3)) <> "" Then Exit Function
            sErrMsg = "Line " & fLineCnt + 1 & ", Column M - Intercept 2 Error."
            If CheckBatchVars(sErrMsg, gutSNBatch(i).fIntcpt2, dBLmts(1, 3), dBLmts(2, 3)) <> "" Then Exit Function
            sErrMsg = "Line " & fLineCnt + 1 & ", Column N - Cycle Limit Error."
            If CheckBatchVars(sErrMsg, gutSNBatch(i).dCycleLmt, dBLmts(1, 4), dBLmts(2, 4)) <> "" Then Exit Function
        End If

        sErrMsg = "Line " & fLineCnt + 1 & ", Column O - Thickness Exponent Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fThickExp, 0, 0.6) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column P - Loading Type Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).iLdType, 1, 4) <> "" Then Exit Function

        'The transfer functions are handled in the ReadSpmFile
        If Not ChkSNTFs(gutSNBatch(miNumSN - 1), fLineCnt) Then Exit Function

        'spectrum file is special function
        If Not BatchChkSNSpm(fLineCnt) Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column Q - Infrequent Load-time Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fInfLdTime, dBLmts(1, 5), dBLmts(2, 5)) <> "" Then Exit Function
        sErrMsg = "Line " & fLineCnt + 1 & ", Column R - Proof Load Magnitude Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fPfLdMag, dBLmts(1, 6), dBLmts(2, 6)) <> "" Then Exit Function       '{$s8}        'Proof load magnitude
        sErrMsg = "Line " & fLineCnt + 1 & ", Column S - Proof Load Frequency Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fPfLdFreq, 0, 100) <> "" Then Exit Function               '{$s8}        'Labeled as Load events/unit of run but used as simul anal freq
        sErrMsg = "Line " & fLineCnt + 1 & ", Column T - Palmgren-Miner Summation Limit Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fPMSumLmt, 0, 2) <> "" Then Exit Function               '{$s8}        'P-M summation limit
        sErrMsg = "Line " & fLineCnt + 1 & ", Column U - Analysis End Time Limit Error."
        If CheckBatchVars(sErrMsg, gutSNBatch(i).fTimeLmt, 0, 1.0E+25) <> "" Then Exit Function           '{$s8}        'Time limit

        ChkBatchSNVars = True

    End Function

    ''' <summary>
    ''' Item n of the S-N limit table: 1 yield strength, 2 thickness effect limit, 3 slopes and
    ''' intercepts, 4 cycle limit, 5 infrequent load time, 6 proof load magnitude, 7 wall thickness;
    ''' row 1 holds minimums, row 2 maximums. iUnits 1 and 2 differ only in items 1, 2 and 7.
    ''' </summary>
    Private Sub GetBatchSNLmts(ByRef dBLmts(,) As Double)
        'Index for zero is set so the nth position in the array can be forced to zero for special cases

        ReDim dBLmts(2, 7)
        'These values force the nth place in the array to limits. In the future 
        '            it would probably be better to use actual labels rather than numbers.
        ' dLmts(1,nth)=0 , special case was nth element is SET to 0

        If gutSNBatch(miNumSN - 1).iUnits = 1 Then
            dBLmts(1, 1) = 65.0#
            dBLmts(2, 1) = 10000
            dBLmts(1, 2) = 5
            dBLmts(2, 2) = 250
            dBLmts(1, 7) = 0.5
            dBLmts(2, 7) = 250
        Else
            dBLmts(1, 1) = 10000
            dBLmts(2, 1) = 300000
            dBLmts(1, 2) = 0.394
            dBLmts(2, 2) = 1.969
            dBLmts(1, 7) = 0.02
            dBLmts(2, 7) = 10
        End If
        dBLmts(1, 3) = 0.0  ' {$s8}
        dBLmts(2, 3) = 50 ' {$s8}
        dBLmts(1, 4) = 100.0#   ' {$s9}
        dBLmts(2, 4) = 1.0E+9 ' {$s9}

        dBLmts(1, 5) = 0.0  ' {$s8}
        dBLmts(2, 5) = 100 ' {$s8}
        dBLmts(1, 6) = 0 ' {$s8}
        dBLmts(2, 6) = 1.0E+25 ' {$s8}
    End Sub

    ''' <summary>
    ''' Each transfer function must lie in -500 to 500 and their sum must not be 0, so 2 and -2 fail
    ''' too. Every message here is a box, in batch runs as well.
    ''' </summary>
    Private Function ChkSNTFs(ByRef utSNBatch As SN_BATCH_DATA, ByVal fLnCnt As Single) As Boolean
        'This routine checks the stress range transfer functions
        Dim bRet As Boolean = True
        Dim fMinLmt As Single, fMaxLmt As Single

        If Not IsNumeric(utSNBatch.fMemTF) Then
            MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf &
                "Line " & fLnCnt + 1 & ", Column P - Membrane Stress Range Transfer Function Error.",
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End If
        If bRet Then
            If Not IsNumeric(utSNBatch.fBendTF) Then
                MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf &
                    "Line " & fLnCnt + 1 & ", Column Q - Bending Stress Range Transfer Function Error.",
                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                bRet = False
            End If
        End If

        fMinLmt = -500.0#
        fMaxLmt = 500.0#
        If (bRet AndAlso (utSNBatch.fMemTF < fMinLmt Or utSNBatch.fMemTF > fMaxLmt)) Then
            MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf &
                "Line " & fLnCnt + 1 & ", Column P - Membrane Stress Range Transfer Function Error. " &
                "Out of allowable range (-500 to 500).",
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End If

        If (bRet AndAlso (utSNBatch.fBendTF < fMinLmt Or utSNBatch.fBendTF > fMaxLmt)) Then
            MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf &
                "Line " & fLnCnt + 1 & ", Column Q - Bending Stress Range Transfer Function Error. " &
                "Out of allowable range (-500 to 500).",
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End If


        'if membrane and bending function are both zero then stress range will be zero and would mess up strain 
        'amplitudes with division by zero
        If bRet AndAlso ((utSNBatch.fMemTF = 0 And utSNBatch.fBendTF = 0) Or (utSNBatch.fMemTF + utSNBatch.fBendTF = 0)) Then
            MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf &
                "Line " & fLnCnt + 1 & ", Columns P and Q - The Stress Range Transfer Function Sum Cannot be " &
                "ZERO!",
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End If
        ChkSNTFs = bRet

    End Function

    ''' <summary>
    ''' A missing or unreadable spectrum file always fails an S-N row; unlike BatchChkSpm there is
    ''' no default case, and the box is shown in batch runs too.
    ''' </summary>
    Private Function BatchChkSNSpm(ByVal fLnCnt As Single) As Boolean
        'This routine checks the S-N spectrum file
        Dim bRet As Boolean = True

        ''For SPM format prior and after May 22, 07
        Dim sSpmFile As String
        Dim bFileExists As Boolean
        Dim sErrMsg As String = ""

        Dim i As Integer = miNumSN - 1

        sSpmFile = gutSNBatch(i).sSpmFile
        bFileExists = My.Computer.FileSystem.FileExists(sSpmFile)
        If bFileExists Then
            Dim clsFIO As New clsFileIORead
            If SelectSpmRoutine(sSpmFile) Then
                'OLD VERSION PRE MAY 22, 07 
                If mbFRead Then clsFIO.OLDViewSpmReadFile(sSpmFile)
            Else
                'checks the correct version and performs actual read
                If mbFRead Then clsFIO.ReadSpmv314(sSpmFile)
            End If
            clsFIO.Dispose()
            clsFIO = Nothing

            'check the result of the read
            If gclsFtgTab.mbFRead = False Then
                BatchChkSNSpm = False
                sErrMsg = "Line " & fLnCnt + 1 & ", Column R" _
                    & CR & CR & "Error reading spectrum file: " _
                    & CR & CR & sSpmFile & CR & CR _
                    & "Verify selected Spectrum file."
            Else
                BatchChkSNSpm = True
            End If
        Else
            sErrMsg = "Line " & fLnCnt + 1 & ", Column R" _
                    & CR & CR & "Invalid path or file name: " _
                    & CR & CR & sSpmFile & CR & CR _
                    & "Verify selected Spectrum file."
            BatchChkSNSpm = False
        End If    'end of spectra versions 3.2 check

        If BatchChkSNSpm = False Then
            MessageBox.Show(sErrMsg, "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function

    ''' <summary>
    ''' Returns True when OLDViewSpmReadFile applies and False for ReadSpmv314. Only a first field
    ''' containing "flaw", in any letter case, marks a rainflow file whose version is parsed; any
    ''' other file takes the old reader with mfVersion left at 1.0. Major and minor are compared
    ''' separately: 3.10 selects the old reader, 4.0 the new one.
    ''' </summary>
    Public Function SelectSpmRoutine(ByVal sSpmFile As String) As Boolean
        Dim fNum As Short
        Dim sPrgmLine As String = ""
        Dim fMajor As Single
        Dim fMinor As Single
        Dim fBuild As Single
        Dim bRet As Boolean

        Try
            mfVersion = 1.0
            bRet = True
            fNum = FreeFile()
            FileOpen(fNum, sSpmFile, OpenMode.Input)

            ''check first line for spectrum program
            Input(fNum, sPrgmLine)
            ''determine if Rainflow or Spectrum
            Dim sPgmLine As String = sPrgmLine.ToLower
            ' Input stops at the first comma, so only the first field of the first line is
            ' searched.
            If sPgmLine.Contains("flaw") Then
                'Rainflow file. Actually rainflow files reference the old spm files version (before May 22, 07)
                GetVersion(fMajor, fMinor, fBuild, sPrgmLine)
                miMajor = CInt(fMajor)
                miMinor = CInt(fMinor)

                'back to 3.14 for older rainflow SPM routine versions
                If fMajor < 3 Or (fMajor = 3 And fMinor <= 14) Then
                    bRet = True
                Else
                    bRet = False
                End If
                Dim sTmp As String
                sTmp = CStr(fMajor) & "." & CStr(fMinor)
                ' mfVersion is rebuilt from text: major 3 and minor 14 give "3.14", then the
                ' Single 3.14.
                mfVersion = CSng(sTmp)
            Else
                bRet = True
            End If

            SelectSpmRoutine = bRet
            ' Reached only after the first field was read without error.
            mbFRead = True
            Exit Function

        Catch ex As Exception
            MessageBox.Show("Error in spectrum file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            MessageBox.Show(ex.Message)
            ' On failure the function returns False and both read flags are False; callers test
            ' mbFRead before reading, so no read follows, and gclsFtgTab.mbFRead after it.
            mbFRead = False
            gclsFtgTab.mbFRead = False
            Exit Function
        Finally
            FileClose(fNum)
            ' Runs on every path. A non-rainflow file leaves miMajor and miMinor as an earlier
            ' call set them, and those values are copied.
            gclsFtgTab.miMajor = miMajor
            gclsFtgTab.miMinor = miMinor
        End Try


    End Function

#Region " IDisposable Support "
    ''' <summary>
    ''' Nothing to release; the flag only records that Dispose ran.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then

        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' Do not change this code. Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
