' Writes fracture-assessment inputs and results to text and binary files. Nearly every value comes
' from the shared gclsFracTab object, with a few from the globals giFracForm and frmMain.
' SaveBS7910 and SaveNG18 each open one output file and pass its FreeFile number to a fixed
' sequence of section writers, so sections appear in call order. Each then branches on
' iFracGeoOpts: options 0 and 1 get the per-case results table, any other value gets the
' critical-size tables. WriteLine writes comma-separated fields with strings in quotes.
' SaveBS79102BFADVals separately dumps the plot arrays to a sibling .bin file.
Option Strict Off
Option Explicit On

Imports System.IO
Imports C1.Win.C1FlexGrid

Partial Public Class clsFileIOWrite

    ''' <summary>
    ''' Writes the results table. The file must already be open on iFNum. Per-case values come from
    ''' parallel gclsFracTab arrays, all indexed by the same case number starting at 1.
    ''' </summary>
    Public Sub WriteAppKValues(ByVal iFNum As Short, ByVal bBatch As Boolean)

        Dim dGeoLimit As Double
        Dim dL1Max As Double
        Dim dL2Max As Double
        Dim fSafeFactor As Single
        Dim iGeoLimRound As Integer
        Dim iL1Round As Integer
        Dim iL2Round As Integer
        Dim iSafeFacRound As Integer
        Dim iCase As Short
        Dim iStopCase As Short
        Dim sTitle As String

        With gclsFracTab

            If .iFRACUnits = 0 Then
                sTitle = "(mm):"
            Else
                sTitle = "(in):"
            End If

            ' In interactive mode the row count is UBound(msCaseName). Every result array must
            ' therefore reach that index; element 0 is never written.
            If bBatch = False Then
                iStopCase = UBound(.msCaseName)
            Else
                iStopCase = 1
                ' ReDim without Preserve discards all existing case names. After a batch write,
                ' the shared array holds only this one label.
                ReDim .msCaseName(1)
                If .iFracGeoOpts = 0 Then
                    .msCaseName(1) = "GeoOption1"
                Else
                    .msCaseName(1) = "GeoOption2"
                End If
            End If

            WriteLine(iFNum)
            WriteLine(iFNum, "Results:")
            WriteLine(iFNum, "Limits" & sTitle)

            ' These header columns must stay in step with the row writers at 106 and 109. Geometry
            ' option 0 has six columns; any other option adds Failure Line and Time(yrs).
            If .iFracGeoOpts = 0 Then
                WriteLine(iFNum, "Case Name", "Geometry Limit", "Fracture Length", "Plastic Collapse Length", "Safety Factor", "Pass/Fail")
            Else
                WriteLine(iFNum, "Case Name", "Geometry Limit", "Fracture Length", "Plastic Collapse Length", "Safety Factor", "Failure Line", "Time(yrs)", "Pass/Fail")
            End If

            For iCase = 1 To iStopCase

                'Format the results
                If .iFRACUnits = 0 Then
                    If .mdAppK_GeoLimit(iCase) < 1 Then
                        iGeoLimRound = 3
                    Else
                        iGeoLimRound = 2
                    End If

                    If .mdAppK_L1max(iCase) < 1 Then
                        iL1Round = 3
                    Else
                        iL1Round = 2
                    End If

                    If .mdAppK_L2Max(iCase) < 1 Then
                        iL2Round = 3
                    Else
                        iL2Round = 2
                    End If
                Else
                    If .mdAppK_GeoLimit(iCase) < 1 Then
                        iGeoLimRound = 4
                    Else
                        iGeoLimRound = 3
                    End If

                    If .mdAppK_L1max(iCase) < 1 Then
                        iL1Round = 4
                    Else
                        iL1Round = 3
                    End If

                    If .mdAppK_L2Max(iCase) < 1 Then
                        iL2Round = 4
                    Else
                        iL2Round = 3
                    End If
                End If

                ' The safety factor is unitless, so its precision depends only on its size, not on
                ' iFRACUnits.
                If .mfSafeFacRes(iCase) < 1 Then
                    iSafeFacRound = 4
                Else
                    iSafeFacRound = 3
                End If

                dGeoLimit = .mdAppK_GeoLimit(iCase)
                dL1Max = .mdAppK_L1max(iCase)
                dL2Max = .mdAppK_L2Max(iCase)
                fSafeFactor = .mfSafeFacRes(iCase)

                If .iFracGeoOpts = 0 Then
                    WriteLine(iFNum, .msCaseName(iCase), Math.Round(dGeoLimit, iGeoLimRound).ToString, Math.Round(dL1Max, iL1Round).ToString, Math.Round(dL2Max, iL2Round).ToString, Math.Round(fSafeFactor, iSafeFacRound).ToString, .msAppKPassFail(iCase))
                Else
                    ' The failure line is written unrounded. Time is formatted to one decimal by
                    ' the "0.0" pattern, so 12.34 becomes "12.3".
                    WriteLine(iFNum, .msCaseName(iCase), Math.Round(dGeoLimit, iGeoLimRound).ToString, Math.Round(dL1Max, iL1Round).ToString, Math.Round(dL2Max, iL2Round).ToString, Math.Round(fSafeFactor, iSafeFacRound).ToString, .mfFailLineRes(iCase), .mfTimeRes(iCase).ToString("0.0"), .msAppKPassFail(iCase))
                End If

            Next iCase

        End With

    End Sub

    ''' <summary>
    ''' Writes exactly ten rows, indices 1 to 10, so each of the four result arrays needs at least
    ''' eleven elements. Only the first header label depends on the flaw type. All values are
    ''' written unrounded.
    ''' </summary>
    Private Sub WriteAppKCriticalValues(ByVal iFNum As Short)

        Dim sTitle As String
        Dim iLine As Short

        With gclsFracTab

            If .iFRACUnits = 0 Then
                sTitle = "(mm):"
            Else
                sTitle = "(in):"
            End If

            WriteLine(iFNum)
            WriteLine(iFNum, "Results:")
            WriteLine(iFNum, "Limits" & sTitle)

            If .iFlawType = 1 Then
                WriteLine(iFNum, "a", "Flaw Depth Ratio(a/t)", "Fracture Length", "Plastic Collapse Length")
            Else
                WriteLine(iFNum, "2a", "Flaw Depth Ratio(a/t)", "Fracture Length", "Plastic Collapse Length")
            End If

            For iLine = 1 To 10
                WriteLine(iFNum, .mf_aFracRes(iLine), .mf_atFracRes(iLine), .mf_LrRes(iLine), .mf_DelrRes(iLine))
            Next iLine

        End With

    End Sub


    ''' <summary>
    ''' Builds the full BS 7910 report. Any exception stops the remaining sections and shows one
    ''' generic message, so a partial file can be left on disk. Finally closes the handle in every
    ''' case.
    ''' </summary>
    Public Sub SaveBS7910(ByVal sFName As String)

        Dim iFNum As Short

        'GEO button on the Analyze tab needs to be checked since it cannot change.
        'MAT button on the Analyze tab essentially needs to be checked also.
        Try
            iFNum = FreeFile()
            FileOpen(iFNum, sFName, OpenMode.Output)

            WriteFracHeader(iFNum)
            WriteFracWeldOrient(iFNum)
            WriteFracBendRestraint(iFNum)
            WriteFracUnits(iFNum)

            WriteBS7910Geo(iFNum)
            WriteBS7910Mtl(iFNum)
            WriteBS7910Stresses(iFNum)

            WriteBS7910SCF(iFNum)
            WriteFracPSFandLBB(iFNum)

            ' Or evaluates both sides here; that is harmless because both are plain field reads.
            If gclsFracTab.iFracGeoOpts = 0 Or gclsFracTab.iFracGeoOpts = 1 Then
                WriteBS7910SingOrFtgLbls(iFNum)
                WriteBS7910SingOrFtgResults(iFNum)
            Else
                WriteBS7910Critical(iFNum)
            End If

        Catch ex As Exception
            MessageBox.Show("Error in BS 7910 file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FileClose(iFNum)
        End Try

    End Sub

    ''' <summary>
    ''' A location of 2 gives the weld text and any value above 2 gives the HAZ text. A location of
    ''' 1 or less writes N/A. bParallel selects the parallel or perpendicular wording.
    ''' </summary>
    Public Sub WriteFracWeldOrient(ByVal iFNum As Short)

        With gclsFracTab
            If .iFlawLocation > 1 Then
                If .bParallel Then
                    If .iFlawLocation = 2 Then
                        WriteLine(iFNum, "The flaw is parallel to the Weld")
                    Else
                        WriteLine(iFNum, "The flaw is parallel to the HAZ")
                    End If
                Else
                    If .iFlawLocation = 2 Then
                        WriteLine(iFNum, "The flaw is perpendicualar to the Weld")
                    Else
                        WriteLine(iFNum, "The flaw is perpendicualar to the HAZ")
                    End If
                End If
            Else
                WriteLine(iFNum, "Flaw to Weld Orientation: N/A")
            End If
        End With

    End Sub

    ''' <summary>
    ''' The result comes from the live state of frmMain's combo box at save time, not from
    ''' gclsFracTab. Only flaw type 1 with the combo enabled reports a restraint. Index 0 means
    ''' Normal; any other index means None.
    ''' </summary>
    Private Sub WriteFracBendRestraint(ByVal iFNum As Short)

        If frmMain.cboFracBendRest.Enabled = True And gclsFracTab.iFlawType = 1 Then
            If frmMain.cboFracBendRest.SelectedIndex = 0 Then
                WriteLine(iFNum, "Bending Restraint: Normal")
            Else
                WriteLine(iFNum, "Bending Restraint: None (pin joint)")
            End If
        Else
            WriteLine(iFNum, "Bending Restraint: N/A")
        End If

    End Sub

    ''' <summary>
    ''' Flaw type 1 at location 3 writes all seven factors, including the surface and deep Mk
    ''' values. Every other combination writes only ktm, ktb and km. The numbers are concatenated
    ''' using default string conversion, so they are not rounded.
    ''' </summary>
    Private Sub WriteBS7910SCF(ByVal iFNum As Short)

        With gclsFracTab
            If .bFracSCF Then
                If .iFlawType = 1 And .iFlawLocation = 3 Then
                    WriteLine(iFNum, "Stress Concentration Factors:   Mkm(0deg)=" & .fMkmSurface & ",   Mkb(0deg)=" & .fMkbSurface & ",   Mkm(90deg)=" & .fMkmDeep & ", Mkb(90deg)=" & .fMkbDeep & ", ktm=" & .f_ktm & ", ktb=" & .f_ktb & ", km=" & .f_km)
                Else
                    WriteLine(iFNum, "Stress Concentration Factors:   ktm=" & .f_ktm & ",   ktb=" & .f_ktb & ",   km=" & .f_km)
                End If
            Else: WriteLine(iFNum, "Stress Concentration Factors: N/A")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Factors are written only for forms 0 and 3 when bPSF is set. Under form 0, the same fPSFa
    ''' value is labelled as depth for flaw types 1 and 3 and as length otherwise. Form 3 writes
    ''' both a and c but no yield-strength factor.
    ''' </summary>
    Private Sub WriteFracPSFandLBB(ByVal iFNum As Short)

        With gclsFracTab
            If (giFracForm = 0 Or giFracForm = 3) And .bPSF Then
                If giFracForm = 0 Then
                    If .iFlawType = 1 Or .iFlawType = 3 Then
                        WriteLine(iFNum, "Partial Safety Factors: a (Depth)=" & .fPSFa & ", Toughness (CTOD)=" & .fPSFCTOD & ", Yield Strength=" & .fPSFYs & ", Stress=" & .fPSFStress)
                    Else
                        WriteLine(iFNum, "Partial Safety Factors: c (Length)=" & .fPSFa & ", Toughness (CTOD)=" & .fPSFCTOD & ", Yield Strength=" & .fPSFYs & ", Stress=" & .fPSFStress)
                    End If
                Else
                    WriteLine(iFNum, "Partial Safety Factors: a (Depth)=" & .fPSFa & ", c (Length)=" & .fPSFc & ", Toughness (CTOD)=" & .fPSFCTOD & ", Stress=" & .fPSFStress)
                End If
            Else
                WriteLine(iFNum, "Partial Safety Factors: N/A")
            End If

            ' Leak-before-break is reported only for forms 0 or 1, section type 1, and a geometry
            ' option other than 2. In every other case the line reads N/A, the same text as when
            ' bLBB is false.
            If (giFracForm = 0 Or giFracForm = 1) And .iSectionType = 1 And .iFracGeoOpts <> 2 Then
                If .bLBB Then
                    WriteLine(iFNum, "Leak Before Break Analysis: Included")
                Else
                    WriteLine(iFNum, "Leak Before Break Analysis: N/A")
                End If
            Else
                WriteLine(iFNum, "Leak Before Break Analysis: N/A")
            End If
        End With

    End Sub

    ''' <summary>
    ''' The column list must match the twelve fields written per row at 351. A flaw type outside 1
    ''' to 4 writes the unit lines but no column header.
    ''' </summary>
    Private Sub WriteBS7910SingOrFtgLbls(ByVal iFNum As Short)

        With gclsFracTab
            If .iFRACUnits = 0 Then
                WriteLine(iFNum, "Stress Intensity Factor (SIF) Units = [MPa-mm^0.5]")
                WriteLine(iFNum, "Results (mm):")
            Else
                WriteLine(iFNum, "Stress Intensity Factor (SIF) Units = [psi-in^0.5]")
                WriteLine(iFNum, "Results (in):")
            End If

            If .iFlawType = 1 Then
                WriteLine(iFNum, "Case Name, a, 2c, SIF(surface), SIF(deepest), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
            ElseIf .iFlawType = 2 Then
                If .iSectionType = 1 Then
                    WriteLine(iFNum, "Case Name, t, 2a, SIF(inner), SIF(outer), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
                Else
                    WriteLine(iFNum, "Case Name, t, 2a, SIF(surface), SIF(N/A), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
                End If
            ElseIf .iFlawType = 3 Then
                WriteLine(iFNum, "Case Name, 2a, 2c, SIF(0 degree), SIF(90 degree), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
            ElseIf .iFlawType = 4 Then
                WriteLine(iFNum, "Case Name, t, a, SIF(surface), SIF(N/A), Load Ratio, Fracture Ratio, Safety Factor, Failure Line, Time(yrs), Cycles, Leak or Break")
            End If
        End With

    End Sub

    ''' <summary>
    ''' Writes one row per case. Lengths and stress intensities are converted to the selected units,
    ''' and each field is rounded to a fixed precision.
    ''' </summary>
    Private Sub WriteBS7910SingOrFtgResults(ByVal iFNum As Short)

        Dim fUnitConvLen As Single
        Dim fUnitConvStress As Single
        Dim fa As Single
        Dim fc As Single
        Dim arrKI(,) As Single
        Dim iLine As Integer
        Dim iNumLines As Integer
        Dim iLbLs As Integer

        With gclsFracTab
            ' Assigning an array copies only its reference. The slot correction below therefore
            ' also changes gclsFracTab.mf_KIIntenseRes itself.
            arrKI = .mf_KIIntenseRes

            'Ensure the K values are in the correct slots.
            If arrKI(0, 1) > arrKI(1, 1) Then
                arrKI(1, 1) = arrKI(0, 1)
                arrKI(1, 2) = arrKI(0, 2)
            End If

            ' In metric mode both divisors are 1, so the stored values pass through unchanged with
            ' two decimals. Inch mode divides lengths by IN_MM and stress intensities by PSI_MPA
            ' times the square root of IN_MM, keeping three decimals on lengths.
            If .iFRACUnits = 0 Then
                fUnitConvLen = 1
                fUnitConvStress = 1
                iLbLs = 2
            Else
                fUnitConvLen = IN_MM
                fUnitConvStress = PSI_MPA * IN_MM ^ 0.5
                iLbLs = 3
            End If

            ' The row count comes from mf_aFracRes. msCaseName, arrKI's first dimension and every
            ' other result array must reach the same index.
            iNumLines = UBound(.mf_aFracRes)

            For iLine = 1 To iNumLines
                'Convert values back to English or metric units
                If .iFlawType = 1 Then
                    fa = .mf_aFracRes(iLine)
                    fc = 2 * .mf_cFracRes(iLine)
                Else
                    If .iFlawType = 2 Then
                        fa = CSng(.fWallThickForm * gfDispToSILinear)
                        fc = 2 * .mf_cFracRes(iLine)
                    Else
                        If .iFlawType = 3 Then
                            fa = 2 * .mf_aFracRes(iLine)
                            fc = 2 * .mf_cFracRes(iLine)
                        ElseIf .iFlawType = 4 Then
                            fa = CSng(.fWallThickForm * gfDispToSILinear)
                            fc = .mf_cFracRes(iLine)
                        End If
                    End If
                End If


                ' Stress intensities, the failure line and time are rounded to one decimal. The
                ' two ratios and the safety factor are rounded to three. Cycles are written
                ' unrounded. Math.Round uses banker's rounding at exact midpoints.
                WriteLine(iFNum, .msCaseName(iLine), Math.Round(CDbl(fa / fUnitConvLen), iLbLs).ToString, Math.Round(CDbl(fc / fUnitConvLen), iLbLs).ToString, Math.Round(CDbl(arrKI(iLine, 1) / fUnitConvStress), 1).ToString, Math.Round(CDbl(arrKI(iLine, 2) / fUnitConvStress), 1).ToString, Math.Round(CDbl(.mf_LrRes(iLine)), 3).ToString, Math.Round(CDbl(.mf_DelrRes(iLine)), 3).ToString, Math.Round(CDbl(.mfSafeFacRes(iLine)), 3).ToString, Math.Round(CDbl(.mfFailLineRes(iLine)), 1).ToString, Math.Round(CDbl(.mfTimeRes(iLine)), 1).ToString, .mfCycleRes(iLine).ToString, .msLBBResults(iLine))
            Next iLine
        End With

    End Sub

    ''' <summary>
    ''' Flaw types 1 and 3 get five labelled blocks, one per load fraction, using rows 1 to 5 of the
    ''' critical arrays. Other types get only block 1, with no label.
    ''' </summary>
    Private Sub WriteBS7910Critical(ByVal iFNum As Short)

        Dim iLine As Short

        Call WriteBS7910CritName(iFNum)

        With gclsFracTab
            If .iFlawType = 1 Or .iFlawType = 3 Then
                For iLine = 1 To 5
                    Call WriteBS7910CritLbls(iFNum, iLine)
                    Call WriteBS7910CritResults(iFNum, iLine)
                Next iLine
            Else
                Call WriteBS7910CritResults(iFNum, 1)
            End If
        End With

    End Sub

    Private Sub WriteBS7910CritName(ByVal iFNum As Short)

        With gclsFracTab

            WriteLine(iFNum, "Case Name = " & .msCaseName(1))

            If .iFRACUnits = 0 Then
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

    ''' <summary>
    ''' iOptStressFrac 1 labels the block as pressure; any other value labels it as stress. An iLine
    ''' outside 1 to 5 writes nothing.
    ''' </summary>
    Private Sub WriteBS7910CritLbls(ByVal iFNum As Short, ByVal iLine As Short)

        If gclsFracTab.iOptStressFrac = 1 Then
            If iLine = 1 Then WriteLine(iFNum, "Pressure = 100%")
            If iLine = 2 Then WriteLine(iFNum, "Pressure = 80%")
            If iLine = 3 Then WriteLine(iFNum, "Pressure = 60%")
            If iLine = 4 Then WriteLine(iFNum, "Pressure = 40%")
            If iLine = 5 Then WriteLine(iFNum, "Pressure = 20%")
        Else
            If iLine = 1 Then WriteLine(iFNum, "Stress = 100%")
            If iLine = 2 Then WriteLine(iFNum, "Stress = 80%")
            If iLine = 3 Then WriteLine(iFNum, "Stress = 60%")
            If iLine = 4 Then WriteLine(iFNum, "Stress = 40%")
            If iLine = 5 Then WriteLine(iFNum, "Stress = 20%")
        End If

    End Sub

    ''' <summary>
    ''' Writes one row per loop point of critical block iLine. The first two columns are lengths
    ''' divided by fUnitConv. The third column is not unit-converted and is doubled for type 3. For
    ''' example, type 3 in inch mode with a stored a of 2 writes 4 divided by IN_MM. Values are
    ''' written unrounded.
    ''' </summary>
    Private Sub WriteBS7910CritResults(ByVal iFNum As Short, ByVal iLine As Short)

        Dim iNumLoop As Short
        Dim fUnitConv As Single
        Dim i2aConv As Short
        Dim i2cConv As Short
        Dim iLoop As Short

        Call GetFracCritLoopVals(fUnitConv, i2aConv, iNumLoop, i2cConv)

        With gclsFracTab
            For iLoop = 1 To iNumLoop
                WriteLine(iFNum, (i2aConv * .mf_aFracResCrit(iLine, iLoop)) / fUnitConv, (i2cConv * .mf_cFracResCrit(iLine, iLoop)) / fUnitConv, i2aConv * .mf_atFracResCrit(iLine, iLoop))
            Next iLoop
        End With

    End Sub

    ''' <summary>
    ''' Fills its four ByRef outputs from gclsFracTab for WriteBS7910CritResults. For example, flaw
    ''' type 2 gives i2aConv 1, ten loop points and i2cConv 2, while type 3 gives 2, nine and 2.
    ''' </summary>
    Private Sub GetFracCritLoopVals(ByRef fUnitConv As Single, ByRef i2aConv As Short, ByRef iNumLoop As Short, ByRef i2cConv As Short)

        With gclsFracTab

            If .iFRACUnits = 0 Then
                fUnitConv = 1
            Else
                fUnitConv = IN_MM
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
    ''' Derives the .bin name by dropping the last four characters of sFName, so sFName must be at
    ''' least four characters long. For example, "run.txt" becomes "run1.bin" under option 0 and
    ''' "run2.bin" under option 1. Any other option leaves "run" with no extension.
    ''' </summary>
    Public Sub SaveBS79102BFADVals(ByVal sFName As String)

        Dim iFNum As Short
        Dim iLenf As Integer
        Dim sBinFName As String
        Dim iEndLoop As Integer

        iLenf = Len(sFName)
        sBinFName = Left(sFName, iLenf - 4)

        With gclsFracTab

            If .iFracGeoOpts = 0 Then
                sBinFName = sBinFName & "1.bin"
            ElseIf .iFracGeoOpts = 1 Then
                sBinFName = sBinFName & "2.bin"
            End If

            ' FileOpen sits outside the Try, so an open failure propagates without calling
            ' FileClose. Errors after opening also propagate to the caller, because there is no
            ' Catch.
            iFNum = FreeFile()
            FileOpen(iFNum, sBinFName, OpenMode.Binary)
            Try
                iEndLoop = UBound(.mfPlotLr)
                ' The layout is the Integer upper bound followed by the Lr array and then the Delr
                ' array. A reader must use the same order and types.
                FilePut(iFNum, iEndLoop)
                FilePut(iFNum, .mfPlotLr)
                FilePut(iFNum, .mfPlotDelr)
            Finally
                FileClose(iFNum)
            End Try

        End With

    End Sub

    ''' <summary>
    ''' Same pattern as SaveBS7910 but with the NG18 section writers. The error text depends on
    ''' mbIsModLnSec, so this routine also serves the Modified Ln-Secant save.
    ''' </summary>
    Public Sub SaveNG18(ByVal sFName As String)

        Dim iFNum As Short

        Try
            iFNum = FreeFile()
            FileOpen(iFNum, sFName, OpenMode.Output)

            WriteFracHeader(iFNum)
            WriteFracUnits(iFNum)

            WriteNG18Geo(iFNum)
            WriteNG18Mtl(iFNum)
            WriteNG18Stress(iFNum)

            If gclsFracTab.iFracGeoOpts = 0 Or gclsFracTab.iFracGeoOpts = 1 Then
                SaveNG18SingleorFat(iFNum)
            Else
                SaveNG18Critical(iFNum)
            End If

        Catch ex As Exception
            If gclsFracTab.mbIsModLnSec Then
                MessageBox.Show("Error in Modified Ln-Secant file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Error in NG18 file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally

            FileClose(iFNum)

        End Try

    End Sub

End Class
