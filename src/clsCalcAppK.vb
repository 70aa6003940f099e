Public Class clsCalcAppK
    Implements IDisposable

#Region " Variable Declaration "

    ' These are the values in the K(4) matrix coefficients in Appendix K
    Private mdK4C(,,) As Double
    Private mdK5C(,) As Double
    Private miMaxInd As Short
    Private mdL1max As Double
    Private mdL2max As Double
    ''' <summary>
    ''' Sized to the highest curve index for each flaw type (7 and 5).
    ''' </summary>
    Private mdarrk4_d(7) As Double
    Private mdarrk5_d(5) As Double
    Private mdk4dOverL1(7) As Single
    Private mdk5dOverL2(5) As Single
    Private mfK4aBarLimit(7) As Single
    Private mfK5aBarLimit(5) As Single
    Private mdAbar As Double
    Private mdBritFractConst As Double
    Private mdBritFracPass As Boolean
    Private mdPlastCollapsePass As Boolean
    Private mdStressRatio As Double
    Private mdMaxDepth As Double
    Private mdDepthIncrement As Double
    ''' <summary>
    ''' Ten critical-flaw trial depths at indices 1–10; mdL row 1 holds L1 and row 2 holds L2.
    ''' </summary>
    Private mdD(10) As Object
    Private mdL(2, 10) As Object
    Private mdarr_a_c_L1_L2() As Double
    Private miFailInd As Integer

    Private mdPipeDiameter As Double
    Private mdNetta As Double
    Private mdErrorCriteria As Double
    Private md2cUser As Double
    Private mbShowMsg As Boolean
    Private mfStressAppK As Single

    'AppK Specific Public Variables
    Public mfMinYs As Single
    Public miNodeCount As Integer
    Public miStressDefn As Short
    Public mfMeanMem() As Single
    Public miNodes As Integer
    Public mfMaxMembrane As Single
    Public mfMaxBending As Single
    Public mfMaxMembrane2 As Single
    Public mfMaxBending2 As Single
    Public mfMeanBend() As Single
    Public mfMtf() As Single
    Public mfBtf() As Single
    Public mfSecondMem As Single
    Public mfSecondBend As Single
    Public mfSMem() As Single
    Public mfSBend() As Single
    Public mbPSF As Boolean
    Public mfPSFStress As Single
    Public mf_ktm As Single
    Public mf_ktb As Single
    Public mf_km As Single
    Public mfStressAppK_Glob As Single
    Public mfYoungMod As Single
    Public mfYs As Single
    Public mdCTOD As Double
    Public mfFlowStress As Single
    Public md_cLength() As Double
    Public md_aDepth() As Double
    Public mbGas As Boolean
    Public mfWallThickForm As Single
    Public miFlawType As Short
    Public miFracGeoOpts As Short
    Public mfPipeDForm As Single
    Public mf_Geo_L_p_Form As Single
    Public mf_teff As Single
    Public mdAppK_GeoLimit() As Double
    Public mdAppK_L1max() As Double
    Public mdAppK_L2Max() As Double
    Public mbAppK_BritFracPass() As Boolean
    Public mbAppK_PlasticColPass() As Boolean
    Public mfSafeFacRes() As Single
    Public msAppKPassFail() As String
    Public miUnits As Short
    Public mf_aFracRes() As Single
    Public mf_atFracRes() As Single
    Public mf_LrRes() As Single
    Public mf_DelrRes() As Single
    Public mfTimeRes() As Single
    Public mfFailLineRes() As Single
    Public mfCnt As Single
    Public mfLife() As Single
    Public msCaseName() As String
    Public mf_cLengthForm As Single
    Public msFracStatus As String
    Public ml_FracFail As Long

    ' ALLOWS THE CONTINUATION OF THE FRACTURE LOOP
    Public miContinueLoop As Integer

    ''' <summary>
    ''' Names curve indices 0–6 in the limit arrays.
    ''' </summary>
    Private Enum Ind2
        C1 = 0
        C2 = 1
        C3 = 2
        C4 = 3
        C5 = 4
        C6 = 5
        C7 = 6
    End Enum

#End Region

#Region " IDisposable Support "

    Private disposedValue As Boolean = False ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is held to release; the flag only makes repeat calls harmless.
        If Not Me.disposedValue Then
            If disposing Then
                ' Insert code to free unmanaged resources.
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    ' This code added by Visual Basic to correctly implement the disposable 
    ' pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal 
        ' disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region

#Region " General AppK Subroutines "

    ''' <summary>
    ''' ''SETS APPK SPECIFIC REQUIRED STRESS PARAMETER VALUES FROM FRACTAB INTO AppK GLOBAL VARIABLES
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetAppKVars()

        With gclsFracTab

            ' Scalar values are copied here, so later scalar changes on gclsFracTab are not seen
            ' until this runs again.
            mfMinYs = .fMinYs
            miStressDefn = .iStressDefn
            ' Stresses from a file keep their case count in iNodeCount.
            If miStressDefn = 1 Then
                miNodeCount = .iNodeCount
            Else
                miNodeCount = .miNodeCount
            End If
            mfMeanMem = .mfMeanMem
            miNodes = .miNodes
            mfMeanBend = .mfMeanBend
            mfMtf = .mfMtf
            mfBtf = .mfBtf
            mfSMem = .mfSMem
            mfSBend = .mfSBend
            mbPSF = .bPSF
            mfPSFStress = .fPSFStress
            mf_ktm = .f_ktm
            mf_ktb = .f_ktb
            mf_km = .f_km
            mfStressAppK_Glob = .fStressAppK
            mfYoungMod = .fYoungMod
            mfYs = .fYs
            mdCTOD = .dCTOD
            mfFlowStress = .fFlowStress
            md_cLength = .md_cLength
            md_aDepth = .md_aDepth
            mbGas = .bGas
            mfWallThickForm = .fWallThickForm
            miFlawType = .iFlawType
            miFracGeoOpts = .iFracGeoOpts
            mfPipeDForm = .fPipeDForm
            mf_Geo_L_p_Form = .f_Geo_L_p_Form
            mf_teff = .f_teff
            miUnits = CShort(.iFRACUnits)
            mfLife = .mfLife
            mf_cLengthForm = CSng(.f_cLengthForm)
            miContinueLoop = .miContinueLoop
            mfMaxMembrane = .fMaxMembrane
            mfMaxBending = .fMaxBending
            mfMaxMembrane2 = .fMaxMembrane2
            mfMaxBending2 = .fMaxBending2
            mfSecondMem = .fSecondMem
            mfSecondBend = .fSecondBend
        End With

    End Sub

#End Region

#Region " AppK Fracture Loop Calculations "

    ''' <summary>
    ''' ''Gets APPK SPECIFIC REQUIRED GLOBAL VARs FROM FRACTAB
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetAppKReults()

        ' Copies results out to FracTab, so it has to run after SetGlobals has filled the current
        ' node.
        gclsFracTab.fMaxMembrane = mfMaxMembrane
        gclsFracTab.fMaxBending = mfMaxBending
        gclsFracTab.fMaxMembrane2 = mfMaxMembrane2
        gclsFracTab.fMaxBending2 = mfMaxBending2

        gclsFracTab.fSecondMem = mfSecondMem
        gclsFracTab.fSecondBend = mfSecondBend
        gclsFracTab.fStressAppK = mfStressAppK
        gclsFracTab.mdAppK_GeoLimit = mdAppK_GeoLimit
        gclsFracTab.mdAppK_L1max = mdAppK_L1max
        gclsFracTab.mdAppK_L2Max = mdAppK_L2Max
        gclsFracTab.mbAppK_BritFracPass = mbAppK_BritFracPass
        gclsFracTab.mbAppK_PlasticColPass = mbAppK_PlasticColPass
        gclsFracTab.mfSafeFacRes = mfSafeFacRes
        gclsFracTab.msAppKPassFail = msAppKPassFail
        ' These variables are only set if Geometry option 3 is chosen
        gclsFracTab.mf_aFracRes = mf_aFracRes
        gclsFracTab.mf_atFracRes = mf_atFracRes
        gclsFracTab.mf_LrRes = mf_LrRes
        gclsFracTab.mf_DelrRes = mf_DelrRes
        ' These variables are only set if Geometry option 2 is chosen
        gclsFracTab.mfTimeRes = mfTimeRes
        gclsFracTab.mfFailLineRes = mfFailLineRes
        gclsFracTab.mfCnt = mfCnt
        gclsFracTab.msCaseName = msCaseName ' Public instance of the result array of passed values
        gclsFracTab.msFracStatus = msFracStatus
        gclsFracTab.ml_FracFail = ml_FracFail
    End Sub


    ''' <summary>
    ''' CALCULATES SCALING FACTOR FOR EXPERIMENTAL CALCULATIONS
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SetScale() As Double
        Dim fYsCon As Single
        Dim mdScale As Double

        ' Yield is converted to SI first, and the first matching band wins, so the bands stay in
        ' ascending order. Example: 450 is above 448 and at most 483, so the factor is 1.07.
        fYsCon = CSng(mfMinYs * gfDispToSIStress)
        Select Case fYsCon
            Case Is <= 414
                mdScale = 1.1
            Case Is <= 448
                mdScale = 1.09
            Case Is <= 483
                mdScale = 1.07
            Case Is <= 550
                mdScale = 1.06
            Case Else
                mdScale = 1.03
        End Select
        Return mdScale
    End Function

    ''' <summary>
    ''' MAIN ANALYSIS ROUTINE FOR CALCULATION OF FRACTURE MECHANICS BY APPENDIX K
    ''' </summary>
    ''' <param name="bBatch">
    ''' Determines if the analysis was called by the Batch Mode, if so no UI updates are performed
    ''' </param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>

    Public Function CalcAppK(ByRef lFracLoop As Integer, ByRef bBatch As Boolean) As Boolean


        ' ANALYSIS LOOP THAT RUNS UP - DOWN THE GEOMETRY AND STRESSES
        Cursor.Current = Cursors.WaitCursor
        Dim bProceed As Boolean
        Dim l As Integer

        mbShowMsg = False


        For l = lFracLoop To miNodeCount

            ' FractabForm does not call the Up-Down stress definitions so make sure these values are set
            If bBatch = False Then
                ' Batch callers set the stress values themselves, so they are only reloaded from
                ' the node arrays (case l) in form mode.
                miNodes = l
                SetStressVars()
            End If

            If giFracForm = 5 Then
                ' Example: ktm = 1, Pm = 100, ktb = 1, Pb = 20, km = 1.1 gives 150 + (20 + 10) =
                ' 180.
                mfStressAppK = 1.5 * (mf_ktm * mfMaxMembrane) + (mf_ktb * (mfMaxBending + ((mf_km - 1) * mfMaxMembrane)))
                mfStressAppK_Glob = mfStressAppK
            End If

            bProceed = True ' We proceed if we are not in Critical Flaw analysis
            Initialize()    ' Initialize calculations

            Select Case miFracGeoOpts
                Case 0
                    CalcGeoSingle()
                Case 1
                    CalcGeoFatigue()
                Case Else
                    CalcGeoCritical()
            End Select


            ' These flags hold the last evaluation only; for critical flaws that is the deepest
            ' trial depth.
            If mdBritFracPass = False Or mdPlastCollapsePass = False Then
                ' We do not want to proceed with other Geo option if Geo Option #1 fails
                bProceed = False

            End If

            ' Set the results that belong to FrackTab.
            SetGlobals(lFracLoop)

            ' Execute UI specific commands.
            If (Not bBatch) Then

                ' Pass variables from Appendix K into this Fractab
                GetAppKReults()
                ' Export values to MainForm GV and the ErrorList() GV array
                gclsFracTab.AppKFormVals(lFracLoop)
                ' Enables the Output Tab and Output Menu Item
                gclsFracTab.IsEnabledFracResCmds(True)



                If miFracGeoOpts = 0 Then
                    ' Charting reads the result arrays just written by SetGlobals, so it has to
                    ' follow it.
                    SetAppKVarsSingle(CShort(miUnits), mdAppK_GeoLimit, mdAppK_L1max, mdAppK_L2Max, mf_cLengthForm)
                    ChartAppKSingle(frmMain.chrtFinalFail, lFracLoop)
                ElseIf miFracGeoOpts = 1 Then
                    'Setup Appendix K Charts
                    SetAppKVarsFtg(md_aDepth, miUnits, miFlawType, mfLife, md_cLength, 5, msFracStatus, _
                                    mfCnt, mbAppK_BritFracPass, mbAppK_PlasticColPass, ml_FracFail, _
                                    mfWallThickForm, mf_DelrRes)

                    ChartAppKFatigue(frmMain.chrtFinalFail, 1)
                    gclsFracTab.IsEnabledFracChartCmds(True)
                    frmMain.cmdFracChrtFAD.Text = "Annex K"

                ElseIf miFracGeoOpts = 2 Then
                    'Setup Annex K Chart
                    SetAppKVarsCrit(mf_atFracRes, mf_LrRes, mdAppK_GeoLimit, miUnits, miFlawType, 5, mf_DelrRes)
                    ChartCriticalAppK(frmMain.chrtFinalFail)
                End If

                If miNodeCount > 1 And l <> miNodeCount And miContinueLoop = 0 Then
                    If miContinueLoop = 0 Then
                        frmMain.cmdFracRun.Text = "Continue"
                        lFracLoop = lFracLoop + 1
                        Return bProceed
                    Else
                        frmMain.cmdFracRun.Text = "Run Analysis"

                    End If
                End If

                lFracLoop = lFracLoop + 1
                frmMain.Refresh()
            End If
        Next

        ' Set the RunAnalysis Button back to its original name for the 
        ' next loop.
        If Not bBatch Then
            frmMain.cmdFracRun.Text = "Run Analysis"
            lFracLoop = 1
            Cursor.Current = Cursors.Default
        End If

        CalcAppK = bProceed

    End Function

    ''' <summary>
    ''' Setup the General Stress Variables.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetStressVars()
        If miStressDefn = 1 Then
            mfMaxMembrane = mfMeanMem(miNodes)
            mfMaxBending = mfMeanBend(miNodes)
            mfMaxMembrane2 = mfMtf(miNodes)
            mfMaxBending2 = mfBtf(miNodes)
            mfSecondMem = mfSMem(miNodes)
            mfSecondBend = mfSBend(miNodes)

            ' The partial safety factor scales only primary membrane and bending, and only for
            ' forms 0 and 3.
            If (giFracForm = 0 Or giFracForm = 3) = True And mbPSF = True Then
                mfMaxMembrane = mfMaxMembrane * mfPSFStress
                mfMaxBending = mfMaxBending * mfPSFStress
            End If
        End If
    End Sub


    ''' <summary>
    ''' INITIALIZES ALL APPENDIX K CALCULATIONS ROUTINE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Initialize()
        ' Sets comman variables for all Calculation routines.
        mfStressAppK = mfStressAppK_Glob * gfDispToSIStress
        ' The applied stress has to be in SI before Calc_Abar and InitializeConvergeValues divide
        ' it by SI strengths.
        FillConstantArrays()
        ' Calculates Abar to be used by geometry calculations
        Calc_Abar()
        ' Sets common variables used in geometry calculations

        InitializeConvergeValues()

        ' FOR GAS
        If mbGas = True Then
            ' Gas lines are checked to half the wall, others to a quarter. Ten equal steps feed
            ' the ten depths of CalcGeoCritical; for example t = 10 gives 0.5, 1.0 ... 5.0.
            mdMaxDepth = 0.5 * (mfWallThickForm * gfDispToSILinear)
            mdDepthIncrement = mdMaxDepth / 10
        Else
            mdMaxDepth = 0.25 * (mfWallThickForm * gfDispToSILinear)
            mdDepthIncrement = mdMaxDepth / 10
        End If

        ' Eight K(4) curves (indices 0–7) for surface flaws and six K(5) curves (0–5) for embedded
        ' flaws. The index must not exceed the coefficient and depth array bounds.
        If miFlawType = 1 Then
            miMaxInd = 7
        Else
            miMaxInd = 5
        End If

    End Sub

    ''' <summary>
    ''' FILLS THE K(4,D) AND K(5,D) CONSTANTS
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillConstantArrays()

        ' K4C(Flaw Type,DepthCoef.,Abar Temp. Range)
        ' K5C(DepthCoef.,Abar Temp. Range)
        ReDim mdK4C(1, 6, 7)
        ReDim mdK5C(6, 5)

        ' Layout is mdK4C(coefficient set, power row, curve). Row j multiplies x^(6−j), and the
        ' coefficient set is picked by Abar/t in CalcSurfL1Max.
        mdK4C(0, 0, 0) = 0.0#
        mdK4C(1, 0, 0) = 0.0#
        mdK4C(0, 0, 1) = 0.0#
        mdK4C(1, 0, 1) = 0.0#

        mdK4C(0, 0, 2) = 0.0#
        mdK4C(1, 0, 2) = 0.0#
        mdK4C(0, 0, 3) = 0.0#
        mdK4C(1, 0, 3) = 0.0#
        mdK4C(0, 0, 4) = 0.0
        mdK4C(1, 0, 4) = 0.0
        mdK4C(0, 0, 5) = 0.0
        mdK4C(1, 0, 5) = 0.0
        mdK4C(0, 0, 6) = 0.0

        mdK4C(1, 0, 6) = -0.0000083846
        mdK4C(0, 0, 7) = 0
        mdK4C(1, 0, 7) = -0.0000025329

        mdK4C(0, 1, 0) = 0.0#

        mdK4C(1, 1, 0) = 0.0#
        mdK4C(0, 1, 1) = 0.0#
        mdK4C(1, 1, 1) = 0.0#
        mdK4C(0, 1, 2) = 0.3947
        mdK4C(1, 1, 2) = 0.3947

        mdK4C(0, 1, 3) = 0#
        mdK4C(1, 1, 3) = 0#
        mdK4C(0, 1, 4) = 0
        mdK4C(1, 1, 4) = 0
        mdK4C(0, 1, 5) = 0

        mdK4C(1, 1, 5) = 0.0000394851
        mdK4C(0, 1, 6) = 0
        mdK4C(1, 1, 6) = 0.0002736578
        mdK4C(0, 1, 7) = 0
        mdK4C(1, 1, 7) = 0.0001067811
        mdK4C(0, 2, 0) = -0.9739
        mdK4C(1, 2, 0) = -0.9739
        mdK4C(0, 2, 1) = 0.0517
        mdK4C(1, 2, 1) = 0.0517
        mdK4C(0, 2, 2) = -1.356
        mdK4C(1, 2, 2) = -1.356
        mdK4C(0, 2, 3) = -0.0303
        mdK4C(1, 2, 3) = -0.0303
        mdK4C(0, 2, 4) = 0
        mdK4C(1, 2, 4) = 0.0013840806
        mdK4C(0, 2, 5) = 0
        mdK4C(1, 2, 5) = -0.0011729751
        mdK4C(0, 2, 6) = 0
        mdK4C(1, 2, 6) = -0.0035462088
        mdK4C(0, 2, 7) = 0
        mdK4C(1, 2, 7) = -0.0017621897
        mdK4C(0, 3, 0) = 2.3752
        mdK4C(1, 3, 0) = 2.3752
        mdK4C(0, 3, 1) = 0.3903
        mdK4C(1, 3, 1) = 0.3903
        mdK4C(0, 3, 2) = 1.7938
        mdK4C(1, 3, 2) = 1.7938
        mdK4C(0, 3, 3) = 0.2634
        mdK4C(1, 3, 3) = 0.2634
        mdK4C(0, 3, 4) = 0.0
        mdK4C(1, 3, 4) = -0.0051032944
        mdK4C(0, 3, 5) = 0.7965251375
        mdK4C(1, 3, 5) = 0.0134142758
        mdK4C(0, 3, 6) = 0.7018361544
        mdK4C(1, 3, 6) = 0.0237326338
        mdK4C(0, 3, 7) = 0.7031341712
        mdK4C(1, 3, 7) = 0.0145331321
        mdK4C(0, 4, 0) = -2.5831
        mdK4C(1, 4, 0) = -2.5831
        mdK4C(0, 4, 1) = -1.2523
        mdK4C(1, 4, 1) = -1.2523
        mdK4C(0, 4, 2) = -1.4856
        mdK4C(1, 4, 2) = -1.4856
        mdK4C(0, 4, 3) = -0.7121
        mdK4C(1, 4, 3) = -0.7121
        mdK4C(0, 4, 4) = -0.4495431098
        mdK4C(1, 4, 4) = -0.0418468028
        mdK4C(0, 4, 5) = -1.178525566
        mdK4C(1, 4, 5) = -0.0753527229
        mdK4C(0, 4, 6) = -1.0127063076
        mdK4C(1, 4, 6) = -0.0909845004
        mdK4C(0, 4, 7) = -1.2229461787
        mdK4C(1, 4, 7) = -0.0633962775
        mdK4C(0, 5, 0) = 2.288
        mdK4C(1, 5, 0) = 2.288
        mdK4C(0, 5, 1) = 1.8103
        mdK4C(1, 5, 1) = 1.8103
        mdK4C(0, 5, 2) = 1.483
        mdK4C(1, 5, 2) = 1.483
        mdK4C(0, 5, 3) = 1.1231
        mdK4C(1, 5, 3) = 1.1231

        mdK4C(0, 5, 4) = 0.9066924039
        mdK4C(1, 5, 4) = 0.3674729086

        mdK4C(0, 5, 5) = 0.8916549962
        mdK4C(1, 5, 5) = 0.2432479675
        mdK4C(0, 5, 6) = 0.7912128186
        mdK4C(1, 5, 6) = 0.2214796348
        mdK4C(0, 5, 7) = 0.8009125534
        mdK4C(1, 5, 7) = 0.1511609459

        mdK4C(0, 6, 0) = 0.0049
        mdK4C(1, 6, 0) = 0.0049
        mdK4C(0, 6, 1) = 0.0005
        mdK4C(1, 6, 1) = 0.0005
        mdK4C(0, 6, 2) = -0.0002
        mdK4C(1, 6, 2) = -0.0002
        mdK4C(0, 6, 3) = 0.0018
        mdK4C(1, 6, 3) = 0.0018
        mdK4C(0, 6, 4) = -0.0009048775
        mdK4C(1, 6, 4) = 0.1716697331
        mdK4C(0, 6, 5) = -0.0009673371
        mdK4C(1, 6, 5) = 0.145922696
        mdK4C(0, 6, 6) = -0.0001687144
        mdK4C(1, 6, 6) = 0.1414115085
        mdK4C(0, 6, 7) = -0.0000326806
        mdK4C(1, 6, 7) = 0.1216734156

        ' d/L1 for each surface curve, in decreasing order; interpolation relies on this order
        ' matching curve indices 0–7.
        mdk4dOverL1(0) = 0.5
        mdk4dOverL1(1) = 0.4
        mdk4dOverL1(2) = 0.3
        mdk4dOverL1(3) = 0.2
        mdk4dOverL1(4) = 0.1
        mdk4dOverL1(5) = 0.05
        mdk4dOverL1(6) = 0.03
        mdk4dOverL1(7) = 0.01

        mfK4aBarLimit(Ind2.C1) = 0.801
        mfK4aBarLimit(Ind2.C2) = 0.9993
        mfK4aBarLimit(Ind2.C3) = 1.4
        mfK4aBarLimit(Ind2.C4) = 1.952
        mfK4aBarLimit(Ind2.C5) = 4.002
        mfK4aBarLimit(Ind2.C6) = 10
        mfK4aBarLimit(Ind2.C7) = 10
        mfK4aBarLimit(7) = 10

        ' Layout is mdK5C(power row, curve): row j multiplies x^(6−j) for embedded curve 0–5.
        mdK5C(0, 0) = 23560.0#
        mdK5C(0, 1) = -77173.0#
        mdK5C(0, 2) = 10568.0#
        mdK5C(0, 3) = 0.0#
        mdK5C(0, 4) = 43.207
        mdK5C(0, 5) = 18.071

        mdK5C(1, 0) = -7077.5
        mdK5C(1, 1) = 44844.0#
        mdK5C(1, 2) = -9703.4
        mdK5C(1, 3) = 0.0#
        mdK5C(1, 4) = -79.641
        mdK5C(1, 5) = -46.526

        mdK5C(2, 0) = 566.6
        mdK5C(2, 1) = -9449.6
        mdK5C(2, 2) = 3345.1
        mdK5C(2, 3) = -3.3569
        mdK5C(2, 4) = 52.794
        mdK5C(2, 5) = 43.127

        mdK5C(3, 0) = -42.879
        mdK5C(3, 1) = 869.5
        mdK5C(3, 2) = -539.33
        mdK5C(3, 3) = -0.058
        mdK5C(3, 4) = -15.38
        mdK5C(3, 5) = -16.195

        mdK5C(4, 0) = 0.8372
        mdK5C(4, 1) = -37.06
        mdK5C(4, 2) = 37.898
        mdK5C(4, 3) = -1.4997
        mdK5C(4, 4) = -0.0035
        mdK5C(4, 5) = 0.4118

        mdK5C(5, 0) = 5.0667
        mdK5C(5, 1) = 4.653
        mdK5C(5, 2) = 2.1531
        mdK5C(5, 3) = 2.6139
        mdK5C(5, 4) = 2.2845
        mdK5C(5, 5) = 1.9682

        mdK5C(6, 0) = -0.0019
        mdK5C(6, 1) = -0.0031
        mdK5C(6, 2) = 0.0097
        mdK5C(6, 3) = -0.00006
        mdK5C(6, 4) = -0.0022
        mdK5C(6, 5) = -0.0004

        ' d/L2 for each embedded curve, also in decreasing order.
        mdk5dOverL2(0) = 0.99
        mdk5dOverL2(1) = 0.8
        mdk5dOverL2(2) = 0.6
        mdk5dOverL2(3) = 0.4
        mdk5dOverL2(4) = 0.2
        mdk5dOverL2(5) = 0.0

        mfK5aBarLimit(0) = 0.18
        mfK5aBarLimit(1) = 0.215
        mfK5aBarLimit(2) = 0.31
        mfK5aBarLimit(3) = 0.395
        mfK5aBarLimit(4) = 0.55
        mfK5aBarLimit(5) = 0.88

    End Sub


    ''' <summary>
    ''' CALCULATES ABar PER SECTION D.2 OF APPENDIX K
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Calc_Abar()
        Dim dYoungMod As Single
        Dim dStressRatio As Double

        Dim mdAtemp As Double
        Dim dYieldStress As Single

        ' The following are example accepted values and are only placed here for the user
        ' to know the accepted values
        ' mfYs = 90000# (ksi)
        ' mfYoungMod = 29500 (ksi)

        dYoungMod = CSng(mfYoungMod * gfDispToSIStress)
        dYieldStress = CSng(mfYs * gfDispToSIStress)

        mdAtemp = mdCTOD * gfDispToSILinear

        dStressRatio = mfStressAppK / dYieldStress
        ' Both branches give 1/(2π·0.25) ≈ 0.637 at a stress ratio of 0.5, so the constant is
        ' continuous there.
        If dStressRatio <= 0.5 Then
            mdBritFractConst = 1 / (2 * 3.14159 * dStressRatio ^ 2)
        Else
            mdBritFractConst = 1 / (2 * 3.14159 * (dStressRatio - 0.25))
        End If

        ' Abar = constant · CTOD / (yield/E). Example: constant 0.637, CTOD 0.25, yield 450, E
        ' 207000 gives 0.637·0.25/0.002174 ≈ 73.2 in SI length.
        mdAbar = mdBritFractConst * mdAtemp / (dYieldStress / dYoungMod)

    End Sub

    Private Sub InitializeConvergeValues()

        Dim mdScale As Double

        mdScale = SetScale()
        ' This overwrites the public flow stress with the SI value scaled by SetScale.
        mfFlowStress = CSng(mdScale * (mfYs * gfDispToSIStress))

        ' This is the target that the collapse ratio in Getd2cLimitArray and Getd2cFinal is
        ' matched against.
        mdStressRatio = mfStressAppK / mfFlowStress
        mdBritFracPass = True
        mdPlastCollapsePass = True
        mdErrorCriteria = 0.0001
        md2cUser = 2 * md_cLength(1)

    End Sub

    ''' <summary>
    ''' CALCULATES MAXIMUM FAILURE FOR APPENDIX K
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CalcGeoSingle()


        ' Calculate failure for the single flaw at first surface breaking point
        If miFlawType = 1 Then
            ' Surface flaws are checked with depth a and embedded ones with height 2a; lengths are
            ' always passed as 2c.
            mdBritFracPass = CalcSurfL1Max(md_aDepth(1), 2 * md_cLength(1))
        Else
            mdBritFracPass = CalcEmbL1Max(2 * md_aDepth(1), 2 * md_cLength(1))
        End If

        mdPlastCollapsePass = Calc_L2Max()

    End Sub

    ''' <summary>
    ''' CALCULATES THE APPENDIX K MAXIMUM HALF FLAW LENGTH FOR A SURFACE CRACK IN THE PIPE WALL
    ''' </summary>
    ''' <param name="daD">OPTIONAL PARAMETER THAT IS USED IN FATIGUE TO FIND MAX STRESS</param>
    ''' <param name="dcL">OPTIONAL PARAMETER THAT USED ONLY IN BATCH MODE OR FOR UI LOOPS</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function CalcSurfL1Max(Optional ByRef daD As Double = 0, Optional ByRef dcL As Double = 0) As Boolean
        Dim mdYtemp As Double
        Dim mdYvalue As Double
        Dim mdL1_d As Double
        Dim mdarrK4_Abar_d(7) As Double
        Dim mdYdouble As Double
        Dim iLowIndex As Short
        Dim iMetPassStatus As Boolean

        Dim dPipeWall_t As Single
        Dim dPipeD As Single

        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)
        dPipeWall_t = CSng(mfWallThickForm * gfDispToSILinear)

        iMetPassStatus = True
        mdYdouble = mdAbar / dPipeWall_t

        SetAbarTLimits(mdarrK4_Abar_d)
        Dim iUpIndex As Short
        iUpIndex = 0

        ' At Abar/t ≥ 0.5 the second coefficient set of mdK4C is used.
        If mdYdouble >= 0.5 Then
            iUpIndex = 1 ' Two geometries to look at (i.e. K(1,x,i) & K(2,x,i))
        End If

        iLowIndex = -1

        Dim iCurIndex As Short

        'FOR ALL VALS IN K(1 or 2,d,i)
        If mdYdouble <= 10 Then
            ' Each curve i gives a critical depth Y·t. The first curve whose depth falls below the
            ' flaw depth, while Abar/t is still under that curve's limit, sets the lower
            ' interpolation index.
            For iCurIndex = 0 To miMaxInd
                mdYvalue = CalcYValue(iUpIndex, iCurIndex, mdYdouble)
                If mdYvalue > 0 Then
                    mdYtemp = mdYvalue * dPipeWall_t
                    mdarrk4_d(iCurIndex) = mdYtemp
                    If mdYtemp < daD And mdYdouble < mdarrK4_Abar_d(iCurIndex) Then
                        iLowIndex = iCurIndex
                        ' Setting the counter to miMaxInd makes Next step past it and end the
                        ' loop, so later curves keep their old values; entry 1 is also filled
                        ' below when the match is at curve 0.
                        iCurIndex = miMaxInd
                    End If
                Else
                    ' A non-positive Y is stored as −1, which makes L1MaxInterpolation fall back
                    ' to the circumference if it is chosen.
                    mdarrk4_d(iCurIndex) = -1
                End If
            Next
            ' With no match the counter ends at miMaxInd + 1, so the last curve is used.
            If iLowIndex < 0 Then iLowIndex = iCurIndex - 1
            If iLowIndex = 0 Then
                mdYvalue = CalcYValue(iUpIndex, 1, mdYdouble)
                If mdYvalue > 0 Then mdarrk4_d(1) = mdYvalue * dPipeWall_t Else mdarrk4_d(1) = -1
            End If

            mdL1_d = L1MaxInterpolation(iLowIndex, mdYvalue, mdarrk4_d, daD)
            ' Brittle fracture fails only for a positive limit that is no longer than the flaw
            ' length; a non-positive limit counts as a pass and is replaced by the circumference
            ' below.
            If (mdL1_d <= dcL) And (mdL1_d > 0) Then
                iMetPassStatus = False
            Else
                iMetPassStatus = True
            End If
        Else
            ' Abar/t above 10 is beyond the curves, so the limit is the full circumference and the
            ' check passes.
            mdL1_d = 3.14159 * dPipeD
            iMetPassStatus = True
        End If
        If mdL1_d > 0 Then
            mdL1max = mdL1_d
        Else
            mdL1max = 3.14159 * dPipeD
        End If

        Return iMetPassStatus

    End Function


    ''' <summary>
    ''' SETS LIMIT ON acr/t SECTION DEPTH RATIOS
    ''' </summary>
    ''' <param name="dAbarT_Limit">ACTUAL BY REFERENCE ARRAY THAT GETS FILLED IN THIS ROUTINE</param>
    ''' <remarks></remarks>
    Private Sub SetAbarTLimits(ByRef dAbarT_Limit() As Double)
        Dim i As Short

        dAbarT_Limit(Ind2.C1) = 0.801#
        dAbarT_Limit(Ind2.C2) = 0.9993#
        dAbarT_Limit(Ind2.C3) = 1.4
        dAbarT_Limit(Ind2.C4) = 1.952
        dAbarT_Limit(Ind2.C5) = 4.002
        For i = 5 To 7
            dAbarT_Limit(i) = 10
        Next

    End Sub

    ''' <summary>
    ''' CALCULATES ACTUAL VALUE OF Y BASED ON INPUTS
    ''' </summary>
    ''' <param name="iInd1">THE FIRST INDEX INTO THE C1-C8 ARRAY</param>
    ''' <param name="iInd3">CURRENT INDEX BEING CALCULATED FOR</param>
    ''' <param name="x">Abar RATIO</param>
    ''' <returns>Double</returns>
    ''' <remarks>Performs the first and second(conditional) leg of calculation in Appendix K</remarks>
    Private Function CalcYValue(ByVal iInd1 As Short, ByVal iInd3 As Short, ByVal x As Double) As Double
        Dim mdY As Double

        mdY = -1
        If miFlawType = 1 Then
            mdY = mdK4C(iInd1, 0, iInd3) * x ^ 6 _
                  + mdK4C(iInd1, 1, iInd3) * x ^ 5 _
                  + mdK4C(iInd1, 2, iInd3) * x ^ 4 _
                  + mdK4C(iInd1, 3, iInd3) * x ^ 3 _
                  + mdK4C(iInd1, 4, iInd3) * x ^ 2 _
                  + mdK4C(iInd1, 5, iInd3) * x ^ 1 _
                  + mdK4C(iInd1, 6, iInd3)
        Else
            mdY = mdK5C(0, iInd3) * x ^ 6 _
                     + mdK5C(1, iInd3) * x ^ 5 _
                     + mdK5C(2, iInd3) * x ^ 4 _
                     + mdK5C(3, iInd3) * x ^ 3 _
                     + mdK5C(4, iInd3) * x ^ 2 _
                     + mdK5C(5, iInd3) * x ^ 1 _
                     + mdK5C(6, iInd3)
        End If

        Return mdY

    End Function

    ''' <summary>
    ''' INTERPOLATION CALC 
    ''' </summary>
    ''' <param name="iLowInd">THE INDEX TO FIND THE LOWER PART OF THE INTERPOLATION</param>
    ''' <param name="d_dOverT">CURRENT d/t RATIO BEING CALCULATED</param>
    ''' <param name="darr">THE ARRAY OF VALUES THAT GETS INTERPOLATED ON</param>
    ''' <param name="daD">THE DEPTH INPUT</param>
    ''' <returns>Double</returns>
    ''' <remarks></remarks>
    Private Function L1MaxInterpolation(ByVal iLowInd As Short, ByVal d_dOverT As Double, ByVal darr As Object, ByRef daD As Double) As Double


        Dim mdDelX As Double
        Dim mdDelY As Double
        Dim mdBase As Double
        Dim mdHeight As Double
        Dim mdL1max_d As Double
        Dim dPipeWall_t As Single
        Dim dPipeD As Single

        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)
        dPipeWall_t = CSng(mfWallThickForm * gfDispToSILinear)

        ' Curve 0 has no curve above it, so index 1 is used to keep a lower neighbour at iLowInd −
        ' 1.
        If iLowInd = 0 Then iLowInd = 1

        If (darr(iLowInd) > 0) And _
           (darr(iLowInd - 1) > 0) And _
           (darr(iLowInd) <> darr(iLowInd - 1)) Then


            ' basically at most there are 4 d/t lines to interpolate between
            ' based upon input for S1, S2, tau, theta stress values (D.6, D.7, D.8, D.9)
            ' if the parameters happen to fall within the 4th spot in the array then the interpolation
            ' occurs on the d/t lines in spot 4 (index iLowInd-1) and spot 5(index iLowInd), meaning that
            ' low on dOverT (first leg) will be index iLowInd-1 , whereas high dOverT (second leg) will be
            ' index "In-addition to Input" iLowInd. high and low are in terms of actual numbers. not numbers appearing in array
            mdDelY = darr(iLowInd - 1) / dPipeWall_t - _
                     darr(iLowInd) / dPipeWall_t
            mdDelX = daD / dPipeWall_t - _
                     darr(iLowInd) / dPipeWall_t

            ' Linear interpolation of d/L between the two curves at the flaw depth, where t
            ' cancels. Example: surface curves 2 and 3 (d/L 0.3 and 0.2) at depths 6 and 4 with
            ' flaw depth 5 give 0.1·(1/2) + 0.2 = 0.25 and L = 5/0.25 = 20.
            If miFlawType = 1 Then
                mdBase = (mdk4dOverL1(iLowInd - 1) - mdk4dOverL1(iLowInd))
                mdHeight = mdBase * mdDelX / mdDelY + mdk4dOverL1(iLowInd)
            Else
                mdBase = (mdk5dOverL2(iLowInd - 1) - mdk5dOverL2(iLowInd))
                mdHeight = mdBase * mdDelX / mdDelY + mdk5dOverL2(iLowInd)
            End If

            ' The limit length is the flaw depth divided by the interpolated d/L ratio.
            mdL1max_d = daD / mdHeight

        Else
            ' THIS MAKES THE CODE WORK IF SOLUTION IS OUTSIDE OF RANGE
            ' WHEN IN CHART MODE, THE POUND SIGN WITH LINE WITHING SHOULD HAPPEN IN SECOND PART OF CONDITION
            If Not gbBatchmode AndAlso mbShowMsg = False Then
                ' Shown at most once per CalcAppK call, because mbShowMsg is cleared at its start,
                ' and never in batch mode.
                MessageBox.Show("The Failure analysis parameters are outside of the range of application for reference used." & vbCrLf & _
                                "The failure limit is artificially set to the pipe circumference. ", _
                                "Algorithm Limitation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                mbShowMsg = True
            End If

            mdL1max_d = 3.14159 * dPipeD
        End If

        Return mdL1max_d

    End Function


    ''' <summary>
    ''' CALCULATES THE APPENDIX K MAXIMUM HALF FLAW LENGTH FOR AN EMBEDDED CRACK IN THE PIPE WALL
    ''' </summary>
    ''' <param name="daD">OPTIONAL PARAMETER THAT IS USED IN FATIGUE TO FIND MAX STRESS</param>
    ''' <param name="dcL">OPTIONAL PARAMETER THAT USED ONLY IN BATCH MODE OR FOR UI LOOPS</param>
    ''' <returns>Boolean</returns> 
    ''' <remarks></remarks>
    Private Function CalcEmbL1Max(Optional ByRef daD As Double = 0, Optional ByRef dcL As Double = 0) As Boolean
        Dim iMetPassStatus As Boolean

        Dim mdYdouble As Double
        Dim mdYTemp As Double
        Dim mdL1_d As Double
        Dim iFirstIndex As Short
        Dim iLowIndex As Short
        Dim mdYvalue As Double
        Dim i As Short
        Dim dPipeD As Single

        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)

        iMetPassStatus = True
        iFirstIndex = 0

        iLowIndex = -1
        ' The ratio is set for every geometry option from Abar and the flaw depth.
        mdYdouble = mdAbar / (2 * mf_Geo_L_p_Form * gfDispToSILinear + daD)
        ' 0.88 is the top of the embedded-flaw Abar range; at or above it the limit is the full
        ' circumference.
        If mdYdouble < 0.88 Then
            For i = 0 To miMaxInd
                mdYvalue = CalcYValue(iFirstIndex, i, mdYdouble)
                ' Only Y values in (0, 0.71] are accepted, and depths are scaled by mf_teff.
                If mdYvalue > 0 And mdYvalue <= 0.71 Then
                    mdYTemp = mdYvalue * mf_teff
                    mdarrk5_d(i) = mdYTemp
                    If mdYTemp < daD Then
                        iLowIndex = i
                        i = miMaxInd
                    End If
                Else
                    mdarrk5_d(i) = -1

                End If
            Next
            ' Without a match the counter ends at miMaxInd + 1, so the last curve is used.
            If iLowIndex < 0 Then iLowIndex = i - 1
            If iLowIndex = 0 Then
                mdYvalue = CalcYValue(iFirstIndex, 1, mdYdouble)
                If mdYvalue > 0 And mdYvalue <= 0.71 Then mdarrk5_d(1) = mdYvalue * mf_teff Else mdarrk5_d(1) = -1
            End If
            mdL1_d = L1MaxInterpolation(iLowIndex, mdYvalue, mdarrk5_d, daD)
            If mdL1_d <= dcL And mdL1_d > 0 Then
                iMetPassStatus = False
            Else
                iMetPassStatus = True
            End If
        Else
            mdL1_d = 3.14159 * dPipeD
            iMetPassStatus = True
        End If

        If mdL1_d > 0 Then
            mdL1max = mdL1_d
        Else
            mdL1max = 3.14159 * dPipeD
        End If

        Return iMetPassStatus

    End Function

    ''' <summary>
    ''' CALCULATES THE APPENDIX K MAXIMUM FLAW LENGTH
    ''' </summary>
    ''' <param name="daD">OPTIONAL PARAMETER THAT IS USED IN FATIGUE TO FIND MAX STRESS</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function Calc_L2Max(Optional ByRef daD As Double = 0) As Boolean
        Dim idaDx As Double
        Dim idaD_t As Double
        Dim dTo_d As Double
        Dim iLoopCnt As Double
        Dim dBetta As Double
        Dim bGotNetta As Boolean
        Dim dCalcLowVal As Double
        Dim dTest As Double
        Dim d2cLimit() As Double
        ReDim d2cLimit(0)
        Dim dCur_2c As Double
        Dim dCosTerm As Double
        Dim dSinTerm As Double
        Dim dCalcRatio As Double
        Dim dCurDiff As Double
        Dim dDiffLimit As Double
        Dim i2cCnt As Double
        Dim bDone As Boolean
        Dim md2cMaxTimes2 As Double
        Dim dPrevDiff As Double

        Dim dPipeD As Double

        Calc_L2Max = False
        dTo_d = 0
        dPrevDiff = 0
        iLoopCnt = 0
        i2cCnt = 0
        dDiffLimit = 0.001
        ' DETERMINE D/T 
        SetdaD(daD)
        ' η is the flaw depth as a fraction of the wall thickness, both in SI.
        mdNetta = daD / (mfWallThickForm * gfDispToSILinear)
        Do
            Getd2cLimitArray(idaDx, dTo_d, dBetta, dCosTerm, dSinTerm, dCalcRatio, dCurDiff, dDiffLimit, i2cCnt, d2cLimit)
            Getd2cFinal(idaDx, dTo_d, dBetta, dCosTerm, dSinTerm, dCalcRatio, dCurDiff, dDiffLimit, i2cCnt, d2cLimit, bDone)
        Loop Until bDone = True

        ' Plastic collapse passes when the limit length is at least md2cUser, which is the
        ' length of the flaw being evaluated.
        If idaDx < md2cUser Then
            Calc_L2Max = False
        Else
            Calc_L2Max = True
        End If
        ' A non-positive result is stored as 0.
        If idaDx > 0 Then
            mdL2max = idaDx

        Else
            mdL2max = 0
        End If

    End Function

    ''' <summary>
    ''' SETS THE DEPTH
    ''' </summary>
    ''' <param name="daD">THE DEPTH INPUT AND OUTPUT</param>
    ''' <remarks></remarks>
    Private Sub SetdaD(ByRef daD As Double)

        If daD = 0 Then
            If miFlawType = 1 Then
                daD = md_aDepth(1)
            Else
                daD = 2 * md_aDepth(1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' FILLS THE ARRAY THAT HOLDS THE 2c LIMIT VALUES
    ''' </summary>
    ''' <param name="dCur_2c">THE CURRENT ANGULAR LENGTH OF THE FLAW</param>
    ''' <param name="iLoopCnt">THE CURRENT ITERATION COUNT</param>
    ''' <param name="dBetta">THE BETTA CALCULATION VAR</param>
    ''' <param name="dCosTerm">THE COS CALCULATION TERM</param>
    ''' <param name="dSinTerm">THE SIN CALCULATION TERM</param>
    ''' <param name="dCalcRatio">THE RATIO CALCULATION VAR</param>
    ''' <param name="dCurDiff">THE RANGE OF THE DIFFERENCE FOR LOOP CALCULATION</param>
    ''' <param name="dDiffLimit">THE LIMIT ON THE CALCULATION FOR LOOP CALC</param>
    ''' <param name="i2cCnt">THE CURRENT 2c COUNTER</param>
    ''' <param name="d2cLimit">ACTUAL ARRAY OF 2c LIMITS THAT NEED TO HAVE VALUES FILLED</param>
    ''' <remarks></remarks>
    Private Sub Getd2cLimitArray(ByRef dCur_2c As Double, ByRef iLoopCnt As Double, ByRef dBetta As Double, _
                                 ByRef dCosTerm As Double, ByRef dSinTerm As Double, ByRef dCalcRatio As Double, _
                                 ByRef dCurDiff As Double, ByRef dDiffLimit As Double, ByRef i2cCnt As Double, _
                                 ByRef d2cLimit() As Double)
        Dim dPipeR As Double ' r = R in Eq. K-7
        Dim dPipeD As Single

        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)


        dPipeR = dPipeD / 2
        ' Coarse scan over whole SI length units, from 1 up to the rounded circumference, where β
        ' = 2c/(πD) is the fraction of the circumference the flaw spans.
        For dCur_2c = 1 To Math.Round(dPipeD * 3.14159)
            iLoopCnt = iLoopCnt + 1
            dBetta = dCur_2c / (3.14159 * dPipeD)
            dCosTerm = Math.Cos(mdNetta * dBetta * 3.14159)
            dSinTerm = (mdNetta * Math.Sin(2 * dBetta * 3.14159)) / 2
            ' The collapse ratio is (cos(ηβπ) − η·sin(2βπ)/2) divided by a factor that rises
            ' linearly from 1 at ηβ = 0 to 1.2732406... at ηβ = 0.025 and stays there, so both
            ' branches agree at the join. Example: η = 0.2, β = 0.1 gives ηβ = 0.02, a factor of 1
            ' + 0.27324·0.8 = 1.2186, and a ratio of (0.99803 − 0.05878)/1.2186 ≈ 0.771.
            If mdNetta * dBetta <= 0.025 Then
                dCalcRatio = (dCosTerm - dSinTerm) / (1 + (0.2732406201955062 * (mdNetta * dBetta / 0.025)))
            Else
                dCalcRatio = (dCosTerm - dSinTerm) / 1.2732406201955062
            End If
            dCurDiff = Math.Abs(mdStressRatio - dCalcRatio)
            ' Every length whose ratio lies within dDiffLimit of the target stress ratio is
            ' appended from index 1 up, so d2cLimit(1) is always the shortest hit of the scans so
            ' far.
            If dCurDiff < dDiffLimit Then
                i2cCnt = i2cCnt + 1
                ReDim Preserve d2cLimit(CInt(i2cCnt))
                d2cLimit(CInt(i2cCnt)) = dCur_2c
            End If
        Next

    End Sub

    ''' <summary>
    ''' FINDS THE APPENDIX K MAXIMUM FLAW LENGTH USING THE LIMIT ARRAY 
    ''' </summary>
    ''' <param name="dCur_2c">THE CURRENT ANGULAR LENGTH OF THE FLAW</param>
    ''' <param name="iLoopCnt">THE CURRENT ITERATION COUNT</param>
    ''' <param name="dBetta">THE BETTA CALCULATION VAR</param>
    ''' <param name="dCosTerm">THE COS CALCULATION TERM</param>
    ''' <param name="dSinTerm">THE SIN CALCULATION TERM</param>
    ''' <param name="dCalcRatio">THE RATIO CALCULATION VAR</param>
    ''' <param name="dCurDiff">THE RANGE OF THE DIFFERENCE FOR LOOP CALCULATION</param>
    ''' <param name="dDiffLimit">THE LIMIT ON THE CALCULATION FOR LOOP CALC</param>
    ''' <param name="i2cCnt">THE CURRENT 2c COUNTER</param>
    ''' <param name="d2cLimit">ACTUAL ARRAY OF 2c LIMITS THAT NEED TO HAVE VALUES FILLED</param>
    ''' <param name="bDone">THE EXIT CONDITION FLAG TO STOP LOOP</param>
    ''' <remarks></remarks>
    Private Sub Getd2cFinal(ByRef dCur_2c As Double, ByRef iLoopCnt As Double, ByRef dBetta As Double, _
                            ByRef dCosTerm As Double, ByRef dSinTerm As Double, ByRef dCalcRatio As Double, _
                            ByRef dCurDiff As Double, ByRef dDiffLimit As Double, ByRef i2cCnt As Double, _
                            ByRef d2cLimit() As Double, ByRef bDone As Boolean)
        Dim dStep As Double
        Dim dPrevDiff As Double
        Dim dPipeD As Single


        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)

        dPrevDiff = 10000
        If i2cCnt > 0 Then
            ' Refinement starts from the shortest coarse hit and steps 0.25 SI units at a time. A
            ' better match keeps the step, and a worse or near-zero one reverses it and shrinks it
            ' by 0.9, so the search closes in on the crossing.
            dCur_2c = d2cLimit(1)
            dStep = 0.25
            Do
                iLoopCnt = iLoopCnt + 1
                dCur_2c = dCur_2c + dStep
                dBetta = dCur_2c / (3.14159 * dPipeD)
                dCosTerm = Math.Cos(mdNetta * dBetta * 3.14159)
                dSinTerm = (mdNetta * Math.Sin(2 * dBetta * 3.14159)) / 2
                If mdNetta * dBetta <= 0.025 Then
                    dCalcRatio = (dCosTerm - dSinTerm) / (1 + (0.2732406201955062 * (mdNetta * dBetta / 0.025)))
                Else
                    dCalcRatio = (dCosTerm - dSinTerm) / 1.2732406201955062
                End If
                dCurDiff = Math.Abs(mdStressRatio - dCalcRatio)
                If dCurDiff < dPrevDiff And dCurDiff > 0 And dCurDiff > 0.0000000001 Then
                    dStep = dStep
                Else
                    dStep = dStep * -0.9
                End If
                dPrevDiff = dCurDiff
                ' Stops once the length reaches the circumference or the step shrinks below 1e-10.
                ' The loop test also stops it when the match is within mdErrorCriteria or the
                ' length drops to zero.
                If dCur_2c >= (3.14159 * dPipeD) Or Math.Abs(dStep) < 0.0000000001 Then Exit Do
            Loop While dCurDiff > mdErrorCriteria And dCur_2c > 0

            ' After a refinement the outer loop in Calc_L2Max always ends; only the tolerance
            ' branch can ask for another scan.
            If bDone = False Then
                bDone = True

            End If

        Else
            ' No hit means the tolerance doubles and the caller scans again: 0.001, 0.002, ...
            ' 0.128. The scan at 0.128 is the last, and a miss there sets the length to the full
            ' circumference, so at most eight scans run.
            If dDiffLimit > 0.1 Then
                bDone = True

                dCur_2c = 3.14159 * dPipeD

            Else
                dDiffLimit = dDiffLimit * 2
            End If

        End If

    End Sub

    ''' <summary>
    ''' MAIN APPENDIX K ANALYSIS USING FATIGUE FLAW CALCULATIONS
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CalcGeoFatigue()

        Dim iGeoLimitInd As Integer
        Dim arrLimits(,) As Object
        Dim iHigh As Integer
        Dim i As Integer
        Dim iLow As Integer
        Dim iDiff As Integer
        Dim iMid As Integer

        iGeoLimitInd = FindGeoLimitInd()
        iHigh = iGeoLimitInd
        i = 1
        iLow = 1

        ReDim arrLimits(Math.Max(iGeoLimitInd, 1), 4)

        ' Initial Fatigue Calculations. 
        If miFlawType = 1 Then
            mdBritFracPass = CalcSurfL1Max(md_aDepth(i), 2 * md_cLength(i))
            mdPlastCollapsePass = Calc_L2Max(md_aDepth(i))
        Else
            mdBritFracPass = CalcEmbL1Max(2 * md_aDepth(i), 2 * md_cLength(i))
            mdPlastCollapsePass = Calc_L2Max(2 * md_aDepth(i))
        End If


        If miFlawType = 1 Then
            arrLimits(i, 1) = md_aDepth(i)
        Else
            arrLimits(i, 1) = 2 * md_aDepth(i)
        End If

        arrLimits(i, 2) = 2 * md_cLength(i)
        arrLimits(i, 3) = mdL1max
        arrLimits(i, 4) = mdL2max

        ' If below has failed then end function


        If mdBritFracPass = True And mdPlastCollapsePass = True Then

            'Check Geometry #2 = Life = INUMP for Failure
            md2cUser = 2 * md_cLength(iGeoLimitInd)
            If miFlawType = 1 Then
                mdBritFracPass = CalcSurfL1Max(md_aDepth(iGeoLimitInd), _
                                               2 * md_cLength(iGeoLimitInd))
                mdPlastCollapsePass = Calc_L2Max(md_aDepth(iGeoLimitInd))
            Else
                mdBritFracPass = CalcEmbL1Max(2 * md_aDepth(iGeoLimitInd), _
                                              2 * md_cLength(iGeoLimitInd))
                mdPlastCollapsePass = Calc_L2Max(2 * md_aDepth(iGeoLimitInd))
            End If


            If miFlawType = 1 Then ' Was surface flaw type
                arrLimits(iGeoLimitInd, 1) = md_aDepth(iGeoLimitInd)
            Else ' Was embedded flaw type
                arrLimits(iGeoLimitInd, 1) = 2 * md_aDepth(iGeoLimitInd)
            End If

            arrLimits(iGeoLimitInd, 2) = 2 * md_cLength(iGeoLimitInd)
            arrLimits(iGeoLimitInd, 3) = mdL1max
            arrLimits(iGeoLimitInd, 4) = mdL2max


            ' Both ends were checked: index 1 passes and the geometry-limit index fails. The
            ' search keeps iLow on a passing index and iHigh on a failing one until they are
            ' adjacent.
            If mdBritFracPass = False Or mdPlastCollapsePass = False Then
                ' Perform a binary search to find the point of failure
                Do
                    ' CInt rounds halves to even. With iLow = 1 and iHigh = 8, (8 − 1)/2 + 1 = 4.5
                    ' becomes 4; with iHigh = 10, 5.5 becomes 6.
                    iMid = CInt(((iHigh - iLow) / 2) + iLow)

                    'Check Geometry #2 = Life = INUMP for Failure
                    md2cUser = 2 * md_cLength(iMid)
                    If miFlawType = 1 Then
                        mdBritFracPass = CalcSurfL1Max(md_aDepth(iMid), 2 * md_cLength(iMid))
                        mdPlastCollapsePass = Calc_L2Max(md_aDepth(iMid))

                    Else
                        mdBritFracPass = CalcEmbL1Max(2 * md_aDepth(iMid), 2 * md_cLength(iMid))
                        mdPlastCollapsePass = Calc_L2Max(2 * md_aDepth(iMid))
                    End If


                    If miFlawType = 1 Then
                        arrLimits(iMid, 1) = md_aDepth(iMid)
                    Else
                        arrLimits(iMid, 1) = 2 * md_aDepth(iMid)
                    End If

                    arrLimits(iMid, 2) = 2 * md_cLength(iMid)
                    arrLimits(iMid, 3) = mdL1max
                    arrLimits(iMid, 4) = mdL2max


                    If mdBritFracPass = True And mdPlastCollapsePass = True Then
                        iLow = iMid
                        iDiff = iHigh - iMid
                    Else
                        iHigh = iMid
                        iDiff = iMid - iLow
                    End If

                Loop Until iDiff < 2
                ' miFailInd is the first failing index; its results are restored if the last test passed.
                miFailInd = iHigh
                If iMid <> iHigh Then
                    md2cUser = 2 * md_cLength(iHigh)
                    If miFlawType = 1 Then
                        mdBritFracPass = CalcSurfL1Max(md_aDepth(iHigh), 2 * md_cLength(iHigh))
                        mdPlastCollapsePass = Calc_L2Max(md_aDepth(iHigh))
                    Else
                        mdBritFracPass = CalcEmbL1Max(2 * md_aDepth(iHigh), 2 * md_cLength(iHigh))
                        mdPlastCollapsePass = Calc_L2Max(2 * md_aDepth(iHigh))
                    End If
                End If
            Else
                ' The flaw still passes at the 10 % circumference limit, so that limit index is
                ' reported.
                miFailInd = iGeoLimitInd

            End If
        Else
            ' The initial flaw (index 1) already fails.
            miFailInd = iLow
        End If


    End Sub

    ''' <summary>
    ''' FINDS THE LIMIT OF FRACTURE GEOMETRY
    ''' </summary>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Private Function FindGeoLimitInd() As Integer
        ' Calculate the Max Geometry limit
        Dim idx As Integer
        Dim iGeoLimit As Double
        Dim dPipeD As Single

        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)

        ' If no flaw length exceeds the limit, the last index is used. If the very first length
        ' exceeds it, 0 is returned.
        idx = md_aDepth.GetUpperBound(0)

        ' Ten percent of the circumference. Example: D = 610 gives 0.1·π·610 ≈ 191.6 in SI length.
        iGeoLimit = 0.1 * dPipeD * 3.14159

        ' Index 0 of the depth and length arrays is not used; flaw histories start at index 1.
        For l As Integer = 1 To md_aDepth.GetUpperBound(0)
            If 2 * md_cLength(l) > iGeoLimit Then
                idx = l - 1
                Exit For
            End If
        Next

        Return idx

    End Function

    ''' <summary>
    ''' MAIN APPENDIX K ANALYSIS USING CRITICAL FLAW CALCULATIONS
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CalcGeoCritical()

        Dim md_aTemp As Double
        Dim md_cTemp As Double
        Dim kOutLoop As Short

        md_aTemp = 0
        md_cTemp = 0


        For kOutLoop = 1 To 10

            md_aTemp = md_aTemp + mdDepthIncrement
            If miFlawType = 1 Then
                ' Trial surface flaws are given a length of twice the depth, and embedded ones a
                ' length equal to their height.
                md_cTemp = 2 * md_aTemp
                md2cUser = md_cTemp
                mdBritFracPass = CalcSurfL1Max(md_aTemp, md_cTemp)
                mdPlastCollapsePass = Calc_L2Max(md_aTemp)
            Else
                md_cTemp = md_aTemp
                md2cUser = md_cTemp
                mdBritFracPass = CalcEmbL1Max(md_aTemp, md_cTemp)
                mdPlastCollapsePass = Calc_L2Max(md_aTemp)
            End If
            ' Indices 1–10 are filled; index 0 is not used.
            mdD(kOutLoop) = md_aTemp
            mdL(1, kOutLoop) = mdL1max
            mdL(2, kOutLoop) = mdL2max
        Next

    End Sub


    ''' <summary>
    ''' COMMON SUBROUTINE THAT SETS GLOBAL VARIABLES THAT ARE COMMON TO ALL GEOMETRY APP. K CALCULATIONS
    ''' </summary>
    ''' <param name="lFracLoop">IS THE LOOP CURRENT STRESS NODE THAT IS PASSED INTO THIS ROUTINE</param>
    ''' <remarks></remarks>
    Private Sub SetGlobals(ByVal lFracLoop As Integer)
        Dim f_cTemp As Single
        Dim dPipeD As Single


        Dim fConvert As Double

        dPipeD = CSng(mfPipeDForm * gfDispToSILinear)

        ' Per-node results grow with Preserve so earlier nodes keep their entries at their own
        ' index.
        ReDim Preserve mdAppK_GeoLimit(lFracLoop)
        ReDim Preserve mdAppK_L1max(lFracLoop)
        ReDim Preserve mdAppK_L2Max(lFracLoop)
        ReDim Preserve mbAppK_BritFracPass(lFracLoop)
        ReDim Preserve mbAppK_PlasticColPass(lFracLoop)
        ReDim Preserve mfSafeFacRes(lFracLoop)
        ReDim Preserve msAppKPassFail(lFracLoop)


        ' Units 0 means results stay in SI; otherwise they are converted back to display units.
        If miUnits = 0 Then ' Then already in si units (metric)
            fConvert = 1 ' Leave in SI
        Else
            fConvert = gfSILinearToDisp
        End If


        mdAppK_GeoLimit(lFracLoop) = 0.1 * (3.14159 * dPipeD) * fConvert
        mdAppK_L1max(lFracLoop) = mdL1max * fConvert
        mdAppK_L2Max(lFracLoop) = mdL2max * fConvert
        mbAppK_BritFracPass(lFracLoop) = mdBritFracPass
        mbAppK_PlasticColPass(lFracLoop) = mdPlastCollapsePass

        ' Geometry Option 3 = Critical Flaw set global variable

        If miFracGeoOpts = 2 Then
            ' Recreated without Preserve, so only the latest node's critical-flaw curve is kept.
            ReDim mf_aFracRes(10)
            ReDim mf_atFracRes(10)
            ReDim mf_LrRes(10)
            ReDim mf_DelrRes(10)

            ' Save the variables for the graphs.
            Dim iLoop2 As Short

            For iLoop2 = 1 To 10
                mf_aFracRes(iLoop2) = mdD(iLoop2) * fConvert
                ' a/t is rounded to two decimals.
                mf_atFracRes(iLoop2) = CSng(Math.Round(mf_aFracRes(iLoop2) / mfWallThickForm, 2).ToString)
                mf_LrRes(iLoop2) = mdL(1, iLoop2) * fConvert
                mf_DelrRes(iLoop2) = mdL(2, iLoop2) * fConvert
            Next

        End If

        If miFracGeoOpts = 1 Then
            ReDim Preserve mfFailLineRes(lFracLoop)
            ReDim Preserve mfTimeRes(lFracLoop)

            mfFailLineRes(lFracLoop) = miFailInd
            mfCnt = miFailInd
            ' Life at the failure index divided by 365; for example 7300 gives 20.
            mfTimeRes(lFracLoop) = mfLife(CInt(mfCnt)) / 365
        End If

        ' Saves the FatigueLive case names for the stress nodes.
        If miStressDefn = 2 Then
            ReDim Preserve msCaseName(lFracLoop)
            If miFracGeoOpts = 0 Then
                msCaseName(lFracLoop) = "GeoOption1"
            ElseIf miFracGeoOpts = 1 Then
                msCaseName(lFracLoop) = "GeoOption2"
            End If
        End If

        ' Pick off default value = User input value
        If miFracGeoOpts = 0 Then
            ' Single flaw uses the form length; fatigue uses 2c at the failure index in result
            ' units.
            f_cTemp = mf_cLengthForm
        ElseIf miFracGeoOpts = 1 Then
            f_cTemp = CSng(2 * md_cLength(CInt(mfCnt)) * fConvert)
        End If


        ' Save the Mimimum Safety Factor
        If miFracGeoOpts <> 2 Then
            ' The safety factor is the smaller of the two limits over the flaw length. Example: L1
            ' = 120, L2 = 90, flaw 30 gives 3.0.
            If mdAppK_L1max(lFracLoop) < mdAppK_L2Max(lFracLoop) Then
                mfSafeFacRes(lFracLoop) = CSng(mdAppK_L1max(lFracLoop) / f_cTemp)
            Else
                mfSafeFacRes(lFracLoop) = CSng(mdAppK_L2Max(lFracLoop) / f_cTemp)
            End If
        Else
            ' The critical-flaw option reports a fixed factor of 1.
            mfSafeFacRes(lFracLoop) = 1.0#
        End If

        ' Setup the Fracture variables.
        If mbAppK_BritFracPass(lFracLoop) = True And mbAppK_PlasticColPass(lFracLoop) = True Then
            msFracStatus = "ACCEPTABLE"
            ' A pass records the last life index as the failure point, and a failure records
            ' mfCnt.
            ml_FracFail = md_cLength.GetUpperBound(0)
            msAppKPassFail(lFracLoop) = "No Failure"
        Else
            msAppKPassFail(lFracLoop) = "Failure"
            msFracStatus = "UNSAFE"
            ml_FracFail = CLng(mfCnt)
        End If

    End Sub
#End Region

End Class
