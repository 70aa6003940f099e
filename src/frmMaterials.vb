''' <summary>
''' Dialog for the materials table. It keeps two parallel stores: 0-based ArrayLists in display
''' units that feed the grid and gclsFtgTab, and 1-based arrays in file units that are written to
''' Materials.mtl.
''' </summary>
Public Class frmMaterials
    'these arrays come from reading the Materials.mtl file and redimming the arrays
    'for simplicity, they all align to array indexes, starting at 1,
    'NOT 0 (except for the ms_al... ArrayLists).  the 0 index is ignored
    Private msName() As String 'material name
    Private mfYSMtl() As Single 'materials yield strength
    Private mfcMtl() As Single 'paris-erdogan equation coefficient, c
    Private mfmMtl() As Single 'exponent, m
    Private mfUTSMtl() As Single 'UTS
    Private mfCTODMtl() As Single 'critical CTOD
    Private mfE_YmMtl() As Single 'youngs modulus
    Private mfPoissonMtl() As Single 'poisson ratio
    Private mfCVNaMtl() As Single 'area under CVN curve
    Private mfCVNMtl() As Single 'CVN straight data, horizontal line
    Private mfc2Mtl() As Single 'paris-erdogan equation coefficient, c2
    Private mfm2Mtl() As Single 'exponent, m2
    Private mfKTransMtl() As Single 'delta K transition
    ''' <summary>
    ''' The ArrayLists use 0 to miNMtls - 1 and the arrays use 1 to miNMtls.
    ''' </summary>
    Private miNMtls As Integer 'used for setting size with 1 base array
    Private miRowCnt As Integer
    Private miOrigRows As Integer  'number of rows on load of materials tab
    ''' <summary>
    ''' Set by CheckAllMats when a grid row differs from the stored arrays, and cleared at the start
    ''' of CheckMats.
    ''' </summary>
    Private mbSaveChangedMtl As Boolean

    'these arrays are populated only from the file Materials.mtl if:
    '1) we use stress-strain to get the mat's properties
    '2) we have entered them in the materials tab (and automatically saved to Materials.mtl
    'for simplicity, they all align to array indexes, starting at 1,
    'NOT 0
    Private msStrainFile() As String  'stress-strain file name used for calc of ys & uts
    Private msStrainFUnits() As String  'units used for the stress-strain file
    Private mfCalcYS() As Single  'ys derived from stress-strain file
    Private mfCalcUTS() As Single  'uts derived from stress-strain file
    Private mbStrainDat As Boolean  'flag used for when stress starin files have been 
    'entered in mats tab & are available

    'for simplicity, they all align to array indexes, starting at 1,
    Private msDefName() As String 'default material name
    Private mfDefYs() As Single 'default YS
    Private mfDefUTs() As Single 'default UTS
    Private msTempName As String 'current mat name
    Private mfTemp_m As Single 'this mat's m value
    Private mfTempCa As Single 'this mat's Ca value
    Private mfTempUTS As Single 'this mat's UTS value
    Private mfTemp_m2 As Single 'this mat's m2 value
    Private mfTempC2 As Single 'this mat's C2 value
    Private mfTempDeltaKTrans As Single 'this mat's delta K transition value
    ''' <summary>
    ''' False means the defaults are in use, which makes SaveMtls prompt to write the file.
    ''' </summary>
    Private mbFLoad As Boolean 'does materials.mtl save file exist?
    Private mfYS As Single 'YS for cavitation calc
    ''' <summary>
    ''' Grid column indexes for linear mode; in bilinear mode YS and UTS move to YS + 3 and UTS + 3.
    ''' </summary>
    Const MNAME As Short = 0
    Const c As Short = 1
    Const M As Short = 2
    Const YS As Short = 3
    Const UTS As Short = 4
    Const c2 As Short = 5
    Const M2 As Short = 6
    Const KTRANS As Short = 7
    Private mbLinear As Boolean  'is cg law linear or bilinear
    Const LINEAR As Short = 0
    Const BILINEAR As Short = 1
    'ArrayList declarations for the dynamic lists of materials
    Private ms_alMtlName As New ArrayList
    Private mf_alMtl_c As New ArrayList
    Private mf_alMtl_m As New ArrayList
    Private mf_alMtl_YS As New ArrayList
    Private mf_alMtl_UTS As New ArrayList
    Private mf_alMtl_c2 As New ArrayList
    Private mf_alMtl_m2 As New ArrayList
    Private mf_alMtl_KTrans As New ArrayList
    ''' <summary>
    ''' Columns are strings except the m2 and delta K transition columns added in bilinear mode.
    ''' </summary>
    Private m_dtDataTable As DataTable  'initial data for the materials grid
    Private Sub frmMaterials_FormClosed(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' This undoes the 250-pixel widening of bilinear mode, so the next Load records the narrow
        ' width in miFrmWidth.
        If Me.Width > miFrmWidth Then
            Me.Width = Me.Width - 250
            Me.Left = Me.Left + 125
            grdMtls.Width = grdMtls.Width - 250
            optBiLinear.Left = optBiLinear.Left - 250
        End If
    End Sub
    Private miFrmWidth As Integer
    Private Sub frmMaterials_Load(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fPNum As Single
        Dim iColCnt As Short, i As Short
        Dim fBNum As Single, fYNum As Single
        Dim sVer As String
        'remove any previous columns, and clear the grid for no data
        'happens when switching from 3D ftg to 2D ftg and back on tab 2.
        iColCnt = grdMtls.Cols.Count

        ' This is the narrow width, taken before any bilinear widening; the resize code compares
        ' against it.
        miFrmWidth = Me.Width

        ' Columns are removed from the last index down so each index is still valid when it is
        ' removed.
        For i = iColCnt - 1 To 0 Step -1
            grdMtls.Cols.Remove(i)
        Next
        iColCnt = grdMtls.Cols.Count

        ' The defaults must be in place first: the file readers overwrite slots 0 to 3 and append
        ' the rest, and a failed read falls back on them.
        Call SetDefaultVals()

        'create the datatable and fill it with data for the materials
        m_dtDataTable = New DataTable("FtgMtls")

        m_dtDataTable.Columns.Add("Name", GetType(String))

        If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
            m_dtDataTable.Columns.Add("C [in/(psi(in^0.5))^m]", GetType(String))
            m_dtDataTable.Columns.Add("m", GetType(String))
            m_dtDataTable.Columns.Add("YS[psi]", GetType(String))
            m_dtDataTable.Columns.Add("UTS[psi]", GetType(String))
        Else
            m_dtDataTable.Columns.Add("C [mm/(MPa(mm^0.5))^m]", GetType(String))
            m_dtDataTable.Columns.Add("m", GetType(String))
            m_dtDataTable.Columns.Add("YS[MPa]", GetType(String))
            m_dtDataTable.Columns.Add("UTS[MPa]", GetType(String))
        End If

        fBNum = CSng(Not (fPNum = fYNum))

        sVer = frmMain.Text
        GetVersion(fPNum, fBNum, fYNum, sVer)
        ' A major of 4 with minor 11 takes the pre-4.12 reader. A major of 4 with minor 12 or
        ' more, or any higher major, takes ReadMatFile412.
        If fPNum >= 4 Then
            If fPNum = 4 And fBNum < 12 Then
                'for versions 4.1 and below
                Call ReadMatFilePre412()
            Else  'for version 4.12 and above
                Call ReadMatFile412()
            End If
        Else   'for version 4.0 and lower
            Call ReadMatFilePre412()
        End If

        Call PopulateGrid()

        ' Checking optBiLinear fires its CheckedChanged handler, which builds the bilinear columns
        ' and widens the form. SetDefaultVals already checked optLinear, so the linear case fires
        ' nothing.
        mbLinear = gclsFtgTab.bMtlLinear
        If gclsFtgTab.bMtlLinear = True Then
            optLinear.Checked = True
        Else
            optBiLinear.Checked = True
        End If
        ' Grid row n is DataTable and ArrayList index n - 1 and 1-based array index n, because row
        ' 0 is the header.
        grdMtls.Row = gclsFtgTab.iChosenMtl
    End Sub
    Private Sub PopulateGrid()
        'summary: populates the grid with the data in the datatable.
        'numbers are displayed using string formatting of the
        'full precision values kept in the ArrayLists
        Dim i As Integer = 0
        Dim fCa, fm, fUTS, fYS As Single
        Dim strc1, strm, strCalcYS, strCalcUTS As String
        'fill the data table with data for each material

        For i = 0 To miNMtls - 1
            fm = CSng(mf_alMtl_m(i))
            ' m is shown to 2 decimals, C as "0.00E+00" and YS and UTS as integers. CheckAllMats
            ' compares at the same precision.
            strm = Math.Round(fm, 2).ToString
            fCa = CSng(mf_alMtl_c(i))
            strc1 = fCa.ToString("0.00E+00")
            fYS = CSng(mf_alMtl_YS(i))
            strCalcYS = Math.Round(fYS).ToString
            fUTS = CSng(mf_alMtl_UTS(i))
            strCalcUTS = Math.Round(fUTS).ToString
            'fill the data table with these values....note we use the ArrayLists parallel
            'arrays of data since others like ftg_frm.frm use them
            m_dtDataTable.Rows.Add(ms_alMtlName(i), strc1, strm, strCalcYS, strCalcUTS)
        Next i
        'set the data source of the flex grid from the filled datatable
        grdMtls.DataSource = m_dtDataTable
    End Sub
    Private Sub SetDefaultVals()
        'default values for bad data in materials.mtl.
        optLinear.Checked = True
        mbLinear = True
        SetDefaultMats()

        ms_alMtlName.Clear()
        mf_alMtl_c.Clear()
        mf_alMtl_c2.Clear()
        mf_alMtl_KTrans.Clear()
        mf_alMtl_m.Clear()
        mf_alMtl_m2.Clear()
        mf_alMtl_UTS.Clear()
        mf_alMtl_YS.Clear()
        ' miOrigRows = 4 together with mbFLoad = False makes SaveMtls offer to write the file when
        ' OK is pressed.
        miOrigRows = 4
        ' Index 0 is unused, so 4 gives slots 1 to 4.
        Call RedimMtls(4)  '4 is default number at start
        For i As Short = 0 To 3
            ms_alMtlName.Add(msDefName(i))
            ' Metric defaults in mm/(MPa(mm^0.5))^m; they are converted below when the display
            ' units are imperial.
            mf_alMtl_c.Add(5.21E-13)
            mf_alMtl_m.Add(3)
            mf_alMtl_YS.Add(mfDefYs(i))
            mf_alMtl_UTS.Add(mfDefUTs(i))
            mf_alMtl_c2.Add(5.21E-13)
            mf_alMtl_m2.Add(3)
            mf_alMtl_KTrans.Add(2000)
            'must do conversions now, to avoid extra conversion
            'functions for converting all strings fr mats tab
            'if they come from a file being loaded, they come in as MPa & mm units
            'from disk, but the ini file stores db units (in or psi usually)
            If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                'mat dat was in mpa/mm, now mpa before cnvtd
                mf_alMtl_c(i) = mf_alMtl_c(i) * ((0.034748481 ^ mf_alMtl_m(i)) / IN_MM)
                mf_alMtl_YS(i) = mf_alMtl_YS(i) * gfSIStressToDisp
                mf_alMtl_UTS(i) = mf_alMtl_UTS(i) * gfSIStressToDisp
                ' C2 is scaled with m2, not m, because the conversion factor depends on each
                ' pair's own exponent.
                mf_alMtl_c2(i) = mf_alMtl_c2(i) * ((0.034748481 ^ mf_alMtl_m2(i)) / IN_MM)

                'for linear calcs, use k trans, need to scale, on start up,
                'need to do conversion, since mats tab has not disp data for setting
                'numbers, as it does in mats.frm, when mats data has been entered.
                mf_alMtl_KTrans(i) = mf_alMtl_KTrans(i) / 0.00689476 / 5.039841267341661
            End If

            'and import into the form's arrays
            msName(CInt(i) + 1) = CStr(ms_alMtlName(i))
            mfcMtl(CInt(i) + 1) = 5.21E-13
            mfmMtl(CInt(i) + 1) = 3
            mfc2Mtl(CInt(i) + 1) = 5.21E-13
            mfm2Mtl(CInt(i) + 1) = 3
            mfKTransMtl(CInt(i) + 1) = 1900.0
            mfYSMtl(CInt(i) + 1) = mfDefYs(i)
            mfUTSMtl(CInt(i) + 1) = mfDefUTs(i)
            ' These fracture defaults must stay in step with SetFracMtls and cmdOK_Click.
            mfCTODMtl(CInt(i) + 1) = 0.1
            mfE_YmMtl(CInt(i) + 1) = 207000
            mfPoissonMtl(CInt(i) + 1) = 0.3
            mfCVNaMtl(CInt(i) + 1) = 80
            mfCVNMtl(CInt(i) + 1) = 27
        Next

        'set this int, which dims arrays for other materials
        'routines
        miNMtls = 4

        'set load flag to false, so as not to overwrite
        'Materials.mtl with the default values
        mbFLoad = False
    End Sub
    Private Sub SetDefaultMats()
        'set default YS & UTS values for steels per API 5L
        msDefName = New String() {"X52", "X60", "X70", "X80"}
        mfDefYs = New Single() {359, 414, 483, 550}
        mfDefUTs = New Single() {455, 517, 565, 620}
    End Sub
    Private Sub RedimMtls(ByVal iNMtls As Short)
        'method: dims the materials properties arrays
        'parameters: # of materials to dimension
        'returns: nothing

        'dim array to size to hold material files, N+1
        ReDim Preserve msName(CInt(iNMtls))
        ' Preserve keeps existing entries. A size of n gives indexes 0 to n, so materials sit at 1
        ' to n.
        ReDim Preserve mfYSMtl(CInt(iNMtls))
        ReDim Preserve mfcMtl(CInt(iNMtls))
        ReDim Preserve mfmMtl(CInt(iNMtls))
        ReDim Preserve mfc2Mtl(CInt(iNMtls))
        ReDim Preserve mfm2Mtl(CInt(iNMtls))
        ReDim Preserve mfKTransMtl(CInt(iNMtls))
        ReDim Preserve mfUTSMtl(CInt(iNMtls))
        ReDim Preserve mfCTODMtl(CInt(iNMtls))
        ReDim Preserve mfE_YmMtl(CInt(iNMtls))
        ReDim Preserve mfPoissonMtl(CInt(iNMtls))
        ReDim Preserve mfCVNaMtl(CInt(iNMtls))
        ReDim Preserve mfCVNMtl(CInt(iNMtls))
        ReDim Preserve msStrainFile(CInt(iNMtls))
        ReDim Preserve mfCalcYS(CInt(iNMtls))
        ReDim Preserve mfCalcUTS(CInt(iNMtls))
        ReDim Preserve msStrainFUnits(CInt(iNMtls))

    End Sub
    Private Sub ReadMatFilePre412()
        'Summary: populates the materials arraylists of mtl info 
        'from the materials.mtl file, in which versions before 4.12
        'saved the mtl data, in addition to the main.ini file
        'computes the # of materials recorded in the io file and 
        'reads into arrays in main from the io file written on disk

        Dim fFileNum As Short, sFileName As String, sMtlName As String = ""
        Dim fMtlYS, fMtlC, fMtlM, fMtlUTS, fCTOD, fE_Ym, fPoisson, fCVNArea, fCVN As Single
        Dim strFTemp As String, strStrn As String = "", fTYSAmt, fTUTSAmt As Single, strFUnit As String = ""

        'open mat params datafile
        Try
            fFileNum = FreeFile()

            sFileName = My.Application.Info.DirectoryPath & "\Materials.mtl"

            FileOpen(fFileNum, sFileName, OpenMode.Input)

            'check for file existence of stress-strain file in 
            'column 11

            strFTemp = ""
            ' This reads the file's first fields itself. In a 14-column file field 11 is the
            ' "Stress-Strain File" header, so the result is True and the whole header is consumed.
            ' In a 10-column file field 11 is the first material's name. If that name is X52 the
            ' result is False and the name is left in strFTemp. A 10-column file whose first
            ' material is not named X52 is read as the 14-column layout.
            mbStrainDat = StressFileExists(fFileNum, strFTemp)

            miNMtls = 0
            Do While EOF(fFileNum) = False

                miNMtls = miNMtls + 1

                Call RedimMtls(CShort(miNMtls))

                If mbStrainDat = False Then
                    fTYSAmt = 0
                    fTUTSAmt = 0
                    strStrn = "No File"
                    strFUnit = "N/A"
                    ' The first record's name was already read by StressFileExists, so only the
                    ' nine numbers follow it.
                    If miNMtls = 1 Then
                        'already read 1st line while getting stress file existence
                        sMtlName = strFTemp
                        Input(fFileNum, fMtlYS)
                        Input(fFileNum, fMtlC)
                        Input(fFileNum, fMtlM)
                        Input(fFileNum, fMtlUTS)
                        Input(fFileNum, fCTOD)
                        Input(fFileNum, fE_Ym)
                        Input(fFileNum, fPoisson)
                        Input(fFileNum, fCVNArea)
                        Input(fFileNum, fCVN)
                    Else
                        Input(fFileNum, sMtlName)
                        Input(fFileNum, fMtlYS)
                        Input(fFileNum, fMtlC)
                        Input(fFileNum, fMtlM)
                        Input(fFileNum, fMtlUTS)
                        Input(fFileNum, fCTOD)
                        Input(fFileNum, fE_Ym)
                        Input(fFileNum, fPoisson)
                        Input(fFileNum, fCVNArea)
                        Input(fFileNum, fCVN)
                    End If
                ElseIf mbStrainDat = True Then

                    Input(fFileNum, sMtlName)
                    Input(fFileNum, fMtlYS)
                    Input(fFileNum, fMtlC)
                    Input(fFileNum, fMtlM)
                    Input(fFileNum, fMtlUTS)
                    Input(fFileNum, fCTOD)
                    Input(fFileNum, fE_Ym)
                    Input(fFileNum, fPoisson)
                    Input(fFileNum, fCVNArea)
                    Input(fFileNum, fCVN)
                    Input(fFileNum, strStrn)
                    Input(fFileNum, fTYSAmt)
                    Input(fFileNum, fTUTSAmt)
                    Input(fFileNum, strFUnit)
                End If

                ' The first four records overwrite the default slots that SetDefaultVals created,
                ' and later records are appended. The indexer throws if those four slots do not
                ' exist, so SetDefaultVals must run before either reader.
                If miNMtls <= 4 Then
                    'modify existing materials

                    ms_alMtlName(miNMtls - 1) = sMtlName
                    mf_alMtl_c(miNMtls - 1) = fMtlC
                    mf_alMtl_m(miNMtls - 1) = fMtlM
                    mf_alMtl_YS(miNMtls - 1) = fMtlYS
                    mf_alMtl_UTS(miNMtls - 1) = fMtlUTS
                    'mtls user data may be incomplete for linear, so set
                    'k trans as bad data, so no false linear calcs occur
                    mf_alMtl_KTrans(miNMtls - 1) = 0
                Else
                    'add materials read from file as they are read
                    ms_alMtlName.Add(sMtlName)
                    mf_alMtl_c.Add(fMtlC)
                    mf_alMtl_m.Add(fMtlM)
                    mf_alMtl_YS.Add(fMtlYS)
                    mf_alMtl_UTS.Add(fMtlUTS)
                    mf_alMtl_KTrans.Add(0)  'since no plastic dat is avail, set to zero
                End If
                ' The conversion works on the ArrayList entry just written, so it must follow the
                ' assignments above.
                If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                    ConvertMtlsToIMP()
                End If

                'these arrays are read in from just disk (data saved from previous program runs)
                'they are the ones that will be written to disk
                msName(miNMtls) = sMtlName
                ' These 1-based arrays keep the units read from the file, with no imperial
                ' conversion. They are what SaveFtgMtls writes back, while the ArrayLists hold
                ' display units.
                mfYSMtl(miNMtls) = fMtlYS
                mfcMtl(miNMtls) = fMtlC
                mfmMtl(miNMtls) = fMtlM
                mfUTSMtl(miNMtls) = fMtlUTS
                mfCTODMtl(miNMtls) = fCTOD
                mfE_YmMtl(miNMtls) = fE_Ym
                mfPoissonMtl(miNMtls) = fPoisson
                mfCVNaMtl(miNMtls) = fCVNArea
                mfCVNMtl(miNMtls) = fCVN
                msStrainFile(miNMtls) = strStrn
                mfCalcYS(miNMtls) = fTYSAmt
                mfCalcUTS(miNMtls) = fTUTSAmt
                msStrainFUnits(miNMtls) = strFUnit
            Loop

            ' The row count at load; SaveMtls and CheckAllMats compare the grid against it to
            ' detect added or removed rows.
            miOrigRows = miNMtls

            'set flag signifying file load to True, so save feature works correctly
            mbFLoad = True
            Exit Sub
        Catch ex As Exception
            ' Any read error, including a missing Materials.mtl, discards partial data and falls
            ' back to the four defaults with mbFLoad False.
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FileClose(fFileNum)
            SetDefaultVals()

            Exit Sub
        Finally
            FileClose(fFileNum)
        End Try

    End Sub
    ''' <summary>
    ''' Reads at most 14 fields and passes the last field read back through sStr. It stops after
    ''' field 11 when that field is "x52", ignoring case and spaces.
    ''' </summary>
    Private Function StressFileExists(ByRef iFNum As Short, ByRef sStr As String) As Boolean
        'determine if any stress strain files exist, inc. default X52
        Dim [iN] As Short

        For [iN] = 1 To 14
            If [iN] <> 11 Then
                Input(iFNum, sStr)
            Else
                Input(iFNum, sStr)
                'quit loop if a non-default stress strain file exists in file
                If LCase(Trim(sStr)) <> "x52" Then
                    StressFileExists = True
                Else
                    StressFileExists = False
                    Exit For
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Converts only the entry at miNMtls - 1, the material just stored, so it must run after that
    ''' ArrayList slot is written. C and C2 are each scaled by the factor raised to their own
    ''' exponent; for example, 0.034748481^3 ≈ 4.196E-05, so with m = 3 C is multiplied by 4.196E-05
    ''' / IN_MM. The exponents themselves are unitless and left unchanged.
    ''' </summary>
    Private Sub ConvertMtlsToIMP()
        'this method converts straight from m-mm to in-lbs
        'for the material just read.

        mf_alMtl_c(miNMtls - 1) = mf_alMtl_c(miNMtls - 1) * ((0.034748481 ^ mf_alMtl_m(miNMtls - 1)) / IN_MM)
        mf_alMtl_YS(miNMtls - 1) = mf_alMtl_YS(miNMtls - 1) / PSI_MPA
        mf_alMtl_UTS(miNMtls - 1) = mf_alMtl_UTS(miNMtls - 1) / PSI_MPA
        mf_alMtl_c2(miNMtls - 1) = mf_alMtl_c2(miNMtls - 1) * ((0.034748481 ^ mf_alMtl_m2(miNMtls - 1)) / IN_MM)
        ' 0.00689476 × 5.039841267341661 ≈ 0.0347485, so 1900 becomes about 54679.
        mf_alMtl_KTrans(miNMtls - 1) = mf_alMtl_KTrans(miNMtls - 1) / 0.00689476 / 5.039841267341661
    End Sub

    Private Sub ReadMatFile412()
        'summary: populates the materials arraylists of mtl info from
        'the materials.mtl file, and also computes the # of materials
        'recorded there in, in addition to the main.ini file; inc to version 4.12
        'Purpose is to start up program with previous materials data
        Dim fFileNum As Short, sMtlName As String = ""
        Dim sFileName As String
        Dim fMtlYS, fMtlC, fMtlM, fMtlUTS, fCTOD, fE_Ym, fPoisson, fCVNArea, fCVN As Single
        Dim strStrn As String = "", fTYSAmt, fTUTSAmt As Single, strFUnit As String = ""
        Dim fc2, fm2, fKTrans2 As Single
        Dim iColCnt As Short

        'open mat params datafile
        Try
            fFileNum = FreeFile()

            sFileName = My.Application.Info.DirectoryPath & "\Materials.mtl"

            FileOpen(fFileNum, sFileName, OpenMode.Input)

            'determine version of input file
            iColCnt = GetNumCols(fFileNum)

            ' GetNumCols has already consumed the header line, so the loop starts at the first
            ' record.
            miNMtls = 0
            Do While EOF(fFileNum) = False

                miNMtls = miNMtls + 1

                Call RedimMtls(CShort(miNMtls))


                ' Each record has 10, 14 or 17 fields, as decided from the header; reading the
                ' wrong count shifts every later record.
                If iColCnt = 10 Then  'read file for version upto 4.1

                    Input(fFileNum, sMtlName)
                    Input(fFileNum, fMtlYS)
                    Input(fFileNum, fMtlC)
                    Input(fFileNum, fMtlM)
                    Input(fFileNum, fMtlUTS)
                    Input(fFileNum, fCTOD)
                    Input(fFileNum, fE_Ym)
                    Input(fFileNum, fPoisson)
                    Input(fFileNum, fCVNArea)
                    Input(fFileNum, fCVN)


                ElseIf iColCnt = 14 Then
                    'read file for ver 4.11, which included stress strain data
                    Input(fFileNum, sMtlName)
                    Input(fFileNum, fMtlYS)
                    Input(fFileNum, fMtlC)
                    Input(fFileNum, fMtlM)
                    Input(fFileNum, fMtlUTS)
                    Input(fFileNum, fCTOD)
                    Input(fFileNum, fE_Ym)
                    Input(fFileNum, fPoisson)
                    Input(fFileNum, fCVNArea)
                    Input(fFileNum, fCVN)
                    ' The four stress-strain fields are always read so the stream stays aligned,
                    ' even when no stress file is in use.
                    Input(fFileNum, strStrn)
                    'need to input the horizontal "data" irrespective of whether
                    'a stress file existed, so as to skip data when stress file
                    'has been removed from tab, but leftover stress data exists
                    'in materials .mtl file
                    Input(fFileNum, fTYSAmt)
                    Input(fFileNum, fTUTSAmt)
                    Input(fFileNum, strFUnit)

                Else   'contains bilinear data for version 4.12 and above
                    Input(fFileNum, sMtlName)
                    Input(fFileNum, fMtlYS)
                    Input(fFileNum, fMtlC)
                    Input(fFileNum, fMtlM)
                    Input(fFileNum, fMtlUTS)
                    Input(fFileNum, fCTOD)
                    Input(fFileNum, fE_Ym)
                    Input(fFileNum, fPoisson)
                    Input(fFileNum, fCVNArea)
                    Input(fFileNum, fCVN)
                    Input(fFileNum, strStrn)
                    Input(fFileNum, fTYSAmt)
                    Input(fFileNum, fTUTSAmt)
                    Input(fFileNum, strFUnit)

                    'read in the bilinear params
                    Input(fFileNum, fc2)
                    Input(fFileNum, fm2)
                    Input(fFileNum, fKTrans2)
                End If

                'for compatibility with materials file entered before release 4.5,
                'if not all columns strain and stress strain stuff filled in, set vals
                'for compatibilty w/ LEFM.frm routine
                If iColCnt < 14 Then
                    'mats data stored from prev program runs.
                    'if no stress strain file existed, then skip vals
                    fTYSAmt = 0
                    fTUTSAmt = 0
                    strStrn = "No File"
                    strFUnit = "N/A"
                End If
                ' Files without bilinear columns get C2 and m2 copied from C and m, so bilinear
                ' growth equals linear until edited.
                If iColCnt < 17 Then 'set bilinear # to linear defaults
                    fc2 = fMtlC
                    fm2 = fMtlM
                    fKTrans2 = 1900
                End If

                ' As in the older reader, the first four records replace the default slots.
                If miNMtls <= 4 Then  'replace mtl name unless user added new one
                    'already existing material

                    ms_alMtlName(miNMtls - 1) = sMtlName
                    mf_alMtl_c(miNMtls - 1) = fMtlC
                    mf_alMtl_m(miNMtls - 1) = fMtlM
                    mf_alMtl_YS(miNMtls - 1) = fMtlYS
                    mf_alMtl_UTS(miNMtls - 1) = fMtlUTS
                    mf_alMtl_c2(miNMtls - 1) = fc2
                    mf_alMtl_m2(miNMtls - 1) = fm2
                    mf_alMtl_KTrans(miNMtls - 1) = fKTrans2
                Else
                    'add new materials read from file as they are read
                    ms_alMtlName.Add(sMtlName)
                    mf_alMtl_c.Add(fMtlC)
                    mf_alMtl_m.Add(fMtlM)
                    mf_alMtl_YS.Add(fMtlYS)
                    mf_alMtl_UTS.Add(fMtlUTS)
                    mf_alMtl_c2.Add(fc2)
                    mf_alMtl_m2.Add(fm2)
                    mf_alMtl_KTrans.Add(fKTrans2)
                End If
                If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                    ConvertMtlsToIMP()
                End If

                'and read them into form's arrays
                'these arrays are read in from just disk (data saved from previous program runs)
                'they are the ones that will be written to disk
                msName(miNMtls) = sMtlName
                ' These arrays stay in file units, as in ReadMatFilePre412.
                mfYSMtl(miNMtls) = fMtlYS
                mfcMtl(miNMtls) = fMtlC
                mfmMtl(miNMtls) = fMtlM
                mfUTSMtl(miNMtls) = fMtlUTS
                mfCTODMtl(miNMtls) = fCTOD
                mfE_YmMtl(miNMtls) = fE_Ym
                mfPoissonMtl(miNMtls) = fPoisson
                mfCVNaMtl(miNMtls) = fCVNArea
                mfCVNMtl(miNMtls) = fCVN
                msStrainFile(miNMtls) = strStrn
                mfCalcYS(miNMtls) = fTYSAmt
                mfCalcUTS(miNMtls) = fTUTSAmt
                msStrainFUnits(miNMtls) = strFUnit
                'add bilinear params too
                mfc2Mtl(miNMtls) = fc2
                mfm2Mtl(miNMtls) = fm2
                mfKTransMtl(miNMtls) = fKTrans2

            Loop

            miOrigRows = miNMtls

            'set flag signifying file load to True, so save feature works correctly
            mbFLoad = True
            Exit Sub
        Catch ex As Exception

            FileClose(fFileNum)
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetDefaultVals()

            Exit Sub
        Finally
            FileClose(fFileNum)
        End Try
    End Sub
    Private Function GetNumCols(ByRef iFNum As Short) As Short
        'determine the number of columns from the header line of the file
        Dim iCols As Short
        Dim sLine As String = LineInput(iFNum)

        ' "c2" must be tested before "stress", because the 17-column header also contains
        ' "Stress-Strain File".
        If InStr(1, LCase(sLine), "c2") <> 0 Then
            iCols = 17
        ElseIf InStr(1, LCase(sLine), "stress") <> 0 Then
            iCols = 14
        Else
            iCols = 10
        End If
        GetNumCols = iCols
    End Function

    Private Sub cmdAddNew_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles cmdAddNew.Click

        ' Only the ArrayLists and the DataTable grow here; SaveMtls redims the 1-based arrays to
        ' the grid row count.
        miNMtls = miNMtls + 1
        ms_alMtlName.Add("New")
        If gclsFtgTab.iFTGUnits = FtgUnits.METRIC Then
            mf_alMtl_c.Add(5.21E-13)
            mf_alMtl_c2.Add(5.21E-13)
        Else
            ' 8.61E-19 is the imperial counterpart of the metric default 5.21E-13 with m = 3.
            mf_alMtl_c.Add(8.61E-19)
            mf_alMtl_c2.Add(8.61E-19)
        End If
        mf_alMtl_m.Add(3)
        mf_alMtl_m2.Add(3)
        mf_alMtl_KTrans.Add(2000)
        mf_alMtl_YS.Add(0)
        mf_alMtl_UTS.Add(0)
        If gclsFtgTab.iFTGUnits = FtgUnits.METRIC Then
            ' Only the five linear columns get values. In bilinear mode the C2, m2 and transition
            ' cells of this row stay empty until edited.
            m_dtDataTable.Rows.Add("New", "5.21E-13", "3.00", "0", "0")
        Else
            m_dtDataTable.Rows.Add("New", "8.61E-19", "3.00", "0", "0")
        End If

        ' The new material is index miNMtls - 1 and therefore grid row miNMtls.
        grdMtls.Row = miNMtls

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles cmdCancel.Click


        Call Me.Close()

    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\material_fat.htm")
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim Row As Integer = grdMtls.Row

        ' Rows 1 to 4 are the standard grades and cannot be deleted. Grid row Row is list index
        ' Row - 1.
        If Row > 4 Then
            'delete row from the Datatable that feeds the grid
            m_dtDataTable.Rows.RemoveAt(Row - 1)
            'delete row from the mtls arraylists
            ms_alMtlName.RemoveAt(Row - 1)
            mf_alMtl_c.RemoveAt(Row - 1)
            mf_alMtl_c2.RemoveAt(Row - 1)
            mf_alMtl_m.RemoveAt(Row - 1)
            mf_alMtl_m2.RemoveAt(Row - 1)
            mf_alMtl_KTrans.RemoveAt(Row - 1)
            mf_alMtl_UTS.RemoveAt(Row - 1)
            mf_alMtl_YS.RemoveAt(Row - 1)

            'shift the 1-based file arrays so later materials keep their own data
            ShiftMtlDown(msName, Row)
            ShiftMtlDown(mfYSMtl, Row)
            ShiftMtlDown(mfcMtl, Row)
            ShiftMtlDown(mfmMtl, Row)
            ShiftMtlDown(mfc2Mtl, Row)
            ShiftMtlDown(mfm2Mtl, Row)
            ShiftMtlDown(mfKTransMtl, Row)
            ShiftMtlDown(mfUTSMtl, Row)
            ShiftMtlDown(mfCTODMtl, Row)
            ShiftMtlDown(mfE_YmMtl, Row)
            ShiftMtlDown(mfPoissonMtl, Row)
            ShiftMtlDown(mfCVNaMtl, Row)
            ShiftMtlDown(mfCVNMtl, Row)
            ShiftMtlDown(msStrainFile, Row)
            ShiftMtlDown(mfCalcYS, Row)
            ShiftMtlDown(mfCalcUTS, Row)
            ShiftMtlDown(msStrainFUnits, Row)

            'decrement # of mats so if save later the loop accounts for it
            miNMtls = miNMtls - 1
        End If
    End Sub

    Private Sub ShiftMtlDown(Of T)(ByVal arr() As T, ByVal iFrom As Integer)
        'moves entries above iFrom down by one and clears the last entry
        If iFrom > UBound(arr) Then Exit Sub
        Array.Copy(arr, iFrom + 1, arr, iFrom, UBound(arr) - iFrom)
        arr(UBound(arr)) = Nothing
    End Sub

    Private Sub optLinear_CheckedChanged(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles optLinear.CheckedChanged

        Dim iColCount As Integer, iSavedRow As Integer
        If optLinear.Checked = True Then
            iColCount = grdMtls.Cols.Count
            iSavedRow = grdMtls.Row
            ' More than five grid columns means the bilinear columns are present. They are removed
            ' from the highest index down so the remaining indexes stay valid.
            If iColCount > UTS + 1 Then
                'remove the bilinear columns from the data source table
                m_dtDataTable.Columns.RemoveAt(KTRANS)
                m_dtDataTable.Columns.RemoveAt(M2)
                m_dtDataTable.Columns.RemoveAt(c2)
                'set captions for given column
                If gclsFtgTab.iFTGUnits = FtgUnits.METRIC Then
                    m_dtDataTable.Columns(1).Caption = "C [mm/(MPa(mm^0.5))^m]"
                Else
                    m_dtDataTable.Columns(1).Caption = "C [in/(psi(in^0.5))^m]"
                End If
                m_dtDataTable.Columns(2).Caption = "m"
                ' Keeps the same material selected after the column change.
                grdMtls.Row = iSavedRow

            End If
            'return the dialog to default width
            If Me.Width > miFrmWidth Then
                Me.Width = Me.Width - 250
                Me.Left = Me.Left + 125
                grdMtls.Width = grdMtls.Width - 250
                optBiLinear.Left = optBiLinear.Left - 250
            End If

            mbLinear = True

        End If
    End Sub

    Private Sub optBiLinear_CheckedChanged(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles optBiLinear.CheckedChanged

        Dim iColCount As Integer, iSavedRow As Integer
        If optBiLinear.Checked = True Then
            iColCount = grdMtls.Cols.Count
            iSavedRow = grdMtls.Row
            ' Fewer than eight grid columns means the bilinear columns are not present yet.
            ' Without this test a second check would add them twice.
            If iColCount < KTRANS + 1 Then
                'need to create new columns at the end of the table, then move them
                'since datatable rows are 0, vs grid 1 based....move data fr arrays to datatable
                If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                    m_dtDataTable.Columns.Add("C2 [in/(psi(in^0.5))^m2]", GetType(String))
                    m_dtDataTable.Columns.Add("m2", GetType(Single))
                    m_dtDataTable.Columns.Add("Delta K Transition [psi-in^0.5]", GetType(Single))
                Else
                    m_dtDataTable.Columns.Add("C2 [mm/(MPa(mm^0.5))^m2]", GetType(String))
                    m_dtDataTable.Columns.Add("m2", GetType(Single))
                    m_dtDataTable.Columns.Add("Delta K Transition [MPa-mm^0.5]", GetType(Single))
                End If

                Dim i As Integer = 0
                Dim fc2, fm2, fKTrans As Single
                Dim strc2, strm2, strKTrans As String

                'fill the data table with data for each material
                For i = 0 To miNMtls - 1
                    fm2 = CSng(mf_alMtl_m2(i))
                    strm2 = Math.Round(fm2, 2).ToString
                    fc2 = CSng(mf_alMtl_c2(i))
                    strc2 = fc2.ToString("0.00E+00")
                    fKTrans = CSng(mf_alMtl_KTrans(i))
                    strKTrans = fKTrans.ToString
                    Dim iColsCnt As Short
                    iColsCnt = grdMtls.Cols.Count

                    ' Row i of the DataTable lines up with ArrayList index i, and columns 5 to 7
                    ' are the three just added.
                    m_dtDataTable.Columns(5).Table.Rows(i).SetField(5, strc2)
                    'add this m2 value as a column in the datatable
                    m_dtDataTable.Columns(6).Table.Rows(i).SetField(6, strm2)
                    'add KTrans
                    m_dtDataTable.Columns(7).Table.Rows(i).SetField(7, strKTrans)
                Next i
                'need to move around the columns with the move cols method
                'now put the added columns right next to the old ones
                grdMtls.Cols(0).Move(0)
                grdMtls.Cols(1).Move(1)
                grdMtls.Cols(2).Move(2)
                ' Grid columns 5 to 7 hold the new C2, m2 and delta K transition columns. Moving
                ' them to positions 3 to 5 gives the order Name, C1, m1, C2, m2, KTrans, YS, UTS.
                ' That is why YS is read from column YS + 3 and UTS from UTS + 3 in bilinear mode.
                ' From here on the grid column order no longer matches the DataTable column order.
                grdMtls.Cols(5).Move(3)
                grdMtls.Cols(6).Move(4)
                grdMtls.Cols(7).Move(5)

                If gclsFtgTab.iFTGUnits = FtgUnits.METRIC Then
                    grdMtls.Cols(1).Caption = "C1 [mm/(MPa(mm^0.5))^m1]"
                Else
                    grdMtls.Cols(1).Caption = "C1 [in/(psi(in^0.5))^m1]"
                End If
                grdMtls.Cols(2).Caption = "m1"
                'resize window
                If Me.Width <= miFrmWidth Then
                    ' Widens by 250 and moves left by 125 so the dialog stays centred; the linear
                    ' handler and FormClosed undo this exactly.
                    Me.Width = Me.Width + 250
                    Me.Left = Me.Left - 125
                    grdMtls.Width = grdMtls.Width + 250
                    optBiLinear.Left = optBiLinear.Left + 250
                End If
                grdMtls.Row = iSavedRow
            End If
            mbLinear = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim bOK As Boolean

        bOK = True
        ' Only the selected row is validated here; SaveMtls checks the other added rows.
        bOK = CheckMats()

        If bOK = True Then
            With gclsFtgTab
                ' This stores the grid row number, which Load assigns back to grdMtls.Row.
                .iChosenMtl = CShort(grdMtls.Row)
                .f_MtlC = mfTempCa
                .fYs = mfYS
                .fUTS = mfTempUTS
                .sMtlName = msTempName
                .f_Mtlm = mfTemp_m
                ' Fracture properties passed on are fixed values, whatever material is chosen.
                .dCTOD = 0.1
                .fYoungMod = 207000.0F
                .fPoisson = 0.3F
                'if values entered into C2 and m2, user input is used
                If mbLinear = True Then
                    ' Linear mode passes C and m as C2 and m2 so downstream bilinear code
                    ' reproduces linear growth.
                    .f_MtlC2 = .f_MtlC
                    .f_Mtlm2 = .f_Mtlm
                    .fDeltaKTrans = 2000.0F
                Else
                    .f_MtlC2 = mfTempC2
                    .f_Mtlm2 = mfTemp_m2
                    .fDeltaKTrans = mfTempDeltaKTrans
                End If
                .bMtlLinear = mbLinear
            End With

            'returns FALSE if user cancels dlg
            bOK = SaveMtls()

            ' SaveMtls returns False only when an added row has missing data. Answering No to the
            ' prompt still returns True and closes the dialog.
            If bOK = True Then
                frmMain.cmdFtgStresses.Enabled = True
                'using new material, must get rid of charts to avoid errors
                'generated by material change
                gclsFracTab.ResetFracChart()
                gclsFracTab.ResetFracTabResults()
                'also reset the crack growth chart
                gclsFtgTab.ResetCGDChrt()
                'the material has changed, so previous fatigue results are irrelevant
                gclsFtgTab.ResetFtgTabLbls()
                gclsFtgTab.IsEnabledFtgResult(False)
                Call Me.Close()

            End If
        End If

    End Sub
    Private Function CheckMats() As Boolean
        Dim bOK As Boolean

        'if we found any invalid data in the forms grids, display a messagebox and notify the user
        Dim bCOK As Boolean = True
        Dim bC2OK As Boolean = True
        Dim bmOK As Boolean = True
        Dim bm2OK As Boolean = True
        Dim bDeltaKTransOK As Boolean = True
        Dim bYSOK As Boolean = True
        Dim bUTSOK As Boolean = True
        Dim sTemp As String

        grdMtls.Update()  'this saves any changed data in mtl
        'get current row #
        Dim iCurRow As Integer = grdMtls.Row

        'first check for any unsaved data in inputs
        mbSaveChangedMtl = False

        'check the grid values for exceeding the limits table
        Dim dInputData(8, 2) As Double
        ' Row 1 holds lower limits and row 2 upper limits. Column 1 is used for YS and UTS, 2 for
        ' C and C2, 3 for m, and 8 for m2 and delta K transition.
        GetMtlLmts(dInputData, CShort(gclsFtgTab.iFTGUnits))

        'get data from grid
        Dim r As Short
        r = CShort(grdMtls.Row)
        ' Grid row r is the selected material; grid row 0 is the header.
        msTempName = CStr(grdMtls.Rows(r).Item(0))

        sTemp = CStr(grdMtls.Rows(r).Item(1))
        ' A non-numeric entry clears bOK, which skips every later field check in this method.
        bOK = IsNumeric(sTemp)
        If bOK = True Then
            If sTemp = "" Or CDbl(sTemp) < dInputData(1, 2) Or CSng(sTemp) > dInputData(2, 2) Or bOK = False Then
                mfTempCa = 0
                bCOK = False
            Else
                mfTempCa = CSng(sTemp)
            End If
        Else
            mfTempCa = 0
            bCOK = False
        End If

        If bOK = True Then
            sTemp = CStr(grdMtls.Rows(r).Item(2))
            bOK = IsNumeric(sTemp)
            If bOK = False OrElse sTemp = "" OrElse CDbl(sTemp) < dInputData(1, 3) OrElse CDbl(sTemp) > dInputData(2, 3) Then
                mfTemp_m = 0.0F
                bmOK = False
            Else
                mfTemp_m = CSng(sTemp)
            End If
        End If

        ' In bilinear mode grid columns 3, 4 and 5 are C2, m2 and delta K transition, following
        ' the column moves in optBiLinear_CheckedChanged.
        If mbLinear = False And bOK = True Then
            sTemp = CStr(grdMtls.Rows(r).Item(3))
            bOK = IsNumeric(sTemp)
            If bOK = True Then
                If sTemp = "" Or CSng(sTemp) < dInputData(1, 2) Or CSng(sTemp) > dInputData(2, 2) Or bOK = False Then
                    mfTempC2 = 0.0F
                    bC2OK = False
                Else
                    mfTempC2 = CSng(sTemp)
                End If
            End If

            If bOK = True Then
                sTemp = CStr(grdMtls.Rows(r).Item(4))
                bOK = IsNumeric(sTemp)
                If bOK = False OrElse sTemp = "" OrElse CDbl(sTemp) < dInputData(1, 8) OrElse CDbl(sTemp) > dInputData(2, 8) Then
                    mfTemp_m2 = 0.0F
                    bm2OK = False
                Else
                    mfTemp_m2 = CSng(sTemp)
                End If
            End If

            If bOK = True Then
                sTemp = CStr(grdMtls.Rows(r).Item(5))
                bOK = IsNumeric(sTemp)
                If bOK = False OrElse sTemp = "" OrElse CDbl(sTemp) < dInputData(1, 8) OrElse CDbl(sTemp) > dInputData(2, 8) Then
                    mfTempDeltaKTrans = 0.0F
                    bDeltaKTransOK = False
                Else
                    mfTempDeltaKTrans = CSng(sTemp)
                End If
            End If
        End If

        If bOK = True Then
            'which column is YS in?
            If mbLinear = True Then
                ' YS is in column 3 for linear and column 6 for bilinear.
                sTemp = CStr(grdMtls.Rows(r).Item(3))
            Else
                sTemp = CStr(grdMtls.Rows(r).Item(6))
            End If
            bOK = IsNumeric(sTemp)
            If bOK = False OrElse sTemp = "" OrElse CDbl(sTemp) < dInputData(1, 1) OrElse CDbl(sTemp) > dInputData(2, 1) Then
                mfYS = 0.0F
                bYSOK = False
            Else
                mfYS = CSng(sTemp)
            End If
        End If

        If bOK = True Then
            'which column is UTS in?
            If mbLinear = True Then
                sTemp = CStr(grdMtls.Rows(r).Item(4))
            Else
                sTemp = CStr(grdMtls.Rows(r).Item(7))
            End If
            bOK = IsNumeric(sTemp)
            If bOK = False OrElse sTemp = "" OrElse CDbl(sTemp) < dInputData(1, 1) OrElse CDbl(sTemp) > dInputData(2, 1) Then
                mfTempUTS = 0.0F
                bUTSOK = False
            Else
                'fill in UTS value from grid
                mfTempUTS = CSng(sTemp)
            End If
        End If

        ' The first chain reports the first field that is missing or not positive. The second
        ' reports a range failure only when the first showed nothing, so at most one message
        ' appears.
        If bOK = False Or (msTempName = "" Or mfTempCa <= 0 Or mfTemp_m <= 0 Or mfYS <= 0 _
          Or mfTempUTS <= 0) Then
            Dim bSkip As Boolean = False
            If msTempName = "" Then
                MessageBox.Show("Please enter a valid Materials name!", "Invalid Data", _
                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bSkip = True
            ElseIf mfTempCa <= 0 Then
                MessageBox.Show("Please enter valid data for the Paris-Erdogan " _
                  & "equation coefficient, C!", "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bSkip = True
            ElseIf mfTemp_m <= 0 Then
                MessageBox.Show("Please enter valid data for exponent m!", "Invalid Data", _
                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bSkip = True
            ElseIf mfYS <= 0 Then
                MessageBox.Show("Please enter valid data for Yield Strength, YS!", _
                  "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bSkip = True
            ElseIf mfTempUTS <= 0 Then
                MessageBox.Show("Please enter valid data for Ultimate Tensile " _
                  & "Strength, UTS!", "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                bSkip = True
            End If
            If bCOK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for the Paris-Erdogan " _
                  & "equation coefficient, C!", "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf bC2OK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for the Paris-Erdogan " _
                  & "equation coefficient, C2!", "Invalid Data", MessageBoxButtons.OK, _
                  MessageBoxIcon.Warning)
            ElseIf bmOK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for exponent m!", "Invalid Data", _
                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf bm2OK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for exponent m2!", "Invalid Data", _
                  MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf bDeltaKTransOK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for Delta K Transition!", _
                  "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf bYSOK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for Yield Strength, YS!", _
                  "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf bUTSOK = False And bSkip = False Then
                MessageBox.Show("Please enter valid data for Ultimate Tensile " _
                  & "Strength, UTS!", "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            bOK = False
        ElseIf mfTempUTS < mfYS Then
            ' UTS equal to YS is accepted; only UTS below YS is rejected.
            MessageBox.Show("UTS must be greater than YS! Please reenter a value.", "Invalid Data", _
              MessageBoxButtons.OK, MessageBoxIcon.Warning)
            bOK = False

        End If
        CheckMats = bOK
    End Function
    Private Function SaveMtls() As Boolean
        Dim iRet As Short
        Dim bYNOK As Boolean

        Try
            bYNOK = True

            ' The header row is not a material.
            Dim iNewRows As Integer = grdMtls.Rows.Count - 1
            'check any changed data before response of
            'changing Linear vs BiLinear calcs can be done
            CheckAllMats()
            ' In VB And binds tighter than Or, so this reads: rows added, or (rows removed and at
            ' least four rows at load), or an edit was found, or the defaults are in use.
            If iNewRows > miOrigRows Or iNewRows < miOrigRows And miOrigRows >= 4 Or mbSaveChangedMtl = True Or mbFLoad = False Then
                ' Never shrink below four, so the standard slots 1 to 4 always exist.
                If iNewRows < 4 Then iNewRows = 4
                Call RedimMtls(CShort(iNewRows))
                'either new mats or previously stored ones were deleted,
                'so write them to the Materials.mtl file
                'if mtls were blank, and ys & uts textoverrides were displayed, then
                'just save the mtls over again anyway
                ' Use the mb... check below "Or (mb....)" to see if mtl data was actually
                ' loaded at the program start.
                If (miOrigRows > 4) Or (iNewRows > miOrigRows) Or (miOrigRows < iNewRows And _
                  miOrigRows > 4) Or mbFLoad = False Then

                    ' The prompt appears only when rows were added, more than four rows were
                    ' loaded, or defaults are in use. A file with exactly four rows and nothing
                    ' added writes nothing.
                    iRet = MessageBox.Show("Save/Delete material(s)?", "Save?", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Else
                    iRet = DialogResult.No

                End If  'mbfload check

                If iRet = Windows.Forms.DialogResult.Yes Then
                    ' Only rows 5 and up are read back from the grid. Rows 1 to 4 keep their
                    ' loaded or default values, so grid edits to the standard grades are never
                    ' written.
                    For i As Short = 5 To iNewRows
                        Call GetMtls(i)
                        Call SetFracMtls(i)

                        ' The first incomplete row stops the loop and skips the write; earlier
                        ' rows are already updated in memory.
                        If msName(i) = "" Or mfYSMtl(i) = 0 Or mfcMtl(i) = 0 Or _
                            mfmMtl(i) = 0 Or mfUTSMtl(i) = 0 _
                            Or ((mbLinear = False) And (mfc2Mtl(i) = 0 Or mfm2Mtl(i) = 0)) Then

                            'flag so that file write isn't executed as user has changes he's going to fix.
                            MessageBox.Show("Materials Data missing.  Please " & _
                                "enter missing data.", "Missing Data", MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                            bYNOK = False
                            Exit For
                        End If  'mat data incomplete
                    Next
                    'set the fracture defaults for the standard materials
                    For i As Short = 1 To 4
                        ' The standard rows get fracture defaults too, since SaveFtgMtls writes
                        ' every row.
                        Call SetFracMtls(i)
                    Next
                    If bYNOK = True Then
                        Call SaveFtgMtls()
                    End If
                End If 'iret data entry check for mtls


            End If

        Catch ex As Exception
            MessageBox.Show("Error in Saving Materials", "Material Save Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        SaveMtls = bYNOK
    End Function
    Private Sub CheckAllMats()
        'summary: checks data for changes in the grid cells
        '         used to find changed materials to save
        Dim fTest As Single
        Dim iNewRows As Short
        Dim sTemp As String = ""
        Dim sTemp1 As String
        iNewRows = CShort(grdMtls.Rows.Count - 1)

        ' Changes are looked for only when the row count is unchanged; added or removed rows
        ' already force a save in SaveMtls.
        If miOrigRows = iNewRows Then
            'check all of the inputted materials for any changed properties in form's load file
            For i As Short = 5 To iNewRows
                ' Rows 5 and up are compared against the 1-based arrays. Both sides are rounded to
                ' the display precision so that formatting alone never flags a change.
                sTemp = CStr(grdMtls.Rows(i).Item(MNAME))
                If sTemp <> msName(i) Then
                    'flag detects unsaved data from input grid
                    mbSaveChangedMtl = True
                End If

                sTemp = CStr(grdMtls.Rows(i).Item(M))
                If IsNumeric(sTemp) Then
                    fTest = CSng(sTemp)
                Else
                    fTest = 0.0F
                End If
                sTemp = Math.Round(fTest, 2).ToString
                fTest = mfmMtl(i)
                sTemp1 = Math.Round(fTest, 2).ToString
                If sTemp <> sTemp1 Then
                    'flag detects unsaved data from input grid
                    mbSaveChangedMtl = True
                End If

                'check the bilinear data against the form's work array values
                If mbLinear = False Then

                    'm2
                    sTemp = CStr(grdMtls.Rows(i).Item(4))
                    If IsNumeric(sTemp) Then
                        fTest = CSng(sTemp)
                    Else
                        fTest = 0.0F
                    End If
                    sTemp = Math.Round(fTest, 2).ToString
                    fTest = mfm2Mtl(i)
                    sTemp1 = Math.Round(fTest, 2).ToString
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If
                End If

                'decide whether we have to strip out the conversion factor for c
                'so the get mtl calcs don't overestimate the proper value
                If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                    'check the scientific notation point value for c
                    fTest = mfcMtl(i)
                    sTemp = fTest.ToString("0.00E+00")

                    sTemp1 = CStr(grdMtls.Rows(i).Item(c))
                    If IsNumeric(sTemp1) Then
                        fTest = CSng(sTemp1)
                        ' The grid shows imperial C, so it is converted back to file units before
                        ' comparing with the stored value.
                        fTest = fTest / (0.034748481 ^ mfmMtl(i) / IN_MM)
                    Else
                        fTest = 0.0F
                    End If

                    sTemp1 = fTest.ToString("0.00E+00")
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If

                    'check the bilinear data against the form's work array values
                    If mbLinear = False Then
                        'check the scientific notation point value for c2
                        fTest = mfc2Mtl(i)
                        sTemp = fTest.ToString("0.00E+00")

                        sTemp1 = CStr(grdMtls.Rows(i).Item(3))
                        If IsNumeric(sTemp1) Then
                            fTest = CSng(sTemp1)
                            fTest = fTest / (0.034748481 ^ mfm2Mtl(i) / IN_MM)
                        Else
                            fTest = 0.0F
                        End If

                        sTemp1 = fTest.ToString("0.00E+00")
                        If sTemp <> sTemp1 Then
                            'flag detects unsaved data from input grid
                            mbSaveChangedMtl = True
                        End If
                    End If

                    'convert stress data for YS & UTS
                    fTest = mfYSMtl(i)
                    sTemp = Math.Round(fTest).ToString
                    'need to decide which column to pick up the YS value
                    If mbLinear = True Then
                        sTemp1 = CStr(grdMtls.Rows(i).Item(YS))
                    Else
                        sTemp1 = CStr(grdMtls.Rows(i).Item(YS + 3))
                    End If
                    If IsNumeric(sTemp1) Then
                        fTest = CSng(sTemp1)
                        fTest = fTest / MPA_PSI
                    Else
                        fTest = 0.0F
                    End If
                    sTemp1 = Math.Round(fTest).ToString
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If

                    'which column is UTS in?
                    If mbLinear = True Then
                        sTemp = CStr(grdMtls.Rows(i).Item(UTS))
                    Else
                        sTemp = CStr(grdMtls.Rows(i).Item(UTS + 3))
                    End If
                    If IsNumeric(sTemp) Then
                        fTest = CSng(sTemp)
                        fTest = fTest / MPA_PSI
                    Else
                        fTest = 0.0F
                    End If
                    sTemp = Math.Round(fTest).ToString

                    'get the work arr data  & compare
                    fTest = mfUTSMtl(i)
                    sTemp1 = Math.Round(fTest).ToString
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If

                    'check the delta K transition against the form's work array values
                    If mbLinear = False Then
                        sTemp = CStr(grdMtls.Rows(i).Item(5))
                        If IsNumeric(sTemp) Then
                            fTest = CSng(sTemp)
                            'convert psi sqrt(in) to MPa sqrt(mm)
                            fTest = fTest * 0.00689476 * 5.039841267341661
                        Else
                            fTest = 0.0F
                        End If
                        ' One decimal place matches the rounding applied to delta K transition in
                        ' GetMtls.
                        sTemp = Math.Round(fTest, 1).ToString
                        fTest = mfKTransMtl(i)
                        sTemp1 = Math.Round(fTest, 1).ToString
                        If sTemp <> sTemp1 Then
                            'flag detects unsaved data from input grid
                            mbSaveChangedMtl = True
                        End If
                    End If
                Else  'metric values need no conversion
                    'check the scientific notation point value for c
                    fTest = mfcMtl(i)
                    sTemp = fTest.ToString("0.00E+00")
                    sTemp1 = CStr(grdMtls.Rows(i).Item(c))
                    If IsNumeric(sTemp1) Then
                        fTest = CSng(sTemp1)
                    Else
                        fTest = 0.0F
                    End If
                    sTemp1 = fTest.ToString("0.00E+00")
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If
                    'check the bilinear data against the form's work array values
                    If mbLinear = False Then
                        'check the scientific notation point value for c2
                        fTest = mfc2Mtl(i)
                        sTemp = fTest.ToString("0.00E+00")

                        sTemp1 = CStr(grdMtls.Rows(i).Item(3))
                        If IsNumeric(sTemp1) Then
                            fTest = CSng(sTemp1)
                        Else
                            fTest = 0.0F
                        End If
                        sTemp1 = fTest.ToString("0.00E+00")
                        If sTemp <> sTemp1 Then
                            'flag detects unsaved data from input grid
                            mbSaveChangedMtl = True
                        End If
                    End If

                    'need to decide which column to pick up the YS value
                    If mbLinear = True Then
                        sTemp = CStr(grdMtls.Rows(i).Item(YS))
                    Else
                        sTemp = CStr(grdMtls.Rows(i).Item(YS + 3))
                    End If
                    If IsNumeric(sTemp) Then
                        fTest = CSng(sTemp)
                    Else
                        fTest = 0.0F
                    End If
                    sTemp = Math.Round(fTest).ToString

                    'get the work arr data  & compare
                    fTest = mfYSMtl(i)
                    sTemp1 = Math.Round(fTest).ToString
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If

                    'which column is UTS in?
                    If mbLinear = True Then
                        sTemp = CStr(grdMtls.Rows(i).Item(UTS))
                    Else
                        sTemp = CStr(grdMtls.Rows(i).Item(UTS + 3))
                    End If
                    If IsNumeric(sTemp) Then
                        fTest = CSng(sTemp)
                    Else
                        fTest = 0.0F
                    End If
                    sTemp = Math.Round(fTest).ToString

                    'get the work arr data  & compare
                    fTest = mfUTSMtl(i)
                    sTemp1 = Math.Round(fTest).ToString
                    If sTemp <> sTemp1 Then
                        'flag detects unsaved data from input grid
                        mbSaveChangedMtl = True
                    End If

                    'check the delta K transition against the form's work array values
                    If mbLinear = False Then
                        sTemp = CStr(grdMtls.Rows(i).Item(5))
                        If IsNumeric(sTemp) Then
                            fTest = CSng(sTemp)
                        Else
                            fTest = 0.0F
                        End If
                        sTemp = Math.Round(fTest, 1).ToString
                        fTest = mfKTransMtl(i)
                        sTemp1 = Math.Round(fTest, 1).ToString
                        If sTemp <> sTemp1 Then
                            'flag detects unsaved data from input grid
                            mbSaveChangedMtl = True
                        End If
                    End If

                End If
            Next
        End If

    End Sub
    Private Sub GetMtls(ByVal iMtl As Short)
        'method:  changes the misc. mtl names & props from grid values
        'param:  mtl #
        'return:  nothing

        msName(iMtl) = CStr(grdMtls.Rows(iMtl).Item(MNAME))

        Dim sTemp As String
        Dim fTemp As Single

        ' m is read before C because the imperial C conversion below uses this row's m.
        sTemp = CStr(grdMtls.Rows(iMtl).Item(M))
        If sTemp = "" Then
            mfmMtl(iMtl) = 0.0F
        Else
            mfmMtl(iMtl) = CSng(sTemp)
        End If

        sTemp = CStr(grdMtls.Rows(iMtl).Item(c))
        If sTemp = "" Then
            mfcMtl(iMtl) = 0.0F
        Else
            mfcMtl(iMtl) = CSng(sTemp)
            'convert the displayed imperial value back to the units written to disk
            If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                ' The factor is rounded to the same three-digit "0.00E+00" form used for display
                ' before dividing.
                mfcMtl(iMtl) = mfcMtl(iMtl) / CDbl(((0.034748481 ^ mfmMtl(iMtl)) _
                              / IN_MM).ToString("0.00E+00"))
            End If
        End If

        'now get the bilinear data from grid and put into C2 and m2
        If mbLinear = False Then
            ' m2 (column 4) is read before C2 (column 3) for the same reason.
            sTemp = CStr(grdMtls.Rows(iMtl).Item(4))
            If sTemp = "" Then
                mfm2Mtl(iMtl) = 0.0F
            Else
                mfm2Mtl(iMtl) = CSng(sTemp)
            End If

            sTemp = CStr(grdMtls.Rows(iMtl).Item(3))
            If sTemp = "" Then
                mfc2Mtl(iMtl) = 0.0F
            Else
                mfc2Mtl(iMtl) = CSng(sTemp)
                'convert the displayed imperial value back to the units written to disk
                If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                    mfc2Mtl(iMtl) = mfc2Mtl(iMtl) / CDbl(((0.034748481 ^ mfm2Mtl(iMtl)) _
                                  / IN_MM).ToString("0.00E+00"))
                End If
            End If

            ' get delta K transition for m-c to m2-c2 transition pt
            sTemp = CStr(grdMtls.Rows(iMtl).Item(5))
            If sTemp = "" Then
                mfKTransMtl(iMtl) = 0.0F
            Else
                mfKTransMtl(iMtl) = CSng(sTemp)
                If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                    ' This is the inverse of the factor in ConvertMtlsToIMP, rounded to 1 decimal
                    ' as CheckAllMats compares it. For example, 54679 psi-in^0.5 × 0.0347485 ≈
                    ' 1900.0.
                    mfKTransMtl(iMtl) = (Math.Round(mfKTransMtl(iMtl) * _
                        0.00689476 * 5.039841267341661, 1))
                End If
            End If
        End If

        If mbLinear = True Then
            sTemp = CStr(grdMtls.Rows(iMtl).Item(YS))
        Else
            sTemp = CStr(grdMtls.Rows(iMtl).Item(YS + 3))
        End If

        'determine if ys input value has been modified and if so,
        'update the array value

        If sTemp = "" Then
            mfYSMtl(iMtl) = 0.0F
        Else
            fTemp = CSng(sTemp)
            If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                fTemp = Math.Round(fTemp * gfDispToSIStress, 4)
            End If

            ' The stored value is replaced only when the rounded integer differs. An unchanged
            ' display value therefore keeps the stored full-precision figure and does not drift
            ' through unit round trips.
            If Math.Round(fTemp).ToString <> Math.Round(mfYSMtl(iMtl)).ToString Then
                mfYSMtl(iMtl) = fTemp
            End If

        End If

        If mbLinear = True Then
            sTemp = CStr(grdMtls.Rows(iMtl).Item(UTS))
        Else
            'determine if uts input value has been modified and if so,
            'update the array value
            sTemp = CStr(grdMtls.Rows(iMtl).Item(UTS + 3))
        End If


        If sTemp = "" Then
            mfUTSMtl(iMtl) = 0.0F
        Else
            fTemp = CSng(sTemp)
            If gclsFtgTab.iFTGUnits = FtgUnits.IMPERIAL Then
                fTemp = Math.Round(fTemp * gfDispToSIStress, 4)
            End If

            If Math.Round(fTemp).ToString <> Math.Round(mfUTSMtl(iMtl)).ToString Then
                mfUTSMtl(iMtl) = fTemp
            End If

        End If
    End Sub
    Private Sub SetFracMtls(ByVal iMtl As Short)
        ' A Single is always numeric, so only a zero value gets the default. The defaults match
        ' SetDefaultVals.
        If Not (IsNumeric(mfCTODMtl(iMtl))) Or mfCTODMtl(iMtl) = 0.0 Then mfCTODMtl(iMtl) = 0.1
        If Not (IsNumeric(mfE_YmMtl(iMtl))) Or mfE_YmMtl(iMtl) = 0.0 Then _
            mfE_YmMtl(iMtl) = 207000
        If Not (IsNumeric(mfPoissonMtl(iMtl))) Or mfPoissonMtl(iMtl) = 0.0 Then _
            mfPoissonMtl(iMtl) = 0.3
        If Not (IsNumeric(mfCVNaMtl(iMtl))) Or mfCVNaMtl(iMtl) = 0.0 Then _
            mfCVNaMtl(iMtl) = 80
        If Not (IsNumeric(mfCVNMtl(iMtl))) Or mfCVNMtl(iMtl) = 0.0 Then _
            mfCVNMtl(iMtl) = 27
        ' Matches the "No File" and "N/A" placeholders the readers use.
        If msStrainFile(iMtl) = "" Or msStrainFile(iMtl) = vbNullString Then _
            msStrainFile(iMtl) = "No File"
        If Not (IsNumeric(mfCalcYS(iMtl) = 0.0)) Then mfCalcYS(iMtl) = 0.0
        If Not (IsNumeric(mfCalcUTS(iMtl) = 0)) Then mfCalcUTS(iMtl) = 0.0
        If msStrainFUnits(iMtl) = "" Or msStrainFUnits(iMtl) = vbNullString Then
            msStrainFUnits(iMtl) = "N/A"
        End If
    End Sub
    ''' <summary>
    ''' Rewrites Materials.mtl from the 1-based arrays in file units. The header contains "C2", so
    ''' ReadMatFile412 reads it back as the 17-field layout.
    ''' </summary>
    Private Sub SaveFtgMtls()

        'summary: saves changes in materials table
        Dim iFNum As Short, iNewRows As Integer, sFileName As String
        Dim sFTitle As String, [iN] As Short
        iNewRows = grdMtls.Rows.Count - 1

        sFileName = My.Application.Info.DirectoryPath & "\Materials.mtl"

        iFNum = FreeFile()
        FileOpen(iFNum, sFileName, OpenMode.Output)

        sFTitle = "Material_Name"

        ' The field order must match the Input order in ReadMatFile412: name, YS, C, m, UTS, and
        ' so on.
        WriteLine(iFNum, sFTitle, "YS[Mpa]", "C [mm/(MPa(mm^0.5))^m]", "m", "UTS[Mpa]", _
            "CTOD[mm]", "Youngs_Modulus[MPa]", "Poisson_Ratio", "CVNArea[mm2]", _
            "CVN[iMtl]", "Stress-Strain File", "CalcYS", "CalcUTS", "Stress-Strain Units", "C2 [mm/(MPa(mm^0.5))^m2]", "m2", "Delta K Transition")

        'write array data for all materials
        For [iN] = 1 To iNewRows
            ' One line per grid row; the arrays must already be at least iNewRows long, which
            ' SaveMtls ensures.
            WriteLine(iFNum, msName([iN]), mfYSMtl([iN]), mfcMtl([iN]), mfmMtl([iN]), mfUTSMtl([iN]), _
                mfCTODMtl([iN]), mfE_YmMtl([iN]), mfPoissonMtl([iN]), mfCVNaMtl([iN]), mfCVNMtl([iN]), _
                msStrainFile([iN]), mfCalcYS([iN]), mfCalcUTS([iN]), msStrainFUnits([iN]), mfc2Mtl([iN]), mfm2Mtl([iN]), mfKTransMtl([iN]))

        Next

        FileClose(iFNum)
    End Sub


End Class
