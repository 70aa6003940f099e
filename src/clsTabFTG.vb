' Keeps the state of the fatigue tab on the main form and drives that tab. The properties hold
' geometry, flaw, material, spectrum, stress and S-N inputs. The Sub members reset those values,
' fill the tab's combo boxes and keep them in step with the fracture tab through gclsFracTab, and
' redraw the tab chart. The mode lives in iFtgForm: 0 selects crack-growth analysis and 2 selects
' S-N damage, and most handlers branch on it. A run goes through CMDFtgRunCalcs, which clamps the
' limits, validates the inputs, then hands the values to clsCalcFtg or clsCalcSN and shows the
' results. Spectrum files come in through CMDFtgReadSPMFile, which picks its reader from the
' version in the file header.
Option Explicit On

Imports C1.Win.C1Chart
Imports C1.Win.C1Chart3D
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports FlawCheck2008.modUtils

''' <summary>
''' Most properties are plain get/set wrappers over an m-prefixed private field, and no setter
''' checks its value. Defaults come only from the Reset and Init routines, and checks come only from
''' CheckFtgBeforeCalc just before a run.
''' </summary>
Public Class clsTabFtg

#Region "Formulation/Geometry Form Variables"

    ''' <summary>
    ''' The geometry values ending in Form are what the geometry dialog shows. InitGeoFtgVars fills
    ''' them from row 1 of gfGeoDefaults times gfSILinearToDisp. CheckFtgBeforeCalc refuses a
    ''' crack-growth run while the diameter, plate width, wall thickness, depth or length is zero.
    ''' </summary>
    Private mfPipeDForm As Single

    Public Property fPipeDForm() As Single
        Get
            fPipeDForm = mfPipeDForm
        End Get
        Set(ByVal Value As Single)
            mfPipeDForm = Value
        End Set
    End Property

    Private mfWallThickForm As Single

    Public Property fWallThickForm() As Single
        Get
            fWallThickForm = mfWallThickForm
        End Get
        Set(ByVal Value As Single)
            mfWallThickForm = Value
        End Set
    End Property

    Private mfPlateWidthForm As Single

    Public Property fPlateWidthForm() As Single
        Get
            fPlateWidthForm = mfPlateWidthForm
        End Get
        Set(ByVal Value As Single)
            mfPlateWidthForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Analysis mode. CBOFtgFormulation stores 0 for either crack-growth entry of cboFtgForm and 2
    ''' for the S-N entry. The handlers test for 0 and 2 explicitly, so CMDFtgGeo does nothing for
    ''' any other value.
    ''' </summary>
    Private miFtgForm As Short

    Public Property iFtgForm() As Short
        Get
            iFtgForm = miFtgForm
        End Get
        Set(ByVal Value As Short)
            miFtgForm = Value
        End Set
    End Property

    ''' <summary>
    ''' 1 means curved shell (pipe) and 2 means flat plate, as set by CBOFtgSectionType.
    ''' FtgCboAddFlawTypes offers the edge flaw only while this is 2.
    ''' </summary>
    Private miSectionType As Short

    Public Property iSectionType() As Short
        Get
            iSectionType = miSectionType
        End Get
        Set(ByVal Value As Short)
            miSectionType = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 means not chosen, 1 axial, 2 circumferential. CBOFtgOrientation copies the value into
    ''' gclsFracTab.iFlawOrientation.
    ''' </summary>
    Private miFlawOrientation As Short

    Public Property iFlawOrientation() As Short
        Get
            iFlawOrientation = miFlawOrientation
        End Get
        Set(ByVal Value As Short)
            miFlawOrientation = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 means none, 1 surface, 2 through, 3 embedded, 4 edge. Types 4 and 2 (2 only on a pipe)
    ''' lower the geometry limit before a run. Type 3 also needs a non-zero f_Geo_L_p_Form to pass
    ''' validation.
    ''' </summary>
    Private miFlawType As Short

    Public Property iFlawType() As Short
        Get
            iFlawType = miFlawType
        End Get
        Set(ByVal Value As Short)
            miFlawType = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 means none, 1 base metal, 2 weld metal, 3 weld toe/HAZ. A crack-growth run is refused
    ''' while this is below 1, and ResetSN puts it back to 1.
    ''' </summary>
    Private miFlawLocation As Short

    Public Property iFlawLocation() As Short
        Get
            iFlawLocation = miFlawLocation
        End Get
        Set(ByVal Value As Short)
            miFlawLocation = Value
        End Set
    End Property

    Private miCSLoading As Short

    Public Property iCSLoading() As Short
        Get
            iCSLoading = miCSLoading
        End Get
        Set(ByVal Value As Short)
            miCSLoading = Value
        End Set
    End Property

    ''' <summary>
    ''' Number of stress nodes. A fresh run sizes the four result arrays to 0..iNodeCount. A zero
    ''' count blocks a crack-growth run under either stress definition.
    ''' </summary>
    Private miNodeCount As Integer

    Public Property iNodeCount() As Integer
        Get
            iNodeCount = miNodeCount
        End Get
        Set(ByVal Value As Integer)
            miNodeCount = Value
        End Set
    End Property

    Private msMtlName As String

    Public Property sMtlName() As String
        Get
            sMtlName = msMtlName
        End Get
        Set(ByVal Value As String)
            msMtlName = Value
        End Set
    End Property

    ''' <summary>
    ''' Yield strength. ResetSN sets it to 359 times gfSIStressToDisp, and ResetFtgMtls clears it to
    ''' 0. A zero value stops a crack-growth run at validation.
    ''' </summary>
    Private mfYs As Single

    Public Property fYs() As Single
        Get
            fYs = mfYs
        End Get
        Set(ByVal Value As Single)
            mfYs = Value
        End Set
    End Property

    ' fitness for service
    Private mf_c_length As Single

    Public Property f_c_length() As Single
        Get
            f_c_length = mf_c_length
        End Get
        Set(ByVal Value As Single)
            mf_c_length = Value
        End Set
    End Property

    Private mf_a_depth As Single

    Public Property f_a_depth() As Single
        Get
            f_a_depth = mf_a_depth
        End Get
        Set(ByVal Value As Single)
            mf_a_depth = Value
        End Set
    End Property

    Private mf_teff As Single

    Public Property f_teff() As Single
        Get
            f_teff = mf_teff
        End Get
        Set(ByVal Value As Single)
            mf_teff = Value
        End Set
    End Property

    ''' <summary>
    ''' Set True when a spectrum read starts. SelectSpmRoutine clears it if the header cannot be
    ''' read, and CMDFtgReadSPMFile then skips both file readers and the spectrum viewer.
    ''' </summary>
    Public mbFRead As Boolean

    ''' <summary>
    ''' Version of the last spectrum file header. It is 1 when the header does not start with the
    ''' version tag; otherwise the major and minor numbers are joined as text and converted, so 3
    ''' and 14 give 3.14.
    ''' </summary>
    Public mfVersion As Single

    ''' <summary>
    ''' Major and minor numbers from the same header. They keep their previous values when the file
    ''' has no version tag.
    ''' </summary>
    Public miMajor As Integer
    Public miMinor As Integer

    ''' <summary>
    ''' 0 selects millimetres with MPa and 1 selects inches with psi. SetFtgUnits keeps the fracture
    ''' tab's units combo on the same index.
    ''' </summary>
    Private miFTGUnits As Integer

    Public Property iFTGUnits() As Integer
        Get
            iFTGUnits = miFTGUnits
        End Get
        Set(ByVal Value As Integer)
            miFTGUnits = Value
        End Set
    End Property

    ''' <summary>
    ''' Length unit text, "mm" or "in". It goes on the depth and length labels and is passed to
    ''' gclsFracTab.FracGlobFrmUnits.
    ''' </summary>
    Private msUnits As String

    Public Property sUnits() As String
        Get
            sUnits = msUnits
        End Get
        Set(ByVal Value As String)
            msUnits = Value
        End Set
    End Property

#End Region

#Region "Formulation/Geometry Form Results Area Variables"

    ' Fatigue/Geometry Form Results Variables
    Private mf_aDepthForm As Single

    Public Property f_aDepthForm() As Single
        Get
            f_aDepthForm = mf_aDepthForm
        End Get
        Set(ByVal Value As Single)
            mf_aDepthForm = Value
        End Set
    End Property

    Private mf_cLengthForm As Single

    ''' <summary>
    ''' Declared without As, so this property is Object-typed while its backing field is Single. A
    ''' value set here is converted to Single when stored, and a read returns that Single as an
    ''' Object.
    ''' </summary>
    Public Property f_cLengthForm()
        Get
            f_cLengthForm = mf_cLengthForm
        End Get
        Set(ByVal Value)
            mf_cLengthForm = Value
        End Set
    End Property

    Private mf_Geo_L_p_Form As Single

    Public Property f_Geo_L_p_Form() As Single
        Get
            f_Geo_L_p_Form = mf_Geo_L_p_Form
        End Get
        Set(ByVal Value As Single)
            mf_Geo_L_p_Form = Value
        End Set
    End Property

    Private mf_twWeldThroatForm As Single

    Public Property f_twWeldThroatForm() As Single
        Get
            f_twWeldThroatForm = mf_twWeldThroatForm
        End Get
        Set(ByVal Value As Single)
            mf_twWeldThroatForm = Value
        End Set
    End Property

#End Region

#Region "Growth Analysis Options Variables"

    ' Fatigue Analysis Options
    Private mbGeoDefShort As Boolean

    ''' <summary>
    ''' Chooses the default flaw length mode: InitGeoFtgVars maps True to iFlawLen 1 and False to 2.
    ''' On the spectrum-equivalent path CMDFtgRunCalcs copies iFlawLen into clsCalcFtg.
    ''' </summary>
    Public Property bGeoDefShort() As Boolean
        Get
            bGeoDefShort = mbGeoDefShort
        End Get
        Set(ByVal Value As Boolean)
            mbGeoDefShort = Value
        End Set
    End Property

    Private miFlawLen As Short

    Public Property iFlawLen() As Short
        Get
            iFlawLen = miFlawLen
        End Get
        Set(ByVal Value As Short)
            miFlawLen = Value
        End Set
    End Property


    ''' <summary>
    ''' Working geometry limit used by the run. ResetFtgLmts sets it to 0.95, and the pre-run
    ''' routines can lower it to 0.8 or 0.6 depending on flaw type. fGeoLimit_Form keeps the value
    ''' entered in the dialog.
    ''' </summary>
    Private mfGeoLimit As Single

    Public Property fGeoLimit() As Single
        Get
            fGeoLimit = mfGeoLimit
        End Get
        Set(ByVal Value As Single)
            mfGeoLimit = Value
        End Set
    End Property

    ''' <summary>
    ''' Working time limit. ResetFtgLmts resets it to 200 together with fTimeLimit_Form.
    ''' </summary>
    Private mfTimeLimit As Single

    Public Property fTimeLimit() As Single
        Get
            fTimeLimit = mfTimeLimit
        End Get
        Set(ByVal Value As Single)
            mfTimeLimit = Value
        End Set
    End Property

    Private mfGeoLimit_Form As Single

    Public Property fGeoLimit_Form() As Single
        Get
            fGeoLimit_Form = mfGeoLimit_Form
        End Get
        Set(ByVal Value As Single)
            mfGeoLimit_Form = Value
        End Set
    End Property

    Private mfTimeLimit_Form As Single

    Public Property fTimeLimit_Form() As Single
        Get
            fTimeLimit_Form = mfTimeLimit_Form
        End Get
        Set(ByVal Value As Single)
            mfTimeLimit_Form = Value
        End Set
    End Property

#End Region

#Region "Stress Condition Determination Variables"

    ' Stress Concentration Factor On Form
    Private mf_Mkmform As Single

    ''' <summary>
    ''' Dialog copies of the stress magnification factors. ResetFormSCFs sets all six to the neutral
    ''' value 1 and then resets the working factors as well through SetNoSCF.
    ''' </summary>
    Public Property f_Mkmform() As Single
        Get
            f_Mkmform = mf_Mkmform
        End Get
        Set(ByVal Value As Single)
            mf_Mkmform = Value
        End Set
    End Property

    Private mf_Mkbform As Single

    Public Property f_Mkbform() As Single
        Get
            f_Mkbform = mf_Mkbform
        End Get
        Set(ByVal Value As Single)
            mf_Mkbform = Value
        End Set
    End Property

    Private mfMkmSurfaceform As Single

    Public Property fMkmSurfaceform() As Single
        Get
            fMkmSurfaceform = mfMkmSurfaceform
        End Get
        Set(ByVal Value As Single)
            mfMkmSurfaceform = Value
        End Set
    End Property

    Private mfMkbSurfaceform As Single

    Public Property fMkbSurfaceform() As Single
        Get
            fMkbSurfaceform = mfMkbSurfaceform
        End Get
        Set(ByVal Value As Single)
            mfMkbSurfaceform = Value
        End Set
    End Property


    Private mfMkmDeepform As Single

    Public Property fMkmDeepform() As Single
        Get
            fMkmDeepform = mfMkmDeepform
        End Get
        Set(ByVal Value As Single)
            mfMkmDeepform = Value
        End Set
    End Property

    Private mfMkbDeepform As Single

    Public Property fMkbDeepform() As Single
        Get
            fMkbDeepform = mfMkbDeepform
        End Get
        Set(ByVal Value As Single)
            mfMkbDeepform = Value
        End Set
    End Property

#End Region

