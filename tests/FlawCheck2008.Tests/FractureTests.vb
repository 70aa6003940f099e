''' <summary>Fracture tab, jobs C1-C11.</summary>
Public Class FractureTests
    ''' <summary>Method and case by combo indexes (-1 leaves a combo alone), after a reset.</summary>
    Friend Shared Sub ChooseCase(ByVal iForm As Integer, ByVal iSection As Integer, ByVal iOrient As Integer, ByVal iFlaw As Integer, ByVal iLoc As Integer, ByVal iOpt1 As Integer, ByVal iBend As Integer, Optional ByVal iUnits As Integer = 0)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.tabFlawCheck.SelectedIndex = 2
                   m.cmdFracReset.PerformClick()
                   m.cboFracUnits.SelectedIndex = iUnits
                   m.cboFracForm.SelectedIndex = iForm
                   If iSection >= 0 And iSection < m.cboFracSection.Items.Count Then m.cboFracSection.SelectedIndex = iSection
                   If iOrient >= 0 And iOrient < m.cboFracOrient.Items.Count Then m.cboFracOrient.SelectedIndex = iOrient
                   If iFlaw >= 0 And iFlaw < m.cboFracFlawType.Items.Count Then m.cboFracFlawType.SelectedIndex = iFlaw
                   If iLoc >= 0 And iLoc < m.cboFracLocation.Items.Count Then m.cboFracLocation.SelectedIndex = iLoc
                   If iOpt1 >= 0 And iOpt1 < m.cboFracOpt1.Items.Count Then m.cboFracOpt1.SelectedIndex = iOpt1
                   ' The restraint combo keeps its choice through a reset; choosing it again enables the geometry.
                   If iBend >= 0 Then
                       m.cboFracBendRest.SelectedIndex = -1
                       m.cboFracBendRest.SelectedIndex = iBend
                   End If
               End Sub)
    End Sub

    ''' <summary>Geometry dialog, single flaw a = 3, 2c = 30 in a 10 mm wall; answers for more dialogs may follow.</summary>
    Friend Shared Sub Geometry(ByVal d As String, ByVal last As Action(Of frmGeometryFrac), ByVal ParamArray more As Ui.Answer())
        Dim answers As New List(Of Ui.Answer) From {
            OnForm(Of frmGeometryFrac)(Sub(f)
                                           f.txtaDepth.Text = "3"
                                           f.txtcLength.Text = "30"
                                           f.txtPipeD.Text = d
                                           f.txtWallThick.Text = "10"
                                           f.txtWidth.Text = "1000"
                                           last(f)
                                       End Sub)}
        answers.AddRange(more)
        Ui.Run(Sub() Ui.Main.cmdFracGeo.PerformClick(), answers.ToArray())
    End Sub

    ''' <summary>The material of that row of the list (the dialog opens on the last one chosen), X52 by default.</summary>
    Friend Shared Sub Material(Optional ByVal row As Integer = 1)
        Ui.Run(Sub() Ui.Main.cmdFracMtl.PerformClick(), OnForm(Of frmMaterialsFrac)(Sub(f)
                                                                                      f.grdMtls.Row = row
                                                                                      f.cmdOK.PerformClick()
                                                                                  End Sub))
    End Sub

    ''' <summary>Local stresses of a plate: membrane pm, no bending.</summary>
    Friend Shared Sub PlateStress(ByVal pm As String)
        Ui.Run(Sub() Ui.Main.cmdFracUserStress.PerformClick(),
               OnForm(Of frmStressesFrac)(Sub(f) MouseClick(f.optLocalStress_0)),
               OnForm(Of frmManualStress)(Sub(f)
                                              f.txtMemStress.Text = pm
                                              f.txtBendStress.Text = "0"
                                              f.cmdOK.PerformClick()
                                          End Sub),
               OnForm(Of frmStressesFrac)(Sub(f) f.cmdOK.PerformClick()))
    End Sub

    ''' <summary>Maximum internal pressure (kPa) of a pipe.</summary>
    Friend Shared Sub PipePressure(ByVal p As String)
        Ui.Run(Sub() Ui.Main.cmdFracUserStress.PerformClick(),
               OnForm(Of frmStressesFrac)(Sub(f)
                                              f.optMaxPipeIntP.Checked = True
                                              f.txtMaxLoad.Text = p
                                              f.cmdOK.PerformClick()
                                          End Sub))
    End Sub

    ''' <summary>BS 7910 level 2A, surface flaw a = 3, 2c = 30 in a 10 mm plate, X52, Pm = pm.</summary>
    Friend Shared Sub PlateCase(ByVal pm As String)
        ChooseCase(0, 1, -1, 0, 0, -1, 1)
        Geometry("", Sub(f) f.cmdOK.PerformClick())
        Material()
        PlateStress(pm)
    End Sub

    Friend Shared Sub Run(ByVal ParamArray answers As Ui.Answer())
        Ui.Run(Sub() Ui.Main.cmdFracRun.PerformClick(), answers)
    End Sub

    ''' <summary>
    ''' C7: after a plate case, an NG18 pipe case opens the stress dialog with pressure loading only
    ''' (its tick of the pressure box clears the mechanical box), so t/ri = 0.033 is no formulation
    ''' limit and the run shows the failure pressure.
    ''' </summary>
    <Fact>
    Public Sub NG18PipeCaseAfterAPlateCaseTakesPressureOnly()
        ChooseCase(0, 1, -1, 1, 0, -1, 1)
        Geometry("", Sub(f)
                         f.txtaDepth.Text = "4.5"
                         f.txtcLength.Text = "40"
                         f.txtWallThick.Text = "20"
                         f.txtWidth.Text = "300"
                         f.cmdOK.PerformClick()
                     End Sub)
        Material()
        PlateStress("200")
        Run()
        ChooseCase(2, 0, 0, 0, 0, -1, -1)
        Geometry("508", Sub(f)
                            f.txtaDepth.Text = "4"
                            f.txtcLength.Text = "60"
                            f.txtWallThick.Text = "8"
                            f.cmdOK.PerformClick()
                        End Sub)
        Material(2)
        PipePressure("7000")
        Assert.Empty(Ui.Messages)
        Run()
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal("Failure Pressure", Ui.Main.lblFracLen.Text)
                   Assert.Equal("13323.4", Ui.Main.lblFracLenRes.Text)
               End Sub)
    End Sub

    ''' <summary>A case picked again after its section or flaw type changed opens the geometry.</summary>
    <Fact>
    Public Sub CasePickedAgainOpensTheGeometry()
        ChooseCase(0, 1, -1, 1, 0, -1, -1)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   Assert.True(m.cmdFracGeo.Enabled)
                   m.cboFracSection.SelectedIndex = 0
                   m.cboFracSection.SelectedIndex = 1
                   m.cboFracFlawType.SelectedIndex = 1
                   m.cboFracLocation.SelectedIndex = 0
                   Assert.True(m.cmdFracGeo.Enabled)
                   m.cboFracFlawType.SelectedIndex = 0
                   m.cboFracLocation.SelectedIndex = 0
                   m.cboFracBendRest.SelectedIndex = 0
                   Assert.True(m.cmdFracGeo.Enabled)
                   m.cboFracFlawType.SelectedIndex = 1
                   m.cboFracFlawType.SelectedIndex = 0
                   m.cboFracLocation.SelectedIndex = 0
                   m.cboFracBendRest.SelectedIndex = 0
                   Assert.True(m.cmdFracGeo.Enabled)
               End Sub)
    End Sub

    ''' <summary>C1: each method of the combo is the one the code runs; imperial units label inches on both tabs.</summary>
    <Fact>
    Public Sub MethodsUnitsAndCaseCombos()
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.tabFlawCheck.SelectedIndex = 2
                   Dim expected = {0, 1, 2, 3, 1, 5, 6}
                   For i = 0 To 6
                       m.cboFracForm.SelectedIndex = i
                       Assert.Equal(expected(i), modGlobalVars.giFracForm)
                   Next
                   m.cboFracForm.SelectedIndex = 2
                   Assert.Equal("PRCI NG18", m.cboFracForm.Text)
                   Assert.Equal({"Curved Shell (Pipe)"}, m.cboFracSection.Items.Cast(Of Object).Select(Function(x) CStr(x)))
                   m.cboFracForm.SelectedIndex = 5
                   Assert.Equal("CSA Z662-03 Annex K", m.cboFracForm.Text)
                   Assert.Equal({"Gas", "Liquid"}, m.cboFracOpt1.Items.Cast(Of Object).Select(Function(x) CStr(x)))
                   m.cboFracUnits.SelectedIndex = 1
                   Assert.Equal("in", m.lblFracDepthUnits.Text)
                   Assert.Equal(1, m.cboFtgUnits.SelectedIndex)
                   m.cboFracUnits.SelectedIndex = 0
               End Sub)
    End Sub

    ''' <summary>
    ''' C4 and C7 (2A): Pm = 200 MPa on a = 3, 2c = 30, B = 10 gives a'' = (a/B)/(1 + B/c) = 0.18;
    ''' with no bending restraint sigma_ref = (3 Pm a'' + sqrt((3 Pm a'')^2 + 9 Pm^2 (1 - a'')^2))
    ''' / (3 (1 - a'')^2) = 303.3 and Lr = 303.3/359 = 0.845; the flaw is acceptable.
    ''' </summary>
    <Fact>
    Public Sub Level2APlateGivesLrOfTheReferenceStress()
        PlateCase("200")
        Run()
        Assert.Empty(Ui.Messages)
        Ui.Run(Sub()
                   Assert.Equal(0.8447, modGlobalVars.gclsFracTab.mf_LrRes(1), 3)
                   Assert.Equal("The flaw size is ACCEPTABLE", Ui.Main.lblFracResult.Text)
                   Assert.Equal("BM: X52", Ui.Main.lblFracMtlVal.Text)
               End Sub)
    End Sub

    ''' <summary>C7 and C9 (2A): an embedded flaw 2a = 3, 2c = 30 at p = 3 in a plate gives its Kr and Lr, on screen and in the .fr1.</summary>
    <Fact>
    Public Sub EmbeddedFlawGivesKrAndLr()
        Dim fr1 = Path.Combine(RainflowTests.Folder("fracembed"), "e.fr1")
        ChooseCase(0, 1, -1, 2, 0, -1, 1)
        Geometry("", Sub(f)
                         f.txtEmbedDepthp.Text = "3"
                         f.cmdOK.PerformClick()
                     End Sub)
        Material()
        PlateStress("200")
        Run()
        Assert.Empty(Ui.Messages)
        Dim lrKr As String = Nothing
        Ui.Run(Sub()
                   Dim t = modGlobalVars.gclsFracTab
                   Assert.True(t.mf_LrRes(1) > 0 And t.mf_DelrRes(1) > 0)
                   lrKr = """" & Math.Round(t.mf_LrRes(1), 3) & """,""" & Math.Round(t.mf_DelrRes(1), 3) & """"
                   Assert.Equal("The flaw size is ACCEPTABLE", Ui.Main.lblFracResult.Text)
                   Ui.Main.cmdFracSave.PerformClick()
               End Sub, OnFileDialog(fr1))
        Dim row = File.ReadAllLines(fr1).Last()
        Assert.StartsWith("""GeoOption1"",""3"",""30""", row)
        Assert.Contains(lrKr, row)
    End Sub

    ''' <summary>C7: every method gives its result labels for a case it accepts.</summary>
    <Fact>
    Public Sub EveryMethodRunsACase()
        Dim results As New List(Of String)
        ' A change of the fatigue units also sets the fracture tab's stress units (NG18 checks them).
        Ui.Run(Sub()
                   Ui.Main.tabFlawCheck.SelectedIndex = 1
                   Ui.Main.cboFtgUnits.SelectedIndex = 1
                   Ui.Main.cboFtgUnits.SelectedIndex = 0
               End Sub)
        For Each c In {New With {.Form = 3, .Pipe = False}, New With {.Form = 2, .Pipe = True}, New With {.Form = 6, .Pipe = True}, New With {.Form = 5, .Pipe = True}}
            If c.Pipe Then
                ChooseCase(c.Form, 0, 0, 0, If(c.Form = 5, -1, 0), If(c.Form = 5, 0, -1), -1)
                Geometry("120", Sub(f) f.cmdOK.PerformClick())
                ' The run checks these sizes before NG18 sets its own, also when NG18 comes first.
                Ui.Run(Sub() Assert.Equal(15.0, modGlobalVars.gclsFracTab.md_cLength(1)))
                Material()
                PipePressure("5000")
            Else
                ChooseCase(c.Form, 1, -1, 0, 0, -1, 1)
                Geometry("", Sub(f) f.cmdOK.PerformClick())
                Material()
                PlateStress("200")
            End If
            Run()
            Assert.Empty(Ui.Messages)
            Ui.Run(Sub() results.Add(Ui.Main.lblFracResult.Text))
        Next
        Assert.Equal("The flaw size is ACCEPTABLE", results(0))
        Assert.StartsWith("The failure is flow stress dependent", results(1))
        Assert.StartsWith("The failure is flow stress dependent", results(2))
        Assert.Equal("The flaw size is ACCEPTABLE", results(3))
    End Sub

    ''' <summary>
    ''' C3 and C9 (2B): the stress-strain curve gives the tensile strength 500 MPa (its highest
    ''' stress); the saved results come with the FAD curve file.
    ''' </summary>
    <Fact>
    Public Sub Level2BUsesTheStressStrainCurve()
        Dim dir = RainflowTests.Folder("frac2b")
        Dim ss = Path.Combine(dir, "ss.csv")
        File.WriteAllText(ss, "0,0" & vbCrLf & "0.001,207" & vbCrLf & "0.002,360" & vbCrLf & "0.01,420" & vbCrLf & "0.05,480" & vbCrLf & "0.10,500" & vbCrLf & "0.15,490" & vbCrLf)
        ChooseCase(1, 1, -1, 0, 0, -1, 1)
        Geometry("", Sub(f) f.cmdOK.PerformClick())
        Ui.Run(Sub() Ui.Main.cmdFracMtl.PerformClick(),
               OnForm(Of frmMaterialsFrac)(Sub(f) f.cmdStrainData.PerformClick()),
               OnFileDialog(ss),
               OnForm(Of frmMaterialsFrac)(Sub(f) f.cmdOK.PerformClick()))
        Ui.Run(Sub() Assert.Equal(500.0F, modGlobalVars.gclsFracTab.fUTS))
        PlateStress("200")
        Run()
        Ui.Run(Sub() Ui.Main.cmdFracSave.PerformClick(), OnFileDialog(Path.Combine(dir, "r.fr1")))
        Assert.Empty(Ui.Messages)
        Assert.Equal("""BS 7910 Level 2B""", File.ReadLines(Path.Combine(dir, "r.fr1")).ElementAt(1))
        Assert.True(File.Exists(Path.Combine(dir, "r1.bin")))
    End Sub

    ''' <summary>
    ''' C5 and C9: two stress cases from a file on the flaw history of the fatigue tab's .cgd,
    ''' viewed one by one: Cancel in the case dialog runs nothing; otherwise the run stops after
    ''' case A with "Continue", assesses case B next, and the .fr2 keeps each case's own life.
    ''' </summary>
    <Fact>
    Public Sub StressCasesFromAFileRunOneByOne()
        Dim dir = RainflowTests.Folder("fraccases")
        FatigueTests.PlateCase(dir)
        FatigueTests.Run(Path.Combine(dir, "plate.ftg"))
        Dim sf = Path.Combine(dir, "cases.txt")
        File.WriteAllText(sf, """Case A"",120,15,0,0,0,0" & vbCrLf & """Case B"",150,20,0,0,40,0" & vbCrLf)
        ChooseCase(0, 1, -1, 0, 0, -1, 1)
        Geometry("", Sub(f)
                         f.optGeoFatigue.Checked = True
                         f.cmdCgdFile.PerformClick()
                     End Sub, OnFileDialog(Path.Combine(dir, "plate.cgd")), OnForm(Of frmGeometryFrac)(Sub(f) f.cmdOK.PerformClick()))
        Material()
        Ui.Run(Sub() Ui.Main.cmdFracFileStress.PerformClick(), OnFileDialog(sf))
        Run(OnForm(Of frmDlgFtgLoopInfo)(Sub(f) f.cmdCancel.PerformClick()))
        Ui.Run(Sub() Assert.Equal("RESULT: ACCEPTABLE OR UNACCEPTABLE", Ui.Main.lblFracResult.Text))
        Ui.Run(Sub() Ui.Main.cmdFracFileStress.PerformClick(), OnFileDialog(sf))
        Run(OnForm(Of frmDlgFtgLoopInfo)(Sub(f) f.cmdViewEach.PerformClick()))
        Ui.Run(Sub()
                   Assert.Equal("Continue", Ui.Main.cmdFracRun.Text)
                   Assert.Equal("The estimated life to failure is 7.2 years.", Ui.Main.lblFracResult.Text)
               End Sub)
        Run()
        Ui.Run(Sub()
                   Assert.Equal("Run Analysis", Ui.Main.cmdFracRun.Text)
                   Assert.Equal("The estimated life to failure is 6.1 years.", Ui.Main.lblFracResult.Text)
                   Ui.Main.cmdFracSave.PerformClick()
               End Sub, OnFileDialog(Path.Combine(dir, "g.fr2")))
        Dim rows = File.ReadAllLines(Path.Combine(dir, "g.fr2")).Reverse().Take(2).Reverse().Select(Function(l) l.Split(","c)(9)).ToArray()
        Assert.Equal({"""7.2""", """6.1"""}, rows)
    End Sub

    ''' <summary>
    ''' C6: in imperial units (the plate case in inches and psi), partial safety factors of 1.2 on
    ''' stress and 1.1 on depth raise Lr above 1.2 x 0.845, on every run alike (the factors are
    ''' applied to the unfactored sizes each time).
    ''' </summary>
    <Fact>
    Public Sub PartialSafetyFactorsApplyOncePerRun()
        ChooseCase(0, 1, -1, 0, 0, -1, 1, 1)
        Ui.Run(Sub() Ui.Main.cmdFracGeo.PerformClick(),
               OnForm(Of frmGeometryFrac)(Sub(f)
                                              f.txtaDepth.Text = "0.12"
                                              f.txtcLength.Text = "1.2"
                                              f.txtWallThick.Text = "0.4"
                                              f.txtWidth.Text = "40"
                                              f.cmdOK.PerformClick()
                                          End Sub))
        Material()
        PlateStress("29000")
        Ui.Run(Sub() Ui.Main.cmdFracOpts.PerformClick(),
               OnForm(Of frmFracOpts)(Sub(f)
                                          f.chkPSF.Checked = True
                                          f.txtPSFStress.Text = "1.2"
                                          f.txtPSFa.Text = "1.1"
                                          f.cmdOK.PerformClick()
                                      End Sub))
        Dim lr(1) As Double
        For i = 0 To 1
            Dim k = i
            Run()
            Ui.Run(Sub() lr(k) = modGlobalVars.gclsFracTab.mf_LrRes(1))
        Next
        Assert.Empty(Ui.Messages)
        Assert.Equal(lr(0), lr(1), 4)
        Assert.True(lr(0) > 1.2 * 0.8447)
    End Sub

    ''' <summary>
    ''' C5-C6: a depth factor of 1.2 on a = 6 with three equal stress cases, "Calculate All":
    ''' each case is assessed at the factored depth (equal SIFs), and the .fr1 lists the given depth.
    ''' </summary>
    <Fact>
    Public Sub PartialSafetyFactorsApplyToEachStressCase()
        Dim dir = RainflowTests.Folder("fracpsfcases")
        Dim sf = Path.Combine(dir, "cases.txt")
        File.WriteAllText(sf, """A"",150,0,0,0,0,0" & vbCrLf & """B"",150,0,0,0,0,0" & vbCrLf & """C"",150,0,0,0,0,0" & vbCrLf)
        ChooseCase(0, 1, -1, 0, 0, -1, 1)
        Geometry("", Sub(f)
                         f.txtaDepth.Text = "6"
                         f.cmdOK.PerformClick()
                     End Sub)
        Material()
        Ui.Run(Sub() Ui.Main.cmdFracFileStress.PerformClick(), OnFileDialog(sf))
        Ui.Run(Sub() Ui.Main.cmdFracOpts.PerformClick(),
               OnForm(Of frmFracOpts)(Sub(f)
                                          f.chkPSF.Checked = True
                                          f.txtPSFa.Text = "1.2"
                                          f.cmdOK.PerformClick()
                                      End Sub))
        Run(OnForm(Of frmDlgFtgLoopInfo)(Sub(f) f.cmdRunAll.PerformClick()))
        Ui.Run(Sub() Ui.Main.cmdFracSave.PerformClick(), OnFileDialog(Path.Combine(dir, "p.fr1")))
        Assert.Empty(Ui.Messages)
        Dim rows = File.ReadAllLines(Path.Combine(dir, "p.fr1")).Reverse().Take(3).Select(Function(l) l.Split(","c)).ToArray()
        Assert.All(rows, Sub(r) Assert.Equal({"""6""", rows(2)(4)}, {r(1), r(4)}))
    End Sub

    ''' <summary>
    ''' C2 and C8-C9: option 1 assesses the flaw history of the fatigue tab's .cgd (failure after
    ''' 4.4 years of its life column in days), with depth, length and FAD charts and a .fr2;
    ''' option 2 gives the critical sizes table in a .fr3.
    ''' </summary>
    <Fact>
    Public Sub GeometryOptionsCrackGrowthHistoryAndCriticalSizes()
        Dim dir = RainflowTests.Folder("fracgeo")
        FatigueTests.PlateCase(dir)
        FatigueTests.Run(Path.Combine(dir, "plate.ftg"))
        ChooseCase(0, 1, -1, 0, 0, -1, 1)
        Geometry("", Sub(f)
                         f.optGeoFatigue.Checked = True
                         f.cmdCgdFile.PerformClick()
                     End Sub, OnFileDialog(Path.Combine(dir, "plate.cgd")), OnForm(Of frmGeometryFrac)(Sub(f) f.cmdOK.PerformClick()))
        Material()
        PlateStress("200")
        Run()
        Dim headers As New List(Of String)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   Assert.Equal("The estimated life to failure is 4.4 years.", m.lblFracResult.Text)
                   For Each b In {m.cmdFracChrtDepth, m.cmdFracChrtLen, m.cmdFracChrtFAD}
                       b.PerformClick()
                       headers.Add(m.chrtFinalFail.Header.Text & ":" & m.chrtFinalFail.ChartGroups(0).ChartData.SeriesList(0).Length)
                   Next
                   m.cmdFracSave.PerformClick()
               End Sub, OnFileDialog(Path.Combine(dir, "g.fr2")))
        Assert.Empty(Ui.Messages)
        Assert.All(headers, Sub(h) Assert.DoesNotContain(":0", h))
        Assert.Contains(File.ReadAllLines(Path.Combine(dir, "g.fr2")), Function(l) l.Contains("plate.cgd"))

        ChooseCase(0, 1, -1, 0, 0, -1, 1)
        Geometry("", Sub(f)
                         f.optGeoCritical.Checked = True
                         f.cmdOK.PerformClick()
                     End Sub)
        Material()
        PlateStress("200")
        Run()
        Ui.Run(Sub() Ui.Main.cmdFracSave.PerformClick(), OnFileDialog(Path.Combine(dir, "c.fr3")))
        Dim fr3 = File.ReadAllLines(Path.Combine(dir, "c.fr3"))
        Assert.Contains("""Critical Flaw Sizes""", fr3)
        Assert.Equal("3,300.5,0.3", fr3(Array.IndexOf(fr3, """Stress = 100%""") + 3))
    End Sub

    ''' <summary>C10-C11: the FAD is saved as a JPEG and printed; Reset goes back to level 2A.</summary>
    <Fact>
    Public Sub ChartSavedPrintedAndTabReset()
        Dim jpg = Path.Combine(RainflowTests.Folder("fracchart"), "fad.jpg")
        PlateCase("200")
        Run()
        Ui.Run(Sub()
                   Ui.Main.cmdFracPrintChrt.PerformClick()
                   Ui.Main.cmdFracSaveChrt.PerformClick()
               End Sub, OnFileDialog(jpg))
        Assert.True(New FileInfo(jpg).Length > 1000)
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   m.cboFracForm.SelectedIndex = 3
                   m.cmdFracReset.PerformClick()
                   Assert.Equal(0, m.cboFracForm.SelectedIndex)
                   Assert.False(m.cmdFracRun.Enabled)
                   Assert.False(m.cmdFracGeo.Enabled)
               End Sub)
    End Sub

    ''' <summary>Annex K with two stress cases from a file assesses each case's own stresses.</summary>
    <Fact>
    Public Sub AnnexKReadsEachStressCase()
        Dim sf = Path.Combine(RainflowTests.Folder("fracappk"), "cases.txt")
        File.WriteAllText(sf, """Low"",50,0,0,0,0,0" & vbCrLf & """High"",150,0,0,0,0,0" & vbCrLf)
        ChooseCase(5, 0, 0, 0, -1, 0, -1)
        Geometry("120", Sub(f) f.cmdOK.PerformClick())
        Material()
        Ui.Run(Sub() Ui.Main.cmdFracFileStress.PerformClick(), OnFileDialog(sf))
        Run(OnForm(Of frmDlgFtgLoopInfo)(Sub(f) f.cmdViewEach.PerformClick()))
        Dim low As String = Nothing
        Ui.Run(Sub() low = Ui.Main.lblFracSFRes.Text)
        Run()
        Ui.Run(Sub() Assert.True(CDbl(low) > CDbl(Ui.Main.lblFracSFRes.Text), low & " " & Ui.Main.lblFracSFRes.Text))
    End Sub
End Class
