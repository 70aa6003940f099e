' Computes mode-I stress intensity factors for a flaw in a loaded curved shell (pipe).
' CheckFlawTypeLoaded converts the stresses to SI and picks an option routine from the flaw
' orientation, type, location and length codes. Each option routine checks its formulation limits
' and reads a coefficient table from a binary file beside the executable. It then interpolates the
' coefficients and passes them to a CalcKI_ routine. The CalcKI_ routine writes the result into
' shared public fields: mf_KIstressIntense, mf_KIIntenseRes, mfKIpCalc, mfKIsCalc and
' mfKMeanRetard. The caller must fill the public inputs first, and each routine reports a failure
' through its ByRef bContinue flag.
Option Strict Off
Option Explicit On

''' <summary>
''' Holds the inputs and results of one curved-shell stress intensity calculation. Callers fill the
''' public fields, call CheckFlawTypeLoaded, then read the result fields. The flag mbFracture
''' selects the data source throughout: when True, the arrays md_cLength and md_aDepth are used;
''' otherwise the ArrayLists md_alcLength and md_alaDepth are used.
''' </summary>
Public Class clsCalcCSLoaded
    Implements IDisposable

    'Variables passed from other sub-classes (CalcBM & CalcHdBm)
    Private mfMaxMembrane As Single 'Test Values for Maximum Membrane Stress
    Private mfMaxMembrane2 As Single 'Test Values for Maximum Membrane Stress2
    Private mfMaxBending As Single 'Test Values for Maximum Bending Stress
    Private mfMaxBending2 As Single 'Test Values for Maximum Bending Stress2 - Mem2
    ''' <summary>
    ''' Maximum stresses in display units; gfDispToSIStress converts them to SI before use.
    ''' </summary>
    Public mfMaxMembraneFTG As Single
    Public mfMaxMembrane2FTG As Single
    Public mfMaxBendingFTG As Single
    Public mfMaxBending2FTG As Single
    ''' <summary>
    ''' When True, crack sizes come from md_cLength and md_aDepth, and results split into primary
    ''' and secondary parts that are stored per node; when False, they come from the ArrayLists and
    ''' retardation terms may be computed.
    ''' </summary>
    Public mbFracture As Boolean 'expected fracture value
    Public miFlawOrientation As Short 'Flaw Orientation
    Public miFlawType As Short 'flaw type
    Public miCSINOUT As Short 'flaw location
    Public miFlawLen As Short 'flaw length
    Public mfPipeDForm As Single 'formulation pipe diamaeter
    Public mfWallThickForm As Single 'formulation pipe wall thickness
    Public mfPoisson As Single 'poisson ratio
    ''' <summary>
    ''' Crack sizes used in fracture mode, read at index mfCnt - 1.
    ''' </summary>
    Public md_cLength() As Double 'crack length array
    Public md_aDepth() As Double 'crack depth array
    ''' <summary>
    ''' Crack sizes used when mbFracture is False, read at index CInt(mfCnt - 1); they are cleared
    ''' by Dispose.
    ''' </summary>
    Public md_alaDepth As New ArrayList
    Public md_alcLength As New ArrayList
    ''' <summary>
    ''' One-based count of the current crack step; every crack-size lookup subtracts 1 from it.
    ''' </summary>
    Public mfCnt As Single
    Public mf_atRatio As Single 'formulation crack depth
    Public mf_acRatio As Single 'formulation crack length/2
    ''' <summary>
    ''' Result array for the two points (indices 1 and 2; index 0 is unused). Each CalcKI_ routine
    ''' replaces the whole array.
    ''' </summary>
    Public mf_KIstressIntense() As Single
    Public mfFiniteWidth As Single
    Public mf_ktm As Single
    Public mf_ktb As Single
    Public mf_Mkm As Single
    Public mf_Mkb As Single
    Public mf_km As Single
    Public mfSecondMem As Single
    Public mfSecondBend As Single
    Public miLoadType As Short
    Public miNode As Integer
    Public miThreshCalc As Short 'Threshold studies
    Public miChkDK As Short
    Public mfMeanStress As Single
    Public mfPlateWidthForm As Single
    ''' <summary>
    ''' Stress intensity from the retardation mean stresses, indexed like mf_KIstressIntense and
    ''' filled only when mbRetard is True outside fracture mode.
    ''' </summary>
    Public mfKMeanRetard(2) As Single
    Public mbRetard As Boolean
    Public mfRtdMnMem As Single
    Public mfRtdMnBend As Single
    Public mfMembraneStress As Single
    Public mfBendingStress As Single
    Public msBatchQA As String
    Public mbFracCalced As Boolean
    ''' <summary>
    ''' Per-node result grid indexed (miNode, point). CalcKI_Opt1, 4, 5, 6 and 7 replace it with a
    ''' new 3x3 array, so only the current node's row survives; CurvedShellOption11 writes into the
    ''' existing array instead.
    ''' </summary>
    Public mf_KIIntenseRes(,) As Single
    Public mfMbulge As Single
    ''' <summary>
    ''' Primary (KIp) and secondary (KIs) parts of the result at points 1 and 2; their sums are
    ''' stored in mf_KIstressIntense in fracture mode.
    ''' </summary>
    Public mfKIpCalc(2) As Single 'calculated KIp (individual)
    Public mfKIsCalc(2) As Single 'calculated KIs (individual)
    Public mfDKThreshold As Single 'Threshold studies
    ''' <summary>
    ''' Set True by CheckFlawTypeLoaded for flaw cases that it does not compute itself, so the
    ''' caller can detect them.
    ''' </summary>
    Public mbCallCheckFlawType As Boolean

    ''' <summary>
    ''' Entry point of the calculation. It works out the SI stresses, then dispatches to one option
    ''' routine, or sets bContinue False when no branch matches.
    ''' </summary>
    Public Sub CheckFlawTypeLoaded(ByRef bContinue As Boolean)

        ' These conversions run on every call, so the private SI fields always reflect the current
        ' *FTG values.
        mfMaxMembrane = CSng(mfMaxMembraneFTG * gfDispToSIStress)
        mfMaxMembrane2 = CSng(mfMaxMembrane2FTG * gfDispToSIStress)
        mfMaxBending = CSng(mfMaxBendingFTG * gfDispToSIStress)
        mfMaxBending2 = CSng(mfMaxBending2FTG * gfDispToSIStress)
        ' In fracture mode the working stresses are overwritten with the maxima. Outside fracture
        ' mode they keep whatever the caller set.
        If mbFracture = True Then
            mfMembraneStress = mfMaxMembrane
            mfBendingStress = mfMaxBending
        End If

        ' Cleared first so that only the two branches below can leave it True.
        mbCallCheckFlawType = False
        If miFlawOrientation = 1 And miFlawType = 2 Then
            Call CurvedShellOption1(True, bContinue) 'Axial Through Flaw
        ElseIf miFlawOrientation = 2 And miFlawType = 2 Then
            Call CurvedShellOption1(False, bContinue) 'Circumferential Through Flaw
        ElseIf miFlawOrientation = 1 And miFlawType = 1 And miCSINOUT = 1 And miFlawLen = 1 Then
            Call CurvedShellOption4(True, bContinue) 'Axial internal finite Elliptical Flaw
        ElseIf miFlawOrientation = 2 And miFlawType = 1 And miCSINOUT = 1 And miFlawLen = 1 Then
            Call CurvedShellOption5(bContinue) 'Circumferential internal finite Elliptical Flaw
        ElseIf miFlawOrientation = 1 And miFlawType = 1 And miFlawLen = 2 And (miCSINOUT = 1 Or miCSINOUT = 2) Then
            Call CurvedShellOption6(True, bContinue) 'Axial -inside and outside- Long Circumferential Flaw
        ElseIf miFlawOrientation = 2 And miFlawType = 1 And miCSINOUT = 1 And miFlawLen = 2 Then
            Call CurvedShellOption6(False, bContinue) 'Circumferential internal long Circumferential Flaw
        ElseIf miFlawOrientation = 1 And miFlawType = 1 And miCSINOUT = 2 And miFlawLen = 1 Then
            Call CurvedShellOption4(False, bContinue) 'Axial outside finite Elliptical Flaw
        ElseIf miFlawOrientation = 2 And miFlawType = 1 And miCSINOUT = 2 And miFlawLen = 1 Then
            ' The circumferential outside finite flaw is not calculated here; only the flag is
            ' raised and bContinue is left unchanged.
            mbCallCheckFlawType = True
        ElseIf miFlawOrientation = 2 And miFlawType = 1 And miCSINOUT = 2 And miFlawLen = 2 Then
            Call CurvedShellOption11()
        ElseIf miFlawType = 3 Then
            mbCallCheckFlawType = True
        Else
            ' Any unlisted code combination stops the run, for example orientation 2 with type 1,
            ' location 2 and a length code other than 1 or 2.
            bContinue = False
        End If

    End Sub

    ''' <summary>
    ''' Through-flaw path: compute the shell parameter lambda and r/t, check the limits, then read,
    ''' bracket and bilinearly interpolate the M1/M2 tables. The four interpolated factors are
    ''' combined into two pairs and passed to CalcKI_Opt1.
    ''' </summary>
    Private Sub CurvedShellOption1(ByRef bAxial As Boolean, ByRef bContinue As Boolean) 'Through Flaw

        Dim bEllip As Boolean
        Dim fCsTableVals(,,) As Single = New Single(0, 0, 0) {}
        Dim fInter_Row_Col(2) As Single
        Dim fInter_Table(2) As Single
        Dim fMPressureLoad(4) As Single
        Dim fMmRadPressure(4) As Single
        Dim f_atRatio As Single
        Dim f_acRatio As Single
        Dim f_atLower As Single
        Dim f_atUpper As Single
        Dim f_acLower As Single
        Dim f_acUpper As Single
        Dim fInnerRadius As Single
        Dim f_atToacRatio As Single
        Dim fLambda As Single
        Dim strFracType As String
        Dim fLambdaMax As Single
        Dim fRadThickRatio As Single

        ' Computes (diameter − thickness)/2 in SI units, the radius that the limit message reports
        ' as the mean radius. Example: D=1000 and t=10 give 495, so r/t = 49.5.
        fInnerRadius = (mfPipeDForm * gfDispToSILinear - mfWallThickForm * gfDispToSILinear) / 2
        fRadThickRatio = fInnerRadius / (mfWallThickForm * gfDispToSILinear)

        ' lambda = (12(1−ν²))^0.25 · c / √(R·t). Example: with ν=0.3 the first factor is
        ' 10.92^0.25 ≈ 1.818; with c=50, R=495 and t=10, √4950 ≈ 70.36, so lambda ≈ 1.818 × 0.711
        ' ≈ 1.29.
        If mbFracture = True Then
            fLambda = Math.Pow(12 * (1 - (mfPoisson ^ 2)), 0.25) * (md_cLength(mfCnt - 1) / Math.Pow(fInnerRadius * (mfWallThickForm * gfDispToSILinear), 0.5))
        Else
            fLambda = Math.Pow(12 * (1 - (mfPoisson ^ 2)), 0.25) * (md_alcLength.Item(CInt(mfCnt - 1)) / Math.Pow(fInnerRadius * (mfWallThickForm * gfDispToSILinear), 0.5))
        End If

        ' The axial and circumferential tables cover lambda up to 12.211 and 15.143 respectively.
        ' Both share the r/t range of 5 to 100.
        If (bAxial And (fLambda < 0 Or fLambda > 12.211 Or fRadThickRatio < 5 Or fRadThickRatio > 100)) Or (Not bAxial And (fLambda < 0 Or fLambda > 15.143 Or fRadThickRatio < 5 Or fRadThickRatio > 100)) Then
            If bAxial = True Then
                strFracType = "Axial"
                fLambdaMax = 12.211
            Else
                strFracType = "Circumferential"
                fLambdaMax = 15.143
            End If

            If gbBatchmode = False Then
                MessageBox.Show(strFracType & " Through Flaw in a Curved Shell - LOAD FACTOR (Mm, Mb) formulation limits exceeded for one of the following parameters:" & vbCr & _
                                "     Lambda (L) = " & fLambda & "   (0 <= L <= " & fLambdaMax & ") ; or " & vbCr & "     Mean Radius / Thickness = " & fRadThickRatio & "   (5 <= r/t <= 100) ", "Formulation Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' On a limit failure the routine records the batch QA text, clears mbFracCalced and
            ' stops, leaving the earlier result fields untouched.
            msBatchQA = "BatchError - Formulation limits exceeded"
            mbFracCalced = False
            bContinue = False
            Exit Sub
        End If

        ' The three calls must run in this order: the table fills fCsTableVals, the selector fills
        ' the bracket indices and bounds, and the interpolator reads both.
        Call ReadTableM1_M2(bAxial, fCsTableVals)

        ' The locals are passed by position. fInter_Table receives the lambda rows, fInter_Row_Col
        ' the r/t columns, the f_ac pair the r/t bounds and the f_at pair the lambda bounds.
        Call M1M2_RowColSelect(bAxial, fRadThickRatio, fLambda, fCsTableVals, fInter_Table, fInter_Row_Col, f_acLower, f_acUpper, f_atLower, f_atUpper)

        Call Intepolate_M1M2(fMPressureLoad, fCsTableVals, fLambda, fRadThickRatio, fInter_Table, fInter_Row_Col, f_acLower, f_acUpper, f_atLower, f_atUpper)

        Call CalcRadPressure(fMmRadPressure, fMPressureLoad)

        Call CalcKI_Opt1(bAxial, fMmRadPressure, fInnerRadius, bContinue)

    End Sub

    ''' <summary>
    ''' Finite elliptical surface flaw handled with the option-4 table (bOpt4 True) or the option-8
    ''' table (False). It redirects to the long-flaw routine when the flaw is wide relative to the
    ''' plate; otherwise it checks the limits and interpolates in a/t, a/c and t/ri before calling
    ''' CalcKI_Opt4.
    ''' </summary>
    Public Sub CurvedShellOption4(ByRef bOpt4 As Boolean, ByRef bContinue As Boolean)

        Dim f_at As Single
        Dim f_ac As Single
        Dim fCSTableVals(,,) As Single = New Single(0, 0, 0) {}
        Dim fInnerRadius As Single
        Dim fRatiotToR As Single
        Dim fInter_Table(2) As Single
        Dim fInter_Row(2) As Single
        Dim f_atLower As Single
        Dim f_atUpper As Single
        Dim f_acLower As Single
        Dim f_acUpper As Single
        Dim fMmd() As Single
        Dim fMbd() As Single
        Dim fMms() As Single
        Dim fMbs() As Single
        Dim iOption As Short
        Dim fTwocW As Single

        f_at = mf_atRatio
        f_ac = mf_acRatio
        fMmd = New Single(0) {}
        fMbd = New Single(0) {}
        fMms = New Single(0) {}
        fMbs = New Single(0) {}
        Call SetVars(fInnerRadius, fRatiotToR, fTwocW)
        ' When 2c/W exceeds 0.15, the flaw is treated as long. miFlawLen is set to 2 on the shared
        ' field, so later dispatches also take the long path. The redirect always uses the axial
        ' variant, whatever bOpt4 is.
        If fTwocW > 0.15 Then
            miFlawLen = 2
            Call CurvedShellOption6(True, bContinue)
            Exit Sub
        End If
        ' t/ri is rounded to 5 decimals so that a value that lands just beside 0.1 or 0.25 through
        ' float error still passes. Example: ri=80 and t=20 give exactly 0.25, which is accepted.
        If (f_at < 0 Or f_at > 0.8 Or f_ac < 0.05 Or f_ac > 1.0 Or Math.Round(fRatiotToR, 5) < 0.1 Or Math.Round(fRatiotToR, 5) > 0.25) Then
            If gbBatchmode = False Then
                MessageBox.Show("Axial Internal Surface Flaw in a Curved Shell - Formulation limits exceeded for one of the following parameters:" & vbCr & _
                                "     depth / thickness = " & Math.Round(f_at, 3).ToString & "   (0 <= a/t <= 0.8) ; or " & vbCr & "     depth / length = " & Math.Round(f_ac, 3).ToString & "   (0.05 <= a/c <= 1) ; or " & vbCr & "     thickness / internal radius = " & Math.Round(fRatiotToR, 3).ToString & "   (0.1 <= t/ri <= 0.25) ", "Formulation Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            msBatchQA = "BatchError - Formulation limits exceeded"
            mbFracCalced = False
            bContinue = False
            Exit Sub
        End If
        ' The table is read for this variant, then bracketed. The selector fills fInter_Table with
        ' the a/t rows and fInter_Row with the a/c table pair, and the interpolator receives them
        ' in that same order.
        Call ReadTableM4_M8(bOpt4, fCSTableVals)

        Call M4M8_RowColSelect(fCSTableVals, fInter_Table, fInter_Row, f_atLower, f_atUpper, f_acLower, f_acUpper)
        If bOpt4 = True Then
            iOption = 4
        Else
            iOption = 8
        End If
        ' The option number chooses the upper t/ri bound of the last interpolation step: 0.25 for
        ' 4 and 8.
        Call Intepolate_M4M5M8(iOption, fCSTableVals, fInter_Table, fInter_Row, f_atLower, f_atUpper, f_acLower, f_acUpper, fMmd, fMbd, fMms, fMbs, fRatiotToR)

        Call CalcKI_Opt4(fMmd, fMbd, fMms, fMbs)

    End Sub

    ''' <summary>
    ''' Computes the inner radius as D/2 − t, the ratio t/ri, and 2c/W from the current crack
    ''' length, all in SI units. Example: D=200 and t=20 give ri=80 and t/ri=0.25.
    ''' </summary>
    Private Sub SetVars(ByRef fInnerRadius As Single, ByRef ftIRad As Single, ByRef fTwocW As Single)
        fInnerRadius = (mfPipeDForm * gfDispToSILinear / 2) - (mfWallThickForm * gfDispToSILinear)
        ftIRad = (mfWallThickForm * gfDispToSILinear) / fInnerRadius
        If mbFracture = True Then
            fTwocW = (2 * md_cLength(mfCnt - 1)) / (mfPlateWidthForm * gfDispToSILinear)
        Else
            fTwocW = 2 * md_alcLength.Item(CInt(mfCnt - 1)) / (mfPlateWidthForm * gfDispToSILinear)
        End If
        ' The bulging and finite-width factors are set to 1 here, so every routine that calls
        ' SetVars uses no correction for them.
        mfMbulge = 1
        mfFiniteWidth = 1
    End Sub

    ''' <summary>
    ''' Circumferential internal finite elliptical flaw. It follows the same steps as option 4, but
    ''' with its own four-table block, a/c from 0.1 and t/ri at most 0.2.
    ''' </summary>
    Public Sub CurvedShellOption5(ByRef bContinue As Boolean)

        Dim f_at As Single
        Dim f_ac As Single
        Dim fCSTableVals(,,) As Single = New Single(0, 0, 0) {}
        Dim fInnerRadius As Single
        Dim f_atToacRatio As Single
        Dim fInter_Table(2) As Single
        Dim fInter_Row(2) As Single
        Dim f_atLower As Single
        Dim f_atUpper As Single
        Dim f_acLower As Single
        Dim f_acUpper As Single
        Dim fMmd() As Single
        Dim fMbd() As Single
        Dim fMms() As Single
        Dim fMbs() As Single
        Dim fRatiotToR As Single
        Dim fTwocW As Single

        f_at = mf_atRatio
        f_ac = mf_acRatio
        fMmd = New Single(0) {}
        fMbd = New Single(0) {}
        fMms = New Single(0) {}
        fMbs = New Single(0) {}

        Call SetVars(fInnerRadius, fRatiotToR, fTwocW)
        ' The a/c minimum of 0.1 matters later: M5_RowColSelect has no branch below 0.1 and relies
        ' on this check.
        If (f_at < 0 Or f_at > 0.8 Or f_ac < 0.1 Or f_ac > 1.0 Or Math.Round(fRatiotToR, 5) < 0.1 Or Math.Round(fRatiotToR, 5) > 0.2) Then
            If gbBatchmode = False Then
                Dim strMessage As String = "Circumferential Internal Surface Flaw in a Curved Shell - Formulation limits exceeded for one of the following parameters:" & vbCr & _
                                "     depth / thickness = " & f_at & "   (0 <= a/t <= 0.8) : or " & vbCr & "     depth / length = " & f_ac & "   (0.1 <= a/c <= 1) : or " & vbCr & "     thickness / internal radius = " & fRatiotToR & "   (0.1 <= t/ri <= 0.2) "
                MessageBox.Show(strMessage, "Formulation Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            msBatchQA = "BatchError - Formulation limits exceeded"
            mbFracCalced = False
            bContinue = False
            Exit Sub
        End If
        Call ReadTableM5(fCSTableVals)

        ' The a/t rows go into fInter_Table and the a/c table pair into fInter_Row, as in option
        ' 4.
        Call M5_RowColSelect(fCSTableVals, fInter_Table, fInter_Row, f_atLower, f_atUpper, f_acLower, f_acUpper)

        Call Intepolate_M4M5M8(5, fCSTableVals, fInter_Table, fInter_Row, f_atLower, f_atUpper, f_acLower, f_acUpper, fMmd, fMbd, fMms, fMbs, fRatiotToR)

        Call CalcKI_Opt5(fMmd, fMbd, fMms, fMbs, fInnerRadius)

    End Sub

    ''' <summary>
    ''' Long surface flaw, axial (table M6) or circumferential (table M7). It interpolates only in
    ''' a/t and t/ri, so a/c is neither read nor checked.
    ''' </summary>
    Public Sub CurvedShellOption6(ByRef bAxial As Boolean, ByRef bContinue As Boolean) 'for 1- and 2-sided flaws

        Dim f_at As Single
        Dim f_ac As Single
        Dim fCSTableVals(,,) As Single = New Single(0, 0, 0) {}
        Dim fInnerRadius As Single
        Dim fInter_Row(2) As Single
        Dim f_atLower As Single
        Dim f_atUpper As Single
        Dim fMmd() As Single
        Dim fMbd() As Single
        Dim iOption As Short
        Dim fFraction As Single
        Dim strFracType As String
        Dim fTwocW As Single
        Dim fRadThickRatio As Single

        f_at = mf_atRatio
        fMmd = New Single(0) {}
        fMbd = New Single(0) {}

        Call SetVars(fInnerRadius, fRadThickRatio, fTwocW)
        ' fFraction is both the upper t/ri limit and the value named in the message: 0.25 for
        ' axial and 0.2 for circumferential.
        If bAxial = True Then
            fFraction = 0.25
            strFracType = "Axial"
        Else
            fFraction = 0.2
            strFracType = "Circumferential"
        End If
        ' fRadThickRatio holds t/ri from SetVars, despite its name.
        If f_at < 0 Or f_at > 0.8 Or Math.Round(fRadThickRatio, 5) < 0.1 Or Math.Round(fRadThickRatio, 5) > fFraction Then
            If gbBatchmode = False Then
                MessageBox.Show(strFracType & " Long Surface Flaw in a Curved Shell - Formulation limits exceeded for one of the following parameters:" & vbCr & _
                                "     depth / thickness = " & Math.Round(f_at, 3).ToString & "   (0 <= a/t <= 0.8) ; or " & vbCr & "     thickness / internal radius = " & fRadThickRatio.ToString("0.00E+00") & "   (0.1 <= t/ri <= " & fFraction & ") ", "Formulation Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            msBatchQA = "BatchError - Formulation limits exceeded"
            mbFracCalced = False
            bContinue = False
            Exit Sub
        End If
        Call ReadTableM6_M7(bAxial, fCSTableVals)

        Call M6_M7RowColSelect(fCSTableVals, fInter_Row, f_atLower, f_atUpper)

        ' The option number sets the t/ri bound used by Intepolate_M6M7, and each direction uses
        ' its own KI routine.
        If bAxial = True Then
            Call Intepolate_M6M7(6, fMmd, fMbd, fRadThickRatio, fInter_Row, fCSTableVals, f_atUpper, f_atLower)
            Call CalcKI_Opt6(fMmd, fMbd)
        Else
            Call Intepolate_M6M7(7, fMmd, fMbd, fRadThickRatio, fInter_Row, fCSTableVals, f_atUpper, f_atLower)
            Call CalcKI_Opt7(fMmd, fMbd, fInnerRadius)
        End If

    End Sub

    ''' <summary>
    ''' Circumferential outside long flaw, computed in closed form without tables or limit checks.
    ''' Only point 2 receives a value, and the geometry factor f8Ratio stands in for the table
    ''' coefficients.
    ''' </summary>
    Sub CurvedShellOption11()

        Dim fInnerRadius As Single
        Dim fKIressure() As Single
        Dim fKIIResult(,) As Single
        Dim fWallThick As Single
        Dim fRadThickRatio As Single
        Dim fatcRatio As Single
        Dim f8Ratio As Single
        Dim fKIsum As Single
        Dim fSSintense As Single

        fWallThick = mfWallThickForm * gfDispToSILinear
        ' Both assignments are replaced at once; fKIressure becomes a fresh three-element array,
        ' so the previous results are not carried over.
        fKIressure = mf_KIstressIntense
        ' fKIIResult refers to the existing mf_KIIntenseRes array, so that array must already
        ' exist with a row at miNode.
        fKIIResult = mf_KIIntenseRes
        fKIressure = New Single(2) {}
        fInnerRadius = (mfPipeDForm * gfDispToSILinear / 2) - fWallThick
        mfMbulge = 1 : mfFiniteWidth = 1

        ' The ratio of inner to outer radius, 2·ri/D. Example: D=200 and t=10 give ri=90, so the
        ' ratio is 0.9.
        fRadThickRatio = (fInnerRadius * 2) / (mfPipeDForm * gfDispToSILinear)
        If mbFracture = True Then
            fatcRatio = md_aDepth(mfCnt - 1) / fWallThick
        Else
            fatcRatio = md_alaDepth.Item(CInt(mfCnt - 1)) / fWallThick
        End If
        ' Example with radius ratio r=0.9 and a/t=0.5: the first factor is 0.19/(0.9025−0.81) ≈
        ' 2.054. In the bracket, 0.05/0.95 ≈ 0.0526 multiplies 4 + 0.972/0.05 = 23.44, giving 0.8
        ' + 1.234 = 2.034. Raised to −0.5 that is ≈ 0.701, so f8Ratio ≈ 1.44.
        f8Ratio = (1 - fRadThickRatio ^ 2) / (((1 - (1 - fRadThickRatio) * fatcRatio) ^ 2) - fRadThickRatio ^ 2) * (0.8 + ((1 - fRadThickRatio) * fatcRatio) / (1 - (1 - fRadThickRatio) * fatcRatio) * (4 + ((1.08 * fRadThickRatio) / ((1 - fRadThickRatio) * (1 - fatcRatio))))) ^ (-0.5)

        ' Membrane and bending stresses are summed and both take the membrane factors ktm·Mkm;
        ' mf_ktb and mf_Mkb are not used in this option.
        fSSintense = mfMembraneStress + mfBendingStress
        ' The secondary stresses are converted from display units here. The primary stresses were
        ' already converted by CheckFlawTypeLoaded.
        fKIsum = mfSecondMem * gfDispToSIStress + mfSecondBend * gfDispToSIStress

        ' Point 1 is defined as zero, including its primary and secondary parts.
        fKIressure(1) = 0 : mfKIpCalc(1) = 0 : mfKIsCalc(1) = 0
        If mbFracture = False Then
            ' Outside fracture mode the crack depth comes from md_alaDepth and only the total is
            ' stored; no per-node row is written.
            fKIressure(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * f8Ratio * fSSintense)) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            If mbRetard = True Then
                Dim fRtdMem As Single
                fRtdMem = mfRtdMnMem * gfDispToSIStress
                mfKMeanRetard(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * f8Ratio * fRtdMem)) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            End If
        Else
            ' In fracture mode the primary part carries the bulging and width factors and the
            ' secondary part does not. Their sum goes into both the point array and the node row.
            mfKIpCalc(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * f8Ratio * fSSintense) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(2) = (f8Ratio * fKIsum) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIressure(2) = mfKIpCalc(2) + mfKIsCalc(2)
            fKIIResult(miNode, 1) = fKIressure(1)
            fKIIResult(miNode, 2) = fKIressure(2)
        End If

        mf_KIstressIntense = fKIressure
        mf_KIIntenseRes = fKIIResult

    End Sub

    ''' <summary>
    ''' Brackets lambda between two table rows and r/t between two columns. It returns the row and
    ''' column indices and the corresponding bounds for Intepolate_M1M2.
    ''' </summary>
    Sub M1M2_RowColSelect(ByRef bAxial As Boolean, ByRef fRadThickRatio As Single, ByRef fLambda As Single, ByRef fCSTableVals(,,) As Single, ByRef fInterpolation_Row() As Single, ByRef fInterpolation_Col() As Single, ByRef frBLower As Single, ByRef frBUpper As Single, ByRef fLambdaLower As Single, ByRef fLambdaUpper As Single)

        Dim iMaxRow As Short

        If bAxial = True Then
            ' These row counts must match the ones ReadTableM1_M2 uses to size and read the table.
            iMaxRow = 31
        Else
            iMaxRow = 37
        End If

        ' Scans the lambda values in column 1 of table 1 and takes the first row whose value
        ' exceeds lambda. If no row does, the outputs keep the values they came in with.
        For i As Short = 2 To iMaxRow
            If fCSTableVals(1, i, 1) > fLambda Then
                fInterpolation_Row(1) = i - 1
                fInterpolation_Row(2) = i
                fLambdaLower = fCSTableVals(1, i - 1, 1)
                fLambdaUpper = fCSTableVals(1, i, 1)
                Exit For
            End If
        Next

        ' Columns 2 to 6 correspond to r/t values of 5, 10, 20, 50 and 100. Example: r/t = 49.5
        ' falls in the "> 20" branch and selects columns 4 and 5 with bounds 20 and 50. A value of
        ' exactly 50 also uses 20 to 50.
        If fRadThickRatio > 50 And fRadThickRatio <= 100 Then  'rb between 50 and 100
            fInterpolation_Col(1) = 5
            fInterpolation_Col(2) = 6
            frBLower = 50
            frBUpper = 100
        ElseIf fRadThickRatio > 20 Then 'rb between 20 and 50
            fInterpolation_Col(1) = 4
            fInterpolation_Col(2) = 5
            frBLower = 20
            frBUpper = 50
        ElseIf fRadThickRatio > 10 Then 'rb between 10 and 20
            fInterpolation_Col(1) = 3
            fInterpolation_Col(2) = 4
            frBLower = 10
            frBUpper = 20
        Else                            'rb between 5 and 10
            fInterpolation_Col(1) = 2 : fInterpolation_Col(2) = 3
            frBLower = 5 : frBUpper = 10
        End If

    End Sub

    ''' <summary>
    ''' Brackets a/t between two rows of the first table and a/c between two adjacent tables of the
    ''' option 4/8 block. Tables 1 to 5 hold a/c values of 1, 0.4, 0.2, 0.1 and 0.05, so the higher
    ''' table index is the lower a/c.
    ''' </summary>
    Sub M4M8_RowColSelect(ByRef fCSTableVals(,,) As Single, ByRef fInterpolation_Row() As Single, ByRef fInterpolation_Table() As Single, ByRef f_atLower As Single, ByRef f_atUpper As Single, ByRef f_acLower As Single, ByRef f_acUpper As Single)

        Dim f_at As Single
        Dim f_ac As Single

        f_at = mf_atRatio
        f_ac = mf_acRatio
        ' Uses the first row (2 to 5) whose tabulated a/t is at least a/t; an exact match
        ' therefore becomes the upper bound. If none qualifies, the outputs are left as they came
        ' in.
        For iCtr As Short = 2 To 5
            If fCSTableVals(1, iCtr, 1) >= f_at Then
                fInterpolation_Row(1) = iCtr - 1
                fInterpolation_Row(2) = iCtr
                f_atLower = fCSTableVals(1, iCtr - 1, 1)
                f_atUpper = fCSTableVals(1, iCtr, 1)
                Exit For
            End If
        Next

        ' Example: a/c = 0.3 selects tables 3 and 2 with bounds 0.2 and 0.4. Element (1) always
        ' holds the lower-a/c table, which Get32MVals reads last.
        If f_ac > 0.4 And f_at <= 1 Then
            fInterpolation_Table(1) = 2 : fInterpolation_Table(2) = 1
            f_acLower = 0.4 : f_acUpper = 1
        ElseIf f_ac > 0.2 Then
            fInterpolation_Table(1) = 3 : fInterpolation_Table(2) = 2
            f_acLower = 0.2 : f_acUpper = 0.4
        ElseIf f_ac > 0.1 Then
            fInterpolation_Table(1) = 4 : fInterpolation_Table(2) = 3
            f_acLower = 0.1 : f_acUpper = 0.2
        Else
            fInterpolation_Table(1) = 5 : fInterpolation_Table(2) = 4
            f_acLower = 0.05 : f_acUpper = 0.1
        End If

    End Sub

    ''' <summary>
    ''' Works like M4M8_RowColSelect for the four-table option-5 block, whose tables hold a/c values
    ''' of 1, 0.5, 0.2 and 0.1.
    ''' </summary>
    Sub M5_RowColSelect(ByRef fCSTableVals(,,) As Single, ByRef fInterpolation_Row() As Single, ByRef fInterpolation_Table() As Single, ByRef f_atLower As Single, ByRef f_atUpper As Single, ByRef f_acLower As Single, ByRef f_acUpper As Single)

        Dim f_at As Single
        Dim f_ac As Single

        f_at = mf_atRatio
        f_ac = mf_acRatio
        For iCtr As Short = 2 To 5
            If fCSTableVals(1, iCtr, 1) >= f_at Then
                fInterpolation_Row(1) = iCtr - 1
                fInterpolation_Row(2) = iCtr
                f_atLower = fCSTableVals(1, iCtr - 1, 1)
                f_atUpper = fCSTableVals(1, iCtr, 1)
                Exit For
            End If
        Next

        ' The three branches cover a/c from 0.1 upward; CurvedShellOption5 rejects anything below
        ' 0.1 before this point.
        If f_ac > 0.5 And f_at <= 1 Then
            fInterpolation_Table(1) = 2 : fInterpolation_Table(2) = 1
            f_acLower = 0.5 : f_acUpper = 1
        ElseIf f_ac >= 0.2 Then
            fInterpolation_Table(1) = 3 : fInterpolation_Table(2) = 2
            f_acLower = 0.2 : f_acUpper = 0.5
        ElseIf f_ac >= 0.1 Then
            fInterpolation_Table(1) = 4 : fInterpolation_Table(2) = 3
            f_acLower = 0.1 : f_acUpper = 0.2
        End If

    End Sub

    ''' <summary>
    ''' Brackets only a/t within the single long-flaw table; its first column holds the a/t values.
    ''' </summary>
    Sub M6_M7RowColSelect(ByRef fCSTableVals(,,) As Single, ByRef fInterpolation_Row() As Single, ByRef f_atLower As Single, ByRef f_atUpper As Single)

        Dim f_at As Single

        f_at = mf_atRatio

        For iCtr As Short = 2 To 5
            If fCSTableVals(1, iCtr, 1) >= f_at Then
                fInterpolation_Row(1) = iCtr - 1
                fInterpolation_Row(2) = iCtr
                f_atLower = fCSTableVals(1, iCtr - 1, 1)
                f_atUpper = fCSTableVals(1, iCtr, 1)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Bilinear interpolation for each of the four M1/M2 tables. It first interpolates in r/t along
    ''' both bracketing lambda rows, then in lambda between the two results, and writes
    ''' fMPressureLoad(1..4).
    ''' </summary>
    Sub Intepolate_M1M2(ByRef fMPressureLoad() As Single, ByRef fCSTableVals(,,) As Single, ByRef fLambda As Single, ByRef fRadThickRatio As Single, ByRef fInterpolation_Row() As Single, ByRef fInterpolation_Col() As Single, ByRef frBLower As Single, ByRef frBUpper As Single, ByRef fLambdaLower As Single, ByRef fLambdaUpper As Single)

        Dim fCSKRad1() As Single
        Dim fCSKRad2() As Single
        Dim fCSradLoad1() As Single

        fCSKRad1 = New Single(2) {}
        fCSKRad2 = New Single(2) {}
        fCSradLoad1 = New Single(2) {}

        For iCtr As Short = 1 To 4
            fCSKRad1(1) = fCSTableVals(iCtr, fInterpolation_Row(1), fInterpolation_Col(1))
            fCSKRad2(1) = fCSTableVals(iCtr, fInterpolation_Row(1), fInterpolation_Col(2))
            fCSKRad1(2) = fCSTableVals(iCtr, fInterpolation_Row(2), fInterpolation_Col(1))
            fCSKRad2(2) = fCSTableVals(iCtr, fInterpolation_Row(2), fInterpolation_Col(2))
            ' Linear form v_hi − (x_hi − x)(v_hi − v_lo)/(x_hi − x_lo). Example: r/t = 49.5
            ' between 20 and 50 gives a weight of 0.5/30 ≈ 0.017, so the result is almost the 50
            ' column.
            fCSradLoad1(1) = fCSKRad2(1) - (frBUpper - fRadThickRatio) * (fCSKRad2(1) - fCSKRad1(1)) / (frBUpper - frBLower)
            fCSradLoad1(2) = fCSKRad2(2) - (frBUpper - fRadThickRatio) * (fCSKRad2(2) - fCSKRad1(2)) / (frBUpper - frBLower)
            fMPressureLoad(iCtr) = fCSradLoad1(2) - (fLambdaUpper - fLambda) * (fCSradLoad1(2) - fCSradLoad1(1)) / (fLambdaUpper - fLambdaLower)
        Next

    End Sub

    ''' <summary>
    ''' Combines the four table values into two pairs: entries 1 and 3 are differences and entries 2
    ''' and 4 are sums. The CalcKI_Opt1 routine treats 1/3 as point 1 and 2/4 as point 2.
    ''' </summary>
    Sub CalcRadPressure(ByRef fMmRadPressure() As Single, ByRef fMPressureLoad() As Single)

        fMmRadPressure(1) = fMPressureLoad(1) - fMPressureLoad(2)
        fMmRadPressure(2) = fMPressureLoad(1) + fMPressureLoad(2)
        fMmRadPressure(3) = fMPressureLoad(3) - fMPressureLoad(4)
        fMmRadPressure(4) = fMPressureLoad(3) + fMPressureLoad(4)

    End Sub

    ''' <summary>
    ''' Reduces the 32 bracketing table values to one Mmd, Mbd, Mms and Mbs each. It interpolates in
    ''' a/t, then a/c, then t/ri. The results end in element 1 of each array, which is the element
    ''' the CalcKI_ routines read.
    ''' </summary>
    Sub Intepolate_M4M5M8(ByRef iOption As Short, ByRef fCSTableVals(,,) As Single, ByRef fInterpolation_Row() As Single, ByRef fInterpolation_Table() As Single, ByRef f_atLower As Single, ByRef f_atUpper As Single, ByRef f_acLower As Single, ByRef f_acUpper As Single, ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fMms() As Single, ByRef fMbs() As Single, ByRef ftIRad As Single)

        Dim fMVals() As Single = New Single(0) {}

        fMmd = New Single(4) {}
        fMbd = New Single(4) {}
        fMms = New Single(4) {}
        fMbs = New Single(4) {}

        Call Get32MVals(fCSTableVals, fInterpolation_Table, fInterpolation_Row, fMVals)

        Call Interpolate1_M4M5M8(fMVals, fMmd, fMbd, fMms, fMbs, f_atUpper, f_atLower)

        Call Interpolate2_M4M5M8(fMVals, fMmd, fMbd, fMms, fMbs, f_acUpper, f_acLower)

        Call Interpolate3_M4M5M8(iOption, fMVals, fMmd, fMbd, fMms, fMbs, ftIRad)

    End Sub

    ''' <summary>
    ''' Copies columns 2 to 9 of two rows in two tables into fMVals(1..32). Values are grouped by
    ''' table (16 each), then by row (8 each), so the lower a/t row of the higher a/c table fills 1
    ''' to 8.
    ''' </summary>
    Private Sub Get32MVals(ByRef fCSTableVals(,,) As Single, ByRef fInterpolation_Table() As Single, ByRef fInterpolation_Row() As Single, ByRef fMVals() As Single)

        Dim iCtr1 As Short
        Dim iCtr2 As Short
        Dim iCtr3 As Short
        Dim iCount As Short

        fMVals = New Single(32) {}

        iCount = 0
        ' The loop runs from element (2) to element (1), so the higher a/c table, which has the
        ' smaller index, comes first.
        For iCtr1 = fInterpolation_Table(2) To fInterpolation_Table(1)
            For iCtr2 = fInterpolation_Row(1) To fInterpolation_Row(2)
                For iCtr3 = 2 To 9
                    iCount = iCount + 1
                    fMVals(iCount) = fCSTableVals(iCtr1, iCtr2, iCtr3)
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Interpolates in a/t between the two rows of each table. It writes four values to each array
    ''' in this order: (higher a/c, t/ri 0.1), (higher a/c, upper t/ri), (lower a/c, t/ri 0.1),
    ''' (lower a/c, upper t/ri).
    ''' </summary>
    Private Sub Interpolate1_M4M5M8(ByRef fMVals() As Single, ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fMms() As Single, ByRef fMbs() As Single, ByRef f_atUpper As Single, ByRef f_atLower As Single)

        Dim f_at As Single
        Dim iCounter As Short
        Dim iCount As Short
        Dim iCtr As Short
        Dim iCtr1 As Short

        f_at = mf_atRatio
        iCtr1 = 0
        iCount = 0
        iCounter = 1
        ' iCounter starts each table block (1, then 17). The inner loop visits offsets +0 and +4,
        ' which are the two groups of four coefficients within a row.
        For iCtr = 1 To 2
            For iCtr1 = iCounter To iCounter + 4 Step 4
                iCount = iCount + 1
                ' The upper a/t row sits 8 positions after the lower one within the same table
                ' block, hence the + 4 * 2.
                fMmd(iCount) = fMVals(iCtr1 + (4 * 2)) - ((f_atUpper - f_at) * (fMVals(iCtr1 + (4 * 2)) - fMVals(iCtr1))) / (f_atUpper - f_atLower)
                fMbd(iCount) = fMVals(iCtr1 + 1 + (4 * 2)) - ((f_atUpper - f_at) * (fMVals(iCtr1 + 1 + (4 * 2)) - fMVals(iCtr1 + 1))) / (f_atUpper - f_atLower)
                fMms(iCount) = fMVals(iCtr1 + 2 + (4 * 2)) - ((f_atUpper - f_at) * (fMVals(iCtr1 + 2 + (4 * 2)) - fMVals(iCtr1 + 2))) / (f_atUpper - f_atLower)
                fMbs(iCount) = fMVals(iCtr1 + 3 + (4 * 2)) - ((f_atUpper - f_at) * (fMVals(iCtr1 + 3 + (4 * 2)) - fMVals(iCtr1 + 3))) / (f_atUpper - f_atLower)
            Next
            iCounter = iCounter + 16
        Next

    End Sub

    ''' <summary>
    ''' Interpolates in a/c. Entries 1 and 2 (the higher a/c table) are paired with entries 3 and 4
    ''' (the lower a/c table), leaving one value per t/ri group.
    ''' </summary>
    Private Sub Interpolate2_M4M5M8(ByRef fMVals() As Single, ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fMms() As Single, ByRef fMbs() As Single, ByRef f_acUpper As Single, ByRef f_acLower As Single)

        Dim f_ac As Single
        Dim iCtr As Short
        Dim iCount As Short
        Dim iCounter As Short


        iCount = 0 : iCounter = 0
        f_ac = mf_acRatio
        ' ReDim replaces the caller's buffer; the 32 a/t-stage values are no longer needed because
        ' their results are already in the four arrays.
        ReDim fMVals(16)

        For iCtr = 1 To 4
            iCount = iCount + 1 : fMVals(iCount) = fMmd(iCtr)
            iCount = iCount + 1 : fMVals(iCount) = fMbd(iCtr)
            iCount = iCount + 1 : fMVals(iCount) = fMms(iCtr)
            iCount = iCount + 1 : fMVals(iCount) = fMbs(iCtr)
        Next

        ReDim fMmd(2)
        ReDim fMbd(2)
        ReDim fMms(2)
        ReDim fMbs(2)

        ' iCtr = 1 and 5 start the entries for the two t/ri groups. The matching lower a/c entry
        ' sits 8 positions later.
        For iCtr = 1 To 5 Step 4
            iCounter = iCounter + 1
            fMmd(iCounter) = fMVals(iCtr) - ((f_acUpper - f_ac) * (fMVals(iCtr) - fMVals(iCtr + (4 * 2)))) / (f_acUpper - f_acLower)
            fMbd(iCounter) = fMVals(iCtr + 1) - ((f_acUpper - f_ac) * (fMVals(iCtr + 1) - fMVals(iCtr + 1 + (4 * 2)))) / (f_acUpper - f_acLower)
            fMms(iCounter) = fMVals(iCtr + 2) - ((f_acUpper - f_ac) * (fMVals(iCtr + 2) - fMVals(iCtr + 2 + (4 * 2)))) / (f_acUpper - f_acLower)
            fMbs(iCounter) = fMVals(iCtr + 3) - ((f_acUpper - f_ac) * (fMVals(iCtr + 3) - fMVals(iCtr + 3 + (4 * 2)))) / (f_acUpper - f_acLower)
        Next

    End Sub

    ''' <summary>
    ''' Final step: interpolates in t/ri between 0.1 (entry 1) and the option's upper bound (entry
    ''' 2), leaving the answer in element 1.
    ''' </summary>
    Private Sub Interpolate3_M4M5M8(ByRef iOption As Short, ByRef fMVals() As Single, ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fMms() As Single, ByRef fMbs() As Single, ByRef ftIRad As Single)

        Dim iCount As Short
        Dim iCtr As Short
        Dim f_atUpper As Single

        iCount = 0
        ReDim fMVals(8)
        For iCtr = 1 To 2
            iCount = iCount + 1 : fMVals(iCount) = fMmd(iCtr)
            iCount = iCount + 1 : fMVals(iCount) = fMbd(iCtr)
            iCount = iCount + 1 : fMVals(iCount) = fMms(iCtr)
            iCount = iCount + 1 : fMVals(iCount) = fMbs(iCtr)
        Next

        ReDim fMmd(1)
        ReDim fMbd(1)
        ReDim fMms(1)
        ReDim fMbs(1)

        ' The upper bound matches each option's t/ri limit. Any other option number leaves it at
        ' 0, so only 4, 5 and 8 are meaningful here.
        If iOption = 4 Or iOption = 8 Then
            f_atUpper = 0.25
        ElseIf iOption = 5 Then
            f_atUpper = 0.2
        End If

        iCtr = 1
        ' Example: t/ri = 0.2 with upper bound 0.25 gives a weight of 0.05/0.15 ≈ 0.333, so the
        ' result is the upper value minus a third of the gap to the 0.1 value.
        fMmd(iCtr) = fMVals(iCtr + 4) - ((f_atUpper - ftIRad) * (fMVals(iCtr + 4) - fMVals(iCtr))) / (f_atUpper - 0.1)
        fMbd(iCtr) = fMVals(iCtr + 1 + 4) - ((f_atUpper - ftIRad) * (fMVals(iCtr + 1 + 4) - fMVals(iCtr + 1))) / (f_atUpper - 0.1)
        fMms(iCtr) = fMVals(iCtr + 2 + 4) - ((f_atUpper - ftIRad) * (fMVals(iCtr + 2 + 4) - fMVals(iCtr + 2))) / (f_atUpper - 0.1)
        fMbs(iCtr) = fMVals(iCtr + 3 + 4) - ((f_atUpper - ftIRad) * (fMVals(iCtr + 3 + 4) - fMVals(iCtr + 3))) / (f_atUpper - 0.1)

    End Sub

    ''' <summary>
    ''' Long-flaw counterpart of the M4/M5/M8 chain. It interpolates Mm and Mb in a/t across columns
    ''' 2 to 5 of the single table, then in t/ri, and leaves the answers in element 1 of fMmd and
    ''' fMbd.
    ''' </summary>
    Sub Intepolate_M6M7(ByRef iOption As Short, ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef ftIRad As Single, ByRef fInterpolation_Row() As Single, ByRef fCSTableVals(,,) As Single, ByRef f_atUpper As Single, ByRef f_atLower As Object)

        Dim i5MVals(8) As Single
        Dim f_at As Single
        Dim iCount As Short
        Dim iCtr As Short
        Dim iCounter As Short
        Dim iCtr1 As Short
        Dim f_atUpper2 As Single
        Dim iCounter2 As Short

        f_at = mf_atRatio
        iCount = 0
        ' Collects columns 2 to 5 of both rows into positions 1 to 8: positions 1 to 4 hold the
        ' lower a/t row and 5 to 8 the upper.
        For iCtr = fInterpolation_Row(1) To fInterpolation_Row(2)
            For iCtr1 = 2 To 5
                iCount = iCount + 1
                i5MVals(iCount) = fCSTableVals(1, iCtr, iCtr1)
            Next
        Next

        iCounter = 0
        ReDim fMmd(2)
        ReDim fMbd(2)
        ' Columns 2 and 3 give Mm and Mb for t/ri = 0.1 (iCount 1). Columns 4 and 5 give them for
        ' the upper t/ri (iCount 3).
        For iCount = 1 To 3 Step 2
            iCounter = iCounter + 1
            fMmd(iCounter) = i5MVals(iCount + 4) - ((f_atUpper - f_at) * (i5MVals(iCount + 4) - i5MVals(iCount))) / (f_atUpper - f_atLower)
            fMbd(iCounter) = i5MVals(iCount + 5) - ((f_atUpper - f_at) * (i5MVals(iCount + 5) - i5MVals(iCount + 1))) / (f_atUpper - f_atLower)
        Next

        iCounter2 = 0
        ' The buffer is reused: positions 1 to 4 become Mm and Mb at t/ri 0.1 followed by Mm and
        ' Mb at the upper t/ri.
        For iCount = 1 To 2
            iCounter2 = iCounter2 + 1
            i5MVals(iCounter2) = fMmd(iCount)
            iCounter2 = iCounter2 + 1
            i5MVals(iCounter2) = fMbd(iCount)
        Next

        ' The bound is 0.25 for axial (6) and 0.2 for circumferential (7), matching the t/ri
        ' limits checked in CurvedShellOption6.
        If iOption = 6 Then
            f_atUpper2 = 0.25
        ElseIf iOption = 7 Then
            f_atUpper2 = 0.2
        End If
        iCount = 1
        fMmd(iCount) = i5MVals(iCount + 2) - ((f_atUpper2 - ftIRad) * (i5MVals(iCount + 2) - i5MVals(iCount))) / (f_atUpper2 - 0.1)
        fMbd(iCount) = i5MVals(iCount + 3) - ((f_atUpper2 - ftIRad) * (i5MVals(iCount + 3) - i5MVals(iCount + 1))) / (f_atUpper2 - 0.1)

    End Sub

    ''' <summary>
    ''' Reads the four M1/M2 tables, each iMaxRow × 6 Singles, from the binary coefficient file.
    ''' Index 0 of each dimension stays unused.
    ''' </summary>
    Public Sub ReadTableM1_M2(ByRef bAxial As Boolean, ByRef fCSTableVals(,,) As Single)

        Dim fileNumM1M2 As Short
        Dim dOffSet As Integer
        Dim iCtr1 As Short
        Dim iCtr2 As Short
        Dim iCtr3 As Short
        Dim iMaxRow As Short
        Dim strDummy As String

        If bAxial = True Then
            iMaxRow = 31
        Else
            iMaxRow = 37
        End If

        fileNumM1M2 = FreeFile()
        ' The file must sit in the application directory.
        Dim strLoadText As String = My.Application.Info.DirectoryPath & "\CSBinTables.csf"
        FileOpen(fileNumM1M2, strLoadText, OpenMode.Binary)

        ' ReDim replaces the caller's placeholder array with one sized for the chosen direction.
        ReDim fCSTableVals(4, iMaxRow, 6)

        strDummy = Space(3)
        If bAxial = True Then
            dOffSet = 1
        Else
            dOffSet = 2989
        End If

        ' In Binary mode, FileGet into a three-character string skips three bytes. The first read
        ' also positions the file at the direction's start offset, and each later table is
        ' preceded by another three-byte skip.
        For iCtr1 = 1 To 4
            If iCtr1 = 1 Then
                FileGet(fileNumM1M2, strDummy, dOffSet)
            Else
                FileGet(fileNumM1M2, strDummy)
            End If
            For iCtr2 = 1 To iMaxRow
                For iCtr3 = 1 To 6 'Fixed as part of Lambda correction
                    FileGet(fileNumM1M2, fCSTableVals(iCtr1, iCtr2, iCtr3))
                Next
            Next
        Next

        FileClose(fileNumM1M2)

    End Sub

    ''' <summary>
    ''' Reads the five option-4 or option-8 tables, each 5 rows × 9 Singles, as one contiguous block
    ''' after a two-byte skip at the option's offset.
    ''' </summary>
    Public Sub ReadTableM4_M8(ByRef bOpt4 As Boolean, ByRef fCSTableVals(,,) As Single)

        Dim FileNumOpt4 As Short
        Dim dOffSet As Integer
        Dim iCtr1 As Short
        Dim iCtr2 As Short
        Dim iCtr3 As Short
        Dim strDummy As String

        FileNumOpt4 = FreeFile()
        Dim strLoadText As String = My.Application.Info.DirectoryPath & "\CSBinTables.csf"
        FileOpen(FileNumOpt4, strLoadText, OpenMode.Binary)

        ' Column 1 holds a/t; columns 2 to 9 hold two groups of four coefficients for the two t/ri
        ' values, as read by Get32MVals.
        ReDim fCSTableVals(5, 5, 9)
        strDummy = Space(2)
        If bOpt4 = True Then
            dOffSet = 6553
        Else
            dOffSet = 8381
        End If

        ' Only the first table has a preceding skip, so the tables follow each other with no gap.
        For iCtr1 = 1 To 5
            If iCtr1 = 1 Then
                FileGet(FileNumOpt4, strDummy, dOffSet)
            End If
            For iCtr2 = 1 To 5
                For iCtr3 = 1 To 9
                    FileGet(FileNumOpt4, fCSTableVals(iCtr1, iCtr2, iCtr3))
                Next
            Next
        Next

        FileClose(FileNumOpt4)

    End Sub

    ''' <summary>
    ''' Reads the four option-5 tables (5 × 9 Singles each) from a single fixed offset, laid out
    ''' like the M4/M8 block.
    ''' </summary>
    Public Sub ReadTableM5(ByRef fCSTableVals(,,) As Single)

        Dim fileNumOpt5 As Short
        Dim dOffSet As Integer
        Dim iCtr1 As Short
        Dim iCtr2 As Short
        Dim iCtr3 As Short
        Dim strDummy As String

        ReDim fCSTableVals(4, 5, 9)
        fileNumOpt5 = FreeFile()
        Dim strLoadText As String = My.Application.Info.DirectoryPath & "\CSBinTables.csf"
        FileOpen(fileNumOpt5, strLoadText, OpenMode.Binary)

        strDummy = Space(2) : dOffSet = 7455

        For iCtr1 = 1 To 4
            If iCtr1 = 1 Then
                FileGet(fileNumOpt5, strDummy, dOffSet)
            End If
            For iCtr2 = 1 To 5
                For iCtr3 = 1 To 9
                    FileGet(fileNumOpt5, fCSTableVals(iCtr1, iCtr2, iCtr3))
                Next
            Next
        Next

        FileClose(fileNumOpt5)

    End Sub

    ''' <summary>
    ''' Reads the single long-flaw table, 5 rows × 5 Singles, with column 1 holding a/t. The axial
    ''' and circumferential tables start at different offsets.
    ''' </summary>
    Public Sub ReadTableM6_M7(ByRef bAxial As Boolean, ByRef fCSTableVals(,,) As Single)

        Dim fileNumOpt6 As Short
        Dim dOffSet As Integer
        Dim iCtr2 As Short
        Dim strDummy As String

        ReDim fCSTableVals(1, 5, 5)

        fileNumOpt6 = FreeFile()
        Dim strLoadText As String = My.Application.Info.DirectoryPath & "\CSBinTables.csf"
        FileOpen(fileNumOpt6, strLoadText, OpenMode.Binary)

        strDummy = Space(2)

        If bAxial = True Then
            dOffSet = 8177
        Else
            dOffSet = 8279
        End If
        FileGet(fileNumOpt6, strDummy, dOffSet)
        For iCtr2 = 1 To 5
            For iCtr3 As Short = 1 To 5
                FileGet(fileNumOpt6, fCSTableVals(1, iCtr2, iCtr3))
            Next
        Next

        FileClose(fileNumOpt6)

    End Sub

    ''' <summary>
    ''' Through-flaw stress intensity. Each of the four radial factors (the two stress pairs) gives
    ''' a KI value using √(π·c) from the crack length. Outside fracture mode the larger of the two
    ''' values for the selected load type is kept; in fracture mode each point sums its difference
    ''' and sum entries.
    ''' </summary>
    Public Sub CalcKI_Opt1(ByRef bAxial As Boolean, ByRef fMmRadPressure() As Single, ByRef fRmean As Single, ByRef bContinue As Boolean)

        Dim fMembraneTerm As Single
        Dim fRetardMem() As Single
        Dim fKIIntensity() As Single
        Dim fMaxMembrane() As Single
        Dim fMaxBending() As Single
        Dim fKIpressUnSym() As Single
        Dim fKIsumUnSym() As Single
        Dim iCtr As Short
        Dim fKIpress() As Single
        Dim fKIsum() As Single
        Dim fKIIResult(,) As Single

        fRetardMem = New Single(4) {}
        fKIIntensity = New Single(4) {}
        fKIpressUnSym = New Single(4) {}
        fKIsumUnSym = New Single(4) {}
        ' fKIpress and fKIIResult are set to new arrays straight away, so results from an earlier
        ' node or step are not reused.
        fKIpress = mf_KIstressIntense
        fKIIResult = mf_KIIntenseRes
        fKIpress = New Single(2) {}
        fKIIResult = New Single(2, 2) {}

        ' Entries 1 and 2 use the first stress pair and entries 3 and 4 the "2" pair, matching
        ' CalcRadPressure's layout.
        fMaxMembrane = New Single(4) {}
        fMaxBending = New Single(4) {}
        fMaxMembrane(1) = mfMaxMembrane
        fMaxMembrane(2) = mfMaxMembrane
        fMaxMembrane(3) = mfMaxMembrane2
        fMaxMembrane(4) = mfMaxMembrane2

        fMaxBending(1) = mfMaxBending
        fMaxBending(2) = mfMaxBending
        fMaxBending(3) = mfMaxBending2
        fMaxBending(4) = mfMaxBending2

        mfMbulge = 1
        ' Circumferential flaws scale the membrane stress by √((2R/c)·tan(c/2R)). Example: c=50
        ' and R=495 give √(19.8 × tan 0.0505) ≈ 1.0004. The change is written back to
        ' mfMembraneStress, so the scaled value stays in the field after the call.
        If bAxial = False Then
            If mbFracture = True Then
                fMembraneTerm = (2 * fRmean / md_cLength(mfCnt - 1) * Math.Tan(md_cLength(mfCnt - 1) / (2 * fRmean))) ^ 0.5
            Else
                fMembraneTerm = (2 * fRmean / md_alcLength.Item(CInt(mfCnt - 1)) * Math.Tan(md_alcLength.Item(CInt(mfCnt - 1)) / (2 * fRmean))) ^ 0.5
            End If
            mfMembraneStress = mfMembraneStress * fMembraneTerm
        End If

        For iCtr = 1 To 4
            If mbFracture = False Then
                ' Bending combines the bending stress with the membrane stress scaled by (km − 1).
                ' The crack size here is the length entry, not the depth.
                fKIIntensity(iCtr) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmRadPressure(iCtr) * mfMembraneStress + mf_ktb * mf_Mkb * fMmRadPressure(iCtr) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alcLength.Item(CInt(mfCnt - 1))) ^ 0.5
                If mbRetard = True Then
                    Dim fRMeanMem As Single
                    Dim fRMeanBend As Single
                    fRMeanMem = mfRtdMnMem * gfDispToSIStress
                    fRMeanBend = mfRtdMnBend * gfDispToSIStress
                    fRetardMem(iCtr) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmRadPressure(iCtr) * fRMeanMem + mf_ktb * mf_Mkb * fMmRadPressure(iCtr) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alcLength.Item(CInt(mfCnt - 1))) ^ 0.5
                End If
            ElseIf mbFracture = True Then 'Unsymm
                ' In fracture mode the maximum stresses are used per entry, and the secondary part
                ' is kept separate without the bulging or width factors.
                fKIpressUnSym(iCtr) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmRadPressure(iCtr) * fMaxMembrane(iCtr) + mf_ktb * mf_Mkb * fMmRadPressure(iCtr) * (fMaxBending(iCtr) + (mf_km - 1) * fMaxMembrane(iCtr)))) * (3.14159 * md_cLength(mfCnt - 1)) ^ 0.5
                fKIsumUnSym(iCtr) = (fMmRadPressure(iCtr) * (mfSecondMem * gfDispToSIStress) + fMmRadPressure(iCtr) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_cLength(mfCnt - 1)) ^ 0.5
                fKIIntensity(iCtr) = fKIpressUnSym(iCtr) + fKIsumUnSym(iCtr)
            End If
        Next

        ' These run in both modes. Outside fracture mode the unsymmetric arrays are still all
        ' zeros, so mfKIpCalc and mfKIsCalc become 0.
        mfKIpCalc(1) = fKIpressUnSym(1) + fKIpressUnSym(3)
        mfKIpCalc(2) = fKIpressUnSym(2) + fKIpressUnSym(4)
        mfKIsCalc(1) = fKIsumUnSym(1) + fKIsumUnSym(3)
        mfKIsCalc(2) = fKIsumUnSym(2) + fKIsumUnSym(4)

        ' miLoadType 0 selects entries 1 and 2 (first stress pair); any other value selects 3 and
        ' 4. The larger value is moved to point 1 and point 2 is zeroed. Example: 30 and 45 give
        ' point 1 = 45 and point 2 = 0.
        If mbFracture = False Then
            If miLoadType = 0 Then
                fKIpress(1) = fKIIntensity(1) : fKIpress(2) = fKIIntensity(2)
                mfKMeanRetard(1) = fRetardMem(1) : mfKMeanRetard(2) = fRetardMem(2)
            Else
                fKIpress(1) = fKIIntensity(3) : fKIpress(2) = fKIIntensity(4)
                mfKMeanRetard(1) = fRetardMem(3) : mfKMeanRetard(2) = fRetardMem(4)
            End If
            If fKIpress(2) > fKIpress(1) Then fKIpress(1) = fKIpress(2)
            fKIpress(2) = 0
            If mfKMeanRetard(2) > mfKMeanRetard(1) Then mfKMeanRetard(1) = mfKMeanRetard(2)
            mfKMeanRetard(2) = 0
        Else
            ' In fracture mode the difference entries (1 and 3) sum to point 1 and the sum entries
            ' (2 and 4) to point 2, which are then stored in the node's row. miNode must be 0 to 2
            ' for the new 3x3 grid.
            fKIpress(1) = (fKIIntensity(1) + fKIIntensity(3))
            fKIpress(2) = (fKIIntensity(2) + fKIIntensity(4))
            fKIIResult(miNode, 1) = fKIpress(1) : fKIIResult(miNode, 2) = fKIpress(2)
        End If

        ' The threshold check runs before the results are published, and a divide-by-zero failure
        ' there only clears bContinue.
        If miThreshCalc = 1 Then Call DKThreshCheck(bContinue)

        mf_KIstressIntense = fKIpress
        mf_KIIntenseRes = fKIIResult

    End Sub

    ''' <summary>
    ''' Elliptical-flaw stress intensity for options 4 and 8. Point 1 uses the surface coefficients
    ''' (Mms, Mbs) and point 2 the deepest-point ones (Mmd, Mbd); both scale by √(π·a) from the
    ''' crack depth.
    ''' </summary>
    Public Sub CalcKI_Opt4(ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fMms() As Single, ByRef fMbs() As Single)

        Dim fKIpress() As Single
        Dim fKIsum() As Single
        Dim fKIIResult(,) As Single

        ' The shared arrays are replaced, not updated, so earlier results are discarded.
        fKIpress = mf_KIstressIntense
        fKIIResult = mf_KIIntenseRes
        fKIpress = New Single(2) {}
        fKIIResult = New Single(2, 2) {}

        ' Outside fracture mode only totals and, when mbRetard is set, the retardation values from
        ' the mean stresses are produced.
        If mbFracture = False Then
            fKIpress(1) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMms(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbs(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            fKIpress(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            If mbRetard = True Then
                Dim fRMeanMem As Single
                Dim fRMeanBend As Single
                fRMeanMem = mfRtdMnMem * gfDispToSIStress
                fRMeanBend = mfRtdMnBend * gfDispToSIStress
                mfKMeanRetard(1) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMms(1) * fRMeanMem + mf_ktb * mf_Mkb * fMbs(1) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
                mfKMeanRetard(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * fRMeanMem + mf_ktb * mf_Mkb * fMbd(1) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            End If
        ElseIf mbFracture = True Then 'Unsymm
            ' In fracture mode each point is split into a primary part, which carries the bulging,
            ' width and stress-concentration factors, and a secondary part, which carries only the
            ' coefficients. The sum goes to the node row.
            mfKIpCalc(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMms(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbs(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(1) = (fMms(1) * (mfSecondMem * gfDispToSIStress) + fMbs(1) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIpress(1) = mfKIpCalc(1) + mfKIsCalc(1)
            mfKIpCalc(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(2) = (fMmd(1) * (mfSecondMem * gfDispToSIStress) + fMbd(1) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIpress(2) = mfKIpCalc(2) + mfKIsCalc(2)
            fKIIResult(miNode, 1) = fKIpress(1)
            fKIIResult(miNode, 2) = fKIpress(2)
        End If

        mf_KIstressIntense = fKIpress
        mf_KIIntenseRes = fKIIResult

    End Sub

    ''' <summary>
    ''' Identical to CalcKI_Opt4, applied to the coefficients interpolated from the option-5 tables;
    ''' fInnerRadius does not enter the formulas.
    ''' </summary>
    Public Sub CalcKI_Opt5(ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fMms() As Single, ByRef fMbs() As Single, ByRef fInnerRadius As Single)

        Dim fKIpress() As Single
        Dim fKIIResult(,) As Single

        fKIpress = mf_KIstressIntense
        fKIIResult = mf_KIIntenseRes
        fKIpress = New Single(2) {}
        fKIIResult = New Single(2, 2) {}

        If mbFracture = False Then
            fKIpress(1) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMms(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbs(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            fKIpress(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            If mbRetard = True Then
                Dim fRMeanMem As Single
                Dim fRMeanBend As Single
                fRMeanMem = mfRtdMnMem * gfDispToSIStress
                fRMeanBend = mfRtdMnBend * gfDispToSIStress
                mfKMeanRetard(1) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMms(1) * fRMeanMem + mf_ktb * mf_Mkb * fMbs(1) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
                mfKMeanRetard(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * fRMeanMem + mf_ktb * mf_Mkb * fMbd(1) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            End If
        Else
            mfKIpCalc(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMms(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbs(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(1) = (fMms(1) * (mfSecondMem * gfDispToSIStress) + fMbs(1) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIpress(1) = mfKIpCalc(1) + mfKIsCalc(1)
            mfKIpCalc(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(2) = (fMmd(1) * (mfSecondMem * gfDispToSIStress) + fMbd(1) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIpress(2) = mfKIpCalc(2) + mfKIsCalc(2)
            fKIIResult(miNode, 1) = fKIpress(1)
            fKIIResult(miNode, 2) = fKIpress(2)
        End If

        mf_KIstressIntense = fKIpress
        mf_KIIntenseRes = fKIIResult

    End Sub

    ''' <summary>
    ''' Long axial flaw: point 1 is always zero and point 2 uses Mmd and Mbd with √(π·a), following
    ''' the same split as the elliptical routines.
    ''' </summary>
    Public Sub CalcKI_Opt6(ByRef fMmd() As Single, ByRef fMbd() As Single)

        Dim fKIpress() As Single
        Dim fKIsum() As Single
        Dim fKIIResult(,) As Single

        fKIpress = mf_KIstressIntense
        fKIIResult = mf_KIIntenseRes
        fKIpress = New Single(2) {}
        fKIIResult = New Single(2, 2) {}

        ' Zeroing point 1's parts keeps mfKIpCalc(1) and mfKIsCalc(1) from carrying values over
        ' from an earlier option.
        fKIpress(1) = 0 : mfKIpCalc(1) = 0 : mfKIsCalc(1) = 0
        If mbFracture = False Then
            fKIpress(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            If mbRetard = True Then
                Dim fRMeanMem As Single
                Dim fRMeanBend As Single
                fRMeanMem = mfRtdMnMem * gfDispToSIStress
                fRMeanBend = mfRtdMnBend * gfDispToSIStress
                mfKMeanRetard(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * fRMeanMem + mf_ktb * mf_Mkb * fMbd(1) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            End If
        Else
            mfKIpCalc(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(2) = (fMmd(1) * (mfSecondMem * gfDispToSIStress) + fMbd(1) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIpress(2) = mfKIpCalc(2) + mfKIsCalc(2)
            fKIIResult(miNode, 1) = fKIpress(1)
            fKIIResult(miNode, 2) = fKIpress(2)
        End If

        mf_KIstressIntense = fKIpress
        mf_KIIntenseRes = fKIIResult

    End Sub

    ''' <summary>
    ''' Long circumferential flaw; it uses the same formulas as CalcKI_Opt6 with the option-7
    ''' coefficients, and fInnerRadius is not used.
    ''' </summary>
    Public Sub CalcKI_Opt7(ByRef fMmd() As Single, ByRef fMbd() As Single, ByRef fInnerRadius As Single)

        Dim fKIpress() As Single
        Dim fKIsum() As Single
        Dim fKIIResult(,) As Single

        fKIpress = mf_KIstressIntense
        fKIIResult = mf_KIIntenseRes
        fKIpress = New Single(2) {}
        fKIIResult = New Single(2, 2) {}

        fKIpress(1) = 0 : mfKIpCalc(1) = 0 : mfKIsCalc(1) = 0
        If mbFracture = False Then
            fKIpress(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            If mbRetard = True Then
                Dim fRMeanMem As Single
                Dim fRMeanBend As Single
                fRMeanMem = mfRtdMnMem * gfDispToSIStress
                fRMeanBend = mfRtdMnBend * gfDispToSIStress
                mfKMeanRetard(2) = (mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * fRMeanMem + mf_ktb * mf_Mkb * fMbd(1) * (fRMeanBend + (mf_km - 1) * fRMeanMem))) * (3.14159 * md_alaDepth.Item(CInt(mfCnt - 1))) ^ 0.5
            End If
        Else
            mfKIpCalc(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * fMmd(1) * mfMembraneStress + mf_ktb * mf_Mkb * fMbd(1) * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            mfKIsCalc(2) = (fMmd(1) * (mfSecondMem * gfDispToSIStress) + fMbd(1) * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(mfCnt - 1)) ^ 0.5
            fKIpress(2) = mfKIpCalc(2) + mfKIsCalc(2)
            fKIIResult(miNode, 1) = fKIpress(1)
            fKIIResult(miNode, 2) = fKIpress(2)
        End If

        mf_KIstressIntense = fKIpress
        mf_KIIntenseRes = fKIIResult

    End Sub

    ''' <summary>
    ''' Sets mfDKThreshold from the R ratio of the current stresses, or to 0 when the check does not
    ''' apply. A zero denominator stops the run through bContinue.
    ''' </summary>
    Public Sub DKThreshCheck(ByRef bContinue As Boolean)

        Dim fDKEffStress As Single
        Dim fRRatio As Single

        ' Applies when miChkDK = 1 and either the interactive main form has flaw-check tab 1
        ' selected, or the run is in batch mode outside fracture mode.
        If ((miChkDK = 1) And (frmMain.tabFlawCheck.SelectedIndex = 1) And (Not gbBatchmode)) Or (gbBatchmode = True And mbFracture = False And miChkDK = 1) Then
            fDKEffStress = mfMembraneStress + mfBendingStress
            ' R = (mean − Δσ/2)/(mean + Δσ/2), where Δσ is the membrane plus bending stress.
            ' Example: mean 100 and Δσ 100 give 50/150 ≈ 0.333.
            If mfMeanStress + fDKEffStress / 2 <> 0 Then
                fRRatio = (mfMeanStress - fDKEffStress / 2) / (mfMeanStress + fDKEffStress / 2)
            Else
                If gbBatchmode = False Then MessageBox.Show("Surface - Empty stress variable - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                msBatchQA = "BatchError - Divide by 0 - R-ratio"
                Cursor.Current = Cursors.Arrow : bContinue = False
                Exit Sub
            End If
            ' Below R 0.1 the threshold is 170, from 0.5 upward it is 63, and between them it is
            ' 170 − 214·R. Example: R = 0.333 gives ≈ 98.7, and R = 0.5 would give exactly 63.
            If fRRatio < 0.1 Then
                mfDKThreshold = 170
            ElseIf fRRatio >= 0.1 And fRRatio < 0.5 Then
                mfDKThreshold = 170 - (214 * fRRatio)
            Else
                mfDKThreshold = 63
            End If
        Else
            mfDKThreshold = 0
        End If
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Set after the first Dispose so that later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The ArrayLists are emptied only on an explicit Dispose; the references are cleared in
        ' both cases.
        If Not Me.disposedValue Then
            If disposing Then
                md_alaDepth.Clear() : md_alcLength.Clear()
            End If

            ' After this, crack-size lookups fail, so a disposed instance cannot run another
            ' calculation.
            md_alaDepth = Nothing : md_alcLength = Nothing
            md_cLength = Nothing : md_aDepth = Nothing
            mf_KIstressIntense = Nothing
        End If

        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared in this class, so the call only skips any finalizer that a base
        ' class may define.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
