' Refreshes the probabilistic-input form's controls from the shared mclsData object. UpdateLoadTab
' and UpdateMtlPropTab each rebuild one tab in a fixed order: copy stored values into text boxes,
' set unit captions from iUnits (and iSpmType for loads), enable or disable frames by
' iAnalysisType (and iFlawLocation for weld metal), switch each parameter between its
' deterministic and probabilistic control groups, and finally relabel and reselect each
' distribution combo. The visibility helpers share one pattern, with the flags from
' GetDeterminVisibility deciding which group shows. The distribution helpers all delegate to
' SetLblText, which maps a stored type index to caption pairs and a combo selection.
Option Strict Off
Option Explicit On
Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

#Region "Update User Interface Functions"
    

    ''' <summary>
    ''' Reflects the stored distribution type itypeLength_c on the _c combo and its two value
    ''' captions; like the other geometry helpers below it only forwards one stored index and one
    ''' control set to SetLblText.
    ''' </summary>
    Private Sub UpdateGeoProbType_c()

        With mclsData
            ' The With block only supplies the stored type index; every control argument is a form
            ' member.
            SetLblText(.itypeLength_c, lblMean_c, lblStdDev_c, cboType_c)

            
        End With

    End Sub


    Private Sub UpdateGeoProbType_Embed()

        With mclsData
            ' itypeEmbed_p drives the Embed captions and combo; an index outside 0 to 3 leaves
            ' them as they were.
            SetLblText(.itypeEmbed_p, lblMean_Embed, lblStdDev_Embed, cboType_Embed)
        End With

    End Sub

    Private Sub UpdateGeoProbType_WeldW()

        With mclsData
            ' Same mapping for the WeldW controls, keyed on itypeWeldW_L.
            SetLblText(.itypeWeldW_L, lblMean_WeldW, lblStdDev_WeldW, cboType_WeldW)
        End With

    End Sub

    Private Sub UpdateGeoProbType_ktm()

        With mclsData
            ' ktm, ktb and km each have their own stored index, so the three combos can show
            ' different distributions.
            SetLblText(.itypeSCF_ktm, lblMean_ktm, lblStdDev_ktm, cboType_ktm)
        End With


    End Sub

    Private Sub UpdateGeoProbType_ktb()

        With mclsData
            SetLblText(.itypeSCF_ktb, lblMean_ktb, lblStdDev_ktb, cboType_ktb)

        End With

    End Sub


    Private Sub UpdateGeoProbType_km()

        With mclsData
            SetLblText(.itypeSCF_km, lblMean_km, lblStdDev_km, cboType_km)
        End With

    End Sub

    ''' <summary>
    ''' Maps a distribution index to caption text and combo selection. Indexes 0 and 1 share the
    ''' mean and standard deviation captions and select the combo item with the same index. Index 2
    ''' switches to shape and scale, and 3 to min and max. Any other value changes nothing, so the
    ''' captions and selection from the previous refresh remain. Example: iType = 2 shows "Shape,
    ''' k:" over the first box, "Scale, λ:" over the second, and selects item 2.
    ''' </summary>
    Private Sub SetLblText(ByVal iType As Short, ByRef lblMean As Label, ByRef lblStdDev As Label, ByRef cboType As ComboBox)

        ' Or does not short-circuit in VB, but both operands are plain comparisons, so evaluating
        ' both has no side effect.
        If iType = 0 Or iType = 1 Then
            lblMean.Text = "Mean, ϻ:"
            lblStdDev.Text = "Std Dev, σ:"
            ' Setting SelectedIndex raises the combo's SelectedIndexChanged event, so any handler
            ' on it runs during this refresh. The combo needs at least iType + 1 items, or
            ' WinForms throws ArgumentOutOfRangeException.
            cboType.SelectedIndex = iType
        ElseIf iType = 2 Then
            lblMean.Text = "Shape, k:"
            lblStdDev.Text = "Scale, λ:"
            cboType.SelectedIndex = 2
        ElseIf iType = 3 Then
            lblMean.Text = "Min, a:"
            lblStdDev.Text = "Max, b:"
            ' Index 3 requires the combo to hold at least four items.
            cboType.SelectedIndex = 3
        End If
    End Sub


   
