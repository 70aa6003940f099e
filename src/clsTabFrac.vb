' Holds the fracture tab's state and drives its controls. The combo handlers store section,
' orientation, flaw type and location as small integer codes, and CheckProps and ComboCheckFrac
' enable the geometry, material, stress and run buttons only once the needed codes are nonzero.
' Initialization resets combos, buttons, shared defaults and the chart in a fixed order, taking
' the NG18 or standard path from the global giFracForm. CMDFracRunCalcs validates inputs, converts
' flaw sizes, passes them to an Appendix K, NG18 or BS7910 calculation object and gets results
' back into the public arrays here, which the chart, label and save routines then read.
Imports System.Drawing.Imaging
Imports C1.Win.C1Chart

''' <summary>
''' Some methods reach members through the global gclsFracTab instead of Me, so those reads only see
''' this object's values when gclsFracTab holds this same instance.
''' </summary>
Public Class clsTabFrac

#Region "Form Variables"
    Private mlPoints As Integer
    ''' <summary>
    ''' Re-entry guard for CBOFracFormulation and CBOFracSectionType: while it is True, a nested
    ''' call to either handler (for example one raised by the handler setting a combo itself)
    ''' returns without doing anything. Both handlers set it back to False before they return.
    ''' </summary>
    Private mbUserClick As Boolean
    ''' <summary>
    ''' Length unit code: 0 for mm and 1 for inches, as set by CBOFracUnitsChange. InitGeoFracVars
    ''' divides the stored geometry defaults by IN_MM whenever it is not 0.
    ''' </summary>
    Private miFRACUnits As Integer
    Private msUnits As String
    'Form Constants
    Private miSectionType As Short
    ''' <summary>
    ''' Orientation code: 1 for axial, 2 for circumferential, 0 when unset. Only curved shells need
    ''' it to be nonzero before geometry can be entered.
    ''' </summary>
    Private miFlawOrientation As Short
    ''' <summary>
    ''' Flaw type code: 1 surface, 2 through, 3 embedded, 4 edge, 0 unset. Depth is halved for codes
    ''' 3 and 4, and length is halved for every code except 4.
    ''' </summary>
    Private miFlawType As Short
    ''' <summary>
    ''' Location code: 1 base metal, 2 weld metal, 3 weld toe/HAZ, 0 unset. Appendix K forces 2,
    ''' NG18 runs force 1, and any value above 1 makes the weld metal properties required.
    ''' </summary>
    Private miFlawLocation As Short   'Fracture Section
    ''' <summary>
    ''' Cleared by IsEnabledFracChks whenever the options button is disabled, so it cannot outlive a
    ''' change to the geometry combos.
    ''' </summary>
    Private mbLBB As Boolean
    '------Stress Frame-----'
    Private miRadioStress As Short
    ''' <summary>
    ''' Loop counter handed to the Appendix K and BS7910 calculation objects through a local copy
    ''' and written back afterwards. It is reset to 1 on initialization and when the case dialog is
    ''' cancelled.
    ''' </summary>
    Private miFracLoop As Integer
    ''' <summary>
    ''' Second copy of the unit code, set together with miFRACUnits. Set7910FracGlobal and the chart
    ''' routines read this one to choose "mm" or "in".
    ''' </summary>
    Private miUnitsFrac As Short
    'Frequently accessed fracture form values
    Private mf_aFracFrm As Single
    ''' <summary>
    ''' Full flaw length (2c) as typed, in display units. It is halved into md_cLength(1) for every
    ''' flaw type except edge flaws, which keep the full reading.
    ''' </summary>
    Private mf_cFracFrm As Single
    Private mfPipeDForm As Single
    Private mfPlateWidthForm As Single
    ''' <summary>
    ''' Wall thickness in display units. Every comparison with md_aDepth first multiplies it by
    ''' gfDispToSILinear.
    ''' </summary>
    Private mfWallThickForm As Single
    ''' <summary>
    ''' Ligament value for embedded flaws, in display units. CheckFracVars rejects a run when twice
    ''' this value plus the depth exceeds the wall thickness.
    ''' </summary>
    Private mf_Geo_L_p_Form As Single
    Private mf_twWeldThroatForm As Single
    'Common variables between Formulations (Global Flaw Information - Fracture)
    Private mbGeoDefShort As Boolean
    Private miFlawLen As Short
    ''' <summary>
    ''' Selects where flaw sizes come from. With 0 a single flaw is taken from the form fields, and
    ''' with 1 from the mf_aDepthFrac/mf_cLenFrac arrays. With 2 only array bounds are checked,
    ''' results are labelled as critical length results and saves use the .fr3 extension.
    ''' </summary>
    Private miFracGeoOpts As Short
    Private msFracCGDFile As String
    'Global Variables from stress Form (Global Stresses - Fracture)
    Private mbParallel As Boolean
    ''' <summary>
    ''' Stress input option checked by CheckFracVars for NG18: 1 requires fMaxPressureForm, and 2
    ''' requires membrane or bending stress.
    ''' </summary>
    Private miOptStressFrac As Short
    ''' <summary>
    ''' When True, together with a weld location and miStressDefn = 2, a change of flaw-weld
    ''' orientation or bending restraint prompts for recalculating secondary stresses. For NG18 it
    ''' also makes secondary membrane or bending stress required.
    ''' </summary>
    Private mbIncludeSStress As Boolean
    Private mbChkPostWeld As Boolean
    Private mbChkPfLdAfter As Boolean
    Private mbCheckPfLd As Boolean
    Private mfProofLoad As Single
    Private mfMaxMemFrm As Single
    Private mfMaxBendFrm As Single
    Private mfMaxPressureForm As Single
    Private mf2ndMemFrm As Single
    Private mf2ndBendFrm As Single
    Private mfMaxMembrane2 As Single
    Private mfMaxBending2 As Single
    Private mfMaxMemFrm2 As Single
    Private mfMaxBendFrm2 As Single
    Private mfMechMemFrm As Single
    Private mfMechBendFrm As Single
    Private mfMaxPFrm As Single
    Private mfAxialFrm As Single
    Private mfMomentFrm As Single
    ''' <summary>
    ''' Defaults to True in ResetFracStresses, where it is tied to the primary load checkbox.
    ''' </summary>
    Private mbStressPLoad As Boolean
    Private miCSINOUT As Short
    'Fracture Constants
    Private mbFracSCF As Boolean
    ''' <summary>
    ''' Stress concentration and magnification factors, all 1 by default from ResetSCFs.
    ''' CheckFracVars stops a run without a message if any of ktm, ktb, Mkm, Mkb or km is zero.
    ''' </summary>
    Private mf_ktm As Single
    Private mf_ktb As Single
    Private mf_Mkm As Single
    Private mf_Mkb As Single
    Private mf_km As Single
    Private mfMkmSurface As Single
    Private mfMkbSurface As Single
    Private mfMkmDeep As Single
    Private mfMkbDeep As Single
    ''' <summary>
    ''' Partial safety factors used by SetPSF: flaw sizes and stresses are multiplied by them, while
    ''' yield strength and CTOD are divided by them. ResetPSFs sets each one to 1 and bPSF to False.
    ''' </summary>
    Private mfPSFStress As Single
    Private mfPSFa As Single
    Private mfPSFc As Single
    Private mfPSFCTOD As Single
    Private mfPSFYs As Single
    Private mbPSF As Boolean
    Private mbWeldPenetration As Boolean
    Private miStressesFracOpt As Short
    'Inputs for files to stress form (single stress pt. in adv. ops.)
    Private mbGas As Boolean
    ''' <summary>
    ''' True when the bending restraint combo is at index 0 ("Normal") and False for "None (pin
    ''' joint)". It defaults to True.
    ''' </summary>
    Private mbBendRest As Boolean
    ''' <summary>
    ''' Appendix K applied stress, computed in CheckFracVars from the membrane and bending stresses
    ''' and the SCFs and then compared with mfFlowStress.
    ''' </summary>
    Private mfStressAppK As Single
    ''' <summary>
    ''' Stress definition code checked by CheckFracVars for NG18: 1 requires the mean/transfer
    ''' stress arrays and a node count, and 2 requires the individually entered form stresses.
    ''' </summary>
    Private miStressDefn As Short
    ''' <summary>
    ''' Set by CMDFracReadStress for curved shells outside Appendix K: 2 when the user answers Yes
    ''' to mechanical loading, 1 otherwise.
    ''' </summary>
    Private miCSLoading As Short
    'Geometry Form
    Private mf_aDepthForm As Single
    Private mf_cLengthForm As Single
    Private mf_ateff As Single
    ''' <summary>
    ''' Depth-to-wall-thickness ratio, recomputed from md_aDepth(1) and the SI wall thickness in
    ''' CMDFracReadStress and SetFracVars.
    ''' </summary>
    Private mf_atRatio As Single
    Private mf_teff As Single
    Private miCSThinThickWall As Short
    ''' <summary>
    ''' Depth-to-half-length ratio a/c taken from element 1 of md_aDepth and md_cLength.
    ''' </summary>
    Private mf_acRatio As Single
    'Material Form
    Private miChosenMtl As Short
    Private miChosenMtlWM As Short
    Private mfNG18YoungMod As Single
    Private mfNG18CVNArea As Single
    Private mfNG18CVN As Single
    Private msMtlName As String
    Private mfYs As Single
    Private mfUTS As Single
    Private mdCTOD As Double
    Private mfYoungMod As Single
    Private mfCVNArea As Single
    Private mfCVN As Single
    Private msMtlNameWM As String
    Private mfYsWM As Single
    Private mfUTSWM As Single
    Private mdCTODWM As Double
    Private msStressStrainFile As String
    'Used to save unaffected original material values PSF Stress
    Private mfPSF_OrigYS As Single
    Private mfPSF_OrigYSWM As Single
    Private mdPSF_OrigCTOD As Double
    Private mdPSF_OrigCTODWM As Double
    Private mfPoisson As Single
    Private mfMinYs As Single
    Private mfMinUTS As Single
    Private mfMaxMembrane As Single
    Private mfMaxBending As Single
    Private mfCSCircThruMoment As Single
    'Used to save unaffected original stress values for PSF Stress
    Private mfPSF_OrigMem As Single
    Private mfPSF_OrigBend As Single
    ''' <summary>
    ''' Upper bound for the Appendix K applied stress. A larger fStressAppK stops the run in
    ''' CheckFracVars.
    ''' </summary>
    Private mfFlowStress As Single
    Private mfSecondMem As Single
    Private mfSecondBend As Single
    Private miLoadType As Short
    Private msStressPath As String
    Private mbWeldToeSCF As Boolean
    Private mfMkbDeepform As Single
    Private mfMkmDeepform As Single
    Private mf_Mkmform As Single
    Private mf_Mkbform As Single
    Private mfMkmSurfaceform As Single
    Private mfMkbSurfaceform As Single
    Private mlUTSCnt As Long
    Private mfFlawDepthLp As Single

    'Fracture Global Variables
    Public miListIndex As Short
    Public mbFRead As Boolean
    ''' <summary>
    ''' Kept as a Single but used only as an index offset: the code sets it to 2 and reads element
    ''' CInt(mfCnt - 1), which is element 1.
    ''' </summary>
    Public mfCnt As Single
    ''' <summary>
    ''' Node count. It sizes the first dimension of mf_KIIntenseRes on a first run, makes
    ''' FracFirstRunCheck show the loop dialog when above 1, and makes saved .fr3 names carry the
    ''' node number.
    ''' </summary>
    Public iNodeCount As Integer
    Public miMtl As Short
    Public msBatchQA As String
    Public mbMultiStress As Boolean
    ''' <summary>
    ''' Set to 1 just before a stress file is read by clsFileIORead.
    ''' </summary>
    Public miFormSwitch As Short
    ''' <summary>
    ''' True only while a chart button handler is running. CMDFracRunCalcs saves it before the
    ''' BS7910 run and restores it afterwards.
    ''' </summary>
    Public mbButtChart As Boolean
    ''' <summary>
    ''' Reset to 0 at the start of each run. A value of 2 means the case dialog was cancelled, which
    ''' makes PreFracCalcs abort and FracFirstRunCheck reset the run button.
    ''' </summary>
    Public miContinueLoop As Integer
    Public miNodeCount As Integer
    Public mbChckSaveNamed As Boolean
    ''' <summary>
    ''' Makes the loop information dialog appear only once per analysis. FracFirstRunCheck clears it
    ''' when the run button reads "Run Analysis".
    ''' </summary>
    Public mbFracLoopDlgOpen As Boolean
    ''' <summary>
    ''' Node number zeroed by SetFracVars and appended to .fr3 save names when there are several
    ''' nodes.
    ''' </summary>
    Public miNode As Integer
    Public mbFracture As Boolean
    Public miModule As Short
    Public mbBeforeStressFrmLd As Boolean
    ''' <summary>
    ''' False for formulation 2 and True for formulation 6, set just before the NG18 calculation
    ''' object is created.
    ''' </summary>
    Public mbIsModLnSec As Boolean

    ''' <summary>
    ''' Stress arrays read from a file. RedimStressVars shrinks each to a single element before a
    ''' new file is loaded.
    ''' </summary>
    Public msCaseName() As String
    'dyn variables used in SS between files (Changes with file load)
    Public mfMeanMem() As Single
    Public mfMeanBend() As Single
    Public mfMtf() As Single
    Public mfBtf() As Single
    Public mfSMem() As Single
    Public mfSBend() As Single
    Public mfLifeFrac() As Single
    Public mfNCycleFrac() As Single
    Public mfLife() As Single
    Public mfCycles() As Single

    'Results Variables
    'PSF Stress Variables
    Public mdPSF_Origa() As Double
    Public mdPSF_Origc() As Double
    Public mfTStress() As Single
    Public mfTStrain() As Single

    Public mbFracCalced As Boolean
    Public msFracStatus As String
    Public mfMkmDCalc As Single
    Public mfMkbDCalc As Single
    Public mfMkmSCalc As Single
    Public mfMkbSCalc As Single
    ''' <summary>
    ''' Calculation flaw depths and half-lengths, used from index 1 upward; loops here never touch
    ''' index 0. Set_a_c_Calcs fills them scaled by gfDispToSILinear, or by gfDispToIMPLinear for
    ''' NG18 array input.
    ''' </summary>
    Public md_aDepth() As Double
    Public md_cLength() As Double
    ''' <summary>
    ''' Flaw sizes in display units for the array input option (iFracGeoOpts = 1). They are read by
    ''' index 1 up to the upper bound of md_aDepth.
    ''' </summary>
    Public mf_aDepthFrac() As Single
    Public mf_cLenFrac() As Single
    'BS79102B Results
    Public mf_KIIntenseRes(,) As Single
    ''' <summary>
    ''' Reallocated to three elements at the start of every run.
    ''' </summary>
    Public mf_KIstressIntense() As Single 'Fracture mechanics stress intensity
    ''' <summary>
    ''' Redimensioned to miNodeCount + 1 elements when the run button reads "Run Analysis".
    ''' </summary>
    Public mf_aDepthRes() As Single
    Public mf_cLenRes() As Single
    Public miNodes As Integer
    'Appendix K Results
    Public mdAppK_GeoLimit() As Double
    Public mdAppK_L1max() As Double
    Public mdAppK_L2Max() As Double
    ''' <summary>
    ''' A flaw is reported ACCEPTABLE only when both the brittle fracture and the plastic collapse
    ''' entries are True for that loop.
    ''' </summary>
    Public mbAppK_BritFracPass() As Boolean
    Public mbAppK_PlasticColPass() As Boolean
    ''' <summary>
    ''' Safety factor per loop. A value of 1 or less turns the result label red.
    ''' </summary>
    Public mfSafeFacRes() As Single
    Public msAppKPassFail() As String
    Public mf_aFracRes() As Single
    Public mf_atFracRes() As Single
    Public mf_LrRes() As Single
    Public mf_DelrRes() As Single

    Public mfTimeRes() As Single
    Public mfFailLineRes() As Single
    ''' <summary>
    ''' Set to 2 by SetFracVars before each BS7910 run and passed to the chart setup routines.
    ''' </summary>
    Public ml_FracFail As Long
    'NG18 Results
    Public mfNG18FailP() As Single
    Public mfNG182c() As Single
    Public mfNG18DependFail As Single
    Public mfNG18FinFailP As Single
    Public mfNG18RuptureP As Single
    Public mfNG18FailPCrit(,) As Single
    'Surface Analysis Dynamic
    Public mf_cFracRes() As Single
    Public miEmbedSurfIndex As Integer
    Public mfLoadRatio As Single
    Public mfRfracRatio As Single
    Public mfLrmax As Single
    Public mfPlotDelr() As Single
    Public mfPlotLr() As Single
    ''' <summary>
    ''' BS7910 safety factor. Set7910FracGlobal shows it in red when it is 1 or less.
    ''' </summary>
    Public mfSafetyFac As Single
    Public mdLkBkRatio As Double
    Public mbLBBLeak As Boolean
    Public mfCycleRes() As Single
    Public msLBBResults() As String
    Public mfPlotLrLine() As Single
    Public mfPlotDelrLine() As Single
    Public mf_cFracResCrit(,) As Single
    Public mf_atFracResCrit(,) As Single
    Public mf_aFracResCrit(,) As Single  'end Results Variables

    Public md_aDepthFrac() As Double
    Public md_cLenFrac() As Double
