Imports System.IO

Partial Public Class clsFileIORead
    Implements IDisposable

    Public Sub ReadSpmv314(ByVal sSpmFile As String)

        '=== 4.8 ===========================================================================================
        'SPM file contains loading(s) in a tabulated Operational form.  This is stored 
        '	a global variable (array) of SPM structures or a 'clsSpmObj'.
        '
        '	Also included in the file is a Design Event Load. Since a limit demand needs
        '	to be performed before the essential VIP analysis can be done, this value will
        '	be used as the EL for that run.
        '===================================================================================================

        Dim x As Short
        Dim iLCount As Short
        Dim sKey, sInStr As String
        Dim sLParts() As String

        Try
            'open the stream 
            m_fsInput = New FileStream(sSpmFile, FileMode.Open, FileAccess.Read)
            m_frRead = New StreamReader(m_fsInput)

            'load file
            With gclsFtgTab
                'load the file information
                sInStr = m_frRead.ReadLine

                'get number of files
                iLCount = m_frRead.ReadLine
                ' Entries are 1-based, so element 0 stays unused.
                ReDim .msSpmFileList(iLCount)

                frmViewSpectrum.lstFilelist.Items.Clear()

                For x = 1 To iLCount
                    'GET FILES THIS WAY
                    .msSpmFileList(x) = m_frRead.ReadLine
                    If Not gclsReportTab.bRptReadSpm Then
                        frmViewSpectrum.lstFilelist.Items.Add(.msSpmFileList(x))
                    End If
                Next

                'file designator
                sInStr = m_frRead.ReadLine

                'Spectrum label data
                .sSpmFileDesc = sInStr
                sKey = sInStr.ToUpper
                ' A first line shorter than five characters throws here, and the catch marks the
                ' whole load as failed.
                sKey = sKey.Substring(0, 5)
                Do Until sKey = "UNITS"
                    sInStr = m_frRead.ReadLine
                    sKey = sInStr.ToUpper
                    ' One blank line is skipped so the five-character key is taken from the next
                    ' line. A second blank line in a row still reaches the key check with an empty
                    ' key.
                    If String.IsNullOrEmpty(sKey) Then
                        sInStr = m_frRead.ReadLine
                        sKey = sInStr.ToUpper
                    End If

                    ' Quotes become spaces and are trimmed before the key is cut. The cleaned text
                    ' is what gets added to the description.
                    If Not sKey = "" And Not sKey = """" Then
                        sKey = sKey.Replace(CChar(""""), CChar(" "))
                        sKey = sKey.Trim
                        sInStr = sKey
                        sKey = Microsoft.VisualBasic.Left(sKey, 5)
                    End If

                    ' The UNITS line ends the loop and is not added to the description.
                    If Not sKey.ToUpper = "UNITS" Then
                        .sSpmFileDesc = .sSpmFileDesc & vbNewLine & sInStr
                    End If
                Loop

                'spectrum units
                sInStr = m_frRead.ReadLine
                ' Fields 0 to 4 are units, spectrum time, max P, absolute max range and global
                ' mean load. A line with fewer than five fields throws.
                sLParts = sInStr.Split(CChar(","))
                .sSpmFileUnits = sLParts(0)
                .sSpmFileUnits = .sSpmFileUnits.Replace(CChar(""""), CChar(" "))
                .sSpmFileUnits = .sSpmFileUnits.Trim

                'load spectrum time requires the first value in the 4th row
                .fSpmFileTime = sLParts(1)
                'highest Mean Range Combination
                .fSpmFileMaxP = sLParts(2)
                .fSpmFileAbsMaxRg = sLParts(3)
                .fSpmFileGlobMeanLoad = sLParts(4)

                'read the QY Design Event Load
                ReadSpmEq()

                ' These three readers pull lines in turn from the same stream. Their order must
                ' match the section order of the file.
                SetSpmLoadType()

                'get the tabulated range & Freq
                GetSpmRgAndFreqs()

                'QA check will be performed when QA is run manually
                gbCancel = False
                ' The conversion check is skipped on tab index 3 and in batch mode.
                If Not frmMain.tabFlawCheck.SelectedIndex = 3 And Not gbBatchmode Then

                    CheckSpmConversion()
                End If
                ' In batch mode, units other than mpa, n or n-mm (any case) are converted.
                If gbBatchmode And (Not LCase(.sSpmFileUnits) = "mpa" And Not LCase(.sSpmFileUnits) = "n" And Not LCase(.sSpmFileUnits) = "n-mm") Then
                    ConvertBatchSpm()
                End If

                ' This is set only after every section parsed without throwing.
                gclsFtgTab.mbFRead = True
            End With

            FrmViewSpmSetLbls()
        Catch ex As Exception
            ' Batch runs record the error text instead of showing a blocking dialog.
            If Not gbBatchmode Then
                MessageBox.Show("Error in spectrum file load.", _
                                "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                gclsFtgTab.msBatchQA = "BatchError - Error in spectrum file load"
            End If
            gclsFtgTab.mbFRead = False
        Finally
            'always close the file
            If m_frRead IsNot Nothing Then m_frRead.Close()
            If m_fsInput IsNot Nothing Then m_fsInput.Close()
        End Try

    End Sub

    Private Sub ReadSpmEq()
        'get Quasi-yield spectrum information

        Dim sSpmIn, sInfo As String
        Dim fTempVal As Single
        Dim iLen, iName As Integer

        With gclsFtgTab
            sSpmIn = m_frRead.ReadLine
            ' The QY block is present only when the line ends in a digit. Otherwise only this one
            ' line is consumed.
            If IsNumeric(Right(sSpmIn, 1)) Then
                'means that a value was given
                .bQYC = True
                ' The value is the text after the colon. Example: "Design Event Load: 1250" gives
                ' iName 17 and iLen 23, so the last 5 characters " 1250" become 1250.
                iName = sSpmIn.IndexOf(":", 1)
                iLen = sSpmIn.Length
                fTempVal = Trim(Microsoft.VisualBasic.Right(sSpmIn, iLen - iName - 1))

                sSpmIn = m_frRead.ReadLine
                sInfo = sSpmIn.Trim
                sInfo = sInfo.ToUpper
                iLen = sInfo.Length
                ' This takes the last five characters, so a line shorter than five throws.
                sInfo = sInfo.Substring(iLen - 5)
                'need to determine if Shell or Plate type or other 
                'this data need to be reset depending on other type selected
                If sInfo = "SHELL" Then
                    .iQYType = 0         'shell
                ElseIf sInfo = "PLATE" Then
                    .iQYType = 1         'plate
                Else
                    .iQYType = 2         'other
                End If

                ' Shell and plate read four lines (thick, diam, depth, length), while other reads
                ' three. Both then read yield and fraction, so the line count depends on the type.
                If .iQYType = 0 Or .iQYType = 1 Then 'shell or plate
                    .dQYieldCycle = fTempVal

                    sSpmIn = m_frRead.ReadLine
                    .fQYCThick = ParseSPMValsFloat(sSpmIn)

                    sSpmIn = m_frRead.ReadLine
                    .fQYCDiam = ParseSPMValsFloat(sSpmIn)

                    sSpmIn = m_frRead.ReadLine
                    .dQYDepth = ParseSPMValsDbl(sSpmIn)

                    sSpmIn = m_frRead.ReadLine
                    .dQYLength = ParseSPMValsDbl(sSpmIn)
                Else
                    .fQYSNResult = fTempVal

                    sSpmIn = m_frRead.ReadLine
                    sInfo = sSpmIn.Trim
                    sInfo = sInfo.ToUpper
                    sInfo = sInfo.Substring(0, 2)
                    ' Only a line starting with "BI" is treated as non-linear. Anything else
                    ' counts as linear.
                    If sInfo = "BI" Then
                        .bQYSNLinear = False
                    Else
                        .bQYSNLinear = True
                    End If

                    sSpmIn = m_frRead.ReadLine
                    .fQYSNMemTF = ParseSPMValsFloat(sSpmIn)

                    sSpmIn = m_frRead.ReadLine
                    .fQYSNBendTF = ParseSPMValsFloat(sSpmIn)
                End If

                sSpmIn = m_frRead.ReadLine
                .fQYCYs = ParseSPMValsFloat(sSpmIn)

                sSpmIn = m_frRead.ReadLine
                .fQYFrac = ParseSPMValsFloat(sSpmIn)
            Else
                .bQYC = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the number after the first "=". With no "=" the whole line is tested. Non-numeric
    ''' text gives 0 instead of throwing. Example: "Thickness = 0.5" gives 0.5.
    ''' </summary>
    Private Function ParseSPMValsFloat(ByVal sStrParse As String) As Single
        Dim sTemp As String
        Dim i As Integer

        i = InStr(sStrParse, "=", CompareMethod.Text)
        Dim iLen As Integer = sStrParse.Length
        sTemp = Trim(Microsoft.VisualBasic.Right(sStrParse, iLen - i))
        If IsNumeric(sTemp) Then
            Return CSng(sTemp)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' This works the same way as ParseSPMValsFloat, but returns a Double.
    ''' </summary>
    Private Function ParseSPMValsDbl(ByVal sStrParse As String) As Double
        Dim sTemp As String
        Dim i As Integer

        i = InStr(1, sStrParse, "=", CompareMethod.Text)
        Dim iLen As Integer = Len(sStrParse)
        sTemp = Trim(Microsoft.VisualBasic.Right(sStrParse, iLen - i))
        If IsNumeric(sTemp) Then
            Return CDbl(sTemp)
        Else
            Return 0
        End If
    End Function

    Private Sub SetSpmLoadType()
        'get the loading type
        Dim sLoad, sTLoad As String

        sLoad = m_frRead.ReadLine
        ' A leading quote is taken to mean that both the first and last characters are quotes. An
        ' empty line throws here.
        If sLoad.Substring(0, 1) = """" Then
            sTLoad = sLoad.Substring(1, sLoad.Length - 2)
        Else
            sTLoad = sLoad
        End If
        ' Text that matches none of these leaves iSPMType at its earlier value, and that value is
        ' still copied below.
        If LCase(Trim(sTLoad)) = "pressure, frequency" Then
            gclsFtgTab.iSPMType = 0
        ElseIf LCase(Trim(sTLoad)) = "stress, frequency" Then
            gclsFtgTab.iSPMType = 1
        ElseIf LCase(Trim(sTLoad)) = "load, frequency" Then
            gclsFtgTab.iSPMType = 2
        ElseIf LCase(Trim(sTLoad)) = "moment, frequency" Then
            gclsFtgTab.iSPMType = 3
        End If

        'set the load type as selected above
        gclsFtgTab.iLoadTypeFtg = gclsFtgTab.iSPMType 'load type
    End Sub

    ''' <summary>
    ''' Each table ends at a blank line or at end of file. Rows are 1-based.
    ''' </summary>
    Private Sub GetSpmRgAndFreqs()
        Dim sSpmIn As String
        Dim x As Short = 0
        Dim sSpmData() As String
        sSpmIn = m_frRead.ReadLine

        While Not sSpmIn = ""
            x += 1
            ReDim Preserve gclsFtgTab.mfSpmFilePRange(x)
            ReDim Preserve gclsFtgTab.mfSpmFileFreq(x)
            sSpmData = sSpmIn.Split(CChar(","))
            gclsFtgTab.mfSpmFilePRange(x) = sSpmData(0)
            gclsFtgTab.mfSpmFileFreq(x) = sSpmData(1)
            If Not m_frRead.EndOfStream Then
                sSpmIn = m_frRead.ReadLine
            Else
                sSpmIn = ""
            End If
        End While

        If Not m_frRead.EndOfStream Then
            ' This reduces to version 4.2 or later. A major above 4 accepts any minor.
            If (gclsFtgTab.miMajor >= 4 And gclsFtgTab.miMinor >= 2 And gclsFtgTab.miMajor >= 4) _
               Or gclsFtgTab.miMajor > 4 Then
                ' The first line is skipped and the second holds the mean-bin header. Get3DMatrix
                ' then reads one line per range row, and a trailing line is skipped after it.
                sSpmIn = m_frRead.ReadLine
                sSpmIn = m_frRead.ReadLine
                ParseMeanBins(sSpmIn)
                Get3DMatrix()
                sSpmIn = m_frRead.ReadLine
            End If
        End If

        x = 0
        ' The table is reset first so that a missing section leaves it empty. The next two lines
        ' are skipped before the data rows.
        ReDim gclsFtgTab.mfPTRange(0), gclsFtgTab.mfPTFreq(0)
        If Not m_frRead.EndOfStream Then
            sSpmIn = m_frRead.ReadLine
            sSpmIn = m_frRead.ReadLine
            While Not sSpmIn = ""
                x += 1
                ReDim Preserve gclsFtgTab.mfPTRange(x)
                ReDim Preserve gclsFtgTab.mfPTFreq(x)
                sSpmData = sSpmIn.Split(CChar(","))
                gclsFtgTab.mfPTRange(x) = sSpmData(0)
                gclsFtgTab.mfPTFreq(x) = sSpmData(1)
                If Not m_frRead.EndOfStream Then
                    sSpmIn = m_frRead.ReadLine
                Else
                    sSpmIn = ""
                End If
            End While
        End If

        x = 0
        ' The table is reset first so that a missing section leaves it empty. The next two lines
        ' are skipped before the data rows.
        ReDim gclsFtgTab.mfRratioRange(0), gclsFtgTab.mfRratioFreq(0)
        If Not m_frRead.EndOfStream Then
            sSpmIn = m_frRead.ReadLine
            sSpmIn = m_frRead.ReadLine
            While Not sSpmIn = ""
                x += 1
                ReDim Preserve gclsFtgTab.mfRratioRange(x)
                ReDim Preserve gclsFtgTab.mfRratioFreq(x)
                sSpmData = sSpmIn.Split(CChar(","))
                gclsFtgTab.mfRratioRange(x) = sSpmData(0)
                gclsFtgTab.mfRratioFreq(x) = sSpmData(1)
                If Not m_frRead.EndOfStream Then
                    sSpmIn = m_frRead.ReadLine
                Else
                    sSpmIn = ""
                End If
            End While
        End If

    End Sub

    Private Sub ParseMeanBins(ByVal sStrParse As String)
        Dim upperBin As Short
        Dim sSpmMB() As String
        sSpmMB = sStrParse.Split(CChar(","))
        ' A blank or quoted first cell (the row-label column) is stored as 0.
        If String.IsNullOrEmpty(sSpmMB(0)) Or sSpmMB(0).Contains("""") Then
            sSpmMB(0) = 0
        End If
        upperBin = sSpmMB.GetUpperBound(0)
        ReDim gclsFtgTab.mfMeanBins(upperBin)
        For BinNum As Short = 0 To upperBin Step 1
            If BinNum = 0 Then
                If String.IsNullOrEmpty(sSpmMB(0).Trim) Then
                    gclsFtgTab.mfMeanBins(BinNum) = 0
                Else
                    gclsFtgTab.mfMeanBins(BinNum) = sSpmMB(BinNum)
                End If
            ElseIf BinNum = upperBin Then
                ' One trailing character is stripped from the last cell. If it is still not
                ' numeric, the bin becomes 0.
                If Not IsNumeric(sSpmMB(BinNum)) AndAlso sSpmMB(BinNum).Length > 0 Then
                    sSpmMB(BinNum) = sSpmMB(BinNum).Substring(0, sSpmMB(BinNum).Length - 1)
                End If
                If Not IsNumeric(sSpmMB(BinNum)) Then
                    gclsFtgTab.mfMeanBins(BinNum) = 0
                Else
                    gclsFtgTab.mfMeanBins(BinNum) = sSpmMB(BinNum)
                End If
            Else
                gclsFtgTab.mfMeanBins(BinNum) = sSpmMB(BinNum)
            End If
        Next
    End Sub

    ''' <summary>
    ''' This must run after the range table and ParseMeanBins. It uses their sizes: one row per
    ''' range entry, each sized to the bin count.
    ''' </summary>
    Private Sub Get3DMatrix()
        Dim SpmData() As String
        Dim sSpmIn As String
        Dim upperFreqLoc As Short
        ReDim gclsRainTab.mutMeanPts(0)
        For RowIndex As Integer = 1 To gclsFtgTab.mfSpmFilePRange.GetUpperBound(0) Step 1
            ReDim Preserve gclsRainTab.mutMeanPts(RowIndex)
            ReDim gclsRainTab.mutMeanPts(RowIndex).lMeanFreq(gclsFtgTab.mfMeanBins.GetUpperBound(0))
        Next
        'Assume the results start on the second line of the file
        For RowIndex As Integer = 1 To gclsFtgTab.mfSpmFilePRange.GetUpperBound(0) Step 1
            sSpmIn = m_frRead.ReadLine
            SpmData = sSpmIn.Split(CChar(","))
            upperFreqLoc = SpmData.GetUpperBound(0)
            If Not IsNumeric(SpmData(upperFreqLoc)) Then
                ' One trailing character is stripped from the last field before conversion.
                SpmData(upperFreqLoc) = SpmData(upperFreqLoc).Substring(0, SpmData(upperFreqLoc).Length - 1)
            End If
            ' Column 0 is the range label and is not stored. A row with more fields than bins
            ' throws.
            For ColIndex As Short = 1 To upperFreqLoc Step 1
                gclsRainTab.mutMeanPts(RowIndex).lMeanFreq(ColIndex) = SpmData(ColIndex)
            Next
        Next

    End Sub

    Public Sub ReadCgdFile(ByVal sFName As String, _
                           ByRef bFType As Boolean, _
                           ByRef bFRead As Boolean, _
                           Optional ByRef fMaxP As Single = 0)

        '===========================================================================================
        'format of the CGD file is:
        '
        '		Line 1 -> FOR004 File Example		<--- file description
        '		'FULL'	<--- 'FULL', 'CRACK', 'SCF' depending on analysis desired
        'shell	'SHELL, PLATE, SN' <--- not really a mat'l property, geometry type
        '
        '		Line 4 -> OD, Mean R, Sm used, Enviro, Ends, Method		 <--- geometry information
        '		6.625, 0.0, 32000, 1.0, 1, 1
        '
        'LOAD 	<--- keyword to define a load
        '	PMF, 35.287, 5000			<--- item #1 is always the type:
        'PM		<--- item #2 is P, M, F, or T combo in any order (shown PM)
        'D4 		<--- the load geometry description 
        '
        'SCF	<--- defines the SCF section
        'STRESS, 125.0			<--- applied 'far stress'
        'DA, 12.33			<--- first data set big 'A' value (DA), value
        'DB, 3.45			<--- first data set big 'B' value (DB), value
        'SCF	<--- defines the SCF section
        'STRESS, 200.0			<--- applied 'far stress'
        'DA, 24.33			<--- first data set big 'A' value (DA), value
        ';
        '	case either 'SCF' just begins the data entry, ends the SCC section,
        ' or 'FINISH' which ends the section from the previous 'SCF'
        ';
        'FINISH		<--- ends data input
        '
        '===========================================================================================

        Dim iFNum As Short

        Try
            iFNum = FreeFile()
            FileOpen(iFNum, sFName, OpenMode.Input)

            ' Each stage reads on from the same file number, so the order must match the file. A
            ' False result ends the load, and Finally still closes the file.
            If Not ChkCGDConditions(bFType, iFNum) Then
                Exit Sub
            End If
            If Not GetCGDGeo(iFNum, bFRead) Then
                Exit Sub
            End If
            If Not GetCGDLoad(iFNum, bFRead, fMaxP) Then
                Exit Sub
            End If
            If Not GetCGDVals(iFNum, bFRead) Then
                Exit Sub
            End If

            ' The limit is 10% of circumference pi × D. Example: D = 6.625 gives 20.813, so the
            ' limit is 2.081. A non-numeric diameter throws into the catch.
            If giFracForm = 5 AndAlso gclsFracTab.mf_cLenFrac(1) > 0.1 * (CDbl(frmGeometryFrac.txtPipeD.Text) * 3.14159) Then
                bFRead = False
                MessageBox.Show("The Length of the Crack already exceeds the Geometry Limit of 10% of Circumference." & vbNewLine & _
                                "Analysis will not run.", "First Pair Fails!!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch exp As Exception
            MessageBox.Show("Error in Crack Growth Data (*.cgd) file load.", _
                            "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bFRead = False
        Finally
            ' This runs on every exit path, including the early Exit Sub returns.
            FileClose(iFNum)
        End Try

    End Sub

End Class
