Option Explicit On
Imports C1.Win.C1Chart

Module modChartAppK

    Private miUnits As Short
    Private mdAppK_GeoLimit() As Double
    Private mdAppK_L1max() As Double
    Private mdAppK_L2Max() As Double
    Private mf_cLengthForm As Single

    Private md_aDepth() As Double
    Private md_cLength() As Double
    Private miFlawType As Short

    Private mfLife() As Single
    Private miModule As Short
    Private msFracStatus As String
    Private mfCnt As Single
    Private mbAppK_BritFracPass() As Boolean
    Private mbAppK_PlasticColPass() As Boolean

    Private ml_FracFail As Long
    Private mfWallThickForm As Single

    Private mf_atFracRes() As Single
    Private mf_LrRes() As Single
    Private mf_DelrRes() As Single
        
    Public Sub SetAppKVarsSingle(ByVal iUnits As Short, ByVal dAppK_GeoLimit() As Double, _
                                 ByVal dAppK_L1max() As Double, ByVal dAppK_L2Max() As Double, _
                                 ByVal f_cLengthForm As Single)
        ' Arrays are kept by reference, not copied, so later changes by the caller appear in the
        ' next chart. miUnits is shared by all three setters, and the last call wins.
        miUnits = iUnits
        mdAppK_GeoLimit = dAppK_GeoLimit
        mdAppK_L1max = dAppK_L1max
        mdAppK_L2Max = dAppK_L2Max
        mf_cLengthForm = f_cLengthForm

    End Sub

    'Procedure to set form level AppK analysis variables for fatigue growth
    Public Sub SetAppKVarsFtg(ByVal d_aDepth() As Double, ByVal iUnits As Short, ByVal iFlawType As Short, _
                       ByVal fLife() As Single, ByVal d_cLength() As Double, ByVal iModule As Short, _
                       ByVal sFracStatus As String, ByVal fCnt As Single, _
                       ByVal bAppK_BritFracPass() As Boolean, _
                       ByVal bAppK_PlasticColPass() As Boolean, _
                       ByVal l_FracFail As Long, ByVal fWallThickForm As Single, _
                       ByVal f_DelrRes() As Single)

        ' Must run before ChartAppKFatigue. The upper index of md_aDepth sets how many entries are
        ' charted.
        md_aDepth = d_aDepth
        md_cLength = d_cLength
        miUnits = iUnits
        miFlawType = iFlawType

        mfLife = fLife
        miModule = iModule
        msFracStatus = sFracStatus
        mfCnt = fCnt

        mbAppK_BritFracPass = bAppK_BritFracPass
        mbAppK_PlasticColPass = bAppK_PlasticColPass

        ml_FracFail = l_FracFail
        mfWallThickForm = fWallThickForm
        mf_DelrRes = f_DelrRes

    End Sub

    'Procedure to set form level AppK analysis variables for critcal flaw length plots
    Public Sub SetAppKVarsCrit(ByVal f_atFracRes() As Single, ByVal f_LrRes() As Single, _
                               ByVal dAppK_GeoLimit() As Double, ByVal iUnits As Short, _
                               ByVal iFlawType As Short, ByVal iModule As Short, _
                               ByVal f_DelrRes() As Single)

        ' Must run before ChartCriticalAppK. It also replaces any mdAppK_GeoLimit set by
        ' SetAppKVarsSingle.
        mf_atFracRes = f_atFracRes
        mf_LrRes = f_LrRes
        mdAppK_GeoLimit = dAppK_GeoLimit
        miUnits = iUnits
        miFlawType = iFlawType
        miModule = iModule
        mf_DelrRes = f_DelrRes

    End Sub

    'Procedure to chart App K pass/fail line
    Public Sub ChartAppKSingle(ByRef chrtAppK As C1Chart, ByVal lFracLoop As Integer)

        With chrtAppK
            Call .ChartLabels.LabelsCollection.RemoveAll()

            'Remove all series so multiple plots are not displayed at same time
            Dim series As ChartDataSeriesCollection = .ChartGroups(0).ChartData.SeriesList

            Dim iSeries As Short = .ChartGroups(0).ChartData.SeriesList.Count()
            Do While iSeries > 1
                series.RemoveAt(series.Count() - 1)
                iSeries = series.Count()
            Loop

            'Empty group 2, in case it was populated with fracture failure data point
            .ChartGroups(1).ChartData.SeriesList.RemoveAll()

            'Set 'Group 1' as an X-Y Scatter chart
            .ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot

            'Show legend
            .Legend.Visible = True

            'Set series 1 to be the App K geometry limit line
            'Set series 2 to be the App K fracture line
            'Set series 3 to be the App K Flaw Length Point
            series = .ChartGroups(0).ChartData.SeriesList
            ' Series are rebuilt in a fixed order. ChartAppKFillSingle and SetAppKChrtPropsSingle
            ' address them by index 0, 1 and 2.
            series.RemoveAll()
            series.AddNewSeries()
            series(0).Label = "Geometry Limit"
            series(0).LegendEntry = True
            series.AddNewSeries()
            series(1).Label = "Fracture vs Plastic Collapse Flaw Length Limits"
            series(1).LegendEntry = True
            series.AddNewSeries()
            series(2).Label = "Flaw Length, L (2c)"
            series(2).LegendEntry = True

            'Set Chart Title and Axis Labels
            SetAppKChrtTitles(chrtAppK)

            'Plot App K lines for each case
            ChartAppKFillSingle(chrtAppK, lFracLoop, series)

            'Set Chart Characteristics (colors, width, etc.)
            SetAppKChrtPropsSingle(chrtAppK)

            chrtAppK.Legend.Compass = CompassEnum.East
        End With

        'Hide the Delr chart/pic if it was viewed before
        frmMain.picDelrBmp.Visible = False
        frmFinalResultsGraph.PicDelr.Visible = False

        'Added 10/8/05
        'Don't stack each multiple series plot (easier to see data)
        'Not an issue with a single series plot
        chrtAppK.ChartGroups(0).Stacked = False

    End Sub

    'Procedure to set chart titles on App K chart
    Private Sub SetAppKChrtTitles(ByRef chrtAppK As C1Chart)
        Dim sAppKUnits As String

        'Set AppK title string appropriately
        If miUnits = 0 Then
            sAppKUnits = "mm"
        Else
            sAppKUnits = "in"
        End If

        'Set Chart Title 
        With chrtAppK
            .Header.Text = "CSA Z662-03 Annex K" & ControlChars.Lf & "Critical Flaw Length Diagram"

            'Set X-axis Label
            .ChartArea.AxisX.Text = "Plastic Collapse Length (" & sAppKUnits & ")"

            'Set Y-axis Label
            .ChartArea.AxisY.Text = "Fracture Length (" & sAppKUnits & ")"
        End With

    End Sub

    'Procedure to fill the App K chart with data
    Private Sub ChartAppKFillSingle(ByRef chrtAppK As C1Chart, ByVal lFracLoop As Integer, _
                                     ByRef seriesAppK As ChartDataSeriesCollection)

        With chrtAppK
            ' Bounds are upper indexes, so each line holds three points and the marker one.
            Dim ptAppK_Geo(2) As PointF
            Dim ptAppK_CritPt(2) As PointF
            Dim ptAppK_LifePt(0) As PointF

            ' The geometry limit runs from (0, G) across to (G, G) and down to (G, 0), with G =
            ' mdAppK_GeoLimit(lFracLoop).
            ptAppK_Geo(0).X = 0
            ' lFracLoop must be a valid index into all three limit arrays set by
            ' SetAppKVarsSingle.
            ptAppK_Geo(0).Y = CSng(mdAppK_GeoLimit(lFracLoop))

            ' The critical line runs from (0, L1max) across to (L2max, L1max) and down to (L2max,
            ' 0). For example, L1max = 30 and L2max = 40 give a corner 40 wide and 30 high.
            ptAppK_CritPt(0).X = 0
            ptAppK_CritPt(0).Y = CSng(mdAppK_L1max(lFracLoop))

            ptAppK_Geo(1).X = CSng(mdAppK_GeoLimit(lFracLoop))
            ptAppK_Geo(1).Y = CSng(mdAppK_GeoLimit(lFracLoop))

            ptAppK_CritPt(1).X = CSng(mdAppK_L2Max(lFracLoop))
            ptAppK_CritPt(1).Y = CSng(mdAppK_L1max(lFracLoop))

            ptAppK_Geo(2).X = CSng(mdAppK_GeoLimit(lFracLoop))
            ptAppK_Geo(2).Y = 0

            ptAppK_CritPt(2).X = CSng(mdAppK_L2Max(lFracLoop))
            ptAppK_CritPt(2).Y = 0

            ' The flaw length is used for both coordinates, so the point sits on the diagonal. It
            ' falls inside the critical corner only when it is below both L1max and L2max.
            ptAppK_LifePt(0).X = mf_cLengthForm
            ptAppK_LifePt(0).Y = mf_cLengthForm

            'Set series data to the above point data
            'Series 1 = App K geo
            '   Series 2 = App K CritPt
            '   Series 3 = App K Plot Point
            seriesAppK(0).PointData.CopyDataIn(ptAppK_Geo)
            seriesAppK(1).PointData.CopyDataIn(ptAppK_CritPt)
            seriesAppK(2).PointData.CopyDataIn(ptAppK_LifePt)

        End With

    End Sub

    'Procedure to set a single chart's characteristics (colors, style, width, etc.)
    Private Sub SetAppKChrtPropsSingle(ByRef chrtAppK As C1Chart)

        With chrtAppK
            ' Auto scaling replaces any fixed axis maximum left by a fatigue chart.
            .ChartArea.AxisX.AutoMax = True
            .ChartArea.AxisX.AutoMin = True
            .ChartArea.AxisX.AutoMajor = True

            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisY.AutoMin = True

            'Set Series 1 properties for AppK line
            '   (Group 1 = Geo Limit, Series 1 = Geo limit line)
            .ChartGroups(0).ChartData.SeriesList(0).LineStyle.Color = Color.BlueViolet
            .ChartGroups(0).ChartData.SeriesList(0).LineStyle.Pattern = LinePatternEnum.Solid

            .ChartGroups(0).ChartData.SeriesList(0).SymbolStyle.Shape = SymbolShapeEnum.None

            'Set Series 2 properties for CritPt line
            '   (Group 1 = AppK, Series 2 = Fracture Line)
            .ChartGroups(0).ChartData.SeriesList(1).LineStyle.Color = Color.Orange
            .ChartGroups(0).ChartData.SeriesList(1).LineStyle.Pattern = LinePatternEnum.Solid

            .ChartGroups(0).ChartData.SeriesList(1).SymbolStyle.Shape = SymbolShapeEnum.None


            'Set Series 3 properties for flaw length point
            '   (Group 1 = Ftg line, Series 1 = data plot line)
            'Set Series chartline at red color so it shows up well
            .ChartGroups(0).ChartData.SeriesList(2).LineStyle.Color = Color.Red
            .ChartGroups(0).ChartData.SeriesList(2).LineStyle.Pattern = LinePatternEnum.DashDot

            .ChartGroups(0).ChartData.SeriesList(2).SymbolStyle.Shape = SymbolShapeEnum.Box
            .ChartGroups(0).ChartData.SeriesList(2).SymbolStyle.Color = Color.Red
            .ChartGroups(0).ChartData.SeriesList(2).SymbolStyle.Size = 7
        End With

    End Sub

    'Procedure to chart fatigue flaw growth
    Public Sub ChartAppKFatigue(ByRef chrtAppK As C1Chart, ByVal iChartType As Short)
        'iChartType = 1: depth chart
        'iChartType = 2: length chart

        Dim fXAxisPts(0) As Single   'Time [days]
        Dim fYAxisPts(0) As Single   'Flaw size

        Dim lPlotPts As Integer  'Actual Number of Data Points plotted
        Dim lPts As Integer      'Actual Number of Data Points computed

        ' lPts is the upper index of md_aDepth, not its count. md_cLength and mfLife must reach
        ' the same index, since the axis code reads entry lPts.
        lPts = md_aDepth.GetUpperBound(0)

        ' Order matters: FracChartFormatAxes sets the Y maximum, SetFracChartGroup2 may take the
        ' failure line height from it, and SetFracChartYMinMaxVals rounds it last.
        With chrtAppK
            'Remove any labels that may have been placed on the chart previously (2, 4, 6 depths, start, stop)
            .ChartLabels.LabelsCollection.RemoveAll()

            'Set 'Group 1' as an X-Y Scatter chart
            .ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot

            'Set title of chart
            SetFracChartTitles(iChartType, chrtAppK)

            'Format Axes
            FracChartFormatAxes(chrtAppK, iChartType, lPts)

            'Dimension time and flaw size data points
            FracChartGetPlotPoints(iChartType, lPts, lPlotPts, fXAxisPts, fYAxisPts)

            'Set Chart Characteristics (colors, width, etc.)
            FracChartData(chrtAppK, lPlotPts, fXAxisPts, fYAxisPts)

            'Show fracture failure line
            SetFracChartGroup2(chrtAppK, 0)

            'Set Symbol for Fracture failure
            SetFracChartSymbol(chrtAppK)

            'Set Y-Min and Y-Max values
            SetFracChartYMinMaxVals(chrtAppK)

        End With

        'Hide the Delr chart/pic if it was viewed before
        frmMain.picDelrBmp.Visible = False

    End Sub

    'Procedure to set chart titles for the fatigue flaw growth chart
    Private Sub SetFracChartTitles(ByVal iChart As Short, ByRef chrtFrac As C1Chart)
        'iChart = 1: depth chart
        'iChart = 2: length chart

        Dim sChartTitle As String = ""
        Dim sUnits As String

        With chrtFrac
            Call .ChartLabels.LabelsCollection.RemoveAll()

            'Set Chart Title 
            .Header.Text = "Fatigue Flaw Growth"
            ' Time goes on the X axis; sChartTitle below sets the Y axis to a flaw size.
            .ChartArea.AxisX.Text = "Fatigue Life [yrs]"

            If iChart = 1 Then
                'Depth Chart
                If miUnits = 0 Then
                    sUnits = "[mm]"
                Else
                    sUnits = "[in]"
                End If

                ' Depth titles exist only for flaw types 1 and 3; other types leave the Y title
                ' empty.
                If miFlawType = 1 Then
                    sChartTitle = "Flaw Depth, a " & sUnits
                End If
                If miFlawType = 3 Then
                    sChartTitle = "Flaw Depth, 2a " & sUnits
                End If

            Else
                'Length chart
                If miUnits = 0 Then
                    sUnits = "[mm]"
                Else
                    sUnits = "[in]"
                End If

                ' Types other than 1, 2 and 3 get the plain title.
                If miFlawType = 1 Or miFlawType = 3 Then
                    sChartTitle = "Flaw Length, 2c " & sUnits
                Else
                    If miFlawType = 2 Then
                        sChartTitle = "Flaw Length, 2a " & sUnits
                    Else
                        sChartTitle = "Flaw Length, a " & sUnits
                    End If
                End If
            End If

            .ChartArea.AxisY.Text = sChartTitle

        End With

    End Sub

    'Procedure to set axes max/min values
    Private Sub FracChartFormatAxes(ByRef chrtFR2 As C1Chart, ByVal iChart As Short, ByVal lPoints As Integer)
        'iChart = 1: depth chart
        'iChart = 2: length chart

        With chrtFR2
            'Set X-Axis min/max for data points
            .ChartArea.AxisX.Max = Math.Round(mfLife(lPoints) / 365, 2) + 1.0#

            .ChartArea.AxisX.AnnoFormat = FormatEnum.DefaultValue
            .ChartArea.AxisX.AnnoFormatString = "#,###.00"

            .ChartArea.AxisX.AutoMajor = True

            'Hide the Delr chart/pic if it was viewed before
            frmMain.picDelrBmp.Visible = False

            If iChart = 1 Then
                'Set Y-value for data points
                If miUnits = 0 Then
                    .ChartArea.AxisY.AnnoFormat = FormatEnum.DefaultValue
                    .ChartArea.AxisY.AnnoFormatString = "#,###.00"

                    If miFlawType = 1 Then
                        ' Rounded to a whole unit before adding 1, e.g. a = 6.4 gives an axis top
                        ' of 7. Flaw types other than 1 and 3 keep the previous maximum.
                        .ChartArea.AxisY.Max = Math.Round(md_aDepth(lPoints)) + 1.0#
                    Else
                        If miFlawType = 3 Then
                            .ChartArea.AxisY.Max = Math.Round(2 * md_aDepth(lPoints)) + 1.0#
                        End If
                    End If
                Else
                    .ChartArea.AxisY.AnnoFormat = FormatEnum.DefaultValue
                    .ChartArea.AxisY.AnnoFormatString = "#,###.000"

                    ' Inch axes get a 0.005 margin instead of 1.0. The stored size is divided by
                    ' IN_MM here, as in FracChartData.
                    .ChartArea.AxisY.Max = (md_aDepth(lPoints) / IN_MM) + 0.005
                End If

            ElseIf iChart = 2 Then
                'Length chart
                If miUnits = 0 Then
                    .ChartArea.AxisY.AnnoFormat = FormatEnum.DefaultValue
                    .ChartArea.AxisY.AnnoFormatString = "#,###.0"
                    ' For example, c = 12.34 gives 2c rounded to 24.7, then an axis top of 25.7.
                    .ChartArea.AxisY.Max = Math.Round(2 * md_cLength(lPoints), 1) + 1.0#
                Else
                    .ChartArea.AxisY.AnnoFormat = FormatEnum.DefaultValue
                    .ChartArea.AxisY.AnnoFormatString = "#,###.000"
                    .ChartArea.AxisY.Max = (2 * md_cLength(lPoints) / IN_MM) + 0.005
                End If

            End If
        End With

    End Sub

    'Procedure to set the X and Y coordinates defining the data points to be charted
    Private Sub FracChartGetPlotPoints(ByVal iChart As Short, ByVal lPoints As Integer, _
                                    ByRef lPlotPoints As Integer, ByRef fXAxisPts() As Single, _
                                        ByRef fYAxisPts() As Single)

        Dim fStepSize As Single
        Dim i As Integer
        Dim iStepPts As Integer

        'Determine number of data points to be plotted and also step size
        If lPoints >= 202 Then
            ' With more than 201 entries the curve is thinned to 200 samples spread evenly over
            ' entries 1 to lPoints-2. For example, lPoints = 402 gives a step of 2.0, so sample i
            ' reads entry 2i+1.
            fStepSize = (lPoints - 2) / 200.0#
            lPlotPoints = 200
        Else
            ' Below 202 entries, every entry from 1 to lPoints-2 is plotted one for one. Entries
            ' above lPoints-2 are never plotted.
            lPlotPoints = lPoints - 2
        End If

        'Dimension X and Y coordinate arrays
        ReDim fXAxisPts(lPlotPoints), fYAxisPts(lPlotPoints)

        'Set X and Y coordinates from growth data file data
        For i = 0 To lPlotPoints - 1
            If lPoints < 202 Then
                iStepPts = i
            Else
                ' Math.Round sends halves to the even number. With a step of 1.5, i = 1 reads
                ' entry 3 and i = 3 reads entry 5.
                iStepPts = System.Math.Round(i * fStepSize)
            End If

            ' Element 0 of both arrays is never filled. Samples go to 1..lPlotPoints and source
            ' entries start at 1. FracChartData relies on this when it reads from index 1.
            fXAxisPts(i + 1) = mfLife(iStepPts + 1) / 365.0!

            If iChart = 1 Then     'Depth loop
                ' Flaw type 3 plots the full depth 2a; all other types plot a.
                If miFlawType <> 3 Then
                    fYAxisPts(i + 1) = md_aDepth(iStepPts + 1)
                Else
                    fYAxisPts(i + 1) = 2 * md_aDepth(iStepPts + 1)
                End If
            Else                    'Length loop
                ' Only flaw type 4 plots the stored length as is; every other type plots twice
                ' md_cLength.
                If miFlawType <> 4 Then
                    fYAxisPts(i + 1) = 2 * md_cLength(iStepPts + 1)
                Else
                    fYAxisPts(i + 1) = md_cLength(iStepPts + 1)
                End If
            End If
        Next

        'Set X and Y coordinates so last data point is always plotted
        fXAxisPts(lPlotPoints) = mfLife(lPoints - 2) / 365.0!
        If iChart = 1 Then     'Depth loop
            If miFlawType <> 3 Then
                fYAxisPts(lPlotPoints) = md_aDepth(lPoints - 2)
            Else
                fYAxisPts(lPlotPoints) = 2 * md_aDepth(lPoints - 2)
            End If
        Else                    'Length loop
            If miFlawType <> 4 Then
                fYAxisPts(lPlotPoints) = 2 * md_cLength(lPoints - 2)
            Else
                fYAxisPts(lPlotPoints) = md_cLength(lPoints - 2)
            End If
        End If

    End Sub

    'Procedure to fill the chart with data
    Private Sub FracChartData(ByRef chrtAppK As C1Chart, ByRef lPlotPoints As Integer, _
                                     ByRef fXAxisPts() As Single, ByRef fYAxisPts() As Single)

        Dim i As Integer
        Dim fConvFact As Single

        If miUnits = 0 Then
            fConvFact = 1
        Else
            fConvFact = IN_MM
        End If

        With chrtAppK
            Call .ChartLabels.LabelsCollection.RemoveAll()

            'Remove all series so multiple plots are not displayed at same time
            Dim series As ChartDataSeriesCollection = .ChartGroups(0).ChartData.SeriesList

            ' Series after the first are deleted and series 0 is reused for the curve, so group 0
            ' must already hold at least one series.
            Dim iSeries As Short = .ChartGroups(0).ChartData.SeriesList.Count()
            Do While iSeries > 1
                series.RemoveAt(series.Count() - 1)
                iSeries = series.Count()
            Loop

            'Empty group 2, in case it was populated with fracture failure data point
            .ChartGroups(1).ChartData.SeriesList.RemoveAll()

            'Declare point data for the single ftg Line
            '   Series 1 = ftg lifeline
            Dim ptFtg(lPlotPoints - 1) As PointF

            ' ptFtg holds lPlotPoints points taken from input indexes 1..lPlotPoints.
            For i = 1 To lPlotPoints
                ptFtg(i - 1).X = fXAxisPts(i)

                ' Sizes are divided by the unit factor (1 for mm, IN_MM for inch). The exception
                ' is miModule of zero or above with giFracForm = 5, where values are plotted as
                ' stored.
                If miModule < 0 Then
                    'Convert units from metric to english if english units were selected, i.e. convert to in
                    ptFtg(i - 1).Y = fYAxisPts(i) / fConvFact
                Else
                    If giFracForm <> 5 Then
                        'Convert units from metric to english if english units were selected, i.e. convert to in
                        ptFtg(i - 1).Y = fYAxisPts(i) / fConvFact
                    Else
                        ptFtg(i - 1).Y = fYAxisPts(i)
                    End If
                End If
            Next i

            series(0).LineStyle.Color = Color.Purple
            series(0).PointData.CopyDataIn(ptFtg)
        End With

    End Sub

    'Procedure to show fracture failure line in chart
    Private Sub SetFracChartGroup2(ByRef chrtAppK As C1Chart, Optional ByVal lFracLoop As Integer = 0)

        With chrtAppK.ChartGroups(1)
            Dim fXAxisPts() As PointF

            Dim series As ChartDataSeriesCollection = .ChartData.SeriesList
            ' Group 1 was emptied by FracChartData before this runs, so the new series is index 0.
            series.AddNewSeries()

            'Set maximum of 2 points; i.e. 1 line
            ReDim fXAxisPts(1)

            series(0).LineStyle.Color = Color.Red

            ' The status is the one SetAppKVarsFtg stored from the caller.
            If giFracForm <> 5 And UCase(msFracStatus) = "ACCEPTABLE" And mfCnt - 1 <> md_aDepth.GetUpperBound(0) - 1 Then
                'One point on line [X-Axis] & Depth [Y-Axis]
                'Set style to be acceptable case or pipe WILL NOT FAIL (dashed line)
                series(0).LineStyle.Pattern = LinePatternEnum.Dot
                series(0).LineStyle.Thickness = 2
            Else
                'Set style to be failure case (solid line)
                series(0).LineStyle.Pattern = LinePatternEnum.Solid
                series(0).LineStyle.Thickness = 1
            End If

            ' ChartAppKFatigue passes 0, so there the style comes from the test above alone.
            If (lFracLoop > 0) Then
                If (giFracForm = 5) Then
                    'Added 2/20/06 to avoid plotting fracture stress
                    'Only show failure line when  both Fracture AppK failure conditions are met
                    If mbAppK_BritFracPass(lFracLoop) And mbAppK_PlasticColPass(lFracLoop) Then
                        series(0).LineStyle.Pattern = LinePatternEnum.Dot
                        series(0).LineStyle.Thickness = 2
                    End If
                End If
            End If

            'Set X-Value
            fXAxisPts(0).X = mfLife(ml_FracFail) / 365.0!
            fXAxisPts(0).Y = 0.0!
            ' Same X as the first point, so the series is a vertical line at the failure time in
            ' years. ml_FracFail must be a valid index into mfLife.
            fXAxisPts(1).X = mfLife(ml_FracFail) / 365.0!

            'Set Y-Value

            If giFracForm <> 5 Then
                ' Without giFracForm 5, loop 2 reaches one unit above the current Y maximum and
                ' every other loop stops at the wall thickness.
                If lFracLoop = 2 Then
                    fXAxisPts(1).Y = chrtAppK.ChartArea.AxisY.Max + 1.0#
                Else
                    fXAxisPts(1).Y = mfWallThickForm
                End If
            Else
                'Added 10/14/05 so 3rd critlen setting is displayed on graph
                'Takes care of case where AppK fails before BS7910 or DELR
                'and program fails out at the first critlen line - so the
                'chartarea is set for the other two cirtlen settings - and the
                'line shows outside the graph region; therefore, clear these
                'values and have the program autochart; also add one to value

                With chrtAppK.ChartArea
                    ' Zeroing the limits before switching to automatic drops limits left by an
                    ' earlier chart. The line top is read from the axis after this reset.
                    .AxisY.Min = 0.0#
                    .AxisY.Max = 0.0#

                    .AxisY.AutoMin = True
                    .AxisY.AutoMax = True
                End With

                'Correct as of 10/18/06
                fXAxisPts(1).Y = chrtAppK.ChartArea.AxisY.Max.ToString + 1

            End If

            'Set Series 1 (overall plot line) symbol characteristics
            series(0).SymbolStyle.Shape = SymbolShapeEnum.None

            series(0).PointData.CopyDataIn(fXAxisPts)
        End With
    End Sub

    'Procedure to set data symbol for fracture failure point
    Private Sub SetFracChartSymbol(ByRef chrtAppK As C1Chart)

        With chrtAppK.ChartGroups(0).ChartData.SeriesList(0).SymbolStyle
            .Shape = SymbolShapeEnum.None
            .Size = 7
            .Color = Color.Purple
        End With
    End Sub

    'Procedure to set Y-Min and Y-Max values coming off of automatic scaling
    Private Sub SetFracChartYMinMaxVals(ByRef chrtAppK As C1Chart)

        With chrtAppK
            .ChartArea.AxisY.AutoMin = True
            ' CInt rounds halves to even before 1 is added, e.g. 5.3 becomes 6 and 4.5 becomes 5.
            .ChartArea.AxisY.Max = CInt(.ChartArea.AxisY.Max.ToString) + 1

            'Set Y2-axis so it doesn't interfere with Y-Axis
            .ChartArea.AxisY2.AutoMax = True
            .ChartArea.AxisY2.AutoMin = True
            .ChartArea.AxisY2.Visible = False

            .Legend.Visible = False
        End With
    End Sub

    'Procedure to chart the CRITICAL flaw length case for App K
    Public Sub ChartCriticalAppK(ByRef chrtAppK As C1Chart)
        Dim fAtResidual() As PointF
        Dim fL1Res() As PointF
        Dim iPtCnt As Short

        With chrtAppK
            Call .ChartLabels.LabelsCollection.RemoveAll()

            .ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot

            'Total Series of 2 = 2 Plot Points Tot
            'Remove all series so multiple plots are not displayed at same time
            Dim series As ChartDataSeriesCollection = .ChartGroups(0).ChartData.SeriesList

            Dim iSeries As Short = .ChartGroups(0).ChartData.SeriesList.Count()
            Do While iSeries > 1
                series.RemoveAt(series.Count() - 1)
                iSeries = series.Count()
            Loop

            'Empty group 2, in case it was populated with fracture failure data point
            series.AddNewSeries()
            .ChartGroups(1).ChartData.SeriesList.RemoveAll()

            'Plot critical AppK values
            'Dimension each array point (2 series of 10 plot pts each)
            '2 series: 1) Lr and 2) Delr
            ReDim fAtResidual(9), fL1Res(9)
            ' Source arrays are read from index 1 to 10, so each needs an upper index of at least
            ' 10; index 0 is not plotted.
            For iPtCnt = 1 To 10
                ' Both series share their X values from mf_atFracRes.
                fAtResidual(iPtCnt - 1).X = mf_atFracRes(iPtCnt)
                fL1Res(iPtCnt - 1).X = mf_atFracRes(iPtCnt)

                'Plot data values if less than max on graph
                If CInt(mf_LrRes(iPtCnt).ToString) > mdAppK_GeoLimit(1) Then
                    fAtResidual(iPtCnt - 1).Y = mdAppK_GeoLimit(1)
                Else
                    fAtResidual(iPtCnt - 1).Y = CInt(mf_LrRes(iPtCnt).ToString)
                End If

                ' The same rounding and cap apply to mf_DelrRes, drawn as the Plastic Collapse
                ' series. The cap always uses index 1 of the limit array.
                If CInt(mf_DelrRes(iPtCnt).ToString) > mdAppK_GeoLimit(1) Then
                    fL1Res(iPtCnt - 1).Y = mdAppK_GeoLimit(1)
                Else
                    fL1Res(iPtCnt - 1).Y = CInt(mf_DelrRes(iPtCnt).ToString)
                End If

            Next iPtCnt

            series(0).PointData.CopyDataIn(fAtResidual)
            series(1).PointData.CopyDataIn(fL1Res)
        End With

        'Set Series 1 properties for data residual stress points
        '   (Group 1 = array items, Series 1 = Lr)
        With chrtAppK.ChartGroups(0).ChartData
            .SeriesList(0).SymbolStyle.Shape = SymbolShapeEnum.Box
            .SeriesList(0).SymbolStyle.Size = 7
            .SeriesList(0).SymbolStyle.Color = Color.Purple

            .SeriesList(0).LineStyle.Thickness = 1
            .SeriesList(0).LineStyle.Color = Color.Purple
            .SeriesList(0).SymbolStyle.OutlineColor = Color.Purple

            'Set Series 2 properties for allowable residual stress points
            '   (Group 1 = array items, Series 2 = Delr)
            .SeriesList(1).SymbolStyle.Shape = SymbolShapeEnum.Box
            .SeriesList(1).SymbolStyle.Size = 7
            .SeriesList(1).SymbolStyle.Color = Color.Orange

            .SeriesList(1).LineStyle.Thickness = 1
            .SeriesList(1).LineStyle.Color = Color.Orange
        End With

        'Set axis range, titles and intervals
        Call SetAppKFracAxes(chrtAppK)

        'Show legend
        chrtAppK.Legend.Visible = True
        chrtAppK.Legend.Compass = CompassEnum.East

        chrtAppK.ChartGroups(0).ChartData.SeriesList(0).Label = "Fracture"
        chrtAppK.ChartGroups(0).ChartData.SeriesList(0).LegendEntry = True

        chrtAppK.ChartGroups(0).ChartData.SeriesList(1).Label = "Plastic Collapse"
        chrtAppK.ChartGroups(0).ChartData.SeriesList(1).LegendEntry = True

        'Hide the Delr chart/pic if it was viewed before
        frmMain.picDelrBmp.Visible = False

    End Sub

    'Procedure to set Delr/Sigma axes range, titles and major/minor intervals
    Private Sub SetAppKFracAxes(ByRef chrtAppK As C1Chart)
        Dim sXTitle As String = ""
        Dim sYTitle As String

        'Cluge to make up for non-pressurized historical FRAC2 chart
        'and title was same as the title for the Plastic Deformation chart for lengths
        If miFlawType = 3 Then
            sXTitle = "Flaw Depth Ratio, 2a/t"
        Else
            If miFlawType = 1 Then
                sXTitle = "Flaw Depth Ratio, a/t"
            End If
        End If

        If miUnits = 0 Then
            sYTitle = "Flaw Length [mm]"
        Else
            sYTitle = "Flaw Length [in]"
        End If

        With chrtAppK
            'Add axes Titles
            .Header.Text = "CSA Z662-03 Annex K" & ControlChars.Cr & _
                                  " Critical Length Chart"

            .ChartArea.AxisX.Text = sXTitle
            .ChartArea.AxisY.Text = sYTitle

            If miModule < 0 Then
                frmMain.picDelrBmp.Visible = False
            End If

            'Set horizontal axis major interval
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisX.AnnoFormat = FormatEnum.DefaultValue
            .ChartArea.AxisX.AnnoFormatString = "#,###.00"
            .ChartArea.AxisX.AutoMax = True

            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            .ChartArea.AxisY.AutoMax = True

        End With

    End Sub
End Module
