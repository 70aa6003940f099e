' Writes a tab-aligned batch summary into frmMain.rtfSumReport, one section per routine, through
' the shared line buffer mvDummy. Each section appends a header row of labels from sBatchLbls
' padded by sTabs(0), then one row per column index of the batch arrays, then a blank line. Each
' row starts with the trimmed sBatchStrs(1, i) and the padding sTabs(i), so sTabs needs an element
' for every row written. FormatBatchSum styles the report by searching between mlStart and
' mlEnding, so it can only style text that has already been appended. CMDSumSpmChart checks that a
' spectrum file is loaded, then shows the results graph dialog modally.
Option Strict Off
Option Explicit On

Partial Public Class clsTabReport


	''' <summary>
	''' Chooses tab padding from text lengths so that the label-5, label-6 and label-7 columns stay
	''' aligned however long the row-5 and row-6 values are.
	''' </summary>
	Private Sub WriteBatch2ndSet(ByRef sBatchStrs(,) As String, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim lLeng, lMaxLeng, lSpace2nd, i As Short
		Dim sSpace2nd As String

		' Sized to the row count with index 0 unused, because every loop here starts at 1.
		Dim sSpmCalLen() As Short
		'UPGRADE_WARNING: Array has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		ReDim sSpmCalLen(0 To UBound(sBatchStrs, 2))

		Dim iTab As Short
		Dim iMaxCharNum As Short
		Dim sTabWColumn As String
		sTabWColumn = ""
		Dim xTab As Object
		xTab = Nothing

		Dim BatchSnArrs(UBound(sBatchStrs,2)) As String
		iMaxCharNum = 0
		' Finds the longest trimmed row-6 value and picks the tabs that follow each row-5 value:
		' one tab above 7 characters, three tabs below 4, otherwise two. For example, "ABCDE" (5
		' characters) gets two tabs.
		For i = 1 To UBound(sBatchStrs,2)
			sSpmCalLen(i) = Len(Trim(sBatchStrs(6, i)))
			If sSpmCalLen(i) > iMaxCharNum Then iMaxCharNum = sSpmCalLen(i)
			If Len(Trim(sBatchStrs(5, i))) > 7 Then
				BatchSnArrs(i) = vbTab
			ElseIf Len(Trim(sBatchStrs(5, i))) < 4 Then 
				BatchSnArrs(i) = vbTab & vbTab & vbTab
			Else
				BatchSnArrs(i) = vbTab & vbTab
			End If
		Next i
		' Example: a longest row-6 value of 15 characters gives one tab before label 7 and one tab
		' before each row-7 value. Above 28 no branch runs, so sTabWColumn stays empty and xTab
		' keeps its initial Nothing.
		If iMaxCharNum <= 7 Then
			sTabWColumn = vbTab
			xTab = vbTab & vbTab
		ElseIf iMaxCharNum <= 21 Then 
			sTabWColumn = vbTab
			xTab = vbTab
		ElseIf iMaxCharNum <= 28 Then 
			sTabWColumn = vbTab & vbTab & vbTab 
			xTab = vbTab
		End If

		mvDummy = sTabs(0) & vbTab & sBatchLbls(5) & vbTab & vbTab & sBatchLbls(6) & sTabWColumn & sBatchLbls(7) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)

		For i = 1 To UBound(sBatchStrs,2)
			' xTab is an Object, so the + joins are late-bound under Option Strict Off.
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(5, i)) & BatchSnArrs(i) & Trim(sBatchStrs(6, i)) + xTab + Trim(sBatchStrs(7, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i

		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteBatch3rdSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		' The row count comes from fBatchSngs, so sBatchStrs and sTabs need at least as many
		' columns or elements.
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(8) & vbTab & sBatchLbls(9) & vbTab & sBatchLbls(10) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' Trim turns each Single into its default string form, with no fixed number of
			' decimals.
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(fBatchSngs(1, i)) + vbTab + vbTab + Trim(fBatchSngs(2, i)) + vbTab + vbTab + Trim(fBatchSngs(3, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteBatch4thSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(11) & vbTab & sBatchLbls(12) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(fBatchSngs(4, i)) + vbTab + vbTab + Trim(fBatchSngs(5, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteBatch5thSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(13) & vbTab & sBatchLbls(14) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' Fixed four decimals with grouping; for example, 1234.5 prints as "1,234.5000".
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & fBatchSngs(6, i).ToString("###,##0.0000") & vbTab & vbTab & fBatchSngs(7, i).ToString("###,##0.0000") & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i

		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteBatch6thSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(15) & vbTab & sBatchLbls(16) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' Rounds to a whole number with grouping; for example, 12345.6 prints as "12,346".
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(fBatchSngs(8, i)) & vbTab & vbTab & fBatchSngs(9, i).ToString("##,##0") & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteBatch7thSet(ByRef sBatchStrs(,) As String, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(sBatchStrs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(17) & vbTab & sBatchLbls(18) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' Tests the untrimmed length. Values under 8 characters get two tabs and longer ones
			' get one, so the row-9 value lands on the same tab stop; for example, "ABC" gets two
			' tabs.
			If Len(sBatchStrs(8, i)) < 8 Then
				mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(8, i)) & vbTab & vbTab & Trim(sBatchStrs(9, i)) & vbLf
			Else
				mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(8, i)) & vbTab & Trim(sBatchStrs(9, i)) & vbLf
			End If
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch1stSet(ByRef sBatchStrs(,) As String, ByRef sBatchLbls() As String, ByRef fBatchSngs(,) As Single, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		' The header is written inside the loop on its first pass. If sBatchStrs has no column
		' beyond 0, no header appears and only the blank line is written.
		For i = 1 To UBound(sBatchStrs,2)
			If i = 1 Then 
				mvDummy = sBatchLbls(1) & vbTab & sTabs(0) & sBatchLbls(2) & vbTab & vbTab & sBatchLbls(3) & vbTab & vbTab & sBatchLbls(4) & vbLf
				frmMain.rtfSumReport.AppendText(mvDummy)
			End If
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(2, i)) & vbTab & vbTab & vbTab & Trim(sBatchStrs(3, i)) + vbTab + Trim(fBatchSngs(1, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch2ndSet(ByRef sBatchStrs(,) As String, ByRef sBatchLbls() As String, ByRef fBatchSngs(,) As Single, ByRef sTabs() As String)
		Dim i, lLeng As Short
		Dim iMaxFlawNum As Short
		Dim iTestInsMaxChNum As Short
		Dim iTabsNeed, iTab, lTab, lTotChs As Short
		iMaxFlawNum = UBound(sBatchStrs,2)

		Dim sTabCompen(0 To UBound(sBatchStrs,2)) As String

		lTotChs = 28
		' Builds for each row enough tabs to move the row-4 value to a 28-character column,
		' counting 7 characters per tab.
		For i = 1 To iMaxFlawNum
			lLeng = Len(Trim(sBatchStrs(4, i)))
			' Math.Round rounds halves to even. Examples: length 10 gives 18/7 = 2.57, so 3 tabs;
			' length 5 gives 3, less 1, so 2; length 25 gives 0.43, so 0 tabs; length 30 gives 0,
			' then the next test sets it to 1.
			iTabsNeed = CShort(Math.Round((28 - lLeng) / 7))
			If lLeng <= 7 Then iTabsNeed = iTabsNeed - 1
			If lLeng >= 28 Then iTabsNeed = 1
			For lTab = 1 To iTabsNeed
				sTabCompen(i) = sTabCompen(i) & vbTab
			Next lTab
		Next i

		mvDummy = sTabs(0) & vbTab & sBatchLbls(5) & vbTab & vbTab & sBatchLbls(6) & vbTab & sBatchLbls(7) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' Unlike the other sections, no tab is placed between the row-1 text and sTabs(i).
			mvDummy = Trim(sBatchStrs(1, i)) & sTabs(i) & Trim(sBatchStrs(4, i)) & sTabCompen(i) & Trim(fBatchSngs(2, i)) + vbTab + vbTab + Trim(fBatchSngs(3, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch3rdSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(8) & vbTab & vbTab & vbTab & sBatchLbls(9) & vbTab & sBatchLbls(10) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(sBatchStrs(5, i)) & vbTab & vbTab & vbTab & Trim(sBatchStrs(6, i)) + vbTab + Trim(fBatchSngs(4, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch4thSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(11) & vbTab & vbTab & sBatchLbls(12) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(fBatchSngs(5, i)) + vbTab + vbTab + vbTab + Trim(fBatchSngs(6, i)) + vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch5thSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(13) & vbTab & vbTab & sBatchLbls(14) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' Scientific format with two decimals; for example, 0.000123 prints as "1.23E-04".
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & fBatchSngs(7, i).ToString("###,##0.0000") & vbTab & vbTab & vbTab & fBatchSngs(8, i).ToString("0.00E+00") & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch6thSet(ByRef sBatchStrs(,) As String, ByRef fBatchSngs(,) As Single, ByRef sBatchLbls() As String, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		Dim chAvgUss As Single
		iMaxFlawNum = UBound(fBatchSngs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(15) & vbTab & vbTab & sBatchLbls(16) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' CSng parses the row-7 text with the current culture and throws if the text is not
			' numeric. CStr then prints it in the default Single form.
			chAvgUss = CSng(sBatchStrs(7, i))
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & Trim(fBatchSngs(9, i)) & vbTab & vbTab & vbTab & vbTab & vbTab & CStr(chAvgUss) & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i

		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub WriteSNBatch7thSet(ByRef sBatchStrs(,) As String, ByRef sBatchLbls() As String, ByRef fBatchSngs(,) As Single, ByRef sTabs() As String)
		Dim i As Short
		Dim iMaxFlawNum As Short
		iMaxFlawNum = UBound(sBatchStrs,2)

		mvDummy = sTabs(0) & vbTab & sBatchLbls(17) & vbTab & vbTab & vbTab & sBatchLbls(18) & vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		For i = 1 To iMaxFlawNum
			' The Single is joined with &, so it prints in its default string form without Trim or
			' a format string.
			mvDummy = Trim(sBatchStrs(1, i)) & vbTab & sTabs(i) & fBatchSngs(10, i) & vbTab & vbTab & sBatchStrs(8, i) & vbLf
			frmMain.rtfSumReport.AppendText(mvDummy)
		Next i
		mvDummy = vbLf
		frmMain.rtfSumReport.AppendText(mvDummy)
		Return
	End Sub

	Private Sub FormatBatchSum(ByRef sBatchLbls() As String)
		Dim i As Short
		Dim ch2bLocated As Integer

		With frmMain

			' Find returns -1 when the text is absent. On a match it selects the found text, so
			' SelectionFont styles only that match. Only the first occurrence between mlStart and
			' mlEnding is styled.
			ch2bLocated = .rtfSumReport.Find("Batch Summary File", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If ch2bLocated <> -1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Bold)
			End If

			' Labels 1 to 18 are styled, so sBatchLbls needs an element at index 18. A label that
			' also appears earlier in the range styles that earlier text instead.
			For i = 1 To 18
				ch2bLocated = .rtfSumReport.Find(sBatchLbls(i), mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
				If ch2bLocated <> -1 Then
					.rtfSumReport.Select()
					.rtfSumReport.SelectionFont = New Font("Arial", 10, FontStyle.Underline)
				End If
			Next i
		End With
	End Sub

	Public Sub CMDSumSpmChart()
		' Both values are set before the file check, and mbRptReadSpm stays True while the dialog
		' is open.
		miModule = 1
		mbRptReadSpm = True

		If (msRptSpmFile = "") Or Not (mbFRead) Then
			MessageBox.Show("Please select a Spectrum File", "Please select a file", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return
		End If

		' ShowDialog blocks until the graph form closes, so Backup and the flag reset run only
		' after the user leaves the dialog.
		frmFinalResultsGraph.ShowDialog()

		Call frmMain.Backup()

		mbRptReadSpm = False
	End Sub
End Class
