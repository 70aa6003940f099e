' Writes batch-analysis inputs and results to comma-separated text files through the Visual Basic
' FileSystem WriteLine call, which quotes strings and separates its arguments with commas. Case
' inputs come from the global arrays gutSNBatch and gutBatch, indexed by the rounded line value
' fLine. Results come from the shared gclsFtgTab, gclsFracTab and gclsBatch objects, so the
' analysis for a case must have filled them before its writer runs. SaveBatchSN and SaveBatchAppK
' open and close their own files; the other Save routines expect a file number already opened,
' usually by GetBatchOpenFile, and leave closing to the caller. Each Save routine calls its
' section writers in a fixed order, and several writers change shared state such as
' gclsFtgTab.mfCnt, gclsFracTab.iCSLoading, the Annex K pass/fail text and the batch form's cancel
' button caption.
Option Strict Off
Option Explicit On

''' <summary>
''' The IDisposable members hold no file numbers; files are closed by the writers or by their
''' callers.
''' </summary>
Public Class clsFileIOWriteBatch
	Implements IDisposable

	''' <summary>
	''' Checked and set by Dispose(Boolean).
	''' </summary>
	Private disposedValue As Boolean = False

#Region "Write Batch SN File"
	''' <summary>
	''' Writes the full S-N report for one case: header lines, curve and load settings, the
	''' per-cycle damage table and a one-line result. The file is created or overwritten and is
	''' closed at the end. fLine picks the gutSNBatch entry, while results are read from gclsFtgTab,
	''' which must hold this case's analysis; fLine is passed ByRef but is not changed.
	''' </summary>
	Public Sub SaveBatchSN(ByVal sBatchFile As String, ByRef fLine As Single)

		Dim sTable As String
		Dim fTimeResult, fFinalCycles As Single
		Dim iLoop As Short
		Dim iFNum As Short
		Dim sUnitLbl As String
		Dim sDisplayFormat As String

		' open the file to write "headings", "flags to read",
		' "variable LABELS", then "variable values" - for each
		' "variable values", add its unit-set as needed
		iFNum = FreeFile()
		' OpenMode.Output truncates an existing file of the same name. There is no handler here,
		' so an exception before FileClose leaves this file number open.
		FileOpen(iFNum, sBatchFile, OpenMode.Output)

		Dim iLineNum As Integer

		' Get the Title of the ATable file - which is used to name the batch file (at least at the moment) 
		WriteLine(iFNum, frmMain.Text)
		WriteLine(iFNum, "S-N Damage Analysis")

		' CInt rounds to the nearest integer with ties to even, so 2.5 selects entry 2 and 3.5
		' selects entry 4.
		iLineNum = CInt(fLine)

		' iUnits = 1 means metric with two decimals; any other value is treated as imperial with
		' three, so a thickness of 12.7 prints as "12.70" or "12.700".
		If gutSNBatch(iLineNum).iUnits = 1 Then
			' Two arguments give two quoted fields on one line: the unit system and the stress
			' unit text held by gclsFtgTab.
			WriteLine(iFNum, "Units = Metric", gclsFtgTab.sUnits)
			sDisplayFormat = "###0.00"
		Else
			WriteLine(iFNum, "Units = Imperial", gclsFtgTab.sUnits)
			sDisplayFormat = "###0.000"
		End If

		' The same iUnits test picks the length label used in the thickness line.
		If gutSNBatch(iLineNum).iUnits = 1 Then
			sUnitLbl = "mm"
		Else
			sUnitLbl = "in"
		End If

		sTable = gutSNBatch(iLineNum).fWallThick.ToString(sDisplayFormat)

		WriteLine(iFNum, "Wall Thickness (" & sUnitLbl & ") = " & sTable)

		WriteLine(iFNum, "Standard: User Defined")

		' iSNCrv = 1 is a single-segment curve with one slope and intercept. Other values write
		' both segments plus the cycle limit in scientific form, so 1e7 becomes "1.00E+07". Slopes
		' and intercepts go through CStr and are not rounded.
		If gutSNBatch(iLineNum).iSNCrv = 1 Then
			WriteLine(iFNum, "Detail " & gutSNBatch(iLineNum).sCrvDetail, "Slope = " & CStr(gutSNBatch(iLineNum).fSlope1), "Intercept = " & CStr(gutSNBatch(iLineNum).fIntcpt1))
		Else
			WriteLine(iFNum, "Detail " & gutSNBatch(iLineNum).sCrvDetail, "Slope 1 = " & CStr(gutSNBatch(iLineNum).fSlope1), "Intercept1 = " & CStr(gutSNBatch(iLineNum).fIntcpt1), "Slope 2 = " & CStr(gutSNBatch(iLineNum).fSlope2), "Intercept 2 = " & CStr(gutSNBatch(iLineNum).fIntcpt2), "Cycle Limit = " & gutSNBatch(iLineNum).dCycleLmt.ToString("0.00E+00"))
		End If

		' Spectrum file name.
		WriteLine(iFNum, "Spectrum file (" & gclsFtgTab.sSpmFileUnits & ") = " & gutSNBatch(iLineNum).sSpmFile)

		' Transfer Functions for membrane/bending.
		Dim sM As String
		Dim stbM As String
		Dim stbB As String
		' "0.00E+00" keeps two mantissa decimals, so a transfer function of 0.5 prints as
		' "5.00E-01".
		stbM = gutSNBatch(iLineNum).fMemTF.ToString("0.00E+00")
		stbB = gutSNBatch(iLineNum).fBendTF.ToString("0.00E+00")
		sM = "Stress Transfer Functions: Membrane = " & stbM
		sM = sM & ", Bending = " & stbB
		WriteLine(iFNum, sM)

		' stress concentration factors. Note that the ktm and ktb are set to 1 forboth Level 2A or 2B, so we have no way of knowing if the user wants them set to 1 or to something else
		WriteLine(iFNum, "Stress Concentration Factors - None")

		' The event line is written when the shared fatigue table flags an extreme load. Its
		' magnitude, frequency and interval are concatenated unformatted.
		If gclsFtgTab.bExtremeLd Then
			If gutSNBatch(iLineNum).iUnits = 1 Then
				sUnitLbl = "MPa"
			Else
				sUnitLbl = "psi"
			End If

			WriteLine(iFNum, "Extreme Load Event - " & gutSNBatch(iLineNum).fPfLdMag & " " & sUnitLbl & " - " & gutSNBatch(iLineNum).fPfLdFreq & " cycle(s) every " & gutSNBatch(iLineNum).fInfLdTime & " years")
		Else
			WriteLine(iFNum, "Extreme Load Event - None")
		End If

		' set the failure time limit for the analysis
		WriteLine(iFNum, "Analysis Limits: Palmgren-Miner Limit = " & gutSNBatch(iLineNum).fPMSumLmt & ", Time Limit = " & gutSNBatch(iLineNum).fTimeLmt & " years")

		' If there is no QA error code from the batch analysis, print the results for this case
		If gclsFtgTab.msBatchQA = "" Then
			' The table and result are written only when the analysis left no QA message;
			' otherwise the QA text is the sole result line.
			If (gutSNBatch(iLineNum).iUnits = 1) Then
				sUnitLbl = "MPa"
			Else
				sUnitLbl = "psi"
			End If
			WriteLine(iFNum, "Cycle Magnitude (" & sUnitLbl & "), Number of Cycles (ni), S-N Cycles to Fail (Ni), Damage (ni/Ni)")
			' Rows run from index 1 to the upper bound of mfFreq, so index 0 is not written.
			' mfPrange and the second dimension of mfMinersCalc must reach at least that bound.
			' Row 2 of mfMinersCalc supplies Ni and row 1 the damage, matching the header order.
			For iLoop = 1 To gclsFtgTab.mfFreq.GetUpperBound(0)
				' Math.Round uses banker's rounding by default, so a magnitude of 12.25 prints as
				' 12.2.
				WriteLine(iFNum, Math.Round(gclsFtgTab.mfPrange(iLoop), 1), gclsFtgTab.mfFreq(iLoop), gclsFtgTab.mfMinersCalc(2, iLoop).ToString("0.00E+00"), gclsFtgTab.mfMinersCalc(1, iLoop).ToString("0.00E+00"))
			Next iLoop

			' When mfTTF exceeds the time limit, CalcNewRes sets fFinalCycles through its ByRef
			' argument and returns the damage reached at the limit.
			WriteLine(iFNum, "Result:")
			' test to see if come in under the time limit
			If gclsFtgTab.mfTTF > gclsFtgTab.fTimeLimit Then
				'finds the damage accumulated in the time limit 
				fTimeResult = CalcNewRes(fFinalCycles)
				' Damage below 0.01 is printed in scientific form with a leading indent, so 0.004
				' gives "4.00E-03". Larger values use three decimals, so 0.4 gives "0.400".
				If fTimeResult < 0.01 Then
					' if the damage is very small print all spaces
					WriteLine(iFNum, "   Damage = " & fTimeResult.ToString("0.00E+00") & " ;  No. cycles = " & fFinalCycles.ToString("0.00E+00") & "     (Time Limit reached)")

				Else
					WriteLine(iFNum, "Damage = " & fTimeResult.ToString("##0.000") & " ;  No. cycles = " & fFinalCycles.ToString("0.00E+00") & "     (Time Limit reached)")

				End If
			Else
				' Reset number of cycles if PM sum is reached mid spectrum
				fFinalCycles = gclsFtgTab.mf_CycleRes(1)

				' The case failed within the time limit, so the failure time comes straight from
				' mfTTF and the cycle count from mf_CycleRes(1), set just above.
				WriteLine(iFNum, "Failure Time = " & gclsFtgTab.mfTTF.ToString("##0.00") & " ;  No. cycles = " & fFinalCycles.ToString("0.00E+00") & "     (Palmgren-Miner Limit reached)")

			End If
		Else
			' The QA text is written as one quoted field in place of the table.
			WriteLine(iFNum, gclsFtgTab.msBatchQA)
		End If

		' And close the file
		FileClose(iFNum)

	End Sub
	''' <summary>
	''' Scales the run linearly from the failure time mfTTF back to fTimeLimit. fCycles (ByRef)
	''' receives the cycles at the limit, and the return value is the Miner sum reached there. mfTTF
	''' must be nonzero; Single division by zero yields Infinity or NaN rather than throwing.
	''' </summary>
	Public Function CalcNewRes(ByRef fCycles As Single) As Single
		' see how many cycles and how much damage can occur in the given
		' time limit - time limit is already calcilated into the gclsFtgTab.mfCycleRes(1)
		' also - since excact time limit is not determined, damage and cycles
		' need to be found
		Dim CNRtemp, fNewTime As Single

		With gclsFtgTab
			' This is the ratio of the Miner limit to the time to failure. Example: limit 1, mfTTF
			' 50, fTimeLimit 20, mf_CycleRes(1) 1e6 gives ratio 0.02, cycles 4.0E+05 at the time
			' limit and a returned value of 0.4. Callers here only call it when mfTTF exceeds
			' fTimeLimit.
			CNRtemp = .fMinersLmt / .mfTTF
			fCycles = .mf_CycleRes(1) * .fTimeLimit / .mfTTF
			fNewTime = CNRtemp * .fTimeLimit
		End With

		Return fNewTime
	End Function
	''' <summary>
	''' Appends one summary row to an already-open file, writing the column header first when fLine
	''' is 0, that is, for the first case. iBatchSelect = 5 selects the S-N layout, and every other
	''' value selects the fracture and fatigue layout. The Try block discards exceptions, so a
	''' failing case leaves a partial or missing row and the caller is not told.
	''' </summary>
	Public Sub SaveBatchSummary(ByRef iFNum As Short, ByVal iAnalysisType As Short, ByVal fLine As Single)
		Try

			If gclsBatch.iBatchSelect = 5 Then

				' Write the headers above the Batch Summary data
				If fLine = 0 Then WriteBatchSNSumHeader(iFNum, fLine)

				' S-N Analysis Analysis Batch Summary
				WriteBCaseDataSN(iFNum, fLine)
			Else

				'Write the headers above the Batch Summary data
				If fLine = 0 Then WriteBatchSumHeader(iFNum, fLine)

				' Fracture & Fatigue Analysis Batch Summary
				WriteBCaseData(iFNum, iAnalysisType, fLine)
			End If

		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Writes the title and 18 column labels. Their order must stay in step with the 18 fields
	''' written by WriteBCaseDataSN.
	''' </summary>
	Private Sub WriteBatchSNSumHeader(ByRef iFNum As Short, ByVal fCase As Single)

		WriteLine(iFNum, frmMain.Text)
		WriteLine(iFNum, "CaseID", "Analysis", "Units", "Thickness", "Curve Detail", "Yield Strength", "Thickness Effect Limit", "Curve", "Location", "Slope, m1", "Intercept 1", "Slope, m2", "Intercept 2", "Slope Limit", "Palmgren-Miner Sum Limit", "Result: Miner's Sum", "Cycles", "Comment")


	End Sub
	''' <summary>
	''' Writes one summary row for the S-N case at fLine. With a QA message, the derived columns
	''' become "N/A", cycles become 0 and the comment carries the QA text. The raw inputs from
	''' gutSNBatch are still written.
	''' </summary>
	Private Sub WriteBCaseDataSN(ByVal iFNum As Short, ByVal fLine As Single)

		Dim sBatchName As String
		' Receives a String in both branches.
		Dim vComment As Object
		Dim fFinCyc As Single
		Dim fFinTime As Single
		Dim sAName As String
		Dim sMode As String
		Dim sTable As String
		Dim sLocation As String
		Dim sUnits As String

		Dim iLineNum As Integer
		iLineNum = CInt(fLine)

		'case ID
		sBatchName = gutSNBatch(iLineNum).sAnalysisName
		' Uses the same QA test and the same time-limit split as SaveBatchSN, so the summary
		' agrees with the per-case report.
		If gclsFtgTab.msBatchQA = "" Then

			'analysis
			sAName = "S-N"

			' Units
			If gutSNBatch(iLineNum).iUnits = 1 Then
				sUnits = "Metric"
			Else
				sUnits = "Imperial"
			End If

			' Curve
			If gutSNBatch(iLineNum).iSNCrv = 1 Then sTable = "Linear" Else sTable = "Bi-linear"

			'location
			If gutSNBatch(iLineNum).iSNCrvLoc = 1 Then
				' iSNCrvLoc = 1 is base metal; any other value is reported as weld metal.
				sLocation = "Base Metal"
			Else
				sLocation = "Weld Metal"
			End If

			' Test to see if the analysis exceeds the time limit
			If gclsFtgTab.mfTTF > gclsFtgTab.fTimeLimit Then

				' calculate maximum # of life cycles at time limit
				fFinTime = CalcNewRes(fFinCyc)		   'Time Limit

				' Same 0.01 threshold and number formats as SaveBatchSN.
				If fFinTime < 0.01 Then
					sMode = "Damage = " & fFinTime.ToString("0.00E+00")
				Else
					sMode = "Damage = " & fFinTime.ToString("##0.000")

				End If

				vComment = "Time Limit reached"
			Else

				' show the Number of cycles to failure remains constant
				fFinCyc = gclsFtgTab.mf_CycleRes(1)

				'failure Mode
				sMode = "Failure Time = " & gclsFtgTab.mfTTF.ToString("###0.00")
				vComment = "Palmgren-Miner Limit reached"
			End If
		Else
			'analysis
			sAName = "N/A"
			'units 
			sUnits = "N/A"
			'curve
			sTable = "N/A"
			'location
			sLocation = "N/A"
			'failure Mode
			sMode = "N/A"
			' Zeroed so the Cycles column still holds a number when the case has a QA error.
			fFinCyc = 0
			vComment = gclsFtgTab.msBatchQA
		End If

		' Numeric inputs are passed as numbers, so WriteLine writes them unquoted and without the
		' formatting used in the S-N report.
		WriteLine(iFNum, sBatchName, sAName, sUnits, gutSNBatch(iLineNum).fWallThick, gutSNBatch(iLineNum).sCrvDetail, gutSNBatch(iLineNum).fSNYS, gutSNBatch(iLineNum).fThickEffLmt, sTable, sLocation, gutSNBatch(iLineNum).fSlope1, gutSNBatch(iLineNum).fIntcpt1, gutSNBatch(iLineNum).fSlope2, gutSNBatch(iLineNum).fIntcpt2, gutSNBatch(iLineNum).dCycleLmt, gutSNBatch(iLineNum).fPMSumLmt, sMode, fFinCyc, vComment)

	End Sub
	''' <summary>
	''' Writes the title and 18 column labels matching WriteBCaseData. iBatchSelect = 1 labels the
	''' two result columns as load and fracture ratios; other values label them as final flaw sizes.
	''' An embedded flaw (iFlawType 3) at fCase is labelled by width instead of depth.
	''' SaveBatchSummary calls this with fLine = 0, so the first case decides the labels for the
	''' whole file.
	''' </summary>
	Public Sub WriteBatchSumHeader(ByRef iFNum As Short, ByVal fCase As Single)
		' write the headers above the Batch Summary data
		Dim sMainName As String

		sMainName = frmMain.Text
		WriteLine(iFNum, sMainName)
		If gclsBatch.iBatchSelect = 1 Then
			If gutBatch(CInt(fCase)).iFlawType = 3 Then
				WriteLine(iFNum, "CaseID", "Analysis", "Units", "Section", "Flaw", "Orientation", "Location", "Diameter", "Thickness", "Width", "Initial Width", "Initial Length", "Load Ratio", "Fracture Ratio", "Life (years)", "Cycles", "Fail Parameter", "Failure Mode/Comment")
			Else
				WriteLine(iFNum, "CaseID", "Analysis", "Units", "Section", "Flaw", "Orientation", "Location", "Diameter", "Thickness", "Width", "Initial Depth", "Initial Length", "Load Ratio", "Fracture Ratio", "Life (years)", "Cycles", "Fail Parameter", "Failure Mode/Comment")
			End If
		Else
			If gutBatch(CInt(fCase)).iFlawType = 3 Then
				WriteLine(iFNum, "CaseID", "Analysis", "Units", "Section", "Flaw", "Orientation", "Location", "Diameter", "Thickness", "Width", "Initial Width", "Initial Length", "Final Width", "Final Length", "Life (years)", "Cycles", "Fail Parameter", "Failure Mode/Comment")
			Else
				WriteLine(iFNum, "CaseID", "Analysis", "Units", "Section", "Flaw", "Orientation", "Location", "Diameter", "Thickness", "Width", "Initial Depth", "Initial Length", "Final Depth", "Final Length", "Life (years)", "Cycles", "Fail Parameter", "Failure Mode/Comment")
			End If
		End If

	End Sub
	''' <summary>
	''' Writes one fracture or fatigue summary row for the case at fLine. On Error Resume Next lets
	''' the row still be written when a lookup fails, with the failed value left at its prior or
	''' default value. The QA test here reads gclsBatch.msBatchQA, while GetBFailMode reads the QA
	''' text of the fatigue and fracture tables.
	''' </summary>
	Public Sub WriteBCaseData(ByVal iFNum As Short, ByVal iAnalysisType As Short, ByVal fLine As Single)
		On Error Resume Next
		Dim iLineNum As Integer
		Dim sTemp1, sBatchName As String
		Dim sSeperate As String = "_"
		Dim fFinDepth, fFinLength, fFinLifeYrs, fFinCycles As Single
		Dim sAType, sOrient, sLocation As String
		Dim sUnits, sSection, sFlawType As String
		Dim sFracControl, sFractureParm As String

		' The row name uses a one-based number while gutBatch is indexed by CInt(fLine), so name
		' "Run" at fLine 0 gives "Run_1".
		iLineNum = CInt(fLine) + 1

		' get the case name by concatenating: name_first flaw case
		sTemp1 = gutBatch(CInt(fLine)).sAnalysisName
		sBatchName = sTemp1 & sSeperate & iLineNum.ToString

		If gclsBatch.msBatchQA = "" Then
			'Analysis
			sAType = GetBAnalysis(iAnalysisType, gutBatch(CInt(fLine)).iFormulation)
			'units 
			If gutBatch(CInt(fLine)).iUnits = 1 Then
				sUnits = "Metric"
			Else
				sUnits = "Imperial"
			End If
			'section Type
			sSection = GetBSection(fLine)
			'flaw type
			sFlawType = GetBFlaw(fLine)
			'orientation
			sOrient = GetBOrient(fLine)
			'location
			sLocation = GetBLoc(fLine)
			'Depth
			'Length
			If gclsBatch.iBatchSelect = 1 Then
				'Load Ratio & Failed Ratio
				fFinDepth = gclsFracTab.mfLoadRatio.ToString("###0.000")
				' In this mode the two size columns carry the load and fracture ratios, matching
				' the header labels. The variables are Single, so with Option Strict Off the
				' formatted strings are converted back to numbers, keeping three decimals: 0.12345
				' becomes 0.123.
				fFinLength = gclsFracTab.mfRfracRatio.ToString("###0.000")
			Else
				' Other batch modes report the final flaw depth and length from the growth or
				' fracture tables.
				fFinDepth = GetBFinDepth(iAnalysisType, fLine)
				fFinLength = GetBFinLength(iAnalysisType, fLine)
			End If
			'life (years)
			'cycles

			If iAnalysisType >= 9 And iAnalysisType <= 14 Then
				' failure Mode and Flow stress changed for life (cycles) if Life limit allowded to be exceeded
				fFinLifeYrs = Math.Round((gclsFtgTab.mfLife(gclsFracTab.mfCnt - 1) / 365), 3)
				fFinCycles = gclsFtgTab.mfCycles(gclsFracTab.mfCnt - 1)
			Else
				fFinLifeYrs = Math.Round((gclsFtgTab.mfLife(gclsFtgTab.mfCnt) / 365), 3)
				fFinCycles = gclsFtgTab.mfCycles(gclsFtgTab.mfCnt)
			End If

			'flow stress
			'failed Ratio
			sFractureParm = GetBFracParam(iAnalysisType)
		Else
			'Analysis
			sAType = "N/A"
			'units
			sUnits = "N/A"
			'section Type
			sSection = "N/A"
			'flaw type
			sFlawType = "N/A"
			'orientation
			sOrient = "N/A"
			'location
			sLocation = "N/A"
			'Depth
			fFinDepth = 0
			'Length
			fFinLength = 0
			' Life (years)
			fFinLifeYrs = 0
			' Cycles
			fFinCycles = 0
			'flow stress
			'failed Ratio
			sFractureParm = "N/A"
		End If

		' Runs in both branches; GetBFailMode returns the QA text itself when either analysis
		' table holds one.
		sFracControl = GetBFailMode(iAnalysisType)

		' The 18 fields line up with the labels from WriteBatchSumHeader. The initial flaw sizes
		' come from gutBatch whether or not a QA message exists.
		WriteLine(iFNum, sBatchName, sAType, sUnits, sSection, sFlawType, sOrient, sLocation, gutBatch(CInt(fLine)).fDiameter, gutBatch(CInt(fLine)).fThickness, gutBatch(CInt(fLine)).fPlateWidth, gutBatch(CInt(fLine)).fDepth, gutBatch(CInt(fLine)).fLength, fFinDepth, fFinLength, fFinLifeYrs, fFinCycles, sFractureParm, sFracControl)

	End Sub
	''' <summary>
	''' Maps analysis codes 1 to 14 to display labels. Code 4 also needs iFormulation 3 or 8. Other
	''' formulations, and codes outside 1 to 14, leave the function value unassigned, so it returns
	''' Nothing.
	''' </summary>
	Private Function GetBAnalysis(ByVal iAType As Short, Optional ByVal iFormulation As Short = 0) As String

		On Error Resume Next

		If iAType = 1 Then
			GetBAnalysis = "Fatigue"
		ElseIf iAType = 2 Then
			GetBAnalysis = "BS 7910 Level 2A"
		ElseIf iAType = 3 Then
			GetBAnalysis = "BS 7910 Level 2B"
		ElseIf iAType = 4 Then
			If iFormulation = 3 Then
				GetBAnalysis = "PCRI NG18"
			ElseIf iFormulation = 8 Then
				GetBAnalysis = "Modified LN-Secant"
			End If
		ElseIf iAType = 5 Then
			GetBAnalysis = "API RP 579 Level 3A"
		ElseIf iAType = 6 Then
			GetBAnalysis = "API RP 579 Level 3B"
		ElseIf iAType = 7 Then
			GetBAnalysis = "CSA Z662:03 Annex K"
		ElseIf iAType = 8 Then
			GetBAnalysis = "S-N Analysis"

		ElseIf iAType = 9 Then
			GetBAnalysis = "BS 7910 Fatigue & BS 7910 Level 2A Failure"

		ElseIf iAType = 10 Then
			GetBAnalysis = "BS 7910 Fatigue & BS 7910 Level 2B Failure"

		ElseIf iAType = 11 Then

			GetBAnalysis = "BS 7910 Fatigue & PRCI NG18 Failure"

		ElseIf iAType = 12 Then

			GetBAnalysis = "API RP 579 Fatigue & API RP 579 Level 3A Failure"

		ElseIf iAType = 13 Then

			GetBAnalysis = "API RP 579 Fatigue & API RP 579 Level 3B Failure"

		ElseIf iAType = 14 Then

			GetBAnalysis = "BS 7910 Fatigue & CSA Z662:03 Annex K Failure"
		End If

	End Function

	''' <summary>
	''' Section type 1 is a curved shell and 2 a flat plate. Other values give a fallback label
	''' rather than an error.
	''' </summary>
	Private Function GetBSection(ByVal fLine As Single) As String

		Dim sSection As String

		If gutBatch(CInt(fLine)).iSectionType = 1 Then
			sSection = "Curved Shell"
		ElseIf gutBatch(CInt(fLine)).iSectionType = 2 Then
			sSection = "Flat Plate"
		Else
			sSection = "No Section Type Selected"
		End If

		Return sSection

	End Function

	''' <summary>
	''' Flaw types 1 to 4 are surface, through, embedded and edge, the numbering the other writers
	''' in this class test against.
	''' </summary>
	Private Function GetBFlaw(ByVal fLine As Single) As String

		Dim sFlaw As String

		If gutBatch(CInt(fLine)).iFlawType = 1 Then
			sFlaw = "Surface"
		ElseIf gutBatch(CInt(fLine)).iFlawType = 2 Then
			sFlaw = "Through"
		ElseIf gutBatch(CInt(fLine)).iFlawType = 3 Then
			sFlaw = "Embedded"
		ElseIf gutBatch(CInt(fLine)).iFlawType = 4 Then
			sFlaw = "Edge"
		Else
			sFlaw = "No Flaw Location selected"
		End If

		Return sFlaw

	End Function
	''' <summary>
	''' A flat plate (section type 2) is reported without orientation whatever iOrientationType
	''' holds. On a curved shell, 1 is axial and 2 is circumferential.
	''' </summary>
	Private Function GetBOrient(ByVal fLine As Single) As String

		Dim sFlawOrient As String
		If gutBatch(CInt(fLine)).iSectionType = 2 Then
			sFlawOrient = "No Flaw Orientation selected"

		ElseIf gutBatch(CInt(fLine)).iOrientationType = 1 Then
			sFlawOrient = "Axial"

		ElseIf gutBatch(CInt(fLine)).iOrientationType = 2 Then
			sFlawOrient = "Circumferential"
		Else
			sFlawOrient = "No Flaw Orientation selected"
		End If

		Return sFlawOrient

	End Function
	''' <summary>
	''' 0 means no location, 1 base metal and 2 weld metal. Every other value, including negatives,
	''' is reported as weld toe/HAZ.
	''' </summary>
	Private Function GetBLoc(ByVal fLine As Single) As String

		Dim sLocation As String

		If gutBatch(CInt(fLine)).iLocation = 0 Then
			sLocation = "N/A"
		ElseIf gutBatch(CInt(fLine)).iLocation = 1 Then
			sLocation = "Base Metal"
		ElseIf gutBatch(CInt(fLine)).iLocation = 2 Then
			sLocation = "Weld Metal"
		Else
			sLocation = "Weld Toe/HAZ"
		End If

		Return sLocation

	End Function
	''' <summary>
	''' Returns the final flaw depth for the summary. For fatigue (type 1) it reads the last growth
	''' step mfCnt - 1: a surface flaw gives its depth a, through and edge flaws the wall thickness,
	''' and an embedded flaw its full width 2a. Types 2 to 7 have no growth, so the initial depth is
	''' returned. Type 11 is tested before the 9 to 14 range and reads the fracture table. Unmatched
	''' types return 0.
	''' </summary>
	Private Function GetBFinDepth(ByVal iAType As Short, ByVal fLine As Single) As Single
		On Error Resume Next
		Dim fWallThick As Single

		fWallThick = gclsFtgTab.fWallThickForm

		If iAType = 1 Then
			If gclsFtgTab.iFlawType = 1 Then
				GetBFinDepth = gclsFtgTab.md_aDepth(gclsFtgTab.mfCnt - 1)
			ElseIf gclsFtgTab.iFlawType = 2 Or gclsFtgTab.iFlawType = 4 Then
				GetBFinDepth = fWallThick
			ElseIf gclsFtgTab.iFlawType = 3 Then
				GetBFinDepth = 2 * gclsFtgTab.md_aDepth(gclsFtgTab.mfCnt - 1)
			End If

		ElseIf iAType >= 2 And iAType <= 7 Then
			GetBFinDepth = gutBatch(CInt(fLine)).fDepth

		ElseIf iAType = 11 Then
			GetBFinDepth = gclsFracTab.md_aDepth(gclsFracTab.mfCnt - 1)

		ElseIf iAType >= 9 And iAType <= 14 Then
			GetBFinDepth = gclsFtgTab.md_aDepth(gclsFracTab.mfCnt - 1)
		End If

	End Function
	''' <summary>
	''' Returns the final flaw length. For non-edge flaws the stored half-length c is doubled, so c
	''' = 5 gives 10, while an edge flaw's length is written as stored. Types 2 to 7 return the
	''' initial length, and unmatched types return 0.
	''' </summary>
	Private Function GetBFinLength(ByVal iAType As Short, ByVal fLine As Single) As Single
		On Error Resume Next

		If iAType = 1 Then
			If gclsFtgTab.iFlawType <> 4 Then
				GetBFinLength = 2 * gclsFtgTab.md_cLength(gclsFtgTab.mfCnt - 1)
			ElseIf gclsFtgTab.iFlawType = 4 Then
				GetBFinLength = gclsFtgTab.md_cLength(gclsFtgTab.mfCnt - 1)
			End If

		ElseIf iAType >= 2 And iAType <= 7 Then
			GetBFinLength = gutBatch(CInt(fLine)).fLength

		ElseIf iAType >= 9 And iAType <= 14 Then

			' Type 11 takes the fracture table's stored length without doubling.
			If iAType = 11 Then
				GetBFinLength = gclsFracTab.md_cLength(gclsFracTab.mfCnt - 1)

			ElseIf gclsFtgTab.iFlawType <> 4 Then
				GetBFinLength = 2 * gclsFtgTab.md_cLength(gclsFracTab.mfCnt - 1)
			ElseIf gclsFtgTab.iFlawType = 4 Then
				GetBFinLength = gclsFtgTab.md_cLength(gclsFracTab.mfCnt - 1)
			End If

		End If

	End Function
	''' <summary>
	''' Types 2, 3, 5, 6, 9, 10, 12 and 13 report the safety factor. Types 4 and 11 report the NG18
	''' failure pressure, and types 7 and 14 report the first Annex K safety factor result.
	''' </summary>
	Private Function GetBFracParam(ByVal iAType As Short) As String
		' Set before On Error Resume Next so codes with no branch, such as 8, yield "" rather than
		' Nothing.
		GetBFracParam = ""
		On Error Resume Next
		If iAType = 1 Then
			GetBFracParam = "N/A"

		ElseIf iAType = 2 Or iAType = 3 Or iAType = 5 Or iAType = 6 Or iAType = 9 Or iAType = 10 Or iAType = 12 Or iAType = 13 Then
			GetBFracParam = gclsFracTab.mfSafetyFac.ToString("###0.000")

		ElseIf iAType = 4 Or iAType = 11 Then
			' "#########0" has no decimals, so a pressure of 1234.6 prints as "1235".
			GetBFracParam = gclsFracTab.mfNG18FinFailP.ToString("#########0")

		ElseIf iAType = 7 Or iAType = 14 Then
			GetBFracParam = gclsFracTab.mfSafeFacRes(1).ToString()

		End If

	End Function
	''' <summary>
	''' Picks the failure-mode text. A QA message from either table takes precedence, the fatigue
	''' one first. Otherwise fatigue runs are labelled by whether life ended before fTimeLimit,
	''' fracture-only runs by safety factor or NG18 pressure, combined runs by whether fracture came
	''' before the end of the growth table, and Annex K runs by their stored pass/fail text. Codes
	''' with no branch return "".
	''' </summary>
	Private Function GetBFailMode(ByVal iAType As Short) As String
		' failure Mode and Flow stress changed for life (cycles)
		' and failure depth, length, SIF, load ratio, R-fracture ratio and safety factor
		' if Life limit allowded to be exceeded
		Dim sMode As String = ""
		Dim iEndDepth As Integer

		If gclsFtgTab.msBatchQA <> "" Or gclsFracTab.msBatchQA <> "" Then
			sMode = gclsFtgTab.msBatchQA
			If sMode = "" Then sMode = gclsFracTab.msBatchQA
		Else
			If iAType = 1 Then
				' Life is in days. Fatigue-only cases are labelled by whether they end before the
				' time limit.
				If gclsFtgTab.mfLife(gclsFtgTab.mfCnt - 1) / 365 < gclsFtgTab.fTimeLimit Then
					sMode = "Fatigue"
				Else
					' The limit is concatenated with " yrs", so a 20-year limit gives "20 yrs".
					sMode = gclsFtgTab.fTimeLimit & " yrs"
				End If
			ElseIf iAType = 2 Or iAType = 3 Or iAType = 5 Or iAType = 6 Then
				' A safety factor below 1 counts as failure: 0.95 gives "Failure" and 1.0 gives
				' "No Failure".
				If gclsFracTab.mfSafetyFac < 1 Then
					sMode = "Failure"
				Else
					sMode = "No Failure"
				End If
			ElseIf iAType = 4 Then

				' A single NG18 flaw has no growth steps to count: it fails when its failure
				' pressure is not above the applied pressure, as each step of the combined types does.
				If gclsFracTab.mfNG18FinFailP <= gclsFracTab.fMaxPressureForm Then
					sMode = "Failure"
				Else
					sMode = "No Failure"
				End If

			ElseIf iAType >= 9 And iAType <= 13 Then

				' The fracture step count is compared with the upper bound of the fracture depth
				' array. With an upper bound of 100, a count of 98 gives "Failure" and 99 falls
				' through to the life test. Type 14 is handled by the Annex K branch below, not
				' here.
				iEndDepth = gclsFracTab.md_aDepth.GetUpperBound(0)
				If gclsFracTab.mfCnt < iEndDepth - 1 Then
					sMode = "Failure"
				ElseIf gclsFtgTab.mfLife(gclsFtgTab.mfCnt - 1) / 365 < gclsFtgTab.fTimeLimit Then
					sMode = "Fatigue"
				Else
					sMode = gclsFtgTab.fTimeLimit & " yrs"
				End If

			ElseIf iAType = 7 Or iAType = 14 Then
				' Annex K types 7 and 14 reuse the first pass/fail string, which SaveBatchAppK may
				' already have extended with QA text.
				sMode = gclsFracTab.msAppKPassFail(1)
			End If
		End If

		Return sMode

	End Function
