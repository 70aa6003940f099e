Option Strict Off
Option Explicit On

''' <summary>
''' Dialog that edits the load-to-stress transfer settings held in gclsFtgTab. Most changes reach
''' gclsFtgTab only on OK, but the surface options and the pipe formulation option write to it as
''' soon as they change.
''' </summary>
Public Class frmStresses

	''' <summary>
	''' True only while frmStresses_Load runs, so cmdStressFile_Click skips the file dialog when the
	''' events it triggers fire during load.
	''' </summary>
	Private mbFrmStressLoad As Boolean 'Set to true on form load event
	''' <summary>
	''' Holds the combo index. On load it holds the stored iLoadTypeFtg until LoadCboOptions turns
	''' it into an index.
	''' </summary>
	Private miLoadType As Short 'declared to replicate the original index of cboLoadType
	Private miListIndex As Short 'declared to replicate the original index of cboLoadType

	''' <summary>
	''' The order matters. The combo must be filled before SetCSLoad and SetTransferOpts, because
	''' their radio changes reload the combo and enable or disable the pipe formulation option.
	''' </summary>
	Private Sub frmStresses_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		mbFrmStressLoad = True

		'Load the Loading type combo
		LoadTypeIndexChanged()
		' This must follow LoadTypeIndexChanged, which overwrites miLoadType with the combo's
		' SelectedIndex.
		miLoadType = gclsFtgTab.iLoadTypeFtg

		'Puts in combo options
		LoadCboOptions()

		'Put values in textboxes
		FillTxts()

		'Set curved shell options
		SetCSLoad()

		'Set transfer function radio buttons
		SetTransferOpts()

		'Set form caption
		SetFrmCap()

		'Disable optFile for version 3
		If giVersion = 3 Then
			' EnableTransferOpts and SetTransferOpts also leave the file option off for version 3.
			OptFileReadStresses.Enabled = False
		End If

		mbFrmStressLoad = False 'Set false at end of form load procedure

        ' Passed to CheckCBOContents when the combo loses focus. LoadTypeIndexChanged keeps it in
        ' step with the selection after load.
        miListIndex = 0
	End Sub

	Private Sub LoadCboOptions()

		cboLoadType.Items.Clear()
		' Pipeline lists start with pressure, so their index equals iLoadTypeFtg. Plate lists have
		' no pressure entry, so their index is iLoadTypeFtg - 1. SaveData uses the same mapping.
		If gclsFtgTab.iSectionType = 1 Then
            If (gclsFtgTab.iFlawOrientation = 1) Or optPressure.Checked Then
                cboLoadType.Items.Add("Cyclic Pressure Loading")
                cboLoadType.Items.Add("Cyclic Stress Loading")
            ElseIf gclsFtgTab.iFlawOrientation = 2 Then
                cboLoadType.Items.Add("Cyclic Pressure Loading")
                cboLoadType.Items.Add("Cyclic Stress Loading")
                cboLoadType.Items.Add("Cyclic Force Loading")
                cboLoadType.Items.Add("Cyclic Moment Loading")
            End If
		Else
			cboLoadType.Items.Add("Cyclic Stress Loading")
			cboLoadType.Items.Add("Cyclic Force Loading")
			cboLoadType.Items.Add("Cyclic Moment Loading")
		End If
		cboLoadType.Refresh()

		'set cbo to the appropriate selected item
		If gclsFtgTab.iSectionType = 1 Then
            ' For the two-item pipeline lists the index is kept at or below 1, inside the list.
            If optPressure.Checked And miLoadType > 1 Then miLoadType = 1
            If gclsFtgTab.iFlawOrientation = 1 And miLoadType > 1 Then miLoadType = 1
			' Setting SelectedIndex raises SelectedIndexChanged, which updates the unit labels and
			' the pipe formulation option.
			cboLoadType.SelectedIndex = miLoadType
		Else
            ' A stored pressure type (0) has no plate entry, so the first item, stress, is
            ' selected.
            If miLoadType < 1 Then
                cboLoadType.SelectedIndex = 0
            Else
                cboLoadType.SelectedIndex = miLoadType - 1
            End If
		End If

		'clear pipe formulation when it is disabled
		If optPipeFormulation.Enabled = False Then
            optPipeFormulation.Checked = False
            If gclsFtgTab.iRadioStress = 0 Then gclsFtgTab.iRadioStress = 1
		End If

	End Sub

	Private Sub FillTxts()	
		txtMembraneFunc.Text = CStr(gclsFtgTab.fMembraneFunc)
        txtBendingFunc.Text = CStr(gclsFtgTab.fBendingFunc)
    End Sub

	''' <summary>
	''' iCSLoading below 2 means internal pressure only. Checking either radio runs its
	''' CheckedChanged handler, which reloads the combo.
	''' </summary>
	Private Sub SetCSLoad() ' set individual settings
		If gclsFtgTab.iSectionType = 1 Then 'pipeline
            If gclsFtgTab.iCSLoading < 2 Then
                optPressure.Checked = True
            Else
                EnDisOptPresLoad(True)
            End If

            If gclsFtgTab.iCSINOUT = 1 Then
                optInSurface.Checked = True
            Else
                optOutSurface.Checked = True
            End If

            ' A hybrid flaw is forced to pressure plus loading with manual transfer functions.
            If gclsFtgTab.iFlawType = 2 Then '(Hybrid Flaw)
                optPressure.Enabled = False
                optPressureAndLoading.Enabled = True
                optPressureAndLoading.Checked = True
                optFormStress.Checked = True
            Else
                optPressure.Enabled = True
            End If
        Else 'plate
            EnDisOptPresLoad(False)
            optPressure.Enabled = False
            optPipeFormulation.Enabled = False
            optPressureAndLoading.Enabled = False
            ' Plates have no pipe formulation, so a stored pipe formulation choice becomes manual.
            If gclsFtgTab.iRadioStress = 0 Then gclsFtgTab.iRadioStress = 1 'Set both options to form stress ranges. Jan 29, 2009
            optPressure.Checked = False
        End If

		If gclsFtgTab.iSectionType = 1 Then optPressureAndLoading.Enabled = True
	End Sub

	''' <summary>
	''' Enabling checks pressure plus loading. The surface options are enabled only for iFlawType 1,
	''' and disabling always turns them off.
	''' </summary>
	Private Sub EnDisOptPresLoad(ByRef bEnable As Boolean)

        If bEnable = True Then
            optPressureAndLoading.Checked = True
            If gclsFtgTab.iFlawType = 1 Then
                optInSurface.Enabled = True
                optOutSurface.Enabled = True
            End If
        Else
            optInSurface.Enabled = False
            optOutSurface.Enabled = False
        End If
	End Sub

	Private Sub SetTransferOpts() 'sets the transfer function radio buttons
		' iRadioStress: 0 = pipe formulation, 1 = manual, 2 = file. In version 3 a stored 2 leaves
		' none of them checked.
		If gclsFtgTab.iRadioStress = 0 Then
			optPipeFormulation.Checked = True
		ElseIf gclsFtgTab.iRadioStress = 1 Then
			optFormStress.Checked = True
        ElseIf giVersion <> 3 Then
            OptFileReadStresses.Checked = True
            lblStressFile.Text = "Stress File: " & gclsFtgTab.sStressPath
		End If
	End Sub

	Private Sub SetFrmCap() 'Set form Caption
        If gclsFtgTab.iSectionType = 2 Then
            fraCSLoad.Text = "Flat Plate Loading"
        Else
            fraCSLoad.Text = "Curved Shell Loading"
        End If
	End Sub

	Private Sub cboLoadType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLoadType.Leave
        CheckCBOContents(cboLoadType, miListIndex)
	End Sub

	Private Sub cboLoadType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLoadType.SelectedIndexChanged
		LoadTypeIndexChanged()
	End Sub

	Private Sub LoadTypeIndexChanged() 'we'll do all the index changed instructions here

        Dim lsCBOChoice As String
        Dim lsMemUnits As String

		'check the current index and assign the units
		If gclsFtgTab.iFTGUnits = 0 Then
			If gclsFtgTab.iSectionType = 1 Then 'pipeline
				If cboLoadType.SelectedIndex = 0 Then 'pressure
					lsCBOChoice = "kPa"
					lsMemUnits = "[kPa/kPa]"
				ElseIf cboLoadType.SelectedIndex = 1 Then 'axial
					lsCBOChoice = "MPa"
					lsMemUnits = "[MPa/MPa]"
				ElseIf cboLoadType.SelectedIndex = 2 Then 'force    'Bug 6490 - reverse changes done to MP2-545  after intial comment from Bug 6412
					lsCBOChoice = "N"
					lsMemUnits = "[MPa/N]"
				Else 'moment
					lsCBOChoice = "N-mm"
					lsMemUnits = "[MPa/N-mm]"
				End If
			Else   'plate  here we changed N-m to N-mm later
				If cboLoadType.SelectedIndex = 0 Then 'axial
					lsCBOChoice = "MPa"
					lsMemUnits = "[MPa/MPa]"
				ElseIf cboLoadType.SelectedIndex = 1 Then 'force    'Bug 6490 - reverse changes done to MP2-545  after intial comment from Bug 6412
					lsCBOChoice = "N"
					lsMemUnits = "[MPa/N]"
				Else 'moment
					lsCBOChoice = "N-mm"
					lsMemUnits = "[MPa/N-mm]"
				End If
			End If
		ElseIf gclsFtgTab.iSectionType = 1 Then 'pipeline
			' In imperial units pressure and stress both use psi.
			If cboLoadType.SelectedIndex = 0 Or cboLoadType.SelectedIndex = 1 Then 'axial
				lsCBOChoice = "psi"
				lsMemUnits = "[psi/psi]"
            ElseIf cboLoadType.SelectedIndex = 2 Then 'force    'Bug 6490 - reverse changes done to MP2-545  after intial comment from Bug 6412
				lsCBOChoice = "lbf"
				lsMemUnits = "[psi/lbf]"
			Else 'moment
				lsCBOChoice = "lbf-in"
				lsMemUnits = "[psi/lbf-in]"
			End If
		Else 'plate   'Bug 6490 - Here we changed lbf-ft to lbf-in later
			If (cboLoadType.SelectedIndex = 0) Then 'axial
				lsCBOChoice = "psi"
				lsMemUnits = "[psi/psi]"
			ElseIf (cboLoadType.SelectedIndex = 1) Then 'force    'Bug 6490 - reverse changes done to MP2-545  after intial comment from Bug 6412
				lsCBOChoice = "lbf"
				lsMemUnits = "[psi/lbf]"
			Else 'moment
				lsCBOChoice = "lbf-in"
				lsMemUnits = "[psi/lbf-in]"
			End If
		End If

        lblLoadUnits.Text = lsCBOChoice
        lblMemFuncUnits.Text = lsMemUnits
        lblBendFuncUnits.Text = lsMemUnits

		'Change miLoadType based on cbo index change
        miLoadType = cboLoadType.SelectedIndex

		' Pipe formulation applies only to pipeline pressure loading. For any other selection a
		' checked pipe formulation moves to manual.
		If gclsFtgTab.iSectionType = 1 And miLoadType = 0 Then 'Handle enabling pipe form for internal pressure selection
            optPipeFormulation.Enabled = True
		Else  'set to form stress for all other loading except for internal pressure
            optPipeFormulation.Enabled = False
            If optPipeFormulation.Checked Then optFormStress.Checked = True
		End If

		'Bug153
        miListIndex = cboLoadType.SelectedIndex


	End Sub

	Private Sub txtBendingFunc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBendingFunc.Enter
        HighlightTxtVal(txtBendingFunc)
	End Sub

	Private Sub txtMembraneFunc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMembraneFunc.Enter
        HighlightTxtVal(txtMembraneFunc)
	End Sub

	Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		Me.Close()
	End Sub

	Private Sub CmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHelp.Click
		System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\stress.htm")
	End Sub

	Private Sub cmdStressFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStressFile.Click
		'we are disabling transfer function textboxes here

		EnDisStressRanges(False)

		If Not (mbFrmStressLoad) Then 'Due to threading issues getstressfile is being called before form load ends
			' When the dialog is cancelled, sStressPath is unchanged and the label shows the
			' previous file. The label keeps only the text after the last "\": for "C:\a\s.txt",
			' InStrRev gives 5 and Substring(5) gives "s.txt".
			GetStressFile()
			'display stress file name
            lblStressFile.Text = "Stress File: " & gclsFtgTab.sStressPath.Substring(InStrRev(gclsFtgTab.sStressPath, "\"))
		End If

	End Sub

	Private Sub EnDisStressRanges(ByRef bEnable As Boolean)

		lblMemFuncUnits.Enabled = bEnable
		lblBendFuncUnits.Enabled = bEnable
		lblBendingFunc.Enabled = bEnable
		lblMembraneFunc.Enabled = bEnable
		txtMembraneFunc.Enabled = bEnable
		txtBendingFunc.Enabled = bEnable

	End Sub

    ''' <summary>
    ''' The dialog opens at the current stress path. The chosen path is stored in gclsFtgTab and
    ''' gsLastFilePath before the read, so it stays set even if the read throws. Any exception shows
    ''' the same file type message.
    ''' </summary>
    Public Sub GetStressFile()

        'this procedure gets the filepath of the open dialog box

        Dim lFile As New OpenFileDialog

        Try

            Dim lsStress As String = gclsFtgTab.sStressPath

            lFile.CheckFileExists = True
            lFile.Filter = "Stress File (*.txt;*.csv;*.dat)|*.txt;*.csv;*.dat"

            lFile.FileName = lsStress

	
            Dim loRes As DialogResult = lFile.ShowDialog
            ' Only Cancel aborts. Any other result is taken as a chosen file.
            If loRes = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            Dim lsPath As String = lFile.FileName
            gclsFtgTab.sStressPath = lFile.FileName
            gsLastFilePath = lFile.FileName

            gclsRainTab.iFormSwitch = 1

            'Create the file io object
            Dim loInput As New clsFileIORead

            'Read the file
            loInput.ReadStressFile(lsPath, True) '- Take flaw that was open and change the load transfer function variables to see what effect the stress ranges have on the the FFS Results

            'Clean up
            loInput.Dispose()
            loInput = Nothing

        Catch ex As Exception

            MessageBox.Show("Error in file load." & vbCrLf & "Incorrect file type", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

	Private Sub optPressureAndLoading_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPressureAndLoading.CheckedChanged
		' CheckedChanged fires on uncheck too. Only the newly checked option acts.
		If optPressureAndLoading.Checked = False Then Exit Sub

		' The combo's item list depends on optPressure.Checked, so it is rebuilt whenever the
		' loading option changes.
		LoadCboOptions()
		optPipeFormulation.Enabled = False

		optFormStress.Checked = True
		EnableTransferOpts()
        EnDisOptPresLoad(True)
	End Sub

	Private Sub EnableTransferOpts() 'enable transfer functions
        optFormStress.Enabled = True
        If giVersion <> 3 Then
            OptFileReadStresses.Enabled = True
        End If
	End Sub

	Private Sub optPressure_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPressure.CheckedChanged

		If optPressure.Checked = False Then Exit Sub
		LoadCboOptions()

		EnableTransferOpts()
        EnDisOptPresLoad(False)

        If optFormStress.Checked = True Then
            EnDisStressRanges(True)
        Else
            EnDisStressRanges(False)
        End If
	End Sub

	''' <summary>
	''' The stored bending function is zeroed as soon as this option is checked, not when OK is
	''' pressed.
	''' </summary>
	Private Sub optPipeFormulation_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPipeFormulation.CheckedChanged
        If optPipeFormulation.Checked Then
            'disable optFileReadStress
            If optPipeFormulation.Checked = True Then
                EnDisStressRanges(False)
                cmdStressFile.Enabled = False
                lblStressFile.Enabled = False
            End If
            gclsFtgTab.fBendingFunc = 0
        End If
	End Sub


	Private Sub optInSurface_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optInSurface.CheckedChanged
		' iCSINOUT: 1 = inner, 2 = outer.
		If optInSurface.Checked = True Then gclsFtgTab.iCSINOUT = 1
	End Sub

	Private Sub optOutSurface_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOutSurface.CheckedChanged
		If optOutSurface.Checked = True Then gclsFtgTab.iCSINOUT = 2
	End Sub

	Private Sub optFormStress_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFormStress.CheckedChanged
		If optFormStress.Checked = False Then Exit Sub

        If optPressure.Checked Then
            cmdStressFile.Enabled = False
            lblStressFile.Enabled = False
        Else
            cmdStressFile.Enabled = False
            lblStressFile.Enabled = False
        End If
		'enable the transfer function text boxes here

		EnDisStressRanges(True)
	End Sub

	Private Sub OptFileReadStresses_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptFileReadStresses.CheckedChanged
		If OptFileReadStresses.Checked = False Then Exit Sub
		cmdStressFile.Enabled = True
		lblStressFile.Enabled = True
		'disable transfer functions
		EnDisStressRanges(False)
	End Sub

	''' <summary>
	''' Nothing is saved and the form stays open unless every check passes. Results are reset only
	''' after the save.
	''' </summary>
	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
		'check all values on form and after all system vars are set
		Dim lbValsOK As Boolean = True
		lbValsOK = CheckFormVals()
		If lbValsOK = True Then
			SaveData()
			SetGlobalForm()
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Only the manual and file options are validated. Pipe formulation always passes.
	''' </summary>
	Private Function CheckFormVals() As Boolean
		'******************************************************
		'Function checking the values of the form before leaving
		'******************************************************

		'Takes these variables
		Dim lbIsNumeric As Boolean
		Dim lbAllOK As Boolean = True

		If optFormStress.Checked = True Then
			'***********check the Transfer Functions************

			'************first make sure there is something here *****************
			lbIsNumeric = IsNumeric(Me.txtMembraneFunc.Text)
			If lbIsNumeric = False Then
				MessageBox.Show("Please enter a numeric value for Membrane Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Information)
				txtMembraneFunc.Focus()
				lbAllOK = False
			End If
			lbIsNumeric = IsNumeric(txtBendingFunc.Text)
			If lbAllOK = True And lbIsNumeric = False Then
				MessageBox.Show("Please enter a numeric value for Bending Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Updated Message for bug #2365
				txtBendingFunc.Focus()
				lbAllOK = False
			End If

			'**********CHECK RATIO AND BENDING TRANSFER FUNCTIONS *****************************
            If lbAllOK Then
                ' The numeric checks stop at the first failure. The zero-sum and negative checks
                ' can both show a message. For example, 0.5 and -0.5 fail both.
                If (CSng(txtBendingFunc.Text) = 0 And CSng(txtMembraneFunc.Text) = 0) Or CSng(txtBendingFunc.Text) + CSng(txtMembraneFunc.Text) = 0 Then
                    MessageBox.Show("Please enter a valid Transfer Function! Their Sum can not be ZERO!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    If txtMembraneFunc.Enabled Then txtMembraneFunc.Focus()
                    lbAllOK = False
                End If
                If CSng(txtBendingFunc.Text) < 0 Or CSng(txtMembraneFunc.Text) < 0 Then
                    MessageBox.Show("Please enter a valid Transfer Function!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If txtMembraneFunc.Enabled Then txtMembraneFunc.Focus()
                    lbAllOK = False
                End If
            End If

        ElseIf OptFileReadStresses.Checked Then
            '**********CHECK STRESS FILE PATH**********
            If gclsFtgTab.sStressPath = "" Then
                ' An unset path counts as empty under VB string comparison.
                MessageBox.Show("Please select a stress file!", "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If cmdStressFile.Enabled Then cmdStressFile.Focus()
                lbAllOK = False
            End If
        End If

        Return lbAllOK
    End Function
    ''' <summary>
    ''' iCSLoading: 1 = internal pressure only, 2 = pressure plus mechanical loading.
    ''' </summary>
    Private Sub SaveData()
        '*******************************************************************************************
        'This Procedure stores two variables on the ftg tab. All other variables are set by default
        '*******************************************************************************************

        Dim loFtg As clsTabFtg
        loFtg = gclsFtgTab

        'set the SS internal and mech loading values to internal pressure
        If optPressure.Checked Then
            loFtg.iCSLoading = 1
        Else
            loFtg.iCSLoading = 2 ' This load is later changed from 2 to 0 which changes the radio button from "optPressureAndLoading" to the more generic "optLoadingTypes"
        End If

        'change the iLoadTypeFtg from 1,2,3 to 0,1,2
        If loFtg.iSectionType = 1 Then
            loFtg.iLoadTypeFtg = cboLoadType.SelectedIndex
        Else
            ' Plate indexes shift by one so 0 always means pressure. For example, plate "Cyclic
            ' Stress Loading" at index 0 is stored as 1.
            loFtg.iLoadTypeFtg = cboLoadType.SelectedIndex + 1
        End If


        'If the OptFileReadStresses is checked then there is no need to deal with the radio stress
        If OptFileReadStresses.Checked Then
            ' SetUnits reads the iLoadTypeFtg written just above, so it must come after it.
            loFtg.iStressDefn = 1
            loFtg.iRadioStress = 2
            SetUnits()

        Else
            loFtg.iStressDefn = 2
            loFtg.iNodeCount = 1

            ' Set the structural stress as per the parameters of the form
            If loFtg.iCSLoading = 1 Then
                SaveCSInternal()
            Else
                SaveCSMechanic()
            End If

            ' This must follow SaveCSInternal or SaveCSMechanic, which set sUnits.
            loFtg.sSpmFileUnits = loFtg.sUnits

        End If

        loFtg = Nothing

    End Sub
    ''' <summary>
    ''' Any iLoadTypeFtg outside 0..3 leaves sUnits unchanged.
    ''' </summary>
    Private Sub SetUnits()
        'Sets the units variable if the transfer functions are used instead of format online
        Dim loFtg As clsTabFtg
        loFtg = gclsFtgTab

        If loFtg.iLoadTypeFtg = 0 Then 'pressure
            If loFtg.iFTGUnits = 0 Then    'metric units
                loFtg.sUnits = "kPa"
            Else
                loFtg.sUnits = "psi"
            End If
        ElseIf loFtg.iLoadTypeFtg = 1 Then 'Axial
            If loFtg.iFTGUnits = 0 Then    'metric units
                loFtg.sUnits = "MPa"
            Else
                loFtg.sUnits = "psi"
            End If
        ElseIf loFtg.iLoadTypeFtg = 2 Then 'force    'Bug 6490 - reverse changes done to MP2-545  after intial comment from Bug 6412
            If loFtg.iFTGUnits = 0 Then    'metric units
                loFtg.sUnits = "N"
            Else
                loFtg.sUnits = "lbf"
            End If
        ElseIf loFtg.iLoadTypeFtg = 3 Then 'moment
            If loFtg.iFTGUnits = 0 Then    'metric units
                loFtg.sUnits = "N-mm"
            Else
                loFtg.sUnits = "lbf-in"
            End If
        End If

        loFtg = Nothing
    End Sub
    ''' <summary>
    ''' Runs only with pressure-only loading. Any combo index other than 0 is saved as stress (1),
    ''' which overwrites the value SaveData stored.
    ''' </summary>
    Private Sub SaveCSInternal()
        ' Set the structural stress for pressure loading as per the parameters of the form

        Dim loFtg As clsTabFtg
        loFtg = gclsFtgTab

        If cboLoadType.SelectedIndex = 0 Then
            loFtg.iLoadTypeFtg = 0
            If gclsFtgTab.iFTGUnits = 0 Then
                loFtg.sUnits = "kPa"
            Else
                loFtg.sUnits = "psi"
            End If
        Else
            loFtg.iLoadTypeFtg = 1
            If gclsFtgTab.iFTGUnits = 0 Then
                loFtg.sUnits = "MPa"
            Else
                loFtg.sUnits = "psi"
            End If
        End If


        'Set units if pipe formula is used
        Dim lfTmem As Single
        Dim lfTHK As Single
        Dim lfR As Single

        '****************Set structural stresses if Pipe Formula option is selected****************
        If optPipeFormulation.Checked Then
            loFtg.iRadioStress = 0
            '****set up calc for membrane stress*******
            Dim loCalcFtg As New clsCalcFtg
            loCalcFtg.mfPipeDForm = loFtg.fPipeDForm
            loCalcFtg.mfWallThickForm = loFtg.fWallThickForm
            loCalcFtg.miFlawOrientation = loFtg.iFlawOrientation
            loCalcFtg.miCSThinThickWall = loFtg.iCSThinThickWall
            loCalcFtg.miCSINOUT = loFtg.iCSINOUT
            loCalcFtg.GetRadii(lfTHK, lfR)
            loCalcFtg.PressureStress(lfR, lfTHK, 1000, lfTmem)
            loCalcFtg = Nothing
            ' Rounded to three decimals, e.g. 12.34567 becomes 12.346.
            loFtg.fMembraneFunc = CSng(Math.Round(lfTmem, 3))
            loFtg.fBendingFunc = 0
        Else
            ' SetUnits gives the same units as the block above for load types 0 and 1.
            SaveCSMechanic()
        End If

        loFtg = Nothing
    End Sub
    Private Sub SaveCSMechanic()
        gclsFtgTab.iRadioStress = 1 '    Set to user-defined
        SetUnits()
        ' When manual is checked this text has already passed CheckFormVals.
        gclsFtgTab.fMembraneFunc = CSng(txtMembraneFunc.Text)
        gclsFtgTab.fBendingFunc = CSng(txtBendingFunc.Text)
    End Sub
    ''' <summary>
    ''' Runs only after a successful save. Earlier fracture and fatigue results no longer match the
    ''' new transfer functions, so they are cleared and greyed out until the next run.
    ''' </summary>
    Private Sub SetGlobalForm()
        'Documented Aug 26 2011

        '*******************************************************************************************
        'Puts global form in pre-run mode
        '*******************************************************************************************

        'set SPM reloads
        frmMain.cmdFtgReadSPM.Enabled = True
        frmMain.cmdFtgDefineSPM.Enabled = True

        'Set stress orientation radio to enabled
        frmMain.lblFtgOR.Enabled = True

        'Reset the fracture and results
        gclsFracTab.ResetFracChart()
        gclsFracTab.ResetFracTabResults()

        'Reset the Ftg tab controls
        gclsFtgTab.ResetCGDChrt()
        gclsFtgTab.ResetFtgTabLbls()

        'Grey out the FFS results
        gclsFtgTab.IsEnabledFtgResult(False)

        'Bug id 1391
        'Note - These changes bullet proof the forms, so that runs are not accessed when 
        'important vars are not set.

    End Sub

End Class