#Region "Update Load Tab"

    ''' <summary>
    ''' Rebuilds the load tab from mclsData. Text boxes are filled before the distribution combos
    ''' are reselected at the end, so any SelectedIndexChanged handler on those combos runs with the
    ''' boxes already holding stored values. Units and frame enable states do not depend on one
    ''' another; the visibility calls must come before the SetLblText calls only if a later change
    ''' wants captions on hidden controls left alone.
    ''' </summary>
    Private Sub UpdateLoadTab()


        UpdateLoadFillTxts()
        UpdateLoadTabUnits()
        UpdateLoadTransferFunc()
        UpdateLoadMaxLds()
        ' The spectrum-file layout is fixed and does not read mclsData.
        UpdateLoadDetermin_SpmFile()
        UpdateLoadDetermin_Membrane()
        UpdateLoadDetermin_Bending()
        UpdateLoadDetermin_PriMem()
        UpdateLoadDetermin_PriBend()
        UpdateLoadDetermin_SecMem()
        UpdateLoadDetermin_SecBend()
        UpdateLoadProbType_Membrane()
        UpdateLoadProbType_Bending()
        UpdateLoadProbType_PriMem()
        UpdateLoadProbType_SecMem()
        UpdateLoadProbType_PriBend()
        UpdateLoadProbType_SecBend()


    End Sub

    ''' <summary>
    ''' Builds two unit strings. LoadUnits labels the membrane and bending rows and depends on both
    ''' iSpmType and iUnits. PressUnits labels the four primary and secondary rows and depends only
    ''' on iUnits. Any non-zero iUnits counts as the imperial set. Example: iSpmType = 3 with iUnits
    ''' = 0 gives "MPa/N-mm" on the membrane and bending labels and "MPa" on the others.
    ''' </summary>
    Private Sub UpdateLoadTabUnits()

        ' The empty start value stays if iSpmType is outside 0 to 3, which leaves the membrane and
        ' bending unit labels blank.
        Dim LoadUnits As String = ""
        Dim PressUnits As String = ""
        With mclsData
            If .iSpmType = 1 Then
                If .iUnits = 0 Then
                    LoadUnits = "MPa/MPa"
                Else
                    LoadUnits = "psi/psi"
                End If
            ' For iSpmType 0 the metric string uses kpa, unlike the MPa used by types 1 to 3.
            ElseIf .iSpmType = 0 Then
                If .iUnits = 0 Then
                    LoadUnits = "kpa/kpa"
                Else
                    LoadUnits = "psi/psi"
                End If
            ElseIf .iSpmType = 2 Then
                If .iUnits = 0 Then
                    LoadUnits = "MPa/N"
                Else
                    LoadUnits = "psi/lbf"
                End If
            ElseIf .iSpmType = 3 Then
                If .iUnits = 0 Then
                    LoadUnits = "MPa/N-mm"
                Else
                    LoadUnits = "psi/lbf-in"
                End If
            End If
            If .iUnits = 0 Then
                PressUnits = "MPa"
            Else
                PressUnits = "psi"
            End If

            ' The deterministic, mean and standard deviation labels of a row all get the same unit
            ' string, because each row's three values share one unit.
            lblUnitsMembrane.Text = LoadUnits
            lblUnitsBending.Text = LoadUnits
            lblUnitsPriMem.Text = PressUnits
            lblUnitsPriBend.Text = PressUnits
            lblUnitsSecMem.Text = PressUnits
            lblUnitsSecBend.Text = PressUnits

            'Mean
            lblUnitsMeanMembrane.Text = LoadUnits
            lblUnitsMeanBending.Text = LoadUnits
            lblUnitsMeanPriMem.Text = PressUnits
            lblUnitsMean_PriBend.Text = PressUnits
            lblUnitsMeanSecMem.Text = PressUnits
            lblUnitsMeanSecBend.Text = PressUnits

            'StdDv
            lblUnitsStdDevMembrane.Text = LoadUnits
            lblUnitsStdDevBending.Text = LoadUnits
            lblUnitsStdDevPriMem.Text = PressUnits
            lblUnitsStdDevPriBend.Text = PressUnits
            lblUnitsStdDevSecMem.Text = PressUnits
            lblUnitsStdDevSecBend.Text = PressUnits


        End With

    End Sub

    ''' <summary>
    ''' With iAnalysisType 1 both frames are disabled; every other value enables them. Disabling a
    ''' WinForms container also disables every child control inside it, so their values stay visible
    ''' but cannot be edited.
    ''' </summary>
    Private Sub UpdateLoadTransferFunc()

        If mclsData.iAnalysisType = 1 Then
            fraTransferFunc.Enabled = False
            fraCycLds.Enabled = False
        Else
            fraTransferFunc.Enabled = True
            fraCycLds.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' fraMaxLds is disabled only for iAnalysisType 0. With type 2, both this frame and the frames
    ''' in UpdateLoadTransferFunc are enabled together.
    ''' </summary>
    Private Sub UpdateLoadMaxLds()

        If mclsData.iAnalysisType = 0 Then
            fraMaxLds.Enabled = False
        Else
            fraMaxLds.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' The spectrum shape, scale, bin count and plot controls are always hidden here.
    ''' UpdateLoadFillTxts still writes values into those text boxes, so the values are kept but not
    ''' shown.
    ''' </summary>
    Private Sub UpdateLoadDetermin_SpmFile()

        txtSpmFile.Visible = True
        cmdSpmBrowse.Visible = True
        lblSpmShape.Visible = False
        lblSpmScale.Visible = False
        txtSpmShape.Visible = False
        txtSpmScale.Visible = False
        chkPlotSpm.Visible = False
        lblSpmBins.Visible = False
        txtSpmBins.Visible = False
        
     
    End Sub

    ''' <summary>
    ''' Shows either the single-value membrane controls or the distribution controls (type combo,
    ''' mean, standard deviation and their unit labels), chosen by the flags that
    ''' GetDeterminVisibility returns for iParamMembrane. The plot checkbox is hidden in both modes.
    ''' </summary>
    Private Sub UpdateLoadDetermin_Membrane()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            ' bDeterm and bProb start as False, so whatever GetDeterminVisibility leaves in them
            ' alone decides both groups' visibility.
            GetDeterminVisibility(.iParamMembrane, bDeterm, bProb, radDeter_Membrane, radProb_Membrane)
            lblMembrane.Visible = bDeterm
            txtMembrane.Visible = bDeterm
            lblUnitsMembrane.Visible = bDeterm

            cboType_Membrane.Visible = bProb
            lblMean_Membrane.Visible = bProb
            txtMean_Membrane.Visible = bProb
            lblUnitsMeanMembrane.Visible = bProb
            lblStdDev_Membrane.Visible = bProb
            txtStdDev_Membrane.Visible = bProb
            lblUnitsStdDevMembrane.Visible = bProb
            ' Hidden whatever bProb is, so a plot option never appears for this row.
            chkPlotMembrane.Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Same deterministic/probabilistic switch for bending, keyed on iParamBending.
    ''' </summary>
    Private Sub UpdateLoadDetermin_Bending()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamBending, bDeterm, bProb, radDeter_Bending, radProb_Bending)
            lblBending.Visible = bDeterm
            txtBending.Visible = bDeterm
            lblUnitsBending.Visible = bDeterm

            cboType_Bending.Visible = bProb
            lblMean_Bending.Visible = bProb
            txtMean_Bending.Visible = bProb
            lblUnitsMeanBending.Visible = bProb
            lblStdDev_Bending.Visible = bProb
            txtStdDev_Bending.Visible = bProb
            lblUnitsStdDevBending.Visible = bProb
            chkPlot_Bending.Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Same switch for the primary membrane row, keyed on iParamPriMem. Some control names here
    ''' drop the underscore, such as cboTypePriMem and lblStdDevPriMem, so edits must use the names
    ''' exactly.
    ''' </summary>
    Private Sub UpdateLoadDetermin_PriMem()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamPriMem, bDeterm, bProb, radDeter_PriMem, radProb_PriMem)
            lblPriMem.Visible = bDeterm
            txtPriMem.Visible = bDeterm
            lblUnitsPriMem.Visible = bDeterm

            cboTypePriMem.Visible = bProb
            lblMean_PriMem.Visible = bProb
            txtMean_PriMem.Visible = bProb
            lblUnitsMeanPriMem.Visible = bProb
            lblStdDevPriMem.Visible = bProb
            txtStdDevPriMem.Visible = bProb
            lblUnitsStdDevPriMem.Visible = bProb
            chkPlotPriMem.Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Same switch for the primary bending row, keyed on iParamPriBend. Its mean unit label is
    ''' lblUnitsMean_PriBend, with an underscore, unlike its sibling rows.
    ''' </summary>
    Private Sub UpdateLoadDetermin_PriBend()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamPriBend, bDeterm, bProb, radDeter_PriBend, radProb_PriBend)
            lblPriBend.Visible = bDeterm
            txtPriBend.Visible = bDeterm
            lblUnitsPriBend.Visible = bDeterm

            cboTypePriBend.Visible = bProb
            lblMean_PriBend.Visible = bProb
            txtMean_PriBend.Visible = bProb
            lblUnitsMean_PriBend.Visible = bProb
            lblStdDevPriBend.Visible = bProb
            txtStdDevPriBend.Visible = bProb
            lblUnitsStdDevPriBend.Visible = bProb
            chkPlotPriBend.Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Same switch for the secondary membrane row, keyed on iParamSecMem.
    ''' </summary>
    Private Sub UpdateLoadDetermin_SecMem()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamSecMem, bDeterm, bProb, radDeter_SecMem, radProb_SecMem)
            lblSecMem.Visible = bDeterm
            txtSecMem.Visible = bDeterm
            lblUnitsSecMem.Visible = bDeterm

            cboTypeSecMem.Visible = bProb
            lblMeanSecMem.Visible = bProb
            txtMeanSecMem.Visible = bProb
            lblUnitsMeanSecMem.Visible = bProb
            lblStdDevSecMem.Visible = bProb
            txtStdDevSecMem.Visible = bProb
            lblUnitsStdDevSecMem.Visible = bProb
            chkPlotSecMem.Visible = False
        End With


    End Sub

    ''' <summary>
    ''' Same switch for the secondary bending row, keyed on iParamSecBend.
    ''' </summary>
    Private Sub UpdateLoadDetermin_SecBend()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamSecBend, bDeterm, bProb, radDeter_SecBend, radProb_SecBend)
            lblSecBend.Visible = bDeterm
            txtSecBend.Visible = bDeterm
            lblUnitsSecBend.Visible = bDeterm

            cboTypeSecBend.Visible = bProb
            lblMeanSecBend.Visible = bProb
            txtMeanSecBend.Visible = bProb
            lblUnitsMeanSecBend.Visible = bProb
            lblStdDevSecBend.Visible = bProb
            txtStdDevSecBend.Visible = bProb
            lblUnitsStdDevSecBend.Visible = bProb
            chkPlotSecBend.Visible = False
        End With

    End Sub


