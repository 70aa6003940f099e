' Copies the stress section of a results file into the summary report box, reading records from
' file number iFNum into the shared mvDummy field and appending selected lines to
' frmMain.rtfSumReport. It relies on the caller's state: mvDummy holds the last record read and
' mvParseDummy1 the last parsed label. It then either parses record groups and fills sTitles(0) to
' sTitles(10), or reports mvParseDummy2 as a stress file.
Option Strict Off
Option Explicit On

Partial Public Class clsTabReport

    Private Sub OLDOutputStressFR1FR2(ByVal iFNum As Short, ByRef sTitles() As String, ByRef sChrtTitles As String)

        Dim sTempString2 As String
        Dim bNormalSif As Boolean
        Dim iCount1 As Short, iCount2 As Short, strLen As Integer, thisspot As Integer
        Dim suppress As String
        sTempString2 = ""
        bNormalSif = False

        ' suppress keeps the previous record because mvDummy is overwritten below; a blank line is
        ' added unless that record mentions STRESS.
        suppress = mvDummy
        If InStr(suppress.ToUpper, "STRESS") = 0 Then
            mvDummy = vbLf
            frmMain.rtfSumReport.AppendText((mvDummy))
        End If

        ' A stress unit label already parsed, or a "STRESS =" record, sends control to the stress
        ' file branch instead of the loop.
        If LCase(mvParseDummy1) <> "stress (mpa): " And LCase(mvParseDummy1) <> "stress (psi): " And InStr(suppress.ToUpper, "STRESS =") = 0 Then

            For iCount1 = 1 To 7
                ' Iteration 7 reads nothing and only re-splits mvDummy, which then holds the line
                ' feed set in iteration 6, leaving mvParseDummy1 empty.
                If iCount1 <= 6 Then Input(iFNum, mvDummy)
                ' For "Secondary bending (MPa) = 12.5" thisspot is 25, so mvParseDummy1 keeps the
                ' label with its "=" and mvParseDummy2 becomes "12.5"; with no "=" the label is
                ' empty.
                thisspot = InStr(1, mvDummy, "=", CompareMethod.Text)
                strLen = Len(mvDummy)
                mvParseDummy1 = Trim(Left(mvDummy, thisspot))
                mvParseDummy2 = Trim(Right(mvDummy, strLen - thisspot))

                ' And binds tighter than Or, so each label pair is tested together with iCount1 <=
                ' 6.
                If (LCase(mvParseDummy1) = "secondary bending stress =" Or LCase(mvParseDummy1) = "secondary bending stress =") And iCount1 <= 6 Or (LCase(mvParseDummy1) = "secondary bending (mpa) =" Or LCase(mvParseDummy1) = "secondary bending (psi) =") And iCount1 <= 6 Then

                    mvDummy = mvDummy + vbLf
                    frmMain.rtfSumReport.AppendText((mvDummy))

                End If

                If iCount1 = 6 Then
                    Input(iFNum, mvDummy)
                    ' bNormalSif notes the concentration header, so a following partial line gets
                    ' no extra leading blank line.
                    If LCase(Trim(Left(mvDummy, 20))) = "stress concentration" Then 'gives the correct sensitive data results
                        mvDummy = vbLf + mvDummy + vbLf
                        bNormalSif = True
                        frmMain.rtfSumReport.AppendText((mvDummy))
                        Input(iFNum, mvDummy)
                    End If
                    If LCase(Trim(Left(mvDummy, 7))) = "partial" Then
                        If bNormalSif = False Then
                            mvDummy = vbLf + mvDummy + vbLf
                        Else
                            mvDummy = mvDummy + vbLf
                        End If
                        frmMain.rtfSumReport.AppendText((mvDummy))
                        Input(iFNum, mvDummy)
                    End If
                    sTempString2 = mvDummy
                    If sTempString2.ToLower.Contains("intensity") Then

                        mvDummy = mvDummy & vbCrLf
                        frmMain.rtfSumReport.AppendText((mvDummy))
                    End If

                    ' After the chart title one record is skipped, and the next is shown only if
                    ' it starts with "r".
                    If LCase(mvDummy) = "chart title: " Then
                        Input(iFNum, sChrtTitles)
                        Input(iFNum, mvDummy)
                        Input(iFNum, mvDummy)
                        If LCase(Left(mvDummy, 1)) = "r" Then
                            mvDummy = vbLf + mvDummy
                            frmMain.rtfSumReport.AppendText((mvDummy))
                        End If
                    End If
                End If

                If iCount1 <= 5 Then
                    ' Stress unit headings get a blank line before them and other lines one after;
                    ' chart title and diagram lines are not shown.
                    If LCase(mvDummy) = "stress (mpa): " Or LCase(mvDummy) = "stress (psi): " Then
                        mvDummy = vbLf + mvDummy
                    Else
                        mvDummy = mvDummy + vbLf
                    End If
                    sTempString2 = mvDummy
                    If InStr(sTempString2.ToLower, "chart title") = 0 And InStr(sTempString2.ToLower, "diagram") = 0 Then
                        frmMain.rtfSumReport.AppendText((mvDummy))
                    End If

                ElseIf iCount1 = 6 Then

                    '*************** added code *************************
                    Input(iFNum, mvDummy)
                    frmMain.rtfSumReport.AppendText((vbNewLine & mvDummy))
                    '******************************* end of added code ***********************

                    For iCount2 = 0 To 9
                        ' Each pass keeps the text before the first comma as a title and the rest
                        ' for the next pass; records without a comma are read and dropped.
                        thisspot = InStr(1, mvDummy, ",", CompareMethod.Text)
                        While thisspot = 0
                            Input(iFNum, mvDummy)
                            thisspot = InStr(1, mvDummy, ",", CompareMethod.Text)
                        End While
                        strLen = Len(mvDummy)
                        sTitles(iCount2) = Trim(Left(mvDummy, thisspot - 1))
                        mvDummy = Trim(Right(mvDummy, strLen - thisspot))
                    Next iCount2

                    sTitles(10) = mvDummy

                    mvDummy = vbLf
                    frmMain.rtfSumReport.AppendText((mvDummy))
                End If
            Next iCount1
        Else
            'This appears to be the stress file which only contains the G.R.E. data
            'Let's just add it to the User file
            mvDummy = vbLf & "Stress File: " & (mvParseDummy2 + vbLf)
            frmMain.rtfSumReport.AppendText((mvDummy))

            ' Marks that this input was handled as a stress file.
            mbStressFile = True

        End If
    End Sub

End Class
