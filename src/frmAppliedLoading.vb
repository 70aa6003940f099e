' Lets the user edit the pressure and two mechanical loads for the fracture stress form
' frmStressesFrac, reading its current values on load and writing them back only when they
' validate. Load runs SetUnits, SetLbls, SetFrmVals and Enable in turn. When gclsFracTab has
' section type 1 and flaw orientation 1, the second and third boxes hold membrane and bending
' stresses; otherwise they hold axial load and moment. OK and Cancel set frmStressesFrac.mbCancel
' so the caller can tell whether the values were accepted.
Option Strict Off
Option Explicit On
Public Class frmAppliedLoading
	Inherits System.Windows.Forms.Form
	
	Private mfAxialLd As Single
	Private mfPressureAppliedFrm As Single
	Private mfMoment As Single
	
	
    Private Sub cmdOKFrac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOKFrac.Click
		Dim lOK As Boolean
		
		lOK = True
		' The stored fields change only when CheckCSLoads returns True, so the caller never
		' receives a partially validated set.
		lOK = CheckCSLoads
		
		If lOK Then
			With frmStressesFrac
				.mfPressureFrm = mfPressureAppliedFrm
				' This uses the same test as SetFrmVals, so each value goes back to the field it
				' was read from.
				If ((gclsFracTab.iSectionType = 1) And (gclsFracTab.iFlawOrientation = 1)) Then
					.mfMechMemFrm = mfAxialLd
					.mfMechBendFrm = mfMoment
				Else
					.mfAxialFrm = mfAxialLd
					.mfMomentFrm = mfMoment
				End If
				.mbCancel = False
			End With
			Me.Close()
		End If
	End Sub
	
	''' <summary>
	''' Validates the boxes in order (pressure, axial, moment) and stops at the first bad one,
	''' giving it focus. With Option Strict Off, valid text converts implicitly to Single, so "1e3"
	''' is stored as 1000.
	''' </summary>
	Private Function CheckCSLoads() As Boolean
		Dim lOK As Boolean
		Dim lNum As Boolean
		
		lOK = True
		
		' When section type 2 has disabled the pressure box, it is skipped and
		' mfPressureAppliedFrm stays at its default of 0.
		If txtCSLoadPressure.Enabled = True Then
			lNum = IsNumeric(txtCSLoadPressure.Text)
			If lNum = False Then
				MessageBox.Show("Please enter a valid Internal Pressure!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				If txtCSLoadPressure.Enabled = True Then txtCSLoadPressure.Focus()
				lOK = False
			Else
				mfPressureAppliedFrm = txtCSLoadPressure.Text
			End If
		End If
		
		' Axial and moment are checked only if the pressure passed, so at most one message appears
		' per click.
		If lOK = True Then
			lNum = IsNumeric(txtCSLoadAxial.Text)
			If lOK = True And lNum = False Then
                MessageBox.Show("Please enter a valid Axial Load!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCSLoadAxial.Focus()
                lOK = False
            ElseIf lOK = True Then
                mfAxialLd = txtCSLoadAxial.Text
			End If
			
			lNum = IsNumeric(txtCSLoadMoment.Text)
			If lOK = True And lNum = False Then
                MessageBox.Show("Please enter a valid Bending Moment!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtCSLoadMoment.Focus()
                lOK = False
            ElseIf lOK = True Then
                mfMoment = txtCSLoadMoment.Text
			End If
		End If
		
		' Rejects input only when all three values are zero. For example, pressure 0, axial 0 and
		' moment 5 passes, while a disabled pressure with axial 0 and moment 0 fails.
		If lOK = True And mfPressureAppliedFrm = 0 And mfAxialLd = 0 And mfMoment = 0 Then
            MessageBox.Show("Please enter non-zero value(s)!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If txtCSLoadAxial.Enabled = True Then txtCSLoadAxial.Focus()
            lOK = False
		End If
		
		CheckCSLoads = lOK
	End Function
	
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        With frmStressesFrac
            ' Tells frmStressesFrac to keep its existing values.
            .mbCancel = True
        End With
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\frac_stresses.htm")
    End Sub
	
	Private Sub frmAppliedLoading_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		SetUnits()
		SetLbls()
		SetFrmVals()
		Enable()
	End Sub
	
	Private Sub SetUnits()
		' Unit system 0 uses SI labels and any other value uses US customary labels. In both cases
		' the stress case shows stress units instead of force and moment units.
		If gclsFracTab.iFRACUnits = 0 Then
			lblCSUnitsP.Text = "kPa"
			If ((gclsFracTab.iSectionType = 1) And (gclsFracTab.iFlawOrientation = 1)) Then
				lblCSUnitsA.Text = "MPa"
				lblCSUnitsM.Text = "MPa"
			Else
				lblCSUnitsA.Text = "N"
				lblCSUnitsM.Text = "N-mm"
			End If
		Else
            lblCSUnitsP.Text = "psi"
			If ((gclsFracTab.iSectionType = 1) And (gclsFracTab.iFlawOrientation = 1)) Then
                lblCSUnitsA.Text = "psi"
                lblCSUnitsM.Text = "psi"
			Else
                lblCSUnitsA.Text = "lbf"
                lblCSUnitsM.Text = "lbf-in"
			End If
		End If
		
	End Sub
	
	Private Sub SetLbls()
		If ((gclsFracTab.iSectionType = 1) And (gclsFracTab.iFlawOrientation = 1)) Then
			lblCSLoadA.Text = "Primary Membrane (Mech)"
			lblCSLoadM.Text = "Primary Bending (Mech)"
		Else
			lblCSLoadA.Text = "Axial Load:"
			lblCSLoadM.Text = "Bending Moment:"
		End If
	End Sub
	
	Private Sub SetFrmVals()
		txtCSLoadPressure.Text = frmStressesFrac.mfPressureFrm
		If ((gclsFracTab.iSectionType = 1) And (gclsFracTab.iFlawOrientation = 1)) Then
			txtCSLoadAxial.Text = frmStressesFrac.mfMechMemFrm
			txtCSLoadMoment.Text = frmStressesFrac.mfMechBendFrm
		Else
			txtCSLoadAxial.Text = frmStressesFrac.mfAxialFrm
			txtCSLoadMoment.Text = frmStressesFrac.mfMomentFrm
		End If
	End Sub
	
	Private Sub Enable()
		Dim lEnable As Boolean
		
		' Only section type 2 has no internal pressure input. This also decides whether
		' CheckCSLoads validates the pressure box.
		If gclsFracTab.iSectionType = 2 Then
			lEnable = False
		Else
			lEnable = True
		End If
		
		txtCSLoadPressure.Enabled = lEnable
		lblCSLoadP.Enabled = lEnable
		lblCSUnitsP.Enabled = lEnable
		
	End Sub
	
    ''' <summary>
    ''' Each box calls HighlightTxtVal when it gains focus.
    ''' </summary>
    Private Sub txtCSLoadAxial_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSLoadAxial.Enter
        Call HighlightTxtVal(txtCSLoadAxial)
    End Sub

    Private Sub txtCSLoadMoment_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSLoadMoment.Enter
        Call HighlightTxtVal(txtCSLoadMoment)
    End Sub

    Private Sub txtCSLoadPressure_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSLoadPressure.Enter
        Call HighlightTxtVal(txtCSLoadPressure)
    End Sub

End Class
