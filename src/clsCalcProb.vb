Option Explicit On

Imports System.IO

''' <summary>
''' Drives the Monte Carlo run: sampling, the batch, weighted binning, the convergence test and the
''' result files.
''' </summary>
Public Class clsCalcProb

#Region "Member Variables"
    Private mclsProbDefData As clsProbDefData

    Private mclsRand As New clsRndNumGen

    Private marrBatchData As New ArrayList
    Private mfDistShift As Double

    Private mBatchData As BATCH_DATA
    Private marrShift(1, 20) As Double

    ''' <summary>
    ''' Holds the importance weight of each simulation in the current block, indexed by miCurSim.
    ''' NormalSample assigns it and the other samplers multiply into it. The same entries are reused
    ''' by every block.
    ''' </summary>
    Private marrWeightTotal(0) As Double

    Private miCurSim As Integer
    Private miNumSims As Integer
    Private miTotNumSims As Integer

    Private mbContinue As Boolean = True
    Private mbFirstRun As Boolean = True
    Private mCombos(,) As Double
    Private miCurCombo As Short

    Private mdWeibullParams(,) As Double

    Private mdQTot As Double


    Private mlFTGBinDiv As Long
    Private miFTGCOVBinDiv As Short
    Private miFTGCOVNumBins As Short
    Private mlFullSimCnt As Long

    Private mdProbFailFrac As Double
    Private mdProbFailFracUp As Double


    ''' <summary>
    ''' Row 0 holds the upper bin edges and row 1 the weighted fracture totals. Index 100 also takes
    ''' every value beyond the range.
    ''' </summary>
    Public marrdLenBin(1, 100) As Double
    Public marrdDepthBin(1, 100) As Double
    Private md3DBins(100, 100) As Double

    ''' <summary>
    ''' Row 0 holds the upper life edges and row 1 the weight per life bin, summed over all blocks.
    ''' </summary>
    Private gdarrFTGWgtBins(,) As Single
    Private gdarrFTGCumProb(,) As Double

    ''' <summary>
    ''' The same binning split into 25 rows of consecutive simulations. Column miFTGCOVBinDiv + 1
    ''' counts the simulations in each row.
    ''' </summary>
    Private gfCOVArrWgtBins(,) As Single
    Private gdCOVArrCumProb(,) As Double
    ''' <summary>
    ''' Per life bin: column 0 is the life, 1 the cumulative probability and 3 the upper bound.
    ''' </summary>
    Public mdarrFTGStat(,) As Double

    Public mbReadCSVFile As Boolean
    Public mdCOV As Double

    Private dLBinSize As Double
    Private dDBinSize As Double

    Private mfMaxLife As Single
    Private mdTotWt As Double
    Private mdRatioRunWt As Double
    ''' <summary>
    ''' Counts simulations over all blocks; it is the denominator of every cumulative probability.
    ''' </summary>
    Public mlRunTotSims As Long
    ''' <summary>
    ''' The life range fixed from the first block.
    ''' </summary>
    Private mfMaxLifeOrig As Single
#End Region

    Public Sub New()
        miCurSim = 0
        Dim clsRand As New clsRndNumGen

        'Init Class objects
    End Sub

#Region "Properties"

    Property clsProbDefData() As clsProbDefData
        Get
            Return mclsProbDefData
        End Get
        Set(ByVal sProbDefData As clsProbDefData)
            mclsProbDefData = sProbDefData
        End Set
    End Property

#End Region

    ''' <summary>
    ''' ReDim clears every bin array and sizes it from the division counts.
    ''' </summary>
    Private Sub ResetValues()

        marrBatchData.Clear()
        mlFTGBinDiv = 1000
        miFTGCOVBinDiv = 1000
        ' The 25 rows give 25 independent CDF estimates for the COV. The literal 1001 in
        ' BinFtgResults and bin 1000 in GetSetProbFailFTG match only while both divisions are
        ' 1000.
        miFTGCOVNumBins = 25
        ReDim gdarrFTGWgtBins(1, mlFTGBinDiv)
        ReDim gfCOVArrWgtBins(miFTGCOVNumBins, miFTGCOVBinDiv + 1)
        ReDim gdCOVArrCumProb(miFTGCOVNumBins, miFTGCOVBinDiv)
        ReDim mdarrFTGStat(mlFTGBinDiv, 4)
        ReDim gdarrFTGCumProb(1, mlFTGBinDiv)
        ReDim marrdLenBin(1, 100)
        ReDim marrdDepthBin(1, 100)
        mfMaxLife = 0.0
        mfMaxLifeOrig = 0.0
        If mbFirstRun = True Then
            mlFullSimCnt = 0
            giProRunNum = 0
            gbStop = False
        End If
        mdQTot = 0.0

        ReDim mdWeibullParams(1, 1)

    End Sub
    ''' <summary>
    ''' Recursively writes every combination of x and 1 - x for the entries before the first -999.
    ''' Each combination becomes one row of mCombos, starting at miCurCombo, so k such entries give
    ''' 2^k rows. arr must contain -999 and mCombos must already have room. On return, the entry at
    ''' iind holds 1 - x.
    ''' </summary>
    Private Sub OutCombo(ByVal arr() As Double, ByVal iind As Short)
        'Used to Fill the Combination Indicator Array for all combinations of variables
        'whose exact values are not needed
        'used in dealing with crack growth retardation due to single event

        If arr(iind) <> -999 Then
            OutCombo(arr, CShort(iind + 1))
            arr(iind) = 1 - arr(iind)
            OutCombo(arr, CShort(iind + 1))
        Else
            'weld residual stress is not probabilistic - put value in combination indicator and increment
            Dim iCnt As Short
            For iCnt = 0 To iind - 1
                mCombos(miCurCombo, iCnt) = arr(iCnt)
            Next

            miCurCombo = miCurCombo + 1
        End If


    End Sub
    ''' <summary>
    ''' Fits F(x) = 1 - exp(-(x / b)^a) by Newton steps on the squared error, with dAScale as the
    ''' exponent a and dBShape as the divisor b. Row 0 of dvect is life and row 1 is the cumulative
    ''' probability. When dvect(0, 0) is 0, dvect is filled from gdarrFTGCumProb and must then be
    ''' the same size.
    ''' </summary>
    Private Function WeibullCurveFit(ByRef dvect(,) As Double, ByRef dAScale As Double, ByRef dBShape As Double) As Boolean

        'Dependent Variables
        'gdarrFTGCumProb() CDF array data for Weibull curve fit

        'Purpose: Weibull two parameter regression analysis utilizing Newton's method
        Dim x_data() As Double                  'value of independent variable to calculate cdf data
        Dim cdf_data() As Double                'cdf data of independent variable
        Dim barTotCum() As Double               'total cumulative probability
        Dim cdf_data_sorted() As Double         'copy of cdfData sorted from least to greatest
        Dim dCalcCDF() As Double                'calculated cdf value based on estimates of a and b during regression analysis
        Dim sse As Double                       'sum squared error
        Dim H() As Double                       'vector containing derivative of sum squared error
        Dim Hessian(,) As Double                'Hessian matrix of sum squared error generated with J^T*J
        Dim detH As Double                      'determinent of hessian
        Dim Hinv(,) As Double  'inverse hessian matrix
        Dim Hinvh() As Double  'the vector H multiplied by the inverse of the hessian
        Dim Hinvt() As Double  'the vector resulting from the product of the iverse hessian and
        Dim tempest() As Double                 'place holder vector used in comparing the norms
        Dim tempestnorm As Double               'The norm of tempest
        Dim [iN] As Short                         'point number in vectors
        Dim maxits As Short                     'Max # of iterations
        Dim conv_tol As Double                  'convergence tolerance for tempestnore
        Dim iIter As Integer 'iteration number
        Dim median_index As Integer                 'index of the approximate median of the data points
        Dim approx_median As Double              'the approximate median of the data
        Dim iCnt As Integer 'simple counter
        Dim dDetCheck As Double                 'scaled determinant used to check the fit
        Dim bReturn As Boolean = True

        If dvect(0, 0) = 0 Then
            Array.Copy(gdarrFTGCumProb, dvect, gdarrFTGCumProb.Length)
        End If


        ReDim x_data(UBound(dvect, 2))
        ReDim cdf_data(UBound(dvect, 2))

        'dvect row 0 holds the ftg values, row 1 the cumulative probability
        [iN] = 0
        For iCnt = 0 To UBound(dvect, 2)
            x_data([iN]) = dvect(0, iCnt)                 'vector of FTG
            cdf_data([iN]) = dvect(1, iCnt)                   'vector of cumul prob (CDF)
            [iN] = [iN] + 1
        Next


        'We need to find the median and the approximate median (see below):
        cdf_data_sorted = cdf_data
        Array.Sort(cdf_data_sorted)
        'find the median
        iCnt = x_data.Length
        If x_data.Length Mod 2 <> 0 Then
            'odd, one element in the center
            median_index = x_data.Length / 2 + 0.5
            approx_median = x_data(median_index)
        Else
            'even, two elements in the center
            median_index = x_data.Length / 2 - 0.5
            approx_median = (x_data(median_index) + x_data(median_index + 1)) / 2
        End If

        'Now we create an initial guess for a and b:
        'a1 = 2
        'b1 = x_data(i+1)/(ln(1/(1-cdf_data((i+1)))))^(1/a1)where: i+1=# of data points
        'cdf_data((i+1)) the last point of the data
        dAScale = 2 'a1
        ' The second-to-last point is used because the last cumulative value can be 1, where Log(1
        ' / 0) is infinite. Example: x = 100 with F = 0.632 gives Log(1 / 0.368) of about 1, so b
        ' starts near 100.
        dBShape = x_data(UBound(x_data) - 1) / ((Math.Log(1 / (1 - cdf_data(UBound(cdf_data) - 1)))) ^ (1 / dAScale))  'b1

        conv_tol = 0.0000000001
        maxits = 1000 'one thousand iterations  Note that this maybe a little slow when there are lots of data
        sse = 0
        ReDim H(1)
        ReDim Hessian(1, 1)
        ReDim Hinv(1, 1)
        For iIter = 0 To maxits

            If dAScale = -1 Or dAScale = 0 Or dAScale = 1 Then 'get ready to divide by zero, so coerce a little
                dAScale = dAScale + 0.0000000001
            End If

            'Get the sum squared error, its derivative vector, and its second derivative matrix.
            GetSSE(dAScale, dBShape, x_data, cdf_data, sse, H, Hessian)

            'get tempestnorm = the norm of H -- H is presumed to be nonzero
            tempestnorm = ((H(0) * H(0)) + (H(1) * H(1))) ^ 0.5

            'check if we are within tol of the answer
            'if so, set iter to maxits (i.e. we just drop out of the loop) and we are done
            'if not, go for it..
            If tempestnorm <= conv_tol Then
                ' Setting the counter to maxits skips the update below and ends the loop after
                ' this pass.
                iIter = maxits
            End If
            If iIter < maxits Then
                'get the determinant of Hessian and invert the matrix since we know its 2 x 2
                detH = 1 / (Hessian(0, 0) * Hessian(1, 1) - Hessian(1, 0) * Hessian(0, 1))
                ' detH holds the reciprocal of the determinant, which has the same sign, so the
                ' check after the loop can use it.
                Hinv(0, 0) = Hessian(1, 1) * detH
                Hinv(0, 1) = -Hessian(0, 1) * detH
                Hinv(1, 0) = -Hessian(1, 0) * detH
                Hinv(1, 1) = Hessian(0, 0) * detH

                'solve the equation...
                'add the resulting vector
                dAScale = dAScale - ((Hinv(0, 0) * H(0)) + (Hinv(0, 1) * H(1)))
                dBShape = dBShape - ((Hinv(1, 0) * H(0)) + (Hinv(1, 1) * H(1)))

                'reset the error, H, fHessian, and Hinv to 0 for next iteration
                sse = 0
                ' GetSSE adds into SSE, H and Hessian instead of assigning, so they must be zero
                ' before the next call.
                Array.Clear(H, 0, H.Length)
                Array.Clear(Hessian, 0, Hessian.Length)
                Array.Clear(Hinv, 0, Hinv.Length)
                If iIter = 9999 Then
                    Array.Clear(Hinv, 0, Hinv.Length)
                End If

            End If
        Next

        ' If the tolerance is met on the very first pass, no inverse has been formed, detH is
        ' still 0 and the fit counts as failed.
        dDetCheck = detH / 1

        If tempestnorm > conv_tol Or dDetCheck <= 0 Then
            'failed
            bReturn = False
            MsgBox("Newton's method did not converge: Imperfect Weibull curve fit.", MsgBoxStyle.Exclamation, "Curve Fit Unsuccessful!")
        End If

        Return bReturn

    End Function

    ''' <summary>
    ''' Adds the squared error, gradient and Hessian into SSE, DSSE and DDSSE for every point but
    ''' the last, and the caller zeroes them first. Each x used must be positive because Log(x / b)
    ''' is taken.
    ''' </summary>
    Private Sub GetSSE(ByRef a As Double, ByRef b As Double, ByRef x_data() As Double, ByRef cdf_data() As Double, ByRef SSE As Double, ByRef DSSE() As Double, ByRef DDSSE(,) As Double)
        'Purpose : given the Weibull parameters a and b and the data points
        '
        'Input   :  a -- is the shape parameter
        'b -- is the scale parameter
        'x_data -- is the array of data at which are obtained from the cumulative historgram of the iterated FULLSIM failure time
        'SSE -- is the sum squared error;  Sum [ cdf_data - ( 1 - exp( - ( x_data/b)^a )) ]^2
        'H -- is the derivative of SSE on a & b  -- the vector direction of max change to SSE
        'H_Hessian -- is the 2nd derivative of the SSE w/r a & b, the rate of change of the SSE w/r a & b
        Dim temp() As Double
        Dim temp1() As Double
        Dim temp2() As Double
        Dim temp3() As Double
        Dim temp4() As Double
        Dim temp5() As Double
        Dim F As Double
        Dim sum_xi_n() As Double
        Dim N As Short
        Dim M As Short
        Dim i0 As Integer

        ReDim temp(UBound(x_data))
        ReDim temp1(UBound(x_data))
        ReDim temp2(UBound(x_data))
        ReDim temp3(UBound(x_data))
        ReDim temp4(UBound(x_data))
        ReDim temp5(UBound(x_data))

        ' When the data come from gdarrFTGCumProb, the last column's life is 0 because SetFTGBins
        ' fills only the columns below mlFTGBinDiv. Leaving that point out also keeps Log(0) out
        ' of the sums below.
        For M = 0 To UBound(x_data) - 1     '<-- Serious problem here: the last data point == 1, therefore there is no y intercept; thus,
            'for Newtons method you must exclude the last cumulative data point - but we need the last point to get the plot to go
            'all the way up to 1.  To resolve I simply do the curve fit the last-1 data point.
            'the (in practice) exclusion of the last full data point is a non-event in this case
            'The ramifications of the last point are higher moments in statistics if you care to look into it.

            temp(M) = 1 - Math.Exp(-((x_data(M) / b) ^ a))          'Remains the same for any increment through a, b loop
            SSE = SSE + ((cdf_data(M) - temp(M)) ^ 2)

        Next M

        ' Multiplied by a x^a, this gives the derivative of (x / b)^a with respect to b, up to
        ' sign.
        F = b ^ (-a - 1)


        For N = 0 To UBound(x_data) - 1
            temp1(N) = cdf_data(N) - temp(N)
            temp2(N) = Math.Exp(-((x_data(N) / b) ^ a))
            temp3(N) = -((x_data(N) / b) ^ a)
            temp4(N) = Math.Log(x_data(N) / b)
            temp5(N) = (x_data(N) ^ a)

            'the Derivative vector of sum squared error
            DSSE(0) = DSSE(0) + 2 * temp1(N) * temp2(N) * temp3(N) * temp4(N)
            DSSE(1) = DSSE(1) + 2 * temp1(N) * temp2(N) * temp5(N) * F * a

            'Second derivative hessian matrix of the sum squared error DDSSE(0,0) DDSSE(0,1);
            'First diagonal element res=DDSSE(0,0) of the Hessian;
            DDSSE(0, 0) = DDSSE(0, 0) + (2 * (temp2(N) * temp3(N) * temp4(N)) ^ 2 + 2 * temp1(N) * temp2(N) * (temp3(N) * temp4(N)) ^ 2 + 2 * temp1(N) * temp2(N) * temp3(N) * temp4(N) ^ 2)
            'The off diagonal elements, DDSSE(0,1) and DDSSE(1,0), of the Hessian matrix;
            DDSSE(0, 1) = DDSSE(0, 1) + (2 * temp2(N) * temp5(N) * F * a * temp2(N) * temp3(N) * temp4(N) + 2 * temp1(N) * temp2(N) * temp5(N) * F * a * temp3(N) * temp4(N) + 2 * temp1(N) * temp2(N) * (temp5(N) * F * a * temp4(N) + temp3(N) / (-b)))
            'the second diagonal element of the Hessian, DDSSE(1,1)
            DDSSE(1, 1) = DDSSE(1, 1) + (2 * (temp2(N) * temp5(N) * F * a) ^ 2 + 2 * temp1(N) * temp2(N) * (temp5(N) * F * a) ^ 2 + 2 * temp1(N) * temp2(N) * temp5(N) * (b ^ (-a - 2)) * (-a - 1) * a)

        Next N

        'fill in the final, off diagonal forced to conform with the Hessian's properties
        DDSSE(1, 0) = DDSSE(0, 1)       'Serious problem could arise without this statement

    End Sub
    ''' <summary>
    ''' Runs blocks of 5000 simulations until a convergence check clears mbContinue or more than
    ''' 2000 blocks have run. That is at most 2001 blocks, or 10,005,000 simulations. With no
    ''' probabilistic parameters, only the constant data is set and the results are written
    ''' directly.
    ''' </summary>
    Public Sub RunProb()

        Dim i As Short
        Dim iNumParams As Integer

        Dim bkThread As System.Threading.Thread = Nothing

        iNumParams = mclsProbDefData.iProbParamCnt

        Dim clsFileWrite As New clsFileIOWrite
        Dim clsWriteBatchCSV As New WriteBatchData

        If (iNumParams = 0) Then
            SetConstantBatchData()
        Else
            gStartDate = DateAndTime.Now
            gTotTimeSec = DateDiff(DateInterval.Second, gStartDate, DateAndTime.Now)
            mbReadCSVFile = False
            mlRunTotSims = 0

            Do While (mbContinue)

                If (mbFirstRun) Then
                    miNumSims = 5000
                    miTotNumSims = 5000

                    ' Bins and counters are cleared only here, on the first block, and later
                    ' blocks add to them.
                    ResetValues()

                    ReDim marrWeightTotal(miTotNumSims - 1)
                Else
                    miNumSims = 5000


                    If (mbReadCSVFile) Then
                        miNumSims = 5000
                    End If

                End If

                ReDim gutBatch(miNumSims - 1)
                giNumSimsRun = 0

                ReDim garrdProbResults(4, miTotNumSims - 1)
                ' The samplers read mfDistShift as the fraction of each range below the shift
                ' point.
                mfDistShift = 0


                '1:  assign the same mean target failure rate for all
                '    probabilistic parameters of given flaw/crack
                '    (could change later):
                mfDistShift = mclsProbDefData.fTargetFailProb

                System.Windows.Forms.Application.DoEvents()

                frmProbabilistic.cmdRunProgress.Enabled = False

                Dim iCnt As Integer

                If (mbReadCSVFile) Then
                    Dim clsReadFile As New clsFileIORead

                    clsReadFile.ReadBatchCsvFile("D:\VALSARIXProjects\FlawCheck2008\Files\ProbUserNov11\ProbBatchFile_FtgFrac_10.csv")

                    clsReadFile = Nothing

                    giProRunNum = giProRunNum + 1
                Else
                    'stuff gutBatch with constant data
                    SetConstantBatchData()

                    ' The block number names this block's input, life and result files.
                    giProRunNum = giProRunNum + 1

                    'Do the simulations
                    '-------------------
                    iCnt = 0

                    ' miCurSim is also the index the samplers use for marrWeightTotal, so it and
                    ' iCnt stay equal.
                    For miCurSim = 0 To miNumSims - 1

                        ' The samplers multiply into this entry, so it must be 1 before
                        ' SetProbabilisticParameters runs.
                        marrWeightTotal(iCnt) = 1

                        SetProbabilisticParameters()

                        marrBatchData.Add(mBatchData)

                        gutBatch(miCurSim) = mBatchData

                        iCnt = iCnt + 1
                    Next


                    Dim iFile As Integer
                    Dim sTempWrite As String

                    sTempWrite = frmProbabilistic.txtFilePath.Text & "\" & frmProbabilistic.txtAnalysisName.Text & "_Inp_" & giProRunNum & ".csv"

                    iFile = FreeFile()
                    FileOpen(iFile, clsProbDefData.sProbSummaryFileName, OpenMode.Append)
                    WriteLine(iFile, sTempWrite)
                    FileClose(iFile)

                    frmProbabilistic.lblRunXofY.Text = "Block Number: " & giProRunNum.ToString()

                    ' The input CSV is written on a separate thread while the batch runs, and the
                    ' block waits for it before ending.
                    bkThread = New System.Threading.Thread(AddressOf clsWriteBatchCSV.WriteCSVInp)
                    clsWriteBatchCSV.sFileName = frmProbabilistic.txtAnalysisName.Text
                    clsWriteBatchCSV.sPath = frmProbabilistic.txtFilePath.Text

                    bkThread.Start()

                End If

                ' The results are read below as row 0 life, 1 length, 2 depth, 3 fracture result
                ' and 4 index into marrWeightTotal.
                gclsBatch.CalcProbBatch()

                giNumSimsRun = UBound(garrdProbResults, 2) + 1
                mlRunTotSims = mlRunTotSims + giNumSimsRun

                ' Type 2 bins both life and fracture, type 0 bins life only, and any other type
                ' bins fracture only. GetMaxLife and SetFTGBins must come before BinFtgResults so
                ' that the life range exists.
                If (mclsProbDefData.iAnalysisType = 2) Then
                    GetMaxLife()
                    SetFTGBins()

                    mlFullSimCnt = giNumSimsRun
                    BinFtgResults()
                    BinFracResults()
                ElseIf (mclsProbDefData.iAnalysisType = 0) Then
                    GetMaxLife()
                    SetFTGBins()

                    mlFullSimCnt = giNumSimsRun
                    BinFtgResults()
                Else
                    mlFullSimCnt = giNumSimsRun

                    BinFracResults()

                End If

                mbFirstRun = False

                ' This cap ends the run even without convergence.
                If (giProRunNum > 2000) Then
                    mbContinue = False
                End If

                'wait for the input file writer to finish
                Do While (bkThread.IsAlive)
                    i = CShort(i + 0.00018000180001800017)
                Loop

                TempWriteLifeWeight()

            Loop
        End If

        WriteResultFiles()

        ' Restored so that the next RunProb starts with a fresh first block.
        mbFirstRun = True
        mbContinue = True
        frmProbabilistic.mfMaxLife = mfMaxLifeOrig

    End Sub

    ''' <summary>
    ''' Keeps a running maximum of life over all blocks, floored at 1 so that a block of zero lives
    ''' still gives a nonzero bin width.
    ''' </summary>
    Private Sub GetMaxLife()


        Dim i As Integer


        If (mfMaxLife < 0) Then mfMaxLife = 0

        For i = 0 To UBound(garrdProbResults, 2)

            If (garrdProbResults(0, i) > mfMaxLife) Then
                mfMaxLife = garrdProbResults(0, i)
            End If
        Next

        If (mfMaxLife = 0) Then
            mfMaxLife = 1
        End If

    End Sub

    Private Sub SetFTGBins()

        Dim sInd As Short
        Dim sCntr As Short


        ' The edges are fixed once, from the first block's maximum life, and later blocks with
        ' longer lives fall into the last bin. Example: a maximum of 50 with 1000 divisions gives
        ' edges from 0.05 to 50, and column 1000 stays 0. While the maximum is 1 or less, the
        ' edges are set again on the next block.
        If (mfMaxLifeOrig <= 1) Then
            mfMaxLifeOrig = mfMaxLife
            For sInd = 0 To mlFTGBinDiv - 1
                gdarrFTGCumProb(0, sInd) = (sInd + 1) * (mfMaxLifeOrig / mlFTGBinDiv)
                gdarrFTGWgtBins(0, sInd) = (sInd + 1) * (mfMaxLifeOrig / mlFTGBinDiv)
            Next

        End If

    End Sub
    ''' <summary>
    ''' Writes the .pfr summary and shows the same values on the form.
    ''' </summary>
    Protected Sub WriteResultFiles()
        Dim iBin As Short
        Dim lTotSimRuns As Long

        If (mclsProbDefData.iAnalysisType = 2 Or mclsProbDefData.iAnalysisType = 0) Then
            GetSetProbFailFTG()

            Dim sFile As String
            sFile = frmProbabilistic.txtFilePath.Text & "\" & frmProbabilistic.txtAnalysisName.Text & giProRunNum & ".pfr"
            Dim fsWrite As FileStream
            Dim swWrite As StreamWriter
            fsWrite = New FileStream(sFile, FileMode.Create, IO.FileAccess.Write)
            swWrite = New StreamWriter(CType(fsWrite, Stream))

            lTotSimRuns = GetTotalSimRuns()

            ' Values under 1E-4 would round to 0 at 4 places, so they are written in scientific
            ' form.
            If (mdCOV < 0.0001) Then
                swWrite.WriteLine("COV achieved: ," & Format(mdCOV, "0.##E+0") & ", Number of Runs: ," & lTotSimRuns)
            Else
                swWrite.WriteLine("COV achieved: ," & Math.Round(mdCOV, 4) & ", Number of Runs: ," & lTotSimRuns)
            End If

            swWrite.WriteLine("Probability of Failure @ Design Life (" & mclsProbDefData.fDesignLife.ToString() & " years): ," & Math.Round(mdProbFailFrac, 4) & vbNewLine _
                & "Upper Bound Probability of Failure @ Design Life (" & mclsProbDefData.fDesignLife.ToString() & " years) (95% of Confidence Interval): ," & Math.Round(mdProbFailFracUp, 4))

            swWrite.WriteLine("Life,Prob,PMax")
            Dim sLine As String
            Dim i As Integer

            'write out life, prob and weight
            For iBin = 0 To CShort(mlFTGBinDiv)
                ' Rows stop at the first life of twice the design life or more, except that a
                ' target of 0.5 writes every bin.
                If Not ((mclsProbDefData.fTargetFailProb <> 0.5 And mdarrFTGStat(iBin, 0) < (2 * mclsProbDefData.fDesignLife)) Or mclsProbDefData.fTargetFailProb = 0.5) Then Exit For
                sLine = mdarrFTGStat(iBin, 0).ToString("#0.##")
                For i = 1 To 4
                    ' Only columns 1 and 3 are written, matching the Prob and PMax headers.
                    If (i = 1 Or i = 3) Then sLine = sLine & "," & mdarrFTGStat(iBin, i).ToString("0.##E+0")
                Next
                swWrite.WriteLine(sLine)
            Next

            swWrite.Close()
            fsWrite.Close()


            'If the analysis is length flaw then normalize portions of marrdLenBin Array

            If (mclsProbDefData.iAnalysisType = 2) Then

                Dim dDLenBinSum As Double
                Dim dDDepthBinSum As Double

                For i = 0 To 100
                    dDLenBinSum = dDLenBinSum + marrdLenBin(1, i)
                    dDDepthBinSum = dDDepthBinSum + marrdDepthBin(1, i)
                Next

                ' Each histogram is scaled to sum to 1, and an all-zero one is left unchanged.
                For i = 0 To 100
                    If (dDLenBinSum <> 0) Then marrdLenBin(1, i) = marrdLenBin(1, i) / dDLenBinSum
                    If (dDDepthBinSum <> 0) Then marrdDepthBin(1, i) = marrdDepthBin(1, i) / dDDepthBinSum
                Next
            End If

            frmProbabilistic.lblResCOV.Text = "COV @ Design Life (" & mclsProbDefData.fDesignLife.ToString() & " years)"
            TempWriteLifeWeight()

        ElseIf (mclsProbDefData.iAnalysisType <> 0) Then
            ' Reached for analysis types other than 0 and 2, which have no life bins, so only the
            ' fracture probability is written.
            Dim sFile As String
            sFile = frmProbabilistic.txtFilePath.Text & "\" & frmProbabilistic.txtAnalysisName.Text & giProRunNum & ".pfr"
            Dim fsWrite As FileStream
            Dim swWrite As StreamWriter

            fsWrite = New FileStream(sFile, FileMode.Create, IO.FileAccess.Write)
            swWrite = New StreamWriter(CType(fsWrite, Stream))

            lTotSimRuns = GetTotalSimRuns()

            swWrite.WriteLine("COV achieved: ," & mdCOV & ", Number of Runs: ," & lTotSimRuns)

            swWrite.WriteLine("Probability of Failure: ," & Math.Round(mdProbFailFrac, 4) & vbNewLine _
        & "Upper Bound Probability of Failure (95% of Confidence Interval): ," & Math.Round(mdProbFailFracUp, 4))

            swWrite.Close()
            fsWrite.Close()


            frmProbabilistic.lblProbOfFail.Text = "Probability of Failure"
            frmProbabilistic.txtProbOfFail.Text = Format(mdProbFailFrac, "0.##E+0")
            frmProbabilistic.lbl95ConInt.Text = "Upper Bound Probability of Failure (95% of Confidence Interval)"
            frmProbabilistic.txt95ConInt.Text = Format(mdProbFailFracUp, "0.##E+0")
            frmProbabilistic.chrtProbFinal.Visible = False
            frmProbabilistic.lblResCOV.Text = "COV "
        End If

        frmProbabilistic.tabProbability.SelectedIndex = 6

        If (mdCOV < 0.0001) Then
            frmProbabilistic.txtResCOV.Text = Format(mdCOV, "0.##E+0")
        Else
            frmProbabilistic.txtResCOV.Text = Math.Round(mdCOV, 4).ToString("#.####")
        End If

        lTotSimRuns = GetTotalSimRuns()
        frmProbabilistic.txtNumSimsRun.Text = lTotSimRuns.ToString()
    End Sub

    Private Function GetTotalSimRuns() As Long

        Return mlRunTotSims

    End Function

    ''' <summary>
    ''' Takes the cumulative probability and its upper bound from the first life bin whose edge
    ''' reaches the design life. Both are rounded to 4 places, so a probability under 0.00005
    ''' becomes 0, and then the positive-probability condition in CalcFTGCOV cannot be met.
    ''' </summary>
    Private Sub GetSetProbFailFTG()
        Dim sVoh As Single
        Dim sVolt As Single
        Dim iBin As Long

        sVoh = 0
        sVolt = 0

        If (mclsProbDefData.iAnalysisType <> 1) Then
            For iBin = 0 To mdarrFTGStat.GetUpperBound(0)
                If (mdarrFTGStat(iBin, 0) >= mclsProbDefData.fDesignLife) Then
                    sVoh = mdarrFTGStat(iBin, 1)
                    sVolt = mdarrFTGStat(iBin, 3)
                    Exit For
                End If
            Next
        End If

        ' When the design life is beyond the frozen life range, the last bin is read instead.
        If (mclsProbDefData.fDesignLife > mfMaxLifeOrig AndAlso (sVoh = 0 And sVolt = 0)) Then
            sVoh = mdarrFTGStat(1000, 1)
            sVolt = mdarrFTGStat(1000, 3)
        End If

        mdProbFailFrac = Math.Round(sVoh, 4)
        mdProbFailFracUp = Math.Round(sVolt, 4)

    End Sub
    ''' <summary>
    ''' Type 1 estimates a fracture probability and its convergence; other types fill length and
    ''' depth histograms.
    ''' </summary>
    Protected Sub BinFracResults()
        ' These Static locals hide the fields of the same name and keep the bin sizes across
        ' calls. Only the first block sets them, so later blocks and later runs reuse the first
        ' sizes.
        Static dLBinSize As Double
        Static dDBinSize As Double

        Dim iBin As Short
        Dim iFrac As Long
        Dim iLenBin As Long
        Dim iDepthBin As Long
        Dim iResBinWeightInd As Integer
        Dim i As Long
        Dim iNumPosSim As Long
        Dim darrWtNorm(giNumSimsRun) As Double
        Dim ddiffquad As Double
        Dim dProbOfFail As Double
        Dim dStdError As Double
        Dim dProbOfFailUp As Double

        If (mclsProbDefData.iAnalysisType = 1) Then    'Fracture Failure
            iNumPosSim = 0
            For iFrac = 0 To UBound(garrdProbResults, 2)    'massive sum over simulated probabilistic results
                iResBinWeightInd = CInt(garrdProbResults(4, iFrac))
                ' The fracture results are weighted and summed over every block so far, then
                ' divided by all simulations run.
                mdQTot = mdQTot + garrdProbResults(3, CInt(iFrac)) * marrWeightTotal(iResBinWeightInd)
                iNumPosSim = iNumPosSim + 1
            Next

            i = GetTotalSimRuns()
            dProbOfFail = (1 / i) * mdQTot

            If dProbOfFail >= 1 Then
                ' Keeps the estimate just under 1 so the variance stays positive; 1.3 becomes
                ' 0.999999999.
                dProbOfFail = dProbOfFail - (dProbOfFail Mod 1 + 0.000000001)
            End If

            ' This is the binomial variance over all simulations run so far, and the relative error
            ' is its square root divided by p. Example: p = 0.01 over 5000 runs gives 0.1407, and
            ' the upper bound adds 1.96 x 0.001407 to give 0.01276. With p = 0 the error is 0/0,
            ' NaN, which never passes the tolerance test.
            ddiffquad = (1 - dProbOfFail) * dProbOfFail / i
            dStdError = ddiffquad ^ 0.5 / dProbOfFail

            '2:  call it done if we reach the target COV or if gbStop = true
            If (dStdError < mclsProbDefData.fConvergeTol Or gbStop = True) Then
                mbContinue = False
                dProbOfFailUp = dProbOfFail + (1.96 * ddiffquad ^ 0.5)
                mdProbFailFrac = dProbOfFail
                mdProbFailFracUp = dProbOfFailUp

            Else
                mbContinue = True
            End If

            mdCOV = dStdError

        Else

            Dim iDepthBinCnt As Short

            ' The bin sizes come from the first block's largest length and depth, and later blocks
            ' clamp larger values into bin 100.
            If mbFirstRun Then
                'Set a bin size
                CalcBinSize(dLBinSize, dDBinSize)

                For iDepthBinCnt = 0 To 100
                    marrdLenBin(0, iDepthBinCnt) = (iDepthBinCnt + 1) * dLBinSize
                    marrdDepthBin(0, iDepthBinCnt) = (iDepthBinCnt + 1) * dDBinSize
                Next
            End If

            'crack faces intersect both free surfaces and is a length
            If (mclsProbDefData.iFlawType = 3 Or mclsProbDefData.iFlawType = 1) Then
                ' Flaw types 3 and 1 bin length and depth, types 4 and 2 bin length only, and
                ' other types add nothing.
                iNumPosSim = 0

                For iFrac = 0 To UBound(garrdProbResults, 2)
                    iResBinWeightInd = CInt(garrdProbResults(4, iFrac))

                    ' CLng rounds halves to even, so a value on an edge can go one bin up. For
                    ' example, size 0.2 and length 20 give 99.5, which rounds to 100. Values from
                    ' 0 up to one bin width go to bin 0, and index 100 takes everything beyond the
                    ' range.
                    iLenBin = CLng(garrdProbResults(1, iFrac) / dLBinSize - 0.5)
                    iDepthBin = CLng(garrdProbResults(2, iFrac) / dDBinSize - 0.5)

                    If (iLenBin > 100) Then iLenBin = 100
                    If (iDepthBin > 100) Then iDepthBin = 100

                    marrdLenBin(1, iLenBin) = marrdLenBin(1, iLenBin) + garrdProbResults(3, iFrac) * marrWeightTotal(iResBinWeightInd)
                    marrdDepthBin(1, iDepthBin) = marrdDepthBin(1, iDepthBin) + garrdProbResults(3, iFrac) * marrWeightTotal(iResBinWeightInd)

                    iNumPosSim = iNumPosSim + 1
                Next

            ElseIf (mclsProbDefData.iFlawType = 4 Or mclsProbDefData.iFlawType = 2) Then
                'crack does not intersect anything and is a length
                iNumPosSim = 0

                For iFrac = 0 To UBound(garrdProbResults, 2)

                    iResBinWeightInd = CInt(garrdProbResults(4, iFrac))

                    iLenBin = CLng(garrdProbResults(1, iFrac) / dLBinSize - 0.5)

                    If (iLenBin > 100) Then iLenBin = 100
                    marrdLenBin(1, iLenBin) = marrdLenBin(1, iLenBin) + garrdProbResults(3, iFrac) * marrWeightTotal(iResBinWeightInd)

                    iNumPosSim = iNumPosSim + 1
                Next
            End If

        End If

    End Sub
    ''' <summary>
    ''' Splits the largest length and depth of the current results into 100 bins. Both maxima must
    ''' be positive because the bin index divides by these sizes.
    ''' </summary>
    Protected Sub CalcBinSize(ByRef dLbinSize As Double, ByRef dDBinSize As Double)

        Dim dTempL As Double
        Dim dTempD As Double
        Dim i As Long

        i = 0

        dTempL = garrdProbResults(1, i)
        dTempD = garrdProbResults(2, i)

        For i = 1 To UBound(garrdProbResults, 2)

            If (garrdProbResults(1, i) > dTempL) Then dTempL = garrdProbResults(1, i)
            If (garrdProbResults(2, i) > dTempD) Then dTempD = garrdProbResults(2, i)
        Next

        dLbinSize = dTempL / 100
        dDBinSize = dTempD / 100

    End Sub
    ''' <summary>
    ''' Adds this block's weights into the life bins, rebuilds the cumulative probabilities, then
    ''' computes the COV.
    ''' </summary>
    Protected Sub BinFtgResults()

        Dim dFtgBinSize As Single
        Dim dCOVBinSize As Single
        Dim i As Long
        Dim iColBin As Integer
        Dim iCOVRowBin As Short
        Dim iBinEx As Long
        Dim iNumSimsInCOVBin As Integer
        Dim iResBinWeightInd As Integer
        Dim iBinInd As Long
        Dim iNumPosSim As Long
        Dim lTotSimRuns As Long

        iNumPosSim = 0

        dFtgBinSize = mfMaxLifeOrig / mlFTGBinDiv
        dCOVBinSize = mfMaxLifeOrig / miFTGCOVBinDiv

        ' The results per row are n / 25 rounded up, so a block of any size, a stopped one too,
        ' fills no row past 24: 5000 results give 200 a row. The last increment may point at
        ' row 25, which is allocated but not read.
        iNumSimsInCOVBin = (UBound(garrdProbResults, 2) + 25) \ 25

        iCOVRowBin = 0
        iColBin = 0

        'first we need a binning array == gdarrFTGWgtBins
        'in this playout, we will bin the FTG results in gdarrFTGWgtBins

        For i = 0 To UBound(garrdProbResults, 2)
            'weight index of this sim result
            iResBinWeightInd = CInt(garrdProbResults(4, i))
            ' The index is life / width - 0.5, rounded half to even, so bin k collects lives up to
            ' about its row 0 edge of (k + 1) widths. Lives past the frozen range are clamped into
            ' the last bin.
            iBinInd = CLng(garrdProbResults(0, i) / dFtgBinSize - 0.5)

            If (iBinInd > mlFTGBinDiv) Then iBinInd = mlFTGBinDiv

            gdarrFTGWgtBins(1, iBinInd) = CSng(gdarrFTGWgtBins(1, iBinInd) + marrWeightTotal(iResBinWeightInd))

            iBinInd = CLng(garrdProbResults(0, i) / dCOVBinSize - 0.5)

            If (iBinInd > miFTGCOVBinDiv) Then iBinInd = miFTGCOVBinDiv

            gfCOVArrWgtBins(iCOVRowBin, iBinInd) = CSng(gfCOVArrWgtBins(iCOVRowBin, iBinInd) + marrWeightTotal(iResBinWeightInd))

            ' Counts the simulations in this row; the count is the denominator of the row's CDF.
            gfCOVArrWgtBins(iCOVRowBin, miFTGCOVBinDiv + 1) = gfCOVArrWgtBins(iCOVRowBin, miFTGCOVBinDiv + 1) + 1

            iNumPosSim = iNumPosSim + 1

            iColBin = iColBin + 1
            ' increment the Bin for the next sim result

            If iColBin = iNumSimsInCOVBin Then        'we have reached the end of the current Bin parcel
                iColBin = 0
                iCOVRowBin = iCOVRowBin + 1
            End If

        Next

        TempWriteALL_LifeVsWeight()

        mdTotWt = 0

        For iBinEx = 1 To mlFTGBinDiv
            mdTotWt = mdTotWt + gdarrFTGWgtBins(1, iBinEx)
        Next iBinEx

        lTotSimRuns = GetTotalSimRuns()


        ' The cumulative weight is divided by the simulations of all blocks, so each block refines
        ' one running estimate.
        gdarrFTGCumProb(1, 0) = gdarrFTGWgtBins(1, 0) / lTotSimRuns

        For iBinEx = 1 To mlFTGBinDiv
            gdarrFTGCumProb(1, iBinEx) = gdarrFTGCumProb(1, iBinEx - 1) + gdarrFTGWgtBins(1, iBinEx) / lTotSimRuns
        Next iBinEx

        'Part of the output . . find the cumulative probability bins for the COV determination and the Results table
        For iCOVRowBin = 0 To miFTGCOVNumBins - 1
            ' Each row is normalised by its own count, which gives 25 independent CDF estimates.
            ' The literal 1001 is the count column only while miFTGCOVBinDiv stays 1000.
            gdCOVArrCumProb(iCOVRowBin, 0) = CSng(gfCOVArrWgtBins(iCOVRowBin, 0) / gfCOVArrWgtBins(iCOVRowBin, miFTGCOVBinDiv + 1))

            For iBinEx = 1 To miFTGCOVBinDiv
                gdCOVArrCumProb(iCOVRowBin, iBinEx) = gdCOVArrCumProb(iCOVRowBin, iBinEx - 1) + gfCOVArrWgtBins(iCOVRowBin, iBinEx) / gfCOVArrWgtBins(iCOVRowBin, 1001)
            Next iBinEx
        Next iCOVRowBin

        TempWriteALL_LifeVsProb()

        ' The design-life bin uses the same rounding. A design life beyond the frozen range uses
        ' the end of the range. Example: width 0.05 and design life 20 give 399.5, which rounds to
        ' 400.
        If (mclsProbDefData.fDesignLife > mfMaxLifeOrig) Then
            mdCOV = CalcFTGCOV(dCOVBinSize, CShort(mfMaxLifeOrig / dCOVBinSize - 0.5))
        Else
            mdCOV = CalcFTGCOV(dCOVBinSize, CShort(mclsProbDefData.fDesignLife / dCOVBinSize - 0.5))
        End If


    End Sub
    ''' <summary>
    ''' Computes the COV of the 25 row CDFs at bin iDLBinInd, then runs the convergence test.
    ''' </summary>
    Protected Function CalcFTGCOV(ByVal dBinSize As Double, ByVal iDLBinInd As Short) As Double
        Dim dexpect_cdf As Double
        Dim numbins As Integer  'number of bins
        Dim COV As Double       'coefficient of variation
        Dim bin_ceiling As Double   'value of the ceiling of the bin
        Dim fdata() As Double   'data array
        Dim dsum_diff_quad As Double    'the sum of differences squared
        Dim dStdErr As Double   'standard error
        Dim dNormProb As Double         '95% confidence interval

        Dim iBin As Short
        Dim iBinEx As Long
        Dim iCnt As Integer
        Dim iTotSimRun As Long
        Dim iRowBin As Short

        ReDim fdata(miFTGCOVBinDiv)

        'get the average of the cumulative prob at the design life bin over the COV bins
        'that mean is the average cdf and it is used to calculate the error

        dexpect_cdf = 0
        For iBin = 0 To miFTGCOVNumBins - 1
            dexpect_cdf = dexpect_cdf + CDbl(gdCOVArrCumProb(iBin, iDLBinInd))
        Next iBin

        dexpect_cdf = dexpect_cdf / miFTGCOVNumBins

        dStdErr = 1 / Math.Sqrt(miFTGCOVNumBins)
        dsum_diff_quad = 0
        For iBin = 0 To (miFTGCOVNumBins - 1)
            dsum_diff_quad = dsum_diff_quad + (gdCOVArrCumProb(iBin, iDLBinInd) - dexpect_cdf) * (gdCOVArrCumProb(iBin, iDLBinInd) - dexpect_cdf)
        Next iBin

        ' The square roots of 25 cancel, so the COV below is the population standard deviation of
        ' the 25 row estimates divided by their mean. For example, a mean of 0.01 and a deviation
        ' of 0.002 give 0.2. A zero mean gives NaN or Infinity, which never meets the tolerance.
        dStdErr = dStdErr * Math.Sqrt((1 / miFTGCOVNumBins) * dsum_diff_quad)

        'have COV = Std Err/mean
        COV = dStdErr * Math.Sqrt(miFTGCOVNumBins) / dexpect_cdf

        CalcFTGCOV = COV

        'report basic statistics
        CalcStats(dexpect_cdf, dStdErr, dsum_diff_quad, dBinSize)



        'end of calc cov portion
        'NOW WE KNOW THE Sim # @ WHICH TO REEVALUATE AND SEE IF WE HAVE MET THE CONVERGENCE CONDITION ....

        GetSetProbFailFTG()

        mdTotWt = 0

        For iBinEx = 1 To mlFTGBinDiv
            mdTotWt = mdTotWt + gdarrFTGWgtBins(1, iBinEx)
        Next iBinEx

        mlFullSimCnt = giNumSimsRun

        iTotSimRun = GetTotalSimRuns()

        If (mdTotWt = 0) Then
            mdRatioRunWt = 0
        Else
            mdRatioRunWt = iTotSimRun / mdTotWt
        End If

        ' And binds tighter than Or, so the run stops either when the COV is within tolerance, the
        ' failure probability is above 0 and the runs-to-weight ratio is within 2% of 1, or when
        ' gbStop is set, whatever the other values are. The ratio test expects the importance
        ' weights to average about 1 per simulation.
        If (COV <= mclsProbDefData.fConvergeTol And mdProbFailFrac > 0 And (mdRatioRunWt > 0.98 And mdRatioRunWt < 1.02) Or gbStop = True) Then
            If (gbStop = True And (mdRatioRunWt <= 0.98 Or mdRatioRunWt >= 1.02)) Then
                MessageBox.Show("Warning: Insufficient simulations.  Check probability of failure results", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            mbContinue = False
        End If
    End Function

    ''' <summary>
    ''' For each COV column, the standard error is the sample standard deviation of the 25 row CDFs
    ''' divided by 5. Each life bin then gets its cumulative probability plus 1.96 of those errors.
    ''' </summary>
    Private Sub CalcStats(ByVal dAveProb As Double, ByVal dStdErr As Double, ByVal dSumDiff As Double, ByVal dBinSize As Double)

        Dim dProbVal As Double
        Dim dCovBin(miFTGCOVBinDiv) As Double
        Dim iCovBinInCnt As Integer
        Dim dData(,) As Double
        Dim i As Short
        Dim m As Long
        Dim iCntr As Integer
        Dim iCntr2 As Integer

        For iCntr = 0 To miFTGCOVBinDiv
            dAveProb = 0
            For iCntr2 = 0 To miFTGCOVNumBins - 1
                dAveProb = dAveProb + gdCOVArrCumProb(iCntr2, iCntr)
            Next

            dAveProb = dAveProb / miFTGCOVNumBins
            dStdErr = 1 / Math.Sqrt(miFTGCOVNumBins)
            dSumDiff = 0

            For iCntr2 = 0 To miFTGCOVNumBins - 1
                dSumDiff = dSumDiff + (gdCOVArrCumProb(iCntr2, iCntr) - dAveProb) * (gdCOVArrCumProb(iCntr2, iCntr) - dAveProb)
            Next

            dStdErr = dStdErr * Math.Sqrt(1 / (miFTGCOVNumBins - 1) * dSumDiff)
            dCovBin(iCntr) = dStdErr
        Next
        iCovBinInCnt = 0

        For m = 0 To mlFTGBinDiv
            ' iCovBinInCnt moves at most one step per life bin. With both grids at 1000 divisions
            ' over the same range, it stays level with m.
            If (gdarrFTGWgtBins(0, m) > (iCovBinInCnt + 1) * dBinSize) Then
                iCovBinInCnt = iCovBinInCnt + 1
            End If

            dProbVal = gdarrFTGCumProb(1, m) + CDbl(1.96 * dCovBin(iCovBinInCnt))        'this is the normal prob and gives the interval the failure Probability must fall within in front of it

            mdarrFTGStat(m, 0) = gdarrFTGWgtBins(0, m)
            mdarrFTGStat(m, 1) = gdarrFTGCumProb(1, m)
            mdarrFTGStat(m, 3) = dProbVal

        Next

        ReDim dData(1, UBound(mdarrFTGStat, 1) - 1)

        For i = 0 To UBound(mdarrFTGStat, 1) - 1
            dData(0, i) = mdarrFTGStat(i, 0)
            dData(1, i) = mdarrFTGStat(i, 1)
        Next

    End Sub
    ''' <summary>
    ''' Reads the results from a CSV in the working folder instead of running the batch. A later run
    ''' reads the second file and clears mbContinue, so at most two reads happen. After two header
    ''' lines, each row holds a one-based index, weight, life, depth, length and a result flag.
    ''' </summary>
    Protected Sub TempReadFtgResults()

        Dim dWeight As Double
        Dim dFTG As Double
        Dim dLen As Double
        Dim dDepth As Double
        Dim iRes As Short
        Dim dProbs As Double

        Dim fsRead As FileStream
        Dim srRead As StreamReader
        Dim sLine As String
        Dim lLen As Long

        Static iCall As Short = 0

        If (mbFirstRun) Then
            fsRead = New FileStream("ProbRes0Frac_Ftg.csv", FileMode.Open, IO.FileAccess.Read)

        Else
            fsRead = New FileStream("ProbRes1Frac_Ftg.csv", FileMode.Open, IO.FileAccess.Read)
            'garrdProbResults as results array
            mbContinue = False
        End If

        iCall = iCall + 1

        srRead = New StreamReader(CType(fsRead, Stream))

        'First line is a header
        sLine = srRead.ReadLine()

        'Get length of array needed in dbatch
        'Hard coded ds file changes will change results
        sLine = srRead.ReadLine()
        lLen = 0
        While Not (srRead.EndOfStream)
            sLine = srRead.ReadLine()
            lLen = lLen + 1
        End While


        ReDim garrdProbResults(4, lLen - 1)
        ReDim marrWeightTotal(lLen - 1)

        giNumSimsRun = lLen

        fsRead.Seek(0, SeekOrigin.Begin)

        sLine = srRead.ReadLine()
        sLine = srRead.ReadLine()

        While Not (srRead.EndOfStream)
            sLine = srRead.ReadLine()

            Dim clsTokens() As String
            clsTokens = sLine.Split(CChar(","))

            dWeight = clsTokens(1)
            dFTG = clsTokens(2)
            dLen = clsTokens(4)
            dDepth = clsTokens(3)

            ' A result column above 1 is stored as 0, and anything else as 1.
            If (clsTokens(5) > 1) Then
                iRes = 0
            Else
                iRes = 1
            End If

            ' Column 0 is one-based and must run from 1 to the counted number of rows.
            marrWeightTotal(clsTokens(0) - 1) = dWeight

            garrdProbResults(0, clsTokens(0) - 1) = dFTG
            garrdProbResults(1, clsTokens(0) - 1) = dLen
            garrdProbResults(2, clsTokens(0) - 1) = dDepth
            garrdProbResults(3, clsTokens(0) - 1) = iRes

        End While

        srRead.Close()
        fsRead.Close()

    End Sub
    ''' <summary>
    ''' Makes a Box-Muller draw from a normal with mean fMeanS and deviation fStdS. The weight is
    ''' the target density divided by the shifted density. It assigns the weight instead of
    ''' multiplying, so it has to be the first sampler of a simulation. Example: fMean 10, both
    ''' deviations 2, fMeanS 12 and a draw of 12 give exp(-0.5) = 0.6065.
    ''' </summary>
    Protected Function NormalSample(ByVal fMean As Double, ByVal fStd As Double, ByVal fMeanS As Double, ByVal fStdS As Double) As Double

        Dim clsRand As New clsRndNumGen
        Dim x1 As Double        'uniform random number between 0 and 1
        Dim x2 As Double        'uniform random number between 0 and 1
        Dim x3 As Double        'normal random number
        Dim dNormNum As Double  'normally distributed random number
        Dim iNum As Long

        iNum = 0
        iNum = iNum + miCurSim

        'Get two random numbers - x1 and x2
        x1 = clsRand.NumLessThan1(1000)
        x2 = clsRand.NumLessThan1(1000)

        'x3 is the standard normal random number generated from the two uniform random numbers x1 and x2.
        x3 = (-2 * Math.Log(x1)) ^ 0.5 * Math.Cos(2 * Math.PI * x2)

        'This is formula (6) in the Monte Carlo modeling report
        dNormNum = fMeanS + x3 * fStdS

        'Change the weight according to the formula (4)  Relaxing the constraints that dNormNum must be >=0 for x to be positibe and
        'that the weight be 1 when x is the minimum value (not true for normal distribution).
        '---------------------------------------------------------
        marrWeightTotal(iNum) = (Math.Exp(-((dNormNum - fMean) * (dNormNum - fMean)) / (2 * (fStd * fStd))) / Math.Exp(-((dNormNum - fMeanS) * (dNormNum - fMeanS)) / (2 * fStdS * fStdS)))

        Return dNormNum

    End Function
    ''' <summary>
    ''' Same scheme on the log scale, but this one multiplies the existing weight.
    ''' </summary>
    Protected Function LogNormalSample(ByVal dMean As Double, ByVal fStd As Double, ByVal dMeanS As Double, ByVal fStdS As Double) As Double
        Dim clsRand As New clsRndNumGen
        Dim x1 As Double        'uniform random number between 0 and 1
        Dim x2 As Double        'uniform random number between 0 and 1
        Dim x3 As Double        'normal random number
        Dim dLogNormNum As Double
        Dim iNum As Long

        iNum = 0
        iNum = iNum + miCurSim

        'Get two random numbers - x1 and x2
        x1 = clsRand.NumLessThan1(1000)
        x2 = clsRand.NumLessThan1(1000)

        'x3 is the standard normal random number generated from the two uniform random numbers x1 and x2.
        x3 = (-2 * Math.Log(x1)) ^ 0.5 * Math.Cos(2 * Math.PI * x2)

        'This is formula (6) in the Monte Carlo modeling report
        dLogNormNum = Math.Exp(dMeanS + x3 * fStdS)

        'Change the weight according to the formula (4)
        '---------------------------------------------------------
        marrWeightTotal(iNum) = marrWeightTotal(iNum) * (Math.Exp(-((Math.Log(dLogNormNum) - dMean) * (Math.Log(dLogNormNum) - dMean)) / (2 * (fStd * fStd))) / Math.Exp(-((Math.Log(dLogNormNum) - dMeanS) * (Math.Log(dLogNormNum) - dMeanS)) / (2 * fStdS * fStdS)))


        Return dLogNormNum

    End Function
    ''' <summary>
    ''' Half of the uniform draws land in the first mfDistShift fraction of the range, and the other
    ''' half land in the rest. Example: for 0 to 10 with shift 0.2, a draw of 0.25 gives 1 and a
    ''' draw of 0.75 gives 6.
    ''' </summary>
    Protected Function UniformSample(ByVal fMinA As Double, ByVal fMaxB As Double) As Double
        Dim clsRand As New clsRndNumGen
        Dim dRandNum As Double
        Dim dReturnNum As Double
        Dim iNum As Long

        iNum = 0

        iNum = iNum + miCurSim

        dRandNum = clsRand.NumLessThan1(1000)

        If (dRandNum <= 0.5) Then
            dReturnNum = fMinA + (2 * dRandNum * mfDistShift * (fMaxB - fMinA))
        Else
            dReturnNum = fMinA + (mfDistShift * (fMaxB - fMinA)) + (2 * (dRandNum - 0.5) * (1 - mfDistShift) * (fMaxB - fMinA))
        End If

        ' The weight is the uniform density over the sampling density of the half drawn from.
        marrWeightTotal(iNum) = marrWeightTotal(iNum) * If(dRandNum <= 0.5, 2 * mfDistShift, 2 * (1 - mfDistShift))

        Return dReturnNum
    End Function
    ''' <summary>
    ''' The result goes out through ByRef fData, and the function value itself is never set. When
    ''' iProb is not 1, fData is left as passed in.
    ''' </summary>
    Protected Function CalcProbabilisticParameters(ByRef iProb As Short, ByRef iTypeProb As Short, ByRef dMean As Double, ByRef fStdDev As Double, ByRef fData As Double, ByVal iParamInd As Short, ByVal dDistShift As Double) As Double
        Dim dConstant As Double

        dConstant = 0

        Dim dFixedProb As Double
        Dim dRanNum As Double       '
        Dim dValue As Double        'value to be returned

        '-1 for no distribution
        '0 for weibull
        '1 for normal
        '2 for uniform
        '3 for exponential
        '4 for Rayleigh


        If (iProb = 1) Then
            'dDistShift is the distribution shift for dicing the distribution and taking values from the
            'least conservative values
            dFixedProb = GenShiftedUniformNumber(dDistShift)

            'generate the uniform number for the fixed probabilities
            '(target failure probabilities are factored into the random number)
            '----------------------------------------
            dConstant = NormSInv(dFixedProb)

            ' Lowers the probability by 1E-13 until NormSInv returns a number.
            While Double.IsNaN(dConstant)
                dFixedProb = dFixedProb - 0.0000000000001
                dConstant = NormSInv(dFixedProb)
            End While


            'convert the constant from standard normal to another distribution

            If (dConstant > 0) Then
                dConstant = dConstant
            End If


            ' As coded, type 0 is normal (mean + z x deviation) and type 1 is lognormal. Type 3 is
            ' uniform between dMean and fStdDev. Any other type gives fStdDev x (-ln p)^(1/dMean);
            ' for example, fStdDev 10, dMean 2 and p = e^-4 give 20.
            If ((iTypeProb = 0) Or (iTypeProb = 1)) Then
                If (iTypeProb = 0) Then
                    dValue = dMean + (dConstant * fStdDev)
                Else
                    Dim dMeanc As Double
                    Dim dStdDevc As Double

                    dMeanc = Math.Log(dMean) - (0.5 * Math.Log(1 + (fStdDev * fStdDev) / (dMean * dMean)))
                    ' This is sqrt(ln(1 + (sd/mean)^2)); a ratio of 0.5 gives sqrt(ln 1.25) =
                    ' 0.4724.
                    dStdDevc = (Math.Log(1 + (fStdDev * fStdDev) / (dMean * dMean))) ^ 0.5

                    dValue = Math.Exp(dMeanc + (dConstant * dStdDevc))
                End If
            ElseIf (iTypeProb = 3) Then
                'uniform
                dValue = dMean + ((fStdDev - dMean) * dFixedProb)
            Else
                'exponential

                dValue = fStdDev * ((-(Math.Log(dFixedProb))) ^ (1 / dMean))
            End If
        Else 'user defined

            marrShift(1, 0) = CShort(marrShift(0, 0) = -999)

            dValue = fData
        End If

        fData = dValue

    End Function
    ''' <summary>
    ''' Maps a uniform draw r piecewise-linearly. An r up to the threshold t spreads over 0 to
    ''' ddistshift, and an r above it spreads over ddistshift to 1. The weight is multiplied by the
    ''' slope used, which is the ratio of target to sampling density. Example: with t = 0.8409 and
    ''' shift 0.9, r = 0.5 gives 0.5351 with factor 1.0703, and r = 0.9 gives 0.9371 with factor
    ''' 0.6285.
    ''' </summary>
    Protected Function GenShiftedUniformNumber(ByRef ddistshift As Double) As Double

        'ddistshift is passed in as the percentage cutoff.  Uniform random numbers below the random failure
        'threshold are mapped below ddistshift, those above it are mapped above ddistshift:
        'X_Prob = ddistshift + (X_Rand - threshold)(1-ddistshift)/(1 - threshold)
        '       for uniform randoms above the threshold.  The weight is scaled by the mapping factor.


        Dim clsRand As New clsRndNumGen
        Dim dRandNum As Double 'uniform random number
        Dim dProbInd As Double
        Dim dMFactor As Double
        Dim dShiftedNumber As Double
        Dim iTotPara As Integer
        Dim iNum As Long
        Dim dRandThreshold As Double

        iNum = 0

        ' With n parameters drawn independently, the chance that all n uniforms fall at or below
        ' 0.5^(1/n) is exactly 0.5. For 4 parameters the threshold is 0.8409. A target of 0.5 uses
        ' n = 1, which gives a threshold of 0.5 and an even split.
        If (mclsProbDefData.fTargetFailProb = 0.5) Then
            iTotPara = 1
        Else
            iTotPara = mclsProbDefData.iProbParamCnt
        End If

        Dim iCnt As Integer
        Dim dRandFailureThresh As Double


        'random failure threshold as a function of the number of probabilistic parameters
        dRandFailureThresh = 0.5 ^ (1 / iTotPara)

        iNum = iNum + miCurSim

        dRandNum = clsRand.NumLessThan1(1000)

        If (dRandNum <= dRandFailureThresh And dRandNum >= 0) Then
            dRandThreshold = dRandNum * ddistshift / dRandFailureThresh
            dMFactor = ddistshift / dRandFailureThresh
        Else
            dRandThreshold = ddistshift + (dRandNum - dRandFailureThresh) * (1 - ddistshift) / (1 - dRandFailureThresh)
            dMFactor = (1 - ddistshift) / (1 - dRandFailureThresh)
        End If

        dShiftedNumber = dRandThreshold

        marrWeightTotal(iNum) = marrWeightTotal(iNum) * dMFactor

        Return dShiftedNumber

    End Function
    ''' <summary>
    ''' Draws the probabilistic inputs of the current simulation over the constant data. Loads,
    ''' stress factors, flaw size and growth constants use the shift 1 - mfDistShift, and strengths
    ''' and toughness use mfDistShift. With a target of 0.1, loads sample with 0.9 and strengths
    ''' with 0.1. Embedded width always uses 0.5.
    ''' </summary>
    Protected Sub SetProbabilisticParameters()

        With mclsProbDefData
            CalcProbabilisticParameters(.iParamDepth_a, .itypeDepth_a, .fMeanDeptha, .fStdDevDeptha, mBatchData.fDepth, 0, 1 - mfDistShift)

            ' Depth is drawn first because, for flaw types 1 and 3, fLength becomes depth divided
            ' by length.
            CalcProbabilisticParameters(.iParamLength_c, .itypeLength_c, .fMeanLengthc, .fStdDevLengthc, mBatchData.fLength, 1, 1 - mfDistShift)

            ''''''''''''''''''''''''''''''''
            'Convert to length working variable if necessary:
            If (.iParamLength_c = 1) Then
                'ratio was determined - convert to length
                If (.iFlawType = 3 Or .iFlawType = 1) Then
                    'a/c ratio is inputed for this crack
                    mBatchData.fLength = mBatchData.fDepth / mBatchData.fLength
                End If
                ' Other flaw types drew the length itself, which stays.

            Else
                'length was given - change to ratio
                If (.iFlawType = 1 Or .iFlawType = 3) Then
                    'a/c ratio is inputed for this crack
                    mBatchData.fLength = mBatchData.fDepth / clsProbDefData.fLengthc
                Else
                    'surface does not intersect anything -->length was given
                    mBatchData.fDepth = 0
                    mBatchData.fLength = clsProbDefData.fLengthc
                End If
            End If

            '''''''''''''''''''''''''''''''

            If (.iFlawType = 3) Then
                'embedded is width
                CalcProbabilisticParameters(.iParamEmbed_p, .itypeEmbed_p, .fMeanEmbedp, .fStdDevEmbedp, mBatchData.fFlawDepth, 2, 0.5)
            Else
                CalcProbabilisticParameters(.iParamWeldW_L, .itypeWeldW_L, .fMeanWeldWL, .fStdDevWeldWL, mBatchData.fFlawDepth, 3, 1 * mfDistShift)
            End If

            CalcProbabilisticParameters(.iParamSCF_ktm, .itypeSCF_ktm, .fMean_ktm, .fStdDev_ktm, mBatchData.f_ktm, 4, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamSCF_ktb, .itypeSCF_ktb, .fMean_ktb, .fStdDev_ktb, mBatchData.f_ktb, 5, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamSCF_km, .itypeSCF_km, .fMean_km, .fStdDev_km, mBatchData.f_km, 6, 1 - mfDistShift)


            ' The flag is on when any factor differs from 1, and always for flaw location 3.
            If (mBatchData.f_ktm <> 1 Or mBatchData.f_ktb <> 1 Or mBatchData.f_km <> 1) Then
                mBatchData.iSCF = 1
            Else
                mBatchData.iSCF = 0
            End If

            If (.iFlawLocation = 3) Then
                mBatchData.iSCF = 1
            End If

            CalcProbabilisticParameters(.iParamMembrane, .iTypeMembrane, .fMeanMembrane, .fStdDevMembrane, mBatchData.fMemTF, 7, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamBending, .iTypeBending, .fMeanBending, .fStdDevBending, mBatchData.fBendTF, 8, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamPriMem, .iTypePriMem, .fMeanPriMem, .fStdDevPriMem, mBatchData.fPriMem, 9, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamPriBend, .iTypePriBend, .fMeanPriBend, .fStdDevPriBend, mBatchData.fPriBend, 10, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamSecMem, .iTypeSecMem, .fMeanSecMem, .fStdDevSecMem, mBatchData.fSecMem, 11, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamSecBend, .iTypeSecBend, .fMeanSecBend, .fStdDevSecBend, mBatchData.fSecBend, 12, 1 - mfDistShift)

            CalcProbabilisticParameters(.iParamYS, .iTypeYS, .fMeanYS, .fStdDevYS, mBatchData.fYS, 13, 1 * mfDistShift)
            CalcProbabilisticParameters(.iParamUTS, .iTypeUTS, .fMeanUTS, .fStdDevUTS, mBatchData.fUTS, 14, 1 * mfDistShift)

            If (.iParamUTS = 1) Then
                ' A probabilistic value is redrawn until it is strictly between 0 and 1, and only
                ' then is YS divided by it. Each redraw multiplies this simulation's weight again.
                ' A distribution with nothing in that interval never leaves the loop.
                While mBatchData.fUTS >= 1 Or mBatchData.fUTS <= 0
                    CalcProbabilisticParameters(.iParamUTS, .iTypeUTS, .fMeanUTS, .fStdDevUTS, mBatchData.fUTS, 14, 1 * mfDistShift)
                End While

                mBatchData.fUTS = mBatchData.fYS / mBatchData.fUTS
            Else
                mBatchData.fUTS = mBatchData.fYS / mclsProbDefData.fUTS
            End If

            CalcProbabilisticParameters(.iParamCTOD, .iTypeCTOD, .fMeanCTOD, .fStdDevCTOD, mBatchData.fCTOD, 15, 1 * mfDistShift)
            CalcProbabilisticParameters(.iParamYSWM, .iTypeYSWM, .fMeanYSWM, .fStdDevYSWM, mBatchData.fYSWM, 16, 1 * mfDistShift)
            CalcProbabilisticParameters(.iParamUTSWM, .iTypeUTSWM, .fMeanUTSWM, .fStdDevUTSWM, mBatchData.fUTSWM, 17, 1 * mfDistShift)

            If (.iParamUTSWM = 1) Then
                ' The same rule as for fUTS: redraw until the value is strictly between 0 and 1,
                ' with every redraw multiplying the weight.
                While mBatchData.fUTSWM >= 1 Or mBatchData.fUTSWM <= 0
                    CalcProbabilisticParameters(.iParamUTSWM, .iTypeUTSWM, .fMeanUTSWM, .fStdDevUTSWM, mBatchData.fUTSWM, 17, 1 * mfDistShift)
                End While

                mBatchData.fUTSWM = mBatchData.fYSWM / mBatchData.fUTSWM
            Else
                mBatchData.fUTSWM = mBatchData.fYSWM / mclsProbDefData.fUTSWM
            End If

            CalcProbabilisticParameters(.iParamCTODWM, .iTypeCTODWM, .fMeanCTODWM, .fStdDevCTODWM, mBatchData.fCTODWM, 18, 1 * mfDistShift)

            ''''''''''''''''''''''''''''''''
            'Material crack growth constants

            CalcProbabilisticParameters(.iParamMtl_c, .iTypeMtl_c, .fMeanMtlC, .fStdDevMtlC, mBatchData.dCbatch, 19, 1 - mfDistShift)
            CalcProbabilisticParameters(.iParamMtl_m, .iTypeMtl_m, .fMeanMtlM, .fStdDevMtlM, mBatchData.dm, 20, 1 - mfDistShift)

        End With


    End Sub
    ''' <summary>
    ''' Sets the fields that every simulation shares. SetProbabilisticParameters then overwrites the
    ''' drawn ones, so this must run first in each block.
    ''' </summary>
    Private Sub SetConstantBatchData()
        'This function sets the data in mgutBatch that will not change for each sim

        Dim iCntr As Short

        mBatchData.sAnalysisName = mclsProbDefData.sAnalysisName
        mBatchData.iFormulation = 1

        mBatchData.iUnits = CShort(mclsProbDefData.iUnits + 1)

        mBatchData.iSectionType = mclsProbDefData.iSectionType
        mBatchData.iFlawType = mclsProbDefData.iFlawType

        mBatchData.iCSLoadType = 1
        mBatchData.iCSInOut = 1

        mBatchData.iOrientationType = mclsProbDefData.iFlawOrientation
        mBatchData.iLocation = mclsProbDefData.iFlawLocation
        If (mclsProbDefData.bParallel = True) Then
            mBatchData.iRelativeOrient = 1
        Else
            mBatchData.iRelativeOrient = 2
        End If

        mBatchData.fDepth = mclsProbDefData.fDeptha

        ' For flaw types 1 and 3, fLength carries depth over length, so depth 2 and length 10 give
        ' 0.2. Other types carry the length itself.
        If (mBatchData.iFlawType = 1 Or mBatchData.iFlawType = 3) Then
            'For the Part-T loc on plate and the rswef
            mBatchData.fLength = mBatchData.fDepth / mclsProbDefData.fLengthc
        Else
            'surface does not intersect anything -->length was given
            mBatchData.fLength = mclsProbDefData.fLengthc

        End If

        mBatchData.fDiameter = mclsProbDefData.fPODia
        mBatchData.fPlateWidth = mclsProbDefData.fPWidth

        mBatchData.fThickness = mclsProbDefData.fPThickness
        If (mBatchData.iFlawType = 3) Then
            mBatchData.fFlawDepth = mclsProbDefData.fEmbedp
        Else
            mBatchData.fFlawDepth = mclsProbDefData.fWeldWL
        End If

        mBatchData.sMatName = mclsProbDefData.sMtlName
        mBatchData.fYS = mclsProbDefData.fYS
        mBatchData.dCbatch = mclsProbDefData.dMtlC
        mBatchData.dm = mclsProbDefData.dMtlM
        mBatchData.dC2batch = mBatchData.dCbatch
        mBatchData.dm2 = mBatchData.dm
        mBatchData.dDeltaK = 1

        ' UTS enters only as YS/UTS; when UTS is 0 or less, the field keeps its earlier value.
        If (mclsProbDefData.fUTS > 0) Then
            mBatchData.fUTS = mclsProbDefData.fYS / mclsProbDefData.fUTS
        End If


        mBatchData.fCTOD = mclsProbDefData.fCTOD
        mBatchData.fCVN = 0
        mBatchData.fCVNArea = 0
        mBatchData.fE = mclsProbDefData.fYoungMod
        mBatchData.fPoisson = mclsProbDefData.fPoisson

        mBatchData.sMatNameWM = mclsProbDefData.sMtlNameWM
        mBatchData.fYSWM = mclsProbDefData.fYSWM
        If (mclsProbDefData.fUTSWM > 0) Then
            mBatchData.fUTSWM = mclsProbDefData.fYSWM / mclsProbDefData.fUTSWM
        End If
        mBatchData.fCTODWM = mclsProbDefData.fCTODWM

        mBatchData.sStressStrainFile = ""
        mBatchData.sSpmFile = mclsProbDefData.sSpmFile

        mBatchData.fMemTF = mclsProbDefData.fMembrane
        mBatchData.fBendTF = mclsProbDefData.fBending

        ' A threshold of 0 turns threshold use off; otherwise the threshold value travels in
        ' fMeanStress.
        If (mclsProbDefData.fSIFThresh = 0) Then
            mBatchData.iDKThresh = 0
            mBatchData.fMeanStress = 0
        Else
            mBatchData.iDKThresh = 1
            mBatchData.fMeanStress = mclsProbDefData.fSIFThresh
        End If

        mBatchData.fPriMem = mclsProbDefData.fPriMem
        mBatchData.fPriBend = mclsProbDefData.fPriBend
        mBatchData.fSecMem = mclsProbDefData.fSecMem
        mBatchData.fSecBend = mclsProbDefData.fSecBend

        mBatchData.fExTime = 0
        mBatchData.fExPrange = 0
        mBatchData.fExFreq = 0

        mBatchData.fGeoLmt = mclsProbDefData.fCrackSzLmt
        mBatchData.fTimeLmt = mclsProbDefData.fEndTime

        mBatchData.fPSFa = 1
        mBatchData.fPSFy = 1
        mBatchData.fPSFd = 1
        mBatchData.fPSFs = 1

        mBatchData.iLBB = 0

        mBatchData.iSpmRandom = 0

        mBatchData.iFtgRetard = 0

        mBatchData.fRtdMeanMem = 0
        mBatchData.fRtdMeanBend = 0

        mBatchData.iRtdLdEvent = 0
        mBatchData.fRtdParam = 0
        mBatchData.iSCF = 0
        mBatchData.f_ktm = mclsProbDefData.f_ktm
        mBatchData.f_ktb = mclsProbDefData.f_ktb
        mBatchData.f_km = mclsProbDefData.f_km
    End Sub

    Protected Sub FillData()
        ''''''''''''''''''''''''
        ' User set params

        '''''''''''''''''''''''''''''''''''''''''
        'vers 5.16

        mBatchData.iDKThresh = CShort(mclsProbDefData.fSIFThresh)
        mBatchData.iFtgRetard = 0

        mBatchData.fRtdMeanMem = 0
        mBatchData.fRtdMeanBend = 0

        mBatchData.iRtdLdEvent = 0
        mBatchData.fRtdParam = 0


        mBatchData.iLBB = 0
        mBatchData.iSCF = 0

        mBatchData.iSpmRandom = mclsProbDefData.iSpmType


        mBatchData.f_km = mclsProbDefData.f_km
        mBatchData.f_ktb = mclsProbDefData.f_ktb
        mBatchData.f_ktm = mclsProbDefData.f_ktm


        mBatchData.fExFreq = 0
        mBatchData.fExPrange = 0
        mBatchData.fExTime = mclsProbDefData.fEndTime


        mBatchData.fGeoLmt = mclsProbDefData.fCrackSzLmt

        mBatchData.fPSFa = 1
        mBatchData.fPSFd = 1
        mBatchData.fPSFs = 1
        mBatchData.fPSFy = 1

        mBatchData.fTimeLmt = mclsProbDefData.fEndTime

    End Sub


    ''' <summary>
    ''' Writes the current block only: each life together with the weight at the same position.
    ''' </summary>
    Private Sub TempWriteLifeWeight()

        Dim sFile As String
        Dim fsWrite As FileStream
        Dim swWrite As StreamWriter
        Dim lLen As Long
        Dim sLine As String
        Dim iCntr As Long


        sFile = frmProbabilistic.txtFilePath.Text & "\" & frmProbabilistic.txtAnalysisName.Text & "_Life_Weight_" & giProRunNum & ".csv"



        fsWrite = New FileStream(sFile, FileMode.Create, IO.FileAccess.Write)
        swWrite = New StreamWriter(CType(fsWrite, Stream))

        swWrite.WriteLine("Life, Weight")

        lLen = garrdProbResults.GetUpperBound(1)

        For iCntr = 0 To lLen
            sLine = garrdProbResults(0, iCntr).ToString & ", " & marrWeightTotal(iCntr).ToString
            swWrite.WriteLine(sLine)
        Next

        swWrite.Close()
        fsWrite.Close()
    End Sub
    Private Sub TempWriteALL_LifeVsWeight()


        Dim sFile As String
        Dim fsWrite As FileStream
        Dim swWrite As StreamWriter
        Dim sLine As String
        Dim iCntr As Long
        Dim iColCntr As Short

        sFile = frmProbabilistic.txtFilePath.Text & "\" & frmProbabilistic.txtAnalysisName.Text & "_ALL_Life_vs_Weight_" & giProRunNum & ".csv"

        fsWrite = New FileStream(sFile, FileMode.Create, IO.FileAccess.Write)
        swWrite = New StreamWriter(CType(fsWrite, Stream))

        swWrite.WriteLine("Life, Weight: ALL Bins, Weight: Bin 1 to 25...")


        ' Rows run from 0 to 1001, and row 1001 has no life bin but carries each row's simulation
        ' count. Life bins are indexed by the COV division, so the two divisions must be equal.
        For iCntr = 0 To miFTGCOVBinDiv + 1
            If (iCntr <> miFTGCOVBinDiv + 1) Then
                sLine = gdarrFTGWgtBins(0, iCntr).ToString & ", " & gdarrFTGWgtBins(1, iCntr).ToString
            Else
                sLine = " , "
            End If

            For iColCntr = 0 To miFTGCOVNumBins - 1
                sLine = sLine & ", " & gfCOVArrWgtBins(iColCntr, iCntr).ToString
            Next

            swWrite.WriteLine(sLine)
        Next

        swWrite.Close()
        fsWrite.Close()


    End Sub
    Private Sub TempWriteALL_LifeVsProb()


        Dim sFile As String
        Dim fsWrite As FileStream
        Dim swWrite As StreamWriter
        Dim sLine As String
        Dim iCntr As Long
        Dim iColCntr As Short

        sFile = frmProbabilistic.txtFilePath.Text & "\" & frmProbabilistic.txtAnalysisName.Text & "_ALL_Life_vs_Prob_" & giProRunNum & ".csv"
        fsWrite = New FileStream(sFile, FileMode.Create, IO.FileAccess.Write)
        swWrite = New StreamWriter(CType(fsWrite, Stream))
        swWrite.WriteLine("Life, Prob: ALL Bins, Prob: Bin 1 to 25...")


        ' Life bins are indexed by the COV division here as well, so the two divisions must stay
        ' equal.
        For iCntr = 0 To miFTGCOVBinDiv
            sLine = gdarrFTGCumProb(0, iCntr).ToString & ", " & gdarrFTGCumProb(1, iCntr).ToString
            For iColCntr = 0 To miFTGCOVNumBins - 1
                sLine = sLine & ", " & gdCOVArrCumProb(iColCntr, iCntr).ToString
            Next

            swWrite.WriteLine(sLine)
        Next

        swWrite.Close()
        fsWrite.Close()


    End Sub

End Class