#Region "Prob Types"

    ''' <summary>
    ''' The distribution captions and combo for each load row follow the row's own iType field. They
    ''' are applied even when that row is in deterministic mode and its distribution controls are
    ''' hidden.
    ''' </summary>
    Private Sub UpdateLoadProbType_Membrane()

        With mclsData
            SetLblText(.iTypeMembrane, lblMean_Membrane, lblStdDev_Membrane, cboType_Membrane)
        End With

    End Sub

    Private Sub UpdateLoadProbType_Bending()

        With mclsData
            SetLblText(.iTypeBending, lblMean_Bending, lblStdDev_Bending, cboType_Bending)
        End With

    End Sub

    Private Sub UpdateLoadProbType_PriMem()

        With mclsData
            ' The PriMem row mixes control names with and without an underscore, for example
            ' lblMean_PriMem and lblStdDevPriMem.
            SetLblText(.iTypePriMem, lblMean_PriMem, lblStdDevPriMem, cboTypePriMem)
        End With

    End Sub

    Private Sub UpdateLoadProbType_PriBend()

        With mclsData
            SetLblText(.iTypePriBend, lblMean_PriBend, lblStdDevPriBend, cboTypePriBend)
        End With

    End Sub

    Private Sub UpdateLoadProbType_SecMem()

        With mclsData
            SetLblText(.iTypeSecMem, lblMeanSecMem, lblStdDevSecMem, cboTypeSecMem)
        End With

    End Sub

    Private Sub UpdateLoadProbType_SecBend()

        With mclsData
            SetLblText(.iTypeSecBend, lblMeanSecBend, lblStdDevSecBend, cboTypeSecBend)
        End With

    End Sub

#End Region

#Region "Fill Text"

    ''' <summary>
    ''' Copies every stored load value into its text box, whether or not the box is currently
    ''' visible. ToString formats numbers with the current culture, so the decimal separator shown
    ''' follows the user's regional settings.
    ''' </summary>
    Private Sub UpdateLoadFillTxts()

        With mclsData
            ' Assigning Nothing to TextBox.Text shows an empty box.
            txtSpmFile.Text = .sSpmFile
            txtSpmScale.Text = .fSpmScale.ToString
            txtSpmShape.Text = .fSpmShape.ToString
            txtSpmBins.Text = .iNumBins.ToString

            txtMembrane.Text = .fMembrane.ToString
            txtMean_Membrane.Text = .fMeanMembrane.ToString
            txtStdDev_Membrane.Text = .fStdDevMembrane.ToString


            txtBending.Text = .fBending.ToString
            txtMean_Bending.Text = .fMeanBending.ToString
            txtStdDev_Bending.Text = .fStdDevBending.ToString

            txtPriMem.Text = .fPriMem.ToString
            txtMean_PriMem.Text = .fMeanPriMem.ToString
            txtStdDevPriMem.Text = .fStdDevPriMem.ToString

            txtSecMem.Text = .fSecMem.ToString
            txtMeanSecMem.Text = .fMeanSecMem.ToString
            txtStdDevSecMem.Text = .fStdDevSecMem.ToString

            txtPriBend.Text = .fPriBend.ToString
            txtMean_PriBend.Text = .fMeanPriBend.ToString
            txtStdDevPriBend.Text = .fStdDevPriBend.ToString

            txtSecBend.Text = .fSecBend.ToString
            txtMeanSecBend.Text = .fMeanSecBend.ToString
            txtStdDevSecBend.Text = .fStdDevSecBend.ToString

        End With

    End Sub

