' Reads report input lines and turns them into numeric settings on the shared gclsFracTab object,
' echoing some lines into the summary rich text box on frmMain. ReportRunType matches one keyword
' to a section type, flaw orientation, flaw type or flaw location code. The units and geometry
' routines read from an already open file number. Each one therefore depends on where the previous
' read left the file, and on module fields such as mvDummy2 and miFrFile being set beforehand.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.Drawing.Image
Imports System.IO
Partial Public Class clsTabReport

    ''' <summary>
    ''' The four If chains are tested separately, so a keyword sets at most one code and unmatched
    ''' text changes nothing. Matching ignores case through LCase, but surrounding spaces are not
    ''' trimmed.
    ''' </summary>
    Public Sub ReportRunType(ByVal mvDummy As Object)
        If LCase(mvDummy) = "curved shell" Then
            miSectionType = 1
            gclsFracTab.iSectionType = 1
        ElseIf LCase(mvDummy) = "flat plate" Then
            miSectionType = 2
            gclsFracTab.iSectionType = 2
        End If
        If LCase(mvDummy) = "axial" Then
            gclsFracTab.iFlawOrientation = 1
        ElseIf LCase(mvDummy) = "circumferential" Then
            gclsFracTab.iFlawOrientation = 2
        End If
        If LCase(mvDummy) = "surface" Then
            gclsFracTab.iFlawType = 1
        ElseIf LCase(mvDummy) = "through" Then
            gclsFracTab.iFlawType = 2
        ElseIf LCase(mvDummy) = "embedded" Then
            gclsFracTab.iFlawType = 3
        ElseIf LCase(mvDummy) = "edge" Then
            gclsFracTab.iFlawType = 4
        End If
        If LCase(mvDummy) = "base metal" Then
            gclsFracTab.iFlawLocation = 1
        ElseIf LCase(mvDummy) = "weld metal" Then
            gclsFracTab.iFlawLocation = 2
        ElseIf LCase(mvDummy) = "weld toe/haz" Or LCase(mvDummy) = "haz" Then
            gclsFracTab.iFlawLocation = 3
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless mvDummy2 already holds a units line. In that case it reads the next line
    ''' and appends it when it is a known unit token, so "Units = SI" followed by "MPa" becomes
    ''' "Units = SI - MPa".
    ''' </summary>
    Private Sub OLDReportFracCaseDetail_Units(ByRef iFNum As Short)
        Dim sTmpStr As String
        If LCase(mvDummy2) = "units = si" Or LCase(mvDummy2) = "units = metric" Or LCase(mvDummy2) = "units = imperial" Then
            sTmpStr = mvDummy2

            If LCase(mvDummy2) = "units = si" Or LCase(mvDummy2) = "units = metric" Then
                mbFracSIUnits = True
                gclsFracTab.sUnits = "MPa"
                gclsFracTab.iFRACUnits = 0
            Else
                mbFracSIUnits = False
                gclsFracTab.sUnits = "psi"
                gclsFracTab.iFRACUnits = 1
            End If

            'This line works and adds units to the design basis case section
            Input(iFNum, mvDummy2)
            If LCase(mvDummy2) = "mpa" Or LCase(mvDummy2) = "kpa" Or LCase(mvDummy2) = "n" Or LCase(mvDummy2) = "n-mm" Or LCase(mvDummy2) = "psi" Or LCase(mvDummy2) = "lbf" Or LCase(mvDummy2) = "lbf-in" Then
                ' When miFracForm is 2, the units are SI and miFrFile is 3, the text is always
                ' written as kPa, whatever token was read.
                If miFracForm = 2 And LCase(gclsFracTab.sUnits) = "mpa" And miFrFile = 3 Then
                    mvDummy2 = sTmpStr & " - kPa"
                Else
                    mvDummy2 = sTmpStr & " - " & mvDummy2
                End If
            End If

            ' The line feed is added even when no unit token matched, and mvDummy2 then holds the
            ' second line that was read.
            mvDummy2 = mvDummy2 + vbLf
        End If
    End Sub

    Private Sub OLDWriteResFracGeo(ByRef iFNum As Short)
        Dim iTempFile As Short
        If miFrFile = 1 Then 'Fracom Input File

            Input(iFNum, mvDummy)
            mvDummy = mvDummy + vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)

            Input(iFNum, mvDummy)
            mvDummy = mvDummy + vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)

            mbFracCgdRead = False

            Dim i, iLen As Integer
            ' Takes the text after the first "=". For "Crack length = 10" the "=" is at 14 of 17
            ' characters, so Right gives " 10", which is trimmed to 10 and halved to 5. With no
            ' "=", i is 0 and the whole line is used.
            i = InStr(1, mvDummy, "=", vbTextCompare)
            iLen = Len(mvDummy)
            ' ReDim drops any earlier lengths, and only index 1 is filled.
            ReDim gclsFracTab.md_cLength(1)
            gclsFracTab.md_cLength(1) = Trim(Right((mvDummy), (iLen - i)))
            gclsFracTab.md_cLength(1) = gclsFracTab.md_cLength(1) / 2

            Input(iFNum, mvDummy)
            i = InStr(1, mvDummy, "=", vbTextCompare)
            iLen = Len(mvDummy)
            ' Left(mvDummy, i) keeps the "=", so the label comparison below has to include it.
            mvParseDummy1 = Trim(Left(mvDummy, i))
            mvParseDummy2 = Trim(Right(mvDummy, iLen - i))
            If LCase(Trim(mvParseDummy1)) = "flaw depth, p =" Then
                mvDummy = mvDummy + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)
            End If

            frmMain.rtfSumReport.AppendText(vbNewLine)

        ElseIf miFrFile = 2 Then 'Fracom CGD Binary File
            mbFracCgdRead = 1
            Input(iFNum, mvDummy)
            Input(iFNum, mvDummy2)

            ' The named file is opened and closed straight away; a missing file makes FileOpen
            ' throw before the name is stored in msRptCgdFile.
            iTempFile = FreeFile()
            FileOpen(iTempFile, mvDummy2, OpenMode.Input)
            FileClose(iTempFile)

            msRptCgdFile = mvDummy2

            mvDummy = mvDummy & mvDummy2 + vbLf + vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)

            Input(iFNum, mvDummy)

            If LCase(Trim(mvDummy)) = "critical flaw sizes" Then
                mvDummy = mvDummy + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy & vbCrLf)
                Input(iFNum, mvDummy)
                mvDummy = mvDummy + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)

                Input(iFNum, mvDummy)  '// dummy line in CGD file

                mvDummy = mvDummy + vbLf + vbLf
                frmMain.rtfSumReport.AppendText(mvDummy)

            End If


        Else
            ' Any other file type reads one line to move past it, but only a line feed goes to the
            ' clipboard.
            Input(iFNum, mvDummy)
            mvDummy = vbLf

            WriteToClipboard(mvDummy)
            mbFracCgdRead = 0
        End If
    End Sub


End Class
