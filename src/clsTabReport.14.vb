' Reads results from an open sequential report file and appends formatted text to
' frmMain.rtfSumReport; the NG-18 routines also copy parsed values into gclsFracTab.
' WritePressures314, WriteNG18SingFtg314 and WriteFr3NG18314 each consume fields with
' FileSystem.Input in a fixed order, so they must be called in file order on the same handle.
' WriteFr3NG18314 also uses the mfRptSMYS value that WritePressures314 parses. FormatBatchFile
' builds the batch summary: it checks the file layout, reads the file into case arrays, computes
' tab padding with DefineTabNum and writes the grouped sections. CMDSummaryBatch marks the module
' as a batch summary, opens the report and loads it, then backs up only if loading left mbFRead
' True.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.io
Partial Public Class clsTabReport
	
	' The following vars are modified for output formats

	
	Private Sub WritePressures314(ByVal iFNum As Short)
		' Reads the pressure block and echoes it to the summary. Modes 1 and 2 copy three fields
		' verbatim. Any other mode reads one 'label = value' field, keeps the value in mfRptSMYS
		' and relabels it with the unit. Both paths then read one more field and save the number
		' after 'than' for the NG-18 output.
		Dim strUnit As String
		Dim lLen, lStart As Integer
		
		If miFrFile = 1 Or miFrFile = 2 Then
			frmMain.rtfSumReport.AppendText("Pressure Information" & vbCrLf)
			
			' MEOP
			FileSystem.Input(iFNum, mvDummy)
			frmMain.rtfSumReport.AppendText(mvDummy & vbCrLf)
			
			' Test Pressure
			FileSystem.Input(iFNum, mvDummy)
			frmMain.rtfSumReport.AppendText(mvDummy & vbCrLf)
			
			' Cyclic Pressure
			FileSystem.Input(iFNum, mvDummy)
			frmMain.rtfSumReport.AppendText(mvDummy & vbCrLf)
		Else
			frmMain.rtfSumReport.AppendText("Other Information" & vbCrLf)
			FileSystem.Input(iFNum, mvDummy)
			' The number is whatever follows the first '=', so 'SMYS = 52000' gives 52000; CSng
			' raises an error if that text is not numeric.
			mfRptSMYS = CSng(Trim(VB.Right(mvDummy, Len(mvDummy) - InStr(1, mvDummy, "=", CompareMethod.Text))))
			' The same text after '=' is kept as a string, so the report shows the value as
			' written in the file rather than as reformatted by Single.
			mvDummy = Trim(VB.Right(mvDummy, Len(mvDummy) - InStr(mvDummy, "=")))
			If mbFracSIUnits Then
				strUnit = "(kPa)"
			Else
				strUnit = "(psi)"
			End If
			mvDummy = "Specified minimum yield pressure " & strUnit & " = " & mvDummy & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		End If
		
		FileSystem.Input(iFNum, mvDummy)
		' InStr gives the position of the 't' in 'than', so lStart + 4 is the character just after
		' the word. For 'less than 1234 psi', lStart is 6 and lLen is 18, so 8 characters, '1234
		' psi', remain. If 'than' is absent, InStr gives 0 and only the first four characters are
		' dropped.
		lStart = InStr(1, mvDummy, "than", CompareMethod.Text)
		lLen = Len(mvDummy)
		' this value is dependent on failure pressure for SPC-NG18
		mvDummy2 = Trim(VB.Right(mvDummy, lLen - (lStart + 4)))
		lLen = Len(mvDummy2)
		' Drops the last three characters, the unit, before conversion: '1234 psi' leaves '1234 ',
		' which is trimmed to 1234.
		gclsFracTab.mfNG18DependFail = CSng(Trim(VB.Left(mvDummy2, lLen - 3)))
		' The whole original field goes to the report, not the parsed number.
		frmMain.rtfSumReport.AppendText(mvDummy & vbCrLf)
	End Sub
	
	' Writes SPC NG-18 input & single flaw output to Sum file
	Private Sub WriteNG18SingFtg314(ByVal iFNum As Short)
		
		' Reads the single-flaw fatigue result and the failure limit line, then writes both to the
		' summary. The case block is present only when miFrFile is 2. The nine ratio and length
		' pairs are read in every mode, and the lengths are handed to gclsFracTab.mfNG182c. Arrays
		' sized 9 match the 1-to-9 loops, and slot 0 stays 0.
		Dim fRts(9) As Single
		Dim fADeps(9) As Single
		Dim fDep As Single
		Dim iDumInt As Short
		Dim sUnits As String
		
		If miFrFile = 2 Then
			frmMain.rtfSumReport.AppendText(vbLf & "Case Result" & vbLf)
			If mbFracSIUnits Then
				sUnits = " mm"
			Else
				sUnits = " in"
			End If
			' The first field of the block is read and discarded; the next field is the flaw
			' depth.
			FileSystem.Input(iFNum, mvDummy)
			FileSystem.Input(iFNum, mvDummy)
			fDep = CSng(mvDummy)
			' '###0.000' keeps at least one integer digit and three decimals, so 0.25 prints as
			' 0.250.
			mvDummy = "Flaw Depth, a = " & fDep.ToString("###0.000") & sUnits & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)

			FileSystem.Input(iFNum, mvDummy)
			fDep = CSng(mvDummy)
			mvDummy = "Flaw Length, 2c = " & fDep.ToString("###0.000") & sUnits & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)

			FileSystem.Input(iFNum, mvDummy)
			mvDummy = "Life (years) = " & mvDummy & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)

			FileSystem.Input(iFNum, mvDummy)
			fDep = CSng(mvDummy)
			' '###,##0' rounds to a whole count with the current culture's group separator, so
			' 123456.7 prints as 123,457.
			mvDummy = "Cycles = " & fDep.ToString("###,##0") & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)

			' The last field of the block is stored as a count in gclsFracTab.mfCnt and is not
			' printed.
			FileSystem.Input(iFNum, mvDummy)
			gclsFracTab.mfCnt = CSng(mvDummy)
		End If
		' One field is skipped in every mode before the nine pairs, which keeps the reads aligned
		' with the pairs that follow.
		FileSystem.Input(iFNum, mvDummy)
			
		For iDumInt = 1 To 9
			FileSystem.Input(iFNum, mvDummy)
			FileSystem.Input(iFNum, mvDummy2)
			fRts(iDumInt) = CSng(mvDummy)
			fADeps(iDumInt) = CSng(mvDummy2)
		Next iDumInt
		' Arrays are reference types, so mfNG182c refers to this same array, including the unused
		' slot 0.
		gclsFracTab.mfNG182c = fADeps
		
		frmMain.rtfSumReport.AppendText(vbCrLf & "Failure Limit Line")
		If mbFracSIUnits Then
			sUnits = "(mm)"
		Else
			sUnits = "(in)"
		End If
		mvDummy = vbLf & "Flaw Depth Ratio" & vbTab & vbTab & "Flaw Length " & sUnits & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		
		For iDumInt = 1 To 9
			' The ratio uses default Single-to-string conversion, while the length is fixed at two
			' decimals.
			mvDummy = fRts(iDumInt) & vbTab & vbTab & vbTab & vbTab & fADeps(iDumInt).ToString("###0.00") & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next iDumInt
	End Sub
	
	' Writes SPC NG-18 Fracture mechanics table from SPC NG-18 Analysis
	'******************************************************************
	Private Sub WriteFr3NG18314(ByVal iFNum As Short)
		
		' Reads 12 rows, each a ratio followed by ten values (nine a/t columns plus the
		' leak-versus-rupture column), and stores them in gclsFracTab.mfNG18FailPCrit as (column,
		' row). Columns 11 and 12 of every row come from mfRptSMYS, so WritePressures314 must have
		' set it first. The printed tables show rows 1 to 11, split into three column groups.
		Dim fL2cOt1(12) As Single
		Dim fL2cOt2(12) As Single
		Dim fL2cOt3(12) As Single
		Dim fL2cOt4(12) As Single
		Dim fL2cOt5(12) As Single
		Dim fL2cOt6(12) As Single
		Dim fL2cOt7(12) As Single
		Dim fL2cOt8(12) As Single
		Dim fL2cOt9(12) As Single
		Dim fRt(12) As Single
		Dim fL2cOt10(12) As Single
		Dim iDumInt As Short
		
		If mbFracSIUnits Then
			frmMain.rtfSumReport.AppendText(vbCrLf & "Critical Flaw Length and Failure Pressure (kPa)" & vbCrLf)
		Else
			frmMain.rtfSumReport.AppendText(vbCrLf & "Critical Flaw Length and Failure Pressure (psi)" & vbCrLf)
		End If
		' One field is skipped before the rows start.
		FileSystem.Input(iFNum, mvDummy)
		With gclsFracTab
			' ReDim without Preserve discards any earlier table. Bounds are 0 to 12, and only
			' indexes 1 to 12 are filled.
			ReDim .mfNG18FailPCrit(12, 12) ' this is a 2D array
			For iDumInt = 1 To 12
				FileSystem.Input(iFNum, mvDummy)
				fRt(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt1(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt2(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt3(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt4(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt5(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt6(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt7(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt8(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt9(iDumInt) = CSng(mvDummy)
				FileSystem.Input(iFNum, mvDummy)
				fL2cOt10(iDumInt) = CSng(mvDummy)
				
				.mfNG18FailPCrit(1, iDumInt) = fL2cOt1(iDumInt)
				.mfNG18FailPCrit(2, iDumInt) = fL2cOt2(iDumInt)
				.mfNG18FailPCrit(3, iDumInt) = fL2cOt3(iDumInt)
				.mfNG18FailPCrit(4, iDumInt) = fL2cOt4(iDumInt)
				.mfNG18FailPCrit(5, iDumInt) = fL2cOt5(iDumInt)
				.mfNG18FailPCrit(6, iDumInt) = fL2cOt6(iDumInt)
				.mfNG18FailPCrit(7, iDumInt) = fL2cOt7(iDumInt)
				.mfNG18FailPCrit(8, iDumInt) = fL2cOt8(iDumInt)
				.mfNG18FailPCrit(9, iDumInt) = fL2cOt9(iDumInt)
				.mfNG18FailPCrit(10, iDumInt) = fL2cOt10(iDumInt)
				.mfNG18FailPCrit(11, iDumInt) = mfRptSMYS
				.mfNG18FailPCrit(12, iDumInt) = mfRptSMYS / 2 ' net section area limit above 20% wall loss
			Next iDumInt
		End With
		mvDummy = vbLf & "Length,  2c" & vbTab & " a/t = 0.1" & vbTab & "a/t = 0.2" & vbTab & "a/t = 0.3" & vbTab & "a/t = 0.4" & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		' Row 12 is read and stored but not printed.
		For iDumInt = 1 To 11
			' The tab count depends on the first column's unformatted text length. A value that
			' converts to fewer than five characters, such as 12.5, gets two tabs after it, while
			' 123.45 gets one. The same choice is then applied to every column in the row.
			If Len(CStr(fL2cOt1(iDumInt))) < 5 Then
				mvDummy = fRt(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt1(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt2(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt3(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt4(iDumInt).ToString("###0.00") & vbLf
			Else
				mvDummy = fRt(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt1(iDumInt).ToString("###0.00") & vbTab & "   " & fL2cOt2(iDumInt).ToString("###0.00") & vbTab & "   " & fL2cOt3(iDumInt).ToString("###0.00") & vbTab & "   " & fL2cOt4(iDumInt).ToString("###0.00") & vbLf
			End If
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next iDumInt
		mvDummy = vbLf & "              " & vbTab & " a/t = 0.5" & vbTab & " a/t = 0.6" & vbTab & " a/t = 0.7" & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For iDumInt = 1 To 11
			If Len(CStr(fL2cOt5(iDumInt))) < 5 Then
				mvDummy = fRt(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt5(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt6(iDumInt).ToString("###0.00") & vbTab & vbTab & "    " & fL2cOt7(iDumInt).ToString("###0.00") & vbLf
			Else
				mvDummy = fRt(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt5(iDumInt).ToString("###0.00") & vbTab & "   " & fL2cOt6(iDumInt).ToString("###0.00") & vbTab & "    " & fL2cOt7(iDumInt).ToString("###0.00") & vbLf
			End If
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next iDumInt
		' The last group pairs a/t 0.8 and 0.9 with the tenth column.
		mvDummy = vbLf & "              " & vbTab & " a/t = 0.8" & vbTab & " a/t = 0.9" & vbTab & " Leak vs Rupture" & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For iDumInt = 1 To 11
			If Len(CStr(fL2cOt8(iDumInt))) < 5 Then
				mvDummy = fRt(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt8(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt9(iDumInt).ToString("###0.00") & vbTab & vbTab & "      " & fL2cOt10(iDumInt).ToString("###0.00") & vbLf
			Else
				mvDummy = fRt(iDumInt).ToString("###0.00") & vbTab & vbTab & "   " & fL2cOt8(iDumInt).ToString("###0.00") & vbTab & "   " & fL2cOt9(iDumInt).ToString("###0.00") & vbTab & "      " & fL2cOt10(iDumInt).ToString("###0.00") & vbLf
			End If
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next iDumInt
	End Sub
	
	'
	' CREATE BATCH RESULT SUMMARY FILE
	'***************************************************************************
	Public Sub CMDSummaryBatch()
		' mbFRead starts True so that Backup below runs only when no step of the load clears it,
		' as FormatBatchFile's error handler does.
		miModule = 5 ' batch summary file report
		mbFRead = True
		Dim bStatus As Boolean = True
		OpenReportFile(bStatus)
		If bStatus = True Then ' if False, file does not exist
			FileToRichText()
			If mbFRead = True Then
				frmMain.Backup()
			End If
		End If
	End Sub
	'structures to hold data
	Public Sub FormatBatchFile()
		' Builds the batch summary in the rich-text box. The layout test picks one of two readers
		' and a matching set of seven section writers, and both are fed the same arrays. Any
		' exception shows two messages and sets mbFRead False. In both outcomes the Finally closes
		' the handle.
		Dim bSkipHead As Boolean
		Dim iFNum As Short
		' DefineTabNum and the writers take the case count from UBound(sBatchStrs, 2) and loop
		' from 1, so case data sits in columns 1 upward.
		Dim sBatchStrs(9, 0) As String
		Dim sBatchLbls(18) As String
		Dim sBatchDeps(9, 0) As Single
		' DefineTabNum fills this array: index 0 pads the first label and index i pads case i.
		Dim sTabs() As String = Nothing 'array to hold number of tabs required for each column
		
		Try
			bSkipHead = GetBatchFileVers() 'need to know legacy (*.pcC) or new (*.SNC)
			'ok so all legacy data is converted to US units or we could multiple each value
			' by 101.325
			OpenSumFile(iFNum, msRptBCHFile)
			If bSkipHead = False Then 'need to process legacy data
				ReadBatchFile(iFNum, sBatchStrs, sBatchDeps, sBatchLbls)
				SetUpRichTxt()
				WriteBatchTitle()
				DefineTabNum(sBatchStrs, sTabs, sBatchLbls)
				WriteBatch1stSet(sBatchStrs, sBatchLbls, sTabs)
				WriteBatch2ndSet(sBatchStrs, sBatchLbls, sTabs)
				WriteBatch3rdSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteBatch4thSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteBatch5thSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteBatch6thSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteBatch7thSet(sBatchStrs, sBatchLbls, sTabs)
			Else ' read SNC file and process
				ReadSNBatchFile(iFNum, sBatchStrs, sBatchDeps, sBatchLbls)
				SetUpRichTxt()
				WriteBatchTitle()
				DefineTabNum(sBatchStrs, sTabs, sBatchLbls)
				WriteSNBatch1stSet(sBatchStrs, sBatchLbls, sBatchDeps, sTabs)
				WriteSNBatch2ndSet(sBatchStrs, sBatchLbls, sBatchDeps, sTabs)
				WriteSNBatch3rdSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteSNBatch4thSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteSNBatch5thSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteSNBatch6thSet(sBatchStrs, sBatchDeps, sBatchLbls, sTabs)
				WriteSNBatch7thSet(sBatchStrs, sBatchLbls, sBatchDeps, sTabs)
			End If
			FormatEndPg()
			FormatBatchSum(sBatchLbls)
			' Places the caret at mlEnding once all text has been added.
			frmMain.rtfSumReport.SelectionStart = mlEnding
			
			' LockWindowUpdate(0) is the Windows call that re-enables drawing of a locked window.
			Call LockWindowUpdate(0)
		Catch ex As Exception
			MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
			MessageBox.Show(ex.Message)
			mbFRead = False
		Finally
			FileClose(iFNum)
		End Try
	End Sub
	
	' Check .bch file and see if has "section" in it
	Private Function GetBatchFileVers() As Boolean
		' Opens its own handle, reads the first five comma-delimited fields and tests only the
		' fifth, case-insensitively, for 'SECTION'. A match returns False, which FormatBatchFile
		' treats as the legacy layout; no match returns True. With fewer than five fields, Input
		' raises an error. The Finally still closes the handle, and the error reaches
		' FormatBatchFile's Catch.
		Dim iFNum As Short
		Dim vDummy As Object = Nothing
		Dim sArray As String = ""
		Try
			iFNum = FreeFile()
			FileOpen(iFNum, msRptBCHFile, OpenMode.Input)
			Input(iFNum, vDummy)
			Input(iFNum, vDummy)
			Input(iFNum, vDummy)
			Input(iFNum, vDummy)
			Input(iFNum, vDummy)
			sArray = CStr(vDummy)
			If sArray.ToUpper.Contains("SECTION") Then
				Return False
			Else
				Return True
			End If
		Finally
			FileClose(iFNum)
		End Try
	End Function
	
	Private Sub WriteBatchTitle()
		Dim iStart, iLen As Integer
		Dim sTitle As String
		
		' The title is the file name after the last path separator, so "dir\run.bch" gives "run.bch".
		' With no separator, InStrRev gives 0 and the whole path is kept.
		iStart = InStrRev(msRptBCHFile, IO.Path.DirectorySeparatorChar)
		iLen = Len(msRptBCHFile)
		sTitle = VB.Right(msRptBCHFile, iLen - iStart)
		mvDummy = vbLf & "Batch Summary File: " & sTitle & vbLf
		frmMain.rtfSumReport.AppendText(vbCrLf & mvDummy & vbCrLf)
		mvDummy = "Note: This summary file does not contain all input data. All inputs can be found in the user defined batch input file." & vbLf & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		
	End Sub
	
	''' <summary>
	''' Builds tab strings that align text after the case names, assuming tab stops every 7
	''' characters. sTabs(j) pads case j and sTabs(0) pads the first label. The writers add these
	''' after their own fixed vbTab.
	''' </summary>
	Private Sub DefineTabNum(ByRef sBatchStrs(,) As String, ByRef sTabs() As String, ByRef sBatchLbls() As String)
		Dim iNoTabs, iTabStop, i, j, iMaxLen, iNoStop, iLblLen As Short
		Dim iTabLen() As Short
		
		iNoStop = UBound(sBatchStrs, 2)
		iMaxLen = 0
		iTabStop = 0
		ReDim iTabLen(iNoStop)
		ReDim sTabs(iNoStop)
		For j = 1 To iNoStop
			iTabLen(j) = Len(sBatchStrs(1, j))
			If iTabLen(j) > iMaxLen Then iMaxLen = iTabLen(j)
		Next j
		iLblLen = Len(sBatchLbls(1))
		If iLblLen > iMaxLen Then iMaxLen = iLblLen
		' (iMaxLen + 4) / 7 is a Double, and '\ 1' rounds it to a whole number first. A longest
		' name of 20 gives 24 / 7, about 3.43, so iNoTabs is 3.
		iNoTabs = CShort(((iMaxLen + 4) / 7) \ 1)
		
		' Each name loses one tab per 7-character band past the first. With iNoTabs 3, a
		' 5-character name gets 3 tabs, a 12-character name gets 2 and the longest name gets 1. A
		' count of 0 or less adds nothing because the loop does not run.
		For j = 1 To iNoStop
			If iTabLen(j) < iMaxLen Then
				If iTabLen(j) <= 7 Then
					iTabStop = iNoTabs
				ElseIf iTabLen(j) <= 14 Then 
					iTabStop = iNoTabs - 1
				ElseIf iTabLen(j) <= 21 Then 
					iTabStop = iNoTabs - 2
				ElseIf iTabLen(j) <= 28 Then 
					iTabStop = iNoTabs - 3
				ElseIf iTabLen(j) <= 35 Then 
					iTabStop = iNoTabs - 4
				Else
					iTabStop = iNoTabs - 5
				End If
			ElseIf iTabLen(j) = iMaxLen Then 
				iTabStop = 1
			End If
			
			For i = 1 To iTabStop
				' Entries start as Nothing, which VB string concatenation treats as empty.
				sTabs(j) = sTabs(j) & vbTab
			Next i
		Next j
		' Label padding uses the gap between the longest name and the label. A maximum of 20 and a
		' label of 8 give (12 + 3.5) / 7, about 2.21, rounded to 2. Because 20 >= 2 * 7, one more
		' is added, so sTabs(0) gets 3 tabs. A label at least as long as every name gets 1.
		iTabStop = CShort((((iMaxLen - iLblLen) + 3.5) / 7) \ 1)
		
		If iLblLen < iMaxLen And iMaxLen >= (iTabStop * 7) Then
			iTabStop = (((iMaxLen - iLblLen) + 3.5) / 7) \ 1 + 1
		ElseIf iLblLen < iMaxLen 
			iTabStop = (((iMaxLen - iLblLen) + 3.5) / 7) \ 1
		Else
			iTabStop = 1
		End If
		
		For i = 1 To iTabStop
			sTabs(0) = sTabs(0) & vbTab
		Next i
	End Sub
	
	
	
	''' <summary>
	''' Writes the first section: one line per case with its name and its row 2 value, compared to
	''' 'fatigue' after trimming and lower-casing. For fatigue cases, rows 3 and 4 share that line.
	''' For other cases they go to a second block after a blank line. Which header is printed, and
	''' whether that second block appears, both follow case 1's value.
	''' </summary>
	Private Sub WriteBatch1stSet(ByRef sBatchStrs(,) As String, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i, iNoStop As Short
		
		' write the first set of values to the .rtf file
		iNoStop = UBound(sBatchStrs, 2)
		For i = 1 To iNoStop
			If LCase(Trim(sBatchStrs(2, i))) = "fatigue" Then
				If i = 1 Then
					mvDummy = sBatchLbls(1) & vbTab & sTabs(0) & sBatchLbls(2) & vbTab & sBatchLbls(3) & vbTab & vbTab & sBatchLbls(4) & vbLf
					frmMain.rtfSumReport.AppendText(mvDummy)
				End If
				mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(2, i)) & vbTab & vbTab & Trim(sBatchStrs(3, i)) & vbTab & Trim(sBatchStrs(4, i)) & vbLf
			Else
				If i = 1 Then
					mvDummy = sBatchLbls(1) & vbTab & sTabs(0) & sBatchLbls(2) & vbLf
					frmMain.rtfSumReport.AppendText(mvDummy)
				End If
				mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(2, i)) & vbLf
			End If
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		
		If LCase(Trim(sBatchStrs(2, 1))) <> "fatigue" Then
			For i = 1 To iNoStop
				If i = 1 Then
					' The header starts with sTabs(0) and a tab where the first label would be, so
					' labels 3 and 4 sit over the values.
					mvDummy = sTabs(0) & vbTab & sBatchLbls(3) & vbTab & vbTab & sBatchLbls(4) & vbLf
					frmMain.rtfSumReport.AppendText(mvDummy)
				End If
				mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(3, i)) & vbTab & Trim(sBatchStrs(4, i)) & vbLf
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next i
			mvDummy = vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		End If
	End Sub
	
End Class
