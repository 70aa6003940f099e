Option Strict Off
Option Explicit On
''' <summary>
''' Dialog for the spectrum severity check. Values are cached in the member fields while the user
''' switches analysis type, validated by CheckFormVals, then written to gclsRainTab on OK or saved
''' as defaults.
''' </summary>
Public Class frmRainflow_SpmEq
	Inherits System.Windows.Forms.Form
	' variables to store the value obtained from general analysis
	Private mbFormLoad As Boolean 'form load flag
	Private mfThick As Single 'variable to store thickness value
	Private mfDiam As Single 'variable used to store pipe diameter val
	Private mfPlateW As Single 'variable to store plate width val
	Private mdDepth As Double 'variable to store depth val
	Private mdLength As Double 'variable to store length val
	Private miLinear As Integer 'variable to store SN Curve val
	Private mfMemTF As Single 'variable to store membrane transfer funct val
	Private mfBendTF As Single 'variable to store bending transfer funct val
	Private miQYType As Integer 'variable to store analysis type
	''' <summary>
	''' Last selected analysis index, passed to CheckCBOContents when the combo loses focus. It is
	''' updated on every selection change and reset to 0 after load.
	''' </summary>
	Private miListIndex As Integer 'used to check if a different analysis is chosen
	''' <summary>
	''' Combo index of the previous selection. SavePrevVals reads it before it is overwritten, so
	''' values are cached under the type that was being edited.
	''' </summary>
	Private miOldAnalysisType As Integer 'variable to store analysis type
	
	''' <summary>
	''' The order matters. SetQYCombo must fill the combo before SetFormVals sets SelectedIndex, or
	''' the index would be out of range. mbFormLoad stays True until the end so the
	''' SelectedIndexChanged raised during load does not overwrite the cached values with empty
	''' textbox text.
	''' </summary>
	Private Sub frmRainSpmEq_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'set flag that form load is in progress
		mbFormLoad = True
		'set the combobox contents
		SetQYCombo()

		' The SN curve list is rebuilt here. The demo build offers only "Linear".
		cboSNCurve.Items.Clear()
		cboSNCurve.Items.Add("Linear")
		If giVersion = 3 Then
			DemoBckGrndColour() 'set bckgrnd colour of textboxes
			Me.Text = Me.Text & " DEMO VERSION" 'indicate demo form
		Else
			cboSNCurve.Items.Add("Bi-linear")
		End If

		'set the values currently stored in the db
		SetFormVals()
		'set the units labels
		SetUnitsLbls()
		'set flag that form load is finished
		mbFormLoad = False
		'Reset The Listindex
		miListIndex = 0
	End Sub

	Private Sub SetFormVals()
		'stores the form values

		'store general analysis values
		mfThick = gclsRainTab.fQYCThick
		' All cached values must be assigned before cboAnalysisType.SelectedIndex is set below.
		' That assignment raises SelectedIndexChanged, which shows these fields in the textboxes.
		mfDiam = gclsRainTab.fQYCDiam
		mfPlateW = gclsRainTab.fQYCWidth
		mdDepth = gclsRainTab.dQYCDepth
		mdLength = gclsRainTab.dQYCLength
		'sn info
		If gclsRainTab.bQYSNLinear = True Then
			' Index into cboSNCurve: 0 is Linear and 1 is Bi-linear. SaveFormVals and cmdDefaults
			' map it back the other way.
			miLinear = 0 'set to linear
		Else
			miLinear = 1 'set to bi-linear
		End If
		mfMemTF = gclsRainTab.fQYSNMemTF
		mfBendTF = gclsRainTab.fQYSNBendTF
		'bomb proof
		If giVersion = 3 Then
			If gclsRainTab.iLoadUnits = 0 Then
				' The demo build always uses a fixed thickness (12 mm or 0.5 in).
				' txtWallThick_Enter also moves focus away, so it cannot be edited.
				mfThick = 12
			Else
				mfThick = 0.5
			End If
		End If

		'check if this is SN - meaning membrane
		If gclsRainTab.iQYType = 2 And gclsRainTab.iLoadType = 0 Then
			'place the value from the database into both the form and variable
			cboAnalysisType.SelectedIndex = gclsRainTab.iQYType - 1
		Else
			' With load type 0 the combo has no separate entry at this position, so a stored type
			' of 2 is shown one index lower. Otherwise the stored type is the combo index.
			cboAnalysisType.SelectedIndex = gclsRainTab.iQYType
		End If

		'display yield strength and fraction of yield
		txtYS.Text = CStr(Math.Round(gclsRainTab.fQYCys))
		' Fraction is stored as a ratio but shown as a percentage; for example 0.6 is shown as
		' "60". SaveFormVals divides by 100 again.
		txtFraction.Text = CStr(gclsRainTab.fQYCFraction * 100)
	End Sub

	Private Sub SetUnitsLbls()
		'set the units labels according to the unit type
		Dim sThickUnits As String
		Dim sYSUnits As String
		If gclsRainTab.iLoadUnits = 0 Then
			sThickUnits = "mm"
			sYSUnits = "MPa"
		Else
			sThickUnits = "in"
			sYSUnits = "psi"
		End If

		lblPipeDUnits.Text = sThickUnits
		lblWallThickUnits.Text = sThickUnits
		lblYSUnits.Text = sYSUnits
	End Sub
		
	Private Sub SetQYCombo()
		'set the items shown in the combobox according to the load type
		
		'clear the contents of the combo
		Me.cboAnalysisType.Items.Clear()
		'add contents to the combo
		If frmMain.cboTypeLoad.SelectedIndex = 1 Then
			' When the main form's load type index is 1, only two entries are offered, so index 1
			' means SN damage here.
			Me.cboAnalysisType.Items.Add("BS 7910 Crack Growth (Curved Shell)")
			Me.cboAnalysisType.Items.Add("SN Damage Accumulation")
		Else
			Me.cboAnalysisType.Items.Add("BS 7910 Crack Growth (Curved Shell)")
			Me.cboAnalysisType.Items.Add("BS 7910 Crack Growth (Flat Plate)")
			Me.cboAnalysisType.Items.Add("SN Damage Accumulation")
		End If
		'refresh the combo
		Me.cboAnalysisType.Refresh()
		
	End Sub
	
	Private Sub DemoBckGrndColour()
		'procedure to set the background form colour for those only textboxes
		'that show a value - typically for text boxes for the input data only
		txtWallThick.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 102, 102))
		txtWallThick.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(256, 256, 256))
	End Sub
	
	Private Sub txtWallThick_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtWallThick.Enter
		If giVersion = 3 Then
			' In the demo build the thickness box cannot receive focus; focus is passed to OK.
			cmdOK.Focus()
			Exit Sub
		End If
		
		'highlight the box
		modUtils.HighlightTxtVal(Me.txtWallThick)
	End Sub
	
	Private Sub txtDepth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDepth.Enter
		'highlight the box
		modUtils.HighlightTxtVal(Me.txtDepth)
	End Sub
	
	Private Sub txtFraction_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFraction.Enter
		'highlight the box
		modUtils.HighlightTxtVal(Me.txtFraction)
	End Sub
	
	Private Sub txtLength_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLength.Enter
		'highlight the box
		modUtils.HighlightTxtVal(Me.txtLength)
	End Sub
	
	Private Sub txtPipeD_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPipeD.Enter
		'highlight the box
		modUtils.HighlightTxtVal(Me.txtPipeD)
	End Sub
	
	Private Sub txtYS_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtYS.Enter
		'highlight the box
		modUtils.HighlightTxtVal(Me.txtYS)
	End Sub
	
	Private Sub cboAnalysisType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboAnalysisType.Leave
		modUtils.CheckCBOContents(cboAnalysisType, miListIndex)
	End Sub
	
	''' <summary>
	''' SavePrevVals must run before the new type's values are shown, because it reads the textboxes
	''' still holding the old type's entries.
	''' </summary>
	Private Sub cboAnalysisType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboAnalysisType.SelectedIndexChanged
		If mbFormLoad = False Then
			'save the previous values for the units/parameters currently selected unless form is being loaded
			SavePrevVals()
		End If
		'set the labels for the V-K parameters
		SetLbls()
		'set the values for the transfer funcs etc.
		SetAnalysisTypeVals()
		'set item visible or unvisible depending on conditions below
		If (gclsRainTab.iLoadType <> 0 And (Me.cboAnalysisType.SelectedIndex = 0 Or Me.cboAnalysisType.SelectedIndex = 1)) Or (gclsRainTab.iLoadType = 0 And Me.cboAnalysisType.SelectedIndex = 0) Then
			'set to visible
			IsVisibleUnits(True)
		ElseIf (gclsRainTab.iLoadType = 0 And (Me.cboAnalysisType.SelectedIndex = 1)) Or (Me.cboAnalysisType.SelectedIndex = 2) Then
			'set to not visible
			IsVisibleUnits(False)
		End If

		' Recorded after SavePrevVals so the next change caches under this type.
		miOldAnalysisType = Me.cboAnalysisType.SelectedIndex
		'Reset the ListIndex
		miListIndex = Me.cboAnalysisType.SelectedIndex
	End Sub

	''' <summary>
	''' txtWallThick and cboSNCurve share one position on the form, as do txtPipeD and lblSNDetail.
	''' The paired controls are always set to opposite visibility so only one of each pair shows.
	''' </summary>
	Private Sub IsVisibleUnits(ByVal bVisible As Boolean)
		'turn a set of items visible or invisible depending on conditions
		txtWallThick.Visible = bVisible
		cboSNCurve.Visible = Not bVisible
		lblWallThickUnits.Visible = bVisible
		lblPipeDUnits.Visible = bVisible
		'are they enabled
		txtWallThick.Enabled = bVisible
		txtPipeD.Enabled = bVisible
		'the detail string for SN Dmg Accum
		lblSNDetail.Visible = Not bVisible
	End Sub

	Private Sub SetLbls()
		'set the labels depending on the type selected
		Dim sTmpStr As String 'string to hold units temp string
		' Crack growth layout: any load type except 0 with index 0 or 1, or load type 0 with index
		' 0. The same condition is repeated in SetAnalysisTypeVals and the SelectedIndexChanged
		' handler and must be kept in step.
		If (gclsRainTab.iLoadType <> 0 And (Me.cboAnalysisType.SelectedIndex = 0 Or Me.cboAnalysisType.SelectedIndex = 1)) Or (gclsRainTab.iLoadType = 0 And Me.cboAnalysisType.SelectedIndex = 0) Then
			'label must represent thickness or equivalent val
			lblThick.Text = "Thickness, t:"

			'diameter label depends on geo type
			If Me.cboAnalysisType.SelectedIndex = 0 Then
				lblDiameter.Text = "Diameter:" 'set to diameter
			Else
				lblDiameter.Text = "Plate Width:" 'set to plate width
			End If
			lblDepth.Text = "Depth, a:"
			lblLength.Text = "Length, 2c:"
			'set units
			If gclsRainTab.iLoadUnits = 0 Then
				sTmpStr = "mm"
			Else
				sTmpStr = "in"
			End If
			'assign units to labels
			lblDepthUnits.Text = sTmpStr
			lblLengthUnits.Text = sTmpStr
			'visibility of textboxes
			txtPipeD.Visible = True 'set to visible
		ElseIf (gclsRainTab.iLoadType = 0 And Me.cboAnalysisType.SelectedIndex = 1) Or (Me.cboAnalysisType.SelectedIndex = 2) Then
			'label must represent thickness or equivalent val
			lblThick.Text = "SN Curve Option:"
			' In SN mode the depth and length boxes hold the membrane and bending transfer
			' functions. Their unit label is stress per unit load for the current load type.
			lblDiameter.Text = "Detail:"
			lblDepth.Text = "Membrane Stress Transfer Function:"
			lblLength.Text = "Bending Stress Transfer Function:"
			'set units according to load type
			If gclsRainTab.iLoadUnits = 0 Then
				If gclsRainTab.iLoadType = 0 Then
					sTmpStr = "[MPa/kPa]"
				ElseIf gclsRainTab.iLoadType = 2 Then
					sTmpStr = "[MPa/N]"
				ElseIf gclsRainTab.iLoadType = 3 Then
					sTmpStr = "[MPa/N-mm]"
				Else
					sTmpStr = "[MPa/MPa]"
				End If
			Else
				If gclsRainTab.iLoadType = 2 Then
					sTmpStr = "[psi/lbf]"
				ElseIf gclsRainTab.iLoadType = 3 Then
					sTmpStr = "[psi/lbf-in]"
				Else
					sTmpStr = "[psi/psi]"
				End If
			End If
			'assign units to labels
			lblDepthUnits.Text = sTmpStr
			lblLengthUnits.Text = sTmpStr
		End If
	End Sub

	Private Sub SetAnalysisTypeVals()
		'set the values according to the type of geo selected, _
		'showing them in the textboxes
		'do not show transfer funcs if not membrane
		If (gclsRainTab.iLoadType <> 0 And (Me.cboAnalysisType.SelectedIndex = 0 Or Me.cboAnalysisType.SelectedIndex = 1)) Or (gclsRainTab.iLoadType = 0 And Me.cboAnalysisType.SelectedIndex = 0) Then
			'set the thickness textbox values
			txtWallThick.Text = CStr(mfThick)
			'set the units
			If gclsRainTab.iLoadUnits = 0 Then
				'set textboxes to display dims
				txtDepth.Text = Math.Round(mdDepth, 3).ToString
				' Metric dimensions are shown to 3 decimals (for example 3.14159 mm shows as
				' 3.142); imperial ones to 4, and imperial diameter or width to 2.
				txtLength.Text = Math.Round(mdLength, 3).ToString
				If Me.cboAnalysisType.SelectedIndex = 0 Then
					'show diameter
					txtPipeD.Text = CStr(mfDiam)
				Else
					'show plate width
					txtPipeD.Text = CStr(mfPlateW)
				End If
			Else
				'set textboxes to display dims
				txtDepth.Text = Math.Round(mdDepth, 4).ToString
				txtLength.Text = Math.Round(mdLength, 4).ToString
				If Me.cboAnalysisType.SelectedIndex = 0 Then
					'show diameter
					txtPipeD.Text = Math.Round(mfDiam, 2).ToString
				Else
					'show plate width
					txtPipeD.Text = Math.Round(mfPlateW, 2).ToString
				End If
			End If
		ElseIf (gclsRainTab.iLoadType = 0 And Me.cboAnalysisType.SelectedIndex = 1) Or (Me.cboAnalysisType.SelectedIndex = 2) Then
			'pipe diam is not view
			txtPipeD.Visible = False
			'set the textbox values for those geo types that this applies, ie, crk
			txtDepth.Text = CStr(mfMemTF)
			' Transfer functions are shown unrounded.
			txtLength.Text = CStr(mfBendTF)
			'set the curve type
			cboSNCurve.SelectedIndex = miLinear
		End If
	End Sub

	''' <summary>
	''' Caches the textbox entries for the previous type so switching back restores them. Any
	''' non-numeric entry is cached as 0.
	''' </summary>
	Private Sub SavePrevVals()
		'store the current values entered
		If miOldAnalysisType = 0 Or (miOldAnalysisType = 1 And gclsRainTab.iLoadType <> 0) Then 'check if previous was other than membrane
			'set the thickness textbox values
			If IsNumeric(Me.txtWallThick.Text) Then
				mfThick = CSng(Me.txtWallThick.Text)
			Else
				mfThick = 0
			End If
			'check if it is diameter or width
			If miOldAnalysisType = 0 Then
				If IsNumeric(Me.txtPipeD.Text) Then
					mfDiam = CSng(Me.txtPipeD.Text)
				Else
					mfDiam = 0
				End If
			Else
				If IsNumeric(Me.txtPipeD.Text) Then
					mfPlateW = CSng(Me.txtPipeD.Text)
				Else
					mfPlateW = 0
				End If
			End If
			'set the textbox values for those geo types that this applies, ie, crk
			If IsNumeric(Me.txtDepth.Text) Then
				mdDepth = CSng(Me.txtDepth.Text)
			Else
				mdDepth = 0
			End If
			If IsNumeric(Me.txtLength.Text) Then
				mdLength = CSng(Me.txtLength.Text)
			Else
				mdLength = 0
			End If
		ElseIf miOldAnalysisType = 2 Or gclsRainTab.iLoadType = 0 Then 'check if previous is membrane
			'store sn info
			miLinear = Me.cboSNCurve.SelectedIndex
			'set the textbox values for those geo types that this applies, ie,
			If IsNumeric(Me.txtDepth.Text) Then
				mfMemTF = CSng(Me.txtDepth.Text)
			Else
				mfMemTF = 0
			End If
			If IsNumeric(Me.txtLength.Text) Then
				mfBendTF = CSng(Me.txtLength.Text)
			Else
				mfBendTF = 0
			End If
		End If
	End Sub

	Private Sub cmdDefaults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDefaults.Click
		'form vars
		Dim iChoice As Short

		' Defaults are saved only after the same validation used by OK.
		If CheckFormVals() = True Then
			iChoice = MessageBox.Show("Are you sure you would like to set these as your defaults?", "Save Defaults?", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
			'depending on choice
			If iChoice = MsgBoxResult.Yes Then
				'save defaults
				gclsRainTab.fGeoSpmEqDef(1) = If(gclsRainTab.iLoadType = 0 And Me.cboAnalysisType.SelectedIndex = 1, 2, Me.cboAnalysisType.SelectedIndex) 'general
				' Lengths and stress are converted from display units to SI with gfDispToSILinear
				' and gfDispToSIStress before saving. Transfer functions and the SN flag are
				' stored unscaled.
				gclsRainTab.fGeoSpmEqDef(2) = CSng(Me.txtWallThick.Text) * gfDispToSILinear
				'determine if flat plate or shell
				If gclsRainTab.fGeoSpmEqDef(1) < 2 Then
					'determine if it is diameter or plate width
					If Me.cboAnalysisType.SelectedIndex = 0 Then
						gclsRainTab.fGeoSpmEqDef(3) = CSng(Me.txtPipeD.Text) * gfDispToSILinear
						' Whichever geometry is not on screen (width or diameter) is saved from
						' its cached value.
						gclsRainTab.fGeoSpmEqDef(4) = mfPlateW * gfDispToSILinear
					Else
						gclsRainTab.fGeoSpmEqDef(3) = mfDiam * gfDispToSILinear
						gclsRainTab.fGeoSpmEqDef(4) = CSng(Me.txtPipeD.Text) * gfDispToSILinear
					End If
					'store the other fields
					gclsRainTab.fGeoSpmEqDef(5) = CSng(Me.txtDepth.Text) * gfDispToSILinear
					gclsRainTab.fGeoSpmEqDef(6) = CSng(Me.txtLength.Text) * gfDispToSILinear
					'sn info
					If miLinear = 0 Then
						' Item(9) stores 1 for linear and 0 for bi-linear, the reverse of the
						' combo index.
						gclsRainTab.fGeoSpmEqDef(9) = 1
					Else
						gclsRainTab.fGeoSpmEqDef(9) = 0
					End If
					gclsRainTab.fGeoSpmEqDef(10) = mfMemTF
					gclsRainTab.fGeoSpmEqDef(11) = mfBendTF
				Else
					'set undefined value for diam and width
					gclsRainTab.fGeoSpmEqDef(3) = mfDiam * gfDispToSILinear
					gclsRainTab.fGeoSpmEqDef(4) = mfPlateW * gfDispToSILinear
					gclsRainTab.fGeoSpmEqDef(5) = CSng(mdDepth) * gfDispToSILinear
					gclsRainTab.fGeoSpmEqDef(6) = CSng(mdLength) * gfDispToSILinear
					'sn info
					If cboSNCurve.SelectedIndex = 0 Then
						gclsRainTab.fGeoSpmEqDef(9) = 1
					Else
						gclsRainTab.fGeoSpmEqDef(9) = 0
					End If
					gclsRainTab.fGeoSpmEqDef(10) = CSng(Me.txtDepth.Text)
					gclsRainTab.fGeoSpmEqDef(11) = CSng(Me.txtLength.Text)
				End If
				gclsRainTab.fGeoSpmEqDef(7) = CSng(Me.txtYS.Text) * gfDispToSIStress
				' Stored as a ratio; for example "60" becomes 0.6.
				gclsRainTab.fGeoSpmEqDef(8) = CSng(Me.txtFraction.Text) / 100

				'create new file io write as global module object is a class
				Dim newFl As New clsFileIOWrite
				'save the values to the file
				newFl.SaveGeoDefaults()
				' Each save creates its own writer instance.
				newFl = Nothing
			End If
		End If
	End Sub
		
	Private Function CheckFormVals() As Boolean
		'this function checks the input data
		'var:bOK - function return variable
		
		Dim bOk As Boolean
		Dim fMinVal As Single
		Dim fMaxVal As Single
		Dim sMsg As String

		bOk = True
		' And binds tighter than Or, so this reads: index 0, or (index 1 and load type not 0).
		' With load type 0, index 1 is SN damage and goes to the transfer function checks.
		If Me.cboAnalysisType.SelectedIndex = 0 Or Me.cboAnalysisType.SelectedIndex = 1 And gclsRainTab.iLoadType <> 0 Then
			'check the thickenss
			If gclsRainTab.iLoadUnits = 0 Then
				fMinVal = 1
				fMaxVal = 250
			Else
				fMinVal = 0.04
				fMaxVal = 10
			End If
			If Not IsNumeric(txtWallThick.Text) Then
				' ResetFrmControl clears the box, focuses it and sets bOk False. Every later check
				' is gated on bOk, so only the first error is reported.
				ResetFrmControl(Me.txtWallThick, bOk, "Please enter a numeric value.")
			ElseIf IsNumeric(txtWallThick.Text) And (CSng(txtWallThick.Text) < fMinVal Or CSng(txtWallThick.Text) > fMaxVal) Then
				sMsg = "The value entered is outside the allowable range. Please enter a value between " & CStr(fMinVal) & " and " & CStr(fMaxVal) & " for Wall Thickness!"
				ResetFrmControl(Me.txtWallThick, bOk, sMsg)
			End If
			'check that widths/diameters are minimum of twice the wall thickness
			'and less than 10m for geo types - if too big then assume plate
			If bOk = True Then
				'check the units in use
				If gclsRainTab.iLoadUnits = 0 Then
					'check the diameter etc.
					fMinVal = CSng(Me.txtWallThick.Text) * 2
					If Me.cboAnalysisType.SelectedIndex = 0 Then
						fMaxVal = 2500
					Else
						fMaxVal = 10000
					End If
				Else
					fMinVal = CSng(Me.txtWallThick.Text) * 2
					If Me.cboAnalysisType.SelectedIndex = 0 Then
						fMaxVal = 100
					Else
						fMaxVal = 400
					End If
				End If
				'check the diameter/plate width entry
				If Not IsNumeric(txtPipeD.Text) Then
					ResetFrmControl(Me.txtPipeD, bOk, "Please enter a numeric value.")
				ElseIf IsNumeric(txtPipeD.Text) And (CSng(txtPipeD.Text) < fMinVal Or CSng(txtPipeD.Text) > fMaxVal) Then
					'check if it is diameter or plate width for form message
					If Me.cboAnalysisType.SelectedIndex = 0 Then
						sMsg = "The value entered is outside the allowable range. Please enter a value between " & CStr(fMinVal) & " and " & CStr(fMaxVal) & " for Pipe Diameter!"
					Else
						sMsg = "The value entered is outside the allowable range. Please enter a value between " & CStr(fMinVal) & " and " & CStr(fMaxVal) & " for Plate Width!"
					End If
					ResetFrmControl(Me.txtPipeD, bOk, sMsg)
				End If
			End If
			'if ok then check the 2c length and a depth
			If bOk = True Then
				'set the minimum value and the maximum value
				If gclsRainTab.iLoadUnits = 0 Then
					'check the 2c length and a depth
					fMinVal = 0.01
					' Depth must be strictly below 0.95t; for example t = 12 accepts values below
					' 11.4.
					fMaxVal = 0.95 * CSng(Me.txtWallThick.Text)
				Else
					'check the 2c length and a depth
					fMinVal = 0.0004
					fMaxVal = 0.95 * CSng(Me.txtWallThick.Text)
				End If
				'check the depth entry
				If Not IsNumeric(txtDepth.Text) Then
					ResetFrmControl(Me.txtDepth, bOk, "Please enter a numeric value.")
					'check if it falls within the allowable range
				ElseIf IsNumeric(txtDepth.Text) And (CSng(txtDepth.Text) < fMinVal Or CSng(txtDepth.Text) >= fMaxVal) Then
					sMsg = "The value entered is outside the allowable range. Please enter a value between " & CStr(fMinVal) & " and " & CStr(fMaxVal) & " ( 0.95t) for surface flaw depth, a!"
					ResetFrmControl(Me.txtDepth, bOk, sMsg)
				End If
			End If
			If bOk = True Then
				'set the minimum value and the maximum value
				If gclsRainTab.iLoadUnits = 0 Then
					'check the 2c length and a depth
					fMinVal = 0.01
					' Length must be strictly below 0.8 of the diameter or width; for example D =
					' 300 accepts values below 240.
					fMaxVal = 0.8 * CSng(Me.txtPipeD.Text)
				Else
					'check the 2c length and a depth
					fMinVal = 0.0004
					fMaxVal = 0.8 * CSng(Me.txtPipeD.Text)
				End If
				'check the length entry
				If Not IsNumeric(txtLength.Text) Then
					ResetFrmControl(Me.txtLength, bOk, "Please enter a numeric value.")
					'check if it falls within the allowable range
				ElseIf IsNumeric(txtLength.Text) And (CSng(txtLength.Text) < fMinVal Or CSng(txtLength.Text) >= fMaxVal) Then
					sMsg = "The value entered is outside the allowable range. Please enter a value between " & CStr(fMinVal) & " and " & CStr(fMaxVal) & " for flaw length, 2c!"
					ResetFrmControl(Me.txtLength, bOk, sMsg)
				End If
			End If
		Else 'transfer funcs if not K
			bOk = IsNumeric(Me.txtDepth.Text)
			If bOk = False Then
				MessageBox.Show("Please enter a numeric value for Membrane Transfer Function!", _
					"Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				'set the focus
				Me.txtDepth.Focus()
			End If
			'then bending
			If bOk = True Then
				bOk = IsNumeric(Me.txtLength.Text)
				If bOk = False Then
					MessageBox.Show("Please enter a numeric value for Bending Transfer Function!", _
						"Missing Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					'set the focus
					Me.txtLength.Focus()
				End If
			End If
			'check if one of the values is zero then its ok to continue but _
			'check if ant of the values are negative
			If bOk = True Then
				' One transfer function may be zero but not both. Negative values are rejected
				' below.
				If CSng(Me.txtDepth.Text) = 0 And CSng(Me.txtLength.Text) = 0 Then
					MessageBox.Show("Please enter a valid Transfer Function!", "Missing Data", _
					MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					'set the focus
					If txtDepth.Enabled = True Then
						Me.txtDepth.Focus()
						HighlightTxtVal(txtDepth)
					End If
					bOk = False
				End If
				If bOk = True Then
					If CSng(Me.txtDepth.Text) < 0 Or CSng(Me.txtLength.Text) < 0 Then
						MessageBox.Show("Please enter a valid Transfer Function!", "Missing Data", _
						MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
						'set the focus
						If txtDepth.Enabled = True Then
							Me.txtDepth.Focus()
							HighlightTxtVal(txtDepth)
						End If
						bOk = False
					End If
				End If
			End If
		End If
		If bOk = True Then
			'set the minimum value and the maximum value
			If gclsRainTab.iLoadUnits = 0 Then
				' Yield strength range is 65 to 2000 MPa, or 10000 to 300000 psi.
				fMinVal = 65
				fMaxVal = 2000
			Else
				fMinVal = 10000
				fMaxVal = 300000
			End If
			'check the yield strength
			If Not IsNumeric(txtYS.Text) Then
				ResetFrmControl(Me.txtYS, bOk, "Please enter a numeric value.")
				'check if it falls within the allowable range
			ElseIf IsNumeric(txtYS.Text) And (CSng(txtYS.Text) < fMinVal Or CSng(txtYS.Text) > fMaxVal) Then
				sMsg = "The value entered is outside the allowable range. Please enter a value between " & Math.Round(fMinVal, 2).ToString & " and " & Math.Round(fMaxVal, 2).ToString & " for Yield Strength!"
				ResetFrmControl(Me.txtYS, bOk, sMsg)
			End If
		End If
		If bOk = True Then
			'set the minimum value and the maximum value
			fMinVal = 0.0#
			' Zero is rejected by the first test, so the accepted range is above 0 and up to 100
			' inclusive.
			fMaxVal = 100.0#
			'check the fraction of yield entry
			If Not IsNumeric(txtFraction.Text) OrElse CSng(txtFraction.Text) = 0 Then
				ResetFrmControl(Me.txtFraction, bOk, "Please enter a numeric value greater than zero.")
				'check if it falls within the allowable range
			ElseIf IsNumeric(txtFraction.Text) And (CSng(txtFraction.Text) < fMinVal Or CSng(txtFraction.Text) > fMaxVal) Then
				sMsg = "The value entered is outside the allowable range. Please enter a value between " & CStr(fMinVal) & " and " & CStr(fMaxVal) & " for Fraction of Yield!"
				ResetFrmControl(Me.txtFraction, bOk, sMsg)
			End If
		End If

		CheckFormVals = bOk
	End Function

	''' <summary>
	''' Clears the offending entry, focuses it and sets bContinue False before showing the message.
	''' </summary>
	Private Sub ResetFrmControl(ByRef txtBox As System.Windows.Forms.TextBox, ByRef bContinue As Boolean, ByVal sMsg As String)
		'abstracting the error handling for checking form values
		'var:bcontinue - boolean used to indicate to user if it is ok to continue
		'   :smsg - string used to display to user

		'set the content of the box to nothing
		txtBox.Text = ""
		'set the focus to the box
		txtBox.Focus()
		'set bcontinue to false
		bContinue = False
		'show msg to user
		MessageBox.Show(sMsg, "Input Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
	End Sub
	
	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
		System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\qye.htm")
	End Sub
	
	''' <summary>
	''' Unchecks the main form's option when the dialog is cancelled and gclsRainTab.bQYchk is set.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		'set the checkbox to unchecked
		If gclsRainTab.bQYchk Then frmMain.chkLoadQYC.CheckState = System.Windows.Forms.CheckState.Unchecked
		'unload the form
		Me.Close()
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		'form vars go here
		Dim bOK As Boolean
		' Nothing is written to gclsRainTab unless every check passes.
		bOK = CheckFormVals()
		'check if OK chk is ok
		If bOK = True Then
			SaveFormVals()
			' Runs after SaveFormVals so the calculation values are built from the entries just
			' saved.
			gclsRainTab.SetQYECalcVals()
			Me.Close()
		End If
	End Sub

	Private Sub SaveFormVals()
		'save all the values in txtboxes into data object - so that calculations can be done later
		With gclsRainTab
			'set the defaults in the global variable data object
			'set general defaults

			'qy type
			If Me.cboAnalysisType.SelectedIndex = 0 Or .iLoadType <> 0 Then
				' Converts the combo index back to the stored type. With load type 0 and a
				' non-zero index, 1 is added, so index 1 becomes type 2 (SN).
				.iQYType = Me.cboAnalysisType.SelectedIndex
			ElseIf gclsRainTab.iLoadType = 0 Then
				.iQYType = Me.cboAnalysisType.SelectedIndex + 1
			End If

			If .iQYType = 0 Or .iQYType = 1 Then 'General analysis
				'set the other values
				.fQYCThick = CSng(Me.txtWallThick.Text) 'store the wall thickness
				.fQYCDiam = CSng(Me.txtPipeD.Text)
				If .iQYType = 1 Then .fQYCWidth = CSng(Me.txtPipeD.Text)
				.dQYCDepth = CDbl(Me.txtDepth.Text)
				.dQYCLength = CDbl(Me.txtLength.Text)
			Else 'sn dmg accum
				'set sn info
				.fSNMtlSlope = 3 'coded for those present used in db 2005

				' The SN material constants are fixed here rather than read from the form. The
				' intercept differs between the metric and imperial unit systems.
				.dSNMtlCycleLmt = 10000000 '1 * 10 ^ 7
				If .iLoadUnits = 0 Then
					.fSNMtlIntcpt = 12.237
				Else
					.fSNMtlIntcpt = 9.721443
				End If
				'set the type of sn curve
				If cboSNCurve.SelectedIndex = 0 Then 'linear
					.bQYSNLinear = True
					' A second slope of 0 marks a linear curve; bi-linear uses a second slope of
					' 5.
					.fSNMtlSlope2 = 0.0#
				Else 'bi-linear
					.bQYSNLinear = False
					.fSNMtlSlope2 = 5.0# 'hard-code based on db 2h ofdb 2005

				End If
			End If
			'store rainflow tf values if K is the type
			If gclsRainTab.iQYType = 2 Then
				.fQYSNMemTF = CSng(Me.txtDepth.Text)
				.fQYSNBendTF = CSng(Me.txtLength.Text)
			Else 'set curr vals for Rainflow as they are not set on form
				' The transfer functions are not on screen for crack growth, so the cached values
				' are kept.
				.fQYSNMemTF = mfMemTF
				.fQYSNBendTF = mfBendTF
			End If
			.fQYCys = CSng(Me.txtYS.Text)
			.fQYCFraction = CSng(Me.txtFraction.Text) / 100
		End With
	End Sub
End Class
