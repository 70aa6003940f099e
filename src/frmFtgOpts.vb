Option Strict Off
Option Explicit On
''' <summary>
''' Options of the fatigue run: analysis limits, growth threshold, crack retardation, pressure
''' (load) test, stress concentration factors, spectrum order, crack growth files and, for S-N,
''' the Palmgren-Miner limit. Values are kept in gclsFtgTab on OK.
''' </summary>
Public Class frmFtgOpts

    ''' <summary>True while Load fills the boxes, so the SCF box does not open its dialog.</summary>
    Private mbFormLoad As Boolean

    ''' <summary>
    ''' The unit labels follow iFTGUnits (0 gives MPa, any other value psi), and the load labels
    ''' follow sUnits; the boxes are filled from gclsFtgTab, and mbFormLoad stays set until the
    ''' enabling is done.
    ''' </summary>
    Private Sub frmFtgOpts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bCrackGrowth As Boolean
        Dim sStress As String

        mbFormLoad = True
        With gclsFtgTab
            bCrackGrowth = (.iFtgForm = 0)
            sStress = If(.iFTGUnits = 0, "MPa", "psi")
            lblManualThresh.Text = "Threshold (" & If(.iFTGUnits = 0, "MPa-mm^0.5", "psi-in^0.5") & "):"
            lblMeanLoad.Text = "Mean Load (" & .sUnits & "):"
            lbl2ndMem.Text = "Secondary Membrane, Qm (" & sStress & "):"
            lblRtdMnMem.Text = "Mean Membrane (" & sStress & "):"
            lblRtdMnBend.Text = "Mean Bending (" & sStress & "):"
            lblExtremeRange.Text = "Test Range (" & .sUnits & "):"

            chkLmtDefault.Checked = .bFtgLmtDefault
            ' The limit is stored as a fraction and shown as a percent, so 0.8 appears as 80;
            ' cmdOK divides by 100 again.
            txtGeoLimit.Text = CStr(.fGeoLimit_Form * 100)
            txtTimeLimit.Text = CStr(.fTimeLimit_Form)
            chkThresh.Checked = (.iChkDK = 1)
            optThreshEq.Checked = (.iThreshCalc = 1)
            ' Any iThreshCalc other than 1 selects the manual threshold.
            optThreshManual.Checked = (.iThreshCalc <> 1)
            txtManualThresh.Text = CStr(.fManualThresh)
            txtMeanLoad.Text = CStr(.fMeanPressureForm)
            txt2ndMem.Text = CStr(.fFtg2ndMem)
            txt2ndBend.Text = CStr(.fFtg2ndBend)
            chkRetard.Checked = .bRetard
            optRtdAll.Checked = (.iRtdApply = 0)
            optRtdInfreq.Checked = (.iRtdApply = 1)
            txtRtdMnMem.Text = CStr(.fRtdMnMem)
            txtRtdMnBend.Text = CStr(.fRtdMnBend)
            txtRtdParam.Text = CStr(.fRtdParam)
            chkExtreme.Checked = .bExtremeLd
            txtExtremeRange.Text = CStr(.fExtremePrangeForm)
            txtExtremeFreq.Text = CStr(.fExtremeFreq)
            txtExtremeTime.Text = CStr(.fExtremeTime)
            chkSCF.Checked = .bFtgSCF
            chkRdmSpm.Checked = .bFtgRdmSpm
            chkSave.Checked = .bFtgSave
            txtMinersLmt.Text = CStr(.fMinersLmt)

            ' Threshold, retardation, random order and crack growth files belong to crack
            ' growth; the Miner's limit to S-N. A spectrum typed by hand is not randomised.
            fraThresh.Enabled = bCrackGrowth
            fraRetard.Enabled = bCrackGrowth
            chkRdmSpm.Enabled = bCrackGrowth And .iSpmDefn = 1
            chkSave.Enabled = bCrackGrowth
            lblMinersLmt.Enabled = Not bCrackGrowth
            txtMinersLmt.Enabled = Not bCrackGrowth
        End With
        ' Called once after all boxes are filled, so the enabling is right even where no
        ' CheckedChanged event fired during Load.
        EnableBoxes()
        mbFormLoad = False
    End Sub

    ''' <summary>
    ''' Enabling is worked out from the check boxes alone: the mean load and secondary stresses are
    ''' used only with the equation threshold, and the manual value only with the manual option;
    ''' every control in the retardation and test frames follows its own check box, which stays
    ''' enabled.
    ''' </summary>
    Private Sub EnableBoxes()
        txtGeoLimit.Enabled = Not chkLmtDefault.Checked
        optThreshEq.Enabled = chkThresh.Checked
        optThreshManual.Enabled = chkThresh.Checked
        txtManualThresh.Enabled = chkThresh.Checked And optThreshManual.Checked
        txtMeanLoad.Enabled = chkThresh.Checked And optThreshEq.Checked
        txt2ndMem.Enabled = txtMeanLoad.Enabled
        txt2ndBend.Enabled = txtMeanLoad.Enabled
        For Each c As Control In fraRetard.Controls
            If c IsNot chkRetard Then c.Enabled = chkRetard.Checked
        Next
        For Each c As Control In fraExtreme.Controls
            If c IsNot chkExtreme Then c.Enabled = chkExtreme.Checked
        Next
        cmdSCF.Enabled = chkSCF.Checked
    End Sub

    Private Sub chkOpts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLmtDefault.CheckedChanged, chkThresh.CheckedChanged, optThreshEq.CheckedChanged, chkRetard.CheckedChanged, chkExtreme.CheckedChanged
        EnableBoxes()
    End Sub

    ''' <summary>
    ''' Ticking the box turns the factors on and opens their dialog (weld toe factors at the weld
    ''' toe); the dialog turns them off again when it is cancelled or all factors are 1.
    ''' </summary>
    Private Sub chkSCF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSCF.CheckedChanged
        EnableBoxes()
        ' While Load runs, only the enabling changes; bFtgSCF is not written back and no dialog
        ' opens.
        If mbFormLoad Then Exit Sub
        ' bFtgSCF is set before the dialog opens; if the dialog clears it, unticking the box runs
        ' this handler again with Checked False, which stores False and opens nothing.
        gclsFtgTab.bFtgSCF = chkSCF.Checked
        If chkSCF.Checked Then
            ShowSCFs()
            If Not gclsFtgTab.bFtgSCF Then chkSCF.Checked = False
        End If
    End Sub

    Private Sub cmdSCF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSCF.Click
        ShowSCFs()
    End Sub

    Private Sub ShowSCFs()
        ' Location 3 is the weld toe, which has its own factor dialog.
        If gclsFtgTab.iFlawLocation = 3 Then
            frmSCFWeld.ShowDialog()
        Else
            frmSCF.ShowDialog()
        End If
    End Sub

    Private Sub txtOpts_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGeoLimit.Enter, txtTimeLimit.Enter, txtManualThresh.Enter, txtMeanLoad.Enter, txt2ndMem.Enter, txt2ndBend.Enter, txtRtdMnMem.Enter, txtRtdMnBend.Enter, txtRtdParam.Enter, txtExtremeRange.Enter, txtExtremeFreq.Enter, txtExtremeTime.Enter, txtMinersLmt.Enter
        HighlightTxtVal(CType(sender, TextBox))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Every box in use must hold a number.
        For Each txtBox As TextBox In New TextBox() {txtGeoLimit, txtTimeLimit, txtManualThresh, txtMeanLoad, txt2ndMem, txt2ndBend, txtRtdMnMem, txtRtdMnBend, txtRtdParam, txtExtremeRange, txtExtremeFreq, txtExtremeTime, txtMinersLmt}
            ' Boxes that are disabled, or that sit in a disabled frame, are not checked, so their
            ' text may be anything; the steps below read only boxes in use.
            If txtBox.Enabled AndAlso txtBox.Parent.Enabled AndAlso Not IsNumeric(txtBox.Text) Then
                MessageBox.Show("Please enter a number.", "Options Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtBox.Focus()
                Exit Sub
            End If
        Next

        With gclsFtgTab
            .bFtgLmtDefault = chkLmtDefault.Checked
            ' A percent of 80 is stored as 0.8; with the default limit ticked the box is disabled,
            ' fGeoLimit_Form keeps its earlier value, and fGeoLimit copies it either way.
            If txtGeoLimit.Enabled Then .fGeoLimit_Form = CSng(txtGeoLimit.Text) / 100
            .fGeoLimit = .fGeoLimit_Form
            .fTimeLimit_Form = CSng(txtTimeLimit.Text)
            .fTimeLimit = .fTimeLimit_Form
            ' Threshold and retardation settings are read only for crack growth; in an S-N run
            ' they keep their earlier values.
            If fraThresh.Enabled Then
                .iChkDK = If(chkThresh.Checked, 1, 0)
                .iThreshCalc = If(optThreshEq.Checked, 1, 0)
                If txtManualThresh.Enabled Then .fManualThresh = CSng(txtManualThresh.Text)
                If txtMeanLoad.Enabled Then
                    .fMeanPressureForm = CSng(txtMeanLoad.Text)
                    .fFtg2ndMem = CSng(txt2ndMem.Text)
                    .fFtg2ndBend = CSng(txt2ndBend.Text)
                End If
            End If
            If fraRetard.Enabled Then
                .bRetard = chkRetard.Checked
                ' The retardation values are read only when retardation is on, and otherwise keep
                ' their earlier values.
                If .bRetard Then
                    .fRtdMnMem = CSng(txtRtdMnMem.Text)
                    .fRtdMnBend = CSng(txtRtdMnBend.Text)
                    .fRtdParam = CSng(txtRtdParam.Text)
                    ' 1 applies retardation to infrequent loads and 0 to all loads, the same codes
                    ' Load uses to pick the option.
                    .iRtdApply = If(optRtdInfreq.Checked, 1, 0)
                End If
            End If
            .bExtremeLd = chkExtreme.Checked
            If .bExtremeLd Then
                .fExtremePrangeForm = CSng(txtExtremeRange.Text)
                .fExtremeFreq = CSng(txtExtremeFreq.Text)
                .fExtremeTime = CSng(txtExtremeTime.Text)
            End If
            ' Random order is stored as False whenever the box is disabled, even if it was ticked
            ' earlier.
            .bFtgRdmSpm = chkRdmSpm.Enabled And chkRdmSpm.Checked
            If chkSave.Enabled Then .bFtgSave = chkSave.Checked
            ' The Palmgren-Miner limit is read only in S-N runs, where its box is enabled.
            If txtMinersLmt.Enabled Then .fMinersLmt = CSng(txtMinersLmt.Text)

            ' Results of earlier options no longer hold.
            .ResetCGDChrt()
            ' Clearing the labels and turning off the result controls stops results of the old
            ' options from being shown as if they belonged to the new ones.
            .ResetFtgTabLbls()
            .IsEnabledFtgResult(False)
        End With
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' Opens the fatigue options topic of the help file.
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\fatigue_options.htm")
    End Sub

End Class
