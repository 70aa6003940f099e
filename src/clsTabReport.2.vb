Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1Chart
Imports System.Math

Partial Public Class clsTabReport
	
	Private Sub WriteSpmEq()
		'Summary: The purpose of this code is to format the new spectrum if it was loaded as equations
		
		Dim sTempUnits As String '• Temporary Holder
        Dim sNADeltaSunits As String '• Temporary Holder
        Dim gclsFtg As clsTabFtg = gclsFtgTab

        '━Set up units-and-display
		If gclsFtg.iFTGUnits = 0 Then
			sTempUnits = "mm"
            sNADeltaSunits = "MPa"
		Else
			sTempUnits = "in"
            sNADeltaSunits = "psi"
		End If

        '━In the case or a crack growth analysis
        If gclsFtg.bQYC Then
            ' Types 0 and 1 are crack growth cases. Any other type is written as an S-N damage
            ' case.
            If gclsFtg.iQYType = 0 Or gclsFtg.iQYType = 1 Then
                mvDummy = vbLf & "Annual Spectrum Indicator Cycles: " & gclsFtg.dQYieldCycle.ToString & vbLf

                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                If gclsFtg.iQYType = 0 Then
                    mvDummy = "Analysis Type: BS 7910 Curved Shell" & vbLf
                Else
                    mvDummy = "Analysis Type: BS 7910 Flat Plate" & vbLf
                End If
                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                mvDummy = "Wall Thickness, t (" & sTempUnits & ") = " & gclsFtg.fQYCThick.ToString & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                ' fQYCDiam holds the pipe diameter for a shell and the plate width for a plate.
                If gclsFtg.iQYType = 0 Then
                    mvDummy = "Pipe Diameter, OD (" & sTempUnits & ") = " & gclsFtg.fQYCDiam.ToString & vbLf
                    modUtils.WriteToClipboard(vbCrLf & mvDummy)
                Else
                    mvDummy = "Plate Width, W (" & sTempUnits & ") = " & gclsFtg.fQYCDiam.ToString & vbLf
                    modUtils.WriteToClipboard(vbCrLf & mvDummy)
                End If

                mvDummy = "Depth, a (" & sTempUnits & ") = " & gclsFtg.dQYDepth.ToString & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
                mvDummy = "Length, 2c (" & sTempUnits & ") = " & gclsFtg.dQYLength.ToString & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
            Else
                ' Damage below 0.01 uses scientific notation so it does not show as 0.000. For
                ' example, 0.0042 gives "4.20E-03" and 0.25 gives "0.250".
                If gclsFtg.fQYSNResult < 0.01 Then
                    mvDummy = vbLf & "Annual Spectrum Damage: " & gclsFtg.fQYSNResult.ToString("0.00E+00") & vbLf
                Else
                    mvDummy = vbLf & "Annual Spectrum Damage: " & gclsFtg.fQYSNResult.ToString("#0.000") & vbLf
                End If
				modUtils.WriteToClipboard(vbCrLf & mvDummy)

                mvDummy = "Analysis Type: SN Damage Tolerence" & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                If gclsFtg.bQYSNLinear Then
                    mvDummy = "Linear BS 7608 - Detail F" & vbLf
                Else
                    mvDummy = "Bi-linear BS 7608 - Detail F" & vbLf
                End If
                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                mvDummy = "Membrane Stress Transfer Function (" & sNADeltaSunits & "/" & gclsFtg.sSpmFileUnits & ") = " & gclsFtg.fQYSNMemTF.ToString & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                mvDummy = "Bending Stress Transfer Function (" & sNADeltaSunits & "/" & gclsFtg.sSpmFileUnits & ") = " & gclsFtg.fQYSNBendTF.ToString & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
            End If

            mvDummy = "Yield Strength (" & sNADeltaSunits & ") = " & gclsFtg.fQYCYs.ToString & vbLf
            modUtils.WriteToClipboard(vbCrLf & mvDummy)
            mvDummy = "Fraction of Yield (%) = " & gclsFtg.fQYFrac.ToString & vbLf
            modUtils.WriteToClipboard(vbCrLf & mvDummy)
        End If

        '━Header of the pressure and frequency table
        mvDummy = vbLf & "Pressure" & vbTab & vbTab & "Frequency" & vbLf
        modUtils.WriteToClipboard(vbCrLf & mvDummy)

        ' This clears only the local reference. gclsFtgTab keeps its object.
        gclsFtg = Nothing
    End Sub

    Private Sub WriteSpmPRange()
        'Summary: The purpose of this code is to formate Pressure Ranges
        
        Dim j As Integer
        Dim i As Integer
        Dim gclsFtg As clsTabFtg = gclsFtgTab

        '━Writes Pressures and their associated frequencies
        j = gclsFtg.mfSpmFilePRange.GetUpperBound(0)
		For i = 1 To j
			' A value longer than 6 characters gets one tab fewer so the frequency column stays
			' aligned. For example, "1234.5" gets three tabs and "1234.56" gets two.
			If Len(gclsFtg.mfSpmFilePRange(i).ToString) > 6 Then
                mvDummy = gclsFtg.mfSpmFilePRange(i) & vbTab & vbTab & gclsFtg.mfSpmFileFreq(i)
            Else
                mvDummy = gclsFtg.mfSpmFilePRange(i) & vbTab & vbTab & vbTab & gclsFtg.mfSpmFileFreq(i)
            End If
			' Only the first row gets a leading line break, and each row is followed by its own
			' line feed.
			If i = 1 Then
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
            Else
                modUtils.WriteToClipboard(mvDummy)
            End If
			mvDummy = vbLf
            modUtils.WriteToClipboard(vbCrLf & mvDummy)
        Next i

        gclsFtg = Nothing
    End Sub

    Private Sub WriteRain3DMatrix()
        'Summary: The purpose of this code is to format the Rainflow 3D Matrix
        
        Dim k As Integer
        Dim i As Short
        Dim j As Short

        Try
            Dim oRain As clsTabRainflow = gclsRainTab
            k = gclsFtgTab.mfMeanBins.GetUpperBound(0)

            For i = 1 To k
                ' A block starts at i = 1 and every third bin after it (1, 4, 7, ...). Each block
                ' prints at most three mean bins, i to i + 2.
                If (i - 1) Mod 3 = 0 Then
                    If i = 1 Then
                        mvDummy = vbLf & "Load Range" & vbTab & vbTab & "Mean Freq." & vbTab & vbTab & "Mean Freq." & vbTab & vbTab & "Mean Freq." & vbLf
                        modUtils.WriteToClipboard(mvDummy)
                    End If

                    mvDummy = vbTab & vbTab & vbTab & Math.Round(gclsFtgTab.mfMeanBins(i), 2)

                    If i + 1 <= k Then
                        ' The tab count depends on the length of the previous column's rounded
                        ' value, so columns with long values still line up.
                        If Len(CStr(Math.Round(gclsFtgTab.mfMeanBins(i), 2))) > 6 Then
                            mvDummy = mvDummy & vbTab & vbTab & Math.Round(gclsFtgTab.mfMeanBins(i + 1), 2)
                        Else
                            mvDummy = mvDummy & vbTab & vbTab & vbTab & Math.Round(gclsFtgTab.mfMeanBins(i + 1), 2)
                        End If
                    End If

                    If i + 2 <= k Then
                        If Len(CStr(Math.Round(gclsFtgTab.mfMeanBins(i + 1), 2))) > 6 Then
                            mvDummy = mvDummy & vbTab & vbTab & Math.Round(gclsFtgTab.mfMeanBins(i + 2), 2)
                        Else
                            mvDummy = mvDummy & vbTab & vbTab & vbTab & Math.Round(gclsFtgTab.mfMeanBins(i + 2), 2)
                        End If
                    End If

                    modUtils.WriteToClipboard(vbCrLf & mvDummy & vbCrLf)

                    ' Rows are counted from mutMeanPts, but the pressure comes from
                    ' mfSpmFilePRange(j). Both mfSpmFilePRange and every lMeanFreq must be long
                    ' enough, or the Try ends the table where it stands with no message.
                    For j = 1 To oRain.mutMeanPts.GetUpperBound(0)
                        If Len(CStr(Math.Round(gclsFtgTab.mfSpmFilePRange(j), 2))) > 6 Then
                            mvDummy = gclsFtgTab.mfSpmFilePRange(j).ToString & vbTab & vbTab & oRain.mutMeanPts(j).lMeanFreq(i).ToString
                        Else
                            mvDummy = gclsFtgTab.mfSpmFilePRange(j).ToString & vbTab & vbTab & vbTab & oRain.mutMeanPts(j).lMeanFreq(i).ToString
                        End If

                        If i + 1 <= k Then
                            mvDummy = mvDummy & vbTab & vbTab & vbTab & oRain.mutMeanPts(j).lMeanFreq(i + 1).ToString
                        End If

                        If i + 2 <= k Then
                            mvDummy = mvDummy & vbTab & vbTab & vbTab & oRain.mutMeanPts(j).lMeanFreq(i + 2).ToString
                        End If

                        modUtils.WriteToClipboard(vbCrLf & mvDummy & vbCrLf)
                    Next j

                    ' The blank separator is written only when k is not in i to i + 2, so no
                    ' separator follows the final block.
                    If i <> k And i + 1 <> k And i + 2 <> k Then
                        modUtils.WriteToClipboard(vbNewLine & " ")
                    End If
                End If
            Next i

            oRain = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WriteSpmLoadRate()
        'Summary: The purpose of this code is to format Load Rate
        
        Dim iNum As Integer
        Dim i As Integer
        Try
            Dim oTab As clsTabFtg = gclsFtgTab
            iNum = oTab.mfPTRange.GetUpperBound(0)
            ' The header is written only when there is at least one entry. Index 0 is never
            ' written.
            If iNum > 0 Then
                mvDummy = vbLf & "Load Rate" & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
            End If
            For i = 1 To iNum
                ' The range is rounded to 2 places, and the frequency is written as stored. For
                ' example, 12.3456 gives "12.35".
                mvDummy = CStr((Math.Round(oTab.mfPTRange(i), 2))) & vbTab & vbTab & vbTab & oTab.mfPTFreq(i)
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
                mvDummy = vbLf
                modUtils.WriteToClipboard(mvDummy)
            Next i

            oTab = Nothing
        Catch ex As Exception
        End Try
    End Sub

	Private Sub WriteSpmRratio()
        'Summary: The purpose of this code is to format R-ratio

		Dim iNum As Integer
        Dim i As Integer
        Try
            Dim oTab As clsTabFtg = gclsFtgTab
            iNum = oTab.mfRratioRange.GetUpperBound(0)
            ' As with load rate, an empty table writes nothing, and any error leaves the table
            ' partly written without a message.
            If iNum > 0 Then
                mvDummy = vbLf & "R-ratio" & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
            End If

            For i = 1 To iNum
                mvDummy = CStr((Math.Round(oTab.mfRratioRange(i), 2))) & vbTab & vbTab & vbTab & oTab.mfRratioFreq(i)
                modUtils.WriteToClipboard(vbCrLf & mvDummy)
                mvDummy = vbLf
                modUtils.WriteToClipboard(mvDummy)
            Next i

            oTab = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FormatEndPg()
        'Summary: The purpose of this code is to structure the ending page of the FATRIG file

        '━Saving the Start and End of this fatigue section
        '━then formatting
        Me.mvDummy = vbLf & vbLf & vbLf
        modUtils.WriteToClipboard(vbCrLf & vbCrLf & vbCrLf & mvDummy)
		' The caret position after the trailing blank lines becomes the end of this section for
		' later searches.
		mlEnding = frmMain.rtfSumReport.SelectionStart
	End Sub

    Private Sub FormatSpectrumPage()
        'Summary: The purpose of this code is to structure the spectrum page of the FATRIG file


        Dim StartN As Int32           'Starting Position of search
        Dim iTemp As String
		Dim iNum As Short
        Dim oFrm As frmMain = frmMain

        '━Find and format "Rainflow Analysis" for the FTG file, main title
        StartN = oFrm.rtfSumReport.Find("Rainflow Analysis", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            oFrm.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        End If

        '━Find "Load Characterization"
        StartN = frmMain.rtfSumReport.Find("Load Characterization", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            ' Select() with no arguments only activates the control and leaves the text selected
            ' by Find in place.
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        End If

        '━Find "Loading Data Files"
        StartN = frmMain.rtfSumReport.Find("Loading Data Files", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            ' Setting a new Font replaces the whole style, so underlined titles are not bold.
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        StartN = frmMain.rtfSumReport.Find("User Description", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        '━Finds and formats "Data Summary Information" for the FTG file
        StartN = frmMain.rtfSumReport.Find("Data Summary Information", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        '━Find "Pressure"
        StartN = frmMain.rtfSumReport.Find("Pressure", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        '━Find "Frequency"
        StartN = frmMain.rtfSumReport.Find("Frequency", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        '━Find "Load Rate"
        StartN = frmMain.rtfSumReport.Find("Load Rate", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        '━Find "R-ratio"
        StartN = frmMain.rtfSumReport.Find("R-ratio", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
        If StartN <> -1 Then
            frmMain.rtfSumReport.Select()
            frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        '━Writes Load Range
        If mfVersion >= 4.2 Then 'Add Underline to Load Range Title
            StartN = frmMain.rtfSumReport.Find("Load Range", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If StartN <> -1 Then
                frmMain.rtfSumReport.Select()
                frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
            End If

            'Adds underline to load ranges (mPa)
            For iNum = 1 To gclsFtgTab.mfMeanBins.GetUpperBound(0)
                ' Bins are rounded to 2 places, as WriteRain3DMatrix writes them, so the search
                ' text matches the printed header. Only the first whole-word match in the range is
                ' underlined, so an equal pressure value earlier in the section would take the
                ' underline instead.
                iTemp = Math.Round(gclsFtgTab.mfMeanBins(iNum), 2).ToString
                StartN = frmMain.rtfSumReport.Find(iTemp, mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
                If StartN <> -1 Then
                    frmMain.rtfSumReport.Select()
                    frmMain.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
                End If
            Next iNum
        End If

        oFrm = Nothing
    End Sub

    Public Sub CMDSummaryFtg()
        'Summary: The purpose of this code is to run all the code required to close the FATRIG files

        miModule = 2
        frmMain.cmdSumFtgChrt.Enabled = True


        '━Code for first time entry

        ''---------------------------------
        ''no Files have been loaded so far
        ''---------------------------------
        mbFRead = True

        ' Only the value after OpenReportFile decides whether the file is written to the report.
        Dim bFtgOpened As Boolean = True
        mbMultiStress = False

        OpenReportFile(bFtgOpened)

        If bFtgOpened Then
            ' A file was selected. Second, write out the contents of the file
            FileToRichText()

            ' Once the file has been placed in the text box return it to unlocked
            If mbFRead Then
                '━Backup
                frmMain.Backup()

                mbGraphIn = False

            End If
        End If
	End Sub
	
	
	Public Sub FormatSNAFile()
        'Summary: The purpose of this code is to Open the FATRIG File
        Dim iFNum As Short

        Try
            ' Inputs, summary and results read one after another from the same file number, so the
            ' call order must follow the order of the fields in the file.
            OpenSumFile(iFNum, msRptFtgFile)   ' Opens the file
            SetUpRichTxt()

            WriteSnaHeader()
            WriteRptSNInputs(iFNum)
            WriteRptSNSummary(iFNum)
            WriteRptSNResults(iFNum)
            FileClose(iFNum)   ' Closes the file

            ' Find the ending node for the section being written
            FormatEndPg()

            ' Starting Node is found from main write section (SetUpRichTxt())
            ' Ending node is found from endpage function above
            ' Format the page for spectrum
            FormatSNPage()

            ' Reset the starting node for the next write up
            ' Unlock Screen
            frmMain.rtfSumReport.SelectionStart = mlEnding
            modUtils.LockWindowUpdate(0)

            mbFRead = True
            Exit Sub
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in file load.", "Error in File Load", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand)
            mbFRead = False
            Exit Sub
        Finally
            FileClose(iFNum)
        End Try
	End Sub

    Private Sub OpenSumFile(ByRef iFNum As Short, ByVal sFName As String)
        'Summary: The purpose of this code is to Open the FATRIG File

        mbRightHeader = False
        ' FreeFile returns an unused file number. It is passed back ByRef so the caller can read
        ' from and close the same file.
        iFNum = FreeFile()
        FileSystem.FileOpen(CInt(iFNum), sFName, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
    End Sub

    Private Sub WriteSnaHeader()
        'Summary: The purpose of this code is to write the S-N analysis header
        mvDummy = "S-N Damage Accumulation Analysis"
        modUtils.WriteToClipboard(vbCrLf & mvDummy & vbCrLf & vbCrLf & vbCrLf)
        mvDummy = "S-N Case Details"
        modUtils.WriteToClipboard(mvDummy & vbNewLine)
    End Sub

    Private Sub WriteRptSNInputs(ByVal iFNum As Short)
        Dim sTemp As String

        ''---------------
        ''UNITS INFORMATION
        ''	READ FROM FILE:  SI or English
        ''	READ FROM FILE:  Units Name
        ''	assign gclsFtgTab.iFTGUnits 0 for SI, 1 for Eng
        ''---------------
        FileSystem.Input(CInt(iFNum), mvDummy)  ' Line 2, ignore
        FileSystem.Input(CInt(iFNum), mvDummy)  ' Line 3, ignore
        FileSystem.Input(CInt(iFNum), mvDummy)  ' Line 4, assign to gclsFtgTab.iFTGUnits
        FileSystem.Input(CInt(iFNum), mvDummy2) ' Line 5, units name
        sTemp = CStr(mvDummy)
        ' The match ignores case. Text containing "SI" or "METRIC" sets SI (0), and anything else
        ' sets English (1).
        If sTemp.ToUpper.Contains("SI") Or sTemp.ToUpper.Contains("METRIC") Then
            gclsFtgTab.iFTGUnits = 0
        Else
            gclsFtgTab.iFTGUnits = 1
        End If

        ' The line is written as "units (units name)".
        mvDummy = mvDummy & " (" & mvDummy2 & ")"
        modUtils.WriteToClipboard(vbCrLf & mvDummy)
        FileSystem.Input(CInt(iFNum), mvDummy)


        ''---------------
        ''SN CURVE
        ''---------------
        modUtils.WriteToClipboard(vbCrLf & mvDummy & vbCrLf & vbCrLf)
        WriteRptSNCurve(iFNum)
        modUtils.WriteToClipboard(" " & vbNewLine)


        ''---------------
        ''READ FROM FILE
        ''	1) Loading descriptions
        ''	2) ANALYSIS OPTIONS
        ''---------------
        mvDummy = ""
        ' Each FileSystem.Input reads one comma- or newline-delimited field, so an unquoted comma
        ' in a line shifts every later read. The loop stops at the first field starting with
        ' "cycle", in any case, and does not write it. If no such field exists, reading past the
        ' end of the file raises an error, which FormatSNAFile reports as a load error.
        Do While LCase(VB.Left(CStr(mvDummy), 5)) <> "cycle"
            FileSystem.Input(CInt(iFNum), mvDummy)
            ' A field starting with "AN", in any case, calls GetRptSNChartVals before the field is
            ' written.
            Select Case VB.Left(CStr(mvDummy).ToUpper, 2)
                Case "AN"
                    GetRptSNChartVals()
            End Select
            If LCase(VB.Left(CStr(mvDummy), 5)) <> "cycle" Then
                mvDummy = mvDummy & vbLf
                modUtils.WriteToClipboard(vbCrLf & mvDummy)

                ' A blank line follows stress transfer lines to separate them from the next group.
                If CStr(mvDummy).ToUpper.Contains("STRESS TRANSFER") Then
                    modUtils.WriteToClipboard(" " & vbNewLine)
                End If
            End If
        Loop

    End Sub

End Class
