Option Strict Off
Option Explicit On

Imports System.Threading
Imports C1.Win.C1Chart

''' <summary>
''' Batch driver. Each line of gutBatch is loaded into the shared gclsFtgTab and gclsFracTab tables
''' and run as fatigue, fracture or both. iBatchSelect is 0 for fatigue, 1 for fracture, 2 for both,
''' 3 for optimum geometry and 4 for critical depth. The class owns the calculation and file objects
''' released in Dispose.
''' </summary>
Public Class clsBatch
    Implements IDisposable
    
#Region " Class Variables"

    'Common Batch variables and properties
    Private miBatchSelect As Integer 'Determines the calculations to run (FTG, FRAC or FTG and FRAC)
    Public Property iBatchSelect() As Integer
        Get
            iBatchSelect = miBatchSelect
        End Get
        Set(ByVal Value As Integer)
            miBatchSelect = Value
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
    Private msFinalName As String
    Public Property sFinalName() As String
        Get
            sFinalName = msFinalName
        End Get
        Set(ByVal Value As String)
            msFinalName = Value
        End Set
    End Property
    Public msProbBatchError As String
    Private msBatchSpmFile As String
    Public Property sBatchSpmFile() As String
        Get
            sBatchSpmFile = msBatchSpmFile
        End Get
        Set(ByVal Value As String)
            msBatchSpmFile = Value
        End Set
    End Property
    Private msBatchStressFile As String
    Public Property sBatchStressFile() As String
        Get
            sBatchStressFile = msBatchStressFile
        End Get
        Set(ByVal Value As String)
            msBatchStressFile = Value
        End Set
    End Property

    Private msFracCGDFile As String
    Public Property sFracCGDFile() As String
        Get
            sFracCGDFile = msFracCGDFile
        End Get
        Set(ByVal Value As String)
            msFracCGDFile = Value
        End Set
    End Property

    Public mbFRead As Boolean
    Private miFracGeoOpts As Short
    Public Property iFracGeoOpts() As Short
        Get
            iFracGeoOpts = miFracGeoOpts
        End Get
        Set(ByVal Value As Short)
            miFracGeoOpts = Value
        End Set
    End Property

    'Spm version variables
    Public mfVersion As Single
    Public miMajor As Integer
    Public miMinor As Integer

    'private variables
    Public msBatchQA As String 'temporary batch file error message text
    Public mfCnt As Single 'temporary batch crack loop count 
    Private mbBchSpmFVals As Boolean 'Batch spectrum file values retrieved
    Private mlNLoops As Integer 'Number of Fracture calculation loops
    Private miEmbedFlawSpec As Short 'Storage for embedded flaw specification
    Private mfMultiExtremeTime As Single

    'Public class variables
    Public mclsCalcFtg As New clsCalcFtg
    Public miBatchRun As Short 'Flag defining if the calculations are run only once or looped through all existing conditions
    Public mclsCalcBS7910 As New clsCalcBS79102A 'Calculation object for each batch loop

    'Public instancing variables
    Private mclsRead As New clsFileIORead
    Private mclsWriteFile As New clsFileIOWriteBatch
    Public mbContinue As Boolean
    Public mlFinalPt As Long
    Public mfLine As Single
    Private threadCalcFrac As System.Threading.Thread
    Private md2cOrig As Double
    Private mbAddSpm As Boolean

#End Region

