' Two routines read a saved analysis text file through an already-open file number and check it
' against the current analysis. ChkCGDConditions finds the "case" header and splits it into four
' fields. It compares those fields with gclsFracTab settings, shows a message at the first
' mismatch and returns False. For curved shells it also reads one flag line, then checks the units
' line. GetCGDGeo moves on to the geometry header and copies the geometry values into
' frmGeometryFrac controls. Both advance the same file position line by line, so each starts
' wherever earlier reads stopped.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class clsFileIORead
	Implements System.IDisposable
	
	''' <summary>
	''' bFType is both set through ByRef and returned, so the caller sees the result twice.
	''' </summary>
	Private Function ChkCGDConditions(ByRef bFType As Boolean, ByRef iFNum As Short) As Boolean

        Dim k As Short
        Dim iStrLen, iDashPosition As Integer
        Dim sLine As String
        Dim cArray(3) As Object

        sLine = ""

        FileSystem.Input(iFNum, sLine)

        ' Lines are skipped until one starts with "case" in any letter case; that header line
        ' stays in sLine.
        Do While Not VB.LCase(VB.Left(sLine, 4)) = "case"
            FileSystem.Input(iFNum, sLine)
        Loop

        ' Only text after the first dash is kept; with the dash at position 6, Right takes
        ' everything past it. If there is no dash, InStr gives 0 and the whole line is kept.
        iDashPosition = InStr(1, sLine, "-", CompareMethod.Text)
        iStrLen = Len(sLine)

        sLine = Trim(VB.Right(sLine, iStrLen - iDashPosition))

        k = 0

        ' Three passes peel off the text before each comma, so "Curved Shell, Axial, Surface, Base
        ' Metal" gives cArray(0..2) = "Curved Shell", "Axial", "Surface", with "Base Metal" left
        ' for cArray(3).
        Do
            iDashPosition = InStr(1, sLine, ",", CompareMethod.Text)
            iStrLen = Len(sLine)

            cArray(k) = Trim(VB.Left(sLine, iDashPosition - 1))
            sLine = Trim(VB.Right(sLine, iStrLen - iDashPosition))

            k = k + 1
        Loop Until k > 2

        cArray(3) = sLine 'Last Remaining Field

        ' bFType starts True, and each later check runs only while it is still True, so only the
        ' first mismatch produces a message.
        bFType = True

        'MODELING Type
		If VB.LCase(cArray(0)) = "curved shell" And Not gclsFracTab.iSectionType = 1 Then
            MessageBox.Show("The file chosen originates from a curved shell analysis - adjust the current input parameters, or select a different file.")
            bFType = False
        End If

        ' Section codes are 1 for curved shell and 2 for flat plate. A modeling text other than
        ' these two is not checked.
        If bFType And VB.LCase(cArray(0)) = "flat plate" And Not gclsFracTab.iSectionType = 2 Then
            MessageBox.Show("The file chosen originates from a flat plate analysis - adjust the current input parameters, or select a different file.")
            bFType = False
        End If

        'Orientation
        If bFType And VB.LCase(cArray(0)) = "curved shell" Then
            ' Orientation is compared only for curved shells: 1 is axial and 2 is circumferential.
            If VB.LCase(cArray(1)) = "axial" And Not gclsFracTab.iFlawOrientation = 1 Then
                MessageBox.Show("The file chosen originates from an axial orientation analysis - adjust the current input parameters, or select a different file.")
                bFType = False
            End If

            'Orientation
            If bFType And VB.LCase(cArray(1)) = "circumferential" And Not gclsFracTab.iFlawOrientation = 2 Then
                MessageBox.Show("The file chosen originates from a circumferential orientation analysis - adjust the current input parameters, or select a different file.")
                bFType = False
            End If
        End If

        'Flaw Type
		If bFType And VB.LCase(cArray(2)) = "surface" And Not gclsFracTab.iFlawType = 1 Then
            ' Flaw type codes are 1 surface, 2 through and 3 embedded. The edge flaw (code 4) is
            ' checked only for flat plates, below.
            MessageBox.Show("The file chosen originates from a Surface flaw analysis - adjust the current input parameters, or select a different file.")
            bFType = False
        End If

        'Flaw Type
		If bFType And VB.LCase(cArray(2)) = "through" And Not gclsFracTab.iFlawType = 2 Then
            MessageBox.Show("The file chosen originates from a Through flaw analysis - adjust the current input parameters, or select a different file.")
            bFType = False
        End If

        'Flaw Type
		If bFType And VB.LCase(cArray(2)) = "embedded" And Not gclsFracTab.iFlawType = 3 Then
            MessageBox.Show("The file chosen originates from a Embedded flaw analysis - adjust the current input parameters, or select a different file.")
            bFType = False
        End If

        'Flaw Shape
		If bFType And VB.LCase(cArray(0)) = "flat plate" Then
			If VB.LCase(cArray(2)) = "edge" And Not gclsFracTab.iFlawType = 4 Then
                MessageBox.Show("The file chosen originates from a Edge flaw analysis - adjust the current input parameters, or select a different file.")
                bFType = False
            End If
        End If

        'Flaw Location
		If bFType And Not giFracForm = 2 Then
            ' Location is checked only when giFracForm is not 2: 1 base metal, 2 weld metal, 3
            ' HAZ. Both "haz" and "weld toe/haz" count as HAZ.
            If VB.LCase(cArray(3)) = "base metal" And Not gclsFracTab.iFlawLocation = 1 Then
                MessageBox.Show("The file chosen originates from a base metal analysis - adjust the current input parameters, or select a different file.")
                bFType = False
            End If

            'Flaw Location
			If bFType And VB.LCase(cArray(3)) = "weld metal" And Not gclsFracTab.iFlawLocation = 2 Then
                MessageBox.Show("The file chosen originates from a weld metal analysis - adjust the current input parameters, or select a different file.")
                bFType = False
            End If

            'Flaw Location
			If bFType And (VB.LCase(cArray(3)) = "haz" Or VB.LCase(cArray(3)) = "weld toe/haz") And Not gclsFracTab.iFlawLocation = 3 Then
                MessageBox.Show("The file chosen originates from a HAZ analysis - adjust the current input parameters, or select a different file.")
                bFType = False
            End If
        End If

        'Internal pressure loading case (Surface flaws only)

		If bFType And VB.LCase(cArray(0)) = "curved shell" Then

			' Curved-shell files carry one extra line after the header. For surface flaws it sets
			' iCSINOUT: 1 only for the exact text "inner surface flaw", otherwise 2. For other
			' flaws it sets iCSLoading: 1 only for "internal pressure loading only", otherwise 2.
			FileSystem.Input(iFNum, sLine)

			If VB.LCase(cArray(2)) = "surface" Then
				'To flag whether the flaws ar located on the inner surface of the pipe
                If VB.LCase(Trim(sLine)) = "inner surface flaw" Then
                    gclsFracTab.iCSINOUT = 1
                Else
                    gclsFracTab.iCSINOUT = 2
                End If
            Else
                If VB.LCase(Trim(sLine)) = "internal pressure loading only" Then
                    gclsFracTab.iCSLoading = 1
                Else
                    gclsFracTab.iCSLoading = 2
                End If
            End If
            'To flag whether interal pressure only loading was used
        End If

        If bFType Then
            ' The search starts from the last line read, so the case header or curved-shell flag
            ' line is tested before any new read.
            Do Until VB.LCase(VB.Left(sLine, 5)) = "units"
                FileSystem.Input(iFNum, sLine)
            Loop
        End If

		' iFRACUnits 1 rejects SI or metric files and 0 rejects imperial files. Any other spelling
		' of the units line passes.
		If bFType And (VB.LCase(sLine) = "units = si" Or VB.LCase(sLine) = "units = metric") And gclsFracTab.iFRACUnits = 1 Then

            MessageBox.Show("The file chosen originates from a Metric units analysis - adjust the current input parameters, or select a different file.")
            bFType = False

        ElseIf bFType And VB.LCase(sLine) = "units = imperial" And gclsFracTab.iFRACUnits = 0 Then

            MessageBox.Show("The file chosen originates from an imperial units analysis - adjust the current input parameters, or select a different file.")
            bFType = False

        End If

        ChkCGDConditions = bFType

	End Function

	''' <summary>
	''' bFRead is only ever set False here, so it must be True on entry for a successful read to
	''' return True.
	''' </summary>
	Private Function GetCGDGeo(ByRef iFNum As Short, ByRef bFRead As Boolean) As Boolean

        Dim sLine, sTextBoxLetter As String
		Dim sObj As Object
		Dim sIniPos, sLen As Integer
		Dim singD, singT As Single
		Dim singEP As Single
		Dim singW As Single
		Dim dblFV, dblFR, dblFB As Single
		Dim mycTab As clsTabFrac

		mycTab = gclsFracTab

        sLine = "" 'Blank it out

        FileSystem.Input(iFNum, sLine)

		' Every line before the geometry header is written to sUnits, so sUnits ends up holding
		' the last line read before that header.
		Do While Not VB.LCase(sLine) = "geometry (mm):" And Not VB.LCase(sLine) = "geometry (in):" And Not VB.LCase(sLine) = "geometry (mm) - " And Not VB.LCase(sLine) = "geometry (in) - "
			mycTab.sUnits = sLine
			FileSystem.Input(iFNum, sLine)
		Loop

        FileSystem.Input(iFNum, sLine)

		' A first line after the header that starts with "s" in any case selects the short option;
		' anything else selects long.
		If VB.LCase(VB.Left(sLine, 1)) = "s" Then
			frmGeometryFrac.optFPShort.Checked = True
		Else
			frmGeometryFrac.optFPLong.Checked = True
		End If

        'Skip lines containing data

		If mycTab.iFlawType = 3 Then

            ' For embedded flaws (type 3), three lines are read and the value after "=" on the
            ' third becomes the embed depth. Other flaw types skip two lines.
            FileSystem.Input(iFNum, sLine)
            FileSystem.Input(iFNum, sLine)
            FileSystem.Input(iFNum, sLine)


            'Embeddment depth
            sIniPos = InStr(1, sLine, "=", CompareMethod.Text)
            sLen = Len(sLine)
            sObj = Trim(VB.Right(sLine, sLen - sIniPos))
            frmGeometryFrac.txtEmbedDepthp.Text = CStr(sObj)

        ElseIf mycTab.iFlawType = 1 Then

            FileSystem.Input(iFNum, sLine)
            FileSystem.Input(iFNum, sLine)

        Else

            FileSystem.Input(iFNum, sLine)
            FileSystem.Input(iFNum, sLine)

        End If

        FileSystem.Input(iFNum, sLine)

        sIniPos = InStr(1, sLine, "=", CompareMethod.Text)
        sLen = Len(sLine)

        ' The label keeps text up to and including "=". For example, "Pipe Diameter = 610.0" gives
        ' "Pipe Diameter =", so matching needs that exact spacing.
        sTextBoxLetter = Trim(VB.Left(sLine, sIniPos)) 'This is the letter D or T

		If mycTab.iSectionType = 1 And VB.LCase(sTextBoxLetter) = "pipe diameter =" Then

            ' With Option Strict Off, the trimmed text converts to Single and CStr writes it back
            ' in normalized form, so "610.0" shows as "610".
            singD = Trim(VB.Right(sLine, sLen - sIniPos))
            frmGeometryFrac.txtPipeD.Text = CStr(singD)

			FileSystem.Input(iFNum, sLine)

            sIniPos = InStr(1, sLine, "=", CompareMethod.Text)
            sLen = Len(sLine)

			singT = Trim(VB.Right(sLine, sLen - sIniPos))
			frmGeometryFrac.txtWallThick.Text = CStr(singT)

		ElseIf mycTab.iSectionType = 2 And VB.LCase(sTextBoxLetter) = "pipe diameter =" Then
			' A diameter label in a flat-plate analysis, or a thickness label in a curved-shell
			' analysis, means the file's section type disagrees. Any other label is treated as a
			' read error.
			MessageBox.Show("This fatigue file was created for a CURVED SHELL analysis. Redefine the current analysis or select another file.", "Error in file read", MessageBoxButtons.OK, MessageBoxIcon.Error)
			bFRead = False
		ElseIf mycTab.iSectionType = 1 And VB.LCase(sTextBoxLetter) = "wall thickness =" Then
			MessageBox.Show("This fatigue file was created for a FLAT PLATE analysis. Redefine the current analysis or select another file with pipe diameter information.", "Error in file read", MessageBoxButtons.OK, MessageBoxIcon.Error)
			bFRead = False
		ElseIf mycTab.iSectionType = 2 And VB.LCase(sTextBoxLetter) = "wall thickness =" Then
			singT = Trim(VB.Right(sLine, sLen - sIniPos))
			frmGeometryFrac.txtWallThick.Text = CStr(singT)
		Else
			MessageBox.Show("Error on file read!")
			bFRead = False
		End If

        If bFRead Then

            ' The line after the thickness holds the width, read only if the checks above passed.
            FileSystem.Input(iFNum, sLine)

            sIniPos = InStr(1, sLine, "=", CompareMethod.Text)
            sLen = Len(sLine)

            singW = Trim(VB.Right(sLine, sLen - sIniPos))
            frmGeometryFrac.txtWidth.Text = CStr(singW)

        End If

		'The force, moment, bending moment information follows the geometry information for the Embedded flaws. The file read on this information follows.

		If bFRead Then
			' Only surface flaws at HAZ take an embed depth here, and the layout depends on the
			' program version in frmMain.Text. With parts from GetVersion, 4.11 gives "0", 4.12
			' reads one line, and 5.x reads two lines and uses the second.
			If mycTab.iFlawType = 1 And mycTab.iFlawLocation = 3 Then

                Dim sVerNum As String = frmMain.Text

                GetVersion(dblFV, dblFR, dblFB, sVerNum)

                'Obtain a temporary FAV file version number for version comparison
                'dblFV, dblFR, dblFB are the primary, secondary and tertiary revision numbers.

				If dblFV >= 4 Then
					' 4.12 modified FAV input reading in accord with changes in Embedded Flaw Manual v.4.12
					If dblFR >= 12 Or dblFV > 4 Then
						If dblFV > 4 Then
                            FileSystem.Input(iFNum, sLine)
                        End If
                        FileSystem.Input(iFNum, sLine)

                        sIniPos = InStr(1, sLine, "=", CompareMethod.Text)
						sLen = Len(sLine)

						singEP = Trim(VB.Right(sLine, sLen - sIniPos))
						frmGeometryFrac.txtEmbedDepthp.Text = CStr(singEP)
					Else
						frmGeometryFrac.txtEmbedDepthp.Text = "0"    'The text box for the embed depth is set to 0 for version 4.00 and 4.11
					End If
				Else
					frmGeometryFrac.txtEmbedDepthp.Text = "0"    'The text box for the embed depth is set to 0 for version 4.00 and 4.11
				End If
			ElseIf Not mycTab.iFlawType = 3 Then '** ENGR 1392 CODE REVISION
				frmGeometryFrac.txtEmbedDepthp.Text = "0"
			End If
		End If

		mycTab = Nothing

		GetCGDGeo = bFRead

	End Function
End Class
