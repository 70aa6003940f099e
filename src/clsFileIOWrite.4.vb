' Writes plain-text report sections for fatigue (S-N) and fracture assessments to a file number
' opened with the Visual Basic file functions. Each writer reads the shared table objects
' gclsFtgTab or gclsFracTab, uses their flags to pick labels, units and decimal places, and emits
' lines with WriteLine, which separates multiple arguments with commas and puts quotes around
' strings. SaveAppendixk opens the file and calls the fracture writers in a fixed order: header,
' units, geometry, material, stresses, options, results. It then closes the file in Finally. The
' S-N writers expect the caller to have opened iFNum already. WriteFracHeader can change the
' global giFracForm as a side effect.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Partial Public Class clsFileIOWrite
    ''' <summary>
    ''' Writes the standard name and then one line of curve parameters in one of three layouts:
    ''' linear (one slope and intercept), BS 7608 bilinear (two slopes, one intercept, cycle limit)
    ''' or any other bilinear curve (two slopes, two intercepts, cycle limit).
    ''' </summary>
    Private Sub WriteSNCurve(ByVal iFNum As Short)

        Dim sSNMtlMethod As String
        Dim f As Short
        Dim gfTab As clsTabFtg

        ' Write SNCurve strings

        gfTab = gclsFtgTab
        With gfTab

            ' Value 0 maps to BS 7608 and 1 to DNV; every other value is reported as User Defined.
            If .iSNMtlMethod = 0 Then
                sSNMtlMethod = "BS 7608"
            ElseIf .iSNMtlMethod = 1 Then
                sSNMtlMethod = "DNV"
            Else
                sSNMtlMethod = "User Defined"
            End If
            WriteLine(iFNum, "Standard: " & sSNMtlMethod)

            ' The linear flag is tested before the method, so a linear curve prints a single slope
            ' whatever standard is selected.
            If .bSNLinear Then
                WriteLine(iFNum, "Detail " & .sSNMtlDetail, "Slope = " & CStr(.fSNMtlSlope), "Intercept = " & CStr(.fSNMtlIntcpt))
            ElseIf .iSNMtlMethod = 0 Then
                ' The cycle limit uses "0.00E+00" format, so 10000000 is written as 1.00E+07.
                WriteLine(iFNum, "Detail " & .sSNMtlDetail, "Slope 1 = " & CStr(.fSNMtlSlope), "Intercept = " & CStr(.fSNMtlIntcpt), "Slope 2 = " & CStr(.fSNMtlSlope2), "Cycle Limit = " & .dSNMtlCycleLmt.ToString("0.00E+00"))
            Else
                WriteLine(iFNum, "Detail " & .sSNMtlDetail, "Slope 1 = " & CStr(.fSNMtlSlope), "Intercept1 = " & CStr(.fSNMtlIntcpt), "Slope 2 = " & CStr(.fSNMtlSlope2), "Intercept 2 = " & CStr(.fSNMtlIntcpt2), "Cycle Limit = " & .dSNMtlCycleLmt.ToString("0.00E+00"))
            End If

        End With

        ' Only the local reference is cleared; the global table object stays as it was.
        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Writes the fatigue options: stress concentration factors, the optional extreme load event
    ''' and the Palmgren-Miner and time limits.
    ''' </summary>
    Private Sub WriteSNOpts(ByVal iFNum As Short)

        Dim gfTab As clsTabFtg

        gfTab = gclsFtgTab
        With gfTab

            If .bFtgSCF Then
                WriteLine(iFNum, "Stress Concentration Factors:   kg = " & CStr(.fSCFKg) & ",   kw = " & CStr(.fSCFKw) & ",   ktx = " & CStr(.fSCFKtx) & ",   kte = " & CStr(.fSCFKte))
            Else
                WriteLine(iFNum, "Stress Concentration Factors - None")
            End If

            If .bExtremeLd Then
                ' The extreme load magnitude is labelled with sOldUnits rather than sUnits.
                WriteLine(iFNum, "Extreme Load Event - " & CStr(.fExtremePrangeForm) & " " & .sOldUnits & " - " & CStr(.fExtremeFreq) & " cycle(s) every " & CStr(.fExtremeTime) & " years")
            Else
                WriteLine(iFNum, "Extreme Load Event - None")
            End If

            ' The Miner limit is rounded to two decimals, but the time limit is written unrounded
            ' through CStr.
            WriteLine(iFNum, "Analysis Limits: Palmgren-Miner Limit = " & Math.Round(.fMinersLmt, 2).ToString & ",   Time Limit = " & CStr(.fTimeLimit) & " years")

        End With

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Writes a header row and then one comma-separated row per load range bin, with magnitude,
    ''' applied cycles, cycles to failure and damage.
    ''' </summary>
    Private Sub WriteSNSummaryData(ByVal iFNum As Short)

        Dim I As Short
        Dim gfTab As clsTabFtg

        gfTab = gclsFtgTab
        With gfTab

            WriteLine(iFNum, "Cycle Magnitude (" & .sUnits & "), Number of Cycles (ni), S-N Cycles to Fail (Ni), Damage (ni/Ni)")

            ' Index 0 is skipped and the upper bound comes from mfFreq alone. mfPrange and the
            ' second dimension of mfMinersCalc must reach the same bound. If only element 0
            ' exists, no rows are written.
            For I = 1 To .mfFreq.GetUpperBound(0)
                ' Row 2 of mfMinersCalc is written as cycles to fail (Ni) and row 1 as damage
                ' (ni/Ni), matching the header order.
                WriteLine(iFNum, .mfPrange(I), .mfFreq(I), .mfMinersCalc(2, I).ToString("0.00E+00"), .mfMinersCalc(1, I).ToString("0.00E+00"))
            Next


        End With

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Reports whichever limit is reached first. If the time to failure exceeds the time limit, it
    ''' reports the damage at the time limit. Otherwise it reports the failure time and the cycles
    ''' at failure.
    ''' </summary>
    Private Sub WriteSNResults(ByVal iFNum As Short)

        Dim fCycles As Single
        Dim fDamage As Single
        Dim gfTab As clsTabFtg
        Dim sLine As String

        WriteLine(iFNum, "Result:")
        gfTab = gclsFtgTab

        ' Equal values fall to the failure branch, so a time to failure exactly at the limit is
        ' reported as the Miner limit being reached.
        If gfTab.mfTTF > gfTab.fTimeLimit Then

            ' fCycles is passed ByRef and filled in by CalcNewRes alongside the returned damage.
            fDamage = CalcNewRes(fCycles)
            ' Damage below 0.01 is shown in scientific notation so small values do not round to
            ' zero. Larger damage is rounded to three decimals.
            If fDamage < 0.01 Then
                WriteLine(iFNum, "   Damage = " & fDamage.ToString("0.00E+00") & " ;  No. cycles = " & fCycles.ToString("0.00E+00") & "     (Time Limit reached)")
            Else
                WriteLine(iFNum, "Damage = " & Math.Round(fDamage, 3).ToString & " ;  No. cycles = " & fCycles.ToString("0.00E+00") & "     (Time Limit reached)")
            End If

        Else

            ' Element 1 of mf_CycleRes holds the cycle count at failure, the same value CalcNewRes
            ' scales.
            fCycles = gfTab.mf_CycleRes(1)
            WriteLine(iFNum, "Failure Time = " & Math.Round(gfTab.mfTTF, 2).ToString & " ;  No. cycles = " & fCycles.ToString("0.00E+00") & "     (Palmgren-Miner Limit reached)")

        End If

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Scales the damage and cycle count linearly from the failure time back to the time limit.
    ''' This assumes damage builds up at a constant rate over time.
    ''' </summary>
    Public Function CalcNewRes(ByRef fCycles As Single) As Single

        Dim fRatio As Single
        Dim gfTab As clsTabFtg

        gfTab = gclsFtgTab

        ' Example: Miner limit 1.0 and failure time 50 years give a ratio of 0.02; with a 25-year
        ' limit the damage returned is 0.5. WriteSNResults only calls this when mfTTF is above the
        ' time limit, which keeps the divisor positive whenever that limit is non-negative.
        fRatio = gfTab.fMinersLmt / gfTab.mfTTF
        ' Sets the caller's fCycles through ByRef: the cycles reached at the time limit. Example:
        ' 1.0E+06 cycles to failure in 50 years give 5.0E+05 at 25 years.
        fCycles = gfTab.mf_CycleRes(1) * gfTab.fTimeLimit / gfTab.mfTTF
        ' Assigning to the function name sets the return value.
        CalcNewRes = fRatio * gfTab.fTimeLimit

        gfTab = Nothing

    End Function

    'Writing contents of Annex K file for current flaw
    Public Sub SaveAppendixk(ByVal sFName As String)

        ' Declared outside the Try so that Finally can close the same file number.
        Dim iFNum As Short

        ' Any exception raised by a writer ends the save with one generic message box. The
        ' exception is not passed on to the caller, and the file may be left partly written.
        Try
            ' Get free file number
            iFNum = FreeFile
            ' Output mode creates the file or overwrites an existing one.
            FileOpen(iFNum, sFName, OpenMode.Output)

            ' Write out text details of current fracture data

            'Write title
            WriteFracHeader(iFNum)

            'Write units
            WriteFracUnits(iFNum)

            'Write geometry
            WriteBS7910Geo(iFNum)

            'Write material properties
            WriteBS7910Mtl(iFNum)

            'Write stresses
            WriteBS7910Stresses(iFNum)

            'Write SCF's
            WriteAppKOpts(iFNum)

            'Write final results
            If gclsFracTab.iFracGeoOpts = 0 Or gclsFracTab.iFracGeoOpts = 1 Then
                ' Geometry options 0 (entered flaw size) and 1 (flaw file) write computed values.
                ' Every other option writes critical values, matching the "Critical Flaw Sizes"
                ' line from WriteBS7910Geo.
                WriteAppKValues(iFNum, False)
            Else
                WriteAppKCriticalValues(iFNum)
            End If

        Catch excep As Exception

            '  Error handler
            MessageBox.Show("Error in Annex K file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Runs on both success and failure, so the file number is released either way.
            FileClose(iFNum)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the main window title, the assessment method name and a case details line. Methods 2
    ''' and 6 use fixed case details.
    ''' </summary>
    Private Sub WriteFracHeader(ByVal iFNum As Short)

        Dim sFracBR As String
        Dim sFracOR As String
        Dim sFracTy As String
        Dim sFracLoc As String

        ' Write fracture headings
        WriteLine(iFNum, frmMain.Text)

        ' The first branch covers every form value other than 2 and 6, so the final Else can only
        ' be reached when giFracForm is 6.
        If (giFracForm <> 2) And (giFracForm <> 6) Then

            sFracOR = GetFtgSectType(False)
            sFracBR = GetFtgOrientType(False)
            sFracTy = GetFtgFlawType(False)
            sFracLoc = GetFracLoc()

            ' Combo index 4 forces giFracForm to 4 so the API RP 579 Level 3B label is written.
            If frmMain.cboFracForm.SelectedIndex = 4 Then
                giFracForm = 4
            End If

            If giFracForm = 0 Then
                WriteLine(iFNum, "BS 7910 Level 2A")
            ElseIf giFracForm = 1 Then
                WriteLine(iFNum, "BS 7910 Level 2B")
            ElseIf giFracForm = 3 Then
                WriteLine(iFNum, "API RP 579 Level 3A")
            ElseIf giFracForm = 4 Then
                WriteLine(iFNum, "API RP 579 Level 3B")
            Else
                ' Any remaining value, for example 5, is labelled CSA Z662-03 Annex K.
                WriteLine(iFNum, "CSA Z662-03 Annex K")
            End If

            WriteLine(iFNum, "Case Details - ", sFracOR, sFracBR, sFracTy, sFracLoc)

            ' The global is then set to 1, not back to its earlier value. After a report with
            ' combo index 4, giFracForm is left at 1.
            If frmMain.cboFracForm.SelectedIndex = 4 Then
                giFracForm = 1
            End If


        ElseIf giFracForm = 2 Then
            WriteLine(iFNum, "PRCI NG18")
            WriteLine(iFNum, "Case Details - ", "Curved Shell", "Axial", "Surface", "Location Unspecified")
        Else
            WriteLine(iFNum, "Modified Ln-Secant")
            WriteLine(iFNum, "Case Details - ", "Curved Shell", "Axial", "Surface", "Location Unspecified")
        End If

    End Sub

    ''' <summary>
    ''' Maps iFlawLocation 1 to 3 onto location names. Any other value gives a "not selected" text
    ''' rather than an error.
    ''' </summary>
    Private Function GetFracLoc() As String

        Dim sFracLoc As String
        Dim gfTab As clsTabFrac

        gfTab = gclsFracTab
        With gfTab
            If .iFlawLocation = 1 Then
                sFracLoc = "Base Metal"
            ElseIf .iFlawLocation = 2 Then
                sFracLoc = "Weld Metal"
            ElseIf .iFlawLocation = 3 Then
                sFracLoc = "Weld Toe/HAZ"
            Else
                sFracLoc = "No Flaw Location selected"
            End If

        End With
        gfTab = Nothing
        GetFracLoc = sFracLoc

    End Function

    Private Sub WriteFracUnits(ByVal iFNum As Short)

        Dim sFracUnits As String
        Dim gfTab As clsTabFrac

        ' Write fracture units

        gfTab = gclsFracTab
        With gfTab

            ' Metric is chosen when iFRACUnits is 0 outside batch mode, or whenever sUnits is
            ' "mpa" in any letter case. For example, batch mode with iFRACUnits 0 and sUnits "psi"
            ' gives Imperial.
            If (.iFRACUnits = 0 And gbBatchmode = False) Or (.sUnits.ToLower = "mpa") Then
                sFracUnits = "Units = Metric" 'eventhough English units may have been selected, GUI Handles conversion internally.
            Else
                sFracUnits = "Units = Imperial"
            End If
            ' The raw sUnits text is written after the label as a second field.
            WriteLine(iFNum, sFracUnits, .sUnits)

        End With

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Writes the section, weld and flaw dimensions, using two decimals for millimetres and three
    ''' for inches.
    ''' </summary>
    Private Sub WriteBS7910Geo(ByVal iFNum As Short)

        Dim gfTab As clsTabFrac
        Dim iFigNoDp As Integer

        gfTab = gclsFracTab
        With gfTab
            ' Output Geometric details
            If .iFRACUnits = 0 Then
                WriteLine(iFNum, "Geometry (mm):")
                iFigNoDp = 2
            Else
                WriteLine(iFNum, "Geometry (in):")
                iFigNoDp = 3
            End If

            ' The short or long surface flag is written only for flaw type 1, and never when
            ' giFracForm is 5.
            If (.iFlawType = 1) And (giFracForm <> 5) Then
                If .iFlawLen = 1 Then
                    WriteLine(iFNum, "Short Surface Flaw")
                Else
                    WriteLine(iFNum, "Long Surface Flaw")
                End If
            End If

            If .iSectionType = 1 Then
                WriteLine(iFNum, "Pipe Diameter = " & CStr(.fPipeDForm))
            End If

            WriteLine(iFNum, "Wall Thickness = " & Math.Round(.fWallThickForm, iFigNoDp).ToString)
            ' fPlateWidthForm is reused: plate width for section type 2, otherwise cylinder length
            ' for orientation 1 or circumferential length.
            If .iSectionType = 2 Then
                WriteLine(iFNum, "Plate Width = " & CStr(.fPlateWidthForm))
            ElseIf .iFlawOrientation = 1 Then
                WriteLine(iFNum, "Cylinder Length = " & CStr(.fPlateWidthForm))
            Else
                WriteLine(iFNum, "Circumferential Length = " & CStr(.fPlateWidthForm))
            End If

            If (.iFlawType = 1) And (.iFlawLocation = 3) Then
                ' f_Geo_L_p_Form is the same field written as flaw depth p for flaw type 3.
                WriteLine(iFNum, "Weld Width = " & Math.Round(.f_Geo_L_p_Form, iFigNoDp).ToString)
            End If

            If (.iFlawLocation = 3) And (.bWeldPenetration) Then
                WriteLine(iFNum, "Partial Penetration Weld = " & Math.Round(.f_twWeldThroatForm, iFigNoDp).ToString)
            ElseIf (.iFlawLocation = 3) And (.bWeldPenetration = False) Then
                WriteLine(iFNum, "Partial Penetration Weld: N/A")
            End If


            ' With option 0, flaw types outside 1 to 4 write no dimension line.
            If .iFracGeoOpts = 0 Then
                If .iFlawType = 1 Then
                    WriteLine(iFNum, "Depth, a = " & Math.Round(.f_aFracFrm, iFigNoDp).ToString, "Length, 2c = " & Math.Round(.f_cFracFrm, iFigNoDp).ToString)
                ElseIf .iFlawType = 2 Then
                    ' Types 2 and 4 are through-thickness, so depth is written as t and only
                    ' f_cFracFrm is used.
                    WriteLine(iFNum, "Depth = t", "Length, 2a = " & Math.Round(.f_cFracFrm, iFigNoDp).ToString)
                ElseIf .iFlawType = 3 Then
                    WriteLine(iFNum, "Length, 2a = " & Math.Round(.f_aFracFrm, iFigNoDp).ToString, "Length, 2c = " & Math.Round(.f_cFracFrm, iFigNoDp).ToString, "Flaw Depth, p = " & Math.Round(.f_Geo_L_p_Form, iFigNoDp).ToString)
                ElseIf .iFlawType = 4 Then
                    WriteLine(iFNum, "Depth = t", "Length, a = " & Math.Round(.f_cFracFrm, iFigNoDp).ToString)
                End If
            ElseIf .iFracGeoOpts = 1 Then
                WriteLine(iFNum, "*.cgd File - ", .sFracCGDFile)
            Else
                WriteLine(iFNum, "Critical Flaw Sizes")
            End If

        End With

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Writes base and weld metal properties. Strengths are rounded to whole numbers, and CTOD to
    ''' three decimals (mm) or four (in).
    ''' </summary>
    Private Sub WriteBS7910Mtl(ByVal iFNum As Short)

        Dim iFigNoDp As Integer
        Dim sFracFtgUnits As String
        Dim sFracFtgLen As String
        Dim gfTab As clsTabFrac

        gfTab = gclsFracTab
        With gfTab
            ' Output Material properties
            If .iFRACUnits = 0 Then
                sFracFtgUnits = "(MPa)"
                sFracFtgLen = "(mm)"
                iFigNoDp = 3
            Else
                sFracFtgUnits = "(psi)"
                sFracFtgLen = "(in)"
                iFigNoDp = 4
            End If


            ' Base metal is omitted when giFracForm is 5.
            If giFracForm <> 5 Then
                WriteLine(iFNum, "Base Metal Material = " & .sMtlName)
                WriteLine(iFNum, "Yield Strength " & sFracFtgUnits & " = " & Math.Round(.fYs).ToString, "Ultimate Strength " & sFracFtgUnits & " = " & Math.Round(.fUTS).ToString, "CTOD " & sFracFtgLen & " = " & Math.Round(.dCTOD, iFigNoDp).ToString)
            End If

            ' Weld material is written for locations 2 and 3 (weld metal, weld toe/HAZ).
            If (.iFlawLocation > 1) Then
                WriteLine(iFNum, "Weld Material = " & .sMtlNameWM)
                WriteLine(iFNum, "Yield Strength " & sFracFtgUnits & " = " & Math.Round(.fYsWM).ToString, "Ultimate Strength " & sFracFtgUnits & " = " & Math.Round(.fUTSWM).ToString, "CTOD " & sFracFtgLen & " = " & Math.Round(.dCTODWM, iFigNoDp).ToString)
            End If


            ' The stress-strain file is listed only for forms 1 and 4.
            If (giFracForm = 1) Or (giFracForm = 4) Then
                WriteLine(iFNum, "Stress-Strain File: ", .sStressStrainFile)
            End If
        End With

        gfTab = Nothing

    End Sub

    Private Sub WriteBS7910Stresses(ByVal iFNum As Short)

        Dim gfTab As clsTabFrac

        gfTab = gclsFracTab

        ' Write stresses
        With gfTab
            ' Definition 1 writes only a stress path; definition 2 writes the detailed breakdown;
            ' any other value says no stresses are defined.
            If .iStressDefn = 1 Then
                WriteLine(iFNum, "Stress = " & .sStressPath)
            ElseIf .iStressDefn = 2 Then
                WriteBS7910Stress(iFNum)
            Else
                WriteLine(iFNum, "Stresses not defined")
            End If
        End With

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Writes the loading type, then primary stresses or loads, then secondary stresses. Units and
    ''' decimals depend on the unit system and section type.
    ''' </summary>
    Private Sub WriteBS7910Stress(ByVal iFNum As Short)


        Dim sFracStressUnits As String
        Dim iFigNoDp As Integer
        Dim sFracStresskPa As String
        Dim sFracPF As String
        Dim sFracAxialF As String
        Dim sFracBending As String
        Dim gfTab As clsTabFrac

        gfTab = gclsFracTab
        With gfTab
            ' Metric uses one decimal and kPa for pipe pressure. Proof load is in kPa for section
            ' type 1 and MPa otherwise. Imperial uses psi throughout with no decimals.
            If .iFRACUnits = 0 Then
                WriteLine(iFNum, "Stress (MPa): ")
                iFigNoDp = 1
                If .iSectionType = 1 Then
                    sFracStressUnits = "kPa"
                Else
                    sFracStressUnits = "MPa"
                End If
                sFracStresskPa = "kPa"
            Else
                WriteLine(iFNum, "Stress (psi): ")
                iFigNoDp = 0
                sFracStressUnits = "psi"
                sFracStresskPa = "psi"
            End If

            If .iCSLoading = 2 Then
                WriteLine(iFNum, "Flat Plate or Combined Curved Shell Loading")
                If .iCSINOUT = 1 Then
                    WriteLine(iFNum, "Inner Surface")
                Else
                    WriteLine(iFNum, "Outer Surface")

                End If

            Else
                WriteLine(iFNum, "Curved Shell Internal Pressure Loading")
                If .iStressesFracOpt = 1 Then
                    WriteLine(iFNum, "Maximum Pipe Internal Pressure: " & .fMaxPressureForm.ToString & sFracStresskPa)

                End If
            End If

            ' And binds tighter than Or, so this reads as (loading 1 with option 2) or (loading 2
            ' without primary loads).
            If (.iCSLoading = 1) And (.iStressesFracOpt = 2) Or (.iCSLoading = 2) And ((.bStressPLoad = False)) Then
                ' A pipe (section 1) with flaw type 2 gets separate pressure and mechanical
                ' membrane and bending stresses.
                If (.iSectionType = 1) And (.iFlawType = 2) Then
                    WriteLine(iFNum, "Membrane Stress (Pres) = " & Math.Round(.fMaxMembrane, iFigNoDp).ToString)
                    WriteLine(iFNum, "Bending Stress (Pres) = " & Math.Round(.fMaxBending, iFigNoDp).ToString)
                    WriteLine(iFNum, "Membrane Stress (Mech) = " & Math.Round(.fMaxMembrane2, iFigNoDp).ToString)
                    WriteLine(iFNum, "Bending Stress (Mech) = " & Math.Round(.fMaxBending2, iFigNoDp).ToString)
                Else
                    WriteLine(iFNum, "Membrane Stress = " & Math.Round(.fMaxMembrane, iFigNoDp).ToString)
                    WriteLine(iFNum, "Bending Stress = " & Math.Round(.fMaxBending, iFigNoDp).ToString)
                End If

            ElseIf (.iCSLoading = 2) And (.bStressPLoad) Then
                ' Primary loads
                If .iSectionType = 1 Then
                    ' Concatenating a Single with & uses its default string form, unlike the
                    ' rounded values elsewhere.
                    WriteLine(iFNum, "Internal Pressure = " & .fMaxPressureForm & " " & sFracStresskPa)
                End If

                If .iFRACUnits = 0 Then
                    sFracPF = "MPa"
                    sFracAxialF = "N"
                    sFracBending = "N-mm"
                Else
                    sFracPF = "psi"
                    sFracAxialF = "lbf"
                    sFracBending = "lbf-in"
                End If

                ' An axial flaw in a pipe reports mechanical membrane and bending stresses. Every
                ' other case reports an axial force and a bending moment in force units.
                If (.iSectionType = 1) And (.iFlawOrientation = 1) Then
                    WriteLine(iFNum, "Primary Membrane (Mech) = " & .fMechMemFrm & " " & sFracPF)
                    WriteLine(iFNum, "Primary Bending (Mech) = " & .fMechBendFrm & " " & sFracPF)
                Else
                    WriteLine(iFNum, "Axial Load = " & .fAxialFrm & " " & sFracAxialF)
                    WriteLine(iFNum, "Bending Moment = " & .fMomentFrm & " " & sFracBending)
                End If

            End If

            ' Secondary Loads details
            If .bIncludeSStress Then
                ' PWHT takes precedence, so proof load details are written only when no heat
                ' treatment is flagged. "After" takes precedence over "prior".
                If .bChkPostWeld Then
                    WriteLine(iFNum, "A post weld heat treatement (PWHT) was performed")
                ElseIf .bChkPfLdAfter Or .bCheckPfLd Then
                    If .bChkPfLdAfter Then
                        WriteLine(iFNum, "The structure was proof loaded AFTER crack initiation", "Proof Load (" & sFracStressUnits & ") = " & CStr(.fProofLoad))
                    Else
                        WriteLine(iFNum, "The structure was proof loaded PRIOR to crack initiation", "Proof Load (" & sFracStressUnits & ") = " & CStr(.fProofLoad))
                    End If
                End If

                ' The secondary stresses are written whichever PWHT or proof load line came
                ' before.
                WriteLine(iFNum, "Secondary Membrane Stress = " & Math.Round(.fSecondMem, iFigNoDp).ToString)
                WriteLine(iFNum, "Secondary Bending Stress = " & Math.Round(.fSecondBend, iFigNoDp).ToString)
            Else
                WriteLine(iFNum, "Secondary Stresses: N/A")
            End If


        End With

        gfTab = Nothing

    End Sub

    ''' <summary>
    ''' Writes the fracture stress concentration factors and the product type.
    ''' </summary>
    Private Sub WriteAppKOpts(ByVal iFNum As Short)

        Dim gfTab As clsTabFrac

        gfTab = gclsFracTab

        ' Write options
        With gfTab
            If .bFracSCF Then ' Stress Concentration Factors
                WriteLine(iFNum, "Stress Concentration Factors:   ktm=" & CStr(.f_ktm) & ",   ktb=" & CStr(.f_ktb) & ",   km=" & CStr(.f_km))
            Else
                WriteLine(iFNum, "Stress Concentration Factors - None")
            End If


            ' The product is read from the main form's combo box rather than the table. Index 0 is
            ' Gas and any other index, including -1, is Liquid.
            If frmMain.cboFracOpt1.SelectedIndex = 0 Then
                WriteLine(iFNum, "Product: Gas")
            Else
                WriteLine(iFNum, "Product: Liquid")
            End If

        End With

        gfTab = Nothing

    End Sub

End Class
