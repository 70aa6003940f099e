' Edits the stress concentration factors for a weld flaw on either the fatigue tab or the fracture
' tab of the main form, and Load picks the tab from the main form's selected tab index. In S-N
' mode (fatigue tab with iFtgForm 2) the four factor boxes are relabelled and hold fSCFKg, fSCFKw,
' fSCFKtx and fSCFKte. Otherwise they hold the surface and deepest-point Mk factors, alongside
' ktm, ktb and km. Factors still at their unset pattern are filled from a weld-toe calculation:
' SetWeldToeVars runs first, then a calculator object. OK validates the boxes, saves them to the
' global tab object and resets that object's results; Cancel only sets flags. mbFtgTab and mbSN
' are set once in Load and steer every later handler.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmSCFWeld
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True only in S-N mode; chooses the labels, the validation messages and whether OK runs
    ''' SaveSNVals or the Mk save path.
    ''' </summary>
    Private mbSN As Boolean
    ''' <summary>
    ''' True when the main form's tab index is 1; selects gclsFtgTab over gclsFracTab in every
    ''' method that touches tab data.
    ''' </summary>
    Private mbFtgTab As Boolean
    Private Sub frmSCFWeld_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If frmMain.tabFlawCheck.SelectedIndex = 1 Then
            mbFtgTab = True
        Else
            mbFtgTab = False
        End If
        ' In batch mode no labels, values or layout are set up, and mbSN keeps its default of
        ' False.
        If gbBatchmode = False Then
            If mbFtgTab And gclsFtgTab.iFtgForm = 2 Then
                mbSN = True
                IsVisibleCntrls()
                MoveSNCntrls()
                SetSNLbls()
                SetSNTxts()
            Else
                mbSN = False
                If mbFtgTab And gclsFtgTab.iFtgForm = 0 Then
                    ' Surface labels are reworded and enabled only when a surface factor is not 1;
                    ' otherwise the designer's labels remain.
                    If gclsFtgTab.fMkmSurfaceform <> 1 Or gclsFtgTab.fMkbSurfaceform <> 1 Then
                        lblMkmS.Text = "Applied to surface point membrane stress, Mkms"
                        lblMkbS.Text = "Applied to surface point bending stress, Mkbs"
                        lblMkmD.Text = "Applied to deepest point membrane stress, Mkmd"
                        lblMkbD.Text = "Applied to deepest point bending stress, Mkbd"
                        lblMkmS.Enabled = True
                        lblMkbS.Enabled = True
                        txtMkmS.Enabled = True
                        txtMkbS.Enabled = True
                    End If
                End If
                Dim gclsCalc As clsCalcFtg
                Dim gclsCalcBS79102A As clsCalcBS79102A
                If mbFtgTab Then
                    With gclsFtgTab
                        ' All four factors at 1, or all four at 0, counts as not yet set, so they
                        ' are replaced by calculated values; a mixed set such as 1, 1, 1.2, 1 is
                        ' left as the user entered it.
                        If (.fMkmSurfaceform = 1 And .fMkbSurfaceform = 1 And .fMkmDeepform = 1 And .fMkbDeepform = 1) Or _
                            (.fMkmSurfaceform = 0 And .fMkbSurfaceform = 0 And .fMkmDeepform = 0 And .fMkbDeepform = 0) Then
                            If .iFlawType = 1 Then
                                ' SetWeldToeVars must run first so the SI depth and half length
                                ' are in the tab object before the calculator is set up and run.
                                SetWeldToeVars()
                                gclsCalc = New clsCalcFtg()
                                gclsCalc.SetFtgCalcVars()
                                gclsCalc.CheckWeldToeSCF(True)
                                .mfMkmSCalc = gclsCalc.mfMkmSCalc
                                .mfMkbSCalc = gclsCalc.mfMkbSCalc
                                .mfMkmDCalc = gclsCalc.mfMkmDCalc
                                .mfMkbDCalc = gclsCalc.mfMkbDCalc
                                gclsCalc = Nothing
                                ' Calculated factors are rounded to three places before storing,
                                ' so 1.23456 becomes 1.235; the working f_Mkm and f_Mkb take the
                                ' surface values.
                                .fMkmSurfaceform = CSng(System.Math.Round(.mfMkmSCalc, 3))
                                .fMkbSurfaceform = CSng(System.Math.Round(.mfMkbSCalc, 3))
                                .fMkmDeepform = CSng(System.Math.Round(.mfMkmDCalc, 3))
                                .fMkbDeepform = CSng(System.Math.Round(.mfMkbDCalc, 3))
                                .f_Mkm = .fMkmSurfaceform
                                .f_Mkb = .fMkbSurfaceform
                            End If
                        End If
                        '01/21/08 - do not allow a recalculation to occur for an embedded flaw
                        If .iFlawType = 1 Then
                            cmdRecalcWT.Enabled = True
                        Else
                            cmdRecalcWT.Enabled = False
                        End If

                        txtMkmS.Text = System.Math.Round(.fMkmSurfaceform, 3).ToString()
                        txtMkbS.Text = System.Math.Round(.fMkbSurfaceform, 3).ToString()
                        txtMkmD.Text = System.Math.Round(.fMkmDeepform, 3).ToString()
                        txtMkbD.Text = System.Math.Round(.fMkbDeepform, 3).ToString()
                        ' The "##.000" format always shows three decimals, so 1.5 shows as "1.500"
                        ' and 0.5 as ".500", unlike the fracture branch, where Round(1.5, 3) shows
                        ' "1.5".
                        txtktm.Text = (.f_ktm).ToString("##.000")
                        txtktb.Text = (.f_ktb).ToString("##.000")
                        txtkm.Text = (.f_km).ToString("##.000")
                    End With
                Else
                    With gclsFracTab
                        If (.fMkmSurfaceform = 1 And .fMkbSurfaceform = 1 And .fMkmDeepform = 1 And .fMkbDeepform = 1) Or _
                               (.fMkmSurfaceform = 0 And .fMkbSurfaceform = 0 And .fMkmDeepform = 0 And .fMkbDeepform = 0) Then
                            If .iFlawType = 1 Then
                                SetWeldToeVars()
                                gclsCalcBS79102A = New clsCalcBS79102A
                                gclsCalcBS79102A.SetCalcVars()
                                gclsCalcBS79102A.CheckWeldToeSCF(True)
                                .mfMkmSCalc = gclsCalcBS79102A.mfMkmSCalc
                                .mfMkbSCalc = gclsCalcBS79102A.mfMkbSCalc
                                .mfMkmDCalc = gclsCalcBS79102A.mfMkmDCalc
                                .mfMkbDCalc = gclsCalcBS79102A.mfMkbDCalc
                                ' The fracture calculator is disposed after its four results are
                                ' copied out.
                                gclsCalcBS79102A.Dispose()
                                gclsCalcBS79102A = Nothing
                                .fMkmSurfaceform = CSng(System.Math.Round(.mfMkmSCalc, 3))
                                .fMkbSurfaceform = CSng(System.Math.Round(.mfMkbSCalc, 3))
                                .fMkmDeepform = CSng(System.Math.Round(.mfMkmDCalc, 3))
                                .fMkbDeepform = CSng(System.Math.Round(.mfMkbDCalc, 3))
                                .f_Mkm = .fMkmSurfaceform
                                .f_Mkb = .fMkbSurfaceform
                            End If
                        End If
                        '01/21/08 - do not allow a recalculation to occur for an embedded flaw
                        If .iFlawType = 1 Then
                            cmdRecalcWT.Enabled = True
                        Else
                            cmdRecalcWT.Enabled = False
                        End If
                        txtMkmS.Text = System.Math.Round(.fMkmSurfaceform, 3).ToString()
                        txtMkbS.Text = System.Math.Round(.fMkbSurfaceform, 3).ToString()
                        txtMkmD.Text = System.Math.Round(.fMkmDeepform, 3).ToString()
                        txtMkbD.Text = System.Math.Round(.fMkbDeepform, 3).ToString()
                        ' Shown values are rounded to three places for display only; the stored kt
                        ' values keep full precision until OK saves the boxes.
                        txtktm.Text = System.Math.Round(.f_ktm, 3).ToString()
                        txtktb.Text = System.Math.Round(.f_ktb, 3).ToString()
                        txtkm.Text = System.Math.Round(.f_km, 3).ToString()
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hides the kt boxes, their labels and titles and the recalculate button for S-N mode; ChkSCFs
    ''' and the save routines skip those boxes in that mode too.
    ''' </summary>
    Private Sub IsVisibleCntrls()
        lblTitle1.Visible = False
        lblTitle2.Visible = False
        lblTitle3.Visible = False
        lblktm.Visible = False
        lblktb.Visible = False
        lblkm.Visible = False
        txtktm.Visible = False
        txtktb.Visible = False
        txtkm.Visible = False
        cmdRecalcWT.Visible = False
    End Sub
    ''' <summary>
    ''' Fixed pixel positions narrow the form and move the buttons up, because the kt column is
    ''' hidden in S-N mode.
    ''' </summary>
    Private Sub MoveSNCntrls()
        lblMkmS.Width = 241
        lblMkbS.Width = 241
        lblMkmD.Width = 241
        lblMkbD.Width = 241
        txtMkmS.Left = 29
        txtMkbS.Left = 29
        txtMkmD.Left = 29
        txtMkbD.Left = 29
        Me.Width = 375
        Me.Height = 303
        cmdOK.Left = 101
        cmdCancel.Left = 181
        CmdHelp.Left = 261
        cmdOK.Top = 225
        cmdCancel.Top = 225
        CmdHelp.Top = 225
    End Sub
    Private Sub SetSNLbls()
        lblMkmS.Text = "Structural, kg:"
        lblMkbS.Text = "Notch, kw:"
        lblMkmD.Text = "Angular Misalignment, ktx:"
        lblMkbD.Text = "Misalignment, kte:"
    End Sub
    ''' <summary>
    ''' Fills the four reused boxes from the S-N factors; SaveSNVals reads them back in the same
    ''' order.
    ''' </summary>
    Private Sub SetSNTxts()
        With gclsFtgTab
            txtMkmS.Text = CStr(.fSCFKg)
            txtMkbS.Text = CStr(.fSCFKw)
            txtMkmD.Text = CStr(.fSCFKtx)
            txtMkbD.Text = CStr(.fSCFKte)
        End With
    End Sub
    ''' <summary>
    ''' Converts the form's flaw depth and length to SI with gfDispToSILinear and stores them at
    ''' index 1, halving the length; with length 20 and a factor of 0.001, md_cLength(1) becomes
    ''' 0.01. Any exception is caught and dropped, so callers continue with whatever the arrays then
    ''' hold.
    ''' </summary>
    Private Sub SetWeldToeVars()
        Dim errCancel As System.Exception
        Try
            Dim tClsFtgTab As clsTabFtg
            Dim tclsTabFrac As clsTabFrac
            If mbFtgTab Then
                tClsFtgTab = gclsFtgTab
                tClsFtgTab.md_aDepth(1) = tClsFtgTab.f_aDepthForm * gfDispToSILinear
                tClsFtgTab.md_cLength(1) = CDbl(tClsFtgTab.f_cLengthForm / 2 * gfDispToSILinear)
                ' mfCnt is set to 2 alongside the index-1 entries, in the same way for both tabs.
                tClsFtgTab.mfCnt = 2
                tClsFtgTab = Nothing
            Else 'Fracture Tab
                tclsTabFrac = gclsFracTab
                tclsTabFrac.md_aDepth(1) = tclsTabFrac.f_aDepthForm * gfDispToSILinear
                tclsTabFrac.md_cLength(1) = tclsTabFrac.f_cLengthForm / 2 * gfDispToSILinear
                tclsTabFrac.mfCnt = 2
                tclsTabFrac = Nothing
            End If
        Catch errCancel
        End Try
    End Sub
    ''' <summary>
    ''' Sets gbCancel and clears both tabs' SCF flags whichever tab opened the form; nothing typed
    ''' in the boxes is saved.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Close()
        gbCancel = True
        gclsFtgTab.bFtgSCF = False
        gclsFracTab.bFracSCF = False
    End Sub
    Private Sub CmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHelp.Click
        ' Opens the scf.htm topic of the help file, with this form as the owner.
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\scf.htm")
    End Sub
    ''' <summary>
    ''' The form closes only when every checked box passes; on a failure it stays open with focus on
    ''' the offending box.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim gbOKAll As Boolean = ChkSCFs()
        If gbOKAll = True Then
            If mbSN = False Then
                ' ChkDeepPt may reset the deepest-point boxes to 1, so it must run before
                ' Save7910FrmVals reads them, and Save7910Vals works on the values that save has
                ' just stored.
                ChkDeepPt()
                Save7910FrmVals()
                Save7910Vals()
                ' Results and charts on both tabs are reset whichever tab is being edited, and
                ' fatigue results are disabled until recalculated.
                gclsFracTab.ResetFracChart()
                gclsFracTab.ResetFracTabResults()
                gclsFtgTab.ResetCGDChrt()
                gclsFtgTab.ResetFtgTabLbls()
                With gclsFtgTab
                    .IsEnabledFtgResult(False)
                End With
            Else
                SaveSNVals()
            End If
            Close()
        End If
    End Sub
    ''' <summary>
    ''' Checks the boxes in a fixed order and stops at the first failure, so only one message
    ''' appears per OK click; ktm, ktb and km are checked only outside S-N mode.
    ''' </summary>
    Private Function ChkSCFs() As Boolean
        Dim bEnabled As Boolean = True
        If mbSN Then
            bEnabled = ChkSCFtxts(txtMkmS, "Please enter a value greater than 1 and less than 1000 for Structural, kg!")
        Else
            bEnabled = ChkSCFtxts(txtMkmS, "Please enter a value greater than 1 and less than 1000 for Mkms!")
        End If
        If bEnabled = True Then
            If mbSN Then
                bEnabled = ChkSCFtxts(txtMkbS, "Please enter a value greater than 1 and less than 1000 for Notch, kw!")
            Else
                bEnabled = ChkSCFtxts(txtMkbS, "Please enter a value greater than 1 and less than 1000 for Mkbs!")
            End If
        End If
        If bEnabled = True Then
            If mbSN Then
                bEnabled = ChkSCFtxts(txtMkmD, "Please enter a value greater than 1 and less than 1000 for Angular Misalignment, ktx!")
            Else
                bEnabled = ChkSCFtxts(txtMkmD, "Please enter a value greater than 1 and less than 1000 for Mkmd!")
            End If
        End If

        If bEnabled = True Then
            If mbSN Then
                bEnabled = ChkSCFtxts(txtMkbD, "Please enter a value greater than 1 and less than 1000 for Misalignment, kte!")
            Else
                bEnabled = ChkSCFtxts(txtMkbD, "Please enter a value greater than 1 and less than 1000 for Mkbd!")
            End If

        End If
        If mbSN = False And bEnabled = True Then
            bEnabled = ChkSCFtxts(txtktm, "Please enter a value greater than 1 and less than 1000 for ktm!")
            If bEnabled = True Then
                bEnabled = ChkSCFtxts(txtktb, "Please enter a value greater than 1 and less than 1000 for ktb!")
            End If
            If bEnabled = True Then
                bEnabled = ChkSCFtxts(txtkm, "Please enter a value greater than 1 and less than 1000 for km!")
            End If
        End If
        ChkSCFs = bEnabled
    End Function
    ''' <summary>
    ''' A box passes when its text is numeric and lies between 1 and 1000 inclusive, or when it is
    ''' numeric but disabled; text that is not numeric fails even in a disabled box. For example,
    ''' "0.5" fails when enabled and passes when disabled, and "abc" always fails.
    ''' </summary>
    Private Function ChkSCFtxts(ByRef cntrTxt As System.Windows.Forms.TextBox, ByVal sMsg As String) As Boolean
        Dim bReturn As Boolean = True
        Dim bNumeric As Boolean = IsNumeric(cntrTxt.Text)
        'If input value < 1 or > 1000 then ask user to try again
        If bNumeric Then
            If (CSng(cntrTxt.Text) < 1 Or CSng(cntrTxt.Text) > 1000) And cntrTxt.Enabled = True Then
                bReturn = False
            End If
        End If
        ' On failure the message is shown, then focus and highlighting move to the box so the user
        ' can retype.
        If bReturn = False Or bNumeric = False Then
            MessageBox.Show(sMsg, "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bReturn = False
            cntrTxt.Focus()
            HighlightTxtVal(cntrTxt)
        End If
        ChkSCFtxts = bReturn
    End Function
    ''' <summary>
    ''' Offers to clear the deepest-point factors when the flaw is deep. Depth comes from
    ''' md_aDepth(1), which is already in SI, so the thickness is converted with the same factor
    ''' before the 30% test.
    ''' </summary>
    Private Sub ChkDeepPt()
        Dim dFDepth As Double
        Dim fThick As Single
        If mbFtgTab Then
            dFDepth = gclsFtgTab.md_aDepth(1)
            fThick = gclsFtgTab.fWallThickForm
        Else
            dFDepth = gclsFracTab.md_aDepth(1)
            fThick = gclsFracTab.fWallThickForm
        End If

        ' With a thickness of 20 and a factor of 0.001 the limit is 0.006, so a depth of 0.008
        ' prompts when either deep factor exceeds 1; factors of exactly 1 never prompt.
        If dFDepth >= (0.3 * (fThick * gfDispToSILinear)) And (CSng(txtMkmD.Text) > 1 Or CSng(txtMkbD.Text) > 1) Then
            Dim iResult As Short = MessageBox.Show("Weld Toe stress concentrations are normaly " & _
                                            Chr(13) & "only relevant for flaw depths less than 30% of the " & _
                                            "wall thickness. " & _
                                            Chr(13) & Chr(13) & _
                                            "Would you like to remove the deepest point weld toe stress " & _
                                            Chr(13) & "concentration factors entered?", _
                                            "Information Required", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            ' Yes sets both deepest-point boxes to 1; No keeps the entered values.
            If iResult = DialogResult.Yes Then
                txtMkmD.Text = CStr(1)
                txtMkbD.Text = CStr(1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' CSng here relies on ChkSCFs having already confirmed that each box is numeric.
    ''' </summary>
    Private Sub Save7910FrmVals()
        If mbFtgTab Then
            With gclsFtgTab
                .fMkmSurfaceform = CSng(txtMkmS.Text)
                .fMkbSurfaceform = CSng(txtMkbS.Text)
                .fMkmDeepform = CSng(txtMkmD.Text)
                .fMkbDeepform = CSng(txtMkbD.Text)
                .f_ktm = CSng(txtktm.Text)
                .f_ktb = CSng(txtktb.Text)
                .f_km = CSng(txtkm.Text)
            End With
        Else
            With gclsFracTab
                .fMkmSurfaceform = CSng(txtMkmS.Text)
                .fMkbSurfaceform = CSng(txtMkbS.Text)
                .fMkmDeepform = CSng(txtMkmD.Text)
                .fMkbDeepform = CSng(txtMkbD.Text)
                .f_ktm = CSng(txtktm.Text)
                .f_ktb = CSng(txtktb.Text)
                .f_km = CSng(txtkm.Text)
            End With
        End If
    End Sub
    ''' <summary>
    ''' For flaw type 1 at location 3 with any factor other than 1, the calculation is rerun and
    ''' bWeldToeSCF is set only when all four entered factors equal the calculated ones rounded to
    ''' three places. For example, a calculated 1.23456 matches an entered 1.235. When all four are
    ''' 1 the flag is left unchanged.
    ''' </summary>
    Private Sub Save7910Vals()
        If mbFtgTab Then
            With gclsFtgTab
                If .iFlawType = 1 And .iFlawLocation = 3 Then
                    If .fMkmSurfaceform <> 1 Or .fMkbSurfaceform <> 1 Or .fMkmDeepform <> 1 Or .fMkbDeepform <> 1 Then
                        SetWeldToeVars()
                        Dim gclsCalc As New clsCalcFtg
                        gclsCalc.SetFtgCalcVars()
                        gclsCalc.CheckWeldToeSCF(True)
                        .mfMkmSCalc = gclsCalc.mfMkmSCalc
                        .mfMkbSCalc = gclsCalc.mfMkbSCalc
                        .mfMkmDCalc = gclsCalc.mfMkmDCalc
                        .mfMkbDCalc = gclsCalc.mfMkbDCalc
                        gclsCalc = Nothing
                        Dim sFMkmSurfaceform As Single = .fMkmSurfaceform
                        Dim sFMkmSCalc As Single = CSng(System.Math.Round(.mfMkmSCalc, 3))
                        Dim sFMkbSurfaceform As Single = .fMkbSurfaceform
                        Dim sFMkbSCalc As Single = CSng(System.Math.Round(.mfMkbSCalc, 3))
                        Dim sFMkmDeepform As Single = .fMkmDeepform
                        Dim sFMkmDCalc As Single = CSng(System.Math.Round(.mfMkmDCalc, 3))
                        Dim sFMkbDeepform As Single = .fMkbDeepform
                        Dim sFMkbDCalc As Single = CSng(System.Math.Round(.mfMkbDCalc, 3))
                        ' Both sides are Single values rounded the same way, so a value shown by
                        ' Load or the recalculate button and saved without edits compares equal.
                        If sFMkmSurfaceform = sFMkmSCalc And sFMkbSurfaceform = sFMkbSCalc _
                            And sFMkmDeepform = sFMkmDCalc And sFMkbDeepform = sFMkbDCalc Then
                            .bWeldToeSCF = True
                        Else
                            .bWeldToeSCF = False
                        End If
                    End If
                End If
                ' Whatever the checks above decide, the form values become the working surface and
                ' deep factors, and f_Mkm and f_Mkb take the surface pair.
                .fMkmSurface = .fMkmSurfaceform
                .fMkbSurface = .fMkbSurfaceform
                .fMkmDeep = .fMkmDeepform
                .fMkbDeep = .fMkbDeepform
                .f_Mkm = .fMkmSurface
                .f_Mkb = .fMkbSurface
            End With
        Else 'Fracture Tab
            With gclsFracTab
                If .iFlawType = 1 And .iFlawLocation = 3 Then
                    If .fMkmSurfaceform <> 1 Or .fMkbSurfaceform <> 1 Or .fMkmDeepform <> 1 Or .fMkbDeepform <> 1 Then
                        SetWeldToeVars()
                        Dim gclsCalcBS79102A As New clsCalcBS79102A
                        gclsCalcBS79102A.SetCalcVars()
                        gclsCalcBS79102A.CheckWeldToeSCF(True)
                        .mfMkmSCalc = gclsCalcBS79102A.mfMkmSCalc
                        .mfMkbSCalc = gclsCalcBS79102A.mfMkbSCalc
                        .mfMkmDCalc = gclsCalcBS79102A.mfMkmDCalc
                        .mfMkbDCalc = gclsCalcBS79102A.mfMkbDCalc
                        gclsCalcBS79102A.Dispose()
                        gclsCalcBS79102A = Nothing
                        Dim sFMkmSurfaceform As Single = .fMkmSurfaceform
                        Dim sFMkmSCalc As Single = CSng(System.Math.Round(.mfMkmSCalc, 3))
                        Dim sFMkbSurfaceform As Single = .fMkbSurfaceform
                        Dim sFMkbSCalc As Single = CSng(System.Math.Round(.mfMkbSCalc, 3))
                        Dim sFMkmDeepform As Single = .fMkmDeepform
                        Dim sFMkmDCalc As Single = CSng(System.Math.Round(.mfMkmDCalc, 3))
                        Dim sFMkbDeepform As Single = .fMkbDeepform
                        Dim sFMkbDCalc As Single = CSng(System.Math.Round(.mfMkbDCalc, 3))
                        If sFMkmSurfaceform = sFMkmSCalc And sFMkbSurfaceform = sFMkbSCalc _
                                        And sFMkmDeepform = sFMkmDCalc And sFMkbDeepform = sFMkbDCalc Then
                            .bWeldToeSCF = True
                        Else
                            .bWeldToeSCF = False
                        End If
                    End If
                End If
                .fMkmSurface = .fMkmSurfaceform
                .fMkbSurface = .fMkbSurfaceform
                .fMkmDeep = .fMkmDeepform
                .fMkbDeep = .fMkbDeepform
                .f_Mkm = .fMkmSurface
                .f_Mkb = .fMkbSurface
            End With
        End If
    End Sub
    ''' <summary>
    ''' bFtgSCF is cleared only when all four S-N factors are exactly 1; this routine never sets it
    ''' to True.
    ''' </summary>
    Private Sub SaveSNVals()
        With gclsFtgTab
            .fSCFKg = CSng(txtMkmS.Text)
            .fSCFKw = CSng(txtMkbS.Text)
            .fSCFKtx = CSng(txtMkmD.Text)
            .fSCFKte = CSng(txtMkbD.Text)
            If .fSCFKg = 1 And .fSCFKw = 1 And .fSCFKtx = 1 And .fSCFKte = 1 Then
                .bFtgSCF = False
            End If
        End With
    End Sub
    ''' <summary>
    ''' Recomputes the weld-toe factors from the current form depth and length and shows them. Only
    ''' the calculated fields on the tab object change, so the form values stay as they were until
    ''' OK.
    ''' </summary>
    Private Sub cmdRecalcWT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRecalcWT.Click
        SetWeldToeVars()
        If mbFtgTab Then
            With gclsFtgTab
                Dim gclsCalc As New clsCalcFtg
                gclsCalc.SetFtgCalcVars()
                gclsCalc.CheckWeldToeSCF(True)
                .mfMkmSCalc = gclsCalc.mfMkmSCalc
                .mfMkbSCalc = gclsCalc.mfMkbSCalc
                .mfMkmDCalc = gclsCalc.mfMkmDCalc
                .mfMkbDCalc = gclsCalc.mfMkbDCalc
                gclsCalc = Nothing
                txtMkmS.Text = System.Math.Round(.mfMkmSCalc, 3).ToString()
                txtMkbS.Text = System.Math.Round(.mfMkbSCalc, 3).ToString()
                txtMkmD.Text = System.Math.Round(.mfMkmDCalc, 3).ToString()
                txtMkbD.Text = System.Math.Round(.mfMkbDCalc, 3).ToString()
                ' The kt boxes are refilled from the stored values, which discards any unsaved
                ' edits typed in them.
                txtktm.Text = System.Math.Round(.f_ktm, 3).ToString()
                txtktb.Text = System.Math.Round(.f_ktb, 3).ToString()
                txtkm.Text = System.Math.Round(.f_km, 3).ToString()
            End With
        Else 'Fracture Tab
            With gclsFracTab
                Dim gclsCalcBS79102A As New clsCalcBS79102A
                gclsCalcBS79102A.SetCalcVars()
                gclsCalcBS79102A.CheckWeldToeSCF(True)
                .mfMkmSCalc = gclsCalcBS79102A.mfMkmSCalc
                .mfMkbSCalc = gclsCalcBS79102A.mfMkbSCalc
                .mfMkmDCalc = gclsCalcBS79102A.mfMkmDCalc
                .mfMkbDCalc = gclsCalcBS79102A.mfMkbDCalc
                gclsCalcBS79102A.Dispose()
                gclsCalcBS79102A = Nothing
                txtMkmS.Text = System.Math.Round(.mfMkmSCalc, 3).ToString()
                txtMkbS.Text = System.Math.Round(.mfMkbSCalc, 3).ToString()
                txtMkmD.Text = System.Math.Round(.mfMkmDCalc, 3).ToString()
                txtMkbD.Text = System.Math.Round(.mfMkbDCalc, 3).ToString()
                txtktm.Text = System.Math.Round(.f_ktm, 3).ToString()
                txtktb.Text = System.Math.Round(.f_ktb, 3).ToString()
                txtkm.Text = System.Math.Round(.f_km, 3).ToString()
            End With
        End If
    End Sub
    ''' <summary>
    ''' Each Enter handler highlights its box's text through HighlightTxtVal, as ChkSCFtxts does for
    ''' a box that fails.
    ''' </summary>
    Private Sub txtkm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtkm.Enter
        HighlightTxtVal(txtkm)
    End Sub
    Private Sub txtktb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtktb.Enter
        HighlightTxtVal(txtktb)
    End Sub
    Private Sub txtktm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtktm.Enter
        HighlightTxtVal(txtktm)
    End Sub
    Private Sub txtMkbD_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMkbD.Enter
        HighlightTxtVal(txtMkbD)
    End Sub
    Private Sub txtMkbS_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMkbS.Enter
        HighlightTxtVal(txtMkbS)
    End Sub
    Private Sub txtMkmD_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMkmD.Enter
        HighlightTxtVal(txtMkmD)
    End Sub
    Private Sub txtMkmS_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMkmS.Enter
        HighlightTxtVal(txtMkmS)
    End Sub
End Class
