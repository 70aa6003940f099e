''' <summary>S1: the program starts with its main window.</summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsWithVersionTabsAndCombos()
        Ui.Run(Sub()
                   Dim m = Ui.Main
                   Assert.Equal("FlawCheck 5.14", m.Text)
                   Assert.Equal(4, m.tabFlawCheck.TabPages.Count)
                   Assert.NotNull(modGlobalVars.gclsRainTab)
                   Assert.NotNull(modGlobalVars.gclsReportTab)
                   ' StartIndexes are recorded the first time Ui.Main shows the window, so these
                   ' zeros describe the start state even if earlier tests have since changed the
                   ' combos.
                   Assert.Equal({0, 0, 0}, Ui.StartIndexes)
                   Assert.True(m.cboTypeLoad.Items.Count > 0)
               End Sub)
    End Sub
End Class

''' <summary>S2: Exit ends the program (run as its own process: FormClosed ends the process).</summary>
Public Class ExitTests
    Private Shared Function Windows() As String()
        ' Returns the window ids that xdotool prints one per line for the program's title. The
        ' output is read to the end before WaitForExit.
        Dim find = Process.Start(New ProcessStartInfo("xdotool", "search --name ""FlawCheck 5.14""") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim ids = find.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        find.WaitForExit()
        Return ids
    End Function

    <Fact>
    Public Sub ExitButtonEndsTheProgram()
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FlawCheck2008.exe")
        ' Ids from windows already open are removed below, so only the window of the launched
        ' process is chosen.
        Dim before = Windows()
        Using p = Process.Start(New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False})
            Dim win As String = Nothing
            ' Polls up to 100 times, 200 ms apart, about 20 seconds in all.
            For i = 1 To 100
                win = Windows().Except(before).FirstOrDefault()
                If win IsNot Nothing Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Threading.Thread.Sleep(2000)
            ' alt+x reaches the Exit button's access key, and the test waits for the process to
            ' end.
            Process.Start("xdotool", "key --window " & win & " alt+x").WaitForExit()
            Assert.True(p.WaitForExit(20000), "the program did not end")
        End Using
    End Sub
End Class
