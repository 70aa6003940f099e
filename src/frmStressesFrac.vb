''' <summary>
''' Collects the primary and secondary stress inputs for a fracture assessment, shows live
''' percent-of-yield feedback, and writes the chosen values into the shared gclsFracTab object once
''' OK passes validation. Load reads the saved settings from gclsFracTab through one of three setup
''' paths chosen by giFracForm. During that setup, mbFrmLoad and mbSStressChk stop the change
''' handlers from opening dialogs or recomputing while code fills the controls. Checkbox and option
''' changes go through helper routines that keep the pressure and mechanical-load checkboxes
''' opposite, and they recompute the secondary membrane stress through SecondaryCalcs and
''' SecondStressCalcs. On OK the form sets the flow stress, validates the inputs, saves them with
''' SaveStressFrac, then rechecks the resulting stresses before it closes.
''' </summary>
Public Class frmStressesFrac
    Inherits System.Windows.Forms.Form
#Region "Module Level Variables"
    'Variables to store values used in Ffrac calcs
    Dim mfQM2 As Single
    ''' <summary>
    ''' Working secondary membrane stress in SI units, set by the proof-load and secondary-stress
    ''' formulas and shown in txtQm after conversion.
    ''' </summary>
    Dim mfTemp2ndMem As Single
    ''' <summary>
    ''' Secondary bending counterpart; every path in this form sets it to 0.
    ''' </summary>
    Dim mfTemp2ndBend As Single
    ''' <summary>
    ''' Flow strength used by SecondStressCalcs: the mean of yield and ultimate strength for the
    ''' material that SecondaryCalcs picks by flaw location.
    ''' </summary>
    Dim mfSigmaFlow As Single
    ''' <summary>
    ''' Re-entry guard for OptManualStressRad; while it is True a nested call returns at once.
    ''' </summary>
    Dim mbUserClick As Boolean
    ''' <summary>
    ''' True only while frmStressesFrac_Load runs; handlers test it to skip dialogs, recalculation
    ''' and the proof-load text handler while controls are filled from saved data.
    ''' </summary>
    Dim mbFrmLoad As Boolean
    ''' <summary>
    ''' Copies of the applied-load and mechanical-stress inputs, loaded from gclsFracTab in
    ''' SetBS7910FormVals and written back in GetFormVals; they are public so other forms can set
    ''' them.
    ''' </summary>
    Public mfAxialFrm, mfPressureFrm, mfMomentFrm, mfMechMemFrm, mfMechBendFrm As Single 'Variables used in MemBendCalcs Func
    ''' <summary>
    ''' Primary (1) and secondary (2) membrane and bending stresses for the load case;
    ''' IncludeSSChkChanged and PostWeldHeatChkChanged restore gclsFracTab.fMaxMembrane/fMaxBending
    ''' from the first pair before recomputing.
    ''' </summary>
    Public mfMemStress1, mfMemStress2, mfBendStress1, mfBendStress2 As Single 'Stores new values after press is calculated
    ''' <summary>
    ''' Re-entry guard for the secondary-stress handlers: while it is True, ProofLdAfterCheckChange,
    ''' ProofLdPriorCheckChange and PostWeldHeatChkChanged exit at once, so unchecking one option
    ''' from inside another does not start a second calculation.
    ''' </summary>
    Dim mbSStressChk As Boolean
    ''' <summary>
    ''' Proof load as an SI stress (PercentYieldVal fills it, as a pressure stress for a curved
    ''' shell) and the proof pressure in SI units; IncludeSSChkChanged zeroes both.
    ''' </summary>
    Dim mfProofStress, mfPressure As Single
    ''' <summary>
    ''' The code uses 1 = max internal pressure, 2 = optLocalStress_1, 3 = applied load, 4 =
    ''' optLocalStress_0; SetPreviousOpt restores the matching option when a dialog is cancelled and
    ''' treats 0 like 1.
    ''' </summary>
    Public miPreviousOpt As Short 'Stores index of the section type selected (FP, CS, or BC)
    ''' <summary>
    ''' Reset to False before the load or stress dialog opens; if it is True after the dialog
    ''' returns, OptCSLoadsRad and OptManualStressRad restore the previous option instead of
    ''' accepting the new one.
    ''' </summary>
    Public mbCancel As Boolean 'Enables the user to click cancel on the msgbox that displays for load or stress input vals
    ''' <summary>
    ''' Axial force in SI units, set by ConvertFracLoadVals and read by the curved-shell and
    ''' flat-plate load calculations.
    ''' </summary>
    Dim mfFracAxial As Single
    ''' <summary>
    ''' Reference stress returned by clsCalcBS79102A.CalcSigmaRef in SecondaryCalcs; it is the
    ''' numerator of the ratio in SecondStressCalcs.
    ''' </summary>
    Dim mfSigmaRef As Single
    ''' <summary>
    ''' Bending moment in SI units, set by ConvertFracLoadVals alongside mfFracAxial.
    ''' </summary>
    Dim mfFracMoment As Single
#End Region
    'Event Procedures
    Private Sub cmdReCalc_SS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReCalc_SS.Click
        RecalcSS()
    End Sub
    ''' <summary>
    ''' Reruns the secondary-stress calculation for the active option, in priority order: proof load
    ''' prior, proof load after, post-weld heat treatment, otherwise the include-secondary-stress
    ''' path.
    ''' </summary>
    Public Sub RecalcSS()
        'This event is executed when the user changes the pressure in the flawcheck window
        If chkProofLd.CheckState = CheckState.Checked And optProofLdPRIOR.Checked = True Then
            ProofLdPriorCheckChange()
        ElseIf chkProofLd.CheckState = CheckState.Checked And optProofLdAFTER.Checked = True Then
            ProofLdAfterCheckChange()
        ElseIf chkPostWeldHeat.CheckState = CheckState.Checked Then
            PostWeldHeatChkChanged()
        Else
            IncludeSSChkChanged()
        End If
        ' Hidden again because txtMaxLoad_TextChanged shows it whenever the pressure changes while
        ' secondary stresses are included.
        cmdReCalc_SS.Visible = False
    End Sub
	''' <summary>
	''' Clears mbBeforeStressFrmLd first so the text-change handlers are live, then holds mbFrmLoad
	''' True so the option helpers only set controls and skip dialogs and recalculations; both flags
	''' are back to False before the enable-state adjustments below.
	''' </summary>
	Private Sub frmStressesFrac_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		gclsFracTab.mbBeforeStressFrmLd = False
		mbFrmLoad = True
		gclsFracTab.Reset_a_c_FormVals()
		
		' Forms 2 and 6 use the pressure-only NG18 layout, form 5 loads the BS7910 values and then
		' applies the AppK restrictions, and every other form uses the BS7910 layout alone.
		If giFracForm = 2 Or giFracForm = 6 Then
			StressOptNG18Load()
		ElseIf giFracForm = 5 Then 
			StressOptBS7910Load()
			StressOptAppKLoad()
        Else
            StressOptBS7910Load()
            txtProofLoadTextChanged()
        End If
		' Cleared after setup so the first user change to any secondary-stress option is
		' processed.
		mbSStressChk = False
		mbFrmLoad = False
        mbUserClick = False
		If giVersion = 3 Then 
			Text = Text & " DEMO VERSION"
		End If
		
		' SET COLORS AND STATES OF OBJECTS WITH APPLIED STRESS REVIEW VALUES
		If optAppliedLoad.Enabled = False Or optAppliedLoad.Checked = False Then 
			cmdFPAppliedStress.Enabled = False
		ElseIf optAppliedLoad.Enabled = True And optAppliedLoad.Checked = True Then 
			cmdFPAppliedStress.Enabled = True
		End If
		
		' SET COLORS AND STATES OF OBJECTS WITH LOCAL STRESS REVIEW VALUES
		If optLocalStress_0.Enabled = False Or optLocalStress_0.Checked = False Then 
			cmdFPLocalStress.Enabled = False
		ElseIf optLocalStress_0.Enabled = True And optLocalStress_0.Checked = True Then 
			cmdFPLocalStress.Enabled = True
		End If
		
		' With secondary stresses off, the entry boxes show 0 so stale values are not saved.
		If chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Unchecked Then 
			txtQb.Text = 0
			txtQm.Text = 0
		End If
		' The curved-shell local-stress option does not use the max-pressure entry, so that box
		' and its labels are disabled.
		If optLocalStress_1.Enabled And optLocalStress_1.Checked Then IsEnabledMaxLoad(False)

		' Runs now that mbFrmLoad is False, so the proof-load percentage label and the secondary
		' membrane value are computed from the loaded text.
		If txtProofLoad.Enabled Then
			txtProofLoadTextChanged()
		End If
		
		' A location-1 flaw with secondary stresses takes hand-entered values, so the proof-load
		' and post-weld choices are cleared and disabled and the saved Qm/Qb are restored.
		If chkIncludeSS.CheckState = Windows.Forms.CheckState.Checked And gclsFracTab.iFlawLocation = 1 Then 
			'Include SS is checked
			'Enable secondary stress fields, unless flaw location is BM in which case disabled & defaulted to 0
			IsEnabledSStresses(True)
			fraSSOpts.Enabled = True
			IsEnabledSSChks(False)
			IsEnabledProofLd(False)
			txtProofLoad.Text = 0
			chkProofLd.CheckState = System.Windows.Forms.CheckState.Unchecked
			optProofLdAFTER.Checked = False
			optProofLdPRIOR.Checked = False
			
			chkPostWeldHeat.CheckState = System.Windows.Forms.CheckState.Unchecked 
			
			'Set secondary membrane & bending stresses
			txtQm.Text = gclsFracTab.f2ndMemFrm
			txtQb.Text = gclsFracTab.f2ndBendFrm
		End If
	End Sub
	
	''' <summary>
	''' Fixes the flaw at location 1, shows the saved max pressure, and disables the
	''' secondary-stress, applied-load and local-stress controls, leaving only the internal-pressure
	''' option checked and editable.
	''' </summary>
	Private Sub StressOptNG18Load()
		SetNG18FormVals()
		EnableSSOpts(False)
		IsEnabledSStresses(False)
		SetUnitsLbls()
		IsEnabledAppliedLd(False)
		IsEnabledOpts(False)
		optLocalStress_1.Enabled = False
		cmdCSLocalStress.Enabled = False
		chkIncludeSS.Enabled = False
		chkCSIntPLoad.Enabled = True
		chkCSIntPLoad.CheckState = CheckState.Checked
		IsEnabledPressureChks(True)
		optMaxPipeIntP.Checked = True
		txtMaxLoad.Enabled = True
	End Sub
	
	Private Sub SetNG18FormVals()
		gclsFracTab.iFlawLocation = 1
        txtMaxLoad.Text = CStr(gclsFracTab.fMaxPressureForm)
	End Sub
	
	Private Sub EnableSSOpts(ByVal bEnable As Boolean)
		IsEnabledSSChks(bEnable)
		IsEnabledProofLoad(bEnable)
	End Sub
	
	''' <summary>
	''' Also switches the proof-load option buttons; IsEnabledProofLoad covers only the value entry.
	''' </summary>
	Private Sub IsEnabledSSChks(ByVal bEnable As Boolean)
		fraSSOpts.Enabled = bEnable
		chkPostWeldHeat.Enabled = bEnable
		chkProofLd.Enabled = bEnable
		optProofLdAFTER.Enabled = bEnable
		optProofLdPRIOR.Enabled = bEnable
	End Sub
	
	''' <summary>
	''' Wider than IsEnabledProofLoad: it also switches the before/after option buttons and
	''' lblPercent.
	''' </summary>
	Private Sub IsEnabledProofLd(ByVal bEnabled As Boolean)
		optProofLdAFTER.Enabled = bEnabled
		optProofLdPRIOR.Enabled = bEnabled
		lblProofLoad.Enabled = bEnabled
		txtProofLoad.Enabled = bEnabled
		lblProofPercent.Enabled = bEnabled
		lblProofLoadUnits.Enabled = bEnabled
		lblPercent.Enabled = bEnabled
	End Sub
	
	''' <summary>
	''' Switches only the proof-load value box and its labels, leaving the option buttons as they
	''' are.
	''' </summary>
	Private Sub IsEnabledProofLoad(ByVal bEnable As Boolean)
		txtProofLoad.Enabled = bEnable
		lblProofLoad.Enabled = bEnable
		lblProofLoadUnits.Enabled = bEnable
		lblProofPercent.Enabled = bEnable
	End Sub
	
	Private Sub IsEnabledSStresses(ByVal bEnable As Boolean)
		fraSecondStresses.Enabled = bEnable
		lblQm.Enabled = bEnable
		txtQm.Enabled = bEnable
		lblQmUnits.Enabled = bEnable
		lblQb.Enabled = bEnable
		txtQb.Enabled = bEnable
		lblQbUnits.Enabled = bEnable
	End Sub
	
	''' <summary>
	''' Picks unit captions from iFRACUnits (0 gives kPa for pressure and MPa for stress, otherwise
	''' psi). The proof load is a pressure for a curved shell (section type 1) and a stress
	''' otherwise, so its unit and caption follow the section type.
	''' </summary>
	Private Sub SetUnitsLbls()
		Dim sSSUnits As String
		Dim sPfUnits As String
		Dim sUnits As String
		
		If gclsFracTab.iFRACUnits = 0 Then 
			sUnits = "kPa"
			sSSUnits = "MPa"
		Else
			sUnits = "psi"
			sSSUnits = "psi"
		End If
		
		If gclsFracTab.iSectionType = 1 Then 
			If gclsFracTab.iFRACUnits = 0 Then 
				sPfUnits = "kPa"
			Else
				sPfUnits = "psi"
			End If
			lblProofLoad.Text = "Magnitude of the Proof Load (Pressure)"
		Else
			If gclsFracTab.iFRACUnits = 0 Then 
				sPfUnits = "MPa"
			Else
				sPfUnits = "psi"
			End If
			lblProofLoad.Text = "Magnitude of the Proof Load (Stress)"
		End If
		
		lblProofLoadUnits.Text = sPfUnits
		lblMaxLoadUnits.Text = sUnits
		lblQmUnits.Text = sSSUnits
		lblQbUnits.Text = sSSUnits
	End Sub
	
	Private Sub IsEnabledAppliedLd(ByVal bEnabled As Boolean)
		optAppliedLoad.Enabled = bEnabled
		chkFPorCSMech.Enabled = bEnabled
		lblFPorCS.Enabled = bEnabled
	End Sub
	
	Private Sub IsEnabledOpts(ByVal bEnable As Boolean)
		optInSurface.Enabled = bEnable
		optOutSurface.Enabled = bEnable
		optLocalStress_0.Enabled = bEnable
		cmdFPLocalStress.Enabled = bEnable
	End Sub
	
	''' <summary>
	''' Order matters: the section options are set first, then the saved values, the
	''' secondary-stress state and the prior-proof flag, then the unit captions; the fracture chart
	''' commands are disabled.
	''' </summary>
	Private Sub StressOptBS7910Load()
		SetSectionType()
		SetBS7910FormVals()
		SetSecondStress()
		SetProofLoad()
		SetUnitsLbls()
		gclsFracTab.IsEnabledFracChartCmds(False)
	End Sub
	
	Private Sub SetSectionType()
		If gclsFracTab.iSectionType = 1 Then 
			SetCSStressOpts()
		Else
			SetFPStressOpts()
		End If
	End Sub
	
	''' <summary>
	''' Restores the inner or outer surface and, from iCSLoading, either the mechanical path
	''' (applied load or local stress, by bStressPLoad) or the pressure path (max pressure or local
	''' stress, by iStressesFracOpt), recording the choice in miPreviousOpt. SetCSThru then
	''' overrides this for a through flaw.
	''' </summary>
	Private Sub SetCSStressOpts()
		chkCSIntPLoad.Enabled = True
		chkFPorCSMech.Enabled = True
		lblFPorCS.Enabled = True
        With gclsFracTab
			If .iCSINOUT = 1 Then 
				optInSurface.Checked = True
			Else
				optOutSurface.Checked = True
			End If
			
            If .iCSLoading = 2 Then
                chkFPorCSMech.CheckState = CheckState.Checked
                ' Called directly so the mechanical-load enable states are applied even when the
                ' checkbox was already checked and no CheckStateChanged event fires.
                chkFPorCSMechStateChanged()
                If (.bStressPLoad = True) Then
                    optAppliedLoad.Checked = True
                    miPreviousOpt = 3
                Else
                    optLocalStress_0.Checked = True
                    miPreviousOpt = 4
                    cmdFPLocalStress.Enabled = True
                End If
            Else
                chkCSIntPLoadStateChanged()
                If (.iStressesFracOpt = 1) Then
                    optMaxPipeIntP.Checked = True
                    miPreviousOpt = 1
                    cmdFPAppliedStress.Enabled = False
                Else
                    optLocalStress_1.Checked = True
                    miPreviousOpt = 2
                    cmdCSLocalStress.Enabled = True
                End If
            End If
		End With
		SetCSThru()
	End Sub
	
	Private Sub chkFPorCSMech_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFPorCSMech.CheckStateChanged
		chkFPorCSMechStateChanged()
	End Sub
	
	''' <summary>
	''' Clears the primary-stress options and keeps the mechanical and internal-pressure checkboxes
	''' opposite; a flat plate (section type 2) always keeps mechanical loading checked. Setting
	''' chkCSIntPLoad raises that box's handler, which mirrors the state back onto this one.
	''' </summary>
	Private Sub chkFPorCSMechStateChanged()
		With gclsFracTab
            optAppliedLoad.Checked = False
            optLocalStress_0.Checked = False
            optLocalStress_1.Checked = False
			If .iSectionType = 2 Then chkFPorCSMech.CheckState = CheckState.Checked
			
			If chkFPorCSMech.CheckState = CheckState.Checked Then 
				chkCSIntPLoad.CheckState = CheckState.Unchecked
				optAppliedLoad.Enabled = True
				optLocalStress_0.Enabled = True
				cmdFPLocalStress.Enabled = True
				IsEnabledPressureChks(False)
				
				If optAppliedLoad.Checked Then
					OptCSLoadsRad()
				ElseIf optLocalStress_0.Checked Then 
					OptManualStressRad(0)
				End If
			ElseIf .iSectionType = 1 Then 
				chkCSIntPLoad.CheckState = CheckState.Checked
			Else
				chkFPorCSMech.CheckState = CheckState.Checked
				chkCSIntPLoad.CheckState = CheckState.Unchecked
				optAppliedLoad.Enabled = False
			End If
			
			' The inner/outer surface choice applies only to a surface flaw (type 1) in a curved
			' shell under mechanical loading.
			If .iSectionType = 1 And .iFlawType = 1 And chkFPorCSMech.CheckState = CheckState.Checked Then 
				optOutSurface.Enabled = True
				optInSurface.Enabled = True
			Else
				optOutSurface.Enabled = False
				optInSurface.Enabled = False
			End If
			' After the reset above, a review button stays enabled only if its option is checked.
			If optAppliedLoad.Checked = False Then cmdFPAppliedStress.Enabled = False
			If optLocalStress_0.Checked = False Then cmdFPLocalStress.Enabled = False
		End With
	End Sub
	
	Private Sub chkCSIntPLoad_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCSIntPLoad.CheckStateChanged
		chkCSIntPLoadStateChanged()
	End Sub
	
	''' <summary>
	''' Counterpart of chkFPorCSMechStateChanged. Checking it unchecks mechanical loading and
	''' enables the pressure controls. Unchecking it checks mechanical loading and disables the
	''' max-pressure entry. Forms 2 and 6 keep it checked whatever the user does.
	''' </summary>
	Private Sub chkCSIntPLoadStateChanged()
		'Sets form for stresses from internal pressure in pipe or pressure vessel
		'Make option the preference
		If giFracForm = 2 Or giFracForm = 6 Then chkCSIntPLoad.CheckState = CheckState.Checked
		If chkCSIntPLoad.CheckState = CheckState.Checked Then
			chkFPorCSMech.CheckState = CheckState.Unchecked
			CSPressureEnable()
			IsEnabledPressureChks(True)
            ' The curved-shell local-stress review button stays enabled only if that option is the
            ' one selected.
            If Not (optLocalStress_1.Checked) Then cmdCSLocalStress.Enabled = False

        Else
            chkFPorCSMech.CheckState = CheckState.Checked
            optMaxPipeIntP.Checked = False
            txtMaxLoad.Enabled = False
            cmdCSLocalStress.Enabled = False
        End If
	End Sub
	
	''' <summary>
	''' For forms 2 and 6 the curved-shell local-stress option and its button are left untouched, so
	''' the NG18 setup keeps them disabled.
	''' </summary>
	Private Sub IsEnabledPressureChks(ByVal bEnable As Boolean)
		lblPercent.Enabled = bEnable
		lblMaxLoadUnits.Enabled = bEnable
		optMaxPipeIntP.Enabled = bEnable
		If giFracForm <> 2 And giFracForm <> 6 Then
			optLocalStress_1.Enabled = bEnable
			cmdCSLocalStress.Enabled = bEnable
		End If
	End Sub
	
	''' <summary>
	''' Outside form load this opens the applied-loading dialog with bStressPLoad set. A cancel
	''' restores the earlier option; otherwise option 3 is recorded, and during load the secondary
	''' stresses are switched off.
	''' </summary>
	Private Sub OptCSLoadsRad()
		optAppliedLoad.Checked = True
		If Not mbFrmLoad Then
			gclsFracTab.bStressPLoad = True
			frmAppliedLoading.ShowDialog()
		End If
		If Not mbCancel Then
			If mbFrmLoad Then DisableSS()
			miPreviousOpt = 3
		Else
			SetPreviousOpt()
		End If
	End Sub
	
	''' <summary>
	''' Turns off and clears every secondary-stress control. mbSStressChk is held True so the
	''' check-state changes made here do not start the proof-load or post-weld handlers.
	''' </summary>
	Private Sub DisableSS()
		mbSStressChk = True
		IsEnabledSSChks(False)
		IsEnabledProofLd(False)
		IsEnabledSStresses(False)
		txtProofLoad.Text = 0
		chkProofLd.CheckState = CheckState.Unchecked
		optProofLdAFTER.Checked = False
		optProofLdPRIOR.Checked = False
		chkPostWeldHeat.CheckState = CheckState.Unchecked
        chkIncludeSS.CheckState = CheckState.Unchecked
		txtQm.Text = 0
		txtQb.Text = 0
		mbSStressChk = False
	End Sub
	
	''' <summary>
	''' Restores the option recorded in miPreviousOpt after a cancelled dialog; 0 acts like 1 and
	''' any value other than 0 to 3 acts like 4. The checkbox changes made here raise their own
	''' handlers, which set the related enable states.
	''' </summary>
	Private Sub SetPreviousOpt()
		If miPreviousOpt = 1 Or miPreviousOpt = 0 Then
			chkCSIntPLoad.CheckState = CheckState.Checked
			optMaxPipeIntP.Checked = True
        ElseIf miPreviousOpt = 2 Then
            chkCSIntPLoad.CheckState = CheckState.Checked
            optLocalStress_1.Checked = True
            cmdCSLocalStress.Enabled = True
        ElseIf miPreviousOpt = 3 Then
            chkFPorCSMech.CheckState = CheckState.Checked
            optAppliedLoad.Checked = True
            cmdFPLocalStress.Enabled = False
            cmdFPAppliedStress.Enabled = True
        Else
            chkFPorCSMech.CheckState = CheckState.Checked
            optLocalStress_0.Checked = True
            cmdFPLocalStress.Enabled = True
            cmdFPLocalStress.Enabled = True
            cmdFPAppliedStress.Enabled = False
        End If

        SetCSThru()
    End Sub

    ''' <summary>
    ''' A through flaw (type 2) in a curved shell is limited here to mechanical loading, so the
    ''' pressure checkbox is disabled and mechanical loading is forced on.
    ''' </summary>
    Private Sub SetCSThru()
        If gclsFracTab.iSectionType = 1 And gclsFracTab.iFlawType = 2 Then
            chkCSIntPLoad.Enabled = False
            chkFPorCSMech.CheckState = CheckState.Checked
        End If
    End Sub
	
	''' <summary>
	''' Index 0 selects optLocalStress_0 with cmdFPLocalStress, and 1 selects optLocalStress_1 with
	''' cmdCSLocalStress. Outside load it clears bStressPLoad and opens frmManualStress. A cancel
	''' restores the previous option; otherwise 4 or 2 is recorded. Index is ByRef but never
	''' written.
	''' </summary>
	Private Sub OptManualStressRad(ByRef Index As Short)
		If Not mbUserClick Then
			mbUserClick = True
			If Index = 0 Then
				optLocalStress_0.Checked = True
				If optLocalStress_0.Enabled Then cmdFPLocalStress.Enabled = True
			Else
				optLocalStress_1.Checked = True
				If optLocalStress_1.Enabled Then cmdCSLocalStress.Enabled = True
			End If
			gclsFracTab.bStressPLoad = False
			If Not mbFrmLoad Then frmManualStress.ShowDialog()
			If Not mbCancel Then
				If mbFrmLoad Then DisableSS()
				If Index = 0 Then
					miPreviousOpt = 4
				Else
					miPreviousOpt = 2
				End If
			Else
				SetPreviousOpt()
			End If
			mbUserClick = False
		End If
	End Sub
	
	Private Sub CSPressureEnable()
		lblpressureStress.Enabled = True
		lblMaxLoadUnits.Enabled = True
		lblPercent.Enabled = True
		optAppliedLoad.Enabled = False
		IsEnabledOpts(False)
	End Sub
	
	''' <summary>
	''' Mechanical loading is the only path for this section type, so the pressure checkbox, the
	''' max-pressure entry and the curved-shell local-stress controls are disabled; the saved
	''' bStressPLoad picks applied load (3) or local stress (4).
	''' </summary>
	Private Sub SetFPStressOpts()
		chkFPorCSMech.CheckState = CheckState.Checked
		chkCSIntPLoad.CheckState = CheckState.Unchecked
		
		If gclsFracTab.bStressPLoad Then
			optAppliedLoad.Checked = True
			miPreviousOpt = 3
		Else
			optLocalStress_0.Checked = True
			miPreviousOpt = 4
			cmdFPLocalStress.Enabled = True
		End If
		
		chkCSIntPLoad.Enabled = False
		optMaxPipeIntP.Enabled = False
		optLocalStress_1.Enabled = False
		cmdCSLocalStress.Enabled = False
		lblpressureStress.Enabled = False
		
		IsEnabledMaxLoad(False)
    End Sub
	
	Private Sub IsEnabledMaxLoad(ByVal bEnabled As Boolean)
		txtMaxLoad.Enabled = bEnabled
		lblMaxLoadUnits.Enabled = bEnabled
		lblPercent.Enabled = bEnabled
	End Sub
	
	''' <summary>
	''' Reads the stored flaw size and form values. Entry mfCnt − 1 = 1 of the depth and length
	''' arrays is converted to SI and used for the ratios; for example, a = 5 and c = 20 give a/c =
	''' 0.25, and with t = 25, a/t = 0.2.
	''' </summary>
	Private Sub SetBS7910FormVals()
		Dim daDepth() As Double
		Dim dcLength() As Double
		Dim fThick As Single
		
		With gclsFracTab
            fThick = CSng(.fWallThickForm * gfDispToSILinear)

            daDepth = .md_aDepth
            dcLength = .md_cLength
            .mfCnt = 2
            daDepth(.mfCnt - 1) = daDepth(.mfCnt - 1) * gfDispToSILinear
            dcLength(.mfCnt - 1) = dcLength(.mfCnt - 1) * gfDispToSILinear
            .f_acRatio = CSng(daDepth(.mfCnt - 1) / dcLength(.mfCnt - 1))
            .f_atRatio = CSng(daDepth(.mfCnt - 1) / fThick)

			txtQm.Text = CStr(.f2ndMemFrm)
			txtQb.Text = CStr(.f2ndBendFrm)
			
            ' Non-zero values below 1 or above 10000 are shown in exponent form, so 0.5 appears as
            ' 5.0000E-01.
            If .f2ndMemFrm <> 0 Then
                If .f2ndMemFrm < 1 Or .f2ndMemFrm > 10000 Then txtQm.Text = .f2ndMemFrm.ToString("0.0000E+00")
            End If
			If .f2ndBendFrm <> 0 Then
				If .f2ndBendFrm < 1 Or .f2ndBendFrm > 10000 Then txtQb.Text = .f2ndBendFrm.ToString("0.0000E+00")
			End If
			
			' The max pressure is shown to one decimal place.
			txtMaxLoad.Text = System.Math.Round(CDbl(.fMaxPressureForm), 1)
			txtProofLoad.Text = .fProofLoad.ToString()
            ' The module copies are loaded here so that GetFormVals writes the same values back
            ' unless a dialog changed them.
            mfMemStress1 = .fMaxMemFrm
            mfBendStress1 = .fMaxBendFrm
            mfMemStress2 = .fMaxMemFrm2
            mfBendStress2 = .fMaxBendFrm2
            mfPressureFrm = .fMaxPFrm
            mfAxialFrm = .fAxialFrm
            mfMomentFrm = .fMomentFrm
            mfMechMemFrm = .fMechMemFrm
            mfMechBendFrm = .fMechBendFrm
		End With
	End Sub
	
	''' <summary>
	''' If secondary stresses are included, this enables their controls and re-checks post-weld heat
	''' treatment, or re-checks proof load with its saved value when bChkPfLdAfter or bCheckPfLd is
	''' set. Otherwise DisableSS clears everything. Post-weld stays disabled for a location-1 flaw.
	''' </summary>
	Private Sub SetSecondStress()
		chkIncludeSS.Enabled = True
		
		With gclsFracTab
			If .bIncludeSStress Then
				'Check the included SS chkbox & enable SS
				chkIncludeSS.CheckState = CheckState.Checked
				EnableSS()
				If .iFlawLocation = 1 Then chkPostWeldHeat.Enabled = False
				'If it is specified as post weld heat treatment
				If .bChkPostWeld Then
					chkPostWeldHeat.CheckState = CheckState.Checked
					'If it has been proof loaded
				ElseIf .bChkPfLdAfter Then 
					SetProofLd()
					optProofLdAFTER.Checked = True
					IsEnabledProofLoad(True)
				ElseIf .bCheckPfLd Then 
					SetProofLd()
					optProofLdAFTER.Checked = True
					IsEnabledProofLoad(True)
				End If
			Else
				chkIncludeSS.CheckState = CheckState.Unchecked
				DisableSS()
			End If
		End With
	End Sub
	
	''' <summary>
	''' The proof-load and post-weld choices are enabled only for flaw locations above 1; the stress
	''' boxes and the option frame are enabled in every case.
	''' </summary>
	Private Sub EnableSS()
		'NB Automated calcs if not base metal
		If gclsFracTab.iFlawLocation > 1 Then chkProofLd.Enabled = True
		IsEnabledSStresses(True)
		fraSSOpts.Enabled = True
		If gclsFracTab.iFlawLocation <> 1 Then chkPostWeldHeat.Enabled = True
	End Sub
	
	''' <summary>
	''' Enables and checks proof loading and restores its saved value; the caller chooses which
	''' option button to check.
	''' </summary>
	Private Sub SetProofLd()
		chkProofLd.Enabled = True
		optProofLdAFTER.Enabled = True
		optProofLdPRIOR.Enabled = True
		chkProofLd.CheckState = CheckState.Checked
		txtProofLoad.Text = CStr(gclsFracTab.fProofLoad)
	End Sub
	
	Private Sub SetProofLoad()
		If gclsFracTab.bCheckPfLd Then
			optProofLdPRIOR.Checked = True
		Else
			optProofLdPRIOR.Checked = False
		End If
	End Sub
	
	''' <summary>
	''' Applied on top of the BS7910 values for form 5: the secondary-stress, applied-load and
	''' surface/flat-plate controls are disabled and only the curved-shell local-stress option is
	''' enabled.
	''' </summary>
	Private Sub StressOptAppKLoad()
		EnableSSOpts(False)
		IsEnabledSStresses(False)
		SetUnitsLbls()
		IsEnabledAppliedLd(False)
		IsEnabledOpts(False)
		optLocalStress_1.Enabled = True
		chkIncludeSS.Enabled = False
	End Sub
	
	Private Sub txtProofLoad_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProofLoad.Enter
		HighlightTxtVal(txtProofLoad)
	End Sub
	
	Private Sub txtProofLoad_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProofLoad.TextChanged
		txtProofLoadTextChanged()
	End Sub
	
	''' <summary>
	''' Runs only after the form has loaded. For numeric text it shows the percent of yield and
	''' recomputes the secondary membrane stress. Proof load prior uses 1.1·QM2 − 0.8·proof stress
	''' capped at QM2 (QM2 = 300 and proof 250 give 130), relying on mfQM2 left by an earlier call.
	''' Proof load after reruns SecondaryCalcs.
	''' </summary>
	Private Sub txtProofLoadTextChanged()
		Dim bIsTxtValNumeric As Boolean
		Dim fPfLdVal, fPercentYield As Single
		Dim sPressStresses_PD As String = ""
		
		If Not gclsFracTab.mbBeforeStressFrmLd Then
			If Not mbFrmLoad Then
				bIsTxtValNumeric = IsNumeric(txtProofLoad.Text)
				If bIsTxtValNumeric Then
					fPfLdVal = CSng(txtProofLoad.Text)
					PercentYieldVal(fPercentYield, fPfLdVal, sPressStresses_PD)
					lblProofPercent.Text = sPressStresses_PD & fPercentYield & "% of Yield."
					If optProofLdPRIOR.Checked Then
						mfTemp2ndMem = CSng(1.1 * mfQM2 - 0.8 * mfProofStress)
						If mfTemp2ndMem > mfQM2 Then mfTemp2ndMem = mfQM2
					ElseIf optProofLdAFTER.Checked Then 
						SecondaryCalcs(mfPressure)
					End If
					
					If mfTemp2ndMem < 0 Then mfTemp2ndMem = 0
					
					mfTemp2ndBend = 0
					' The value is converted to display units only when iFRACUnits is 1 (psi); it
					' is then shown to one decimal place.
					If gclsFracTab.iFRACUnits = 1 And Not mbFrmLoad Then mfTemp2ndMem = CSng(mfTemp2ndMem * gfSIStressToDisp)
					txtQm.Text = CStr(System.Math.Round(mfTemp2ndMem, 1))
					
					' The label uses a different colour at or above 100 % of yield and black
					' below.
					If fPercentYield >= 100 Then
                        lblProofPercent.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(612, 0, 0))
                    Else
                        lblProofPercent.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                    End If
                ElseIf txtProofLoad.Text = "." Then
                    txtProofLoad.Text = "0."
                    txtProofLoad.SelectionStart = Len(txtProofLoad.Text)
                Else
                    MessageBox.Show("The text entered is not numeric! Please enter a valid number.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If
			End If
		End If
	End Sub
	
	
	
	''' <summary>
	''' Converts the entered value to an SI stress and returns it as a percent of yield. For section
	''' type 2 the value is a stress; for type 1 it is a pressure turned into a stress by
	''' clsCalcFtg.PressureStress from the shell radii. Both text handlers call it, and each call
	''' overwrites mfProofStress. For example, 150 against a yield of 300 gives 50.0.
	''' </summary>
	Private Sub PercentYieldVal(ByRef fYieldPf As Single, ByVal ftxtVal As Single, ByRef sOrientText As String)
		Dim fhoopstress, finnerrad, fouterrad As Single
		
		With gclsFracTab
            If ftxtVal <> 0 And .iSectionType = 2 Then
                mfProofStress = CSng(ftxtVal * gfDispToSIStress)
            ElseIf ftxtVal <> 0 And .iSectionType = 1 Then
                Dim ClsFtg As clsCalcFtg
                mfPressure = CSng(ftxtVal * gfDispToSIPress)
                ClsFtg = New clsCalcFtg
                ClsFtg.mfPipeDForm = gclsFracTab.fPipeDForm
                ClsFtg.mfWallThickForm = gclsFracTab.fWallThickForm
                ClsFtg.miFlawOrientation = gclsFracTab.iFlawOrientation
                ClsFtg.miCSINOUT = gclsFracTab.iCSINOUT
                ClsFtg.miCSThinThickWall = gclsFracTab.iCSThinThickWall

                ClsFtg.GetRadii(finnerrad, fouterrad)
                ClsFtg.PressureStress(fouterrad, finnerrad, mfPressure, fhoopstress)
                ClsFtg = Nothing
                mfProofStress = fhoopstress
            ElseIf ftxtVal = 0 Then
                mfProofStress = 0
            End If
			
			' Yield depends on the location: 1 uses fYs, 2 uses fYsWM, and any other location uses
			' fMinYs, each converted to SI.
			If .iFlawLocation = 1 Then
                fYieldPf = CSng(.fYs * gfDispToSIStress)
			ElseIf .iFlawLocation = 2 Then 
                fYieldPf = CSng(.fYsWM * gfDispToSIStress)
			Else
                fYieldPf = CSng(.fMinYs * gfDispToSIStress)
			End If
			
			' With a zero yield an error box appears and sOrientText is left unchanged.
			If fYieldPf <> 0 Then
				fYieldPf = CSng(System.Math.Round(mfProofStress / fYieldPf * 100, 1))
			Else
                MessageBox.Show("Stresse calculation error! - Percent of yield - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
			End If
			
			' The prefix depends on the section type and, for a curved shell, on flaw orientation
			' 1 (hoop) or 2 (axial).
			If .iSectionType = 1 Then
				If .iFlawOrientation = 1 Then
					sOrientText = "Internal pressure generates a hoop stress of "
				ElseIf .iFlawOrientation = 2 Then 
					sOrientText = "Internal pressure generates an axial stress of "
				End If
			Else
				sOrientText = "The stress is "
			End If
		End With
    End Sub

    ''' <summary>
    ''' Sets mfQM2 to the yield and mfSigmaFlow to the mean of yield and UTS for the flaw location
    ''' (yield 300 and UTS 500 give 400). Outside load it then recomputes the primary stresses at
    ''' fPressure and gets sigma-ref from clsCalcBS79102A, passing the proof stress when a proof
    ''' option is active. It runs SecondStressCalcs unless post-weld heat treatment is checked.
    ''' </summary>
    Private Sub SecondaryCalcs(ByRef fPressure As Single)
        Dim bProofValue As Boolean
        Dim dTempStore_2a, dTempStore_2c As Double
        Dim clsSS As clsCalcBS79102A

        With gclsFracTab
            'Sets Material Flow Strength & Sigma Ref Values From User Inputs

            If (.iFlawLocation = 1) Then
                mfQM2 = CSng(.fYs * gfDispToSIStress)
                mfSigmaFlow = CSng(((.fYs * gfDispToSIStress) + (.fUTS * gfDispToSIStress)) / 2)
            ElseIf (.iFlawLocation = 2 And Not .bParallel) Then
                mfQM2 = CSng(.fYsWM * gfDispToSIStress)
                mfSigmaFlow = CSng(((.fYsWM * gfDispToSIStress) + (.fUTSWM * gfDispToSIStress)) / 2)
            ElseIf (.iFlawLocation = 3 Or (.iFlawLocation = 2 And .bParallel)) Then
                mfQM2 = CSng(.fMinYs * gfDispToSIStress)
                mfSigmaFlow = CSng(((.fMinYs * gfDispToSIStress) + (.fMinUTS * gfDispToSIStress)) / 2)
            End If

            If Not mbFrmLoad Then
                GetMaxMemBend(fPressure)

                If chkProofLd.Checked And (optProofLdAFTER.Checked Or optProofLdPRIOR.Checked) Then
                    bProofValue = True
                Else
                    bProofValue = False
                End If

                ' The last flaw-size entries are saved here and written back after the sigma-ref
                ' calculation, so whatever that calculation leaves in them does not persist.
                dTempStore_2a = .md_aDepth(.mfCnt - 1)
                dTempStore_2c = .md_cLength(.mfCnt - 1)
                clsSS = New clsCalcBS79102A
                clsSS.SetCalcVars()
                clsSS.CalcSigmaRef(bProofValue, mfProofStress, True, mfSigmaRef)
                clsSS.GetCalcVars()
                clsSS.Dispose()
                clsSS = Nothing

                .md_aDepth(.mfCnt - 1) = dTempStore_2a
                .md_cLength(.mfCnt - 1) = dTempStore_2c

                If chkPostWeldHeat.CheckState = CheckState.Unchecked Then SecondStressCalcs()
            End If

        End With
    End Sub

	''' <summary>
	''' Fills gclsFracTab.fMaxMembrane/fMaxBending in display units and copies them to
	''' fPSF_OrigMem/fPSF_OrigBend. For a curved shell with neither local-stress option, the
	''' membrane term is the pressure stress at fPressure and bending is 0. A local-stress selection
	''' leaves the current values as they are. A flat plate with applied loads uses FPLoadCalcs.
	''' </summary>
	Private Sub GetMaxMemBend(ByRef fPressure As Single)
		Dim fnommemstress_renamed, finnerrad, fouterrad As Single
		Dim ClsFtg As clsCalcFtg
		
		With gclsFracTab
            If .iSectionType = 1 Then
			    If Not optLocalStress_0.Checked And Not optLocalStress_1.Checked Then
                    ClsFtg = New clsCalcFtg
                    ClsFtg.mfPipeDForm = gclsFracTab.fPipeDForm
                    ClsFtg.mfWallThickForm = gclsFracTab.fWallThickForm
                    ClsFtg.miFlawOrientation = gclsFracTab.iFlawOrientation
                    ClsFtg.miCSINOUT = gclsFracTab.iCSINOUT
                    ClsFtg.miCSThinThickWall = gclsFracTab.iCSThinThickWall

                    ClsFtg.GetRadii(finnerrad, fouterrad)
                    ClsFtg.PressureStress(fouterrad, finnerrad, fPressure, fnommemstress_renamed)
                    ClsFtg = Nothing

                    .fMaxMembrane = CSng(fnommemstress_renamed * gfSIStressToDisp)
                    .fMaxBending = 0

                    ' A circumferential flaw (orientation 2) under applied mechanical loading also
                    ' takes the axial-force and moment stresses.
                    If .iCSLoading = 2 And .iFlawOrientation = 2 And optAppliedLoad.Checked Then CSMechCircLoadCalcs(fouterrad, finnerrad)

                    ' For any flaw type other than 2 the secondary components are added into the
                    ' primary ones; a type-2 flaw keeps them separate in
                    ' fMaxMembrane2/fMaxBending2.
                    If .iFlawType <> 2 Then
                        .fMaxMembrane = .fMaxMembrane + .fMaxMembrane2
                        .fMaxBending = .fMaxBending + .fMaxBending2
                    End If
                End If
            ElseIf (.iSectionType = 2 AndAlso optAppliedLoad.Checked) Then
                FPLoadCalcs()
            End If
            .fPSF_OrigMem = .fMaxMembrane
            .fPSF_OrigBend = .fMaxBending
        End With
    End Sub
	'This sub is called when loads are applied to a CS
	Private Sub CSMechCircLoadCalcs(ByRef fOuterRad As Single, ByRef finnerrad As Single)
		' Turns the axial force and moment into stresses on a thin ring: area π(ro² − ri²) and
		' section modulus π·rm³·t, with rm the mean radius. The moment stresses at the inner and
		' outer fibres give a mean (membrane) and a half-difference (bending); for example, 96 and
		' 100 give 98 and 2.
		Dim fmyOut As Single
		Dim farea, fSigAx As Single
		Dim cmmstress(4) As Single
		
		With gclsFracTab
            'Axial Mem
            farea = CSng(3.14159 * (fOuterRad ^ 2 - finnerrad ^ 2))
            'Find Section Modulus
            fmyOut = CSng(3.14159 * ((fOuterRad + finnerrad) / 2) ^ 3 * (.fWallThickForm * gfDispToSILinear))
            'Secondary Mem & Bending
            fSigAx = mfFracAxial / farea
            cmmstress(1) = mfFracMoment * finnerrad / fmyOut
            cmmstress(2) = mfFracMoment * fOuterRad / fmyOut
            cmmstress(3) = (cmmstress(1) + cmmstress(2)) / 2
            cmmstress(4) = cmmstress(2) - cmmstress(3)
            ' add load stresses to original pressure stresses
            ' and convert SI stress to English value unit
            If (.iFlawType = 2) Then
                .fMaxMembrane2 = CSng((fSigAx + cmmstress(3)) * gfSIStressToDisp)
                If (.iCSINOUT = 1) Then
                    .fMaxBending2 = CSng(-1 * cmmstress(4) * gfSIStressToDisp)
                ElseIf (.iCSINOUT = 2 Or .iFlawType = 2) Then
                    .fMaxBending2 = CSng(cmmstress(4) * gfSIStressToDisp)
                End If
            Else

                .fMaxMembrane = CSng(((.fMaxMembrane * gfDispToSIStress) + fSigAx + cmmstress(3)) * gfSIStressToDisp)

                If .iCSINOUT = 1 Then 'where Csinout is set by forminit when the loads are into the shell
                    .fMaxBending = CSng(-1 * cmmstress(4) * gfSIStressToDisp)
                ElseIf .iCSINOUT = 2 Or .iFlawType = 2 Then 'loads are inward radial
                    .fMaxBending = CSng(cmmstress(4) * gfSIStressToDisp)
                End If
            End If
            .fCSCircThruMoment = CSng(cmmstress(3) * gfSIStressToDisp)
		End With
	End Sub
	
	
	Private Sub FPLoadCalcs()
		' Membrane = force / (t·b) and bending = M·(t/2)/I, with I = t²·A/12 = b·t³/12, which
		' gives 6M/(b·t²). For example, t = 0.01, b = 0.1 and M = 100 give 600/0.00001 = 6.0E+07
		' before conversion to display units.
		Dim farea, fInertia As Single
		Dim ftfrm, fbfrm As Single
		
		With gclsFracTab
            ftfrm = CSng(.fWallThickForm * gfDispToSILinear)
            fbfrm = CSng(.fPlateWidthForm * gfDispToSILinear)
            farea = ftfrm * fbfrm
            .fMaxMembrane = CSng(mfFracAxial / farea * gfSIStressToDisp)
            fInertia = CSng(ftfrm ^ 2 * farea / 12)
            .fMaxBending = CSng(mfFracMoment * (ftfrm / 2) / fInertia * gfSIStressToDisp)
		End With
		
	End Sub
	'This sub takes the stress calculated from the internal pressure (sx, sy) and combined load stresses
	'and adds them to give an all inclusive stress
	Private Sub SecondStressCalcs()
        ' Applies when proof load is absent or applied after, without post-weld: QM2·(1.4 −
        ' σref/σflow), capped at QM2. For example, QM2 = 300, σref = 200 and σflow = 400 give 300
        ' × 0.9 = 270. A zero flow strength raises an error and leaves txtQm unchanged.
        If chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked And (Not chkProofLd.Checked And Not optProofLdPRIOR.Checked) And Not chkPostWeldHeat.Checked Or chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked And (chkProofLd.Checked And optProofLdAFTER.Checked) And Not chkPostWeldHeat.Checked Then
            If (mfSigmaFlow <> 0) Then
                mfTemp2ndMem = CSng(mfQM2 * (1.4 - mfSigmaRef / mfSigmaFlow))
            Else
                MessageBox.Show("Stress Form - Material Flow Strength - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End If
            If (mfTemp2ndMem > mfQM2) Then mfTemp2ndMem = mfQM2
            mfTemp2ndBend = 0
        ElseIf chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked And Not chkProofLd.Checked And Not chkPostWeldHeat.Checked Then
            mfTemp2ndMem = mfQM2
        End If
		
		' The SI value is always converted to display units here and shown to one decimal place; a
		' negative result is shown as 0.
		Dim fTempQM As Single = CSng(mfTemp2ndMem * gfSIStressToDisp)
		If mfTemp2ndMem >= 0 And chkProofLd.CheckState = System.Windows.Forms.CheckState.Checked And optProofLdAFTER.Checked Then
			txtQm.Text = CStr(System.Math.Round(fTempQM, 1))
		ElseIf mfTemp2ndMem >= 0 And Not optProofLdAFTER.Checked Then 
			txtQm.Text = CStr(System.Math.Round(fTempQM, 1))
		Else
			txtQm.Text = "0"
		End If
	End Sub
	
	Private Sub optProofLdAFTER_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optProofLdAFTER.CheckedChanged
		ProofLdAfterCheckChange()
	End Sub
	
	''' <summary>
	''' Outside load it unchecks post-weld, whose handler is blocked by mbSStressChk. For a flaw
	''' location above 1, with the option active and a non-negative numeric proof load, it reruns
	''' txtProofLoadTextChanged, then focuses the proof-load box.
	''' </summary>
	Private Sub ProofLdAfterCheckChange()
        'NB This option is available if include based BM stresses (SS) and if apply post weld heat radio and proof load checked and proof load after selected or prior to selection
        If mbSStressChk = True Then Exit Sub
		If Not mbFrmLoad Then
			mbSStressChk = True 'Begin resetting
			chkPostWeldHeat.CheckState = System.Windows.Forms.CheckState.Unchecked 'All other options are set to false
		End If
		If Not mbFrmLoad Then
			If chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked And (chkProofLd.Checked And optProofLdAFTER.Checked) And gclsFracTab.iFlawLocation > 1 Then
				If IsNumeric(txtProofLoad.Text) AndAlso CSng(txtProofLoad.Text) >= 0 Then
					txtProofLoadTextChanged()
				End If
				If txtProofLoad.Enabled = True Then txtProofLoad.Focus()
			End If
			mbSStressChk = False 'turns mbsstresschk(process is completed) false for rest of session
		End If
	End Sub
	
	Private Sub optProofLdPRIOR_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optProofLdPRIOR.CheckedChanged
		ProofLdPriorCheckChange()
	End Sub
	
	''' <summary>
	''' Counterpart for proof load prior. It has no flaw-location test, and it focuses the box
	''' instead when the text is not a non-negative number.
	''' </summary>
	Private Sub ProofLdPriorCheckChange()
        'NB This option is available if the {include based BM stresses (SS)} is checked if the proof load prior to welding is a viable option
        If mbSStressChk = True Then Exit Sub
		If Not mbFrmLoad Then 'setting
			mbSStressChk = True
			chkPostWeldHeat.CheckState = CheckState.Unchecked 'if change this also change proofldafter
		End If
		If Not mbFrmLoad Then 'recalculating
            If (chkProofLd.Checked And optProofLdPRIOR.Checked) Then
                If IsNumeric(txtProofLoad.Text) AndAlso CSng(txtProofLoad.Text) >= 0 Then
                    txtProofLoadTextChanged()
                Else
                    txtProofLoad.Focus()
                End If
            End If
			mbSStressChk = False
		End If
	End Sub
	
	Private Sub chkPostWeldHeat_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkPostWeldHeat.CheckStateChanged
		PostWeldHeatChkChanged()
	End Sub
	
	''' <summary>
	''' Outside load this unchecks proof load and restores the entered primary stresses. When
	''' checked, it sets QM2 to a fixed fraction of yield (0.3 for a non-parallel location 2 or 3,
	''' otherwise 0.2) and shows it; a weld yield of 400 at location 2 gives 120. When unchecked, it
	''' reruns SecondaryCalcs at zero pressure.
	''' </summary>
	Private Sub PostWeldHeatChkChanged()
		If mbSStressChk = True Then Exit Sub
		If Not mbFrmLoad Then
			mbSStressChk = True 'This gets reset when sub is complete
			chkProofLd.CheckState = CheckState.Unchecked
			With gclsFracTab
				.fMaxMembrane = mfMemStress1
				.fMaxBending = mfBendStress1
				If chkPostWeldHeat.CheckState = System.Windows.Forms.CheckState.Checked Then
					IsEnabledProofLoad(False)
					If Not mbFrmLoad Then
						If Not .bParallel And .iFlawLocation = 2 Then
							mfQM2 = CSng(0.3 * .fYsWM)
						ElseIf Not .bParallel And .iFlawLocation = 3 Then 
							mfQM2 = CSng(0.3 * .fMinYs)
						Else
							mfQM2 = CSng(0.2 * .fMinYs)
						End If
						txtQm.Text = CStr(System.Math.Round(mfQM2, 1))
					End If
				Else
                    mfPressure = 0
                    SecondaryCalcs(mfPressure)
                End If
                mbSStressChk = False ' This is part of the setting, if it is in recalculating the code does not go through this sub
            End With
		End If
	End Sub
	
	Private Sub chkIncludeSS_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIncludeSS.CheckStateChanged
		IncludeSSChkChanged()
	End Sub
	
	''' <summary>
	''' Restores the entered primary stresses. Outside load it checks that some primary load is
	''' non-zero for the selected path; if none is and the user answers No, the box is unchecked and
	''' this handler runs again through CheckStateChanged. Then a location above 1 gets QM
	''' automatically, location 1 gets manual entry, and unchecking clears everything.
	''' </summary>
	Private Sub IncludeSSChkChanged()
        mfProofStress = 0
        mfPressure = 0
        gclsFracTab.fMaxMembrane = mfMemStress1
        gclsFracTab.fMaxBending = mfBendStress1
        Dim bSStressChk As Boolean
        If Not mbFrmLoad Then
            ' The empty Then branch means the data is present and work continues; the confirmation
            ' appears only when every clause fails, and an unchecked box always passes through the
            ' last clause.
            If chkCSIntPLoad.CheckState = System.Windows.Forms.CheckState.Checked And optMaxPipeIntP.Checked And IsNumeric(txtMaxLoad.Text) AndAlso CSng(txtMaxLoad.Text) <> 0 _
                 Or (chkCSIntPLoad.CheckState = System.Windows.Forms.CheckState.Checked And optLocalStress_1.Checked And (mfMemStress1 <> 0 Or mfBendStress1 <> 0) Or mfMemStress2 <> 0 Or mfBendStress2 <> 0) _
                 Or chkFPorCSMech.CheckState = System.Windows.Forms.CheckState.Checked And optAppliedLoad.Checked And gclsFracTab.iSectionType = 1 And gclsFracTab.iFlawOrientation = 1 And mfPressureFrm <> 0 _
                 Or chkFPorCSMech.CheckState = System.Windows.Forms.CheckState.Checked And optAppliedLoad.Checked And (mfPressureFrm <> 0 Or mfAxialFrm <> 0 Or mfMomentFrm <> 0) _
                 Or (chkFPorCSMech.CheckState = System.Windows.Forms.CheckState.Checked And optLocalStress_0.Checked And (mfMemStress1 <> 0 Or mfBendStress1 <> 0) Or mfMemStress2 <> 0 Or mfBendStress2 <> 0) _
                 Or chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ElseIf MessageBox.Show("Primary stresses are used to calculate secondary stresses. Are you sure both primary stress values (or pressure) should be 0?", "Missing data", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = System.Windows.Forms.DialogResult.No Then
                chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Unchecked
                Exit Sub
            End If
            If chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked And Not mbFrmLoad And gclsFracTab.iFlawLocation > 1 And Not bSStressChk Then
                bSStressChk = True
                ' bParallel follows the main form's selection: index 0 means parallel.
                If (frmMain.cboFracOpt1.SelectedIndex = 0) Then
                    gclsFracTab.bParallel = True
                Else
                    gclsFracTab.bParallel = False
                End If
                EnableSS()
                SecondaryCalcs(mfPressure)
            ElseIf chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked And gclsFracTab.iFlawLocation = 1 And Not mbFrmLoad Then
                IsEnabledSStresses(True)
                fraSSOpts.Enabled = True
                If Not mbFrmLoad Then txtQm.Focus()
            Else
                DisableSS()
            End If
        End If
    End Sub

	''' <summary>
	''' Checking proof load defaults to the after option and clears post-weld; unchecking clears
	''' both options. For a flaw location above 1 with neither proof load nor post-weld, the
	''' secondary stress is recomputed at zero pressure.
	''' </summary>
	Private Sub chkProofLd_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkProofLd.CheckStateChanged
		If chkProofLd.Checked Then
			If Not optProofLdAFTER.Checked And Not optProofLdPRIOR.Checked Then optProofLdAFTER.Checked = True
			chkPostWeldHeat.CheckState = System.Windows.Forms.CheckState.Unchecked
			IsEnabledProofLd(True)
		Else
            optProofLdAFTER.Checked = False
            optProofLdPRIOR.Checked = False
            IsEnabledProofLd(False)
        End If
		If gclsFracTab.iFlawLocation > 1 And Not chkProofLd.Checked And Not chkPostWeldHeat.Checked Then 
            mfPressure = 0
            PfLdSecondaryCalcs(mfPressure)
		End If
	End Sub
	
	''' <summary>
	''' Disables the proof-load entry and restores the primary stresses before SecondaryCalcs, so
	''' the result reflects no proof load.
	''' </summary>
	Private Sub PfLdSecondaryCalcs(ByRef fPressure As Single)
		DisableProofLoad()
		gclsFracTab.fMaxMembrane = mfMemStress1
		gclsFracTab.fMaxBending = mfBendStress1
		SecondaryCalcs(fPressure)
	End Sub
	
	Private Sub DisableProofLoad()
		txtProofLoad.Enabled = False
		lblProofPercent.Enabled = False
		lblProofLoad.Enabled = False
		lblProofLoadUnits.Enabled = False
		lblPercent.Enabled = False
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Private Sub cmdCSLocalStress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCSLocalStress.Click
        OptManualStressRad(1)
	End Sub
	
	''' <summary>
	''' Reopens the applied-loading dialog without changing the selected option or miPreviousOpt.
	''' </summary>
	Private Sub cmdFPAppliedStress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFPAppliedStress.Click
		frmAppliedLoading.ShowDialog()
	End Sub
	
	Private Sub cmdFPLocalStress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFPLocalStress.Click
		OptManualStressRad(0)
	End Sub
	
	Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
		System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", System.Windows.Forms.HelpNavigator.Topic, "html\frac_stresses.htm")
	End Sub
	
	''' <summary>
	''' Order matters: the flow stress is set first because CheckLoads compares against it, and
	''' SaveStressFrac runs before CheckValidStress because that check reads the stresses it
	''' computes. The form closes only if every check passes, resetting mbMultiStress and
	''' miNodeCount.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		'Checks to make sure they have selected an option
		Dim fTotStressP As Single
		Dim bProceedCalcs As Boolean
		
		SetFlowStress()
		bProceedCalcs = CheckFrmVals(fTotStressP)
		If bProceedCalcs Then
			SaveStressFrac()
			bProceedCalcs = CheckValidStress()
		End If
		If bProceedCalcs Then
			SetGlobalFormFrac()
			
			' Not binds to the comparison, so this test holds for any form other than 2 and 6.
			If giFracForm = 0 Or giFracForm = 3 Or (Not giFracForm = 2 And Not giFracForm = 6) Or ((giFracForm = 0 Or giFracForm = 1) And gclsFracTab.iSectionType = 1 And Not gclsFracTab.iFracGeoOpts = 2) Then 
				frmMain.cmdFracOpts.Enabled = True
			End If
			
			If giFracForm = 5 Then 
				' Combined stress for form 5: 1.5·ktm·Pm + ktb·(Pb + (km − 1)·Pm). For example,
				' ktm = ktb = km = 1, Pm = 100 and Pb = 50 give 150 + 50 = 200.
				gclsFracTab.fStressAppK = CSng(1.5 * (gclsFracTab.f_ktm * gclsFracTab.fMaxMembrane) + gclsFracTab.f_ktb * (gclsFracTab.fMaxBending + (gclsFracTab.f_km - 1) * gclsFracTab.fMaxMembrane))
				
				Dim clsAppK As clsCalcAppK
				clsAppK = New clsCalcAppK
				clsAppK.mfMinYs = gclsFracTab.fMinYs
				Dim dScaling As Double = clsAppK.SetScale()
				clsAppK.Dispose()
				clsAppK = Nothing
				
				' The stress is divided by the minimum yield times the clsCalcAppK scale factor; a
				' ratio of 1 or more keeps the form open.
				Dim fTempStresVal As Double = gclsFracTab.fStressAppK * gfDispToSIStress / (gclsFracTab.fMinYs * gfDispToSIStress * dScaling)
				
				If fTempStresVal >= 1 Then 
                    MessageBox.Show("The applied stress is larger that the flow stress of the material. " & ControlChars.CrLf & "The applied stress is " & System.Math.Round(gclsFracTab.fStressAppK, 0).ToString & " " & gclsFracTab.sUnits & ", and the stress to flow stress ratio is : " & System.Math.Round(fTempStresVal, 3).ToString & ControlChars.CrLf & "Please reduce the applied stresses.", "Load Data Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    bProceedCalcs = False
				End If
			End If
			
			If bProceedCalcs Then
				gclsFracTab.mbMultiStress = False
				gclsFracTab.miNodeCount = 1
				Me.Close()
			End If
		End If
	End Sub
	
	''' <summary>
	''' Flow stress is the mean of yield and UTS: parent metal for location 1, weld metal for 2, and
	''' the lower of the two means for 3 (parent 300/500 gives 400 and weld 350/550 gives 450, so
	''' 400). Forms 2 and 6 add a fixed amount to parent yield instead. Other locations leave
	''' fFlowStress unchanged.
	''' </summary>
	Private Sub SetFlowStress()
		Dim fBSFlowStress1, fBSFlowStress2 As Single
		
		With gclsFracTab
            If (giFracForm <> 6 AndAlso giFracForm <> 2) Then
                If (.iFlawLocation = 1) Then
                    .fFlowStress = CSng((.fYs + .fUTS) / 2)
                ElseIf (.iFlawLocation = 2) Then
                    .fFlowStress = CSng((.fYsWM + .fUTSWM) / 2)
                ElseIf (.iFlawLocation = 3) Then
                    fBSFlowStress1 = CSng((.fYs + .fUTS) / 2)
                    fBSFlowStress2 = CSng((.fYsWM + .fUTSWM) / 2)
                    If (fBSFlowStress1 < fBSFlowStress2) Then
                        .fFlowStress = fBSFlowStress1
                    Else
                        .fFlowStress = fBSFlowStress2
                    End If
                End If
            ElseIf (giFracForm = 6 OrElse giFracForm = 2) Then
                .fFlowStress = CSng(.fYs + 68.9476)
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Each check runs only if the earlier ones passed: a primary option is selected, the max
	''' pressure is valid on the pressure path, secondary stresses are within limits when included,
	''' and curved-shell ratios are in range on the mechanical path.
	''' </summary>
	Private Function CheckFrmVals(ByRef fTotStressP As Single) As Boolean
		Dim bCheckFrmVals As Boolean
		
		bCheckFrmVals = True
		If Not optAppliedLoad.Checked And Not optLocalStress_0.Checked And Not optLocalStress_1.Checked And Not optMaxPipeIntP.Checked Then
            bCheckFrmVals = False
            MessageBox.Show("No primary stress/loading option has been selected!" & ControlChars.CrLf & "Please select an option to continue.", "Missing Data", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
        End If
		'Code to check the max pressure value
		If bCheckFrmVals And chkCSIntPLoad.CheckState = System.Windows.Forms.CheckState.Checked And optMaxPipeIntP.Checked Then bCheckFrmVals = CheckLoads(fTotStressP)
		
        If bCheckFrmVals = True And chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked Then
            bCheckFrmVals = CheckSStresses()
        End If

        If bCheckFrmVals = True AndAlso gclsFracTab.iSectionType = 1 AndAlso chkFPorCSMech.CheckState = CheckState.Checked Then
            bCheckFrmVals = CheckRatios()
        End If
		
		CheckFrmVals = bCheckFrmVals
	End Function
	
	''' <summary>
	''' A non-numeric or non-positive max pressure fails the check; otherwise the pressure stress is
	''' estimated into fTotStressP for the flow-strength comparison.
	''' </summary>
	Private Function CheckLoads(ByRef fTotStressP As Single) As Boolean
		Dim bIsTxtValNum, bCheckLoads As Boolean
		Dim fpipeod, fwallthick As Single
		
		fpipeod = CSng(gclsFracTab.fPipeDForm * gfDispToSILinear)
        fwallthick = CSng(gclsFracTab.fWallThickForm * gfDispToSILinear)

        bCheckLoads = True
        bIsTxtValNum = IsNumeric(txtMaxLoad.Text)
        If Not bIsTxtValNum Then
            If Not gbBatchmode Then MessageBox.Show("Please enter a value for Max Pipe Internal Pressure!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMaxLoad.Focus()
            bCheckLoads = False
        ElseIf CSng(txtMaxLoad.Text) <= 0 Then
            If Not gbBatchmode Then MessageBox.Show("Please enter a value for Max Pipe Internal Pressure!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If txtMaxLoad.Enabled = True Then
                txtMaxLoad.Focus()
                HighlightTxtVal(txtMaxLoad)
            End If
            bCheckLoads = False
        End If
        If bCheckLoads Then
            If (fwallthick <> 0) And (fpipeod <> 0) Then
                ' Hoop stress = P * D / (2t), divided by 1000 for SI units to turn kPa into MPa. Example: 10000 kPa,
                ' D 0.5 and t 0.01 give 250 MPa. For orientation 2 it is halved to 125 MPa
                ' (axial).
                fTotStressP = CSng(txtMaxLoad.Text) * (fpipeod / 2) / fwallthick
                If gclsFracTab.iFRACUnits = 0 Then fTotStressP = fTotStressP / 1000

                If gclsFracTab.iFlawOrientation = 2 Then fTotStressP = fTotStressP / 2
            Else
                If Not gbBatchmode Then MessageBox.Show("Failure Stress Form - Wall Thickness - Divide by 0", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
        End If


		' A stress above fFlowStress asks for confirmation; answering No fails the check.
		If fTotStressP > gclsFracTab.fFlowStress Then
			Dim iResponse2 As Short
			Dim sUnits As String
			
            If gclsFracTab.iFRACUnits = 0 Then
                ' kPa
                sUnits = " MPa"
            Else
                ' psi
                sUnits = " psi"
            End If
            iResponse2 = CShort(MessageBox.Show("The defined stresses EXCEED the material flow strength (" & System.Math.Round(gclsFracTab.fFlowStress, 0).ToString & sUnits & ")" & ControlChars.Cr & "And the FlawCheck formulations are only valid for linear elastic fracture mechanics." & ControlChars.Cr & ControlChars.Cr & "Total Stresses = " & System.Math.Round(fTotStressP).ToString & sUnits & ControlChars.Cr & "Is this stress acceptable?", "Material Yield Limit Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
            If iResponse2 = System.Windows.Forms.DialogResult.No Then bCheckLoads = False
        End If
        CheckLoads = bCheckLoads
    End Function
    ''' <summary>
    ''' Requires a positive proof load when a proof option is active, then checks that Qm and Qb are
    ''' each numeric and not above the yield limit, and finally checks their sum. A sum above the
    ''' limit asks for confirmation except in batch mode, where it is accepted. A limit of 300 with
    ''' Qm 200 and Qb 150 passes each test but triggers the prompt.
    ''' </summary>
    Private Function CheckSStresses() As Boolean
        Dim fQb As Single
        Dim fQm As Single
        Dim fYieldLimit As Single
        Dim bCheckSS As Boolean
        Dim bIsTxtValNum As Boolean

        bCheckSS = True
        If (chkProofLd.Checked And (optProofLdAFTER.Checked Or optProofLdPRIOR.Checked)) Then
            bIsTxtValNum = IsNumeric(txtProofLoad.Text)
            If (Not bIsTxtValNum) OrElse (CSng(txtProofLoad.Text) <= 0) Then
                If (Not gbBatchmode) Then MessageBox.Show("Please enter a Proof Load value!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtProofLoad.Focus()
                bCheckSS = False
            End If
        End If
        fYieldLimit = GetYieldLimit()

        bIsTxtValNum = IsNumeric(txtQm.Text)
        If (bCheckSS And Not bIsTxtValNum) Then
            If (Not gbBatchmode) Then MessageBox.Show("Yield Limit! Please reenter a value for Secondary Membrane!", "Missing or invalid data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtQm.Focus()
            bCheckSS = False
        ElseIf (bCheckSS AndAlso CSng(txtQm.Text) > fYieldLimit) Then
            If (Not gbBatchmode) Then MessageBox.Show("Yield Limit! Please reenter a value for Secondary Membrane!", "Missing or invalid data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtQm.Focus()
            bCheckSS = False
        End If

        bIsTxtValNum = IsNumeric(txtQb.Text)
        If (bCheckSS And Not bIsTxtValNum) Then
            If (Not gbBatchmode) Then MessageBox.Show("Yield Limit! Please reenter a value for Secondary Bending!", "Missing or invalid data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtQb.Focus()
            bCheckSS = False
        ElseIf (bCheckSS AndAlso CSng(txtQb.Text) > fYieldLimit) Then
            If (Not gbBatchmode) Then MessageBox.Show("Yield Limit! Please reenter a value for Secondary Bending!", "Missing or invalid data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtQb.Focus()
            bCheckSS = False
        End If

        If bCheckSS AndAlso CSng(txtQm.Text) + CSng(txtQb.Text) > fYieldLimit Then
            fQm = CSng(txtQm.Text)
            fQb = CSng(txtQb.Text)

            Dim iResponse2 As Short
            Dim sUnits As String
            If (gclsFracTab.iFRACUnits = 0) Then
                ' kPa
                sUnits = " MPa"
            Else
                ' psi
                sUnits = " psi"
            End If
            If (gbBatchmode = False) Then
                iResponse2 = CShort(MessageBox.Show("The secondary stresses EXCEED the allowable yield strength (" & System.Math.Round(fYieldLimit).ToString & sUnits & ")" & ControlChars.Cr & "And the FlawCheck formulations are only valid for linear elastic fracture mechanics." & ControlChars.Cr & ControlChars.Cr & "Secondary Membrane Stress = " & System.Math.Round(fQm).ToString & sUnits & ControlChars.Cr & "Bending Stress = " & System.Math.Round(fQb).ToString & sUnits & ControlChars.Cr & ControlChars.Cr & "Are these stresses are acceptable?", "Material Yield Limit Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
                If iResponse2 = System.Windows.Forms.DialogResult.Yes Then
                    bCheckSS = True
                Else
                    bCheckSS = False
                End If
            End If
        End If
        CheckSStresses = bCheckSS
    End Function
	
	''' <summary>
	''' Returns 0 for a location outside 1 to 3, the default for an unassigned Single result; the
	''' value is in display units to match the text boxes.
	''' </summary>
	Private Function GetYieldLimit() As Single
		With gclsFracTab
			If .iFlawLocation = 1 Then
				GetYieldLimit = .fYs
			ElseIf .iFlawLocation = 2 Then 
				GetYieldLimit = .fYsWM
			ElseIf .iFlawLocation = 3 Then 
				GetYieldLimit = .fMinYs
			End If
		End With
		
	End Function
	
	''' <summary>
	''' Through flaws go to ChkCSThru. Surface flaws go to ChkCSSurf, with the a/c limit tested only
	''' for iFlawLen 1. Each surface test applies to orientation 1, or to orientation 2 with an
	''' inner-surface flaw.
	''' </summary>
	Private Function CheckRatios() As Boolean
		Dim bCheckChr As Boolean
		
		bCheckChr = True
		If gclsFracTab.iFlawType = 2 Then bCheckChr = ChkCSThru() 'thru flaw in a curved shell
			
		If bCheckChr = True Then
			If gclsFracTab.iFlawType = 1 And gclsFracTab.iFlawLen = 1 Then 'surface flaw in a curved shell, axial
                If gclsFracTab.iFlawOrientation = 1 Or (gclsFracTab.iFlawOrientation = 2 And optInSurface.Checked) Then bCheckChr = ChkCSSurf(True)
			End If
		End If
		If bCheckChr = True Then
			If gclsFracTab.iFlawType = 1 And gclsFracTab.iFlawLen = 2 Then 'surface flaw in a curved shell, circumferential
                If (gclsFracTab.iFlawOrientation = 1 Or (gclsFracTab.iFlawOrientation = 2 And optInSurface.Checked)) Then bCheckChr = ChkCSSurf(False)
			End If
		End If
		
		CheckRatios = bCheckChr
	End Function
	
	''' <summary>
	''' Mean radius r = (D − t)/2, and r/t must lie within 5 to 100. For geometry options 0 and 1, λ
	''' = (12(1 − ν²))^0.25·c/√(r·t) must also stay under the limit for the orientation. For
	''' example, D = 0.5, t = 0.01, ν = 0.3 and c = 0.05 give r/t = 24.5 and λ ≈ 1.818 × 1.010 ≈
	''' 1.84.
	''' </summary>
	Private Function ChkCSThru() As Boolean
		Dim bCheckCSThru As Boolean
		Dim fmeanrad, fcurve, fthick, fRiNew As Single
		Dim iResponse As Short
		Dim sMsgOrientation, sMsg As String
		
		bCheckCSThru = True
		Dim fripfrm As Single = CSng(gclsFracTab.fPipeDForm * gfDispToSILinear)
		Dim fwallthck As Single = CSng(gclsFracTab.fWallThickForm * gfDispToSILinear)
		fmeanrad = (fripfrm - fwallthck) / 2
		fRiNew = fmeanrad / fwallthck
		
		If gclsFracTab.iFlawOrientation = 1 Then
			sMsgOrientation = "Axial" 'axial
			fthick = 12.211
		Else
			sMsgOrientation = "Circumferential" 'circumferential
			fthick = 15.143
		End If
		
		sMsg = "Internal pressure and mechanical loading formulation limit exceeded for" & ControlChars.Cr & sMsgOrientation & " Through Flaw in a Curved Shell." & ControlChars.Cr & ControlChars.Cr
		
        ' fthick only carries the limit into the message text.
        If (gclsFracTab.iFracGeoOpts = 0 Or gclsFracTab.iFracGeoOpts = 1) Then
            fcurve = CSng((12 * (1 - gclsFracTab.fPoisson ^ 2)) ^ 0.25 * (gclsFracTab.md_cLength(gclsFracTab.mfCnt - 1) / (fmeanrad * fwallthck) ^ 0.5))
            If (gclsFracTab.iFlawOrientation = 1 And (fcurve < 0 Or fcurve > 12.211)) Or (gclsFracTab.iFlawOrientation = 2 And (fcurve < 0 Or fcurve > 15.143)) Then
                bCheckCSThru = False
                sMsg = sMsg & "The Lambda Limits are: (0 <= L <= " & fthick & ")" & ControlChars.Cr & "Current L = " & System.Math.Round(fcurve, 3).ToString
            End If
        End If
        If (bCheckCSThru = True And (fRiNew < 5 Or fRiNew > 100)) Then
            bCheckCSThru = False
            sMsg = sMsg & "The Mean Radius to Thickness Ratio Limits are: (5 <= r/t <= 100)" & ControlChars.Cr & "Current r/t = " & System.Math.Round(fRiNew, 3).ToString
        End If
        ' On failure the user may close this form and reopen the geometry form; the run button is
        ' disabled either way.
        If (bCheckCSThru = False) Then
            sMsg = sMsg & ControlChars.Cr & ControlChars.Cr & "Would you like to revise your geometry inputs?"
            iResponse = CShort(MessageBox.Show(sMsg, "Formulation Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
            If (iResponse = System.Windows.Forms.DialogResult.Yes) Then
                Me.Close()
                Call frmGeometryFrac.ShowDialog()
            End If
            frmMain.cmdFracRun.Enabled = False
        End If
        ChkCSThru = bCheckCSThru
    End Function

	''' <summary>
	''' Checks a/t from 0 to 0.8 and, when bChkac is True, a/c from 0.05 (axial) or 0.1
	''' (circumferential) up to 1, both only for geometry options 0 and 1. It also checks t/ri from
	''' 0.1 up to 0.25 or 0.2, with ri = D/2 − t. For example, D = 0.5 and t = 0.02 give ri = 0.23
	''' and t/ri ≈ 0.087, which fails.
	''' </summary>
	Private Function ChkCSSurf(ByVal bChkac As Boolean) As Boolean
		Dim bCheckCSSurf As Boolean
		Dim sIn_Out, sMsgOrientation, sMsg As String
		Dim flrat, far, fatrat, farat, fripfrm, fwallthck, fphiang, fRiNew As Single
		Dim iResponse As Short
		Dim fa, fc As Double()
		
		bCheckCSSurf = True
		
		fripfrm = CSng(gclsFracTab.fPipeDForm * gfDispToSILinear)
		fwallthck = CSng(gclsFracTab.fWallThickForm * gfDispToSILinear)

        fa = gclsFracTab.md_aDepth
        fc = gclsFracTab.md_cLength

        ' Flaw types 1 and 2 use the full form depth and higher types use half; the length is
        ' halved for every type except 4.
        If (gclsFracTab.iFlawType < 3) Then
            fa(1) = gclsFracTab.f_aDepthForm * gfDispToSILinear
        Else
            fa(1) = gclsFracTab.f_aDepthForm * gfDispToSILinear / 2
        End If
        If (gclsFracTab.iFlawType <> 4) Then
            fc(1) = gclsFracTab.f_cLengthForm * gfDispToSILinear / 2
        Else
            fc(1) = gclsFracTab.f_cLengthForm * gfDispToSILinear
        End If
		flrat = CSng(fa(1) / fwallthck)
		far = CSng(fa(1) / fc(1))
		fatrat = (fripfrm / 2) - fwallthck
		farat = fwallthck / fatrat
		
		If gclsFracTab.iFlawOrientation = 1 Then
			fphiang = 0.05
			fRiNew = 0.25
			sMsgOrientation = "an Axial"
		Else
			fphiang = 0.1
			fRiNew = 0.2
			sMsgOrientation = "a Circumferential"
		End If
		
		If optInSurface.Checked = True Then
			sIn_Out = "Internal"
		Else
			sIn_Out = "External"
		End If
		
		sMsg = "Internal pressure and mechanical loading Formulation Limit Exceeded for " & ControlChars.CrLf & sMsgOrientation & " " & sIn_Out & " Surface Flaw in a Curved Shell." & ControlChars.CrLf & ControlChars.CrLf

        If (gclsFracTab.iFracGeoOpts = 0 Or gclsFracTab.iFracGeoOpts = 1) Then
            If (flrat < 0 Or flrat > 0.8) Then
                bCheckCSSurf = False
                sMsg = sMsg & "The Depth to Thickness Ratio Limits are: (0 <= a/t <= 0.8)" & ControlChars.Cr & "Current a/t = " & System.Math.Round(flrat, 3).ToString
            End If
            If (bChkac = True) Then
                far = CSng(System.Math.Round(far, 5))
                fphiang = CSng(System.Math.Round(fphiang, 5))
                If (bCheckCSSurf = True And (far < fphiang Or far > 1)) Then
                    bCheckCSSurf = False
                    sMsg = sMsg & "The Depth to Length Ratio Limits are: (" & fphiang & " <= a/c <= 1)" & ControlChars.Cr & "Current a/c = " & System.Math.Round(far, 3).ToString
                End If
            End If
        End If

        ' The ratios are rounded to five decimal places before comparison, so a value lying on a
        ' limit compares equal to it.
        farat = CSng(System.Math.Round(farat, 5))
        fRiNew = CSng(System.Math.Round(fRiNew, 5))

        If (bCheckCSSurf = True And (farat < 0.1 Or farat > fRiNew)) Then
            bCheckCSSurf = False
            sMsg = sMsg & "The Thickness to Internal Radius Ratio Limits are: (0.1 <= t/ri <= " & fRiNew & ")" & ControlChars.Cr & "Current t/ri = " & System.Math.Round(farat, 3).ToString
        End If
        If (bCheckCSSurf = False) Then
            sMsg = sMsg & ControlChars.Cr & ControlChars.Cr & "Would you like to revise your geometry inputs?"
            iResponse = CShort(MessageBox.Show(sMsg, "Formulation Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
            ' Yes closes this form and shows the geometry form non-modally; the run button is
            ' disabled either way.
            If (iResponse = System.Windows.Forms.DialogResult.Yes) Then
                Me.Close()
                Call frmGeometryFrac.Show()
            End If
            frmMain.cmdFracRun.Enabled = False
        End If
        ChkCSSurf = bCheckCSSurf
    End Function
	
	''' <summary>
	''' Order matters: SetCSLoading sets iCSLoading for GetFormVals, the two Get routines store the
	''' inputs, and ConvertFracLoadVals derives the SI force and moment that GetMaxMemBend uses with
	''' the saved max pressure.
	''' </summary>
	Private Sub SaveStressFrac()
		Dim fMaxPressure As Single
		SetCSLoading()
		GetFormVals()
		GetSECFormVals()
		ConvertFracLoadVals()
		fMaxPressure = CSng(gclsFracTab.fMaxPressureForm * gfDispToSIPress)
		GetMaxMemBend(fMaxPressure)
	End Sub
	
	''' <summary>
	''' Maps the two checkboxes onto iCSLoading (1 for pressure, 2 for mechanical) and the options
	''' onto iOptStressFrac, iStressesFracOpt and bStressPLoad.
	''' </summary>
	Private Sub SetCSLoading()
		'Sets the type of Cylindrical Shell loading in gclsFracTab object
		'NB these options are available on the frmLoadInput form
		With gclsFracTab
            If (chkCSIntPLoad.CheckState = System.Windows.Forms.CheckState.Checked) Then
                .iCSLoading = 1
            Else
                .iCSLoading = 2
            End If


            If (chkFPorCSMech.CheckState = System.Windows.Forms.CheckState.Checked) Then
                If (optAppliedLoad.Checked = True) Then
                    .bStressPLoad = True
                Else
                    .bStressPLoad = False
                End If
                .iOptStressFrac = 2
            Else
                If (optMaxPipeIntP.Checked = True) Then
                    .iStressesFracOpt = 1
                    .iOptStressFrac = 1
                Else
                    .iStressesFracOpt = 2
                    .iOptStressFrac = 2
                End If
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Pressure loading reads the max pressure from the text box; otherwise it takes mfPressureFrm.
	''' Either way the module copies are stored and the stress definition is fixed at 2 with a
	''' single node.
	''' </summary>
	Private Sub GetFormVals()
		With gclsFracTab
			If .iCSLoading = 1 Then
				.fMaxPressureForm = CSng(txtMaxLoad.Text)
            Else
                If optAppliedLoad.Checked Then
                    .bStressPLoad = True
                ElseIf optLocalStress_0.Checked Then
                    .bStressPLoad = False
                End If
                .fMaxPressureForm = mfPressureFrm
			End If
			
			.fMaxMemFrm = CSng(mfMemStress1)
			.fMaxBendFrm = CSng(mfBendStress1)
			.fMaxMemFrm2 = CSng(mfMemStress2)
			.fMaxBendFrm2 = CSng(mfBendStress2)
			.fMaxPFrm = CSng(mfPressureFrm)
			.fAxialFrm = CSng(mfAxialFrm)
			.fMomentFrm = CSng(mfMomentFrm)
			.fMechMemFrm = CSng(mfMechMemFrm)
			.fMechBendFrm = CSng(mfMechBendFrm)
			.iStressDefn = 2
            .iNodeCount = 1
        End With
	End Sub
	
	Private Sub GetSECFormVals()
		
		If chkIncludeSS.CheckState = Windows.Forms.CheckState.Checked Then
			SetSecondStresses(True) 'called to set secondary stress flag in gclsfractab object
			GetSecondStressOptions()
		Else
			SetSecondStresses(False)
		End If
		
	End Sub
	
	''' <summary>
	''' When secondary stresses are disabled they are stored as 0.
	''' </summary>
	Private Sub SetSecondStresses(ByVal bEnable As Boolean)
		With gclsFracTab
			.bIncludeSStress = bEnable
			If bEnable Then
				.f2ndMemFrm = CSng(txtQm.Text)
				.f2ndBendFrm = CSng(txtQb.Text)
			Else
				.f2ndMemFrm = 0
				.f2ndBendFrm = 0
			End If
		End With
	End Sub
	
	''' <summary>
	''' At most one flag ends up True, in priority order: post-weld, proof load after, proof load
	''' prior. The proof load value is stored only for the two proof options.
	''' </summary>
	Private Sub GetSecondStressOptions()
		With gclsFracTab
			If chkPostWeldHeat.CheckState = System.Windows.Forms.CheckState.Checked Then
				.bChkPostWeld = True
				.bChkPfLdAfter = False
				.bCheckPfLd = False
			ElseIf (chkProofLd.Checked And optProofLdAFTER.Checked) Then 
				.fProofLoad = CSng(txtProofLoad.Text)
				.bChkPostWeld = False
				.bChkPfLdAfter = True
				.bCheckPfLd = False
			ElseIf (chkProofLd.Checked And optProofLdPRIOR.Checked) Then 
				.fProofLoad = CSng(txtProofLoad.Text)
				.bChkPostWeld = False
				.bChkPfLdAfter = False
				.bCheckPfLd = True 'Indicates proof load was prior to crack initiation
            Else
                .bChkPostWeld = False
                .bChkPfLdAfter = False
                .bCheckPfLd = False
			End If
		End With
	End Sub
	
	''' <summary>
	''' Applies only to paths other than max pipe pressure. It sums the primary stresses, including
	''' the separate components for flaw type 2. An all-zero total with zero secondary stresses is
	''' refused. A total above the flow stress asks for confirmation, except for form 5, which
	''' cmdOK_Click checks separately.
	''' </summary>
	Private Function CheckValidStress() As Boolean
		Dim bCheckValidStress As Boolean
		Dim fTotStress As Single
		Dim sUnits As String

        bCheckValidStress = True

        'Checks to make sure non-zero stress values are entered
        ' if the system is not internal pressure load blocks

        With gclsFracTab
            If Not optMaxPipeIntP.Checked Then
                If (.iFlawType = 2) Then
                    fTotStress = .fMaxMembrane + .fMaxBending + .fMaxMembrane2 + .fMaxBending2
                Else
                    fTotStress = .fMaxMembrane + .fMaxBending
                End If
                If fTotStress = 0 And .fSecondMem = 0 And .fSecondBend = 0 Then
                    MessageBox.Show("Please enter non-zero stress(es)!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bCheckValidStress = False
                End If
                If (fTotStress > .fFlowStress And giFracForm <> 5) Then
                    Dim iResponse2 As Short
                    If gclsFracTab.iFRACUnits = 0 Then
                        sUnits = " MPa"
                    Else
                        sUnits = " psi"
                    End If

                    iResponse2 = CShort(MessageBox.Show("The defined stresses EXCEED the material flow strength (" & System.Math.Round(.fFlowStress).ToString & sUnits & ")" & ControlChars.Cr & "And the FlawCheck formulations are only valid for linear elastic fracture mechanics." & ControlChars.Cr & ControlChars.Cr & "Total Stresses = " & System.Math.Round(fTotStress).ToString & sUnits & ControlChars.Cr & "Is this stress acceptable?", "Material Yield Limit Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
                    If iResponse2 = System.Windows.Forms.DialogResult.No Then bCheckValidStress = False
                End If
            End If
        End With

        CheckValidStress = bCheckValidStress
	End Function
	
	''' <summary>
	''' Enables the run and chart-print commands and clears the stored fracture results and charts.
	''' </summary>
	Private Sub SetGlobalFormFrac()
		With frmMain
			.cmdFracRun.Enabled = True
			.cmdFracPrintChrt.Enabled = True
            gclsFracTab.ResetFracTabResults()
            gclsFracTab.ResetFracChart()
			gclsFtgTab.ResetCGDChrt()
		End With
		
    End Sub

    ''' <summary>
    ''' Starts the primary stresses from the entered values. An applied load on a curved shell with
    ''' orientation 1 adds the mechanical stresses; local stresses on a through flaw add the second
    ''' pair; anything else adds 0. Force and moment are converted to SI for GetMaxMemBend.
    ''' </summary>
    Private Sub ConvertFracLoadVals()
        Dim fdisptoSIForce As Single = CSng(gfDispToSIForce)
        Dim fdisptoSIMoment As Single = CSng(gfDispToSIMoment)

        With gclsFracTab
            .fMaxMembrane = .fMaxMemFrm
            .fMaxBending = .fMaxBendFrm

            If (.iCSLoading = 2 And .bStressPLoad = True And (.iSectionType = 1 And .iFlawOrientation = 1)) Then
                .fMaxMembrane2 = .fMechMemFrm
                .fMaxBending2 = .fMechBendFrm
            ElseIf (.iCSLoading = 2 And .bStressPLoad = False And (.iSectionType = 1 And .iFlawType = 2)) Then
                .fMaxMembrane2 = .fMaxMemFrm2
                .fMaxBending2 = .fMaxBendFrm2
            Else
                .fMaxMembrane2 = 0
                .fMaxBending2 = 0
            End If
            .fSecondMem = .f2ndMemFrm
            .fSecondBend = .f2ndBendFrm
            mfFracAxial = .fAxialFrm * fdisptoSIForce
            mfFracMoment = .fMomentFrm * fdisptoSIMoment

        End With
    End Sub

    ''' <summary>
    ''' Handled on MouseUp rather than CheckedChanged, so the dialog opens only for a user click and
    ''' not when code sets Checked; mbCancel is cleared first so an old cancel is not read.
    ''' </summary>
    Private Sub optAppliedLoad_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles optAppliedLoad.MouseUp
        mbCancel = False
        cmdFPAppliedStress.Enabled = True
        cmdFPLocalStress.Enabled = False
        OptCSLoadsRad()
        gclsFracTab.iLoadType = 1
    End Sub

    ''' <summary>
    ''' The surface choice is written straight to gclsFracTab.iCSINOUT, which the load and limit
    ''' calculations read.
    ''' </summary>
    Private Sub optInSurface_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optInSurface.CheckedChanged
        gclsFracTab.iCSINOUT = 1
    End Sub

    Private Sub optOutSurface_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOutSurface.CheckedChanged
        gclsFracTab.iCSINOUT = 2
    End Sub

    ''' <summary>
    ''' Disables the max-pressure entry, puts 0 in it if its text is not numeric so later parsing
    ''' succeeds, then opens the manual stress dialog through OptManualStressRad(0).
    ''' </summary>
    Private Sub optLocalStress_0_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles optLocalStress_0.MouseUp
        mbCancel = False
        IsEnabledMaxLoad(False)
        If Not IsNumeric(txtMaxLoad.Text) Then txtMaxLoad.Text = 0
        If optLocalStress_0.Enabled = True Then cmdFPLocalStress.Enabled = True
        cmdFPAppliedStress.Enabled = False
        OptManualStressRad(0)
        If (optLocalStress_0.Enabled And optLocalStress_0.Checked) Or (optLocalStress_0.Enabled And optLocalStress_1.Checked) Then
            gclsFracTab.iLoadType = 1
        End If

    End Sub

    Private Sub optLocalStress_1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles optLocalStress_1.MouseUp
        mbCancel = False
        IsEnabledMaxLoad(False)
        If Not IsNumeric(txtMaxLoad.Text) Then txtMaxLoad.Text = 0
        If optLocalStress_1.Enabled = True Then cmdCSLocalStress.Enabled = True
        cmdFPAppliedStress.Enabled = False
        OptManualStressRad(1)
        If (optLocalStress_0.Enabled And optLocalStress_0.Checked) Or (optLocalStress_1.Enabled And optLocalStress_1.Checked) Then
            gclsFracTab.iLoadType = 1
        End If

    End Sub

    ''' <summary>
    ''' Does nothing before the stress form has loaded. Selecting max pressure records option 1,
    ''' sets iLoadType to 0 and disables both local-stress review buttons; the entry box is enabled
    ''' only when pressure loading is checked.
    ''' </summary>
    Private Sub optMaxPipeIntP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optMaxPipeIntP.CheckedChanged
        If Not (gclsFracTab.mbBeforeStressFrmLd) Then
            If optMaxPipeIntP.Checked Then
                If chkCSIntPLoad.Checked Then IsEnabledMaxLoad(True)
                optMaxPipeIntP.Checked = True
                miPreviousOpt = 1
                gclsFracTab.iLoadType = 0
                If optMaxPipeIntP.Checked Then
                    optLocalStress_0.Checked = False
                    cmdFPLocalStress.Enabled = False
                End If
                cmdCSLocalStress.Enabled = False
            End If
        End If
    End Sub

    Private Sub txtMaxLoad_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxLoad.Enter
        HighlightTxtVal(txtMaxLoad)
    End Sub

    ''' <summary>
    ''' Values above 1,000,000 are ignored, and text longer than 7 characters is cut, which raises
    ''' this event again. A valid value shows the percent of yield, and with secondary stresses
    ''' included the recalc button appears so RecalcSS can update them.
    ''' </summary>
    Private Sub txtMaxLoad_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaxLoad.TextChanged
        Dim bIsTxtValNumeric As Boolean
        Dim fMaxLoadVal, fPercentYield As Single
        Dim sPressStresses_PD As String = ""

        If Not (gclsFracTab.mbBeforeStressFrmLd) Then
            bIsTxtValNumeric = IsNumeric(txtMaxLoad.Text)
            If bIsTxtValNumeric = True Then
                If CSng(txtMaxLoad.Text) > 1000000.0F Then
                    bIsTxtValNumeric = False
                End If
                If txtMaxLoad.Text.Length > 7 Then
                    txtMaxLoad.Text = txtMaxLoad.Text.Substring(0, 7)
                End If
            End If
            If bIsTxtValNumeric = True Then
                fMaxLoadVal = CSng(txtMaxLoad.Text)
                PercentYieldVal(fPercentYield, fMaxLoadVal, sPressStresses_PD)
                lblPercent.Text = sPressStresses_PD & fPercentYield & "% of Yield."
                lblPercent.Enabled = True
                If fPercentYield >= 100 Then
                    lblPercent.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(612, 0, 0))
                Else
                    lblPercent.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
                End If
                If chkIncludeSS.CheckState = System.Windows.Forms.CheckState.Checked Then
                    cmdReCalc_SS.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub txtQb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQb.Enter
        HighlightTxtVal(txtQb)
    End Sub

    Private Sub txtQm_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtQm.Enter
        HighlightTxtVal(txtQm)
    End Sub
End Class