#End Region

#End Region

#Region "Update Mtl Tab"

    ''' <summary>
    ''' Rebuilds the material tab in the same order as the load tab: fill texts, units, frame enable
    ''' states, visibility, then distribution captions. The weld-metal parameters are handled last,
    ''' inside UpdateMtlWM, which sets their enable state, visibility and captions together.
    ''' </summary>
    Private Sub UpdateMtlPropTab()

        UpdateMtlFillTxts()
        UpdateMtlTabUnits()
        UpdateMtlFtg()
        UpdateMtlFrac()

        UpdateMtlDetermin_YS()
        UpdateMtlDetermin_UTS()
        UpdateMtlDetermin_Mtlc()
        UpdateMtlDetermin_Mtlm()
        UpdateMtlDetermin_CTOD()

        UpdateMtlProbType_YS()
        UpdateMtlProbType_UTS()
        UpdateMtlProbType_Mtlc()
        UpdateMtlProbType_Mtlm()
        UpdateMtlProbType_CTOD()
        UpdateMtlWM()

    End Sub

#Region "Update Fill Text"

    ''' <summary>
    ''' Copies the stored base-metal and weld-metal (WM) material values into their text boxes. The
    ''' text boxes are filled for deterministic, mean and standard deviation values alike, so
    ''' switching modes later shows data that is already loaded.
    ''' </summary>
    Private Sub UpdateMtlFillTxts()

        With mclsData
            txtMatName.Text = .sMtlName
            txtMatNameWM.Text = .sMtlNameWM

            txtYoungMod.Text = .fYoungMod.ToString
            txtPoisson.Text = .fPoisson.ToString
            txtYS.Text = .fYS.ToString
            txtYSWM.Text = .fYSWM.ToString
            txtUTS.Text = .fUTS.ToString
            txtUTSWM.Text = .fUTSWM.ToString
            ' The two Mtl coefficients are read from the d-prefixed fields for the single value,
            ' but from f-prefixed fields for their mean and standard deviation.
            txtMtlm.Text = .dMtlM.ToString
            txtMtl_C.Text = .dMtlC.ToString
            txtCTOD.Text = .fCTOD.ToString
            txtCTODWM.Text = .fCTODWM.ToString

            txtMean_YS.Text = .fMeanYS.ToString
            txtMean_YSWM.Text = .fMeanYSWM.ToString
            txtMean_UTS.Text = .fMeanUTS.ToString
            txtMean_UTSWM.Text = .fMeanUTSWM.ToString
            txtMean_Mtlm.Text = .fMeanMtlM.ToString
            txtMean_Mtlc.Text = .fMeanMtlC.ToString
            txtMean_CTOD.Text = .fMeanCTOD.ToString
            txtMean_CTODWM.Text = .fMeanCTODWM.ToString

            txtStdDev_YS.Text = .fStdDevYS.ToString
            txtStdDev_YSWM.Text = .fStdDevYSWM.ToString
            txtStdDev_UTS.Text = .fStdDevUTS.ToString
            txtStdDev_UTSWM.Text = .fStdDevUTSWM.ToString
            txtStdDev_Mtlm.Text = .fStdDevMtlM.ToString
            txtStdDev_MtlC.Text = .fStdDevMtlC.ToString
            txtStdDev_CTOD.Text = .fStdDevCTOD.ToString
            txtStdDev_CTODWM.Text = .fStdDevCTODWM.ToString

        End With

    End Sub