#End Region

#Region "Properties"
    ''' <summary>
    ''' The properties in this region only store and return their fields, with no checks. A setter
    ''' accepts any value, including codes that the combo handlers never produce.
    ''' </summary>
    Public Property iFRACUnits() As Integer
        Get
            Return miFRACUnits
        End Get
        Set(ByVal value As Integer)
            miFRACUnits = value
        End Set
    End Property
    Public Property sUnits() As String
        Get
            Return msUnits
        End Get
        Set(ByVal value As String)
            msUnits = value
        End Set
    End Property
    Public Property iSectionType() As Short
        Get
            Return miSectionType
        End Get
        Set(ByVal value As Short)
            miSectionType = value
        End Set
    End Property
    Public Property iFlawOrientation() As Short
        Get
            Return miFlawOrientation
        End Get
        Set(ByVal value As Short)
            miFlawOrientation = value
        End Set
    End Property
    Public Property iFlawType() As Short
        Get
            Return miFlawType
        End Get
        Set(ByVal value As Short)
            miFlawType = value
        End Set
    End Property
    Public Property iFlawLocation() As Short
        Get
            Return miFlawLocation
        End Get
        Set(ByVal value As Short)
            miFlawLocation = value
        End Set
    End Property
    Public Property bLBB() As Boolean
        Get
            Return mbLBB
        End Get
        Set(ByVal value As Boolean)
            mbLBB = value
        End Set
    End Property
    Public Property iRadioStress() As Short
        Get
            Return miRadioStress
        End Get
        Set(ByVal value As Short)
            miRadioStress = value
        End Set
    End Property
    Public Property iFracLoop() As Integer
        Get
            Return miFracLoop
        End Get
        Set(ByVal value As Integer)
            miFracLoop = value
        End Set
    End Property
    Public Property iUnitsFrac() As Short
        Get
            Return miUnitsFrac
        End Get
        Set(ByVal value As Short)
            miUnitsFrac = value
        End Set
    End Property
    Public Property f_aFracFrm() As Single
        Get
            Return mf_aFracFrm
        End Get
        Set(ByVal value As Single)
            mf_aFracFrm = value
        End Set
    End Property
    Public Property f_cFracFrm() As Single
        Get
            Return mf_cFracFrm
        End Get
        Set(ByVal value As Single)
            mf_cFracFrm = value
        End Set
    End Property
    Public Property fPipeDForm() As Single
        Get
            Return mfPipeDForm
        End Get
        Set(ByVal value As Single)
            mfPipeDForm = value
        End Set
    End Property
    Public Property fPlateWidthForm() As Single
        Get
            Return mfPlateWidthForm
        End Get
        Set(ByVal value As Single)
            mfPlateWidthForm = value
        End Set
    End Property
    Public Property fWallThickForm() As Single
        Get
            Return mfWallThickForm
        End Get
        Set(ByVal value As Single)
            mfWallThickForm = value
        End Set
    End Property
    Public Property f_Geo_L_p_Form() As Single
        Get
            Return mf_Geo_L_p_Form
        End Get
        Set(ByVal value As Single)
            mf_Geo_L_p_Form = value
        End Set
    End Property
    Public Property f_twWeldThroatForm() As Single
        Get
            Return mf_twWeldThroatForm
        End Get
        Set(ByVal value As Single)
            mf_twWeldThroatForm = value
        End Set
    End Property
    Public Property bGeoDefShort() As Boolean
        Get
            Return mbGeoDefShort
        End Get
        Set(ByVal value As Boolean)
            mbGeoDefShort = value
        End Set
    End Property
    Public Property iFlawLen() As Short
        Get
            Return miFlawLen
        End Get
        Set(ByVal value As Short)
            miFlawLen = value
        End Set
    End Property
    Public Property iFracGeoOpts() As Short
        Get
            Return miFracGeoOpts
        End Get
        Set(ByVal value As Short)
            miFracGeoOpts = value
        End Set
    End Property
    Public Property sFracCGDFile() As String
        Get
            Return msFracCGDFile
        End Get
        Set(ByVal value As String)
            msFracCGDFile = value
        End Set
    End Property
    Public Property bParallel() As Boolean
        Get
            Return mbParallel
        End Get
        Set(ByVal value As Boolean)
            mbParallel = value
        End Set
    End Property
    Public Property iOptStressFrac() As Short
        Get
            Return miOptStressFrac
        End Get
        Set(ByVal value As Short)
            miOptStressFrac = value
        End Set
    End Property
    Public Property bIncludeSStress() As Boolean
        Get
            Return mbIncludeSStress
        End Get
        Set(ByVal value As Boolean)
            mbIncludeSStress = value
        End Set
    End Property
    Public Property bChkPostWeld() As Boolean
        Get
            Return mbChkPostWeld
        End Get
        Set(ByVal value As Boolean)
            mbChkPostWeld = value
        End Set
    End Property
    Public Property bChkPfLdAfter() As Boolean
        Get
            Return mbChkPfLdAfter
        End Get
        Set(ByVal value As Boolean)
            mbChkPfLdAfter = value
        End Set
    End Property
    Public Property bCheckPfLd() As Boolean
        Get
            Return mbCheckPfLd
        End Get
        Set(ByVal value As Boolean)
            mbCheckPfLd = value
        End Set
    End Property
    Public Property fProofLoad() As Single
        Get
            Return mfProofLoad
        End Get
        Set(ByVal value As Single)
            mfProofLoad = value
        End Set
    End Property
    Public Property fMaxMemFrm() As Single
        Get
            Return mfMaxMemFrm
        End Get
        Set(ByVal value As Single)
            mfMaxMemFrm = value
        End Set
    End Property
    Public Property fMaxBendFrm() As Single
        Get
            Return mfMaxBendFrm
        End Get
        Set(ByVal value As Single)
            mfMaxBendFrm = value
        End Set
    End Property
    Public Property fMaxPressureForm() As Single
        Get
            Return mfMaxPressureForm
        End Get
        Set(ByVal value As Single)
            mfMaxPressureForm = value
        End Set
    End Property
    Public Property f2ndMemFrm() As Single
        Get
            Return mf2ndMemFrm
        End Get
        Set(ByVal value As Single)
            mf2ndMemFrm = value
        End Set
    End Property
    Public Property f2ndBendFrm() As Single
        Get
            Return mf2ndBendFrm
        End Get
        Set(ByVal value As Single)
            mf2ndBendFrm = value
        End Set
    End Property
    Public Property fMaxMembrane2() As Single
        Get
            Return mfMaxMembrane2
        End Get
        Set(ByVal value As Single)
            mfMaxMembrane2 = value
        End Set
    End Property
    Public Property fMaxBending2() As Single
        Get
            Return mfMaxBending2
        End Get
        Set(ByVal value As Single)
            mfMaxBending2 = value
        End Set
    End Property
    Public Property fMaxMemFrm2() As Single
        Get
            Return mfMaxMemFrm2
        End Get
        Set(ByVal value As Single)
            mfMaxMemFrm2 = value
        End Set
    End Property
    Public Property fMaxBendFrm2() As Single
        Get
            Return mfMaxBendFrm2
        End Get
        Set(ByVal value As Single)
            mfMaxBendFrm2 = value
        End Set
    End Property
    Public Property fMechMemFrm() As Single
        Get
            Return mfMechMemFrm
        End Get
        Set(ByVal value As Single)
            mfMechMemFrm = value
        End Set
    End Property
    Public Property fMechBendFrm() As Single
        Get
            Return mfMechBendFrm
        End Get
        Set(ByVal value As Single)
            mfMechBendFrm = value
        End Set
    End Property
    Public Property fMaxPFrm() As Single
        Get
            Return mfMaxPFrm
        End Get
        Set(ByVal value As Single)
            mfMaxPFrm = value
        End Set
    End Property
    Public Property fAxialFrm() As Single
        Get
            Return mfAxialFrm
        End Get
        Set(ByVal value As Single)
            mfAxialFrm = value
        End Set
    End Property
    Public Property fMomentFrm() As Single
        Get
            Return mfMomentFrm
        End Get
        Set(ByVal value As Single)
            mfMomentFrm = value
        End Set
    End Property
    Public Property bStressPLoad() As Boolean
        Get
            Return mbStressPLoad
        End Get
        Set(ByVal value As Boolean)
            mbStressPLoad = value
        End Set
    End Property
    Public Property iCSINOUT() As Short
        Get
            Return miCSINOUT
        End Get
        Set(ByVal value As Short)
            miCSINOUT = value
        End Set
    End Property
    Public Property bFracSCF() As Boolean
        Get
            Return mbFracSCF
        End Get
        Set(ByVal value As Boolean)
            mbFracSCF = value
        End Set
    End Property
    Public Property f_ktm() As Single
        Get
            Return mf_ktm
        End Get
        Set(ByVal value As Single)
            mf_ktm = value
        End Set
    End Property
    Public Property f_ktb() As Single
        Get
            Return mf_ktb
        End Get
        Set(ByVal value As Single)
            mf_ktb = value
        End Set
    End Property
    Public Property f_Mkm() As Single
        Get
            Return mf_Mkm
        End Get
        Set(ByVal value As Single)
            mf_Mkm = value
        End Set
    End Property
    Public Property f_Mkb() As Single
        Get
            Return mf_Mkb
        End Get
        Set(ByVal value As Single)
            mf_Mkb = value
        End Set
    End Property
    Public Property f_km() As Single
        Get
            Return mf_km
        End Get
        Set(ByVal value As Single)
            mf_km = value
        End Set
    End Property
    Public Property fMkmSurface() As Single
        Get
            Return mfMkmSurface
        End Get
        Set(ByVal value As Single)
            mfMkmSurface = value
        End Set
    End Property
    Public Property fMkbSurface() As Single
        Get
            Return mfMkbSurface
        End Get
        Set(ByVal value As Single)
            mfMkbSurface = value
        End Set
    End Property
    Public Property fMkmDeep() As Single
        Get
            Return mfMkmDeep
        End Get
        Set(ByVal value As Single)
            mfMkmDeep = value
        End Set
    End Property
    Public Property fMkbDeep() As Single
        Get
            Return mfMkbDeep
        End Get
        Set(ByVal value As Single)
            mfMkbDeep = value
        End Set
    End Property
    Public Property fPSFStress() As Single
        Get
            Return mfPSFStress
        End Get
        Set(ByVal value As Single)
            mfPSFStress = value
        End Set
    End Property
    Public Property fPSFa() As Single
        Get
            Return mfPSFa
        End Get
        Set(ByVal value As Single)
            mfPSFa = value
        End Set
    End Property
    Public Property fPSFc() As Single
        Get
            Return mfPSFc
        End Get
        Set(ByVal value As Single)
            mfPSFc = value
        End Set
    End Property
    Public Property fPSFCTOD() As Single
        Get
            Return mfPSFCTOD
        End Get
        Set(ByVal value As Single)
            mfPSFCTOD = value
        End Set
    End Property
    Public Property fPSFYs() As Single
        Get
            Return mfPSFYs
        End Get
        Set(ByVal value As Single)
            mfPSFYs = value
        End Set
    End Property
    Public Property bPSF() As Boolean
        Get
            Return mbPSF
        End Get
        Set(ByVal value As Boolean)
            mbPSF = value
        End Set
    End Property
    Public Property bWeldPenetration() As Boolean
        Get
            Return mbWeldPenetration
        End Get
        Set(ByVal value As Boolean)
            mbWeldPenetration = value
        End Set
    End Property
    Public Property iStressesFracOpt() As Short
        Get
            Return miStressesFracOpt
        End Get
        Set(ByVal value As Short)
            miStressesFracOpt = value
        End Set
    End Property
    Public Property bGas() As Boolean
        Get
            Return mbGas
        End Get
        Set(ByVal value As Boolean)
            mbGas = value
        End Set
    End Property
    Public Property bBendRest() As Boolean
        Get
            Return mbBendRest
        End Get
        Set(ByVal value As Boolean)
            mbBendRest = value
        End Set
    End Property
    Public Property fStressAppK() As Single
        Get
            Return mfStressAppK
        End Get
        Set(ByVal value As Single)
            mfStressAppK = value
        End Set
    End Property
    Public Property iStressDefn() As Short
        Get
            Return miStressDefn
        End Get
        Set(ByVal value As Short)
            miStressDefn = value
        End Set
    End Property
    Public Property iCSLoading() As Short
        Get
            Return miCSLoading
        End Get
        Set(ByVal value As Short)
            miCSLoading = value
        End Set
    End Property
    Public Property f_aDepthForm() As Single
        Get
            Return mf_aDepthForm
        End Get
        Set(ByVal value As Single)
            mf_aDepthForm = value
        End Set
    End Property
    Public Property f_cLengthForm() As Single
        Get
            Return mf_cLengthForm
        End Get
        Set(ByVal value As Single)
            mf_cLengthForm = value
        End Set
    End Property
    Public Property f_ateff() As Single
        Get
            Return mf_ateff
        End Get
        Set(ByVal value As Single)
            mf_ateff = value
        End Set
    End Property
    Public Property f_atRatio() As Single
        Get
            Return mf_atRatio
        End Get
        Set(ByVal value As Single)
            mf_atRatio = value
        End Set
    End Property
    Public Property f_teff() As Single
        Get
            Return mf_teff
        End Get
        Set(ByVal value As Single)
            mf_teff = value
        End Set
    End Property
    Public Property iCSThinThickWall() As Short
        Get
            Return miCSThinThickWall
        End Get
        Set(ByVal value As Short)
            miCSThinThickWall = value
        End Set
    End Property
    Public Property f_acRatio() As Single
        Get
            Return mf_acRatio
        End Get
        Set(ByVal value As Single)
            mf_acRatio = value
        End Set
    End Property
    Public Property iChosenMtl() As Short
        Get
            Return miChosenMtl
        End Get
        Set(ByVal value As Short)
            miChosenMtl = value
        End Set
    End Property
    Public Property iChosenMtlWM() As Short
        Get
            Return miChosenMtlWM
        End Get
        Set(ByVal value As Short)
            miChosenMtlWM = value
        End Set
    End Property
    Public Property fNG18YoungMod() As Single
        Get
            Return mfNG18YoungMod
        End Get
        Set(ByVal value As Single)
            mfNG18YoungMod = value
        End Set
    End Property
    Public Property fNG18CVNArea() As Single
        Get
            Return mfNG18CVNArea
        End Get
        Set(ByVal value As Single)
            mfNG18CVNArea = value
        End Set
    End Property
    Public Property fNG18CVN() As Single
        Get
            Return mfNG18CVN
        End Get
        Set(ByVal value As Single)
            mfNG18CVN = value
        End Set
    End Property
    Public Property sMtlName() As String
        Get
            Return msMtlName
        End Get
        Set(ByVal value As String)
            msMtlName = value
        End Set
    End Property
    Public Property fYs() As Single
        Get
            Return mfYs
        End Get
        Set(ByVal value As Single)
            mfYs = value
        End Set
    End Property
    Public Property fUTS() As Single
        Get
            Return mfUTS
        End Get
        Set(ByVal value As Single)
            mfUTS = value
        End Set
    End Property
    Public Property dCTOD() As Double
        Get
            Return mdCTOD
        End Get
        Set(ByVal value As Double)
            mdCTOD = value
        End Set
    End Property
    Public Property fYoungMod() As Single
        Get
            Return mfYoungMod
        End Get
        Set(ByVal value As Single)
            mfYoungMod = value
        End Set
    End Property
    Public Property fCVNArea() As Single
        Get
            Return mfCVNArea
        End Get
        Set(ByVal value As Single)
            mfCVNArea = value
        End Set
    End Property
    Public Property fCVN() As Single
        Get
            Return mfCVN
        End Get
        Set(ByVal value As Single)
            mfCVN = value
        End Set
    End Property
    Public Property sMtlNameWM() As String
        Get
            Return msMtlNameWM
        End Get
        Set(ByVal value As String)
            msMtlNameWM = value
        End Set
    End Property
    Public Property fYsWM() As Single
        Get
            Return mfYsWM
        End Get
        Set(ByVal value As Single)
            mfYsWM = value
        End Set
    End Property
    Public Property fUTSWM() As Single
        Get
            Return mfUTSWM
        End Get
        Set(ByVal value As Single)
            mfUTSWM = value
        End Set
    End Property
    Public Property dCTODWM() As Double
        Get
            Return mdCTODWM
        End Get
        Set(ByVal value As Double)
            mdCTODWM = value
        End Set
    End Property
    Public Property sStressStrainFile() As String
        Get
            Return msStressStrainFile
        End Get
        Set(ByVal value As String)
            msStressStrainFile = value
        End Set
    End Property
    Public Property fPSF_OrigYS() As Single
        Get
            Return mfPSF_OrigYS
        End Get
        Set(ByVal value As Single)
            mfPSF_OrigYS = value
        End Set
    End Property
    Public Property fPSF_OrigYSWM() As Single
        Get
            Return mfPSF_OrigYSWM
        End Get
        Set(ByVal value As Single)
            mfPSF_OrigYSWM = value
        End Set
    End Property
    Public Property dPSF_OrigCTOD() As Double
        Get
            Return mdPSF_OrigCTOD
        End Get
        Set(ByVal value As Double)
            mdPSF_OrigCTOD = value
        End Set
    End Property
    Public Property dPSF_OrigCTODWM() As Double
        Get
            Return mdPSF_OrigCTODWM
        End Get
        Set(ByVal value As Double)
            mdPSF_OrigCTODWM = value
        End Set
    End Property
    Public Property fPoisson() As Single
        Get
            Return mfPoisson
        End Get
        Set(ByVal value As Single)
            mfPoisson = value
        End Set
    End Property
    Public Property fMinYs() As Single
        Get
            Return mfMinYs
        End Get
        Set(ByVal value As Single)
            mfMinYs = value
        End Set
    End Property
    Public Property fMinUTS() As Single
        Get
            Return mfMinUTS
        End Get
        Set(ByVal value As Single)
            mfMinUTS = value
        End Set
    End Property
    Public Property fMaxMembrane() As Single
        Get
            Return mfMaxMembrane
        End Get
        Set(ByVal value As Single)
            mfMaxMembrane = value
        End Set
    End Property
    Public Property fMaxBending() As Single
        Get
            Return mfMaxBending
        End Get
        Set(ByVal value As Single)
            mfMaxBending = value
        End Set
    End Property
    Public Property fCSCircThruMoment() As Single
        Get
            Return mfCSCircThruMoment
        End Get
        Set(ByVal value As Single)
            mfCSCircThruMoment = value
        End Set
    End Property
    Public Property fPSF_OrigMem() As Single
        Get
            Return mfPSF_OrigMem
        End Get
        Set(ByVal value As Single)
            mfPSF_OrigMem = value
        End Set
    End Property
    Public Property fPSF_OrigBend() As Single
        Get
            Return mfPSF_OrigBend
        End Get
        Set(ByVal value As Single)
            mfPSF_OrigBend = value
        End Set
    End Property
    Public Property fFlowStress() As Single
        Get
            Return mfFlowStress
        End Get
        Set(ByVal value As Single)
            mfFlowStress = value
        End Set
    End Property
    Public Property fSecondMem() As Single
        Get
            Return mfSecondMem
        End Get
        Set(ByVal value As Single)
            mfSecondMem = value
        End Set
    End Property
    Public Property fSecondBend() As Single
        Get
            Return mfSecondBend
        End Get
        Set(ByVal value As Single)
            mfSecondBend = value
        End Set
    End Property
    Public Property iLoadType() As Short
        Get
            Return miLoadType
        End Get
        Set(ByVal value As Short)
            miLoadType = value
        End Set
    End Property
    Public Property sStressPath() As String
        Get
            Return msStressPath
        End Get
        Set(ByVal value As String)
            msStressPath = value
        End Set
    End Property
    Public Property bWeldToeSCF() As Boolean
        Get
            Return mbWeldToeSCF
        End Get
        Set(ByVal value As Boolean)
            mbWeldToeSCF = value
        End Set
    End Property
    Public Property fMkmDeepform() As Single
        Get
            Return mfMkmDeepform
        End Get
        Set(ByVal value As Single)
            mfMkmDeepform = value
        End Set
    End Property
    Public Property fMkbDeepform() As Single
        Get
            Return mfMkbDeepform
        End Get
        Set(ByVal value As Single)
            mfMkbDeepform = value
        End Set
    End Property
    Public Property f_Mkmform() As Single
        Get
            Return mf_Mkmform
        End Get
        Set(ByVal value As Single)
            mf_Mkmform = value
        End Set
    End Property
    Public Property f_Mkbform() As Single
        Get
            Return mf_Mkbform
        End Get
        Set(ByVal value As Single)
            mf_Mkbform = value
        End Set
    End Property
    Public Property fMkbSurfaceform() As Single
        Get
            Return mfMkbSurfaceform
        End Get
        Set(ByVal value As Single)
            mfMkbSurfaceform = value
        End Set
    End Property
    Public Property fMkmSurfaceform() As Single
        Get
            Return mfMkmSurfaceform
        End Get
        Set(ByVal value As Single)
            mfMkmSurfaceform = value
        End Set
    End Property
    Public Property lUTSCnt() As Long
        Get
            Return mlUTSCnt
        End Get
        Set(ByVal value As Long)
            mlUTSCnt = value
        End Set
    End Property
    Public Property fFlawDepthLp() As Single
        Get
            Return mfFlawDepthLp
        End Get
        Set(ByVal value As Single)
            mfFlawDepthLp = value
        End Set
    End Property