#Region "Fatigue Options and Material Variables"

    ''' <summary>
    ''' Turns on the pressure test (extreme load) inputs. While it is set, validation requires a
    ''' positive range and frequency and a time that is not negative.
    ''' </summary>
    Private mbExtremeLd As Boolean

    Public Property bExtremeLd() As Boolean
        Get
            bExtremeLd = mbExtremeLd
        End Get
        Set(ByVal Value As Boolean)
            mbExtremeLd = Value
        End Set
    End Property

    ''' <summary>
    ''' While True, CheckFtgBeforeCalc ends by overwriting fGeoLimit with a value chosen by flaw
    ''' type and section. It does this even when validation has already failed.
    ''' </summary>
    Private mbFtgLmtDefault As Boolean

    Public Property bFtgLmtDefault() As Boolean
        Get
            bFtgLmtDefault = mbFtgLmtDefault
        End Get
        Set(ByVal Value As Boolean)
            mbFtgLmtDefault = Value
        End Set
    End Property

    Private mbFtgSave As Boolean

    Public Property bFtgSave() As Boolean
        Get
            bFtgSave = mbFtgSave
        End Get
        Set(ByVal Value As Boolean)
            mbFtgSave = Value
        End Set
    End Property

    ''' <summary>
    ''' Switches user stress concentration factors on. When it is off, validation resets the working
    ''' factors to 1 before the run.
    ''' </summary>
    Private mbFtgSCF As Boolean

    Public Property bFtgSCF() As Boolean
        Get
            bFtgSCF = mbFtgSCF
        End Get
        Set(ByVal Value As Boolean)
            mbFtgSCF = Value
        End Set
    End Property

    ''' <summary>
    ''' Threshold check switch. When it is 1, validation also requires a non-zero mean pressure,
    ''' provided iThreshCalc is 1 and stresses are defined by functions (iStressDefn 2).
    ''' </summary>
    Private miChkDK As Short

    Public Property iChkDK() As Short
        Get
            iChkDK = miChkDK
        End Get
        Set(ByVal Value As Short)
            miChkDK = Value
        End Set
    End Property

    Private mbRetard As Boolean

    Public Property bRetard() As Boolean
        Get
            bRetard = mbRetard
        End Get
        Set(ByVal Value As Boolean)
            mbRetard = Value
        End Set
    End Property

    Private mfFtg2ndMem As Single

    Public Property fFtg2ndMem() As Single
        Get
            fFtg2ndMem = mfFtg2ndMem
        End Get
        Set(ByVal Value As Single)
            mfFtg2ndMem = Value
        End Set
    End Property

    Private mfFtg2ndBend As Single

    Public Property fFtg2ndBend() As Single
        Get
            fFtg2ndBend = mfFtg2ndBend
        End Get
        Set(ByVal Value As Single)
            mfFtg2ndBend = Value
        End Set
    End Property

    Private mfManualThresh As Single

    Public Property fManualThresh() As Single
        Get
            fManualThresh = mfManualThresh
        End Get
        Set(ByVal Value As Single)
            mfManualThresh = Value
        End Set
    End Property

    Private mbFtgRdmSpm As Boolean

    Public Property bFtgRdmSpm() As Boolean
        Get
            bFtgRdmSpm = mbFtgRdmSpm
        End Get
        Set(ByVal Value As Boolean)
            mbFtgRdmSpm = Value
        End Set
    End Property

    Private miLoadFtg As Short

    Public Property iLoadFtg() As Short
        Get
            iLoadFtg = miLoadFtg
        End Get
        Set(ByVal Value As Short)
            miLoadFtg = Value
        End Set
    End Property

    ''' <summary>
    ''' Membrane and bending functions used when stresses are defined by functions. Their defaults
    ''' are 1 and 0. With iStressDefn 2, both being zero blocks a crack-growth run.
    ''' </summary>
    Private mfMembraneFunc As Single

    Public Property fMembraneFunc() As Single
        Get
            fMembraneFunc = mfMembraneFunc
        End Get
        Set(ByVal Value As Single)
            mfMembraneFunc = Value
        End Set
    End Property

    Private mfBendingFunc As Single

    Public Property fBendingFunc() As Single
        Get
            fBendingFunc = mfBendingFunc
        End Get
        Set(ByVal Value As Single)
            mfBendingFunc = Value
        End Set
    End Property

    ''' <summary>
    ''' Counter for repeated runs. ResetFtgVals sets it to 1, and so does the exception handler in
    ''' CMDFtgRunCalcs after a failed run.
    ''' </summary>
    Private miFtgLoop As Integer

    Public Property iFtgLoop() As Integer
        Get
            iFtgLoop = miFtgLoop
        End Get
        Set(ByVal Value As Integer)
            miFtgLoop = Value
        End Set
    End Property

    Private miContinueLoop As Short

    Public Property iContinueLoop() As Short
        Get
            iContinueLoop = miContinueLoop
        End Get
        Set(ByVal Value As Short)
            miContinueLoop = Value
        End Set
    End Property

    ''' <summary>
    ''' Source of the spectrum. It is 1 after a spectrum file is read, so validation counts
    ''' mfSpmFilePRange; any other value makes validation count mfPrangeForm.
    ''' </summary>
    Private miSpmDefn As Short

    Public Property iSpmDefn() As Short
        Get
            iSpmDefn = miSpmDefn
        End Get
        Set(ByVal Value As Short)
            miSpmDefn = Value
        End Set
    End Property

    ''' <summary>
    ''' 1 means tabulated stresses, which need the mean, bending and transfer arrays plus nodes. 2
    ''' means membrane/bending functions. In crack-growth mode any other value, including the 0 set
    ''' by ResetFtgVals, fails validation.
    ''' </summary>
    Private miStressDefn As Short

    Public Property iStressDefn() As Short
        Get
            iStressDefn = miStressDefn
        End Get
        Set(ByVal Value As Short)
            miStressDefn = Value
        End Set
    End Property

    Private miChosenMtl As Short

    Public Property iChosenMtl() As Short
        Get
            iChosenMtl = miChosenMtl
        End Get
        Set(ByVal Value As Short)
            miChosenMtl = Value
        End Set
    End Property

    Private mbWeldPenetration As Boolean

    Public Property bWeldPenetration() As Boolean
        Get
            bWeldPenetration = mbWeldPenetration
        End Get
        Set(ByVal Value As Boolean)
            mbWeldPenetration = Value
        End Set
    End Property

    Private mbWeldToeSCF As Boolean

    Public Property bWeldToeSCF() As Boolean
        Get
            bWeldToeSCF = mbWeldToeSCF
        End Get
        Set(ByVal Value As Boolean)
            mbWeldToeSCF = Value
        End Set
    End Property

    Private mbMtlLinear As Boolean

    Public Property bMtlLinear() As Boolean
        Get
            bMtlLinear = mbMtlLinear
        End Get
        Set(ByVal Value As Boolean)
            mbMtlLinear = Value
        End Set
    End Property

    Private mfMeanPressureForm As Single

    Public Property fMeanPressureForm() As Single
        Get
            fMeanPressureForm = mfMeanPressureForm
        End Get
        Set(ByVal Value As Single)
            mfMeanPressureForm = Value
        End Set
    End Property

    Private miLoadTypeFtg As Short

    Public Property iLoadTypeFtg() As Short
        Get
            iLoadTypeFtg = miLoadTypeFtg
        End Get
        Set(ByVal Value As Short)
            miLoadTypeFtg = Value
        End Set
    End Property

    ''' <summary>
    ''' Pressure test range. It, fExtremeFreq and fExtremeTime all reset to 0, so turning on
    ''' bExtremeLd without entering them is refused.
    ''' </summary>
    Private mfExtremePrangeForm As Single

    Public Property fExtremePrangeForm() As Single
        Get
            fExtremePrangeForm = mfExtremePrangeForm
        End Get
        Set(ByVal Value As Single)
            mfExtremePrangeForm = Value
        End Set
    End Property

    Private mfExtremeFreq As Single

    Public Property fExtremeFreq() As Single
        Get
            fExtremeFreq = mfExtremeFreq
        End Get
        Set(ByVal Value As Single)
            mfExtremeFreq = Value
        End Set
    End Property

    Private mfExtremeTime As Single

    Public Property fExtremeTime() As Single
        Get
            fExtremeTime = mfExtremeTime
        End Get
        Set(ByVal Value As Single)
            mfExtremeTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the S-N curve source. SNMtlChrtProps turns 0, 1 and 2 into fixed standard names in
    ''' the chart header and anything else into "User Defined". SNtMtlChrt handles 0 and 4 as one
    ''' bilinear form and the other non-linear values with a separate second line.
    ''' </summary>
    Private miSNMtlMethod As Short

    Public Property iSNMtlMethod() As Short
        Get
            iSNMtlMethod = miSNMtlMethod
        End Get
        Set(ByVal Value As Short)
            miSNMtlMethod = Value
        End Set
    End Property

    Private miSNChosenMtl As Short

    Public Property iSNChosenMtl() As Short
        Get
            iSNChosenMtl = miSNChosenMtl
        End Get
        Set(ByVal Value As Short)
            miSNChosenMtl = Value
        End Set
    End Property

    Private mbSNLinear As Boolean

    Public Property bSNLinear() As Boolean
        Get
            bSNLinear = mbSNLinear
        End Get
        Set(ByVal Value As Boolean)
            mbSNLinear = Value
        End Set
    End Property

    Private miSNLoadType As Short

    Public Property iSNLoadType() As Short
        Get
            iSNLoadType = miSNLoadType
        End Get
        Set(ByVal Value As Short)
            miSNLoadType = Value
        End Set
    End Property

    ''' <summary>
    ''' Damage sum limit. ResetSN resets it to 1, next to fSNEffLmt at 25.
    ''' </summary>
    Private mfMinersLmt As Single

    Public Property fMinersLmt() As Single
        Get
            fMinersLmt = mfMinersLmt
        End Get
        Set(ByVal Value As Single)
            mfMinersLmt = Value
        End Set
    End Property

    Private mfSNEffLmt As Single

    Public Property fSNEffLmt() As Single
        Get
            fSNEffLmt = mfSNEffLmt
        End Get
        Set(ByVal Value As Single)
            mfSNEffLmt = Value
        End Set
    End Property

    ''' <summary>
    ''' S-N stress concentration factors. ResetSNSCF resets all four to 1, and SetNoSCF calls it as
    ''' well.
    ''' </summary>
    Private mfSCFKg As Single

    Public Property fSCFKg() As Single
        Get
            fSCFKg = mfSCFKg
        End Get
        Set(ByVal Value As Single)
            mfSCFKg = Value
        End Set
    End Property

    Private mfSCFKw As Single

    Public Property fSCFKw() As Single
        Get
            fSCFKw = mfSCFKw
        End Get
        Set(ByVal Value As Single)
            mfSCFKw = Value
        End Set
    End Property

    Private mfSCFKtx As Single

    Public Property fSCFKtx() As Single
        Get
            fSCFKtx = mfSCFKtx
        End Get
        Set(ByVal Value As Single)
            mfSCFKtx = Value
        End Set
    End Property

    Private mfSCFKte As Single

    Public Property fSCFKte() As Single
        Get
            fSCFKte = mfSCFKte
        End Get
        Set(ByVal Value As Single)
            mfSCFKte = Value
        End Set
    End Property

    Private msMtlNameWM As String

    Public Property sMtlNameWM() As String
        Get
            sMtlNameWM = msMtlNameWM
        End Get
        Set(ByVal Value As String)
            msMtlNameWM = Value
        End Set
    End Property

    Private mf_MtlC As Single

    Public Property f_MtlC() As Single
        Get
            f_MtlC = mf_MtlC
        End Get
        Set(ByVal Value As Single)
            mf_MtlC = Value
        End Set
    End Property

    Private mf_Mtlm As Single

    Public Property f_Mtlm() As Single
        Get
            f_Mtlm = mf_Mtlm
        End Get
        Set(ByVal Value As Single)
            mf_Mtlm = Value
        End Set
    End Property

    Private mf_MtlC2 As Single

    Public Property f_MtlC2() As Single
        Get
            f_MtlC2 = mf_MtlC2
        End Get
        Set(ByVal Value As Single)
            mf_MtlC2 = Value
        End Set
    End Property

    Private mf_Mtlm2 As Single

    Public Property f_Mtlm2() As Single
        Get
            f_Mtlm2 = mf_Mtlm2
        End Get
        Set(ByVal Value As Single)
            mf_Mtlm2 = Value
        End Set
    End Property

    ''' <summary>
    ''' On the spectrum-equivalent path CMDFtgRunCalcs sets clsCalcFtg.mfDeltaKTrans to the constant
    ''' 2000 rather than reading this property.
    ''' </summary>
    Private mfDeltaKTrans As Single

    Public Property fDeltaKTrans() As Single
        Get
            fDeltaKTrans = mfDeltaKTrans
        End Get
        Set(ByVal Value As Single)
            mfDeltaKTrans = Value
        End Set
    End Property

    Private mfYsWM As Single

    Public Property fYsWM() As Single
        Get
            fYsWM = mfYsWM
        End Get
        Set(ByVal Value As Single)
            mfYsWM = Value
        End Set
    End Property

    Private mfMinYs As Single

    Public Property fMinYs() As Single
        Get
            fMinYs = mfMinYs
        End Get
        Set(ByVal Value As Single)
            mfMinYs = Value
        End Set
    End Property

    Private mfUTS As Single

    Public Property fUTS() As Single
        Get
            fUTS = mfUTS
        End Get
        Set(ByVal Value As Single)
            mfUTS = Value
        End Set
    End Property

    Private mfUTSWM As Single

    Public Property fUTSWM() As Single
        Get
            fUTSWM = mfUTSWM
        End Get
        Set(ByVal Value As Single)
            mfUTSWM = Value
        End Set
    End Property

    Private mdCTOD As Double

    Public Property dCTOD() As Double
        Get
            dCTOD = mdCTOD
        End Get
        Set(ByVal Value As Double)
            mdCTOD = Value
        End Set
    End Property

    Private mfYoungMod As Single

    Public Property fYoungMod() As Single
        Get
            fYoungMod = mfYoungMod
        End Get
        Set(ByVal Value As Single)
            mfYoungMod = Value
        End Set
    End Property

    Private mfPoisson As Single

    Public Property fPoisson() As Single
        Get
            fPoisson = mfPoisson
        End Get
        Set(ByVal Value As Single)
            mfPoisson = Value
        End Set
    End Property

    Private mdCTODWM As Double

    Public Property dCTODWM() As Double
        Get
            dCTODWM = mdCTODWM
        End Get
        Set(ByVal Value As Double)
            mdCTODWM = Value
        End Set
    End Property

    Private miChosenMtlWM As Short

    Public Property iChosenMtlWM() As Short
        Get
            iChosenMtlWM = miChosenMtlWM
        End Get
        Set(ByVal Value As Short)
            miChosenMtlWM = Value
        End Set
    End Property

#End Region

#Region "Tab Initialization"

    ''' <summary>
    ''' Applies the unit choice from cboFtgUnits to both this tab and gclsFracTab, forcing the
    ''' fracture units combo to the same index. It then reinitialises the whole fatigue tab and
    ''' resets both charts. Any values entered earlier are therefore discarded, not converted.
    ''' </summary>
    Public Sub SetFtgUnits()
        Dim form As frmMain = frmMain
        If form.cboFtgUnits.SelectedIndex = 0 Then
            Me.iFTGUnits = 0
            gclsFracTab.iFRACUnits = 0
            form.cboFracUnits.SelectedIndex = 0
            Me.sUnits = "mm"
            gclsFracTab.sUnits = "MPa"
        Else
            Me.iFTGUnits = 1
            gclsFracTab.iFRACUnits = 1
            form.cboFracUnits.SelectedIndex = 1
            Me.sUnits = "in"
            gclsFracTab.sUnits = "psi"
        End If
        ' Unit conversion variables are set from iFTGUnits before InitFtgVars runs. InitFtgVars
        ' scales the SI geometry defaults by gfSILinearToDisp and the default yield by
        ' gfSIStressToDisp.
        modUtils.SetUnitConversionsVars(Me.iFTGUnits)
        form.lblFtgDepthUnits.Text = Me.sUnits
        form.lblFtgLenUnits.Text = Me.sUnits
        gclsFracTab.FracGlobFrmUnits(Me.sUnits)
        ' initialize tab
        InitFtgVars()

        ' Fracture formulation 2 gets its own variable set; every other value uses the general
        ' fracture initialisation.
        If giFracForm <> 2 Then
            gclsFracTab.InitializeFracture()
        ElseIf giFracForm = 2 Then
            gclsFracTab.InitializeNG18Vars()
        End If

        gclsFracTab.ResetFracChart()
        ResetCGDChrt()
        ' In S-N mode the geometry button is switched back on, because InitFtgVars has just
        ' disabled it through IsEnabledFtgCMDs(False).
        If Me.iFtgForm = 2 Then
            form.cmdFtgGeometry.Enabled = True
            ResetSN()
        End If
        form = Nothing
    End Sub

    ''' <summary>
    ''' Runs every reset routine in a fixed order. ResetFtgVals also calls ResetFtgSpm. ResetSN runs
    ''' last, so its flaw location of 1 replaces the 0 that SetFtgCombos stores.
    ''' </summary>
    Public Sub InitFtgVars()
        InitGeoFtgVars()
        ResetFtgLmts()
        ResetFormSCFs()
        ResetFtgChks()
        IsEnabledFtgCMDs(False)
        ResetFtgTabLbls()
        ResetFtgLoadTFs()
        SetFtgCombos()
        ResetFtgVals()
        ResetSN()

    End Sub

    ''' <summary>
    ''' Resets the result arrays and the geometry dialog values. md_aDepth and md_cLength become
    ''' three zeroed elements, indices 0 to 2. Each geometry default is converted and then rounded
    ''' to its own precision: a converted value of 3.14159 becomes 3.14 as depth, 3.1 as length and
    ''' 3.142 as diameter.
    ''' </summary>
    Public Sub InitGeoFtgVars()
        ReDim md_aDepth(2)
        ReDim md_cLength(2)
        Me.f_aDepthForm = System.Math.Round(gfGeoDefaults(1, 1) * gfSILinearToDisp, 2)
        Me.f_cLengthForm = System.Math.Round(gfGeoDefaults(1, 2) * gfSILinearToDisp, 1)
        Me.fPipeDForm = System.Math.Round(gfGeoDefaults(1, 3) * gfSILinearToDisp, 3)
        Me.fPlateWidthForm = System.Math.Round(gfGeoDefaults(1, 4) * gfSILinearToDisp, 3)
        Me.fWallThickForm = System.Math.Round(gfGeoDefaults(1, 5) * gfSILinearToDisp, 2)
        Me.f_Geo_L_p_Form = System.Math.Round(gfGeoDefaults(1, 6) * gfSILinearToDisp, 3)
        Me.f_twWeldThroatForm = System.Math.Round(gfGeoDefaults(1, 7) * gfSILinearToDisp, 3)
        If Me.bGeoDefShort Then
            Me.iFlawLen = 1
        Else
            Me.iFlawLen = 2
        End If
    End Sub

    ''' <summary>
    ''' The working and Form geometry limits both return to 0.95, and both time limits return to
    ''' 200.
    ''' </summary>
    Public Sub ResetFtgLmts()
        Me.fGeoLimit = 0.95
        Me.fTimeLimit = 200
        ' form
        Me.fGeoLimit_Form = 0.95
        Me.fTimeLimit_Form = 200
    End Sub

    ''' <summary>
    ''' Sets the dialog factors to 1, then SetNoSCF sets the working and S-N factors to 1 as well,
    ''' so no stress concentration survives a reset.
    ''' </summary>
    Public Sub ResetFormSCFs()
        Me.f_Mkmform = 1
        Me.f_Mkbform = 1
        Me.fMkmSurfaceform = 1
        Me.fMkbSurfaceform = 1
        Me.fMkmDeepform = 1
        Me.fMkbDeepform = 1
        SetNoSCF()
    End Sub

    ''' <summary>
    ''' Restores the option switches and disables the options button. With bFtgLmtDefault True, the
    ''' next validation chooses the geometry limit itself. The crack retardation inputs go back to
    ''' 0, apart from fRtdParam, which gets 1.43.
    ''' </summary>
    Public Sub ResetFtgChks()
        frmMain.cmdFtgOpts.Enabled = False
        Me.bExtremeLd = False
        Me.bFtgLmtDefault = True
        Me.bFtgSave = True
        Me.bFtgSCF = False
        Me.iChkDK = 0
        Me.bRetard = False
        ' Crack retardation variables
        Me.fFtg2ndMem = 0
        Me.fFtg2ndBend = 0
        Me.fManualThresh = 0
        Me.bFtgRdmSpm = False
        Me.fRtdMnMem = 0
        Me.fRtdMnBend = 0
        Me.iRtdApply = 0
        Me.fRtdParam = 1.43
    End Sub

    ''' <summary>
    ''' Enables or disables every command on the tab at once, including the input buttons and result
    ''' labels. Resets and combo handlers pass False, which also disables the geometry button until
    ''' EnableFtgGeoCMD or the S-N setup turns it back on.
    ''' </summary>
    Public Sub IsEnabledFtgCMDs(ByVal bEnable As Boolean)
        Dim form As frmMain = frmMain
        IsEnabledFtgInputs(bEnable)
        form.cmdFtgOpts.Enabled = bEnable
        IsEnabledFtgResult(bEnable)
        form.cmdFtgRun.Enabled = bEnable

        form.cmdFtgGeometry.Enabled = bEnable
        form.cmdFtgPrintChrt.Enabled = bEnable
        form.cmdFtgSaveChrt.Enabled = bEnable
        form = Nothing
    End Sub

    ''' <summary>
    ''' Only the input buttons and the "or" label; the options, run and result controls are handled
    ''' by IsEnabledFtgCMDs.
    ''' </summary>
    Public Sub IsEnabledFtgInputs(ByVal bEnable As Boolean)
        Dim form As frmMain = frmMain
        form.cmdFtgStresses.Enabled = bEnable
        form.cmdFtgReadSPM.Enabled = bEnable
        form.cmdFtgDefineSPM.Enabled = bEnable
        form.cmdFtgMtl.Enabled = bEnable
        form.lblFtgOR.Enabled = bEnable
        form = Nothing
    End Sub

    ''' <summary>
    ''' Enables or disables the two chart buttons together with every result caption, value and unit
    ''' label.
    ''' </summary>
    Public Sub IsEnabledFtgResult(ByRef bEnable As Boolean)
        Dim form As frmMain = frmMain
        form.cmdFtgChrtDepth.Enabled = bEnable
        form.cmdFtgChrtLen.Enabled = bEnable
        form.lblFtgCaseName.Enabled = bEnable
        form.lblFtgTotCycles.Enabled = bEnable
        form.lblFtgTime.Enabled = bEnable
        form.lblFtgDeptha.Enabled = bEnable
        form.lblFtgLengthc.Enabled = bEnable
        form.lblFtgTimeUnit.Enabled = bEnable
        form.lblFtgDepthUnits.Enabled = bEnable
        form.lblFtgLenUnits.Enabled = bEnable
        form.lblFtgCase.Enabled = bEnable
        form.lblFtgCycles.Enabled = bEnable
        form.lblFtgDepth.Enabled = bEnable
        form.lblFtgLength.Enabled = bEnable
        form.lblFtgLife.Enabled = bEnable
        form = Nothing
    End Sub

    ''' <summary>
    ''' Puts the five result value labels back to "0"; the captions are not touched.
    ''' </summary>
    Public Sub ResetFtgTabLbls()
        Dim form As frmMain = frmMain
        form.lblFtgCase.Text = "0"
        form.lblFtgCycles.Text = "0"
        form.lblFtgTime.Text = "0"
        form.lblFtgDepth.Text = "0"
        form.lblFtgLength.Text = "0"
        form = Nothing
    End Sub

    ''' <summary>
    ''' Loading defaults: load type and loading case 1, membrane function 1, bending function 0.
    ''' </summary>
    Public Sub ResetFtgLoadTFs()
        Me.iLoadFtg = 1
        Me.iCSLoading = 1
        ' initialize membrane function
        Me.fMembraneFunc = 1
        ' initialize bending function
        Me.fBendingFunc = 0
    End Sub

    ''' <summary>
    ''' For giVersion 1, 2 or 3 the combos are shown but disabled and refilled; for any other
    ''' version they are hidden. FtgCboAddFlawTypes reads iSectionType before this routine resets it
    ''' to 1, so whether the edge flaw appears depends on the section type that was set before the
    ''' call. Defaults after the call are pipe, axial, surface flaw and no location.
    ''' </summary>
    Public Sub SetFtgCombos()

        If giVersion = 2 Or giVersion = 1 Or giVersion = 3 Then
            IsVisibleFtgCbos(True)
            IsEnabledFtgCbos(False)
            FtgCboAddSectionTypes()
            FtgCboAddOrientTypes()
            FtgCboAddFlawTypes()
            FtgCboAddLocationTypes()
        Else
            IsVisibleFtgCbos(False)
        End If
        ' choose curved shell
        Me.iSectionType = 1
        ' choose Axial
        Me.iFlawOrientation = 1
        ' choose Surface Flaw
        Me.iFlawType = 1
        ' no flaw location chosen
        Me.iFlawLocation = 0
    End Sub

    ''' <summary>
    ''' Shows or hides the section, orientation and flaw type combos; the location combo keeps its
    ''' visibility.
    ''' </summary>
    Public Sub IsVisibleFtgCbos(ByVal bVisible As Boolean)
        frmMain.cboFtgSection.Visible = bVisible
        frmMain.cboFtgOrient.Visible = bVisible
        frmMain.cboFtgFlawType.Visible = bVisible
    End Sub

    ''' <summary>
    ''' Enables or disables orientation, flaw type and location. The section combo is left alone
    ''' because the formulation handlers control it.
    ''' </summary>
    Public Sub IsEnabledFtgCbos(ByVal bEnable As Boolean)
        frmMain.cboFtgOrient.Enabled = bEnable
        frmMain.cboFtgFlawType.Enabled = bEnable
        frmMain.cboFtgLocation.Enabled = bEnable
    End Sub

    ''' <summary>
    ''' Items are added in the order that CBOFtgSectionType relies on: index 0 is the pipe and index
    ''' 1 is the plate. Setting Text after Clear shows a prompt until an item is chosen.
    ''' </summary>
    Public Sub FtgCboAddSectionTypes()
        Dim form As frmMain = frmMain
        form.cboFtgSection.Items.Clear()
        form.cboFtgSection.Text = "Section Type"
        form.cboFtgSection.Items.Add("Curved Shell (Pipe)")
        form.cboFtgSection.Items.Add("Flat Plate")
        form = Nothing
    End Sub

    Public Sub FtgCboAddOrientTypes()
        Dim form As frmMain = frmMain
        form.cboFtgOrient.Items.Clear()
        form.cboFtgOrient.Text = "Flaw Orientation"
        form.cboFtgOrient.Items.Add("Axial")
        form.cboFtgOrient.Items.Add("Circumferential")
        form = Nothing
    End Sub

    ''' <summary>
    ''' The surface, through and embedded flaws always take indices 0 to 2. The edge flaw is
    ''' appended at index 3 only for a flat plate, which CBOFtgFlawTypes matches by text as "edge
    ''' flaw".
    ''' </summary>
    Public Sub FtgCboAddFlawTypes()
        Dim form As frmMain = frmMain
        form.cboFtgFlawType.Items.Clear()
        form.cboFtgFlawType.Text = "Flaw Type"
        form.cboFtgFlawType.Items.Add("Surface Flaw")
        form.cboFtgFlawType.Items.Add("Through Flaw")
        form.cboFtgFlawType.Items.Add("Embedded Flaw")
        If Me.iSectionType = 2 Then
            form.cboFtgFlawType.Items.Add("Edge Flaw")
        End If
        form = Nothing
    End Sub

    ''' <summary>
    ''' Weld Toe/HAZ is added third, at index 2, the position that CBOFtgFlawTypes removes for
    ''' non-surface flaws.
    ''' </summary>
    Public Sub FtgCboAddLocationTypes()
        Dim form As frmMain = frmMain
        form.cboFtgLocation.Items.Clear()
        form.cboFtgLocation.Text = "Flaw Location"
        form.cboFtgLocation.Items.Add("Base Metal")
        form.cboFtgLocation.Items.Add("Weld Metal")
        form.cboFtgLocation.Items.Add("Weld Toe/HAZ")
        form = Nothing
    End Sub

    ''' <summary>
    ''' Returns the run counters and definitions to defaults. iStressDefn and iSpmDefn become 0, so
    ''' stresses must be defined again before a crack-growth run, the spectrum is cleared through
    ''' ResetFtgSpm, and the pressure test inputs become 0.
    ''' </summary>
    Public Sub ResetFtgVals()
        Me.iFtgLoop = 1
        Me.iContinueLoop = 0
        Me.iSpmDefn = 0
        Me.iStressDefn = 0
        ResetFtgSpm()
        Me.iChosenMtl = 1
        Me.bWeldPenetration = False
        Me.bWeldToeSCF = False
        Me.bMtlLinear = True
        Me.fMeanPressureForm = 0
        Me.iLoadTypeFtg = 1
        Me.fMembraneFunc = 1
        Me.fBendingFunc = 0
        Me.fExtremePrangeForm = 0
        Me.fExtremeFreq = 0
        Me.fExtremeTime = 0
    End Sub

    ''' <summary>
    ''' Restores the S-N defaults and undoes the result-label changes made by SN_SetFrmResults. It
    ''' hides the S-N save button, restores the label captions and size, sets the flaw location to
    ''' base metal and resets the S-N factors.
    ''' </summary>
    Public Sub ResetSN()

        Me.iSNMtlMethod = 0
        Me.iSNChosenMtl = 1
        Me.bSNLinear = True
        Me.iSNLoadType = 1
        Me.fMinersLmt = 1
        Me.iFlawLocation = 1
        Me.fYs = 359 * gfSIStressToDisp
        Dim form As frmMain = frmMain
        form.cmdFtgSaveSN.Visible = False
        form.lblFtgCaseName.Width = 975
        form.lblFtgCaseName.Height = 255
        form.lblFtgCaseName.Text = "Case Name:"
        form.lblFtgDeptha.Text = "Depth (a):"
        form = Nothing
        Me.fSNEffLmt = 25
        ResetSNSCF()
    End Sub

    Public Sub ResetSNSCF()
        Me.fSCFKg = 1
        Me.fSCFKw = 1
        Me.fSCFKtx = 1
        Me.fSCFKte = 1
    End Sub

#End Region

#Region "Material Properties Variables"

    ''' <summary>
    ''' Clears the base metal and weld metal properties to zero or empty. For fracture formulations
    ''' 1 and 3 the chosen material index becomes 5 for both metals; otherwise it becomes 1.
    ''' </summary>
    Public Sub ResetFtgMtls()
        ' fatigue matrix constant
        Me.sMtlName = ""
        Me.sMtlNameWM = ""
        Me.f_MtlC = 0
        Me.f_Mtlm = 0
        Me.fYs = 0
        Me.fYsWM = 0
        Me.fMinYs = 0
        Me.fUTS = 0
        Me.fUTSWM = 0
        Me.dCTOD = 0
        Me.fYoungMod = 0
        Me.fPoisson = 0
        Me.dCTODWM = 0
        Me.bMtlLinear = True
        If giFracForm = 1 Or giFracForm = 3 Then
            Me.iChosenMtl = 5
            Me.iChosenMtlWM = 5
        Else
            Me.iChosenMtl = 1
            Me.iChosenMtlWM = 1
        End If
    End Sub

#End Region

#Region "Stress Variables"

    ' Stress Variables
    Private miCSINOUT As Short

    ''' <summary>
    ''' Set to 2 by ResetFtgStresses and CMDFtgResetTab.
    ''' </summary>
    Public Property iCSINOUT() As Short
        Get
            iCSINOUT = miCSINOUT
        End Get
        Set(ByVal Value As Short)
            miCSINOUT = Value
        End Set
    End Property