#End Region

    ''' <summary>
    ''' Sets the stress and CTOD unit captions and the fraType_C title from iUnits alone. Any
    ''' non-zero value selects the psi and inch set. Only the YS and CTOD rows, base and WM, get
    ''' unit labels here.
    ''' </summary>
    Private Sub UpdateMtlTabUnits()

        Dim sMtlUnits As String
        Dim sCTODUnits As String
        With mclsData
            ' The material names are written again here, after UpdateMtlFillTxts has already
            ' written the same values, so the result is unchanged.
            txtMatName.Text = .sMtlName
            txtMatNameWM.Text = .sMtlNameWM

            If .iUnits = 0 Then
                sCTODUnits = "mm"
                sMtlUnits = "MPa"
                fraType_C.Text = "C(m/MPa(mm^0.5))^m)"
            Else
                sCTODUnits = "in"
                sMtlUnits = "psi"
                fraType_C.Text = "C(in/psi(in^0.5))^m)"
            End If

            lblUnitsYS.Text = sMtlUnits
            lblUnitsYSWM.Text = sMtlUnits
            lblUnitsMean_YS.Text = sMtlUnits
            lblUnitsMean_YSWM.Text = sMtlUnits
            lblUnitsStdDev_YS.Text = sMtlUnits
            lblUnitsStdDev_YSWM.Text = sMtlUnits

            lblUnitsCTOD.Text = sCTODUnits
            lblUnitsCTODWM.Text = sCTODUnits
            lblUnitsMean_CTOD.Text = sCTODUnits
            lblUnitsMean_CTODWM.Text = sCTODUnits
            lblUnitsStdDev_CTOD.Text = sCTODUnits
            lblUnitsStdDev_CTODWM.Text = sCTODUnits

        End With

    End Sub

    ''' <summary>
    ''' The weld-metal frames are enabled only when iFlawLocation is 2 or 3 and iAnalysisType is 1
    ''' or 2. Example: iFlawLocation = 2 with iAnalysisType = 0 disables both frames, and so does
    ''' iFlawLocation = 1 with any analysis type.
    ''' </summary>
    Private Sub UpdateMtlWM()

        If mclsData.iFlawLocation = 2 Or mclsData.iFlawLocation = 3 Then
            If mclsData.iAnalysisType = 1 Or mclsData.iAnalysisType = 2 Then
                fraCTODWM.Enabled = True
                fraWeldMetal.Enabled = True
            Else
                fraCTODWM.Enabled = False
                fraWeldMetal.Enabled = False
            End If

        Else
            fraWeldMetal.Enabled = False
            fraCTODWM.Enabled = False
        End If

        ' This repeats the fraCTOD rule from UpdateMtlFrac, so either routine leaves fraCTOD in
        ' the same state whichever runs last.
        If mclsData.iAnalysisType = 1 Or mclsData.iAnalysisType = 2 Then
            fraCTOD.Enabled = True
        Else
            fraCTOD.Enabled = False
        End If

        ' Weld-metal visibility and captions are refreshed here rather than from UpdateMtlPropTab,
        ' so callers that change iFlawLocation or the analysis type can refresh the weld-metal
        ' controls with this one call.
        UpdateMtlDetermin_YSWM()
        UpdateMtlDetermin_UTSWM()
        UpdateMtlDetermin_CTODWM()

       
        UpdateMtlProbType_YSWM()
        UpdateMtlProbType_UTSWM()
        UpdateMtlProbType_CTODWM()

    End Sub

    ''' <summary>
    ''' fraMtlFtg is enabled for iAnalysisType 0 and 2, while fraCTOD is enabled for 1 and 2. Type 2
    ''' therefore enables both frames, and each other value enables at most one.
    ''' </summary>
    Private Sub UpdateMtlFtg()


        If mclsData.iAnalysisType = 0 Or mclsData.iAnalysisType = 2 Then
            fraMtlFtg.Enabled = True
        Else
            fraMtlFtg.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' fraCTOD is enabled only for analysis types 1 and 2.
    ''' </summary>
    Private Sub UpdateMtlFrac()

        If mclsData.iAnalysisType = 1 Or mclsData.iAnalysisType = 2 Then
            fraCTOD.Enabled = True
        Else
            fraCTOD.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Switches the yield strength row between its single value and its distribution controls,
    ''' keyed on iParamYS. Unit labels are toggled along with their fields, and the plot checkbox is
    ''' always hidden.
    ''' </summary>
    Private Sub UpdateMtlDetermin_YS()

        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamYS, bDeterm, bProb, radDeter_YS, radProb_YS)
            lblYS.Visible = bDeterm
            txtYS.Visible = bDeterm
            lblUnitsYS.Visible = bDeterm

            cboType_YS.Visible = bProb
            lblMean_YS.Visible = bProb
            txtMean_YS.Visible = bProb
            lblUnitsMean_YS.Visible = bProb
            lblStdDev_YS.Visible = bProb
            txtStdDev_YS.Visible = bProb
            lblUnitsStdDev_YS.Visible = bProb
            chkPlot_YS.Visible = False
        End With

    End Sub

    ''' <summary>
    ''' Same switch for the weld-metal yield strength row, keyed on iParamYSWM. UpdateMtlWM calls it
    ''' even when fraWeldMetal is disabled, so visibility stays right after the frame is enabled
    ''' again.
    ''' </summary>
    Private Sub UpdateMtlDetermin_YSWM()
        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamYSWM, bDeterm, bProb, radDeter_YSWM, radProb_YSWM)
            lblYSWM.Visible = bDeterm
            txtYSWM.Visible = bDeterm
            lblUnitsYSWM.Visible = bDeterm

            cboType_YSWM.Visible = bProb
            lblMean_YSWM.Visible = bProb
            txtMean_YSWM.Visible = bProb
            lblUnitsMean_YSWM.Visible = bProb
            lblStdDev_YSWM.Visible = bProb
            txtStdDev_YSWM.Visible = bProb
            lblUnitsStdDev_YSWM.Visible = bProb
            chkPlot_YSWM.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' The UTS row toggles only captions, text boxes and the combo. No unit label's visibility is
    ''' changed here.
    ''' </summary>
    Private Sub UpdateMtlDetermin_UTS()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamUTS, bDeterm, bProb, radDeter_UTS, radProb_UTS)
            lblUTS.Visible = bDeterm
            txtUTS.Visible = bDeterm


            cboType_UTS.Visible = bProb
            lblMean_UTS.Visible = bProb
            txtMean_UTS.Visible = bProb

            lblStdDev_UTS.Visible = bProb
            txtStdDev_UTS.Visible = bProb


            chkPlot_UTS.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Weld-metal UTS follows iParamUTSWM, with the same controls as the base-metal UTS row.
    ''' </summary>
    Private Sub UpdateMtlDetermin_UTSWM()
        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamUTSWM, bDeterm, bProb, radDeter_UTSWM, radProb_UTSWM)
            lblUTSWM.Visible = bDeterm
            txtUTSWM.Visible = bDeterm


            cboType_UTSWM.Visible = bProb
            lblMean_UTSWM.Visible = bProb
            txtMean_UTSWM.Visible = bProb

            lblStdDev_UTSWM.Visible = bProb
            txtStdDev_UTSWM.Visible = bProb


            chkPlot_UTSWM.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' The Mtl C row is keyed on iParamMtl_c. Its units are carried in the fraType_C caption set by
    ''' UpdateMtlTabUnits rather than by a unit label.
    ''' </summary>
    Private Sub UpdateMtlDetermin_Mtlc()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamMtl_c, bDeterm, bProb, radDeter_MtlC, radProb_MtlC)
            lblMtl_C.Visible = bDeterm
            txtMtl_C.Visible = bDeterm

            cboType_MtlC.Visible = bProb
            lblMean_Mtlc.Visible = bProb
            txtMean_Mtlc.Visible = bProb

            lblStdDev_MtlC.Visible = bProb
            txtStdDev_MtlC.Visible = bProb
            chkPlot_MtlC.Visible = False

        End With
    End Sub

    ''' <summary>
    ''' The Mtl m row is keyed on iParamMtl_m and likewise has no unit label to toggle.
    ''' </summary>
    Private Sub UpdateMtlDetermin_Mtlm()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamMtl_m, bDeterm, bProb, radDeter_Mtlm, radProb_Mtlm)
            lblMtlm.Visible = bDeterm
            txtMtlm.Visible = bDeterm

            cboType_Mtlm.Visible = bProb
            lblMean_Mtlm.Visible = bProb
            txtMean_Mtlm.Visible = bProb

            lblStdDev_Mtlm.Visible = bProb
            txtStdDev_Mtlm.Visible = bProb
            chkPlot_Mtlm.Visible = False


        End With
    End Sub

    ''' <summary>
    ''' The CTOD row toggles its unit labels too, whose text UpdateMtlTabUnits sets to mm or in.
    ''' </summary>
    Private Sub UpdateMtlDetermin_CTOD()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamCTOD, bDeterm, bProb, radDeter_CTOD, radProb_CTOD)
            lblCTOD.Visible = bDeterm
            txtCTOD.Visible = bDeterm
            lblUnitsCTOD.Visible = bDeterm


            cboType_CTOD.Visible = bProb
            lblMean_CTOD.Visible = bProb
            txtMean_CTOD.Visible = bProb
            lblUnitsMean_CTOD.Visible = bProb
            lblStdDev_CTOD.Visible = bProb
            txtStdDev_CTOD.Visible = bProb
            lblUnitsStdDev_CTOD.Visible = bProb
            chkPlot_CTOD.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Weld-metal CTOD follows iParamCTODWM. It is called from UpdateMtlWM, so its visibility is
    ''' set even while fraCTODWM is disabled.
    ''' </summary>
    Private Sub UpdateMtlDetermin_CTODWM()


        With mclsData
            Dim bDeterm As Boolean, bProb As Boolean
            GetDeterminVisibility(.iParamCTODWM, bDeterm, bProb, radDeter_CTODWM, radProb_CTODWM)
            lblCTODWM.Visible = bDeterm
            txtCTODWM.Visible = bDeterm
            lblUnitsCTODWM.Visible = bDeterm

            cboType_CTODWM.Visible = bProb
            lblMean_CTODWM.Visible = bProb
            txtMean_CTODWM.Visible = bProb
            lblUnitsMean_CTODWM.Visible = bProb
            lblStdDev_CTODWM.Visible = bProb
            txtStdDev_CTODWM.Visible = bProb
            lblUnitsStdDev_CTODWM.Visible = bProb
            chkPlot_CTODWM.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' The yield strength distribution captions and combo follow iTypeYS through SetLblText, even
    ''' when the row is in deterministic mode.
    ''' </summary>
    Private Sub UpdateMtlProbType_YS()

        With mclsData
            SetLblText(.iTypeYS, lblMean_YS, lblStdDev_YS, cboType_YS)
        End With

    End Sub

    ''' <summary>
    ''' Called from UpdateMtlWM, so the weld-metal captions refresh along with that frame's enable
    ''' state.
    ''' </summary>
    Private Sub UpdateMtlProbType_YSWM()

        With mclsData
            SetLblText(.iTypeYSWM, lblMean_YSWM, lblStdDev_YSWM, cboType_YSWM)

        End With

    End Sub

    Private Sub UpdateMtlProbType_UTS()

        With mclsData
            ' The UTS distribution follows iTypeUTS. The base and weld-metal UTS rows keep
            ' separate type indexes.
            SetLblText(.iTypeUTS, lblMean_UTS, lblStdDev_UTS, cboType_UTS)

        End With

    End Sub


#End Region


#End Region


End Class
