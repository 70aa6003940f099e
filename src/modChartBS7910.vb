''' <summary>
''' This module holds the values last passed in by the SetBS7910ChartVals routines and draws them on
''' a C1Chart. Each setter fills only its own fields, so each chart routine reads whatever the most
''' recent calls left in the rest.
''' </summary>
Module modChartBS7910

#Region "Module-level Variable Declarations"

    'Variables used to hold incoming values (i.e., x, f_cFracRes) 
    Private miFlawType As Short
    Private miUnits As Short
    Private mf_atFracRes(,) As Single
    Private mf_cFracRes(,) As Single
    Private miModule As Short

    'Variables used to hold incoming values (i.e., x, f_cFracRes) 
    'when plotting a curve
    Private mfPlotLr() As Single
    Private mfPlotDelr() As Single
    Private miFracGeoOpts As Short
    Private mfRfracRatio As Single
    Private mfLoadRatio As Single
    Private mfLrmax As Single
    Private mfPlotLrLine() As Single
    Private mfPlotDelrLine() As Single
    Private msFracStatus As String
    Private md_aDepth() As Double
    Private md_cLength() As Double
    Private mfLife() As Single
    Private mfWallThickForm As Single
    ''' <summary>
    ''' This is the index into mfLife at which fracture is reached.
    ''' </summary>
    Private ml_FracFail As Long
    ''' <summary>
    ''' mfCnt is compared with md_aDepth's upper bound to choose the fracture line pattern.
    ''' </summary>
    Private mfCnt As Single   'Used as a counter 
    Private miLoadType As Short

#End Region

#Region "Single Point Chart - Assessment: Procedure for setting incoming values"

    '************************************************************************************
    '*  Name: SetBS7910ChartValsSingle                                                  *
    '*                                                                                  *
    '*  Purpose: This subroutine takes incoming values and sets them to                 *
    '*           modChartBS7910 module level declared variables for use in              *
    '*           creating plots on the Plot 1 and Plot 2 tabs on the                    *
    '*           frmMain                                                                *
    '************************************************************************************
    Public Sub SetBS7910ChartValsSingle(ByVal iFlawType As Short, ByVal iUnits As Short, _
           ByVal f_atFracRes As Single(,), _
           ByVal f_cFracRes As Single(,), _
           ByVal iModule As Short)

        'Pass btn in from ctl or module call.
        miFlawType = iFlawType
        miUnits = iUnits
        ' The array assignments keep references to the caller's arrays, so later changes by the
        ' caller show on the next redraw.
        mf_atFracRes = f_atFracRes
        mf_cFracRes = f_cFracRes
        ' miModule is set only here; the other setters leave it unchanged.
        miModule = iModule  'Used to determine where call came from

    End Sub

#End Region

#Region "Fracture Plot Line Chart: Procedure for setting incoming values"

    '************************************************************************************
    '*  Name: SetBS7910ChartValsFtg                                                     *
    '*                                                                                  *
    '*  Purpose: This subroutine takes incoming values and sets them to                 *
    '*           modChartBS7910 module level declared variables for use in              *
    '*           creating plots on the Plot 1 and Plot 2 tabs on the                    *
    '*           frmMain                                                                *
    '************************************************************************************
    Public Sub SetBS7910ChartValsFtg(ByVal iFlawType As Short, ByVal iUnits As Short, _
                                   ByRef fPlotLr() As Single, _
                                   ByRef fPlotDelr() As Single, _
                                   ByVal iFracGeoOpts As Short, _
                                   ByVal fRfracRatio As Single, _
                                   ByVal fLoadRatio As Single, _
                                   ByVal fLrmax As Single, _
                                   ByRef fPlotLrLine() As Single, _
                                   ByRef fPlotDelrLine() As Single, _
                                   ByVal sFracStatus As String, _
                                   ByVal d_aDepth() As Double, _
                                   ByVal d_cLength() As Double, _
                                   ByRef fLife() As Single, _
                                   ByVal fWallThickForm As Single, _
                                   ByVal l_FracFail As Long, _
                                   ByVal fCnt As Single)

        'Pass btn in from ctl or module call.
        miFlawType = iFlawType
        miUnits = iUnits
        mfPlotLr = fPlotLr
        mfPlotDelr = fPlotDelr
        miFracGeoOpts = iFracGeoOpts
        mfRfracRatio = fRfracRatio
        mfLoadRatio = fLoadRatio
        mfLrmax = fLrmax
        mfPlotLrLine = fPlotLrLine
        mfPlotDelrLine = fPlotDelrLine
        msFracStatus = sFracStatus
        md_aDepth = d_aDepth
        md_cLength = d_cLength
        mfLife = fLife
        mfWallThickForm = fWallThickForm
        ml_FracFail = l_FracFail
        mfCnt = fCnt

    End Sub

#End Region

#Region "Critical Plot Chart: Procedure for setting incoming values"

    '************************************************************************************
    '*   Name: SetBS7910ChartValsCrit                                                   *
    '*                                                                                  *
    '*  Purpose: This subroutine takes incoming values and sets them to                 *
    '*           modChartBS7910 module level declared variables for use in              *
    '*           creating plots on the tabs on the frmMain and frmWPS                   *
    '************************************************************************************
    Public Sub SetBS7910ChartValsCrit(ByVal iUnits As Short, _
        ByVal iFlawType As Short, _
        ByRef f_atFracRes As Single(,), _
        ByRef f_cFracRes As Single(,), _
        ByVal iLoadType As Short)

        'Pass btn in from ctl or module call.
        miUnits = iUnits
        miFlawType = iFlawType
        mf_atFracRes = f_atFracRes
        mf_cFracRes = f_cFracRes
        ' miLoadType is set only here, and it chooses the legend prefix.
        miLoadType = iLoadType


    End Sub

#End Region

#Region "Critical Plot Line Chart for Applied Stress - %SMYS - Regular iFracForm"

    'This chart displays acceptable area under the curve.
    'No other curve is desired or required
    Public Sub CriticalPlotLine_TE(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart, _
                                   ByRef bResults As Boolean)

#Region "Declare Local Variables"

        Dim fFacUnits As Single
        Dim iFlaw As Short
        Dim i As Short
        Dim z(9) As PointF

#End Region

        'Set flaw type (for 2a)
        If miFlawType = 2 Then iFlaw = 2 Else iFlaw = 1

        ' Only inch results with bResults False are divided by IN_MM. With bResults True, values
        ' are plotted as stored.
        If miUnits = 1 And (Not bResults) Then
            fFacUnits = IN_MM
        Else
            fFacUnits = 1
        End If

        With chrtBS7910.ChartGroups(0).ChartData.SeriesList
            'Initialize the first series
            .RemoveAll()
            .AddNewSeries()

            'Set values in first series of chart
            For i = 1 To 10
                'Account for flaw type 2a
                z(i - 1).X = mf_atFracRes(1, i)
                ' Rounding to 3 places happens before the unit division, so inch values may carry
                ' more decimals. Example: type 2 with c = 3.1416 gives 6.2832, plotted as 6.283
                ' mm.
                z(i - 1).Y = Math.Round(iFlaw * mf_cFracRes(1, i), 3) / fFacUnits
            Next i
            .Item(0).PointData.CopyDataIn(z)
        End With

        With chrtBS7910.ChartGroups(0).ChartData.SeriesList(0)
            'Set chart properties for plot
            .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
            .SymbolStyle.Size = 7
            .SymbolStyle.Color = System.Drawing.Color.Purple
            .LineStyle.Color = System.Drawing.Color.Purple
            .LineStyle.Thickness = 1
        End With

        'Remove and data from the 2nd group
        chrtBS7910.ChartGroups(1).ChartData.SeriesList.RemoveAll()

        'Set font size for the axis labels and set the precision ("#,###.00") format for the y-axis
        SetFracAxes(chrtBS7910)

    End Sub

#End Region

#Region "Procedure for setting Fracture Axes on TE plots"

    Private Sub SetFracAxes(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        Dim sXLbl As String = ""
        Dim sYLbl As String = ""

        'Set labels for the x- and y-axes 
        GetFracAxisLbls(sXLbl, sYLbl)

        With chrtBS7910
            .Header.Text = "Critical Flaw Size Chart"
            .ChartArea.AxisX.Text = sXLbl
            .ChartArea.AxisY.Text = sYLbl
            ' miModule is set only by SetBS7910ChartValsSingle. A negative value hides the bitmap;
            ' otherwise its visibility is left as it was.
            If miModule < 0 Then
                frmMain.picDelrBmp.Visible = False
            End If
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisX.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .ChartArea.AxisX.AnnoFormatString = "#,###.0"
            ' The depth ratio axis is capped at 1.0, and Y starts at 0 with an automatic maximum.
            .ChartArea.AxisX.Max = 1.0
            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisY.Min = 0
        End With

    End Sub

#End Region

#Region "Procedure for getting TE plot axis labels"

    '****************************************************************************************************
    '*  Name: GetFracAxisLbls                                                                           *
    '*                                                                                                  *
    '*  Purpose: This procedure takes the axes labels for the TE plots and returns back to caller       *
    '*       and used for Single and Critical Flaw Size Plots in modChartBS7910                         *
    '****************************************************************************************************
    Private Sub GetFracAxisLbls(ByRef sXLbl As String, _
                                ByRef sYLbl As String)

        Dim sDfltUnits As String

        'message units
        If miUnits = 0 Then sDfltUnits = "[mm]" Else sDfltUnits = "[in]"

        ' Types 1 and 3 plot depth ratio against 2c. Type 2 plots 2a, and any other type plots a,
        ' against fraction of applied stress.
        If miFlawType = 3 Then
            sXLbl = "Flaw Depth Ratio, 2a/t"
            sYLbl = "Flaw Length, 2c " & sDfltUnits
        ElseIf miFlawType = 1 Then
            sXLbl = "Flaw Depth Ratio, a/t"
            sYLbl = "Flaw Length, 2c " & sDfltUnits
        ElseIf miFlawType = 2 Then
            sXLbl = "Fraction of Applied Stress"
            sYLbl = "Flaw Length, 2a " & sDfltUnits
        Else
            sXLbl = "Fraction of Applied Stress"
            sYLbl = "Flaw Length, a " & sDfltUnits
        End If

    End Sub

#End Region

#Region "Fracture Plot Line Chart: Procedure used to plot values on the plot line chart"

    '*************************************************************************
    '* Name: FracturePlotLine                                                *
    '*                                                                       *
    '* Purpose: This procedure sets the fracture plot line chart.            *
    '*          It also handles the curve rendering in the                   *
    '*          ChartBS7910.ChartRenderCustom event procedure.               *
    '*************************************************************************
    Public Sub FracturePlotLine(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

#Region "Declare Local Variables"

        Dim x1 As Integer
        Dim i As Integer
        Dim j As Integer

#End Region

        'Initialize the number of points for the plot
        x1 = mfPlotLr.GetUpperBound(0)

        'Establish the ChartData object
        With chrtBS7910.ChartGroups(0).ChartData.SeriesList
            'Initialize the first series
            .RemoveAll()
            .AddNewSeries()
            Dim PointsArray As PointF() = CType(Array.CreateInstance(GetType(PointF), x1), PointF())

            'Set values in first series of chart
            For i = 1 To x1
                PointsArray(i - 1).X = mfPlotLr(i)
                PointsArray(i - 1).Y = mfPlotDelr(i)
            Next i
            .Item(0).PointData.CopyDataIn(PointsArray)
        End With

        ' Group 1 holds the single assessed point. Option 0 places it at the computed load and
        ' fracture ratios, and 1 places it on the last point of the fracture plot line. Any other
        ' value leaves group 1 as it was, but FinalPlotLineProps still styles its first series, so
        ' one must exist.
        If miFracGeoOpts = 0 Then

            'Allow calculated value to print on the sfratio.pct (bitmap)

            'Change ChartData object to plot location of ratios
            With chrtBS7910.ChartGroups(1).ChartData.SeriesList
                'Intialize the second series.
                .RemoveAll()
                .AddNewSeries()
                Dim PointsArray As PointF() = CType(Array.CreateInstance(GetType(PointF), 1), PointF())

                'Assign axis ratio points
                If mfRfracRatio > 1.1 Then
                    PointsArray(0).Y = 1.1
                Else
                    PointsArray(0).Y = mfRfracRatio
                End If

                'Also plot x terms, incase something is outside axis
                If (mfLoadRatio > mfLrmax) Then
                    PointsArray(0).X = mfLrmax + 0.05
                Else
                    PointsArray(0).X = mfLoadRatio  'Remains Fatigue life in years
                End If

                .Item(0).PointData.CopyDataIn(PointsArray)
            End With


        ElseIf miFracGeoOpts = 1 Then

            ' assumes fracture occurred somewhere on fracture plot line
            'Change ChartData object to plot location of ratios
            With chrtBS7910.ChartGroups(1).ChartData.SeriesList
                'Intialize the second series.
                j = mfPlotLrLine.GetUpperBound(0)
                .RemoveAll()
                .AddNewSeries()
                Dim PointsArray As PointF() = CType(Array.CreateInstance(GetType(PointF), 1), PointF())

                'Assign axis ratio points
                If mfPlotLrLine(j) <= mfLrmax Then
                    PointsArray(0).X = mfPlotLrLine(j)
                Else
                    PointsArray(0).X = mfLrmax
                End If

                'X value
                If mfPlotDelrLine(j) <= 1.1 Then
                    PointsArray(0).Y = mfPlotDelrLine(j)
                Else
                    PointsArray(0).Y = 1.1
                End If
                .Item(0).PointData.CopyDataIn(PointsArray)
            End With
        End If

        ' FinalPlotLineProps styles series 0 of both groups, so both must exist by now.
        FinalPlotLineProps(chrtBS7910)

    End Sub

#End Region

#Region "Final Plot Line Chart properties are set"

    Private Sub FinalPlotLineProps(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        Dim iTempCnt As Integer = mfPlotLr.GetUpperBound(0)

        'Set new properties for FRACTURE plot line chart
        'When failure does not occur call following properties
        'Set axes and labels for plot line chart
        With chrtBS7910
            'Remove labels
            .ChartLabels.LabelsCollection.RemoveAll()
            .Header.Text = "Failure Assessment Diagram"
            .ChartArea.AxisY.Text = "Fracture Ratio, "
            .ChartArea.AxisX.Text = "Load Ratio, Lr"

            'Set values for FRACTURE plot line chart
            .ChartArea.AxisX.Max = mfPlotLr(iTempCnt) + 0.1
            .ChartArea.AxisY.Max = 1.2
            .ChartArea.AxisX.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .ChartArea.AxisX.AnnoFormatString = "#,###.0"
            .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .ChartArea.AxisY.AnnoFormatString = "#,###.0"

            .ChartArea.AxisY2.Visible = False
            .ChartArea.AxisY2.Max = 1.2
        End With

        'Set the pictureboxes to visible
        frmMain.picDelrBmp.Visible = True

        'Set plot properties for the first series - Assessment Data Series
        With chrtBS7910.ChartGroups(0).ChartData.SeriesList(0)
            .SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.None
            .SymbolStyle.Size = 7
            .SymbolStyle.Color = System.Drawing.Color.Purple
            .LineStyle.Color = System.Drawing.Color.Purple
        End With

        'Set plot properties for the plot point(s)
        With chrtBS7910
            .ChartGroups(1).ChartData.SeriesList(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
            .ChartGroups(1).ChartData.SeriesList(0).SymbolStyle.Size = 7
            .ChartGroups(1).ChartData.SeriesList(0).SymbolStyle.Color = System.Drawing.Color.Red
            .ChartArea.AxisY.Min = 0
            .ChartArea.AxisY2.Min = 0
            ' In C1Chart, group 1 is drawn against AxisY2. Pinning the hidden Y2 to the same 0 to
            ' 1.2 range as Y keeps the assessed point on the curve's scale.
            .ChartArea.AxisY2.Max = .ChartArea.AxisY.Max

            'Turn off legend for FTG-INPUT chart
            .Legend.Visible = False
        End With

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure used to display fatigue crack growth when stresses exist outside the plot line curve"

    '***************************************************************************************************
    '*   Name: FatiguePlotLine                                                                         *
    '*                                                                                                 *
    '*  Purpose: This subroutine displays FCG when unsafe where failure occurs.                        *
    '*           Values are passed by: fatpgm; btChartBtn_Click, value                                 *
    '*            Module:  ChartBS7910; btnChtFtg_Click; btnExtraLife_Click; btnExit_Click           *
    '***************************************************************************************************
    Public Sub FatiguePlotLine(ByRef iChart As Short, ByVal mbButtChart As Boolean, _
                            ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        'Set flaw type (for 2a)
        If miFlawType = 2 Or miFlawType = 4 Then
            ' iChart is ByRef, so the caller also sees it switched to the length chart for flaw
            ' types 2 and 4. Depth titles and axes are set only for types 1 and 3.
            iChart = 2
        End If

        ' UCase makes the status test case-insensitive, and mbButtChart forces the growth chart
        ' whatever the status. Otherwise the failure assessment diagram is drawn.
        If UCase(msFracStatus) = "UNSAFE" Or mbButtChart Then
            'If transition life then plot fatigue crack growth to transition life;
            'otherwise, assume failure occurs prior to reaching transition life
            ChartFatigueUnsafe(iChart, chrtBS7910)
        Else
            FracturePlotLine(chrtBS7910)
        End If

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Main procedure used to call procedures to set parameters and display fatigue crack growth during failure"

    '*******************************************************************************************
    '*  Name: ChartFatigueUnsafe                                                               *
    '*                                                                                         *
    '*  Purpose: This subroutine charts values when failure is expected to occur               *
    '*           prior to the transition life.                                                 *
    '*           Values are passed by: fatpgm; btnExtraLife_Click; btnExit_Click               *
    '*            Module: ChartFatigueUnsafe; btChartBtn_Click; ChartDisplayFtg               *
    '*******************************************************************************************
    Public Sub ChartFatigueUnsafe(ByVal iChart As Short, ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

#Region "Declare Local Variables"

        Dim fXAxisPts() As Single
        Dim fYAxisPts() As Single
        Dim lPlotPoints As Integer
        Dim lPoints As Integer

#End Region

        'Set local variables
        ReDim fXAxisPts(0)
        ReDim fYAxisPts(0)
        ' md_aDepth's upper bound sets the point count. md_cLength and mfLife need at least as
        ' many entries, since index lPoints and lower are read from them.
        lPoints = md_aDepth.GetUpperBound(0)

        'Set chart titles and axes
        SetFracChartTitles(iChart, chrtBS7910)

        FracChartFormatAxes(chrtBS7910, iChart, lPoints)

        'Fill arrays, fXAxisPts and fYAxisPts, with appropriate points for plotting
        FracChartGetPlotPoints(iChart, lPoints, lPlotPoints, fXAxisPts, fYAxisPts)

        ' FracChartData trims group 0 to its first series and empties group 1, so it must run
        ' before SetFracChartGroup2 adds the fracture line.
        FracChartData(chrtBS7910, lPlotPoints, fXAxisPts, fYAxisPts)

        'Set properties of second chart group
        SetFracChartGroup2(chrtBS7910, iChart)

        'Set symbol properties for the first chart group
        SetFracChartSymbol(chrtBS7910)

        'Set Y2 axis properties; if surface embed, set Y1 axisy
        SetFracChartYMinMaxVals(chrtBS7910)

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure used to set title and axes labels on the fatigue crack growth plot"

    '**********************************************************************************
    '*         Name: SetFracChartTitles                                               *
    '*                                                                                *
    '*      Purpose: This subroutine sets the chart titles for fracture plots.        *
    '*               As of October 2000 supposedly can handle multiple charts but     *
    '*               currently there is only 1 for FCG                                *
    '*               Values are passed by: ()                                         *
    '*               Module:  ChartFatigueUnsafe                                      *
    '**********************************************************************************
    Private Sub SetFracChartTitles(ByVal iChart As Short, _
                                   ByRef chrtFrac As C1.Win.C1Chart.C1Chart)

#Region "Declare Local Variables"

        Dim sAxisTitle As String
        Dim sUnitsMsg As String

#End Region

        'Initialize local variables
        sAxisTitle = ""

        'Remove labels
        With chrtFrac
            .ChartLabels.LabelsCollection.RemoveAll()

            .Header.Text = "Fatigue Flaw Growth"
            ' Depth titles exist only for flaw types 1 and 3. For other types the Y title stays
            ' empty.
            If iChart = 1 Then
                'Flaw Depth
                .ChartArea.AxisX.Text = "Fatigue Life [yrs]"
                If miUnits = 0 Then sUnitsMsg = "[mm]" Else sUnitsMsg = "[in]"
                If miFlawType = 1 Then  '[a]
                    sAxisTitle = "Flaw Depth, a " & sUnitsMsg
                End If
                If miFlawType = 3 Then      '[2a]
                    sAxisTitle = "Flaw Depth, 2a " & sUnitsMsg
                End If
            Else
                'Flaw Length
                .ChartArea.AxisX.Text = "Fatigue Life [yrs]"
                If miUnits = 0 Then sUnitsMsg = "[mm]" Else sUnitsMsg = "[in]"
                If miFlawType = 1 Or miFlawType = 3 Then
                    sAxisTitle = "Flaw Length, 2c " & sUnitsMsg
                ElseIf miFlawType = 2 Then
                    sAxisTitle = "Flaw Length, 2a " & sUnitsMsg
                Else
                    sAxisTitle = "Flaw Length, a " & sUnitsMsg
                End If
            End If

            'Set axis labels
            .ChartArea.AxisY.Text = sAxisTitle
        End With

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure used to set axes parameters on the fatigue crack growth plot"

    '**********************************************************************************
    '*            Name: FracChartFormatAxes                                           *
    '*                                                                                *
    '*         Purpose: This subroutine sets chart axes properties                    *
    '*                  Values are passed by: ChartFatigueUnsafe ( )                  *
    '*                  Module:  ChartBS7910                                          *
    '**********************************************************************************
    Private Sub FracChartFormatAxes(ByRef chrtFR2 As C1.Win.C1Chart.C1Chart, ByVal iChart As Short, _
                                    ByVal lPoints As Integer)

        'Set Fatigue crack growth chart variables
        With chrtFR2
            ' The axis runs one year past the life at entry lPoints, which is two entries beyond
            ' the last plotted point. Example: 3650 days gives 10.00 + 1 = 11 years.
            .ChartArea.AxisX.Max = Math.Round(mfLife(lPoints) / 365, 2) + 1
            .ChartArea.AxisX.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .ChartArea.AxisX.AnnoFormatString = "#,###.00"
            .ChartArea.AxisX.AutoMajor = True

            'Hide bitmap
            frmMain.picDelrBmp.Visible = False

            'Set fatigue crack growth chart variables
            If iChart = 1 Then         '   Flaw depth or 2a
                If miUnits = 0 Then
                    .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                    .ChartArea.AxisY.AnnoFormatString = "#,###.00"
                    If miFlawType = 1 Then  '[a]
                        ' The mm depth axis rounds to the nearest whole mm and adds 1, so a final
                        ' depth of 6.4 mm gives a maximum of 7. Only flaw types 1 and 3 set it
                        ' here; any other type keeps the previous maximum.
                        .ChartArea.AxisY.Max = Math.Round(md_aDepth(lPoints)) + 1
                    ElseIf miFlawType = 3 Then      '[2a]
                        .ChartArea.AxisY.Max = Math.Round(2 * md_aDepth(lPoints)) + 1
                    End If
                Else
                    .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                    .ChartArea.AxisY.AnnoFormatString = "#,###.000"
                    ' Inch axes are not rounded. They are only padded by 0.005 in above the
                    ' converted final size, matching the three decimals shown.
                    If miFlawType = 3 Then      '[2a]
                        .ChartArea.AxisY.Max = 2 * md_aDepth(lPoints) / IN_MM + 0.005   'round up one place - in inch
                    Else
                        .ChartArea.AxisY.Max = md_aDepth(lPoints) / IN_MM + 0.005   'round up one place - in inch
                    End If
                End If
            ElseIf iChart = 2 Then     '   Flaw Length
                If miUnits = 0 Then
                    .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                    .ChartArea.AxisY.AnnoFormatString = "#,###.0"
                    ' Example: c = 12.34 mm gives 2c = 24.68, rounded to 24.7, so the maximum is
                    ' 25.7 mm. 2c also bounds type 4, which plots c alone.
                    .ChartArea.AxisY.Max = Math.Round(2 * md_cLength(lPoints), 1) + 1    ' Round up one place of 2c or 2a
                Else
                    .ChartArea.AxisY.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                    .ChartArea.AxisY.AnnoFormatString = "#,###.000"
                    .ChartArea.AxisY.Max = 2 * md_cLength(lPoints) / IN_MM + 0.005      ' Round up one place of 2c or 2a; inches
                End If
            End If
        End With

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure used to set scatter plot points on the fatigue crack growth plot"

    '**********************************************************************************
    '*        Name: FracChartGetPlotPoints                                            *
    '*                                                                                *
    '*     Purpose: This subroutine sets points to be plotted on the chart.           *
    '*              Values are passed by: ChartFatigueUnsafe ( )                      *
    '*              Module:  ChartBS7910                                              *
    '**********************************************************************************
    Private Sub FracChartGetPlotPoints(ByVal iChart As Short, _
                                       ByVal lPoints As Integer, _
                                       ByRef lPlotPoints As Integer, _
                                       ByRef fXAxisPts() As Single, _
                                       ByRef fYAxisPts() As Single)

#Region "Declare Local Variables"

        Dim sngx As Single
        Dim lTmpCnt As Integer
        Dim i As Integer

#End Region

        'Set Fatigue crack growth chart variables
        If lPoints >= 202 Then
            ' Above 201 usable entries, the growth history is thinned to 200 plotted points by
            ' stepping sngx entries at a time. Example: lPoints = 402 gives sngx = (402 - 2) / 200
            ' = 2, so i = 0 to 199 reads entries 1, 3, ..., 399, and the final slot is then
            ' overwritten with entry 400.
            sngx = (lPoints - 2) / 200
            lPlotPoints = 200
        Else
            ' Below that, entries 1 to lPoints - 2 are used as they are. In both branches the last
            ' two entries, lPoints - 1 and lPoints, are never plotted.
            lPlotPoints = lPoints - 2
        End If

        ' Both arrays are 1-based. Slots 1 to lPlotPoints are filled and slot 0 stays zero.
        ' FracChartData reads only slot 1 onward.
        ReDim fXAxisPts(lPlotPoints)
        ReDim fYAxisPts(lPlotPoints)

        For i = 0 To lPlotPoints - 1
            If lPoints >= 202 Then
                ' 199 * sngx is always less than lPoints - 2, so after rounding and adding 1 the
                ' loop never reads past entry lPoints - 2.
                lTmpCnt = CInt(Math.Round(i * sngx))
            Else
                lTmpCnt = i
            End If

            'Plot fracture life axis
            fXAxisPts(i + 1) = mfLife(lTmpCnt + 1) / 365

            'Plot flaw size axis as function of flaw type
            'Plot flaw size axis if not 2c condition
            If iChart = 1 Then
                'Plot flaw depth (based on flaw type)
                If miFlawType <> 3 Then
                    fYAxisPts(i + 1) = md_aDepth(lTmpCnt + 1)
                Else
                    fYAxisPts(i + 1) = 2 * md_aDepth(lTmpCnt + 1)
                End If
            Else
                'Plot flaw length (based on flaw type)
                'Plot flaw size axis if not 2c condition
                If miFlawType <> 4 Then
                    fYAxisPts(i + 1) = 2 * md_cLength(lTmpCnt + 1)
                Else
                    fYAxisPts(i + 1) = md_cLength(lTmpCnt + 1)
                End If
            End If
        Next i

        'Always plot last point
        fXAxisPts(lPlotPoints) = mfLife(lPoints - 2) / 365
        If iChart = 1 Then
            'Plot flaw depth (based on flaw type)
            If miFlawType <> 3 Then
                fYAxisPts(lPlotPoints) = md_aDepth(lPoints - 2)
            Else
                fYAxisPts(lPlotPoints) = 2 * md_aDepth(lPoints - 2)
            End If
        Else
            'Plot flaw length (based on flaw type)
            'Plot flaw size axis if not 2c condition
            If miFlawType <> 4 Then
                fYAxisPts(lPlotPoints) = 2 * md_cLength(lPoints - 2)
            Else
                fYAxisPts(lPlotPoints) = md_cLength(lPoints - 2)
            End If
        End If

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure that sets first chart data on the fatigue crack growth plot"

    '**********************************************************************************
    '*            Name: FracChartData                                                 *
    '*                                                                                *
    '*         Purpose: This subroutine sets the first chart data                     *
    '*                  Values are passed by: ChartFatigueUnsafe ( )                  *
    '*                  Module:  ChartBS7910                                          *
    '**********************************************************************************
    Private Sub FracChartData(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart, ByRef lPlotPoints As Integer, _
                              ByRef fXAxisPts() As Single, ByRef fYAxisPts() As Single)

#Region "Declare Local Variables"

        Dim lPts As Integer
        Dim fFacUnits As Single

#End Region

        'Set divide factors based on user-designated units
        If miUnits = 0 Then fFacUnits = 1 Else fFacUnits = IN_MM

        With chrtBS7910
            'Remove labels
            .ChartLabels.LabelsCollection.RemoveAll()

            'Establish the ChartData object
            With .ChartGroups(0).ChartData.SeriesList
                'Remove unwanted series
                Dim numSeries As Short = .Count
                ' Only the first series of group 0 is kept, so its earlier settings carry over. At
                ' least one series must already exist, because Item(0) is written below.
                Do While numSeries > 1
                    .RemoveAt(.Count - 1)
                    numSeries = .Count
                Loop

                'Remove existing series from second chart group, chart tails
                chrtBS7910.ChartGroups(1).ChartData.SeriesList.RemoveAll()

                ' One point is made per slot, 1 to lPlotPoints. Slot 0 of the input arrays is
                ' skipped.
                Dim PointsArray As PointF() = CType(Array.CreateInstance(GetType(PointF), lPlotPoints), PointF())

                'Set values in first series of chart
                For lPts = 1 To lPlotPoints
                    PointsArray(lPts - 1).X = fXAxisPts(lPts)
                    ' Y values arrive in mm and are divided by IN_MM for inches; fFacUnits is 1
                    ' for mm. When miModule is zero or more and giFracForm is 5, the value is
                    ' plotted without conversion.
                    If miModule < 0 Then
                        PointsArray(lPts - 1).Y = fYAxisPts(lPts) / fFacUnits
                    Else
                        If giFracForm <> 5 Then
                            PointsArray(lPts - 1).Y = fYAxisPts(lPts) / fFacUnits
                        Else
                            PointsArray(lPts - 1).Y = fYAxisPts(lPts)
                        End If
                    End If
                Next lPts
                .Item(0).LineStyle.Color = System.Drawing.Color.Purple
                .Item(0).PointData.CopyDataIn(PointsArray)
            End With

        End With

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure that sets second chart data on the fatigue crack growth plot"

    '**********************************************************************************
    '*         Name: SetFracChartGroup2                                               *
    '*                                                                                *
    '*      Purpose: This subroutine sets the second chart data                       *
    '*               Values are passed by: ChartFatigueUnsafe ( )                     *
    '*               Module:  ChartBS7910                                             *
    '**********************************************************************************
    Private Sub SetFracChartGroup2(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart, _
                                    Optional ByVal lFracLoop As Integer = 0)


        'Declare chart objects
        Dim ChartGrp As C1.Win.C1Chart.ChartGroup
        Dim SeriesList As C1.Win.C1Chart.ChartDataSeriesCollection

        Dim FracImpendPointsArray(1) As PointF
        'If Acceptable show partial line

        ChartGrp = chrtBS7910.ChartGroups(1)        ' Chart tailing
        SeriesList = ChartGrp.ChartData.SeriesList

        ' FracChartData emptied group 1, so this new series is index 0. Running this before
        ' FracChartData would style an older series instead.
        SeriesList.AddNewSeries()
        SeriesList(0).LineStyle.Color = System.Drawing.Color.Red

        ' mfCnt - 1 <> upper bound - 1 reduces to mfCnt <> upper bound of md_aDepth. Example: with
        ' an upper bound of 400, an acceptable run with mfCnt = 400 gets a solid line and any
        ' other count a dashed one. Any other status is solid. msFracStatus must not be Nothing
        ' here, because ToUpper is called on it.
        If (msFracStatus.ToUpper() = "ACCEPTABLE") And mfCnt - 1 <> md_aDepth.GetUpperBound(0) - 1 Then
            SeriesList(0).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Dash
        Else
            SeriesList(0).LineStyle.Pattern = C1.Win.C1Chart.LinePatternEnum.Solid
        End If

        ' ml_FracFail indexes mfLife. Both ends share this X, so the series is a vertical line at
        ' the fracture life in years.
        FracImpendPointsArray(0).X = mfLife(ml_FracFail) / 365     ' in years
        FracImpendPointsArray(0).Y = 0
        FracImpendPointsArray(1).X = mfLife(ml_FracFail) / 365      ' in years

        ' ChartFatigueUnsafe passes its iChart here. The length chart (2) draws the fracture line
        ' to one unit above the Y maximum. The depth chart, or any other value, stops it at the
        ' wall thickness.
        If lFracLoop = 2 Then
            FracImpendPointsArray(1).Y = chrtBS7910.ChartArea.AxisY.Max + 1
        Else
            FracImpendPointsArray(1).Y = mfWallThickForm
        End If


        SeriesList(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.None
        SeriesList(0).PointData.CopyDataIn(FracImpendPointsArray)


    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure used to set the first chart group symbol style"

    '**********************************************************************************
    '*            Name: SetFracChartSymbol                                            *
    '*                                                                                *
    '*         Purpose: This subroutine sets the first chart data symbol style        *
    '*                  Values are passed by: ChartFatigueUnsafe ( )                  *
    '*                  Module:  ChartBS7910                                          *
    '**********************************************************************************
    Private Sub SetFracChartSymbol(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        With chrtBS7910.ChartGroups(0).ChartData.SeriesList(0).SymbolStyle

            .Shape = C1.Win.C1Chart.SymbolShapeEnum.None
            .Size = 7
            .Color = System.Drawing.Color.Purple

        End With

    End Sub

#End Region

#Region "Fatigue Unsafe Chart: Procedure used to set the Y1-and Y2 axes minimum and maximum values"

    '**********************************************************************************
    '*    Name: SetFracChartYMinMaxVals                                               *
    '*                                                                                *
    '*     Purpose: This subroutine sets the minimum and maximum values for the       *
    '*              frac plots on the Y1 and Y2 axes                                  *
    '*              Values are passed by: ChartFatigueUnsafe ( )                      *
    '*              Module:  ChartBS7910                                              *
    '**********************************************************************************
    Private Sub SetFracChartYMinMaxVals(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        With chrtBS7910
            .ChartArea.AxisY.AutoMin = True

            If gclsFracTab.miEmbedSurfIndex > 0 Then    'surface embedded flaw
                ' Example: a 7 mm maximum becomes 8. An inch maximum of 0.255 rounds to 0 and
                ' becomes 1.
                .ChartArea.AxisY.Max = Math.Round(.ChartArea.AxisY.Max) + 1
            End If

            ' Y2 carries the fracture line from group 1 and is scaled from its own data, hidden
            ' from view.
            .ChartArea.AxisY2.AutoMax = True
            .ChartArea.AxisY2.AutoMin = True
            .ChartArea.AxisY2.Visible = False

            'Turn legend off
            .Legend.Visible = False
        End With

    End Sub

#End Region

#Region "Critical Plot Line Chart for Applied Stress - %SMYS - Regular iFracForm"

    '************************************************************************************
    '*   Name: CriticalPlotLine                                                         *
    '*                                                                                  *
    '*  Purpose: This procedure plots the critical values from the                      *
    '*           f_atFracRes matrix                                                     *
    '*           variables: MATERIAL-MECH, PIPE, fractank.fgt, fillcrv.bas              *
    '*                                                                                  *
    '************************************************************************************
    Public Sub CriticalPlotLine(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

#Region "Declare Local Variables"

        Dim fUnits As Single
        Dim iFlaw As Short
        Dim iAngIncr As Short
        Dim i As Short
        Dim j As Short

#End Region

        'Initialize step increase which varies between leaks and no leaks
        'Download file leaks do not extrapolate data thus reduce plotted data
        'Other evaluations create black areas
        iAngIncr = 1
        'Initialize local variables
        If miUnits = 0 Then   ' mm
            'No factor needed for mm
            fUnits = 1.0
        Else        'INCHES
            'If Critical Flaw Size Chart
            If frmMain.tabFlawCheck.SelectedIndex = 3 Then
                fUnits = 1.0
            Else
                fUnits = IN_MM  'used for a's
            End If
        End If
        'Init flaw type factor - only for flaw types 1 and 3
        'All other calls from fatpgm remain in inches with this chart
        If miFlawType = 1 Then
            iFlaw = 1
        ElseIf miFlawType = 3 Then

            'Critical Flaw Size Chart
            If frmMain.tabFlawCheck.SelectedIndex = 3 Then
                iFlaw = 1
            Else
                iFlaw = 2
            End If
        End If

        'Critical Flaw Size Chart only plots 1 curve then return
        If frmMain.tabFlawCheck.SelectedIndex = 3 Then
            iAngIncr = 1
        Else
            iAngIncr = 2
        End If

        SetCritChrtProps(chrtBS7910)

        With chrtBS7910.ChartGroups(0).ChartData.SeriesList
            'Initialize the first series
            .RemoveAll()
            'One set of plots per series
            .AddNewSeries()
            .AddNewSeries()
            .AddNewSeries()
            .AddNewSeries()
            .AddNewSeries()

            Dim PointsArray1 As PointF() = CType(Array.CreateInstance(GetType(PointF), 9), PointF())
            Dim PointsArray2 As PointF() = CType(Array.CreateInstance(GetType(PointF), 9), PointF())
            Dim PointsArray3 As PointF() = CType(Array.CreateInstance(GetType(PointF), 9), PointF())
            Dim PointsArray4 As PointF() = CType(Array.CreateInstance(GetType(PointF), 9), PointF())
            Dim PointsArray5 As PointF() = CType(Array.CreateInstance(GetType(PointF), 9), PointF())

            'Set values in first series of chart

            'Pntr is always 1 (at_ratio) for the x vals
            For i = 1 To 5
                For j = 1 To 9
                    'Incr. for Proc 6 (external flaw)
                    'so plot all the data (regular fracgeo)
                    PointsArray1(j - 1).X = iFlaw * mf_atFracRes(1, j)
                    PointsArray2(j - 1).X = iFlaw * mf_atFracRes(1, j)
                    PointsArray3(j - 1).X = iFlaw * mf_atFracRes(1, j)
                    PointsArray4(j - 1).X = iFlaw * mf_atFracRes(1, j)
                    PointsArray5(j - 1).X = iFlaw * mf_atFracRes(1, j)
                    If i = 1 Then
                        ' Here unit division comes before rounding to 3 places. Example: off tab 3
                        ' in mm, c = 15.2346 gives 30.4692, plotted as 30.469.
                        PointsArray1(j - 1).Y = Math.Round((iAngIncr * mf_cFracRes(i, j)) / fUnits, 3)
                    ElseIf i = 2 Then
                        PointsArray2(j - 1).Y = Math.Round((iAngIncr * mf_cFracRes(i, j)) / fUnits, 3)
                    ElseIf i = 3 Then
                        PointsArray3(j - 1).Y = Math.Round((iAngIncr * mf_cFracRes(i, j)) / fUnits, 3)
                    ElseIf i = 4 Then
                        PointsArray4(j - 1).Y = Math.Round((iAngIncr * mf_cFracRes(i, j)) / fUnits, 3)
                    ElseIf i = 5 Then
                        PointsArray5(j - 1).Y = Math.Round((iAngIncr * mf_cFracRes(i, j)) / fUnits, 3)
                    End If
                Next j
            Next i


            .Item(0).PointData.CopyDataIn(PointsArray1)
            .Item(1).PointData.CopyDataIn(PointsArray2)
            .Item(2).PointData.CopyDataIn(PointsArray3)
            .Item(3).PointData.CopyDataIn(PointsArray4)
            .Item(4).PointData.CopyDataIn(PointsArray5)
        End With

        ' SetCritStyle and SetCritLegend index series 0 to 4, so they must follow the five
        ' AddNewSeries calls.
        SetCritStyle(chrtBS7910)

        'Set legend properties
        SetCritLegend(chrtBS7910)

        'Remove series from chart tailing group
        chrtBS7910.ChartGroups(1).ChartData.SeriesList.RemoveAll()

    End Sub

#End Region

#Region "Procedure used to set critical chart specific properties"

    Private Sub SetCritChrtProps(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        Dim sUnitsMsg As String = ""
        Dim sYlbl As String = ""

        ' Only type 3 is labelled 2a/t. The Y label is always 2c for every flaw type.
        If miFlawType = 3 Then      '[a, 2a]
            sYlbl = "Flaw Depth Ratio, 2a/t"
        Else     '[a]
            sYlbl = "Flaw Depth Ratio, a/t"
        End If

        If miUnits = 0 Then
            'Display mm unit
            sUnitsMsg = "Flaw Length, 2c [mm]"
        Else
            'Display inch unit
            sUnitsMsg = "Flaw Length, 2c [in]"
        End If

        'Set chart properties for fracture plots
        With chrtBS7910
            .Header.Text = "Critical Flaw Size Chart"

            .ChartArea.AxisX.Text = sYlbl
            .ChartArea.AxisY.Text = sUnitsMsg
            frmMain.picDelrBmp.Visible = False
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            .ChartArea.AxisY.AutoMax = True

            'Set chart properties for fracture plots
            .ChartArea.AxisX.Max = 1.0
            .ChartArea.AxisX.Min = 0
            .ChartArea.AxisX.AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            .ChartArea.AxisX.AnnoFormatString = "#,###.0"
        End With


    End Sub

#End Region

#Region "Procedure used to set critical chart style properties"

    Private Sub SetCritStyle(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        With chrtBS7910.ChartGroups(0).ChartData
            .SeriesList(0).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Box
            .SeriesList(0).SymbolStyle.Size = 7
            .SeriesList(0).SymbolStyle.Color = System.Drawing.Color.Red
            .SeriesList(0).LineStyle.Color = System.Drawing.Color.Red

            .SeriesList(1).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Dot
            .SeriesList(1).SymbolStyle.Size = 7
            .SeriesList(1).SymbolStyle.Color = System.Drawing.Color.Green
            .SeriesList(1).LineStyle.Color = System.Drawing.Color.Green

            .SeriesList(2).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Tri
            .SeriesList(2).SymbolStyle.Size = 7
            .SeriesList(2).SymbolStyle.Color = System.Drawing.Color.Blue
            .SeriesList(2).LineStyle.Color = System.Drawing.Color.Blue

            .SeriesList(3).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.VertLine
            .SeriesList(3).SymbolStyle.Size = 7
            .SeriesList(3).SymbolStyle.Color = System.Drawing.Color.Plum
            .SeriesList(3).LineStyle.Color = System.Drawing.Color.Plum

            .SeriesList(4).SymbolStyle.Shape = C1.Win.C1Chart.SymbolShapeEnum.Circle
            .SeriesList(4).SymbolStyle.Size = 7
            .SeriesList(4).SymbolStyle.Color = System.Drawing.Color.Pink
            .SeriesList(4).LineStyle.Color = System.Drawing.Color.Pink
        End With

    End Sub

#End Region

#Region "Procedure used to set critical chart legend"

    Private Sub SetCritLegend(ByRef chrtBS7910 As C1.Win.C1Chart.C1Chart)

        Dim sLoadTitle As String = ""

        ' Load types outside 0 to 3 leave the prefix empty, so the legend reads only the
        ' percentages.
        If miLoadType = 0 Then
            sLoadTitle = "Pressure = "
        ElseIf miLoadType = 1 Then
            sLoadTitle = "Stress = "
        ElseIf miLoadType = 2 Then
            sLoadTitle = "Axial = "
        ElseIf miLoadType = 3 Then
            sLoadTitle = "Moment = "
        End If
        chrtBS7910.Legend.Visible = True
        chrtBS7910.Legend.Compass = C1.Win.C1Chart.CompassEnum.East

        With chrtBS7910
            .ChartGroups(0).ChartData.SeriesList(0).Label = sLoadTitle & "100%"
            .ChartGroups(0).ChartData.SeriesList(0).LegendEntry = True
            .ChartGroups(0).ChartData.SeriesList(1).Label = sLoadTitle & "80%"
            .ChartGroups(0).ChartData.SeriesList(1).LegendEntry = True
            .ChartGroups(0).ChartData.SeriesList(2).Label = sLoadTitle & "60%"
            .ChartGroups(0).ChartData.SeriesList(2).LegendEntry = True
            .ChartGroups(0).ChartData.SeriesList(3).Label = sLoadTitle & "40%"
            .ChartGroups(0).ChartData.SeriesList(3).LegendEntry = True
            .ChartGroups(0).ChartData.SeriesList(4).Label = sLoadTitle & "20%"
            .ChartGroups(0).ChartData.SeriesList(4).LegendEntry = True
        End With

    End Sub

#End Region

End Module