#End Region

#Region "Global Variables"

    ' User has clicked on an item
    Private mbUserClick As Boolean

    ''' <summary>
    ''' Guard flag for CBOFtgFormulation. While it is True, any further call to that handler skips
    ''' its body and only records iListIndex, so the combo changes made inside the handler cannot
    ''' start it again.
    ''' </summary>
    Public Property bUserClick() As Boolean
        Get
            bUserClick = mbUserClick
        End Get
        Set(ByVal Value As Boolean)
            mbUserClick = Value
        End Set
    End Property

    Private miListIndex As Short

    ''' <summary>
    ''' Selected index of whichever tab combo was handled last. CBOFtgFormLoseFocus passes it to
    ''' modUtils.CheckCBOContents.
    ''' </summary>
    Public Property iListIndex() As Short
        Get
            iListIndex = miListIndex
        End Get
        Set(ByVal Value As Short)
            miListIndex = Value
        End Set
    End Property

    Private miRadioStress As Short

    Public Property iRadioStress() As Short
        Get
            iRadioStress = miRadioStress
        End Get
        Set(ByVal Value As Short)
            miRadioStress = Value
        End Set
    End Property

#End Region

#Region "Fitness for Service Variables"

    Private miCSThinThickWall As Short

    Public Property iCSThinThickWall() As Short
        Get
            iCSThinThickWall = miCSThinThickWall
        End Get
        Set(ByVal Value As Short)
            miCSThinThickWall = Value

        End Set
    End Property

    ' fitness for service
    Private mf_acRatio As Single

    Public Property f_acRatio() As Single
        Get
            f_acRatio = mf_acRatio
        End Get
        Set(ByVal Value As Single)
            mf_acRatio = Value
        End Set
    End Property


    Private mf_atRatio As Single

    Public Property f_atRatio() As Single
        Get
            f_atRatio = mf_atRatio
        End Get
        Set(ByVal Value As Single)
            mf_atRatio = Value
        End Set
    End Property

#End Region

#Region "SN Matrix Variables"

    Private msSNMtlDetail As String

    ''' <summary>
    ''' Detail label shown after the standard name in the S-N chart header.
    ''' </summary>
    Public Property sSNMtlDetail() As String
        Get
            sSNMtlDetail = msSNMtlDetail
        End Get
        Set(ByVal Value As String)
            msSNMtlDetail = Value
        End Set
    End Property

    ' Slope and intercept for SN curve
    Private mfSNMtlSlope As Single

    ''' <summary>
    ''' Slope and intercept of the first S-N segment in log10 form. SNtMtlChrt plots log10 S =
    ''' (intercept - log10 N)/slope - thickness correction. A zero slope or intercept blocks an S-N
    ''' run.
    ''' </summary>
    Public Property fSNMtlSlope() As Single
        Get
            fSNMtlSlope = mfSNMtlSlope
        End Get
        Set(ByVal Value As Single)
            mfSNMtlSlope = Value
        End Set
    End Property

    Private mfSNMtlSlope2 As Single

    ''' <summary>
    ''' Slope and intercept of the second segment, used only when bSNLinear is False.
    ''' </summary>
    Public Property fSNMtlSlope2() As Single
        Get
            fSNMtlSlope2 = mfSNMtlSlope2
        End Get
        Set(ByVal Value As Single)
            mfSNMtlSlope2 = Value
        End Set
    End Property

    Private mfSNMtlIntcpt As Single

    Public Property fSNMtlIntcpt() As Single
        Get
            fSNMtlIntcpt = mfSNMtlIntcpt
        End Get
        Set(ByVal Value As Single)
            mfSNMtlIntcpt = Value
        End Set
    End Property

    Private mfSNMtlIntcpt2 As Single

    Public Property fSNMtlIntcpt2() As Single
        Get
            fSNMtlIntcpt2 = mfSNMtlIntcpt2
        End Get
        Set(ByVal Value As Single)
            mfSNMtlIntcpt2 = Value
        End Set
    End Property

    ' Cycle Limit
    Private mdSNMtlCycleLmt As Double

    ''' <summary>
    ''' Cycle count where the first plotted segment ends; it is the X value of the middle chart
    ''' point.
    ''' </summary>
    Public Property dSNMtlCycleLmt() As Double
        Get
            dSNMtlCycleLmt = mdSNMtlCycleLmt
        End Get
        Set(ByVal Value As Double)
            mdSNMtlCycleLmt = Value
        End Set
    End Property

    Private mfSNThickExp As Single

    Public Property fSNThickExp() As Single
        Get
            fSNThickExp = mfSNThickExp
        End Get
        Set(ByVal Value As Single)
            mfSNThickExp = Value
        End Set
    End Property

    ' User inputted leg time
    Private mfSNTime As Single

    ''' <summary>
    ''' Time and damage sum from the last S-N calculation. ChartDamageAccumulation draws a straight
    ''' line from the origin to the point (fSNTime, fSNMS), and SN_SetFrmResults shows both values.
    ''' </summary>
    Public Property fSNTime() As Single
        Get
            fSNTime = mfSNTime
        End Get
        Set(ByVal Value As Single)
            mfSNTime = Value
        End Set
    End Property

    ' Miners Summation
    Private mfSNMS As Single

    Public Property fSNMS() As Single
        Get
            fSNMS = mfSNMS
        End Get
        Set(ByVal Value As Single)
            mfSNMS = Value
        End Set
    End Property