#End Region

#Region "Write Batch FTG - common routines"
	''' <summary>
	''' Takes the next free file number into iFNum (ByRef) and opens the batch output file for
	''' writing, replacing any file of that name. The name is sBatchPath &amp; sFinalName plus an
	''' extension, so sBatchPath must already end in a separator. Type 1 gives .ftg, 2 gives .cgd, 3
	''' gives .fr1, .fr2 or .fr3 by iBatchSelect, and 4 builds the number from iFracGeoOpts. If no
	''' branch sets a name, sFileName stays empty.
	''' </summary>
	Public Sub GetBatchOpenFile(ByRef iFNum As Short, ByVal iFileType As Short, ByVal sBatchPath As String)
		Dim sFileName As String = ""
		iFNum = FreeFile()

		With gclsBatch
			If iFileType = 1 Then  'ftg
				sFileName = sBatchPath & .sFinalName & ".ftg"
			ElseIf iFileType = 2 Then ' cgd
				sFileName = sBatchPath & .sFinalName & ".cgd"

			ElseIf iFileType = 3 Then		   ' Fracture batches
				If .iBatchSelect = 1 Then sFileName = sBatchPath & .sFinalName & ".fr1"

				If .iBatchSelect = 2 Then
					' In the .fr2 mode the matching .cgd path is also stored on gclsBatch, where
					' WriteNG18Geo and WriteBatchFracGeo write it as the flaw source.
					.sFracCGDFile = sBatchPath & .sFinalName & ".cgd"
					sFileName = sBatchPath & .sFinalName & ".fr2"
				End If

				If .iBatchSelect = 3 Or .iBatchSelect = 4 Then
					sFileName = sBatchPath & .sFinalName & ".fr3"
				End If

			ElseIf iFileType = 4 Then
				' + binds tighter than &, so iFracGeoOpts = 2 gives ".fr3".
				sFileName = sBatchPath & .sFinalName & ".fr" & .iFracGeoOpts + 1

			End If
		End With

		FileOpen(iFNum, sFileName, OpenMode.Output)


	End Sub
	''' <summary>
	''' Writes one .ftg case to an open file in a fixed section order; the caller opens and closes
	''' the file. On Error GoTo L0 stops at the first failing section, leaving the earlier sections
	''' written and the rest missing.
	''' </summary>
	Public Sub SaveBatchFTG(ByVal iFNum As Short, ByVal fLine As Single)
		On Error GoTo L0

		' write the input parameter
		WriteBatchHeader(iFNum, fLine)

		' write the inner/outer option for pc
		WriteInOut(iFNum, fLine)

		' write the units
		WriteBatchUnits(iFNum, fLine)

		' write the case geometry parameters
		WriteFTGGeometry(iFNum, fLine)

		' write the case geometry parameters
		WriteFTGMat(iFNum, fLine)

		' write filename to be created
		WriteSpm(iFNum, fLine, True)

		' write the stress option
		WriteStress(iFNum, fLine)

		' write the check box data
		WriteChkBoxes(iFNum, fLine)

		' write the case results
		WriteFTGResults(iFNum, fLine)


