''' <summary>
''' Codes shared by the tabs, the fracture options and the probabilistic module. Where several
''' names mean one code, one enum carries all the member names and the other type names are
''' project Import aliases of it.
''' </summary>
Public Module clsEnums

    ''' <summary>0 metric (SI), 1 imperial. Also FtgUnits, UnitTypes and enUnitType.</summary>
    Public Enum eUnitType
        Metric = 0
        Imperial = 1
        English = 1
        iSI_UNITS = 0
    End Enum

    ''' <summary>0 a fixed value, 1 a distribution. Also eDeterLoad, enParamType and eParamDepth_a.</summary>
    Public Enum eDeter
        Deterministic = 0
        Probabilistic = 1
        DeterDist = 0
        ProbDist = 1
        iDETERMINISTIC = 0
        eRangePerm = 0
    End Enum

    ''' <summary>Also enAnalysisType (iNWTONIAN fatigue, iMARKOV fracture).</summary>
    Public Enum eAnalysisType
        Fatigue = 0
        Fracture = 1
        Fatigue_Fracture = 2
        iNWTONIAN = 0
        iMARKOV = 1
    End Enum

    ''' <summary>Flaw type code. Also eWeldFlaw and FlawTypeOptions.</summary>
    Public Enum eFlawType
        Surface = 1
        Through = 2
        Embedded = 3
        Edge = 4
        eWF_SemiElliptical = 1
        eWF_Cyl = 2
        ExternalPartWall = 1
        InternalThruWall = 2
        InternalPartWall = 3
        ExternalThruWall = 4
    End Enum

    ''' <summary>Flaw location code: 1 base metal, 2 weld metal, 3 weld toe/HAZ. Also FracLocOptions.</summary>
    Public Enum eFlawLocation
        eFL_Weld = 3
        Weld = 3
    End Enum

    Public Enum eSectionType
        eSect_Pipe = 1
    End Enum

    ''' <summary>Spectrum file or Weibull distribution of the cyclic loads.</summary>
    Public Enum eLoadDeter
        SpmFile = 0
        Weibullian = 1
    End Enum

    ''' <summary>Index of the distribution combo: Normal, LogNormal, Weibull, Uniform.</summary>
    Public Enum enStochasticType
        iNORMAL = 0
        iTRUNCNORMAL = 1
        iWEIBULL = 2
        iUNIFORM = 3
    End Enum

    ''' <summary>
    ''' Geometry entries, as the codes of modUtils.GetGeoMins and GetGeoMaxs: depth is capped at
    ''' 0.95 t (5), length by the plate width (6), embedded depth by (W - a)/2 (8); the others take
    ''' the plain positive range.
    ''' </summary>
    Public Enum eGeoVar
        eWtThk = 1
        ePl_Cyl_D = 2
        eWtWidth = 3
        ePl_Cyl_TW = 4
        eFlawDepth = 5
        eFlawLen = 6
        ePl_Cyl_Wt = 7
        eEmbedDepth = 8
    End Enum

    ''' <summary>Fracture assessment form, as giFracForm: 0 BS 7910 2A, 2 NG-18, 3 API 579.</summary>
    Public Enum FracOptions
        plate = 0
        tube = 2
        standard = 3
    End Enum

    ''' <summary>Fracture geometry option: 0 single flaw, 1 crack-growth history, 2 critical sizes.</summary>
    Public Enum FracGeoOptions
        infinite_length = 2
    End Enum

End Module