#End Region

#Region "File Path Variables (E.G. - Spectrum, Stress, etc.)"

    Private msStressPath As String

    Public Property sStressPath() As String
        Get
            sStressPath = msStressPath
        End Get
        Set(ByVal Value As String)
            msStressPath = Value
        End Set
    End Property

    Private msSpmPath As String

    Public Property sSpmPath() As String
        Get
            sSpmPath = msSpmPath
        End Get
        Set(ByVal Value As String)
            msSpmPath = Value
        End Set
    End Property

    Private msSpmFileUnits As String

    Public Property sSpmFileUnits() As String
        Get
            sSpmFileUnits = msSpmFileUnits
        End Get
        Set(ByVal Value As String)
            msSpmFileUnits = Value
        End Set
    End Property

    ' Old Fracture Units
    Private msOldUnits As String

    Public Property sOldUnits() As String
        Get
            sOldUnits = msOldUnits
        End Get
        Set(ByVal Value As String)
            msOldUnits = Value
        End Set
    End Property

    Private mfTotaltime As Single

    ''' <summary>
    ''' Spectrum duration. It resets to 30 in three places, and a zero value blocks any run at
    ''' validation.
    ''' </summary>
    Public Property fTotaltime() As Single
        Get
            fTotaltime = mfTotaltime
        End Get
        Set(ByVal Value As Single)
            mfTotaltime = Value
        End Set
    End Property

#End Region

#Region "Calculated Fatigue Options and Defaults Variables"

#Region "Spectrum Form Variable(s)"

    Private msDescription As String

    Public Property sDescription() As String
        Get
            sDescription = msDescription
        End Get
        Set(ByVal Value As String)
            msDescription = Value
        End Set
    End Property

    Private mfAbsMaxRange As Single

    Public Property fAbsMaxRange() As Single
        Get
            fAbsMaxRange = mfAbsMaxRange
        End Get
        Set(ByVal Value As Single)
            mfAbsMaxRange = Value
        End Set
    End Property

    Private mfMeanLoad As Single

    Public Property fMeanLoad() As Single
        Get
            fMeanLoad = mfMeanLoad
        End Get
        Set(ByVal Value As Single)
            mfMeanLoad = Value
        End Set
    End Property

#End Region

    Private mbRGMFile As Boolean

    Public Property bRGMFile() As Boolean
        Get
            bRGMFile = mbRGMFile
        End Get
        Set(ByVal Value As Boolean)
            mbRGMFile = Value
        End Set
    End Property

    ' saves infor from spm file for results file write of rtd under threshold crack growth analysis
    Private msSpmFileDesc As String

    Public Property sSpmFileDesc() As String
        Get
            sSpmFileDesc = msSpmFileDesc
        End Get
        Set(ByVal Value As String)
            msSpmFileDesc = Value
        End Set
    End Property

    Private mfSpmFileTime As Single

    Public Property fSpmFileTime() As Single
        Get
            fSpmFileTime = mfSpmFileTime
        End Get
        Set(ByVal Value As Single)
            mfSpmFileTime = Value
        End Set
    End Property

    Private mfSpmFileMaxP As Single

    Public Property fSpmFileMaxP() As Single
        Get
            fSpmFileMaxP = mfSpmFileMaxP
        End Get
        Set(ByVal Value As Single)
            mfSpmFileMaxP = Value
        End Set
    End Property

    Private mfSpmFileAbsMaxRg As Single

    Public Property fSpmFileAbsMaxRg() As Single
        Get
            fSpmFileAbsMaxRg = mfSpmFileAbsMaxRg
        End Get
        Set(ByVal Value As Single)
            mfSpmFileAbsMaxRg = Value
        End Set
    End Property

    Private mfSpmFileGlobMeanLoad As Single

    Public Property fSpmFileGlobMeanLoad() As Single
        Get
            fSpmFileGlobMeanLoad = mfSpmFileGlobMeanLoad
        End Get
        Set(ByVal Value As Single)
            mfSpmFileGlobMeanLoad = Value
        End Set
    End Property

#End Region

#Region "Material Yield + Lower and Chart Arrays"

    Private mdQYieldCycle As Double

    Public Property dQYieldCycle() As Double
        Get
            dQYieldCycle = mdQYieldCycle
        End Get
        Set(ByVal Value As Double)
            mdQYieldCycle = Value
        End Set
    End Property

#End Region

#Region "Quarter Elliptical Corner Crack Version Variables"

    ' Type of problem spm, rgm, pt
    Private miSPMType As Integer

    Public Property iSPMType() As Integer
        Get
            iSPMType = miSPMType
        End Get
        Set(ByVal Value As Integer)
            miSPMType = Value
        End Set
    End Property

    ' Quarter Elliptical Corner Cracking (QYC) version?
    Private mbQYC As Boolean

    Public Property bQYC() As Boolean
        Get
            bQYC = mbQYC
        End Get
        Set(ByVal Value As Boolean)
            mbQYC = Value
        End Set
    End Property
    ' type of QY analysis (given ratio a/c, a/p, t/d, etc.)
    Private miQYType As Short

    Public Property iQYType() As Short
        Get
            iQYType = miQYType
        End Get
        Set(ByVal Value As Short)
            miQYType = Value
        End Set
    End Property
    ' nonpressurized thickness and diameter from dimensions screen
    Private mfQYCThick As Single

    Public Property fQYCThick() As Single
        Get
            fQYCThick = mfQYCThick
        End Get
        Set(ByVal Value As Single)
            mfQYCThick = Value
        End Set
    End Property

    Private mfQYCDiam As Single

    Public Property fQYCDiam() As Single
        Get
            fQYCDiam = mfQYCDiam
        End Get
        Set(ByVal Value As Single)
            mfQYCDiam = Value
        End Set
    End Property

    ' depth and length
    Private mdQYDepth As Double


    Public Property dQYDepth() As Double
        Get
            dQYDepth = mdQYDepth
        End Get
        Set(ByVal value As Double)
            mdQYDepth = value
        End Set
    End Property


    Private mdQYLength As Double

    Public Property dQYLength() As Double
        Get
            dQYLength = mdQYLength
        End Get
        Set(ByVal value As Double)
            mdQYLength = value
        End Set
    End Property

    ' S-N Resulting Stress Range Value
    Private mfQYSNResult As Single

    Public Property fQYSNResult() As Single
        Get
            fQYSNResult = mfQYSNResult
        End Get
        Set(ByVal Value As Single)
            mfQYSNResult = Value
        End Set
    End Property

    ' boolean to indicate linear relation
    Private mbQYSNLinear As Boolean

    Public Property bQYSNLinear() As Boolean
        Get
            bQYSNLinear = mbQYSNLinear
        End Get
        Set(ByVal Value As Boolean)
            mbQYSNLinear = Value
        End Set
    End Property

    ' membrane and bending stress
    Private mfQYSNMemTF As Single

    Public Property fQYSNMemTF() As Single
        Get
            fQYSNMemTF = mfQYSNMemTF
        End Get
        Set(ByVal Value As Single)
            mfQYSNMemTF = Value
        End Set
    End Property

    Private mfQYSNBendTF As Single

    Public Property fQYSNBendTF() As Single
        Get
            fQYSNBendTF = mfQYSNBendTF
        End Get
        Set(ByVal Value As Single)
            mfQYSNBendTF = Value
        End Set
    End Property

    ' Yield Strength of Material
    Private mfQYCYs As Single

    Public Property fQYCYs() As Single
        Get
            fQYCYs = mfQYCYs
        End Get
        Set(ByVal Value As Single)
            mfQYCYs = Value
        End Set
    End Property

    'S-N Member Stress Ratio for corner crack analysis
    Private mfQYFrac As Single

    Public Property fQYFrac() As Single
        Get
            fQYFrac = mfQYFrac
        End Get
        Set(ByVal Value As Single)
            mfQYFrac = Value
        End Set
    End Property

#End Region

