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

    ''' <summary>Counts the example history through the New dialog (R2).</summary>
    Friend Shared Sub CountNew(ByVal csv As String)
        Ui.Run(Sub()
                   Ui.Main.cboUnitsLoad.SelectedIndex = 0
                   Ui.Main.cboTypeLoad.SelectedIndex = 1
                   Ui.Main.cmdRainNew.PerformClick()
               End Sub,
               OnForm(Of frmRainflow_New)(Sub(f) f.cmdSelect.PerformClick()),
               OnFileDialog(csv),
               OnForm(Of frmRainflow_New)(Sub(f) f.cmdRain.PerformClick()))
    End Sub

    <Fact>
    Public Sub UnitsAndLoadTypeSetLabelsAndOtherAsksAFactor()
        Ui.Run(Sub()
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
