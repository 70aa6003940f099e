Option Strict Off
Option Explicit On
Imports C1.Win.C1Chart

Partial Public Class clsTabReport

    ''' <summary>
    ''' Expects mvDummy to already hold the current line and iFNum to be open for Input. It reads
    ''' further lines from the file, and sChrtTitle is only set when a chart title line is met.
    ''' </summary>
    Private Sub OLDOutputStressFR3(ByVal iFNum As Short, ByRef sChrtTitle As String)
        'Read the stress information from the .txt file & put it in the report.
        'Inputs: - iFnum - the number of the file to read from
        '        - sChrtTitle - the title for the chart.

        Dim lTwoc As Boolean = False
        Dim iIndex, iEndCnt As Short
        Dim iStrBeg, iStrLen As Integer

        If (gclsFracTab.iFlawType = 2) And (gclsFracTab.iSectionType = 1) Then
            'Above & below stress for each index  - alternate stress for the 1st pass
            iEndCnt = 6
        Else
            iEndCnt = 4
        End If
        iStrBeg = InStr(1, mvDummy, ":", CompareMethod.Text)
        iStrLen = Len(mvDummy)
        mvParseDummy1 = Trim(Left(mvDummy, iStrBeg))
        ' With no ":" in the line, iStrBeg is 0, so the left part is empty and the whole line
        ' lands in mvParseDummy2. That empty left part triggers the "=" retry below.
        mvParseDummy2 = Trim(Right(mvDummy, iStrLen - iStrBeg))
        If mvParseDummy1 = "" Then
            'Changes added to account for file changes
            iStrBeg = InStr(1, mvDummy, "=", CompareMethod.Text)
            iStrLen = Len(mvDummy)
            mvParseDummy1 = Trim(Left(mvDummy, iStrBeg))
            mvParseDummy2 = Trim(Right(mvDummy, iStrLen - iStrBeg))
        End If

        If (LCase(mvParseDummy1) = "maximum pressure (kpa) =") Or (LCase(mvParseDummy1) = "maximum pressure (psi) =") Then 'New stuff for pressure.

            mvDummy = mvDummy + vbLf 'adds a line feed to the dummy string
            'add the dummystring to the report
            frmMain.rtfSumReport.AppendText(mvDummy)
            Input(iFNum, mvDummy)     'Read the next line of text
            'must have added stress to the max & min pr when FRIC ran. (11/18/01)

            iStrBeg = InStr(1, mvDummy, ":", CompareMethod.Text)
            iStrLen = Len(mvDummy)
            ' Only the label is re-parsed here, and mvParseDummy2 still holds the pressure value.
            mvParseDummy1 = Trim(Left(mvDummy, iStrBeg))  'left part of dummy string
        End If

        'Label "Stress (Psi):" : Label "Stress (MPa):" :

        If (LCase(mvParseDummy1) = "stress (mpa):") Or (LCase(mvParseDummy1) = "stress (psi):") Then
            ' Unit type 1 with an FR3 file omits the leading blank line before the label.
            If (gclsFracTab.iFRACUnits = 1) And (miFrFile = 3) Then
                mvDummy = mvParseDummy1 + vbLf
            Else
                mvDummy = vbLf + mvParseDummy1 + vbLf
            End If
            'add the dummystring to the report
            frmMain.rtfSumReport.AppendText(mvDummy)
            For iIndex = 1 To iEndCnt

                Input(iFNum, mvDummy)     'Read the next line of text
                iStrBeg = InStr(1, mvDummy, "=", CompareMethod.Text)
                iStrLen = Len(mvDummy)
                mvParseDummy1 = Trim(Left(mvDummy, iStrBeg))  'left part of dummy string
                mvParseDummy2 = Trim(Right(mvDummy, iStrLen - iStrBeg))
                If LCase(mvParseDummy1) = "secondary bending =" Then
                    ' A secondary bending line forces the counter to 5, so the stress
                    ' concentration block below runs on this pass. Next then moves it to 6, which
                    ' ends a 4-line loop but leaves one more pass in a 6-line loop.
                    iIndex = 5
                End If
                mvDummy = mvDummy + vbLf 'adds a line feed to the dummy string
                'add the dummystring to the report
                If (LCase(mvDummy) <> "t, 2c, fraction of applied stress" & vbLf) And (LCase(mvDummy) <> "t, a, fraction of applied stress" & vbLf) And (LCase(mvDummy) <> "t, 2a, fraction of applied stress" & vbLf) Then
                    frmMain.rtfSumReport.AppendText(mvDummy)
                End If

                If iIndex = 4 Or iIndex = 5 Then
                    'reads the data relating to stress concentrations
                    Input(iFNum, mvDummy)     'Read the next line of text
                    ' The first 20 characters must be exactly "stress concentration". The same
                    ' prefix check is used for "partial" with 7 characters.
                    If LCase(Trim(Left(mvDummy, 20))) = "stress concentration" Then
                        'adds a line feed to the dummy string
                        mvDummy = vbLf + mvDummy + vbLf
                        ' Records that a concentration header was written, so a following
                        ' "partial" line gets no extra leading blank line.
                        lTwoc = True
                        'add the dummystring to the report
                        frmMain.rtfSumReport.AppendText(mvDummy)
                        Input(iFNum, mvDummy)     'Read the next line of text
                    End If
                    If LCase(Trim(Left(mvDummy, 7))) = "partial" Then
                        If Not lTwoc Then
                            mvDummy = vbLf + mvDummy + vbLf
                        Else
                            mvDummy = mvDummy + vbLf
                        End If
                        'add the dummystring to the report
                        frmMain.rtfSumReport.AppendText(mvDummy)
                        Input(iFNum, mvDummy)     'Read the next line of text
                    End If
                    If LCase(mvDummy) = "chart title: " Then
                        'reads the title for the stress concentration curve
                        Input(iFNum, sChrtTitle)     'Read the next line of text
                        'reads some weird line that was printed to the tab file
                        Input(iFNum, mvDummy)     'Read the next line of text
                        'reads the r/t, c/t or whatever stress comment line
                        Input(iFNum, mvDummy)     'Read the next line of text
                        ' Only comment lines starting with "r" are copied, and other comment lines
                        ' are dropped.
                        If LCase(Left(mvDummy, 1)) = "r" Then
                            'adds a line feed to the dummy string if the stress comment line starts with the letter "r"
                            mvDummy = vbLf + mvDummy + vbLf
                            'add the dummystring to the report
                            frmMain.rtfSumReport.AppendText(mvDummy)
                        End If
                    End If
                End If
            Next			    'iIndex = 1 To iEndCnt

            ' mvDummy now holds the last line read inside the loop. It reaches the report only if
            ' it is the case name line.
            iStrBeg = InStr(1, mvDummy, "=", CompareMethod.Text)
            iStrLen = Len(mvDummy)
            mvParseDummy1 = Trim(Left(mvDummy, iStrBeg))  'left part of dummy string
            mvParseDummy2 = Trim(Right(mvDummy, iStrLen - iStrBeg))

            If LCase(mvParseDummy1) = "case name =" Then
                mvDummy = mvDummy + vbLf 'adds a line feed to the dummy string
                'add the dummystring to the report
                frmMain.rtfSumReport.AppendText(mvDummy)
            End If
        Else
            'reads a line of text left over in the case that there is no primary/alternate stress data

            'Note: This needs to be checked on a regular basis so that all fields are processed and acounted for.
            iStrBeg = InStr(1, mvDummy, "=", CompareMethod.Text)
            iStrLen = Len(mvDummy)
            mvParseDummy1 = Trim(Left(mvDummy, iStrBeg))  'left part of dummy string
            mvParseDummy2 = Trim(Right(mvDummy, iStrLen - iStrBeg))
            ' Any line that is not a pressure line is taken as the stress file entry, and its
            ' value after "=" is reported as the file name.
            If (LCase(mvParseDummy1) <> "maximum pressure (kpa) =") And (LCase(mvParseDummy1) <> "maximum pressure (psi) =") Then
                'Changes added to account for file changes
                mvDummy = "Stress File: " & mvParseDummy2 + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)
                mbStressFile = True 'Turn on Stress File tag
            End If
        End If

    End Sub


End Class