#Region "Pressure and Stress Concentration Factor Variables"

    Private mfMeanPressure As Single

    Public Property fMeanPressure() As Single
        Get
            fMeanPressure = mfMeanPressure
        End Get
        Set(ByVal Value As Single)
            mfMeanPressure = Value
        End Set
    End Property

    Private mfMaxPressureForm As Single

    Public Property fMaxPressureForm() As Single
        Get
            fMaxPressureForm = mfMaxPressureForm
        End Get
        Set(ByVal Value As Single)
            mfMaxPressureForm = Value
        End Set
    End Property

    Private miNUserSteps As Short

    ''' <summary>
    ''' Set to 0 by ResetSPMVars and then to 1 by ResetFtgGlobals, which calls ResetSPMVars first.
    ''' </summary>
    Public Property iNUserSteps() As Short
        Get
            iNUserSteps = miNUserSteps
        End Get
        Set(ByVal Value As Short)
            miNUserSteps = Value
        End Set
    End Property

    Private mf_ktm As Single

    ''' <summary>
    ''' Working stress concentration factors. ResetSCFs sets all nine to 1. When bFtgSCF is on, a
    ''' zero in ktm, ktb, Mkm, Mkb or km blocks the run. On the spectrum-equivalent path these
    ''' values are copied into clsCalcFtg.
    ''' </summary>
    Public Property f_ktm() As Single
        Get
            f_ktm = mf_ktm
        End Get
        Set(ByVal Value As Single)
            mf_ktm = Value
        End Set
    End Property

    Private mf_ktb As Single

    Public Property f_ktb() As Single
        Get
            f_ktb = mf_ktb
        End Get
        Set(ByVal Value As Single)
            mf_ktb = Value
        End Set
    End Property

    Private mf_km As Single

    Public Property f_km() As Single
        Get
            f_km = mf_km
        End Get
        Set(ByVal Value As Single)
            mf_km = Value
        End Set
    End Property

    Private miThreshCalc As Short

    ''' <summary>
    ''' Threshold calculation mode; ResetFtgGlobals sets it to 1, the value the mean-pressure check
    ''' tests for.
    ''' </summary>
    Public Property iThreshCalc() As Short
        Get
            iThreshCalc = miThreshCalc
        End Get
        Set(ByVal Value As Short)
            miThreshCalc = Value
        End Set
    End Property

    Private mfMeanMembrane As Single

    Public Property fMeanMembrane() As Single
        Get
            fMeanMembrane = mfMeanMembrane
        End Get
        Set(ByVal Value As Single)
            mfMeanMembrane = Value
        End Set
    End Property

    Private mfMeanBending As Single

    Public Property fMeanBending() As Single
        Get
            fMeanBending = mfMeanBending
        End Get
        Set(ByVal Value As Single)
            mfMeanBending = Value
        End Set
    End Property

    Private mf_Mkm As Single

    Public Property f_Mkm() As Single
        Get
            f_Mkm = mf_Mkm
        End Get
        Set(ByVal Value As Single)
            mf_Mkm = Value
        End Set
    End Property

    Private mf_Mkb As Single

    Public Property f_Mkb() As Single
        Get
            f_Mkb = mf_Mkb
        End Get
        Set(ByVal Value As Single)
            mf_Mkb = Value
        End Set
    End Property

    Private mfMkmSurface As Single

    Public Property fMkmSurface() As Single
        Get
            fMkmSurface = mfMkmSurface
        End Get
        Set(ByVal Value As Single)
            mfMkmSurface = Value
        End Set
    End Property

    Private mfMkbSurface As Single

    Public Property fMkbSurface() As Single
        Get
            fMkbSurface = mfMkbSurface
        End Get
        Set(ByVal Value As Single)
            mfMkbSurface = Value
        End Set
    End Property

    Private mfMkmDeep As Single

    Public Property fMkmDeep() As Single
        Get
            fMkmDeep = mfMkmDeep
        End Get
        Set(ByVal Value As Single)
            mfMkmDeep = Value
        End Set
    End Property

    Private mfMkbDeep As Single

    Public Property fMkbDeep() As Single
        Get
            fMkbDeep = mfMkbDeep
        End Get
        Set(ByVal Value As Single)
            mfMkbDeep = Value
        End Set
    End Property

    Private mfSecondMem As Single

    Public Property fSecondMem() As Single
        Get
            fSecondMem = mfSecondMem
        End Get
        Set(ByVal Value As Single)
            mfSecondMem = Value
        End Set
    End Property

    Private mfSecondBend As Single

    Public Property fSecondBend() As Single
        Get
            fSecondBend = mfSecondBend
        End Get
        Set(ByVal Value As Single)
            mfSecondBend = Value
        End Set
    End Property

    'Named Chart and File Saves
    ' Enable Named Inputfile Save after a Run
    Public mbChckSaveNamed As Boolean

    ''' <summary>
    ''' Cleared at the start of each fresh run, that is, when the run button still reads "Run
    ''' Analysis".
    ''' </summary>
    Public Property bChckSaveNamed() As Boolean
        Get
            bChckSaveNamed = mbChckSaveNamed
        End Get
        Set(ByVal Value As Boolean)
            mbChckSaveNamed = Value
        End Set
    End Property

    Private miEmbedSurfIndex As Integer

    Public Property iEmbedSurfIndex() As Integer
        Get
            iEmbedSurfIndex = miEmbedSurfIndex
        End Get
        Set(ByVal Value As Integer)
            miEmbedSurfIndex = Value
        End Set
    End Property

    Private mfMaxMembrane As Single

    Public Property fMaxMembrane() As Single
        Get
            fMaxMembrane = mfMaxMembrane
        End Get
        Set(ByVal Value As Single)
            mfMaxMembrane = Value
        End Set
    End Property

    Private mfMaxBending As Single

    Public Property fMaxBending() As Single
        Get
            fMaxBending = mfMaxBending
        End Get
        Set(ByVal Value As Single)
            mfMaxBending = Value
        End Set
    End Property

    Private mfMaxMembrane2 As Single

    Public Property fMaxMembrane2() As Single
        Get
            fMaxMembrane2 = mfMaxMembrane2
        End Get
        Set(ByVal Value As Single)
            mfMaxMembrane2 = Value
        End Set
    End Property

    Private mfMaxBending2 As Single

    Public Property fMaxBending2() As Single
        Get
            fMaxBending2 = mfMaxBending2
        End Get
        Set(ByVal Value As Single)
            mfMaxBending2 = Value
        End Set
    End Property

    Private mfFlawDepthLp As Single

    Public Property fFlawDepthLp() As Single
        Get
            fFlawDepthLp = mfFlawDepthLp
        End Get
        Set(ByVal Value As Single)
            mfFlawDepthLp = Value
        End Set
    End Property

    ' Crack retardation variables
    Private mfRtdMnMem As Single

    ''' <summary>
    ''' Crack retardation means. ResetFtgChks sets them and iRtdApply to 0.
    ''' </summary>
    Public Property fRtdMnMem() As Single
        Get
            fRtdMnMem = mfRtdMnMem
        End Get
        Set(ByVal Value As Single)
            mfRtdMnMem = Value
        End Set
    End Property

    Private mfRtdMnBend As Single

    Public Property fRtdMnBend() As Single
        Get
            fRtdMnBend = mfRtdMnBend
        End Get
        Set(ByVal Value As Single)
            mfRtdMnBend = Value
        End Set
    End Property

    Private miRtdApply As Short

    Public Property iRtdApply() As Short
        Get
            iRtdApply = miRtdApply
        End Get
        Set(ByVal Value As Short)
            miRtdApply = Value
        End Set
    End Property

    Private mfRtdParam As Single

    Public Property fRtdParam() As Single
        Get
            fRtdParam = mfRtdParam
        End Get
        Set(ByVal Value As Single)
            mfRtdParam = Value
        End Set
    End Property

#End Region

#Region "Material Yield Functions and Subroutines"

    ' Material Properties
    Public Sub ResetFtgStresses()
        ' Reset stress variables and array sizes of all stress data
        Me.iNodeCount = 0
        ' Stress definition 1 is set before the fracture tab's stress variables are cleared and
        ' re-dimensioned. The loading case and iCSINOUT are then restored.
        Me.iStressDefn = 1

        gclsFracTab.ResetFracStresses()

        gclsFracTab.RedimStressVars()
        Me.iCSLoading = 1
        Me.iCSINOUT = 2

    End Sub


    ' FATIGUE CALCULATIONS
    ' FTG Graphing Options
    Public Sub ResetCGDChrt()
        ' Clears the tab chart and sets up the empty axes for the current mode. iFtgForm 0 gets
        ' flaw-growth titles; any other value gets damage-sum titles. The axes become linear, from
        ' 0 to 100 and from 0 to 1.
        Dim form As frmMain = frmMain
        With form.chrtFtgTab
            ' Set chart options
            If Me.iFtgForm = 0 Then
                ' Fatigue analyis
                .Header.Text = "Fatigue Flaw Growth"
                .ChartArea.AxisX.Text = "Fatigue Life [yrs]"
                .ChartArea.AxisY.Text = "Crack Depth or Length [mm]"
            Else
                ' stress/life
                .Header.Text = "S-N Damage Accumulation"
                .ChartArea.AxisY.Text = "Palmgren-Miner Summation"
                .ChartArea.AxisX.Text = "Time [yrs]"
            End If

            .ChartArea.AxisX.GridMajor.Visible = False
            .ChartArea.AxisX.GridMinor.Visible = False
            .ChartArea.AxisY.GridMajor.Visible = False
            .ChartArea.AxisY.GridMinor.Visible = False
            ' The second chart group loses all its series, which removes the second line that
            ' bilinear S-N curves place there.
            .ChartGroups(1).ChartData.SeriesList.RemoveAll()

            .ChartArea.AxisX.IsLogarithmic = False
            .ChartArea.AxisY.IsLogarithmic = False
            .ChartArea.AxisX.TickMajor = 0
            .ChartArea.AxisY.TickMajor = 0
            .ChartArea.AxisX.Max = 100
            .ChartArea.AxisX.Min = 0
            .ChartArea.AxisY.Max = 1
            .ChartArea.AxisY.Min = 0
            .ChartGroups(0).ChartData(0).SymbolStyle.Shape = 0
            Dim colSeries As ChartDataSeriesCollection = frmMain.chrtFtgTab.ChartGroups(0).ChartData.SeriesList
            Dim iNumSeries As Short = colSeries.Count
            ' Series are removed from the end until one is left. Series 0 is kept because the
            ' chart routines write into colSeries(0).
            Do While iNumSeries > 1
                colSeries.RemoveAt(colSeries.Count - 1)
                iNumSeries = colSeries.Count
            Loop
            ' Series 0 is overwritten with a single point at the origin, which clears the old
            ' curve while keeping the series.
            Dim sngPoint(0) As PointF
            sngPoint(0).X = 0
            sngPoint(0).Y = 0
            colSeries(0).PointData.CopyDataIn(sngPoint)

            .ChartArea.AxisX.AnnoFormat = 0
            .ChartArea.AxisX.AnnoFormatString = "#,##0"
            .ChartArea.AxisY.AnnoFormat = 0
            .ChartArea.AxisY.AnnoFormatString = "#,##0.0"
            .ChartArea.AxisX.AnnotationRotation = 0
            .ChartArea.PlotArea.Boxed = False
        End With
        ' Restores the chart button captions that SN_SetFrmResults renames in S-N mode.
        frmMain.cmdFtgChrtDepth.Text = "Flaw Depth Chart"
        frmMain.cmdFtgChrtLen.Text = "Flaw Length Chart"
    End Sub

#Region "Form Control & Option Procedures"

    ' Formulation/Geometry Form Events

    Public Sub CBOFtgFormulation()

        ' Switches between crack-growth and S-N analysis. Both branches reinitialise the tab
        ' through InitFtgVars, so changing formulation drops all entered data.
        Dim form As frmMain = frmMain
        ' The flag is raised before any combo is touched and lowered at the end. A call that
        ' arrives while it is raised skips straight to recording iListIndex.
        If Not bUserClick Then
            bUserClick = True
            ' Entries 0 and 1 both mean crack growth (iFtgForm 0). They differ only in the
            ' fracture formulation selected: 0 for entry 0, 3 for entry 1.
            If form.cboFtgForm.SelectedIndex = 0 Or form.cboFtgForm.SelectedIndex = 1 Then
                iFtgForm = 0
                form.cboFtgSection.Enabled = True
                form.cmdFtgMtl.Text = "Material Properties"
                IsVisibleSNResultLbls(True)
                InitFtgVars()

                If form.cboFtgForm.SelectedIndex = 0 Then
                    form.cboFracForm.SelectedIndex = 0
                Else
                    form.cboFracForm.SelectedIndex = 3
                End If
            Else
                ' stress life
                Me.iFtgForm = 2
                ' InitFtgVars runs first and disables every command. InitFTGSNForm then disables
                ' the flaw combos and enables only the geometry button, which leads to the
                ' thickness prompt.
                InitFtgVars()
                InitFTGSNForm()
                ' initialize to different format
                form.cmdFtgMtl.Text = "S-N Curves"
                form.cboFracForm.SelectedIndex = 0

            End If
            ' The chart is reset after iFtgForm changes, so it gets the titles for the new mode.
            ResetCGDChrt()
            mbUserClick = False
        End If
        iListIndex = form.cboFtgForm.SelectedIndex
        form = Nothing
    End Sub

    ''' <summary>
    ''' Shows or hides the case, cycle and unit labels; S-N results hide them and crack-growth mode
    ''' shows them.
    ''' </summary>
    Public Sub IsVisibleSNResultLbls(ByVal bVisible As Boolean)
        Dim form As frmMain = frmMain
        form.lblFtgCase.Visible = bVisible
        form.lblFtgTotCycles.Visible = bVisible
        form.lblFtgCycles.Visible = bVisible
        form.lblFtgDepthUnits.Visible = bVisible
        form.lblFtgLenUnits.Visible = bVisible
        form = Nothing
    End Sub

    ''' <summary>
    ''' In S-N mode the section and flaw combos are disabled and only the geometry button stays on.
    ''' </summary>
    Public Sub InitFTGSNForm()
        Dim form As frmMain = frmMain
        IsEnabledFtgCbos(False)
        form.cboFtgSection.Enabled = False
        form.cmdFtgGeometry.Enabled = True
        form = Nothing
    End Sub

    ''' <summary>
    ''' Stores the section type from the chosen index, then resets everything that depends on it.
    ''' Commands and results are disabled, the orientation and flaw type go back to 0, and both
    ''' lists are rebuilt.
    ''' </summary>
    Public Sub CBOFtgSectionType()
        Dim form As frmMain = frmMain
        If form.cboFtgSection.SelectedIndex = 0 Then
            form.cboFracSection.Text = "Curved Shell (Pipe)"
            form.cboFtgSection.Text = "Curved Shell (Pipe)"
            iSectionType = 1
        Else
            ' Under fracture formulation 2 the fracture section combo keeps its text.
            If giFracForm <> 2 Then
                form.cboFracSection.Text = "Flat Plate"
            End If

            form.cboFtgSection.Text = "Flat Plate"
            iSectionType = 2

        End If
        ' iSectionType is already set at this point, which the rebuild of the flaw type list needs
        ' in order to include or leave out the edge flaw.
        IsEnabledFtgCMDs(False)
        ResetFtgTabLbls()
        ResetFtgLoadTFs()
        gclsFracTab.DisableFracButtons()
        gclsFtgTab.IsEnabledFtgCbos(True)
        iFlawOrientation = 0
        FtgCboAddOrientTypes()
        iFlawType = 0
        form.cboFtgFlawType.Items.Clear()
        FtgCboAddFlawTypes()

        iListIndex = form.cboFtgSection.SelectedIndex
        ' A plate has no orientation choice, so its combo is disabled and shows the prompt again.
        If form.cboFtgSection.SelectedIndex = 1 Then
            form.cboFtgOrient.Enabled = False
            form.cboFtgOrient.Text = "Flaw Orientation"
        End If
        gclsFracTab.SetFracSectionType()
        form = Nothing
    End Sub

    ''' <summary>
    ''' Maps the chosen flaw type text to iFlawType and copies the text to the fracture tab. It then
    ''' adjusts the location list, resets results and checks whether geometry input can be enabled.
    ''' </summary>
    Public Sub CBOFtgFlawTypes()
        Dim form As frmMain = frmMain
        ' Matching ignores case. Any text that matches no item, including the prompt, leads to
        ' type 0 and restores the prompt.
        If form.cboFtgFlawType.Text.ToLower = "surface flaw" Then
            iFlawType = 1
            form.cboFracFlawType.Text = "Surface Flaw"
        ElseIf form.cboFtgFlawType.Text.ToLower = "through flaw" Then
            iFlawType = 2
            If giFracForm <> 2 Then
                form.cboFracFlawType.Text = "Through Flaw"
            End If
        ElseIf form.cboFtgFlawType.Text.ToLower = "embedded flaw" Then
            iFlawType = 3
            If giFracForm <> 2 Then
                form.cboFracFlawType.Text = "Embedded Flaw"
            End If
        ElseIf form.cboFtgFlawType.Text.ToLower = "edge flaw" Then
            iFlawType = 4
            If giFracForm <> 2 Then
                form.cboFracFlawType.Text = "Edge Flaw"
            End If
        Else
            iFlawType = 0
            If giFracForm <> 2 Then
                form.cboFracFlawType.Text = "Flaw Type"
            End If
            form.cboFtgFlawType.Text = "Flaw Type"
        End If
        ' check list
        If iFlawType = 1 Then
            ' add weld toe/HAZ to location list
            If form.cboFtgLocation.Items.Count < 3 Then
                ' Only surface flaws can sit at the weld toe/HAZ. The item is added back only when
                ' the list has fewer than three entries, so it never appears twice.
                form.cboFtgLocation.Items.Add("Weld Toe/HAZ")
            End If
        Else
            ' remove weld toe/HAZ from location list
            If form.cboFtgLocation.Items.Count > 2 Then
                ' For other flaw types the third item is removed. If the selection is lost, the
                ' combo shows its prompt again.
                form.cboFtgLocation.Items.RemoveAt(2)
                If form.cboFtgLocation.SelectedIndex < 0 Then
                    form.cboFtgLocation.Text = "Flaw Location"
                End If
            End If
        End If
        ' Geometry
        If form.cmdFtgGeometry.Enabled And frmMain.tabFlawCheck.SelectedIndex = 1 Then
            ' The warning appears only when geometry was already enabled and tab index 1 is
            ' showing, because the new flaw type may not fit the geometry entered before.
            MessageBox.Show("Please check your geometry.", "Geometry Data Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        IsEnabledFtgInputs(False)
        form.cmdFtgOpts.Enabled = False
        ResetCGDChrt()
        gclsFracTab.ResetFracTabResults()
        IsEnabledFtgResult(False)
        iListIndex = form.cboFtgFlawType.SelectedIndex
        ' The flaw type is sent to the fracture tab last, after results have been cleared.
        gclsFracTab.iFlawType = iFlawType
        EnableFtgGeoCMD()
        form = Nothing
    End Sub


    ''' <summary>
    ''' Enables the geometry button once the required combos have a selection: orientation, flaw
    ''' type and location for a pipe, but flaw type and location only for a plate. It never disables
    ''' the button.
    ''' </summary>
    Public Sub EnableFtgGeoCMD()

        Dim form As frmMain = frmMain

        ' SelectedIndex plus 1 gives the section type. With nothing selected this is 0, and
        ' neither branch runs.
        If form.cboFtgSection.SelectedIndex + 1 = 1 Then
            If form.cboFtgOrient.SelectedIndex >= 0 And form.cboFtgFlawType.SelectedIndex >= 0 And form.cboFtgLocation.SelectedIndex >= 0 Then
                frmMain.cmdFtgGeometry.Enabled = True
            End If
        ElseIf form.cboFtgSection.SelectedIndex + 1 = 2 Then

            If form.cboFtgFlawType.SelectedIndex >= 0 And form.cboFtgLocation.SelectedIndex >= 0 Then
                frmMain.cmdFtgGeometry.Enabled = True
            End If
        End If
        form = Nothing
    End Sub

    ''' <summary>
    ''' Maps the orientation text to iFlawOrientation, or 0 when there is no match, and copies it to
    ''' the fracture tab. Stress results may depend on orientation, so the run button is disabled
    ''' after a warning.
    ''' </summary>
    Public Sub CBOFtgOrientation()
        Dim form As frmMain = frmMain
        If form.cboFtgOrient.Text.ToLower = "axial" Then
            iFlawOrientation = 1
            form.cboFracOrient.Text = "Axial"
        ElseIf form.cboFtgOrient.Text.ToLower = "circumferential" Then
            iFlawOrientation = 2
            If giFracForm <> 2 Then
                form.cboFracOrient.Text = "Circumferential"
            End If
        Else
            iFlawOrientation = 0
            form.cboFtgOrient.Text = "Flaw Orientation"
            If giFracForm <> 2 Then
                form.cboFracOrient.Text = "Flaw Orientation"
            End If
        End If

        ' Passes True to CheckProps here, while the location handler passes False.
        gclsFracTab.CheckProps(True)
        ' Check Stresses
        If form.cmdFtgRun.Enabled Then
            ' The warning is shown only if a run was possible; the run button is then disabled
            ' whatever happened before.
            MessageBox.Show("Please check stresses.", "Stress Data Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        form.cmdFtgRun.Enabled = False
        iListIndex = form.cboFtgOrient.SelectedIndex
        EnableFtgGeoCMD()
        gclsFracTab.iFlawOrientation = iFlawOrientation
        form = Nothing
    End Sub
    ' Determines procedure from fracture location
    Public Sub CBOFtgLocations()
        ' Maps the location text to iFlawLocation (0 when there is no match), resets both charts
        ' and sends the value to the fracture tab.
        Dim form As frmMain = frmMain
        If form.cboFtgLocation.Text.ToLower = "base metal" Then
            iFlawLocation = 1
            form.cboFracLocation.Text = "Base Metal"
        ElseIf form.cboFtgLocation.Text.ToLower = "weld metal" Then
            iFlawLocation = 2
            If giFracForm <> 2 Then
                form.cboFracLocation.Text = "Weld Metal"
            End If
        ElseIf form.cboFtgLocation.Text.ToLower = "weld toe/haz" Then
            iFlawLocation = 3
            ' The fracture combo is set to the weld toe only under fracture formulation 0, while
            ' weld metal is copied for every formulation except 2.
            If giFracForm = 0 Then
                form.cboFracLocation.Text = "Weld Toe/HAZ"
            End If
        Else
            iFlawLocation = 0
        End If
        gclsFracTab.CheckProps(False)
        ' Warn user if weld parameters needed to be looked at
        If iFlawLocation = 3 And form.cmdFtgMtl.Enabled Then
            ' A weld toe location needs weld geometry. If the material button is already enabled,
            ' the user is warned and the geometry dialog opens as a modal window at once.
            MessageBox.Show("Please enter the necessary weld geometry parameters on the geometry form.", "Missing Weld Geometry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmGeometry.ShowDialog()
        End If

        gclsFracTab.ResetFracChart()
        ResetCGDChrt()
        iListIndex = form.cboFtgLocation.SelectedIndex
        EnableFtgGeoCMD()
        gclsFracTab.iFlawLocation = iFlawLocation
        form = Nothing
    End Sub

    ''' <summary>
    ''' Crack-growth mode opens the geometry dialog, and S-N mode asks only for wall thickness.
    ''' </summary>
    Public Sub CMDFtgGeo()
        If Me.iFtgForm = 0 Then
            frmGeometry.ShowDialog()
        ElseIf Me.iFtgForm = 2 Then
            GetSNThickness()
        End If
    End Sub

    ''' <summary>
    ''' Gets the wall thickness for the S-N thickness correction and enables the material button
    ''' once a value is accepted. For giVersion 3 a fixed thickness is announced and fWallThickForm
    ''' is left as it was.
    ''' </summary>
    Private Sub GetSNThickness()

        Dim bGo As Boolean
        Dim sngInput, sngMax, sngMin As Single
        Dim sInput, sLabel As String
        Dim form As frmMain = frmMain

        If giVersion = 3 Then

            If Me.iFTGUnits = 0 Then
                MessageBox.Show("Wall Thickness = 7.14 mm", "S-N Damage Geometry", MessageBoxButtons.OK, MessageBoxIcon.Information)
                sngInput = 7.14
            Else
                MessageBox.Show("Wall Thickness = 0.281 in", "S-N Damage Geometry", MessageBoxButtons.OK, MessageBoxIcon.Information)
                sngInput = 0.281
            End If
            form.cmdFtgMtl.Enabled = True
        Else


            ' Check to see if user wants to input wall thickness
            ' Thickness
            If Me.iFTGUnits = 0 Then
                sLabel = "mm"
            Else
                sLabel = "in"
            End If

            ' The prompt repeats until a value in range is entered or the dialog is cancelled.
            bGo = True
            Do While bGo
                sInput = CStr(Me.fWallThickForm)
                ' The prompt is prefilled with the current thickness, so pressing OK without
                ' editing accepts that value if it is in range.
                sInput = InputBox("Please enter a value for wall thickness in [" & sLabel & "]." & vbCrLf & vbCrLf & "Note: The thickness value is used in the thickness effect calculation for weld metals.)", "S-N Geometry Data", sInput)

                ' InputBox returns an empty string on Cancel. That ends the loop without changing
                ' the thickness or enabling the material button.
                If sInput <> "" Then
                    If IsNumeric(sInput) Then
                        If Me.iFTGUnits = 0 Then
                            ' These limits appear only in the error message. The test below
                            ' repeats them as literals.
                            sngMin = 0.5
                            sngMax = 250
                        Else
                            sngMin = 0.02
                            sngMax = 10
                        End If
                        ' Both bounds exclude their own value. In mm, 0.5 and 250 are rejected and
                        ' 0.6 is accepted; in inches, 0.02 and 10 are rejected.
                        If (((Me.iFTGUnits = 0 And CSng(sInput) > 0.5) And CDbl(sInput) < 250) Or ((Me.iFTGUnits = 1 And
                        CSng(sInput) > 0.02) And CDbl(sInput) < 10)) Then
                            Me.fWallThickForm = CSng(sInput)
                            sngInput = Me.fWallThickForm
                            form.cmdFtgMtl.Enabled = True
                            bGo = False
                        Else
                            MessageBox.Show("Please enter a reasonable value for wall thickness. " & vbCrLf & "Min = " & sngMin & " " & sLabel & " ; Max = " & sngMax & " " & sLabel, "Geometry Data Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else
                        MessageBox.Show("Please enter a NUMERIC value for wall thickness.", "Geometry Data Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    bGo = False
                End If
            Loop
        End If
        form = Nothing
    End Sub
    ''' <summary>
    ''' In S-N mode the S-N curve dialog opens, and the curve is redrawn only when the stress input
    ''' button is enabled.
    ''' </summary>
    Public Sub CMDFtgMaterial()
        If Me.iFtgForm = 0 Then
            frmMaterials.ShowDialog()
        Else
            frmMaterial_SN.ShowDialog()
            ' just redraw the result chart
            If frmMain.cmdFtgStresses.Enabled Then
                SNtMtlChrt(frmMain.chrtFtgTab)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the chosen S-N curve on a log-log chart. The first series gets points at 10^4 cycles,
    ''' at dSNMtlCycleLmt and at 10^9 cycles. Non-linear curves get a bent third point or a second
    ''' line, depending on iSNMtlMethod.
    ''' </summary>
    Public Sub SNtMtlChrt(ByRef ChrtMtl As C1Chart)

        Dim dThkCorrection As Double
        Dim sngSNMtlSlope As Single
        Dim sngSNMtlSlope2 As Single
        Dim clsCSN As clsCalcSN


        ' Titles, log axes and line style are set before any data is written.
        SNMtlChrtProps(ChrtMtl)

        With ChrtMtl
            Dim colSeries As ChartDataSeriesCollection = .ChartGroups(0).ChartData.SeriesList
            Dim iNumSeries As Short = .ChartGroups(0).ChartData.SeriesList.Count
            Do While iNumSeries > 1
                colSeries.RemoveAt(colSeries.Count - 1)
                iNumSeries = colSeries.Count
            Loop

            ' remove series info from second series
            .ChartGroups(1).ChartData.SeriesList.RemoveAll()

            Dim sngPoint(2) As PointF
            sngPoint(0).X = 10000
            sngPoint(1).X = Me.dSNMtlCycleLmt
            sngPoint(2).X = 1000000000
            ' dThkCorrection starts at 0 and is passed to clsCalcSN.SNThickCorr. Whatever it holds
            ' afterwards is subtracted from every log10 stress below.
            clsCSN = New clsCalcSN
            clsCSN.SNThickCorr(dThkCorrection)
            clsCSN.Dispose()
            clsCSN = Nothing

            ' log10 S = (intercept - log10 N)/slope - correction. With intercept 12, slope 3 and
            ' correction 0, N = 10^4 gives (12-4)/3 = 2.667, so S is about 464. At a cycle limit
            ' of 10^7 the result is 1.667, so S is about 46.4.
            sngPoint(0).Y = 10 ^ ((Me.fSNMtlIntcpt - 4 - (dThkCorrection * Me.fSNMtlSlope)) / Me.fSNMtlSlope)
            sngPoint(1).Y = 10 ^ ((Me.fSNMtlIntcpt - Log(Me.dSNMtlCycleLmt) / Log(10) - (dThkCorrection * Me.fSNMtlSlope)) / Me.fSNMtlSlope)
            ' A linear curve continues the first segment to 10^9 cycles: (12-9)/3 = 1 gives S = 10
            ' in the example above.
            If bSNLinear Then
                sngPoint(2).Y = 10 ^ ((Me.fSNMtlIntcpt - 9 - dThkCorrection * (Me.fSNMtlSlope)) / (Me.fSNMtlSlope))
                colSeries(0).PointData.CopyDataIn(sngPoint)
            Else
                If iSNMtlMethod = 0 Or iSNMtlMethod = 4 Then
                    Dim sngC1, sngfSN As Single
                    ' sngC1 is log10 S of the first segment at 10^7 cycles, 1.667 in the example.
                    sngC1 = ((Me.fSNMtlIntcpt - 7 - (dThkCorrection * Me.fSNMtlSlope)) / Me.fSNMtlSlope)
                    ' sngfSN is the intercept that makes the second slope pass through that same
                    ' point at 10^7. With slope2 = 5 it is (1.667+0)*5+7 = 15.33.
                    sngfSN = (sngC1 + dThkCorrection) * Me.fSNMtlSlope2 + 7

                    ' The 10^9 point on the second slope: (15.33-9)/5 = 1.267, so S is about 18.5.
                    ' The thickness terms cancel here, which leaves log10 S = sngC1 - 2/slope2.
                    sngPoint(2).Y = 10 ^ (((sngfSN) - 9 - (dThkCorrection * Me.fSNMtlSlope2)) / Me.fSNMtlSlope2)
                    colSeries(0).PointData.CopyDataIn(sngPoint)

                Else
                    ' Other non-linear methods draw the second segment as a separate series in
                    ' chart group 1 and then line up the Y2 axis with the main Y axis.
                    SNMtlChrtBiLin2Line(ChrtMtl, dThkCorrection)
                    SetSNY2AxisProps(ChrtMtl)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' The header text depends on iSNMtlMethod and the stress-range unit on iFTGUnits. Both axes
    ''' become logarithmic, with grid lines one decade apart and automatic limits.
    ''' </summary>
    Private Sub SNMtlChrtProps(ByRef ChrtMtl As C1Chart)
        Dim sMtl As String
        If Me.iSNMtlMethod = 0 Then
            sMtl = "BS 7608  "
        ElseIf Me.iSNMtlMethod = 1 Then
            sMtl = "DNV  "
        ElseIf Me.iSNMtlMethod = 2 Then
            sMtl = "API 579  "
        Else
            sMtl = "User Defined  "
        End If
        With ChrtMtl
            .Header.Text = "S-N: " & sMtl & ": Detail " & Me.sSNMtlDetail
            .Header.Visible = True
            .ChartArea.PlotArea.Boxed = True
            .ChartArea.AxisX.Text = "Cycles, N"
            If Me.iFTGUnits = 0 Then
                .ChartArea.AxisY.Text = "Stress range, Sr [MPa]"
            Else
                .ChartArea.AxisY.Text = "Stress range, Sr [ksi]"
            End If
            .ChartArea.AxisX.IsLogarithmic = True
            .ChartArea.AxisY.IsLogarithmic = True
            .ChartArea.AxisX.GridMajor.Pattern = 0
            .ChartArea.AxisX.GridMajor.Visible = True
            .ChartArea.AxisX.GridMinor.Visible = True
            .ChartArea.AxisX.GridMajor.Color = Color.Black
            .ChartArea.AxisX.GridMinor.Color = Color.DarkGray
            .ChartArea.AxisY.GridMajor.Pattern = 0
            .ChartArea.AxisY.GridMajor.Visible = True
            .ChartArea.AxisY.GridMinor.Visible = True
            .ChartArea.AxisY.GridMajor.Color = Color.Black
            .ChartArea.AxisY.GridMinor.Color = Color.DarkGray

            .ChartArea.AxisX.GridMajor.Spacing = 1.0#
            .ChartArea.AxisY.GridMajor.Spacing = 1.0#
            .ChartArea.AxisX.AutoMax = True
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisY.AutoMin = True

            .ChartArea.AxisX.AnnoFormat = 0
            .ChartArea.AxisX.AnnoFormatString = "0.0E+00"
            .ChartArea.AxisY.AnnoFormat = 0
            .ChartArea.AxisY.AnnoFormatString = "0.0E+00"
            .ChartArea.AxisX.AnnotationRotation = 45

            .ChartGroups(1).ChartType = 0
            .ChartGroups(0).ChartData(0).LineStyle.Pattern = 0
            .ChartGroups(0).ChartData(0).SymbolStyle.Shape = SymbolShapeEnum.None
            .ChartGroups(0).ChartData(0).LineStyle.Color = Color.DarkMagenta
            .ChartGroups(0).ChartData(0).LineStyle.Thickness = 2
        End With
    End Sub

    ''' <summary>
    ''' Draws the first segment from 10^4 cycles to the cycle limit in group 0. The second segment
    ''' goes in group 1, from 10^9 cycles back to the cycle count where the second curve reaches the
    ''' stress at the cycle limit.
    ''' </summary>
    Private Sub SNMtlChrtBiLin2Line(ByRef ChrtMtl As C1Chart, ByVal dThkCorrection As Double)
        Dim sngX As Single
        Dim sngY As Single

        With ChrtMtl

            Dim colSeries As ChartDataSeriesCollection = .ChartGroups(0).ChartData.SeriesList
            Dim iNumSeries As Short = colSeries.Count
            Do While iNumSeries > 1
                colSeries.RemoveAt(colSeries.Count - 1)
                iNumSeries = colSeries.Count
            Loop

            Dim sngPoint(1) As PointF
            sngPoint(0).X = 10000
            sngPoint(0).Y = 10 ^ ((Me.fSNMtlIntcpt - 4 - dThkCorrection * Me.fSNMtlSlope) / Me.fSNMtlSlope)
            sngPoint(1).X = Me.dSNMtlCycleLmt
            ' sngY is the stress at the cycle limit, the shared end point of both segments.
            sngY = 10 ^ ((Me.fSNMtlIntcpt - Log(Me.dSNMtlCycleLmt) / Log(10) - dThkCorrection * Me.fSNMtlSlope) / Me.fSNMtlSlope)
            sngPoint(1).Y = sngY
            colSeries(0).PointData.CopyDataIn(sngPoint)

            ' create one data point (only lines shown) second line
            Dim colSeries2 As ChartDataSeriesCollection = .ChartGroups(1).ChartData.SeriesList
            ' Group 1 is emptied by SNtMtlChrt, so a series is created before the first write.
            If colSeries2.Count = 0 Then
                colSeries2.AddNewSeries()
            End If

            Dim sngPoint2(1) As PointF

            sngPoint2(0).X = 1000000000
            ' Solves log10 N = intercept2 - slope2*log10 S for S = sngY. With intercept2 15.33,
            ' slope2 5 and sngY 46.4 this gives 10^7.
            sngX = 10 ^ (Me.fSNMtlIntcpt2 - (Me.fSNMtlSlope2 * ((Log(sngY)) / Log(10))))
            sngPoint2(1).X = sngX
            ' Stress at 10^9 cycles on the second curve, with the thickness correction applied.
            sngPoint2(0).Y = 10 ^ ((Me.fSNMtlIntcpt2 - 9 - (dThkCorrection * Me.fSNMtlSlope2)) / Me.fSNMtlSlope2)
            sngPoint2(1).Y = sngY

            colSeries2(0).PointData.CopyDataIn(sngPoint2)

            .ChartGroups(1).ChartData(0).LineStyle.Pattern = 0
            .ChartGroups(1).ChartData(0).SymbolStyle.Shape = SymbolShapeEnum.None
            .ChartGroups(1).ChartData(0).LineStyle.Color = Color.DarkMagenta
            .ChartGroups(1).ChartData(0).LineStyle.Thickness = 2

        End With

    End Sub

    ''' <summary>
    ''' The hidden Y2 axis gets the main Y maximum, and the main Y minimum is copied from Y2, so
    ''' both chart groups share one vertical scale.
    ''' </summary>
    Private Sub SetSNY2AxisProps(ByRef ChrtMtl As C1Chart)
        With ChrtMtl
            .ChartArea.AxisY2.IsLogarithmic = True
            .ChartArea.AxisY2.Max = .ChartArea.AxisY.Max
            .ChartArea.AxisY2.AutoMin = True
            .ChartArea.AxisY2.Visible = False
            .ChartArea.AxisY.Min = .ChartArea.AxisY2.Min
        End With
    End Sub

    ''' <summary>
    ''' Switches the tab chart to linear damage accumulation and draws a straight line from the
    ''' origin to (fSNTime, fSNMS). The number formats are picked from the axis maxima that the
    ''' chart computes automatically.
    ''' </summary>
    Public Sub ChartDamageAccumulation(ByRef chrtSN As C1Chart)

        With chrtSN

            .ChartLabels.LabelsCollection.RemoveAll()
            .Header.Text = "S-N Damage Accumulation"
            .ChartArea.AxisX.Text = "Time [yrs]"
            .ChartArea.AxisY.Text = "Palmgren-Miner Summation"

            ' linear scale
            .ChartArea.AxisX.IsLogarithmic = False
            .ChartArea.AxisY.IsLogarithmic = False
            .ChartArea.AxisX.GridMajor.Spacing = 0
            .ChartArea.AxisY.GridMajor.Spacing = 0

            .ChartArea.AxisX.AnnotationRotation = 0
            .ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot
            .ChartGroups(0).ChartData(0).LineStyle.Pattern = LinePatternEnum.Solid

            ' remove series info from second series
            .ChartGroups(1).ChartData.SeriesList.RemoveAll()
            ' delete all series but first one
            Dim colSeries As ChartDataSeriesCollection = .ChartGroups(0).ChartData.SeriesList
            Dim iNumSeries As Short = colSeries.Count
            Do While iNumSeries > 1
                colSeries.RemoveAt(colSeries.Count - 1)
                iNumSeries = colSeries.Count
            Loop

            ' Only two points are used, so the chart shows damage as growing linearly with time.
            Dim sngPoint(1) As PointF
            sngPoint(0).X = 0
            sngPoint(0).Y = 0
            sngPoint(1).X = CSng(Me.fSNTime)
            sngPoint(1).Y = CSng(Me.fSNMS)
            colSeries(0).PointData.CopyDataIn(sngPoint)
            ' set flexible axes
            .ChartArea.AxisX.AutoMax = True
            ' The axes are auto-scaled before the formats are chosen, because the format tests
            ' read the resulting Max values.
            .ChartArea.AxisX.AutoMin = True
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisY.AutoMin = True
            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            ' reset number formatting
            If .ChartArea.AxisX.Max < 1 Then
                ' Time formats: below 1 year three decimals, below 2 one decimal, otherwise whole
                ' numbers with grouping. A 30-year run therefore shows labels such as "30".
                .ChartArea.AxisX.AnnoFormat = 0
                .ChartArea.AxisX.AnnoFormatString = "#.#00"
            ElseIf .ChartArea.AxisX.Max < 2 Then
                .ChartArea.AxisX.AnnoFormat = 0
                .ChartArea.AxisX.AnnoFormatString = "#.0"
            Else
                .ChartArea.AxisX.AnnoFormat = 0
                .ChartArea.AxisX.AnnoFormatString = "#,##0"
            End If
            ' Damage formats: below 0.01 scientific, below 0.1 three decimals, otherwise two
            ' decimals. A maximum near 0.05 falls in the middle case.
            If .ChartArea.AxisY.Max < 0.01 Then
                .ChartArea.AxisY.AnnoFormat = 0
                .ChartArea.AxisY.AnnoFormatString = "0.00E+00"
            ElseIf .ChartArea.AxisY.Max < 0.1 Then
                .ChartArea.AxisY.AnnoFormat = 0
                .ChartArea.AxisY.AnnoFormatString = "#.#00"
            Else
                .ChartArea.AxisY.AnnoFormat = 0
                .ChartArea.AxisY.AnnoFormatString = "#,##0.00"
            End If

        End With
    End Sub

