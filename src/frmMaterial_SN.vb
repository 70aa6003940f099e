''' <summary>
''' Lets the user pick fatigue S-N curve constants from four built-in tables or from a user-editable
''' table kept in MaterialsSN.mtl, in linear or bilinear form, and stores the choice in gclsFtgTab.
''' On load the Fill routines build arrays indexed (field, material), converting intercepts when
''' iFTGUnits is 1. The selection handler then copies the chosen table into mvMtlDat through
''' UpdateGridVals, and PopulateGrid shows it through a DataTable bound to grdSNMtls. While the form
''' is open, the grid rows are the live copy of the user table: edits and deletions reach
''' mvUserLinear or mvUserBiLinear only when SetUserArrs reads the grid back, on a method switch, a
''' linear/bilinear toggle or a save. mbFormLoad and mbLinearClick gate that capture so it runs once
''' and against the right array. OK runs CheckMats, then SaveGridVals, SetFlawLocation and
''' SaveUserArr in that order.
''' </summary>
Public Class frmMaterial_SN
    ''' <summary>
    ''' Working copy of the table on show, indexed (field, material); UpdateGridVals rebuilds it on
    ''' every method or form change, and cmdAddNew grows it before pointing the user array at it.
    ''' </summary>
    Private mvMtlDat(,) As Object
    ''' <summary>
    ''' Grid row 0 is the header, so each mlMtl value is a 1-based grid row rather than an array
    ''' column. SetChosenMtl starts each one at 1, and the selection handler stores the row being
    ''' left, so returning to a method reselects the same row.
    ''' </summary>
    Private mlMtlUser As Integer 'id of user selection for S-N curve
    Private mlMtlBS7608 As Integer 'id of BS7608 selection for S-N curve
    Private mlMtlDNV As Integer 'id of DNV selection for S-N curve
    ''' <summary>
    ''' Grid row selected after a table is shown; it starts from the saved global choice and is
    ''' forced to at least 1 before use.
    ''' </summary>
    Private mlChosenMtl As Integer 'id of selected material constants for S-N
    Private mlMtlAPI579 As Integer 'id of API579 selection for S-N curve
    Private mlMtlDNV203 As Integer 'id of DNV RP C203 selection for S-N curve
    'Material Arrays
    Private mvBS7608(5, 9) As Object 'Array of material constants from BS7608
    ''' <summary>
    ''' Linear tables hold detail, slope, intercept and thickness exponent in fields 0–3. The
    ''' standards' bilinear tables hold slope2, intercept2, cycle limit and exponent in fields 3–6.
    ''' mvBS7608 has six fields instead, with 1E+07 in field 4 and the exponent in field 5, the same
    ''' layout the user bilinear array uses.
    ''' </summary>
    Private mvDNVLinear(3, 3) As Object 'Array of DNV material constants
    Private mvDNVBiLinear(6, 1) As Object 'Array of DNV material constants
    Private mvAPI579Linear(3, 5) As Object 'Array of API579 material constants 
    Private mvAPI579BiLinear(6, 5) As Object 'Array of API579 material constants 
    Private mvDNV203Linear(3, 14) As Object 'Array of DNV Rp C203 mtl. constants
    Private mvDNV203BiLinear(6, 14) As Object 'Array of DNV Rp C203 mtl. const.
    ''' <summary>
    ''' Sized at run time from MaterialsSN.mtl or from the grid; the linear user array has 4 fields
    ''' and the bilinear one 6 (detail, slope, intercept, slope2, cycle limit, exponent).
    ''' </summary>
    Private mvUserLinear(,) As Object 'Array of user defined Linear material constants
    Private mvUserBiLinear(,) As Object 'Array of user defined BiLinear material constants 

    ''' <summary>
    ''' Field and grid-column indices. THICKEXP1 and SLOPE2 are both 3: in a linear row that slot is
    ''' the exponent, in a bilinear row it is slope2, so code picks the meaning from mbLinear. Slots
    ''' 4 and 5 hold cycle limit and exponent for BS 7608 and user tables, but intercept2 and cycle
    ''' limit for the other standards.
    ''' </summary>
    Private Const DETAIL As Short = 0
    Private Const SLOPE As Short = 1
    Private Const INTERCEPT As Short = 2
    Private Const SLOPE2 As Short = 3
    Private Const INTERCEPT2 As Short = 4
    Private Const CYCLELMT As Short = 5
    Private Const THICKEXP1 As Short = 3
    Private Const THICKEXP2 As Short = 6
    'form variables
    Private miMethod As Short
    ''' <summary>
    ''' True while the linear curve form is shown; it decides which array and which column layout
    ''' every routine uses.
    ''' </summary>
    Private mbLinear As Boolean
    ''' <summary>
    ''' True only during the Load handler. It stops the selection handler and SaveUserArr from
    ''' storing rows, the effect limit or grid values before the form is populated.
    ''' </summary>
    Private mbFormLoad As Boolean
    ''' <summary>
    ''' Set by the linear/bilinear option handlers around their call to the selection handler, so
    ''' the grid is not captured a second time.
    ''' </summary>
    Private mbLinearClick As Boolean
    ''' <summary>
    ''' Held in display units: millimetres when iFTGUnits is 0 and inches otherwise. SetYS_EffLmt
    ''' converts on load, and SaveUserArr converts back before storing globally.
    ''' </summary>
    Private mfEffLmt As Single 'Thickness effect limit for API579 Fatigue
    ''' <summary>
    ''' Last accepted method index, passed to CheckCBOContents when the combo box loses focus.
    ''' </summary>
    Private miListIndex As Short
    ''' <summary>
    ''' Data source of grdSNMtls; InitGrid replaces it for each table, and cmdDelete removes rows
    ''' from it directly.
    ''' </summary>
    Private m_dtDataTable As DataTable

    Private Sub frmMaterial_SN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iNCols As Short
        mbFormLoad = True

        ' Columns are removed from the highest index down, so each Remove leaves the lower indices
        ' unchanged. The column set is rebuilt later from the DataTable by InitGrid.
        iNCols = grdSNMtls.Cols.Count
        For iCount As Short = iNCols - 1 To 0 Step -1
            grdSNMtls.Cols.Remove(iCount)
        Next
        iNCols = grdSNMtls.Cols.Count
        grdSNMtls.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus

        ' All tables must exist before SetLinearOpts, because checking an option can fire its
        ' handler, which calls the selection handler and reads them.
        FillBS7608Arr()
        FillDNVArr()
        FillAPI579Arr()
        FillDNVRpC203Arr()
        FillUserArr()
        SetLinearOpts()
        If giVersion = 3 Then Me.Text = Me.Text & " DEMO VERSION"

        ' The chosen row and effect limit are set before the method index, because the selection
        ' handler reads the mlMtl values and, for the user method, shows mfEffLmt.
        mlChosenMtl = gclsFtgTab.iSNChosenMtl
        miMethod = gclsFtgTab.iSNMtlMethod
        SetYS_EffLmt()
        SetChosenMtl()
        cboMethod.SelectedIndex = gclsFtgTab.iSNMtlMethod
        ' iFlawLocation 1 means base metal and any other value weld, the same coding
        ' SetFlawLocation writes.
        If gclsFtgTab.iFlawLocation = 1 Then
            optMetalBase.Checked = True
        Else
            optMetalWeld.Checked = True
        End If
        ' Setting SelectedIndex fires the handler only when the index actually changes, so it is
        ' called directly as well to make sure the grid is filled.
        Call cboMethod_SelectedIndexChanged(cboMethod, e)
        ' Clearing the flag after that call lets later method switches store the row being left
        ' and capture user edits.
        mbFormLoad = False
        miListIndex = 0
        grdSNMtls.Focus()
        grdSNMtls.Row = mlChosenMtl
    End Sub

    Private Sub FillBS7608Arr()
        Dim iCount As Short
        Dim fSlope As Single
        Dim fIntcpt As Single

        'Fill array of BS 7608 materials
        'Detail, Slope, Intcpt, Slope2, Cycle Limit, Thickness Exponent
        mvBS7608(DETAIL, 0) = "B"
        ' Slopes and intercepts are kept as text and become numbers only when read into Single
        ' variables. Intercepts are log10 values in the units of the iFTGUnits = 0 grid titles,
        ' since they are converted only when iFTGUnits is 1.
        mvBS7608(SLOPE, 0) = "4.0"
        mvBS7608(INTERCEPT, 0) = "15.3697"
        mvBS7608(SLOPE2, 0) = "6.0"
        ' Field 4 holds the cycle count 1E+07 here, not an intercept; UpdateGridVals and
        ' PopulateGrid show field 4 of BS 7608 rows in the slope-limit column.
        mvBS7608(INTERCEPT2, 0) = 1E+07

        mvBS7608(DETAIL, 1) = "C"
        mvBS7608(SLOPE, 1) = "3.5"
        mvBS7608(INTERCEPT, 1) = "14.0342"
        mvBS7608(SLOPE2, 1) = "5.5"
        mvBS7608(INTERCEPT2, 1) = 1E+07

        mvBS7608(DETAIL, 2) = "D"
        mvBS7608(SLOPE, 2) = "3.0"
        mvBS7608(INTERCEPT, 2) = "12.6007"
        mvBS7608(SLOPE2, 2) = "5.0"
        mvBS7608(INTERCEPT2, 2) = 1E+07

        mvBS7608(DETAIL, 3) = "E"
        mvBS7608(SLOPE, 3) = "3.0"
        mvBS7608(INTERCEPT, 3) = "12.5169"
        mvBS7608(SLOPE2, 3) = "5.0"
        mvBS7608(INTERCEPT2, 3) = 1E+07

        mvBS7608(DETAIL, 4) = "F"
        mvBS7608(SLOPE, 4) = "3.0"
        mvBS7608(INTERCEPT, 4) = "12.2370"
        mvBS7608(SLOPE2, 4) = "5.0"
        mvBS7608(INTERCEPT2, 4) = 1E+07

        mvBS7608(DETAIL, 5) = "F2"
        mvBS7608(SLOPE, 5) = "3.0"
        mvBS7608(INTERCEPT, 5) = "12.0900"
        mvBS7608(SLOPE2, 5) = "5.0"
        mvBS7608(INTERCEPT2, 5) = 1E+07

        mvBS7608(DETAIL, 6) = "G"
        mvBS7608(SLOPE, 6) = "3.0"
        mvBS7608(INTERCEPT, 6) = "11.7525"
        mvBS7608(SLOPE2, 6) = "5.0"
        mvBS7608(INTERCEPT2, 6) = 1E+07

        mvBS7608(DETAIL, 7) = "W"
        mvBS7608(SLOPE, 7) = "3.0"
        mvBS7608(INTERCEPT, 7) = "11.5662"
        mvBS7608(SLOPE2, 7) = "5.0"
        mvBS7608(INTERCEPT2, 7) = 1E+07

        mvBS7608(DETAIL, 8) = "S"
        mvBS7608(SLOPE, 8) = "8.0"
        mvBS7608(INTERCEPT, 8) = "23.3284"
        mvBS7608(SLOPE2, 8) = "10.0"
        mvBS7608(INTERCEPT2, 8) = 1E+07

        mvBS7608(DETAIL, 9) = "T"
        mvBS7608(SLOPE, 9) = "3.0"
        mvBS7608(INTERCEPT, 9) = "12.6606"
        mvBS7608(SLOPE2, 9) = "5.0"
        mvBS7608(INTERCEPT2, 9) = 1E+07

        ' Each intercept is rescaled with its own row's slope; the stored text converts implicitly
        ' to Single, and the result is written back as a Single.
        If gclsFtgTab.iFTGUnits = 1 Then 'Convert intercepts
            For iCount = 0 To 9
                fSlope = mvBS7608(SLOPE, iCount)
                fIntcpt = mvBS7608(INTERCEPT, iCount)
                fIntcpt = GetConvertIntercept(fSlope, fIntcpt, False)
                mvBS7608(INTERCEPT, iCount) = fIntcpt
            Next
        End If
        ' Field 5 is the thickness exponent, 0.25 for every BS 7608 detail; UpdateGridVals reads
        ' it from index 5 for this method.
        For iCount = 0 To 9
            mvBS7608(5, iCount) = 0.25
        Next
    End Sub

    Private Function GetConvertIntercept(ByVal fSlope As Single, ByVal fIntcpt As Single, ByVal bMetric As Boolean) As Single
        Dim fConvert As Single
        'This function converts intercept of the material constants
        'to/from metric/english units.
        If bMetric = False Then
            fConvert = 1 / PSI_KPA
        Else
            fConvert = PSI_KPA
        End If
        ' Undoing the log and taking the slope-th root gives the stress at one cycle; that stress
        ' is scaled, raised back to the slope and logged again. The net effect is intercept +
        ' slope·log10(factor). Example: slope 3 and intercept 12 give 10^12, then 10^4, times
        ' factor f, cubed and logged, which is 12 + 3·log10(f).
        fIntcpt = 10 ^ fIntcpt
        fIntcpt = fIntcpt ^ (1 / fSlope)
        fIntcpt = fIntcpt * fConvert
        fIntcpt = Math.Log(fIntcpt ^ fSlope) / Math.Log(10)
        GetConvertIntercept = fIntcpt
    End Function

    Private Sub FillDNVArr()
        Dim iCount As Short

        'Fill array of DNV materials for LINEAR
        mvDNVLinear(0, 0) = "II (Welded Joint)"
        ' Field 3 of each linear row receives exponent 0.25 in the loop at the end of this
        ' routine.
        mvDNVLinear(1, 0) = "3.0" 'fSlope
        mvDNVLinear(2, 0) = "12.38" 'Intcpt
        mvDNVLinear(0, 1) = "IV (Base Material)"
        mvDNVLinear(1, 1) = "3.0" 'fSlope
        mvDNVLinear(2, 1) = "12.62" 'Intcpt
        mvDNVLinear(0, 2) = "Ib (Welded Joint)"
        mvDNVLinear(1, 2) = "3.0" 'fSlope
        mvDNVLinear(2, 2) = "12.76" 'Intcpt
        mvDNVLinear(0, 3) = "IIIb (Base Material)"
        mvDNVLinear(1, 3) = "3.0" 'fSlope
        mvDNVLinear(2, 3) = "13.00" 'Intcpt

        'Fill array of DNV materials for BiLINEAR
        mvDNVBiLinear(0, 0) = "I (Welded Joint)"
        mvDNVBiLinear(1, 0) = "3.0" 'fSlope
        mvDNVBiLinear(2, 0) = "12.65" 'Intcpt
        mvDNVBiLinear(3, 0) = "5.0" 'fSlope2
        mvDNVBiLinear(4, 0) = "16.42" 'Intcpt2
        ' DNV bilinear rows use the seven-field layout: intercept2 in field 4, cycle limit in 5
        ' and exponent in 6.
        mvDNVBiLinear(5, 0) = 1E+07 'Cycle limit
        mvDNVBiLinear(0, 1) = "III (Base Material)"
        mvDNVBiLinear(1, 1) = "3.0" 'fSlope
        mvDNVBiLinear(2, 1) = "12.89" 'Intcpt
        mvDNVBiLinear(3, 1) = "5.0" 'fSlope2
        mvDNVBiLinear(4, 1) = "16.81" 'Intcpt2
        mvDNVBiLinear(5, 1) = 1E+07 'Cycle limit

        ' When iFTGUnits is 1, every intercept is converted with the slope of its own segment, so
        ' intercept2 is converted with slope2.
        For iCount = 0 To 3
            If gclsFtgTab.iFTGUnits = 1 Then
                mvDNVLinear(2, iCount) = GetConvertIntercept(mvDNVLinear(1, iCount), mvDNVLinear(2, iCount), False)
            End If
            mvDNVLinear(3, iCount) = 0.25
        Next
        For iCount = 0 To 1
            If gclsFtgTab.iFTGUnits = 1 Then
                mvDNVBiLinear(2, iCount) = GetConvertIntercept(mvDNVBiLinear(1, iCount), mvDNVBiLinear(2, iCount), False)
                mvDNVBiLinear(4, iCount) = GetConvertIntercept(mvDNVBiLinear(3, iCount), mvDNVBiLinear(4, iCount), False)
            End If
            mvDNVBiLinear(6, iCount) = 0.25 'Thickness exponent
        Next
    End Sub

    Private Sub FillAPI579Arr()
        Dim iCount As Short

        'Fill array of API579 materials for LINEAR
        mvAPI579Linear(0, 0) = "Class 124+"
        mvAPI579Linear(1, 0) = "3.5" 'fSlope
        mvAPI579Linear(2, 0) = "13.63" 'Intcpt
        mvAPI579Linear(0, 1) = "Class 100"
        mvAPI579Linear(1, 1) = "3.0" 'fSlope
        mvAPI579Linear(2, 1) = "12.30" 'Intcpt
        mvAPI579Linear(0, 2) = "Class 80"
        mvAPI579Linear(1, 2) = "3.0" 'fSlope
        mvAPI579Linear(2, 2) = "12.01" 'Intcpt
        mvAPI579Linear(0, 3) = "Class 63"
        mvAPI579Linear(1, 3) = "3.0" 'fSlope
        mvAPI579Linear(2, 3) = "11.70" 'Intcpt
        mvAPI579Linear(0, 4) = "Class 50"
        mvAPI579Linear(1, 4) = "3.0" 'fSlope
        mvAPI579Linear(2, 4) = "11.40" 'Intcpt
        mvAPI579Linear(0, 5) = "Class 40"
        mvAPI579Linear(1, 5) = "3.0" 'fSlope
        mvAPI579Linear(2, 5) = "11.11" 'Intcpt

        'Fill array of API579 materials for BiLINEAR
        mvAPI579BiLinear(0, 0) = "Class 124+"
        mvAPI579BiLinear(1, 0) = "3.5" 'fSlope
        mvAPI579BiLinear(2, 0) = "13.63" 'Intcpt
        mvAPI579BiLinear(3, 0) = "5.5" 'fSlope2
        mvAPI579BiLinear(4, 0) = "17.59" 'Intcpt2
        ' API 579 bilinear curves change slope at 5E+06 cycles, not at the 1E+07 used by the other
        ' tables.
        mvAPI579BiLinear(5, 0) = 5.0E+06 'Cycle limit
        mvAPI579BiLinear(0, 1) = "Class 100"
        mvAPI579BiLinear(1, 1) = "3.0" 'fSlope
        mvAPI579BiLinear(2, 1) = "12.30" 'Intcpt
        mvAPI579BiLinear(3, 1) = "5.0" 'fSlope2
        mvAPI579BiLinear(4, 1) = "16.04" 'Intcpt2
        mvAPI579BiLinear(5, 1) = 5.0E+06 'Cycle limit
        mvAPI579BiLinear(0, 2) = "Class 80"
        mvAPI579BiLinear(1, 2) = "3.0" 'fSlope
        mvAPI579BiLinear(2, 2) = "12.01" 'Intcpt
        mvAPI579BiLinear(3, 2) = "5.0" 'fSlope2
        mvAPI579BiLinear(4, 2) = "15.55" 'Intcpt2
        mvAPI579BiLinear(5, 2) = 5.0E+06 'Cycle limit
        mvAPI579BiLinear(0, 3) = "Class 63"
        mvAPI579BiLinear(1, 3) = "3.0" 'fSlope
        mvAPI579BiLinear(2, 3) = "11.70" 'Intcpt
        mvAPI579BiLinear(3, 3) = "5.0" 'fSlope2
        mvAPI579BiLinear(4, 3) = "15.01" 'Intcpt2
        mvAPI579BiLinear(5, 3) = 5.0E+06 'Cycle limit
        mvAPI579BiLinear(0, 4) = "Class 50"
        mvAPI579BiLinear(1, 4) = "3.0" 'fSlope
        mvAPI579BiLinear(2, 4) = "11.4" 'Intcpt
        mvAPI579BiLinear(3, 4) = "5.0" 'fSlope2
        mvAPI579BiLinear(4, 4) = "14.54" 'Intcpt2
        mvAPI579BiLinear(5, 4) = 5.0E+06 'Cycle limit
        mvAPI579BiLinear(0, 5) = "Class 40"
        mvAPI579BiLinear(1, 5) = "3.0" 'fSlope
        mvAPI579BiLinear(2, 5) = "11.11" 'Intcpt
        mvAPI579BiLinear(3, 5) = "5.0" 'fSlope2
        mvAPI579BiLinear(4, 5) = "14.01" 'Intcpt2
        mvAPI579BiLinear(5, 5) = 5.0E+06 'Cycle limit

        ' One loop serves both tables because each holds six classes in material columns 0–5.
        For iCount = 0 To 5
            If gclsFtgTab.iFTGUnits = 1 Then
                mvAPI579Linear(2, iCount) = GetConvertIntercept(mvAPI579Linear(1, iCount), mvAPI579Linear(2, iCount), False)
                mvAPI579BiLinear(2, iCount) = GetConvertIntercept(mvAPI579BiLinear(1, iCount), mvAPI579BiLinear(2, iCount), False)
                mvAPI579BiLinear(4, iCount) = GetConvertIntercept(mvAPI579BiLinear(3, iCount), mvAPI579BiLinear(4, iCount), False)
            End If
            mvAPI579Linear(3, iCount) = 0.25 'Thickness exponent
            mvAPI579BiLinear(6, iCount) = 0.25 'Thickness exponent
        Next
    End Sub

    Private Sub FillDNVRpC203Arr()
        Dim iCount As Short

        'Detail, Slope, Intcpt, Thickness Exponent
        mvDNV203Linear(DETAIL, 0) = "B1"
        ' Exponents here vary by detail (0, 0.15, 0.20, 0.25), and some are stored as text and
        ' others as numbers; both appear the same in the grid's string columns.
        mvDNV203Linear(SLOPE, 0) = "3.0"
        mvDNV203Linear(INTERCEPT, 0) = "12.913"
        mvDNV203Linear(THICKEXP1, 0) = "0.00"
        mvDNV203Linear(DETAIL, 1) = "B2"
        mvDNV203Linear(SLOPE, 1) = "3.0"
        mvDNV203Linear(INTERCEPT, 1) = "12.739"
        mvDNV203Linear(THICKEXP1, 1) = "0.00"
        mvDNV203Linear(DETAIL, 2) = "C"
        mvDNV203Linear(SLOPE, 2) = "3.0"
        mvDNV203Linear(INTERCEPT, 2) = "12.592"
        mvDNV203Linear(THICKEXP1, 2) = 0.15
        mvDNV203Linear(DETAIL, 3) = "C1"
        mvDNV203Linear(SLOPE, 3) = "3.0"
        mvDNV203Linear(INTERCEPT, 3) = "12.449"
        mvDNV203Linear(THICKEXP1, 3) = 0.15
        mvDNV203Linear(DETAIL, 4) = "C2"
        mvDNV203Linear(SLOPE, 4) = "3.0"
        mvDNV203Linear(INTERCEPT, 4) = "12.301"
        mvDNV203Linear(THICKEXP1, 4) = 0.15
        mvDNV203Linear(DETAIL, 5) = "D"
        mvDNV203Linear(SLOPE, 5) = "3.0"
        mvDNV203Linear(INTERCEPT, 5) = "12.164"
        mvDNV203Linear(THICKEXP1, 5) = "0.20"
        mvDNV203Linear(DETAIL, 6) = "E"
        mvDNV203Linear(SLOPE, 6) = "3.0"
        mvDNV203Linear(INTERCEPT, 6) = "12.010"
        mvDNV203Linear(THICKEXP1, 6) = "0.20"
        mvDNV203Linear(DETAIL, 7) = "F"
        mvDNV203Linear(SLOPE, 7) = "3.0"
        mvDNV203Linear(INTERCEPT, 7) = "11.855"
        mvDNV203Linear(THICKEXP1, 7) = 0.25
        mvDNV203Linear(DETAIL, 8) = "F1"
        mvDNV203Linear(SLOPE, 8) = "3.0"
        mvDNV203Linear(INTERCEPT, 8) = "11.699"
        mvDNV203Linear(THICKEXP1, 8) = 0.25
        mvDNV203Linear(DETAIL, 9) = "F3"
        mvDNV203Linear(SLOPE, 9) = "3.0"
        mvDNV203Linear(INTERCEPT, 9) = "11.546"
        mvDNV203Linear(THICKEXP1, 9) = 0.25
        mvDNV203Linear(DETAIL, 10) = "G"
        mvDNV203Linear(SLOPE, 10) = "3.0"
        mvDNV203Linear(INTERCEPT, 10) = "11.398"
        mvDNV203Linear(THICKEXP1, 10) = 0.25
        mvDNV203Linear(DETAIL, 11) = "W1"
        mvDNV203Linear(SLOPE, 11) = "3.0"
        mvDNV203Linear(INTERCEPT, 11) = "11.261"
        mvDNV203Linear(THICKEXP1, 11) = 0.25
        mvDNV203Linear(DETAIL, 12) = "W2"
        mvDNV203Linear(SLOPE, 12) = "3.0"
        mvDNV203Linear(INTERCEPT, 12) = "11.107"
        mvDNV203Linear(THICKEXP1, 12) = 0.25
        mvDNV203Linear(DETAIL, 13) = "W3"
        mvDNV203Linear(SLOPE, 13) = "3.0"
        mvDNV203Linear(INTERCEPT, 13) = "10.970"
        mvDNV203Linear(THICKEXP1, 13) = 0.25
        mvDNV203Linear(DETAIL, 14) = "T"
        mvDNV203Linear(SLOPE, 14) = "3.0"
        mvDNV203Linear(INTERCEPT, 14) = "12.164"
        mvDNV203Linear(THICKEXP1, 14) = 0.25

        'Fill array of DNV RP C203 materials for BiLINEAR
        mvDNV203BiLinear(DETAIL, 0) = "B1"
        mvDNV203BiLinear(SLOPE, 0) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 0) = "12.913"
        mvDNV203BiLinear(SLOPE2, 0) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 0) = "16.856"
        mvDNV203BiLinear(CYCLELMT, 0) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 0) = "0.00"

        mvDNV203BiLinear(DETAIL, 1) = "B2"
        mvDNV203BiLinear(SLOPE, 1) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 1) = "12.739"
        mvDNV203BiLinear(SLOPE2, 1) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 1) = "16.566"
        mvDNV203BiLinear(CYCLELMT, 1) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 1) = "0.00"

        mvDNV203BiLinear(DETAIL, 2) = "C"
        mvDNV203BiLinear(SLOPE, 2) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 2) = "12.592"
        mvDNV203BiLinear(SLOPE2, 2) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 2) = "16.320"
        mvDNV203BiLinear(CYCLELMT, 2) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 2) = 0.15

        mvDNV203BiLinear(DETAIL, 3) = "C1"
        mvDNV203BiLinear(SLOPE, 3) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 3) = "12.449"
        mvDNV203BiLinear(SLOPE2, 3) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 3) = "16.081"
        mvDNV203BiLinear(CYCLELMT, 3) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 3) = 0.15

        mvDNV203BiLinear(DETAIL, 4) = "C2"
        mvDNV203BiLinear(SLOPE, 4) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 4) = "12.301"
        mvDNV203BiLinear(SLOPE2, 4) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 4) = "15.835"
        mvDNV203BiLinear(CYCLELMT, 4) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 4) = 0.15

        mvDNV203BiLinear(DETAIL, 5) = "D"
        mvDNV203BiLinear(SLOPE, 5) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 5) = "12.164"
        mvDNV203BiLinear(SLOPE2, 5) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 5) = "15.606"
        mvDNV203BiLinear(CYCLELMT, 5) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 5) = "0.20"

        mvDNV203BiLinear(DETAIL, 6) = "E"
        mvDNV203BiLinear(SLOPE, 6) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 6) = "12.010"
        mvDNV203BiLinear(SLOPE2, 6) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 6) = "15.350"
        mvDNV203BiLinear(CYCLELMT, 6) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 6) = "0.20"

        mvDNV203BiLinear(DETAIL, 7) = "F"
        mvDNV203BiLinear(SLOPE, 7) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 7) = "11.855"
        mvDNV203BiLinear(SLOPE2, 7) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 7) = "15.091"
        mvDNV203BiLinear(CYCLELMT, 7) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 7) = 0.25

        mvDNV203BiLinear(DETAIL, 8) = "F1"
        mvDNV203BiLinear(SLOPE, 8) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 8) = "11.699"
        mvDNV203BiLinear(SLOPE2, 8) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 8) = "14.832"
        mvDNV203BiLinear(CYCLELMT, 8) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 8) = 0.25

        mvDNV203BiLinear(DETAIL, 9) = "F3"
        mvDNV203BiLinear(SLOPE, 9) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 9) = "11.546"
        mvDNV203BiLinear(SLOPE2, 9) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 9) = "14.576"
        mvDNV203BiLinear(CYCLELMT, 9) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 9) = 0.25

        mvDNV203BiLinear(DETAIL, 10) = "G"
        mvDNV203BiLinear(SLOPE, 10) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 10) = "11.398"
        mvDNV203BiLinear(SLOPE2, 10) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 10) = "14.330"
        mvDNV203BiLinear(CYCLELMT, 10) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 10) = 0.25

        mvDNV203BiLinear(DETAIL, 11) = "W1"
        mvDNV203BiLinear(SLOPE, 11) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 11) = "11.261"
        mvDNV203BiLinear(SLOPE2, 11) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 11) = "14.101"
        mvDNV203BiLinear(CYCLELMT, 11) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 11) = 0.25

        mvDNV203BiLinear(DETAIL, 12) = "W2"
        mvDNV203BiLinear(SLOPE, 12) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 12) = "11.107"
        mvDNV203BiLinear(SLOPE2, 12) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 12) = "13.845"
        mvDNV203BiLinear(CYCLELMT, 12) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 12) = 0.25

        mvDNV203BiLinear(DETAIL, 13) = "W3"
        mvDNV203BiLinear(SLOPE, 13) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 13) = "10.970"
        mvDNV203BiLinear(SLOPE2, 13) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 13) = "13.617"
        mvDNV203BiLinear(CYCLELMT, 13) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 13) = 0.25

        mvDNV203BiLinear(DETAIL, 14) = "T"
        mvDNV203BiLinear(SLOPE, 14) = "3.0"
        mvDNV203BiLinear(INTERCEPT, 14) = "12.164"
        mvDNV203BiLinear(SLOPE2, 14) = "5.0"
        mvDNV203BiLinear(INTERCEPT2, 14) = "15.606"
        mvDNV203BiLinear(CYCLELMT, 14) = 1.0E+07
        mvDNV203BiLinear(THICKEXP2, 14) = 0.25

        If gclsFtgTab.iFTGUnits = 1 Then 'Convert intercepts
            ' The linear and bilinear C203 tables both have 15 details, so the linear upper bound
            ' drives all three conversions.
            For iCount = 0 To UBound(mvDNV203Linear, 2)
                mvDNV203Linear(INTERCEPT, iCount) = GetConvertIntercept(mvDNV203Linear(SLOPE, iCount), mvDNV203Linear(INTERCEPT, iCount), False)
                mvDNV203BiLinear(INTERCEPT, iCount) = GetConvertIntercept(mvDNV203BiLinear(SLOPE, iCount), mvDNV203BiLinear(INTERCEPT, iCount), False)
                mvDNV203BiLinear(INTERCEPT2, iCount) = GetConvertIntercept(mvDNV203BiLinear(SLOPE2, iCount), mvDNV203BiLinear(INTERCEPT2, iCount), False)
            Next
        End If
    End Sub

    Private Sub FillUserArr()
        Dim iFile As Short, sFileName As String, sHdr As Object
        Dim sEpsr As String
        sHdr = Nothing
        sEpsr = ""
        Try
            iFile = FreeFile()
            sFileName = My.Application.Info.DirectoryPath & "\MaterialsSN.mtl"
            ' These sizes fix the first dimension that ReDim Preserve in ReadSNUser keeps. They
            ' also leave one empty material column if the file has no records, which SaveUserArr
            ' then treats as empty.
            ReDim mvUserLinear(THICKEXP1, 0)
            ReDim mvUserBiLinear(5, 0)
            ' Input reads one comma-separated field per call, so the seven calls consume the seven
            ' column titles SaveUserArr writes. The seventh field is "Thickness Exponent" only in
            ' files written with that column.
            FileOpen(iFile, sFileName, OpenMode.Input)
            'Read header lines
            Input(iFile, sHdr) 'header line 1
            Input(iFile, sHdr) 'header line 2
            Input(iFile, sHdr) 'header line 3
            Input(iFile, sHdr) 'header line 4
            Input(iFile, sHdr) 'header line 5
            Input(iFile, sHdr) 'header line 6
            Input(iFile, sHdr) 'header line 7
            ' The file is closed here and reopened below, so the header can be read again from the
            ' start after a possible rewrite.
            FileClose(iFile)
            sEpsr = sHdr.ToString
            sEpsr = sEpsr.Trim
            sEpsr = sEpsr.ToLower
            ' Any other seventh field marks the older six-column format, which AddUserDefThickExp
            ' rewrites on disk before the real read below.
            If sHdr.ToString.Trim.ToLower <> "thickness exponent" Then
                FileClose(iFile)
                AddUserDefThickExp()
            End If
            ' Reading again after a rewrite replaces whatever SaveUserArr left in the arrays, so
            ' they hold values freshly converted for the current units.
            FileOpen(iFile, sFileName, OpenMode.Input)
            'Read header lines
            Input(iFile, sHdr) 'header line 1
            Input(iFile, sHdr) 'header line 2
            Input(iFile, sHdr) 'header line 3
            Input(iFile, sHdr) 'header line 4
            Input(iFile, sHdr) 'header line 5
            Input(iFile, sHdr) 'header line 6
            Input(iFile, sHdr) 'header line 7
            ReadSNUser(iFile, True)
        Catch ex As Exception
            FileClose(iFile)
            MessageBox.Show("The user defined materials file MaterialsSN.mtl is either missing or corrupt.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show(Err.Description)
            Call FillDefaultUserArr()
        Finally
            FileClose(iFile)
        End Try
    End Sub

    Private Sub AddUserDefThickExp()
        Dim iFile As Short, sFileName As String, sHdr As Object
        sHdr = Nothing
        iFile = FreeFile()
        sFileName = My.Application.Info.DirectoryPath & "\MaterialsSN.mtl"
        FileOpen(iFile, sFileName, OpenMode.Input)
        'Read header lines
        Input(iFile, sHdr) 'header line 1
        Input(iFile, sHdr) 'blank line 1
        Input(iFile, sHdr) 'header line 2
        Input(iFile, sHdr) 'header line 3
        Input(iFile, sHdr) 'blank line 2
        Input(iFile, sHdr) 'blank line 3
        ' False makes ReadSNUser skip the exponent field and give every row 0.25.
        ReadSNUser(iFile, False)
        FileClose(iFile)
        ' SaveUserArr rewrites the whole file with the seven-column header. During load mbFormLoad
        ' is True and miMethod is still 0, so it neither touches the effect limit nor reads the
        ' grid.
        SaveUserArr()
    End Sub

    Private Sub ReadSNUser(ByRef iFNum As Short, ByVal bThickExp As Boolean)
        Dim sDetail As String, fSlope As Single, fIntcpt As Single
        Dim fSlope2 As Single, fIntcpt2 As Single, dCycLmt As Single
        Dim fThickExp As Single
        Dim iCntrLnr As Short, iCntrBiLnr As Short
        sDetail = ""
        iCntrLnr = 0 : iCntrBiLnr = 0

        'Read detail, Slope, Intcpt, Slope2, Intcpt2, Cycle Limit, Thickness Exponent
        Do Until EOF(iFNum)
            Input(iFNum, sDetail)
            Input(iFNum, fSlope)
            Input(iFNum, fIntcpt)
            Input(iFNum, fSlope2)
            Input(iFNum, fIntcpt2)
            Input(iFNum, dCycLmt)
            If bThickExp = True Then
                Input(iFNum, fThickExp) 'Thickness exponent
            End If
            If fSlope2 = 0 Then
                ReDim Preserve mvUserLinear(3, iCntrLnr)
                mvUserLinear(0, iCntrLnr) = sDetail
                ' File intercepts get the same unit conversion as the built-in tables when
                ' iFTGUnits is 1.
                If gclsFtgTab.iFTGUnits = 1 Then
                    fIntcpt = GetConvertIntercept(fSlope, fIntcpt, False)
                End If
                mvUserLinear(1, iCntrLnr) = fSlope
                ' A value whose text is shorter than five characters, such as 3 or 12.5, is stored
                ' as a string rounded to one decimal for slopes or two for intercepts; longer
                ' values stay as Single.
                If Len(CStr(fSlope)) < 5 Then
                    mvUserLinear(1, iCntrLnr) = Math.Round(fSlope, 1).ToString
                End If
                mvUserLinear(2, iCntrLnr) = fIntcpt
                If Len(CStr(fIntcpt)) < 5 Then
                    mvUserLinear(2, iCntrLnr) = Math.Round(fIntcpt, 2).ToString
                End If
                If bThickExp = True Then
                    mvUserLinear(3, iCntrLnr) = Math.Round(fThickExp, 2).ToString
                Else
                    ' Files without the exponent column get 0.25, the value most built-in tables
                    ' use.
                    mvUserLinear(3, iCntrLnr) = 0.25
                End If
                iCntrLnr = iCntrLnr + 1
            Else 'Bilinear
                ReDim Preserve mvUserBiLinear(5, iCntrBiLnr)
                mvUserBiLinear(0, iCntrBiLnr) = sDetail
                If gclsFtgTab.iFTGUnits = 1 Then
                    fIntcpt = GetConvertIntercept(fSlope, fIntcpt, False)
                    fIntcpt2 = GetConvertIntercept(fSlope2, fIntcpt2, False)
                End If
                mvUserBiLinear(1, iCntrBiLnr) = fSlope
                If Len(CStr(fSlope)) < 5 Then
                    mvUserBiLinear(1, iCntrBiLnr) = Math.Round(fSlope, 1).ToString
                End If
                mvUserBiLinear(2, iCntrBiLnr) = fIntcpt
                If Len(CStr(fIntcpt)) < 5 Then
                    mvUserBiLinear(2, iCntrBiLnr) = Math.Round(fIntcpt, 2).ToString
                End If
                mvUserBiLinear(3, iCntrBiLnr) = fSlope2
                If Len(CStr(fSlope2)) < 5 Then
                    mvUserBiLinear(3, iCntrBiLnr) = Math.Round(fSlope2, 1).ToString
                End If
                ' The user bilinear array keeps the cycle limit in field 4 and the exponent in
                ' field 5, the six-field layout that UpdateGridVals and PopulateGrid expect for
                ' method 4.
                mvUserBiLinear(4, iCntrBiLnr) = dCycLmt
                If bThickExp = True Then
                    mvUserBiLinear(5, iCntrBiLnr) = Math.Round(fThickExp, 2).ToString
                Else
                    mvUserBiLinear(5, iCntrBiLnr) = 0.25
                End If
                iCntrBiLnr = iCntrBiLnr + 1
            End If
        Loop
    End Sub

    Private Sub SaveUserArr()
        Dim iFile As Short, iNDims As Short, iCount As Short, sFileName As String
        'Make sure if number thickness effect limit is what is displayed
        Try
            ' The effect limit comes from the text box for the user method and from mfEffLmt
            ' otherwise. Both are in display units, so for iFTGUnits 1 the value is turned back
            ' into millimetres before it is stored globally.
            If cboMethod.SelectedIndex = 4 And mbFormLoad = False Then
                gclsFtgTab.fSNEffLmt = CSng(txtEffLmt.Text)
            ElseIf mbFormLoad = False Then
                gclsFtgTab.fSNEffLmt = mfEffLmt
            End If

            If gclsFtgTab.iFTGUnits = 1 And mbFormLoad = False Then
                gclsFtgTab.fSNEffLmt = gclsFtgTab.fSNEffLmt * IN_MM
            End If

            ' For the user method the grid is read back first, so edits, additions and deletions
            ' are what gets written.
            If miMethod = 4 Then
                Call SetUserArrs()
            End If

            'Save user defined materials to file if user clicks OK or Apply
            iNDims = mvUserLinear.GetUpperBound(1)
            'open file for output
            iFile = FreeFile()
            sFileName = My.Application.Info.DirectoryPath & "\MaterialsSN.mtl"
            ' OpenMode.Output replaces the whole file, so every user curve must be in the arrays
            ' at this point.
            FileOpen(iFile, sFileName, OpenMode.Output)
            'write header line for each column
            WriteLine(iFile, "Detail", "Slope", "Intercept", "Slope2", "Intercept2", "Cycle Limit", "Thickness Exponent")
            iNDims = mvUserLinear.GetUpperBound(1)

            ' An upper bound of -1 (no rows), or a single column whose slope is Nothing (the
            ' FillUserArr placeholder), both become -1, so nothing is written for that array.
            If iNDims = 0 AndAlso (mvUserLinear(1, 0) = Nothing) Then iNDims = -1


            ' The file holds metric intercepts, but while the form is open they are imperial. They
            ' are converted back before writing.
            If gclsFtgTab.iFTGUnits = 1 Then 'Metric
                For iCount = 0 To iNDims
                    mvUserLinear(INTERCEPT, iCount) = GetConvertIntercept(mvUserLinear(SLOPE, iCount), mvUserLinear(INTERCEPT, iCount), True)
                Next
            End If

            ' Linear rows carry zeros in the slope2, intercept2 and cycle-limit fields, which is
            ' how ReadSNUser tells them apart on the next load.
            For iCount = 0 To iNDims 'Start with Linear
                WriteLine(iFile, mvUserLinear(DETAIL, iCount), CSng(mvUserLinear(SLOPE, iCount)), CSng(mvUserLinear(INTERCEPT, iCount)), 0, 0, 0, CSng(mvUserLinear(THICKEXP1, iCount)))
            Next

            iNDims = mvUserBiLinear.GetUpperBound(1)

            If iNDims = 0 AndAlso (mvUserBiLinear(1, 0) = Nothing) Then iNDims = -1

            If gclsFtgTab.iFTGUnits = 1 Then 'Metric
                For iCount = 0 To iNDims
                    mvUserBiLinear(INTERCEPT, iCount) = GetConvertIntercept(mvUserBiLinear(SLOPE, iCount), mvUserBiLinear(INTERCEPT, iCount), True)
                Next
            End If

            ' Bilinear rows carry their nonzero slope2 in the fourth field, so ReadSNUser routes
            ' them back to the bilinear array.
            For iCount = 0 To iNDims 'Then BiLinear
                WriteLine(iFile, mvUserBiLinear(DETAIL, iCount), CSng(mvUserBiLinear(SLOPE, iCount)), CSng(mvUserBiLinear(INTERCEPT, iCount)), _
                        CSng(mvUserBiLinear(SLOPE2, iCount)), 11, CSng(mvUserBiLinear(INTERCEPT2, iCount)), CSng(mvUserBiLinear(CYCLELMT, iCount)))
            Next


        Catch ex As Exception
            ' A save error is only reported; cmdOK_Click still closes the form afterwards.
            MessageBox.Show("There were errors saving to the user defined materials file MaterialsSN.mtl.", "Error in File Save", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            FileClose(iFile)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds, from the grid rows, only the user array of the curve form now shown. Grid row 0 is
    ''' the header, so grid row i goes to column i − 1. Bilinear grid columns 4 and 5 go to INTERCEPT2
    ''' and CYCLELMT, as UpdateGridVals lays out user curves, the indices SaveUserArr writes them from.
    ''' </summary>
    Private Sub GetUserArrValsFromGrid()
        Dim iRowCount As Short
        ' Rows.Count includes the header row, so this is the number of materials; with no data
        ' rows the array gets an upper bound of -1.
        iRowCount = grdSNMtls.Rows.Count - 1

        If mbLinear = True Then
            ' ReDim without Preserve discards the old contents, so after this call the grid is the
            ' only source of the user curves.
            ReDim mvUserLinear(3, iRowCount - 1)
        Else
            ReDim mvUserBiLinear(CYCLELMT, iRowCount - 1)
        End If

        For i As Short = 1 To iRowCount
            If mbLinear = True Then
                mvUserLinear(DETAIL, i - 1) = grdSNMtls.Rows(i)(DETAIL)
                mvUserLinear(SLOPE, i - 1) = grdSNMtls.Rows(i)(SLOPE)
                mvUserLinear(INTERCEPT, i - 1) = grdSNMtls.Rows(i)(INTERCEPT)
                mvUserLinear(THICKEXP1, i - 1) = grdSNMtls.Rows(i)(THICKEXP1)
            Else
                mvUserBiLinear(DETAIL, i - 1) = grdSNMtls.Rows(i)(DETAIL)
                mvUserBiLinear(SLOPE, i - 1) = grdSNMtls.Rows(i)(SLOPE)
                mvUserBiLinear(INTERCEPT, i - 1) = grdSNMtls.Rows(i)(INTERCEPT)
                mvUserBiLinear(SLOPE2, i - 1) = grdSNMtls.Rows(i)(SLOPE2)
                mvUserBiLinear(INTERCEPT2, i - 1) = grdSNMtls.Rows(i)(4)
                mvUserBiLinear(CYCLELMT, i - 1) = grdSNMtls.Rows(i)(5)
            End If
        Next
    End Sub

    Private Sub SetUserArrs()
        ' The user array is first pointed at mvMtlDat and then replaced by a fresh array filled
        ' from the grid. This way values that exist only in the DataTable, such as edited cells
        ' and deleted rows, reach the array.
        If mbLinear = True Then
            mvUserLinear = mvMtlDat 'Linear
        Else
            mvUserBiLinear = mvMtlDat 'Bilinear
        End If
        Call GetUserArrValsFromGrid()
        ' A non-numeric effect limit becomes 0; CheckMats rejects such text before OK saves it.
        If IsNumeric(txtEffLmt.Text) Then
            mfEffLmt = txtEffLmt.Text
        Else
            mfEffLmt = 0
        End If
    End Sub

    Private Sub FillDefaultUserArr()
        'Fill array of user defined materials for LINEAR
        ReDim mvUserLinear(THICKEXP1, 0)
        ' One sample curve per form, slope 3 and intercept 11, used when the file cannot be read;
        ' its exponent is left unset.
        mvUserLinear(DETAIL, 0) = "Sample 1"
        mvUserLinear(SLOPE, 0) = 3
        mvUserLinear(INTERCEPT, 0) = 11

        ReDim mvUserBiLinear(THICKEXP2, 0)
        mvUserBiLinear(DETAIL, 0) = "Sample 1"
        mvUserBiLinear(SLOPE, 0) = 3
        mvUserBiLinear(INTERCEPT, 0) = 11
        mvUserBiLinear(SLOPE2, 0) = 5
        ' Field 4 is where the user bilinear layout keeps the cycle limit.
        mvUserBiLinear(INTERCEPT2, 0) = 1.0E+07

        ' The sample intercepts are in the same units as file values, so they get the same
        ' conversion.
        If gclsFtgTab.iFTGUnits = 1 Then
            mvUserLinear(INTERCEPT, 0) = GetConvertIntercept(mvUserLinear(SLOPE, 0), mvUserLinear(INTERCEPT, 0), False)
            mvUserBiLinear(INTERCEPT, 0) = GetConvertIntercept(mvUserBiLinear(SLOPE, 0), mvUserBiLinear(INTERCEPT, 0), False)
        End If
    End Sub

    Private Sub SetLinearOpts()
        mbLinear = gclsFtgTab.bSNLinear
        ' Checking either option fires its CheckedChanged handler when the value changes, which
        ' runs the selection handler while mbFormLoad is still True.
        If gclsFtgTab.bSNLinear = True Then
            optLinear.Checked = True
        Else
            optBiLinear.Checked = True
        End If
    End Sub

    Private Sub SetYS_EffLmt()
        mfEffLmt = gclsFtgTab.fSNEffLmt 'Set thickness effect limit variable with associated value in global data
        ' Yield strength is shown rounded to a whole number in both unit systems.
        txtYS.Text = Math.Round(gclsFtgTab.fYs).ToString
        If gclsFtgTab.iFTGUnits = 0 Then 'Metric
            lblYSUnits.Text = "MPa"
            lblEffLmtUnits.Text = "mm"
        Else
            txtYS.Text = Math.Round(gclsFtgTab.fYs).ToString
            ' The global limit is kept in millimetres; for the inch display it is converted with
            ' MM_IN and rounded to three decimals.
            mfEffLmt = mfEffLmt * MM_IN
            mfEffLmt = Math.Round(mfEffLmt, 3)
            lblYSUnits.Text = "psi"
            lblEffLmtUnits.Text = "in"
        End If 'Imperial
    End Sub

    Private Sub SetChosenMtl()
        ' Every method starts at row 1; only the method saved globally gets the stored row.
        mlMtlBS7608 = 1
        mlMtlDNV = 1
        mlMtlAPI579 = 1
        mlMtlUser = 1
        mlMtlDNV203 = 1
        If miMethod = 0 Then
            mlMtlBS7608 = gclsFtgTab.iSNChosenMtl
            grdSNMtls.Row = mlMtlBS7608
        ElseIf miMethod = 1 Then
            mlMtlDNV = gclsFtgTab.iSNChosenMtl
            grdSNMtls.Row = mlMtlDNV
        ElseIf miMethod = 2 Then
            mlMtlAPI579 = gclsFtgTab.iSNChosenMtl
            grdSNMtls.Row = mlMtlAPI579
        ElseIf miMethod = 3 Then
            mlMtlDNV203 = gclsFtgTab.iSNChosenMtl
            grdSNMtls.Row = mlMtlDNV203
        Else
            mlMtlUser = gclsFtgTab.iSNChosenMtl
            ' The user table can be shorter than it was when the row was saved, so a row past the
            ' grid's row count falls back to 1.
            If mlMtlUser > grdSNMtls.Rows.Count Then
                mlMtlUser = 1
            End If
            grdSNMtls.Row = mlMtlUser
        End If
    End Sub

    Private Sub cboMethod_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMethod.Leave
        ' Passes the index the selection handler last accepted, kept in miListIndex.
        Call CheckCBOContents(cboMethod, miListIndex)
    End Sub

    Private Sub cboMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                            Handles cboMethod.SelectedIndexChanged
        Dim iNMtls As Integer
        ' miMethod still names the method being left, so its current grid row is remembered before
        ' the new table replaces the grid.
        If mbFormLoad = False Then
            If miMethod = 0 Then
                mlMtlBS7608 = grdSNMtls.Row
            ElseIf miMethod = 1 Then
                mlMtlDNV = grdSNMtls.Row
            ElseIf miMethod = 2 Then
                mlMtlAPI579 = grdSNMtls.Row
            ElseIf miMethod = 3 Then
                mlMtlDNV203 = grdSNMtls.Row
            Else
                mlMtlUser = grdSNMtls.Row
            End If
        End If
        ' Leaving the user method captures its grid into the user arrays. The linear/bilinear
        ' handlers do that themselves before flipping mbLinear, and mbLinearClick prevents a
        ' second capture that would write the old form's grid into the new form's array.
        If miMethod = 4 And mbFormLoad = False AndAlso mbLinearClick = False Then
            Call SetUserArrs()
        End If
        If cboMethod.SelectedIndex = 0 Then
            miMethod = 0
            If mbFormLoad = False Then mlChosenMtl = mlMtlBS7608
            If mbFormLoad = True Then mvMtlDat = mvBS7608 'Fill Grid at form load
            Dim iNCols As Short
            ' BS 7608 always passes all ten details; the linear view shows 4 columns and the
            ' bilinear view 6, matching its six-field layout.
            If mbLinear = True Then
                iNCols = 4
            Else : iNCols = 6
            End If
            Call UpdateGridVals(mvBS7608, iNCols, 10, False)
            ' Each standard shows a fixed thickness effect limit per unit system in a disabled
            ' box; only the user method shows mfEffLmt and allows it to be edited.
            If gclsFtgTab.iFTGUnits = 0 Then
                txtEffLmt.Text = "16"
            Else
                txtEffLmt.Text = "0.63"
            End If
            txtEffLmt.Enabled = False
        ElseIf cboMethod.SelectedIndex = 1 Then
            miMethod = 1
            mlChosenMtl = mlMtlDNV
            If mbLinear = True Then
                Call UpdateGridVals(mvDNVLinear, 4, 4, False)
            Else
                Call UpdateGridVals(mvDNVBiLinear, 7, 2, False)
            End If
            If gclsFtgTab.iFTGUnits = 0 Then
                txtEffLmt.Text = "22"
            Else
                txtEffLmt.Text = "0.866"
            End If
            txtEffLmt.Enabled = False
        ElseIf cboMethod.SelectedIndex = 2 Then
            miMethod = 2
            mlChosenMtl = mlMtlAPI579
            If mbLinear = True Then
                Call UpdateGridVals(mvAPI579Linear, 4, 6, False)
            Else
                Call UpdateGridVals(mvAPI579BiLinear, 7, 6, False)
            End If
            If gclsFtgTab.iFTGUnits = 0 Then
                txtEffLmt.Text = "25"
            Else
                txtEffLmt.Text = "0.984"
            End If
            txtEffLmt.Enabled = False
        ElseIf cboMethod.SelectedIndex = 3 Then
            miMethod = 3
            mlChosenMtl = mlMtlDNV203
            If mbLinear = True Then
                Call UpdateGridVals(mvDNV203Linear, 4, 15, False)
            Else
                Call UpdateGridVals(mvDNV203BiLinear, 7, 15, False)
            End If
            If gclsFtgTab.iFTGUnits = 0 Then
                txtEffLmt.Text = "22"
            Else
                txtEffLmt.Text = "0.866"
            End If
            txtEffLmt.Enabled = False
        ElseIf cboMethod.SelectedIndex = 4 Then
            miMethod = 4
            ' For the user method the remembered row is clamped to the number of curves in the
            ' current form, since the linear and bilinear lists can differ in length.
            mlChosenMtl = mlMtlUser - 1
            If mbLinear = True Then
                ' Upper bound plus one is the material count; an array with upper bound -1 gives
                ' 0, and UpdateGridVals then disables OK.
                iNMtls = mvUserLinear.GetUpperBound(1) + 1
                Call UpdateGridVals(mvUserLinear, 4, iNMtls, True)
                If mlMtlUser > mvUserLinear.GetUpperBound(1) + 1 Then
                    mlMtlUser = mvUserLinear.GetUpperBound(1) + 1
                End If
            Else
                iNMtls = mvUserBiLinear.GetUpperBound(1) + 1
                Call UpdateGridVals(mvUserBiLinear, 6, iNMtls, True)
                If mlMtlUser > mvUserBiLinear.GetUpperBound(1) + 1 Then
                    mlMtlUser = mvUserBiLinear.GetUpperBound(1) + 1
                End If
            End If
            mlChosenMtl = mlMtlUser
            txtEffLmt.Text = mfEffLmt
            txtEffLmt.Enabled = True
        End If
        IsVisibleCntrls()
        ' Row 0 is the header, so a remembered 0 is moved to the first material.
        If mlChosenMtl = 0 Then mlChosenMtl = 1
        grdSNMtls.Row = mlChosenMtl
        ' Calling the click handler sets the base/weld option to match the newly selected row.
        grdSNMtls_Click(grdSNMtls, New System.EventArgs)
        miListIndex = cboMethod.SelectedIndex
    End Sub

    Private Sub UpdateGridVals(ByRef vGridArr As Object(,), ByVal iNCols As Short, ByVal iNMtls As Short, ByVal bEdit As Boolean)
        Dim i As Short
        Dim c As System.Drawing.Color
        ' InitGrid rebuilds the column set first, so the DataTable rows added later line up with
        ' iNCols.
        Call InitGrid()
        ' mvMtlDat gets iNCols fields by iNMtls materials. With no materials it keeps one empty
        ' column and OK is disabled, so nothing can be saved from an empty list.
        If iNMtls > 0 Then
            ReDim mvMtlDat(iNCols - 1, iNMtls - 1)
            cmdOK.Enabled = True
        Else
            ReDim mvMtlDat(iNCols, 0)
            cmdOK.Enabled = False
        End If
        'Transfer array values from global to local

        For i = 0 To iNMtls - 1
            mvMtlDat(DETAIL, i) = vGridArr(DETAIL, i)
            mvMtlDat(SLOPE, i) = vGridArr(SLOPE, i)
            mvMtlDat(INTERCEPT, i) = vGridArr(INTERCEPT, i)

            ' BS 7608 keeps its exponent in field 5, so it is moved to slot 3 for the linear grid;
            ' in bilinear mode the slope2 copy below overwrites that slot.
            If miMethod = 0 Then
                mvMtlDat(THICKEXP1, i) = vGridArr(5, i)
            Else
                mvMtlDat(THICKEXP1, i) = vGridArr(THICKEXP1, i)
            End If

            If mbLinear = False Then
                mvMtlDat(SLOPE2, i) = vGridArr(SLOPE2, i)
                ' For BS 7608 and user tables, fields 4 and 5 are cycle limit and exponent; the
                ' other standards' bilinear tables also carry field 6.
                If miMethod = 0 Or miMethod = 4 Then
                    mvMtlDat(INTERCEPT2, i) = vGridArr(INTERCEPT2, i)
                    mvMtlDat(CYCLELMT, i) = vGridArr(CYCLELMT, i)
                Else
                    mvMtlDat(INTERCEPT2, i) = vGridArr(INTERCEPT2, i)
                    mvMtlDat(CYCLELMT, i) = vGridArr(CYCLELMT, i)
                    mvMtlDat(THICKEXP2, i) = vGridArr(THICKEXP2, i)
                End If
            End If
        Next

        Call PopulateGrid(iNMtls)


        ' Only the user method passes bEdit as True, enabling cell editing, add and delete;
        ' read-only tables are shown on a grey background.
        grdSNMtls.AllowEditing = bEdit 'Allow editing if using User Defined.
        cmdAddNew.Enabled = bEdit
        cmdDelete.Enabled = bEdit


        If bEdit = False Then
            c = Color.LightGray
        Else
            c = Color.White
        End If
        grdSNMtls.BackColor = c
    End Sub

    Private Sub PopulateGrid(ByVal iNMtls As Short)
        Dim i As Short, sDetail As String, fSlope As String, fIntcpt As String
        Dim fSlope2 As String, fIntcpt2 As String, dCycLmt As String, fThickExp As String
        Dim fThickExp2 As String

        fSlope2 = ""
        fIntcpt2 = ""
        dCycLmt = ""
        fThickExp2 = ""

        'loop through the material array and write the contents to the grid
        For i = 0 To iNMtls - 1
            ' Each material becomes one DataTable row whose value order follows InitGrid: linear
            ' rows have 4 values, BS 7608 and user bilinear rows 6, and the other bilinear rows 7.
            sDetail = mvMtlDat(DETAIL, i)
            fSlope = mvMtlDat(SLOPE, i)
            fIntcpt = mvMtlDat(INTERCEPT, i)
            fThickExp = mvMtlDat(THICKEXP1, i)
            If mbLinear = False Then
                fSlope2 = mvMtlDat(SLOPE2, i)
                If miMethod = 0 Or miMethod = 4 Then
                    fIntcpt2 = mvMtlDat(INTERCEPT2, i)
                    dCycLmt = mvMtlDat(CYCLELMT, i)
                Else
                    ' For the seven-field standards the local names do not match their contents:
                    ' fThickExp2 gets intercept2, fIntcpt2 the cycle limit and dCycLmt the
                    ' exponent, which is the order of the grid columns.
                    fThickExp2 = mvMtlDat(INTERCEPT2, i)
                    fIntcpt2 = mvMtlDat(CYCLELMT, i)
                    dCycLmt = mvMtlDat(THICKEXP2, i)
                End If
            End If

            'writing the array values to the grid. Did it this way instead of looping
            'because looping caused intcpt value to disapear.
            If mbLinear = True Then
                m_dtDataTable.Rows.Add(New Object() {sDetail, fSlope, fIntcpt, fThickExp})
            ElseIf miMethod = 0 Or miMethod = 4 Then
                Dim iColCount As Short
                iColCount = grdSNMtls.Cols.Count()
                m_dtDataTable.Rows.Add(New Object() {sDetail, fSlope, fIntcpt, fSlope2, fIntcpt2, dCycLmt})
            Else
                m_dtDataTable.Rows.Add(New Object() {sDetail, fSlope, fIntcpt, fSlope2, fThickExp2, fIntcpt2, dCycLmt})
            End If
        Next
        ' Binding after all rows are added lets the grid show the full table; grid row i then
        ' shows material i − 1.
        grdSNMtls.DataSource = m_dtDataTable
    End Sub

    Private Sub InitGrid()

        ' A new DataTable replaces the old one each time, so rows added or deleted in the previous
        ' view survive only if SetUserArrs copied them first.
        grdSNMtls.Clear()
        m_dtDataTable = New DataTable("SN_Mtls")
        ' All columns are strings, so grid edits stay as text until CheckMats and SaveGridVals
        ' convert them.
        m_dtDataTable.Columns.Add("Detail", GetType(String))
        If mbLinear Then
            m_dtDataTable.Columns.Add("Slope, m", GetType(String))
            If gclsFtgTab.iFTGUnits = 0 Then
                m_dtDataTable.Columns.Add("Intercept [mLog(MPa)]", GetType(String))
            Else
                m_dtDataTable.Columns.Add("Intercept [mLog(ksi)]", GetType(String))
            End If
        Else
            m_dtDataTable.Columns.Add("Slope, m", GetType(String))
            If gclsFtgTab.iFTGUnits = 0 Then
                m_dtDataTable.Columns.Add("Intercept 1 [mLog(MPa)]", GetType(String))
            Else
                m_dtDataTable.Columns.Add("Intercept 1 [mLog(ksi)]", GetType(String))
            End If
            m_dtDataTable.Columns.Add("Slope, m2", GetType(String))
            ' Column sets are: linear 4 (detail, slope, intercept, exponent); BS 7608 and user
            ' bilinear 6, with a slope-limit column; other bilinear 7, with intercept 2 before the
            ' slope limit.
            If miMethod = 0 Or miMethod = 4 Then
                m_dtDataTable.Columns.Add("Slope Limit (N)", GetType(String))
            Else
                If gclsFtgTab.iFTGUnits = 0 Then
                    m_dtDataTable.Columns.Add("Intercept 2 [mLog(MPa)]", GetType(String))
                Else
                    m_dtDataTable.Columns.Add("Intercept 2 [mLog(ksi)]", GetType(String))
                End If
                m_dtDataTable.Columns.Add("Slope Limit (N)", GetType(String))
            End If
        End If
        m_dtDataTable.Columns.Add("Thickness Exponent", GetType(String))
        grdSNMtls.DataSource = m_dtDataTable
        Dim iNCols As Short

        iNCols = grdSNMtls.Cols.Count


    End Sub

    Private Sub IsVisibleCntrls()
        ' Methods 0–2 show a note on what their constants represent; methods 3 and 4 hide it.
        If miMethod = 0 Then
            lblBS7608.Text = "Note: BS 7608 supersedes BS 5400." & "The BS 7608 constants are for MEAN curves."
            lblBS7608.Visible = True
        ElseIf miMethod = 1 Then
            lblBS7608.Text = "Note: The DNV constants are for MEAN minus 2 " & _
                                    "Standard Deviations."
            lblBS7608.Visible = True
        ElseIf miMethod = 2 Then
            lblBS7608.Text = "Note: The API RP 579 constants are for MEAN " & _
                                    "curves."
            lblBS7608.Visible = True
        ElseIf miMethod = 4 Or miMethod = 3 Then
            lblBS7608.Visible = False
        End If

        ' The base/weld choice is editable only for user curves; for the standards,
        ' grdSNMtls_Click and SetFlawLocation set it from the selected row.
        If miMethod = 4 Then
            fraLocation.Enabled = True
            optMetalBase.Enabled = True
            optMetalWeld.Enabled = True
        Else
            fraLocation.Enabled = False
            optMetalBase.Enabled = False
            optMetalWeld.Enabled = False
        End If
    End Sub

    Private Sub grdSNMtls_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSNMtls.Click
        grdSNMtls.Update()
        ' And binds tighter than Or. Base metal is chosen for BS 7608 row 1 (detail B) and DNV
        ' rows 2 and 4, whose detail text names base material in the linear DNV table. Weld is
        ' chosen for the other rows of these methods and for methods 2 and 3. The user method sets
        ' neither, leaving the user's choice in place.
        If miMethod = 0 And grdSNMtls.Row = DETAIL + 1 Or _
                        miMethod = 1 And (grdSNMtls.Row = 2 Or grdSNMtls.Row = 4) Then
            optMetalBase.Checked = True
        ElseIf miMethod = 0 And Not (grdSNMtls.Row = DETAIL + 1) Or _
                        miMethod = 1 And Not grdSNMtls.Row = 2 And Not grdSNMtls.Row = 4 Or _
                        miMethod = 2 Or miMethod = 3 Then
            optMetalWeld.Checked = True
        End If
    End Sub

    Private Sub grdSNMtls_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSNMtls.RowColChange
        grdSNMtls.Update()
        If grdSNMtls.AllowEditing = False And Not grdSNMtls.Col = DETAIL Then
            Dim iRow As Short, iCol As Short
            iRow = grdSNMtls.Row
            iCol = grdSNMtls.Col
        End If
    End Sub

    Private Sub SetFlawLocation()
        Dim s As clsTabFtg
        s = gclsFtgTab
        ' Reads the row saved by SaveGridVals, so it must run after it; 1 is base metal and 2
        ' weld, following the same row rules as grdSNMtls_Click.
        If miMethod = 0 Then
            If s.iSNChosenMtl = 1 Then
                s.iFlawLocation = 1
            Else : s.iFlawLocation = 2
            End If
        ElseIf miMethod = 1 Then
            If s.iSNChosenMtl = 2 Or s.iSNChosenMtl = 4 Then
                s.iFlawLocation = 1
            Else : s.iFlawLocation = 2
            End If
        ElseIf miMethod = 2 Then
            s.iFlawLocation = 2
            optMetalWeld.Checked = True
        ElseIf miMethod = 3 Then
            s.iFlawLocation = 2
            optMetalWeld.Checked = True
        Else
            ' User curves take their location from the option buttons.
            If optMetalBase.Checked Then
                s.iFlawLocation = 1
            Else : s.iFlawLocation = 2
            End If
        End If
        s = Nothing
    End Sub

    Private Sub optLinear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLinear.CheckedChanged
        ' Both option handlers act only when their option becomes checked, because unchecking the
        ' other option fires an event as well.
        If optLinear.Checked = True Then
            mbLinearClick = True
            ' While the user table is shown, its grid is saved into the array of the form being
            ' left, with mbLinear still at its old value, before the flag flips.
            If miMethod = 4 And mbFormLoad = False Then
                grdSNMtls.Refresh()
                mlMtlUser = grdSNMtls.Row
                Call SetUserArrs()
            End If
            mbLinear = True
            ' mbLinearClick stays True during this call, so the selection handler does not capture
            ' the grid again.
            Call cboMethod_SelectedIndexChanged(cboMethod, New System.EventArgs)
            mbLinearClick = False
        End If
    End Sub

    Private Sub optBiLinear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBiLinear.CheckedChanged
        ' Mirror of optLinear_CheckedChanged for the bilinear form, with the same
        ' capture-then-flip order.
        If optBiLinear.Checked = True Then
            mbLinearClick = True
            If miMethod = 4 And mbFormLoad = False Then
                grdSNMtls.Refresh()
                mlMtlUser = grdSNMtls.Row
                Call SetUserArrs()
            End If
            mbLinear = False
            Call cboMethod_SelectedIndexChanged(cboMethod, New System.EventArgs)
            mbLinearClick = False
        End If
    End Sub

    Private Sub txtYS_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtYS.Enter
        Call HighlightTxtVal(txtYS)
    End Sub

    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        Dim iRow As Short, i As Short
        ' The new material goes one past the last column of mvMtlDat. ReDim Preserve may change
        ' only this last dimension, so the field count must match what UpdateGridVals built: 4 for
        ' linear, 6 for user bilinear.
        iRow = mvMtlDat.GetUpperBound(1) + 1
        'Add  new material to the end of the array
        i = iRow
        If mbLinear Then
            ReDim Preserve mvMtlDat(3, iRow)
        Else
            ReDim Preserve mvMtlDat(5, iRow)
        End If
        ' Defaults are slope 3 and intercept 11 in the same units as file values, converted for
        ' iFTGUnits 1 like them, with exponent 0.25.
        mvMtlDat(DETAIL, i) = "New"
        mvMtlDat(SLOPE, i) = 3
        mvMtlDat(INTERCEPT, i) = 11
        mvMtlDat(THICKEXP1, i) = "0.25"
        If gclsFtgTab.iFTGUnits = 1 Then
            mvMtlDat(INTERCEPT, i) = GetConvertIntercept(mvMtlDat(SLOPE, i), mvMtlDat(INTERCEPT, i), False)
        End If
        If mbLinear = False Then
            mvMtlDat(SLOPE2, i) = 5
            mvMtlDat(INTERCEPT2, i) = 13.62
            mvMtlDat(INTERCEPT2, i) = 1.0E+07
            mvMtlDat(5, i) = 0.25
        End If
        ' The DataTable row mirrors the array, so the grid shows the new material without being
        ' rebuilt.
        If mbLinear = True Then
            m_dtDataTable.Rows.Add(New Object() {"New", "3", mvMtlDat(INTERCEPT, i), "0.25"})
        ElseIf miMethod = 0 Or miMethod = 4 Then
            Dim iColCount As Short
            iColCount = grdSNMtls.Cols.Count()
            m_dtDataTable.Rows.Add(New Object() {"New", "3", mvMtlDat(INTERCEPT, i), "3", 1.0E+07, "0.25"})
        Else
            m_dtDataTable.Rows.Add(New Object() {"New", "3", mvMtlDat(INTERCEPT, i), "3", mvMtlDat(INTERCEPT2, i), 1.0E+07, "0.25"})
        End If
        ' Grid row i + 1 is the new material because row 0 is the header.
        grdSNMtls.Row = i + 1
        cmdOK.Enabled = True
        ' The button is enabled only for the user method, so the user array of the current form is
        ' pointed at the grown working copy.
        If mbLinear = True Then
            mvUserLinear = mvMtlDat
        Else
            mvUserBiLinear = mvMtlDat
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim iCurRow As Integer
        iCurRow = grdSNMtls.Row
        ' Only the DataTable row is removed, one index below the grid row because of the header;
        ' the user arrays pick up the change when SetUserArrs next reads the grid.
        If iCurRow > 0 Then

            Dim rowIndex As Integer = grdSNMtls.Row
            m_dtDataTable.Rows.RemoveAt(rowIndex - 1)
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' Opens the S-N curve topic in the application's compiled help file.
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\sncurve.htm")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim bOK As Boolean : bOK = True

        ' Nothing is stored unless CheckMats passes. The order matters: SaveGridVals records the
        ' selected row that SetFlawLocation reads, and SaveUserArr then writes the user table and
        ' the effect limit.
        bOK = CheckMats()
        If bOK Then
            gclsFtgTab.fYs = txtYS.Text
            Call SaveGridVals()
            Call SetFlawLocation()
            Call SaveUserArr()
            frmMain.cmdFtgStresses.Enabled = True
            Me.Close()
        End If
    End Sub

    Private Function CheckMats() As Boolean
        Dim bNmbr As Boolean, sTestVal As String, iNMtls As Short
        Dim fMaxVal As Single, fMinVal As Single, fTempYSVal As Single, fTempEffLmtVal As Single
        bNmbr = True
        grdSNMtls.Update()
        ' Despite its name, iNMtls holds the selected grid row; only that row's constants are
        ' checked below.
        iNMtls = grdSNMtls.Row
        'Check Yield value entered by user to make sure it falls within limits.
        bNmbr = IsNumeric(txtYS.Text) 'Make sure all values entered are numeric
        If bNmbr = True Then
            fTempYSVal = txtYS.Text
            ' Yield strength must lie in 65–10000 when iFTGUnits is 0 and in 10000–300000
            ' otherwise; out-of-range or non-numeric text refocuses the box and stops the check.
            If gclsFtgTab.iFTGUnits = 0 Then 'Metric
                fMinVal = 65.0#
                fMaxVal = 10000.0#
            Else
                fMinVal = 10000
                fMaxVal = 300000
            End If
            If fTempYSVal < fMinVal Or fTempYSVal > fMaxVal Then
                bNmbr = False
            End If
        End If
        If bNmbr = False Then 'Make user enter new value
            txtYS.Focus()
            Call HighlightTxtVal(txtYS)
            MessageBox.Show("Please enter Yield Strength value between: " & fMinVal & _
                            " and " & fMaxVal & ".", "Invalid Data", MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
            CheckMats = False
            Exit Function
        End If

        'Check Effective Thickness Limit entered by user to make sure it falls within limits.
        If cboMethod.SelectedIndex = 4 Then 'Only in the user defined case
            ' The effect limit is validated only for the user method: 10–50 for iFTGUnits 0, and
            ' 0.394–1.969, the same span in inches, otherwise.
            bNmbr = IsNumeric(txtEffLmt.Text) 'Make sure all values entered are numeric
            If bNmbr = True Then
                fTempEffLmtVal = txtEffLmt.Text
                If gclsFtgTab.iFTGUnits = 0 Then 'Metric
                    fMinVal = 10.0#
                    fMaxVal = 50.0#
                Else
                    fMinVal = 0.394
                    fMaxVal = 1.969
                End If
                If fTempEffLmtVal < fMinVal Or fTempEffLmtVal > fMaxVal Then
                    bNmbr = False
                End If
            End If
            If bNmbr = False Then 'Make user enter new value
                txtEffLmt.Focus()
                Call HighlightTxtVal(txtEffLmt)
                MessageBox.Show("Please enter Thickness Effect Limit value between: " & fMinVal & _
                                " and " & fMaxVal & ".", "Invalid Data", MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning)
                CheckMats = False
                Exit Function
            End If
        End If

        ' Only user curves are editable, so only they are range checked. Slope and intercept must
        ' be in (0, 20], the exponent in [0, 0.6], slope2 in (0, 20], the cycle limit in (0,
        ' 1E+09], and the detail text must not be empty. For example, slope 3.0, intercept 12.5
        ' and exponent 0.25 pass; slope 0 fails.
        If miMethod = 4 And bNmbr = True Then 'need to check this only for user
            'Check slope, intercept, cycle num value to make sure they are numeric.
            'and check min and max value of value.
            sTestVal = grdSNMtls.Rows(iNMtls)(1)
            bNmbr = IsNumeric(sTestVal)
            If bNmbr = True Then
                If CSng(sTestVal) <= 0 Or CSng(sTestVal) > 20 Then bNmbr = False
            End If
            If bNmbr = True Then
                sTestVal = grdSNMtls.Rows(iNMtls)(2)
                bNmbr = IsNumeric(sTestVal)
                If bNmbr = True Then
                    If CSng(sTestVal) <= 0 Or CSng(sTestVal) > 20 Then bNmbr = False
                End If
            End If
            If bNmbr = True And mbLinear = True Then
                sTestVal = grdSNMtls.Rows(iNMtls)(3)
                bNmbr = IsNumeric(sTestVal)
                If bNmbr = True Then
                    If CSng(sTestVal) < 0 Or CSng(sTestVal) > 0.6 Then bNmbr = False
                End If
            ElseIf bNmbr = True And mbLinear = False Then
                ' For user bilinear rows the exponent is in column 5 and the slope limit in column
                ' 4, following the six-column layout from InitGrid.
                If miMethod = 0 Or miMethod = 4 Then
                    sTestVal = grdSNMtls.Rows(iNMtls)(5)
                Else
                    sTestVal = grdSNMtls.Rows(iNMtls)(6)
                End If
                bNmbr = IsNumeric(sTestVal)
                If bNmbr = True Then
                    If CSng(sTestVal) < 0 Or CSng(sTestVal) > 0.6 Then bNmbr = False
                End If
            End If
            If bNmbr = True And mbLinear = False Then
                sTestVal = grdSNMtls.Rows(iNMtls)(3)
                bNmbr = IsNumeric(sTestVal)
                If bNmbr = True Then
                    If CSng(sTestVal) <= 0 Or CSng(sTestVal) > 20 Then bNmbr = False
                End If
            End If
            If bNmbr = True And mbLinear = False Then
                If miMethod <> 0 And miMethod <> 4 Then
                    sTestVal = grdSNMtls.Rows(iNMtls)(4)
                    bNmbr = IsNumeric(sTestVal)
                    If bNmbr = True Then
                        If CSng(sTestVal) <= 0 Or CSng(sTestVal) > 20 Then bNmbr = False
                    End If
                End If
            End If
            If bNmbr = True And mbLinear = False Then
                If miMethod = 0 Or miMethod = 4 Then
                    sTestVal = grdSNMtls.Rows(iNMtls)(4)
                Else
                    sTestVal = grdSNMtls.Rows(iNMtls)(5)
                End If
                bNmbr = IsNumeric(sTestVal)
                If bNmbr = True Then
                    If CSng(sTestVal) <= 0 Or CSng(sTestVal) > 1.0E+09 Then bNmbr = False
                End If
            End If
            ' An empty detail fails even when every number passes.
            sTestVal = grdSNMtls.Rows(iNMtls)(0)
            If bNmbr = False Or sTestVal = "" Then
                MessageBox.Show("Please re-enter missing or invalid S-N constant(s)! Value out of allowable range.", "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                bNmbr = False
            End If
        End If
        CheckMats = bNmbr
    End Function

    Private Sub SaveGridVals()
        Dim iRow As Short, s As clsTabFtg
        grdSNMtls.Update()
        ' Values come from the selected grid row as text and are converted implicitly into the
        ' global fields.
        iRow = grdSNMtls.Row
        s = gclsFtgTab
        s.bSNLinear = mbLinear
        s.iSNMtlMethod = cboMethod.SelectedIndex
        s.iSNChosenMtl = grdSNMtls.Row
        s.sSNMtlDetail = grdSNMtls.Rows(iRow)(DETAIL)
        s.fSNMtlSlope = grdSNMtls.Rows(iRow)(SLOPE)
        s.fSNMtlIntcpt = grdSNMtls.Rows(iRow)(INTERCEPT)
        If mbLinear = False Then
            s.fSNMtlSlope2 = grdSNMtls.Rows(iRow)(SLOPE2)
            ' Column positions follow InitGrid: six-column bilinear rows have the slope limit at 4
            ' and the exponent at 5; seven-column rows have intercept 2, slope limit and exponent
            ' at 4–6.
            If miMethod = 0 Or miMethod = 4 Then
                s.dSNMtlCycleLmt = grdSNMtls.Rows(iRow)(4)
                s.fSNThickExp = grdSNMtls.Rows(iRow)(5)
            Else
                s.fSNMtlIntcpt2 = grdSNMtls.Rows(iRow)(INTERCEPT2)
                s.dSNMtlCycleLmt = grdSNMtls.Rows(iRow)(CYCLELMT)
                s.fSNThickExp = grdSNMtls.Rows(iRow)(THICKEXP2)
            End If
        Else
            ' Linear curves store a zero second slope and intercept and a 1E+07 cycle limit, so
            ' every global field is set whichever form was chosen.
            s.fSNMtlSlope2 = 0.0#
            s.fSNMtlIntcpt2 = 0.0#
            s.dSNMtlCycleLmt = 1.0E+07
            s.fSNThickExp = grdSNMtls.Rows(iRow)(THICKEXP1)
        End If
        s = Nothing
    End Sub
End Class
