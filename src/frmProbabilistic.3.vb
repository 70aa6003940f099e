Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

#Region "Form Constants & Variables"

#End Region

#Region "Form Events"

    Private Sub frmProbabilistic_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Clears the batch flag and drops the data object, so the next load starts from a fresh
        ' clsProbDefData.
        gbBatchmode = False
        mclsData = Nothing
        Me.Close()

    End Sub

    Private Sub frmProbabilistic_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmProbabilistic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Format form correctly on load
        ' Update Tabs - This updates the Data Object and the data on the tabs pages

        If giVersion = 2 Then
            Me.Text = "Fabrikam FlawCheck"
        Else
            Me.Text = "Probabilistic FlawCheck"
        End If

        ' gbBatchmode stays True while the form is open and is reset in FormClosed. The data
        ' object must exist before UpdateTabs, because every Update routine reads mclsData.
        gbBatchmode = True
        mclsData = New clsProbDefData()
        mclsCalcProb = New clsCalcProb()
        Me.HelpButton = True
        Call UpdateTabs()

        'I'm not sure we need to set this to zero, but we can't set the number of parameters
        'until the file is imported, so we need to reset the number of parameters to zero so the
        'default values are written to the Probabilistic_Parameters.prob file.
        mclsData.iProbParamCnt = 0

        'Not visible on startup, but becomes visible when certain analysis are run
        fraChartRads.Enabled = False
        ' Result controls are disabled until an analysis runs. The confidence interval and chart
        ' choices are hidden entirely.
        lblNumSims.Enabled = False
        txtNumSimsRun.Enabled = False
        lblResCOV.Enabled = False
        txtResCOV.Enabled = False
        lblProbOfFail.Enabled = False
        txtProbOfFail.Enabled = False
        lbl95ConInt.Visible = False
        txt95ConInt.Visible = False
        fraChartRads.Visible = False

    End Sub

    ''' <summary>
    ''' A value of 0 refreshes every tab; 1, 2 and 3 refresh one tab each. Any other value falls
    ''' through to the tolerance tab only.
    ''' </summary>
    Private Sub UpdateTabs()

        ' Fills Data in tabs as appropriate

        If tabProbability.TabIndex = 0 Then
            Call UpdateProbDefTab()
            Call UpdateGeoTab()
            Call UpdateLoadTab()
            Call UpdateMtlPropTab()
            Call UpdateTolTab()
        ElseIf tabProbability.TabIndex = 1 Then
            Call UpdateGeoTab()
        ElseIf tabProbability.TabIndex = 2 Then
            Call UpdateLoadTab()
        ElseIf tabProbability.TabIndex = 3 Then
            Call UpdateMtlPropTab()
        Else
            Call UpdateTolTab()
        End If
    End Sub

    ''' <summary>
    ''' Copies the data object into the definition tab, then refreshes the picture, the flaw type
    ''' list and the fracture combos.
    ''' </summary>
    Private Sub UpdateProbDefTab()
        ' Fill tab with data from the Data Object

        With mclsData
            'Fill File name and path
            txtAnalysisName.Text = .sAnalysisName
            txtFilePath.Text = .sFileOutPath
            ' Units
            If .iUnits = 0 Then
                lblPipeDUnits.Text = "mm"
                lblPlateW_CylLenUnits.Text = "mm"
                lblTWPartialUnits.Text = "mm"
                lblWallThicktUnits.Text = "mm"
                lblUnitsYoungMod.Text = "MPa"
                cboUnits.SelectedIndex = 0
            Else
                lblPipeDUnits.Text = "in"
                lblPlateW_CylLenUnits.Text = "in"
                lblTWPartialUnits.Text = "in"
                lblWallThicktUnits.Text = "in"
                lblUnitsYoungMod.Text = "psi"
                cboUnits.SelectedIndex = 1
            End If
            ' Section and flaw type always go together

            If .iSectionType > -1 Then
                cboFlawType.Enabled = True
                cboLocation.Enabled = True
            Else
                cboOrient.SelectedIndex = -1
                cboFlawType.SelectedIndex = -1
                cboFlawType.Text = "Flaw Type"
                cboLocation.SelectedIndex = -1
                cboLocation.Text = "Flaw Location"
                cboSection.SelectedIndex = -1
                cboSection.Text = "Section Type"
                cboFlawType.Enabled = False
                cboLocation.Enabled = False
            End If
            ' Section type 1 is the cylinder. Every other value, including -1, is laid out as a
            ' plate with the diameter and orientation disabled.
            If .iSectionType = 1 Then
                ' Cylinder diameter always a variable
                txtPipeD.Enabled = True
                lblPipeD.Enabled = True
                ' Orientation 1 lets the user enter cylinder length. Any other orientation shows
                ' the computed circumference instead.
                If .iFlawOrientation = 1 Then
                    lblPlateW_CylLen.Text = "Cylinder Length, L:"
                    lblPlateW_CylLen.Enabled = True
                    txtPlateW_CylLen.Enabled = True
                Else
                    ' cylinder length not needed by program when flaw orientation 
                    ' is circumferential so fixed by user, cylinder circumference
                    'calculated for user
                    lblPlateW_CylLen.Text = "Cylinder Circumference:"
                    lblPlateW_CylLen.Enabled = False
                    txtPlateW_CylLen.Enabled = False
                    ' Displayed value is pi times diameter, 2 x 3.14159 x D/2; with fPODia = 100
                    ' the box shows 314.159. The box is disabled, so this value is only shown and
                    ' never typed in.
                    txtPlateW_CylLen.Text = CStr(6.28318 * .fPODia / 2)

                End If
                cboOrient.Enabled = True
            Else
                ' Fill in plate width, always a variable
                txtPipeD.Enabled = False
                lblPipeD.Enabled = False
                lblPlateW_CylLen.Text = "Plate Width, W:"
                lblPlateW_CylLen.Enabled = True
                txtPlateW_CylLen.Enabled = True
                cboOrient.Enabled = False
                cboOrient.Text = "Flaw Orientation"
            End If
            'If flaw location is inpressurized surface, always a variable
            If .iFlawLocation = 3 Then
                chkPartPenetrate.Enabled = True
                If chkPartPenetrate.Checked Then
                    lblTWPartial.Enabled = True
                    txtTWPartial.Enabled = True
                    lblTWPartialUnits.Enabled = True
                End If
            Else

                chkPartPenetrate.Enabled = False
                lblTWPartial.Enabled = False
                txtTWPartial.Enabled = False
                lblTWPartialUnits.Enabled = False
            End If

            ' Fill in analysis type choice and matterial props and toughness data
            If .iAnalysisType = 0 Then
                radFtg.Checked = True
                fraPDMtl.Enabled = False
            ElseIf .iAnalysisType = 1 Then
                radFrac.Checked = True
                fraPDMtl.Enabled = True
            Else
                radFtgFrac.Checked = True
                fraPDMtl.Enabled = True
            End If
        End With

        ' These run after the With block so they see the section, location and analysis type
        ' values already applied above.
        Call UpdateProbDefPics()
        Call UpdateProbDefFlawTypeList()
        Call UpdateProbDefFracCBOs()

    End Sub

    Private Sub UpdateProbDefFracCBOs()

        ' In the Probability Defintion Tab, bending restraint and weld - flaw orientation
        ' combo boxes are only enabled for cracklike flaws.
        With mclsData
            ' Only analysis types 1 and 2 use these combos. Bending restraint needs flaw type 1,
            ' and weld orientation needs a flaw location above 1.
            If .iAnalysisType = 1 Or .iAnalysisType = 2 Then
                If .iFlawType = 1 Then
                    cboFracBendRest.Enabled = True
                Else
                    cboFracBendRest.Enabled = False
                End If
                If .iFlawLocation > 1 Then
                    cboFracWeldOrient.Enabled = True
                Else
                    cboFracWeldOrient.Enabled = False
                End If
            Else
                ' not a fracture miechanics analysis, and non-fracture analysis cannot
                ' have embedded or edge flaws
                cboFracBendRest.Enabled = False
                cboFracWeldOrient.Enabled = False
            End If

            ' bBendRest mirrors whether the combo ended up enabled, so this block must stay after
            ' the enabling logic above. A disabled combo also loses its selection and shows its
            ' placeholder.
            If Not cboFracBendRest.Enabled Then
                cboFracBendRest.SelectedIndex = -1
                cboFracBendRest.Text = "Bending Restraint"
                .bBendRest = False
            Else
                .bBendRest = True
            End If
            ' bParallel follows the same rule as bBendRest, set from the enabled state rather than
            ' from any chosen item.
            If Not cboFracWeldOrient.Enabled Then
                cboFracWeldOrient.SelectedIndex = -1
                cboFracWeldOrient.Text = "Flaw-Weld Orientation"
                .bParallel = False
            Else
                .bParallel = True
            End If
        End With

    End Sub

    Private Sub UpdateProbDefFlawTypeList()
        'Allows user to choose flaw type, but then not allows them to switch flaw types
        ' unless by switching the part type or flaw location
        ' Edge cracks can only occur in plates
        With mclsData
            ' On a cylinder the fourth entry is removed, and an edge flaw already chosen falls
            ' back to flaw type 1 with the first list entry selected, since edge flaws are offered
            ' only for plates.
            If .iSectionType = 1 Then
                If cboFlawType.Items.Count = 4 Then
                    cboFlawType.Items.RemoveAt(3)
                    If .iFlawType = 4 Then
                        .iFlawType = 1
                        cboFlawType.SelectedIndex = 0
                    End If
                End If
            ElseIf .iSectionType = 2 Then
                ' The count check keeps repeated calls from adding a second "Edge" entry. A
                ' section type of -1 leaves the list as it is.
                If cboFlawType.Items.Count = 3 Then
                    cboFlawType.Items.Add("Edge")
                End If
            End If
        End With

    End Sub

    Private Sub UpdateProbDefPics()
        'Fills the  applicable picture
        Dim sPic As String
        ' The array has eleven slots, indices 0 to 10.
        Dim sPicPaths(10) As String
        Dim imgOld As Image = picFlaw.Image

        ' Pictures load from a BMPs folder beside the program. Image.FromFile throws if a file
        ' is missing, and the exception leaves this method.
        sPic = IO.Path.Combine(My.Application.Info.DirectoryPath, "BMPs") & IO.Path.DirectorySeparatorChar
        sPicPaths(0) = sPic & "CS_Ax_External_Surface_Flaw.BMP"
        sPicPaths(1) = sPic & "CS_Ax_Internal_Surface_Flaw.BMP"
        sPicPaths(2) = sPic & "CS_Ax_Through_Flaw.BMP"
        sPicPaths(3) = sPic & "CS_Circ_External_Surface_Flaw.BMP"
        sPicPaths(4) = sPic & "CS_Circ_Internal_Surface_Flaw.BMP"
        sPicPaths(5) = sPic & "CS_Circ_Through_Flaw.BMP"
        sPicPaths(6) = sPic & "FP_EdgeFlaw.BMP"
        sPicPaths(7) = sPic & "FP_EmbeddedFlaw.BMP"
        sPicPaths(8) = sPic & "FP_SurfaceFlaw_a.BMP"
        sPicPaths(9) = sPic & "FP_SurfaceFlaw_b.BMP"
        sPicPaths(10) = sPic & "FP_ThroughFlaw.BMP"

        With mclsData
            If .iFlawType = 1 Then
                ' Surface flaw
                '(there are 4 different surface flaw pictures but they were consolidated into 2 pictures - a & b- for the data object)
                If .iSectionType = 1 Then
                    ' Cylindrical shell
                    If .iFlawOrientation = 1 Then
                        picFlaw.Image = Image.FromFile(sPicPaths(0))
                    ElseIf .iFlawOrientation = 2 Then
                        picFlaw.Image = Image.FromFile(sPicPaths(3))
                    Else
                        picFlaw.Image = Nothing
                    End If
                ElseIf .iSectionType = 2 Then
                    picFlaw.Image = Image.FromFile(sPicPaths(8))
                Else
                    'If there is no flaw type, delete picture
                    picFlaw.Image = Nothing
                End If
            ElseIf .iFlawType = 2 Then
                ' through wall
                If .iSectionType = 1 Then
                    ' Cylindrical shell
                    If .iFlawOrientation = 1 Then
                        picFlaw.Image = Image.FromFile(sPicPaths(2))
                    ElseIf .iFlawOrientation = 2 Then
                        picFlaw.Image = Image.FromFile(sPicPaths(5))
                    End If
                ElseIf .iSectionType = 2 Then
                    picFlaw.Image = Image.FromFile(sPicPaths(10))
                Else
                    'If there is no flaw type, delete picture
                    picFlaw.Image = Nothing
                End If
            ' Embedded and edge pictures do not depend on section type or orientation.
            ElseIf .iFlawType = 3 Then
                ' embedded flaw
                picFlaw.Image = Image.FromFile(sPicPaths(7))
            ElseIf .iFlawType = 4 Then
                ' edge flaw
                picFlaw.Image = Image.FromFile(sPicPaths(6))
            Else
                'If there is no flaw type, delete picture
                picFlaw.Image = Nothing
            End If
        End With

        If imgOld IsNot Nothing AndAlso picFlaw.Image IsNot imgOld Then imgOld.Dispose()

    End Sub

    ''' <summary>
    ''' Text and units are filled first. Frame enabling and captions come next, then the
    ''' fixed-or-distribution visibility, and the distribution captions last.
    ''' </summary>
    Private Sub UpdateGeoTab()
        Call UpdateGeoFillTxts()
        Call UpdateGeoTabUnits()

        Call UpdateGeoEmbedFlawDepth()
        Call UpdateGeoSurfWeldToe()
        Call UpdateGeoFlaw()

        Call UpdateGeoDetermin_Depth_a()
        Call UpdateGeoDetermin_Length_c()
        Call UpdateGeoDetermin_Embed_p()
        Call UpdateGeoDetermin_WeldW_L()
        Call UpdateGeoDetermin_SCF_ktm()
        Call UpdateGeoDetermin_SCF_ktb()
        Call UpdateGeoDetermin_SCF_km()

        Call UpdateGeoProbType_a()
        Call UpdateGeoProbType_c()
        Call UpdateGeoProbType_Embed()
        Call UpdateGeoProbType_WeldW()
        Call UpdateGeoProbType_ktm()
        Call UpdateGeoProbType_ktb()
        Call UpdateGeoProbType_km()
    End Sub

    ''' <summary>
    ''' Both fixed and distribution boxes are always filled. Only their visibility changes later, so
    ''' switching modes never blanks a value.
    ''' </summary>
    Private Sub UpdateGeoFillTxts()

        ' Fill tab with data from the Data Object
        With mclsData
            'Fill Determin and Prob txt boxes
            txtDepth_a.Text = .fDeptha.ToString()
            txtLength_c.Text = .fLengthc.ToString()
            txtEmbed_p.Text = .fEmbedp.ToString()
            txtWeldW_L.Text = .fWeldWL.ToString()
            txt_ktm.Text = .f_ktm.ToString()
            txt_ktb.Text = .f_ktb.ToString()
            txt_km.Text = .f_km.ToString()

            txtMean_a.Text = .fMeanDeptha.ToString()
            txtMean_c.Text = .fMeanLengthc.ToString()
            txtMean_Embed.Text = .fMeanEmbedp.ToString()
            txtMean_WeldW.Text = .fMeanWeldWL.ToString()
            txtMean_ktm.Text = .fMean_ktm.ToString()
            txtMean_ktb.Text = .fMean_ktb.ToString()
            txtMean_km.Text = .fMean_km.ToString()

            txtStdDev_a.Text = .fStdDevDeptha.ToString()
            txtStdDev_c.Text = .fStdDevLengthc.ToString()
            txtStdDev_Embed.Text = .fStdDevEmbedp.ToString()
            txtStdDev_WeldW.Text = .fStdDevWeldWL.ToString()
            txtStdDev_ktm.Text = .fStdDev_ktm.ToString()
            txtStdDev_ktb.Text = .fStdDev_ktb.ToString()
            txtStdDev_km.Text = .fStdDev_km.ToString()

        End With

    End Sub

    Private Sub UpdateGeoTabUnits()

        Dim sUnit As String
        With mclsData
            ' Units 0 means millimetres; any other value means inches, the same test used on the
            ' definition tab.
            If .iUnits = 0 Then sUnit = "mm" Else sUnit = "in"

            lblUnitsDepth_a.Text = sUnit
            lblUnitsMean_a.Text = sUnit
            lblUnitsStdDev_a.Text = sUnit

            lblUnitsEmbed_p.Text = sUnit
            lblUnitsMean_p.Text = sUnit
            lblUnitsStdDev_p.Text = sUnit

            lblUnitsWeldW_L.Text = sUnit
            lblUnitsMean_L.Text = sUnit
            lblUnitsStdDev_L.Text = sUnit

        End With

    End Sub

    Private Sub UpdateGeoEmbedFlawDepth()

        ' Embed depth applies only to flaw type 3.
        If mclsData.iFlawType = 3 Then

            fraEmbed.Enabled = True

        Else

            fraEmbed.Enabled = False

        End If

    End Sub

    Private Sub UpdateGeoSurfWeldToe()

        ' The weld width frame is used only for a surface flaw (type 1) at location 3.
        If mclsData.iFlawType = 1 And mclsData.iFlawLocation = 3 Then

            fraWeldW.Enabled = True
        Else
            fraWeldW.Enabled = False
        End If

    End Sub

    Private Sub UpdateGeoFlaw()

        'Captions on some variables change depending on type of loading seleccted
        With mclsData
            ' For flaw type 1 the second input is the ratio a/2c, not a length. For embedded flaws
            ' it is 2a/2c.
            If .iFlawType = 1 Then
                lblDepth_a.Text = "Flaw Depth, a:"
                lblLength_c.Text = "a/2c"
                fraDepth_a.Text = "Flaw Depth"
                fraDepth_a.Enabled = True
                fraLength_c.Enabled = True

            ElseIf .iFlawType = 2 Then
                lblDepth_a.Text = "Flaw Depth, a:"
                lblLength_c.Text = "Flaw Length, 2a:"
                fraDepth_a.Text = "Flaw Depth"
                ' Through-wall and edge flaws disable the depth frame while keeping length
                ' enabled. Flaw types not listed here leave captions and frames as they were.
                fraDepth_a.Enabled = False
                fraLength_c.Enabled = True

            ElseIf .iFlawType = 4 Then

                lblDepth_a.Text = "Flaw Depth, a:"
                lblLength_c.Text = "Flaw Length, a:"
                fraDepth_a.Text = "Flaw Depth"
                fraDepth_a.Enabled = False
                fraLength_c.Enabled = True

            ElseIf .iFlawType = 3 Then
                lblDepth_a.Text = "Flaw Width, 2a:"
                lblLength_c.Text = "2a/2c"
                fraDepth_a.Text = "Flaw Width"
                fraDepth_a.Enabled = True
                fraLength_c.Enabled = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' iParam 0 means a fixed value; any other value means a distribution. Exactly one of the two
    ''' flags comes back True. Setting Checked on the matching radio button can raise its
    ''' CheckedChanged handler.
    ''' </summary>
    Private Sub GetDeterminVisibility(ByVal iParam As Short, ByRef bVisibleDeter As Boolean, ByRef bVisibleProb As Boolean, ByRef radDeter As RadioButton, ByRef radProb As RadioButton)
        ' if iParam = 0, the determinisitc radio button is clicked
        If iParam = 0 Then

            bVisibleDeter = True
            bVisibleProb = False
            radDeter.Checked = True
        Else
            bVisibleDeter = False
            bVisibleProb = True
            radProb.Checked = True
        End If

    End Sub

    Private Sub UpdateGeoDetermin_Depth_a()

        Dim bVisibleDeter, bVisibleProb As Boolean
        ' Fills in Geo Tab Depth of Flaw Deterministic and Probabilistic option with current values
        'Update deterministic information
        Call GetDeterminVisibility(mclsData.iParamDepth_a, bVisibleDeter, bVisibleProb, radDeter_a, radProb_a)
        lblDepth_a.Visible = bVisibleDeter
        txtDepth_a.Visible = bVisibleDeter
        lblUnitsDepth_a.Visible = bVisibleDeter
        'Update probability option information
        cboType_a.Visible = bVisibleProb
        lblMean_a.Visible = bVisibleProb
        txtMean_a.Visible = bVisibleProb
        lblUnitsMean_a.Visible = bVisibleProb
        lblStdDev_a.Visible = bVisibleProb
        txtStdDev_a.Visible = bVisibleProb
        lblUnitsStdDev_a.Visible = bVisibleProb
        ' The plot check box is hidden in both modes.
        chkPlot_a.Visible = False
    End Sub

    Private Sub UpdateGeoDetermin_Length_c()

        Dim bVisibleDeter, bVisibleProb As Boolean
        'Update the deterministic optino on Geo Tab of Probabilistic Input
        Call GetDeterminVisibility(mclsData.iParamLength_c, bVisibleDeter, bVisibleProb, radDeter_c, radProb_c)
        ' No unit label is toggled for this value, unlike depth a.
        lblLength_c.Visible = bVisibleDeter
        txtLength_c.Visible = bVisibleDeter

        'Update Probablilistic option on Geo Tab of Probabilistic Inout
        cboType_c.Visible = bVisibleProb
        lblMean_c.Visible = bVisibleProb
        txtMean_c.Visible = bVisibleProb
        lblStdDev_c.Visible = bVisibleProb
        txtStdDev_c.Visible = bVisibleProb
        chkPlot_c.Visible = False

    End Sub
    Private Sub UpdateGeoDetermin_Embed_p()

        Dim bVisibleDeter, bVisibleProb As Boolean
        ' Fills in Geo Tab Embed_p Deterministic and Probabilistic option with current values
        ' Set Deterministic option visibility
        Call GetDeterminVisibility(mclsData.iParamEmbed_p, bVisibleDeter, bVisibleProb, radDeter_Embed, radProb_Embed)
        lblEmbed_p.Visible = bVisibleDeter
        txtEmbed_p.Visible = bVisibleDeter
        lblUnitsEmbed_p.Visible = bVisibleDeter

        'Set Probablistic option visibility
        cboType_Embed.Visible = bVisibleProb
        lblMean_Embed.Visible = bVisibleProb
        txtMean_Embed.Visible = bVisibleProb
        lblUnitsMean_p.Visible = bVisibleProb
        lblStdDev_Embed.Visible = bVisibleProb
        txtStdDev_Embed.Visible = bVisibleProb
        lblUnitsStdDev_p.Visible = bVisibleProb
        chkPlotEmbed.Visible = False

    End Sub
    Private Sub UpdateGeoDetermin_WeldW_L()
        ' this sub sets the visibility of the determisitic options
        ' if the boolean parameter passed in for Deterministic is set to True then the
        'determinisitc options and related labels are made visible so the user can enter deterministic info and the 
        'probabilistic options for this group of controls are made invisible.

        Dim bVisibleDeter, bVisibleProb As Boolean

        'Set Deterministic option visibility
        Call GetDeterminVisibility(mclsData.iParamWeldW_L, bVisibleDeter, bVisibleProb, radDeter_WeldW, radProb_WeldW)
        lblWeldW_L.Visible = bVisibleDeter
        txtWeldW_L.Visible = bVisibleDeter
        lblUnitsWeldW_L.Visible = bVisibleDeter

        'Set Probablistic option visibility
        cboType_WeldW.Visible = bVisibleProb
        lblMean_WeldW.Visible = bVisibleProb
        txtMean_WeldW.Visible = bVisibleProb
        lblUnitsMean_L.Visible = bVisibleProb
        lblStdDev_WeldW.Visible = bVisibleProb
        txtStdDev_WeldW.Visible = bVisibleProb
        lblUnitsStdDev_L.Visible = bVisibleProb

        'Invisible to begin wit
        chkPlotWeldW.Visible = False

    End Sub


    Private Sub UpdateGeoDetermin_SCF_ktm()

        Dim bVisibleDeter, bVisibleProb As Boolean
        ' Fills in Geo Tab Depth of Flaw Deterministic and Probabilistic option with current values
        ' Set Deterministic option visibility
        Call GetDeterminVisibility(mclsData.iParamSCF_ktm, bVisibleDeter, bVisibleProb, radDeter_ktm, radProb_ktm)
        ' No unit labels are shown or hidden for ktm, ktb or km.
        lbl_ktm.Visible = bVisibleDeter
        txt_ktm.Visible = bVisibleDeter

        'Set Probablistic option visibility
        cboType_ktm.Visible = bVisibleProb
        lblMean_ktm.Visible = bVisibleProb
        txtMean_ktm.Visible = bVisibleProb
        lblStdDev_ktm.Visible = bVisibleProb
        txtStdDev_ktm.Visible = bVisibleProb
        chkPlot_ktm.Visible = False
        With mclsData
            ' Mean and standard deviation captions follow the distribution type stored in
            ' itypeSCF_ktm.
            Call SetLblText(.itypeSCF_ktm, lblMean_ktm, lblStdDev_ktm, cboType_ktm)
        End With

    End Sub
    Private Sub UpdateGeoDetermin_SCF_ktb()
        Dim bVisibleDeter, bVisibleProb As Boolean
        ' Fills in Geo Tab Depth of Flaw Deterministic and Probabilistic option with current values
        ' Set Deterministic option visibility
        Call GetDeterminVisibility(mclsData.iParamSCF_ktb, bVisibleDeter, bVisibleProb, radDeter_ktb, radProb_ktb)

        lbl_ktb.Visible = bVisibleDeter
        txt_ktb.Visible = bVisibleDeter

        'Set Probablistic option visibility
        cboType_ktb.Visible = bVisibleProb
        lblMean_ktb.Visible = bVisibleProb
        txtMean_ktb.Visible = bVisibleProb
        lblStdDev_ktb.Visible = bVisibleProb
        txtStdDev_ktb.Visible = bVisibleProb
        chkPlot_ktb.Visible = False
        With mclsData
            Call SetLblText(.itypeSCF_ktb, lblMean_ktb, lblStdDev_ktb, cboType_ktb)
        End With
    End Sub

    Private Sub UpdateGeoDetermin_SCF_km()
        Dim bVisibleDeter, bVisibleProb As Boolean
        ' Fills in Geo Tab Depth of Flaw Deterministic and Probabilistic option with current values
        ' Set Deterministic option visibility
        Call GetDeterminVisibility(mclsData.iParamSCF_km, bVisibleDeter, bVisibleProb, radDeter_km, radProb_km)

        lbl_km.Visible = bVisibleDeter
        txt_km.Visible = bVisibleDeter

        'Set Probablistic option visibility
        cboType_km.Visible = bVisibleProb
        lblMean_km.Visible = bVisibleProb
        txtMean_km.Visible = bVisibleProb
        lblStdDev_km.Visible = bVisibleProb
        txtStdDev_km.Visible = bVisibleProb
        chkPlot_km.Visible = False

        With mclsData
            Call SetLblText(.itypeSCF_km, lblMean_km, lblStdDev_km, cboType_km)
        End With

    End Sub
    Private Sub UpdateGeoProbType_a()

        'Captions on some variables change depending on the type of distribution selected by the user
        With mclsData
            ' Depth a captions follow itypeDepth_a in the same way.
            Call SetLblText(.itypeDepth_a, lblMean_a, lblStdDev_a, cboType_a)
        End With

    End Sub
#End Region


End Class
