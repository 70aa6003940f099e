''' <summary>Fatigue tab, jobs F1-F12.</summary>
Public Class FatigueTests
    ''' <summary>
    ''' A stress history (MPa) counted and saved as s.spm in dir: a day of ranges 40, 40, 70 and
    ''' 80, binned at 8 MPa as 2 x 40, 1 x 72 and 1 x 80.
    ''' </summary>
    Friend Shared Function StressSpectrum(ByVal dir As String) As String
        Dim csv = Path.Combine(dir, "s.csv")
        File.WriteAllText(csv, "Stress history" & vbCrLf & "1/1/2010 0:00,20" & vbCrLf & "1/2/2010 0:00,90" & vbCrLf & "8" & vbCrLf &
            "1/1/2010 0:00,20" & vbCrLf & "1/1/2010 3:00,80" & vbCrLf & "1/1/2010 6:00,40" & vbCrLf & "1/1/2010 9:00,100" & vbCrLf &
            "1/1/2010 12:00,20" & vbCrLf & "1/1/2010 15:00,70" & vbCrLf & "1/1/2010 18:00,30" & vbCrLf & "1/2/2010 0:00,90" & vbCrLf)
        RainflowTests.CountNew(csv, 0)
        RainflowTests.SaveCount(dir, "s")
        Return Path.Combine(dir, "s.spm")
    End Function

    ''' <summary>Metric crack growth (BS 7910) of a case chosen by the combo indexes.</summary>
    Friend Shared Sub ChooseCase(ByVal iSection As Integer, ByVal iOrient As Integer, ByVal iFlaw As Integer, ByVal iLocation As Integer)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.tabFlawCheck.SelectedIndex = 1
                   m.cmdFtgReset.PerformClick()
                   m.cboFtgSection.SelectedIndex = iSection
                   If iOrient >= 0 Then m.cboFtgOrient.SelectedIndex = iOrient
                   m.cboFtgFlawType.SelectedIndex = iFlaw
                   m.cboFtgLocation.SelectedIndex = iLocation
               End Sub)
    End Sub

    ''' <summary>Geometry dialog: a, 2c, D (pipes), t and width.</summary>
    Friend Shared Sub Geometry(ByVal a As String, ByVal c2 As String, ByVal d As String, ByVal t As String, ByVal w As String)
        Ui.Run(Sub() Ui.Main.cmdFtgGeometry.PerformClick(),
               OnForm(Of frmGeometry)(Sub(f)
                                          f.txtaDepth.Text = a
                                          f.txtcLength.Text = c2
                                          f.txtPipeD.Text = d
                                          f.txtWallThick.Text = t
                                          f.txtWidth.Text = w
                                          f.cmdOK.PerformClick()
                                      End Sub))
    End Sub

    ''' <summary>Material X52 (first row), the transfer functions and the spectrum file.</summary>
    Friend Shared Sub MaterialStressesSpectrum(ByVal pipeFormula As Boolean, ByVal spm As String)
        Ui.Run(Sub() Ui.Main.cmdFtgMtl.PerformClick(),
               OnForm(Of frmMaterials)(Sub(f)
                                           f.grdMtls.Row = 1
                                           f.cmdOK.PerformClick()
                                       End Sub))
        Ui.Run(Sub() Ui.Main.cmdFtgStresses.PerformClick(),
               OnForm(Of frmStresses)(Sub(f)
                                          If pipeFormula Then
                                              f.cboLoadType.SelectedIndex = 0
                                              f.optPipeFormulation.Checked = True
                                          Else
                                              f.txtMembraneFunc.Text = "3"
                                              f.txtBendingFunc.Text = "0"
                                          End If
                                          f.CmdOK.PerformClick()
                                      End Sub))
        Ui.Run(Sub() Ui.Main.cmdFtgReadSPM.PerformClick(), OnFileDialog(spm),
               OnForm(Of frmViewSpectrum)(Sub(f) f.cmdOK.PerformClick()))
    End Sub

    ''' <summary>A surface flaw a = 3, 2c = 30 mm in a 10 mm plate under 3 x the stress spectrum.</summary>
    Friend Shared Sub PlateCase(ByVal dir As String)
        Dim spm = StressSpectrum(dir)
        ChooseCase(1, -1, 0, 0)
        Geometry("3", "30", "", "10", "1000")
        MaterialStressesSpectrum(False, spm)
    End Sub

    ''' <summary>Runs the analysis; the crack growth file goes to file.</summary>
    Friend Shared Sub Run(ByVal file As String)
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick(), OnFileDialog(file))
    End Sub

    ''' <summary>F1: imperial units label lengths in inches on both tabs; S-N asks for curves.</summary>
    <Fact>
    Public Sub UnitsFormulationAndCaseSetTheTab()
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.tabFlawCheck.SelectedIndex = 1
                   m.cboFtgUnits.SelectedIndex = 1
                   Assert.Equal("in", m.lblFtgDepthUnits.Text)
                   Assert.Equal("in", m.lblFracDepthUnits.Text)
                   Assert.Equal(1, m.cboFracUnits.SelectedIndex)
                   m.cboFtgUnits.SelectedIndex = 0
                   m.cboFtgForm.SelectedIndex = 2
                   Assert.Equal("S-N Curves", m.cmdFtgMtl.Text)
                   Assert.True(m.cmdFtgGeometry.Enabled)
                   m.cboFtgForm.SelectedIndex = 0
                   Assert.False(m.cmdFtgGeometry.Enabled)
                   m.cboFtgSection.SelectedIndex = 1
                   m.cboFtgFlawType.SelectedIndex = 0
                   m.cboFtgLocation.SelectedIndex = 0
                   Assert.True(m.cmdFtgGeometry.Enabled)
                   Assert.Equal(2, modGlobalVars.gclsFtgTab.iSectionType)
                   Assert.Equal(1, modGlobalVars.gclsFtgTab.iFlawType)
                   Assert.Equal(1, modGlobalVars.gclsFtgTab.iFlawLocation)
               End Sub)
    End Sub

    ''' <summary>Axial picked again after the section changed gives the flaw its orientation.</summary>
    <Fact>
    Public Sub OrientationPickedAgainAfterASectionChange()
        ChooseCase(0, 0, 0, 0)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.cboFtgSection.SelectedIndex = 1
                   m.cboFtgSection.SelectedIndex = 0
                   m.cboFtgOrient.SelectedIndex = 0
                   m.cboFtgFlawType.SelectedIndex = 0
                   Assert.Equal(1, modGlobalVars.gclsFtgTab.iFlawOrientation)
               End Sub)
    End Sub

    ''' <summary>F2: an embedded flaw starts at half its width, with teff = 2 (a + p).</summary>
    <Fact>
    Public Sub GeometryOfAnEmbeddedFlaw()
        ChooseCase(1, -1, 2, 0)
        Ui.Run(Sub() Ui.Main.cmdFtgGeometry.PerformClick(),
               OnForm(Of frmGeometry)(Sub(f)
                                          f.txtaDepth.Text = "4"
                                          f.txtcLength.Text = "20"
                                          f.txtEmbedDepthp.Text = "2"
                                          f.txtWallThick.Text = "12"
                                          f.txtWidth.Text = "500"
                                          f.cmdOK.PerformClick()
                                      End Sub))
        Ui.Run(Sub()
                   With modGlobalVars.gclsFtgTab
                       Assert.Equal(2.0F, .f_a_depth)
                       Assert.Equal(10.0F, .f_c_length)
                       Assert.Equal(8.0F, .f_teff)
                       Assert.Equal(2.0F, .fFlawDepthLp)
                   End With
                   Assert.True(Ui.Main.cmdFtgMtl.Enabled)
               End Sub)
    End Sub

    ''' <summary>
    ''' F3-F5 and F8: a plate run grows the flaw to the 95 % depth limit; the spectrum (4 cycles a
    ''' day, read from the rainflow tab's file) gives cycles = 4 x days; .cgd and .ftg are written.
    ''' </summary>
    <Fact>
    Public Sub CrackGrowthOnAPlateReachesTheDepthLimit()
        Dim dir = RainflowTests.Folder("ftg")
        PlateCase(dir)
        Ui.Run(Sub()
                   With modGlobalVars.gclsFtgTab
                       Assert.Equal("X52", .sMtlName)
                       Assert.Equal(359.0F, .fYs)
                       Assert.Equal(3.0F, .fMembraneFunc)
                       Assert.Equal(1.0F, .fTotaltime)
                       Assert.Equal(4.0F, .mfFreq.Sum())
                   End With
               End Sub)
        Run(Path.Combine(dir, "plate.ftg"))
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   Assert.Equal("9.5", m.lblFtgDepth.Text)
                   Assert.InRange(CDbl(m.lblFtgCycles.Text) / (365 * CDbl(m.lblFtgTime.Text)), 3.99, 4.01)
               End Sub)
        Assert.Equal("""FlawCheck 5.14""", File.ReadLines(Path.Combine(dir, "plate.cgd")).First())
        Assert.Contains("""Short Surface Flaw""", File.ReadAllLines(Path.Combine(dir, "plate.ftg")))
    End Sub

    ''' <summary>
    ''' F8 on a pipe: the pipe formula makes the hoop stress per pressure D / 2t = 32.5 (kPa in,
    ''' divided by 1000); the run ends at the depth limit.
    ''' </summary>
    <Fact>
    Public Sub CrackGrowthInAPipeUnderPressure()
        Dim dir = RainflowTests.Folder("pipe")
        RainflowTests.CountNew(RainflowTests.History())
        RainflowTests.SaveCount(dir, "p")
        ChooseCase(0, 0, 0, 0)
        Geometry("3", "30", "650", "10", "1000")
        MaterialStressesSpectrum(True, Path.Combine(dir, "p.spm"))
        Ui.Run(Sub() Assert.Equal(32.5F, modGlobalVars.gclsFtgTab.fMembraneFunc))
        Run(Path.Combine(dir, "pipe.ftg"))
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal("9.5", Ui.Main.lblFtgDepth.Text)
                   Assert.True(CDbl(Ui.Main.lblFtgTime.Text) > 1)
               End Sub)
        Assert.True(File.Exists(Path.Combine(dir, "pipe.cgd")))
    End Sub

    ''' <summary>
    ''' F9: S-N on BS 7608 class B (m = 4, log 15.3697) with the stress spectrum: a day does
    ''' 2 x 40^4 + 72^4 + 80^4 over 10^15.3697 = 3.114E-08 damage, 200 years 2.27E-03; the
    ''' 4 daily cycles reach failure after 1.28E+08 cycles.
    ''' </summary>
    <Fact>
    Public Sub SNDamageOfTheStressSpectrum()
        Dim spm = StressSpectrum(RainflowTests.Folder("sn"))
        SNCase()
        Ui.Run(Sub() Ui.Main.cmdFtgReadSPM.PerformClick(), OnFileDialog(spm),
               OnForm(Of frmViewSpectrum)(Sub(f) f.cmdOK.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick())
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal("2.27E-03", Ui.Main.lblFtgDepth.Text)
                   Assert.Equal("1.28E+08", Ui.Main.lblFtgLength.Text)
                   Assert.Equal("200", Ui.Main.lblFtgTime.Text)
               End Sub)
    End Sub

    ''' <summary>S-N case: 10 mm wall, the first BS 7608 curve (class B), stress transfer function 1.</summary>
    Friend Shared Sub SNCase()
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.tabFlawCheck.SelectedIndex = 1
                   m.cmdFtgReset.PerformClick()
                   m.cboFtgForm.SelectedIndex = 2
                   m.cmdFtgGeometry.PerformClick()
               End Sub, OnInputBox("S-N Geometry Data", "10"))
        Ui.Run(Sub() Ui.Main.cmdFtgMtl.PerformClick(), OnForm(Of frmMaterial_SN)(Sub(f) f.cmdOK.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdFtgStresses.PerformClick(),
               OnForm(Of frmStressesSN)(Sub(f)
                                            f.cboLoadType.SelectedIndex = 1
                                            f.txtMembraneFunc.Text = "1"
                                            f.txtBendingFunc.Text = "0"
                                            f.CmdOK.PerformClick()
                                        End Sub))
        Ui.Run(Sub() Assert.Equal(4.0F, modGlobalVars.gclsFtgTab.fSNMtlSlope))
    End Sub

    ''' <summary>
    ''' F6: a typed two-step spectrum, 1000 x 100 MPa and 10000 x 50 MPa a year, on class B:
    ''' (1000 x 100^4 + 10000 x 50^4) / 10^15.3697 = 6.936E-05 a year, 0.0139 in 200 years.
    ''' </summary>
    <Fact>
    Public Sub TypedSpectrumGivesItsSNDamage()
        SNCase()
        Ui.Run(Sub() Ui.Main.cmdFtgDefineSPM.PerformClick(),
               OnForm(Of frmDefineSpectrum)(Sub(f)
                                                f.txtRangeFreq.Text = "100, 1000" & vbCrLf & "50, 10000"
                                                f.txtTime.Text = "365"
                                                f.cmdOK.PerformClick()
                                            End Sub))
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick())
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal(2, modGlobalVars.gclsFtgTab.iSpmDefn)
                   Assert.Equal("0.014", Ui.Main.lblFtgDepth.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' F7: factors typed through the options switch on the fatigue SCFs only (cancelling the
    ''' fracture tab's SCFs keeps them), and a pressure test of range 0 is refused by the run.
    ''' </summary>
    <Fact>
    Public Sub OptionsSetSCFsAndTheRunRefusesAnEmptyPressureTest()
        PlateCase(RainflowTests.Folder("opts"))
        Ui.Run(Sub() Ui.Main.cmdFtgOpts.PerformClick(),
               OnForm(Of frmFtgOpts)(Sub(f) f.chkSCF.Checked = True),
               OnForm(Of frmSCF)(Sub(f)
                                     f.txtktm.Text = "1.5"
                                     f.cmdOK.PerformClick()
                                 End Sub),
               OnForm(Of frmFtgOpts)(Sub(f)
                                         f.chkExtreme.Checked = True
                                         f.txtExtremeRange.Text = "0"
                                         f.txtExtremeFreq.Text = "1"
                                         f.txtExtremeTime.Text = "5"
                                         f.cmdOK.PerformClick()
                                     End Sub))
        Ui.Run(Sub()
                   Assert.True(modGlobalVars.gclsFtgTab.bFtgSCF)
                   Assert.False(modGlobalVars.gclsFracTab.bFracSCF)
                   Assert.Equal(1.5F, modGlobalVars.gclsFtgTab.f_ktm)
               End Sub)
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick())
        Assert.Equal({"Please enter missing Pressure Test data"}, Ui.Messages)
        ' The SCF dialog cancelled from the fracture options leaves the fatigue factors on.
        FractureTests.PlateCase("100")
        Ui.Run(Sub() Ui.Main.cmdFracOpts.PerformClick(),
               OnForm(Of frmFracOpts)(Sub(f) GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.chkSCF, {EventArgs.Empty})),
               OnForm(Of frmSCF)(Sub(f) f.cmdCancel.PerformClick()),
               OnForm(Of frmFracOpts)(Sub(f) f.cmdCancel.PerformClick()))
        Ui.Run(Sub() Assert.True(modGlobalVars.gclsFtgTab.bFtgSCF))
    End Sub

    ''' <summary>F10-F11: depth and length charts of a run, saved as JPEG; printing goes to the stand-in.</summary>
    <Fact>
    Public Sub ChartsOfARunAreDrawnAndSaved()
        Dim dir = RainflowTests.Folder("ftgchart")
        PlateCase(dir)
        Run(Path.Combine(dir, "plate.ftg"))
        Dim depth, length As Double
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.cmdFtgChrtDepth.PerformClick()
                   depth = m.chrtFtgTab.ChartArea.AxisY.Max
                   m.cmdFtgChrtLen.PerformClick()
                   length = m.chrtFtgTab.ChartArea.AxisY.Max
                   m.cmdFtgPrintChrt.PerformClick()
                   m.cmdFtgSaveChrt.PerformClick()
               End Sub, OnFileDialog(Path.Combine(dir, "growth.jpg")))
        Assert.Empty(Ui.Messages)
        Assert.InRange(depth, 9.4, 12)
        Assert.InRange(length, 36.6, 50)
        Assert.True(New FileInfo(Path.Combine(dir, "growth.jpg")).Length > 1000)
    End Sub

    ''' <summary>F11: the S-N results are saved as a .sna file with the damage.</summary>
    <Fact>
    Public Sub SNResultsAreSaved()
        Dim dir = RainflowTests.Folder("sna")
        Dim spm = StressSpectrum(dir)
        SNCase()
        Ui.Run(Sub() Ui.Main.cmdFtgReadSPM.PerformClick(), OnFileDialog(spm),
               OnForm(Of frmViewSpectrum)(Sub(f) f.cmdOK.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdFtgRun.PerformClick())
        Ui.Run(Sub() Ui.Main.cmdFtgSaveSN.PerformClick(), OnFileDialog(Path.Combine(dir, "s.sna")))
        Dim sna = File.ReadAllText(Path.Combine(dir, "s.sna"))
        ' 1.28E+08 cycles to failure in 87980 years: 2.92E+05 cycles in the 200 years.
        Assert.StartsWith("""FlawCheck 5.14""", sna)
        Assert.Contains("Damage = 2.27E-03 ;  No. cycles = 2.92E+05     (Time Limit reached)", sna)
    End Sub

    ''' <summary>F12: Reset clears the results and goes back to metric BS 7910.</summary>
    <Fact>
    Public Sub ResetClearsTheTab()
        Dim dir = RainflowTests.Folder("ftgreset")
        PlateCase(dir)
        Run(Path.Combine(dir, "plate.ftg"))
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.cmdFtgReset.PerformClick()
                   Assert.Equal(0, m.cboFtgForm.SelectedIndex)
                   Assert.Equal(0, m.cboFtgUnits.SelectedIndex)
                   Assert.False(m.cmdFtgRun.Enabled)
                   Assert.False(m.cmdFtgChrtDepth.Enabled)
                   Assert.Equal("0", m.lblFtgDepth.Text)
               End Sub)
    End Sub

    ''' <summary>The S-N transfer functions give the load units each time they are set, also after a reset.</summary>
    <Fact>
    Public Sub SNTransferFunctionsSetTheLoadUnitsAfterAReset()
        SNCase()
        SNCase()
        Ui.Run(Sub() Assert.Equal("MPa", modGlobalVars.gclsFtgTab.sUnits))
    End Sub

    ''' <summary>Without FCGeoDefaults.txt the built-in defaults are written, with short surface flaws for both tabs.</summary>
    <Fact>
    Public Sub MissingDefaultsFileIsRewrittenWithShortFlaws()
        Dim f = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FCGeoDefaults.txt")
        File.Delete(f)
        Ui.Run(Sub()
                   ' As at start-up, before the tabs set a flaw length.
                   modGlobalVars.gclsFtgTab.iFlawLen = 0
                   modGlobalVars.gclsFracTab.bGeoDefShort = False
                   Dim reader As New clsFileIORead
                   reader.ReadGeoDefaults()
                   reader.Dispose()
                   Assert.True(modGlobalVars.gclsFracTab.bGeoDefShort)
               End Sub)
        Assert.Equal("ShortFlaw, 1", File.ReadLines(f).First())
    End Sub
End Class
