' Writes fatigue crack growth and S-N damage inputs and results to text files, using Visual Basic
' file-number I/O. SaveFtg and SaveSN each get a free file number, open the file for output and
' pass that number to a fixed sequence of section writers, so the call order is the file layout.
' Every writer reads its values from the shared gclsFtgTab object and writes with WriteLine, which
' puts each argument in its own comma-delimited field and quotes strings. Each label writer's
' heading row matches the columns that the paired results writer emits for the same flaw type and
' stress definition.
Option Strict Off
Option Explicit On
Partial Public Class clsFileIOWrite

    ''' <summary>
    ''' Writes the optional case name and one maximum-value line, taking the label from the
    ''' lower-cased units string and the load type. For example, units "PSI" with iLoadTypeFtg 1 and
    ''' fMaxPressureForm 12.34 writes "Maximum Stress = 12.3". Units that match no branch write no
    ''' maximum line. lNode must be a valid index into msCaseName when iStressDefn is 1.
    ''' </summary>
    Private Sub WriteLoadType(ByVal iFNum As Short, ByVal lNode As Integer)

        Dim gclsFtgTabL As clsTabFtg
        ' Only this local reference is cleared to Nothing at the end; the shared gclsFtgTab object
        ' is left as it is.
        gclsFtgTabL = gclsFtgTab

        'A. add load type to file
        If gclsFtgTabL.iStressDefn = 1 Then 'write the name of the node - only true for multiple stress defn. 1
            WriteLine(iFNum, "Case Name = " & gclsFtgTabL.msCaseName(lNode))
        End If
        If gclsFtgTabL.sSpmFileUnits.ToLower = "kpa" Or (gclsFtgTabL.sSpmFileUnits.ToLower = "psi" And gclsFtgTabL.iLoadTypeFtg = 0) Then
            WriteLine(iFNum, "Maximum Pressure = " & System.Math.Round(gclsFtgTabL.fMaxPressureForm, 1).ToString)
        ElseIf gclsFtgTabL.sSpmFileUnits.ToLower = "mpa" Or (gclsFtgTabL.sSpmFileUnits.ToLower = "psi" And gclsFtgTabL.iLoadTypeFtg = 1) Then
            WriteLine(iFNum, "Maximum Stress = " & System.Math.Round(gclsFtgTabL.fMaxPressureForm, 1).ToString)
        ElseIf gclsFtgTabL.sSpmFileUnits.ToLower = "n" Or gclsFtgTabL.sSpmFileUnits.ToLower = "lbf" Then
            WriteLine(iFNum, "Maximum Load = " & System.Math.Round(gclsFtgTabL.fMaxPressureForm, 1).ToString)
        ElseIf gclsFtgTabL.sSpmFileUnits.ToLower = "n-mm" Or gclsFtgTabL.sSpmFileUnits.ToLower = "lbf-in" Then
            WriteLine(iFNum, "Maximum Moment = " & System.Math.Round(gclsFtgTabL.fMaxPressureForm, 1).ToString)
        End If


        'dispose local objects
        gclsFtgTabL = Nothing
    End Sub

    ''' <summary>
    ''' Writes the chart title from the main form's chart header, then a "Result:" line and one
    ''' heading row chosen by flaw type. Any flaw type other than 1 to 3 gets the part axial
    ''' heading.
    ''' </summary>
    Private Sub WriteLblsCgd(ByVal iFNum As Short)

        Dim gclsFtgTabL As clsTabFtg

        'A. add chart title
        WriteLine(iFNum, "Chart Title: ", frmMain.chrtFtgTab.Header.Text)

        'B. add lbls
        WriteLine(iFNum, "Result:")
        gclsFtgTabL = gclsFtgTab
        'options
        If gclsFtgTabL.iFlawType = 1 Then 'part circumferential
            WriteLine(iFNum, "a, 2c, Life (days), cycles, SIF(surface), SIF(deepest)")
        ElseIf gclsFtgTabL.iFlawType = 2 Then 'full circumferential
            ' Section type 1 is the pipe case, as in WriteGeoFtg, where both inner and outer
            ' stress intensity factors apply.
            If gclsFtgTabL.iSectionType = 1 Then
                WriteLine(iFNum, "t, 2a, Life (days), Cycles, SIF(inner), SIF(outer)")
            Else
                WriteLine(iFNum, "t, 2a, Life (days), Cycles, SIF(surface), SIF(N/A)")
            End If
        ElseIf gclsFtgTabL.iFlawType = 3 Then 'full axial
            WriteLine(iFNum, "2a, 2c, Life (days), cycles, SIF(0 degree), SIF(90 degree)")
        Else  'part axial
            WriteLine(iFNum, "t, a, Life (days), cycles, SIF(surface), SIF(N/A)")
        End If

        'dispose local objects
        gclsFtgTabL = Nothing
    End Sub

    ''' <summary>
    ''' Writes one row per growth step, from index 1 to mfCnt - 1. For example, mfCnt 5 gives rows 1
    ''' to 4; an mfCnt of 1 or less writes nothing. CInt rounds rather than truncates a fractional
    ''' count. A flaw type outside 1 to 4 matches no branch, so no row is written for it.
    ''' </summary>
    Private Sub WriteResultsCgd(ByVal iFNum As Short)

        'obtain local objects
        Dim gclsFtgTabL As clsTabFtg
        gclsFtgTabL = gclsFtgTab

        'A. calculate variables
        Dim Cnt As Integer = CInt(gclsFtgTabL.mfCnt - 1)

        'B. add multiple. results
        Dim i As Integer
        For i = 1 To Cnt
            If gclsFtgTabL.iFlawType = 1 Then 'part circumferential
                ' Depth a is written as stored and the length is doubled to 2c. Life is rounded to
                ' 3 decimals; cycles and both stress intensity factors (mfSIFArr rows 1 and 2) are
                ' written unrounded.
                WriteLine(iFNum, System.Math.Round(gclsFtgTabL.md_aDepth(i), 6).ToString, System.Math.Round(2 * gclsFtgTabL.md_cLength(i), 6).ToString, System.Math.Round(gclsFtgTabL.mfLife(i), 3).ToString, gclsFtgTabL.mfCycles(i).ToString, gclsFtgTabL.mfSIFArr(1, i).ToString, gclsFtgTabL.mfSIFArr(2, i).ToString)
            ElseIf gclsFtgTabL.iFlawType = 2 Then 'full circumferential
                ' A full circumferential flaw has no depth column, so the wall thickness fills the
                ' first field, matching the "t" heading.
                WriteLine(iFNum, gclsFtgTabL.fWallThickForm.ToString, System.Math.Round(2 * gclsFtgTabL.md_cLength(i), 6).ToString, System.Math.Round(gclsFtgTabL.mfLife(i), 3).ToString, gclsFtgTabL.mfCycles(i).ToString, gclsFtgTabL.mfSIFArr(1, i).ToString, gclsFtgTabL.mfSIFArr(2, i).ToString)
            ElseIf gclsFtgTabL.iFlawType = 3 Then 'full axial
                ' Both half-dimensions are doubled to give 2a and 2c.
                WriteLine(iFNum, System.Math.Round(2 * gclsFtgTabL.md_aDepth(i), 6).ToString, System.Math.Round(2 * gclsFtgTabL.md_cLength(i), 6).ToString, System.Math.Round(gclsFtgTabL.mfLife(i), 3).ToString, gclsFtgTabL.mfCycles(i).ToString, gclsFtgTabL.mfSIFArr(1, i).ToString, gclsFtgTabL.mfSIFArr(2, i).ToString)
            ElseIf gclsFtgTabL.iFlawType = 4 Then 'part axial
                ' The length is not doubled here, matching the "t, a" heading for part axial
                ' flaws.
                WriteLine(iFNum, gclsFtgTabL.fWallThickForm.ToString, System.Math.Round(gclsFtgTabL.md_cLength(i), 6).ToString, System.Math.Round(gclsFtgTabL.mfLife(i), 3).ToString, gclsFtgTabL.mfCycles(i).ToString, gclsFtgTabL.mfSIFArr(1, i).ToString, gclsFtgTabL.mfSIFArr(2, i).ToString)
            End If
        Next i

        'dispose objects
        gclsFtgTabL = Nothing
    End Sub

    ''' <summary>
    ''' Sections are written in this order and labels must come before results, because the file is
    ''' written sequentially. Each writer reads gclsFtgTab, so it must hold the current analysis
    ''' before this is called.
    ''' </summary>
    Public Sub SaveFtg(ByRef sFName As String)

        Dim iFNum As Short
        iFNum = FreeFile()

        'open file to save
        FileOpen(iFNum, sFName, OpenMode.Output)

        'Write header info for output file
        WriteFtgHeader(iFNum)

        'Write FTG inspection calcs
        WriteFtgInOutFlaw(iFNum)

        'add FTG Units
        WriteFtgUnits(iFNum)

        'add Geo
        WriteGeoFtg(iFNum)

        'Write material information
        WriteMtlFtg(iFNum)

        'Print spm Stress
        WriteSpmFtg(iFNum)

        'Add stress information
        WriteStressFtg(iFNum)

        'add options
        WriteOptsFtg(iFNum)


        'print embedded information
        WriteEmbedFtg(iFNum)

        'Print labels
        WriteLblsFtg(iFNum)

        'Print Results
        WriteResultsFtg(iFNum)

        ' Close output file. 
        FileClose(iFNum)
    End Sub

    ''' <summary>
    ''' Writes the surface-flaw length class, the geometry line and any weld lines. Lengths are
    ''' rounded to 2 decimals in mm and 3 in inches.
    ''' </summary>
    Private Sub WriteGeoFtg(ByVal iFNum As Short)

        Dim gclsFtgTabL As clsTabFtg
        gclsFtgTabL = gclsFtgTab


        'A1. ----geo flaw type
        If gclsFtgTabL.iFlawType = 1 Then
            ' The short/long distinction is written only for flaw type 1; every other type gets
            ' the N/A line.
            If gclsFtgTabL.iFlawLen = 1 Then   'part circumferential.
                WriteLine(iFNum, "Short Surface Flaw")
            Else
                WriteLine(iFNum, "Long Surface Flaw")
            End If
        Else
            WriteLine(iFNum, "Short/Long Surface N/A")
        End If

        'A2. ---- show cylinder or cone intro
        Dim lengthSigDig As Integer
        ' Despite its name, this string holds the geometry text being built, starting with the
        ' unit prefix.
        Dim iSigDig As String
        Dim strLine1 As String
        Dim strLine2 As String

        If gclsFtgTabL.iFTGUnits = 0 Then ' mm
            iSigDig = "Geometry (mm) - "
            lengthSigDig = 2
        Else 'English units
            iSigDig = "Geometry (in) - "
            lengthSigDig = 3
        End If

        'A2. ---- show pipe dimensions
        Dim PDStr As String = ""
        ' PDStr stays empty for non-pipe sections, but it is only written in the pipe branch
        ' below.
        If gclsFtgTabL.iSectionType = 1 Then
            PDStr = "Pipe Diameter = " & gclsFtgTabL.fPipeDForm
        End If
        strLine1 = "Wall Thickness = " & gclsFtgTabL.fWallThickForm
        If gclsFtgTabL.iSectionType = 2 Then
            ' fPlateWidthForm is reused: it is the plate width for section type 2 and otherwise
            ' the cylinder or circumferential length, depending on flaw orientation.
            strLine2 = "Plate Width = " & gclsFtgTabL.fPlateWidthForm
        Else
            If gclsFtgTabL.iFlawOrientation = 1 Then
                strLine2 = "Cylinder Length = " & gclsFtgTabL.fPlateWidthForm
            Else
                strLine2 = "Circumferential Length = " & gclsFtgTabL.fPlateWidthForm
            End If
        End If

        If gclsFtgTabL.iFlawType = 1 Then
            ' For example, in mm with a depth of 2.3456 this appends "Depth a = 2.35"; in inches
            ' it would be "2.346".
            iSigDig = iSigDig & "Depth a = " & System.Math.Round(gclsFtgTabL.f_aDepthForm, lengthSigDig).ToString & ", Length 2c = " & System.Math.Round(gclsFtgTabL.f_cLengthForm, lengthSigDig).ToString
        ElseIf gclsFtgTabL.iFlawType = 2 Then
            iSigDig = iSigDig & "Depth = t, Length 2a = " & System.Math.Round(gclsFtgTabL.f_cLengthForm, lengthSigDig).ToString
        ElseIf gclsFtgTabL.iFlawType = 3 Then
            ' For flaw type 3, f_Geo_L_p_Form is written as the flaw depth p. For flaw type 1 at
            ' location 3, the same field is written further down as the weld width.
            iSigDig = iSigDig & "Width 2a = " & System.Math.Round(gclsFtgTabL.f_aDepthForm, lengthSigDig).ToString & ", Length 2c = " & System.Math.Round(gclsFtgTabL.f_cLengthForm, lengthSigDig).ToString & ", Flaw depth p = " & System.Math.Round(gclsFtgTabL.f_Geo_L_p_Form, lengthSigDig).ToString
        Else
            iSigDig = iSigDig & "Depth = t, Length a = " & System.Math.Round(gclsFtgTabL.f_cLengthForm, lengthSigDig).ToString
        End If

        If gclsFtgTabL.iSectionType = 1 Then  ' pipe
            ' The strings are written as separate comma-delimited fields on one line; the pipe
            ' line has the extra diameter field.
            WriteLine(iFNum, iSigDig, PDStr, strLine1, strLine2)
        Else
            WriteLine(iFNum, iSigDig, strLine1, strLine2)
        End If

        ' A3. ----add partial penetration weld info if it applies
        If gclsFtgTabL.iFlawLocation = 3 And gclsFtgTabL.bWeldPenetration = True Then
            ' The weld lines are written only for flaw location 3, and the throat value uses the
            ' same unit precision as the other lengths.
            WriteLine(iFNum, "Partial Penetration Weld = " & System.Math.Round(gclsFtgTabL.f_twWeldThroatForm, lengthSigDig).ToString)
        ElseIf gclsFtgTabL.iFlawLocation = 3 And gclsFtgTabL.bWeldPenetration = False Then
            WriteLine(iFNum, "Partial Penetration Weld: N/A")
        End If
        'add weld width if applies
        If gclsFtgTabL.iFlawType = 1 And gclsFtgTabL.iFlawLocation = 3 Then 'part circ weld
            WriteLine(iFNum, "Weld Width = " & System.Math.Round(gclsFtgTabL.f_Geo_L_p_Form, lengthSigDig).ToString)
        End If

        'dispose local objects
        gclsFtgTabL = Nothing
    End Sub

    ''' <summary>
    ''' Writes a line only when the embedded flaw turned into a surface flaw. iEmbedSurfIndex points
    ''' at that step in the growth arrays.
    ''' </summary>
    Private Sub WriteEmbedFtg(ByVal iFNum As Short)

        Dim gclsFtgTabL As clsTabFtg
        gclsFtgTabL = gclsFtgTab

        'A. determine if embedded flaw lost constraint and what dimensions it became at that point
        Dim lengthSigDig As Integer
        Dim lengthAxis As String
        If gclsFtgTabL.iFTGUnits = 0 Then ' mm
            lengthAxis = "mm"
            lengthSigDig = 2
        Else 'English units
            lengthAxis = "in"
            lengthSigDig = 3
        End If


        ' Index 0 marks no transition, so nothing is written. For example, index 12 with
        ' mfLife(12) = 730 writes 2 years, and the stored a and c are doubled to 2a and 2c.
        If gclsFtgTabL.iEmbedSurfIndex <> 0 Then 'if == 0 flaw did not lose constraint
            WriteLine(iFNum, "The Embedded flaw became a surface flaw at Time (yrs) = " & System.Math.Round(gclsFtgTabL.mfLife(gclsFtgTabL.iEmbedSurfIndex) / 365, 1).ToString & " yrs , Width, 2a = " & System.Math.Round(2 * gclsFtgTabL.md_aDepth(gclsFtgTabL.iEmbedSurfIndex), lengthSigDig).ToString & " " & lengthAxis & ", Length, 2c = " & System.Math.Round(2 * gclsFtgTabL.md_cLength(gclsFtgTabL.iEmbedSurfIndex), lengthSigDig).ToString & " " & lengthAxis)
        End If

        'dispose local objects
        gclsFtgTabL = Nothing
    End Sub

    ''' <summary>
    ''' Writes the unit caption and a heading row. The row gets a leading Case Name column when
    ''' iStressDefn is 1, matching the rows from WriteResultsFtg.
    ''' </summary>
    Private Sub WriteLblsFtg(ByVal iFNum As Short)

        Dim gclsFtgTabL As clsTabFtg
        gclsFtgTabL = gclsFtgTab

        'A. determine units to write units
        Dim sUnits As String
        If gclsFtgTabL.iFTGUnits = 0 Then ' mm
            sUnits = "(mm)"
        Else 'English units
            sUnits = "(in)"
        End If

        '.B add labels
        WriteLine(iFNum, "Results " & sUnits & ":")
        If gclsFtgTabL.iStressDefn = 1 Then
            If gclsFtgTabL.iFlawType = 1 Then 'part circumferential
                WriteLine(iFNum, "Case Name, af, 2cf, Life (years), Cycles")
            ElseIf gclsFtgTabL.iFlawType = 2 Then 'full circumferential
                WriteLine(iFNum, "Case Name, t, 2af, Life (years), Cycles")
            ElseIf gclsFtgTabL.iFlawType = 3 Then 'full axial
                WriteLine(iFNum, "Case Name, 2af, 2cf, Life (years), Cycles")
            Else  'part axial
                WriteLine(iFNum, "Case Name, t, af, Life (years), Cycles")
            End If
        Else
            If gclsFtgTabL.iFlawType = 1 Then 'part circumferential
                WriteLine(iFNum, "af, 2cf, Life (years), Cycles")
            ElseIf gclsFtgTabL.iFlawType = 2 Then 'full circumferential
                WriteLine(iFNum, "t, 2af, Life (years), Cycles")
            ElseIf gclsFtgTabL.iFlawType = 3 Then 'full axial
                WriteLine(iFNum, "2af, 2cf, Life (years), Cycles")
            Else  'part axial
                WriteLine(iFNum, "t, af, Life (years), Cycles")
            End If
        End If

        'dispose objects
        gclsFtgTabL = Nothing
    End Sub


    ''' <summary>
    ''' Writes the final flaw size, life and cycles for each stress case. With multiple definitions
    ''' the rows run from 1 to the upper bound of msCaseName, so element 0 is never written;
    ''' otherwise only index 1 is written.
    ''' </summary>
    Private Sub WriteResultsFtg(ByVal iFNum As Short)

        Dim gclsFtgTabL As clsTabFtg
        gclsFtgTabL = gclsFtgTab

        Dim i As Integer
        Dim Cnt As Integer
        'dim local objects
        If gclsFtgTabL.iStressDefn = 1 Then
            ' GetUpperBound(0) is the highest index, not the count: an array dimensioned to 3
            ' gives rows 1, 2 and 3.
            Cnt = gclsFtgTabL.msCaseName.GetUpperBound(0)
        Else
            Cnt = 1
        End If

        Dim lengthDigSig As Integer
        If gclsFtgTabL.iFTGUnits = 0 Then ' mm
            lengthDigSig = 2
        Else 'English units
            lengthDigSig = 3
        End If

        'A. add multiple. results
        If gclsFtgTabL.iStressDefn = 1 Then  'multiple stress defn.
            If gclsFtgTabL.iFlawType = 1 Then 'part circumferential
                For i = 1 To Cnt
                    ' Life is stored in days and converted to years, with LifeSigDig choosing the
                    ' decimals from the day value. Cycles are written unrounded.
                    WriteLine(iFNum, gclsFtgTabL.msCaseName(i), System.Math.Round(gclsFtgTabL.mf_aDepthRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            ElseIf gclsFtgTabL.iFlawType = 2 Then  'full circumferential
                For i = 1 To Cnt
                    ' Full circumferential and part axial rows write wall thickness in the depth
                    ' column, matching the "t" headings.
                    WriteLine(iFNum, gclsFtgTabL.msCaseName(i), gclsFtgTabL.fWallThickForm.ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            ElseIf gclsFtgTabL.iFlawType = 3 Then  'full axial
                For i = 1 To Cnt
                    ' Only the depth is doubled for full axial flaws; mf_cLenRes is written as
                    ' stored under the 2cf heading.
                    WriteLine(iFNum, gclsFtgTabL.msCaseName(i), System.Math.Round(2 * gclsFtgTabL.mf_aDepthRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            ElseIf gclsFtgTabL.iFlawType = 4 Then  'part axial
                For i = 1 To Cnt
                    WriteLine(iFNum, gclsFtgTabL.msCaseName(i), gclsFtgTabL.fWallThickForm.ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            End If
        Else  '1 stress defn
            If gclsFtgTabL.iFlawType = 1 Then 'part circumferential
                For i = 1 To Cnt
                    ' This length is rounded to the precision of the unit system.
                    WriteLine(iFNum, System.Math.Round(gclsFtgTabL.mf_aDepthRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            ElseIf gclsFtgTabL.iFlawType = 2 Then 'full circumferential
                For i = 1 To Cnt
                    WriteLine(iFNum, gclsFtgTabL.fWallThickForm.ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            ElseIf gclsFtgTabL.iFlawType = 3 Then 'full axial
                For i = 1 To Cnt
                    WriteLine(iFNum, System.Math.Round(2 * gclsFtgTabL.mf_aDepthRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            ElseIf gclsFtgTabL.iFlawType = 4 Then 'part axial
                For i = 1 To Cnt
                    WriteLine(iFNum, gclsFtgTabL.fWallThickForm.ToString, System.Math.Round(gclsFtgTabL.mf_cLenRes(i), lengthDigSig).ToString, System.Math.Round(gclsFtgTabL.mf_LifeRes(i) / 365, LifeSigDig(gclsFtgTabL.mf_LifeRes(i))).ToString, gclsFtgTabL.mf_CycleRes(i).ToString)
                Next i
            End If
        End If

        'dispose objects
        gclsFtgTabL = Nothing
    End Sub

    ''' <summary>
    ''' Chooses rounding decimals for a life in years. Under one year it keeps 3 decimals so short
    ''' lives stay visible: 200 days gives 0.548. Otherwise it keeps 1: 1000 days gives 2.7.
    ''' </summary>
    Private Function LifeSigDig(ByVal fLifeDays As Double) As Integer
        If fLifeDays / 365 < 1 Then
            Return 3
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Writes the S-N damage file in sequence: header, units, wall thickness, S-N curve, stress
    ''' nodes, transfer functions, options, summary and results. Any exception shows a message box
    ''' and is not rethrown, so the caller is not told that the save failed. The Finally block
    ''' closes the file number on both paths.
    ''' </summary>
    Public Sub SaveSN(ByVal sFName As String)
        Dim iFNum As Short
        Try
            iFNum = FreeFile()
            'open file to save
            FileOpen(iFNum, sFName, OpenMode.Output)
            ' Print header text
            WriteLine(iFNum, frmMain.Text)
            WriteLine(iFNum, "S-N Damage Analysis")

            'Write FTG units save to file
            WriteFtgUnits(iFNum)

            'add wall thickness
            Dim sUnit As String
            ' Only the unit caption depends on the unit system; the thickness below is rounded to
            ' 2 decimals for both.
            If gclsFtgTab.iFTGUnits = 0 Then ' mm
                sUnit = "(mm)"

            Else 'English units
                sUnit = "(in)"
            End If
            WriteLine(iFNum, "Wall Thickness " & sUnit & " = " & System.Math.Round(gclsFtgTab.fWallThickForm, 2).ToString)

            'select SN Curve units
            WriteSNCurve(iFNum)

            ' Write the stress nodes to save to output file
            WriteSpmFtg(iFNum)

            ' The "0.00E+00" format writes scientific notation with two decimals, so 12345 becomes
            ' "1.23E+04".
            Dim M_Str As String = gclsFtgTab.fMembraneFunc.ToString("0.00E+00")
            Dim B_Str As String = gclsFtgTab.fBendingFunc.ToString("0.00E+00")

            Dim fm As String = "Stress Transfer Functions: Membrane = " & M_Str
            fm = fm & ", Bending = " & B_Str
            WriteLine(iFNum, fm)

            'Print Options
            WriteSNOpts(iFNum)

            ' The summary is written before the detailed results, following the section order of
            ' this file.
            WriteSNSummaryData(iFNum)

            ' Print Results
            WriteSNResults(iFNum)

            FileClose(iFNum)

        Catch ex As System.Exception
            ' The exception details are dropped; only a fixed message is shown.
            MessageBox.Show("Error in Saving S-N Damage Tolerance File.", "Error in File Save", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            FileClose(iFNum)
        End Try
    End Sub


End Class
