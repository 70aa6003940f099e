' Writes the program's saved outputs to disk: the geometry defaults text file, the binary rgt and
' rgm rainflow files, the comma-separated spm spectrum file and the fatigue crack growth file.
' Most values come from the shared tables gclsRainTab, gclsFtgTab and gclsFracTab and from
' controls on frmMain. The stream and writer fields are shared by every save routine, so each save
' opens them, the helpers it calls write through them, and its Finally block closes them.
' WriteSpmEquivalence writes through swWriter and so only works while SaveSpmFile has the spm file
' open. The binary files are written field by field in a fixed order, so any reader must consume
' the same types in that same order.
Partial Public Class clsFileIOWrite
    ''' <summary>
    ''' These writers are reassigned on every save and are not reset to Nothing afterwards, so after
    ''' one save they keep pointing at closed objects until the next save replaces them.
    ''' </summary>
    Private fsOutput As IO.FileStream
    Private swWriter As IO.StreamWriter
    Private bwOutput As IO.BinaryWriter

    ''' <summary>
    ''' Each line is written as "label, value", so the file can be read back by matching the label
    ''' before the comma; the label order below fixes the line order.
    ''' </summary>
    Public Sub SaveGeoDefaults()
        '   purpose: to write the default geometry values to a file

        Dim i, j As Short
        Dim sShortLbl As String = ""
        ' Both label arrays are used from index 1 only, so element 0 of each dimension is left
        ' empty; the sizes match the 1..2 by 1..7 and 1..11 loops below.
        Dim sGeoLbls(,) As String = New String(2, 7) {}
        Dim sGeoSpmEqLbls() As String = New String(11) {}

        Try
            '   step 0: assume an output file name and open that file
            Dim fName As String = My.Application.Info.DirectoryPath & _
                                "\FCGeoDefaults.txt"
            ' FileMode.Create empties any existing defaults file, so a failure partway through
            ' leaves a partly written file rather than the previous one.
            fsOutput = New IO.FileStream(fName, IO.FileMode.Create, IO.FileAccess.Write)
            swWriter = New IO.StreamWriter(fsOutput)

            '   step 1: set the labels for the array titles
            SetArrLbls(sShortLbl, sGeoLbls, sGeoSpmEqLbls)

            '   step 2: save the short flaw case
            If gclsFtgTab.iFlawLen = 1 Then
                ' The short flaw flag is written as 1 only when iFlawLen equals 1; any other
                ' value, including 0, is saved as 0.
                swWriter.WriteLine(sShortLbl & ", " & "1")
            Else
                swWriter.WriteLine(sShortLbl & ", " & "0")
            End If

            '   step 3:  write out the geometry values
            For i = 1 To 2
                ' Row 1 carries the FTG labels and row 2 the FRAC labels, so gfGeoDefaults row 1
                ' is saved as fatigue geometry and row 2 as fracture geometry.
                For j = 1 To 7
                    swWriter.WriteLine(sGeoLbls(i, j) & ", " & _
                        gfGeoDefaults(i, j))
                Next
            Next

            '   step 4: write out the rainflow equivalence factor values
            For i = 1 To 11
                ' Eleven rainflow equivalence values are taken from gclsRainTab by index 1 to 11
                ' and paired with the SN labels in the same order.
                swWriter.WriteLine(sGeoSpmEqLbls(i) & ", " & _
                    gclsRainTab(i))
            Next

        Catch excp As Exception
            MessageBox.Show("Error in Saving Geometry Defaults File.", _
                "Error in File Save", MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
            ' Err.Description still holds the exception text here, so the second box shows why the
            ' save failed after the first box says that it failed.
            MessageBox.Show(Err.Description)
        Finally
            ' A file that could not be opened leaves the writers unset on a first save.
            If swWriter IsNot Nothing Then swWriter.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The arrays are filled in place and must already be sized to at least (2, 7) and (11), or an
    ''' index is out of range.
    ''' </summary>
    Private Sub SetArrLbls(ByRef sShortLbls As String, _
                ByRef sGeoLbls As String(,), ByRef sGeoSpmEqLbls As String())
        '   purpose: to set the labels for the arrays of geo defaults

        '   step 1: set the labels for short
        sShortLbls = "ShortFlaw"

        '   step 2: assign the labels for gfGeoDefaults
        sGeoLbls(1, 1) = "FTGa"
        sGeoLbls(1, 2) = "FTG2c"
        sGeoLbls(1, 3) = "FTGod"
        sGeoLbls(1, 4) = "FTGw"
        sGeoLbls(1, 5) = "FTGt"
        sGeoLbls(1, 6) = "FTGL"
        sGeoLbls(1, 7) = "FTGtw"

        sGeoLbls(2, 1) = "FRACa"
        sGeoLbls(2, 2) = "FRAC2c"
        sGeoLbls(2, 3) = "FRACod"
        sGeoLbls(2, 4) = "FRACw"
        sGeoLbls(2, 5) = "FRACt"
        sGeoLbls(2, 6) = "FRACL"
        sGeoLbls(2, 7) = "FRACtw"

        '   step 3:  assign the labels for the rainflow equivalence
        sGeoSpmEqLbls(1) = "SNAType"
        sGeoSpmEqLbls(2) = "SNt"
        sGeoSpmEqLbls(3) = "SNOD"
        sGeoSpmEqLbls(4) = "SNWidth"
        sGeoSpmEqLbls(5) = "SNa"
        sGeoSpmEqLbls(6) = "SN2c"
        sGeoSpmEqLbls(7) = "SNYS"
        sGeoSpmEqLbls(8) = "SNPer"
        sGeoSpmEqLbls(9) = "SNLin"
        sGeoSpmEqLbls(10) = "SNMemTF"
        sGeoSpmEqLbls(11) = "SNBendTF"
    End Sub

    ''' <summary>
    ''' Returns True when every field is written and False after showing an error box; fBatchline
    ''' only matters in batch mode, where it picks the batch row that sets the load type.
    ''' </summary>
    Public Function SaveRGTFile(ByVal sFName As String, Optional ByVal fBatchline As Single = 0) As Boolean
        Dim i, lNode, iLoadType As Integer
        Dim lPMax As Single
        Dim sTitle, sFileName As String
        Dim iNumFiles As Integer

        Try
            '   step 1: assume a filename from the user
            fsOutput = New IO.FileStream(sFName, IO.FileMode.Create, IO.FileAccess.Write)
            ' BinaryWriter prefixes each String with its length and writes Single and Integer
            ' values as four bytes, so the rgt layout is exactly the sequence of Write calls
            ' below.
            bwOutput = New IO.BinaryWriter(fsOutput)

            '   step 2: get the title for the output file
            sTitle = frmMain.Text
            bwOutput.Write(sTitle)

            '   step 3:  store data
            With gclsRainTab
                ' The larger of the original and new maximum is stored; with fMaxP = 100 and
                ' fNewMaxP = 120 the file gets 120, and on a tie fMaxP is used.
                If .fNewMaxP > .fMaxP Then
                    lPMax = .fNewMaxP
                Else
                    lPMax = .fMaxP
                End If
                bwOutput.Write(lPMax)
                bwOutput.Write(.sRainUnits)
                ' A zero total time is replaced by fNewTime in gclsRainTab itself, so this save
                ' changes the shared table as well as the file.
                If .fTotalTime = 0 Then
                    .fTotalTime = .fNewTime
                End If
                bwOutput.Write(.fTotalTime)
                sFileName = .sDescription
                bwOutput.Write(sFileName)

                ' The count is the upper bound of msFileList and the names are written from index
                ' 1, so an array of upper bound 3 gives a count of 3 followed by three strings.
                iNumFiles = .msFileList.GetUpperBound(0)
                bwOutput.Write(iNumFiles)
                For i = 1 To iNumFiles
                    bwOutput.Write(.msFileList(i))
                Next

                ' The time step count is written once and then governs two loops: all time step
                ' strings come first, then all max/min history values, not interleaved pairs.
                lNode = .msTimeStep.GetUpperBound(0)
                bwOutput.Write(lNode)
                For i = 1 To lNode
                    bwOutput.Write(.sTimeStep(i))
                Next
                For i = 1 To lNode
                    bwOutput.Write(.fMaxMinHistory(i))
                Next
                bwOutput.Write(.lRainPMax)

                ' When material data is present, iQYType decides the block: 0 or 1 stores the BS
                ' 7910 flaw geometry and any other value stores the BS 7608 SN settings; both then
                ' share the yield strength and fraction.
                If .bQYC Then
                    bwOutput.Write(.iQYType)
                    If .iQYType = 0 Or .iQYType = 1 Then
                        'store BS 7910 details
                        bwOutput.Write(.fQYCThick)
                        bwOutput.Write(.fQYCDiam)
                        bwOutput.Write(.dQYCDepth)
                        bwOutput.Write(.dQYCLength)
                    Else
                        'store BS 7608 details
                        bwOutput.Write(.bQYSNLinear)
                        bwOutput.Write(.fQYSNMemTF)
                        bwOutput.Write(.fQYSNBendTF)
                    End If
                    bwOutput.Write(.fQYCys)
                    bwOutput.Write(.fQYCFraction)
                Else
                    'store a flag telling me there is no material properties stored in the file
                    i = -1
                    ' The Integer -1 takes the place of the type field, so a reader that finds -1
                    ' there knows no material block follows and goes straight to the load type.
                    bwOutput.Write(i)
                End If

                ' In batch mode the load type comes from the batch row given by fBatchline;
                ' otherwise it is read from the load type combo box on frmMain.
                If gbBatchmode Then
                    iLoadType = GetLoadType(fBatchline)
                Else
                    iLoadType = GetLoadType()
                End If
                bwOutput.Write(iLoadType)
            End With

            Return True

        Catch excp As Exception
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & _
                vbNewLine & "An error occured while trying to save the rgt file (" & _
                sFName & ")." & vbNewLine & "The file was not saved properly", _
                "File Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' A file that could not be opened leaves the writers unset on a first save.
            If bwOutput IsNot Nothing Then bwOutput.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()
        End Try
    End Function

    ''' <summary>
    ''' Converts the selected load type into the code stored in the files: 1 Pressure, 2 Stress, 3
    ''' Strain, 4 Force, 5 Moment, or 0 when nothing matches.
    ''' </summary>
    Private Function GetLoadType(Optional ByVal fBatchline As Single = 0) As Integer
        Dim iLoadType As Short = 0

        ' The combo box order differs from the stored codes; choosing Strain gives SelectedIndex
        ' 4, which is saved as 3, and no selection (-1) leaves the result at 0.
        If gbBatchmode = False Then
            With frmMain
                If .cboTypeLoad.SelectedIndex = 1 Then ' Pressure
                    iLoadType = 1
                ElseIf .cboTypeLoad.SelectedIndex = 0 Then ' Stress
                    iLoadType = 2
                ElseIf .cboTypeLoad.SelectedIndex = 4 Then ' Strain
                    iLoadType = 3
                ElseIf .cboTypeLoad.SelectedIndex = 2 Then ' Force
                    iLoadType = 4
                ElseIf .cboTypeLoad.SelectedIndex = 3 Then ' Moment
                    iLoadType = 5
                End If
            End With
        Else
            ' Batch rows use their own order; a row with iLoadType 4 (Strain) maps to 3 and one
            ' with 2 (Force) maps to 4, giving the same codes as the interactive path.
            If gutLoadBatch(fBatchline).iLoadType = 0 Then ' Pressure
                iLoadType = 1
            ElseIf gutLoadBatch(fBatchline).iLoadType = 1 Then ' Stress
                iLoadType = 2
            ElseIf gutLoadBatch(fBatchline).iLoadType = 2 Then ' Force
                iLoadType = 4
            ElseIf gutLoadBatch(fBatchline).iLoadType = 3 Then ' Moment
                iLoadType = 5
            ElseIf gutLoadBatch(fBatchline).iLoadType = 4 Then ' Strain
                iLoadType = 3
            End If
        End If

        Return iLoadType
    End Function

    ''' <summary>
    ''' Writes the rgm binary file and returns True on success or False after an error box; the
    ''' layout shares its opening fields with the rgt file but adds the mean load and the largest
    ''' absolute range after the maximum.
    ''' </summary>
    Public Function SaveRGMFile(ByRef FileName As String) As Boolean
        Dim i As Integer
        ' Create replaces an existing file. The stream is opened before the Try, so a failure to
        ' open reaches the caller instead of the message box.
        fsOutput = New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
        bwOutput = New IO.BinaryWriter(fsOutput)
        Dim lPMax As Single
        Dim lNode As Integer
        Dim sTitle As String
        Dim num1 As Integer
        Dim iLoadType As Integer

        Try
            '   step 2: get the title for the output file
            sTitle = frmMain.Text
            bwOutput.Write(sTitle)

            '   step 3:  store data
            With gclsRainTab
                ' As in the rgt file, the stored maximum is the larger of fNewMaxP and fMaxP.
                If .fNewMaxP > .fMaxP Then
                    lPMax = .fNewMaxP
                Else
                    lPMax = .fMaxP
                End If
                bwOutput.Write(lPMax)
                bwOutput.Write(.fMeanLoad)
                bwOutput.Write(.fAbsMaxRange)
                bwOutput.Write(.sRainUnits)
                bwOutput.Write(.fTotalTime)
                bwOutput.Write(.sDescription)

                ' The name count comes from the upper bound of msFileList, and the names written
                ' from index 1 to that count come from sFileList.
                num1 = .msFileList.GetUpperBound(0)
                bwOutput.Write(num1)
                For i = 1 To num1
                    bwOutput.Write(.sFileList(i))
                Next

                ' lRgCount is written once and then governs two runs: all range values first, then
                ' all mean values at the same indices.
                bwOutput.Write(.lRgCount)
                For i = 1 To .lRgCount
                    bwOutput.Write(.fRange(i))
                Next
                For i = 1 To .lRgCount
                    bwOutput.Write(.fXMean(i))
                Next

                ' Time steps and their max/min history are both looped from 1 to the upper bound
                ' of msTimeStep, with no count written before them in this file.
                lNode = .msTimeStep.GetUpperBound(0)
                For i = 1 To lNode
                    bwOutput.Write(.sTimeStep(i))
                Next

                For i = 1 To lNode
                    bwOutput.Write(.fMaxMinHistory(i))
                Next

                ' The yield cycle value sits just before the load type, so it is the
                ' second-to-last field of the file.
                bwOutput.Write(.dQYieldCycle)

                ' No batch row is passed here, so in batch mode the load type is read from
                ' gutLoadBatch at row 0.
                iLoadType = GetLoadType()
                bwOutput.Write(iLoadType)
            End With
            Return True
        Catch excp As Exception
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & _
                vbNewLine & "An error occured while trying to save the rgm file (" & _
                FileName & ")." & vbNewLine & "The file was not saved properly", _
                "File Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            bwOutput.Close()
            fsOutput.Close()
        End Try

    End Function

    ''' <summary>
    ''' iCnt gives the number of pressure range rows to write; because it is ByRef and reused for
    ''' later tables, when the pressure/time and R-ratio tables are written the caller gets back the
    ''' R-ratio table's upper bound.
    ''' </summary>
    Public Sub SaveSpmFile(ByVal sFName As String, ByRef iCnt As Integer, _
                Optional ByVal fBatchline As Single = 0)
        Dim i, j, lNode As Integer
        Dim sHeader, sDispLine As String
        Dim lPMax, lTRng As Single
        Dim lBinRng As Single
        Dim bMinFlag As Boolean

        fsOutput = New IO.FileStream(sFName, IO.FileMode.Create, IO.FileAccess.Write)
        swWriter = New IO.StreamWriter(fsOutput)

        Try
            '   step 1: prepare [using gclsRainTab]
            '   step 1.1: check pmax
            With gclsRainTab
                ' The reported maximum load is the larger of fNewMaxP and fMaxP, matching the
                ' binary files.
                If .fNewMaxP > .fMaxP Then
                    lPMax = .fNewMaxP
                Else
                    lPMax = .fMaxP
                End If

                '   step 1.2: round load based on units
                If .sRainUnits.ToLower <> "mpa" Then
                    'no need to round to zero decimal places when it is MPa
                    .fMeanLoad = Math.Round(.fMeanLoad, 0)
                Else
                    ' The rounding is written back into gclsRainTab.fMeanLoad; in MPa 12.3456
                    ' becomes 12.346, while in other units 1234.6 becomes 1235, and Math.Round
                    ' sends midpoints to the even neighbour, so 2.5 becomes 2.
                    .fMeanLoad = Math.Round(.fMeanLoad, 3)
                End If

                '   step 2: write the title for the output spm file
                swWriter.WriteLine(frmMain.Text)

                '   step 3: write out the name of the original rgm file
                lNode = .msFileList.GetUpperBound(0)
                swWriter.WriteLine(lNode)
                For i = 1 To lNode
                    swWriter.WriteLine(.sFileList(i))
                Next

                '   step 4: write the spectrum description line
                swWriter.WriteLine(.sDescription)

                '   step 5: write out the second line (Units, time, plmax, prnggMax, plm)
                swWriter.WriteLine("Units, Time(days), Max Load, Max Range, Mean Load")
                ' Only the time is rounded here, to three decimals; the maximum load and range are
                ' written as stored.
                lTRng = Math.Round(.fTotalTime, 3)
                swWriter.WriteLine(.sRainUnits & ", " & lTRng.ToString & _
                    ", " & lPMax.ToString & ", " & _
                    .fAbsMaxRange.ToString & ", " & .fMeanLoad.ToString)

                ' The equivalence block is written between the units line and the range table, so
                ' its line count shifts where that table starts.
                WriteSpmEquivalence()

                '   step 6: write out the frequency of range occcurence table
                sHeader = GetSpmHeader(fBatchline)
                swWriter.WriteLine(sHeader)

                ' The first range row is always written so the table is never empty; later rows
                ' appear only if their frequency is nonzero, so the ranges written need not be
                ' evenly spaced.
                For i = 1 To iCnt
                    If i = 1 Then
                        swWriter.WriteLine(.mfPRange(i).ToString & ", " & _
                            .mfFreq(i).ToString)
                    ElseIf .mfFreq(i) <> 0 Then
                        swWriter.WriteLine(.mfPRange(i).ToString & ", " & _
                            .mfFreq(i).ToString)
                    End If
                Next

                '   step 7: write out the load range/mean frequency table
                swWriter.WriteLine()
                swWriter.WriteLine("Load Range, Mean Freq")

                ' The header row starts with two spaces and then adds ", " and each mean bin
                ' value, so its first column lines up above the load range column of the rows
                ' below.
                sDispLine = "  "
                For i = 1 To .mfMeanBins.GetUpperBound(0)
                    sDispLine = sDispLine & ", " & .mfMeanBins(i)
                Next
                swWriter.WriteLine(sDispLine)

                ' The loop stops one short of the upper bound of mfPRange and keeps the same rule
                ' as the range table: row 1 always, other rows only with a nonzero frequency, each
                ' followed by its mean frequency counts.
                For i = 1 To .mfPRange.GetUpperBound(0) - 1
                    If i = 1 Or .mfFreq(i) <> 0 Then
                        sDispLine = .mfPRange(i)
                        With .mutMeanPts(i)
                            For j = 1 To UBound(.lMeanFreq, 1)
                                sDispLine = sDispLine & ", " & .lMeanFreq(j)
                            Next
                        End With
                        swWriter.WriteLine(sDispLine)
                    End If
                Next

                '   step 9: write out the pressure/time ratio and R-ratio tables
                If Not .bRGMFile Then
                    ' The pressure/time and R-ratio tables are written only when the spectrum was
                    ' not loaded from an rgm file.
                    swWriter.WriteLine()
                    swWriter.WriteLine("Pressure/Time Ratio, Frequency")
                    ' As in the range table, the first pressure/time row is written even with zero
                    ' frequency and later rows only when their frequency is nonzero.
                    iCnt = .mfPTRange.GetUpperBound(0)
                    For i = 1 To iCnt
                        If i = 1 Then
                            swWriter.WriteLine(.mfPTRange(i).ToString & ", " & _
                                .mfPTFreq(i).ToString)
                        ElseIf .mfPTFreq(i) <> 0 Then
                            swWriter.WriteLine(.mfPTRange(i).ToString & ", " & _
                                .mfPTFreq(i).ToString)
                        End If
                    Next

                    '   step 9.2: write out the r-ratio range table
                    swWriter.WriteLine()
                    swWriter.WriteLine("R-ratio, Frequency")
                    ' bMinFlag marks whether the first positive R-ratio bin has been written; that
                    ' bin is written even with zero frequency.
                    bMinFlag = False
                    iCnt = .mfRratioRange.GetUpperBound(0)
                    For i = 1 To iCnt
                        lBinRng = Math.Round(.mfRratioRange(i), 5)
                        ' For bins 0.0, 0.1 and 1.2 with frequencies 5, 0 and 3, 0.0 is skipped as
                        ' zero, 0.1 is written as the first positive bin, and 1.2 is dropped for
                        ' exceeding 1.01; negative bins with nonzero frequency also pass the
                        ' second test.
                        If Not bMinFlag And lBinRng > 0 Then
                            swWriter.WriteLine(Math.Round(.mfRratioRange(i), 5).ToString & _
                                ", " & .mfRratioFreq(i).ToString)
                            bMinFlag = True
                        ElseIf lBinRng <> 0 And .mfRratioRange(i) <= 1.01 And _
                                .mfRratioFreq(i) <> 0 Then
                            swWriter.WriteLine(Math.Round(.mfRratioRange(i), 5).ToString & _
                                ", " & .mfRratioFreq(i).ToString)
                        End If
                    Next
                End If
            End With

        Catch excp As Exception
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & _
             vbNewLine & "An error occured while trying to save the Spectrum (spm) file (" & _
             sFName & ")." & vbNewLine & "The file was not saved properly", _
             "File Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            swWriter.Close()
            fsOutput.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the heading line for the spm range table; Stress and Strain share "Stress,
    ''' Frequency", and an unmatched load type returns an empty string.
    ''' </summary>
    Private Function GetSpmHeader(Optional ByVal fBatchLine As Single = 0) As String
        Dim sHeader As String = ""

        If Not gbBatchmode Then
            With frmMain
                If .cboTypeLoad.SelectedIndex = 1 Then ' Pressure
                    sHeader = "Pressure, Frequency"
                ElseIf .cboTypeLoad.SelectedIndex = 0 Or _
                            .cboTypeLoad.SelectedIndex = 4 Then ' Stress or Strain
                    sHeader = "Stress, Frequency"
                ElseIf .cboTypeLoad.SelectedIndex = 2 Then ' Force
                    sHeader = "Load, Frequency"
                ElseIf .cboTypeLoad.SelectedIndex = 3 Then ' Moment
                    sHeader = "Moment, Frequency"
                End If
            End With
        Else
            ' In batch mode the codes follow the batch row order (0 Pressure, 1 Stress, 2 Force, 3
            ' Moment, 4 Strain), and force loading is labelled "Force, Frequency" here but "Load,
            ' Frequency" in the combo box path.
            If gutLoadBatch(fBatchLine).iLoadType = 0 Then ' Pressure
                sHeader = "Pressure, Frequency"
            ElseIf gutLoadBatch(fBatchLine).iLoadType = 1 Or _
                    gutLoadBatch(fBatchLine).iLoadType = 4 Then ' Stress or Strain
                sHeader = "Stress, Frequency"
            ElseIf gutLoadBatch(fBatchLine).iLoadType = 2 Then ' Force
                sHeader = "Force, Frequency"
            ElseIf gutLoadBatch(fBatchLine).iLoadType = 3 Then ' Moment
                sHeader = "Moment, Frequency"
            End If
        End If

        Return sHeader
    End Function

    ''' <summary>
    ''' Writes the annual spectrum summary into the open spm file through swWriter, so it must only
    ''' be called after SaveSpmFile has opened that writer.
    ''' </summary>
    Private Sub WriteSpmEquivalence()
        '   purpose: to write the equivalence factor values to a spm file
        Dim sDist, sStress As String
        Dim fTemp As Single

        '   step 1: define units
        With gclsRainTab
            ' iLoadUnits 0 selects metric labels (mm and MPa); any other value selects inch and
            ' psi labels.
            If .iLoadUnits = 0 Then
                sDist = "(mm)"
                sStress = "MPa"
            Else
                sDist = "(in)"
                sStress = "psi"
            End If

            If .bQYC Then
                ' Types 0 and 1 report indicator cycles with BS 7910 geometry, type 0 giving
                ' outside diameter and type 1 plate width, both from fQYCDiam; any other type
                ' reports SN damage.
                If .iQYType = 0 Or .iQYType = 1 Then
                    swWriter.WriteLine("Annual Spectrum Indicator Cycles: " & _
                        .dQYieldCycle)
                    If .iQYType = 0 Then
                        swWriter.WriteLine("Analysis Type: BS 7910 Curved Shell")
                    Else
                        swWriter.WriteLine("Analysis Type: BS 7910 Flat Plate")
                    End If
                    swWriter.WriteLine("Wall Thickness, t " & sDist & " = " & _
                        .fQYCThick)
                    If .iQYType = 0 Then
                        swWriter.WriteLine("Pipe Diameter, OD " & sDist & " = " & _
                        .fQYCDiam)
                    Else
                        swWriter.WriteLine("Plate Width, W " & sDist & " = " & _
                        .fQYCDiam)
                    End If
                    swWriter.WriteLine("Depth, a " & sDist & " = " & _
                        Math.Round(.dQYCDepth, 4))
                    swWriter.WriteLine("Length, 2c " & sDist & " = " & _
                        Math.Round(.dQYCLength, 4))
                Else
                    ' Small damage values are shown in scientific form so they do not round away:
                    ' 0.00345 prints as 3.45E-03, while 0.12345 is rounded to 0.123.
                    If .fQYSNResult < 0.01 Then
                        Dim fResult As Single = .fQYSNResult
                        swWriter.WriteLine("Annual Spectrum Damage: " & fResult.ToString("0.00E+00"))
                    Else
                        Dim dResult As Double = Math.Round(.fQYSNResult, 3)
                        swWriter.WriteLine("Annual Spectrum Damage: " & dResult.ToString)
                    End If
                    swWriter.WriteLine("Analysis Type: SN Damage Tolerence")
                    If .bQYSNLinear Then
                        swWriter.WriteLine("Linear BS 7608 - Detail F")
                    Else
                        swWriter.WriteLine("Bi-linear BS 7608 - Detail F")
                    End If
                    swWriter.WriteLine("Membrane Stress Transfer Function(" & _
                        sStress & "/" & .sRainUnits & ") = " & .fQYSNMemTF)
                    swWriter.WriteLine("Bending Stress Transfer Function(" & _
                        sStress & "/" & .sRainUnits & ") = " & .fQYSNBendTF)
                End If
                swWriter.WriteLine("Yield Strength (" & sStress & ") = " & .fQYCys)
                ' The yield fraction is stored as a ratio and printed as a percentage, so 0.8
                ' prints as 80.
                fTemp = .fQYCFraction * 100
                swWriter.WriteLine("Fraction of Yield (%) = " & fTemp)
            Else
                ' Without material data only one placeholder line is written, and iQYType still
                ' decides whether it is the cycles line or the damage line.
                If .iQYType = 0 Or .iQYType = 1 Then
                    swWriter.WriteLine("Annual Spectrum Indicator Cycles: N/A")
                Else
                    swWriter.WriteLine("Annual Spectrum Damage: N/A")
                End If
            End If
        End With
    End Sub
#Region "   FC Save Functions"

    ''' <summary>
    ''' Writes the fatigue crack growth file section by section through a single VB file number; the
    ''' calls below fix the order of sections in the file, and lNode is passed only to the load type
    ''' section.
    ''' </summary>
    Public Sub SaveFtgCgd(ByVal sFName As String, ByVal lNode As Integer)
        '   purpose: to save edd files for fatigue crack growth [not using older eddhdrwt and ftghdrwt]
        Dim iFNum As Short

        ' FreeFile returns an unused file number, and OpenMode.Output creates or empties the file
        ' before the sections are written.
        iFNum = FreeFile()
        FileOpen(iFNum, sFName, OpenMode.Output)
        WriteFtgHeader(iFNum)
        WriteFtgInOutFlaw(iFNum)
        WriteFtgUnits(iFNum)
        WriteGeoCgd(iFNum)
        WriteMtlFtg(iFNum)
        WriteSpmFtg(iFNum)
        WriteStressFtg(iFNum)
        WriteOptsFtg(iFNum)
        WriteLoadType(iFNum, lNode)
        WriteLblsCgd(iFNum)
        WriteResultsCgd(iFNum)

        FileClose(iFNum)
    End Sub

#Region "       Common Subs  "
    ''' <summary>
    ''' Writes the header: the program title, the assessment method line and one case details line
    ''' built from the section, orientation, flaw type and flaw location text.
    ''' </summary>
    Private Sub WriteFtgHeader(ByVal iFNum As Short)
        Dim sSectType As String
        Dim sOrientType As String
        Dim sFlawType As String
        Dim sFlawLoc As String

        '   step 1: get the names of things
        sSectType = GetFtgSectType(True)
        sOrientType = GetFtgOrientType(True)
        sFlawType = GetFtgFlawType(True)
        sFlawLoc = GetFtgLoc()

        '   step 2: write out the program names and names of the things
        WriteLine(iFNum, frmMain.Text)
        ' Only combo box indexes 0 and 1 write a method line; any other selection writes none, so
        ' the header is one line shorter.
        If frmMain.cboFtgForm.SelectedIndex = 0 Then
            WriteLine(iFNum, "BS 7910 Fatigue Analysis")
        ElseIf frmMain.cboFtgForm.SelectedIndex = 1 Then
            WriteLine(iFNum, "API RP 579 Fatigue Analysis")
        End If

        ' VB's WriteLine writes string values inside quotation marks, so this whole case details
        ' line sits in one quoted field.
        WriteLine(iFNum, "Case Details - " & sSectType & ", " & _
                            sOrientType & ", " & _
                            sFlawType & ", " & sFlawLoc)

    End Sub

    ''' <summary>
    ''' bFtg True reads gclsFtgTab and False reads gclsFracTab; section type 1 is a curved shell, 2
    ''' a flat plate, and any other value gives a not-selected message.
    ''' </summary>
    Public Function GetFtgSectType(ByVal bFtg As Boolean) As String
        Dim sSectType As String

        If bFtg Then
            With gclsFtgTab
                If .iSectionType = 1 Then
                    sSectType = "Curved Shell"
                ElseIf .iSectionType = 2 Then
                    sSectType = "Flat Plate"
                Else
                    sSectType = "No Section Type selected"
                End If
            End With
        Else
            With gclsFracTab
                If .iSectionType = 1 Then
                    sSectType = "Curved Shell"
                ElseIf .iSectionType = 2 Then
                    sSectType = "Flat Plate"
                Else
                    sSectType = "No Section Type selected"
                End If
            End With
        End If

        Return sSectType
    End Function

    ''' <summary>
    ''' Returns the orientation text from the fatigue or fracture table, chosen by bFtg as in
    ''' GetFtgSectType.
    ''' </summary>
    Public Function GetFtgOrientType(ByVal bFtg As Boolean) As String
        Dim sOrientType As String

        If bFtg Then
            With gclsFtgTab
                ' A flat plate (section type 2) always reports no orientation, even when
                ' iFlawOrientation holds 1 or 2, because the section test comes first.
                If .iSectionType = 2 Then
                    sOrientType = "No Flaw Orientation selected"
                ElseIf .iFlawOrientation = 1 Then
                    sOrientType = "Axial"
                ElseIf .iFlawOrientation = 2 Then
                    sOrientType = "Circumferential"
                Else
                    sOrientType = "No Flaw Orientation selected"
                End If
            End With
        Else
            With gclsFracTab
                If .iSectionType = 2 Then
                    sOrientType = "No Flaw Orientation selected"
                ElseIf .iFlawOrientation = 1 Then
                    sOrientType = "Axial"
                ElseIf .iFlawOrientation = 2 Then
                    sOrientType = "Circumferential"
                Else
                    sOrientType = "No Flaw Orientation selected"
                End If
            End With
        End If

        Return sOrientType
    End Function

    Public Function GetFtgFlawType(ByVal bFtg As Boolean) As String
        Dim sFlawType As String

        If bFtg Then
            With gclsFtgTab
                If .iFlawType = 1 Then
                    sFlawType = "Surface"
                ElseIf .iFlawType = 2 Then
                    sFlawType = "Through"
                ElseIf .iFlawType = 3 Then
                    sFlawType = "Embedded"
                ElseIf .iFlawType = 4 Then
                    sFlawType = "Edge"
                Else
                    sFlawType = "No Flaw Type selected"
                End If
            End With
        Else
            With gclsFracTab
                If .iFlawType = 1 Then
                    sFlawType = "Surface"
                ElseIf .iFlawType = 2 Then
                    sFlawType = "Through"
                ElseIf .iFlawType = 3 Then
                    sFlawType = "Embedded"
                ElseIf .iFlawType = 4 Then
                    sFlawType = "Edge"
                Else
                    sFlawType = "No Flaw Type selected"
                End If
            End With
        End If

        Return sFlawType
    End Function

    ''' <summary>
    ''' Unlike the other name functions this one takes no flag and always reads gclsFtgTab: 1 Base
    ''' Metal, 2 Weld Metal, 3 Weld Toe/HAZ.
    ''' </summary>
    Public Function GetFtgLoc() As String
        Dim sFlawLoc As String

        With gclsFtgTab
            If .iFlawLocation = 1 Then
                sFlawLoc = "Base Metal"
            ElseIf .iFlawLocation = 2 Then
                sFlawLoc = "Weld Metal"
            ElseIf .iFlawLocation = 3 Then
                sFlawLoc = "Weld Toe/HAZ"
            Else
                sFlawLoc = "No Flaw Location selected"
            End If
        End With

        Return sFlawLoc
    End Function

    ''' <summary>
    ''' Writes loading lines only for a curved shell with a surface flaw; every other section or
    ''' flaw type writes nothing, so the number of lines in this section varies.
    ''' </summary>
    Private Sub WriteFtgInOutFlaw(ByVal iFNum As Short)
        With gclsFtgTab
            ' Loading 1 writes one line; loading 2 writes two, the second naming an inner surface
            ' flaw when iCSINOUT is 1 and an outer one for any other value; other loading values
            ' write nothing.
            If .iSectionType = 1 Then
                If .iFlawType = 1 Then
                    If .iCSLoading = 1 Then
                        WriteLine(iFNum, "Internal Pressure Loading Only")
                    ElseIf .iCSLoading = 2 Then
                        WriteLine(iFNum, "Internal Pressure and Mechanical Loading")
                        If .iCSINOUT = 1 Then
                            WriteLine(iFNum, "Inner surface flaw")
                        Else
                            WriteLine(iFNum, "Outer surface flaw")
                        End If
                    End If
                End If
            End If
        End With
    End Sub


#End Region

#End Region

End Class
