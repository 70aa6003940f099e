Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports C1.Win.C1Chart

''' <summary>
''' Results window that charts whichever module gclsReportTab.iModule names: 1 load histograms and
''' the range–mean 3D chart, 3 fatigue flaw growth from the *.cgd file, 4 fracture results, 6 S-N
''' damage. The data lives in the shared gclsFtgTab, gclsFracTab and gclsRainTab objects. Several
''' routines here write back into them, so later users of those objects see the values left here.
''' </summary>
Public Class frmFinalResultsGraph

#Region " Dim Module Variables "
    Private msUnits As String 'Rep2SpmFile
    Private msFracCgdFile As String
    ''' <summary>
    ''' 1-based like miStressInd; entry 0 is never listed in cboMultiStress.
    ''' </summary>
    Private msStressNames() As String
    Private mfUTS As Single
    Private mfYS As Single
    Private mfPlotCycle As Single
    Public mbFRead As Boolean
    Private mbFracReadCgd As Boolean
    ''' <summary>
    ''' True only while Form_Load runs, so combo changes made during loading do not make
    ''' MultiStresses redraw.
    ''' </summary>
    Private mbFrmLoad As Boolean
    Private mbRptSIUnits As Boolean
    Private mlCnt As Integer 'For NG18 only except Path.cgd file (frac vars?)
    Private mlPts As Integer 'Flaw and Crack Length points on Path
    Private mfcLen(,) As Single 'Crack Length 2D
    Private mf_atFrac(,) As Single 'Flaw depth 2D
    ''' <summary>
    ''' 1-based case number: combo index k selects case k + 1.
    ''' </summary>
    Private miStressInd As Short
    ''' <summary>
    ''' The case combo is only shown when this exceeds 1.
    ''' </summary>
    Private miMultiCase As Short
    ''' <summary>
    ''' -1 until a fracture file is read. 0 and 1 come from BS 7910 Level 2A and 2B text in the
    ''' file, 2 from any other formulation (charted by ChartNG18), and 5 from giFracForm. LoadFTG
    ''' forces 0.
    ''' </summary>
    Private miFracForm As Short 'imodule=4 (Fails or miFracForm=0, FR1,2,3
    Private mfPipeD As Single 'Pipe diameter for NG18.fr2
    Private mfWallT As Single 'Pipe wall thickness for NG18.fr2
    Private mfNG182cLen() As Single 'add 2cLen to plot before 1st pt
    ''' <summary>
    ''' Filled 1-based: rows 1 to 10 are read per column, and rows 11 and 12 are derived from the
    ''' dependent pressure.
    ''' </summary>
    Private mfNG18Press(,) As Single 'for NG18.fr1 and print pressure critical
    Private mfNG18Press2() As Single 'for *.fr3 (critical)
    Private mfDependPress As Single 'value of press where height is dependent on thick. ratios
    Private mfFailureLine() As Single
    Private mfDelr() As Single
    Private mfLr() As Single
    ''' <summary>
    ''' The first bar shown is point mlBinScroll - 1 of series 0. At 1, the X axis is pinned to its
    ''' lowest value.
    ''' </summary>
    Private mlBinScroll As Integer
    ''' <summary>
    ''' 1 is depth vs time, 2 length vs time, 3 the Annex K chart chosen by the FAD button.
    ''' MultiStresses redraws with this value when the case changes.
    ''' </summary>
    Private miChartType As Short
    Private miListIndex As Short
    Private msCgdChartTitle As String
    Private msFrChrtTitle As String
    ''' <summary>
    ''' As the code uses them: 0 is the load range histogram, 1 the R-ratio histogram, 2 the load
    ''' rate histogram and 3 the 3D range–mean chart.
    ''' </summary>
    Private miRainChart As Short 'cboRainCharts 0=histogram, 1=turn points, 2=rate
    ''' <summary>
    ''' Bin width used to centre bars: the X minimum is set half of it below the first shown point.
    ''' SetReportBinSz refreshes it from the active chart.
    ''' </summary>
    Private mfDBIN As Single '6/26/08 This is the variable used to set min value on the x-axis
    Private setGrid As C1.Win.C1Chart3D.Chart3DDataSetGrid 'added set on 7/16/08 using 'set' clause in main properties bag


#End Region
    Private Sub frmFinalResultsGraph_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        mbFRead = False
        mbFrmLoad = True
        PicDelr.Visible = False
        miMultiCase = 0
        miStressInd = 1
        miChartType = 1
        ' giFracForm 5 marks Annex K results already held in arrays. Any other value leaves -1
        ' until a fracture file sets the form.
        If giFracForm = 5 Then 'AppK aDepth, cLength and criteria are stored in array vars
            miFracForm = 5
        Else
            miFracForm = -1
        End If

        ' The grids, log scaling and plot box are reset before the module branch so every module
        ' starts from the same plain 2D chart.
        chrtFinal.ChartArea.AxisX.GridMajor.Visible = False
        chrtFinal.ChartArea.AxisX.GridMinor.Visible = False
        chrtFinal.ChartArea.AxisY.GridMajor.Visible = False
        chrtFinal.ChartArea.AxisY.GridMinor.Visible = False
        chrtFinal.ChartArea.AxisX.IsLogarithmic = False
        chrtFinal.ChartArea.AxisY.IsLogarithmic = False
        chrtFinal.ChartArea.PlotArea.Boxed = False

        cmdChartc.Text = "Chart Flaw Length vs Time"
        cmdCharta.Text = "Chart Flaw Depth vs Time"
        lblMultiStress.Visible = False
        cboMultiStress.Visible = False
        chrtFinal.Footer.Visible = False
        IsInvisibleLdCntrols(False)

        With gclsReportTab
            Select Case .iModule
                Case 1
                    LoadSPM()
                    IsInvisibleLdCntrols(True)
                    If gclsFtgTab.miMajor < 5 Then
                        ' Drops the fourth entry SetRainChartCBO put in the combo. The list must
                        ' hold at least four entries here, or RemoveAt throws.
                        cboLoads.Items.RemoveAt(3)
                    End If
                Case 3
                    LoadFTG()
                Case 4
                    SetUnitConversionsVars(gclsFracTab.iFRACUnits)
                    LoadFRAC()
                Case 6
                    cmdCharta.Visible = True
                    cmdChartc.Visible = True
                    cmdChartc.Text = "S-N Damage Accumulation"
                    cmdCharta.Text = "S-N Chart"

                    chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot
                    chrtFinal.ChartGroups(0).Stacked = True
                    chrtFinal.ChartGroups(0).ChartData.SeriesList(0).SymbolStyle.Shape = SymbolShapeEnum.None
                    chrtFinal.ChartArea.AxisX.GridMajor.Pattern = LinePatternEnum.Solid
                    chrtFinal.ChartArea.AxisX.GridMajor.Visible = True
                    chrtFinal.ChartArea.AxisX.GridMinor.Visible = True
                    chrtFinal.ChartArea.AxisY.GridMajor.Pattern = LinePatternEnum.Solid
                    chrtFinal.ChartArea.AxisY.GridMajor.Visible = True
                    chrtFinal.ChartArea.AxisY.GridMinor.Visible = True
                    gclsFtgTab.ChartDamageAccumulation(chrtFinal)
                    chrtFinal.Header.Text = "S-N Damage Accumulation"
                    IsInvisibleLdCntrols(False)
            End Select
        End With

        ' Cleared last so that handlers fired by combo changes during loading still see True.
        mbFrmLoad = False
        miListIndex = 0
    End Sub

