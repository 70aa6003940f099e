Imports C1.Win.C1Chart

Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

#Region " Public Subroutines - The main Worker Results Functions of Probabilistic Critical Flaw Size "


    Public Sub ChartFinalProbResults(ByVal iChart As Short)

        Dim icount As Long, i As Long
        Dim FTGStatCrFltProb As ChartDataSeriesCollection

        chrtProbFinal.ChartLabels.LabelsCollection.RemoveAll()

        'Added 10/29/2008   Puts the chart y axis at zero
        With chrtProbFinal

            'Determine upper bound of array FTGStat
            icount = mclsCalcProb.mdarrFTGStat.GetUpperBound(0)

            ' Copy data into the chart arrays...
            ' set the data properties for the 4 arrays
            FTGStatCrFltProb = .ChartGroups(0).ChartData.SeriesList

            'Added 13-Nov-2009
            FTGStatCrFltProb.RemoveAll()

            If iChart = 1 Then

                'Added 13-Nov-2009
                FTGStatCrFltProb.AddNewSeries()
                FTGStatCrFltProb(0).Label = "Raw Data"
                FTGStatCrFltProb(0).LegendEntry = True

                'Added 13-Nov-2009
                FTGStatCrFltProb.AddNewSeries()
                FTGStatCrFltProb(1).Label = "95% data"
                FTGStatCrFltProb(1).LegendEntry = True
                ' Reset on each call so a previous chart's peak does not carry over.
                mfMaxYAxis = 0



                ' Both arrays hold icount points, from rows 0 to icount-1 of mdarrFTGStat. With
                ' the (1000, 4) allocation made when reading the pfr file, that gives 1000 points.
                Dim ptArray(icount - 1) As PointF
                Dim pt95ConArray(icount - 1) As PointF
                ptArray(0).X = 0
                ptArray(0).Y = 0
                pt95ConArray(0).X = 0
                pt95ConArray(0).Y = 0

                For i = 0 To icount - 1
                    ptArray(i).X = CSng(mclsCalcProb.mdarrFTGStat(i, 0))
                    ptArray(i).Y = CSng(mclsCalcProb.mdarrFTGStat(i, 1))

                    pt95ConArray(i).X = CSng(mclsCalcProb.mdarrFTGStat(i, 0))

                    ' Column 3 holds the 95% upper bound. The reader fills columns 0, 1 and 3 from
                    ' CSV fields 0, 1 and 2.
                    pt95ConArray(i).Y = CSng(mclsCalcProb.mdarrFTGStat(i, 3))
                    If Not mclsData.fTargetFailProb = 0.5 Then
                    ' Only points within twice the design life count toward the Y maximum,
                    ' matching the X axis cap that SetChartProps applies to this chart.
                    If ptArray(i).X < mclsData.fDesignLife * 2 Then
                        If ptArray(i).Y > mfMaxYAxis Then
                            mfMaxYAxis = ptArray(i).Y
                            End If
                            If pt95ConArray(i).Y > mfMaxYAxis Then
                                mfMaxYAxis = pt95ConArray(i).Y
                            End If

                        End If
                    End If

                Next i

                'don't want to change the mfMaxYAxis for 0.5 probability... at least not yet
                If Not mclsData.fTargetFailProb = 0.5 Then
                    
                    ' Adds a margin and rounds to one decimal. For example, a peak of 0.23 becomes
                    ' 0.28 and then 0.3.
                    mfMaxYAxis = mfMaxYAxis + 0.05
                    mfMaxYAxis = Math.Round(mfMaxYAxis, 1)

                End If

                FTGStatCrFltProb(0).PointData.CopyDataIn(ptArray)


                'Added 13-Nov-2009
                FTGStatCrFltProb(1).PointData.CopyDataIn(pt95ConArray)
                'Added the following to put the x axis at zero
                chrtProbFinal.ChartArea.AxisX.Max = 0
                chrtProbFinal.ChartArea.AxisX.Min = 0
                chrtProbFinal.ChartArea.AxisY.Max = 0
                chrtProbFinal.ChartArea.AxisY.Min = 0
                chrtProbFinal.ChartArea.AxisX.AutoMax = True
                chrtProbFinal.ChartArea.AxisX.AutoMin = True
                chrtProbFinal.ChartArea.AxisY.AutoMax = True
                chrtProbFinal.ChartArea.AxisY.AutoMin = True

            ElseIf iChart = 2 Then
                'Depth bin arrray
                icount = 100
                FTGStatCrFltProb.AddNewSeries()
                ' Only the first 100 bins are plotted, although the bin readers allocate room for
                ' 1001.
                Dim ptDepthArray(icount - 1) As PointF

                'Added 11.7.09
                ptDepthArray(0).X = 0
                ptDepthArray(0).Y = 0

                'changed 11.7.09
                For i = 0 To icount - 1
                    ptDepthArray(i).X = CSng(mclsCalcProb.marrdDepthBin(0, i))
                    ptDepthArray(i).Y = CSng(mclsCalcProb.marrdDepthBin(1, i))
                Next

                FTGStatCrFltProb(0).PointData.CopyDataIn(ptDepthArray)

            ElseIf iChart = 3 Then
                'Length bin array
                icount = 100
                FTGStatCrFltProb.AddNewSeries()
                Dim ptLenArray(icount - 1) As PointF

                'Added 11.7.09
                ptLenArray(0).X = 0
                ptLenArray(0).Y = 0


                For i = 0 To icount - 1
                    ptLenArray(i).X = CSng(mclsCalcProb.marrdLenBin(0, i))
                    ptLenArray(i).Y = CSng(mclsCalcProb.marrdLenBin(1, i))
                Next
                FTGStatCrFltProb(0).PointData.CopyDataIn(ptLenArray)

            ElseIf iChart = 4 Then
                'Life Distribution Bar Chart added 10.14.09
                Dim arrDblToPlot(50, 1) As Double
                ' SetChartProps sets the Bar type again, and it sets XYPlot for every other chart.
                .ChartGroups(0).ChartType = Chart2DTypeEnum.Bar

                arrDblToPlot(0, 0) = 0
                arrDblToPlot(1, 0) = 0
                For i = 1 To 50
                    ' Each bar is the rise in cumulative failure probability over 20 rows, so bar
                    ' i covers rows (i-1)*20 to i*20. For example, bar 1 is row 20 minus row 0,
                    ' and bar 50 reaches row 1000, which needs an upper bound of at least 1000.
                    arrDblToPlot(i, 0) = mclsCalcProb.mdarrFTGStat((i * 20), 0)
                    arrDblToPlot(i, 1) = mclsCalcProb.mdarrFTGStat((i * 20), 1) - mclsCalcProb.mdarrFTGStat(((i - 1) * 20), 1)
                Next

                FTGStatCrFltProb.AddNewSeries()
                ' Only rows 0 to 49 of arrDblToPlot are copied. Row 0 stays at zero and anchors
                ' the first bar at the origin, and row 50 is not plotted.
                Dim ptLifeArray(49) As PointF
                For i = 0 To 49
                    ptLifeArray(i).X = CSng(arrDblToPlot(i, 0))
                    ptLifeArray(i).Y = CSng(arrDblToPlot(i, 1))
                Next

                FTGStatCrFltProb(0).PointData.CopyDataIn(ptLifeArray)

                '20091105
                chrtProbFinal.ChartArea.AxisX.Max = 0
                chrtProbFinal.ChartArea.AxisX.Min = 0
                chrtProbFinal.ChartArea.AxisY.Max = 0
                chrtProbFinal.ChartArea.AxisY.Min = 0
                chrtProbFinal.ChartArea.AxisX.AutoMax = True
                chrtProbFinal.ChartArea.AxisX.AutoMin = True
                chrtProbFinal.ChartArea.AxisY.AutoMax = True
                chrtProbFinal.ChartArea.AxisY.AutoMin = True
            End If
        End With


        fraChartRads.Enabled = True
        SetChartLbls(iChart)
        SetChartProps(iChart)
        SetProbResultTabControls()
        GetSetProbFailFTG()

    End Sub

    Private Sub GetSetProbFailFTG()
        Dim fProbFailFTG As Single = 0
        Dim f95ProbFailFTG As Single = 0

        If Not mclsData.iAnalysisType = 1 Then

            'Get the probability of failure at the design life
            ' Determine the upper bound of the array
            Dim i As Long
            Dim icount As Long
            icount = mclsCalcProb.mdarrFTGStat.GetUpperBound(0)
            For i = 0 To icount
                ' Takes the first row whose time reaches the design life. If no row reaches it,
                ' both values stay 0.
                If mclsCalcProb.mdarrFTGStat(i, 0) >= mclsData.fDesignLife Then
                    fProbFailFTG = CSng(mclsCalcProb.mdarrFTGStat(i, 1))
                    f95ProbFailFTG = CSng(mclsCalcProb.mdarrFTGStat(i, 3))
                    Exit For
                End If
            Next

            ' Added 6/30/2006
            If (mclsData.fDesignLife > mfMaxLife) Then
                ' Row 1000 is the last row the reader allocates. It is used only when the design
                ' life lies past the charted life and no row qualified.
                If (fProbFailFTG = 0 And f95ProbFailFTG = 0) Then
                    ' design life is much larger than critical flaw, take last
                    ' values
                    fProbFailFTG = CSng(mclsCalcProb.mdarrFTGStat(1000, 1))
                    f95ProbFailFTG = CSng(mclsCalcProb.mdarrFTGStat(1000, 3))
                End If
            End If
            ' End Add 6/30/06

            lblProbOfFail.Text = "Probability of Failure @ Design Life (" & mclsData.fDesignLife.ToString & " years)"
            lbl95ConInt.Text = "Upper Bound Probability of Failure @ Design Life (" & mclsData.fDesignLife.ToString & " years) (95% of Confidence Interval)"
            ' This replaces the values ReadResPBFile took from the file with values looked up in
            ' mdarrFTGStat. "0.##E+0" shows 0.000123 as 1.23E-4.
            txtProbOfFail.Text = fProbFailFTG.ToString("0.##E+0")
            txt95ConInt.Text = f95ProbFailFTG.ToString("0.##E+0")
        End If
    End Sub

    ''' <summary>
    ''' Analysis types 0 and 2 show the chart and all results. Type 1 (Dk) hides the chart and the
    ''' chart choice, since no distribution is read for it.
    ''' </summary>
    Private Sub SetProbResultTabControls()
        '------------------------------------------------------
        'Adjust the depth bin, len bin, pro vs time, COV, Etc 
        'contol visiblity properties depeding on the analysis
        'type of the currenet data file (or just saved) when
        'read into the software.
        '------------------------------------------------------

        Dim clsData As clsProbDefData = mclsData

        With clsData
            'Set all initially invisible or not enabled
            radChartDepth.Visible = False
            radChartLen.Visible = False
            radProbOccur.Visible = False

            lblNumSims.Enabled = True
            txtNumSimsRun.Enabled = True
            lblResCOV.Enabled = True
            txtResCOV.Enabled = True

            lblProbOfFail.Enabled = True
            txtProbOfFail.Enabled = True

            If .iAnalysisType = 0 Then
                'Then "Df"  (FTG)

                'Make all the controls visible!!!
                chrtProbFinal.Visible = True
                fraChartRads.Visible = True
                lblProbOfFail.Visible = True
                txtProbOfFail.Visible = True
                lbl95ConInt.Visible = True
                txt95ConInt.Visible = True
                radProbOccur.Visible = True

            ElseIf .iAnalysisType = 1 Then
                'Then "Dk" (KLr)

                'Adjust the prob result to viewonly:
                chrtProbFinal.Visible = False
                fraChartRads.Visible = False
                lblProbOfFail.Visible = True
                txtProbOfFail.Visible = True
                lbl95ConInt.Visible = True
                txt95ConInt.Visible = True

            Else
                'Then "Dj" (JIP)

                'Make all the controls visible!!!
                chrtProbFinal.Visible = True
                fraChartRads.Visible = True
                lblProbOfFail.Visible = True
                txtProbOfFail.Visible = True
                lbl95ConInt.Visible = True
                txt95ConInt.Visible = True
                radProbOccur.Visible = True

            End If
        End With 'clsData
    End Sub

