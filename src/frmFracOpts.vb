Public Class frmFracOpts

#Region " Form Load "
    '----------------------------------------------------------------------------------------------------
    'Open Form
    '----------------------------------------------------------------------------------------------------

    Private Sub frmFracOpts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'SET UP DEFAULT VALUES AND ACTIONS OF CONTROLS
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        LoadPSF()     'Load PSF checkbox and text boxes
        LoadSCF()     'Load SCF review button and option checkbox
        LoadLBB()     'Load LBB option checkbox

    End Sub

#End Region

#Region " Form Control-Specific Methods "
    '====================================================================================================
    'CONTROL-SPECIFIC ROUTINES
    '====================================================================================================

    Private Sub LoadPSF()
        'Disable PSF form if not required
        'SET PSF CHECKBOX AND TEXTBOXES ON OPENING FORM
        'If form is not initially displayed then do not enable PSF checkbox or textboxes
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim tmpclsTabFrac As clsTabFrac = gclsFracTab


        ' This must run before the check state is set. Ticking chkPSF fires
        ' chkPSF_CheckStateChanged and enables every box, but leaving it unticked fires nothing,
        ' so this call is what keeps the boxes disabled.
        IsEnabledPSF(False)
        If giFracForm = 0 Or giFracForm = 3 Then

            'Check PSF checkbox on opening form if PSF is used, otherwise leave unchecked
            'Then enable PSF textboxes only if PSF is used, otherwise disable them
            If tmpclsTabFrac.bPSF Then
                chkPSF.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkPSF.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            txtPSFa.Text = tmpclsTabFrac.fPSFa
            ' The disables in these branches come after the check state is set, so the event
            ' cannot undo them. A factor of 1 leaves that dimension unscaled and passes the >= 1
            ' check. Toggling chkPSF later enables every box again.
            If giFracForm = 3 And (tmpclsTabFrac.iFlawType = 1 Or tmpclsTabFrac.iFlawType = 3) Then
                lblPSFa.Text = "Flaw Depth (PSFa) :"
                lblPSFYs_c.Text = "Flaw Length (PSFc) :"

                If tmpclsTabFrac.iFracGeoOpts = FracGeoOptions.infinite_length Then
                    lblPSFYs_c.Enabled = False
                    txtPSFYs_c.Enabled = False
                    txtPSFYs_c.Text = 1

                    lblPSFa.Enabled = False
                    txtPSFa.Enabled = False
                    txtPSFa.Text = 1
                Else
                    txtPSFYs_c.Text = tmpclsTabFrac.fPSFc
                End If
            ElseIf giFracForm = 3 And (tmpclsTabFrac.iFlawType = 2 Or tmpclsTabFrac.iFlawType = 4) Then
                lblPSFa.Enabled = False
                txtPSFa.Enabled = False
                txtPSFa.Text = 1
                lblPSFYs_c.Text = "Flaw Length (PSFc) :"
                txtPSFYs_c.Text = tmpclsTabFrac.fPSFc
            ElseIf giFracForm = 0 And (tmpclsTabFrac.iFlawType = 1 Or tmpclsTabFrac.iFlawType = 3) Then
                If tmpclsTabFrac.iFracGeoOpts = FracGeoOptions.infinite_length Then
                    lblPSFa.Enabled = False
                    txtPSFa.Enabled = False
                    txtPSFa.Text = 1
                Else
                    lblPSFa.Text = "Flaw Depth (PSFa) :"
                End If
                lblPSFYs_c.Text = "Yield Strength (PSFy) :"
                txtPSFYs_c.Text = tmpclsTabFrac.fPSFYs

            ElseIf giFracForm = 0 And (tmpclsTabFrac.iFlawType = 2 Or tmpclsTabFrac.iFlawType = 4) Then
                lblPSFa.Text = "Flaw Length (PSFc) :"
                If tmpclsTabFrac.iFracGeoOpts = FracGeoOptions.infinite_length Then
                    lblPSFa.Enabled = False
                    txtPSFa.Enabled = False
                    txtPSFa.Text = 1
                End If
                lblPSFYs_c.Text = "Yield Strength (PSFy) :"
                txtPSFYs_c.Text = tmpclsTabFrac.fPSFYs
            End If

            txtPSFStress.Text = tmpclsTabFrac.fPSFStress
            txtPSFCTOD.Text = tmpclsTabFrac.fPSFCTOD
        Else
            ' On other forms chkPSF stays unticked, so OK always takes the SavePSF branch that
            ' clears bPSF and resets the PSF variables.
            chkPSF.Enabled() = False
        End If

        ' Only the local reference is cleared; gclsFracTab itself is kept.
        tmpclsTabFrac = Nothing

    End Sub

    Private Sub LoadSCF()
        'Disable SCF form if not required and enable if required after checking size of geom
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        cmdSCF.Enabled = False
        If giFracForm <> FracOptions.tube Then chkSCF.Enabled = True

    End Sub

    Private Sub LoadLBB()
        'If form is not initially displayed then do not enable LBB checkbox
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        chkLBB.Enabled = False
        Dim tmpclsTabFrac As clsTabFrac = gclsFracTab
        ' LBB is offered only on forms 0 and 1, with iSectionType 1 and a flaw that is not
        ' infinite length. The tick below is loaded from bLBB either way, and OK saves the tick
        ' even from a disabled box, so a stored True is kept.
        If (giFracForm = 0 Or giFracForm = 1) And tmpclsTabFrac.iSectionType = 1 And tmpclsTabFrac.iFracGeoOpts <> FracGeoOptions.infinite_length Then chkLBB.Enabled = True
        If tmpclsTabFrac.bLBB Then
            chkLBB.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkLBB.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

        tmpclsTabFrac = Nothing

    End Sub

    ''' <summary>
    ''' chkPSF itself is never changed here.
    ''' </summary>
    Private Sub IsEnabledPSF(ByVal bEnable As Boolean)
        'Set the PSF text boxes Enable to the boolean truth value

        lblPSFa.Enabled = bEnable
        lblPSFCTOD.Enabled = bEnable
        lblPSFStress.Enabled = bEnable
        lblPSFYs_c.Enabled = bEnable

        txtPSFa.Enabled = bEnable
        txtPSFCTOD.Enabled = bEnable
        txtPSFStress.Enabled = bEnable
        txtPSFYs_c.Enabled = bEnable

    End Sub

    Private Sub chkPSF_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPSF.CheckStateChanged
        'Enable PSF textboxes when PSF checkbox is checked, otherwise disable them
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        If chkPSF.CheckState = System.Windows.Forms.CheckState.Checked Then
            IsEnabledPSF(True)
        Else
            IsEnabledPSF(False)
        End If

    End Sub

    Private Sub chkSCF_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSCF.CheckStateChanged
        'Call the separate sub for this function
        chkSCFStateChanged()

    End Sub

    Private Sub chkSCFStateChanged()
        Dim tmpclsTabFrac As clsTabFrac = gclsFracTab
        If chkSCF.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' bFracSCF is written to gclsFracTab straight away, before the dialog opens and before
            ' OK, so Cancel on this form does not undo it.
            tmpclsTabFrac.bFracSCF = True
            cmdSCF.Enabled = True
            If tmpclsTabFrac.iFlawLocation = FracLocOptions.Weld Then
                My.Forms.frmSCFWeld.ShowDialog()
            Else
                My.Forms.frmSCF.ShowDialog()
                If Not tmpclsTabFrac.bFracSCF And tmpclsTabFrac.f_ktm = 1 And tmpclsTabFrac.f_ktb = 1 And tmpclsTabFrac.f_Mkm = 1 And tmpclsTabFrac.f_Mkb = 1 And tmpclsTabFrac.f_km = 1 Then
                    ' Setting Unchecked fires chkSCF_CheckStateChanged, which re-enters this sub
                    ' through the Else branch and sets bFracSCF False. The box is only cleared
                    ' when the SCF dialog left bFracSCF False and all five factors at 1. The weld
                    ' dialog path has no such step.
                    chkSCF.CheckState = System.Windows.Forms.CheckState.Unchecked
                    cmdSCF.Enabled = False
                End If
            End If
        Else
            tmpclsTabFrac.bFracSCF = False
            cmdSCF.Enabled = False
        End If

        tmpclsTabFrac = Nothing

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        'Cancel parameter values and leave UI
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

        Me.Close()

    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(CType(Me, System.Windows.Forms.Control), "FlawCheck.chm", HelpNavigator.Topic, "html\psf.htm")

    End Sub

    '----------------------------------------------------------------------------------------------------
    'OK OPTIONS USER DATA INPUT - OK back to main FORM
    '----------------------------------------------------------------------------------------------------
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Dim bOK As Boolean = True

        'Check PSF options and save if OK otherwise move back onto form
        'If only check is tickbox for PSF then can't easily highlight numeric textbox
        If chkPSF.CheckState = System.Windows.Forms.CheckState.Checked Then bOK = checkPSF()

        ' When a check fails the form stays open and nothing is saved.
        If bOK Then
            SavePSF()

            'Check & save LBB options
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            If chkLBB.CheckState = System.Windows.Forms.CheckState.Checked Then
                gclsFracTab.bLBB = True
            Else
                gclsFracTab.bLBB = False
            End If

            'Clear chart & results if PSF, LBB & SCF params are changed & close form
            gclsFracTab.ResetFracChart()
            ' The chart and results are cleared on every OK, even when no option changed.
            gclsFracTab.ResetFracTabResults()

            Me.Close()
        End If
    End Sub

    Private Sub SavePSF()
        'SET PSF VARIABLES WHEN OK IS CLICKED
        'Check that PSF checkbox was clicked at all
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim tmpclsTabFrac As clsTabFrac = gclsFracTab
        If chkPSF.CheckState = System.Windows.Forms.CheckState.Checked Then

            ' When the box is ticked this runs only after checkPSF has passed; CSng throws on text
            ' that is not numeric.
            tmpclsTabFrac.fPSFStress = CSng(txtPSFStress.Text)

            tmpclsTabFrac.fPSFa = CSng(txtPSFa.Text)

            tmpclsTabFrac.fPSFCTOD = CSng(txtPSFCTOD.Text)

            ' On form 0 the second box holds the yield-strength factor; on the other forms it
            ' holds the flaw-length factor. The factor that is not shown keeps its stored value
            ' and still counts in the all-ones test below.
            If giFracForm = 0 Then
                tmpclsTabFrac.fPSFYs = CSng(txtPSFYs_c.Text)
            Else
                tmpclsTabFrac.fPSFc = CSng(txtPSFYs_c.Text)
            End If

            ' When every factor is exactly 1 they scale nothing, so bPSF is stored False even with
            ' the box ticked.
            If tmpclsTabFrac.fPSFStress = 1 And tmpclsTabFrac.fPSFa = 1 And _
                tmpclsTabFrac.fPSFc = 1 And tmpclsTabFrac.fPSFCTOD = 1 And tmpclsTabFrac.fPSFYs = 1 Then
                tmpclsTabFrac.bPSF = False
            Else
                tmpclsTabFrac.bPSF = True
            End If

        Else
            tmpclsTabFrac.bPSF = False
            gclsFracTab.ResetPSFVars()

        End If

        tmpclsTabFrac = Nothing
    End Sub

    '--------------------------------------------------------------------------------------------------------------------
    'CHECK OK ENTRY FOR PSF
    'These tests don't catch Yield Strength of 1? 'iYsType = 0)
    '--------------------------------------------------------------------------------------------------------------------
    Private Function checkPSF() As Boolean
        'Return false if any entry is not numeric or less than 1.0
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim bOK As Boolean
        Dim tmpclsTabFrac As clsTabFrac = gclsFracTab

        bOK = True

        'Part of the stress wall
        '28/07/09: With the change of how I am plotting Part Through Flaws, I need to
        '         put in the part of the stress wall for back routines. I need to check that the depth
        '            doesnt go over the wall. When flaw is too deep, I change the graph to Front (for most
        '         Types) as too big for back.
        '         Also goes here for ID Base Metal with Part Wall Flaw and if RWT in diff perpendiculair direction

        '05/08/09: Changed Forms to relating to STANDARD Form with ftpDepth and ftpLength instead of PSFa and PSFc.
        '         (As I had decided to retain the original names for the Form for Standard to save my fingers!)
        'So now I check against the ftpDepth and ftpLength(And in some cases PSFa, PSFc).
        If giFracForm = FracOptions.standard And tmpclsTabFrac.iFlawType <> FlawTypeOptions.InternalThruWall Then
            ' The standard form checks both flaw dimensions here, while the plate form checks the
            ' depth or width factor together with the yield-strength factor.
            If bOK Then bOK = CheckPSFs(txtPSFa, "Flaw Depth")
            If bOK Then bOK = CheckPSFs(txtPSFYs_c, "Flaw Length")

        ElseIf giFracForm = FracOptions.standard And tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalThruWall Then
            If bOK Then bOK = CheckPSFs(txtPSFYs_c, "Flaw Width")

        ElseIf giFracForm = FracOptions.plate And (tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalPartWall Or tmpclsTabFrac.iFlawType = FlawTypeOptions.ExternalPartWall) Then
            If bOK Then bOK = CheckPSFs(txtPSFa, "Flaw Depth")
            If bOK Then bOK = CheckPSFs(txtPSFYs_c, "Yield Strength")

        ElseIf giFracForm = FracOptions.plate And (tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalThruWall Or tmpclsTabFrac.iFlawType = FlawTypeOptions.ExternalThruWall) Then
            If bOK Then bOK = CheckPSFs(txtPSFa, "Flaw Width")
            If bOK Then bOK = CheckPSFs(txtPSFYs_c, "Yield Strength")
        End If
        tmpclsTabFrac = Nothing

        ' These two factors are checked for every form and flaw type; the dimension boxes are
        ' checked only on the branches above.
        If bOK Then bOK = CheckPSFs(txtPSFCTOD, "Material Toughness (CTOD)")
        If bOK Then bOK = CheckPSFs(txtPSFStress, "Primary Stresses")

        'More difficult checks between control variables and PSFs
        If bOK Then bOK = CheckSpecialPSFs()

        checkPSF = bOK

    End Function

    Private Function CheckPSFs(ByRef txtBox As System.Windows.Forms.TextBox, ByVal sType As String) As Boolean
        'Check wether PSF entry is numeric & >= 1
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim bOK As Boolean = True
        Dim bNum As Boolean

        ' The numeric test comes first so the CSng below cannot throw. Either failure returns
        ' False, whichever message button is pressed.
        bNum = IsNumeric(txtBox.Text)
        If Not bNum Then
            MsgBox("Please enter a Partial Safety Factor for " & sType & "!", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Missing data")
            txtBox.Focus()
            HighlightTxtVal(txtBox)
            bOK = False
        Else
            'can it be lower than one for concervative answers?
            If CSng(txtBox.Text) < 1 Then
                MsgBox("Partial Safety Factor values must be equal or greater than 1.0.", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Data Limits")
                txtBox.Focus()
                HighlightTxtVal(txtBox)
                bOK = False
            End If
        End If
        CheckPSFs = bOK

    End Function

    Private Function CheckSpecialPSFs() As Boolean
        'Check sizes of PSF entries with respect to related parameters
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        Dim iReply As Short
        Dim bOK As Boolean, d_a_si() As Double, d_c_si() As Double
        Dim tmpclsTabFrac As clsTabFrac = gclsFracTab
        Dim txtBoxCtl As System.Windows.Forms.TextBox = Nothing
        Dim i As Short
        Dim fWth_si As Single
        Dim fLen_si As Single


        'Flaw sizes modified by PSFs are not checked, only initial flaw sizes
        d_a_si = tmpclsTabFrac.md_aDepth
        d_c_si = tmpclsTabFrac.md_cLength

        'Convert to SI to convert to actual metric flaw depths & lengths (m_cLengths are half flaw lengths)
        d_a_si(1) = tmpclsTabFrac.f_aDepthForm * gfDispToSILinear
        ' An InternalPartWall depth is halved here and doubled again in the depth check below, so
        ' both part-wall types are held to 95% of the wall. Example: an 8 mm depth in a 10 mm wall
        ' with PSFa 1.2 gives 9.6 mm against 9.5 mm, which fails.
        If tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalPartWall Then d_a_si(1) = d_a_si(1) / 2

        d_c_si(1) = tmpclsTabFrac.f_cLengthForm * gfDispToSILinear
        ' Lengths are halved for every flaw type except ExternalThruWall, so the length checks
        ' below double d_c_si(1) to get the full length, all except the ExternalThruWall check.
        ' Example: a 40 mm form length gives 0.02 m, and with PSFa 1.2 the InternalThruWall check
        ' compares 2 * 0.02 * 1.2 = 0.048 m with 0.95 of the plate width.
        If tmpclsTabFrac.iFlawType <> FlawTypeOptions.ExternalThruWall Then d_c_si(1) = d_c_si(1) / 2

        'Convert to SI to compare to thicknesss, widths & lengths
        fWth_si = tmpclsTabFrac.fWallThickForm * gfDispToSILinear
        fLen_si = tmpclsTabFrac.fPlateWidthForm * gfDispToSILinear


        bOK = True
        Dim sErrMes As String = ""
        'PROGRAM INPUT
        'Program input works from PSFa() as first element & in meters as initial flaw dimension is in meters
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        '--------------------------------------------------------------------------------------------------------------------
        'DEPTHS
        'DEPTH PSFa to flawdepth ratio check
        'FLAW DEPTHS
        If (tmpclsTabFrac.iFlawType = FlawTypeOptions.ExternalPartWall And d_a_si(1) * Val(txtPSFa.Text) > 0.95 * fWth_si) Or _
             (tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalPartWall And 2 * d_a_si(1) * Val(txtPSFa.Text) > 0.95 * fWth_si) Then
            sErrMes = "The Partial Safety Factored Flaw Depth is now larger than the section Wall Thickness!" & vbCrLf & "Please enter a smaller number for PSFa."
            txtBoxCtl = txtPSFa
        End If

        'Check nd_c_si > 0.8 * Len limit only for full-length part-wall flaws (otherwise should be found before here)
        'This check is done in bestimmen as d_a() is doubled for full-length cases
        '28/07/09: Not needed for back routines for Full-Length in a Plate as have already switched to a front plot
        If sErrMes = "" Then
            If giFracForm = FracOptions.standard And (tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalPartWall Or tmpclsTabFrac.iFlawType = FlawTypeOptions.ExternalPartWall) Then
                ' 2 * d_c_si(1) is the full flaw length. Example: a 100 mm length with PSFc 1.5
                ' and a 180 mm plate width gives 0.15 m against 0.144 m, which fails.
                If 2 * d_c_si(1) * Val(txtPSFYs_c.Text) > 0.8 * fLen_si Then
                    sErrMes = "The Partial Safety Factored Flaw Length is now larger than the 80% section length limit!" & vbCrLf & "Please enter a smaller number for PSFc."
                    txtBoxCtl = txtPSFYs_c
                End If
            End If
        End If
        'Full-Length Through Wall Flaw
        'Check nd_c_si(1) > 0.95 * Wid limit  
        If sErrMes = "" Then
            If tmpclsTabFrac.iFlawType = FlawTypeOptions.InternalThruWall And 2 * d_c_si(1) * Val(txtPSFa.Text) > 0.95 * tmpclsTabFrac.fPlateWidthForm * gfDispToSILinear Then
                sErrMes = "The Partial Safety Factored Flaw Length is now larger than the 95% section length limit!" & vbCrLf & "Please enter a smaller number for PSFc."
                txtBoxCtl = txtPSFa
            End If
        End If
        If sErrMes = "" Then
            ' The ExternalThruWall length was not halved, so no factor of 2 is applied here; its
            ' limit is 60% of the plate width.
            If tmpclsTabFrac.iFlawType = FlawTypeOptions.ExternalThruWall And d_c_si(1) * Val(txtPSFa.Text) > 0.6 * tmpclsTabFrac.fPlateWidthForm * gfDispToSILinear Then
                sErrMes = "The Partial Safety Factored Flaw Length is now larger than the 60% section length limit!" & vbCrLf & "Please enter a smaller number for PSFc."
                txtBoxCtl = txtPSFa
            End If
        End If


        '--------------------------------------------------------------------------------------------------------------------
        'STRESSES
        'IF PSF*Smax > Yield limit, ask whether this is acceptable

        'Only check individual stresses if no stress factor assigned, as these are already checked 
        'when stress factors (PSFa(2-5)) are entered & sErrMes set non-blank
        If sErrMes = "" Then
            ' This is reached only when no geometry limit was hit, so a geometry error is reported
            ' first and the stress question is never asked. With iStressDefn 2 the maximum
            ' membrane and bending stresses are summed. Example: PSF 1.2 with 200 + 100 gives 360
            ' against a yield of 355, so the user is asked.
            If tmpclsTabFrac.iStressDefn = 2 Then
                If CDbl(Val(txtPSFStress.Text)) * (tmpclsTabFrac.fMaxMembrane * gfDispToSIStress + tmpclsTabFrac.fMaxBending * gfDispToSIStress) > tmpclsTabFrac.fYs * gfDispToSIStress Then
                    iReply = MessageBox.Show("The Partial Safety Factored Total Stress is now larger than" & vbCrLf & "the material Yield Strength!" & vbCrLf & vbCrLf & vbTab & vbTab & "Is this acceptable?", "Data Limits", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If iReply = System.Windows.Forms.DialogResult.No Then
                        txtPSFStress.Focus()
                        HighlightTxtVal(txtPSFStress)
                        CheckSpecialPSFs = False
                        Exit Function
                    End If
                End If
            Else
                'Checking user-defined PSF stresses against Yield Strength 
                Dim fYpSi As Single = CSng(tmpclsTabFrac.fYs * gfDispToSIStress)

                ' In English units the converted yield is rounded to a whole SI value before the
                ' comparison.
                If tmpclsTabFrac.iFRACUnits = UnitTypes.english Then fYpSi = CSng(System.Math.Round(fYpSi))
                For i = 1 To tmpclsTabFrac.mfMeanMem.GetUpperBound(0)
                    If (CDbl(Val(txtPSFStress.Text)) * (tmpclsTabFrac.mfMeanMem(i) + tmpclsTabFrac.mfMeanBend(i))) > fYpSi Then
                        iReply = MessageBox.Show("The Partial Safety Factored Total Stress is now larger than the material" & vbCrLf & "Yield Strength for case" & "  " & gclsFracTab.msCaseName(i) _
                        & "  on line  " & i & "  of the stress file!" & vbCrLf & vbCrLf _
                        & vbTab & vbTab & "Is this acceptable?", "Data Limits", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If iReply = System.Windows.Forms.DialogResult.No Then
                            CheckSpecialPSFs = False
                            Exit Function
                        End If
                    End If
                Next i
            End If
        End If

        ' Only the first geometry limit found is reported, because each later check runs only
        ' while sErrMes is blank. txtBoxCtl is therefore always set when this runs.
        If sErrMes <> "" Then
            MessageBox.Show(sErrMes, "Data Limits", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtBoxCtl.Focus()
            HighlightTxtVal(txtBoxCtl)
            bOK = False
        End If

        tmpclsTabFrac = Nothing

        CheckSpecialPSFs = bOK


    End Function

    Private Sub cmdSCF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSCF.Click
        'Show SCF data entry form
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        chkSCFStateChanged()

    End Sub
#End Region

#Region " TEXT BOX ControlS "
    '----------------------------------------------------------------------------------------------------
    'Highlight text box contents on entry
    '----------------------------------------------------------------------------------------------------
    'Subs listed alphabetically
    Private Sub txtPSFa_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSFa.Enter

        HighlightTxtVal(Me.txtPSFa)

    End Sub

    Private Sub txtPSFCTOD_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSFCTOD.Enter

        HighlightTxtVal(Me.txtPSFCTOD)
    End Sub

    Private Sub txtPSFStress_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSFStress.Enter

        HighlightTxtVal(Me.txtPSFStress)

    End Sub

    Private Sub txtPSFYs_c_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPSFYs_c.Enter

        HighlightTxtVal(Me.txtPSFYs_c)

    End Sub

#End Region


End Class
