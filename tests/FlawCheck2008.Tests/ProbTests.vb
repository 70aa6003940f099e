''' <summary>Probabilistic module, jobs Q1-Q5.</summary>
Public Class ProbTests
    ''' <summary>Opens the module from the main window; the answers work on it; Exit closes it.</summary>
    Friend Shared Sub Prob(ByVal act As Action(Of frmProbabilistic), ByVal ParamArray more As Ui.Answer())
        Dim answers As New List(Of Ui.Answer) From {OnForm(Of frmProbabilistic)(act)}
        answers.AddRange(more)
        answers.Add(OnForm(Of frmProbabilistic)(Sub(f) f.cmdExit.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdProbabalistic.PerformClick(), answers.ToArray())
    End Sub

    ''' <summary>Types into a text box as the user does: the value is kept when the box is left.</summary>
    Private Shared Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A fatigue problem "run" in dir: a flaw of the given type (0 surface), a = 3 mm normal (sd 0.3),
    ''' a/2c = 0.1, in a 10 mm plate, Paris C
    ''' lognormal (mean 5.21E-13, sd 1E-13), membrane transfer function 3 on the stress spectrum,
    ''' target failure probability 0.5 (no shift of the draws); then spm's file dialog.
    ''' </summary>
    Private Shared Sub Define(ByVal f As frmProbabilistic, ByVal dir As String, Optional ByVal iFlawType As Integer = 0)
        f.radFtg.Checked = True
        f.cboUnits.SelectedIndex = 0
        f.cboSection.SelectedIndex = 1
        f.cboFlawType.SelectedIndex = iFlawType
        f.cboLocation.SelectedIndex = 0
        Type(f.txtAnalysisName, "run")
        Type(f.txtFilePath, dir)
        f.txtPlateW_CylLen.Text = "1000"
        f.txtWallThickt.Text = "10"
        f.tabProbability.SelectedIndex = 1
        f.radProb_a.Checked = True
        f.cboType_a.SelectedIndex = 0
        f.txtMean_a.Text = "3"
        f.txtStdDev_a.Text = "0.3"
        f.txtLength_c.Text = "0.1"
        f.tabProbability.SelectedIndex = 3
        f.radProb_MtlC.Checked = True
        f.cboType_MtlC.SelectedIndex = 1
        f.txtMean_Mtlc.Text = "5.21E-13"
        f.txtStdDev_MtlC.Text = "1E-13"
        f.tabProbability.SelectedIndex = 4
        f.txtTargetFailProb.Text = "0.5"
        f.txtDesignLife.Text = "20"
        f.tabProbability.SelectedIndex = 2
        f.txtMembrane.Text = "3"
        f.txtBending.Text = "0"
        f.cmdSpmBrowse.PerformClick()
    End Sub

    ''' <summary>Runs the problem and stops it after atSims simulations of the first block of 5000.</summary>
    Private Shared Function RunAndStop(Optional ByVal atSims As Integer = 40) As Ui.Answer()
        Return {OnForm(Of frmProbabilistic)(Sub(f)
                                                f.tabProbability.SelectedIndex = 5
                                                f.cmdRunProgress.PerformClick()
                                            End Sub),
                New Ui.Answer With {.Match = Function(x) TypeOf x Is frmProbabilistic AndAlso Val(Mid(DirectCast(x, frmProbabilistic).lblFileXofY.Text, 20)) >= atSims,
                                    .Act = Sub(x) DirectCast(x, frmProbabilistic).cmdStop.PerformClick()}}
    End Function

    ''' <summary>Q1: the module opens from the main window and shows the picture of the chosen flaw.</summary>
    <Fact>
    Public Sub OpensFromTheMainWindow()
        Dim title As String = Nothing
        Dim picture As System.Drawing.Image = Nothing
        Prob(Sub(f)
                 title = f.Text
                 f.cboSection.SelectedIndex = 1
                 f.cboFlawType.SelectedIndex = 3
                 picture = f.picFlaw.Image
             End Sub)
        Assert.Empty(Ui.Messages)
        Assert.Equal("Probabilistic FlawCheck", title)
        Assert.NotNull(picture)
    End Sub

    ''' <summary>Q2-Q3: the defined inputs are saved as a .prb and come back when it is read.</summary>
    <Fact>
    Public Sub InputsSaveAndReadBack()
        Dim dir = RainflowTests.Folder("prbfile")
        Dim spm = FatigueTests.StressSpectrum(dir)
        Dim prb = Path.Combine(dir, "inputs.prb")
        Prob(Sub(f) Define(f, dir), OnFileDialog(spm),
             OnForm(Of frmProbabilistic)(Sub(f)
                                             f.txtSpmShape.Text = "2"
                                             f.txtSpmScale.Text = "5"
                                             f.tabProbability.SelectedIndex = 0
                                             f.cmdSaveProbInputs.PerformClick()
                                         End Sub), OnFileDialog(prb))
        Assert.Contains("1,0,0,3,0.3", File.ReadAllLines(prb))
        Dim got As New List(Of String)
        Prob(Sub(f) f.cmdReadProbInputs.PerformClick(), OnFileDialog(prb),
             OnForm(Of frmProbabilistic)(Sub(f)
                                             got.AddRange({f.txtAnalysisName.Text, f.txtFilePath.Text, CStr(f.cboSection.SelectedIndex), CStr(f.radProb_a.Checked), f.txtMean_a.Text, f.txtStdDev_a.Text,
                                                           CStr(f.cboType_MtlC.SelectedIndex), f.txtSpmFile.Text, f.txtSpmShape.Text, f.txtDesignLife.Text})
                                         End Sub))
        Assert.Empty(Ui.Messages)
        Assert.Equal({"run", dir, "1", "True", "3", "0.3", "1", spm, "2", "20"}, got)
    End Sub

    ''' <summary>
    ''' Q4: a run draws each block's inputs, 5000 of them, from their distributions (with the target
    ''' failure probability 0.5 the draws are not shifted): the normal depth and the lognormal C
    ''' have their means; Stop ends the run with its results file.
    ''' </summary>
    <Fact>
    Public Sub RunDrawsTheInputsAndWritesResults()
        Dim dir = RainflowTests.Folder("probrun")
        Dim spm = FatigueTests.StressSpectrum(dir)
        Dim sims As String = Nothing
        Prob(Sub(f) Define(f, dir), {OnFileDialog(spm)}.Concat(RunAndStop()).Concat({OnForm(Of frmProbabilistic)(Sub(f) sims = f.txtNumSimsRun.Text)}).ToArray())
        Dim rows = File.ReadAllLines(Path.Combine(dir, "run_Inp_1.csv")).Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal(5000, rows.Length)
        Dim depth = rows.Select(Function(r) Val(r(10))).ToArray()
        Dim c = rows.Select(Function(r) Val(r(17))).ToArray()
        Assert.InRange(depth.Average(), 2.97, 3.03)
        Assert.InRange(Math.Sqrt(depth.Select(Function(d) (d - 3) ^ 2).Average()), 0.27, 0.33)
        Assert.InRange(c.Average(), 5.1E-13, 5.32E-13)
        Assert.True(CInt(sims) >= 40 And CInt(sims) < 5000, sims)
        Assert.StartsWith("COV achieved: ,", File.ReadAllLines(Path.Combine(dir, "run1.pfr"))(0))
    End Sub

    ''' <summary>Q4: a run stopped after about 28 simulations, with fewer results than 25 a row, ends with its results.</summary>
    <Fact>
    Public Sub RunStoppedEarlyEndsWithItsResults()
        Dim dir = RainflowTests.Folder("probearly")
        Dim spm = FatigueTests.StressSpectrum(dir)
        Dim sims As String = Nothing
        Prob(Sub(f) Define(f, dir), {OnFileDialog(spm)}.Concat(RunAndStop(28)).Concat({OnForm(Of frmProbabilistic)(Sub(f) sims = f.txtNumSimsRun.Text)}).ToArray())
        Assert.InRange(CInt(sims), 28, 36)
        Assert.True(File.Exists(Path.Combine(dir, "run1.pfr")))
    End Sub

    ''' <summary>Q2 and Q4: a through flaw's random length, Normal(20, 3), is the length each draw uses.</summary>
    <Fact>
    Public Sub RandomThroughFlawLengthIsDrawn()
        Dim dir = RainflowTests.Folder("probthrough")
        Dim spm = FatigueTests.StressSpectrum(dir)
        Prob(Sub(f) Define(f, dir, 1), {OnFileDialog(spm),
             OnForm(Of frmProbabilistic)(Sub(f)
                                             f.tabProbability.SelectedIndex = 1
                                             f.radProb_c.Checked = True
                                             f.cboType_c.SelectedIndex = 0
                                             f.txtMean_c.Text = "20"
                                             f.txtStdDev_c.Text = "3"
                                         End Sub)}.Concat(RunAndStop()).ToArray())
        Assert.Empty(Ui.Messages)
        Dim length = File.ReadAllLines(Path.Combine(dir, "run_Inp_1.csv")).Select(Function(l) Val(l.Split(","c)(11))).ToArray()
        Assert.InRange(length.Average(), 19.8, 20.2)
        Assert.InRange(Math.Sqrt(length.Select(Function(x) (x - 20) ^ 2).Average()), 2.8, 3.2)
        Assert.True(File.Exists(Path.Combine(dir, "run1.pfr")))
    End Sub

    ''' <summary>Q5: the failure probability and life charts of a run, and its results file read back.</summary>
    <Fact>
    Public Sub ResultChartsAndResultsFile()
        Dim dir = RainflowTests.Folder("probres")
        Dim spm = FatigueTests.StressSpectrum(dir)
        Dim points As New List(Of Integer)
        Dim pf As String = Nothing
        Prob(Sub(f) Define(f, dir), {OnFileDialog(spm)}.Concat(RunAndStop()).Concat({
             OnForm(Of frmProbabilistic)(Sub(f)
                                             pf = f.txtProbOfFail.Text
                                             f.radProbOccur.Checked = True
                                             points.Add(f.chrtProbFinal.ChartGroups(0).ChartData.SeriesList(0).Length)
                                             f.radChartTime.Checked = True
                                             points.Add(f.chrtProbFinal.ChartGroups(0).ChartData.SeriesList(0).Length)
                                         End Sub)}).ToArray())
        Dim read As New List(Of String)
        Prob(Sub(f)
                 f.tabProbability.SelectedIndex = 6
                 f.cmdReadResFile.PerformClick()
             End Sub, OnFileDialog(Path.Combine(dir, "run1.pfr")),
             OnForm(Of frmProbabilistic)(Sub(f)
                                             read.Add(f.txtProbOfFail.Text)
                                             read.Add(f.txtNumSimsRun.Text)
                                             points.Add(f.chrtProbFinal.ChartGroups(0).ChartData.SeriesList(0).Length)
                                         End Sub))
        Assert.All(points, Sub(n) Assert.True(n > 1))
        Assert.Equal(pf, read(0))
        Assert.True(CInt(read(1)) >= 40)
    End Sub

    ''' <summary>The run refuses transfer functions that sum to zero and a missing spectrum file, and writes nothing.</summary>
    <Fact>
    Public Sub RunRefusesBadInputs()
        Dim dir = RainflowTests.Folder("probbad")
        Dim spm = FatigueTests.StressSpectrum(dir)
        Dim run = OnForm(Of frmProbabilistic)(Sub(f)
                                                  f.tabProbability.SelectedIndex = 5
                                                  f.cmdRunProgress.PerformClick()
                                              End Sub)
        Prob(Sub(f) Define(f, dir), OnFileDialog(spm), OnForm(Of frmProbabilistic)(Sub(f) f.txtMembrane.Text = "0"), run)
        Assert.Contains(Ui.Messages, Function(m) m.Contains("Their Sum can not be ZERO"))
        Prob(Sub(f) Define(f, dir), ReportTests.CancelDialog(), run)
        Assert.Contains("Please select a spectrum file", Ui.Messages)
        Assert.False(File.Exists(Path.Combine(dir, "run_SummaryFile.txt")))
    End Sub
End Class
