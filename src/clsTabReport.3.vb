Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Imports System.Linq

Partial Public Class clsTabReport

    'reads S-N acc curve data from workspace input file from disk
    Private Sub WriteRptSNCurve(ByVal iFNum As Short)
        Dim sSNMtlSlope As String
        Dim vSNtimeToFail As Object = Nothing
        Dim vTmpIntcpt As Object = Nothing
        Dim vTmpIntcpt2 As Object = Nothing
        Dim vtmpSlope As Object = Nothing
        Dim vSNSlope2 As Object = Nothing

        'values for bs 7910, dnv, etc. S-N curve
        Input(iFNum, mvDummy)
        ' The first line is expected as "label: method"; only the trimmed text after the first
        ' colon selects the curve method.
        sSNMtlSlope = ParseString(mvDummy, ":")
        SetSNCurveMethod(sSNMtlSlope)
        WriteToClipboard(VB.Chr(13) & VB.Chr(10) & mvDummy & VB.Chr(13) & VB.Chr(10))

        'write slope data- is a slope 1 or a slope 2 file read?
        'BS - (slope, intercept), (slope2, intercept2). 
        'DNV - intercept, cycle limit, (intercept2, slope 2)

        Input(iFNum, mvDummy)
        'full string "Slope 1="
        gclsFtgTab.sSNMtlDetail = ParseString(mvDummy, "=")
        WriteToClipboard(VB.Chr(13) & VB.Chr(10) & mvDummy & VB.Chr(13) & VB.Chr(10))

        ' This line must be read before the intercept, because its own text decides how many more
        ' lines belong to the curve.
        Input(iFNum, vtmpSlope)
        gclsFtgTab.fSNMtlSlope = ParseString(vtmpSlope, "=")

        'to differentiate between a bilinear slope 1 and a bilinear slope 2 file
        If VB.LCase(Left(vtmpSlope, 7)) = "slope 1" Then
            gclsFtgTab.bSNLinear = False
        Else
            gclsFtgTab.bSNLinear = True
        End If

        Input(iFNum, vTmpIntcpt)
        gclsFtgTab.fSNMtlIntcpt = ParseString(vTmpIntcpt, "=")

        ' get bilinear values for BS curve, slope 2 and cycle limit
        If Not gclsFtgTab.bSNLinear Then
            'slope 2; 'BS - (slope, intercept), (slope2, intercept2). 
            'DNV - intercept, cycle limit, (intercept2, slope 2)
            Input(iFNum, vSNSlope2)
            gclsFtgTab.fSNMtlSlope2 = ParseString(vSNSlope2, "=")

            ' Method 0 files hold slope 2 then the cycle limit; every other method has an extra
            ' intercept 2 line before the cycle limit. Reading the wrong count shifts every later
            ' read out of step.
            If (gclsFtgTab.iSNMtlMethod = 0) Then     'bs 7910
                'cycle limit
                Input(iFNum, vSNtimeToFail)
                gclsFtgTab.dSNMtlCycleLmt = ParseString(vSNtimeToFail, "=")
            End If

            If (gclsFtgTab.iSNMtlMethod <> 0) Then    'else it is dnv
                ' intercept 2 for DNV - at intersection w/ cycle limit
                Input(iFNum, vTmpIntcpt2)
                gclsFtgTab.fSNMtlIntcpt2 = ParseString(vTmpIntcpt2, "=")

                'cycle limit
                Input(iFNum, vSNtimeToFail)
                gclsFtgTab.dSNMtlCycleLmt = ParseString(vSNtimeToFail, "=")
            End If
        Else
            'set bilinear S-N cycle limit-  arbitrarily high for linear curves
            gclsFtgTab.dSNMtlCycleLmt = 10000000.0#
        End If

        'display the original mvDummy line from file
        mvDummy = vtmpSlope & ", " & vTmpIntcpt
        WriteToClipboard(VB.Chr(13) & VB.Chr(10) & mvDummy & VB.Chr(13) & VB.Chr(10))


        ' Only bilinear files have the second-segment lines, and intercept 2 was read only for
        ' non-zero methods, so it is echoed only for those.
        If Not gclsFtgTab.bSNLinear Then
            If gclsFtgTab.iSNMtlMethod = 0 Then     'bs 7910
                mvDummy = vSNSlope2
            Else
                mvDummy = vSNSlope2 & ", " & vTmpIntcpt2
            End If
            WriteToClipboard(VB.Chr(13) & VB.Chr(10) & mvDummy & VB.Chr(13) & VB.Chr(10))
            mvDummy = vSNtimeToFail
            WriteToClipboard(VB.Chr(13) & VB.Chr(10) & mvDummy & VB.Chr(13) & VB.Chr(10))
        End If

    End Sub


    ' parses a string using a given parsing substring.
    Private Function ParseString(ByVal vParse As Object, ByVal vParseStr As Object) As Object

        Dim nLen As Integer
        Dim LsPos As Integer
        Dim sFullString As Object = Nothing


        ' Returns the trimmed text after the first separator, compared case-insensitively. For
        ' "Slope 1= 3.0" the "=" is at 8 of 12, so Right takes 4 characters and the result is
        ' "3.0". If the separator is missing or first, the result is Nothing.
        LsPos = InStr(1, vParse, vParseStr, CompareMethod.Text)
        nLen = vParse.Length
        If (LsPos > 1) Then sFullString = Trim(Right(vParse, nLen - LsPos))
        ParseString = sFullString

    End Function

    ' takes the S-N material method from the file contents string sMethod
    ' and sets the global material method variable (1 = 'dnv', 2= 'api rp 579')
    ' given string argument 'sMethod'

    Private Sub SetSNCurveMethod(ByVal sMethod As String)
        ' Matching ignores case but not extra words; any unrecognised method becomes 4.
        If LCase(sMethod) = "bs 7608" Then
            gclsFtgTab.iSNMtlMethod = 0
            Exit Sub
        ElseIf LCase(sMethod) = "dnv" Then
            gclsFtgTab.iSNMtlMethod = 1
            Exit Sub
        ElseIf LCase(sMethod) = "api rp 579" Then
            gclsFtgTab.iSNMtlMethod = 2
            Exit Sub
        Else
            gclsFtgTab.iSNMtlMethod = 4
            Exit Sub
        End If

    End Sub
    'extracts S-N time and mean stress inputs from the file contents string

    Private Sub GetRptSNChartVals()
        Dim LsPos As Integer
        Dim nLen As Integer
        Dim sSNFullString As Object
        Dim sSNTmpString As Object

        ' Expects text shaped like "label: a=x, b=y Cycles". Without a comma or a trailing space
        ' after the cycle value, LsPos is 0 and Left(…, -1) throws.
        nLen = Len(mvDummy)
        LsPos = InStr(1, mvDummy, ":", CompareMethod.Text)

        'get subset of string (right after the colon)
        sSNFullString = Right(mvDummy, nLen - LsPos)

        'get string length and index where comma is found
        nLen = Len(sSNFullString)
        LsPos = InStr(1, sSNFullString, ",", CompareMethod.Text)

        'extract subset (left of comma = time to fail)
        sSNTmpString = Left(sSNFullString, LsPos - 1)

        'doing right of comma separately to preserve order of operations
        sSNFullString = Right(sSNFullString, nLen - LsPos)

        'setting a trimmed string for left of comma and parsing it into single substrings.
        sSNTmpString = Trim(sSNTmpString)
        nLen = Len(sSNTmpString)
        LsPos = InStr(1, sSNTmpString, "=", CompareMethod.Text)
        gclsFtgTab.fSNMS = Right(sSNTmpString, nLen - LsPos)

        'setting a trimmed string for right of comma and parsing it out
        sSNTmpString = Trim(sSNFullString)
        nLen = Len(sSNTmpString)
        LsPos = InStr(1, sSNTmpString, "=", CompareMethod.Text)
        ' The extra -1 also drops the character right after "=", so exactly one space is expected
        ' there.
        sSNTmpString = Right(sSNTmpString, nLen - LsPos - 1) 'last portion of the string- "Cycles"
        LsPos = InStr(1, sSNTmpString, " ", CompareMethod.Text)
        gclsFtgTab.fSNTime = Left(sSNTmpString, LsPos - 1)
        Exit Sub

    End Sub

    ' reads the S-N summary block results from the workspace input file after the lcf
    ' block procsses and parses in the PM and mean stress outputs from the lcf block
    ' arguments: file number for the workspace input file
    Private Sub WriteRptSNSummary(ByVal iFNum As Short)
        Dim vS As Object = Nothing
        Dim vN As Object = Nothing
        Dim vNf As Object = Nothing
        Dim vDmg As Object = Nothing
        Dim sRsltString As String = ""

        ' On entry mvDummy must still hold the header line that carries the units. Unlike
        ' ParseString, the separator itself is kept.
        sRsltString = ParseUnits(mvDummy, "(") 'this should return a units string (ksi, mpa, cycles, etc)
        ' Keeps "(ksi)" whole; longer unit strings are cut to their first five characters.
        sRsltString = Left(sRsltString, 5) 'first 5 characters of units substring; Units are usually 3 chars, with
        'exception of cycles, which are 6 chars, hence 5 characters
        'now set up col headers
        mvDummy = vbLf & "Palmgren-Miner Summary Data:"
        WriteToClipboard(vbCrLf & mvDummy & vbCrLf)
        mvDummy = "Cycle" & vbTab & vbTab & "Number of " & vbTab & vbTab & "S-N Cycles" & vbTab & vbTab & "Damage"
        WriteToClipboard(vbCrLf & mvDummy & vbCrLf)
        mvDummy = "Magnitude" & vbTab & "Cycles" & vbTab & vbTab & vbTab & "to Fail" & vbTab & vbTab
        WriteToClipboard(vbCrLf & mvDummy & vbCrLf)
        mvDummy = sRsltString & vbTab & vbTab & "(ni)" & vbTab & vbTab & vbTab & "(Ni)" & vbTab & vbTab & vbTab & "(ni / Ni)"
        WriteToClipboard(vbCrLf & mvDummy & vbCrLf)

        ' On the first pass mvDummy is the units row, so the loop always runs at least once. Each
        ' record is four lines (magnitude, n, N, damage); the "result" line ends the loop and is
        ' read here, so WriteRptSNResults starts on the line after it.
        Do Until VB.LCase(Left(mvDummy, 6)) = "result"
            Input(iFNum, mvDummy)
            'We should now be going through report lines in the file that have lcf block results (cycles and S-N cycles to failure).
            'This will keep going until we get to the damage result (allows to have both fatigue and lcf data). 
            If Not VB.LCase(Left(mvDummy, 6)) = "result" Then
                vS = mvDummy
                Input(iFNum, vN)
                Input(iFNum, vNf)
                Input(iFNum, vDmg)
                mvDummy = vS & vbTab & vbTab & vN & vbTab & vbTab & vbTab & vNf & vbTab & vbTab & vDmg

                WriteToClipboard(vbCrLf & mvDummy & vbCrLf)
            End If
        Loop
        WriteToClipboard(" " & vbCrLf)

    End Sub
    ' takes a string of S-N summary results with a specifed parsing string and returns the rest of
    ' the string starting at the parsing string. For example, if vParse = "Stress (ksi)", then returns "(ksi)" 
    ' arguments: string vparse with the string to be parsed, string sParseStr with the string to 
    ' be used as the parsing sub-string (search string)
    Private Function ParseUnits(ByVal vParse As Object, ByVal sParseStr As String) As Object

        Dim nLen As Integer
        Dim LsPos As Integer
        Dim sFullString As Object = Nothing


        'returns the position of the search string
        LsPos = InStr(1, vParse, sParseStr, CompareMethod.Text)
        nLen = Len(vParse)
        ' The +1 keeps the separator, e.g. "Stress (ksi)": "(" at 8 of 12 gives Right 5 = "(ksi)".
        If (LsPos > 1) Then sFullString = Trim(Right(vParse, nLen + 1 - LsPos))
        ParseUnits = sFullString

    End Function

    Private Sub WriteRptSNResults(ByVal iFNum As Short)
        'reads and writes the S-N summary results from the disk file
        Dim LsPos As Integer
        Dim nLen As Integer
        Dim sFullString As Object
        Dim sResult As String = ""

        Input(iFNum, mvDummy)
        'set result substring and full result strings
        nLen = Len(mvDummy)
        LsPos = InStr(1, mvDummy, "=", CompareMethod.Text)
        sFullString = Right(mvDummy, nLen - LsPos)

        'to differentiate between "Fatigue Result:" and "finite fatigue life result"
        'F = Fatigue Result: 0.543
        'Else = Finite Fatigue Life Cycles = 125536 Cycles

        sResult = mvDummy
        ' Lines starting with "FA" (failure time) store the value as fSNTime; all others store
        ' it as fSNMS.
        If sResult.ToUpper().StartsWith("FA") Then
            'fatigue result= 0.543
            sFullString = Trim(sFullString)
            LsPos = InStr(1, sFullString, " ", CompareMethod.Text)
            gclsFtgTab.fSNTime = Left(sFullString, LsPos - 1)

        Else
            'finite fatigue life= 125536 cycles
            sFullString = Trim(sFullString)
            LsPos = InStr(1, sFullString, " ", CompareMethod.Text)
            gclsFtgTab.fSNMS = Left(sFullString, LsPos)

        End If

        mvDummy = VB.Chr(10) & "Result: " & mvDummy
        WriteToClipboard(VB.Chr(13) & VB.Chr(10) & mvDummy)
    End Sub
    ' sets the paragraphs in the report correctly in terms of centering, 
    ' justification, and font.
    ' takes no arguments, dimesions local/file RTF
    Private Sub FormatSNPage()
        Dim lCtr As Integer
        Dim sRTF As frmMain

        sRTF = frmMain
        ' Each search is limited to mlStart..mlEnding and formats only the first match. Find
        ' selects the matched text, so SelectionFont applies to that text only.
        lCtr = frmMain.rtfSumReport.Find("S-N Damage Accumulation Analysis", mlStart, mlEnding, RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord)
        If lCtr <> -1 Then
            sRTF.rtfSumReport.Select()
            sRTF.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 12, FontStyle.Bold)
        End If

        lCtr = sRTF.rtfSumReport.Find("S-N Case Details", mlStart, mlEnding, RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord)
        If lCtr <> -1 Then
            sRTF.rtfSumReport.Select()
            sRTF.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        lCtr = sRTF.rtfSumReport.Find("Result:", mlStart, mlEnding, RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord)
        If lCtr <> -1 Then
            sRTF.rtfSumReport.Select()
            sRTF.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If

        lCtr = sRTF.rtfSumReport.Find("Palmgren-Miner Summary Data:", mlStart, mlEnding, RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord)
        If lCtr <> -1 Then
            sRTF.rtfSumReport.Select()
            sRTF.rtfSumReport.SelectionFont = New System.Drawing.Font("Arial", 10, FontStyle.Underline)
        End If
        'dump the local RTF
        sRTF = Nothing
    End Sub

    ' opens the fatigue workspace file and writes the formatted fatigue report
    Public Sub FormatFTGFile()
        Dim iFNum As Short

        Try
            ' iFNum is closed in Finally, so the file is released on both success and failure. The
            ' steps below read the file in sequence and must keep this order.
            OpenSumFile(iFNum, msRptFtgFile)
            SetUpRichTxt()
            WriteFtgHeader(iFNum)
            WriteRptFtgInputs(iFNum)
            GetRptFTGResultTitle(iFNum)
            SetRptFlawType()
            WriteRptFtgResults(iFNum)
            FormatEndPg()
            FormatFtgPage()
            frmMain.rtfSumReport.SelectionStart = mlEnding
            ' Passing 0 releases the window lock so the report redraws; this runs only on the
            ' success path.
            LockWindowUpdate(0)
        Catch ex As Exception
            ' Any exception in any step lands here and marks the read as failed.
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            mbFRead = False
        Finally
            FileClose(iFNum)
        End Try
    End Sub

    ' writes the title and run details header of the fatigue report
    Private Sub WriteFtgHeader(ByVal iFNum As Short)
        Input(iFNum, mvDummy)
        ' The second line decides the title. A "case" line is kept in mvDummy so WriteRptFtgInputs
        ' uses it as the first input line instead of reading a new one.
        Input(iFNum, mvDummy)
        If VB.LCase(Left(mvDummy, 4)) = "case" Then
            mvDummy2 = "BS 7910 Fatigue Analysis"
        Else
            mvDummy2 = mvDummy
        End If
        ' The three line breaks separate the title from the run details.
        WriteToClipboard(vbCrLf & mvDummy2 & vbCrLf & vbCrLf & vbCrLf)
        mvDummy2 = "Fatigue run details"
        WriteToClipboard(mvDummy2 & vbCrLf)
    End Sub

    ' writes the fatigue input lines until the results header is reached
    Private Sub WriteRptFtgInputs(ByVal iFileNum As Short)
        Dim sLine As String

        If VB.LCase(Left(mvDummy, 4)) <> "case" Then
            Input(iFileNum, mvDummy2)
        Else
            mvDummy2 = mvDummy
        End If

        Do While Not mbRightHeader
            If Not mbRightHeader Then
                ' Only these exact headers, compared case-insensitively, end the input section.
                If LCase(mvDummy2) = "result:" Or LCase(mvDummy2) = "results (mm):" Or LCase(mvDummy2) = "results (in):" Then
                    mbRightHeader = True
                End If
                If Not mbRightHeader Then
                    ' Lines starting with "flaw" are not echoed, but their units line is still
                    ' processed.
                    If VB.LCase(Left(mvDummy2, 4)) <> "flaw" Then
                        sLine = mvDummy
                        If sLine.ToUpper().Contains("MAT") Then
                            mvDummy2 = mvDummy2
                        ElseIf sLine.ToUpper().Contains("SPE") Then
                            mvDummy2 = mvDummy2
                        ElseIf sLine.ToUpper().Contains("STRESS T") Or sLine.ToUpper().Contains("STRESS (") Then
                            mvDummy2 = mvDummy2
                        End If
                        WriteToClipboard(vbCrLf & mvDummy2 & vbCrLf)
                    End If
                    WriteRptFTGUnits(iFileNum)
                    WriteToClipboard(" " & vbCrLf)
                End If
            End If
            ' This read also runs after the header matches, so on exit mvDummy2 holds the line
            ' after the results header.
            Input(iFileNum, mvDummy2)
        Loop
    End Sub
End Class
