' Edits the S-N stress load type and the bending and membrane transfer functions held in
' gclsFtgTab. On load it copies the stored values into the controls and runs the load type handler
' so the unit labels match. Picking a load type sets the stress and transfer-function unit strings
' from gclsFtgTab.iFTGUnits, and writes the stress unit to gclsFtgTab.sUnits at once. OK checks
' both text boxes with CheckFormVals, stores the values, enables three controls on frmMain and
' closes. Cancel closes without storing the functions, but any sUnits change made by a selection
' stays.
Option Strict Off
Option Explicit On

Public Class frmStressesSN
    Inherits System.Windows.Forms.Form
	
    'List index used to filter loadtypes
    Dim miListIndex As Short
	
	
	Private Sub frmStressesSN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' SelectedIndexChanged fills the unit labels and sUnits before the form shows. The combo
		' keeps its index between showings, so setting the same index raises no event and the
		' handler is called here too.
		cboLoadType.SelectedIndex = gclsFtgTab.iSNLoadType
		cboLoadType_SelectedIndexChanged(cboLoadType, EventArgs.Empty)
        txtBendingFunc.Text = gclsFtgTab.fBendingFunc.ToString
		txtMembraneFunc.Text = gclsFtgTab.fMembraneFunc.ToString
		
        If giVersion = 3 Then
            Me.Text = Me.Text & " DEMO VERSION"
        End If

        miListIndex = 0
	End Sub
	
	Private Sub cboLoadType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLoadType.Leave
		
		CheckCBOContents(cboLoadType, miListIndex)
		
	End Sub
	
	Private Sub cboLoadType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLoadType.SelectedIndexChanged
		
		Dim stresUnits As String
		Dim trnsfUnits As String
		
		
		If gclsFtgTab.iFTGUnits = 0 Then
			
			' Metric units: index 0 is pressure (kPa), 1 is stress (MPa), 2 is force (N), and any
			' other index, including -1 for no selection, falls to moment; for example, index 2
			' gives "N" and "[MPa/N]".
			Select Case cboLoadType.SelectedIndex
				Case 1 'Stress Load
					
					stresUnits = "MPa"
                    trnsfUnits = "[MPa/MPa]"
				Case 0 'Pressure Load
					
					stresUnits = "kPa"
                    trnsfUnits = "[MPa/kPa]"
				Case 2 'Force Load
					
					stresUnits = "N"
                    trnsfUnits = "[MPa/N]"
				Case Else 'Moment Load
					
					stresUnits = "N-mm"
                    trnsfUnits = "[MPa/N-mm]"
			End Select
			
			
		Else
			
			
			' Non-metric units: indexes 0 and 1 both give psi, and -1 also matches Case Is < 2,
			' unlike the metric branch where it gives the moment units.
			Select Case cboLoadType.SelectedIndex
				Case Is < 2 'Pressure Or Stress Load
					
					stresUnits = "psi"
                    trnsfUnits = "[psi/psi]"
				Case 2 'Force Load
					
					stresUnits = "lbf"
                    trnsfUnits = "[psi/lbf]"
				Case Else 'Moment Load
					
					stresUnits = "lbf-in"
                    trnsfUnits = "[psi/lbf-in]"
			End Select
			
		End If
		
		
		gclsFtgTab.sUnits = stresUnits
        lblLoadUnits.Text = stresUnits
		lblBendFuncUnits.Text = trnsfUnits
		lblMemFuncUnits.Text = trnsfUnits
		gclsFtgTab.sUnits = stresUnits
		
		' Records the index so that the Leave handler passes the latest selection to
		' CheckCBOContents.
		miListIndex = cboLoadType.SelectedIndex
		
	End Sub
	
	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub CmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\snstress.htm")
	End Sub
	
	Private Sub txtBendingFunc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBendingFunc.Enter
		HighlightTxtVal(txtBendingFunc)
	End Sub
	
	Private Sub txtMembraneFunc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMembraneFunc.Enter
		HighlightTxtVal(txtMembraneFunc)
	End Sub
	
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click

        Dim bOKToProceed As Boolean = True
		
        ' CheckFormVals shows its own warning and moves focus, so on failure the dialog just stays
        ' open for correction.
        bOKToProceed = CheckFormVals()

        If bOKToProceed Then

			' The same combo index is stored as both the S-N load type and the fatigue load type.
			gclsFtgTab.iSNLoadType = cboLoadType.SelectedIndex
            gclsFtgTab.iLoadTypeFtg = cboLoadType.SelectedIndex
			' CheckFormVals has already confirmed both texts are numeric before these conversions.
			gclsFtgTab.fBendingFunc = CSng(txtBendingFunc.Text)
			gclsFtgTab.fMembraneFunc = CSng(txtMembraneFunc.Text)
			
            frmMain.cmdFtgReadSPM.Enabled = True
            frmMain.cmdFtgDefineSPM.Enabled = True
            frmMain.lblFtgOR.Enabled = True

            Me.Close()
			
		End If
		
	End Sub

    ''' <summary>
    ''' Membrane is checked first, and bending is checked only if membrane passed, so at most one
    ''' numeric warning appears. Values are rejected if both are zero or if either is negative. For
    ''' example, bending 0 with membrane 0.5 passes, and 0 with 0 fails. With 0 and -1, only the
    ''' negative check fires, because the zero check needs both values to be 0.
    ''' </summary>
    Private Function CheckFormVals() As Boolean

        Dim bOKToProceed As Boolean = True
        Dim bValOK As Boolean

        bValOK = IsNumeric(txtMembraneFunc.Text)

        If Not bValOK Then
            MessageBox.Show("Please enter a numeric value for Membrane Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtMembraneFunc.Focus()
            bOKToProceed = False

        End If

        bValOK = IsNumeric(txtBendingFunc.Text)

        If bOKToProceed And Not bValOK Then
            MessageBox.Show("Please enter a numeric value for Bending Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtBendingFunc.Focus()
            bOKToProceed = False
        End If

        If bOKToProceed Then
            If CType(txtBendingFunc.Text, Single) = 0 And CType(txtMembraneFunc.Text, Single) = 0 Then
                MessageBox.Show("Please enter a valid Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If txtMembraneFunc.Enabled Then txtMembraneFunc.Focus()
                bOKToProceed = False
            End If

            If CType(txtBendingFunc.Text, Single) < 0 Or CType(txtMembraneFunc.Text, Single) < 0 Then
                MessageBox.Show("Please enter a valid Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If txtMembraneFunc.Enabled Then txtMembraneFunc.Focus()
                bOKToProceed = False
            End If
        End If

        Return bOKToProceed

    End Function
End Class
