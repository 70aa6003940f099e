Imports System.Math
Module modUtils

    ''' <summary>
    ''' These are plain fields, not Consts, and stay 0 until SetUnitConversionsVars sets them.
    ''' </summary>
    Public IN_MM As Double
    Public MM_IN As Double
    Public PSI_MPA As Double
    Public MPA_PSI As Double
    Public PSI_KPA As Double
    Public KPA_PSI As Double
    Public LBFIN_NMM As Double
    Public LBF_N As Double
    Public FLB_J As Double
    Public J_FLB As Double
    Public IN2_MM2 As Double
    Public MM2_IN2 As Double

    ''' <summary>
    ''' A DispTo factor turns a displayed value into SI or imperial, and a ToDisp factor turns it
    ''' back; factors for the active system are 1.
    ''' </summary>
    Public gfDispToSIStress As Double
    Public gfDispToSIPress As Double
    Public gfDispToSILinear As Double
    Public gfDispToSIMoment As Double
    Public gfDispToSIForce As Double

    Public gfDispToIMPStress As Double
    Public gfDispToIMPPress As Double
    Public gfDispToIMPLinear As Double
    Public gfDispToIMPEnergy As Double
    Public gfDispToIMPArea As Double

    Public gfSIStressToDisp As Double
    Public gfSIPressToDisp As Double
    Public gfSILinearToDisp As Double
    Public gfSIEnergyToDisp As Double
    Public gfSIAreaToDisp As Double

    Public gfIMPStressToDisp As Double
    Public gfIMPPressToDisp As Double
    Public gfIMPLinearToDisp As Double
    Public gfIMPEnergyToDisp As Double
    Public gfIMPAreaToDisp As Double

    ''' <summary>
    ''' Rounded to five decimals, so results differ from Math.PI from about the seventh significant
    ''' digit; inside this module the name PI refers to this constant, not System.Math.PI.
    ''' </summary>
    Public Const PI As Double = 3.14159

    'Used with LockWindowUpdate API to freeze RTB updates
    Public Const WM_CLEAR As Int32 = &H303
    Public Const WM_PASTE As Int32 = &H302
    ''' <summary>
    ''' lParam is ByRef, so a literal goes as the address of a temporary; WM_PASTE ignores lParam.
    ''' </summary>
    Public Declare Function SendMessageByNum Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    'Unit conversions variable updates:
    Public Sub SetUnitConversionsVars(ByVal iUnits As Integer)
        'Constants Declaration
        IN_MM = 25.4
        MM_IN = 1 / IN_MM
        MPA_PSI = 145.0377
        PSI_MPA = 1 / MPA_PSI
        ' psi to kPa is the psi to MPa factor times 1000, about 6.895.
        PSI_KPA = PSI_MPA * 1000
        KPA_PSI = 1 / PSI_KPA
        LBFIN_NMM = 112.9848
        LBF_N = 4.448222
        FLB_J = 1.355818
        J_FLB = 1 / FLB_J
        IN2_MM2 = 645.16
        MM2_IN2 = 1 / IN2_MM2

        If (iUnits = METRIC) Then ' the display is is metric
            'set the variables for display to metric
            gfDispToSIStress = 1
            gfDispToSIPress = 1
            gfDispToSILinear = 1
            gfDispToSIMoment = 1
            gfDispToSIForce = 1

            gfDispToIMPStress = MPA_PSI
            gfDispToIMPPress = KPA_PSI
            gfDispToIMPLinear = MM_IN
            gfDispToIMPEnergy = J_FLB
            gfDispToIMPArea = MM2_IN2

            gfSIStressToDisp = 1
            gfSIPressToDisp = 1
            gfSILinearToDisp = 1
            gfSIEnergyToDisp = 1
            gfSIAreaToDisp = 1

            gfIMPStressToDisp = PSI_MPA
            gfIMPPressToDisp = PSI_KPA
            gfIMPLinearToDisp = IN_MM
            gfIMPEnergyToDisp = FLB_J
            gfIMPAreaToDisp = IN2_MM2

        Else
            'set the variables for display to imperial
            gfDispToIMPStress = 1
            gfDispToIMPPress = 1
            gfDispToIMPLinear = 1
            gfDispToIMPEnergy = 1
            gfDispToIMPArea = 1

            gfDispToSIStress = PSI_MPA
            gfDispToSIPress = PSI_KPA
            gfDispToSILinear = IN_MM
            ' Moment and force factors exist only toward SI, and the metric branch sets them to 1.
            gfDispToSIMoment = LBFIN_NMM
            gfDispToSIForce = LBF_N

            gfIMPStressToDisp = 1
            gfIMPPressToDisp = 1
            gfIMPLinearToDisp = 1
            gfIMPEnergyToDisp = 1
            gfIMPAreaToDisp = 1

            gfSIStressToDisp = MPA_PSI
            gfSIPressToDisp = KPA_PSI
            gfSILinearToDisp = MM_IN
            gfSIEnergyToDisp = J_FLB
            gfSIAreaToDisp = MM2_IN2
        End If
    End Sub

    'proc name: HighlightTxtval()
    'highlights the value of the selected text box
    Public Sub HighlightTxtVal(ByRef txtBox As TextBox)
        ' Starting at 0 with this length selects the whole text of any box shorter than 65535
        ' characters.
        txtBox.SelectionStart = 0
        txtBox.SelectionLength = 65535

    End Sub

    ''' <summary>
    ''' The selection is reset to iLstIdx only when the typed text matches the start of no item.
    ''' FindString compares prefixes case-insensitively, so a partial entry is kept. With no items
    ''' the loop does not run and iLstIdx is forced.
    ''' </summary>
    Sub CheckCBOContents(ByRef ctrCBO As ComboBox, ByVal iLstIdx As Int16)
        Dim bFlag As Boolean

        Dim iCurIdx, iCBOLoop, iNumCBOEntries As Int16


        iCurIdx = ctrCBO.SelectedIndex

        'modified this proc to incorporate both the flaw geometry and sif dropdown boxes
        bFlag = True
        iNumCBOEntries = ctrCBO.Items.Count() 'we would like to know the number of drop-down box choices
        For iCBOLoop = 0 To iNumCBOEntries - 1
            'now let's check if the current combo box's input text is the same for all of the item(s) on the drop-down box
            Dim sCBOText As String
            sCBOText = ctrCBO.Text
            If (ctrCBO.FindString(sCBOText) >= 0) Then
                bFlag = False
            End If
        Next
        If (bFlag) Then
            ctrCBO.SelectedIndex = iLstIdx
        End If

    End Sub

    ''' <summary>
    ''' Rounds to the nearest ten, then divides by ten: 123.4 becomes 123, then 120, then 12; 127
    ''' becomes 130, then 13. A value that rounds to 1 to 4 keeps itself, so 3 gives 0.3. Round uses
    ''' banker's rounding, so 2.5 becomes 2.
    ''' </summary>
    Public Function GetBinRng(ByVal fAbsMaxRange As Single) As Single

        Dim fRng, fLastDigit As Single

        fRng = Round(fAbsMaxRange) ' round the value to the nearest whole number.
        'Lets do the rng computation from this rng float number

        fLastDigit = CSng(Right(Str(fRng), 1))
        If fLastDigit < 5 Then
            fLastDigit = fRng - fLastDigit
            If fLastDigit = 0 Then fLastDigit = fRng
        Else
            fLastDigit = 10 - fLastDigit
            fLastDigit = fRng + fLastDigit
        End If

        fLastDigit = fLastDigit / 10

        GetBinRng = fLastDigit
    End Function

    ''' <summary>
    ''' Reads major, minor and revision from the first dotted number in sTitle, taking one character
    ''' for each part, e.g. "Tool 4.2" gives 4, 2, 0 and "Tool 4.2.1" gives 4, 2, 1. sTitle needs a
    ''' dot with at least one character before it, or Substring throws. sTitle is ByRef and is left
    ''' cut down, no longer the caller's full title.
    ''' </summary>
    Sub GetVersion(ByRef fMajor As Single, ByRef fMinor As Single, ByRef fRev As Single, ByRef sTitle As String)
        Dim iPos As Integer
        Dim iStrLen As Integer
        Dim sVersion As String
        'lets get the version numbers
        fRev = 0

        iStrLen = sTitle.Length
        iPos = sTitle.IndexOf(".")

        sVersion = sTitle
        sTitle = sTitle.Substring(iPos - 1)

        iStrLen = sTitle.Length
        iPos = sTitle.IndexOf(".")

        If IsNumeric(sTitle.Substring(0, iStrLen - 2)) Then
            'if we have version 4.20 we would like to get both the minor and the revision numbers
            If sTitle.Trim.Length <= 4 Then ' This is a dot release FlawCheck version
                fMajor = sTitle.Trim.Substring(0, 1)
                fMinor = sTitle.Substring(iPos + 1, 1)
            Else ' 'this is a release version, so we would know the minor and the revision numbers
                fMajor = sTitle.Trim.Substring(0, 1)
                sTitle = sTitle.Substring(iPos + 1)
                iStrLen = sTitle.Length
                iPos = sTitle.IndexOf(".")

                fMinor = sTitle.Substring(0, 1)
                If (sTitle.IndexOf(".") > 0) Then
                    fRev = sTitle.Substring(iStrLen - 1)
                End If
            End If

        ElseIf IsNumeric(sTitle.Substring(0, iStrLen - 3)) Then
            'The release version, so we would know the minor and the revision numbers
            fMajor = sTitle.Trim.Substring(0, 1)
            sTitle = sTitle.Substring(iPos + 1)
            iStrLen = sTitle.Length
            iPos = sTitle.IndexOf(".")

            fMinor = sTitle.Substring(0, 1)
            If (sTitle.IndexOf(".") > 0) Then
                fRev = sTitle.Substring(iStrLen - 1)
            End If
        End If


    End Sub
    'proc:  CheckCBOInput
    'checks the input if it is correct
    Sub CheckCBOUnits(ByRef ctrCBO As ComboBox, ByRef iUnits As Int32)

        Dim sCheck As String

        sCheck = ctrCBO.Text
        sCheck = sCheck.ToUpper
        'now lets check if the inputs into a certain text box has a 
        'value that we can use.
        'For example if we have ctrCBOCaseSdUnits.text = "WHATEVER"
        'set the combo box index to units to keep it within the 
        'permisible bounds, in this case ctrCBOCaseSdUnits.index = 1: imperial
        If (sCheck <> "METRIC") And (sCheck <> "IMPERIAL") Then
            ' Index 0 is metric and 1 imperial; any iUnits other than METRIC selects imperial.
            If (iUnits = METRIC) Then ctrCBO.SelectedIndex = 0 Else ctrCBO.SelectedIndex = 1

        End If

    End Sub


    ''' <summary>
    ''' 1E-9 keeps the listed inputs strictly above zero, while TF_BEND may be 0. Codes not listed,
    ''' FLAWDEPTH among them, return 0; iUnits, iFlawType and fVal are not read.
    ''' </summary>
    Public Function GetGeoMins(ByVal iVar As Int16, ByVal iUnits As Int16, ByVal iFlawType As Int16, Optional ByVal fVal As Single = 0) As Single
        'depending on the geometry parameters that we ask for we would be able 
        'to get the min, max, increment and default values that will be needed.
        If (iVar = FLAWLENGTH) Or (iVar = SCF_KTM) Or (iVar = TF_MEM) Then
            GetGeoMins = 0.000000001
        ElseIf (iVar = EMBFLAWDEPTH) Then
            GetGeoMins = 0.000000001
        ElseIf iVar = WELDWIDTH Then
            GetGeoMins = 0.000000001
        ElseIf iVar = SCF_KTB Then
            GetGeoMins = 0.000000001
        ElseIf iVar = SCF_KM Then
            GetGeoMins = 0.000000001
        ElseIf (iVar = TF_BEND) Then
            GetGeoMins = 0
        End If
    End Function
    ''' <summary>
    ''' The SCF_KTB cap is 95% of fVal rounded to 3 decimals (fVal 10 gives 9.5). The TF_BEND cap is
    ''' half of fVal minus fVal2 (10 and 4 give 3). Codes not listed return 0.
    ''' </summary>
    Public Function GetGeoMaxs(ByVal iVar As Int16, ByVal iUnits As Int16, ByVal iFlawType As Int16, ByVal iFlawLen As Int16, Optional ByVal fVal As Single = 0, Optional ByVal fVal2 As Single = 0) As Single
        'depending on the geometry parameters that we ask for we would be able 
        'to get the min, max, increment and default values that will be needed.
        If (iVar = FLAWLENGTH) Then
            GetGeoMaxs = 1000000000
        ElseIf (iVar = EMBFLAWDEPTH) Then
            GetGeoMaxs = 1000000000
        ElseIf WELDWIDTH = iVar Then
            GetGeoMaxs = 1000000000
        ElseIf (iVar = SCF_KTM) Or (iVar = TF_MEM) Then
            GetGeoMaxs = 1000000000
        ElseIf (iVar = SCF_KTB) Then
            GetGeoMaxs = Round(0.95 * fVal, 3)
        ElseIf (iVar = SCF_KM) Then
            If (iFlawLen = SHORTFLAW) And (iFlawType <> TEDGE) Then
                GetGeoMaxs = 0.8 * fVal
            ElseIf (iFlawType = TEDGE) Then
                GetGeoMaxs = 0.6 * fVal
            ElseIf (iFlawLen = LONGFLAW) Then
                GetGeoMaxs = fVal + 1
            End If
        ElseIf (iVar = TF_BEND) Then
            GetGeoMaxs = (fVal - fVal2) / 2
        End If
    End Function
    ''' <summary>
    ''' Row 1 holds lower limits and row 2 upper limits for columns 1 to 8; row 0 and column 0 stay
    ''' 0. ReDim replaces whatever array the caller passed, and columns 2 and 3 are the same in both
    ''' unit systems.
    ''' </summary>
    Public Sub GetMtlLmts(ByRef dMatLmts(,) As Double, ByVal iUnits As Int16)
        'get material limits
        ReDim dMatLmts(2, 8)

        'for mean stess
        dMatLmts(1, 2) = 1.0E-50
        dMatLmts(1, 3) = 1
        dMatLmts(2, 2) = 0.00001
        dMatLmts(2, 3) = 10

        If (iUnits = METRIC) Then 'we are using metric metric
            'This is the lower limit for YS, UTS, The limit required for engineering stresses
            dMatLmts(1, 1) = 65 'remember that the lower limits is the same for YS UTS, this set if for YS
            dMatLmts(1, 4) = 0.009 ' the lowest value for this is 0.009 the lowest in mm
            dMatLmts(1, 5) = 50000
            dMatLmts(1, 6) = 20
            dMatLmts(1, 7) = 1.3
            dMatLmts(1, 8) = 0

            dMatLmts(2, 1) = 2000
            dMatLmts(2, 4) = 1.5
            dMatLmts(2, 5) = 500000
            dMatLmts(2, 6) = 320
            dMatLmts(2, 7) = 1000
            dMatLmts(2, 8) = 100000
        Else ' we are using imperial units as the unit
            dMatLmts(1, 1) = 10000
            dMatLmts(1, 4) = 0.0003
            dMatLmts(1, 5) = 7000000
            dMatLmts(1, 6) = 0.03
            dMatLmts(1, 7) = 1
            dMatLmts(1, 8) = 0

            dMatLmts(2, 1) = 300000
            dMatLmts(2, 4) = 0.06
            dMatLmts(2, 5) = 70000000
            dMatLmts(2, 6) = 0.5
            dMatLmts(2, 7) = 350
            dMatLmts(2, 8) = 300000
        End If


    End Sub
    'calculation function: normsInv()
    'returns the p's probability of a standard normal distribution
    Public Function NormSInv(ByVal p As Double) As Double
        '****************************************************************************
        '* Modules: NormSInv function
        '* Description: Find inverse Gaussian normal function
        '* CREATION HISTORY:
        '*       org ver will use polynomial function from Statistical Computing
        '*****************************************************************************
        Dim a() As Double = {-39.69683028665376, 220.9460984245205, -275.9285104469687, _
            138.357751867269, -30.66479806614716, 2.506628277459239}
        Dim b() As Double = {-54.47609879822406, 161.5858368580409, -155.6989798598866, _
            66.80131188771972, -13.28068155288572}
        Dim c() As Double = {-0.007784894002430293, -0.3223964580411365, -2.400758277161838, _
            -2.549732539343734, 4.374664141464968, 2.938163982698783}
        Dim d() As Double = {0.007784695709041462, 0.3224671290700398, 2.445134137142996, _
            3.754408661907416}
        Dim q, pl, pu, r As Double
        pl = 0.02425
        pu = 1 - pl
        If p < pl Then
            q = Sqrt(-2 * Log(p))
            Return (((((c(0) * q + c(1)) * q + c(2)) * q + c(3)) * q + c(4)) * q + c(5)) / _
                        ((((d(0) * q + d(1)) * q + d(2)) * q + d(3)) * q + 1)
        ElseIf pu < p Then
            q = Sqrt(-2 * Log(1 - p))
            Return -(((((c(0) * q + c(1)) * q + c(2)) * q + c(3)) * q + c(4)) * q + c(5)) / _
                        ((((d(0) * q + d(1)) * q + d(2)) * q + d(3)) * q + 1)
        Else
            q = p - 0.5
            r = q * q
            Return (((((a(0) * r + a(1)) * r + a(2)) * r + a(3)) * r + a(4)) * r + a(5)) * q / _
                      (((((b(0) * r + b(1)) * r + b(2)) * r + b(3)) * r + b(4)) * r + 1)
        End If
    End Function
    ''' <summary>
    ''' Replaces the user's clipboard contents, pastes into rtfSumReport at its caret (over any
    ''' selection) and then enables saving.
    ''' </summary>
    Public Sub WriteToClipboard(ByRef line As Object)

        Dim iVimesToPaste As Int32

        ' The clipboard takes no empty text, and there is nothing to paste.
        If CStr(line) = "" Then Exit Sub
        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(CStr(line))

        'lets now paste it
        iVimesToPaste = frmMain.rtfSumReport.Handle.ToInt32
        SendMessage(iVimesToPaste, WM_PASTE, 0, 0)
        frmMain.cmdSumSave.Enabled = True
    End Sub



End Module