#End Region

#Region "FTG Stress dialog box and results"

    ''' <summary>
    ''' Each mode has its own stress dialog.
    ''' </summary>
    Public Sub CMDFtgStress()

        If Me.iFtgForm = 0 Then
            frmStresses.ShowDialog()
        Else
            frmStressesSN.ShowDialog()
        End If
    End Sub

#End Region

#Region "SPM File Read Procedures"

    ' Read the spm file
    Public Sub CMDFtgReadSPMFile()
        ' set iSpec flag to define which file is being defined
        Me.iSpmDefn = 1
        ' set mbFRead flag to initiate file read flag
        mbFRead = True

        ' Lets the user pick a .spm spectrum file, then reads it with the reader matching its
        ' header version and shows it in the spectrum viewer. Fracture results and, in
        ' crack-growth mode, the fatigue chart and labels are then reset. Any exception, including
        ' one from the readers, ends with an "Incorrect file type" message.
        Dim opFileTS As New OpenFileDialog
        Dim dlgResult As DialogResult

        Try
            opFileTS.CheckFileExists = True
            opFileTS.Filter = "Spectrum File (*spm)|*.spm"
            ' The last path without its final four characters is used as the starting name. A
            ' gsLastFilePath shorter than four characters makes Substring throw, which leads to
            ' the Catch.
            opFileTS.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
            dlgResult = opFileTS.ShowDialog()
            ' Cancel leaves the previous spectrum untouched; iSpmDefn and mbFRead have already
            ' been set at this point.
            If dlgResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            sSpmPath = opFileTS.FileName

            ' The chosen file becomes the starting point for later open and save dialogs.
            gsLastFilePath = opFileTS.FileName

            ' Reset default spectrum form values
            ResetFtgSpm()
            ' set to reading spectrum array

            gclsRainTab.iFormSwitch = 1
            ' The spectrum variables were reset just before and the rainflow tab form switch was
            ' set to 1, so the reader fills a clean spectrum.
            Dim ReadClass As clsFileIORead = New clsFileIORead
            ' True (headers up to 3.14, or no version tag) selects the older reader, and False
            ' selects ReadSpmv314. SelectSpmRoutine clears mbFRead on a read error, which skips
            ' both readers.
            If SelectSpmRoutine(opFileTS.FileName) Then
                If Me.mbFRead Then
                    ReadClass.OLDViewSpmReadFile(opFileTS.FileName)
                End If
            Else
                ' routine for 3.14
                If Me.mbFRead Then
                    ReadClass.ReadSpmv314(opFileTS.FileName)
                End If
            End If
            ReadClass.Dispose()
            ReadClass = Nothing
            ' The viewer labels are refreshed even when reading was skipped; the dialog opens only
            ' if nothing was cancelled and reading is still on.
            frmViewSpectrum.SetLbls()
            If Not gbCancel And Me.mbFRead Then
                frmViewSpectrum.ShowDialog()
            End If

            ' Fracture Tab
            gclsFracTab.ResetFracChart()
            gclsFracTab.ResetFracTabResults()
            ' Fatigue results are cleared only in crack-growth mode; an S-N result display stays.
            If Me.iFtgForm = 0 Then
                ResetCGDChrt()
                ResetFtgTabLbls()
                IsEnabledFtgResult(False)
            End If

        Catch ex As Exception ' Handle exception.
            MessageBox.Show("Error in file load." & vbCrLf & "Incorrect file type", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Try

    End Sub

    ''' <summary>
    ''' Clears the spectrum arrays and unit texts and puts the duration back to 30. ResetSPMVars
    ''' already sets the duration, and so does this routine.
    ''' </summary>
    Public Sub ResetFtgSpm()
        ' Reset SPM Variables
        ResetSPMVars()
        Me.sSpmFileUnits = ""
        Me.sOldUnits = ""
        ' set time default equal to length of mechancal life
        Me.fTotaltime = 30
        Me.fMeanPressureForm = 0

    End Sub

    ''' <summary>
    ''' Each spectrum array becomes one element at index 0 holding zero. Because validation requires
    ''' an upper bound of at least 1, a reset spectrum always fails the spectrum check.
    ''' </summary>
    Public Sub ResetSPMVars()

        ReDim msFileList(0)
        ReDim mfPrange(0)
        ReDim mfFreq(0)
        msDescription = ""
        mfAbsMaxRange = 0
        mfMeanLoad = 0
        Me.fMaxPressureForm = 0
        Me.fTotaltime = 30
        ReDim mfPrangeForm(0)
        ReDim mfFreq(0)
        mfPrangeForm(0) = 0
        mfFreq(0) = 0
        Me.iNUserSteps = 0
    End Sub

    ''' <summary>
    ''' Reads the first field of the spectrum file to choose a reader. It returns True when the
    ''' header lacks the "flaw" tag or carries a version no newer than 3.14, and False for newer
    ''' versions. If the read fails, the result stays False and mbFRead is cleared.
    ''' </summary>
    Public Function SelectSpmRoutine(ByVal sSpmFile As String) As Boolean

        Dim i As Short
        Dim sfileType As String = ""
        Dim bOK As Boolean
        Dim sngMajor, sngMinor, sngPatch As Single


        Try

            mfVersion = 1
            bOK = True
            ' FreeFile supplies an unused file number, and Finally closes it on every exit path.
            i = FreeFile()
            FileOpen(i, sSpmFile, OpenMode.Input)
            ' Input reads only the first delimited field, which holds the header tag and version
            ' text.
            Input(i, sfileType)

            If LCase(Left(sfileType, 4)) = "flaw" Then

                ' GetVersion splits the header into major, minor and patch numbers. The patch
                ' number is not used in the version test.
                GetVersion(sngMajor, sngMinor, sngPatch, sfileType)


                miMajor = sngMajor
                miMinor = sngMinor

                ' access to v 3.14 backward compatibility

                If sngMajor < 3 Or (sngMajor = 3 And sngMinor <= 14) Then
                    bOK = True
                Else
                    bOK = False
                End If

                ' For major 3 and minor 14 the text becomes "3.14", so mfVersion is 3.14.
                Dim stempver As String = CStr(sngMajor) & "." & CStr(sngMinor)
                mfVersion = CSng(stempver)

            Else
                ' Files without a version tag are treated as old files and keep mfVersion at 1.
                bOK = True
            End If
            SelectSpmRoutine = bOK

        Catch ex As Exception

            ' After this message mbFRead is False, so CMDFtgReadSPMFile skips both readers and the
            ' spectrum viewer.
            MessageBox.Show("Error in spectrum file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' set flag to false
            mbFRead = False
        Finally

            FileClose(i)

        End Try

    End Function

#End Region

#Region "Stress Concentration Factor Input Screen"

    ''' <summary>
    ''' Sets the working and S-N stress concentration factors back to 1.
    ''' </summary>
    Public Sub SetNoSCF()
        ResetSCFs()
        ResetSNSCF()
    End Sub

    ''' <summary>
    ''' Sets every working crack-growth factor to 1. Validation calls this when user factors are
    ''' switched off, so the run starts without concentration.
    ''' </summary>
    Public Sub ResetSCFs()
        ' Stress Concentration Factor
        Me.f_ktm = 1
        Me.f_ktb = 1
        Me.f_Mkm = 1
        Me.f_Mkb = 1
        Me.f_km = 1
        Me.fMkmSurface = 1
        Me.fMkbSurface = 1
        Me.fMkmDeep = 1
        Me.fMkbDeep = 1

    End Sub

#End Region

#Region "FTG Run Calculations"

    ''' <summary>
    ''' Runs one analysis. First the limits are clamped and the inputs validated. Crack-growth mode
    ''' then fills clsCalcFtg, computes and reads back the results; S-N mode runs the damage
    ''' calculation, shows the results and charts them. Any exception shows its number and text,
    ''' puts the run button back to "Run Analysis" and sets iFtgLoop to 1.
    ''' </summary>
    Public Sub CMDFtgRunCalcs(ByRef clsCalcFtg As clsCalcFtg, ByRef clsCalcSNDamage As clsCalcSN)

        Dim ftgCont As Boolean
        Try
            ftgCont = True

            ' Clamping comes before validation, so the default-limit step at the end of
            ' CheckFtgBeforeCalc can still overwrite fGeoLimit.
            SetFtgCalcVars(ftgCont, clsCalcFtg)
            ' Check values
            CheckFtgBeforeCalc(ftgCont)

            If ftgCont Then
                If Me.iFtgForm = 0 Then
                    ' fatigue option
                    ' Set values to fatigue calculation class
                    If Not clsCalcFtg.mbRunFtgSpmEq Then
                        ' Unless the run uses the spectrum-equivalent flag, clsCalcFtg gathers its
                        ' own inputs.
                        clsCalcFtg.SetFtgCalcVars()
                    Else
                        ' On the spectrum-equivalent path the flag and pressure range come from
                        ' gclsFtgTab, and the load settings from gclsRainTab. The limits, flaw
                        ' length mode and stress concentration factors are copied from this tab
                        ' one field at a time.
                        mbRunFtgSpmEq = gclsFtgTab.mbRunFtgSpmEq
                        mfSpmFilePRange = gclsFtgTab.mfSpmFilePRange
                        clsCalcFtg.mdSpeca1 = gclsRainTab.mdSpeca1
                        clsCalcFtg.mfGeoLimit = fGeoLimit
                        clsCalcFtg.mfTotaltime = fTotaltime
                        clsCalcFtg.mfPrange = mfSpmFilePRange
                        clsCalcFtg.miLoadType = gclsRainTab.iLoadType
                        clsCalcFtg.miFlawLen = Me.iFlawLen
                        clsCalcFtg.mf_ktm = Me.f_ktm
                        clsCalcFtg.mf_ktb = Me.f_ktb
                        clsCalcFtg.mf_km = Me.f_km
                        clsCalcFtg.mf_Mkm = Me.f_Mkm
                        clsCalcFtg.mf_Mkb = Me.f_Mkb
                        clsCalcFtg.mfDeltaKTrans = 2000
                        clsCalcFtg.miUnits = gclsRainTab.iLoadUnits
                    End If
                    ' perform calculations
                    clsCalcFtg.FtgCalcs(ftgCont)
                    ' Results are read back after FtgCalcs whether or not ftgCont ended True.
                    clsCalcFtg.GetFtgCalcVars()
                Else
                    ' stress-life option
                    clsCalcSNDamage.SetSNVars()

                    ' The damage calculation returns whether it succeeded. The result labels are
                    ' updated in both cases, and the chart is drawn only on success.
                    ftgCont = clsCalcSNDamage.CalcSNDamage()
                    clsCalcSNDamage.GetSNCalcVars()
                    SN_SetFrmResults(ftgCont)

                    If ftgCont Then
                        ChartDamageAccumulation(frmMain.chrtFtgTab)
                        clsCalcSNDamage.GetSNCalcVars()
                    End If

                End If
            End If
            ' The fracture buttons are enabled only after a run that passed validation and, in S-N
            ' mode, a successful calculation.
            If ftgCont Then
                gclsFracTab.IsEnabledFracButtons()
            End If
            Cursor.Current = Cursors.Arrow
        Catch ex As Exception ' Handle exception.
            Dim sErr As String
            ' Err.Number and Err.Description still carry the exception caught here, so the message
            ' shows its code and text.
            sErr = "Error Number " & Err.Number & " " & Err.Description & vbCrLf
            sErr = sErr & "Please check Values and retry Running Crack Initiation and Growth."
            MessageBox.Show(sErr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            frmMain.cmdFtgRun.Text = "Run Analysis"
            iFtgLoop = 1
            ftgCont = False

        Finally

        End Try

    End Sub

#End Region

#Region "FTG Procedures and Functions"

    ''' <summary>
    ''' Prepares a run. A fresh run sizes the result arrays, and the geometry limits are capped for
    ''' flaw types that cannot use the full 0.95.
    ''' </summary>
    Public Sub SetFtgCalcVars(ByRef bFtgContinue As Boolean, ByRef clsCalcFtg As clsCalcFtg)

        clsCalcFtg.mbFracture = False
        bFtgContinue = True

        ' The button text tells a fresh run from a continued one: only "RUN ANALYSIS" after
        ' trimming and upper-casing clears the named-save flag and re-sizes the arrays.
        If frmMain.cmdFtgRun.Text.Trim.ToUpper = "RUN ANALYSIS" Then
            ' Initialize global variables
            bChckSaveNamed = False
            clsCalcFtg.mbFtgLoopDlgOpen = False
            ' Each array gets indices 0 to iNodeCount, zeroed. With iNodeCount 0 it holds only
            ' index 0.
            ReDim mf_aDepthRes(iNodeCount)
            ReDim mf_cLenRes(iNodeCount)
            ReDim mf_LifeRes(iNodeCount)
            ReDim mf_CycleRes(iNodeCount)

        End If

        ' An edge flaw caps both limits at 0.6, and a through flaw in a pipe caps them at 0.8. If
        ' either copy is over the cap, both are set to it: fGeoLimit 0.5 with a Form value of 0.7
        ' becomes 0.6 in both. A through flaw in a plate keeps 0.95.
        If Me.iFlawType = 4 And (fGeoLimit > 0.6 Or fGeoLimit_Form > 0.6) Then
            Me.fGeoLimit = 0.6
            Me.fGeoLimit_Form = 0.6
        ElseIf Me.iSectionType = 1 And Me.iFlawType = 2 And (fGeoLimit > 0.8 Or fGeoLimit_Form > 0.8) Then
            Me.fGeoLimit = 0.8
            Me.fGeoLimit_Form = 0.8
        End If


    End Sub

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first missing group: geometry, material,
    ''' spectrum, stresses, threshold, pressure test, then concentration factors. Only the first
    ''' message found is shown, and bFatContinue is cleared only when a message exists.
    ''' </summary>
    Public Sub CheckFtgBeforeCalc(ByRef bFatContinue As Boolean)
        Dim NumStress, NumSPM As Integer
        Dim sRtnStr As String = ""

        ' First Check values on the geometry frame if fatigue option is chosen
        If Me.iFtgForm = 0 Then
            ' Check geometry 

            ' Loop thru to ensure no zero values assigned to parameters
            If Me.iFlawLocation < 1 Then
                ' No location blocks the run before geometry is checked, and focus moves to the
                ' location combo.
                sRtnStr = "Please choose a Flaw Location"
                frmMain.cboFtgLocation.Focus()
            End If

            If sRtnStr = "" Then

                ' Every listed dimension must be non-zero, even those that a plate or a pipe does
                ' not use.
                If (Me.fPipeDForm = 0 Or Me.fPlateWidthForm = 0 _
                Or Me.fWallThickForm = 0 Or Me.f_aDepthForm = 0 _
                Or Me.f_cLengthForm = 0) Then

                    sRtnStr = "Please enter missing Geometry values"
                End If
            End If

            If sRtnStr = "" Then
                ' Embedded flaws also need f_Geo_L_p_Form.
                If Me.iFlawType = 3 Then
                    If Me.f_Geo_L_p_Form = 0 Then
                        sRtnStr = "Please enter missing Geometry values"
                    End If
                End If
            End If
        End If

        ' Check values on the material frame

        ' Loop thru to ensure no zero values assigned to parameters
        If sRtnStr = "" Then
            If Me.iFtgForm = 0 Then
                ' Crack-growth mode needs a yield strength; S-N mode needs the first slope and
                ' intercept.
                If Me.fYs = 0 Then
                    sRtnStr = "Please enter missing Material"
                End If
            ElseIf Me.iFtgForm = 2 Then
                ' changed to zero or parameters
                If Me.fSNMtlIntcpt = 0 Or Me.fSNMtlSlope = 0 Then
                    sRtnStr = "Please enter missing Material"
                End If
            End If
        End If
        ' Next check spectrum data
        If sRtnStr = "" Then
            ' note stress data is chosen in the fracture options
            If Me.iSpmDefn = 1 Then

                ' The spectrum count comes from the file array after a file read, and from the
                ' dialog array otherwise. Frequencies are always counted from mfFreq.
                NumSPM = mfSpmFilePRange.GetUpperBound(0)
            Else
                NumSPM = mfPrangeForm.GetUpperBound(0)
            End If

            NumStress = mfFreq.GetUpperBound(0)
            ' Upper bounds below 1 mean no data past index 0, as after ResetSPMVars. A zero
            ' duration also fails.
            If NumSPM < 1 Or NumStress < 1 Or Me.fTotaltime = 0 Then
                sRtnStr = "Please enter missing Spectrum data"
            End If
        End If

        ' check stress data; the stress/life option cannot check for stresses, nor are they needed to run
        If sRtnStr = "" AndAlso Me.iFtgForm = 0 Then
            ' Stresses are checked only in crack-growth mode; the S-N run neither checks nor needs
            ' them.
            If Me.iStressDefn = 1 Then

                ' Tabulated stresses fail if any of the four arrays holds only index 0 or there
                ' are no nodes.
                If mfMeanMem.GetUpperBound(0) = 0 Or mfMeanBend.GetUpperBound(0) = 0 _
                Or mfMtf.GetUpperBound(0) = 0 Or mfBtf.GetUpperBound(0) = 0 _
                Or Me.iNodeCount = 0 Then
                    sRtnStr = "Please enter missing Stress data"
                End If
            ElseIf Me.iStressDefn = 2 _
              And ((Me.fMembraneFunc = 0 And Me.fBendingFunc = 0) Or Me.iNodeCount = 0) _
               Or (Me.iStressDefn < 1 Or Me.iStressDefn > 2) Then

                ' And binds tighter than Or here, so this fails for function stresses with both
                ' functions zero or no nodes, or for any definition outside 1 to 2.
                sRtnStr = "Please enter missing Stress data"
            End If

        End If
        ' Check Threshold and Extreme Value dialog boxes

        If sRtnStr = "" AndAlso (Me.iChkDK = 1 And Me.iThreshCalc = 1 And Me.fMeanPressureForm = 0) _
            And Me.iStressDefn = 2 Then

            ' Missing threshold data means the threshold check and threshold mode 1 are on,
            ' function stresses are in use, and the mean pressure is still 0.
            sRtnStr = "Please enter missing Growth Threshold data"
        End If

        If sRtnStr = "" AndAlso Me.bExtremeLd Then

            ' A pressure test time of exactly 0 is allowed, while the range and frequency must be
            ' positive.
            If Me.fExtremePrangeForm <= 0 Or Me.fExtremeFreq <= 0 Or Me.fExtremeTime < 0 Then

                sRtnStr = "Please enter missing Pressure Test data"
            End If
        End If

        ' Stress Concentration factor

        If sRtnStr = "" Then
            If Me.bFtgSCF Then
                ' Loop thru to ensure no zero values assigned to parameters
                If Me.f_ktm = 0 Or Me.f_ktb = 0 _
                Or Me.f_Mkm = 0 Or Me.f_Mkb = 0 Or Me.f_km = 0 Then

                    sRtnStr = "Please enter missing Stress Concentration Factor Data"

                End If
            Else

                ' When user factors are off, the working factors are forced to 1 so that values
                ' entered earlier do not reach the run.
                ResetSCFs()

            End If
        End If
        ' loop back to screen to enter values

        If sRtnStr <> "" Then
            MessageBox.Show(sRtnStr, "Missing Information", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            bFatContinue = False
        End If

        ' This runs even after a failed check. It overwrites only fGeoLimit: 0.6 for an edge flaw
        ' and 0.8 for a through flaw in a pipe, both only in crack-growth mode, and 0.95
        ' otherwise, including every S-N run.
        If Me.bFtgLmtDefault Then
            If Me.iFtgForm = 0 And Me.iFlawType = 4 Then
                Me.fGeoLimit = 0.6
            ElseIf (Me.iFtgForm = 0 And Me.iFlawType = 2) _
             And Me.iSectionType = 1 Then
                Me.fGeoLimit = 0.8
            Else
                Me.fGeoLimit = 0.95
            End If
        End If

    End Sub


    ' S-N Calculations
    ' added function for automatic results set
    Public Sub SN_SetFrmResults(ByVal bCalcPassed As Boolean)

        ' Rewrites the result area for S-N output. The chart buttons are renamed and enabled only
        ' on success, and the values are filled in or zeroed. The crack-growth-only labels are
        ' hidden and the rest enabled.
        Dim FtgFrm As frmMain = frmMain
        FtgFrm.cmdFtgSaveSN.Visible = bCalcPassed
        FtgFrm.cmdFtgChrtDepth.Enabled = bCalcPassed

        FtgFrm.cmdFtgChrtDepth.Text = "S-N Damage Accumulation"
        FtgFrm.cmdFtgChrtLen.Text = "S-N Chart"
        FtgFrm.lblFtgCaseName.Text = "S-N Damage Accumulation Results:"
        FtgFrm.lblFtgLife.Text = "Time:"
        FtgFrm.lblFtgDeptha.Text = "Damage:"
        FtgFrm.lblFtgLengthc.Text = "Cycles, Nf:"

        FtgFrm.cmdFtgChrtLen.Enabled = bCalcPassed

        If bCalcPassed Then

            FtgFrm.lblFtgTime.Text = Round(Me.fSNTime, 2).ToString()
            ' Small damage sums use scientific form: 0.0042 shows as "4.20E-03". Larger ones are
            ' rounded to three decimals, so 0.12345 shows as "0.123".
            If Me.fSNMS < 0.01 Then
                FtgFrm.lblFtgDepth.Text = Me.fSNMS.ToString("0.00E+00")
            Else
                FtgFrm.lblFtgDepth.Text = Round(Me.fSNMS, 3).ToString()
            End If

            ' The cycle count comes from index 1 of mf_CycleRes, so that array needs an upper
            ' bound of at least 1 after a successful calculation.
            FtgFrm.lblFtgLength.Text = mf_CycleRes(1).ToString("0.00E+00")

        Else
            FtgFrm.lblFtgTime.Text = CStr(0)
            FtgFrm.lblFtgDepth.Text = CStr(0)
            FtgFrm.lblFtgLength.Text = CStr(0)
        End If

        ' Hiding comes before enabling because both routines touch the depth and length unit
        ' labels.
        IsVisibleSNResultLbls(False)
        IsEnabledSNResultLbls(True)

        FtgFrm = Nothing

    End Sub

    ''' <summary>
    ''' Enables or disables only the labels that S-N results use.
    ''' </summary>
    Public Sub IsEnabledSNResultLbls(ByVal bEnable As Boolean)

        Dim form As frmMain = frmMain
        form.lblFtgCaseName.Enabled = bEnable
        form.lblFtgLife.Enabled = bEnable
        form.lblFtgTime.Enabled = bEnable
        form.lblFtgTimeUnit.Enabled = bEnable

        form.lblFtgDeptha.Enabled = bEnable
        form.lblFtgDepth.Enabled = bEnable
        form.lblFtgDepthUnits.Enabled = bEnable

        form.lblFtgLength.Enabled = bEnable

        form.lblFtgLengthc.Enabled = bEnable

        form = Nothing

    End Sub

#End Region

#Region "Other Chart Functions"

    ''' <summary>
    ''' Checks the formulation combo's contents against the last recorded index, then records the
    ''' section combo's index, or 0 when nothing is selected, for the next check.
    ''' </summary>
    Public Sub CBOFtgFormLoseFocus()
        Dim FtgFrm As frmMain = frmMain
        modUtils.CheckCBOContents(FtgFrm.cboFtgForm, iListIndex)
        If FtgFrm.cboFtgSection.SelectedIndex < 0 Then
            iListIndex = 0
        Else
            iListIndex = FtgFrm.cboFtgSection.SelectedIndex
        End If
        FtgFrm = Nothing
    End Sub


    ''' <summary>
    ''' mbButtChart is True only while the redraw runs. Crack-growth mode hands the flaw type,
    ''' count, life, depth, length and units to modChartFtg and charts depth; S-N mode redraws
    ''' damage accumulation.
    ''' </summary>
    Public Sub CMDFtgChrtDeptha()
        mbButtChart = True
        If Me.iFtgForm = 0 Then
            modChartFtg.SetChrtFtgVars(Me.miFlawType, Me.mfCnt, mfLife, md_aDepth, md_cLength, Me.miFTGUnits)
            modChartFtg.ChartFatigue(1)
        Else
            ChartDamageAccumulation(frmMain.chrtFtgTab)
        End If
        mbButtChart = False
    End Sub


    Public Sub CMDFtgChrtLength()
        ' charlen = length
        mbButtChart = True
        ' Crack-growth mode charts length through modChartFtg, and S-N mode redraws the S-N curve.
        If Me.iFtgForm = 0 Then
            modChartFtg.ChartFatigue(2)
        Else
            SNtMtlChrt(frmMain.chrtFtgTab)
        End If
        mbButtChart = False
    End Sub

    ' Print chart

    Public Sub CMDFtgPrintChart()

        ' The wait cursor is shown only while the chart prints.
        Cursor.Current = Cursors.WaitCursor
        frmMain.chrtFtgTab.PrintChart(3)
        Cursor.Current = Cursors.Arrow

    End Sub
    ''' <summary>
    ''' Returns the whole tab to its start state: metric units, crack-growth mode, cleared spectrum
    ''' and stress globals, an empty chart and the run button caption restored.
    ''' </summary>
    Public Sub CMDFtgResetTab()
        Me.miFTGUnits = 0
        InitFtgVars()
        frmMain.cboFtgForm.SelectedIndex = 0
        Me.miFtgForm = 0
        frmMain.cboFtgUnits.SelectedIndex = 0
        ' ResetFtgGlobals runs after InitFtgVars, so its node count of 1 and step count of 1
        ' replace the values set by the earlier resets.
        ResetFtgGlobals()
        ResetCGDChrt()
        Me.iCSLoading = 1
        Me.iLoadTypeFtg = 0
        Me.mbStressPLoad = True
        Me.iCSINOUT = 2
        ResetCGDChrt()
        IsVisibleSNResultLbls(True)
        frmMain.cmdFtgRun.Text = "Run Analysis"
        gclsFtgTab.bFtgRdmSpm = False

    End Sub

    ''' <summary>
    ''' Clears spectrum arrays, file paths and stress settings. ResetSPMVars runs first so that the
    ''' values set after it take precedence.
    ''' </summary>
    Private Sub ResetFtgGlobals()

        ResetSPMVars()
        ' The previous spectrum unit text starts as "kPa", while ResetFtgSpm clears it to empty.
        Me.msOldUnits = "kPa"
        Me.mfTotaltime = 30
        Me.sSpmPath = ""
        Me.iNUserSteps = 1
        Me.sStressPath = ""

        Me.iRadioStress = 0

        Me.fMeanMembrane = 0
        Me.fMeanBending = 0
        Me.fSecondMem = 0
        Me.fSecondBend = 0
        Me.fMembraneFunc = 1
        Me.fBendingFunc = 0
        Me.iNodeCount = 1
        Me.iThreshCalc = 1
        Me.fManualThresh = 0

    End Sub


#End Region

#Region "FTG Saving Charts and SN Files"

    ''' <summary>
    ''' Saves the tab chart as a JPEG. The chart and header backgrounds are switched to white for
    ''' the image and then restored to the chart's earlier color.
    ''' </summary>
    Public Sub CMDFtgSaveChart()

        Dim svDlgCh As SaveFileDialog = New SaveFileDialog
        Dim sSaveInputName As String
        Dim BackColorCFTG As Color

        Try

            ' The default name is the last path without its final four characters, the same way
            ' the other file dialogs build it.
            svDlgCh.OverwritePrompt = True
            svDlgCh.Filter = "JPEG File Format (*.jpg)|*.jpg"
            svDlgCh.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)

            Dim dlgResult As DialogResult = svDlgCh.ShowDialog()
            If dlgResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            sSaveInputName = svDlgCh.FileName

            gsLastFilePath = sSaveInputName

            ' The header background is set back to the chart's saved back color, not to a
            ' separately saved header color.
            BackColorCFTG = frmMain.chrtFtgTab.BackColor
            frmMain.chrtFtgTab.BackColor = Color.White
            frmMain.chrtFtgTab.Header.Style.BackColor = Color.White

            frmMain.chrtFtgTab.SaveImage(sSaveInputName, System.Drawing.Imaging.ImageFormat.Jpeg)
            frmMain.chrtFtgTab.BackColor = BackColorCFTG
            frmMain.chrtFtgTab.Header.Style.BackColor = BackColorCFTG

        Catch ex As Exception ' Handle exception.

        End Try

    End Sub

    ' Save SN Results

    Public Sub CMDFtgSaveSNResults()

        ' Writes the S-N results to a .sna file through clsFileIOWrite.SaveSN. Cancel returns
        ' without writing, and exceptions are caught without a message.
        Dim svDlgSNDamage As SaveFileDialog = New SaveFileDialog
        Dim WriteClass As clsFileIOWrite

        Dim dlgResult As DialogResult
        Try

            svDlgSNDamage.OverwritePrompt = True
            svDlgSNDamage.Filter = "SN Damage Tolerance File (*.sna)|*.sna"
            svDlgSNDamage.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)

            dlgResult = svDlgSNDamage.ShowDialog()
            If dlgResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            gsLastFilePath = svDlgSNDamage.FileName
            ' gsLastFilePath is updated before the write, so it holds the chosen name even if
            ' SaveSN fails.
            WriteClass = New clsFileIOWrite
            WriteClass.SaveSN(gsLastFilePath)
            WriteClass = Nothing
        Catch ex As Exception ' Handle exception.

        End Try
    End Sub

