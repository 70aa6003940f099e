Module modGlobalVars
    '****************************************************************************
    'This program finds the stress intensity factor of a flaw in a component
    'In general, the stress intensity factor of the form:
    'K(Sij,depth,thickness,len,width,diameter,ratio,condition) =
    '    Sy(condition) * SQRT(pi * flawdepth) * F(depth/thickness,
    '                            len/width, depth/len, diameter/width)
    '****************************************************************************

    'clsTabRainflow holds the handler functions that will be called when the rainflow tab is clicked
    Public gclsRainTab As clsTabRainflow
    Public gclsFtgTab As clsTabFtg
    Public gclsFracTab As clsTabFrac
    Public gclsReportTab As clsTabReport
    Public gclsBatch As clsBatch
    ''' <summary>
    ''' Int16 stops at 32767, and VB checks integer arithmetic by default, so counting past that
    ''' raises an overflow exception.
    ''' </summary>
    Public giProRunNum As Int16
    Public gbCancel As Boolean 'to cancel the loading of an already selected project file
    Public gbEmbedToSurface As Boolean 'this will determine whether embedded flaws are evaluated as
    '                                surface flaws primarily for the BS7910 critera
    Public gbFracFTGCalc As Boolean ' This will determine whether to do just a fracture or just a fatigue calc
    Public gsTitle As String
    Public Const CR As String = vbCr ' line break in message texts
    ''' <summary>
    ''' Nothing until allocated.
    ''' </summary>
    Public gd_aDepth() As Double ' This will keep an array of the depth of the flaws which will be used to
    '                              graph sif vs. depth
    Public gfSpmFileTime As Single  'variable to keep track of spm file time and will be used if the 
    'desired life time is more than loads.
    'Units
    Public Const METRIC As Int16 = 0
    ''' <summary>
    ''' METRIC 0 and IMPERIAL 1 line up with the combo box indexes CheckCBOUnits selects.
    ''' </summary>
    Public Const IMPERIAL As Int16 = 1
    'Cycle Types
    Public Const CYCPRESSURE As Int16 = 0
    Public Const CYCSTRESS As Int16 = 1
    Public Const CYCAXIAL As Int16 = 2
    Public Const CYCMOMENT As Int16 = 3
    'FORMULATIONS
    Public Const BS7910 As Int16 = 0
    Public Const API579FTG As Int16 = 1
    Public Const SN As Int16 = 2
    ''' <summary>
    ''' Starts at 0 until assigned, which matches none of FULL_GALNETRA, FULL_ABS or DEMO.
    ''' </summary>
    Public giVersion As Int16 'This will keep track if this model is a demo, galnetra or abs version.
    Public Const FULL_GALNETRA As Int16 = 1
    Public Const FULL_ABS As Int16 = 2
    Public Const DEMO As Int16 = 3
    'Fracture Options
    Public Const BS7910CS As Int16 = 0
    Public Const BS7910FP As Int16 = 1
    Public Const SNDA As Int16 = 2
    'Rainflow method
    Public Const RHIST As Int16 = 0
    ''' <summary>
    ''' These codes are not in line order (RRATIO is 1, RPTRATIO 2, RPRESS 3), so go by name, not by
    ''' position in this list.
    ''' </summary>
    Public Const RPRESS As Int16 = 3
    Public Const RPTRATIO As Int16 = 2
    Public Const RRATIO As Int16 = 1
    Public Const RGMEAN As Int16 = 4
    Public gsLastFilePath As String 'keeps the last file path in to be used by the next file access.

    'Now let's add everything that's needed to do batch processing here since it's too much to save us
    'a lot of trouble. Let's add the batch processing variables here.
    Public gbBatchmode As Boolean ' this is the main mode of processing, so we will have to make sure that not only this variable is
    'true but everyother batchmode variable is taken care of.
    'Geometry
    Public Const CURVEDSHELL As Int16 = 1
    Public Const FLATPLATE As Int16 = 2
    'Case Types
    Public Const AXIAL As Int16 = 1
    Public Const CIRCUMFERENCE As Int16 = 2

    'flaw type
    Public Const TSURFACE As Int16 = 1
    Public Const TTHROUGH As Int16 = 2
    Public Const TEMBEDDED As Int16 = 3
    Public Const TEDGE As Int16 = 4

    'material type
    Public Const BASEMETAL As Int16 = 1
    Public Const WELDMETAL As Int16 = 2

    'weld types
    Public Const WELDTOE_HAZ As Int16 = 3


    'linear stress type
    Public Const INTERNALLOAD As Int16 = 1
    Public Const MECHANICLOAD As Int16 = 2

    'pipe type
    Public Const PIPE As Int16 = 0
    Public Const MANUAL As Int16 = 1
    Public Const SFILE As Int16 = 2
    'stress Intensity Type
    Public Const TNEITHER As Int16 = 0
    Public Const TFILE As Int16 = 1
    Public Const TUSER As Int16 = 2

    Public Const SHORTFLAW As Int16 = 1
    Public Const LONGFLAW As Int16 = 2
    'fracture assessment factor
    Public Const BS7608 As Int16 = 0
    Public Const DNV As Int16 = 1
    Public Const API579 As Int16 = 2
    Public Const DNVRPC203 As Int16 = 3
    Public Const USER As Int16 = 4

    Public giFracForm As Int16

    ''' <summary>
    ''' These restart at 0 and overlap the assessment factor codes just above; a code means
    ''' something only within its own group.
    ''' </summary>
    Public Const BS79102A As Int16 = 0
    Public Const BS79102B As Int16 = 1
    Public Const NG18 As Int16 = 2
    Public Const API579A As Int16 = 3
    Public Const API579B As Int16 = 4
    Public Const ANNEXK As Int16 = 5
    Public Const MODLNSEC As Int16 = 6


    'Constants for collecting geometric defaults for the min, max, increment and default values
    'for analysis of the allowable flaw sizes.
    'Constants for the percentage collect of geometric defaults for the min, max, increment and default values
    'for the dropdown box choice of flaw depth/length increments.
    'variables to not do an "over" do to user input.
    'working variables for the array
    Public Const GEOSINGLE As Int16 = 0
    Public Const GEOFATIGUE As Int16 = 1
    Public Const GEOCRITICAL As Int16 = 2
    'Case Types
    Public Const CSINNER As Int16 = 1
    Public Const CSOUTER As Int16 = 2

    Public Const THIN As Int16 = 1
    Public Const THICK As Int16 = 2

    'analysis types
    Public Const FTG_ONLY As Int16 = 0
    Public Const FRAC_ONLY As Int16 = 1
    Public Const FTG_FRAC As Int16 = 2
    Public Const CRIT_7910 As Int16 = 3
    Public Const CRIT_NG18 As Int16 = 4
    'S-N Fatigue
    Public Const SN_ONLY As Int16 = 5
    Public Const LOADCHARAC As Int16 = 6
    Public Const BATCHMODLNSEC As Int16 = 7


    'DeltaK table method
    Public Const DKMANUAL As Int16 = 0
    Public Const EQUATION As Int16 = 1

    'rtd ld evnts: rtd ld evnt choice
    Public Const RTD_ALLLD As Int16 = 0
    Public Const RTD_INFREQ As Int16 = 1

    Public Const SPM As Int16 = 1
    Public Const FTG As Int16 = 2
    Public Const CGD As Int16 = 3
    Public Const FR As Int16 = 4
    Public Const BCH As Int16 = 5
    Public Const SNA As Int16 = 6

    'total time
    Public gTotTimeSec As Long

    'this keeps the analysis start date for export file purposes
    Public gStartDate As DateTime

    ''' <summary>
    ''' FSINGLE to FCRIT run 1 to 3 while GEOSINGLE to GEOCRITICAL run 0 to 2, so the two sets
    ''' cannot be swapped for each other.
    ''' </summary>
    Public Const FSINGLE As Int16 = 1
    Public Const FFTG As Int16 = 2
    Public Const FCRIT As Int16 = 3


    Public Const MS As Int16 = 1
    Public Const NI As Int16 = 2


    ''' <summary>
    ''' NORMAL to UNIFORM and LIFE to SIMNUM each restart at 0, the same as DETERMINISTIC.
    ''' </summary>
    Public Const DETERMINISTIC As Int16 = 0
    Public Const PROBABILISTIC As Int16 = 1
    Public Const NORMAL As Int16 = 0
    Public Const LOGNORMAL As Int16 = 1
    Public Const WIEBULL As Int16 = 2
    Public Const UNIFORM As Int16 = 3
    Public Const LIFE As Int16 = 0
    Public Const LENGTH As Int16 = 1
    Public Const DEPTH As Int16 = 2
    Public Const FAILURE As Int16 = 3
    Public Const SIMNUM As Int16 = 4
    Public giNumSimsRun As Long


    Public gbStop As Boolean
    Public Const FRAC_NUM_BINS As Int32 = 100


    Public Const REGULARBATCH As Int16 = 0
    Public gbWriteBatchFiles As Boolean

    Public mbBatchLineImp As Boolean ' Will determine if we should display the impedrance effect
    Public mbBatchSpmSI As Boolean
    Public mbBatchImpSpmSI As Boolean

    ''' <summary>
    ''' A Structure is a value type: reading gutBatch(i) into a variable copies it, so changes must
    ''' be written back through the array element to last.
    ''' </summary>
    Structure BATCH_DATA ' This is a batch data file.
        Dim sAnalysisName As String

        Dim iFormulation As Int16
        Dim iUnits As Int16
        Dim iSectionType As Int16
        Dim iFlawType As Int16
        Dim iCSLoadType As Int16
        Dim iCSInOut As Int16
        Dim iOrientationType As Int16
        Dim iLocation As Int16
        Dim iRelativeOrient As Int16

        Dim fDepth As Single 'this is both the flaw depth whether thickness or d2H_Ratio
        Dim fLength As Single 'this is both the flaw length or dwidth ratio
        Dim fDiameter As Single 'this is both the tank diameter or d2D_Ratio
        Dim fPlateWidth As Single
        Dim fThickness As Single
        Dim fFlawDepth As Single 'this is the flaw depth for the critical analysis option, it could take
        ' the maximum depth and have more than one depth for the flaw tolerance and fatigue for this choice.

        'this would include the fracture parameters
        Dim sMatName As String
        Dim fYS As Single
        Dim dCbatch As Double
        Dim dm As Double
        Dim dC2batch As Double  'second delta K variables
        Dim dm2 As Double
        Dim dDeltaK As Double
        Dim fUTS As Single
        Dim fCTOD As Single
        Dim fCVN As Single
        Dim fCVNArea As Single
        Dim fE As Single
        Dim fPoisson As Single
        'if type is embedded flaw
        Dim sMatNameWM As String 'weld metal
        Dim fYSWM As Single
        Dim fUTSWM As Single
        Dim fCTODWM As Single

        Dim sStressStrainFile As String

        'spmfile(s)
        Dim sSpmFile As String

        'adding traction factors
        Dim fMemTF As Single
        Dim fBendTF As Single

        'mean stress parameter
        Dim fMeanStress As Single

        'Seems like the last project that we worked on last year has not gotten this far
        Dim fPriMem As Single
        Dim fPriBend As Single
        Dim fMaxMemMech As Single
        Dim fMaxBendMech As Single
        Dim fSecMem As Single
        Dim fSecBend As Single
        'end this addition

        'this would include the ftg parameters
        Dim iDKThresh As Int16
        Dim fExTime As Single
        Dim fExPrange As Single 'linear depth
        Dim fExFreq As Single
        'This would include the fcrit parameters which are geometry
        Dim fGeoLmt As Single 'geometry limit: flaw depth ratio if the flaw size ratio is reached then terminate analysis
        Dim fTimeLmt As Single 'time limit: elapse time in seconds if the flaw size at that time limit is not reached
        'then terminate analysis.
        'The following would include the partial safety factors
        Dim fPSFa As Single
        Dim fPSFy As Single
        Dim fPSFd As Single
        Dim fPSFs As Single
        ' the device for large flaws
        Dim iLBB As Int16

        'this would include whether to superimpose a random load condition
        Dim iSpmRandom As Int16
        Dim iFtgRetard As Int16

        'This would include the stress intensity correction for through flaws
        Dim iSCF As Int16
        Dim f_ktm As Single
        Dim f_ktb As Single
        Dim f_km As Single

        'rtd related parameters
        Dim fRtdMeanMem As Single 'mean stress load value for membrane rtd stress load analysis
        Dim fRtdMeanBend As Single 'mean stress load value for bending rtd stress load analysis
        Dim iRtdLdEvent As Int32 'r/t 1.728e-4 column index, right upper column data for rtd purposes
        Dim fRtdParam As Single 'normalized r/t column value for rtd purposes
    End Structure

    ''' <summary>
    ''' Nothing until ReDim'd, like the other batch arrays, so check before indexing.
    ''' </summary>
    Public gutBatch() As BATCH_DATA

    Structure SN_BATCH_DATA
        Dim sAnalysisName As String

        Dim iFormulation As Int16
        Dim iUnits As Int16

        Dim fWallThick As Single
        Dim sCrvDetail As String
        Dim fSNYS As Single
        Dim fThickEffLmt As Single
        Dim iSNCrv As Int16
        Dim iSNCrvLoc As Int16
        Dim fSlope1 As Single
        Dim fIntcpt1 As Single
        Dim fSlope2 As Single
        Dim fIntcpt2 As Single
        Dim dCycleLmt As Double

        Dim fThickExp As Single
        Dim iLdType As Int16
        Dim fMemTF As Single
        Dim fBendTF As Single

        Dim sSpmFile As String
        Dim fInfLdTime As Single
        Dim fPfLdMag As Single
        Dim fPfLdFreq As Single
        Dim fPMSumLmt As Single
        Dim fTimeLmt As Single
    End Structure

    Public gutSNBatch() As SN_BATCH_DATA

    'this will be used to save the rainflow batch variables
    Structure RAINFLOW_BATCH_DATA
        Dim sCaseName As String
        Dim iUnits As Int16 ' Length is metres or inches: 0=metric, 1 = imperial
        Dim iLoadType As Int16 'stress, pressure or combined pressure and stress options are available
        Dim fConvFact As Single 'only for imperial whether we would like to convert the stresses to ksi
        Dim fBinSz As Single 'Bin size to be used if we want to keep one bin please choose value less than 0
        Dim fRratioBinSz As Single 'Bin size to be used if we want to keep one bin please choose value less than 0
        Dim fPTBinSz As Single 'Bin size to be used if we want to keep one bin please choose value less than 0
        ''' <summary>
        ''' Both iSSI and iSSIAnal are Int16 from this one Dim.
        ''' </summary>
        Dim iSSI, iSSIAnal As Int16 'do not do SSI for 0.
        Dim fThick As Single 'Thickness at which the data is measured
        Dim iLinear As Int16 'tells us how the signal is linearized if need be
        Dim fDiamOrPlateW As Single
        Dim fDepth As Single
        Dim fLength As Single
        'This one will have the tractions
        Dim fMemTF As Single
        Dim fBendTF As Single
        Dim fYS As Single  'Yield stress
        Dim fFrac As Single 'this is the percentage of data passed for pressure data only

        Dim sFilePath As String
        Dim sFileName() As String
    End Structure

    Public gutLOADBatch() As RAINFLOW_BATCH_DATA
    ''' <summary>
    ''' Upper bounds are inclusive, so this holds 3 by 8 Singles; the first index spans 0 to 2, the
    ''' same range as GEOSINGLE to GEOCRITICAL.
    ''' </summary>
    Public gfGeoDefaults(2, 7) As Single

    Public Const MEAN As Int16 = 0
    Public Const STDDEV As Int16 = 1

    'increment choices
    Public Const FLAWDEPTH As Int16 = 0
    Public Const FLAWLENGTH As Int16 = 1
    Public Const EMBFLAWDEPTH As Int16 = 2

    Public Const WELDWIDTH As Int16 = 3

    Public Const SCF_KTM As Int16 = 4
    Public Const SCF_KTB As Int16 = 5
    Public Const SCF_KM As Int16 = 6

    'For fracture assessment choices

    Public Const TF_MEM As Int16 = 7
    Public Const TF_BEND As Int16 = 8

    'Mechanical load
    Public Const MAX_PRIMEM As Int16 = 9
    Public Const MAX_PRIBEND As Int16 = 10
    Public Const MAX_SECMEM As Int16 = 11
    Public Const MAX_SECBEND As Int16 = 12

    'material assessment
    Public Const BM_YS As Int16 = 13
    Public Const BM_UTS As Int16 = 14
    Public Const BM_CTOD As Int16 = 15
    Public Const WM_YS As Int16 = 16
    Public Const WM_UTS As Int16 = 17
    Public Const WM_CTOD As Int16 = 18

    'fatigue/SN geometry index

    Public Const FTG_C As Int16 = 19
    Public Const FTG_M As Int16 = 20

    'Dummy variable for debug with PVCRACK Monte Carlo
    Public gfDbgMm As Single
    Public gfDbgMb As Single
    Public gfDbgM1 As Single
    Public gfDbgM2 As Single
    Public gfDbgM3 As Single
    Public gbRGT As Boolean
    Public gbFtgCalcFinish As Boolean
    Public gbFracCalcFinish As Boolean

    'array that contains the values for all of the probabilistic 
    'output/reports.
    Public garrdProbResults(-1, -1) As Double


End Module