#Region " Set Batch Variables"

    ''' <summary>
    ''' Prepares all global tables for one batch line. The order matters. SetBatchCalcVars must come
    ''' first, because it sets giFracForm and msBatchStressFile, which the stress-strain check
    ''' reads. The conversion must come before the spectrum and stress setup, and the PSF originals
    ''' are taken last so they are in the same units as the values they restore. Returns False when
    ''' the stress-strain or spectrum file is rejected, and otherwise carries the result of
    ''' DefineBatchStresses.
    ''' </summary>
    Public Function SetBatchVars(ByVal fLine As Single) As Boolean

        SetBatchVars = True

        mbBatchLineImp = False
        mbBatchSpmSI = True
        mbBatchImpSpmSI = False

        'Set common calculation variables (variables that have the same values regardless of engineering or metric calculations
        SetBatchCalcVars(fLine)

        'Fracture stress strain input check 
        If giFracForm = 1 Or giFracForm = 4 Then            '0 - BS7910 ; 1 - NG 18 ; 2 - API579 ;3 - PD 6493 ; 4 - PD 6493 avanced ; 5 - PVRC AppK
            If Not ChkBatchLevelBStrainFile(fLine) Then
                SetBatchVars = False
                Exit Function
            End If
        End If

        ConvertBatchVars(fLine)

        'Batch spectrum variables
        If (gclsBatch.miBatchRun = 1 And fLine = 0) Or (gclsBatch.miBatchRun = 0) Then
            SetBatchVars = BatchSpmVars(fLine)
            If SetBatchVars = False Then Exit Function
            gfSpmFileTime = gclsFtgTab.fSpmFileTime
        Else
            gclsFtgTab.fSpmFileTime = gfSpmFileTime
        End If

        'Set stress variables
        DefineBatchStresses(SetBatchVars, fLine)

        gclsFtgTab.mfPrange = gclsFtgTab.mfSpmFilePRange

        'Set FRAC pressure safety factor variables
        gclsFracTab.fPSF_OrigYS = gclsFracTab.fYs
        gclsFracTab.fPSF_OrigYSWM = gclsFracTab.fYsWM
        gclsFracTab.dPSF_OrigCTOD = gclsFracTab.dCTOD
        gclsFracTab.dPSF_OrigCTODWM = gclsFracTab.dCTODWM

        Dim lNumPts As Integer
        Dim lPt As Integer

        ' The arrays are 1-based, and index 0 is not copied.
        lNumPts = gclsFracTab.md_aDepth.GetUpperBound(0)
        ReDim gclsFracTab.mdPSF_Origa(lNumPts)
        ReDim gclsFracTab.mdPSF_Origc(lNumPts)
        For lPt = 1 To lNumPts
            gclsFracTab.mdPSF_Origa(lPt) = gclsFracTab.md_aDepth(lPt)
            gclsFracTab.mdPSF_Origc(lPt) = gclsFracTab.md_cLength(lPt)
        Next

        gclsFracTab.fPSF_OrigMem = gclsFracTab.fMaxMembrane
        gclsFracTab.fPSF_OrigBend = gclsFracTab.fMaxBending
    End Function

    ''' <summary>
    ''' Copies every column of the batch line into both the fatigue and fracture tables, so either
    ''' calculation can start from the same input. fLine is a whole line index carried as Single.
    ''' </summary>
    Private Sub SetBatchCalcVars(ByVal fLine As Single)

        'If not reading in results from a fracture file then initialize depth array
        If Not gclsFracTab.mbFracture Then
            ' When fracture results are being read, the existing depth arrays are kept. Otherwise
            ' only the initial flaw slot (1) is kept.
            ReDim gclsFtgTab.md_aDepth(1), gclsFtgTab.md_cLength(1)
        End If
        Dim lLine As Integer
        lLine = CInt(fLine)
        gclsFtgTab.fSpmFileTime = 0

        'Analysis name 
        msFinalName = gutBatch(lLine).sAnalysisName
        sFinalName = gutBatch(lLine).sAnalysisName
        ' Set on the global instance as well, which later code reads through gclsBatch.
        gclsBatch.sFinalName = gutBatch(lLine).sAnalysisName

        mbBchSpmFVals = False

        '(Not varying values as a function of input: optional variables)
        SetBatchFormAndUnits(fLine)

        '(Varying values as a function of input: discrete spectrum variables)
        gclsFtgTab.iSectionType = gutBatch(lLine).iSectionType 'and by the discrete stress calc option change
        gclsFtgTab.iFlawType = gutBatch(lLine).iFlawType 'also defined in the spectrum file and also changed if an embedded flaw changes to a surface

        ' Records the specified flaw type before growth can change it. BatchSpecEmbed compares
        ' against it.
        miEmbedFlawSpec = gclsFtgTab.iFlawType

        gclsFtgTab.iFlawOrientation = gutBatch(lLine).iOrientationType
        gclsFtgTab.iFlawLocation = gutBatch(lLine).iLocation

        'Fracture section type and CS loadidng
        gclsFracTab.iSectionType = gutBatch(lLine).iSectionType 'and by the discrete stress calc option change

        gclsFracTab.iFlawType = gutBatch(lLine).iFlawType 'also defined in the spectrum file and also changed if an embedded flaw changes to a surface
        miEmbedFlawSpec = gclsFracTab.iFlawType
        gclsFracTab.iFlawOrientation = gutBatch(lLine).iOrientationType
        gclsFracTab.iFlawLocation = gutBatch(lLine).iLocation

        'If applied K solution scale K value (from KI to K) if gas 
        If gutBatch(lLine).iFormulation = 6 Then '5 - Applied K solution
            gclsFracTab.iSectionType = 1
            gclsFracTab.iFlawOrientation = 2
            gclsFracTab.iFlawLocation = 2

            If gutBatch(lLine).iRelativeOrient = 1 Then
                gclsFracTab.bGas = True
            Else
                gclsFracTab.bGas = False
            End If
        Else
            If gutBatch(lLine).iRelativeOrient = 2 Then
                gclsFracTab.bParallel = False
            Else
                gclsFracTab.bParallel = True
            End If
        End If

        'Set the weld toe value 
        If miBatchRun = 1 Then
            If gclsFtgTab.iFlawLocation = 3 Then 'weld toe
                gclsFtgTab.bWeldToeSCF = True
                gclsFracTab.bWeldToeSCF = True
            Else
                gclsFtgTab.bWeldToeSCF = False
                gclsFracTab.bWeldToeSCF = False
            End If

            If gclsFracTab.iFlawLocation = 3 Then 'weld toe
                gclsFracTab.bWeldToeSCF = True
            Else
                gclsFracTab.bWeldToeSCF = False
            End If
        End If

        'Crack Solution and Loading - Formulation
        gclsFtgTab.iCSLoading = gutBatch(lLine).iCSLoadType
        gclsFtgTab.iCSINOUT = gutBatch(lLine).iCSInOut

        'Flaw geometry - initial flaw
        gclsFtgTab.md_aDepth(1) = gutBatch(lLine).fDepth
        gclsFtgTab.md_cLength(1) = gutBatch(lLine).fLength

        gclsFracTab.iCSLoading = gutBatch(lLine).iCSLoadType
        gclsFracTab.iCSINOUT = gutBatch(lLine).iCSInOut
        gclsFracTab.md_aDepth(1) = gutBatch(lLine).fDepth
        gclsFracTab.md_cLength(1) = gutBatch(lLine).fLength

        'Cross-Section dimensions 
        gclsFtgTab.fPipeDForm = gutBatch(lLine).fDiameter
        gclsFtgTab.fPlateWidthForm = gutBatch(lLine).fPlateWidth
        gclsFtgTab.fWallThickForm = gutBatch(lLine).fThickness
        gclsFtgTab.f_Geo_L_p_Form = gutBatch(lLine).fFlawDepth 'tensile load perpendicular to the crack growth direction

        gclsFtgTab.fFlawDepthLp = gutBatch(lLine).fFlawDepth
        gclsFracTab.fFlawDepthLp = gutBatch(lLine).fFlawDepth

        gclsFracTab.fPipeDForm = gutBatch(lLine).fDiameter
        gclsFracTab.fPlateWidthForm = gutBatch(lLine).fPlateWidth
        gclsFracTab.fWallThickForm = gutBatch(lLine).fThickness
        gclsFracTab.f_Geo_L_p_Form = gutBatch(lLine).fFlawDepth 'tensile load perpendicular to the crack growth direction

        'Flaw geometry
        gclsFtgTab.f_a_depth = gutBatch(lLine).fDepth 'copy only, used for load shedding
        gclsFtgTab.f_c_length = gutBatch(lLine).fLength

        ' Batch types 3 and 4 do not read the flaw size, so depth and length both start at one
        ' tenth of the thickness. For example, t = 25 gives 2.5.
        If frmBatch.cboBatchType.SelectedIndex = 4 Or frmBatch.cboBatchType.SelectedIndex = 3 Then 'Do not read in flaw information 
            gclsFracTab.md_aDepth(1) = 0.1 * gutBatch(lLine).fThickness
            gclsFracTab.md_cLength(1) = 0.1 * gutBatch(lLine).fThickness

            If gutBatch(lLine).iUnits = 1 Then
                gclsFracTab.sUnits = "MPa"
            Else
                gclsFracTab.sUnits = "psi"
            End If
        End If

        'Material Specifications 
        gclsFtgTab.sMtlName = gutBatch(lLine).sMatName
        gclsFtgTab.fYs = gutBatch(lLine).fYS

        gclsFtgTab.f_MtlC = gutBatch(lLine).dCbatch
        gclsFtgTab.f_Mtlm = gutBatch(lLine).dm

        gclsFracTab.sMtlName = gutBatch(lLine).sMatName
        gclsFracTab.fYs = gutBatch(lLine).fYS

        ' If a second slope, second exponent or transition is zero, or both segments are equal,
        ' the growth law is single segment, with C2 and m2 equal to C and m.
        If gutBatch(lLine).dC2batch = 0 Or gutBatch(lLine).dm2 = 0 Or gutBatch(lLine).dDeltaK = 0 _
           Or (gutBatch(lLine).dCbatch = gutBatch(lLine).dC2batch And gutBatch(lLine).dm = gutBatch(lLine).dm2) Then
            gclsFtgTab.f_MtlC2 = gclsFtgTab.f_MtlC
            gclsFtgTab.f_Mtlm2 = gclsFtgTab.f_Mtlm
            gclsFtgTab.fDeltaKTrans = 2000
            gclsFtgTab.bMtlLinear = True
        Else
            gclsFtgTab.f_MtlC2 = gutBatch(lLine).dC2batch
            gclsFtgTab.f_Mtlm2 = gutBatch(lLine).dm2
            gclsFtgTab.fDeltaKTrans = gutBatch(lLine).dDeltaK
            gclsFtgTab.bMtlLinear = False
        End If

        gclsFtgTab.fUTS = gutBatch(lLine).fUTS
        gclsFracTab.fUTS = gutBatch(lLine).fUTS
        gclsFtgTab.dCTOD = System.Math.Round(gutBatch(lLine).fCTOD, 5)
        gclsFracTab.dCTOD = System.Math.Round(gutBatch(lLine).fCTOD, 5)
        gclsFtgTab.fYoungMod = gutBatch(lLine).fE
        gclsFracTab.fYoungMod = gutBatch(lLine).fE
        gclsFtgTab.fPoisson = gutBatch(lLine).fPoisson
        gclsFracTab.fPoisson = gutBatch(lLine).fPoisson
        gclsFracTab.fCVN = gutBatch(lLine).fCVN
        gclsFracTab.fCVNArea = gutBatch(lLine).fCVNArea

        gclsFtgTab.sMtlNameWM = gutBatch(lLine).sMatNameWM
        gclsFracTab.sMtlNameWM = gutBatch(lLine).sMatNameWM
        gclsFtgTab.fYsWM = gutBatch(lLine).fYSWM
        gclsFracTab.fYsWM = gutBatch(lLine).fYSWM
        gclsFtgTab.fUTSWM = gutBatch(lLine).fUTSWM
        gclsFracTab.fUTSWM = gutBatch(lLine).fUTSWM
        gclsFracTab.dCTODWM = gutBatch(lLine).fCTODWM

        'SPMFileDefined
        sBatchSpmFile = gutBatch(lLine).sSpmFile
        gclsFtgTab.fMaxPressureForm = gutBatch(lLine).fPriMem
        gclsFracTab.fMaxPressureForm = gutBatch(lLine).fPriMem

        'Stress strain curve output file
        sBatchStressFile = gutBatch(lLine).sStressStrainFile

        SetFormVals(fLine)

        'Determine minimum Yield and Tensile strengths from the parent and weld material used in the calculations
        If gclsFtgTab.iFlawLocation > 1 Then
            If gclsFtgTab.fYsWM < gclsFtgTab.fYs Then
                gclsFtgTab.fMinYs = gclsFtgTab.fYsWM
            Else
                gclsFtgTab.fMinYs = gclsFtgTab.fYs
            End If

            gclsFracTab.fMinYs = gclsFtgTab.fMinYs

            If gclsFracTab.fUTSWM < gclsFracTab.fUTS Then
                gclsFracTab.fMinUTS = gclsFtgTab.fUTSWM
            Else
                gclsFracTab.fMinUTS = gclsFtgTab.fUTS
            End If

        Else
            gclsFtgTab.fMinYs = gclsFtgTab.fYs
            gclsFracTab.fMinYs = gclsFtgTab.fYs
            gclsFracTab.fMinUTS = gclsFracTab.fUTS
        End If

        ' For a plate surface flaw, a length exactly equal to the plate width means a full-width
        ' flaw. This is an exact test on the entered values.
        If gclsFtgTab.iSectionType = 2 And gclsFtgTab.iFlawType = 1 Then
            If gclsFtgTab.fPlateWidthForm = gclsFtgTab.md_cLength(1) Then
                gclsFtgTab.iFlawLen = 2 'full plate width surface flaw
            Else
                gclsFtgTab.iFlawLen = 1 'flaw is small that it does not extend across the plate width
            End If

            If gclsFracTab.fPlateWidthForm = gclsFracTab.md_cLength(1) Then
                gclsFracTab.iFlawLen = 2 'full plate width surface flaw
            Else
                gclsFracTab.iFlawLen = 1 'flaw is small that it does not extend across the plate width
            End If
        Else
            gclsFtgTab.iFlawLen = 1
            gclsFracTab.iFlawLen = 1
        End If

        SetBatchStress(fLine)

        'Test criteria
        gclsFtgTab.fGeoLimit = gutBatch(lLine).fGeoLmt / 100
        gclsFtgTab.fTimeLimit = gutBatch(lLine).fTimeLmt

        SetBatchOpts(fLine)
    End Sub

    ''' <summary>
    ''' Maps iFormulation to giFracForm. Value 7, or any value not listed, leaves giFracForm
    ''' unchanged, and units other than 1 or 2 leave the unit settings unchanged. The unit
    ''' conversion call must follow the assignment of iFTGUnits.
    ''' </summary>
    Private Sub SetBatchFormAndUnits(ByRef fLine As Single)

        'Flaw geometry equations 
        If gutBatch(CInt(fLine)).iFormulation = 1 Then
            giFracForm = 0          'BS7910
        ElseIf gutBatch(CInt(fLine)).iFormulation = 2 Then
            giFracForm = 1          'NG18
        ElseIf gutBatch(CInt(fLine)).iFormulation = 3 Then 'API
            giFracForm = 2
            gclsFracTab.mbIsModLnSec = False
        ElseIf gutBatch(CInt(fLine)).iFormulation = 4 Then
            giFracForm = 3          'PD 6493
        ElseIf gutBatch(CInt(fLine)).iFormulation = 5 Then
            giFracForm = 4          'PD 6493 advanced
        ElseIf gutBatch(CInt(fLine)).iFormulation = 6 Then
            giFracForm = 5          'PVRC AppK
        ElseIf gutBatch(CInt(fLine)).iFormulation = 8 Then      'Mod API
            giFracForm = 6
            gclsFracTab.mbIsModLnSec = True
        End If

        If gutBatch(CInt(fLine)).iUnits = 1 Then 'SI
            gclsFtgTab.sUnits = "MPa"
            gclsFracTab.sUnits = "MPa"
            gclsFtgTab.iFTGUnits = 0
            gclsFracTab.iFRACUnits = 0
            mbBatchLineImp = False
        ElseIf gutBatch(CInt(fLine)).iUnits = 2 Then
            gclsFtgTab.sUnits = "psi"
            gclsFracTab.sUnits = "psi"
            gclsFtgTab.iFTGUnits = 1
            gclsFracTab.iFRACUnits = 1
            mbBatchLineImp = True
        End If

        SetUnitConversionsVars(gclsFtgTab.iFTGUnits)

    End Sub

    Private Sub SetFormVals(ByVal fLine As Single)
        'Flaw geometry
        gclsFtgTab.f_aDepthForm = gutBatch(CInt(fLine)).fDepth
        gclsFtgTab.f_cLengthForm = gutBatch(CInt(fLine)).fLength         'Variable used for R37 and R49 
        gclsFracTab.f_aDepthForm = gutBatch(CInt(fLine)).fDepth
        gclsFracTab.f_cLengthForm = gutBatch(CInt(fLine)).fLength

        'FTG SecondMem & SecondBend read in 
        gclsFracTab.f2ndMemFrm = gutBatch(CInt(fLine)).fSecMem
        gclsFracTab.f2ndBendFrm = gutBatch(CInt(fLine)).fSecBend

        'Multi-extreme loading
        gclsFtgTab.fExtremePrangeForm = gutBatch(CInt(fLine)).fExPrange

        'Test criteria
        gclsFtgTab.fGeoLimit_Form = gutBatch(CInt(fLine)).fGeoLmt
        gclsFtgTab.fTimeLimit_Form = gutBatch(CInt(fLine)).fTimeLmt

        'Flaw geometry
        gclsFracTab.f_aFracFrm = gutBatch(CInt(fLine)).fDepth
        gclsFracTab.f_cFracFrm = gutBatch(CInt(fLine)).fLength

        'FRAC Maximum Membrane & Bending Stress
        gclsFracTab.fMaxMemFrm = gutBatch(CInt(fLine)).fPriMem
        gclsFracTab.fMaxBendFrm = gutBatch(CInt(fLine)).fPriBend
        gclsFracTab.fMaxMemFrm2 = gutBatch(CInt(fLine)).fPriMem
        gclsFracTab.fMaxBendFrm2 = gutBatch(CInt(fLine)).fPriBend
        gclsFracTab.fMechMemFrm = gutBatch(CInt(fLine)).fMaxMemMech
        gclsFracTab.fMechBendFrm = gutBatch(CInt(fLine)).fMaxBendMech

    End Sub

    ''' <summary>
    ''' Copies the stress columns. iDKThresh 0 means no threshold. 1 means a manual threshold taken
    ''' from the mean stress column. 2 means a calculated threshold using the secondary stresses.
    ''' </summary>
    Private Sub SetBatchStress(ByVal fLine As Single)
        'Discrete Stress
        gclsFtgTab.fMembraneFunc = gutBatch(CInt(fLine)).fMemTF
        gclsFtgTab.fBendingFunc = gutBatch(CInt(fLine)).fBendTF
        gclsFtgTab.fMeanMembrane = gutBatch(CInt(fLine)).fMeanStress 'Membrane stress
        gclsFtgTab.fMaxMembrane = gutBatch(CInt(fLine)).fPriMem '   Maximum Membrane stress
        gclsFtgTab.fMaxBending = gutBatch(CInt(fLine)).fPriBend 'Maximum Bending stress
        gclsFtgTab.fSecondMem = gutBatch(CInt(fLine)).fSecMem 'secondary membrane stress
        gclsFtgTab.fSecondBend = gutBatch(CInt(fLine)).fSecBend 'secondary bending stress
        mfMultiExtremeTime = gutBatch(CInt(fLine)).fExTime 'MULTI_EXTREME
        gclsFtgTab.fExtremeTime = gutBatch(CInt(fLine)).fExTime 'MULTI_EXTREME
        gclsFtgTab.fExtremePrangeForm = gutBatch(CInt(fLine)).fExPrange 'MULTI_EXTREME
        gclsFtgTab.fExtremeFreq = gutBatch(CInt(fLine)).fExFreq 'MULTI_EXTREME

        'FRAC - Maximum Membrane & Bending Stress - priamry load
        gclsFracTab.fMaxMembrane = gutBatch(CInt(fLine)).fPriMem
        gclsFracTab.fMaxBending = gutBatch(CInt(fLine)).fPriBend
        gclsFracTab.fSecondMem = gutBatch(CInt(fLine)).fSecMem
        gclsFracTab.fSecondBend = gutBatch(CInt(fLine)).fSecBend
        gclsFracTab.fMaxMembrane2 = gutBatch(CInt(fLine)).fMaxMemMech
        gclsFracTab.fMaxBending2 = gutBatch(CInt(fLine)).fMaxBendMech
        mfMultiExtremeTime = gutBatch(CInt(fLine)).fExTime

        If gutBatch(CInt(fLine)).iDKThresh = 0 Then
            gclsFtgTab.iChkDK = 0
        Else
            gclsFtgTab.iChkDK = 1 'DK Modified
            If gutBatch(CInt(fLine)).iDKThresh = 1 Then
                gclsFtgTab.iThreshCalc = 0
                gclsFtgTab.fManualThresh = gutBatch(CInt(fLine)).fMeanStress
            Else
                gclsFtgTab.iThreshCalc = 1
            End If
        End If


        If gutBatch(CInt(fLine)).iFtgRetard = 0 Then
            gclsFtgTab.bRetard = False 'no retardation
        Else
            gclsFtgTab.bRetard = True 'retardation is used
            gclsFtgTab.fRtdMnMem = gutBatch(CInt(fLine)).fRtdMeanMem
            gclsFtgTab.fRtdMnBend = gutBatch(CInt(fLine)).fRtdMeanBend
            gclsFtgTab.iRtdApply = CType(gutBatch(CInt(fLine)).iRtdLdEvent, Short)
            gclsFtgTab.fRtdParam = gutBatch(CInt(fLine)).fRtdParam
        End If

        If gutBatch(CInt(fLine)).iDKThresh = 2 Then
            'If DK running under a secondary loading condition
            gclsFtgTab.fFtg2ndMem = gutBatch(CInt(fLine)).fSecMem 'DK Secondary
            gclsFtgTab.fFtg2ndBend = gutBatch(CInt(fLine)).fSecBend
            gclsFtgTab.fMeanBending = 0

        End If

        'if secondary membrane stresses are not used then zero them out
        If gclsBatch.iBatchSelect <> 1 And gclsBatch.iBatchSelect <> 3 And gclsBatch.iBatchSelect <> 4 Then
            If gutBatch(CInt(fLine)).iDKThresh = 0 Then
                gclsFtgTab.fSecondMem = 0
                gclsFtgTab.fSecondBend = 0
                gclsFracTab.fSecondMem = 0
                gclsFracTab.fSecondBend = 0
                gclsFtgTab.fFtg2ndMem = 0
                gclsFtgTab.fFtg2ndBend = 0
            End If
        End If

        gclsFtgTab.fMaxMembrane2 = gutBatch(CInt(fLine)).fMaxMemMech
        gclsFtgTab.fMaxBending2 = gutBatch(CInt(fLine)).fMaxBendMech

        'Calculate the Stress intensity for NG-18 when directly input
        If giFracForm = 5 Then          'PVRC
            ' The applied-K stress is 1.5 * Pm + Pb. For example, 100 and 20 give 170. It is
            ' computed before zero stresses are replaced by -1, so the replacement does not change
            ' it.
            gclsFracTab.fStressAppK = 1.5 * gclsFracTab.fMaxMembrane + gclsFracTab.fMaxBending
            If gclsFracTab.fMaxMembrane = 0 Then gclsFracTab.fMaxMembrane = -1
            If gclsFracTab.fMaxBending = 0 Then gclsFracTab.fMaxBending = -1
        End If


        'Include Stress concentration factors
        If gutBatch(CInt(fLine)).iSCF = 0 Then
            gclsFtgTab.bFtgSCF = False
        Else
            gclsFtgTab.bFtgSCF = True
        End If

        If gutBatch(CInt(fLine)).iSCF = 0 Then
            gclsFracTab.bFracSCF = False
        Else
            gclsFracTab.bFracSCF = True
        End If

    End Sub

    ''' <summary>
    ''' Partial safety factors apply only to BS7910 (0) and PD 6493 (3). The fPSFy column feeds the
    ''' yield factor for BS7910 and the fPSFc factor for PD 6493. Negative entries become 1. If all
    ''' factors are 1, bPSF is False and no factoring is done.
    ''' </summary>
    Private Sub SetBatchOpts(ByVal fLine As Single)
        If giFracForm = 0 Or giFracForm = 3 Then
            gclsFracTab.fPSFa = gutBatch(CInt(fLine)).fPSFa
            If giFracForm = 0 Then
                gclsFracTab.fPSFYs = gutBatch(CInt(fLine)).fPSFy
                If gclsFracTab.fPSFYs < 0 Then gclsFracTab.fPSFYs = 1

            Else
                gclsFracTab.fPSFc = gutBatch(CInt(fLine)).fPSFy
                If gclsFracTab.fPSFc < 0 Then gclsFracTab.fPSFc = 1
            End If
            gclsFracTab.fPSFCTOD = gutBatch(CInt(fLine)).fPSFd
            gclsFracTab.fPSFStress = gutBatch(CInt(fLine)).fPSFs

            If gclsFracTab.fPSFa < 0 Then gclsFracTab.fPSFa = 1
            If gclsFracTab.fPSFCTOD < 0 Then gclsFracTab.fPSFCTOD = 1
            If gclsFracTab.fPSFStress < 0 Then gclsFracTab.fPSFStress = 1

            If (giFracForm = 0) And (gclsFracTab.fPSFa = 1 And gclsFracTab.fPSFYs = 1 And gclsFracTab.fPSFCTOD = 1 And gclsFracTab.fPSFStress = 1) _
               Or (giFracForm = 3) And (gclsFracTab.fPSFa = 1 And gclsFracTab.fPSFc = 1 And gclsFracTab.fPSFCTOD = 1 And gclsFracTab.fPSFStress = 1) Then
                gclsFracTab.bPSF = False
            Else
                gclsFracTab.bPSF = True
            End If
        Else
            gclsFracTab.bPSF = False
        End If

        ' Leak-before-break is only used for BS7910 or NG18 on pipe sections.
        If gutBatch(CInt(fLine)).iLBB = 1 And ((giFracForm = 0 Or giFracForm = 1) And gclsFracTab.iSectionType = 1) Then
            gclsFracTab.bLBB = True
        Else
            gclsFracTab.bLBB = False
        End If

        'If fracture only and load shedding being used for this part then do not read in spm options
        If gclsBatch.iBatchSelect = 0 Or gclsBatch.iBatchSelect = 2 Then
            gclsFtgTab.bFtgRdmSpm = (gutBatch(CInt(fLine)).iSpmRandom <> 0)

            ' Multi-extreme loading needs a positive frequency, range and time. Any zero or
            ' negative value disables it.
            If gutBatch(CInt(fLine)).fExFreq <= 0 Or gutBatch(CInt(fLine)).fExPrange <= 0 Or gutBatch(CInt(fLine)).fExTime <= 0 Then 'If the multi-extreme variables are undefined then multi-extreme loading is not used
                gclsFtgTab.bExtremeLd = False
            Else
                gclsFtgTab.bExtremeLd = True
                gclsFtgTab.fExtremeFreq = gutBatch(CInt(fLine)).fExFreq
                gclsFtgTab.fExtremePrangeForm = gutBatch(CInt(fLine)).fExPrange
                gclsFtgTab.fExtremeTime = gutBatch(CInt(fLine)).fExTime
            End If

            If gutBatch(CInt(fLine)).iFtgRetard = 0 Then
                gclsFtgTab.bRetard = False 'no retardation
            Else
                gclsFtgTab.bRetard = True 'retardation is used
                gclsFtgTab.fRtdMnMem = gutBatch(CInt(fLine)).fRtdMeanMem
                gclsFtgTab.fRtdMnBend = gutBatch(CInt(fLine)).fRtdMeanBend
                gclsFtgTab.iRtdApply = CType(gutBatch(CInt(fLine)).iRtdLdEvent, Short)
                gclsFtgTab.fRtdParam = gutBatch(CInt(fLine)).fRtdParam
            End If
        Else
            gclsFtgTab.bFtgRdmSpm = False
            gclsFtgTab.bExtremeLd = False
            gclsFtgTab.bRetard = False
        End If
    End Sub

    ''' <summary>
    ''' Reads yield and tensile strength from the stress-strain file into the fracture table. Both
    ''' are rounded to whole units and written back to the batch line. Weld lines (location 2) copy
    ''' them to the weld metal. Yield outside 65 to 2000 MPa, or 10000 to 300000 psi, is rejected.
    ''' Any failure returns False and disables Execute.
    ''' </summary>
    Private Function ChkBatchLevelBStrainFile(ByRef fLine As Single) As Boolean

        Dim bOKToContinue As Boolean
        Dim sMsg As String
        ChkBatchLevelBStrainFile = True

        'Batch line check for invalid stress strain file 
        If My.Computer.FileSystem.FileExists(msBatchStressFile) Then
            Dim sUnits As String
            Dim oClsCalcBS79102B As New clsCalcBS79102B
            'Read Stress-Strain file
            bOKToContinue = oClsCalcBS79102B.GetStrainMtls(msBatchStressFile, gclsFracTab.fYs, gclsFracTab.fUTS, gclsFracTab.fYoungMod, _
                gclsFracTab.lUTSCnt, gclsFracTab.mfTStress, gclsFracTab.mfTStrain)
            If Not bOKToContinue Then
                ChkBatchLevelBStrainFile = False
            Else
                Dim fLnCnt As Integer

                fLnCnt = CInt(fLine)
                gclsFracTab.fYs = System.Math.Round(gclsFracTab.fYs)
                gclsFracTab.fUTS = System.Math.Round(gclsFracTab.fUTS)
                gutBatch(fLnCnt).fYS = System.Math.Round(gclsFracTab.fYs)
                gutBatch(fLnCnt).fUTS = System.Math.Round(gclsFracTab.fUTS)

                If gclsFracTab.iFlawLocation = 2 Then 'weld
                    gclsFracTab.fYsWM = gclsFracTab.fYs
                    gclsFracTab.fUTSWM = gclsFracTab.fUTS
                    gutBatch(fLnCnt).fYSWM = System.Math.Round(gclsFracTab.fYsWM)
                    gutBatch(fLnCnt).fUTSWM = System.Math.Round(gclsFracTab.fUTSWM)

                End If
                'Ensure material specification variable are within a realistic value
                If (gclsFracTab.iUnitsFrac = 0 And (gclsFracTab.fYs < 65 Or gclsFracTab.fYs > 2000)) _
                             Or (gclsFracTab.iUnitsFrac = 1 And (gclsFracTab.fYs < 10000 Or gclsFracTab.fYs > 300000)) Then

                    If gclsFracTab.iUnitsFrac = 0 Then
                        sUnits = " MPa"
                    Else
                        sUnits = " psi"
                    End If

                    sMsg = "The strength values extracted from the stress-strain file are: " _
                                + vbCrLf + "    Yield Strength   = " + CStr(System.Math.Round(gclsFracTab.fYs)) + sUnits _
                                + vbCrLf + "    Tensile Strength = " + CStr(System.Math.Round(gclsFracTab.fUTS)) + sUnits _
                                + vbCrLf + vbCrLf + "These are considered out of range. Verify the Stress-strain data and/or file units."

                    MessageBox.Show(sMsg, "Error in Material Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    frmBatch.cmdExecute.Enabled = False
                    ChkBatchLevelBStrainFile = False
                End If
            End If
            oClsCalcBS79102B.Dispose()
            oClsCalcBS79102B = Nothing
        Else
            'Read Stress-Strain file
            sMsg = "Invalid path or file name: " + vbCr + vbCr + msBatchStressFile + vbCr + vbCr + "Verify selected Stress-strain file."
            MessageBox.Show(sMsg, "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
            frmBatch.cmdExecute.Enabled = False
            ChkBatchLevelBStrainFile = False
        End If

    End Function

#End Region

#Region "Convert Batch Variables"

    ''' <summary>
    ''' Converts the flaw geometry for this line and records the entered length first. md2cOrig
    ''' keeps 2c before any halving or unit change, and BatchSetCSOpts uses it later.
    ''' </summary>
    Public Sub ConvertBatchVars(ByVal fLine As Single)
        'Convert the flaw variables to necessary units
        md2cOrig = gclsFtgTab.md_cLength(1)

        Dim lLine As Integer = CInt(fLine)
        ' The first group covers imperial lines whose calculation runs in mm. The second covers
        ' metric lines under the API or Mod API formulations (3, 8), or critical-depth runs (4),
        ' which work in inches. The third group only halves the length, with no unit change.
        If (gclsBatch.iBatchSelect = 0 And gutBatch(lLine).iUnits = 2) _
                Or ((gclsBatch.iBatchSelect = 1 Or gclsBatch.iBatchSelect = 3) And (gutBatch(CInt(fLine)).iFormulation <> 3 And gutBatch(CInt(fLine)).iFormulation <> 8) And gutBatch(lLine).iUnits = 2) _
                Or (gclsBatch.iBatchSelect = 2 And (gutBatch(CInt(fLine)).iFormulation <> 3 And gutBatch(CInt(fLine)).iFormulation <> 8) And gutBatch(lLine).iUnits = 2) _
                Or (gclsBatch.iBatchSelect = 2 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) And gutBatch(lLine).iUnits = 2) Then

            ' ConvertBatchFlaw divides by its factor, so passing 1 / IN_MM multiplies by IN_MM.
            ConvertBatchFlaw(1 / IN_MM, 2) 'Convert inches to mm

        ElseIf (gclsBatch.iBatchSelect = 1 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) And gutBatch(lLine).iUnits = 1) _
               Or (gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation <> 3 And gutBatch(CInt(fLine)).iFormulation <> 8) And gutBatch(lLine).iUnits = 1) _
               Or (gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) And gutBatch(lLine).iUnits = 1) Then

            ConvertBatchFlaw(IN_MM, 2) 'Convert mm to inches

        ElseIf (gclsBatch.iBatchSelect = 1 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) And gutBatch(lLine).iUnits = 2) _
                Or (gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) And gutBatch(lLine).iUnits = 2) _
                Or (gclsBatch.iBatchSelect = 1 And gutBatch(CInt(fLine)).iFormulation = 6 And gutBatch(lLine).iUnits = 1) Then

            ' A factor of 1 leaves units unchanged and only halves the length. For example, 2c =
            ' 50 becomes c = 25.
            ConvertBatchFlaw(1, 2)              ' '2 - flaw length

        End If

        'Pass crack growth threshold to the fracture program 
        If (gclsBatch.iBatchSelect = 1 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8)) Or (gclsBatch.iBatchSelect = 4) Then
            gclsFracTab.fFlowStress = gclsFracTab.fYs * gfDispToIMPStress + 10000          ' 10 ksi added to take into account crack tip not necessarily being pure uniaxial yield 
        End If

    End Sub

    ''' <summary>
    ''' Divides the flaw sizes in both tables by fConvFact. Lengths, and embedded depths, are also
    ''' divided by i2cDivide, so 2 turns full sizes (2c, 2a) into half sizes and 1 leaves them
    ''' whole. Side-groove lengths are never halved. Arrays are 1-based, and index 0 is not touched.
    ''' </summary>
    Public Sub ConvertBatchFlaw(ByVal fConvFact As Single, ByVal i2cDivide As Short)
        'This subroutine converts the flaw units and results to either mm or inches as defined by the first batch line
        'i2cDivide = 1 for depth and 2 for length

        'Convert the batch analysis geometry information to engineering or metric units 
        Dim mf_KIIntenseRes(,), mfRightBendRes(,) As Single
        Dim f_LeftMemRes(), f_LeftBendRes() As Single
        Dim i, U As Integer

        ' The K results are changed on copies and assigned back at the end.
        mf_KIIntenseRes = CType(gclsFtgTab.mf_KIIntenseRes.Clone, Single(,))
        mfRightBendRes = CType(gclsFracTab.mf_KIIntenseRes.Clone, Single(,))

        U = gclsFtgTab.md_aDepth.GetUpperBound(0)

        'Set frac variables to previously assigned values
        If (gclsBatch.iBatchSelect = 0 Or gclsBatch.iBatchSelect = 2) And U > 3 Then
            ReDim gclsFracTab.md_cLength(U), gclsFracTab.md_aDepth(U)
            gclsFracTab.md_cLength = CType(gclsFtgTab.md_cLength.Clone, Double())
            gclsFracTab.md_aDepth = CType(gclsFtgTab.md_aDepth.Clone, Double())
        End If

        'Conversion factors
        If gclsFtgTab.iFlawType = 1 Then         'Surface flaw
            For i = 1 To U
                gclsFtgTab.md_aDepth(i) = gclsFtgTab.md_aDepth(i) / fConvFact
                gclsFtgTab.md_cLength(i) = (gclsFtgTab.md_cLength(i) / i2cDivide) / fConvFact
                gclsFracTab.md_aDepth(i) = gclsFracTab.md_aDepth(i) / fConvFact
                gclsFracTab.md_cLength(i) = (gclsFracTab.md_cLength(i) / i2cDivide) / fConvFact
            Next

            gclsFtgTab.fFlawDepthLp = gclsFtgTab.fFlawDepthLp / fConvFact
            gclsFracTab.fFlawDepthLp = gclsFracTab.fFlawDepthLp / fConvFact
        ElseIf gclsFtgTab.iFlawType = 2 Then    'Through-thickness
            For i = 1 To U
                gclsFtgTab.md_cLength(i) = (gclsFtgTab.md_cLength(i) / i2cDivide) / fConvFact
                gclsFracTab.md_cLength(i) = (gclsFracTab.md_cLength(i) / i2cDivide) / fConvFact
            Next

        ElseIf gclsFtgTab.iFlawType = 3 Then   'Embedded ellipse
            For i = 1 To U
                gclsFtgTab.md_aDepth(i) = (gclsFtgTab.md_aDepth(i) / i2cDivide) / fConvFact
                gclsFtgTab.md_cLength(i) = (gclsFtgTab.md_cLength(i) / i2cDivide) / fConvFact
                gclsFracTab.md_aDepth(i) = (gclsFracTab.md_aDepth(i) / i2cDivide) / fConvFact
                gclsFracTab.md_cLength(i) = (gclsFracTab.md_cLength(i) / i2cDivide) / fConvFact
            Next
            gclsFtgTab.fFlawDepthLp = gclsFtgTab.fFlawDepthLp / fConvFact
            gclsFracTab.fFlawDepthLp = gclsFracTab.fFlawDepthLp / fConvFact
            ' teff = 2 * (a + Lp) and a/teff use the already converted values. For example, a = 2
            ' and Lp = 5 give teff = 14 and a/teff = 0.143.
            gclsFtgTab.f_teff = 2 * (gclsFtgTab.md_aDepth(1) + gclsFtgTab.fFlawDepthLp)
            gclsFracTab.f_teff = gclsFtgTab.f_teff
            gclsFracTab.f_ateff = gclsFtgTab.md_aDepth(1) / gclsFtgTab.f_teff
        ElseIf gclsFtgTab.iFlawType = 4 Then 'Side Groove
            For i = 1 To U
                gclsFtgTab.md_cLength(i) = gclsFtgTab.md_cLength(i) / fConvFact 'convert inches to mm
                gclsFracTab.md_cLength(i) = gclsFracTab.md_cLength(i) / fConvFact 'convert inches to mm
            Next
        End If

        'conversions for other variables
        mf_KIIntenseRes(1, 1) = CType(mf_KIIntenseRes(1, 1) / PSI_MPA / CDbl(IN_MM) ^ 0.5, Single)
        mf_KIIntenseRes(1, 2) = CType(mf_KIIntenseRes(1, 2) / PSI_MPA / CDbl(IN_MM) ^ 0.5, Single)
        mfRightBendRes(1, 1) = CType(mfRightBendRes(1, 1) / PSI_MPA / CDbl(IN_MM) ^ 0.5, Single)
        mfRightBendRes(1, 2) = CType(mfRightBendRes(1, 2) / PSI_MPA / CDbl(IN_MM) ^ 0.5, Single)

        ' The SIF arrays are only rescaled when growth has produced more than the initial nodes.
        If U > 2 Then
            'Right and Left Membrane and bending Results
            ReDim f_LeftMemRes(U), f_LeftBendRes(U)
            For i = 1 To U - 1
                f_LeftMemRes(i) = CType(gclsFtgTab.mfSIFArr(1, i) * 28.7782, Single)
                f_LeftBendRes(i) = CType(gclsFtgTab.mfSIFArr(2, i) * 28.7782, Single)
            Next

            For i = 1 To U - 1
                gclsFtgTab.mfSIFArr(1, i) = f_LeftMemRes(i)
                gclsFtgTab.mfSIFArr(2, i) = f_LeftBendRes(i)
            Next
        End If

        gclsFtgTab.mf_KIIntenseRes = mf_KIIntenseRes
        gclsFracTab.mf_KIIntenseRes = mfRightBendRes

    End Sub

#End Region

#Region "Set BatchStresses"

    ''' <summary>
    ''' Reads the spectrum unless the run needs none: fracture-only runs, combined runs that read
    ''' fracture results and already have a membrane stress, and batch types 3 and 4. On a missing
    ''' file or a pressure spectrum on a plate, it returns False and disables Execute.
    ''' </summary>
    Private Function BatchSpmVars(ByVal fLine As Single) As Boolean

        gclsReportTab.bRptReadSpm = False

        'Load if not fracture only calculation
        If (gclsBatch.iBatchSelect = 1 Or (gclsBatch.iBatchSelect = 2 And gclsFracTab.mbFracture _
                And gclsFracTab.fMaxMembrane <> 0) Or frmBatch.cboBatchType.SelectedIndex = 4) _
                Or frmBatch.cboBatchType.SelectedIndex = 3 Then  'Do not read in spm file
            BatchSpmVars = True
            mbBchSpmFVals = False
        ElseIf My.Computer.FileSystem.FileExists(msBatchSpmFile) Then
            mclsRead = New clsFileIORead

            BatchSpmVars = True
            If SelectSpmRoutine(msBatchSpmFile) Then
                mclsRead.OLDViewSpmReadFile(msBatchSpmFile)
            Else
                mclsRead.ReadSpmv314(msBatchSpmFile)
            End If
            'if the units are imperial then set bBatchImpSPSI to false 
            If LCase(gclsFtgTab.sSpmFileUnits) = "psi" Or LCase(gclsFtgTab.sSpmFileUnits) = "lbf" Or LCase(gclsFtgTab.sSpmFileUnits) = "lbf-in" Then ' N (newton) is no longer option 
                mbBatchSpmSI = False
            Else
                mbBatchSpmSI = True
            End If

            'set the Max Pressure value if entered as 0 in the batch file
            If gclsFtgTab.fMaxPressureForm = 0 Then
                Dim fConv As Single
                If mbBatchSpmSI And mbBatchLineImp Then
                    fConv = 1
                Else
                    fConv = CType(gfSIPressToDisp, Single)
                End If
                gclsFtgTab.fMaxPressureForm = gclsFtgTab.fSpmFileMaxP * fConv
                gutBatch(CInt(fLine)).fPriMem = gclsFtgTab.fMaxPressureForm
            End If

            gclsFtgTab.sUnits = gclsFtgTab.sSpmFileUnits
            mclsRead.Dispose()
            mclsRead = Nothing

            If gclsFtgTab.iSPMType = 0 And gclsFtgTab.iSectionType = 2 Then 'plate and pressure loading 
                ' Lines are zero-based, so the message adds 1.
                MessageBox.Show("Pressure loading spectrum applied to a Flat Plate section! " + vbCr + vbCr + msBatchSpmFile + vbCr + vbCr + "Column AI of batch file line " + CStr(fLine + 1) + " .", "Analysis Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                frmBatch.cmdExecute.Enabled = False
                BatchSpmVars = False
            End If

            If BatchSpmVars Then mbBchSpmFVals = True
        Else
            Dim sMsg As String
            sMsg = "Invalid path or file name: " + vbCr + vbCr + msBatchSpmFile + vbCr + vbCr + "Verify selected Spectrum file."
            MessageBox.Show(sMsg, "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Error)
            frmBatch.cmdExecute.Enabled = False
            BatchSpmVars = False
        End If
    End Function

    ''' <summary>
    ''' Returns True for the older reader. Files without "flaw" in the first field, and headers
    ''' at version 3.14 or below, use it. The major part is compared first, so 2.19 returns True.
    ''' An error also returns False, which makes the caller use
    ''' ReadSpmv314.
    ''' </summary>
    Public Function SelectSpmRoutine(ByVal sSpmFile As String) As Boolean

        'Set the param Variables depending on the version 
        Dim sLine As String = "", sMajMin As String
        Dim miFreeFile As Short
        Dim dMaj As Single, dMin As Single, dRev As Single
        Try
            mfVersion = 1
            SelectSpmRoutine = True

            miFreeFile = FreeFile()
            FileOpen(miFreeFile, sSpmFile, OpenMode.Input)

            'check for valid version number
            Input(miFreeFile, sLine)
            If sLine.ToLower.Contains("flaw") Then
                'for versions >=2.19 
                GetVersion(dMaj, dMin, dRev, sLine)
                miMajor = CInt(dMaj)
                miMinor = CInt(dMin)
                If dMaj < 3 Or (dMaj = 3 And dMin <= 14) Then
                    SelectSpmRoutine = True
                Else
                    SelectSpmRoutine = False
                End If
                sMajMin = CStr(dMaj) + "." + CStr(dMin)
                mfVersion = CType(sMajMin, Single)

            Else
                'for versions 2.18 and less
                SelectSpmRoutine = True
            End If

        Catch ex As Exception
            MessageBox.Show("Error in spectrum file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mbFRead = False
            SelectSpmRoutine = False
        Finally
            FileClose(miFreeFile)
        End Try

    End Function

    ''' <summary>
    ''' The pipe options must be set first, because BatchFtgStress and BatchStressCalcs branch on
    ''' iCSThinThickWall.
    ''' </summary>
    Private Sub DefineBatchStresses(ByRef bVarsCopy As Boolean, ByVal fLine As Single)

        'Define the adjusted set up crack lengths if flaw type is surface or embedded
        If gclsFtgTab.iSectionType = 1 Then
            BatchSetCSOpts()
        End If

        If gclsBatch.iBatchSelect = 2 Then 'Both 
            BatchFtgStress(bVarsCopy)
            BatchFracStress(bVarsCopy)
        ElseIf Not gclsFracTab.mbFracture Then 'FTG
            BatchFtgStress(bVarsCopy)
        ElseIf gclsFracTab.mbFracture Then 'FRAC
            BatchFracStress(bVarsCopy)
        End If

        If Not gclsFtgTab.bFtgSCF And Not gclsFracTab.bFracSCF Then
            gclsFtgTab.ResetSCFs()
            gclsFracTab.ResetSCFs()
        Else

            SetBatchSCF(fLine)
        End If

    End Sub

    ''' <summary>
    ''' Sets the pipe wall class and flaw-length class. D/t above 16 is thin wall, so D = 610 and t
    ''' = 12.7 (48) is thin. The surface-flaw a/c is 2a / 2c from the entered length. The length
    ''' class is 1 while 2c is under 0.8 of the plate width field.
    ''' </summary>
    Private Sub BatchSetCSOpts()
        Dim d2cOrig As Double
        If gclsFracTab.iFRACUnits = 1 Then
            ' md2cOrig was stored in inches on imperial lines, and dividing by 1 / IN_MM brings it
            ' to mm.
            d2cOrig = md2cOrig / (1 / IN_MM)
        Else
            d2cOrig = md2cOrig
        End If

        If gclsFtgTab.iSectionType = 1 Then 'Cross-Section type is a tube or pipe
            Dim fDoverT As Single
            fDoverT = CType(gclsFtgTab.fPipeDForm * gfDispToSILinear / (gclsFtgTab.fWallThickForm * gfDispToSILinear), Single)
            If fDoverT > 16 Then
                gclsFtgTab.iCSThinThickWall = 1
            Else
                gclsFtgTab.iCSThinThickWall = 2
            End If
            gclsFracTab.iCSThinThickWall = gclsFtgTab.iCSThinThickWall

            If gclsFtgTab.iFlawType = 1 Then
                gclsFtgTab.f_acRatio = 2 * gclsFtgTab.md_aDepth(1) / d2cOrig

                If d2cOrig < 0.8 * (gclsFtgTab.fPlateWidthForm * gfDispToSILinear) Then
                    gclsFtgTab.iFlawLen = 1
                Else
                    gclsFtgTab.iFlawLen = 2
                End If

                gclsFracTab.iFlawLen = gclsFtgTab.iFlawLen
            Else
                gclsFtgTab.iFlawLen = 1
                gclsFracTab.iFlawLen = 1
            End If
        End If


    End Sub

    ''' <summary>
    ''' If no transfer functions are given for a thin-wall pipe under pressure loading, a membrane
    ''' factor of D / (2t) is used per unit pressure. For example, D = 500 and t = 10 give 25, or
    ''' 12.5 for a transverse flaw. Any other section without functions clears bVarsCopy.
    ''' </summary>
    Private Sub BatchFtgStress(ByRef bVarsCopy As Boolean)
        'Function: Calculate the stress values for the fatigue and fracture mechanics calculations based on those input and/or calculated from the spectrum
        Dim fSpmMeanStress, fMeanBend, fMeanMem As Single

        With gclsFtgTab
            If .iSectionType = 1 And .iCSLoading = 1 And .iCSThinThickWall = 1 And .fMembraneFunc = 0 And .fBendingFunc = 0 Then
                .fMembraneFunc = CType(.fPipeDForm * gfDispToSILinear / (2 * .fWallThickForm * gfDispToSILinear), Single)
                If .iFlawOrientation = 2 Then .fMembraneFunc = .fMembraneFunc / 2 'transverse embedded and surface flaws
                .fBendingFunc = 0
            ElseIf .fMembraneFunc = 0 And .fBendingFunc = 0 Then
                bVarsCopy = False
                Exit Sub
            End If

            'Calculations for calculated stress
            If .iChkDK = 1 And .fMeanMembrane = 0 Then
                fSpmMeanStress = .fSpmFileGlobMeanLoad

                BatchStressCalcs(fSpmMeanStress, fMeanMem, fMeanBend, bVarsCopy)

                .fMeanMembrane = CType(fMeanMem * gfSIStressToDisp, Single)
                .fMeanBending = CType(fMeanBend * gfSIStressToDisp, Single)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Sets the fracture primary stresses. If none were entered and the spectrum has a maximum
    ''' value, that value is converted with BatchStressCalcs. API and Mod API pipes (2, 6) with zero
    ''' membrane take the spectrum maximum as pressure instead. Any other case without stress is an
    ''' error.
    ''' </summary>
    Private Sub BatchFracStress(ByRef bVarsCopy As Boolean)

        'OUTSIDE Pipe Diameter/pipe wall Thickness
        Dim fMeanBend, fMeanMem As Single
        Dim fSpmPrange As Single

        With gclsFracTab
            If Not (giFracForm = 2 Or giFracForm = 6) Then 'BS 7910 , NG18 , ASME, R6, ...

                'convert the pressure 
                If ((.iCSLoading = 1 And .fMaxMembrane = 0 And .fMaxBending = 0) Or _
                        (.iCSLoading = 2 And .fMaxMembrane = 0 And .fMaxBending = 0 And .fMaxMembrane2 = 0 And .fMaxBending2 = 0)) And gclsFtgTab.fSpmFileMaxP <> 0 Then

                    fSpmPrange = gclsFtgTab.fSpmFileMaxP

                    BatchStressCalcs(fSpmPrange, fMeanMem, fMeanBend, bVarsCopy)

                    If gclsFtgTab.iSPMType = 0 Then 'Pressure Loading
                        .fMaxMembrane = fMeanMem
                        .fMaxBending = fMeanBend
                    Else
                        .fMaxMembrane2 = fMeanMem 'Load change mechanical load
                        .fMaxBending2 = fMeanBend
                    End If
                End If

                ' Pipes with mechanical loading add the mechanical stresses to the pressure
                ' stresses. Through-thickness flaws are excluded.
                If .iSectionType = 1 And .iCSLoading = 2 And .iFlawType <> 2 Then 'Pressure loading Includes Mechanical Loading Stresses
                    '(Dimensions here are in SI units and thus stresses will be in SI as well)
                    'Convert all the stresses from to the same basis as the mechanical stress in case they are added
                    .fMaxMembrane = .fMaxMembrane + .fMaxMembrane2
                    .fMaxBending = .fMaxBending + .fMaxBending2
                End If

            ElseIf (giFracForm = 2 Or giFracForm = 6) And (.iSectionType = 1 And .fMaxMembrane = 0) Then

                ' Only kPa and psi spectra can give a pressure here. Any other unit leaves no
                ' stress and clears bVarsCopy.
                If gclsFtgTab.fSpmFileMaxP <> 0 And (LCase(gclsFtgTab.sSpmFileUnits) = "kpa" Or LCase(gclsFtgTab.sSpmFileUnits) = "psi") Then
                    .fMaxPressureForm = CType(gclsFtgTab.fSpmFileMaxP * gfSIPressToDisp, Single)
                    mbBchSpmFVals = True
                Else
                    'Show stress error Message
                    bVarsCopy = False
                End If

                .fMaxMembrane = CType(.fMaxMembrane * gfSIStressToDisp, Single)
                .fMaxBending = CType(.fMaxBending * gfSIStressToDisp, Single)
                .fMaxMembrane2 = CType(.fMaxMembrane2 * gfSIStressToDisp, Single)
                .fMaxBending2 = CType(.fMaxBending2 * gfSIStressToDisp, Single)

            ElseIf (giFracForm = 2 Or giFracForm = 6) And (.iSectionType = 1 And .fMaxMembrane > 0) Then
                'Continue
            Else
                .msBatchQA = "BatchError - No Stress Value"
                bVarsCopy = False
                Exit Sub
            End If
        End With

    End Sub

    ''' <summary>
    ''' Turns a spectrum value (pressure, stress, force or moment, depending on sSpmFileUnits and
    ''' iSPMType) into membrane and bending stress in SI units. If the units are not recognised,
    ''' varscopy is cleared and an error text is set in both tables.
    ''' </summary>
    Private Sub BatchStressCalcs(ByRef fFuncVal As Single, ByRef fMembrane As Single, ByRef fBending As Single, ByRef varscopy As Boolean)

        Dim fWallThick As Single
        Dim fXsecArea As Single
        Dim fIY As Single
        Dim f_r1, f_r2 As Single
        Dim f_Axial As Single
        Dim fBendingPipe(4) As Single
        Dim oClsCalc As clsCalcFtg

        'Find pipe radii(r1 = inner, r2 = outer) and wall thickness all in mm 
        fWallThick = CType(gclsFtgTab.fWallThickForm * gfDispToSILinear, Single)
        oClsCalc = New clsCalcFtg
        oClsCalc.mfPipeDForm = gclsFtgTab.fPipeDForm
        oClsCalc.mfWallThickForm = gclsFtgTab.fWallThickForm
        oClsCalc.GetRadii(f_r1, f_r2)
        oClsCalc.Dispose()
        oClsCalc = Nothing

        Dim fTempHmem, fTempHbend As Single
        If gclsFtgTab.iSPMType = 0 And (LCase(gclsFtgTab.sSpmFileUnits) = "kpa" Or LCase(gclsFtgTab.sSpmFileUnits) = "psi") Then
            'Calculate the Hoop Stress for pipes or pressure vessels
            If gclsFtgTab.iCSThinThickWall = 1 Then
                ' Thin-wall hoop stress is P * D / (2t), and it is halved for transverse flaws.
                ' For example, P = 10, D = 500 and t = 10 give 250, or 125 when transverse.
                fMembrane = CType(fFuncVal * gclsFtgTab.fPipeDForm * gfDispToSILinear / (2 * fWallThick), Single)
                If gclsFtgTab.iFlawOrientation = 2 Then fMembrane = fMembrane / 2 'transverse embedded and surface flaws
            ElseIf gclsFtgTab.iCSThinThickWall = 2 Then
                'Ptotal = pressure differential outside to inside; fOutside to inside
                If gclsFtgTab.iCSINOUT = 1 Then 'Internal - positive sign
                    'Calculate the Hoop Stress for pressurized cylinder
                    fTempHmem = CType(fFuncVal * (f_r1 ^ 2) / (f_r2 ^ 2 - f_r1 ^ 2) * (1 + f_r2 ^ 2 / f_r1 ^ 2), Single)
                    ' Thick-wall (Lamé) hoop terms at the inner radius. The first is the membrane
                    ' part and the second is used as a bending part.
                    fTempHbend = CType(fFuncVal * (f_r1 ^ 2) / (f_r2 ^ 2 - f_r1 ^ 2) * (1 - f_r2 ^ 2 / f_r1 ^ 2), Single)

                ElseIf gclsFtgTab.iCSINOUT = 2 Then 'External - negative sign
                    fTempHmem = CType(fFuncVal * (f_r1 ^ 2) / (f_r2 ^ 2 - f_r1 ^ 2) * (1 + f_r2 ^ 2 / f_r2 ^ 2), Single)
                    fTempHbend = CType(fFuncVal * (f_r1 ^ 2) / (f_r2 ^ 2 - f_r1 ^ 2) * (1 - f_r2 ^ 2 / f_r1 ^ 2), Single)
                End If

                If gclsFtgTab.iFlawOrientation = 1 Then 'longitudinal embedded and surface flaws
                    fMembrane = fTempHmem
                Else
                    ' For transverse flaws the stress is Poisson's ratio times the sum of the two
                    ' hoop terms.
                    fMembrane = gclsFtgTab.fPoisson * (fTempHmem + fTempHbend)
                End If
            End If
            ' Pressure loading gives no bending here, and both tables are zeroed to match.
            gclsFtgTab.fMaxBending = 0
            gclsFracTab.fMaxBending = 0
            fBending = 0

        ElseIf (LCase(gclsFtgTab.sSpmFileUnits) = "mpa" Or (LCase(gclsFtgTab.sSpmFileUnits) = "psi" And gclsFtgTab.iSPMType = 1)) Then ' (Load Change input as stress)
            fMembrane = fFuncVal
        ElseIf LCase(gclsFtgTab.sSpmFileUnits) = "n" Or LCase(gclsFtgTab.sSpmFileUnits) = "lbf" Then '(Load Change input as force)

            If gclsFtgTab.iSectionType = 1 And gclsFtgTab.iFlawOrientation = 2 Then  'cylindrical vessel with tranverse flaw: axial stress due to point load at nozzle
                ' Axial force over the annulus area, pi * (r2^2 - r1^2).
                fXsecArea = CType(3.14159 * (f_r2 ^ 2 - f_r1 ^ 2), Single)
                fMembrane = fFuncVal / fXsecArea

            ElseIf gclsFtgTab.iFlawType = 2 Then                            'Side-groove flaw: bending stress due to beam bending w. transverse load
                fXsecArea = CType(fWallThick * (gclsFtgTab.fPlateWidthForm * gfDispToSILinear), Single)
                fMembrane = fFuncVal / fXsecArea
            Else
                fMembrane = 0
            End If
        ElseIf LCase(gclsFtgTab.sSpmFileUnits) = "n-mm" Or LCase(gclsFtgTab.sSpmFileUnits) = "lbf-in" Then '(Load Change input as moment)
            If gclsFtgTab.iSectionType = 1 And gclsFtgTab.iFlawOrientation = 2 Then 'cylindrical vessel with transverse flaw: Bending stress due to Mc/I

                fIY = CType(3.14159 * ((f_r2 + f_r1) / 2) ^ 3 * fWallThick, Single)
                fBendingPipe(1) = fFuncVal * f_r1 / fIY 'point A and B (negative and positive)
                fBendingPipe(2) = fFuncVal * f_r2 / fIY 'point A and B (negative and positive)

                'Membrane stress at inner and outer radii (must be equal in magnitude but opposite in direction)
                fBendingPipe(3) = (fBendingPipe(1) + fBendingPipe(2)) / 2 'membrane stress at center of thickness
                fBendingPipe(4) = fBendingPipe(2) - fBendingPipe(3) '(cw) 

                fMembrane = fBendingPipe(3)

                If gclsFtgTab.iFlawType = 1 Then    'Surface Flaw- at loading point in line with the flaw only one point works so ... 

                    If gclsFtgTab.iCSINOUT = 1 Then 'internal flaw point A will have the greatest impact
                        'Bending moment includes Tensile (+) bending stress is the net result of the 
                        fBending = -1 * fBendingPipe(4)

                    ElseIf gclsFtgTab.iCSINOUT = 2 Or gclsFtgTab.iFlawType = 2 Then 'external flaw 
                        'Both inner and outer surfaces see the same load during each cycle and thus the ocurrence of the highest bending stress magnitude will ocurr twice per cycle of pressure
                        fBending = fBendingPipe(4)
                    End If
                End If

            ElseIf gclsFtgTab.iSectionType = 2 Then 'flat plate
                fXsecArea = CType(fWallThick * (gclsFtgTab.fPlateWidthForm * gfDispToSILinear), Single)                'Units: mm^2
                ' t^2 * (t * W) / 12 is the plate's second moment W * t^3 / 12. For example, t =
                ' 10, W = 100 and M = 1e5 give a bending stress of 60.
                f_Axial = CType((fWallThick ^ 2) * fXsecArea / 12, Single)                                              'Units: mm^3
                fMembrane = 0 ' Is measured directly when on the surface of the top or bottom of the taper flat plate 
                fBending = fFuncVal * (fWallThick / 2) / f_Axial                                                        ' distance from neutral axis to edge of beam is one half of the thickness of the beam 
            Else
                fMembrane = 0
                fBending = 0
            End If
        Else
            gclsFtgTab.msBatchQA = "Loading Units Error - Failure Stresses"
            gclsFracTab.msBatchQA = "Loading Units Error - Failure Stresses"
            varscopy = False
        End If

    End Sub

    ''' <summary>
    ''' For weld-toe surface flaws, the half length is halved again while the Mk factors are
    ''' calculated, and then restored. Fracture-only runs use the BS7910 object. Other runs use the
    ''' fatigue object and copy its Mk values to both tables. All other flaws get Mk values of 0.
    ''' </summary>
    Private Sub SetBatchSCF(ByVal fLine As Single)
        Dim bWeldToeSCFContinue As Boolean

        Dim f_Lc_form As Single
        Dim bBatchContinue As Boolean 'Boolean variable used to determine whether to continue with the fracture or fatigue calculation 
        Dim oClsCalcFtg As clsCalcFtg
        Dim oClsCalcBS79102A As clsCalcBS79102A

        f_Lc_form = CType(gclsFtgTab.md_cLength(1), Single)

        'Variables
        Dim lLine As Integer = CInt(fLine)
        gclsFtgTab.f_ktm = gutBatch(lLine).f_ktm
        gclsFtgTab.f_ktb = gutBatch(lLine).f_ktb
        gclsFtgTab.f_km = gutBatch(lLine).f_km

        gclsFracTab.f_ktm = gutBatch(lLine).f_ktm
        gclsFracTab.f_ktb = gutBatch(lLine).f_ktb
        gclsFracTab.f_km = gutBatch(lLine).f_km

        If gclsFtgTab.iFlawType = 1 And gclsFtgTab.iFlawLocation = 3 Then
            gclsFtgTab.md_cLength(1) = gclsFtgTab.md_cLength(1) / 2

            gclsFracTab.md_cLength(1) = gclsFracTab.md_cLength(1) / 2

            gclsFtgTab.mfCnt = 2
            gclsFracTab.mfCnt = 2

            If iBatchSelect = 1 Then
                oClsCalcBS79102A = New clsCalcBS79102A
                oClsCalcBS79102A.SetCalcVars()
                oClsCalcBS79102A.mbWeldToeSCF = gclsFracTab.bWeldToeSCF
                oClsCalcBS79102A.ReCalcWToeSCF(bWeldToeSCFContinue)
                gclsFracTab.mfMkmSCalc = oClsCalcBS79102A.mfMkmSCalc
                gclsFracTab.mfMkbSCalc = oClsCalcBS79102A.mfMkbSCalc
                gclsFracTab.mfMkmDCalc = oClsCalcBS79102A.mfMkmDCalc
                gclsFracTab.mfMkbDCalc = oClsCalcBS79102A.mfMkbDCalc
                oClsCalcBS79102A.Dispose()
                oClsCalcBS79102A = Nothing
            Else
                oClsCalcFtg = New clsCalcFtg
                oClsCalcFtg.SetFtgCalcVars()
                oClsCalcFtg.CheckWeldToeSCF(bBatchContinue)
                gclsFtgTab.mfMkmSCalc = oClsCalcFtg.mfMkmSCalc
                gclsFtgTab.mfMkbSCalc = oClsCalcFtg.mfMkbSCalc
                gclsFtgTab.mfMkmDCalc = oClsCalcFtg.mfMkmDCalc
                gclsFtgTab.mfMkbDCalc = oClsCalcFtg.mfMkbDCalc

                gclsFracTab.mfMkmSCalc = oClsCalcFtg.mfMkmSCalc
                gclsFracTab.mfMkbSCalc = oClsCalcFtg.mfMkbSCalc
                gclsFracTab.mfMkmDCalc = oClsCalcFtg.mfMkmDCalc
                gclsFracTab.mfMkbDCalc = oClsCalcFtg.mfMkbDCalc

                oClsCalcFtg.Dispose()
                oClsCalcFtg = Nothing
            End If

            gclsFtgTab.md_cLength(1) = f_Lc_form
            gclsFracTab.md_cLength(1) = gclsFtgTab.md_cLength(1)
        Else
            gclsFtgTab.mfMkmDCalc = 0
            gclsFtgTab.mfMkbDCalc = 0
            gclsFtgTab.mfMkmSCalc = 0
            gclsFtgTab.mfMkbSCalc = 0

            gclsFracTab.mfMkmDCalc = 0
            gclsFracTab.mfMkbDCalc = 0
            gclsFracTab.mfMkmSCalc = 0
            gclsFracTab.mfMkbSCalc = 0

        End If

    End Sub

#End Region

#Region "Batch Fatigue Calculations"

    ''' <summary>
    ''' Fatigue crack growth for one batch line. The outer loop repeats the whole growth run while
    ''' BatchScaleDown asks for a finer spectrum. The inner While applies the spectrum block by
    ''' block until the calculation stops or the life reaches the time limit. Afterwards the last
    ''' node is trimmed and an embedded flaw that became a surface flaw is restored.
    ''' </summary>
    Public Sub BatchFTGCalcs(ByRef bBatchContinue As Boolean, ByVal fLine As Single)
        Dim bScaleDown As Boolean
        Dim f_Geo_L_p_Form_New As Single 'geometry variable based on the principals from Newman and Raju. 3D Stress-intensity factor, Journal of Engineering Fracture Mechanics 1981, Vol 15. No. 1-2 , pp. 185 - 192,
        Dim fLoopNum As Single
        Dim f_apMaxRtd As Single

        Dim lLoopCount As Integer
        Dim bStatus As Boolean

        ' A fresh calculation object per line, so retardation and plastic-zone state from the
        ' previous line cannot carry over.
        mclsCalcFtg = New clsCalcFtg
        mclsCalcFtg.mfPlasticZoneSz_r1.Clear()
        mclsCalcFtg.mfPlasticZoneSz_r2.Clear()
        ' Index 0 is a zero seed, so node indexes in these lists start at 1, as in the table
        ' arrays.
        mclsCalcFtg.mfPlasticZoneSz_r1.Add(0)
        mclsCalcFtg.mfPlasticZoneSz_r2.Add(0)

        mclsCalcFtg.mfCp_Eff(1) = 1 'surface location
        mclsCalcFtg.mfCp_Eff(2) = 1 'deep location
        mclsCalcFtg.mf_apMaxRtdSURF = 0
        mclsCalcFtg.mf_apMaxRtdDEEP = 0
        mclsCalcFtg.mf_daRetard(1) = 0
        mclsCalcFtg.mf_daRetard(2) = 0
        mclsCalcFtg.mbCalc1stRtdOL = False
        mclsCalcFtg.mbCalcRtdOL = False
        mclsCalcFtg.mbRtdCalc = False
        mclsCalcFtg.mbRTDInfreqLd = False
        miEmbedFlawSpec = gclsFtgTab.iFlawType

        ' mbBatchImpSpmSI marks an imperial batch line that uses an SI spectrum file. Seta1c1Batch
        ' skips its length halving for that case.
        If mbBatchLineImp = True And mbBatchSpmSI Then
            mbBatchImpSpmSI = True
        Else
            mbBatchImpSpmSI = False
        End If

        Seta1c1Batch()

        gclsFtgTab.SetFtgCalcVars(bBatchContinue, mclsCalcFtg)
        mclsCalcFtg.SetFtgCalcVars()
        mfMultiExtremeTime = mclsCalcFtg.mfExtremeTime         'Save multi-extreme time between

        'FTGCalc
        Dim Cnt As Integer
        Dim RangeUBound As Integer
        Dim SpecOrder(0) As Short
        bStatus = True

        Do While bStatus

            BatchPreFtg(bScaleDown, bStatus, lLoopCount, f_Geo_L_p_Form_New, bBatchContinue)
            ' Cleared at the start of each pass, so a point added for an extreme load in the
            ' previous pass is not counted twice.
            mbAddSpm = False

            Dim bTempBatchContinue As Boolean

            bTempBatchContinue = False

            While bBatchContinue

                SetLoopVars(lLoopCount, RangeUBound)

                If mclsCalcFtg.mbExtremeLd = True Then
                    CheckTime(RangeUBound, True)
                End If

                ' miNumSpm is the upper bound of the range array. If CheckTime has appended an
                ' extreme point, the count grows by one to include it.
                mclsCalcFtg.miNumSpm = CType(UBound(mclsCalcFtg.mfPrange), Short)
                If mbAddSpm Then mclsCalcFtg.miNumSpm += 1

                mclsCalcFtg.GetSpmOrder(SpecOrder)

                RangeUBound = mclsCalcFtg.miNumSpm

                For Cnt = 1 To RangeUBound
                    If bBatchContinue = False Then
                        Exit For
                    End If

                    RedimForLoop()

                    'if weld toe stress concentration selected. Set Mkm and Mkb 
                    If mclsCalcFtg.miFlawLocation = 3 And mclsCalcFtg.miFlawType = 1 Then
                        WeldToeSCF_Batch(bBatchContinue)
                    End If

                    SetBatchForLoopStresses(SpecOrder(Cnt))

                    mclsCalcFtg.CommonFTGCalcs(True, bBatchContinue, bTempBatchContinue, fLoopNum, f_apMaxRtd, f_Geo_L_p_Form_New, mclsCalcFtg.mfFreq, SpecOrder(Cnt))

                    ' When CommonFTGCalcs asks to stop, exit the block loop and the While
                    ' together, not just the For.
                    If bTempBatchContinue = True Then
                        Exit While
                    End If
                Next Cnt
                If mclsCalcFtg.mbExtremeLd = True Then
                    CheckTime(RangeUBound, False)
                End If

                ' mfTimeLimit is in years and mf_alLife is in days. For example, a 20-year limit
                ' stops the loop at 7300 days.
                If mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt - 1)) >= mclsCalcFtg.mfTimeLimit * 365 Then
                    Exit While
                End If
            End While 'bBatchContinue

            BatchScaleDown(bStatus, lLoopCount, RangeUBound)

        Loop

        'Truncate the last cycle and time calculation because the indexing at the end of the analysis during the last iteration should no longer be used.

        If mclsCalcFtg.mfCnt > 2 Then
            ' IndexCorrection only runs once growth has gone past the first node, i.e. when mfCnt
            ' is above 2.
            mclsCalcFtg.IndexCorrection()
        End If

        ' Must run after the growth loop, because it halves the depths recorded after the
        ' embedded-to-surface change.
        BatchSpecEmbed()

        mclsCalcFtg.GetFtgCalcVars()

    End Sub

    ''' <summary>
    ''' Halves full sizes (2c, and 2a for embedded flaws) for SI lines that do not read fracture
    ''' results. Lines in psi, lbf or lbf-in, and imperial lines with an SI spectrum, are skipped
    ''' here.
    ''' </summary>
    Private Sub Seta1c1Batch()

        'Set the a and c values if not reading in from the FRAC file 
        If gclsBatch.iBatchSelect = 2 And Not gclsFracTab.mbFracture Or Not gclsBatch.iBatchSelect = 2 Then
            If LCase(gclsFtgTab.sUnits) <> "psi" And LCase(gclsFtgTab.sUnits) <> "lbf" And LCase(gclsFtgTab.sUnits) <> "lbf-in" And Not mbBatchImpSpmSI Then
                If gclsFtgTab.iFlawType < 3 Then
                    gclsFtgTab.md_cLength(1) = gclsFtgTab.md_cLength(1) / 2
                    gclsFracTab.md_cLength(1) = gclsFracTab.md_cLength(1) / 2

                ElseIf gclsFtgTab.iFlawType = 3 Then 'embedded
                    gclsFtgTab.md_aDepth(1) = gclsFtgTab.md_aDepth(1) / 2
                    gclsFtgTab.md_cLength(1) = gclsFtgTab.md_cLength(1) / 2
                    gclsFracTab.md_aDepth(1) = gclsFracTab.md_aDepth(1) / 2
                    gclsFracTab.md_cLength(1) = gclsFracTab.md_cLength(1) / 2
                End If

                gclsFtgTab.f_a_depth = gclsFtgTab.md_aDepth(1)
                gclsFtgTab.f_c_length = gclsFtgTab.md_cLength(1)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Resets the fatigue state for one pass. The node counter goes back to 2, the result lists are
    ''' reseeded with node 0 and the initial flaw, and the spectrum is copied in. bBatchContinue is
    ''' cleared when the starting a/t (or a/teff) already reaches the limit that Check_a2c returns,
    ''' so no growth is calculated.
    ''' </summary>
    Private Sub BatchPreFtg(ByRef bScaleDown As Boolean, ByRef bFtgLoop As Boolean, _
                              ByRef lLoopCount As Integer, ByRef fCWRatio As Single, ByRef bBatchContinue As Boolean)

        'Fatigue Calculations to determine crack growth shape and size
        Dim f_attemp As Single
        Dim i As Short

        With gclsFtgTab


            bScaleDown = True 'Determine if the temp file will be scaled down
            bFtgLoop = True 'this loop is only used to determine if a reduce data sample is necessary
            .iNodeCount = 1

            ' if you have used a spectrum file then divide the MPF by 4
            .mfCnt = 2 'to be used as a node counter for all calculations. .MfCnt represents the current node and MfCnt -1 represents the previous node
            ' Restarted on every pass, so BatchScaleDown counts only the loops of the latest run.
            lLoopCount = 0
            'result form variables for graphing
            'Convert from the user entered units to SI units (mm or ksi-in^.5 or feet_lb/in-lb field is only used for R37 and R49 and Pressurized vessel)
            .fFlawDepthLp = CType(.f_Geo_L_p_Form * gfDispToSILinear, Single)

            'width to diameter definition
            DefineRatios(fCWRatio)

            mclsCalcFtg.md_alaDepth.Clear()
            mclsCalcFtg.md_alcLength.Clear()
            mclsCalcFtg.md_alaDepth.Add(0)
            mclsCalcFtg.md_alcLength.Add(0)
            mclsCalcFtg.md_alaDepth.Add(gclsFtgTab.md_aDepth(1))
            mclsCalcFtg.md_alcLength.Add(gclsFtgTab.md_cLength(1))
            mclsCalcFtg.mf_alSIF1.Clear()
            mclsCalcFtg.mf_alSIF2.Clear()
            mclsCalcFtg.mf_alCycles.Clear()
            mclsCalcFtg.mf_alLife.Clear()

            For i = 0 To 2
                'redimension arrays
                mclsCalcFtg.mf_alCycles.Add(0)
                mclsCalcFtg.mf_alLife.Add(0)
                mclsCalcFtg.mf_alSIF1.Add(0)
                mclsCalcFtg.mf_alSIF2.Add(0)
            Next

            mclsCalcFtg.mfFreq = .mfSpmFileFreq
            mclsCalcFtg.mfSpmFilePRange = .mfSpmFilePRange
            mclsCalcFtg.mf_atRatio = .f_atRatio
            gbBatchmode = True
            mclsCalcFtg.miFlawType = .iFlawType
            ' f_attemp is the limiting depth ratio from Check_a2c. It is compared with a/t for
            ' surface flaws and with a/teff for embedded ones.
            bBatchContinue = mclsCalcFtg.Check_a2c(f_attemp)

            If bBatchContinue Then
                ' A True result means stop. Either the thickness or teff is zero, or the starting
                ' ratio is already at or past the limit.
                If FTGBatchGetat(f_attemp) Then 'determine if we are scaling down the filesize
                    bBatchContinue = False 'keep reducing the size of a file until starting crack length to thickness ratio, .f_atratio 's magnitude is less than the attemp, indicating a OK spectrum and thus the loop will be entered 
                    bScaleDown = False
                End If
            End If

            If bBatchContinue Then
                mclsCalcFtg.miFlawType = .iFlawType
                mclsCalcFtg.mfGeoLimit = .fGeoLimit
                mclsCalcFtg.mf_atRatio = .f_atRatio
                bBatchContinue = mclsCalcFtg.FtgLmtChk(fCWRatio)

                If .f_atRatio >= f_attemp Then  'bypass calcs
                    bBatchContinue = False
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Sets a/t, teff, a/c and 2c/W for the current node. Surface flaws in type 4 runs use 2a/c.
    ''' For example, a = 2 and c = 10 give 0.4, against 0.2 otherwise. 2c/W with c = 10 and W = 200
    ''' gives 0.1.
    ''' </summary>
    Public Sub DefineRatios(ByRef fCWRatio As Single)

        'Flaw geometry - define width to diameter ratio 
        Dim f_WoverD As Single

        With gclsFtgTab
            f_WoverD = CType(.fWallThickForm * gfDispToSILinear, Single)

            If (gclsBatch.iBatchSelect = 2 And Not gclsFracTab.mbFracture) _
                    Or Not gclsBatch.iBatchSelect = 2 Then
                If LCase(.sUnits) <> "psi" Then
                    If .iFlawType < 3 Then
                        .f_atRatio = CType(.md_aDepth(1) / f_WoverD, Single)
                        mclsCalcFtg.mf_atRatio = .f_atRatio
                    ElseIf .iFlawType = 3 Then
                        .f_teff = 2 * (.md_aDepth(1) + .fFlawDepthLp)
                        mclsCalcFtg.mf_teff = .f_teff
                        mclsCalcFtg.mf_ateff = CType(.md_aDepth(1) / .f_teff, Single)

                    End If
                End If


            End If

            'f_acRatio for embedded flaws redefined for BS7910, accepted as the complete length 1:1
            If gclsFtgTab.iFlawType = 1 And gclsBatch.iBatchSelect = 4 Then 'BS7910
                gclsFtgTab.f_acRatio = 2 * gclsFtgTab.md_aDepth(1) / gclsFtgTab.md_cLength(1)
            Else
                gclsFtgTab.f_acRatio = gclsFtgTab.md_aDepth(1) / gclsFtgTab.md_cLength(1)
            End If
            mclsCalcFtg.mf_acRatio = gclsFtgTab.f_acRatio

            fCWRatio = CType(2 * .md_cLength(.mfCnt - 1) / (.fPlateWidthForm * gfDispToSILinear), Single)

        End With

    End Sub

    Private Function FTGBatchGetat(ByVal f_attemp As Single) As Boolean

        'This function checks for a high-a0/t value and if it is greater than the preset limit the Batch analysis will not be run
        Dim f_tfat As Single
        Dim bFTGBatchGetat As Boolean

        f_tfat = CType(gclsFtgTab.fWallThickForm * gfDispToSILinear, Single)
        bFTGBatchGetat = False

        If f_tfat <> 0 Then
            gclsFtgTab.f_atRatio = CType(gclsFtgTab.md_aDepth(gclsFtgTab.mfCnt - 1) / f_tfat, Single)
        Else
            gclsFtgTab.msBatchQA = "RunError=Divide by 0 - t"
            msBatchQA = "RunError=Divide by 0 - t"
            bFTGBatchGetat = True
        End If

        If gclsFtgTab.iFlawType = 3 Then
            If gclsFtgTab.f_teff <> 0 Then
                mclsCalcFtg.mf_ateff = CType(gclsFtgTab.md_aDepth(gclsFtgTab.mfCnt - 1) / gclsFtgTab.f_teff, Single)
            Else
                gclsFtgTab.msBatchQA = "RunError=Divide by 0 - t"
                msBatchQA = "RunError=Divide by 0 - t"
                bFTGBatchGetat = True
            End If

        End If

        If (gclsFtgTab.iFlawType = 1 And gclsFtgTab.f_atRatio >= f_attemp) Or (gclsFtgTab.iFlawType = 3 And mclsCalcFtg.mf_ateff >= f_attemp) Then
            bFTGBatchGetat = True
        End If

        Return bFTGBatchGetat

    End Function

    Private Sub SetLoopVars(ByRef lLoopCount As Integer, ByRef lNumSpec As Integer)

        lLoopCount = lLoopCount + 1 'loop counter
        ' Life at the new node equals the previous life plus one spectrum block, in days.
        mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt1)) = mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt1 - 1)) + gclsFtgTab.fSpmFileTime
        lNumSpec = UBound(mclsCalcFtg.mfSpmFilePRange) 'Number of spectrum points
    End Sub

    ''' <summary>
    ''' Adds or removes one extra spectrum point for multi-extreme loading. With bAdd True, an
    ''' extreme load range and frequency are appended as the last spectrum point and retardation
    ''' overload flags are raised. With bAdd False, the point is dropped again and the next extreme
    ''' time moves on by mfExtremeTime. Nothing changes unless the current life falls in the window
    ''' below.
    ''' </summary>
    Private Sub CheckTime(ByRef lNumSpec As Integer, ByRef bAdd As Boolean)

        ' The window is the current life in years, plus or minus half of one spectrum block. For
        ' example, a block of 365 days at a life of 3650 days gives 9.5 to 10.5 years, so an
        ' extreme time of 10 years falls inside it.
        If mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt)) / 365 - (gclsFtgTab.fSpmFileTime / 365) / 2 < mfMultiExtremeTime _
            And mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt)) / 365 + (gclsFtgTab.fSpmFileTime / 365) / 2 >= mfMultiExtremeTime Then
            'Increase the number of pressure spectral points for the extreme loading point if necessary

            If bAdd Then
                lNumSpec = lNumSpec + 1
                mbAddSpm = True
            Else
                lNumSpec = lNumSpec - 1
                mbAddSpm = False
            End If

            ' ReDim Preserve keeps existing entries, so only the last slot is added or removed.
            ' The call after the block must use the same lNumSpec as the call before it, or the
            ' spectrum length drifts.
            ReDim Preserve mclsCalcFtg.mfSpmFilePRange(lNumSpec)
            ReDim Preserve mclsCalcFtg.mfFreq(lNumSpec)

            If bAdd Then

                mclsCalcFtg.mfSpmFilePRange(lNumSpec) = CType(mclsCalcFtg.mfExtremePrangeForm * gfDispToSIStress, Single)
                mclsCalcFtg.mfFreq(lNumSpec) = mclsCalcFtg.mfExtremeFreq

                If mclsCalcFtg.mbRetard Then
                    mclsCalcFtg.mbCalc1stRtdOL = True
                    mclsCalcFtg.mbCalcRtdOL = True
                End If
                mclsCalcFtg.miNumSpm = CType(lNumSpec, Short)

            Else
                ' Moving the target time forward makes the next extreme event trigger one interval
                ' later, and stops it from re-triggering at the same life.
                mfMultiExtremeTime = mfMultiExtremeTime + mclsCalcFtg.mfExtremeTime
                mclsCalcFtg.mbCalcRtdOL = False
                mclsCalcFtg.miNumSpm = CType(lNumSpec, Short)
                mclsCalcFtg.mbRTDInfreqLd = False
            End If

        End If

    End Sub

    Private Sub RedimForLoop()
        'redimension arrays
        mclsCalcFtg.mf_alCycles.Add(0)
        mclsCalcFtg.md_alaDepth.Add(0)
        mclsCalcFtg.md_alcLength.Add(0)
        mclsCalcFtg.mf_alSIF1.Add(0)
        mclsCalcFtg.mf_alSIF2.Add(0)
        mclsCalcFtg.mf_alLife.Add(0)

        ' The new node starts from the current total life.
        mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt + 1)) = mclsCalcFtg.mf_alLife(CInt(mclsCalcFtg.mfCnt))        'DLM variable redifined within f_FTG
    End Sub

#Region "Weld Toe SCF Calcs"
    Public Sub WeldToeSCF_Batch(ByRef bBatchContinue As Boolean)
        'This subroutine is used to truncate the value Mkb in the embedded flaw and Mkm and Mkb equations to 1 after the 
        'intial value is calculated.

        Dim i, U, u1 As Integer
        Dim f_t As Single

        mclsCalcFtg.ResetSCF(bBatchContinue)

        f_t = CType(mclsCalcFtg.mfWallThickForm * gfDispToSILinear, Single)

        u1 = mclsCalcFtg.md_alaDepth.Count - 1
        U = CInt(mclsCalcFtg.mfCnt - 1)

        'the array count at this point will be the same as the U as it has not yet been incremented so logically one would expect to use this value. However, there are cases where in the linear tearing regime that the aDepth variable has not yet been incremented resulting in a reference to an undimensioned array cell 

        If u1 < U Then i = u1 Else i = U

        ' Once the depth reaches 0.3t, the deep Mk values are set to 1. For example, t = 20 gives
        ' a depth of 6.
        If mclsCalcFtg.md_alaDepth(i) >= 0.3 * f_t Then
            mclsCalcFtg.mfMkmDeep = 1
            mclsCalcFtg.mfMkbDeep = 1

        End If

        ' If ResetSCF fails, all Mk values become 1 and growth continues.
        If Not bBatchContinue Then
            mclsCalcFtg.mfMkmSurface = 1
            mclsCalcFtg.mfMkbSurface = 1
            mclsCalcFtg.mfMkmDeep = 1
            mclsCalcFtg.mfMkbDeep = 1
            bBatchContinue = True
        End If
    End Sub

#End Region

    Private Sub SetBatchForLoopStresses(ByRef lPt As Integer)

        With mclsCalcFtg
            'Set input stresses 
            .mfMeanStress = .mfMeanMembrane + .mfMeanBending + .mfSecondMem + .mfSecondBend

            'Calculate the Membrane and Bending stresses based on discrete load stress functions
            .mfMembraneStress = .mfMembraneFunc * .mfSpmFilePRange(lPt)
            .mfBendingStress = .mfBendingFunc * .mfSpmFilePRange(lPt)

        End With

    End Sub

#Region " Post Batch Fatigue Calcs "
    ''' <summary>
    ''' Decides whether the fatigue run is repeated with a smaller time step. If the last pass
    ''' finished within 20 spectrum loops and produced a nonzero K, every frequency and the block
    ''' time are multiplied by 0.25, the node counter is reset and bFtgLoop is set to True.
    ''' Side-groove flaws (type 4) skip the K test.
    ''' </summary>
    Private Sub BatchScaleDown(ByRef bFtgLoop As Boolean, ByVal lLoopcount As Integer, ByVal lNSpm As Integer)
        bFtgLoop = False
        Dim RangeOrder As Short

        Dim AppK_Array() As Single

        With mclsCalcFtg
            AppK_Array = .mf_KIstressIntense

            'Scale down the spectrum if necessary
            If (.miFlawType <> 4 And lLoopcount <= 20 And lLoopcount > 0 And (AppK_Array(1) <> 0 Or AppK_Array(2) <> 0)) _
                    Or (.miFlawType = 4 And lLoopcount <= 20) Then 'arbitrary number chosen to avoid FTG program crash
                ' The scaling builds up over passes because BatchPreFtg restarts lLoopCount but
                ' not the frequencies. Two reruns leave 1/16 of the original cycles per block.
                For RangeOrder = 1 To CShort(lNSpm)
                    .mfFreq(RangeOrder) = .mfFreq(RangeOrder) * 0.25
                Next
                .mfTotaltime = .mfTotaltime * 0.25
                ' The block time must shrink together with the frequencies, or SetLoopVars would
                ' add a full block of life for a quarter of the cycles.
                gclsFtgTab.fSpmFileTime = gclsFtgTab.fSpmFileTime * 0.25
                .mfCnt = 2
                bFtgLoop = True 'repeat while loop
            End If

        End With

    End Sub

    ''' <summary>
    ''' When an embedded flaw (type 3) became a surface flaw, it is restored to type 3. Depths from
    ''' miEmbedSurfIndex onward are halved. An index of 0 means no change happened.
    ''' </summary>
    Private Sub BatchSpecEmbed()
        'Recover the altered flaw geometry from the embedded to the surface specification
        'Apply RTD to the Surface value and not the Deep value - Also recover the embedded to surface flaw
        Dim i, iLen, iStrt As Integer

        With mclsCalcFtg
            If miEmbedFlawSpec = 3 And .miFlawType = 1 Then 'embedded flaw converted to surface flaw
                If .miEmbedSurfIndex <> 0 Then 'if the surface index is not 0 then the surface flaw is convert, if it is 0 then the flaw is purely embedded 
                    .miFlawType = 3
                    iLen = CInt((.md_alaDepth.Count - 1))
                    iStrt = CInt((.miEmbedSurfIndex))
                    For i = iStrt To iLen
                        .md_alaDepth(i) /= 2
                    Next
                End If
            End If
        End With
    End Sub

#End Region

#End Region

#Region "Batch FRAC Calculations"
    Public Sub BatchFRACCalcs()

        Dim fFtgGeoParam As Single

        With gclsFracTab

            .bBendRest = True
            mlNLoops = 0
            ' Synchronised so DefineRatios and FracBatchSetVars read the same node.
            gclsFtgTab.mfCnt = mclsCalcBS7910.mfCnt

            'Re-initialize calculated critical values
            ReDim .mf_KIstressIntense(2)

            mclsCalcBS7910.mfKIpCalc(1) = 0
            mclsCalcBS7910.mfKIpCalc(2) = 0
            mclsCalcBS7910.mfKIsCalc(1) = 0
            mclsCalcBS7910.mfKIsCalc(2) = 0

            Seta1c1Batch()

            'Define geometry factors for FTG based on available data 
            DefineRatios(fFtgGeoParam)

            FracBatchSetVars(fFtgGeoParam, mbContinue, mclsCalcBS7910)

            'Check for zero values
            If Not mbContinue Then
                Exit Sub
            End If

            'Fracture calculation
            If iBatchSelect = 3 Then 'Optimum geometry only
                If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
                    mclsCalcBS7910.OptGeoCritical(mlNLoops, mbContinue)  'optimum geometry for embedded flaws
                ElseIf gclsFracTab.iFlawType = 2 Or gclsFracTab.iFlawType = 4 Then
                    mclsCalcBS7910.OptGeoCritical_TE(mlNLoops, mbContinue, False)
                End If
            Else
                mclsCalcBS7910.COREFracCalcs(True, mlNLoops, mbContinue, fFtgGeoParam)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Ratios for node mfCnt - 1. Side groove (type 2) uses 2c/W, and type 4 uses c/W. A zero
    ''' width, thickness or teff sets the error text and clears bContinue.
    ''' </summary>
    Private Sub FracBatchSetVars(ByRef fCWRatio As Single, ByRef bContinue As Boolean, ByRef calc7910 As clsCalcBS79102A)
        'Define appropriate flaw geometry variables passed onto the fracture calculations

        'Calculate f_acRatio, f_atRatio, f_WoverD  and defining them for the maximum critical loop
        Dim f_PlateWdth, f_tF As Single

        f_PlateWdth = CType(gclsFracTab.fPlateWidthForm * gfDispToSILinear, Single)
        f_tF = CType(gclsFracTab.fWallThickForm * gfDispToSILinear, Single)

        'Assume a uniform wall thickness for a through thickness flaw orientation
        If gclsFracTab.iFlawType = 3 Then
            calc7910.mf_teff = 2 * (gclsFracTab.md_aDepth(1) + gclsFracTab.fFlawDepthLp)
        End If

        If gclsFracTab.iFlawType <> 3 Then
            ReDim calc7910.mf_KIIntenseRes(1, 2)
        End If

        calc7910.mf_acRatio = calc7910.mgd_aDepth(CInt(calc7910.mfCnt - 1)) / calc7910.md_cLength(CInt(calc7910.mfCnt - 1))
        fCWRatio = CType(calc7910.md_cLength(CInt(calc7910.mfCnt - 1)), Single)

        If gclsFracTab.iFlawType = 1 And f_tF <> 0 Then
            calc7910.mf_atRatio = calc7910.mgd_aDepth(CInt(calc7910.mfCnt - 1)) / f_tF
        ElseIf f_PlateWdth <> 0 And gclsFracTab.iFlawType = 2 Then 'side groove
            calc7910.mf_atRatio = 0
            fCWRatio = CType(2 * calc7910.md_cLength(CInt(calc7910.mfCnt - 1)) / f_PlateWdth, Single)
        ElseIf gclsFracTab.iFlawType = 3 And calc7910.mf_teff <> 0 And f_tF <> 0 Then 'embedded flaw
            calc7910.mf_atRatio = calc7910.mgd_aDepth(CInt(calc7910.mfCnt - 1)) / f_tF
            calc7910.mf_ateff = calc7910.mgd_aDepth(CInt(calc7910.mfCnt - 1)) / calc7910.mf_teff
        ElseIf f_PlateWdth <> 0 And gclsFracTab.iFlawType = 4 Then
            fCWRatio = CType(calc7910.md_cLength(CInt(calc7910.mfCnt - 1)) / f_PlateWdth, Single)
        Else
            calc7910.msBatchQA = "BatchError - Divide by 0 - t"
            bContinue = False
        End If
    End Sub

#End Region

#Region "Probabilistic Batch Calculations"
    ''' <summary>
    ''' Probabilistic driver. Each gutBatch line is one simulation. Lines that pass ChkBatchFracVars
    ''' are set up and run. Failing lines only write their name and error to the summary. Successful
    ''' simulations fill garrdProbResults rows 0 (life in years), 1 (length), 2 (depth), 3 (failure
    ''' flag) and 4 (line index). After the loop the array is trimmed to giNumSimsRun columns.
    ''' </summary>
    Public Sub CalcProbBatch()
        Dim bContinue, bBatchContinue As Boolean
        Dim iFNum As Short
        Dim iFNum2 As Short
        Dim iFractureCnt, iNumTotalFracs As Integer
        Dim i As Integer
        Dim mclsWriteFile As clsFileIOWriteBatch
        Dim mclsRead As clsFileIOReadBatch
        Dim fAnalysisType As Single
        Dim fProbDeciThenPer As Double
        Dim fProbCalc As Single

        bContinue = True
        bBatchContinue = True
        iFractureCnt = 0
        iNumTotalFracs = 0
        iFNum2 = 0

        mclsWriteFile = New clsFileIOWriteBatch
        mclsRead = New clsFileIOReadBatch

        mclsRead.miFrac = 0

        OpenBatchSummaryFile_PROB(iFNum)

        miBatchRun = 1

        iNumTotalFracs = UBound(gutBatch)

        frmProbabilistic.pbRunProgress.Value = 0

        gTotTimeSec = DateDiff(DateInterval.Second, gStartDate, Now)
        WriteLine(iFNum, Now & " It took " & gTotTimeSec & " Seconds to get here")

        fProbCalc = 0
        fProbDeciThenPer = 0
        For i = 0 To iNumTotalFracs
            ' Mod binds looser than *, so this is (100 * i) Mod 5000. It is zero every 50 lines,
            ' and the bar then shows i / 50. For example, i = 250 shows 5.
            fProbDeciThenPer = 100 * i Mod 5000
            If fProbDeciThenPer = 0 Then
                fProbCalc = 100 * i / 5000
                frmProbabilistic.pbRunProgress.Value = CInt(fProbCalc)
            End If

            msBatchQA = ""
            msProbBatchError = ""
            mclsRead.miFrac += 1
            bContinue = mclsRead.ChkBatchFracVars(i, iFNum2)
            msBatchQA = msProbBatchError

            Application.DoEvents()
            frmProbabilistic.cmdRunProgress.Enabled = False
            frmProbabilistic.lblFileXofY.Text = "Simulation Number: " & (i + 1).ToString

            If bContinue Then
                If iBatchSelect = 1 Then gclsFracTab.mbFracture = True
                ' The line's variables must be reset before SetBatchTypePROB and the calculation
                ' read them.
                frmBatch.ResetBatchVars(bBatchContinue, i)
                'Fracture
                SetBatchTypePROB()

                If iBatchSelect = 0 Then                'Fatigue only
                    BatchFtgOnlyPROB(bBatchContinue, i, iFNum)
                ElseIf iBatchSelect = 1 Or iBatchSelect = 4 Then             'Fracture Only or BS7910 Geo only
                    BatchFracOnlyPROB(bBatchContinue, i, iFNum)
                ElseIf iBatchSelect = 2 Then
                    BatchFtgAndFracPROB(bBatchContinue, CSng(i), iFNum, iFractureCnt)                        'Both Calculations
                End If
            Else
                If mclsRead.miFrac = 0 Then mclsWriteFile.WriteBatchSumHeader(iFNum, i)

                If iBatchSelect = 0 Then 'Fatigue only
                    fAnalysisType = 1
                ElseIf iBatchSelect = 1 Then 'Fracture ONLY
                    fAnalysisType = 2
                Else
                    fAnalysisType = 9
                End If

                WriteLine(iFNum, gutBatch(i).sAnalysisName, msBatchQA)

            End If

            'Probabilistic Check
            If gbStop = True Then
                ' Setting i past the end ends the For loop after this simulation.
                i = iNumTotalFracs + 10                 'Exit loop
            End If
        Next

        gTotTimeSec = DateDiff(DateInterval.Second, gStartDate, Now)
        WriteLine(iFNum, Now & " It took " & gTotTimeSec & " Seconds to get here")

        'Refine the prob array so it does not contain any blanks 
        ReDim Preserve garrdProbResults(4, giNumSimsRun - 1)

        FileClose(iFNum)

        mclsRead.Dispose()
        mclsRead = Nothing
        mclsWriteFile = Nothing

        If Not (mclsCalcBS7910 Is Nothing) Then
            mclsCalcBS7910.Dispose()
            mclsCalcBS7910 = Nothing
        End If

        If Not (mclsCalcFtg Is Nothing) Then
            mclsCalcFtg.Dispose()
            mclsCalcFtg = Nothing
        End If

        frmProbabilistic.cmdRunProgress.Enabled = True
        frmProbabilistic.pbRunProgress.Value = 100

    End Sub

    Private Sub SetBatchTypePROB()
        If iBatchSelect = 1 Then
            gclsFracTab.iFracGeoOpts = 0                   'One CTOD at a time
        ElseIf iBatchSelect = 2 Then
            gclsFracTab.iFracGeoOpts = 1                   'Ftg until first acceptable geometry change
        Else
            gclsFracTab.iFracGeoOpts = 2                   'Optimize geometry
        End If
    End Sub

    ''' <summary>
    ''' On imperial lines, flaw sizes are converted back with no halving before the summary is
    ''' written. Depth is a for surface flaws, the thickness for types 2 and 4, and 2a for embedded
    ''' flaws. Length is 2c, except c for type 4. Life is in years, rounded to 3 places.
    ''' </summary>
    Private Sub BatchFtgOnlyPROB(ByRef bContinue As Boolean, ByVal fLine As Single, ByVal iFNum As Short)
        'Fatigue only
        Dim oClsFileIOWriteBatch As clsFileIOWriteBatch

        If bContinue Then
            BatchFTG_PROB(bContinue, fLine)
            If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)
        End If

        oClsFileIOWriteBatch = New clsFileIOWriteBatch
        oClsFileIOWriteBatch.SaveBatchSummary(iFNum, 1, fLine)

        oClsFileIOWriteBatch = Nothing

        'If fatigue is run the output values need to stored in the array
        If msBatchQA = "" Or msBatchQA Is Nothing Then
            Dim fSpecificDepth As Single
            Dim fSpecificLength As Single

            If gclsFtgTab.iFlawType = 1 Then
                fSpecificDepth = CType(gclsFtgTab.md_aDepth(CInt(gclsFtgTab.mfCnt - 1)), Single)
            ElseIf gclsFtgTab.iFlawType = 2 Or gclsFtgTab.iFlawType = 4 Then
                fSpecificDepth = gutBatch(CInt(fLine)).fThickness
            ElseIf gclsFtgTab.iFlawType = 3 Then
                fSpecificDepth = CType(2 * gclsFtgTab.md_aDepth(CInt(gclsFtgTab.mfCnt - 1)), Single)
            End If

            garrdProbResults(2, giNumSimsRun) = fSpecificDepth

            If gclsFtgTab.iFlawType <> 4 Then
                fSpecificLength = CType(2 * gclsFtgTab.md_cLength(CInt(gclsFtgTab.mfCnt - 1)), Single)
            ElseIf gclsFtgTab.iFlawType = 4 Then
                fSpecificLength = CType(gclsFtgTab.md_cLength(CInt(gclsFtgTab.mfCnt - 1)), Single)
            End If

            garrdProbResults(1, giNumSimsRun) = fSpecificLength

            Dim fLifeYrs As Single
            fLifeYrs = System.Math.Round(gclsFtgTab.mfLife(CInt(gclsFtgTab.mfCnt - 1)) / 365, 3)
            garrdProbResults(0, giNumSimsRun) = fLifeYrs

            garrdProbResults(4, giNumSimsRun) = fLine
            giNumSimsRun += 1
        End If
    End Sub

    ''' <summary>
    ''' After growth, the last node is trimmed, and all four arrays end at the new mfCnt.
    ''' </summary>
    Private Sub BatchFTG_PROB(ByRef bContinue As Boolean, ByRef fLine As Single)

        gclsFracTab.mbFracture = False
        BatchFTGCalcs(bContinue, fLine)

        gclsFtgTab.mfCnt = gclsFtgTab.mfCnt - 1
        ReDim Preserve gclsFtgTab.md_aDepth(CInt(gclsFtgTab.mfCnt))
        ReDim Preserve gclsFtgTab.md_cLength(CInt(gclsFtgTab.mfCnt))
        ReDim Preserve gclsFtgTab.mfLife(CInt(gclsFtgTab.mfCnt))
        ReDim Preserve gclsFtgTab.mfCycles(CInt(gclsFtgTab.mfCnt))
    End Sub

    Private Sub OpenBatchSummaryFile_PROB(ByRef iFNum As Short)

        Dim sFileErrorName As String

        iFNum = CType(FreeFile(), Short)
        ' Output mode overwrites an existing summary with the same run number.
        sFileErrorName = frmProbabilistic.txtFilePath.Text + "\" + frmProbabilistic.txtAnalysisName.Text + "_Summary_" + CStr(giProRunNum) + ".bch"      'ERROR LOG
        FileOpen(iFNum, sFileErrorName, OpenMode.Output)

    End Sub

    ''' <summary>
    ''' Fracture-only simulations record a, c and life as 0, and a failure flag of 1 when the safety
    ''' factor is below 1. The summary code is iFormulation + 1.
    ''' </summary>
    Private Sub BatchFracOnlyPROB(ByRef bContinue As Boolean, ByVal fLine As Single, ByRef iFNum As Short)

        Dim oClsFileIOWriteBatch As clsFileIOWriteBatch
        oClsFileIOWriteBatch = New clsFileIOWriteBatch

        mclsCalcBS7910 = New clsCalcBS79102A
        mclsCalcFtg = New clsCalcFtg
        mbContinue = True

        'Fracture Only
        If giFracForm = 2 Or giFracForm = 6 Then
            'Fracture Only - NG18 calculation
            gclsFracTab.mbFracture = True

            If bContinue Then
                BatchNG18PROB(bContinue, fLine)
            End If

            oClsFileIOWriteBatch.SaveBatchSummary(iFNum, 4, fLine) 'defines d/t a/c output in the file
        ElseIf giFracForm = 5 Then 'PVRC Method
            If bContinue Then
                ' If AppK throws, only the line name and the error are written to the summary.
                Try
                    Dim AppK As clsCalcAppK
                    Dim ex As Exception

                    gclsFracTab.miNodeCount = 1
                    ReDim gclsFracTab.mdAppK_GeoLimit(1)         'geometry check
                    ReDim gclsFracTab.mdAppK_L1max(1)            'Maximum L1 for Elizalde
                    ReDim gclsFracTab.mdAppK_L2Max(1)            'Maximum L2 for Elizalde
                    ReDim gclsFracTab.mbAppK_BritFracPass(1)
                    ReDim gclsFracTab.mbAppK_PlasticColPass(1)   'passed plastic collapse results
                    ReDim gclsFracTab.mfSafeFacRes(1)
                    ReDim gclsFracTab.msAppKPassFail(1)

                    AppK = New clsCalcAppK                  'PVRC Fracture Criteria
                    AppK.SetAppKVars()
                    AppK.CalcAppK(1, True)
                    AppK.GetAppKReults()
                    AppK.Dispose()
                    AppK = Nothing
                    oClsFileIOWriteBatch.SaveBatchSummary(iFNum, 7, fLine) 'defines d/t a/c output in the file
                Catch ex As Exception
                    msBatchQA = "AppK Error - " + ex.Message
                    WriteLine(iFNum, gutBatch(CInt(fLine)).sAnalysisName, msBatchQA)
                End Try
            End If
        Else
            'Fracture Only BS7910/API/R6/PD6493
            BatchBS7910FracPROB(bContinue, fLine)

            oClsFileIOWriteBatch.SaveBatchSummary(iFNum, gutBatch(CInt(fLine)).iFormulation + 1, fLine) 'defines d/t a/c output in the file

            If msBatchQA = "" Or msBatchQA Is Nothing Then
                garrdProbResults(2, giNumSimsRun) = 0                       'ReadError = 0                  a = 0
                garrdProbResults(1, giNumSimsRun) = 0                       'ReadError = 0                  c = 0
                garrdProbResults(0, giNumSimsRun) = 0                       'ReadError = 0                  life = 0

                If gclsFracTab.mfSafetyFac < 1 Then                          'Failure
                    garrdProbResults(3, giNumSimsRun) = 1                    'Failure                       failure = 1
                Else                                                        'Acceptable
                    garrdProbResults(3, giNumSimsRun) = 0                    'Acceptable                    failure = 0
                End If

                garrdProbResults(4, giNumSimsRun) = fLine
                giNumSimsRun += 1
            End If

        End If

        oClsFileIOWriteBatch = Nothing

    End Sub

    Private Sub BatchNG18PROB(ByRef bContinue As Boolean, ByVal fLine As Single) 'This subroutine controls the NG18 calculation

        Dim iFNum As Short

        Try
            Dim oClsCalcNG18 As New clsCalcNG18

            'PD 6493 Advanced- initial (depth 1) crack solution
            oClsCalcNG18.SetNG18CalcVars()
            oClsCalcNG18.RunFractureNG18(bContinue)

            oClsCalcNG18.GetNG18Results()
            oClsCalcNG18.Dispose()
            oClsCalcNG18 = Nothing

        Finally
            FileClose(iFNum)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Safety factors are applied before the calculation and reverted after it.
    ''' LBB part 1 runs before and part 2 after. mbLBBLeak stores the inverse of the calculation's
    ''' flag.
    ''' </summary>
    Private Sub BatchBS7910FracPROB(ByRef bContinue As Boolean, ByVal fLine As Single)

        Dim fdAO As Double
        Dim fdCO As Double
        Dim fdLkBkRatio As Double
        Dim fdLeak As Double

        If bContinue Then

            gclsFracTab.mfCnt = 2 'to be used as a node counter for all calculations. .MfCnt represents the current node and MfCnt -1 represents the previous node
            gclsFracTab.miNode = 1
            gclsFracTab.mbFracture = True

            'PSF modifications
            If (giFracForm = 0 Or giFracForm = 3) And gclsFracTab.bPSF Then
                gclsFracTab.SetPSF()
            End If

            'LBB
            If gclsFracTab.bLBB And ((giFracForm = 0 Or giFracForm = 1) And gclsFracTab.iSectionType = 1 _
                    And gclsFracTab.iFracGeoOpts <> 2) Then
                mclsCalcBS7910.GeoLBB_1(1, bContinue, fdLkBkRatio, fdCO)
            End If

            mclsCalcBS7910.SetCalcVars()

            'Fracture loading PD 6493 and BS7910
            BatchFRACCalcs()

            'Replace old array with the new array outputs from the calculations
            mclsCalcBS7910.GetCalcVars() 'redefine a returned value for the global variable. 
            '.mfkicalc and .kernmem, kernbend, and design life 

            'leak before break
            If gclsFracTab.bLBB And ((giFracForm = 0 Or giFracForm = 1) And gclsFracTab.iSectionType = 1 _
                    And gclsFracTab.iFracGeoOpts <> 2) Then
                mclsCalcBS7910.GeoLBB_2(fdAO, fdLeak, fdLkBkRatio)
                gclsFracTab.mbLBBLeak = Not mclsCalcBS7910.mbLBBLeak
                gclsFracTab.mdLkBkRatio = mclsCalcBS7910.mdLkBkRatio
            End If

            'Print data to the screen. 
            ReDim gclsFracTab.msLBBResults(1)

            mclsCalcBS7910.LBBResult(1)
            gclsFracTab.msLBBResults = mclsCalcBS7910.msLBBResults

            If (giFracForm = 0 Or giFracForm = 3) And gclsFracTab.bPSF Then
                'Return variables
                mclsCalcBS7910.RevertPSF()
            End If

            ResetBatchFtgPROB()

            If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)

        End If

    End Sub

    ''' <summary>
    ''' Leaves the fatigue history at one zero node, so a later line does not start from the old
    ''' growth results.
    ''' </summary>
    Private Sub ResetBatchFtgPROB()

        'The fracture calculations are done and thus the fatigue array is reset
        ReDim gclsFtgTab.mfCycles(1)
        ReDim gclsFtgTab.mfLife(1)

        gclsFtgTab.mfCycles(1) = 0
        gclsFtgTab.mfLife(1) = 0

    End Sub

    ''' <summary>
    ''' Runs fatigue, then fracture. Critical-depth runs (4) skip fatigue and are only accepted for
    ''' API and Mod API (3, 8). Other formulations get summary code 11 and no calculation. If
    ''' fatigue stops before adding a node (mfCnt 2 or less), no fracture is run.
    ''' </summary>
    Private Sub BatchFtgAndFracPROB(ByRef bContinue As Boolean, ByRef fLine As Single, ByVal iFNum As Short, ByRef lFinalPt As Integer)

        If gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation = 3 Or gutBatch(CInt(fLine)).iFormulation = 8) Then
            BatchCriticalPROB(bContinue, fLine)
        ElseIf gclsBatch.iBatchSelect = 4 And (gutBatch(CInt(fLine)).iFormulation <> 3 And gutBatch(CInt(fLine)).iFormulation <> 8) Then 'BS7910 setup information and NG18 analysis selected 
            bContinue = False
            gclsFracTab.msBatchQA = "NG18 Formulation only, BS 7910 selected."
            Dim oClsFileIOWriteBatch As clsFileIOWriteBatch
            oClsFileIOWriteBatch = New clsFileIOWriteBatch
            oClsFileIOWriteBatch.SaveBatchSummary(iFNum, 11, fLine)
            oClsFileIOWriteBatch = Nothing

        End If

        'Calculate the fatigue analysis
        If bContinue Then

            If gclsBatch.iBatchSelect <> 4 Then 'Not Critical depth
                BatchCalcFracFtgPROB(bContinue, fLine)

                If bContinue = False And (gclsFtgTab.mfCnt <= 2) Then Exit Sub
            End If

            'Reset the fatigue variables 
            ResetForFracPROB(lFinalPt, bContinue, fLine)

            'Calculate the fracture when the fatigue step fails prematurely
            If Not bContinue Then Exit Sub

            BatchCalcFracPROB(bContinue, fLine, lFinalPt, iFNum)

        End If

        gclsFracTab.mbFracture = False

    End Sub

    ''' <summary>
    ''' The NG18 critical depth is in inches here. Imperial lines store it as is. Metric lines store
    ''' it times IN_MM, rounded to 4 places, and double the length.
    ''' </summary>
    Private Sub BatchCriticalPROB(ByRef bContinue As Boolean, ByVal fLine As Single)
        Dim clsCalcNG18 As clsCalcNG18
        Dim lLine As Integer
        clsCalcNG18 = New clsCalcNG18

        clsCalcNG18.SetNG18CalcVars()

        clsCalcNG18.FracNG18CritDepth(bContinue)

        clsCalcNG18.GetNG18Results()

        'Convert from inch to mm 
        lLine = CInt(fLine)
        If gutBatch(lLine).iUnits = 2 Then 'English unit
            gutBatch(lLine).fDepth = CType(System.Math.Round(gclsFracTab.md_aDepth(1), 4), Single)
        Else
            gutBatch(lLine).fDepth = CType(System.Math.Round(gclsFracTab.md_aDepth(1) * IN_MM, 4), Single)
            gclsFracTab.md_cLength(1) = gclsFracTab.md_cLength(1) * 2
        End If

        gclsBatch.ConvertBatchFlaw(1 / IN_MM, 1)

        clsCalcNG18.Dispose()
        clsCalcNG18 = Nothing
    End Sub

    Private Sub BatchCalcFracFtgPROB(ByRef bContinue As Boolean, ByVal fLine As Single)

        BatchFTG_PROB(bContinue, fLine)

        If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)

    End Sub

    ''' <summary>
    ''' lFinalPt is the last fatigue node. A trailing node with zero length is dropped from all four
    ''' arrays. The fracture table then gets its own copies of the depth and length arrays, and
    ''' shares the life and cycle arrays with the fatigue table.
    ''' </summary>
    Private Sub ResetForFracPROB(ByRef lFinalPt As Integer, ByRef bContinue As Boolean, ByVal fCalcCnt As Single)
        lFinalPt = CType(gclsFtgTab.mfCnt, Integer)
        gclsFracTab.mfCnt = 2

        gclsFracTab.mbFracture = True
        bContinue = True

        gclsFracTab.f_Geo_L_p_Form = gutBatch(CInt(fCalcCnt)).fFlawDepth
        gclsFracTab.fFlawDepthLp = gclsFracTab.f_Geo_L_p_Form
        gclsFracTab.fMaxBending = gutBatch(CInt(fCalcCnt)).fPriBend
        gclsFracTab.fSecondMem = gutBatch(CInt(fCalcCnt)).fSecMem
        gclsFracTab.fSecondBend = gutBatch(CInt(fCalcCnt)).fSecBend

        'delete the last fatigue step if the crack length equals zero
        If gclsFtgTab.md_cLength(lFinalPt) = 0 Then 'if the last calculation (lFinalPt) has a length of 0 then remove this array term from all the three fatigue result arrays
            lFinalPt -= 1 'reference to the prior value and thus remove the zero length flaw
            ReDim Preserve gclsFtgTab.md_aDepth(lFinalPt)
            ReDim Preserve gclsFtgTab.md_cLength(lFinalPt)
            ReDim Preserve gclsFtgTab.mfLife(lFinalPt)
            ReDim Preserve gclsFtgTab.mfCycles(lFinalPt)
        End If

        gclsFracTab.md_aDepth = CType(gclsFtgTab.md_aDepth.Clone, Double())
        gclsFracTab.md_cLength = CType(gclsFtgTab.md_cLength.Clone, Double())
        gclsFracTab.mfLife = gclsFtgTab.mfLife
        gclsFracTab.mfCycles = gclsFtgTab.mfCycles

    End Sub

    Private Sub BatchCalcFracPROB(ByRef bContinue As Boolean, ByVal fLine As Single, ByRef lFinalPt As Integer, ByVal iFNum As Short)

        Dim fSpecificLength As Single

        ' NG18 works in inches. Metric lines are converted here, and the flow stress is yield plus
        ' 10000 psi, as in ConvertBatchVars.
        If giFracForm = 2 Then                          'Fracture Only - NG18 calculation

            If gclsBatch.iBatchSelect <> 4 Then gclsFracTab.iFracGeoOpts = 1
            If gclsBatch.iBatchSelect = 4 Then gclsFracTab.fMaxPressureForm = CType(gutBatch(CInt(fLine)).fPriBend * gfIMPPressToDisp, Single)
            If gutBatch(CInt(fLine)).iUnits = 1 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)
            ' Critical-depth runs (4) keep the flow stress set in ConvertBatchVars.
            If gclsBatch.iBatchSelect < 4 Then gclsFracTab.fFlowStress = gclsFracTab.fYs * gfDispToIMPStress + 10000
            BatchNG18PROB(bContinue, fLine)
            mclsWriteFile.SaveBatchSummary(iFNum, 11, fLine) 'defines d/t a/c output in the file
            ResetBatchFtgPROB()
        ElseIf giFracForm = 5 Then
            With gclsFracTab
                .iNodeCount = 1
                ReDim .mdAppK_GeoLimit(1)         'geometry check
                ReDim .mdAppK_L1max(1)            'Maximum L1 for Elizalde
                ReDim .mdAppK_L2Max(1)            'Maximum L2 for Elizalde
                ReDim .mbAppK_BritFracPass(1)
                ReDim .mbAppK_PlasticColPass(1)                 'passed plastic collapse results
                ReDim .mfSafeFacRes(1)
                ReDim .msAppKPassFail(1)
            End With

            Try
                Dim AppK As clsCalcAppK

                If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(1 / IN_MM, 1)
                AppK = New clsCalcAppK                  'PVRC Fracture Criteria
                AppK.SetAppKVars()
                AppK.CalcAppK(1, True)
                AppK.GetAppKReults()
                AppK.Dispose()
                AppK = Nothing
                mclsWriteFile.SaveBatchSummary(iFNum, 14, fLine) 'defines d/t a/c output in the file

            Catch ex As Exception
                ' A simulation still gets a line when the AppK calculation throws, with the
                ' line name and the error in place of the results.
                msBatchQA = "AppK Error - " + ex.Message
                WriteLine(iFNum, gutBatch(CInt(fLine)).sAnalysisName, msBatchQA)
            End Try
        Else

            If gutBatch(CInt(fLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(1 / IN_MM, 1)

            ' Clear the finish flag before the thread starts. Otherwise a True left over from the
            ' previous simulation would end the wait loop before this calculation has run.
            gbFracCalcFinish = False
            threadCalcFrac = New System.Threading.Thread(AddressOf BatchFTGandBS7910FracPROB)
            ' A thread start routine takes no arguments, so the line, final fatigue node and
            ' continue flag reach the worker through these class fields.
            mlFinalPt = lFinalPt
            mbContinue = bContinue
            mfLine = fLine
            threadCalcFrac.Start()

            ' Spins until the worker sets gbFracCalcFinish. The caller does not pump messages
            ' here, so the form does not repaint until the fracture step ends.
            Do While gbFracCalcFinish = False
            Loop

            'Save the modified variables back to the parent program
            lFinalPt = CInt(mlFinalPt)
            bContinue = mbContinue
            fLine = mfLine

            ' The worker has already signalled that it is done, so Join only waits for the thread
            ' to exit and then releases it.
            threadCalcFrac.Join()


            If gutBatch(CInt(fLine)).iFormulation = 1 Then
                mclsWriteFile.SaveBatchSummary(iFNum, 9, fLine) 'defines d/t a/c output in the file
            ElseIf gutBatch(CInt(fLine)).iFormulation = 2 Then
                mclsWriteFile.SaveBatchSummary(iFNum, 10, fLine) 'defines d/t a/c output in the file
            ElseIf gutBatch(CInt(fLine)).iFormulation = 4 Then
                mclsWriteFile.SaveBatchSummary(iFNum, 12, fLine) 'defines d/t a/c output in the file
            Else
                mclsWriteFile.SaveBatchSummary(iFNum, 13, fLine) 'defines d/t a/c output in the file
            End If

            'Set variables for favorite program that may be used for graphs out of batch
            If msBatchQA = "" Or msBatchQA Is Nothing Then
                garrdProbResults(2, giNumSimsRun) = gclsFtgTab.md_aDepth(CInt(gclsFtgTab.mfCnt - 1))

                If gclsFtgTab.iFlawType <> 4 Then
                    fSpecificLength = CType(2 * gclsFtgTab.md_cLength(CInt(gclsFtgTab.mfCnt - 1)), Single)
                ElseIf gclsFtgTab.iFlawType = 4 Then
                    fSpecificLength = CType(gclsFtgTab.md_cLength(CInt(gclsFtgTab.mfCnt - 1)), Single)
                End If

                garrdProbResults(1, giNumSimsRun) = fSpecificLength

                Dim fLifeYrs As Single
                fLifeYrs = System.Math.Round(gclsFtgTab.mfLife(CInt(gclsFtgTab.mfCnt - 1)) / 365, 3)
                garrdProbResults(0, giNumSimsRun) = System.Math.Round(gclsFtgTab.mfLife(CInt(gclsFtgTab.mfCnt - 1)) / 365, 3)

                ' A safety factor below 1 counts as a failure. For example, 0.95 stores 1.
                If gclsFracTab.mfSafetyFac < 1 Then 'failure
                    garrdProbResults(3, giNumSimsRun) = 1 'failure ALLOWABLE:=0,FAILURE:=1
                Else
                    garrdProbResults(3, giNumSimsRun) = 0
                End If

                garrdProbResults(4, giNumSimsRun) = fLine
                giNumSimsRun += 1
            End If

            threadCalcFrac = Nothing

        End If

        If Not mclsWriteFile Is Nothing Then mclsWriteFile.Dispose()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread that BatchCalcFracPROB starts. It takes its inputs from mlFinalPt,
    ''' mbContinue and mfLine and writes its results back to the gclsFracTab globals. Setting
    ''' gbFracCalcFinish to True must stay the last step, because the waiting caller reads those
    ''' globals as soon as the flag changes.
    ''' </summary>
    Private Sub BatchFTGandBS7910FracPROB()
        Dim fdAO As Double
        Dim fdCO As Double
        Dim fdLkBkRatio As Double
        Dim fdLeak As Double
        gclsFracTab.mbFracCalced = False

        mclsCalcBS7910 = New clsCalcBS79102A

        'PSF modifications
        With gclsFracTab
            ' The unfactored flaw sizes are cloned just before SetPSF changes them.
            If (giFracForm = 0 Or giFracForm = 3) And .bPSF Then
                .mdPSF_Origa = CType(.md_aDepth.Clone, Double())
                .mdPSF_Origc = CType(.md_cLength.Clone, Double())
                .SetPSF()
            End If
            'LBB
            If .bLBB And ((giFracForm = 0 Or giFracForm = 1) And .iSectionType = 1 _
                    And .iFracGeoOpts <> 2) Then
                mclsCalcBS7910.GeoLBB_1(1, mbContinue, fdLkBkRatio, fdCO)
            End If

            .miNode = 1
            mclsCalcBS7910.msFracStatus = "ACCEPTABLE"
            'Reinitialize array
            gclsFtgTab.mfSIFArr = New Single(2, UBound(.md_aDepth)) {}

        End With

        mclsCalcBS7910.SetCalcVars()

        mclsCalcBS7910.msFracStatus = "ACCEPTABLE"

        'Fracture loading PD 6493 and BS7910
        RecursiveFracFtgCalcsPROB(mclsCalcBS7910.mfCnt, mlFinalPt + 1)

        mclsCalcBS7910.GetCalcVars() 'redefine a returned value for the global variable. 

        'Replace old array with the new array outputs from the calculations
        gclsFracTab.mfCnt = mclsCalcBS7910.mfCnt - 1

        'leak before break
        With gclsFracTab
            If .bLBB And ((giFracForm = 0 Or giFracForm = 1) And .iSectionType = 1 _
                    And .iFracGeoOpts <> 2) Then
                mclsCalcBS7910.GeoLBB_2(fdAO, fdLeak, fdLkBkRatio)
                gclsFracTab.mbLBBLeak = Not mclsCalcBS7910.mbLBBLeak
                gclsFracTab.mdLkBkRatio = mclsCalcBS7910.mdLkBkRatio

            End If

            'Print data to the screen. 
            ReDim .msLBBResults(1)

            mclsCalcBS7910.LBBResult(1)
            gclsFracTab.msLBBResults = mclsCalcBS7910.msLBBResults

            If (giFracForm = 0 Or giFracForm = 3) And .bPSF Then
                'Return variables
                mclsCalcBS7910.RevertPSF()

                .md_aDepth = gd_aDepth.Clone
                .md_cLength = mclsCalcBS7910.md_cLength.Clone
                .fYs = mclsCalcBS7910.mfYs
                .fYsWM = mclsCalcBS7910.mfYsWM
                .fMaxMembrane = mclsCalcBS7910.mfMaxMembrane
                .fMaxBending = mclsCalcBS7910.mfMaxBending
                .dCTOD = mclsCalcBS7910.mdCTOD
                .dCTODWM = mclsCalcBS7910.mdCTODWM
            End If

            .mbFracCalced = True
        End With

        If gutBatch(CInt(mfLine)).iUnits = 2 Then gclsBatch.ConvertBatchFlaw(IN_MM, 1)

        If Not mclsCalcBS7910 Is Nothing Then
            mclsCalcBS7910.Dispose()
            mclsCalcBS7910 = Nothing
        End If

        'Thread conclusion
        gbFracCalcFinish = True

    End Sub

    ''' <summary>
    ''' Searches the fatigue nodes fBeginPt to fEndPt for the first one whose flaw fails the
    ''' fracture check, by bisection. If the start node fails, the search stops there. If the end
    ''' node passes, the whole range passes. Otherwise each half is searched in turn.
    ''' mclsCalcBS7910.mfCnt and msFracStatus are left at the last node evaluated, and GetCalcVars
    ''' reads them afterwards.
    ''' </summary>
    Private Sub RecursiveFracFtgCalcsPROB(ByVal fBeginPt As Single, ByVal fEndPt As Single)

        'Fracture calculation points
        mclsCalcBS7910.mfCnt = fBeginPt

        'Fracture loading PD 6493 and BS7910
        BatchFRACCalcs()

        ' The status test is a case-insensitive substring match on "ACCEPTABLE". Any status text
        ' that contains that word counts as a pass.
        If InStr(mclsCalcBS7910.msFracStatus.ToUpper, "ACCEPTABLE") = 0 Then
            Exit Sub
        End If

        mclsCalcBS7910.mfCnt = fEndPt

        BatchFRACCalcs()

        If InStr(mclsCalcBS7910.msFracStatus.ToUpper, "ACCEPTABLE") Then
            Exit Sub
        Else
            'call a recursive statement to determine if the middle of the two values passed is acceptable

            Dim fMiddlePt As Single

            ' mfCnt is a Single, so the midpoint can be fractional. For example, begin 2 and end
            ' 11 give 6.5, and the halves searched are 3 to 6.5 and 7.5 to 11. FracBatchSetVars
            ' indexes with CInt(mfCnt - 1), and CInt rounds halves to even, so 5.5 reads node 6.
            fMiddlePt = CType(fBeginPt + (fEndPt - fBeginPt) / 2, Single)

            ' The begin point is already known to pass, so the lower half starts one node later.
            RecursiveFracFtgCalcsPROB(fBeginPt + 1, fMiddlePt)

            If InStr(mclsCalcBS7910.msFracStatus.ToUpper, "ACCEPTABLE") = 0 Then
                Exit Sub
            Else
                RecursiveFracFtgCalcsPROB(fMiddlePt + 1, fEndPt)

            End If

        End If

    End Sub

#End Region

#Region "Test Functions"

    ''' <summary>
    ''' Series 0's data is saved, replaced with points 0 to 9 (mean 4.5) to read the statistics, and
    ''' then restored so the chart is unchanged.
    ''' </summary>
    Private Sub TestChartStatFunctions()

        Dim fTemp As Short = 0
        Dim cd As ChartDataSeriesCollection
        Dim dPoints() As PointF
        Dim pTempData() As PointF

        cd = frmMain.chrtFtgTab.ChartGroups(0).ChartData.SeriesList

        ReDim dPoints(9)

        'Get array of data from Chart after adding series
        pTempData = cd(0).PointData.CopyDataOut
        For fTemp = 0 To 9
            dPoints(fTemp).X = fTemp
            dPoints(fTemp).Y = fTemp
        Next
        cd(0).PointData.CopyDataIn(dPoints)
        'Access Statistic properties to generate calculated data

        Dim Mean As Double
        Dim StdDev As Double

        StdDev = cd(0).PointData.Statistics.StdDev
        Mean = cd(0).PointData.Statistics.Mean

        cd(0).PointData.CopyDataIn(pTempData)

    End Sub
#End Region

#Region "IDisposable Support"
    ' To detect redundant calls
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

                If Not (mclsCalcFtg Is Nothing) Then
                    mclsCalcFtg.Dispose()
                End If

                If Not (mclsCalcBS7910 Is Nothing) Then
                    mclsCalcBS7910.Dispose()
                End If

                If Not (mclsRead Is Nothing) Then
                    mclsRead.Dispose()
                End If

                If Not (mclsWriteFile Is Nothing) Then
                    mclsWriteFile.Dispose()

                End If


            End If

            mclsCalcFtg = Nothing
            mclsCalcBS7910 = Nothing
            mclsRead = Nothing
            mclsWriteFile = Nothing
        End If

        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put clean-up code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
