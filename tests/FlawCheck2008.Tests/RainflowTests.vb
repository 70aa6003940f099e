''' <summary>Rainflow (load characterization) tab, jobs R1-R10.</summary>
Public Class RainflowTests
    ''' <summary>The worked example: a pressure history in kPa with four counted cycles.</summary>
    Friend Shared Function History() As String
        Dim f = Path.Combine(Path.GetTempPath(), "fc_p.csv")
        File.WriteAllText(f, "Pressure history" & vbCrLf & "1/1/2010 0:00,1000" & vbCrLf & "1/2/2010 0:00,4500" & vbCrLf & "8" & vbCrLf &
            "1/1/2010 0:00,1000" & vbCrLf & "1/1/2010 3:00,4000" & vbCrLf & "1/1/2010 6:00,2000" & vbCrLf & "1/1/2010 9:00,5000" & vbCrLf &
            "1/1/2010 12:00,1000" & vbCrLf & "1/1/2010 15:00,3500" & vbCrLf & "1/1/2010 18:00,1500" & vbCrLf & "1/2/2010 0:00,4500" & vbCrLf)
        Return f
    End Function

    ''' <summary>Counts a metric history through the New dialog (R2), by default as pressures (load type 1).</summary>
    Friend Shared Sub CountNew(ByVal csv As String, Optional ByVal loadType As Integer = 1)
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 0
                   Ui.Main.cboUnitsLoad.SelectedIndex = 0
                   Ui.Main.cboTypeLoad.SelectedIndex = loadType
                   Ui.Main.cmdRainNew.PerformClick()
               End Sub,
               OnForm(Of frmRainflow_New)(Sub(f) f.cmdSelect.PerformClick()),
               OnFileDialog(csv),
               OnForm(Of frmRainflow_New)(Sub(f) f.cmdRain.PerformClick()))
    End Sub

    <Fact>
    Public Sub UnitsAndLoadTypeSetLabelsAndOtherAsksAFactor()
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 0
                   Dim m = Ui.Main
                   m.cboUnitsLoad.SelectedIndex = 1
                   Assert.Equal("Pressure (psi)", m.cboTypeLoad.Items(1))
                   m.cboTypeLoad.SelectedIndex = 2
                   Assert.Equal("lbf", modGlobalVars.gclsRainTab.sRainUnits)
                   m.cboTypeLoad.SelectedIndex = 4
               End Sub, OnInputBox("Data to Stress Conversion", "2.5"))
        Ui.Run(Sub()
                   Assert.Equal(2.5F, modGlobalVars.gclsRainTab.fOtherConvFact)
                   Assert.Equal("psi", modGlobalVars.gclsRainTab.sRainUnits)
                   Ui.Main.cboUnitsLoad.SelectedIndex = 0
                   Assert.Equal("MPa", modGlobalVars.gclsRainTab.sRainUnits)
               End Sub)
    End Sub

    <Fact>
    Public Sub NewCountGivesCyclesBinAndHistogram()
        CountNew(History())
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   Assert.Equal("4", m.lblRainNumCycles.Text)
                   Assert.Equal("0", m.lblRainSmallCycle.Text)
                   Assert.Equal("400", m.txtRainBinRange.Text)
                   Assert.Equal(4000, modGlobalVars.gclsRainTab.fAbsMaxRange)
                   Assert.Equal(5000, modGlobalVars.gclsRainTab.fMaxP)
                   Assert.Equal(1.0, modGlobalVars.gclsRainTab.fTotalTime, 3)
                   Assert.Contains("fc_p.csv", m.lblRainFileName.Text)
               End Sub)
    End Sub
    ''' <summary>A fresh folder for the files a test writes.</summary>
    Friend Shared Function Folder(ByVal name As String) As String
        Dim d = Path.Combine(Path.GetTempPath(), "fc_" & name)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Saves the count as name.rgt and name.spm in dir (R8).</summary>
    Friend Shared Sub SaveCount(ByVal dir As String, ByVal name As String)
        Ui.Run(Sub() Ui.Main.cmdRainSave.PerformClick(), OnFileDialog(Path.Combine(dir, name & ".spm")))
    End Sub

    ''' <summary>Shows the summary form and returns its labels by name.</summary>
    Friend Shared Function Summary() As Dictionary(Of String, String)
        Dim labels As New Dictionary(Of String, String)
        Ui.Run(Sub() Ui.Main.cmdRainSummary.PerformClick(),
               OnForm(Of frmRainflow_Summary)(Sub(f)
                                                  For Each c In AllControls(f).OfType(Of Label)()
                                                      labels(c.Name) = c.Text
                                                  Next
                                                  f.cmdClose.PerformClick()
                                              End Sub))
        Return labels
    End Function

    <Fact>
    Public Sub SummaryShowsDurationMaximumMeanAndRange()
        CountNew(History())
        Dim s = Summary()
        Assert.Equal("1", s("lblTimeAll"))
        Assert.Equal("5000", s("lblMaxLdAll"))
        Assert.Equal("2812", s("lblMeanLdAll"))
        Assert.Equal("4000", s("lblMaxRgAll"))
        Assert.Equal("kPa", s("lblMaxLdAllUnits"))
    End Sub

    ''' <summary>
    ''' R6, S-N severity indicator on the example counted as stress (MPa): a year (365 x the one
    ''' day) of 2 x 2000, 1 x 3600 and 1 x 4000 MPa does as much damage (m = 3) as
    ''' 365 x (2 x 2000^3 + 3600^3 + 4000^3) / (0.25 x 359)^3 = 63946268 cycles at 25 % of yield.
    ''' </summary>
    <Fact>
    Public Sub SeverityIndicatorGivesAnnualSNDamage()
        Dim csv = History()
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 0
                   Ui.Main.cboUnitsLoad.SelectedIndex = 0
                   Ui.Main.cboTypeLoad.SelectedIndex = 0
                   Ui.Main.cmdRainNew.PerformClick()
               End Sub,
               OnForm(Of frmRainflow_New)(Sub(f) f.cmdSelect.PerformClick()),
               OnFileDialog(csv),
               OnForm(Of frmRainflow_New)(Sub(f) f.cmdRain.PerformClick()))
        Ui.Run(Sub()
                   Ui.Main.chkLoadQYC.Checked = True
               End Sub,
               OnForm(Of frmRainflow_SpmEq)(Sub(f)
                                                f.cboAnalysisType.SelectedIndex = 2
                                                f.cboSNCurve.SelectedIndex = 0
                                                f.txtDepth.Text = "1"
                                                f.txtLength.Text = "0"
                                                f.txtYS.Text = "359"
                                                f.txtFraction.Text = "25"
                                                f.cmdOK.PerformClick()
                                            End Sub))
        Assert.Empty(Ui.Messages)
        Dim s = Summary()
        Assert.Equal("SN Damage Accumulation", s("lblSSIType"))
        Assert.Equal("63946268", s("lblSpmIndVal"))
        Ui.Run(Sub() Ui.Main.chkLoadQYC.Checked = False)
    End Sub

    ''' <summary>
    ''' In imperial units the severity dialog offers the SI defaults (8.74 mm, 359 MPa) converted:
    ''' 0.344 in and 52069 psi.
    ''' </summary>
    <Fact>
    Public Sub SeverityDefaultsShowInImperialUnits()
        Dim thick As String = "", ys As String = ""
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 0
                   Ui.Main.cboUnitsLoad.SelectedIndex = 1
                   Ui.Main.chkLoadQYC.Checked = True
               End Sub,
               OnForm(Of frmRainflow_SpmEq)(Sub(f)
                                                f.cboAnalysisType.SelectedIndex = 0
                                                thick = f.txtWallThick.Text
                                                ys = f.txtYS.Text
                                                f.cmdCancel.PerformClick()
                                            End Sub))
        Ui.Run(Sub() Ui.Main.cboUnitsLoad.SelectedIndex = 0)
        Assert.Equal(0.344, CDbl(thick), 3)
        Assert.Equal("52069", ys)
    End Sub

    ''' <summary>Points of the first series of the rainflow chart.</summary>
    Private Shared Function Bars(ByVal m As frmMain) As String
        Dim s = m.chrtRainTab.ChartGroups(0).ChartData.SeriesList(0)
        Return String.Join(" ", Enumerable.Range(0, s.Length).Select(Function(i) s.X(i) & ":" & s.Y(i)))
    End Function

    ''' <summary>R7: scrolling, a new bin size, the load history (its own points only, a long one too) and the 3-D range/mean chart.</summary>
    <Fact>
    Public Sub ChartKindsBinsScrollAnd3D()
        CountNew(History())
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   Dim x = m.chrtRainTab.ChartArea.AxisX
                   Assert.Equal(600, x.Min)
                   m.cmdRainChrtMovePrev.PerformClick()
                   Assert.Equal(0, x.Min)
                   m.cmdRainChrtMoveNext.PerformClick()
                   Assert.Equal(600, x.Min)
                   m.txtRainBinRange.Text = "800"
                   m.cmdRainRefresh.PerformClick()
                   Assert.StartsWith("800:0 1600:0 2400:2 3200:0 4000:2", Bars(m))
                   m.cboRainChart.SelectedIndex = 3
                   Assert.Equal("40179:1000 40179.13:4000 40179.25:2000 40179.38:5000 40179.5:1000 40179.63:3500 40179.75:1500 40180:4500", Bars(m))
                   m.cboRainChart.SelectedIndex = 4
                   Assert.False(m.chrtRainTab.Visible)
                   Assert.Equal("1", m.txtRainYAxis.Text)
                   m.cboRainChart.SelectedIndex = 0
               End Sub)
        Assert.Empty(Ui.Messages)
        ' A history of 33000 turning points, more than a Short counts, is drawn too.
        Dim csv = Path.Combine(Folder("long"), "long.csv")
        File.WriteAllText(csv, "Pressure history" & vbCrLf & "1/1/2010 0:00,1000" & vbCrLf & "1/1/2010 0:00,5000" & vbCrLf & "33000" & vbCrLf &
                          String.Concat(Enumerable.Range(0, 33000).Select(Function(i) New Date(2010, 1, 1).AddMinutes(i).ToString("M/d/yyyy H:mm", Globalization.CultureInfo.InvariantCulture) & "," & (1000 + 4000 * (i Mod 2)) & vbCrLf)))
        CountNew(csv)
        Ui.Run(Sub()
                   Ui.Main.cboRainChart.SelectedIndex = 3
                   Ui.Main.cboRainChart.SelectedIndex = 0
               End Sub)
        Assert.Empty(Ui.Messages)
    End Sub

    ''' <summary>R9: the chart is written as a JPEG picture of its bars; printing goes to the stand-in.</summary>
    <Fact>
    Public Sub SaveChartWritesJpegAndPrintRuns()
        Dim jpg = Path.Combine(Folder("chart"), "c.jpg")
        CountNew(History())
        Ui.Run(Sub() Ui.Main.cmdRainSaveChart.PerformClick(), OnFileDialog(jpg))
        Ui.Run(Sub() Ui.Main.cmdRainPrintChart.PerformClick())
        Assert.Empty(Ui.Messages)
        Using img = Drawing.Image.FromFile(jpg)
            Assert.Equal(Drawing.Imaging.ImageFormat.Jpeg.Guid, img.RawFormat.Guid)
            Dim bmp = New Drawing.Bitmap(img)
            Dim dark = Enumerable.Range(0, bmp.Width).Count(Function(i) bmp.GetPixel(i, bmp.Height \ 2).GetBrightness() < 0.5)
            Assert.True(dark > 2, "no bars drawn")
        End Using
    End Sub

    ''' <summary>R10: Reset empties the tab and goes back to metric stress.</summary>
    <Fact>
    Public Sub ResetEmptiesTheTab()
        CountNew(History())
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.cmdRainReset.PerformClick()
                   Assert.Equal("", m.lblRainNumCycles.Text)
                   Assert.False(m.cboRainChart.Enabled)
                   Assert.False(m.cmdRainSummary.Enabled)
                   Assert.Equal(0, m.cboUnitsLoad.SelectedIndex)
                   Assert.Equal("Stress (MPa)", m.cboTypeLoad.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Pressure loads list only Curved Shell and S-N: transfer functions typed for S-N survive a
    ''' look at Curved Shell, and Defaults stores the S-N type (2) with them.
    ''' </summary>
    <Fact>
    Public Sub SeverityDialogKeepsSNTransferFunctionsForPressure()
        Dim depthShown As String = "", memBack As String = ""
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 0
                   Ui.Main.cboUnitsLoad.SelectedIndex = 0
                   Ui.Main.cboTypeLoad.SelectedIndex = 1
                   Ui.Main.chkLoadQYC.Checked = True
               End Sub,
               OnForm(Of frmRainflow_SpmEq)(Sub(f)
                                                f.cboAnalysisType.SelectedIndex = 1
                                                f.txtDepth.Text = "2"
                                                f.txtLength.Text = "0.5"
                                                f.cboAnalysisType.SelectedIndex = 0
                                                depthShown = f.txtDepth.Text
                                                f.cboAnalysisType.SelectedIndex = 1
                                                memBack = f.txtDepth.Text
                                                f.cmdDefaults.PerformClick()
                                            End Sub),
               OnMessage("defaults", "Yes"),
               OnForm(Of frmRainflow_SpmEq)(Sub(f) f.cmdCancel.PerformClick()))
        Assert.Equal("2", memBack)
        Assert.NotEqual("2", depthShown)
        Assert.Equal(2.0F, modGlobalVars.gclsRainTab.fGeoSpmEqDef(1))
        Assert.Equal(2.0F, modGlobalVars.gclsRainTab.fGeoSpmEqDef(10))
        Assert.Equal(0.5F, modGlobalVars.gclsRainTab.fGeoSpmEqDef(11))
        File.Delete(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FCGeoDefaults.txt"))
    End Sub

    ''' <summary>
    ''' Saving over an .rgm (the dialog asks first) replaces it, not adds a second record; an .rgt
    ''' that cannot be opened is reported.
    ''' </summary>
    <Fact>
    Public Sub SavingAnRgmAgainReplacesIt()
        Dim rgm = Path.Combine(Folder("rgm"), "p.rgm")
        CountNew(History())
        Ui.Run(Sub()
                   Dim w As New clsFileIOWrite
                   Assert.True(w.SaveRGMFile(rgm))
                   Dim once = New FileInfo(rgm).Length
                   Assert.True(w.SaveRGMFile(rgm))
                   Assert.Equal(once, New FileInfo(rgm).Length)
                   ' A first save that cannot open its file says so and returns False.
                   Assert.False(New clsFileIOWrite().SaveRGTFile(Path.Combine(Path.GetDirectoryName(rgm), "none", "p.rgt")))
               End Sub)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("save the rgt file"))
    End Sub

    ''' <summary>A second day of pressure history, after the example.</summary>
    Friend Shared Function SecondDay(ByVal dir As String) As String
        Dim f = Path.Combine(dir, "p2.csv")
        File.WriteAllText(f, "Pressure history" & vbCrLf & "1/2/2010 6:00,1000" & vbCrLf & "1/3/2010 0:00,4500" & vbCrLf & "4" & vbCrLf &
            "1/2/2010 6:00,1000" & vbCrLf & "1/2/2010 12:00,3000" & vbCrLf & "1/2/2010 18:00,2000" & vbCrLf & "1/3/2010 0:00,4500" & vbCrLf)
        Return f
    End Function

    ''' <summary>
    ''' R3: the merged turning points 5000 1000 3500 1500 4500 1000 3000 2000 4500 1000 4000 2000
    ''' 5000 (from the maximum) count as ranges 2000, 3500, 1000, 3500, 2000 and 4000 over 1 + 0.75 days.
    ''' </summary>
    <Fact>
    Public Sub AppendCountsTheMergedHistory()
        Dim dir = Folder("append")
        CountNew(History())
        SaveCount(dir, "p")
        Dim csv = SecondDay(dir)
        Ui.Run(Sub() Ui.Main.cmdRainAppend.PerformClick(),
               OnForm(Of frmRainflow_Append)(Sub(f) f.cmdOpenRgm.PerformClick()),
               OnFileDialog(Path.Combine(dir, "p.rgt")),
               OnForm(Of frmRainflow_Append)(Sub(f) f.cmdSelect.PerformClick()),
               OnFileDialog(csv),
               OnForm(Of frmRainflow_Append)(Sub(f) f.cmdRain.PerformClick()))
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal("6", Ui.Main.lblRainNumCycles.Text)
                   Assert.Equal(1.75, modGlobalVars.gclsRainTab.fTotalTime, 3)
                   Assert.Equal({csv}, modGlobalVars.gclsRainTab.msFileList.Skip(2).ToArray())
               End Sub)
        ' The summary keeps the original data's figures beside the combined ones.
        Dim s = Summary()
        Assert.Equal({"5000", "2812", "4000"}, {s("lblMaxLdOrig"), s("lblMeanLdOrig"), s("lblMaxRgOrig")})
        Assert.Equal({"5000", "2750", "4000"}, {s("lblMaxLdAll"), s("lblMeanLdAll"), s("lblMaxRgAll")})
    End Sub

    ''' <summary>
    ''' History chosen before a count is opened: the load types do not match, so the data is not
    ''' read (it was read with the error factor -1) and Run stays off.
    ''' </summary>
    <Fact>
    Public Sub AppendRefusesDataOfAnotherLoadType()
        Dim csv = SecondDay(Folder("mismatch"))
        Dim runEnabled As Boolean = True
        CountNew(History())
        Ui.Run(Sub()
                   Ui.Main.cboTypeLoad.SelectedIndex = 0
                   Ui.Main.cmdRainAppend.PerformClick()
               End Sub,
               OnForm(Of frmRainflow_Append)(Sub(f) f.cmdSelect.PerformClick()),
               OnFileDialog(csv),
               OnMessage("incompatible", "OK"),
               OnForm(Of frmRainflow_Append)(Sub(f)
                                                 runEnabled = f.cmdRain.Enabled
                                                 f.cmdCancel.PerformClick()
                                             End Sub))
        Assert.False(runEnabled)
        Assert.Equal(0, modGlobalVars.gclsRainTab.mfPressure.Length - 1)
    End Sub

    ''' <summary>An .rgm of the older layout (no title): three turning points and four counted ranges.</summary>
    Friend Shared Function OldRgm(ByVal dir As String) As String
        Dim f = Path.Combine(dir, "old.rgm")
        Dim n = FreeFile()
        FileOpen(n, f, OpenMode.Binary, OpenAccess.Write)
        FilePut(n, 5000.0F) : FilePut(n, 2800.0F) : FilePut(n, 4000.0F) : FilePut(n, "kPa") : FilePut(n, 1.0F)
        FilePut(n, CByte(3)) : FilePut(n, "old") : FilePut(n, CShort(0))
        FilePut(n, 4) : FilePut(n, New Single() {0, 2000, 3500, 4000, 3600}) : FilePut(n, New Single() {0, 3000, 3250, 3000, 2700})
        FilePut(n, 3) : FilePut(n, New String() {"", "1/1/2010 0:00", "1/1/2010 9:00", "1/1/2010 12:00"}) : FilePut(n, New Single() {0, 1000, 5000, 1000})
        FileClose(n)
        Return f
    End Function

    ''' <summary>
    ''' R4, R7 and R8 on an older .rgm, viewed before any chart has scrolled and after a reset that
    ''' follows a version 5 file: it is read by its own reader, its history is charted point by
    ''' point and it is saved back as an .rgm with its spectrum.
    ''' </summary>
    <Fact>
    Public Sub OlderRgmIsViewedChartedAndSavedBack()
        Dim dir = Folder("oldrgm")
        CountNew(History())
        SaveCount(dir, "p")
        Ui.Run(Sub() Ui.Main.cmdRainOpenExist.PerformClick(), OnFileDialog(Path.Combine(dir, "p.rgt")))
        ' No chart has scrolled yet, as at start.
        Ui.Run(Sub()
                   Ui.Main.cmdRainReset.PerformClick()
                   modGlobalVars.gclsRainTab.lBinScroll = 0
                   Ui.Main.cmdRainOpenExist.PerformClick()
               End Sub, OnFileDialog(OldRgm(dir)))
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal("4", Ui.Main.lblRainNumCycles.Text)
                   Assert.True(Ui.Main.cmdRainSummary.Enabled)
                   Ui.Main.cboRainChart.SelectedIndex = 1
                   Assert.Equal("1:1000 2:5000 3:1000", Bars(Ui.Main))
                   Ui.Main.cboRainChart.SelectedIndex = 0
               End Sub)
        Ui.Run(Sub() Ui.Main.cmdRainSave.PerformClick(), OnFileDialog(Path.Combine(dir, "again")))
        Assert.Empty(Ui.Messages)
        Assert.True(File.Exists(Path.Combine(dir, "again.rgm")))
        Assert.True(File.Exists(Path.Combine(dir, "again.spm")))
    End Sub

    <Fact>
    Public Sub SaveWritesRangeAndSpectrumFilesThatOpenAgain()
        Dim dir = Folder("save")
        CountNew(History())
        SaveCount(dir, "p")
        Dim spm = File.ReadAllLines(Path.Combine(dir, "p.spm"))
        Assert.Equal("FlawCheck 5.14", spm(0))
        Assert.Equal("kPa, 1, 5000, 4000, 2812", spm(Array.IndexOf(spm, "Units, Time(days), Max Load, Max Range, Mean Load") + 1))
        Dim i = Array.IndexOf(spm, "Pressure, Frequency")
        Assert.Equal({"400, 0", "2000, 2", "3600, 1", "4000, 1", ""}, spm.Skip(i + 1).Take(5).ToArray())
        ' Rates (kPa/s) of the four rising intervals 0.2778, 0.2778, 0.2315 and, the last one, 0.1389.
        i = Array.IndexOf(spm, "Pressure/Time Ratio, Frequency")
        Assert.Equal({"0.1388889, 1", "0.25, 1", "0.2777778, 2", ""}, spm.Skip(i + 2).Take(4).ToArray())
        ' R4: the saved count opens again and is counted the same.
        Ui.Run(Sub()
                   Ui.Main.cmdRainReset.PerformClick()
                   Assert.Equal("", Ui.Main.lblRainNumCycles.Text)
                   Ui.Main.cmdRainOpenExist.PerformClick()
               End Sub, OnFileDialog(Path.Combine(dir, "p.rgt")))
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal("4", Ui.Main.lblRainNumCycles.Text)
                   Assert.Contains("p.rgt", Ui.Main.lblRainFileName.Text)
                   Assert.Equal(1, Ui.Main.cboTypeLoad.SelectedIndex)
               End Sub)
    End Sub
End Class
