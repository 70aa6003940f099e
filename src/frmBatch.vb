''' <summary>
''' Runs batches of fatigue, fracture, S-N damage and load-characterization cases read from a CSV
''' file, one row at a time, and writes per-row result files plus a summary file. The user picks a
''' batch type in cboBatchType, which sets gclsBatch.iBatchSelect, browses to the CSV, then starts
''' cmdExecute_Click; that handler re-reads the file, opens the summary file and sends each row to
''' the SN, rainflow or fatigue/fracture path chosen by iBatchSelect. Rows pass data to and from the
''' calculators through shared globals such as gclsFtgTab, gclsFracTab, gclsBatch and the
''' gutBatch/gutSNBatch arrays, so each path resets them before a row and copies results back after
''' it. The BS 7910 step of combined fatigue and fracture rows runs on a worker thread while the UI
''' thread waits on gbFracCalcFinish, with values handed over through the mlFinalPt, mbContinue and
''' mfLine fields.
''' </summary>
Public Class frmBatch
	
    ''' <summary>
    ''' Set from the per-row setup call (SetSNCalcVars or clsBatch.SetBatchVars); a False value
    ''' makes cmdExecute_Click clear bContinue for that row.
    ''' </summary>
    Dim mbRunBatch As Boolean
    ''' <summary>
    ''' CSV file name without folder or extension; together with msBatchPath it names the summary
    ''' file.
    ''' </summary>
    Dim msBatchFName As String
    ''' <summary>
    ''' Analysis name of the current SN row, used to name its .sna result file.
    ''' </summary>
    Dim msSNFName As String
    ''' <summary>
    ''' Folder of the chosen CSV, ending in the directory separator, so file names can be appended
    ''' to it directly.
    ''' </summary>
    Dim msBatchPath As String
    ''' <summary>
    ''' Last cboBatchType index recorded by SelectedIndexChanged, passed to CheckCBOContents when
    ''' the combo loses focus.
    ''' </summary>
    Dim miListIndex As Short
    Dim msBatchSpmFile As String
    ''' <summary>
    ''' True only after SelectSpmRoutine opened the spectrum file and read its first field without
    ''' error; SetSNCalcVars abandons the row when it is False.
    ''' </summary>
    Public mbFRead As Boolean
    ''' <summary>
    ''' Version parsed from the spectrum header as major.minor, or 1 when the header carries none.
    ''' </summary>
    Public mfVersion As Single
    Public miMajor As Integer
    Public miMinor As Integer

    ''' <summary>
    ''' Kept for the form's lifetime and reused for every SN row; disposed in FormClosed.
    ''' </summary>
    Dim clsSNCalc As New clsCalcSN
    ''' <summary>
    ''' Per-row setup object for fatigue/fracture rows; ResetBatchVars creates a new one if it has
    ''' been released.
    ''' </summary>
    Dim clsCalcFtgFrac As New clsBatch
    ''' <summary>
    ''' Worker thread for the BS 7910 step of combined rows; set to Nothing after each row finishes.
    ''' </summary>
    Dim threadCalcFrac As Threading.Thread

    ''' <summary>
    ''' Leaves batch mode and releases the batch arrays and calculators on every close. The units
    ''' and tabs are reset only when the button reads "E&amp;xit", a caption set only after a
    ''' load-characterization run; the other paths set "Exit", so after them the tabs keep their
    ''' values.
    ''' </summary>
    Private Sub frmBatch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '******************************************************************************
        '	 Purpose: On closing the form, invalidate the batch file
        '******************************************************************************
        gbBatchmode = False
        gutBatch = Nothing
        gutSNBatch = Nothing
        If clsSNCalc IsNot Nothing Then
            clsSNCalc.Dispose()
            clsSNCalc = Nothing
        End If
        If clsCalcFtgFrac IsNot Nothing Then
            clsCalcFtgFrac.Dispose()
            clsCalcFtgFrac = Nothing
        End If

        If cmdCancel.Text = "E&xit" Then

            gclsRainTab.iLoadUnits = 0

            gclsFtgTab.iFTGUnits = 0
            gclsFracTab.iFRACUnits = 0

            Call gclsRainTab.CmdRainResetAll()
            Call gclsFtgTab.CMDFtgResetTab()
            Call gclsFracTab.CMDFractureReset()
            Call gclsReportTab.CMDSummaryClear()
        End If
    End Sub
    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged when the index actually changes, which
    ''' records iBatchSelect; gbBatchmode stays True until FormClosed clears it.
    ''' </summary>
    Private Sub frmBatch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '********************************************************************************
        '	Purpose: Form load, set the default selection and batch mode
        '********************************************************************************
        cboBatchType.SelectedIndex = 0
        gbBatchmode = True
        cmdCancel.Text = "Cancel"
        fraTestType.Enabled = True

        miListIndex = 0

    End Sub
    ''' <summary>
    ''' Passes the index recorded by the last SelectedIndexChanged, so CheckCBOContents sees the
    ''' selection as the user left it.
    ''' </summary>
    Private Sub cboBatchType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBatchType.Leave
        '**********************************************************************************
        'Purpose: If the users selects one option and switches to another, 
        'clear out any applicable text box
        '**********************************************************************************
        Call CheckCBOContents(cboBatchType, miListIndex)
    End Sub
    ''' <summary>
    ''' Decides whether an already loaded CSV still fits the new batch type by comparing against
    ''' gclsBatch.iBatchSelect before it is overwritten at the end. SN files (index 5) and
    ''' load-characterization files (index 6) are kept apart from the fatigue/fracture layouts. For
    ''' example, with an SN file loaded (iBatchSelect 5) and the user choosing 0, bContinue becomes
    ''' False, the file box is cleared and Execute is disabled until a new file is browsed.
    ''' </summary>
    Private Sub cboBatchType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboBatchType.SelectedIndexChanged
        '**********************************************************************************
        'Purpose: If the users selects one option and switches to another, 
        'clear out any applicable text box
        '**********************************************************************************
        Dim bContinue As Boolean = True

        ' Indices 0 and 2 start with fatigue, so mbFracture is cleared; indices 1 and 4 are
        ' fracture-only and set it.
        If cboBatchType.SelectedIndex = 0 Or cboBatchType.SelectedIndex = 2 Then
            'Fatigue Only
            If (gclsBatch.iBatchSelect = 5) And (txtBatchFile.Text <> "") Then bContinue = False
            gclsFracTab.mbFracture = False
        ElseIf cboBatchType.SelectedIndex = 1 Or cboBatchType.SelectedIndex = 4 Then
            'Fracture Only
            If (gclsBatch.iBatchSelect = 5) And (txtBatchFile.Text <> "") Then bContinue = False
            gclsFracTab.mbFracture = True
        ElseIf cboBatchType.SelectedIndex = 5 Then
            'SN Only
            If (gclsBatch.iBatchSelect <> 5) And (txtBatchFile.Text <> "") Then bContinue = False
            gclsFracTab.mbFracture = False
        ElseIf cboBatchType.SelectedIndex = 6 Then
            'Load Characterization

            If (gclsBatch.iBatchSelect <> 6) And (txtBatchFile.Text <> "") Then bContinue = False
            gclsFracTab.mbFracture = False
        Else
            ' Remaining indices, such as 3, follow the fatigue rule and keep any file that is not
            ' an SN file.
            If (gclsBatch.iBatchSelect = 5) And (txtBatchFile.Text <> "") Then bContinue = False
            gclsFracTab.mbFracture = False
        End If

        If bContinue = False Then
            txtBatchFile.Text = ""
            cmdExecute.Enabled = False
        End If

        ' Updated only after the checks above, which depend on the previous value.
        gclsBatch.iBatchSelect = cboBatchType.SelectedIndex
        miListIndex = CShort(cboBatchType.SelectedIndex)
    End Sub
	''' <summary>
	''' Clears the previous selection and disables Execute first, so a cancelled or failed browse
	''' leaves no runnable file. The chosen CSV is parsed by clsFileIOReadBatch right away; only
	''' when that succeeds does the name appear in the box, Execute become enabled and msBatchFName
	''' get set.
	''' </summary>
	Private Sub cmdBatchBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBatchBrowse.Click
        '********************************************************************************
        '	Purpose: Display the windows browse box
        '********************************************************************************
        Dim sBatchFile As String
        Dim sFullPath As String
        Dim bFileExists As Boolean

        Dim iFileLen As Short

        Dim iSlashLoc As Short

        cmdExecute.Enabled = False
        txtBatchFile.Text = ""

        ' Start values for gclsBatch before the new file is parsed; ResetBatchVars uses the same
        ' count of 2 for each row.
        gclsBatch.mfCnt = 2

        gclsBatch.msBatchQA = ""

        Dim OpenFileDialogObject As New System.Windows.Forms.OpenFileDialog

        Try

            'Initialize the dialog
            OpenFileDialogObject.CheckFileExists = True
            OpenFileDialogObject.Filter = "Excel Batch File (*.csv)|*.csv"
            ' Offers the last file without its final four characters as the default, e.g.
            ' "C:\data\run1.csv" becomes "C:\data\run1"; a gsLastFilePath shorter than four
            ' characters makes Substring throw, which the Catch reports as a load error.
            OpenFileDialogObject.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)

            'Show the dialog
            Dim DialogResult As System.Windows.Forms.DialogResult = OpenFileDialogObject.ShowDialog
            'Check if user clicked cancel
            If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub

            sFullPath = OpenFileDialogObject.FileName

            iFileLen = Len(sFullPath)
            iSlashLoc = InStrRev(sFullPath, IO.Path.DirectorySeparatorChar)

            ' InStrRev is 1-based, so the path keeps its trailing separator. "C:\data\run1.csv"
            ' gives 8, making msBatchPath "C:\data\" and msBatchFName "run1" below, so the summary
            ' file is "C:\data\run1_Summary.bch".
            msBatchPath = sFullPath.Substring(0, iSlashLoc)

            sBatchFile = OpenFileDialogObject.FileName

            Dim clsFileIOReadBatchObj As New clsFileIOReadBatch
            ' ReadBatchCsvFile's result decides whether the file is accepted, but gsLastFilePath
            ' is updated either way, and cmdExecute_Click reads its rows from that path.
            bFileExists = clsFileIOReadBatchObj.ReadBatchCsvFile(sBatchFile)
            clsFileIOReadBatchObj.Dispose()
            clsFileIOReadBatchObj = Nothing

            gsLastFilePath = OpenFileDialogObject.FileName

            If Not bFileExists Then
                Exit Sub
            End If

            ' Err is the legacy Visual Basic error object; the name is accepted only while its
            ' number is zero or below.
            If Err.Number <= 0 Then
                cmdExecute.Enabled = True
                txtBatchFile.Text = OpenFileDialogObject.FileName

                iFileLen = Len(OpenFileDialogObject.FileName)
                iSlashLoc = InStrRev(OpenFileDialogObject.FileName, IO.Path.DirectorySeparatorChar)

                msBatchFName = OpenFileDialogObject.FileName.Substring(iSlashLoc)
                msBatchFName = msBatchFName.Substring(0, msBatchFName.Length - 4)

            End If

        Catch ex As Exception
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restores the arrow cursor on every exit path, including Cancel and failed reads.
            System.Windows.Forms.Cursor.Current = Cursors.Arrow

        End Try

    End Sub
	''' <summary>
	''' Runs the whole batch on the UI thread. The CSV is read again from gsLastFilePath so the row
	''' arrays are filled before the loops start, the summary file is opened except for selections 3
	''' and 6, and each row then goes to the path matching gclsBatch.iBatchSelect. Buttons are
	''' disabled for the run and re-enabled in Finally, where the summary file is also closed.
	''' </summary>
	Private Sub cmdExecute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExecute.Click
        '********************************************************************************
        'Purpose: Routine which sequences through the batching calculations and
        'saves results
        '********************************************************************************

        Dim iFNum As Short
        Dim bContinue As Boolean
        Dim fLine As Single
        Dim ftotal As Single
        Dim lFinalPt As Integer = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim clsFileIOReadBatchObj As New clsFileIOReadBatch
        clsFileIOReadBatchObj.ReadBatchCsvFile(gsLastFilePath)
        clsFileIOReadBatchObj.Dispose()
        clsFileIOReadBatchObj = Nothing

        ' Every batch row is treated as spectrum load type 1, and the run counter starts at 0.
        gclsFtgTab.iSPMType = 1
        gclsBatch.miBatchRun = 0

        ' Load characterization (6) and selection 3 open no summary file, so iFNum stays 0 for
        ' them.
        If gclsBatch.iBatchSelect = 6 Or gclsBatch.iBatchSelect = 3 Then
            'Load Characterization
        Else
            OpenBatchSummaryFile(iFNum)
        End If
        Try
        'Disable buttons to prevent re-click
        FrmEnable(False, True)

        'Initialise the loop control variable
        fLine = 0

        ' SN rows go through setup, damage calculation, the .sna file and a summary line of type
        ' 8. A row whose setup fails is skipped without a summary line, and the next row still
        ' runs because SetSNCalcVars sets bContinue to True on entry.
        If gclsBatch.iBatchSelect = 5 Then
            'SN Batching Function
            ftotal = gutSNBatch.GetUpperBound(0)

            ' Rows run from index 0 while fLine is below the upper bound; e.g. an upper bound of 3
            ' runs rows 0, 1 and 2.
            Do While fLine < ftotal
                mbRunBatch = SetSNCalcVars(bContinue, fLine)
                If Not mbRunBatch Then bContinue = False
                If bContinue Then
                    'Run SN routine in batching mode
                    BatchSN(bContinue, fLine, iFNum)
                    Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
                    clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 8, fLine)
                    clsFileIOWriteBatchObj = Nothing
                    cmdCancel.Text = "Exit"
                End If
                fLine = fLine + 1
            Loop
        ElseIf gclsBatch.iBatchSelect = 6 Then
            ' Here the count is the upper bound plus one, so rows 0 through the upper bound all
            ' run; rainflow rows write no summary line.
            ftotal = UBound(gutLOADBatch) + 1

            Dim BatchRainflowCalculationsObj As New clsBatchRainflow

            Do While fLine < ftotal
                gclsRainTab.mbReadCSV = False
                mbRunBatch = BatchRainflowCalculationsObj.DoBatchRainflow(bContinue, fLine)
                fLine = fLine + 1
            Loop
            BatchRainflowCalculationsObj.Dispose()
            BatchRainflowCalculationsObj = Nothing

            ' The only place that sets "E&xit", the caption FormClosed checks before resetting the
            ' tabs.
            cmdCancel.Text = "E&xit"
        Else
            'FTG, FRAC, or FTG and FRAC
            ftotal = UBound(gutBatch)
            Do While fLine < ftotal
                ' ResetBatchVars sets mbRunBatch from the row's setup, which is why it is checked
                ' right after the call.
                ResetBatchVars(bContinue, fLine)
                If Not mbRunBatch Then bContinue = False
                gbFracFTGCalc = False
                SetBatchType()
                ' Selection 0 is fatigue only; 1, 3 and 4 are fracture only; 2 runs fatigue growth
                ' and then fracture on the grown flaw. Any other value runs no calculation for the
                ' row.
                If gclsBatch.iBatchSelect = 0 Then
                    'FTG
                    BatchFtgOnly(bContinue, fLine, iFNum)
                ElseIf gclsBatch.iBatchSelect = 1 Or gclsBatch.iBatchSelect = 4 Or gclsBatch.iBatchSelect = 3 Then
                    'Fracture only
                    BatchFracOnly(bContinue, fLine, iFNum)
                ElseIf gclsBatch.iBatchSelect = 2 Then
                    'Both
                    ReDim gclsFtgTab.mfSIFArr(2, 0)
                    ' lFinalPt is overwritten by ResetForFrac for each row before BatchCalcFrac
                    ' uses it.
                    BatchFtgAndFrac(bContinue, fLine, iFNum, lFinalPt)
                End If
                fLine = fLine + 1
            Loop
        End If

        Finally
        ' Closes the summary file even when a row throws. Execute comes back only if the last row
        ' ended with bContinue True.
        FileClose(iFNum)
        FrmEnable(True, bContinue)
        End Try

        ' Disposes the fatigue calculator that BatchBS7910Frac creates for fracture rows.
        If Not gclsBatch.mclsCalcFtg Is Nothing Then
            gclsBatch.mclsCalcFtg.Dispose()
            gclsBatch.mclsCalcFtg = Nothing
        End If
    End Sub
	''' <summary>
	''' Each run replaces any earlier summary of the same CSV; iFNum is returned by reference for
	''' SaveBatchSummary and closed in cmdExecute_Click's Finally.
	''' </summary>
	Private Sub OpenBatchSummaryFile(ByRef iFNum As Short)
		'******************************************************************************
		' Purpose: Open a BCH file with the file name
		'******************************************************************************
        Dim sFilterSummary As String

        iFNum = FreeFile()
        sFilterSummary = msBatchPath & msBatchFName & "_Summary.bch"
		FileOpen(iFNum, sFilterSummary, OpenMode.Output)
    End Sub
	''' <summary>
	''' The type frame always follows bEnable, but Execute changes only when bContinue is True, so a
	''' failed last row leaves Execute disabled after the run.
	''' </summary>
	Private Sub FrmEnable(ByVal bEnable As Boolean, ByVal bContinue As Boolean)
		'******************************************************************************
		'	Purpose: Disable form buttons
		'******************************************************************************

		fraTestType.Enabled = bEnable

		If bContinue Then
			cmdExecute.Enabled = bEnable
		End If
    End Sub
	''' <summary>
	''' Copies one gutSNBatch row into gclsFtgTab, loads its spectrum file and passes the result on
	''' through clsSNCalc.SetSNVars. Returns True only when every step succeeds; a missing or
	''' unreadable spectrum file, or any exception, returns False with bContinue False.
	''' </summary>
	Private Function SetSNCalcVars(ByRef bContinue As Boolean, ByVal fLine As Single) As Boolean
		'******************************************************************************
		' Purpose: Input the batching file variables into the globals to be viewed or
		' written in detailed format when 'Save All' is clicked
		'******************************************************************************
        Dim sMsg As String
        Dim clsFileIOReadObj As clsFileIORead

		Try

			'Reset QA string variable
			gclsFtgTab.msBatchQA = ""

			bContinue = True

			' The failure result stays in place for the early exits below.
			SetSNCalcVars = False

			gclsFtgTab.iFtgForm = 2

			' The row's .sna file is named from sAnalysisName, kept apart from the CSV name in
			' msBatchFName.
			msSNFName = gutSNBatch(CInt(fLine)).sAnalysisName

            ' Row unit code 1 selects iFTGUnits 0, whose load labels in SetBatchLoadType are kPa,
            ' MPa, N and N-mm; any other code selects the psi/lbf labels.
            If gutSNBatch(fLine).iUnits = 1 Then
				gclsFtgTab.iFTGUnits = 0
            Else
				gclsFtgTab.iFTGUnits = 1
            End If

            ' Conversion factors must be set before gfDispToSILinear is used for the thickness
            ' limit below.
            SetUnitConversionsVars(gclsFtgTab.iFTGUnits)

            gclsFtgTab.fWallThickForm = gutSNBatch(fLine).fWallThick
            gclsFtgTab.iSNMtlMethod = 4
            gclsFtgTab.sSNMtlDetail = gutSNBatch(fLine).sCrvDetail

            gclsFtgTab.fYs = gutSNBatch(fLine).fSNYS

            gclsFtgTab.fSNEffLmt = gutSNBatch(fLine).fThickEffLmt * gfDispToSILinear

            ' Code 1 means a single-slope curve; any other value also uses the second slope,
            ' second intercept and the row's cycle limit.
            If gutSNBatch(fLine).iSNCrv = 1 Then
                gclsFtgTab.bSNLinear = True
            Else
                gclsFtgTab.bSNLinear = False
            End If

            If gutSNBatch(fLine).iSNCrvLoc = 1 Then
                gclsFtgTab.iFlawLocation = 1
            Else
                gclsFtgTab.iFlawLocation = 2
            End If

            gclsFtgTab.fSNMtlSlope = gutSNBatch(fLine).fSlope1
            gclsFtgTab.fSNMtlIntcpt = gutSNBatch(fLine).fIntcpt1

            gclsFtgTab.fSNThickExp = gutSNBatch(fLine).fThickExp

            If gclsFtgTab.bSNLinear = False Then
                gclsFtgTab.fSNMtlSlope2 = gutSNBatch(fLine).fSlope2

                gclsFtgTab.fSNMtlIntcpt2 = gutSNBatch(fLine).fIntcpt2
                gclsFtgTab.dSNMtlCycleLmt = gutSNBatch(fLine).dCycleLmt
            Else
                gclsFtgTab.dSNMtlCycleLmt = 10000000
            End If

            ' Reads iFTGUnits, so it has to follow the unit choice above.
            SetBatchLoadType(gutSNBatch(fLine).iLdType)
            gclsFtgTab.iSNLoadType = gutSNBatch(fLine).iLdType

            gclsFtgTab.fBendingFunc = gutSNBatch(fLine).fBendTF
            gclsFtgTab.fMembraneFunc = gutSNBatch(fLine).fMemTF

            'Read the Spectrum Load file
            msBatchSpmFile = gutSNBatch(fLine).sSpmFile
			If My.Computer.FileSystem.FileExists(msBatchSpmFile) Then
                clsFileIOReadObj = New clsFileIORead
                ' SelectSpmRoutine returns True for files at or below version 3.14 or without a
                ' version header; it also sets mbFRead, so a file it failed to read is skipped by
                ' both readers and the row ends just below.
                If SelectSpmRoutine(msBatchSpmFile) Then
                    If mbFRead Then
                        clsFileIOReadObj.OLDViewSpmReadFile(msBatchSpmFile)
                    End If
                Else
                    If mbFRead Then clsFileIOReadObj.ReadSpmv314(msBatchSpmFile)
                End If
                clsFileIOReadObj.Dispose()
                clsFileIOReadObj = Nothing
                If Not mbFRead Then
                    bContinue = False
                    Exit Function
                End If
                ' The spectrum reader's pressure range, frequency and duration become the fatigue
                ' inputs.
                gclsFtgTab.mfPrange = gclsFtgTab.mfSpmFilePRange
                gclsFtgTab.mfFreq = gclsFtgTab.mfSpmFileFreq
                gclsFtgTab.fTotaltime = gclsFtgTab.fSpmFileTime
            Else
                ' A missing file stops this row and disables Execute; the batch loop still moves
                ' on to later rows.
                sMsg = "Invalid path or file name: " & vbCr & vbCr
                sMsg = sMsg + msBatchSpmFile & vbCr & vbCr
                sMsg = sMsg + "Verify selected Spectrum file."
				MessageBox.Show(sMsg, "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Error)

				cmdExecute.Enabled = False
				bContinue = False
				Exit Function
			End If

            ' The extreme load is used only when frequency, magnitude and time are all positive;
            ' e.g. a zero time turns it off even when a magnitude is given.
            If gutSNBatch(fLine).fPfLdFreq <= 0 Or gutSNBatch(fLine).fPfLdMag <= 0 Or gutSNBatch(fLine).fInfLdTime <= 0 Then
                gclsFtgTab.bExtremeLd = False
            Else
                gclsFtgTab.bExtremeLd = True
                gclsFtgTab.fExtremePrangeForm = gutSNBatch(fLine).fPfLdMag
                gclsFtgTab.fExtremeFreq = gutSNBatch(fLine).fPfLdFreq
                gclsFtgTab.fExtremeTime = gutSNBatch(fLine).fInfLdTime

            End If

            'Miners Limit
            gclsFtgTab.fMinersLmt = gutSNBatch(fLine).fPMSumLmt
            'Time Limit
            gclsFtgTab.fTimeLimit = gutSNBatch(fLine).fTimeLmt

            ' All four SCF factors are fixed at 1 for SN rows.
            gclsFtgTab.fSCFKg = 1
            gclsFtgTab.fSCFKw = 1
            gclsFtgTab.fSCFKte = 1
            gclsFtgTab.fSCFKtx = 1

            ' Called last, after every gclsFtgTab field above has been set.
            clsSNCalc.SetSNVars()

            bContinue = True
            SetSNCalcVars = True
        Catch ex As Exception
            SetSNCalcVars = False
            bContinue = False
        End Try
    End Function
	''' <summary>
	''' Maps load types 1 to 4 onto iLoadFtg 0 to 3 and a unit label picked by iFTGUnits, so that
	''' must be set first. For example, type 3 with iFTGUnits 1 gives iLoadFtg 2 and "lbf". Types 1
	''' and 2 share "psi" in the second system, and any other type leaves iLoadFtg and sUnits
	''' unchanged.
	''' </summary>
	Private Sub SetBatchLoadType(ByVal iLdType As Short)
		'******************************************************************************
		'	Purpose: Set the batch load type based on the load selection of the
		' batch file
		'******************************************************************************

        If gclsFtgTab.iFTGUnits = 0 Then
			Select Case iLdType
				Case 1
					gclsFtgTab.iLoadFtg = 0
					gclsFtgTab.sUnits = "kPa"
				Case 2
					gclsFtgTab.iLoadFtg = 1
					gclsFtgTab.sUnits = "MPa"
				Case 3
					gclsFtgTab.iLoadFtg = 2
					gclsFtgTab.sUnits = "N"
				Case 4
					gclsFtgTab.iLoadFtg = 3
					gclsFtgTab.sUnits = "N-mm"
			End Select
		Else
			Select Case iLdType
				Case 1
					gclsFtgTab.iLoadFtg = 0
					gclsFtgTab.sUnits = "psi"
				Case 2
					gclsFtgTab.iLoadFtg = 1
					gclsFtgTab.sUnits = "psi"
				Case 3
					gclsFtgTab.iLoadFtg = 2
					gclsFtgTab.sUnits = "lbf"
				Case 4
					gclsFtgTab.iLoadFtg = 3
					gclsFtgTab.sUnits = "lbf-in"
			End Select
		End If
	End Sub
	''' <summary>
	''' Reads the first field of the spectrum file to pick a reader, True meaning the older routine.
	''' A field containing "flaw" in any letter case is parsed by GetVersion: version 3.14 or lower
	''' gives True, 3.15 or 4.0 give False, and a field without "flaw" gives True. On any exception
	''' mbFRead is False and the result is False, so callers read it together with mbFRead.
	''' </summary>
	Public Function SelectSpmRoutine(ByVal sSpmFile As String) As Boolean
		'**********************************************************************************
		'Purpose: Determine file version with which spectrum file was created
		'**********************************************************************************
        Dim lFileNumber As Short
        Dim sInputLine As String = ""
        Dim sDigit As String
        Dim fMajor As Single
        Dim fMinor As Single
        Dim fMicro As Single
        Dim bOldRoutine As Boolean

        Try

			' Defaults used when the file has no version header.
			mfVersion = 1
			bOldRoutine = True

			'Open spectrum file handle
			lFileNumber = FreeFile()
            FileOpen(lFileNumber, sSpmFile, OpenMode.Input)

			'Read first line
			Input(lFileNumber, sInputLine)

			' Input stops at the first comma, so only the first field of the header line is
			' searched.
			If sInputLine.ToLower.Contains("flaw") Then

                'Get actual version number
                GetVersion(fMajor, fMinor, fMicro, sInputLine)

                miMajor = fMajor
                miMinor = fMinor

                ' For example 3.14 uses the old routine and 3.15 the newer one; any major below 3
                ' is old whatever its minor.
                If fMajor < 3 Or (fMajor = 3 And fMinor <= 14) Then
                    'Use old SPM read routine
                    bOldRoutine = True
                Else
                    bOldRoutine = False
                End If

                'Generate Version string
                sDigit = CStr(fMajor) & "." & CStr(fMinor)
                ' Built as text from major and minor, e.g. 3 and 2 give "3.2" and so 3.2.
                mfVersion = CSng(sDigit)

            Else
                'no version number
                bOldRoutine = True
            End If

            SelectSpmRoutine = bOldRoutine

            'Spectrum file was read
            mbFRead = True

        Catch ex As Exception

            MessageBox.Show("Error in spectrum file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            mbFRead = False

        Finally
            ' Copied in Finally even after an error; with no version header miMajor and miMinor
            ' keep the values from an earlier file.
            gclsFtgTab.miMajor = miMajor
            gclsFtgTab.miMinor = miMinor

            'Close spectrum file
            FileClose(lFileNumber)

        End Try

    End Function
	''' <summary>
	''' Runs the damage calculation, pulls its results back into the globals with GetSNCalcVars and
	''' writes the row's .sna file to the CSV folder, named from msSNFName set in SetSNCalcVars. The
	''' file is written even when CalcSNDamage returns False; cmdExecute_Click then adds the summary
	''' line.
	''' </summary>
	Private Sub BatchSN(ByRef bContinue As Boolean, ByRef fLine As Single, ByVal iFNum As Short)
		'******************************************************************************
		' Purpose: Calculate the Batch SN Damage cases
		'******************************************************************************

		bContinue = clsSNCalc.CalcSNDamage

		Call clsSNCalc.GetSNCalcVars()

        Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
        clsFileIOWriteBatchObj.SaveBatchSN(msBatchPath & msSNFName & ".sna", fLine)
        clsFileIOWriteBatchObj = Nothing
    End Sub
	''' <summary>
	''' Prepares the shared tabs for a new fatigue/fracture row. Growth arrays are sized to index 2
	''' to match mfCnt 2, the K result and SIF arrays are emptied, and the fracture ratios are
	''' zeroed so earlier values are not carried over. clsBatch.SetBatchVars then loads row fLine;
	''' its result goes to mbRunBatch, while bContinue is set True here.
	''' </summary>
	Public Sub ResetBatchVars(ByRef bContinue As Boolean, ByVal fLine As Single)
		'******************************************************************************
		'	Purpose: Reset the variables used in calculations
		'******************************************************************************
		gclsFtgTab.msBatchQA = ""
		gclsFracTab.msBatchQA = ""

		gclsFtgTab.mfCnt = 2
		gclsFracTab.mfCnt = 2

		ReDim gclsFtgTab.md_aDepth(gclsFtgTab.mfCnt)
		ReDim gclsFtgTab.md_cLength(gclsFtgTab.mfCnt)

		ReDim gclsFracTab.md_aDepth(gclsFracTab.mfCnt)
		ReDim gclsFracTab.md_cLength(gclsFracTab.mfCnt)

		ReDim gclsFtgTab.mf_KIIntenseRes(1, 2)
		ReDim gclsFtgTab.mf_KIstressIntense(2)

		ReDim gclsFracTab.mf_KIIntenseRes(1, 2)
		ReDim gclsFracTab.mf_KIstressIntense(2)

		ReDim gclsFtgTab.mfSIFArr(2, 0)

		bContinue = True

        gclsFracTab.mfLoadRatio = 0
        gclsFracTab.mfRfracRatio = 0
        gclsFracTab.mfSafetyFac = 0

        ' The setup object is recreated if it has been disposed and released.
        If clsCalcFtgFrac Is Nothing Then clsCalcFtgFrac = New clsBatch

        ' The setup object keeps its own copy of the selection and run counter, so both are
        ' refreshed for each row.
        clsCalcFtgFrac.iBatchSelect = gclsBatch.iBatchSelect
        clsCalcFtgFrac.miBatchRun = gclsBatch.miBatchRun

        mbRunBatch = clsCalcFtgFrac.SetBatchVars(fLine)

        gclsBatch.iFracGeoOpts = 2
    End Sub
	''' <summary>
	''' Derives gclsFracTab.iFracGeoOpts from the selection: 1 gives 0, 2 gives 1, and 0, 3, 4 or
	''' any other value give 2. BatchCalcFrac may later set it to 1 for NG18 formulations.
	''' </summary>
	Private Sub SetBatchType()
		'******************************************************************************
		' Purpose: Set up form type variables for FRAC module and PRVT variables for
		' the FTG module
		'******************************************************************************
		With gclsBatch
			If .iBatchSelect = 1 Then
				gclsFracTab.iFracGeoOpts = 0 'WRC
			ElseIf .iBatchSelect = 2 Then
				gclsFracTab.iFracGeoOpts = 1 'BS 7910
			Else
				gclsFracTab.iFracGeoOpts = 2 'None
			End If
		End With

	End Sub
	''' <summary>
	''' Fatigue growth runs only when setup succeeded, and rows with unit code 2 are converted by
	''' IN_MM only when it ran. Flaw-growth files and a summary line of type 1 are written for every
	''' row, so a rejected row still appears in the summary.
	''' </summary>
	Private Sub BatchFtgOnly(ByRef bContinue As Boolean, ByVal fLine As Single, ByVal iFNum As Short)
		'******************************************************************************
		' Purpose: Calculate Batch FTG
		'******************************************************************************

		'Calculate Fatigue crack growth and set module variables
		If bContinue Then
			BatchFTG(bContinue, fLine)
			If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)
		End If

        'Save Flaw growth depths and lengths
        BatchSaveFtg(msBatchPath, fLine)

        Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
        clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 1, fLine)
        clsFileIOWriteBatchObj = Nothing
    End Sub
	''' <summary>
	''' Fatigue growth without fracture checks. After BatchFTGCalcs, mfCnt is lowered by one and the
	''' four growth arrays are trimmed to that index with their values kept; e.g. mfCnt 12 leaves
	''' arrays bounded at 11. ResetForFrac later reads mfCnt as the last point.
	''' </summary>
	Private Sub BatchFTG(ByRef bContinue As Boolean, ByRef fLine As Single)
		'******************************************************************************
		' Purpose: Calculate Batch FTG
		'******************************************************************************
        gclsFracTab.mbFracture = False
        gclsBatch.BatchFTGCalcs(bContinue, fLine)

		gclsFtgTab.mfCnt = gclsFtgTab.mfCnt - 1

		ReDim Preserve gclsFtgTab.md_aDepth(gclsFtgTab.mfCnt)
		ReDim Preserve gclsFtgTab.md_cLength(gclsFtgTab.mfCnt)
		ReDim Preserve gclsFtgTab.mfLife(gclsFtgTab.mfCnt)
		ReDim Preserve gclsFtgTab.mfCycles(gclsFtgTab.mfCnt)
    End Sub
	''' <summary>
	''' When result files are enabled, writes the flaw-growth file (type 1) and the crack-growth
	''' file (type 2) to sBatchPath and records the .cgd path in gclsBatch.sFracCGDFile. Each file
	''' is closed before the next is opened through the same number. The caption changes even with
	''' writing turned off.
	''' </summary>
	Public Sub BatchSaveFtg(ByVal sBatchPath As String, ByVal fLine As Single)
		'**********************************************************************************
		'
		'Purpose: Save the depth and lengths produced by call to the vertical interpolation
		' subroutine (BatchCalcFtg) in FLW and CGD file format
		'
        '**********************************************************************************
        Dim ilFileNum As Short

        Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
        If gbWriteBatchFiles Then
            clsFileIOWriteBatchObj.GetBatchOpenFile(ilFileNum, 1, sBatchPath)
            clsFileIOWriteBatchObj.SaveBatchFTG(ilFileNum, fLine)
            FileClose(ilFileNum)

            clsFileIOWriteBatchObj.GetBatchOpenFile(ilFileNum, 2, sBatchPath)
            clsFileIOWriteBatchObj.SaveBatchCGD(ilFileNum, fLine)

            gclsBatch.sFracCGDFile = sBatchPath & gclsBatch.sFinalName & ".cgd"

            FileClose(ilFileNum)
        End If

        cmdCancel.Text = "Exit"
        clsFileIOWriteBatchObj = Nothing
    End Sub
    ''' <summary>
    ''' Picks the fracture method from giFracForm: 2 or 6 run NG18 with summary type 4, 5 runs
    ''' Appendix K with summary type 7, and any other value runs BS 7910 with a summary type of the
    ''' row's iFormulation plus one, e.g. formulation 2 gives type 3. The NG18 summary line is
    ''' written even when the row was rejected before the calculation.
    ''' </summary>
    Private Sub BatchFracOnly(ByRef bContinue As Boolean, ByVal fLine As Single, ByVal iFNum As Short)
        '******************************************************************************
        'Purpose: Calculate Batch FRAC only
        '******************************************************************************
        Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch

        If giFracForm = 2 Or giFracForm = 6 Then
            'NG18
            gclsFracTab.mbFracture = True
            If bContinue = True Then
                BatchNG18(bContinue, fLine)
            End If

            clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 4, fLine)

        ElseIf giFracForm = 5 Then
            'Appendix K
            If bContinue = True Then
                Try
                    With gclsFracTab
                        ' One node only: every Appendix K result array is resized to index 1,
                        ' which also clears values from the previous row.
                        .miNodeCount = 1

                        'Initialize variables if first time ran
                        ReDim .mdAppK_GeoLimit(1)
                        ReDim .mdAppK_L1max(1)
                        ReDim .mdAppK_L2Max(1)

                        ReDim .mbAppK_BritFracPass(1)
                        ReDim .mbAppK_PlasticColPass(1)

                        ReDim .mfSafeFacRes(1)
                        ReDim .msAppKPassFail(1)
                    End With

                    ' The weld-metal yield, CTOD and UTS replace the parent values for this
                    ' calculation and are not put back afterwards.
                    gclsFracTab.fYs = gclsFracTab.fYsWM
                    gclsFracTab.dCTOD = gclsFracTab.dCTODWM
                    gclsFracTab.fUTS = gclsFracTab.fUTSWM

                    Dim ClsCalcAPPKObj As New clsCalcAppK
                    ClsCalcAPPKObj.SetAppKVars()

                    ' Node 1 is calculated, and GetAppKReults copies its results to the tabs
                    ' before the calculator is disposed.
                    ClsCalcAPPKObj.CalcAppK(1, True)

                    ClsCalcAPPKObj.GetAppKReults()
                    ClsCalcAPPKObj.Dispose()
                    ClsCalcAPPKObj = Nothing

                Catch ex As Exception
                    bContinue = False
                    ' The message is appended to any QA text already recorded for the row.
                    gclsFracTab.msBatchQA = Trim(gclsFracTab.msBatchQA & " Appendix K calculation error: " & ex.Message)
                Finally
                    ' This runs in Finally, so the summary line is written even when the
                    ' calculation throws; the Appendix K file is written only for a completed row.
                    If bContinue Then clsFileIOWriteBatchObj.SaveBatchAppK(fLine, msBatchPath)
                    clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 7, fLine)
                    cmdCancel.Text = "Exit"
                End Try

            End If
        Else
            'BS 7910
            Call BatchBS7910Frac(bContinue, fLine)
            ' Selection 3 opens no summary file in cmdExecute_Click, so the summary line is
            ' skipped when the combo shows index 3.
            If cboBatchType.SelectedIndex <> 3 Then clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, CShort(gutBatch(CInt(fLine)).iFormulation + 1), fLine)

        End If

        clsFileIOWriteBatchObj = Nothing
    End Sub
    ''' <summary>
    ''' Runs an NG18 fracture calculation on the current tabs, copies results back with
    ''' GetNG18Results and writes a type 3 result file to the CSV folder. That file is written
    ''' regardless of gbWriteBatchFiles and closed in Finally; exceptions are not caught here and
    ''' pass on to the caller.
    ''' </summary>
    Private Sub BatchNG18(ByRef bContinue As Boolean, ByVal fLine As Single)
        '******************************************************************************
        ' Purpose: Calculate NG18 attributes
        '******************************************************************************
        Dim iFNum As Short

        Try

            Dim ClsCalcNG18Obj As New clsCalcNG18
            ClsCalcNG18Obj.SetNG18CalcVars()
            ClsCalcNG18Obj.RunFractureNG18(bContinue)

            'Save the results of NG18 to be viewed or written from
            'the toolbar options menu, status bar, or Frac Results tab
            Call ClsCalcNG18Obj.GetNG18Results()

            'Save the batching vars
            Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
            clsFileIOWriteBatchObj.GetBatchOpenFile(iFNum, 3, msBatchPath)
            clsFileIOWriteBatchObj.SaveBatchNG18(iFNum, fLine)

            ClsCalcNG18Obj.Dispose()
            ClsCalcNG18Obj = Nothing
            clsFileIOWriteBatchObj = Nothing
        Finally
            FileClose(iFNum)
        End Try
    End Sub
    ''' <summary>
    ''' Single-point BS 7910 fracture check for fracture-only rows. The local mCalcBS7910 hides the
    ''' field of the same name, so the worker thread and RecursiveFracFtgCalcs play no part. The
    ''' order is fixed: optional safety factors, first leak-before-break step, SetCalcVars,
    ''' BatchFRACCalcs through gclsBatch, GetCalcVars, second leak-before-break step, then the
    ''' safety factors are reverted. With bContinue False on entry no calculation runs, but result
    ''' files are still written when enabled.
    ''' </summary>
    Private Sub BatchBS7910Frac(ByRef bContinue As Boolean, ByVal fLine As Single)
        '*******************************************************************************
        'Purpose: Calculate Frac based on BS7910
        '******************************************************************************
        Dim iFFnum As Short
        Dim dLBBResult1 As Double
        Dim dLeakOrBreak As Double
        Dim dLBBResult2 As Double
        Dim dLBBRatio As Double

        If bContinue = True Then
            gclsFracTab.mfCnt = 2
            gclsFracTab.miNode = 1

            gclsFracTab.mbFracture = True

            Dim mCalcBS7910 As New clsCalcBS79102A

            ' Fresh fatigue calculator for gclsBatch; cmdExecute_Click disposes it after the run.
            gclsBatch.mclsCalcFtg = New clsCalcFtg

            If (giFracForm = 0 Or giFracForm = 3) And gclsFracTab.bPSF Then Call gclsFracTab.SetPSF()

            ' The first leak-before-break step runs only with LBB on, form 0 or 1, section type 1
            ' and a geometry option other than 2, and it can clear bContinue.
            If gclsFracTab.bLBB = True Then
                If giFracForm = 0 Or giFracForm = 1 Then
                    If gclsFracTab.iSectionType = 1 Then
                        If gclsFracTab.iFracGeoOpts <> 2 Then
                            Call mCalcBS7910.GeoLBB_1(1, bContinue, dLeakOrBreak, dLBBRatio)
                        End If
                    End If
                End If
            End If

            mCalcBS7910.SetCalcVars()

            ' BatchFRACCalcs takes no arguments, so bContinue and the calculator travel through
            ' gclsBatch fields and are read back after the call.
            gclsBatch.mbContinue = bContinue
            gclsBatch.mclsCalcBS7910 = mCalcBS7910
            gclsBatch.BatchFRACCalcs()
            bContinue = gclsBatch.mbContinue
            mCalcBS7910 = gclsBatch.mclsCalcBS7910

            mCalcBS7910.GetCalcVars()

            If (gclsFracTab.bLBB = True) And (giFracForm = 0 Or giFracForm = 1) Then
                If gclsFracTab.iSectionType = 1 Then
                    If gclsFracTab.iFracGeoOpts <> 2 Then
                        Call mCalcBS7910.GeoLBB_2(dLBBResult1, dLBBResult2, dLeakOrBreak)
                        ' The tab's mbLBBLeak is the negation of the calculator's flag.
                        gclsFracTab.mbLBBLeak = Not mCalcBS7910.mbLBBLeak
                        gclsFracTab.mdLkBkRatio = mCalcBS7910.mdLkBkRatio
                    End If
                End If
            End If

            ReDim gclsFracTab.msLBBResults(1)
            mCalcBS7910.LBBResult(1)
            gclsFracTab.msLBBResults = mCalcBS7910.msLBBResults

            ' Reverted only after the results are read back, so the whole calculation runs with
            ' the state SetPSF set up above.
            If (giFracForm = 0 Or giFracForm = 3) And gclsFracTab.bPSF Then
                Call mCalcBS7910.RevertPSF()
            End If

            ' Fatigue cycles and life are reset because no growth ran for a fracture-only row.
            Call ResetBatchFtg()

            If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)

            If Not mCalcBS7910 Is Nothing Then
                mCalcBS7910.Dispose()
                mCalcBS7910 = Nothing
            End If
        End If

        ' Written even when the row failed or was skipped; the .fr1 file is added only for forms 1
        ' and 4.
        If gbWriteBatchFiles Then


            Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
            Dim clsFileIOWriteObj As New clsFileIOWrite

            clsFileIOWriteBatchObj.GetBatchOpenFile(iFFnum, 3, msBatchPath)
            Call clsFileIOWriteBatchObj.SaveBatchFrac(iFFnum, fLine)

            If giFracForm = 1 Or giFracForm = 4 Then
                Call clsFileIOWriteObj.SaveBS79102BFADVals(msBatchPath & gclsBatch.sFinalName & ".fr1")
            End If
            clsFileIOWriteBatchObj = Nothing
            clsFileIOWriteObj = Nothing

            FileClose(iFFnum)
        End If

    End Sub
    ''' <summary>
    ''' Replaces the fatigue cycle and life arrays with new two-element arrays holding 0 at index 1;
    ''' arrays that ResetForFrac shared with gclsFracTab stay unchanged on that side.
    ''' </summary>
    Private Sub ResetBatchFtg()
        ReDim gclsFtgTab.mfCycles(1)
        ReDim gclsFtgTab.mfLife(1)

        gclsFtgTab.mfCycles(1) = 0
        gclsFtgTab.mfLife(1) = 0
    End Sub
	''' <summary>
	''' Combined fatigue then fracture run for one row. With iBatchSelect 4, formulations 3 and 8
	''' get an NG18 critical-depth analysis and the others are rejected with a QA message and
	''' summary type 11; with other selections fatigue growth runs first and its points feed the
	''' fracture step. ResetForFrac must run between the two stages, and gbFracFTGCalc marks which
	''' stage is active.
	''' </summary>
	Private Sub BatchFtgAndFrac(ByRef bContinue As Boolean, ByRef fLine As Single, ByVal iFNum As Short, ByRef lFinalPt As Integer)
		'****************************************************************************
		' Purpose: Calculate all of Batch FTG, and Batch FRAC using one SPM file
		'****************************************************************************

        'Run Critical Depth Analysis
        If gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) Then
            BatchCritical(bContinue, fLine)
        ElseIf gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation <> 3) And (gutBatch(CInt(fLine)).iFormulation <> 8) Then
            'Bypass analysis for remaining formulations
            bContinue = False
            gclsFracTab.msBatchQA = "NG18 Formulation only, BS 7910 selected."
            Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch
            clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 11, fLine)
            clsFileIOWriteBatchObj = Nothing
        End If

        If bContinue Then
            If gclsBatch.iBatchSelect <> 4 Then
                'Batch FTG
                gbFracFTGCalc = False
                BatchCalcFracFtg(bContinue, fLine)
                'If continue is false and mfCnt <= 2 then Failure without flaw growth
                If Not bContinue And gclsFtgTab.mfCnt <= 2 Then Exit Sub
            End If


            'Reset for Frac calcs
            ResetForFrac(lFinalPt, bContinue, fLine)
            If Not bContinue Then Exit Sub

            'Batch Frac calcs
            gbFracFTGCalc = True
            ' lFinalPt, set by ResetForFrac, tells BatchCalcFrac the last fatigue point to check.
            BatchCalcFrac(bContinue, fLine, lFinalPt, iFNum)

        End If

        gclsFracTab.mbFracture = False

    End Sub
    ''' <summary>
    ''' NG18 critical-depth run whose result is written back into the row: unit code 2 stores
    ''' md_aDepth(1) as it is, other codes multiply it by IN_MM and also double md_cLength(1). The
    ''' flaw is then converted by 1/IN_MM for the fracture step.
    ''' </summary>
    Private Sub BatchCritical(ByRef bContinue As Boolean, ByVal fLine As Single)
        '******************************************************************************
        ' Purpose: Calculate NG18 attributes
        '******************************************************************************
        Dim clsCalcNG18Obj As New clsCalcNG18
        clsCalcNG18Obj.SetNG18CalcVars()
        clsCalcNG18Obj.FracNG18CritDepth(bContinue)
        'Save the results of NG18 to be viewed or written from
        'the toolbar options menu, status bar, or Frac Results tab
        clsCalcNG18Obj.GetNG18Results()

        Dim iLine As Integer = CInt(fLine)
        If gutBatch(iLine).iUnits = 2 Then
            gutBatch(iLine).fDepth = CDec(gclsFracTab.md_aDepth(1))
        Else
            gutBatch(iLine).fDepth = CDec(gclsFracTab.md_aDepth(1) * IN_MM)
            gclsFracTab.md_cLength(1) = gclsFracTab.md_cLength(1) * 2
        End If
        gclsBatch.ConvertBatchFlaw(1 / IN_MM, 1)

        clsCalcNG18Obj.Dispose()
        clsCalcNG18Obj = Nothing
    End Sub
    ''' <summary>
    ''' Fatigue part of a combined row: growth, conversion for code 2 rows and the flaw-growth
    ''' files, with no summary line; BatchFtgAndFrac checks bContinue and mfCnt afterwards.
    ''' </summary>
    Private Sub BatchCalcFracFtg(ByRef bContinue As Boolean, ByVal fLine As Single)
        BatchFTG(bContinue, fLine)
        If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)

        'Save flaw growth
        BatchSaveFtg(msBatchPath, fLine)
    End Sub
	''' <summary>
	''' Hands the grown flaw over to the fracture tab. lFinalPt starts at the fatigue mfCnt, which
	''' BatchFTG made the last array index. Depths and lengths are cloned, so fracture code can
	''' change them without touching the fatigue data, while life and cycles are plain assignments,
	''' so both tabs hold the same arrays. bContinue is set True for the fracture stage.
	''' </summary>
	Private Sub ResetForFrac(ByRef lFinalPt As Integer, ByRef bContinue As Boolean, ByVal fCalcCnt As Single)
		'******************************************************************************
		'Purpose: Reset variables for all type of calculations
		'******************************************************************************
		lFinalPt = gclsFtgTab.mfCnt
		gclsFracTab.mfCnt = 2

		gclsFracTab.mbFracture = True
		bContinue = True

		'Save flaw depth
        gclsFracTab.f_Geo_L_p_Form = gutBatch(CInt(fCalcCnt)).fFlawDepth
        gclsFracTab.fFlawDepthLp = gclsFracTab.f_Geo_L_p_Form

		'Save the loads
        gclsFracTab.fMaxBending = gutBatch(CInt(fCalcCnt)).fPriBend
        gclsFracTab.fSecondMem = gutBatch(CInt(fCalcCnt)).fSecMem
        gclsFracTab.fSecondBend = gutBatch(CInt(fCalcCnt)).fSecBend

		'Reset for case where last record is flaw length = 0
		If gclsFtgTab.md_cLength(lFinalPt) = 0 Then

			' A trailing point with zero length is dropped; e.g. mfCnt 11 with md_cLength(11) = 0
			' gives lFinalPt 10 and all four arrays cut to index 10.
			lFinalPt = lFinalPt - 1

			ReDim Preserve gclsFtgTab.md_aDepth(lFinalPt)
			ReDim Preserve gclsFtgTab.md_cLength(lFinalPt)
			ReDim Preserve gclsFtgTab.mfLife(lFinalPt)
			ReDim Preserve gclsFtgTab.mfCycles(lFinalPt)

		End If

		gclsFracTab.md_aDepth = CType(gclsFtgTab.md_aDepth.Clone, Double())
		gclsFracTab.md_cLength = CType(gclsFtgTab.md_cLength.Clone, Double())
		gclsFracTab.mfLife = gclsFtgTab.mfLife
		gclsFracTab.mfCycles = gclsFtgTab.mfCycles

	End Sub
    ''' <summary>
    ''' Runs the fracture stage of a combined row with the method chosen by giFracForm and writes
    ''' its summary line: NG18 (2 or 6) uses type 11, Appendix K (5) type 14, and BS 7910 type 9,
    ''' 10, 12 or 13 by the row's formulation. Unit handling differs by branch: NG18 converts rows
    ''' with unit code 1 by IN_MM, the other two convert code 2 rows by 1/IN_MM.
    ''' </summary>
    Private Sub BatchCalcFrac(ByRef bContinue As Boolean, ByVal fLine As Single, ByRef lFinalPt As Integer, ByVal iFNum As Short)
        '******************************************************************************
        'Purpose: Manage the running of BS7910, NG18 or Appendix K analysis
        '******************************************************************************
        Dim clsFileIOWriteBatchObj As New clsFileIOWriteBatch

        If giFracForm = 2 Or giFracForm = 6 Then
            If gclsBatch.iBatchSelect <> 4 Then
                'Default mode for BS 7910
                gclsFracTab.iFracGeoOpts = 1
            End If

            If (gclsBatch.iBatchSelect = 4) Then
                ' Critical-depth rows take the maximum pressure from fPriBend scaled by
                ' gfIMPPressToDisp.
                gclsFracTab.fMaxPressureForm = CSng(gutBatch(CInt(fLine)).fPriBend * gfIMPPressToDisp)
            End If

            If gutBatch(CInt(fLine)).iUnits = 1 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)
            ' Flow stress is the yield converted by gfDispToIMPStress plus 10000; e.g. a converted
            ' yield of 52000 gives 62000. Selection 4 keeps the value it already had.
            If gclsBatch.iBatchSelect < 4 Then gclsFracTab.fFlowStress = gclsFracTab.fYs * gfDispToIMPStress + 10000
            BatchNG18(bContinue, fLine)

            clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 11, fLine)

            ResetBatchFtg()

        ElseIf giFracForm = 5 Then
            'Appendix K
            'Initialize variables if first time ran
            With gclsFracTab
                ' Same one-node setup as the fracture-only Appendix K path, but without the
                ' weld-metal property swap.
                .miNodeCount = 1
                ReDim .mdAppK_GeoLimit(1)
                ReDim .mdAppK_L1max(1)
                ReDim .mdAppK_L2Max(1)

                ReDim .mbAppK_BritFracPass(1)
                ReDim .mbAppK_PlasticColPass(1)

                ReDim .mfSafeFacRes(1)
                ReDim .msAppKPassFail(1)
            End With

            Try
                If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(1 / IN_MM, 1)

                Dim ClsCalcAPPKObj As New clsCalcAppK
                ClsCalcAPPKObj.SetAppKVars()

                ClsCalcAPPKObj.CalcAppK(1, True)

                ClsCalcAPPKObj.GetAppKReults()
                ClsCalcAPPKObj.Dispose()
                ClsCalcAPPKObj = Nothing

            Catch ex As Exception
                bContinue = False
                gclsFracTab.msBatchQA = Trim(gclsFracTab.msBatchQA & " Appendix K calculation error: " & ex.Message)
            Finally
                ' This runs in Finally, so the summary line is written even when the
                ' calculation throws; the Appendix K file is written only for a completed row.
                If bContinue Then Call clsFileIOWriteBatchObj.SaveBatchAppK(fLine, msBatchPath)
                clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 14, fLine)
                cmdCancel.Text = "Exit"
            End Try
        Else

            If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(1 / IN_MM, 1)

            ' The flag must be False before the worker starts; BatchFTGandBS7910Frac sets it True
            ' as its final step.
            gbFracCalcFinish = False

            ' The worker reads its inputs from fields, so they are set before Start and read back
            ' only after the flag is raised.
            threadCalcFrac = New Threading.Thread(AddressOf BatchFTGandBS7910Frac)
            mlFinalPt = lFinalPt
            mbContinue = bContinue
            mfLine = fLine
            threadCalcFrac.Start()

            'Loop until calculations are finished
            Do Until gbFracCalcFinish = True
            Loop
            ' The empty loop keeps the UI thread busy until the worker raises the flag; only then
            ' are the fields copied back into lFinalPt, bContinue and fLine.
            lFinalPt = mlFinalPt
            bContinue = mbContinue
            fLine = mfLine

            ' Join waits for the worker to finish the statements after it set the flag.
            threadCalcFrac.Join()

            If gutBatch(CInt(fLine)).iFormulation = 1 Then
                clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 9, fLine)
            ElseIf gutBatch(CInt(fLine)).iFormulation = 2 Then
                clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 10, fLine)
            ElseIf gutBatch(CInt(fLine)).iFormulation = 4 Then
                clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 12, fLine)
            Else
                clsFileIOWriteBatchObj.SaveBatchSummary(iFNum, 13, fLine)
            End If

            threadCalcFrac = Nothing
        End If
        clsFileIOWriteBatchObj = Nothing
    End Sub
	''' <summary>
	''' Calculator shared by BatchFTGandBS7910Frac and RecursiveFracFtgCalcs; replaced at the start
	''' of each worker run and disposed at its end.
	''' </summary>
	Private mCalcBS7910 As New clsCalcBS79102A
    ''' <summary>
    ''' mlFinalPt, mbContinue and mfLine carry BatchCalcFrac's values to the worker thread, and the
    ''' first two carry results back.
    ''' </summary>
    Private mlFinalPt As Long
    Private mbContinue As Boolean
    Private mfLine As Single
    ''' <summary>
    ''' Worker-thread body for BS 7910 checks along the fatigue growth points. It first searches the
    ''' points with RecursiveFracFtgCalcs, and if an embedded flaw reaches the surface it rescans
    ''' point by point from the start. The final calculator state sets gclsFracTab.mfCnt, the SIF
    ''' arrays and the leak-before-break results, after which files are written and gbFracCalcFinish
    ''' is raised.
    ''' </summary>
    Private Sub BatchFTGandBS7910Frac()
        '******************************************************************************
        'Purpose: Calculate Batch FTG and BS 7910 FRAC
        '******************************************************************************
        Dim iFNum As Short
        Dim dLBBResult1 As Double
        Dim dLeakOrBreak As Double
        Dim dLBBResult2 As Double
        Dim dLBBRatio As Double
        Dim fKi() As Single
        Dim mf_KIIntenseRes(,) As Single
        Dim idim1 As Integer
        Dim idim2 As Integer
        Dim clsFileIOWriteBatchObj As clsFileIOWriteBatch
        Dim clsFileIOWriteObj As clsFileIOWrite

        ' Stays False until all results have been copied near the end.
        gclsFracTab.mbFracCalced = False
        mCalcBS7910 = New clsCalcBS79102A

        With gclsFracTab

            If (giFracForm = 0 Or giFracForm = 3) Then
                If .bPSF Then
                    'Store original values for back-calculation of PSF for output
                    .mdPSF_Origa = CType(.md_aDepth.Clone, Double())
                    .mdPSF_Origc = CType(.md_cLength.Clone, Double())

                    Call gclsFracTab.SetPSF()
                End If
            End If

            If .bLBB = True Then
                If giFracForm = 0 Or giFracForm = 1 Then
                    If .iSectionType = 1 Then
                        If .iFracGeoOpts <> 2 Then
                            Call mCalcBS7910.GeoLBB_1(1, mbContinue, dLeakOrBreak, dLBBRatio)
                        End If
                    End If
                End If
            End If


            ' Status starts as "ACCEPTABLE", the value both the search and the rescan compare
            ' against.
            .miNode = 1
            mCalcBS7910.msFracStatus = "ACCEPTABLE"

            'Set up proper array for later effectively
            ReDim gclsFtgTab.mfSIFArr(2, UBound(.md_aDepth))
        End With

        ' mfSIFArr now has one column per depth index, so the columns mfCnt - 1 written below stay
        ' within it.
        mCalcBS7910.SetCalcVars()

        ' The recursion sets mfCnt on the field calculator handed to gclsBatch here, so
        ' BatchFRACCalcs checks the point the recursion chose.
        gclsBatch.mbContinue = mbContinue
        gclsBatch.mclsCalcBS7910 = mCalcBS7910
        ' The search runs from gclsFracTab.mfCnt, which ResetForFrac set to 2, up to mlFinalPt +
        ' 1; e.g. lFinalPt 10 searches points 2 to 11.
        Call RecursiveFracFtgCalcs(gclsFracTab.mfCnt, mlFinalPt + 1)

        ' When the flag is True after the search, its result is dropped and a linear scan restarts
        ' with a fresh status and continue flag.
        If gbEmbedToSurface = True Then
            'Reset flaw and mbcontinue to true
            'to rerun FTG+FRAC WITHOUT the embedded to surface condition
            With gclsFracTab
                ' The scan's end point comes from gd_aDepth rather than the fatigue count.
                mlFinalPt = gd_aDepth.GetUpperBound(0)
                .msFracStatus = "ACCEPTABLE"
                mCalcBS7910.msFracStatus = "ACCEPTABLE"
                .mfCnt = 2
                mbContinue = True
            End With

            mCalcBS7910.SetCalcVars()

            idim1 = gclsFracTab.mf_KIIntenseRes.GetUpperBound(0)
            idim2 = gclsFracTab.mf_KIIntenseRes.GetUpperBound(1)
            ' ReDim with the same bounds zeroes the K result array before the scan.
            ReDim gclsFracTab.mf_KIIntenseRes(idim1, idim2)

            ' Each pass checks one point, stores its two SIF values in column mfCnt - 1 and moves
            ' on; it stops at a status other than "ACCEPTABLE", a cleared continue flag, or both K
            ' values at 0.
            Do While UCase(mCalcBS7910.msFracStatus) = "ACCEPTABLE" And mCalcBS7910.mfCnt <= mlFinalPt + 1
                gclsBatch.mbContinue = mbContinue
                gclsBatch.mclsCalcBS7910 = mCalcBS7910
                gclsBatch.BatchFRACCalcs()
                mbContinue = gclsBatch.mbContinue
                mCalcBS7910 = gclsBatch.mclsCalcBS7910

                fKi = mCalcBS7910.mf_KIstressIntense.Clone

                'If interrupt then exit
                If Not mbContinue Or (fKi(1) = 0 And fKi(2) = 0) Then Exit Do

                mf_KIIntenseRes = mCalcBS7910.mf_KIIntenseRes.Clone

                gclsFtgTab.mfSIFArr(1, mCalcBS7910.mfCnt - 1) = mf_KIIntenseRes(1, 1)
                gclsFtgTab.mfSIFArr(2, mCalcBS7910.mfCnt - 1) = mf_KIIntenseRes(1, 2)

                mCalcBS7910.mfCnt = mCalcBS7910.mfCnt + 1

            Loop
            ' The scan can end one past the limit; e.g. mlFinalPt 10 ending at 12 is clamped to
            ' 11, so column 10 is the last one written.
            If mCalcBS7910.mfCnt > mlFinalPt + 1 Then mCalcBS7910.mfCnt = mlFinalPt + 1
        End If

        ' Both routes read the final state from gclsBatch, and the SIF values of the last checked
        ' point go into column mfCnt - 1.
        mbContinue = gclsBatch.mbContinue
        mCalcBS7910 = gclsBatch.mclsCalcBS7910
        fKi = mCalcBS7910.mf_KIstressIntense.Clone

        mf_KIIntenseRes = mCalcBS7910.mf_KIIntenseRes.Clone

        gclsFtgTab.mfSIFArr(1, mCalcBS7910.mfCnt - 1) = mf_KIIntenseRes(1, 1)
        gclsFtgTab.mfSIFArr(2, mCalcBS7910.mfCnt - 1) = mf_KIIntenseRes(1, 2)

        mCalcBS7910.GetCalcVars()

        ' The fracture count is one below the calculator's, matching the column index used above.
        gclsFracTab.mfCnt = mCalcBS7910.mfCnt - 1

        With gclsFracTab
            If (.bLBB = True) And (giFracForm = 0 Or giFracForm = 1) Then
                If .iSectionType = 1 Then
                    If .iFracGeoOpts <> 2 Then
                        Call mCalcBS7910.GeoLBB_2(dLBBResult1, dLBBResult2, dLeakOrBreak)
                        gclsFracTab.mbLBBLeak = Not mCalcBS7910.mbLBBLeak
                        gclsFracTab.mdLkBkRatio = mCalcBS7910.mdLkBkRatio
                    End If
                End If
            End If

            ReDim .msLBBResults(1)
            mCalcBS7910.LBBResult(1)
            gclsFracTab.msLBBResults = mCalcBS7910.msLBBResults

            If (giFracForm = 0 Or giFracForm = 3) Then
                If .bPSF Then
                    Call mCalcBS7910.RevertPSF()

                    ' After reverting the safety factors, depths are taken from gd_aDepth and
                    ' lengths, material properties and loads from the calculator.
                    .md_aDepth = CType(gd_aDepth.Clone, Double())
                    .md_cLength = CType(mCalcBS7910.md_cLength.Clone, Double())

                    .fYs = mCalcBS7910.mfYs
                    .fYsWM = mCalcBS7910.mfYsWM
                    .fMaxMembrane = mCalcBS7910.mfMaxMembrane
                    .fMaxBending = mCalcBS7910.mfMaxBending
                    .dCTOD = mCalcBS7910.mdCTOD
                    .dCTODWM = mCalcBS7910.mdCTODWM

                End If
            End If
            .mbFracCalced = True
        End With

        ' Code 2 rows are converted by IN_MM, reversing the 1/IN_MM conversion done in
        ' BatchCalcFrac.
        If gutBatch(CInt(mfLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)

        clsFileIOWriteBatchObj = New clsFileIOWriteBatch
        clsFileIOWriteObj = New clsFileIOWrite

        ' Result files follow gbWriteBatchFiles as in BatchBS7910Frac, with mfLine standing for
        ' the row argument.
        If gbWriteBatchFiles Then
            clsFileIOWriteBatchObj.GetBatchOpenFile(iFNum, 3, msBatchPath)
            clsFileIOWriteBatchObj.SaveBatchFrac(iFNum, mfLine)

            If (giFracForm = 1 Or giFracForm = 4) Then
                Call clsFileIOWriteObj.SaveBS79102BFADVals(msBatchPath & gclsBatch.sFinalName & ".fr1")
            End If
            FileClose(iFNum)
        End If

        If Not mCalcBS7910 Is Nothing Then
            mCalcBS7910.Dispose()
            mCalcBS7910 = Nothing
        End If

        clsFileIOWriteBatchObj = Nothing
        clsFileIOWriteObj = Nothing

        ' Must stay the last statement: BatchCalcFrac reads the hand-off fields as soon as this
        ' flag is True.
        gbFracCalcFinish = True

    End Sub
	''' <summary>
	''' Looks for the change from acceptable to not acceptable by halving the point range. The begin
	''' point is checked first and ends the search if it already fails; the end point is checked
	''' next and ends it if it passes. Otherwise the range is split at the midpoint and the left
	''' half, starting one past begin, is searched before the right half; e.g. begin 2 and end 11
	''' give midpoint 6.5 and the halves 3 to 6.5 and 7.5 to 11. The calculator is left holding the
	''' last point checked, and a True gbEmbedToSurface ends every level at once.
	''' </summary>
	Private Sub RecursiveFracFtgCalcs(ByVal fBeginPt As Single, ByVal fEndPt As Single)
		'******************************************************************************
		' Purpose: Recursively calculate a depth and if it fails, run it again for the
		' depth between the range of the previous calculation
		'******************************************************************************
		Dim fMidPt As Single

		' mfCnt is set on the field calculator, which gclsBatch.BatchFRACCalcs uses through the
		' reference set by the caller.
		mCalcBS7910.mfCnt = fBeginPt

        gclsBatch.BatchFRACCalcs()

        If gbEmbedToSurface = True Then Exit Sub

        If mCalcBS7910.msFracStatus.ToUpper.Contains("ACCEPTABLE") = False Then Exit Sub

        mCalcBS7910.mfCnt = fEndPt

        gclsBatch.BatchFRACCalcs()

        If gbEmbedToSurface = True Then Exit Sub

        If mCalcBS7910.msFracStatus.ToUpper.Contains("ACCEPTABLE") = True Then Exit Sub

        fMidPt = fBeginPt + (fEndPt - fBeginPt) / 2

        RecursiveFracFtgCalcs(fBeginPt + 1, fMidPt)
        If gbEmbedToSurface = True Then Exit Sub

        ' A failure found in the left half ends the search without checking the right half.
        If mCalcBS7910.msFracStatus.ToUpper.Contains("ACCEPTABLE") = False Then Exit Sub

        RecursiveFracFtgCalcs(fMidPt + 1, fEndPt)
        If gbEmbedToSurface = True Then Exit Sub

    End Sub
    ''' <summary>
    ''' Closing raises FormClosed, which does the batch cleanup.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' gbWriteBatchFiles gates the FTG, CGD, BS 7910 fracture and .fr1 files; NG18, Appendix K and
    ''' .sna files and the summary file are written regardless.
    ''' </summary>
    Private Sub chkIncludeResultsFiles_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIncludeResultsFiles.CheckedChanged
        If chkIncludeResultsFiles.Checked = True Then
            gbWriteBatchFiles = True
        Else
            gbWriteBatchFiles = False
        End If
    End Sub
End Class