#End Region

#Region " Private Functions and Subroutines "

    Private Sub SetChartLbls(ByVal iChart As Short)
        'Set titles & Axes names


        chrtProbFinal.Header.Visible = True

        With chrtProbFinal
            If iChart = 1 Then
                'Then "Prob of Failure vs Time"
                .Header.Text = "Probability of Failure"
                .ChartArea.AxisY.Text = "Probability of Failure"
                .ChartArea.AxisX.Text = "Time"

            ElseIf iChart = 2 Then
                'Then "Depth Bins vs Prob"
                .Header.Text = "Probability vs Depth"
                .ChartArea.AxisY.Text = "Probability"
                ' Flaw types other than 1 and 3 leave the X axis text from the previous chart.
                If mclsData.iFlawType = 1 Then
                    'Then  'half ellipse
                    .ChartArea.AxisX.Text = "Flaw Depth, a "
                ElseIf mclsData.iFlawType = 3 Then
                    'Then 'QUARTER ELLIPSE
                    .ChartArea.AxisX.Text = "Flaw Depth, 2a "
                End If

            ElseIf iChart = 3 Then
                'Then "Length Bins vs Prob and Set Any Labels Needed"
                .Header.Text = "Probability vs Length"
                .ChartArea.AxisY.Text = "Probability"
                If mclsData.iFlawType = 1 Or mclsData.iFlawType = 3 Then
                    'Then  '' QUATER CRACK & HALF CRACK
                    .ChartArea.AxisX.Text = "Flaw Length, 2c "
                ElseIf mclsData.iFlawType = 2 Then
                    'Then 'WALL CRACK & THROUGH WALL CRACKS
                    .ChartArea.AxisX.Text = "Flaw Length, 2a "
                Else
                    'Then ' SURFACE CRACK
                    .ChartArea.AxisX.Text = "Flaw Length, a "
                End If
            ElseIf iChart = 4 Then
                'Life Distribution
                .Header.Text = "Life Distribution"
                .ChartArea.AxisY.Text = "Probability of Occurence"
                .ChartArea.AxisX.Text = "Time"
            End If
        End With
    End Sub

    Private Sub SetChartProps(ByVal iChart As Short)
        Dim FTGFFSerCrFltProb As ChartDataSeries

        'Have the points always be displayed as round
        'The numercial setting for shape -1 for rectangles or 0 for round as of 4/8/2005
        'Changed 6/20/05 - unneeded code removed- reset to 0 for round

        'Changed 6/20/05
        FTGFFSerCrFltProb = chrtProbFinal.ChartGroups(0).ChartData.SeriesList(0)   '19nov2008

        ' Set the properites for the chart
        With FTGFFSerCrFltProb
            .SymbolStyle.Shape = CType(0, SymbolShapeEnum)
            .SymbolStyle.Size = 7
            .SymbolStyle.Color = Color.Purple

            .LineStyle.Color = Color.Purple
        End With

        If iChart = 1 Then
            '19nov2008
            Dim FTGFFSerCrFltProb95 As ChartDataSeries '11 Nov 2008
            FTGFFSerCrFltProb95 = chrtProbFinal.ChartGroups(0).ChartData.SeriesList(1)

            '11 Nov 2008
            With FTGFFSerCrFltProb95
                .SymbolStyle.Shape = CType(0, SymbolShapeEnum)
                .SymbolStyle.Size = 7
                .SymbolStyle.Color = Color.DarkGreen
                .LineStyle.Color = Color.DarkGreen
            End With
        Else
            chrtProbFinal.ChartArea.AxisY.IsLogarithmic = False
        End If

        chrtProbFinal.ChartArea.AxisX.IsLogarithmic = False  '6/20/05
        chrtProbFinal.ChartArea.AxisY.IsLogarithmic = False  '6/20/05

        With chrtProbFinal
            If iChart = 4 Then
                'Life Distribution
                .ChartGroups(0).ChartType = Chart2DTypeEnum.Bar
            Else
                .ChartGroups(0).ChartType = Chart2DTypeEnum.XYPlot
            End If

            .ChartGroups(0).Stacked = True
            .ChartGroups(0).ChartData.SeriesList(0).SymbolStyle.Shape = CType(0, SymbolShapeEnum)
            .ChartArea.AxisX.AnnoFormat = CType(0, FormatEnum)
            .ChartArea.AxisX.AnnoFormatString = "#,##0"

            .ChartArea.AxisY.AnnoFormat = CType(2, FormatEnum)
            'No specific formatting yet, it could be in scientific format
            .ChartArea.AxisY.Max = 0
            .ChartArea.AxisY.Min = 0
            .ChartArea.AxisX.AnnotationRotation = 45


            If iChart = 1 Then
                .Legend.Visible = True
                .Legend.Compass = CType(1, CompassEnum)
            Else
                .Legend.Visible = False
            End If

            .ChartArea.AxisX.AutoMin = True
            .ChartArea.AxisX.AutoMax = True
            .ChartArea.AxisX.AutoMajor = True
            .ChartArea.AxisX.AutoMinor = True
            .ChartArea.AxisX.AutoOrigin = True
            .ChartArea.AxisY.AutoMin = True
            .ChartArea.AxisY.AutoMax = True
            .ChartArea.AxisY.AutoMajor = True
            .ChartArea.AxisY.AutoMinor = True
            .ChartArea.AxisY.AutoOrigin = True

            .ChartArea.AxisX.GridMajor.Visible = False
            .ChartArea.AxisX.GridMinor.Visible = False
            .ChartArea.AxisY.GridMajor.Visible = False
            .ChartArea.AxisY.GridMajor.Visible = False
            .ChartArea.AxisY2.Visible = False
            ' The secondary Y axis is hidden but mirrors the primary limits.
            .ChartArea.AxisY2.Max = .ChartArea.AxisY.Max
            .ChartArea.AxisY2.Min = .ChartArea.AxisY.Min
            .ChartArea.AxisY2.Origin = .ChartArea.AxisY.Origin
            .ChartGroups(0).Stacked = False

            If iChart = 1 Then

                '14Aug2006 - Put in the if, then statementen prevent the chart from 
                'going past the maximum critical flaw depth or length.
                '5/11/2011     ' Max life is never set to 0, it does not need to be checked.
                'Added 6.28.06 ' Changed controls array to chrtProbFinal.
                If mclsData.fDesignLife > mfMaxLife Then
                    .ChartArea.AxisX.Max = mfMaxLife
                ElseIf mclsData.fTargetFailProb = 0.5 Then 'making sure it still shows the whole chart... 7/13/10 BUG FIX
                    .ChartArea.AxisX.Max = mfMaxLife
                ElseIf mfMaxLife < (2 * mclsData.fDesignLife) Then     ' 9/22/2010 - to display complete analysis graph
                    .ChartArea.AxisX.Max = mfMaxLife
                Else
                    .ChartArea.AxisX.Max = (mclsData.fDesignLife * 2)
                End If
            End If
        End With
    End Sub

    Private Sub radChartTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radChartTime.CheckedChanged
        'Radio group to choose depending on chart to display
        If radChartTime.Checked = True Then
            ChartFinalProbResults(1)
        End If
    End Sub

    Private Sub radChartDepth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radChartDepth.CheckedChanged
        If radChartDepth.Checked = True Then ChartFinalProbResults(2)
    End Sub

    Private Sub radChartLen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radChartLen.CheckedChanged
        If radChartLen.Checked = True Then ChartFinalProbResults(3)
    End Sub

    Private Sub radProbOccur_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radProbOccur.CheckedChanged
        If radProbOccur.Checked = True Then ChartFinalProbResults(4)
    End Sub

    Private Sub cmdReadResFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReadResFile.Click
        'This function call a read function to read from a text file.

        ' Create an instance of dialog box
        Dim dlgFTGFile As New OpenFileDialog()
        Try
            ' Set default filter, last file path 
            dlgFTGFile.Filter = "Probabilistic Results File (*.pfr)|*.pfr"
            dlgFTGFile.CheckFileExists = True
            ' The last four characters are dropped to remove the extension. A path shorter than
            ' four characters throws, and the Catch below reports it.
            dlgFTGFile.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)

            Dim dlgResult As DialogResult = dlgFTGFile.ShowDialog()
            ' Determine the user action, if the dialog result is 'Cancel' then exit
            If dlgResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' Get the file path
            Dim sFname As String = CStr(dlgFTGFile.FileName)


            ReadResFile(sFname)   ' Added 10/23/2008 this function will read the 3 different files
            ' that are associated with Probabilistic Data/Risults files
            gsLastFilePath = dlgFTGFile.FileName

        Catch ex As System.Exception
            ' Otherwise, report the error that occured.
            MessageBox.Show("Error in file read.", "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ReadResFile(ByVal sFname As String)
        'Added 10/23/2008 this function will read the 3 different files
        ' Declaration and Initialization
        Dim sFilename As String = ""
        Dim bFoundNonFracFile As Boolean
        Dim bFoundFracFile As Boolean

        bFoundFracFile = False
        bFoundNonFracFile = False

        'Added 9/22/2009 - added the following to 
        'preone the design life from changing when reading the pfr file is done!
        mfYearsOrig = mclsData.fDesignLife

        ' Get the name of the file 
        sFilename = GetFName(sFname, 1)
        ReadResPBFile(sFilename)

        'if there are neither aDepth nor 2cLen distribution files
        If mclsData.iAnalysisType = 2 And bFoundFracFile = False And bFoundNonFracFile = False Then
            mclsData.iAnalysisType = 0 'this is an FTG solution
        End If

        SetProbResultTabControls()

        'Added 10/14/2009
        If Not mclsData.iAnalysisType = 1 Then
            'Then its NOT Dk solution
            'Added 10/13/2009
            ChartFinalProbResults(1)
            ' Setting Checked raises CheckedChanged, which calls ChartFinalProbResults(1) again
            ' unless the button was already checked.
            radChartTime.Checked = True 'This will set off the radiobutton method Life.checked.
        End If

        'Added 9.25.09 puts the global designlife back to the original/first design life when pfr was read.
        'This prevents the calculations from messing up when y change occurs... or at least I think that is why the problem was
        mclsData.fDesignLife = mfYearsOrig
    End Sub

    Private Function GetFName(ByVal sFName As String, ByVal iFileToRead As Short) As String
        Dim sFileName As String = ""

        ' The tests look for the text anywhere in the path, and the first match wins. Each suffix
        ' length is stripped: 4 for ".pfr", 15 for "FTG_Frac_2c.csv" and 14 for "FTG_Frac_a.csv".
        If sFName.Contains(".pfr") Then
            sFileName = sFName.Substring(0, sFName.Length - 4)
        ElseIf sFName.Contains("_2c") Then
            sFileName = sFName.Substring(0, sFName.Length - 15)
        ElseIf sFName.Contains("_a") Then
            sFileName = sFName.Substring(0, sFName.Length - 14)
        End If

        ' For example, "C:\r\job.pfr" with 2 gives "C:\r\jobFTG_Frac_a.csv". If no test above
        ' matched, the result is the suffix alone.
        If iFileToRead = 1 Then
            sFileName = sFileName & ".pfr"
        ElseIf iFileToRead = 2 Then
            sFileName = sFileName & "FTG_Frac_a.csv"
        ElseIf iFileToRead = 3 Then
            sFileName = sFileName & "FTG_Frac_2c.csv"
        End If

        Return sFileName
    End Function

    Private Sub ReadResPBFile(ByVal sFName As String)
        Dim sFilename As String = ""
        Try
            'Attempt to open the stream and file
            m_fsInput = New System.IO.FileStream(sFName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            m_frRead = New System.IO.StreamReader(m_fsInput)

            'Get the one time info (line 1)
            Dim sOneTimeInfo As String = m_frRead.ReadLine
            Dim sSeparateOneTimeInfo() As String = sOneTimeInfo.Split(CChar(","))
            Dim fTypeRCOV As Single = 0
            If IsNumeric(sSeparateOneTimeInfo(1)) Then
                'Then get the Type R (local) or D (Disperate) for COV)
                fTypeRCOV = CType(sSeparateOneTimeInfo(1), Single)
                fTypeRCOV = Math.Round(fTypeRCOV, 4)
            End If
            lblResCOV.Text = "COV @ Design Life (" & mclsData.fDesignLife.ToString & " years)"
            ' "#.####" prints no leading zero, so 0.1234 shows as ".1234".
            txtResCOV.Text = fTypeRCOV.ToString("#.####")

            'The array is now (bFoundX = 0)
            'No of Simulations
            txtNumSimsRun.Text = sSeparateOneTimeInfo(3)

            'Added 20091017
            'Get the design life
            sOneTimeInfo = m_frRead.ReadLine()
            sSeparateOneTimeInfo = sOneTimeInfo.Split(CChar(","))

            Dim sDesignLife As String
            ' The design life is the text after the first "(" up to the next space. For example,
            ' "x (25 years)" gives "25". If there is no space, Substring is given a length of -1
            ' and throws.
            sDesignLife = sSeparateOneTimeInfo(0).Substring(sSeparateOneTimeInfo(0).IndexOf("(") + 1)
            sDesignLife = sDesignLife.Substring(0, sDesignLife.IndexOf(" "))

            If IsNumeric(sDesignLife) Then
                'Then the design life
                mclsData.fDesignLife = CType(sDesignLife, Single)  '' This would also be fine now.
            End If

            'LINE 3
            lblProbOfFail.Text = "Probability of Failure @ Design Life (" & mclsData.fDesignLife.ToString & " years)"
            txtProbOfFail.Text = (CDbl(sSeparateOneTimeInfo(1)) * 1).ToString("0.##E+0")

            'Get the 95% confidence int
            'LINE 4
            sOneTimeInfo = m_frRead.ReadLine
            sSeparateOneTimeInfo = sOneTimeInfo.Split(CChar(","))
            lbl95ConInt.Text = "Upper Bound Probability of Failure @ Design Life (" & mclsData.fDesignLife.ToString & " years) (95% of Confidence Interval)"
            txt95ConInt.Text = (CDbl(sSeparateOneTimeInfo(1)) * 1).ToString("0.##E+0")

            'Get the Depth vs Dk per the analysis type
            If Not m_frRead.EndOfStream Then
                mclsData.iAnalysisType = 2
                ' This fourth line is read and discarded before the rows.
                sOneTimeInfo = m_frRead.ReadLine
            Else
                'Then the analysis type is Dk - only a failure probability is produced
                mclsData.iAnalysisType = 1
                lblProbOfFail.Text = "Probability of Failure"
                lbl95ConInt.Text = "Upper Bound Probability of Failure (95% of Confidence Interval)"
                lblResCOV.Text = "COV "
                Exit Sub    'SO STOP READING!!!!!
            End If

            'Now get the type of data from bResultFileRead
            ReDim mclsCalcProb.mdarrFTGStat(1000, 4)

            Dim iCntLine As Integer
            iCntLine = 0

            Do Until m_frRead.EndOfStream
                sOneTimeInfo = m_frRead.ReadLine
                'continue reading the rest of the file to collect the distribution data
                sSeparateOneTimeInfo = sOneTimeInfo.Split(CChar(","))

                mclsCalcProb.mdarrFTGStat(iCntLine, 0) = CDbl(sSeparateOneTimeInfo(0))
                mclsCalcProb.mdarrFTGStat(iCntLine, 1) = CDbl(sSeparateOneTimeInfo(1))
                mclsCalcProb.mdarrFTGStat(iCntLine, 3) = CDbl(sSeparateOneTimeInfo(2))

                iCntLine += 1
            Loop
        Catch ex As System.Exception
            MessageBox.Show("Error in results file read.", "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            mclsData.fDesignLife = mfYearsOrig
            Throw
        Finally
            m_frRead.Close()
            m_fsInput.Close()
        End Try

    End Sub


    Private Sub ReadRes_aDepth_File(ByVal sFName As String)
        Dim sFilename As String = ""
        Try
            'Attempt to open the stream and file
            m_fsInput = New System.IO.FileStream(sFName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            m_frRead = New System.IO.StreamReader(m_fsInput)

            'Get the one time info (line 1)
            Dim sOneTimeInfo As String = m_frRead.ReadLine

            'Now strip away the 1st line
            sOneTimeInfo = m_frRead.ReadLine

            'Configure the result depth bin array a(0=depth 1=rel freq)
            ReDim mclsCalcProb.marrdDepthBin(1, 1000)


            Dim sSeparateOneTimeInfo() As String
            Dim iCntLine As Integer = 0

                'Now get the aDepth distribution data after stripping away the 1st line
            Do Until m_frRead.EndOfStream
                sOneTimeInfo = m_frRead.ReadLine

                'continue reading the rest of the file to collect the distribution data
                sSeparateOneTimeInfo = sOneTimeInfo.Split(CChar(","))

                mclsCalcProb.marrdDepthBin(0, iCntLine) = CDbl(sSeparateOneTimeInfo(0))
                mclsCalcProb.marrdDepthBin(1, iCntLine) = CDbl(sSeparateOneTimeInfo(1))

                iCntLine += 1
            Loop

        Catch ex As System.Exception
            MessageBox.Show("Error in results file read.", "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Finally
            m_frRead.Close()
            m_fsInput.Close()
        End Try
    End Sub

    Private Sub ReadRes_2cLen_File(ByVal sFName As String)
        Dim sFilename As String = ""
        Try
            'Attempt to open the stream and file
            m_fsInput = New System.IO.FileStream(sFName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            m_frRead = New System.IO.StreamReader(m_fsInput)

            'Get the one time info (line 1)
            Dim sOneTimeInfo As String = m_frRead.ReadLine
            'Now strip away the 1st line
            sOneTimeInfo = m_frRead.ReadLine

            ReDim mclsCalcProb.marrdLenBin(1, 1000)
            Dim sSeparateOneTimeInfo() As String
            Dim iCntLine As Integer = 0

            'Now get the 2cLen distribution data after stripping away the 1st line
            Do Until m_frRead.EndOfStream
                sOneTimeInfo = m_frRead.ReadLine
                'continue reading the rest of the file to collect the distribution data
                sSeparateOneTimeInfo = sOneTimeInfo.Split(CChar(","))
                mclsCalcProb.marrdLenBin(0, iCntLine) = CDbl(sSeparateOneTimeInfo(0))
                mclsCalcProb.marrdLenBin(1, iCntLine) = CDbl(sSeparateOneTimeInfo(1))
                iCntLine += 1
            Loop
        Catch ex As System.Exception
            MessageBox.Show("Error in results file read.", "Error in File Read", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            m_frRead.Close()
            m_fsInput.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' A right click opens the chart's own property editor at run time.
    ''' </summary>
    Private Sub chrtProbFinal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chrtProbFinal.MouseUp
        If e.Button = MouseButtons.Right Then
            chrtProbFinal.ShowProperties()
        End If
    End Sub

End Class