L0:
	End Sub
	''' <summary>
	''' Writes the title, the analysis label and the case details. mbFracture picks between fracture
	''' labels (giFracForm 0, 1, 3, 4, else Annex K) and fatigue labels (API RP 579 for forms 3 and
	''' 4, BS 7910 otherwise). Fracture files get the details as five separate fields and fatigue
	''' files as one comma-joined quoted string, so the field count differs between the two.
	''' </summary>
	Private Sub WriteBatchHeader(ByVal iFNum As Short, ByVal fLine As Single)

		Dim sSection, sFlaw, sOrient, sLocation As String

		' open the ftg file and write the header, section, flaw, orient and location
		Dim sMainName As String
		sMainName = modGlobalVars.gsTitle

		WriteLine(iFNum, sMainName)

		If gclsFracTab.mbFracture Then
			If giFracForm = 0 Then
				WriteLine(iFNum, "BS 7910 Level 2A")

			ElseIf giFracForm = 1 Then
				WriteLine(iFNum, "BS 7910 Level 2B")

			ElseIf giFracForm = 3 Then
				WriteLine(iFNum, "API RP 579 Level 3A")

			ElseIf giFracForm = 4 Then
				WriteLine(iFNum, "API RP 579 Level 3B")

			Else
				WriteLine(iFNum, "CSA Z662-03 Annex K")
			End If
		Else
			If giFracForm = 3 Or giFracForm = 4 Then
				WriteLine(iFNum, "API RP 579 Fatigue Analysis")
			Else
				WriteLine(iFNum, "BS 7910 Fatigue Analysis")
			End If
		End If
		sSection = GetBSection(fLine)
		sOrient = GetBOrient(fLine)
		sFlaw = GetBFlaw(fLine)
		sLocation = GetBLoc(fLine)

		If gclsFracTab.mbFracture Then
			WriteLine(iFNum, "Case Details - ", sSection, sOrient, sFlaw, sLocation)
		Else
			WriteLine(iFNum, "Case Details - " & sSection & ", " & sOrient & ", " & sFlaw & ", " & sLocation)
		End If

	End Sub
	''' <summary>
	''' Writes loading lines for curved-shell surface flaws only. Load type 1 is pressure only. Type
	''' 2 adds the inner/outer line, with codes other than 1 and 2 written as N/A. Other load types
	''' write nothing.
	''' </summary>
	Private Sub WriteInOut(ByVal iFNum As Short, ByVal fLine As Single)
		Dim iLine As Integer

		iLine = CInt(fLine)
		If gutBatch(iLine).iSectionType = 1 And gutBatch(iLine).iFlawType = 1 Then
			If gutBatch(iLine).iCSLoadType = 1 Then
				WriteLine(iFNum, "Internal Pressure Loading Only")


			ElseIf gutBatch(iLine).iCSLoadType = 2 Then
				WriteLine(iFNum, "Internal Pressure and Mechanical Loading")


				If gutBatch(iLine).iCSInOut = 1 Then
					WriteLine(iFNum, "Inner surface flaw")

				ElseIf gutBatch(iLine).iCSInOut = 2 Then
					WriteLine(iFNum, "Outer surface flaw")

				Else
					WriteLine(iFNum, "Inner/Outer surface flaw: N/A")

				End If
			End If
		End If
	End Sub
	''' <summary>
	''' The cyclic-load unit follows the spectrum type (0 pressure, 1 stress, 2 force, 3 moment) and
	''' iFTGUnits, where 0 is metric. A spectrum type outside 0 to 3 leaves the second field empty.
	''' The Metric/Imperial label comes from the case's iUnits, where 1 is metric.
	''' </summary>
	Private Sub WriteBatchUnits(ByVal iFNum As Short, ByVal fLine As Single)
		Dim sUnits As String = ""

		' get the stress/pressure units
		If gclsFtgTab.iSPMType = 0 Then
			If gclsFtgTab.iFTGUnits = 0 Then
				sUnits = "kPa"
			Else
				sUnits = "psi"
			End If
		ElseIf gclsFtgTab.iSPMType = 1 Then
			If gclsFtgTab.iFTGUnits = 0 Then
				sUnits = "MPa"
			Else
				sUnits = "psi"
			End If
		ElseIf gclsFtgTab.iSPMType = 2 Then
			If gclsFtgTab.iFTGUnits = 0 Then
				sUnits = "N"
			Else
				sUnits = "lbf"
			End If

		ElseIf gclsFtgTab.iSPMType = 3 Then
			If gclsFtgTab.iFTGUnits = 0 Then
				sUnits = "N-mm"
			Else
				sUnits = "lbf-in"
			End If
		End If


		' write the units
		If gutBatch(CInt(fLine)).iUnits = 1 Then
			WriteLine(iFNum, "Units = Metric", sUnits)
		Else
			WriteLine(iFNum, "Units = Imperial", sUnits)
		End If
	End Sub

	''' <summary>
	''' Writes the surface-flaw length class, one geometry line and the placeholder weld lines. The
	''' diameter, width label and field count follow gclsFtgTab's section type, while flaw sizes
	''' follow gutBatch, so both must describe the same case. Sizes use two decimals for metric and
	''' three for imperial; diameter, thickness and width go through CStr unformatted.
	''' </summary>
	Private Sub WriteFTGGeometry(ByVal iFNum As Short, ByVal fLine As Single)
		Dim sGeoLine As String
		Dim sLayoutFormat As String = "###0.00"
		Dim sPipeDiam As String = ""
		Dim sThickness As String
		Dim sPlateWidth As String = ""
		Dim iLineNum As Integer

		iLineNum = CInt(fLine)

		If gclsFtgTab.iFlawType = 1 Then
			If gclsFtgTab.iFlawLen = 1 Then
				WriteLine(iFNum, "Short Surface Flaw")
			Else
				WriteLine(iFNum, "Long Surface Flaw")
			End If
		Else
			WriteLine(iFNum, "Short/Long Surface N/A")
		End If

		' write the case geomewtry
		If gutBatch(iLineNum).iUnits = 1 Then
			sGeoLine = "Geometry (mm) - "
			sLayoutFormat = "###0.00"
		Else
			sGeoLine = "Geometry (in) - "
			sLayoutFormat = "###0.000"
		End If

		If gutBatch(iLineNum).iSectionType = 1 Then
			sPipeDiam = "Pipe Diameter = " & CStr(gutBatch(iLineNum).fDiameter)
		End If

		sThickness = "Wall Thickness = " & CStr(gutBatch(iLineNum).fThickness)

		' The same fPlateWidth value is labelled plate width on a flat plate, cylinder length for
		' orientation 1 and circumferential length otherwise.
		If gclsFtgTab.iSectionType = 2 Then
			sPlateWidth = "Plate Width = " & CStr(gutBatch(iLineNum).fPlateWidth)
		ElseIf gclsFtgTab.iFlawOrientation = 1 Then
			sPlateWidth = "Cylinder Length = " & CStr(gutBatch(iLineNum).fPlateWidth)
		Else
			sPlateWidth = "Circumferential Length = " & CStr(gutBatch(iLineNum).fPlateWidth)
		End If

		' Surface flaws print depth a and length 2c, through flaws length 2a, and embedded flaws
		' width 2a, length 2c and depth p. Every other flaw type takes the edge-flaw form with
		' length a.
		If gutBatch(iLineNum).iFlawType = 1 Then
			sGeoLine = sGeoLine & "Depth a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat) & ", Length 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat)
		ElseIf gutBatch(iLineNum).iFlawType = 2 Then
			sGeoLine = sGeoLine & "Depth = t, Length 2a = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat)
		ElseIf gutBatch(iLineNum).iFlawType = 3 Then
			sGeoLine = sGeoLine & "Width 2a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat) & ", Length 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat) & ", Flaw depth p = " & gutBatch(iLineNum).fFlawDepth.ToString(sLayoutFormat)
		Else
			sGeoLine = sGeoLine & "Depth = t, Length a = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat)
		End If


		If gclsFtgTab.iSectionType = 1 Then
			' Curved shells add the diameter as a fourth field.
			WriteLine(iFNum, sGeoLine, sPipeDiam, sThickness, sPlateWidth)
		Else
			WriteLine(iFNum, sGeoLine, sThickness, sPlateWidth)
		End If


		' phantom items to match FMT file
		WriteLine(iFNum, "Partial Penetration Weld: N/A")
		' The weld width line appears only for a curved-shell weld-toe case (location 3), and then
		' with N/A.
		If gclsFtgTab.iSectionType = 1 And gclsFtgTab.iFlawLocation = 3 Then
			WriteLine(iFNum, "Weld Width = N/A")
		End If

	End Sub
	''' <summary>
	''' Writes material constants: m with two decimals, C in scientific form (3e-13 becomes
	''' "3.00E-13") and strengths with group separators and no decimals, so 52000 prints as
	''' "52,000". A bi-linear material adds its second-segment constants and the Delta K transition.
	''' </summary>
	Private Sub WriteFTGMat(ByVal iFNum As Short, ByVal fLine As Single)

		WriteLine(iFNum, "Material = " & gutBatch(CInt(fLine)).sMatName & ", m = " & gutBatch(CInt(fLine)).dm.ToString("#0.00") & ", C = " & gutBatch(CInt(fLine)).dCbatch.ToString("0.00E+00") & ", YS = " & gutBatch(CInt(fLine)).fYS.ToString("###,0") & ", UTS = " & gclsFtgTab.fUTS.ToString("###,0"))

		If gclsFtgTab.bMtlLinear Then
			WriteLine(iFNum, "Linear material")
		Else
			WriteLine(iFNum, "Bi-Linear material: m2 = " & gutBatch(CInt(fLine)).dm2.ToString("#0.00") & ", C2 = " & gutBatch(CInt(fLine)).dC2batch.ToString("0.00E+00") & ", Delta K Transition = " & gutBatch(CInt(fLine)).dDeltaK.ToString("###0"))
		End If

	End Sub

	''' <summary>
	''' Writes the spectrum file name with the unit text held by the shared fatigue table.
	''' </summary>
	Private Sub WriteSpm(ByVal iFNum As Short, ByVal fLine As Single, ByVal bFtgFile As Boolean)

		' write the name of the SPM file
		Dim sCyclicFile As String
		sCyclicFile = gutBatch(CInt(fLine)).sSpmFile
		WriteLine(iFNum, "Spectrum file (" & gclsFtgTab.sUnits & ") = " & sCyclicFile)

	End Sub
	''' <summary>
	''' Writes the cyclic-load unit line, the loading-type and surface lines, then the two transfer
	''' functions. A flat plate gets N/A for both lines. On a curved shell the lines depend on flaw
	''' type, and an edge flaw (type 4) writes neither.
	''' </summary>
	Private Sub WriteStress(ByVal iFNum As Short, ByVal fLine As Single)
		' get the units line
		Dim sMemBend, sStressCon As String
		Dim sUnitsLine As String = ""

		sStressCon = ""
		sMemBend = ""

		If gclsFtgTab.iSPMType = 0 Then			 'case pressure only

			If gutBatch(CInt(fLine)).iUnits = 1 Then
				sUnitsLine = "Cyclic Loading Units: Pressure (kPa)"
			Else
				sUnitsLine = "Cyclic Loading Units: Pressure (psi)"
			End If

		ElseIf gclsFtgTab.iSPMType = 1 Then 'case mem & bend 

			If gutBatch(CInt(fLine)).iUnits = 1 Then
				sUnitsLine = "Cyclic Loading Units: Stress (MPa)"
			Else
				sUnitsLine = "Cyclic Loading Units: Stress (psi)"
			End If

		ElseIf gclsFtgTab.iSPMType = 2 Then 'case axial force only

			If gutBatch(CInt(fLine)).iUnits = 1 Then
				sUnitsLine = "Cyclic Loading Units: Force (N)"
			Else
				sUnitsLine = "Cyclic Loading Units: Force (lbf)"
			End If

		ElseIf gclsFtgTab.iSPMType = 3 Then 'case bending only 

			If gutBatch(CInt(fLine)).iUnits = 1 Then
				sUnitsLine = "Cyclic Loading Units: Moment (N-mm)"
			Else
				sUnitsLine = "Cyclic Loading Units: Moment (lbf-in)"
			End If
		Else
			sUnitsLine = "Cyclic Loading Units: Not defined"

		End If

		Dim iSectionType As Short
		iSectionType = gutBatch(CInt(fLine)).iSectionType
		WriteLine(iFNum, sUnitsLine)

		If iSectionType = 2 Then
			WriteLine(iFNum, "Loading Type: N/A")

			WriteLine(iFNum, "Surface: N/A")
		Else
			If (gutBatch(CInt(fLine)).iFlawType = 1) Then
				' Loading type
				If (gutBatch(CInt(fLine)).iCSLoadType = 1) Then
					WriteLine(iFNum, "Loading Type: Internal Pressure Only")
					WriteLine(iFNum, "Surface: N/A")

				Else
					WriteLine(iFNum, "Loading Type: Internal Pressure and Mechanical")

					'Surface
					If (gutBatch(CInt(fLine)).iCSInOut = 1) Then
						WriteLine(iFNum, "Surface: Inner")

					Else
						WriteLine(iFNum, "Surface: Outer")

					End If
				End If
			ElseIf (gutBatch(CInt(fLine)).iFlawType = 2) Then
				'Loading type
				WriteLine(iFNum, "Loading Type: Internal Pressure and Mechanical")

				'surface
				WriteLine(iFNum, "Surface: N/A")

			ElseIf (gutBatch(CInt(fLine)).iFlawType = 3) Then
				'Loading type
				If (gutBatch(CInt(fLine)).iCSLoadType = 1) Then
					WriteLine(iFNum, "Loading Type: Internal Pressure Only")

				Else
					WriteLine(iFNum, "Loading Type: Internal Pressure and Mechanical")

				End If
				'surface
				WriteLine(iFNum, "Surface: N/A")

			End If
		End If


		' Write Transfer functions

		' header for table section
		WriteLine(iFNum, "Transfer Function: User Input")



		' header for stress transfer function
		Dim sM As String
		' Math.Round to two decimals with ties to even, so 0.125 gives 0.12.
		sM = "Membrane Stress Transfer Function: " & Math.Round(gutBatch(CInt(fLine)).fMemTF, 2).ToString
		WriteLine(iFNum, sM)

		' header for strain transfer funciton
		sM = "Bending Stress Transfer Function: " & Math.Round(gutBatch(CInt(fLine)).fBendTF, 2).ToString
		WriteLine(iFNum, sM)


	End Sub
	''' <summary>
	''' Writes the analysis limits and the option groups in a fixed order: growth threshold,
	''' retardation, stress concentration factors, pressure or proof test, then the randomisation
	''' line. Each of the four groups writes N/A when its flag is off, so the line count varies with
	''' the options.
	''' </summary>
	Private Sub WriteChkBoxes(ByVal iFNum As Short, ByVal fLine As Single)
		Dim sUnits As String
		Dim sCaption1 As String
		Dim iLine As Integer

		' set the various labels used in the growth threshold request line
		If gclsFtgTab.iFTGUnits = 0 Then
			sUnits = "MPa"
		Else
			sUnits = "psi"
		End If

		If gclsFtgTab.iSectionType = 1 Then
			sCaption1 = "Pressure"
		Else
			sCaption1 = "Stress"
		End If

		iLine = CInt(fLine)

		' write the time/depth limit
		WriteLine(iFNum, "Analysis Limits: Depth to Thickness = " & gutBatch(iLine).fGeoLmt & "%, Analysis End Time = " & gutBatch(iLine).fTimeLmt & " years")


		'determine if the If DK threshold is used 
		If gutBatch(iLine).iDKThresh = 1 Then

			' determine which threshold value is used
			If gclsFtgTab.iThreshCalc = 1 Then		   ' BS 7910
				WriteLine(iFNum, "Growth Threshold: BS7910 Equation")

				' The mean value uses the fatigue table's unit text, while the secondary stresses
				' use the MPa/psi label chosen above.
				WriteLine(iFNum, "Mean " & sCaption1 & "(" & gclsFtgTab.sUnits & ") = " & gutBatch(iLine).fMeanStress)

				WriteLine(iFNum, "Secondary Membrame, Qm (" & sUnits & ") = " & gutBatch(iLine).fSecMem)

				WriteLine(iFNum, "Secondary Bending, Qb (" & sUnits & ") = " & gutBatch(iLine).fSecBend)

			Else
				WriteLine(iFNum, "Growth Threshold: Manual Threshold Limit Value")

				If gclsFtgTab.iFTGUnits = 0 Then
					' In manual mode the threshold value is read from fMeanStress, the same field
					' the BS 7910 branch writes as the mean stress.
					WriteLine(iFNum, "Growth Threshold (MPa-mm^0.5) = " & gutBatch(iLine).fMeanStress)
				Else
					WriteLine(iFNum, "Growth Threshold (psi-in^0.5) = " & gutBatch(iLine).fMeanStress)
				End If
			End If

		Else
			'threshold not important - just write N/A
			WriteLine(iFNum, "Growth Threshold: N/A")

		End If

		'determine if Crack Retardation is used 
		If gutBatch(iLine).iFtgRetard = 1 Then

			WriteLine(iFNum, "Crack Retardation:")

			WriteLine(iFNum, "Mean Membrane: " & gutBatch(iLine).fRtdMeanMem.ToString & " " & sUnits)

			WriteLine(iFNum, "Mean Bending: " & gutBatch(iLine).fRtdMeanBend.ToString & " " & sUnits)

			' iRtdLdEvent 0 applies retardation to all load events; any other value applies it to
			' infrequent events only.
			If gutBatch(iLine).iRtdLdEvent = 0 Then		 ' All Load events
				WriteLine(iFNum, "Apply Retardation to All Load Events")

			Else '(only infrequent events
				WriteLine(iFNum, "Apply Retardation to Infrequent Events Only")

			End If
			WriteLine(iFNum, "Retardation Parameter: " & gutBatch(iLine).fRtdParam)


		Else
			'Crack Retardation not used - just write N/A
			WriteLine(iFNum, "Crack Retardation: N/A")

		End If

		'determine if a stress intensity factor used or N/A and write the header line
		If gutBatch(iLine).iSCF = 1 Then

			' A surface flaw at a weld toe (location 3) also writes the four Mk factors.
			If gclsFtgTab.iFlawType = 1 And gclsFtgTab.iFlawLocation = 3 Then

				WriteLine(iFNum, "Stress Concentration Factors:   Mkm(0deg)=" & gclsFtgTab.fMkmSurface & ",   Mkb(0deg)=" & gclsFtgTab.fMkbSurface & ",   Mkm(90deg)=" & gclsFtgTab.fMkmDeep & ",   Mkb(90deg)=" & gclsFtgTab.fMkbDeep & ",   ktm=" & gclsFtgTab.f_ktm & ",   ktb=" & gclsFtgTab.f_ktb & ",   km=" & gclsFtgTab.f_km)

			Else
				WriteLine(iFNum, "Stress Concentration Factors:   ktm=" & gclsFtgTab.f_ktm & ",   ktb=" & gclsFtgTab.f_ktb & ",   km=" & gclsFtgTab.f_km)


			End If

		Else
			' stress concentration not used - just write N/A
			WriteLine(iFNum, "Stress Concentration Factors: N/A")

		End If

		'determine if Pressure testing used  or N/A and if so write the relavent data
		' using the stress conversion factor to convert the stress values back to pressure
		If gutBatch(iLine).fExFreq <> 0 Then

			' A nonzero test frequency enables this line. Curved shells call it a pressure test
			' and flat plates a proof load test.
			If gclsFtgTab.iSectionType = 1 Then
				WriteLine(iFNum, "Pressure Test: " & gutBatch(iLine).fExPrange & " " & gclsFtgTab.sUnits & " - " & gutBatch(iLine).fExFreq & " cycle(s) every " & gutBatch(iLine).fExTime & " years")

			Else
				WriteLine(iFNum, "Proof Load Test: " & gutBatch(iLine).fExPrange & " " & gclsFtgTab.sUnits & " - " & gutBatch(iLine).fExFreq & " cycle(s) every " & gutBatch(iLine).fExTime & " years")

			End If
		Else
			WriteLine(iFNum, "Pressure (Load) Test: N/A")

		End If

		' write the spectrum file not randomized
		WriteLine(iFNum, "Spectrum File NOT Randomized")

	End Sub
	''' <summary>
	''' Writes the final flaw size, life and cycles. Sizes round to two decimals for metric and
	''' three for imperial. Life, stored in days, rounds to three decimals under one year and one
	''' decimal otherwise, so 200 days gives 0.548 and 3650 gives 10.
	''' </summary>
	Private Sub WriteFTGResults(ByVal iFNum As Short, ByVal fLine As Single)

		Dim iLineFormat As Short
		Dim sUnitLbl As String
		Dim iLifeDec As Short

		Dim fWallThick As Single

		With gclsFtgTab
			fWallThick = .fWallThickForm

			' set the fomatting parameters
			If gutBatch(CInt(fLine)).iUnits = 1 Then
				sUnitLbl = "(mm)"
				iLineFormat = 2
			Else
				sUnitLbl = "(in)"
				iLineFormat = 3
			End If
			' The years test reads mfCnt before the possible decrement below.
			If .mfLife(.mfCnt) / 365 < 1 Then
				iLifeDec = 3
			Else
				iLifeDec = 1
			End If


			' write the time/depth limit
			If .iEmbedSurfIndex <> 0 Then
				' Written when the embedded flaw broke through; iEmbedSurfIndex is the growth step
				' of that change, and its sizes are doubled to full width and length.
				WriteLine(iFNum, "The Embedded flaw became a surface flaw at Time (yrs) = " & (Math.Round(.mfLife(.iEmbedSurfIndex) / 365, iLifeDec)) & " yrs , Width, 2a = " & (Math.Round(2 * .md_aDepth(.iEmbedSurfIndex), iLineFormat)) & " " & sUnitLbl & ", Length, 2c = " & (Math.Round(2 * .md_cLength(.iEmbedSurfIndex), iLineFormat)) & " " & sUnitLbl)
			End If

			WriteLine(iFNum, "Results " & sUnitLbl & ":")

			' Need to trap  Error when mfcnt-1 is not a valid subscript
			' if the spectrum is repeated
			If .msBatchQA = "" Then

				' A zero life at mfCnt means the last slot was not filled, so the shared count is
				' stepped back. The change stays in gclsFtgTab for later readers of mfCnt.
				If .mfLife(.mfCnt) = 0 Then
					.mfCnt = .mfCnt - 1
				End If


				'Determine final depth and full length
				If .iFlawType = 1 Then
					WriteLine(iFNum, "af, 2cf, Life (years), Cycles")

					WriteLine(iFNum, Math.Round(.md_aDepth(.mfCnt), iLineFormat), Math.Round(2 * .md_cLength(.mfCnt), iLineFormat), Math.Round((.mfLife(.mfCnt) / 365), iLifeDec), .mfCycles(.mfCnt))

				ElseIf .iFlawType = 2 Then

					WriteLine(iFNum, "t, 2af, Life (years), Cycles")

					WriteLine(iFNum, Math.Round(fWallThick, iLineFormat), Math.Round(2 * .md_cLength(.mfCnt), iLineFormat), Math.Round(.mfLife(.mfCnt) / 365, iLifeDec), .mfCycles(.mfCnt))

				ElseIf .iFlawType = 3 Then
					WriteLine(iFNum, "2af, 2cf, Life (years), Cycles")

					WriteLine(iFNum, Math.Round(2 * .md_aDepth(.mfCnt), iLineFormat), Math.Round(2 * .md_cLength(.mfCnt), iLineFormat), Math.Round(.mfLife(.mfCnt) / 365, iLifeDec), .mfCycles(.mfCnt))

				ElseIf .iFlawType = 4 Then
					WriteLine(iFNum, "t, af, Life (years), Cycles")

					WriteLine(iFNum, Math.Round(fWallThick, iLineFormat), Math.Round(.md_cLength(.mfCnt), iLineFormat), Math.Round(.mfLife(.mfCnt) / 365, iLifeDec), .mfCycles(.mfCnt))
				End If
			Else
				' With a QA message the row uses surface-flaw labels whatever the flaw type, and
				' the QA text takes the cycles column.
				WriteLine(iFNum, "af, 2cf, Life (years), Cycles")

				WriteLine(iFNum, Math.Round(.md_aDepth(.mfCnt), iLineFormat), Math.Round(2 * .md_cLength(.mfCnt), iLineFormat), Math.Round(.mfLife(.mfCnt) / 365, iLifeDec), .msBatchQA)

			End If

		End With


	End Sub

	''' <summary>
	''' Writes one .cgd case to an open file. It uses the same sections as SaveBatchFTG, except for
	''' the multi-line geometry and the full growth history in place of one final row. On Error GoTo
	''' L0 stops at the first failing section.
	''' </summary>
	Public Sub SaveBatchCGD(ByVal iFNum As Short, ByVal fLine As Single)

		On Error GoTo L0

		' write the input parameter
		WriteBatchHeader(iFNum, fLine)

		' write the inner/outer option for pc
		WriteInOut(iFNum, fLine)

		' write the units
		WriteBatchUnits(iFNum, fLine)

		' write the case geometry parameters
		WriteCGDGeo(iFNum, fLine)

		' write the case geometry parameters
		WriteFTGMat(iFNum, fLine)

		' write filename to be created
		WriteSpm(iFNum, fLine, False)

		' write the stress option
		WriteStress(iFNum, fLine)

		' write the check box data
		WriteChkBoxes(iFNum, fLine)

		' write header for Ftg Results
		WriteFTGCgdResults(iFNum, fLine)

L0:
	End Sub

	''' <summary>
	''' Writes the geometry one item per line. Unlike WriteFTGGeometry, the weld width line tests
	''' gutBatch's flaw type and location and prints fFlawDepth, and the thickness is formatted.
	''' </summary>
	Private Sub WriteCGDGeo(ByVal iFNum As Short, ByVal fLine As Single)
		Dim sGeoLine As String
		Dim sLayoutFormat As String
		Dim iLineNum As Integer

		' write the case geomewtry
		iLineNum = CInt(fLine)

		If gutBatch(iLineNum).iUnits = 1 Then

			sGeoLine = "Geometry (mm):"
			sLayoutFormat = "###0.00"
		Else
			sGeoLine = "Geometry (in):"
			sLayoutFormat = "###0.000"
		End If

		WriteLine(iFNum, sGeoLine)

		If gclsFtgTab.iFlawType = 1 Then
			If gclsFtgTab.iFlawLen = 1 Then
				WriteLine(iFNum, "Short Surface Flaw")
			Else
				WriteLine(iFNum, "Long Surface Flaw")
			End If
		Else
			WriteLine(iFNum, "Short/Long Surface N/A")
		End If


		If gutBatch(iLineNum).iFlawType = 1 Then
			WriteLine(iFNum, "Depth a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat), "Length 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
		ElseIf gutBatch(iLineNum).iFlawType = 2 Then
			WriteLine(iFNum, "Depth = t", " Length 2a = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
		ElseIf gutBatch(iLineNum).iFlawType = 3 Then
			WriteLine(iFNum, "Width 2a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat), "Length 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat), " Flaw depth p = " & gutBatch(iLineNum).fFlawDepth.ToString(sLayoutFormat))
		Else
			WriteLine(iFNum, "Depth = t", " Length a = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
		End If

		If gutBatch(iLineNum).iSectionType = 1 Then
			WriteLine(iFNum, "Pipe Diameter = " & CStr(gutBatch(iLineNum).fDiameter))
		End If

		WriteLine(iFNum, "Wall Thickness = " & gutBatch(iLineNum).fThickness.ToString(sLayoutFormat))

		If gclsFtgTab.iSectionType = 2 Then
			WriteLine(iFNum, "Plate Width = " & CStr(gutBatch(iLineNum).fPlateWidth))
		ElseIf gclsFtgTab.iFlawOrientation = 1 Then
			WriteLine(iFNum, "Cylinder Length = " & CStr(gutBatch(iLineNum).fPlateWidth))
		Else
			WriteLine(iFNum, "Circumferential Length = " & CStr(gutBatch(iLineNum).fPlateWidth))
		End If

		WriteLine(iFNum, "Partial Penetration Weld: N/A")

		If gutBatch(iLineNum).iFlawType = 1 And gutBatch(iLineNum).iLocation = 3 Then
			WriteLine(iFNum, "Weld Width = " & gutBatch(iLineNum).fFlawDepth.ToString(sLayoutFormat))
		End If

	End Sub

	''' <summary>
	''' Writes the maximum load, the chart title, column labels and one row per growth step, with
	''' life in days rather than years. A "psi" unit could be pressure or stress, so iLoadTypeFtg
	''' decides: 0 gives pressure and 1 gives stress. Sizes and life are rounded to six and three
	''' decimals, and the SIF columns come from rows 1 and 2 of mfSIFArr.
	''' </summary>
	Private Sub WriteFTGCgdResults(ByVal iFNum As Short, ByVal fLine As Single)
		'writes a header  used to label the the columns
		'writes all the data arrays line by line
		Dim iLineNum As Integer
		Dim iLineCnt As Integer

		With gclsFtgTab

			If LCase(.sSpmFileUnits) = "kpa" Or (LCase(.sSpmFileUnits) = "psi" And .iLoadTypeFtg = 0) Then
				WriteLine(iFNum, "Maximum Pressure = " & CStr(Math.Round(.fMaxPressureForm, 1)))


			ElseIf LCase(.sSpmFileUnits) = "mpa" Or (LCase(.sSpmFileUnits) = "psi" And .iLoadTypeFtg = 1) Then
				WriteLine(iFNum, "Maximum Stress = " & CStr(Math.Round(.fMaxPressureForm, 1)))

			ElseIf LCase(.sSpmFileUnits) = "n" Or LCase(.sSpmFileUnits) = "lbf" Then	   ' load
				WriteLine(iFNum, "Maximum Load = " & CStr(Math.Round(.fMaxPressureForm, 1)))

			ElseIf LCase(.sSpmFileUnits) = "n-mm" Or LCase(.sSpmFileUnits) = "lbf-in" Then	 ' moment 
				WriteLine(iFNum, "Maximum Moment = " & CStr(Math.Round(.fMaxPressureForm, 1)))

			End If

			WriteLine(iFNum, "Chart Title: ", "Fatigue Flaw Growth")

			WriteLine(iFNum, "Result:")

			If .iFlawType = 1 Then							  'surface flaw
				WriteLine(iFNum, "a, 2c, Life (days), Cycles, SIF(surface), SIF(deepest)")

			ElseIf .iFlawType = 2 Then						 'through flaw
				If gutBatch(CInt(fLine)).iSectionType = 1 Then
					WriteLine(iFNum, "t, 2a, Life (days), Cycles, SIF(inner), SIF(outer)")

				Else
					WriteLine(iFNum, "t, 2a, Life (days), Cycles, SIF(surface), SIF(N/A)")

				End If
			ElseIf .iFlawType = 3 Then						 'wide surface flaw
				WriteLine(iFNum, "2a, 2c, Life (days), Cycles, SIF(0 degree), SIF(90 degree)")

			Else											  ' edge flaw
				WriteLine(iFNum, "t, a, Life (days), Cycles, SIF(surface), SIF(N/A)")

			End If

			iLineNum = CInt(.mfCnt)

			' A zero count with a non-empty depth array writes every stored step, so a length of
			' 51 gives rows 1 to 50. Rows start at 1, so index 0 is not written, and a zero count
			' with an empty array writes no rows.
			If iLineNum = 0 And .md_aDepth.Length > 0 Then
				iLineNum = .md_aDepth.Length - 1
			End If


			For iLineCnt = 1 To iLineNum

				If .iFlawType = 1 Then							  'surface flaw
					WriteLine(iFNum, Math.Round(.md_aDepth(iLineCnt), 6), Math.Round(2 * .md_cLength(iLineCnt), 6), Math.Round(.mfLife(iLineCnt), 3), .mfCycles(iLineCnt), .mfSIFArr(1, iLineCnt), .mfSIFArr(2, iLineCnt))

				ElseIf .iFlawType = 2 Then						 'through flaw
					WriteLine(iFNum, .fWallThickForm, Math.Round(2 * .md_cLength(iLineCnt), 6), Math.Round(.mfLife(iLineCnt), 3), .mfCycles(iLineCnt), .mfSIFArr(1, iLineCnt), .mfSIFArr(2, iLineCnt))

				ElseIf .iFlawType = 3 Then						 'wide surface flaw
					WriteLine(iFNum, Math.Round(2 * .md_aDepth(iLineCnt), 6), Math.Round(2 * .md_cLength(iLineCnt), 6), Math.Round(.mfLife(iLineCnt), 3), .mfCycles(iLineCnt), .mfSIFArr(1, iLineCnt), .mfSIFArr(2, iLineCnt))

				ElseIf .iFlawType = 4 Then						 'edge flaw
					WriteLine(iFNum, .fWallThickForm, Math.Round(.md_cLength(iLineCnt), 6), Math.Round(.mfLife(iLineCnt), 3), .mfCycles(iLineCnt), .mfSIFArr(1, iLineCnt), .mfSIFArr(2, iLineCnt))

				End If

			Next iLineCnt

		End With

	End Sub
#End Region

#Region "Write NG18 batch data"
	''' <summary>
	''' Writes one NG18 case to an open file: header, units, geometry, material and pressures, then
	''' either the failure table or, when the batch type combo is at index 4, the critical-size
	''' grid. The Try block discards exceptions, so a failing section cuts the file short silently.
	''' The cancel button caption is set to "Exit" after a successful write.
	''' </summary>
	Public Sub SaveBatchNG18(ByVal iFNum As Short, ByVal fLine As Single)
		' writes the data used in the NG18 prci
		'creep file used for S-N creep/fatigue
		'write header data

		Try


			WriteNG18Header(iFNum, fLine)

			' write the units
			WriteBatchUnits(iFNum, fLine)

			' Write the Geometry 
			WriteNG18Geo(iFNum, fLine)

			' write the material properties
			WriteNG18Mtl(iFNum, fLine)

			' write the pressure data
			WriteNG18Stress(iFNum)

			' write the table data
			If frmBatch.cboBatchType.SelectedIndex <> 4 Then
				WriteNG18Results(iFNum)
			Else
				SaveNG18CriticalBatch(iFNum)
			End If

			' change the EXIT button to FINISH
			frmBatch.cmdCancel.Text = "Exit"
		Catch ex As Exception
		End Try
	End Sub

	Private Sub WriteNG18Header(ByVal iFNum As Short, ByVal fLine As Single)
		WriteLine(iFNum, frmMain.Text)

		' Formulation 3 is labelled PRCI NG18 and every other value modified Ln-Secant. The case
		' details that follow are fixed text.
		If gutBatch(CInt(fLine)).iFormulation = 3 Then		   'creep equation based on batch anlaysis formulation
			WriteLine(iFNum, "PRCI NG18")
		Else
			WriteLine(iFNum, "MODIFIED LN-SECANT")
		End If

		WriteLine(iFNum, "Case Details - ", "Curved Shell", "Axial", "Surface", "Location Unspecified")

	End Sub
	''' <summary>
	''' iBatchSelect 1 writes the initial flaw size, 2 writes the .cgd path stored by
	''' GetBatchOpenFile, and other values write a critical-sizes heading.
	''' </summary>
	Private Sub WriteNG18Geo(ByVal iFNum As Short, ByVal fLine As Single)
		Dim sLayoutFormat As String
		Dim iLineNum As Integer

		iLineNum = CInt(fLine)
		If gutBatch(iLineNum).iUnits = 1 Then
			WriteLine(iFNum, "Geometry (mm):")
			sLayoutFormat = "###0.00"
		Else
			WriteLine(iFNum, "Geometry (in):")
			sLayoutFormat = "###0.000"
		End If

		WriteLine(iFNum, "Pipe Diameter = " & CStr(gutBatch(iLineNum).fDiameter))
		WriteLine(iFNum, "Wall Thickness = " & gutBatch(iLineNum).fThickness.ToString(sLayoutFormat))
		If gclsBatch.iBatchSelect = 1 Then
			WriteLine(iFNum, "Depth, a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat), "Length, 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
		ElseIf gclsBatch.iBatchSelect = 2 Then
			WriteLine(iFNum, "*.cgd File - ", gclsBatch.sFracCGDFile)
		Else
			WriteLine(iFNum, "Critical Flaw Sizes")

		End If
	End Sub

	Private Sub WriteNG18Mtl(ByVal iFNum As Short, ByVal fLine As Single)
		Dim iLine As Integer

		' material data for the formation of the FTG creep file for S-N creep/fatigue

		iLine = CInt(fLine)
		WriteLine(iFNum, "Base Metal Material = " & gutBatch(iLine).sMatName)

		If gutBatch(iLine).iUnits = 1 Then
			WriteLine(iFNum, "Yield Strength (MPa) = " & CStr(gutBatch(iLine).fYS), "Ultimate Strength (MPa) = " & CStr(gutBatch(iLine).fUTS), "CVN (J) = " & CStr(gutBatch(iLine).fCVN))
		Else
			WriteLine(iFNum, "Yield Strength (psi) = " & CStr(gutBatch(iLine).fYS), "Ultimate Strength (psi) = " & CStr(gutBatch(iLine).fUTS), "CVN (ft-lb) = " & CStr(gutBatch(iLine).fCVN))
		End If
	End Sub


	''' <summary>
	''' Pressure lines are written when a batch mode is set and the critical-size grid is not
	''' selected. SMYS comes from row 11 of mfNG18FailPCrit when iBatchSelect &gt; 1 and
	''' iFracGeoOpts = 2. The limiting length rounds to two decimals for metric and three for
	''' imperial, with iFRACUnits 0 as metric.
	''' </summary>
	Private Sub WriteNG18Stress(ByVal iFNum As Short)
		Dim iUnitDec As Short
		Dim sUnits As String
		If gclsBatch.iBatchSelect > 0 And frmBatch.cboBatchType.SelectedIndex <> 4 Then

			If gclsFracTab.iFRACUnits = 0 Then
				sUnits = "(kPa)"
			Else
				sUnits = "(psi)"
			End If

			' write the sensitivity to internal pressure and strain
			WriteLine(iFNum, "Internal Pressure " & sUnits & " = " & Math.Round(gclsFracTab.fMaxPressureForm, 1))
			WriteLine(iFNum, "Failure Pressure " & sUnits & " = " & Math.Round(gclsFracTab.mfNG18FinFailP, 0))
			WriteLine(iFNum, "Rupture Above " & sUnits & " = " & Math.Round(gclsFracTab.mfNG18RuptureP, 0))
		End If

		'write the yield strength
		If gclsBatch.iBatchSelect > 1 Then
			If gclsFracTab.iFracGeoOpts = 2 Then
				WriteLine(iFNum, "SMYS = " & Math.Round(gclsFracTab.mfNG18FailPCrit(11, 1), 1))
			End If
		End If

		'write the Limiting Crack Length
		If gclsFracTab.iFRACUnits = 0 Then
			sUnits = " mm"
			iUnitDec = 2
		Else
			sUnits = " in"
			iUnitDec = 3
		End If

		WriteLine(iFNum, "The failure is flow stress dependent at lengths less than " & Math.Round(gclsFracTab.mfNG18DependFail, iUnitDec) & sUnits)

	End Sub

	''' <summary>
	''' With no QA message, option 1 writes the failure row. Then nine rows pair a/t from 0.1 to 0.9
	''' with the critical length from mfNG182c. "/" is floating-point division, so iLoop = 3 gives
	''' 0.3.
	''' </summary>
	Private Sub WriteNG18Results(ByVal iFNum As Short)

		' write the table data
		Dim sUnitLbl As String
		Dim iFormat As Short
		Dim iLoop As Short

		If gclsFracTab.iFRACUnits = 0 Then
			sUnitLbl = " mm"
		Else
			sUnitLbl = " in"
		End If
		If gclsBatch.iBatchSelect > 0 Then

			If gclsFracTab.iFRACUnits = 0 Then
				iFormat = 2
			Else
				iFormat = 3
			End If

			If gclsFracTab.msBatchQA = "" Then
				If gclsFracTab.iFracGeoOpts = 1 Then
					'write the flaw and time data
					WriteLine(iFNum, "a, 2c, Life(years), Cycles, Failure Line Number")

					' The last field is the failing step number mfCnt.
					WriteLine(iFNum, Math.Round(gclsFracTab.md_aDepth(gclsFracTab.mfCnt), iFormat), Math.Round(gclsFracTab.md_cLength(gclsFracTab.mfCnt), iFormat), Math.Round((gclsFracTab.mfLife(gclsFracTab.mfCnt) / 365), 2), gclsFracTab.mfCycles(gclsFracTab.mfCnt), gclsFracTab.mfCnt)

				End If

				' Write the NG18 Data			
				If gclsFracTab.iFRACUnits = 0 Then
					sUnitLbl = "(mm)"
				Else
					sUnitLbl = "(in)"
				End If

				WriteLine(iFNum, "Flaw Depth Ratio, Flaw Length " & sUnitLbl)

				' write the data for each a/t ratio
				For iLoop = 1 To 9
					WriteLine(iFNum, iLoop / 10, Math.Round(gclsFracTab.mfNG182c(iLoop), iFormat))
				Next
			Else
				WriteLine(iFNum, gclsFracTab.msBatchQA)
			End If
		End If

	End Sub

	''' <summary>
	''' Writes 12 rows of failure pressures. The first column is fPctDepth times the pipe diameter,
	''' with fPctDepth rising by 0.05 from 0.05, so a 610 diameter gives 30.5, 61 and so on up to
	''' 366. The next nine columns are rows 1 to 9 of mfNG18FailPCrit and the last is row 10,
	''' matching the 11 header labels.
	''' </summary>
	Private Sub SaveNG18CriticalBatch(ByRef iFNum As Short)
		Dim iIndex As Short
		Dim fPctDepth As Single

		' initialize the a/t ratio
		fPctDepth = 0.05

		' heading for the three columns of results
		WriteLine(iFNum, "Flaw Length 2c, a/t=0.1, a/t=0.2, a/t=0.3, a/t=0.4, a/t=0.5, a/t=0.6, a/t=0.7, a/t=0.8, a/t=0.9, Leak vs Rupture")

		' using code used for the NG18.frm to maximize compatiblity
		With gclsFracTab
			For iIndex = 1 To 12
				' write the results for one length line
				WriteLine(iFNum, Math.Round(fPctDepth * .fPipeDForm, 2), .mfNG18FailPCrit(1, iIndex), .mfNG18FailPCrit(2, iIndex), .mfNG18FailPCrit(3, iIndex), .mfNG18FailPCrit(4, iIndex), .mfNG18FailPCrit(5, iIndex), .mfNG18FailPCrit(6, iIndex), .mfNG18FailPCrit(7, iIndex), .mfNG18FailPCrit(8, iIndex), .mfNG18FailPCrit(9, iIndex), .mfNG18FailPCrit(10, iIndex))
				fPctDepth = fPctDepth + 0.05
			Next
		End With
	End Sub
#End Region


#Region "Write Batch Frac"
	''' <summary>
	''' Writes an Annex K fracture file, opening it through GetBatchOpenFile type 3 and closing it
	''' at the end. The sections come from this class, and the result values are written by
	''' clsFileIOWrite.WriteAppKValues. With no handler, an exception before FileClose leaves the
	''' file number open.
	''' </summary>
	Public Sub SaveBatchAppK(ByVal fLine As Single, ByVal sBatchPath As String)
		Dim iFNum As Short

		' open the cfr file and write the Weld Orintation
		GetBatchOpenFile(iFNum, 3, sBatchPath)

		'Write the case data an table data
		WriteBatchHeader(iFNum, fLine)

		' write the units
		WriteBatchUnits(iFNum, fLine)

		' write the geometry
		WriteBatchFracGeo(iFNum, fLine)

		' write the material properties
		WriteBatchFracMtl(iFNum, fLine)

		' write the pressure data
		WriteBatchFracStress(iFNum, fLine)

		' After the options, a QA message is appended to the shared first pass/fail string, and
		' that string stays changed after this call.
		WriteBatchAppKOpts(iFNum, fLine)
		' Write the Fracture Mechaic results

		If gclsFracTab.msBatchQA <> "" Then gclsFracTab.msAppKPassFail(1) = gclsFracTab.msAppKPassFail(1) & " - " & gclsFracTab.msBatchQA
		Dim writeTemp As clsFileIOWrite
		writeTemp = New clsFileIOWrite

		writeTemp.WriteAppKValues(iFNum, True)
		writeTemp = Nothing
		FileClose(iFNum)

	End Sub
	''' <summary>
	''' Writes the fracture geometry. The short/long line is skipped for Annex K (giFracForm 5) and
	''' for non-surface flaws. Section, width label and weld lines follow gclsFracTab, while sizes
	''' follow gutBatch. The flaw-size line depends on iBatchSelect: 1 writes the case sizes, 2 the
	''' .cgd path, and others a critical-sizes heading.
	''' </summary>
	Private Sub WriteBatchFracGeo(ByVal iFNum As Short, ByVal fLine As Single)
		Dim iLineNum As Integer
		Dim sLayoutFormat As String

		iLineNum = CInt(fLine)

		If gutBatch(iLineNum).iUnits = 1 Then
			WriteLine(iFNum, "Geometry (mm):")
			sLayoutFormat = "###0.00"
		Else
			WriteLine(iFNum, "Geometry (in):")
			sLayoutFormat = "###0.000"
		End If
		If gclsFracTab.iFlawType = 1 And Not giFracForm = 5 Then
			If gclsFracTab.iFlawLen = 1 Then
				WriteLine(iFNum, "Short Surface Flaw")
			Else
				WriteLine(iFNum, "Long Surface Flaw")
			End If
		End If

		If gutBatch(iLineNum).iSectionType = 1 Then
			WriteLine(iFNum, "Pipe Diameter = " & CStr(gutBatch(iLineNum).fDiameter))
		End If

		WriteLine(iFNum, "Wall Thickness = " & gutBatch(iLineNum).fThickness.ToString(sLayoutFormat))

		If gclsFracTab.iSectionType = 2 Then
			WriteLine(iFNum, "Plate Width = " & CStr(gutBatch(iLineNum).fPlateWidth))
		ElseIf gclsFracTab.iFlawOrientation = 1 Then
			WriteLine(iFNum, "Cylinder Length = " & CStr(gutBatch(iLineNum).fPlateWidth))
		Else
			WriteLine(iFNum, "Circumferential Length = " & CStr(gutBatch(iLineNum).fPlateWidth))
		End If
		If gclsFracTab.iFlawType = 1 And gclsFracTab.iFlawLocation = 3 Then
			WriteLine(iFNum, "Weld Width = " & gutBatch(iLineNum).fFlawDepth.ToString(sLayoutFormat))
		End If

		If gclsFracTab.iFlawLocation = 3 Then
			WriteLine(iFNum, "Partial Penetration Weld: N/A")
		End If
		' write the case geomewtry
		If gclsBatch.iBatchSelect = 1 Then
			If gutBatch(iLineNum).iFlawType = 1 Then
				WriteLine(iFNum, "Depth, a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat), "Length, 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
			ElseIf gutBatch(iLineNum).iFlawType = 2 Then
				WriteLine(iFNum, "Depth = t", "Length, 2a = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
			ElseIf gutBatch(iLineNum).iFlawType = 3 Then
				WriteLine(iFNum, "Width, 2a = " & gutBatch(iLineNum).fDepth.ToString(sLayoutFormat), "Length, 2c = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat), "Flaw Depth, p = " & gutBatch(iLineNum).fFlawDepth.ToString(sLayoutFormat))
			ElseIf gutBatch(iLineNum).iFlawType = 4 Then
				WriteLine(iFNum, "Depth = t", "Length, a = " & gutBatch(iLineNum).fLength.ToString(sLayoutFormat))
			End If

		ElseIf gclsBatch.iBatchSelect = 2 Then
			WriteLine(iFNum, "*.cgd File - ", gclsBatch.sFracCGDFile)
		Else
			WriteLine(iFNum, "Critical Flaw Sizes")
		End If

	End Sub

	''' <summary>
	''' Writes base-metal data, or weld-metal data for Annex K. Other forms add a weld-metal line
	''' when the flaw lies in weld or HAZ (iLocation &gt; 1). CTOD has three decimals for metric and
	''' four for imperial, while strengths go through CStr. Forms 1 and 4 add the stress-strain file
	''' name.
	''' </summary>
	Private Sub WriteBatchFracMtl(ByVal iFNum As Short, ByVal fLine As Single)

		Dim iLine As Integer
		Dim sUnits As String
		Dim sCTODunits As String
		Dim sDecFormat As String

		' material data for fracture
		iLine = CInt(fLine)
		If gutBatch(iLine).iUnits = 1 Then		' metric
			sUnits = "(MPa)"
			sCTODunits = "(mm)"
			sDecFormat = "###0.000"
		Else									' English
			sUnits = "(psi)"
			sCTODunits = "(in)"
			sDecFormat = "###0.0000"
		End If

		' for non-fracture  code
		If giFracForm <> 5 Then

			WriteLine(iFNum, "Base Metal Material = " & gutBatch(iLine).sMatName)

			WriteLine(iFNum, "Yield Strength " & sUnits & " = " & CStr(gutBatch(iLine).fYS), "Ultimate Strength " & sUnits & " = " & CStr(gutBatch(iLine).fUTS), "CTOD " & sCTODunits & " = " & gutBatch(iLine).fCTOD.ToString(sDecFormat))

		Else
			WriteLine(iFNum, "Weld Material = " & gutBatch(iLine).sMatNameWM)

			WriteLine(iFNum, "Yield Strength " & sUnits & " = " & CStr(gutBatch(iLine).fYSWM), "Ultimate Strength " & sUnits & " = " & CStr(gutBatch(iLine).fUTSWM), "CTOD " & sCTODunits & " = " & gutBatch(iLine).fCTODWM.ToString(sDecFormat))
		End If

		If gutBatch(iLine).iLocation > 1 And Not giFracForm = 5 Then
			WriteLine(iFNum, "Weld Material = " & gutBatch(iLine).sMatNameWM)

			WriteLine(iFNum, "Yield Strength " & sUnits & " = " & CStr(gutBatch(iLine).fYSWM), "Ultimate Strength " & sUnits & " = " & CStr(gutBatch(iLine).fUTSWM), "CTOD " & sCTODunits & " = " & gutBatch(iLine).fCTODWM.ToString(sDecFormat))
		End If

		' for 2b only: write the stress strain curve file name
		If giFracForm = 1 Or giFracForm = 4 Then
			WriteLine(iFNum, "Stress-Strain File: ", gutBatch(iLine).sStressStrainFile)
		End If


	End Sub

	''' <summary>
	''' Writes the stress section. The unit header compares gclsFracTab.sUnits case-insensitively,
	''' and any value other than "mpa" counts as psi. A curved-shell through flaw writes pressure
	''' and mechanical stresses separately; other cases write one membrane and one bending value.
	''' Secondary stresses are N/A when both are zero.
	''' </summary>
	Private Sub WriteBatchFracStress(ByVal iFNum As Short, ByVal fLine As Single)

		Dim iLine As Integer

		' write the sensitivity to internal pressure and strain
		If gclsFracTab.sUnits.ToLower = "mpa" Then
			WriteLine(iFNum, "Stress (MPa): ")
		Else
			WriteLine(iFNum, "Stress (psi): ")
		End If

		If giFracForm <> 5 Then
			' A flat plate in critical-size mode (iBatchSelect 3) is forced to combined loading,
			' and the change stays in the shared table.
			If gclsFracTab.iSectionType = 2 AndAlso gclsBatch.iBatchSelect = 3 Then
				gclsFracTab.iCSLoading = 2
			End If

			If gclsFracTab.iCSLoading = 2 Then
				WriteLine(iFNum, "Flat Plate or Combined Curved Shell Loading")

				If gclsFracTab.iCSINOUT = 1 Then
					WriteLine(iFNum, "Inner Surface")

				Else
					WriteLine(iFNum, "Outer Surface")
				End If
			Else
				WriteLine(iFNum, "Curved Shell Internal Pressure Loading")

			End If
		End If

		iLine = CInt(fLine)

		If gutBatch(iLine).iSectionType = 1 And gutBatch(iLine).iFlawType = 2 Then
			WriteLine(iFNum, "Membrane Stress (Pres) = " & CStr(gutBatch(iLine).fPriMem))
			WriteLine(iFNum, "Bending Stress (Pres) = " & CStr(gutBatch(iLine).fPriBend))
			WriteLine(iFNum, "Membrane Stress (Mech) = " & CStr(gutBatch(iLine).fMaxMemMech))
			WriteLine(iFNum, "Bending Stress (Mech) = " & CStr(gutBatch(iLine).fMaxBendMech))
		Else
			WriteLine(iFNum, "Membrane Stress = " & CStr(gutBatch(iLine).fPriMem))
			WriteLine(iFNum, "Bending Stress = " & CStr(gutBatch(iLine).fPriBend))
		End If
		If gutBatch(iLine).fSecMem = 0 And gutBatch(iLine).fSecBend = 0 Then
			WriteLine(iFNum, "Secondary Stresses: N/A")
		Else
			WriteLine(iFNum, "Secondary Membrane Stress = " & CStr(gutBatch(iLine).fSecMem))
			WriteLine(iFNum, "Secondary Bending Stress = " & CStr(gutBatch(iLine).fSecBend))


		End If
	End Sub

	''' <summary>
	''' Writes the SCF line and the product line; iRelativeOrient 1 is gas and any other value
	''' liquid.
	''' </summary>
	Private Sub WriteBatchAppKOpts(ByVal iFNum As Short, ByVal fLine As Single)

		If gclsFracTab.bFracSCF Then
			WriteLine(iFNum, "Stress Concentration Factors:   ktm=" & gclsFracTab.f_ktm & ",   ktb=" & gclsFracTab.f_ktb & ",   km=" & gclsFracTab.f_km)


		Else
			WriteLine(iFNum, "Stress Concentration Factors - None")
		End If


		If gutBatch(CInt(fLine)).iRelativeOrient = 1 Then
			WriteLine(iFNum, "Product: Gas")
		Else
			WriteLine(iFNum, "Product: Liquid")
		End If

	End Sub

	''' <summary>
	''' Writes one fracture case to an open file in a fixed order: header, weld orientation, bending
	''' restraint, units, geometry, material, stress, SCFs and partial safety factors. It then
	''' writes either the critical-size tables (iBatchSelect 3) or a label line and one result row.
	''' gclsFtgTab.sSpmFileUnits is overwritten with gclsFtgTab.sUnits, and the cancel button
	''' caption changes; both persist.
	''' </summary>
	Public Sub SaveBatchFrac(ByVal iFNum As Short, ByVal fLine As Single)
		'write the output for the Fatigue menu bar
		' EXcept for cracking code API RP 579 Chart 5.28 which is in the ANALYSIS block


		Dim writeTemp As clsFileIOWrite
		writeTemp = New clsFileIOWrite

		' write the Weld Orintation
		WriteBatchHeader(iFNum, fLine)
		writeTemp.WriteFracWeldOrient(iFNum)

		' set the bending restraint
		If gclsFracTab.iFlawType = 1 Then
			'bending restraint 
			WriteLine(iFNum, "Bending Restraint: Normal")
		Else
			'bending restraint not required for embedded, through, or edge flaws
			WriteLine(iFNum, "Bending Restraint: N/A")
		End If

		'get the name of the output file used to indenify the batch file
		'this is taken from the #/batch block on the batch form
		gclsFtgTab.sSpmFileUnits = gclsFtgTab.sUnits

		' write the units
		WriteBatchUnits(iFNum, fLine)

		' write the geometry
		WriteBatchFracGeo(iFNum, fLine)

		' write the material properties
		WriteBatchFracMtl(iFNum, fLine)

		'write the pressure data
		WriteBatchFracStress(iFNum, fLine)

		' write the stress concentarion factore
		If gclsFracTab.bFracSCF = True Then
			' A surface flaw at a weld toe adds the four Mk factors.
			If gclsFracTab.iFlawType = 1 And gclsFracTab.iFlawLocation = 3 Then
				WriteLine(iFNum, "Stress Concentration Factors:   Mkm(0deg)=" & gclsFracTab.fMkmSurface & ",   Mkb(0deg)=" & gclsFracTab.fMkbSurface & ",   Mkm(90deg)=" & gclsFracTab.fMkmDeep & ", Mkb(90deg)=" & gclsFracTab.fMkbDeep & ", ktm=" & gclsFracTab.f_ktm & ", ktb=" & gclsFracTab.f_ktb & ", km=" & gclsFracTab.f_km)

			Else
				WriteLine(iFNum, "Stress Concentration Factors:   ktm=" & gclsFracTab.f_ktm & ",   ktb=" & gclsFracTab.f_ktb & ",   km=" & gclsFracTab.f_km)
			End If
		Else
			' stress concentration factors set to one (none), print No SCFs
			WriteLine(iFNum, "Stress Concentration Factors: N/A")
		End If

		'write the partial safety factors
		WriteBatchFracPSF(iFNum, fLine)

		'write the labels
		If gclsBatch.iBatchSelect = 3 Then
			WriteBS7910Critical(iFNum, fLine)
		Else
			WriteBatchFracLblResult(iFNum, fLine)
			WriteBatchFracResult(iFNum)

		End If

		' change the EXIT button to FINISH
		frmBatch.cmdCancel.Text = "Exit"

		writeTemp = Nothing

	End Sub
	''' <summary>
	''' Surface and embedded flaws get five labelled blocks for stress fractions from 100% down to
	''' 20%. Through and edge flaws get a single unlabelled block read from row 1.
	''' </summary>
	Private Sub WriteBS7910Critical(ByVal iFNum As Short, ByVal fBatchLine As Single)
		Dim iLine As Short
		' write Stress critical spread sheet header line
		WriteBS7910CritName(iFNum, fBatchLine)

		'write the Stress critical spread sheet results for one case
		With gclsFracTab
			If .iFlawType = 1 Or .iFlawType = 3 Then
				For iLine = 1 To 5
					WriteBS7910CritLbls(iFNum, iLine)
					WriteBS7910CritResults(iFNum, iLine, fBatchLine)
				Next iLine
			Else
				WriteBS7910CritResults(iFNum, 1, fBatchLine)
			End If

		End With
	End Sub

	Private Sub WriteBS7910CritName(ByVal iFNum As Short, ByVal fLine As Single)

		With gclsFracTab
			WriteLine(iFNum, "Case Name = GeoOption3")

			' iUnits - 1 = 0 is the metric test, the same as iUnits = 1 elsewhere.
			If gutBatch(CInt(fLine)).iUnits - 1 = 0 Then
				WriteLine(iFNum, "Results (mm):")
			Else
				WriteLine(iFNum, "Results (in):")
			End If

			If .iFlawType = 2 Then
				WriteLine(iFNum, "t, 2a, Fraction of Applied Stress")
			ElseIf .iFlawType = 4 Then
				WriteLine(iFNum, "t, a, Fraction of Applied Stress")
			Else
				WriteLine(iFNum, "a, 2c, a/t")
			End If
		End With
	End Sub

	Private Sub WriteBS7910CritLbls(ByVal iFNum As Short, ByVal iLine As Short)

		If iLine = 1 Then
			WriteLine(iFNum, "Stress = 100%")
		End If
		If iLine = 2 Then
			WriteLine(iFNum, "Stress = 80%")
		End If
		If iLine = 3 Then
			WriteLine(iFNum, "Stress = 60%")
		End If
		If iLine = 4 Then
			WriteLine(iFNum, "Stress = 40%")
		End If
		If iLine = 5 Then
			WriteLine(iFNum, "Stress = 20%")
		End If

	End Sub

	''' <summary>
	''' Writes iNumLoop rows for stress level iLine. Sizes are divided by fUnitConv; a is doubled
	''' for embedded flaws, and c is doubled for every flaw type except edge, so an embedded a of 5
	''' mm prints as 10. The third column is also multiplied by i2aConv.
	''' </summary>
	Private Sub WriteBS7910CritResults(ByVal iFNum As Short, ByVal iLine As Short, ByVal fBatchLine As Single)

		Dim fUnitConv As Single
		Dim i2aConv As Short
		Dim iNumLoop As Short
		Dim i2cConv As Short
		Dim iLoopCnt As Short

		'set conversions
		Call GetFracCritLoopVals(fUnitConv, i2aConv, iNumLoop, i2cConv, CShort(fBatchLine))

		'write the BS7910 critical spread sheet result
		With gclsFracTab

			For iLoopCnt = 1 To iNumLoop
				WriteLine(iFNum, i2aConv * .mf_aFracResCrit(iLine, iLoopCnt) / fUnitConv, i2cConv * .mf_cFracResCrit(iLine, iLoopCnt) / fUnitConv, i2aConv * .mf_atFracResCrit(iLine, iLoopCnt))
			Next iLoopCnt

		End With
	End Sub
	''' <summary>
	''' Sets the scaling and row count for WriteBS7910CritResults. iUnits 1 gives a divisor of 1,
	''' and other values use IN_MM. Surface and embedded flaws have 9 rows and others 10. iLine
	''' arrives through CShort, which rounds like CInt.
	''' </summary>
	Private Sub GetFracCritLoopVals(ByRef fUnitConv As Single, ByRef i2aConv As Short, ByRef iNumLoop As Short, ByRef i2cConv As Short, ByVal iLine As Short)
		'get conversions and calculation extent parameters
		With gclsFracTab
			If gutBatch(CInt(iLine)).iUnits - 1 = 0 Then
				fUnitConv = 1 ' metric - mm 
			Else
				fUnitConv = IN_MM ' imperial - in 
			End If

			If .iFlawType = 3 Then
				i2aConv = 2
			Else
				i2aConv = 1
			End If

			If .iFlawType = 1 Or .iFlawType = 3 Then
				iNumLoop = 9
			Else
				iNumLoop = 10
			End If

			If .iFlawType = 4 Then
				i2cConv = 1
			Else
				i2cConv = 2
			End If

		End With

	End Sub
	''' <summary>
	''' Partial safety factors are written for form 0 or form 3 when bPSF is set; other cases write
	''' N/A. For form 0 the first factor is labelled a (depth) for surface and embedded flaws and c
	''' (length) otherwise. The form 3 line labels fPSFy as the length factor.
	''' </summary>
	Private Sub WriteBatchFracPSF(ByVal iFNum As Short, ByVal fLine As Single)
		Dim iLineNum As Integer

		' write the sensitivity to internal pressure and strain
		iLineNum = CInt(fLine)

		If (giFracForm = 0 Or giFracForm = 3) And gclsFracTab.bPSF Then		  'PSF okay for L2A
			If giFracForm = 0 Then
				If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then		 '2b, sf 1 1 3 1
					WriteLine(iFNum, "Partial Safety Factors: a (Depth)=" & gutBatch(iLineNum).fPSFa & ", Toughness (CTOD)=" & gutBatch(iLineNum).fPSFd & ", Yield Strength=" & gutBatch(iLineNum).fPSFy & ", Stress=" & gutBatch(iLineNum).fPSFs)

				Else																'2c, sf 1 1 1 3
					WriteLine(iFNum, "Partial Safety Factors: c (Length)=" & gutBatch(iLineNum).fPSFa & ", Toughness (CTOD)=" & gutBatch(iLineNum).fPSFd & ", Yield Strength=" & gutBatch(iLineNum).fPSFy & ", Stress=" & gutBatch(iLineNum).fPSFs)

				End If
			Else
				WriteLine(iFNum, "Partial Safety Factors: a (Depth)=" & gutBatch(iLineNum).fPSFa & ", c (Length)=" & gutBatch(iLineNum).fPSFy & ", Toughness (CTOD)=" & gutBatch(iLineNum).fPSFd & ", Stress=" & gutBatch(iLineNum).fPSFs)

			End If
		Else
			WriteLine(iFNum, "Partial Safety Factors: N/A")

		End If

	End Sub
	''' <summary>
	''' Writes the SIF unit, the result unit and the 12 column labels that WriteBatchFracResult
	''' fills. Flaw types outside 1 to 4 get no label line.
	''' </summary>
	Private Sub WriteBatchFracLblResult(ByVal iFNum As Short, ByVal fLine As Single)
		' write the stress intesity factor units
		If gutBatch(CInt(fLine)).iUnits = 1 Then
			WriteLine(iFNum, "Stress Intensity Factor (SIF) Units = [MPa-mm^0.5]")
			WriteLine(iFNum, "Results (mm):")

		Else
			WriteLine(iFNum, "Stress Intensity Factor (SIF) Units = [psi-in^0.5]")
			WriteLine(iFNum, "Results (in):")
		End If

		If gclsFracTab.iFlawType = 1 Then
			WriteLine(iFNum, "Case Name, a, 2c, SIF(surface), SIF(deepest), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
		ElseIf gclsFracTab.iFlawType = 2 Then

			If gclsFracTab.iSectionType = 1 Then
				WriteLine(iFNum, "Case Name, t, 2a, SIF(inner), SIF(outer), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
			Else
				WriteLine(iFNum, "Case Name, t, 2a, SIF(surface), SIF(N/A), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
			End If
		ElseIf gclsFracTab.iFlawType = 3 Then
			WriteLine(iFNum, "Case Name, 2a, 2c, SIF(0 degree), SIF(90 degree), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
		ElseIf gclsFracTab.iFlawType = 4 Then
			WriteLine(iFNum, "Case Name, t, a, SIF(surface), SIF(N/A), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
		End If

	End Sub


	''' <summary>
	''' Writes one result row. SIFs come from a copy of mf_KIIntenseRes taken with Clone, so reading
	''' it leaves the shared array unchanged. The row index steps back by one when mfCnt - 1 equals
	''' the depth array's upper bound: with an upper bound of 50 and mfCnt 51, index 50 is used. In
	''' iBatchSelect 1 mode the index is mfCnt - 1 and the failure-line column is 0.
	''' </summary>
	Private Sub WriteBatchFracResult(ByVal iFNum As Short)

		Dim fLineArr As Single(,)
		Dim iFinDepIndex As Integer
		Dim iCntDepIndex As Integer
		Dim sLayoutFormat As String
		Dim fWallThick As Single

		With gclsFracTab


			fWallThick = .fWallThickForm


			fLineArr = CType(.mf_KIIntenseRes.Clone, Single(,))

			If .mfCnt - 1 = .md_aDepth.GetUpperBound(0) Then		  'due to spectrum repeat this value can be 1 too high
				iFinDepIndex = CInt(.mfCnt - 1) 				' which means Index has to be 1 less
			Else
				iFinDepIndex = CInt(.mfCnt)
			End If

			iCntDepIndex = iFinDepIndex

			If gclsBatch.iBatchSelect = 1 Then
				iFinDepIndex = CInt(.mfCnt - 1)
				iCntDepIndex = 0
			End If

			If .iFRACUnits = 0 Then
				sLayoutFormat = "###0.00"
			Else
				sLayoutFormat = "###0.000"
			End If

			If .msBatchQA = "" Then
				' write the results for the Critical Flaw Sizes case for the batch
				If .iFlawType = 1 Then					  'surface flaw
					' Sizes use two decimals for metric (iFRACUnits 0) and three for imperial,
					' SIFs use one decimal and ratios three. Life in days becomes years with one
					' decimal.
					WriteLine(iFNum, gclsBatch.sFinalName, CStr(.md_aDepth(iFinDepIndex).ToString(sLayoutFormat)), CStr((2 * .md_cLength(iFinDepIndex)).ToString(sLayoutFormat)), CStr(fLineArr(1, 1).ToString("###0.0")), CStr(fLineArr(1, 2).ToString("###0.0")), CStr(.mfLoadRatio.ToString("###0.000")), .mfRfracRatio.ToString("###0.000"), .mfSafetyFac.ToString("###0.000"), iCntDepIndex, Math.Round(.mfLife(iFinDepIndex) / 365, 1), .mfCycles(iFinDepIndex), .msLBBResults(1))

				ElseIf .iFlawType = 2 Then				'through flaw
					WriteLine(iFNum, gclsBatch.sFinalName, CStr(fWallThick.ToString(sLayoutFormat)), CStr((2 * .md_cLength(iFinDepIndex)).ToString(sLayoutFormat)), fLineArr(1, 1).ToString("###0.0"), fLineArr(1, 2).ToString("###0.0"), .mfLoadRatio.ToString("###0.000"), .mfRfracRatio.ToString("###0.000"), .mfSafetyFac.ToString("###0.000"), iCntDepIndex, Math.Round(.mfLife(iFinDepIndex) / 365, 1), .mfCycles(iFinDepIndex), .msLBBResults(1))

				ElseIf .iFlawType = 3 Then				'wide surface flaw
					WriteLine(iFNum, gclsBatch.sFinalName, CStr((2 * .md_aDepth(iFinDepIndex)).ToString(sLayoutFormat)), CStr((2 * .md_cLength(iFinDepIndex)).ToString(sLayoutFormat)), fLineArr(1, 1).ToString("###0.0"), fLineArr(1, 2).ToString("###0.0"), .mfLoadRatio.ToString("###0.000"), .mfRfracRatio.ToString("###0.000"), .mfSafetyFac.ToString("###0.000"), iCntDepIndex, Math.Round(.mfLife(iFinDepIndex) / 365, 1), .mfCycles(iFinDepIndex), .msLBBResults(1))
				Else									' edge flaw
					WriteLine(iFNum, gclsBatch.sFinalName, CStr(fWallThick.ToString(sLayoutFormat)), CStr(.md_cLength(iFinDepIndex).ToString(sLayoutFormat)), fLineArr(1, 1).ToString("###0.0"), fLineArr(1, 2).ToString("###0.0"), .mfLoadRatio.ToString("###0.000"), .mfRfracRatio.ToString("###0.000"), .mfSafetyFac.ToString("###0.000"), iCntDepIndex, Math.Round(.mfLife(iFinDepIndex) / 365, 1), .mfCycles(iFinDepIndex), .msLBBResults(1))

				End If
			Else
				' The QA row has 10 unformatted fields, fewer than the 12 header labels, with the
				' QA text last.
				WriteLine(iFNum, gclsBatch.sFinalName, fWallThick, .md_cLength(iFinDepIndex), fLineArr(1, 1), fLineArr(1, 2), .mfLoadRatio, .mfSafetyFac, iCntDepIndex, .mfLife(iFinDepIndex) / 365, .msBatchQA)

			End If
		End With
	End Sub
#End Region

	''' <summary>
	''' Records that disposal happened; no resources are released.
	''' </summary>
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
		End If
		Me.disposedValue = True
	End Sub

	''' <summary>
	''' Calls the Boolean overload with True and suppresses finalization.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

End Class
