' Draws three NG18 charts on a C1Chart: a single fracture chart of flaw length 2c against depth
' ratio a/t, a fatigue growth chart of flaw size against life in years, and a critical flaw size
' chart of failure pressure against flaw length. Callers first pass data to SetChartSingleVars,
' SetChartFtgVars or SetChartCritVars, which store it in module fields. They then call the
' matching Plot routine, which reads those fields, replaces the series of chart groups 0 and 1,
' and calls private helpers for axes, styles and labels. The plotting loops read the arrays from
' index 1 upward. More than one setter writes miUnits, mfPipeDForm and mfCnt, so a plot uses the
' values from whichever setter ran last.
Option Strict Off
Option Explicit On
Imports C1.Win.C1Chart
Module modChartNG18
    '--------------------------------------------------------------------------------
    '   FILE:           modChartNG18.bas
    '   Contains:       This module contains the criticalfract procedures for the 
    '                   NG18 Fracture Mechanics Failure Assessment method primary
    '                   stress limit. 
    '--------------------------------------------------------------------------------

    'PASS BY: CALL
    '_____________________________________________________________________________
    Private mlPoints As Integer
    ''' <summary>
    ''' Wall thickness that turns each deterministic flaw depth into the a/t ratio on the X axis of
    ''' the single fracture chart. A zero here gives non-finite X values.
    ''' </summary>
    Private mfWallThickForm As Single
    ''' <summary>
    ''' Pipe diameter. The single chart draws its flaw length limit at 0.6 times this value, and the
    ''' critical chart places its X points at multiples of 0.05 times it.
    ''' </summary>
    Private mfPipeDForm As Single
    ''' <summary>
    ''' Unit switch shared by all three charts: 0 selects millimetre (and kPa) labels, and any other
    ''' value selects inch (and psi) labels.
    ''' </summary>
    Private miUnits As Short
    ''' <summary>
    ''' Fracture curve flaw lengths, read at indices 1 to 9 for the a/t points 0.1 to 0.9.
    ''' </summary>
    Private mfNG182c() As Single = New Single(0) {}
    ''' <summary>
    ''' Held as Single but used two ways. The single chart rounds it with CInt to get the number of
    ''' deterministic points. The fatigue chart uses it as the life step where the limit line is
    ''' drawn and compares it with mlPoints.
    ''' </summary>
    Private mfCnt As Single
    ''' <summary>
    ''' Deterministic flaw depths and lengths, read from index 1 to mfCnt. Each depth is divided by
    ''' wall thickness and each length is plotted as it is.
    ''' </summary>
    Private md_aDepth() As Double
    Private md_cLength() As Double

    ' *********** CHART VARIABLES **************
    'PASS BY: CALL
    '_____________________________________________________________________________
    Private mfLifeFrac() As Single
    ''' <summary>
    ''' Flaw type code that picks the quantity and title on the fatigue chart: type 1 plots depth a,
    ''' type 3 plots width 2a, types 2 and 4 change the length title, and type 4 plots c instead of
    ''' 2c.
    ''' </summary>
    Private miFlawType As Short
    ''' <summary>
    ''' Flaw depth a and half length c at each growth step, aligned index for index with mfLifeFrac.
    ''' The entry at mlPoints is the final size that sets the Y maxima and the closing curve point.
    ''' </summary>
    Private mf_aDepthFrac() As Single
    Private mf_cLenFrac() As Single

    'PASS BY: CALL
    '_____________________________________________________________________________
    Private mfNG18FailP As Single(,)
    ''' <summary>
    ''' X position of the vertical flow stress dependence line on the critical chart, on the same
    ''' flaw length axis as the curves.
    ''' </summary>
    Private mfNG18DependFail As Single

    ''' <summary>
    ''' Stores the inputs for PlotSingleFracNG18. Array arguments are kept as references, so the
    ''' plot later reads the caller's own arrays.
    ''' </summary>
    Public Sub SetChartSingleVars(ByVal fWallThickForm As Single, ByVal fPipeDForm As Single, _
        ByVal iUnits As Short, ByVal fNG182c As Single(), ByVal fCnt As Single, _
        ByVal d_aDepth As Double(), ByVal d_cLength As Double())

        mfWallThickForm = fWallThickForm
        mfPipeDForm = fPipeDForm
        miUnits = iUnits
        mfNG182c = fNG182c
        mfCnt = fCnt
        md_aDepth = d_aDepth
        md_cLength = d_cLength

    End Sub
    ''' <summary>
    ''' Stores the inputs for PlotFatFracNG18. The arrays stay shared with the caller, and the mfCnt
    ''' written here replaces any count left by SetChartSingleVars.
    ''' </summary>
    Public Sub SetChartFtgVars(ByVal fLifeFrac As Single(), ByVal iUnits As Short, _
        ByVal iFlawType As Short, ByVal f_aDepthFrac As Single(), _
        ByVal f_cLenFrac As Single(), ByRef fCnt As Single)

        mfLifeFrac = fLifeFrac
        miUnits = iUnits
        miFlawType = iFlawType
        mf_aDepthFrac = f_aDepthFrac
        mf_cLenFrac = f_cLenFrac
        mfCnt = fCnt

    End Sub
    ''' <summary>
    ''' Stores the inputs for PlotCriticalFracNG18. The two-dimensional pressure array is kept as a
    ''' reference, not copied.
    ''' </summary>
    Public Sub SetChartCritVars(ByVal fPipeDForm As Single, ByVal iUnits As Short, _
                    ByVal fNG18FailP As Single(,), ByVal fNG18DependFail As Single)

        mfPipeDForm = fPipeDForm
        miUnits = iUnits
        mfNG18FailP = fNG18FailP
        mfNG18DependFail = fNG18DependFail
    End Sub

    '  ***************************************************************************
    '  THIS SUBROUTINE PLOTS DETERMINISTIC POINTS FOR NG18 CHART
    '  ***************************************************************************
    Public Sub PlotSingleFracNG18(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart)
        Dim fWallThickForm As Single
        Dim fPipeDForm As Single
        Dim lIndex As Integer
        Dim lCount As Integer
        Dim lPoints As Integer
        Dim aPoints As PointF()
        Dim aDataPts As PointF()
        Dim oSrsCol As ChartDataSeriesCollection

        ' Builds the single fracture chart. Group 0 gets the fracture curve (series 0) and a flat
        ' limit line (series 1) at nine a/t points, group 1 gets the deterministic flaw points,
        ' and then styles and labels are applied. SetSingleFracNG18Props runs first so the Y range
        ' exists before SetSingleNG18LineProps copies AxisY.Max to AxisY2.
        fWallThickForm = mfWallThickForm
        fPipeDForm = mfPipeDForm

        mlPoints = 9
        SetSingleFracNG18Props(chrtNG18)

        With chrtNG18
            ' Removing all series before adding two leaves exactly indices 0 and 1, which
            ' SetSingleNG18LineProps and the labels address by number.
            oSrsCol = .ChartGroups(0).ChartData.SeriesList
            oSrsCol.RemoveAll()
            oSrsCol.AddNewSeries()
            oSrsCol.AddNewSeries()

            lPoints = 9
            aPoints = New PointF(lPoints - 1) {}
            aDataPts = New PointF(lPoints - 1) {}
            ' X runs 0.1, 0.2 ... 0.9 because the / operator divides in floating point. The curve
            ' takes mfNG182c(1) to mfNG182c(9), and the limit line stays at 0.6 times the
            ' diameter, for example 548.4 for a diameter of 914.
            For lIndex = 0 To lPoints - 1
                aPoints(lIndex).X = (lIndex + 1) / 10
                aDataPts(lIndex).X = (lIndex + 1) / 10
                aPoints(lIndex).Y = mfNG182c(lIndex + 1)
                aDataPts(lIndex).Y = 0.6 * fPipeDForm
            Next lIndex
            .ChartGroups(0).ChartData.SeriesList(0).PointData.CopyDataIn(aPoints)
            .ChartGroups(0).ChartData.SeriesList(1).PointData.CopyDataIn(aDataPts)
        End With

        ' *************************************************
        With chrtNG18
            oSrsCol = .ChartGroups(1).ChartData.SeriesList
            oSrsCol.RemoveAll()
            oSrsCol.AddNewSeries()


            ' CInt rounds the Single count to the nearest integer, so 3.0 gives three points read
            ' from indices 1 to 3. A count of 0 gives an empty array and the loop does not run.
            lCount = CInt(mfCnt)
            aPoints = New PointF(lCount - 1) {}
            For lIndex = 1 To lCount
                ' This is the a/t ratio: a depth of 3 with a wall thickness of 10 plots at X =
                ' 0.3, on the same X scale as the fracture curve.
                aPoints(lIndex - 1).X = CSng(md_aDepth(lIndex) / fWallThickForm)
                aPoints(lIndex - 1).Y = CSng(md_cLength(lIndex))
            Next lIndex

            oSrsCol(0).PointData.CopyDataIn(aPoints)
        End With
        ' Styling and labels address both group 0 series and the group 1 series, so this call
        ' follows the data copies. The secondary Y axis is then matched to the primary one so both
        ' groups read on one vertical scale.
        SetSingleNG18LineProps(chrtNG18)
        chrtNG18.ChartArea.AxisY2.Max = chrtNG18.ChartArea.AxisY.Max
        chrtNG18.ChartArea.AxisY2.Min = chrtNG18.ChartArea.AxisY.Min
        chrtNG18.ChartArea.AxisY.AutoMajor = True
        chrtNG18.ChartArea.AxisY.AutoMinor = True

    End Sub
    '  ***************************************************************************
    '  THIS SUBROUTINE SETS THE CHART PROPERTIES.
    '  ***************************************************************************
    Private Sub SetSingleFracNG18Props(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart)
        ' Sets the header, axis titles, formats and Y maximum for the single fracture chart. It
        ' also hides picDelrBmp on frmMain and clears all chart labels, which
        ' SetSingleNG18LineProps rebuilds afterwards.
        Dim fPipeDForm As Single

        fPipeDForm = mfPipeDForm
        frmMain.picDelrBmp.Visible = False

        Dim fTempMax As Single
        Dim iTempCntr As Short
        Dim iUnits As Short
        iUnits = miUnits
        Dim sUnits As String
        If iUnits = 0 Then
            sUnits = "[mm]"
        Else
            sUnits = "[in]"
        End If
        '****************************************************
        '     Determine SI/Imperial options
        '****************************************************
        With chrtNG18
            .ChartLabels.LabelsCollection.RemoveAll()

            '********************************************
            '      Set Up the Chart Header
            '********************************************
            .Header.Text = "NG18 Analysis"
            Dim sz As System.Drawing.Size
            sz.Height = 21
            sz.Width = 115
            .Header.Size = sz
            .Header.Visible = True
            '********************************************
            '*     Set Up Axis
            '********************************************
            .ChartArea.AxisY.Text = "Flaw Length, 2c " & sUnits
            .ChartArea.AxisX.Text = "Flaw Depth Ratio, a/t"
            .ChartArea.AxisX.Max = 1.0#
            .ChartArea.AxisY.Max = mfNG182c(1)
            With .ChartArea.AxisX
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,###.0"
                '***************************************************
                '*      Make the Annotation Horizontal
                '***************************************************
                .AnnotationRotation = 0
            End With
            With .ChartArea.AxisY
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,##0"
            End With
            '***************************************************
            '*          Set Axis Scaling
            '***************************************************
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisX.AutoMax = True

            ' The Y maximum lifts 0.6 times the diameter to a round figure. The digit count of the
            ' rounded value gives a power of ten, the value is scaled to one leading digit, 0.5 is
            ' added, the result is rounded, and it is scaled back. For 548.4, Round gives 548 with
            ' 3 digits, so the factor is 100; 5.484 + 0.5 rounds to 6, so the maximum is 600. For
            ' 21.6 the factor is 10 and the maximum is 30.
            fTempMax = 0.6 * fPipeDForm
            iTempCntr = CShort(Len(System.Math.Round(fTempMax).ToString()))
            Dim iFactor As Single
            iFactor = System.Math.Pow(10, iTempCntr - 1)
            fTempMax = (fTempMax / iFactor) + 0.5
            fTempMax = System.Math.Round(fTempMax)
            fTempMax = fTempMax * iFactor

            .ChartArea.AxisY.Max = fTempMax
            .ChartArea.AxisY2.Max = fTempMax

            ' AxisY2 stays hidden, and its range is kept equal to AxisY by the later steps of
            ' PlotSingleFracNG18.
            .ChartArea.AxisY2.Visible = False

        End With

    End Sub

    '  ***************************************************************************
    '  THIS SUBROUTINE SETS THE CHART PROPERTIES AND ADDS THE SERIES TO THE CHART.
    '  ***************************************************************************
    Sub SetSingleNG18LineProps(ByRef chrtFinal As C1.Win.C1Chart.C1Chart)
        ' Styles the fracture curve (group 0 series 0) with purple boxes and line, the limit line
        ' (series 1) as a thick black dash, and the deterministic points as red triangles. It pins
        ' both Y axes at a minimum of 0 and then rebuilds the three text labels. Every series
        ' index used here must already exist.
        With chrtFinal.ChartGroups(0).ChartData.SeriesList(0)
            .SymbolStyle.Shape = SymbolShapeEnum.Box
            .SymbolStyle.Size = 7
            .SymbolStyle.Color = Color.Purple

            .LineStyle.Color = Color.Purple
        End With

        With chrtFinal.ChartGroups(0).ChartData.SeriesList(1)
            .SymbolStyle.Shape = SymbolShapeEnum.Box
            .SymbolStyle.Size = 7
            .SymbolStyle.Color = Color.Purple

            .LineStyle.Color = Color.Black
            .LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
            .LineStyle.Thickness = 2
        End With
        With chrtFinal

            .ChartGroups(1).ChartData.SeriesList(0).SymbolStyle.Shape = SymbolShapeEnum.Tri
            .ChartGroups(1).ChartData.SeriesList(0).SymbolStyle.Size = 7
            .ChartGroups(1).ChartData.SeriesList(0).SymbolStyle.Color = Color.Red

            .ChartArea.AxisY.Min = 0
            .ChartArea.AxisY2.Min = 0
            .ChartArea.AxisY2.Max = .ChartArea.AxisY.Max

            .Legend.Visible = False
        End With

        Dim ptIndex As Short
        Dim labNG18 As C1.Win.C1Chart.LabelsCollection

        ' GetPt returns 8, so the Acceptable label sits on the ninth fracture curve point, at a/t
        ' = 0.9.
        ptIndex = GetPt(chrtFinal)

        ' Labels attach by data index. Flaw Length Limit and Fracture both sit at point 6 (a/t =
        ' 0.7) of their series, one to the west and one to the north, and Acceptable sits south of
        ' its point.
        chrtFinal.ChartLabels.LabelsCollection.RemoveAll()
        labNG18 = chrtFinal.ChartLabels.LabelsCollection

        With labNG18
            .AddNewLabel()
            With .Item(0)
                .Name = "Limit"
                .Text = "Flaw Length Limit"
                .AttachMethod = AttachMethodEnum.DataIndex
                .AttachMethodData.GroupIndex = 0
                .AttachMethodData.SeriesIndex = 1
                .AttachMethodData.PointIndex = 6
                .Compass = LabelCompassEnum.West
                .Offset = 5
                .Connected = False
                .Visible = True
            End With

            .AddNewLabel()
            With .Item(1)
                .Name = "Fracture"
                .Text = "Fracture"
                .AttachMethod = AttachMethodEnum.DataIndex
                .AttachMethodData.GroupIndex = 0
                .AttachMethodData.SeriesIndex = 0
                .AttachMethodData.PointIndex = 6
                .Compass = LabelCompassEnum.North
                .Offset = 5
                .Connected = False
                .Visible = True
            End With

            .AddNewLabel()
            With .Item(2)
                .Name = " Acceptable"
                .Text = "Acceptable"
                .AttachMethod = AttachMethodEnum.DataIndex
                .AttachMethodData.GroupIndex = 0
                .AttachMethodData.SeriesIndex = 0
                .AttachMethodData.PointIndex = ptIndex
                .Compass = LabelCompassEnum.South
                .Offset = 5
                .Connected = False
                .Visible = True
            End With
        End With

    End Sub

    ''' <summary>
    ''' Returns the fracture curve point index for the Acceptable label. The assignment after the
    ''' comparison sets it to 8 whatever the comparison gives.
    ''' </summary>
    Private Function GetPt(ByRef chrtFinal As C1.Win.C1Chart.C1Chart) As Short
        Dim fPoint13Y As Single
        Dim fPoint14Y As Single
        Dim sPointIndex As Short
        If fPoint13Y < fPoint14Y Then
            sPointIndex = 8
        Else
            sPointIndex = 9
        End If
        sPointIndex = 8
        GetPt = sPointIndex
    End Function

    '' *******************************************************************************
    ''  THIS SUBROUTINE PLOTS A LINE FOR A CRACK FOR FATIGUE GROWTH PRESENTATION
    '  *******************************************************************************
    Public Sub PlotFatFracNG18(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart, ByVal iChart As Short)
        ' Builds the fatigue growth chart for iChart 1 (depth or width) or iChart 2 (length).
        ' Group 0 series 0 gets the sampled growth curve, and group 1 series 0 gets a red vertical
        ' line at life step mfCnt. mlPoints must be set from mfLifeFrac before SetFracNG18Props
        ' and GetPlottedPoints run, because both read the last step from it.
        Dim fXAxisPts As Single()
        Dim fYAxisPts As Single()
        Dim lPlotPts As Integer
        Dim lPointIndx As Integer
        Dim oSrsCol As ChartDataSeriesCollection
        Dim aPoints As PointF()
        Dim aDepthPts() As PointF

        ' GetPlottedPoints replaces these ByRef with arrays sized to the number of plotted points.
        ReDim fXAxisPts(0)
        ReDim fYAxisPts(0)

        ' GetUpperBound gives the last index, which counts the steps because they are read from
        ' index 1. An array declared (50) gives 50 steps, read from 1 to 50.
        mlPoints = mfLifeFrac.GetUpperBound(0)
        SetFracNG18Props(chrtNG18, iChart)
        ' With 20 or fewer steps, every step is plotted.
        GetPlottedPoints(iChart, fXAxisPts, fYAxisPts, lPlotPts)
        '
        '  PLOT NG18 FLAW SIZES
        '
        With chrtNG18
            oSrsCol = chrtNG18.ChartGroups(0).ChartData.SeriesList
            oSrsCol.RemoveAll()
            oSrsCol.AddNewSeries()
            ' The arrays from GetPlottedPoints are 1-based, so entry k becomes chart point k-1.
            aPoints = New PointF(lPlotPts - 1) {}
            For lPointIndx = 1 To lPlotPts
                aPoints(lPointIndx - 1).X = fXAxisPts(lPointIndx)
                aPoints(lPointIndx - 1).Y = fYAxisPts(lPointIndx)
            Next lPointIndx
            oSrsCol(0).PointData.CopyDataIn(aPoints)

            oSrsCol = chrtNG18.ChartGroups(1).ChartData.SeriesList
            oSrsCol.RemoveAll()
            oSrsCol.AddNewSeries()
            '  PLOT LIMIT TIME LINE TO THE SCREEN
            aDepthPts = New PointF(1) {}
            oSrsCol(0).LineStyle.Color = Color.Red
            ' A dashed line marks a limit at the last computed step, and a solid line marks a
            ' limit reached before the end. X is the life at step mfCnt in years, rounded to three
            ' decimals: 1826 days gives 5.003.
            If mfCnt = mlPoints Then
                oSrsCol(0).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
            Else
                oSrsCol(0).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Solid
            End If
            aDepthPts(0).X = Math.Round(mfLifeFrac(mfCnt) / 365, 3)
            aDepthPts(0).Y = 0
            aDepthPts(1).X = Math.Round(mfLifeFrac(mfCnt) / 365, 3)
            ' The top of the line uses AxisY.Max as SetFracNG18Props left it, so that call must
            ' come before this point.
            aDepthPts(1).Y = chrtNG18.ChartArea.AxisY.Max

            oSrsCol(0).PointData.CopyDataIn(aDepthPts)
            oSrsCol(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
            oSrsCol(0).LineStyle.Color = Color.Red

            ' AxisY2 is hidden and its range is copied from AxisY, as in the other charts of this
            ' module.
            .ChartArea.AxisY2.AutoMax = True
            oSrsCol = chrtNG18.ChartGroups(0).ChartData.SeriesList
            oSrsCol(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
            oSrsCol(0).LineStyle.Color = Color.Purple
            .ChartArea.AxisY2.Visible = False

            .ChartArea.AxisY2.Max = .ChartArea.AxisY.Max
            .ChartArea.AxisY2.Min = .ChartArea.AxisY.Min
        End With
        chrtNG18.Legend.Visible = False

    End Sub

    '  ***************************************************************************
    '  THIS SUBROUTINE SETS THE CHART PROPERTIES.
    '  ***************************************************************************
    Private Sub SetFracNG18Props(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart, ByVal iChart As Short)
        ' Sets titles, formats and maxima for the fatigue chart, and also relabels the depth and
        ' length chart buttons on frmMain. The Y title depends on iChart and miFlawType, and any
        ' fixed Y maximum comes from the flaw size at the last step, mlPoints.
        Dim iUnits As Short
        iUnits = miUnits
        Dim sYLabel As String
        Dim sUnits As String
        '****************************************************
        '     Determine SI/Imperial options
        '****************************************************
        If iUnits = 0 Then
            sUnits = "[mm]"
        Else
            sUnits = "[in]"
        End If
        With chrtNG18.ChartArea
            chrtNG18.Header.Text = "NG18 Fatigue Flaw Growth"
            chrtNG18.ChartLabels.LabelsCollection.RemoveAll()

            ' Type 3 shows the full width 2a on the depth chart. On the length chart, the default
            ' 2c title becomes 2a for type 2 and a for type 4.
            If iChart = 1 Then
                If miFlawType = 3 Then
                    sYLabel = "Flaw width, 2a " & sUnits
                Else
                    sYLabel = "Flaw depth, a " & sUnits
                End If
                chrtNG18.ChartArea.AxisY.Text = sYLabel
            Else
                sYLabel = "Flaw Length, 2c " & sUnits
                If miFlawType = 2 Then
                    sYLabel = "Flaw Length, 2a " & sUnits
                End If
                If miFlawType = 4 Then
                    sYLabel = "Flaw Length, a " & sUnits
                End If
                chrtNG18.ChartArea.AxisY.Text = sYLabel
            End If

            With frmMain.cmdFracChrtDepth
                If miFlawType = 3 Then
                    .Text = "Chart Flaw Width vs Time"
                Else
                    .Text = "Chart Flaw Depth vs Time"
                End If
            End With
            With frmMain.cmdFracChrtLen
                .Text = "Chart Flaw Length vs Time"
            End With

            ' ****************************************************************
            '     Set the Y-Axis Annotation Labels for Different Measurements
            ' ****************************************************************
            chrtNG18.ChartArea.AxisY.AutoMax = True
            If iChart = 1 Then
                With chrtNG18.ChartArea.AxisY

                    ' In millimetres, the maximum is the final size converted through its string
                    ' to the nearest integer, plus 1: a final depth of 12.6 gives 13 + 1 = 14, and
                    ' a width of 25.2 gives 26. In inches, it is the final value plus 0.005, and
                    ' only when there are more than two steps.
                    If iUnits = 0 Then
                        .AnnoFormat = FormatEnum.NumericGeneral
                        .AnnoFormatString = "#,##0"
                        If miFlawType = 1 Then
                            .Max = CInt((mf_aDepthFrac(mlPoints)).ToString) + 1
                        ElseIf miFlawType = 3 Then
                            .Max = CInt((2 * (mf_aDepthFrac(mlPoints))).ToString) + 1
                        End If
                    Else
                        .AnnoFormat = FormatEnum.NumericGeneral
                        .AnnoFormatString = "#,##0.000"
                        If miFlawType = 1 And mlPoints > 2 Then
                            .Max = mf_aDepthFrac(mlPoints) + 0.005
                        ElseIf miFlawType = 3 And mlPoints > 2 Then
                            .Max = (2 * mf_aDepthFrac(mlPoints)) + 0.005
                        End If
                    End If
                End With
            ElseIf iChart = 2 Then
                ' The length chart maximum uses the full length 2c of the final step in both unit
                ' systems. For example, c = 40.3 mm gives 2c = 80.6, which rounds to 81, plus 1
                ' gives 82.
                If iUnits = 0 Then
                    With chrtNG18.ChartArea.AxisY
                        .AnnoFormat = FormatEnum.NumericGeneral
                        .AnnoFormatString = "#,##0.0"
                        .Max = CInt((2 * mf_cLenFrac(mlPoints)).ToString) + 1
                    End With
                Else
                    With chrtNG18.ChartArea.AxisY
                        .AnnoFormat = FormatEnum.NumericGeneral
                        .AnnoFormatString = "#,##0.000"
                        .Max = (2 * mf_cLenFrac(mlPoints)) + 0.005
                    End With
                End If
            End If

            With chrtNG18.ChartArea.AxisY
                .AutoMajor = True
                .AutoMinor = True
                .AutoMin = True
                .AutoOrigin = True
                .Text = sYLabel
            End With

            ' *****************************************************
            '        Make the Annotation for time
            ' *****************************************************
            With chrtNG18.ChartArea.AxisX
                ' The X axis is in years because every X value on this chart is a life divided by
                ' 365.
                .Text = "Fatigue Life [yrs]"
                .AnnoFormat = FormatEnum.NumericGeneral
                .AnnoFormatString = "#,##0.0"
                .AnnotationRotation = 0
                .AutoMajor = True
                .AutoMinor = True
                .AutoMin = True
                .AutoOrigin = True
                .AutoMax = True
                ' The years maximum is the final life over 365, rounded to an integer, plus 1; for
                ' example, 3650 days gives 11. With two or fewer steps it is left to AutoMax.
                If mlPoints > 2 Then

                    .Max = CInt((mfLifeFrac(mlPoints) / 365).ToString) + 1
                End If
            End With

        End With
    End Sub

    '  ***************************************************************************
    '  TRANSFER THE INFORMATION FROM THE DECLARATIVES INTO AN ARRAY
    '  ***************************************************************************
    Private Sub GetPlottedPoints(ByVal iChrt As Short, ByRef fXAxisPts As Single(), _
        ByRef fYAxisPts As Single(), ByRef lPlotPts As Integer)

        ' Fills 1-based X (years) and Y arrays for the fatigue curve and returns their count in
        ' lPlotPts. Up to 201 steps, every step is copied; from 202 steps on, 200 points are
        ' sampled at an even stride. The last slot is always overwritten with the final step, so
        ' the curve ends at step mlPoints.
        Dim lPtIndex As Integer
        Dim lArrayIndx As Integer
        Dim fScaleIncr As Single
        Dim fPercentPts As Single

        ' *****************************************************
        ' CHECK TO SEE IF TOO MANY POINTS WERE SELECTED TO PLOT
        ' *****************************************************
        '
        If mlPoints >= 202 Then
            ' Stride example: 400 steps give fScaleIncr 2, so loop positions 0 to 199 read steps
            ' 1, 3, 5 ... 399, and the final slot is then replaced by step 400.
            fScaleIncr = mlPoints / 200
            lPlotPts = 200
        ElseIf mlPoints <= 20 Then
            lPlotPts = mlPoints
        Else
            lPlotPts = mlPoints
        End If
        ' ReDim to lPlotPts gives indices 0 to lPlotPts. Index 0 stays 0 and is not copied into
        ' the chart.
        ReDim fXAxisPts(lPlotPts)
        ReDim fYAxisPts(lPlotPts)
        '****************************************************
        '               Determine How many points to plot
        '**************************************************
        '                          
        For lPtIndex = 0 To lPlotPts - 1
            If mlPoints >= 202 Then
                fPercentPts = lPtIndex * fScaleIncr
                lArrayIndx = CInt(System.Math.Round(fPercentPts))
            Else
                lArrayIndx = lPtIndex
            End If
            ' Life is divided by 365 for the years axis, and the Y branch picks a, 2a, 2c or c
            ' from the chart and flaw type. On the depth chart with a flaw type other than 1 or 3,
            ' no branch matches and Y stays 0.
            fXAxisPts(lPtIndex + 1) = mfLifeFrac(lArrayIndx + 1) / 365
            If iChrt = 1 And miFlawType = 1 Then   ' Flaw Depth Chart
                fYAxisPts(lPtIndex + 1) = mf_aDepthFrac(lArrayIndx + 1)
            ElseIf iChrt = 1 And miFlawType = 3 Then   ' Flaw Width Chart ie 2a
                fYAxisPts(lPtIndex + 1) = 2 * mf_aDepthFrac(lArrayIndx + 1)
            ElseIf iChrt = 2 And miFlawType <> 4 Then  ' Full Length Chart ie 2c
                fYAxisPts(lPtIndex + 1) = 2 * mf_cLenFrac(lArrayIndx + 1)
            ElseIf iChrt = 2 Then  ' Half Length Chart ie 'c'
                fYAxisPts(lPtIndex + 1) = mf_cLenFrac(lArrayIndx + 1)
            End If
        Next lPtIndex

        ' The final slot gets the values of step mlPoints, with the same choice of quantity as the
        ' loop above.
        fXAxisPts(lPlotPts) = mfLifeFrac(mlPoints) / 365
        ' **************************************************
        '            Fix the final points to add at the end 
        '            of the real time projected
        ' **************************************************
        If iChrt = 1 Then
            If miFlawType = 1 Then
                fYAxisPts(lPlotPts) = mf_aDepthFrac(mlPoints)
            End If
            If miFlawType = 3 Then
                fYAxisPts(lPlotPts) = 2 * mf_aDepthFrac(mlPoints)
            End If
        Else
            If miFlawType <> 4 Then
                fYAxisPts(lPlotPts) = 2 * mf_cLenFrac(mlPoints)
            Else
                fYAxisPts(lPlotPts) = mf_cLenFrac(mlPoints)
            End If
        End If

    End Sub
    '  ***************************************************************************
    '  THIS SUBROUTINE PLOTS DETERMINISTIC POINTS FOR NG18 CHART
    '  ***************************************************************************
    Public Sub PlotCriticalFracNG18(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart)
        ' Builds the critical flaw size chart: twelve curves in group 0 from mfNG18FailP and a
        ' vertical flow stress dependence line in group 1, followed by styles, labels and axis
        ' settings. The styling and label routines address series 0 to 11 of group 0 and series 0
        ' of group 1 by number, so they run after those series are created here.
        Dim fPipeDForm As Single
        Dim iRisk As Short
        Dim iAddRisk As Short
        Dim fAdderRa As Single
        Dim oSrsCol As ChartDataSeriesCollection
        Dim aDependConstraintPts() As PointF

        fPipeDForm = mfPipeDForm

        ' ****************************************************************
        ' ****************************************************************
        With chrtNG18
            oSrsCol = chrtNG18.ChartGroups(0).ChartData.SeriesList
            oSrsCol.RemoveAll()
            ' Exactly twelve series are created, matching the twelve point arrays and the series
            ' indices used by NG18CritGrpsProps and NG18CritLabels.
            For iRisk = 0 To 11
                oSrsCol.AddNewSeries()
            Next iRisk
            Dim aEGRisk1 As PointF()
            Dim aEGRisk2 As PointF()
            Dim aEGRisk3 As PointF()
            Dim aEGRisk4 As PointF()
            Dim aEGRisk5 As PointF()
            Dim aEGRisk6 As PointF()
            Dim aEGRisk7 As PointF()
            Dim aEGRisk8 As PointF()
            Dim aEGRisk9 As PointF()
            Dim aEGRisk10 As PointF()
            Dim aEGRisk11 As PointF()
            Dim aEGRisk12 As PointF()
            aEGRisk1 = New PointF(11) {}
            aEGRisk2 = New PointF(11) {}
            aEGRisk3 = New PointF(11) {}
            aEGRisk4 = New PointF(11) {}
            aEGRisk5 = New PointF(11) {}
            aEGRisk6 = New PointF(11) {}
            aEGRisk7 = New PointF(11) {}
            aEGRisk8 = New PointF(11) {}
            aEGRisk9 = New PointF(11) {}
            aEGRisk10 = New PointF(11) {}
            aEGRisk11 = New PointF(11) {}
            aEGRisk12 = New PointF(11) {}

            '***************************************
            '      Generate new NG18 points by RA
            '***************************************
            For iRisk = 1 To 12
                fAdderRa = 0.05
                For iAddRisk = 1 To 12
                    aEGRisk1(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk2(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk3(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk4(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk5(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk6(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk7(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk8(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk9(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk10(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk11(iAddRisk - 1).X = fPipeDForm * fAdderRa
                    aEGRisk12(iAddRisk - 1).X = fPipeDForm * fAdderRa

                    If iRisk = 1 Then
                        aEGRisk1(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 2 Then
                        aEGRisk2(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 3 Then
                        aEGRisk3(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 4 Then
                        aEGRisk4(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 5 Then
                        aEGRisk5(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 6 Then
                        aEGRisk6(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 7 Then
                        aEGRisk7(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 8 Then
                        aEGRisk8(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 9 Then
                        aEGRisk9(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 10 Then
                        aEGRisk10(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 11 Then
                        aEGRisk11(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    ElseIf iRisk = 12 Then
                        aEGRisk12(iAddRisk - 1).Y = mfNG18FailP(iRisk, iAddRisk)
                    End If
                    fAdderRa = fAdderRa + 0.05
                Next iAddRisk
            Next iRisk

            ' Curve k goes to series k-1, and this index sets its style in NG18CritGrpsProps:
            ' series 0 to 8 purple, series 9 red, series 10 and 11 black dashed.
            oSrsCol(0).PointData.CopyDataIn(aEGRisk1)
            oSrsCol(1).PointData.CopyDataIn(aEGRisk2)
            oSrsCol(2).PointData.CopyDataIn(aEGRisk3)
            oSrsCol(3).PointData.CopyDataIn(aEGRisk4)
            oSrsCol(4).PointData.CopyDataIn(aEGRisk5)
            oSrsCol(5).PointData.CopyDataIn(aEGRisk6)
            oSrsCol(6).PointData.CopyDataIn(aEGRisk7)
            oSrsCol(7).PointData.CopyDataIn(aEGRisk8)
            oSrsCol(8).PointData.CopyDataIn(aEGRisk9)
            oSrsCol(9).PointData.CopyDataIn(aEGRisk10)
            oSrsCol(10).PointData.CopyDataIn(aEGRisk11)
            oSrsCol(11).PointData.CopyDataIn(aEGRisk12)
        End With
        '****************************************************
        '      Generate Flow Stress Limit Vertical Line
        '****************************************************
        With chrtNG18
            oSrsCol = chrtNG18.ChartGroups(1).ChartData.SeriesList
            oSrsCol.RemoveAll()
            oSrsCol.AddNewSeries()
            '  PLOT LIMIT TIME LINE TO THE SCREEN
            aDependConstraintPts = New PointF(1) {}

            ' The line runs from Y = 0 up to whatever AxisY.Max holds at this moment, at X =
            ' mfNG18DependFail. It is drawn before SetCriticalFracNG18Props switches the axes to
            ' automatic scaling.
            aDependConstraintPts(0).X = mfNG18DependFail
            aDependConstraintPts(1).X = mfNG18DependFail
            aDependConstraintPts(0).Y = 0
            aDependConstraintPts(1).Y = .ChartArea.AxisY.Max

            oSrsCol(0).PointData.CopyDataIn(aDependConstraintPts)
        End With

        ' NG18CritLabels attaches its last label to point 1 of this line, which is the top end.
        NG18CritGrpsProps(chrtNG18)
        NG18CritLabels(chrtNG18)
        SetCriticalFracNG18Props(chrtNG18)
        chrtNG18.Legend.Visible = False
    End Sub

    '  ***************************************************************************
    '  THIS SUBROUTINE SETS THE CHART PROPERTIES.
    '  ***************************************************************************
    Private Sub SetCriticalFracNG18Props(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart)
        ' Sets the header, the unit-dependent axis titles (flaw length in mm or in, failure
        ' pressure in kPa or psi), integer annotation formats and automatic scaling for the
        ' critical chart. It also hides picDelrBmp on frmMain and PicDelr on frmFinalResultsGraph.
        Dim sYLabel As String
        Dim sXLabel As String
        Dim iUnits As Short
        frmMain.picDelrBmp.Visible = False
        frmFinalResultsGraph.PicDelr.Visible = False
        iUnits = miUnits

        If iUnits = 0 Then
            sXLabel = "Flaw Length, 2c [mm]"
            sYLabel = "Failure Pressure, P [KPa]"
        Else
            sXLabel = "Flaw Length, 2c [in]"
            sYLabel = "Failure Pressure, P [psi]"
        End If
        With chrtNG18
            .Header.Text = "NG18 Critical Flaw Size Chart"
            .Header.Visible = True
            '********************************************
            '*     Set Up Axis
            '********************************************

            .ChartArea.AxisX.Text = sXLabel
            .ChartArea.AxisY.Text = sYLabel

            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisX.AnnoFormat = FormatEnum.NumericGeneral
            .ChartArea.AxisX.AnnoFormatString = "#,##0"
            .ChartArea.AxisX.AnnotationRotation = 0
            .ChartArea.AxisX.AutoMax = True
            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            .ChartArea.AxisY.AnnoFormat = FormatEnum.NumericGeneral
            .ChartArea.AxisY.AnnoFormatString = "#,##0"
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisY2.AutoMax = True
            .ChartArea.AxisY2.Visible = False

        End With

    End Sub
    '  ***************************************************************************
    '  THIS SUBROUTINE SETS THE CHART PROPERTIES AND ADDS THE SERIES TO THE CHART.
    '  ***************************************************************************
    Private Sub NG18CritGrpsProps(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart)
        ' Styles the critical chart series: series 0 to 8 as purple solid lines with purple boxes,
        ' series 9 as a red line of thickness 3, series 10 and 11 as black dashed lines of
        ' thickness 2, and the group 1 line as solid black. The loop runs 1 to 9 and subtracts 1
        ' for the 0-based series list.
        Dim iSeries As Short
        With chrtNG18.ChartGroups(0)
            For iSeries = 1 To 9

                .ChartData.SeriesList(iSeries - 1).SymbolStyle.Shape = SymbolShapeEnum.Box
                .ChartData.SeriesList(iSeries - 1).SymbolStyle.Size = 7
                .ChartData.SeriesList(iSeries - 1).SymbolStyle.Color = Color.Purple

                .ChartData.SeriesList(iSeries - 1).LineStyle.Color = Color.Purple
                .ChartData.SeriesList(iSeries - 1).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Solid

            Next iSeries


            .ChartData.SeriesList(9).SymbolStyle.Shape = SymbolShapeEnum.Box
            .ChartData.SeriesList(9).SymbolStyle.Size = 7
            .ChartData.SeriesList(9).SymbolStyle.Color = Color.Black

            .ChartData.SeriesList(9).LineStyle.Color = Color.Red
            .ChartData.SeriesList(9).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Solid
            .ChartData.SeriesList(9).LineStyle.Thickness = 3

            .ChartData.SeriesList(10).SymbolStyle.Shape = SymbolShapeEnum.Box
            .ChartData.SeriesList(10).SymbolStyle.Size = 7
            .ChartData.SeriesList(10).SymbolStyle.Color = Color.Black

            .ChartData.SeriesList(10).LineStyle.Color = Color.Black
            .ChartData.SeriesList(10).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
            .ChartData.SeriesList(10).LineStyle.Thickness = 2

            .ChartData.SeriesList(11).SymbolStyle.Shape = SymbolShapeEnum.Box
            .ChartData.SeriesList(11).SymbolStyle.Size = 7
            .ChartData.SeriesList(11).SymbolStyle.Color = Color.Black

            .ChartData.SeriesList(11).LineStyle.Color = Color.Black
            .ChartData.SeriesList(11).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
            .ChartData.SeriesList(11).LineStyle.Thickness = 2

        End With
        With chrtNG18.ChartGroups(1)
            .ChartData.SeriesList(0).SymbolStyle.Shape = SymbolShapeEnum.Box
            .ChartData.SeriesList(0).SymbolStyle.Size = 7
            .ChartData.SeriesList(0).SymbolStyle.Color = Color.Black

            .ChartData.SeriesList(0).LineStyle.Color = Color.Black
            .ChartData.SeriesList(0).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Solid

        End With

    End Sub

    ''' <summary>
    ''' Rebuilds the fourteen labels of the critical chart, each tied to a series point by data
    ''' index: a/t labels for series 0 to 8, Rupture and Leak on series 9, the SMYS labels on series
    ''' 10 and 11, and the limit label on group 1.
    ''' </summary>
    Private Sub NG18CritLabels(ByRef chrtNG18 As C1.Win.C1Chart.C1Chart)
        Dim fAR As Single
        Dim iRisk As Short
        Dim labNG18 As C1.Win.C1Chart.LabelsCollection
        labNG18 = chrtNG18.ChartLabels.LabelsCollection
        labNG18.RemoveAll()
        ' ********************************************************
        ' ASSOCIATE LABEL NG18 ELEVATION WITH A DATA POINT
        '            AND DEFINE LABELS FOR EACH CURVE
        '*********************************************************
        ' ********************************************************
        '                    RISK LABELS GENERATION
        ' ********************************************************
        fAR = 0.1
        For iRisk = 1 To 13
            labNG18.AddNewLabel()
            With labNG18.Item(iRisk - 1)
                .Name = "Dropped"
                If iRisk < 10 Then
                    .Text = "a/t (" & Math.Round(fAR, 1).ToString & ")"

                    .AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
                    .AttachMethodData.GroupIndex = 0
                    .AttachMethodData.SeriesIndex = iRisk - 1
                    .AttachMethodData.PointIndex = 11
                    .Compass = C1.Win.C1Chart.LabelCompassEnum.NorthEast
                    .Offset = 5
                    .Connected = False
                    .Visible = True
                ElseIf iRisk = 10 Then
                    .Text = "Rupture"
                    .Style.ForeColor = Color.Red
                    .AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
                    .AttachMethodData.GroupIndex = 0
                    .AttachMethodData.SeriesIndex = iRisk - 1
                    .AttachMethodData.PointIndex = 2
                    .Compass = C1.Win.C1Chart.LabelCompassEnum.NorthEast
                    .Offset = 5
                    .Connected = False
                    .Visible = True
                ElseIf iRisk = 11 Then
                    .Text = "Leak"
                    .Style.ForeColor = Color.Red
                    .AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
                    .AttachMethodData.GroupIndex = 0
                    .AttachMethodData.SeriesIndex = iRisk - 2
                    .AttachMethodData.PointIndex = 3
                    .Compass = C1.Win.C1Chart.LabelCompassEnum.SouthWest
                    .Offset = 5
                    .Connected = False
                    .Visible = True
                ElseIf iRisk = 12 Then
                    .Text = "100% SMYS"
                    .AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
                    .AttachMethodData.GroupIndex = 0
                    .AttachMethodData.SeriesIndex = iRisk - 2
                    .AttachMethodData.PointIndex = 11
                    .Compass = C1.Win.C1Chart.LabelCompassEnum.West
                    .Offset = 5
                    .Connected = False
                    .Visible = True
                ElseIf iRisk = 13 Then
                    .Text = "50% SMYS"
                    .AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
                    .AttachMethodData.GroupIndex = 0
                    .AttachMethodData.SeriesIndex = iRisk - 2
                    .AttachMethodData.PointIndex = 11
                    .Compass = C1.Win.C1Chart.LabelCompassEnum.West
                    .Offset = 5
                    .Connected = False
                    .Visible = True
                End If
            End With
            fAR = fAR + 0.1
        Next iRisk

        ' Index 13 follows the thirteen loop labels at indices 0 to 12.
        labNG18.AddNewLabel()
        With labNG18.Item(13)
            .Name = "Dropped"
            .Text = "Flow Stress Dependence Limit"
            .AttachMethod = C1.Win.C1Chart.AttachMethodEnum.DataIndex
            .AttachMethodData.GroupIndex = 1
            .AttachMethodData.SeriesIndex = 0
            .AttachMethodData.PointIndex = 1
            .Compass = C1.Win.C1Chart.LabelCompassEnum.NorthEast
            .Offset = 5
            .Connected = False
            .Visible = True
        End With


    End Sub

End Module
