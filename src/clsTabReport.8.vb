' Reads the comma-delimited result files that the caller has already opened under iFNum, stores
' each case's values in arrays on gclsFracTab, and appends tab-aligned tables to
' frmMain.rtfSumReport. Each reader skips a fixed number of header fields and then calls Input in
' the order the file lays out its fields, so that count has to match the file or every column
' shifts. The shared mvDummy serves as both the read buffer and the text being appended.
' iFRACUnits picks the (mm) or (in) label and how many decimals are shown. OLDWriteStresses hands
' stress output to the OLDOutput routines based on miFrFile.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class clsTabReport
	
	'miFr currently does not get set anywhere
	'3 = .frc/.src appk criteria file;  4 = .frf ?
	
	
	
	'.FSR SIMPLE STRESSES FILE
	Private Sub WriteAppKSingleResults(ByVal iFNum As Short)
		
		' Each record after the header holds a case name, geometry limit, L1max, L2max, safety
		' factor and pass/fail text; the arrays are 1-based and element 0 is never filled.
		Dim Idx As Short
		Dim dLimStr As String
		Dim dPlasticStr As String
		Dim sFtgStr As String
		Dim sSafefacStr As String
		Dim asPassFail() As String
		Dim sLenEng As String
		Dim l As Short
		
		' Only 0 means millimetres; any other value is labelled as inches.
		If gclsFracTab.iFRACUnits = 0 Then
			sLenEng = "(mm)"
		Else
			sLenEng = "(in)"
		End If
		
		' Nine header fields are thrown away before the first record.
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		Input(iFNum, mvDummy)
		mvDummy = vbLf & "Results" & sLenEng & vbLf & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		With gclsFracTab
			l = 0
			' l is bumped before a record is read, so if a numeric field fails IsNumeric, that
			' record still gets a row, with zeros in the fields it did not read.
			Do Until EOF(iFNum)
				l = l + 1
				ReDim Preserve .msCaseName(l)
				ReDim Preserve .mdAppK_GeoLimit(l)
				ReDim Preserve .mdAppK_L1max(l)
				ReDim Preserve .mdAppK_L2Max(l)
				ReDim Preserve .mfSafeFacRes(l)
				ReDim Preserve asPassFail(l)
				' Starting with an empty string means a record cut short prints a blank pass/fail
				' instead of Nothing.
				asPassFail(l) = ""
				Input(iFNum, mvDummy) : .msCaseName(l) = CStr(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mdAppK_GeoLimit(l) = CDbl(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mdAppK_L1max(l) = CDbl(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mdAppK_L2Max(l) = CDbl(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mfSafeFacRes(l) = CSng(mvDummy)
				Input(iFNum, mvDummy) : asPassFail(l) = CStr(mvDummy)
			Loop 
			
			mvDummy = "Case Name" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Geometry Limit" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Fracture Length" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			For Idx = 1 To l
				If .iFRACUnits = 0 Then
					' A value under 1 gets one more decimal, and inches get one more decimal than
					' mm: in mm 0.456 shows as "0.46" and 12.34 as "12.3", while in inches 0.0456
					' shows as "0.046".
					If .mdAppK_GeoLimit(Idx) < 1 Then
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.00")
					Else
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.0")
					End If
					If .mdAppK_L1max(Idx) < 1 Then
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.00")
					Else
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.0")
					End If
				Else
					If .mdAppK_GeoLimit(Idx) < 1 Then
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.000")
					Else
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.00")
					End If
					If .mdAppK_L1max(Idx) < 1 Then
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.000")
					Else
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.00")
					End If
				End If
				
				' Names shorter than 7 characters get a fourth tab so the geometry limit column
				' lines up with rows that have longer names.
				If Len(.msCaseName(Idx)) < 7 Then
					mvDummy = .msCaseName(Idx) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dLimStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dPlasticStr & vbLf
				Else
					mvDummy = .msCaseName(Idx) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dLimStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dPlasticStr & vbLf
				End If
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next Idx
			
			'write the plastic collapse length and the safety factor results.
			mvDummy = vbLf & vbLf & "Plastic Collapse Length" & VB.Chr(9) & VB.Chr(9) & "Safety Factor" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Pass/Fail" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			For Idx = 1 To l
				If .iFRACUnits = 0 Then
					If .mdAppK_L2Max(Idx) < 1 Then
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.00")
					Else
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.0")
					End If
				Else
					If .mdAppK_L2Max(Idx) < 1 Then
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.000")
					Else
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.00")
					End If
				End If
				' The safety factor format does not depend on units: 0.8567 shows as "0.857" and
				' 1.234 as "1.2".
				If .mfSafeFacRes(Idx) < 1 Then
					sSafefacStr = .mfSafeFacRes(Idx).ToString("###0.000")
				Else
					sSafefacStr = .mfSafeFacRes(Idx).ToString("###0.0")
				End If
				mvDummy = sFtgStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & sSafefacStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & asPassFail(Idx) & vbLf
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next Idx
		End With
		
	End Sub
	
	
	'.FSR Simple Stresses file
	Private Sub WriteAppKFtgResults(ByVal iFNum As Short)
		
		' This is the fatigue version of the single-results reader: it skips eleven header fields,
		' and each record also carries a fail-line value and a time, read just before the
		' pass/fail text.
		Dim Idx As Short
		Dim dLimStr As String
		Dim dPlasticStr As String
		Dim sFtgStr As String
		Dim sSafefacStr As String
		Dim sTimeStr As String
		Dim asPassFail() As String
		Dim l As Short
		Dim sLenEng As String
		
		With gclsFracTab
			If .iFRACUnits = 0 Then
				sLenEng = "(mm)"
			Else
				sLenEng = "(in)"
			End If
			
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			
			mvDummy = vbLf & "Results" & sLenEng & vbLf & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			l = 0
			Do Until EOF(iFNum)
				l = l + 1
				ReDim Preserve .msCaseName(l)
				ReDim Preserve .mdAppK_GeoLimit(l)
				ReDim Preserve .mdAppK_L1max(l)
				ReDim Preserve .mdAppK_L2Max(l)
				ReDim Preserve .mfSafeFacRes(l)
				' Fail-line and time arrays grow alongside the other per-case arrays so that one
				' index covers a whole case.
				ReDim Preserve .mfFailLineRes(l)
				ReDim Preserve .mfTimeRes(l)
				ReDim Preserve asPassFail(l)
				Input(iFNum, mvDummy) : .msCaseName(l) = CStr(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mdAppK_GeoLimit(l) = CDbl(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mdAppK_L1max(l) = CDbl(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mdAppK_L2Max(l) = CDbl(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mfSafeFacRes(l) = CSng(mvDummy)
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mfFailLineRes(l) = CSng(mvDummy)
				' ml_FracFail is overwritten on every record, so after the loop it holds the last
				' complete record's value; CLng rounds halves to even, so 2.5 becomes 2.
				.ml_FracFail = CLng(.mfFailLineRes(l))
				Input(iFNum, mvDummy)
				If Not IsNumeric(mvDummy) Then Exit Do
				.mfTimeRes(l) = CSng(mvDummy)
				Input(iFNum, mvDummy) : asPassFail(l) = CStr(mvDummy)
			Loop 
			
			mvDummy = "Case Name" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Geometry Limit" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Fracture Length" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			For Idx = 1 To l
				If .iFRACUnits = 0 Then
					If .mdAppK_GeoLimit(Idx) < 1 Then
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.00")
					Else
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.0")
					End If
					If .mdAppK_L1max(Idx) < 1 Then
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.00")
					Else
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.0")
					End If
				Else
					If .mdAppK_GeoLimit(Idx) < 1 Then
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.000")
					Else
						dLimStr = .mdAppK_GeoLimit(Idx).ToString("###0.00")
					End If
					If .mdAppK_L1max(Idx) < 1 Then
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.000")
					Else
						dPlasticStr = .mdAppK_L1max(Idx).ToString("###0.00")
					End If
				End If
				If Len(.msCaseName(Idx)) < 7 Then
					mvDummy = .msCaseName(Idx) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dLimStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dPlasticStr & vbLf
				Else
					mvDummy = .msCaseName(Idx) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dLimStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & dPlasticStr & vbLf
				End If
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next Idx
			'write the plastic collapse length and the safety factor results.
			mvDummy = vbLf & vbLf & "Plastic Collapse Length" & VB.Chr(9) & VB.Chr(9) & "Safety Factor" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Time(yrs)" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			For Idx = 1 To l
				If .iFRACUnits = 0 Then
					If .mdAppK_L2Max(Idx) < 1 Then
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.00")
					Else
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.0")
					End If
				Else
					If .mdAppK_L2Max(Idx) < 1 Then
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.000")
					Else
						sFtgStr = .mdAppK_L2Max(Idx).ToString("###0.00")
					End If
				End If
				If .mfSafeFacRes(Idx) < 1 Then
					sSafefacStr = .mfSafeFacRes(Idx).ToString("###0.000")
				Else
					sSafefacStr = .mfSafeFacRes(Idx).ToString("###0.0")
				End If
				' Times under 1 year get two decimals, so 0.456 shows as "0.46" and 12.34 as
				' "12.3".
				If .mfTimeRes(Idx) < 1 Then
					sTimeStr = .mfTimeRes(Idx).ToString("###0.00")
				Else
					sTimeStr = .mfTimeRes(Idx).ToString("###0.0")
				End If
				mvDummy = sFtgStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & sSafefacStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & sTimeStr & vbLf
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next Idx
			' The time column takes the third slot in the second table, so pass/fail is printed as
			' a third list in the same case order.
			mvDummy = vbLf & vbLf & "Pass/Fail" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			For Idx = 1 To l
				mvDummy = asPassFail(Idx) & vbLf
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next Idx
			' mfCnt always takes the fail-line value of the first record, however many records
			' were read.
			.mfCnt = .mfFailLineRes(1)
		End With
		
	End Sub
	
	'.frc Appk Criteria File
	Private Sub WriteAppKCritResults(ByVal iFNum As Short)
		
		' The criteria file has seven header fields and then exactly ten rows of depth, a/t ratio,
		' fracture length and plastic collapse length.
		Dim dLimStr As String
		Dim iIndex As Short
		Dim sLenEng As String
		With gclsFracTab
			If .iFRACUnits = 0 Then
				sLenEng = "(mm)"
			Else
				sLenEng = "(in)"
			End If
			'set the title for the depth
			If .iFlawType = 3 Then
				dLimStr = "Depth, 2a"
			Else
				dLimStr = "Depth, a"
			End If
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			Input(iFNum, mvDummy)
			mvDummy = vbLf & "Results" & sLenEng & vbLf & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			' ReDim without Preserve throws away earlier results; only indices 1 to 10 are filled.
			ReDim .md_aDepth(10)
			ReDim .mf_atFracRes(10)
			ReDim .mf_LrRes(10)
			ReDim .mf_DelrRes(10)
			For iIndex = 1 To 10
				' Input reads straight into the typed array elements, so a non-numeric field or a
				' file with fewer than ten rows raises an error here.
				Input(iFNum, .md_aDepth(iIndex))
				Input(iFNum, .mf_atFracRes(iIndex))
				Input(iFNum, .mf_LrRes(iIndex))
				Input(iFNum, .mf_DelrRes(iIndex))
			Next iIndex
			mvDummy = dLimStr & VB.Chr(9) & "Depth to Thickness" & VB.Chr(9) & VB.Chr(9) & "Fracture " & VB.Chr(9) & " Plastic Collapse" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			mvDummy = VB.Chr(9) & VB.Chr(9) & "Ratio, a/t" & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & "Length " & VB.Chr(9) & VB.Chr(9) & " Length" & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
			For iIndex = 1 To 10
				' Three precision tiers apply, and "###" drops the leading zero: 0.5 shows as
				' ".500", 3.2 as "3.20" and 12.34 as "12.3".
				If .md_aDepth(iIndex) < 1 Then
					dLimStr = .md_aDepth(iIndex).ToString("###.000")
				ElseIf .md_aDepth(iIndex) <= 5 Then 
					dLimStr = .md_aDepth(iIndex).ToString("###.00")
				Else
					dLimStr = .md_aDepth(iIndex).ToString("###.0")
				End If
				' The ratio always gets two decimals and both lengths one, so 0.25 shows as ".25"
				' and a length of 0.04 as ".0".
				mvDummy = dLimStr & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & .mf_atFracRes(iIndex).ToString("###.00") & VB.Chr(9) & VB.Chr(9) & VB.Chr(9) & .mf_LrRes(iIndex).ToString("###.0") & VB.Chr(9) & VB.Chr(9) & .mf_DelrRes(iIndex).ToString("###.0") & vbLf
				frmMain.rtfSumReport.AppendText(mvDummy)
			Next iIndex
		End With
	End Sub
	
	
	'.FRS Stresses
	Private Sub OLDWriteStresses(ByVal iFNum As Short, ByRef sTitles() As String, ByRef sChrtTitles As String)
		
		' mbStressFile is cleared so the stress routines can set it; afterwards, a trailing line
		' feed is added only for FR1/FR2 files where it is still False.
		mbStressFile = False
		If miFrFile = 1 Or miFrFile = 2 Then
			OLDOutputStressFR1FR2(iFNum, sTitles, sChrtTitles)
		Else
			' With a units value of 1, a blank line goes to the clipboard before the FR3 stress
			' output.
			If gclsFracTab.iFRACUnits = 1 Then '4/8/2003
				WriteToClipboard(" " & vbCrLf) 'offset 2 Mpa values to the left in each line
			End If
			' This relies on mvDummy still holding the last field the caller read: if it starts
			' with "S" (in any case), the loading line counts as already read, and otherwise one
			' more field is used up so OLDOutputStressFR3 starts at the data.
			If UCase(VB.Left(mvDummy, 1)) <> "S" Then
				Input(iFNum, mvDummy) '!SIMPLE LOADING or LINEAR LOADING
			End If
			OLDOutputStressFR3(iFNum, sChrtTitles)
		End If
		
		If (miFrFile = 1 Or miFrFile = 2) And Not mbStressFile Then
			mvDummy = vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		End If
		'added code to eliminate a line between the R1-R2 plot and table
		
	End Sub
End Class
