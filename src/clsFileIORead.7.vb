' Loads two kinds of saved input into shared program objects. Fatigue crack-growth files are read
' through the VB file-number routines into the fracture table object. Probabilistic input files
' are comma-separated; they are read through a StreamReader into a clsProbDefData object, and the
' same values are pushed onto the probabilistic form's controls. GetCGDLoad scans "name = value"
' fields for the maximum load and then skips past the "result:" line, leaving the file where
' GetCGDVals reads its header field and the four-column data table. ReadProbInputs opens the file
' and calls its section readers in a fixed order, because each one consumes lines from the shared
' reader m_frRead.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Chart

Partial Public Class clsFileIORead
    Implements IDisposable

    ' for probabilistic file reading

#Region "Read Fatigue Analysis data files"

    ' the code below reads data for the fatigue microcrack analysis

    Private Function GetCGDLoad(ByRef iFNum As Short, ByRef bFRead As Boolean, ByRef fMaxP As Single) As Boolean


        'Variables declarations and intializations
        Dim sTemp As String = ""
        Dim intEqPosition As Integer
        Dim intStringLength As Integer
        ' sPrm starts empty so the loop test matches no label on entry, and at least one field is
        ' always read.
        Dim sPrm As Object = vbNullString
        Dim sPrmVal As Object = vbNullString
        Dim clsFrac As clsTabFrac
        ' The maximum-pressure field and the crack-growth arrays are read and written through
        ' clsFrac, which refers to gclsFracTab.
        clsFrac = gclsFracTab

        ' Section type 1 is flat stock and accepts any of five load labels; every other section
        ' type takes the curved branch, which accepts only the two stress labels.
        If clsFrac.iSectionType = 1 Then 'flat stock

            'Checks to see if file has more data or value of ng18 or allowable stress is on the file
            Do While Not ((LCase(Trim(sPrm)) = "maximum pressure =")) And Not ((LCase(Trim(sPrm)) = "maximum stress =")) And _
                     Not ((LCase(Trim(sPrm)) = "maximum load =")) And Not ((LCase(Trim(sPrm)) = "maximum moment =")) And Not _
                     ((LCase(Trim(sPrm)) = "maximum pressure (ng18) or stress ="))

                ' Input reads one delimited field at a time, so a line holding a comma would
                ' arrive as two fields.
                Input(iFNum, sTemp) 'get data from file
                ' This test is exact and case-sensitive; the test after the loop compares the
                ' lower-cased text with "chart title: " to tell a chart-title stop from a label
                ' match.
                If sTemp = "Chart Title: " Then 'if the chart title is reached go to end
                    Exit Do
                End If

                ' Example: "Maximum stress = 35000" has its "=" at position 16 and length 22. So
                ' sPrm becomes "Maximum stress =", keeping the "=" that the loop labels include,
                ' and Right takes the last 6 characters, trimmed to "35000". A field with no "="
                ' gives an empty sPrm and the whole field as the value.
                intEqPosition = InStr(1, sTemp, "=", vbTextCompare) 'finds position of equal sign
                intStringLength = Len(sTemp) 'finds length of string

                sPrm = Trim(Left(sTemp, intEqPosition)) 'get field name, Trim removes leading and traling spaces
                sPrmVal = Trim(Right(sTemp, intStringLength - intEqPosition)) 'get field value
            Loop

            ' fMaxP is set only when the loop stopped on a matching label. With Option Strict Off
            ' the value is converted implicitly, so a non-numeric value raises a conversion error
            ' here.
            If LCase(sTemp) <> "chart title: " Then

                fMaxP = sPrmVal
            End If

        Else 'curve plate

            ' The curved branch resets the form's maximum pressure to 0 and never assigns fMaxP.
            clsFrac.fMaxPressureForm = 0

            Do While Not ((LCase(Trim(sPrm)) = "maximum stress =")) And _
                Not ((LCase(Trim(sPrm)) = "maximum pressure (ng18) or stress ="))

                Input(iFNum, sTemp) 'get data from file

                If sTemp = "Chart Title: " Then 'if the chart title is reached go to end
                    Exit Do
                End If

                intEqPosition = InStr(1, sTemp, "=", vbTextCompare) 'finds position of equal sign
                intStringLength = Len(sTemp) 'finds length of string

                sPrm = Trim(Left(sTemp, intEqPosition)) 'get field name, Trim removes leading and traling spaces
                sPrmVal = Trim(Right(sTemp, intStringLength - intEqPosition)) 'get field value

                'Returned an error because the file read a curved file
                If LCase(sPrm) = "maximum pressure =" Then
                    ' The flag is cleared but the loop keeps reading until a stress label or the
                    ' chart title is reached, and the later skip to "result:" is then not run.
                    MessageBox.Show("Error in file load. Curved shell file used.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bFRead = False
                End If
            Loop

        End If

        ' The skip is case-insensitive and stops just after the "result:" field, which must appear
        ' later in the file.
        If (bFRead) Then
            'Checks that the file reached the end of the parameters
            Do While LCase(sTemp) <> "result:"
                Input(iFNum, sTemp)
            Loop
        End If

        clsFrac = Nothing
        ' The same flag is also returned through the ByRef argument, so callers can test either
        ' one.
        GetCGDLoad = bFRead

    End Function


    ''' <summary>
    ''' Reads rows of four numbers (depth, length, life, cycles) into the clsFrac arrays, with a
    ''' zero row at index 0. Any non-numeric field stops the read with a warning and returns False,
    ''' leaving the arrays unchanged.
    ''' </summary>
    Private Function GetCGDVals(ByRef iFNum As Short, ByRef bFRead As Boolean) As Boolean
        'read data from opened fatigue microcrack data file
        Dim intCount As Integer
        Dim vTempName As Object = vbNullString
        Dim aDepth As ArrayList
        Dim cLen As ArrayList
        Dim aCrkGrow As ArrayList
        Dim nCycleData As ArrayList
        Dim clsFrac As clsTabFrac
        Dim bOldFileType As Boolean
        Dim i As Integer

        aDepth = New ArrayList
        cLen = New ArrayList
        nCycleData = New ArrayList
        aCrkGrow = New ArrayList
        clsFrac = gclsFracTab

        'Initial array entries are zeroed
        aDepth.Add(0)
        cLen.Add(0)
        nCycleData.Add(0)
        aCrkGrow.Add(0)

        'Reads in part of file for header data
        'This reads lines until the word "cycles" is reach which would then know that is the last line of the header
        Input(iFNum, vTempName)
        ' A first field ending in "cycles" marks the newer layout. Any other text means the older
        ' layout, whose rows carry two extra fields that are skipped at the end of each pass.
        If LCase(VB.Right(vTempName, 6)) = "cycles" Then
            bOldFileType = False
        Else
            bOldFileType = True
        End If

        ' Each pass reads one whole row; end of file is tested only before a row begins. intCount
        ' therefore equals the number of complete rows whenever bFRead stays True.
        Do While bFRead AndAlso Not EOF(iFNum)

            intCount = intCount + 1
            Input(iFNum, vTempName)
            If IsNumeric(vTempName) Then
                aDepth.Add(CSng(vTempName))
            Else
                bFRead = False
                MessageBox.Show("Please check your file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If bFRead Then
                Input(iFNum, vTempName)
                If IsNumeric(vTempName) Then
                    cLen.Add(CSng(vTempName))
                Else
                    bFRead = False
                    MessageBox.Show("Please check your file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            If bFRead Then
                Input(iFNum, vTempName)
                ' The third column is the life in days, the fourth the cycles.
                If IsNumeric(vTempName) Then
                    aCrkGrow.Add(CSng(vTempName))
                Else
                    bFRead = False
                    MessageBox.Show("Please check your file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            If bFRead Then
                Input(iFNum, vTempName)
                If IsNumeric(vTempName) Then
                    nCycleData.Add(CSng(vTempName))
                Else
                    bFRead = False
                    MessageBox.Show("Please check your file.", "File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            'reads in the last two parts of the header data
            If bOldFileType Then Input(iFNum, vTempName)
            ' Both skips run only for the older layout, one Input per extra field.
            If bOldFileType Then Input(iFNum, vTempName)

        Loop

        If bFRead Then

            ' For older file loads (longer than full depth is not saved)
            ' need to divide by two
            If clsFrac.iFlawType = 1 Or clsFrac.iFlawType = 2 Then
                For i = 1 To intCount
                    cLen(i) = cLen(i) / 2
                Next
            ElseIf clsFrac.iFlawType = 3 Then
                For i = 1 To intCount
                    aDepth(i) = aDepth(i) / 2
                    cLen(i) = cLen(i) / 2
                Next
            End If

            ' ReDim to intCount gives indexes 0..intCount, which is intCount+1 elements, the same
            ' as each list's Count. Any earlier contents of these arrays are discarded.
            ReDim clsFrac.mf_aDepthFrac(intCount)
            ReDim clsFrac.mf_cLenFrac(intCount)
            ReDim clsFrac.mfLifeFrac(intCount)
            ReDim clsFrac.mfNCycleFrac(intCount)

            For i = 0 To aDepth.Count - 1
                clsFrac.mf_aDepthFrac(i) = CSng(aDepth(i))
                clsFrac.mf_cLenFrac(i) = CSng(cLen(i))
                clsFrac.mfLifeFrac(i) = CSng(aCrkGrow(i))
                clsFrac.mfNCycleFrac(i) = CSng(nCycleData(i))
            Next
        End If

        clsFrac = Nothing
        GetCGDVals = bFRead

    End Function

#End Region

#Region "Read Probabilistic file"

    ''' <summary>
    ''' Any exception from any section reader is caught here and reported in one message. clsData
    ''' and the form may then hold a mix of new and earlier values. Finally always closes the reader
    ''' and stream held in the class fields.
    ''' </summary>
    Sub ReadProbInputs(ByVal sFile As String, ByRef clsData As clsProbDefData)
        Dim ex As Exception
        Try
            m_fsInput = New FileStream(sFile, FileMode.Open, FileAccess.Read)
            m_frRead = New StreamReader(m_fsInput)

            Dim strHeader As String
            ' The first two lines are header lines and are discarded; the definition line follows.
            strHeader = m_frRead.ReadLine

            strHeader = m_frRead.ReadLine

            Call ReadProbInputDefn(clsData)

            Call ReadProbInputGeo(clsData)

            Call ReadProbInputLd(clsData)

            Call ReadProbInputMtl(clsData)

            Call ReadProbInputTol(clsData)

        Catch ex
            MessageBox.Show("Error in Probabilistic File Load.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If m_frRead IsNot Nothing Then m_frRead.Close()
            If m_fsInput IsNot Nothing Then m_fsInput.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the single definition line of at least ten comma-separated fields. A missing field
    ''' raises an index error, which is caught by ReadProbInputs.
    ''' </summary>
    Private Sub ReadProbInputDefn(ByRef clsData As clsProbDefData)

        Dim strFileLn As String
        Dim arrStrData() As String

        ' Read general info about the analysis
        strFileLn = m_frRead.ReadLine
        arrStrData = strFileLn.Split(CChar(","))

        With clsData

            ' The first two fields are quoted, and Substring drops the first and last character:
            ' "Run1" in quotes has length 6 and yields Substring(1, 4) = Run1. A field shorter
            ' than two characters throws.
            .sFileOutPath = arrStrData(0).Substring(1, arrStrData(0).Length - 2)
            .sAnalysisName = arrStrData(1).Substring(1, arrStrData(1).Length - 2)

            ' set the value of the item in the drop-down
            If IsNumeric(arrStrData(2)) Then
                ' Each numeric field overwrites the stored value; a non-numeric field keeps
                ' whatever clsData already held.
                .iAnalysisType = CInt(arrStrData(2))
            End If

            ' Only the values 0, 1 and 2 select a radio button; any other value leaves the radio
            ' buttons unchanged.
            If .iAnalysisType = 0 Then
                frmProbabilistic.radFtg.Checked = True
            ElseIf (.iAnalysisType = 1) Then
                frmProbabilistic.radFrac.Checked = True
            ElseIf (.iAnalysisType = 2) Then
                frmProbabilistic.radFtgFrac.Checked = True
            End If

            ' Read Analysis File Info
            If IsNumeric(arrStrData(3)) Then
                .iUnits = CInt(arrStrData(3))
            End If
            ' The combo index is set even when the field was not numeric, using the stored value;
            ' an index outside the list throws.
            frmProbabilistic.cboUnits.SelectedIndex = .iUnits
            If IsNumeric(arrStrData(4)) Then
                .iSectionType = CInt(arrStrData(4))
            End If
            ' Section types are stored 1-based and shown 0-based: 1 selects index 0 (flat), 2
            ' selects index 1 (curved).
            frmProbabilistic.cboSection.SelectedIndex = .iSectionType - 1 ' istype 1 flat, type 2 curved
            If IsNumeric(arrStrData(5)) Then
                ' Option Strict Off lets the string field be assigned with an implicit conversion.
                .iFlawOrientation = arrStrData(5)
            End If
            If IsNumeric(arrStrData(6)) Then
                .iFlawType = arrStrData(6)
            End If
            ' A disabled list is left untouched, but clsData still receives the value read from
            ' the file.
            If frmProbabilistic.cboOrient.Enabled Then
                ' Use the drop-down lists = these are enabled
                frmProbabilistic.cboOrient.SelectedIndex = .iFlawOrientation - 1
            End If
            If frmProbabilistic.cboFlawType.Enabled Then
                frmProbabilistic.cboFlawType.SelectedIndex = .iFlawType - 1
            End If
            If IsNumeric(arrStrData(7)) Then
                .iFlawLocation = arrStrData(7)
            End If
            If frmProbabilistic.cboLocation.Enabled Then
                frmProbabilistic.cboLocation.SelectedIndex = .iFlawLocation - 1
            End If

            ' Both flags start at 0, so a non-numeric field counts as "no", the same as 2.
            Dim iYesNo As Short ' 1 = yes ; 2 = no
            Dim iYesNoBend As Short ' 1 = yes ; 2 = no

            If IsNumeric(arrStrData(8)) Then
                iYesNo = CInt(arrStrData(8))
            End If
            If iYesNo = 1 Then
                .bParallel = True
            Else
                .bParallel = False
            End If

            If (frmProbabilistic.cboFracWeldOrient.Enabled) Then
                If (.bParallel) Then
                    ' Index 0 stands for parallel and index 1 for anything else.
                    frmProbabilistic.cboFracWeldOrient.SelectedIndex = 0
                Else
                    frmProbabilistic.cboFracWeldOrient.SelectedIndex = 1
                End If
            End If

            If IsNumeric(arrStrData(9)) Then
                iYesNoBend = CInt(arrStrData(9))
            End If
            ' Same pattern as the parallel flag: only the value 1 sets the flag, and the combo is
            ' set only when it is enabled.
            If iYesNoBend = 1 Then
                .bBendRest = True
            Else
                .bBendRest = False
            End If

            If (frmProbabilistic.cboFracBendRest.Enabled) Then
                If (.bBendRest) Then
                    frmProbabilistic.cboFracBendRest.SelectedIndex = 0
                Else
                    frmProbabilistic.cboFracBendRest.SelectedIndex = 1
                End If
            End If


        End With

    End Sub

    ''' <summary>
    ''' Skips lines until the geometry marker, then reads one line of five plate values followed by
    ''' seven parameter lines in fixed order. No markers are checked between those lines, so they
    ''' must appear exactly in that order.
    ''' </summary>
    Private Sub ReadProbInputGeo(ByRef clsData As clsProbDefData)

        Dim strFileLn As String
        Dim arrStrData() As String

        Dim sTmp As String = ""
        Dim iYesNo As Short = -1

        While sTmp <> "GEOMETRY"
            strFileLn = m_frRead.ReadLine
            sTmp = strFileLn.ToUpper
            ' For lines of nine or more characters, characters 2 to 9 are compared, so a quoted
            ' "Geometry" (length 10) matches. A shorter line is compared whole. If no marker
            ' exists, ReadLine returns Nothing at end of file and ToUpper throws, which is caught
            ' by ReadProbInputs.
            If sTmp.Length >= 9 Then
                sTmp = sTmp.Substring(1, 8)
            End If
        End While

        ' The first geometry line holds diameter, thickness, width, a partial-penetration flag and
        ' weld throat, in that order.
        strFileLn = m_frRead.ReadLine
        arrStrData = strFileLn.Split(CChar(","))

        With clsData

            If IsNumeric(arrStrData(0)) Then
                .fPODia = CSng(arrStrData(0))
            End If
            frmProbabilistic.txtPipeD.Text = .fPODia.ToString

            If IsNumeric(arrStrData(1)) Then
                .fPThickness = CSng(arrStrData(1))
            End If
            frmProbabilistic.txtWallThickt.Text = .fPThickness.ToString

            If IsNumeric(arrStrData(2)) Then
                .fPWidth = CSng(arrStrData(2))
            End If
            frmProbabilistic.txtPlateW_CylLen.Text = .fPWidth.ToString

            If IsNumeric(arrStrData(3)) Then
                iYesNo = CInt(arrStrData(3))
            End If
            ' iYesNo starts at -1, so only an explicit 1 checks the box; every other value, or a
            ' non-numeric field, clears it.
            If (iYesNo = 1) Then
                frmProbabilistic.chkPartPenetrate.Checked = True
            Else
                frmProbabilistic.chkPartPenetrate.Checked = False
            End If

            If IsNumeric(arrStrData(4)) Then
                .fWeldThroat = CSng(arrStrData(4))
            End If
            frmProbabilistic.txtTWPartial.Text = CStr(.fWeldThroat)

            ' next line - parameter for depth
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamDepth_a = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeDepth_a = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .fDeptha = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMeanDeptha = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDevDeptha = CSng(arrStrData(4))
            End If

            ' next line - parameter for length
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamLength_c = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeLength_c = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .fLengthc = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMeanLengthc = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDevLengthc = CSng(arrStrData(4))
            End If

            ' next line - parameter for embeded flaw
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamEmbed_p = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeEmbed_p = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .fEmbedp = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMeanEmbedp = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDevEmbedp = CSng(arrStrData(4))
            End If

            ' next line - parameter for weld
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamWeldW_L = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeWeldW_L = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .fWeldWL = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMeanWeldWL = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDevWeldWL = CSng(arrStrData(4))
            End If

            ' next line - parameter for scf_ktm
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamSCF_ktm = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeSCF_ktm = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .f_ktm = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMean_ktm = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDev_ktm = CSng(arrStrData(4))
            End If

            ' next line - parameter for scf_ktb
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamSCF_ktb = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeSCF_ktb = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .f_ktb = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMean_ktb = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDev_ktb = CSng(arrStrData(4))
            End If

            ' next line - parameter for scf_km
            strFileLn = m_frRead.ReadLine
            arrStrData = strFileLn.Split(CChar(","))
            If IsNumeric(arrStrData(0)) Then
                .iParamSCF_km = CInt(arrStrData(0))
            End If
            If IsNumeric(arrStrData(1)) Then
                .itypeSCF_km = CInt(arrStrData(1))
            End If
            If IsNumeric(arrStrData(2)) Then
                .f_km = CSng(arrStrData(2))
            End If
            If IsNumeric(arrStrData(3)) Then
                .fMean_km = CSng(arrStrData(3))
            End If
            If IsNumeric(arrStrData(4)) Then
                .fStdDev_km = CSng(arrStrData(4))
            End If

        End With

    End Sub

#End Region

End Class
