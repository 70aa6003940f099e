' Reads saved rainflow and stress data back into the shared gclsRainTab, gclsFtgTab and
' gclsFracTab objects and updates the open forms to match. OLDReadRgmFile walks a binary file
' field by field, using GetRGMUnits for the unit text in the bRGMFile layout and passing values to
' CheckQYE and SetoldLoadType. CheckQYE compares pipe values from the file with those already in
' gclsRainTab and lets the user choose which to keep. ReadStressFile fills per-node stress arrays
' from a text file. FillDemoArrays, CkFile and CkBytes keep a table of eight demo files, find
' which one is being loaded and check it against four stored counts.
Option Strict Off
Option Explicit On

Imports C1.Win.C1Chart

Partial Public Class clsFileIORead
    Implements IDisposable
    ''' <summary>
    ''' Fills slots 1 to 8 of both tables; slot 0 is never set, so CkFile and CkBytes only work with
    ''' indexes 1 to 8.
    ''' </summary>
    Private Sub FillDemoArrays()

        msDemoFiles(1) = "Example_Pressure(kPa).csv"
        msDemoFiles(2) = "Example_Pressure(psi).csv"
        msDemoFiles(3) = "Example_Stress(MPa).csv"
        msDemoFiles(4) = "Example_Stress(psi).csv"
        msDemoFiles(5) = "Example_Moment(N-mm).csv"
        msDemoFiles(6) = "Example_Moment(lbf-in).csv"
        msDemoFiles(7) = "Example_Force(N).csv"
        msDemoFiles(8) = "Example_Force(lbf).csv"

        ' Each row i holds four counts for msDemoFiles(i); CkBytes compares columns 1 to 4 against
        ' its four arguments in that order.
        mlByteCount(1, 1) = 182611
        mlByteCount(1, 2) = 8873743
        mlByteCount(1, 3) = 2955403
        mlByteCount(1, 4) = 5913974

        mlByteCount(2, 1) = 145983
        mlByteCount(2, 2) = 7037967
        mlByteCount(2, 3) = 2345064
        mlByteCount(2, 4) = 4691220

        mlByteCount(3, 1) = 178092
        mlByteCount(3, 2) = 8582536
        mlByteCount(3, 3) = 2858660
        mlByteCount(3, 4) = 5727369

        mlByteCount(4, 1) = 155958
        mlByteCount(4, 2) = 7575293
        mlByteCount(4, 3) = 2522410
        mlByteCount(4, 4) = 5049121

        mlByteCount(5, 1) = 95183
        mlByteCount(5, 2) = 4620666
        mlByteCount(5, 3) = 1540603
        mlByteCount(5, 4) = 3080316

        mlByteCount(6, 1) = 88373
        mlByteCount(6, 2) = 4278850
        mlByteCount(6, 3) = 1426529
        mlByteCount(6, 4) = 2852827

        mlByteCount(7, 1) = 209641
        mlByteCount(7, 2) = 10166264
        mlByteCount(7, 3) = 3388081
        mlByteCount(7, 4) = 6776030

        mlByteCount(8, 1) = 203431
        mlByteCount(8, 2) = 9895514
        mlByteCount(8, 3) = 3297469
        mlByteCount(8, 4) = 6595327

    End Sub
    ''' <summary>
    ''' Sets miDemoFile to the index of the demo file whose name matches sFile, or to -1 when none
    ''' matches.
    ''' </summary>
    Private Sub CkFile(ByVal sFile As String)
        Dim i As Short
        miDemoFile = -1    'Demo or normal file is being input
        ' Keeps only the text after the last backslash, so "dir\Example_Force(N).csv" becomes
        ' "Example_Force(N).csv", which matches slot 7. A name with no backslash is kept whole
        ' because InStrRev returns 0.
        Dim lLenString As Integer = Len(sFile)
        Dim lPoint As Integer = InStrRev(sFile, "\")
        Dim sFileName As String = Right(sFile, lLenString - lPoint)
        For i = 1 To 8
            ' The comparison is case-sensitive, and only surrounding spaces are removed.
            If Trim(sFileName) = msDemoFiles(i) Then
                miDemoFile = i
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns True only when all four values equal the row for miDemoFile. It must be called after
    ''' CkFile has set miDemoFile to a value from 1 to 8.
    ''' </summary>
    Private Function CkBytes(ByVal lByteCount As Integer, ByVal lCkSum As Integer, ByVal lCkSum13 As Integer, ByVal lCkSum23 As Integer) As Boolean
        CkBytes = True
        If lByteCount <> mlByteCount(miDemoFile, 1) _
            Or lCkSum <> mlByteCount(miDemoFile, 2) _
            Or lCkSum13 <> mlByteCount(miDemoFile, 3) _
            Or lCkSum23 <> mlByteCount(miDemoFile, 4) Then
            CkBytes = False
        End If
    End Function

    ''' <summary>
    ''' Reads fields in a fixed order that must match the writer exactly, because each FileGet
    ''' continues from wherever the last read stopped. Its layout depends on gclsRainTab.bRGMFile:
    ''' with it set, the file carries a mean and maximum range, raw unit text, range arrays and a
    ''' trailing dQYieldCycle. Without it, the file carries length-prefixed units, a base time step,
    ''' lRainPMax and a pipe-value block.
    ''' </summary>
    Public Sub OLDReadRgmFile(ByVal sFName As String, ByVal iOldLoadType As Short, Optional ByRef iLoadType As Short = 0, Optional ByRef lOpenRangeCount As Integer = 0, Optional ByRef bReadFile As Boolean = False)
        Dim i As Short
        Dim iNumFiles As Short
        Dim lFreeFile As Short    'Next file number available for use by the FileOpen function
        Dim lDescLength As Byte
        Dim lRGMCount As Integer
        Dim lRGMTCount As Integer
        Dim fQYCFlag As Single
        Dim fQYCThick As Single
        Dim fQYCDiam As Single
        Dim fQYCys As Single
        Dim bQYType As Short
        Dim lTempByteCount As Integer

        lFreeFile = FreeFile()
        FileOpen(lFreeFile, sFName, OpenMode.Binary, OpenAccess.Read, OpenShare.Default)
        Try
            With gclsRainTab
                FileGet(lFreeFile, .fMaxP)
                ' Only the bRGMFile layout stores a mean value, and it sets both fMeanPressure and
                ' fMeanLoad.
                If .bRGMFile Then
                    FileGet(lFreeFile, .fMeanPressure)
                    .fMeanLoad = .fMeanPressure
                End If
                If .bRGMFile Then
                    FileGet(lFreeFile, .fMaxrange)
                    ' GetRGMUnits returns the position just after the unit text, and that position
                    ' is passed to FileGet. The time value is therefore read from there no matter
                    ' how many characters GetRGMUnits consumed.
                    Call GetRGMUnits(lFreeFile, lTempByteCount)
                    FileGet(lFreeFile, .fOldTime, lTempByteCount)
                    .fTotalTime = .fOldTime
                Else
                    ' Strings in this format are stored as a one-byte length followed by that many
                    ' characters, so each one is limited to 255 characters.
                    FileGet(lFreeFile, lDescLength)
                    .sOldUnits = InputString(lFreeFile, lDescLength)
                    .sRainUnits = .sOldUnits
                    FileGet(lFreeFile, .fOldTime)
                    .fTotalTime = .fOldTime
                    .fNewTime = .fOldTime
                End If
                FileGet(lFreeFile, lDescLength)
                .sDescription = InputString(lFreeFile, lDescLength)
                FileGet(lFreeFile, iNumFiles)
                ' ReDim to iNumFiles gives slots 0 to iNumFiles; names are stored from slot 1.
                ReDim .msFileList(iNumFiles)
                ' When iFormSwitch is 1, the file names are also listed on the append form.
                ' Otherwise fNewTime is reset to the file's time.
                If .iFormSwitch = 1 Then
                    frmRainflow_Append.lstPressureList.Items.Clear()
                Else
                    .fNewTime = .fOldTime
                End If
                For i = 1 To iNumFiles
                    FileGet(lFreeFile, lDescLength)
                    .msFileList(i) = InputString(lFreeFile, lDescLength)
                    If .iFormSwitch = 1 Then frmRainflow_Append.lstPressureList.Items.Add(.msFileList(i))
                Next
                If .bRGMFile Then
                    ' ReDim to a count n gives n+1 elements, including index 0, and FileGet then
                    ' fills the whole array. This means the arrays must be sized before they are
                    ' read.
                    FileGet(lFreeFile, lRGMCount)
                    ReDim .mfRange(lRGMCount)
                    ReDim .mfXmean(lRGMCount)
                    FileGet(lFreeFile, .mfRange)
                    FileGet(lFreeFile, .mfXmean)
                End If
                ' Both file layouts carry the time-step and max/min history arrays.
                FileGet(lFreeFile, lRGMTCount)
                ReDim .msTimeStep(lRGMTCount)
                ReDim .mfMaxMinHistory(lRGMTCount)
                FileGet(lFreeFile, .msTimeStep)
                FileGet(lFreeFile, .mfMaxMinHistory)
                If Not .bRGMFile Then
                    ' GetEarlyBaseDt runs after the time-step array is loaded and before lRainPMax
                    ' is read.
                    Call GetEarlyBaseDt(lRGMTCount)
                    FileGet(lFreeFile, .lRainPMax)
                End If
                If .bRGMFile Then
                    ' The trailing dQYieldCycle is optional. A missing or unreadable value is
                    ' ignored, leaving the current value, and negative values are clamped to 0.
                    Try
                        If Not EOF(lFreeFile) Then
                            FileGetObject(lFreeFile, .dQYieldCycle)
                        End If
                    Catch ex As Exception
                    End Try
                    If .dQYieldCycle < 0 Then
                        .dQYieldCycle = 0
                    End If
                Else
                    FileGet(lFreeFile, fQYCFlag)
                    ' When the first float equals the marker value, a typed pipe-value block
                    ' follows. Otherwise that same float is the diameter, followed by the
                    ' thickness and yield values.
                    If fQYCFlag = 1234567 Then    'Ck for knuckle, Liniar or NonLin
                        FileGet(lFreeFile, bQYType)
                        ' A type of -1 means no values are stored, so SetQYEVals supplies them.
                        ' Types 0 and 1 read thickness, diameter, depth and length; any other type
                        ' reads the linear flag and the two factors.
                        If bQYType = -1 Then    'was knucklePt.sav file read in?
                            .SetQYEVals()
                        Else
                            .iQYType = bQYType
                            If .iQYType = 0 Or .iQYType = 1 Then    'Knuckle
                                FileGet(lFreeFile, .fQYCThick)
                                FileGet(lFreeFile, .fQYCDiam)
                                FileGet(lFreeFile, .dQYCDepth)
                                FileGet(lFreeFile, .dQYCLength)
                            Else    'straight line
                                FileGet(lFreeFile, .bQYSNLinear)
                                FileGet(lFreeFile, .fQYSNMemTF)
                                FileGet(lFreeFile, .fQYSNBendTF)
                            End If
                            FileGet(lFreeFile, .fQYCys)
                            FileGet(lFreeFile, .fQYCFraction)
                            ' bRainView is held True only while the checkbox is set.
                            .bRainView = True
                            frmMain.chkLoadQYC.CheckState = System.Windows.Forms.CheckState.Checked
                            .bRainView = False
                        End If
                    Else    'reset .rgt.rgt file
                        fQYCDiam = fQYCFlag
                        FileGet(lFreeFile, fQYCThick)
                        FileGet(lFreeFile, fQYCys)
                        ' These values are passed on to CheckQYE, which may convert them and ask
                        ' the user which set to keep.
                        Call CheckQYE(fQYCDiam, fQYCThick, fQYCys, bReadFile)
                    End If
                End If
                ' The load type is read only if bytes remain. Otherwise iLoadType keeps the
                ' caller's value and SetoldLoadType is not called.
                If Not EOF(lFreeFile) Then
                    FileGet(lFreeFile, iLoadType)
                    Call SetoldLoadType(iLoadType, iOldLoadType)    '4/5/2016
                End If
                FileClose(lFreeFile)
                ' lRGMCount stays 0 for files without the range arrays, so the caller then
                ' receives 0.
                lOpenRangeCount = lRGMCount
                If .iFormSwitch Then
                    frmRainflow_Append.lblOldUnits.Text = .sOldUnits
                    frmRainflow_Append.txtDescription.Text = .sDescription
                    frmRainflow_Append.lblTotaltime.Text = CStr(.fOldTime)
                End If
                .bResetRainTab = True
            End With
        Catch ex As Exception
            ' Any read error, including one from reading past the end of a short file, shows this
            ' message and sets bReadFile to False.
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & vbCrLf & "Please check your file and Retry.", "File Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bReadFile = False
        Finally
            FileClose(lFreeFile)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the file's diameter, thickness and yield strength into the form's unit system and
    ''' prompts only when they differ from the values already held.
    ''' </summary>
    Public Sub CheckQYE(ByVal fOD As Single, ByVal fThick As Single, ByVal fYS As Single, Optional ByRef bReadFile As Boolean = False)
        Dim bSIUnits As Boolean
        Dim iAns As Short
        Dim sUnit1 As String
        Dim sUnit2 As String

        With gclsRainTab
            ' The file counts as SI when its stored units, in upper case, are kPa, MPa, N or N-mm.
            Select Case .sOldUnits.ToUpper
                Case "KPA", "MPA", "N", "N-MM"
                    bSIUnits = True
                Case Else
                    bSIUnits = False
            End Select
            ' An iLoadUnits of 0 means mm and MPa; any other value means inches and psi.
            If .iLoadUnits = 0 Then
                sUnit1 = "mm"
                sUnit2 = "MPa"
            Else
                sUnit1 = "in"
                sUnit2 = "psi"
            End If
            ' Values are converted only when the two systems differ. For example, psi units with
            ' iLoadUnits 0 use IN_MM and PSI_MPA, and converting SI to psi rounds the yield
            ' strength to a whole number.
            If .iLoadUnits = 1 And bSIUnits Then
                fOD *= MM_IN
                fThick *= MM_IN
                fYS = Math.Round(fYS * MPA_PSI)
            ElseIf .iLoadUnits = 0 And Not bSIUnits Then
                fOD *= IN_MM
                fThick *= IN_MM
                fYS *= PSI_MPA
            End If
            ' No prompt appears if all three file values are 0, or if bQYC or bReadFile is False.
            If (fOD <> 0 Or fThick <> 0 Or fYS <> 0) AndAlso (.bQYC And bReadFile) Then
                If fOD <> .fQYCDiam Or fThick <> .fQYCThick Or fYS <> .fQYCys Then
                    iAns = MessageBox.Show("The Annual Spectrum Indicator values in the original *.rgt file are:" & vbCrLf _
                        & "    Pipe Diameter:  " & CStr(fOD) & " " & sUnit1 & vbCrLf _
                        & "    Wall Thickness: " & CStr(fThick) & " " & sUnit1 & vbCrLf _
                        & "    Yield Strength: " & Math.Round(fYS).ToString & " " & sUnit2 & vbCrLf & vbCrLf _
                        & "The Annual Spectrum Indicator values input into the form are: " & vbCrLf _
                        & "    Pipe Diameter:  " & CStr(.fQYCDiam) & " " & sUnit1 & vbCrLf _
                        & "    Wall Thickness: " & CStr(.fQYCThick) & " " & sUnit1 & vbCrLf _
                        & "    Yield Strength: " & CStr(.fQYCys) & " " & sUnit2 & vbCrLf & vbCrLf _
                        & "To accept the ORIGINAL FILE values, Click YES." & vbCrLf _
                        & "To accept the NEW FORM values, Click NO.", _
                        "Spectrum Indicator data input", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                End If
                ' If the values already match, no prompt is shown, iAns stays 0 and nothing
                ' changes. Yes copies the file values into both gclsRainTab and gclsFtgTab and
                ' resets type, depth, length and fraction to fixed defaults.
                If iAns = vbYes Then
                    .fQYCDiam = fOD
                    gclsFtgTab.fPipeDForm = .fQYCDiam   'Needed in FtgDat.vb/DrawFSSFArrows
                    .fQYCThick = fThick
                    .fQYCys = fYS
                    gclsFtgTab.fYs = .fQYCys
                    .iQYType = 0
                    .dQYCDepth = 0.1
                    .dQYCLength = 0.5
                    .fQYCFraction = 0.25
                    .bRainView = True
                    frmMain.chkLoadQYC.CheckState = System.Windows.Forms.CheckState.Checked
                    .bRainView = False
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads unit text that has no stored length by examining its first letters, and returns in
    ''' lByteCount the file position where the next field starts.
    ''' </summary>
    Public Sub GetRGMUnits(ByRef iFNum As Short, ByRef lByteCount As Integer)
        ' Seek gives the position of the next byte to read, so adding the unit's length gives the
        ' start of the next field.
        lByteCount = Seek(iFNum)    'Total byte count at start of this data extraction
        Dim s As String = InputString(iFNum, 1)
        Dim s1 As String
        ' k, p and m are followed by two characters, as in kPa, psi or MPa, so the next field
        ' starts at start+3.
        If LCase(s) = "k" Or LCase(s) = "p" Or LCase(s) = "m" Then
            s1 = InputString(iFNum, 2)
            gclsRainTab.sOldUnits = s & s1
            lByteCount = lByteCount + 3
        ElseIf LCase(s) = "n" Then
            s1 = InputString(iFNum, 1)
            If s1 <> "-" Then
                lByteCount = lByteCount + 1
                gclsRainTab.sOldUnits = s
            Else
                s = s & s1
                s1 = InputString(iFNum, 2)
                s = s & s1
                gclsRainTab.sOldUnits = s
                lByteCount = lByteCount + 4
            End If
        ElseIf LCase(s) = "l" Then
            s1 = InputString(iFNum, 2)
            s = s & s1
            s1 = InputString(iFNum, 1)
            If s1 <> "-" Then
                lByteCount = lByteCount + 3
                gclsRainTab.sOldUnits = s
            Else
                s = s & s1
                s1 = InputString(iFNum, 2)
                s = s & s1
                gclsRainTab.sOldUnits = s
                lByteCount = lByteCount + 6
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads a text file of records, each holding a case name and six numbers. bFtgTab chooses
    ''' whether they go to gclsFtgTab or gclsFracTab.
    ''' </summary>
    Public Sub ReadStressFile(ByVal sFName As String, ByVal bFtgTab As Boolean)
        Dim iFoNum As Short 'file number for read file stress.sav input to this prgm
        Dim i As Short
        Try
            iFoNum = FreeFile()
            FileOpen(iFoNum, sFName, OpenMode.Input)
            If bFtgTab Then
                With gclsFtgTab
                    i = 0
                    ' Arrays grow by one slot per record and are filled from index 1, so the upper
                    ' bound equals the number of records read.
                    Do While EOF(iFoNum) = False
                        i = i + 1
                        ReDim Preserve .msCaseName(i), .mfMeanMem(i), .mfMeanBend(i)
                        ReDim Preserve .mfMtf(i), .mfBtf(i), .mfSMem(i), .mfSBend(i)
                        Input(iFoNum, .msCaseName(i))
                        Input(iFoNum, .mfMeanMem(i))
                        Input(iFoNum, .mfMeanBend(i))
                        Input(iFoNum, .mfMtf(i))
                        Input(iFoNum, .mfBtf(i))
                        Input(iFoNum, .mfSMem(i))
                        Input(iFoNum, .mfSBend(i))
                    Loop
                End With
            Else
                With gclsFracTab
                    i = 0
                    Do While EOF(iFoNum) = False
                        i = i + 1
                        ReDim Preserve .msCaseName(i), .mfMeanMem(i), .mfMeanBend(i)
                        ReDim Preserve .mfMtf(i), .mfBtf(i), .mfSMem(i), .mfSBend(i)
                        Input(iFoNum, .msCaseName(i))
                        Input(iFoNum, .mfMeanMem(i))
                        Input(iFoNum, .mfMeanBend(i))
                        Input(iFoNum, .mfMtf(i))
                        Input(iFoNum, .mfBtf(i))
                        Input(iFoNum, .mfSMem(i))
                        Input(iFoNum, .mfSBend(i))
                    Loop
                End With
            End If
            FileClose(iFoNum)
            If bFtgTab Then
                With gclsFtgTab
                    .iStressDefn = 1
                    ' The node count is the upper bound of the mean array, which is the number of
                    ' records read.
                    .iNodeCount = .mfMeanMem.GetUpperBound(0)
                End With
            Else '====================  FRACTURE ==================
                'bFracStress = True cannot set true yet - messes up LDM/ECC correction in FileIO.vb
                '   bFracStress must be set after reading the .frac file & checking the version
                With gclsFracTab
                    .iStressDefn = 1
                    .iNodeCount = .mfMeanMem.GetUpperBound(0)
                End With
            End If
            ' The KI result array is resized to match the node count, except when giFracForm is 2
            ' or 5.
            If giFracForm <> 2 And giFracForm <> 5 Then
                If bFtgTab Then
                    ReDim gclsFtgTab.mf_KIIntenseRes(gclsFtgTab.iNodeCount, 2)
                Else
                    ReDim gclsFracTab.mf_KIIntenseRes(gclsFracTab.iNodeCount, 2)
                End If
            End If
            Dim iNumNode As Integer
            If bFtgTab Then
                iNumNode = gclsFtgTab.iNodeCount
            Else
                iNumNode = gclsFracTab.iNodeCount
            End If
            ' With tab 2 selected, geometry option 2 and more than one record, only the node count
            ' is cut to 1. The arrays still hold every record.
            If frmMain.tabFlawCheck.SelectedIndex = 2 And gclsFracTab.iFracGeoOpts = 2 And iNumNode > 1 Then
                If bFtgTab Then
                    gclsFtgTab.iNodeCount = 1
                Else
                    gclsFracTab.iNodeCount = 1
                End If
                MessageBox.Show("A multiple stress file has been selected. " & _
                   " Only the first stress from the file read in will be used!", _
                   "Multiple Stresses Unavailable", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description _
                & vbCrLf & "Error loading file.  Please check your file.", "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After a failed load both stress paths are cleared, whichever table was being filled.
            gclsFtgTab.sStressPath = ""
            gclsFracTab.sStressPath = ""
        Finally
            FileClose(iFoNum)
        End Try
    End Sub

End Class