#End Region

#Region "INITIALIZATION"

    ''' <summary>
    ''' Only the label text changes; no stored length is converted. Callers pass "mm" or "in".
    ''' </summary>
    Public Sub FracGlobFrmUnits(ByVal sUnits As String)
        ' Change all the labels and in case the units have been changed
        With frmMain
            .lblFracDepthUnits.Text = sUnits
            .lblFracLenUnits.Text = sUnits
            .lblFracMtlUnits.Text = sUnits
        End With
    End Sub
    ''' <summary>
    ''' The order matters. Combos are unlocked before SetFracCombos refills them and resets the
    ''' codes. DisableFracButtons then reads giFracForm and the fresh codes.
    ''' InitializeCommonFracVars runs InitAppK, which sets the Appendix K location after the reset
    ''' to 0. The chart and the result labels come last.
    ''' </summary>
    Public Sub InitializeFracture()
        LockFracCbos(False) 'Unlock the Fract combos

        SetFracCombos()  ' Set up the defaults for the form

        DisableFracButtons() 'Turn off all buttons

        InitializeCommonFracVars() 'Initialize variables that are common to both B7910 and NG18

        ResetFracChart() ' Set the chart defaults
        ResetGlobalFrmResults()
    End Sub
    ''' <summary>
    ''' DropDownList stops the user typing free text, while DropDown allows it. The handlers cope
    ''' with typed text by matching lower-cased strings and falling back to code 0.
    ''' </summary>
    Private Sub LockFracCbos(ByVal bLock As Boolean)

        With frmMain
            If bLock Then
                'Does not prevent user from making entry alter but just makes the list less obtrusive
                .cboFracOrient.DropDownStyle = ComboBoxStyle.DropDownList
                .cboFracSection.DropDownStyle = ComboBoxStyle.DropDownList
                .cboFracSection.DropDownStyle = ComboBoxStyle.DropDownList
            Else
                .cboFracOrient.DropDownStyle = ComboBoxStyle.DropDown
                .cboFracSection.DropDownStyle = ComboBoxStyle.DropDown
                .cboFracSection.DropDownStyle = ComboBoxStyle.DropDown
            End If
        End With
    End Sub
    ''' <summary>
    ''' Under Appendix K the lists are trimmed: section offers only the pipe, orientation only
    ''' "Circumferential", and flaw type "Surface Flaw" and "Embedded Flaw". The codes are then set
    ''' to 1, 1, 1 and 0 whatever the combo texts show.
    ''' </summary>
    Private Sub SetFracCombos()
        ClearFracCbos()         'Clear all the combos
        IsEnabledFracCbos(False)
        FracCboAddFlawSection()   'Add Flaw Section to this dropdown box
        FracCboAddFlawOrient()    ' Add Flaw Orientation to this dropdown box
        FracCboAddFlawTypes()    ' Add Flaw Type to this dropdown box
        FracCboAddFlawLoc()
        If giFracForm = 5 Then  'Appendix K
            SetFracAppendixKCbos()
        End If

        iSectionType = 1
        iFlawOrientation = 1
        iFlawType = 1
        iFlawLocation = 0
    End Sub

    Private Sub ClearFracCbos()
        With frmMain
            .cboFracSection.Items.Clear()
            .cboFracOrient.Items.Clear()
            .cboFracFlawType.Items.Clear()
            .cboFracLocation.Items.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Under Appendix K the location combo stays disabled whatever argument is passed, because
    ''' InitAppK fixes the location at weld metal.
    ''' </summary>
    Private Sub IsEnabledFracCbos(ByVal bEnable As Boolean)
        'Enables/disables the Fracture form comboboxes

        frmMain.cboFracOrient.Enabled = bEnable
        frmMain.cboFracFlawType.Enabled = bEnable
        If giFracForm = 5 Then
            bEnable = False
        End If
        frmMain.cboFracLocation.Enabled = bEnable
    End Sub
    ''' <summary>
    ''' The combo text is set to a placeholder that no handler accepts as a valid section, so the
    ''' code stays 0 until a real item is picked.
    ''' </summary>
    Private Sub FracCboAddFlawSection()
        'Add fracture section to pulldown box

        With frmMain
            .cboFracSection.Text = "Section Type"
            .cboFracSection.Items.Add("Curved Shell (Pipe)")
            If Not giFracForm = 5 Then
                .cboFracSection.Items.Add("Flat Plate")
            End If
        End With

    End Sub
    ''' <summary>
    ''' "Axial" is left out under Appendix K, so its list holds only "Circumferential".
    ''' </summary>
    Private Sub FracCboAddFlawOrient()
        'Add fracture orientation to pulldown box

        With frmMain
            .cboFracOrient.Text = "Flaw Orientation"
            If Not giFracForm = 5 Then
                .cboFracOrient.Items.Add("Axial")
            End If

            .cboFracOrient.Items.Add("Circumferential")

        End With

    End Sub
    ''' <summary>
    ''' This reads iSectionType at the time of the call, so "Edge Flaw" appears only if the plate
    ''' code was stored first, as SetFracSectionType does before calling it.
    ''' </summary>
    Private Sub FracCboAddFlawTypes()
        'Add fracture flaw types to pulldown box

        With frmMain
            .cboFracFlawType.Text = "Flaw Type"
            .cboFracFlawType.Items.Add("Surface Flaw")
            If Not giFracForm = 5 Then
                .cboFracFlawType.Items.Add("Through Flaw")
            End If
            .cboFracFlawType.Items.Add("Embedded Flaw")
            If iSectionType = 2 And Not giFracForm = 5 Then
                .cboFracFlawType.Items.Add("Edge Flaw")
            End If
        End With

    End Sub
    ''' <summary>
    ''' "Weld Toe/HAZ" is offered only for formulations 0 and 3. CBOFracLocations also blanks its
    ''' text again when the flaw is not a surface flaw.
    ''' </summary>
    Private Sub FracCboAddFlawLoc()
        'Add fracture location to pulldown box

        With frmMain
            .cboFracLocation.Text = "Flaw Location"
            .cboFracLocation.Items.Add("Base Metal")
            .cboFracLocation.Items.Add("Weld Metal")
            If giFracForm = 0 Or giFracForm = 3 Then
                ' change based on orientation of the flaw with weld
                .cboFracLocation.Items.Add("Weld Toe/HAZ")
            End If
        End With

    End Sub
    ''' <summary>
    ''' Shows the fixed Appendix K section and orientation while keeping orientation and flaw type
    ''' enabled.
    ''' </summary>
    Private Sub SetFracAppendixKCbos()
        With frmMain
            .cboFracSection.Text = "Curved Shell (Pipe)"
            .cboFracOrient.Text = "Circumferential"
            .cboFracOrient.Enabled = True
            .cboFracFlawType.Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' The geometry button stays disabled except for NG18 formulations, which enable it for curved
    ''' shells. Everything that depends on later inputs is switched off, including orientation,
    ''' result and chart commands, material/stress and options, and the result labels are cleared.
    ''' </summary>
    Public Sub DisableFracButtons()
        'Disables most of the fracture buttons

        With frmMain
            'Disabled Buttons
            If Not giFracForm = 2 And Not giFracForm = 6 Then
                .cmdFracGeo.Enabled = False
            ElseIf (giFracForm = 2 Or giFracForm = 6) And iSectionType = 1 Then 'Do not disable geo if NG18 curved shell
                .cmdFracGeo.Enabled = True
                If iFlawType = 1 Then IsEnabledBendRest(True)
            End If
            IsEnabledOrient(False)
            IsEnabledFracResCmds(False)
            IsEnabledFracChartCmds(False)
            IsEnabledFracMtl_Stress(False)
            IsEnabledFracChks(False)
            IsEnabledFormResult(False)
            IsEnabledBendRest(False)
            ResetFracTabResults()
            SetFracResLbls()
            .cmdFracRun.Enabled = False

            .lblFracOr.Enabled = False
            .lblFracResult.Visible = False
            .lblFracSFUnits.Visible = False
            .lblLkorBrk.Visible = False
            .lblFracMtlVal.Text = "Mat."

            .lblFracResult.Text = "RESULT: ACCEPTABLE OR UNACCEPTABLE"
            If .cboFracSection.SelectedIndex > 1 Then .cboFracForm.SelectedIndex = 0

            iRadioStress = 0

        End With
    End Sub
    ''' <summary>
    ''' Disabling also rebuilds the list with its two choices and the placeholder text, so a stale
    ''' selection cannot survive.
    ''' </summary>
    Private Sub IsEnabledBendRest(ByVal bEnable As Boolean)
        frmMain.cboFracBendRest.Enabled = bEnable
        If Not bEnable Then
            frmMain.cboFracBendRest.Items.Clear()
            frmMain.cboFracBendRest.Text = "Bending Restraint"
            frmMain.cboFracBendRest.Items.AddRange(New Object() {"Normal", "None (pin joint)"})
        End If
    End Sub
    ''' <summary>
    ''' Under Appendix K this combo holds the Gas/Liquid product choice, so it is forced on once a
    ''' flaw type is shown. The Parallel/Perpendicular list is rebuilt only outside Appendix K.
    ''' </summary>
    Private Sub IsEnabledOrient(ByVal bEnable As Boolean)
        If giFracForm = 5 And frmMain.cboFracFlawType.Text <> "Flaw Type" Then bEnable = True
        'Enables/disables the Orientation combobox
        frmMain.cboFracOpt1.Enabled = bEnable 'Change by Form Type
        If Not bEnable And Not giFracForm = 5 Then
            frmMain.cboFracOpt1.Items.Clear()
            frmMain.cboFracOpt1.Text = "Flaw-Weld Orientation"
            frmMain.cboFracOpt1.Items.AddRange(New Object() {"Parallel", "Perpendicular"})
        End If
    End Sub
    ''' <summary>
    ''' Save, save-chart and print-chart buttons switch together.
    ''' </summary>
    Public Sub IsEnabledFracResCmds(ByVal bEnabled As Boolean)
        frmMain.cmdFracSave.Enabled = bEnabled
        frmMain.cmdFracSaveChrt.Enabled = bEnabled
        frmMain.cmdFracPrintChrt.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' Depth, length and FAD chart buttons switch together.
    ''' </summary>
    Public Sub IsEnabledFracChartCmds(ByVal bEnabled As Boolean)
        frmMain.cmdFracChrtDepth.Enabled = bEnabled
        frmMain.cmdFracChrtLen.Enabled = bEnabled
        frmMain.cmdFracChrtFAD.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' When giVersion is 3 the stress-file button stays disabled even when the others are enabled.
    ''' </summary>
    Public Sub IsEnabledFracMtl_Stress(ByVal bEnable As Boolean)
        With frmMain
            .cmdFracMtl.Enabled = bEnable
            If giVersion <> 3 Then .cmdFracFileStress.Enabled = bEnable Else .cmdFracFileStress.Enabled = False
            .cmdFracUserStress.Enabled = bEnable
        End With
    End Sub
    ''' <summary>
    ''' Disabling the options button also clears bLBB, so that option has to be chosen again after
    ''' it is re-enabled.
    ''' </summary>
    Public Sub IsEnabledFracChks(ByVal bEnable As Boolean)
        With frmMain
            .cmdFracOpts.Enabled = bEnable
            If Not bEnable Then 'Fracture check boxes uncheck
                bLBB = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' The safety factor units label is switched only while it is visible, so a hidden label keeps
    ''' its previous enabled state.
    ''' </summary>
    Public Sub IsEnabledFormResult(ByVal bEnabled As Boolean) 'Fracture!
        With frmMain
            .lblFracMtl.Enabled = bEnabled
            .lblFracMtlVal.Enabled = bEnabled
            .lblFracDepth.Enabled = bEnabled
            .lblFracDepthRes.Enabled = bEnabled
            .lblFracDepthUnits.Enabled = bEnabled
            .lblFracLenUnits.Enabled = bEnabled
            If .lblFracSFUnits.Visible Then .lblFracSFUnits.Enabled = bEnabled
            .lblFracLen.Enabled = bEnabled
            .lblFracLenRes.Enabled = bEnabled
            .lblFracSF.Enabled = bEnabled
            .lblFracSFRes.Enabled = bEnabled
            .lblFracAppKL1.Enabled = bEnabled
            .lblFracMtlUnits.Enabled = bEnabled
        End With
    End Sub
    ''' <summary>
    ''' Disables and zeroes the result labels and commands and restores the neutral result text.
    ''' Stored result arrays are left as they are.
    ''' </summary>
    Public Sub ResetFracTabResults()
        'Clears older results values
        IsEnabledFormResult(False)
        SetFracResLbls()
        IsEnabledFracResCmds(False)
        frmMain.lblFracMtlVal.Text = ""
        frmMain.lblFracResult.Visible = False
        frmMain.lblFracResult.Text = "RESULT: ACCEPTABLE OR UNACCEPTABLE"
        frmMain.lblLkorBrk.Visible = False
    End Sub
    Public Sub SetFracResLbls()
        With frmMain
            .lblFracDepthRes.Text = "0"
            .lblFracLenRes.Text = "0"
            .lblFracSFRes.Text = "0"
        End With
    End Sub
    ''' <summary>
    ''' The fatigue tab's material, stress and SCF resets are called in between, so the fracture and
    ''' fatigue tabs start from the same defaults. Both the form-level and the local SCFs end at 1.
    ''' </summary>
    Private Sub InitializeCommonFracVars()
        'sets all the fracture assessment variables to their defaults

        iFracLoop = 1
        InitGeoFracVars()  'These are the variables that are unique to fracture

        gclsFtgTab.ResetFtgMtls()
        bParallel = True

        gclsFtgTab.ResetFtgStresses()
        bFracSCF = False
        gclsFtgTab.ResetFormSCFs()
        ResetSCFs()
        ResetPSFs()
        bWeldPenetration = False 'Not used (future)
        iStressesFracOpt = 1

        InitAppK()
        bLBB = False
        bBendRest = True

    End Sub
    ''' <summary>
    ''' Defaults are stored in mm, so the divisor is 1 for mm and IN_MM for inches. Each field has
    ''' its own rounding: depth and wall thickness 3 places, length 2, and the others 4. For
    ''' example, in mm a default of 3.14159 for depth is stored as 3.142.
    ''' </summary>
    Private Sub InitGeoFracVars()
        'sets all the fracture geometry values to their defaults
        Dim fUnitsToSI As Single

        If miFRACUnits = 0 Then
            fUnitsToSI = 1 'mm to mm
        Else
            fUnitsToSI = IN_MM
        End If
        f_aFracFrm = CSng(Math.Round(gfGeoDefaults(2, 1) / fUnitsToSI, 3))
        f_cFracFrm = CSng(Math.Round(gfGeoDefaults(2, 2) / fUnitsToSI, 2))
        fPipeDForm = CSng(Math.Round(gfGeoDefaults(2, 3) / fUnitsToSI, 4))
        fPlateWidthForm = CSng(Math.Round(gfGeoDefaults(2, 4) / fUnitsToSI, 4))
        fWallThickForm = CSng(Math.Round(gfGeoDefaults(2, 5) / fUnitsToSI, 3))
        f_Geo_L_p_Form = CSng(Math.Round(gfGeoDefaults(2, 6) / fUnitsToSI, 4))
        f_twWeldThroatForm = CSng(Math.Round(gfGeoDefaults(2, 7) / fUnitsToSI, 4))
        If bGeoDefShort Then
            iFlawLen = 1
        Else
            iFlawLen = 2
        End If
        iFracGeoOpts = 0
        sFracCGDFile = ""
    End Sub
    ''' <summary>
    ''' The flags and stresses go back to their empty state, except that bStressPLoad defaults to
    ''' True and iCSINOUT to 2.
    ''' </summary>
    Public Sub ResetFracStresses()
        'sets all the fracture stresses to zero

        iOptStressFrac = 1
        bIncludeSStress = False
        bChkPostWeld = False
        bChkPfLdAfter = False
        bCheckPfLd = False
        fProofLoad = 0
        fMaxMemFrm = 0
        fMaxBendFrm = 0
        fMaxPressureForm = 0
        f2ndMemFrm = 0
        f2ndBendFrm = 0
        fMaxMembrane2 = 0
        fMaxBending2 = 0
        fMaxMemFrm2 = 0
        fMaxBendFrm2 = 0
        fMechMemFrm = 0
        fMechBendFrm = 0
        fMaxPFrm = 0
        fAxialFrm = 0
        fMomentFrm = 0
        bStressPLoad = True ' set Primary Load checkbox true
        iCSINOUT = 2
    End Sub
    ''' <summary>
    ''' Each array is shrunk to a single element and its old contents are discarded, so the file
    ''' reader can fill it afresh without stale cases.
    ''' </summary>
    Public Sub RedimStressVars()
        'Redimes stress variables when loading stresses from file 

        ReDim msCaseName(0)
        ReDim mfMeanMem(0)
        ReDim mfMeanBend(0)
        ReDim mfMtf(0)
        ReDim mfBtf(0)
        ReDim mfSMem(0)
        ReDim mfSBend(0)
    End Sub
    ''' <summary>
    ''' With every factor at 1, the products that use them leave the stresses unchanged.
    ''' </summary>
    Public Sub ResetSCFs()
        'sets all the stress concentration factors to 1

        f_ktm = 1
        f_ktb = 1
        f_Mkm = 1
        f_Mkb = 1
        f_km = 1
        fMkmSurface = 1
        fMkbSurface = 1
        fMkmDeep = 1
        fMkbDeep = 1
        f_Mkmform = 1
        f_Mkbform = 1
        fMkmSurfaceform = 1
        fMkbSurfaceform = 1
        fMkmDeepform = 1
        fMkbDeepform = 1
    End Sub
    ''' <summary>
    ''' A factor of 1 leaves every quantity unchanged, and bPSF = False stops SetFracVars from
    ''' calling SetPSF at all.
    ''' </summary>
    Private Sub ResetPSFs()
        'sets all the partial safety factors to 1
        fPSFStress = 1
        fPSFa = 1
        fPSFc = 1
        fPSFCTOD = 1
        fPSFYs = 1
        bPSF = False
    End Sub
    ''' <summary>
    ''' Under Appendix K the product combo defaults to gas and the section and orientation combos
    ''' are locked. The codes become circumferential pipe with a weld metal flaw. Otherwise the
    ''' orientation list is rebuilt, the material units label that AppKFormVals shows is hidden, and
    ''' the FAD button caption is restored.
    ''' </summary>
    Private Sub InitAppK()
        'Sets the fracture option combo to the required default values
        With frmMain
            If giFracForm = 5 Then
                .cboFracOpt1.Items.Clear()
                .cboFracOpt1.Text = "Product"
                .cboFracOpt1.Items.Add("Gas")
                .cboFracOpt1.Items.Add("Liquid")
                .cboFracOpt1.Text = "Product"
                bGas = True
                .cboFracOrient.DropDownStyle = ComboBoxStyle.DropDownList 'Lock these two fracture combos
                .cboFracSection.DropDownStyle = ComboBoxStyle.DropDownList
                iFlawOrientation = 2 ' Set the orientation to circumferential
                iSectionType = 1
                iFlawLocation = 2 'Weld Metal flaw location

            Else
                .cboFracOpt1.Items.Clear()
                .cboFracOpt1.Text = "Flaw-Weld Orientation"
                .cboFracOpt1.Items.Add("Parallel")
                .cboFracOpt1.Items.Add("Perpendicular")
                .cboFracOrient.DropDownStyle = ComboBoxStyle.DropDown 'unlock the cbos
                .cboFracSection.DropDownStyle = ComboBoxStyle.DropDown
                .lblFracMtlUnits.Visible = False
                .cmdFracChrtFAD.Text = "Chart FAD"

            End If
        End With

    End Sub
    ''' <summary>
    ''' Empties the FAD chart by keeping only its first series and giving it one point at (0, 0)
    ''' with no symbol, so nothing visible is drawn. Group 1 series, the legend and all labels are
    ''' removed.
    ''' </summary>
    Public Sub ResetFracChart()
        'Gets the chart ready for use

        Dim undoList As ChartDataSeriesCollection
        Dim tempPTArr() As PointF
        Dim intPts As Short
        With frmMain.chrtFinalFail
            'these are default settings regardless of the rest of the initialization
            .Header.Text = "Failure Assessment Diagram"
            .ChartArea.AxisX.Text = "Load Ratio, Lr"
            .ChartArea.AxisY.Text = "Fracture Ratio"

            'set values so a chart will not actually show up
            .ChartGroups(0).ChartData(0).SymbolStyle.Shape = SymbolShapeEnum.None

            undoList = frmMain.chrtFinalFail.ChartGroups(0).ChartData.SeriesList

            intPts = undoList.Count

            ' Series are removed from the end until one remains. Series 0 is kept so the chart
            ' routines can reuse it.
            Do While intPts > 1
                undoList.RemoveAt(undoList.Count - 1)
                intPts = undoList.Count
            Loop

            ReDim tempPTArr(0)
            tempPTArr(0).X = 0#
            tempPTArr(0).Y = 0#
            undoList.Item(0).PointData.CopyDataIn(tempPTArr)

            .ChartGroups(1).ChartData.SeriesList.RemoveAll()

            .Legend.Visible = False

            .ChartLabels.LabelsCollection.RemoveAll()

        End With
    End Sub
    ''' <summary>
    ''' Undoes the relabelling AppKFormVals applies, including the narrower value label: width 57 at
    ''' left 240 goes back to 142 at 155.
    ''' </summary>
    Private Sub ResetGlobalFrmResults()
        With frmMain
            .lblFracMtl.Text = "Selected Material:"
            .lblFracMtlVal.Width = 142
            .lblFracMtlVal.Left = 155
            .lblFracAppKL1.Visible = False
            .lblFracDepth.Text = "Depth (a):"
            .lblFracDepthUnits.Visible = True
            .lblFracLen.Text = "Length (2c):"
            .lblFracLenUnits.Visible = True
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Unlike InitializeFracture, this leaves the combos locked and does not reset the result label
    ''' texts.
    ''' </summary>
    Public Sub InitializeNG18Vars()

        SetFracCombosNG18()     ' Set up the defaults for the form
        DisableFracButtons()    ' Turn off all buttons
        InitializeCommonFracVars()    ' Initialize variables that are common to both B7910 and NG18
        ResetFracChart()    ' Set the chart defaults

    End Sub
    ''' <summary>
    ''' NG18 allows only an axial surface flaw in a curved shell, so each combo gets one item,
    ''' location is disabled and the lists are locked. The location code stays 0 until PreFracCalcs
    ''' forces base metal.
    ''' </summary>
    Private Sub SetFracCombosNG18()
        With frmMain

            ClearFracCbos()       'Clear all the combos
            IsEnabledFracCbos(True)

            'Set up the combo box choices correctly
            .cboFracSection.Items.Add("Curved Shell (Pipe)")
            .cboFracOrient.Items.Add("Axial")
            .cboFracFlawType.Items.Add("Surface Flaw")

            'Add the selections to the combo box text
            .cboFracSection.Text = "Curved Shell (Pipe)"
            .cboFracOrient.Text = "Axial"
            .cboFracFlawType.Text = "Surface"
            .cboFracLocation.Text = "Flaw Location"
            'Don't let the user change their choice
            .cboFracLocation.Enabled = False
            LockFracCbos(True)

        End With

        iSectionType = 1         '1 = Curved Shell (Pipe) - NG18
        iFlawOrientation = 1    '1 = axial
        iFlawType = 1           'Flaw_SURFACE
        iFlawLocation = 0
    End Sub
    ''' <summary>
    ''' Choosing a section clears orientation and flaw type back to 0 and repopulates their lists. A
    ''' pipe also refreshes the fatigue flaw types. Unrecognised text gives section code 0 and
    ''' disables the dependent combos.
    ''' </summary>
    Public Sub SetFracSectionType()
        'Used to reset the section type and to make sure all combos are set back to their minimum starting values
        With frmMain
            Select Case LCase(.cboFracSection.Text)
                Case "curved shell (pipe)"
                    iSectionType = 1     'Curved Shell
                    .cboFracSection.Text = "Curved Shell (Pipe)"
                    gclsFtgTab.IsEnabledFtgCbos(True)
                    IsEnabledFracCbos(True)
                    iFlawOrientation = 0  'all the combos need to be set back to minimum values
                    .cboFracOrient.Items.Clear()
                    FracCboAddFlawOrient()
                    iFlawType = 0
                    .cboFracFlawType.Items.Clear()
                    gclsFtgTab.FtgCboAddFlawTypes()
                    FracCboAddFlawTypes()
                Case "flat plate"      'Flat Plate
                    iSectionType = 2
                    .cboFracSection.Text = "Flat Plate"
                    IsEnabledFracCbos(True)
                    .cboFracOrient.Enabled = False  'no Orientation for plates
                    .cboFracOrient.Text = "Flaw Orientation"

                    iFlawOrientation = 0 'all the combos need to be set back to minimum values
                    iFlawType = 0
                    .cboFracFlawType.Items.Clear()
                    FracCboAddFlawTypes()
                Case Else  ' lets the error checking know that the mininum requirements are not met
                    iSectionType = 0
                    .cboFracSection.Text = "Section Type"
                    IsEnabledFracCbos(False)

            End Select
            If (iFlawOrientation <> 0 And iFlawType <> 0 And iFlawLocation <> 0 And iSectionType = 1) Or _
                (iFlawType <> 0 And iFlawLocation <> 0 And iSectionType = 2) Then 'if the right conditions are met then you can get into geometry
                .cmdFtgGeometry.Enabled = True
                .cmdFracGeo.Enabled = True
                If iFlawType = 1 Then IsEnabledBendRest(True)
            Else
                .cmdFtgGeometry.Enabled = False
                .cmdFracGeo.Enabled = False
            End If
            ' Location is cleared and its list rebuilt after every section change, so an older
            ' location cannot pair with the new section.
            iFlawLocation = 0 'we've changed Orientation or Orientation/type so can't have locations
            .cboFracLocation.Items.Clear()
            FracCboAddFlawLoc()
        End With
    End Sub  ' End Set Fracture Section Type
    ''' <summary>
    ''' A curved shell needs location, type and orientation to be nonzero (Appendix K skips
    ''' location), while a plate needs location and type. Only then is fatigue geometry enabled. The
    ''' fracture geometry, bending restraint and flaw-weld orientation controls are enabled by the
    ''' rules below.
    ''' </summary>
    Public Sub CheckProps(ByVal bFtg As Boolean)
        'Determine if the flaw location and orientation combos are filled and enables/disables buttons as necessary (fracture/fatigue)

        With frmMain
            If iSectionType = 1 Then '1 = Curved Shell (Pipe)
                If (giFracForm <> 5 And iFlawLocation <> 0 And iFlawType <> 0 And iFlawOrientation <> 0 And iSectionType <> 0) Or _
                    (giFracForm = 5 And iFlawType <> 0 And iFlawOrientation <> 0 And iSectionType <> 0) Then
                    'Section Type, Flaw Type and Orientation and others ALL ARE FILLED
                    .cmdFtgGeometry.Enabled = True
                    ' And binds tighter than Or in VB, so this reads: any NG18 formulation, or
                    ' otherwise only a non-surface flaw in base metal (type not 1, location 1).
                    If giFracForm = 2 Or giFracForm = 6 Or (Not giFracForm = 2 And Not giFracForm = 6) And (iFlawType <> 1 And iFlawLocation = 1) Then
                        .cmdFracGeo.Enabled = True
                    End If
                    If iFlawType = 1 And Not giFracForm = 5 Then
                        IsEnabledBendRest(True)
                    End If
                    If Not (iFlawLocation = 1) And Not giFracForm = 5 Then
                        ' Read as (not NG18) Or bFtg: NG18 enables the orientation combo only when
                        ' called from the fatigue side.
                        If giFracForm <> 2 And giFracForm <> 6 Or bFtg Then
                            IsEnabledOrient(True)
                        End If
                    Else
                        IsEnabledOrient(False)

                    End If
                End If

            Else
                If iFlawLocation <> 0 And iFlawType <> 0 And iSectionType <> 0 Then
                    .cmdFtgGeometry.Enabled = True

                    ' Same grouping as the pipe case, with Appendix K added to the formulations
                    ' that always get the geometry button.
                    If giFracForm = 5 Or giFracForm = 2 Or giFracForm = 6 Or _
                       (Not giFracForm = 5 And Not giFracForm = 2 And Not giFracForm = 6) And (iFlawType <> 1 And iFlawLocation = 1) Then
                        .cmdFracGeo.Enabled = True
                    End If
                    If iFlawType = 1 Then IsEnabledBendRest(True)

                    If Not (iFlawLocation = 1) Then
                        If giFracForm <> 2 And giFracForm <> 6 Or bFtg Then
                            IsEnabledOrient(True)
                        End If
                    Else
                        IsEnabledOrient(False)
                        'Have to change based on the section type and flaw location
                    End If
                End If
            End If

        End With
    End Sub 'End CheckProps
    ''' <summary>
    ''' Skipped entirely while the fatigue spring-mass run flag is set. Otherwise the fracture units
    ''' follow the fatigue units index (0 means mm), and geometry, material/stress, run and fatigue
    ''' chart buttons are enabled.
    ''' </summary>
    Public Sub IsEnabledFracButtons()
        'Buttons set to enable in both fatigue and fracture

        With frmMain
            If Not gclsFtgTab.mbRunFtgSpmEq Then 'Make sure we are not in the refined stress spring mass program
                If .cboFtgUnits.SelectedIndex = 0 Then
                    'FRACTURE UNIT SETTINGS
                    .cboFracUnits.SelectedIndex = 0 'sets the fracture units to mm to match the fatigue units
                Else
                    .cboFracUnits.SelectedIndex = 1
                End If

                .cmdFracGeo.Enabled = True
                IsEnabledFracMtl_Stress(True)
                .cmdFracRun.Enabled = True
                'Fracture Results Buttons
                .cmdFtgPrintChrt.Enabled = True
                .cmdFtgSaveChrt.Enabled = True
            End If
        End With
    End Sub    ' End Enabled Defaults
    ''' <summary>
    ''' Any unit change triggers a full re-initialization, so all entered geometry, stresses and
    ''' results are discarded. The units code is stored first so that InitGeoFracVars converts the
    ''' defaults to the new units. Both tabs' unit labels and combo indexes are synchronised, and
    ''' msUnits receives the stress unit name.
    ''' </summary>
    Public Sub CBOFracUnitsChange()
        'Handles changes made on the change units combo box
        Dim iUnitsIndex As Short
        Dim sLenUnits As String, sStressUnits As String

        With frmMain
            If .cboFracUnits.SelectedIndex = 0 Then
                miFRACUnits = 0 ' mm as defined in global parameters
                iUnitsIndex = 0
                sLenUnits = "mm"
                sStressUnits = "MPa"

                iUnitsFrac = 0
            Else
                miFRACUnits = 1 ' inches as defined in global parameters
                iUnitsIndex = 1
                sLenUnits = "in"
                sStressUnits = "psi"

                iUnitsFrac = 1
            End If
            ' Called with the new unit code before any re-initialization below runs.
            modUtils.SetUnitConversionsVars(miFRACUnits)


            If Not giFracForm = 2 And Not giFracForm = 6 Then
                InitializeFracture()   'initialize everything with standard initialization
            ElseIf giFracForm = 2 Or giFracForm = 6 Then 'NG18
                InitializeNG18Vars()    'initialize everything with NG18 specific initialization
            End If

            gclsFtgTab.InitFtgVars()

            FracGlobFrmUnits(sLenUnits)    'resets local units (mm, MPa)

            .lblFtgDepthUnits.Text = sLenUnits
            .lblFtgLenUnits.Text = sLenUnits

            .cboFtgUnits.SelectedIndex = iUnitsIndex
            msUnits = sStressUnits

            InitAppK()   'reinitialize the app k unit specific variables

        End With
    End Sub    ' Change Units Module
    ''' <summary>
    ''' Maps the combo index to giFracForm: 0→0, 1 and 4→1, 2→2, 3→3, 5→5, 6→6. Formulations 2 and 6
    ''' use the NG18 initialization and the others the standard one. The guard keeps the
    ''' SelectedIndex writes inside from re-running this handler.
    ''' </summary>
    Public Sub CBOFracFormulation()
        'Sets the stage for which formulation is used for the final calculations

        With frmMain
            If Not mbUserClick Then
                mbUserClick = True  'sets flag so that the click button does not run during initialization
                'Which index is chosen will determine which stage of initialization will be run 

                If .cboFracForm.SelectedIndex = 0 Then
                    giFracForm = 0
                    InitializeFracture()    'initialize everything with the standard initialization
                    .cmdFracChrtFAD.Text = "Chart FAD"
                ElseIf .cboFracForm.SelectedIndex = 1 Or .cboFracForm.SelectedIndex = 4 Then
                    giFracForm = 1
                    If .cboFracForm.SelectedIndex = 1 Then
                        .cboFracForm.SelectedIndex = 1
                    ElseIf .cboFracForm.SelectedIndex = 4 Then
                        .cboFracForm.SelectedIndex = 4
                    End If
                    InitializeFracture()    'initialize everything with the standard initialization
                ElseIf .cboFracForm.SelectedIndex = 2 Then
                    giFracForm = 2
                    .cboFracForm.SelectedIndex = 2
                    InitializeNG18Vars()    'initialize everything with NG18 specific initialization
                ElseIf .cboFracForm.SelectedIndex = 3 Then
                    giFracForm = 3
                    .cboFracForm.SelectedIndex = 3
                    InitializeFracture()    'initialize everything with standard specific initialization
                ElseIf .cboFracForm.SelectedIndex = 5 Then
                    giFracForm = 5
                    .cboFracForm.SelectedIndex = 5
                    InitializeFracture()
                    ' Weld metal is set again after the standard initialization so that Appendix K
                    ' always starts with location code 2.
                    iFlawLocation = 2
                ElseIf .cboFracForm.SelectedIndex = 6 Then
                    giFracForm = 6
                    .cboFracForm.SelectedIndex = 6
                    InitializeNG18Vars()    'initialize everything with NG18 specific initialization
                End If
                mbUserClick = False
            End If
            miListIndex = .cboFracForm.SelectedIndex
        End With
    End Sub    ' End Select Fracture Formulation
    ''' <summary>
    ''' NG18 formulations only rewrite the section text, since their section is fixed, while the
    ''' others go through SetFracSectionType. Fatigue commands, labels and load factors are reset in
    ''' both cases.
    ''' </summary>
    Public Sub CBOFracSectionType()
        With frmMain
            If Not mbUserClick Then
                mbUserClick = True
                If .cboFracSection.SelectedIndex < 1 Then ' index 0 is curved shell and 1 is flat but matches 1 & 2
                    If giFracForm = 2 Or giFracForm = 6 Then
                        .cboFracSection.Text = "Curved Shell (Pipe)"
                    End If
                Else                                ' "Index one" is plate
                    If giFracForm = 2 Or giFracForm = 6 Then
                        .cboFracSection.Text = "Flat Plate"
                    End If
                End If

                DisableFracButtons()           ' redisable everything

                gclsFtgTab.IsEnabledFtgCMDs(False)        ' if we are changing the section in Fracture make sure that we grey the cycle and freq buttons
                gclsFtgTab.ResetFtgTabLbls()           'fatigue results label
                gclsFtgTab.ResetFtgLoadTFs() ' reset to blank
                If Not giFracForm = 2 And Not giFracForm = 6 Then SetFracSectionType()

                miListIndex = .cboFracSection.SelectedIndex
                mbUserClick = False
            End If

        End With
    End Sub    ' End Select Fracture Section Type
    ''' <summary>
    ''' Switching to a surface flaw from another type disables bending restraint and geometry. Any
    ''' other switch warns to check geometry, but only when material entry is already enabled and
    ''' the fracture tab (index 2) is showing. After the new code is stored, every downstream
    ''' button, chart and result is reset.
    ''' </summary>
    Public Sub CBOFracFlawTypes()
        'save the selection made from the flaw type combo
        Dim iSelectedLoc As Integer
        With frmMain
            If miFlawType <> 1 And LCase(.cboFracFlawType.Text) = "surface flaw" Then
                IsEnabledBendRest(False)
                .cmdFracGeo.Enabled = False
            Else
                If .cmdFracMtl.Enabled Then ' make sure this occurs only if geo is filled
                    If .tabFlawCheck.SelectedIndex = 2 Then ' only if on the fracture tab
                        MessageBox.Show("Please check your geometry.", "Geometry Data Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                End If
            End If
            Select Case LCase(.cboFracFlawType.Text)
                Case "surface flaw"
                    miFlawType = 1
                    .cboFracFlawType.Text = "Surface Flaw"
                Case "through flaw"
                    miFlawType = 2
                    .cboFracFlawType.Text = "Through Flaw"
                Case "embedded flaw"

                    miFlawType = 3
                    .cboFracFlawType.Text = "Embedded Flaw"
                Case "edge flaw"
                    miFlawType = 4
                    .cboFracFlawType.Text = "Edge Flaw"
                Case Else
                    miFlawType = 0
                    .cboFracFlawType.Text = "Flaw Type"
            End Select

            ' The fatigue location list gains "Weld Toe/HAZ" as a third item only for surface
            ' flaws. Removing it from a non-surface flaw moves a selection that was on it back to
            ' index 0.
            If miFlawType = 1 Then
                If .cboFtgLocation.Items.Count < 3 Then
                    .cboFtgLocation.Items.Add("Weld Toe/HAZ")
                End If

            Else
                If .cboFtgLocation.Items.Count > 2 Then ' The 3rd location weld toe is only available for surface flaws
                    iSelectedLoc = .cboFtgLocation.SelectedIndex
                    .cboFtgLocation.Items.RemoveAt(2)
                    If iSelectedLoc = 2 Then .cboFtgLocation.SelectedIndex = 0
                End If
                IsEnabledBendRest(False)
            End If
            CheckProps(False)
            IsEnabledFracMtl_Stress(False) 'Stress file grey out

            'Turn off Outputs for any change to geo.

            IsEnabledFracChks(False)
            'Graph disable
            ResetFracChart()
            ResetFracTabResults()

            .cmdFracRun.Enabled = False
            gclsFtgTab.IsEnabledFtgResult(False)  'Fatigue results in case revised
            miListIndex = .cboFracFlawType.SelectedIndex
        End With
    End Sub   'End Select Flaw Type
    ''' <summary>
    ''' Unrecognised text gives code 0 with the placeholder text back. When the run button was
    ''' enabled the user is warned to recheck stresses, and the run is then disabled in any case.
    ''' </summary>
    Public Sub CBOFracOrientation()
        'Save the value of the flaw orientation combobox
        With frmMain
            If LCase(.cboFracOrient.Text) = "axial" Then
                miFlawOrientation = 1
                .cboFracOrient.Text = "Axial"
            ElseIf LCase(.cboFracOrient.Text) = "circumferential" Then
                miFlawOrientation = 2
                .cboFracOrient.Text = "Circumferential"
            Else
                miFlawOrientation = 0
                .cboFracOrient.Text = "Flaw Orientation"
            End If
            CheckProps(False)
            If .cmdFracRun.Enabled Then MessageBox.Show("Please check stresses.", "Stress Data Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            .cmdFracRun.Enabled = False 'Disables results
            miListIndex = .cboFracOrient.SelectedIndex
        End With
    End Sub    'End Select Flaw Orientation
    ''' <summary>
    ''' Leaving base metal disables material/stress, options, geometry and run, and choosing base
    ''' metal disables the flaw-weld orientation instead. The location code is then read from the
    ''' text. ComboCheckFrac runs only when every code that section needs is nonzero. Choosing weld
    ''' metal shows a reminder about residual stresses.
    ''' </summary>
    Public Sub CBOFracLocations()
        'Save the value of the flaw location combobox
        ResetFracTabResults()   'Clears out the last results if the user choses to change the geometry
        With frmMain
            If iFlawLocation = 1 And .cboFracLocation.Text.ToLower <> "base metal" Then
                IsEnabledFracMtl_Stress(False) 'Grey out contents forcing user to pick another material
                IsEnabledFracChks(False)
                .cmdFracGeo.Enabled = False
                .cmdFracRun.Enabled = False
            ElseIf .cboFracLocation.Text.ToLower = "base metal" Then
                IsEnabledOrient(False)
                IsEnabledFracMtl_Stress(False) 'Grey out contents forcing user to pick another material
                IsEnabledFracChks(False)
                .cmdFracRun.Enabled = False
            End If

            'Assign the flaw location values according to each combo box text
            If .cboFracLocation.Text.ToLower = "base metal" Then
                iFlawLocation = 1
                .cboFracLocation.Text = "Base Metal"
            ElseIf .cboFracLocation.Text.ToLower = "weld metal" Then
                iFlawLocation = 2
                .cboFracLocation.Text = "Weld Metal"

            ElseIf .cboFracLocation.Text.ToLower = "weld toe/haz" Then
                iFlawLocation = 3
                If miFlawType = 1 Then
                    .cboFracLocation.Text = "Weld Toe/HAZ"
                Else
                    ' Weld toe keeps code 3 for non-surface flaws, but the combo text is blanked
                    ' because that location is listed only for surface flaws.
                    .cboFracLocation.Text = ""
                End If

            Else
                iFlawLocation = 0
            End If
            If miSectionType = 1 Then  '1 is Curved Shell
                If iFlawLocation <> 0 And miFlawType <> 0 And miFlawOrientation <> 0 Then
                    ComboCheckFrac()
                End If
            Else
                If iFlawLocation <> 0 And miFlawType <> 0 And miSectionType <> 0 Then
                    ComboCheckFrac()
                End If
            End If

            If iFlawLocation = 2 Then
                MessageBox.Show("Residual Stresses are recommended in welded materials.", "Note", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ResetFracChart() 'Clear Chart Area
            gclsFtgTab.ResetCGDChrt()
            miListIndex = .cboFracLocation.SelectedIndex
        End With
    End Sub
    ''' <summary>
    ''' Same grouping as in CheckProps: geometry is enabled for Appendix K and NG18, or for a
    ''' non-surface flaw in base metal. Fatigue geometry is always enabled here, and outside NG18
    ''' the flaw-weld orientation follows whether the location is a weld (any code other than 1).
    ''' </summary>
    Private Sub ComboCheckFrac()
        'Works with CheckProps as a way to check all the combobox data
        'and then enables or disables the geometry and material buttons depending on their value

        With frmMain
            If giFracForm = 5 Or giFracForm = 2 Or giFracForm = 6 Or (Not giFracForm = 5 And Not giFracForm = 2 And Not giFracForm = 6) And (miFlawType <> 1 And iFlawLocation = 1) Then
                .cmdFracGeo.Enabled = True
            End If
            If miFlawType = 1 Then IsEnabledBendRest(True)

            .cmdFtgGeometry.Enabled = True 'Enable Geo for Fatigue
            If (giFracForm <> 2 And giFracForm <> 6) Then
                If iFlawLocation <> 1 Then
                    IsEnabledOrient(True) 'Enable Orient for all except NG18
                Else : IsEnabledOrient(False) : End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Under Appendix K this combo picks the product and so the allowed depth share of the wall.
    ''' Otherwise it sets mbParallel and may offer to recalculate secondary stresses. In every case
    ''' geometry is enabled once any active bending restraint combo has a real choice.
    ''' </summary>
    Public Sub CBOFracParallelOrProduct()
        Dim iProofLds As Short, iPressClass As Short, iPressClassNum As Short
        Dim sUnits As String, pctwt As String
        Dim pressCrit As Single

        pressCrit = CSng(mfWallThickForm * gfDispToSILinear)

        With frmMain
            If giFracForm = 5 Then
                If miFRACUnits = 0 Then
                    sUnits = "mm"
                Else
                    sUnits = "in"
                End If
                If .cboFracOpt1.SelectedIndex = 0 Then
                    mbGas = True
                    iPressClass = 50
                    iPressClassNum = 2
                Else
                    mbGas = False
                    iPressClass = 25
                    iPressClassNum = 4
                End If
                If .cmdFracMtl.Enabled Then
                    pctwt = Chr(13) & Chr(10) & Math.Round(mfWallThickForm / iPressClassNum, 3) & Chr(13) & Chr(10) & " " & sUnits & " (" & iPressClass & "% of the wall thickness.)"
                    ' Surface flaws compare a/t and embedded flaws compare 2a/t with the limit.
                    ' For example, with a 10 mm wall, gas and a surface depth of 6 mm, 6/10 = 0.6
                    ' > 0.5, so the message states the 5 mm limit (10/2) and the geometry dialog
                    ' opens.
                    If (miFlawType = 1 And md_aDepth(1) / pressCrit > iPressClass / 100) Or (miFlawType = 3 And 2 * md_aDepth(1) / pressCrit > iPressClass / 100) Then
                        MsgBox("The flaw depth can not exceed " & pctwt, MsgBoxStyle.Exclamation, "Geometry data error")
                        frmGeometryFrac.ShowDialog()
                    End If
                End If

            ' The prompt appears only when a run is possible, the flaw is in a weld (location
            ' above 1), stresses were user-defined (miStressDefn = 2) with secondary stress
            ' included, and the new index disagrees with mbParallel, meaning the choice really
            ' changed.
            ElseIf .cmdFracRun.Enabled = True And iFlawLocation > 1 And miStressDefn = 2 And mbIncludeSStress = True And _
                ((.cboFracOpt1.SelectedIndex = 0 And mbParallel = False) Or (.cboFracOpt1.SelectedIndex = 1 And mbParallel = True)) Then 'run reset if welded metal and secondary stresses
                If .cboFracOpt1.SelectedIndex = 0 Then mbParallel = True Else mbParallel = False
                iProofLds = MessageBox.Show("The automated secondary stress calculation is dependent upon" & Chr(13) & Chr(10) & "the Flaw-Weld Orientation option." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Would you like to recalculate the secondary stresses? ", "Secondary Stress Calculation", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                ' MessageBox.Show returns DialogResult.Yes, whose value is 6, when the user
                ' answers Yes.
                If iProofLds = 6 Then 'yes
                    With frmStressesFrac
                        .RecalcSS()
                        .ShowDialog()
                    End With

                End If
            Else
                If .cboFracOpt1.SelectedIndex = 0 Then mbParallel = True Else mbParallel = False

            End If
            ' Geometry becomes available once the bending restraint combo is disabled or has moved
            ' off its placeholder.
            If Not .cboFracBendRest.Enabled Or (.cboFracBendRest.Enabled And .cboFracBendRest.Text <> "Bending Restraint") Then .cmdFracGeo.Enabled = True
            miListIndex = .cboFracOpt1.SelectedIndex
        End With
    End Sub
    ''' <summary>
    ''' Mirrors CBOFracParallelOrProduct for the bending restraint. Geometry is enabled once the
    ''' orientation combo is disabled or chosen, and the same five conditions gate the secondary
    ''' stress prompt, with mbBendRest in place of mbParallel.
    ''' </summary>
    Public Sub CBOFracBendRestraint()
        'Save the value of the bending restraint combo box
        Dim iProofLds As Short
        With frmMain
            If Not .cboFracOpt1.Enabled Or (.cboFracOpt1.Enabled And .cboFracOpt1.Text <> "Flaw-Weld Orientation") Then .cmdFracGeo.Enabled = True

            If .cmdFracRun.Enabled = True And iFlawLocation > 1 And miStressDefn = 2 And mbIncludeSStress = True And _
                ((.cboFracBendRest.SelectedIndex = 0 And mbBendRest = False) Or (.cboFracBendRest.SelectedIndex = 1 And mbBendRest = True)) Then 'run reset if welded metal and secondary stresses
                If .cboFracBendRest.SelectedIndex = 0 Then mbBendRest = True Else mbBendRest = False
                iProofLds = MessageBox.Show("The automated secondary stress calculation is dependent upon" & Chr(13) & Chr(10) & "the bending restraint option." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Would you like to recalculate the secondary stresses? ", "Secondary Stress Calculation", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                If iProofLds = 6 Then 'yes
                    With frmStressesFrac
                        .RecalcSS()
                        .ShowDialog()
                    End With
                End If
            Else
                If .cboFracBendRest.SelectedIndex = 0 Then mbBendRest = True Else mbBendRest = False
            End If
            miListIndex = .cboFracBendRest.SelectedIndex
        End With
    End Sub
    ''' <summary>
    ''' CheckCBOContents receives the formulation combo together with the last stored index.
    ''' </summary>
    Public Sub CBOFracFormLostFoc()
        With frmMain
            CheckCBOContents(.cboFracForm, miListIndex)
            If .cboFracOrient.SelectedIndex < 0 Then
                miListIndex = 0
            Else
                miListIndex = .cboFracSection.SelectedIndex
            End If
        End With
    End Sub
    ''' <summary>
    ''' For weld locations in formulations 0 and 3 the material dialog opens twice, first with miMtl
    ''' = 1 for base metal and then with 2 for weld metal. Cancelling a prompt skips the remaining
    ''' dialogs, so cancelling the first skips both. Every other case opens it once with miMtl = 1.
    ''' </summary>
    Public Sub CMDFracMaterial()
        'Get into materials calling the frmMaterial Data functions in fracture

        Dim temp As Short
        Dim buttonPressed As Short
        Dim txtHold As String
        With frmMain
            IsEnabledFracChartCmds(False)

            miMtl = 1

            If iFlawLocation > 1 And (giFracForm = 0 Or giFracForm = 3) Then
                temp = 1
                Do
                    miMtl = temp
                    If temp = 1 Then
                        txtHold = "BASE"
                    Else
                        txtHold = "WELD"
                    End If
                    buttonPressed = MessageBox.Show("Enter the " & txtHold & " metal material properties", txtHold, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                    ' DialogResult.OK has the value 1.
                    If buttonPressed = 1 Then
                        frmMaterialsFrac.ShowDialog()
                    Else
                        Exit Do
                    End If
                    temp = temp + 1
                Loop Until temp > 2
            Else
                frmMaterialsFrac.ShowDialog()
            End If

        End With

    End Sub
    ''' <summary>
    ''' Undoes safety factor changes to the displayed single flaw. For example, an embedded flaw
    ''' entered as depth 4 and length 20 gives md_aDepth(1) = 2 and md_cLength(1) = 10. No unit
    ''' conversion is applied here, unlike in Set_a_c_Calcs.
    ''' </summary>
    Public Sub Reset_a_c_FormVals()
        'Resets all values of a and c to what the user is displayed
        If iFracGeoOpts = 0 Then
            If giFracForm <> 2 And giFracForm <> 6 Then 'NG18 has its own form
                If iFlawType < 3 Then
                    md_aDepth(1) = f_aFracFrm
                Else
                    md_aDepth(1) = f_aFracFrm / 2
                End If
                If iFlawType <> 4 Then
                    md_cLength(1) = f_cFracFrm / 2
                Else
                    md_cLength(1) = f_cFracFrm
                End If
            End If
        ElseIf iFracGeoOpts = 1 Then
            ' Array input is copied element by element from index 1 up to the upper bound of
            ' md_aDepth, so mf_aDepthFrac and mf_cLenFrac must be at least that long.
            For i As Integer = 1 To md_aDepth.GetUpperBound(0)
                md_aDepth(i) = mf_aDepthFrac(i)
                md_cLength(i) = mf_cLenFrac(i)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Asks about mechanical loading for pipes outside Appendix K, computes a/c and a/t from flaw
    ''' 1, then reads the chosen stress file through clsFileIORead. Afterwards the run button for
    ''' the active tab is opened and old results and charts are cleared. Any exception inside the
    ''' Try block shows the file load error instead.
    ''' </summary>
    Public Sub CMDFracReadStress()
        'Call the file load function to get the stress data
        Dim FD As OpenFileDialog = New OpenFileDialog()
        Dim iRstMsgBox As Short
        Dim sFile As String
        Dim dCrtclWallThick As Single
        Dim oRead As clsFileIORead
        Dim dlgResult As DialogResult
        dCrtclWallThick = CSng(fWallThickForm * gfDispToSILinear)
        With frmMain
            If iSectionType = 1 And giFracForm <> 5 Then
                iRstMsgBox = MessageBox.Show("Is the Curved Shell being subjected to Mechanical Loading?", "Loading Type", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If iRstMsgBox = 6 Then
                    iCSLoading = 2    ' Tank
                Else : iCSLoading = 1 : End If
            End If

            mfCnt = 2
            ' mfCnt - 1 is 1, so both ratios use the first flaw. The wall thickness is converted
            ' to SI to match md_aDepth.
            f_acRatio = CSng(md_aDepth(CInt(mfCnt - 1)) / md_cLength(CInt(mfCnt - 1)))
            mf_atRatio = CSng(md_aDepth(CInt(mfCnt - 1)) / dCrtclWallThick)   ' ratio of flaw depth to wall thickness
            IsEnabledFracChartCmds(False)
            Try
                With FD     'initialize the open file dialogue to defaults
                    .CheckFileExists = True
                    .Filter = "Stress File (*.txt;*.csv;*.dat)|*.txt;*.csv;*.dat"
                    ' The last four characters of the last path are dropped to remove its
                    ' extension. A path shorter than four characters makes Substring throw, which
                    ' lands in the Catch below.
                    .FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
                    dlgResult = .ShowDialog() ' call the open file dialog
                End With
                If dlgResult = DialogResult.Cancel Then Exit Sub ' no user choice made end function

                ' The arrays are shrunk only after a file has been chosen, so cancelling keeps the
                ' previously loaded stresses.
                RedimStressVars()   ' redim the variables

                'get the users file selection, path and save to make population easier next time
                sFile = FD.FileName
                sStressPath = FD.FileName
                gsLastFilePath = FD.FileName

                miFormSwitch = 1

                oRead = New clsFileIORead
                oRead.ReadStressFile(sFile, False)
                oRead.Dispose()
                oRead = Nothing

                'Sets run button to open
                If .tabFlawCheck.SelectedIndex = 1 Then
                    .cmdFtgRun.Enabled = True
                    .cmdFtgOpts.Enabled = False
                ElseIf .tabFlawCheck.SelectedIndex = 2 Then
                    .cmdFracRun.Enabled = True
                    .cmdFracPrintChrt.Enabled = True
                End If

                ResetFracTabResults()
                ResetFracChart()
                gclsFtgTab.ResetCGDChrt()

                ' Grouped as forms 0 or 3 always, or (form 0 or 1) with a pipe section and
                ' iFracGeoOpts other than 2. So form 1 gets the options button only for pipes
                ' without option 2.
                If giFracForm = 0 Or giFracForm = 3 Or (giFracForm = 0 Or giFracForm = 1) And iSectionType = 1 And iFracGeoOpts <> 2 Then
                    .cmdFracOpts.Enabled = True
                End If
                mbMultiStress = True

            Catch ex As Exception
                MessageBox.Show("Error in file load." & Chr(13) & Chr(10) & "Incorrect file type", _
                    "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try 'end error handle
        End With
    End Sub
    ''' <summary>
    ''' Restores the unfactored flaw sizes, yield, CTOD and stresses before SetPSF applies the
    ''' factors. Outside batch mode the restored flaw sizes are scaled by gfDispToSILinear from
    ''' index 1 upward, the same factor Set_a_c_Calcs applies to form values. Any exception, such as
    ''' missing saved arrays, shows an error instead.
    ''' </summary>
    Public Sub ResetPSFVars()
        'Resets the variables changed by the partial safety factors
        Dim i As Integer
        Try
            With gclsFracTab
                ' reset the results to original dim
                md_aDepth = CType(mdPSF_Origa.Clone, Double())
                md_cLength = CType(mdPSF_Origc.Clone, Double())
                If Not gbBatchmode Then
                    For i = 1 To md_aDepth.GetUpperBound(0)
                        md_aDepth(i) = md_aDepth(i) * gfDispToSILinear
                        md_cLength(i) = md_cLength(i) * gfDispToSILinear
                    Next
                End If

                fYs = fPSF_OrigYS
                fYsWM = fPSF_OrigYSWM
                dCTOD = dPSF_OrigCTOD
                dCTODWM = dPSF_OrigCTODWM

                fMaxMembrane = fPSF_OrigMem
                fMaxBending = fPSF_OrigBend

            End With
        Catch ex As Exception
            MessageBox.Show("Error saving partial safety factors", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' PreFracCalcs decides whether to continue. Each calculation object then receives this class's
    ''' values through its Set call, runs, returns results through its Get call and is disposed.
    ''' Appendix K and BS7910 get the loop counter as a local and it is written back afterwards. A
    ''' failed pre-check disables the run button.
    ''' </summary>
    Public Sub CMDFracRunCalcs()
        'Call the fracture calculations necessary based on selection of either BS7910 or NG18
        Dim bBeforeStressFrmLd As Boolean
        Dim bFracContinue As Boolean
        Dim iFracLoop As Integer
        Dim AppKCalc As clsCalcAppK
        Dim NG18Calc As clsCalcNG18
        Dim BS7910FracCalc As clsCalcBS79102A
        With frmMain

            PreFracCalcs(bFracContinue)   'Initialize values used in calculations

            If bFracContinue Then 'Continues if data checks pass
                If giFracForm = 5 Then     'Perform Appendix K calculations
                    iFracLoop = miFracLoop
                    AppKCalc = New clsCalcAppK
                    AppKCalc.SetAppKVars()
                    AppKCalc.CalcAppK(iFracLoop, False)
                    AppKCalc.GetAppKReults()
                    AppKCalc.Dispose()
                    AppKCalc = Nothing
                    miFracLoop = iFracLoop
                ElseIf giFracForm = 2 Or giFracForm = 6 Then 'Perform NG18 calculations
                    If giFracForm = 2 Then
                        mbIsModLnSec = False
                    Else
                        mbIsModLnSec = True
                    End If
                    NG18Calc = New clsCalcNG18
                    NG18Calc.SetNG18CalcVars()
                    NG18Calc.RunFractureNG18(bFracContinue)
                    NG18Calc.GetNG18Results()
                    NG18Calc.Dispose()
                    NG18Calc = Nothing

                Else 'If not Appendix K or NG18, do 7910
                    ' SetFracVars can set bFracContinue to False when a/c or a/t cannot be formed,
                    ' and then the run stops before any calculation object is created.
                    SetFracVars(bFracContinue)     'Fracture Mechanics Select Option
                    'If the message is cancelled by the user, exit the function
                    If Not bFracContinue Then Exit Sub
                    iFracLoop = miFracLoop
                    ' mbButtChart is forced to False by SetFracVars and may be changed during
                    ' RunFracture, so its earlier value is restored afterwards.
                    bBeforeStressFrmLd = mbButtChart
                    BS7910FracCalc = New clsCalcBS79102A
                    BS7910FracCalc.SetCalcVars()

                    BS7910FracCalc.RunFracture(iFracLoop, mbButtChart, bFracContinue)
                    BS7910FracCalc.GetCalcVars()
                    BS7910FracCalc.Dispose()
                    BS7910FracCalc = Nothing
                    miFracLoop = iFracLoop
                    mbButtChart = bBeforeStressFrmLd

                    Set7910FracGlobal(bFracContinue)

                End If

            Else
                .cmdFracRun.Enabled = False
            End If
            Cursor.Current = Cursors.Arrow

        End With
    End Sub
    ''' <summary>
    ''' The steps run in a fixed order: result arrays are prepared, weld metal is checked, the
    ''' first-run loop dialog may appear, the calculation a/c arrays are rebuilt, and only then are
    ''' inputs validated, so the checks see converted values.
    ''' </summary>
    Private Sub PreFracCalcs(ByRef bFracContinue As Boolean)
        'Initialize variables used for the fracture calculations
        With frmMain
            ' The KI result table is reallocated only when the button still reads "Run Analysis",
            ' so later loop runs keep their earlier rows.
            If .cmdFracRun.Text.ToLower = "run analysis" Then mf_KIIntenseRes = New Single(iNodeCount, 2) {}

            miContinueLoop = 0
            mf_KIstressIntense = New Single(2) {}
            bFracContinue = True

            If giFracForm = 2 Or giFracForm = 6 Then
                iFlawLocation = 1   ' Since flaw can only be base, make sure user can't use weld location
            End If
            CheckSecondMat()
            FracFirstRunCheck()     'Do first loop operations
            Set_a_c_Calcs()     'Make sure all a/c values are all set for the given geometry option

            ' A value of 2 means the run was cancelled in the case dialog.
            If miContinueLoop = 2 Then
                bFracContinue = False
                Exit Sub
            End If

            CheckFracVars(bFracContinue)    'Ensure variables are set with appropriate values, ready for calculations
        End With
    End Sub
    ''' <summary>
    ''' A weld metal yield of zero or less counts as missing. The material dialog then opens
    ''' directly with miMtl = 2, so only the weld metal is asked for.
    ''' </summary>
    Private Sub CheckSecondMat()
        'Make sure that a welded location has a defined weld metal
        If Not giFracForm = 2 And Not giFracForm = 6 Then
            If Not iFlawLocation = 1 Then
                If fYsWM <= 0 Then
                    MessageBox.Show("Missing weld metal material properties!  Please Select Material.", "Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    miMtl = 2
                    frmMaterialsFrac.ShowDialog()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a first run the save and loop-dialog flags are cleared and the depth/length result arrays
    ''' are resized to the node count. With more than one node the loop dialog opens once. Its
    ''' cancel code 2 puts the button back to "Run Analysis" and the loop to 1.
    ''' </summary>
    Private Sub FracFirstRunCheck()
        'Handles the first run operations

        With frmMain
            If Trim(.cmdFracRun.Text.ToUpper) = "RUN ANALYSIS" Then
                mbChckSaveNamed = False
                mbFracLoopDlgOpen = False
                ReDim mf_aDepthRes(miNodeCount)
                ReDim mf_cLenRes(miNodeCount)
            End If

            If iNodeCount > 1 And Not mbFracLoopDlgOpen Then
                frmDlgFtgLoopInfo.ShowDialog()
                mbFracLoopDlgOpen = True
            End If

            If miContinueLoop = 2 Then
                .cmdFracRun.Text = "Run Analysis"
                miFracLoop = 1
            End If
        End With
    End Sub
    ''' <summary>
    ''' Builds the calculation flaw sizes. Array input scales every element by the linear factor for
    ''' the formulation. Single flaws outside NG18 use the form depth, halved for embedded and edge
    ''' flaws, and the form length, halved except for edge flaws. For example, a surface flaw with
    ''' depth 3 and length 2c = 20 gives a = 3 and c = 10 before scaling.
    ''' </summary>
    Public Sub Set_a_c_Calcs()
        If iFracGeoOpts = 1 Then
            For i As Integer = 1 To UBound(md_aDepth)
                If giFracForm = 2 Or giFracForm = 6 Then
                    md_aDepth(i) = mf_aDepthFrac(i) * gfDispToIMPLinear
                    md_cLength(i) = mf_cLenFrac(i) * gfDispToIMPLinear
                Else
                    md_aDepth(i) = mf_aDepthFrac(i) * gfDispToSILinear
                    md_cLength(i) = mf_cLenFrac(i) * gfDispToSILinear
                End If
            Next
        ElseIf giFracForm <> 2 And giFracForm <> 6 Then
            If iFlawType < 3 Then
                md_aDepth(1) = f_aDepthForm * gfDispToSILinear
            Else
                md_aDepth(1) = (f_aDepthForm / 2) * gfDispToSILinear
            End If

            If iFlawType <> 4 Then
                md_cLength(1) = (f_cFracFrm / 2) * gfDispToSILinear 'divide by 2 b/c surface flaw length 2c is half full reading
            Else
                md_cLength(1) = f_cFracFrm * gfDispToSILinear 'edge flaw length is full reading
            End If
        End If
    End Sub
    ''' <summary>
    ''' The checks run in order and stop at the first group that fails, each group with its own
    ''' warning: embedded ligament, chosen location, geometry, material, NG18 stresses, and then
    ''' zero SCFs, which fail silently. Appendix K also checks the applied stress against the flow
    ''' stress. A numeric compared with Nothing here tests for zero.
    ''' </summary>
    Private Sub CheckFracVars(ByRef bCheckFracVar As Boolean)
        Dim gf_Geo_L_p_Var As Single
        Dim dOD As Single
        Dim dWt As Single

        dOD = CSng(fPipeDForm * gfDispToSILinear)
        gf_Geo_L_p_Var = CSng(f_Geo_L_p_Form * gfDispToSILinear) 'Geometric value
        dWt = CSng(fWallThickForm * gfDispToSILinear)

        bCheckFracVar = True  ' Set Value for check True

        ' For example, with ligament 3, depth 5 and wall 10, 2×3 + 5 = 11 > 10 fails. The ligament
        ' box is then filled with (10 − 5) / 2 = 2.5, taken from the geometry form's own text
        ' boxes.
        If (2 * gf_Geo_L_p_Var + md_aDepth(1)) > dWt And iFlawType = 3 Then
            MessageBox.Show("Please enter the minimum TEMBEDDED Flaw Depth!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmGeometryFrac.txtEmbedDepthp.Text = CStr((CSng(frmGeometryFrac.txtWallThick.Text) - CSng(frmGeometryFrac.txtaDepth.Text)) / 2)
            bCheckFracVar = False
            Exit Sub
        ElseIf iFlawLocation < 1 Then  ' Make sure a flaw location has been chosen
            bCheckFracVar = False
            MessageBox.Show("Please choose a Flaw Location", "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmMain.cboFracLocation.Focus()
            bCheckFracVar = False
            Exit Sub
        End If


        ' An embedded single flaw needs a nonzero ligament. Without one the geometry warning below
        ' is shown.
        If iFlawType = 3 And gf_Geo_L_p_Var = 0 And iFracGeoOpts = 0 Then    ' Make sure ligament length is populated if applicable
            bCheckFracVar = False
        End If

        ' Make sure pipe diameter and wall thickness are populated
        If iSectionType = 1 And dOD = Nothing Or dWt = Nothing Then
            bCheckFracVar = False
        End If

        ' NG18 limits the full length to 0.6 of the diameter. For example, with D = 500 the limit
        ' is 300, so c = 160 (2c = 320) fails.
        If 2 * md_cLength(1) > (0.6 * dOD) And (giFracForm = 2 Or giFracForm = 6) Then
            bCheckFracVar = False
        End If

        ' These checks run only when the fracture tab (index 2) is showing. Through and edge flaws
        ' need only a length. For array options an upper bound of 0 means the array holds no
        ' element at index 1 or beyond.
        If frmMain.tabFlawCheck.SelectedIndex = 2 Then
            If iFracGeoOpts = 0 Then
                If iFlawType <> 2 And iFlawType <> 4 Then
                    If md_aDepth(1) = Nothing Or md_cLength(1) = Nothing Then bCheckFracVar = False
                Else
                    If md_cLength(1) = Nothing Then bCheckFracVar = False
                End If
            ElseIf iFracGeoOpts = 1 Then
                If md_aDepth.GetUpperBound(0) = Nothing Or md_cLength.GetUpperBound(0) = Nothing Or _
                   mfLife.GetUpperBound(0) = Nothing Or mfCycles.GetUpperBound(0) = Nothing Then bCheckFracVar = False
            ElseIf iFracGeoOpts = 2 Then
                If md_aDepth.GetUpperBound(0) = Nothing Or md_cLength.GetUpperBound(0) = Nothing Then bCheckFracVar = False
            Else : bCheckFracVar = False
            End If
        End If

        If Not bCheckFracVar Then
            MessageBox.Show("Please check geometry values", "Missing Information", _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' A base metal flaw needs the base yield, and any weld location also needs the weld metal
        ' yield.
        If iFlawLocation = 1 And (fYs = Nothing) Then
            bCheckFracVar = False
        ElseIf iFlawLocation > 1 And (fYs = Nothing Or fYsWM = Nothing) Then
            bCheckFracVar = False
        End If
        If Not bCheckFracVar Then
            MessageBox.Show("Please enter missing Material", "Missing Information", _
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' NG18 needs stress data except under option 2. Definition 1 needs the file arrays and a
        ' node count, definition 2 needs the selected primary stress and, when included, a
        ' secondary stress, and any other definition fails.
        If (giFracForm = 2 Or giFracForm = 6) And Not iFracGeoOpts = 2 Then
            If iStressDefn = 1 Then
                If mfMeanMem.GetUpperBound(0) = Nothing Or mfMeanBend.GetUpperBound(0) = Nothing Or mfMtf.GetUpperBound(0) = Nothing Or _
                   mfBtf.GetUpperBound(0) = Nothing Or miNodeCount = Nothing Then bCheckFracVar = False
            ElseIf iStressDefn = 2 Then
                If iOptStressFrac = 1 And fMaxPressureForm = Nothing Then
                    bCheckFracVar = False
                ElseIf iOptStressFrac = 2 And fMaxMemFrm = Nothing And fMaxBendFrm = Nothing Then
                    bCheckFracVar = False
                End If
                If bIncludeSStress = True Then  'if secondary stress is included in analysis
                    If f2ndMemFrm = Nothing And f2ndBendFrm = Nothing Then
                        bCheckFracVar = False
                    End If
                End If
            Else
                bCheckFracVar = False
            End If
            If Not bCheckFracVar Then
                MessageBox.Show("Please enter missing Stress data", "Missing Information", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        If f_ktm = Nothing Or f_ktb = Nothing Or f_Mkm = Nothing Or f_Mkb = Nothing Or f_km = Nothing Then
            bCheckFracVar = False
            Exit Sub
        End If

        If giFracForm = 5 Then
            ' This equals 1.5·ktm·Pm + ktb·(Pb + (km − 1)·Pm). For example, with Pm = 100, Pb =
            ' 50, ktm = ktb = 1 and km = 1.2, the result is 150 + (50 + 20) = 220.
            fStressAppK = CSng((1.5 * (f_ktm * fMaxMembrane) + (f_ktb * (fMaxBending + ((f_km - 1) * fMaxMembrane)))))

            ' Both sides use the same stress factor. The message only mentions the SCFs when they
            ' were switched on, but the run is refused either way.
            If fStressAppK * gfDispToSIStress > fFlowStress * gfDispToSIStress Then
                If bFracSCF Then
                    MessageBox.Show("The stress concentration factors have increased the applied stress value beyond the flow stress of the material!" & vbCrLf & vbCrLf & "The CSA Z662-03 Annex K plastic collapse formulation does not allow for such large stresses." & vbCrLf & "To calculate, please reduce applied stresses and/or stress concentration factors.", "Calculation Stress Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("The applied stress value beyond the flow stress of the material." & vbCrLf & vbCrLf & "The CSA Z662-03 Annex K plastic collapse formulation does not allow for such large stresses." & vbCrLf & "To calculate, please reduce applied stresses.", "Calculation Stress Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                bCheckFracVar = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reuses the standard result labels for the Appendix K limits: the material value shows L1max,
    ''' depth shows L2max, length shows the geometry limit, all rounded to 2 places, and the safety
    ''' factor to 3. Results are enabled unless iFracGeoOpts is 2, and charts stay off for a single
    ''' flaw. The value label is narrowed, which ResetGlobalFrmResults later undoes.
    ''' </summary>
    Public Sub AppKFormVals(ByVal lFracLoop As Integer)
        'sets the final AppK Labels

        If iFracGeoOpts <> 2 Then
            IsEnabledFormResult(True)
        Else
            IsEnabledFormResult(False)
        End If
        If iFracGeoOpts = 0 Then
            IsEnabledFracChartCmds(False)
        End If

        With frmMain
            .lblFracMtl.Text = "Failure Limits:"
            .lblFracDepth.Text = "Plastic Collapse:"
            .lblFracLen.Text = "Geometry:"
            .lblFracSF.Text = "Safety Factor:"
            .lblFracDepthUnits.Text = .lblFracMtlUnits.Text
            .lblFracLenUnits.Text = .lblFracMtlUnits.Text
            .lblFracMtlVal.Text = Math.Round(mdAppK_L1max(lFracLoop), 2)
            .lblFracDepthRes.Text = Math.Round(mdAppK_L2Max(lFracLoop), 2)
            .lblFracLenRes.Text = Math.Round(mdAppK_GeoLimit(lFracLoop), 2)
            .lblFracSFRes.Text = Math.Round(mfSafeFacRes(lFracLoop), 3)
            .lblFracResult.Text = GetAppKResultLbl(True, lFracLoop)
            If mfSafeFacRes(lFracLoop) <= 1 Then
                .lblFracSFRes.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
            Else
                .lblFracSFRes.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
            End If
            .lblFracAppKL1.Visible = True
            .lblFracMtlUnits.Visible = True
            .lblFracDepthUnits.Visible = True
            .lblFracLenUnits.Visible = True

            .lblFracSFUnits.Visible = False
            .lblLkorBrk.Visible = False
            .lblFracResult.Visible = True
            .lblFracResult.Enabled = True

            .lblFracMtlVal.Width = 57
            .lblFracMtlVal.Left = 240
        End With
    End Sub
    ''' <summary>
    ''' Both pass flags must be True for ACCEPTABLE. With bForm True, passing colors the label red
    ''' and failing colors it blue. Option 2 returns the critical length heading without reading the
    ''' flags.
    ''' </summary>
    Private Function GetAppKResultLbl(ByVal bForm As Boolean, ByVal lFracLoop As Integer) As String
        Dim sHold As String
        If iFracGeoOpts <> 2 Then
            If mbAppK_BritFracPass(lFracLoop) And mbAppK_PlasticColPass(lFracLoop) Then
                If bForm Then
                    frmMain.lblFracResult.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                End If
                sHold = "The flaw size is ACCEPTABLE"
            Else
                If bForm Then
                    frmMain.lblFracResult.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 255))
                End If
                sHold = "The flaw size is UNACCEPTABLE."
            End If
        Else    'solves for crit length
            sHold = "Critical Length Results"
        End If
        GetAppKResultLbl = sHold
    End Function  'end Return Result Label
    ''' <summary>
    ''' Prepares a BS7910 run: the fixed index offsets are set, safety factors are applied for
    ''' formulations 0 and 3, a/c and a/t are computed from flaw 1, and unused SCFs are reset. A
    ''' zero length or wall thickness stops the run with an error.
    ''' </summary>
    Private Sub SetFracVars(ByRef bContinue As Boolean)
        Dim dWt As Single

        dWt = CSng(fWallThickForm * gfDispToSILinear)

        mfCnt = 2
        ml_FracFail = 2

        If (giFracForm = 0 Or giFracForm = 3) And bPSF = True Then
            SetPSF()
        End If
        ' Nothing compares equal to zero here, so the ratios are formed only when both the length
        ' and the SI wall thickness are nonzero.
        If Not (md_cLength(CInt(mfCnt - 1)) = Nothing) And dWt <> Nothing Then   'ratio of flaw length to height
            f_acRatio = CSng(md_aDepth(1) / md_cLength(1))
            f_atRatio = CSng(md_aDepth(1) / dWt)   ' ratio of flaw depth to wall thickness
        Else
            MessageBox.Show("frmAAGlobal - wall thickness or flaw length - Divide by 0", "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            bContinue = False
            Exit Sub
        End If

        If Not bFracSCF Then ResetSCFs() 'These can be reset if they are not being used
        miNode = 0  ' both of these should be set only when the Run macro is running
        mbFracture = True
        mbButtChart = False

    End Sub

    ''' <summary>
    ''' ResetPSFVars runs first so factors never stack. Depth is scaled by fPSFa for formulation 3
    ''' and for surface or embedded flaws in 0, while length is scaled for through or edge flaws in
    ''' 0, and by fPSFc in 3. For example, a yield of 400 with fPSFYs = 1.25 becomes 320 in
    ''' formulation 0, and a membrane stress of 100 with fPSFStress = 1.2 becomes 120.
    ''' </summary>
    Public Sub SetPSF()

        ' set up the partial safety factor results for use in chart and report
        Dim i As Integer
        ResetPSFVars() 'Reset to original values for initial run

        If giFracForm = 3 Or (giFracForm = 0 _
                                            And (iFlawType = 1 Or iFlawType = 3)) Then

            For i = 1 To md_aDepth.GetUpperBound(0)
                md_aDepth(i) = md_aDepth(i) * fPSFa
            Next

        ElseIf giFracForm = 0 And _
                (iFlawType = 2 Or iFlawType = 4) Then

            For i = 1 To md_cLength.GetUpperBound(0)
                md_cLength(i) = md_cLength(i) * fPSFa
            Next

        End If

        If giFracForm = 3 Then

            For i = 1 To md_cLength.GetUpperBound(0)
                md_cLength(i) = md_cLength(i) * fPSFc
            Next

        End If

        If giFracForm = 0 Then
            'need to divide to avoid repetition of mult.
            fYs = fYs / fPSFYs
            fYsWM = fYsWM / fPSFYs
        End If

        fMaxMembrane = fMaxMembrane * fPSFStress
        fMaxBending = fMaxBending * fPSFStress

        dCTOD = dCTOD / fPSFCTOD
        dCTODWM = dCTODWM / fPSFCTOD

    End Sub
    ''' <summary>
    ''' When the run continued, the safety factor turns red at 1 or below, and the unit labels are
    ''' rewritten from miUnitsFrac. The fatigue chart buttons are disabled either way.
    ''' </summary>
    Private Sub Set7910FracGlobal(ByVal bFracContinue As Boolean)
        'Resets labels in the fracture section
        With frmMain
            If bFracContinue Then
                If mfSafetyFac <= 1 Then
                    .lblFracSFRes.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                Else
                    .lblFracSFRes.ForeColor = ColorTranslator.FromOle(RGB(0, 0, 0))
                End If

                If miUnitsFrac = 0 Then
                    FracGlobFrmUnits("mm")
                Else
                    FracGlobFrmUnits("in")
                End If
            End If

            .cmdFtgChrtDepth.Enabled = False
            .cmdFtgChrtLen.Enabled = False

        End With
    End Sub
    ''' <summary>
    ''' Plots flaw depth against life. The chart's first group is cleared and given one new series,
    ''' and then the Appendix K, BS7910 or NG18 plotting routine is fed this class's result arrays.
    ''' mbButtChart is True only while plotting.
    ''' </summary>
    Public Sub CMDFracChartDepth()
        'Charts the depth results

        With frmMain
            mbButtChart = True
            .chrtFinalFail.ChartLabels.LabelsCollection.RemoveAll()
            .chrtFinalFail.ChartGroups(0).ChartData.SeriesList.RemoveAll() 'removes the lines
            .chrtFinalFail.ChartGroups(0).ChartData.SeriesList.AddNewSeries()

            If giFracForm = 5 Then
                SetAppKVarsFtg(md_aDepth, iFRACUnits, iFlawType, mfLife, md_cLength, gclsReportTab.iModule, msFracStatus, mfCnt, mbAppK_BritFracPass, mbAppK_PlasticColPass, ml_FracFail, mfWallThickForm, mf_DelrRes)
                ChartAppKFatigue(.chrtFinalFail, 1)

            ElseIf giFracForm <> 2 And giFracForm <> 6 Then
                SetBS7910ChartValsFtg(miFlawType, miUnitsFrac, mfPlotLr, mfPlotDelr, miFracGeoOpts, mfRfracRatio, mfLoadRatio, mfLrmax, mfPlotDelrLine, mfPlotDelrLine, _
                    msFracStatus, md_aDepth, md_cLength, mfLife, mfWallThickForm, ml_FracFail, mfCnt)
                FatiguePlotLine(1, mbButtChart, .chrtFinalFail)

            ElseIf giFracForm = 2 Or giFracForm = 6 Then

                SetChartFtgVars(mfLifeFrac, miUnitsFrac, miFlawType, mf_aDepthFrac, mf_cLenFrac, mfCnt)
                PlotFatFracNG18(.chrtFinalFail, 1)

            End If

            mbButtChart = False
        End With
    End Sub
    ''' <summary>
    ''' Same as the depth chart but plotting length, with plot type 2. Under Appendix K it uses the
    ''' fatigue chart values with miFRACUnits as the unit code.
    ''' </summary>
    Public Sub CMDFracChartLen()
        'Chart the values for length as a function of the fatigue cycles

        With frmMain
            mbButtChart = True
            .chrtFinalFail.ChartLabels.LabelsCollection.RemoveAll()
            .chrtFinalFail.ChartGroups(0).ChartData.SeriesList.RemoveAll() 'removes the lines
            .chrtFinalFail.ChartGroups(0).ChartData.SeriesList.AddNewSeries()
            If giFracForm = 5 Then
                SetChartFtgVars(mfLifeFrac, miFRACUnits, miFlawType, mf_aDepthFrac, mf_cLenFrac, mfCnt)
                ChartAppKFatigue(.chrtFinalFail, 2)

            ElseIf giFracForm <> 2 And giFracForm <> 6 Then
                SetBS7910ChartValsFtg(miFlawType, miUnitsFrac, mfPlotLr, mfPlotDelr, miFracGeoOpts, mfRfracRatio, mfLoadRatio, mfLrmax, mfPlotDelrLine, mfPlotDelrLine, _
                            msFracStatus, md_aDepth, md_cLength, mfLife, mfWallThickForm, ml_FracFail, mfCnt)
                FatiguePlotLine(2, mbButtChart, .chrtFinalFail)

            ElseIf giFracForm = 2 Or giFracForm = 6 Then
                SetChartFtgVars(mfLifeFrac, miUnitsFrac, miFlawType, mf_aDepthFrac, mf_cLenFrac, mfCnt)
                PlotFatFracNG18(.chrtFinalFail, 2)
            End If

            mbButtChart = False

        End With
    End Sub
    ''' <summary>
    ''' Draws the assessment point or curve. Only the labels are cleared here, and the plotting
    ''' routine manages the series. Appendix K uses the limit arrays, BS7910 uses the Lr/δr plot and
    ''' line arrays, and NG18 uses wall, diameter and 2c results.
    ''' </summary>
    Public Sub CMDFracChartFAD() 'handles fracture assessment diagram point.
        'Sets up transfer of results, handles all options

        With frmMain
            mbButtChart = True
            .chrtFinalFail.ChartLabels.LabelsCollection.RemoveAll()
            If giFracForm = 5 Then
                SetAppKVarsSingle(miFRACUnits, mdAppK_GeoLimit, mdAppK_L1max, mdAppK_L2Max, mf_cLengthForm)
                ChartAppKSingle(.chrtFinalFail, miFracLoop)

            ElseIf giFracForm <> 2 And giFracForm <> 6 Then
                SetBS7910ChartValsFtg(miFlawType, miFRACUnits, mfPlotLr, mfPlotDelr, miFracGeoOpts, mfRfracRatio, mfLoadRatio, mfLrmax, mfPlotLrLine, mfPlotDelrLine, _
                msFracStatus, md_aDepth, md_cLength, mfLife, mfWallThickForm, ml_FracFail, mfCnt)
                FracturePlotLine(.chrtFinalFail)
            ElseIf giFracForm = 2 Or giFracForm = 6 Then
                'set chart vars
                SetChartSingleVars(mfWallThickForm, mfPipeDForm, miFRACUnits, mfNG182c, mfCnt, md_aDepth, md_cLength)
                ' Get the values out
                PlotSingleFracNG18(.chrtFinalFail)
            End If
            mbButtChart = False
        End With
    End Sub
    ''' <summary>
    ''' Goes back to mm, formulation 0 and the standard initialization, and puts the run button
    ''' caption back so the next run counts as a first run.
    ''' </summary>
    Public Sub CMDFractureReset()
        'Reset file attributes to initial values

        With frmMain
            gclsFracTab.iFRACUnits = 0
            gclsFracTab.iUnitsFrac = 0

            .cboFracForm.SelectedIndex = 0  'we are switching form
            giFracForm = 0
            .cboFracUnits.SelectedIndex = 0
            'set the screen back to the original BS7910 condition
            InitializeFracture() 'initialize everything with the standard initialization
            .cmdFracRun.Text = "Run Analysis"
        End With
    End Sub
    ''' <summary>
    ''' The extension follows iFracGeoOpts (.fr1, .fr2 or .fr3), and the writer follows the
    ''' formulation. Formulations 1 and 4 also write FAD values to the same file. A save under
    ''' option 2 sets mbChckSaveNamed. Any exception shows a save error.
    ''' </summary>
    Public Sub CMDFractureSave()
        'Prompt user to specify file save name
        Dim FD As New SaveFileDialog()

        Dim DialogResults As DialogResult
        Dim sFile As String
        Dim sNode As String

        Try
            With FD
                .OverwritePrompt = True             ' will prompt user that file name already exists
                If iFracGeoOpts = 0 Then
                    .Filter = "Failure Results File (*.fr1)|*.fr1"
                ElseIf iFracGeoOpts = 1 Then
                    .Filter = "Failure Results File (*.fr2)|*.fr2"
                Else
                    .Filter = "Failure Results File (*.fr3)|*.fr3"
                End If

                .FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)    'strip off the file extension
                DialogResults = .ShowDialog()                    ' call the dialog box
            End With
            If DialogResults = DialogResult.Cancel Then Exit Sub  ' The user choose not to go with their choice

            gsLastFilePath = FD.FileName()  '    save the results for later
            sFile = FD.FileName()  '    save the file name

            ' With several nodes, the node number goes in front of the extension. For example,
            ' "run.fr3" with miNode = 3 becomes "run3.fr3".
            If gclsFracTab.iFracGeoOpts = 2 AndAlso gclsFracTab.iNodeCount > 1 Then
                sNode = gclsFracTab.miNode & ".fr3"
                sFile = Replace(sFile, ".fr3", sNode)
            End If


            'calls file output function, must send the file name saved
            With frmMain
                Dim oWrite As New clsFileIOWrite
                If giFracForm = 5 Then
                    oWrite.SaveAppendixk(sFile)
                ElseIf giFracForm <> 2 And giFracForm <> 6 Then
                    oWrite.SaveBS7910(sFile)
                    If giFracForm = 1 Or giFracForm = 4 Then
                        oWrite.SaveBS79102BFADVals(sFile)
                    End If
                ElseIf giFracForm = 2 Or giFracForm = 6 Then
                    oWrite.SaveNG18(sFile)
                End If
                oWrite = Nothing

                If iFracGeoOpts = 2 Then mbChckSaveNamed = True
            End With

        Catch ex As Exception
            MessageBox.Show("Error in file save.", "Error in File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ' save chart button save chart as jpg
    Public Sub CMDFracSaveChart()
        'Sets chart up for saving

        Dim FD As New SaveFileDialog()

        ' Saves the FAD chart as a JPEG at a user-chosen path and remembers the path for the next
        ' dialog.
        Dim sFile As String

        Dim backColor As System.Drawing.Color
        Try

            With FD
                .OverwritePrompt = True             ' will prompt user that file name already exists
                .Filter = "JPEG File Format (*.jpg)|*.jpg"
                .FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)    'strip off the file extension
                Dim DialogResults As DialogResult = .ShowDialog()                    ' call the dialog box
                If DialogResults = DialogResult.Cancel Then Exit Sub
                ' The user choose not to go with their choice
                sFile = .FileName
            End With

            gsLastFilePath = sFile  ' global variable for drive and path

            'set the background color to white for saving image
            backColor = DirectCast(frmMain.chrtFinalFail, C1.Win.C1ChartBase.baseChart).BackColor
            ' The chart and header backgrounds are white only while the image is written, and both
            ' are then reset to the color saved just above.
            DirectCast(frmMain.chrtFinalFail, C1.Win.C1ChartBase.baseChart).BackColor = System.Drawing.Color.White
            frmMain.chrtFinalFail.Header.Style.BackColor = System.Drawing.Color.White

            'Save the chart image
            frmMain.chrtFinalFail.SaveImage(sFile, System.Drawing.Imaging.ImageFormat.Jpeg)

            'set the background color back to what it was originally
            DirectCast(frmMain.chrtFinalFail, C1.Win.C1ChartBase.baseChart).BackColor = backColor
            frmMain.chrtFinalFail.Header.Style.BackColor = backColor

        Catch ex As Exception


        End Try

    End Sub
    ''' <summary>
    ''' Prints the chart scaled to the page width and height, with the wait cursor shown during the
    ''' call.
    ''' </summary>
    Public Sub CMDFracPrintChart()
        'Call function to print the chart

        Cursor.Current = Cursors.WaitCursor
        frmMain.chrtFinalFail.PrintChart(PrintScaleEnum.ScaleWidthHeight)
        Cursor.Current = Cursors.Arrow

    End Sub

End Class
