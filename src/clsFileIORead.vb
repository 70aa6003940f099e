' Loads program settings and load histories from files into shared global objects such as
' gclsRainTab, gclsFtgTab, gclsFracTab and gfGeoDefaults. ReadGeoDefaults reads a text defaults
' file next to the application; if anything goes wrong, ReadGeoDefsFail overwrites the values with
' fixed defaults and asks clsFileIOWrite to save them. For CSV loading, SetCsvVals copies the
' global pressure and time arrays into two parallel lists, ReadCsvFile appends one file's rows to
' those lists, and GetCsvVals copies the lists back into fresh arrays. ReadRGTFilev5 reads a
' binary file field by field in a fixed order and reconciles its stored severity-indicator values
' with the form's values. Read failures are reported through a ByRef bReadFile flag set to False.
Option Strict Off
Option Explicit On

Partial Public Class clsFileIORead
    Implements System.IDisposable

    Private miDemoFile As Short
    Private msDemoFiles(8) As String
    Private Const PRESSURE_SI As Short = 1
    Private Const PRESSURE_IMP As Short = 2
    Private Const STRESS_SI As Short = 3
    Private Const STRESS_IMP As Short = 4
    Private Const MOMENT_SI As Short = 5
    Private Const MOMENT_IMP As Short = 6
    Private Const FORCE_SI As Short = 7
    Private Const FORCE_IMP As Short = 8
    ''' <summary>
    ''' The second dimension runs from 0 to 4, so each of the column constants below (1 to 4) is a
    ''' valid index into it.
    ''' </summary>
    Private mlByteCount(8, 4) As Integer
    Private Const BYTECNT As Short = 1
    Private Const CHKSUM As Short = 2
    Private Const CHKSUM13 As Short = 3
    Private Const CHKSUM23 As Short = 4
    ''' <summary>
    ''' These hold the severity-indicator settings stored in a binary file. ReadRGTFilev5 compares
    ''' them against the matching gclsRainTab values to decide whether to prompt the user.
    ''' </summary>
    Private miSpmEqType As Short
    Private miLoadType As Short
    Private mfThick As Single
    Private mfDiam As Single
    Private mdDepth As Double
    Private mdLen As Double
    Private mfMemTF As Single
    Private mfBendTF As Single
    Private mfYS As Single
    Private mfFrac As Single
    Private mbSNLinear As Boolean
    ''' <summary>
    ''' The stream and reader fields are shared by the read methods and are closed in each method's
    ''' Finally block.
    ''' </summary>
    Private m_fsInput As System.IO.FileStream
    Private m_frRead As System.IO.StreamReader
    Private m_brBinaryRead As System.IO.BinaryReader
    ''' <summary>
    ''' The two lists are kept parallel, so entry i of the pressures belongs with entry i of the
    ''' time strings.
    ''' </summary>
    Private mf_alPressure As New System.Collections.ArrayList
    Private ms_alTimeArr As New System.Collections.ArrayList
    Private miFrac As Integer

#Region " IDisposable Support "
    Private disposedValue As Boolean = False    ' To detect redundant calls

