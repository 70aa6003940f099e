Option Strict Off
Option Explicit On
''' <summary>
''' Flaw and section geometry of the fatigue tab, in display units. frmGeometryFrac edits the
''' fracture tab's geometry with the same boxes; Tab and Units say whose geometry is shown.
''' </summary>
Public Class frmGeometry
    Inherits System.Windows.Forms.Form

    ''' <summary>The tab object (clsTabFtg or clsTabFrac) whose geometry the form edits.</summary>
    Protected Overridable ReadOnly Property Tab() As Object
        Get
            Return gclsFtgTab
        End Get
    End Property

    ''' <summary>0 metric (mm), 1 imperial (in).</summary>
    Protected Overridable ReadOnly Property Units() As Integer
        Get
            Return gclsFtgTab.iFTGUnits
        End Get
    End Property

    Private Sub frmGeometry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sUnits As String = If(Units = 0, " (mm):", " (in):")

        With Tab
            ' Through and edge flaws go through the wall: their depth is t.
            Select Case .iFlawType
                Case 2
                    lblaDepth.Text = "Depth = t"
                    lblcLength.Text = "Length, 2a" & sUnits
                Case 3
                    lblaDepth.Text = "Width, 2a" & sUnits
                    lblcLength.Text = "Length, 2c" & sUnits
                Case 4
                    lblaDepth.Text = "Depth = t"
                    lblcLength.Text = "Length, a" & sUnits
                Case Else
                    lblaDepth.Text = "Depth, a" & sUnits
                    lblcLength.Text = "Length, 2c" & sUnits
            End Select
            txtaDepth.Enabled = (.iFlawType <> 2 And .iFlawType <> 4)

            ' One box holds the ligament p of an embedded flaw or the weld width L of a surface
            ' flaw at the weld toe.
            If .iFlawType = 3 Then
                lblEmbedDepthp.Text = "Flaw Depth, p" & sUnits
            Else
                lblEmbedDepthp.Text = "Weld Width, L" & sUnits
            End If
            lblEmbedDepthp.Visible = (.iFlawType = 3 Or (.iFlawType = 1 And .iFlawLocation = 3))
            txtEmbedDepthp.Visible = lblEmbedDepthp.Visible

            lblPipeD.Text = "Pipe Diameter" & sUnits
            lblPipeD.Visible = (.iSectionType = 1)
            txtPipeD.Visible = lblPipeD.Visible
            lblWallThick.Text = "Wall Thickness" & sUnits
            If .iSectionType <> 1 Then
                lblWidth.Text = "Plate Width" & sUnits
            ElseIf .iFlawOrientation = 2 Then
                lblWidth.Text = "Circumferential Length" & sUnits
            Else
                lblWidth.Text = "Cylinder Length" & sUnits
            End If

            chkPartPen.Visible = (.iFlawLocation = 3)
            txtWeldThroat.Visible = chkPartPen.Visible
            chkPartPen.Checked = .bWeldPenetration
            txtWeldThroat.Enabled = chkPartPen.Checked
            fraFlawLen.Visible = (.iFlawType = 1)
            optFPShort.Checked = (.iFlawLen <> 2)
            optFPLong.Checked = (.iFlawLen = 2)

            txtaDepth.Text = CStr(.f_aDepthForm)
            txtcLength.Text = CStr(.f_cLengthForm)
            txtEmbedDepthp.Text = CStr(.f_Geo_L_p_Form)
            txtPipeD.Text = CStr(.fPipeDForm)
            txtWallThick.Text = CStr(.fWallThickForm)
            txtWidth.Text = CStr(.fPlateWidthForm)
            txtWeldThroat.Text = CStr(.f_twWeldThroatForm)
        End With
    End Sub

    Private Sub chkPartPen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPartPen.CheckedChanged
        txtWeldThroat.Enabled = chkPartPen.Checked
    End Sub

    Private Sub txtGeo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtaDepth.Enter, txtcLength.Enter, txtEmbedDepthp.Enter, txtPipeD.Enter, txtWallThick.Enter, txtWidth.Enter, txtWeldThroat.Enter
        HighlightTxtVal(CType(sender, TextBox))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Every box in use must hold a positive number.
        For Each txtBox As TextBox In New TextBox() {txtaDepth, txtcLength, txtEmbedDepthp, txtPipeD, txtWallThick, txtWidth, txtWeldThroat}
            If txtBox.Visible And txtBox.Enabled AndAlso Not (IsNumeric(txtBox.Text) AndAlso CSng(txtBox.Text) > 0) Then
                MessageBox.Show("Please enter a positive number.", "Geometry Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtBox.Focus()
                Exit Sub
            End If
        Next
        SaveGeometry()
        If SaveVals() Then Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the boxes in the tab object. A through or edge flaw is as deep as the wall.
    ''' </summary>
    Private Sub SaveGeometry()
        With Tab
            .fWallThickForm = CSng(txtWallThick.Text)
            If txtaDepth.Enabled Then
                .f_aDepthForm = CSng(txtaDepth.Text)
            Else
                .f_aDepthForm = .fWallThickForm
            End If
            .f_cLengthForm = CSng(txtcLength.Text)
            If txtEmbedDepthp.Visible Then .f_Geo_L_p_Form = CSng(txtEmbedDepthp.Text)
            If txtPipeD.Visible Then .fPipeDForm = CSng(txtPipeD.Text)
            .fPlateWidthForm = CSng(txtWidth.Text)
            .bWeldPenetration = (chkPartPen.Visible And chkPartPen.Checked)
            If .bWeldPenetration Then .f_twWeldThroatForm = CSng(txtWeldThroat.Text)
            .iFlawLen = If(.iFlawType = 1 And optFPLong.Checked, 2, 1)
            ' Thin walled when D/t > 16.
            .iCSThinThickWall = If(.fPipeDForm / .fWallThickForm > 16, 1, 2)
        End With
    End Sub

    ''' <summary>
    ''' The fatigue run starts from a and c (display units): c is half the length 2c or 2a, the
    ''' whole length a of an edge flaw; a is half the width 2a of an embedded flaw, whose
    ''' effective thickness is 2 (a + p) in SI.
    ''' </summary>
    Protected Overridable Function SaveVals() As Boolean
        With gclsFtgTab
            .f_a_depth = If(.iFlawType = 3, .f_aDepthForm / 2, .f_aDepthForm)
            .f_c_length = If(.iFlawType = 4, .f_cLengthForm, .f_cLengthForm / 2)
            .fFlawDepthLp = .f_Geo_L_p_Form * gfDispToSILinear
            If .iFlawType = 3 Then .f_teff = 2 * (.f_a_depth + .f_Geo_L_p_Form) * gfDispToSILinear
            .ResetCGDChrt()
            .ResetFtgTabLbls()
            .IsEnabledFtgResult(False)
        End With
        gclsFracTab.ResetFracChart()
        gclsFracTab.ResetFracTabResults()
        frmMain.cmdFtgMtl.Enabled = True
        Return True
    End Function

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\geometry.htm")
    End Sub

End Class
