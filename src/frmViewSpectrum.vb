' Shows spectrum captions and units, and on OK copies a loaded spectrum's file values (the Spm*
' fields of gclsFtgTab) into the fields used for the fatigue run, then enables the run and options
' buttons on frmMain. SetLbls picks captions from iSPMType. SetSpmFileVals resizes the range and
' frequency arrays before Convert1 fills them, so that order must be kept.
Imports VB = Microsoft.VisualBasic
Public Class frmViewSpectrum

    Private Sub frmViewSpectrum_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        lblMaxPUnits.Text = gclsFtgTab.sUnits
        lblMeanPUnits.Text = gclsFtgTab.sUnits
        lblMaxRangeUnits.Text = gclsFtgTab.sUnits

        Call SetLbls()
    End Sub

    Public Sub SetLbls()
        ' Values 0 to 3 select pressure, stress, force or moment; any other value leaves the
        ' captions unchanged.
        If gclsFtgTab.iSPMType = 0 Then
            lblMaxP.Text = "Maximum Pressure"
            lblMeanP.Text = "Mean Pressure"
        ElseIf gclsFtgTab.iSPMType = 1 Then
            lblMaxP.Text = "Maximum Stress"
            lblMeanP.Text = "Mean Stress"
        ElseIf gclsFtgTab.iSPMType = 2 Then
            lblMaxP.Text = "Maximum Force"
            lblMeanP.Text = "Mean Force"
        ElseIf gclsFtgTab.iSPMType = 3 Then
            lblMaxP.Text = "Maximum Moment"
            lblMeanP.Text = "Mean Moment"
        End If
    End Sub

    Private Sub txtUserInfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUserInfo.Enter
        Call HighlightTxtVal(txtUserInfo)
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\spectrum_viewer.htm")
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Call SetSpmFileVals()
        With frmMain
            .cmdFtgRun.Enabled = True
            .cmdFtgOpts.Enabled = True
        End With
        Me.Close()
    End Sub

    Public Sub SetSpmFileVals()
        Dim i As Short
        Dim n As Short
        Dim jcnt As Short
        Dim fConvFact As Single
        Try
            With gclsFtgTab
                n = .msSpmFileList.GetUpperBound(0)
                ReDim .msFileList(n)
                ' The copy starts at index 1, so element 0 is never copied.
                For i = 1 To n
                    .msFileList(i) = .msSpmFileList(i)
                Next
                .sDescription = .sSpmFileDesc
                ' The units are taken from the file only when none are set yet.
                If .sOldUnits = "" Then
                    .sOldUnits = .sSpmFileUnits
                End If
                .fTotaltime = .fSpmFileTime
                jcnt = .mfSpmFilePRange.GetUpperBound(0)
                ReDim .mfPrange(jcnt)
                ReDim .mfFreq(jcnt)
                ' If iSPMType is outside 0 to 3, no branch matches and the factor keeps its
                ' default of 0.
                If .iSPMType = 0 Then
                    fConvFact = gfDispToSIPress
                ElseIf .iSPMType = 1 Then
                    fConvFact = gfDispToSIStress
                ElseIf .iSPMType = 2 Then
                    fConvFact = gfDispToSIForce
                ElseIf .iSPMType = 3 Then
                    fConvFact = gfDispToSIMoment
                End If
                ' When iFtgForm is 2, the factor of 1 leaves the file values unscaled.
                If .iFtgForm = 2 Then
                    fConvFact = 1
                End If
                Call Convert1(fConvFact)
                ' This flag is reached only when nothing above threw an exception.
                .iSpmDefn = 1
            End With
        Catch ex As Exception
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & vbCrLf & "Error loading file.  Please check your file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Scales each range and the global mean load by the factor, while frequencies and the maximum
    ''' are copied as read. For example, a range of 10 with a factor of 6.895 becomes 68.95.
    ''' </summary>
    Private Sub Convert1(ByVal fConvFact As Single)
        Dim i As Short
        With gclsFtgTab
            ' mfPrange was sized from mfSpmFilePRange's upper bound, so the source indices match
            ' it.
            For i = 1 To .mfPrange.GetUpperBound(0)
                .mfPrange(i) = .mfSpmFilePRange(i) * fConvFact
                .mfFreq(i) = .mfSpmFileFreq(i)
            Next
            .fMaxPressureForm = .fSpmFileMaxP
            .fMeanPressure = .fSpmFileGlobMeanLoad * fConvFact
            .fMeanLoad = .fMeanPressure
        End With
    End Sub
End Class
