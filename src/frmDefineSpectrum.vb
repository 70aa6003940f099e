Option Strict Off
Option Explicit On
''' <summary>
''' A load spectrum typed by hand (ranges in the load units of the transfer functions, cycles,
''' and the time the spectrum covers). OK makes it the spectrum of the fatigue run (iSpmDefn 2).
''' </summary>
Public Class frmDefineSpectrum

    ''' <summary>
    ''' When the spectrum already comes from this dialog (iSpmDefn 2), the stored steps are written
    ''' back one per line from index 1, so reopening the form shows the last entry; otherwise the
    ''' step box starts empty, and the time box shows fTotaltime either way.
    ''' </summary>
    Private Sub frmDefineSpectrum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblRangeFreq.Text = "Range (" & gclsFtgTab.sUnits & "), Cycles (one step a line):"
        With gclsFtgTab
            txtRangeFreq.Text = ""
            If .iSpmDefn = 2 Then
                For i As Integer = 1 To .iNUserSteps
                    txtRangeFreq.AppendText(.mfPrangeForm(i) & ", " & .mfFreq(i) & vbCrLf)
                Next
            End If
            txtTime.Text = CStr(.fTotaltime)
        End With
    End Sub

    Private Sub txtTime_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTime.Enter
        HighlightTxtVal(txtTime)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Blank lines are dropped, and step k of the text lands at index k of the arrays, which
        ' have one more slot than steps so index 0 stays unused, as in the 1-based lists that Load
        ' reads; "100, 1000" and "50, 20000" give fRange(1) = 100 and fRange(2) = 50.
        Dim sSteps() As String = txtRangeFreq.Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim fRange(sSteps.Length) As Single
        Dim fCycles(sSteps.Length) As Single
        Dim sPair() As String

        ' Each step is a positive range and a positive number of cycles.
        For i As Integer = 1 To sSteps.Length
            sPair = sSteps(i - 1).Split(","c)
            ' A cycle count written with a thousands comma, such as "100, 1,000", splits into
            ' three fields and is refused.
            If sPair.Length <> 2 OrElse Not (IsNumeric(sPair(0)) AndAlso IsNumeric(sPair(1))) OrElse CSng(sPair(0)) <= 0 OrElse CSng(sPair(1)) <= 0 Then
                MessageBox.Show("Please enter each step as a positive range and a positive number of cycles, e.g. 100, 1000.", "Spectrum Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtRangeFreq.Focus()
                Exit Sub
            End If
            fRange(i) = CSng(sPair(0))
            fCycles(i) = CSng(sPair(1))
        Next
        ' This check comes after the loop because, with no steps, the loop does not run at all.
        If sSteps.Length = 0 Or Not IsNumeric(txtTime.Text) OrElse CSng(txtTime.Text) <= 0 Then
            MessageBox.Show("Please enter the spectrum steps and a positive time in days.", "Spectrum Data Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        With gclsFtgTab
            .iSpmDefn = 2
            .iNUserSteps = CShort(sSteps.Length)
            .mfPrangeForm = fRange
            .mfFreq = fCycles
            ' S-N damage reads the ranges as entered; crack growth converts mfPrangeForm to SI.
            .mfPrange = DirectCast(fRange.Clone, Single())
            .fTotaltime = CSng(txtTime.Text)
            ' With the ranges 100 and 50 this gives 100; index 0 holds 0 and cannot be the
            ' maximum, because every range is positive.
            .fMaxPressureForm = fRange.Max
            .iSPMType = .iLoadTypeFtg
        End With
        With frmMain
            ' A complete spectrum is now set, so the run and options buttons become usable.
            .cmdFtgRun.Enabled = True
            .cmdFtgOpts.Enabled = True
        End With
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\create_spectrum.htm")
    End Sub

End Class