#Region " SPM Routines "
    Private Sub LoadSPM()
        Dim lCnt As Integer
        chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.Bar
        gclsRainTab.SetRainChartCBO(cboLoads)
        gclsRainTab.iRainChart = 0
        ' Assigning SelectedIndex raises SelectedIndexChanged only when the index changes, so the
        ' direct call that follows makes sure the first chart is drawn. When the index did change,
        ' the chart is drawn twice.
        cboLoads.SelectedIndex = 0
        cboLoadsSelectIdxChanged()

        With chrtFinal.ChartArea.AxisX
            .GridMajor.Spacing = gclsRainTab.fDBIN
            .GridMinor.Spacing = gclsRainTab.fDBIN
            ' The minimum ends 1.5 bins in: with fDBIN 10, 20 - 5 = 15.
            .Min = gclsRainTab.fDBIN * 2
            .Min = chrtFinal.ChartArea.AxisX.Min - gclsRainTab.fDBIN / 2
            .AutoMax = True
        End With

        ' lCnt is passed as the lMaxFreq argument, so it receives the highest frequency, not a
        ' count.
        SetRainXAxis(chrtFinal, UBound(gclsFtgTab.mfSpmFilePRange), 1, lCnt)
    End Sub

    Private Sub cboLoads_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboLoads.SelectedIndexChanged
        cboLoadsSelectIdxChanged()
    End Sub

    ''' <summary>
    ''' Redraws the chart chosen in cboLoads. The Y box is refreshed from the final Y max so a later
    ''' Refresh Chart starts from what is on screen.
    ''' </summary>
    Private Sub cboLoadsSelectIdxChanged()
        Dim objSeries As ChartDataSeriesCollection
        Dim fDataMin As Single

        Cursor.Current = Cursors.WaitCursor

        With gclsRainTab
            SetRainChart(cboLoads)
            If miRainChart = 0 Then 'Load Histograms
                chrtFinal.Enabled = True
                ChartResults(1S)
                ' Setting 3 and stepping back once leaves the scroll at 2, with the X minimum half
                ' a bin below point 1. This is the same state the Previous button produces.
                mlBinScroll = 3
                CMDMovePrevClick()
                .SmallBins(.fDBIN, chrtFinal)
                .SetHistYAxis(chrtFinal, mfPlotCycle, mlBinScroll)

                chrtFinal.ChartArea.AxisX.AutoMajor = True
                chrtFinal.ChartArea.AxisX.AutoMinor = True
                chrtFinal.ChartArea.AxisX.AutoMin = True
                chrtFinal.ChartArea.AxisX.AutoMax = True

                objSeries = chrtFinal.ChartGroups(0).ChartData.SeriesList
                fDataMin = objSeries(0).X(1)

                ' Point 1 is used again so the X minimum matches the scroll position of 2 set
                ' above.
                SetHistXAxis(fDataMin, chrtFinal, mlBinScroll)
            ElseIf miRainChart = 2 Then 'Load Rate Histogram
                ChartResults(2S)
                mlBinScroll = 1
                .SmallBins(.fDBIN, chrtFinal)
                .SetHistYAxis(chrtFinal, mfPlotCycle, mlBinScroll)
            ElseIf miRainChart = 1 Then 'Load History
                ChartResults(3S)
                mlBinScroll = 1
                .SmallBins(.fDBIN, chrtFinal)
                .SetHistYAxis(chrtFinal, mfPlotCycle, mlBinScroll)
            ElseIf miRainChart = 3 Then 'l-ratio 3D Chart
                ' The scroll and Y controls do not apply to the 3D chart, and the refresh button's
                ' click becomes Reset View.
                Chart3D()

                'Added these lines 5/27/08 to reload 3D because
                'screen attributes were lost while parent form
                'was off the screen.
                chrtRainflow3D.Visible = True
                chrtFinal.Visible = False

                IsEnabledRainCntls(False)
                cmdRainRefresh.Text = "Reset View"
            End If
            ' Every 2D code brings the 2D chart back into view, so leaving the 3D chart needs no
            ' extra step.
            If miRainChart <> 3 Then
                chrtRainflow3D.Visible = False
                chrtFinal.Visible = True
                IsEnabledRainCntls(True)
                cmdRainRefresh.Text = "Refresh Chart"
                chrtFinal.Refresh()
                .RainLabelFormat(chrtFinal)
                txtRainYAxis.Text = CStr(chrtFinal.ChartArea.AxisY.Max)
            End If
            Cursor.Current = Cursors.Default
            miListIndex = cboLoads.SelectedIndex
        End With
    End Sub

    ''' <summary>
    ''' Fills series 0 for chart type 1 (range), 2 (rate) or 3 (R-ratio) and sets titles and axes.
    ''' lMaxFreq is still 0 when SetRainHistYAxis runs; SetRainXAxis fills it afterwards, and only
    ''' for type 1. The caller then replaces the Y range with SetHistYAxis.
    ''' </summary>
    Private Sub ChartResults(ByVal iChartType As Short)
        Dim lCnt As Integer, lMaxFreq As Integer
        With gclsRainTab
            lCnt = UBound(gclsFtgTab.mfSpmFilePRange) - 1
            SetChartHistLbls(chrtFinal, iChartType)
            lCnt = GetCnt(iChartType)
            PopRainHistChart(chrtFinal, lCnt, iChartType)
            SetRainHistYAxis(chrtFinal, iChartType, lMaxFreq)
            SetRainXAxis(chrtFinal, lCnt, iChartType, lMaxFreq)
        End With
    End Sub

    Private Sub cmdMovePrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMovePrev.Click
        CMDMovePrevClick()
    End Sub

    Private Sub CMDMovePrevClick()
        LoadMovePrev(True, mlBinScroll, chrtFinal, gclsRainTab.fDBIN, mfPlotCycle, txtRainYAxis, False)
        SetPlotArea()
    End Sub

    Private Sub SetPlotArea()
        If (chrtFinal.ChartArea.AxisY.Max > 10000 Or chrtFinal.ChartArea.AxisY.Max < 0.01) Then
        End If
    End Sub

    Private Sub Chart3D()
        With gclsRainTab
            ChartRgMean3D(chrtRainflow3D)
            .Rotate3DActionMaps(chrtRainflow3D)
            .Reset3DChrtView(chrtRainflow3D)
        End With
    End Sub

    ''' <summary>
    ''' Shows or hides only the scroll buttons and the Y max box. The combo and refresh button stay,
    ''' since the 3D chart still uses them.
    ''' </summary>
    Private Sub IsEnabledRainCntls(ByVal bEnable As Boolean)
        cmdMoveNext.Visible = bEnable
        cmdMovePrev.Visible = bEnable
        lblRainYAxis.Visible = bEnable
        txtRainYAxis.Visible = bEnable
    End Sub

    ''' <summary>
    ''' The thresholds are checked in order, so a Max of 0.0005 gets four decimals while 0.005 falls
    ''' to scientific and shows as 5.0E-03.
    ''' </summary>
    Public Sub SetRainXAxis(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByRef lCnt As Integer, ByVal iChartType As Short, ByRef lMaxFreq As Integer)
        If iChartType = 1 Then 'Load Range Histogram
            If gclsReportTab.iModule < 0 Then
                If Not SetAxes(lCnt) Then Exit Sub
            End If
            lMaxFreq = GetMaxFreq(lCnt, iChartType)

        Else 'Load Rate Histogram
            ' Max is zeroed so no range from the previous chart survives auto scaling. The chart
            ' is updated before .Max is read below, since the format depends on it.
            With LoadChart.ChartArea.AxisX
                .Max = 0
                .AutoMajor = True
                .AutoMin = True
                .AutoMax = True
                .AutoOrigin = True
                LoadChart.Update()
                LoadChart.Refresh()
            End With
        End If

        With LoadChart.ChartArea.AxisX
            If .Max <= 0.001 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.0000"
                .AnnotationRotation = 90
            ElseIf .Max < 0.01 Or .Max > 10000 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "0.0E+00"
                .AnnotationRotation = 60
                .AutoMajor = True
            ElseIf .Max < 2 Then
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.00"
                .AnnotationRotation = 60
            Else
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###"
                .AnnotationRotation = 60
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets fixed X units from the bin range typed in frmMain and always returns True. An
    ''' fAbsMaxRange of 350 with a bin of 10 gives 34 bins, which falls inside 29 to 39, so ticks
    ''' come every 20. At 40 bins or more, ticks are left to the chart.
    ''' </summary>
    Public Function SetAxes(ByVal lCnt As Integer) As Boolean
        Dim iBinRange As Short

        SetAxes = True
        With chrtFinal.ChartArea.AxisX
            Dim fBinRange As Single = CSng(Val(frmMain.txtRainBinRange.Text))
            ' Val gives 0 for empty or non-numeric text; 1 keeps the divisions below finite.
            If fBinRange = 0 Then fBinRange = 1
            ' CShort rounds, and more than 32,767 bins overflows.
            iBinRange = CShort(gclsFtgTab.fAbsMaxRange / fBinRange - 1)
            If iBinRange > 28 And iBinRange < 40 Then
                .UnitMajor = fBinRange * 2
            Else
                .UnitMajor = fBinRange
            End If

            ' The axis starts one and a half bins in, e.g. 15 for a bin of 10, matching LoadSPM.
            .Min = fBinRange * 1.5
            .Origin = fBinRange * 1.5
            .Max = gclsFtgTab.mfPrange(lCnt) + fBinRange / 2

            If iBinRange >= 40 Then .AutoMajor = True
        End With
    End Function

    'return the max. frequency to set the Y axis max
    Private Function GetMaxFreq(ByVal lCnt As Integer, ByVal iChart As Short) As Integer
        Dim fSpmFileFreq() As Single, fPTFreq() As Single, fRratioFreq() As Single
        Dim lMaxFreq As Integer = 0, i As Integer

        fSpmFileFreq = gclsFtgTab.mfSpmFileFreq
        fPTFreq = gclsFtgTab.mfPTFreq
        fRratioFreq = gclsFtgTab.mfRratioFreq

        For i = 0 To lCnt
            If iChart = 1 Then
                If fSpmFileFreq(i) > lMaxFreq Then lMaxFreq = CInt(fSpmFileFreq(i))
            ElseIf iChart = 2 Then
                If fPTFreq(i) > lMaxFreq Then lMaxFreq = CInt(fPTFreq(i))
            Else
                If fRratioFreq(i) > lMaxFreq Then lMaxFreq = CInt(fRratioFreq(i))
            End If
        Next i

        GetMaxFreq = lMaxFreq
    End Function

    ''' <summary>
    ''' Also writes the unit captions on frmMain's bin labels, so frmMain shows the units of the
    ''' last chart drawn here. The ElseIf order matters: imperial stress is tested before MPa, and a
    ''' combination that matches no branch keeps the previous axis title.
    ''' </summary>
    Public Sub SetChartHistLbls(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal iChart As Short)
        LoadChart.ChartLabels.LabelsCollection.RemoveAll()
        With LoadChart
            .ChartGroups(0).ChartType = Chart2DTypeEnum.Bar
            If iChart = 1 Then
                .Header.Text = "Load Range Histogram / Spectrum"
            ElseIf iChart = 2 Then
                .Header.Text = "Load Rate Histogram"
            Else
                .Header.Text = "R-Ratio Histogram"
            End If

            .ChartArea.AxisX.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.Values
        End With

        With LoadChart.ChartArea.Axes.Item("X")
            If iChart = 1 Then
                If gclsFtgTab.iFTGUnits = 0 And gclsFtgTab.iLoadFtg = 0 Then
                    .Text = "Pressure Range [kPa]"
                    frmMain.lblRainBinRgUnits.Text = "kPa"
                    frmMain.lblRainMnBinUnits.Text = "kPa"
                ElseIf gclsFtgTab.iFTGUnits = 1 And gclsFtgTab.iLoadFtg = 0 Then
                    .Text = "Pressure Range [psi]"
                    frmMain.lblRainBinRgUnits.Text = "psi"
                    frmMain.lblRainMnBinUnits.Text = "psi"
                ElseIf gclsFtgTab.iFTGUnits = 1 And gclsFtgTab.iLoadFtg = 1 Then
                    .Text = "Stress Range [psi]"
                    frmMain.lblRainBinRgUnits.Text = "psi"
                    frmMain.lblRainMnBinUnits.Text = "psi"
                ElseIf gclsFtgTab.iFTGUnits = 0 And (frmMain.cboTypeLoad.SelectedIndex = 4 Or gclsFtgTab.iLoadFtg = 1) Then
                    .Text = "Stress Range [MPa]"
                    frmMain.lblRainBinRgUnits.Text = "MPa"
                    frmMain.lblRainMnBinUnits.Text = "MPa"
                ElseIf gclsFtgTab.iFTGUnits = 0 And gclsFtgTab.iLoadFtg = 2 Then
                    .Text = "Load Range [N]"
                    frmMain.lblRainBinRgUnits.Text = "N"
                    frmMain.lblRainMnBinUnits.Text = "N"
                ElseIf gclsFtgTab.iFTGUnits = 1 And gclsFtgTab.iLoadFtg = 2 Then
                    .Text = "Load Range [lbf]"
                    frmMain.lblRainBinRgUnits.Text = "lbf"
                    frmMain.lblRainMnBinUnits.Text = "lbf"
                ElseIf gclsFtgTab.iFTGUnits = 0 And gclsFtgTab.iLoadFtg = 3 Then
                    .Text = "Moment Range [N-mm]"
                    frmMain.lblRainBinRgUnits.Text = "N-mm"
                    frmMain.lblRainMnBinUnits.Text = "N-mm"
                ElseIf gclsFtgTab.iFTGUnits = 1 And gclsFtgTab.iLoadFtg = 3 Then
                    .Text = "Moment Range [lbf-in]"
                    frmMain.lblRainBinRgUnits.Text = "lbf-in"
                    frmMain.lblRainMnBinUnits.Text = "lbf-in"
                End If
            ElseIf iChart = 2 Then
                If gclsFtgTab.iFTGUnits = 0 And gclsFtgTab.iLoadFtg = 0 Then
                    .Text = "Load Rate [kPa/s]"
                    frmMain.lblRainBinRgUnits.Text = "kPa/s"
                ElseIf gclsFtgTab.iFTGUnits = 1 And (gclsFtgTab.iLoadFtg = 0 Or gclsFtgTab.iLoadFtg = 1) Then
                    .Text = "Load Rate [psi/s]"
                    frmMain.lblRainBinRgUnits.Text = "psi/s"
                ElseIf gclsFtgTab.iFTGUnits = 0 And (frmMain.cboTypeLoad.SelectedIndex = 4 Or gclsFtgTab.iLoadFtg = 1) Then
                    .Text = "Load Rate [MPa/s]"
                    frmMain.lblRainBinRgUnits.Text = "MPa/s"
                ElseIf gclsFtgTab.iFTGUnits = 0 And gclsFtgTab.iLoadFtg = 2 Then
                    .Text = "Load Rate [N/s]"
                    frmMain.lblRainBinRgUnits.Text = "N/s"
                ElseIf gclsFtgTab.iFTGUnits = 1 And gclsFtgTab.iLoadFtg = 2 Then
                    .Text = "Load Rate [lbf/s]"
                    frmMain.lblRainBinRgUnits.Text = "lbf/s"
                ElseIf gclsFtgTab.iFTGUnits = 0 And gclsFtgTab.iLoadFtg = 3 Then
                    .Text = "Load Rate [N-mm/s]"
                    frmMain.lblRainBinRgUnits.Text = "N-mm/s"
                ElseIf gclsFtgTab.iFTGUnits = 1 And gclsFtgTab.iLoadFtg = 3 Then
                    .Text = "Load Rate [lbf-in/s]"
                    frmMain.lblRainBinRgUnits.Text = "lbf-in/s"
                End If
            Else
                If gclsFtgTab.iFTGUnits = 0 Then
                    If gclsFtgTab.iLoadFtg = 0 Then
                        .Text = "R-Ratio [kPa/kPa]"
                    ElseIf gclsFtgTab.iLoadFtg = 1 Then
                        .Text = "R-Ratio [MPa/MPa]"
                    ElseIf gclsFtgTab.iLoadFtg = 2 Then
                        .Text = "R-Ratio [N/N]"
                    ElseIf gclsFtgTab.iLoadFtg = 3 Then
                        .Text = "R-Ratio [N-mm/N-mm]"
                    End If
                Else
                    If gclsFtgTab.iLoadFtg = 0 Or gclsFtgTab.iLoadFtg = 1 Then
                        .Text = "R-Ratio [psi/psi]"
                    ElseIf gclsFtgTab.iLoadFtg = 2 Then
                        .Text = "R-Ratio [lbf/lbf]"
                    ElseIf gclsFtgTab.iLoadFtg = 3 Then
                        .Text = "R-Ratio [lbf-in/lbf-in]"
                    End If
                End If
            End If
        End With
        LoadChart.ChartArea.AxisY.Text = "Number of Occurences"
    End Sub

    ''' <summary>
    ''' Returns an upper bound, which equals the number of bins plotted since index 0 is skipped.
    ''' Bounds above 32,767 overflow the Short result.
    ''' </summary>
    Public Function GetCnt(ByVal iChartType As Short) As Short
        Dim fSpmFilePRange() As Single

        fSpmFilePRange = gclsFtgTab.mfSpmFilePRange

        With gclsFtgTab
            If iChartType = 1 Then
                GetCnt = UBound(fSpmFilePRange)
            ElseIf iChartType = 2 Then
                GetCnt = CShort(.mfPTRange.GetUpperBound(0))
            Else
                GetCnt = CShort(.mfRratioRange.GetUpperBound(0))
            End If
        End With
    End Function

    ''' <summary>
    ''' Replaces series 0 with iCnt points from indices 1 to iCnt of the source arrays; index 0 is
    ''' never plotted, and an iCnt of 12 gives 12 points. An iCnt of 0 leaves ptf empty, and the
    ''' first assignment throws.
    ''' </summary>
    Public Sub PopRainHistChart(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal iCnt As Short, ByVal iChartType As Short)
        Dim i As Integer
        Dim fSpmFilePRange(), fSpmFileFreq() As Single
        Dim objSeries As ChartDataSeriesCollection
        Dim ptf() As System.Drawing.PointF 'Point array values to plot
        Dim iSeriesIndex As Short

        With gclsFtgTab
            fSpmFilePRange = .mfSpmFilePRange
            fSpmFileFreq = .mfSpmFileFreq

            objSeries = LoadChart.ChartGroups(0).ChartData.SeriesList
            iSeriesIndex = objSeries.Count
            'Clear all data values from series 2-6 leaving origin 1st pnt.
            While iSeriesIndex > 1
                objSeries.RemoveAt(objSeries.Count - 1)
                iSeriesIndex = objSeries.Count
            End While

            ReDim ptf(iCnt - 1)

            'dimension pnt array and set its values
            ptf(0).X = 0
            ptf(0).Y = 0 'set origin, ptf index=1 starting pnt
            For i = 0 To iCnt - 1
                If iChartType = 1 Then  'load range
                    ptf(i).X = fSpmFilePRange(i + 1)
                    ptf(i).Y = fSpmFileFreq(i + 1)
                ElseIf iChartType = 2 Then 'load rate
                    ptf(i).X = .mfPTRange(i + 1)
                    ptf(i).Y = .mfPTFreq(i + 1)
                ElseIf iChartType = 3 Then 'rratio
                    ptf(i).X = .mfRratioRange(i + 1)
                    ptf(i).Y = .mfRratioFreq(i + 1)
                End If
            Next

            ' CopyDataIn replaces the series data wholesale, so no points from the last chart
            ' remain.
            objSeries(0).PointData.CopyDataIn(ptf)
        End With


    End Sub

    ''' <summary>
    ''' Type 1 gets fixed tick spacing from lMaxFreq with 5 counts of headroom. Other types return
    ''' to auto scaling, and the R-ratio chart also leaves its origin to the chart.
    ''' </summary>
    Public Sub SetRainHistYAxis(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal iChartType As Short, ByRef lMaxFreq As Integer)
        If iChartType = 1 Then
            SetHistSpacing(LoadChart, lMaxFreq)
            LoadChart.ChartArea.AxisY.Max = lMaxFreq + 5
        Else
            With LoadChart
                .ChartArea.AxisY.AutoMajor = True
                .ChartArea.AxisY.AutoMinor = True
                .ChartArea.AxisY.AutoMax = True
            End With
            If iChartType = 3 Then 'rratio
                LoadChart.ChartArea.AxisY.AutoOrigin = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' A top count of 120 gives major ticks every 50 and minor ticks every 25. Anything under 15,
    ''' including 0, gets 1.
    ''' </summary>
    Private Sub SetHistSpacing(ByRef LoadChart As C1.Win.C1Chart.C1Chart, ByVal lMaxFreq As Integer)
        With LoadChart.ChartArea.AxisY
            If lMaxFreq >= 15 And lMaxFreq < 50 Then
                .UnitMajor = 5
                .UnitMinor = 5
            ElseIf lMaxFreq >= 50 And lMaxFreq < 100 Then
                .UnitMajor = 10
                .UnitMinor = 5
            ElseIf lMaxFreq >= 100 And lMaxFreq < 500 Then
                .UnitMajor = 50
                .UnitMinor = 25
            ElseIf lMaxFreq >= 500 And lMaxFreq < 2000 Then
                .UnitMajor = 100
                .UnitMinor = 50
            ElseIf lMaxFreq >= 2000 Then
                .UnitMajor = 500
                .UnitMinor = 250
            Else
                .UnitMajor = 1
                .UnitMinor = 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Maps the combo position to miRainChart. With more than two entries, positions 1 and 2 swap
    ''' to codes 2 and 1. With exactly two entries, position 1 is the 3D chart, code 3. Otherwise
    ''' the position itself is the code. The mapping depends on the list SetRainChartCBO built, so a
    ''' change to that order must be matched here.
    ''' </summary>
    Public Sub SetRainChart(ByRef cboCharts As System.Windows.Forms.ComboBox)
        'The charts were setup to display the line, then add the histogram.  So that indexing was confusing
        'when setting the y axis.  Incase you wanted to turn on both charts.  Doesn't work so nice for lines and
        'histograms, -release stress values are fine-adjust y axis values with control variable "lRainChart"

        If cboCharts.Items.Count > 2 And cboCharts.SelectedIndex = 1 Then
            miRainChart = 2
        ElseIf cboCharts.Items.Count > 2 And cboCharts.SelectedIndex = 2 Then
            miRainChart = 1
        ElseIf cboCharts.Items.Count = 2 And cboCharts.SelectedIndex = 1 Then
            miRainChart = 3
        Else
            miRainChart = cboCharts.SelectedIndex
        End If


    End Sub

    ''' <summary>
    ''' Steps the histogram one bin left; the scroll position never goes below 1. fDataMin is point
    ''' scroll - 2 before the decrement, which is point (new scroll) - 1, so the X minimum and the Y
    ''' max cover the same bars. For example, scroll 3 becomes 2 and both start at point 1.
    ''' </summary>
    Public Sub LoadMovePrev(ByVal bResults As Boolean, ByRef lLocBinScroll As Integer, ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByVal fBinSz As Single, ByRef fPlotCycle As Single, ByRef txtYAxis As System.Windows.Forms.TextBox, Optional ByVal bBatchChart As Object = Nothing)
        Dim objSeries As ChartDataSeriesCollection
        Dim fDataMin As Single
        Dim lTotalPts As Integer

        objSeries = ctrLoadChart.ChartGroups(0).ChartData.SeriesList
        lTotalPts = objSeries(0).PointData.Length

        If lLocBinScroll - 1 > 0 Then
            ' With one point or none, fDataMin stays 0.
            If lTotalPts > 1 Then fDataMin = objSeries(0).X(lLocBinScroll - 2) 'index
            lLocBinScroll = lLocBinScroll - 1
            If bResults Then SetReportBinSz()
        End If

        SetHistXAxis(fDataMin, ctrLoadChart, lLocBinScroll)
        SetHistYAxis(ctrLoadChart, fPlotCycle, lLocBinScroll)
        gclsRainTab.SmallBins(fBinSz, ctrLoadChart)
        SetSmallCyclesLbl(bResults, fPlotCycle)

        If lLocBinScroll = 1 And (miRainChart <> 1) Then
            ctrLoadChart.ChartArea.AxisX.Min = 0
        ElseIf lLocBinScroll = 1 And miRainChart = 1 Then
            ctrLoadChart.ChartArea.AxisX.Min = -1.05
        End If
        ' The Y max goes through the text box and back so the chart and the box hold the same
        ' value after RainLabelFormat.
        txtYAxis.Text = CStr(ctrLoadChart.ChartArea.AxisY.Max)
        RainLabelFormat(ctrLoadChart)
        ctrLoadChart.ChartArea.AxisY.Max = CDbl(txtYAxis.Text)
    End Sub

    ''' <summary>
    ''' Load range and rate use the value at index 1; R-ratio uses the first positive value. Each
    ''' keeps the previous mfDBIN when the array holds only index 0.
    ''' </summary>
    Public Sub SetReportBinSz()

        'When you scroll back with the command buttons, you have to reload
        'the previous smallest bin range used for the report.  If you don't
        'then the finer bin size is displayed from the previous bin set.
        'since the previous bin was included.

        If miRainChart = 0 Then       'load range
            If gclsFtgTab.mfSpmFilePRange.GetUpperBound(0) > 0 Then
                mfDBIN = gclsFtgTab.mfSpmFilePRange(1)
            End If
        ElseIf miRainChart = 2 Then          'load rate
            If gclsFtgTab.mfPTRange.GetUpperBound(0) > 0 Then
                mfDBIN = gclsFtgTab.mfPTRange(1)
            End If
        ElseIf miRainChart = 1 Then
            If gclsFtgTab.mfRratioRange.GetUpperBound(0) > 0 Then
                Dim j As Short
                For j = 1 To gclsFtgTab.mfRratioRange.GetUpperBound(0)
                    If gclsFtgTab.mfRratioRange(j) > 0 Then
                        mfDBIN = gclsFtgTab.mfRratioRange(j)
                        Exit For
                    End If
                Next j
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the X minimum half a bin below fDataMin so the first bar is drawn whole: fDataMin 20
    ''' with mfDBIN 10 starts the axis at 15. Outside the R-ratio chart, a negative result is
    ''' replaced by half a bin.
    ''' </summary>
    Public Sub SetHistXAxis(ByRef fDataMin As Single, ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByVal lBinScroll As Integer)
        With ctrLoadChart.ChartArea.AxisX

            If lBinScroll = 1 Then
                .AutoMin = True
            Else
                .Min = fDataMin - mfDBIN / 2
                If miRainChart <> 1 Then 'R-Ratio (zero can be minimum)
                    If .Min < 0 Then .Min = mfDBIN / 2
                End If
            End If
            .AutoOrigin = True

            .AnnoFormat = FormatEnum.NumericManual
            ' Same thresholds as SetRainXAxis, except that values under 2 are rotated 90 here.
            If .Max <= 0.001 Then
                .AnnoFormatString = "#,###.0000"
                .AnnotationRotation = 90
            ElseIf .Max < 0.01 Or .Max > 10000 Then
                .AnnoFormatString = "0.0E+00"
                .AnnotationRotation = 60
            ElseIf .Max < 2 Then
                .AnnoFormatString = "#,###.00"
                .AnnotationRotation = 90
            Else
                .AnnoFormatString = "#,###"
                .AnnotationRotation = 60
            End If
        End With


        If lBinScroll = 1 And (miRainChart <> 1) Then
            ctrLoadChart.ChartArea.AxisX.Min = 0
        ElseIf lBinScroll = 1 And miRainChart = 1 Then
            ctrLoadChart.ChartArea.AxisX.Min = -1.05
        End If


    End Sub

    'The X and Y origins are currently set automatically so you do not run into negative numbers.

    Public Sub SetHistYAxis(ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByRef fPlotCycle As Single, ByRef lBinScroll As Integer)
        Dim fHistYMax As Single

        ' lBinScroll - 1 is the first visible point, matching the X minimum set from the same
        ' scroll position.
        fHistYMax = GetMaxHistYAxis(ctrLoadChart, fPlotCycle, lBinScroll - 1)

        With ctrLoadChart.ChartArea.AxisY
            .AutoMajor = True
            .AutoMinor = True
            .AutoMin = True
            .Max = fHistYMax + fHistYMax * 0.1

            If miRainChart <> 3 Then
                .AutoOrigin = True
            Else
                .Origin = .Min
            End If
            .AnnoFormat = FormatEnum.NumericGeneral
            If .Max < 1 Or .Max > 10000 Then
                .AnnoFormatString = "0.0E+00"
            ElseIf .Max <= 3 Then
                .AnnoFormatString = "#,###.0"
            Else
                .AnnoFormatString = "#,###"
            End If

        End With
    End Sub

    ''' <summary>
    ''' Returns the tallest bar from index lBinScroll onward, and their sum through the ByRef
    ''' fPlotCycle. fPlotCycle is reset first so repeated scrolling does not accumulate.
    ''' </summary>
    Private Function GetMaxHistYAxis(ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByRef fPlotCycle As Single, ByRef lBinScroll As Integer) As Single
        Dim i As Integer, fX As Single
        Dim objSeries As ChartDataSeriesCollection
        Dim fYMax As Single

        objSeries = ctrLoadChart.ChartGroups(0).ChartData.SeriesList
        fPlotCycle = 0
        With objSeries(0)
            For i = lBinScroll To .Length - 1
                fX = .Y(i)
                If .Y(i) > fYMax Then fYMax = .Y(i)
                fPlotCycle += .Y(i)
            Next
        End With

        GetMaxHistYAxis = fYMax
    End Function

    ''' <summary>
    ''' Shows on frmMain the cycles outside the visible bars: the total minus fPlotCycle. Every call
    ''' in this form passes True, so the label is not changed from here.
    ''' </summary>
    Private Sub SetSmallCyclesLbl(ByVal bResults As Boolean, ByRef fPlotCycle As Single)
        Dim lTotalCycles As Integer
        Dim bError As Boolean

        If bResults Then Exit Sub
        Do
            With frmMain
                Try
                    Select Case miRainChart
                        Case 0 'Load
                            bError = False
                            .lblRainSmallCycle.Text = CStr(gclsRainTab.lRgCount - gclsFtgTab.mfFreq(0) - fPlotCycle)
                            If Not bError Then Exit Do
                            .lblRainSmallCycle.Text = CStr(gclsRainTab.lRgCount - fPlotCycle)
                            Exit Do
                        Case 2 'Load Rate
                            lTotalCycles = RainAddFreqs(gclsFtgTab.mfPTFreq)
                            .lblRainSmallCycle.Text = CStr(lTotalCycles - fPlotCycle)
                            Exit Do
                        Case 1 'R-ratio
                            lTotalCycles = RainAddFreqs(gclsFtgTab.mfRratioFreq)
                            .lblRainSmallCycle.Text = CStr(lTotalCycles - fPlotCycle)
                    End Select
                    Exit Do
                Catch ex As Exception
                    bError = True
                End Try
            End With
        Loop
    End Sub

    ''' <summary>
    ''' Sums from index 1, leaving out index 0 as the plotted series does. Each partial sum is
    ''' converted back to Integer, so fractions round at every step: 0.4 + 0.4 + 0.4 gives 0.
    ''' </summary>
    Public Function RainAddFreqs(ByRef fFreq() As Single) As Integer
        Dim i As Integer, lTotalCycles As Integer = 0

        For i = 1 To fFreq.GetUpperBound(0)
            lTotalCycles += fFreq(i)
        Next i

        RainAddFreqs = lTotalCycles

    End Function

    ''' <summary>
    ''' Between 0.01 and 10,000 the decimals follow the visible span: Max 3.5 with Min 0.5 spans 3,
    ''' which gives one decimal and flat labels. The 3D chart keeps its own X format.
    ''' </summary>
    Public Sub RainLabelFormat(ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart)

        'Except the axis format is pre-set to the largest label fromatted was set for
        'I used the .MAX value to know when the labels are getting too wide.  Abort is
        'set to abort the process at 600% because that is about their max.
        '.MAX is more indicative of the longest label.  Min values are usually 0.9-1.5.
        With ctrLoadChart
            If miRainChart <> 3 Then
                With .ChartArea.AxisX
                    If .Max <= 0.001 Then
                        .AnnoFormat = FormatEnum.NumericGeneral
                        .AnnoFormatString = "#,###.0000"
                        .AnnotationRotation = 90
                    ElseIf .Max < 0.01 Or .Max > 10000 Then
                        .AnnoFormat = FormatEnum.NumericGeneral
                        .AnnoFormatString = "0.0E+00"
                        .AnnotationRotation = 60
                    Else
                        .AnnoFormat = FormatEnum.NumericGeneral
                        If .Max - .Min < 0.1 Then
                            .AnnoFormatString = "#,###.000"
                            .AnnotationRotation = 90
                        ElseIf .Max - .Min < 1 Then
                            .AnnoFormatString = "#,###.00"
                            .AnnotationRotation = 90
                        ElseIf .Max - .Min < 5 Then
                            .AnnoFormatString = "#,###.0"
                            .AnnotationRotation = 0
                        Else
                            .AnnoFormatString = "#,###"
                            .AnnotationRotation = 60
                        End If
                    End If
                End With
            End If

            With .ChartArea.Axes.Item("Y")
                If miRainChart <> 3 Then .AnnotationRotation = 0
                .AnnoFormat = FormatEnum.NumericGeneral
                If .Max < 0.01 Or .Max > 10000 Then
                    .AnnoFormatString = "0.0E+00"
                ElseIf .Max < 1 Then
                    .AnnoFormatString = "#,###.00"
                Else
                    .AnnoFormatString = "#,###.0"
                End If
            End With
        End With
    End Sub

    Private Sub cmdMoveNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveNext.Click
        LoadMoveNext(True, chrtFinal, mfDBIN)
        SetPlotArea()
    End Sub

    ''' <summary>
    ''' Steps the histogram one bin right while points remain, working on mlBinScroll directly. With
    ''' bResults True and 10 points the scroll stops at 10, leaving only point 9 in view; with False
    ''' it stops at 9.
    ''' </summary>
    Public Sub LoadMoveNext(ByVal bResults As Boolean, ByRef ctrLoadChart As C1.Win.C1Chart.C1Chart, ByVal fBinSz As Single)
        Dim fDataMin As Single, iPts As Short
        Dim objSeries As ChartDataSeriesCollection
        Dim iLastPnt As Short

        objSeries = ctrLoadChart.ChartGroups(0).ChartData.SeriesList
        iPts = objSeries(0).PointData.Length

        'iLastPnt is the number of the last pt used. Report uses range vales (-1)
        If bResults = True Then
            iLastPnt = mlBinScroll
        Else
            iLastPnt = mlBinScroll + 1
        End If

        If iLastPnt < iPts Then
            ' Read before the increment, so fDataMin is point (new scroll) - 1, the same rule
            ' LoadMovePrev keeps.
            fDataMin = objSeries(0).X(mlBinScroll)
            If bResults Then SetReportBinSz()
            mlBinScroll = mlBinScroll + 1

            SetHistXAxis(fDataMin, ctrLoadChart, mlBinScroll)
            SetHistYAxis(ctrLoadChart, mfPlotCycle, mlBinScroll)
            gclsRainTab.SmallBins(fBinSz, ctrLoadChart)
            SetSmallCyclesLbl(bResults, mfPlotCycle)
            RainLabelFormat(ctrLoadChart)
        End If

        ' The box is refreshed even when no step was possible.
        txtRainYAxis.Text = CStr(ctrLoadChart.ChartArea.AxisY.Max)
    End Sub

    ''' <summary>
    ''' With the 3D chart showing, the same button resets the view. The CDbl assignment is the one
    ''' that stays, so a typed 12.5 gives a Y max of 12.5, and zero is accepted.
    ''' </summary>
    Private Sub cmdRainRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRainRefresh.Click

        'Hopefully this meets a user's need.  They can specify the Y axis
        'max, but only by wholenumbers, not up to 0 decimal places.

        If chrtFinal.Visible = True Then
            If IsNumeric(txtRainYAxis.Text) Then
                If CSng(txtRainYAxis.Text) < 0 Then
                    MessageBox.Show("Please enter a valid number for the Y axis scale.", "Charting Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    chrtFinal.ChartArea.AxisY.Max = CInt(txtRainYAxis.Text)
                End If
                chrtFinal.ChartArea.AxisY.Max = CDbl(txtRainYAxis.Text)
            Else
                MessageBox.Show("Please enter a valid number for the Y axis scale.", "Charting Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            gclsRainTab.Reset3DChrtView(chrtRainflow3D)
        End If
    End Sub

    ''' <summary>
    ''' Builds the frequency grid for the 3D chart. Rows come from mutMeanPts(2) onward and columns
    ''' from lMeanFreq(1) onward. The grid is (UBound(mutMeanPts) - 1) by UBound(lMeanFreq), and its
    ''' last column is not filled, so it stays 0. With bounds 6 and 5 the grid is 5 by 5, and only
    ''' columns 0 to 3 are filled.
    ''' </summary>
    Public Sub ChartRgMean3D(ByRef chrt3D As C1.Win.C1Chart3D.C1Chart3D)
        Dim ffreqval(,) As Single
        Dim i, j As Integer
        Dim tSpmFilePRange() As Single
        Dim fRowMinusMaxMean As Single, fColMinusMaxMean As Single 'Determines precision of 3D chrt

        tSpmFilePRange = gclsFtgTab.mfSpmFilePRange

        'Added lines 7/17/08 to set the minimum and maximum values on the 3D chart
        fRowMinusMaxMean = gclsFtgTab.mfMeanBins(2) - gclsFtgTab.mfMeanBins(1)
        ' Both steps come from the first two bins of each set, so the grid treats the bins as
        ' evenly spaced. Ranges 10, 20, 30 give a step of 10. At least three range values and two
        ' mean bins must exist.
        fColMinusMaxMean = tSpmFilePRange(2) - tSpmFilePRange(1)

        'Added lines 7/16/08 to plot all 2-D values on a grid using C1 examples. Sets increased levels.
        j = gclsRainTab.mutMeanPts(1).lMeanFreq.GetUpperBound(0)
        i = gclsRainTab.mutMeanPts.GetUpperBound(0) - 1
        ReDim ffreqval(i - 1, j - 1)

        For i = 0 To ffreqval.GetLength(0) - 1
            For j = 0 To ffreqval.GetLength(1) - 2
                ffreqval(i, j) = gclsRainTab.mutMeanPts(i + 2).lMeanFreq(j + 1)

            Next
        Next

        '7/16/08 Set data points using set grid
        setGrid = New C1.Win.C1Chart3D.Chart3DDataSetGrid(tSpmFilePRange(2), gclsFtgTab.mfMeanBins(1), fColMinusMaxMean, fRowMinusMaxMean, ffreqval)
        With chrt3D
            .ChartGroups(0).ChartData.Set = setGrid
            .ChartGroups(0).ChartType = C1.Win.C1Chart3D.Chart3DTypeEnum.Bar
            .ChartGroups(0).Contour.IsZoned = True
            .ChartGroups(0).Contour.IsContoured = True
            .ChartGroups.ContourStyles.ColorSet = C1.Win.C1Chart3D.ColorSetEnum.StdRainbow2
        End With
        Set3DXYAxisProps(chrt3D, fRowMinusMaxMean, fColMinusMaxMean)
        Set3DLegend(chrt3D)
    End Sub

    ''' <summary>
    ''' Labels are placed by hand at bin values. With more than 10 bins only every nth is labelled,
    ''' where n = Int(count / 10) + 1, so 25 bins give n = 3 and labels at bins 1, 4, 7 and so on.
    ''' Means of 10,000 or more use scientific notation; range labels start at index 2 and skip
    ''' values not above 0.
    ''' </summary>
    Private Sub Set3DXYAxisProps(ByRef chrt3D As C1.Win.C1Chart3D.C1Chart3D, ByVal fDeltaRow As Single, ByVal fDeltaCol As Single)
        Dim i, j, lpointincrement As Integer
        Dim tSpmFilePRange() As Single
        Dim numerator As Single
        Dim tCompareVal As Single
        Dim fLabel As String

        tSpmFilePRange = gclsFtgTab.mfSpmFilePRange
        With chrt3D
            .ChartArea.AxisX.Title = "Mean (" & gclsFtgTab.sSpmFileUnits & ")"
            .ChartArea.AxisX.AnnoMethod = C1.Win.C1Chart3D.AnnotationMethodEnum.ValueLabels

            'Added 7/17/08 to clear the list of previous axis labels.
            ' If for some reason the value labels collection is not null, this clears it.
            .ChartArea.AxisX.ValueLabels.Clear()
            j = gclsRainTab.mutMeanPts(1).lMeanFreq.GetUpperBound(0) - 1
            If j <= 10 Then
                lpointincrement = 1
            Else
                numerator = j / 10
                lpointincrement = Int(numerator) + 1
            End If
            For i = 1 To UBound(gclsFtgTab.mfMeanBins) Step lpointincrement
                'Added 7/17/08 to set value labels instead of depending on automatic annotations for the x-axis
                'so labels will not be cut off.  I had to limit the number of labels to display to 10 due to formatting issues.
                'This value can be changed in a later version but every 11th label is plotted on the x-axis.
                tCompareVal = gclsFtgTab.mfMeanBins(i)
                If tCompareVal < 10000 Then
                    fLabel = CStr(tCompareVal)
                Else
                    fLabel = tCompareVal.ToString("0.0E+00")
                End If
                .ChartArea.AxisX.ValueLabels.Add(tCompareVal, fLabel)
            Next
            .ChartArea.AxisY.Title = "Range (" & gclsFtgTab.sSpmFileUnits & ")"
            .ChartArea.AxisY.AnnoMethod = C1.Win.C1Chart3D.AnnotationMethodEnum.ValueLabels
            ' If for some reason the value labels collection is not null, this clears it.
            .ChartArea.AxisY.ValueLabels.Clear()
            i = gclsRainTab.mutMeanPts.GetUpperBound(0) - 1
            If i <= 10 Then
                lpointincrement = 1
            Else
                numerator = i / 10
                lpointincrement = Int(numerator) + 1

            End If
            For j = 2 To UBound(tSpmFilePRange) Step lpointincrement
                tCompareVal = tSpmFilePRange(j)
                fLabel = CStr(tSpmFilePRange(j))
                If CDbl(fLabel) > 0 Then
                    .ChartArea.AxisY.ValueLabels.Add(tCompareVal, fLabel)
                End If
            Next

        End With

    End Sub

    ''' <summary>
    ''' Sets the contour levels to whole multiples of the step that Set3DSize returns. The top level
    ''' is the smallest multiple strictly above the highest frequency. With a step of 50, a max of
    ''' 230 gives levels 50 to 250, and a max of 200 gives 4 + 1 = 5 levels, also ending at 250.
    ''' </summary>
    Private Sub Set3DLegend(ByRef objChrt As C1.Win.C1Chart3D.C1Chart3D)
        Dim i, j As Short
        Dim iMaxFreq(2) As Short 'i=beg, ii=end for plots
        Dim iDistinctValues As Integer
        Dim fMultiple As Single, fPreciseMultiple As Single

        With objChrt
            iMaxFreq(1) = .ChartGroups(0).Contour.NumLevels
            Dim lMaxFreq As Double = 0
            For i = 2 To gclsRainTab.mutMeanPts.GetUpperBound(0)
                For j = 1 To gclsRainTab.mutMeanPts(1).lMeanFreq.GetUpperBound(0)
                    If lMaxFreq < gclsRainTab.mutMeanPts(i).lMeanFreq(j) Then lMaxFreq = gclsRainTab.mutMeanPts(i).lMeanFreq(j)
                Next j
            Next i
            ' With Option Strict Off the one-character string is compared to 5 as a number, so
            ' only the leading digit counts. A max of 480 passes 1 and a max of 512 passes 0.
            If lMaxFreq.ToString.Substring(0, 1) >= 5 Then 'Moves the level increment to the next 100 if the first value in the frequency indicates that it is greater than 50.
                i = 0
            Else
                i = 1
            End If
            gclsRainTab.Set3DSize(lMaxFreq, iDistinctValues, i)
            ' A step of 0 from Set3DSize would divide by zero below, so 1 is used instead.
            If iDistinctValues = 0 Then
                iDistinctValues = 1
            End If
            fMultiple = Math.Round(lMaxFreq / iDistinctValues)
            fPreciseMultiple = fMultiple - lMaxFreq / iDistinctValues
            If fPreciseMultiple > 0 Then
                i = 0
            Else
                i = 1
            End If
            iMaxFreq(2) = CShort(lMaxFreq / iDistinctValues) + i
            .ChartGroups(0).Contour.AutoDistribution = True
            .ChartGroups(0).Contour.NumLevels = 0
            For j = 1 To iMaxFreq(2)
                .ChartGroups(0).Contour.Levels.Add(j * iDistinctValues)
            Next
        End With

    End Sub

    Private Sub chrtRainflow3D_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtRainflow3D.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            chrtRainflow3D.ShowProperties()
        End If
    End Sub

    Private Sub chrtFinal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtFinal.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            chrtFinal.ShowProperties()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
