' Runs the rainflow analysis for one batch line, copying that line's settings from the global
' batch table gutLOADBatch into the shared gclsRainTab and gclsFtgTab objects. DoBatchRainflow
' drives the steps in a fixed order: reset shared arrays, apply the settings and build the sorted
' CSV path list, read the files, run the calculation, then set bin sizes, chart and save result
' files. Each step runs only if the one before it left bContinue True. Data moves between steps
' through those globals and through msCSVFiles, which SetRainflowCalcVars fills and ReadCSVFiles
' reads.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Public Class clsBatchRainflow
    Implements IDisposable
    ''' <summary>
    ''' Holds the sorted full CSV paths for the current batch line, indexed in the same range as
    ''' that line's sFileName array.
    ''' </summary>
    Private mfConversFact As Single
    Private mbReadFile As Boolean
    Private msCSVFiles() As String
    ''' <summary>
    ''' Success or failure is reported to the caller through the ByRef bContinue flag, which ends
    ''' False at the first stage that fails.
    ''' </summary>
    Public Function DoBatchRainflow(ByRef bContinue As Boolean, ByVal fBatchline As Single) As Boolean
        Dim clsCalcRain As clsCalcRain
        Call ResetBatchRainflow()
        bContinue = SetRainflowCalcVars(fBatchline)
        ' ReadCSVFiles depends on msCSVFiles, which SetRainflowCalcVars has just filled.
        If bContinue Then bContinue = ReadCSVFiles(fBatchline)
        If bContinue Then
            clsCalcRain = New clsCalcRain
            ' SetCalcVars must come before RainflowNew, and results are copied back with
            ' GetCalcVars only when the calculation succeeded; the calculator is disposed either
            ' way.
            Call clsCalcRain.SetCalcVars()
            Dim bCalcWorked As Boolean
            bCalcWorked = clsCalcRain.RainflowNew(True)
            bContinue = bCalcWorked
            If bCalcWorked Then
                Call clsCalcRain.GetCalcVars()
            End If
            clsCalcRain.Dispose()
            clsCalcRain = Nothing
        End If
        If bContinue Then
            ' SetGlobRainVars copies values such as fNewTime and fNewMaxP that the calculation
            ' produced, so it must run after GetCalcVars and before charting and saving.
            Call SetGlobRainVars(fBatchline)
            Call gclsRainTab.ChartHistogram(1)
            Call BatchSaveRainFiles(fBatchline)
        End If
    End Function
    ''' <summary>
    ''' Shrinks the shared history arrays to a single element and zeroes the range maxima, so
    ''' nothing from a previous batch line carries over; fPTAbsMaxRg later feeds the default
    ''' load-rate bin.
    ''' </summary>
    Private Sub ResetBatchRainflow()
        With gclsRainTab
            ReDim .msTimeStep(0)
            ReDim .mfMaxMinHistory(0)
            ReDim .msTimeArr(0)
            ReDim .mfPressure(0)
            ReDim .msTimeArr(0)
            Call .ResetRGTRainVars()
            .fPTAbsMaxRg = 0
            .fRratioAbsMaxRg = 0
        End With
    End Sub
    ''' <summary>
    ''' Returns True only when every setting is applied and the path list is built and sorted; any
    ''' exception gives False.
    ''' </summary>
    Public Function SetRainflowCalcVars(ByVal fBatchline As Single) As Boolean
        Try
            SetRainflowCalcVars = False
            Dim lLoop As Integer
            ' The Single batch line number is implicitly converted to Integer for indexing, for
            ' example 2.0 becomes 2.
            lLoop = fBatchline
            ' A unit code of 1 selects SI (iLoadUnits 0); any other code selects 1.
            If gutLOADBatch(lLoop).iUnits = 1 Then 'SI Units
                gclsRainTab.iLoadUnits = 0
            Else
                gclsRainTab.iLoadUnits = 1
            End If
            Call SetUnitConversionsVars(gclsRainTab.iLoadUnits)
            ' Load type 4 is handled as stress (type 1) and scaled by the entry's own fConvFact;
            ' for example type 4 with fConvFact 2.5 gives iLoadType 1, factor 2.5 and units MPa or
            ' psi. Other types use factor 1.
            If gutLOADBatch(lLoop).iLoadType = 4 Then
                gclsRainTab.iLoadType = 1
            Else
                gclsRainTab.iLoadType = gutLOADBatch(lLoop).iLoadType
            End If
            If gutLOADBatch(lLoop).iLoadType = 4 Then
                gclsRainTab.fOtherConvFact = gutLOADBatch(lLoop).fConvFact
            Else
                gclsRainTab.fOtherConvFact = 1
            End If
            ' A load type outside 0 to 3 leaves sRainUnits unchanged.
            If gclsRainTab.iLoadType = 0 Then 'Pressure
                If gclsRainTab.iLoadUnits = 0 Then
                    gclsRainTab.sRainUnits = "kPa"
                Else
                    gclsRainTab.sRainUnits = "psi"
                End If
            ElseIf gclsRainTab.iLoadType = 1 Then 'Stress
                If gclsRainTab.iLoadUnits = 0 Then
                    gclsRainTab.sRainUnits = "MPa"
                Else
                    gclsRainTab.sRainUnits = "psi"
                End If
            ElseIf gclsRainTab.iLoadType = 2 Then 'Axial Force
                If gclsRainTab.iLoadUnits = 0 Then
                    gclsRainTab.sRainUnits = "N"
                Else
                    gclsRainTab.sRainUnits = "lbf"
                End If
            ElseIf gclsRainTab.iLoadType = 3 Then 'Bending Moment
                If gclsRainTab.iLoadUnits = 0 Then
                    gclsRainTab.sRainUnits = "N-mm"
                Else
                    gclsRainTab.sRainUnits = "lbf-in"
                End If
            End If
            If gclsRainTab.iLoadUnits = 0 Then
                gclsRainTab.sOldUnits = gclsRainTab.sRainUnits
            End If
            ' When iSSI is 1, analysis types 0 and 1 take section geometry from the entry. Any
            ' other type takes fixed S-N material constants instead.
            If gutLOADBatch(lLoop).iSSI = 1 Then
                gclsRainTab.bQYC = True
                gclsRainTab.iFtgForm = 0
                gclsRainTab.iQYType = gutLOADBatch(lLoop).iSSIAnal
                If gclsRainTab.iQYType = 0 Or _
                            gclsRainTab.iQYType = 1 Then
                    gclsRainTab.fQYCThick = gutLOADBatch(lLoop).fThick
                    gclsRainTab.fQYCDiam = gutLOADBatch(lLoop).fDiamOrPlateW
                    gclsFtgTab.fPipeDForm = gclsRainTab.fQYCDiam
                    ' Type 1 reuses the diameter field as plate width and also passes the
                    ' thickness to gclsFtgTab.
                    If gclsRainTab.iQYType = 1 Then
                        gclsRainTab.fQYCWidth = gutLOADBatch(lLoop).fDiamOrPlateW
                        gclsFtgTab.fWallThickForm = gclsRainTab.fQYCThick
                    End If
                    gclsRainTab.dQYCDepth = gutLOADBatch(lLoop).fDepth
                    gclsFtgTab.md_aDepth(1) = gclsRainTab.dQYCDepth
                    gclsRainTab.dQYCLength = gutLOADBatch(lLoop).fLength
                    gclsFtgTab.md_cLength(1) = gclsRainTab.dQYCLength
                    gclsRainTab.fQYSNMemTF = 1
                    gclsRainTab.fQYSNBendTF = 0
                Else
                    ' Slope 3 and a 1E7 cycle limit are fixed, and the intercept depends on the
                    ' unit system. An iLinear of 0 means a linear curve with no second slope; any
                    ' other value sets the second slope to 5.
                    gclsRainTab.fSNMtlSlope = 3
                    gclsRainTab.dSNMtlCycleLmt = 1.0E+007
                    If gclsRainTab.iLoadUnits = 0 Then
                        gclsRainTab.fSNMtlIntcpt = 12.237
                    Else
                        gclsRainTab.fSNMtlIntcpt = 9.731443
                    End If
                    If gutLOADBatch(lLoop).iLinear = 0 Then
                        gclsRainTab.bQYSNLinear = True
                    Else
                        gclsRainTab.bQYSNLinear = False
                    End If
                    gclsFtgTab.bSNLinear = gclsRainTab.bQYSNLinear
                    If gclsRainTab.bQYSNLinear = True Then
                        gclsRainTab.fSNMtlSlope2 = 0
                    Else
                        gclsRainTab.fSNMtlSlope2 = 5
                    End If
                    gclsRainTab.fQYSNMemTF = gutLOADBatch(lLoop).fMemTF
                    gclsRainTab.fQYSNBendTF = gutLOADBatch(lLoop).fBendTF
                End If
                gclsRainTab.fQYCys = gutLOADBatch(lLoop).fYS
                gclsFtgTab.fYs = gclsRainTab.fQYCys
                ' The fraction is entered as a percentage, so 50 becomes 0.5.
                gclsRainTab.fQYCFraction = gutLOADBatch(lLoop).fFrac / 100
            Else
                gclsRainTab.bQYC = False
            End If
            gclsRainTab.sDescription = "Batch: " & gutLOADBatch(lLoop).sCaseName
            Dim utCSVFiles() As String
            ' Each path is the folder string joined directly to the file name with no separator
            ' added, so sFilePath must already end with one.
            ReDim utCSVFiles(gutLOADBatch(lLoop).sFileName.GetUpperBound(0))
            Dim iLoop As Integer
            For iLoop = 0 To gutLOADBatch(lLoop).sFileName.GetUpperBound(0)
                utCSVFiles(iLoop) = gutLOADBatch(lLoop).sFilePath & gutLOADBatch(lLoop).sFileName(iLoop)
            Next iLoop
            ' The result is set True before the sort call, which is passed the result variable
            ' along with the path array.
            SetRainflowCalcVars = True
            gclsRainTab.SortCSVFilesByDate(utCSVFiles, SetRainflowCalcVars, 0)
            msCSVFiles = utCSVFiles
        Catch ex As Exception
            SetRainflowCalcVars = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the sorted files one at a time, passing the total file count and the current index to
    ''' the reader. Stops at the first file that leaves mbReadFile False, and returns that flag.
    ''' </summary>
    Private Function ReadCSVFiles(ByVal fBatchline As Single) As Boolean
        mbReadFile = True
        Dim clsFileIORead As clsFileIORead = New clsFileIORead
        Dim iFile As Short
        Dim sFile As String
        For iFile = 0 _
                To UBound(gutLOADBatch(fBatchline).sFileName)
            sFile = msCSVFiles(iFile)
            gclsRainTab.bRGMFile = False
            Call clsFileIORead.SetCsvVals()
            Call clsFileIORead.ReadCsvFile(sFile, mbReadFile, gclsRainTab.fOtherConvFact, gutLOADBatch(fBatchline).sFileName.GetLength(0), iFile)
            Call clsFileIORead.GetCsvVals()
            ' An empty True branch means the loop carries on while reading succeeds and exits on
            ' the first failure.
            If mbReadFile Then
            Else
                Exit For
            End If
        Next iFile
        clsFileIORead.Dispose()
        clsFileIORead = Nothing
        ReadCSVFiles = mbReadFile
    End Function
    ''' <summary>
    ''' A positive fNewTime replaces the total time; otherwise fNewTime takes the old total. A zero
    ''' bin size in the batch entry selects a default: GetBinRng of the absolute maximum range, 0.1
    ''' for R-ratio, or a tenth of fPTAbsMaxRg for load rate (250 gives 25).
    ''' </summary>
    Private Sub SetGlobRainVars(ByVal fBatchline As Single)
        With gclsRainTab
            If .fNewTime > 0 Then
                .fTotalTime = .fNewTime
            Else
                .fNewTime = .fTotalTime
            End If
            .fMaxP = .fNewMaxP
            .fMeanPressure = .fNewMeanPressure
            .fMaxrange = .fNewMaxRange
            If gutLOADBatch(fBatchline).fBinSz <> 0 Then
                .fDBIN = gutLOADBatch(fBatchline).fBinSz
                ' The range bin size chosen here is also shown in the main form's text box.
                frmMain.txtRainBinRange.Text = gutLOADBatch(fBatchline).fBinSz
            Else
                Dim fValue As Single
                fValue = GetBinRng(gclsRainTab.fAbsMaxRange)
                gclsRainTab.fDBIN = fValue
                frmMain.txtRainBinRange.Text = fValue
            End If
            If gutLOADBatch(fBatchline).fRratioBinSz <> 0 Then
                .fRRatioBin = gutLOADBatch(fBatchline).fRratioBinSz
            Else
                .fRRatioBin = 0.1
            End If
            If gutLOADBatch(fBatchline).fPTBinSz <> 0 Then
                .fLoadRateBin = gutLOADBatch(fBatchline).fPTBinSz
            Else
                .fLoadRateBin = .fPTAbsMaxRg / 10
            End If
        End With
    End Sub
    Private Sub BatchSaveRainFiles(ByVal fBatchline As Single)
        ' Any failing statement below is skipped silently and the remaining saves still run.
        On Error Resume Next
        With gclsRainTab
            .msFileList = gutLOADBatch(fBatchline).sFileName
            ' ReDim without Preserve gives a cleared array one slot longer than the name list, so
            ' the names land in slots 1 onward; three names fill slots 1 to 3 and leave slot 0
            ' empty.
            ReDim .msFileList(UBound(gutLOADBatch(fBatchline).sFileName) + 1)
            Dim iFile As Short
            For iFile = 0 To UBound(gutLOADBatch(fBatchline).sFileName)
                .msFileList(iFile + 1) = gutLOADBatch(fBatchline).sFileName(iFile)
            Next iFile
            Dim sFilePath As String
            ' Both output files are named after the case and written into the batch line's source
            ' folder.
            sFilePath = gutLOADBatch(fBatchline).sFilePath & gutLOADBatch(fBatchline).sCaseName & ".rgt"

            Dim clsFile As clsFileIOWrite
            clsFile = New clsFileIOWrite
            Call clsFile.SaveRGTFile(sFilePath, fBatchline)
            sFilePath = gutLOADBatch(fBatchline).sFilePath & gutLOADBatch(fBatchline).sCaseName & ".spm"
            Dim iPCount As Short
            ' The upper bound of mfPrange is passed to the .spm writer as the point count.
            iPCount = gclsRainTab.mfPrange.GetUpperBound(0)
            Call clsFile.SaveSpmFile(sFilePath, iPCount, fBatchline)
            clsFile = Nothing
        End With
    End Sub
    ''' <summary>
    ''' Only marks the instance as disposed; the class releases no resources here.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
