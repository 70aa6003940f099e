' Reads a results table from a sequential input file opened on iFNum and copies it out as
' tab-separated text through WriteToClipboard. The routines share state through fields. mvDummy2
' holds the field last read, and GetRptFTGResultTitle splits the results header into msTitle,
' mvParseDummy1 and mvParseDummy2. SetRptFlawType turns that parameter pair into
' gclsFtgTab.iFlawType, and WriteRptFtgResults uses all of these to label and print the rows. The
' header therefore has to be parsed before the flaw type is set or the rows are written.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class clsTabReport

    'For multiple stresses

    Private Sub WriteRptFTGUnits(ByVal iFNum As Short)

        ' Only a units line does anything here, and mvDummy2 must already hold that line; any
        ' other text writes nothing.
        Select Case CStr(mvDummy2).ToLower()

            Case Is = "units = si", "units = metric", "units = imperial"

                Input(iFNum, mvDummy2)
                ' An unrecognised unit token is written alone after a blank line, while a
                ' recognised one such as "MPa" is written as " - MPa".
                If LCase(mvDummy2) <> "kpa" And LCase(mvDummy2) <> "mpa" And LCase(mvDummy2) <> "n" And LCase(mvDummy2) <> "n-mm" And LCase(mvDummy2) <> "psi" And LCase(mvDummy2) <> "lbf" And LCase(mvDummy2) <> "lbf-in" Then
                    WriteToClipboard(" " & vbCrLf)
                Else
                    mvDummy2 = " - " & mvDummy2
                End If
                WriteToClipboard(mvDummy2 & vbCrLf)
        End Select

    End Sub

    Private Sub GetRptFTGResultTitle(ByVal iFNum As Short)

        Dim iIndex2 As Integer
        Dim iIndex3 As Integer
        Dim iIndexLen As Integer
        ' A header that already ends in "cycles" is reused; otherwise the next field is read as
        ' the header.
        If LCase(VB.Right(mvDummy2, 6)) <> "cycles" Then Input(iFNum, mvDummy2)
        iIndex2 = InStr(1, mvDummy2, ",", CompareMethod.Text)
        iIndexLen = Len(mvDummy2)
        msTitle = Trim(Left(mvDummy2, iIndex2 - 1))
        ' When the first column is not a flaw parameter, it is a label column and the next two
        ' fields are the parameters. For example, "Case Name, af, 2cf, Life, Cycles" has its comma
        ' at 10, so the remainder is cut to 9 characters, "af, 2cf,", giving "af" and "2cf".
        If LCase(msTitle) <> "af" And LCase(msTitle) <> "t" And LCase(msTitle) <> "2af" Then
            mvDummy2 = Trim(VB.Right(mvDummy2, iIndexLen - iIndex2))
            mvParseDummy1 = Trim(Left(mvDummy2, iIndex2 - 1))
            mvDummy2 = mvParseDummy1
            iIndex3 = InStr(1, mvDummy2, ",", CompareMethod.Text)
            iIndexLen = Len(mvDummy2)
            mvParseDummy1 = Trim(Left(mvDummy2, iIndex3 - 1))
            mvParseDummy1 = mvParseDummy1
            mvDummy2 = Trim(VB.Right(mvDummy2, iIndexLen - iIndex3))
            iIndex3 = InStr(1, mvDummy2, ",", CompareMethod.Text)
            iIndexLen = Len(mvDummy2)
            mvParseDummy2 = Trim(Left(mvDummy2, iIndex3 - 1))
        Else
            'Don't have length as one of the parameters, therefore, end of the results table
            'even though there are still table feeds (optional)
            mvParseDummy1 = msTitle
            ' For example, "t, 2af, Life, Cycles" gives the title "t", so the parameters are "t"
            ' and "2af".
            mvDummy2 = Trim(VB.Right(mvDummy2, iIndexLen - iIndex2))
            iIndex3 = InStr(1, mvDummy2, ",", CompareMethod.Text)
            mvParseDummy2 = Trim(Left(mvDummy2, iIndex3 - 1))

        End If

    End Sub

    Private Sub SetRptFlawType()

        ' A pair not listed here leaves iFlawType at its previous value.
        If LCase(mvParseDummy1) = "af" And LCase(mvParseDummy2) = "2cf" Then
            gclsFtgTab.iFlawType = 1
        ElseIf LCase(mvParseDummy1) = "t" And LCase(mvParseDummy2) = "2af" Then
            gclsFtgTab.iFlawType = 2
        ElseIf LCase(mvParseDummy1) = "2af" And LCase(mvParseDummy2) = "2cf" Then
            gclsFtgTab.iFlawType = 3
        ElseIf LCase(mvParseDummy1) = "t" And LCase(mvParseDummy2) = "af" Then
            gclsFtgTab.iFlawType = 4
        End If


    End Sub

    Private Sub WriteRptFtgResults(ByVal iFNum As Short)

        Dim dCycles As Double
        Dim vDummy As String = ""
        Dim sA As Single
        Dim sT As Single
        Dim iL As Single
        Dim iStressCount As Short = 0

        'If the first column is Case Name, assume there are multiple stresses
        If LCase(msTitle) = "case name" Then
            ' Flaw type 3 labels the first parameter column Width instead of Depth.
            If gclsFtgTab.iFlawType <> 3 Then
                mvDummy = vbLf & "Case Name" & vbTab & "Depth,  " & mvParseDummy1 & vbTab & "Length, " & mvParseDummy2 & vbTab & "Life (years)" & vbTab & "Cycles" & vbLf
            Else
                mvDummy = vbLf & "Case Name" & vbTab & "Width, " & mvParseDummy1 & vbTab & "Length, " & mvParseDummy2 & vbTab & "Life (years)" & vbTab & "Cycles" & vbLf
            End If
            WriteToClipboard(vbCrLf & mvDummy)
            ' Each record is a case name followed by four numbers, printed in file order under the
            ' header columns; a non-numeric field makes the conversion throw.
            Do Until EOF(iFNum)
                Input(iFNum, mvDummy)

                ' msCaseName grows by one slot per record, so its upper bound ends one below the
                ' record count.
                ReDim Preserve msCaseName(iStressCount)
                msCaseName(iStressCount) = mvDummy.ToString

                Input(iFNum, vDummy)
                sT = CSng(vDummy)
                Input(iFNum, vDummy)
                sA = CSng(vDummy)
                Input(iFNum, vDummy)
                iL = CSng(vDummy)
                Input(iFNum, vDummy)
                dCycles = CDbl(vDummy)
                ' The first two values show three decimals, so 1.5 prints as 1.500.
                mvDummy = mvDummy & vbTab & vbTab & sT.ToString("###0.000") & vbTab & vbTab & sA.ToString("###0.000") & vbTab & vbTab & iL.ToString & vbTab & vbTab & dCycles.ToString & vbLf
                WriteToClipboard(vbCrLf & mvDummy)
                iStressCount += 1
            Loop
        Else
            If gclsFtgTab.iFlawType <> 3 Then
                mvDummy = vbLf & "Depth,  " & mvParseDummy1 & vbTab & "Length, " & mvParseDummy2 & vbTab & "Life (years)" & vbTab & "Cycles" & vbLf
            Else
                mvDummy = vbLf & "Width, " & mvParseDummy1 & vbTab & "Length, " & mvParseDummy2 & vbTab & "Life (years)" & vbTab & "Cycles" & vbLf
            End If
            WriteToClipboard(vbCrLf & mvDummy & vbCrLf)
            Do Until EOF(iFNum)
                ReDim Preserve msCaseName(iStressCount)
                ' Without a name column, cases are numbered from 1.
                msCaseName(iStressCount) = "Case " & (iStressCount + 1).ToString

                Input(iFNum, vDummy)
                sT = CSng(vDummy)
                Input(iFNum, vDummy)
                sA = CSng(vDummy)
                Input(iFNum, vDummy)
                iL = CSng(vDummy)
                Input(iFNum, vDummy)
                dCycles = CDbl(vDummy)
                ' Cycles get thousands separators and no decimals, so 123456.7 prints as 123,457.
                mvDummy = sT & vbTab & vbTab & sA & _
                   vbTab & vbTab & iL & vbTab & vbTab & _
                   dCycles.ToString("###,##0") & vbLf
                WriteToClipboard(mvDummy & vbCrLf)
                iStressCount += 1
            Loop
        End If
        ' mbMultiStress is only ever set here, not cleared, so a True from an earlier call stays.
        If iStressCount > 1 Then mbMultiStress = True


    End Sub

End Class
