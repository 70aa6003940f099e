Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class clsTabReport

    Private Sub OLDWriteMats(ByRef iFNum As Short)

        'old function probably dating back prior to v3.1 or so!

        'writes the materials that are stored in the weldmtl array
        'and the rest of the blank line before weld data
        'Called by WriteMats

        'This subroutine also writes the blank line that gets
        'printed after the steels, and the blank line and the
        'header that gets printed before the welds.  Because
        'these lines got messed up if no welds or flaws existed
        'or if more than one flaw existed, these lines are now
        'printed in OLDWriteLast, which is only called once after
        'all flaws are written
        Dim iCount, iLine As Short
        Dim iIndx, iLength As Integer
        Dim sEms As String
        Dim sTemp As String = ""

        ' File type 3 gets an extra line break before the header.
        If miFrFile <> 3 Then
            sEms = "Material Information" & vbLf
        Else
            sEms = vbNewLine & "Material Information" & vbLf
        End If
        frmMain.rtfSumReport.AppendText(sEms)

        'look for "Flaw Depth, P =" at end of reading material information from FRS file
        'which marks the end of the FRS data file because it's the last bit of data
        'written to the FRS file by the FRACTURE program
        'Can't check iFrFile=2 because that is based on "P =" string in FRS title line,
        'and we want to write materials for ALL flaws, including OK above and below cutoff flaws
        If miFrFile < 3 AndAlso LCase(Trim(mvParseDummy1)) <> "flaw depth, p =" Then
            ' mvDummy still holds the line left by the previous reader; it is printed unless that
            ' line was the "Flaw Depth, P =" end marker.
            mvDummy = mvDummy & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        End If

        'This loop gets the steel material types. At
        'the moment, we assume that there are only 4 steels, but
        'this could easily be changed by adding another dimension
        '(and an input loop) to the weldmtl array...There seems
        'to always be a white space after the BASE fracture toughness
        'stress
        For iCount = 1 To 4
            Input(iFNum, mvDummy)

            'add a linefeed
            mvDummy = mvDummy + vbLf

            'now, we're going to need to separate the equals sign

            iIndx = InStr(1, mvDummy, "=", CompareMethod.Text)

            'get total length of string
            iLength = Len(mvDummy)

            'function Left() gives left most string expressions
            'by characters. InStr() gives index that a specified
            'substring begins at...but what we really need to
            'determine is what variable is on the left side of
            'the equals sign and what value is on the right, in
            'that order

            'so get the left portion of the string....this will be the string variable
            mvParseDummy1 = Trim(Left(mvDummy, iIndx))

            'get string up to equals sign, we will store in our outgoing array
            mvParseDummy2 = Trim(Right(mvDummy, iLength - iIndx))

            'if we've hit the welds, we know that there are no secondary values for
            'the welds, so by bailing out we maintain the correct array size

            'do we need to worry about the "no missing cutoff flaws" case, where only
            'metals were written to an RTF file? Make sure that the Weld Material line is still printed first
            If LCase(Trim(mvParseDummy1)) = "weld material =" Then Exit For

            'if there is a stress-strain file name, print it out
            If LCase(mvDummy) = "stress-strain file: " & vbLf Then
                ' The stress-strain file name sits on the following line of the file and is joined
                ' onto one report line.
                Input(iFNum, mvDummy2)
                mvDummy = "Stress-Strain File: " & mvDummy2 & vbLf
            End If

            'get this line, which is the start of the stress section, and which
            'may not contain a stress file name
            sTemp = mvDummy
            ' Any line containing STRESS ends the loop, including the Stress-Strain File line
            ' rebuilt above, which is printed after a blank line.
            If sTemp.ToUpper.Contains("STRESS") Then
                ' The "Stress =" line is left unprinted in mvDummy, where OLDWriteAppKStresses
                ' checks for it.
                If sTemp.ToUpper.Contains("STRESS =") = True Then Exit For  'For Mpa/Ksi case
                frmMain.rtfSumReport.AppendText(vbNewLine & mvDummy)
                Exit For
            End If

            ' mvDummy always ends in vbLf here because it was added after the read, so the
            ' compared constants carry it too.
            If LCase(mvDummy) <> "stress (mpa): " & vbLf And LCase(mvDummy) <> "stress (psi): " & vbLf Then
                'all this junk because for reasons unknown, VB wouldn't recognize
                'these constants as a string even if the line in the file
                'was exactly the same, so we had to chop off the end number
                'before doing the compare
                frmMain.rtfSumReport.AppendText(mvDummy)

            ElseIf (LCase(mvDummy) = "stress (mpa): " & vbLf Or LCase(mvDummy) = "stress (psi): " & vbLf) And miFrFile = 3 Then
                frmMain.rtfSumReport.AppendText(vbNewLine)

                'put a new line after the stress-strain filename
                For iLine = 1 To 5
                    'for some reason, if we're reading the first of these
                    'stresses don't read in another line...
                    'we do this to get past the line that contains the
                    'string 'Stress(mpa)'
                    frmMain.rtfSumReport.AppendText(mvDummy & vbNewLine)
                    ' The first of the five appends prints the "Stress (...)" header already in
                    ' mvDummy, so five printed lines consume only four new reads.
                    If iLine < 5 Then
                        Input(iFNum, mvDummy)
                    End If
                    mvDummy = mvDummy + vbLf
                Next iLine
                Exit For
            End If

            ' And binds tighter than Or, so the "ultimate" test applies only to the first group
            ' (third pass, form 2, file 2); the other two groups ignore the line text.
            If iCount = 3 And miFracForm = 2 And miFrFile = 2 And LCase(Left(mvDummy, 8)) <> "ultimate" Or (iCount = 4 And miFracForm = 2 And miFrFile = 2) Or (iCount = 3 And miFrFile = 1 And miFracForm = 2) Then 'Non-Fracture Curve flaw or OA or above base material (SOF file)
                ' Setting the counter to 4 makes this the last pass; Next moves it to 5 and the
                ' loop ends, so the remaining material lines stay unread here.
                iCount = 4
                mvDummy = vbLf
                ' This blank line goes to the clipboard, not to the report box.
                WriteToClipboard(mvDummy)
            End If

        Next iCount

        'in SOF files, the user can opt to have a material type of "None" for the flaw but still get a valid "Toughness =_____Ksi" line
        If (miFracForm = 1 Or miFracForm = 3) And miFrFile = 3 Then
            ' Three lines are read: the first is overwritten, the second is the file name, the
            ' third is left in mvDummy for the weld check.
            Input(iFNum, mvDummy)
            Input(iFNum, mvDummy2)
            mvDummy = "Stress-Strain File: " & mvDummy2 & vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
            Input(iFNum, mvDummy)
        ElseIf miFracForm = 0 And miFrFile = 3 Then
            ' Only the part up to and including "=" is kept, for the weld material test further
            ' down.
            Input(iFNum, mvDummy)
            'Extract Names of Materials from mvDummy
            iIndx = InStr(1, mvDummy, "=", CompareMethod.Text)

            'get total length of string
            iLength = Len(mvDummy)

            'function Left() gives left most string expressions
            'by characters. InStr() gives index that a specified
            'substring begins at...but what we really need to
            'determine is what variable is on the left side of
            'the equals sign and what value is on the right, in
            'that order

            'so get the left portion of the string....this will be the string variable
            mvParseDummy1 = Trim(Left(mvDummy, iIndx))
        End If

        'now get the actual weld fraction toughness
        'THIS WAS ADDED SO THAT FOR FLAWS SHOWN
        'ON THE MAIN SCREEN, WE DON'T READ IN THIS LINE
        'IF IT'S BEEN WRITTEN BEFORE WE GET TO PARSING
        'WELD FRACTURE TOUGHNESS DATA IN SUB SumReadWelder

        'broadened check to include the possibility that the ERS file was an
        'old one that put the weld flaw data into the stress Sigma sub-array with the CTOD-
        'related data

        If miFrFile <> 2 Then
            sTemp = mvDummy
            'FOR FRAC FILE REPORT - NEEDS TO IGNORE NEXT LINE
            If sTemp.ToLower.Contains("ctod") = True Then
                ' A CTOD line is stepped over by reading the next one into mvDummy.
                Input(iFNum, mvDummy)

            End If

            ' Stopping on the weld material line skips the blank-line append, so the weld section
            ' follows directly.
            If LCase(Trim(mvParseDummy1)) = "weld material =" Then
                GoTo gcsbAppReadMtl_1
            Else
                ' No blank line is added when the current line starts with "s" in either case.
                If miFracForm <> 1 And miFracForm <> 3 And miFrFile > 1 And LCase(Left(mvDummy, 1)) <> "s" Then
                    mvDummy = vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy)
                End If
            End If

        End If