#End Region

#End Region

#Region "Common spectrum dim form variables"

    ''' <summary>
    ''' Chooses the spectrum-equivalent branch in CMDFtgRunCalcs, where this tab's values are copied
    ''' into clsCalcFtg field by field.
    ''' </summary>
    Public mbRunFtgSpmEq As Boolean
    ''' <summary>
    ''' True only while one of the chart buttons is redrawing.
    ''' </summary>
    Public mbButtChart As Boolean
    ''' <summary>
    ''' CMDFtgResetTab sets this to True.
    ''' </summary>
    Public mbStressPLoad As Boolean

#End Region

#Region "Corner Crack Menu Options"

    ' added for CCG in Rtd to work without modifying all the arrays
    Public md_aDepth() As Double
    ''' <summary>
    ''' Depth and length results for charting. InitGeoFtgVars re-dimensions both to indices 0 to 2,
    ''' and the depth chart passes them to modChartFtg.
    ''' </summary>
    Public md_cLength() As Double

    ''' <summary>
    ''' Two-dimensional stress intensity results, with no size set here.
    ''' </summary>
    Public mf_KIIntenseRes(,) As Single
    Public msCaseName() As String
    ' for CCG in RTD calculations
    Public mfMeanMem(), mfMeanBend() As Single
    ''' <summary>
    ''' Tabulated stress arrays. Validation requires each to have an upper bound above 0 when
    ''' iStressDefn is 1.
    ''' </summary>
    Public mfMtf(), mfBtf() As Single   ' Membrane and Bending Signed Nominal Stress Transfer function arrays
    Public mfSMem(), mfSBend() As Single
    Public msFileList() As String
    ''' <summary>
    ''' Spectrum range and frequency arrays. ResetSPMVars shrinks them to one zero element, and
    ''' validation counts mfFreq for every spectrum source.
    ''' </summary>
    Public mfPrange(), mfFreq() As Single
#End Region

#Region "Add Spectrum var"

    Public msSpmFileList() As String
    ''' <summary>
    ''' Spectrum read from a file. Its upper bound is the spectrum count that validation checks when
    ''' iSpmDefn is 1, and the spectrum-equivalent path passes it to clsCalcFtg as mfPrange.
    ''' </summary>
    Public mfSpmFilePRange() As Single    ' dim in file read
    Public mfSpmFileFreq() As Single    ' dim in file read


#End Region

#Region "Pressure Transfer Function Variables"

    ' worse case for grid input
    Public mfPTRange() As Single
    ''' <summary>
    ''' Pressure transfer function ranges and frequencies; they are not sized here.
    ''' </summary>
    Public mfPTFreq() As Single
