' Lets the user pick a pressure history file, reads it into the shared gclsRainTab object, and
' then runs a rainflow calculation whose results go to labels on frmMain. Selecting a file resets
' the history arrays, asks for unit conversion, reads the CSV and enables the Rain button. The
' Rain button runs clsCalcRain, copies its results back, and calls RainGlobalLbls to promote the
' new values to the current ones. bRainCancel stays True until a rainflow succeeds, so closing or
' cancelling first reads as cancelled.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class frmRainflow_New
    Inherits System.Windows.Forms.Form
    Private mbReadFile As Boolean
    Private mioldLoadType As Short
    ''' <summary>
    ''' Set from outside this form; when giVersion is 3, only a demo run re-enables the Rain button
    ''' after a load.
    ''' </summary>
    Public mbRunDemo As Boolean

    Private Sub frmRainflow_New_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
        lblRainUnits.Text = gclsRainTab.sRainUnits
        cmdRain.Enabled = False

        ' The date text itself is passed as the format string, so the result is simply today's
        ' date.
        txtDescription.Text = "Data ID: ___________" & vbCrLf & "Completed by: ___________" & vbCrLf & "Date: " & String.Format(CStr(Today), "0:d") & vbCrLf
        ' Starts as cancelled; only a successful cmdRain_Click clears it.
        gclsRainTab.bRainCancel = True

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        gclsRainTab.bRainCancel = True
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\new_form.htm")
    End Sub

    Private Sub txtDescription_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.Enter
        HighlightTxtVal(txtDescription)
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        gclsRainTab.sHistBaseDt = VB.Now
        gbRGT = False
        Call Load_history()
    End Sub

    Private Sub Load_history()
        Dim fNewUnits As Single

        Using ofdTemp As New OpenFileDialog

        With ofdTemp
            .CheckFileExists = True
            .Filter = "Pressure History File (*.txt;*.csv)|*.txt;*.csv"
            .FileName = gsLastFilePath
            ' Note: Mofdtemp.showdialog is very similar to the way the
            '  excel open file dialog works.
            Dim result As DialogResult = .ShowDialog
            ' Cancelling the dialog keeps the previously loaded data and the Rain button state.
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            Dim ilen As Short
            Dim ifpos As Short
            Dim stp As String

            Try

                stp = .FileName
                ' Keeps only the text after the last backslash, e.g. "C:\data\run1.csv" has length
                ' 16 and its last "\" at position 8, so 8 characters from position 9 give
                ' "run1.csv"; with no backslash the whole string is kept.
                ilen = Len(stp)
                ifpos = InStrRev(stp, "\")
                ilen = ilen - ifpos
                stp = VB.Mid(stp, ifpos + 1, ilen)

                frmMain.lblRainFileName.Text = "File Name:   " & stp

                ' History is cleared and Rain disabled before reading, so a failed or declined
                ' load leaves nothing runnable.
                ReDim gclsRainTab.mfPressure(0)
                ReDim gclsRainTab.msTimeArr(0)
                cmdRain.Enabled = False

                Call ResetRainVals()

                Dim bConversion As Boolean
                ' If conversion is declined the routine leaves with the arrays already emptied.
                bConversion = gclsRainTab.UnitsConversion(True, fNewUnits, mioldLoadType)
                If Not bConversion Then Exit Sub

                gclsRainTab.bRGMFile = False

                'Open and read the pressure history results
                Dim clsRead As New clsFileIORead

                ' Reads the Temperature/Pressure History files,
                ' this is either a file the use has saved earlier
                ' from the HPL print screen, or from CamStar CSV files.
                clsRead.SetCsvVals()
                ' SetCsvVals copies shared values in before the read, and GetCsvVals copies the
                ' results out afterwards.
                clsRead.ReadCsvFile(.FileName, mbReadFile, fNewUnits, 1, 1)
                clsRead.GetCsvVals()

                clsRead.Dispose()
                clsRead = Nothing


                gsLastFilePath = .FileName

                'Create a file list with the filename to be used for saving
                ReDim gclsRainTab.msFileList(1)
                gclsRainTab.msFileList(1) = .FileName

                ' Any version other than 3 enables Rain at once; version 3 enables it only for a
                ' demo run.
                If giVersion <> 3 Then  'Added to restrict Beta versions auto-scrolling of demo runs
                    cmdRain.Enabled = True
                    Exit Sub
                Else
                    If mbRunDemo = True Then
                        cmdRain.Enabled = True
                    End If
                End If

            Catch ex As Exception
                ' Any exception during the load clears the file name label.
                frmMain.lblRainFileName.Text = ""
                MessageBox.Show("Error in file load.", "Error in file load.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        End With
        End Using

    End Sub

    Private Sub ResetRainVals()
        'Reset rainflow history array
        ReDim gclsRainTab.msTimeStep(0)
        ReDim gclsRainTab.mfMaxMinHistory(0)
        ReDim gclsRainTab.msTimeArr(0)
        gclsRainTab.ResetRGTRainVars()

        ' With load units 0, the current rain units are recorded as the old units.
        If gclsRainTab.iLoadUnits = 0 Then
            gclsRainTab.sOldUnits = gclsRainTab.sRainUnits
        End If

    End Sub

    Private Sub cmdRain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRain.Click
        Dim clsRngHist As New clsCalcRain
        Dim bResults As Boolean

        clsRngHist.SetCalcVars()
        ' Results are copied back only on success, but the summary button on frmMain is enabled
        ' either way.
        bResults = clsRngHist.RainflowNew(True)
        If bResults = True Then
            clsRngHist.GetCalcVars()

            Call RainGlobalLbls()
            gclsRainTab.bRainCancel = False

        End If
        clsRngHist.Dispose()
        clsRngHist = Nothing

        frmMain.cmdRainSummary.Enabled = True

    End Sub

    Public Sub RainGlobalLbls()
        Dim fRainBin As Single

        ' Uses the absolute max range before the new values are promoted below.
        fRainBin = GetBinRng(gclsRainTab.fAbsMaxRange)

        With gclsRainTab
            ' A positive new time replaces the total time; otherwise the new time takes the
            ' existing total.
            If .fNewTime > 0 Then
                .fTotalTime = .fNewTime
            Else
                .fNewTime = .fTotalTime
            End If

            .fMaxP = .fNewMaxP
            .fMeanPressure = .fNewMeanPressure
            .fMaxrange = .fNewMaxRange

            frmMain.SetRainTabUnits()

            ' Values outside this range are rounded to three significant figures through
            ' scientific notation, e.g. 12345.6 becomes "1.23E+04", which is 12300.
            If fRainBin > 10000 Or fRainBin < 0.01 Then
                fRainBin = CSng(fRainBin.ToString("0.00E+00"))
            End If

            .fMeanBin = fRainBin

            frmMain.txtRainBinRange.Text = CStr(fRainBin)
            frmMain.cboRainChart.Enabled = True

            .IsEnabledRainChrtCtrls(True)

        End With

    End Sub

End Class
