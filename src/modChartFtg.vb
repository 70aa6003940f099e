Option Strict Off
Option Explicit On

Imports C1.Win.C1Chart

Module modChartFtg
    Dim miFlawType As Short
    Dim mfCnt As Single
    Dim mfLife() As Single
    Dim md_aDepth() As Double
    Dim md_cLength() As Double
    Dim miUnits As Short

    ''' <summary>
    ''' The arrays are stored by reference, so later changes made by the caller show up in the next
    ''' chart.
    ''' </summary>
    Public Sub SetChrtFtgVars(ByVal iFlawType As Short, ByVal fCnt As Single, ByVal fLife() As Single, ByVal d_aDepth() As Double, ByVal d_cLength() As Double, ByVal iUnits As Short)
        'allow passing values from frmMain to modChartFtg
        miFlawType = iFlawType
        mfCnt = fCnt
        mfLife = fLife
        md_aDepth = d_aDepth
        md_cLength = d_cLength
        miUnits = iUnits
    End Sub

    ''' <summary>
    ''' iChrtType is ByRef, so forcing it to 2 for flaw types 2 and 4 also changes the caller's
    ''' variable.
    ''' </summary>
    Public Sub ChartFatigue(ByRef iChrtType As Short)
        'force length vs cycles chart for flaw types 2 and 4
        If miFlawType = 2 Or miFlawType = 4 Then
            iChrtType = 2
        End If
        'delete all point labels
        Call frmMain.chrtFtgTab.ChartLabels.LabelsCollection.RemoveAll()
        'enable flaw header
        frmMain.chrtFtgTab.Header.Visible = True

        ' The title is set after the flaw-type override so that types 2 and 4 get a length title.
        Call SetChrtCGDYaxisTitle(iChrtType)

        Dim dPts() As PointF
        Dim sng_AnnoDeltaY As Single
        Dim s As ChartDataSeriesCollection 'Sets
        Dim [iS] As Short ' i Size, number of sets
        Dim i1 As Integer 'index for points
        Dim lPoints As Integer
        Dim fSkip As Single
        Dim lSkip As Integer
        Dim fX() As Single
        Dim fY() As Single
        Dim lPtSize As Integer

        '===================================================================================================================================
        'Set X axis max
        lPtSize = mfCnt
        ' Clamped so that index lPtSize - 2, which holds the last life value, is never negative.
        If mfCnt < 2 Then lPtSize = 2
        Call SetChrtCGDXaxisLimits(lPtSize)

        '===================================================================================================================================
        'Set Y axis limits
        Call SetChrtCGDYaxisLimits(iChrtType, lPtSize)

        '===================================================================================================================================
        'Fatigue Crack Growth Data (x,y)
        If lPtSize >= 202 Then
            ' For example, a count of 402 gives fSkip = 2, so indices 1, 3, ..., 399 are sampled
            ' before the last point is replaced by index 400.
            fSkip = (lPtSize - 2) / 200
            lPoints = 200
        Else
            ' Below 202, every entry from index 1 to lPtSize - 2 is plotted. With a count of 2
            ' there is a single point, taken from index 0.
            If lPtSize > 2 Then               '2006.05.24
                lPoints = lPtSize - 2
            Else
                lPoints = lPtSize - 1
            End If
        End If

        'try to set X and Y values based on number of points
        'define X and Y arrays
        ReDim fX((lPoints))
        ' Index 0 of fX and fY is never filled; the points occupy indices 1 to lPoints.
        ReDim fY((lPoints))
        For i1 = 0 To lPoints - 1
            If lPtSize >= 202 Then
                lSkip = Math.Round(i1 * fSkip)
            Else
                lSkip = i1
            End If
            'time
            fX(i1 + 1) = mfLife(lSkip + 1) / 365
            ' Flaw type 3 doubles depth to 2a. In the length chart, type 4 plots c as stored and
            ' other types plot 2c. This scaling must match the axis title and the Y limits.
            If iChrtType = 1 And miFlawType <> 3 Then      'a(max) vs. cycles: depth
                fY(i1 + 1) = md_aDepth(lSkip + 1)

            ElseIf iChrtType = 1 And miFlawType = 3 Then   '2a Vs cycles
                fY(i1 + 1) = 2 * md_aDepth(lSkip + 1)

            ElseIf iChrtType = 2 And miFlawType <> 4 Then  '2c Vs cycles: length
                fY(i1 + 1) = 2 * md_cLength(lSkip + 1)

            Else
                fY(i1 + 1) = md_cLength(lSkip + 1)
            End If
        Next i1

        'set last point in case last point forced
        fX(lPoints) = mfLife(lPtSize - 2) / 365 'note: fLife and mfLife are zero-based; adjust to 1-based arrays
        If iChrtType = 1 And miFlawType <> 3 Then
            fY(lPoints) = md_aDepth(lPtSize - 2)
        ElseIf iChrtType = 1 And miFlawType = 3 Then
            fY(lPoints) = 2 * md_aDepth(lPtSize - 2)
        ElseIf iChrtType = 2 And miFlawType <> 4 Then
            fY(lPoints) = 2 * md_cLength(lPtSize - 2)
        Else
            fY(lPoints) = md_cLength(lPtSize - 2)
        End If

        'plot graphic: CGD
        s = frmMain.chrtFtgTab.ChartGroups(0).ChartData.SeriesList
        [iS] = s.Count
        ' Only the first series is kept, so extra series left by an earlier chart are dropped.
        Do While [iS] > 1
            s.RemoveAt(s.Count - 1)
            [iS] = s.Count
        Loop
        ReDim dPts(lPoints - 1)
        dPts(0).X = 0
        dPts(0).Y = 0
        For i1 = 0 To lPoints - 1
            dPts(i1).X = fX(i1 + 1)
            dPts(i1).Y = fY(i1 + 1)
        Next i1
        s(0).PointData.CopyDataIn(dPts)
        frmMain.chrtFtgTab.ChartGroups(0).ChartData.SeriesList.Item(0).LineStyle.Color = Color.Purple

        'ANNOTATION LABELS---------------------
        With frmMain.chrtFtgTab.ChartArea.AxisY
            ' This reads the limits set by SetChrtCGDYaxisLimits, so that call must come first.
            ' For example, a range of 0.5 gives four decimals and a range of 25 gives none.
            sng_AnnoDeltaY = CSng(.Max - .Min)
            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            If sng_AnnoDeltaY < 1 Then
                .AnnoFormatString = "#,###.0000"
            ElseIf sng_AnnoDeltaY < 2 Then
                .AnnoFormatString = "#,###.00"
            ElseIf sng_AnnoDeltaY < 10 Then
                .AnnoFormatString = "#,###.0"
            Else
                .AnnoFormatString = "#,###"
            End If
        End With
    End Sub

    ''' <summary>
    ''' lPoints is the clamped count from ChartFatigue, not the number of plotted points.
    ''' </summary>
    Private Sub SetChrtCGDXaxisLimits(ByVal lPoints As Integer)
        With frmMain.chrtFtgTab.ChartArea.AxisX
            ' Life is in days. For example, 3650 days is 10 years, giving Max 11 and whole-number
            ' labels; 1825 days gives Max 6 and one decimal.
            .Max = Math.Round(mfLife(lPoints - 2) / 365) + 1     'convert to years

            .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
            If .Max > 10 Then
                .AnnoFormatString = "#,###"
            Else
                .AnnoFormatString = "#,###.0"
            End If
        End With
    End Sub

    Private Sub SetChrtCGDYaxisLimits(ByVal iChrtType As Short, ByVal lPoints As Integer)
        'lPoints should include the forcuble last life
        Dim dblAxisYL, dblAxisYR As Double
        Dim s_AnnoFormat_CGD_Y_min As String
        Dim s_AnnoFormat_CGD_Y_max As String
        Dim s_AnnoFormatString As String
        Dim i_PrecisionMin, i_PrecisionMax, i_PrecisionAnno As Integer

        With frmMain.chrtFtgTab.ChartArea.AxisY
            If iChrtType = 1 Then 'a(max) vs. cycles chart    '2006.06.29
                If miFlawType <> 3 Then
                    ' The limits use the same depth scaling as the plotted points so the axis
                    ' matches the curve.
                    dblAxisYL = CDbl(md_aDepth(1))
                Else
                    dblAxisYL = 2 * CDbl(md_aDepth(1))
                End If
                If miFlawType <> 3 Then
                    dblAxisYR = CDbl(md_aDepth(lPoints - 2))
                Else
                    dblAxisYR = 2 * CDbl(md_aDepth(lPoints - 2))
                End If

                If miUnits = 0 Then
                    s_AnnoFormat_CGD_Y_min = "#,##0.0"
                    s_AnnoFormat_CGD_Y_max = "#,##0.00"
                    i_PrecisionMin = 1
                    i_PrecisionMax = 2
                Else
                    s_AnnoFormat_CGD_Y_min = "#,##0.000"
                    s_AnnoFormat_CGD_Y_max = "#,##0.000"
                    i_PrecisionMin = 3
                    i_PrecisionMax = 3
                End If

                .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                .AnnoFormatString = s_AnnoFormat_CGD_Y_min

                ' formatting specifies that extra digits are not displayed if they are zero. what you see is as many
                ' decimal places as you want, minus not displaying zeros when real value is just zero padding.
                ' also rounds to specified number of digits.
                ' this rounding of the numeric value set to the min property lines up the tick correctly. not formatting
                .Max = Math.Round(dblAxisYR, i_PrecisionMax)
                If Math.Round(dblAxisYL, i_PrecisionMax) < dblAxisYL Then
                    .Min = Math.Round(dblAxisYL, i_PrecisionMax)
                Else
                    .AutoMin = True
                End If

                .Max = 0
                .Min = 0
                .AutoMax = True
                .AutoMin = True
            ElseIf iChrtType = 2 Then   'c(max) vs cycles chart
                If miFlawType <> 4 Then
                    dblAxisYL = 2 * CDbl(md_cLength(1))
                Else
                    dblAxisYL = CDbl(md_cLength(1))
                End If
                If miFlawType <> 4 Then
                    dblAxisYR = 2 * CDbl(md_cLength(lPoints - 2))  'note: convert zero-based array to 1-based points array
                Else
                    dblAxisYR = CDbl(md_cLength(lPoints - 2))
                End If


                'apply formatting to annotation text
                If miUnits = 0 Then
                    s_AnnoFormat_CGD_Y_min = "#,##0.0"
                    s_AnnoFormat_CGD_Y_max = "#,##0"
                    s_AnnoFormatString = "#,##0.00"
                    i_PrecisionMin = 1
                    i_PrecisionMax = 0
                    i_PrecisionAnno = 2
                Else
                    s_AnnoFormat_CGD_Y_min = "#,##0.000"
                    s_AnnoFormat_CGD_Y_max = "#,##0.000"
                    s_AnnoFormatString = "#,##0.000"
                    i_PrecisionMin = 3
                    i_PrecisionMax = 3
                    i_PrecisionAnno = 3
                End If


                ' formatting specifies that extra digits are not displayed if they are zero. what you see is as many
                ' decimal places as you want, minus not displaying zeros when real value is just zero padding.
                ' also rounds to specified number of digits.
                ' this rounding of the numeric value set to the min property lines up the tick correctly. not formatting
                .AnnoFormat = C1.Win.C1Chart.FormatEnum.NumericGeneral
                .AnnoFormatString = s_AnnoFormat_CGD_Y_min
                ' For example, in mm a 2c range from 3.456 to 12.7 gives Min 3.45 and Max 13.
                .Max = Math.Ceiling(dblAxisYR * 10 ^ i_PrecisionMax) / 10 ^ i_PrecisionMax
                .Min = Math.Floor(dblAxisYL * 10 ^ i_PrecisionAnno) / 10 ^ i_PrecisionAnno
            End If
        End With
    End Sub

    Private Sub SetChrtCGDYaxisTitle(ByVal iChrtType As Short)
        Dim sBuf As String = ""
        Dim sTitle1 As String

        If miUnits = 0 Then
            sTitle1 = "[mm]"
        Else
            sTitle1 = "[in]"
        End If

        ' ChartFatigue sends flaw types 2 and 4 to the length chart before this call. Any other
        ' type here besides 1 and 3 gets only the unit text.
        If iChrtType = 1 Then   'a(max) vs. cycles chart
            If miFlawType = 1 Then
                sBuf = "Flaw Depth, a "
            ElseIf miFlawType = 3 Then
                sBuf = "Flaw Depth, 2a "
            End If
            sBuf = sBuf & sTitle1
            frmMain.chrtFtgTab.ChartArea.AxisY.Text = sBuf
        Else
            If miFlawType = 1 Or miFlawType = 3 Then
                sBuf = "Flaw Length, 2c "
            ElseIf miFlawType = 2 Then
                sBuf = "Flaw Length, 2a "
            Else
                sBuf = "Flaw Length, a "
            End If
            sBuf = sBuf & sTitle1
            frmMain.chrtFtgTab.ChartArea.AxisY.Text = sBuf
        End If
    End Sub

End Module
