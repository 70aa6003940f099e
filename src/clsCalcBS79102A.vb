' Runs fracture assessments of a flaw in a flat plate or curved shell. For each load node it
' converts inputs to SI, builds a reference stress and the ratios mfLoadRatio and mfRfracRatio,
' compares that assessment point with the FAD curve in mfPlotLr/mfPlotDelr, and reports
' mfSafetyFac with an ACCEPTABLE or UNSAFE status. SetCalcVars must run first to copy inputs from
' gclsFracTab, RunFracture then sends each node to a single size check, a walk along fatigue-grown
' sizes or a critical size search, and GetCalcVars copies results back. Every step reads and
' writes the flaw size at slot mfCnt - 1 of md_cLength and gd_aDepth before FractureCalcs
' evaluates it, and the chain of checks stops at the first one that clears its continue flag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class clsCalcBS79102A
    Implements IDisposable

    'Fracture local variables
    Dim mlPoints As Integer
    ''' <summary>
    ''' Count of COREFracCalcs passes since it was last set to 0. When it reaches 1 in an
    ''' interactive run the FAD curve is rebuilt, so each new size series resets it first.
    ''' </summary>
    Dim mlNLoops As Integer
    'local
    Dim mfAdPrime As Single
    ''' <summary>
    ''' Radii set by SetSigmaGeo from the outside diameter and wall thickness in SI units. With OD
    ''' 500 and t 20 they come out as inner (500 - 40)/2 = 230, mean (500 - 20)/2 = 240 and outer
    ''' 250.
    ''' </summary>
    Dim mfInnerRadius As Single
    Dim mfMeanRad As Single
    Dim mfOuterRad As Single
    Dim mfNom_3 As Single
    Dim mfNom_1 As Single
    Dim mfNom_2 As Single
    Dim mfNom_4 As Single
    Dim mfcRi As Single
    Dim mfDenom_2 As Single
    Dim mfDenom_1 As Single
    Dim mfDenom_3 As Single
    ''' <summary>
    ''' Wall thickness over flaw half-length (t/c), set by SetSigmaGeo. With a/t 0.5 and t/c 0.5 the
    ''' wide-plate ligament ratio is 0.5 / 1.5 = 0.333.
    ''' </summary>
    Dim mf_tc As Single
    Dim mfSin As Single
    ''' <summary>
    ''' Shell magnification terms set by the curved shell branches. mfMTFrac is sqrt(1 + 1.6 c²/(Ri
    ''' t)), and mfMSFrac scales membrane stress for surface flaws using it.
    ''' </summary>
    Dim mfMSFrac As Single
    Dim mfMTFrac As Single
    'fatigue
    Dim mfBendingStress As Single
    Dim mfMembraneStress As Single
    ''' <summary>
    ''' Half-length captured by SetSigmaGeo. CalcSigmaRef writes it back after the formulas, because
    ''' some curved shell branches overwrite md_cLength at the working slot.
    ''' </summary>
    Dim mfctemp As Single
    'Output
    Dim mfSigmaRef As Single
    'end fatigue
    'Output used elsewhere in FRACCOR
    Public mfKI_p As Single
    ''' <summary>
    ''' Together with mfKI_p, holds the parts of the governing stress intensity. FracSetKI takes
    ''' both from the same slot (1 or 2) as the larger total, and FracSetProw uses their ratio.
    ''' </summary>
    Public mfKI_s As Single
    Dim mf_OD As Single
    ''' <summary>
    ''' Weld width over wall thickness. Together with acinv (c/a) it is set by CheckWeldToeSCF and
    ''' read by the weld toe fits as shared state, not as parameters.
    ''' </summary>
    Dim Lt As Single
    Dim acinv As Single
    ''' <summary>
    ''' Scratch coefficients for the weld toe curve fits. WeldToe3D assigns them several times in
    ''' sequence, so each group is valid only until the next group is assigned.
    ''' </summary>
    Dim g5f As Single
    Dim g3f As Single
    Dim g1f As Single
    Dim g2f As Single
    Dim g4f As Single
    Dim g6f As Single
    Dim g11f As Single
    Dim g9f As Single
    Dim g7f As Single
    Dim g8f As Single
    Dim g10f As Single
    Dim g12f As Single
    Dim g13f As Single
    Dim g14f As Single
    ''' <summary>
    ''' Intermediate terms of the 3D weld toe fits. The mD and bD terms are summed for the deep
    ''' factors; the mS and bS terms are multiplied for the surface factors.
    ''' </summary>
    Dim f2mD As Single
    Dim f1mD As Single
    Dim f3mD As Single
    Dim f2mS As Single
    Dim f1mS As Single
    Dim f3mS As Single
    Dim f2bD As Single
    Dim f1bD As Single
    Dim f3bD As Single
    Dim f2bS As Single
    Dim f1bS As Single
    Dim f3bS As Single
    ''' <summary>
    ''' Width correction and bulging factor, set by FracCorrection for the current step, where 1
    ''' means no correction.
    ''' </summary>
    Dim mfFiniteWidth As Single
    Dim mfMbulge As Single
    Dim mfDbgDeli As Single

    Dim mfStrainStressData() As Single
    Dim mfRawUTS As Single
    Dim mfIntercept As Single
    Const STRAIN As Short = 1
    Const STRESS As Short = 2

    'Form Variables
    Dim mlUTSCnt As Integer

    'Component Variables  -----Public used in SafeLifeTime (set values only)
    Public mfTStress() As Single
    Public mfTStrain() As Single
    ''' <summary>
    ''' Stress tolerance that Define2bFAD uses to match a curve stress to the true stress table. It
    ''' starts at 0.5, grows by half on each miss (0.5, 0.75, 1.125, ...) and is set back to 0.5
    ''' after each match.
    ''' </summary>
    Public mfErrorLimit As Single
    Public mfWallThickForm As Single
    Public mfPipeDForm As Single
    ''' <summary>
    ''' Flaw half-lengths c in SI units, one slot per step, read and written at index mfCnt - 1. The
    ''' critical searches ReDim it, which replaces the array, so any code that needs the earlier
    ''' sizes keeps its own reference first, as GeoLBB_1 does.
    ''' </summary>
    Public md_cLength() As Double
    ''' <summary>
    ''' Step counter held as a Single. The working slot is mfCnt - 1, so setting mfCnt = 2 selects
    ''' the first entered flaw at index 1.
    ''' </summary>
    Public mfCnt As Single
    ''' <summary>
    ''' Depth array reference used for reporting. WriteFracToGlobalForm reads depths from this
    ''' field, not from gd_aDepth.
    ''' </summary>
    Public mgd_aDepth() As Double

    Public mf_acRatio As Single
    Public mf_atRatio As Single
    Public msBatchQA As String
    Public mbFracCalced As Boolean
    ''' <summary>
    ''' Flaw type code used throughout: 1 surface, 2 through, 3 embedded. Type 4 is the one whose
    ''' width ratio is c over plate width.
    ''' </summary>
    Public miFlawType As Short

    'Load Tab Varibles
    Public mf_ktm As Single
    Public mf_ktb As Single
    Public mf_km As Single
    Public mf_Mkm As Single
    Public mf_Mkb As Single
    Public mfMaxMembrane As Single
    Public mfMaxMembrane2 As Single
    Public mfMaxBending As Single
    Public mfMaxBending2 As Single

    ''' <summary>
    ''' 2 selects the flat plate formulas and 1 the curved shell ones, which use radii and bulging.
    ''' </summary>
    Public miSectionType As Short
    Public mfPlateWidthForm As Single
    Public mf_Geo_L_p_Form As Single
    ''' <summary>
    ''' 1 selects the remaining-ligament branches of the reference stress and correction code; other
    ''' values take the no-ligament branches.
    ''' </summary>
    Public miFlawLen As Short
    Public mbBendRest As Boolean
    ''' <summary>
    ''' 1 is circumferential and 2 longitudinal in the shell formulas.
    ''' </summary>
    Public miFlawOrientation As Short
    Public mfCSCircThruMoment As Single
    Public miFracGeoOpts As Short
    ''' <summary>
    ''' Selects material values in the ratio steps. 1 uses parent yield and CTOD, 2 weld metal
    ''' values, and 3 the minimum yield with the smaller CTOD; 3 also enables weld toe factor
    ''' updates.
    ''' </summary>
    Public miFlawLocation As Short
    Public miCSINOUT As Short
    ''' <summary>
    ''' Last load node that RunFracture visits. SetCalcVars takes it from one of two counts on
    ''' gclsFracTab, depending on miStressDefn.
    ''' </summary>
    Public miNodeCount As Integer
    Public miStressDefn As Short
    Public mfMeanMem() As Single
    Public mfMeanBend() As Single
    Public mfMtf() As Single
    Public mfBtf() As Single
    Public mfSMem() As Single
    Public mfSBend() As Single
    ''' <summary>
    ''' Current load node. RunFracture uses it as its loop variable, and SetStressVars indexes the
    ''' per-node stress arrays with it.
    ''' </summary>
    Public miCurrNode As Integer
    Public mfSecondMem As Single
    Public mfSecondBend As Single
    Public mbPSF As Boolean
    Public mfPSFStress As Single
    ''' <summary>
    ''' When 0 and more nodes remain, RunFracture stops after each node and labels the run button
    ''' Continue.
    ''' </summary>
    Public miContinueLoop As Integer

    Public mbLBB As Boolean
    Public mf_aFracRes() As Single
    Public mf_cFracRes() As Single
    Public mf_atFracRes() As Single
    Public mbMultiStress As Boolean
    Public msCaseName() As String    'Load case names

    ''' <summary>
    ''' Critical search results indexed (stress line, step). OptGeoCritical sizes them (5, 9) for
    ''' five stress factors and up to nine a/t steps; OptGeoCritical_TE sizes them (1, 10) with one
    ''' row.
    ''' </summary>
    Public mf_cFracResCrit(,) As Single
    Public mf_atFracResCrit(,) As Single
    Public mf_aFracResCrit(,) As Single

    'Material Tab Variables
    Public mf_ateff As Single
    ''' <summary>
    ''' SetCritGenVals overwrites this with the SI wall thickness. FRACSetVars divides the embedded
    ''' depth by it, so a zero value stops an embedded flaw run.
    ''' </summary>
    Public mf_teff As Single  'Effective thickness for through flaw
    Public mbFracSCF As Boolean
    Public mf_twWeldThroatForm As Single
    Public mbWeldPenetration As Boolean
    Public mfMkmSurface As Single
    Public mfMkbSurface As Single
    Public mfMkmDeep As Single
    Public mfMkbDeep As Single
    Public miCSLoading As Short
    Public mfFlawDepthLp As Single
    Public mfYs As Single
    Public mfLoadRatio As Single
    Public mfMinYs As Single
    Public mfYsWM As Single
    Public mbIncludeSStress As Boolean
    Public mfYoungMod As Single
    Public mfPoisson As Single
    Public mdCTOD As Double
    Public mdCTODWM As Double
    Public mfUTS As Single
    Public mfUTSWM As Single
    Public mfPSFa As String
    Public mfPSFc As String
    Public mfPSFYs As String
    Public mfPSFCTOD As String
    Public miUnits As Short
    Public miModule As Short
    Public msMtlName As String
    Public msMtlNameWM As String
    Public mbWeldToeSCF As Boolean
    Public miLoadType As Short

    'Fracture Calculation output used in ChartingBS79101A.frmMultichart & Digitization(used in test only)
    Public mf_KIIntenseRes(,) As Single
    Public mfMkmDCalc As Single
    Public mfMkbDCalc As Single
    Public mfMkmSCalc As Single
    Public mfMkbSCalc As Single
    Public msFracStatus As String
    Public miEmbedSurfIndex As Single
    ''' <summary>
    ''' Two candidate stress intensities in slots 1 and 2. FracSetKI takes the larger; when both are
    ''' zero the step is UNSAFE, and the stepping loop in OptGeoFatigue stops.
    ''' </summary>
    Public mf_KIstressIntense() As Single
    Public mfKIpCalc() As Single
    Public mfKIsCalc() As Single
    ''' <summary>
    ''' Step reported as the outcome. FracSetStatus or FracSetKI set it to the failing mfCnt, and
    ''' the owning run resets it before results are written.
    ''' </summary>
    Public ml_FracFail As Long
    ''' <summary>
    ''' Fracture ratio sqrt(δI/δmat) plus the plasticity term. With mfLoadRatio it forms the
    ''' assessment point.
    ''' </summary>
    Public mfRfracRatio As Single
    ''' <summary>
    ''' Load ratio cutoff of the FAD curve, computed by FracSetLrMax from yield and UTS.
    ''' </summary>
    Public mfLrmax As Single
    ''' <summary>
    ''' FAD curve as paired arrays: mfPlotLr holds load ratios and mfPlotDelr the matching limits,
    ''' ending with a vertical drop at mfLrmax. mlPoints is one past the last point after
    ''' Define2aFAD, and the last point itself after Define2bFAD.
    ''' </summary>
    Public mfPlotDelr() As Single
    Public mfPlotLr() As Single
    ''' <summary>
    ''' Curve distance over assessment point distance. Above 1 is ACCEPTABLE, unless the load ratio
    ''' exceeds mfLrmax.
    ''' </summary>
    Public mfSafetyFac As Single

    'LBB
    Public mdLkBkRatio As Double
    ''' <summary>
    ''' Set by GeoLBB_2. It is True when the critical through-flaw length exceeds the equivalent
    ''' length of the assessed flaw; mdLkBkRatio holds critical over equivalent.
    ''' </summary>
    Public mbLBBLeak As Boolean
    'end LBB
    Public mf_LrRes() As Single
    ''' <summary>
    ''' Per-node result arrays indexed by lFracLoop and sized by SetFracOutput. ReDim Preserve keeps
    ''' earlier nodes when later ones are added.
    ''' </summary>
    Public mf_DelrRes() As Single
    Public mfSafeFacRes() As Single
    Public mfFailLineRes() As Single
    Public mfTimeRes() As Single
    Public mfCycleRes() As Single
    Public msLBBResults() As String
    Public mfLife() As Single
    Public mfCycles() As Single
    Public mfPlotLrLine() As Single
    Public mfPlotDelrLine() As Single
    Public mfMkmDeepform As Single
    Public mfMkbDeepform As Single
    'Multithreading
    Dim threadCalcFtg As Threading.Thread
    Dim cCalcFtg As New clsCalcFtg
    ''' <summary>
    ''' Continue flag shared with RecursiveFracFtgCalcs, which has no ByRef parameter for it.
    ''' OptGeoFatigue seeds it from bContinue and copies it back after the search.
    ''' </summary>
    Dim mbContinue As Boolean
    ''' <summary>
    ''' Counts ChkRatioCW calls; GenCrit sets it back to 0 before each growth pass.
    ''' </summary>
    Dim TempCnt As Integer

    ''' <summary>
    ''' Copies the fracture tab inputs and earlier results into this object's fields. It must run
    ''' before RunFracture, and OptGeoFatigue calls it again to reload inputs for the
    ''' embedded-to-surface pass.
    ''' </summary>
    Public Sub SetCalcVars()
        Dim lUpBnd As Integer
        With gclsFracTab

            mfWallThickForm = gclsFracTab.fWallThickForm
            mfPipeDForm = gclsFracTab.fPipeDForm
            md_cLength = gclsFracTab.md_cLength

            ' Depths go both to the global gd_aDepth, which the calculations use, and to
            ' mgd_aDepth, which reporting reads.
            gd_aDepth = gclsFracTab.md_aDepth
            mgd_aDepth = gclsFracTab.md_aDepth


            mfCnt = .mfCnt
            miFlawType = .iFlawType


            mf_ktm = .f_ktm
            mf_ktb = .f_ktb
            mf_km = .f_km
            mf_Mkm = .f_Mkm
            mf_Mkb = .f_Mkb

            mfMkmSurface = .fMkmSurface
            mfMkbSurface = .fMkbSurface
            mfMkmDeep = .fMkmDeep
            mfMkbDeep = .fMkbDeep

            mfMaxMembrane = .fMaxMembrane
            mfMaxMembrane2 = .fMaxMembrane2
            mfMaxBending = .fMaxBending
            mfMaxBending2 = .fMaxBending2

            miSectionType = .iSectionType
            mfPlateWidthForm = .fPlateWidthForm
            mf_Geo_L_p_Form = .f_Geo_L_p_Form
            miFlawLen = .iFlawLen
            mbBendRest = .bBendRest
            miFlawOrientation = .iFlawOrientation
            mfCSCircThruMoment = .fCSCircThruMoment
            miFracGeoOpts = .iFracGeoOpts
            miFlawLocation = .iFlawLocation
            miCSINOUT = .iCSINOUT

            miStressDefn = .iStressDefn

            mfMeanMem = .mfMeanMem
            mfMeanBend = .mfMeanBend
            mfMtf = .mfMtf
            mfBtf = .mfBtf
            mfSMem = .mfSMem
            mfSBend = .mfSBend
            miCurrNode = .miNode
            mbPSF = .bPSF
            mfPSFStress = .fPSFStress
            mbLBB = .bLBB
            mf_aFracRes = .mf_aFracRes
            mf_cFracRes = .mf_cFracRes
            mf_atFracRes = .mf_atFracRes
            mbMultiStress = .mbMultiStress
            miContinueLoop = .miContinueLoop
            ' Per-node stress definition (1) takes the node count from iNodeCount; any other
            ' definition takes it from miNodeCount.
            If miStressDefn = 1 Then
                miNodeCount = .iNodeCount
            Else
                miNodeCount = .miNodeCount
            End If
            msCaseName = .msCaseName


            'Material Tab Variables
            mf_ateff = .f_ateff
            mf_teff = .f_teff
            mbFracSCF = .bFracSCF
            mf_twWeldThroatForm = .f_twWeldThroatForm
            mbWeldPenetration = .bWeldPenetration
            miCSLoading = .iCSLoading

            mfYoungMod = .fYoungMod
            mfPoisson = .fPoisson
            mfYs = .fYs
            mfMinYs = .fMinYs
            mfYsWM = .fYsWM
            mbIncludeSStress = .bIncludeSStress
            mdCTOD = .dCTOD
            mdCTODWM = .dCTODWM
            mfUTS = .fUTS
            mfUTSWM = .fUTSWM
            mfPSFa = .fPSFa
            mfPSFc = .fPSFc
            mfPSFYs = .fPSFYs
            mfPSFCTOD = .fPSFCTOD
            miUnits = .iFRACUnits
            miModule = .miModule
            mfLife = .mfLife
            mfCycles = .mfCycles
            msMtlName = .sMtlName
            msMtlNameWM = .sMtlNameWM
            mbWeldToeSCF = .bWeldToeSCF

            mfMkmDeepform = .fMkmDeepform
            mfMkbDeepform = .fMkbDeepform

            miLoadType = .iLoadType
            mfSecondMem = .fSecondMem
            mfSecondBend = .fSecondBend


            mlUTSCnt = .lUTSCnt
            mfTStress = .mfTStress
            mfTStrain = .mfTStrain
            ' FracSetKI reads slots 1 and 2, so these arrays get slots 0 to 2.
            ReDim mfKIpCalc(2)
            ReDim mfKIsCalc(2)
            mf_KIIntenseRes = .mf_KIIntenseRes
            ''---- Fracture Ratio Variables
            mf_LrRes = .mf_LrRes
            mf_DelrRes = .mf_DelrRes
            mfSafeFacRes = .mfSafeFacRes
            mfFailLineRes = .mfFailLineRes
            mfTimeRes = .mfTimeRes
            mfCycleRes = .mfCycleRes
            msLBBResults = .msLBBResults


            ' A missing life array throws on .Length and is treated as empty, so the fatigue tab's
            ' life and cycle arrays are used instead.
            Try
                lUpBnd = mfLife.Length
            Catch ex As Exception
                lUpBnd = 0
            End Try

            If lUpBnd <= 0 Then
                mfLife = gclsFtgTab.mfLife
                mfCycles = gclsFtgTab.mfCycles
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pushes results and updated inputs back to gclsFracTab after a run. It only copies fields and
    ''' does no calculation.
    ''' </summary>
    Public Sub GetCalcVars()

        With gclsFracTab
            .f_acRatio = mf_acRatio
            .f_atRatio = mf_atRatio
            .msBatchQA = msBatchQA
            .mbFracCalced = mbFracCalced

            .md_cLength = md_cLength

            .md_aDepth = mgd_aDepth

            .mf_KIIntenseRes = mf_KIIntenseRes
            .fSecondMem = mfSecondMem
            .fSecondBend = mfSecondBend

            .miContinueLoop = miContinueLoop
            .mfMkmDCalc = mfMkmDCalc
            .mfMkbDCalc = mfMkbDCalc
            .mfMkmSCalc = mfMkmSCalc
            .mfMkbSCalc = mfMkbSCalc
            .fMkmSurface = mfMkmSurface
            .fMkbSurface = mfMkbSurface
            .fMkmDeep = mfMkmDeep
            .fMkbDeep = mfMkbDeep
            .msFracStatus = msFracStatus
            .fMaxMembrane = mfMaxMembrane
            .fMaxBending = mfMaxBending
            .miEmbedSurfIndex = miEmbedSurfIndex
            .mf_KIstressIntense = mf_KIstressIntense

            .ml_FracFail = ml_FracFail
            .mfLoadRatio = mfLoadRatio
            .mfRfracRatio = mfRfracRatio
            .mfLrmax = mfLrmax
            .mfPlotDelr = mfPlotDelr
            .mfPlotLr = mfPlotLr
            .mfSafetyFac = mfSafetyFac
            .mdLkBkRatio = mdLkBkRatio
            .mbLBBLeak = mbLBBLeak

            .mf_LrRes = mf_LrRes
            .mf_DelrRes = mf_DelrRes
            .mfSafeFacRes = mfSafeFacRes
            .mfFailLineRes = mfFailLineRes
            .mfTimeRes = mfTimeRes
            .mfCycleRes = mfCycleRes
            .msLBBResults = msLBBResults

            ''LrBar and DelrBar Data
            .mfPlotLrLine = mfPlotLrLine
            .mfPlotDelrLine = mfPlotDelrLine

            ''---- Fracture Results variables
            .mf_cFracResCrit = mf_cFracResCrit
            .mf_atFracResCrit = mf_atFracResCrit
            .mf_aFracResCrit = mf_aFracResCrit
            .mf_aFracRes = mf_aFracRes
            .mf_cFracRes = mf_cFracRes
            .mf_atFracRes = mf_atFracRes
            .msCaseName = msCaseName

            ' A single-geometry run has no fatigue life, so fresh zeroed three-slot arrays replace
            ' the life and cycle data. Otherwise the current arrays are passed back only when the
            ' batch object's geometry option is 1.
            If miFracGeoOpts = 0 Then
                ReDim mfLife(2)
                ReDim mfCycles(2)
                .mfLife = mfLife
                .mfCycles = mfCycles
            ElseIf gclsBatch.iFracGeoOpts = 1 Then
                .mfLife = mfLife
                .mfCycles = mfCycles
            End If

        End With
    End Sub

    ''' <summary>
    ''' Computes the reference stress for the working slot in three steps. SetSigmaGeo fills radii
    ''' and ratios, SetSigmaStresses picks membrane and bending stress, and sigmaCalcs applies the
    ''' section formula. With bSecond True the proof stress is used as pure membrane stress with no
    ''' bending. The result stays in mfSigmaRef and is also returned through fSigmaRef.
    ''' </summary>
    Public Sub CalcSigmaRef(ByRef bSecond As Boolean, ByRef fProofStress As Single, ByRef bContinue As Boolean, Optional ByRef fSigmaRef As Single = 0)

        SetSigmaGeo(bContinue)
        ' Used for Thru wall flaw that is oriented in the longitudinal direction.
        ' With a remaining ligament, the crack length is entered and the bending
        ' stress includes any additional end load caused by a mismatch. Note that
        ' moments due to mismatch will not be sustained at the crack face if the cracked
        ' membrane does not contain a remaining ligament.
        SetSigmaStresses(bSecond, fProofStress)
        sigmaCalcs(bContinue)
        ' Some curved shell branches replace md_cLength at the working slot with half the plate
        ' width or half the circumference. This restores the half-length captured by SetSigmaGeo,
        ' so later steps see the real flaw.
        md_cLength(mfCnt - 1) = mfctemp
        fSigmaRef = mfSigmaRef

    End Sub

    ''' <summary>
    ''' Converts thickness and diameter to SI and derives a/c, a/t and t/c for the working slot. A
    ''' zero half-length or thickness reports a divide-by-zero, clears mbFracCalced and stops the
    ''' run through bContinue; the ratios then keep their previous values.
    ''' </summary>
    Private Sub SetSigmaGeo(ByRef bContinue As Boolean)
        Dim mfWallThickSI As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mf_OD = mfPipeDForm * gfDispToSILinear
        mfInnerRadius = (mf_OD - 2 * mfWallThickSI) / 2
        mfOuterRad = (mf_OD / 2)
        mfMeanRad = (mf_OD - mfWallThickSI) / 2

        If md_cLength(mfCnt - 1) <> 0 And mfWallThickSI <> 0 Then
            mfctemp = md_cLength(mfCnt - 1)
            mf_acRatio = gd_aDepth(mfCnt - 1) / md_cLength(mfCnt - 1)
            mf_atRatio = gd_aDepth(mfCnt - 1) / mfWallThickSI
            mf_tc = (mfWallThickSI / md_cLength(mfCnt - 1))
        Else
            If gbBatchmode = False Then
                MessageBox.Show("Failure module - wall thickness or flaw length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
            msBatchQA = "BatchError - Divide by 0 - Wall thickness or flaw length"
            mbFracCalced = False
            bContinue = False
        End If
    End Sub

    'Total stress
    Private Sub SetSigmaStresses(ByVal bSecond As Boolean, ByVal fProofStress As Single)
        'Set stresses component variables
        If bSecond = True Then
            ' Bending stress includes a misalignment term (km - 1) times membrane stress, and each
            ' stress is scaled by its Kt factor. Example: membrane 100, bending 20, km 1.1, ktm =
            ' ktb = 1 gives membrane 100 and bending 20 + 0.1 × 100 = 30.
            mfMembraneStress = fProofStress
            mfBendingStress = 0
        Else
            ' Through flaws add the second membrane and bending components before the Kt scaling
            ' and the misalignment term.
            If miFlawType = 2 Then
                mfMembraneStress = mf_ktm * ((mfMaxMembrane * gfDispToSIStress) + (mfMaxMembrane2 * gfDispToSIStress))
                mfBendingStress = mf_ktb * ((mfMaxBending * gfDispToSIStress) + (mfMaxBending2 * gfDispToSIStress) + (mf_km - 1) * ((mfMaxMembrane * gfDispToSIStress) + (mfMaxMembrane2 * gfDispToSIStress)))
            Else
                mfMembraneStress = mf_ktm * (mfMaxMembrane * gfDispToSIStress)
                mfBendingStress = mf_ktb * ((mfMaxBending * gfDispToSIStress) + (mf_km - 1) * (mfMaxMembrane * gfDispToSIStress))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Section type 2 uses the flat plate formulas and 1 the curved shell ones. Any other value
    ''' leaves mfSigmaRef as an earlier call set it.
    ''' </summary>
    Private Sub sigmaCalcs(ByRef bContinue As Boolean)
        If miSectionType = 2 Then
            FlatPlateSigmaRef(bContinue)
        ElseIf miSectionType = 1 Then
            CurvedShellSigmaRef(bContinue)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the flat plate reference stress by flaw type. Surface and embedded flaws first
    ''' derive the ligament ratio mfAdPrime from a/t, t/c and plate width, and each formula divides
    ''' by a term that shrinks toward zero as that ratio or 2c/W nears 1. Example through flaw:
    ''' membrane 100, bending 30 and 2c/W 0.2 give (30 + sqrt(900 + 90000)) / (3 × 0.8) ≈ 138.
    ''' </summary>
    Private Sub FlatPlateSigmaRef(ByRef bContinue As Boolean)
        'Flat Plate Reference Stress
        'Thru flaw reference stress, Above eqn for surface is reduced to thru flaw
        'sigma ref=(sigma b+((sigma b)^2+9*(sigma m)^2)^0.5)/(3*(1-2*(c/b)))
        Dim mf_atTempLoc As Single
        Dim mfPlateWidthSI As Single
        Dim mfWallThickSI As Single
        Dim mf_Geo_L_pSI As Single

        mf_atTempLoc = mf_atRatio
        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mf_Geo_L_pSI = mf_Geo_L_p_Form * gfDispToSILinear


        If miFlawType = 2 Then
            ' Is a thru flaw
            mfSigmaRef = (mfBendingStress + ((mfBendingStress ^ 2) + (9 * (mfMembraneStress) ^ 2)) ^ 0.5) / (3 * (1 - (2 * (md_cLength(mfCnt - 1) / mfPlateWidthSI))))
        ElseIf miFlawType = 1 Then
            ' is a surface flaw
            If miFlawLen = 1 Then
                ' has remaining ligament
                If mfPlateWidthSI >= (2 * (md_cLength(mfCnt - 1) + (mfWallThickForm * gfDispToSILinear))) Then
                    ' A plate at least 2(c + t) wide counts as wide, and a/t is reduced by (1 +
                    ' t/c): for example a/t 0.5 with t/c 0.5 gives 0.333. A narrower plate uses
                    ' 2(a/t)c/W instead.
                    mfAdPrime = mf_atTempLoc / (1 + mf_tc)
                Else
                    mfAdPrime = (2 * mf_atTempLoc * md_cLength(mfCnt - 1) / mfPlateWidthSI)
                End If
            Else
                ' through flaw thus adPrime = 1
                mfAdPrime = gd_aDepth(mfCnt - 1) / (mfWallThickSI)
            End If


            ' With mbBendRest True the bending term stands alone. Otherwise 3 × membrane ×
            ' mfAdPrime is added to bending in both the linear and squared terms, which raises the
            ' result for the same loads.
            If mbBendRest = True Then
                ' add Kt to bending stress
                mfSigmaRef = (mfBendingStress + ((mfBendingStress ^ 2) + (9 * (mfMembraneStress) ^ 2 * (1 - mfAdPrime) ^ 2)) ^ 0.5) / (3 * (1 - mfAdPrime) ^ 2)
            Else
                ' end load restrained at crack face
                mfSigmaRef = (mfBendingStress + (3 * mfMembraneStress * mfAdPrime) + _
                    ((mfBendingStress + (3 * mfMembraneStress * mfAdPrime)) ^ 2 + _
                    (9 * (mfMembraneStress) ^ 2 * (1 - mfAdPrime) ^ 2)) ^ 0.5) / (3 * (1 - mfAdPrime) ^ 2)
            End If

        ElseIf miFlawType = 3 Then
            ' is an embedded flaw
            If mfPlateWidthSI >= (2 * (md_cLength(mfCnt - 1) + mfWallThickSI)) Then
                ' Embedded flaws double the wide-plate ligament ratio, 2(a/t)/(1 + t/c), and use
                ' 4(a/t)c/W on a narrow plate.
                mfAdPrime = (2 * mf_atTempLoc / (1 + (mf_tc)))
            Else
                mfAdPrime = (4 * mf_atTempLoc * md_cLength(mfCnt - 1) / mfPlateWidthSI)
            End If

            If mfWallThickSI <> 0 Then
                ' The mf_Geo_L_p term, converted to SI and scaled by 4 × mfAdPrime / t, enters
                ' both under the root and in the denominator. A zero denominator stops the run
                ' without a message.
                mfNom_1 = (mfBendingStress + (3 * mfMembraneStress * mfAdPrime))
                mfNom_2 = ((mfNom_1) ^ 2)
                mfNom_3 = (9 * ((mfMembraneStress) ^ 2 * (1 - mfAdPrime) ^ 2))
                mfNom_4 = ((4 * mf_Geo_L_pSI * mfAdPrime) / mfWallThickSI)
                mfDenom_1 = 3 * (((1 - mfAdPrime) ^ 2) + ((4 * mf_Geo_L_pSI * mfAdPrime) / mfWallThickSI))
                If mfDenom_1 <> 0 Then
                    mfSigmaRef = (mfNom_1 + ((mfNom_2 + mfNom_3 + mfNom_4) ^ 0.5)) / mfDenom_1
                Else
                    bContinue = False
                End If
            Else
                If gbBatchmode = False Then MessageBox.Show("Failure module - wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                msBatchQA = "BatchError - Divide by 0 - Wall thickness"
                mbFracCalced = False
                bContinue = False
            End If

        ElseIf miFlawType = 4 Then
            ' Here mfAdPrime is 2c over plate width, and only values below 1 give a result. For
            ' example, c 30 in a plate 200 wide gives 0.3 and a denominator of 3 × 0.7 = 2.1.
            mfAdPrime = (2 * md_cLength(mfCnt - 1) / mfPlateWidthSI)
            ' valid for 2c/b <= 0.6
            If mfAdPrime < 1 Then
                mfSigmaRef = (mfBendingStress + ((mfBendingStress ^ 2) + 9 * (mfMembraneStress) ^ 2) ^ 0.5) / (3 * (1 - mfAdPrime))
            Else
                bContinue = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sends curved shell flaws to the through, surface and embedded formulas. Type 4 has no shell
    ''' formula here, so mfSigmaRef keeps its earlier value for it. Negative results are clipped to
    ''' 0.
    ''' </summary>
    Private Sub CurvedShellSigmaRef(ByRef bContinue As Boolean)
        'Reference Stress Calculations
        'Curved shell reference stress for through, embedded or surface flaw

        If miFlawType = 2 Then
            CSSigmaRefThruCalcs(bContinue)

        ElseIf miFlawType = 1 Then
            CSSigmaRefSurfCalcs(bContinue)

        ElseIf miFlawType = 3 Then
            CSSigmaRefEmbedCalcs(bContinue)

        End If

        If mfSigmaRef < 0 Then
            mfSigmaRef = 0
        End If
    End Sub

    ''' <summary>
    ''' Through-wall flaws in a shell. Circumferential flaws use mfMTFrac = sqrt(1 + 1.6 c²/(Ri t))
    ''' on membrane stress plus a width-reduced bending term; c 50, Ri 230, t 20 gives sqrt(1 +
    ''' 4000/4600) ≈ 1.37. Longitudinal flaws need 2c/(π × OD/2) ≤ 0.5 and t/Ri ≤ 0.2 before the
    ''' three-term formula is used. Outside those limits the run stops and msBatchQA records why.
    ''' </summary>
    Private Sub CSSigmaRefThruCalcs(ByRef bContinue As Boolean)
        Dim mf_atTempLoc As Single
        Dim f2c_pi_OD As Single    'Curved shell factors
        Dim fBetaBar As Single
        Dim mfPlateWidthSI As Single
        Dim mfWallThickSI As Single

        mf_atTempLoc = mf_atRatio
        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear

        If miFlawOrientation = 1 Then
            'Circumferential Flaw
            'Through wall crack in circumferential orientation (5)
            If (mfInnerRadius * mfWallThickSI) <> 0 Then
                mfMTFrac = ((1 + (1.6 * ((md_cLength(mfCnt - 1) ^ 2 / (mfInnerRadius * mfWallThickSI))))) ^ 0.5)
            Else
                ''Handled in frmMain
                If gbBatchmode = False Then
                    MessageBox.Show("Failure module - radius or wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                bContinue = False
            End If

            If bContinue Then
                mfSigmaRef = ((1.2 * mfMTFrac * mfMembraneStress) + (((2 * mfBendingStress) / (3 * (1 - ((2 * md_cLength(mfCnt - 1)) / mfPlateWidthSI))))))
            End If
        ElseIf miFlawOrientation = 2 Then
            'Longitudinal flaw
            '2c_pi_OD = beta bar
            fBetaBar = ((2 * md_cLength(mfCnt - 1)) / (3.14159 * mf_OD / 2))
            ' f2c_pi_OD is set to t/Ri and checked against 0.2 below. fBetaBar is 2c over π × OD/2
            ' and is checked against 0.5.
            f2c_pi_OD = mfWallThickSI / mfInnerRadius
            ' Through wall cracks in longitudinal orientation (6.2)
            If fBetaBar >= 0 And fBetaBar <= 0.5 Then
                If f2c_pi_OD > 0 And f2c_pi_OD <= 0.2 Then
                    'Generalized Ref stress
                    mfcRi = (md_cLength(mfCnt - 1) / mfInnerRadius)
                    mfSin = (0.5 * Math.Sin(mfcRi))
                    mfNom_1 = (3.14159 * ((mfMembraneStress) - (mfCSCircThruMoment * gfDispToSIStress)))
                    ' Atan(x / sqrt(1 - x²)) equals arcsin(x), so this denominator is π - c/Ri - 2
                    ' arcsin(0.5 sin(c/Ri)). The applied moment mfCSCircThruMoment is converted to
                    ' SI stress units before it is used in the first two terms.
                    mfDenom_1 = ((3.14159) - (mfcRi) - (2 * Math.Atan(mfSin / Math.Sqrt(-mfSin * mfSin + 1))))
                    mfNom_2 = ((3.14159) * ((mfCSCircThruMoment * gfDispToSIStress)) * ((mfOuterRad ^ 4) - (mfInnerRadius ^ 4)))
                    mfDenom_2 = (3.14159 - (mfcRi) - (2 * ((Math.Sin(mfcRi) ^ 2) / (3.14159 - (mfcRi)))) - (Math.Sin(2 * mfcRi) / 2)) * ((4 * mfOuterRad * (mfMeanRad ^ 2) * mfWallThickSI))
                    mfNom_3 = (2 * (mfBendingStress))
                    mfDenom_3 = (3 * (1 - (2 * mfcRi / 3.14159)))
                    mfSigmaRef = ((mfNom_1 / mfDenom_1) + (mfNom_2 / mfDenom_2) + (mfNom_3 / mfDenom_3))
                Else
                    If gbBatchmode = False Then
                        MessageBox.Show("The reference stress algorithm conditions exceeded: [t/radius <= 0.2].", "Invalid formulation!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    msBatchQA = "BatchError - Algorithm conditions exceeded"
                    mbFracCalced = False
                    bContinue = False
                    mfSigmaRef = 0
                End If
            Else
                ' In critical-size runs (option 2) the message appears only while mfCnt is at most
                ' 2, so a long search does not repeat it. msBatchQA is always updated, and
                ' mfSigmaRef is zeroed only at the first step.
                If (miFracGeoOpts <> 2) Or (miFracGeoOpts = 2 And mfCnt <= 2) Then
                    If gbBatchmode = False Then
                        MessageBox.Show("Reference Stress algorithm conditions exceeded: [2a/(PI*radius) <= 0.5] at iteration " & mfCnt - 1 & ".", "Invalid formulation!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                msBatchQA = "BatchError - Algorithm conditions exceeded - iteration " & mfCnt
                If mfCnt = 2 Then
                    mfSigmaRef = 0
                End If
                bContinue = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Surface flaws in a shell take one of three routes. A shallow weld toe flaw (location 3, a/t
    ''' below 0.15) uses flat plate style formulas. A circumferential flaw uses 1.2 × mfMSFrac ×
    ''' membrane, and a longitudinal flaw uses a sine-based membrane term over the mean radius. Each
    ''' route adds bending over 3(1 - mfAdPrime)². Without a remaining ligament, md_cLength at the
    ''' working slot is replaced by half the plate width or half the circumference.
    ''' </summary>
    Private Sub CSSigmaRefSurfCalcs(ByRef bContinue As Boolean)
        Dim mf_atTempLoc As Single
        Dim mfPlateWidthSI As Single
        Dim mfWallThickSI As Single

        mf_atTempLoc = mf_atRatio
        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear


        If miFlawLocation = 3 And mf_atTempLoc < 0.15 Then
            'weld toe flaw
            If miFlawLen = 1 Then
                'remaining ligament
                If mfPlateWidthSI >= (2 * (md_cLength(mfCnt - 1) + mfWallThickSI)) Then
                    mfAdPrime = mf_atTempLoc / (1 + (mf_tc))
                Else
                    mfAdPrime = (2 * mf_atTempLoc * md_cLength(mfCnt - 1) / mfPlateWidthSI)
                End If
            Else
                'through flaw (denoted by end load unrestrained on crack face)
                mfAdPrime = gd_aDepth(mfCnt - 1) / (mfWallThickSI)
            End If
            ' mfAdPrime equal to 1 would make the (1 - mfAdPrime)² denominator zero, so the run
            ' stops instead.
            If mfAdPrime <> 1 Then
                'Surface flaw with remaining ligament
                If mbBendRest = True Then
                    'add Kt to bending stress
                    mfSigmaRef = (mfBendingStress + ((mfBendingStress ^ 2) + (9 * (mfMembraneStress) ^ 2 * (1 - mfAdPrime) ^ 2)) ^ 0.5) / (3 * (1 - mfAdPrime) ^ 2)
                Else
                    'end load restrained at crack face
                    mfSigmaRef = (mfBendingStress + (3 * mfMembraneStress * mfAdPrime) + ((mfBendingStress + (3 * mfMembraneStress * mfAdPrime)) ^ 2 + (9 * (mfMembraneStress) ^ 2 * (1 - mfAdPrime) ^ 2)) ^ 0.5) / (3 * (1 - mfAdPrime) ^ 2)
                End If
            Else
                bContinue = False
            End If
        ElseIf miFlawOrientation = 1 Then
            'Surface Flaw with cc orientation
            If miFlawLen = 1 Then
                If (3.14159 * mfInnerRadius <> 0) And mfWallThickSI <> 0 Then
                    If mfPlateWidthSI >= (2 * (md_cLength(mfCnt - 1) + mfWallThickSI)) Then
                        mfAdPrime = mf_atTempLoc / (1 + mf_tc)
                    Else
                        ' For a narrow section the ligament ratio uses the inner
                        ' half-circumference π Ri in place of plate width.
                        mfAdPrime = 2 * mf_atTempLoc * (md_cLength(mfCnt - 1) / (3.14159 * mfInnerRadius))
                    End If
                Else
                    If gbBatchmode = False Then
                        MessageBox.Show("Failure module - radius or wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    msBatchQA = "BatchError - Divide by 0 - radius or wall thickness"
                    bContinue = False
                End If
                If bContinue Then
                    'Surface flaw with remaining length, and is in the circumferential orientation.
                    'Modified membrane stress Mt=1 folias variable for circ surface flaw (6.1.3)
                    mfMTFrac = ((1 + (1.6 * (md_cLength(mfCnt - 1) ^ 2 / (mfInnerRadius * mfWallThickSI)))) ^ 0.5)
                    mfMSFrac = ((1 - (gd_aDepth(mfCnt - 1) / (mfWallThickSI * mfMTFrac))) / (1 - mf_atTempLoc))
                End If
            Else
                'Membrane Correction for Length of Cracks with No Remaining Ligament
                md_cLength(mfCnt - 1) = mfPlateWidthSI / 2
                If mfWallThickSI <> 0 Then
                    mfAdPrime = mf_atTempLoc
                End If
                ' Only miCSINOUT 1 applies the shell magnification. Any other value uses the
                ' net-section factor 1/(1 - a/t), which is 2 for a/t 0.5.
                If miCSINOUT = 1 Then
                    mfMTFrac = ((1 + (1.6 * (md_cLength(mfCnt - 1) ^ 2 / (mfInnerRadius * mfWallThickSI)))) ^ 0.5)
                    mfMSFrac = ((1 - (gd_aDepth(mfCnt - 1) / (mfWallThickSI * mfMTFrac))) / (1 - mf_atTempLoc))
                Else
                    mfMSFrac = (1 / (1 - mf_atTempLoc))

                End If
            End If

            If mfAdPrime <> 1 Then
                'Single Flaw -- Surface Crack
                mfSigmaRef = 1.2 * mfMSFrac * mfMembraneStress + 2 * mfBendingStress / (3 * (1 - mfAdPrime) ^ 2)

            Else
                bContinue = False
            End If

        ElseIf miFlawOrientation = 2 Then
            If miFlawLen = 1 Then
                ' Longitudinal flaws compare π Ri with c + t; the narrow form of the ratio is
                ' (a/t) c / Ri.
                If (3.14159 * mfInnerRadius) >= (md_cLength(mfCnt - 1) + mfWallThickSI) Then
                    mfAdPrime = mf_atTempLoc / (1 + mf_tc)
                Else
                    mfAdPrime = mf_atTempLoc * md_cLength(mfCnt - 1) / mfInnerRadius
                End If
            Else
                If mfWallThickSI <> 0 Then
                    mfAdPrime = mf_atTempLoc
                End If
                md_cLength(mfCnt - 1) = 3.14159 * mfInnerRadius
            End If
            If mfMeanRad <> 0 Then
                ' Membrane term: membrane × (π(1 - a/t) + 2(a/t) sin(c/Rm)) / ((1 - a/t)(π -
                ' (c/Rm)(a/t))), where Rm is the mean radius.
                mfNom_1 = (mfMembraneStress * ((3.14159 * (1 - mf_atTempLoc) + 2 * mf_atTempLoc * Math.Sin(md_cLength(mfCnt - 1) / mfMeanRad))))
                mfDenom_1 = ((1 - mf_atTempLoc) * ((3.14159) - md_cLength(mfCnt - 1) / mfMeanRad * mf_atTempLoc))
                mfNom_2 = (2 * mfBendingStress / (3 * ((1 - mfAdPrime) ^ 2)))
                mfSigmaRef = (mfNom_1 / mfDenom_1) + (mfNom_2)
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Reference Stress - Shell Radius - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                msBatchQA = "BatchError - Divide by 0 - Shell Radius"
                bContinue = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Embedded flaws in a shell use the same ligament ratio and formula as the flat plate embedded
    ''' case. A zero wall thickness reports the error and stops the run.
    ''' </summary>
    Private Sub CSSigmaRefEmbedCalcs(ByRef bContinue As Boolean)
        Dim mf_atTempLoc As Single
        Dim mfPlateWidthSI As Single
        Dim mfWallThickSI As Single
        Dim mf_Geo_L_pSI As Single

        mf_atTempLoc = mf_atRatio
        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mf_Geo_L_pSI = mf_Geo_L_p_Form * gfDispToSILinear

        If mfPlateWidthSI >= (2 * (md_cLength(mfCnt - 1) + mfWallThickSI)) Then
            mfAdPrime = (2 * mf_atTempLoc / (1 + (mf_tc)))
        Else
            mfAdPrime = (4 * mf_atTempLoc * md_cLength(mfCnt - 1) / mfPlateWidthSI)
        End If

        If mfWallThickSI <> 0 Then
            mfNom_1 = (mfBendingStress + (3 * mfMembraneStress * mfAdPrime))
            mfNom_2 = ((mfNom_1) ^ 2)
            mfNom_3 = (9 * ((mfMembraneStress) ^ 2 * (1 - mfAdPrime) ^ 2))
            mfNom_4 = ((4 * mf_Geo_L_pSI * mfAdPrime) / mfWallThickSI)
            mfDenom_1 = 3 * (((1 - mfAdPrime) ^ 2) + ((4 * mf_Geo_L_pSI * mfAdPrime) / mfWallThickSI))
            mfSigmaRef = (mfNom_1 + ((mfNom_2 + mfNom_3 + mfNom_4) ^ 0.5)) / mfDenom_1

        Else
            If gbBatchmode = False Then MessageBox.Show("Failure module - wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            msBatchQA = "BatchError - Divide by 0 - Wall thickness"
            bContinue = False
        End If
    End Sub


    ''' <summary>
    ''' Runs the assessment for load nodes lFracLoop to miNodeCount, sending each node by geometry
    ''' option: 0 single size, 1 fatigue-grown sizes, 2 critical size search for surface/embedded or
    ''' through/type 4 flaws. lFracLoop advances with each node, and when a pause is wanted the sub
    ''' returns after one node, so the next call resumes at the following node. At the end it sets
    ''' lFracLoop back to 1 and resets the button text and cursor.
    ''' </summary>
    Public Sub RunFracture(ByRef lFracLoop As Integer, ByRef bButtChart As Boolean, ByRef bContinue As Boolean)
        Dim lFirstNode As Integer = lFracLoop

        For miCurrNode = lFracLoop To miNodeCount
            mbFracCalced = True
            Cursor.Current = Cursors.WaitCursor
            gbEmbedToSurface = False
            gbFracFTGCalc = False
            ' RevertPSF undid the factors after the case before, so a later case of this run
            ' takes them again as the first did.
            If miCurrNode > lFirstNode And (giFracForm = 0 Or giFracForm = 3) And mbPSF Then
                ' SetPSF rebuilds the factored sizes and properties on gclsFracTab, so the local
                ' copies are reloaded from it. Without this, a later node would start from the
                ' values RevertPSF left.
                gclsFracTab.SetPSF()
                gd_aDepth = gclsFracTab.md_aDepth
                mgd_aDepth = gd_aDepth
                md_cLength = gclsFracTab.md_cLength
                mfYs = gclsFracTab.fYs
                mfYsWM = gclsFracTab.fYsWM
                mdCTOD = gclsFracTab.dCTOD
                mdCTODWM = gclsFracTab.dCTODWM
            End If
            ' Loads this node's stresses before the geometry option runs, so each option sees the
            ' current node's loads.
            SetStressVars()

            If miFracGeoOpts = 0 Then
                OptGeoSingle(lFracLoop, bContinue)
            ElseIf miFracGeoOpts = 1 Then
                gbFracFTGCalc = True
                OptGeoFatigue(lFracLoop, bButtChart, bContinue)
            ElseIf miFracGeoOpts = 2 Then
                If miFlawType = 1 Or miFlawType = 3 Then
                    OptGeoCritical(lFracLoop, bContinue)
                ElseIf miFlawType = 2 Or miFlawType = 4 Then
                    OptGeoCritical_TE(lFracLoop, bContinue)
                End If
            End If
            ' The pause path advances lFracLoop before leaving, because Exit Sub skips the normal
            ' increment at the end of the loop.
            If miNodeCount > 1 And miCurrNode <> miNodeCount And miContinueLoop = 0 Then
                If miContinueLoop = 0 Then
                    frmMain.cmdFracRun.Text = "Continue"
                    lFracLoop = lFracLoop + 1
                    Exit Sub
                Else
                    frmMain.cmdFracRun.Text = "Run Analysis"
                End If
            End If
            lFracLoop = lFracLoop + 1
            frmMain.Refresh()
        Next miCurrNode
        frmMain.cmdFracRun.Text = "Run Analysis"
        lFracLoop = 1
        Cursor.Current = Cursors.Arrow
        gbFracFTGCalc = False
    End Sub

    ''' <summary>
    ''' For per-node stress definition (1), loads the current node's membrane, bending, second and
    ''' secondary stresses; other definitions keep the values from SetCalcVars. With partial factors
    ''' active, primary membrane and bending are multiplied by mfPSFStress (100 × 1.2 = 120), and
    ''' RevertPSF divides them back.
    ''' </summary>
    Public Sub SetStressVars()
        If miStressDefn = 1 Then
            mfMaxMembrane = mfMeanMem(miCurrNode)
            mfMaxBending = mfMeanBend(miCurrNode)
            mfMaxMembrane2 = mfMtf(miCurrNode)
            mfMaxBending2 = mfBtf(miCurrNode)
            mfSecondMem = mfSMem(miCurrNode)
            mfSecondBend = mfSBend(miCurrNode)
            If (giFracForm = 0 Or giFracForm = 3) And mbPSF Then
                mfMaxMembrane = mfMaxMembrane * mfPSFStress
                mfMaxBending = mfMaxBending * mfPSFStress
            End If
        End If
    End Sub

    'CalcSingleFracGeoOpt
    Private Sub OptGeoSingle(ByRef lFracLoop As Integer, ByRef bContinue As Boolean)
        'Input load case
        Dim dLBB_2cCalc As Double
        Dim dLBB_aCalc As Double
        Dim dLBB_2cCrit As Double
        Dim dLBB_aCrit As Double
        Dim fTemp_aArr(,) As Single
        Dim fTemp_cArr(,) As Single
        Dim fTemp_atArr(,) As Single
        Dim sTempCaseName() As String

        ' Checks the entered flaw once. Leak-before-break runs only for curved shells with forms 0
        ' or 1, outside option 2. GeoLBB_1 runs a critical through-flaw search that replaces the
        ' critical result arrays and case names, so those are saved before the search and restored
        ' after.
        If mbLBB And (giFracForm = 0 Or giFracForm = 1) And miSectionType = 1 And miFracGeoOpts <> 2 Then
            SetTempLBBValuesCrit(lFracLoop, fTemp_aArr, fTemp_atArr, fTemp_cArr, sTempCaseName)
            GeoLBB_1(lFracLoop, bContinue, dLBB_2cCrit, dLBB_aCrit)
            GetTempLBBValuesCrit(lFracLoop, fTemp_aArr, fTemp_atArr, fTemp_cArr, sTempCaseName)
        End If
        msFracStatus = "ACCEPTABLE"
        ' mfCnt 2 selects slot 1, and mlNLoops 0 makes the first evaluation build the FAD curve.
        mfCnt = 2
        mlNLoops = 0
        FractureCalcs(bContinue)
        ' The reported step is slot 1, the only one evaluated.
        ml_FracFail = mfCnt - 1

        If mbLBB And (giFracForm = 0 Or giFracForm = 1) And miSectionType = 1 And miFracGeoOpts <> 2 Then
            GeoLBB_2(dLBB_2cCalc, dLBB_aCalc, dLBB_2cCrit)
        End If
        ' Partial factors are undone before SetFracOutput, so stored sizes, yields and stresses
        ' are unfactored.
        If (giFracForm = 0 Or giFracForm = 3) And mbPSF Then
            RevertPSF()
        End If

        SetFracOutput(lFracLoop)

        ' Charts and labels are filled only when the run completed; otherwise the fracture chart
        ' is reset.
        If bContinue = True Then
            SetBS7910ChartValsFtg(miFlawType, miUnits, mfPlotLr, mfPlotDelr, miFracGeoOpts, mfRfracRatio, mfLoadRatio, mfLrmax, mfPlotLrLine, mfPlotDelrLine, msFracStatus, gd_aDepth, md_cLength, mfLife, mfWallThickForm, ml_FracFail, mfCnt)
            FracturePlotLine(frmMain.chrtFinalFail)
            FracResultsToForm()
        Else
            gclsFracTab.ResetFracChart()
        End If
    End Sub

    ''' <summary>
    ''' Keeps references to the critical result arrays before GeoLBB_1 replaces them. The arrays are
    ''' kept only from the second node on, and case names only for multi-stress input.
    ''' </summary>
    Private Sub SetTempLBBValuesCrit(ByVal lFracLoop As Integer, ByRef fTemp_aArr(,) As Single, ByRef fTemp_cArr(,) As Single, ByRef fTemp_atArr(,) As Single, ByRef sTempCaseName() As String)
        If lFracLoop > 1 Then
            fTemp_aArr = mf_aFracResCrit
            fTemp_cArr = mf_cFracResCrit
            fTemp_atArr = mf_atFracResCrit
        End If
        If mbMultiStress = True Then
            sTempCaseName = msCaseName
        End If
    End Sub

    ''' <summary>
    ''' Same as the critical variant, but for the one-dimensional per-node result arrays, used
    ''' around GeoLBB_1 in OptGeoFatigue.
    ''' </summary>
    Private Sub SetTempLBBValues(ByVal lFracLoop As Integer, ByRef fTemp_aArr() As Single, ByRef fTemp_cArr() As Single, ByRef fTemp_atArr() As Single, ByRef sTempCaseName() As String)
        If lFracLoop > 1 Then
            fTemp_aArr = mf_aFracRes
            fTemp_cArr = mf_cFracRes
            fTemp_atArr = mf_atFracRes
        End If
        If mbMultiStress = True Then
            sTempCaseName = msCaseName
        End If
    End Sub


    ''' <summary>
    ''' Finds the critical through-wall length for leak-before-break. It switches the flaw type to
    ''' through (2), runs OptGeoCritical_TE once at full stress, and reads slot (1, 1): the
    ''' half-length, doubled to 2c, and the depth, which that search records as the wall thickness.
    ''' Flaw type, step counter and the depth and length arrays are saved first and restored after,
    ''' since the search ReDims both arrays and moves mfCnt.
    ''' </summary>
    Public Sub GeoLBB_1(ByRef lFracLoop As Integer, ByRef bContinue As Boolean, ByRef dLBB_2cCrit As Double, ByRef dLBB_aCrit As Double)
        Dim iAuxFlawType As Short
        Dim dTempAArr() As Double
        Dim dTempCnt As Double
        Dim dTempLenArr() As Double

        iAuxFlawType = miFlawType

        miFlawType = 2
        dTempAArr = gd_aDepth
        dTempLenArr = md_cLength
        dTempCnt = mfCnt

        OptGeoCritical_TE(lFracLoop, bContinue, True)

        dLBB_aCrit = mf_aFracResCrit(1, 1)
        dLBB_2cCrit = 2 * mf_cFracResCrit(1, 1)

        miFlawType = iAuxFlawType
        mfCnt = dTempCnt
        gd_aDepth = dTempAArr
        md_cLength = dTempLenArr

    End Sub

    ''' <summary>
    ''' Restores the arrays saved by SetTempLBBValuesCrit under the same conditions, undoing what
    ''' GeoLBB_1's search did to them.
    ''' </summary>
    Private Sub GetTempLBBValuesCrit(ByVal lFracLoop As Integer, ByRef fTemp_aArr(,) As Single, ByRef fTemp_cArr(,) As Single, ByRef fTemp_atArr(,) As Single, ByRef sTempCaseName() As String)
        If lFracLoop > 1 Then
            mf_aFracResCrit = fTemp_aArr
            mf_cFracResCrit = fTemp_cArr
            mf_atFracResCrit = fTemp_atArr
        End If
        If mbMultiStress = True Then
            msCaseName = sTempCaseName
        End If
    End Sub
    ''' <summary>
    ''' Restores the per-node arrays saved by SetTempLBBValues under the same conditions.
    ''' </summary>
    Private Sub GetTempLBBValues(ByVal lFracLoop As Integer, ByRef fTemp_aArr() As Single, ByRef fTemp_cArr() As Single, ByRef fTemp_atArr() As Single, ByRef sTempCaseName() As String)

        If lFracLoop > 1 Then
            mf_aFracRes = fTemp_aArr
            mf_cFracRes = fTemp_cArr
            mf_atFracRes = fTemp_atArr
        End If
        If mbMultiStress = True Then
            msCaseName = sTempCaseName
        End If
    End Sub

    ''' <summary>
    ''' Compares the critical through length from GeoLBB_1 with an equivalent through length for the
    ''' flaw at the working slot. Surface flaws use 2c + t. Embedded flaws take the full height 2a,
    ''' add half the spare effective thickness, add that to 2c and then add t. Through flaws use 2c.
    ''' Example: a surface flaw with c 20 and t 10 gives 50, and a critical 2c of 60 means leak with
    ''' ratio 1.2.
    ''' </summary>
    Public Sub GeoLBB_2(ByRef dLBB_2cCalc As Double, ByRef dLBB_aCalc As Double, ByRef dLBB_2cCrit As Double)

        Dim fwOffset As Single
        Dim mfWallThickSI As Single
        mfWallThickSI = mfWallThickForm * gfDispToSILinear

        If miFlawType <> 3 Then
            dLBB_aCalc = gd_aDepth(mfCnt - 1)
        Else
            dLBB_aCalc = 2 * gd_aDepth(mfCnt - 1)
        End If

        dLBB_2cCalc = 2 * md_cLength(mfCnt - 1)

        If miFlawType = 3 Then
            fwOffset = (mf_teff - dLBB_aCalc) / 2
            dLBB_aCalc = dLBB_aCalc + fwOffset
            dLBB_2cCalc = dLBB_aCalc + dLBB_2cCalc
        End If

        If miFlawType = 1 Or miFlawType = 3 Then
            dLBB_2cCalc = dLBB_2cCalc + mfWallThickSI
        End If

        mdLkBkRatio = 0
        If dLBB_2cCrit > dLBB_2cCalc Then
            mbLBBLeak = True
        Else
            mbLBBLeak = False
        End If
        mdLkBkRatio = dLBB_2cCrit / dLBB_2cCalc
    End Sub

    'CalcAllCriticalFracGeoOpt
    Public Sub OptGeoCritical_TE(ByVal lFracLoop As Integer, ByRef bContinue As Boolean, Optional ByVal bLBB As Boolean = False)
        Dim fStressPtFactor As Single
        Dim iStressPt As Short
        Dim fMaxMemCrit As Single, fMaxBendCrit As Single
        Dim fStressMult As Single
        Dim iStart As Short
        Dim iStop As Short
        Dim iStepind As Short
        Dim fValue As Single
        Dim fStop As Single
        Dim fStart As Single
        Dim fStep As Single
        Dim ifactor As Short

        ' Critical-length search for through and type 4 flaws. For stress factors 0.1 to 1.0 (ten
        ' lines, or a single line at 1.0 for leak-before-break) it starts c at 0.5 and grows it
        ' with FracCritSetLen while the step stays ACCEPTABLE and within ChkRatioCW's width limit,
        ' then clamps it with FracCritSetMaxLen. Each line writes factor, length and wall
        ' thickness into row 1; the peak stresses are restored at the end.
        Call SetCrit_TE(fMaxMemCrit, fMaxBendCrit)

        ifactor = 10  'Increment (0.05.1) for SC

        If bLBB = True Then ifactor = 1   'Relationship for a+2c & a
        For iStressPt = 1 To ifactor
            Call SetCritLoopVals_TE(fStressPtFactor, iStressPt, fMaxMemCrit, fMaxBendCrit, bLBB)
            ' Tests c/W for the fresh 0.5 start, so a very narrow plate skips the growth loop for
            ' this line.
            bContinue = ChkRatioCW(bContinue)
            While bContinue
                FractureCalcs(bContinue)
                ' Stops at the first UNSAFE length, leaving that length in the working slot as the
                ' critical value.
                If bContinue = False Or msFracStatus = "UNSAFE" Then Exit While
                FracCritSetLen()
                If bContinue Then
                    bContinue = ChkRatioCW(0)
                End If
            End While

            ' Passing 0 (False) selects the 2c/W check: a through flaw over 0.8 is cut back to c =
            ' 0.4W, and type 4 over 0.6 to c = 0.6W.
            FracCritSetMaxLen(0)
            mf_atFracResCrit(1, iStressPt) = fStressPtFactor
            mf_cFracResCrit(1, iStressPt) = md_cLength(mfCnt - 1)
            mf_aFracResCrit(1, iStressPt) = mfWallThickForm * gfDispToSILinear
            If miStressDefn = 2 Then
                msCaseName(lFracLoop) = "GeoOption3"
            End If
        Next
        ' The leak-before-break pass needs only the numbers, so charts and form output are skipped
        ' for it.
        If bLBB = False Then
            SetBS7910ChartValsSingle(miFlawType, miUnits, mf_atFracResCrit, mf_cFracResCrit, miModule)
            CriticalPlotLine_TE(frmMain.chrtFinalFail, False)
            FracCritOutputGlobFrm()
        End If
        mfMaxMembrane = fMaxMemCrit
        mfMaxBending = fMaxBendCrit
    End Sub

    ''' <summary>
    ''' Allocates fresh length and depth arrays (slots 0 to 10) and one row of critical results.
    ''' mfCnt is set to 1 because SetCritLoopVals_TE increments it before each line, so ten lines
    ''' use slots 1 to 10.
    ''' </summary>
    Private Sub SetCrit_TE(ByRef fMaxMemCrit As Single, ByRef fMaxBendCrit As Single)
        'and their initializations prior to calling Opt_Geo setup dynamic arrays. OptGeo DefineResultArrays
        ReDim md_cLength(10)
        ReDim gd_aDepth(10)
        ReDim mf_cFracResCrit(1, 10), mf_atFracResCrit(1, 10), mf_aFracResCrit(1, 10)
        ' One name a node: OptGeoCritical_TE names node lFracLoop.
        ReDim Preserve msCaseName(miNodeCount)
        fMaxMemCrit = mfMaxMembrane
        fMaxBendCrit = mfMaxBending
        mfCnt = 1
    End Sub

    Private Sub SetCritLoopVals_TE(ByRef fStressPtFactor As Single, ByRef iStressPt As Short, ByVal fMaxMemCrit As Single, ByVal fMaxBendCrit As Single, ByVal bLBB As Boolean)
        Dim ifactor As Short
        ifactor = 10 'Increment (0.05.1) for SC
        If bLBB = True Then ifactor = 1   'Relationship for a+2c & a
        'OptGeo Set Stress
        fStressPtFactor = iStressPt / ifactor
        mfMaxMembrane = fMaxMemCrit * fStressPtFactor
        mfMaxBending = fMaxBendCrit * fStressPtFactor
        mfCnt += 1
        md_cLength(mfCnt - 1) = 0.5
        mlNLoops = 0
    End Sub

    ''' <summary>
    ''' Returns whether c/W is within range for the flaw type: at most 0.4 for types below 4 and 0.6
    ''' for type 4. With W 100, c 40 passes and c 40.25 does not.
    ''' </summary>
    Private Function ChkRatioCW(ByVal bEdge As Boolean) As Boolean
        Dim mf_2cRatio As Single
        TempCnt = TempCnt + 1
        Dim mfPlateWidthSI As Single
        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear

        mf_2cRatio = (md_cLength(mfCnt - 1) / mfPlateWidthSI)
        If (miFlawType < 4 And mf_2cRatio <= 0.4) Or (miFlawType = 4 And mf_2cRatio <= 0.6) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' One evaluation of the working slot. It resets bContinue to True, sets ratios in FRACSetVars,
    ''' then runs the COREFracCalcs chain as a non-batch call with the shared mlNLoops counter.
    ''' Because of the reset, a stop flag from an earlier step does not carry into this one.
    ''' </summary>
    Private Sub FractureCalcs(ByRef bContinue As Boolean)
        Dim fCWRatio As Single
        bContinue = True
        FRACSetVars(fCWRatio, bContinue)
        COREFracCalcs(False, mlNLoops, bContinue, fCWRatio)
    End Sub
    ''' <summary>
    ''' Derives a/c, a/t (not for embedded flaws), the width ratio and, for embedded flaws, a/teff
    ''' for the working slot. The width ratio is 2c/W for through flaws, c/W for type 4 and 0 for
    ''' the others. A zero thickness or width, or a zero effective thickness for embedded flaws,
    ''' stops the run.
    ''' </summary>
    Private Sub FRACSetVars(ByRef fCWRatio As Single, ByRef bContinue As Boolean)
        Dim mfPlateWidthSI As Single
        Dim mfWallThickSI As Single

        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear


        'Set ratios
        mf_acRatio = (gd_aDepth(mfCnt - 1) / md_cLength(mfCnt - 1))
        If miFlawType <> 3 And mfWallThickSI <> 0 Then
            mf_atRatio = (gd_aDepth(mfCnt - 1) / mfWallThickSI)
        ElseIf mfWallThickSI = 0 Then
            If gbBatchmode = False Then MessageBox.Show("Fracture module - thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            bContinue = False
        End If
        If miFlawType = 2 And mfPlateWidthSI <> 0 Then
            fCWRatio = (2 * md_cLength(mfCnt - 1)) / mfPlateWidthSI
        ElseIf miFlawType = 4 And mfPlateWidthSI <> 0 Then
            fCWRatio = (md_cLength(mfCnt - 1)) / mfPlateWidthSI
        ElseIf mfPlateWidthSI = 0 Then
            If gbBatchmode = False Then MessageBox.Show("Failure module - plate width - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            bContinue = False
        End If
        If miFlawType = 3 And mf_teff <> 0 Then
            mf_ateff = gd_aDepth(mfCnt - 1) / mf_teff
        ElseIf miFlawType = 3 Then
            If gbBatchmode = False Then MessageBox.Show("Fatigue module - effective thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            bContinue = False
        End If
    End Sub
    ''' <summary>
    ''' Evaluates one flaw size. It first checks that the geometry is in range (And binds before
    ''' Or): surface or embedded with a/t &lt; 1, through with width ratio &lt; 1, or type 4 with
    ''' c/W ≤ 0.6. Then, stopping at the first failure, it applies corrections, stress intensity,
    ''' reference stress, load ratio and δI, the plasticity term, fracture ratio, Lrmax and the
    ''' slope of the assessment point. Last come the curve, the safety factor and the status.
    ''' </summary>
    Public Sub COREFracCalcs(ByVal bBatch As Boolean, ByRef lNLoops As Integer, ByRef bContinue As Boolean, ByRef fCWRatio As Single)
        Dim mfKI_Frac As Single, fDelI As Single, mfLrbar As Single
        Dim fEprime As Single
        Dim fTanTheta As Single
        Dim fProw As Single
        Dim mfDelrBar As Single
        Dim fPlotDelLrMax As Single
        If (miFlawType = 1 Or miFlawType = 3) And mf_atRatio < 1 Or miFlawType = 2 And fCWRatio < 1 Or miFlawType = 4 And fCWRatio <= 0.6 Then
            lNLoops = lNLoops + 1

            ' In batch runs a surface weld toe flaw recomputes its weld toe factors at each step
            ' before the corrections.
            If bBatch = True Then
                If miFlawLocation = 3 And miFlawType = 1 Then
                    WeldToeSCF_Batch(bContinue)
                End If
            End If
            bContinue = FracCorrection()
            If bContinue = False Then Exit Sub
            FracCheckFlawType(bContinue)
            If bContinue = False Then Exit Sub
            bContinue = FracSetKI(mfKI_Frac)
            If bContinue = False Then Exit Sub
            FracSetRefStress(fEprime, bContinue)
            If bContinue = False Then Exit Sub
            bContinue = FracSetRatio_DelI(bBatch, fDelI, fEprime, mfKI_Frac)

            If bContinue = False Then Exit Sub
            FracProw(gbBatchmode, fProw)
            bContinue = FracSetFracRatio(bBatch, fDelI, fProw)

            If bContinue = False Then Exit Sub
            bContinue = FracSetLrMax(True)

            If bContinue = False Then Exit Sub
            ' Distance of the assessment point from the origin: load ratio 0.5 and fracture ratio
            ' 0.5 give 0.707. The safety factor compares this with the curve distance along the
            ' same line.
            mfLrbar = Math.Sqrt(mfRfracRatio ^ 2 + mfLoadRatio ^ 2)
            bContinue = FracSetTanTheta(bBatch, fTanTheta)
            If bContinue = False Then Exit Sub
            ' Batch runs compute the curve and safety factor only for options 0 and 1.
            If bBatch = False Or (bBatch And (miFracGeoOpts = 0 Or miFracGeoOpts = 1)) Then
                ' Curve value at Lrmax, used as the top of the vertical cutoff. Lrmax 1.14 gives
                ' (1 - 0.14 × 1.30) × (0.3 + 0.7 e^(-0.65 × 2.19)) ≈ 0.818 × 0.468 ≈ 0.38.
                fPlotDelLrMax = (1 - 0.14 * (mfLrmax ^ 2)) * (0.3 + 0.7 * Math.Exp(-0.65 * (mfLrmax ^ 6)))
                FracSingleOrFtgCalcs(fTanTheta, mfDelrBar, mfLrbar, fPlotDelLrMax, lNLoops)
            End If
            FracSetStatus()
        Else
            ' Out of range in an interactive run stops the search, and at the first step (mfCnt ≤
            ' 2) it also marks the run as not calculated. Batch runs leave bContinue unchanged.
            If bBatch = False Then
                If mfCnt <= 2 Then mbFracCalced = False
                bContinue = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Batch update of the weld toe factors. It recomputes them with ResetSCF and holds the deep
    ''' factors at 1 once depth reaches 0.3t (6 for t 20). If the recomputation failed, it sets
    ''' every factor to 1 and lets the run continue.
    ''' </summary>
    Public Sub WeldToeSCF_Batch(ByRef bBatchContinue As Boolean)
        'First, reset SCF's to batch file values.

        ResetSCF(bBatchContinue)
        Dim mfWallThickSI As Single
        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        If gd_aDepth(mfCnt - 1) >= 0.3 * (mfWallThickSI) Then
            mfMkmDeep = 1.0#
            mfMkbDeep = 1.0#
        End If
        If bBatchContinue = False Then
            mfMkmSurface = 1
            mfMkbSurface = 1
            mfMkmDeep = 1
            mfMkbDeep = 1
            bBatchContinue = True
        End If

    End Sub
    ''' <summary>
    ''' Recomputes the weld toe factors with CheckWeldToeSCF and copies the calculated surface and
    ''' deep values into the working factors. The copy runs even when the check stopped early, in
    ''' which case the earlier calculated values are used.
    ''' </summary>
    Public Sub ResetSCF(ByRef bContinue As Boolean)
        'For Weld Toe Dialogue
        CheckWeldToeSCF(bContinue)
        mfMkmSurface = mfMkmSCalc
        mfMkbSurface = mfMkbSCalc
        mfMkmDeep = mfMkmDCalc
        mfMkbDeep = mfMkbDCalc
    End Sub
    ''' <summary>
    ''' Computes weld toe factors for the working slot and needs a nonzero weld width.
    ''' Interactively, a zero width opens the geometry form for the active tab, and the width is
    ''' checked again afterwards. It sets L/t, a/t, a/c and c/a, then uses the 3D fits when 0.005
    ''' &lt; a/t &lt; 1, 0.1 ≤ a/c ≤ 1 and L/t ≥ 0.5, and the 2D power laws otherwise.
    ''' </summary>
    Public Sub CheckWeldToeSCF(ByRef bContinue As Boolean)
        Dim mfWallThickSI As Single
        Dim mf_Geo_L_pSI As Single

        'Calculate the SCF's for a Weld Toe Flaw.
        'We need to make some At Values for Computing the SCF's
        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mf_Geo_L_pSI = mf_Geo_L_p_Form * gfDispToSILinear
        If mf_Geo_L_pSI = 0 Then
            If gbBatchmode = False Then
                MessageBox.Show("SCFactors Module - Weld width is 0 - Please enter a value on the geometry form.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If frmMain.tabFlawCheck.SelectedIndex = 1 Then
                    frmGeometry.ShowDialog()
                Else
                    frmGeometryFrac.ShowDialog()
                End If
            End If
        End If
        If mf_Geo_L_pSI = 0 Then
            bContinue = False
            Exit Sub
        End If
        If mfWallThickSI <> 0 And md_cLength(mfCnt - 1) <> 0 Then
            Lt = mf_Geo_L_pSI / mfWallThickSI
            mf_atRatio = gd_aDepth(mfCnt - 1) / mfWallThickSI
            mf_acRatio = (gd_aDepth(mfCnt - 1) / md_cLength(mfCnt - 1))
            If mf_acRatio <> 0 Then
                acinv = 1 / mf_acRatio
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("SCFactors Module - flaw depth or length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                bContinue = False
                Exit Sub
            End If
        Else
            If gbBatchmode = False Then
                MessageBox.Show("SCFactors - wall thickness or flaw length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
            bContinue = False
            Exit Sub
        End If
        'Set Eqn ranges for the 3D/2D solution selection process
        If mf_atRatio > 0.005 And mf_atRatio < 1 And mf_acRatio >= 0.1 And mf_acRatio <= 1 And Lt >= 0.5 Then
            WeldToe3D()
            ' And binds before Or, so the title is set whenever the weld factor form is visible,
            ' or when factors are on and the selected tab's TabIndex is 2.
            If mbFracSCF = True And frmMain.tabFlawCheck.SelectedTab.TabIndex = 2 Or frmSCFWeld.Visible Then
                frmSCFWeld.lblTitle1.Text = "1. Weld Toe 3D-Solution"
            End If
        Else
            ' 2D solution!!
            WeldToe2D()
            If mbFracSCF = True And frmMain.tabFlawCheck.SelectedTab.TabIndex = 2 Or frmSCFWeld.Visible Then
                frmSCFWeld.lblTitle1.Text = "1. Weld Toe 2D-Solution"
            End If

        End If

        ' check if this was a batch run.
        If gbBatchmode = True Then
            gclsFracTab.bFracSCF = True
        End If
    End Sub
    ''' <summary>
    ''' Evaluates the 3D curve fits for deep and surface membrane and bending factors from a/t, a/c,
    ''' c/a and L/t. Each result below 1 is raised to 1. The deep bending factor is recomputed only
    ''' for a/t below 0.5; otherwise the earlier mfMkbDCalc is kept and only clipped. The
    ''' coefficient variables are reused by each group, so the groups must run in this order.
    ''' </summary>
    Private Sub WeldToe3D()
        Dim mf_acLocal As Single
        Dim mf_atLocal As Single

        mf_atLocal = mf_atRatio
        mf_acLocal = mf_acRatio

        'Store the values used for each of the regions in their own list. As equations are modified, the region functions and constants will be updated.
        '////////////Region 0
        g1f = (-1.0343 * mf_acLocal ^ 2 - 0.15657 * mf_acLocal + 1.3409)
        g2f = (1.3218 * mf_acLocal ^ (-0.61153))
        g3f = (-0.87238 * mf_acLocal + 1.2788)
        g4f = (-0.4619 * mf_acLocal ^ 3 + 0.6709 * mf_acLocal ^ 2 - 0.37571 * mf_acLocal + 4.6511)
        g5f = (-0.015647 * Lt ^ 3 + 0.090889 * Lt ^ 2 - 0.1718 * Lt - 0.24587)
        g6f = (-0.20136 * Lt ^ 2 + 0.93311 * Lt - 0.41496)
        g7f = (0.20188 * Lt ^ 2 - 0.97857 * Lt + 0.068225)
        g8f = (-0.027338 * Lt ^ 2 + 0.12551 * Lt - 11.218)

        '////////// Region 1
        f1mD = 0.43358 * mf_atLocal ^ (g1f + ((g2f * mf_atLocal ^ (g3f)))) + 0.93163 * Math.Exp(mf_atLocal ^ (-0.050966)) + g4f
        f2mD = (-0.21521 * (1 - mf_atLocal) ^ 176.4199 + 2.8141 * mf_atLocal ^ (-0.1074 * mf_atLocal))

        f3mD = (0.33994 * (mf_atLocal ^ (g5f)) + 1.9493 * (mf_atLocal ^ 0.23003) + g6f * (mf_atLocal ^ 2) + g7f * (mf_atLocal) + g8f)
        mfMkmDCalc = f1mD + f2mD + f3mD
        If mfMkmDCalc < 1 Then mfMkmDCalc = 1

        If mf_atLocal < 0.5 Then
            '////////////Region 0
            g1f = (-0.014992 * mf_acLocal ^ 2 - 0.021401 * mf_acLocal - 0.23851)
            g2f = (0.61775 * mf_acLocal ^ (-1.0278))
            g3f = (0.00013242 * mf_acLocal - 1.4744)
            g4f = (-0.28783 * mf_acLocal ^ 3 + 0.58706 * mf_acLocal ^ 2 - 0.37198 * mf_acLocal - 0.89887)
            g5f = (-17.195 * mf_atLocal ^ 2 + 12.468 * mf_atLocal - 0.51662)
            g6f = (-0.059798 * Lt ^ 3 + 0.38091 * Lt ^ 2 - 0.8022 * Lt + 0.31906)
            g7f = (-0.35848 * Lt ^ 2 + 1.3975 * Lt - 1.7535)
            g8f = (0.31288 * Lt ^ 2 - 1.3599 * Lt + 1.6611)
            g9f = (-0.0014701 * Lt ^ 2 - 0.0025074 * Lt - 0.0089846)
            '////////// Region 1
            f1bD = 0.065916 * mf_atLocal ^ (g1f + ((g2f * mf_atLocal) ^ (g3f))) + 0.52086 * Math.Exp(mf_atLocal ^ (-0.10364)) + g4f
            f2bD = (-0.02195 * (1 - mf_atLocal) ^ 2.8086 + 0.021403 * mf_atLocal ^ (g5f))
            f3bD = (0.23344 * mf_atLocal ^ (g6f) - 0.14827 * mf_atLocal ^ (-0.20077) + g7f * mf_atLocal ^ 2 + g8f * mf_atLocal + g9f)
            mfMkbDCalc = f1bD + f2bD + f3bD
        End If


        If mfMkbDCalc < 1 Then mfMkbDCalc = 1

        ' Set the sheads for the tables 4101-3, j)
        g1f = (0.0078157 * acinv ^ 2 - 0.070664 * acinv + 1.8508) 'a1m(x)
        g2f = (-0.000054546 * Lt ^ 2 + 0.00013651 * Lt - 0.00047844) 'b1m(x)
        g3f = (0.00049192 * Lt ^ 2 - 0.0013595 * Lt + 0.0114)  'b2m(x)
        g4f = (0.0071654 * Lt ^ 2 - 0.033399 * Lt - 0.25064)  ' b3m(x)

        g5f = (-0.01864 * acinv ^ 2 + 0.24311 * acinv - 1.7644)  'a2m(x)
        g6f = (-0.0016713 * Lt ^ 2 + 0.009062 * Lt - 0.016479)  ' c1m(x)
        g7f = (-0.0031615 * Lt ^ 2 - 0.010944 * Lt + 0.13967)  'c2m(x)
        g8f = (-0.045206 * Lt ^ 3 + 0.3238 * Lt ^ 2 - 0.68935 * Lt + 1.4954) 'c3m(x)

        '// Set the g, h , j Set up the latter part of the FI
        g9f = (-0.25473 * mf_acLocal ^ 2 + 0.40928 * mf_acLocal + 0.0021892) 'c4m(x)
        g10f = (37.423 * mf_acLocal ^ 2 - 15.741 * mf_acLocal + 64.903)  'c5m(x)
        g11f = (-0.10553 * Lt ^ 3 + 0.59894 * Lt ^ 2 - 1.0942 * Lt - 1.265)  ' d1m(x)
        g12f = (0.043891 * Lt ^ 3 - 0.24898 * Lt ^ 2 + 0.44732 * Lt + 0.60136)  'd2m(x)
        g13f = (-0.011411 * mf_acLocal ^ 2 + 0.0043695 * mf_acLocal + 0.51732)  'd3m(x)


        '// Set the variables
        f1mS = (g1f * mf_atLocal ^ (g2f * acinv ^ 2 + g3f * acinv + g4f) + g5f * (1 - mf_atLocal) ^ (g6f * acinv ^ 2 + g7f * acinv + g8f)) ' term goes after the f
        f2mS = ((-0.28639 * mf_acLocal ^ 2 + 0.35411 * mf_acLocal + 1.643) * mf_atLocal ^ (g9f) + 0.27449 * (1 - mf_atLocal) ^ (g10f))
        f3mS = (g11f * mf_atLocal ^ (0.75429) + g12f * Math.Exp(mf_atLocal ^ (g13f)))

        mfMkmSCalc = f1mS * f2mS * f3mS
        If mfMkmSCalc < 1 Then mfMkmSCalc = 1

        ' Set the sheads for the tables 4101-3, j)
        g1f = (0.0023232 * acinv ^ 2 - 0.00037156 * acinv + 4.5985)  'a1m(x)
        g2f = (-0.00004401 * Lt ^ 2 + 0.00014425 * Lt - 0.00086706)  'b1m(x)
        g3f = (0.00039951 * Lt ^ 2 - 0.0013715 * Lt + 0.014251)  'b2m(x)
        g4f = (0.0046169 * Lt ^ 2 - 0.017917 * Lt - 0.16335)  'b3m(x)

        g5f = (-0.018524 * acinv ^ 2 + 0.2781 * acinv - 5.4253)   'a2m(x)
        g6f = (-0.00037981 * Lt ^ 2 + 0.0025078 * Lt + 0.00014693)  'c1m(x)
        g7f = (-0.0038508 * Lt ^ 2 + 0.0023212 * Lt - 0.026862)  'c2m(x)
        g8f = (-0.011911 * Lt ^ 3 + 0.082625 * Lt ^ 2 - 0.16086 * Lt + 1.2302)  'c3m(x)

        '// Set the g, h , j Set up the latter part of the FI
        g9f = (0.27798 * mf_atLocal ^ 3 - 1.2144 * mf_atLocal ^ 2 - 2.468 * mf_atLocal + 0.099981)  'c4m(x)
        g10f = (-0.25922 * mf_acLocal ^ 2 + 0.39566 * mf_acLocal + 0.011759)  'c5m(x)
        g11f = (6.5974 * mf_acLocal ^ 2 + 55.787 * mf_acLocal + 37.053)  'd1m(x)
        g12f = (-0.14895 * Lt ^ 3 + 0.81526 * Lt ^ 2 - 1.4795 * Lt - 0.89808)  'd2m(x)
        g13f = (0.055459 * Lt ^ 3 - 0.3018 * Lt ^ 2 + 0.54154 * Lt + 0.53433)  'd3m(x)
        g14f = (-0.01343 * mf_acLocal ^ 2 + 0.0066702 * mf_acLocal + 0.75939)  'd4m(x)

        '// Set the variables
        f1bS = (g1f * mf_atLocal ^ (g2f * acinv ^ 2 + g3f * acinv + g4f) + g5f * (1 - mf_atLocal) ^ (g6f * acinv ^ 2 + g7f * acinv + g8f) + g9f)  'term goes after the f
        f2bS = ((-0.35006 * mf_acLocal ^ 2 + 0.40768 * mf_acLocal + 1.7053) * mf_atLocal ^ (g10f) + 0.24988 * (1 - mf_atLocal) ^ (g11f))
        f3bS = (g12f * mf_atLocal ^ (0.94761) + g13f * Math.Exp(mf_atLocal ^ (g14f)))

        mfMkbSCalc = f1bS * f2bS * f3bS
        If mfMkbSCalc < 1 Then mfMkbSCalc = 1

    End Sub
    ''' <summary>
    ''' 2D weld toe factors as power laws k × (a/t)^e, with k and e chosen by bands of L/t and a/t.
    ''' The first pass uses a/t = 0.15/t for the surface values and the second the actual a/t for
    ''' the deep values. Example without penetration, L/t 1 and a/t 0.1: membrane 0.83 × 0.1^-0.15 ≈
    ''' 1.17, bending 0.68 × 0.1^-0.19 ≈ 1.05. With penetration, k is multiplied by sqrt(t /
    ''' throat).
    ''' </summary>
    Private Sub WeldToe2D()
        Dim mfWallThickSI As Single
        Dim mf_twWeldThroatSI As Single        'At values used in the SCF calculations
        Dim mfAtTmp(2) As Single
        Dim mfMkTmp(2) As Single
        Dim mfMbTmp(2) As Single
        Dim iSCFVal As Short
        Dim mf_ten As Single
        Dim mf_ben As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mf_twWeldThroatSI = mf_twWeldThroatForm * gfDispToSILinear

        'set the aChainAtRatio for the surface flaw. 0.15 is standard for use in the surface condition. Wall thickness is feed by the user.
        mfAtTmp(1) = 0.15 / mfWallThickSI
        mfAtTmp(2) = mf_atRatio

        'Weld Toe surface flaw factors
        For iSCFVal = 1 To 2
            If mbWeldPenetration = False Then
                ' Without weld penetration.
                If Lt <= 2 And mfAtTmp(iSCFVal) <= (0.05 * Lt ^ 0.55) Then
                    mf_ten = 0.51 * (Lt ^ 0.27)
                    mf_ben = -0.31
                ElseIf Lt <= 2 And mfAtTmp(iSCFVal) > (0.05 * Lt ^ 0.55) Then
                    mf_ten = 0.83
                    mf_ben = -0.15 * (Lt ^ 0.46)
                ElseIf Lt > 2 And mfAtTmp(iSCFVal) <= 0.073 Then
                    mf_ten = 0.615
                    mf_ben = -0.31
                ElseIf Lt > 2 And mfAtTmp(iSCFVal) > 0.073 Then
                    mf_ten = 0.83
                    mf_ben = -0.2
                End If
                mfMkTmp(iSCFVal) = mf_ten * mfAtTmp(iSCFVal) ^ mf_ben

                If Lt <= 1 And mfAtTmp(iSCFVal) <= (0.03 * Lt ^ 0.55) Then
                    mf_ten = 0.45 * (Lt ^ 0.21)
                    mf_ben = -0.31
                ElseIf Lt <= 1 And mfAtTmp(iSCFVal) > (0.03 * Lt ^ 0.55) Then
                    mf_ten = 0.68
                    mf_ben = -0.19 * (Lt ^ 0.21)
                ElseIf Lt > 1 And mfAtTmp(iSCFVal) <= 0.03 Then
                    mf_ten = 0.45
                    mf_ben = -0.31
                ElseIf Lt > 1 And mfAtTmp(iSCFVal) > 0.03 Then
                    mf_ten = 0.68
                    mf_ben = -0.19
                End If
                mfMbTmp(iSCFVal) = mf_ten * mfAtTmp(iSCFVal) ^ mf_ben
            Else
                ' With weld penetration.
                If mfAtTmp(iSCFVal) <= 0.073 Then
                    mf_ten = 0.615
                    mf_ben = -0.31
                ElseIf mfAtTmp(iSCFVal) > 0.073 Then
                    mf_ten = 0.83
                    mf_ben = -0.2
                End If
                mf_ten = (mf_ten * (mfWallThickSI / mf_twWeldThroatSI) ^ 0.5)
                mfMkTmp(iSCFVal) = mf_ten * mfAtTmp(iSCFVal) ^ mf_ben

                If mfAtTmp(iSCFVal) <= 0.03 Then
                    mf_ten = 0.45
                    mf_ben = -0.31
                ElseIf mfAtTmp(iSCFVal) > 0.03 Then
                    mf_ten = 0.68
                    mf_ben = -0.19
                End If
                mf_ten = (mf_ten * (mfWallThickSI / mf_twWeldThroatSI) ^ 0.5)
                mfMbTmp(iSCFVal) = mf_ten * mfAtTmp(iSCFVal) ^ mf_ben

            End If
        Next iSCFVal
        mfMkmSCalc = mfMkTmp(1)
        mfMkbSCalc = mfMbTmp(1)
        mfMkmDCalc = mfMkTmp(2)
        mfMkbDCalc = mfMbTmp(2)

        'override the at values in the range if not 1< SCF <1 to 1
        If mfMkmSCalc < 1 Then
            mfMkmSCalc = 1
        End If
        If mfMkbSCalc < 1 Then
            mfMkbSCalc = 1
        End If
        If mfMkmDCalc < 1 Then
            mfMkmDCalc = 1

        End If

        If mfMkbDCalc < 1 Then
            mfMkbDCalc = 1
        End If
    End Sub
    ''' <summary>
    ''' Decides whether to compute a width correction, then runs the section's correction. The
    ''' section area is the annulus π(OD² - ID²)/4 for a longitudinal shell flaw and t × W
    ''' otherwise. The crack area is πac/2 for surface, 2ct for through, πac for embedded and ct for
    ''' type 4 flaws. Below 10% of the section area the correction is not computed; for example, a =
    ''' 5 and c = 20 in a 20 × 200 section gives 157 / 4000 ≈ 0.04.
    ''' </summary>
    Public Function FracCorrection() As Boolean

        Dim bContinue As Boolean
        Dim fMembBenCrit As Single
        Dim bEdgeCalc As Boolean
        Dim fCrackArea As Single
        Dim mfPlateWidthSI As Single
        Dim mfWallThickSI As Single

        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mf_OD = mfPipeDForm * gfDispToSILinear

        bContinue = True
        'Define area checks for App & Mem Correction.
        bEdgeCalc = True

        If miSectionType = 1 And miFlawOrientation = 2 Then
            fMembBenCrit = 3.14159 * (mf_OD ^ 2 - (mf_OD - 2 * mfWallThickSI) ^ 2) / 4
        Else
            fMembBenCrit = (mfWallThickSI * mfPlateWidthSI)
        End If

        If miFlawType = 1 Then
            fCrackArea = (3.14159 * md_cLength(mfCnt - 1) * gd_aDepth(mfCnt - 1)) / 2
        ElseIf miFlawType = 2 Then
            fCrackArea = (2 * md_cLength(mfCnt - 1) * mfWallThickSI)
        ElseIf miFlawType = 3 Then
            fCrackArea = (3.14159 * md_cLength(mfCnt - 1) * gd_aDepth(mfCnt - 1))
        Else 'miFlawType is 4
            fCrackArea = (md_cLength(mfCnt - 1) * mfWallThickSI)
        End If

        If fCrackArea / fMembBenCrit < 0.1 Then bEdgeCalc = False

        'Set normally up to SI with regard to membrane correction.
        If miSectionType = 1 Then
            ' CurvedShellCorrection reads the diameter from mfPipeDForm, so it holds the mean
            ' diameter OD - t in display units during the call (480 for OD 500, t 20) and is set
            ' back to OD after.
            mfPipeDForm = (mf_OD - mfWallThickSI) * gfSILinearToDisp
            CurvedShellCorrection(bContinue, bEdgeCalc)
            mfPipeDForm = mf_OD * gfSILinearToDisp
            ' A failed correction marks the flaw UNSAFE for shells only.
            If bContinue = False Then msFracStatus = "UNSAFE"
        Else
            FlatPlateCorrection(bContinue, bEdgeCalc)

        End If

        FracCorrection = bContinue

    End Function
    ''' <summary>
    ''' Sets mfFiniteWidth and mfMbulge for a curved shell. With a remaining ligament and a large
    ''' crack area, surface and embedded flaws get sqrt(sec(π A/(2 t W))) while 2c/W &lt; 0.8, and
    ''' other flaws get 1. Otherwise 1 is used with no ligament or with 2c/W &lt; 0.95, and the run
    ''' stops beyond that. Circumferential flaws under loading 1 get a bulging factor from sqrt(1 +
    ''' 3.2 c²/(D t)), where D is the mean diameter.
    ''' </summary>
    Public Sub CurvedShellCorrection(ByRef bContinue As Boolean, ByVal bfwCalc As Boolean)
        Dim mf_At As Single
        Dim fCrackArea As Single
        Dim mfPipeDSI As Single
        Dim mfWallThickSI As Single
        Dim mf_1Alpha As Single
        Dim mfPlateWidthSI As Single

        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mfPipeDSI = mfPipeDForm * gfDispToSILinear
        mfWallThickSI = mfWallThickForm * gfDispToSILinear

        ' Thru Thickness Calcs ---------------------------------------------------
        'bending correction factor = tabA3,table A.3-3, app A (A.1.6)
        If bfwCalc = True And miFlawLen = 1 Then
            ' remaining ligament
            mf_At = (mfWallThickSI * mfPlateWidthSI)

            If miFlawType = 1 Then
                fCrackArea = (2 * gd_aDepth(mfCnt - 1) * md_cLength(mfCnt - 1))
            ElseIf miFlawType = 2 Then
                fCrackArea = 2 * mfWallThickSI * md_cLength(mfCnt - 1)
            ElseIf miFlawType = 3 Then
                fCrackArea = (4 * gd_aDepth(mfCnt - 1) * md_cLength(mfCnt - 1))
            Else
                fCrackArea = 0
            End If

            'Validate range checks in table A.3-3 (App A)
            If mfPlateWidthSI <> 0 Then
                If (2 * md_cLength(mfCnt - 1) / mfPlateWidthSI) < 0.8 Then
                    If miFlawType = 1 Or miFlawType = 3 Then
                        If fCrackArea <> 0 And mf_At <> 0 Then
                            mfFiniteWidth = ((1 / Math.Cos((3.14159 * fCrackArea) / (2 * mf_At))) ^ 0.5)

                        Else
                            If gbBatchmode = False Then
                                MessageBox.Show("Width correction - width correction area - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            msBatchQA = "BatchError - Divide by 0 - Finite Width, fw"
                            Cursor.Current = Cursors.Arrow
                            bContinue = False
                            Exit Sub
                        End If
                    Else
                        mfFiniteWidth = 1
                    End If
                Else
                    If gbBatchmode = False Then
                        MessageBox.Show("The flaw length to width ratio exceeds 0.8 (The scope of the algorithm)", "Geometry Limit", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    msBatchQA = "The flaw length to width ratio exceeds 0.8."
                    Cursor.Current = Cursors.Arrow
                    bContinue = False
                    Exit Sub
                End If
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Width correction - plate width - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
                msBatchQA = "BatchError - Divide by 0 - Plate Width"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        ElseIf miFlawLen = 2 Or (miFlawLen = 1 And 2 * md_cLength(mfCnt - 1) / mfPlateWidthSI < 0.95) Then
            mfFiniteWidth = 1
        Else
            bContinue = False
        End If
        'axial/radial correction = Geometric function in app A table A.2-6 for circ throughwall loading
        If miFlawOrientation = 1 And miFlawType = 1 And miCSLoading = 1 Then
            If mfPipeDSI <> 0 And mfWallThickSI <> 0 Then
                'Folias Variable
                mf_1Alpha = ((1 + (3.2 * ((md_cLength(mfCnt - 1) ^ 2) / (mfPipeDSI * mfWallThickSI)))) ^ 0.5)
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Bulging factor - Diameter or wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
                msBatchQA = "BatchError - Divide by 0 - Bulging Factor, M"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
            If mfWallThickSI <> 0 And mf_1Alpha <> 0 Then
                ' Surface flaw bulging is (1 - a/(t M)) / (1 - a/t). With c 50, D 480, t 20, M =
                ' sqrt(1 + 8000/9600) ≈ 1.354, and a 10 gives (1 - 0.369) / 0.5 ≈ 1.26.
                mfMbulge = ((1 - gd_aDepth(mfCnt - 1) / (mfWallThickSI * mf_1Alpha)) / (1 - gd_aDepth(mfCnt - 1) / mfWallThickSI))
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Bulging factor - wall thickness or folias variable - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
                msBatchQA = "BatchError - Divide by 0 - Bulging Factor, M"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        ElseIf miFlawOrientation = 1 And miFlawType = 2 And miCSLoading = 1 Then
            If mfPipeDSI <> 0 And mfWallThickSI <> 0 Then
                ' Through flaws use the Folias term itself as the bulging factor.
                mfMbulge = ((1 + (3.2 * (((md_cLength(mfCnt - 1)) ^ 2) / (mfPipeDSI * mfWallThickSI)))) ^ 0.5)
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Bulging factor - Diameter or thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
                msBatchQA = "BatchError - Divide by 0 - Bulging Factor, M"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        Else
            mfMbulge = 1
        End If
    End Sub


    'Fracture Correction for Flat Plate
    Public Sub FlatPlateCorrection(ByRef bContinue As Boolean, ByVal bfwCalc As Boolean)
        Dim mf_atRatioLoc As Single
        Dim mfPlateWidthSI As Single
        Dim mf_ateffLoc As Single

        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        mf_atRatioLoc = mf_atRatio
        mf_ateffLoc = mf_ateff

        'Thru Thickness Calcs
        'membrane or bending correction = no plate stress magnification but a geometric 
        'function in app A table A.2-2
        'Local variables just for readability
        mfMbulge = 1
        ' Flat plates have no bulging term, so mfMbulge is 1. With the correction on, through
        ' flaws get sqrt(sec(πc/W)). Surface flaws, while 2c/W rounded to two places is at most
        ' 0.8, get 1/sqrt(|cos(πc/W × sqrt(a/t))|). Embedded flaws below 0.8 get sqrt(sec(πc/W ×
        ' sqrt(2a/teff))), and type 4 gets 1. Example surface flaw: c 20, W 200 and a/t 0.25 give
        ' 0.157 and 1/sqrt(0.988) ≈ 1.006.
        If bfwCalc = True Then
            If mfPlateWidthSI <> 0 And md_cLength(mfCnt - 1) <> 0 Then
                If miFlawType = 2 Then
                    'Thru flaw width correction
                    mfFiniteWidth = ((1 / Math.Cos((3.14159 * md_cLength(mfCnt - 1)) / mfPlateWidthSI)) ^ 0.5)
                End If
                If gd_aDepth(mfCnt - 1) <> 0 And miFlawType = 1 Then
                    If System.Math.Round(((2 * (md_cLength(mfCnt - 1))) / mfPlateWidthSI), 2) <= 0.8 Then
                        'mfFiniteWidth is calculated in Table A.2-2 (App A)
                        mfFiniteWidth = (3.14159 * md_cLength(mfCnt - 1) / mfPlateWidthSI * mf_atRatioLoc ^ 0.5)
                        mfFiniteWidth = (1 / ((Math.Abs(Math.Cos(mfFiniteWidth))) ^ 0.5))
                    Else
                        mfFiniteWidth = (1)
                    End If

                ElseIf miFlawType = 3 Then
                    'Index into Table A.2-12 (App A)
                    If (2 * md_cLength(mfCnt - 1) / mfPlateWidthSI) < 0.8 Then
                        mfFiniteWidth = (1 / Math.Cos(3.14159 * md_cLength(mfCnt - 1) / mfPlateWidthSI * (2 * mf_ateffLoc) ^ (1 / 2))) ^ (1 / 2)
                    Else
                        mfFiniteWidth = 1
                    End If
                ElseIf miFlawType = 4 Then
                    'Index into Table A.2-9 (App A)
                    'Reference stress was derived with finite width correction.
                    mfFiniteWidth = 1
                End If
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Fatigue Module - Width or flaw depth or length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
                Cursor.Current = Cursors.Arrow
                msBatchQA = "BatchError - Divide by 0 - Geometry error"
                bContinue = False
                Exit Sub
            End If
        Else
            ' Without the correction only the 0.95 limit on 2c/W applies, and beyond it the run
            ' stops without a message.
            If mfPlateWidthSI <> 0 And md_cLength(mfCnt - 1) <> 0 Then
                'Through flaws with no remaining ligament 
                If (2 * md_cLength(mfCnt - 1) / mfPlateWidthSI) < 0.95 Then
                    mfFiniteWidth = 1
                Else
                    bContinue = False
                End If
            Else
                If gbBatchmode = False Then
                    MessageBox.Show("Fatigue Module - Width or flaw depth or length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
                Cursor.Current = Cursors.Arrow
                msBatchQA = "BatchError - Divide by 0 - Geometry error"
                bContinue = False
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes the larger of the two stress intensities as the governing value and copies the primary
    ''' and secondary parts from the same slot; a tie goes to slot 2. If both are zero, the step is
    ''' marked UNSAFE at mfCnt and the run stops.
    ''' </summary>
    Public Function FracSetKI(ByRef fKIFrac As Single) As Boolean
        'Local Scope
        Dim bContinue As Boolean
        Dim mf_KIstressIntenseLoc() As Single

        mf_KIstressIntenseLoc = mf_KIstressIntense
        bContinue = True
        If mf_KIstressIntenseLoc(1) <> 0 Or mf_KIstressIntenseLoc(2) <> 0 Then
            ' Used for the critical A and C arrays
            If mf_KIstressIntenseLoc(1) > mf_KIstressIntenseLoc(2) Then
                fKIFrac = (mf_KIstressIntenseLoc(1))
                mfKI_p = (mfKIpCalc(1))
                mfKI_s = (mfKIsCalc(1))
            Else
                fKIFrac = (mf_KIstressIntenseLoc(2))
                mfKI_p = (mfKIpCalc(2))
                mfKI_s = (mfKIsCalc(2))
            End If
        Else
            ml_FracFail = mfCnt
            msFracStatus = "UNSAFE"
            msBatchQA = "BatchError - Empty Stress Intensity value"
            mbFracCalced = False
            bContinue = False
        End If
        FracSetKI = bContinue
    End Function


    ''' <summary>
    ''' Computes the reference stress from primary loads only (bSecond False) and the plane strain
    ''' modulus E/(1 - ν²) in SI; E 207000 and ν 0.3 give about 227470.
    ''' </summary>
    Public Sub FracSetRefStress(ByRef fEprime As Single, ByRef bContinue As Boolean)
        'Local Scope
        Dim mfYoungModSI As Single

        'local com Variables
        mfYoungModSI = (mfYoungMod * gfDispToSIStress)
        CalcSigmaRef(False, 0, bContinue)
        fEprime = mfYoungModSI / (1 - (mfPoisson) ^ 2)
    End Sub


    'SetFracRatioPerm
    Public Function FracSetRatio_DelI(ByVal bBatch As Boolean, ByRef fDelI As Single, ByRef fEprime As Single, ByRef fKIFrac As Single) As Boolean
        Dim bContinue As Boolean
        bContinue = True
        ' Needs a nonzero modulus and yield, plus weld metal yield for locations above 1 (And
        ' binds before Or). The load ratio is reference stress over the location's yield, and δI
        ' is K² / (yield × E'). Example: K 1000, yield 350 and E' 227500 give 1,000,000 /
        ' 79,625,000 ≈ 0.0126.
        If miFlawLocation = 1 And fEprime <> 0 And mfYs <> 0 Or miFlawLocation > 1 And fEprime <> 0 And mfYs <> 0 And mfYsWM <> 0 Then

            If miFlawLocation = 1 Then
                'Surface Flaw
                mfLoadRatio = (mfSigmaRef / (mfYs * gfDispToSIStress))
                fDelI = fKIFrac ^ 2 / (mfYs * gfDispToSIStress * fEprime)
            ElseIf miFlawLocation = 3 Then
                'Weld Toe
                mfLoadRatio = (mfSigmaRef / (mfMinYs * gfDispToSIStress))
                fDelI = (fKIFrac ^ 2 / (mfMinYs * gfDispToSIStress * fEprime))
            ElseIf miFlawLocation = 2 Then
                'Understrength Weld Metal
                mfLoadRatio = mfSigmaRef / (mfYsWM * gfDispToSIStress)
                fDelI = fKIFrac ^ 2 / (mfYsWM * gfDispToSIStress * fEprime)
            End If
        Else
            If bBatch = True Then
                msBatchQA = "BatchError - Missing material properties"
            Else
                MessageBox.Show("Failure Module - Missing Material Properties - Please Redefine", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            mbFracCalced = False
            bContinue = False
        End If
        mfDbgDeli = fDelI
        FracSetRatio_DelI = bContinue
    End Function

    ''' <summary>
    ''' The plasticity term applies interactively when secondary stresses are included or stresses
    ''' are per node, and in batch when any secondary stress is nonzero; otherwise it is 0.
    ''' </summary>
    Public Sub FracProw(ByRef bBatch As Boolean, ByRef fProw As Single)
        If (bBatch = False And (mbIncludeSStress = True Or miStressDefn = 1)) Or (bBatch = True And (mfSecondMem <> 0 Or mfSecondBend <> 0)) Then
            FracSetProw(fProw)
        Else
            fProw = 0
        End If
    End Sub
    ''' <summary>
    ''' Computes the plasticity term from r = secondary intensity / (primary intensity / load
    ''' ratio). For r up to 4 the base is 0.1 r^0.714 - 0.007 r² + 0.00003 r^5: used in full up to
    ''' load ratio 0.8, tapered by 4(1.05 - Lr) to 0 at 1.05, and 0 beyond. Larger r gives 0.1.
    ''' Example: r 1 gives 0.09303, which at load ratio 0.9 becomes 4 × 0.09303 × 0.15 ≈ 0.056.
    ''' </summary>
    Private Sub FracSetProw(ByRef fProw As Single)
        Dim mf_Prratio As Single
        Dim fTmp_PrMdl As Single
        If mfLoadRatio > 0 Then
            If (mfKI_p) / mfLoadRatio <> 0 Then
                mf_Prratio = mfKI_s / ((mfKI_p) / mfLoadRatio)
            Else
                mf_Prratio = 0
            End If
        Else
            mf_Prratio = 0
        End If

        If mf_Prratio <= 4 Then
            fTmp_PrMdl = 0.1 * mf_Prratio ^ (0.714) - 0.007 * mf_Prratio ^ 2 + 0.00003 * mf_Prratio ^ 5

            If mfLoadRatio <= 0.8 Then
                'Weighted primary stress causes small plastic strains at crack tip, increasing K
                'calculated using linear ealsto analysis
                fProw = fTmp_PrMdl
            ElseIf mfLoadRatio >= 1.05 Then
                fProw = 0
            Else
                fProw = 4 * fTmp_PrMdl * (1.05 - mfLoadRatio)
            End If

        Else 'Larger secondary effect
            fProw = 0.1
        End If
    End Sub

    ''' <summary>
    ''' Fracture ratio is sqrt(δI / δmat) plus the plasticity term, with δmat the SI CTOD for the
    ''' location: parent for 1, weld metal for 2, and the smaller of the two for weld toes. For
    ''' example, δI 0.05 and CTOD 0.2 give 0.5 plus the term.
    ''' </summary>
    Public Function FracSetFracRatio(ByVal bBatch As Boolean, ByVal fDelI As Single, ByVal fProw As Single) As Boolean
        Dim bContinue As Boolean
        Dim fCTODLoc As Double
        Dim fCTODWMLoc As Double

        bContinue = True
        fCTODLoc = mdCTOD * gfDispToSILinear
        fCTODWMLoc = mdCTODWM * gfDispToSILinear

        If fCTODLoc <> 0 Then
            If miFlawLocation = 1 Then
                'Surface flaw
                mfRfracRatio = (fDelI / fCTODLoc) ^ (1 / 2) + fProw
            ElseIf miFlawLocation = 2 Then
                'Understrength Weld metal
                mfRfracRatio = (fDelI / fCTODWMLoc) ^ (1 / 2) + fProw
            Else
                'Weld Toe
                If fCTODLoc <= fCTODWMLoc Then
                    mfRfracRatio = (fDelI / fCTODLoc) ^ (1 / 2) + fProw
                Else
                    mfRfracRatio = (fDelI / fCTODWMLoc) ^ (1 / 2) + fProw
                End If
            End If

        Else
            If bBatch = False Then 'batch does not call frmMain, set global flags here
                MessageBox.Show("Failure Module - Crack Tip Opening Displacement - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                msBatchQA = "BatchError - Missing material properties"
            End If
            mbFracCalced = False
            bContinue = False
        End If
        Return bContinue
    End Function

    ''' <summary>
    ''' Lrmax is (yield + UTS) / (2 × yield). For the parent alone, 350 and 450 give 800/700 ≈ 1.14;
    ''' weld locations average the two yields and the two UTS values first. A zero parent yield
    ''' stops the run.
    ''' </summary>
    Public Function FracSetLrMax(ByVal bBatch As Boolean) As Boolean
        'This is for steel material properties
        Dim bContinue As Boolean
        Dim fSigmaYSWmUser As Single
        Dim fSigmaYS As Single
        bContinue = True
        If mfYs <> 0 Then
            If miFlawLocation > 1 Then
                fSigmaYSWmUser = (mfYs * gfDispToSIStress + mfYsWM * gfDispToSIStress) / 2
                fSigmaYS = (mfUTS * gfDispToSIStress + mfUTSWM * gfDispToSIStress) / 2
                mfLrmax = ((fSigmaYSWmUser + fSigmaYS) / (2 * fSigmaYSWmUser))
            Else
                mfLrmax = ((mfYs * gfDispToSIStress + mfUTS * gfDispToSIStress) / (2 * (mfYs * gfDispToSIStress)))
            End If
        Else
            If bBatch = False Then
                MessageBox.Show("Fracture Module - Yield Strength - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                msBatchQA = "BatchError - Missing material properties"
            End If
            mbFracCalced = False
            bContinue = False
        End If
        Return bContinue
    End Function

    ''' <summary>
    ''' Slope of the line from the origin through the assessment point (fracture ratio over load
    ''' ratio). CalcFracSafetyFactor looks for the curve point with the nearest slope.
    ''' </summary>
    Public Function FracSetTanTheta(ByVal bBatch As Boolean, ByRef fTanTheta As Single) As Boolean
        Dim bContinue As Boolean
        bContinue = True
        If mfLoadRatio <> 0 Then
            fTanTheta = mfRfracRatio / mfLoadRatio
        Else
            If bBatch = False Then
                MessageBox.Show("Failure module - Load Ratio - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                msBatchQA = "BatchError - Divide by 0 - Load ratio"
            End If
            mbFracCalced = False
            bContinue = False
        End If
        Return bContinue
    End Function
    ''' <summary>
    ''' Builds the FAD curve once per search, on the first pass interactively or at mfCnt 2 in
    ''' batch, then computes the safety factor. Forms 0 and 3 use the closed-form curve; other forms
    ''' build it from the true stress-strain table.
    ''' </summary>
    Public Sub FracSingleOrFtgCalcs(ByRef fTanTheta As Single, ByRef fFracVectorLimit As Single, ByRef fFracVector As Single, ByRef fPlotDelLrMax As Single, ByVal lNLoops As Integer)
        If (gbBatchmode = False And lNLoops = 1) Or (gbBatchmode = True And mfCnt = 2) Then
            mlPoints = 1
            'Get fading range
            If giFracForm = 0 Or giFracForm = 3 Then
                Define2aFAD(fPlotDelLrMax)
            Else
                Define2bFAD(mlPoints)
            End If
        End If
        Call CalcFracSafetyFactor(fTanTheta, fFracVectorLimit, fFracVector)
    End Sub
    ''' <summary>
    ''' Fills the closed-form curve (1 - 0.14 Lr²)(0.3 + 0.7 e^(-0.65 Lr^6)) in load ratio steps of
    ''' 0.01 up to Lrmax. It then adds the Lrmax point and drops vertically in 0.001 steps until the
    ''' value is no longer positive. Example: Lr 0.5 gives 0.965 × 0.993 ≈ 0.958.
    ''' </summary>
    Private Sub Define2aFAD(ByVal fPlotDelLrMax As Single)
        'Local Variables
        Dim i2a As Single
        For i2a = 0.01 To mfLrmax Step 0.01
            ReDim Preserve mfPlotDelr(mlPoints), mfPlotLr(mlPoints)
            mfPlotDelr(mlPoints) = (1 - 0.14 * i2a ^ 2) * (0.3 + 0.7 * Math.Exp(-0.65 * i2a ^ 6))
            mfPlotLr(mlPoints) = i2a
            mlPoints = mlPoints + 1
        Next i2a
        ReDim Preserve mfPlotDelr(mlPoints), mfPlotLr(mlPoints)
        mfPlotDelr(mlPoints) = fPlotDelLrMax
        mfPlotLr(mlPoints) = mfLrmax
        mlPoints = mlPoints + 1
        Do While mfPlotDelr(mlPoints - 1) > 0
            ReDim Preserve mfPlotDelr(mlPoints), mfPlotLr(mlPoints)
            mfPlotDelr(mlPoints) = mfPlotDelr(mlPoints - 1) - 0.001
            mfPlotLr(mlPoints) = mfLrmax
            mlPoints = mlPoints + 1
        Loop
    End Sub



    ''' <summary>
    ''' Builds the curve from mfTStress/mfTStrain. Load ratio points run from 0.001 in steps of 0.1
    ''' up to Lrmax, plus Lrmax, each giving a stress Lr × yield. Strain at each stress is
    ''' interpolated from the table; a miss widens mfErrorLimit and retries the same point. The
    ''' curve value is 1/sqrt(E ε/σ + Lr³ σy/(2 E ε)), followed by a vertical drop in 0.001 steps to
    ''' 0 and smoothing by FADSmooth2B.
    ''' </summary>
    Public Sub Define2bFAD(ByRef lPoints As Integer)

        'define2bFAD
        Dim iCurrPt As Integer
        Dim blnAllowance As Boolean
        Dim mfYoungModSI As Single
        Dim i2a As Single
        Dim sigma_y As Single
        Dim fStressDiffTmp As Single
        Dim i As Integer
        Dim fStressVectorTmp() As Single
        Dim fEpsTmp() As Single

        'local com Variables
        mfYoungModSI = (mfYoungMod * gfDispToSIStress)
        sigma_y = (mfYs * gfDispToSIStress)

        'mfErrorLimit used in Define2bFAD
        mfErrorLimit = 0.5

        'Get the i2a array for the curve
        For i2a = 0.001 To mfLrmax Step 0.1
            ReDim Preserve mfPlotLr(lPoints)
            ReDim Preserve fStressVectorTmp(lPoints)
            mfPlotLr(lPoints) = i2a
            fStressVectorTmp(lPoints) = mfPlotLr(lPoints) * sigma_y
            lPoints = lPoints + 1
        Next i2a

        ReDim Preserve mfPlotDelr(lPoints), mfPlotLr(lPoints), fStressVectorTmp(lPoints)
        ReDim Preserve fEpsTmp(lPoints)
        mfPlotLr(lPoints) = mfLrmax
        fStressVectorTmp(lPoints) = mfPlotLr(lPoints) * sigma_y

        For iCurrPt = 1 To lPoints

            blnAllowance = False
            For I = 1 To mlUTSCnt
                fStressDiffTmp = fStressVectorTmp(iCurrPt) - mfTStress(I)

                If fStressVectorTmp(iCurrPt) < mfTStress(I) And Math.Abs(fStressDiffTmp) < mfErrorLimit Then
                    'linear interpolation for the strain difference
                    If mfTStress(I) - mfTStress(I - 1) <> 0 And mfTStrain(I) - mfTStrain(I - 1) <> 0 Then
                        ' Linear interpolation between entries I - 1 and I: entries (300, 0.0015)
                        ' and (320, 0.0025) give strain 0.002 at stress 310. A flat segment in
                        ' either column takes entry I's strain instead.
                        fEpsTmp(iCurrPt) = (fStressVectorTmp(iCurrPt) - mfTStress(I - 1)) / ((mfTStress(I) - mfTStress(I - 1)) / (mfTStrain(I) - mfTStrain(I - 1))) + mfTStrain(I - 1)
                    Else
                        fEpsTmp(iCurrPt) = mfTStrain(I)
                    End If
                    blnAllowance = True
                    Exit For
                End If
            Next I
            ' If not found then increase error limit by 50% and repeat
            If Not blnAllowance Then
                mfErrorLimit = mfErrorLimit * 1.5
                ' Stepping the counter back makes the For loop retry this point with the wider
                ' limit.
                iCurrPt = iCurrPt - 1
            Else
                mfErrorLimit = 0.5
            End If
        Next iCurrPt
        For iCurrPt = 1 To lPoints
            If fEpsTmp(iCurrPt) > 0 Then
                mfPlotDelr(iCurrPt) = (1 / Math.Sqrt(mfYoungModSI * fEpsTmp(iCurrPt) / fStressVectorTmp(iCurrPt) + mfPlotLr(iCurrPt) ^ 3 * sigma_y / (2 * mfYoungModSI * fEpsTmp(iCurrPt))))
            End If
        Next iCurrPt
        lPoints = lPoints + 1
        Do While mfPlotDelr(lPoints - 1) > 0
            ReDim Preserve mfPlotDelr(lPoints), mfPlotLr(lPoints)
            mfPlotDelr(lPoints) = mfPlotDelr(lPoints - 1) - 0.001
            mfPlotLr(lPoints) = mfLrmax
            lPoints = lPoints + 1
        Loop
        ' The last slot is forced to 0 so the curve ends on the axis.
        lPoints = lPoints - 1
        mfPlotDelr(lPoints) = 0
        'call function FADSmooth2B to remove any erronous 
        FADSmooth2B(lPoints)
    End Sub

    'FADSmooth2A nothing to implement
    Private Sub FADSmooth2B(ByRef lPoints As Integer)
        Dim iFail As Short
        Dim iLoop As Integer
        Dim forward As Single
        Dim back As Single

        ' Cleans the fitted curve. Values above 1 or exactly 0 become 1, up to the slot before
        ' lPoints, so the final 0 stays. Values below 0.5 at load ratios under 0.1 become 1. An
        ' interior point that jumps by more than 0.05 from both neighbours takes the previous
        ' value.
        iFail = 0
        For iLoop = 0 To lPoints - 1
            If mfPlotDelr(iLoop) > 1 Or mfPlotDelr(iLoop) = 0 Then
                mfPlotDelr(iLoop) = 1
                iFail = iFail + 1
            End If
        Next iLoop

        'Post Processes the fitted FAD curve.
        iLoop = 1
        Do While mfPlotLr(iLoop) < 0.1

            If mfPlotDelr(iLoop) < 0.5 Then
                mfPlotDelr(iLoop) = 1
            End If
            iLoop = iLoop + 1
        Loop
        'Set the long strip.
        For iLoop = 1 To lPoints - 2
            forward = mfPlotDelr(iLoop) - mfPlotDelr(iLoop - 1)
            back = mfPlotDelr(iLoop + 1) - mfPlotDelr(iLoop)
            If Math.Abs(forward) > 0.05 And Math.Abs(back) > 0.05 Then
                mfPlotDelr(iLoop) = mfPlotDelr(iLoop - 1)
            End If

        Next iLoop
    End Sub

    ''' <summary>
    ''' Scans the curve from index 2 while the previous value is positive and below mlPoints,
    ''' keeping the point whose slope is nearest fTanTheta. The safety factor is that point's
    ''' distance over fFracVector. Example: point (0.5, 0.5) has slope 1, the closed-form curve
    ''' reaches slope 1 near (0.81, 0.80) at distance about 1.14, so the factor is 1.14 / 0.707 ≈
    ''' 1.6.
    ''' </summary>
    Private Sub CalcFracSafetyFactor(ByVal fTanTheta As Single, ByRef fFracVectorLimit As Single, ByVal fFracVector As Single)
        Dim fTmp_Tanrs As Single
        Dim fTmp_TanRMin As Single
        Dim fTmp_LastMinVal As Single
        Dim iTmp_Index As Short

        fTmp_TanRMin = 0
        fTmp_LastMinVal = 1000
        iTmp_Index = 0

        'This find the point of interest in the algorithm.
        Dim i As Short
        i = 2
        Do While mfPlotDelr(i - 1) > 0 And i < mlPoints
            fTmp_Tanrs = mfPlotDelr(i) / mfPlotLr(i)
            fTmp_TanRMin = Math.Abs(fTmp_Tanrs - fTanTheta)

            If fTmp_TanRMin < fTmp_LastMinVal Then
                fTmp_LastMinVal = fTmp_TanRMin
                iTmp_Index = i
            End If
            i = i + 1
        Loop

        'Set the safety factor.
        fFracVectorLimit = Math.Sqrt(mfPlotDelr(iTmp_Index) ^ 2 + mfPlotLr(iTmp_Index) ^ 2)
        mfSafetyFac = (fFracVectorLimit / fFracVector)
    End Sub
    ''' <summary>
    ''' A safety factor above 1 is ACCEPTABLE; otherwise the status is UNSAFE and the failing step
    ''' is recorded. A point beyond Lrmax is UNSAFE regardless, with the factor recomputed as
    ''' distance to (Lrmax, fracture ratio) over distance to the point: Lrmax 1.14, load ratio 1.2
    ''' and fracture ratio 0.3 give 1.179 / 1.237 ≈ 0.95.
    ''' </summary>
    Public Sub FracSetStatus()
        If mfSafetyFac > 1 Then
            msFracStatus = "ACCEPTABLE"
        Else
            msFracStatus = "UNSAFE"
            ml_FracFail = mfCnt
        End If

        If mfLoadRatio > mfLrmax And UCase(msFracStatus) = "ACCEPTABLE" Then
            msFracStatus = "UNSAFE"
            mfSafetyFac = ((mfLrmax ^ 2 + mfRfracRatio ^ 2) ^ 0.5 / (mfLoadRatio ^ 2 + mfRfracRatio ^ 2) ^ 0.5)
            ml_FracFail = mfCnt
        End If
    End Sub

    ''' <summary>
    ''' Grows the half-length in coarser steps as it gets longer: +0.25 up to 50, +5 up to 150, +10
    ''' beyond. So 50 becomes 50.25, 60 becomes 65 and 160 becomes 170.
    ''' </summary>
    Private Sub FracCritSetLen()
        If md_cLength(mfCnt - 1) <= 50 Then
            md_cLength(mfCnt - 1) = md_cLength(mfCnt - 1) + 0.25
        ElseIf md_cLength(mfCnt - 1) > 50 And md_cLength(mfCnt - 1) <= 150 Then
            md_cLength(mfCnt - 1) = md_cLength(mfCnt - 1) + 5
        ElseIf md_cLength(mfCnt - 1) > 150 Then
            md_cLength(mfCnt - 1) = md_cLength(mfCnt - 1) + 10
        End If
    End Sub

    ''' <summary>
    ''' Clamps the critical half-length. With bCritGen True it tests c/W against 0.4 (types below 4)
    ''' or 0.6 (type 4). With False it tests 2c/W, cutting through flaws over 0.8 back to c = 0.4W
    ''' and type 4 over 0.6 to c = 0.6W.
    ''' </summary>
    Private Sub FracCritSetMaxLen(ByVal bCritGen As Boolean)
        Dim fLenLimit As Single
        Dim mfPlateWidthSI As Single

        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear

        If bCritGen Then
            fLenLimit = (md_cLength(mfCnt - 1) / mfPlateWidthSI)
            If miFlawType < 4 And fLenLimit > 0.4 Then
                md_cLength(mfCnt - 1) = 0.4 * mfPlateWidthSI
            ElseIf miFlawType = 4 And fLenLimit > 0.6 Then
                md_cLength(mfCnt - 1) = 0.6 * mfPlateWidthSI
            End If
        Else
            fLenLimit = (2 * md_cLength(mfCnt - 1) / mfPlateWidthSI)
            If miFlawType = 2 And fLenLimit > 0.8 Then
                md_cLength(mfCnt - 1) = 0.4 * mfPlateWidthSI
            ElseIf miFlawType = 4 And fLenLimit > 0.6 Then
                md_cLength(mfCnt - 1) = 0.6 * mfPlateWidthSI
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enables the fatigue result controls. Depth controls are disabled for through and type 4
    ''' flaws, whose reported depth is the wall thickness.
    ''' </summary>
    Private Sub FracFtgOutputGlobFrm()
        With frmMain
            gclsFracTab.IsEnabledFracChartCmds(True)
            gclsFracTab.IsEnabledFormResult(True)
            .lblFracResult.Enabled = True
            .lblFracResult.Visible = True
            If miFlawType = 2 Or miFlawType = 4 Then
                .lblFracDepth.Enabled = False
                .lblFracDepthRes.Enabled = False
                .lblFracDepthUnits.Enabled = False
                .cmdFracChrtDepth.Enabled = False
            End If
            gclsFracTab.IsEnabledFracResCmds(True)
        End With
    End Sub

    ''' <summary>
    ''' Switches the form to critical-size output: chart and result commands off, result labels
    ''' reset and result text cleared.
    ''' </summary>
    Private Sub FracCritOutputGlobFrm()
        With frmMain
            gclsFracTab.IsEnabledFracChartCmds(False)
            gclsFracTab.IsEnabledFormResult(False)
            .lblFracResult.Enabled = True
            .lblFracResult.Visible = True
            .lblFracMtlVal.Text = "MatName"
            gclsFracTab.SetFracResLbls()
            gclsFracTab.IsEnabledFracResCmds(True)
            .lblFracResult.Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Undoes the partial factors. Sizes are divided by the size factors: depth for surface and
    ''' embedded flaws and length for through and type 4 in form 0, both in form 3. Yields (form 0
    ''' only) and CTOD are multiplied back, and primary stresses are divided by mfPSFStress. The
    ''' factors are strings converted by CDbl, so a non-numeric entry throws. Example: depth 6 with
    ''' factor 1.2 returns to 5.
    ''' </summary>
    Public Sub RevertPSF()
        Dim i As Integer

        'Undo PSF.  Divides the data by the PSF so that it is fundamental.
        If giFracForm = 0 And (miFlawType = 1 Or miFlawType = 3) Then
            For i = 1 To UBound(gd_aDepth)
                gd_aDepth(i) = gd_aDepth(i) / CDbl(mfPSFa)
            Next
        ElseIf giFracForm = 0 And (miFlawType = 2 Or miFlawType = 4) Then
            For i = 1 To UBound(md_cLength)
                md_cLength(i) = md_cLength(i) / CDbl(mfPSFa)
            Next
        ElseIf giFracForm = 3 Then
            For i = 1 To UBound(gd_aDepth)
                gd_aDepth(i) = gd_aDepth(i) / CDbl(mfPSFa)
                md_cLength(i) = md_cLength(i) / CDbl(mfPSFc)
            Next
        End If
        If giFracForm = 0 Then
            mfYs = mfYs * CDbl(mfPSFYs)
            mfYsWM = mfYsWM * CDbl(mfPSFYs)

        End If

        mfMaxMembrane = mfMaxMembrane / mfPSFStress
        mfMaxBending = mfMaxBending / mfPSFStress

        mdCTOD = mdCTOD * CDbl(mfPSFCTOD)
        mdCTODWM = mdCTODWM * CDbl(mfPSFCTOD)

    End Sub

    ''' <summary>
    ''' Sizes the per-node result arrays to lFracLoop (Preserve after the first node) and writes
    ''' this node's row. Single geometry stores the entered size at slot 1 with zero life. The
    ''' fatigue option stores size, step, life in years (days / 365, so 730 gives 2) and cycles at
    ''' ml_FracFail.
    ''' </summary>
    Private Sub SetFracOutput(ByVal lFracLoop As Integer)
        'Setup for output arrays.
        If lFracLoop > 1 Then
            ReDim Preserve mf_aFracRes(lFracLoop), mf_cFracRes(lFracLoop), mf_LrRes(lFracLoop), mf_DelrRes(lFracLoop), mfSafeFacRes(lFracLoop), mfFailLineRes(lFracLoop), mfTimeRes(lFracLoop), mfCycleRes(lFracLoop), msLBBResults(lFracLoop)
        Else
            ReDim mf_aFracRes(lFracLoop), mf_cFracRes(lFracLoop), mf_LrRes(lFracLoop), mf_DelrRes(lFracLoop), mfSafeFacRes(lFracLoop), mfFailLineRes(lFracLoop), mfTimeRes(lFracLoop), mfCycleRes(lFracLoop), msLBBResults(lFracLoop)
        End If
        If miFracGeoOpts = 0 Then
            mf_aFracRes(lFracLoop) = gd_aDepth(1)
            mf_cFracRes(lFracLoop) = md_cLength(1)
            mfFailLineRes(lFracLoop) = 0
            mfTimeRes(lFracLoop) = 0
            mfCycleRes(lFracLoop) = 0
        ElseIf miFracGeoOpts = 1 Then
            mf_aFracRes(lFracLoop) = gd_aDepth(ml_FracFail)
            mf_cFracRes(lFracLoop) = md_cLength(ml_FracFail)
            mfFailLineRes(lFracLoop) = ml_FracFail
            mfTimeRes(lFracLoop) = mfLife(ml_FracFail) / 365
            mfCycleRes(lFracLoop) = mfCycles(ml_FracFail)
        End If
        mf_LrRes(lFracLoop) = mfLoadRatio
        mf_DelrRes(lFracLoop) = mfRfracRatio
        mfSafeFacRes(lFracLoop) = mfSafetyFac

        LBBResult(lFracLoop)

        If miStressDefn = 2 Then
            ReDim Preserve msCaseName(lFracLoop)
            If miFracGeoOpts = 0 Then
                msCaseName(lFracLoop) = "GeoOption1"
            ElseIf miFracGeoOpts = 1 Then
                msCaseName(lFracLoop) = "GeoOption2"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the leak or break text with the length ratio rounded to three places; the array was
    ''' already sized by SetFracOutput. Without leak-before-break the slot reads N/A.
    ''' </summary>
    Public Sub LBBResult(ByVal lInd As Integer)
        If mbLBB Then
            If mbLBBLeak Then
                msLBBResults(lInd) = "Leak - Break length ratio = " & Math.Round(mdLkBkRatio, 3).ToString
            Else
                msLBBResults(lInd) = "Break - Break length ratio = " & Math.Round(mdLkBkRatio, 3).ToString
            End If
        Else
            ReDim Preserve msLBBResults(lInd)
            msLBBResults(lInd) = "N/A"
        End If

    End Sub

    ''' <summary>
    ''' The reported step is slot mfCnt - 1. The status text uses OLE colours in BGR order: blue for
    ''' ACCEPTABLE, red otherwise.
    ''' </summary>
    Private Sub FracResultsToForm()

        FracSingleOutputGlobFrm()
        ml_FracFail = mfCnt - 1
        WriteFracToGlobalForm()
        With frmMain
            If msFracStatus.ToUpper = "ACCEPTABLE" Then
                .lblFracResult.ForeColor = ColorTranslator.FromOle(&HFF0000)
                .lblFracResult.Text = "The flaw size is " & "ACCEPTABLE"
            Else
                .lblFracResult.ForeColor = ColorTranslator.FromOle(&HFF)
                .lblFracResult.Text = "The flaw size is UNACCEPTABLE!"
            End If
            SetLBB()
        End With
    End Sub

    Private Sub FracSingleOutputGlobFrm()
        With frmMain
            gclsFracTab.IsEnabledFormResult(True)
            gclsFracTab.IsEnabledFracChartCmds(False)
            .lblFracResult.Enabled = True
            .lblFracResult.Visible = True
            gclsFracTab.IsEnabledFracResCmds(True)
        End With
    End Sub

    ''' <summary>
    ''' Shows the safety factor and sizes at ml_FracFail. Depth is a for surface, full height 2a for
    ''' embedded and wall thickness otherwise; length is 2c, except type 4 shows c. Sizes are
    ''' converted to display units and rounded to 2 places for units 0 and 3 otherwise.
    ''' </summary>
    Private Sub WriteFracToGlobalForm()
        Dim fDepthDefault As Single, fLengthDefault As Single
        Dim mfWallThickSI As Single
        Dim iPrecDefault As Short

        mfWallThickSI = mfWallThickForm * gfDispToSILinear

        If miFlawLocation > 1 Then
            frmMain.lblFracMtlVal.Text = "BM: " & msMtlName & ", WM: " & msMtlNameWM
            frmMain.lblFracMtlVal.Visible = True
        Else
            frmMain.lblFracMtlVal.Text = "BM: " & msMtlName
            frmMain.lblFracMtlVal.Visible = True
        End If

        With frmMain
            .lblFracSF.Text = "Safety Factor: "
            .lblFracSFRes.Text = Math.Round(mfSafetyFac, 4).ToString
            If miFlawType = 1 Then
                fDepthDefault = mgd_aDepth(ml_FracFail)
                .lblFracDepth.Text = "Depth (a):"

            ElseIf miFlawType = 3 Then
                fDepthDefault = 2 * mgd_aDepth(ml_FracFail)
                .lblFracDepth.Text = "Width (2a):"
            Else
                fDepthDefault = mfWallThickSI
                .lblFracDepth.Text = "Depth (t):"
            End If
            If miFlawType <> 4 Then
                fLengthDefault = 2 * md_cLength(ml_FracFail)
                .lblFracLen.Text = "Length (2c):"
            Else
                fLengthDefault = md_cLength(ml_FracFail)
                .lblFracLen.Text = "Length (a):"
            End If

            If miUnits = 0 Then 'English
                iPrecDefault = 2
            Else
                iPrecDefault = 3
            End If

            fDepthDefault = fDepthDefault * gfSILinearToDisp
            fLengthDefault = fLengthDefault * gfSILinearToDisp

            .lblFracDepthRes.Text = (Math.Round(fDepthDefault, iPrecDefault)).ToString
            .lblFracLenRes.Text = (Math.Round(fLengthDefault, iPrecDefault)).ToString

        End With
    End Sub

    ''' <summary>
    ''' For non-through flaws the text speaks of an equivalent through flaw, since GeoLBB_2 compares
    ''' an equivalent length.
    ''' </summary>
    Private Sub SetLBB()
        With frmMain
            If mbLBB Then
                If mbLBBLeak Then
                    If miFlawType <> 2 Then
                        .lblLkorBrk.Text = "An equivalent through flaw will LEAK before BREAK"
                    Else
                        .lblLkorBrk.Text = "The Flaw will LEAK before BREAK"
                    End If
                Else
                    If miFlawType <> 2 Then
                        .lblLkorBrk.Text = "An equivalent through flaw will BREAK"
                    Else
                        .lblLkorBrk.Text = "The flaw will BREAK"
                    End If
                End If
                .lblLkorBrk.Visible = True
                .lblLkorBrk.Enabled = True
            Else
                .lblLkorBrk.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Finds the first UNSAFE step among the fatigue-grown sizes using RecursiveFracFtgCalcs. If an
    ''' embedded flaw becomes a surface flaw during that search, inputs are reloaded and the steps
    ''' are walked one by one, recording each step's ratios for plotting. Failing step,
    ''' leak-before-break and partial factor handling follow, then results are stored and shown.
    ''' </summary>
    Private Sub OptGeoFatigue(ByVal lFracLoop As Integer, ByVal bButtChart As Boolean, ByRef bContinue As Boolean)
        Dim iFracPt As Integer
        Dim lLastVal As Integer
        Dim iDim2 As Integer
        Dim dLBB_2cCalc As Double
        Dim dLBB_aCalc As Double
        Dim dLBB_2cCrit As Double
        Dim dLBB_aCrit As Double
        Dim fTemp_aArr() As Single
        Dim fTemp_cArr() As Single
        Dim fTemp_atArr() As Single
        Dim fArr() As Single
        Dim sTempCaseName() As String

        If mbLBB And (giFracForm = 0 Or giFracForm = 1) And miSectionType = 1 And miFracGeoOpts <> 2 Then

            SetTempLBBValues(lFracLoop, fTemp_aArr, fTemp_cArr, fTemp_atArr, sTempCaseName)
            GeoLBB_1(lFracLoop, bContinue, dLBB_2cCrit, dLBB_aCrit)
            GetTempLBBValues(lFracLoop, fTemp_aArr, fTemp_cArr, fTemp_atArr, sTempCaseName)
        End If
        ' The search range is mfCnt 2 to upper bound + 1, that is slots 1 to the last; with slots
        ' 1 to 10, mfCnt runs from 2 to 11.
        lLastVal = gd_aDepth.GetUpperBound(0)
        msFracStatus = "ACCEPTABLE"
        mfCnt = 2
        mlNLoops = 0

        mbContinue = bContinue
        RecursiveFracFtgCalcs(mfCnt, (lLastVal + 1))


        If gbEmbedToSurface = True Then
            lLastVal = gd_aDepth.GetUpperBound(0)
            msFracStatus = "ACCEPTABLE"
            mfCnt = 2
            mlNLoops = 0


            mf_acRatio = gd_aDepth(1) / md_cLength(1)
            mf_atRatio = gd_aDepth(1) / mfWallThickForm
            bContinue = True
            ' SetCalcVars reloads every input from gclsFracTab for the surface pass, and the
            ' stress intensity results are then cleared by a ReDim of the same size.
            SetCalcVars()
            Dim lUprBnd1 As Integer
            Dim lUprBnd2 As Integer
            lUprBnd1 = mf_KIIntenseRes.GetUpperBound(0)
            lUprBnd2 = mf_KIIntenseRes.GetUpperBound(1)
            ReDim mf_KIIntenseRes(lUprBnd1, lUprBnd2)

            ' The linear walk stops on the first UNSAFE step, at the end of the array, on a failed
            ' calculation, or when both stress intensities are zero.
            Do While msFracStatus.ToUpper = "ACCEPTABLE" And mfCnt <= lLastVal + 1
                If mbFracSCF = True And miFlawLocation = 3 And (mfMkmSurface <> 1 Or mfMkmDeep <> 1 Or mfMkbSurface <> 1 Or mfMkbDeep <> 1) Then
                    ReCalcWToeSCF(bContinue)
                End If
                FractureCalcs(bContinue)
                If bContinue = False Then Exit Do
                ReDim Preserve mfPlotLrLine(mfCnt - 1), mfPlotDelrLine(mfCnt - 1)  'Save 2c/t calcs to display lrBar and DelrBar
                mfPlotLrLine(mfCnt - 1) = mfLoadRatio
                mfPlotDelrLine(mfCnt - 1) = mfRfracRatio
                mfCnt = mfCnt + 1
                ' Once miEmbedSurfIndex is set, the next slot's depth is doubled before it is
                ' evaluated.
                If miEmbedSurfIndex <> 0 Then
                    gd_aDepth(mfCnt - 1) = 2 * gd_aDepth(mfCnt - 1)
                End If
                fArr = mf_KIstressIntense
                If fArr(1) = 0 And fArr(2) = 0 Then Exit Do
            Loop

            ' When the form's flaw type is embedded but the run used surface formulas, the type
            ' goes back to 3 and depths from the switch index on are halved.
            If LCase(frmMain.cboFtgFlawType.Text) = "embedded flaw" And miFlawType = 1 Then
                miFlawType = 3
                For iDim2 = miEmbedSurfIndex To gd_aDepth.GetUpperBound(0)
                    gd_aDepth(iDim2) = (gd_aDepth(iDim2)) / 2
                Next iDim2
            End If
        End If

        bContinue = mbContinue
        ' mfCnt is stepped up to record the final ratios in a new plot slot, then stepped back.
        mfCnt = mfCnt + 1
        ReDim Preserve mfPlotLrLine(mfCnt - 1), mfPlotDelrLine(mfCnt - 1)  'Save 2c/t calcs to display lrBar and DelrBar
        mfPlotLrLine(mfCnt - 1) = mfLoadRatio
        mfPlotDelrLine(mfCnt - 1) = mfRfracRatio

        fArr = mf_KIstressIntense
        mfCnt = mfCnt - 1

        'since the embedded-to-surface is viz surf case, gd_aDepth in fatigue is not halved......thus if cnt-1 reaches end of gd_aDepth array, division by 4 in plotting is correct
        If mfCnt - 1 = gd_aDepth.GetUpperBound(0) Then
            ' If the last slot was reached, the reported step is that slot; otherwise it is mfCnt
            ' itself, one past the working slot.
            iFracPt = mfCnt - 1
        Else
            iFracPt = mfCnt
        End If

        ml_FracFail = iFracPt

        If mbLBB And (giFracForm = 0 Or giFracForm = 1) And miSectionType = 1 And miFracGeoOpts <> 2 Then
            GeoLBB_2(dLBB_2cCalc, dLBB_aCalc, dLBB_2cCrit)
        End If

        If (giFracForm = 0 Or giFracForm = 3) And mbPSF Then
            RevertPSF()
        End If

        SetFracOutput(lFracLoop)

        If mbFracCalced = True Then
            gclsFracTab.Set_a_c_Calcs()
            gd_aDepth = gclsFracTab.md_aDepth

            SetBS7910ChartValsFtg(miFlawType, miUnits, mfPlotLr, mfPlotDelr, miFracGeoOpts, mfRfracRatio, mfLoadRatio, mfLrmax, mfPlotLrLine, mfPlotDelrLine, msFracStatus, mgd_aDepth, md_cLength, mfLife, mfWallThickForm, ml_FracFail, mfCnt)
            FatiguePlotLine(1, True, frmMain.chrtFinalFail)
            FracFtgOutputGlobFrm()
            WriteFracToGlobalForm()
            If msFracStatus.ToUpper = "ACCEPTABLE" Then
                frmMain.lblFracResult.Text = "Failure is NOT expected."
            Else
                ' Life to failure is shown in years, rounded to 1 decimal above one year and to 2
                ' at or below it.
                If mfLife(ml_FracFail) / 365 > 1 Then
                    frmMain.lblFracResult.Text = "The estimated life to failure is " & System.Math.Round(mfLife(ml_FracFail) / 365, 1).ToString & " years."
                Else
                    frmMain.lblFracResult.Text = "The estimated life to failure is " & System.Math.Round(mfLife(ml_FracFail) / 365, 2).ToString & " years."
                End If
            End If
            SetLBB()
        Else
            gclsFracTab.ResetFracChart()
        End If
    End Sub


    'Bisection search over the fatigue steps, in a recursive fashion.
    Private Sub RecursiveFracFtgCalcs(ByVal fBeginPt As Single, ByVal fEndPt As Single)
        Dim fMidPt As Single

        'Resetting fcnt before sending through fraccalcs
        If mbFracSCF = True And miFlawLocation = 3 And (mfMkmSurface <> 1 Or mfMkmDeep <> 1 Or mfMkbSurface <> 1 Or mfMkbDeep <> 1) Then
            ReCalcWToeSCF(mbContinue)
        End If

        ' Evaluates the first step of the range and stops if it is not ACCEPTABLE, leaving mfCnt
        ' there. Then it evaluates the last step and stops if that is ACCEPTABLE. Otherwise it
        ' splits at the midpoint, rounded away from zero, and searches the upper half only if the
        ' lower half stayed ACCEPTABLE. Example: 2 to 11 splits at 6.5 → 7 into 3..7 and 8..11.
        ' The first UNSAFE step is found only when status does not return to ACCEPTABLE after it.
        mfCnt = fBeginPt
        FractureCalcs(mbContinue)

        ' A switch from embedded to surface flaw ends the search at once, and OptGeoFatigue then
        ' walks the steps linearly.
        If gbEmbedToSurface = True Then Exit Sub 'apply embedded to surf shift
        If msFracStatus.ToUpper.Contains("ACCEPTABLE") = False Then Exit Sub

        mfCnt = fEndPt
        FractureCalcs(mbContinue)
        If gbEmbedToSurface = True Then Exit Sub
        If msFracStatus.ToUpper.Contains("ACCEPTABLE") = True Then Exit Sub

        fMidPt = fBeginPt + (fEndPt - fBeginPt) / 2
        fMidPt = Math.Round(fMidPt, 0, MidpointRounding.AwayFromZero)

        RecursiveFracFtgCalcs(fBeginPt + 1, fMidPt)
        If gbEmbedToSurface = True Then Exit Sub
        If msFracStatus.ToUpper.Contains("ACCEPTABLE") = False Then Exit Sub
        RecursiveFracFtgCalcs(fMidPt + 1, fEndPt)
        If gbEmbedToSurface = True Then Exit Sub
    End Sub

    ''' <summary>
    ''' Updates the weld toe factors for the working slot: recomputed from the formulas when
    ''' mbWeldToeSCF is set, otherwise interpolated by ScaleSCFs.
    ''' </summary>
    Public Sub ReCalcWToeSCF(ByRef bContinue As Boolean)
        Dim mfWallThickSI As Single
        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        If mbWeldToeSCF Then
            ResetSCF(bContinue)
        Else
            ScaleSCFs(bContinue)
        End If
        ''Make sure that for deep flaws, mkmDeep & mkbDeep do not get scaled beyond threshold (their setting when calced with depth >= 0.3t)
        If gd_aDepth(mfCnt - 1) >= 0.3 * (mfWallThickSI) Then
            mfMkmDeep = 1.0#
            mfMkbDeep = 1.0#
        End If
    End Sub

    ''' <summary>
    ''' Interpolates each deep factor linearly in depth, from its entered value at gd_aDepth(1) to 1
    ''' at depth 0.3t. Example: t 20, initial depth 2, entered 2.2 gives N = 4/(-1.2) = -3.33 and
    ''' offset 9.33, so depth 4 gives (4 - 9.33)/-3.33 = 1.6. Entered values of 1 or less give 1.
    ''' </summary>
    Public Sub ScaleSCFs(ByRef bContinue As Boolean)

        Dim mfWallThickSI, fatDeepN_m, fatDeepN_b, fatDeepN_shed, fatDeepN_shedB As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear

        ''Logically follows SCF value at Rev.1 to calc mk value at depth>0.3t as function of f(Flawdepth range 0.05-0.3, SCF values based on Rev.0 formulae)
        If mfMkmDeepform > 1 Then

            fatDeepN_m = ((0.3 * mfWallThickSI) - gd_aDepth(1)) / (1 - mfMkmDeepform)
            fatDeepN_shed = 0.3 * mfWallThickSI - fatDeepN_m
            mfMkmDeep = (gd_aDepth(mfCnt - 1) - fatDeepN_shed) / fatDeepN_m
        Else
            mfMkmDeep = 1.0#
        End If

        If mfMkbDeepform > 1 Then

            fatDeepN_b = ((0.3 * mfWallThickSI) - gd_aDepth(1)) / (1 - mfMkbDeepform)
            fatDeepN_shedB = 0.3 * mfWallThickSI - fatDeepN_b
            mfMkbDeep = (gd_aDepth(mfCnt - 1) - fatDeepN_shedB) / fatDeepN_b

        Else
            mfMkbDeep = 1.0#
        End If
    End Sub


    'CalcAllCriticalFracGeoOpt
    Public Sub OptGeoCritical(ByRef lFracLoop As Integer, ByRef bContinue As Boolean)
        Dim fStressPtFactor As Single
        Dim iStressPt As Short
        Dim fMaxMemCrit As Single, fMaxBendCrit As Single
        Dim iStart As Short
        Dim iStop As Short
        Dim iStepind As Short
        Dim fValue As Single
        Dim fStop As Single
        Dim fStart As Single
        Dim fStep As Single

        ' Critical size curves for surface and embedded flaws. For stress factors 1.0, 0.8, 0.6,
        ' 0.4 and 0.2 it resets mfCnt to 2 and takes a fresh length array, then SurfCrit (curved
        ' shell surface flaws under loading 2) or GenCrit fills one row. Charts are drawn only
        ' interactively, and the peak stresses are restored at the end.
        If mfWallThickForm * gfDispToSILinear = 0 Then
            If gbBatchmode = False Then
                MessageBox.Show("frmAAGlobal - wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            bContinue = False
            Exit Sub
        End If

        RedimFracCritArrs()

        'Get Peak Membrane and Bending Stress
        fMaxMemCrit = mfMaxMembrane
        fMaxBendCrit = mfMaxBending

        fStressPtFactor = 1.2 'initial value, reduced before first use
        For iStressPt = 1 To 5 'mod constant to change number of curves
            fStressPtFactor = fStressPtFactor - 0.2
            mfMaxMembrane = fMaxMemCrit * fStressPtFactor
            mfMaxBending = fMaxBendCrit * fStressPtFactor

            'Initialize dynamic arrays
            mfCnt = 2
            ReDim md_cLength(10)
            If miCSLoading = 2 And miSectionType = 1 And miFlawType = 1 Then
                ' A divide-by-zero in SurfCrit leaves the remaining stress lines undone and
                ' returns before the peak stresses are restored.
                If SurfCrit(bContinue, iStressPt, lFracLoop) = False Then Exit Sub
            Else ' Single SCF factors (Thru & Embedded)
                GenCrit(bContinue, iStressPt, lFracLoop)
            End If
        Next
        If Not gbBatchmode Then

            SetBS7910ChartValsCrit(miUnits, miFlawType, mf_atFracResCrit, mf_cFracResCrit, miLoadType)
            CriticalPlotLine(frmMain.chrtFinalFail)
            FracCritOutputGlobFrm()
        End If
        mfMaxMembrane = fMaxMemCrit
        mfMaxBending = fMaxBendCrit
    End Sub

    ''' <summary>
    ''' Allocates slots 0 to 9 for lengths and depths and (0 to 5, 0 to 9) for results; rows 1 to 5
    ''' and steps 1 to 9 are filled. Case names are kept up to slot 9 with Preserve.
    ''' </summary>
    Private Sub RedimFracCritArrs()
        'and their initializations prior to calling Opt_Geo setup dynamic arrays. OptGeo DefineResultArrays
        ReDim md_cLength(9)
        ReDim gd_aDepth(9)
        ReDim mf_cFracResCrit(5, 9), mf_aFracResCrit(5, 9), mf_atFracResCrit(5, 9)
        ReDim Preserve msCaseName(9)

    End Sub

    ''' <summary>
    ''' For a/t from 0.1 to 0.8 it starts with c = a and grows c until the step is UNSAFE or a/c
    ''' leaves (limit, 1], where the limit is 0.05 for circumferential flaws and 0.1 otherwise. The
    ''' final c is snapped to a/limit if a/c fell below it, or to W/2 once 2c reaches the width. The
    ''' ninth step copies the eighth. Example: t 20 at step 3 gives a = c = 6, and c can grow to 60.
    ''' </summary>
    Private Function SurfCrit(ByRef bContinue As Boolean, ByVal iStressLine As Short, ByVal lFracLoop As Integer) As Boolean

        'Weld Toe Critical Flaw Size for Pitting Corrosion
        'This part finds the critical flaw size for Weld Toes
        'Surface Flaw crack geometry option critical crack dimensions
        Dim fLimit As Single
        Dim iCrackDim As Short
        Dim mfPlateWidthSI As Single

        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear

        SurfCrit = True

        'Iterate through the various a/t values and increment a at a constant length for each one.
        If miFlawOrientation = 1 Then
            fLimit = 0.05
        Else
            fLimit = 0.1
        End If

        For iCrackDim = 1 To 9
            If iCrackDim = 9 Then 'a/t value =0.9 do not want a/c =1
                gd_aDepth(mfCnt - 1) = gd_aDepth(mfCnt - 2)
                md_cLength(mfCnt - 1) = md_cLength(mfCnt - 2)
                FracCritSetRes(iStressLine, iCrackDim)
                Exit For
            End If

            ResetFracCritLoopVals(bContinue, iCrackDim)
            If mbFracSCF = True And miFlawLocation = 3 And (mfMkmSurface <> 1 Or mfMkmDeep <> 1 Or mfMkbSurface <> 1 Or mfMkbDeep <> 1) Then
                ReCalcWToeSCF(bContinue)
            End If
            Do While bContinue
                If md_cLength(mfCnt - 1) = 0 Then
                    If gbBatchmode = False Then
                        MessageBox.Show("Failure Module - flaw length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    bContinue = False
                    Return False
                End If
                mf_acRatio = gd_aDepth(mfCnt - 1) / md_cLength(mfCnt - 1)
                ' The ratio test comes before each evaluation, so a length with a/c at or below
                ' the limit is never evaluated.
                If mf_acRatio <= fLimit Or mf_acRatio > 1 Then
                    bContinue = False
                    Exit Do
                End If

                FractureCalcs(bContinue)
                If bContinue = False Or msFracStatus = "UNSAFE" Then Exit Do
                FracCritSetLen()
            Loop
            If 2 * md_cLength(mfCnt - 1) < mfPlateWidthSI Then
                If mf_acRatio < fLimit Then
                    md_cLength(mfCnt - 1) = System.Math.Round(gd_aDepth(mfCnt - 1) / fLimit, 4)
                End If
            Else ' 2L>W
                md_cLength(mfCnt - 1) = mfPlateWidthSI / 2 'Reset dimension in array linked to graph
            End If
            'flag if safety factor is within 1% of 1
            If mfSafetyFac >= 0.99 Then msFracStatus = "FLAG"
            If miStressDefn = 2 Then msCaseName(lFracLoop) = "GeoOption3"
            FracCritSetRes(iStressLine, iCrackDim)
            mfCnt = mfCnt + 1

        Next iCrackDim

    End Function

    Private Sub FracCritSetRes(ByVal iDim1 As Short, ByVal iDim2 As Short)
        Dim mfWallThickSI As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear

        mf_atFracResCrit(iDim1, iDim2) = gd_aDepth(mfCnt - 1) / mfWallThickSI
        mf_aFracResCrit(iDim1, iDim2) = gd_aDepth(mfCnt - 1)
        mf_cFracResCrit(iDim1, iDim2) = md_cLength(mfCnt - 1)
    End Sub

    ''' <summary>
    ''' Starts a SurfCrit step: status FLAG, a = c = step × 0.1 × t (so a/c = 1), and mlNLoops 0 so
    ''' the curve is rebuilt. A circumferential surface flaw with 2c/W below 0.15 is switched to
    ''' remaining-ligament mode, and the switch stays in effect for later steps.
    ''' </summary>
    Private Sub ResetFracCritLoopVals(ByRef bContinue As Boolean, ByRef i_atVal As Short)
        Dim mfWallThickSI As Single
        Dim mfPlateWidthSI As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        mfPlateWidthSI = mfPlateWidthForm * gfDispToSILinear
        bContinue = True
        msFracStatus = "FLAG"

        gd_aDepth(mfCnt - 1) = i_atVal * 0.1 * mfWallThickSI
        md_cLength(mfCnt - 1) = i_atVal * 0.1 * mfWallThickSI
        mf_atRatio = gd_aDepth(mfCnt - 1) / mfWallThickSI
        'Run with a remaining ligament for a/t values < 0.15 per BS79101A. 

        If miFlawOrientation = 1 And miFlawType = 1 Then
            If (2 * md_cLength(mfCnt - 1) / mfPlateWidthSI) < 0.15 Then
                miFlawLen = 1
            End If
        End If
        mlNLoops = 0
    End Sub

    ''' <summary>
    ''' For a/t steps 1 to 9, SetCritGenVals sets the starting sizes. The growth loop lengthens c
    ''' until the step is UNSAFE or out of width range, and SetCritGenRes either records the result
    ''' or shortens c by 0.1 for another pass, with at most 100 passes per step. While bContinue
    ''' holds, each further pass re-enters the growth loop from the shorter length. Each step then
    ''' moves to the next slot.
    ''' </summary>
    Private Sub GenCrit(ByRef bContinue As Boolean, ByVal iStressLine As Short, ByVal lFracLoop As Integer)
        'Single SCF factors (Thru & Embedded)
        Dim bConvergedCrit As Boolean
        Dim itCnt As Single
        Dim lLoopCntr As Short
        itCnt = 1.0#
        Do
            If SetCritGenVals(itCnt, bContinue) = False Then Exit Sub
            mgd_aDepth = gd_aDepth
            bContinue = ChkRatioCW(True)
            If mbFracSCF = True And miFlawLocation = 3 And (mfMkmSurface <> 1 Or mfMkmDeep <> 1 Or mfMkbSurface <> 1 Or mfMkbDeep <> 1) Then
                ReCalcWToeSCF(bContinue)
            End If
            bConvergedCrit = True
            lLoopCntr = 0
            Do While bConvergedCrit = True
                mlNLoops = 0
                TempCnt = 0
                Do While bContinue
                    FractureCalcs(bContinue)
                    If bContinue = False Then Exit Do
                    If msFracStatus.ToUpper = "UNSAFE" Then Exit Do
                    'User Report2c/t
                    FracCritSetLen()
                    If bContinue Then
                        bContinue = ChkRatioCW(True)
                    End If
                    ' Keeps the form responsive during the search, which can run many evaluations.
                    Application.DoEvents()
                Loop

                If SetCritGenRes(iStressLine, itCnt, lLoopCntr) = False Then
                    bConvergedCrit = False
                End If
            Loop

            If miStressDefn = 2 Then
                msCaseName(lFracLoop) = "GeoOption3"
            End If
            mfCnt = mfCnt + 1
            ' Presets the next slot's half-length as (step + 1) × 0.1t / 2; SetCritGenVals then
            ' assigns the same value.
            md_cLength(mfCnt - 1) = (itCnt + 1) * 0.1 * (mfWallThickForm * gfDispToSILinear) / 2
            itCnt = itCnt + 1.0#
        Loop Until (itCnt > 9)

    End Sub


    ''' <summary>
    ''' Sets a = step × 0.1t and c = a/2 at the working slot, halves a for embedded flaws, and sets
    ''' teff = t with the matching ratios. Example: t 20 at step 3 gives a 6 and c 3 (a/c 2), or a 3
    ''' and a/c 1 for an embedded flaw. A zero length returns False and stops the run.
    ''' </summary>
    Private Function SetCritGenVals(ByVal f_atVal As Single, ByRef bContinue As Boolean) As Boolean
        Dim mfWallThickSI As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        SetCritGenVals = True
        gd_aDepth(mfCnt - 1) = f_atVal * 0.1 * mfWallThickSI
        md_cLength(mfCnt - 1) = (f_atVal * 0.1 * mfWallThickSI) / 2

        If miFlawType = 3 Then gd_aDepth(mfCnt - 1) = gd_aDepth(mfCnt - 1) / 2
        mf_teff = mfWallThickSI
        mf_ateff = gd_aDepth(mfCnt - 1) / mf_teff
        mf_atRatio = gd_aDepth(mfCnt - 1) / mfWallThickSI

        If md_cLength(mfCnt - 1) <> 0 Then
            mf_acRatio = gd_aDepth(mfCnt - 1) / md_cLength(mfCnt - 1)
        Else
            If gbBatchmode = False Then
                MessageBox.Show("Failure Module - flaw length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            bContinue = False
            Return False
        End If
    End Function

    ''' <summary>
    ''' After a growth pass, clamps c to the width limit and records a/t. It ends the search
    ''' (False), recording a and c, when the safety factor is at least 0.99 or after 100 passes.
    ''' While c is at least a/2 + 0.1 it shortens c by 0.1 and asks for another pass; below that it
    ''' records a with c = 0.
    ''' </summary>
    Private Function SetCritGenRes(ByVal iDim1 As Short, ByVal fDim2 As Single, ByRef iLoopCnt As Short) As Boolean
        'Increment c
        Dim mfWallThickSI As Single

        mfWallThickSI = mfWallThickForm * gfDispToSILinear
        FracCritSetMaxLen(True)

        mf_atFracResCrit(iDim1, fDim2) = gd_aDepth(mfCnt - 1) / mfWallThickSI
        iLoopCnt = iLoopCnt + 1

        If mfSafetyFac >= 0.99 Or iLoopCnt > 100 Then

            mf_aFracResCrit(iDim1, fDim2) = gd_aDepth(mfCnt - 1)
            mf_cFracResCrit(iDim1, fDim2) = md_cLength(mfCnt - 1)
            msFracStatus = "FLAG"
            SetCritGenRes = False

        ElseIf md_cLength(mfCnt - 1) >= 0.5 * gd_aDepth(mfCnt - 1) + 0.1 Then
            md_cLength(mfCnt - 1) = md_cLength(mfCnt - 1) - 0.1
            SetCritGenRes = True
        Else
            mf_aFracResCrit(iDim1, fDim2) = gd_aDepth(mfCnt - 1)
            mf_cFracResCrit(iDim1, fDim2) = 0
            SetCritGenRes = False
        End If
    End Function


#Region "IDisposable Support"
    Private disposedValue As Boolean ' to detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Runs once: the managed branch shrinks every working array and disposes the fatigue
        ' calculator, both branches then drop the references, and disposedValue blocks a second
        ' run.
        If Not Me.disposedValue Then
            If disposing Then
                ReDim mfStrainStressData(0)
                ReDim mfTStress(0)
                ReDim mfTStrain(0)
                ReDim md_cLength(0)
                ReDim mgd_aDepth(0)
                ReDim mfMeanMem(0)
                ReDim mfMeanBend(0)
                ReDim mfMtf(0)
                ReDim mfBtf(0)
                ReDim mfSMem(0)
                ReDim mfSBend(0)
                ReDim mf_aFracRes(0)
                ReDim mf_cFracRes(0)
                ReDim mf_atFracRes(0)
                ReDim msCaseName(0)
                ReDim mf_cFracResCrit(0, 0)
                ReDim mf_atFracResCrit(0, 0)
                ReDim mf_aFracResCrit(0, 0)
                ReDim mf_KIstressIntense(0)
                ReDim mfKIpCalc(0)
                ReDim mfKIsCalc(0)
                ReDim mfPlotDelr(0)
                ReDim mfPlotLr(0)
                ReDim mf_LrRes(0)
                ReDim mf_DelrRes(0)
                ReDim mfSafeFacRes(0)
                ReDim mfFailLineRes(0)
                ReDim mfTimeRes(0)
                ReDim mfCycleRes(0)
                ReDim msLBBResults(0)
                ReDim mfLife(0)
                ReDim mfCycles(0)
                ReDim mfPlotLrLine(0)
                ReDim mfPlotDelrLine(0)

                If Not cCalcFtg Is Nothing Then
                    cCalcFtg.Dispose()
                End If
            End If

            mfStrainStressData = Nothing
            mfTStress = Nothing
            mfTStrain = Nothing
            md_cLength = Nothing
            mgd_aDepth = Nothing
            mfMeanMem = Nothing
            mfMeanBend = Nothing
            mfMtf = Nothing
            mfBtf = Nothing
            mfSMem = Nothing
            mfSBend = Nothing
            mf_aFracRes = Nothing
            mf_cFracRes = Nothing
            mf_atFracRes = Nothing
            msCaseName = Nothing
            mf_cFracResCrit = Nothing
            mf_atFracResCrit = Nothing
            mf_aFracResCrit = Nothing
            mf_KIstressIntense = Nothing
            mfKIpCalc = Nothing
            mfKIsCalc = Nothing
            mfPlotDelr = Nothing
            mfPlotLr = Nothing
            mf_LrRes = Nothing
            mf_DelrRes = Nothing
            mfSafeFacRes = Nothing
            mfFailLineRes = Nothing
            mfTimeRes = Nothing
            mfCycleRes = Nothing
            msLBBResults = Nothing
            mfLife = Nothing
            mfCycles = Nothing
            mfPlotLrLine = Nothing
            mfPlotDelrLine = Nothing
            threadCalcFtg = Nothing
            cCalcFtg = Nothing

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


#End Region

End Class
