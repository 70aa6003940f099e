' Fills a rainflow summary dialog when it loads, reading results from the shared gclsRainTab
' object and selections on frmMain. Each Set routine works out for itself whether earlier data
' exists: bNewRain False means an existing data set was combined with new data. It then enables or
' disables the "original" labels and writes formatted values. The routines write separate groups
' of labels and share no state, so their call order in Load has no effect.
Option Strict Off
Option Explicit On
Public Class frmRainflow_Summary
    Inherits System.Windows.Forms.Form

    Private Sub frmRainflow_Summary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetOriginlbls()
        SetTimelbs()
        SetStresslbls()
        SetUnitsLbls()
        SetQYClbls()
    End Sub

    Private Sub SetOriginlbls()
        Dim bOldData As Boolean
        Dim sPath As String
        Dim iStartName As Short
        Dim sNewFileName As String

        If gclsRainTab.bNewRain = False Then
            bOldData = True
        Else
            bOldData = False
        End If

        sPath = frmMain.lblRainFileName.Text
        ' InStr is 1-based and gives 0 when there is no colon, and Substring is 0-based, so the
        ' text after the colon is kept; "File: a.txt" gives InStr 5 and Substring(5) returns "
        ' a.txt", while a path with no colon is kept whole.
        iStartName = InStr(sPath, ":")
        sNewFileName = sPath.Substring(iStartName)
        lblRainExistData.Enabled = bOldData

        ' With Option Strict Off the Boolean is compared numerically and False equals 0, so this
        ' branch is the case with no earlier data.
        If bOldData = 0 Then
            lblRainExistData.Text = "Append Data"
            lblRainNewData.Text = sNewFileName
        Else
            lblRainExistData.Text = sNewFileName
            lblRainNewData.Text = "Combined Data"
        End If

    End Sub
    Private Sub SetTimelbs()

        Dim bOldData As Boolean
        Dim fTotal As Single
        Dim fOldTime As Single

        If gclsRainTab.bNewRain = False Then
            bOldData = True
        Else
            bOldData = False
        End If

        lblTimeOrig.Enabled = bOldData
        lblTimeOrigDays.Enabled = bOldData

        ' With no earlier data the total is just the new run's time; otherwise the combined total
        ' and the original time are both shown.
        If bOldData = 0 Then
            fTotal = gclsRainTab.fNewTime
            lblTimeAll.Text = ""
        Else
            fTotal = gclsRainTab.fTotalTime
            fOldTime = gclsRainTab.fOldTime
            lblTimeOrig.Enabled = True
            ' Precision depends on size: below 0.1 keeps 3 decimals (0.04567 gives 0.046), below
            ' 10 keeps 2 (5.678 gives 5.68), and anything larger keeps 1 (123.44 gives 123.4).
            If fOldTime < 0.1 Then
                lblTimeOrig.Text = System.Math.Round(CDbl(fOldTime), 3).ToString
            ElseIf fOldTime < 10 Then
                lblTimeOrig.Text = System.Math.Round(CDbl(fOldTime), 2).ToString
            Else
                lblTimeOrig.Text = System.Math.Round(CDbl(fOldTime), 1).ToString
            End If

        End If
        ' The total uses the same three precision levels as the original time.
        If fTotal < 0.1 Then
            lblTimeAll.Text = System.Math.Round(CDbl(fTotal), 3).ToString
        ElseIf fTotal < 10 Then
            lblTimeAll.Text = System.Math.Round(CDbl(fTotal), 2).ToString
        Else
            lblTimeAll.Text = System.Math.Round(CDbl(fTotal), 1).ToString
        End If

    End Sub

    Private Sub SetStresslbls()

        ' Index 0 is never used; slots 1 to 3 feed the combined ("All") labels and slots 4 to 6
        ' feed the original labels.
        Dim sStressLoadLBL(6) As String
        Dim bOldData As Boolean
        Dim fStress(6) As Single
        Dim iMaxStresses As Short
        Dim i As Short

        If gclsRainTab.bNewRain = False Then
            bOldData = True
        Else
            bOldData = False
        End If

        ' Indexes 0 and 4 both use stress captions, and any other index leaves the captions
        ' unchanged.
        If frmMain.cboTypeLoad.SelectedIndex = 0 Or frmMain.cboTypeLoad.SelectedIndex = 4 Then
            lblMeanLd.Text = "Mean Stress"
            lblMaxLd.Text = "Maximum Sress"
            lblMaxRg.Text = "Maximum Stress Range"
        ElseIf frmMain.cboTypeLoad.SelectedIndex = 1 Then
            lblMeanLd.Text = "Mean Pressure"
            lblMaxLd.Text = "Maximum Pressure"
            lblMaxRg.Text = "Maximum Pressure Range"
        ElseIf frmMain.cboTypeLoad.SelectedIndex = 2 Then
            lblMeanLd.Text = "Mean Force"
            lblMaxLd.Text = "Maximum Force"
            lblMaxRg.Text = "Maximum Force Range"
        ElseIf frmMain.cboTypeLoad.SelectedIndex = 3 Then
            lblMeanLd.Text = "Mean Moment"
            lblMaxLd.Text = "Maximum Moment"
            lblMaxRg.Text = "Maximum Moment Range"
        End If

        ' With no earlier data only slots 1 to 3 are filled. With earlier data, slots 1 to 3 take
        ' fNewMaxP, fMeanLoad and fNewMaxRange, and slots 4 to 6 take fMaxP, fMeanPressure and
        ' fMaxrange.
        If bOldData = False Then
            fStress(1) = gclsRainTab.fMaxP
            fStress(2) = gclsRainTab.fMeanPressure
            fStress(3) = gclsRainTab.fMaxrange
            fStress(4) = 0
            fStress(5) = 0
            fStress(6) = 0
            iMaxStresses = 3
        Else
            fStress(1) = gclsRainTab.fNewMaxP
            fStress(2) = gclsRainTab.fMeanLoad
            fStress(3) = gclsRainTab.fNewMaxRange
            fStress(4) = gclsRainTab.fMaxP
            fStress(5) = gclsRainTab.fMeanPressure
            fStress(6) = gclsRainTab.fMaxrange
            iMaxStresses = 6
        End If

        For i = 1 To iMaxStresses
            ' A zero value is never formatted, so its slot stays Nothing and its label is left
            ' empty.
            If fStress(i) <> 0 Then
                ' Magnitudes above 10000 or below 1 use scientific notation (25000 gives
                ' 2.50E+04), 1 up to 100 keep two decimals (12.3456 gives 12.35), and 100 to 10000
                ' are rounded to whole numbers (456.7 gives 457).
                If Math.Abs(fStress(i)) > 10000 Or Math.Abs(fStress(i)) < 1 Then
                    sStressLoadLBL(i) = fStress(i).ToString("0.00E+00")
                ElseIf Math.Abs(fStress(i)) >= 1 And Math.Abs(fStress(i)) < 100 Then
                    sStressLoadLBL(i) = System.Math.Round(CDbl(fStress(i)), 2).ToString
                Else
                    sStressLoadLBL(i) = System.Math.Round(CDbl(fStress(i))).ToString
                End If
            End If
        Next

        lblMaxLdAll.Text = sStressLoadLBL(1)
        lblMeanLdAll.Text = sStressLoadLBL(2)
        lblMaxRgAll.Text = sStressLoadLBL(3)

        ' The original labels are written only when earlier data exists.
        If bOldData = True Then
            lblMaxLdOrig.Text = sStressLoadLBL(4)
            lblMeanLdOrig.Text = sStressLoadLBL(5)
            lblMaxRgOrig.Text = sStressLoadLBL(6)
        End If

    End Sub

    Private Sub SetUnitsLbls()

        Dim bOldData As Boolean

        If gclsRainTab.bNewRain = False Then
            bOldData = True
        Else
            bOldData = False
        End If

        ' All six unit labels get the same units text, but the original ones are greyed out when
        ' there is no earlier data.
        lblMeanLdOrigUnits.Enabled = bOldData
        lblMaxLdOrigUnits.Enabled = bOldData
        lblMaxRgOrigUnits.Enabled = bOldData

        lblMeanLdOrigUnits.Text = gclsRainTab.sRainUnits
        lblMaxLdOrigUnits.Text = gclsRainTab.sRainUnits
        lblMaxRgOrigUnits.Text = gclsRainTab.sRainUnits
        lblMeanLdAllUnits.Text = gclsRainTab.sRainUnits
        lblMaxLdAllUnits.Text = gclsRainTab.sRainUnits
        lblMaxRgAllUnits.Text = gclsRainTab.sRainUnits


    End Sub
    Private Sub SetQYClbls()


        lblSpmInd.Enabled = gclsRainTab.bQYC
        lblSpmIndUnits.Enabled = gclsRainTab.bQYC
        lblSpmIndVal.Enabled = gclsRainTab.bQYC
        lblSSIType.Enabled = gclsRainTab.bQYC

        If gclsRainTab.bQYC = True Then
            ' An iQYType outside 0 to 2 leaves the analysis type caption unchanged.
            If gclsRainTab.iQYType = 0 Then
                lblSSIType.Text = "BS 7910 Crack Growth (Curved Shell)"
            ElseIf gclsRainTab.iQYType = 1 Then
                lblSSIType.Text = "BS 7910 Crack Growth (Flat Plate)"
            ElseIf gclsRainTab.iQYType = 2 Then
                lblSSIType.Text = "SN Damage Accumulation"
            End If
            ' The fraction is shown as a percentage, so 0.5 becomes "50% yield".
            lblSpmInd.Text = "Spectrum Indicator Cycles for " & gclsRainTab.fQYCFraction * 100 & "% yield"
            lblSpmIndVal.Text = CStr(System.Math.Round(gclsRainTab.dQYieldCycle, 2))
        Else
            ' Without the yield-cycle analysis, the generic captions return and the value is
            ' blanked.
            lblSSIType.Text = "Analysis Type"
            lblSpmInd.Text = "Spectrum Indicator Cycles:"
            lblSpmIndVal.Text = ""
        End If


    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