gcsbAppReadMtl_1:

        sTemp = mvDummy
        If sTemp.ToLower.Contains("weld material =") Then
            Call OLDReadWeldMtl7910(iFNum)
            ' The line feed is only added to mvDummy; it appears only if a later step prints
            ' mvDummy.
            If miFrFile < 3 Then
                '         print a blank line between Weld Fracture Toughness 
                '         and 2 KI bending stresses
                mvDummy = mvDummy & vbLf
            End If
        End If

        'ADDING THE OUTER SURFACE STRESS INTENSITY FACTOR DIVIDED BY THE CRACK LENGTH
        'TO NOT SPECIFIED SOF FLAWS
        If miFracForm = 0 And miFrFile = 1 AndAlso gclsFracTab.iFlawType <> 3 Then
            sTemp = mvDummy
            If Not sTemp.ToUpper.Contains("STRESS") Then
                If miFrFile = 1 Then
                    ' The outer test already requires file type 1, so this prefix is always
                    ' applied.
                    mvDummy = vbLf & mvDummy
                End If
                frmMain.rtfSumReport.AppendText(mvDummy)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Expects mvDummy to already hold the weld material line; the first pass prints it without
    ''' reading, so only three new lines are read in the loop.
    ''' </summary>
    Private Sub OLDReadWeldMtl7910(ByVal iFNum As Short)


        'reads in the material data that is associated with the weld in
        'FRS files of revision 7.91 or greater (prior to 7.91, this data
        'was written for every flaw in the file, but for the weld this
        'repeated data was truly redundant

        Dim iCount As Short
        Dim bNext As Boolean
        Dim iIndx, iLength As Integer
        Dim sTemp As String = ""

        sTemp = mvDummy
        If sTemp.ToLower.Contains("weld material =") = True Then
            'new (>= 7.91) file
            'read this line plus the first four weld fracture toughness values
            'in the stresses sub-array, which are in the order of
            '  Undegraded Sigma Y (psi,MPa)
            '  Degraded Sigma Y (psi,MPa)
            '  Undegraded Ksi
            '  Degraded Ksi
            For iCount = 1 To 4
                If iCount > 1 Then Input(iFNum, mvDummy)
                'print out the first seven or all if processing Fracture Only file
                'formatting changes to RTF file, for this Fortran file
                If iCount = 1 Then
                    If miFrFile = 3 Then
                        mvDummy = vbLf + mvDummy + vbLf
                    Else
                        mvDummy = vbLf + mvDummy + vbLf
                    End If
                Else
                    mvDummy = mvDummy + vbLf
                End If
                frmMain.rtfSumReport.AppendText(mvDummy)
            Next iCount

            bNext = True
            mvDummy = vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        Else
            bNext = False
        End If

        If bNext = True Then
            If miFrFile < 3 Then
                ' One more line is read only for file types 1 and 2; type 3 keeps the padding line
                ' in mvDummy.
                Input(iFNum, mvDummy)
                frmMain.rtfSumReport.AppendText(mvDummy & vbNewLine)
            End If
        End If

        'get weld material in case we need it to print out the FRS data line
        iIndx = InStr(1, mvDummy, "=", CompareMethod.Text)
        ' With no "=" in the line, InStr gives 0, so the left part is empty and the right part is
        ' the whole line. For "Weld Material = X": iIndx 15, left "Weld Material =", right "X".
        iLength = Len(mvDummy)
        mvParseDummy1 = Trim(Left(mvDummy, iIndx))
        mvParseDummy2 = Trim(Right(mvDummy, iLength - iIndx))

    End Sub

    Private Sub OLDWriteAppKCritMtls(ByVal iFNum As Short)
        'get the base material name from the file
        'Write out last materials-related data in FRS file
        Dim iCount As Short
        Dim stemp As String

        'print the start of this section
        stemp = "Material Information" & vbLf
        ' The section header and a blank line go to the clipboard, not the report box.
        Dim dummy As Object = stemp + vbNewLine
        WriteToClipboard(dummy)

        'print the next four lines as all of these data values
        'are included for the input file for every flaw that
        'has been selected
        'I know this is crude and simple but its fast and easy
        For iCount = 1 To 4
            ' The fourth line gets no line feed, so the next appended text continues on the same
            ' report line.
            Input(iFNum, mvDummy)
            'again, some formatting foo to match the look of 
            'the original RTF file written by the Fortran program
            If iCount < 4 Then
                mvDummy = mvDummy + vbLf
            Else
                mvDummy = mvDummy
            End If
            frmMain.rtfSumReport.AppendText(mvDummy)
        Next iCount

    End Sub

    Private Sub OLDWriteAppKStresses(ByVal iFNum As Short)
        'print the stresses out of the data file.
        Dim bother As Boolean
        Dim iCount As Short
        Dim iIndx, iLength As Integer
        Dim sTemp As String

        'initialize
        sTemp = ""
        bother = False

        sTemp = mvDummy
        If Not sTemp.ToUpper.Contains("STRESS") Then
            mvDummy = vbLf
            frmMain.rtfSumReport.AppendText(mvDummy)
        End If

        If LCase(mvParseDummy1) <> "stress (mpa): " And LCase(mvParseDummy1) <> "stress (psi): " And Not sTemp.ToUpper.Contains("STRESS =") Then
            'so we don't have a stress flaw

            'there is so much variability here that
            'if we have not been able to detect the
            'requisite phrasing in the changeset,
            'scan the data file for one of these three lines

            For iCount = 1 To 7
                ' The seventh pass reads nothing and reparses the line from pass six; because it
                ' fails both iCount tests, nothing is printed twice.
                If iCount <= 6 Then Input(iFNum, mvDummy)

                iIndx = InStr(1, mvDummy, "=", CompareMethod.Text)
                iLength = Len(mvDummy)

                mvParseDummy1 = Trim(Left(mvDummy, iIndx))
                mvParseDummy2 = Trim(Right(mvDummy, iLength - iIndx))
                'all this junk because for reasons unknown, VB wouldn't recognize
                'these constants as a string even if the line in the file
                'was exactly the same, so we had to chop off the end number
                'before doing the compare
                If (LCase(mvParseDummy1) = "secondary bending stress =" Or LCase(mvParseDummy1) = "secondary bending stress =") And iCount <= 6 Or (LCase(mvParseDummy1) = "secondary bending (mpa) =" Or LCase(mvParseDummy1) = "secondary bending (psi) =") And iCount <= 6 Then
                    'so we've found the start of the secondary stresses
                    iCount = 6
                    'now print that little bugger out
                    mvDummy = mvDummy + vbLf
                    frmMain.rtfSumReport.AppendText(mvDummy)
                End If

                'now if we get to here, we just add a newline and eject
                'with the hope that things are going to get better in the next
                If iCount <= 5 Then
                    ' Lines come from Input without a trailing line feed, so these compares need
                    ' none.
                    If LCase(mvDummy) = "stress (mpa): " Or LCase(mvDummy) = "stress (psi): " Then
                        mvDummy = vbLf + mvDummy + vbLf
                    Else
                        mvDummy = mvDummy + vbLf
                    End If
                    frmMain.rtfSumReport.AppendText(mvDummy)
                End If
            Next iCount
        Else
            ' No trailing line feed is added; the next output continues on this line.
            mvDummy = vbLf & "Stress File: " & mvParseDummy2
            frmMain.rtfSumReport.AppendText(mvDummy)

            ' Records that a stress file name was printed instead of the stress lines.
            mbStressFile = True

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Reads two option lines; only the first is set off by a blank line before it.
    ''' </summary>
    Private Sub OLDWriteAppKOpts(ByVal iFNum As Short)
        Input(iFNum, mvDummy)
        mvDummy = vbLf + mvDummy + vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)

        Input(iFNum, mvDummy)
        mvDummy = mvDummy + vbLf
        frmMain.rtfSumReport.AppendText(mvDummy)

    End Sub

End Class