#End Region

    ''' <summary>
    ''' Uses legacy numbered-file input. Every value in the file is preceded by a label field, which
    ''' is read into sRead and discarded, so the file must follow this exact order.
    ''' </summary>
    Public Sub ReadGeoDefaults()

        Dim iFreeFile As Short
        Dim iIndex As Short
        Dim iSiIIndex As Short
        Dim sRead As String = ""
        Dim iShort As Short
        Dim iSiiFile As String
        Try

            iFreeFile = FreeFile()
            iSiiFile = My.Application.Info.DirectoryPath & "\FCGeoDefaults.txt"

            'read fcgeodefaults.txt

            FileOpen(iFreeFile, iSiiFile, OpenMode.Input)
            ' Reads the leading label before the short-input flag.
            Input(iFreeFile, sRead)

            'get shortinputfiles from geodatadef
            Input(iFreeFile, iShort)
            ' Only the value 1 sets the flag in both tables; any other number clears it in both.
            If iShort = 1 Then
                gclsFtgTab.bGeoDefShort = True
                gclsFracTab.bGeoDefShort = True
            Else
                gclsFtgTab.bGeoDefShort = False
                gclsFracTab.bGeoDefShort = False
            End If

            ' Reads 2 rows by 7 columns, which is 14 label/value pairs, followed by 11 pairs for
            ' the rain table.
            For iIndex = 1 To 2
                For iSiIIndex = 1 To 7
                    Input(iFreeFile, sRead)
                    Input(iFreeFile, gfGeoDefaults(iIndex, iSiIIndex))
                Next
            Next
            For iIndex = 1 To 11
                Input(iFreeFile, sRead)
                Input(iFreeFile, gclsRainTab(iIndex))
            Next
            ' For version 3, column 5 of both rows and the whole rain table are overwritten with
            ' fixed values, whatever the file held.
            If giVersion = 3 Then
                For iIndex = 1 To 2
                    gfGeoDefaults(iIndex, 5) = 12.0#
                Next
                gclsRainTab(1) = 0.0#
                gclsRainTab(2) = 8.74#
                gclsRainTab(3) = 762.0#
                gclsRainTab(4) = 762.0#
                gclsRainTab(5) = 0.1#
                gclsRainTab(6) = 0.5#
                gclsRainTab(7) = 359.0#
                gclsRainTab(8) = 0.25
                gclsRainTab(9) = 1.0#
                gclsRainTab(10) = 1.0#
                gclsRainTab(11) = 0.0#

            End If
        Catch excpt As Exception
            ' A missing file or a bad value anywhere lands here. ReadGeoDefsFail then rewrites all
            ' 14 geometry values and all 11 rain values, so nothing read before the failure
            ' survives.
            Dim iFiles(0) As Integer
            iFiles(0) = iFreeFile
            FileClose(iFiles)
            ReadGeoDefsFail()
        Finally
            Dim iFiles(0) As Integer
            iFiles(0) = iFreeFile
            FileClose(iFiles)
        End Try

    End Sub
    ''' <summary>
    ''' Sets the short flags, the flaw length, the full geometry table and the full rain table to
    ''' fixed defaults. It then hands them to clsFileIOWrite.SaveGeoDefaults.
    ''' </summary>
    Private Sub ReadGeoDefsFail()

        gclsFtgTab.bGeoDefShort = True
        gclsFracTab.bGeoDefShort = True
        ' SaveGeoDefaults writes the short flaw flag from iFlawLen.
        gclsFtgTab.iFlawLen = 1
        gfGeoDefaults(1, 1) = 1.0#
        gfGeoDefaults(1, 2) = 50.0#
        gfGeoDefaults(2, 1) = 4.5#
        gfGeoDefaults(2, 2) = 100.0#
        Dim iIndex As Short = 1
        ' Do...Loop While runs the body for rows 1 and 2, filling columns 3 to 7 of each row.
        Do
            gfGeoDefaults(iIndex, 3) = 650.0#
            gfGeoDefaults(iIndex, 4) = 1000.0#
            gfGeoDefaults(iIndex, 5) = 6.35#
            gfGeoDefaults(iIndex, 6) = 0.0#
            gfGeoDefaults(iIndex, 7) = 0.0#
            iIndex = iIndex + 1
        Loop While iIndex <= 2
        gclsRainTab(1) = 0.0#
        gclsRainTab(2) = 8.74#
        gclsRainTab(3) = 762.0#
        gclsRainTab(4) = 762.0#
        gclsRainTab(5) = 0.1#
        gclsRainTab(6) = 0.5#
        gclsRainTab(7) = 359.0#
        gclsRainTab(8) = 0.25
        gclsRainTab(9) = 1.0#
        gclsRainTab(10) = 1.0#
        gclsRainTab(11) = 0.0#


        'save the default file
        Dim clsWrite As New clsFileIOWrite
        clsWrite.SaveGeoDefaults()
        clsWrite = Nothing
    End Sub
    ''' <summary>
    ''' The length comes from the upper bound of mfPressure, so msTimeArr must be at least that
    ''' long. An empty array has an upper bound of -1, which leaves both lists empty.
    ''' </summary>
    Public Sub SetCsvVals()
        Dim lUpper As Long = gclsRainTab.mfPressure.GetUpperBound(0)
        mf_alPressure.Clear()
        ms_alTimeArr.Clear()
        Dim lIndex As Long = 0

        Do While lIndex <= lUpper
            mf_alPressure.Add(gclsRainTab.mfPressure(lIndex))
            ms_alTimeArr.Add(gclsRainTab.msTimeArr(lIndex))

            lIndex = lIndex + 1
        Loop

    End Sub
    ''' <summary>
    ''' The new arrays are sized from the time list, so the pressure list must hold at least as many
    ''' entries. With empty lists, alUpper is -1 and both arrays get zero length.
    ''' </summary>
    Public Sub GetCsvVals()
        Dim alUpper As Integer = ms_alTimeArr.Count - 1
        gclsRainTab.mfPressure = New Single(alUpper) {}
        gclsRainTab.msTimeArr = New String(alUpper) {}
        Dim iIndex As Integer = 0
        Do While iIndex <= alUpper
            gclsRainTab.mfPressure(iIndex) = CSng(mf_alPressure(iIndex))
            gclsRainTab.msTimeArr(iIndex) = CStr(ms_alTimeArr(iIndex))
            iIndex = iIndex + 1
        Loop

    End Sub
    ''' <summary>
    ''' Appends one CSV file to the shared lists. The file layout is: a first line that is skipped,
    ''' two lines whose first field is a start date and an end date, one line holding a single
    ''' number, and then time,value rows.
    ''' </summary>
    Public Sub ReadCsvFile(ByVal sFName As String, ByRef bReadFile As Boolean, _
        ByVal fConvFact As Single, ByVal iNumFiles As Short, ByVal iFileXofY As Short)
        Dim bCloseInput As Boolean = False
        Dim pBarDelta As Integer
        Dim ipBarVal As Integer
        Dim arrList As New System.Collections.ArrayList


        bCloseInput = False
        'calculate the progress bar values
        If iNumFiles = 1 Then
            pBarDelta = 100
            ipBarVal = 1
        Else
            pBarDelta = CType((100 / iNumFiles), Integer)
            ipBarVal = pBarDelta * (iFileXofY - 1)
            If pBarDelta <= 0 Then pBarDelta = 1
            If ipBarVal > 100 Then ipBarVal = 100
        End If
        If frmRainflow_Append.Visible Then frmRainflow_Append.pbAppend.Value = ipBarVal
        Try
            Dim sRead As String
            Dim pressVal As Single
            Dim fNewTime As Single
            Dim i As Integer
            Dim iListCount As Integer
            Dim iTotCount As Integer
            Dim iCount As Integer
            Dim iMax As Integer

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            '####  New Load File Incorporation  ####
            '# Only Implemented for Full Characterization (not historical)
            iTotCount = mf_alPressure.Count
            ' For version 3 the file must pass CkDemoCSVFile before it is opened. When
            ' frmRainflow_New is visible, a failure is signalled by disabling cmdRain, and
            ' bReadFile is left unchanged.
            If giVersion = 3 Then
                If frmRainflow_New.Visible Then frmRainflow_New.mbRunDemo = True
                Dim bRet = CkDemoCSVFile(sFName)
                If Not bRet Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    If frmRainflow_New.Visible Then
                        frmRainflow_New.cmdRain.Enabled = False
                        frmRainflow_New.mbRunDemo = False
                        Exit Sub
                    Else
                        bReadFile = False
                        Exit Sub
                    End If
                End If
            End If
            m_fsInput = New System.IO.FileStream(sFName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            m_frRead = New System.IO.StreamReader(m_fsInput)
            ' This is set only once both the stream and the reader exist, so Finally closes only
            ' what was opened.
            bCloseInput = True

            Dim sFirstDate As String
            Dim sSecondDate As String
            Dim sSplitArr() As String
            Dim sModDateArr() As String
            Dim bIsUSDate As Boolean = False
            Dim sNewModDate1 As String
            Dim sNewModDate2 As String
            Dim iElementStop As Integer

            '#### This is a hack for a customer ###
            sRead = m_frRead.ReadLine

            sRead = m_frRead.ReadLine

            sSplitArr = sRead.Split(",")

            ' A String is not formattable, so the format item leaves the text unchanged and
            ' sFirstDate is just the first field of the row.
            sFirstDate = String.Format("{0:U}", sSplitArr(0))

            sRead = m_frRead.ReadLine
            sSplitArr = sRead.Split(",")

            sSecondDate = String.Format("{0:U}", sSplitArr(0))

            sRead = m_frRead.ReadLine

            ' This number only paces the progress bar.
            fNewTime = CSng(sRead)

            ' The bar advances by one for every iListCount rows; for example, 500 with a delta of
            ' 25 gives one step every 20 rows. If this rounds to 0, iCount never matches it and
            ' the bar does not move.
            iListCount = CType(fNewTime / pBarDelta, Integer)
            iElementStop = iTotCount - 1
            iCount = 0
            ' When exactly one entry is held, both lists are reset to a single zero placeholder.
            ' Setting iElementStop to 1 keeps that placeholder out of the date swap below.
            If iTotCount = 1 Then
                'have only the first value in the original file - because it may have no time value specified.
                ' This is really the rain wall value - fix it
                mf_alPressure.Clear()
                ms_alTimeArr.Clear()
                mf_alPressure.Add(0)
                ms_alTimeArr.Add(0)
                iTotCount = 0
                iElementStop = 1
            End If
            'end of the "hack" for the customer
            Dim sDateFormat As String
            Dim sSpitDate() As String

            ' After the loop, iTotCount equals the last index of ms_alTimeArr. For example, 5 held
            ' rows plus 3 new rows gives 4 + 3 = 7.
            If iTotCount > 0 Then iTotCount -= 1
            Do While Not m_frRead.EndOfStream

                iTotCount += 1
                iCount += 1
                If iCount = iListCount Then
                    ipBarVal += 1
                    If frmRainflow_Append.Visible Then
                        If ipBarVal > 100 Then ipBarVal = 100
                        frmRainflow_Append.pbAppend.Value = ipBarVal
                        iCount = 0
                        System.Windows.Forms.Application.DoEvents()
                    End If
                End If

                sRead = m_frRead.ReadLine
                sSplitArr = sRead.Split(",")
                ' A row with an empty time or value ends the read and drops the rest of the file.
                ' The counter is undone because that row is never stored.
                If sSplitArr(0).Length = 0 Or sSplitArr(1).Length = 0 Then
                    iTotCount -= 1
                    Exit Do
                End If

                ' Times are stored as text at once, while values are buffered in arrList so they
                ' can be scaled after the loop.
                ms_alTimeArr.Add(sSplitArr(0))
                arrList.Add(sSplitArr(1))

            Loop

            'os dateformat
            sDateFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
            ' bIsUSDate is set when the culture's short date pattern starts with a day. In that
            ' case the first two slash-separated fields are swapped, for example "03/04/2021
            ' 10:00" becomes "04/03/2021 10:00". Field 2 carries the year together with the time.
            sSpitDate = sDateFormat.Split("/")
            If CType(sSpitDate(0).ElementAt(0), String) = "d" Then
                bIsUSDate = True
            Else
                bIsUSDate = False
            End If
            If bIsUSDate Then

                sSplitArr = sFirstDate.Split("/")
                sNewModDate1 = sSplitArr(0)
                sNewModDate2 = sSplitArr(1)
                sFirstDate = sNewModDate2 & "/" & sNewModDate1 & "/" & sSplitArr(2)

                sSplitArr = sSecondDate.Split("/")
                sNewModDate1 = sSplitArr(0)
                sNewModDate2 = sSplitArr(1)
                sSecondDate = sNewModDate2 & "/" & sNewModDate1 & "/" & sSplitArr(2)

                ' When two or more rows were already held, the start moves to the first row this
                ' call appended, so earlier rows keep the order they already have.
                If mf_alPressure.Count > 1 Then iElementStop += 1
                ' Continuing the example of 5 held rows and 3 new ones: iElementStop becomes 5 and
                ' the loop runs over indices 5 to 7, which are exactly the new rows.
                For i = iElementStop To iTotCount
                    sRead = CStr(ms_alTimeArr(i))

                    sSplitArr = sRead.Split("/")

                    sNewModDate1 = sSplitArr(0)
                    sNewModDate2 = sSplitArr(1)

                    ms_alTimeArr(i) = sNewModDate2 & "/" & sNewModDate1 & "/" & sSplitArr(2)
                Next

            End If

            iMax = CType(arrList.Count - 1, Integer)
            For i = 0 To iMax
                ' Each value is parsed and multiplied by fConvFact, so "100" with a factor of 0.5
                ' is stored as 50.
                pressVal = CType(arrList(i), Single) * fConvFact
                mf_alPressure.Add(pressVal)
            Next

            'date validation
            Dim dtStart As Date
            Dim dtEnd As Date
            Dim fTimeArg As Single

            Dim sShort As String
            Try
                ' After the earlier swap, a second field above 12 cannot be a month, so the header
                ' date is swapped back. For example, "25/03/2021" becomes "03/25/2021" and then
                ' returns to "25/03/2021".
                If bIsUSDate Then

                    sSplitArr = sFirstDate.Split("/")
                    sNewModDate1 = sSplitArr(0)
                    sNewModDate2 = sSplitArr(1)
                    If CType(sNewModDate2, Double) > 12 Then
                        sFirstDate = sNewModDate2 & "/" & sNewModDate1 & "/" & sSplitArr(2)
                    End If
                    sSplitArr = sSecondDate.Split("/")
                    sNewModDate1 = sSplitArr(0)
                    sNewModDate2 = sSplitArr(1)
                    If CType(sNewModDate2, Double) > 12 Then
                        sSecondDate = sNewModDate2 & "/" & sNewModDate1 & "/" & sSplitArr(2)
                    End If
                End If
                ' CDate parses with the current culture. If either date fails, the message below
                ' is shown, but the lists already hold this file's rows.
                dtStart = CDate(String.Format("{0:s}", sFirstDate))
                dtEnd = CDate(String.Format("{0:s}", sSecondDate))
                ' This is set only when both header dates parse.
                gclsRainTab.mbReadCSV = True
            Catch
                Dim info As System.Globalization.DateTimeFormatInfo = My.Computer.Info.InstalledUICulture.DateTimeFormat
                Dim sShort1 As String = info.ShortDatePattern
                sShort = sShort1 & " h:mm"
                Dim sMsg As String = "Please format the date in your csv file as " & sShort
                MessageBox.Show(sMsg, "Date Format Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                bReadFile = False
                System.Windows.Forms.Cursor.Current = Cursors.Arrow
                Exit Sub
            End Try
            ' This is the elapsed days between the header dates; for example, 1 Jan 00:00 to 2 Jan
            ' 12:00 gives 1.5. The difference is taken in Double and only then rounded to
            ' Single.
            fTimeArg = CSng(dtEnd.ToOADate - dtStart.ToOADate)
            ' The elapsed days accumulate across appended files, starting from the stored time
            ' that ReadRGTFilev5 copies into fNewTime.
            gclsRainTab.fNewTime = gclsRainTab.fNewTime + fTimeArg

            ' The base date only ever moves earlier, so sHistBaseDt must already hold text that
            ' parses as a date.
            If CType(sFirstDate, DateTime) < CType(gclsRainTab.sHistBaseDt, DateTime) Then
                gclsRainTab.sHistBaseDt = sFirstDate
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Arrow

        Catch excpt As Exception
            ' This catches any other failure, such as a missing file, a short header, a row
            ' without a comma or a non-numeric value. Exit Sub still runs Finally, which closes
            ' the streams.
            Dim sMsg As String = "Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & "Please check your file and Retry load characterization."
            MessageBox.Show(sMsg, "Read File Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bReadFile = False
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
            Exit Sub
        Finally
            If bCloseInput Then
                m_frRead.Close()
                m_fsInput.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Reads a binary file in a fixed order: version, maximum pressure, units, time, description,
    ''' file list, time steps, max/min history, rain maximum, severity-indicator type and values,
    ''' and load type. This method never sets bReadFile to True.
    ''' </summary>
    Public Sub ReadRGTFilev5(ByVal sfname As String, ByRef ioldloadtype As Short, _
        Optional ByRef iLoadType As Short = 0, Optional ByRef bReadFile As Boolean = False)
        Dim i As Integer
        Dim iNumFiles As Integer
        Dim lFileCount As Integer
        Dim sVersion As String
        Dim iTransFlag As Short
        Dim bFirstTime As Boolean
        Dim lRecCount As Long
        Dim sb As System.Text.StringBuilder
        Dim sSSI As String
        Dim sForm As String
        Dim sxDateJunk As String
        Dim sTemp1 As String
        Dim sInputMsg As String

        Try
            ' This code must match the Save code with the section in subroutine  frmMain_New.SaveRFGFile(ByVal sName As String) Handles cmdSaveFileName.Click

            m_fsInput = New System.IO.FileStream(sfname, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            m_brBinaryRead = New System.IO.BinaryReader(m_fsInput)
            sVersion = m_brBinaryRead.ReadString

            With gclsRainTab
                .fMaxP = m_brBinaryRead.ReadSingle   ' gclsRainTab.fMaxP
                'a1
                .sOldUnits = m_brBinaryRead.ReadString
                .sRainUnits = .sOldUnits
                ' The units "psi", "lbf-in" and "lbf", in any case, set iLoadUnits to 1; all other
                ' units set it to 0.
                If .bRainView Then
                    If .sRainUnits.ToLower = "psi" Or .sRainUnits.ToLower = "lbf-in" Or .sRainUnits.ToLower = "lbf" Then
                        .iLoadUnits = 1
                    Else
                        .iLoadUnits = 0
                    End If
                End If
                'a2
                .fOldTime = m_brBinaryRead.ReadSingle
                ' Total time and new time both start from the stored time, so ReadCsvFile can add
                ' each appended file's elapsed days to fNewTime.
                .fTotalTime = .fOldTime
                .fNewTime = .fOldTime
                'a3
                .sDescription = m_brBinaryRead.ReadString
                'a4
                iNumFiles = m_brBinaryRead.ReadInt32
                ' ReDim gives iNumFiles + 1 slots; the names go into slots 1 to iNumFiles.
                ReDim .msFileList(iNumFiles)
                'a5
                If .iFormSwitch = 1 Then
                    frmRainflow_Append.lstPressureList.Items.Clear()
                End If
                For i = 1 To iNumFiles
                    .sFileList(i) = m_brBinaryRead.ReadString
                    If .iFormSwitch = 1 Then
                        ' InStrRev returns the 1-based position of the last backslash, which is
                        ' also the 0-based start of the name. For example, "C:\data\a.csv" gives
                        ' 8, and Substring(8) is "a.csv". A path with no backslash is kept whole.
                        sTemp1 = .sFileList(i).Substring(InStrRev(.sFileList(i), "\"))
                        frmRainflow_Append.lstPressureList.Items.Add(sTemp1)
                    End If
                Next

                'a6
                lFileCount = m_brBinaryRead.ReadInt32
                ReDim .msTimeStep(lFileCount)
                ReDim .mfMaxMinHistory(lFileCount)
                lRecCount = 0
                sb = New System.Text.StringBuilder
                bFirstTime = False
                sxDateJunk = ""
                ' The writer must store all time-step strings first and then all max/min values,
                ' because they are read in two separate passes.
                For i = 1 To lFileCount
                    .sTimeStep(i) = m_brBinaryRead.ReadString
                Next
                For i = 1 To lFileCount

                    .fMaxMinHistory(i) = m_brBinaryRead.ReadSingle
                Next
                GetEarlyBaseDt(lFileCount)

                .lRainPMax = m_brBinaryRead.ReadInt64

                'a7
                iTransFlag = 7
                miSpmEqType = m_brBinaryRead.ReadInt32
                ' When the user answers Yes to the prompt, SetQYEVals is skipped.
                If miSpmEqType = -1 Then 'no spm stored make it show the message
                    If frmMain.chkLoadQYC.CheckState = CheckState.Checked Then
                        iTransFlag = MessageBox.Show("The old analysis shows that the Spectrum Severity Indicator was not applied but is now selected." & vbNewLine & vbNewLine & "Calculate Spectrum Severity?", "SSI Information", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    End If
                    If iTransFlag = 7 Then
                        .SetQYEVals()
                    End If
                Else
                    GetSpmEqVals_v5()
                    If miSpmEqType = 0 Or miSpmEqType = 1 Then
                        ' Depth and length are rounded to three decimals and yield to one decimal
                        ' through text before comparing. For example, 1.23449 becomes 1.234, so
                        ' tiny differences do not trigger a prompt.
                        Dim Fdepth As Double = CDbl(mdDepth.ToString("#.000"))
                        Dim ldepth As Double = CDbl(.dQYCDepth.ToString("#.000"))
                        Dim Flen As Double = CDbl(mdLen.ToString("#.000"))
                        Dim llen As Double = CDbl(.dQYCLength.ToString("#.000"))
                        Dim FYS As Single = CType(mfYS.ToString("#.0"), Single)
                        Dim lYS As Single = CType(.fQYCys.ToString("#.0"), Single)
                        If (miSpmEqType < 2 And .iQYType = 2) Or (.iQYType.ToString <> miSpmEqType.ToString) Or (mfThick.ToString <> .fQYCThick.ToString) _
                            Or (mfDiam.ToString <> .fQYCDiam.ToString) Or (Fdepth <> ldepth) Or (Flen <> llen) Or (FYS <> lYS) _
                            Or (mfFrac.ToString <> .fQYCFraction.ToString) Then
                            'a7c
                            sSSI = GetFileMsgBoxStr()
                            sForm = GetFormMsgBoxStr()
                            sInputMsg = "The Spectrum Severity Indicator values from the file do not equal the form values." & vbNewLine & vbNewLine & "File Values: " & vbNewLine & sSSI _
                              & "Form Values: " & vbNewLine & sForm _
                              & "Select YES to keep the FILE values." & vbNewLine & "Select NO to keep the FORM values." _
                              & vbNewLine & "Select CANCEL for NEITHER."

                            iTransFlag = MessageBox.Show(sInputMsg, "SSI Information", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                        End If
                    ElseIf miSpmEqType = 2 And .iQYType < 2 Or mbSNLinear <> .bQYSNLinear Or mfMemTF <> .fQYSNMemTF Or mfBendTF <> .fQYSNBendTF Or mfYS <> .fQYCys Or mfFrac <> .fQYCFraction Then
                        'a7c
                        sSSI = GetFileMsgBoxStr()
                        sForm = GetFormMsgBoxStr()
                        If mbSNLinear <> .bQYSNLinear Or mfMemTF <> .fQYSNMemTF Or mfBendTF <> .fQYSNBendTF Or mfYS <> .fQYCys Or mfFrac <> .fQYCFraction Then
                            sInputMsg = "The Spectrum Severity Indicator values from the file do not equal the form values." & vbNewLine & vbNewLine & "File Values: " & vbNewLine & sSSI _
                              & "Form Values: " & vbNewLine & sForm _
                              & "Select YES to keep the FILE values." & vbNewLine & "Select NO to keep the FORM values." _
                              & vbNewLine & "Select CANCEL for NEITHER."

                            iTransFlag = MessageBox.Show(sInputMsg, "SSI Information", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information)
                        End If
                    End If
                    ' Yes applies the file values, Cancel calls SetQYEVals, and No leaves
                    ' everything unchanged.
                    If iTransFlag = 6 Then 'use the file values
                        SetSpmEqVals()
                    ElseIf iTransFlag = 2 Then
                        .SetQYEVals()
                    End If
                End If
                ' The load type is the last field. It goes to SetLoadType when iFormSwitch is 0
                ' and otherwise to SetoldLoadType, which also receives the ByRef ioldloadtype.
                miLoadType = m_brBinaryRead.ReadInt32
                If .iFormSwitch = 0 Then
                    SetLoadType(miLoadType)
                Else
                    SetoldLoadType(miLoadType, ioldloadtype)
                End If
                If .iFormSwitch <> 0 Then
                    frmRainflow_Append.lblOldUnits.Text = .sOldUnits
                    frmRainflow_Append.txtDescription.Text = .sDescription
                    frmRainflow_Append.lblTotaltime.Text = Math.Round(.fOldTime, 2).ToString
                End If
                ' This is set only after every field has been read.
                .bResetRainTab = True
            End With

        Catch excpt As Exception
            ' On any failure, bReadFile is set to False. The Finally block then closes whichever
            ' reader and stream fields are not Nothing.
            Dim sMsg As String = "Error Number " & CStr(Err.Number) & " " & Err.Description & vbCrLf & "Please check your file and Retry."
            MessageBox.Show(sMsg, "Error Reading File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bReadFile = False
            Exit Sub
        Finally
            If m_brBinaryRead IsNot Nothing Then m_brBinaryRead.Close()
            If m_fsInput IsNot Nothing Then m_fsInput.Close()
        End Try

    End Sub

End Class