#End Region

#Region "Frequency Range Arrays for RGM and SPM Spectrums"

    ''' <summary>
    ''' Stress-ratio range and frequency bins; they are not sized here.
    ''' </summary>
    Public mfRratioRange() As Single
    Public mfRratioFreq() As Single

#End Region

#Region "Growth Analysis Array Storage"

    ' fracture/growth results 
    Public mfMeanBins() As Single    ' dim in file read

    ''' <summary>
    ''' Range steps entered in the dialog. ResetSPMVars leaves one zero element, and validation
    ''' counts it when the spectrum does not come from a file.
    ''' </summary>
    Public mfPrangeForm() As Single

    ''' <summary>
    ''' Result arrays, sized 0..iNodeCount at the start of each fresh run. SN_SetFrmResults reads
    ''' the cycle count from mf_CycleRes(1).
    ''' </summary>
    Public mf_aDepthRes() As Single
    Public mf_cLenRes() As Single
    Public mf_LifeRes() As Single
    Public mf_CycleRes() As Single
    Public mf_KIstressIntense() As Single
    ''' <summary>
    ''' Life array passed, with mfCnt, to modChartFtg for the depth chart.
    ''' </summary>
    Public mfLife() As Single
    Public mfCycles() As Single
    Public mfMeanStress As Single
    Public mfMembraneStress As Single
    Public mfBendingStress As Single
    Public mfFiniteWidth As Single
    Public mfMbulge As Single
    Public mfKIpCalc() As Single
    Public mfKIsCalc() As Single
    Public mfSIFArr(,) As Single
    Public mfMkmDCalc, mfMkbDCalc, mfMkmSCalc, mfMkbSCalc As Single
    Public mfCnt As Single
    Public msBatchQA As String
    Public mfMinersCalc(,) As Single
    Public mfTTF As Single
#End Region

    ''' <summary>
    ''' Public field, separate from the clsCalcFtg field of the same name that SetFtgCalcVars clears
    ''' for each fresh run.
    ''' </summary>
    Public mbFtgLoopDlgOpen As Boolean

    Public msFtgFileName As String

End Class
