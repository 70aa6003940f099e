''' <summary>
''' Holds the inputs of one problem definition as a flat set of fields with defaults. Each field has
''' a read/write property that stores and returns the value with no checks, conversions of meaning
''' or side effects. The inputs fall into groups: flaw and section geometry, stress concentration
''' factors, load spectrum and stress components, base metal and weld metal properties, and run
''' limits. Most varying inputs come as a set of a flag, a type code, a fixed value, a mean and a
''' standard deviation, and the class never links the members of a set. Because the fields are
''' Protected, a derived class can read or change them without the properties.
''' </summary>
Public Class clsProbDefData
    ''' <summary>
    ''' Has no initializer, so it starts at 0 until iAnalysisType is set.
    ''' </summary>
    Protected miAnsType As Short
    ''' <summary>
    ''' Starts at 0 and changes only through iProbParamCnt; nothing in this class counts the Param
    ''' flags below to keep this number in step with them.
    ''' </summary>
    Protected miProbParamCnt As Short

    ''' <summary>
    ''' A non-empty default, so sAnalysisName returns a usable name even if the caller never sets
    ''' it.
    ''' </summary>
    Protected msAnalysisName As String = "Test 1"
    Protected msFileOutPath As String = ""

    ''' <summary>
    ''' The units code starts at 0, while the section and flaw codes below start at -1.
    ''' </summary>
    Protected miUnits As Short = 0
    ''' <summary>
    ''' These four codes start at -1 rather than 0, so iSectionType, iFlawType, iFlawOrientation and
    ''' iFlawLocation return -1 when read before any set.
    ''' </summary>
    Protected miSecTp As Short = -1
    Protected miFlawType As Short = -1
    Protected miFlawOrient As Short = -1
    Protected miFlawLoc As Short = -1

    '(Ideally this should be FEM specific but there was no time
    ' to alter all the data structures and code to do this)

    Public miFlawLen As Short = 1
    ''' <summary>
    ''' Zero is stored as given; no property here rejects a zero or negative thickness, width,
    ''' diameter or throat, so any check on these values must happen in the caller.
    ''' </summary>
    Protected mfPltT As Single = 0    'defult to zero ... user must input
    Protected mfPltW As Single = 0    'defult to zero ... user must input
    Protected mfOD As Single = 0   'defult to zero ... user must input
    ''' <summary>
    ''' Kept as Boolean but exposed through an Integer property; see bPartialPenetrationWeld for how
    ''' values convert each way.
    ''' </summary>
    Protected mbPartPenetrationWeld As Boolean = False 'default to false
    Protected mfWeldThroat As Single = 0   'defult to zero ... user must input

    '--------------------

    Protected mbParallel As Boolean = True      'default to parallel loads
    ''' <summary>
    ''' Both load options start True, so a new definition reads as parallel loads with bending
    ''' restraint until bParallel or bBendRest is set False.
    ''' </summary>
    Protected mbBendRest As Boolean = True      'default to bending rest.

    ''' <summary>
    ''' All seven flags start at 0 and are Short; any Short value is accepted, since the properties
    ''' pass values through unchanged.
    ''' </summary>
    Protected miParamDepth_a As Short = 0      'declare a variable to hold which data input items are parameterized
    Protected miParamLength_c As Short = 0      'declare a variable to hold which data input items are parameterized
    Protected miParamEmbed_p As Short = 0      'declare a variable to hold which data input items are parameterized
    Protected miParamWeldW_L As Short = 0      'declare a variable to hold which data input items are parameterized
    Protected miParamSCF_ktm As Short = 0      'declare a variable to hold which data input items are parameterized
    Protected miParamSCF_ktb As Short = 0      'declare a variable to hold which data input items are parameterized
    Protected miParamSCF_km As Short = 0       'declare a variable to hold which data input items are parameterized

    ''' <summary>
    ''' Each type code pairs with the flag of the same suffix above, but the class keeps the two
    ''' independent: setting one never changes the other.
    ''' </summary>
    Protected miTypeDepth_a As Short = 0      'delcare a variable to hold what type each data item is
    Protected miTypeLength_c As Short = 0      'delcare a variable to hold what type each data item is
    Protected miTypeEmbed_p As Short = 0      'delcare a variable to hold what type each data item is
    Protected miTypeWeldW_L As Short = 0      'delcare a variable to hold what type each data item is
    Protected miTypeSCF_ktm As Short = 0      'delcare a variable to hold what type each data item is
    Protected miTypeSCF_ktb As Short = 0      'delcare a variable to hold what type each data item is
    Protected miTypeSCF_km As Short = 0   'delcare a variable to hold what type each data item is

    ''' <summary>
    ''' Current fixed values for the flaw and weld inputs start at 0, while the three stress
    ''' concentration factors below start at 1.
    ''' </summary>
    Protected mfDeptha As Single = 0
    Protected mfLengthc As Single = 0
    Protected mfEmbedp As Single = 0
    Protected mfWeldWL As Single = 0
    ''' <summary>
    ''' The three factors default to 1, not 0, unlike the geometry values above them.
    ''' </summary>
    Protected mf_ktm As Single = 1
    Protected mf_ktb As Single = 1
    Protected mf_km As Single = 1

    ''' <summary>
    ''' Every mean starts at 0, including the means of the three factors, whose fixed values start
    ''' at 1.
    ''' </summary>
    Protected mfMeanDeptha As Single = 0
    Protected mfMeanLengthc As Single = 0
    Protected mfMeanEmbedp As Single = 0
    Protected mfMeanWeldWL As Single = 0
    Protected mfMean_ktm As Single = 0
    Protected mfMean_ktb As Single = 0
    Protected mfMean_km As Single = 0

    ''' <summary>
    ''' Geometry standard deviations start at 0; the three factor standard deviations below start at
    ''' 1, so a new definition has a factor mean of 0 with a standard deviation of 1.
    ''' </summary>
    Protected mfStdDevDeptha As Single = 0
    Protected mfStdDevLengthc As Single = 0
    Protected mfStdDevEmbedp As Single = 0
    Protected mfStdDevWeldWL As Single = 0
    Protected mfStdDev_ktm As Single = 1
    Protected mfStdDev_ktb As Single = 1
    Protected mfStdDev_km As Single = 1


    '------ Spectra Data
    Protected miParamSpmFile As Short = 0
    ''' <summary>
    ''' Spectrum and stress flags, all starting at 0; miParamSpmFile above belongs to the same
    ''' group.
    ''' </summary>
    Protected miParamMembrane As Short = 0
    Protected miParamBending As Short = 0
    Protected miParamPriMem As Short = 0
    Protected miParamSecMem As Short = 0
    Protected miParamSecBend As Short = 0
    Protected miParamPriBend As Short = 0

    ''' <summary>
    ''' The primary and secondary entries are declared in a different order here than for the flags
    ''' above; order of declaration has no effect on behaviour.
    ''' </summary>
    Protected miTypeSpmFile As Short = 0
    Protected miTypeMembrane As Short = 0
    Protected miTypeBending As Short = 0
    Protected miTypePriMem As Short = 0
    Protected miTypeSecMem As Short = 0
    Protected miTypePriBend As Short = 0
    Protected miTypeSecBend As Short = 0

    ''' <summary>
    ''' Starts as a non-empty placeholder text, so a test for an empty string does not show that no
    ''' spectrum file was chosen; only a comparison with this exact text does.
    ''' </summary>
    Protected msSpmFile As String = "No File Selected"
    ''' <summary>
    ''' Starts at 1, unlike the other type codes in the class, which start at 0, -1 or have no
    ''' initializer.
    ''' </summary>
    Protected miSpmType As Short = 1
    Protected mfSpmShape As Single = 0
    Protected mfSpmScale As Single = 0
    ''' <summary>
    ''' Declared Integer rather than Short, so iNumBins accepts values beyond 32767 without
    ''' overflow; negative or zero counts are stored as given.
    ''' </summary>
    Protected miNumBins As Integer = 0

    ''' <summary>
    ''' Each stress component has a fixed value, a mean and a standard deviation, all starting at 0;
    ''' the same triple pattern repeats for bending and the primary and secondary membrane and
    ''' bending stresses below.
    ''' </summary>
    Protected mfMembrane As Single = 0
    Protected mfMeanMembrane As Single = 0
    Protected mfStdDevMembrane As Single = 0

    Protected mfBending As Single = 0
    Protected mfMeanBending As Single = 0
    Protected mfStdDevBending As Single = 0

    Protected mfPriMem As Single = 0
    Protected mfMeanPriMem As Single = 0
    Protected mfStdDevPriMem As Single = 0

    Protected mfSecMem As Single = 0
    Protected mfMeanSecMem As Single = 0
    Protected mfStdDevSecMem As Single = 0

    Protected mfPriBend As Single = 0
    Protected mfMeanPriBend As Single = 0
    Protected mfStdDevPriBend As Single = 0

    Protected mfSecBend As Single = 0
    Protected mfMeanSecBend As Single = 0
    Protected mfStdDevSecBend As Single = 0

    ''' <summary>
    ''' Default label for the base metal; the weld metal has its own separate label further down.
    ''' </summary>
    Protected msMtlName As String = "Base Metal"
    ''' <summary>
    ''' Base metal flags cover five inputs, while the weld metal group further down has flags for
    ''' only three of them.
    ''' </summary>
    Protected miParamYS As Short = 0
    Protected miParamUTS As Short = 0
    Protected miParamMtl_c As Short = 0
    Protected miParamMtl_m As Short = 0
    Protected miParamCTOD As Short = 0

    Protected miTypeYS As Short = 0
    Protected miTypeUTS As Short = 0
    Protected miTypeMtl_c As Short = 0
    Protected miTypeMtl_m As Short = 0
    Protected miTypeCTOD As Short = 0

    ''' <summary>
    ''' Base metal fixed values start non-zero, so the material inputs read as filled in on a new
    ''' definition, while their means and standard deviations start at 0.
    ''' </summary>
    Protected mfYS As Single = 359
    Protected mfMeanYS As Single = 0
    Protected mfStdDevYS As Single = 0

    Protected mfUTS As Single = 0.85
    Protected mfMeanUTS As Single = 0
    Protected mfStdDevUTS As Single = 0
    ''' <summary>
    ''' The fixed value is Double, but its mean and standard deviation are Single; a Single keeps
    ''' about seven significant digits, so copying this Double into fMeanMtlC or fStdDevMtlC rounds
    ''' it, although a value as small as this default still fits the Single range.
    ''' </summary>
    Protected mdMtlC As Double = 0.000000000000521
    Protected mfMeanMtlC As Single = 0
    Protected mfStdDevMtlC As Single = 0
    ''' <summary>
    ''' Also Double, while fMeanMtlM and fStdDevMtlM are Single, so the same rounding applies when
    ''' values move between them.
    ''' </summary>
    Protected mdMtlM As Double = 3
    Protected mfMeanMtlM As Single = 0
    Protected mfStdDevMtlM As Single = 0

    Protected mfCTOD As Single = 0.1
    Protected mfMeanCTOD As Single = 0
    Protected mfStdDevCTOD As Single = 0

    ''' <summary>
    ''' These two elastic constants have only a fixed value: no flag, type code, mean or standard
    ''' deviation exists for them.
    ''' </summary>
    Protected mfYoungMod As Single = 207000
    Protected mfPoisson As Single = 0.3

    '----------------------------- Weld Metal -----------------


    Protected msMtlNameWM As String = "Weld Metal"
    ''' <summary>
    ''' The weld metal group covers only yield, tensile and CTOD; there are no weld metal fields for
    ''' the C and M pair.
    ''' </summary>
    Protected miParamYSWM As Short = 0
    Protected miParamUTSWM As Short = 0
    Protected miParamCTODWM As Short = 0

    Protected miTypeYSWM As Short = 0
    Protected miTypeUTSWM As Short = 0
    Protected miTypeCTODWM As Short = 0

    ''' <summary>
    ''' The weld metal defaults equal the base metal defaults but are separate fields, so setting
    ''' fYS leaves fYSWM unchanged and the reverse.
    ''' </summary>
    Protected mfYSWM As Single = 359
    Protected mfMeanYSWM As Single = 0
    Protected mfStdDevYSWM As Single = 0

    Protected mfUTSWM As Single = 0.85
    Protected mfMeanUTSWM As Single = 0
    Protected mfStdDevUTSWM As Single = 0

    Protected mfCTODWM As Single = 0.1
    Protected mfMeanCTODWM As Single = 0
    Protected mfStdDevCTODWM As Single = 0

    '-----------------------------------------------------------

    Protected mfCrackSzLmt As Single = 95
    ''' <summary>
    ''' Run limits start at non-zero defaults so a new definition has a complete set; only the
    ''' stress intensity threshold starts at 0.
    ''' </summary>
    Protected mfEndTime As Single = 200
    Protected mfSIFThresh As Single = 0
    ''' <summary>
    ''' Tolerance and target probability share the default 0.1 but are independent fields.
    ''' </summary>
    Protected mfConvergeTol As Single = 0.1
    Protected mfTargetFailProb As Single = 0.1

    ''' <summary>
    ''' Starts at 95, the same as mfCrackSzLmt, yet the two are separate fields with separate
    ''' properties, so changing one leaves the other as it was.
    ''' </summary>
    Protected mfGeoLmt As Single = 95
    Protected mfDesignLife As Single = 20

    ''' <summary>
    ''' Unlike every other string field, this one has no initializer, so it holds Nothing until
    ''' sProbSummaryFileName is set.
    ''' </summary>
    Protected msProbSummaryFileName As String

    '=================================================================================

    Public Property sProbSummaryFileName() As String
        Get
            ' Returns Nothing on a new instance, so callers that use the result as a path must set
            ' it first.
            sProbSummaryFileName = msProbSummaryFileName
        End Get
        Set(ByVal Value As String)
            msProbSummaryFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is Integer but the field is Short; on set the value is narrowed, so anything
    ''' outside -32768 to 32767, for example 40000, raises an overflow error instead of being
    ''' stored.
    ''' </summary>
    Public Property iUnits() As Integer
        Get
            ' Widening Short to Integer on get cannot fail, so reads always succeed.
            iUnits = miUnits
        End Get
        Set(ByVal Value As Integer)
            miUnits = Value
        End Set
    End Property
    ''' <summary>
    ''' Same Integer over Short narrowing as iUnits; reading before any set returns -1.
    ''' </summary>
    Public Property iSectionType() As Integer
        Get
            iSectionType = miSecTp
        End Get
        Set(ByVal Value As Integer)
            miSecTp = Value
        End Set
    End Property
    ''' <summary>
    ''' Same Integer over Short narrowing; reads 0 until set.
    ''' </summary>
    Public Property iAnalysisType() As Integer
        Get
            iAnalysisType = miAnsType
        End Get
        Set(ByVal Value As Integer)
            miAnsType = Value
        End Set
    End Property
    ''' <summary>
    ''' Same narrowing on set; reads -1 until set.
    ''' </summary>
    Public Property iFlawLocation() As Integer
        Get
            iFlawLocation = miFlawLoc
        End Get
        Set(ByVal Value As Integer)
            miFlawLoc = Value
        End Set
    End Property
    ''' <summary>
    ''' Same narrowing on set; reads -1 until set.
    ''' </summary>
    Public Property iFlawOrientation() As Integer
        Get
            iFlawOrientation = miFlawOrient
        End Get
        Set(ByVal Value As Integer)
            miFlawOrient = Value
        End Set
    End Property

    ''' <summary>
    ''' Width and thickness pass straight through as Single, so no conversion can fail here.
    ''' </summary>
    Public Property fPWidth() As Single
        Get
            fPWidth = mfPltW
        End Get
        Set(ByVal Value As Single)
            mfPltW = Value
        End Set
    End Property
    Public Property fPThickness() As Single
        Get
            fPThickness = mfPltT
        End Get
        Set(ByVal Value As Single)
            mfPltT = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is Integer over a Boolean field. Setting 1 stores True, and reading it back
    ''' gives -1, not 1, because a True Boolean converts to -1 as an Integer; setting 0 stores False
    ''' and reads back 0.
    ''' </summary>
    Public Property bPartialPenetrationWeld() As Integer
        Get
            ' True converts to -1 and False to 0 when returned as Integer.
            bPartialPenetrationWeld = mbPartPenetrationWeld
        End Get
        Set(ByVal Value As Integer)
            ' Any non-zero Integer, positive or negative, becomes True; only 0 becomes False.
            mbPartPenetrationWeld = Value
        End Set
    End Property
    ''' <summary>
    ''' Diameter and throat, like width and thickness, start at 0 and take any Single.
    ''' </summary>
    Public Property fPODia() As Single
        Get
            fPODia = mfOD
        End Get
        Set(ByVal Value As Single)
            mfOD = Value
        End Set
    End Property
    Public Property fWeldThroat() As Single
        Get
            fWeldThroat = mfWeldThroat
        End Get
        Set(ByVal Value As Single)
            mfWeldThroat = Value
        End Set
    End Property
    '-------------

    Public Property iFlawType() As Integer
        Get
            ' Same Integer over Short narrowing as the other code properties; reads -1 until set.
            iFlawType = miFlawType
        End Get
        Set(ByVal Value As Integer)
            miFlawType = Value
        End Set
    End Property

    ''' <summary>
    ''' The Param properties are Short over Short fields, so no narrowing happens and any Short is
    ''' stored as given.
    ''' </summary>
    Public Property iParamDepth_a() As Short
        Get
            iParamDepth_a = miParamDepth_a
        End Get
        Set(ByVal Value As Short)
            miParamDepth_a = Value
        End Set
    End Property
    Public Property iParamLength_c() As Short
        Get
            iParamLength_c = miParamLength_c
        End Get
        Set(ByVal Value As Short)
            miParamLength_c = Value
        End Set
    End Property
    Public Property iParamEmbed_p() As Short
        Get
            iParamEmbed_p = miParamEmbed_p
        End Get
        Set(ByVal Value As Short)
            miParamEmbed_p = Value
        End Set
    End Property
    Public Property iParamWeldW_L() As Short
        Get
            iParamWeldW_L = miParamWeldW_L
        End Get
        Set(ByVal Value As Short)
            miParamWeldW_L = Value
        End Set
    End Property
    Public Property iParamSCF_ktm() As Short
        Get
            iParamSCF_ktm = miParamSCF_ktm
        End Get
        Set(ByVal Value As Short)
            miParamSCF_ktm = Value
        End Set
    End Property
    Public Property iParamSCF_ktb() As Short
        Get
            iParamSCF_ktb = miParamSCF_ktb
        End Get
        Set(ByVal Value As Short)
            miParamSCF_ktb = Value
        End Set
    End Property
    Public Property iParamSCF_km() As Short
        Get
            iParamSCF_km = miParamSCF_km
        End Get
        Set(ByVal Value As Short)
            miParamSCF_km = Value
        End Set
    End Property

    ''' <summary>
    ''' These names use a lower-case t, unlike iTypeSpmFile and others; Visual Basic names are not
    ''' case sensitive, so callers may write either form.
    ''' </summary>
    Public Property itypeDepth_a() As Short
        Get
            itypeDepth_a = miTypeDepth_a
        End Get
        Set(ByVal Value As Short)
            miTypeDepth_a = Value
        End Set
    End Property
    Public Property itypeLength_c() As Short
        Get
            itypeLength_c = miTypeLength_c
        End Get
        Set(ByVal Value As Short)
            miTypeLength_c = Value
        End Set
    End Property
    Public Property itypeEmbed_p() As Short
        Get
            itypeEmbed_p = miTypeEmbed_p
        End Get
        Set(ByVal Value As Short)
            miTypeEmbed_p = Value
        End Set
    End Property
    Public Property itypeWeldW_L() As Short
        Get
            itypeWeldW_L = miTypeWeldW_L
        End Get
        Set(ByVal Value As Short)
            miTypeWeldW_L = Value
        End Set
    End Property
    Public Property itypeSCF_ktm() As Short
        Get
            itypeSCF_ktm = miTypeSCF_ktm
        End Get
        Set(ByVal Value As Short)
            miTypeSCF_ktm = Value
        End Set
    End Property
    Public Property itypeSCF_ktb() As Short
        Get
            itypeSCF_ktb = miTypeSCF_ktb
        End Get
        Set(ByVal Value As Short)
            miTypeSCF_ktb = Value
        End Set
    End Property
    Public Property itypeSCF_km() As Short
        Get
            itypeSCF_km = miTypeSCF_km
        End Get
        Set(ByVal Value As Short)
            miTypeSCF_km = Value
        End Set
    End Property


    ''' <summary>
    ''' Setting a fixed value leaves its mean and standard deviation unchanged; the three are kept
    ''' only as separate fields.
    ''' </summary>
    Public Property fDeptha() As Single
        Get
            fDeptha = mfDeptha
        End Get
        Set(ByVal Value As Single)
            mfDeptha = Value
        End Set
    End Property
    Public Property fLengthc() As Single
        Get
            fLengthc = mfLengthc
        End Get
        Set(ByVal Value As Single)
            mfLengthc = Value
        End Set
    End Property
    Public Property fEmbedp() As Single
        Get
            fEmbedp = mfEmbedp
        End Get
        Set(ByVal Value As Single)
            mfEmbedp = Value
        End Set
    End Property
    Public Property fWeldWL() As Single
        Get
            fWeldWL = mfWeldWL
        End Get
        Set(ByVal Value As Single)
            mfWeldWL = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads 1 on a new instance, as do f_ktb and f_km.
    ''' </summary>
    Public Property f_ktm() As Single
        Get
            f_ktm = mf_ktm
        End Get
        Set(ByVal Value As Single)
            mf_ktm = Value
        End Set
    End Property
    Public Property f_ktb() As Single
        Get
            f_ktb = mf_ktb
        End Get
        Set(ByVal Value As Single)
            mf_ktb = Value
        End Set
    End Property
    Public Property f_km() As Single
        Get
            f_km = mf_km
        End Get
        Set(ByVal Value As Single)
            mf_km = Value
        End Set
    End Property

    ''' <summary>
    ''' Means pass through unchanged; nothing checks them against the fixed value or the flag.
    ''' </summary>
    Public Property fMeanDeptha() As Single
        Get
            fMeanDeptha = mfMeanDeptha
        End Get
        Set(ByVal Value As Single)
            mfMeanDeptha = Value
        End Set
    End Property
    Public Property fMeanLengthc() As Single
        Get
            fMeanLengthc = mfMeanLengthc
        End Get
        Set(ByVal Value As Single)
            mfMeanLengthc = Value
        End Set
    End Property
    Public Property fMeanEmbedp() As Single
        Get
            fMeanEmbedp = mfMeanEmbedp
        End Get
        Set(ByVal Value As Single)
            mfMeanEmbedp = Value
        End Set
    End Property
    Public Property fMeanWeldWL() As Single
        Get
            fMeanWeldWL = mfMeanWeldWL
        End Get
        Set(ByVal Value As Single)
            mfMeanWeldWL = Value
        End Set
    End Property
    Public Property fMean_ktm() As Single
        Get
            fMean_ktm = mfMean_ktm
        End Get
        Set(ByVal Value As Single)
            mfMean_ktm = Value
        End Set
    End Property
    Public Property fMean_ktb() As Single
        Get
            fMean_ktb = mfMean_ktb
        End Get
        Set(ByVal Value As Single)
            mfMean_ktb = Value
        End Set
    End Property
    Public Property fMean_km() As Single
        Get
            fMean_km = mfMean_km
        End Get
        Set(ByVal Value As Single)
            mfMean_km = Value
        End Set
    End Property

    ''' <summary>
    ''' Standard deviations are stored as given; a negative value is accepted here.
    ''' </summary>
    Public Property fStdDevDeptha() As Single
        Get
            fStdDevDeptha = mfStdDevDeptha
        End Get
        Set(ByVal Value As Single)
            mfStdDevDeptha = Value
        End Set
    End Property
    Public Property fStdDevLengthc() As Single
        Get
            fStdDevLengthc = mfStdDevLengthc
        End Get
        Set(ByVal Value As Single)
            mfStdDevLengthc = Value
        End Set
    End Property
    Public Property fStdDevEmbedp() As Single
        Get
            fStdDevEmbedp = mfStdDevEmbedp
        End Get
        Set(ByVal Value As Single)
            mfStdDevEmbedp = Value
        End Set
    End Property
    Public Property fStdDevWeldWL() As Single
        Get
            fStdDevWeldWL = mfStdDevWeldWL
        End Get
        Set(ByVal Value As Single)
            mfStdDevWeldWL = Value
        End Set
    End Property
    Public Property fStdDev_ktm() As Single
        Get
            fStdDev_ktm = mfStdDev_ktm
        End Get
        Set(ByVal Value As Single)
            mfStdDev_ktm = Value
        End Set
    End Property
    Public Property fStdDev_ktb() As Single
        Get
            fStdDev_ktb = mfStdDev_ktb
        End Get
        Set(ByVal Value As Single)
            mfStdDev_ktb = Value
        End Set
    End Property
    Public Property fStdDev_km() As Single
        Get
            fStdDev_km = mfStdDev_km
        End Get
        Set(ByVal Value As Single)
            mfStdDev_km = Value
        End Set
    End Property

    ''' <summary>
    ''' Spectrum flags and type codes pass through as Short with no conversion.
    ''' </summary>
    Public Property iParamSpmFile() As Short
        Get
            iParamSpmFile = miParamSpmFile
        End Get
        Set(ByVal Value As Short)
            miParamSpmFile = Value
        End Set
    End Property
    Public Property iParamMembrane() As Short
        Get
            iParamMembrane = miParamMembrane
        End Get
        Set(ByVal Value As Short)
            miParamMembrane = Value
        End Set
    End Property
    Public Property iParamBending() As Short
        Get
            iParamBending = miParamBending
        End Get
        Set(ByVal Value As Short)
            miParamBending = Value
        End Set
    End Property
    Public Property iParamPriMem() As Short
        Get
            iParamPriMem = miParamPriMem
        End Get
        Set(ByVal Value As Short)
            miParamPriMem = Value
        End Set
    End Property
    Public Property iParamPriBend() As Short
        Get
            iParamPriBend = miParamPriBend
        End Get
        Set(ByVal Value As Short)
            miParamPriBend = Value
        End Set
    End Property
    Public Property iParamSecMem() As Short
        Get
            iParamSecMem = miParamSecMem
        End Get
        Set(ByVal Value As Short)
            miParamSecMem = Value
        End Set
    End Property
    Public Property iParamSecBend() As Short
        Get
            iParamSecBend = miParamSecBend
        End Get
        Set(ByVal Value As Short)
            miParamSecBend = Value
        End Set
    End Property
    Public Property iTypeSpmFile() As Short
        Get
            iTypeSpmFile = miTypeSpmFile
        End Get
        Set(ByVal Value As Short)
            miTypeSpmFile = Value
        End Set
    End Property
    Public Property iTypeMembrane() As Short
        Get
            iTypeMembrane = miTypeMembrane
        End Get
        Set(ByVal Value As Short)
            miTypeMembrane = Value
        End Set
    End Property
    Public Property iTypeBending() As Short
        Get
            iTypeBending = miTypeBending
        End Get
        Set(ByVal Value As Short)
            miTypeBending = Value
        End Set
    End Property
    Public Property iTypePriMem() As Short
        Get
            iTypePriMem = miTypePriMem
        End Get
        Set(ByVal Value As Short)
            miTypePriMem = Value
        End Set
    End Property
    Public Property iTypePriBend() As Short
        Get
            iTypePriBend = miTypePriBend
        End Get
        Set(ByVal Value As Short)
            miTypePriBend = Value
        End Set
    End Property
    Public Property iTypeSecMem() As Short
        Get
            iTypeSecMem = miTypeSecMem
        End Get
        Set(ByVal Value As Short)
            miTypeSecMem = Value
        End Set
    End Property
    Public Property iTypeSecBend() As Short
        Get
            iTypeSecBend = miTypeSecBend
        End Get
        Set(ByVal Value As Short)
            miTypeSecBend = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the placeholder text until a file name is set.
    ''' </summary>
    Public Property sSpmFile() As String
        Get
            sSpmFile = msSpmFile
        End Get
        Set(ByVal Value As String)
            msSpmFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Shape and scale both start at 0 and take any Single.
    ''' </summary>
    Public Property fSpmShape() As Single
        Get
            fSpmShape = mfSpmShape
        End Get
        Set(ByVal Value As Single)
            mfSpmShape = Value
        End Set
    End Property
    Public Property fSpmScale() As Single
        Get
            fSpmScale = mfSpmScale
        End Get
        Set(ByVal Value As Single)
            mfSpmScale = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer over Integer, so no narrowing on set.
    ''' </summary>
    Public Property iNumBins() As Integer
        Get
            iNumBins = miNumBins
        End Get
        Set(ByVal Value As Integer)
            miNumBins = Value
        End Set
    End Property


    ''' <summary>
    ''' Each stress component property pair reads and writes one field; setting the fixed value
    ''' leaves the mean and standard deviation as they were.
    ''' </summary>
    Public Property fMembrane() As Single
        Get
            fMembrane = mfMembrane
        End Get
        Set(ByVal Value As Single)
            mfMembrane = Value
        End Set
    End Property
    Public Property fMeanMembrane() As Single
        Get
            fMeanMembrane = mfMeanMembrane
        End Get
        Set(ByVal Value As Single)
            mfMeanMembrane = Value
        End Set
    End Property
    Public Property fStdDevMembrane() As Single
        Get
            fStdDevMembrane = mfStdDevMembrane
        End Get
        Set(ByVal Value As Single)
            mfStdDevMembrane = Value
        End Set
    End Property

    Public Property fBending() As Single
        Get
            fBending = mfBending
        End Get
        Set(ByVal Value As Single)
            mfBending = Value
        End Set
    End Property
    Public Property fMeanBending() As Single
        Get
            fMeanBending = mfMeanBending
        End Get
        Set(ByVal Value As Single)
            mfMeanBending = Value
        End Set
    End Property
    Public Property fStdDevBending() As Single
        Get
            fStdDevBending = mfStdDevBending
        End Get
        Set(ByVal Value As Single)
            mfStdDevBending = Value
        End Set
    End Property

    Public Property fPriMem() As Single
        Get
            fPriMem = mfPriMem
        End Get
        Set(ByVal Value As Single)
            mfPriMem = Value
        End Set
    End Property
    Public Property fMeanPriMem() As Single
        Get
            fMeanPriMem = mfMeanPriMem
        End Get
        Set(ByVal Value As Single)
            mfMeanPriMem = Value
        End Set
    End Property
    Public Property fStdDevPriMem() As Single
        Get
            fStdDevPriMem = mfStdDevPriMem
        End Get
        Set(ByVal Value As Single)
            mfStdDevPriMem = Value
        End Set
    End Property

    Public Property fSecMem() As Single
        Get
            fSecMem = mfSecMem
        End Get
        Set(ByVal Value As Single)
            mfSecMem = Value
        End Set
    End Property
    Public Property fMeanSecMem() As Single
        Get
            fMeanSecMem = mfMeanSecMem
        End Get
        Set(ByVal Value As Single)
            mfMeanSecMem = Value
        End Set
    End Property
    Public Property fStdDevSecMem() As Single
        Get
            fStdDevSecMem = mfStdDevSecMem
        End Get
        Set(ByVal Value As Single)
            mfStdDevSecMem = Value
        End Set
    End Property

    Public Property fPriBend() As Single
        Get
            fPriBend = mfPriBend
        End Get
        Set(ByVal Value As Single)
            mfPriBend = Value
        End Set
    End Property
    Public Property fMeanPriBend() As Single
        Get
            fMeanPriBend = mfMeanPriBend
        End Get
        Set(ByVal Value As Single)
            mfMeanPriBend = Value
        End Set
    End Property
    Public Property fStdDevPriBend() As Single
        Get
            fStdDevPriBend = mfStdDevPriBend
        End Get
        Set(ByVal Value As Single)
            mfStdDevPriBend = Value
        End Set
    End Property

    Public Property fSecBend() As Single
        Get
            fSecBend = mfSecBend
        End Get
        Set(ByVal Value As Single)
            mfSecBend = Value
        End Set
    End Property
    Public Property fMeanSecBend() As Single
        Get
            fMeanSecBend = mfMeanSecBend
        End Get
        Set(ByVal Value As Single)
            mfMeanSecBend = Value
        End Set
    End Property
    Public Property fStdDevSecBend() As Single
        Get
            fStdDevSecBend = mfStdDevSecBend
        End Get
        Set(ByVal Value As Single)
            mfStdDevSecBend = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads 1 on a new instance, unlike the other type codes, which read 0.
    ''' </summary>
    Public Property iSpmType() As Short
        Get
            iSpmType = miSpmType
        End Get
        Set(ByVal Value As Short)
            miSpmType = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads True until set False.
    ''' </summary>
    Public Property bParallel() As Boolean
        Get
            bParallel = mbParallel
        End Get
        Set(ByVal Value As Boolean)
            mbParallel = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads True until set False.
    ''' </summary>
    Public Property bBendRest() As Boolean
        Get
            bBendRest = mbBendRest
        End Get
        Set(ByVal Value As Boolean)
            mbBendRest = Value
        End Set
    End Property

    'Material data
    Public Property iParamYS() As Short
        Get
            ' Base metal flags and type codes are Short over Short, so no narrowing.
            iParamYS = miParamYS
        End Get
        Set(ByVal Value As Short)
            miParamYS = Value
        End Set
    End Property
    Public Property iParamUTS() As Short
        Get
            iParamUTS = miParamUTS
        End Get
        Set(ByVal Value As Short)
            miParamUTS = Value
        End Set
    End Property
    Public Property iParamMtl_c() As Short
        Get
            iParamMtl_c = miParamMtl_c
        End Get
        Set(ByVal Value As Short)
            miParamMtl_c = Value
        End Set
    End Property
    Public Property iParamMtl_m() As Short
        Get
            iParamMtl_m = miParamMtl_m
        End Get
        Set(ByVal Value As Short)
            miParamMtl_m = Value
        End Set
    End Property
    Public Property iParamCTOD() As Short
        Get
            iParamCTOD = miParamCTOD
        End Get
        Set(ByVal Value As Short)
            miParamCTOD = Value
        End Set
    End Property
    Public Property iTypeYS() As Short
        Get
            iTypeYS = miTypeYS
        End Get
        Set(ByVal Value As Short)
            miTypeYS = Value
        End Set
    End Property
    Public Property iTypeUTS() As Short
        Get
            iTypeUTS = miTypeUTS
        End Get
        Set(ByVal Value As Short)
            miTypeUTS = Value
        End Set
    End Property
    Public Property iTypeMtl_c() As Short
        Get
            iTypeMtl_c = miTypeMtl_c
        End Get
        Set(ByVal Value As Short)
            miTypeMtl_c = Value
        End Set
    End Property
    Public Property iTypeMtl_m() As Short
        Get
            iTypeMtl_m = miTypeMtl_m
        End Get
        Set(ByVal Value As Short)
            miTypeMtl_m = Value
        End Set
    End Property
    Public Property iTypeCTOD() As Short
        Get
            iTypeCTOD = miTypeCTOD
        End Get
        Set(ByVal Value As Short)
            miTypeCTOD = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads 359 until set; the tensile value below reads 0.85.
    ''' </summary>
    Public Property fYS() As Single
        Get
            fYS = mfYS
        End Get
        Set(ByVal Value As Single)
            mfYS = Value
        End Set
    End Property
    Public Property fUTS() As Single
        Get
            fUTS = mfUTS
        End Get
        Set(ByVal Value As Single)
            mfUTS = Value
        End Set
    End Property
    ''' <summary>
    ''' Double over Double, so values keep their full precision here, unlike the Single mean and
    ''' standard deviation of the same input.
    ''' </summary>
    Public Property dMtlM() As Double
        Get
            dMtlM = mdMtlM
        End Get
        Set(ByVal Value As Double)
            mdMtlM = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the small Double default until set; stored with full Double precision.
    ''' </summary>
    Public Property dMtlC() As Double
        Get
            dMtlC = mdMtlC
        End Get
        Set(ByVal Value As Double)
            mdMtlC = Value
        End Set
    End Property
    Public Property fCTOD() As Single
        Get
            fCTOD = mfCTOD
        End Get
        Set(ByVal Value As Single)
            mfCTOD = Value
        End Set
    End Property
    Public Property fMeanYS() As Single
        Get
            fMeanYS = mfMeanYS
        End Get
        Set(ByVal Value As Single)
            mfMeanYS = Value
        End Set
    End Property
    Public Property fMeanUTS() As Single
        Get
            fMeanUTS = mfMeanUTS
        End Get
        Set(ByVal Value As Single)
            mfMeanUTS = Value
        End Set
    End Property
    ''' <summary>
    ''' The mean is Single while dMtlM is Double, so a Double assigned here is rounded to Single
    ''' precision.
    ''' </summary>
    Public Property fMeanMtlM() As Single
        Get
            fMeanMtlM = mfMeanMtlM
        End Get
        Set(ByVal Value As Single)
            mfMeanMtlM = Value
        End Set
    End Property
    ''' <summary>
    ''' Single as well; a Double from dMtlC assigned here keeps only about seven significant digits.
    ''' </summary>
    Public Property fMeanMtlC() As Single
        Get
            fMeanMtlC = mfMeanMtlC
        End Get
        Set(ByVal Value As Single)
            mfMeanMtlC = Value
        End Set
    End Property
    Public Property fMeanCTOD() As Single
        Get
            fMeanCTOD = mfMeanCTOD
        End Get
        Set(ByVal Value As Single)
            mfMeanCTOD = Value
        End Set
    End Property
    Public Property fStdDevYS() As Single
        Get
            fStdDevYS = mfStdDevYS
        End Get
        Set(ByVal Value As Single)
            mfStdDevYS = Value
        End Set
    End Property
    Public Property fStdDevUTS() As Single
        Get
            fStdDevUTS = mfStdDevUTS
        End Get
        Set(ByVal Value As Single)
            mfStdDevUTS = Value
        End Set
    End Property
    Public Property fStdDevMtlM() As Single
        Get
            fStdDevMtlM = mfStdDevMtlM
        End Get
        Set(ByVal Value As Single)
            mfStdDevMtlM = Value
        End Set
    End Property
    Public Property fStdDevMtlC() As Single
        Get
            fStdDevMtlC = mfStdDevMtlC
        End Get
        Set(ByVal Value As Single)
            mfStdDevMtlC = Value
        End Set
    End Property
    Public Property fStdDevCTOD() As Single
        Get
            fStdDevCTOD = mfStdDevCTOD
        End Get
        Set(ByVal Value As Single)
            mfStdDevCTOD = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads 95 until set; independent of fGeoLmt, which has the same default.
    ''' </summary>
    Public Property fCrackSzLmt() As Single
        Get
            fCrackSzLmt = mfCrackSzLmt
        End Get
        Set(ByVal Value As Single)
            mfCrackSzLmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads 200 until set.
    ''' </summary>
    Public Property fEndTime() As Single
        Get
            fEndTime = mfEndTime
        End Get
        Set(ByVal Value As Single)
            mfEndTime = Value
        End Set
    End Property
    ''' <summary>
    ''' The only run limit that reads 0 on a new instance.
    ''' </summary>
    Public Property fSIFThresh() As Single
        Get
            fSIFThresh = mfSIFThresh
        End Get
        Set(ByVal Value As Single)
            mfSIFThresh = Value
        End Set
    End Property
    Public Property fConvergeTol() As Single
        Get
            fConvergeTol = mfConvergeTol
        End Get
        Set(ByVal Value As Single)
            mfConvergeTol = Value
        End Set
    End Property
    Public Property fTargetFailProb() As Single
        Get
            fTargetFailProb = mfTargetFailProb
        End Get
        Set(ByVal Value As Single)
            mfTargetFailProb = Value
        End Set
    End Property


    ''' <summary>
    ''' Integer over Short like the code properties, so a count above 32767 raises an overflow error
    ''' on set.
    ''' </summary>
    Public Property iProbParamCnt() As Integer
        Get
            iProbParamCnt = miProbParamCnt
        End Get
        Set(ByVal Value As Integer)
            miProbParamCnt = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the default analysis name until set.
    ''' </summary>
    Public Property sAnalysisName() As String
        Get
            sAnalysisName = msAnalysisName
        End Get
        Set(ByVal value As String)
            msAnalysisName = value
        End Set
    End Property
    ''' <summary>
    ''' Reads an empty string on a new instance, not Nothing.
    ''' </summary>
    Public Property sFileOutPath() As String
        Get
            sFileOutPath = msFileOutPath
        End Get
        Set(ByVal Value As String)
            msFileOutPath = Value
        End Set
    End Property

    'ITEMS FOR WELD METAL 

    Public Property iParamYSWM() As Short
        Get
            ' Weld metal flags and type codes are Short over Short, matching the base metal ones.
            iParamYSWM = miParamYSWM
        End Get
        Set(ByVal Value As Short)
            miParamYSWM = Value
        End Set
    End Property
    Public Property iParamUTSWM() As Short
        Get
            iParamUTSWM = miParamUTSWM
        End Get
        Set(ByVal Value As Short)
            miParamUTSWM = Value
        End Set
    End Property
    Public Property iParamCTODWM() As Short
        Get
            iParamCTODWM = miParamCTODWM
        End Get
        Set(ByVal Value As Short)
            miParamCTODWM = Value
        End Set
    End Property
    Public Property iTypeYSWM() As Short
        Get
            iTypeYSWM = miTypeYSWM
        End Get
        Set(ByVal Value As Short)
            miTypeYSWM = Value
        End Set
    End Property
    Public Property iTypeUTSWM() As Short
        Get
            iTypeUTSWM = miTypeUTSWM
        End Get
        Set(ByVal Value As Short)
            miTypeUTSWM = Value
        End Set
    End Property
    Public Property iTypeCTODWM() As Short
        Get
            iTypeCTODWM = miTypeCTODWM
        End Get
        Set(ByVal Value As Short)
            miTypeCTODWM = Value
        End Set
    End Property

    ''' <summary>
    ''' Weld metal values pass straight through and never read from or write to the base metal
    ''' fields.
    ''' </summary>
    Public Property fYSWM() As Single
        Get
            fYSWM = mfYSWM
        End Get
        Set(ByVal Value As Single)
            mfYSWM = Value
        End Set
    End Property
    Public Property fMeanYSWM() As Single
        Get
            fMeanYSWM = mfMeanYSWM
        End Get
        Set(ByVal Value As Single)
            mfMeanYSWM = Value
        End Set
    End Property
    Public Property fStdDevYSWM() As Single
        Get
            fStdDevYSWM = mfStdDevYSWM
        End Get
        Set(ByVal Value As Single)
            mfStdDevYSWM = Value
        End Set
    End Property
    Public Property fUTSWM() As Single
        Get
            fUTSWM = mfUTSWM
        End Get
        Set(ByVal Value As Single)
            mfUTSWM = Value
        End Set
    End Property
    Public Property fMeanUTSWM() As Single
        Get
            fMeanUTSWM = mfMeanUTSWM
        End Get
        Set(ByVal Value As Single)
            mfMeanUTSWM = Value
        End Set
    End Property
    Public Property fStdDevUTSWM() As Single
        Get
            fStdDevUTSWM = mfStdDevUTSWM
        End Get
        Set(ByVal Value As Single)
            mfStdDevUTSWM = Value
        End Set
    End Property
    Public Property fCTODWM() As Single
        Get
            fCTODWM = mfCTODWM
        End Get
        Set(ByVal Value As Single)
            mfCTODWM = Value
        End Set
    End Property
    Public Property fMeanCTODWM() As Single
        Get
            fMeanCTODWM = mfMeanCTODWM
        End Get
        Set(ByVal Value As Single)
            mfMeanCTODWM = Value
        End Set
    End Property
    Public Property fStdDevCTODWM() As Single
        Get
            fStdDevCTODWM = mfStdDevCTODWM
        End Get
        Set(ByVal Value As Single)
            mfStdDevCTODWM = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the base metal label until set.
    ''' </summary>
    Public Property sMtlName() As String
        Get
            sMtlName = msMtlName
        End Get
        Set(ByVal Value As String)
            msMtlName = Value
        End Set
    End Property


    ''' <summary>
    ''' Reads the weld metal label until set; kept apart from sMtlName.
    ''' </summary>
    Public Property sMtlNameWM() As String
        Get
            sMtlNameWM = msMtlNameWM
        End Get
        Set(ByVal Value As String)
            msMtlNameWM = Value
        End Set
    End Property


    ''' <summary>
    ''' Single over Single; reads 207000 until set.
    ''' </summary>
    Public Property fYoungMod() As Single
        Get
            fYoungMod = mfYoungMod
        End Get
        Set(ByVal Value As Single)
            mfYoungMod = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads 0.3 until set.
    ''' </summary>
    Public Property fPoisson() As Single
        Get
            fPoisson = mfPoisson
        End Get
        Set(ByVal Value As Single)
            mfPoisson = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads 95 until set; a separate field from fCrackSzLmt.
    ''' </summary>
    Public Property fGeoLmt() As Single
        Get
            fGeoLmt = mfGeoLmt
        End Get
        Set(ByVal Value As Single)
            mfGeoLmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads 20 until set.
    ''' </summary>
    Public Property fDesignLife() As Single
        Get
            fDesignLife = mfDesignLife
        End Get
        Set(ByVal Value As Single)
            mfDesignLife = Value
        End Set
    End Property


    ''' <summary>
    ''' The field initializers run on construction, so each new instance starts with the defaults
    ''' above; since the constructor takes no arguments, every input must be set through the
    ''' properties afterwards.
    ''' </summary>
    Public Sub New()

    End Sub

End Class
