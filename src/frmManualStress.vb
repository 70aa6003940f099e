' Lets the user type primary membrane and bending stresses by hand for frmStressesFrac. On load it
' sets the unit labels, relabels and shows or hides the second pair of stress boxes, and fills all
' four boxes from frmStressesFrac's values rounded to one decimal. OK runs CheckCSMechanic, which
' parses the boxes into this form's fields. Only if every check passes are those fields copied
' back to frmStressesFrac, with mbCancel set False. Cancel sets mbCancel True and closes, leaving
' the caller's stress values untouched.
Option Strict Off
Option Explicit On
Public Class frmManualStress
	Inherits System.Windows.Forms.Form
	
	'Declare the variables passed-in from frmStressesFrac.vb
	Private mfMemStress1 As Single
	Private mfMemStress2 As Single
	Private mfBendStress1 As Single
	Private mfBendStress2 As Single
	
	
	''' <summary>
	''' Hidden second-set boxes are still filled by SetFrmVals, so they hold numbers and pass
	''' validation later.
	''' </summary>
	Private Sub frmManualStress_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetUnitLbls()
		SetLbls()
		SetVisible()
		SetFrmVals()
	End Sub
	
	
	Private Sub SetUnitLbls()
		'Purpose: set unit labels to be consistent with temperature and counter units
		
		Dim sUnits As String
		
		' A value of 0 selects MPa; any other value selects psi.
		If gclsFracTab.iFRACUnits = 0 Then
			sUnits = "MPa"
		Else
			sUnits = "psi"
		End If
		
		lblPmUnits.Text = sUnits
		lblPbUnits.Text = sUnits
		lblPmUnits2.Text = sUnits
		lblPbUnits2.Text = sUnits
	End Sub
	
	
	Private Sub SetVisible()
		'Purpose: make second set of stress boxes visible or invisible
		
		Dim bVisible As Boolean
		bVisible = False
		
		' CheckState 1 means checked. The second set appears only when all three conditions hold.
		' Otherwise the shared second-set maxima in gclsFracTab are reset to zero, but
		' frmStressesFrac's own second-set fields are left as they are.
		If frmStressesFrac.chkFPorCSMech.CheckState = 1 And gclsFracTab.iFlawType = 2 And gclsFracTab.iSectionType = 1 Then
			bVisible = True
		Else
			gclsFracTab.fMaxMembrane2 = 0
			gclsFracTab.fMaxBending2 = 0
		End If
		
		txtBendStress2.Visible = bVisible
		txtMemStress2.Visible = bVisible
		
		lblPb2.Visible = bVisible
		lblPbUnits2.Visible = bVisible
		lblPm2.Visible = bVisible
		lblPmUnits2.Visible = bVisible
	End Sub
	
	
	Private Sub SetFrmVals()
		'Purpose: populate form box values with module-level variables
		
		With frmStressesFrac
			' Rounds to one decimal place for display, e.g. 12.36 shows as "12.4".
			txtMemStress.Text = Math.Round(.mfMemStress1, 1).ToString
			txtBendStress.Text = Math.Round(.mfBendStress1, 1).ToString
			
			txtMemStress2.Text = Math.Round(.mfMemStress2, 1).ToString
			txtBendStress2.Text = Math.Round(.mfBendStress2, 1).ToString
		End With
	End Sub
	
	
	Private Sub SetLbls()
		'Purpose: change labels when user switches in/out of pseudo CSM
		
		If frmStressesFrac.chkFPorCSMech.CheckState = 1 And gclsFracTab.iFlawType = 2 Then
			lblPm.Text = "Primary Membrane, Pm (Pressure):"
			lblPb.Text = "Primary Bending, Pb (Pressure):"
		Else
			lblPm.Text = "Primary Membrane, Pm:"
			lblPb.Text = "Primary Bending, Pb:"
		End If
	End Sub
	
	
	''' <summary>
	''' Closes without writing any stress back to the calling form.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		frmStressesFrac.mbCancel = True
		
		Me.Close()
	End Sub
	
	
	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
		System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\frac_stresses.htm")
	End Sub
	
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		'Purpose: on command button select, set values to calling form
		
		Dim bOK As Boolean
		bOK = True
		bOK = CheckCSMechanic()
		
		
		If bOK = True Then
			' Reached only when every check passes; on failure the form stays open with focus on
			' the offending box.
			frmStressesFrac.mfMemStress1 = mfMemStress1
			frmStressesFrac.mfMemStress2 = mfMemStress2
			frmStressesFrac.mfBendStress1 = mfBendStress1
			frmStressesFrac.mfBendStress2 = mfBendStress2
			
			frmStressesFrac.mbCancel = False
			
			Me.Close()
		End If
	End Sub
	
	
	Private Function CheckCSMechanic() As Boolean
		
		Dim bOK As Boolean
		Dim bNumber As Boolean
		bOK = True
		
		' With Option Strict Off, the later assignment from Text converts the string to Single
		' implicitly.
		bNumber = IsNumeric(txtMemStress.Text)
		If bNumber = False Then
			bOK = False
		Else
			mfMemStress1 = txtMemStress.Text
		End If
		
		' bOK is False here only when the box is not numeric, so the message and focus follow
		' exactly that case.
		If (bNumber = False Or bOK = False) Then
			MessageBox.Show("Please enter a value for Primary Membrane!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			txtMemStress.Focus()
		End If
		
		
		' Each later box is checked only if every earlier one passed, so one click shows at most
		' one message.
		If bOK = True Then
			bNumber = IsNumeric(txtBendStress.Text)
			If bNumber = False Then
				bOK = False
			Else
				mfBendStress1 = txtBendStress.Text
			End If
			
			If (bNumber = False Or bOK = False) Then
				MessageBox.Show("Please enter a value for Primary Bending!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtBendStress.Focus()
			End If
		End If
		
		
		If bOK = True Then
			bNumber = IsNumeric(txtMemStress2.Text)
			If bNumber = False Then
				bOK = False
			Else
				mfMemStress2 = txtMemStress2.Text
			End If
			
			If (bNumber = False Or bOK = False) Then
				MessageBox.Show("Please enter a value for Primary Membrane!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtMemStress2.Focus()
			End If
		End If
		
		
		If bOK = True Then
			bNumber = IsNumeric(txtBendStress2.Text)
			If bNumber = False Then
				bOK = False
			Else
				mfBendStress2 = txtBendStress2.Text
			End If
			
			If (bNumber = False Or bOK = False) Then
				MessageBox.Show("Please enter a value for Primary Bending!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				txtBendStress2.Focus()
			End If
		End If
		
		
		'check on sums of pm and pb
		'if all are zeros, then error
		
		If (bOK = True) Then
			' Hidden second-set values take part in this test and in the sum below.
			If (mfMemStress1 = 0 And mfMemStress2 = 0 And mfBendStress1 = 0 And mfBendStress2 = 0) Then
				MessageBox.Show("Please enter non-zero value(s)!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				If txtMemStress.Enabled = True Then
					txtMemStress.Focus()
				End If
				bOK = False
			End If
		End If
		
		If (bOK = True) Then
			' Rejects a negative total, e.g. Pm 10 and Pb -15 give -5 and fail, while Pm 10 and Pb
			' -5 give 5 and pass.
			If (mfMemStress1 + mfMemStress2 + mfBendStress1 + mfBendStress2 < 0) Then
				MessageBox.Show("Stress totals < 0!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				If txtMemStress.Enabled = True Then
					txtMemStress.Focus()
				End If
				bOK = False
			End If
		End If
		
		CheckCSMechanic = bOK
	End Function
	
	
	''' <summary>
	''' Passes the box to HighlightTxtVal through a local variable, then assigns the local back to
	''' the field; the three handlers below repeat this for their own boxes.
	''' </summary>
	Private Sub txtBendStress_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBendStress.Enter
		Dim txtBox As System.Windows.Forms.TextBox = txtBendStress
        HighlightTxtVal(txtBox)
		txtBendStress = txtBox
	End Sub
	
	
	Private Sub txtBendStress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBendStress2.Enter
		Dim txtBox As System.Windows.Forms.TextBox = txtBendStress2
        HighlightTxtVal(txtBox)
		txtBendStress2 = txtBox
	End Sub
	
	
	Private Sub txtMemStress_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMemStress.Enter
		Dim txtBox As System.Windows.Forms.TextBox = txtMemStress
        HighlightTxtVal(txtBox)
		txtMemStress = txtBox
	End Sub
	
	
	Private Sub txtMemStress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMemStress2.Enter
		Dim txtBox As System.Windows.Forms.TextBox = txtMemStress2
        HighlightTxtVal(txtBox)
		txtMemStress2 = txtBox
	End Sub
End Class