#End Region

#Region " FTG Routines "

    ''' <summary>
    ''' Reads the *.cgd file and draws depth vs time, or length vs time for flaw types 2 and 4. The
    ''' form closes when the read fails. The case combo is filled only during Form_Load, so a reload
    ''' from MultiStresses keeps the user's choice. Here combo index k maps to msCaseName(k), which
    ''' is 0-based.
    ''' </summary>
    Private Sub LoadFTG()
        miFracForm = 0  'Set form as BS7910 for charting purposes
        ReadCgdFile()
        If mbFRead Then
            Dim iChrtType As Short
            If gclsFracTab.iFlawType = 2 Or gclsFracTab.iFlawType = 4 Then
                iChrtType = 2
                cmdCharta.Visible = False
            Else
                iChrtType = 1
                cmdCharta.Visible = True
            End If
            ChartFatigue(iChrtType)

            If gclsFracTab.iFlawType = 2 Or gclsFracTab.iFlawType = 4 Then
                cmdChartc.Visible = False
            Else
                cmdChartc.Visible = True
            End If
        Else
            Me.Close()
        End If

        IsInvisibleLdCntrols(False)
        If gclsReportTab.mbMultiStress And mbFrmLoad Then
            lblMultiStress.Visible = True
            cboMultiStress.Visible = True
            cboMultiStress.Items.Clear()
            Dim lCnt As Integer
            For lCnt = 0 To gclsReportTab.msCaseName.GetUpperBound(0)
                cboMultiStress.Items.Add(gclsReportTab.msCaseName(lCnt))
            Next
            cboMultiStress.SelectedIndex = 0
            chrtFinal.Footer.Visible = True
            chrtFinal.Footer.Compass = CompassEnum.South
            chrtFinal.Footer.Text = "Case: " & gclsReportTab.msCaseName(0)

        End If
    End Sub

    ''' <summary>
    ''' True shows every load chart control; the other modules pass False.
    ''' </summary>
    Private Sub IsInvisibleLdCntrols(ByVal bVisible As Boolean)
        cboLoads.Visible = bVisible
        cmdMovePrev.Visible = bVisible
        cmdMoveNext.Visible = bVisible
        cmdRainRefresh.Visible = bVisible
        lblRainYAxis.Visible = bVisible
        txtRainYAxis.Visible = bVisible
    End Sub

    ''' <summary>
    ''' Reads a *.cgd file token by token with Input. It skips to the token starting with "case",
    ''' which gives the flaw type, then to "units", then to "chart title:" or "result:", then reads
    ''' one header token. After that come rows of depth, length, life and cycles. Rows fill from
    ''' index 1, mfCnt gets the row count, and mbFRead is set True only after the last row.
    ''' </summary>
    Private Sub ReadCgdFile()
        Dim iFNum As Short, lPt As Integer, vDummy As Object = Nothing
        Dim bSIF As Boolean, s As String

        Try
            ' The arrays are cut back to one element first so rows from an earlier file do not
            ' survive.
            RedimCGDVals(0)
            iFNum = CShort(FreeFile())
            If gclsReportTab.iModule = 3 Then 'FTG
                mbFracReadCgd = False
                FileOpen(iFNum, gclsReportTab.sRptCgdFile, OpenMode.Input)
            ElseIf gclsReportTab.iModule = 4 And gclsReportTab.miFrFile = 2 Then 'BS7910
                mbFracReadCgd = True
                FileOpen(iFNum, msFracCgdFile, OpenMode.Input)
            End If

            ' mbFracReadCgd is True only across the FileOpen above. The path message therefore
            ' appears only when opening the BS 7910 *.cgd file fails; later errors get the general
            ' message.
            mbFracReadCgd = False

            s = "nothing"
            ' Every token before the "case" line must be at least four characters long. A shorter
            ' one makes Substring throw, and the read ends in the Catch.
            Do Until s.ToLower.Substring(0, 4) = "case"
                Input(iFNum, vDummy)
                s = CStr(vDummy)
            Loop
            GetCGDFlawType(vDummy)


            s = CStr(vDummy)
            Do Until s.ToLower.Substring(0, 5) = "units"
                Input(iFNum, vDummy)
                s = CStr(vDummy)
            Loop

            msUnits = CStr(vDummy)
            ' When the token is not one of the three full units lines, the units come from the
            ' next token and one more token is consumed.
            If LCase(msUnits) <> "units = si" And LCase(msUnits) <> "units = metric" And LCase(msUnits) <> "units = imperial" Then
                Input(iFNum, msUnits)
                Input(iFNum, vDummy)
            End If

            ' Short unit names such as mpa or kpa also mark the report as SI.
            If LCase(msUnits) = "units = si" Or LCase(msUnits) = "units = metric" Or LCase(msUnits) = "mpa" Or LCase(msUnits) = "kpa" Or LCase(msUnits) = "n" Or LCase(msUnits) = "n-mm" Then
                mbRptSIUnits = True
            Else
                mbRptSIUnits = False
            End If

            Do Until LCase(Trim(CStr(vDummy))) = "chart title:" Or LCase(Trim(CStr(vDummy))) = "result:"
                Input(iFNum, vDummy)
            Loop

            If LCase(vDummy) = "chart title: " Then Input(iFNum, msCgdChartTitle) : Input(iFNum, vDummy)

            Input(iFNum, vDummy)
            s = CStr(vDummy)

            ' SIF rows carry two extra values, which are read and dropped.
            If s.ToUpper.Contains("SIF") Then
                bSIF = True
            Else
                bSIF = False

            End If

            Do Until EOF(iFNum)
                lPt += 1
                RedimCGDVals(lPt)
                If Not bSIF Then
                    Input(iFNum, s)
                    gclsFracTab.md_aDepthFrac(lPt) = CDbl(s)
                    Input(iFNum, s)
                    gclsFracTab.md_cLenFrac(lPt) = CDbl(s)
                    Input(iFNum, s)
                    gclsFracTab.mfLifeFrac(lPt) = CSng(s)
                    Input(iFNum, s)
                    gclsFracTab.mfNCycleFrac(lPt) = CSng(s)
                Else
                    Input(iFNum, s)
                    gclsFracTab.md_aDepthFrac(lPt) = CDbl(s)
                    Input(iFNum, s)
                    gclsFracTab.md_cLenFrac(lPt) = CDbl(s)
                    Input(iFNum, s)
                    gclsFracTab.mfLifeFrac(lPt) = CSng(s)
                    Input(iFNum, s)
                    gclsFracTab.mfNCycleFrac(lPt) = CSng(s)
                    Input(iFNum, vDummy)
                    Input(iFNum, vDummy)

                End If
            Loop

            SetCGDVals(lPt)
            gclsFracTab.mfCnt = lPt
            mbFRead = True
        Catch ex As Exception
            If mbFracReadCgd Then
                MessageBox.Show("The *.cgd file path is invalid for the selected file." & Chr(13) & "Open the *.fr2 file in NOTEPAD OR WordPad and insert a valid path.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                MessageBox.Show(ex.Message)
            End If

        Finally
            FileClose(iFNum)
        End Try

    End Sub

    Private Sub RedimCGDVals(ByVal lPt As Integer) 'Read BS 7910 values from *.cgd
        ReDim Preserve gclsFracTab.md_aDepthFrac(lPt)
        ReDim Preserve gclsFracTab.md_cLenFrac(lPt)
        ReDim Preserve gclsFracTab.mfLifeFrac(lPt)
        ReDim Preserve gclsFracTab.mfNCycleFrac(lPt)
    End Sub

    ''' <summary>
    ''' The checks run in order and the first match wins, so text holding both "surface" and
    ''' "through" gives type 1. Text matching none leaves iFlawType unchanged.
    ''' </summary>
    Private Sub GetCGDFlawType(ByRef vProps As Object)
        Dim s As String
        s = CStr(vProps)

        If s.ToLower.Contains("surface") Then
            gclsFracTab.iFlawType = 1
        ElseIf s.ToLower.Contains("through") Then
            gclsFracTab.iFlawType = 2
        ElseIf s.ToLower.Contains("embedded") Then
            gclsFracTab.iFlawType = 3
        ElseIf s.ToLower.Contains("edge") Then
            gclsFracTab.iFlawType = 4
        End If
    End Sub

    ''' <summary>
    ''' The file gives full lengths 2c, and 2a for embedded flaws. Halves are stored here and
    ''' ChartFatigue doubles them back for display, so a 2c of 50 is stored as 25 and drawn as 50.
    ''' Edge flaws are stored as read.
    ''' </summary>
    Private Sub SetCGDVals(ByVal lPts As Integer)
        Dim lCnt As Integer

        If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 2 Then 'Surface or T.W. ftg. has 2c output values
            For lCnt = 1 To lPts
                gclsFracTab.md_cLenFrac(lCnt) = gclsFracTab.md_cLenFrac(lCnt) / 2
            Next
        ElseIf gclsFracTab.iFlawType = 3 Then 'Embedded flaw, 2a, 2c
            For lCnt = 1 To lPts
                gclsFracTab.md_aDepthFrac(lCnt) = gclsFracTab.md_aDepthFrac(lCnt) / 2 'store only half values
                gclsFracTab.md_cLenFrac(lCnt) = gclsFracTab.md_cLenFrac(lCnt) / 2
            Next
        End If

        ' The copies start at index 1 like the source; index 0 keeps its default.
        If miFracForm = 5 Then 'if appk, store for charting if Ftg. radio btn. is clicked (use Fr chart).
            ReDim gclsFracTab.md_aDepth(UBound(gclsFracTab.md_aDepthFrac))
            ReDim gclsFracTab.md_cLength(UBound(gclsFracTab.md_aDepthFrac))
            ReDim gclsFracTab.mfLife(UBound(gclsFracTab.md_aDepthFrac))

            For lCnt = 1 To UBound(gclsFracTab.md_aDepthFrac)
                gclsFracTab.md_aDepth(lCnt) = gclsFracTab.md_aDepthFrac(lCnt)
                gclsFracTab.md_cLength(lCnt) = gclsFracTab.md_cLenFrac(lCnt)
                gclsFracTab.mfLife(lCnt) = gclsFracTab.mfLifeFrac(lCnt)
            Next

        End If

    End Sub

    ''' <summary>
    ''' Draws flaw size against life in years from the *.cgd arrays. The division by 365 matches the
    ''' year axis. iChrtType is ByRef and is forced to 2 for through-wall and edge flaws, so the
    ''' caller's variable changes too.
    ''' </summary>
    Public Sub ChartFatigue(ByRef iChrtType As Short)
        Dim i As Integer
        Dim lCnt As Integer
        Dim objSeries As ChartDataSeriesCollection
        Dim ptf() As PointF
        Dim fYaxisSize, fEvery As Single 'fEvery: value to make every 50th for large thru-wall ftg. data sets or every nth value in data
        Dim fLifeCGD() As Single
        Dim fFlawCGD() As Single
        Dim iSeriesIndex As Short
        Dim lCntFt, lPtsFt As Integer '

        If gclsFracTab.iFlawType = 2 Or gclsFtgTab.iFlawType = 4 Then
            iChrtType = 2
        End If
        chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
        chrtFinal.Header.Visible = True
        chrtFinal.Header.Text = "Fatigue Flaw Growth"
        chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot
        chrtFinal.ChartGroups(0).Stacked = True
        chrtFinal.ChartGroups(0).ChartData.SeriesList(0).SymbolStyle.Shape = SymbolShapeEnum.None
        SetChrtCGDYaxisTitle(iChrtType)

        lCntFt = CInt(gclsFracTab.mfCnt)
        ' With fewer than 2 rows, 2 is used so that the index mfCnt - 2 used below never drops
        ' under 0.
        If gclsFracTab.mfCnt < 2 Then lCntFt = 2

        'set x-axis and y-axis values
        SetChrtCGDXaxisLimits(lCntFt)
        SetChrtCGDYaxisLimits(iChrtType, lCntFt)


        ' Above 201 rows only about 200 points are drawn. With 402 rows fEvery is 2 and every
        ' second row is taken.
        If lCntFt >= 202 Then
            fEvery = CSng((lCntFt - 2) / 200)  'limit to approximatly 200 pnts
            lPtsFt = 200
        ElseIf lCntFt > 2 Then
            lPtsFt = lCntFt - 2
        Else
            lPtsFt = lCntFt - 1 'when gclsFracTab.mfCnt = 2
        End If

        ' Slot lPtsFt holds the end point, row lCntFt - 2. SetChrtCGDXaxisLimits and
        ' SetChrtCGDYaxisLimits also use that row as the last value.
        ReDim fLifeCGD(lPtsFt), fFlawCGD(lPtsFt)

        'Set y-axis and x-axis vales.  Life(years)
        For lCnt = 0 To lPtsFt - 1
            If lCntFt >= 202 Then
                i = CInt(Math.Round(lCnt * fEvery))
            Else
                i = lCnt
            End If

            fLifeCGD(lCnt) = gclsFracTab.mfLifeFrac(i + 1) / 365

            If iChrtType = 1 And gclsFracTab.iFlawType <> 3 Then  'flaw depth
                fFlawCGD(lCnt) = CSng(gclsFracTab.md_aDepthFrac(i + 1)) 'half values stored in Sub ReadCgdFile
            ElseIf iChrtType = 1 And gclsFracTab.iFlawType = 3 Then  'embed flaw depth
                fFlawCGD(lCnt) = 2 * gclsFracTab.md_aDepthFrac(i + 1)
            ElseIf iChrtType = 2 And gclsFracTab.iFlawType <> 4 Then  'flaw length
                fFlawCGD(lCnt) = 2 * gclsFracTab.md_cLenFrac(i + 1)
            Else
                fFlawCGD(lCnt) = CSng(gclsFracTab.md_cLenFrac(i + 1))  'half length for edge flaw
            End If
        Next
        fLifeCGD(lPtsFt) = gclsFracTab.mfLifeFrac(lCntFt - 2) / 365
        If iChrtType = 1 And gclsFracTab.iFlawType <> 3 Then  'flaw depth
            fFlawCGD(lPtsFt) = CSng(gclsFracTab.md_aDepthFrac(lCntFt - 2)) 'half values stored in Sub ReadCgdFile
        ElseIf iChrtType = 1 And gclsFracTab.iFlawType = 3 Then  'embed flaw depth
            fFlawCGD(lPtsFt) = 2 * gclsFracTab.md_aDepthFrac(lCntFt - 2)
        ElseIf iChrtType = 2 And gclsFracTab.iFlawType <> 4 Then  'flaw length
            fFlawCGD(lPtsFt) = 2 * gclsFracTab.md_cLenFrac(lCntFt - 2)
        Else
            fFlawCGD(lPtsFt) = CSng(gclsFracTab.md_cLenFrac(lCntFt - 2))  'half length for edge flaw
        End If

        objSeries = chrtFinal.ChartGroups(0).ChartData.SeriesList
        iSeriesIndex = objSeries.Count
        'Clear all data values from series 2-6 leaving origin 1st pnt.
        While iSeriesIndex > 1
            objSeries.RemoveAt(objSeries.Count - 1)
            iSeriesIndex = objSeries.Count
        End While

        ' The plotted points are slots 1 to lPtsFt; slot 0 is filled but not drawn. With 10 rows
        ' the chart shows rows 2 to 8, with row 8 again as the end point.
        ReDim ptf(lPtsFt - 1)
        'dimension pnt array and set its values
        ptf(0).X = 0
        ptf(0).Y = 0 'set origin, ptf index=1 starting pnt
        For i = 0 To lPtsFt - 1
            ptf(i).X = fLifeCGD(i + 1) 'index =1 represents 1st pnt
            ptf(i).Y = fFlawCGD(i + 1)
        Next

        objSeries(0).PointData.CopyDataIn(ptf)
        chrtFinal.ChartGroups(0).ChartData.SeriesList.Item(0).LineStyle.Color = System.Drawing.Color.Purple

        If iChrtType = 2 Then
            chrtFinal.ChartArea.AxisY.AutoMax = True
            chrtFinal.ChartArea.AxisX.AutoMin = True
        End If
        With chrtFinal.ChartArea.AxisY
            fYaxisSize = CSng(.Max - .Min)
            .AnnoFormat = FormatEnum.NumericGeneral
            If fYaxisSize < 1 Then
                .AnnoFormatString = "#,###.0000"
            ElseIf fYaxisSize < 2 Then
                .AnnoFormatString = "#,###.00"
            ElseIf fYaxisSize < 10 Then
                .AnnoFormatString = "#,###.0"
            Else
                .AnnoFormatString = "#,###"
            End If
        End With
    End Sub

    ''' <summary>
    ''' The X max is the last plotted life in years, rounded, plus one year. 4,200 days is 11.5
    ''' years, which rounds half to even to 12, so the axis ends at 13.
    ''' </summary>
    Private Sub SetChrtCGDXaxisLimits(ByVal lPoints As Integer)
        With chrtFinal.ChartArea.AxisX
            .Max = Math.Round(gclsFracTab.mfLifeFrac(lPoints - 2) / 365) + 1
            .AnnoFormat = FormatEnum.NumericGeneral
            If .Max > 10 Then
                .AnnoFormatString = "#,###"
            Else
                .AnnoFormatString = "#,###.0"
            End If
        End With
    End Sub

    ''' <summary>
    ''' The Y limits come from row 1 and row lPoints - 2, the first and last plotted values.
    ''' Embedded depths and non-edge lengths are doubled to match the plotted full sizes.
    ''' </summary>
    Private Sub SetChrtCGDYaxisLimits(ByVal iChrtType As Short, ByVal lPoints As Integer)
        Dim fYmin As Double, fYmax As Double
        Dim lRound As Integer, lRoundMin As Integer, lRoundMax As Integer
        Dim sFmtYmax As String, sFmtYmin As String, sFmtYMax2 As String
        With chrtFinal.ChartArea.AxisY
            If iChrtType = 1 Then
                If gclsFracTab.iFlawType <> 3 Then
                    fYmin = gclsFracTab.md_aDepthFrac(1) 'first value in index
                Else
                    fYmin = 2 * gclsFracTab.md_aDepthFrac(1) 'first value in index
                End If
                If gclsFracTab.iFlawType <> 3 Then
                    fYmax = gclsFracTab.md_aDepthFrac(lPoints - 2)
                Else
                    fYmax = 2 * gclsFracTab.md_aDepthFrac(lPoints - 2)
                End If

                If gclsFracTab.iFRACUnits = 0 Then 'Round to one decimal space for si
                    sFmtYmax = "#,##0.0"
                    sFmtYmin = "#,##0.00"
                    lRoundMin = 1
                    lRoundMax = 2
                Else
                    sFmtYmax = "#,##0.000"
                    sFmtYmin = "#,##0.000"
                    lRoundMin = 3
                    lRoundMax = 3
                End If

                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = sFmtYmax
                ' Rounding can land just under the last value: 3.454 becomes 3.45 with two digits.
                .Max = Math.Round(fYmax, lRoundMax) 'rounds the max
                ' The minimum is fixed only when rounding lands below the first value (1.234
                ' becomes 1.23). Otherwise (1.237 becomes 1.24) the chart picks the minimum
                ' itself.
                If Math.Round(fYmin, lRoundMax) < fYmin Then
                    .Min = Math.Round(fYmin, lRoundMax)  'rounds the min
                Else
                    .AutoMin = True
                End If
            ElseIf iChrtType = 2 Then
                If gclsFracTab.iFlawType <> 4 Then
                    fYmin = 2 * gclsFracTab.md_cLenFrac(1)
                Else
                    fYmin = gclsFracTab.md_cLenFrac(1)
                End If

                If gclsFracTab.iFlawType <> 4 Then
                    fYmax = 2 * gclsFracTab.md_cLenFrac(lPoints - 2)
                Else
                    fYmax = gclsFracTab.md_cLenFrac(lPoints - 2)
                End If
                If gclsFracTab.iFRACUnits = 0 Then 'Round to one decimal space for si
                    sFmtYmax = "#,##0.0"
                    sFmtYMax2 = "#,##0"
                    sFmtYmin = "#,##0.00"
                    lRoundMin = 1
                    lRound = 0
                    lRoundMax = 2
                Else
                    sFmtYmax = "#,##0.000"
                    sFmtYMax2 = "#,##0.000"
                    sFmtYmin = "#,##0.000"
                    lRoundMin = 3
                    lRound = 3
                    lRoundMax = 3
                End If
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = sFmtYmax

                ' For SI lengths the max rounds to a whole number, so 57.6 becomes 58, while the
                ' min keeps two decimals.
                .Max = Math.Round(fYmax, lRound) 'rounds the max
                .Min = Math.Round(fYmin, lRoundMax) 'rounds the min
            End If
        End With
    End Sub

    ''' <summary>
    ''' A depth chart for flaw types 2 and 4 gets the units alone, with no flaw name in front.
    ''' </summary>
    Private Sub SetChrtCGDYaxisTitle(ByVal iChrtType As Short)
        Dim s As String = ""
        Dim sUnits As String

        If gclsFracTab.iFRACUnits = 0 Then sUnits = "[mm]" Else sUnits = "[in]"
        If iChrtType = 1 Then 'flaw depth
            If gclsFracTab.iFlawType = 1 Then
                s = "Flaw Depth, a "
            ElseIf gclsFracTab.iFlawType = 3 Then
                s = "Flaw Depth, 2a "
            End If
            s &= sUnits
            chrtFinal.ChartArea.AxisY.Text = s
        Else                'flaw length 
            If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
                s = "Flaw Length, 2c "
            ElseIf gclsFracTab.iFlawType = 2 Then
                s = "Flaw Length, 2a "
            Else
                s = "Flaw Length, a "
            End If
            s &= sUnits
            chrtFinal.ChartArea.AxisY.Text = s
        End If
        chrtFinal.ChartArea.AxisX.Text = "Fatigue Life [yrs]"
    End Sub

