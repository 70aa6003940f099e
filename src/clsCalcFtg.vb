' Grows a fatigue crack for surface, through-wall, embedded and edge flaws in plates and
' cylinders, one load-spectrum block at a time, until a geometry, life or growth limit stops it.
' SetFtgCalcVars copies inputs from the global tab objects into fields. FtgCalcs drives the loop
' over stress cases (nodes), and GetFtgCalcVars and the save routines push results back to the
' tabs, the main form and files. Within a block, CalcCrackGrowth applies each load range through
' CommonFTGCalcs, which runs in a fixed order: width and bulging corrections, stress intensity
' factors, optional retardation, the growth-rate law, then the list update. All routines share the
' ArrayLists md_alaDepth, md_alcLength, mf_alCycles, mf_alLife and the SIF lists, indexed by
' mfCnt: entry mfCnt - 1 is the current flaw, entry mfCnt is the slot the next step writes, and
' index 0 is a placeholder.
Option Explicit On

Imports C1.Win.C1Chart

#Region " clsCalcFtg "

''' <summary>
''' Keeps every input, intermediate and result as a field so the many calculation routines can hand
''' state to each other without parameters. FtgCalcs and PreFtgChksAndSets reset the run and node
''' flags and lists at their start, so values left by an earlier call are not read.
''' </summary>
Public Class clsCalcFtg
    Implements IDisposable
    'Arrange variables to itemize by sub

    'miFracGeoOpts = frac option =
    '1=ConsiderSurfaceFlaw
    '2=ConsiderEmbeddedFlaw
    'miFlawType = sub option =
    '1 = Surface Flaw
    '2= WallThroughFlaw
    '3= Embedded Flaw
    '4= Edge Flaw
    'miFlawOrientation = options=
    '1 = Axial Flaw
    '2 = Circumferential Flaw
    'miSectionType = options =
    '1 = Cylinder
    '2 = Plate
    'miFlawLocation = sub Options=
    '1 = Inside Surface
    '2 = Outside Surface
    '3 = Weld Toe

    Private m_colNumbers As New Microsoft.VisualBasic.Collection()

    ''' <summary>
    ''' Set once the message about an embedded flaw turning into a surface flaw has been shown, so
    ''' MmMb_EmbedCalcs shows it at most once per run; FtgCalcs clears it at the start of each run.
    ''' </summary>
    Private mbMessageShow As Boolean

    ''' <summary>
    ''' Load ranges live at indices 1..miNumSpm of mfPrange and mfFreq, and index 0 is never
    ''' applied. GetNumSpm sets this from the array upper bound each block. CheckPressureTest1
    ''' raises it by one for an extreme load, and CheckPressureTest2 lowers it again.
    ''' </summary>
    Public miNumSpm As Short ' Total number of Loads or pressure ranges

    ''' <summary>
    ''' Once the user accepts stresses above yield, FTGCheckStressToYs stops asking for the rest of
    ''' the run; FtgCalcs resets it to False at the start.
    ''' </summary>
    Private mbYSLimit As Boolean 'Boolean that flags ys limit dialog
    ''' <summary>
    ''' Set by ConvLoadVals only for non-metric units: 1 for pressure and stress, and PSI_MPA
    ''' divided by the unit correction factor for load and moment.
    ''' </summary>
    Private mfStressConvFact As Single 'Converts pressure or other load to stress
    ''' <summary>
    ''' Counts the load ranges in the current block whose da or dc exceeded 1e-30; CheckNoGrowth
    ''' treats zero as a spectrum that causes no growth, and FtgCalcs clears it after each block.
    ''' </summary>
    Private miGrowth As Short ' Count nonzero GrowthIncrements
    'Geometric / Flaw Variables
    Private M1 As Single
    ''' <summary>
    ''' M1 to M3, together with the g, phi, Fang, Mm, Mb, G and H fields, hold intermediate terms of
    ''' the stress intensity formulas; each Surf_ and Embed_ routine assigns the ones it reads
    ''' before reading them.
    ''' </summary>
    Private M2 As Single
    Private M3 As Single
    Private L1 As Single
    Private L3 As Single
    Private L2 As Single
    Private L4 As Single
    Private g As Single
    Private phi As Single
    Private Fang As Single
    Private Mm As Single
    Private Mb As Single
    Private H2 As Single
    Private H1 As Single
    Private H3 As Single
    Private G1 As Single
    Private G2 As Single
    ''' <summary>
    ''' The g1f..g14f terms are reused as scratch values by each of the four sections of WeldToe3D
    ''' (deep membrane, deep bending, surface membrane, surface bending), so their values only have
    ''' meaning inside the section that just set them.
    ''' </summary>
    Private g5f As Single
    Private g3f As Single
    Private g1f As Single
    Private g2f As Single
    Private g4f As Single
    Private g6f As Single
    Private g11f As Single
    Private g9f As Single
    Private g7f As Single
    Private g8f As Single
    Private g10f As Single
    Private g12f As Single
    Private g13f As Single
    Private g14f As Single

    'Intermediate variables can not be translated out of the subroutines easily
    'in VB.net in classes.
    'Must set the vars to Private.  But also then, since used in multiple subs
    'the variable must be definded at the class level.
    'special case vars like f1mD use a "Private f1mD as Single" and then set it
    'inside the subs
    Private f2mD As Single
    ''' <summary>
    ''' The f1..f3 terms of WeldToe3D: the deep-point factors are the sum of the three, and the
    ''' surface-point factors are their product.
    ''' </summary>
    Private f1mD As Single
    Private f3mD As Single
    Private f2mS As Single
    Private f1mS As Single
    Private f3mS As Single
    Private f2bD As Single
    Private f1bD As Single
    Private f3bD As Single
    Private f2bS As Single
    Private f1bS As Single
    Private f3bS As Single
    ''' <summary>
    ''' Weld width divided by wall thickness, set in CheckWeldToeSCF. WeldToe3D and WeldToe2D read
    ''' it, and a value below 0.5 sends the weld toe calculation to the 2D solution.
    ''' </summary>
    Private Lt As Single
    ''' <summary>
    ''' Reciprocal of mf_acRatio (c / a), set in CheckWeldToeSCF only after mf_acRatio has been
    ''' checked for zero.
    ''' </summary>
    Private acinv As Single
    Private Lamda1 As Single
    Private Lamda0 As Single
    Private Lamda2 As Single
    Private Mu0 As Single
    Private Mu1 As Single

    ''' <summary>
    ''' File chosen on the first CGD save; later nodes and SaveFTGResults reuse it instead of
    ''' prompting again.
    ''' </summary>
    Private msFtgFileName As String
    ''' <summary>
    ''' Kmax threshold that the length-direction SIF must exceed before FtgSet_da_dc grows c. It
    ''' comes from the manual value, from DKThreshCheck, or from clsCalcCSLoaded.
    ''' </summary>
    Private mfDKThreshold As Single
    ''' <summary>
    ''' Time in years of the next extreme load. PreFtgChksAndSets starts it at mfExtremeTime for
    ''' each node, and CheckPressureTest2 advances it by mfExtremeTime after each application.
    ''' </summary>
    Public mfMultiExtremeTime As Single   'intermediate variable for first pressure entry
    Public mfFlawDepthLp As Single
    ''' <summary>
    ''' Flaw size plus plastic zone, index 1 for the length side and index 2 for the depth side.
    ''' FtgCalcs zeroes it at the start of each node.
    ''' </summary>
    Private mf_ap_Retard(2) As Single      'intermediate variable
    ''' <summary>
    ''' Retardation multipliers applied to the growth rates, index 1 for c and index 2 for a; 1
    ''' means no retardation.
    ''' </summary>
    Public mfCp_Eff(2) As Single
    ''' <summary>
    ''' Growth increments without the retardation multiplier. CalcRetardCoeff_Cp uses them to look
    ''' one step ahead when it computes the coefficient after growth.
    ''' </summary>
    Public mf_daRetard(2) As Single        'intermediate for a and c
    ''' <summary>
    ''' Furthest reach (flaw plus zone) set by an overload on the surface side (for c) and the deep
    ''' side (for a); growth is retarded while the flaw stays inside it.
    ''' </summary>
    Public mf_apMaxRtdSURF As Single
    Public mf_apMaxRtdDEEP As Single
    ''' <summary>
    ''' Becomes True once retardation zone sizes have been computed for an overload. After that,
    ''' CommonFTGCalcs computes the retardation coefficient on every load range.
    ''' </summary>
    Public mbRtdCalc As Boolean
    ''' <summary>
    ''' Set by CommonFTGCalcs when an infrequent overload is applied after retardation has started.
    ''' CalcRetardCoeff_Cp then takes the new furthest reach from this overload, and
    ''' CheckPressureTest2 clears it.
    ''' </summary>
    Public mbRTDInfreqLd As Boolean

    'Input Variables
    Public mf_a_depth As Single     'Depth of the crack (thickness direction)
    Public mf_c_length As Single   'Length of the crack (along the surface of the material)
    ''' <summary>
    ''' Filled from md_alaDepth by GetFtgCalcVars and ConvCrackGrowthtoImp. In fracture mode the SIF
    ''' routines read depths from here rather than from the ArrayList.
    ''' </summary>
    Public md_aDepth() As Double 'mf_a_depth in SI units
    Public md_cLength() As Double 'mf_c_length in SI units
    Public mfYs As Single          'Yield strength of the material in new current local units
    Public mfUTS As Single          'Ultimate tensile strength of the material in new current local units
    Public mf_MtlC As Single        'Material property C value in conversion case
    Public mdCTOD As Double         'Material critical CTOD
    Public mfYoungMod As Single   'Elastic modulus
    Public mf_Mtlm As Single       'Material property " m " value in conversion case
    Public mfPoisson As Single    ' Poisson's ratio for Ferritic Steels. Required for Fracture and Embeded Flaw
    Public miFtgForm As Short

    Public miSectionType As Short
    Public miFlawOrientation As Short
    Public miFlawType As Short
    Public miFlawLocation As Short
    ''' <summary>
    ''' Value 1 sends non-through-wall flaws to the local SIF routines in FtgCalculations, and it
    ''' enables the bulging factor for axial flaws in CurvedShellCorrection.
    ''' </summary>
    Public miCSLoading As Short

    ''' <summary>
    ''' Number of stress cases. FtgCalcs loops from mlFtgLoop to this value, and a value above 1
    ''' makes CheckContinueLoop ask how to step through them.
    ''' </summary>
    Public miNodeCount As Integer
    'Stress Variables
    Public mfMembraneFunc As Single  'Membrane load
    Public mfBendingFunc As Single  'Bending load

    Public miRadioStress As Short   'Fracture variable.  Either mean or maximum stress is used.

    Public miSpmDefn As Short  'Fatigue variable.  2 = user defined

    Public miStressDefn As Short  '1=Stress distrubtion file has been imported.

    ' Fatigue Variables
    Public mbRunFtgSpmEq As Boolean 'BatchRun variable - does not break for non-growth
    ''' <summary>
    ''' Backing value of the mfCnt property; it is a Single, so every index use goes through CInt.
    ''' </summary>
    Public mfCnt1 As Single
    ''' <summary>
    ''' Quick-year mode: in guaranteed-growth runs it keeps blocks running until the depth at mfCnt
    ''' - 1 reaches mdSpeca1.
    ''' </summary>
    Public mbQYC As Boolean  'QuickYearCase
    ''' <summary>
    ''' First node of the next FtgCalcs call. It is advanced after each saved node, so a "Continue"
    ''' click resumes at the next case, and it is reset to 1 when a run finishes, fails or is
    ''' cancelled.
    ''' </summary>
    Public mlFtgLoop As Long
    Public mfPipeDForm As Single  'Input diameter of the cylinder using form units
    Public mfWallThickForm As Single        ' Input thickness of the cylinder using form units
    Public miCSThinThickWall As Short '1 = thin wall pressurized cylinder
    Public miCSINOUT As Short   'input based on whether the load is on the pipes inner or outer diameter
    Public mfPlateWidthForm As Single ' Width of the plate using form units
    Public miSPMType As Short ' Pressure, Stress, Load or Moment
    Public mfMeanLoad As Single  'Mean pressure ',load or moment of the spm.
    Public mfMeanMembrane As Single     ' stress values based on current units
    Public mfMeanBending As Single
    Public mbFracture As Boolean
    Public mbFtgLoopDlgOpen As Boolean 'Boolean to flag whether Fracture Loop message has popedout once
    Public mfGeoLimit As Single   'Geometric variable based on whether it is a deep or surface flaw
    Public mfGeoLimit_Form As Single   'Geometrical warning limit for the a / t ratio (total depth / thickness)
    'or the c / L (length / width) ratio depending on the type of flaw

    Public miCurrNode As Integer 'Current stress case (node) index
    Public miUnits As Short 'Metric or English units (0=metric)
    Public miThreshCalc As Short 'if miThreshCalc = 0 then use a manual DK var, else use defined eqns.
    Public mfManualThresh As Single 'Manual stress intensity factor range threshold in FatigueCrackGrowth
    Public miContinueLoop As Short  'Fatigue node case loop result flag 0 = view all charts, 1 = continous, 2 = cancel
    Public mfPrangeForm() As Single 'Defined stress amplitudes for each cycle by common form units Psi, Lbs, in-Lbs
    Public mfPrange() As Single   'same metric
    Public mfFreq() As Single   'All frequencies which complete one load cycle whether defined or imported
    ''' <summary>
    ''' Index of the list entry where an embedded flaw was switched to a surface flaw.
    ''' ResetEmbedtoSurfaceFlaw halves the depths from here to mfCnt.
    ''' </summary>
    Public miEmbedSurfIndex As Integer 'If surface crack exceeds embedded flaw limits this index switched from embedded to surface.

    Public mbFtgSCF As Boolean 'Confirm SCF for welded toe
    Public mfMkmSurface As Single  'Magnification factor for the membrane load @ the surface of the flaw CURRENT units 1
    Public mfMkmSurfaceform As Single  'variable used in the form
    Public mfMkbSurface As Single  'Magnification factor for the bending load @ the surface of the flaw CURRENT units 1
    Public mfMkbSurfaceform As Single
    Public mfMkmDeep As Single  'Magnification factor for the membrane load @ the deepest point of the flaw CURRENT units 1
    Public mfMkmDeepform As Single
    Public mfMkbDeep As Single  'Magnification factor for the bending load @ the deepest point of the flaw CURRENT units 1
    Public mfMkbDeepform As Single

    Public mf_ktm As Single  'shell-to-plate factor for m ( membrane load)
    Public mf_ktb As Single  'shell-to-plate factor for b (bending load)
    Public mf_km As Single  'local bending factor due to local tension and bending together
    Public mf_Geo_L_p_Form As Single 'Height of penetration of the material
    Public mf_atRatio As Single  'total flaw depth / thickness ratio
    Public mf_acRatio As Single  'total flaw depth / length ratio
    Public mfExtremeTime As Single
    Public mf_teff As Single 'Relevant for embedded and surface flaws.  For embedded flaws, this variable eliminates a small block penalty

    'Vars for Rainflow vs load variables
    Public mfMeanMem() As Single  'Mean Membrane Station Load 1-d single array
    Public mfMeanBend() As Single  'Mean Bending Station Load 1-d single array
    Public mfMtf() As Single  'Upper Reversal Membrane function, e.g. for a pressure cycle from Pmin to Pmax.  = Pmax
    Public mfBtf() As Single   'Upper Reversal Bending function, e.g. for a pressure cycle from Pmin to Pmax.  = Pmax
    Public mfSMem() As Single   'Lower Reversal Membrane function, e.g. for a pressure cycle from Pmin to Pmax. = Pmin
    Public mfSBend() As Single  'Lower Reversal Bending function, e.g. for a pressure cycle from Pmin to Pmax. = Pmin
    Public mbPSF As Boolean  'Boolean that flags whether stresses are multiplied by a PSF value
    Public mfPSFStress As Single  'Defined Pressure Stress Factor for PSF calculations
    Public miChkDK As Integer '0 = no check of minimum values
    Public mbRetard As Boolean 'Retardation Boolean
    Public mfStressAppK As Single
    Public mbExtremeLd As Boolean 'Boolean thatr allows or denies adding multiple extreme loads to spectra
    Public mfExtremePrangeForm As Single 'user entered additional pressure range value in form units
    Public mfExtremeFreq As Single 'used once
    Public mbFtgRdmSpm As Boolean 'if mbFtgRdmSpm = True then sequence ramdomly, else sequence ordering = ascending index of mfPrange

    Public mfMeanStress As Single
    Public mfMembraneStress As Single
    Public mfBendingStress As Single
    ''' <summary>
    ''' Overwritten from gclsFtgTab.iSPMType at the start of FtgCalcs. Only 0 matters in
    ''' FTGSetStresses, where it divides the stress ranges by 1000.
    ''' </summary>
    Public miLoadType As Short ' 0 = pressure, 1=stress, 2=load, 3=moment
    Public mfTimeLimit As Single 'Warning for max time life
    Public miFlawLen As Short
    'miFlawLen = c / L (length / width) limit based on whether it is a weld flaw (1) vs general through-plate flaw (2)
    Public mfFtg2ndMem As Single
    Public mfFtg2ndBend As Single
    Public mbWeldToeSCF As Boolean
    Public mbWeldPenetration As Boolean
    Public mf_twWeldThroatForm As Single
    Public mf_MtlC2 As Single
    Public mfDeltaKTrans As Single
    Public mf_Mtlm2 As Single
    Public msCaseName() As String  '1-d Performance Cases
    Public mbFtgSave As Boolean 'Indicates whether or not to save fatigue crack and load information to file
    Public mbChckSaveNamed As Boolean
    Public mfRtdMnMem As Single
    Public mfRtdMnBend As Single
    Public miRtdApply As Short
    Public mfRtdParam As Single
    Public mbCalc1stRtdOL As Boolean
    Public mbCalcRtdOL As Boolean
    Public miFracGeoOpts As Short
    Public mbFracCalced As Boolean
    Public msFracStatus As String
    Public mbFracSCF As Boolean
    Public mfSpmFilePRange() As Single
    Public mdSpeca1 As Double
    Public miBatchSelect As Integer
    Public msBatchQA As String
    Public mf_ateff As Single
    ''' <summary>
    ''' Parallel step lists. Index 0 is a placeholder, index 1 is the initial flaw in SI units, and
    ''' each growth step appends one entry through FtgRedimVars, so all of them must keep the same
    ''' length as md_alaDepth for GetFtgCalcVars.
    ''' </summary>
    Public md_alaDepth As New System.Collections.ArrayList
    Public md_alcLength As New System.Collections.ArrayList
    Public mf_alCycles As New System.Collections.ArrayList
    Public mf_alLife As New System.Collections.ArrayList
    Public mf_alSIF1 As New System.Collections.ArrayList
    Public mf_alSIF2 As New System.Collections.ArrayList
    ''' <summary>
    ''' Plastic-zone lists used only for retardation. FtgCalcs seeds each with a single 0, and each
    ''' retardation step appends one value, so the entry at mfCnt - 1 is the zone from the previous
    ''' step.
    ''' </summary>
    Public mfPlasticZoneSz_r1 As New System.Collections.ArrayList
    Public mfPlasticZoneSz_r2 As New System.Collections.ArrayList

    '1-d node instance results arrays
    Public mfKMeanRetard(2) As Single
    Public mfCycles() As Single
    Public mf_aDepthRes() As Single
    Public mf_cLenRes() As Single
    Public mf_LifeRes() As Single
    Public mf_CycleRes() As Single
    Public mf_KIstressIntense() As Single
    Public mfLife() As Single
    Public mfMaxMembrane As Single
    Public mfMaxBending As Single
    Public mfMaxMembrane2 As Single
    Public mfMaxBending2 As Single
    Public mfSecondMem As Single
    Public mfSecondBend As Single
    Public mfTotaltime As Single
    Public mfFiniteWidth As Single
    Public mfMbulge As Single
    ''' <summary>
    ''' Fracture-mode SIF results indexed by (node, point), where point 1 is the surface or length
    ''' side and point 2 is the deepest point.
    ''' </summary>
    Public mf_KIIntenseRes(,) As Single
    Public mf_Mkm As Single
    Public mf_Mkb As Single
    ''' <summary>
    ''' Per-point fracture SIF parts: mfKIpCalc comes from the maximum membrane and bending
    ''' stresses, and mfKIsCalc from mfSecondMem and mfSecondBend; their sum is stored in
    ''' mf_KIstressIntense.
    ''' </summary>
    Public mfKIpCalc() As Single
    Public mfKIsCalc() As Single
    ''' <summary>
    ''' Rows 1 and 2 hold the SIF history of the surface and deep points per step; row 0 is not
    ''' filled.
    ''' </summary>
    Public mfSIFArr(,) As Single
    Public mfMkmDCalc As Single     'Calculated Magnification Factor for the membrane load @ the deepest point for the SCF PopUp
    Public mfMkbDCalc As Single     'Calculated Magnification Factor for the bending load @ the deepest point
    Public mfMkmSCalc As Single     'Calculated Magnification Factor for the membrane load at the surface of the flaw
    Public mfMkbSCalc As Single     'Calculated Magnification Factor for the bending load at the surface of the flaw

    Public mbContinue As Boolean
    ''' <summary>
    ''' Handles cylinder cases that FtgCalculations does not send to CheckFlawType. Its inputs are
    ''' copied in before each call and its results copied back out afterwards.
    ''' </summary>
    Private mclsCalcCS As New clsCalcCSLoaded
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' Must run before FtgCalcs. It copies every input from gclsFracTab, gclsFtgTab and gclsRainTab
    ''' into fields and seeds the step lists with the initial flaw.
    ''' </summary>
    Public Sub SetFtgCalcVars()

        'These statements translate FractureTab gcls Vars into FtgCalc Class Level Vars
        mbPSF = gclsFracTab.bPSF
        mfPSFStress = gclsFracTab.fPSFStress
        miFracGeoOpts = gclsFracTab.iFracGeoOpts
        mbFracSCF = gclsFracTab.bFracSCF

        mfSpmFilePRange = gclsFtgTab.mfSpmFilePRange
        If gclsFtgTab.iSpmDefn = 2 Then
            ' The user-defined spectrum (iSpmDefn = 2) takes its frequencies from mfFreq, and any
            ' other setting takes them from the spectrum file; Clone gives this class its own
            ' array.
            mfFreq = DirectCast(gclsFtgTab.mfFreq.Clone, Single())
        Else
            mfFreq = DirectCast(gclsFtgTab.mfSpmFileFreq.Clone, Single())
        End If
        mdSpeca1 = gclsRainTab.mdSpeca1

        mf_a_depth = gclsFtgTab.f_a_depth
        mf_c_length = gclsFtgTab.f_c_length
        md_alaDepth.Clear()
        md_alcLength.Clear()
        ' Index 0 is a zero placeholder and index 1 the initial flaw converted to SI, so the first
        ' step reads entry mfCnt - 1 = 1.
        md_alaDepth.Add(0)
        md_alcLength.Add(0)
        md_alaDepth.Add(mf_a_depth * gfDispToSILinear)
        md_alcLength.Add(mf_c_length * gfDispToSILinear)
        mfCnt = 2 'Cnt is subscript in the 1-D array of node instances and is used in subsequent subs
        miFlawType = gclsFtgTab.iFlawType
        miFlawOrientation = gclsFtgTab.iFlawOrientation
        miSectionType = gclsFtgTab.iSectionType
        miFlawLocation = gclsFtgTab.iFlawLocation
        miCSLoading = gclsFtgTab.iCSLoading
        miSpmDefn = gclsFtgTab.iSpmDefn
        mfMembraneFunc = gclsFtgTab.fMembraneFunc
        mfBendingFunc = gclsFtgTab.fBendingFunc
        mfYs = gclsFtgTab.fYs
        mfUTS = gclsFtgTab.fUTS
        mf_MtlC = gclsFtgTab.f_MtlC
        mdCTOD = gclsFtgTab.dCTOD
        mfYoungMod = gclsFtgTab.fYoungMod
        mf_Mtlm = gclsFtgTab.f_Mtlm
        mfPoisson = gclsFtgTab.fPoisson
        miThreshCalc = gclsFtgTab.iThreshCalc
        miNodeCount = gclsFtgTab.iNodeCount
        mfPipeDForm = gclsFtgTab.fPipeDForm
        mfWallThickForm = gclsFtgTab.fWallThickForm
        miCSThinThickWall = gclsFtgTab.iCSThinThickWall
        miCSINOUT = gclsFtgTab.iCSINOUT
        mfPlateWidthForm = gclsFtgTab.fPlateWidthForm
        mfMeanLoad = gclsFtgTab.fMeanLoad
        mfMeanMembrane = gclsFtgTab.fMeanMembrane
        mfMeanBending = gclsFtgTab.fMeanBending
        miUnits = CShort(gclsFtgTab.iFTGUnits)
        miThreshCalc = gclsFtgTab.iThreshCalc
        mfManualThresh = gclsFtgTab.fManualThresh
        miContinueLoop = gclsFtgTab.iContinueLoop

        mf_aDepthRes = gclsFtgTab.mf_aDepthRes
        mf_cLenRes = gclsFtgTab.mf_cLenRes
        mf_LifeRes = gclsFtgTab.mf_LifeRes
        mf_CycleRes = gclsFtgTab.mf_CycleRes
        mfGeoLimit = gclsFtgTab.fGeoLimit
        mfGeoLimit_Form = gclsFtgTab.fGeoLimit_Form
        miEmbedSurfIndex = gclsFtgTab.iEmbedSurfIndex
        mbFtgSCF = gclsFtgTab.bFtgSCF
        miSPMType = gclsFtgTab.iLoadTypeFtg
        mfPrangeForm = gclsFtgTab.mfPrangeForm
        mfPrange = gclsFtgTab.mfPrange
        ' If the form spectrum is a single zero entry and a spectrum file has more than one range,
        ' the file ranges are used. For example, mfPrange = {0} with a file upper bound of 5 makes
        ' mfPrange the five file ranges at indices 1..5.
        If IsNothing(mfSpmFilePRange) Then
            'Don't replace mfPrange
        ElseIf gclsFtgTab.mfPrange.GetUpperBound(0) = 0 And gclsFtgTab.mfPrange(0) = 0 And mfSpmFilePRange.GetUpperBound(0) > 0 Then
            mfPrange = mfSpmFilePRange
        End If
        If gclsFtgTab.iSpmDefn = 2 Then
            mfFreq = gclsFtgTab.mfFreq
        Else
            mfFreq = gclsFtgTab.mfSpmFileFreq
        End If
        mf_KIstressIntense = gclsFtgTab.mf_KIstressIntense
        mfMkmSurface = gclsFtgTab.fMkmSurface
        mfMkmSurfaceform = gclsFtgTab.fMkmSurfaceform
        mfMkbSurface = gclsFtgTab.fMkbSurface
        mfMkbSurfaceform = gclsFtgTab.fMkbSurfaceform
        mfMkmDeep = gclsFtgTab.fMkmDeep
        mfMkmDeepform = gclsFtgTab.fMkmDeepform
        mfMkbDeep = gclsFtgTab.fMkbDeep
        mfMkbDeepform = gclsFtgTab.fMkbDeepform
        mf_ktm = gclsFtgTab.f_ktm
        mf_ktb = gclsFtgTab.f_ktb
        mf_km = gclsFtgTab.f_km
        mf_Mkm = gclsFtgTab.f_Mkm
        mf_Mkb = gclsFtgTab.f_Mkb
        mf_Geo_L_p_Form = gclsFtgTab.f_Geo_L_p_Form
        mf_atRatio = gclsFtgTab.f_atRatio
        mf_acRatio = gclsFtgTab.f_acRatio
        mfExtremeTime = gclsFtgTab.fExtremeTime
        mf_teff = gclsFtgTab.f_teff

        mfMeanMem = gclsFtgTab.mfMeanMem
        mfMeanBend = gclsFtgTab.mfMeanBend
        mfMtf = gclsFtgTab.mfMtf
        mfBtf = gclsFtgTab.mfBtf
        mfSMem = gclsFtgTab.mfSMem
        mfSBend = gclsFtgTab.mfSBend

        mfMaxMembrane = gclsFtgTab.fMaxMembrane
        mfMaxBending = gclsFtgTab.fMaxBending
        mfMaxMembrane2 = gclsFtgTab.fMaxMembrane2
        mfMaxBending2 = gclsFtgTab.fMaxBending2
        mfSecondMem = gclsFtgTab.fSecondMem
        mfSecondBend = gclsFtgTab.fSecondBend
        miChkDK = gclsFtgTab.iChkDK
        mbRetard = gclsFtgTab.bRetard
        mfTotaltime = gclsFtgTab.fTotaltime
        mbExtremeLd = gclsFtgTab.bExtremeLd
        mfExtremePrangeForm = gclsFtgTab.fExtremePrangeForm
        mfExtremeFreq = gclsFtgTab.fExtremeFreq
        mbFtgRdmSpm = gclsFtgTab.bFtgRdmSpm

        miLoadType = gclsFtgTab.iLoadTypeFtg
        mfTimeLimit = gclsFtgTab.fTimeLimit
        miFlawLen = gclsFtgTab.iFlawLen
        mfFtg2ndMem = gclsFtgTab.fFtg2ndMem
        mfFtg2ndBend = gclsFtgTab.fFtg2ndBend
        mbWeldToeSCF = gclsFtgTab.bWeldToeSCF
        mbWeldPenetration = gclsFtgTab.bWeldPenetration
        mf_twWeldThroatForm = gclsFtgTab.f_twWeldThroatForm
        mf_MtlC2 = gclsFtgTab.f_MtlC2
        mfDeltaKTrans = gclsFtgTab.fDeltaKTrans
        mf_Mtlm2 = gclsFtgTab.f_Mtlm2
        msCaseName = gclsFtgTab.msCaseName
        mbFtgSave = gclsFtgTab.bFtgSave
        mbChckSaveNamed = gclsFtgTab.mbChckSaveNamed
        miRadioStress = gclsFtgTab.iRadioStress
        ' Sized 0..2 so the surface point (1) and the deepest point (2) can be written.
        ReDim mfKIpCalc(2)
        ReDim mfKIsCalc(2)

        mf_KIIntenseRes = gclsFtgTab.mf_KIIntenseRes
        mlFtgLoop = gclsFtgTab.iFtgLoop
        mbFtgLoopDlgOpen = gclsFtgTab.mbFtgLoopDlgOpen
        msFtgFileName = gclsFtgTab.msFtgFileName
        miStressDefn = gclsFtgTab.iStressDefn

        mfRtdMnMem = gclsFtgTab.fRtdMnMem
        mfRtdMnBend = gclsFtgTab.fRtdMnBend
        miRtdApply = gclsFtgTab.iRtdApply
        mfRtdParam = gclsFtgTab.fRtdParam

        ' A multiplier of 1 means the growth rates are not retarded until CalcRetardCoeff_Cp
        ' changes it.
        mfCp_Eff(1) = 1
        mfCp_Eff(2) = 1

    End Sub
    Public Property mfCnt() As Single
        Get
            Return mfCnt1
        End Get
        Set(ByVal Value As Single)
            mfCnt1 = Value
            If mfCnt1 = 14000 Then

            End If
        End Set
    End Property
    ''' <summary>
    ''' Copies the step lists into plain arrays and pushes them, with the scalar results, back to
    ''' the tab objects. The arrays run from 0 to Count - 2, so the last list entry, the slot
    ''' FtgRedimVars appended for the next step, is dropped. For example, Count = 6 gives arrays
    ''' 0..4.
    ''' </summary>
    Public Sub GetFtgCalcVars()
        'These statements translate FtgCalc Class Level Vars back into FractureTab gcls Vars
        ReDim md_aDepth(md_alaDepth.Count - 2)
        ReDim md_cLength(md_alaDepth.Count - 2)
        ReDim mfLife(md_alaDepth.Count - 2)
        ReDim mfCycles(md_alaDepth.Count - 2)
        ReDim mfSIFArr(2, md_alaDepth.Count - 2)
        For i As Integer = 0 To (md_alaDepth.Count - 2)
            md_aDepth(i) = md_alaDepth(i)
            md_cLength(i) = md_alcLength(i)
            mfLife(i) = mf_alLife(i)
            mfCycles(i) = mf_alCycles(i)
            ' Rows 1 and 2 hold the surface and deep SIFs. mf_alSIF1 and mf_alSIF2 must have at
            ' least md_alaDepth.Count - 1 entries, or this read fails.
            mfSIFArr(1, i) = mf_alSIF1(i)
            mfSIFArr(2, i) = mf_alSIF2(i)
        Next
        gclsFtgTab.md_aDepth = md_aDepth
        gclsFtgTab.md_cLength = md_cLength
        gclsFtgTab.mfLife = mfLife
        gclsFtgTab.mfCycles = mfCycles
        gclsFtgTab.mfSIFArr = mfSIFArr

        ' The weld magnification factors are written to both the fatigue and fracture tabs so
        ' either tab's SCF display shows the last values used.
        gclsFracTab.fStressAppK = mfStressAppK
        gclsFracTab.mbFracCalced = mbFracCalced
        gclsFracTab.msFracStatus = msFracStatus
        gclsBatch.msBatchQA = msBatchQA
        gclsFtgTab.fMeanMembrane = mfMeanMembrane
        gclsFtgTab.fMeanBending = mfMeanBending
        gclsFtgTab.mf_aDepthRes = mf_aDepthRes
        gclsFtgTab.mf_cLenRes = mf_cLenRes
        gclsFtgTab.mf_LifeRes = mf_LifeRes
        gclsFtgTab.mf_CycleRes = mf_CycleRes
        gclsFtgTab.iEmbedSurfIndex = miEmbedSurfIndex
        gclsFtgTab.mfPrange = mfPrange
        gclsFtgTab.mfFreq = mfFreq
        gclsFtgTab.mf_KIstressIntense = mf_KIstressIntense
        gclsFtgTab.f_atRatio = mf_atRatio
        gclsFtgTab.f_acRatio = mf_acRatio
        gclsFtgTab.f_teff = mf_teff

        gclsFtgTab.fMaxMembrane = mfMaxMembrane
        gclsFtgTab.fMaxBending = mfMaxBending
        gclsFtgTab.fMaxMembrane2 = mfMaxMembrane2
        gclsFtgTab.fMaxBending2 = mfMaxBending2
        gclsFtgTab.fSecondMem = mfSecondMem
        gclsFtgTab.fSecondBend = mfSecondBend
        gclsFtgTab.fTotaltime = mfTotaltime

        gclsFtgTab.mfMeanStress = mfMeanStress
        gclsFtgTab.mfMembraneStress = mfMembraneStress
        gclsFtgTab.mfBendingStress = mfBendingStress
        gclsFtgTab.mfFiniteWidth = mfFiniteWidth
        gclsFtgTab.mfMbulge = mfMbulge
        gclsFtgTab.mf_KIIntenseRes = mf_KIIntenseRes
        gclsFtgTab.f_Mkm = mf_Mkm
        gclsFtgTab.f_Mkb = mf_Mkb
        gclsFtgTab.mfKIpCalc = mfKIpCalc
        gclsFtgTab.mfKIsCalc = mfKIsCalc
        gclsFtgTab.mfMkmDCalc = mfMkmDCalc
        gclsFracTab.mfMkmDCalc = mfMkmDCalc
        gclsFtgTab.mfMkbDCalc = mfMkbDCalc
        gclsFracTab.mfMkbDCalc = mfMkbDCalc
        gclsFtgTab.mfMkmSCalc = mfMkmSCalc
        gclsFracTab.mfMkmSCalc = mfMkmSCalc
        gclsFtgTab.mfMkbSCalc = mfMkbSCalc
        gclsFracTab.mfMkbSCalc = mfMkbSCalc

        gclsFtgTab.fMkmSurface = mfMkmSurface
        gclsFtgTab.fMkbSurface = mfMkbSurface
        gclsFtgTab.fMkmDeep = mfMkmDeep
        gclsFtgTab.fMkbDeep = mfMkbDeep

        gclsFracTab.fMkmSurface = mfMkmSurface
        gclsFracTab.fMkbSurface = mfMkbSurface
        gclsFracTab.fMkmDeep = mfMkmDeep
        gclsFracTab.fMkbDeep = mfMkbDeep
        gclsFtgTab.f_MtlC2 = mf_MtlC2
        gclsFtgTab.fDeltaKTrans = mfDeltaKTrans
        gclsFtgTab.f_Mtlm2 = mf_Mtlm2

        gclsFtgTab.mfCnt = mfCnt
        gclsFtgTab.mbRunFtgSpmEq = mbRunFtgSpmEq
        gclsFtgTab.iFtgLoop = mlFtgLoop
        gclsFtgTab.mbFtgLoopDlgOpen = mbFtgLoopDlgOpen
        gclsFtgTab.iContinueLoop = miContinueLoop
        gclsFtgTab.mbChckSaveNamed = mbChckSaveNamed
        gclsFtgTab.msFtgFileName = msFtgFileName
    End Sub

    ''' <summary>
    ''' Runs the whole fatigue analysis for nodes mlFtgLoop..miNodeCount. Per node it repeats blocks
    ''' of the spectrum until growth stops, and it can rerun the node with scaled-down frequencies.
    ''' bFtgContinue returns False when the run ends early, fails, or pauses to let the user view a
    ''' case.
    ''' </summary>
    Public Sub FtgCalcs(ByRef bFtgContinue As Boolean)

        Dim b1stFlawFound As Boolean
        Dim Membranef_ap_Retard As Single
        Dim Stage1 As Boolean
        Dim Bendingf_dc_Retard As Single
        Dim UnitConvFact As Single
        Dim BeginSPMIndex As Short
        Dim lLoopCount As Integer
        Dim bScaleMsg As Boolean

        'Input Variables
        Dim CWRatio As Single 'ratio of flaw width (c) to the plate / tube width/diameter (w)

        Try
            ' Per-run flags and retardation state are reset here because all of them are fields
            ' that persist between calls.
            mbMessageShow = False
            bScaleMsg = True
            miGrowth = 0
            mbYSLimit = False ' Flag to show if yield strength warning already given
            miCurrNode = 0

            b1stFlawFound = False
            mfPlasticZoneSz_r1.Clear()
            mfPlasticZoneSz_r2.Clear()
            mfPlasticZoneSz_r1.Add(0)
            mfPlasticZoneSz_r2.Add(0)
            mfCp_Eff(1) = 1        ' Initial variable for BatchRun
            mfCp_Eff(2) = 1        ' Initial variable for BatchRun
            mf_apMaxRtdSURF = 0
            mf_apMaxRtdDEEP = 0
            mf_daRetard(1) = 0   ' Initial variable for BatchRun
            mf_daRetard(2) = 0   ' Initial variable for BatchRun
            mbCalc1stRtdOL = False ' for BatchRun
            mbCalcRtdOL = False ' for BatchRun
            mbRtdCalc = False
            mbRTDInfreqLd = False
            ' The calculation routines read miLoadType, so it is refreshed from the tab's spectrum
            ' type rather than trusting the copy made by SetFtgCalcVars.
            miLoadType = CShort(gclsFtgTab.iSPMType)  ' change the sub var to the class var

            If miUnits = 0 Then  'Set UnitConvFact value
                UnitConvFact = 1
            Else
                UnitConvFact = 0.034748495     'English to metric
            End If

            'If no checking of the threshold is desired no need to waste time on subroutine
            If miThreshCalc = 0 Then
                mfDKThreshold = mfManualThresh * UnitConvFact
            Else
                'DKThreshold value will be determined later
                'in FlawSurface, FlawEmbed, or FlawThrough or called from checkThreshold
                mfDKThreshold = 1
            End If

            ' A Cancel in the stress-case dialog ends the run before any growth is computed.
            If Not CheckContinueLoop() Then
                bFtgContinue = False
                Exit Sub
            End If
            ' Load ranges are converted before the node loop so a continuous multi-node run
            ' converts them only once.
            ConvLoadVals()

            ' Starting at mlFtgLoop lets a paused view-each-case run resume with the next node.
            For miCurrNode = mlFtgLoop To miNodeCount
                'miCurrNode is now the global vartible for the current node - for SIF array ordering.

                Stage1 = True
                mf_ap_Retard(1) = 0  'Set membrane stress and  retardation zone length to zero
                mf_ap_Retard(2) = 0

                mfCp_Eff(1) = 1       'Set Cp effective to unity for bending and membrane stress
                mfCp_Eff(2) = 1

                ' A False return from PreFtgChksAndSets leaves FtgCalcs entirely, so nothing is
                ' saved for this node.
                While Stage1
                    If Not PreFtgChksAndSets(bFtgContinue, lLoopCount, CWRatio) Then Exit Sub 'exit if bFtgContinue is false

                    Dim bExitWhile As Boolean = False
                    Dim bContinue As Boolean
                    ' Each pass applies one full block of the load spectrum and appends its steps
                    ' to the lists.
                    While bFtgContinue
                        lLoopCount = lLoopCount + 1
                        Dim r As Single
                        'now setup alLife(Cnt) = alLife(Cnt-1) + totaltime for while loop
                        r = mf_alLife(CInt(mfCnt - 1))
                        mf_alLife(CInt(mfCnt)) = r + mfTotaltime
                        GetNumSpm()
                        ' Adds the extreme load range when this block's time window contains the
                        ' next extreme-load time.
                        If mbExtremeLd Then CheckPressureTest1()
                        SetQYLoop(BeginSPMIndex)
                        ' CalcCrackGrowth returns False only when the user rejects stresses above
                        ' yield, and that ends the run.
                        If Not CalcCrackGrowth(bFtgContinue, bExitWhile, Membranef_ap_Retard, Bendingf_dc_Retard, CWRatio) Then
                            Exit Sub
                        Else
                            ' bExitWhile means a correction, SIF or growth step failed or hit a
                            ' limit, so the node stops growing and moves on to the scale-down
                            ' check.
                            If bExitWhile Then Exit While
                            If bFtgContinue Then
                                If CheckNoGrowth(lLoopCount, bFtgContinue) Then Exit While
                                If Not bFtgContinue Then Exit Sub

                                miGrowth = 0  'BatchRun variable. miGrowth represents total number of runs not nonzero fatigue.

                                'If the last case was an extreme load then after growth subtract the last spm
                                'correct the number of spms

                                If Not mbRunFtgSpmEq And mbExtremeLd Then CheckPressureTest2()

                                'Load imposed lifetime check
                                If FTGCheckLife() Then Exit While

                                'Checks to see if the total number of spm loops or the quick year depth has been met
                                If (mbRunFtgSpmEq And Not mbQYC) Or (mbRunFtgSpmEq And mbQYC And mdSpeca1 <= md_alaDepth(CInt(mfCnt - 1))) Then

                                    bFtgContinue = False
                                End If

                            End If
                        End If
                    End While
                    ' Fewer than 21 completed blocks makes FTGCheckScaleDown scale the frequencies
                    ' down and ask for this node to be rerun from the initial flaw.
                    bContinue = FTGCheckScaleDown(lLoopCount, bScaleMsg)
                    If Not bContinue Then
                        Stage1 = False
                    End If
                End While

                ' Steps mfCnt back so the last entry reported lies within the geometry limit.
                IndexCorrection()

                ResetEmbedtoSurfaceFlaw()

                ' True means there was nothing to save or the run pauses so the user can view this
                ' case. FtgCalcs then returns with bFtgContinue False, and mlFtgLoop already
                ' points at the next node.
                If FTGSetAndSave(b1stFlawFound) Then
                    bFtgContinue = False
                    Exit Sub 'This exit sub is the exit of the node loop
                Else
                    bFtgContinue = True 'There results NOT saved
                    Stage1 = True
                End If
                ' The lists are kept after the last node so SaveFtgFinal can still read the final
                ' growth history.
                If miCurrNode <> miNodeCount Then
                    mf_alCycles.Clear()
                    md_alaDepth.Clear()
                    md_alcLength.Clear()
                    mf_alLife.Clear()
                    mf_alSIF1.Clear()
                    mf_alSIF2.Clear()
                End If
            Next
            SaveFtgFinal()
            ' The SCF weld form is closed only when non-unit factors were used, which is the only
            ' case in which CommonFTGCalcs would have updated it.
            If mbFtgSCF And miFlawLocation = 3 Then
                If mfMkmSurface <> 1 Or mfMkmDeep <> 1 Or mfMkbSurface <> 1 Or mfMkbDeep <> 1 Then
                    frmSCFWeld.Close()
                End If
            End If
        Catch exc As Exception
            ' Any unexpected error resets the run button and mlFtgLoop so the next click starts
            ' again at node 1.
            If Not gbBatchmode Then
                MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & _
                 vbCrLf & "Please check Values and retry Running Crack Initiation and Growth.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            frmMain.cmdFtgRun.Text = "Run Analysis"
            mlFtgLoop = 1
            bFtgContinue = False
        End Try
    End Sub

    ''' <summary>
    ''' Radii are in SI units: for example, diameter 0.5 and thickness 0.02 give an inner radius of
    ''' 0.23 and an outer radius of 0.25.
    ''' </summary>
    Public Sub GetRadii(ByRef fInnerRad As Single, ByRef fOuterRad As Single)
        'To calculate inner and outer radius

        Dim fDia As Single ' pipe diameter in meters
        Dim fThick As Single ' wall thickness in meters

        fDia = mfPipeDForm * gfDispToSILinear
        fThick = mfWallThickForm * gfDispToSILinear
        fInnerRad = (fDia / 2) - fThick
        fOuterRad = fDia / 2

    End Sub

    ''' <summary>
    ''' Converts a pressure to membrane stress. Thin-wall cylinders use P D / (2 t), halved for
    ''' circumferential flaws. Thick-wall cylinders use P ri^2 / (ro^2 - ri^2), times 1 + ro^2 / r^2
    ''' for axial flaws, with r the loaded surface. Both forms divide by 1000. A zero divisor leaves
    ''' fMem unchanged.
    ''' </summary>
    Public Sub PressureStress(ByVal fOuterRad As Single, ByVal fInnerRad As Single, ByVal fPressure As Single, _
                                ByRef fMem As Single)
        ' Convert pressure to membrane stress
        Dim fDia As Single
        Dim fThick As Single

        fDia = mfPipeDForm * gfDispToSILinear
        fThick = mfWallThickForm * gfDispToSILinear

        If miCSThinThickWall = 1 Then
            If fThick <> 0 Then
                ' For example, P = 1000, D = 0.5 and t = 0.02 give 1000 * 0.5 / (0.04 * 1000) =
                ' 12.5, or 6.25 for a circumferential flaw.
                fMem = (fPressure * fDia) / (2 * fThick * 1000)

                If miFlawOrientation = 2 Then
                    fMem = fMem / 2
                End If
            Else
                If Not gbBatchmode Then
                    MsgBox("Stress Calculation Error - Wall thickness- Divide by 0")
                    Exit Sub
                End If
            End If
        Else
            If fDia <> 0 Then
                Dim fRad As Single
                Dim fPhi As Single
                ' The radius factor only applies to axial flaws; circumferential flaws keep a
                ' factor of 1. The radius is the inner one when the load is on the inside
                ' (miCSINOUT = 1), and the outer one otherwise.
                If miFlawOrientation = 1 Then
                    If miCSINOUT = 1 Then
                        fRad = fInnerRad
                    Else
                        fRad = fOuterRad
                    End If
                    fPhi = (1 + (fOuterRad ^ 2 / fRad ^ 2))
                Else
                    fPhi = 1
                End If
                fMem = (fPressure * fInnerRad ^ 2) / (fOuterRad ^ 2 - fInnerRad ^ 2) * fPhi / 1000
            Else
                If Not gbBatchmode Then
                    MsgBox("Stress Calculation Error - Pipe Diameter - Divide by 0")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns the mean load into a mean membrane stress according to the spectrum type (pressure,
    ''' stress, force or moment). All of the result goes to membrane, so mean bending is set to 0.
    ''' </summary>
    Public Sub ConvertLoadtoStress()

        Dim fOuterRad As Single 'Radius variables only used in pressure stress case
        Dim fInnerRad As Single
        Dim fWidth As Single
        Dim fAreaCS As Single
        Dim fTemp As Single
        Dim fLoad As Single

        fWidth = mfPlateWidthForm * gfDispToSILinear
        fTemp = mfWallThickForm * gfDispToSILinear

        If miSPMType = 0 Then 'pressure
            fLoad = mfMeanLoad

            GetRadii(fInnerRad, fOuterRad)

            Dim fStressTemp As Single

            PressureStress(fOuterRad, fInnerRad, fLoad, fStressTemp)
            mfMeanMembrane = fStressTemp
        ElseIf miSPMType = 1 Then 'stress given
            mfMeanMembrane = mfMeanLoad
        ElseIf miSPMType = 2 Then    'load
            If miSectionType = 1 Then 'cylinder
                GetRadii(fInnerRad, fOuterRad)

                ' For an axial force the cross-section is the annulus area pi (ro^2 - ri^2) for a
                ' cylinder, or t W for a plate.
                fAreaCS = 3.14159 * (fOuterRad ^ 2 - fInnerRad ^ 2)
            Else        'plate
                fAreaCS = fTemp * fWidth
            End If
            mfMeanMembrane = mfMeanLoad / fAreaCS
        ElseIf miSPMType = 3 Then 'moment
            If miSectionType = 1 Then 'cylinder
                GetRadii(fInnerRad, fOuterRad)

                ' A moment on a cylinder uses pi r^3 t at the mean radius r and divides M r by it.
                ' A plate uses W t^3 / 12 and M (t / 2). For example, W = 0.1, t = 0.01 and M = 10
                ' give 8.33e-9 and a stress of 6e6.
                fAreaCS = 3.14159 * ((fOuterRad + fInnerRad) / 2) ^ 3 * fTemp
                mfMeanMembrane = mfMeanLoad * ((fOuterRad + fInnerRad) / 2) / fAreaCS
            Else
                fAreaCS = fWidth * fTemp ^ 3 / 12
                mfMeanMembrane = mfMeanLoad * (fTemp / 2) / fAreaCS
            End If
        End If
        mfMeanBending = 0

    End Sub

    ''' <summary>
    ''' Asks how to step through several stress cases, once per run (mbFtgLoopDlgOpen). Yes sets 0
    ''' (view each), No sets 1 (continuous), and Cancel sets 2, clears the fracture results and
    ''' returns False. A single case always uses 0.
    ''' </summary>
    Private Function CheckContinueLoop() As Boolean

        Dim MsgResp As Short
        Dim bFtgContinue As Boolean = True

        'mlFtgLoop contains the current array location (index) for the forces.
        If miNodeCount > 1 And Not mbFtgLoopDlgOpen Then
            MsgResp = MessageBox.Show("If you would like to view and chart each case, click Yes." & vbCrLf & _
                   "If you would like to calculate all cases continuously, click No.", "View Stress Cases", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)

            If MsgResp = DialogResult.Yes Then
                miContinueLoop = 0
            ElseIf MsgResp = DialogResult.No Then
                miContinueLoop = 1
            Else
                miContinueLoop = 2
                gclsFracTab.ResetFracTabResults()
                gclsFracTab.ResetFracChart()
            End If
            mbFtgLoopDlgOpen = True
        Else
            miContinueLoop = 0
        End If

        If miContinueLoop = 2 Then  'if miContinueLoop = 2 then total Cancel
            frmMain.cmdFtgRun.Text = "Run Analysis"
            mlFtgLoop = 1
            bFtgContinue = False
        End If

        Return bFtgContinue
    End Function

    ''' <summary>
    ''' Converts user-entered load ranges (iSpmDefn = 2) to working units with a factor chosen by
    ''' load type, 1 in metric. Index 0 of the rebuilt mfPrange stays 0, and file spectra are left
    ''' as they are.
    ''' </summary>
    Private Sub ConvLoadVals()
        Dim iSize As Short
        Dim fUnitCorrectionFactor As Single
        'Separated from the case loop because for a 'Continuous' loop this sub is only called once.
        If miUnits = 0 Then
            fUnitCorrectionFactor = 1
        ElseIf miSPMType = 0 Then   'pressure
            fUnitCorrectionFactor = PSI_KPA
            mfStressConvFact = 1
        ElseIf miSPMType = 1 Then   'stress
            fUnitCorrectionFactor = PSI_MPA
            mfStressConvFact = 1
        ElseIf miSPMType = 2 Then   'load
            fUnitCorrectionFactor = LBF_N
            mfStressConvFact = PSI_MPA / fUnitCorrectionFactor
        ElseIf miSPMType = 3 Then 'moment
            fUnitCorrectionFactor = LBFIN_NMM
            mfStressConvFact = PSI_MPA / fUnitCorrectionFactor
        End If

        If miSpmDefn = 2 Then
            iSize = mfPrangeForm.GetUpperBound(0)    ' number of STRESS/PRESS elements
            ReDim mfPrange(iSize)
            Dim iCount1 As Short
            For iCount1 = 1 To iSize
                mfPrange(iCount1) = mfPrangeForm(iCount1) * fUnitCorrectionFactor

            Next
        End If

    End Sub

    ''' <summary>
    ''' Prepares one node before its growth loop: it reseeds the lists, sets the initial ratios,
    ''' selects the node's stresses and checks geometry. It returns False only when Check_a2c fails,
    ''' or when an edge flaw fails the limit check; other limit failures leave bFtgContinue False
    ''' with a True return.
    ''' </summary>
    Private Function PreFtgChksAndSets(ByRef bFtgContinue As Boolean, ByRef lLoopCount As Integer, ByRef fCWRatio As Single) As Boolean
        'Reset Embedded flaw k.m, k.t.m, and k.t.b values if these atypical
        'factors were modified with the stress module
        Dim fDummy As Single
        PreFtgChksAndSets = True
        Cursor.Current = Cursors.WaitCursor
        bFtgContinue = True  'If member FtgContinue is set to false in ChkContinue, then the loop will be terminated
        miEmbedSurfIndex = 0
        'Clear mf_KIstressIntense values from previous node loop
        ReDim mf_KIstressIntense(2)

        'If weld is being analysed then set to new SCF's
        If mbFtgSCF Then
            mfMkmSurface = mfMkmSurfaceform
            mfMkbSurface = mfMkbSurfaceform
            mfMkmDeep = mfMkmDeepform
            mfMkbDeep = mfMkbDeepform
        End If

        Dim fThick As Single
        Dim fWidth As Single

        fThick = mfWallThickForm * gfDispToSILinear
        fWidth = mfPlateWidthForm * gfDispToSILinear
        md_alaDepth.Clear()
        md_alcLength.Clear()
        ' Indices 0, 1 and 2 are created: 0 is the placeholder, 1 the initial flaw, and 2 the slot
        ' the first step writes.
        For i As Integer = 0 To 2
            md_alaDepth.Add(0)
            md_alcLength.Add(0)
            mf_alCycles.Add(0)
            mf_alLife.Add(0)
            mf_alSIF1.Add(0)
            mf_alSIF2.Add(0)
        Next
        md_alaDepth(1) = mf_a_depth * gfDispToSILinear
        md_alcLength(1) = mf_c_length * gfDispToSILinear
        mfFlawDepthLp = mf_Geo_L_p_Form * gfDispToSILinear
        ' Ratios come from the initial flaw. A zero thickness or length stops the node before any
        ' division.
        If fThick <> 0 And md_alcLength(1) <> 0 Then
            mf_atRatio = md_alaDepth(1) / fThick 'Original variable for checking geometry
            mf_acRatio = md_alaDepth(1) / md_alcLength(1)
        Else
            If Not gbBatchmode Then
                MessageBox.Show("Fatigue Module - wall thickness or flaw length - Divide by 0", _
                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            Cursor.Current = Cursors.Arrow
            bFtgContinue = False
        End If

        If bFtgContinue Then
            mfCnt = 2 'Specify pointer for 1D array lists
            mf_alLife(1) = 0 ' reset for node loop

            mfMultiExtremeTime = mfExtremeTime

            lLoopCount = 0

            ' fCWRatio is 2c / W; for example, c = 0.01 and W = 0.2 give 0.1. A zero width uses
            ' 2000 only to avoid dividing by zero.
            If fWidth <> 0 Then
                fCWRatio = 2 * md_alcLength(CInt(mfCnt - 1)) / fWidth
            Else
                fCWRatio = 2 * md_alcLength(CInt(mfCnt - 1)) / 2000  'merely to prevent divide by zero and not to mean anything
            End If
            If fThick <> 0 Then
                mf_atRatio = md_alaDepth(CInt(mfCnt - 1)) / fThick
            Else
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then
                        MessageBox.Show("Fatigue module - thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    bFtgContinue = False
                End If
            End If
        End If

        If bFtgContinue Then
            ' Embedded flaws measure depth against the effective thickness mf_teff.
            If miFlawType = 3 Then mf_ateff = md_alaDepth(CInt(mfCnt - 1)) / mf_teff
            SetStressVars()

            'Check values of a on a/2c and c on t or c on L for whether sub routine equations are undefined.
            bFtgContinue = Check_a2c(fDummy)
            If Not bFtgContinue Then PreFtgChksAndSets = False
        End If
        ' The limit check runs only when the earlier checks in this routine passed.
        bFtgContinue = bFtgContinue AndAlso FtgLmtChk(fCWRatio)
        ' An edge flaw must return False here: the edge-flaw branch of FTGCheckScaleDown does not
        ' require lLoopCount > 0, so with lLoopCount = 0 it would keep rescaling and re-entering
        ' this routine.
        If miFlawType = 4 And Not bFtgContinue Then
            PreFtgChksAndSets = False 'Don't continue if edge flaw has length a greater than the limit.
        End If

    End Function

    ''' <summary>
    ''' Picks the stresses for the current node. Imported distributions (miStressDefn = 1) read the
    ''' per-node arrays, with the partial safety factor applied to the maximum stresses for fracture
    ''' forms 0 and 3. On the fatigue tab without the DK check, means and secondary stresses are
    ''' zeroed.
    ''' </summary>
    Public Sub SetStressVars()

        If miStressDefn = 1 Then
            mfMeanMembrane = mfMeanMem(miCurrNode)
            mfMeanBending = mfMeanBend(miCurrNode)
            mfMaxMembrane = mfMeanMem(miCurrNode)
            mfMaxBending = mfMeanBend(miCurrNode)

            mfMaxMembrane2 = mfMtf(miCurrNode) 'ends of cycle (upper reversal)
            mfMaxBending2 = mfBtf(miCurrNode)
            mfMembraneFunc = mfMtf(miCurrNode)
            mfBendingFunc = mfBtf(miCurrNode)
            mfSecondMem = mfSMem(miCurrNode) 'ends of cycle (lower reversal )
            mfSecondBend = mfSBend(miCurrNode)
            If (giFracForm = 0 Or giFracForm = 3) And mbPSF Then
                mfMaxMembrane = mfMaxMembrane * mfPSFStress
                mfMaxBending = mfMaxBending * mfPSFStress
            End If

        ElseIf frmMain.tabFlawCheck.SelectedIndex = 1 And miChkDK = 0 And Not mbRetard Then

            mfMeanMembrane = 0
            mfMeanBending = 0
            mfSecondMem = 0  ' only reason for sequence of reassignments to zero is because of fracture option
            mfSecondBend = 0
        ElseIf frmMain.tabFlawCheck.SelectedIndex = 1 And miChkDK = 0 Then
            mfSecondMem = 0  ' only reason for sequence of reassignments to zero is because of fracture option
            mfSecondBend = 0
        End If
        ' Embedded-flaw pre-compression uses 1.5 ktm Sm + ktb (Sb + (km - 1) Sm). With all factors
        ' 1, Sm = 100 and Sb = 50, the result is 150 + 50 = 200.
        If giFracForm = 5 Then      'For embedded flaw pre-compression only.
            'mf_ktb is Kc fatigue variable and Kc fracture variable.
            'mf_ktm is Kc fatigue variable and Kc fracture variable
            'mfStressAppK used in Embedded flaw fracture case
            mfStressAppK = 1.5 * (mf_ktm * mfMaxMembrane) + (mf_ktb * (mfMaxBending + ((mf_km - 1) * mfMaxMembrane)))

        End If
    End Sub

    ''' <summary>
    ''' Checks the initial flaw's a/2c, always from index 1, and returns the a/t limit in f_attemp.
    ''' For a/2c &lt;= 0.1 the limit is 1.25 (a/c + 0.6) for surface flaws and 0.625 (a/c + 0.6) for
    ''' embedded flaws; otherwise it is 1, or 1.1 for other flaw types. For example, a/c = 0.1 gives
    ''' a surface limit of 0.875.
    ''' </summary>
    Public Function Check_a2c(ByRef f_attemp As Single) As Boolean
        Dim a As Single 'current a/2c

        a = mf_atRatio
        ' Check is the length fine.
        Check_a2c = True
        If md_alcLength(1) <> 0 Then
            a = md_alaDepth(1) / (md_alcLength(1) * 2)
            ' Batch selection 4 keeps the a/c ratio supplied by the batch run.
            If Not gbBatchmode Or (gbBatchmode And miBatchSelect <> 4) Then
                mf_acRatio = md_alaDepth(1) / md_alcLength(1)
            End If
        Else
            If Not gbBatchmode Then
                MessageBox.Show("Fatigue Module - flaw length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Check_a2c = False
            Exit Function
        End If
        If miFlawType = 1 Or miFlawType = 3 Then    'surface flaw type
            If a < 0 Or a > 1 Then
                If Not gbBatchmode Then
                    MessageBox.Show("Flaw Size Error, Please review geometrical parameters to ensure 0 < {a/2c} < 1", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
                Check_a2c = False
                Exit Function
            ElseIf a >= 0 And a <= 0.1 Then
                If miFlawType = 1 Then f_attemp = 1.25 * (mf_acRatio + 0.6)
                If miFlawType = 3 Then f_attemp = 0.625 * (mf_acRatio + 0.6)
            Else
                f_attemp = 1
            End If 'Compare the equation limit with the actual values in the form
            ' The ratio limit is enforced only interactively. Embedded flaws compare mf_ateff,
            ' which PreFtgChksAndSets set just before.
            If Not gbBatchmode Then 'Ignore restrictions on geometry for Batch
                If (miFlawType = 1 And mf_atRatio >= f_attemp) Or (miFlawType = 3 And mf_ateff >= f_attemp) Then
                    Check_a2c = False
                    MessageBox.Show("Flaw size ratio error, see Help: Analysis Conditions", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Else 'Set the variable in the other case
            f_attemp = 1.1

        End If

    End Function

    ''' <summary>
    ''' Passes while the governing ratio is below mfGeoLimit: a/t for surface flaws, 2a/t for
    ''' embedded flaws (whose a is half the through-thickness size), 2c/W for through-wall flaws and
    ''' c/W for edge flaws. For example, a limit of 0.8 and a/t = 0.85 fails.
    ''' </summary>
    Public Function FtgLmtChk(ByVal fCWRatio As Single) As Boolean

        Dim a As Single

        FtgLmtChk = True
        'fCWRatio is the ratio of the crack length to the width of the plate.
        'Must check both the a / t ratio and the c / W ratio

        'a / t ratio
        a = mf_atRatio

        If (miFlawType = 1 And a < mfGeoLimit) Or _
                 (miFlawType = 3 And (2 * a < mfGeoLimit)) Or _
                 (miFlawType = 2 And fCWRatio < mfGeoLimit) Or _
                 (miFlawType = 4 And fCWRatio / 2 < mfGeoLimit) Then
            FtgLmtChk = True
        Else
            FtgLmtChk = False
        End If

    End Function

    ''' <summary>
    ''' Because index 0 is unused, the upper bound equals the number of load ranges.
    ''' </summary>
    Private Sub GetNumSpm()
        'SET THE NUMBER OF SPM
        If miSpmDefn = 2 Then  'User defined load spectra
            miNumSpm = mfPrange.GetUpperBound(0)
        Else                'SpmFile
            miNumSpm = mfSpmFilePRange.GetUpperBound(0)
        End If

    End Sub
    ''' <summary>
    ''' Appends the extreme load as an extra range when the block's time window, current life ± half
    ''' a block in years, contains mfMultiExtremeTime. For example, 1095 days with mfTotaltime 365
    ''' gives 2.5..3.5 years, so an extreme time of 3 is added.
    ''' </summary>
    Public Sub CheckPressureTest1()
        Dim fConvFact As Single

        If (((mf_alLife(CInt(mfCnt)) / 365) - (mfTotaltime / 365 / 2)) < mfMultiExtremeTime) And _
            ((mf_alLife(CInt(mfCnt)) / 365) + (mfTotaltime / 365 / 2) >= mfMultiExtremeTime) Then
            miNumSpm = miNumSpm + 1
            ReDim Preserve mfPrange(miNumSpm)
            ReDim Preserve mfFreq(miNumSpm)
            ' The extreme value is entered in form units and converted with the factor for the
            ' spectrum type.
            If miSPMType = 0 Then
                fConvFact = gfDispToSIPress
            ElseIf miSPMType = 1 Then 'stress given
                fConvFact = gfDispToSIStress
            ElseIf miSPMType = 2 Then 'load
                fConvFact = gfDispToSIForce
            ElseIf miSPMType = 3 Then 'moment
                fConvFact = gfDispToSIMoment
            End If

            mfPrange(miNumSpm) = mfExtremePrangeForm * fConvFact
            mfFreq(miNumSpm) = mfExtremeFreq

            ' With retardation on, the extreme load is marked as an overload so CommonFTGCalcs
            ' computes retardation zones from it.
            If mbRetard Then
                mbCalc1stRtdOL = True
                mbCalcRtdOL = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' In guaranteed-growth mode a zero first range moves the start to index 2, and a zero last
    ''' range is dropped by lowering miNumSpm; otherwise the start is 1.
    ''' </summary>
    Private Sub SetQYLoop(ByRef iBeginLoop As Short)

        If mbRunFtgSpmEq = True Then   'Guaranteed Fatigue Growth Condition
            If mfPrange(1) <> 0 Then
                iBeginLoop = 1
            Else
                iBeginLoop = 2
                If mfPrange(miNumSpm) = 0 Then miNumSpm = miNumSpm - 1

            End If
        Else
            iBeginLoop = 1
        End If
    End Sub

    ''' <summary>
    ''' Applies each load range of one block in the chosen order. A zero range or a failed step
    ''' stops the block through bFtgContinue. It returns False only when the user rejects stresses
    ''' above yield.
    ''' </summary>
    Private Function CalcCrackGrowth(ByRef bFtgContinue As Boolean, ByRef bExitWhile As Boolean, ByRef f_da As Single, ByRef f_dc As Single, ByRef fCWRatio As Single) As Boolean
        Dim bCalcCrackGrowth As Boolean = True
        Dim iSpmOrder(0) As Short
        GetSpmOrder(iSpmOrder)
        'Inherent in this loop is that the number of stress instances per year will be determined
        'when checking for growth or the existence of a pressure range.
        'The number of spm loops is then calculated and determined by the inputed spm list.

        For iSpmLoop As Integer = 1 To miNumSpm
            ' A zero range stops the block, and a False left by CommonFTGCalcs is caught here on
            ' the next range.
            If mfPrange(iSpmOrder(iSpmLoop)) = 0 Then bFtgContinue = False
            If Not bFtgContinue Then Exit For 'exit FOR if bFtgContinue is false
            FTGSetStresses(iSpmOrder(iSpmLoop))
            'Calculate the tensile stress based on pressure and tube diameter and wall thickness
            bFtgContinue = FTGCheckStressToYs()
            If Not bFtgContinue Then
                bCalcCrackGrowth = False
                Exit For
            Else
                'Following subs if Extreme Max Load less than yield or mbYSLimit is set to true in FTGCheckStressToYs
                CommonFTGCalcs(False, bFtgContinue, bExitWhile, f_da, f_dc, fCWRatio, mfFreq, iSpmOrder(iSpmLoop))

                ' Any growth above 1e-30 in either direction counts toward miGrowth.
                If f_da > 1.0E-30 Or f_dc > 1.0E-30 Then
                    miGrowth += 1
                End If
            End If
        Next
        Return bCalcCrackGrowth
    End Function
    ''' <summary>
    ''' Fills indices 1..miNumSpm with either the identity order or a random permutation from
    ''' RandomNumbers; index 0 is unused.
    ''' </summary>
    Public Sub GetSpmOrder(ByRef iSpmOrder() As Short)
        Dim iSpmLoop As Short
        ReDim iSpmOrder(miNumSpm)
        Dim iTemp(miNumSpm) As Object
        If mbFtgRdmSpm Then
            iTemp = RandomNumbers(miNumSpm, 1, miNumSpm, True)
            For iSpmLoop = 1 To miNumSpm
                iSpmOrder(iSpmLoop) = iTemp(iSpmLoop)
            Next iSpmLoop
        Else
            For iSpmLoop = 1 To miNumSpm
                iSpmOrder(iSpmLoop) = iSpmLoop
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds a collection of iLower..iUpper and draws iHowMany entries, removing each one drawn
    ''' when bUnique is set. It returns "" when too many are requested or on error. The draw passes
    ''' (0, Count + 1), so RandomNumber computes Int(Count + 1 - Count * Rnd()); for example, Count
    ''' = 4 and Rnd() = 0.5 give index 3.
    ''' </summary>
    Public Function RandomNumbers(ByVal iUpper As Short, Optional ByVal iLower As Short = 1, Optional ByVal iHowMany As Short = 1, Optional ByVal bUnique As Boolean = True) As Object
        ' PURPOSE: Generate an array, or single instance of, random numbers
        ' INPUT:    iUpper  - Upper bound of random numbers to generate
        '           iLower  - Lower bound of random numbers to generate
        '           iHowMany- Number of random numbers to generate
        ' bUnique - Determine whether random numbers must be unique
        ' OUTPUT:   Array of random numbers
        ' NOTE:   Unique random numbers are not well suited to very large ranges,
        '           especially when a large list is to be generated
        Dim iCount As Short      ' Loop counter
        Dim iTemp As Short       ' Temp number container
        Dim varReturn() As Object  ' Number or numbers to be returned

        Try
            ' Validate iHowMany is within our range
            If iHowMany > (iUpper + 1 - (iLower - 1)) Then
                RandomNumbers = ""
                Exit Function
            End If

            ' Dimension the return value
            ReDim varReturn(iHowMany)

            ' Building an array of possible numbers
            With m_colNumbers
                For iCount = iLower To iUpper
                    .Add(iCount)
                Next
                ' Generate iHowMany random numbers
                For iCount = 0 To iHowMany - 1
                    ' Grab one of our remaining random numbers
                    iTemp = RandomNumber(0, CShort(m_colNumbers.Count + 1))
                    varReturn(iCount + 1) = m_colNumbers.Item(iTemp)
                    ' If random number should be unique, remove it from our collection.
                    ' Note: Collections are 1-based, so adjust the index accordingly.
                    If bUnique Then
                        m_colNumbers.Remove(iTemp)
                    End If
                Next
            End With
            RandomNumbers = varReturn
        Catch ex As Exception
            RandomNumbers = ""
        End Try
    End Function

    ''' <summary>
    ''' Reseeds Rnd from clsRndNumGen on every call, then scales Rnd() into the span given by the
    ''' two arguments and truncates with Int.
    ''' </summary>
    Public Function RandomNumber(ByVal iUpper As Short, ByVal iLower As Short) As Short
        Dim gnRandomNumbers As New clsRndNumGen
        Dim dblRandomNumber1 As Double
        With gnRandomNumbers
            dblRandomNumber1 = .NumLessThan1(1000) * 100 'used in seed
        End With
        ' Randomize seeds the Rnd Function
        Randomize(dblRandomNumber1)

        RandomNumber = CShort(Int((iUpper - iLower + 1) * Rnd() + iLower))

        ' Note the use of Int -- see VB reference for Int and Fix

    End Function
    ''' <summary>
    ''' The mean stress is the sum of mean and secondary stresses. The ranges are the membrane and
    ''' bending functions times the load range. For pressure input they are divided by 1000, so a
    ''' range of 10000 with function 1 gives 10.
    ''' </summary>
    Private Sub FTGSetStresses(ByVal lIndex As Integer)
        'Sets the cyclic membrane and bending stress amplitude
        mfMeanStress = mfMeanMembrane + mfMeanBending + mfSecondMem + mfSecondBend
        mfMembraneStress = mfMembraneFunc * mfPrange(lIndex)
        mfBendingStress = mfBendingFunc * mfPrange(lIndex)

        If miLoadType = 0 Then  'kPA Input.
            mfMembraneStress = mfMembraneStress / 1000
            mfBendingStress = mfBendingStress / 1000
        End If
    End Sub

    ''' <summary>
    ''' Outside guaranteed-growth mode, a block with no growth sets lLoopCount to 21 so
    ''' FTGCheckScaleDown will not rescale. On the first node it stops the run; on later nodes it
    ''' returns True so only this node's loop ends.
    ''' </summary>
    Private Function CheckNoGrowth(ByRef lLoopCount As Integer, ByRef bFtgContinue As Boolean) As Boolean
        CheckNoGrowth = False
        If miGrowth = 0 And Not mbRunFtgSpmEq Then
            If Not gbBatchmode Then MsgBox(" The current loading spectrum does not cause fatigue growth." & Chr(13) & _
                " Increase its severity to grow the flaw.")
            lLoopCount = 21
            If miCurrNode > 1 Then
                CheckNoGrowth = True
            Else
                bFtgContinue = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Removes the extreme range appended by CheckPressureTest1 in the same window, advances the
    ''' next extreme time by one interval (for example, 3 to 6 years), and clears the overload
    ''' flags.
    ''' </summary>
    Public Sub CheckPressureTest2()
        'BatchQY variables
        Dim LoadTime1 As Single
        Dim LoadTime2 As Single
        LoadTime1 = (mf_alLife(CInt(mfCnt)) / 365) - (mfTotaltime / 365 / 2)
        LoadTime2 = (mf_alLife(CInt(mfCnt)) / 365) + (mfTotaltime / 365 / 2)

        If (LoadTime1 < mfMultiExtremeTime) And (LoadTime2 >= mfMultiExtremeTime) Then 'Remove the extreme load after it was applied.
            miNumSpm = miNumSpm - 1
            ReDim Preserve mfPrange(miNumSpm)
            ReDim Preserve mfFreq(miNumSpm)
            mfMultiExtremeTime = mfMultiExtremeTime + mfExtremeTime
            mbCalcRtdOL = False
            mbRTDInfreqLd = False
        End If
    End Sub

    ''' <summary>
    ''' Life is in days, so a limit of 40 years compares against 14600. The message appears only
    ''' when viewing each case, and the True return ends the node's block loop.
    ''' </summary>
    Private Function FTGCheckLife() As Boolean
        FTGCheckLife = False

        If mf_alLife(CInt(mfCnt)) >= ((mfTimeLimit * 365)) And Not mbRunFtgSpmEq Then

            If miContinueLoop = 0 Then
                If Not gbBatchmode Then
                    MessageBox.Show("Fatigue Life Greater than " & CStr(mfTimeLimit) & " years.", _
                           "Time Limit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            FTGCheckLife = True   ' exit the Stage2 do loop, go to next flaw depth a
        End If
    End Function

    ''' <summary>
    ''' Compares the sum of the stress ranges with yield strength. It asks once per run,
    ''' interactively only, and a Yes (result 6) sets mbYSLimit. A No returns False, while batch and
    ''' guaranteed-growth runs are never stopped here.
    ''' </summary>
    Private Function FTGCheckStressToYs() As Boolean
        Dim bFTGCheckStressToYs As Boolean = True
        'Calculate the tensile stress based on pressure and tube diameter and wall thickness
        Dim iAns As Short
        If ((mfMembraneStress + mfBendingStress) * gfDispToSIStress) > (mfYs * gfDispToSIStress) _
                                                                     And (Not mbYSLimit) _
                                                                     And (Not mbRunFtgSpmEq) Then
            Dim sUnit As String
            Dim fConvFact As Single
            Dim fMemStrMPA As Single, fBendStrMPA As Single
            If miUnits = 0 Then
                sUnit = " MPa"
            Else
                sUnit = " psi"
            End If
            fConvFact = gfDispToSIStress
            fMemStrMPA = mfMembraneStress / fConvFact
            fBendStrMPA = mfBendingStress / fConvFact

            If Not gbBatchmode Then
                iAns = MessageBox.Show("The defined stresses EXCEED the material yield strength (" _
               & CStr(Math.Round(mfYs, 0)) & sUnit & ")" & Chr(13) & "And the FlawCheck formulations are only valid for linear elastic fracture mechanics." _
             & Chr(13) & Chr(13) & "Membrane Stress = " & CStr(Math.Round(fMemStrMPA, 1)) & sUnit & Chr(13) & "Bending Stress = " _
             & CStr(Math.Round(fBendStrMPA, 0)) & sUnit & Chr(13) & Chr(13) & "Are these stresses are acceptable?", "Material Yield Limit Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If iAns = 6 Then ' User click YES button
                    mbYSLimit = True
                Else
                    bFTGCheckStressToYs = False
                    Cursor.Current = Cursors.Arrow
                End If
            End If ' If Not gbBatchmode Then
        End If
        Return bFTGCheckStressToYs
    End Function

    ''' <summary>
    ''' Runs one load range through one growth step in a fixed order: corrections, weld SCFs, SIFs,
    ''' retardation, growth rates, saving the new entry, the effective-depth update and extending
    ''' the lists. bExitWhile latches the first failure so later stages are skipped.
    ''' </summary>
    Public Sub CommonFTGCalcs(ByVal bBatch As Boolean, ByRef bFtgContinue As Boolean, ByRef bExitWhile As Boolean, ByRef f_da As Single, ByRef f_dc As Single, ByRef fCWRatio As Single, ByRef fFreq() As Single, ByVal lLoop As Integer)

        'Here are comon calculations performed by both the batch and interactive runs.

        bFtgContinue = FtgCorrection()  'Perform prior to flaw-type calculation because mfFiniteWidth values are used.

        If Not bFtgContinue Then bExitWhile = True
        mf_KIstressIntense(1) = 0      'reset for each load loop
        mf_KIstressIntense(2) = 0      'reset for each load loop
        'If a weld crack is analyzed with an SCFweld pop up,
        'the K values for the surface and deep calculations of the crack can be different.

        If (Not bBatch Or (bBatch And gclsBatch.miBatchRun = 1)) AndAlso _
            (mbFtgSCF And miFlawLocation = 3 And _
             (mfMkmSurface <> 1 Or mfMkmDeep <> 1 Or mfMkbSurface <> 1 Or mfMkbDeep <> 1)) Then

            ReCalcWToeSCF(bFtgContinue)  'Recalculate the weld stress concentration factor, saving values at each loading.
            If Not bFtgContinue Then bExitWhile = True
        End If

        FtgCalculations(bFtgContinue)  'Calculate the ki values
        If Not bFtgContinue Then bExitWhile = True   'bExitWhile true means is bFtgContinue is false.

        ' SIFs are stored at the current flaw's index mfCnt - 1, which CalcRetardCoeff_Cp reads
        ' back.
        mf_alSIF1(CInt(mfCnt - 1)) = mf_KIstressIntense(1)
        mf_alSIF2(CInt(mfCnt - 1)) = mf_KIstressIntense(2)

        If mbRetard Then
            ' Every load range triggers retardation when miRtdApply is 0. For infrequent loads
            ' (1), it starts with the first overload, which is the last range of the block when
            ' mbCalc1stRtdOL is set.
            If miRtdApply = 0 Or (miRtdApply = 1 And mbCalc1stRtdOL And lLoop = miNumSpm) Then
                'If first overload has not been used to calculate RTD zone sizes then do so.
                mbRtdCalc = True
            End If
            If miRtdApply = 1 And mbRtdCalc And mbCalcRtdOL And lLoop = miNumSpm Then
                'If miRtdApply = 1 (infrequent loads) and OL has already been calculated and this cycle is an OL
                'set mbRTDInfreq to apply RTD in subsequent cycle
                mbRTDInfreqLd = True
            End If
            If mbRtdCalc Then
                ' Unretarded increments are computed first because CalcRetardCoeff_Cp uses them
                ' for its after-growth coefficient.
                FtgGetRTD_da_dc(f_da, f_dc, fFreq(lLoop), bBatch)
                CalcRetardCoeff_Cp(fFreq(lLoop))
            Else
                'rtd zone sizes must be copied from the previous cycle.  (r = r-1)
                If miRtdApply = 1 Then
                    mfPlasticZoneSz_r1.Add(mfPlasticZoneSz_r1(CInt(mfCnt - 2)))
                    mfPlasticZoneSz_r2.Add(mfPlasticZoneSz_r2(CInt(mfCnt - 2)))
                End If

            End If
        End If
        If Not bExitWhile Then
            bFtgContinue = FtgSet_da_dc(f_da, f_dc, fFreq(lLoop), bBatch)
            If Not bFtgContinue Then bExitWhile = True
        End If
        If Not bExitWhile Then
            bFtgContinue = FtgSaveIteration(bBatch, fCWRatio, fFreq(lLoop), f_da, f_dc)

            If Not bFtgContinue Then bExitWhile = True
        End If
        If Not bExitWhile Then
            bFtgContinue = FtgSetAteff(bBatch, f_da)
            If Not bFtgContinue Then bExitWhile = True
            ' The limit check overwrites bFtgContinue without setting bExitWhile, so the lists are
            ' still extended. The step that crossed the limit is kept, and IndexCorrection trims
            ' it later.
            bFtgContinue = FtgLmtChk(fCWRatio)
            FtgRedimVars()
        End If
        'switch the  Cnt value to keep track of the index for the arrays, then reset while
    End Sub

    ''' <summary>
    ''' Decides whether the finite-width correction is needed and dispatches to the cylinder or
    ''' plate routine. The flaw area is compared with the section area (an annulus for
    ''' circumferential flaws in cylinders, t W otherwise), and a ratio below 0.1 skips the width
    ''' calculation.
    ''' </summary>
    Public Function FtgCorrection() As Boolean
        Dim fTemp1 As Single
        Dim fDia As Single
        Dim fThick As Single
        Dim Bulge As Boolean
        Dim [Continue] As Boolean
        Dim Afw As Single
        Dim fPlateWidth As Single

        fPlateWidth = mfPlateWidthForm * gfDispToSILinear
        fThick = mfWallThickForm * gfDispToSILinear
        fDia = mfPipeDForm * gfDispToSILinear

        Bulge = True
        [Continue] = True

        If miSectionType = 1 And miFlawOrientation = 2 Then  'Cylinder cross-section area
            Afw = 3.14159 * (fDia ^ 2 - (fDia - (2 * fThick)) ^ 2) / 4
        Else
            Afw = fThick * fPlateWidth
        End If

        If miFlawType = 1 Then       'For Surface Flaws
            fTemp1 = (3.14159 * md_alcLength(CInt(mfCnt - 1)) * md_alaDepth(CInt(mfCnt - 1))) / 2
        ElseIf miFlawType = 2 Then   'For Through-Wall Flaws
            fTemp1 = 2 * md_alcLength(CInt(mfCnt - 1)) * fThick
        ElseIf miFlawType = 3 Then   'For Embedded Flaws
            fTemp1 = (3.14159 * md_alcLength(CInt(mfCnt - 1)) * md_alaDepth(CInt(mfCnt - 1)))
        Else                                    'For Edge Flaws
            fTemp1 = md_alcLength(CInt(mfCnt - 1)) * fThick
        End If

        ' For example, t = 0.01 and W = 0.2 give 0.002; a surface flaw with c = 0.01 and a = 0.005
        ' gives 7.85e-5, a ratio of 0.039, so no width correction.
        If fTemp1 / Afw < 0.1 Then Bulge = False
        If miSectionType = 1 Then
            CurvedShellCorrection([Continue], Bulge)
        Else
            FlatPlateCorrection([Continue], Bulge)
        End If

        FtgCorrection = [Continue]
    End Function

    ''' <summary>
    ''' Sets mfFiniteWidth and mfMbulge for cylinders. Any zero divisor or 2c/W out of range sets
    ''' bContinue False and records msBatchQA.
    ''' </summary>
    Public Sub CurvedShellCorrection(ByRef bContinue As Boolean, ByVal bfwCalc As Boolean)
        Dim fLprime As Single
        Dim Atw As Single
        Dim AppFlawLen As Single
        Dim fDia As Single
        Dim fThick As Single
        Dim fPlateWidth As Single

        fPlateWidth = mfPlateWidthForm * gfDispToSILinear
        fDia = mfPipeDForm * gfDispToSILinear
        fThick = mfWallThickForm * gfDispToSILinear

        ' With the width correction on and miFlawLen = 1, surface and embedded flaws use
        ' sqrt(sec(pi A / (2 t W))) while 2c/W < 0.8; through-wall and edge flaws use 1.
        If bfwCalc And miFlawLen = 1 Then 'For Long Cracks Specified only
            Atw = fThick * fPlateWidth

            If miFlawType = 1 Then 'For Surface Flaws
                AppFlawLen = (2 * md_alaDepth(CInt(mfCnt - 1))) * (md_alcLength(CInt(mfCnt - 1)))
            ElseIf miFlawType = 2 Then 'For Through-Wall Flaws
                AppFlawLen = (2 * fThick) * (md_alcLength(CInt(mfCnt - 1)))
            ElseIf miFlawType = 3 Then 'For Embedded Flaws
                AppFlawLen = (4 * md_alaDepth(CInt(mfCnt - 1))) * (md_alcLength(CInt(mfCnt - 1)))
            Else
                AppFlawLen = 0
            End If
            If fPlateWidth <> 0 Then
                If 2 * md_alcLength(CInt(mfCnt - 1)) / fPlateWidth < 0.8 Then
                    If miFlawType = 1 Or miFlawType = 3 Then
                        If AppFlawLen <> 0 And Atw <> 0 Then
                            mfFiniteWidth = (1 / System.Math.Cos(((3.14159 * AppFlawLen) / (2 * Atw)))) ^ 0.5
                        Else
                            If Not mbRunFtgSpmEq And Not gbBatchmode Then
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
                    If Not mbRunFtgSpmEq Then
                        If Not gbBatchmode Then
                            MessageBox.Show("The flaw length to width ratio exceeds 0.8 (The scope of the algorithm)", "Geometry Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End If
                    End If
                    msBatchQA = "The flaw length to width ratio exceeds 0.8."
                    Cursor.Current = Cursors.Arrow
                    bContinue = False
                    Exit Sub '2c/W >= 0.8 is out of bounds
                End If
            Else
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then
                        MessageBox.Show("Width correction - plate width - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                msBatchQA = "BatchError - Divide by 0 - Plate Width"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        ElseIf (miFlawLen = 2) Or ((miFlawLen = 1) And (2 * md_alcLength(CInt(mfCnt - 1))) / fPlateWidth < 0.95) Then
            mfFiniteWidth = 1 'mfFiniteWidth = fw, with values of one, is if M = 1 for a long crack
        Else
            bContinue = False
            mfFiniteWidth = 0
        End If

        'This correction value is only used for a crack in a pressurized cylinder
        If miFlawOrientation = 1 And miFlawType = 1 And miCSLoading = 1 Then
            If fDia <> 0 And fThick <> 0 Then
                fLprime = (1 + 3.2 * ((md_alcLength(CInt(mfCnt - 1)) ^ 2) / (fDia * fThick))) ^ (1 / 2) 'Folias factor
            Else
                If Not mbRunFtgSpmEq And Not gbBatchmode Then
                    MessageBox.Show("Bulging factor - Diameter or wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

                msBatchQA = "BatchError - Divide by 0 - Bulging Factor, M"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
            If fThick <> 0 And fLprime <> 0 Then
                mfMbulge = ((1 - (md_alaDepth(CInt(mfCnt - 1)) / (fThick * fLprime))) / (1 - (md_alaDepth(CInt(mfCnt - 1)) / fThick))) 'READ as M sub b
            Else
                If Not mbRunFtgSpmEq And Not gbBatchmode Then
                    MessageBox.Show("Bulging factor - wall thickness or folias variable - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

                msBatchQA = "BatchError - Divide by 0 - Bulging Factor, M"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        ElseIf miFlawOrientation = 1 And miFlawType = 2 And miCSLoading = 1 Then
            If fDia <> 0 And fThick <> 0 Then
                mfMbulge = ((1 + (3.2 * (md_alcLength(CInt(mfCnt - 1)) ^ 2 / (fDia * fThick)))) ^ (1 / 2)) 'READ as M sub b
            Else
                If Not mbRunFtgSpmEq And Not gbBatchmode Then
                    MessageBox.Show("Bulging factor - Diameter or thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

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

    ''' <summary>
    ''' Plates have no bulging, so mfMbulge is 1. With the width correction on, the factor depends
    ''' on type: through-wall uses sqrt(sec(pi c / W)); surface uses sqrt(1/|cos(pi c / W *
    ''' sqrt(a/t))|) up to 2c/W of 0.8; embedded uses sqrt(ateff * 2) inside the cosine; edge uses
    ''' 1.
    ''' </summary>
    Public Sub FlatPlateCorrection(ByRef bContinue As Boolean, ByVal bfwCalc As Boolean)

        Dim fPlateWidth As Single
        Dim atRatio As Single
        Dim ateff As Single

        atRatio = mf_atRatio 'don't change value in class vars
        ateff = mf_ateff
        fPlateWidth = mfPlateWidthForm * gfDispToSILinear
        mfMbulge = 1  'Plate is flat, no circumference to bulge. therefore bulge factor = 1

        'Membrane and Bending Loading
        If bfwCalc Then
            If fPlateWidth <> 0 And Not (md_alcLength(CInt(mfCnt - 1)) = 0) Then
                If miFlawType = 2 Then mfFiniteWidth = (1 / Math.Cos((3.14159 * md_alcLength(CInt(mfCnt - 1))) / fPlateWidth)) ^ 0.5
                If md_alaDepth(CInt(mfCnt - 1)) <> 0 And miFlawType = 1 Then 'For Surface Flaws

                    Dim cDouble As Double
                    cDouble = md_alcLength(CInt(mfCnt - 1))
                    ' For example, c = 0.02, W = 0.2 and a/t = 0.25 give an argument of 0.157 and
                    ' a factor of 1.006. The ratio is rounded to 2 places before comparison with
                    ' 0.8.
                    If Math.Round(2 * cDouble / fPlateWidth, 2) <= 0.8 Then

                        mfFiniteWidth = ((3.14159 * md_alcLength(CInt(mfCnt - 1))) / fPlateWidth) * (atRatio) ^ 0.5
                        mfFiniteWidth = (1 / Math.Abs(Math.Cos(mfFiniteWidth))) ^ 0.5
                    Else
                        If Not mbRunFtgSpmEq Then
                            If Not gbBatchmode Then
                                MessageBox.Show("The flaw length to width ratio exceeds 0.8 (The scope of the algorithm)", "Geometry Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            End If
                        End If
                        msBatchQA = "The flaw length to width ratio exceeds 0.8."
                        Cursor.Current = Cursors.Arrow
                        bContinue = False
                        Exit Sub
                    End If
                ElseIf miFlawType = 3 Then 'For Embedded Flaws
                    If 2 * md_alcLength(CInt(mfCnt - 1)) / fPlateWidth < 0.8 Then
                        mfFiniteWidth = (1 / Math.Cos(((3.14159 * md_alcLength(CInt(mfCnt - 1))) / fPlateWidth) * (2 * ateff) ^ 0.5)) ^ 0.5
                    Else 'This is if 2c > 0.8W
                        If Not mbRunFtgSpmEq Then
                            If Not gbBatchmode Then
                                MessageBox.Show("The flaw length to width ratio exceeds 0.8 (The scope of the algorithm)", "Geometry Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            End If
                        End If
                        msBatchQA = "The flaw length to width ratio exceeds 0.8."
                        Cursor.Current = Cursors.Arrow
                        bContinue = False
                        Exit Sub
                    End If
                ElseIf miFlawType = 4 Then
                    mfFiniteWidth = 1
                End If
            Else
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then
                        MessageBox.Show("Fatigue Module - Width or flaw depth or length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If

                End If
                Cursor.Current = Cursors.Arrow
                msBatchQA = "BatchError - Divide by 0 - Geometry error"
                bContinue = False
                Exit Sub
            End If

        ElseIf Not (fPlateWidth = 0) And Not (md_alcLength(CInt(mfCnt - 1)) = 0) Then   'For Long Cracks Specified only

            ' Without the width correction, a factor of 1 holds up to 2c/W of 0.95; beyond that,
            ' bContinue is set False.
            If 2 * md_alcLength(CInt(mfCnt - 1)) / fPlateWidth < 0.95 Then
                mfFiniteWidth = 1 'mfFiniteWidth = fw, with values of one, is if M = 1 for a long crack
            Else
                bContinue = False
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then
                        MessageBox.Show("Fatigue Module - Width or flaw depth or length.  Please Check your geometry.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If

                End If
                Cursor.Current = Cursors.Arrow
                msBatchQA = "BatchError - Width or flaw depth or length - Geometry error"
            End If

        Else
            If Not mbRunFtgSpmEq Then
                If Not gbBatchmode Then
                    MessageBox.Show("Fatigue Module - Width or flaw depth or length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            End If
            Cursor.Current = Cursors.Arrow
            msBatchQA = "BatchError - Divide by 0 - Geometry error"
            bContinue = False
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' Computes the retardation multipliers mfCp_Eff for the length side (1) and depth side (2).
    ''' The mean SIF is half the applied SIF plus the mean-load SIF. RetardZoneSz and r grow with
    ''' (KMean / yield)^2, and the coefficient for r is four times that of RetardZoneSz, so r is
    ''' always four times the zone size.
    ''' </summary>
    Public Sub CalcRetardCoeff_Cp(ByVal fFreq As Single)
        'Crack retardation coefficient, mode I stress intensity factor range, and corrected crack growth range
        Dim dKrtd(2) As Double      ' flaw size plus retardation zone size
        Dim FlawDepth As Double
        Dim c(2) As Single                'Retardation coefficient at the current flaw size
        Dim c1(2) As Single               'Retardation coefficient after the growth increment
        Dim RetardZoneSz(2) As Single     'Retardation zone length
        Dim KMean(2) As Single
        Dim r(2) As Single                'Plastic zone size
        Dim AppliedSIF(2) As Single       'Max Mode I stress intensity factor for each reversal

        'Local yielding is calculated from an equation

        'Determine the applied stress intensity factor due to current reversal
        AppliedSIF(1) = mf_alSIF1(CInt(mfCnt - 1))
        AppliedSIF(2) = mf_alSIF2(CInt(mfCnt - 1))
        KMean(1) = AppliedSIF(1) / 2 + mfKMeanRetard(1)
        KMean(2) = AppliedSIF(2) / 2 + mfKMeanRetard(2)

        For i As Short = 1 To 2

            If i = 1 Then
                ' FlawDepth holds c for i = 1 and a for i = 2.
                FlawDepth = md_alcLength(CInt(mfCnt - 1))
            Else
                FlawDepth = md_alaDepth(CInt(mfCnt - 1))
            End If

            RetardZoneSz(i) = 2 * (0.013262923127036523 * (KMean(i) / (mfYs * gfDispToSIStress)) ^ 2)

            r(i) = 2 * (0.05305169250814609 * (KMean(i) / (mfYs * gfDispToSIStress)) ^ 2)

            Dim fMaxRtd As Single
            If i = 1 Then
                'Calculate Retardation Zone Size in meters
                mfPlasticZoneSz_r1.Add(r(i))
                ' The reach uses the zone stored one entry back plus the current size, since this
                ' call has just appended the new zone.
                If mfCnt > 1 Then mf_ap_Retard(i) = mfPlasticZoneSz_r1(CInt(mfCnt - 1)) + FlawDepth

                If miRtdApply = 0 Then
                    If mf_ap_Retard(i) > mf_apMaxRtdSURF Then
                        mf_apMaxRtdSURF = mf_ap_Retard(i) 'not infrequent
                    End If
                ElseIf miRtdApply = 1 Then
                    ' After an infrequent overload, the multipliers reset to 1 and the furthest
                    ' reach is rebuilt from this overload. The routine then exits without
                    ' computing a coefficient, for the depth side too when the flaw has one.
                    If mbRTDInfreqLd Then 'for just 1 retardation processing.
                        mfCp_Eff(1) = 1
                        mfCp_Eff(2) = 1
                        Dim fTmp As Single

                        fTmp = 2 * (0.05305169250814609 * (KMean(2) / (mfYs * gfDispToSIStress)) ^ 2)

                        mfPlasticZoneSz_r2.Add(fTmp)
                        mf_apMaxRtdSURF = mfPlasticZoneSz_r1(CInt(mfCnt - 1)) + FlawDepth

                        If miFlawType = 1 Or miFlawType = 3 Then
                            mf_apMaxRtdDEEP = mfPlasticZoneSz_r2(CInt(mfCnt - 1)) + md_alaDepth(CInt(mfCnt - 1))
                            Exit Sub
                        Else
                            Exit For
                        End If

                    ElseIf Not mbCalcRtdOL Then
                        If mf_ap_Retard(i) > mf_apMaxRtdSURF Then
                            mf_apMaxRtdSURF = mf_ap_Retard(i)
                        End If
                    End If
                End If
                dKrtd(1) = FlawDepth + RetardZoneSz(i)
            Else
                'Calculate Retardation Zone Size
                mfPlasticZoneSz_r2.Add(r(i))
                If mfCnt > 1 Then mf_ap_Retard(i) = mfPlasticZoneSz_r2(CInt(mfCnt - 1)) + FlawDepth

                If mf_ap_Retard(i) > mf_apMaxRtdDEEP Then
                    If miFlawType = 1 Or miFlawType = 3 Then
                        If miRtdApply = 0 Then 'not infrequent
                            mf_apMaxRtdDEEP = mf_ap_Retard(i)
                        ElseIf miRtdApply = 1 Then
                            If mbRTDInfreqLd Then
                                'already processed above
                            ElseIf Not mbCalcRtdOL Then
                                If mf_ap_Retard(i) > mf_apMaxRtdDEEP Then
                                    mf_apMaxRtdDEEP = mf_ap_Retard(i)
                                End If
                            End If
                        End If
                    End If
                End If

                dKrtd(2) = FlawDepth + RetardZoneSz(i)
            End If

            'Find the flaw size + zone size and the corresponding retardation coefficient
            If i = 1 Then
                fMaxRtd = mf_apMaxRtdSURF
            Else
                fMaxRtd = mf_apMaxRtdDEEP
            End If
            ' Inside the reach, c = (zone / (reach - size))^mfRtdParam, and c1 uses the size after
            ' the unretarded increment. For example, a zone of 0.1, reach 1.0, size 0.5, increment
            ' 0.05 and parameter 1 give c = 0.2, c1 = 0.222 and mfCp_Eff = 0.211.
            If dKrtd(i) < fMaxRtd And FlawDepth < fMaxRtd Then
                c(i) = (RetardZoneSz(i) / (fMaxRtd - FlawDepth)) ^ mfRtdParam
                c1(i) = (RetardZoneSz(i) / (fMaxRtd - (FlawDepth + mf_daRetard(i)))) ^ mfRtdParam
                If mfCnt > 2 Then
                    ' If this growth step would carry the zone past the reach, the coefficient is
                    ' averaged with 1 instead of with c1. On the first step (mfCnt <= 2) no
                    ' retardation applies.
                    If dKrtd(i) + mf_daRetard(i) > fMaxRtd Then
                        mfCp_Eff(i) = (1 + c(i)) / 2
                    Else
                        mfCp_Eff(i) = (c1(i) + c(i)) / 2
                    End If
                Else
                    mfCp_Eff(i) = 1
                End If
            Else
                ' Once the flaw is outside the reach, retardation stops, the reach restarts from
                ' the current zone, and the stored zone is replaced by the previous one.
                mfCp_Eff(i) = 1
                mf_ap_Retard(i) = r(i) + FlawDepth
                If i = 1 Then
                    mfPlasticZoneSz_r1(CInt(mfCnt - 1)) = mfPlasticZoneSz_r1(CInt(mfCnt - 2))
                Else
                    mfPlasticZoneSz_r2(CInt(mfCnt - 1)) = mfPlasticZoneSz_r2(CInt(mfCnt - 2))
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Routes the SIF calculation. Because And binds before Or, the condition is (miCSLoading = 1
    ''' and not through-wall) or plate, which goes to CheckFlawType. All other cases copy inputs
    ''' into clsCalcCSLoaded, call it, and copy its results back.
    ''' </summary>
    Public Sub FtgCalculations(ByRef bContinue As Boolean)

        mfKMeanRetard(1) = 0
        mfKMeanRetard(2) = 0

        If miCSLoading = 1 And Not (miFlawType = 2) Or miSectionType = 2 Then 'express as the inverse to not call thru cir flaw in pipe
            ' CheckFlawType passes its status through the mbContinue field, so bContinue is copied
            ' in and out around the call.
            mbContinue = bContinue
            CheckFlawType()
            bContinue = mbContinue
        Else
            mclsCalcCS.mfMaxBending2FTG = mfMaxBending2
            mclsCalcCS.mfMaxBendingFTG = mfMaxBending
            mclsCalcCS.mfMaxMembrane2FTG = mfMaxMembrane2
            mclsCalcCS.mfMaxMembraneFTG = mfMaxMembrane
            mclsCalcCS.mbFracture = mbFracture
            mclsCalcCS.miFlawOrientation = miFlawOrientation
            mclsCalcCS.miFlawType = miFlawType
            mclsCalcCS.miCSINOUT = miCSINOUT
            mclsCalcCS.miFlawLen = miFlawLen
            mclsCalcCS.mfPipeDForm = mfPipeDForm
            mclsCalcCS.mfWallThickForm = mfWallThickForm
            mclsCalcCS.mfPoisson = mfPoisson

            mclsCalcCS.md_alcLength = md_alcLength
            mclsCalcCS.md_alaDepth = md_alaDepth
            ' A fracture assessment keeps its flaw sizes in the arrays.
            mclsCalcCS.md_cLength = md_cLength
            mclsCalcCS.md_aDepth = md_aDepth

            mclsCalcCS.mfCnt = mfCnt
            mclsCalcCS.mf_atRatio = mf_atRatio
            mclsCalcCS.mf_acRatio = mf_acRatio

            mclsCalcCS.mf_KIstressIntense = mf_KIstressIntense
            mclsCalcCS.mf_KIIntenseRes = mf_KIIntenseRes
            mclsCalcCS.mfFiniteWidth = mfFiniteWidth
            mclsCalcCS.mf_ktm = mf_ktm
            mclsCalcCS.mf_ktb = mf_ktb
            mclsCalcCS.mf_Mkm = mf_Mkm
            mclsCalcCS.mf_Mkb = mf_Mkb
            mclsCalcCS.mf_km = mf_km
            mclsCalcCS.mfSecondMem = mfSecondMem
            mclsCalcCS.mfSecondBend = mfSecondBend
            mclsCalcCS.miLoadType = miLoadType
            mclsCalcCS.miNode = miCurrNode
            mclsCalcCS.miThreshCalc = miThreshCalc
            mclsCalcCS.miChkDK = CShort(miChkDK)

            mclsCalcCS.mfMeanStress = mfMeanStress
            mclsCalcCS.mfPlateWidthForm = mfPlateWidthForm
            mclsCalcCS.mfMembraneStress = mfMembraneStress
            mclsCalcCS.mfBendingStress = mfBendingStress
            mclsCalcCS.mfMbulge = mfMbulge
            mclsCalcCS.mbRetard = mbRetard
            mclsCalcCS.mfRtdMnMem = mfRtdMnMem
            mclsCalcCS.mfRtdMnBend = mfRtdMnBend

            mclsCalcCS.CheckFlawTypeLoaded(bContinue)
            mfMembraneStress = mclsCalcCS.mfMembraneStress
            mfBendingStress = mclsCalcCS.mfBendingStress

            msBatchQA = mclsCalcCS.msBatchQA
            mbFracCalced = mclsCalcCS.mbFracCalced
            mf_KIIntenseRes = mclsCalcCS.mf_KIIntenseRes
            mf_KIstressIntense = mclsCalcCS.mf_KIstressIntense
            mfMbulge = mclsCalcCS.mfMbulge
            mfKIpCalc = mclsCalcCS.mfKIpCalc
            mfKIsCalc = mclsCalcCS.mfKIsCalc
            mfDKThreshold = mclsCalcCS.mfDKThreshold
            miFlawLen = mclsCalcCS.miFlawLen
            mfFiniteWidth = mclsCalcCS.mfFiniteWidth
            mfKMeanRetard = mclsCalcCS.mfKMeanRetard

            Dim bDummy As Boolean 'CheckFlawType is set in class clsCalcCSLoaded
            bDummy = mclsCalcCS.mbCallCheckFlawType
            ' clsCalcCSLoaded can ask for the local routines to be used after all, for example
            ' when its own formulas do not cover the case.
            If bDummy Then
                mbContinue = bContinue
                CheckFlawType()
                bContinue = mbContinue
            End If
        End If

    End Sub
    ''' <summary>
    ''' Dispatches on flaw type: 1 surface, 3 embedded, 2 through-wall, 4 edge. Any other value
    ''' computes nothing, and gbFtgCalcFinish is set in every case.
    ''' </summary>
    Public Sub CheckFlawType()

        If miFlawType = 1 Then     '1= surface
            FtgSurfaceCalcs(mbContinue)

        ElseIf miFlawType = 3 Then '3= embedded
            MmMb_EmbedCalcs(mbContinue)

        ElseIf miFlawType = 2 Then '2= through wall
            MmMb_ThruPlateCalcs(mbContinue)

        ElseIf miFlawType = 4 Then 'Edge flaw
            MmMb_EdgeCalcs(mbContinue)
        End If
        gbFtgCalcFinish = True
    End Sub
    ''' <summary>
    ''' Cylinders, and plates with miFlawLen = 1, choose the formula by a/2c: 0..0.5 goes to
    ''' Surf_acLessThan05, and up to 1 goes to Surf_acLessThan1. For example, a/c = 0.4 gives a/2c =
    ''' 0.2, the first. Long plate flaws use SurfFPLong up to a/t of 0.6.
    ''' </summary>
    Private Sub FtgSurfaceCalcs(ByRef bContinue As Boolean)
        Dim f_ac As Single, f_at As Single
        f_at = mf_atRatio
        f_ac = mf_acRatio
        If miSectionType = 1 Or (miSectionType = 2 And miFlawLen = 1) Then 'Membrane modulus and Bending modulus for cylinder and plate
            If f_ac / 2 >= 0 And f_ac / 2 <= 0.5 Then
                Surf_acLessThan05(bContinue)
            ElseIf f_ac / 2 > 0.5 And f_ac / 2 <= 1 Then
                Surf_acLessThan1(bContinue)
            Else
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then

                        MessageBox.Show("Flaw Geometry Error, Verify depth and length", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If
                End If
                msBatchQA = "BatchError - verify depth and length"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        ElseIf miSectionType = 2 And miFlawLen = 2 Then
            If f_at <= 0.6 Then
                SurfFPLong()
            Else
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then

                        MessageBox.Show("Flaw Geometry limits have been exceeded", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If
                End If
                msBatchQA = "BatchError - Geometry limits have been exceeded"
                bContinue = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Computes SIFs at the surface point (angle 0, index 1) and the deepest point (angle 1.5708,
    ''' index 2) for a/c up to 1. The SIF is M_bulge * fw * (ktm Mkm Mm Sm + ktb Mkb Mb (Sb + (km -
    ''' 1) Sm)) * sqrt(pi a).
    ''' </summary>
    Public Sub Surf_acLessThan05(ByRef bContinue As Boolean)

        Dim Spuh(2) As Single
        Dim b0t As Single, f_ac As Single
        Spuh(1) = 0 'SurfaceAngle
        Spuh(2) = 1.5708
        b0t = mf_atRatio
        f_ac = mf_acRatio
        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim Lamda0 As Single
        ' Local copies of the SIF arrays are written and assigned back only at the end, so an
        ' early exit leaves the fields as they were. The local Lamda0 shadows the field of the
        ' same name.
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes

        ReDim mf_KIstressIntense(2)
        ' Outside the fatigue tab the maximum stresses are converted to SI for fracture; on the
        ' fatigue tab they are used as stored.
        If frmMain.tabFlawCheck.SelectedIndex <> 1 Then
            MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
            BendingKIFtg = mfMaxBending * gfDispToSIStress
        Else
            MembraneKIFtg = mfMaxMembrane
            BendingKIFtg = mfMaxBending
        End If

        M1 = 1.13 - (0.09 * f_ac)
        M2 = -0.54 + (0.89 / (0.2 + f_ac))
        M3 = 0.5 - (1 / (0.65 + f_ac)) + (14 * (1 - f_ac) ^ 24)

        ' phi = sqrt(1 + 1.464 (a/c)^1.65); for example, a/c = 0.5 gives 1.211.
        phi = (1 + 1.464 * f_ac ^ 1.65) ^ 0.5

        Lamda0 = 0.2 + f_ac + 0.6 * b0t
        H1 = 1 - (0.34 * b0t) - (0.11 * f_ac * b0t)
        G1 = -1.22 - (0.12 * f_ac)
        G2 = (0.55 - (1.05 * f_ac ^ 0.75) + (0.47 * f_ac ^ 1.5))
        H2 = 1 + G1 * b0t + G2 * b0t ^ 2

        For icnt As Short = 1 To 2

            'Add multiplier factors for deep and surface crack depths
            'where these factors vary.
            If miFlawLocation = 3 Then
                If icnt = 1 Then
                    mf_Mkm = mfMkmSurface
                    mf_Mkb = mfMkbSurface
                ElseIf icnt = 2 Then
                    mf_Mkm = mfMkmDeep
                    mf_Mkb = mfMkbDeep
                End If
            End If

            g = 1 + (0.1 + 0.35 * b0t ^ 2) * (1 - Math.Sin(Spuh(icnt))) ^ 2
            Fang = (f_ac ^ 2 * Math.Cos(Spuh(icnt)) ^ 2 + Math.Sin(Spuh(icnt)) ^ 2) ^ 0.25
            If phi <> 0 Then
                Mm = ((M1 + (M2 * b0t ^ 2) + (M3 * b0t ^ 4)) * g * Fang) / phi 'read as capital M sub m
            Else
                If Not gbBatchmode Then
                    MessageBox.Show("Surface module - SIF variable phi - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
                msBatchQA = "BatchError - Divide by 0 - Stress Intensity Factor variable phi"
                bContinue = False
                Exit Sub
            End If
            ' Mb blends the surface value H1 toward H2 with sin(angle)^Lamda0, so H3 equals H1 at
            ' the surface point and H2 at the deepest point.
            H3 = H1 + (H2 - H1) * Math.Sin(Spuh(icnt)) ^ Lamda0
            Mb = H3 * Mm   ' read as capital M sub b

            ' Calculate cyclic Mode I stress intensity factor
            If Not mbFracture Then
                ' For example, with all factors 1, Mm = 1.1, Sm = 100, Sb = 0 and a = 0.005,
                ' sqrt(pi a) = 0.1253 and the SIF is 13.8.
                mf_KIstressIntense(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                If mbRetard Then
                    Dim fdblTempMMmem As Single
                    Dim fdblTempMMben As Single

                    fdblTempMMmem = (mfRtdMnMem * gfDispToSIStress)
                    fdblTempMMben = (mfRtdMnBend * gfDispToSIStress)
                    mfKMeanRetard(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * fdblTempMMmem + mf_ktb * mf_Mkb * Mb * (fdblTempMMben + (mf_km - 1) * fdblTempMMmem)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                End If
            ElseIf mbFracture Then
                ' Fracture mode uses md_aDepth and splits the SIF into a part from maximum
                ' stresses and a part from secondary stresses, storing the sum per node.
                mfKIpCalc(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mfKIsCalc(icnt) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mf_KIstressIntense(icnt) = mfKIpCalc(icnt) + mfKIsCalc(icnt)
                mf_KIIntenseRes(miCurrNode, icnt) = mf_KIstressIntense(icnt)

            End If
        Next

        gfDbgMm = Mm
        gfDbgMb = Mb

        ' This routine checks the threshold once after both points, whereas Surf_acLessThan1
        ' checks it after each point.
        If miThreshCalc = 1 Then
            DKThreshCheck(bContinue)
        End If

        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes
        mf_KIstressIntense = Nothing
        mf_KIIntenseRes = Nothing

    End Sub
    ''' <summary>
    ''' Same scheme as Surf_acLessThan05 for a/c above 1, with c/a (1/fAoverC) in place of a/c. The
    ''' maximum stresses are always converted to SI here, and the debug globals keep the largest Mm
    ''' and Mb of the two points.
    ''' </summary>
    Public Sub Surf_acLessThan1(ByRef bContinue As Boolean) ' Called by FtgSurfaceCalcs
        Dim Spuh(2) As Single
        Dim b0t As Single, fAoverC As Single

        Spuh(1) = 0 'SurfaceAngle
        Spuh(2) = 1.5708

        b0t = mf_atRatio
        fAoverC = mf_acRatio

        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim Lamda0 As Single
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes

        MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
        BendingKIFtg = mfMaxBending * gfDispToSIStress

        ReDim mf_KIstressIntense(2)
        gfDbgM1 = 0
        gfDbgM2 = 0
        gfDbgM3 = 0
        gfDbgMm = 0
        gfDbgMb = 0

        If fAoverC <> 0 Then
            M1 = ((1 / fAoverC) ^ 0.5) * (1 + 0.04 * (1 / fAoverC))
            M2 = 0.2 * ((1 / fAoverC) ^ 4)
            M3 = -0.11 * ((1 / fAoverC) ^ 4)
            phi = (1 + 1.464 * (1 / fAoverC) ^ 1.65) ^ 0.5

            Lamda0 = 0.2 + 1 / fAoverC + 0.6 * b0t
            H1 = 1 - (0.04 + 0.41 * (1 / fAoverC)) * b0t + (0.55 - 1.93 * (1 / fAoverC) ^ 0.75 + 1.38 * (1 / fAoverC) ^ 1.5) * b0t ^ 2
            G1 = -2.11 + 0.77 * (1 / fAoverC)
            G2 = 0.55 - 0.72 * (1 / fAoverC) ^ 0.75 + 0.14 * (1 / fAoverC) ^ 1.5
            H2 = 1 + G1 * b0t + G2 * b0t ^ 2

            gfDbgM1 = M1
            gfDbgM2 = M2
            gfDbgM3 = M3

        Else
            If Not gbBatchmode Then
                MessageBox.Show("Surface - flaw depth-length ratio - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            msBatchQA = "BatchError - Divide by 0 - flaw depth-length ratio"
            bContinue = False
            Exit Sub
        End If

        For icnt As Short = 1 To 2
            If miFlawLocation = 3 Then
                If icnt = 1 Then
                    mf_Mkm = mfMkmSurface
                    mf_Mkb = mfMkbSurface
                ElseIf icnt = 2 Then
                    mf_Mkm = mfMkmDeep
                    mf_Mkb = mfMkbDeep
                End If
            End If

            If fAoverC <> 0 And phi <> 0 Then
                g = 1 + (0.1 + 0.35 * (1 / fAoverC) * b0t ^ 2) * (1 - Math.Sin(Spuh(icnt))) ^ 2
                Fang = ((1 / fAoverC) ^ 2 * Math.Sin(Spuh(icnt)) ^ 2 + Math.Cos(Spuh(icnt)) ^ 2) ^ 0.25
                Mm = ((M1 + (M2 * b0t ^ 2) + (M3 * b0t ^ 4)) * g * Fang) / phi
                H3 = H1 + (H2 - H1) * Math.Sin(Spuh(icnt)) ^ Lamda0
                Mb = H3 * Mm

                If Mm > gfDbgMm Then
                    gfDbgMm = Mm
                End If
                If Mb > gfDbgMb Then
                    gfDbgMb = Mb
                End If
            Else
                If Not gbBatchmode Then
                    MessageBox.Show("Surface - flaw length or depth or SIF variable phi - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
                msBatchQA = "BatchError - Divide by 0 - flaw length or depth or Stress Intensity Factor variable phi"
                bContinue = False
                Exit Sub
            End If

            If Not mbFracture Then
                mf_KIstressIntense(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                If mbRetard Then
                    Dim fdblTempMMben As Single
                    Dim fdblTempMMmem As Single

                    fdblTempMMmem = (mfRtdMnMem * gfDispToSIStress)
                    fdblTempMMben = (mfRtdMnBend * gfDispToSIStress)
                    mfKMeanRetard(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * fdblTempMMmem + mf_ktb * mf_Mkb * Mb * (fdblTempMMben + (mf_km - 1) * fdblTempMMmem)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                End If
            ElseIf mbFracture Then
                mfKIpCalc(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mfKIsCalc(icnt) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mf_KIstressIntense(icnt) = mfKIpCalc(icnt) + mfKIsCalc(icnt)
                mf_KIIntenseRes(miCurrNode, icnt) = mf_KIstressIntense(icnt)
            End If

            If miThreshCalc = 1 Then
                DKThreshCheck(bContinue)
            End If
        Next

        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes

    End Sub

    ''' <summary>
    ''' Long surface flaw in a plate: Mm and Mb are polynomials in a/t, only the deepest point
    ''' (index 2) is computed, and index 1 is forced to 0. For example, a/t = 0.2 gives Mm = 1.373.
    ''' </summary>
    Public Sub SurfFPLong()

        Dim b0t As Single
        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes

        b0t = mf_atRatio
        MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
        BendingKIFtg = mfMaxBending * gfDispToSIStress

        ReDim mf_KIstressIntense(2)
        Mm = 1.12 - 0.23 * b0t + 10.6 * b0t ^ 2 - _
            21.7 * b0t ^ 3 + 30.4 * b0t ^ 4
        Mb = 1.12 - 1.39 * b0t + 7.32 * b0t ^ 2 - _
            13.1 * b0t ^ 3 + 14 * b0t ^ 4
        If miFlawLocation = 3 Then
            mf_Mkm = mfMkmDeep
            mf_Mkb = mfMkbDeep
        End If

        If Not mbFracture Then
            mf_KIstressIntense(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
            'mf_KIstressIntense(2)=Kmax for growth
        ElseIf mbFracture Then
            mfKIpCalc(1) = 0
            mfKIsCalc(1) = 0

            mfKIpCalc(2) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
            mfKIsCalc(2) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
            mf_KIstressIntense(2) = mfKIpCalc(2) + mfKIsCalc(2)
            'KIstressIntense(1 Or 2)= max sif for nth node
            mf_KIIntenseRes(miCurrNode, 1) = mf_KIstressIntense(1)
            mf_KIIntenseRes(miCurrNode, 2) = mf_KIstressIntense(2)

        End If
        mf_KIstressIntense(1) = 0 'Overwrites the first cell in array
        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes
        gfDbgMm = Mm
        gfDbgMb = Mb

    End Sub

    ''' <summary>
    ''' Sets the growth threshold from the stress ratio R = (mean - range/2) / (mean + range/2) when
    ''' the DK check is on. It is 170 for R &lt; 0, 170 - 214 R below R = 0.5, and 63 above that.
    ''' For example, mean 100 and range 100 give R = 0.333 and 98.7.
    ''' </summary>
    Public Sub DKThreshCheck(ByRef bContinue As Boolean)
        Dim fTemp As Single, r As Single 'stress ratio at threshold
        If (miChkDK = 1 And frmMain.tabFlawCheck.SelectedIndex = 1 And Not gbBatchmode) Or _
            (gbBatchmode = True And Not mbFracture And miChkDK = 1) Then

            fTemp = mfMembraneStress + mfBendingStress
            If (mfMeanStress + (fTemp / 2)) <> 0 Then
                r = (mfMeanStress - (fTemp / 2)) / (mfMeanStress + (fTemp / 2))
            Else
                If Not gbBatchmode Then
                    MessageBox.Show("Surface - Empty stress variable - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
                msBatchQA = "BatchError - Divide by 0 - R-ratio"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If

            If r < 0 Then
                mfDKThreshold = 170
            ElseIf r >= 0 And r < 0.5 Then
                mfDKThreshold = 170 - (214 * r)
            Else
                mfDKThreshold = 63
            End If

            ' Surface flaws with a depth below 1 are held at 63.
            If miFlawType = 1 And md_alaDepth(CInt(mfCnt - 1)) < 1 Then 'Only want to change if less than the limit.
                mfDKThreshold = 63 'keeps delta K range small
            End If
        Else
            ' With the check off, the threshold is 0, so FtgSet_da_dc grows c for any positive
            ' length-side SIF.
            mfDKThreshold = 0
        End If

    End Sub

    ''' <summary>
    ''' Uses the embedded formulas while a/2c &lt; 1, 2 ateff is below the limit (1.25 (a/c + 0.6)
    ''' for a/c &lt;= 0.1, otherwise 1) and 2c/W &lt; 0.5. For example, a/c = 0.05 gives a limit of
    ''' 0.8125. Past the limits the flaw is converted to a surface flaw, or the run stops.
    ''' </summary>
    Private Sub MmMb_EmbedCalcs(ByRef bContinue As Boolean)
        Dim fateff As Single, fAoverC As Single
        Dim fMetricBuffer As Single, fTemp As Single, bVarLimit As Boolean
        Dim fc_eff As Single

        mf_ateff = md_alaDepth(CInt(mfCnt - 1)) / mf_teff
        fateff = mf_ateff
        fAoverC = mf_acRatio
        fTemp = mfPlateWidthForm * gfDispToSILinear

        'This if statement determines which KIs to calculated.
        If fAoverC >= 0 And fAoverC <= 0.1 Then
            fMetricBuffer = 2 * (0.625 * (fAoverC + 0.6))
        Else
            fMetricBuffer = 1
        End If
        If (2 * fateff) < fMetricBuffer Then
            bVarLimit = True
        Else
            bVarLimit = False
        End If
        If mbFracture Then
            fc_eff = md_cLength(CInt(mfCnt - 1))
        Else
            fc_eff = md_alcLength(CInt(mfCnt - 1))
        End If
        If (fAoverC / 2 < 1) And bVarLimit And ((2 * fc_eff) / fTemp) < 0.5 Then
            miEmbedSurfIndex = 0
            If fAoverC / 2 >= 0 And fAoverC / 2 <= 0.5 Then
                Embed_acLessThan05(bContinue)
            ElseIf fAoverC / 2 > 0.5 And fAoverC / 2 <= 1.0# Then
                Embed_acLessThan1(bContinue)
            Else
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then
                        MessageBox.Show("Flaw Geometry Error - Embedded flaw type", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If
                End If
                msBatchQA = "BatchError - Flaw Geometry Error - Embedded flaw type"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                Exit Sub
            End If
        Else 'variables are beyond the limit of the algorithm right here.

            ' Failing the limits at the first step (mfCnt < 3) is a geometry error unless
            ' miFracGeoOpts is 2.
            If (mfCnt < 3) And (Not (miFracGeoOpts = 2)) Then
                miEmbedSurfIndex = 0
                If Not mbRunFtgSpmEq Then
                    If Not gbBatchmode Then

                        MessageBox.Show("Formulation GEOMETRY conditions were not met, see Help", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If
                End If
                msBatchQA = "BatchError - Formulation Geometry conditions were not met"
                Cursor.Current = Cursors.Arrow
                bContinue = False
                mbFracCalced = False
                Exit Sub
            End If
            'miFracGeoOpts is for surface flaw vs embedded flaw

            If miFracGeoOpts <> 2 Then
                If Not mbFracture Or (mbFracture And Not gbFracFTGCalc) Then
                    If Not mbRunFtgSpmEq Then
                        If Not gbBatchmode And Not mbMessageShow Then
                            MessageBox.Show("Formulation conditions have been exceeded." & vbCr & _
                              "The embedded flaw is now a surface flaw." & vbCr & _
                              "The analysis will continue using surface flaw calculations.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If
                        mbMessageShow = True
                    End If
                    'When an embed flaw is now a surface flaw the number of iterations
                    'changes to 2.
                    miFlawType = 1
                    fMetricBuffer = mfWallThickForm * gfDispToSILinear
                    If Not mbFracture Then
                        md_alaDepth(CInt(mfCnt - 1)) = 2 * md_alaDepth(CInt(mfCnt - 1))
                        mf_atRatio = CSng(md_alaDepth(CInt(mfCnt - 1)) / fMetricBuffer)
                        mf_acRatio = CSng(md_alaDepth(CInt(mfCnt - 1)) / md_alcLength(CInt(mfCnt - 1)))
                    Else
                        md_aDepth(CInt(mfCnt - 1)) = 2 * md_aDepth(CInt(mfCnt - 1))
                        mf_atRatio = md_aDepth(CInt(mfCnt - 1)) / fMetricBuffer
                        mf_acRatio = md_aDepth(CInt(mfCnt - 1)) / md_cLength(CInt(mfCnt - 1))
                    End If
                    miEmbedSurfIndex = CInt(mfCnt - 1)
                    FtgSurfaceCalcs(bContinue)
                Else
                    ' In a fracture run with gbFracFTGCalc set, only the switch is flagged and
                    ' recorded, without computing surface SIFs.
                    gbEmbedToSurface = True
                    miEmbedSurfIndex = CInt(mfCnt - 1)
                End If
            Else
                ' With miFracGeoOpts = 2 the flaw stays embedded, so exceeding the limits stops
                ' the node.
                bContinue = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Embedded flaw SIFs for a/c up to 1. M1 = 1, and the L1..L4 constants are chosen by
    ''' mfFlawDepthLp / t and a/t. Mb is computed only at the deepest point; the other point uses Mb
    ''' = 0.
    ''' </summary>
    Public Sub Embed_acLessThan05(ByRef bContinue As Boolean)
        Dim EmbedAngle(2) As Single
        Dim b0t As Single, fAoverC As Single, ateff As Single
        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes
        Dim fTmpa1t As Single

        EmbedAngle(1) = 0
        EmbedAngle(2) = 1.5708
        b0t = mf_atRatio
        ateff = mf_ateff
        fAoverC = mf_acRatio
        mfFlawDepthLp = mf_Geo_L_p_Form * gfDispToSILinear
        fTmpa1t = mfFlawDepthLp / (mfWallThickForm * gfDispToSILinear)

        MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
        BendingKIFtg = mfMaxBending * gfDispToSIStress
        ReDim mf_KIstressIntense(2)

        M1 = 1
        M2 = 0.05 / (0.11 + fAoverC ^ 1.5)
        M3 = 0.29 / (0.23 + fAoverC ^ 1.5)
        phi = (1 + 1.464 * fAoverC ^ 1.65) ^ 0.5
        'Need flaw depth / thickness because uses check if flaw reaches the back surface.
        If (mfWallThickForm * gfDispToSILinear) <> 0 Then
            If fTmpa1t <= 0.1841 Then
                L1 = 1.044
                L2 = -2.44
                L3 = 0
                L4 = -3.166
            ElseIf fTmpa1t > 0.1841 And b0t <= 0.125 Then
                L1 = 0.94
                L2 = -1.875
                L3 = -0.1146
                L4 = -1.844
            ElseIf fTmpa1t > 0.1841 And b0t > 0.125 Then
                L1 = 1.06
                L2 = -2.2
                L3 = -0.6666
                L4 = -0.6666
            End If
        Else
            If Not gbBatchmode Then
                MessageBox.Show("Embedded Module - wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            msBatchQA = "BatchError - Divide by 0 - wall thickness"
            bContinue = False
            Exit Sub
        End If

        For icnt As Short = 1 To 2
            If ateff < 0.65 Then

                ' g = 1 - (2 ateff)^4 sqrt(2.6 - 4 ateff) / (1 + 4 a/c) |cos angle|. The
                ' square-root argument reaches 0 at ateff = 0.65, hence the guard. For example,
                ' ateff = 0.2 and a/c = 0.5 give 0.989 at angle 0.
                g = 1 - ((2 * ateff) ^ 4 * (2.6 - 4 * ateff) ^ 0.5 / (1 + 4 * fAoverC) * Math.Abs(Math.Cos(EmbedAngle(icnt))))
            Else
                bContinue = False
                Exit Sub
            End If
            Fang = (fAoverC ^ 2 * Math.Cos(EmbedAngle(icnt)) ^ 2 + Math.Sin(EmbedAngle(icnt)) ^ 2) ^ 0.25

            If phi <> 0 Then
                Mm = ((M1 + (M2 * (2 * ateff) ^ 2) + (M3 * (2 * ateff) ^ 4)) * g * Fang) / phi
            Else
                If Not gbBatchmode Then
                    MessageBox.Show("Embedded Module - SIF variable phi - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
                msBatchQA = "BatchError - Divide by 0 - Stress Intensity Factor calculation variable phi"
                bContinue = False
                Exit Sub
            End If

            If icnt = 2 Then
                If phi <> 0 Then
                    Mb = (L1 + L2 * fTmpa1t + L3 * b0t + L4 * (fTmpa1t * b0t)) / phi
                Else
                    If Not gbBatchmode Then

                        MessageBox.Show("Embedded Module - SIF variable phi - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If
                    msBatchQA = "BatchError - Divide by 0 - Stress Intensity Factor calculation variable phi"
                    bContinue = False
                    Exit Sub
                End If
            Else
                Mb = 0
            End If

            If Not mbFracture Then
                mf_KIstressIntense(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                If mbRetard Then
                    Dim fdblTempMMben As Single
                    Dim fdblTempMMmem As Single

                    fdblTempMMmem = (mfRtdMnMem * gfDispToSIStress)
                    fdblTempMMben = (mfRtdMnBend * gfDispToSIStress)
                    mfKMeanRetard(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * fdblTempMMmem + mf_ktb * mf_Mkb * Mb * (fdblTempMMben + (mf_km - 1) * fdblTempMMmem)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                End If
            ElseIf mbFracture Then
                mfKIpCalc(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mfKIsCalc(icnt) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mf_KIstressIntense(icnt) = mfKIpCalc(icnt) + mfKIsCalc(icnt)
                mf_KIIntenseRes(miCurrNode, icnt) = mf_KIstressIntense(icnt)

            End If

        Next

        If miThreshCalc = 1 Then
            DKThreshCheck(bContinue)
        End If

        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes

    End Sub
    ''' <summary>
    ''' Embedded flaw SIFs for a/c above 1, with M1 = sqrt(c/a) and phi taken from c/a. Mb is 0 at
    ''' both points, so bending does not contribute.
    ''' </summary>
    Public Sub Embed_acLessThan1(ByRef bContinue As Boolean)
        Dim EmbedAngle(2) As Single
        Dim b0t As Single, fAoverC As Single, ateff As Single
        Dim fThick As Single
        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes

        EmbedAngle(1) = 0
        EmbedAngle(2) = 1.5708
        b0t = mf_atRatio
        ateff = mf_ateff
        fAoverC = mf_acRatio

        MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
        BendingKIFtg = mfMaxBending * gfDispToSIStress
        mfFlawDepthLp = mf_Geo_L_p_Form * gfDispToSILinear
        fThick = mfWallThickForm * gfDispToSILinear
        ReDim mf_KIstressIntense(2)

        If fAoverC <> 0 Then
            M1 = (1 / fAoverC) ^ 0.5
        Else
            If Not gbBatchmode Then
                MessageBox.Show("Embedded Module - flaw depth-length ratio - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            msBatchQA = "BatchError - Divide by 0 - flaw depth-length ratio"
            bContinue = False
            Exit Sub
        End If

        M2 = 0.05 / (0.11 + fAoverC ^ 1.5)
        M3 = 0.29 / (0.23 + fAoverC ^ 1.5)
        If fAoverC <> 0 Then
            phi = (1 + 1.464 * (1 / fAoverC) ^ 1.65) ^ 0.5
        Else
            If Not gbBatchmode Then
                MessageBox.Show("Embedded Module - flaw depth-length ratio - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            msBatchQA = "BatchError - Divide by 0 - flaw depth-length ratio"
            bContinue = False
            Exit Sub
        End If

        'Need flaw depth / thickness because uses check if flaw reaches the back surface.
        If fThick <> 0 Then
            If (mfFlawDepthLp / fThick) <= 0.1841 Then
                L1 = 1.044
                L2 = -2.44
                L3 = 0
                L4 = -3.166
            ElseIf (mfFlawDepthLp / fThick) > 0.1841 And b0t <= 0.125 Then
                L1 = 0.94
                L2 = -1.875
                L3 = -0.1146
                L4 = -1.844
            ElseIf (mfFlawDepthLp / fThick) > 0.1841 And b0t > 0.125 Then
                L1 = 1.06
                L2 = -2.2
                L3 = -0.6666
                L4 = -0.6666
            End If
        Else
            If Not gbBatchmode Then
                MessageBox.Show("Embedded Module - wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            msBatchQA = "BatchError - Divide by 0 - wall thickness"
            bContinue = False
            Exit Sub
        End If

        For icnt As Short = 1 To 2

            g = 1 - ((2 * ateff) ^ 4 * (2.6 - 4 * ateff) ^ 0.5 / (1 + 4 * fAoverC) * Math.Abs(Math.Cos(EmbedAngle(icnt))))

            If fAoverC <> 0 And phi <> 0 Then
                Fang = ((1 / fAoverC) ^ 2 * Math.Sin(EmbedAngle(icnt)) ^ 2 + Math.Cos(EmbedAngle(icnt)) ^ 2) ^ 0.25

                Mm = ((M1 + (M2 * (2 * ateff) ^ 2) + (M3 * (2 * ateff) ^ 4)) * g * Fang) / phi
            Else
                If Not gbBatchmode Then
                    MsgBox("Embedded Module - flaw depth or length or SIF variable phi - Divide by 0")
                End If
                msBatchQA = "BatchError - flaw depth-length ratio or Stress Intensity Factor variable phi"
                bContinue = False
                Exit Sub
            End If

            Mb = 0

            If Not mbFracture Then
                mf_KIstressIntense(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                If mbRetard Then
                    Dim fdblTempMMben As Single
                    Dim fdblTempMMmem As Single

                    fdblTempMMmem = (mfRtdMnMem * gfDispToSIStress)
                    fdblTempMMben = (mfRtdMnBend * gfDispToSIStress)
                    mfKMeanRetard(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * fdblTempMMmem + mf_ktb * mf_Mkb * Mb * (fdblTempMMben + (mf_km - 1) * fdblTempMMmem)) * (3.14159 * md_alaDepth(CInt(mfCnt - 1))) ^ 0.5
                End If
            ElseIf mbFracture Then
                mfKIpCalc(icnt) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mfKIsCalc(icnt) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_aDepth(CInt(mfCnt - 1))) ^ 0.5
                mf_KIstressIntense(icnt) = mfKIpCalc(icnt) + mfKIsCalc(icnt)
                mf_KIIntenseRes(miCurrNode, icnt) = mf_KIstressIntense(icnt)
            End If

            If miThreshCalc = 1 Then
                DKThreshCheck(bContinue)
            End If

        Next

        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes

    End Sub
    ''' <summary>
    ''' Through-wall flaw: Mm = Mb = 1 and the SIF uses sqrt(pi c) from the half-length. Only the
    ''' length side (index 1) is computed, and the depth side is 0.
    ''' </summary>
    Public Sub MmMb_ThruPlateCalcs(ByRef bContinue As Boolean)

        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes

        MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
        BendingKIFtg = mfMaxBending * gfDispToSIStress
        ReDim mf_KIstressIntense(2)

        Mm = 1
        Mb = 1

        If Not mbFracture Then
            mf_KIstressIntense(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alcLength(CInt(mfCnt - 1))) ^ 0.5  'fw is finiteWidth factor
            mf_KIstressIntense(2) = 0 'Overwrites the second cell in array
            If mbRetard Then
                Dim fdblTempMMben As Single
                Dim fdblTempMMmem As Single

                fdblTempMMmem = (mfRtdMnMem * gfDispToSIStress)
                fdblTempMMben = (mfRtdMnBend * gfDispToSIStress)
                mfKMeanRetard(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * fdblTempMMmem + mf_ktb * mf_Mkb * Mb * (fdblTempMMben + (mf_km - 1) * fdblTempMMmem)) * (3.14159 * md_alcLength(CInt(mfCnt - 1))) ^ 0.5
                mfKMeanRetard(2) = 0
            End If
        ElseIf mbFracture Then
            mfKIpCalc(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_cLength(CInt(mfCnt - 1))) ^ 0.5
            mfKIsCalc(1) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_cLength(CInt(mfCnt - 1))) ^ 0.5
            mf_KIstressIntense(1) = mfKIpCalc(1) + mfKIsCalc(1)
            mf_KIIntenseRes(miCurrNode, 1) = mf_KIstressIntense(1)
            'KIstressIntense(1 Or 2)= max sif for nth node
            mf_KIIntenseRes(miCurrNode, 2) = 0
        End If

        gfDbgMm = Mm
        gfDbgMb = Mb

        If miThreshCalc = 1 Then
            DKThreshCheck(bContinue)
        End If

        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes

    End Sub

    ''' <summary>
    ''' Edge flaws are computed only up to c/W of 0.6; for example, c = 0.05 and W = 0.1 give 0.5.
    ''' Beyond that, the fracture status is set and the node stops.
    ''' </summary>
    Private Sub MmMb_EdgeCalcs(ByRef bContinue As Boolean)
        Dim fcwEdge, fPlateWidth As Single

        fPlateWidth = mfPlateWidthForm * gfDispToSILinear
        If mbFracture Then
            fcwEdge = CSng(md_cLength(CInt(mfCnt - 1)) / fPlateWidth)
        Else
            fcwEdge = CSng(md_alcLength(CInt(mfCnt - 1)) / fPlateWidth)

        End If

        If fcwEdge <= 0.6 Then
            Edge_plate(fcwEdge, bContinue)
        Else
            msFracStatus = "UNSAFE"
            bContinue = False
        End If

    End Sub

    ''' <summary>
    ''' Uses the same polynomial as SurfFPLong but in c/W, with Mb = Mm; c/W = 0.2 gives 1.373. The
    ''' local Mm and Mb shadow the fields, so the fields keep their previous values.
    ''' </summary>
    Public Sub Edge_plate(ByVal fcwEdge As Single, ByRef bContinue As Boolean)

        Dim Mm As Single, Mb As Single
        Dim MembraneKIFtg As Single
        Dim BendingKIFtg As Single
        Dim mf_KIstressIntense() As Single = Me.mf_KIstressIntense
        Dim mf_KIIntenseRes(,) As Single = Me.mf_KIIntenseRes

        MembraneKIFtg = mfMaxMembrane * gfDispToSIStress
        BendingKIFtg = mfMaxBending * gfDispToSIStress
        ReDim mf_KIstressIntense(2)

        Mm = 1.12 - 0.23 * fcwEdge + 10.6 * fcwEdge ^ 2 - _
         21.7 * fcwEdge ^ 3 + 30.4 * fcwEdge ^ 4
        Mb = Mm
        If Not mbFracture Then
            mf_KIstressIntense(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * mfMembraneStress + mf_ktb * mf_Mkb * Mb * (mfBendingStress + (mf_km - 1) * mfMembraneStress)) * (3.14159 * md_alcLength(CInt(mfCnt - 1))) ^ 0.5  'fw is finiteWidth factor
            mf_KIstressIntense(2) = 0 'Overwrites the second cell in array
            If mbRetard Then
                Dim fdblTempMMben As Single
                Dim fdblTempMMmem As Single

                fdblTempMMmem = (mfRtdMnMem * gfDispToSIStress)
                fdblTempMMben = (mfRtdMnBend * gfDispToSIStress)
                mfKMeanRetard(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * fdblTempMMmem + mf_ktb * mf_Mkb * Mb * (fdblTempMMben + (mf_km - 1) * fdblTempMMmem)) * (3.14159 * md_alcLength(CInt(mfCnt - 1))) ^ 0.5
                mfKMeanRetard(2) = 0
            End If
        ElseIf mbFracture Then
            mfKIpCalc(1) = mfMbulge * mfFiniteWidth * (mf_ktm * mf_Mkm * Mm * MembraneKIFtg + mf_ktb * mf_Mkb * Mb * (BendingKIFtg + (mf_km - 1) * MembraneKIFtg)) * (3.14159 * md_cLength(CInt(mfCnt - 1))) ^ 0.5
            mfKIsCalc(1) = (Mm * (mfSecondMem * gfDispToSIStress) + Mb * (mfSecondBend * gfDispToSIStress)) * (3.14159 * md_cLength(CInt(mfCnt - 1))) ^ 0.5
            mf_KIstressIntense(1) = mfKIpCalc(1) + mfKIsCalc(1)
            mf_KIIntenseRes(miCurrNode, 1) = mf_KIstressIntense(1)
            'KIstressIntense(1 Or 2)= max sif for nth node
            mf_KIIntenseRes(miCurrNode, 2) = 0
        End If
        mfKIpCalc(2) = 0
        mfKIsCalc(2) = 0
        mf_KIstressIntense(2) = 0 'Overwrites the second cell in array

        If miThreshCalc = 1 Then
            DKThreshCheck(bContinue)
        End If

        Me.mf_KIstressIntense = mf_KIstressIntense
        Me.mf_KIIntenseRes = mf_KIIntenseRes
    End Sub
    ''' <summary>
    ''' Either recomputes the weld factors from the formulas (mbWeldToeSCF) or scales the form
    ''' values with depth. The deep factors return to 1 once a reaches 0.3 t, for example 6 for t =
    ''' 20.
    ''' </summary>
    Public Sub ReCalcWToeSCF(ByRef bContinue As Boolean)
        Dim fThick As Single

        fThick = mfWallThickForm * gfDispToSILinear
        If mbWeldToeSCF Then
            ResetSCF(bContinue)
        Else
            ScaleSCFs(bContinue)
        End If

        ' Only want to reset to one if this condition have been met
        If md_alaDepth(CInt(mfCnt - 1)) >= 0.3 * fThick Then
            mfMkmDeep = 1
            mfMkbDeep = 1
        End If

    End Sub
    Public Sub ResetSCF(ByRef bContinue As Boolean)

        Call CheckWeldToeSCF(bContinue)
        mfMkmSurface = mfMkmSCalc
        mfMkbSurface = mfMkbSCalc
        mfMkmDeep = mfMkmDCalc
        mfMkbDeep = mfMkbDCalc

    End Sub
    ''' <summary>
    ''' Validates the weld width and computes Lt, a/t and a/c from the current flaw, overwriting the
    ''' shared ratios. The 3D fit is used only for 0.005 &lt; a/t &lt; 1, 0.1 &lt;= a/c &lt;= 1 and
    ''' Lt &gt;= 0.5; otherwise the 2D fit is used.
    ''' </summary>
    Public Sub CheckWeldToeSCF(ByRef bContinue As Boolean)

        Dim fThick As Single, fWeldWidth As Single

        ' Check SCF validity
        fThick = mfWallThickForm * gfDispToSILinear
        fWeldWidth = mf_Geo_L_p_Form * gfDispToSILinear

        ' Interactively, a zero weld width opens the geometry form modally, and the width is read
        ' again only on the next call.
        If fWeldWidth = 0 And Not gbBatchmode Then
            MessageBox.Show("SCFactors Module - Weld width is 0 - Please enter a value on the geometry form.", _
                            "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            If frmMain.tabFlawCheck.SelectedIndex = 1 Then
                frmGeometry.ShowDialog()
            Else
                frmGeometryFrac.ShowDialog()
            End If
        End If

        If fWeldWidth = 0 Then
            bContinue = False
            Exit Sub
        End If

        If fThick <> 0 And md_alcLength(CInt(mfCnt - 1)) <> 0 Then
            Lt = fWeldWidth / fThick
            mf_atRatio = md_alaDepth(CInt(mfCnt - 1)) / fThick
            mf_acRatio = md_alaDepth(CInt(mfCnt - 1)) / md_alcLength(CInt(mfCnt - 1))
            If mf_acRatio = 0 Then
                If Not gbBatchmode Then
                    MessageBox.Show("SCFactors Module - flaw depth or length - Divide by 0", _
                                    "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
                bContinue = False
                Exit Sub
            Else
                acinv = 1 / mf_acRatio
            End If
        Else
            If Not gbBatchmode Then
                MessageBox.Show("SCFactors - wall thickness or flaw length - Divide by 0", _
                                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
            bContinue = False
            Exit Sub
        End If
        If mf_atRatio > 0.005 And mf_atRatio < 1 And mf_acRatio >= 0.1 And mf_acRatio <= 1 And Lt >= 0.5 Then
            WeldToe3D()

            ' Since And binds before Or, the label updates for the fatigue tab with mbFtgSCF, for
            ' the fracture tab with mbFracSCF, or whenever the SCF form is visible.
            If mbFtgSCF And frmMain.tabFlawCheck.SelectedTab.TabIndex = 1 _
                Or mbFracSCF And frmMain.tabFlawCheck.SelectedTab.TabIndex = 2 _
                Or frmSCFWeld.Visible = True Then

                frmSCFWeld.lblTitle1.Text = "1. Weld Toe 3D-Solution"

            End If
        Else
            WeldToe2D()
            If mbFtgSCF And frmMain.tabFlawCheck.SelectedTab.TabIndex = 1 _
                Or mbFracSCF And frmMain.tabFlawCheck.SelectedTab.TabIndex = 2 _
                Or frmSCFWeld.Visible = True Then

                frmSCFWeld.lblTitle1.Text = "1. Weld Toe 2D-Solution"

            End If
        End If
    End Sub
    ''' <summary>
    ''' Curve fits of the weld-toe magnification factors at the deepest and surface points, each
    ''' clamped to at least 1. The deep bending factor is refit only for a/t &lt; 0.5; otherwise it
    ''' keeps its previous value before the clamp.
    ''' </summary>
    Private Sub WeldToe3D()
        Dim atRatio, acRatio As Single

        atRatio = mf_atRatio
        acRatio = mf_acRatio

        ' Deepest point, membrane
        g1f = -1.0343 * acRatio ^ 2 - 0.15657 * acRatio + 1.3409
        g2f = 1.3218 * acRatio ^ (-0.61153)
        g3f = -0.87238 * acRatio + 1.2788
        g4f = -0.4619 * acRatio ^ 3 + 0.6709 * acRatio ^ 2 - 0.37571 * acRatio + 4.6511
        g5f = -0.015647 * Lt ^ 3 + 0.090889 * Lt ^ 2 - 0.1718 * Lt - 0.24587
        g6f = -0.20136 * Lt ^ 2 + 0.93311 * Lt - 0.41496
        g7f = 0.20188 * Lt ^ 2 - 0.97857 * Lt + 0.068225
        g8f = -0.027338 * Lt ^ 2 + 0.12551 * Lt - 11.218
        f1mD = 0.43358 * atRatio ^ (g1f + g2f * atRatio ^ g3f) + 0.93163 * Math.Exp(atRatio ^ (-0.050966)) + g4f
        f2mD = -0.21521 * (1 - atRatio) ^ 176.4199 + 2.8141 * atRatio ^ (-0.1074 * atRatio)
        f3mD = 0.33994 * atRatio ^ g5f + 1.9493 * atRatio ^ 0.23003 + g6f * atRatio ^ 2 + g7f * atRatio + g8f

        mfMkmDCalc = f1mD + f2mD + f3mD
        If mfMkmDCalc < 1 Then mfMkmDCalc = 1 ' The value calculated in the equation by geo is less than 1 (unphysical).
        'Deepest point, bending, only valid when a / t < 0.5
        If atRatio < 0.5 Then
            g1f = -0.014992 * acRatio ^ 2 - 0.021401 * acRatio - 0.23851
            g2f = 0.61775 * acRatio ^ (-1.0278)
            g3f = 0.00013242 * acRatio - 1.4744
            g4f = -0.28783 * acRatio ^ 3 + 0.58706 * acRatio ^ 2 - 0.37198 * acRatio - 0.89887
            g5f = -17.195 * atRatio ^ 2 + 12.468 * atRatio - 0.51662
            g6f = -0.059798 * Lt ^ 3 + 0.38091 * Lt ^ 2 - 0.8022 * Lt + 0.31906
            g7f = -0.35848 * Lt ^ 2 + 1.3975 * Lt - 1.7535
            g8f = 0.31288 * Lt ^ 2 - 1.3599 * Lt + 1.6611
            g9f = -0.0014701 * Lt ^ 2 - 0.0025074 * Lt - 0.0089846
            f1bD = 0.065916 * atRatio ^ (g1f + (g2f * atRatio) ^ g3f) + 0.52086 * Math.Exp(atRatio ^ (-0.10364)) + g4f
            f2bD = -0.02195 * (1 - atRatio) ^ 2.8086 + 0.021403 * atRatio ^ g5f
            f3bD = 0.23344 * atRatio ^ g6f - 0.14827 * atRatio ^ (-0.20077) + g7f * atRatio ^ 2 + g8f * atRatio + g9f
            mfMkbDCalc = f1bD + f2bD + f3bD
        End If
        If mfMkbDCalc < 1 Then mfMkbDCalc = 1

        ' Surface point, membrane
        g1f = 0.0078157 * acinv ^ 2 - 0.070664 * acinv + 1.8508
        g2f = -0.000054546 * Lt ^ 2 + 0.00013651 * Lt - 0.00047844
        g3f = 0.00049192 * Lt ^ 2 - 0.0013595 * Lt + 0.0114
        g4f = 0.0071654 * Lt ^ 2 - 0.033399 * Lt - 0.25064
        g5f = -0.01864 * acinv ^ 2 + 0.24311 * acinv - 1.7644
        g6f = -0.0016713 * Lt ^ 2 + 0.009062 * Lt - 0.016479
        g7f = -0.0031615 * Lt ^ 2 - 0.010944 * Lt + 0.13967
        g8f = -0.045206 * Lt ^ 3 + 0.3238 * Lt ^ 2 - 0.68935 * Lt + 1.4954
        g9f = -0.25473 * acRatio ^ 2 + 0.40928 * acRatio + 0.0021892
        g10f = 37.423 * acRatio ^ 2 - 15.741 * acRatio + 64.903
        g11f = -0.10553 * Lt ^ 3 + 0.59894 * Lt ^ 2 - 1.0942 * Lt - 1.265
        g12f = 0.043891 * Lt ^ 3 - 0.24898 * Lt ^ 2 + 0.44732 * Lt + 0.60136
        g13f = -0.011411 * acRatio ^ 2 + 0.0043695 * acRatio + 0.51732
        f1mS = g1f * atRatio ^ (g2f * acinv ^ 2 + g3f * acinv + g4f) + g5f * (1 - atRatio) ^ (g6f * acinv ^ 2 + g7f * acinv + g8f)
        f2mS = (-0.28639 * acRatio ^ 2 + 0.35411 * acRatio + 1.643) * atRatio ^ g9f + 0.27449 * (1 - atRatio) ^ g10f
        f3mS = g11f * atRatio ^ 0.75429 + g12f * Math.Exp(atRatio ^ g13f)
        mfMkmSCalc = f1mS * f2mS * f3mS
        If mfMkmSCalc < 1 Then mfMkmSCalc = 1  'value calculated in the equation by geo is less than 1 (unphysical).

        ' Surface point, bending
        g1f = 0.0023232 * acinv ^ 2 - 0.00037156 * acinv + 4.5985
        g2f = -0.00004401 * Lt ^ 2 + 0.00014425 * Lt - 0.00086706
        g3f = 0.00039951 * Lt ^ 2 - 0.0013715 * Lt + 0.014251
        g4f = 0.0046169 * Lt ^ 2 - 0.017917 * Lt - 0.16335
        g5f = -0.018524 * acinv ^ 2 + 0.2781 * acinv - 5.4253
        g6f = -0.00037981 * Lt ^ 2 + 0.0025078 * Lt + 0.00014693
        g7f = -0.0038508 * Lt ^ 2 + 0.0023212 * Lt - 0.026862
        g8f = -0.011911 * Lt ^ 3 + 0.082625 * Lt ^ 2 - 0.16086 * Lt + 1.2302
        g9f = 0.27798 * atRatio ^ 3 - 1.2144 * atRatio ^ 2 - 2.468 * atRatio + 0.099981
        g10f = -0.25922 * acRatio ^ 2 + 0.39566 * acRatio + 0.011759
        g11f = 6.5974 * acRatio ^ 2 + 55.787 * acRatio + 37.053
        g12f = -0.14895 * Lt ^ 3 + 0.81526 * Lt ^ 2 - 1.4795 * Lt - 0.89808
        g13f = 0.055459 * Lt ^ 3 - 0.3018 * Lt ^ 2 + 0.54154 * Lt + 0.53433
        g14f = -0.01343 * acRatio ^ 2 + 0.0066702 * acRatio + 0.75939
        f1bS = g1f * atRatio ^ (g2f * acinv ^ 2 + g3f * acinv + g4f) + g5f * (1 - atRatio) ^ (g6f * acinv ^ 2 + g7f * acinv + g8f) + g9f
        f2bS = (-0.35006 * acRatio ^ 2 + 0.40768 * acRatio + 1.7053) * atRatio ^ g10f + 0.24988 * (1 - atRatio) ^ g11f
        f3bS = g12f * atRatio ^ 0.94761 + g13f * Math.Exp(atRatio ^ g14f)
        mfMkbSCalc = f1bS * f2bS * f3bS

        If mfMkbSCalc < 1 Then mfMkbSCalc = 1
    End Sub
    ''' <summary>
    ''' 2D weld-toe factors as power laws C * gamma^e, with gamma 0.15 / t for the surface point and
    ''' a/t for the deepest point, and C and e chosen by Lt and gamma. For example, without
    ''' penetration, Lt = 3 and gamma = 0.1 give 1.316 for membrane and 1.053 for bending.
    ''' </summary>
    Private Sub WeldToe2D()
        Dim gamma(2), Lamda(2), mu(2) As Single
        Dim i As Short
        Dim fTemp As Single, fExp As Single, fThick As Single, fWeldThroat As Single

        fThick = mfWallThickForm * gfDispToSILinear
        fWeldThroat = mf_twWeldThroatForm * gfDispToSILinear

        gamma(1) = 0.15 / fThick
        gamma(2) = mf_atRatio

        For i = 1 To 2
            If Not mbWeldPenetration Then
                If Lt <= 2 And gamma(i) <= 0.05 * Lt ^ 0.55 Then
                    fTemp = 0.51 * Lt ^ 0.27
                    fExp = -0.31
                ElseIf Lt <= 2 And gamma(i) > 0.05 * Lt ^ 0.55 Then
                    fTemp = 0.83
                    fExp = -0.15 * (Lt ^ 0.46)
                ElseIf Lt > 2 And gamma(i) <= 0.073 Then
                    fTemp = 0.615
                    fExp = -0.31
                ElseIf Lt > 2 And gamma(i) > 0.073 Then
                    fTemp = 0.83
                    fExp = -0.2
                End If
                Lamda(i) = fTemp * gamma(i) ^ fExp
                If Lt <= 1 And gamma(i) <= 0.03 * Lt ^ 0.55 Then
                    fTemp = 0.45 * Lt ^ 0.21
                    fExp = -0.31
                ElseIf Lt <= 1 And gamma(i) > 0.03 * Lt ^ 0.55 Then
                    fTemp = 0.68
                    fExp = -0.19 * Lt ^ 0.21
                ElseIf Lt > 1 And gamma(i) <= 0.03 Then
                    fTemp = 0.45
                    fExp = -0.31
                ElseIf Lt > 1 And gamma(i) > 0.03 Then
                    fTemp = 0.68
                    fExp = -0.19
                End If
                mu(i) = fTemp * gamma(i) ^ fExp
            Else 'For 2-D Case with weld penetration use the weld throat thickness
                If gamma(i) <= 0.073 Then
                    fTemp = 0.615
                    fExp = -0.31
                ElseIf gamma(i) > 0.073 Then
                    fTemp = 0.83
                    fExp = -0.2
                End If
                ' With weld penetration the coefficient is also scaled by sqrt(t / weld throat).
                fTemp = fTemp * (fThick / fWeldThroat) ^ 0.5
                Lamda(i) = fTemp * gamma(i) ^ fExp
                If gamma(i) <= 0.03 Then
                    fTemp = 0.45
                    fExp = -0.31
                ElseIf gamma(i) > 0.03 Then
                    fTemp = 0.68
                    fExp = -0.19
                End If
                fTemp = fTemp * (fThick / fWeldThroat) ^ 0.5
                mu(i) = fTemp * gamma(i) ^ fExp
            End If
        Next
        'Surface
        mfMkmSCalc = Lamda(1)
        mfMkbSCalc = mu(1)

        'Deepest point
        mfMkmDCalc = Lamda(2)
        mfMkbDCalc = mu(2)

        If mfMkmSCalc < 1 Then mfMkmSCalc = 1
        If mfMkbSCalc < 1 Then mfMkbSCalc = 1
        If mfMkmDCalc < 1 Then mfMkmDCalc = 1
        If mfMkbDCalc < 1 Then mfMkbDCalc = 1

    End Sub

    ''' <summary>
    ''' Makes each deep factor fall linearly from its form value at the initial depth to 1 at a =
    ''' 0.3 t. For example, t = 10, a0 = 1 and form value 2 give a_eff = -2, a1_eff = 5, and 1.5 at
    ''' a = 2. Surface factors are not changed.
    ''' </summary>
    Public Sub ScaleSCFs(ByRef bContinue As Boolean)
        Dim fc1_eff, fc_eff, a1_eff, a_eff As Single
        Dim fThick As Single

        fThick = mfWallThickForm * gfDispToSILinear

        If mfMkmDeepform > 1 Then
            a_eff = ((0.3 * fThick) - md_alaDepth(1)) / (1 - mfMkmDeepform)
            a1_eff = (0.3 * fThick) - a_eff

            mfMkmDeep = (md_alaDepth(CInt(mfCnt - 1)) - a1_eff) / a_eff
        Else
            mfMkmDeep = 1
        End If
        If mfMkbDeepform > 1 Then
            fc_eff = ((0.3 * fThick) - md_alaDepth(1)) / (1 - mfMkbDeepform)
            fc1_eff = (0.3 * fThick) - fc_eff
            mfMkbDeep = (md_alaDepth(CInt(mfCnt - 1)) - fc1_eff) / fc_eff
        Else
            mfMkbDeep = 1
        End If
    End Sub

    ''' <summary>
    ''' Growth per load range is C K^m times fFreq times the retardation multiplier. fFreq is also
    ''' the number of cycles FtgSaveIteration adds, and the second constant pair applies above the
    ''' transition value. For example, C = 1e-11, m = 3, K = 10 and fFreq = 1000 give 1e-5.
    ''' </summary>
    Public Function FtgSet_da_dc(ByRef f_da As Single, ByRef f_dc As Single, ByVal fFreq As Single, ByVal bBatch As Boolean) _
           As Boolean

        Dim mfDeltaKTransUSflag As Single
        Dim fKTh1 As Single, fKTh2 As Single
        Dim fKMax(2) As Single

        fKMax = mf_KIstressIntense

        ' English inputs convert C and the transition value by fixed factors so they match the
        ' SI-based SIFs.
        If miUnits = 1 Then 'English
            fKTh1 = mf_MtlC / ((0.034748481 ^ mf_Mtlm) / IN_MM)
            fKTh2 = mf_MtlC2 / ((0.034748481 ^ mf_Mtlm2) / IN_MM)
            mfDeltaKTransUSflag = mfDeltaKTrans * 0.00689476 * 5.039841267341661
        Else
            fKTh1 = mf_MtlC
            fKTh2 = mf_MtlC2
            mfDeltaKTransUSflag = mfDeltaKTrans
        End If
        ' An empty second constant pair falls back to the first, and mf_Mtlm2 keeps the copied
        ' value for later calls.
        If fKTh2 = 0 Then fKTh2 = fKTh1
        If mf_Mtlm2 = 0 Then mf_Mtlm2 = mf_Mtlm
        FtgSet_da_dc = True

        If Not mbRetard Then      'If Retard = 0, then no variability in Cp_Eff multiplication
            mfCp_Eff(1) = 1
            mfCp_Eff(2) = 1
        End If

        If fKMax(1) <> 0 Or fKMax(2) <> 0 Then
            ' Depth grows for any positive SIF, while length grows only above mfDKThreshold.
            ' mf_daRetard stores the increment before the multiplier.
            If fKMax(2) > 0 Then
                If fKMax(2) > mfDeltaKTransUSflag Then 'Sets Crack growth rate equations depending on the transition value
                    f_da = fKTh2 * (fKMax(2) ^ mf_Mtlm2) * fFreq * mfCp_Eff(2)
                    mf_daRetard(2) = fKTh2 * (fKMax(2) ^ mf_Mtlm2) * fFreq
                Else
                    f_da = fKTh1 * (fKMax(2) ^ mf_Mtlm) * fFreq * mfCp_Eff(2)
                    mf_daRetard(2) = fKTh1 * (fKMax(2) ^ mf_Mtlm) * fFreq
                End If
            Else
                f_da = 0 'Only change a value if Kmax is greater than zero.
                mf_daRetard(2) = 0
            End If

            If fKMax(1) > mfDKThreshold Then
                If fKMax(1) > mfDeltaKTransUSflag Then
                    f_dc = fKTh2 * (fKMax(1) ^ mf_Mtlm2) * fFreq * mfCp_Eff(1)
                    mf_daRetard(1) = fKTh2 * (fKMax(1) ^ mf_Mtlm2) * fFreq
                Else
                    f_dc = fKTh1 * (fKMax(1) ^ mf_Mtlm) * fFreq * mfCp_Eff(1)
                    mf_daRetard(1) = fKTh1 * (fKMax(1) ^ mf_Mtlm) * fFreq
                End If
            Else
                f_dc = 0 'Only change c value if Kmax is greater than the threshold value.
                mf_daRetard(1) = 0
            End If

        Else
            If Not bBatch Then
                MessageBox.Show("Fatigue Module - The stress intensity factors are 0.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else
                msBatchQA = "RunError = SIFs = 0."
            End If
            FtgSet_da_dc = False
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Computes only the unretarded increments, without touching f_da or f_dc, so
    ''' CalcRetardCoeff_Cp can use them before FtgSet_da_dc applies the multipliers.
    ''' </summary>
    Public Function FtgGetRTD_da_dc(ByRef f_da As Single, ByRef f_dc As Single, ByVal fFreq As Single, ByVal bBatch As Boolean) As Boolean
        'mbRetard checked in calling sub

        Dim fKTh1 As Single, fKTh2 As Single
        Dim mfDeltaKTransUSflag As Single
        Dim fKMax(2) As Single

        fKMax = mf_KIstressIntense

        If miUnits = 1 Then 'English
            fKTh1 = mf_MtlC / ((0.034748481 ^ mf_Mtlm) / IN_MM)
            fKTh2 = mf_MtlC2 / ((0.034748481 ^ mf_Mtlm2) / IN_MM)
            mfDeltaKTransUSflag = mfDeltaKTrans * 0.00689476 * 5.039841267341661
        Else
            fKTh1 = mf_MtlC
            fKTh2 = mf_MtlC2
            mfDeltaKTransUSflag = mfDeltaKTrans
        End If

        FtgGetRTD_da_dc = True

        If gbBatchmode Or Not mbRetard Then       'If there is no Retardation, then no variability in Cp_Eff multiplication
            mfCp_Eff(1) = 1
            mfCp_Eff(2) = 1
        End If

        If fKMax(1) <> 0 Or fKMax(2) <> 0 Then
            If fKMax(2) > 0 Then
                If fKMax(2) > mfDeltaKTransUSflag Then 'Sets Crack growth rate equations depending on
                    mf_daRetard(2) = fKTh2 * (fKMax(2) ^ mf_Mtlm2) * fFreq 'the fKMax value (greater than or less than the
                    '(Definition: material constants group 1 or 2)
                Else
                    mf_daRetard(2) = fKTh1 * (fKMax(2) ^ mf_Mtlm) * fFreq 'transition value for group 2 material constants.
                End If
            Else
                mf_daRetard(2) = 0
            End If

            If fKMax(1) > mfDKThreshold Then
                If fKMax(1) > mfDeltaKTransUSflag Then
                    mf_daRetard(1) = fKTh2 * (fKMax(1) ^ mf_Mtlm2) * fFreq
                Else
                    mf_daRetard(1) = fKTh1 * (fKMax(1) ^ mf_Mtlm) * fFreq
                End If
            Else
                mf_daRetard(1) = 0 'Only change c value if Kmax is greater than the threshold value.
            End If

        Else
            If Not bBatch Then
                MessageBox.Show("Fatigue Module - The stress intensity factors are 0.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Else
                msBatchQA = "RunError = SIFs = 0."
            End If

            FtgGetRTD_da_dc = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Writes the next entry at mfCnt as the current entry plus the increments, adds fFreq cycles,
    ''' and refreshes 2c/W, a/c and a/t from it. For example, a = 5.0 and da = 0.01 give 5.01.
    ''' </summary>
    Public Function FtgSaveIteration(ByVal bBatch As Boolean, ByRef fCWRatio As Single, ByVal fFreq As Single, ByVal f_da As Single, ByVal f_dc As Single) As Boolean
        Dim fPlateWidth As Single, fThick As Single

        fThick = mfWallThickForm * gfDispToSILinear
        fPlateWidth = mfPlateWidthForm * gfDispToSILinear
        FtgSaveIteration = True
        mf_alCycles(CInt(mfCnt)) = mf_alCycles(CInt(mfCnt - 1)) + fFreq
        md_alaDepth(CInt(mfCnt)) = md_alaDepth(CInt(mfCnt - 1)) + f_da
        md_alcLength(CInt(mfCnt)) = md_alcLength(CInt(mfCnt - 1)) + f_dc

        fCWRatio = 2 * md_alcLength(CInt(mfCnt)) / fPlateWidth
        If Not (md_alcLength(CInt(mfCnt)) = 0) And fThick <> 0 Then
            mf_acRatio = md_alaDepth(CInt(mfCnt)) / md_alcLength(CInt(mfCnt))
            mf_atRatio = md_alaDepth(CInt(mfCnt)) / fThick
        Else
            If Not bBatch Then
                If Not mbRunFtgSpmEq Then
                    MessageBox.Show("Fatigue Module - wall thickness or flaw length - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If
            Else
                msBatchQA = "RunError=Divide by 0 - c or t"
            End If
            FtgSaveIteration = False
        End If

    End Function

    ''' <summary>
    ''' For embedded flaws, mfFlawDepthLp starts from the form value and is reduced by this step's
    ''' f_da, floored at 0. Other types use the thickness when mf_teff is 0. ateff and a/t are
    ''' refreshed from the new entry.
    ''' </summary>
    Public Function FtgSetAteff(ByVal bBatch As Boolean, ByVal f_da As Single) As Boolean
        Dim fThick As Single

        fThick = mfWallThickForm * gfDispToSILinear
        FtgSetAteff = True

        mfFlawDepthLp = mf_Geo_L_p_Form * gfDispToSILinear
        If miFlawType = 3 Then
            If f_da <= mfFlawDepthLp Then
                mfFlawDepthLp = mfFlawDepthLp - f_da
            Else
                mfFlawDepthLp = 0
            End If
        End If

        If miFlawType <> 3 Then
            If mf_teff = 0 Then mf_teff = fThick
        End If

        If fThick <> 0 And mf_teff <> 0 Then
            mf_ateff = md_alaDepth(CInt(mfCnt)) / mf_teff
            mf_atRatio = md_alaDepth(CInt(mfCnt)) / fThick
        ElseIf miFlawType <> 2 And miFlawType <> 4 Then
            If Not mbRunFtgSpmEq And Not bBatch Then
                MessageBox.Show("Fatigue Module - effective wall thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ElseIf bBatch Then
                msBatchQA = "RunError=Divide by 0 - t"
            End If
            FtgSetAteff = False
        End If
    End Function
    ''' <summary>
    ''' Advances mfCnt to the entry just written and appends an empty slot to each list. The life
    ''' slot starts at the previous life, so FtgCalcs can add one block to it.
    ''' </summary>
    Public Sub FtgRedimVars()

        ' The lists are extended before further information can be stored.
        mfCnt = mfCnt + 1

        If Not gbBatchmode Or (gbBatchmode And gclsBatch.iBatchSelect = 6) Then 'Increment the arrays for flaw growth iteration
            mf_alCycles.Add(0)
            md_alaDepth.Add(0)             'initializes in loop
            md_alcLength.Add(0)            'initializes in loop
            mf_alSIF1.Add(0)               'initializes in loop
            mf_alSIF2.Add(0)
            mf_alLife.Add(0)
            mf_alLife(CInt(mfCnt)) = mf_alLife(CInt(mfCnt - 1))
        End If

    End Sub
    ''' <summary>
    ''' Interactive runs that finished fewer than 21 blocks are rerun with all frequencies and the
    ''' block time multiplied by 0.25 and mfCnt reset to 2; non-edge flaws also need at least one
    ''' block and a nonzero SIF. For example, a block of 365 days becomes 91.25. The message is
    ''' shown once per run.
    ''' </summary>
    Private Function FTGCheckScaleDown(ByVal lLoopCount As Integer, ByRef bMsg As Boolean) As Boolean
        Dim bCheckScaleDown As Boolean = False
        Dim iCount As Short
        Dim mf_KIstressIntense(2) As Single

        mf_KIstressIntense = Me.mf_KIstressIntense

        If (miFlawType <> 4 And lLoopCount <= 20 And lLoopCount > 0 _
                    And (mf_KIstressIntense(1) <> 0 Or mf_KIstressIntense(2) <> 0) _
                    And Not mbRunFtgSpmEq) Or (miFlawType = 4 And lLoopCount <= 20 _
                    And Not mbRunFtgSpmEq) Then

            'The spectrum must be repeated at least 20 times, so decrease the individual
            'spm cycle time to 25%.

            If bMsg Then
                If Not gbBatchmode Then

                    MessageBox.Show("The loading spectrum frequencies and" & vbCrLf & _
                         "time will be scaled down to 25% * (Value)." & vbCrLf & vbCrLf & _
                         "The spectrum must be repeated a minimum of 20 times", "Warning", _
                         MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                bMsg = False
            End If
            For iCount = 1 To miNumSpm
                mfFreq(iCount) = mfFreq(iCount) * 0.25
            Next
            mfTotaltime = mfTotaltime * 0.25
            mfCnt = 2
            bCheckScaleDown = True
        End If
        Return bCheckScaleDown
    End Function

    ''' <summary>
    ''' Steps mfCnt back while the entry at mfCnt - 1 is past the geometry limit (a/t, 2a/t, 2c/W or
    ''' c/W by type). For example, with a limit of 0.8 and a/t entries 0.78 and 0.83, it stops at
    ''' the 0.78 entry.
    ''' </summary>
    Public Sub IndexCorrection()
        Dim bFtgIndexCorrection As Boolean
        Dim fThick As Single
        Dim fPlateWidth As Single

        fThick = mfWallThickForm * gfDispToSILinear
        fPlateWidth = mfPlateWidthForm * gfDispToSILinear
        bFtgIndexCorrection = True

        While bFtgIndexCorrection
            If (miFlawType = 1 And md_alaDepth(CInt(mfCnt - 1)) / fThick > mfGeoLimit) Or _
            ((miFlawType = 3) And (2 * md_alaDepth(CInt(mfCnt - 1))) / fThick > mfGeoLimit) _
            Or ((miFlawType = 2) And (2 * md_alcLength(CInt(mfCnt - 1))) / fPlateWidth > mfGeoLimit) _
            Or ((miFlawType = 4) And (md_alcLength(CInt(mfCnt - 1))) / fPlateWidth > mfGeoLimit) Then
                mfCnt = mfCnt - 1

            Else
                bFtgIndexCorrection = False
            End If
        End While
    End Sub
    Private Sub ResetEmbedtoSurfaceFlaw()

        ' When the form asked for an embedded flaw but the calculation switched to surface, the
        ' type is restored and the depths doubled at the switch are halved back.
        If LCase(frmMain.cboFtgFlawType.Text) = "embedded flaw" And miFlawType = 1 Then
            miFlawType = 3

            For i As Integer = miEmbedSurfIndex To CInt(mfCnt)
                md_alaDepth(i) = md_alaDepth(i) / 2
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Returns True when FtgCalcs should stop: either no growth step exists (mfCnt &lt;= 2, charts
    ''' cleared) or the user views cases one at a time and more nodes remain. It shows the results,
    ''' optionally saves the growth data, and records the node's final values.
    ''' </summary>
    Private Function FTGSetAndSave(ByRef bSave As Boolean) As Boolean
        Dim bResultSet As Boolean

        If mfCnt <= 2 Then
            'NO RESULTS TO SET
            gclsFracTab.ResetFracChart()
            gclsFtgTab.ResetCGDChrt()
            Return True
        Else
            bResultSet = False
            If Not mbRunFtgSpmEq Then
                FtgResultsToGlobalForm()
                If miUnits = 1 Then
                    ConvCrackGrowthtoImp()
                End If
                'Check to save CGD
                If mbFtgSave Then
                    If miUnits = 1 Then
                        Dim iSize As Long

                        iSize = md_alaDepth.Count
                        Dim fTempSif1(iSize) As Single
                        Dim fTempSif2(iSize) As Single

                        ' For English units the SIF lists are multiplied in place by a fixed
                        ' factor before saving, so later reads of these lists see the converted
                        ' values.
                        For i As Long = 1 To iSize - 1
                            fTempSif1(i) = mf_alSIF1(i) * 28.7782
                            fTempSif2(i) = mf_alSIF2(i) * 28.7782
                        Next
                        For i As Long = 1 To iSize - 1

                            mf_alSIF1(i) = fTempSif1(i)
                            mf_alSIF2(i) = fTempSif2(i)
                        Next
                    End If
                    Call GetFtgCalcVars()
                    If miUnits = 1 Then
                        ConvCrackGrowthtoImp()
                    End If

                    SaveCGDResults(miCurrNode, bSave)
                End If

                ' Final results come from entry mfCnt - 1. Length is reported as 2c, except for
                ' edge flaws, which report c.
                mf_aDepthRes(miCurrNode) = CSng(md_aDepth(CInt(mfCnt - 1)))
                mf_cLenRes(miCurrNode) = CSng(2 * md_cLength(CInt(mfCnt - 1)))
                If miFlawType = 4 Then mf_cLenRes(miCurrNode) = CSng(md_cLength(CInt(mfCnt - 1)))
                mf_LifeRes(miCurrNode) = mf_alLife(CInt(mfCnt - 1))
                mf_CycleRes(miCurrNode) = mf_alCycles(CInt(mfCnt - 1))
            End If

            ' When viewing each case with more nodes left, the button becomes "Continue" and
            ' mlFtgLoop moves to the next node, so the next click resumes there.
            If miNodeCount > 1 And miCurrNode <> miNodeCount And miContinueLoop = 0 Then
                If miContinueLoop = 0 Then
                    frmMain.cmdFtgRun.Text = "Continue"     'stores ultimate values
                    mlFtgLoop = mlFtgLoop + 1
                    EnableCharting()
                    bResultSet = True ' exit since another round of stress cases follows
                Else
                    frmMain.cmdFtgRun.Text = "Run Analysis"
                End If
            End If

            If bResultSet = False Then
                mlFtgLoop = mlFtgLoop + 1
                If Not mbRunFtgSpmEq Then
                    EnableCharting()
                    frmMain.Refresh()
                End If
            End If
            FTGSetAndSave = bResultSet
        End If

    End Function

    ''' <summary>
    ''' Shows the node's final flaw size, life and cycles on the main form. Embedded depths are
    ''' doubled and non-edge lengths are 2c. Through-wall and edge flaws show the thickness as
    ''' depth. Values are rounded to 2 places in metric and 3 otherwise.
    ''' </summary>
    Public Sub FtgResultsToGlobalForm()
        Dim idex As Short
        Dim fDepth As Single, fLength As Single, fThick As Single

        fThick = mfWallThickForm * gfDispToSILinear

        With frmMain
            If miStressDefn = 1 Then
                .lblFtgCase.Text = msCaseName(miCurrNode)
            ElseIf miRadioStress = 0 Then
                .lblFtgCase.Text = "mean stress"
            Else
                .lblFtgCase.Text = "manual stress"
            End If

            If miFlawType = 1 Then
                .lblFtgDeptha.Text = "Depth (a):"
                .lblFtgLengthc.Text = "Length (2c):"
            ElseIf miFlawType = 2 Then
                .lblFtgDeptha.Text = "Depth (t):"
                .lblFtgLengthc.Text = "Length (2a):"
                .cmdFtgChrtDepth.Enabled = False
            ElseIf miFlawType = 3 Then
                .lblFtgDeptha.Text = "Width (2a):"
                .lblFtgLengthc.Text = "Length (2c):"
            ElseIf miFlawType = 4 Then
                .lblFtgDeptha.Text = "Depth (t):"
                .lblFtgLengthc.Text = "Length (a):"
                .cmdFtgChrtDepth.Enabled = False
            End If

            If miFlawType <> 3 Then
                fDepth = md_alaDepth(CInt(mfCnt - 1))
            Else
                fDepth = 2 * md_alaDepth(CInt(mfCnt - 1))
            End If
            If miFlawType <> 4 Then
                fLength = 2 * md_alcLength(CInt(mfCnt - 1))
            Else
                fLength = md_alcLength(CInt(mfCnt - 1))
            End If

            If miUnits = 0 Then
                idex = 2
            Else
                idex = 3
            End If

            .lblFtgDepth.Text = CStr(Math.Round(fDepth * gfSILinearToDisp, idex))
            .lblFtgLength.Text = CStr(Math.Round(fLength * gfSILinearToDisp, idex))

            If miFlawType = 2 Or miFlawType = 4 Then
                .lblFtgDepth.Text = CStr(Math.Round(fThick * gfSILinearToDisp, idex))
            End If
            .lblFtgTime.Text = CStr(Math.Round(mf_alLife(CInt(mfCnt - 1)) / 365, 2))
            .lblFtgCycles.Text = CStr(Math.Round(mf_alCycles(CInt(mfCnt - 1)), 1))

        End With

    End Sub
    ''' <summary>
    ''' Rebuilds md_aDepth and md_cLength from the lists times MM_IN for indices 1..Count - 1,
    ''' leaving index 0 at 0, and pushes them to the tab.
    ''' </summary>
    Public Sub ConvCrackGrowthtoImp()
        Dim i As Integer

        ReDim md_cLength(md_alaDepth.Count)
        For i = 1 To md_alaDepth.Count - 1
            ReDim Preserve md_aDepth(i)

            md_aDepth(i) = md_alaDepth(i) * MM_IN
            md_cLength(i) = md_alcLength(i) * MM_IN
        Next
        gclsFtgTab.md_aDepth = md_aDepth
        gclsFtgTab.md_cLength = md_cLength
    End Sub

    ''' <summary>
    ''' The first save prompts for an .ftg name; later saves reuse msFtgFileName. The name becomes
    ''' .cgd for one node or &lt;node&gt;.cgd for several, so run.ftg and node 3 give run3.cgd. A
    ''' Cancel leaves mbChckSaveNamed False, so the next node prompts again.
    ''' </summary>
    Public Sub SaveCGDResults(ByVal lNode As Integer, ByRef bSave As Boolean)
        Dim oFSave As New SaveFileDialog()
        Dim stFSavePath1, stFtype As String
        Dim oFDWrite As clsFileIOWrite
        Dim iRet As DialogResult

        Try
            With frmMain
                If Not mbChckSaveNamed Then

                    oFSave.Filter = "Node Fatigue Results File (*.ftg)|*.ftg"
                    ' The default name drops the last four characters of the last file path.
                    oFSave.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)

                    If Not bSave Then
                        oFSave.OverwritePrompt = True
                        bSave = True
                    End If

                    iRet = oFSave.ShowDialog()
                    If iRet = System.Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    Else
                        stFSavePath1 = oFSave.FileName
                        gsLastFilePath = oFSave.FileName
                        msFtgFileName = stFSavePath1
                    End If
                Else
                    stFSavePath1 = msFtgFileName
                End If

                If miNodeCount >= 1 Then
                    If miNodeCount = 1 Then
                        stFtype = ".cgd"
                        stFSavePath1 = Replace(stFSavePath1, ".ftg", stFtype)
                    Else
                        stFtype = CStr(lNode) & ".cgd"
                        stFSavePath1 = Replace(stFSavePath1, ".ftg", stFtype)
                    End If
                End If

                oFDWrite = New clsFileIOWrite
                oFDWrite.SaveFtgCgd(stFSavePath1, lNode)
                oFDWrite = Nothing

                mbChckSaveNamed = True
            End With
        Catch ex As Exception
            MessageBox.Show("Error in file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Finishes an interactive run by copying results back, saving the global results and resetting
    ''' mlFtgLoop and the dialog flag, so the next run starts at node 1 and asks again.
    ''' </summary>
    Private Sub SaveFtgFinal()

        Cursor.Current = Cursors.Default

        If Not mbRunFtgSpmEq Then
            GetFtgCalcVars()

            If miUnits = 1 Then
                ConvCrackGrowthtoImp()
            End If
            SaveFTGResults()

            frmMain.cmdFtgRun.Text = "Run Analysis"
            mlFtgLoop = 1 'Set to 1 since first iteration has been completed for this node
            mbFtgLoopDlgOpen = False
        End If
    End Sub

    ''' <summary>
    ''' Hands the current flaw type, step count and results to the chart code and re-enables the run
    ''' button. The depth chart is disabled for through-wall and edge flaws, which have no depth
    ''' growth.
    ''' </summary>
    Public Sub EnableCharting()

        Call SetChrtFtgVars(miFlawType, mfCnt, mfLife, md_aDepth, md_cLength, miUnits)
        Call ChartFatigue(1)

        gclsFtgTab.IsEnabledFtgResult(True)
        frmMain.cmdFtgRun.Enabled = True

        If miFlawType = 2 Or miFlawType = 4 Then
            frmMain.cmdFtgChrtDepth.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reuses the saved CGD name with .ftg when results were saved during the run; otherwise it
    ''' prompts for a file.
    ''' </summary>
    Public Sub SaveFTGResults()
        Dim oFSaveMC As New SaveFileDialog()
        Dim stTemp As String
        Dim iRet As DialogResult
        Dim oFWriteFtg As New clsFileIOWrite

        Try
            If mbFtgSave And msFtgFileName <> "" Then
                stTemp = Replace(msFtgFileName, ".cgd", ".ftg")
                oFWriteFtg.SaveFtg(stTemp)
            Else
                oFSaveMC.Filter = "Global Fatigue Results File (*.ftg)|*.ftg"
                oFSaveMC.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
                oFSaveMC.OverwritePrompt = True
                iRet = oFSaveMC.ShowDialog()
                If iRet = System.Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                Else
                    stTemp = oFSaveMC.FileName
                    gsLastFilePath = oFSaveMC.FileName
                    oFWriteFtg.SaveFtg(stTemp)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error in file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            oFWriteFtg = Nothing
        End Try

    End Sub

#Region " IDisposable Support "
    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Runs only once, guarded by disposedValue. When disposing, it empties the lists, shrinks
        ' the arrays and disposes clsCalcCSLoaded; in every case it drops all references.
        If Not Me.disposedValue Then
            If disposing Then
                'Free other state (managed objects).
                md_alaDepth.Clear()
                md_alcLength.Clear()
                mf_alCycles.Clear()
                mf_alLife.Clear()
                mf_alSIF1.Clear()
                mf_alSIF2.Clear()
                mfPlasticZoneSz_r1.Clear()
                mfPlasticZoneSz_r2.Clear()

                ReDim md_aDepth(0)
                ReDim md_cLength(0)
                ReDim mf_ap_Retard(0)
                ReDim mfCp_Eff(0)
                ReDim mfCp_Eff(0)
                ReDim mfPrangeForm(0)
                ReDim mfPrange(0)
                ReDim mfFreq(0)
                ReDim mfMeanMem(0)
                ReDim mfMeanBend(0)
                ReDim mfMtf(0)
                ReDim mfBtf(0)
                ReDim mfSMem(0)
                ReDim mfSBend(0)
                ReDim mfSpmFilePRange(0)
                ReDim mfCycles(0)
                ReDim mf_aDepthRes(0)
                ReDim mf_cLenRes(0)
                ReDim mf_LifeRes(0)
                ReDim mf_CycleRes(0)
                ReDim mf_KIstressIntense(0)
                ReDim mfLife(0)
                ReDim mf_KIIntenseRes(0, 0)
                ReDim mfKIpCalc(0)
                ReDim mfKIsCalc(0)
                ReDim mfSIFArr(0, 0)

                If mclsCalcCS IsNot Nothing Then
                    mclsCalcCS.Dispose()
                End If
            End If
            md_alaDepth = Nothing
            md_alcLength = Nothing
            mf_alCycles = Nothing
            mf_alLife = Nothing
            mf_alSIF1 = Nothing
            mf_alSIF2 = Nothing
            mfPlasticZoneSz_r1 = Nothing
            mfPlasticZoneSz_r2 = Nothing

            md_aDepth = Nothing
            md_cLength = Nothing
            mf_ap_Retard = Nothing
            mfCp_Eff = Nothing
            mfCp_Eff = Nothing
            mfPrangeForm = Nothing
            mfPrange = Nothing
            mfFreq = Nothing
            mfMeanMem = Nothing
            mfMeanBend = Nothing
            mfMtf = Nothing
            mfBtf = Nothing
            mfSMem = Nothing
            mfSBend = Nothing
            mfSpmFilePRange = Nothing
            mfCycles = Nothing
            mf_aDepthRes = Nothing
            mf_cLenRes = Nothing
            mf_LifeRes = Nothing
            mf_CycleRes = Nothing
            mf_KIstressIntense = Nothing
            mfLife = Nothing
            mf_KIIntenseRes = Nothing
            mfKIpCalc = Nothing
            mfKIsCalc = Nothing
            mfSIFArr = Nothing

            mclsCalcCS = Nothing
        End If
        Me.disposedValue = True
    End Sub
#End Region

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Calls the disposing overload, then tells the runtime not to finalize this instance.
        GC.SuppressFinalize(Me)
    End Sub

End Class
#End Region
