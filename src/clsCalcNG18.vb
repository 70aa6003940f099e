' Computes NG18 failure and rupture pressures for a pipe flaw in one of three modes chosen by
' miFracGeoOpts: a single flaw, a fatigue-grown flaw history, or a 12-by-12 grid of critical
' depths. SetNG18CalcVars copies inputs from the shared FlawCheck2008.gclsFracTab. RunFractureNG18
' converts them to internal imperial units, runs the chosen mode, reverts results to display units
' and draws the chart, and GetNG18Results copies the results back. Every mode goes through
' GetFailurePressure, which reads the shared fields mf_CEq and mf_atRatio, so each caller sets
' both before every call. FracNG18CritDepth is a separate entry point that edits gclsFracTab
' directly.
Imports C1.Win.C1Chart

''' <summary>
''' Inputs and results live in public fields so the caller can move them to and from gclsFracTab
''' around a run; Dispose has nothing to release.
''' </summary>
Public Class clsCalcNG18
    Implements IDisposable

    Public mfYsGlob As Single 'yield stress from spectrum file
    Public mfYoungMod As Single 'Youngs modulus
    Public mfCVNAreaGlob As Single 'Charpy V-Notch Area from spectrum
    Public mfCVNGlob As Single 'Charpy V-Notch Energy from spectrum file
    Public mfPipeDForm As Single 'form title pipe diameter
    Public miUnits As Short 'choice of units from spectrum file
    Public miFracGeoOpts As Short 'Fracture geometry options (single, fatigue, critical)
    Public miFlawType As Short 'single/double-sided flaw
    ''' <summary>
    ''' In fatigue mode it ends one past the index of the step where failure was found; single mode
    ''' sets it to 1.
    ''' </summary>
    Public mfCnt As Single 'counter
    Public msBatchQA As String 'QA flags from batch run
    Public msUnits As String 'units selected from form units drop-down
    Public mfFlowStress As Single
    ''' <summary>
    ''' Indexed from 1; an upper bound of 1 marks a single flaw and larger bounds a list of flaw
    ''' steps. Arrays are reference types, so edits here reach the arrays copied from gclsFracTab.
    ''' </summary>
    Public md_aDepth() As Double 'array of flaw depths
    Public md_cLength() As Double 'array of flaw lengths
    Public mf_aFracFrm As Single
    Public mf_cFracFrm As Single
    Public mfMaxPressureForm As Single
    Public mfWallThickForm As Single
    Public msMtlName As String
    Public mfLifeFrac() As Single
    Public mf_aDepthFrac() As Single
    Public mf_cLenFrac() As Single
    'CALC VALUES
    'variables in calculations
    Private mf_OD As Single
    ''' <summary>
    ''' Equivalent flaw length read by GetFailurePressure; each caller sets it from a length times
    ''' 3.14159/8 just before calling.
    ''' </summary>
    Private mf_CEq As Single
    Private mfYS As Single
    Private mf_E As Single
    Private mfCVNArea As Single
    Private mfCVN As Single
    ''' <summary>
    ''' Also read by GetFailurePressure; each search leaves it at the last value it tried.
    ''' </summary>
    Private mf_atRatio As Single 'global normalized depth

    ''' <summary>
    ''' Selects the modified branch in GetFailurePressure and the wording of the error messages.
    ''' </summary>
    Public mb_ModLnSec As Boolean

    'BASGRAV/BATCH VARIABLES
    'NG18 fracture calc
    Public mfNG18DependFail As Single 'flow stress dependent failure length
    Public mfNG18FinFailP As Single 'finite failure pressure
    Public mfNG18RuptureP As Single 'net pressure rupture above the covered length
    'arrays
    Public mfNG18FailP() As Single 'finite length failure pressure - original design flaw & failure
    ''' <summary>
    ''' Rows 1-9 hold finite failure pressures at a/t = row/10, row 10 holds rupture pressures, and
    ''' rows 11 and 12 hold yield-based pressures. Columns 1-12 step the flaw length from 0.05 to
    ''' 0.60 of the outside diameter; index 0 is unused.
    ''' </summary>
    Public mfNG18FailPCrit(,) As Single 'failure pressures for critical crack depth
    ''' <summary>
    ''' Indices 1 to 9 match a/t values of 0.1 to 0.9 from FractureCalcsNG18; index 0 is unused.
    ''' </summary>
    Public mfNG182c() As Single 'failure pressures for designated twice the flaw length (in meters)

    ''' <summary>
    ''' Must run before RunFractureNG18; only the local handle is cleared afterward, and the shared
    ''' object is left untouched.
    ''' </summary>
    Public Sub SetNG18CalcVars()

        Dim gclsFracTab As clsTabFrac

        gclsFracTab = FlawCheck2008.gclsFracTab

        mfYsGlob = gclsFracTab.fYs
        mfYoungMod = gclsFracTab.fYoungMod
        mfCVNAreaGlob = gclsFracTab.fCVNArea
        mfCVNGlob = gclsFracTab.fCVN
        mfPipeDForm = gclsFracTab.fPipeDForm
        miUnits = gclsFracTab.iFRACUnits
        miFracGeoOpts = gclsFracTab.iFracGeoOpts
        msUnits = gclsFracTab.sUnits
        mfFlowStress = gclsFracTab.fFlowStress
        md_aDepth = gclsFracTab.md_aDepth
        md_cLength = gclsFracTab.md_cLength
        mf_aFracFrm = gclsFracTab.f_aFracFrm
        mf_cFracFrm = gclsFracTab.f_cFracFrm
        mfMaxPressureForm = gclsFracTab.fMaxPressureForm
        mfWallThickForm = gclsFracTab.fWallThickForm
        msMtlName = gclsFracTab.sMtlName
        mfLifeFrac = gclsFracTab.mfLifeFrac
        miFlawType = gclsFracTab.iFlawType
        mf_aDepthFrac = gclsFracTab.mf_aDepthFrac
        mf_cLenFrac = gclsFracTab.mf_cLenFrac
        mb_ModLnSec = gclsFracTab.mbIsModLnSec

        gclsFracTab = Nothing

    End Sub


    ''' <summary>
    ''' ReDim inside the calculations replaces mfNG18FailP, mfNG182c and mfNG18FailPCrit with new
    ''' arrays, so these assignments are what hand the results to gclsFracTab.
    ''' </summary>
    Public Sub GetNG18Results()

        Dim gclsFracTab As clsTabFrac

        gclsFracTab = FlawCheck2008.gclsFracTab

        gclsFracTab.mfCnt = mfCnt
        gclsFracTab.msBatchQA = msBatchQA
        gclsFracTab.fFlowStress = mfFlowStress
        gclsFracTab.md_aDepth = md_aDepth
        gclsFracTab.md_cLength = md_cLength

        gclsFracTab.mfNG18FailP = mfNG18FailP
        gclsFracTab.mfNG182c = mfNG182c

        gclsFracTab.mfNG18DependFail = mfNG18DependFail
        gclsFracTab.mfNG18FinFailP = mfNG18FinFailP
        gclsFracTab.mfNG18RuptureP = mfNG18RuptureP

        gclsFracTab.mfNG18FailPCrit = mfNG18FailPCrit

        gclsFracTab = Nothing

    End Sub


    ''' <summary>
    ''' bContinue comes in as the caller's go-ahead and goes out False if the units check, a
    ''' calculation step or an exception fails.
    ''' </summary>
    Public Sub RunFractureNG18(ByRef bContinue As Boolean)

        Dim lNumPts As Integer

        Cursor.Current = Cursors.WaitCursor

        Try

            ' Converts display-unit material inputs into the internal imperial units that every
            ' formula below assumes.
            mfYS = mfYsGlob * gfDispToIMPStress
            mf_E = mfYoungMod * gfDispToIMPPress
            mfCVNArea = mfCVNAreaGlob * gfDispToIMPArea
            mfCVN = mfCVNGlob * gfDispToIMPEnergy

            ' Interactive runs validate units, override flow stress and reload a single flaw from
            ' the form. Batch runs only convert the diameter and Young's modulus and keep the
            ' batch flow stress.
            If Not gbBatchmode Then
                ConvertNG18Vars(bContinue)

                If bContinue = False Then
                    Exit Sub
                End If
            Else
                mf_OD = mfPipeDForm * gfDispToIMPLinear

                If miUnits = 1 Then
                    mf_E = mf_E / 1000

                End If
            End If

            If miFracGeoOpts = 0 Then
                OptGeoSingleNG18(bContinue)

                ' Revert runs before the bContinue check, so the fields are back in display units
                ' even after a failed calculation.
                RevertNG18Vars()

                If bContinue = False Then
                    Exit Sub
                End If

                If Not gbBatchmode Then
                    'Set up and plot chart
                    'single fracture
                    SetChartSingleVars(mfWallThickForm, mfPipeDForm, miUnits, mfNG182c, mfCnt, md_aDepth, md_cLength)

                    PlotSingleFracNG18(frmMain.chrtFinalFail)

                End If

            ElseIf miFracGeoOpts = 1 Then
                OptGeoFatigueNG18(lNumPts, bContinue)

                RevertNG18Vars()

                If bContinue = False Then
                    Exit Sub
                End If

                If Not gbBatchmode Then
                    'Set up and plot chart
                    'failure region #1
                    'single fracture
                    If mfCnt < lNumPts Then
                        SetChartFtgVars(mfLifeFrac, miUnits, miFlawType, mf_aDepthFrac, mf_cLenFrac, mfCnt)

                        PlotFatFracNG18(frmMain.chrtFinalFail, 1)
                    Else
                        SetChartSingleVars(mfWallThickForm, mfPipeDForm, miUnits, mfNG182c, mfCnt, md_aDepth, md_cLength)

                        PlotSingleFracNG18(frmMain.chrtFinalFail)
                    End If

                    gclsFracTab.IsEnabledFracChartCmds(True)

                    frmMain.cmdFracChrtFAD.Text = "Length vs Depth Ratio"
                End If

            ElseIf miFracGeoOpts = 2 Then
                OptGeoCriticalNG18(bContinue)

                RevertNG18Vars()

                If bContinue = False Then
                    Exit Sub
                End If

                If Not gbBatchmode Then
                    'Set up and plot chart
                    'critical depth
                    SetChartCritVars(mfPipeDForm, miUnits, mfNG18FailPCrit, mfNG18DependFail)

                    PlotCriticalFracNG18(frmMain.chrtFinalFail)
                End If

            End If

            frmMain.lblFracMtl.Text = "Selected Material:"
            frmMain.cmdFracPrintChrt.Enabled = True

            Cursor.Current = Cursors.Arrow

        Catch excpt As Exception
            Cursor.Current = Cursors.Arrow
            If Not gbBatchmode Then
                MsgBox("Error Number " & Err.Number & " " & Err.Description & vbCrLf & "Please check Values and retry the Failure Analysis.", MsgBoxStyle.Critical)
            End If

            msBatchQA = "Error in NG18 Calculations."
            bContinue = False
        End Try


    End Sub

    ''' <summary>
    ''' Compares msUnits case-insensitively against the six accepted unit labels. On a match it
    ''' converts the diameter, overrides flow stress and reloads a single flaw from the form fields;
    ''' any other label stops the run with bContinue False.
    ''' </summary>
    Private Sub ConvertNG18Vars(ByRef bContinue As Boolean)

        Dim fStrConversion As Single
        Dim fLenConversion As Single
        Dim fEnergyConversion As Single
        Dim fAreaConversion As Single
        Dim fYoungModConversion As Single

        fStrConversion = gfIMPStressToDisp
        fLenConversion = gfIMPLinearToDisp
        fEnergyConversion = gfIMPEnergyToDisp
        fAreaConversion = gfIMPAreaToDisp

        If miUnits = 0 Then
            fYoungModConversion = gfIMPPressToDisp
        Else
            fYoungModConversion = 1000
        End If

        If msUnits.ToLower <> "mpa" And msUnits.ToLower <> "kpa" And msUnits.ToLower <> "units = si" And msUnits.ToLower <> "units = metric" _
                And msUnits.ToLower <> "psi" And msUnits.ToLower <> "units = imperial" Then

            If Not gbBatchmode Then
                MessageBox.Show("The units contained within the selected spectrum file do not match the chosen analysis! ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            bContinue = False
        End If

        If bContinue Then
            mf_OD = mfPipeDForm * gfDispToIMPLinear

            'override flowstrss
            mfFlowStress = mfYS + 10000

            ' With miUnits 1, Young's modulus is divided by 1000; RevertNG18Vars multiplies by
            ' 1000 again only in its non-SI branch.
            If miUnits = 1 Then
                mf_E = mf_E / 1000
            End If

            Dim lLen As Integer
            lLen = md_cLength.GetUpperBound(0)

            ' An upper bound of 1 marks a single flaw, whose depth and length are replaced by the
            ' form values divided by the imperial-to-display factor, which puts them into internal
            ' units.
            If lLen = 1 Then
                md_aDepth(1) = mf_aFracFrm / fLenConversion 'div
                md_cLength(1) = mf_cFracFrm / fLenConversion 'div
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs the length search over a/t from 0.1 to 0.9, then evaluates finite failure and rupture
    ''' pressures for the entered flaw and shows them on the form when running interactively.
    ''' </summary>
    Private Sub OptGeoSingleNG18(ByRef bContinue As Boolean)
        Dim fThk As Single

        mfCnt = 1

        FractureCalcsNG18(bContinue)

        If bContinue = False Then
            Exit Sub
        End If


        fThk = mfWallThickForm * gfDispToIMPLinear

        If gbBatchmode Then
            ' This must be reset because FractureCalcsNG18 left mf_CEq at its last trial value;
            ' batch mode doubles the stored length before applying 3.14159/8.
            mf_CEq = 2 * md_cLength(1) * 3.14159 / 8
        Else
            mf_CEq = md_cLength(1) * 3.14159 / 8
        End If


        ' The search also overwrote a/t, so it is rebuilt here from the entered depth over wall
        ' thickness.
        mf_atRatio = md_aDepth(1) / fThk


        ' Both calls use the same mf_CEq and mf_atRatio; the rupture formula does not use a/t.
        mfNG18FinFailP = GetFailurePressure(True)

        mfNG18RuptureP = GetFailurePressure(False)


        If Not gbBatchmode Then
            'results output form
            GlobalFormFinalOutputNG18()
        End If
    End Sub


    ''' <summary>
    ''' For each a/t from 0.1 to 0.9, searches for the trial length whose finite failure pressure
    ''' comes closest to the form's maximum pressure, and stores twice that length in mfNG182c. The
    ''' two starting trials are the flaw depth and twice the depth, and each later pass steps by fc.
    ''' When the slope of the distance changes sign, or stays positive on a forward step, the step
    ''' is reversed and halved. Example: a depth of 0.2 tries 0.2, 0.4, 0.6 and so on until the
    ''' slope flips, then steps back by 0.1.
    ''' </summary>
    Private Sub FractureCalcsNG18(ByRef bContinue As Boolean)
        Dim fa1 As Single
        Dim fa2(1) As Single
        Dim fc As Single
        Dim fdelta_a(1) As Single
        Dim fP As Double
        Dim fUofP As Single
        Dim fDeltaUofPa As Single
        Dim iLoopCnt As Short

        Try

            'max allowable pressure from form
            fP = mfMaxPressureForm * gfDispToIMPPress

            ' Only indices 0 and 1 are used, holding the previous and current trial pressures.
            ReDim mfNG18FailP(1)
            ' Index 0 stays unused; indices 1-9 match the loop counter.
            ReDim mfNG182c(9)


            For iLoopCnt = 1 To 9 Step 1

                'global normalized depth for this pass
                mf_atRatio = iLoopCnt / 10

                'loop for critical crack lengths

                fa2(0) = md_aDepth(1)
                mf_CEq = 2 * fa2(0) * 3.14159 / 8
                mfNG18FailP(0) = GetFailurePressure(True)
                ' This is the distance of each trial pressure from the maximum pressure; the loop
                ' follows the slope of this distance with respect to length.
                fDeltaUofPa = Math.Abs(mfNG18FailP(0) - fP)

                fa2(1) = 2 * md_aDepth(1)
                mf_CEq = 2 * fa2(1) * 3.14159 / 8
                mfNG18FailP(1) = GetFailurePressure(True)
                fa1 = Math.Abs(mfNG18FailP(1) - fP)

                fdelta_a(0) = 0
                fdelta_a(1) = (fa1 - fDeltaUofPa) / (fa2(1) - fa2(0))
                fc = md_aDepth(1)
                fUofP = Math.Abs(fdelta_a(1))

                ' The loop stops once a trial is within 1 pressure unit of the maximum or the
                ' slope magnitude falls to 0.01 or less.
                Do While fa1 > 1.0 And fUofP > 0.01
                    fa2(0) = fa2(1)
                    fa2(1) = fa2(1) + fc
                    mf_CEq = 2 * fa2(1) * 3.14159 / 8
                    mfNG18FailP(0) = mfNG18FailP(1)
                    mfNG18FailP(1) = GetFailurePressure(True)

                    fDeltaUofPa = Math.Abs(mfNG18FailP(0) - fP)
                    fa1 = Math.Abs(mfNG18FailP(1) - fP)

                    fdelta_a(0) = fdelta_a(1)
                    fdelta_a(1) = (fa1 - fDeltaUofPa) / (fa2(1) - fa2(0))

                    ' Two zero slopes in a row mean the distance has gone flat, so the search
                    ' ends.
                    If fdelta_a(0) = 0 And fdelta_a(1) = 0 Then
                        'on segment max pressure line
                        Exit Do

                    ElseIf (fdelta_a(0) > 0 And fdelta_a(1) < 0) Or _
                        (fdelta_a(0) < 0 And fdelta_a(1) > 0) Or _
                        (fdelta_a(0) > 0 And fdelta_a(1) > 0) And fc > 0 Then
                        'moving in good direction so far
                        'still moving down failure p curve (not necessarily max pressure yet)
                        'reverse and halve the step
                        fc = -0.5 * fc
                    End If

                    'reset for new pass
                    fUofP = Math.Abs(fdelta_a(1))


                Loop

                ' Stored as twice the last trial length.
                mfNG182c(iLoopCnt) = 2 * fa2(1)
            Next iLoopCnt

            'calculate dependent on length
            mfNG18DependFail = 750 * mfCVN * mf_E * 3.14159 / _
                        (mfCVNArea * (mfFlowStress ^ 2))


        Catch excpt As Exception

            ' An error here only sets the QA text and clears bContinue; the message shown depends
            ' on whether the modified ln-secant was selected.
            If Not mb_ModLnSec Then
                If Not gbBatchmode Then
                    MessageBox.Show("Error in NG18 Calculations.", "NG18 Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                msBatchQA = "Error in NG18 Calculations."
                bContinue = False
            Else
                'modified ln-secant
                If Not gbBatchmode Then
                    MessageBox.Show("Error in NG18 Calculations with Modified Ln-Secant.", "NG18 - Mod. Ln-Secant Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                msBatchQA = "Error in NG18 - Mod. Ln-Secant Calculations."
                bContinue = False
            End If


        End Try
    End Sub

    ''' <summary>
    ''' Returns the finite failure pressure when bFailPressure is True and the rupture pressure
    ''' otherwise, using the current mf_CEq and mf_atRatio. Diameter, CVN values and Young's modulus
    ''' are rebuilt from the global inputs on every call, so earlier unit reversions do not leak
    ''' into the result.
    ''' </summary>
    Private Function GetFailurePressure(ByRef bFailPressure As Boolean) As Double
        Dim fRm As Single
        Dim fBetapRatio As Single
        Dim fBeta1 As Double
        Dim fBetaj As Double
        Dim fBhatSecant As Single
        Dim fCFactor As Single
        Dim fCj As Single
        Dim fcorrection1 As Single

        'reinitialize for batch mode
        mf_OD = mfPipeDForm * gfDispToIMPLinear
        mfCVNArea = mfCVNAreaGlob * gfDispToIMPArea
        mfCVN = mfCVNGlob * gfDispToIMPEnergy


        fRm = mf_OD / 2

        ' A zero or negative equivalent length leaves the function at its Double default of 0.
        If mf_CEq <= 0 Then
            Exit Function
        End If

        mf_E = mfYoungMod * gfDispToIMPPress

        If miUnits = 1 Then
            mf_E = mf_E / 1000
        End If

        'correct for l/(R*t)^0.5 range from pg 672 bottom of 2nd col in FITNET
        If mb_ModLnSec Then
            ' The ratio L²/(D·t), where L is the equivalent length, chooses the branch: up to 50
            ' uses the square-root polynomial, above 50 uses 0.032·ratio + 3.3. Example: L = 2, D
            ' = 20 and t = 0.4 give 4/8 = 0.5, so the polynomial applies, giving sqrt(1 + 1.255 −
            ' 0.0135) ≈ 1.50.
            If mf_CEq ^ 2 / (mf_OD * (mfWallThickForm * gfDispToIMPLinear)) <= 50 Then
                fBetapRatio = (1 + (1.255 * (mf_CEq ^ 2)) / (fRm * (mfWallThickForm * gfDispToIMPLinear)) - 0.0135 * (mf_CEq ^ 4) / ((fRm ^ 2) * (mfWallThickForm * gfDispToIMPLinear) ^ 2)) ^ 0.5

            Else
                fBetapRatio = 0.032 * (mf_CEq ^ 2) / (mf_OD * (mfWallThickForm * gfDispToIMPLinear)) + 3.3

            End If
        Else
            ' The standard branch always uses the polynomial, with no range limit.
            fBetapRatio = (1 + (1.255 * (mf_CEq ^ 2)) / (fRm * (mfWallThickForm * gfDispToIMPLinear)) - 0.0135 * (mf_CEq ^ 4) / ((fRm ^ 2) * (mfWallThickForm * gfDispToIMPLinear) ^ 2)) ^ 0.5

        End If

        'plastic zone correction factor beta-1
        'FITNET pg 652-653
        fBeta1 = (12 * mfCVN * mf_E * 1000 * 3.14159) / (8 * mf_CEq * mfCVNArea * mfFlowStress ^ 2)

        ' The exponent is capped at 700 so Math.Exp stays finite; fBeta1 then holds exp(−beta),
        ' which lies between 0 and 1 for a non-negative beta.
        If fBeta1 < 700 Then
            fBeta1 = 1 / Math.Exp(fBeta1)
        Else
            fBeta1 = 1 / Math.Exp(700)
        End If

        'FITNET pg 652-653
        fCFactor = Math.Atan(-1 * fBeta1 / Math.Sqrt(-1 * fBeta1 * fBeta1 + 1)) + 2 * Math.Atan(1)

        ' The fCFactor line above equals arccos(exp(−beta)), because atan(−x/sqrt(1−x²)) + pi/2 =
        ' pi/2 − asin(x). A very tough material gives exp(−beta) near 0 and fCFactor near pi/2.
        ' The modified branch repeats this with beta-j and turns the result into pi/(2·arccos),
        ' which tends to 1 as beta-j grows.
        If mb_ModLnSec Then
            '1)j dimensionless plastic zone correction factor beta-j
            'FITNET pg 652-653
            fBhatSecant = 1 - mf_atRatio ^ 0.8

            ' Dividing by fBhatSecant raises beta-j as a/t grows; at a/t = 0.5, 1 − 0.5^0.8 ≈
            ' 0.426.
            fBetaj = (3 * mfCVN * mf_E * 1000 * 3.14159) / (2 * mf_CEq * mfCVNArea * mfFlowStress ^ 2 * fBhatSecant)

            If fBetaj < 700 Then
                fBetaj = 1 / Math.Exp(fBetaj)
            Else
                fBetaj = 1 / Math.Exp(700)
            End If

            'FITNET pg 652-653
            fCj = Math.Atan(-1 * fBetaj / Math.Sqrt(-1 * fBetaj * fBetaj + 1)) + 2 * Math.Atan(1)

            'pg 262-263
            fcorrection1 = (3.14159) / (2 * fCj)
        Else
            ' The standard ln-secant applies no correction.
            fcorrection1 = 1
        End If


        ' Finite failure scales flow stress by (1 − a/t)/(1 − a/(t·M)), where M is fBetapRatio;
        ' rupture drops a/t and divides by M. Both are multiplied by fCFactor and 2t/D. Example:
        ' with fCFactor ≈ pi/2, M = 1.5, a/t = 0.5 and t/D = 0.02, finite ≈ 0.75·0.04·σf = 0.030σf
        ' and rupture ≈ 0.027σf.
        If bFailPressure Then
            'finite failure pressure (specifically for yield stress material NG18 eq 3.1)
            GetFailurePressure = ((2 * mfFlowStress * (1 - mf_atRatio)) / _
                    (3.14159 * (1 - (mf_atRatio / fBetapRatio))) * fCFactor) * _
                    ((2 * (mfWallThickForm * gfDispToIMPLinear)) / mf_OD) * fcorrection1

        Else
            'rupture (remaining defect depth is zero) NG18 eq 2.2
            GetFailurePressure = (2 * mfFlowStress) / (3.14159 * fBetapRatio) * _
                    fCFactor * ((2 * (mfWallThickForm * gfDispToIMPLinear)) / mf_OD)

        End If

    End Function

    ''' <summary>
    ''' Fills the result labels only in single and fatigue modes; critical mode only enables the
    ''' result commands. It runs before RevertNG18Vars, so it converts internal psi and inches to
    ''' kPa and mm itself when miUnits is 0.
    ''' </summary>
    Private Sub GlobalFormFinalOutputNG18()
        Dim sUnits As String
        Dim gclsFracTab As clsTabFrac

        If gbBatchmode Then

            Exit Sub
        End If

        'enable form elements for result display
        gclsFracTab = FlawCheck2008.gclsFracTab
        gclsFracTab.IsEnabledFracResCmds(True)

        If miFracGeoOpts = 0 Or miFracGeoOpts = 1 Then

            With frmMain
                gclsFracTab.IsEnabledFormResult(True)
                frmMain.lblFracSFUnits.Visible = True
                frmMain.lblFracSFUnits.Enabled = True
                frmMain.lblFracResult.Visible = True
                frmMain.lblFracResult.Enabled = True
                frmMain.lblLkorBrk.Visible = False
                'stress result
                frmMain.lblFracDepth.Text = "Internal Pressure"
                frmMain.lblFracLen.Text = "Failure Pressure"
                frmMain.lblFracSF.Text = "Rupture Above"
                ' The maximum pressure is shown straight from the form value, which is already in
                ' display units.
                frmMain.lblFracDepthRes.Text = Math.Round(mfMaxPressureForm, 1).ToString

                frmMain.lblFracResult.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0)) 'vbBlack

                If miUnits = 0 Then
                    sUnits = "kPa"
                    frmMain.lblFracLenRes.Text = Math.Round(mfNG18FinFailP * PSI_KPA, 1).ToString

                    frmMain.lblFracSFRes.Text = Math.Round(mfNG18RuptureP * PSI_KPA, 1).ToString

                    frmMain.lblFracResult.Text = "The failure is flow stress dependent at lengths less than " & Math.Round(mfNG18DependFail * IN_MM, 2).ToString & " mm"

                Else
                    sUnits = "psi"
                    frmMain.lblFracLenRes.Text = Math.Round(mfNG18FinFailP, 1).ToString

                    frmMain.lblFracSFRes.Text = Math.Round(mfNG18RuptureP, 1).ToString

                    frmMain.lblFracResult.Text = "The failure is flow stress dependent at lengths less than " & Math.Round(mfNG18DependFail, 2).ToString & " in"
                End If

                frmMain.lblFracDepthUnits.Text = sUnits
                frmMain.lblFracLenUnits.Text = sUnits
                frmMain.lblFracSFUnits.Text = sUnits

                frmMain.lblFracMtlVal.Text = msMtlName

            End With
        End If

        gclsFracTab = Nothing


    End Sub

    ''' <summary>
    ''' Converts results back to display units after a calculation. For SI-type unit labels it
    ''' scales the diameter, flow stress, depths, lengths and result pressures; multi-point lengths
    ''' are also doubled while a single flaw length is only converted. Otherwise, only Young's
    ''' modulus and multi-point lengths change.
    ''' </summary>
    Private Sub RevertNG18Vars()
        Dim lNumPts As Integer
        Dim l As Integer
        Dim m As Integer

        'revert back to disp units
        If msUnits.ToLower = "mpa" Or msUnits.ToLower = "kpa" Or msUnits.ToLower = "units = si" Or msUnits.ToLower = "units = metric" Then
            mf_OD = mf_OD * IN_MM
            mfFlowStress = mfFlowStress * PSI_MPA

            lNumPts = md_cLength.GetUpperBound(0)

            For l = 1 To lNumPts Step 1
                md_aDepth(l) = md_aDepth(l) * IN_MM

                If lNumPts = 1 Then
                    'single flaw, length symmetric about z-axis 
                    'define half circumferential profile
                    md_cLength(l) = md_cLength(l) * IN_MM

                ElseIf lNumPts > 1 Then
                    md_cLength(l) = md_cLength(l) * IN_MM * 2

                End If
            Next l


            mfNG18FinFailP = mfNG18FinFailP * PSI_KPA
            mfNG18DependFail = mfNG18DependFail * IN_MM
            mfNG18RuptureP = mfNG18RuptureP * PSI_KPA


            ' The array converted matches what each mode allocated: mfNG182c (1-9) in single and
            ' fatigue modes, and mfNG18FailPCrit (12x12) in critical mode.
            If miFracGeoOpts = 0 Or miFracGeoOpts = 1 Then
                'array index (1-9)
                For l = 1 To 9
                    'flaw length 2c
                    mfNG182c(l) = mfNG182c(l) * IN_MM

                Next l
            ElseIf miFracGeoOpts = 2 Then
                'array index (1-12)
                For l = 1 To 12

                    For m = 1 To 12
                        'crit pressures
                        mfNG18FailPCrit(l, m) = mfNG18FailPCrit(l, m) * PSI_KPA

                    Next m
                Next l
            End If

        Else

            'revert back to disp units
            mf_E = mf_E * 1000
            lNumPts = md_cLength.GetUpperBound(0)

            For l = 1 To lNumPts Step 1
                If lNumPts > 1 Then
                    md_cLength(l) = md_cLength(l) * 2
                End If
            Next l

        End If

    End Sub


    ''' <summary>
    ''' Walks the flaw history until the finite failure pressure at step mfCnt−1 is at or below the
    ''' maximum pressure. It then runs the length search and evaluates rupture and failure pressures
    ''' at that step.
    ''' </summary>
    Private Sub OptGeoFatigueNG18(ByRef lNumPts As Integer, ByRef bContinue As Boolean)
        Dim fMaxDepth As Single

        lNumPts = md_aDepth.GetUpperBound(0)


        'initialize failure pressure larger than liner pressure
        mfCnt = 2
        ReDim mfNG18FailP(1)
        ' Seeded 1 above the maximum pressure so the loop body runs at least once.
        mfNG18FailP(1) = mfMaxPressureForm * gfDispToIMPPress + 1

        'repeat finding mfNG18FailP until failure pressure is less than liner pressure
        fMaxDepth = mfWallThickForm * gfDispToIMPLinear

        ' mfCnt starts at 2, so the first step read is index 1, and the last index the loop can
        ' reach is lNumPts−1. Example: with 5 points and failure at index 3, the loop exits with
        ' mfCnt at 5, the decrement makes it 4, and mfCnt−1 points back at index 3.
        Do While mfNG18FailP(1) > (mfMaxPressureForm * gfDispToIMPPress) And mfCnt <= lNumPts
            mf_atRatio = md_aDepth(mfCnt - 1) / fMaxDepth
            mf_CEq = 2 * md_cLength(mfCnt - 1) * 3.14159 / 8
            mfNG18FailP(1) = GetFailurePressure(True)

            mfCnt = mfCnt + 1
        Loop

        mfCnt = mfCnt - 1
        ' The search overwrites mf_atRatio, mf_CEq and mfNG18FailP, so they are rebuilt below from
        ' the failing step.
        FractureCalcsNG18(bContinue)

        If bContinue = False Then
            Exit Sub
        End If


        fMaxDepth = mfWallThickForm * gfDispToIMPLinear

        mf_atRatio = md_aDepth(mfCnt - 1) / fMaxDepth
        mf_CEq = 2 * md_cLength(mfCnt - 1) * 3.14159 / 8
        mfNG18RuptureP = GetFailurePressure(False)
        mfNG18FinFailP = GetFailurePressure(True)

        If Not gbBatchmode Then
            'results output form
            GlobalFormFinalOutputNG18()

        End If

    End Sub


    ''' <summary>
    ''' Fills the 12-by-12 table described at mfNG18FailPCrit. Rows 11 and 12 repeat the same value
    ''' in every column. Example: column 3 uses a length of 0.15·OD, so mf_CEq = 0.15·OD·3.14159/8.
    ''' </summary>
    Private Sub OptGeoCriticalNG18(ByRef bContinue As Boolean)

        Dim fDepth As Single
        Dim lCritDep As Short
        Dim lSearchRatio As Short
        Dim fAtRatio As Single


        Try


            ReDim mfNG18FailPCrit(12, 12)

            For lSearchRatio = 1 To 12

                ' Reset for each row so every row uses the same column lengths.
                fAtRatio = 0.05

                For lCritDep = 1 To 12

                    If lSearchRatio < 10 Then

                        'global normalized depth
                        fDepth = mf_OD * fAtRatio

                        mf_CEq = fDepth * 3.14159 / 8
                        mf_atRatio = lSearchRatio / 10

                        mfNG18FailPCrit(lSearchRatio, lCritDep) = GetFailurePressure(True)

                    ElseIf lSearchRatio = 10 Then

                        fDepth = mf_OD * fAtRatio

                        mf_CEq = fDepth * 3.14159 / 8
                        mf_atRatio = lSearchRatio / 10

                        ' Row 10 sets a/t to 1.0, but the rupture formula does not use it.
                        mfNG18FailPCrit(lSearchRatio, lCritDep) = GetFailurePressure(False)

                    ElseIf lSearchRatio = 11 Then

                        'stress
                        mfNG18FailPCrit(lSearchRatio, lCritDep) = 2 * mfYS * (mfWallThickForm * gfDispToIMPLinear) / mf_OD 'div

                    ElseIf lSearchRatio = 12 Then

                        'von mises
                        mfNG18FailPCrit(lSearchRatio, lCritDep) = mfYS * (mfWallThickForm * gfDispToIMPLinear) / mf_OD 'div

                    End If


                    fAtRatio = fAtRatio + 0.05
                Next lCritDep
            Next lSearchRatio

            'calculate dependent on length
            mfNG18DependFail = 750 * mfCVN * mf_E * 3.14159 / _
                        (mfCVNArea * (mfFlowStress ^ 2))


            ' In this mode this call only enables the result commands.
            GlobalFormFinalOutputNG18()

        Catch excpt As Exception
            If Not mb_ModLnSec Then
                If Not gbBatchmode Then
                    MessageBox.Show("Error in NG18 Calculations.", "NG18 Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                msBatchQA = "Error in NG18 Calculations."
                bContinue = False
            Else
                'modified ln-secant
                If Not gbBatchmode Then
                    MessageBox.Show("Error in NG18 - Mod. Ln-Secant Calculations.", "NG18 - Mod. Ln-Secant Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                msBatchQA = "Error in NG18 - Mod. Ln-Secant Calculations."
                bContinue = False
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Searches a/t, starting from 0.1 and 0.2 and then stepping by 0.05, for the depth where the
    ''' finite failure pressure of the stored flaw length meets the maximum pressure. It reads and
    ''' writes gclsFracTab directly rather than this object's copies. Steps reverse and halve under
    ''' the same slope rules as FractureCalcsNG18.
    ''' </summary>
    Public Sub FracNG18CritDepth(ByVal bContinue As Boolean)
        Dim dx As Single
        Dim fPmax As Double
        Dim fDeltaUofPa(1) As Single
        Dim fa2() As Single
        Dim fDeltaUofPa_of_r() As Single
        Dim dy() As Single
        Dim dyOVERa As Single
        Dim dfatThickness As Single
        ReDim fa2(1)
        ReDim fDeltaUofPa_of_r(1)
        ReDim dy(1)
        fPmax = gclsFracTab.fMaxPressureForm * gfDispToIMPPress

        Try
            With gclsFracTab
                ReDim .mfNG18FailP(1)
                ReDim .mfNG182c(9)

                'set initial critical length
                mf_CEq = 2 * .md_cLength(1) * 3.14159 / 8

                'finding depth at pmax, VPP, and perhaps critical depth
                'finding radial measurements for the slope at depth until UofP = 0
                fa2(0) = 0.1
                .f_atRatio = 0.1
                mf_atRatio = .f_atRatio
                .mfNG18FailP(0) = GetFailurePressure(True)
                fa2(1) = 0.2
                .f_atRatio = 0.2
                mf_atRatio = .f_atRatio
                .mfNG18FailP(1) = GetFailurePressure(True)
                'Finding radial measurements
                fDeltaUofPa(0) = Math.Abs(.mfNG18FailP(0) - fPmax)
                fDeltaUofPa(1) = Math.Abs(.mfNG18FailP(1) - fPmax)
                'set slope Ua'
                dyOVERa = (.mfNG18FailP(1) - .mfNG18FailP(0)) / (fa2(1) - fa2(0))
                ' A slope of zero or more, meaning pressure does not fall as a/t grows, sends the
                ' search toward shallower flaws with dx = −0.05; otherwise it moves deeper.
                dx = 0.05
                If dyOVERa >= 0 Then
                    dx = -0.05
                End If
                ' The loop below ends when the pressure slope drops to 0.01 or less, a trial comes
                ' within 1 of the maximum pressure, or a/t reaches 0.95.
                fDeltaUofPa_of_r(0) = 0
                fDeltaUofPa_of_r(1) = (fDeltaUofPa(1) - fDeltaUofPa(0)) / (fa2(1) - fa2(0))
                'Do Until UofP slope crosses zero or given a specified resolution


                Do While (Math.Abs(dyOVERa) > 0.01 And Math.Abs(fDeltaUofPa(1)) > 1 And .f_atRatio < 0.95)
                    'set up new measurements along radial line
                    fDeltaUofPa(0) = fDeltaUofPa(1)
                    fa2(0) = fa2(1)
                    .mfNG18FailP(0) = .mfNG18FailP(1)
                    fDeltaUofPa(0) = fDeltaUofPa(1)
                    fDeltaUofPa_of_r(0) = fDeltaUofPa_of_r(1)
                    fa2(1) = fa2(1) + dx
                    .f_atRatio = fa2(1)
                    mf_atRatio = .f_atRatio

                    .mfNG18FailP(1) = GetFailurePressure(True)
                    fDeltaUofPa(1) = Math.Abs(.mfNG18FailP(1) - fPmax)
                    fDeltaUofPa_of_r(1) = (fDeltaUofPa(1) - fDeltaUofPa(0)) / (fa2(1) - fa2(0))
                    dyOVERa = (.mfNG18FailP(1) - .mfNG18FailP(0)) / (fa2(1) - fa2(0))


                    If fDeltaUofPa_of_r(0) = 0 And fDeltaUofPa_of_r(1) = 0 Then
                        'we have converged past or on the curve in The Virtual Pressure-Resistance Diagram (VPP)
                        Exit Do

                    ElseIf (fDeltaUofPa_of_r(0) > 0 And fDeltaUofPa_of_r(1) < 0) Or _
                    (fDeltaUofPa_of_r(0) < 0 And fDeltaUofPa_of_r(1) > 0) Or _
                    (fDeltaUofPa_of_r(0) > 0 And fDeltaUofPa_of_r(1) > 0) And dx > 0 Then
                        'decrease resolution
                        dx = -0.5 * dx

                    End If

                Loop
                dfatThickness = .fWallThickForm * gfDispToIMPLinear
                ' Converts the final a/t to a depth in internal units; a negative a/t from
                ' stepping below zero is clamped to a depth of 0.001.
                .md_aDepth(1) = (.f_atRatio * dfatThickness)
                'forces a negative depth to 0.001

                If .md_aDepth(1) < 0 Then
                    .md_aDepth(1) = 0.001
                End If

                ' The thickness is written back after a round trip through the linear conversion
                ' factors.
                .fWallThickForm = dfatThickness * gfIMPLinearToDisp
            End With

        Catch excpt As Exception
            If Not mb_ModLnSec Then
                If Not gbBatchmode Then
                    MessageBox.Show("Error in NG18 Calculations.", "NG18 Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                msBatchQA = "Error in NG18 Calculations."
                bContinue = False
            Else
                'modified ln-secant
                If Not gbBatchmode Then
                    MessageBox.Show("Error in NG18 - Mod. Ln-Secant Calculations.", "NG18 - Mod. Ln-Secant Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                msBatchQA = "Error in NG18 - Mod. Ln-Secant Calculations."
                bContinue = False
            End If
        End Try

    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Set on the first Dispose call; since the class holds nothing to release, Dispose only
    ''' records that it has run.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Calls the overridable overload with disposing True, then takes the object off the
        ' finalization queue.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region

End Class
