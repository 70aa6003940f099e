' Writes the flaw tolerance (fatigue) settings held in the shared modGlobalVars.gclsFtgTab object
' as labelled text lines to a file that is already open under the number iFNum. Each private
' routine writes one section: units, geometry, material, stress and loading, analysis options, and
' load spectrum. Every routine only reads the shared object and passes the text to WriteLine. The
' integer codes in that object decide which labels and values are written, and whether they are
' written. iFTGUnits = 0 selects metric labels throughout, and any other value selects imperial.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Chart
Imports VB = Microsoft.VisualBasic
Partial Public Class clsFileIOWrite
#Region "FTG File Save"
    Private Sub WriteFtgUnits(ByVal iFNum As Short)
        With modGlobalVars.gclsFtgTab
            ' The units label is written together with sUnits as a second value in the same
            ' WriteLine call.
            If .iFTGUnits = 0 Then 'this is metric
                WriteLine(iFNum, "Units = Metric", .sUnits)
            Else 'imperial
                WriteLine(iFNum, "Units = Imperial", .sUnits)
            End If
        End With
    End Sub

    Private Sub WriteGeoCgd(ByVal iFNum As Short)
        ' Sets the decimal places used for flaw sizes: 2 for mm and 3 for inches. For example,
        ' 12.3456 is written as 12.35 in metric and as 12.346 in imperial.
        Dim iRnd As Integer
        With modGlobalVars.gclsFtgTab
            If .iFTGUnits = 0 Then
                WriteLine(iFNum, "Geometry (mm):")
                iRnd = 2
            Else
                WriteLine(iFNum, "Geometry (in):")
                iRnd = 3
            End If

            'flaw type
            If .iFlawType = 1 Then
                ' The short or long flaw label is only meaningful for flaw type 1; every other
                ' flaw type writes the N/A line instead.
                If .iFlawLen = 1 Then
                    WriteLine(iFNum, "Short Surface Flaw")
                Else
                    WriteLine(iFNum, "Long Surface Flaw")
                End If
            Else
                WriteLine(iFNum, "Short/Long Surface N/A")
            End If

            If .iFlawType = 1 Then
                WriteLine(iFNum, "Depth a = " & Math.Round(.f_aDepthForm, iRnd).ToString, "Length 2c = " & Math.Round(.f_cLengthForm, iRnd).ToString)
            ' Flaw types 2 and 4 span the full wall, so depth is written as t and only
            ' f_cLengthForm is given. Type 3 labels f_aDepthForm as a width and f_Geo_L_p_Form as
            ' depth p.
            ElseIf .iFlawType = 2 Then
                WriteLine(iFNum, "Depth = t", "Length 2a = " & Math.Round(.f_cLengthForm, iRnd).ToString)
            ElseIf .iFlawType = 3 Then
                WriteLine(iFNum, "Width 2a = " & Math.Round(.f_aDepthForm, iRnd).ToString, "Length 2c = " & Math.Round(.f_cLengthForm, iRnd).ToString, "Flaw Depth p = " & Math.Round(.f_Geo_L_p_Form, iRnd).ToString)
            ElseIf .iFlawType = 4 Then
                WriteLine(iFNum, "Depth = t", "Length a = " & Math.Round(.f_cLengthForm, iRnd).ToString)
            End If

            ' Pipe diameter, wall thickness and the plate or cylinder length are written
            ' unrounded. fPlateWidthForm takes its label from the section type and, for non-plate
            ' sections, from iFlawOrientation.
            If .iSectionType = 1 Then
                WriteLine(iFNum, "Pipe Diameter = " & .fPipeDForm)
            End If
            WriteLine(iFNum, "Wall Thickness = " & .fWallThickForm)
            If .iSectionType = 2 Then
                WriteLine(iFNum, "Plate Width = " & .fPlateWidthForm)
            Else
                If .iFlawOrientation = 1 Then
                    WriteLine(iFNum, "Cylinder Length = " & .fPlateWidthForm)
                Else
                    WriteLine(iFNum, "Circumferential Length = " & .fPlateWidthForm)
                End If
            End If

            ' Weld lines appear only for flaw location 3, where bWeldPenetration chooses between
            ' the throat value and N/A.
            If .iFlawLocation = 3 And .bWeldPenetration Then
                WriteLine(iFNum, "Partial Penetration Weld = " & Math.Round(.f_twWeldThroatForm, iRnd).ToString)
            ElseIf .iFlawLocation = 3 And .bWeldPenetration = False Then
                WriteLine(iFNum, "Partial Penetration Weld: N/A")
            End If

            'asymrectflaw
            If .iFlawType = 1 And .iFlawLocation = 3 Then
                WriteLine(iFNum, "Weld Width = " & Math.Round(.f_Geo_L_p_Form, iRnd).ToString)
            End If
        End With
    End Sub

    Private Sub WriteMtlFtg(ByVal iFNum As Short)
        With modGlobalVars.gclsFtgTab
            ' The exponent m is rounded to 2 places. C is written in scientific form, so 1.234E-11
            ' becomes "1.23E-11". YS and UTS are rounded to whole numbers.
            WriteLine(iFNum, "Material = " & .sMtlName & ", m = " & Math.Round(.f_Mtlm, 2).ToString & ", C = " & .f_MtlC.ToString("0.00E+00") & ", YS = " & Math.Round(.fYs).ToString & ", UTS = " & Math.Round(.fUTS).ToString)
            ' A bi-linear material adds a second m and C pair and the delta K transition,
            ' formatted the same way as the first pair.
            If .bMtlLinear Then
                WriteLine(iFNum, "Linear material")
            Else
                WriteLine(iFNum, "Bi-Linear material: m2 = " & Math.Round(.f_Mtlm2, 2).ToString & ", C2 = " & .f_MtlC2.ToString("0.00E+00") & ", Delta K Transition = " & Math.Round(.fDeltaKTrans).ToString)
            End If
        End With
    End Sub

    Private Sub WriteStressFtg(ByVal iFNum As Short)
        Dim sString As String
        Dim sUnits As String
        sString = ""
        With modGlobalVars.gclsFtgTab
            ' The cyclic load unit label depends on both iLoadTypeFtg (0 pressure, 1 stress, 2
            ' force, 3 moment) and the unit system. Any other load type writes "Not defined".
            If .iLoadTypeFtg = 0 Then 'Internal Pressure
                If .iFTGUnits = 0 Then
                    sString = "Cyclic Loading Units: Pressure (kPa)"
                Else
                    sString = "Cyclic Loading Units: Pressure (psi)"
                End If
            ElseIf .iLoadTypeFtg = 1 Then
                If .iFTGUnits = 0 Then
                    sString = "Cyclic Loading Units: Stress (MPa)"
                Else
                    sString = "Cyclic Loading Units: Stress (psi)"
                End If
            ElseIf .iLoadTypeFtg = 2 Then
                If .iFTGUnits = 0 Then
                    sString = "Cyclic Loading Units: Force (N)"
                Else
                    sString = "Cyclic Loading Units: Force (lbf)"
                End If
            ElseIf .iLoadTypeFtg = 3 Then
                If .iFTGUnits = 0 Then
                    sString = "Cyclic Loading Units: Moment (N-mm)"
                Else
                    sString = "Cyclic Loading Units: Moment (lbf-in)"
                End If
            Else
                sString = "Cyclic Loading Units: Not defined"
            End If

            WriteLine(iFNum, sString)

            ' Plate sections (iSectionType = 2) always get N/A. For other sections the loading and
            ' surface lines depend on flaw type, and types other than 1 to 3 write neither line.
            If .iSectionType = 2 Then
                WriteLine(iFNum, "Loading Type: N/A")
                WriteLine(iFNum, "Surface: N/A")
            ElseIf .iFlawType = 1 Then 'part through
                If .iCSLoading = 1 Then 'pressure only
                    WriteLine(iFNum, "Loading Type: Internal Pressure Only")
                    WriteLine(iFNum, "Surface: N/A")
                Else 'pressure + mech
                    WriteLine(iFNum, "Loading Type: Internal Pressure and Mechanical")
                    ' Inner or outer surface is written only for a type 1 flaw under combined
                    ' pressure and mechanical loading.
                    If .iCSINOUT = 1 Then
                        WriteLine(iFNum, "Surface: Inner")
                    Else
                        WriteLine(iFNum, "Surface: Outer")
                    End If
                End If
            ElseIf .iFlawType = 2 Then 'through wall
                WriteLine(iFNum, "Loading Type: Internal Pressure and Mechanical")
                WriteLine(iFNum, "Surface: N/A")
            ElseIf .iFlawType = 3 Then
                If .iCSLoading = 1 Then 'pressure only
                    WriteLine(iFNum, "Loading Type: Internal Pressure Only")
                Else
                    WriteLine(iFNum, "Loading Type: Internal Pressure and Mechanical")
                End If
                WriteLine(iFNum, "Surface: N/A")
            End If

            'Transfer function source
            If .iRadioStress = 0 Then 'standard formulation
                WriteLine(iFNum, "Transfer Function: Pipe Formulation")
                sString = "Membrane Stress Transfer Function: " & Math.Round(.fMembraneFunc, 2).ToString
                WriteLine(iFNum, sString)
                sString = "Bending Stress Transfer Function: " & Math.Round(.fBendingFunc, 2).ToString
                WriteLine(iFNum, sString)
            ElseIf .iRadioStress = 1 Then 'user Input
                WriteLine(iFNum, "Transfer Function: User Input")
                sString = "Membrane Stress Transfer Function: " & Math.Round(.fMembraneFunc, 2).ToString
                WriteLine(iFNum, sString)
                sString = "Bending Stress Transfer Function: " & Math.Round(.fBendingFunc, 2).ToString
                WriteLine(iFNum, sString)
            ElseIf .iRadioStress = 2 Then 'weld stress file
                If .iFTGUnits = 0 Then
                    sUnits = " (MPa) = "
                Else
                    sUnits = " (psi) = "
                End If
                WriteLine(iFNum, "Transfer Functions: Stress File " & sUnits & .sStressPath)
                WriteLine(iFNum, "Membrane Stress Transfer Function: N/A")
                WriteLine(iFNum, "Bending Stress Transfer Function: N/A")
            End If
        End With
    End Sub

    Private Sub WriteOptsFtg(ByVal iFNum As Short)
        Dim sUnits As String
        Dim sLoad As String
        With modGlobalVars.gclsFtgTab
            ' sUnits applies to the stresses in this section. sLoad names the mean load for the
            ' threshold line: Pressure for pipes and Stress for other sections.
            If .iFTGUnits = 0 Then
                sUnits = "MPa"
            Else
                sUnits = "psi"
            End If
            If .iSectionType = 1 Then 'pipe
                sLoad = "Pressure"
            Else
                sLoad = "Stress"
            End If

            ' The depth limit is stored as a fraction, so 0.8 is written as 80%.
            WriteLine(iFNum, "Analysis Limits: Depth to Thickness = " & .fGeoLimit_Form * 100 & "%, " & "Analysis End Time = " & .fTimeLimit_Form & " years")

            ' Threshold details are written only when iChkDK = 1. The BS7910 choice lists the mean
            ' load in sOldUnits and the secondary membrane and bending stresses; otherwise the
            ' manual threshold is written with its unit for the current unit system.
            If .iChkDK = 1 Then
                If .iThreshCalc = 1 Then
                    WriteLine(iFNum, "Growth Threshold: BS7910 Equation")
                    WriteLine(iFNum, "Mean " & sLoad & "(" & .sOldUnits & ") = " & .fMeanPressureForm)
                    WriteLine(iFNum, "Secondary Membrame, Qm (" & sUnits & ") = " & .fFtg2ndMem)
                    WriteLine(iFNum, "Secondary Bending, Qb (" & sUnits & ") = " & .fFtg2ndBend)
                Else
                    WriteLine(iFNum, "Growth Threshold: Manual Threshold Limit Value")
                    If .iFTGUnits = 0 Then
                        WriteLine(iFNum, "Growth Threshold (MPa-mm^0.5) = " & .fManualThresh)
                    Else
                        WriteLine(iFNum, "Growth Threshold (psi-in^0.5) = " & .fManualThresh)
                    End If
                End If
            Else
                WriteLine(iFNum, "Growth Threshold: N/A")
            End If

            ' Retardation writes the mean membrane and bending values, the event scope (iRtdApply
            ' = 0 means all events) and the parameter.
            If .bRetard Then
                WriteLine(iFNum, "Crack Retardation:")
                WriteLine(iFNum, "Mean Membrane: " & .fRtdMnMem.ToString & " " & sUnits)
                WriteLine(iFNum, "Mean Bending: " & .fRtdMnBend.ToString & " " & sUnits)
                If .iRtdApply = 0 Then
                    WriteLine(iFNum, "Apply Retardation to All Load Events")
                Else
                    WriteLine(iFNum, "Apply Retardation to Infrequent Events Only")
                End If
                WriteLine(iFNum, "Retardation Parameter: " & .fRtdParam)
            Else
                WriteLine(iFNum, "Crack Retardation: N/A")
            End If

            If .bFtgSCF Then
                ' Type 1 flaws at location 3 also get the Mk factors at 0 and 90 degrees ahead of
                ' ktm, ktb and km.
                If .iFlawType = 1 And .iFlawLocation = 3 Then
                    WriteLine(iFNum, "Stress Concentration Factors:   Mkm(0deg)=" & .fMkmSurface & ",   Mkb(0deg)=" & .fMkbSurface & ",   Mkm(90deg)=" & .fMkmDeep & ",   Mkb(90deg)=" & .fMkbDeep & ",   ktm=" & .f_ktm & ",   ktb=" & .f_ktb & ",   km=" & .f_km)
                Else
                    WriteLine(iFNum, "Stress Concentration Factors:   ktm=" & .f_ktm & ",   ktb=" & .f_ktb & ",   km=" & .f_km)
                End If
            Else
                WriteLine(iFNum, "Stress Concentration Factors: N/A")
            End If

            If .bExtremeLd Then
                ' The test label depends on section type, pipe or not. Its range is written in
                ' sOldUnits, followed by the cycle count and the interval in years.
                If .iSectionType = 1 Then 'pipe
                    WriteLine(iFNum, "Pressure Test: " & .fExtremePrangeForm & " " & .sOldUnits & " - " & .fExtremeFreq & " cycle(s) every " & .fExtremeTime & " years")
                Else 'plate
                    WriteLine(iFNum, "Proof Load Test: " & .fExtremePrangeForm & " " & .sOldUnits & " - " & .fExtremeFreq & " cycle(s) every " & .fExtremeTime & " years")
                End If
            Else
                WriteLine(iFNum, "Pressure (Load) Test: N/A")
            End If

            ' The spectrum is reported as randomized only when randomizing is on and the spectrum
            ' comes from a file (iSpmDefn = 1).
            If .bFtgRdmSpm = True And gclsFtgTab.iSpmDefn = 1 Then
                WriteLine(iFNum, "Spectrum File Randomized")
            Else
                WriteLine(iFNum, "Spectrum File NOT Randomized")
            End If

        End With
    End Sub

    Private Sub WriteSpmFtg(ByVal iFNum As Short)
        Dim sString As String
        Dim i As Short

        With modGlobalVars.gclsFtgTab
            'Spectrum
            If .iSpmDefn = 1 Then 'spectrum file
                sString = "Spectrum file (" & .sSpmFileUnits & ") = " & .sSpmPath
            ElseIf .iSpmDefn = 2 Then
                ' Entered pairs run from index 1 to the upper bound of mfPrangeForm, so index 0 is
                ' never written and mfFreq is read at the same indices. For example, with an upper
                ' bound of 2, ranges of 100 and 50 and counts of 10 and 20, the text reads
                ' "100-10, 50-20, " followed by the total time.
                i = CShort(.mfPrangeForm.GetUpperBound(0))
                sString = "Spectrum (" & .sUnits & " - #): "
                For nt As Short = 1 To i
                    sString = sString & CStr(.mfPrangeForm(nt)) & "-" & CStr(.mfFreq(nt)) & ", "
                Next
                sString = sString & "Time (days) = " & .fTotaltime
            Else
                sString = "No Spectrum defined"
            End If
        End With
        WriteLine(iFNum, sString)
    End Sub

#End Region 'Flaw Tolerance Geometry Tab

End Class