#End Region

#Region " FRAC Routines "
    ''' <summary>
    ''' The file is parsed by OLDReadFrFile when SelectFRRoutine returns True; otherwise
    ''' SetFrVals314 takes values already held in gclsFracTab. mbFRead is set True first so the
    ''' readers run.
    ''' </summary>
    Private Sub LoadFRAC()

        chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot
        chrtFinal.ChartGroups(0).Stacked = True
        chrtFinal.ChartGroups(1).Use3D = False

        If miFracForm <> 5 Then  'Orig BS7910
            mbFRead = True
            If gclsReportTab.SelectFRRoutine(gclsReportTab.sRptFrFile) Then 'New Fr file is being used.
                If mbFRead Then OLDReadFrFile()
            Else                                'Old Fr file is being used.
                If mbFRead Then SetFrVals314() 'was FrOldFile
            End If

        ElseIf miFracForm = 5 Then 'New File Format for multiple routines
            With gclsReportTab
                If .miFrFile = 1 Or .miFrFile = 2 Then
                    miMultiCase = CShort(gclsFracTab.mdAppK_GeoLimit.GetUpperBound(0))
                    If .miFrFile = 2 Then msFracCgdFile = gclsReportTab.sRptCgdFile
                End If
                mbFRead = True
            End With
        End If

        ' Form 2 is only known after the readers set miFracForm, so this test must follow them.
        If miFracForm <> 2 Then

            If miFracForm = 5 And (gclsReportTab.miFrFile = 1 Or gclsReportTab.miFrFile = 2) And miMultiCase > 1 Then
                msStressNames = gclsFracTab.msCaseName
                PopulateCombo()
            ElseIf gclsReportTab.miFrFile = 2 And miMultiCase > 1 Then
                PopulateCombo()
            End If

            ' For FR2 results the linked *.cgd file supplies the growth history. mbFRead is reset
            ' so that only a successful read lets the chart below draw.
            If mbFRead And gclsReportTab.miFrFile = 2 And msFracCgdFile <> "" Then 'Read CGD file for 2c to plot flaw length. miFrFile=2 OLD. miFrFile=1 and miFrFile=3 NEW
                mbFRead = False
                ReadCgdFile()
            End If
            If mbFRead Then
                Dim fAppKcLen As Single
                If miFracForm <> 5 Then
                    GraphFrChart(1)
                Else
                    With gclsReportTab
                        If .miFrFile = 1 Then
                            With gclsFracTab
                                fAppKcLen = .mf_cLenFrac(1)

                                SetAppKVarsSingle(.iFRACUnits, .mdAppK_GeoLimit,
                                                   .mdAppK_L1max, .mdAppK_L2Max, fAppKcLen)
                            End With
                            ChartAppKSingle(chrtFinal, 1)
                        ElseIf .miFrFile = 2 Then
                            With gclsFracTab
                                SetAppKVarsFtg(.md_aDepth, .iFRACUnits, .iFlawType, .mfLife, .md_cLength,
                                               gclsReportTab.iModule, .msFracStatus, .mfCnt, .mbAppK_BritFracPass,
                                               .mbAppK_PlasticColPass, .ml_FracFail, .fWallThickForm, .mf_DelrRes)
                            End With
                            ChartAppKFatigue(chrtFinal, 1)
                            cmdCharta.Visible = True
                            cmdChartc.Visible = True
                            cmdFracChrtFAD.Visible = True
                            cmdFracChrtFAD.Text = "Annex K"
                        Else

                            With gclsFracTab
                                SetAppKVarsCrit(.mf_atFracRes, .mf_LrRes,
                                                .mdAppK_GeoLimit, .iFRACUnits, .iFlawType, 5S, .mf_DelrRes)
                            End With
                            ChartCriticalAppK(chrtFinal)
                            cmdCharta.Visible = False
                            cmdChartc.Visible = False
                            cmdFracChrtFAD.Visible = False
                            chrtFinal.ChartGroups(0).Stacked = False
                        End If

                    End With
                End If
            End If
            ' Selecting here reaches MultiStresses, which draws nothing while mbFrmLoad is True.
            If gclsReportTab.miFrFile = 2 And miMultiCase > 1 Then
                cboMultiStress.SelectedIndex = 0
            End If
        Else 'NG18
            ChartNG18(1)
        End If

    End Sub

    ''' <summary>
    ''' Draws by FR file kind: 1 a single flaw, 2 growth from the linked *.cgd file, 3 the critical
    ''' values.
    ''' </summary>
    Private Sub ChartNG18(ByRef iChart As Integer)
        '1/03/08 added this procedure to chart NG18.
        Dim i As Integer

        If gclsReportTab.miFrFile = 1 And mbFRead Then
            mlCnt = 1

            'Used gclsFracTab.md_aDepth and cLength in mathcad NG18 worksheet (distinct dbl vars)
            With gclsFracTab
                ' The arrays are created when missing so that index 1 can take the single flaw
                ' values.
                If .md_aDepthFrac Is Nothing Then ReDim .md_aDepthFrac(1)
                If .md_cLenFrac Is Nothing Then ReDim .md_cLenFrac(1)
                .md_aDepthFrac(1) = .mf_aDepthFrac(1)
                .md_cLenFrac(1) = .mf_cLenFrac(1)
                SetChartSingleVars(.fWallThickForm, .fPipeDForm, .iFRACUnits, .mfNG182c, .mfCnt, .md_aDepthFrac, .md_cLenFrac)
            End With
            PlotSingleFracNG18(chrtFinal)

        ElseIf gclsReportTab.miFrFile = 2 And mbFRead And msFracCgdFile <> "" Then 'Read CGD file for 2c to plot flaw length
            ReadCgdFile()

            If mbFRead Then
                With gclsFracTab
                    ' The Single copies keep every index of the Double arrays, including 0.
                    ReDim .mf_aDepthFrac(.md_aDepthFrac.GetUpperBound(0))
                    ReDim .mf_cLenFrac(.md_cLenFrac.GetUpperBound(0))

                    For i = 0 To .md_aDepthFrac.GetUpperBound(0)
                        .mf_aDepthFrac(i) = CSng(.md_aDepthFrac(i))
                        .mf_cLenFrac(i) = CSng(.md_cLenFrac(i))
                    Next

                    SetChartFtgVars(.mfLifeFrac, .iUnitsFrac, .iFlawType, .mf_aDepthFrac, .mf_cLenFrac, .mfCnt)
                    PlotFatFracNG18(chrtFinal, iChart)
                End With
            End If
            cmdCharta.Visible = True
            cmdChartc.Visible = True
            cmdFracChrtFAD.Visible = True
            cmdFracChrtFAD.Text = "Length vs Depth Ratio"

        ElseIf gclsReportTab.miFrFile = 3 And mbFRead Then
            With gclsFracTab
                SetChartCritVars(.fPipeDForm, .iFRACUnits, .mfNG18FailPCrit, .mfNG18DependFail)
            End With
            PlotCriticalFracNG18(chrtFinal)
        End If
        chrtFinal.ChartGroups(0).Stacked = False
    End Sub

#Region "Read frac file as OLD style if SCC to change to NEW file, added 11/5/2008 do that we can modify then"

    ''' <summary>
    ''' Each Get routine consumes tokens from the current file position. The calls therefore follow
    ''' the file's section order and cannot be reordered or skipped. Any exception shows one message
    ''' and sets mbFRead False.
    ''' </summary>
    Private Sub OLDReadFrFile()
        Dim iFNumFr As Short, vDummy As Object = Nothing
        Dim iFileLoc As Short
        Dim sStressStrainFile As String

        sStressStrainFile = ""
        Try
            RedimFracVars()
            iFNumFr = CShort(FreeFile())
            FileOpen(iFNumFr, gclsReportTab.sRptFrFile, OpenMode.Input) 'store fac file # for reading at current pos.
            ' Sets miFracForm, which decides which of the sections below are read.
            GetFracFormulation(iFNumFr)

            GetFracLocation(iFNumFr, iFileLoc)

            GetFracUnits(iFNumFr)

            If miFracForm = 2 Then GetFracNG18Geo(iFNumFr)

            If gclsReportTab.miFrFile = 1 And gclsReportTab.miFracForm = 2 Then
                GetFracNG18FR1(iFNumFr, vDummy)
            End If

            If gclsReportTab.miFrFile = 2 Then GetFracCGDFile(iFNumFr, vDummy)

            GetFracMtls(iFNumFr, vDummy, iFileLoc)

            If miFracForm = 1 Then GetFracBS79102BStrainFile(iFNumFr, sStressStrainFile)

            If miFracForm < 2 Then
                ReadFrBS7910File(vDummy, iFNumFr)
            Else
                ReadFrNG18File(vDummy, iFNumFr)
            End If

            mbFRead = True

        Catch ex As Exception
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            mbFRead = False
        Finally
            FileClose(iFNumFr)
        End Try

    End Sub

    Private Sub RedimFracVars() 'redim frac file vars
        ReDim msStressNames(0)
        ReDim gclsFracTab.mf_aDepthFrac(0)
        ReDim gclsFracTab.mf_cLenFrac(0)
        ReDim mfLr(0)
        ReDim mfDelr(0)
        ReDim mfFailureLine(0)
    End Sub

    ''' <summary>
    ''' A first token containing "flaw" is a label, and the formulation is the next token. Level 2A
    ''' text (or plain bs7910) gives 0, Level 2B gives 1, and anything else gives 2.
    ''' </summary>
    Private Sub GetFracFormulation(ByVal iFNum As Short)
        Dim s As String, vDummy As Object = Nothing
        Input(iFNum, vDummy)      'Get line of mdat
        s = CStr(vDummy)
        If s.ToLower.Contains("flaw") Then
            Input(iFNum, vDummy)
        End If
        If VB.LCase(vDummy) = "bs7910" Or VB.LCase(vDummy) = "bs7910 level 2a" Or VB.LCase(vDummy) = "bs7910 level 2b" Or VB.LCase(vDummy) = "bs 7910 level 2a" Or VB.LCase(vDummy) = "bs 7910 level 2b" Then
            If VB.LCase(vDummy) = "bs7910" Or VB.LCase(vDummy) = "bs7910 level 2a" Or VB.LCase(vDummy) = "bs 7910 level 2a" Then
                miFracForm = 0
            Else
                miFracForm = 1
            End If
        Else : miFracForm = 2
        End If
    End Sub

    ''' <summary>
    ''' The fifth token is the flaw location. Anything but base metal or an unspecified location
    ''' makes GetFracMtls skip four more tokens.
    ''' </summary>
    Private Sub GetFracLocation(ByVal iFNum As Short, ByRef iFracLoc As Short)
        Dim vDummy As Object = Nothing

        Input(iFNum, vDummy)       'These lines are not needed if the formulation is bs7910. Only for NG-18 equations
        Input(iFNum, vDummy)
        Input(iFNum, vDummy)
        Input(iFNum, vDummy)
        Input(iFNum, vDummy)
        'Set the flag for the presence of multiple materials, the flaw location -SCC
        If VB.LCase(vDummy) = "base metal" Or VB.LCase(vDummy) = "location unspecified" Then
            iFracLoc = 1
        Else : iFracLoc = 2
        End If
    End Sub

    ''' <summary>
    ''' msUnits is normalised to "SI" or "Imperial"; anything that is not an SI or metric units line
    ''' counts as imperial.
    ''' </summary>
    Private Sub GetFracUnits(ByVal iFNum As Short)
        Input(iFNum, msUnits) 'Get line of mdat
        If Not msUnits.ToLower.Contains("units") Then
            Input(iFNum, msUnits)
        End If
        If VB.LCase(msUnits) = "units = si" Or VB.LCase(msUnits) = "units = metric" Then
            msUnits = "SI" : mbRptSIUnits = True
        Else : msUnits = "Imperial" : mbRptSIUnits = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the diameter, then the wall thickness. A units token in front means two more tokens
    ''' are read to reach the diameter line.
    ''' </summary>
    Private Sub GetFracNG18Geo(ByVal iFNum As Short)
        Dim vDummy As Object = Nothing
        Dim s As String
        Dim iIndex, iLen As Integer

        Input(iFNum, vDummy)
        If LCase(vDummy) = "mpa" Or LCase(vDummy) = "kpa" Or LCase(vDummy) = "n" Or LCase(vDummy) = "n-mm" Or LCase(vDummy) = "psi" Or LCase(vDummy) = "lbf" Or LCase(vDummy) = "lbf-in" Then
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
        Else
            Input(iFNum, vDummy)
        End If
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        s = CStr(vDummy)        'Get just the number after the '=' char.
        ' Substring(iIndex) keeps the text after "=", iIndex being its 1-based position:
        ' "Pipe Diameter = 914.4" keeps " 914.4".
        vDummy = s.Trim.Substring(iIndex)
        mfPipeD = CSng(vDummy)
        Input(iFNum, vDummy)
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        s = CStr(vDummy)        'Get just the number after the '=' char.
        vDummy = s.Trim.Substring(iIndex)
        mfWallT = CSng(vDummy)
    End Sub

    ''' <summary>
    ''' Reads depth and length for a single flaw into index 1 of the Frac arrays, then drops the
    ''' next token.
    ''' </summary>
    Private Sub GetFracNG18FR1(ByVal iFNum As Short, ByRef vDummy As Object)
        Dim sDummy As String
        Dim iIndex, iLen As Integer

        Input(iFNum, vDummy) 'get line for fr1 which determines the multiple routine to read
        ReDim gclsFracTab.mf_aDepthFrac(1)
        ReDim gclsFracTab.mf_cLenFrac(1)
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        sDummy = CStr(vDummy)
        vDummy = sDummy.Trim.Substring(iIndex) 'Get just the number after the '=' char.
        gclsFracTab.mf_aDepthFrac(1) = CSng(vDummy)
        Input(iFNum, vDummy)
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        sDummy = CStr(vDummy)
        vDummy = sDummy.Trim.Substring(iIndex) 'Get just the number after the '=' char.
        gclsFracTab.mf_cLenFrac(1) = CSng(vDummy)
        Input(iFNum, vDummy)
    End Sub

    ''' <summary>
    ''' The token after the "*.cgd file - " title is the *.cgd path that ReadCgdFile uses later.
    ''' Reaching the end of the file without the title makes Input throw.
    ''' </summary>
    Private Sub GetFracCGDFile(ByVal iFNum As Short, ByRef vDummy As Object)

        Do Until LCase(vDummy) = "*.cgd file - "  'This line is the title for reading the file location
            Input(iFNum, vDummy)
        Loop
        Input(iFNum, msFracCgdFile)
    End Sub

    ''' <summary>
    ''' Skips to the "base metal material =" line, then reads yield and ultimate tensile strength as
    ''' the text after "=" on the next two tokens, in that order. GetFADPts divides by the yield
    ''' value.
    ''' </summary>
    Private Sub GetFracMtls(ByVal iFNum As Short, ByRef vDummy As Object, ByVal iFracLoc As Short)
        Dim s, sDummy As String
        Dim iIndex, iLen As Integer
        Dim vDummy2 As Object

        Input(iFNum, vDummy)                        'Print the material 1 information used in the analysis
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        s = CStr(vDummy)
        vDummy2 = s.Trim.Substring(iIndex)
        vDummy = s.Trim.Substring(iLen - iIndex)

        Do Until LCase(vDummy2) = "base metal material ="
            Input(iFNum, vDummy)
            iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
            iLen = Len(vDummy)
            s = CStr(vDummy)
            vDummy2 = s.Trim.Substring(0, iIndex)
            vDummy = s.Trim.Substring(iLen - iIndex)
        Loop

        Input(iFNum, vDummy)               'Line for base metal name
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        sDummy = CStr(vDummy)
        mfYS = CSng(sDummy.Trim.Substring(iIndex, iLen - iIndex))

        Input(iFNum, vDummy)
        iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
        iLen = Len(vDummy)
        sDummy = CStr(vDummy)
        mfUTS = CSng(sDummy.Trim.Substring(iIndex, iLen - iIndex))
        Input(iFNum, vDummy) 'double space here

        If iFracLoc > 1 Then                        'Format the weld mtl print if present
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
        End If
    End Sub

    Private Sub GetFracBS79102BStrainFile(ByVal iFNum As Short, ByRef sStressStrainFile As String)

        Dim vDummy As Object = Nothing

        Input(iFNum, vDummy)     'get line sStress-strain binary data-FRFile(4 lines of mat data)
        Input(iFNum, sStressStrainFile) 'sStress-strain binary file name
    End Sub

    ''' <summary>
    ''' For FR1 and FR2 files, tokens up to "case name" are skipped, comparing only the text before
    ''' the first comma. Each case is then a name and ten numbers. A non-numeric value stops
    ''' reading, but the arrays were already grown for that case, so miMultiCase counts it. FR3
    ''' files hold a grid of 5 rows by 9 columns for surface and embedded flaws, otherwise 1 by 10,
    ''' with three values per cell.
    ''' </summary>
    Private Sub ReadFrBS7910File(ByRef vDummy As Object, ByRef iFNum As Short)
        Dim fAtref(,) As Single, lCRow As Short, lCCol As Short
        Dim fDelr(), fCrLn(), iBSFlaw() As Single
        Dim fCaseVals() As Single
        Dim lCaseNum As Integer, sDummy As String = "", iCommaLoc, iLen As Integer
        Dim lCol As Integer, iConversion As Short
        ReDim fCaseVals(2)

        If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
            lCRow = 5S : lCCol = 9S
        Else
            lCRow = 1S : lCCol = 10S
        End If

        ReDim fAtref(lCRow, lCCol), mfcLen(lCRow, lCCol), mf_atFrac(lCRow, lCCol)

        If gclsReportTab.miFrFile = 1 Or gclsReportTab.miFrFile = 2 Then 'READS *.FR2 file
            Do Until LCase(Trim(sDummy)) = "case name"
                Input(iFNum, vDummy) 'Get line of mdat
                iCommaLoc = InStr(1, vDummy, ",", CompareMethod.Text) 'gets location of first comma for BSFile (first string in row)
                iLen = Len(vDummy)
                If iCommaLoc > 1 Then
                    sDummy = CStr(vDummy)
                    vDummy = sDummy.Trim.Substring(0, iCommaLoc - 1)
                    sDummy = CStr(vDummy)
                End If
            Loop
            If LCase(Trim(sDummy)) <> "case name" Then
                Input(iFNum, msFrChrtTitle) 'Second line for FR2 files is chart title
                Input(iFNum, vDummy)
            End If


            Do Until EOF(iFNum)
                lCaseNum += 1
                'Redim incase the case values exceed 40 (excel)

                ReDim Preserve msStressNames(lCaseNum)
                ReDim Preserve gclsFracTab.mf_aDepthFrac(lCaseNum)
                ReDim Preserve gclsFracTab.mf_cLenFrac(lCaseNum)
                ReDim Preserve mfLr(lCaseNum)
                ReDim Preserve mfDelr(lCaseNum)
                ReDim Preserve fCrLn(lCaseNum)
                ReDim Preserve mfFailureLine(lCaseNum)
                ReDim Preserve iBSFlaw(lCaseNum)
                ReDim Preserve fDelr(lCaseNum)

                Input(iFNum, msStressNames(lCaseNum)) 'Line is case name, not load for fr2 files
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    gclsFracTab.mf_aDepthFrac(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    gclsFracTab.mf_cLenFrac(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    fCaseVals(1) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    fCaseVals(2) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy) 'Line is Lr for fr2 
                If IsNumeric(vDummy) Then
                    mfLr(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy) 'Line is Delr for fr2 
                If IsNumeric(vDummy) Then
                    mfDelr(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    fCrLn(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    mfFailureLine(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    iBSFlaw(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
                Input(iFNum, vDummy)
                If IsNumeric(vDummy) Then
                    fDelr(lCaseNum) = CSng(vDummy)
                Else : Exit Do
                End If 'check to see if line is a num or not
            Loop

            miMultiCase = CShort(gclsFracTab.mf_cLenFrac.GetUpperBound(0))

        ElseIf gclsReportTab.miFrFile = 3 Then 'READS A *.FR3 FILE NOT *.FR2 FILE.
            Do While LCase(vDummy) <> "chart title: " And LCase(vDummy) <> "a, 2c, a/t" 'This command line is what chart title is formatted to so it can be applied to any chart on final results
                Input(iFNum, vDummy)
            Loop

            If LCase(vDummy) = "chart title: " Then
                Input(iFNum, msFrChrtTitle)
                Do While LCase(vDummy) <> "a, 2c, a/t" And LCase(vDummy) <> "t, 2a, fraction of applied stress" And LCase(vDummy) <> "t, a, fraction of applied stress" 'Command lines for SCC depth v.s. time
                    Input(iFNum, vDummy) '6/04 var(fractionofappliedstress)
                Loop
            End If

            'Setup value prints for internal and external flaw columns, prints are reversed multiple by 2
            If gclsFracTab.iFlawType <> 4 Then
                iConversion = 2S
            Else : iConversion = 1S
            End If

            ' Lengths are halved except for edge flaws, the same rule SetCGDVals keeps for *.cgd
            ' data.
            For lCaseNum = 1 To lCRow
                If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
                    Input(iFNum, vDummy) 'Get 'materials' line if the imported data is for surface cracks
                End If
                For lCol = 1 To lCCol
                    'Printing the flaw depth and length vs. the time (yrs) and load from th SCC
                    Input(iFNum, fAtref(lCaseNum, lCol))
                    Input(iFNum, mfcLen(lCaseNum, lCol))
                    Input(iFNum, mf_atFrac(lCaseNum, lCol))
                    mfcLen(lCaseNum, lCol) = mfcLen(lCaseNum, lCol) / iConversion
                Next lCol
            Next lCaseNum
        End If
    End Sub

    ''' <summary>
    ''' For FR1 and FR2 files: five header tokens and an optional title come first. FR2 files then
    ''' add a marks line with the first 2c, a pressure and mlCnt. Nine 2c values follow, each after
    ''' a blank token. For FR3 files: the dependent pressure line comes first, then a line whose
    ''' text after "than" supplies mfDependPress from its last three characters only, then 12
    ''' columns of 10 values.
    ''' </summary>
    Private Sub ReadFrNG18File(ByRef vDummy As Object, ByRef iFNum As Short)
        Dim iIndex As Integer, iLen As Integer, sDummy As String, i As Integer
        Dim iRow As Integer
        Dim fNG182cLen(), fNG18Press() As Single
        Dim fDependPress As Single
        ReDim mfNG18Press(12, 12)

        If gclsReportTab.miFrFile = 1 Or gclsReportTab.miFrFile = 2 Then
            Input(iFNum, vDummy) 'Reads chart output information for FR1 files only
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
            Input(iFNum, vDummy)
            If LCase(vDummy) = "chart title: " Then Input(iFNum, msFrChrtTitle) : Input(iFNum, vDummy)
            If gclsReportTab.miFrFile = 2 Then 'Reads marks line for FR1 file and padds sizes.
                ReDim fNG182cLen(1), fNG18Press(1)
                Input(iFNum, fNG182cLen(1)) : Input(iFNum, fNG18Press(1))
                Input(iFNum, vDummy) : Input(iFNum, vDummy) : Input(iFNum, mlCnt) : Input(iFNum, vDummy)
            End If

            For i = 1 To 9 'for both fr1 and fr2
                ReDim Preserve mfNG182cLen(i) 'Preserve array memory while reading pnts
                Input(iFNum, vDummy) 'blank comma line btwn col of pnts
                Input(iFNum, mfNG182cLen(i))
            Next
        Else ' Reads Dependant fracture diminsions for the first 3 lines
            Input(iFNum, vDummy) : iIndex = InStr(1, vDummy, "=", CompareMethod.Text)
            iLen = Len(vDummy) : sDummy = CStr(vDummy) : vDummy = sDummy.Trim.Substring(iIndex)
            fDependPress = CSng(vDummy) : Input(iFNum, vDummy)
            iIndex = InStr(1, vDummy, "than", CompareMethod.Text) : iLen = Len(vDummy)
            sDummy = CStr(vDummy) : vDummy = sDummy.Trim.Substring(iLen - (iIndex + 4))
            iLen = Len(vDummy) : sDummy = CStr(vDummy) : vDummy = sDummy.Trim.Substring(iLen - 3)
            mfDependPress = CSng(vDummy) : Input(iFNum, vDummy)
            If LCase(vDummy) = "chart title: " Then Input(iFNum, msFrChrtTitle) : Input(iFNum, vDummy)

            'Read sets of comma delim. values.  Based on loading of FR1 lines for 11 chart pnts and 13 lines of 13 values.
            For i = 1 To 12
                Input(iFNum, vDummy)
                For iRow = 1 To 10 'For FR1 and NG18 files
                    Input(iFNum, mfNG18Press(iRow, i)) 'read values by line by col for iRow ;  points (historial)
                Next iRow
            Next i

            ' Rows 11 and 12 hold the dependent pressure and its half, so every column ends with
            ' the same two values.
            For i = 1 To 12    'Set variables for chart rates larger than existing values
                mfNG18Press(11, i) = fDependPress
                mfNG18Press(12, i) = fDependPress / 2
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Takes fracture values already held in gclsFracTab instead of reading the file. The arrays
    ''' are shared by reference with gclsFracTab, except mfcLen, which is cloned so the halving
    ''' below leaves mf_cFracResCrit intact.
    ''' </summary>
    Private Sub SetFrVals314() 'used to be FrOldFile
        ' Set a value to specify the force convergence algorithm 10/01/98 BS was originally
        ' force convergence, values entered from the Fr3 file are supposed to use BS
        ' (displacement convergence), check the running of model 31.4 Force vs NAG18.   8/21/03
        Try
            ReDim msStressNames(0), mfLr(0), mfDelr(0), mfFailureLine(0)

            miFracForm = giFracForm 'set form here for all fr3Fting
            If gclsFracTab.iFRACUnits = 0 Then
                mbRptSIUnits = True
            Else : mbRptSIUnits = False
            End If

            If miFracForm = 2 Then 'only set if NG18
                mfPipeD = CSng(gclsFracTab.fPipeDForm * gfSILinearToDisp)           'store pipe diameter
                mfWallT = CSng(gclsFracTab.fWallThickForm * gfSILinearToDisp)       'store wall thickness
            End If

            If gclsReportTab.miFrFile = 2 Then msFracCgdFile = gclsReportTab.sRptCgdFile

            mfYS = gclsFracTab.fYs                                    'store yield stress
            mfUTS = gclsFracTab.fUTS                                  'store ultimate tensile stress
            Dim sStressStrainFile As String = gclsFracTab.sStressStrainFile                                'sStress-strain binary file name

            If miFracForm <> 2 And miFracForm <> 5 Then
                If gclsReportTab.miFrFile = 1 Or gclsReportTab.miFrFile = 2 Then
                    msStressNames = gclsFracTab.msCaseName

                    mfLr = gclsFracTab.mf_LrRes
                    mfDelr = gclsFracTab.mf_DelrRes
                    mfFailureLine = gclsFracTab.mfFailLineRes
                    ' mfLr index 0 is not a case, so its upper bound is the case count.
                    miMultiCase = CShort(UBound(mfLr)) 'multicase no longer counts base case
                ElseIf gclsReportTab.miFrFile = 3 Then
                    Dim lRow, lCol, iMult As Short
                    If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
                        lRow = 5 : lCol = 9
                    Else : lRow = 1 : lCol = 10
                    End If
                    If gclsFracTab.iFlawType <> 4 Then
                        iMult = 2
                    Else
                        iMult = 1
                    End If
                    mfcLen = CType(gclsFracTab.mf_cFracResCrit.Clone, Single(,))
                    mf_atFrac = gclsFracTab.mf_atFracResCrit

                    For iRow As Short = 1 To lRow
                        For iCol As Short = 1 To lCol
                            mfcLen(iRow, iCol) /= iMult
                        Next iCol
                    Next iRow
                End If
            ElseIf miFracForm = 2 Then
                If gclsReportTab.miFrFile = 1 Or gclsReportTab.miFrFile = 2 Then 'NG18 variables, FR1 and FR2 files.
                    mfNG182cLen = gclsFracTab.mfNG182c
                    mlCnt = CInt(gclsFracTab.mfCnt)
                ElseIf gclsReportTab.miFrFile = 3 Then
                    mfNG18Press2 = gclsFracTab.mfNG18FailP 'NG18 variables, FR3 files.
                End If
            End If
            mbFRead = True

        Catch ex As Exception
            MessageBox.Show("Error in file load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Lists cases 1 to miMultiCase; MultiStresses reads combo index k as case k + 1.
    ''' </summary>
    Private Sub PopulateCombo()
        Dim i As Short
        If miMultiCase > 1 Then
            cboMultiStress.Visible = True
            lblMultiStress.Visible = True
            cboMultiStress.Items.Clear()

            For i = 1 To miMultiCase
                cboMultiStress.Items.Add(msStressNames(i))
            Next

            cboMultiStress.Text = msStressNames(1)

        End If
    End Sub

    ''' <summary>
    ''' Draws the BS 7910 chart by FR file kind 1, 2 or 3. FR1 takes the failure line from index 0
    ''' and FR2 from index 1. mfLrmax is the end of the FAD curve plus 0.1.
    ''' </summary>
    Private Sub GraphFrChart(ByRef iChrtType As Short)
        Dim lFAilLine As Long = 0, fPlotDelr() As Single = Nothing, fPlotLr() As Single = Nothing

        If gclsReportTab.miFrFile = 1 Then
            With gclsFracTab
                lFAilLine = CLng(mfFailureLine(0))  'This is variable assignmnet for new FR2 fracture files
                If GetFADPts(fPlotDelr, fPlotLr) Then
                    .mfLrmax = fPlotLr(fPlotLr.GetUpperBound(0)) + 0.1

                    If .md_cLenFrac Is Nothing Then
                        ReDim .md_cLenFrac(1)
                        ReDim .md_aDepthFrac(1)
                        .md_cLenFrac(1) = CSng(.mf_cLenFrac(1)) 'for old *.fr2 files
                        .md_aDepthFrac(1) = CSng(.mf_aDepthFrac(1))
                    End If

                    ' A .fr1 holds single-flaw results: its own FAD and point, whatever the fracture tab ran last.
                    SetBS7910ChartValsFtg(.iFlawType, .iUnitsFrac, fPlotLr, fPlotDelr, 0, mfDelr(1), mfLr(1), .mfLrmax, .mfPlotDelrLine, .mfPlotDelrLine, .msFracStatus,
                                          .md_aDepthFrac, .md_cLenFrac, .mfLife, .fWallThickForm, lFAilLine, .mfCnt)
                    FracturePlotLine(chrtFinal)
                    chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot 'disables 3d charting of the chart (not 2d charts)
                    chrtFinal.ChartGroups(0).Stacked = True
                    chrtFinal.ChartGroups(1).Use3D = False
                End If
            End With

        ElseIf gclsReportTab.miFrFile = 2 Then
            With gclsFracTab
                lFAilLine = CLng(mfFailureLine(1)) 'This is variable assignmnet for new FR2 fracture files
                If GetFADPts(fPlotDelr, fPlotLr) Then .mfLrmax = fPlotLr(fPlotLr.GetUpperBound(0)) + 0.1
                .msFracStatus = "UNSAFE"
                SetBS7910ChartValsFtg(.iFlawType, .iUnitsFrac, fPlotLr, fPlotDelr, .iFracGeoOpts, .mfRfracRatio, .mfLoadRatio, .mfLrmax, .mfPlotLrLine, .mfPlotDelrLine, .msFracStatus,
                                      .md_aDepthFrac, .md_cLenFrac, .mfLifeFrac, .fWallThickForm, lFAilLine, .mfCnt)
                FatiguePlotLine(iChrtType, False, chrtFinal)
                chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot 'disables 3d charting of the chart (not 2d charts)
                chrtFinal.ChartGroups(0).Stacked = True
                chrtFinal.ChartGroups(1).Use3D = False
            End With

            cmdFracChrtFAD.Visible = True

            If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
                cmdCharta.Visible = True
                cmdCharta.Text = "Chart Flaw Depth vs Time"
            ElseIf gclsFracTab.iFlawType = 2 Or gclsFracTab.iFlawType = 4 Then
                cmdCharta.Visible = False
            End If
            cmdChartc.Visible = True
            cmdChartc.Text = "Chart Flaw Length vs Time"

        ElseIf gclsReportTab.miFrFile = 3 Then
            chrtFinal.ChartGroups(0).Stacked = False
            SetBS7910ChartValsCrit(gclsFracTab.iFRACUnits, gclsFracTab.iFlawType, gclsFracTab.mf_atFracResCrit,
                                   gclsFracTab.mf_cFracResCrit, gclsFracTab.iLoadType)
            If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
                CriticalPlotLine(chrtFinal)
            Else
                CriticalPlotLine_TE(chrtFinal, True)
            End If
        End If


    End Sub

    ''' <summary>
    ''' For forms 0 and 3 the curve is computed: Lr runs from 0 in steps of 0.01 up to (YS + UTS) /
    ''' (2 YS), with f(Lr) = (1 - 0.14 Lr²)(0.3 + 0.7 exp(-0.65 Lr⁶)). With YS 400 and UTS 500 the
    ''' limit is 1.125, f(0) is 1 and f(1) is about 0.57. Points start at index 1. Other forms read
    ''' the curve from the Level 2B binary file.
    ''' </summary>
    Private Function GetFADPts(ByRef fPlotDelr() As Single, ByRef fPlotLr() As Single) As Boolean
        Dim bBinaryRead As Boolean, lLrMax As Single, fUTSToYS As Single

        GetFADPts = True  'return no errors unless set
        If miFracForm = 0 Or miFracForm = 3 Then 'calculate fAtref options used in chartFadBS7910
            ' With a zero YS or UTS the limit stays 0. The loop then still gives one point at Lr 0
            ' besides the closing point, and False is returned.
            If mfYS <> 0 And mfUTS <> 0 Then
                fUTSToYS = (mfYS + mfUTS) / (2 * mfYS)
            Else
                MsgBox("Divide by 0 - YS or UTS in file is 0")
                GetFADPts = False
            End If

            PicDelr.Visible = True
            Dim i As Integer = 1
            For lLrMax = 0 To fUTSToYS Step 0.01
                ReDim Preserve fPlotDelr(i)
                ReDim Preserve fPlotLr(i)
                fPlotDelr(i) = CSng((1 - 0.14 * (lLrMax ^ 2)) * (0.3 + 0.7 * Math.Exp(-0.65 * (lLrMax ^ 6))))
                fPlotLr(i) = lLrMax
                i += 1
            Next

            ReDim Preserve fPlotDelr(i)
            ReDim Preserve fPlotLr(i)

            ' A final point at the same Lr with a value of 0 drops the curve to the axis.
            fPlotLr(i) = fPlotLr(i - 1) 'smoothing line at end
            fPlotDelr(i) = 0.0
        Else
            bBinaryRead = ReadBS79102BFADVals(fPlotDelr, fPlotLr)
            If Not bBinaryRead Then GetFADPts = False
        End If
    End Function

    ''' <summary>
    ''' The binary file sits beside the FR file: its 4-character extension is replaced by "1.bin" or
    ''' "2.bin", so job.fr1 becomes job1.bin. The layout is an Integer n, then n + 1 Lr values, then
    ''' n + 1 ratio values, since ReDim (n) gives n + 1 elements. Other FR kinds return True with
    ''' the arrays untouched.
    ''' </summary>
    Public Function ReadBS79102BFADVals(ByRef fPlotDelr() As Single, ByRef fPlotLr() As Single) As Boolean
        Dim lLen As Integer, lPts As Integer
        Dim sBinFullPath As String
        Dim iFNum As Short

        Try
            ReadBS79102BFADVals = True
            lLen = gclsReportTab.sRptFrFile.Length
            sBinFullPath = gclsReportTab.sRptFrFile.Substring(0, lLen - 4)
            If gclsReportTab.miFrFile = 1 Then
                sBinFullPath += "1.bin"
            ElseIf gclsReportTab.miFrFile = 2 Then
                sBinFullPath += "2.bin"
            Else : Exit Function
            End If
            If Not CheckBS79102BFile(sBinFullPath) Then
                ReadBS79102BFADVals = False
                Exit Function
            End If

            iFNum = CShort(FreeFile())
            FileOpen(iFNum, sBinFullPath, OpenMode.Binary, OpenAccess.Read)

            FileGet(iFNum, lPts)
            ReDim fPlotLr(lPts), fPlotDelr(lPts)
            FileGet(iFNum, fPlotLr)
            FileGet(iFNum, fPlotDelr)

            ReadBS79102BFADVals = True

        Catch ex As Exception
            MessageBox.Show("There was an error reading the BS 7910 Level 2B binary file.", "File Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ReadBS79102BFADVals = False
        Finally
            FileClose(iFNum)
        End Try
    End Function

    ''' <summary>
    ''' Offers a file dialog when the file is missing. sFName is ByRef, so a chosen file replaces
    ''' the path used for reading, and gsLastFilePath is updated too. Cancel in the dialog returns
    ''' True with the name unchanged; declining the prompt returns False.
    ''' </summary>
    Private Function CheckBS79102BFile(ByRef sFName As String) As Boolean
        Dim iResults As Short
        Dim resp As DialogResult

        Try
            CheckBS79102BFile = True
            'First check is the file exists in the original location
            If My.Computer.FileSystem.FileExists(sFName) Then Exit Function

            'File does not exist, message then file open box if they want to look
            Dim openFileDialog1 As New OpenFileDialog()
            iResults = CShort(MessageBox.Show(sFName & " does not exist.  Would you like to locate the file?", "File Location Error", MessageBoxButtons.YesNo, MessageBoxIcon.Information))
            If iResults = DialogResult.Yes Then
                openFileDialog1.CheckFileExists = True
                openFileDialog1.Filter = "Binary File (*bin)|*.bin"
                openFileDialog1.FileName = sFName
                resp = openFileDialog1.ShowDialog()
                If resp = DialogResult.Cancel Then Exit Function
                sFName = openFileDialog1.FileName
                gsLastFilePath = openFileDialog1.FileName
            Else
                CheckBS79102BFile = False
            End If

        Catch ex As Exception
            CheckBS79102BFile = False
        End Try
    End Function

    ''' <summary>
    ''' SaveImage with an ImageFormat copies the chart to the clipboard, and the WM_PASTE message
    ''' below pastes it at the report's caret. The Y title is adjusted before the second copy so the
    ''' pasted image carries it.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        frmMain.rtfSumReport.SelectionAlignment = HorizontalAlignment.Center

        chrtFinal.SaveImage(System.Drawing.Imaging.ImageFormat.Bmp)
        If chrtFinal.Visible = True Then
            If LCase(chrtFinal.ChartArea.AxisY.Text) = "fracture ratio," Then
                chrtFinal.ChartArea.Axes.Item("Y").Text = "Fracture Ratio, (dr^0.5)"
            End If
            chrtFinal.SaveImage(System.Drawing.Imaging.ImageFormat.Bmp)
        Else
            chrtRainflow3D.SaveImage(System.Drawing.Imaging.ImageFormat.Bmp)
        End If

        SendMessage(frmMain.rtfSumReport.Handle.ToInt32, 770, 0, 0) 'WM_PASTE
        'we have to set the selectionstart again as sendmessage is said to mess them up.
        'all information from an MSDN site to do with .NET
        frmMain.rtfSumReport.SelectionStart = frmMain.rtfSumReport.SelectionStart
        frmMain.rtfSumReport.SelectionLength = 1
        WriteToClipboard(vbLf & vbLf & vbLf)
        gclsReportTab.bGraphIn = True 'Global variable for report writing. If true then remove graph bookmark
        Me.Close()
    End Sub

    'This code is new for FADs but the SCC, Starting CGD Parameter Checking still needs to be recognized.  FADs will open,
    'read and write code needs the appropriate format.  I have followed the workshop examples for naming here.

    Private Sub cmdChartc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChartc.Click
        chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
        chrtFinal.ChartArea.AxisY.Max = 0
        chrtFinal.ChartArea.AxisY.Min = 0
        chrtFinal.ChartArea.AxisY.AutoMax = True
        chrtFinal.ChartArea.AxisX.AutoMin = True

        If gclsReportTab.iModule = 6 Then
            gclsFtgTab.ChartDamageAccumulation(chrtFinal)
            chrtFinal.Header.Text = "S-N Damage Accumulation"
        Else
            miChartType = 2
            If miFracForm <> 2 Then
                If miFracForm = 5 Then
                    ChartAppKFatigue(chrtFinal, miChartType)
                Else 'ORIG BS7910
                    If gclsReportTab.iModule = 3 Then
                        If gclsFtgTab.iFlawType = 2 Or gclsFtgTab.iFlawType = 4 Then
                            cmdCharta.Visible = False
                        Else : cmdCharta.Visible = True
                        End If
                        SetChrtFtgVars(gclsFtgTab.iFlawType, gclsFtgTab.mfCnt, gclsFtgTab.mfLife, gclsFtgTab.md_aDepth, gclsFtgTab.md_cLength, CShort(gclsFtgTab.iFTGUnits))
                        ChartFatigue(2)
                    ElseIf gclsReportTab.iModule = 4 And gclsReportTab.miFrFile = 2 And mbFRead Then

                        ' MultiStresses takes the case from the combo before GraphFrChart draws.
                        If cboMultiStress.Visible Then MultiStresses() Else miStressInd = 1
                        GraphFrChart(2)
                    End If
                End If
            Else 'NG18
                chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
                ChartNG18(2)
            End If
        End If

        PicDelr.Visible = False
    End Sub

    Private Sub cmdCharta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCharta.Click
        Dim sMtlType As String
        chrtFinal.ChartLabels.LabelsCollection.RemoveAll()

        If gclsReportTab.iModule = 6 Then
            gclsFtgTab.SNtMtlChrt(chrtFinal)
            If gclsFtgTab.iSNMtlMethod = 0 Then
                sMtlType = "BS 7608  "
            ElseIf gclsFtgTab.iSNMtlMethod = 1 Then
                sMtlType = "DNV  "
            Else
                sMtlType = "User Defined  "
            End If
            chrtFinal.Header.Text = "S-N: " & sMtlType & ": Detail " & gclsFtgTab.sSNMtlDetail
        ElseIf gclsReportTab.iModule = 5 Then
            ChartAppKFatigue(chrtFinal, 2)
        Else
            miChartType = 1
            If miFracForm <> 2 Then
                If miFracForm = 5 Then
                    ChartAppKFatigue(chrtFinal, miChartType)
                Else 'ORIG BS7910
                    If gclsReportTab.iModule = 3 And mbFRead Then
                        If gclsFtgTab.iFlawType = 2 Or gclsFtgTab.iFlawType = 4 Then
                            cmdCharta.Visible = False
                        Else : cmdCharta.Visible = True
                        End If
                        SetChrtFtgVars(gclsFtgTab.iFlawType, gclsFtgTab.mfCnt, gclsFtgTab.mfLife, gclsFtgTab.md_aDepth, gclsFtgTab.md_cLength, CShort(gclsFtgTab.iFTGUnits))

                        ChartFatigue(1)
                    ElseIf gclsReportTab.iModule = 4 And gclsReportTab.miFrFile = 2 And mbFRead Then
                        ' MultiStresses takes the case from the combo before GraphFrChart draws.
                        If cboMultiStress.Visible Then MultiStresses() Else miStressInd = 1
                        GraphFrChart(miChartType)
                    End If
                End If
            Else 'NG18
                chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
                ChartNG18(1)
            End If
        End If

        PicDelr.Visible = False
    End Sub

    Private Sub cboMultiStress_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboMultiStress.SelectedIndexChanged
        MultiStresses()
    End Sub

    ''' <summary>
    ''' miStressInd is set even during Form_Load, but nothing is drawn then.
    ''' </summary>
    Private Sub MultiStresses()
        miStressInd = CShort(cboMultiStress.SelectedIndex + 1)

        If Not mbFrmLoad Then
            If gclsReportTab.iModule = 3 Then
                Dim s As String = gclsReportTab.sRptCgdFile
                s = s.Substring(0, s.Length - 5)
                s = s & miStressInd.ToString() & ".cgd"
                gclsReportTab.sRptCgdFile = s

                LoadFTG()

                If gclsFtgTab.iFlawType = 2 Or gclsFtgTab.iFlawType = 4 Then
                    cmdCharta.Visible = False
                Else : cmdCharta.Visible = True
                End If
                SetChrtFtgVars(gclsFtgTab.iFlawType, gclsFtgTab.mfCnt, gclsFtgTab.mfLife, gclsFtgTab.md_aDepth, gclsFtgTab.md_cLength, CShort(gclsFtgTab.iFTGUnits))
                ChartFatigue(1)
                chrtFinal.Footer.Visible = True
                chrtFinal.Footer.Compass = CompassEnum.South
                chrtFinal.Footer.Text = "Case: " & gclsReportTab.msCaseName(CInt(miStressInd - 1))

            ElseIf miFracForm = 5 Then
                If gclsReportTab.miFrFile = 1 Then
                    With gclsFracTab
                        SetAppKVarsSingle(.iFRACUnits, .mdAppK_GeoLimit,
                                           .mdAppK_L1max, .mdAppK_L2Max, .f_cLengthForm) 'for cLength read in setup tab
                    End With
                    ChartAppKSingle(chrtFinal, 1)
                Else
                    ' For Annex K growth the point count comes from mfFailLineRes of the chosen
                    ' case.
                    gclsFracTab.mfCnt = gclsFracTab.mfFailLineRes(miStressInd)
                    If miChartType = 3 Then 'for (tw l/at)

                        ChartAppKSingle(chrtFinal, miStressInd)
                    Else
                        ChartAppKFatigue(chrtFinal, miChartType)
                    End If
                End If

            Else
                GraphFrChart(miChartType)

                If Not mbFrmLoad Then cmdCharta.Focus()
            End If
            miListIndex = CShort(cboMultiStress.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Acts only on FR2 fracture results. BS 7910 redraws the FAD with the ratios of case 1.
    ''' </summary>
    Private Sub cmdFracChrtFAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFracChrtFAD.Click
        Dim lFailureLine As Long = 0
        Dim fPlotDelr() As Single = Nothing, fPlotLr() As Single = Nothing
        chrtFinal.ChartLabels.LabelsCollection.RemoveAll()

        If gclsReportTab.iModule = 4 And gclsReportTab.miFrFile = 2 And mbFRead Then
            If miFracForm <> 2 Then
                Dim fTemp As Single
                If miFracForm = 5 Then
                    miChartType = 3
                    With gclsFracTab
                        ' The stored value is a half length, so doubling gives the full length the
                        ' chart uses.
                        fTemp = CSng(.md_cLenFrac(1)) * 2 'for fL/at,
                        SetAppKVarsSingle(.iFRACUnits, .mdAppK_GeoLimit,
                                           .mdAppK_L1max, .mdAppK_L2Max, fTemp)
                    End With
                    ChartAppKSingle(chrtFinal, 1)
                Else 'ORIG BS7910
                    With gclsFracTab
                        lFailureLine = CLng(mfFailureLine(1))                                  'This is variable assignmnet for new FR2 fracture files
                        If GetFADPts(fPlotDelr, fPlotLr) Then .mfLrmax = fPlotLr(fPlotLr.GetUpperBound(0)) + 0.1

                        Dim fDelr As Single = .mf_DelrRes(1), fLoadRatio As Single = .mf_LrRes(1)  'was 0 instead of 1, converges 10/00

                        .msFracStatus = "SAFE"
                        SetBS7910ChartValsFtg(.iFlawType, .iUnitsFrac, fPlotLr, fPlotDelr, .iFracGeoOpts, fDelr, fLoadRatio, .mfLrmax, .mfPlotLrLine,
                                            .mfPlotDelrLine, .msFracStatus, .md_aDepthFrac, .md_cLenFrac, .mfLifeFrac, .fWallThickForm,
                                            lFailureLine, .mfCnt)

                        FatiguePlotLine(1, False, chrtFinal)
                    End With
                    chrtFinal.ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot 'disables 3d charting of the chart (not 2d charts)
                    chrtFinal.ChartGroups(0).Stacked = True
                    chrtFinal.ChartGroups(1).Use3D = False

                    PicDelr.Visible = True
                    chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
                End If
            Else 'NG18
                chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
                With gclsFracTab
                    SetChartSingleVars(.fWallThickForm, .fPipeDForm, .iFRACUnits, .mfNG182c, .mfCnt, .md_aDepthFrac, .md_cLenFrac)
                End With
                PlotSingleFracNG18(chrtFinal)
            End If
        End If

    End Sub
#End Region

#Region " Help File Activation Routine "
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\final_graph.htm")
    End Sub
#End Region

End Class
