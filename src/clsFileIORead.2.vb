' Loads a saved rainflow analysis from a binary file into the shared gclsRainTab object, and
' checks whether a chosen CSV file is one of the demo examples. ReadRGTFilev314 reads the header,
' units, time, description, source file list, time steps, max/min history and rainflow count in a
' fixed order through FileGet on one numbered file handle. It then hands that handle to
' GetCheckandSetQYC, which reads the Spectrum Severity Indicator block into the class fields
' (miSpmEqType, mfThick, mfDiam, mdDepth, mdLen, mbSNLinear, mfMemTF, mfBendTF, mfYS, mfFrac).
' When those fields differ from the current gclsRainTab values, GetCheckandSetQYC builds
' side-by-side summaries and lets the user choose which set to keep. CkDemoCSVFile reads a file
' twice through m_fsInput and m_brBinaryRead and passes byte sums to CkBytes.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class clsFileIORead : Implements IDisposable
#Region "Variables"

    '
#End Region


#Region "Read DemoFile"

    ''' <summary>
    ''' Every field is read in the order the file stores it, so any change here shifts all later
    ''' reads. Each string is a length byte followed by that many characters, which limits stored
    ''' strings to 255 characters. On an exception bReadFile is set to False; the success path
    ''' leaves the caller's value as it was.
    ''' </summary>
    Public Sub ReadRGTFilev314(ByVal sFName As String, ByRef iOldLoadType As Short, Optional ByRef iLoadType As Short = 0, Optional ByRef bReadFile As Boolean = False)
        Dim iFile As Integer
        Dim bLen As Byte
        Dim i As Integer
        Dim sBuf As String = ""
        Dim lNTimeSteps As Integer
        Dim lNFiles As Short
        Dim lRain As Integer

        'Start of Try 
        iFile = FreeFile()

        ' The file is opened before the Try, so a failure to open goes straight to the caller
        ' instead of reaching the error message box below.
        FileOpen(iFile, sFName, OpenMode.Binary, OpenAccess.Read)

        Try
            ' The first length-prefixed string is read into sBuf and not used, but it must still
            ' be consumed to reach fMaxP.
            FileGet(iFile, bLen)
            sBuf = InputString(iFile, bLen)
            FileGet(iFile, gclsRainTab.fMaxP)

            'READ MEAN PRESSURE IF PRESENT
            If gclsRainTab.bRGMFile Then
                ' This value is in the file only when bRGMFile is already set, so the caller must
                ' set that flag to match the file; if it does not, every later field is
                ' misaligned.
                FileGet(iFile, gclsRainTab.fMeanPressure)
                gclsRainTab.fMeanLoad = gclsRainTab.fMeanPressure
            End If

            FileGet(iFile, bLen)
            gclsRainTab.sOldUnits = InputString(iFile, bLen)
            gclsRainTab.sRainUnits = gclsRainTab.sOldUnits
            If gclsRainTab.bRainView Then
                ' The comparison ignores case, so "PSI", "lbf-in" and "LBF" select unit system 1
                ' and anything else, such as "kPa", selects 0. Later message strings pick mm/MPa
                ' or in/psi from this value.
                If gclsRainTab.sRainUnits.ToLower = "psi" Or gclsRainTab.sRainUnits.ToLower = "lbf-in" Or gclsRainTab.sRainUnits.ToLower = "lbf" Then
                    gclsRainTab.iLoadUnits = 1
                Else
                    gclsRainTab.iLoadUnits = 0
                End If
            End If

            ' The stored total time also becomes the starting value of both fTotalTime and
            ' fNewTime.
            FileGet(iFile, gclsRainTab.fOldTime)
            gclsRainTab.fTotalTime = gclsRainTab.fOldTime
            gclsRainTab.fNewTime = gclsRainTab.fOldTime
            FileGet(iFile, bLen)
            gclsRainTab.sDescription = InputString(iFile, bLen)

            ' The count is a Short, and the array is sized count+1 so that names fill indices 1
            ' through count and index 0 stays empty.
            FileGet(iFile, lNFiles)
            ReDim gclsRainTab.msFileList(lNFiles)
            ' The append form's list is cleared before refilling, so reading a second file does
            ' not leave the first file's names in it.
            If gclsRainTab.iFormSwitch = clsTabRainflow.eForm.AppendPressureForm Then frmRainflow_Append.lstPressureList.Items.Clear()
            For i = 1 To lNFiles
                FileGet(iFile, bLen)
                gclsRainTab.sFileList(i) = InputString(iFile, bLen)
                If gclsRainTab.iFormSwitch = clsTabRainflow.eForm.AppendPressureForm Then
                    frmRainflow_Append.lstPressureList.Items.Add(gclsRainTab.sFileList(i))
                End If
            Next i
            ' Both arrays get count+1 elements, and each following FileGet fills the whole array,
            ' element 0 included, so the file must hold data for every element.
            FileGet(iFile, lNTimeSteps)
            ReDim gclsRainTab.msTimeStep(lNTimeSteps)
            ReDim gclsRainTab.mfMaxMinHistory(lNTimeSteps)

            FileGet(iFile, gclsRainTab.msTimeStep)
            FileGet(iFile, gclsRainTab.mfMaxMinHistory)

            ' This has to run after the time steps are read, because it parses them to move the
            ' base date back to the earliest one.
            GetEarlyBaseDt(lNTimeSteps)

            FileGet(iFile, lRain)
            gclsRainTab.lRainPMax = lRain

            ' The SSI block comes next in the file; in its "not applied" case it also reads
            ' miLoadType, which the branch below uses.
            GetCheckandSetQYC(iFile)

            ' The main form receives the load type in gclsRainTab and its combo box; any other
            ' form receives it only through the iOldLoadType output.
            If gclsRainTab.iFormSwitch = clsTabRainflow.eForm.MainForm Then
                SetLoadType(miLoadType)
            Else
                SetoldLoadType(miLoadType, iOldLoadType)
            End If

            If gclsRainTab.iFormSwitch <> clsTabRainflow.eForm.MainForm Then
                frmRainflow_Append.lblOldUnits.Text = gclsRainTab.sOldUnits
                frmRainflow_Append.txtDescription.Text = gclsRainTab.sDescription
                ' The old total time is shown to two decimals, so 12.3456 is displayed as "12.35".
                frmRainflow_Append.lblTotaltime.Text = CStr(Math.Round(gclsRainTab.fOldTime, 2))

            End If


            ' This flag is set only after every read succeeds, because an exception jumps to the
            ' Catch block before reaching it.
            gclsRainTab.bResetRainTab = True

        Catch
            ' Err is filled from the caught exception, so the number and description shown are
            ' those of the read that failed.
            MessageBox.Show("Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & "Please check your file and Retry.", "Error Reading File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bReadFile = False

        Finally
            FileClose(iFile)

            'End of Try 
        End Try
    End Sub

    ''' <summary>
    ''' Maps a stored load code to eLoadType: 1 is pressure, 2 or 3 is stress, 4 is force and 5 is
    ''' moment. Any other code leaves iOldLoadType unchanged.
    ''' </summary>
    Public Sub SetoldLoadType(ByVal iLoadType As Short, ByRef iOldLoadType As Short)
        If iLoadType = 1 Then
            iOldLoadType = clsTabRainflow.eLoadType.PressureLoad
        ElseIf iLoadType = 2 Or iLoadType = 3 Then
            iOldLoadType = clsTabRainflow.eLoadType.StressLoad
        ElseIf iLoadType = 4 Then
            iOldLoadType = clsTabRainflow.eLoadType.ForceLoad
        ElseIf iLoadType = 5 Then
            iOldLoadType = clsTabRainflow.eLoadType.MomentLoad
        End If

    End Sub

    ''' <summary>
    ''' Sets both gclsRainTab.iLoadType and the main combo box. Codes 1, 4 and 5 select pressure,
    ''' force and moment at indices 1, 2 and 3, and every other code, 0, 2 and 3 included, falls
    ''' back to stress at index 0.
    ''' </summary>
    Public Sub SetLoadType(ByVal iLoadType As Short)
        With gclsRainTab
            If iLoadType = 1 Then
                .iLoadType = clsTabRainflow.eLoadTypeNonFactor.PressureLoadNonFactor
                frmMain.cboTypeLoad.SelectedIndex = 1
            ElseIf iLoadType = 4 Then
                .iLoadType = clsTabRainflow.eLoadTypeNonFactor.ForceLoadNonFactor
                frmMain.cboTypeLoad.SelectedIndex = 2
            ElseIf iLoadType = 5 Then
                .iLoadType = clsTabRainflow.eLoadTypeNonFactor.MomentLoadNonFactor
                frmMain.cboTypeLoad.SelectedIndex = 3
            Else
                .iLoadType = clsTabRainflow.eLoadTypeNonFactor.StressLoadNonFactor
                frmMain.cboTypeLoad.SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' MsgAnsw starts at 7, the DialogResult value for No, so if no prompt is shown the code
    ''' behaves as if the user answered No.
    ''' </summary>
    Private Sub GetCheckandSetQYC(ByRef iFile As Integer)
        Dim MsgAnsw As Short = 7
        Dim sFileMsg As String
        Dim sFormMsb As String
        Dim fDiam As Single

        'GET TYPE

        FileGet(iFile, miSpmEqType)

        ' A type of -1 means the file was saved without the Spectrum Severity Indicator.
        ' SetQYEVals runs when the checkbox is unchecked or when the user answers No; Yes leaves
        ' the current settings as they are.
        If miSpmEqType = -1 Then
            If frmMain.chkLoadQYC.CheckState = CheckState.Checked Then
                MsgAnsw = MessageBox.Show("The old analysis shows that the Spectrum Severity Indicator was not applied but is now selected." & vbCrLf & vbCrLf & _
                                "Calculate Spectrum Severity?", "SSI Information", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            End If
            If MsgAnsw = 7 Then
                gclsRainTab.SetQYEVals()
            End If
            FileGet(iFile, miLoadType) 'File has QYE selected as Load Type
        Else
            ' The equation values are read into the class fields first, so the comparisons and
            ' message strings below can use them.
            GetSpmEqVals(iFile)
            If miSpmEqType = clsTabRainflow.eSSIEqType.Sachs_Equation Or miSpmEqType = clsTabRainflow.eSSIEqType.Rossin_Equation Then
                If miSpmEqType = clsTabRainflow.eSSIEqType.Sachs_Equation Then
                    fDiam = gclsRainTab.fQYCDiam
                Else
                    fDiam = gclsRainTab.fQYCDiam
                End If

                ' The prompt appears if the type differs or if any geometry, yield or fraction
                ' value differs from the current setting. The Single and Double values are
                ' compared exactly, so even a tiny difference counts as a mismatch.
                If (gclsRainTab.iQYType = 2 And miSpmEqType < 2) Or gclsRainTab.iQYType <> miSpmEqType Or mfThick <> gclsRainTab.fQYCThick Or _
                    mfDiam <> gclsRainTab.fQYCDiam Or mfDiam <> fDiam Or mdDepth <> gclsRainTab.dQYCDepth _
                    Or mdLen <> gclsRainTab.dQYCLength Or mfYS <> gclsRainTab.fQYCys Or mfFrac <> gclsRainTab.fQYCFraction Then
                    sFileMsg = GetFileMsgBoxStr()
                    sFormMsb = GetFormMsgBoxStr()
                    MsgAnsw = MessageBox.Show("The Spectrum Severity Indicator values from the file do not equal the form values." & vbCrLf & vbCrLf & _
                    "File Values: " & vbCrLf & sFileMsg & "Form Values: " & vbCrLf & sFormMsb & "Select YES to keep the FILE values." & vbCrLf & _
                    "Select NO to keep the FORM values." & vbCrLf & "Select CANCEL for NEITHER.", "SSI Information", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)

                End If


            ElseIf (miSpmEqType = clsTabRainflow.eSSIEqType.Strain_Life_without_Mean_Stress_Correction And gclsRainTab.iQYType < 2) Or gclsRainTab.bQYSNLinear <> mbSNLinear Or gclsRainTab.fQYSNMemTF <> mfMemTF _
                Or gclsRainTab.fQYSNBendTF <> mfBendTF Or gclsRainTab.fQYCys <> mfYS Or gclsRainTab.fQYCFraction <> mfFrac Then
                ' This branch covers the other equation types. The prompt appears only when an SN
                ' or yield value differs; if only the type condition holds, MsgAnsw stays at 7 and
                ' neither action below runs.
                sFileMsg = GetFileMsgBoxStr()
                sFormMsb = GetFormMsgBoxStr()
                If gclsRainTab.bQYSNLinear <> mbSNLinear Or gclsRainTab.fQYSNMemTF <> mfMemTF _
                    Or gclsRainTab.fQYSNBendTF <> mfBendTF Or gclsRainTab.fQYCys <> mfYS Or gclsRainTab.fQYCFraction <> mfFrac Then
                    MsgAnsw = MessageBox.Show("The Spectrum Severity Indicator values from the file do not equal the form values." & vbCrLf & vbCrLf & _
                    "File Values: " & vbCrLf & sFileMsg & "Form Values: " & vbCrLf & sFormMsb & "Select YES to keep the FILE values." & vbCrLf & _
                    "Select NO to keep the FORM values." & vbCrLf & "Select CANCEL for NEITHER.", "SSI Information", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)

                End If

            End If

            ' 6 is DialogResult.Yes, which copies the file values into gclsRainTab, and 2 is
            ' Cancel, which calls SetQYEVals. No (7) keeps the current form values unchanged.
            If MsgAnsw = 6 Then
                SetSpmEqVals()
            ElseIf MsgAnsw = 2 Then
                gclsRainTab.SetQYEVals()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the class fields read from the file into gclsRainTab. For Sachs or Rossin the plate
    ''' width is set equal to the diameter. For the other types the SN curve gets a first slope of
    ''' 3.0 and a cycle limit of 1e7, an intercept chosen by unit system, and a second slope of 0
    ''' for linear or 5.0 for bi-linear.
    ''' </summary>
    Private Sub SetSpmEqVals()

        With gclsRainTab
            .iQYType = miSpmEqType
            If .iQYType = clsTabRainflow.eSSIEqType.Sachs_Equation Or .iQYType = clsTabRainflow.eSSIEqType.Rossin_Equation Then
                .fQYCThick = mfThick
                .fQYCDiam = mfDiam
                .fQYCWidth = .fQYCDiam
                .dQYCDepth = mdDepth
                .dQYCLength = mdLen
            Else
                .bQYSNLinear = mbSNLinear
                .fQYSNMemTF = mfMemTF
                .fQYSNBendTF = mfBendTF
                .fSNMtlSlope = 3.0#
                .dSNMtlCycleLmt = 10000000.0#

                If .iLoadUnits = clsTabRainflow.eLoadUnits.Metric Then
                    .fSNMtlIntcpt = 12.237
                Else
                    .fSNMtlIntcpt = 9.721443
                End If
                If .bQYSNLinear Then
                    .fSNMtlSlope2 = 0
                Else
                    .fSNMtlSlope2 = 5.0#
                End If
            End If
            ' Yield strength and fraction are stored for every equation type, since GetSpmEqVals
            ' reads them in both branches.
            .fQYCys = mfYS
            .fQYCFraction = mfFrac

            ' Checks the main form's SSI box so that it matches the values just applied; other
            ' forms are left alone.
            If .iFormSwitch = clsTabRainflow.eForm.MainForm Then
                frmMain.chkLoadQYC.CheckState = CheckState.Checked
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the "File Values" block of the prompt from the class fields read from the file. The
    ''' unit labels come from gclsRainTab.iLoadUnits. Lengths and strengths are rounded to two
    ''' decimals, and the fraction is shown as a whole percent, so 0.8 becomes "80 %". The block
    ''' ends with a blank line so it stays apart from the form block that follows it.
    ''' </summary>
    Private Function GetFileMsgBoxStr() As String
        Dim sMsg As String
        Dim sUnits As String
        Dim sSysMtl As String
        Dim sBi As String
        Dim sLoadUnits As String
        Dim dbP As Double
        Dim dbB As Double
        Dim dbT As Double
        Dim dbLen As Double
        Dim dbDep As Double
        Dim fDiam As Single

        If miSpmEqType = clsTabRainflow.eSSIEqType.Sachs_Equation Or miSpmEqType = clsTabRainflow.eSSIEqType.Rossin_Equation Then
            If miSpmEqType = clsTabRainflow.eSSIEqType.Sachs_Equation Then
                fDiam = gclsRainTab.fQYCDiam
            Else
                fDiam = gclsRainTab.fQYCWidth
            End If
            If miSpmEqType = clsTabRainflow.eSSIEqType.Sachs_Equation Then
                sMsg = "Diameter: "
            Else
                sMsg = "Plate Width: "
            End If
            If gclsRainTab.iLoadUnits = 0 Then
                sUnits = "mm"
                sSysMtl = "MPa"
            Else
                sUnits = "in"
                sSysMtl = "psi"
            End If
            dbT = Math.Round(CDbl(mfThick), 2)
            dbP = Math.Round(CDbl(mfDiam), 2)
            dbLen = Math.Round(mdLen, 2)
            dbDep = Math.Round(mdDepth, 2)
            dbB = Math.Round(CDbl(mfYS), 2)
            GetFileMsgBoxStr = "Thickness, t: " & dbT.ToString & " " & sUnits & vbCrLf & sMsg & dbP.ToString & " " & sUnits & vbCrLf & _
                        "Depth, a: " & dbDep.ToString & " " & sUnits & vbCrLf & "Length, 2c: " & dbLen.ToString & " " & sUnits & vbCrLf & _
            "Yield Srength: " & dbB.ToString & " " & sSysMtl & vbCrLf & "Fraction of Yield: " & CStr(Math.Round(mfFrac * 100)) & " %" & vbCrLf & vbCrLf


        Else

            If gclsRainTab.iLoadUnits = 0 Then
                sUnits = "MPa"
            Else
                sUnits = "psi"
            End If

            If mbSNLinear Then
                sBi = "Linear"
            Else
                sBi = "Bi-linear"
            End If
            ' For SN types, the transfer function unit is built from the load type stored in the
            ' file rather than the one on the form.
            sLoadUnits = GetFileLoadLbl()
            dbT = Math.Round(mfMemTF, 2)
            dbP = Math.Round(mfBendTF, 2)
            dbB = Math.Round(mfYS, 2)

            GetFileMsgBoxStr = "SN Curve Option: " & sBi & vbCrLf & "Membrane Stress Transfer Function: " & dbT.ToString & " " & sLoadUnits & vbCrLf & _
            "Bending Stress Transfer Function: " & dbP.ToString & " " & sLoadUnits & vbCrLf & _
            "Yield Srength: " & dbB.ToString & " " & sUnits & vbCrLf & "Fraction of Yield: " & CStr(Math.Round(mfFrac * 100)) & " %" & vbCrLf & vbCrLf

        End If

    End Function

    ''' <summary>
    ''' Returns the stress-per-load unit for the file's load code. In metric, 1 gives kPa, 4 gives
    ''' N, 5 gives N-mm and any other code gives MPa. In imperial, pressure and stress share
    ''' "psi/psi".
    ''' </summary>
    Private Function GetFileLoadLbl() As String

        GetFileLoadLbl = ""

        If gclsRainTab.iLoadUnits = 0 Then

            If miLoadType = 1 Then
                GetFileLoadLbl = "MPa/kPa"
            ElseIf miLoadType = 4 Then
                GetFileLoadLbl = "MPa/N"
            ElseIf miLoadType = 5 Then
                GetFileLoadLbl = "MPa/N-mm"
            Else
                GetFileLoadLbl = "MPa/MPa"
            End If
        Else
            If miLoadType = 4 Then
                GetFileLoadLbl = "psi/lbf"
            ElseIf miLoadType = 5 Then
                GetFileLoadLbl = "psi/lbf-in"
            Else
                GetFileLoadLbl = "psi/psi"
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the "Form Values" block from the current gclsRainTab settings, using the same lines
    ''' and rounding as GetFileMsgBoxStr so the two blocks line up in the prompt.
    ''' </summary>
    Private Function GetFormMsgBoxStr() As String
        Dim sMsg As String
        Dim sUnits As String
        Dim sSysMtl As String
        Dim sBi As String
        Dim sLoadUnits As String
        Dim fDiam As Single

        If gclsRainTab.iQYType = clsTabRainflow.eSSIEqType.Sachs_Equation Or gclsRainTab.iQYType = clsTabRainflow.eSSIEqType.Rossin_Equation Then
            If gclsRainTab.iQYType = clsTabRainflow.eSSIEqType.Sachs_Equation Then
                fDiam = gclsRainTab.fQYCDiam
            Else
                fDiam = gclsRainTab.fQYCWidth
            End If
            If gclsRainTab.iQYType = clsTabRainflow.eSSIEqType.Sachs_Equation Then
                sMsg = "Diameter: "
            Else
                sMsg = "Plate Width: "
            End If
            If gclsRainTab.iLoadUnits = 0 Then
                sUnits = "mm"
                sSysMtl = "MPa"
            Else
                sUnits = "in"
                sSysMtl = "psi"
            End If
            GetFormMsgBoxStr = "Thickness, t: " & CStr(Math.Round(gclsRainTab.fQYCThick, 2)) & " " & sUnits & vbCrLf & sMsg & CStr(Math.Round(gclsRainTab.fQYCDiam, 2)) & " " & sUnits & vbCrLf & _
            "Depth, a: " & CStr(Math.Round(gclsRainTab.dQYCDepth, 2)) & " " & sUnits & vbCrLf & "Length, 2c: " & CStr(Math.Round(gclsRainTab.dQYCLength, 2)) & " " & sUnits & vbCrLf & _
            "Yield Srength: " & CStr(Math.Round(gclsRainTab.fQYCys, 2)) & " " & sSysMtl & vbCrLf & "Fraction of Yield: " & CStr(Math.Round(100 * gclsRainTab.fQYCFraction)) & " %" & vbCrLf & vbCrLf

        Else
            If gclsRainTab.iLoadUnits = 0 Then
                sUnits = "MPa"
            Else
                sUnits = "psi"
            End If
            If gclsRainTab.bQYSNLinear Then
                sBi = "Linear"
            Else
                sBi = "Bi-linear"
            End If
            sLoadUnits = GetFormLoadLbl()

            GetFormMsgBoxStr = "SN Curve Option: " & sBi & vbCrLf & "Membrane Stress Transfer Function: " & CStr(Math.Round(gclsRainTab.fQYSNMemTF, 2)) & " " & sLoadUnits & vbCrLf & _
            "Bending Stress Transfer Function: " & CStr(Math.Round(gclsRainTab.fQYSNBendTF, 2)) & " " & sLoadUnits & vbCrLf & _
            "Yield Srength: " & CStr(Math.Round(gclsRainTab.fQYCys, 2)) & " " & sUnits & vbCrLf & "Fraction of Yield: " & CStr(Math.Round(gclsRainTab.fQYCFraction * 100)) & " %" & vbCrLf & vbCrLf

        End If

    End Function


    ''' <summary>
    ''' Returns the unit label for gclsRainTab.iLoadType by comparing it with eLoadType values. If
    ''' no value matches, the result stays "".
    ''' </summary>
    Private Function GetFormLoadLbl() As String

        GetFormLoadLbl = ""

        If gclsRainTab.iLoadUnits = 0 Then

            If gclsRainTab.iLoadType = clsTabRainflow.eLoadType.StressLoad Then
                GetFormLoadLbl = "MPa/MPa"
            ElseIf gclsRainTab.iLoadType = clsTabRainflow.eLoadType.PressureLoad Then
                GetFormLoadLbl = "MPa/kPa"
            ElseIf gclsRainTab.iLoadType = clsTabRainflow.eLoadType.ForceLoad Then
                GetFormLoadLbl = "MPa/N"
            ElseIf gclsRainTab.iLoadType = clsTabRainflow.eLoadType.MomentLoad Then
                GetFormLoadLbl = "MPa/N-mm"
            End If
        Else
            If gclsRainTab.iLoadType = clsTabRainflow.eLoadType.StressLoad Or gclsRainTab.iLoadType = clsTabRainflow.eLoadType.PressureLoad Then
                GetFormLoadLbl = "psi/psi"
            ElseIf gclsRainTab.iLoadType = clsTabRainflow.eLoadType.ForceLoad Then
                GetFormLoadLbl = "psi/lbf"
            ElseIf gclsRainTab.iLoadType = clsTabRainflow.eLoadType.MomentLoad Then
                GetFormLoadLbl = "psi/lbf-in"
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the equation-specific block in a fixed order. Sachs and Rossin store thickness,
    ''' diameter, depth and length; every other type stores the linear flag and two transfer
    ''' functions. Yield strength and fraction follow in every case. How many bytes each read
    ''' consumes depends on the type of the field it fills.
    ''' </summary>
    Private Sub GetSpmEqVals(ByRef iFile As Integer)
        If miSpmEqType = clsTabRainflow.eSSIEqType.Sachs_Equation Or miSpmEqType = clsTabRainflow.eSSIEqType.Rossin_Equation Then
            FileGet(iFile, mfThick)
            FileGet(iFile, mfDiam)
            FileGet(iFile, mdDepth)
            FileGet(iFile, mdLen)
        Else
            FileGet(iFile, mbSNLinear)
            FileGet(iFile, mfMemTF)
            FileGet(iFile, mfBendTF)

        End If

        FileGet(iFile, mfYS)
        FileGet(iFile, mfFrac)
    End Sub

    ''' <summary>
    ''' Reads the same block layout as GetSpmEqVals through m_brBinaryRead, using the literal type
    ''' codes 0 and 1. The reader must already be open and positioned at the start of the block.
    ''' </summary>
    Private Sub GetSpmEqVals_v5()
        If miSpmEqType = 0 Or miSpmEqType = 1 Then
            mfThick = m_brBinaryRead.ReadSingle
            mfDiam = m_brBinaryRead.ReadSingle
            mdDepth = m_brBinaryRead.ReadDouble
            mdLen = m_brBinaryRead.ReadDouble
        Else
            mbSNLinear = m_brBinaryRead.ReadBoolean
            mfMemTF = m_brBinaryRead.ReadSingle
            mfBendTF = m_brBinaryRead.ReadSingle

        End If

        mfYS = m_brBinaryRead.ReadSingle
        mfFrac = m_brBinaryRead.ReadSingle
    End Sub

    ''' <summary>
    ''' Finds the earliest time stamp among entries 1 through lNTimeSteps, together with the current
    ''' sHistBaseDt, and stores it back in sHistBaseDt. Entries are stored month first, so for a
    ''' day-first culture the first two parts are swapped before parsing. The swap is skipped when
    ''' reading CSV or when gbRGT is True.
    ''' </summary>
    Public Sub GetEarlyBaseDt(ByVal lNTimeSteps As Integer)
        Dim bUKD As Boolean = False
        Dim aTemp() As Date
        Dim dtBase As Date
        Dim i As Integer
        Dim sDtTemp() As String
        Dim sSplit() As String
        Dim sM As String
        Dim sD As String

        ' Index 0 is left unused so that the indices match sTimeStep.
        ReDim aTemp(lNTimeSteps)

        Dim sShortDatePattern As String
        sShortDatePattern = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

        sSplit = sShortDatePattern.Split("/"c)
        ' Only the first character of the culture's short date pattern is checked; a pattern such
        ' as "dd/MM/yyyy" starts with "d" and turns on the swap.
        If sSplit(0).ElementAt(0) = "d" And Not gclsRainTab.mbReadCSV Then
            bUKD = True
        Else
            bUKD = False
        End If
        If gbRGT = True Then
            bUKD = False
        End If
        If bUKD Then
            For i = 1 To lNTimeSteps

                ' For example, "03/04/2020 10:00" becomes "04/03/2020 10:00", which a day-first
                ' culture reads as 4 March. Everything after the second "/", including any time,
                ' is kept as it is.
                sDtTemp = gclsRainTab.sTimeStep(i).Split("/"c)
                sM = sDtTemp(0)
                sD = sDtTemp(1)

                aTemp(i) = CDate(sD & "/" & sM & "/" & sDtTemp(2))

            Next i
        Else
            For i = 1 To lNTimeSteps
                aTemp(i) = CDate(gclsRainTab.sTimeStep(i))
            Next i
        End If
        ' Because the search starts from the stored base date, the result can move earlier but
        ' never later. That stored string must be parseable by CDate.
        dtBase = CDate(gclsRainTab.sHistBaseDt)
        For i = 1 To lNTimeSteps
            If aTemp(i) < dtBase Then
                dtBase = aTemp(i)

            End If
        Next i
        ' CStr formats the date in the current culture, which is the same culture the next CDate
        ' of this value will use.
        gclsRainTab.sHistBaseDt = CStr(dtBase)

    End Sub


#End Region


#Region "Demo File Compare"
    ''' <summary>
    ''' Returns True only if the file passes CkBytes. The file is read once to get its length and
    ''' the sum of all its bytes, then again to sum the first third and the first two-thirds of its
    ''' bytes. Any other result, including an empty name or a miDemoFile of 0 or less, shows a
    ''' warning listing the accepted example files.
    ''' </summary>
    Public Function CkDemoCSVFile(ByVal sFile As String) As Boolean
        Dim iBytes As Integer
        Dim iTotal As Integer
        Dim lDigit As Integer
        Dim lDigit1 As Integer

        Try
            CkDemoCSVFile = True
            FillDemoArrays()
            CkFile(sFile)
            ' Both reading passes run only when a name is given and miDemoFile is positive;
            ' otherwise the result is False.
            If Not sFile = "" And miDemoFile > 0 Then
                m_fsInput = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
                m_brBinaryRead = New BinaryReader(m_fsInput)
                'GET FILE LENGTH
                While m_brBinaryRead.BaseStream.Position < m_brBinaryRead.BaseStream.Length
                    iBytes = m_brBinaryRead.ReadByte
                    iTotal = iTotal + iBytes
                End While
                ' After reading to the end, the stream position equals the file length in bytes.
                Dim lNbytes As Integer = m_brBinaryRead.BaseStream.Position
                ' The reader is closed and a new stream is opened so the second pass starts again
                ' from byte 0.
                m_brBinaryRead.Close()
                m_fsInput.Close()

                ' Assigning the division to Integer rounds to the nearest value, with halves going
                ' to the even number. For a 10-byte file the cut points are 3 and 7, and for a
                ' 9-byte file they are 3 and 6.
                Dim iOneByte As Integer = (lNbytes / 3)
                Dim iTwoByte As Integer = (2 * lNbytes / 3)
                m_fsInput = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
                m_brBinaryRead = New BinaryReader(m_fsInput)
                Dim ii As Integer = 0
                'FIND FIRST DIGIT , MIDDLE DIGIT AND LAST DIGIT 
                While m_brBinaryRead.BaseStream.Position < m_brBinaryRead.BaseStream.Length
                    iBytes = m_brBinaryRead.ReadByte
                    ii = ii + 1
                    If ii <= iOneByte Then
                        lDigit = lDigit + iBytes
                    End If
                    If ii <= iTwoByte Then
                        lDigit1 = lDigit1 + iBytes
                    End If
                    ' Reading stops at the two-thirds point, so the last third is counted only in
                    ' the full-file total.
                    If ii >= iTwoByte Then
                        Exit While
                    End If
                End While
                CkDemoCSVFile = CkBytes(lNbytes, iTotal, lDigit, lDigit1)

            Else
                CkDemoCSVFile = False
            End If

            If CkDemoCSVFile = False Then
                Dim sMsg As String
                sMsg = "This is a DEMO version only." & vbCrLf & "Please select one of the following files: " & vbCrLf & vbCrLf & "Example_Pressure(kPa).csv" & _
            vbCrLf & "Example_Pressure(psi).csv" & vbCrLf & "Example_Stress(MPa).csv" & vbCrLf & "Example_Stress(psi).csv" & vbCrLf & _
            "Example_Moment(N-mm).csv" & vbCrLf & "Example_Moment(lbf-in).csv" & vbCrLf & "Example_Force(N).csv" & vbCrLf & "Example_Force(lbf).csv."
                MessageBox.Show(sMsg, "Demo File Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If


        Catch ex As Exception
            MessageBox.Show("Error opening DEMO file", "File Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' Closes the second reader and stream on every exit, under the same condition that
            ' opened them.
            If Not sFile = "" And miDemoFile > 0 Then
                m_brBinaryRead.Close()
                m_fsInput.Close()
                'End of Try
            End If
        End Try

    End Function


#End Region

End Class
