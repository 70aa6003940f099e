' Builds the fracture-assessment part of the summary report in frmMain's rich text box and
' underlines its headings. FormatFractureFile314 opens the report source file and reads a version
' line and a method line. It then runs one of two writer sequences, depending on whether the
' method matches one of eight listed BS 7910, API RP 579 or CSA Z662 labels; miFracForm and
' miFrFile then pick the results writer. The private Format subs share the text span mlStart to
' mlEnding. Each one finds fixed heading strings with case-sensitive, whole-word searches and
' underlines the first match of each.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class clsTabReport
	
	'store the file start and end to aid in formatting
	
	
	'this variable is set on load if the undo rpt menu item is existing
	'if the *.cgd file is invalid then set to true.
	
	'%+0/-1 (92-95)
	Private Sub FormatSingFtgFrac()
		' Underlines headings of single-run or fatigue fracture results. Each search covers only
		' mlStart to mlEnding, so only the first match of a string in that span changes and a
		' later repeat stays plain. The strings must match exactly, including their leading or
		' trailing spaces.
		Dim llSearch As Integer
		
		' llSearch is reused by every search below, and only its comparison with -1 matters.
		With frmMain
			'find and change all instance of titles that used AskProc20.
			llSearch = .rtfSumReport.Find("t  ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			' Find returns -1 when the text is absent. Without this test, the underline would fall
			' on whatever text an earlier successful search left selected.
			If llSearch <> - 1 Then
				' Find has already selected the matched text. This parameterless Select only gives
				' the control focus and keeps that selection, so the font change applies to the
				' match alone.
				.rtfSumReport.Select()
				' Replaces the whole font of the selection, so any bold or other style the heading
				' had is dropped in favour of Arial 10 underline.
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			' The leading space is part of the search text, so a Depth heading at the very start
			' of a line is not matched by this search.
			llSearch = .rtfSumReport.Find(" Depth, a", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			' When miFracForm is 5, the a, 2a, 2c and c headings are all skipped and only Cycles,
			' Options and Leak or Break are underlined. With miFracForm = 1, for example, every
			' search in this branch runs.
			If miFracForm <> 5 Then
				llSearch = .rtfSumReport.Find("a   ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
				If llSearch <> - 1 Then
					.rtfSumReport.Select()
					.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
				End If
				
				' The single-space 2a heading is underlined only when the flaw type is not 2. The
				' two-space form on the next search is tried either way.
				If gclsFracTab.iFlawType <> 2 Then
					llSearch = .rtfSumReport.Find("2a ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
					If llSearch <> - 1 Then
						.rtfSumReport.Select()
						.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
					End If
				End If
				
				llSearch = .rtfSumReport.Find("2a  ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
				If llSearch <> - 1 Then
					.rtfSumReport.Select()
					.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
				End If
				
				llSearch = .rtfSumReport.Find(" Length, 2c", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
				If llSearch <> - 1 Then
					.rtfSumReport.Select()
					.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
				End If
				
				llSearch = .rtfSumReport.Find("2c   ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
				If llSearch <> - 1 Then
					.rtfSumReport.Select()
					.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
				End If
				
				' A lone c searched as a whole word underlines the first standalone c in the span,
				' whatever heading it sits in.
				llSearch = .rtfSumReport.Find("c", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
				If llSearch <> - 1 Then
					.rtfSumReport.Select()
					.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
				End If
			End If
			
			' These last three searches run for every miFracForm value.
			llSearch = .rtfSumReport.Find("Cycles", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Options", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Leak or Break", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
		End With
	End Sub
	
	'%+0/-2 (96-97)
	Private Sub FormatSingFtgAnnexK()
		' Underlines the Annex K single-run or fatigue headings with the same find, focus and
		' set-font steps and the same mlStart to mlEnding span as the other formatters.
		Dim llSearch As Integer
		
		With frmMain
			llSearch = .rtfSumReport.Find("Stress File", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			' Metric and imperial result headings are sought separately. A report may hold either,
			' both or neither, and each absent one is skipped.
			llSearch = .rtfSumReport.Find("Results(mm)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Results(in)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Geometry Limit", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Fracture Length", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Plastic Collapse Length", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Pass/Fail", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
		End With
	End Sub
	'%+0/-2 (28-31) + 68-70
	Private Sub FormatFracFr3()
		' Picks the critical-results formatter from miFracForm: 2 uses the NG-18 headings and any
		' other value uses the general ones. The value 5 then adds the Annex K pass. So for 5,
		' FormatCritFrac runs and then FormatCritAnnexK, while for 2 only FormatCritNG18 runs.
		If miFracForm <> 2 Then
			FormatCritFrac()
		Else
			FormatCritNG18()
		End If
		
		If miFracForm = 5 Then
			FormatCritAnnexK()
		End If
	End Sub
	
	'should cover lines 21-25, 40-41, 45-47, 57 and 62-89 for the fr3 file
	Private Sub FormatCritFrac()
		' Underlines the critical-size table headings: the depth and length labels, the a/t ratio,
		' the applied-stress fraction, each Stress and Pressure level from 100% down to 20%, and
		' Options. Each label is sought once, so only its first appearance in the span is
		' underlined.
		Dim llSearch As Integer
		With frmMain
			'search for depth, a
			llSearch = .rtfSumReport.Find("Depth, a", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'search for depth, 2a
			llSearch = .rtfSumReport.Find("Depth, 2a", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			
			'search for Length, 2c
			llSearch = .rtfSumReport.Find("Length, 2c", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'search for Length,  2c
			llSearch = .rtfSumReport.Find("Length,  2c", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			' Catches the two-space spelling of the heading. The single-space search above cannot
			' match it, because Find compares spaces exactly.
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'search for Length, 2a
			llSearch = .rtfSumReport.Find(" Length, 2a", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'search for Length, a
			llSearch = .rtfSumReport.Find(" Length, a", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Depth to Thickness Ratio, a/t", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Fraction of Applied Stress", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'Change Stress = 100% to underlined if present
			llSearch = .rtfSumReport.Find("Stress = 100%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Stress = 80%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Stress = 60%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Stress = 40%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Stress = 20%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'Change Pressure = 100% to underlined if present
			llSearch = .rtfSumReport.Find("Pressure = 100%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Pressure = 80%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Pressure = 60%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Pressure = 40%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Pressure = 20%", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Options", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
		End With
	End Sub
	
	'should cover lines 21, 27-41 & 45-47, 57 and 62-88 for the fr3 files
	Private Sub FormatCritNG18()
		' Underlines the NG-18 critical-results headings: Other Information, the two-space Length
		' label, each a/t row from 0.1 to 0.9, Rupture Pressure and Leak vs Rupture. Unlike
		' FormatCritFrac, it has no Depth searches and no single-space Length, 2c search.
		Dim llSearch As Integer
		
		'NG-18
		With frmMain
			
			'Other Information
			llSearch = .rtfSumReport.Find("Other Information", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			
			
			'search for Length,  2c
			llSearch = .rtfSumReport.Find("Length,  2c", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			'Change a/t = 0.1 to Underline if present
			llSearch = .rtfSumReport.Find("a/t = 0.1", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			' Each a/t value gets its own search. Whole-word matching stops a/t = 0.1 from
			' matching inside a longer value such as 0.15.
			llSearch = .rtfSumReport.Find("a/t = 0.2", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.3", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.4", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.5", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.6", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.7", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.8", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("a/t = 0.9", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			
			llSearch = .rtfSumReport.Find("Rupture Pressure", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Leak vs Rupture", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
		End With
	End Sub
	
	''' <summary>
	''' Adds underlines for the Annex K critical-results headings on top of those FormatCritFrac
	''' already set. Some headings are sought as separate pieces, such as Depth to Thickness and
	''' then Ratio, a/t.
	''' </summary>
	Private Sub FormatCritAnnexK()
		Dim llSearch As Integer
		
		
		With frmMain
			
			llSearch = .rtfSumReport.Find("Results(mm)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Results(in)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Depth to Thickness", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Ratio, a/t", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			' Failure with a trailing space, Length with a trailing space and Length with a
			' leading space are three distinct exact searches. Depending on the surrounding
			' spaces, the two Length searches may land on the same occurrence or on different
			' ones.
			llSearch = .rtfSumReport.Find("Failure ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find("Length ", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find(" Plastic Collapse", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
			
			llSearch = .rtfSumReport.Find(" Length", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
			If llSearch <> - 1 Then
				.rtfSumReport.Select()
				.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
			End If
		End With
	End Sub
	
	''' <summary>
	''' Writes the fracture report for the file named by msRptFrFile into the rich text box and then
	''' formats it. The method line read from the file chooses the writer sequence, and miFracForm
	''' and miFrFile choose the results section.
	''' </summary>
	Public Sub FormatFractureFile314()
		'this sub is for the *.fr2 or *.fr3 files.
		
		Dim iInFile2 As Short
		Dim iTitleFile As Short
		
		Try
			' Cleared at the start of each load so that a flag from an earlier failure does not
			' carry over. The catch block sets it again only for the cgd path error.
			mbUndoRpt = False
			' iInFile2 is then used as the file number for every Input call, every writer call and
			' the FileClose in Finally.
			OpenSumFile(iInFile2, msRptFrFile)
			
			SetUpRichTxt()
			
			' The first two records are read in order: the version into msVersion, then the method
			' into mvDummy. The writers continue from the position these reads leave.
			Input(iInFile2, msVersion)
			Input(iInFile2, mvDummy)
			
			' Lower-casing and trimming make the test ignore case and surrounding spaces. For
			' example, "  BS 7910 Level 2A " selects the stresses branch. Any text outside the
			' eight listed names, including an empty line, falls to the NG-18 branch.
			If VB.LCase(Trim(CStr(mvDummy))) = "bs7910 level 2a" Or VB.LCase(Trim(CStr(mvDummy))) = "bs7910 level 2b" Or VB.LCase(Trim(CStr(mvDummy))) = "bs 7910 level 2a" Or VB.LCase(Trim(CStr(mvDummy))) = "bs 7910 level 2b" Or VB.LCase(Trim(CStr(mvDummy))) = "api rp 579 level 3a" Or VB.LCase(Trim(CStr(mvDummy))) = "api rp 579 level 3b" Or VB.LCase(Trim(CStr(mvDummy))) = "csa z662-03 annex k" Or VB.LCase(Trim(CStr(mvDummy))) = "csa z662-03 appendix k" Then
				
				' All writers receive the same open file number. Since Input reads sequentially,
				' their call order decides which part of the file each one gets.
				WriteFormTitleBS7910(iTitleFile)
				WriteFracCaseDetails314(iInFile2)
				WriteFracGeo314(iInFile2)
				WriteMats314(iInFile2)
				WriteStresses314(iInFile2)
				WriteFracOpts314(iInFile2)
				
				'this section will write the segment of the
				'report that is different depending on the file extension
				If miFracForm = 5 Then
					' miFrFile picks among the Annex K writers: 1 for single results, 2 for
					' fatigue results, and any other value for critical results.
					If miFrFile = 1 Then
						WriteAppKSingleResults(iInFile2)
					ElseIf miFrFile = 2 Then 
						' For the fatigue case, the file type 2 is also stored on gclsReportTab's
						' miFrFile below.
						WriteAppKFtgResults(iInFile2)
						
						'storing the value not using a property
						gclsReportTab.miFrFile = 2
					Else
						WriteAppKCritResults(iInFile2)
					End If
				ElseIf miFrFile = 1 Or miFrFile = 2 Then 
					' Outside miFracForm 5, file types 1 and 2 share one writer and every other
					' value gets the fr3 writer. For example, miFracForm = 1 with miFrFile = 3
					' calls WriteFr3_314.
					WriteFr1OrFr2_314(iInFile2)
				Else
					WriteFr3_314(iInFile2)
				End If
			Else
				' Methods not in the list use the NG-18 title and pressures instead of stresses,
				' and no options section is written.
				WriteFormTitleNG18(iTitleFile)
				WriteFracCaseDetails314(iInFile2)
				WriteFracGeo314(iInFile2)
				WriteMats314(iInFile2)
				WritePressures314(iInFile2)
				
				' Only miFrFile decides here: 1 or 2 gives the single or fatigue writer, anything
				' else the fr3 writer. miFracForm is not consulted on this branch.
				If miFrFile = 1 Or miFrFile = 2 Then
					WriteNG18SingFtg314(iInFile2)
				Else
					WriteFr3NG18314(iInFile2)
				End If
			End If
			
			' The page formatting runs after every writer has finished, on either branch.
			FormatEndPg()
			
			FormatFracturePage()
			
			'goto the end of the rich txt box
			frmMain.rtfSumReport.SelectionStart = mlEnding
			
			' LockWindowUpdate with 0 releases the window-update lock so the report repaints. It
			' is repeated in the catch block so that a failed load does not leave the display
			' frozen.
			LockWindowUpdate(0)
			
		Catch ex As Exception
			LockWindowUpdate(0)
			
			' If mbFracCgdRead is True when the failure happens, the cgd-path message is shown;
			' any other failure gets the generic message.
			If mbFracCgdRead = True Then
				MessageBox.Show("The *.cgd file path is invalid for the selected file." & Chr(13) & "Open the *.fr2 file in NOTEPAD OR WordPad and insert a valid path.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Stop)
				
				'signal that the cgd is missing and that we do not need to
				'check for an fr? file
				mbUndoRpt = True
			Else
				MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			End If
			
			' Cleared on every failure, whichever message was shown.
			mbFRead = False
			
		Finally
			' Runs on success and failure alike, so the file opened above is released even when a
			' writer throws.
			FileClose(iInFile2)
		End Try
		
	End Sub
End Class
