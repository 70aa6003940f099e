Imports FlawCheck2008.clsEnums
Imports System.Drawing.Imaging
Imports System.Globalization
Imports FlawCheck2008.modUtils
Imports C1.Win.C1Chart

Public Class clsTabRainflow

    Public Enum eForm
        MainForm = 0
        AppendPressureForm = 1
    End Enum

    Public Enum eLoadType
        PressureLoad = 0
        StressLoad = 1
        ForceLoad = 2
        MomentLoad = 3
    End Enum

    Public Enum eLoadTypeNonFactor
        PressureLoadNonFactor = 0
        StressLoadNonFactor = 1
        ForceLoadNonFactor = 2
        MomentLoadNonFactor = 3
    End Enum

    Public Enum eSSIEqType
        Sachs_Equation = 0
        Rossin_Equation = 1
        Strain_Life_without_Mean_Stress_Correction = 2
    End Enum

    Public Enum eLoadUnits
        Metric = 0
        Imperial = 1
    End Enum

    Private m_fsInput As System.IO.FileStream
    Private m_frRead As System.IO.StreamReader
    Private m_frBinRead As System.IO.BinaryReader
    Private mfMinor As Single
    Private mfMajor As Single
    Private mfRev As Single

    Private miLoadUnits As Integer   ' Unit designator: 0 - metric, 1 - english

    Private mfOtherConvFact As Single ' Data to Stress conversion factor
    Private miLoadType As Integer   ' Loading type 0=Pressure 1=Stress 2=Force 3=Moment
    Private msRainUnits As String  ' Units text from rangetime file
    Private mbQYchk As Boolean 'Sets flag chk Geom/Dim & Mtl Props. - TEST TO SEE IF VARIABLES ARE DEFINED/IF NOT DEFINED - CHK InStr%) FUNCTIONS USED.
    Private mbQYC As Boolean 'Flag for ratcheting strain checked.
    Private miFtgForm As Integer 'Just signifies what form active when it is 0
    Private mbRainView As Boolean
    Private miFormSwitch As Integer

    'Rainflow QY code variables
    Private mfQYCThick As Single ' - Thickness
    Private mfQYCDiam As Single ' - Diameter
    Private mfQYCWidth As Single  'non-pipe dimension length in plane of cyclic stress
    Private mdQYDepth As Double 'non-pipe dimension length out of plane of cyclic stress
    Private mdQYLength As Double  'non-pipe dimension length
    Private mbQYLinear As Boolean  'Flag to signify linear extrapolation for S-N
    Private mfQYSNMemTF As Single
    Private mfQYSNBendTF As Single
    Private miQYType As Integer  '-QY Type.  1= 'pipe,  2= 'nozzle 3= 'dished head  4= 'band/boxes 5='General
    Private mfQYCys As Single  ' - Yield Stress
    Private mfQYFrac As Single
    Private mfQYSNResult As Single
    ''' <summary>
    ''' Indices 1 to 11 hold the SPM inputs in the order read by SetQYEVals; index 0 is not read.
    ''' </summary>
    Public mfGeoSpmEqDef(11) As Single 'SPM Eq. definitional arrays
    Private mbGeoDefShort As Boolean
    Private mfSNMtlSlope As Single
    Private mfSNMtlSlope2 As Single
    Private mdSNMtlCycleLmt As Double
    Private mfSNMtlIntcpt As Single
    Private mbCharted As Boolean

    Private mdQYieldCycle As Double
    Private mbRainCancel As Boolean
    Private miRainChart As Integer

    Private mfLoadRgBin As Single
    Private mfLoadRateBin As Single
    Private mfRRatioBin As Single
    Private mfMeanBin As Single
    Private msHistBaseDt As String
    Private msOldUnits As String

    Private msGlobalFrmUnits As String
    Private msAppendFileUnits As String
    Private mbRGMFile As Boolean

    Private msDescription As String

    'rangetime arrays/vars to add to global
    Private mfNewTime As Single
    Private mfTotalTime As Single
    Private mfOldTime As Single
    Private mfNewMeanPressure As Single
    Private mfNewMaxRange As Single

    Private mfMaxP As Single
    Private mfNewMaxP As Single
    Private mfMaxrange As Single
    Private mfMeanPressure As Single
    Private mlRgCount As Long
    Private mfMeanLoad As Single
    '---------------
    'RGT GLOBAL VARS 
    '----------------

    Private mfAbsMaxRange As Single
    Private mfPTAbsMaxRg As Single
    Private mfRratioAbsMaxRg As Single

    Private mbFRead As Boolean
    Private mlRainPMax As Long

    Private mbResetRainTab As Boolean ' allows reset of rgt file vars
    ''' <summary>
    ''' One plus the index of the first histogram bar in view; 1 shows every bar.
    ''' </summary>
    Private mlBinScroll As Long
    Private mbViewRGFile As Boolean

    Private mbBatchChart As Boolean
    Private mbChart As Boolean
    Private mbUserClick As Boolean
    Private miListIndex As Short
    '--------------
    'RGT GLOBAL ARRAYS  ------------
    '--------------
    Public mfPressure() As Single       ' Stress array

    Public msTimeArr() As String        ' time/date array
    Public mfMaxMinHistory() As Single  ' Pressure history array
    Public msTimeStep() As String  'changed this to String 042310
    Public msFileList() As String
    Public mfHistPreSort() As Single 'adding 11/2010 for RGT post-sort data
    Private mfDBIN As Single
    Private mbNewRain As Boolean

    '--------------
    ' GLOBAL RAINFLOW ARRAYS
    '--------------
    Public mfRange() As Single
    ''' <summary>
    ''' Shares its index with mfRange: entry i is the mean of the cycle whose range is mfRange(i).
    ''' </summary>
    Public mfXmean() As Single
    Public mfPTRatio() As Single
    Public mfRratio() As Single
    Public mfPrange() As Single
    Public mfPTRange() As Single
    Public mfRratioRange() As Single
    Public mfRratioFreq() As Single
    Public mfPTFreq() As Single
    Public mfFreq() As Single
    Public mfMeanBins() As Single
    Public mfSpmFileFreq() As Single
    Public mfSpmFilePRange() As Single
    'FROM frmRainflow_SpmEQ
    Private mfPlotCycle As Single
    Private mbBinChanged As Boolean
    Public msRgmFile As String
    '--------------
    'RAATCH VARS  ------------
    '--------------
    Public mdSpeca1 As Double    'ratchet strain limit

    'reads values from a csv file characterization..
    Public mbReadCSV As Boolean    'TRUE if we are dealing with a CSV file
    'Worksheet Class Calc Variables
    Public mutMeanPts() As RAIN_MEAN_DATA
    'Contour graph variables
    Private setGrid As C1.Win.C1Chart3D.Chart3DDataSetGrid

    Property iLoadUnits() As Integer
        Get
            Return miLoadUnits
        End Get
        Set(ByVal value As Integer)
            miLoadUnits = value
        End Set
    End Property
    Property fOtherConvFact() As Single
        Get
            Return mfOtherConvFact
        End Get
        Set(ByVal value As Single)
            mfOtherConvFact = value
        End Set
    End Property
    Property iLoadType() As Integer
        Get
            Return miLoadType
        End Get
        Set(ByVal value As Integer)
            miLoadType = value
        End Set
    End Property
    Property sRainUnits() As String
        Get
            Return msRainUnits
        End Get
        Set(ByVal value As String)
            msRainUnits = value
        End Set
    End Property
    Property sOldUnits() As String
        Get
            Return msOldUnits
        End Get
        Set(ByVal value As String)
            msOldUnits = value
        End Set
    End Property
    Property bQYchk() As Boolean
        Get
            Return mbQYchk
        End Get
        Set(ByVal value As Boolean)
            mbQYchk = value
        End Set
    End Property
    Property bQYC() As Boolean
        Get
            Return mbQYC
        End Get
        Set(ByVal value As Boolean)
            mbQYC = value
        End Set
    End Property

    Property iFtgForm() As Integer
        Get
            Return miFtgForm
        End Get
        Set(ByVal value As Integer)
            miFtgForm = value
        End Set
    End Property
    Property bRainView() As Boolean
        Get
            Return mbRainView
        End Get
        Set(ByVal value As Boolean)
            mbRainView = value
        End Set
    End Property
    Property iFormSwitch() As Integer
        Get
            Return miFormSwitch
        End Get
        Set(ByVal value As Integer)
            miFormSwitch = value
        End Set
    End Property
    Property fQYCThick() As Single
        Get
            Return mfQYCThick
        End Get
        Set(ByVal value As Single)
            mfQYCThick = value
        End Set
    End Property
    Property fQYCDiam() As Single
        Get
            Return mfQYCDiam
        End Get
        Set(ByVal value As Single)
            mfQYCDiam = value
        End Set
    End Property
    Property fQYCWidth() As Single
        Get
            Return mfQYCWidth
        End Get
        Set(ByVal value As Single)
            mfQYCWidth = value
        End Set
    End Property
    Property dQYCDepth() As Double
        Get
            Return mdQYDepth
        End Get
        Set(ByVal value As Double)
            mdQYDepth = value
        End Set
    End Property
    Property dQYCLength() As Double
        Get
            Return mdQYLength
        End Get
        Set(ByVal value As Double)
            mdQYLength = value
        End Set
    End Property
    Property bQYSNLinear() As Boolean
        Get
            Return mbQYLinear
        End Get
        Set(ByVal value As Boolean)
            mbQYLinear = value
        End Set
    End Property
    Property fQYSNMemTF() As Single
        Get
            Return mfQYSNMemTF
        End Get
        Set(ByVal value As Single)
            mfQYSNMemTF = value
        End Set
    End Property
    Property fQYSNBendTF() As Single
        Get
            Return mfQYSNBendTF
        End Get
        Set(ByVal value As Single)
            mfQYSNBendTF = value
        End Set
    End Property
    Property iQYType() As Integer
        Get
            Return miQYType
        End Get
        Set(ByVal value As Integer)
            miQYType = value
        End Set
    End Property
    Property fQYCys() As Single
        Get
            Return mfQYCys
        End Get
        Set(ByVal value As Single)
            mfQYCys = value
        End Set
    End Property
    Property fQYCFraction() As Single
        Get
            Return mfQYFrac
        End Get
        Set(ByVal value As Single)
            mfQYFrac = value
        End Set
    End Property
    Property fQYSNResult() As Single
        Get
            Return mfQYSNResult
        End Get
        Set(ByVal value As Single)
            mfQYSNResult = value
        End Set
    End Property
    ''' <summary>
    ''' Indexing the class instance with an integer reads and writes mfGeoSpmEqDef.
    ''' </summary>
    Default Property fGeoSpmEqDef(ByVal iIdx As Integer) As Single
        Get
            Return mfGeoSpmEqDef(iIdx)
        End Get
        Set(ByVal value As Single)
            mfGeoSpmEqDef(iIdx) = value
        End Set
    End Property
    Property bGeoDefShort() As Boolean
        Get
            Return mbGeoDefShort
        End Get
        Set(ByVal value As Boolean)
            mbGeoDefShort = value
        End Set
    End Property
    Property fSNMtlSlope() As Single
        Get
            Return mfSNMtlSlope
        End Get
        Set(ByVal value As Single)
            mfSNMtlSlope = value
        End Set
    End Property
    Property fSNMtlSlope2() As Single
        Get
            Return mfSNMtlSlope2
        End Get
        Set(ByVal value As Single)
            mfSNMtlSlope2 = value
        End Set
    End Property
    Property dSNMtlCycleLmt() As Double
        Get
            Return mdSNMtlCycleLmt
        End Get
        Set(ByVal value As Double)
            mdSNMtlCycleLmt = value
        End Set
    End Property
    Property fSNMtlIntcpt() As Single
        Get
            Return mfSNMtlIntcpt
        End Get
        Set(ByVal value As Single)
            mfSNMtlIntcpt = value
        End Set
    End Property
    Property bCharted() As Boolean
        Get
            Return mbCharted
        End Get
        Set(ByVal value As Boolean)
            mbCharted = value
        End Set
    End Property


    Property dQYieldCycle() As Double
        Get
            Return mdQYieldCycle
        End Get
        Set(ByVal value As Double)
            mdQYieldCycle = value
        End Set
    End Property
    Property bRainCancel() As Boolean
        Get
            Return mbRainCancel
        End Get
        Set(ByVal value As Boolean)
            mbRainCancel = value
        End Set
    End Property

    Property iRainChart() As Integer
        Get
            Return miRainChart
        End Get
        Set(ByVal value As Integer)
            miRainChart = value
        End Set
    End Property
    Property fLoadRgBin() As Single
        Get
            Return mfLoadRgBin
        End Get
        Set(ByVal value As Single)
            mfLoadRgBin = value
        End Set
    End Property
    Property fLoadRateBin() As Single
        Get
            Return mfLoadRateBin
        End Get
        Set(ByVal value As Single)
            mfLoadRateBin = value
        End Set
    End Property
    Property fRRatioBin() As Single
        Get
            Return mfRRatioBin
        End Get
        Set(ByVal value As Single)
            mfRRatioBin = value
        End Set
    End Property
    Property fMeanBin() As Single
        Get
            Return mfMeanBin
        End Get
        Set(ByVal value As Single)
            mfMeanBin = value
        End Set
    End Property
    Property sHistBaseDt() As String
        Get
            Return msHistBaseDt
        End Get
        Set(ByVal value As String)
            msHistBaseDt = value
        End Set
    End Property
    Property sGlobalFrmUnits() As String
        Get
            Return msGlobalFrmUnits
        End Get
        Set(ByVal value As String)
            msGlobalFrmUnits = value
        End Set
    End Property
    Property sAppendFileUnits() As String
        Get
            Return msAppendFileUnits
        End Get
        Set(ByVal value As String)
            msAppendFileUnits = value
        End Set
    End Property
    Property bRGMFile() As Boolean
        Get
            Return mbRGMFile
        End Get
        Set(ByVal value As Boolean)
            mbRGMFile = value
        End Set
    End Property
    Property fNewTime() As Single
        Get
            Return mfNewTime
        End Get
        Set(ByVal value As Single)
            mfNewTime = value
        End Set
    End Property

    Property fTotalTime() As Single
        Get
            Return mfTotalTime
        End Get
        Set(ByVal value As Single)
            mfTotalTime = value
        End Set
    End Property

    Property fOldTime() As Single
        Get
            Return mfOldTime
        End Get
        Set(ByVal value As Single)
            mfOldTime = value
        End Set
    End Property

    Property fNewMeanPressure() As Single
        Get
            Return mfNewMeanPressure
        End Get
        Set(ByVal value As Single)
            mfNewMeanPressure = value
        End Set
    End Property
    Property fNewMaxRange() As Single
        Get
            Return mfNewMaxRange
        End Get
        Set(ByVal value As Single)
            mfNewMaxRange = value
        End Set
    End Property

    Property fMaxP() As Single
        Get
            Return mfMaxP
        End Get
        Set(ByVal value As Single)
            mfMaxP = value
        End Set
    End Property
    Property fNewMaxP() As Single
        Get
            Return mfNewMaxP
        End Get
        Set(ByVal value As Single)
            mfNewMaxP = value
        End Set
    End Property
    Property fMaxrange() As Single
        Get
            Return mfMaxrange
        End Get
        Set(ByVal value As Single)
            mfMaxrange = value
        End Set
    End Property
    Property fMeanPressure() As Single
        Get
            Return mfMeanPressure
        End Get
        Set(ByVal value As Single)
            mfMeanPressure = value
        End Set
    End Property
    Property fHistPreSort(ByVal lIdx As Long) As Single
        Get
            Return mfHistPreSort(lIdx)
        End Get
        Set(ByVal value As Single)
            mfHistPreSort(lIdx) = value
        End Set
    End Property
    Property fPressure(ByVal lIdx As Long) As Single
        Get
            Return mfPressure(lIdx)
        End Get
        Set(ByVal value As Single)
            mfPressure(lIdx) = value
        End Set
    End Property


    Property sTimeArr(ByVal lidx As Long) As String
        Get
            Return msTimeArr(lidx)
        End Get
        Set(ByVal value As String)
            msTimeArr(lidx) = value
        End Set
    End Property
    Property sTimeStep(ByVal lIdx As Long) As String
        Get
            Return msTimeStep(lIdx)
        End Get
        Set(ByVal value As String)
            msTimeStep(lIdx) = value
        End Set
    End Property

    Property fMaxMinHistory(ByVal lIdx As Long) As Single
        Get
            Return mfMaxMinHistory(lIdx)
        End Get
        Set(ByVal value As Single)
            mfMaxMinHistory(lIdx) = value
        End Set
    End Property

    Property sFileList(ByVal lIdx As Long) As String
        Get
            Return msFileList(lIdx)
        End Get
        Set(ByVal value As String)
            msFileList(lIdx) = value
        End Set
    End Property
    Property sDescription() As String
        Get
            Return msDescription
        End Get
        Set(ByVal value As String)
            msDescription = value
        End Set
    End Property
    Property lRgCount() As Long
        Get
            Return mlRgCount
        End Get
        Set(ByVal value As Long)
            mlRgCount = value
        End Set
    End Property
    Property fMeanLoad() As Single
        Get
            Return mfMeanLoad
        End Get
        Set(ByVal value As Single)
            mfMeanLoad = value
        End Set
    End Property
    Property fRange(ByVal lIdx As Long) As Single
        Get
            Return mfRange(lIdx)
        End Get
        Set(ByVal value As Single)
            mfRange(lIdx) = value
        End Set
    End Property

    Property fXmean(ByVal lIdx As Long) As Single
        Get
            Return mfXmean(lIdx)
        End Get
        Set(ByVal value As Single)
            mfXmean(lIdx) = value
        End Set
    End Property

    Property fAbsMaxRange() As Single
        Get
            Return mfAbsMaxRange
        End Get
        Set(ByVal value As Single)
            mfAbsMaxRange = value
        End Set
    End Property

    Property fPTRatio(ByVal lIdx As Long) As Single
        Get
            Return mfPTRatio(lIdx)
        End Get
        Set(ByVal value As Single)
            mfPTRatio(lIdx) = value
        End Set
    End Property
    Property fPTAbsMaxRg() As Single
        Get
            Return mfPTAbsMaxRg
        End Get
        Set(ByVal value As Single)
            mfPTAbsMaxRg = value
        End Set
    End Property
    Property fRratio(ByVal lIdx As Long) As Single
        Get
            Return mfRratio(lIdx)
        End Get
        Set(ByVal value As Single)
            mfRratio(lIdx) = value
        End Set
    End Property
    Property fRratioAbsMaxRg() As Single
        Get
            Return mfRratioAbsMaxRg
        End Get
        Set(ByVal value As Single)
            mfRratioAbsMaxRg = value
        End Set
    End Property

    Property bFRead() As Boolean
        Get
            Return mbFRead
        End Get
        Set(ByVal value As Boolean)
            mbFRead = value
        End Set
    End Property

    Property lRainPMax() As Long
        Get
            Return mlRainPMax
        End Get
        Set(ByVal value As Long)
            mlRainPMax = value
        End Set
    End Property
    Property bResetRainTab() As Boolean
        Get
            Return mbResetRainTab
        End Get
        Set(ByVal value As Boolean)
            mbResetRainTab = value
        End Set
    End Property
    Property lBinScroll() As Long
        Get

            Return mlBinScroll
        End Get
        Set(ByVal value As Long)
            mlBinScroll = value
        End Set
    End Property
    Property bViewRGFile() As Boolean
        Get
            Return mbViewRGFile
        End Get
        Set(ByVal value As Boolean)
            mbViewRGFile = value
        End Set
    End Property
    Property bBatchChart() As Boolean
        Get
            Return mbBatchChart
        End Get
        Set(ByVal value As Boolean)
            mbBatchChart = value
        End Set
    End Property

    Property bNewRain() As Boolean
        Get
            Return mbNewRain
        End Get
        Set(ByVal value As Boolean)
            mbNewRain = value
        End Set
    End Property

    Property bChart() As Boolean
        Get
            Return mbChart
        End Get
        Set(ByVal value As Boolean)
            mbChart = value
        End Set
    End Property

    Property bUserClick() As Boolean
        Get
            Return mbUserClick
        End Get
        Set(ByVal value As Boolean)
            mbUserClick = value
        End Set
    End Property
    Property iListIndex() As Short
        Get
            Return miListIndex
        End Get
        Set(ByVal value As Short)
            miListIndex = value
        End Set
    End Property
    Property fDBIN() As Single
        Get
            Return mfDBIN
        End Get
        Set(ByVal value As Single)
            mfDBIN = value
        End Set
    End Property

    Property bBinChanged() As Boolean
        Get
            Return mbBinChanged
        End Get
        Set(ByVal value As Boolean)
            mbBinChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Index 0 of the load list is stress, which matches iLoadType 1.
    ''' </summary>
    Public Sub InitializeVars()
        'Initializes global variables if no file is opened yet.
        ReDim mfGeoSpmEqDef(11) 'Define the global geometry array.
        frmMain.cboUnitsLoad.SelectedIndex = 0
        frmMain.cboTypeLoad.SelectedIndex = 0
        Call SetUnitConversionsVars(iLoadUnits)
        frmMain.ResetRainTab = True
        Call LoadType_Rain()
        iLoadType = 1
        iLoadUnits = 0
    End Sub

    ''' <summary>
    ''' Passes the SPM inputs to the fatigue tab. The depth and length arrays are sized to 1 and
    ''' only index 1 is written.
    ''' </summary>
    Public Sub SetQYECalcVals()
        Const NSDRAD As Integer = 1
        With gclsRainTab
            gclsFtgTab.bSNLinear = .bQYSNLinear
            gclsFtgTab.fYs = .fQYCys
            gclsFtgTab.fPipeDForm = .fQYCDiam
            gclsFtgTab.fWallThickForm = .fQYCThick
            ReDim gclsFtgTab.md_aDepth(NSDRAD)
            ReDim gclsFtgTab.md_cLength(NSDRAD)
            gclsFtgTab.md_aDepth(NSDRAD) = .mdQYDepth
            gclsFtgTab.md_cLength(NSDRAD) = .mdQYLength
        End With
    End Sub
    ''' <summary>
    ''' While frmMain.ResetRainTab is False, the load combo, chart and history arrays are left as
    ''' they are.
    ''' </summary>
    Public Sub SetUnitsRainTab(ByVal iUnits As Integer)

        If iUnits = 0 Then 'Metric Units
            Call SetUnitConversionsVars(iUnits)
            iLoadUnits = 0
            If frmMain.ResetRainTab Then
                Call ResetLoadCbo(iLoadUnits)
                Call ResetRain()
                Call LoadType_Rain()
            End If
        Else
            Call SetUnitConversionsVars(iUnits)
            iLoadUnits = 1
            If frmMain.ResetRainTab Then
                Call ResetLoadCbo(iLoadUnits)
                Call ResetRain()
                Call LoadType_Rain()
            Else
                Call SetQYEVals()
            End If
        End If

    End Sub


    ''' <summary>
    ''' The item order is fixed. SetLoadType, LoadType_Rain, UnitsConversion and SetChartHistLbls
    ''' all read SelectedIndex, with 4 meaning Other.
    ''' </summary>
    Public Sub ResetLoadCbo(ByVal iUnits As Integer)
        'V4.18 changed item #4 from ring force to working stress.
        With frmMain
            .cboTypeLoad.Items.Clear()
            If iUnits = 0 Then
                .cboTypeLoad.Items.Add("Stress (MPa)")
                .cboTypeLoad.Items.Add("Pressure (kPa)")
                .cboTypeLoad.Items.Add("Force (N)")
                .cboTypeLoad.Items.Add("Moment (N-mm)")
                .cboTypeLoad.Items.Add("Other (Mpa/unit)")
            Else
                .cboTypeLoad.Items.Add("Stress (psi)")
                .cboTypeLoad.Items.Add("Pressure (psi)")
                .cboTypeLoad.Items.Add("Force (lbf)")
                .cboTypeLoad.Items.Add("Moment (lbf-in)")
                .cboTypeLoad.Items.Add("Other (psi/unit)")
            End If
            .cboTypeLoad.SelectedIndex = 0

        End With
    End Sub

    ''' <summary>
    ''' ResetRainFrmVals clears mfOtherConvFact through ResetGblfrmRain, so the factor is saved
    ''' first and restored. Combo index to iLoadType: 0 stress gives 1, 1 pressure gives 0, 2 force
    ''' gives 2, 3 moment gives 3, and 4 other gives 1 (stress) with a user factor.
    ''' </summary>
    Public Sub SetLoadType()
        Dim fKeepConvFact As Single

        fKeepConvFact = fOtherConvFact
        With frmMain
            If bRainView = False Then Call ResetRainFrmVals()
            fOtherConvFact = fKeepConvFact
            If .cboTypeLoad.SelectedIndex = 0 Then
                iLoadType = 1
            ElseIf .cboTypeLoad.SelectedIndex = 1 Then
                iLoadType = 0
            ElseIf .cboTypeLoad.SelectedIndex = 2 Then
                iLoadType = 2
            ElseIf .cboTypeLoad.SelectedIndex = 3 Then
                iLoadType = 3
            ElseIf .cboTypeLoad.SelectedIndex = 4 Then
                iLoadType = 1
                fOtherConvFact = SetOtherConvFac()
            End If

            Call LoadType_Rain()
            .iRainLstIdx = .cboTypeLoad.SelectedIndex
        End With
    End Sub
    ''' <summary>
    ''' Repeats until a nonzero number is entered. A blank answer or Cancel (InputBox returns "")
    ''' ends the loop, switches back to Stress and returns 0. The prompt is pre-filled with the
    ''' current factor.
    ''' </summary>
    Private Function SetOtherConvFac() As Object
        Dim vOtherConv As String
        'V4.17 forces at least 1 digit right of the decimal 
        '       to avoid rounding on output
        Dim bRctInput As Boolean
        Dim fOtherConvr As Single
        Dim sUnits As String

        bRctInput = True
        Do While bRctInput 'this was done in PRESSURE as part of data input, I just added it here for other conv.
            vOtherConv = fOtherConvFact
            If iLoadUnits = 0 Then
                sUnits = "[MPa/unit]."
            Else
                sUnits = "[psi/unit]."
            End If
            vOtherConv = InputBox("Enter the data conversion factor in " & sUnits, _
                                  "Data to Stress Conversion", vOtherConv)
            If Not String.IsNullOrEmpty(vOtherConv) Then
                If IsNumeric(vOtherConv) Then
                    If CDbl(vOtherConv) <> 0 Then
                        ' The text is converted to Single using the current culture's number
                        ' format.
                        fOtherConvr = vOtherConv
                        bRctInput = False
                    Else
                        MessageBox.Show("Please enter a " & _
                          "NON-Zero conversion factor.", _
                          "Data Error", MessageBoxButtons.OK, _
                          MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Please enter a " & _
                          "NUMERIC conversion factor.", _
                           "Data Error", MessageBoxButtons.OK, _
                          MessageBoxIcon.Exclamation)
                End If
            Else
                'MAKE SURE PRESSURE IS ON
                bRctInput = False
                iLoadType = 1 'Sets choice to stress
                frmMain.cboTypeLoad.SelectedIndex = 0 'Sets cbo to stress.
            End If

        Loop
        SetOtherConvFac = fOtherConvr
    End Function

    ''' <summary>
    ''' Indices 0 and 4 both show stress units. In English units, pressure and stress both use psi.
    ''' </summary>
    Public Sub LoadType_Rain()
        ' This subroutine is used to set the correct prompts, labels and etc.
        ' for the rainflow stress cycle counting module based
        ' on the type of loading/stress selected.

        With frmMain
            If .cboTypeLoad.SelectedIndex = 1 Then 'pressure in kPa
                .lblRainBinSz.Text = "User Selected Pressure Range Bin Size:"
                .lblRainMnBin.Text = "User Selected Mean Pressure Bin Size:"
                If iLoadUnits = 0 Then
                    ' metric units in effect
                    sRainUnits = "kPa"
                Else
                    ' english units in effect
                    sRainUnits = "psi"
                End If

            ElseIf .cboTypeLoad.SelectedIndex = 0 Or _
                .cboTypeLoad.SelectedIndex = 4 Then
                .lblRainBinSz.Text = "User Selected Stress Range Bin Size:"
                .lblRainMnBin.Text = "User Selected Mean Stress Bin Size:"
                If iLoadUnits = 0 Then
                    ' metric units in effect
                    sRainUnits = "MPa"
                Else
                    ' english units in effect
                    sRainUnits = "psi"
                End If


            ElseIf .cboTypeLoad.SelectedIndex = 2 Then 'force/load in N
                .lblRainBinSz.Text = "User Selected Load Range Bin Size:"
                .lblRainMnBin.Text = "User Selected Mean Load Bin Size:"
                If iLoadUnits = 0 Then
                    ' metric units in effect
                    sRainUnits = "N"
                Else
                    ' english units in effect
                    sRainUnits = "lbf"
                End If

            ElseIf .cboTypeLoad.SelectedIndex = 3 Then 'moment in N-mm
                .lblRainBinSz.Text = "User Selected Moment Range Bin Size:"
                .lblRainMnBin.Text = "User Selected Mean Moment Bin Size:"
                If iLoadUnits = 0 Then
                    ' metric units in effect
                    sRainUnits = "N-mm"
                Else
                    ' english units in effect
                    sRainUnits = "lbf-in"
                End If

            End If

            'Set LblBin Unit sizes
            SetRainTabUnits(sRainUnits)
            If bRainView = False Then .chkLoadQYC.CheckState = CheckState.Unchecked
        End With
    End Sub
    Sub SetRainTabUnits(ByVal sUnits As String)
        With frmMain
            .lblRainBinRgUnits.Text = sUnits
            .lblRainMnBinUnits.Text = sUnits
        End With
    End Sub
    ''' <summary>
    ''' bQYchk True opens frmRainflow_SpmEq for entry; ViewSpmEqInputs sets it False for viewing
    ''' only. While a file is being loaded (bRainView) the form is not shown.
    ''' </summary>
    Public Sub ChkSpmEqCode()
        bQYchk = True
        With frmMain
            If .chkLoadQYC.CheckState = CheckState.Checked Then
                iFtgForm = 0
                bQYC = True
                .cmdLoadQYC.Enabled = True

                ' Display the variable entry form

                If bRainView = False Then frmRainflow_SpmEq.ShowDialog()

            Else
                bQYC = False
                .cmdLoadQYC.Enabled = False

            End If
            'Chart if not viewing and different files being opened
            If bRainView = False Then
                If .chkLoadQYC.CheckState = CheckState.Checked And .cboRainChart.Enabled _
                    And .cboRainChart.Text <> "" Then
                    .cboRainChart.SelectedIndex = 0
                    Call CboRainChartCode()
                End If
            End If
        End With

    End Sub
    Public Sub ViewSpmEqInputs()

        ' Form is being displayed to view only
        bQYchk = False
        ' Show the form
        frmRainflow_SpmEq.ShowDialog()
        'Chart if different files being opened
        With frmMain
            If bRainView = False Then
                If .chkLoadQYC.CheckState = CheckState.Checked And .cboRainChart.Enabled _
                   And .cboRainChart.Text <> "" Then
                    .cboRainChart.SelectedIndex = 0
                    Call CboRainChartCode()
                    bCharted = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' The history arrays are cut to one element so the dialog starts empty. iModule -1 makes the
    ''' charts read the rainflow arrays rather than the spectrum arrays. bBatchChart is True only
    ''' while the new chart is being set up.
    ''' </summary>
    Public Sub CmdNewRainflow()
        dQYieldCycle = Nothing
        bRainCancel = False
        gclsReportTab.iModule = -1 'set s/n stuff to false to clear going backwards to S-N 
        'Reset the bin sizes and files to blank and remove any pressure array
        Call ResetBins()
        ReDim mfPressure(0)
        ReDim msTimeArr(0)
        iFormSwitch = 1
        frmRainflow_New.ShowDialog()
        'Plot the outcome if applicable, if not don't do anything
        With frmMain
            If bRainCancel = False Then

                lBinScroll = 2

                bViewRGFile = True
                bBatchChart = True
                ' Adjust the bar width of the load characterization chart.
                Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)
                Call LblBinSize(1)

                'Added to reset box Bin Size textboxes for range chart when coming back from viewing the chart
                Call SetRainChartCBO(.cboRainChart)
                .cboRainChart.SelectedIndex = 0
                .cboRainChart.Text = "Load Range Histogram"

                ' With mbNewRain True, Save_RangeMean writes an .rgt file.
                mbNewRain = True

                bBatchChart = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' The order of items here is what SetRainChart decodes. Rate, R-ratio and range/mean need
    ''' per-cycle data and are left out for RGM files. Load History is only listed outside the S-N
    ''' module (iModule &lt; 0).
    ''' </summary>
    Public Sub SetRainChartCBO(ByRef cboLoad As ComboBox)
        cboLoad.Items.Clear()
        cboLoad.Items.Add("Load Range Histogram")
        If bRGMFile = False Then
            cboLoad.Items.Add("Load Rate Histogram")
            cboLoad.Items.Add("R-Ratio Histogram")
        End If
        If gclsReportTab.iModule < 0 Then
            cboLoad.Items.Add("Load History")
        End If
        If bRGMFile = False Then
            cboLoad.Items.Add("Load Range/Mean Histogram")
        End If
    End Sub

    ''' <summary>
    ''' -1 means no bin size has been chosen yet. The chart routines only restore a stored size that
    ''' is not -1, and GetBinRg2 computes a default mean bin when fMeanBin is -1.
    ''' </summary>
    Private Sub ResetBins()
        iRainChart = 0 'Range Graph
        fLoadRgBin = -1
        fLoadRateBin = -1
        fRRatioBin = -1
        fMeanBin = -1
    End Sub
    Public Sub ResetRGTRainVars()
        fNewTime = 0
        fTotalTime = 0
        fOldTime = 0
        fNewMeanPressure = 0
        fNewMaxRange = 0
        fMaxP = 0
        fMaxrange = 0
        fMeanPressure = 0
    End Sub
    ''' <summary>
    ''' Returns False and sets fConversFact to -1 (through AppendUnitsError) when the file's units
    ''' or load type differ from the form. New data gets 1, or the user factor for Other. When
    ''' appending with Other, the factor is replaced by fOtherConvFact at the end, but the return
    ''' value from the checks still stands.
    ''' </summary>
    Public Function UnitsConversion(ByVal bNew As Boolean, _
                                    ByRef fConversFact As Single, ByRef iOldLoadType As Short) As Boolean
        'V4.18 Changed item #4 from ring force to working stress for RAAT
        UnitsConversion = True

        With frmMain
            If .cboTypeLoad.SelectedIndex = 1 Then 'Pressure
                If iLoadUnits = 0 Then
                    sGlobalFrmUnits = "kPa"
                Else
                    sGlobalFrmUnits = "psi"
                End If
            ElseIf .cboTypeLoad.SelectedIndex = 0 Or .cboTypeLoad.SelectedIndex = 4 Then
                If iLoadUnits = 0 Then
                    sGlobalFrmUnits = "MPa"
                Else
                    sGlobalFrmUnits = "psi"
                End If

            ElseIf .cboTypeLoad.SelectedIndex = 2 Then 'force/load
                If iLoadUnits = 0 Then
                    sGlobalFrmUnits = "N"
                Else
                    sGlobalFrmUnits = "lbf"
                End If

            ElseIf .cboTypeLoad.SelectedIndex = 3 Then 'moment
                If iLoadUnits = 0 Then
                    sGlobalFrmUnits = "N-mm"
                Else
                    sGlobalFrmUnits = "lbf-in"
                End If

            End If
            ' sRainUnits holds the units of the loaded file; sGlobalFrmUnits comes from the
            ' current combo selection.
            sAppendFileUnits = sRainUnits
            If bNew = True And .cboTypeLoad.SelectedIndex <> 4 Then
                fConversFact = 1
            ElseIf bNew = True And .cboTypeLoad.SelectedIndex = 4 Then
                fConversFact = fOtherConvFact
            ElseIf sAppendFileUnits = sGlobalFrmUnits And iLoadType = iOldLoadType Then
                'Units all match up..append the RGT file
                fConversFact = 1
            ElseIf sAppendFileUnits <> sGlobalFrmUnits _
                And iLoadType = iOldLoadType Then
                'Units are different..Notify user of error - must enter correct units under options..
                AppendUnitsError(1, fConversFact)
                UnitsConversion = False
            Else
                AppendUnitsError(2, fConversFact)
                UnitsConversion = False
            End If
            If bNew = False Then
                AppendFrmSetLbls(iOldLoadType)
            End If
            If bNew = False And .cboTypeLoad.SelectedIndex = 4 Then
                fConversFact = fOtherConvFact
            End If
        End With
    End Function

    ''' <summary>
    ''' -1 tells the caller the conversion failed, and the four labels on the append form turn red.
    ''' </summary>
    Private Sub AppendUnitsError(ByVal iError As Short, ByRef fConversFact As Single)
        fConversFact = -1
        Dim sMsg As String
        If iError = 1 Then 'different units
            sMsg = "The file selected is incompatible with the selected analysis." & vbCrLf & _
                      "The selected units are " & sGlobalFrmUnits & "." & vbCrLf & _
                      "The file units are " & sAppendFileUnits & "." & vbCrLf & _
                      "Please verify/correct the form setting units and/or select a " & vbCrLf & _
                      "different file created with compatible units to continue."
            MessageBox.Show(sMsg, "Units Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)

        Else ' different loadtype 
            sMsg = "The file selected is incompatible with the selected analysis." & vbCrLf & _
                 "Please verify/correct the form setting units and/or select a " & vbCrLf & _
                 "different file created with compatible units to continue."
            MessageBox.Show(sMsg, "Units Error", _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Error)
        End If
        With frmRainflow_Append
            .lblOldUnits.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
            .lblLoadtype.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
            .lblNewDataUnits.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
            .lblLoadtypeNEW.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
        End With
    End Sub

    Private Sub AppendFrmSetLbls(ByVal iOldLoadType As Short)
        'Sets the origin file labels on the Append frm
        With frmRainflow_Append
            If iOldLoadType = 0 Then
                .lblLoadtype.Text = "Pressure"
            ElseIf iOldLoadType = 1 Then
                .lblLoadtype.Text = "Stress"
            ElseIf iOldLoadType = 2 Then
                .lblLoadtype.Text = "Force"
            ElseIf iOldLoadType = 3 Then
                .lblLoadtype.Text = "Moment"
            End If

            'Sets New data type labels and new file Conv Factor
            If iLoadType = 0 Then
                .lblLoadtypeNEW.Text = "Pressure"
            ElseIf iLoadType = 1 Then
                .lblLoadtypeNEW.Text = "Stress"
            ElseIf iLoadType = 2 Then
                .lblLoadtypeNEW.Text = "Force"
            ElseIf iLoadType = 3 Then
                .lblLoadtypeNEW.Text = "Moment"

            End If
            .lblConvFactUnits.Text = "(" & sAppendFileUnits & "/" & sGlobalFrmUnits & ")"

        End With
    End Sub
    Public Sub IsEnabledRainChrtCtrls(ByVal bEnable As Boolean)
        With frmMain
            If bEnable = True Then
                .txtRainYAxis.Text = ""
                .txtRainYAxis.Text = CStr(.chrtRainTab.ChartArea.AxisY.Max)
            End If
            Call IsEnabledRainRes(bEnable)
            .cmdRainRefresh.Enabled = bEnable
            .lblRainBinSz.Enabled = bEnable
            .txtRainBinRange.Enabled = bEnable
            .lblRainBinRgUnits.Enabled = bEnable
        End With
    End Sub
    Public Sub IsEnabledRainRes(ByVal bEnable As Boolean)
        With frmMain
            .cmdRainChrtMovePrev.Enabled = bEnable
            .cmdRainChrtMoveNext.Enabled = bEnable
            .lblRainTotCycs.Enabled = bEnable
            .lblRainNumCycles.Enabled = bEnable
            .lblRainSmallCyc.Enabled = bEnable
            .lblRainSmallCycle.Enabled = bEnable
            .lblRainYAxis.Enabled = bEnable
            .txtRainYAxis.Enabled = bEnable

        End With
    End Sub
    Public Sub ResetNewDataRain()
        With frmMain
            .lblRainNumCycles.Text = ""
            .lblRainSmallCycle.Text = ""

        End With
    End Sub
    Public Sub IsEnabledSmallCycs(ByVal bEnabled As Boolean)
        With frmMain
            .lblRainTotCycs.Enabled = bEnabled
            .lblRainNumCycles.Enabled = bEnabled
            .lblRainSmallCyc.Enabled = bEnabled
            .lblRainSmallCycle.Enabled = bEnabled
        End With
    End Sub

    ''' <summary>
    ''' This clears the conversion factor to 0, so callers that need it must save it first, as
    ''' SetLoadType does.
    ''' </summary>
    Public Sub ResetGblfrmRain()
        ' Reset the load characterization data display form.
        With frmMain

            .chkLoadQYC.CheckState = CheckState.Unchecked
            .txtRainBinRange.Text = 0
            .txtRainMnBin.Text = 0
            .txtRainYAxis.Text = 0
            mfOtherConvFact = Nothing
            .cboRainChart.Text = ""
            .lblRainFileName.Text = "File Name:   None"
            .cmdRainSave.Enabled = False
            .cmdRainRefresh.Enabled = False
            .cboRainChart.Enabled = False
            Call IsEnabledRainSave(False, False)
            Call IsEnabledRainChrtCtrls(False)
        End With
    End Sub

    Public Sub IsEnabledRainSave(ByRef bEnable As Boolean, ByRef bEnableHist As Boolean)
        'Enable save comands or cancel them
        With frmMain
            If bEnableHist = True Then
                .cmdRainSave.Enabled = bEnable
            End If
            .cmdRainSaveChart.Enabled = bEnable
            .cmdRainPrintChart.Enabled = bEnable
        End With

    End Sub
    ''' <summary>
    ''' Layout of mfGeoSpmEqDef: 1 type, 2 thickness, 3 diameter, 4 width, 5 depth, 6 length, 7
    ''' yield stress, 8 fraction, 9 linear S-N flag (1 = linear), 10 membrane factor, 11 bending
    ''' factor; index 0 is not read. Lengths are multiplied by gfSILinearToDisp and the yield stress by
    ''' gfSIStressToDisp.
    ''' </summary>
    Public Sub SetQYEVals()
        'Set red fatigue @ yield
        frmMain.chkLoadQYC.CheckState = CheckState.Unchecked
        With gclsRainTab
            .iQYType = CInt(Me.fGeoSpmEqDef(1))
            .fQYCThick = Me.fGeoSpmEqDef(2) * gfSILinearToDisp
            .fQYCDiam = Me.fGeoSpmEqDef(3) * gfSILinearToDisp
            .fQYCWidth = Me.fGeoSpmEqDef(4) * gfSILinearToDisp
            .dQYCDepth = Me.fGeoSpmEqDef(5) * gfSILinearToDisp
            .dQYCLength = Me.fGeoSpmEqDef(6) * gfSILinearToDisp
            .fQYCys = Me.fGeoSpmEqDef(7) * gfSIStressToDisp
            ' In English units the yield stress is rounded to a whole number.
            If .iLoadUnits = 1 Then
                Dim sYs As String = CStr(Math.Round(CDbl(.fQYCys), 0))
                .fQYCys = CSng(sYs)
            End If
            .fQYCFraction = Me.fGeoSpmEqDef(8)
            If fGeoSpmEqDef(9) = 1 Then bQYSNLinear = True Else bQYSNLinear = False
            .fQYSNMemTF = Me.fGeoSpmEqDef(10)
            .fQYSNBendTF = Me.fGeoSpmEqDef(11)
        End With
    End Sub

    Public Sub CmdAppendRainflow()
        'User creates new rangetime file from data format sheets
        Call ResetAppendVars()

        frmRainflow_Append.ShowDialog()
        With frmMain

            If bRainCancel = False Then
                lBinScroll = 2
                bViewRGFile = True
                bBatchChart = True 'allows 3D Chart to function...AND other Bin Charts?

                ' Adjust the bar width.
                Call LblBinSize(1)

                Call SetRainChartCBO(.cboRainChart)
                'Added to reset box Bin Size textboxes for range chart when coming back from viewing the chart
                .cboRainChart.Text = "Load Range Histogram"
                .cboRainChart.SelectedIndex = 0
                If .txtRainBinRange.Text <> "" Then
                    Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)
                End If
                bBatchChart = True 'allows 3D Chart to function...AND other Bin Charts?
                mbNewRain = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' sHistBaseDt holds Now as text in the current culture, and ChartRainPressRGM reads it back
    ''' with CDate.
    ''' </summary>
    Private Sub ResetAppendVars()
        bRainCancel = False
        gclsReportTab.iModule = -1 'set s/n stuff to false to clear going backwards to S-N 
        iFormSwitch = 1
        sHistBaseDt = Now
        With frmRainflow_Append
            .lstNewFiles.Items.Clear()
            .lstPressureList.Items.Clear()
        End With
        fNewMeanPressure = Nothing
        dQYieldCycle = Nothing
        Call ResetBins()
        ReDim mfPressure(0)
        ReDim msTimeArr(0)
    End Sub

    ''' <summary>
    ''' The first series is kept because all chart code writes to SeriesList(0).
    ''' </summary>
    Public Sub ResetRainChart()

        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection
        Dim pts() As System.Drawing.PointF
        Dim i As Short

        ' Sub Reset Chart Variables:
        ' This Sub sets x-axis and y-axis parameters and limits
        With frmMain.chrtRainTab

            ' Clear chart series list
            ' Remove all the series in the list except for the first.
            .ChartArea.AxisX.Text = "Load Range"
            .ChartArea.AxisY.Text = "Number of Occurences"
            .Header.Text = "Load Characterization"

            SeriesList = .ChartGroups(0).ChartData.SeriesList
            i = SeriesList.Count
            Do While i > 1
                SeriesList.RemoveAt(SeriesList.Count - 1)
                i = SeriesList.Count
            Loop

            ReDim pts(0)

            ' Zero out the x,y values.
            pts(0).X = 0
            pts(0).Y = 0
            SeriesList(0).PointData.CopyDataIn(pts)

            ' Set x & y axis limits and majors.
            .ChartArea.AxisX.Max = 1
            .ChartArea.AxisX.Min = 0
            .ChartArea.AxisX.Origin = 0
            .ChartArea.AxisX.AnnoMethod = AnnotationMethodEnum.Values
            .ChartArea.AxisX.AnnoFormat = FormatEnum.NumericManual
            .ChartArea.AxisX.AnnotationRotation = 0
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisY.Max = 1
            .ChartArea.AxisY.Min = 0
            .ChartArea.AxisY.Origin = 0
            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            .ChartArea.AxisY.AnnoFormatString = "#,###.00"
            .ChartArea.AxisY.AnnoFormat = FormatEnum.NumericManual

        End With

    End Sub
    ''' <summary>
    ''' bUserClick guards against re-entry. Chart routines set cboRainChart and the bin text boxes,
    ''' and while it is True a nested call here skips charting and TxtRainBinClick ignores the
    ''' edits. The Catch clears it so the next selection still works.
    ''' </summary>
    Public Sub CboRainChartCode()
        Try
            bChart = False 'Used when the next button is clicked, so the form won't change
            With frmMain
                If bUserClick = False Then
                    'Picks the charts (range, rate, rratio, load)
                    bUserClick = True
                    Cursor.Current = Cursors.WaitCursor
                    bCharted = False
                    ' Must run before SetRainChart, so the bin text is saved under the chart being
                    ' left rather than the one being opened.
                    Call SaveBinSz() 'Saves the global Bin values 04/23/08
                    Call SetRainChart(.cboRainChart)  'Sets global chart variable .cboRainChart
                    '----------------------------------------------
                    .chrtRainTab.ChartArea.AxisY.AnnotationRotation = 0  'V4.08
                    .chrtRainTab.ChartArea.AxisX.AnnoFormat = FormatEnum.NumericManual
                    ' These routines run the calculations and do the actual graph plotting
                    ' They also call other Subs so the screen is properly set up.
                    If iRainChart = 0 Then
                        Call ChartHist()
                    ElseIf iRainChart = 3 Then
                        Call ChartPress()
                    ElseIf iRainChart = 2 Then
                        Call ChartPTRatio()
                    ElseIf iRainChart = 1 Then
                        Call ChartRRatio()
                    ElseIf iRainChart = 4 Then 'chart 3D
                        Call Chart3D()
                        .txtRainYAxis.Text = CStr(.chrtRainflow3D.ChartArea.AxisZ.Max)
                    End If

                    ' Set up chart.
                    Call ChrtRainProps()
                    If iRainChart = 1 Then
                        'so the X axis range is not over labelled
                        frmMain.chrtRainTab.ChartArea.AxisX.AnnoFormatString = "#,###.0"

                    End If
                    Cursor.Current = Cursors.Arrow
                    ' The mean bin box only applies to the 3D range/mean chart.
                    If iRainChart = 4 Then
                        Call IsEnabledMnBinSize(True)
                    Else
                        Call IsEnabledMnBinSize(False)
                    End If
                End If
                'used to reset .cboRainChart to c1, instead of staying on c5..
                iListIndex = frmMain.cboRainChart.SelectedIndex 'saves the selected index
                bUserClick = False

            End With


        Catch ex As Exception
            MessageBox.Show(CStr(Err.Number) & " - " & Err.Description, _
                            "Charting Error", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Cursor.Current = Cursors.Arrow
            bUserClick = False
        End Try

    End Sub

    ''' <summary>
    ''' lBinScroll 1 keeps every R-ratio bar in view.
    ''' </summary>
    Private Sub ChartRRatio()
        ' This subroutine charts the Rratio histogram when option 4 (R-ratio)
        ' in the cboRainChart combo box is selected.

        With frmMain
            'chart bin size results when not coming from Range bin to RRatio bin
            LblBinSize(4)
            ChartHistogram(3)
            IsEnabledRainChrtCtrls(True)
            'Resets the SmallBins 
            Call SmallBins(CSng(.txtRainBinRange.Text), .chrtRainTab)
            Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)

            'Added to reset the x-axis origin of the Rratio graph: 6/22/2017
            frmMain.chrtRainTab.ChartArea.AxisX.Origin = -1.05

            'so the X axis range is not over labelled
            frmMain.chrtRainTab.ChartArea.AxisX.AnnoFormatString = "#,###.0"

            lBinScroll = 1  'reset the Bin Scroll counter
            'These were added so the chart will save the last charted amount...
            If fRRatioBin <> -1 Then
                ' A size stored from an earlier visit is put back, and the chart is replotted only
                ' if it differs from fDBIN.
                .txtRainBinRange.Text = fRRatioBin
                If fDBIN <> CSng(.txtRainBinRange.Text) Then
                    bBinChanged = True
                    Call CmdRainRefreshChart()
                End If
            End If

            fRRatioBin = CSng(.txtRainBinRange.Text)

        End With

    End Sub

    ''' <summary>
    ''' lBinScroll 2 followed by MovePrevRainChrt leaves 1, so every rate bar is in view.
    ''' </summary>
    Private Sub ChartPTRatio()
        ' This subroutine charts the PTRatio histogram when option 3 (Load Rate)
        ' in the cboRainChart combo box is selected.

        With frmMain
            LblBinSize(3)
            ChartHistogram(2)
            IsEnabledRainChrtCtrls(True)
            lBinScroll = 2
            Call MovePrevRainChrt()
            Call SmallBins(CSng(.txtRainBinRange.Text), .chrtRainTab)
            Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)
            'These were added so the chart will save the last charted amount...
            If fLoadRateBin <> -1 Then
                .txtRainBinRange.Text = fLoadRateBin
                If fDBIN <> CSng(.txtRainBinRange.Text) Then
                    bBinChanged = True
                    Call CmdRainRefreshChart()
                End If
            End If
            fLoadRateBin = CSng(.txtRainBinRange.Text)
        End With

    End Sub

    Private Sub ChartPress()
        ' This subroutine charts the pressure history in the
        ' case that option 4 (pressure) in the cboRainChart
        ' combo box is selected.

        With frmMain
            LblBinSize(2)
            ChartPressure()
            IsEnabledRainChrtCtrls(False)
            Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)
            Call ClearRainChrtVals()
            .txtRainYAxis.Text = ""
        End With
    End Sub

    Private Sub ClearRainChrtVals()
        With frmMain
            .lblRainNumCycles.Text = ""
            .lblRainSmallCycle.Text = ""
        End With
    End Sub
    Public Sub ChartPressure()

        ' Turn on Print Chart button
        frmMain.cmdRainPrintChart.Enabled = True
        If bRGMFile = False Then
            Call ChartRainPressRGT()
        Else
            Call ChartRainPressRGM()
        End If
        frmMain.lblRainNumCycles.Text = ""
        frmMain.lblRainSmallCycle.Text = ""

    End Sub
    ''' <summary>
    ''' Y values come from mfMaxMinHistory entries 1 to n, placed in points 0 to n - 1 at X 1 to n.
    ''' The Y label is set only for kPa, psi and MPa.
    ''' </summary>
    Public Sub ChartRainPressRGM()
        'Used to chart RGM loading as peak valley only
        Dim iEndPoints As Integer

        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection
        Dim pts() As System.Drawing.PointF
        Dim i As Short
        Dim iTimeIdx As Integer

        Dim lOldDate As Long

        ' Set up chart.
        ' The arrays mfPressure and msTimeArr contain the required pressure and time
        ' information.
        iEndPoints = msTimeStep.GetUpperBound(0)

        ' Chart the number of different data sets
        frmMain.chrtRainTab.ChartGroups(0).ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
        frmMain.chrtRainTab.Text = "Load History Chart"

        ' The maximum y value is set to the maximum load increased
        ' by a factor of 200% and rounded to a value convenient to plot.

        Dim fInc, fIncRg As Single
        ' If no new time was read, the loaded file's total time is used for the days label.
        If fTotalTime = 0 Then fTotalTime = fOldTime
        With frmMain.chrtRainTab.ChartArea.AxisX
            .Text = "Time Duration: " & _
                            CStr(Math.Round(fTotalTime, 2)) & " days"
            .TickMajor = TickMarksEnum.None
            .AnnoMethod = AnnotationMethodEnum.ValueLabels
            .AutoMax = True
            .AutoMin = True

        End With
        With frmMain.chrtRainTab.ChartArea.AxisY
            ' Have boolean statement choose axis data.
            If LCase(sOldUnits) = "kpa" Then
                .Text = "Peak Valley Pressure History [kPa]"
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###"
            ElseIf LCase(sOldUnits) = "psi" Then
                .Text = "Peak Valley Pressure History [psi]"
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.0"
            ElseIf LCase(sOldUnits) = "mpa" Then
                .Text = "Peak Valley Loading History [MPa]"
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.00"
            End If
            .AnnotationRotation = 90

            If fMaxP > 1000 Then
                fInc = fMaxP / 1000
                fInc = Math.Round(fInc, 0)
                fIncRg = fInc * 100

            Else
                fInc = fMaxP / 100
                fInc = Math.Round(fInc, 0)
                fIncRg = fInc * 10
            End If
            .TickMajor = CInt(fIncRg)

            .AutoMin = True
            .AutoMax = True
        End With

        ' Now set up the points in the series list.
        SeriesList = frmMain.chrtRainTab.ChartGroups(0).ChartData.SeriesList
        i = SeriesList.Count
        ' Delete all but the first series in the ChartDataSeriesCollection.
        Do While i > 1
            SeriesList.RemoveAt(SeriesList.Count - 1)
            i = SeriesList.Count
        Loop

        ReDim pts(iEndPoints - 1)


        pts(0).X = 0
        pts(0).Y = 0
        lOldDate = CDate(sHistBaseDt).ToFileTime() ' Set up initial dtg
        For iTimeIdx = 1 To iEndPoints
            'V4.19.01 - changed time arr to array created at load for proper time for plot and re-plot
            lOldDate = lOldDate + mfMaxMinHistory(iTimeIdx)
            pts(iTimeIdx - 1).X = iTimeIdx
            pts(iTimeIdx - 1).Y = mfMaxMinHistory(iTimeIdx)

        Next iTimeIdx
        SeriesList(0).PointData.CopyDataIn(pts)
        frmMain.cmdRainPrintChart.Enabled = True
    End Sub
    ''' <summary>
    ''' X values are OLE Automation dates stored as Single. A Single holds about 7 digits, so at
    ''' values near 40000 two points less than about 0.004 days apart share one X.
    ''' </summary>
    Public Sub ChartRainPressRGT()
        ' Chart the pressure history in the global arrays:
        ' mfPressure() containing pressures and msTimeArr() containing dates.
        ' This pressure correspond to those that satisfy the S-N data conditions.
        '  modified for RGT 
        Dim bUnitsM As Boolean  'estimates unit set routine to plot proper scales, OR no scales for viewing
        Dim dOle As Double
        Dim dt As Date
        Dim dtTemp() As Date
        Dim sTemp As String
        Dim dtParts() As String
        Dim dateFmt As String

        Dim iEndPoints As Long
        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection
        Dim pts() As System.Drawing.PointF
        Dim i As Integer
        Dim l As Long

        ' Set up chart.
        ' The arrays mfPressure and msTimeArr contain the required pressure and time
        ' information.
        iEndPoints = msTimeStep.GetUpperBound(0)
        With frmMain.chrtRainTab
            ' Now set up the points in the series list.
            SeriesList = .ChartGroups(0).ChartData.SeriesList
            i = SeriesList.Count
            ' Delete all but the first series in the ChartDataSeriesCollection.
            Do While i > 1
                SeriesList.RemoveAt(SeriesList.Count - 1)
                i = SeriesList.Count
            Loop

            ' Entries 1 to iEndPoints fill points 0 to iEndPoints - 1.
            ReDim pts(iEndPoints - 1)

            pts(0).X = 0
            pts(0).Y = 0

            dateFmt = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            l = msTimeStep.GetUpperBound(0)
            ReDim dtTemp(l)
            ' The day/month swap applies only for a day-first culture and data that did not come
            ' from CSV; CSV time steps are converted as they stand.
            bUnitsM = dateFmt.Split("/"c)(0).ElementAt(0) = CChar("d") And mbReadCSV = False
            For l = 1 To msTimeStep.GetUpperBound(0)


                If bUnitsM = True Then
                    sTemp = sTimeStep(l)
                    dtParts = sTemp.Split("/"c)
                    dtTemp(l) = dtParts(1) & "/" & dtParts(0) & "/" & dtParts(2)
                Else
                    dtTemp(l) = sTimeStep(l)
                End If

            Next l

            ' Time steps and history values are 1-based, so point i - 1 holds entry i.
            For i = 1 To iEndPoints
                'V4.19.01 - msTimeStep is string..msTimeArr is ole (7.0=1/1/1900)
                dt = dtTemp(i)
                dOle = dt.ToOADate()
                pts(i - 1).X = CSng(dOle)
                pts(i - 1).Y = mfHistPreSort(i)


            Next i

            SeriesList(0).PointData.CopyDataIn(pts)
            SetPresChartProps()
        End With
        frmMain.cmdRainPrintChart.Enabled = True
    End Sub

    ''' <summary>
    ''' The Y label format is chosen from the axis maximum after auto-scaling.
    ''' </summary>
    Private Sub SetPresChartProps()
        'Sets chart properties for loading characterization charts of pressure (similar to rainchartprops for Ftg Eval)
        Dim fInc As Single
        Dim fIncRg As Single
        Dim sAYUnits As String

        frmMain.chrtRainTab.ChartLabels.LabelsCollection.RemoveAll()
        ' Same fallback as in ChartRainPressRGM: the loaded file's total time is used when no new
        ' time was read.
        If fTotalTime = 0 Then fTotalTime = fOldTime
        With frmMain.chrtRainTab.ChartArea.AxisX
            .Text = ""
            .AutoMajor = True

        End With

        sAYUnits = GetRainChartUnits() 'v5.10 - Create separate function for chart labels
        With frmMain.chrtRainTab.ChartArea.AxisY
            ' Have boolean statement choose axis data.
            .AnnoFormat = FormatEnum.NumericGeneral
            If frmMain.cboTypeLoad.SelectedIndex = 0 Or _
                frmMain.cboTypeLoad.SelectedIndex = 4 Then
                .Text = "Peak Valley Stress History [" & sAYUnits & "]"
                If LCase(sAYUnits) = "mpa" Then
                    .AnnoFormatString = "#,###.00"
                End If
                If LCase(sAYUnits) = "psi" Then
                    .AnnoFormatString = "#,###"
                End If

            ElseIf frmMain.cboTypeLoad.SelectedIndex = 1 Then
                .Text = "Peak Valley Pressure History [" & sAYUnits & "]"
                If LCase(sAYUnits) = "kpa" Then
                    .AnnoFormatString = "#,###"
                End If
                If LCase(sAYUnits) = "psi" Then
                    .AnnoFormatString = "#,###.0"
                End If

            ElseIf frmMain.cboTypeLoad.SelectedIndex = 2 Then
                .Text = "Peak Valley Force History [" & sAYUnits & "]"
                .AnnoFormatString = "#,###.00"
            ElseIf frmMain.cboTypeLoad.SelectedIndex = 3 Then
                .Text = "Peak Valley Moment History [" & sAYUnits & "]"
                .AnnoFormatString = "#,###.00"

            End If
        End With
        If fMaxP > 1000 Then
            fInc = fMaxP / 1000
            fInc = Math.Round(fInc, 0)
            fIncRg = fInc * 100

        Else
            fInc = fMaxP / 100
            fInc = Math.Round(fInc, 0)
            fIncRg = fInc * 10

        End If

        With frmMain.chrtRainTab
            .ChartGroups(0).ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
            .Text = "Load History"
            .ChartArea.AxisY.AutoMin = True
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisX.AutoMax = True
            .ChartArea.AxisX.AutoMin = True
            .ChartArea.AxisX.AutoOrigin = True
            .ChartArea.AxisY.AutoMajor = True

            If bRGMFile = True Then
                .ChartArea.AxisX.AnnoMethod = AnnotationMethodEnum.Values
            End If
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True

            .ChartArea.AxisX.AnnoMethod = AnnotationMethodEnum.Values
            .ChartArea.AxisX.AnnoFormat = C1.Win.C1Chart.FormatEnum.DateShort
            .ChartArea.AxisX.AnnotationRotation = 45

            If .ChartArea.AxisY.Max > 100000 Then

                .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                .ChartArea.AxisY.AnnoFormatString = "0.0E+00"

            ElseIf .ChartArea.AxisY.Max < 1 Then

                .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                .ChartArea.AxisY.AnnoFormatString = "#.0000"
                .ChartArea.AxisY.AutoMajor = True

            ElseIf .ChartArea.AxisY.Max < 2 Then

                .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                .ChartArea.AxisY.AnnoFormatString = "#.0"

            Else

                .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                .ChartArea.AxisY.AnnoFormatString = "#,###"

            End If
            .ChartGroups(0).ChartData(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.None
        End With
    End Sub

    ''' <summary>
    ''' Units follow iLoadType rather than the combo, so Other shows MPa or psi like stress.
    ''' </summary>
    Private Function GetRainChartUnits() As String
        ' gets the units for the Rainflow/Range-Mean Charts based on 
        ' unit type and metric/english unit selection 
        Dim sUnit As String = ""
        If iLoadUnits = 0 Then
            If iLoadType = 0 Then
                sUnit = "kPa"
            ElseIf iLoadType = 1 Then
                sUnit = "MPa"
            ElseIf iLoadType = 2 Then
                sUnit = "N"
            ElseIf iLoadType = 3 Then
                sUnit = "N-mm"
            End If
        Else
            If iLoadType = 0 Or iLoadType = 1 Then
                sUnit = "psi"
            ElseIf iLoadType = 2 Then
                sUnit = "lbf"
            ElseIf iLoadType = 3 Then
                sUnit = "lbf-in"
            End If
        End If
        GetRainChartUnits = sUnit
    End Function

    Public Sub SaveBinSz()
        'Saves the Bin Sz Values
        'Added to reset the Bin Size textbox to the last back when entered..
        '   This is the global used when charted vs spectrum values
        With frmMain
            If iRainChart = 0 Then 'Range Bin Sz
                If IsNumeric(.txtRainBinRange.Text) Then
                    fLoadRgBin = CSng(.txtRainBinRange.Text)
                End If
            ElseIf iRainChart = 2 Then 'Rate Bin Sz
                If IsNumeric(.txtRainBinRange.Text) Then
                    fLoadRateBin = CSng(.txtRainBinRange.Text)
                End If
            ElseIf iRainChart = 1 Then 'R-ratio Bin Sz
                If IsNumeric(.txtRainBinRange.Text) Then
                    fRRatioBin = CSng(.txtRainBinRange.Text)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps the chart list index to iRainChart: 0 range, 1 R-ratio, 2 rate, 3 load history, 4
    ''' range/mean 3D. A non-RGM list reads Range, Rate, R-Ratio, Load History, Range/Mean, so index
    ''' 1 becomes 2 and index 2 becomes 1. An RGM list of two items is Range and Load History, so
    ''' its index 1 becomes 3. The order of items in SetRainChartCBO must match this mapping.
    ''' </summary>
    Public Sub SetRainChart(ByRef cboCharts As ComboBox)
        'Sets the global chart variable based on selection 
        If cboCharts.Items.Count > 2 And cboCharts.SelectedIndex = 1 Then
            iRainChart = 2
        ElseIf cboCharts.Items.Count > 2 And cboCharts.SelectedIndex = 2 Then
            iRainChart = 1
        ElseIf cboCharts.Items.Count = 2 And cboCharts.SelectedIndex = 1 Then
            iRainChart = 3
        Else
            iRainChart = cboCharts.SelectedIndex
        End If
    End Sub
    Private Sub ChrtRainProps()
        ' Used to set the range and mean 2-D histogram charting parameters.

        With frmMain
            If iRainChart = 4 Then
                '3D Chart
                .chrtRainTab.Visible = False

            Else
                .chrtRainTab.Visible = True
                Call RainLabelFormat(.chrtRainTab)
                ' Reset number of cyles to plot
                Call LoadEnableCycs()

                ' single click routine
                bUserClick = False
            End If
        End With
    End Sub
    Public Sub RainLabelFormat(ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart)
        ' Set axis title and annotation.
        With ctrLoadChart
            If iRainChart <> 3 Then
                With .ChartArea.AxisX
                    'V4.20.03_70 changed from ticknumber/ticknumberInterval to .UNITMAJOR/.UNITMINOR

                    If .Max <= 0.001 Then
                        .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                        .AnnoFormatString = "#,###.0000"
                        .AnnotationRotation = 90
                    ElseIf .Max < 0.01 Or .Max > 10000 Then
                        .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                        .AnnoFormatString = "0.0E+00"
                        .AnnotationRotation = 60

                    Else
                        .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                        If .Max - .Min < 0.1 Then
                            .AnnoFormatString = "#,###.000"
                            .AnnotationRotation = 60
                        ElseIf .Max - .Min < 1 Then
                            .AnnoFormatString = "#,###.00"
                            .AnnotationRotation = 90
                        ElseIf .Max - .Min < 5 Then
                            .AnnoFormatString = "#,###.0"
                            .AnnotationRotation = 0
                        Else
                            .AnnoFormatString = "#,###"
                            .AnnotationRotation = 60
                        End If

                    End If
                End With
            End If
            With .ChartArea.Axes.Item("Y")
                If iRainChart <> 3 Then
                    .AnnotationRotation = 0
                End If
                .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                If .Max < 0.01 Or .Max > 10000 Then
                    .AnnoFormatString = "0.0E+00"
                ElseIf .Max < 1 Then
                    .AnnoFormatString = "#,###.00"
                Else
                    .AnnoFormatString = "#,###.0"
                End If
            End With
        End With
    End Sub
    Public Sub LoadEnableCycs()
        ' The user may select the number of cycles that he/she desires to
        ' include in the cycle history plot.
        If iRainChart <> 3 Then
            'show # of cycles if Range/Rate/RRatio/3D option selected
            Call IsEnabledSmallCycs(True)
        Else
            'dont show # of cycles if Pressure option selected
            Call IsEnabledSmallCycs(False)
        End If
    End Sub
    Public Sub CmdRainResetAll()
        'Click resets for a new file
        frmMain.cboUnitsLoad.SelectedIndex = 0
        ResetLoadCbo(0)
        ResetRain() 'Sets the LoadChar tab back to default
        IsEnabledRainChrtCtrls(False) 'Disable chart controls
        ResetBins()
        mbReadCSV = False
        gbRGT = False
    End Sub
    Public Sub ResetRain()
        ' Reset the load characterization tab back to default.
        With frmMain
            .cboTypeLoad.SelectedIndex = 0
            .lblRainBinRgUnits.Text = "MPa"
            .cmdRainRefresh.Enabled = False
            iFormSwitch = 0
        End With

        Call ResetRainFrmVals()
        If iLoadUnits = 1 Then
            sRainUnits = "psi"
        End If
        ReDim mfPressure(0)
        ReDim msTimeArr(0)
        iLoadType = 1 '7/23/2010 changed back to Stress since RAAT type default
        sHistBaseDt = Now
        frmMain.chrtRainTab.Visible = True
        'Added for RAAT buttons
        frmMain.cmdRainSummary.Enabled = False
    End Sub
    Public Sub ResetRainFrmVals()
        Call ResetNewDataRain()
        Call SetQYEVals()
        IsEnabledSmallCycs(False)
        Call IsEnabledMnBinSize(False)
        Call ResetGblfrmRain()
        Call ResetRainChart()
    End Sub

    Public Sub IsEnabledMnBinSize(ByVal bEnable As Boolean)
        'Enables the Mean Bin Sz ctrls on the Rainflow EVAL tab
        With frmMain
            .lblRainMnBin.Enabled = bEnable
            .txtRainMnBin.Enabled = bEnable
            .lblRainMnBinUnits.Enabled = bEnable
        End With
    End Sub
    ''' <summary>
    ''' If bCharted is True, the histogram just built by the refresh is kept. lBinScroll 3 followed
    ''' by MovePrevRainChrt leaves 2, which keeps bin 1 out of view.
    ''' </summary>
    Private Sub ChartHist()
        ' This subroutine charts the load range histogram when option 1 (Load Range)
        ' in the cboRainChart combo box is selected.
        With frmMain
            ' Need to force chart to re-plot the histogram even if only calculations were performed.
            bBatchChart = True
            Call LblBinSize(1)
            'A range Histogram already exists
            If bCharted = False Then Call ChartHistogram(1)
            'Resets the SmallBins to the center value of 3/2 of small cycles
            lBinScroll = 3
            Call MovePrevRainChrt()
            Call IsEnabledRainChrtCtrls(True)
            Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)

            'These were added so the chart will save the last charted amount...
            If fLoadRgBin <> -1 Then
                .txtRainBinRange.Text = fLoadRgBin
                ' If the stored size differs from fDBIN, the last plotted size replaces it and the
                ' chart is refreshed. iRainChart is 0 whenever this routine runs.
                If fDBIN <> CSng(.txtRainBinRange.Text) Then
                    mbBinChanged = True
                    If iRainChart = 0 Then 'Range Bin Sz
                        If IsNumeric(.txtRainBinRange.Text) Then
                            'Sets bin sz to plotted sz
                            fLoadRgBin = fDBIN
                            .txtRainBinRange.Text = CStr(fLoadRgBin)
                        End If
                    ElseIf iRainChart = 2 Then 'Rate Bin Sz
                        If IsNumeric(.txtRainBinRange.Text) Then
                            'Sets bin sz to plotted sz
                            fLoadRateBin = fDBIN
                            .txtRainBinRange.Text = CStr(fLoadRateBin)
                        End If
                    ElseIf iRainChart = 1 Then 'R-ratio Bin Sz
                        If IsNumeric(.txtRainBinRange.Text) Then
                            'Sets bin sz to plotted sz
                            fRRatioBin = fDBIN
                            .txtRainBinRange.Text = CStr(fRRatioBin)
                        End If
                    End If
                    'Refreshes the chart at this point and resets the chart.
                    Call CmdRainRefreshChart()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' LoadMovePrev updates mlBinScroll through its ByRef parameter.
    ''' </summary>
    Public Sub MovePrevRainChrt()
        Call LoadMovePrev(False, mlBinScroll, frmMain.chrtRainTab, CSng(frmMain.txtRainBinRange.Text), _
                          mfPlotCycle, frmMain.txtRainYAxis, mbBatchChart)
    End Sub

    ''' <summary>
    ''' lLocBinScroll is 1 plus the index of the first bar in view, so 1 shows every bar. When
    ''' moving back, the bar that comes into view is at index lLocBinScroll - 2 before the
    ''' decrement. At 1 nothing moves and the axis minimum is reset to 0, or to -1.05 for the
    ''' R-ratio.
    ''' </summary>
    Public Sub LoadMovePrev(ByVal bResults As Boolean, ByRef lLocBinScroll As Integer, _
                            ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, _
                            ByVal fBinSz As Single, ByRef fPlotCycle As Single, ByRef txtYAxis As TextBox, _
                            Optional ByVal bBatchChart As Object = Nothing)

        ' This subroutine is used to plot the histogram when the user selects move
        ' previous pressing the moves the histogram left by one bar and reduces the
        ' cycle count by an amount equal to the smallest cycle.

        Dim fDataMin As Single
        Dim lDataEnd As Integer
        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection

        SeriesList = ctrLoadChart.ChartGroups(0).ChartData.SeriesList
        lDataEnd = SeriesList(0).PointData.Length
        If lLocBinScroll - 1 > 0 Then
            If lDataEnd > 1 Then
                fDataMin = SeriesList(0).X(lLocBinScroll - 2)
            End If
            lLocBinScroll = lLocBinScroll - 1
            If bResults = True Then Call SetReportBinSz()
        End If

        Call SetHistXAxis(fDataMin, ctrLoadChart, lLocBinScroll)

        Call SetHistYAxis(ctrLoadChart, fPlotCycle, lLocBinScroll)
        Call SmallBins(fBinSz, ctrLoadChart)
        Call SetSmallCyclesLbl(bResults, fPlotCycle)
        If lLocBinScroll = 1 And iRainChart <> 1 Then
            ctrLoadChart.ChartArea.AxisX.Min = 0
        ElseIf lLocBinScroll = 1 And iRainChart = 1 Then
            ctrLoadChart.ChartArea.AxisX.Min = -1.05
        End If
        ' The Y maximum is written to the text box and then read back after RainLabelFormat, so
        ' the axis and the displayed value stay equal.
        txtYAxis.Text = CStr(ctrLoadChart.ChartArea.AxisY.Max)
        Call RainLabelFormat(ctrLoadChart)
        'after sets hist, initialize the value
        ctrLoadChart.ChartArea.AxisY.Max = CDbl(txtYAxis.Text)
    End Sub
    Private Sub SetSmallCyclesLbl(ByVal bResults As Boolean, ByRef fPlotCycle As Single)
        If bResults = False Then
            Do
                With frmMain
                    Dim bReset As Boolean
                    Dim iFreqSum As Integer
                    Try
                        If iRainChart = 0 Then
                            ' Set the small freqs to 0, for they are not accounted for in the loop above, 
                            If bReset = True Then
                                .lblRainSmallCycle.Text = CStr(lRgCount - fPlotCycle)
                            Else
                                .lblRainSmallCycle.Text = CStr(lRgCount - mfFreq(0) - fPlotCycle)
                            End If
                        ElseIf iRainChart = 2 Then
                            iFreqSum = RainAddFreqs(mfPTFreq)
                            .lblRainSmallCycle.Text = CStr(iFreqSum - fPlotCycle)
                        ElseIf iRainChart = 1 Then
                            iFreqSum = RainAddFreqs(mfRratioFreq)
                            .lblRainSmallCycle.Text = CStr(iFreqSum - fPlotCycle)
                        End If
                        Exit Do
                    Catch
                        ' A second failure leaves the label as it is instead of trying again.
                        If bReset Then Exit Do
                        bReset = True
                    End Try
                End With
            Loop
        End If
    End Sub

    Public Sub SmallBins(ByVal fBinRg As Single, ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart)
        Const iReduction As Integer = 10
        ' the bin range should never be too small
        Const fMinBinRg As Double = 0.1
        Dim fDrawLine As Single

        With ctrLoadChart.ChartArea.AxisX
            If .Max < 5 Then
                fDrawLine = CSng(.Max - .Min)
                fDrawLine = fDrawLine / iReduction
                If fDrawLine > fMinBinRg Then
                    fDrawLine = Math.Round(fDrawLine, 1)
                Else
                    If fDrawLine > fMinBinRg / iReduction Then
                        fDrawLine = fDrawLine
                    End If
                End If
                .TickMajor = CInt(fDrawLine)
            End If
        End With
    End Sub
    ''' <summary>
    ''' lBinScroll - 1 is the index of the first bar in view. The maximum gets 10% headroom, so a
    ''' tallest bar of 250 gives 275.
    ''' </summary>
    Public Sub SetHistYAxis(ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, _
                            ByRef fPlotCycle As Single, ByRef lBinScroll As Integer)

        ' This subroutine adjusts the y axis maximum scale as the histogram
        ' plot moves to the left by one bar.

        Dim fMaxHisY As Single

        ' The plot is moved to the left by one bar when option additional bars
        ' are added with the Move_Prev command and large bars are removed with
        ' the Move_Next routine.

        fMaxHisY = GetMaxHistYAxis(ctrLoadChart, fPlotCycle, lBinScroll - 1)
        With ctrLoadChart.ChartArea.AxisY
            .AutoMajor = True
            .AutoMinor = True
            .AutoMin = True
            .Max = fMaxHisY + fMaxHisY * 0.1 ' Allow additional space for number.
            ' Specify Y-axis origin. This specifies origin is within range
            If iRainChart <> 3 Then
                .AutoOrigin = True
            Else
                .Origin = .Min
            End If
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            If .Max < 1 Or .Max > 10000 Then
                .AnnoFormatString = "0.0E+00"
            ElseIf .Max <= 3 Then
                .AnnoFormatString = "#,###.0"
            Else
                .AnnoFormatString = "#,###"
            End If
        End With
    End Sub
    ''' <summary>
    ''' Only points from index lBinScroll onward count. fPlotCycle returns their total and the
    ''' function returns the tallest of them.
    ''' </summary>
    Private Function GetMaxHistYAxis(ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByRef fPlotCycle As Single, ByRef lBinScroll As Integer) As Single
        'Optimized
        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection
        Dim i As Integer, fYValue As Single
        Dim lMaxFreq As Single
        Dim fMaxHisY As Single
        Dim lPtCnt As Integer
        Dim ds As C1.Win.C1Chart.ChartDataSeries

        SeriesList = ctrLoadChart.ChartGroups(0).ChartData.SeriesList

        ' Compute the number of occurances that are being plotted by 
        ' the plot area exceeds the Y-axis scale.
        fPlotCycle = 0
        ' Deal with starting to plot when the bins start to be eliminated from the plot.
        ds = SeriesList(0)
        lPtCnt = ds.Length

        For i = lBinScroll To lPtCnt - 1
            fYValue = ds.Y(i)
            If ds.Y(i) > lMaxFreq Then
                lMaxFreq = ds.Y(i)
            End If
            fPlotCycle = fPlotCycle + ds.Y(i)

        Next i
        fMaxHisY = lMaxFreq
        GetMaxHistYAxis = fMaxHisY
    End Function
    ''' <summary>
    ''' The minimum is the X of the first bar in view minus half a bin, which is that bar's left
    ''' edge: a bar at 20 with bin 10 gives 15.
    ''' </summary>
    Public Sub SetHistXAxis(ByRef fDataMin As Single, ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, _
                            ByVal lBinScroll As Integer)

        ' This subroutine sets the x axis ranges based on the maximum and minimum
        ' values of the load range.

        ' Set up the new min and max x axis data for the plot.

        With ctrLoadChart.ChartArea.AxisX
            If lBinScroll = 1 Then
                .AutoMin = True
            Else
                .Min = fDataMin - fDBIN / 2
                ' Outside the R-ratio chart, a negative minimum is replaced by half a bin. R-ratio
                ' values from -1 to 1 are valid, so its minimum may be negative.
                If iRainChart <> 1 Then 'R-ratio -10-10 scheme
                    'As above, this sets our minimum range to the interval/2 or above it will not show the 0 origin.
                    If .Min < 0 Then
                        .Min = fDBIN / 2
                    End If
                End If
            End If

            .AutoOrigin = True ' sets time line to intersect the y-axis at the origin
            .AnnoFormat = FormatEnum.NumericManual
            If .Max <= 0.001 Then
                .AnnoFormatString = "#,###.0000"
                .AnnotationRotation = 90
            ElseIf .Max < 0.01 Or .Max > 10000 Then
                .AnnoFormatString = "0.0E+00"
                .AnnotationRotation = 60
            ElseIf .Max < 2 Then
                .AnnoFormatString = "#,###.00"
                .AnnotationRotation = 90
            Else
                .AnnoFormatString = "#,###"
                .AnnotationRotation = 60
            End If
        End With
        ' With every bar in view, the axis starts at 0, or at -1.05 for the R-ratio, which is half
        ' of the default 0.1 bin below -1.
        If lBinScroll = 1 And iRainChart <> 1 Then
            ctrLoadChart.ChartArea.AxisX.Min = 0
        ElseIf lBinScroll = 1 And iRainChart = 1 Then
            ctrLoadChart.ChartArea.AxisX.Min = -1.05
        End If


    End Sub
    ''' <summary>
    ''' Bin 1 starts at 0, so for range and rate its upper edge equals the bin width. R-ratio bins
    ''' start at -1, so the first positive edge is used instead.
    ''' </summary>
    Public Sub SetReportBinSz()
        'bin sz are stored in array fBin so arrive at appropriate bin sz for report dsply
        'fBIn is in ascending order so first value is the smallest - grab it e.g. first bin sz>0
        Dim i As Short
        If iRainChart = 0 Then 'Range
            If mfSpmFilePRange.GetUpperBound(0) > 0 Then
                fDBIN = mfSpmFilePRange(1)
            End If
        ElseIf iRainChart = 2 Then 'rate
            If mfPTRange.GetUpperBound(0) > 0 Then
                fDBIN = mfPTRange(1)
            End If
        ElseIf iRainChart = 1 Then 'Rratio
            If mfRratioRange.GetUpperBound(0) > 0 Then
                For i = 1 To mfRratioRange.GetUpperBound(0)
                    If CSng(mfRratioRange(i)) > 0 Then
                        fDBIN = mfRratioRange(i)
                        Exit For
                    End If
                Next i
            End If

        End If
    End Sub
    Public Sub ChartHistogram(ByVal iChartType As Short)
        ' Set up the range/mean histogram.
        'total starting number of rg/mean arrays for the pressure history
        ChartRainHistogram(iChartType)
        If bQYC = True Then
            Dim fCalcs As New clsCalcRain
            Call fCalcs.SetCalcVars()
            Call fCalcs.CalcSpmEq()
            fCalcs.Dispose()
            fCalcs = Nothing
        End If
        If frmMain.cmdRainSave.Enabled = True Then
            If gbBatchmode = False Then frmMain.cmdRainSave.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds one histogram. If CheckBINS finds a zero bin size, the target array is left with a
    ''' single element and nothing is plotted.
    ''' </summary>
    Public Sub ChartRainHistogram(ByVal iChartType As Short)
        'Charts both the range and mean cycle histograms. 
        'Optimized to skip empty freqs

        If iChartType = 1 Then
            ReDim mfPrange(0) 'Amplitude/bin container of peak-valley pts
        ElseIf iChartType = 2 Then
            ReDim mfPTRange(0)
        Else
            ReDim mfRratioRange(0) 'Container for plastic strain to total strain Ratio
        End If

        Dim fDBINExchg As Single
        Dim iFreqIdx As Integer = 1
        If CheckBINS() = False Then
            Exit Sub
        End If

        'Redim the array and clear it if the user clicks repeatedly on 
        'the load characterization command button when they have a file loaded.
        If iChartType = 1 Then
            ' Only the range histogram carries per-cycle mean indices, so mutMeanPts is cleared
            ' only for chart type 1.
            ReDim mutMeanPts(0)
        End If

        Call GetMidBinSize(iFreqIdx, CShort(iChartType)) 'center bin


        ' Set up the Sets of Cycles by Range and mean stress and freq.
        If iChartType = 1 Then 'Range Bin (limited to that selection only!)
            Call GetBinRg2() 'Calculate vals for dflt binsz & a lower rnge bin val
            Call GetRangeMeanBins() 'set up bins and CntPtArray() fill mean freq array
        End If
        Dim lCnt As Integer
        If gbBatchmode = False Then
            frmMain.chrtRainTab.ChartGroups(0).ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            ' iFreqIdx passes in the bin count, and lCnt comes back holding the largest bin count.
            ' SetRainHistYAxis uses that count for the Y maximum.
            Call SetRainXAxis(frmMain.chrtRainTab, iFreqIdx, iChartType, lCnt)
            Call SetChartHistLbls(frmMain.chrtRainTab, CShort(iChartType))
            ' Bins are 1-based, so the upper bound gives the number of points to plot, including
            ' the trailing zero slot.
            iFreqIdx = GetCnt(CShort(iChartType))
            Call PopRainHistChart(frmMain.chrtRainTab, CShort(iFreqIdx), CShort(iChartType))
            Call SetRainHistYAxis(frmMain.chrtRainTab, CShort(iChartType), lCnt)
            Call SetGlobHistControls()
        End If

        'iFreqIdx = Center Bin (big cycle)
        If (frmMain.cboRainChart.Items.Count > 2 And frmMain.cboRainChart.Items.Count <= 5 Or gbBatchmode = True) And iChartType = 1 Then 'Range chart only
            ' The VB condition above reads as (2 < item count <= 5) Or batch mode, combined with
            ' And for the range chart. Non-RGM lists have 4 or 5 items and RGM lists have 1 or 2.
            ' Rate and R-ratio bins are therefore built alongside range bins only for per-cycle
            ' data, so switching charts later finds them ready.
            fDBINExchg = fDBIN
            ' Rate binning starts at index 0, so bin 0 collects rates at or below 0.
            iFreqIdx = 0
            If gbBatchmode = True Then
                fDBIN = fLoadRateBin
            Else
                ' fDBIN is shared by all bin builders, so the range size is saved above and
                ' restored before the mean bins are rebuilt. The defaults are one tenth of the
                ' largest rate and 0.1 for the R-ratio; batch mode uses the stored sizes instead.
                fDBIN = fPTAbsMaxRg / 10
            End If
            Call GetMidBinSize(iFreqIdx, 2) 'center bin
            ' R-ratio binning starts at index 1, where bin 1 begins at -1.
            iFreqIdx = 1
            If gbBatchmode = True Then
                fDBIN = fRRatioBin
            Else
                fDBIN = 0.1
            End If
            Call GetMidBinSize(iFreqIdx, 3) 'center bin
            fDBIN = fDBINExchg
            Call GetBinRg2() 'Calculate vals for dflt binsz & a lower rnge bin val
            Call GetRangeMeanBins() 'set up bins and CntPtArray() fill mean freq array
        End If

    End Sub

    ''' <summary>
    ''' For the range chart, the small-cycle label shows mfFreq(1), the count of bin 1, which is the
    ''' bar SetAxes keeps out of view.
    ''' </summary>
    Private Sub SetGlobHistControls()
        Dim lFreq As Integer
        With frmMain
            If iRainChart = 0 Then
                .lblRainNumCycles.Text = CStr(lRgCount)
                .lblRainSmallCycle.Text = CStr(mfFreq(1))
            ElseIf iRainChart = 2 Then
                lFreq = RainAddFreqs(mfPTFreq)
                .lblRainNumCycles.Text = CStr(lFreq)
                .lblRainSmallCycle.Text = "0"
            ElseIf iRainChart = 1 Then
                lFreq = RainAddFreqs(mfRratioFreq)
                .lblRainNumCycles.Text = CStr(lFreq)
                .lblRainSmallCycle.Text = "0"
            End If
            ' Turn on Print Chart button
            .cmdRainPrintChart.Enabled = True

            Call IsEnabledRainSave(True, True)

            If iRainChart = 0 Then
                Call IsEnabledRainChrtCtrls(True)
            End If
        End With


    End Sub
    ''' <summary>
    ''' Sums from index 1, so bin 0 is left out; for rates, bin 0 holds rates at or below 0.
    ''' </summary>
    Public Function RainAddFreqs(ByRef fFreq() As Single) As Integer
        Dim lAcc As Integer = 0
        ' This function adds the frequecies
        Dim i As Integer
        For i = 1 To fFreq.GetUpperBound(0)
            lAcc = lAcc + fFreq(i)
        Next i
        RainAddFreqs = lAcc
    End Function
    ''' <summary>
    ''' For the range chart the Y maximum is the largest bin count plus 5.
    ''' </summary>
    Public Sub SetRainHistYAxis(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal iChartType As Short, _
                                      ByRef lMaxFreq As Integer)

        ' These are histogram routines
        If iChartType = 1 Then
            'V4.08 added scale control sub for histogram chart X and Y axis for large resolutions
            'distorted the spectrum histogram..fixed here 9/16/09.
            Call SetHistSpacing(LoadChart, lMaxFreq)
            With LoadChart
                .ChartArea.AxisY.Max = lMaxFreq + 5
            End With
        Else
            With LoadChart
                .ChartArea.AxisY.AutoMajor = True
                .ChartArea.AxisY.AutoMinor = True
                .ChartArea.AxisY.AutoMax = True
            End With
            If iChartType = 3 Then
                LoadChart.ChartArea.AxisY.AutoOrigin = True
            End If

        End If

    End Sub
    Private Sub SetHistSpacing(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal lMaxFreq As Integer)
        'this sets the majors for the spectrum charts (RGM files), giving us a little head room
        '   and finer view (esp. for RGM charts..erg. etc.)  by setting the same numbers for the minor
        '   the ticks disappear if they are not at least one unit apart.
        'LARGE FILES
        'V4.13 changed min > to = 50, etc..

        With LoadChart.ChartArea.AxisY
            'V4.20 set .min=.unitmajor (previously set to 1.00)
            If lMaxFreq >= 15 And lMaxFreq < 50 Then
                .UnitMajor = 5
                .UnitMinor = 5
            ElseIf lMaxFreq >= 50 And lMaxFreq < 100 Then
                .UnitMajor = 10
                .UnitMinor = 5
            ElseIf lMaxFreq >= 100 And lMaxFreq < 500 Then
                .UnitMajor = 50
                .UnitMinor = 25
            ElseIf lMaxFreq >= 500 And lMaxFreq < 2000 Then
                .UnitMajor = 100
                .UnitMinor = 50
            ElseIf lMaxFreq >= 2000 Then
                .UnitMajor = 500
                .UnitMinor = 250
            Else
                .UnitMajor = 1
                .UnitMinor = 1
            End If

        End With
    End Sub

    ''' <summary>
    ''' Point j holds bin j + 1, so bin 0 is never plotted. In the S-N module (iModule &gt;= 0) the
    ''' range chart uses the spectrum arrays.
    ''' </summary>
    Public Sub PopRainHistChart(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal iCnt As Short, ByVal iChartType As Short)
        ' This subroutine sets up the points in the series list.

        Dim alngFreq() As Single
        Dim alngRange() As Single

        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection
        Dim pts() As System.Drawing.PointF
        Dim i As Short
        Dim j As Integer

        If gclsReportTab.iModule < 0 Then
            alngRange = mfPrange
            alngFreq = mfFreq
        Else
            alngRange = mfSpmFilePRange
            alngFreq = mfSpmFileFreq
        End If

        ' set up the points in the series list.
        SeriesList = LoadChart.ChartGroups(0).ChartData.SeriesList
        i = SeriesList.Count
        ' Delete all but the first series in the ChartDataSeriesCollection.
        Do While i > 1
            SeriesList.RemoveAt(SeriesList.Count - 1)
            i = SeriesList.Count
        Loop

        ' iCnt must be at least 1, since point 0 is always written.
        ReDim pts(iCnt - 1)


        pts(0).X = 0
        pts(0).Y = 0
        For j = 0 To iCnt - 1
            'assign range and frequency of each bin to pts
            If iChartType = 1 Then
                pts(j).X = alngRange(j + 1)
                pts(j).Y = alngFreq(j + 1)

            ElseIf iChartType = 2 Then
                pts(j).X = mfPTRange(j + 1)
                pts(j).Y = mfPTFreq(j + 1)

            ElseIf iChartType = 3 Then
                pts(j).X = mfRratioRange(j + 1)
                pts(j).Y = mfRratioFreq(j + 1)

            End If
        Next j
        SeriesList(0).PointData.CopyDataIn(pts)
    End Sub
    Public Function GetCnt(ByVal iChartType As Short) As Short
        'need this upperbound set here as a way around the spectrum upperbound code (rgm files)
        Dim alngrange() As Single

        If gclsReportTab.iModule < 0 Then
            alngrange = mfPrange
        Else
            alngrange = mfSpmFilePRange
        End If

        If iChartType = 1 Then
            GetCnt = UBound(alngrange)
        ElseIf iChartType = 2 Then
            GetCnt = mfPTRange.GetUpperBound(0)
        Else
            GetCnt = mfRratioRange.GetUpperBound(0)
        End If
    End Function

    ''' <summary>
    ''' In the range branch the English stress test comes before the metric Other test, and metric
    ''' Other (index 4) is labelled as stress in MPa.
    ''' </summary>
    Public Sub SetChartHistLbls(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal iChart As Short)

        ' This subroutine sets the Frequency Axis (Y axis) and the Cycle axis
        ' (X Axis) labels and sets the correct x axis units.

        LoadChart.ChartLabels.LabelsCollection.RemoveAll()
        With LoadChart
            .ChartGroups(1).ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            If iChart = 1 Then
                .Header.Text = "Load Range Histogram / Spectrum"
            ElseIf iChart = 2 Then
                .Header.Text = "Load Rate Histogram"
            Else
                .Header.Text = "R-Ratio Histogram"
            End If
            .ChartArea.AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.Values
        End With

        'Looks for the input Unit and sets the label to Metric/English accordingly 
        '   four possible metric units and four possible English units
        '   kPa, psi, N, N-mm
        With LoadChart.ChartArea.Axes.Item("X")
            If iChart = 1 Then
                If iLoadUnits = 0 And iLoadType = 0 Then
                    .Text = "Pressure Range [kPa]"
                    frmMain.lblRainBinRgUnits.Text = "kPa"
                    frmMain.lblRainMnBinUnits.Text = "kPa"
                ElseIf iLoadUnits = 1 And iLoadType = 0 Then
                    .Text = "Pressure Range [psi]"
                    frmMain.lblRainBinRgUnits.Text = "psi"
                    frmMain.lblRainMnBinUnits.Text = "psi"
                ElseIf iLoadUnits = 1 And iLoadType = 1 Then
                    .Text = "Stress Range [psi]"
                    frmMain.lblRainBinRgUnits.Text = "psi"
                    frmMain.lblRainMnBinUnits.Text = "psi"
                ElseIf iLoadUnits = 0 And (frmMain.cboTypeLoad.SelectedIndex = 4 Or iLoadType = 1) Then
                    .Text = "Stress Range [MPa]"
                    frmMain.lblRainBinRgUnits.Text = "MPa"
                    frmMain.lblRainMnBinUnits.Text = "MPa"
                ElseIf iLoadUnits = 0 And iLoadType = 2 Then
                    .Text = "Load Range [N]"
                    frmMain.lblRainBinRgUnits.Text = "N"
                    frmMain.lblRainMnBinUnits.Text = "N"
                ElseIf iLoadUnits = 1 And iLoadType = 2 Then
                    .Text = "Load Range [lbf]"
                    frmMain.lblRainBinRgUnits.Text = "lbf"
                    frmMain.lblRainMnBinUnits.Text = "lbf"
                ElseIf iLoadUnits = 0 And iLoadType = 3 Then
                    .Text = "Moment Range [N-mm]"
                    frmMain.lblRainBinRgUnits.Text = "N-mm"
                    frmMain.lblRainMnBinUnits.Text = "N-mm"
                ElseIf iLoadUnits = 1 And iLoadType = 3 Then
                    .Text = "Moment Range [lbf-in]"
                    frmMain.lblRainBinRgUnits.Text = "lbf-in"
                    frmMain.lblRainMnBinUnits.Text = "lbf-in"
                End If
            ElseIf iChart = 2 Then


                If iLoadUnits = 0 And iLoadType = 0 Then
                    .Text = "Load Rate [kPa/s]"
                    frmMain.lblRainBinRgUnits.Text = "kPa/s"
                ElseIf iLoadUnits = 1 And (iLoadType = 0 Or iLoadType = 1) Then
                    .Text = "Load Rate [psi/s]"
                    frmMain.lblRainBinRgUnits.Text = "psi/s"
                ElseIf iLoadUnits = 0 And (frmMain.cboTypeLoad.SelectedIndex = 4 Or iLoadType = 1) Then
                    .Text = "Load Rate [MPa/s]"
                    frmMain.lblRainBinRgUnits.Text = "MPa/s"
                ElseIf iLoadUnits = 0 And iLoadType = 2 Then
                    .Text = "Load Rate [N/s]"
                    frmMain.lblRainBinRgUnits.Text = "N/s"
                ElseIf iLoadUnits = 1 And iLoadType = 2 Then
                    .Text = "Load Rate [lbf/s]"
                    frmMain.lblRainBinRgUnits.Text = "lbf/s"
                ElseIf iLoadUnits = 0 And iLoadType = 3 Then
                    .Text = "Load Rate [N-mm/s]"
                    frmMain.lblRainBinRgUnits.Text = "N-mm/s"
                ElseIf iLoadUnits = 1 And iLoadType = 3 Then
                    .Text = "Load Rate [lbf-in/s]"
                    frmMain.lblRainBinRgUnits.Text = "lbf-in/s"
                End If


            Else

                If iLoadUnits = 0 Then
                    If iLoadType = 0 Then
                        .Text = "R-Ratio [kPa/kPa]"
                    ElseIf iLoadType = 1 Then
                        .Text = "R-Ratio [MPa/MPa]"
                    ElseIf iLoadType = 2 Then
                        .Text = "R-Ratio [N/N]"
                    ElseIf iLoadType = 3 Then
                        .Text = "R-Ratio [N-mm/N-mm]"

                    End If
                Else
                    If iLoadType = 0 Or iLoadType = 1 Then
                        .Text = "R-Ratio [psi/psi]"
                    ElseIf iLoadType = 2 Then
                        .Text = "R-Ratio [lbf/lbf]"
                    ElseIf iLoadType = 3 Then
                        .Text = "R-Ratio [lbf-in/lbf-in]"

                    End If
                End If
            End If

        End With
        'Y axis labels
        With LoadChart
            .ChartArea.AxisY.Text = "Number of Occurences"
        End With

    End Sub

    ''' <summary>
    ''' Only the range chart gets fixed X limits; rate and R-ratio charts scale themselves.
    ''' </summary>
    Public Sub SetRainXAxis(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByRef lCnt As Integer, ByVal iChartType As Short, ByRef lMaxFreq As Integer)
        ' Set up the x axis for the loads.
        ' mfPrange() contains the upperbounds for the load ranges and their
        ' corresponding frequencies are in mfFreq().

        If iChartType = 1 Then
            ' These are histogram routines
            If gclsReportTab.iModule < 0 Then
                If SetAxes(lCnt) = False Then
                    Exit Sub
                End If
            End If
            ' The upper x range is set to the value that is greater than
            ' the max range by a factor of 1.5 and rounded, if possible, to
            ' an even number. This places some space between the final bar
            ' and the right side border when value near the max range are involved.

            lMaxFreq = GetMaxFreq(lCnt, iChartType)
        Else
            With LoadChart.ChartArea.AxisX
                .AutoMajor = True
                .AutoMin = True
                .AutoMax = True
                .AutoOrigin = True
            End With
        End If
        With LoadChart.ChartArea.AxisX
            ' get the major axis limits.

            If .Max <= 0.001 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.0000"
                .AnnotationRotation = 90
            ElseIf .Max < 0.01 Or .Max > 10000 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "0.0E+00"
                .AnnotationRotation = 60
                .AutoMajor = True
            ElseIf .Max < 2 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.00"
                .AnnotationRotation = 90
            Else
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###"
                .AnnotationRotation = 60
            End If

        End With
    End Sub

    Private Function GetMaxFreq(ByVal lCnt As Integer, ByVal iChart As Short) As Integer

        ' This subroutine determines the maximum value of the cycle frequency.
        Dim i As Integer, lMaxFreq As Integer
        Dim alngFreq() As Single
        Dim afPTFreq() As Single
        Dim afRratioFreq() As Single

        If gclsReportTab.iModule < 0 Then
            alngFreq = mfFreq
            afPTFreq = mfPTRatio
            afRratioFreq = mfRratio
        Else
            alngFreq = mfSpmFileFreq
            afPTFreq = mfPTFreq
            afRratioFreq = mfRratioFreq
        End If

        lMaxFreq = 0
        For i = 0 To lCnt
            If iChart = 1 Then
                If alngFreq(i) > lMaxFreq Then
                    lMaxFreq = alngFreq(i)
                End If
            ElseIf iChart = 2 Then
                If afPTFreq(i) > lMaxFreq Then
                    lMaxFreq = afPTFreq(i)
                End If
            Else
                If afRratioFreq(i) > lMaxFreq Then
                    lMaxFreq = afRratioFreq(i)
                End If
            End If
        Next i

        GetMaxFreq = lMaxFreq

    End Function
    ''' <summary>
    ''' alngTick is roughly the number of bars: a maximum of 350 with bin 10 gives 34. Between 29
    ''' and 39 bars every second bin is labelled, and from 40 bars the chart picks the spacing
    ''' itself. Val of blank or non-numeric text is 0, which is replaced by 1.
    ''' </summary>
    Public Function SetAxes(ByVal lCnt As Integer) As Boolean
        Dim bResults As Boolean
        bResults = True
        Dim fBinRg As Single
        Dim alngTick As Short

        With frmMain.chrtRainTab.ChartArea.AxisX

            fBinRg = CSng(Val(frmMain.txtRainBinRange.Text))
            If fBinRg = 0 Then fBinRg = 1
            alngTick = fAbsMaxRange / fBinRg - 1
            If alngTick > 28 And alngTick < 40 Then
                .UnitMajor = fBinRg * 2
            Else
                .UnitMajor = fBinRg
            End If


            ' The axis starts 1.5 bins in: with bin 10, at 15. The bar at x = 10 (bin 1, the
            ' smallest cycles) lies left of view, and its count is shown separately as small
            ' cycles. The maximum is the last edge plus half a bin.
            .Min = fBinRg * 1.5
            .Origin = fBinRg * 1.5
            .Max = mfPrange(lCnt) + fBinRg / 2
            If alngTick >= 40 Then
                .AutoMajor = True
            End If
        End With
        SetAxes = bResults
    End Function

    ''' <summary>
    ''' Each cycle goes into the first mean bin whose upper bound is at least its mean, so means
    ''' below the first bound land in bin 1. GetBinRg2 makes the last bound at least the largest
    ''' mean, so every cycle is counted exactly once.
    ''' </summary>
    Public Sub GetRangeMeanBins()

        ' This subroutine sets the arrays for the mean-range-frequency plots.
        ' When each cycle is to be plotted, the cycle range and mean are first
        ' compared to the cycle data. The bins for the largest range cycle are
        ' assigned. Data which has zero point ranges are eliminated.
        Dim i As Integer, lMeanFndBin As Boolean, j As Integer
        Dim iRratioSize As Integer

        ' Set the values of Xmean and XmFreq
        For i = 1 To UBound(mutMeanPts)
            ' Initiate the frequency table.
            For j = 1 To UBound(mutMeanPts(i).lMeanIdx)
                lMeanFndBin = False
                For iRratioSize = 1 To mfMeanBins.GetUpperBound(0)
                    ' Get the set of bins that contains the cycle of users interest.
                    If mfXmean(mutMeanPts(i).lMeanIdx(j)) <= mfMeanBins(iRratioSize) Then
                        mutMeanPts(i).lMeanFreq(iRratioSize) = mutMeanPts(i).lMeanFreq(iRratioSize) + 1
                        ' assign the cycle frequency to the mean-range bin.
                        lMeanFndBin = True
                    End If
                    ' Pushing the loop counter past the upper bound ends the For loop after the
                    ' first matching bin.
                    If lMeanFndBin = True Then iRratioSize = mfMeanBins.GetUpperBound(0) + 1

                Next iRratioSize
            Next j
        Next i
    End Sub
    ''' <summary>
    ''' Mean bins are upper bounds, spaced fDefMeanBin apart. They start one bin above a
    ''' rounded-down minimum and end at the first bound at or above the largest mean.
    ''' </summary>
    Public Sub GetBinRg2()
        Dim fMeanBinsMax As Single, fMeanBinsMin As Single
        Dim i As Integer
        Dim lBinsSize As Integer
        Dim iCmp As Integer
        Dim lTestQ As Double
        Dim fDefMeanBin As Single

        'Thus set fDefMeanBin to the Batch mode or FALSE mode
        fDefMeanBin = fMeanBin
        ReDim mfMeanBins(1)
        fMeanBinsMax = mfXmean(1)
        fMeanBinsMin = mfXmean(1)
        For lBinsSize = 2 To UBound(mfXmean)
            ' Determine the maximum and minimum values of the mean stress.
            If mfXmean(lBinsSize) < fMeanBinsMin Then
                fMeanBinsMin = mfXmean(lBinsSize)
            End If

            If mfXmean(lBinsSize) > fMeanBinsMax Then
                fMeanBinsMax = mfXmean(lBinsSize)
            End If

        Next lBinsSize

        '4/19/08 routine added to make sure things arent' reset if we're batching.
        If gbBatchmode = True Then
            ' Batch mode always recomputes the default mean bin and ignores any size stored from
            ' the form.
            fDefMeanBin = -1
        End If

        If fDefMeanBin = -1 Then
            fDefMeanBin = GetBinRg3(fMeanBinsMax, fMeanBinsMin) 'Default test for first analysis
        End If

        fMeanBin = fDefMeanBin
        frmMain.txtRainMnBin.Text = CStr(fDefMeanBin)
        lBinsSize = 1
        ' size the individual mean and range bins.
        If fMeanBinsMin < 2 Then
            ' At least two significant digits
            fMeanBinsMin = Math.Round(fMeanBinsMin, 2)
        ElseIf fMeanBinsMin < 10 Then
            fMeanBinsMin = Math.Round(fMeanBinsMin, 1)
        Else
            fMeanBinsMin = Math.Round(fMeanBinsMin)
        End If
        ' Worked values: a minimum of 37 gets step 10 from Set3DSize, and Left("37", 1) * 10 gives
        ' a start of 30. A minimum of 5.3 gives a step of 1 and a start of 5. A negative minimum
        ' is below the step and starts at 0. With a start of 30, a bin of 10 and a maximum of 75,
        ' the bounds are 40, 50, 60, 70, 80.
        lTestQ = fMeanBinsMin
        Call Set3DSize(lTestQ, iCmp, 0)

        If fMeanBinsMin < iCmp Then
            fMeanBinsMin = 0
        Else
            ' Round the minimum bin size down to the smallest possible value.
            fMeanBinsMin = Left(fMeanBinsMin, 1) * iCmp
        End If

        mfMeanBins(lBinsSize) = fMeanBinsMin + fDefMeanBin

        ' This loop only ends if fDefMeanBin is greater than 0. Each pass adds one bound until it
        ' reaches fMeanBinsMax.
        Do While mfMeanBins(lBinsSize) < fMeanBinsMax
            ' assign the bin sizes. The minimum bin value contains the first entry.
            lBinsSize = lBinsSize + 1
            ReDim Preserve mfMeanBins(lBinsSize)
            mfMeanBins(lBinsSize) = mfMeanBins(lBinsSize - 1) + fDefMeanBin
        Loop

        ' Initiate the frequency table values. Another table is set up for each each range.

        For i = 1 To UBound(mutMeanPts)
            ' Gives every range bin a zeroed count array of the same length as mfMeanBins.
            ' GetRangeMeanBins fills these arrays, so this must run first.
            ReDim mutMeanPts(i).lMeanFreq(mfMeanBins.GetUpperBound(0))
        Next i

    End Sub

    ''' <summary>
    ''' With x = 0 the power is the digit count of the rounded input, so the first branch always
    ''' applies to inputs of 0 or more: 37 gives 10 and 150 gives 100. With x = 1 the result steps
    ''' through 1, 2, 5: 15 gives 2, 37 gives 5 and 3 gives 1. lSize is ByRef, so if no branch
    ''' matches, the value passed in is kept.
    ''' </summary>
    Public Sub Set3DSize(ByVal dMeanFreq As Double, ByRef lSize As Integer, ByVal x As Short)
        'look for the nearest 1, 2, 5, 10, 20, 50, 100, etc. on 3D mean/range chart.
        'NOTE: LSIZE SHOULD NEVER BE ZERO.. THATS A BIG ERR AND WILL CAUSE BIG PROBS 06/20/2008
        Dim lMeanFreq As Integer
        Dim lPow As Short
        lMeanFreq = CInt(Math.Round(dMeanFreq, 0)) 'round the input to an int..we hate decimals for an int
        lPow = Len(lMeanFreq.ToString) - x 'find the power from the round number which includes decimals
        If dMeanFreq <= 1 * 10 ^ lPow Then
            'less than or equal to 1 iCmp is .1
            lSize = CInt(1 * 10 ^ lPow / 10)
        ElseIf dMeanFreq <= 2 * 10 ^ lPow Then
            'less than or equal to 2 iCmp is .2
            lSize = CInt(2 * 10 ^ lPow / 10)
        ElseIf dMeanFreq <= 5 * 10 ^ lPow Then
            'less than or equal to 5 iCmp is .5
            lSize = CInt(5 * 10 ^ lPow / 10)
        End If
        ' Small inputs can give CInt(0.1) or CInt(0.5), both of which are 0. Callers divide by and
        ' step with this value, so 0 is replaced by 1.
        If lSize = 0 Then lSize = 1 'note if lsize=0, we have an error.  0 implies chart will fail.
    End Sub

    ''' <summary>
    ''' Returns one tenth of the spread between the largest and smallest mean, rounded to its
    ''' leading power of ten. Examples: a spread of 47 uses 10, rounds 4.7 to 5 and returns 5. A
    ''' spread of 0.034 uses 0.01, rounds 3.4 to 3 and returns 0.003. A spread of exactly 1 returns
    ''' 0.1, and a spread of 0 returns 0.
    ''' </summary>
    Private Function GetBinRg3(ByVal fMaxMn As Single, ByVal fMinMn As Single) As Single
        'Gets the default mean bin size for the 3D chart...similar to the old getbin (getbn in 2.0x)
        Dim fExponent As Double
        Dim fTemp As Double
        Dim fV As Single
        Dim iDigitPos As Short

        fTemp = fMaxMn - fMinMn 'Take the difference of the Max and Min
        If Math.Abs(fTemp) > 1 Then
            Dim iLen As Object = (CInt(fTemp)).ToString().Length()

            ' big integer, so it has numbers left of the decimal
            'subtract one so we only return 10..100..1000: not 20...200...2000
            fExponent = 10 ^ (iLen - 1)

        ElseIf Math.Abs(fTemp) < 1 Then
            Dim iLen As Object = Len(CStr(fTemp))
            Dim Count As Short
            ' Skips the "0." and finds the first nonzero digit. Position 3 means tenths and
            ' position 4 means hundredths, so the exponent below is 10 to the power -(position -
            ' 2).
            For Count = 3 To (CShort(iLen))
                If CDbl(Mid(CStr(fTemp), Count, 1)) > 0 Then
                    iDigitPos = Count
                    Exit For
                End If
            Next
            'Note increasing count gives you a smaller unit .. .001...01..1 etc
            fExponent = 10 ^ -(iDigitPos - 2)

        ElseIf Math.Abs(fTemp) = 1 Then
            fExponent = 0.1
        End If

        fV = Math.Abs(((Math.Round(fTemp / fExponent)) * fExponent) / 10)
        Return fV

    End Function
    ''' <summary>
    ''' Builds the bins one at a time. GetBinCk moves the (lower, upper] window, GetTempBin counts
    ''' the values that fall in it, and SetBinRgs stores the upper edge and the count and clears
    ''' bLoopy once past the maximum. lCnt comes in as the first bin index: 1, or 0 to also collect
    ''' values at or below the start. It leaves as the index of the last bin.
    ''' </summary>
    Private Sub GetMidBinSize(ByRef lCnt As Integer, ByVal iChartType As Short)
        'Changed bin size to center the cycles on the chart 
        'Set the size of the first bin to half the size of the defined
        'bin size. This makes all small bins possible bins used to
        'calculate fatigue damage lie within x-axis range of the
        'histogram.


        Dim fTempBin As Single
        Dim al_Meancnt As New ArrayList()
        Dim fBinChk1, fBinChk2 As Single
        Dim bLoopy As Boolean
        Dim iRgtCnt As Integer
        bLoopy = True
        Do While bLoopy = True

            'This routine is limiting the small bin size to the same as the large bin size .
            fTempBin = 0
            ' Index 0 of the list is a placeholder, so the cycle indices that GetTempBin adds
            ' start at list index 1.
            al_Meancnt.Clear()
            al_Meancnt.Add(0)

            Call GetBinCk(lCnt, iChartType, fBinChk1, fBinChk2)

            Call GetTempBin(iChartType, fBinChk1, fBinChk2, iRgtCnt, fTempBin, al_Meancnt)

            Call SetBinRgs(iChartType, fTempBin, fBinChk1, lCnt, bLoopy, al_Meancnt)

        Loop
        al_Meancnt = Nothing
    End Sub
    ''' <summary>
    ''' The arrays are resized to lCnt + 1 on every pass, so after the last pass one slot past the
    ''' last bin stays 0. Range example: fDBIN 10 and fAbsMaxRange 35 give edges 10, 20, 30, 40. The
    ''' loop stops with lCnt at 4 because 40 &gt; 35, so the largest range always falls in the last
    ''' bin.
    ''' </summary>
    Private Sub SetBinRgs(ByVal iChartType As Short, ByVal fTempBin As Single, _
                          ByVal fBinChk1 As Single, ByRef lCnt As Integer, _
                          ByRef bLoop As Boolean, ByRef al_MeanCnt As ArrayList)
        'Set Bin Ranges now that we have it set up..
        If iChartType = 1 Then

            ReDim Preserve mfFreq(lCnt + 1)
            ReDim Preserve mfPrange(lCnt + 1)
            If lCnt > 1 Then
                mfPrange(lCnt) = mfPrange(lCnt - 1) + fDBIN
            ElseIf lCnt = 1 Then
                mfPrange(lCnt) = fDBIN
            End If
            mfFreq(lCnt) = fTempBin
            ReDim Preserve mutMeanPts(lCnt)
            ' The list is copied as is, including the placeholder 0 at index 0. Readers of
            ' lMeanIdx therefore start at index 1.
            ReDim Preserve mutMeanPts(lCnt).lMeanIdx(al_MeanCnt.Count - 1)

            For i As Integer = 1 To al_MeanCnt.Count - 1
                mutMeanPts(lCnt).lMeanIdx(i) = CInt(al_MeanCnt.Item(i))
            Next

            If mfPrange(lCnt) > fAbsMaxRange Then
                bLoop = False
            End If
            If bLoop = True Then
                lCnt = lCnt + 1
            End If
        ElseIf iChartType = 2 Then
            If bRGMFile = False Then
                ReDim Preserve mfPTFreq(lCnt + 1)
                ReDim Preserve mfPTRange(lCnt + 1)
                If lCnt > 1 Then
                    mfPTRange(lCnt) = mfPTRange(lCnt - 1) + fDBIN
                ElseIf lCnt = 1 Then
                    mfPTRange(lCnt) = fDBIN
                End If
                mfPTFreq(lCnt) = fTempBin
                'TEST WITH RATE - IF THE BIN CHARTS RESULT IN NOTHING FOREVER, END LOOP
                If mfPTRange(lCnt) > fPTAbsMaxRg + fDBIN Or _
                    lCnt > 1000 And mfPTRange(lCnt) = 0 And _
                    fPTAbsMaxRg + fDBIN = 0 Then
                    ' VB's And binds tighter than Or. The loop ends once the edge passes
                    ' fPTAbsMaxRg + fDBIN, or after 1000 bins if both the edge and fPTAbsMaxRg +
                    ' fDBIN are still 0.
                    bLoop = False
                End If
                If bLoop = True Then
                    lCnt = lCnt + 1
                End If
            End If

        Else
            'v5.00 formatted RRatio bin chart scrolls for accurate 1.05-1.05 values (just like 2.0)
            If bRGMFile = False Then


                If lCnt > 1 Then

                    ' Repeated Single additions of a step such as 0.1 are not exact, so the edge
                    ' near 1 can land a hair above it. Rounding to 4 places keeps the bin whose
                    ' edge is 1. With fDBIN 0.1 the edges run -0.9, -0.8, ... 1.0 and stop before
                    ' 1.1.
                    If Math.Round((mfRratioRange(lCnt - 1) + fDBIN), 4) <= 1 Then
                        ReDim Preserve mfRratioFreq(lCnt)
                        ReDim Preserve mfRratioRange(lCnt)
                        mfRratioRange(lCnt) = mfRratioRange(lCnt - 1) + fDBIN
                        mfRratioFreq(lCnt) = fTempBin
                    Else
                        bLoop = False
                    End If

                ElseIf lCnt = 1 Then
                    ReDim Preserve mfRratioFreq(lCnt)
                    ReDim Preserve mfRratioRange(lCnt)
                    ' Bin 1 starts at -1, so its upper edge is -1 + fDBIN.
                    mfRratioRange(lCnt) = fBinChk1 + fDBIN
                    mfRratioFreq(lCnt) = fTempBin
                ElseIf lCnt = 0 Then
                    ReDim Preserve mfRratioFreq(lCnt)
                    ReDim Preserve mfRratioRange(lCnt)
                End If
                If bLoop = True Then
                    ' A second stop applies once the edge passes the largest R-ratio plus one bin.
                    If mfRratioRange(lCnt) > fRratioAbsMaxRg + fDBIN Then
                        bLoop = False
                    End If
                    If bLoop = True Then
                        lCnt = lCnt + 1
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts the values in (fBinChk1, fBinChk2]. For ranges, the 1-based index of each counted
    ''' cycle is also added to al_fMeanCnt, so the range/mean map can look up that cycle's mean in
    ''' mfXmean at the same index. The rate loop starts at index 0; the range and R-ratio loops
    ''' start at 1.
    ''' </summary>
    Private Sub GetTempBin(ByVal iChartType As Short, ByVal fBinChk1 As Single, ByVal fBinChk2 As Single, ByRef lRgCnt As Integer, ByRef fTempBin As Single, ByRef al_fMeanCnt As ArrayList)
        Dim i As Integer = 0
        If iChartType = 1 Then 'Range Bin Counter
            lRgCnt = UBound(mfRange)
            For i = 1 To lRgCnt
                If mfRange(i) > fBinChk1 And mfRange(i) <= fBinChk2 Then
                    fTempBin = fTempBin + 1
                    al_fMeanCnt.Add(i)
                End If
            Next i
        ElseIf iChartType = 2 Then 'PTRatio
            'arrays only apply if NOT an RGM file
            If bRGMFile = False Then

                lRgCnt = UBound(mfPTRatio)
                For i = 0 To lRgCnt
                    If mfPTRatio(i) > fBinChk1 And mfPTRatio(i) <= fBinChk2 Then
                        fTempBin = fTempBin + 1
                    End If
                Next i
            End If
        Else 'Rratio
            If bRGMFile = False Then
                lRgCnt = UBound(mfRratio)
                For i = 1 To lRgCnt
                    If mfRratio(i) > fBinChk1 And mfRratio(i) <= fBinChk2 Then
                        fTempBin = fTempBin + 1
                    End If
                Next i

            End If
        End If


    End Sub
    Private Sub GetBinCk(ByVal lCnt As Integer, ByVal iChartType As Short, ByRef fBinChk1 As Single, ByRef fBinChk2 As Single)
        ' For lCnt > 1, fBinChk2 still holds the upper edge from the previous pass, because
        ' GetMidBinSize keeps both edges across its loop. Each window therefore starts exactly
        ' where the last one ended.
        If lCnt > 1 Then 'bins are equal except for first
            fBinChk1 = fBinChk2
            fBinChk2 = fBinChk2 + fDBIN
        ElseIf lCnt = 1 Then
            If iChartType <> 3 Then
                fBinChk1 = 0
                fBinChk2 = fDBIN
            Else
                fBinChk1 = -1
                fBinChk2 = -1.0 + fDBIN
            End If

        ElseIf lCnt = 0 Then
            If iChartType <> 3 Then
                fBinChk1 = -1 * 10 ^ 9
                fBinChk2 = -0
            Else
                fBinChk1 = -1 * 10 ^ 9
                fBinChk2 = -1
            End If

        End If
    End Sub
    ''' <summary>
    ''' Val reads the leading number of the text: "12x" gives 12 and blank gives 0. In batch mode a
    ''' zero size is let through without a message.
    ''' </summary>
    Private Function CheckBINS() As Boolean
        'Make sure bin size is inputted 4/19: factored code to allow batching
        CheckBINS = True
        fDBIN = CSng(Val(frmMain.txtRainBinRange.Text))
        If fDBIN = 0 And gbBatchmode = False Then
            MessageBox.Show("Please enter a value for bin size.", _
                            "Missing Data", MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
            CheckBINS = False 'Rainflow ChartresultsError Condition = 1
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Codes here: 1 range, 2 load history (bin box disabled and cleared), 3 rate, 4 R-ratio. These
    ''' differ from both iRainChart and ChartHistogram numbering.
    ''' </summary>
    Public Sub LblBinSize(ByVal iChart As Short)
        'Sets the labels on the chart bins on the Char Type on the Load Characterization tab
        With frmMain
            If iChart = 1 Then 'Load Range Bin Sz Rng
                .lblRainBinSz.Text = "Select Load Range Bin Size"
                .lblRainMnBin.Text = "Select Mean Load Bin Size"
            ElseIf iChart = 2 Then 'Load History
                .lblRainBinSz.Text = "Bin Size"
                .txtRainBinRange.Text = ""
                .txtRainMnBin.Text = ""
            ElseIf iChart = 3 Then 'Load Rate Bin
                .lblRainBinSz.Text = "Select Load Rate Bin Size"
                .txtRainMnBin.Text = ""
            ElseIf iChart = 4 Then
                .lblRainBinSz.Text = "Select R-ratio Bin Size"
                .lblRainBinRgUnits.Text = "Bin Size"
                .txtRainBinRange.Text = ""
                .txtRainMnBin.Text = ""

            End If
            'v.2008  Disable BIn sz if iChart = 2
            If iChart <> 2 Then
                Call IsEnabledBinSize(True) 'Enable in general
                Call SetBinRgTxt(iChart)
            Else
                Call IsEnabledBinSize(False)
            End If
        End With
    End Sub
    Public Sub IsEnabledBinSize(ByVal bEnable As Boolean)
        With frmMain
            .lblRainBinSz.Enabled = bEnable
            .txtRainBinRange.Enabled = bEnable
            .lblRainBinRgUnits.Enabled = bEnable
        End With
    End Sub
    ''' <summary>
    ''' Uses the same codes as LblBinSize.
    ''' </summary>
    Public Sub SetBinRgTxt(ByVal iChart As Short)

        ' This subroutine sets the bin range in the text box.
        ' The maximum range to use depends on the chart.

        If iChart = 1 Then
            Call GetBinRg(iChart, fAbsMaxRange)
        ElseIf iChart = 3 Then
            Call GetBinRg(iChart, fPTAbsMaxRg)
        ElseIf iChart = 4 Then
            frmMain.txtRainBinRange.Text = "0.1"
        End If

    End Sub
    ''' <summary>
    ''' For the range chart the maximum is rounded to a whole number and then moved to a multiple of
    ''' 10 before dividing by 10, giving about ten bins. Examples: 137.4 rounds to 137, and its last
    ''' digit 7 is at least 5, so it goes up to 140 and the bin is 14. 123 goes down to 120, giving
    ''' 12. Math.Round sends halves to the even number, so 142.5 becomes 142.
    ''' </summary>
    Public Sub GetBinRg(ByVal iChartType As Short, ByVal fMax As Single)
        ' 04/07/08 1.18.02RC completely revamped bin rounding for better results
        If iChartType = 1 Then
            Dim fHT As Single, fRgBinsn As Single
            fHT = Math.Round(fMax)
            ' Str puts a leading space before positive numbers, so the last character is the units
            ' digit of the rounded maximum.
            fRgBinsn = Right(Str(fHT), 1)
            If fRgBinsn < 5 Then
                fRgBinsn = fHT - fRgBinsn
                ' A maximum of 3 would go down to 0, so the rounded value itself is used instead:
                ' 3 gives a bin of 0.3.
                If fRgBinsn = 0 Then
                    fRgBinsn = fHT
                End If
                ' A maximum below 0.5 rounds to 0, so the unrounded maximum is used: 0.4 gives a
                ' bin of 0.04.
                If fRgBinsn = 0 Then fRgBinsn = fMax
            Else
                fRgBinsn = 10 - fRgBinsn
                fRgBinsn = fHT + fRgBinsn
            End If
            fRgBinsn = fRgBinsn / 10

            'V4.08 - adding event to test for very large or very small bin rngs
            fDBIN = fRgBinsn

            ' The "0.00E+00" round trip keeps three significant figures: 0.004567 becomes 0.00457
            ' and 123456 becomes 123000.
            If fDBIN > 10000 Or fDBIN < 0.01 Then 'arbitrary large/small demarkers
                fDBIN = CSng(fDBIN.ToString("0.00E+00"))
            End If

            frmMain.txtRainBinRange.Text = CStr(fDBIN)
        ElseIf iChartType = 3 Then

            ' Rate bins are one tenth of the maximum rate. Above 0.01 they are rounded to three
            ' decimals, so 2.3456 gives 0.235. At or below 0.01 they are left unrounded so a small
            ' maximum does not give a zero bin.
            If fMax <= 0.01 Then
                fDBIN = fMax / 10
            Else
                fDBIN = Math.Round(fMax / 10, 3)
            End If

            'V4.08 - adding event to test for very large or very small bin rngs

            If fDBIN > 10000 Or fDBIN < 0.01 Then 'arbitrary large/small demarkers
                fDBIN = CSng(fDBIN.ToString("0.00E+00"))
            End If
            frmMain.txtRainBinRange.Text = CStr(fDBIN)
        Else
            ' Every other chart type gets 0.1, the same default that SetBinRgTxt uses for the
            ' R-ratio.
            fDBIN = 0.1 'not using...
            frmMain.txtRainBinRange.Text = CStr(fDBIN)
        End If

    End Sub
    ''' <summary>
    ''' Setting bCharted makes ChartHist keep the histogram built here. Index 4 is Range/Mean in the
    ''' five-item list, and only that chart reads the mean bin size.
    ''' </summary>
    Public Sub CmdRainRefreshChart()
        bCharted = True
        Cursor.Current = Cursors.WaitCursor
        ' This subroutine plots a new chart using the desired bin ranges.
        Dim lChartOption As Short
        With frmMain
            ' Also note: The mean load bin size is not currently used.
            lChartOption = .cboRainChart.SelectedIndex()

            If lChartOption = 4 Then
                '3D chart
                fMeanBin = CSng(.txtRainMnBin.Text)
                fLoadRgBin = CSng(.txtRainBinRange.Text)
                Call RefreshRain2DChrt()
                Call Chart3D()

            Else
                Call RefreshRain2DChrt()

            End If

        End With
        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' If the bin size equals fDBIN, only the typed Y maximum is applied; otherwise the selected
    ''' histogram is rebuilt.
    ''' </summary>
    Private Sub RefreshRain2DChrt()
        'When input data changes the X-Axis and Y-Axis (incoming Bin Size & # of Cycles)
        Dim bYaxisChg As Boolean
        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection
        Dim fOldbin As Single
        Dim lOldRgThrsld As Integer

        With frmMain
            ' The >= "1" test compares text, not numbers: "2", "10" and "1.5" pass, while "0.5"
            ' and "-3" fail.
            If IsNumeric(.txtRainBinRange.Text) And IsNumeric(.txtRainYAxis.Text) _
                                               And .txtRainYAxis.Text >= "1" Then
                'Replot the chart based on the new scales change Bin
                'When called the bin routine will plot onto the chart and reset the value
                '   if it changes on the charthistogram routine.. but if not it will not change the
                '   chart..so both get reset to the values sitting on the page (BIN and Y)

                'refresh Y axis
                If fDBIN <> CSng(.txtRainBinRange.Text) Then
                    'Check which chart is selected
                    If iRainChart = 2 Then 'Rate
                        If CSng(.txtRainBinRange.Text) > 0 And CSng(.txtRainYAxis.Text) > 0 Then
                            'New Bin data is a positive value--start plotting
                            If bBinChanged = True Then
                                ChartHistogram(2)
                                'Reset the Charts/ Y-axis then scrollbar set at beg. (1)
                                IsEnabledRainChrtCtrls(True)
                                lBinScroll = 1
                                Call SetHistYAxis(.chrtRainTab, mfPlotCycle, lBinScroll)
                                .txtRainYAxis.Text = CStr(.chrtRainTab.ChartArea.AxisY.Max)
                            End If
                        Else
                            MessageBox.Show("Please enter a valid number for the Y axis scale.", _
                                           "Load Characterization Charting Error", MessageBoxButtons.OK, _
                                           MessageBoxIcon.Exclamation)

                        End If
                    ElseIf iRainChart = 1 Then 'R-ratio

                        ' An R-ratio bin between -1 and 1 is accepted.
                        If CSng(.txtRainBinRange.Text) >= -1 _
                                                 And CSng(.txtRainBinRange.Text) <= 1 Then
                            If bBinChanged = True Then
                                ChartHistogram(3)
                                lBinScroll = 1

                            End If
                        Else
                            MessageBox.Show("Please enter a valid number for the Y axis scale or Bin Range.", _
                                            "Load Characterization Charting Error", MessageBoxButtons.OK, _
                                            MessageBoxIcon.Exclamation)
                        End If
                    ElseIf iRainChart = 0 Or iRainChart = 4 Then 'V4.21  Plot if the loadrange or 3D  V5.13 -- check if bin sz changed -- change it if it did.

                        lOldRgThrsld = CInt(frmMain.txtRainYAxis.Text)
                        fOldbin = CSng(frmMain.txtRainBinRange.Text)
                        If CSng(.txtRainBinRange.Text) > 0 And CInt(.txtRainYAxis.Text) > 0 Then
                            If bBinChanged = True Then
                                ChartHistogram(1)
                                'Reset the Charts/ Y-axis then scrollbar set at beg.
                                lBinScroll = 3
                                Call MovePrevRainChrt()
                                IsEnabledRainChrtCtrls(True)
                                bBinChanged = False
                            End If
                        End If
                    End If
                    'End if option selector
                    bYaxisChg = False
                Else
                    'Y axis changed
                    bYaxisChg = True

                End If


                Call RainHistYAxis2(bYaxisChg)
                'Resets the SmallBins to the values we left it at then the hist y axis
                SeriesList = .chrtRainTab.ChartGroups(0).ChartData.SeriesList
                ' Resets the X axis to the first bar in view for the current scroll position.
                Call SetHistXAxis(SeriesList.Item(0).X.Item(lBinScroll - 1), .chrtRainTab, lBinScroll)

                Call SmallBins(fDBIN, .chrtRainTab)
                Call RainLabelFormat(.chrtRainTab)

            ElseIf Not IsNumeric(.txtRainBinRange.Text) Then
                MessageBox.Show("Please enter a valid number Bin Range.", _
                                "Load Characterization Charting Error", MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                .txtRainBinRange.Focus()
            ElseIf Not IsNumeric(.txtRainYAxis.Text) Or .txtRainYAxis.Text < "1" Then
                MessageBox.Show("Please enter a valid Y-axis scaling value (Min. of 1.0).", _
                                "Load Characterization Charting Error", MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)

                .txtRainYAxis.Focus()
            End If
        End With
    End Sub
    Private Sub RainHistYAxis2(ByRef bYaxisChg As Boolean)
        ' This subroutine adjusts the y axis maximum scale as the histogram
        ' plot moves to the left by one bar.
        ' The plot is moved to the left by one bar when option additional bars
        ' are added with the Move_Prev command and large bars are removed with
        ' the Move_Next routine.

        With frmMain.chrtRainTab.ChartArea.AxisY
            If bYaxisChg = True Then
                .Max = CDbl(frmMain.txtRainYAxis.Text)
            End If
            ' Specify Y-axis origin. This specifies origin is within range

            If CInt(frmMain.txtRainYAxis.Text) < 10000 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.0"
            Else
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "0.0E+00"
            End If
        End With
    End Sub

    ''' <summary>
    ''' GetBinRg2 must run before GetRangeMeanBins, because it sizes the count arrays that
    ''' GetRangeMeanBins fills.
    ''' </summary>
    Private Sub Chart3D()
        ' This  subroutine charts the range-mean 3 d histogram the
        ' the combobox option 4 (R-ratio) is selected.
        ' The routine should assume that the ranges and cycles have been previously computed
        ' becaues Rratios cannot be plotted without pressure. This information should have
        ' been determined earlier.

        'First enable the IsenableMn Bin Size in  case still disabled from RgMean Menu..
        IsEnabledMnBinSize(False)
        With frmMain

            'lblRainBin changes name back and forth b/t the two graphs so rechanged back just in case..
            .lblRainBinSz.Text = "Select Load Range Bin Size"
            .lblRainMnBin.Text = "Select Mean Load Bin Size"

            ' If the bin box was not edited, it shows the stored range bin size.
            If bBinChanged = False Then
                ' R value is set to the rangetime file defined value.
                .txtRainBinRange.Text = CStr(fLoadRgBin)
            End If
            Call IsEnabledMnBinSize(True)
            IsEnabledRainChrtCtrls(True)
            Call IsEnabledRainRes(False) 'Disable result controls
            ' Set up the default bin sizes

            Call GetBinRg2()
            If fLoadRgBin <> -1 Then
                .txtRainBinRange.Text = fLoadRgBin
            End If
            Call GetRangeMeanBins()

            Call ChartRgMean3D(.chrtRainflow3D)
            Call Reset3DChrtView(.chrtRainflow3D)
            .lblRainBinRgUnits.Text = .lblRainMnBinUnits.Text
            Call Rotate3DActionMaps(.chrtRainflow3D)
        End With
    End Sub

    Public Sub Reset3DChrtView(ByRef chrt3D As C1.Win.C1Chart3D.C1Chart3D)
        ' Reset default 3-D form view
        With chrt3D
            .ChartArea.View.Perspective = 2.5
            .ChartArea.View.RotationX = 44
            .ChartArea.View.RotationY = 0
            .ChartArea.View.RotationZ = 71
        End With
    End Sub

    Public Sub Rotate3DActionMaps(ByRef chrt3D As C1.Win.C1Chart3D.C1Chart3D)
        ' This subroutine sets the action maps controlling how the
        ' histogram is plotted.
    End Sub

    ''' <summary>
    ''' The grid uses range bins from 2 onward and mean bins from 1 onward. It needs at least two of
    ''' each, because the steps are read from entries 1 and 2.
    ''' </summary>
    Public Sub ChartRgMean3D(ByRef chrt3D As C1.Win.C1Chart3D.C1Chart3D)
        '2.02 changes the contour HUE to a "low/high" scale heat map from blue-red
        'Adds ability to set the start and increment of the range axies (RangeDeltaCol)
        Dim fIncrementRow As Single
        Dim fIncrementCol As Single

        Dim alngFreq() As Single
        Dim i, s As Integer, lNumCycRows, lNumcycles As Integer

        ' Set up the contour table arrays.
        ' The first column contains the cycle range while the first row contains the
        ' average stress within each cycle.

        If gclsReportTab.iModule > -1 Then
            alngFreq = mfSpmFilePRange
        Else
            alngFreq = mfPrange
        End If
        '2.02 Update colors and Min/Max: Set the increments and offsets
        fIncrementRow = (mfMeanBins(2) - mfMeanBins(1)) ' this is only for one specific row.
        fIncrementCol = (alngFreq(2) - alngFreq(1)) 'repeat as above
        ' set the rows and columns. We want to number of rows to equal the number of cycles.
        lNumcycles = UBound(mutMeanPts(1).lMeanFreq)
        lNumCycRows = UBound(mutMeanPts) - 1
        ' Example: with 5 range bins and 6 mean bounds the grid is 4 by 6. Columns 0 to 4 take
        ' mean bins 1 to 5, and the last column stays 0.
        Dim iY(lNumCycRows - 1, lNumcycles - 1) As Single
        For i = 0 To iY.GetLength(0) - 1
            For s = 0 To iY.GetLength(1) - 2 'so the s +1 in below does not breach last var
                iY(i, s) = mutMeanPts(i + 2).lMeanFreq(s + 1)
            Next s
        Next i 'iY frequencies
        ' The start values and steps are taken from the first entries only, so range bins and mean
        ' bins must be evenly spaced.
        setGrid = New C1.Win.C1Chart3D.Chart3DDataSetGrid(alngFreq(2), mfMeanBins(1), fIncrementCol, fIncrementRow, iY)

        ' Now plot the histograms.

        chrt3D.ChartGroups(0).ChartData.Set = setGrid

        chrt3D.ChartGroups(0).ChartType = C1.Win.C1Chart3D.Chart3DTypeEnum.Bar
        chrt3D.ChartGroups(0).Contour.IsZoned = True
        chrt3D.ChartGroups(0).Contour.IsContoured = True
        chrt3D.ChartGroups.ContourStyles.ColorSet = C1.Win.C1Chart3D.ColorSetEnum.Heat

        Set3DXYAxisProps(chrt3D, fIncrementRow, fIncrementCol)
        Set3DLegend(chrt3D)

    End Sub
    ''' <summary>
    ''' Axis labels are thinned to about ten. Up to 10 bins, every bin is labelled; beyond that,
    ''' every Int(n/10) + 1 bins, so 25 bins are labelled every 3rd. Labels of 10000 or more use
    ''' scientific notation.
    ''' </summary>
    Private Sub Set3DXYAxisProps(ByRef chrt3D As C1.Win.C1Chart3D.C1Chart3D, _
                                 ByVal fDeltaRow As Single, ByVal fDeltaCol As Single)

        Dim i As Short, iStepsize As Short
        Dim alngRange() As Single
        Dim fAnnotate As Single
        Dim fNumIncrem As Single
        Dim sLabel As String
        If gclsReportTab.iModule > -1 Then
            alngRange = mfSpmFilePRange
        Else
            alngRange = mfPrange
        End If

        'Analgous to use of setchartprops for a 2D, though specific here because of lack of shared properties
        With chrt3D
            .ChartArea.AxisX.Title = "Mean" & " (" & sRainUnits & ")"

            .ChartArea.AxisX.AnnoMethod = C1.Win.C1Chart3D.AnnotationMethodEnum.ValueLabels

            'removes previous value labels
            .ChartArea.AxisX.ValueLabels.Clear()

            ' copied from 2D  for axis annotations
            iStepsize = CInt((UBound(mutMeanPts(1).lMeanFreq) - 1))
            If iStepsize <= 10 Then
                iStepsize = 1
            Else
                fNumIncrem = CSng(iStepsize / 10)
                iStepsize = CInt(Int(fNumIncrem) + 1)
            End If

            For i = 1 To CShort(mfMeanBins.GetUpperBound(0)) Step iStepsize
                fAnnotate = CSng(mfMeanBins(i))
                If fAnnotate < 10000 Then
                    sLabel = CStr(fAnnotate)
                Else
                    sLabel = fAnnotate.ToString("0.0E+00")
                End If

                .ChartArea.AxisX.ValueLabels.Add(CDbl(fAnnotate), sLabel)
            Next i
            .ChartArea.AxisY.Title = "Range" & " (" & msRainUnits & ")"

            ' copied from 2D  for axis annotations
            .ChartArea.AxisY.AnnoMethod = C1.Win.C1Chart3D.AnnotationMethodEnum.ValueLabels

            .ChartArea.AxisY.ValueLabels.Clear()
            iStepsize = CInt(UBound(mutMeanPts) - 1)
            If iStepsize <= 10 Then
                iStepsize = 1
            Else
                fNumIncrem = CSng(iStepsize / 10)
                iStepsize = CInt(Int(fNumIncrem) + 1)
            End If

            ' Range labels start at bin 2, matching the grid, and skip values that are not
            ' positive.
            For i = 2 To CShort(UBound(alngRange)) Step iStepsize
                fAnnotate = CSng(alngRange(i))
                sLabel = alngRange(i)
                If CDbl(sLabel) > 0 Then
                    .ChartArea.AxisY.ValueLabels.Add(CDbl(fAnnotate), sLabel)
                End If
            Next i

        End With

    End Sub

    ''' <summary>
    ''' Contour levels are evenly spaced multiples of iCmp, and the top level is always at or above
    ''' the largest bin count.
    ''' </summary>
    Private Sub Set3DLegend(ByRef objChrt As C1.Win.C1Chart3D.C1Chart3D)
        'Compile the set of contour levels from the largest cycle count in the range/mean bins
        Dim fMaxCycles As Double, lLong As Short, iInc As Short
        Dim fBin, fTemp As Single
        Dim aryLevels(2) As Short
        Dim iCmp As Integer
        Dim Count As Short, iRmnUnit As Short
        With objChrt

            aryLevels(1) = CShort(.ChartGroups(0).Contour.NumLevels)

            ' Starts at range bin 2, matching the grid in ChartRgMean3D, which leaves out bin 1.
            For lLong = 2 To mutMeanPts.GetUpperBound(0)
                For Count = 1 To mutMeanPts(1).lMeanFreq.GetUpperBound(0)
                    If fMaxCycles < mutMeanPts(lLong).lMeanFreq(Count) Then
                        fMaxCycles = mutMeanPts(lLong).lMeanFreq(Count)

                    End If
                Next Count
            Next lLong

            ' A leading digit below 5 gets the finer 1-2-5 step (x = 1). Otherwise the step is a
            ' tenth of the next power of ten.
            If Left(fMaxCycles, 1) >= 5 Then
                iRmnUnit = 0
            Else
                iRmnUnit = 1
            End If
            Set3DSize(fMaxCycles, iCmp, iRmnUnit)
            If iCmp = 0 Then iCmp = 1 '0 Zeros the chart; hence it can never be zero.
            fBin = CSng(Math.Round(fMaxCycles / iCmp))
            fTemp = CSng(fBin - fMaxCycles / iCmp)
            ' One extra level is added when the division rounded down or came out exact. Examples:
            ' a maximum of 37 with step 5 gives 7.4, rounded to 7, plus 1, so 8 levels up to 40. A
            ' maximum of 80 with step 10 gives 9 levels up to 90. A maximum of 86 rounds 8.6 to 9,
            ' giving 9 levels up to 90.
            If fTemp > 0 Then
                iRmnUnit = 0
            Else
                iRmnUnit = 1
            End If
            aryLevels(2) = CShort(Math.Round(fMaxCycles / iCmp) + iRmnUnit)

            .ChartGroups(0).Contour.AutoDistribution = True
            'remove all existing levels first
            .ChartGroups(0).Contour.NumLevels = 0
            For iInc = 1 To aryLevels(2)
                .ChartGroups(0).Contour.Levels.Add(CDbl(iInc * iCmp))

            Next iInc

        End With

    End Sub

    ''' <summary>
    ''' i must stay below the point count, so at least one bar always remains in view. In the
    ''' results view (bResults True) the test uses lBinScroll itself.
    ''' </summary>
    Public Sub LoadMoveNext(ByVal bResults As Boolean, ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByVal fBinSz As Single)

        ' This routine handles the request to eliminate a bar from the right end of
        ' the load characterization chart. Under these conditions, the y axis range
        ' is adjusted to that necessary for the next maximum value in the remaining
        ' data.

        Dim i As Short
        Dim fDataMin As Single
        Dim lDataEnd As Short
        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection

        SeriesList = ctrLoadChart.ChartGroups(0).ChartData.SeriesList
        ' get number of data points
        lDataEnd = CShort(SeriesList(0).PointData.Length)

        If bResults = True Then
            i = CShort(lBinScroll)
        Else
            i = CShort(lBinScroll + 1)
        End If

        If i < lDataEnd Then
            ' Reads the X of the bar at index lBinScroll, which becomes the first bar in view
            ' after the increment.
            fDataMin = SeriesList(0).X(lBinScroll)
            If bResults = True Then Call SetReportBinSz()
            lBinScroll = lBinScroll + 1
            Call SetHistXAxis(fDataMin, ctrLoadChart, lBinScroll)
            Call SetHistYAxis(ctrLoadChart, mfPlotCycle, lBinScroll)

            Call SmallBins(fBinSz, ctrLoadChart)

            Call SetSmallCyclesLbl(bResults, mfPlotCycle)
            Call RainLabelFormat(ctrLoadChart)
        End If
        ' Adjust the x & y scales based on the currently ploted axes.
        frmMain.txtRainYAxis.Text = CStr(ctrLoadChart.ChartArea.AxisY.Max)

    End Sub

    ''' <summary>
    ''' The .spm file is written only after the range file was saved. i is the upper bound of
    ''' mfPrange, including the trailing zero slot.
    ''' </summary>
    Public Sub CmdSaveRainFiles()
        Dim bSaveRGTFile As Boolean
        bSaveRGTFile = Save_RangeMean()
        'Only want a SPM file to be given for bins
        If bSaveRGTFile = True Then
            Dim i As Integer
            Dim sSaveSpmFile As String
            sSaveSpmFile = msRgmFile & ".spm"
            i = mfPrange.GetUpperBound(0)
            Dim objSaveFile As New clsFileIOWrite 'create a wrt object to deal with save process
            objSaveFile.SaveSpmFile(sSaveSpmFile, i, 0)

        End If
    End Sub
    ''' <summary>
    ''' A new dialog has an empty FileName, so the default name is gsLastFilePath without its last
    ''' four characters (a dot and a three-letter extension). A path shorter than four characters
    ''' throws and ends in the Catch.
    ''' </summary>
    Public Function Save_RangeMean() As Boolean
        ' This subroutine saves the current values of the lrgbinstring
        ' and savespmflag variables to the rangemean file.
        ' The variables were previously determined based on the axes for the plot.
        Dim iNumBin As Integer
        Dim bMDub As Boolean
        Dim sSaveMsg As String

        Dim SaveFileDialog1 As New SaveFileDialog
        Try

            With frmMain
                SaveFileDialog1.OverwritePrompt = True
                SaveFileDialog1.Filter = "Spectrum File (*.spm)|*.spm"
                If SaveFileDialog1.FileName = "" Then
                    SaveFileDialog1.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
                Else
                    iNumBin = gsLastFilePath.Length
                    If bNewRain = True Then
                        sSaveMsg = Microsoft.VisualBasic.Left(gsLastFilePath, (iNumBin - 4))
                    Else
                        sSaveMsg = Microsoft.VisualBasic.Left(gsLastFilePath, (iNumBin - 4)) & "_Append"
                    End If


                    SaveFileDialog1.FileName = sSaveMsg


                End If
                Dim objResult As System.Windows.Forms.DialogResult
                objResult = SaveFileDialog1.ShowDialog()
                If objResult = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If

                Dim sRGM As String
                sRGM = SaveFileDialog1.FileName
                ' msRgmFile keeps the chosen name without its extension; CmdSaveRainFiles adds
                ' ".spm" to it.
                msRgmFile = sRGM.Substring(0, sRGM.Length - 4)

                Dim objSaveFile As New clsFileIOWrite ' create a file object dealing with file wrt

                ' ".rgt" is written for per-cycle data; RGM data, viewed or appended, is written
                ' back as ".rgm".
                If bRGMFile = False Then
                    sSaveMsg = msRgmFile & ".rgt"
                    bMDub = objSaveFile.SaveRGTFile(sSaveMsg, 0)
                ElseIf bRGMFile = True Then ' new code for viewing/not new rainchart..
                    sSaveMsg = msRgmFile & ".rgm"
                    bMDub = objSaveFile.SaveRGMFile(sSaveMsg)
                End If
            End With

            'function needs to return either true or false whether it saved or not.
            Return bMDub

        Catch ex As Exception
            MessageBox.Show("Error in file " & gsLastFilePath, _
           "Error in File Save", MessageBoxButtons.OK, _
           MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sorts through an index array with a bubble sort. The comparison is strict, so files with
    ''' equal dates keep their order. Slots below iLBound keep Date.MinValue, never move past a real
    ''' date, and are not rewritten.
    ''' </summary>
    Public Sub SortCSVFilesByDate(ByRef sCSVFiles() As String, ByRef bReadFile As Boolean, Optional ByVal iLBound As Short = 0)
        'Reads CSV files and dumps the date information from the first line
        'Sorts dates based on the variable 
        'v5.13-5.14
        bReadFile = True
        Dim iPtr As Short
        ' With fewer than two files at or above iLBound there is nothing to sort, and bReadFile
        ' stays True.
        If sCSVFiles.GetUpperBound(0) < iLBound + 1 Then
            Exit Sub
        End If
        Try
            'Gets the sort
            Dim i, j, StartVal, Endval, iHoldVal As Integer
            Dim iSeq() As Integer

            ReDim iSeq(sCSVFiles.GetUpperBound(0))
            Dim dtSeq(sCSVFiles.GetUpperBound(0)) As Date
            Dim sCSVDate As String

            For iPtr = iLBound To CShort(UBound(sCSVFiles))
                sCSVDate = sCSVFiles(iPtr)
                dtSeq(iPtr) = CDate(GetCSVDate(sCSVDate))
                iSeq(iPtr) = iPtr
            Next iPtr


            EndVal = UBound(sCSVFiles)
            Do

                ' EndVal records the last swap of each pass. Everything after it is already in
                ' order, so the next pass stops there, and a pass whose last swap is at 0 ends the
                ' sort.
                StartVal = EndVal - 1
                EndVal = 0
                For i = 0 To StartVal
                    iHoldVal = iSeq(i)
                    ' If a comparison fails, that pair is left as it is.
                    Try
                        If Date.Compare(dtSeq(iSeq(i)), dtSeq(iSeq(i + 1))) > 0 Then
                            iSeq(i) = iSeq(i + 1)
                            iSeq(i + 1) = iHoldVal
                            EndVal = i
                        End If
                    Catch
                    End Try
                Next
            Loop While EndVal <> 0

            ' A copy of the unsorted names is read while the original array is overwritten in date
            ' order.
            Dim sUnsorted() As String = CType(sCSVFiles.Clone(), String())
            For iPtr = iLBound To CShort(UBound(sCSVFiles))
                sCSVFiles(iPtr) = sUnsorted(iSeq(iPtr))
            Next

        Catch
            MessageBox.Show("Error Number " & Err.Number & _
                                    " " & Err.Description & _
                                    vbCrLf & "Please check your file and Retry load characterization.", _
                          "File Read Error", _
                          MessageBoxButtons.OK, _
                          MessageBoxIcon.Error)
            bReadFile = False
            Cursor.Current = Cursors.Arrow
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Reads the second line (the first is blank) and takes its first comma field as the date.
    ''' Returns Nothing if the file cannot be read.
    ''' </summary>
    Private Function GetCSVDate(ByVal sFName As String) As String
        'Takes the date from the first data line of the CSV file

        Try
            m_fsInput = New System.IO.FileStream(sFName, IO.FileMode.Open, IO.FileAccess.Read)
            m_frRead = New System.IO.StreamReader(m_fsInput)

            Dim s_str As String
            s_str = m_frRead.ReadLine
            s_str = m_frRead.ReadLine
            'The file starts with a blank line followed by the first row of data
            Dim dt As Date
            Dim lRowCnt As Long

            Dim iDtParts() As String
            Dim bUnitsM As Boolean
            Dim sDatePattern As String
            Dim dateFmt() As String

            Dim sLine() As String
            sLine = s_str.Split(","c)

            sDatePattern = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

            lRowCnt = msTimeStep.GetUpperBound(0)
            dateFmt = sDatePattern.Split("/"c)
            iDtParts = sLine(0).Split("/"c)
            'Checks whether the culture's short date pattern starts with the day
            If CStr(dateFmt(0).ElementAt(0)) = "d" Then
                bUnitsM = True
            Else
                bUnitsM = False
            End If
            ' Under a culture whose short date starts with the day, the first two parts are
            ' swapped before conversion, so month/day/year text converts to the right date.
            If bUnitsM Then
                dt = iDtParts(1) & "/" & iDtParts(0) & "/" & iDtParts(2)
            Else
                dt = sLine(0)
            End If

            Return CStr(dt)
        Catch
            Return Nothing
        Finally
            m_frRead.Close()
            m_fsInput.Close()
        End Try

    End Function

    ''' <summary>
    ''' bRainView stays True while the file loads, which keeps SetLoadType and LoadType_Rain from
    ''' resetting the form. It is cleared after the load.
    ''' </summary>
    Public Sub CmdRainViewExist()
        ' Returns the beginning of the load characterization form back
        ' to defaults if the form is not already so set.
        Try

            Dim iExistLoad As Short
            Dim sFile As String = ""

            Call ResetViewSpmVars()

            'load the PVRGM file: mfprange & mfmean & mffreq vars.
            Call Open_RGMFile(iExistLoad, sFile)
            If bRainCancel = False Then
                bViewRGFile = True
                bNewRain = True
                If sFile = "RGM" Then
                    Call SetRainLoadOpts(iExistLoad)
                    ' For an RGM view the X axis starts from range bin 2.
                    lBinScroll = 2
                    Call SetHistXAxis(mfPrange(2), frmMain.chrtRainTab, lBinScroll)
                    If frmMain.txtRainBinRange.Text <> "" Then
                        Call SetHistYAxis(frmMain.chrtRainTab, mfPlotCycle, lBinScroll)
                    End If

                    Call LblBinSize(1)
                End If
                frmMain.cboRainChart.SelectedIndex = 0 'resets to 0 for charting
                frmMain.cboRainChart.Text = "Load Range Histogram"
                frmMain.cmdRainSummary.Enabled = True
                frmMain.cboRainChart.Enabled = True
            End If

            bRainView = False

            frmMain.ResetRainTab = True

        Catch ex As Exception
            MessageBox.Show(CStr(Err.Number) & " - " & Err.Description, _
                        "View Data File Read Error", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' The first matching test wins. iLoadType here is the code from the file and hides the
    ''' property of the same name: 1 selects pressure, 2 or 3 select index 0 (stress), 4 force, 5
    ''' moment. "psi" matches none of the unit tests, so a psi file goes to pressure only with code
    ''' 1 and to stress otherwise.
    ''' </summary>
    Public Sub SetRainLoadOpts(ByVal iLoadType As Short)

        'This subroutine sets the conversion factor for a PV/RGM files
        If bRainCancel = False Then
            If bResetRainTab Then
                sRainUnits = sOldUnits
                Call SetRainTabUnits(sRainUnits)
                'Sets cbo combo box as well..
                If sOldUnits.ToLower = "kpa" Or iLoadType = 1 Then
                    frmMain.cboTypeLoad.SelectedIndex = 1
                ElseIf sOldUnits.ToLower = "mpa" Or _
                        (iLoadType = 2 Or iLoadType = 3) Then 'make prob thru RGM
                    frmMain.cboTypeLoad.SelectedIndex = 0
                ElseIf sOldUnits.ToLower = "n" Or sOldUnits.ToLower = "lbf" _
                    Or iLoadType = 4 Then
                    frmMain.cboTypeLoad.SelectedIndex = 2
                ElseIf sOldUnits.ToLower = "n-mm" Or sOldUnits.ToLower = "lbf-in" _
                Or iLoadType = 5 Then
                    frmMain.cboTypeLoad.SelectedIndex = 3
                Else
                    frmMain.cboTypeLoad.SelectedIndex = 0
                End If

            End If

        End If
    End Sub

    Private Sub ResetViewSpmVars()

        bQYC = False
        iFormSwitch = 0
        gclsReportTab.iModule = -1 'set s/n stuff to false to clear going backwards to S-N 
        bRainView = True
        bRainCancel = False
        frmMain.chkLoadQYC.CheckState = CheckState.Unchecked 'unchecks the checkbox as a routine below doesn't work
        dQYieldCycle = Nothing
        Call ResetBins()
        sHistBaseDt = Now
    End Sub
    ''' <summary>
    ''' Opens an RGM or RGT file and loads it. bRainCancel reports cancel, an empty file, a failed
    ''' read or any exception.
    ''' </summary>
    Public Sub Open_RGMFile(ByRef iLoadType As Short, ByRef sFileType As String)

        ' This subroutine reads a *.rgm format file containing ranges against mean stress
        ' and returns.
        ' Open the data file
        Dim lLoadSlot As Short
        Dim lOpenRangeCount As Integer = 0
        Dim bFinalRange As Boolean
        Try

            Dim objOpenFile As New OpenFileDialog  ' create a new instance of this class
            objOpenFile.CheckFileExists = True
            objOpenFile.Filter = "Pressure Range (*.rgm;*.rgt)|*.rgm;*.rgt"
            ' Obtain the user response. Stop reading the requesting file if the cancel
            ' button was pressed.
            objOpenFile.FileName = gsLastFilePath 'starts browse placed in last file used directory
            If objOpenFile.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                bRainCancel = True
                Exit Sub
            End If

            gsLastFilePath = objOpenFile.FileName

            'Again, zero error correct
            If FileLen(objOpenFile.FileName) = 0 Then
                MessageBox.Show(objOpenFile.FileName & " size is 0. Please select a different file.", _
                        "File Error", MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation)
                bRainCancel = True
                Exit Sub
            End If

            'resets the variables to 0 for a new loading.
            ResetRGTRainVars()

            ' SetRainLoadOpts only changes the load combo while bResetRainTab is True;
            ' ViewRainCalcs sets it back once the units are chosen.
            bResetRainTab = False 'AVOIDS ANY PROBLEMS WITH RESETTING THE LD CHARACTERIZATION VARS.

            sFileType = objOpenFile.FileName
            ' InStrRev gives the 1-based position of the last dot, which as a 0-based Substring
            ' start returns the text after it: "run.rgm" gives 4 and then "rgm". A name with no
            ' dot returns the whole path and is read as RGT.
            lLoadSlot = CShort(sFileType.Length - (sFileType.Length - InStrRev(sFileType, ".")))
            sFileType = sFileType.Substring(lLoadSlot)
            sFileType = sFileType.ToUpper


            If sFileType.ToUpper = "RGM" Then
                bRGMFile = True
            Else
                bRGMFile = False
            End If
            Call SetRainChartCBO(frmMain.cboRainChart) 'set the cbo cht form correctly..

            'Set flag to a possible fail state = True
            mbReadCSV = False
            bFRead = True
            bFinalRange = True
            Dim bRGTV320 As Boolean
            'This version only reads the large file part and not the small file (uses small file as average system input)
            bRGTV320 = SelectRGTRoutine(objOpenFile.FileName)
            If bFRead = True Then
                Dim objRead As New clsFileIORead
                If mfMajor >= 5 Then
                    'reads the new header (file version at the top of the RGT)
                    Call objRead.ReadRGTFilev5(objOpenFile.FileName, 0, 0, bFinalRange)

                ElseIf bRGTV320 = False Then
                    Call objRead.ReadRGTFilev314(objOpenFile.FileName, 0, iLoadType, bFinalRange)

                Else
                    Call objRead.OLDReadRgmFile(objOpenFile.FileName, 0, iLoadType, lOpenRangeCount, _
                                     bFinalRange)
                    Call SetLoadType()
                End If
                objRead.Dispose()
                objRead = Nothing

                ' A reader that clears bFinalRange cancels the whole load.
                If bFinalRange = True Then
                    msRgmFile = objOpenFile.FileName

                    ViewRainCalcs(lOpenRangeCount, objOpenFile.FileName)
                    'sets the combo boxes back to what they were (for cboRainChart)

                    lLoadSlot = frmMain.cboTypeLoad.SelectedIndex
                    'sets frmMain.cboUnitsLoad & _type based on the PVRGM code
                    If LCase(frmMain.cboUnitsLoad.Text) = "metric units" Then
                        'THESE ROUTINES ARE CALLED WHEN THE RANGE CHART IS CHARTED
                        Call ResetLoadCbo(modGlobalVars.gclsRainTab.iLoadUnits)
                    Else
                        Call ResetLoadCbo(modGlobalVars.gclsRainTab.iLoadUnits)
                    End If
                    frmMain.cboTypeLoad.SelectedIndex = lLoadSlot
                    'sets Rainflow chart boxes based on PVRGM code
                    Call SetRainChartCBO(frmMain.cboRainChart)
                Else
                    bRainCancel = True 'Back to start of program.
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error in file load." & vbCrLf & "Incorrect file type", _
                       "Error in File Load", MessageBoxButtons.OK, _
                       MessageBoxIcon.Exclamation)
            bRainCancel = True 'SEND PROGRAM BACK TO START OF ROUTINE
        End Try
    End Sub

    ''' <summary>
    ''' True selects OLDReadRgmFile and False selects ReadRGTFilev314 in Open_RGMFile. An untagged
    ''' or empty first string gives True. BinaryReader.ReadString expects a length-prefixed string.
    ''' </summary>
    Public Function SelectRGTRoutine(ByVal sRGTFile As String) As Boolean
        Try
            SelectRGTRoutine = True
            mfMajor = 0
            m_fsInput = New System.IO.FileStream(sRGTFile, IO.FileMode.Open, IO.FileAccess.Read)
            m_frBinRead = New System.IO.BinaryReader(m_fsInput)

            Dim sVersion As String

            'May need to insure that this version tag remains as the first two lines of the file
            sVersion = m_frBinRead.ReadString

            If Not String.IsNullOrEmpty(sVersion) Then
                If sVersion.ToLower.StartsWith("flaw") Then
                    'this is a new style version tag..
                    'here we extract the version into 2 numbers and compare them to snag a value
                    Call GetVersion(mfMajor, mfMinor, mfRev, sVersion)
                    'needs to read the RGT old way (cull out key info)
                    If mfMajor < 3 Or (mfMajor = 3 And mfMinor <= 14) Then
                        SelectRGTRoutine = True
                    Else
                        SelectRGTRoutine = False
                    End If
                Else
                    'RGT file testing for old way
                    SelectRGTRoutine = True
                End If
            Else
                SelectRGTRoutine = True
            End If

        Catch ex As Exception
            MessageBox.Show("Error in range-time file load.", _
                       "Error in File Load", MessageBoxButtons.OK, _
                       MessageBoxIcon.Error)
            gclsRainTab.bFRead = False
            Return False
        Finally
            m_frBinRead.Close()
            m_fsInput.Close()
        End Try

    End Function
    ''' <summary>
    ''' Both ResetRainTab flags are cleared while the units combo is set, so SetUnitsRainTab leaves
    ''' the loaded data alone. Metric unit strings select metric; psi, lbf, lbf-in and anything else
    ''' select English.
    ''' </summary>
    Public Sub ViewRainCalcs(ByVal lOpenRangeCount As Integer, ByVal sFName As String)
        Dim fDefBin As Single
        Dim iStringLen As Short
        Dim sPathEnd As String
        bResetRainTab = False
        frmMain.ResetRainTab = False

        'sets the unit selection based on the file units
        If sOldUnits.ToLower = "kpa" Or sOldUnits.ToLower = "mpa" Or _
           sOldUnits.ToLower = "n" Or sOldUnits.ToLower = "n-mm" Then

            frmMain.cboUnitsLoad.SelectedIndex = 0
        Else
            frmMain.cboUnitsLoad.SelectedIndex = 1
        End If

        bResetRainTab = True
        lRgCount = lOpenRangeCount
        'V4.17..entered both RGMCALCs and CalcRainRange into ViewRainCalcs()

        If bRGMFile = False Then
            Dim bRainCalc As Boolean

            Dim objCalc As New clsCalcRain
            Call objCalc.SetCalcVars()
            bRainCalc = objCalc.RainflowNew(False)
            If bRainCalc = True Then
                objCalc.GetCalcVars()
                fDefBin = GetBinRng(gclsRainTab.fAbsMaxRange)
                ' A new time read from the file takes precedence; otherwise the loaded total time
                ' is kept for both values.
                If fNewTime > 0 Then
                    fTotalTime = fNewTime
                Else
                    fNewTime = fTotalTime
                End If
                fMaxP = fNewMaxP
                fMeanPressure = fNewMeanPressure
                fMaxrange = fNewMaxRange
                Call frmMain.SetRainTabUnits()
                ' The "0.00E+00" round trip keeps three significant figures for very large or very
                ' small bins.
                If fDefBin > 10000 Or fDefBin < 0.01 Then
                    fDefBin = CSng(fDefBin.ToString("0.00E+00"))
                End If
                frmMain.txtRainBinRange.Text = CStr(fDefBin)
                frmMain.cboRainChart.Enabled = True
                Call IsEnabledRainChrtCtrls(True)
                objCalc.Dispose()
                objCalc = Nothing
            End If
        Else
            'Works on RGM files

            Call RgmCalcs()
        End If
        If bRainCancel = False Then
            ' Shows the text after the last backslash, using the same position arithmetic as the
            ' extension in Open_RGMFile.
            iStringLen = CShort(sFName.Length - (sFName.Length - InStrRev(sFName, "\")))
            sPathEnd = sFName.Substring(iStringLen)
            frmMain.lblRainFileName.Text = "Viewed File:   " & sPathEnd
        End If
    End Sub

    ''' <summary>
    ''' GetBinRg must write the bin text first, because ChartRainHistogram reads it through
    ''' CheckBINS. mfAbsMaxRange must be set before binning, because the range loop stops once an
    ''' edge passes it.
    ''' </summary>
    Public Sub RgmCalcs()
        GetBinRg(1, fMaxrange)
        mfAbsMaxRange = mfMaxrange
        Call ChartRainHistogram(1) 'called in .charthistogram
        If bQYC = True Then
            'Set as cyclic variable here for setting RGM variables
            fNewTime = fOldTime
            Dim objCalc As New clsCalcRain
            Call objCalc.CalcSpmEq()
            objCalc.Dispose()
            objCalc = Nothing
        End If
        frmMain.cboRainChart.Enabled = True
        Call IsEnabledRainChrtCtrls(True)
        Call SetRainTabUnits(sRainUnits)
    End Sub
    ''' <summary>
    ''' The background is set to white only for the saved image and restored afterwards.
    ''' gsLastFilePath then points to the image, so later dialogs start there.
    ''' </summary>
    Public Sub CmdRainSaveChrt()
        ' This subroutine saves the current chart as a
        ' JPEG file.

        Dim sPicInfo As String
        Dim SaveFileDialog1 As New SaveFileDialog

        Try
            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Filter = "JPEG File Format (*.jpg)|*.jpg"
            SaveFileDialog1.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
            Dim objResult As System.Windows.Forms.DialogResult = SaveFileDialog1.ShowDialog()
            If objResult = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            sPicInfo = SaveFileDialog1.FileName
            gsLastFilePath = sPicInfo
            Dim cBackColor As System.Drawing.Color ' Saves original color of background 

            ' Set bk color to white so that the output image looks nicer.
            cBackColor = frmMain.chrtRainTab.BackColor
            frmMain.chrtRainTab.BackColor = Color.White
            frmMain.chrtRainTab.Header.Style.BackColor = Color.White
            frmMain.chrtRainTab.SaveImage(sPicInfo, System.Drawing.Imaging.ImageFormat.Jpeg)
            frmMain.chrtRainTab.BackColor = cBackColor
            frmMain.chrtRainTab.Header.Style.BackColor = cBackColor
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    Public Sub CmdRainPrintChrt()
        ' This command allows the current chart to be printed.
        Cursor.Current = Cursors.WaitCursor 'Changes the cursor icon to a waiting icon.

        frmMain.chrtRainTab.PrintChart(C1.Win.C1Chart.PrintScaleEnum.ScaleToFit)
        Cursor.Current = Cursors.Arrow 'Change the cursor icon back to normal.
    End Sub

    ''' <summary>
    ''' Edits made while bUserClick is True come from chart code and do not mark the bin as changed.
    ''' </summary>
    Public Sub TxtRainBinClick()
        'Sets the RAIN refresh command button so the user knows they have something to enter to refresh the chart
        With frmMain
            If bUserClick = False Then
                If .cboRainChart.Enabled = True Then
                    .cmdRainRefresh.Visible = True
                    bBinChanged = True
                End If
            End If 'bUserclick = False
        End With
    End Sub

    Public Sub TxtRainMnBinClick()
        'Sets the RAIN refresh command button so the user knows they have something to enter to refresh the chart
        With frmMain
            If bUserClick = False Then
                If .cboRainChart.Enabled = True Then
                    .cmdRainRefresh.Visible = True
                    bBinChanged = True
                End If
            End If 'bUserclick = False
        End With
    End Sub

    ''' <summary>
    ''' A bin size that is zero, negative or not a number is replaced by the stored size of the
    ''' current chart. The 3D and history charts have no stored size here and keep the text as
    ''' entered.
    ''' </summary>
    Public Sub TXTRainBinRangeLoseFocus()
        ' Set the new bin range.
        Dim fNewRgBin As Single

        With frmMain
            If IsNumeric(.txtRainBinRange.Text) Then
                If CSng(.txtRainBinRange.Text) > 0 Then
                    fNewRgBin = CSng(.txtRainBinRange.Text)
                Else
                    fNewRgBin = 0
                End If
            Else
                fNewRgBin = 0
            End If

            If fNewRgBin = 0 Then
                MessageBox.Show("Please enter a valid bin size.", _
                                "Data Error", MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                'Replot the chart based on the new scales

                If iRainChart = 0 Then
                    .txtRainBinRange.Text = fLoadRgBin.ToString
                ElseIf iRainChart = 2 Then
                    .txtRainBinRange.Text = fLoadRateBin.ToString
                ElseIf iRainChart = 1 Then
                    .txtRainBinRange.Text = fRRatioBin.ToString
                End If

            End If
        End With
    End Sub
    Public Sub TXTRainMnBinLoseFocus()
        ' Set the new bin range.
        Dim fNewMeanBin As Single

        With frmMain
            If IsNumeric(.txtRainMnBin.Text) Then
                If CSng(.txtRainMnBin.Text) > 0 Then
                    fNewMeanBin = CSng(.txtRainMnBin.Text)
                Else
                    fNewMeanBin = 0
                End If
            Else
                fNewMeanBin = 0
            End If

            If fNewMeanBin = 0 Then
                MessageBox.Show("Please enter a valid bin size.", _
                                "Data Error", MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)

                .txtRainMnBin.Text = fMeanBin.ToString
            End If
        End With
    End Sub
    ''' <summary>
    ''' One entry per range bin. lMeanIdx holds 1-based indices into mfRange and mfXmean of the
    ''' cycles in that bin, with a placeholder at 0. lMeanFreq holds counts per mean bin, indexed
    ''' like mfMeanBins.
    ''' </summary>
    Public Structure RAIN_MEAN_DATA
        Public lMeanIdx() As Integer
        Public lMeanFreq() As Integer
    End Structure

End Class
