Option Strict Off
Option Explicit On

Public Class frmMaterialsFrac

    Dim miNumMats As Short 'number of materials in the files Materials.mtl
    'not including header record
    Dim msName() As String
    ''' <summary>
    ''' The 1-based arrays hold each material as stored in Materials.mtl, in SI units; index 0 is
    ''' unused.
    ''' </summary>
    Dim mf_YS() As Single 'Yield strength
    Dim mf_cParis() As Single 'Paris coefficient
    Dim mf_mExp() As Single 'Paris m exponent
    Dim mfUTS() As Single 'ultimate tensile strength
    Dim mfCTOD() As Single 'Critical CTOD
    Dim mfYoungMod() As Single 'Young's Modulus for values >30x10^6 and non-symmetric values,
    Dim mfPoisson() As Single 'Poisson ratio
    Dim mfCVNAreamat() As Single 'Area for NG-18, CVN * mat thickness
    Dim mfCVNmat() As Single 'CVN value from table for use of NG on materials < 2.5 in. thick
    Dim msStrainFile() As String 'Stress-Strain Data file to be used for CTOD calculation
    Dim msStrainFUnit() As String 'strain file units
    Dim mfCalcYS() As Single 'SS yield strength
    Dim mfCalcUTS() As Single
    Dim mf_c2() As Single 'the second Paris coefficient that may be defined for specific materials
    Dim mf_m2() As Single 'the second Paris coefficient that may be defined in the materials file
    Dim mfKTrans() As Single 'Fracture toughness transition, KIc value where the Paris coeffs chg slopes

    ''' <summary>
    ''' The row count at load; a different count at save means rows were added or deleted.
    ''' </summary>
    Dim mlOldRows As Integer 'number of old rows
    Dim mbSaveChangedMtl As Boolean  'change materials flag
    Dim msTempMat As String
    'Temporary materials yield strength, ultimate tensile and CTOD values
    Dim msStressStrainFile As String
    Dim mfTempPoisson As Single
    Dim mfTempUTS As Single
    Dim mfTempYS As Single
    Dim mdTempCTOD As Double
    ''' <summary>
    ''' False while the built-in defaults are in use, which forces the save prompt.
    ''' </summary>
    Dim mbFileLoad As Boolean
    Dim mbStrainDat As Boolean
    Dim mfStrainYs As Single
    Dim mfStrainUTS As Single
    Dim mlUTScnt As Long
    Dim mfTStress() As Single
    Dim mfTStrain() As Single

    'grid column identification
    Const MNAME As Short = 1
    ''' <summary>
    ''' Each constant is one above the grid column it names (YS is in column 1). GetMtlGridStrs
    ''' titles and the CheckVals limit lookups depend on these values.
    ''' </summary>
    Const YS As Short = 2
    Const UTS As Short = 3
    Const CTOD As Short = 4
    Const E As Short = 5
    Const POISSON As Short = 6
    Const CVNA As Short = 7
    Const CVN As Short = 8
    Const FSTRAIN As Short = 9
    Const UNITS As Short = 10
    Dim m_dtDataTable As DataTable

    ''' <summary>
    ''' The 0-based lists hold what the grid shows, in display units; list index n - 1 is grid row
    ''' n. Add to and remove from them together.
    ''' </summary>
    Dim ms_alMtlName As New ArrayList
    Dim mf_alYS As New ArrayList
    Dim mf_alC As New ArrayList
    Dim mf_al_m As New ArrayList
    Dim mf_alUTS As New ArrayList
    Dim mf_alCTOD As New ArrayList
    Dim mf_alE_YM As New ArrayList
    Dim mf_alPoisson As New ArrayList
    Dim mf_alCVNa As New ArrayList
    Dim mf_alCVN As New ArrayList
    Dim ms_alStrainFile As New ArrayList
    Dim ms_alStrainUnits As New ArrayList
    Dim mf_alC2 As New ArrayList
    Dim mf_al_m2 As New ArrayList
    Dim mf_alDeltaTrans As New ArrayList


    Private Sub frmMaterialsFrac_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Version As Single 'Version number of program from form header
        Dim Release As Single 'Release number of program from form header
        Dim Revision As Single 'Revision number of program from the form header
        Dim iColSize As Short
        Dim iCnt As Short
        Dim iRows As Short
        Dim column As DataColumn
        Dim iStrCnt As Short
        Dim sTitle As String
        Dim sColName As String


        'delete all columns from grid
        iRows = CShort(grdMtls.Cols.Count)
        ' Columns are removed from the last one down so that removal does not shift the indices
        ' still to be visited.
        For iCnt = CShort(iRows - 1) To 0 Step -1
            grdMtls.Cols.Remove(iCnt)
        Next

        iRows = CShort(grdMtls.Cols.Count)
        ' Must run before the file readers: the 4.12 reader appends only rows after the fourth to
        ' the lists filled here.
        Call ReadDefaultVals() 'set the default materials values in the table

        'build the table columns
        m_dtDataTable = New DataTable("FracMtls")
        ' Name is added first so it sits at column 0; the loop adds columns 1-7.
        column = m_dtDataTable.Columns.Add("Name", GetType(System.String))
        For iStrCnt = 1 To 7 Step 1
            ' GetMtlGridStrs picks each title with the constant one below the column index, so
            ' column 1 is titled by MNAME and column 4 by CTOD.
            sColName = GetMtlGridStrs(iStrCnt, iColSize)

            column = m_dtDataTable.Columns.Add(sColName, GetType(System.String))
            'Now set the grid's DataSource to the DataTable.
            grdMtls.DataSource = m_dtDataTable

            ' Gray shading by formulation: CTOD (column 3) for 2 and 6, CVN Area and CVN (6, 7)
            ' for all others, and YS, UTS (1, 2) for 1 and 4, where the strain file read fills
            ' them.
            If (iStrCnt = 3 And (giFracForm = 2 Or giFracForm = 6)) Or ((iStrCnt = 6 Or iStrCnt = 7) And (giFracForm <> 2 And giFracForm <> 6)) Or ((giFracForm = 1 Or giFracForm = 4) And (iStrCnt = 1 Or iStrCnt = 2)) Then
                Dim iGridCol As Integer = grdMtls.Cols.Count
                Dim iNumRow As Integer = grdMtls.Cols.Item(iStrCnt).Width
                'we are into unwanted columns, change bk color to light gray
                grdMtls.Cols.Item(iStrCnt).Style.BackColor = Color.LightGray
            End If


            If iStrCnt = 1 Or iStrCnt = 2 Then
                grdMtls.Cols.Item(iStrCnt).Width = 60 'column names characters one pt bigger (reason for bigger dectation) 9pt in grid
            ElseIf iStrCnt = 3 Then
                grdMtls.Cols.Item(iStrCnt).Width = 70
            ElseIf iStrCnt = 6 Then
                grdMtls.Cols.Item(iStrCnt).Width = 75
            ElseIf iStrCnt = 7 Then
                grdMtls.Cols.Item(iStrCnt).Width = 60
            End If
        Next

        If giFracForm = 1 Or giFracForm = 4 Then
            'add columns for NG strain data
            column = m_dtDataTable.Columns.Add("Stress-Strain File", GetType(System.String))
            grdMtls.Cols.Item(8).Style.BackColor = Color.LightGray
            grdMtls.Cols.Item(8).Width = 125
            column = m_dtDataTable.Columns.Add("File Units", GetType(System.String))
            grdMtls.Cols.Item(9).Style.BackColor = Color.LightGray
            grdMtls.Cols.Item(9).Width = 60

        End If
        sTitle = frmMain.Text

        Call GetVersion(Version, Release, Revision, sTitle)
        ' Example: 4.11 uses the pre-4.12 reader; 4.12 and 5.0 use the newer one.
        If Version >= 4 Then 'ver 4, for FlawCheck ver
            If Version = 4 And Release < 12 Then
                Call ReadMatFilePre412()
            Else
                Call ReadMatFile412()
            End If
        Else
            Call ReadMatFilePre412()
        End If

        Call PopulateGrid() 'populate the grid with the file contents
        Call SetFrmCntrls() 'set controls chosen material row
    End Sub

    Private Sub SetFrmCntrls()
        Dim iFrmWidth As Integer
        Dim iGrdWidth As Integer
        Dim iNumRow As Integer
        Dim ptTemp As Point

        ' An out-of-range saved row falls back to row 1; base and weld materials keep separate
        ' rows.
        If gclsFracTab.miMtl = 1 Then
            iNumRow = grdMtls.Rows.Count - 1
            If gclsFracTab.iChosenMtl > iNumRow Or gclsFracTab.iChosenMtl < 1 Then
                gclsFracTab.iChosenMtl = 1 'set to the first material
            End If
            grdMtls.Row = gclsFracTab.iChosenMtl
        Else
            iNumRow = grdMtls.Rows.Count - 1
            If gclsFracTab.iChosenMtlWM > iNumRow Or gclsFracTab.iChosenMtlWM < 1 Then
                gclsFracTab.iChosenMtlWM = 1 'set to the first material
            End If

            grdMtls.Row = gclsFracTab.iChosenMtlWM
        End If

        iFrmWidth = Me.Width
        iGrdWidth = grdMtls.Width

        ' The else branch covers formulations 1, 4 and any other value.
        If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then
            'these formulations do not require the strain file parsing
            cmdStrainData.Visible = False
        Else
            ptTemp.Y = cmdHelp.Location.Y
            cmdStrainData.Visible = True
            ' Widens the window and grid for the two strain columns and moves the buttons right,
            ' keeping their Y position.
            Me.Width = 781
            grdMtls.Width = 740
            ptTemp.X = 679
            cmdHelp.Location = ptTemp
            ptTemp.X = 597
            cmdCancel.Location = ptTemp
            ptTemp.X = 516
            cmdOK.Location = ptTemp
            ptTemp.X = 288
            cmdStrainData.Location = ptTemp
        End If

    End Sub
    Private Sub ReadDefaultVals()
        'Purpose: Set materials values and set KTable(1,2) to default 
        'Inputs: 
        'Outputs: miNumMats and materials variables, KTable(1,2)
        Dim sZ As Object 'Default name 
        Dim DefYMat As Object 'Default yield strength
        Dim DefUTSmat As Object 'Default ultimate tensile strength
        Dim iCur As Short 'current row

        ' Formulations outside 0, 2, 3, 5 and 6 start with YS and UTS of 0, since those come from
        ' a stress-strain file.
        sZ = Nothing : DefYMat = Nothing : DefUTSmat = Nothing
        'Set the names and values of the first 4 defualt materials
        Call SetDefaultMats(sZ, DefYMat, DefUTSmat)
        ms_alMtlName.Clear()
        mf_alYS.Clear()
        mf_alC.Clear()
        mf_al_m.Clear()
        mf_alUTS.Clear()
        mf_alCTOD.Clear()
        mf_alE_YM.Clear()
        mf_alPoisson.Clear()
        mf_alCVNa.Clear()
        mf_alCVN.Clear()
        ms_alStrainFile.Clear()
        ms_alStrainUnits.Clear()
        mf_alC2.Clear()
        mf_al_m2.Clear()
        mf_alDeltaTrans.Clear()

        mlOldRows = 4
        ' Arrays are 1-based with index 0 unused, while the lists are 0-based, so row n is array
        ' index n and list index n - 1.
        Call RedimMtlArrs(4)
        For iCur = 1 To 4
            msName(iCur) = sZ(iCur - 1)
            mf_YS(iCur) = DefYMat(iCur - 1)
            mfUTS(iCur) = DefUTSmat(iCur - 1)
            mfCTOD(iCur) = 0.1
            mfYoungMod(iCur) = 207000
            mfPoisson(iCur) = 0.3
            mfCVNAreamat(iCur) = 80
            mfCVNmat(iCur) = 27
            msStrainFile(iCur) = "No File" 'strain file name
            mfCalcYS(iCur) = 0
            mfCalcUTS(iCur) = 0
            msStrainFUnit(iCur) = "N/A" 'strain units

            ms_alMtlName.Add(sZ(iCur - 1))
            mf_alYS.Add(DefYMat(iCur - 1))
            mf_alUTS.Add(DefUTSmat(iCur - 1))
            mf_alCTOD.Add(0.1)
            mf_alE_YM.Add(207000)
            mf_alPoisson.Add(0.3)
            mf_alCVNa.Add(80)
            mf_alCVN.Add(27)
            ms_alStrainFile.Add("No File")
            ms_alStrainUnits.Add("N/A")

            'make sure SI default values have been changed to IMP if the user is using IMP
            If gclsFracTab.iFRACUnits = 1 Then 'imperial
                ' Only the lists, which feed the grid, are converted; the arrays stay in SI.
                mf_alYS(iCur - 1) *= gfSIStressToDisp
                mf_alUTS(iCur - 1) *= gfSIStressToDisp
                mf_alCTOD(iCur - 1) *= gfSILinearToDisp
                mf_alE_YM(iCur - 1) *= gfSIStressToDisp
                mf_alCVNa(iCur - 1) *= gfSIAreaToDisp
                mf_alCVN(iCur - 1) *= gfSIEnergyToDisp
            End If


            ' Paris and transition values live only in the arrays; the grid does not show them.
            mf_cParis(iCur) = 0.000000000000521 'm^2iCur/kn
            mf_mExp(iCur) = 3 'default Paris exponent
            mf_c2(iCur) = 0.000000000000521 'm^2iCur/kn
            mf_m2(iCur) = 3 'default Paris exponent
            mfKTrans(iCur) = 1900.0# 'K Paris curves change here
        Next

        miNumMats = 4 'default number of materials
        mbFileLoad = False
    End Sub
    Private Sub SetDefaultMats(ByRef Defnamemat As Object, ByRef Defymat As Object, ByRef Defutsmat As Object)
        'Purpose: Set default materials
        'Inputs: params by reference
        'Outputs: Materials values

        Defnamemat = New Object() {"X52", "X60", "X70", "X80"}
        If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then
            Defymat = New Object() {359, 414, 483, 550}
            'Set the yield strength values 
            Defutsmat = New Object() {455, 517, 565, 620} 'Set the ultimate tensile strength values 
        Else
            'No default values
            Defymat = New Object() {0, 0, 0, 0}
            Defutsmat = New Object() {0, 0, 0, 0}
        End If
    End Sub
    ''' <summary>
    ''' All arrays must be resized together so one index refers to the same material in each.
    ''' Preserve keeps existing values, and a smaller size drops the tail.
    ''' </summary>
    Private Sub RedimMtlArrs(ByVal iSizeArr As Short)
        'Purpose: Change size of materials arrays
        'Inputs: iSizeArr new array size
        'Outputs: new array sizes

        ReDim Preserve msName(iSizeArr)
        ReDim Preserve mf_YS(iSizeArr)
        ReDim Preserve mf_cParis(iSizeArr)
        ReDim Preserve mf_mExp(iSizeArr)
        ReDim Preserve mfUTS(iSizeArr)
        ReDim Preserve mfCTOD(iSizeArr)
        ReDim Preserve mfYoungMod(iSizeArr)
        ReDim Preserve mfPoisson(iSizeArr)
        ReDim Preserve mfCVNAreamat(iSizeArr)
        ReDim Preserve mfCVNmat(iSizeArr)
        ReDim Preserve msStrainFile(iSizeArr)
        ReDim Preserve mfCalcYS(iSizeArr)
        ReDim Preserve mfCalcUTS(iSizeArr)
        ReDim Preserve msStrainFUnit(iSizeArr)
        ReDim Preserve mf_c2(iSizeArr)
        ReDim Preserve mf_m2(iSizeArr)
        ReDim Preserve mfKTrans(iSizeArr)
    End Sub
    ''' <summary>
    ''' Titles data-table column iProp. Poisson's ratio (iProp 5) is set after the unit branches
    ''' since it has no unit. Formulations 1 and 4 get widths of 900, 1000 or 1100; the others
    ''' always get 1100.
    ''' </summary>
    Private Function GetMtlGridStrs(ByVal iProp As Short, ByRef iColSize As Short) As String
        Dim sTitle As String
        sTitle = ""
        If gclsFracTab.iFRACUnits = 0 Then 'metric
            If (iProp = MNAME) Then
                sTitle = "YS[MPa]"
            ElseIf iProp = YS Then
                sTitle = "UTS[MPa]"
            ElseIf iProp = UTS Then
                sTitle = "CTOD[mm]"
            ElseIf iProp = CTOD Then
                sTitle = "Young's Modulus[MPa]"
            ElseIf iProp = POISSON Then
                sTitle = "CVNArea[mm^2]"
            ElseIf iProp = CVNA Then
                sTitle = "CVN[J]"
            End If
        Else
            If (iProp = MNAME) Then
                sTitle = "YS[psi]"
            ElseIf iProp = YS Then
                sTitle = "UTS[psi]"
            ElseIf iProp = UTS Then
                sTitle = "CTOD[in]"
            ElseIf iProp = CTOD Then
                sTitle = "Young's Modulus[psi]"
            ElseIf iProp = POISSON Then
                sTitle = "CVNArea[in^2]"
            ElseIf iProp = CVNA Then
                sTitle = "CVN[ft-lb]"
            End If
        End If
        If iProp = E Then
            sTitle = "Poisson's Ratio"
        End If

        'set column widths for this header
        If giFracForm = 1 Or giFracForm = 4 Then
            If iProp = MNAME Or iProp = YS Then
                iColSize = 900
            ElseIf iProp = UTS Then
                iColSize = 1000
            Else
                iColSize = 1100
            End If
        Else
            iColSize = 1100
        End If

        GetMtlGridStrs = sTitle

    End Function
    Private Sub ReadMatFilePre412()
        'Purpose: Read the previous version file that contains 10 columns of materials data
        'Inputs:  
        'Outputs: miNumMats and very many materials variables
        Dim sFilename As String
        Dim iFNum As Short
        Dim sStName As String
        Dim sUnits As String
        Dim sStrainFile As String
        Dim sStrainFUnit As String
        Dim fYS As Single 'yield strength
        Dim fC As Single 'Paris coefficient
        Dim f_m As Single 'Paris m exp
        Dim fUTS As Single 'ultimate tensile str
        Dim fCTOD As Single 'crit crack tip opening displacement
        Dim f_E_YM As Single 'Young's modulus
        Dim fv As Single 'Poisson's ratio
        Dim fCVNA As Single 'Charpy impact area , upper shelf is 1/2(E+UTS) NG-18
        'fCVN equation 8.22a states NG-18 uses 2/3CVN
        Dim fCVNtemp As Single 'CVN value from table for use of NG on materials < 2.5 in. thick
        Dim fCalYs As Single
        Dim fCalUTS As Single

        sStrainFUnit = "" : sStrainFile = "" : sUnits = ""
        Try
            iFNum = CShort(FreeFile()) 'Get first available file number
            sFilename = My.Application.Info.DirectoryPath & "\Materials.mtl"
            FileOpen(iFNum, sFilename, OpenMode.Input) 'Open sequential file
            ' Reads the header fields and, for a 10-field file, the first material's name into
            ' sUnits.
            mbStrainDat = StressFileExists(iFNum, sUnits) 'put in the units in the test phase
            miNumMats = 0 'start the number of materials at row 1

            Do While Not EOF(iFNum) 'Loop until end of file.
                miNumMats = CShort(miNumMats + 1)

                Call RedimMtlArrs(miNumMats)
                If mbStrainDat = False And miNumMats = 1 Then 'file did not have strain column
                    ' StressFileExists already consumed this row's name, so it comes from sUnits
                    ' and only the nine numbers are read.
                    sStName = sUnits
                    fCalYs = 0
                    fCalUTS = 0
                    sStrainFile = "No File"
                    sStrainFUnit = "N/A"
                    Input(iFNum, fYS) 'Get data
                    Input(iFNum, fC) 'pull the C value
                    Input(iFNum, f_m) ' pull the Paris m exponent
                    Input(iFNum, fUTS) 'Get data
                    Input(iFNum, fCTOD) 'Get data
                    Input(iFNum, f_E_YM) 'Get data
                    Input(iFNum, fv) 'Get data
                    Input(iFNum, fCVNA) 'Get data
                    Input(iFNum, fCVNtemp) 'Get data
                ElseIf mbStrainDat = False And miNumMats > 1 Then 'file did not have strain column

                    sStrainFile = "No File"
                    sStrainFUnit = "N/A"
                    fCalYs = 0
                    fCalUTS = 0

                    Input(iFNum, sStName) 'Get data
                    Input(iFNum, fYS) 'Get data
                    Input(iFNum, fC) 'Get data
                    Input(iFNum, f_m) ' pull mat Paris m exp
                    Input(iFNum, fUTS) 'Get data
                    Input(iFNum, fCTOD) 'Get data
                    Input(iFNum, f_E_YM) 'Get data
                    Input(iFNum, fv) 'Get data
                    Input(iFNum, fCVNA) 'Get data
                    Input(iFNum, fCVNtemp) 'Get data
                ElseIf mbStrainDat Then 'file has strain column
                    Input(iFNum, sStName) 'Get data
                    Input(iFNum, fYS) 'Get data
                    Input(iFNum, fC) 'Get data
                    Input(iFNum, f_m) ' pull mat values on 2nd line
                    Input(iFNum, fUTS) 'Get data
                    Input(iFNum, fCTOD) 'Get data
                    Input(iFNum, f_E_YM) 'Get data
                    Input(iFNum, fv) 'Get data
                    Input(iFNum, fCVNA) 'Get data
                    Input(iFNum, fCVNtemp) 'Get data
                    Input(iFNum, sStrainFile)
                    Input(iFNum, fCalYs)
                    Input(iFNum, fCalUTS)
                    Input(iFNum, sStrainFUnit)

                End If

                If miNumMats > 4 Then 'custom material added by user
                    ms_alMtlName.Add(sStName)
                    ' Formulations 1 and 4 show the strain-derived YS and UTS in the grid; the others
                    ' show the entered ones.
                    If giFracForm = 1 Or giFracForm = 4 Then
                        mf_alYS.Add(fCalYs)
                        mf_alUTS.Add(fCalUTS)
                    Else
                        mf_alYS.Add(fYS)
                        mf_alUTS.Add(fUTS)
                    End If

                    mf_alCTOD.Add(fCTOD)
                    mf_alE_YM.Add(f_E_YM)
                    mf_alPoisson.Add(fv)
                    mf_alCVNa.Add(fCVNA)
                    mf_alCVN.Add(fCVNtemp)
                End If

                'store separale items for the strain Case
                msStrainFile(miNumMats) = sStrainFile
                msStrainFUnit(miNumMats) = sStrainFUnit
                ' The array above took the full path before this call strips it, so the saved file
                ' keeps the path while the list and grid show only the file name.
                Call ParseStrainFile(sStrainFile)
                'Name needs to be saved to the file so he doesnt have to reselect each time he runs the program.
                If miNumMats > 4 Then 'custom material added by user
                    ms_alStrainFile.Add(sStrainFile)
                    ms_alStrainUnits.Add(sStrainFUnit)

                    If gclsFracTab.iFRACUnits = 1 Then 'imperial
                        Call ConvertMtlsToIMP(CShort(miNumMats - 1))
                    End If
                End If
                msName(miNumMats) = sStName
                ' This layout has no C2, m2 or K transition, so those array entries stay 0 here.
                mf_YS(miNumMats) = fYS
                mf_cParis(miNumMats) = fC
                mf_mExp(miNumMats) = f_m
                mfUTS(miNumMats) = fUTS
                mfCTOD(miNumMats) = fCTOD
                mfYoungMod(miNumMats) = f_E_YM
                mfPoisson(miNumMats) = fv
                mfCVNAreamat(miNumMats) = fCVNA
                mfCVNmat(miNumMats) = fCVNtemp
                mfCalcYS(miNumMats) = fCalYs
                mfCalcUTS(miNumMats) = fCalUTS
            Loop
            mlOldRows = miNumMats
            FileClose(iFNum)
            mbFileLoad = True
        Catch ex As Exception
            ' On a read error, all lists and arrays are reset to the four defaults, which drops
            ' partly read rows.
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)


            FileClose(iFNum)
            'default to loading previouly saved file
            Call ReadDefaultVals()

        End Try
    End Sub
    Private Function StressFileExists(ByRef iFNum As Short, ByRef sStr As String) As Boolean
        'Purpose: Untangle header names that say file saved in text mode
        'Inputs:  iFNum file number, sStr a string of text
        'Outputs: StressFileExists says the file is there
        Dim iCnt As Short 'line counter
        Const iTXTLN As Short = 11 'line of text
        Const iFILELN As Short = 14 'line where files exist

        For iCnt = 1 To iFILELN
            If iCnt <> iTXTLN Then 'not the text mode line
                Input(iFNum, sStr)
            Else
                Input(iFNum, sStr)
                ' In a 10-field file, field 11 is the first material's name, since fields 1-10 are
                ' the header. In a 14-field file it is the "Stress-Strain File" heading. Finding
                ' X52 means there are no strain columns, and the loop stops with that name left in
                ' sStr. Any other text reads all 14 header fields.
                If LCase(Trim(sStr)) <> "x52" Then 'its a material file
                    StressFileExists = True 'an strain name exists
                Else
                    StressFileExists = False
                    Exit For
                End If
            End If
        Next iCnt
    End Function
    Private Sub ParseStrainFile(ByRef sStrainFile As String)
        'peel of the front umtil you get the slash just before the file name
        If LCase(Trim(sStrainFile)) <> "no file" Then
            Dim iLength As Integer
            Dim iPos As Integer
            iLength = Len(sStrainFile)
            ' InStrRev returns 0 when there is no backslash, so the whole name is kept.
            ' "dir\run1.csv" becomes "run1.csv", and "No File" in any case is left as is.
            iPos = InStrRev(sStrainFile, "\")
            sStrainFile = sStrainFile.Substring((iPos)) 'get the next backslash in from the back
        End If
    End Sub
    Private Sub ConvertMtlsToIMP(ByVal iCur As Short)

        ' iCur is a 0-based list index; the entry is converted from SI to display units.
        mf_alYS(iCur) *= MPA_PSI
        mf_alUTS(iCur) *= MPA_PSI
        mf_alCTOD(iCur) *= MM_IN
        mf_alE_YM(iCur) *= MPA_PSI
        mf_alCVNa(iCur) *= MM2_IN2
        mf_alCVN(iCur) *= J_FLB
    End Sub
    Private Sub ReadMatFile412()
        'Purpose: Read in materials
        'Inputs:  
        'Outputs: miNumMats and very many materials variables
        Dim sFilename As String
        Dim iFNum As Short
        Dim iCols As Short
        Dim sStName As String
        Dim sStrainFile As String
        Dim sStrainFUnit As String
        Const sTEMPFILENAME As String = "No File"
        Const sTEMPFILEUNITS As String = "N/A"
        Dim fYs As Single
        Dim fC As Single
        Dim f_m As Single
        Dim fUTS As Single
        Dim fCTOD As Single
        Dim fE As Single
        Dim fPoisson As Single
        Dim fCVNA As Single
        Dim fCVN As Single
        Dim fCalYs As Single
        Dim fCalUTS As Single
        Dim fC2 As Single
        Dim fm2 As Single
        Dim KTrans As Single

        sStrainFile = "" : sStrainFUnit = ""

        Try
            iFNum = CShort(FreeFile()) 'Get first available file number
            sFilename = My.Application.Info.DirectoryPath & "\Materials.mtl"
            FileOpen(iFNum, sFilename, OpenMode.Input) 'Open sequential file
            iCols = GetNumCols(iFNum)
            miNumMats = 0
            Do While Not EOF(iFNum) 'Loop until end of file.
                miNumMats = CShort(miNumMats + 1)

                Call RedimMtlArrs(miNumMats)
                If iCols = 10 Then
                    'file does not have strain file names or units
                    Input(iFNum, sStName) 'Get data
                    Input(iFNum, fYs)
                    Input(iFNum, fC) 'pull in C value
                    Input(iFNum, f_m) 'pull in m exp
                    Input(iFNum, fUTS)
                    Input(iFNum, fCTOD)
                    Input(iFNum, fE)
                    Input(iFNum, fPoisson)
                    Input(iFNum, fCVNA)
                    Input(iFNum, fCVN)
                ElseIf iCols = 14 Then 'file doesnt have K transition or C2 & m2 values
                    Input(iFNum, sStName) 'Get data
                    Input(iFNum, fYs)
                    Input(iFNum, fC) 'pull in C value
                    Input(iFNum, f_m) 'pull in m exp
                    Input(iFNum, fUTS)
                    Input(iFNum, fCTOD)
                    Input(iFNum, fE)
                    Input(iFNum, fPoisson)
                    Input(iFNum, fCVNA)
                    Input(iFNum, fCVN)
                    Input(iFNum, sStrainFile)
                    Input(iFNum, fCalYs)
                    Input(iFNum, fCalUTS)
                    Input(iFNum, sStrainFUnit)
                Else
                    Input(iFNum, sStName) 'Get data
                    Input(iFNum, fYs)
                    Input(iFNum, fC) 'pull in C value
                    Input(iFNum, f_m) 'pull in m exp
                    Input(iFNum, fUTS)
                    Input(iFNum, fCTOD)
                    Input(iFNum, fE)
                    Input(iFNum, fPoisson)
                    Input(iFNum, fCVNA)
                    Input(iFNum, fCVN)
                    Input(iFNum, sStrainFile)
                    Input(iFNum, fCalYs)
                    Input(iFNum, fCalUTS)
                    Input(iFNum, sStrainFUnit)
                    Input(iFNum, fC2)
                    Input(iFNum, fm2)
                    Input(iFNum, KTrans)
                End If
                If iCols < 14 Then
                    fCalYs = 0
                    fCalUTS = 0
                    sStrainFile = sTEMPFILENAME
                    sStrainFUnit = sTEMPFILEUNITS
                End If
                ' Without separate second-curve values, C2 and m2 copy C and m, so both sides of
                ' the 1900 transition use one Paris curve.
                If iCols < 17 Then
                    fC2 = fC
                    fm2 = f_m
                    KTrans = 1900 'default value
                End If


                ' The four built-in rows were already put into the lists by ReadDefaultVals, so
                ' only rows after the fourth are appended here. Grid rows 1-4 show the defaults
                ' while the arrays keep the file's values for them.
                If miNumMats > 4 Then 'custom material added by user
                    ms_alMtlName.Add(sStName)
                    If giFracForm = 1 Or giFracForm = 4 Then
                        mf_alYS.Add(fCalYs)
                        mf_alUTS.Add(fCalUTS)
                    Else
                        mf_alYS.Add(fYs)
                        mf_alUTS.Add(fUTS)
                    End If

                    mf_alCTOD.Add(fCTOD)
                    mf_alE_YM.Add(fE)
                    mf_alPoisson.Add(fPoisson)
                    mf_alCVNa.Add(fCVNA)
                    mf_alCVN.Add(fCVN)
                End If
                'store separate items for the strain Case
                msStrainFile(miNumMats) = sStrainFile
                msStrainFUnit(miNumMats) = sStrainFUnit
                If miNumMats > 4 Then 'custom material added by user
                    ms_alStrainFile.Add(sStrainFile)
                    ms_alStrainUnits.Add(sStrainFUnit)
                    If gclsFracTab.iFRACUnits = 1 Then 'imperial
                        ' After the append the list count equals miNumMats, so index miNumMats - 1
                        ' is the row just added.
                        Call ConvertMtlsToIMP(CShort(miNumMats - 1))
                    End If
                End If

                msName(miNumMats) = sStName
                mf_YS(miNumMats) = fYs
                mf_cParis(miNumMats) = fC
                mf_mExp(miNumMats) = f_m
                mfUTS(miNumMats) = fUTS
                mfCTOD(miNumMats) = fCTOD
                mfYoungMod(miNumMats) = fE
                mfPoisson(miNumMats) = fPoisson
                mfCVNAreamat(miNumMats) = fCVNA
                mfCVNmat(miNumMats) = fCVN
                mfCalcYS(miNumMats) = fCalYs
                mfCalcUTS(miNumMats) = fCalUTS
                mf_c2(miNumMats) = fC2
                mf_m2(miNumMats) = fm2
                mfKTrans(miNumMats) = KTrans
            Loop
            mlOldRows = miNumMats
            mbFileLoad = True
        Catch ex As Exception
            ' On a read error, all lists and arrays are reset to the four defaults, which drops
            ' partly read rows.
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'default to loading previouly saved file
            Call ReadDefaultVals()
        Finally
            FileClose(iFNum)
        End Try

    End Sub
    Private Function GetNumCols(ByRef iFNum As Short) As Short
        Dim sStr As String

        'Purpose: Count the number of columns
        'Inputs:  iFNum file number
        'Outputs: GetNumCols the number of columns
        sStr = LineInput(iFNum)
        ' "c2" is tested before "stress" because the 17-field header also contains "Stress".
        If InStr(1, LCase(sStr), "c2") Then
            GetNumCols = 17
        ElseIf InStr(1, LCase(sStr), "stress") Then
            GetNumCols = 14
        Else
            GetNumCols = 10
        End If
    End Function
    Private Sub PopulateGrid()
        'Purpose: Populate the grid of materials with data
        'Inputs: RG materials
        'Outputs: grid of material data
        Dim iCur As Short 'current row
        Dim fYS As Single
        Dim fUTS As Single
        Dim fCTOD As Single
        Dim fYoungMod As Single
        Dim fPoisson As Single
        Dim fCVNAreamat As Single
        Dim fCVNmat As Single
        Dim sYS As String
        Dim sUTS As String
        Dim sCTOD As String
        Dim sYoungMod As String
        Dim sPoisson As String
        Dim sCVNAreamat As String
        Dim sCVNmat As String

        Dim iNum As Integer
        For iNum = 0 To miNumMats - 1 Step 1
            'populate rows that already have data in them
            iCur = CShort(iNum + 1)
            ' YS and UTS show as whole numbers and CTOD to six places. E shows as e.g. "2.07E+05"
            ' for 207000, Poisson and CVN Area to two places, and CVN to one. CheckAllMats
            ' compares cells against these same formats.
            fYS = CType(mf_alYS.Item(iCur - 1), Single)
            Dim dRounded As Double = Math.Round(fYS)
            sYS = dRounded.ToString
            fUTS = CType(mf_alUTS.Item(iCur - 1), Single)
            dRounded = Math.Round(fUTS)
            sUTS = dRounded.ToString
            fCTOD = CType(mf_alCTOD.Item(iCur - 1), Single)
            dRounded = Math.Round(fCTOD, 6)
            sCTOD = dRounded.ToString
            fYoungMod = CType(mf_alE_YM.Item(iCur - 1), Single)
            sYoungMod = fYoungMod.ToString("0.00E+00")
            fPoisson = CType(mf_alPoisson.Item(iCur - 1), Single)
            dRounded = Math.Round(fPoisson, 2)
            sPoisson = dRounded.ToString
            fCVNAreamat = CType(mf_alCVNa.Item(iCur - 1), Single)
            dRounded = Math.Round(fCVNAreamat, 2)
            sCVNAreamat = dRounded.ToString
            fCVNmat = CType(mf_alCVN.Item(iCur - 1), Single)
            dRounded = Math.Round(fCVNmat, 1)
            sCVNmat = dRounded.ToString
            If giFracForm = 1 Or giFracForm = 4 Then 'Natural Gas
                ' Formulations 1 and 4 have the two strain columns added in Load, so their rows
                ' carry ten values; the rest carry eight.
                m_dtDataTable.Rows.Add(ms_alMtlName.Item(iCur - 1), sYS, sUTS, sCTOD, sYoungMod, sPoisson, sCVNAreamat, sCVNmat, ms_alStrainFile.Item(iCur - 1), ms_alStrainUnits.Item(iCur - 1))
            Else 'not natural gas
                m_dtDataTable.Rows.Add(ms_alMtlName.Item(iCur - 1), sYS, sUTS, sCTOD, sYoungMod, sPoisson, sCVNAreamat, sCVNmat)
            End If
        Next

        grdMtls.DataSource = m_dtDataTable

    End Sub
    Private Sub cmdAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddNew.Click
        'Purpose: Allow addtion of new material
        'Inputs:
        'Outputs: grid of material data

        miNumMats = CShort(miNumMats + 1)
        ms_alMtlName.Add("New")
        ' YS and UTS start at 0, so the row fails validation and the save check until they are
        ' filled.
        mf_alYS.Add(0) 'default value
        mf_alUTS.Add(0) 'default value
        ' Only the strain arrays grow here; the rest are resized in SaveFracMtls before rows are
        ' read back.
        ReDim Preserve msStrainFile(miNumMats)
        ReDim Preserve msStrainFUnit(miNumMats)
        If gclsFracTab.iFRACUnits = 0 Then 'metric
            mf_alCTOD.Add(0.1)
            mf_alE_YM.Add(207000)
            mf_alCVNa.Add(80)
            mf_alCVN.Add(27)
        Else
            ' The imperial defaults are the metric ones in display units: 0.1 mm as 0.004 in,
            ' 207000 MPa as 3.00E+07 psi, 80 mm^2 as 0.124 in^2 and 27 J as 19.9 ft-lb.
            mf_alCTOD.Add(0.004)
            mf_alE_YM.Add(30000000.0)
            mf_alCVNa.Add(0.124)
            mf_alCVN.Add(19.9)
        End If

        mf_alPoisson.Add(0.3)
        ms_alStrainFile.Add("No File")
        ms_alStrainUnits.Add("N/A")

        If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then 'these formulations do not require the strain file parsing
            msStrainFile(miNumMats) = "No File"
            msStrainFUnit(miNumMats) = "N/A"
        End If
        If giFracForm = 1 Or giFracForm = 4 Then 'natural gas
            If gclsFracTab.iFRACUnits = 0 Then 'metric
                m_dtDataTable.Rows.Add("New", "0", "0", "0.1", "207000", "0.3", "80", "27", "No File", "N/A")
            Else 'imperial
                m_dtDataTable.Rows.Add("New", "0", "0", "0.004", "3.00E+07", "0.3", "0.124", "19.9", "No File", "N/A")
            End If
        Else 'not natural gas
            If gclsFracTab.iFRACUnits = 0 Then 'metric
                m_dtDataTable.Rows.Add("New", "0", "0", "0.1", "207000", "0.3", "80", "27")
            Else 'imperial
                m_dtDataTable.Rows.Add("New", "0", "0", "0.004", "3.00E+07", "0.3", "0.124", "19.9")
            End If
        End If

        ' Grid row 0 is the header, so row miNumMats is the new line.
        grdMtls.Row = miNumMats
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        'Purpose: Handle cancel button Click event
        'Inputs: 
        'Outputs: Previous form
        Me.Close()
    End Sub
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
        'Purpose: Allow deletion of user-added materials.
        Dim lRow As Integer
        lRow = grdMtls.Row
        ' The four built-in rows cannot be deleted. The DataTable index is the grid row less one.
        If lRow > 4 Then
            m_dtDataTable.Rows.RemoveAt(lRow - 1)
            ms_alMtlName.RemoveAt(lRow - 1)
            mf_alYS.RemoveAt(lRow - 1)
            mf_alUTS.RemoveAt(lRow - 1)
            mf_alCTOD.RemoveAt(lRow - 1)
            mf_alE_YM.RemoveAt(lRow - 1)
            mf_alCVNa.RemoveAt(lRow - 1)
            mf_alCVN.RemoveAt(lRow - 1)
            mf_alPoisson.RemoveAt(lRow - 1)
            ms_alStrainFile.RemoveAt(lRow - 1)
            ms_alStrainUnits.RemoveAt(lRow - 1)

            ' The arrays are not shrunk here; SaveFracMtls resizes them to the grid's row count.
            miNumMats = CShort(miNumMats - 1)
        End If
    End Sub
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        'Open HTML help file
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\frac_materials.htm")
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        'Purpose: Click OK, changes the actual material values and returns to the original form
        'Inputs: Temp global material values
        'Outputs: Actual global material values 

        Dim bContinue As Boolean

        ' Check79102B may replace YS and UTS with file values, so it must precede SetRunVals.
        ' SetMinYS_UTS reads what SetRunVals set. Any False leaves the window open.
        bContinue = True
        bContinue = GetVals() 'get the grid values on exit?
        ' If GetVals returned False, CheckVals shows no message, since each of its checks first
        ' requires bContinue to be True.
        Call CheckVals(bContinue) 'make sure the values at least are valid numbers

        If bContinue = True And (giFracForm = 1 Or giFracForm = 4) Then
            'Natural gas pipelines should read in the pipe info as a save window
            'which can be skipped 
            bContinue = Check79102B() 'file exists for NG strain analysis
        End If

        If bContinue = True Then
            Call SetRunVals()
            Call SetMinYS_UTS()
            bContinue = SaveFracMtls() 'save materials if necessary
        End If
        If bContinue Then
            Call SetGlobFrm()
            Me.Close() 'passed validation, close the window
        End If

    End Sub
    Private Function GetVals() As Boolean
        'Purpose: Read the chosen material's values from the grid
        'Inputs: Grid values
        'Outputs: Variable values for materials

        Dim iCur As Integer 'clicked row
        Dim bGoodVal As Boolean 'make sure the values are numbers
        Dim sScratch As String 'temp string
        mbSaveChangedMtl = False
        GetVals = True
        grdMtls.Update()
        iCur = grdMtls.Row 'row of mouse click
        If gclsFracTab.miMtl = 1 Then
            ' Stored so SetFrmCntrls selects the same row next time; the weld material keeps its
            ' own index.
            gclsFracTab.iChosenMtl = CShort(grdMtls.Row) 'row of mouse click
        Else
            gclsFracTab.iChosenMtlWM = CShort(grdMtls.Row) 'row of mouse click
        End If
        msTempMat = grdMtls.Rows(iCur)(0)
        sScratch = grdMtls.Rows(iCur)(1)
        bGoodVal = IsNumeric(sScratch)
        ' An empty, zero or non-numeric YS is stored as 0 without failing here; CheckVals then
        ' rejects it against the lower limit.
        If sScratch = "" Or sScratch = "0" Or Not bGoodVal Then
            mfTempYS = 0
        Else
            mfTempYS = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows(iCur)(2)
        bGoodVal = IsNumeric(sScratch)
        If sScratch = "" Or sScratch = "0" Or Not bGoodVal Then
            mfTempUTS = 0
        Else
            mfTempUTS = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows(iCur)(3)
        bGoodVal = IsNumeric(sScratch)
        If sScratch = "" Or Not bGoodVal Then
            mdTempCTOD = 0
            GetVals = False
        Else
            mdTempCTOD = CSng(sScratch)
        End If
        ' E, CVN Area and CVN go into gclsFracTab before validation, so they keep the grid text
        ' even when OK is rejected.
        sScratch = grdMtls.Rows(iCur)(4)
        bGoodVal = IsNumeric(sScratch)
        If sScratch = "" Or Not bGoodVal Then
            gclsFracTab.fNG18YoungMod = 0
            GetVals = False
        Else
            gclsFracTab.fNG18YoungMod = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows(iCur)(5)
        bGoodVal = IsNumeric(sScratch)
        If sScratch = "" Or Not bGoodVal Then
            mfTempPoisson = 0
            GetVals = False
        Else
            mfTempPoisson = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows(iCur)(6)
        bGoodVal = IsNumeric(sScratch)
        If sScratch = "" Or Not bGoodVal Then
            gclsFracTab.fNG18CVNArea = 0
            GetVals = False
        Else
            gclsFracTab.fNG18CVNArea = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows(iCur)(7)
        bGoodVal = IsNumeric(sScratch)
        If sScratch = "" Or Not bGoodVal Then
            gclsFracTab.fNG18CVN = 0
            GetVals = False
        Else
            gclsFracTab.fNG18CVN = CSng(sScratch)
        End If
        If giFracForm = 1 Or giFracForm = 4 Then
            ' For formulations 1 and 4 the file named in column 8 is what Check79102B looks for.
            msStressStrainFile = grdMtls.Rows(iCur)(8)
        End If

    End Function
    Private Sub CheckVals(ByRef bContinue As Boolean)
        'Purpose: Validate the chosen material values
        'Inputs: Grid values
        'Outputs: Variable values for materials
        Dim dMtlLmts(,) As Double
        ReDim dMtlLmts(2, 7)
        Call GetMtlLmts(dMtlLmts, gclsFracTab.iFRACUnits)
        Dim sErrMsg As String

        ' In the limits array, row 1 is the lower bound and row 2 the upper. Checks stop at the
        ' first failure, so one message is shown at a time.
        If bContinue = True And (msTempMat = "" Or mfTempYS < dMtlLmts(1, YS) Or mfTempUTS < dMtlLmts(1, UTS)) Then
            If msTempMat = "" Then
                bContinue = MtlErrorMsg("Please enter a valid a Material name!")
            ElseIf mfTempYS < dMtlLmts(1, YS) Then
                bContinue = MtlErrorMsg("Please enter valid data for Yield Strength, YS!")
            ElseIf mfTempUTS < dMtlLmts(1, UTS) Then
                bContinue = MtlErrorMsg("Please enter valid data for Ultimate Tensile Strength, UTS!")
            End If
        End If
        If bContinue = True Then
            ' Equal YS and UTS pass.
            If mfTempUTS < mfTempYS Then
                bContinue = MtlErrorMsg("UTS must be greater than YS! Please reenter a value.")
            End If
        End If
        If bContinue = True Then
            ' Bounds are inclusive: a value equal to either limit passes.
            If mdTempCTOD < dMtlLmts(1, CTOD) Or mdTempCTOD > dMtlLmts(2, CTOD) Then
                sErrMsg = "CTOD must be greater than " & dMtlLmts(1, CTOD) & " and less than " & dMtlLmts(2, CTOD) & "! Please reenter a value."
                bContinue = MtlErrorMsg(sErrMsg)
            End If
        End If
        If bContinue = True Then
            If gclsFracTab.fNG18YoungMod < dMtlLmts(1, E) Or gclsFracTab.fNG18YoungMod > dMtlLmts(2, E) Then
                sErrMsg = "Young's Modulus must be greater than " & dMtlLmts(1, E) & " and less than " & dMtlLmts(2, E) & "! Please reenter a value."
                bContinue = MtlErrorMsg(sErrMsg)
            End If
        End If
        If bContinue = True Then
            ' 0 is rejected and 1 is accepted.
            If mfTempPoisson <= 0 Or mfTempPoisson > 1 Then
                sErrMsg = "Poisson's Ratio must be greater than 0 and less than 1! Please reenter a value."
                bContinue = MtlErrorMsg(sErrMsg)
            End If
        End If
        ' The limit table has the columns of GetMtlLmts (6 CVN area, 7 CVN), one below these
        ' constants.
        If bContinue = True Then
            If gclsFracTab.fNG18CVNArea < dMtlLmts(1, CVNA - 1) Or gclsFracTab.fNG18CVNArea > dMtlLmts(2, CVNA - 1) Then
                sErrMsg = "CVN Area must be greater than " & dMtlLmts(1, CVNA - 1) & " and less than " & dMtlLmts(2, CVNA - 1) & "! Please reenter a value."
                bContinue = MtlErrorMsg(sErrMsg)
            End If
        End If
        If bContinue = True Then
            If gclsFracTab.fNG18CVN < dMtlLmts(1, CVN - 1) Or gclsFracTab.fNG18CVN > dMtlLmts(2, CVN - 1) Then
                sErrMsg = "CVN must be greater than " & dMtlLmts(1, CVN - 1) & " and less than " & dMtlLmts(2, CVN - 1) & "! Please reenter a value."
                bContinue = MtlErrorMsg(sErrMsg)
            End If
        End If
    End Sub
    Private Function MtlErrorMsg(ByVal sMsgStr As String) As Boolean
        'Purpose: Shows the error message(s) and sets bContinue to false
        MessageBox.Show(sMsgStr, "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Always False, so callers assign it to bContinue to stop the remaining checks.
        MtlErrorMsg = False
    End Function
    Private Function Check79102B() As Boolean
        'Purpose: Get BSI stress data points  ; be sure to convert
        'joul (kJul) into ft-lbs (FLB) if being used with Bs Calc
        'if the file exists. Make sure the data is transfered to the
        'dynamic variables like filename before strain calcs

        'check for file existence, set to default is not found

        If My.Computer.FileSystem.FileExists(msStressStrainFile) = True Then
            Check79102B = True
        Else 'file name changed 
            MsgBox("The Stress-Strain filename selected cannot be found. Please re-select the file.", MsgBoxStyle.Exclamation)
            CMDStrainDataCode()

            If My.Computer.FileSystem.FileExists(msStressStrainFile) = True Then
                ' The re-selected path differs from the stored one, so the table is flagged for
                ' saving.
                mbSaveChangedMtl = True
                Check79102B = True
            End If
        End If

        'if the file exists and you have added a new material
        If Check79102B Then 'successfully retrieved file name

            ' Reads yield and tensile values from the file for comparison with the grid's.
            Dim oCls79102 As clsCalcBS79102B = New clsCalcBS79102B
            oCls79102.GetStrainMtls(msStressStrainFile, mfStrainYs, mfStrainUTS, gclsFracTab.fNG18YoungMod, mlUTScnt, mfTStress, mfTStrain)
            oCls79102.Dispose()
            oCls79102 = Nothing

            ' The tolerance is 1%: a grid YS of 483 against a file YS of 490 gives |1 - 490/483| ≈
            ' 0.0145, which prompts.
            If Math.Abs(1 - (Math.Abs(mfStrainYs / mfTempYS))) > 0.01 Then
                Check79102B = False
            End If
            ' UTS is compared only if YS passed; the single prompt shows both pairs.
            If Check79102B AndAlso Math.Abs(1 - (Math.Abs(mfStrainUTS / mfTempUTS))) > 0.01 Then
                Check79102B = False
            End If
            If Check79102B = False Then
                Dim iYesNo As Short
                iYesNo = MsgBox("The stress-strain data file is showing a discrepency in yield and tensile strength values relative to the previous analysis. " _
                & vbCrLf & "Old Yield =    " & mfTempYS & "        vs    New Yield =      " & mfStrainYs _
                & vbCrLf & "Old Tensile = " & mfTempUTS & "       vs    New Tensile =   " & mfStrainUTS _
                & vbCr & vbCrLf & "Would you like to proceed with the newly calculated values? Click 'No' to select a different data file.", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, MsgBoxStyle))
                ' Yes adopts the file's values; No leaves the result False so the window stays
                ' open for another file.
                If iYesNo = MsgBoxResult.Yes Then
                    mfTempYS = mfStrainYs
                    mfTempUTS = mfStrainUTS
                    Check79102B = True
                End If
            End If
        End If

    End Function
   
    Private Sub cmdStrainData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStrainData.Click
        Call CMDStrainDataCode()
    End Sub
    ''' <summary>
    ''' Also used by Check79102B to re-pick a missing file; it always acts on the selected grid row.
    ''' </summary>
    Private Sub CMDStrainDataCode()
        Dim iCur As Short 'current material number
        Dim fYoungMod As Single
        iCur = CShort(grdMtls.Row)
        ' A cancelled dialog returns "" and the row is left unchanged.
        msStressStrainFile = GetStrainFile()

        If msStressStrainFile <> "" Then

            ' Young's modulus is taken from this row's grid text.
            fYoungMod = CType(grdMtls.Rows.Item(iCur).Item(4), Single)
            Dim oCls79102 As clsCalcBS79102B = New clsCalcBS79102B
            oCls79102.GetStrainMtls(msStressStrainFile, mfStrainYs, mfStrainUTS, fYoungMod, mlUTScnt, mfTStress, mfTStrain)
            oCls79102.Dispose()
            oCls79102 = Nothing
            ' Unlike the pre-4.12 file load, the full path is kept in the list and shown in the
            ' grid.
            ms_alStrainFile.Item(iCur - 1) = msStressStrainFile
            ' Columns 8 and 9 exist only in formulations 1 and 4, which add them in Load.
            grdMtls.Rows.Item(iCur).Item(8) = msStressStrainFile
            ' Rounded to whole numbers to match how PopulateGrid shows YS and UTS.
            mf_alYS.Item(iCur - 1) = Math.Round(mfStrainYs)
            grdMtls.Rows.Item(iCur).Item(1) = mf_alYS.Item(iCur - 1)
            mf_alUTS.Item(iCur - 1) = Math.Round(mfStrainUTS)
            grdMtls.Rows.Item(iCur).Item(2) = mf_alUTS.Item(iCur - 1)


            ' Records the unit system in use when the file was read.
            If gclsFracTab.iFRACUnits = 0 Then 'metric
                ms_alStrainUnits.Item(iCur - 1) = "Metric"
            Else
                ms_alStrainUnits.Item(iCur - 1) = "IMP"
            End If
            grdMtls.Rows.Item(iCur).Item(9) = ms_alStrainUnits.Item(iCur - 1)

            msStrainFile(iCur) = msStressStrainFile
            grdMtls.Refresh()
        End If

    End Sub
    Private Function GetStrainFile() As String
        'Purpose: Use open file window to get the file string
        Dim dlg As New OpenFileDialog
        Dim Result As DialogResult
        GetStrainFile = ""

        Try
            dlg.CheckFileExists = True
            dlg.Filter = "Stress-Strain File (*.csv)|*.csv"
            ' Drops the last four characters of the last file path, e.g. "run.abc" becomes "run".
            ' A path shorter than four characters throws, which ends in the error message with an
            ' empty result.
            dlg.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
            Result = dlg.ShowDialog ' open the file dialog to the current directory on default
            If Result = System.Windows.Forms.DialogResult.Cancel Then Exit Function
            GetStrainFile = dlg.FileName
        Catch ex As Exception
            MessageBox.Show("Error in Stress-Strain file load.", "Error in Stress-Strain File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
   
    Private Sub SetRunVals()
        With gclsFracTab
            ' miMtl = 1 sets the base material. Any other value sets the weld material, which
            ' takes only name, YS, UTS and CTOD.
            If .miMtl = 1 Then
                .sMtlName = msTempMat
                .fYs = mfTempYS
                .fUTS = mfTempUTS
                .dCTOD = Math.Round(mdTempCTOD, 6)
                .fYoungMod = .fNG18YoungMod
                .fPoisson = mfTempPoisson
                .fCVNArea = .fNG18CVNArea
                .fCVN = .fNG18CVN
                If giFracForm = 1 Or giFracForm = 4 Or giFracForm = 5 Then 'NG Pipeline or Piping Flaw
                    .sStressStrainFile = msStressStrainFile
                    .lUTSCnt = mlUTScnt
                    .mfTStress = mfTStress
                    .mfTStrain = mfTStrain
                    ' For a far side flaw the weld takes the base material's name, YS, UTS and
                    ' CTOD.
                    If .iFlawLocation > 1 Then 'far side flaw
                        .sMtlNameWM = .sMtlName
                        .fYsWM = .fYs
                        .fUTSWM = .fUTS
                        .dCTODWM = .dCTOD
                    End If
                End If
            Else 'weld material
                .sMtlNameWM = msTempMat
                .fYsWM = mfTempYS
                .fUTSWM = mfTempUTS
                .dCTODWM = mdTempCTOD
            End If

            ' The PSF_Orig values keep the unscaled YS and CTOD of both base and weld.
            .fPSF_OrigYS = .fYs
            .fPSF_OrigYSWM = .fYsWM
            .dPSF_OrigCTOD = .dCTOD
            .dPSF_OrigCTODWM = .dCTODWM
        End With
    End Sub
    ''' <summary>
    ''' The minimum YS and UTS are the base values, or the lower of base and weld for a far side
    ''' flaw in formulations 0 and 3.
    ''' </summary>
    Private Sub SetMinYS_UTS()
        With gclsFracTab
            .fMinYs = .fYs
            .fMinUTS = .fUTS
            ' Example: base YS 483 and weld YS 414 give fMinYs = 414.
            If .iFlawLocation > 1 And (giFracForm = 0 Or giFracForm = 3) Then 'far side flaw, PCF or CEGB flaw
                If .fYsWM < .fYs Then .fMinYs = .fYsWM
                If .fUTSWM < .fUTS Then .fMinUTS = .fUTSWM
            End If
        End With
    End Sub
  
    ''' <summary>
    ''' Returns False only when a user row lacks a name, YS or UTS in formulations 0, 2, 3, 5 and 6.
    ''' </summary>
    Private Function SaveFracMtls() As Boolean
        Dim iCur As Short
        Dim iResp As Short
        Dim lRows As Integer
        Try
            SaveFracMtls = True

            lRows = grdMtls.Rows.Count - 1 'returns the number of rows
            ' CheckAllMats must run first; it sets mbSaveChangedMtl, which the test below reads.
            Call CheckAllMats()
            ' Reads as ((row count changed) And mlOldRows >= 4) Or edited Or defaults in use,
            ' since And binds tighter than Or.
            If ((lRows > mlOldRows Or lRows < mlOldRows) And (mlOldRows >= 4) Or mbSaveChangedMtl = True Or mbFileLoad = False) Then
                ' Never write fewer than the four built-in rows.
                If lRows < 4 Then lRows = 4
                ' Trims or grows every array to the grid's row count, which is the number of rows
                ' SaveMtls writes.
                Call RedimMtlArrs(CShort(lRows))
                If mlOldRows > 4 Or lRows > mlOldRows Or mlOldRows < lRows And mlOldRows > 4 Or mbFileLoad = False Then
                    iResp = MessageBox.Show("Save/Delete material(s)?", "Save?", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                Else
                    ' 7 is the No result, so with only the four built-in rows and none added
                    ' nothing is written.
                    iResp = 7
                End If

                If iResp = MsgBoxResult.Yes Then 'delete the materials or save the materials
                    ' Only user rows from 5 on are read back from the grid; rows 1-4 keep their
                    ' array values.
                    For iCur = 5 To lRows Step 1
                        grdMtls.Row = iCur 'Commit current values to the materials arrays
                        Call GetMtlVals(iCur)
                        If gclsFracTab.iFRACUnits = 1 Then 'imperial
                            ' GetMtlVals already brought YS, UTS and E to MPa; ConvMtltoSI
                            ' converts the rest, so each quantity is converted once.
                            Call ConvMtltoSI(iCur)
                        End If
                        If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then 'ASTM material formulations need a name or yield and UTS values
                            If msName(iCur) = "" Or mf_YS(iCur) = 0 Or mfUTS(iCur) = 0 Then
                                MessageBox.Show("Materials Data missing.  Please enter missing data.", "Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                SaveFracMtls = False
                                ' Returning False keeps the window open; gclsFracTab already holds
                                ' the chosen material from SetRunVals.
                                Exit For
                            End If
                        End If
                    Next 'iCur
                    For iCur = 1 To 4 Step 1
                        If msStrainFile(iCur) = Nothing Then msStrainFile(iCur) = "No File"
                        If msStrainFUnit(iCur) = Nothing Then msStrainFUnit(iCur) = "N/A"
                    Next iCur
                    'Cannot save if there are no values in the arrays
                    If SaveFracMtls = True Then Call SaveMtls(CInt(lRows))
                End If
            End If
        Catch ex As Exception
            ' SaveFracMtls was set True at the start, so after this message the window still
            ' closes.
            MessageBox.Show("Error in Saving Materials", "File Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
   
    ''' <summary>
    ''' Reads grid row iCur back into the arrays, converting YS, UTS and E from psi to MPa when
    ''' imperial units are used.
    ''' </summary>
    Private Sub GetMtlVals(ByVal iCur As Short)
        Dim fVal As Single 'yield strength value
        Dim sScratch As String 'temp string
        msName(iCur) = grdMtls.Rows.Item(iCur).Item(0) 'material name

        sScratch = grdMtls.Rows.Item(iCur).Item(1) 'material yield strength
        If sScratch = "" Then
            If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then
                mf_YS(iCur) = 0
            Else
                mfCalcYS(iCur) = 0
            End If
        Else
            If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then
                fVal = CSng(sScratch)
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal = Math.Round(fVal * PSI_MPA, 4)
                End If
                ' The stored value is replaced only when whole-number rounding differs, so a unit
                ' round trip (359 shown in psi, read back as 358.9987) keeps 359.
                If Math.Round(fVal).ToString <> Math.Round(mf_YS(iCur)).ToString Then
                    mf_YS(iCur) = fVal
                End If
            Else
                fVal = CSng(sScratch)
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal = Math.Round(fVal * PSI_MPA, 4)
                End If
                If Math.Round(fVal).ToString <> Math.Round(mfCalcYS(iCur)).ToString Then
                    mfCalcYS(iCur) = fVal
                    ' For the strain formulations the grid holds the strain-derived value; mf_YS
                    ' takes it only while it is still 0.
                    If mf_YS(iCur) = 0 Then
                        mf_YS(iCur) = mfCalcYS(iCur)
                    End If
                End If
            End If
        End If

        sScratch = grdMtls.Rows.Item(iCur).Item(2) 'material ultimate tensile
        If sScratch = "" Then
            If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then
                mfUTS(iCur) = 0
            Else
                mfCalcUTS(iCur) = 0
            End If
        Else
            If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then
                fVal = CSng(sScratch)
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal = Math.Round(fVal * PSI_MPA, 4)
                End If
                If Math.Round(fVal).ToString <> Math.Round(mfUTS(iCur)).ToString Then
                    mfUTS(iCur) = fVal
                End If
            Else
                fVal = CSng(sScratch)
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal = Math.Round(fVal * PSI_MPA, 4)
                End If
                If Math.Round(fVal).ToString <> Math.Round(mfCalcUTS(iCur)).ToString Then
                    mfCalcUTS(iCur) = fVal
                    If mfUTS(iCur) = 0 Then
                        mfUTS(iCur) = fVal
                    End If
                End If
            End If
        End If
        sScratch = grdMtls.Rows.Item(iCur).Item(3) 'critical crack tip opening displacement
        If sScratch = "" Then
            mfCTOD(iCur) = 0
        Else
            mfCTOD(iCur) = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows.Item(iCur).Item(4) 'material youngs modulus
        If sScratch = "" Then
            mfYoungMod(iCur) = 0
        Else
            ' E is compared at three significant digits: 207000 and 206998.6 both give "2.07E+5",
            ' so the stored value stays.
            fVal = CSng(sScratch)
            If gclsFracTab.iFRACUnits = 1 Then 'imperial
                fVal = Math.Round(fVal * PSI_MPA, 4)
            End If
            'changed this if statement to compare the two strings
            'both need "0.00E+00" to compare correctly
            If fVal.ToString("0.00E+0") <> mfYoungMod(iCur).ToString("0.00E+0") Then
                mfYoungMod(iCur) = fVal
            End If
        End If
        sScratch = grdMtls.Rows.Item(iCur).Item(5) 'poisson's ratio
        If sScratch = "" Then
            mfPoisson(iCur) = 0
        Else
            mfPoisson(iCur) = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows.Item(iCur).Item(6) 'charpy impact area
        If sScratch = "" Then
            mfCVNAreamat(iCur) = 0
        Else
            mfCVNAreamat(iCur) = CSng(sScratch)
        End If
        sScratch = grdMtls.Rows.Item(iCur).Item(7) 'charpy impact energy
        If sScratch = "" Then
            mfCVNmat(iCur) = 0
        Else
            mfCVNmat(iCur) = CSng(sScratch)
        End If
        ' Only the units cell is read back; msStrainFile keeps its stored path.
        If giFracForm = 1 Or giFracForm = 4 Then
            msStrainFUnit(iCur) = grdMtls.Rows.Item(iCur).Item(9)
        End If

        ' A zero, as in a new row or a pre-4.12 file, gets the default Paris values: C = 5.21E-13,
        ' m = 3 and K transition 1900.
        If Not IsNumeric(mf_cParis(iCur)) Or mf_cParis(iCur) = 0 Then
            mf_cParis(iCur) = 0.000000000000521
        End If
        If Not IsNumeric(mf_mExp(iCur)) Or mf_mExp(iCur) = 0 Then
            mf_mExp(iCur) = 3
        End If
        If Not IsNumeric(mf_c2(iCur)) Or mf_c2(iCur) = 0 Then
            mf_c2(iCur) = 0.000000000000521
        End If
        If Not IsNumeric(mf_m2(iCur)) Or mf_m2(iCur) = 0 Then
            mf_m2(iCur) = 3
        End If
        If Not IsNumeric(mfKTrans(iCur)) Or mfKTrans(iCur) = 0 Then
            mfKTrans(iCur) = 1900.0#
        End If
    End Sub
    Private Sub CheckAllMats()
        Dim iCur As Short 'current material number
        Dim lRows As Short
        Dim fVal As Single
        Dim sTempStr As String
        Dim sTempMat As String
        Dim sScratch As String
        Dim sFileName As String

        lRows = CShort(grdMtls.Rows.Count - 1)
        ' With a changed row count the save is triggered by the count alone, so no per-cell check
        ' is done.
        If mlOldRows <> lRows Then
            Exit Sub
        End If

        ' Each stored value is turned into display units and formatted exactly as PopulateGrid
        ' does. Any text difference marks the table changed, and a non-numeric cell is compared as
        ' 0. Keep these formats in step with PopulateGrid.
        For iCur = 5 To lRows Step 1
            sTempMat = grdMtls.Rows.Item(iCur).Item(0)
            If sTempMat <> msName(iCur) Then
                mbSaveChangedMtl = True
            End If
            If giFracForm = 0 Or giFracForm = 3 Or giFracForm = 2 Or giFracForm = 5 Or giFracForm = 6 Then 'ASTM parameters need to be saved as temp strings for values being shown to the user when Ys or UTS=0
                fVal = mf_YS(iCur)
                sTempStr = Math.Round(fVal).ToString
                sScratch = grdMtls.Rows.Item(iCur).Item(1)
                If IsNumeric(sScratch) Then
                    If gclsFracTab.iFRACUnits = 1 Then 'imperial
                        fVal *= gfSIStressToDisp
                    End If
                Else
                    fVal = 0
                End If
                sTempMat = Math.Round(fVal).ToString
                If sTempMat <> sScratch Then
                    mbSaveChangedMtl = True
                End If
                fVal = mfUTS(iCur)
                sTempStr = Math.Round(fVal).ToString
                sScratch = grdMtls.Rows.Item(iCur).Item(2)
                If IsNumeric(sScratch) Then
                    If gclsFracTab.iFRACUnits = 1 Then 'imperial
                        fVal *= gfSIStressToDisp
                    End If
                Else
                    fVal = 0
                End If
                sTempMat = Math.Round(fVal).ToString
                If sTempMat <> sScratch Then
                    mbSaveChangedMtl = True
                End If
            Else
                fVal = mfCalcYS(iCur)
                sTempStr = Math.Round(fVal).ToString
                sScratch = grdMtls.Rows.Item(iCur).Item(1)
                If IsNumeric(sScratch) Then
                    If gclsFracTab.iFRACUnits = 1 Then 'imperial
                        fVal *= gfSIStressToDisp
                    End If
                Else
                    fVal = 0
                End If
                sTempMat = Math.Round(fVal).ToString
                If sTempMat <> sScratch Then
                    mbSaveChangedMtl = True
                End If
                fVal = mfCalcUTS(iCur)
                sTempStr = Math.Round(fVal).ToString
                sScratch = grdMtls.Rows.Item(iCur).Item(2)
                If IsNumeric(sScratch) Then
                    If gclsFracTab.iFRACUnits = 1 Then 'imperial
                        fVal *= gfSIStressToDisp
                    End If
                Else
                    fVal = 0
                End If
                sTempMat = Math.Round(fVal).ToString
                If sTempMat <> sScratch Then
                    mbSaveChangedMtl = True
                End If
            End If
            fVal = mfCTOD(iCur)
            sTempStr = Math.Round(fVal, 6).ToString
            sScratch = grdMtls.Rows.Item(iCur).Item(3) 'crack tip opening displacement
            If IsNumeric(sScratch) Then
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal *= gfSILinearToDisp
                End If
            Else
                fVal = 0
            End If
            sTempMat = Math.Round(fVal, 6).ToString
            If sTempMat <> sScratch Then
                mbSaveChangedMtl = True
            End If
            fVal = mfYoungMod(iCur)
            sTempStr = fVal.ToString("0.00E+00")
            sScratch = grdMtls.Rows.Item(iCur).Item(4) 'material youngs modulus
            If IsNumeric(sScratch) Then
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal *= gfSIStressToDisp
                End If
            Else
                fVal = 0
            End If
            sTempMat = fVal.ToString("0.00E+00")
            If sTempMat <> sScratch Then
                mbSaveChangedMtl = True
            End If
            fVal = mfPoisson(iCur)
            sTempStr = Math.Round(fVal, 2).ToString
            sScratch = grdMtls.Rows.Item(iCur).Item(5) 'poisson's ratio
            If IsNumeric(sScratch) Then
                'value must be inputted correctly so no unit conversion is necessary
            Else
                fVal = 0
            End If
            sTempMat = Math.Round(fVal, 2).ToString
            If sTempMat <> sScratch Then
                mbSaveChangedMtl = True
            End If
            fVal = mfCVNAreamat(iCur)
            sTempStr = Math.Round(fVal, 4).ToString
            sScratch = grdMtls.Rows.Item(iCur).Item(6) 'charpy impact area
            If IsNumeric(sScratch) Then
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal *= gfSIAreaToDisp
                End If
            Else
                fVal = 0
            End If
            sTempMat = Math.Round(fVal, 2).ToString
            If sTempMat <> sScratch Then
                mbSaveChangedMtl = True
            End If
            fVal = mfCVNmat(iCur)
            sTempStr = Math.Round(fVal, 1).ToString
            sScratch = grdMtls.Rows.Item(iCur).Item(7) 'charpy impact energy
            If IsNumeric(sScratch) Then
                If gclsFracTab.iFRACUnits = 1 Then 'imperial
                    fVal *= gfSIEnergyToDisp
                End If
            Else
                fVal = 0
            End If
            sTempMat = Math.Round(fVal, 1).ToString
            If sTempMat <> sScratch Then
                mbSaveChangedMtl = True
            End If
            If giFracForm = 1 Or giFracForm = 4 Then 'NG Caused this
                sFileName = msStrainFile(iCur) 'drop the path from the file name
                Call ParseStrainFile(sFileName)
                sScratch = grdMtls.Rows.Item(iCur).Item(8) 'Is the file name different?
                If sScratch <> msStrainFile(iCur) And sScratch <> sFileName Then
                    mbSaveChangedMtl = True
                End If
                sScratch = grdMtls.Rows.Item(iCur).Item(9) 'Is the units name different?
                If sScratch <> msStrainFUnit(iCur) Then
                    mbSaveChangedMtl = True
                End If
                ' Blank names are filled so each saved line carries a value in these fields.
                If msStrainFile(iCur) = "" Then
                    msStrainFile(iCur) = "No File"
                End If
                If msStrainFUnit(iCur) = "" Then
                    msStrainFUnit(iCur) = "N/A"
                End If
            End If
        Next

    End Sub
   
    
    Private Sub ConvMtltoSI(ByVal iCur As Short)
        'Purpose: Convert the material values in Mtl grid to SI
        'Inputs: Imperial units
        'Outputs: SI units
        mfCTOD(iCur) = Math.Round(mfCTOD(iCur) * IN_MM, 6)
        ' Poisson's ratio has no unit and is only rounded.
        mfPoisson(iCur) = Math.Round(mfPoisson(iCur), 2)
        mfCVNAreamat(iCur) = Math.Round(mfCVNAreamat(iCur) * IN2_MM2, 2)
        mfCVNmat(iCur) = Math.Round(mfCVNmat(iCur) * FLB_J, 1)
    End Sub
    Private Sub SaveMtls(ByVal lNRows As Integer)
        'Purpose: Save materials to a text file for permanent storage
        'Inputs: Lots of material name, yield strength, ... arrays
        'Outputs: Text file
        Dim sFileName As String
        Dim iFNum As Short
        Dim iCur As Short

        sFileName = My.Application.Info.DirectoryPath & "\Materials.mtl"
        iFNum = CShort(FreeFile()) ' Get unused file number.
        ' Output mode replaces the whole file on every save.
        FileOpen(iFNum, sFileName, OpenMode.Output) ' Open file for output.

        ' The header holds "C2" and "Stress", so GetNumCols reads a saved file back as the
        ' 17-field layout. The field order here must match the 17-field read order in
        ' ReadMatFile412.
        WriteLine(iFNum, "Material_Name", "YS[Mpa]", "C [mm/(MPa(mm^0.5))^m]",
        "m", "UTS[Mpa]", "CTOD[mm]", "Youngs_Modulus[MPa]", "Poisson_Ratio",
        "CVNArea[mm2]", "CVN[iMtl]", "Stress-Strain File",
        "CalcYS", "CalcUTS", "Stress-Strain Units",
        "C2 [mm/(MPa(mm^0.5))^m2]", "m2", "Delta K Transition")

        For iCur = 1 To lNRows Step 1
            ' Values are written from the 1-based arrays, which hold SI units; the ArrayLists in
            ' display units are not written.
            WriteLine(iFNum, msName(iCur), mf_YS(iCur),
            mf_cParis(iCur), mf_mExp(iCur), mfUTS(iCur),
            mfCTOD(iCur), mfYoungMod(iCur), mfPoisson(iCur),
            mfCVNAreamat(iCur), mfCVNmat(iCur),
            msStrainFile(iCur), mfCalcYS(iCur),
            mfCalcUTS(iCur), msStrainFUnit(iCur), mf_c2(iCur), mf_m2(iCur), mfKTrans(iCur))
        Next
        FileClose(iFNum) ' Close file.
    End Sub

    Private Sub SetGlobFrm()
        With frmMain
            'Purpose: Enable controls on form, Clear grid and charts results
            'Inputs: None
            'Outputs: Enabled Controls, zeroed out values on grid, chart
            .lblFracMtl.Enabled = True
            .lblFracMtlVal.Enabled = True
            .lblFracMtlVal.Text = gclsFracTab.sMtlName
            If giFracForm <> 2 And giFracForm <> 6 Then
                .lblFracOr.Enabled = True
                ' giVersion 3 keeps file stresses disabled.
                If giVersion <> 3 Then .cmdFracFileStress.Enabled = True 'not the demo version
            End If
            If (giFracForm = 2 Or giFracForm = 6) And gclsFracTab.iFracGeoOpts = 2 Then 'flaw search load mode
                .cmdFracUserStress.Enabled = False
                .cmdFracRun.Enabled = True
            Else
                .cmdFracUserStress.Enabled = True
            End If
            If giFracForm <> 2 And giFracForm <> 6 Then .cmdFtgStresses.Enabled = True
            ' The material changed, so the fracture results, the chart and the fatigue results are
            ' cleared.
            gclsFracTab.ResetFracTabResults() 'reset graph and grid properties
            gclsFracTab.ResetFracChart() 'user has changed fracture mechanics formulations
            gclsFtgTab.ResetCGDChrt() 'reset fatigue results for this crack tip location
            ' Runs after the enable above, so flaw search mode always leaves file stresses
            ' disabled.
            If gclsFracTab.iFracGeoOpts = 2 Then 'in flaw search mode, user cannot read in stress file
                .cmdFracFileStress.Enabled = False
            End If
        End With
    End Sub
End Class
