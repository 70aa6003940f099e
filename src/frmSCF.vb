Public Class frmSCF
    Inherits System.Windows.Forms.Form
    ' frmSCF allows the input of stress concentration factors (SCF's) for both
    ' the Fatigue and FFS Assessment tabs.

    Private Sub frmSCF_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Index 1 loads the fatigue values. Any other index loads the fracture values.
        If frmMain.tabFlawCheck.SelectedIndex = 1 Then 'Fatigue tab
            With gclsFtgTab
                txtktm.Text = .f_ktm.ToString
                txtktb.Text = .f_ktb.ToString
                txtMkm.Text = .f_Mkmform.ToString
                txtMkb.Text = .f_Mkbform.ToString
                txtkm.Text = .f_km.ToString
            End With
        Else 'Frac tab
            With gclsFracTab
                txtktm.Text = .f_ktm.ToString
                txtktb.Text = .f_ktb.ToString
                txtMkm.Text = .f_Mkmform.ToString
                txtMkb.Text = .f_Mkbform.ToString
                txtkm.Text = .f_km.ToString
            End With
        End If

        ' Fracture chart commands are disabled and the fracture results cleared as soon as the
        ' dialog opens, even if it is then cancelled.
        SetGlobalForm()

    End Sub

    Private Sub SetGlobalForm()
        gclsFracTab.IsEnabledFracChartCmds(False)
        gclsFracTab.ResetFracTabResults()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click

        Me.Close()

        ' Only the open tab's flag is cleared: the fracture flag on index 2, else the fatigue flag.
        If frmMain.tabFlawCheck.SelectedIndex = 2 Then 'Frac tab
            gclsFracTab.bFracSCF = 0
        End If

        gbCancel = True
        If frmMain.tabFlawCheck.SelectedIndex <> 2 Then gclsFtgTab.bFtgSCF = 0

    End Sub

    Private Sub CmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHelp.Click

        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\scf.htm")

    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        If CheckFrmVals() = False Then
            Exit Sub
        Else
            If frmMain.tabFlawCheck.SelectedIndex = 1 Then 'Fatigue tab
                With gclsFtgTab
                    ' CSng cannot fail here because CheckFrmVals has already accepted every box.
                    .f_ktm = CSng(txtktm.Text)
                    .f_ktb = CSng(txtktb.Text)
                    .f_Mkmform = CSng(txtMkm.Text)
                    .f_Mkbform = CSng(txtMkb.Text)
                    .f_km = CSng(txtkm.Text)

                    'f_Mkm and f_Mkb are used for estimating KI.  Set their value to f_Mkmform and f_Mkbform
                    'When run the calculations, f_Mkm and f_Mkb are determined from f_Mkmform and f_Mkbform
                    .f_Mkm = .f_Mkmform
                    .f_Mkb = .f_Mkbform

                    ' When all five factors are exactly 1, both tabs' SCF flags are cleared.
                    ' Otherwise the fatigue flag is set.
                    If .f_ktm = 1 And .f_ktb = 1 And .f_Mkm = 1 And .f_Mkb = 1 And .f_km = 1 Then
                        gclsFracTab.bFracSCF = 0
                        .bFtgSCF = 0
                    Else
                        .bFtgSCF = 1
                    End If
                End With
            Else 'Frac tab
                With gclsFracTab
                    .f_ktm = CSng(txtktm.Text)
                    .f_ktb = CSng(txtktb.Text)
                    .f_Mkmform = CSng(txtMkm.Text)
                    .f_Mkbform = CSng(txtMkb.Text)
                    .f_km = CSng(txtkm.Text)

                    'f_Mkm and f_Mkb are used for estimating KI.  Set their value to f_Mkmform and f_Mkbform
                    'When run the calculations, f_Mkm and f_Mkb are determined from f_Mkmform and f_Mkbform
                    .f_Mkm = .f_Mkmform
                    .f_Mkb = .f_Mkbform

                    ' All factors equal to 1 clears both flags, and anything else sets the
                    ' fracture flag.
                    If .f_ktm = 1 And .f_ktb = 1 And .f_Mkm = 1 And .f_Mkb = 1 And .f_km = 1 Then
                        .bFracSCF = 0
                        gclsFtgTab.bFtgSCF = 0
                    Else
                        .bFracSCF = 1
                    End If
                End With
            End If

            ' Both tabs' charts and results are cleared, so nothing computed with the old factors
            ' stays on screen.
            gclsFracTab.ResetFracChart()
            gclsFracTab.ResetFracTabResults()
            gclsFracTab.ResetFracChart()
            gclsFracTab.ResetFracTabResults()
            gclsFtgTab.ResetCGDChrt()
            gclsFtgTab.ResetFtgTabLbls()
            gclsFtgTab.IsEnabledFtgResult(False)

            Me.Close()
        End If

    End Sub

    Private Function CheckFrmVals() As Boolean

        Dim bCheck As Boolean
        Dim tempStr As String

        bCheck = 1

        tempStr = ""

        ' Checks stop at the first bad field, so only one message is shown and focus goes to that
        ' field. Mkm and Mkb are checked first.
        bCheck = CheckField(txtMkm, tempStr, "Mkm")

        If bCheck Then bCheck = CheckField(txtMkb, tempStr, "Mkb")

        If bCheck Then bCheck = CheckField(txtktm, tempStr, "ktm")

        If bCheck Then bCheck = CheckField(txtktb, tempStr, "ktb")

        If bCheck Then bCheck = CheckField(txtkm, tempStr, "km")

        If bCheck = 0 Then
            MessageBox.Show(tempStr, "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        CheckFrmVals = bCheck

    End Function

    ''' <summary>
    ''' sMsg is written only when the field fails. On success it keeps whatever it held before.
    ''' </summary>
    Private Function CheckField(ByRef ctrTXT As System.Windows.Forms.TextBox, ByRef sMsg As String, ByRef sField As String) As Boolean

        Dim bCheck As Boolean

        bCheck = 1

        ' The text is tested with IsNumeric before CSng is called, so non-numeric or empty text
        ' fails here instead of throwing.
        Dim isNum As Boolean = IsNumeric(ctrTXT.Text)

        If Not isNum Then
            ' Focus is moved only to an enabled box.
            If ctrTXT.Enabled = True Then ctrTXT.Focus()
            bCheck = 0
        Else
            ' Both ends are accepted: 1 and 1000 pass, while 0.999 or 1000.5 fail.
            If CSng(ctrTXT.Text) < 1 Or CSng(ctrTXT.Text) > 1000 Then
                If ctrTXT.Enabled = True Then
                    ctrTXT.Focus()
                    modUtils.HighlightTxtVal(ctrTXT)
                End If
                bCheck = 0
            End If
        End If

        If bCheck = 0 Then
            sMsg = "Please enter a value greater than 1 and less than 1000 for " & sField
        End If

        CheckField = bCheck

    End Function

    Private Sub txtkm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtkm.Enter

        modUtils.HighlightTxtVal(txtkm)

    End Sub

    Private Sub txtktb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtktb.Enter

        modUtils.HighlightTxtVal(txtktb)

    End Sub

    Private Sub txtktm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtktm.Enter

        modUtils.HighlightTxtVal(txtktm)

    End Sub

    Private Sub txtMkb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMkb.Enter

        modUtils.HighlightTxtVal(txtMkb)

    End Sub

    Private Sub txtMkm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMkm.Enter

        modUtils.HighlightTxtVal(txtMkm)

    End Sub

End Class
