''' <summary>
''' Computes S-N fatigue damage for a spectrum of pressure ranges by summing cycle-ratio damage,
''' then turns that damage into a time to failure or an equivalent cycle count. SetSNVars must run
''' first, to copy inputs from the shared gclsFtgTab object into the public fields. CalcSNDamage
''' then goes through stress ranges, endurance stress, the damage sum, an optional extreme-load step
''' and the final result. GetSNCalcVars copies the results back to gclsFtgTab. The private helpers
''' pass their work through the shared fields, and in batch mode errors go to msBatchQA instead of
''' message boxes.
''' </summary>
Public Class clsCalcSN
  Implements IDisposable

  ''' <summary>
  ''' Applied stress range for each spectrum bin, filled by SetStressRange from index 1 up; index 0
  ''' is left at zero and never read by GetMinersSum.
  ''' </summary>
  Private mfSNStressRng() As Single
  Public mfMembraneFunc As Single
  Public mfBendingFunc As Single
  Public mbRunFtgSpmEq As Boolean
  Public mfPrange() As Single
  Public miUnits As Short
  Public mfSCFKg As Single
  Public mfSCFKw As Single
  Public mfSCFKte As Single
  Public mfSCFKtx As Single
  Public mfYs As Single

  Public miSNMtlMethod As Short
  Public mfExtremePrangeForm As Single
  Public mfSNMtlSlope As Single
  Public mfSNMtlIntcpt As Single
  Public mdSNMtlCycleLmt As Single
  Public mfFreq() As Single
  Public mbSNLinear As Boolean
  Public mfSNMtlSlope2 As Single
  Public mbExtremeLd As Boolean
  Public mfExtremeTime As Single
  Public mfTotaltime As Single
  Public mfExtremeFreq As Single
  Public mfTimeLimit As Single
  Public mfQYFrac As Single
  Public msBatchQA As String

  ''' <summary>
  ''' Filled by GetMinersSum: row 1 holds each bin's damage and row 2 holds frequency divided by
  ''' damage. Bins with zero frequency stay at zero.
  ''' </summary>
  Public mfMinersCalc(,) As Single
  Public mfMinersLmt As Single
  Public mfTTF As Single
  ''' <summary>
  ''' Only element 1 is used; it holds the total cycle count scaled by the damage ratio in SNCalcs.
  ''' </summary>
  Public mf_CycleRes() As Single
  Public mfSNTime As Single
  Public mfSNMS As Single
  Public mfQYSNResult As Single
  Public mdQYieldCycle As Double

