' Reads fracture-analysis results as comma-delimited fields from an open sequential file and
' writes them as tab-aligned text into the main form's summary rich-text box. Both routines read
' fields with the Input statement from the file number they are given. They use the class-level
' mvDummy as the current field, and the second routine also uses mvParseDummy1 and mvParseDummy2
' as that field's key and value. The first routine collects per-case values in parallel arrays,
' then prints them as two tables. The second routine needs the caller to have already loaded a
' field into mvDummy; it prints a header chosen by flaw type, then prints rows as it reads them,
' and for flaw types other than 1 and 3 it also stores values in gclsFracTab's critical arrays.
Partial Public Class clsTabReport

    ''' <summary>
    ''' sTitles needs at least 11 slots, because the stress-file branch fills indices 0 to 10 and
    ''' the two tables read titles from 0 to 10.
    ''' </summary>
    Private Sub OLDWriteFr1OrFr2(ByVal iFNum As Short, ByRef sTitles() As String)
        Dim sCaseNumPrvR() As String = Nothing
        Dim fEquivPSIPrvR() As Single = Nothing
        Dim fPressurePSIPrvR() As Single = Nothing
        Dim fEquivMPaPrvR() As Single = Nothing
        Dim fPressureMPaPrvR() As Single = Nothing
        Dim sViolationsR() As Single = Nothing
        Dim fReserveFSPrvR() As Single = Nothing
        Dim fFracToughPrvR() As Single = Nothing
        Dim fDeltaKICPrvR() As Single = Nothing
        Dim fKIPrvR() As Single = Nothing
        Dim fKICPrvR() As Single = Nothing
        Dim iNumCasesPrvR As Short
        Dim iNumTitles As Short
        Dim iMaxtitleLength As Integer
        Dim iStr As Integer
        Dim iCase As Short

        iNumCasesPrvR = 0

        If mbStressFile Then
            'First change the titles
            Input(iFNum, mvDummy)
            Input(iFNum, mvDummy)
            Input(iFNum, mvDummy)
            Input(iFNum, mvDummy)
            WriteToClipboard(mvDummy & vbCrLf & vbCrLf)
            Input(iFNum, mvDummy)
            iCase = 0
            ' Splits the title field at each comma: ten passes fill sTitles(0) to sTitles(9), and
            ' whatever follows the tenth comma goes to sTitles(10). When no comma is left, InStr
            ' returns 0 and Left is given a length of -1, which raises an error.
            Do
                iStr = InStr(1, mvDummy, ",", CompareMethod.Text)
                iMaxtitleLength = Len(mvDummy)
                sTitles(iCase) = Trim(Left(mvDummy, iStr - 1))
                mvDummy = Trim(Right(mvDummy, iMaxtitleLength - iStr))
                iCase = iCase + 1
            Loop Until iCase > 9
            sTitles(iCase) = mvDummy
        End If

        ' Each record is eleven fields: a case label, then ten numbers in this order: equivalent
        ' psi, equivalent MPa, reserve factor, fracture toughness, pressure psi, pressure MPa,
        ' delta KIC, KI, KIC and violations.
        Do While Not EOF(iFNum)
            iNumCasesPrvR = iNumCasesPrvR + 1
            ' The arrays grow by one slot per record and are used from index 1, so slot 0 stays
            ' empty.
            ReDim Preserve sCaseNumPrvR(iNumCasesPrvR), fEquivPSIPrvR(iNumCasesPrvR), fEquivMPaPrvR(iNumCasesPrvR), fPressurePSIPrvR(iNumCasesPrvR), fPressureMPaPrvR(iNumCasesPrvR), fDeltaKICPrvR(iNumCasesPrvR), fKIPrvR(iNumCasesPrvR), fKICPrvR(iNumCasesPrvR), sViolationsR(iNumCasesPrvR), fReserveFSPrvR(iNumCasesPrvR), fFracToughPrvR(iNumCasesPrvR)
            Input(iFNum, mvDummy)
            sCaseNumPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            ' A non-numeric field ends reading; the implicit conversion to Single happens only
            ' after IsNumeric passes.
            If Not IsNumeric(mvDummy) Then Exit Do
            fEquivPSIPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fEquivMPaPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fReserveFSPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fFracToughPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fPressurePSIPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fPressureMPaPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fDeltaKICPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fKIPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            fKICPrvR(iNumCasesPrvR) = mvDummy
            Input(iFNum, mvDummy)
            If Not IsNumeric(mvDummy) Then Exit Do
            sViolationsR(iNumCasesPrvR) = mvDummy
        Loop
        ' The upper bound equals the number of records started, including one stopped by a
        ' non-numeric field, whose unread slots keep the zero that ReDim Preserve gives new
        ' elements.
        iNumTitles = UBound(fEquivPSIPrvR)
        ' Three trailing spaces widen titles 1 and 2 so the header tabs line up with the number
        ' columns below.
        sTitles(1) = sTitles(1) & "   " 'Just a couple of terrible kludges
        sTitles(2) = sTitles(2) & "   "
        mvDummy = sTitles(0) & vbTab & sTitles(1) & vbTab & sTitles(2) & vbTab & vbTab & sTitles(3) & vbTab & sTitles(4) & vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        For iCase = 1 To iNumTitles
            ' Stress files get an extra tab after the case label. With "###0.000", a value of
            ' 1234.5678 prints as 1234.568.
            If mbStressFile Then
                mvDummy = sCaseNumPrvR(iCase) & vbTab & vbTab & fEquivPSIPrvR(iCase).ToString("###0.000") & vbTab & fEquivMPaPrvR(iCase).ToString("###0.00") & vbTab & vbTab & fReserveFSPrvR(iCase).ToString("###0.0") & vbTab & vbTab & fFracToughPrvR(iCase).ToString("###0.0") & vbLf
            Else
                mvDummy = sCaseNumPrvR(iCase) & vbTab & fEquivPSIPrvR(iCase).ToString("###0.000") & vbTab & fEquivMPaPrvR(iCase).ToString("###0.00") & vbTab & vbTab & fReserveFSPrvR(iCase).ToString("###0.0") & vbTab & vbTab & fFracToughPrvR(iCase).ToString("###0.0") & vbLf
            End If
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next
        ' The second table places titles 5, 6, 7, 9 and 10 over the columns pressure psi, pressure
        ' MPa, delta KIC, KIC and violations.
        mvDummy = vbLf & sTitles(5) & vbTab & sTitles(6) & vbTab & vbTab & sTitles(7) & vbTab & sTitles(9) & vbTab & sTitles(10) & vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        For iCase = 1 To iNumTitles
            mvDummy = fPressurePSIPrvR(iCase).ToString("###0.000") & vbTab & vbTab & fPressureMPaPrvR(iCase).ToString("###0.000") & vbTab & vbTab & vbTab & fDeltaKICPrvR(iCase).ToString("###0.000") & vbTab & vbTab & fKICPrvR(iCase).ToString("###0.0") & vbTab & vbTab & sViolationsR(iCase) & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next iCase

    End Sub

    ''' <summary>
    ''' Splits the field at its first "=" and keeps the "=" in the key: for "Case Name = X", iStr is
    ''' 11, the key is "Case Name =" and the value is "X". If there is no "=", iStr is 0 and the key
    ''' is empty.
    ''' </summary>
    Private Sub OLDWriteFr3(ByVal iFNum As Short)
        Dim fAparam As Single
        Dim fCparam As Single
        Dim fR1crit As Single
        Dim iCase As Short
        Dim iStress As Short
        Dim iStr As Integer
        Dim iMaxtitleLength As Integer
        iStr = InStr(1, mvDummy, "=", CompareMethod.Text)
        iMaxtitleLength = Len(mvDummy)
        mvParseDummy1 = Trim(Left(mvDummy, iStr))
        mvParseDummy2 = Trim(Right(mvDummy, iMaxtitleLength - iStr))
        If LCase(mvParseDummy1) <> "case name =" Then
            ' A maximum pressure or maximum stress line is echoed before the routine goes on.
            If LCase(mvParseDummy1) = "maximum pressure =" Or LCase(mvParseDummy1) = "maximum stress =" Then
                mvDummy = mvDummy + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)
            End If
            ' A field that starts with "a" or "t" stays the current field; any other field is
            ' replaced by the next one, which is then parsed again.
            If (LCase(Left(mvDummy, 1)) <> "a") And (LCase(Left(mvDummy, 1)) <> "t") Then
                Input(iFNum, mvDummy)
            End If
            iStr = InStr(1, mvDummy, "=", CompareMethod.Text)
            iMaxtitleLength = Len(mvDummy)
            mvParseDummy1 = Trim(Left(mvDummy, iStr))
            mvParseDummy2 = Trim(Right(mvDummy, iMaxtitleLength - iStr))
        End If
        mvDummy = vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)
        ' After a case-name field, the next field is read. It is echoed, and one more field is
        ' read, only when it starts with "res" and iFRACUnits is 1.
        If LCase(mvParseDummy1) = "case name =" Then
            Input(iFNum, mvDummy)
            If LCase(Left(mvDummy, 3)) = "res" And gclsFracTab.iFRACUnits = 1 Then
                mvDummy = mvDummy & vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)
                Input(iFNum, mvDummy)
            End If
        End If
        ' The headers for types 1 and 3 have no line end, because the first group label printed
        ' below starts with vbLf.
        If gclsFracTab.iFlawType = 1 Then
            mvDummy = " Depth, a" & vbTab & vbTab & " Length, 2c" & vbTab & vbTab & "Depth to Thickness Ratio, a/t"
        ElseIf gclsFracTab.iFlawType = 3 Then
            mvDummy = " Depth, 2a" & vbTab & vbTab & " Length, 2c" & vbTab & vbTab & "Depth to Thickness Ratio, a/t"
        ElseIf gclsFracTab.iFlawType = 2 Then
            mvDummy = " Length, 2a" & vbTab & vbTab & "Fraction of Applied Stress" & vbCrLf
        ElseIf gclsFracTab.iFlawType = 4 Then
            mvDummy = " Length, a" & vbTab & vbTab & "Fraction of Applied Stress" & vbCrLf
        End If
        frmMain.rtfSumReport.AppendText(mvDummy)
        ' Types 1 and 3 read five groups of nine rows, 45 rows in all, with three numbers per row.
        If gclsFracTab.iFlawType = 1 Or gclsFracTab.iFlawType = 3 Then
            Dim bCaseStart As Boolean = (LCase(mvParseDummy1) = "case name =")
            For iCase = 1 To 5
                ' Before group 3 the gap is two line feeds, or seven when this section began at a
                ' case name.
                If iCase = 3 And Not bCaseStart Then
                    mvDummy = vbLf & vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy)
                ElseIf iCase = 3 And bCaseStart Then
                    mvDummy = vbLf & vbLf & vbLf & vbLf & vbLf & vbLf & vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy)
                End If
                For iStress = 1 To 9
                    ' Each group opens with a label field. A key of "pressure =" sets
                    ' iOptStressFrac to 1, and any other key sets it to 2.
                    If iStress = 1 Then
                        Input(iFNum, mvDummy)
                        iStr = InStr(1, mvDummy, "=", CompareMethod.Text)
                        iMaxtitleLength = Len(mvDummy)
                        mvParseDummy1 = Trim(Left(mvDummy, iStr))
                        mvParseDummy2 = Trim(Right(mvDummy, iMaxtitleLength - iStr))
                        If LCase(mvParseDummy1) = "pressure =" Then
                            gclsFracTab.iOptStressFrac = 1
                        Else
                            gclsFracTab.iOptStressFrac = 2
                        End If
                        mvDummy = vbLf + mvDummy + vbLf
                        frmMain.rtfSumReport.AppendText(mvDummy)
                    End If
                    Input(iFNum, fAparam)
                    Input(iFNum, fR1crit)
                    Input(iFNum, fCparam)
                    ' The first value is printed with three decimals, the second with one, and the
                    ' third with default conversion.
                    mvDummy = fAparam.ToString("##0.000") & vbTab & vbTab & vbTab & fR1crit.ToString("###0.0") & vbTab & vbTab & vbTab & vbTab & fCparam & vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy)
                Next iStress
            Next iCase
        Else
            ' ReDim without Preserve clears both arrays; the ten rows then fill row 1, columns 1
            ' to 10.
            ReDim gclsFracTab.mf_cFracResCrit(1, 10), gclsFracTab.mf_atFracResCrit(1, 10)
            For iStress = 1 To 10
                Input(iFNum, fAparam)
                Input(iFNum, fR1crit)
                Input(iFNum, fCparam)
                'correct for fact that in stress ratio charts, only half of theoretical crack length is used
                If gclsFracTab.iFlawType = 2 Then
                    gclsFracTab.mf_cFracResCrit(1, iStress) = fR1crit / 2.0!
                Else
                    gclsFracTab.mf_cFracResCrit(1, iStress) = fR1crit
                End If
                gclsFracTab.mf_atFracResCrit(1, iStress) = fCparam
                mvDummy = fR1crit.ToString("###0.0") & vbTab & vbTab & vbTab & vbTab & fCparam.ToString("###0.0") & vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)
            Next iStress
        End If
    End Sub

End Class
