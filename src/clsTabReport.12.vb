' Builds the fracture and failure sections of the summary report in frmMain.rtfSumReport, then
' restyles their headings. The OLD writers read consecutive fields from an already open sequential
' file with Input(iFNum, ...), print some of them, and read past others, so each read has to match
' the file's field order exactly. The branches on miFrFile and miFracForm decide which fields are
' printed and which are skipped. All of them share the class field mvDummy as scratch text and use
' mbFracSIUnits to pick unit labels. The Format methods run after the text is in place: each looks
' between mlStart and mlEnding for an exact heading string and restyles the first match, so those
' strings must match what the writers emit, character for character.
Partial Public Class clsTabReport


    ''' <summary>
    ''' Prints a heading and up to three pressure lines, then reads past further fields. This leaves
    ''' the file positioned on the field that the next writer expects to read first.
    ''' </summary>
    Private Sub OLDWritePressures(ByVal iFNum As Short)
        ' Files of type 1 and 2 get the "Pressure Information" heading, which FormatFracTitles
        ' later underlines; any other miFrFile value gets "Other Information".
        If miFrFile = 1 Or miFrFile = 2 Then
            mvDummy = "Pressure Information" & vbLf
        Else
            mvDummy = "Other Information" & vbLf
        End If
        frmMain.rtfSumReport.AppendText(vbNewLine & mvDummy)
        ' For type 3 files the first field holds text followed by "=" and a value, and only the
        ' value is kept.
        If miFrFile = 3 Then
            Input(iFNum, mvDummy)
            Dim i, j As Integer
            i = Len(mvDummy)
            j = InStr(mvDummy, "=")
            'Find the reported pressure in the string
            mvDummy = Trim(Right(mvDummy, i - j))
            If mbFracSIUnits Then
                mvDummy = "Specified minimum yield pressure (kPa) = " & mvDummy & vbLf
            Else
                mvDummy = "Specified minimum yield pressure (psi) = " & mvDummy & vbLf
            End If
        Else
            ' For other file types the first field is printed as it was read.
            Input(iFNum, mvDummy)
            mvDummy = mvDummy + vbLf
        End If
        frmMain.rtfSumReport.AppendText(mvDummy)
        ' The second field is printed for every file type.
        Input(iFNum, mvDummy)
        mvDummy = mvDummy + vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        ' These two reads only move the file position: type 3 files carry one extra field here,
        ' and every form except 2 carries another.
        If miFrFile = 3 Then Input(iFNum, mvDummy)
        If miFracForm <> 2 Then Input(iFNum, mvDummy)
        Input(iFNum, mvDummy)
        ' For types 1 and 2 this field is printed on its own line. For type 3 it is replaced by a
        ' single space, so its value is consumed but not shown. For any other type it is appended
        ' without a line feed.
        If miFrFile = 1 Or miFrFile = 2 Then
            mvDummy = mvDummy + vbLf
        ElseIf miFrFile = 3 Then
            mvDummy = " "
        End If
        frmMain.rtfSumReport.AppendText(mvDummy)
        ' Only types 1 and 2 carry an optional chart block. Its fields are read here and, except
        ' for the case below, not printed.
        If miFrFile = 1 Or miFrFile = 2 Then
            Input(iFNum, mvDummy)
            If miFrFile = 2 Or (miFrFile = 1 And miFracForm = 2) Then
                ' The match is case-insensitive and includes the trailing space, so only the exact
                ' "chart title: " label, in any case, counts as the title marker. Any other text
                ' is printed between blank lines as a note before the next field is read.
                If LCase(mvDummy) <> "chart title: " Then
                    mvDummy = vbLf + mvDummy + vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy)
                End If
                Input(iFNum, mvDummy)
            End If
            ' When the marker is found, the field after it is consumed. Type 1 files carry one
            ' more field, which is also consumed.
            If LCase(mvDummy) = "chart title: " Then
                Input(iFNum, mvDummy)
                If miFrFile = 1 Then
                    Input(iFNum, mvDummy)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes the NG18 case result, which only type 2 files have, followed by a nine-point failure
    ''' limit table. That table is read as nine consecutive pairs of fields.
    ''' </summary>
    Private Sub OLDWriteFr1OrFr2NG18(ByRef iFNum As Short)
        ' Both arrays hold indices 0 to 9. Only 1 to 9 are filled and printed, so index 0 stays at
        ' zero.
        Dim mlLimLength(9), mlLimDepth(9) As Single
        Dim msString As String
        Dim miTemp As Short
        Dim mlDummy As Single

        msString = ""
        mlDummy = 0
        miTemp = 0

        ' Only type 2 files hold the case result block. For other types reading starts directly
        ' with the limit-line pairs.
        If miFrFile = 2 Then
            mvDummy = vbLf & "Case Result" & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
            Input(iFNum, mvDummy)
            ' If the first field is not numeric, it is treated as a label and skipped. The flaw
            ' depth is then the field after it.
            If Not IsNumeric(mvDummy) Then
                Input(iFNum, mvDummy)
            End If
            If mbFracSIUnits Then
                mlDummy = mvDummy
                ' "###0.000" always shows three decimals and at least one integer digit, so
                ' 0.12345 prints as "0.123".
                mvDummy = "Flaw Depth, a = " & mlDummy.ToString("###0.000") & " mm" & vbLf
            Else
                mlDummy = mvDummy
                mvDummy = "Flaw Depth, a = " & mlDummy.ToString("###0.000") & " in" & vbLf
            End If
            frmMain.rtfSumReport.AppendText(mvDummy)
            Input(iFNum, mvDummy)
            If mbFracSIUnits Then
                mlDummy = mvDummy
                mvDummy = "Flaw Length, 2c = " & mlDummy.ToString("###0.000") & " mm" & vbLf
            Else
                mlDummy = mvDummy
                mvDummy = "Flaw Length, 2c = " & mlDummy.ToString("###0.000") & " in" & vbLf
            End If
            frmMain.rtfSumReport.AppendText(mvDummy)
            Input(iFNum, mvDummy)
            ' The life value is printed as read, without number formatting.
            mvDummy = "Life (years) = " & CStr(mvDummy) & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
            Input(iFNum, mvDummy)
            mlDummy = mvDummy
            ' "###,##0" rounds to a whole number with thousands separators, so 1234567.4 prints as
            ' "1,234,567".
            mvDummy = "Cycles = " & mlDummy.ToString("###,##0") & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
            ' This field ends the case block and is not printed. The extra read below for type 2
            ' discards one more field before the pairs begin.
            Input(iFNum, mvDummy)
        End If
        If miFrFile = 2 Then Input(iFNum, mvDummy)
        ' Each pair is read in file order. The first field of a pair goes to mlLimLength and the
        ' second to mlLimDepth.
        For miTemp = 1 To 9 Step 1
            Input(iFNum, mvDummy)
            Input(iFNum, mvDummy2)
            mlLimLength(miTemp) = mvDummy
            mlLimDepth(miTemp) = mvDummy2
        Next miTemp
        mvDummy = vbLf & "Failure Limit Line"
        frmMain.rtfSumReport.AppendText(mvDummy)
        If mbFracSIUnits Then
            mvDummy = vbLf & "Flaw Depth Ratio" & vbTab & vbTab & "Flaw Length (mm)" & vbLf
        Else
            mvDummy = vbLf & "Flaw Depth Ratio" & vbTab & vbTab & "Flaw Length (in)" & vbLf
        End If
        frmMain.rtfSumReport.AppendText(mvDummy)
        For miTemp = 1 To 9 Step 1
            ' The first value of each pair is printed unformatted in the first column. The second
            ' is printed with two decimals after four tabs, so it sits in the second column.
            mvDummy = mlLimLength(miTemp) & vbTab & vbTab & vbTab & vbTab & mlLimDepth(miTemp).ToString("###0.00") & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next miTemp
    End Sub
    ''' <summary>
    ''' Reads an 11-row table of critical flaw data and prints it as three side-by-side tables. Each
    ''' table repeats the mlDepth value as its row key.
    ''' </summary>
    Private Sub OLDWriteFr3NG18(ByRef iFNum As Short)
        Dim mlCritLen(11), mlPressR02(11), mlPressR04(11), mlPressR06(11), mlPressR08(11) As Single
        Dim mlPressR01(11), mlPressR03(11), mlPressR05(11), mlPressR07(11), mlPressR09(11) As Single
        Dim mlDepth(11) As Single
        Dim miTemp As Short

        If mbFracSIUnits Then
            mvDummy = "Critical Flaw Length and Failure Pressure (kPa)" & vbLf
        Else
            mvDummy = "Critical Flaw Length and Failure Pressure (psi)" & vbLf
        End If
        frmMain.rtfSumReport.AppendText(mvDummy)
        ' The file stores each row as 11 consecutive values: mlDepth, mlCritLen, then the nine
        ' pressures. All rows are read before any printing because the report splits the columns
        ' across three tables.
        For miTemp = 1 To 11 Step 1
            Input(iFNum, mlDepth(miTemp))
            Input(iFNum, mlCritLen(miTemp))
            Input(iFNum, mlPressR01(miTemp))
            Input(iFNum, mlPressR02(miTemp))
            Input(iFNum, mlPressR03(miTemp))
            Input(iFNum, mlPressR04(miTemp))
            Input(iFNum, mlPressR05(miTemp))
            Input(iFNum, mlPressR06(miTemp))
            Input(iFNum, mlPressR07(miTemp))
            Input(iFNum, mlPressR08(miTemp))
            Input(iFNum, mlPressR09(miTemp))
        Next miTemp

        ' In this first table each row prints mlDepth, mlCritLen and the first three pressure
        ' columns under the headings "Length, 2c" and "a/t = 0.1" to "a/t = 0.4".
        mvDummy = vbLf & "Length,  2c" & vbTab & " a/t = 0.1" & vbTab & "a/t = 0.2" & vbTab & "a/t = 0.3" & vbTab & "a/t = 0.4" & vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        For miTemp = 1 To 11
            ' The literal spaces after each tab shift the numbers under the header text. Changing
            ' either the header or this padding will misalign the columns.
            mvDummy = mlDepth(miTemp).ToString("###0.00") & vbTab & vbTab & "   " & mlCritLen(miTemp).ToString("###0.00") & vbTab & "   " & _
                mlPressR01(miTemp).ToString("###0.00") & vbTab & "   " & mlPressR02(miTemp).ToString("###0.00") & vbTab & "   " & _
                mlPressR03(miTemp).ToString("###0.00") & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next miTemp
        ' Pressure columns 4 to 6 appear under "a/t = 0.5" to "a/t = 0.7". Each row again starts
        ' with mlDepth.
        mvDummy = vbLf & "              " & vbTab & " a/t = 0.5" & vbTab & " a/t = 0.6" & vbTab & " a/t = 0.7" & vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        For miTemp = 1 To 11 Step 1
            mvDummy = mlDepth(miTemp).ToString("###0.00") & vbTab & vbTab & "   " & mlPressR04(miTemp).ToString("###0.00") & vbTab & "   " & _
                mlPressR05(miTemp).ToString("###0.00") & vbTab & "    " & mlPressR06(miTemp).ToString("###0.00") & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next miTemp
        ' Pressure columns 7 to 9 appear under "a/t = 0.8", "a/t = 0.9" and "Leak vs Rupture". The
        ' wider padding before the last value lines it up under the longer heading.
        mvDummy = vbLf & "              " & vbTab & " a/t = 0.8" & vbTab & " a/t = 0.9" & vbTab & " Leak vs Rupture" & vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        For miTemp = 1 To 11 Step 1
            mvDummy = mlDepth(miTemp).ToString("###0.00") & vbTab & vbTab & "   " & mlPressR07(miTemp).ToString("###0.00") & vbTab & "   " & _
                mlPressR08(miTemp).ToString("###0.00") & vbTab & "      " & mlPressR09(miTemp).ToString("###0.00") & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next miTemp
    End Sub
    ''' <summary>
    ''' Applies heading fonts to the fracture report. It searches only the character range mlStart
    ''' to mlEnding, and for each search string it restyles the first whole-word, case-sensitive
    ''' match.
    ''' </summary>
    Private Sub FormatFracTitles()
        Dim i As Short
        Dim pos As Integer
        Dim mvString1, mvString2, SearchStr As String
        With frmMain
            For i = 1 To miNFracFiles Step 1
                mvString1 = "Failure Analysis - "
                ' The standard name depends on miFracForm: 0, 1, 3 and 5 have their own names, and
                ' every other value, including 2 and 4, falls through to "NG18 ".
                If miFracForm = 0 Then
                    mvString2 = "BS 7910 Level 2A "
                ElseIf miFracForm = 1 Then
                    mvString2 = "BS 7910 Level 2B "
                ElseIf miFracForm = 3 Then
                    mvString2 = "API RP 579 Level 3A "
                ElseIf miFracForm = 5 Then
                    mvString2 = "CSA Z662-03 Annex K "

                Else
                    mvString2 = "NG18 "
                End If
                If miFrFile = 1 Then
                    SearchStr = "Flaw Assessment"
                ElseIf miFrFile = 2 Then
                    SearchStr = "Fatigue Life Failure Assessment"
                Else
                    SearchStr = "Critical Flaw Assessment"
                End If
                ' For example, miFracForm = 1 with miFrFile = 2 gives "Failure Analysis - BS 7910
                ' Level 2B Fatigue Life Failure Assessment". The text in the report must contain
                ' this exact string for the title to be styled.
                SearchStr = mvString1 & mvString2 & SearchStr

                ' RichTextBox.Find returns the index of the match, or -1 if there is none, and
                ' leaves the match selected. SelectionFont therefore restyles just that text.
                pos = .rtfSumReport.Find(SearchStr, mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
                If pos <> -1 Then
                    ' Select() with no arguments only focuses the control. The text selection made
                    ' by Find is unchanged.
                    .rtfSumReport.Select()
                    ' A new Font replaces the selection's whole font, so any earlier style on that
                    ' text is overwritten rather than combined.
                    .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 12.0F, FontStyle.Bold)
                End If
            Next i

            pos = .rtfSumReport.Find("Failure run details", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            ' Only the geometry heading for the current unit system is searched for, so the other
            ' unit's heading would stay unstyled.
            If mbFracSIUnits Then
                mvString2 = "Geometry (mm)"
            Else
                mvString2 = "Geometry (in)"
            End If
            pos = .rtfSumReport.Find(mvString2, mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Bold Or FontStyle.Underline)
            End If

            pos = .rtfSumReport.Find("Material Information", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            ' mvString2 is set here but used only after the critical flaw heading search below.
            ' That heading's text matches what OLDWriteFr3NG18 writes for each unit system.
            If mbFracSIUnits Then
                mvString2 = "Stress (MPa):"
            Else
                mvString2 = "Stress (psi):"
            End If
            If mbFracSIUnits Then
                pos = .rtfSumReport.Find("Critical Flaw Length and Failure Pressure (kPa)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            Else
                pos = .rtfSumReport.Find("Critical Flaw Length and Failure Pressure (psi)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            End If
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            pos = .rtfSumReport.Find(mvString2, mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            pos = .rtfSumReport.Find("Pressure Information", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            ' Both unit variants of the results heading are searched regardless of mbFracSIUnits.
            ' Whichever one is present gets underlined, and the search for the other simply
            ' returns -1.
            pos = .rtfSumReport.Find("Results (mm):", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            pos = .rtfSumReport.Find("Results (in):", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If pos <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Underlines the section labels of a type 1 or type 2 fracture report within mlStart to
    ''' mlEnding. Only the first whole-word, case-sensitive match of each label is styled, and
    ''' labels that are absent are skipped.
    ''' </summary>
    Private Sub FormatFracFr1orFr2()
        Dim j As Integer
        With frmMain
            j = .rtfSumReport.Find("Case Name", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            ' FormatSingFtgFrac runs for every form except 2, so form 5 gets both this call and
            ' the Annex K call below.
            If miFracForm <> 2 Then
                FormatSingFtgFrac()
            End If

            If miFracForm = 5 Then
                FormatSingFtgAnnexK()
            End If

            ' Several SIF label variants are searched, one after another, covering each location
            ' and unit spelling. Only those present in the current report match, and each search
            ' is independent of the others.
            j = .rtfSumReport.Find("SIF(surface)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(N/A)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            j = .rtfSumReport.Find("SIF(inner)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(outer)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(0deg-psi in0.5)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(0 degree)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(90 degree)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(0deg-MPa mm0.5)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(deepest)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(90deg-psi in0.5)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("SIF(90deg-MPa mm0.5)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            ' The remaining labels are searched whatever the form or file type. Text the writers
            ' never produced for this case just returns -1 and is left alone.
            j = .rtfSumReport.Find("Load Ratio", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("Fracture Ratio", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            j = .rtfSumReport.Find("Safety Factor", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            j = .rtfSumReport.Find("Time(yrs)", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            j = .rtfSumReport.Find("Case Result", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            j = .rtfSumReport.Find("Failure Limit Line", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            ' Both stress headings are tried, because only the one for the report's unit system
            ' will be present.
            j = .rtfSumReport.Find("Stress (MPa):", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
            j = .rtfSumReport.Find("Stress (psi):", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If

            j = .rtfSumReport.Find("Critical Flaw Sizes", mlStart, mlEnding, RichTextBoxFinds.WholeWord Or RichTextBoxFinds.MatchCase)
            If j <> -1 Then
                .rtfSumReport.Select()
                .rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10.0F, FontStyle.Underline)
            End If
        End With
    End Sub

End Class