#Region " IDisposable Support "
  Private disposedValue As Boolean = False        ' To detect redundant calls

  ' IDisposable
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    ' Nothing is released here; the method only sets the flag that marks the object as disposed.
    If Not Me.disposedValue Then
      If disposing Then
      End If
    End If
    Me.disposedValue = True
  End Sub

  ' This code added by Visual Basic to correctly implement the disposable pattern.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region

  Public Sub SetSNVars()
    mfPrange = gclsFtgTab.mfPrange
    mfMembraneFunc = gclsFtgTab.fMembraneFunc
    mfBendingFunc = gclsFtgTab.fBendingFunc
    mbRunFtgSpmEq = gclsFtgTab.mbRunFtgSpmEq
    miUnits = gclsFtgTab.iFTGUnits
    mfSCFKg = gclsFtgTab.fSCFKg
    mfSCFKw = gclsFtgTab.fSCFKw
    mfSCFKte = gclsFtgTab.fSCFKte
    mfSCFKtx = gclsFtgTab.fSCFKtx
    mfYs = gclsFtgTab.fYs

    miSNMtlMethod = gclsFtgTab.iSNMtlMethod
    mfExtremePrangeForm = gclsFtgTab.fExtremePrangeForm
    mfSNMtlSlope = gclsFtgTab.fSNMtlSlope
    mfSNMtlIntcpt = gclsFtgTab.fSNMtlIntcpt
    mdSNMtlCycleLmt = gclsFtgTab.dSNMtlCycleLmt
    ' Arrays are assigned by reference, so mfPrange and mfFreq are the same array objects as in
    ' gclsFtgTab. Code here that uses ReDim replaces the field's array instead of resizing the
    ' shared one.
    mfFreq = gclsFtgTab.mfFreq
    mbSNLinear = gclsFtgTab.bSNLinear
    mfSNMtlSlope2 = gclsFtgTab.fSNMtlSlope2
    mbExtremeLd = gclsFtgTab.bExtremeLd
    mfExtremeTime = gclsFtgTab.fExtremeTime
    mfTotaltime = gclsFtgTab.fTotaltime
    mfExtremeFreq = gclsFtgTab.fExtremeFreq
    mfTimeLimit = gclsFtgTab.fTimeLimit
    mfQYFrac = gclsFtgTab.fQYFrac

    mfMinersLmt = gclsFtgTab.fMinersLmt
  End Sub
  Public Sub GetSNCalcVars()
    ' Must run after CalcSNDamage; mfMinersCalc and mf_CycleRes are handed over by reference, not
    ' copied.
    gclsFtgTab.msBatchQA = msBatchQA
    gclsFtgTab.mfMinersCalc = mfMinersCalc
    gclsFtgTab.fMinersLmt = mfMinersLmt
    gclsFtgTab.mfTTF = mfTTF
    gclsFtgTab.mf_CycleRes = mf_CycleRes
    gclsFtgTab.fSNTime = mfSNTime
    gclsFtgTab.fSNMS = mfSNMS
    gclsFtgTab.fQYSNResult = mfQYSNResult
    gclsFtgTab.dQYieldCycle = mdQYieldCycle
  End Sub

  Public Function CalcSNDamage() As Boolean
    Dim bContinue As Boolean = False
    Dim fMinersSum As Single
    Dim fSigmaN As Single
    Dim fSNSpecTime As Single

    Try
      bContinue = True
      ' Calculate the applied stress ranges
      bContinue = SetStressRange()
      ' Get Sigma not
      If bContinue Then
        ' A zero result means GetSigmaNought found a zero slope and has already reported it, so
        ' the calculation stops here.
        fSigmaN = GetSigmaNought()
        If fSigmaN <> 0 Then
          fMinersSum = GetMinersSum(fSigmaN)
        Else
          bContinue = False
        End If

        ' Extreme loads are only folded in for a plain S-N run. Otherwise the spectrum period is
        ' taken as the full mfTotaltime.
        If (bContinue = True And mbExtremeLd = True And mbRunFtgSpmEq = False) Then
          ' Check for extreme load
          ExtremeLoad(bContinue, fMinersSum, fSNSpecTime, fSigmaN)
        Else
          fSNSpecTime = mfTotaltime
        End If

        ' Calculate the years to failure if continuing with calculation
        If bContinue = True And mbRunFtgSpmEq = False Then
          SNCalcs(bContinue, fMinersSum, fSNSpecTime)
        ElseIf (bContinue = True And mbRunFtgSpmEq = True) Then
          SpmEqSNCalcs(fMinersSum, fSigmaN)
        End If

      End If

      ' When an interactive run fails or the user rejects a stress, the chart is reset so stale
      ' results are not shown.
      If Not gbBatchmode And bContinue = False Then
        gclsFtgTab.ResetCGDChrt()
      End If
      CalcSNDamage = bContinue

    Catch ex As Exception
      CalcSNDamage = False
      If (gbBatchmode) Then
        msBatchQA = "Error in S-N Analysis calculations"
      Else
        MessageBox.Show("Error in S-N Analysis calculations", "Error in S-N Analysis calculations", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If

    End Try

  End Function

  Public Sub SNThickCorr(ByRef dThkCorrection As Double)
    ' ******************************************************************************
    '	Description: This function will calculate the S-N wall thickness correction factor.
    ' ******************************************************************************
    If (gclsFtgTab.iFlawLocation > 1) Then dThkCorrection = CalcThickCorr() Else dThkCorrection = 0

  End Sub

  Private Function CalcThickCorr() As Double

    Dim dEffT As Double
    Dim fThickCorrection As Double

    fThickCorrection = 0

    ' Reference thickness depends on the S-N method: 16, 22 or 25 for methods 0 to 2. Any other
    ' method uses the fSNEffLmt input.
    If (gclsFtgTab.iSNMtlMethod = 0) Then
      dEffT = 16.0
    ElseIf (gclsFtgTab.iSNMtlMethod = 1) Then
      dEffT = 22.0
    ElseIf (gclsFtgTab.iSNMtlMethod = 2) Then
      dEffT = 25.0
    Else
      ' BS7910
      dEffT = gclsFtgTab.fSNEffLmt
    End If


    If (gclsFtgTab.iFTGUnits = 1) Then
      dEffT = dEffT / IN_MM
    End If

    Dim ft As Single = gclsFtgTab.fWallThickForm * gfDispToSILinear

    ' The correction is the exponent times log10 of wall thickness over reference thickness,
    ' applied only above the reference. Example: wall 32, reference 16, exponent 0.25 gives 0.25 ×
    ' log10(2) ≈ 0.075.
    If (dEffT > 0 And gclsFtgTab.fWallThickForm > dEffT) Then
      fThickCorrection = gclsFtgTab.fSNThickExp * Math.Log(gclsFtgTab.fWallThickForm / dEffT) / Math.Log(10.0)
    Else
      fThickCorrection = 0
    End If
    CalcThickCorr = fThickCorrection

  End Function

  Private Function SetStressRange() As Boolean
    ' *****************************************************************************
    ' FUNCTION:   SetStressRange
    ' *****************************************************************************

    Dim iCnt As Short
    Dim i As Short
    Dim ipCount As Short
    Dim fSigmaM As Single
    Dim fSigmaB As Single
    Dim fYSmod As Single
    Dim bMsgLoop As Boolean
    Dim bContinue As Boolean
    Dim b As String

    bContinue = True
    bMsgLoop = True

    ' The loop starts at 1, so mfPrange(0) is ignored. Example: range 10, membrane factor 2,
    ' bending factor 1, all SCFs 1 gives 1 × 1 × (1 × 1 × 20 + 10) = 30.
    ipCount = mfPrange.GetUpperBound(0)

    'Calc the average stresses in range
    ReDim mfSNStressRng(ipCount)

    ' Calculate the primary stresses
    '
    For i = 1 To ipCount

      fSigmaM = mfPrange(i) * mfMembraneFunc
      fSigmaB = mfPrange(i) * mfBendingFunc

      If (miUnits = 1) Then
        fSigmaM = fSigmaM / 1000.0#
        fSigmaB = fSigmaB / 1000.0#
      End If

      mfSNStressRng(i) = mfSCFKg * mfSCFKw * ((mfSCFKte * mfSCFKtx * fSigmaM) + fSigmaB)

      ' Adjust the yield strength if required
      fYSmod = mfYs
      If (miUnits = 1) Then fYSmod = fYSmod / 1000.0#
      ' Method 0 limits spectrum stress to 60% of yield; other methods use the full yield.
      If miSNMtlMethod = 0 Then
        fYSmod = 0.6 * fYSmod
      End If
      If (mbRunFtgSpmEq = False) Then
        ' Once the user accepts one exceedance, bMsgLoop is false and later bins are not checked
        ' or prompted again.
        If (bMsgLoop = True) Then
          bContinue = SNCheckStressToYs(fYSmod, mfSNStressRng(i), bMsgLoop)
        End If

        If (bContinue = False) Then Exit For
      End If
    Next i

    ' Report error and Exit
    SetStressRange = bContinue
  End Function

  Private Function SNCheckStressToYs(ByVal fYSLmt As Single, ByVal fChkVal As Single, ByRef bMsgLoop As Boolean) As Boolean

    Dim iReturn As Short
    Dim fSigmaM As Single
    Dim fSigmaB As Single
    Dim fYSmod As Single
    Dim bContinue As Boolean
    Dim b As String
    Dim fExtremeLoad As Single

    bContinue = True

    fSigmaM = mfExtremePrangeForm * mfMembraneFunc
    fSigmaB = mfExtremePrangeForm * mfBendingFunc

    If (miUnits = 1) Then
      fSigmaM = fSigmaM / 1000.0#
      fSigmaB = fSigmaB / 1000.0#
    End If

    ' Calculate the extreme load stress range
    fExtremeLoad = mfSCFKg * mfSCFKw * ((mfSCFKte * mfSCFKtx * fSigmaM) + fSigmaB)

    ' In batch mode no check is made and the stress is always accepted.
    If (fChkVal > fYSLmt And Not gbBatchmode) Then

      b = " MPa"
      If (miUnits = 1) Then
        b = " psi"
      End If

      Dim stress As String
      Dim msg As String
      ' The extreme-load stress is rebuilt only to tell which kind of stress is being checked; an
      ' exact match selects the extreme-load wording.
      If fChkVal <> fExtremeLoad Then
        stress = "The Spectrum stress EXCEEDS "
        If (miSNMtlMethod = 0) Then
          msg = "the BS 7608 - 60% material yield strength limit ("
        Else
          msg = "the material yield strength limit ("
        End If
      Else
        stress = "The Extreme Load stress EXCEEDS "
        If (miSNMtlMethod = 0) Then
          msg = "the BS 7608 - 80% material yield strength limit ("
        Else
          msg = "the material yield strength limit ("
        End If
      End If

      iReturn = MessageBox.Show(stress & msg & Math.Round(fYSLmt).ToString & b & ")" & vbCr & "SN Stress Range = " & Math.Round(fChkVal).ToString & b & vbCr & vbCr & "Are these stresses are acceptable?", "Material Yield Limit Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
      Select Case iReturn
        Case MsgBoxResult.Yes
          bMsgLoop = False
        ' Any answer but Yes stops the calculation.
        Case Else
          bContinue = False
          Cursor.Current = Cursors.Arrow
      End Select
    End If
    SNCheckStressToYs = bContinue

  End Function

  Private Function GetSigmaNought() As Single

    Dim fSnThickCorrect As Double
    Dim fSigmaN As Single

    If (mfSNMtlSlope <> 0.0!) Then
      ' Hardcode threshold correction
      SNThickCorr(fSnThickCorrect)

      ' Convert From log: SN diagram
      fSigmaN = CSng(10 ^ ((mfSNMtlIntcpt - Math.Log(mdSNMtlCycleLmt) / Math.Log(10) - (mfSNMtlSlope) * fSnThickCorrect) / (mfSNMtlSlope)))

    Else
      If (gbBatchmode = False) Then
        MessageBox.Show("SN Slope Divide by 0", "Calculation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Else
        msBatchQA = "SN Slope Divide by 0 error"
      End If

      fSigmaN = 0

    End If

    GetSigmaNought = fSigmaN
  End Function

  Private Function GetMinersSum(ByVal fSigmaN As Single) As Single

    Dim fMiner As Single
    Dim iCnt As Short
    Dim iFreqCnt As Short
    Dim fMinersSum As Single
    Dim iPtr As Short
    Dim ipCount As Short

    ipCount = CShort(UBound(mfSNStressRng))
    ' ReDim discards any earlier results, so the matrix always matches the current number of bins.
    ReDim mfMinersCalc(2, ipCount)


    For iPtr = 1 To ipCount
      If (mfFreq(iPtr) > 0) Then
        ' To SN Diagram
        If (mbSNLinear = True) Then
          ' The linear option uses a fixed 1e7 cycles and one slope for every stress. The bilinear
          ' option uses the second slope at or below σ₀. Example: 1000 cycles, N = 1e7, S = 2σ₀,
          ' slope 3 gives 1e-4 × 8 = 8e-4 damage, and row 2 gets 1.25e6.
          fMiner = CSng((mfFreq(iPtr) / 10000000.0) * (mfSNStressRng(iPtr) / fSigmaN) ^ (mfSNMtlSlope))

        ElseIf (mfSNStressRng(iPtr) > fSigmaN) Then
          fMiner = CSng((mfFreq(iPtr) / mdSNMtlCycleLmt) * (mfSNStressRng(iPtr) / fSigmaN) ^ (mfSNMtlSlope))

        ElseIf (mfSNStressRng(iPtr) <= fSigmaN) Then
          fMiner = CSng((mfFreq(iPtr) / mdSNMtlCycleLmt) * (mfSNStressRng(iPtr) / fSigmaN) ^ (mfSNMtlSlope2))
        End If

        fMinersSum = fMinersSum + fMiner

        mfMinersCalc(1, iPtr) = fMiner
        mfMinersCalc(2, iPtr) = (mfFreq(iPtr) / fMiner)
      End If

    Next iPtr

    GetMinersSum = fMinersSum
  End Function

  Private Sub ExtremeLoad(ByRef bContinue As Boolean, ByRef fMinersSum As Single, ByRef fSNSpecTime As Single, ByVal fSigmaN As Single)

    ' Local variables
    Dim fExtremeMiner As Single
    Dim fTtimeK As Single
    Dim fSNStressRange As Single
    Dim bMsgLoop As Boolean
    Dim b As String

    ' This value is replaced by SetExtremeStress through its ByRef argument.
    fSNStressRange = mfExtremePrangeForm * gfDispToSIStress

    ' Calculate the extreme stress range
    bContinue = SetExtremeStress(fSNStressRange)
    If (bContinue = True) Then
      ' Scales the spectrum damage from mfTotaltime to the extreme-load period (mfExtremeTime ×
      ' 365). Example: 2, total 365, sum 0.01 gives 0.02.
      fTtimeK = (mfExtremeTime * 365 / mfTotaltime * fMinersSum)
      If (mbSNLinear = True) Then
        fExtremeMiner = CSng((mfExtremeFreq / 10000000.0) * (fSNStressRange / fSigmaN) ^ (mfSNMtlSlope))

      ElseIf (fSNStressRange >= fSigmaN) Then
        fExtremeMiner = CSng((mfExtremeFreq / mdSNMtlCycleLmt) * (fSNStressRange / fSigmaN) ^ (mfSNMtlSlope))

      ElseIf (fSNStressRange < fSigmaN) Then
        fExtremeMiner = CSng((mfExtremeFreq / mdSNMtlCycleLmt) * (fSNStressRange / fSigmaN) ^ (mfSNMtlSlope2))
      End If

      ' Add extreme load radio to current
      fMinersSum = fTtimeK + fExtremeMiner
      fSNSpecTime = mfExtremeTime * 365
    End If

  End Sub

  Private Function SetExtremeStress(ByRef fExtremePrange As Single) As Boolean
    ' *****************************************************************************
    ' FUNCTION:   SetExtremeStress
    ' *****************************************************************************

    Dim iReturn As Short
    Dim fSigmaM As Single
    Dim fSigmaB As Single
    Dim fYSmod As Single
    Dim bContinue As Boolean
    Dim bMsgLoop As Boolean
    Dim b As String

    ' Calculate the extreme load stress
    fSigmaM = mfExtremePrangeForm * mfMembraneFunc
    fSigmaB = mfExtremePrangeForm * mfBendingFunc

    If (miUnits = 1) Then
      fSigmaM = fSigmaM / 1000.0#
      fSigmaB = fSigmaB / 1000.0#
    End If

    ' Same stress formula as SetStressRange, applied to the extreme pressure range and returned
    ' through the argument.
    fExtremePrange = mfSCFKg * mfSCFKw * ((mfSCFKte * mfSCFKtx * fSigmaM) + fSigmaB)
    fYSmod = mfYs * gfDispToSIStress

    ' Adjust the yield strength if required
    If (miSNMtlMethod = 0) Then
      ' Method 0 allows extreme loads up to 80% of yield.
      fYSmod = 0.8 * fYSmod
    End If
    bMsgLoop = True

    ' Check against the pressure induced stress first
    bContinue = SNCheckStressToYs(fYSmod, fExtremePrange, bMsgLoop)
    SetExtremeStress = bContinue

    ' Report error and Exit
    SetExtremeStress = bContinue
  End Function

  Private Sub SNCalcs(ByRef bContinue As Boolean, ByRef fMinersSum As Single, ByVal fSNSpecTime As Single)

    ' Declare local variables
    Dim iPtr As Short
    Dim fMinerSRatio As Single
    Dim msg As String
    Dim b As String
    Dim fNewRes As Single

    ' Time to failure
    fMinerSRatio = mfMinersLmt / fMinersSum
    mfTTF = fMinerSRatio * (fSNSpecTime / 365)

    ' Calculate the number of cycles for each load; area / total area * TTF * remaining life

    ReDim mf_CycleRes(1)
    mf_CycleRes(1) = 0

    ' Unlike the damage loop, this sums frequencies from index 0.
    For iPtr = 0 To mfFreq.GetUpperBound(0)
      mf_CycleRes(1) = mf_CycleRes(1) + mfFreq(iPtr)
    Next iPtr

    If ((mbExtremeLd = True) And (mbRunFtgSpmEq = False)) Then
      mf_CycleRes(1) = fMinerSRatio * ((mf_CycleRes(1) * fSNSpecTime) / mfTotaltime)
    Else
      mf_CycleRes(1) = fMinerSRatio * mf_CycleRes(1)
    End If

    ' When failure lies beyond the time limit, the result becomes the damage reached at the limit
    ' instead of the full limit.
    If (mfTTF > mfTimeLimit) Then
      mfSNTime = mfTimeLimit
      ' The literal is passed ByRef, so the cycle count CalcNewRes computes is discarded.
      mfSNMS = CalcNewRes(0)
    Else
      mfSNTime = mfTTF
      mfSNMS = mfMinersLmt
    End If

    If (mfTTF = 0) Then bContinue = False
  End Sub

  Public Function CalcNewRes(ByRef fCycles As Single) As Single
    Dim fNewRes As Single
    Dim fMinerSRatio As Single

    ' Incase they change the fudgefactors after the initial run
    fMinerSRatio = mfMinersLmt / mfTTF
    fCycles = fMinerSRatio * mf_CycleRes(1)
    fNewRes = fMinerSRatio * mfTimeLimit

    CalcNewRes = fNewRes
  End Function

  Private Sub SpmEqSNCalcs(ByVal fMinersSum As Single, ByVal fSigmaN As Single)

    ' Declare Local Variables
    Dim iPtr As Short
    Dim fMinerSRatio As Single
    Dim b As String
    Dim fQysNStress As Single
    Dim fQysNMinerSum As Single
    Dim fSNStressRangeSave() As Single
    Dim fFreqSave() As Single
    Dim fMinersCalcSave(,) As Single

    ' Calculate S-N result for QY fraction
    fQysNStress = mfYs * mfQYFrac
    If (miUnits = 1) Then fQysNStress = fQysNStress / 1000

    ' Confusion hear to enter the loop
    fSNStressRangeSave = mfSNStressRng
    fFreqSave = mfFreq
    fMinersCalcSave = mfMinersCalc
    ReDim mfSNStressRng(1)
    ReDim mfFreq(1)

    mfSNStressRng(1) = fQysNStress
    mfFreq(1) = 1

    ' Get the cycles required
    fQysNMinerSum = GetMinersSum(fSigmaN)

    ' Reset for the ResultsGridDisp routine
    mfSNStressRng = fSNStressRangeSave
    mfFreq = fFreqSave
    ' GetMinersSum re-creates mfMinersCalc, so the spectrum results must be restored for later
    ' display.
    mfMinersCalc = fMinersCalcSave
    ' Spectrum damage divided by one-cycle damage gives the equivalent number of quasi-yield
    ' cycles.
    mfQYSNResult = fMinersSum / fQysNMinerSum
    mdQYieldCycle = Math.Round(mfQYSNResult)
  End Sub

End Class
