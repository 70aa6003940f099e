''' <summary>Report tab, jobs P1-P11.</summary>
Public Class ReportTests
    ''' <summary>Clicks a report button with the report tab shown; answers handle its dialogs.</summary>
    Friend Shared Sub Report(ByVal button As Func(Of frmMain, Button), ByVal ParamArray answers As Ui.Answer())
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 3
                   button(Ui.Main).PerformClick()
               End Sub, answers)
    End Sub

    ''' <summary>The report's text, its line ends as line feeds.</summary>
    Friend Shared Function Text() As String
        Dim s As String = Nothing
        Ui.Run(Sub() s = Ui.Main.rtfSumReport.Text.Replace(vbCr, ""))
        Return s
    End Function

    ''' <summary>Adds the chart the chart dialog shows; points gets the number of points of its first series.</summary>
    Friend Shared Function AddChart(ByVal points As List(Of Integer)) As Ui.Answer
        Return OnForm(Of frmFinalResultsGraph)(Sub(f)
                                                   points.Add(f.chrtFinal.ChartGroups(0).ChartData.SeriesList(0).Length)
                                                   f.cmdAdd.PerformClick()
                                               End Sub)
    End Function

    ''' <summary>The open or save dialog is cancelled.</summary>
    Friend Shared Function CancelDialog() As Ui.Answer
        Return New Ui.Answer With {.Match = Function(f) f.GetType().Name = "DialogForm", .Act = Sub(f) Ui.Click(f, "Cancel")}
    End Function

    ''' <summary>The pressure history counted and saved as s.spm in dir; the report is cleared.</summary>
    Friend Shared Function Spectrum(ByVal dir As String) As String
        RainflowTests.CountNew(RainflowTests.History())
        RainflowTests.SaveCount(dir, "s")
        Report(Function(m) m.cmdSumClear)
        Return Path.Combine(dir, "s.spm")
    End Function

    ''' <summary>The BS 7910 plate case (Lr 0.845) saved as p.fr1 in dir; the report is cleared.</summary>
    Friend Shared Function FailureFile(ByVal dir As String) As String
        FractureTests.PlateCase("200")
        FractureTests.Run()
        Ui.Run(Sub() Ui.Main.cmdFracSave.PerformClick(), OnFileDialog(Path.Combine(dir, "p.fr1")))
        Report(Function(m) m.cmdSumClear)
        Return Path.Combine(dir, "p.fr1")
    End Function

    ''' <summary>P1: the summary and the pressure table of the worked example's spectrum.</summary>
    <Fact>
    Public Sub SpectrumFileGoesIntoTheReport()
        Dim spm = Spectrum(RainflowTests.Folder("rptspm"))
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Assert.Empty(Ui.Messages)
        Dim t = Text()
        Assert.StartsWith(vbLf & "Load Characterization", t)
        Assert.Contains("Max pressure range = 4000", t)
        Assert.Contains("2000" & vbTab & vbTab & vbTab & "2", t)
        Ui.Run(Sub() Assert.True(Ui.Main.cmdSumSpmChrt.Enabled))
    End Sub

    ''' <summary>P2: the range histogram of the spectrum is drawn and pasted after the text.</summary>
    <Fact>
    Public Sub SpectrumHistogramIsAdded()
        Dim spm = Spectrum(RainflowTests.Folder("rpthist"))
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Dim before = Text().Length
        Dim points As New List(Of Integer)
        Report(Function(m) m.cmdSumSpmChrt, AddChart(points))
        Assert.Empty(Ui.Messages)
        Assert.True(points(0) > 0)
        Dim t = Text()
        Assert.True(t.Length > before + 3)
        Assert.EndsWith(vbLf & vbLf & vbLf, t)
    End Sub

    ''' <summary>P3: the crack growth results of a .ftg and the damage of a .sna.</summary>
    <Fact>
    Public Sub FatigueResultsGoIntoTheReport()
        ' A folder name holding "sna" does not make the .ftg an S-N file.
        Dim dir = RainflowTests.Folder("snapftg")
        FatigueTests.PlateCase(dir)
        FatigueTests.Run(Path.Combine(dir, "plate.ftg"))
        Report(Function(m) m.cmdSumClear)
        Report(Function(m) m.cmdSumFtg, OnFileDialog(Path.Combine(dir, "plate.ftg")))
        Dim t = Text()
        Assert.StartsWith(vbLf & "BS 7910 Fatigue Analysis", t)
        Assert.Contains("Membrane Stress Transfer Function: 3", t)
        Assert.Contains("Life (years)" & vbTab & "Cycles", t)

        Dim sna = SNFile(dir)
        Report(Function(m) m.cmdSumClear)
        Report(Function(m) m.cmdSumFtg, OnFileDialog(sna))
        Assert.Empty(Ui.Messages)
        Assert.Contains("Damage = 2.27E-03", Text())
    End Sub

    ''' <summary>The S-N case of the stress spectrum saved as s.sna in dir.</summary>
    Friend Shared Function SNFile(ByVal dir As String) As String
        Dim spm = FatigueTests.StressSpectrum(dir)
        FatigueTests.SNCase()
        Ui.Run(Sub() Ui.Main.cmdFtgReadSPM.PerformClick(), OnFileDialog(spm),
               OnForm(Of frmViewSpectrum)(Sub(f) f.cmdOK.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick())
        Ui.Run(Sub() Ui.Main.cmdFtgSaveSN.PerformClick(), OnFileDialog(Path.Combine(dir, "s.sna")))
        Return Path.Combine(dir, "s.sna")
    End Function

    ''' <summary>
    ''' P4: the growth chart of a .cgd the user picks, and the damage chart after a .sna; a run of
    ''' several stress cases charts the case picked.
    ''' </summary>
    <Fact>
    Public Sub FatigueChartsAreAdded()
        Dim dir = RainflowTests.Folder("rptftgchart")
        FatigueTests.PlateCase(dir)
        FatigueTests.Run(Path.Combine(dir, "plate.ftg"))
        Dim points As New List(Of Integer)
        Report(Function(m) m.cmdSumClear)
        Report(Function(m) m.cmdSumFtg, OnFileDialog(Path.Combine(dir, "plate.ftg")))
        Report(Function(m) m.cmdSumFtgChrt, OnFileDialog(Path.Combine(dir, "plate.cgd")), AddChart(points))
        Dim sna = SNFile(dir)
        Report(Function(m) m.cmdSumFtg, OnFileDialog(sna))
        Report(Function(m) m.cmdSumFtgChrt, AddChart(points))
        Assert.Empty(Ui.Messages)
        Assert.Equal(2, points.Count)
        Assert.All(points, Sub(n) Assert.True(n > 1))

        ' Two stress cases from a file (transfer functions 3 and 4): each case picked shows its own .cgd.
        FatigueTests.PlateCase(dir)
        Dim sf = Path.Combine(dir, "cases.txt")
        File.WriteAllText(sf, """Case A"",0,0,3,0,0,0" & vbCrLf & """Case B"",0,0,4,0,0,0" & vbCrLf)
        Ui.Run(Sub() Ui.Main.cmdFtgStresses.PerformClick(),
               OnForm(Of frmStresses)(Sub(f)
                                          f.OptFileReadStresses.Checked = True
                                          f.cmdStressFile.PerformClick()
                                      End Sub), OnFileDialog(sf),
               OnForm(Of frmStresses)(Sub(f) f.CmdOK.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick(), OnMessage("view and chart each case", "No"), OnFileDialog(Path.Combine(dir, "cases.ftg")))
        Report(Function(m) m.cmdSumFtg, OnFileDialog(Path.Combine(dir, "cases.ftg")))
        Dim lives As New List(Of Single)
        Report(Function(m) m.cmdSumFtgChrt, OnFileDialog(Path.Combine(dir, "cases1.cgd")),
               OnForm(Of frmFinalResultsGraph)(Sub(f)
                                                   For Each i In {0, 1}
                                                       f.cboMultiStress.SelectedIndex = i
                                                       Dim s = f.chrtFinal.ChartGroups(0).ChartData.SeriesList(0)
                                                       lives.Add(s.X(s.Length - 1))
                                                   Next
                                                   f.Close()
                                               End Sub))
        Assert.Empty(Ui.Messages)
        Assert.True(lives(1) < lives(0) * 0.6, String.Join(" ", lives))
    End Sub

    ''' <summary>P5: the run details and both result tables of a .fr1 (Lr 0.845 of the plate case).</summary>
    <Fact>
    Public Sub FailureResultsGoIntoTheReport()
        Dim fr1 = FailureFile(RainflowTests.Folder("rptfr"))
        Report(Function(m) m.cmdSumFrac, OnFileDialog(fr1))
        Assert.Empty(Ui.Messages)
        Dim t = Text()
        Assert.StartsWith(vbLf & "Failure Analysis - BS 7910 Level 2A Flaw Assessment" & vbLf & vbLf & "Failure run details" & vbLf &
                          "Case Details - Flat Plate, No Flaw Orientation selected, Surface, Base Metal", t)
        Assert.Contains("Depth, a = 3, Length, 2c = 30", t)
        Assert.Contains("Membrane Stress = 200", t)
        Assert.Contains("GeoOption1" & vbTab & "0.845" & vbTab & "0.258", t)
        Ui.Run(Sub() Assert.Equal(0.845F, modGlobalVars.gclsFracTab.mf_LrRes(1)))
    End Sub

    ''' <summary>P5: cancelling the open dialog inserts nothing, not the file read before.</summary>
    <Fact>
    Public Sub CancelledFailureFileInsertsNothing()
        Dim fr1 = FailureFile(RainflowTests.Folder("rptfrcancel"))
        Report(Function(m) m.cmdSumFrac, OnFileDialog(fr1))
        Dim t = Text()
        Report(Function(m) m.cmdSumFrac, CancelDialog())
        Assert.Equal(t, Text())
    End Sub

    ''' <summary>P6: the FAD of the inserted failure file with its point (Lr 0.845, Kr 0.258), also after a critical-size run on the fracture tab.</summary>
    <Fact>
    Public Sub FailureChartIsAdded()
        Dim fr1 = FailureFile(RainflowTests.Folder("rptfrchart"))
        FractureTests.ChooseCase(0, 1, -1, 0, 0, -1, 1)
        FractureTests.Geometry("", Sub(f)
                                       f.optGeoCritical.Checked = True
                                       f.cmdOK.PerformClick()
                                   End Sub)
        FractureTests.Material()
        FractureTests.PlateStress("200")
        FractureTests.Run()
        Report(Function(m) m.cmdSumFrac, OnFileDialog(fr1))
        Dim points As New List(Of Integer)
        Dim point As Drawing.PointF
        Report(Function(m) m.cmdSumFracChrt, OnForm(Of frmFinalResultsGraph)(Sub(f)
                                                                                 point = CType(f.chrtFinal.ChartGroups(1).ChartData.SeriesList(0).PointData(0), Drawing.PointF)
                                                                                 AddChart(points).Act(f)
                                                                             End Sub))
        Assert.Empty(Ui.Messages)
        Assert.True(points(0) > 1)
        Assert.Equal(0.845, point.X, 3)
        Assert.Equal(0.258, point.Y, 3)
        Assert.EndsWith(vbLf & vbLf & vbLf, Text())
    End Sub

    ''' <summary>P7: the title page goes on top of the report, with an empty "Completed By" box.</summary>
    <Fact>
    Public Sub TitlePageGoesOnTop()
        Dim spm = Spectrum(RainflowTests.Folder("rpttitle"))
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Report(Function(m) m.cmdSumTitlePage, OnForm(Of frmTitlePage)(Sub(f)
                                                                            f.txtAnalysisTitle.Text = "Line 7 review"
                                                                            f.txtProjectNo.Text = "P-12"
                                                                            f.txtCompleteBy.Text = ""
                                                                            f.txtCompanyInfo.Text = "Acme"
                                                                            f.txtCompleteDate.Text = "12/15/2026"
                                                                            f.cmdOK.PerformClick()
                                                                        End Sub))
        Assert.Empty(Ui.Messages)
        Dim t = Text()
        Assert.StartsWith(New String(CChar(vbLf), 5) & "Line 7 review" & vbLf & "Project No: P-12", t)
        Assert.Contains("Completed By: " & vbLf, t)
        Assert.Contains("Acme" & New String(CChar(vbLf), 7) & "12/15/2026", t)
        Assert.Contains(vbLf & "Load Characterization", t)
    End Sub

    ''' <summary>P8: the fatigue and S-N summaries of batch runs, as tables.</summary>
    <Fact>
    Public Sub BatchSummaryGoesIntoTheReport()
        Dim dir = RainflowTests.Folder("rptbch")
        Dim spm = FatigueTests.StressSpectrum(dir)
        File.WriteAllText(Path.Combine(dir, "f.csv"), BatchTests.Row("Plate", 1, spm, 10, "2"))
        BatchTests.RunBatch(0, Path.Combine(dir, "f.csv"))
        File.WriteAllText(Path.Combine(dir, "sn.csv"), BatchTests.SNRow(spm))
        BatchTests.RunBatch(5, Path.Combine(dir, "sn.csv"))
        Report(Function(m) m.cmdSumClear)
        Report(Function(m) m.cmdSumBatch, OnFileDialog(Path.Combine(dir, "f_Summary.bch")))
        Dim t = Text()
        Assert.Contains("Batch Summary File: f_Summary.bch", t)
        Assert.Contains("Plate_1" & vbTab & vbTab & "Fatigue" & vbTab & vbTab & "Metric" & vbTab & "Flat Plate", t)
        Assert.Contains("Plate_1" & vbTab & vbTab & "2" & vbTab & vbTab & "30", t)

        Report(Function(m) m.cmdSumClear)
        Report(Function(m) m.cmdSumBatch, OnFileDialog(Path.Combine(dir, "sn_Summary.bch")))
        Assert.Empty(Ui.Messages)
        t = Text()
        ' The thickness effect limit 22 and the damage under their own headings.
        Assert.Contains("Thickness Effect Limit" & vbLf & "SN1" & vbTab & "B" & vbTab & vbTab & vbTab & "359" & vbTab & vbTab & "22", t)
        Assert.Contains(vbTab & "0.00227" & vbLf, t)
    End Sub

    ''' <summary>P9: the report is saved as rich text that loads back with the same text.</summary>
    <Fact>
    Public Sub ReportSavesAsRtfAndLoadsBack()
        Dim dir = RainflowTests.Folder("rptsave")
        Dim spm = Spectrum(dir)
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Report(Function(m) m.cmdSumSave, OnFileDialog(Path.Combine(dir, "report.rtf")))
        Dim rtf = Path.Combine(dir, "report.rtf")
        Assert.StartsWith("{\rtf", File.ReadAllText(rtf))
        Ui.Run(Sub()
                   Using box As New RichTextBox
                       box.LoadFile(rtf)
                       ' Mono's reader adds a line feed at the end.
                       Assert.Equal(Ui.Main.rtfSumReport.Text.Replace(vbCr, "").TrimEnd(CChar(vbLf)), box.Text.Replace(vbCr, "").TrimEnd(CChar(vbLf)))
                   End Using
               End Sub)
    End Sub

    ''' <summary>P10: Clear empties the report and disables the chart and save buttons.</summary>
    <Fact>
    Public Sub ClearEmptiesTheReport()
        Dim spm = Spectrum(RainflowTests.Folder("rptclear"))
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Report(Function(m) m.cmdSumClear)
        Assert.Equal("", Text())
        Ui.Run(Sub()
                   Assert.False(Ui.Main.cmdSumSpmChrt.Enabled)
                   Assert.False(Ui.Main.cmdSumSave.Enabled)
               End Sub)
    End Sub

    ''' <summary>P11: Undo goes back one insertion at a time, down to the empty report.</summary>
    <Fact>
    Public Sub UndoStepsBack()
        Dim dir = RainflowTests.Folder("rptundo")
        Dim spm = Spectrum(dir)
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Dim first = Text()
        Report(Function(m) m.cmdSumSpm, OnFileDialog(spm))
        Assert.True(Text().Length > first.Length)
        Report(Function(m) m.cmdSumUndo)
        Assert.Equal(first.TrimEnd(CChar(vbLf)), Text().TrimEnd(CChar(vbLf)))
        Report(Function(m) m.cmdSumUndo)
        Report(Function(m) m.cmdSumUndo)
        Assert.Equal("", Text().TrimEnd(CChar(vbLf)))
    End Sub
End Class
