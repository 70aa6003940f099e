' Keeps a running count of probabilistic input parameters (mclsData.iProbParamCnt) in step with
' the form's deterministic/probabilistic radio pairs and with the enabled state of the frames that
' hold them. It also stores the distribution-type combo choices and drives a probabilistic run.
' Each radio pair's handler records 0 or 1 in a per-parameter field of mclsData, but changes the
' count only while its frame is enabled; the frame EnabledChanged handlers add or remove the
' probabilistic parameters they contain as the frame is switched on or off. A run copies the text
' boxes into mclsData through GetProbVars, clears earlier output files, writes a summary file,
' hands mclsData to mclsCalcProb and charts the result.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic

Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Wired to both radios of the pair, so one click raises CheckedChanged twice: once for the
    ''' radio being checked and once for the one being cleared. Both calls see the same final
    ''' Checked state and both call UpdateMtlDetermin_Mtlc, but the count moves only on the call
    ''' whose sender caption names the option now selected. Example, Deterministic to Probabilistic:
    ''' the call from radDeter takes the Else branch with text "Deterministic" and skips the
    ''' increment, the call from radProb adds 1, so the count rises by exactly 1.
    ''' </summary>
    Private Sub radDeter_MtlC_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_MtlC.CheckedChanged, radProb_MtlC.CheckedChanged

        ' While the frame is disabled the count is left alone, because fraMtlFtg_EnabledChanged
        ' adds or removes this parameter when the frame toggles; adjusting it here as well would
        ' count it twice.
        If fraMtlFtg.Enabled = True Then
            If radDeter_MtlC.Checked = True Then
                mclsData.iParamMtl_c = 0
                ' eventSender is Object, so Text is resolved late-bound under Option Strict Off;
                ' the comparison is exact and case-sensitive, so the counting depends on the
                ' captions reading exactly "Deterministic" and "Probabilistic".
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateMtlDetermin_Mtlc()
            Else
                mclsData.iParamMtl_c = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateMtlDetermin_Mtlc()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same paired-radio logic and single count change as the MtlC handler, for the second fatigue
    ''' material parameter, also gated by fraMtlFtg.
    ''' </summary>
    Private Sub radDeter_Mtlm_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_Mtlm.CheckedChanged, radProb_Mtlm.CheckedChanged

        If fraMtlFtg.Enabled = True Then
            If radDeter_Mtlm.Checked = True Then
                mclsData.iParamMtl_m = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateMtlDetermin_Mtlm()
            Else
                mclsData.iParamMtl_m = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateMtlDetermin_Mtlm()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for UTS, gated by fraUTS: the parameter flag and the display update always
    ''' follow the radios, but the count only moves while that frame is enabled.
    ''' </summary>
    Private Sub radDeter_UTS_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_UTS.CheckedChanged, radProb_UTS.CheckedChanged

        If fraUTS.Enabled = True Then
            If radDeter_UTS.Checked = True Then
                mclsData.iParamUTS = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateMtlDetermin_UTS()
            Else
                mclsData.iParamUTS = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateMtlDetermin_UTS()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for weld metal UTS, gated by fraUTSWM; fraWeldMetal_EnabledChanged includes
    ''' this parameter in its own add/remove when the weld metal frame toggles.
    ''' </summary>
    Private Sub radDeter_UTSWM_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_UTSWM.CheckedChanged, radProb_UTSWM.CheckedChanged

        If fraUTSWM.Enabled = True Then
            If radDeter_UTSWM.Checked = True Then
                mclsData.iParamUTSWM = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateMtlDetermin_UTSWM()
            Else
                mclsData.iParamUTSWM = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateMtlDetermin_UTSWM()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for weld metal CTOD, gated by fraCTODWM; also included in
    ''' fraWeldMetal_EnabledChanged's count.
    ''' </summary>
    Private Sub radDeter_CTODWM_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_CTODWM.CheckedChanged, radProb_CTODWM.CheckedChanged

        If fraCTODWM.Enabled = True Then
            If radDeter_CTODWM.Checked = True Then
                mclsData.iParamCTODWM = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateMtlDetermin_CTODWM()
            Else
                mclsData.iParamCTODWM = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateMtlDetermin_CTODWM()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for base metal CTOD, gated by fraCTOD.
    ''' </summary>
    Private Sub radDeter_CTOD_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_CTOD.CheckedChanged, radProb_CTOD.CheckedChanged

        If fraCTOD.Enabled = True Then
            If radDeter_CTOD.Checked = True Then
                mclsData.iParamCTOD = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateMtlDetermin_CTOD()
            Else
                mclsData.iParamCTOD = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateMtlDetermin_CTOD()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The stored type code is the combo's SelectedIndex, so its meaning follows the order of the
    ''' combo's items; a cleared selection stores -1. UpdateMtlProbType_YS then refreshes the form
    ''' from the new code.
    ''' </summary>
    Private Sub cboType_YS_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_YS.SelectedIndexChanged

        mclsData.iTypeYS = cboType_YS.SelectedIndex
        UpdateMtlProbType_YS()
    End Sub
    ''' <summary>
    ''' Same as the YS combo for the weld metal yield strength; no frame-enabled check applies to
    ''' any type combo, since they do not touch the count.
    ''' </summary>
    Private Sub cboType_YSWM_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_YSWM.SelectedIndexChanged

        mclsData.iTypeYSWM = cboType_YSWM.SelectedIndex
        UpdateMtlProbType_YSWM()
    End Sub
    Private Sub cboType_UTS_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_UTS.SelectedIndexChanged

        mclsData.iTypeUTS = cboType_UTS.SelectedIndex
        UpdateMtlProbType_UTS()
    End Sub
    Private Sub cboType_UTSWM_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_UTSWM.SelectedIndexChanged

        mclsData.iTypeUTSWM = cboType_UTSWM.SelectedIndex
        UpdateMtlProbType_UTSWM()
    End Sub
    ''' <summary>
    ''' Stores the distribution type for the first fatigue material parameter and refreshes its
    ''' inputs; the count is untouched here because only the radio pair decides whether the
    ''' parameter is probabilistic.
    ''' </summary>
    Private Sub cboType_MtlC_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_MtlC.SelectedIndexChanged

        mclsData.iTypeMtl_c = cboType_MtlC.SelectedIndex
        UpdateMtlProbType_Mtlc()
    End Sub
    Private Sub cboType_Mtlm_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_Mtlm.SelectedIndexChanged

        mclsData.iTypeMtl_m = cboType_Mtlm.SelectedIndex
        UpdateMtlProbType_Mtlm()
    End Sub
    Private Sub cboType_CTOD_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_CTOD.SelectedIndexChanged

        mclsData.iTypeCTOD = cboType_CTOD.SelectedIndex
        UpdateMtlProbType_CTOD()
    End Sub
    Private Sub cboType_CTODWM_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboType_CTODWM.SelectedIndexChanged

        mclsData.iTypeCTODWM = cboType_CTODWM.SelectedIndex
        UpdateMtlProbType_CTODWM()
    End Sub
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click

        ' Opens the prob_mod topic of the compiled help file, with this form as owner.
        System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\prob_mod.htm")

    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' PriBend pair gated by fraMaxLds, the same frame whose EnabledChanged handler also counts
    ''' PriMem, SecMem and SecBend, so all four load parameters share one enable switch.
    ''' </summary>
    Private Sub radDeter_PriBend_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_PriBend.CheckedChanged, radProb_PriBend.CheckedChanged

        If fraMaxLds.Enabled = True Then
            If radDeter_PriBend.Checked = True Then
                mclsData.iParamPriBend = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateLoadDetermin_PriBend()
            Else
                mclsData.iParamPriBend = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateLoadDetermin_PriBend()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the primary bending distribution type from the combo's index, then refreshes the
    ''' related inputs through UpdateLoadProbType_PriBend.
    ''' </summary>
    Private Sub cboTypePriBend_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboTypePriBend.SelectedIndexChanged

        mclsData.iTypePriBend = cboTypePriBend.SelectedIndex

        UpdateLoadProbType_PriBend()
    End Sub
    ''' <summary>
    ''' SecBend pair, identical in logic to PriBend and gated by the same fraMaxLds frame.
    ''' </summary>
    Private Sub radDeter_SecBend_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles radDeter_SecBend.CheckedChanged, radProb_SecBend.CheckedChanged

        If fraMaxLds.Enabled = True Then
            If radDeter_SecBend.Checked = True Then
                mclsData.iParamSecBend = 0
                If eventSender.text = "Deterministic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
                End If
                UpdateLoadDetermin_SecBend()
            Else
                mclsData.iParamSecBend = 1
                If eventSender.text = "Probabilistic" Then
                    mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
                End If
                UpdateLoadDetermin_SecBend()
            End If
        End If
    End Sub
    Private Sub cboTypeSecBend_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cboTypeSecBend.SelectedIndexChanged

        mclsData.iTypeSecBend = cboTypeSecBend.SelectedIndex
        UpdateLoadProbType_SecBend()
    End Sub
    ''' <summary>
    ''' Resets progress and counters, validates the inputs, and only if they pass reads the form
    ''' into mclsData, deletes old outputs, writes the summary, runs the analysis and shows the
    ''' results.
    ''' </summary>
    Private Sub cmdRunProgress_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRunProgress.Click

        Dim bvars_ok As Boolean = True

        ' Cleared before validation so a rejected run does not leave the previous maximum life or
        ' progress bar value on screen.
        mfMaxLife = 0
        pbRunProgress.Value = 0
        modGlobalVars.giNumSimsRun = 0
        gclsBatch.miBatchRun = 0
        ' Batch mode is switched on before CheckVarsBeforeRun and switched off at the end on both
        ' the accepted and the rejected path.
        gbBatchmode = True

        bvars_ok = Me.CheckVarsBeforeRun()
        ' Reset on every click, so each run starts with mbReadCSVFile False regardless of earlier
        ' runs.
        mclsCalcProb.mbReadCSVFile = False

        If bvars_ok = True Then
            ' Raised to 1 only for a validated run; it was set to 0 above and goes back to 0
            ' below.
            gclsBatch.miBatchRun = 1

            ' Must run before the next steps: iAnalysisType, read two lines below, and the summary
            ' file contents both come from the values GetProbVars copies into mclsData.
            Call GetProbVars()
            ' Deletion precedes SaveProbSummaryFile because the summary file name starts with the
            ' analysis name and so matches the delete pattern; reversing the two would delete the
            ' summary just written.
            Call DelFilesBeforeRun()
            gclsBatch.iBatchSelect = mclsData.iAnalysisType

            mclsCalcProb.clsProbDefData = mclsData
            Call SaveProbSummaryFile()

            ' Results are charted only after RunProb returns: chart 1 is drawn, the time radio is
            ' selected and tab index 6 is shown.
            mclsCalcProb.RunProb()
            fraChartRads.Enabled = True
            ChartFinalProbResults(1)
            radChartTime.Checked = True
            tabProbability.SelectedIndex = 6
        End If
        gclsBatch.miBatchRun = 0
        gbBatchmode = False
        ' Reached on both the validated and the rejected path, so the main window is restored to
        ' normal size after any click.
        frmMain.WindowState = FormWindowState.Normal

    End Sub
    ''' <summary>
    ''' Deletes every file in the output folder whose name begins with the analysis name, except
    ''' those ending in "prb".
    ''' </summary>
    Private Sub DelFilesBeforeRun()

        Dim sFilePath As String
        Dim sFileName As String
        Dim sDelFileName As String
        Dim saDelFileNames() As String
        Dim sDelFileExt As String

        sFilePath = Me.txtFilePath.Text & "\"
        sFileName = txtAnalysisName.Text & "*"
        ' The pattern is a prefix match, so analysis "Run1" also matches "Run10.out" and
        ' "Run1_SummaryFile.txt"; Directory.GetFiles throws if the folder does not exist.
        saDelFileNames = IO.Directory.GetFiles(sFilePath, sFileName)

        For Each sDelFileName In saDelFileNames
            ' Takes the last three characters of the full path and compares them case-sensitively
            ' (the default binary compare). "Run1.prb" is kept, while "Run1.PRB" and "Run1.out"
            ' are deleted.
            sDelFileExt = sDelFileName.Substring(sDelFileName.Length - 3, 3)
            If sDelFileExt = "prb" Then
            Else
                System.IO.File.Delete(sDelFileName)
            End If
        Next sDelFileName

    End Sub
    ''' <summary>
    ''' Writes the current mclsData inputs to &lt;path&gt;\&lt;analysis name&gt;_SummaryFile.txt and
    ''' appends a batch header after them; the file name is also stored in
    ''' mclsData.sProbSummaryFileName.
    ''' </summary>
    Private Sub SaveProbSummaryFile()

        'Save "Probabilistic Summary File"
        mclsData.sProbSummaryFileName = txtFilePath.Text & "\" & txtAnalysisName.Text & "_SummaryFile.txt"
        Dim clsFileIOWrite As New clsFileIOWrite
        ' The extra parentheses make the file name an expression, so it is passed by value even if
        ' SaveProbInputs declares that parameter ByRef.
        clsFileIOWrite.SaveProbInputs((mclsData.sProbSummaryFileName), mclsData)
        clsFileIOWrite = Nothing

        'Add information on the "batch" inputs
        Dim inum As Integer
        ' FreeFile returns an unused VB file number; Append mode keeps what SaveProbInputs has
        ' just written and adds after it.
        inum = FreeFile()
        FileOpen(inum, mclsData.sProbSummaryFileName, OpenMode.Append)
        ' WriteLine with only a file number writes an empty line. WriteLine with a string writes
        ' it enclosed in double quotes, so the header appears in the file as "Batch File Inputs: "
        ' with its quotes.
        WriteLine(inum)
        WriteLine(inum, "Batch File Inputs: ")
        FileClose(inum)

    End Sub
    ''' <summary>
    ''' Handles both Enter and DoubleClick for every listed text box, so tabbing into or
    ''' double-clicking a field passes it to HighlightTxtVal.
    ''' </summary>
    Private Sub txtPipeD_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _
        txtPlateW_CylLen.DoubleClick, txtPlateW_CylLen.Enter, txtWallThickt.DoubleClick, txtWallThickt.Enter, _
        txtPipeD.DoubleClick, txtPipeD.Enter, txtTWPartial.DoubleClick, txtTWPartial.Enter, _
        txtDepth_a.DoubleClick, txtDepth_a.Enter, txtMean_a.DoubleClick, txtMean_a.Enter, _
        txtStdDev_a.DoubleClick, txtStdDev_a.Enter, txtMean_c.DoubleClick, txtMean_c.Enter, _
        txtStdDev_c.DoubleClick, txtStdDev_c.Enter, txtLength_c.DoubleClick, txtLength_c.Enter, _
        txtMean_Embed.DoubleClick, txtMean_Embed.Enter, txtStdDev_Embed.DoubleClick, txtStdDev_Embed.Enter, _
        txtEmbed_p.DoubleClick, txtEmbed_p.Enter, txtMean_ktm.DoubleClick, txtMean_ktm.Enter, _
        txtStdDev_ktm.DoubleClick, txtStdDev_ktm.Enter, txt_ktm.DoubleClick, txt_ktm.Enter, _
        txt_ktb.DoubleClick, txt_ktb.Enter, txtMean_ktb.DoubleClick, txtMean_ktb.Enter, _
        txtStdDev_ktb.DoubleClick, txtStdDev_ktb.Enter, txt_km.DoubleClick, txt_km.Enter, _
        txtMean_km.DoubleClick, txtMean_km.Enter, txtStdDev_km.DoubleClick, txtStdDev_km.Enter, _
        txtMean_WeldW.DoubleClick, txtMean_WeldW.Enter, txtStdDev_WeldW.DoubleClick, txtStdDev_WeldW.Enter, _
        txtWeldW_L.DoubleClick, txtWeldW_L.Enter, txtSpmFile.DoubleClick, txtSpmFile.Enter, _
        txtSpmScale.DoubleClick, txtSpmScale.Enter, txtSpmShape.DoubleClick, txtSpmShape.Enter, _
        txtSpmBins.DoubleClick, txtSpmBins.Enter, txtSecMem.DoubleClick, txtSecMem.Enter, _
        txtPriMem.DoubleClick, txtPriMem.Enter, txtStdDevSecMem.DoubleClick, txtStdDevSecMem.Enter, _
        txtMeanSecMem.DoubleClick, txtMeanSecMem.Enter, txtMean_PriMem.DoubleClick, txtMean_PriMem.Enter, _
        txtStdDevPriMem.DoubleClick, txtStdDevPriMem.Enter, txtMean_Mtlc.DoubleClick, txtMean_Mtlc.Enter, _
        txtStdDev_MtlC.DoubleClick, txtStdDev_MtlC.Enter, txtMtl_C.DoubleClick, txtMtl_C.Enter, _
        txtCrackSizeLmt.DoubleClick, txtCrackSizeLmt.Enter, txtEndTimeLmt.DoubleClick, txtEndTimeLmt.Enter, _
        txtSIFThresh.DoubleClick, txtSIFThresh.Enter, txtConvergeTol.DoubleClick, txtConvergeTol.Enter, _
        txtTargetFailProb.DoubleClick, txtTargetFailProb.Enter, txtPriBend.DoubleClick, txtPriBend.Enter, _
        txtMean_PriBend.DoubleClick, txtMean_PriBend.Enter, txtStdDevPriBend.DoubleClick, txtStdDevPriBend.Enter, _
        txtSecBend.DoubleClick, txtSecBend.Enter, txtStdDevSecBend.DoubleClick, txtStdDevSecBend.Enter, _
        txtMeanSecBend.DoubleClick, txtMeanSecBend.Enter, txtAnalysisName.DoubleClick, txtAnalysisName.Enter, _
        txtMean_CTODWM.DoubleClick, txtMean_CTODWM.Enter, txtStdDev_CTODWM.DoubleClick, txtStdDev_CTODWM.Enter, _
        txtCTODWM.DoubleClick, txtCTODWM.Enter, txtMean_UTSWM.DoubleClick, txtMean_UTSWM.Enter, _
        txtStdDev_UTSWM.DoubleClick, txtStdDev_UTSWM.Enter, txtUTSWM.DoubleClick, txtUTSWM.Enter, _
        txtMean_YSWM.DoubleClick, txtMean_YSWM.Enter, txtStdDev_YSWM.DoubleClick, txtStdDev_YSWM.Enter, _
        txtYSWM.DoubleClick, txtYSWM.Enter, txtMean_CTOD.DoubleClick, txtMean_CTOD.Enter, _
        txtStdDev_CTOD.DoubleClick, txtStdDev_CTOD.Enter, txtCTOD.DoubleClick, txtCTOD.Enter, _
        txtMean_UTS.DoubleClick, txtMean_UTS.Enter, txtStdDev_UTS.DoubleClick, txtStdDev_UTS.Enter, _
        txtUTS.DoubleClick, txtUTS.Enter, txtMean_YS.DoubleClick, txtMean_YS.Enter, _
        txtStdDev_YS.DoubleClick, txtStdDev_YS.Enter, txtYS.DoubleClick, txtYS.Enter, _
        txtStdDev_Mtlm.DoubleClick, txtStdDev_Mtlm.Enter, txtMean_Mtlm.DoubleClick, txtMean_Mtlm.Enter, _
        txtMtlm.DoubleClick, txtMtlm.Enter, txtMatName.DoubleClick, txtMatName.Enter, _
        txtMatNameWM.DoubleClick, txtMatNameWM.Enter, txtDesignLife.Enter, txtDesignLife.DoubleClick, _
        txtFilePath.DoubleClick, txtFilePath.Enter

        ' CType throws InvalidCastException if a sender is not a TextBox.
        Dim EventSenderTB As TextBox = CType(eventSender, TextBox)
        HighlightTxtVal(EventSenderTB)
        eventSender = EventSenderTB
    End Sub

    ' Not wired to fraParam_Embed: that frame only follows fraEmbed, whose handler already counts
    ' the parameter.
    Private Sub fraParam_Embed_EnabledChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If Me.fraEmbed.Enabled Then
            If Me.radProb_Embed.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_Embed.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds or removes the weld width parameter from the count when its frame is enabled or
    ''' disabled, but only if its probabilistic radio is checked; a deterministic setting leaves the
    ''' count unchanged either way.
    ''' </summary>
    Private Sub fraWeldW_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fraWeldW.EnabledChanged

        If Me.fraWeldW.Enabled Then
            If Me.radProb_WeldW.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_WeldW.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts up to four load parameters as a group. Example: with PriMem and SecBend set to
    ''' probabilistic, disabling the frame lowers the count by 2 and re-enabling it raises it by 2,
    ''' keeping the count equal to the probabilistic parameters in enabled frames.
    ''' </summary>
    Private Sub fraMaxLds_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fraMaxLds.EnabledChanged

        If Me.fraMaxLds.Enabled Then
            If Me.radProb_PriMem.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_PriBend.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_SecMem.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_SecBend.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_PriMem.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_PriBend.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_SecMem.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_SecBend.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same group rule for the three weld metal parameters, yield strength, UTS and CTOD, each
    ''' counted only if its probabilistic radio is checked.
    ''' </summary>
    Private Sub fraWeldMetal_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fraWeldMetal.EnabledChanged

        If Me.fraWeldMetal.Enabled Then
            If Me.radProb_YSWM.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_UTSWM.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_CTODWM.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_YSWM.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_UTSWM.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_CTODWM.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same group rule for the two fatigue material parameters whose radio handlers are gated by
    ''' this frame.
    ''' </summary>
    Private Sub fraMtlFtg_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fraMtlFtg.EnabledChanged

        If Me.fraMtlFtg.Enabled Then
            If Me.radProb_MtlC.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_Mtlm.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_MtlC.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_Mtlm.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same group rule for the membrane and bending parameters of fraTransferFunc, adding or
    ''' removing one for each probabilistic radio checked.
    ''' </summary>
    Private Sub fraTransferFunc_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)

        If Me.fraTransferFunc.Enabled Then
            If Me.radProb_Membrane.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
            If Me.radProb_Bending.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_Membrane.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
            If Me.radProb_Bending.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' The cyclic loads frame adds one parameter when the Weibull spectrum option is the checked
    ''' one; other spectrum choices add nothing.
    ''' </summary>
    Private Sub fraCycLds_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fraCycLds.EnabledChanged

        If Me.fraCycLds.Enabled Then
            If Me.radSpmWeibull.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radSpmWeibull.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts the embedded flaw parameter when fraEmbed toggles and radProb_Embed is checked.
    ''' </summary>
    Private Sub fraEmbed_EnabledChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles fraEmbed.EnabledChanged
        If Me.fraEmbed.Enabled Then
            If Me.radProb_Embed.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt + 1
            End If
        Else
            If Me.radProb_Embed.Checked = True Then
                mclsData.iProbParamCnt = mclsData.iProbParamCnt - 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reads the tabs in a fixed order: problem definition, geometry, loads, materials, then the
    ''' probabilistic settings.
    ''' </summary>
    Private Sub GetProbVars()

        Call GetProbDefTabVars()
        Call GetGeoTabVars()
        Call GetLdTabVars()
        Call GetMtlTabVars()
        Call GetProbTabVars()

    End Sub
    ''' <summary>
    ''' Sets the analysis type to 0, 1 or 2 from the three radios; if none is checked, the previous
    ''' value in mclsData is kept.
    ''' </summary>
    Private Sub GetProbDefTabVars()

        With mclsData
            If radFtg.Checked = True Then
                .iAnalysisType = 0
            ElseIf radFrac.Checked = True Then
                .iAnalysisType = 1
            ElseIf radFtgFrac.Checked = True Then
                .iAnalysisType = 2
            End If
            .sAnalysisName = txtAnalysisName.Text
            .sFileOutPath = txtFilePath.Text
            ' Text is converted to the numeric field implicitly under Option Strict Off; empty or
            ' non-numeric text raises InvalidCastException, and the decimal separator follows the
            ' current culture.
            .fPODia = txtPipeD.Text
            .fPWidth = txtPlateW_CylLen.Text
            .fPThickness = txtWallThickt.Text
            .fWeldThroat = txtTWPartial.Text
            .fYoungMod = txtYoungMod.Text
            .fPoisson = txtPoisson.Text
        End With

    End Sub
    ''' <summary>
    ''' For each geometry parameter, the fixed value, mean and standard deviation are all copied,
    ''' whatever the radio setting for that parameter.
    ''' </summary>
    Private Sub GetGeoTabVars()
        'Get Geometry tab variables
        With mclsData
            .fDeptha = txtDepth_a.Text
            .fMeanDeptha = txtMean_a.Text
            .fStdDevDeptha = txtStdDev_a.Text
            .fLengthc = txtLength_c.Text
            .fMeanLengthc = txtMean_c.Text
            .fStdDevLengthc = txtStdDev_c.Text
            .fEmbedp = txtEmbed_p.Text
            .fMeanEmbedp = txtMean_Embed.Text
            .fStdDevEmbedp = txtStdDev_Embed.Text
            .fWeldWL = txtWeldW_L.Text
            .fMeanWeldWL = txtMean_WeldW.Text
            .fStdDevWeldWL = txtStdDev_WeldW.Text
            .f_ktm = txt_ktm.Text
            .fMean_ktm = txtMean_ktm.Text
            .fStdDev_ktm = txtStdDev_ktm.Text
            .f_ktb = txt_ktb.Text
            .fMean_ktb = txtMean_ktb.Text
            .fStdDev_ktb = txtStdDev_ktb.Text
            .f_km = txt_km.Text
            .fMean_km = txtMean_km.Text
            .fStdDev_km = txtStdDev_km.Text
        End With

    End Sub
    ''' <summary>
    ''' Copies the spectrum settings and the fixed, mean and standard deviation values for each load
    ''' parameter, whatever the radio settings.
    ''' </summary>
    Private Sub GetLdTabVars()
        'Get Loads tab variables
        With mclsData
            .sSpmFile = txtSpmFile.Text
            ' Text to Integer conversion rounds half to even, so "12.5" bins becomes 12 and "13.5"
            ' becomes 14; non-numeric text throws.
            .iNumBins = txtSpmBins.Text
            .fSpmScale = txtSpmScale.Text
            .fSpmShape = txtSpmShape.Text
            .fMembrane = txtMembrane.Text
            .fMeanMembrane = txtMean_Membrane.Text
            .fStdDevMembrane = txtStdDev_Membrane.Text
            .fBending = txtBending.Text
            .fMeanBending = txtMean_Bending.Text
            .fStdDevBending = txtStdDev_Bending.Text
            .fPriMem = txtPriMem.Text
            .fMeanPriMem = txtMean_PriMem.Text
            .fStdDevPriMem = txtStdDevPriMem.Text
            .fPriBend = txtPriBend.Text
            .fMeanPriBend = txtMean_PriBend.Text
            .fStdDevPriBend = txtStdDevPriBend.Text
            .fSecMem = txtSecMem.Text
            .fMeanSecMem = txtMeanSecMem.Text
            .fStdDevSecMem = txtStdDevSecMem.Text
            .fSecBend = txtSecBend.Text
            .fMeanSecBend = txtMeanSecBend.Text
            .fStdDevSecBend = txtStdDevSecBend.Text
        End With

    End Sub

End Class
