Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class clsFileIORead
	Implements IDisposable
    '___GLOBALLY ACCESSIBLE VARIABLES___'
    'Batch Data'

    ''' <summary>
    ''' Fills one record from the sequential file iFNum, which must already be open for input. Each
    ''' Input call takes the next delimited value, so the order below must match the writer field
    ''' for field. Inserting, dropping or reordering one call shifts every later value into the
    ''' wrong field.
    ''' </summary>
    Private Sub GetRegularBatch(ByVal iFNum As Short, ByVal sAnalysName As String, ByVal iFormul As Short)
        ' The target is gutBatch(miFrac - 1). For example, miFrac = 3 fills gutBatch(2). miFrac
        ' must be at least 1 before the call, because 0 gives index -1 and the access fails.
        With gutBatch(miFrac - 1)
            ' The name and formulation come from the caller, not from this part of the record.
            .sAnalysisName = sAnalysName
            .iFormulation = iFormul
            ' If a value cannot be converted to its field's type, or the file ends early, Input
            ' raises an error. Fields already read stay changed, so the record is left partly
            ' overwritten.
            VB.FileSystem.Input(iFNum, .iUnits)
            VB.FileSystem.Input(iFNum, .iSectionType)
            VB.FileSystem.Input(iFNum, .iFlawType)
            VB.FileSystem.Input(iFNum, .iCSLoadType)
            VB.FileSystem.Input(iFNum, .iCSInOut)
            VB.FileSystem.Input(iFNum, .iOrientationType)
            VB.FileSystem.Input(iFNum, .iLocation)
            VB.FileSystem.Input(iFNum, .iRelativeOrient)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fDepth)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fLength)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fDiameter)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fPlateWidth)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fThickness)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fFlawDepth)
            ' String fields end at the next comma or line end unless the text is quoted in the
            ' file. A name containing an unquoted comma splits and shifts the rest of the record.
            VB.FileSystem.Input(iFNum, .sMatName)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac).dCbatch. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .dCbatch)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac).dm. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .dm)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac).dC2batch. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .dC2batch)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac).dm2. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .dm2)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac).dDeltaK. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .dDeltaK)
            VB.FileSystem.Input(iFNum, .fYS)
            VB.FileSystem.Input(iFNum, .fUTS)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fCTOD)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fE)
            VB.FileSystem.Input(iFNum, .fCVN)
            VB.FileSystem.Input(iFNum, .fCVNArea)
            VB.FileSystem.Input(iFNum, .fPoisson)
            ' The WM fields follow directly after the base-material fields, in the same yield,
            ' tensile and CTOD order.
            VB.FileSystem.Input(iFNum, .sMatNameWM)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fYSWM)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(), dCWM(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fUTSWM)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fCTODWM)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .sStressStrainFile)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .sSpmFile)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fMemTF)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fBendTF)
            VB.FileSystem.Input(iFNum, .fMeanStress)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fPriMem)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fPriBend)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fMaxMemMech)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fMaxBendMech)
            VB.FileSystem.Input(iFNum, .fSecMem)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fSecBend)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .iDKThresh)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .iSpmRandom)
            ' These three values are always read, whatever iSpmRandom or iDKThresh hold.
            VB.FileSystem.Input(iFNum, .fExTime)
            VB.FileSystem.Input(iFNum, .fExPrange)
            VB.FileSystem.Input(iFNum, .fExFreq)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(miFrac). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fGeoLmt)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .fTimeLmt)
            ' The four fPSF values are read in a, y, d, s order, and the file must store them that
            ' way.
            VB.FileSystem.Input(iFNum, .fPSFa)
            VB.FileSystem.Input(iFNum, .fPSFy)
            VB.FileSystem.Input(iFNum, .fPSFd)
            VB.FileSystem.Input(iFNum, .fPSFs)
            VB.FileSystem.Input(iFNum, .iLBB)
            'UPGRADE_WARNING: Couldn't resolve default property of object gutBatch(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            VB.FileSystem.Input(iFNum, .iSCF)
            ' The three factors are read whether or not iSCF selects them, so the file carries
            ' them in every record.
            VB.FileSystem.Input(iFNum, .f_ktm)
            VB.FileSystem.Input(iFNum, .f_ktb)
            VB.FileSystem.Input(iFNum, .f_km)
            ' The retardation values that follow are read regardless of iFtgRetard. Records
            ' without retardation still need placeholder values here.
            VB.FileSystem.Input(iFNum, .iFtgRetard)
            VB.FileSystem.Input(iFNum, .fRtdMeanMem)
            VB.FileSystem.Input(iFNum, .fRtdMeanBend)
            VB.FileSystem.Input(iFNum, .iRtdLdEvent)
            ' This is the last field of the record. The next Input on iFNum starts on the
            ' following record.
            VB.FileSystem.Input(iFNum, .fRtdParam)

            Exit Sub

        End With

    End Sub
    '*** From VBToC++ utilities

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls skip all cleanup. disposedValue is set afterwards on every call.
        If Not Me.disposedValue Then
            ' The lists are cleared only on the explicit Dispose path. Both lists must be assigned
            ' by then, because Clear on Nothing throws.
            If disposing Then
                mf_alPressure.Clear()
                ms_alTimeArr.Clear()
            End If

            ' The references are dropped on both paths, so any later use of the lists in this
            ' object needs a new assignment.
            Me.mf_alPressure = Nothing
            Me.ms_alTimeArr = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    '   Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Cleanup runs with disposing = True. SuppressFinalize then tells the garbage collector
        ' not to finalize this object.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
'*** From VBToC++ utilities
