' Writes report sections to files opened through Visual Basic's numbered-file API (FreeFile,
' FileOpen, WriteLine, FileClose). The NG-18 routines read results from the global gclsFracTab and
' write to a file number that the caller has already opened. SaveProbInputs opens its own file and
' calls the probabilistic section writers in a fixed order: definition, geometry, loads,
' materials, tolerances. Because each WriteLine emits a comma-separated record, the file layout
' depends on call order. WriteProbCaseDetails and WriteProbGeoDefnTab also reset unrecognised
' codes on the passed clsProbDefData, so saving can change the caller's data.
Option Strict Off
Option Explicit On

Partial Public Class clsFileIOWrite


#Region "NG-18 Add-on Writes to the Single or the fat output file."
    ''' <summary>
    ''' Writes the failure point only when iFracGeoOpts is 1, taking the entry at index mfCnt as the
    ''' final one. It then always writes nine rows pairing flaw depth ratios 0.1 to 0.9 with
    ''' mfNG182c(1..9). iFNum is ByRef but is never reassigned.
    ''' </summary>
    Private Sub SaveNG18SingleorFat(ByRef iFNum As Short)

        Dim iPrec As Integer
        Dim iRowLoop As Short
        Dim sUnits As String

        Dim clsFracData As clsTabFrac = gclsFracTab

        'Write the analysis to the file.
        With clsFracData

            If .iFracGeoOpts = 1 Then    'Only write when one of the GD files was used.

                ' mfLifeFrac is divided by 365, so it appears to be held in days. A life under one
                ' year gets three decimals so it does not round towards zero; for example, 200
                ' days gives 0.548 years, while 730 days gives 2.00 at two decimals.
                If (.mfLifeFrac(.mfCnt) / 365) < 1 Then
                    iPrec = 3
                Else
                    iPrec = 2
                End If

                'Write the failure heading and values.
                WriteLine(iFNum, "a, 2c, Life(years), Cycles, Failure Line Number")
                ' Fields follow the heading order. mfCnt itself is written as the failure line
                ' number, and the cycle count is written unrounded.
                WriteLine(iFNum, Math.Round(.md_aDepth(.mfCnt), 3).ToString, _
                                 Math.Round(.md_cLength(.mfCnt), 3).ToString, _
                                 Math.Round(.mfLifeFrac(.mfCnt) / 365, iPrec).ToString, _
                                            .mfNCycleFrac(.mfCnt), .mfCnt)
            End If

            ' A units code of 0 means metric; any other value is treated as inches.
            If .iFRACUnits = 0 Then
                sUnits = "(mm)"
            Else
                sUnits = "(in)"
            End If

            'Write the a/t and 2c/a ratio stuff
            WriteLine(iFNum, "Flaw Depth Ratio, Flaw Length " & sUnits)
            For iRowLoop = 1 To 9
                ' With the / operator, iRowLoop / 10 is floating division, giving 0.1 through 0.9.
                ' Lengths are rounded to four decimals, and mfNG182c must hold indices 1 to 9.
                WriteLine(iFNum, iRowLoop / 10, Math.Round(.mfNG182c(iRowLoop), 4).ToString)
            Next iRowLoop

        End With    'Focus on the NG-18 stuff.

    End Sub 'WriteNG18Single

    ''' <summary>
    ''' Writes the geometry block. Rounding precision is 2 for millimetres and 3 for inches, but the
    ''' diameter and wall thickness are concatenated unrounded. iFracGeoOpts chooses the flaw
    ''' description: 0 gives the explicit depth and length, 1 gives the crack geometry file name,
    ''' and any other value gives only a heading.
    ''' </summary>
    Private Sub WriteNG18Geo(ByVal iFNum As Short)

        'Declare your variables
        Dim iPrec As Integer

        Dim clsFracData As clsTabFrac = gclsFracTab


        With clsFracData

            'Write the geometry.
            If .iFRACUnits = 0 Then
                WriteLine(iFNum, "Geometry (mm):")
                iPrec = 2
            Else
                WriteLine(iFNum, "Geometry (in):")
                iPrec = 3
            End If
            WriteLine(iFNum, "Pipe Diameter = " & .fPipeDForm)
            WriteLine(iFNum, "Wall Thickness = " & .fWallThickForm)

            If .iFracGeoOpts = 0 Then
                WriteLine(iFNum, "Depth, a = " & Math.Round(.f_aFracFrm, iPrec).ToString, _
                                    "Length, 2c = " & Math.Round(.f_cFracFrm, iPrec).ToString)
            ElseIf .iFracGeoOpts = 1 Then
                WriteLine(iFNum, "*.cgd File - ", .sFracCGDFile)
            Else
                WriteLine(iFNum, "Critical Flaw Sizes")
            End If
        End With

    End Sub 'WriteNG18 Geo

    ''' <summary>
    ''' Writes the material name and one line holding yield strength, ultimate strength and CVN
    ''' energy, each labelled with units from iFRACUnits. Math.Round with no digit count rounds the
    ''' strengths to whole numbers using .NET's default round-half-to-even rule; CVN keeps two
    ''' decimals.
    ''' </summary>
    Private Sub WriteNG18Mtl(ByVal iFNum As Short)
        'Declare your variables
        Dim sMPa As String
        Dim sJ As String
        Dim clsFracData As clsTabFrac = gclsFracTab

        With clsFracData

            If .iFRACUnits = 0 Then
                sMPa = "(MPa)"
                sJ = "(J)"
            Else
                sMPa = "(psi)"
                sJ = "(ft-lb)"
            End If

            'Write the material
            WriteLine(iFNum, "Base Metal Material = " & .sMtlName)
            WriteLine(iFNum, "Yield Strength " & sMPa & " = " & Math.Round(.fYs).ToString, _
                                "Ultimate Strength " & sMPa & " = " & Math.Round(.fUTS).ToString, _
                                "CVN " & sJ & " = " & Math.Round(.fNG18CVN, 2).ToString)

        End With


    End Sub 'WriteNG18 Mtl

    ''' <summary>
    ''' Writes the pressure results and the flow-stress-dependence length. The sRound string first
    ''' holds the pressure unit and is then reused for the length unit.
    ''' </summary>
    Private Sub WriteNG18Stress(ByVal iFNum As Short)
        'Declare your variables
        Dim iPrec As Integer
        Dim sRound As String

        Dim clsFracData As clsTabFrac = gclsFracTab

        With clsFracData

            If .iFRACUnits = 0 Then
                sRound = "kPa"
            Else
                sRound = "psi"
            End If

            'Write the problem stuff.
            If .iFracGeoOpts = 0 Or .iFracGeoOpts = 1 Then
                ' Only options 0 and 1 (explicit flaw or crack geometry file) produce single
                ' failure and rupture pressures. The inputs are concatenated as stored, and the
                ' results are rounded to whole units.
                WriteLine(iFNum, "Internal Pressure (" & sRound & ") = " & .fMaxPressureForm)
                WriteLine(iFNum, "Failure Pressure (" & sRound & ") = " & Math.Round(.mfNG18FinFailP).ToString)
                WriteLine(iFNum, "Rupture Above (" & sRound & ") = " & Math.Round(.mfNG18RuptureP).ToString)
            End If

            ' In critical-flaw mode (option 2), the SMYS value is read from row 11, column 1 of
            ' mfNG18FailPCrit, a row beyond the ten rows that SaveNG18Critical prints.
            If .iFracGeoOpts = 2 Then WriteLine(iFNum, "SMYS = " & Math.Round(.mfNG18FailPCrit(11, 1)).ToString)

            If .iFRACUnits = 0 Then
                ' The leading space in the unit string separates it from the number it is appended
                ' to.
                sRound = " mm"
                iPrec = 2
            Else
                sRound = " in"
                iPrec = 3
            End If

            WriteLine(iFNum, "The failure is flow stress dependent at lengths less than " & _
                                    Math.Round(.mfNG18DependFail, iPrec).ToString & sRound)
        End With

    End Sub 'WriteNG18 Stress

    ''' <summary>
    ''' Writes the critical flaw table with twelve rows. Each row's flaw length is a fraction of the
    ''' pipe diameter, stepping from 0.05 to 0.60. The row holds rows 1 to 10 of mfNG18FailPCrit for
    ''' that column: indices 1 to 9 match the a/t headings and 10 matches "Leak vs Rupture". The
    ''' table values are written unrounded.
    ''' </summary>
    Private Sub SaveNG18Critical(ByRef iFNum As Short)
        'Declare your variables
        Dim f_aFrac As Single
        Dim iColLoop As Short
        Dim clsFracData As clsTabFrac


        'Send the headings to the file.
        WriteLine(iFNum, "Flaw Length 2c, a/t=0.1, a/t=0.2, a/t=0.3, a/t=0.4, a/t=0.5, a/t=0.6, a/t=0.7, a/t=0.8, a/t=0.9, Leak vs Rupture")

        f_aFrac = 0.05

        clsFracData = gclsFracTab

        For iColLoop = 1 To 12
            ' For example, on the third pass f_aFrac is 0.15, so a 508 mm diameter gives a length
            ' of 76.2. The fraction accumulates in a Single, and rounding to two decimals hides
            ' the small drift from repeated addition.
            WriteLine(iFNum, Math.Round(f_aFrac * clsFracData.fPipeDForm, 2).ToString, _
                         clsFracData.mfNG18FailPCrit(1, iColLoop), clsFracData.mfNG18FailPCrit(2, iColLoop), _
                         clsFracData.mfNG18FailPCrit(3, iColLoop), clsFracData.mfNG18FailPCrit(4, iColLoop), _
                         clsFracData.mfNG18FailPCrit(5, iColLoop), clsFracData.mfNG18FailPCrit(6, iColLoop), _
                         clsFracData.mfNG18FailPCrit(7, iColLoop), clsFracData.mfNG18FailPCrit(8, iColLoop), _
                         clsFracData.mfNG18FailPCrit(9, iColLoop), clsFracData.mfNG18FailPCrit(10, iColLoop))

            f_aFrac = f_aFrac + 0.05
        Next iColLoop

        ' Clears only this local reference; gclsFracTab still refers to the data.
        clsFracData = Nothing

    End Sub 'Save NG18Critical
#End Region

#Region "Probabilistic Save Methods"
    ''' <summary>
    ''' Returns True only if every section writer finishes. On any exception it shows an error box
    ''' and returns the Boolean default, False. The Finally block closes the file number on both
    ''' paths. OpenMode.Output replaces any existing file with the same name.
    ''' </summary>
    Public Function SaveProbInputs(ByVal sFName As String, ByRef clsData As clsProbDefData) As Boolean
        '-------------------------------------------------------------------------------------------------
        'This sub writes out the probabilistic option selection.
        '-------------------------------------------------------------------------------------------------

        'Declare Variables
        Dim iFBResult As Short

        Try

            ' FreeFile supplies an unused file number, so this save cannot collide with other
            ' files the program has open.
            iFBResult = FreeFile()

            FileOpen(iFBResult, sFName, OpenMode.Output)

            ' Each writer appends to the same open file, so reordering these calls changes the
            ' file's layout.
            WriteProbDefn(iFBResult, clsData)

            WriteProbGeoInputs(iFBResult, clsData)

            WriteProbLoadInputs(iFBResult, clsData)

            WriteProbMtlInputs(iFBResult, clsData)

            WriteProbTolInputs(iFBResult, clsData)

            SaveProbInputs = True

        Catch ex As Exception
            MessageBox.Show("There was an error saving the Probabilistic Input File.", "File Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            FileClose(iFBResult)

        End Try

    End Function

    ''' <summary>
    ''' Writes the form title, then one machine-readable record of codes, then human-readable lines.
    ''' Both encoded values use -1 for "not applicable". iFlawLocVal is 1 for parallel or 0 for
    ''' perpendicular, but only when the location is above 1 (weld or HAZ). iBenRestVal is 1 or 0
    ''' only for a surface flaw (type 1) while frmProbabilistic's bending-restraint box is enabled.
    ''' </summary>
    Private Sub WriteProbDefn(ByVal iFNum As Short, ByRef clsData As clsProbDefData)

        Dim sCaseDetails As String = ""

        Dim iFlawLocVal As Integer
        Dim iBenRestVal As Integer

        With clsData

            WriteLine(iFNum, frmMain.Text)
            WriteLine(iFNum, "Probabilistic Run Inputs")
            If .iFlawLocation > 1 Then
                If .bParallel Then
                    iFlawLocVal = 1
                Else
                    iFlawLocVal = 0
                End If
            Else
                iFlawLocVal = -1
            End If

            If frmProbabilistic.cboFracBendRest.Enabled And .iFlawType = 1 Then
                If .bBendRest = True Then
                    iBenRestVal = 1
                Else
                    iBenRestVal = 0
                End If
            Else
                iBenRestVal = -1
            End If

            ' This record is written before WriteProbCaseDetails resets unrecognised section,
            ' orientation, type and location codes to -1. The raw values therefore appear here
            ' even when the later text says "not selected".
            WriteLine(iFNum, .sFileOutPath, .sAnalysisName, .iAnalysisType, .iUnits, .iSectionType, .iFlawOrientation, .iFlawType, .iFlawLocation, _
                            iFlawLocVal, iBenRestVal)

            WriteLine(iFNum, "Output File Path: " & .sFileOutPath)
            WriteLine(iFNum, "Analysis Name: " & .sAnalysisName)

            ' Any analysis type other than 0 or 1 is reported as combined fatigue and fracture.
            If .iAnalysisType = 0 Then
                sCaseDetails = "Analysis Type: Fatigue Only"
            ElseIf .iAnalysisType = 1 Then
                sCaseDetails = "Analysis Type: Fracture Only"
            Else
                sCaseDetails = "Analysis Type: Fatigue and Fracture"
            End If

            WriteLine(iFNum, sCaseDetails)

            If .iUnits = 0 Then
                sCaseDetails = "Units: Metric"
            Else
                sCaseDetails = "Units: Imperial"
            End If
            WriteLine(iFNum, sCaseDetails)

            WriteProbCaseDetails(iFNum, clsData)

            WriteProbFracOpts(iFNum, clsData)
        End With
    End Sub

    ''' <summary>
    ''' Converts the section, orientation, flaw type and location codes to text and writes them as
    ''' one record. Any code outside its known values is overwritten with -1 on clsData. Later
    ''' writers such as WriteProbFracOpts and WriteProbGeoDefnTab then test these corrected codes.
    ''' </summary>
    Private Sub WriteProbCaseDetails(ByVal iFNum As Short, ByRef clsData As clsProbDefData)
        'Declare
        Dim sFlawLoc As String
        Dim sFlawOrientation As String
        Dim sFlawType As String
        Dim sSectionType As String

        With clsData
            WriteLine(iFNum, "Case Details: ")

            'Title block case details.
            If .iSectionType = 1 Then
                sSectionType = "Curved Shell"
            ElseIf .iSectionType = 2 Then
                sSectionType = "Flat Plate"
            Else
                .iSectionType = -1
                sSectionType = "No Section Type selected"
            End If

            ' A flat plate (section 2) has no orientation, so the orientation is forced to -1 even
            ' if a valid value was stored.
            If .iSectionType = 2 Then
                .iFlawOrientation = -1
                sFlawOrientation = "No Flaw Orientation selected"
            Else
                If .iFlawOrientation = 1 Then
                    sFlawOrientation = "Axial"
                ElseIf .iFlawOrientation = 2 Then
                    sFlawOrientation = "Circumferential"
                Else
                    .iFlawOrientation = -1
                    sFlawOrientation = "No Flaw Orientation selected"
                End If
            End If

            If .iFlawType = 1 Then
                sFlawType = "Surface"
            ElseIf .iFlawType = 2 Then
                sFlawType = "Through"
            ElseIf .iFlawType = 3 Then
                sFlawType = "Embedded"
            ElseIf .iFlawType = 4 Then
                sFlawType = "Edge"
            Else
                .iFlawType = -1
                sFlawType = "No Flaw Type selected"
            End If

            If .iFlawLocation = 1 Then
                sFlawLoc = "Base Metal"
            ElseIf .iFlawLocation = 2 Then
                sFlawLoc = "Weld Metal"
            ElseIf .iFlawLocation = 3 Then
                sFlawLoc = "Weld Toe/HAZ"
            Else
                sFlawLoc = "No Flaw Location selected"
                .iFlawLocation = -1
            End If

            WriteLine(iFNum, sSectionType, sFlawOrientation, sFlawType, sFlawLoc)

        End With

    End Sub
    ''' <summary>
    ''' Describes the flaw-to-weld orientation and the bending restraint. Because
    ''' WriteProbCaseDetails runs first and resets unknown locations to -1, any location above 1
    ''' here is 2 (weld) or 3 (HAZ). The HAZ branch therefore covers location 3.
    ''' </summary>
    Private Sub WriteProbFracOpts(ByVal iFNum As Short, ByRef clsData As clsProbDefData)
        'Declare what the flaw type text varibales are called.
        Dim bBendRestrainBtn As Boolean
        Dim sBendRestCase As String

        With clsData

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

            ' This reads the enabled state of the form's control, so the output depends on the
            ' live form as well as clsData. The same condition drives iBenRestVal in
            ' WriteProbDefn, and the two must stay in step.
            bBendRestrainBtn = frmProbabilistic.cboFracBendRest.Enabled

            If bBendRestrainBtn And .iFlawType = 1 Then
                If .bBendRest = True Then
                    sBendRestCase = "Bending Restraint: Normal"
                Else
                    sBendRestCase = "Bending Restraint: None (pin joint)"
                End If
                WriteLine(iFNum, sBendRestCase)
            Else
                WriteLine(iFNum, "Bending Restraint: N/A")
            End If

        End With

    End Sub
    ''' <summary>
    ''' Geometry is written in two passes: raw numeric records first, then labelled text that
    ''' depends on flaw type and analysis mode.
    ''' </summary>
    Private Sub WriteProbGeoInputs(ByVal iFNum As Short, ByRef clsData As clsProbDefData)

        WriteProbGeoDefnTab(iFNum, clsData)
        WriteProbGeoTab(iFNum, clsData)

    End Sub


    ''' <summary>
    ''' The Boolean-style flag is compared to -1, the integer value of True in Visual Basic, and
    ''' written as 1 or 0. Each flaw and stress concentration quantity then gets one record with
    ''' five fields: the deterministic/probabilistic switch, the distribution type, the fixed value,
    ''' the mean and the standard deviation.
    ''' </summary>
    Private Sub WriteProbGeoDefnTab(ByVal iFNum As Short, ByRef clsData As clsProbDefData)

        ' Declare
        Dim sUnits As String = ""
        Dim iIntValue As Integer = 0
        Dim sFracTermValue As String

        With clsData

            ' Units
            If .iUnits = 0 Then
                sUnits = "GEOMETRY (mm):"
            Else
                sUnits = "GEOMETRY (in):"
            End If

            WriteLine(iFNum, sUnits)

            If .bPartialPenetrationWeld = -1 Then
                iIntValue = 1
            Else
                iIntValue = 0
            End If

            ' Pipe/Specimen Geometery
            WriteLine(iFNum, .fPODia, .fPThickness, .fPWidth, iIntValue, .fWeldThroat)

            ' Flaw Geometery
            WriteLine(iFNum, .iParamDepth_a, .itypeDepth_a, .fDeptha, .fMeanDeptha, .fStdDevDeptha)
            WriteLine(iFNum, .iParamLength_c, .itypeLength_c, .fLengthc, .fMeanLengthc, .fStdDevLengthc)
            WriteLine(iFNum, .iParamEmbed_p, .itypeEmbed_p, .fEmbedp, .fMeanEmbedp, .fStdDevEmbedp)
            WriteLine(iFNum, .iParamWeldW_L, .itypeWeldW_L, .fWeldWL, .fMeanWeldWL, .fStdDevWeldWL)

            ' Stress Concentration Factors
            WriteLine(iFNum, .iParamSCF_ktm, .itypeSCF_ktm, .f_ktm, .fMean_ktm, .fStdDev_ktm)
            WriteLine(iFNum, .iParamSCF_ktb, .itypeSCF_ktb, .f_ktb, .fMean_ktb, .fStdDev_ktb)
            WriteLine(iFNum, .iParamSCF_km, .itypeSCF_km, .f_km, .fMean_km, .fStdDev_km)

            'Geometry short surface flaw headings.
            WriteLine(iFNum, "Short Surface Flaw")
            ' Pipe diameter only applies to a curved shell.
            If .iSectionType = 1 Then
                WriteLine(iFNum, "Pipe Diameter: " & .fPODia)
            End If

            ' Wall thickness is omitted only for an axial flaw in a curved shell.
            If (.iFlawOrientation = 1 And .iSectionType = 1) = False Then _
                WriteLine(iFNum, "Wall Thickness: " & .fPThickness)

            ' fPWidth is labelled by context: plate width for a flat plate, cylinder length for an
            ' axial flaw, and circumferential length otherwise.
            If .iSectionType = 2 Then
                WriteLine(iFNum, "Plate Width: " & .fPWidth)
            Else
                If .iFlawOrientation = 1 Then
                    WriteLine(iFNum, "Cylinder Length: " & .fPWidth)
                Else
                    WriteLine(iFNum, "Circumferential Length: " & .fPWidth)
                End If
            End If

            ' A partial penetration weld only applies at the weld toe/HAZ (location 3). In every
            ' other case the flag is cleared on clsData, after the numeric record has already
            ' written the original flag.
            If .iFlawLocation = 3 And .bPartialPenetrationWeld = -1 Then
                sFracTermValue = "Partial Penetration Weld: " & Math.Round(.fWeldThroat, 3).ToString
            Else
                sFracTermValue = "Partial Penetration Weld: N/A"
                .bPartialPenetrationWeld = 0
            End If

            If .bPartialPenetrationWeld = -1 Then
                iIntValue = 1
            Else
                iIntValue = 0
            End If

            WriteLine(iFNum, sFracTermValue)

        End With

    End Sub

    ''' <summary>
    ''' Writes each geometry quantity and stress concentration factor in the same pattern: a name
    ''' line, then a mode line. A switch of 0 is followed by the single value; any other switch is
    ''' followed by mean and standard deviation lines. Those lines are prefixed with the text left
    ''' in sMeanTxt and sStdDevTxt by GetLblText for that quantity's distribution type.
    ''' </summary>
    Private Sub WriteProbGeoTab(ByVal iFNum As Short, ByRef clsData As clsProbDefData)
        'Declare
        Dim sNameTxt As String = ""
        Dim sMeanTxt As String = ""
        Dim sStdDevTxt As String = ""

        With clsData

            ' Assign Name Value
            If .iFlawType = 3 Then
                sNameTxt = "Width 2a: "
            ElseIf .iFlawType = 1 Then
                sNameTxt = "Depth a: "
            Else
                sNameTxt = "Depth: "
            End If

            ' Buid Output
            WriteLine(iFNum, sNameTxt)

            If .iParamDepth_a = 0 Then
                WriteLine(iFNum, "Deterministic Analysis")
                ' A fixed depth is printed only for flaw types 3 and 1; the other types show N/A.
                ' In probabilistic mode the depth statistics are written for every type.
                If .iFlawType = 3 Or .iFlawType = 1 Then
                    sNameTxt = sNameTxt & .fDeptha.ToString
                Else
                    sNameTxt = sNameTxt & "N/A"
                End If

                WriteLine(iFNum, sNameTxt)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                GetLblText(.itypeDepth_a, sMeanTxt, sStdDevTxt)
                sNameTxt = sMeanTxt & .fMeanDeptha.ToString

                WriteLine(iFNum, sNameTxt)

                sNameTxt = sStdDevTxt & .fStdDevDeptha.ToString

                WriteLine(iFNum, sNameTxt)
            End If

            ' Assign Name Value
            If .iFlawType = 3 Or .iFlawType = 1 Then
                ' Types 3 and 1 report length as 2c, type 2 as 2a, and any other type as a.
                sNameTxt = "Length 2c: "
            ElseIf .iFlawType = 2 Then
                sNameTxt = "Length 2a: "
            Else
                sNameTxt = "Length a: "
            End If

            ' Buid Output
            WriteLine(iFNum, sNameTxt)
            If .iParamLength_c = 0 Then
                WriteLine(iFNum, "Deterministic Analysis")
                sNameTxt = sNameTxt & .fLengthc.ToString

                WriteLine(iFNum, sNameTxt)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                GetLblText(.itypeLength_c, sMeanTxt, sStdDevTxt)
                sNameTxt = sMeanTxt & .fMeanLengthc.ToString

                WriteLine(iFNum, sNameTxt)

                sNameTxt = sStdDevTxt & .fStdDevLengthc.ToString
                WriteLine(iFNum, sNameTxt)
            End If

            ' The embedment value p is written only for flaw type 3.
            If .iFlawType = 3 Then
                sNameTxt = "Flaw Depth, p: "
                WriteLine(iFNum, sNameTxt)
                If .iParamEmbed_p = 0 Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    sNameTxt = sNameTxt & .fEmbedp.ToString

                    WriteLine(iFNum, sNameTxt)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    GetLblText(.itypeEmbed_p, sMeanTxt, sStdDevTxt)

                    sNameTxt = sMeanTxt & .fMeanEmbedp.ToString
                    WriteLine(iFNum, sNameTxt)

                    sNameTxt = sStdDevTxt & .fStdDevEmbedp.ToString
                    WriteLine(iFNum, sNameTxt)
                End If
            End If


            'NG-18 Addition
            If .iFlawType = 1 And .iFlawLocation = 3 And _
                .iAnalysisType <> 0 Then

                ' Weld width appears only for a surface flaw at the weld toe/HAZ when the analysis
                ' includes fracture, that is, when the analysis type is not 0 (fatigue only).
                sNameTxt = "Weld Width, L: "
                WriteLine(iFNum, sNameTxt)
                If .iParamWeldW_L = 0 Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    sNameTxt = sNameTxt & .fWeldWL.ToString

                    WriteLine(iFNum, sNameTxt)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    GetLblText(.itypeWeldW_L, sMeanTxt, sStdDevTxt)

                    sNameTxt = sMeanTxt & .fMeanWeldWL.ToString
                    WriteLine(iFNum, sNameTxt)

                    sNameTxt = sStdDevTxt & .fStdDevWeldWL.ToString
                    WriteLine(iFNum, sNameTxt)
                End If
            End If

            ' All three stress concentration factors are written whatever the flaw type, location
            ' or section.
            WriteLine(iFNum, "Stress Concentration Factors: ")
            sNameTxt = "ktm: "
            WriteLine(iFNum, sNameTxt)
            If .iParamSCF_ktm = 0 Then
                WriteLine(iFNum, "Deterministic Analysis")
                sNameTxt = sNameTxt & .f_ktm.ToString

                WriteLine(iFNum, sNameTxt)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                GetLblText(.itypeSCF_ktm, sMeanTxt, sStdDevTxt)

                sNameTxt = sMeanTxt & .fMean_ktm.ToString
                WriteLine(iFNum, sNameTxt)

                sNameTxt = sStdDevTxt & .fStdDev_ktm.ToString
                WriteLine(iFNum, sNameTxt)
            End If

            sNameTxt = "ktb: "
            WriteLine(iFNum, sNameTxt)
            If .iParamSCF_ktb = 0 Then
                WriteLine(iFNum, "Deterministic Analysis")
                sNameTxt = sNameTxt & .f_ktb.ToString

                WriteLine(iFNum, sNameTxt)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                GetLblText(.itypeSCF_ktb, sMeanTxt, sStdDevTxt)

                sNameTxt = sMeanTxt & .fMean_ktb.ToString
                WriteLine(iFNum, sNameTxt)

                sNameTxt = sStdDevTxt & .fStdDev_ktb.ToString
                WriteLine(iFNum, sNameTxt)
            End If

            sNameTxt = "km: "
            WriteLine(iFNum, sNameTxt)
            If .iParamSCF_km = 0 Then
                WriteLine(iFNum, "Deterministic Analysis")
                sNameTxt = sNameTxt & .f_km.ToString

                WriteLine(iFNum, sNameTxt)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                GetLblText(.itypeSCF_km, sMeanTxt, sStdDevTxt)

                sNameTxt = sMeanTxt & .fMean_km.ToString
                WriteLine(iFNum, sNameTxt)

                sNameTxt = sStdDevTxt & .fStdDev_km.ToString
                WriteLine(iFNum, sNameTxt)
            End If
        End With

    End Sub

#End Region


End Class
