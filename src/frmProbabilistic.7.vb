Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Chart
Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

#Region "Section - Read and Check Aspects of the Input Form Values"


    ''' <summary>
    ''' With Option Strict Off, each Text is converted to a number on assignment using the current
    ''' culture. Empty or non-numeric text throws InvalidCastException, whether the conversion is
    ''' implicit or through CDbl.
    ''' </summary>
    Private Sub GetMtlTabVars()
        With mclsData

            .sMtlName = txtMatName.Text
            .sMtlNameWM = txtMatNameWM.Text
            .fYoungMod = txtYoungMod.Text
            .fPoisson = txtPoisson.Text

            .dMtlC = txtMtl_C.Text
            .fMeanMtlC = txtMean_Mtlc.Text
            .fStdDevMtlC = txtStdDev_MtlC.Text

            .dMtlM = txtMtlm.Text
            .fMeanMtlM = txtMean_Mtlm.Text
            .fStdDevMtlM = txtStdDev_Mtlm.Text

            .fYS = CDbl(txtYS.Text)
            .fMeanYS = txtMean_YS.Text
            .fStdDevYS = txtStdDev_YS.Text

            .fUTS = CDbl(txtUTS.Text)
            .fMeanUTS = txtMean_UTS.Text
            .fStdDevUTS = txtStdDev_UTS.Text

            .fCTOD = CDbl(txtCTOD.Text)
            .fMeanCTOD = txtMean_CTOD.Text
            .fStdDevCTOD = txtStdDev_CTOD.Text

            .fYSWM = CDbl(txtYSWM.Text)
            .fMeanYSWM = txtMean_YSWM.Text
            .fStdDevYSWM = txtStdDev_YSWM.Text

            .fUTSWM = CDbl(txtUTSWM.Text)
            .fMeanUTSWM = txtMean_UTSWM.Text
            .fStdDevUTSWM = txtStdDev_UTSWM.Text

            .fCTODWM = CDbl(txtCTODWM.Text)
            .fMeanCTODWM = txtMean_CTODWM.Text
            .fStdDevCTODWM = txtStdDev_CTODWM.Text

        End With

    End Sub

    Private Sub GetProbTabVars()

        With mclsData

            .fCrackSzLmt = txtCrackSizeLmt.Text
            .fEndTime = txtEndTimeLmt.Text
            .fSIFThresh = txtSIFThresh.Text
            .fConvergeTol = txtConvergeTol.Text
            .fTargetFailProb = txtTargetFailProb.Text
            .fDesignLife = txtDesignLife.Text
            ' The geometry limit always takes the same value as the crack size limit entry.
            .fGeoLmt = .fCrackSzLmt

        End With

    End Sub

    ''' <summary>
    ''' Groups run in the order geometry, loads, material, probability. The first failing group
    ''' stops the rest, so at most one group's message is shown.
    ''' </summary>
    Private Function CheckVarsBeforeRun() As Boolean

        Dim bOkToRun As Boolean = True

        bOkToRun = CheckGeoVars() 'GEOMETRY
        If bOkToRun = True Then bOkToRun = CheckLdTab() 'LOADS
        If bOkToRun = True Then bOkToRun = CheckMtlTab() 'MATERIAL
        If bOkToRun = True Then bOkToRun = CheckProbTab() 'PROBABILITY

        Return bOkToRun


    End Function


    Private Function CheckGeoVars() As Boolean

        'Returns true if device conditions are met
        'Geometry and PFM related checks
        Dim bGeoCheck As Boolean = True

        ' Pipe diameter is checked only for pipe sections. Every check after it runs only if all
        ' earlier ones passed, so the first failing value is the one reported.
        If mclsData.iSectionType = eSectionType.eSect_Pipe Then bGeoCheck = CheckPipeD() 'Pipe Diameter
        If bGeoCheck = True Then bGeoCheck = CheckCylLen_PlateW() 'Plate Width/Cyl Length
        If bGeoCheck = True Then bGeoCheck = CheckWallT() 'WallThickness
        If bGeoCheck = True Then bGeoCheck = CheckWeldThroat() 'Weld Throat
        If bGeoCheck = True Then bGeoCheck = CheckCSThru() 'Cracksize Thru Calcs
        If bGeoCheck = True Then bGeoCheck = CheckMorePipeDConditions() 'More pipe D conditions
        If bGeoCheck = True Then bGeoCheck = Check_a_c() 'flaw length and depth
        If bGeoCheck = True Then bGeoCheck = CheckEmbedAndWeldW() 'Embed_p/Weld length
        If bGeoCheck = True Then bGeoCheck = CheckSCFs() 'SCFs

        Return bGeoCheck

    End Function


    Private Function CheckCSThru() As Boolean

        Dim sMessage As String
        Dim bResult As Boolean

        sMessage = "" : bResult = True

        If bResult = True Then
            With mclsData
                ' Only pipe sections with the cylindrical flaw type are limited here. The ratio
                ' limit is inclusive, so 40/50 = 0.8 already fails. CSng throws on a non-numeric
                ' length or width entry.
                If .iSectionType = eSectionType.eSect_Pipe And .iFlawType = eWeldFlaw.eWF_Cyl And CSng(txtLength_c.Text) / CSng(txtPlateW_CylLen.Text) >= 0.8 Then
                    sMessage = "The flaw length to plate width ratio limit has been exceeded (2a/W<=0.80)." & vbCr & "Please check the geometry values entered."
                    MessageBox.Show(sMessage, "Geometry data error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bResult = False
                End If
            End With
        End If

        Return bResult

    End Function


    Private Function CheckWallT() As Boolean

        'Returns true if device conditions are met
        'Checks all the conditions related to Wall thickness 
        Dim sMessage As String
        Dim bResult As Boolean = True
        Dim bOkToProceed As Boolean = True

        Dim fMin As Single, fMax As Single
        With mclsData

            ' The missing-value test comes first, so CSng below only sees numeric text. The range
            ' test applies only while the box is enabled.
            bResult = IsNumeric(txtWallThickt.Text)

            fMin = GetGeoMins(eGeoVar.eWtThk, .iUnits, .iFlawType, 0)
            fMax = GetGeoMaxs(eGeoVar.eWtThk, .iUnits, .iFlawType, .miFlawLen, 0, 0)

            If bResult = False Then 'wall thickness is valid numeric
                tabProbability.SelectedIndex = 0
                GeoFailCheckSet("Please enter a value for Wall Thickness!", txtWallThickt, bOkToProceed)
            ElseIf (bResult = False And bOkToProceed = True) Or ((CSng(txtWallThickt.Text) < fMin Or CSng(txtWallThickt.Text) > fMax) And txtWallThickt.Enabled = True) Then
                sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Wall Thickness!"
                tabProbability.SelectedIndex = 0
                GeoFailCheckSet(sMessage, txtWallThickt, bOkToProceed)
            End If

        End With
        Return bOkToProceed

    End Function


    Private Sub GeoFailCheckSet(ByVal sMsgStr As String, ByRef txtTxtBox As System.Windows.Forms.TextBox, ByRef bContinue As Boolean)
        'Put up the message box and the txt format to reflect the error
        MessageBox.Show(sMsgStr, "Geometry data error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ' A disabled box keeps its value and focus is not moved. An enabled box is reset to 0 so
        ' the bad entry cannot be reused.
        If txtTxtBox.Enabled = True Then
            txtTxtBox.Text = 0
            txtTxtBox.Focus()
        End If
        ' The caller's flag always ends False, whether or not the box was reset.
        bContinue = False

    End Sub

    Private Function CheckPipeD() As Boolean

        'Returns true if device conditions are met
        'Checks all the conditions related to Pipe Diameter
        Dim sMessage As String
        Dim bResult As Boolean = True
        Dim bOkToProceed As Boolean = True

        Dim fMin As Single, fMax As Single


        bResult = IsNumeric(txtPipeD.Text)
        With mclsData

            ' The diameter limits depend on the wall thickness entry as it stands, and that entry
            ' has not been range-checked yet at this point.
            fMin = GetGeoMins(eGeoVar.ePl_Cyl_D, .iUnits, .iFlawType, txtWallThickt.Text)
            fMax = GetGeoMaxs(eGeoVar.ePl_Cyl_D, .iUnits, .iFlawType, .miFlawLen, txtWallThickt.Text, 0)

            If bResult = False Then 'Pipe Diameter is valid numeric
                tabProbability.SelectedIndex = 0
                GeoFailCheckSet("Please enter a value for Pipe Diameter!", txtPipeD, bOkToProceed)
            ElseIf (CSng(txtPipeD.Text) < fMin Or CSng(txtPipeD.Text) > fMax) And txtPipeD.Enabled = True Then
                tabProbability.SelectedIndex = 0
                sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Pipe Diameter!"
                GeoFailCheckSet(sMessage, txtPipeD, bOkToProceed)
            End If
        End With


        Return bOkToProceed

    End Function

    Private Function CheckCylLen_PlateW() As Boolean

        'Returns true if device conditions are met
        'Checks all the conditions related to Plate Width / Cylinder Length
        Dim sMessage As String
        Dim bResult As Boolean = True
        Dim bOkToProceed As Boolean = True

        Dim fMin As Single, fMax As Single

        With mclsData

            If bOkToProceed = True Then

                bResult = IsNumeric(txtPlateW_CylLen.Text)

                ' The minimum width depends on the flaw length entry. The maximum depends on flaw
                ' type and miFlawLen only.
                fMin = GetGeoMins(eGeoVar.ePl_Cyl_TW, .iUnits, .iFlawType, txtLength_c.Text)
                fMax = GetGeoMaxs(eGeoVar.ePl_Cyl_TW, .iUnits, .iFlawType, .miFlawLen, 0, 0)

                If bResult = False Then 'Plate width OR cylinder length is valid
                    tabProbability.SelectedIndex = 0
                    GeoFailCheckSet("Please enter a value for Plate Width!", txtPlateW_CylLen, bOkToProceed)
                ElseIf (CSng(txtPlateW_CylLen.Text) < fMin Or CSng(txtPlateW_CylLen.Text) > fMax) And txtPlateW_CylLen.Enabled = True Then
                    ' The same box holds cylinder length for pipes and plate width otherwise, so
                    ' only the range message changes wording.
                    If .iSectionType = eSectionType.eSect_Pipe Then
                        sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Cylinder Length!"
                    Else
                        sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Plate Width!"
                    End If
                    tabProbability.SelectedIndex = 0
                    GeoFailCheckSet(sMessage, txtPlateW_CylLen, bOkToProceed)
                End If
            End If

        End With


        Return bOkToProceed

    End Function

    Private Function CheckWeldThroat() As Boolean

        'Returns true if device conditions are met
        'Checks all the conditions related to Weld Throat
        Dim sMessage As String
        Dim bResult As Boolean = True
        Dim bOkToProceed As Boolean = True

        Dim fMin As Single, fMax As Single

        With mclsData
            ' Weld throat is checked only for weld flaws marked as partial penetration. Its range
            ' is enforced even when the box is disabled.
            If .iFlawLocation = eFlawLocation.eFL_Weld And chkPartPenetrate.CheckState = CheckState.Checked Then
                bResult = IsNumeric(txtTWPartial.Text)

                fMin = GetGeoMins(eGeoVar.ePl_Cyl_Wt, .iUnits, .iFlawType, 0)
                fMax = GetGeoMaxs(eGeoVar.ePl_Cyl_Wt, .iUnits, .iFlawType, .miFlawLen, 0, 0)

                If bResult = False Then 'Weld Throat is valid
                    tabProbability.SelectedIndex = 0
                    GeoFailCheckSet("Please enter a value for Weld Throat!", txtTWPartial, bOkToProceed)
                ElseIf CSng(txtTWPartial.Text) < fMin Or CSng(txtTWPartial.Text) > fMax Then
                    tabProbability.SelectedIndex = 0
                    sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Weld Throat!"
                    GeoFailCheckSet(sMessage, txtTWPartial, bOkToProceed)
                End If
            End If
        End With

        Return bOkToProceed

    End Function

    Private Function CheckMorePipeDConditions() As Boolean

        'Failures on other combinations of Pipe D and Wall Thickness
        'Returns true if device conditions are met
        Dim bOkToProceed As Boolean

        bOkToProceed = True


        Dim fThickToIRadRatio As Single, fInternalR As Single

        'The Next If Statement Resulted From The Following Logic:  If The the cylinder is a long pipe -  NOT THE SAME AS cylinder length
        'then the pipe diameter must be greater than twice the thickness.
        'Also, pipe D is always greater than wall thickness no matter what.

        With mclsData
            ' A diameter of 2t or less leaves no internal radius. Failing here also keeps
            ' fInternalR positive in the ratio check below.
            If .iSectionType = eSectionType.eSect_Pipe And CSng(txtPipeD.Text) <= (2 * CSng(txtWallThickt.Text)) Then
                tabProbability.SelectedIndex = 0
                MessageBox.Show("Please check the diameter and thickness values!", "Geometry data error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                bOkToProceed = False
            End If

            'If FlawType = 2, FlawOrientation = 2 and it's a cylinder, then check the thickness to internal radius ratio
            If .iFlawType = eWeldFlaw.eWF_Cyl And .iSectionType = eSectionType.eSect_Pipe And .iFlawOrientation = 2 And bOkToProceed = True Then
                ' Internal radius ri = (D - 2t)/2. For example, D=100 and t=8 give ri=42 and
                ' t/ri=0.19, which passes. D=100 and t=10 give ri=40 and t/ri=0.25, which fails.
                fInternalR = CSng(txtPipeD.Text) - 2 * CSng(txtWallThickt.Text)
                fInternalR = fInternalR / 2
                fThickToIRadRatio = CSng(txtWallThickt.Text) / fInternalR
                If fThickToIRadRatio < 0 Or fThickToIRadRatio > 0.2 Then
                    tabProbability.SelectedIndex = 0
                    MessageBox.Show("The thickness to internal radius ratio has a 0 to 0.2 formulation limit." & vbCr & "The current value is " & CStr(Math.Round(fThickToIRadRatio, 2)) & ".", "Geometry Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bOkToProceed = False

                End If
            End If

        End With


        Return bOkToProceed

    End Function


    Private Function CheckRefStressConds() As Boolean

        'Returns true if device conditions are met
        'Checks that will not result in a failure of the Reference Stress Strength Reduction factor
        '    for various combinations of dimensions.

        Dim bOkToProceed As Boolean
        Dim dAT As Double, Ft As Double
        Dim dA3 As Single, dParam3 As Single
        Dim fCrackDepthToWallT As Single


        bOkToProceed = True

        'These are Lb1 reference stress denominators only:
        'Failures as X/* to the nondimensional burst pressure
        'That would cause the Lb1 burst pressure reference stress denominators to go to 0 

        With mclsData
            ' Section and flaw types are compared as raw numbers here, not as enum members. For
            ' example, c=25 and W=50 give 0.5, which fails.
            If .iSectionType = 2 And .iFlawType = 4 Then

                'Check that flaw length/plate width < 0.5
                If (CSng(txtLength_c.Text) / CSng(txtPlateW_CylLen.Text)) >= 0.5 Then
                    MessageBox.Show("The Load Ratio (Lr) calculation for plastic collapse of this case has a " & vbCrLf & _
                                    "flaw length to width formulation limit of 0 < 2a/W < 0.50. " & vbCrLf & vbCrLf & _
                                    "Please enter values within this range.", "Reference Stress Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bOkToProceed = False
                End If
            ElseIf .iSectionType = 1 And .iFlawType = 1 Then

                ' dA3 is the internal radius D/2 - t, and dParam3 is c/ri.
                dA3 = (CSng(txtPipeD.Text) / 2) - CSng(txtWallThickt.Text)
                dParam3 = CSng(txtLength_c.Text) / dA3 'c/ri
                fCrackDepthToWallT = CSng(txtDepth_a.Text) / CSng(txtWallThickt.Text) 'a/wt
                If .iFlawOrientation = 1 Then
                    'Check that Lb1 denominator <> 0:
                    'Lb1 denom = (((1-(2a/t))/(1-(a/(t*Mt)))   -   (2a/t)(c/PIr))()()()
                    'Failures as X/(t) to the nondimensional burst pressure
                    'That would cause the burst pressure reference stress denominator  to go to 0
                    ' (2a/t)(c/PIr) <= 1.0  without this check
                    ' Making (2a/t)(c/PIr) > 1.0
                    If CSng(txtPlateW_CylLen.Text) < (CSng(txtLength_c.Text) + (2 * CSng(txtWallThickt.Text))) Then
                        ' Rejects the geometry only when (2a/t)(c/ri)/3.14159 comes out exactly 1.
                        ' It is tested only when the width is below c + 2t.
                        If ((2 * fCrackDepthToWallT * dParam3) / 3.14159) = 1 Then  '(1.0 = 2.0 * 0.5 * 1.0)
                            MessageBox.Show("The Load Ratio (Lr) calculation for plastic collapse of this case has a " & vbCrLf & _
                                            "flaw geometry formulation limit: (2a/t)(c/PIr) <> 1.0. " & vbCrLf & vbCrLf & _
                                            "Please enter different geometry values.", "Reference Stress Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            bOkToProceed = False
                        End If
                    End If
                ElseIf .iFlawOrientation = 2 Then
                    'Check that Lb1 denominator <> 0:
                    'Lb1 denom = (((1-(a/Mt))/(1-(a/(t*Mt)))   -   (a/t)(c/r0))
                    'Failures as X/(t) to the nondimensional burst pressure
                    'That would cause the burst pressure reference stress denominator  to go to 0
                    '  without this check (a/t)(c/ri) <= 1.0
                    ' Or making (a/t)(c/ri) > 1.0
                    If (3.14159 * dA3) < (CSng(txtLength_c.Text) + CSng(txtWallThickt.Text)) Then
                        If (fCrackDepthToWallT * dParam3) = 1 Then  '(1.0 = 0.5 * 1.0 * 2.0)
                            MessageBox.Show("The Load Ratio (Lr) calculation for plastic collapse of this case has a " & vbCrLf & _
                                            "flaw geometry formulation limit: (a/t)(c/ri) <> 1.0. " & vbCrLf & vbCrLf & _
                                            "Please enter different geometry values.", "Reference Stress Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            bOkToProceed = False

                        End If
                    End If
                End If

            ElseIf .iFlawType = 3 Then  'Line Flaw (Not Corner)
                'Check: Lr(Ligt) denominator can not be less than or equal to 0 in
                'Ft() equation:
                '
                '    Lr(Ligt) = Ft(at/t, at/Z1, Mti, Mto)*(a/Ligt) + (4.5)*(2.0/(a*root3))*(P/Yst)*Atan ((r0-at)/(at/2.0))  
                '
                ' where:
                '
                'Part II:  Lr(Ligt) = Ft(at/t, at/Z1, Mti, Mto)*(a/Ligt) + (4.5)*(2.0/(a*1.732050808))*(P/Yst)*Atan ((r0-at)/(at/2.0))  
                '
                'When:       Ligt = ((Ligt)**2.0 + (d/2.0)**2.0)**0.5                      (see p 12, Paragraph 5.3.2)
                '            Ligt = (Ligt)**2.0 + ((r0-at)/2.0)**2.0)**0.5                 (see p 12, Paragraph 5.3.2)
                'Substituting for Ligt:
                '            Ligt = (Ligt)**2.0 + (((r0-at)/2.0)**2.0 + (d/2.0)**2.0)**0.5 (see p 12, Paragraph 5.3.2)
                'Given where:  at/t = dAT   
                '                 Ft = FTCalc()   <----- from this routine
                '              Mti() and  Mto() are not used.
                'This leaves the Ligt term in the denominator of the equation
                'AND WITH THIS EQUATION, THE AND Ligt = 0.0 IS POSSIBLE.
                '      As X/* --> 0.0
                'It then follows then that Lr(Ligt) = 0 + Inf => Lr(Ligt) = Inf

                If CSng(txtPlateW_CylLen.Text) < (CSng(txtLength_c.Text) + 2 * CSng(txtWallThickt.Text)) Then
                    ' When the width is smaller than c + 2t, the width enters dAT. Zero length,
                    ' thickness or width entries are rejected here before they reach a division.
                    If CSng(txtLength_c.Text) <> 0 And CSng(txtWallThickt.Text) <> 0 And CSng(txtPlateW_CylLen.Text) <> 0 Then
                        dAT = 2 * CSng(txtDepth_a.Text) / CSng(txtWallThickt.Text) / (CSng(txtLength_c.Text) / 2 / CSng(txtPlateW_CylLen.Text))
                    Else
                        bOkToProceed = False
                    End If
                Else  'Else, don't need to worry about width
                    ' Wide case: dAT = (a/t) / (1 + t/(2c)). A zero length or thickness is
                    ' rejected rather than divided by.
                    If CSng(txtLength_c.Text) <> 0 And CSng(txtWallThickt.Text) <> 0 Then
                        dAT = CSng(txtDepth_a.Text) / CSng(txtWallThickt.Text) / (1 + CSng(txtWallThickt.Text) / CSng(txtLength_c.Text) / 2)
                    Else
                        bOkToProceed = False
                    End If
                End If
                ' Ft is built from dAT and the embed depth. For example, a=5, t=20, c=40 on the
                ' narrow-width-free path gives dAT = 0.25 / 1.25 = 0.2. With p=10, Ft = 3 * (0.64
                ' + 4*10*0.2/20) = 3.12, which is accepted. Ft stays 0 when this step is skipped,
                ' but bOkToProceed is already False then.
                If CSng(txtWallThickt.Text) <> 0 And bOkToProceed = True Then
                    'Calculate Ft():
                    Ft = 3 * ((1 - dAT) ^ 2 + 4 * (CSng(txtEmbed_p.Text) * dAT / CSng(txtWallThickt.Text)))
                Else
                    bOkToProceed = False
                End If
                ' (1-dAT)^2 is never negative, so Ft drops to zero or below only when the term
                ' 4*p*dAT/t is zero or negative and at least as large as (1-dAT)^2.
                If Ft <= 0 Or bOkToProceed = False Then

                    MessageBox.Show("Geometry related REFERENCE STRESS calculation error." & vbCrLf & vbCrLf & _
                                    "Due to the current geometry entries, the embedded flaw reference stress equation denominator" & vbCrLf & _
                                    "is less than or equal to ZERO. The geometry entries are therefore out of range." & vbCrLf & vbCrLf & _
                                    "Please enter different geometry values.", "Reference Stress Limit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    bOkToProceed = False
                End If
            End If
        End With
        CheckRefStressConds = bOkToProceed

    End Function

    Private Function Check_a_c() As Boolean

        'Returns true if device conditions are met
        'Check the range settings for the depth and length, only if they are adjustable

        Dim bOkToProceed As Boolean = True
        Dim sMessage As String
        Dim bResult As Boolean = True
        Dim fMin As Single, fMax As Single

        With mclsData
            ' Depth is checked only when its parameter is eRangePerm.
            If .iParamDepth_a = eParamDepth_a.eRangePerm Then
                bResult = IsNumeric(txtDepth_a.Text)

                fMin = GetGeoMins(eGeoVar.eFlawDepth, .iUnits, .iFlawType, 0)
                fMax = GetGeoMaxs(eGeoVar.eFlawDepth, .iUnits, .iFlawType, .miFlawLen, txtWallThickt.Text, 0)

                If bResult = False Then 'depth/length is valid numeric
                    bOkToProceed = False

                ElseIf (CSng(txtDepth_a.Text) < fMin Or CSng(txtDepth_a.Text) > fMax) And txtDepth_a.Enabled = True Then
                    bOkToProceed = False

                End If
                ' A missing depth and an out-of-range depth both get the range message. The box is
                ' then reset to 0.
                If bOkToProceed = False Then
                    tabProbability.SelectedIndex = 1 'Make sure the user sees the error
                    sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Flaw Depth!"
                    GeoFailCheckSet(sMessage, txtDepth_a, bOkToProceed)
                End If
            End If

            If .iFlawType = eWeldFlaw.eWF_Cyl Or .iFlawType = eWeldFlaw.eWF_SemiElliptical Then
                If .iParamLength_c = 0 Then

                    ' Length is checked only if depth passed. Its limits depend on the depth and
                    ' width entries.
                    If bOkToProceed = True Then

                        bResult = IsNumeric(txtLength_c.Text)

                        fMin = GetGeoMins(eGeoVar.eFlawLen, .iUnits, .iFlawType, txtDepth_a.Text)
                        fMax = GetGeoMaxs(eGeoVar.eFlawLen, .iUnits, .iFlawType, .miFlawLen, txtPlateW_CylLen.Text, 0)

                        If bResult = False Then 'depth/length is valid numeric
                            tabProbability.SelectedIndex = 1 'Make sure the user sees the error
                            GeoFailCheckSet("Please enter a value for Flaw Length!", txtLength_c, bOkToProceed)
                        ElseIf (CSng(txtLength_c.Text) < fMin Or CSng(txtLength_c.Text) > fMax) And txtLength_c.Enabled = True Then
                            tabProbability.SelectedIndex = 1 'Make sure the user sees the error
                            sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Flaw Length!"

                            GeoFailCheckSet(sMessage, txtLength_c, bOkToProceed)
                        ' When miFlawLen is 1, the length may not exceed 0.8 of the width. For
                        ' example, with W=50 any length above 40 fails even if it is inside the
                        ' range.
                        ElseIf .miFlawLen = 1 And CSng(txtLength_c.Text) > 0.8 * CSng(txtPlateW_CylLen.Text) And txtLength_c.Enabled = True Then
                            tabProbability.SelectedIndex = 1 'Make sure the user sees the error
                            sMessage = "The flaw length to width ratio exceeds 0.8 (The scope of the algorithm)"
                            GeoFailCheckSet(sMessage, txtLength_c, bOkToProceed)
                        End If
                    End If

                End If
            End If

        End With
        Check_a_c = bOkToProceed

    End Function

    Private Function CheckEmbedAndWeldW() As Boolean

        Dim bOkToProceed As Boolean = True
        Dim sMessage As String
        Dim bResult As Boolean = True
        Dim fMin As Single, fMax As Single

        With mclsData
            If .iParamEmbed_p = 0 Then
                bResult = IsNumeric(txtEmbed_p.Text)

                fMin = GetGeoMins(eGeoVar.eEmbedDepth, .iUnits, .iFlawType, txtDepth_a.Text)
                fMax = GetGeoMaxs(eGeoVar.eEmbedDepth, .iUnits, .iFlawType, .miFlawLen, txtPlateW_CylLen.Text, txtDepth_a.Text)

                ' The lower bound is exclusive, so an embed depth equal to fMin is rejected. Both
                ' limits depend on the depth entry, and the maximum also depends on the width
                ' entry.
                If bResult = False Then 'Embed_p is valid numeric
                    bOkToProceed = False

                ElseIf (CSng(txtEmbed_p.Text) <= fMin Or CSng(txtEmbed_p.Text) > fMax) And txtEmbed_p.Enabled = True Then
                    bOkToProceed = False
                End If

                If bOkToProceed = False Then
                    tabProbability.SelectedIndex = 1 'Make sure the user sees the error
                    sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value greater than " & fMin & " and less than " & fMax & " for Embedded Flaw Depth!"
                    GeoFailCheckSet(sMessage, txtEmbed_p, bOkToProceed)
                End If
            End If

            ' Weld width is checked only when the embed depth passed. Its lower bound is exclusive
            ' as well.
            If .iParamWeldW_L = 0 And bOkToProceed = True Then
                bResult = IsNumeric(txtWeldW_L.Text)

                fMin = GetGeoMins(eGeoVar.eWtWidth, .iUnits, .iFlawType, 0)
                fMax = GetGeoMaxs(eGeoVar.eWtWidth, .iUnits, .iFlawType, .miFlawLen, 0, 0)

                If bResult = False Then 'Weld width is valid numeric
                    bOkToProceed = False

                ElseIf (CSng(txtWeldW_L.Text) <= fMin Or CSng(txtWeldW_L.Text) > fMax) And txtWeldW_L.Enabled = True Then
                    bOkToProceed = False
                End If

                If bOkToProceed = False Then
                    tabProbability.SelectedIndex = 1 'Make sure the user sees the error
                    sMessage = "The value entered is outside the allowable range." & vbCrLf & "Please enter a value between " & fMin & " and " & fMax & " for Effective Weld Width!"
                    GeoFailCheckSet(sMessage, txtWeldW_L, bOkToProceed)
                End If

            End If
        End With
        Return bOkToProceed

    End Function

    Private Function CheckSCFs() As Boolean
        'SCFs necessary for PFMs

        Dim bOkToProceed As Boolean = True
        Dim sMessage As String = ""

        ' Stops at the first field CheckField rejects. The message box then shows sMessage as it
        ' stands after that call.
        If bOkToProceed = True Then bOkToProceed = CheckField(txt_ktm, sMessage, "ktm") 'ktm
        If bOkToProceed = True Then bOkToProceed = CheckField(txt_ktb, sMessage, "ktb") 'ktb
        If bOkToProceed = True Then bOkToProceed = CheckField(txt_km, sMessage, "km") 'km

        If bOkToProceed = False Then
            tabProbability.SelectedIndex = 1
            MessageBox.Show(sMessage, "Missing data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        CheckSCFs = bOkToProceed

    End Function
#End Region

End Class
