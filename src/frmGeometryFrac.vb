Option Strict Off
Option Explicit On
''' <summary>
''' Geometry of the fracture tab: the boxes of frmGeometry, filled from and saved to gclsFracTab,
''' and the geometry option: a single flaw, the flaw history of a crack growth (*.cgd) file, or
''' the critical flaw sizes.
''' </summary>
Public Class frmGeometryFrac
    Inherits frmGeometry

    Protected Overrides ReadOnly Property Tab() As Object
        Get
            Return gclsFracTab
        End Get
    End Property

    Protected Overrides ReadOnly Property Units() As Integer
        Get
            Return gclsFracTab.iFRACUnits
        End Get
    End Property

    Private Sub frmGeometryFrac_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With gclsFracTab
            txtaDepth.Text = CStr(.f_aFracFrm)
            txtcLength.Text = CStr(.f_cFracFrm)
            optGeoSingle.Checked = (.iFracGeoOpts = 0)
            optGeoFatigue.Checked = (.iFracGeoOpts = 1)
            optGeoCritical.Checked = (.iFracGeoOpts = 2)
            txtCgdFile.Text = .sFracCGDFile
        End With
        cmdCgdFile.Enabled = optGeoFatigue.Checked
    End Sub

    Private Sub optGeoFatigue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optGeoFatigue.CheckedChanged
        cmdCgdFile.Enabled = optGeoFatigue.Checked
    End Sub

    ''' <summary>
    ''' Reads the flaw history of a crack growth file. The reader checks the file's case against
    ''' the tab and fills the section boxes from it.
    ''' </summary>
    Private Sub cmdCgdFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCgdFile.Click
        Dim dlgOpen As New OpenFileDialog
        Dim bFType, bFRead As Boolean

        dlgOpen.CheckFileExists = True
        dlgOpen.Filter = "Crack Growth Data (*.cgd)|*.cgd"
        dlgOpen.FileName = gsLastFilePath.Substring(0, gsLastFilePath.Length - 4)
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

        bFRead = True
        Dim clsRead As New clsFileIORead
        clsRead.ReadCgdFile(dlgOpen.FileName, bFType, bFRead)
        clsRead.Dispose()
        gclsFracTab.mbFRead = bFType And bFRead
        If gclsFracTab.mbFRead Then
            gsLastFilePath = dlgOpen.FileName
            gclsFracTab.sFracCGDFile = dlgOpen.FileName
            txtCgdFile.Text = dlgOpen.FileName
        Else
            txtCgdFile.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The run works on the depth and length pairs md_aDepth and md_cLength: one pair for a single
    ''' flaw or the critical sizes, the file's history for option 1. Their values as shown are kept
    ''' for the partial safety factors.
    ''' </summary>
    Protected Overrides Function SaveVals() As Boolean
        Dim n As Integer

        If optGeoFatigue.Checked And txtCgdFile.Text = "" Then
            MessageBox.Show("Please choose a crack growth (*.cgd) file.", "Geometry Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        With gclsFracTab
            .f_aFracFrm = .f_aDepthForm
            .f_cFracFrm = .f_cLengthForm
            If optGeoFatigue.Checked Then
                .iFracGeoOpts = 1
                n = .mf_aDepthFrac.GetUpperBound(0)
                .mfLife = DirectCast(.mfLifeFrac.Clone, Single())
                .mfCycles = DirectCast(.mfNCycleFrac.Clone, Single())
            Else
                .iFracGeoOpts = If(optGeoCritical.Checked, 2, 0)
                n = 1
            End If
            ReDim .md_aDepth(n)
            ReDim .md_cLength(n)
            .Reset_a_c_FormVals()
            ' NG18 takes its sizes from the form in the run, but the checks before it read these.
            If .iFracGeoOpts = 0 And (giFracForm = 2 Or giFracForm = 6) Then
                .md_aDepth(1) = .f_aFracFrm
                .md_cLength(1) = .f_cFracFrm / 2
            End If
            .mdPSF_Origa = DirectCast(.md_aDepth.Clone, Double())
            .mdPSF_Origc = DirectCast(.md_cLength.Clone, Double())
            ' An embedded flaw of height 2a at ligament p: teff = 2 (a + p).
            If .iFlawType = 3 Then
                .f_teff = 2 * (.f_aDepthForm / 2 + .f_Geo_L_p_Form) * gfDispToSILinear
                .f_ateff = .f_aDepthForm / 2 * gfDispToSILinear / .f_teff
            End If
            .ResetFracTabResults()
            .ResetFracChart()
        End With
        frmMain.cmdFracMtl.Enabled = True
        Return True
    End Function

End Class
