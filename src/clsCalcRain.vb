Imports System.Globalization

''' <summary>
''' Works on a copy of the rainflow state held in gclsRainTab. Lists and arrays keep index 0 as a
''' placeholder with data from index 1.
''' </summary>
Public Class clsCalcRain
	Implements IDisposable

#Region "Class Objects"

  Private mclsCalcFtg As clsCalcFtg
  Private mclsCalcSN As clsCalcSN

#End Region
#Region "Class Variables"

  ''' <summary>
  ''' Per-step change in value and in seconds between turning points, filled by GetDelta and read by
  ''' GetPTRatio.
  ''' </summary>
  Private mfDTime() As Single
  Private mfDPressure() As Single
  Public mdSpeca1 As Double			 						'Depth one
  Private mfPrangeAnn() As Single								'Calculated from MaxP - MinP
  Private mfFreqAnn() As Single								'Original array of point counts
  Private msDescription As String								'String of the file labels read from spm file
  Private mfMaxMinHistory() As Single						'x = History points, y = Copy time step
  Private mf_alMaxMinHistory As New System.Collections.ArrayList
  Private msTimeStep() As String								'y = TimeStep from Text file
  Private ms_alTimeStep As New System.Collections.ArrayList
  Private mfRange() As Single										'calculated Range history value x=length value 1=rng,2=time
  Private mf_alRange As New System.Collections.ArrayList
  Private mfXmean() As Single										'calculated mean pressure value
  Private mf_alXmean As New System.Collections.ArrayList
  Private mfPTRatio() As Single
  Private mf_alPTRatio As New System.Collections.ArrayList
  Private mfRratio() As Single
  Private mf_alRratio As New System.Collections.ArrayList
  Private mfPressure() As Single
  Private msTimeArr() As String
  Private mfFreq() As Single
  Private mfPrange() As Single
  Private mfSpmFileFreq() As Single
  Private mfSpmFilePRange() As Single
  Private mfHistPreSort() As Single 'Original History from file
  Private msTimeStepGlobal() As String
  Private mfNewMaxP As Single
  Private mlRainPMax As Long 							 	'Location of Maximum point in history
  Private mbRGMFile As Boolean								'Indicates if file loaded was .rgm
  Private mlRgCount As Long										'used throughout program as range count - count for qyc
  Private mfNewMaxrange As Single 
  Private mfNewMeanPressure As Single					'Out value mean Pressure 
  Private mfMeanLoad As Single
  Private mfMaxrange As Single 								'Max value
  Private mfAbsMaxRange As Single 						'Bin Class Variables - BinRng is mfMaxrange/lSize
  Private mfPTAbsMaxRg As Single                  'P/t range from Rainflow
  Private mfRratioAbsMaxRg As Single              'R-ratio range from rainflow
  Private msHistBaseDt As String 							'date of the first timestep
  Private mfTotalTime As Single								'Total time of history - used for both limits checking and qyc
  Private mfOldTime As Single	 					 			'time total of original file time - sum of time diffs from max's and min's
  Private mfNewTime As Single 								'time spent at current load/DOF limit
  Private mbQYC As Boolean 										'Printing variable indicates quick yield calculations
  Private miQYType As Integer     				    'Identifies type of structure
  Private mfQYSNMemTF As Single   				  	'Membrane transfer function
  Private mfQYSNBendTF As Single  				  	'Bending Transfer Function
  Private mdQYieldCycle As Double								'Total number of cycles = 100% yielding
  Private mfQYCFraction As Single 			  		'Yield Fraction
  Private miLoadType As Integer 							'type of load - stress internal pressure etc
  Private miLoadUnits As Integer 							'units selected - US or SI
  Private mfQYCys As Single 		    	 				'Material yield stength
  Private mfQYCDiam As Single		  					  'Material radius
  Private mdQYCLength As Double 	  					'Element length
  Private mdQYCDepth As Double	   				 	  'Element depth
  Private mfQYCThick As Single   					    'Material Thickness

#End Region

	''' <summary>
	''' Copies the shared state from gclsRainTab into this instance; call before any calculation
	''' here. The history and time-step lists are appended to, not cleared, so a second call
	''' duplicates them.
	''' </summary>
	Public Sub SetCalcVars()

    mfMaxMinHistory = gclsRainTab.mfMaxMinHistory
    Dim lHistLen As Integer = mfMaxMinHistory.GetUpperBound(0)

    For lX As Integer = 0 To lHistLen
      mf_alMaxMinHistory.Add(mfMaxMinHistory(lX))
    Next

    msTimeStep = gclsRainTab.msTimeStep
    lHistLen = msTimeStep.GetUpperBound(0)
    For lX As Integer = 0 To lHistLen
      ms_alTimeStep.Add(msTimeStep(lX))
    Next

    ' These lists get a 0 at index 0 so data starts at index 1, matching mlRgCount and the loops
    ' from 1.
    mf_alRange.Add(0)
    mf_alXmean.Add(0)
    mf_alPTRatio.Add(0)
    mf_alRratio.Add(0)

    mfPressure = gclsRainTab.mfPressure
    msTimeArr = gclsRainTab.msTimeArr
    mfFreq = gclsRainTab.mfFreq
    mfPrange = gclsRainTab.mfPrange
    mfSpmFileFreq = gclsRainTab.mfSpmFileFreq
    mfSpmFilePRange = gclsRainTab.mfSpmFilePRange
    mbRGMFile = gclsRainTab.bRGMFile
    mlRgCount = gclsRainTab.lRgCount
    mfNewMaxrange = gclsRainTab.fNewMaxRange
    mfNewMeanPressure = gclsRainTab.fNewMeanPressure
    mfMeanLoad = gclsRainTab.fMeanLoad
    mfMaxrange = gclsRainTab.fMaxrange
    mfAbsMaxRange = gclsRainTab.fAbsMaxRange
    mfPTAbsMaxRg = gclsRainTab.fPTAbsMaxRg
    mfRratioAbsMaxRg = gclsRainTab.fRratioAbsMaxRg
    msHistBaseDt = gclsRainTab.sHistBaseDt
    mlRainPMax = gclsRainTab.lRainPMax
    msDescription = gclsRainTab.sDescription
    miLoadUnits = gclsRainTab.iLoadUnits
    mfTotalTime = gclsRainTab.fTotalTime
    mfOldTime = gclsRainTab.fOldTime
    mfNewTime = gclsRainTab.fNewTime
    mbQYC = gclsRainTab.bQYC
    miQYType = gclsRainTab.iQYType
    mfQYSNMemTF = gclsRainTab.fQYSNMemTF
    mfQYSNBendTF = gclsRainTab.fQYSNBendTF
    mdQYieldCycle = gclsRainTab.dQYieldCycle
    mfQYCFraction = gclsRainTab.fQYCFraction
    mfQYCys = gclsRainTab.fQYCys
    mfQYCDiam = gclsRainTab.fQYCDiam
    mdQYCLength = gclsRainTab.dQYCLength
    mdQYCDepth = gclsRainTab.dQYCDepth
    mfQYCThick = gclsRainTab.fQYCThick
    miLoadType = gclsRainTab.iLoadType

  End Sub

  ''' <summary>
  ''' Publishes results to gclsRainTab; call after the calculation, since the lists are turned back
  ''' into the arrays stored there.
  ''' </summary>
  Public Sub GetCalcVars()

    gclsRainTab.mfPressure = mfPressure
    gclsRainTab.msTimeArr = msTimeArr
    gclsRainTab.mfFreq = mfFreq
    gclsRainTab.mfPrange = mfPrange
    gclsRainTab.mfSpmFileFreq = mfSpmFileFreq
    gclsRainTab.mfSpmFilePRange = mfSpmFilePRange

    Dim lHistLen As Integer = mf_alMaxMinHistory.Count - 1
    ReDim mfMaxMinHistory(lHistLen)
    For lX As Integer = 0 To lHistLen
      mfMaxMinHistory(lX) = CType(mf_alMaxMinHistory(lX), Single)
    Next
    gclsRainTab.mfMaxMinHistory = mfMaxMinHistory

    lHistLen = ms_alTimeStep.Count - 1
    ReDim msTimeStep(lHistLen)
    For lX As Integer = 0 To lHistLen
      msTimeStep(lX) = CType(ms_alTimeStep(lX), String)
    Next
    gclsRainTab.msTimeStep = msTimeStep

    lHistLen = mf_alRange.Count - 1
    ReDim mfRange(lHistLen)
    For lX As Integer = 0 To lHistLen
      mfRange(lX) = CType(mf_alRange(lX), Single)
    Next
    gclsRainTab.mfRange = mfRange

    lHistLen = mf_alXmean.Count - 1
    ReDim mfXmean(lHistLen)
    For lX As Integer = 0 To lHistLen
      mfXmean(lX) = CType(mf_alXmean(lX), Single)
    Next
    gclsRainTab.mfXmean = mfXmean

    lHistLen = mf_alPTRatio.Count - 1
    ReDim mfPTRatio(lHistLen)
    For lX As Integer = 0 To lHistLen
      mfPTRatio(lX) = CType(mf_alPTRatio(lX), Single)
    Next
    gclsRainTab.mfPTRatio = mfPTRatio

    lHistLen = mf_alRratio.Count - 1
    ReDim mfRratio(lHistLen)
    For lX As Integer = 0 To lHistLen
      mfRratio(lX) = CType(mf_alRratio(lX), Single)
    Next
    gclsRainTab.mfRratio = mfRratio

    gclsRainTab.mfHistPreSort = mfHistPreSort

    gclsRainTab.lRainPMax = mlRainPMax
    gclsRainTab.bRGMFile = mbRGMFile
    gclsRainTab.lRgCount = mlRgCount
    gclsRainTab.fNewMaxRange = mfNewMaxrange
    gclsRainTab.fNewMeanPressure = mfNewMeanPressure
    gclsRainTab.fMeanLoad = mfMeanLoad
    gclsRainTab.fMaxrange = mfMaxrange
    gclsRainTab.fAbsMaxRange = mfAbsMaxRange
    gclsRainTab.fPTAbsMaxRg = mfPTAbsMaxRg
    gclsRainTab.fRratioAbsMaxRg = mfRratioAbsMaxRg
    gclsRainTab.sHistBaseDt = msHistBaseDt
    gclsRainTab.fNewMaxP = mfNewMaxP
    gclsRainTab.sDescription = msDescription
    gclsRainTab.fTotalTime = mfTotalTime
    gclsRainTab.fOldTime = mfOldTime
    gclsRainTab.fNewTime = mfNewTime
    gclsRainTab.bQYC = mbQYC
    gclsRainTab.fQYSNMemTF = mfQYSNMemTF
    gclsRainTab.fQYSNBendTF = mfQYSNBendTF
    gclsRainTab.dQYieldCycle = mdQYieldCycle
    gclsRainTab.fQYCFraction = mfQYCFraction
    gclsRainTab.fQYCys = mfQYCys
    gclsRainTab.fQYCDiam = mfQYCDiam
    gclsRainTab.dQYCLength = mdQYCLength
    gclsRainTab.dQYCDepth = mdQYCDepth
    gclsRainTab.fQYCThick = mfQYCThick
    gclsRainTab.mdSpeca1 = mdSpeca1

  End Sub

#Region "Rainflow Algorithm"

  ''' <summary>
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  ''' <returns>True = calculations complete False = error occured</returns>
  Public Function RainflowNew(bFrmCalcs As Boolean) As Boolean

    Dim lPMax As Integer							'pmax index
    Dim lNPts As Integer 							'Number of load pts from Maxp-cnt
    Dim lCounter As Integer 		        'counter for data ranges
    Dim sNewTimeStep As New System.Collections.ArrayList 										'time step
    Dim fNewMaxMinHist As New System.Collections.ArrayList									'Newly sorted MaxMin History
    Dim fReorderLoad() As Single										'Reordered Load
    Dim sOrder_Time() As String
    Dim lHistLen As Integer
    Dim fOrig() As Single								'load artifact

    Try

      Cursor.Current = Cursors.WaitCursor
      ReDim fReorderLoad(0)
      ReDim sOrder_Time(0)

      ' Only interactive runs take the description from the form; batch runs keep the loaded one.
      If bFrmCalcs And gbBatchmode = False Then msDescription = frmRainflow_New.txtDescription.Text

      'find Pmax of sequenced data check from start of data, copy first point to last
      lNPts = 2                                 'Due to a time shift, we have 2 pts so far
      ' The first point goes to index 1 and is the first candidate maximum; the next turning point
      ' lands at index 2.
      lPMax = 1
      If bFrmCalcs Then
        MaxAlgorithm(True, lPMax, lNPts, sNewTimeStep, fNewMaxMinHist)
      Else
        ' An mlRainPMax of 0 means no maximum was stored, so the first point is used.
        If mlRainPMax <> 0 Then lPMax = CInt(mlRainPMax)
        ' lNPts is the last index, the same meaning MaxAlgorithm leaves on the other branch.
        lNPts = mf_alMaxMinHistory.Count - 1					'Get the number of points
        mfNewMaxP = CType(mf_alMaxMinHistory(lPMax), Single)
      End If

      'Some debugging code - artifact of 5.03.3
      lHistLen = mf_alMaxMinHistory.Count - 1
      ReDim fOrig(lHistLen)
      For lCtr As Integer = 0 To lHistLen
        fOrig(lCtr) = CType(mf_alMaxMinHistory(lCtr), Single)
      Next
      ' mfHistPreSort keeps the turning points in time order, taken before they are rotated.
      mfHistPreSort = fOrig

      ' Time differences must follow time order, so this runs before ReOrderMinMaxArr rotates the
      ' history.
      GetDelta(lNPts + 1, mf_alMaxMinHistory, ms_alTimeStep) 								'get the time steps

      'reorder load array from pmax add point at end of history
      ReOrderMinMaxArr(lCounter, lNPts, lPMax, fReorderLoad, mf_alMaxMinHistory, sOrder_Time)

      'lCounter is number of points in history starting with 1 - no longer 0
      RainflowCount(lCounter, fReorderLoad, mf_alRange, mf_alXmean, sOrder_Time)

      ' Clearing mfMaxrange makes SetAbsMaxRng take only this run's largest range.
      mfMaxrange = 0
      ' This jump skips the form close and leaves the function returning False.
      If CalcMeanP1(True, mf_alXmean) = False Then GoTo ErrorHandler
      SetAbsMaxRng()
      mfMeanLoad = mfNewMeanPressure
      GetBinRng(mfAbsMaxRange)							'Get Bin Range and class bounds
      GetPTRatio()                                      'Get PT ratio
      GetRratio()                                      'Get R-ratio

      If gbBatchmode = False Then
        ' Index 1 is the first turning point; index 0 is the placeholder.
        If bFrmCalcs = False Then msHistBaseDt = CStr(ms_alTimeStep(1))		        'Take Time[1] as the base of history for non-calcs
        Cursor.Current = Cursors.Arrow                                        'finished with calcs so turn cursor to arrow
        frmRainflow_New.Close()
      End If

      RainflowNew = True
      Exit Function

    Catch ex As Exception
      If gbBatchmode = False Then
        MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & vbNewLine &
                        "Please check your file and Retry load characterization.",
                        "Load Characterization Error",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
        Cursor.Current = Cursors.Arrow
      End If
      RainflowNew = False
    End Try

ErrorHandler:

  End Function

  ''' <summary>
  ''' MaxAlgorithm(): Do Not Modify without extreme caution!
  ''' </summary>
  Public Sub MaxAlgorithm(ByVal bNew As Boolean, ByRef lPMax As Integer, ByRef lNPts As Integer,
                          ByRef sNewTimeStep As System.Collections.ArrayList,
                          ByRef fNewMaxMinHist As System.Collections.ArrayList)

    Dim iSign As Short
    Dim iOldSign As Short
    Dim lCnt As Integer
    Dim lUbnd As Integer

    If bNew Then
      mf_alMaxMinHistory.Add(mfPressure(1))				'Add 1st point to max/min history
      ms_alTimeStep.Add(msTimeArr(1))
    End If

    'find first + or - value other than first point
    lCnt = 2
    ' If every point equals the first, lCnt passes the end of mfPressure and the index error ends
    ' the calculation in the caller's Catch.
    Do Until mfPressure(lCnt) <> mfPressure(1)
      lCnt = lCnt + 1
    Loop

    'get sign for first value
    If (mfPressure(lCnt) - mfPressure(1)) > 0 Then
      ' 0 means rising and 1 falling, the same codes GetRainSign and GetMaxMin use.
      iOldSign = 0
    Else
      iOldSign = 1
    End If

    lUbnd = UBound(msTimeArr)								 			                   				'Get the upper bound of the array
    lCnt = lCnt + 1
    ' The loop starts one past the first changed point, since each step compares a point with the
    ' one before it.
    For lCnt = lCnt To lUbnd

      'get sign for current value
      GetRainSign(iSign, iOldSign, lCnt)

      'Branch calculation by whether the function is new or append used in this instance of the function
      If bNew Then
        ' Before each add the list must hold exactly lNPts items, because GetMaxMin reads the item
        ' at lNPts right after adding it. With lNPts starting at 2 that is the index-0 slot plus
        ' the first point.
        GetMaxMin(iSign, iOldSign, ms_alTimeStep, mf_alMaxMinHistory, lNPts, lPMax, lCnt)
      Else
        GetMaxMin(iSign, iOldSign, sNewTimeStep, fNewMaxMinHist, lNPts, lPMax, lCnt)										  	  'Pass variables to the sub routine to obtain data
      End If

    Next

    If bNew Then
      ' The last sample is always kept as an end point, reversal or not. It is stored at index
      ' lNPts without advancing lNPts, so lNPts ends as the last index.
      mf_alMaxMinHistory.Add(mfPressure(lUbnd))	 		'Add last time step to the array
      ms_alTimeStep.Add(msTimeArr(lUbnd))
      If mf_alMaxMinHistory(lNPts) > mf_alMaxMinHistory(lPMax) Then lPMax = lNPts          'if last point is a potential x value assign as max
    Else
      fNewMaxMinHist.Add(mfPressure(lUbnd))
      sNewTimeStep.Add(msTimeArr(lUbnd))
    End If

    If bNew Then
      mfNewMaxP = CType(mf_alMaxMinHistory(lPMax), Single)
      mlRainPMax = lPMax
    Else
      mfNewMaxP = CType(fNewMaxMinHist(lPMax), Single)
    End If

  End Sub

  ''' <summary>
  ''' GetRainSign: Gets the sign of the current point and assigns it to the point
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  ''' <remarks>Called by MaxAlgorithm()</remarks>
  Public Sub GetRainSign(ByRef iSign As Short, ByRef iOldSign As Short, ByVal lCnt As Integer)

    Dim fVal1 As Single

    fVal1 = mfPressure(lCnt) - mfPressure(lCnt - 1)

    If fVal1 > 0 Then
      iSign = 0 ' point is increasing
    ElseIf fVal1 < 0 Then
      iSign = 1 ' point is decreasing
    Else
      iSign = iOldSign ' point is equal to the previous point
    End If

  End Sub

  ''' <summary>
  ''' GetMaxMin(): Sorts the passed data and determines the max and mins
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  Public Sub GetMaxMin(ByVal iSign As Short, ByRef iOldSign As Short, ByRef sTimeStep As System.Collections.ArrayList,
                       ByRef fMaxMinHistory As System.Collections.ArrayList, ByRef lNPts As Integer, ByRef lPMax As Integer, ByVal lCnt As Integer)

    ' When the direction flips, the previous sample is the peak or valley. On a flat top the
    ' direction carries over, so for 1,6,6,3 the second 6 is stored with its time. The strict >
    ' keeps the first of equal maxima as lPMax.
    If iSign <> iOldSign Then '  the sign has changed store previous point
      fMaxMinHistory.Add(mfPressure(lCnt - 1))
      sTimeStep.Add(msTimeArr(lCnt - 1))
      If fMaxMinHistory(lNPts) > fMaxMinHistory(lPMax) Then
        lPMax = lNPts
      End If

      lNPts = lNPts + 1
      iOldSign = iSign

    End If

  End Sub

  ''' <summary>
  ''' GetDelta(): Gets the max point on the history and marks the time delta
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  Public Sub GetDelta(ByVal lNPts As Integer, ByRef fMaxMinHistory As System.Collections.ArrayList,
                      ByRef sTimeStep As System.Collections.ArrayList)

    Dim sTime1 As String
    Dim sTime2 As String
    Dim d1 As Date
    Dim d2 As Date
    Dim sTimeArr1() As String
    Dim sTimeArr2() As String
    Dim sSlash() As String
    Dim lX As Integer
    Dim sDelim As String
    Dim bDelimType As Boolean

    'Some Dates can be dd/mm/yy by convention and others mm/dd/yy this resolves the issue
    'A bug was found with DateDiff and a convention other than mm/dd/yy
    Dim sDateShortFmt As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern     'd/M/yyyy (metric) or M/d/yyyy (US)
    sDelim = "/"

    'Make changes to parse the delimiter correctly
    sSlash = sDateShortFmt.Split(sDelim)
    ' For day-first cultures the first two "/" fields are swapped before CDate, unless the data
    ' came from CSV or gbRGT is set. Such time strings must hold at least two "/" separators, or
    ' the index error ends the calculation.
    If sSlash(0).ElementAt(0) = "d" And gclsRainTab.mbReadCSV = False Then bDelimType = True Else bDelimType = False
    If gbRGT Then bDelimType = False

    ' Index i holds the change from turning point i to i+1, in value and in seconds; index 0 is
    ' not filled.
    ReDim mfDPressure(lNPts - 1)
    ReDim mfDTime(lNPts - 1)

    For lX = 2 To lNPts - 1
      mfDPressure(lX - 1) = fMaxMinHistory(lX) - fMaxMinHistory(lX - 1)		      ' calc pressure difference between points
      If bDelimType Then
        sTime1 = CStr(sTimeStep(lX - 1))
        sTimeArr1 = sTime1.Split(sDelim)
        sTime2 = CStr(sTimeStep(lX))
        sTimeArr2 = sTime2.Split(sDelim)
        d1 = CDate(sTimeArr1(1) & "/" & sTimeArr1(0) & "/" & sTimeArr1(2))
        d2 = CDate(sTimeArr2(1) & "/" & sTimeArr2(0) & "/" & sTimeArr2(2))
        ' DateDiff returns whole seconds as a Long; stored as Single, spans above 16,777,216
        ' seconds, about 194 days, are no longer exact.
        mfDTime(lX - 1) = DateDiff(DateInterval.Second, d1, d2)           ' calculate time between pressure differences
      Else
        d1 = CType(sTimeStep(lX - 1), Date)					   ' String With date 
        d2 = CType(sTimeStep(lX), Date)
        mfDTime(lX - 1) = DateDiff(DateInterval.Second, d1, d2)         ' Sting with date
      End If
    Next

  End Sub

  ''' <summary>
  '''  ReOrderMinMaxArr(): gets reorders the data and adds a point at the end of history to
  '''  bring the last point down to zero
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  Public Sub ReOrderMinMaxArr(ByRef lCounter As Integer, ByVal lNPts As Integer, ByVal lPMax As Integer,
                              ByRef fReorderLoad() As Single, ByRef fMaxMinHist As System.Collections.ArrayList,
                              ByRef sOrder_Time() As String)

    Dim lLimit As Integer
    Dim fVal1 As Single
    Dim iSign As Short
    Dim iOldSign As Short
    Dim fNewTempHist As System.Collections.ArrayList
    Dim sNewTempTS As System.Collections.ArrayList
    Dim lX As Integer
    Dim lCnt As Integer

    lCounter = 1															' inititalize counter
    lLimit = lNPts
    ReDim Preserve fReorderLoad(lLimit + 2)                                       ' create temporary array to store sorted values in
    ReDim Preserve sOrder_Time(lLimit + 2)
    ' Rotate the history so it starts at the maximum: points lPMax to lNPts, then 1 to lPMax, so
    ' the maximum appears at both ends. With points 3,7,2,5 and the maximum at index 2 this gives
    ' 7,2,5,3,7.
    For lX = lPMax To lNPts
      fReorderLoad(lCounter) = CType(fMaxMinHist(lX), Single)
      If mbRGMFile = False Then sOrder_Time(lCounter) = CType(ms_alTimeStep(lX), String)
      lCounter = lCounter + 1
    Next

    For lX = 1 To lPMax
      fReorderLoad(lCounter) = CType(fMaxMinHist(lX), Single)
      If mbRGMFile = False Then sOrder_Time(lCounter) = CType(ms_alTimeStep(lX), String)
      lCounter = lCounter + 1
    Next
    ' lNPts tracks the item count of the rebuilt lists: the index-0 slot plus the first reordered
    ' point. Once the last point is added it equals the last index, which sizes the arrays below.
    lNPts = 2                                         'In case something was added in maxmin - hist still only has two points
    sNewTempTS = New System.Collections.ArrayList
    fNewTempHist = New System.Collections.ArrayList

    ' Joining the old end to the old start can leave a point that is no longer a reversal, so the
    ' turning points are taken out again into new lists that keep 0 at index 0.
    sNewTempTS.Add(0)
    fNewTempHist.Add(0)

    sNewTempTS.Add(CType(sOrder_Time(1), String))
    fNewTempHist.Add(CType(fReorderLoad(1), Single))

    If fReorderLoad(2) - fReorderLoad(1) >= 0 Then
      iOldSign = 0
    Else
      iOldSign = 1
    End If

    lCounter = lCounter - 1
    For lCnt = 3 To lCounter
      fVal1 = fReorderLoad(lCnt) - fReorderLoad(lCnt - 1)
      ' Here a zero difference counts as rising, unlike GetRainSign, which keeps the previous
      ' direction on a flat step.
      If fVal1 >= 0 Then
        iSign = 0
      Else
        iSign = 1
      End If
      If iSign <> iOldSign Then
        sNewTempTS.Add(CType(sOrder_Time(lCnt - 1), String))
        fNewTempHist.Add(CType(fReorderLoad(lCnt - 1), Single))
        lNPts = lNPts + 1
        iOldSign = iSign
      Else
        iOldSign = iSign
      End If
    Next
    sNewTempTS.Add(sOrder_Time(lCounter))                                    'return the last point on the history to the list
    fNewTempHist.Add(fReorderLoad(lCounter))                                 'return the last point on the history to the list

    ReDim fReorderLoad(lNPts)                                       'boost array back to it's original size
    ReDim sOrder_Time(lNPts)                                        'boost array back to it's original size

    For lCnt = 0 To lNPts
      fReorderLoad(lCnt) = CType(fNewTempHist(lCnt), Single)
      sOrder_Time(lCnt) = CType(sNewTempTS(lCnt), String)
    Next

    'Add an element to the end of the file in the event of a 0
    ReDim Preserve fReorderLoad(lNPts + 1)
    ReDim Preserve sOrder_Time(lNPts + 1)
    ' RainflowStep1 ends the count on the point at lCounter without comparing it, so this extra
    ' zero slot is what lets the repeated maximum before it still close ranges. With turning
    ' points 7,2,5,3,7 the array becomes 0,7,2,5,3,7,0 and lCounter is 6.
    lCounter = UBound(fReorderLoad)

    'Reset fNewTempHist and sNewTempTS collections
    sNewTempTS = Nothing
    fNewTempHist = Nothing

  End Sub

  ''' <summary>
  ''' RainflowCount(): inner Rain loop for ASTM Rainflow Algorithm
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  Public Sub RainflowCount(ByVal lCounter As Integer, ByRef fReorderLoad() As Single,
                           ByRef fCalcRng As System.Collections.ArrayList,
                           ByRef fCalcMean As System.Collections.ArrayList,
                           ByRef sOrder_Time() As String)

    ' fRainLoad is a stack holding points 1 to iRainCnt; index 0 is unused. iRainCnt is a Short,
    ' so more than 32767 stacked points overflow CShort and throw.
    Dim fRainLoad(0) As Single			' inititalize array to store rainflow load cycle - potentially 3 points in a rngs
    Dim fVal1, fVal2, fTime As Single							  ' inititalize working variables
    Dim iRainCnt As Short										' inititalize rainflow counter
    Dim sETime(0) As String
    Dim K As Integer					  			' inititalize rainflow indexes
    Dim bLoop, bTest1, bTest2 As Boolean

    K = 0					       							        ' inititalize counters
    mlRgCount = 0
    iRainCnt = 0
    bLoop = True
    bTest1 = True

    ' Each pass either reads one point or, after a range was counted, re-tests the shortened stack
    ' without reading, so one new point can close several ranges in turn.
    Do While bLoop = True

      bTest2 = True

      'STEP 1 OF ASTM Rainflow Algorithm - read the next point unless a range was just counted
      If bTest1 Then
        ' When the point read is the one at lCounter, it is stored but the loop ends before it is
        ' compared, and points still on the stack are not counted.
        If RainflowStep1(lCounter, K, fRainLoad, fReorderLoad, iRainCnt, sETime, sOrder_Time) = False Then Exit Do
      End If

      'See if we have enough values to create 1 full rng		 
      If iRainCnt < 3 Then		   				  							' have we cycled enough
        bTest2 = False
        bTest1 = True
      End If

      'If we do
      If bTest2 Then

        ' Stack 7,2,5,1 gives X = 4 and Y = 3, so the range 3 between 2 and 5 is counted with mean
        ' 3.5 and the stack becomes 7,1.
        bTest2 = RainflowStep2(fRainLoad, iRainCnt, fVal1, fVal2, fTime, sETime)      'Rainflow Step 2
        If bTest2 = False Then bTest1 = True
      End If

      If bTest2 Then
        bTest2 = RainflowStep3(fVal2, fCalcRng, fCalcMean, iRainCnt, fRainLoad, fTime)        'Do Rainflow Step 3 of ASTM Algorithm
      End If
      If bTest2 Then
        ' fCalcRng(mlRgCount) is the range just added only because the list starts with one
        ' placeholder at index 0 and mlRgCount was reset to 0 above. mfNewMaxrange is not reset
        ' here, so it keeps any larger value it already held.
        If fCalcRng(CInt(mlRgCount)) > mfNewMaxrange Then                             'Check to see if we have the loads max
          mfNewMaxrange = CType(fCalcRng(CInt(mlRgCount)), Single)
        End If
        bTest1 = False
      End If

    Loop

  End Sub

  ''' <summary>
  ''' RainflowStep1: Inner loop for Modified ASTM 1049-85 rules
  ''' </summary>
  Public Function RainflowStep1(ByVal lCounter As Integer, ByRef K As Integer, ByRef fRainLoad() As Single, ByRef fReorderLoad() As Single,
                                ByRef iRainCount As Short, ByRef sETime() As String, ByRef sOrder_Time() As String) As Boolean

    ' The point is stored even on the call that returns False.
    iRainCount = CShort(iRainCount + 1)			                   'get index value for Rainload
    K = K + 1					                        'Get index value for Reordered Array
    ReDim Preserve fRainLoad(iRainCount)					      'add history value to rainload
    fRainLoad(iRainCount) = fReorderLoad(K)
    ReDim Preserve sETime(iRainCount)
    If mbRGMFile = False Then sETime(iRainCount) = sOrder_Time(K)
    'add history value to rainload
    If K >= lCounter Then			                      'Test to see if the end of the array has been reached
      RainflowStep1 = False
    Else
      RainflowStep1 = True
    End If

  End Function

  ''' <summary>
  ''' RainflowStep2
  ''' </summary>
  Public Function RainflowStep2(ByRef fRainLoad() As Single, ByVal iRainCnt As Short,
                                ByRef fVal1 As Single, ByRef fVal2 As Single, ByRef fTime As Single,
                                ByRef sETime() As String) As Boolean

    ' X is the latest range and Y the one before it; Y is counted only when X is at least as
    ' large, so equal ranges count.
    fVal1 = Math.Abs(fRainLoad(iRainCnt) - fRainLoad(iRainCnt - 1))			 ' get fVal1 = abs (|X| - |Y|)
    fVal2 = Math.Abs(fRainLoad(iRainCnt - 1) - fRainLoad(iRainCnt - 2))		 ' replace the array of points Y as a single value

    If fVal1 < fVal2 Then					         'if fVal1 < fVal2 this cycle cannot count
      RainflowStep2 = False
    Else
      RainflowStep2 = True
    End If

  End Function

  ''' <summary>
  ''' RainflowStep3
  ''' </summary>
  Public Function RainflowStep3(ByVal fVal2 As Single, ByRef fRange As System.Collections.ArrayList,
                                ByRef fMean As System.Collections.ArrayList, ByRef iRainCnt As Short,
                                ByRef fRainLoad() As Single, ByVal fTime As Single) As Boolean

    mlRgCount = mlRgCount + 1   'increment range count
    fRange.Add(fVal2)   'add range value
    fMean.Add(CType(((fRainLoad(iRainCnt - 1) + fRainLoad(iRainCnt - 2)) / 2), Single))	 'add mean value

    'remove first 2 values which make up the rng regardless of time or position
    iRainCnt = CShort(iRainCnt - 2)				   'Point to the next Y or peak minus 1 base 0
    ' The two points of Y are dropped and the newest point moves down into their first slot;
    ' entries above iRainCnt stay stale until Step 1 resizes the array.
    fRainLoad(iRainCnt) = fRainLoad(iRainCnt + 2)	'We already have the last value in Calcarray
    RainflowStep3 = True

  End Function

#Region "Range, PT ratio and R Ratio functions"

  ''' <summary>
  ''' CalcMeanP1(): Calcs mean pressure of range array
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  Public Function CalcMeanP1(ByVal bNew As Boolean, ByRef fXmean As System.Collections.ArrayList) As Boolean

    ' The mean load is the plain average of the range means, not weighted by range: means 3.5 and
    ' 4.5 give 4. With no ranges a message is shown, in batch mode too, and False is returned.
    mfNewMeanPressure = 0
    For lX As Integer = 1 To mlRgCount
      mfNewMeanPressure += CType(fXmean(lX), Single)
    Next

    If mlRgCount <> 0 Then
      mfNewMeanPressure /= mlRgCount
      CalcMeanP1 = True
    Else
      If bNew Then
        MessageBox.Show("New Load Characterization - No ranges found - Divide by 0")
      Else
        MessageBox.Show("Load Characterization Append - No ranges found - Divide by 0")
      End If
      Cursor.Current = Cursors.Default
      CalcMeanP1 = False
    End If

    mfMeanLoad = mfNewMeanPressure

  End Function

  ''' <summary>
  ''' SetAbsMaxRng(): Sets mfAbsMaxRange
  ''' Do Not Modify without extreme caution!
  ''' </summary>
  Public Sub SetAbsMaxRng()

    If mfNewMaxrange > mfMaxrange Then
      mfAbsMaxRange = mfNewMaxrange
    Else
      mfAbsMaxRange = mfMaxrange
    End If

  End Sub

  Public Sub GetPTRatio()
    'Get PTRatio from deltaFCalc
    'Code to get the P/t for the range - This is done by taking the 
    'change in pressure from one point to the next.
    'This will select the Max PT of the history

    Dim lCnt As Integer = mfDTime.GetUpperBound(0)

    ' Each rate is the pressure change per second between neighbouring turning points, e.g. 50
    ' over 10 s gives 5; a zero time step gives 0. mf_alPTRatio(lX) is the value just added only
    ' while the list holds just its index-0 placeholder on entry. Falling rates are negative, so
    ' only rising rates can lift the maximum above 0.
    mfPTAbsMaxRg = 0
    For lX As Integer = 1 To lCnt
      If mfDTime(lX) = 0 Then
        mf_alPTRatio.Add(0)
      Else
        mf_alPTRatio.Add(mfDPressure(lX) / mfDTime(lX))
      End If
      If mf_alPTRatio(lX) > mfPTAbsMaxRg Then mfPTAbsMaxRg = CType(mf_alPTRatio(lX), Single)
    Next

  End Sub

  Public Sub GetRratio()
    'Get R-RAtio from mfRange and mfMeanLoad
    'Code to get the Rratio for each range the Mean pressure needs to be 
    'subtracted and added from the ranges to bring them up to min and max respectively
    'the Max Pressure is used for Rratio for each range

    Dim lCnt As Integer = mf_alRange.Count - 1
    ' R is minimum over maximum of each range, with minimum = mean - range/2 and maximum = mean +
    ' range/2: mean 3.5 and range 3 give 2/5 = 0.4. A zero maximum gives 0. The largest R starts
    ' at -1 and stays there if every R is below it. mf_alRratio must hold only its placeholder on
    ' entry, as with the rate list.
    mfRratioAbsMaxRg = -1
    For lX As Integer = 1 To lCnt
      If mf_alXmean(lX) + mf_alRange(lX) / 2 = 0 Then
        mf_alRratio.Add(0)
      Else
        mf_alRratio.Add((mf_alXmean(lX) - mf_alRange(lX) / 2) / (mf_alXmean(lX) + mf_alRange(lX) / 2))
      End If
      If mf_alRratio(lX) > mfRratioAbsMaxRg Then mfRratioAbsMaxRg = CType(mf_alRratio(lX), Single)
    Next

  End Sub

#End Region
#End Region
#Region "Rainflow Append"

  Public Function SetAppendMeanAndRange(ByRef fCalcRng As System.Collections.ArrayList, ByRef fCalcMean As System.Collections.ArrayList) As Boolean

    ' On entry mlRgCount is the number of newly counted ranges and iRng the number already stored;
    ' both lists skip index 0.
    Dim iRng As Integer = mf_alRange.Count - 1         'get current range count

    For lX As Integer = 1 To mlRgCount
      mf_alRange.Add(fCalcRng(lX))
      mf_alXmean.Add(fCalcMean(lX))
    Next
    mlRgCount = iRng + mlRgCount    'Reset range count
    ' Total time is the stored history plus the appended one.
    mfTotalTime = mfOldTime + mfNewTime   'Calc Total time
    mfMeanLoad = 0
    For lX As Integer = 1 To mlRgCount
      mfMeanLoad = mfMeanLoad + mf_alXmean(lX)
    Next
    If mlRgCount <> 0 Then
      mfMeanLoad = mfMeanLoad / mlRgCount
      SetAppendMeanAndRange = True
    Else
      MessageBox.Show("Load Characterization Append - No ranges found - Divide by 0")
      SetAppendMeanAndRange = False
    End If

  End Function

  Public Sub SetRainflowAppendMaxMin(ByRef fNewMaxMinHist As System.Collections.ArrayList, ByRef sNewTimeStep As System.Collections.ArrayList)

    Dim lHist As Integer = mf_alMaxMinHistory.Count - 1       'get the total number of historic points and the range points
    Dim lRng As Integer = fNewMaxMinHist.Count - 1    'first points are also included because we are getting the change in pressure

    ' Index 0 of the new lists is their placeholder, so copying starts at 1.
    For lX As Integer = 1 To lRng
      ms_alTimeStep.Add(sNewTimeStep(lX))
      mf_alMaxMinHistory.Add(fNewMaxMinHist(lX))
    Next

  End Sub

#End Region
#Region "Quick Yield Calculations"

  ''' <summary>
  ''' Quick-yield run: scales cycle counts to one year, runs either the depth path or the S-N damage
  ''' path, then restores the counts, total time and mean load saved at entry.
  ''' </summary>
  Public Sub CalcSpmEq()

    Dim fTotalTimeStart As Single				                    'Total time prior to entry into the Q-Yield calculations
    Dim fMeanPStart As Single				                      'Mean Pressure prior to entry into the Q-Yield calculations

    mclsCalcFtg = New clsCalcFtg                          'New Finite Difference instance
    mclsCalcSN = New clsCalcSN

    'Setting up for Q-Yield calcs
    fTotalTimeStart = mfTotalTime
    fMeanPStart = mfMeanLoad
    mbQYC = False
    Dim iNumFreqs As Short = CShort(mfFreq.GetUpperBound(0))
    ConvertSpecToAnn(True, iNumFreqs)				  'convert to annular
    ' miQYType 0 and 1 take the depth path; any other value takes the S-N path.
    If miQYType = 0 Or miQYType = 1 Then			              'do input for pipe and formula 1000/ yieldstress
      GetDepth1()						                                  'Get depth1
      GetDepth2()				                                      'Get depth2
    Else
      mclsCalcSN.mbRunFtgSpmEq = True
      mclsCalcSN.mfMembraneFunc = mfQYSNMemTF
      mclsCalcSN.mfBendingFunc = mfQYSNBendTF
      mclsCalcSN.mbExtremeLd = False
      mclsCalcSN.mbSNLinear = gclsRainTab.bQYSNLinear
      mclsCalcSN.mdSNMtlCycleLmt = CType(gclsRainTab.dSNMtlCycleLmt, Single)
      mclsCalcSN.mdQYieldCycle = gclsRainTab.dQYieldCycle
      mclsCalcSN.mfBendingFunc = gclsRainTab.fQYSNBendTF
      mclsCalcSN.mfMembraneFunc = gclsRainTab.fQYSNMemTF
      mclsCalcSN.mfFreq = gclsRainTab.mfFreq
      mclsCalcSN.mfPrange = gclsRainTab.mfPrange
      mclsCalcSN.mfSNMtlIntcpt = gclsRainTab.fSNMtlIntcpt
      mclsCalcSN.mfSNMtlSlope = gclsRainTab.fSNMtlSlope
      mclsCalcSN.mfSNMtlSlope2 = gclsRainTab.fSNMtlSlope2
      mclsCalcSN.mfYs = gclsRainTab.fQYCys
      mclsCalcSN.miSNMtlMethod = CShort(gclsRainTab.iQYType)
      mclsCalcSN.miUnits = CShort(gclsRainTab.iLoadUnits)
      mclsCalcSN.mfSCFKg = 1
      mclsCalcSN.mfSCFKw = 1
      mclsCalcSN.mfSCFKte = 1
      mclsCalcSN.mfSCFKtx = 1
      mclsCalcSN.mfTotaltime = gclsRainTab.fTotalTime
      mclsCalcSN.mfQYFrac = gclsRainTab.fQYCFraction

      mclsCalcSN.CalcSNDamage()

      mdQYieldCycle = mclsCalcSN.mdQYieldCycle
      mclsCalcSN.mbRunFtgSpmEq = False
      gclsRainTab.fQYSNResult = mclsCalcSN.mfQYSNResult

    End If  'QYC section

    ConvertSpecToAnn(False, iNumFreqs)				  'convert back to spectrum mode

    'Setting Variables back to original data.
    mfTotalTime = fTotalTimeStart
    mfMeanLoad = fMeanPStart

    mclsCalcFtg.mlFtgLoop = 1
    mclsCalcFtg.mbQYC = True
    gclsRainTab.dQYieldCycle = mdQYieldCycle

    If Not mclsCalcFtg Is Nothing Then
      mclsCalcFtg.Dispose()
      mclsCalcFtg = Nothing
    End If
    If Not mclsCalcSN Is Nothing Then
      mclsCalcSN.Dispose()
      mclsCalcSN = Nothing
    End If

  End Sub

  Private Sub GetDepth2()

    Dim iRndNum As Short
    Dim bCalculate As Boolean

    mclsCalcFtg.mbQYC = True							                'calc cycles to yield set Quick yield flag to true
    mclsCalcFtg.mbRunFtgSpmEq = True					          'Changes the output box label to damage and skips the second yield point
    mclsCalcFtg.mlFtgLoop = 1
    bCalculate = True
    Dim sRngArr() As Single = mfFreq				          'get 2nd Calc direct from load app - storing in array to return at the end of QYC
    Dim sPArr() As Single = mfPrange			            'get 2nd Calc direct from load app - storing in array to return at the end of QYC

    SetQYStress2()					                 						'Set stress and load to yield - output from the two pnt qyc - element advanced tab

    ' Each pass runs one load step at the yield-fraction stress. ChkQYprecision changes only
    ' mfFreq(1), so a rerun sees the new step only while gclsFtgTab and mclsCalcFtg still hold the
    ' array assigned in SetQYStress2.
    Do
      gclsFtgTab.CMDFtgRunCalcs(mclsCalcFtg, mclsCalcSN)
      mdQYieldCycle = mclsCalcFtg.mfCycles(CInt(mclsCalcFtg.mfCnt - 1))			      'Get total cycles in 1 period at yield stress value
      ChkQYprecision(iRndNum, bCalculate)				                        'If the cycles are >10 then we need to round the array to the nearest fraction - 2 iterations only
      If bCalculate Then
        mclsCalcFtg.mbQYC = True				            'calc cycles to yield
        mclsCalcFtg.mbRunFtgSpmEq = True					  'Changes the output box label to damage and skips the second yield point
        mclsCalcFtg.mlFtgLoop = 1
      End If

    Loop While bCalculate			                 					   'got correct cycles now get damage exit do statement

    mclsCalcFtg.mbRunFtgSpmEq = False
    mclsCalcFtg.mbQYC = False
    ' Brings back the spectrum arrays that SetQYStress2 replaced.
    mfFreq = mfSpmFileFreq					                 '2nd calc made - put original cycle count back
    mfPrange = mfSpmFilePRange
    'return the array values back to the main arrays to continue the calculation

  End Sub

  ''' <summary>
  ''' If the user desires high accuracy yieldcalcs, this function decreases the cycle value if necessary to create
  ''' better damage accuracy calculations
  ''' Available results 0.01, 0.1, 1, 10
  ''' </summary>
  Private Sub ChkQYprecision(ByRef iRndNum As Short, ByRef bCalculate As Boolean)

    ' Cycle bands pick the step: up to 10 gives 0.01, above 10 to 100 gives 0.1, above 100 to 200
    ' gives 1, above 200 and below 2000 gives 10. A rerun happens only when the step changes; once
    ' it matches its band, or the count is 2000 or more, bCalculate turns False. Steps are
    ' compared as text because 0.01! widened to Double is not equal to the Double 0.01, while both
    ' print as 0.01.
    If mdQYieldCycle <= 10 And mfFreq(1).ToString <> (0.01).ToString Then
      mfFreq(1) = 0.01!
      iRndNum = 2
    ElseIf mdQYieldCycle <= 100 And mdQYieldCycle > 10 And mfFreq(1).ToString <> (0.1).ToString Then
      mfFreq(1) = 0.1!
      iRndNum = 1
    ElseIf mdQYieldCycle <= 200 And mdQYieldCycle > 100 And mfFreq(1).ToString <> (1).ToString Then
      mfFreq(1) = 1
      iRndNum = 0
    ElseIf mdQYieldCycle < 2000 And mdQYieldCycle > 200 And mfFreq(1).ToString <> (10).ToString Then
      mfFreq(1) = 10
      iRndNum = 0
    Else
      bCalculate = False
    End If

  End Sub

  Private Sub SetQYStress2()

    Dim fStress2 As Single

    ' The single load step is yield x gfDispToSIStress x mfQYCFraction, times 1000 for load type
    ' 0: yield 300 with factor 1 and fraction 0.5 gives 150, or 150000 for type 0.
    fStress2 = CType(mclsCalcFtg.mfYs * gfDispToSIStress * mfQYCFraction, Single)		       'The time to get yield stress or load
    If miLoadType = 0 Then fStress2 = fStress2 * 1000!

    ReDim mfPrange(1)
    ReDim mfSpmFilePRange(1)
    ReDim mfFreq(1)

    mfPrange(1) = fStress2								                           								   'For the second point for the damage calc only set the stress to yield
    gclsFtgTab.mfPrange = mfPrange
    mclsCalcFtg.mfPrange = mfPrange
    mfSpmFilePRange(1) = fStress2				  																									 'Assigning stress to fqnlod just incase to SPMFinite Diff macro checks this array - may be used for histiorgram count
    gclsFtgTab.mfSpmFilePRange = mfSpmFilePRange
    mclsCalcFtg.mfSpmFilePRange = mfSpmFilePRange
    mfFreq(1) = 100

    'Set cycle count to 100 to allow at least 2 passes past get pressure on yield
    gclsFtgTab.mfFreq = mfFreq
    mclsCalcFtg.mfFreq = mfFreq

    ' Factors 1 and 0 pass the step through unchanged, since mfPrange already holds stress.
    mclsCalcFtg.mfMembraneFunc = 1			 			                   'set the transfer function to 1 because the load expected is stress based like a lookp table created for the fqnlod array in SPM Finite Diff Macro
    gclsFtgTab.fMembraneFunc = 1
    mclsCalcFtg.mfBendingFunc = 0
    gclsFtgTab.fBendingFunc = 0

  End Sub

  ''' <summary>
  ''' During Quick Yield Calcs the freq and prange along with total time are converted and multiplied
  ''' by 365/total time for s-n calculations.
  ''' </summary>
  Private Sub ConvertSpecToAnn(ByRef Convert As Boolean, ByRef iNumFreqs As Short)

    Dim fOrigTime As Single

    If Convert = True Then				                      					' need a switch on whether we are in a spectrum define or annualized
      ' Clone copies the arrays, so the in-place scaling below leaves the saved values for the
      ' restore branch.
      mfPrangeAnn = mfPrange.Clone
      mfFreqAnn = mfFreq.Clone
      ' The factor is 365 / mfTotalTime: a total time of 73 gives 5, so 20 cycles become 100. With
      ' mfTotalTime 0 the factor stays 0, so counts become 0 when mfNewTime is set; otherwise only
      ' a message is shown and counts stay unscaled.
      If mfTotalTime <> 0 Then								                              'if total time is 0 this is for QC and not 1 year
        fOrigTime = 365 / mfTotalTime
      End If
      If mfNewTime = 0 Then mfNewTime = mfTotalTime			          'if there is no newtime, ie do to not reading a file load time, assigned data into Newtime
      If mfNewTime <> 0 Then
        For lX As Short = 0 To CShort((iNumFreqs - 1))
          mfFreq(lX) = mfFreqAnn(lX) * fOrigTime
        Next lX
      Else
        MessageBox.Show("time error!")
      End If
    Else									                 				                            'results/ actual data for each stress point need to be shown - calc
      ' Restores the arrays cloned on the Convert pass and hands them back to gclsRainTab.
      mfPrange = mfPrangeAnn
      mfFreq = mfFreqAnn
      gclsRainTab.mfFreq = mfFreq
      gclsRainTab.mfPrange = mfPrangeAnn
      fOrigTime = mfTotalTime / 365
    End If

  End Sub

  ''' <summary>
  ''' Depth 1 calculations assume that we have maximum pressure on the surface for 1 year.
  ''' </summary>
  Private Sub GetDepth1()
    'Stress assessment mode data level

    mfSpmFilePRange = mfPrange
    mfSpmFileFreq = mfFreq

    ' Order matters: SetQYRunOpts sets miSectionType, which SetQYGeo and SetQYPrange branch on,
    ' and SetQYGeo stores the diameter, thickness and width that SetQYPrange reads from
    ' gclsFtgTab.
    SetQYRunOpts()					                 									'Set element advance run options
    SetQYGeo()                                'Set element advanced geometery options
    SetQYMatl()					                 										'Set material
    SetQYPrange()					                                         'Set pressure range
    If miLoadUnits = 1 Then QYConversions()		               					'convert for US units to SI units

    mclsCalcFtg.miRadioStress = 0
    mclsCalcFtg.miSpmDefn = 1							                                'not needed though since we aren't show load mode data
    gclsFtgTab.iSpmDefn = 1				                                  'We don't use
    mclsCalcFtg.miStressDefn = 2
    mclsCalcFtg.mbRunFtgSpmEq = True			                            'skip second yield point calc

    gclsFtgTab.mfFreq = mfFreq
    gclsFtgTab.fTotaltime = mfTotalTime
    gclsFtgTab.iStressDefn = 2
    gclsFtgTab.iNodeCount = 1
    gclsFtgTab.mbRunFtgSpmEq = True
    gclsFtgTab.iSPMType = gclsRainTab.iLoadType

    If gclsFtgTab.fYs = 0 Then
      gclsFtgTab.fYs = gclsRainTab.fQYCys
    End If

    gclsFtgTab.CMDFtgRunCalcs(mclsCalcFtg, mclsCalcSN)
    mdSpeca1 = mclsCalcFtg.md_aDepth(CInt(mclsCalcFtg.mfCnt - 1))   'added -1 because cnt is not zero based
    gclsRainTab.mdSpeca1 = mdSpeca1

    mclsCalcFtg.mbRunFtgSpmEq = False
    ' SetQYPrange and QYConversions scale mfPrange in place, so the clones from ConvertSpecToAnn
    ' bring back the unscaled arrays.
    mfPrange = mfPrangeAnn
    mfFreq = mfFreqAnn							                           				'put these values back so that we only modify them temporarily only when necessary

  End Sub

  Private Sub QYConversions()

    ' Converts from index 1 with PSI_MPA, and by a further 1000 for load type 0, as SetQYStress2
    ' does.
    For lX1 As Short = 1 To mfPrange.GetUpperBound(0)
      mfPrange(lX1) = CSng(mfPrange(lX1) * PSI_MPA)
      If miLoadType = 0 Then
        mfPrange(lX1) = mfPrange(lX1) * 1000
      End If
    Next

  End Sub

  Private Sub SetQYPrange()

    Dim fBendingStress As Single
    Dim fMeanMinBendingStress As Single
    Dim fMeanMinBendingStress2 As Single

    ' Read after SetQYGeo has set fWallThickForm.
    Dim fWallThickWithOD As Single = gclsFtgTab.fWallThickForm									    'Wall thickness when wall thickness is calculated formula changes to radiu + wall thick

    mfSpmFilePRange = mfPrange
    mfSpmFileFreq = mfFreq
    mclsCalcFtg.mfSpmFilePRange = mfSpmFilePRange
    mclsCalcFtg.mfFreq = mfFreq
    gclsFtgTab.mfSpmFilePRange = mfSpmFilePRange
    gclsFtgTab.mfSpmFileFreq = mfSpmFileFreq

    'Get membrane transfer function
    If mclsCalcFtg.miSectionType = 1 Then			        			                    'Quick yield only for a pipe linear assumption for load to stress in membrane
      If miLoadType = 0 Then
        ' Pipe, load type 0: D/2 divided by t, as in the thin-wall hoop stress p·D/(2t); D 500 and
        ' t 10 give 25.
        mclsCalcFtg.mfMembraneFunc = CType(((gclsFtgTab.fPipeDForm * 0.5) / gclsFtgTab.fWallThickForm), Single)   ' pascals / 2 * wall thick - linear assumption mCTFm = p1 * R * .5 / mfThick
      ElseIf miLoadType = 2 Then			                                           	'thin walled pipe under force
        ' Load type 2: 1 over the ring area pi(Ro² - Ri²); Ro 50 and Ri 40 give about 2827.4.
        fMeanMinBendingStress = gclsFtgTab.fPipeDForm / 2 - gclsFtgTab.fWallThickForm
        fMeanMinBendingStress2 = gclsFtgTab.fPipeDForm / 2
        fBendingStress = CSng(3.14159 * (Math.Pow(fMeanMinBendingStress2, 2) - Math.Pow(fMeanMinBendingStress, 2)))
        mclsCalcFtg.mfMembraneFunc = CType((1 / fBendingStress), Single)
      ElseIf miLoadType = 3 Then			                                            'STRESS INTERNAL PRESSURE # psi
        fMeanMinBendingStress = gclsFtgTab.fPipeDForm / 2 - gclsFtgTab.fWallThickForm
        fMeanMinBendingStress2 = gclsFtgTab.fPipeDForm / 2
        ' Load type 3: mean radius r divided by pi r³ t, which reduces to 1 / (pi r² t).
        fBendingStress = CSng(3.14159 * (Math.Pow(((fMeanMinBendingStress2 + fMeanMinBendingStress) / 2), 3)) * fWallThickWithOD)
        mclsCalcFtg.mfMembraneFunc = CType((((fMeanMinBendingStress2 + fMeanMinBendingStress) / 2) / fBendingStress), Single)
      ElseIf miLoadType = 1 Then			                                            'STRESS # Load
        mclsCalcFtg.mfMembraneFunc = 1
      End If
    Else
      If miLoadType = 2 Then															                'STRESS INTERNAL PRESSURE # psi		'Quick yield only for a plate linear assumption for load to stress in membrane
        ' Plate, load type 2: 1 over width x thickness; load type 3 uses (t/2) / (w·t³).
        fBendingStress = CSng(gclsFtgTab.fPlateWidthForm * fWallThickWithOD)                                'Get area
        mclsCalcFtg.mfMembraneFunc = CType((1 / fBendingStress), Single)
      ElseIf miLoadType = 3 Then
        fBendingStress = CSng(gclsFtgTab.fPlateWidthForm * Math.Pow(fWallThickWithOD, 3))											  	  'INDUCED STRESS FROM a FORCE (moment)Plate x W X D
        mclsCalcFtg.mfMembraneFunc = CType((fWallThickWithOD / 2) / fBendingStress, Single)
      ElseIf miLoadType = 1 Then			                                            'STRESS # Load
        mclsCalcFtg.mfMembraneFunc = 1
      End If
    End If

    'Convert to equivalent stress
    For lX0 As Short = 1 To mfPrange.GetUpperBound(0)
      ' Ranges from index 1 become stress in place.
      mfPrange(lX0) = mfPrange(lX0) * mclsCalcFtg.mfMembraneFunc
    Next
    ' Reset to 1 and 0 so the fatigue run does not apply the factor a second time.
    mclsCalcFtg.mfMembraneFunc = 1
    mclsCalcFtg.mfBendingFunc = 0

  End Sub

  Private Sub SetQYMatl()

    mclsCalcFtg.mfYs = mfQYCys

    If miLoadUnits = 0 Then
      ' UTS is set 100 MPa above yield; 14504 psi is the same 100 MPa in US units (100 x 145.04).
      mclsCalcFtg.mfUTS = mclsCalcFtg.mfYs + 100
      gclsFtgTab.sMtlName = mfQYCys & " MPa Yield"
    Else
      mclsCalcFtg.mfUTS = mclsCalcFtg.mfYs + 14504
      ' The psi value is shown in ksi, e.g. 52000 gives "52 ksi Yield".
      gclsFtgTab.sMtlName = CStr(Math.Round(mfQYCys / 1000, 0)) & " ksi Yield"
    End If

    If miLoadUnits = 0 Then							                    'SI or metric units
      mclsCalcFtg.mf_MtlC = 0.000000000000521								  'Steel Coefficient
      mclsCalcFtg.mdCTOD = 0.1					              'MPa
      mclsCalcFtg.mfYoungMod = 207000					        'megapascal pressure 10(6) N/m2
    Else							                                'US or English units
      mclsCalcFtg.mf_MtlC = CSng(0.000000000000000000861)				  'Steel Coefficient
      mclsCalcFtg.mdCTOD = 0.004						                'ksi
      mclsCalcFtg.mfYoungMod = CSng(30000000)			    	    'pounds per square inch - ksi
    End If

    mclsCalcFtg.mf_Mtlm = 3
    mclsCalcFtg.mfPoisson = 0.3

  End Sub

  Private Sub SetQYGeo()							                                           ' get geometry

    Dim fPlateW As Single

    ' For a pipe mfQYCDiam is the diameter and the plate width is 1000; for a plate mfQYCDiam is
    ' used as the width.
    If mclsCalcFtg.miSectionType = 1 Then
      gclsFtgTab.fPipeDForm = mfQYCDiam
      mclsCalcFtg.mfPipeDForm = mfQYCDiam
      fPlateW = 1000
    Else
      fPlateW = mfQYCDiam
    End If

    mclsCalcFtg.mf_a_depth = CType(mdQYCDepth, Single)
    gclsFtgTab.f_a_depth = CSng(mdQYCDepth)
    ' mf_c_length is half of mdQYCLength; the depth and length arrays hold two items so index 1
    ' carries the starting value.
    mclsCalcFtg.mf_c_length = CType((mdQYCLength / 2), Single)
    gclsFtgTab.f_c_length = CSng(mdQYCLength / 2)	                                    'divide 2 to max length possible
    mclsCalcFtg.md_aDepth = New Double(1) {}
    mclsCalcFtg.md_cLength = New Double(1) {}
    gclsFtgTab.md_aDepth = New Double(1) {}
    gclsFtgTab.md_cLength = New Double(1) {}
    mclsCalcFtg.md_aDepth(1) = CDbl(mdQYCDepth)
    gclsFtgTab.md_aDepth(1) = CDbl(mdQYCDepth)
    mclsCalcFtg.md_cLength(1) = CType(mdQYCLength, Double)
    gclsFtgTab.md_cLength(1) = CDbl(mdQYCLength)
    gclsFtgTab.fPipeDForm = mfQYCDiam
    mclsCalcFtg.mfPipeDForm = mfQYCDiam			 	                  							  'OD
    gclsFtgTab.fWallThickForm = mfQYCThick
    mclsCalcFtg.mfWallThickForm = mfQYCThick
    gclsFtgTab.fPlateWidthForm = fPlateW
    mclsCalcFtg.mfPlateWidthForm = fPlateW

  End Sub

  Private Sub SetQYRunOpts()

    'Setting geometry options
    mclsCalcFtg.miFtgForm = 0					                     	   									'formula method not used
    ' Only miQYType 0 gives a pipe; flaw orientation is 1 for load types 0 and 1, 2 for load types
    ' 2 and 3.
    If miQYType = 0 Then		                                                  'Stress Assessment is selected then mclsCalcFtg.miSectionType must be 1
      mclsCalcFtg.miSectionType = 1			                                  ' 1 - PIPE and 2 - Plate | pipe or plate
      If miLoadType = 0 Or miLoadType = 1 Then
        mclsCalcFtg.miFlawOrientation = 1
      ElseIf miLoadType = 2 Or miLoadType = 3 Then
        mclsCalcFtg.miFlawOrientation = 2
      End If
    Else			                                                                ' only in damage mode can we choose plate
      mclsCalcFtg.miSectionType = 2
    End If
    mclsCalcFtg.miFlawType = 1		                                            'general area or elliptical flaw
    mclsCalcFtg.miFlawLocation = 1	                                          'internal vs external flaw - enumerated value
    mclsCalcFtg.miCSLoading = 1	                                              'determines pmax or range typically 0 internal 1 external
    mclsCalcFtg.miNodeCount = 1			                                        'only one element in this case - only 1 point is conisdered in a q-yield ld pt

  End Sub

#End Region


  ''' <summary>
  ''' Assumes document name has already been added to the frmmmain tree node variable
  ''' </summary>
  Public Sub CalcRainflowAppend()

    Dim lReorderCount As Integer
    Dim fNewMaxMinHist As System.Collections.ArrayList
    Dim sNewTimeStep As System.Collections.ArrayList
    Dim fNewRng As System.Collections.ArrayList
    Dim fNewMean As System.Collections.ArrayList
    Dim lNewMax As Integer
    Dim lHistCounter, lCount As Integer
    Dim sOrder_Time() As String
    Dim lUBnd As Integer
    Dim temp() As Single
    Dim lTempUBnd As Integer
    Dim fOrig() As Single

    Try

      Cursor.Current = Cursors.WaitCursor

      msDescription = frmRainflow_Append.txtDescription.Text

      fNewMaxMinHist = New System.Collections.ArrayList
      sNewTimeStep = New System.Collections.ArrayList
      fNewRng = New System.Collections.ArrayList
      fNewMean = New System.Collections.ArrayList
      ' Same start as a new run: placeholder at index 0, first sample at index 1, next turning
      ' point at index 2.
      lHistCounter = 2
      lNewMax = 1
      ReDim temp(0)
      ReDim sOrder_Time(0)

      fNewMaxMinHist.Add(0)
      sNewTimeStep.Add("")
      fNewRng.Add(0)
      fNewMean.Add(0)

      lUBnd = mfPressure.GetUpperBound(0)
      ReDim Preserve mfPressure(lUBnd + 1)
      fNewMaxMinHist.Add(mfPressure(1))
      sNewTimeStep.Add(msTimeArr(1))
      MaxAlgorithm(False, lNewMax, lHistCounter, sNewTimeStep, fNewMaxMinHist)

      ' Time histories are merged and recounted as one rotated history, so the stored ranges are
      ' replaced further down; RGM data is counted alone and its ranges are appended to the stored
      ' ones.
      If mbRGMFile = False Then																		'Found Max Min
        SetRainflowAppendMaxMin(fNewMaxMinHist, sNewTimeStep)	  	                'Overwrite deleted values
        ' The maximum is searched again over the merged history, since the appended part may hold
        ' a higher peak.
        GetRGTMaxPCnt()
        mfTotalTime = mfNewTime + mfOldTime	                'Calc Total Time
        lCount = mf_alMaxMinHistory.Count - 1
        ReDim fOrig(lCount)
        For lX As Integer = 0 To lCount
          fOrig(lX) = CType(mf_alMaxMinHistory(lX), Single)
        Next
        mfHistPreSort = fOrig
        lHistCounter = mf_alMaxMinHistory.Count
        GetDelta(lHistCounter, mf_alMaxMinHistory, ms_alTimeStep)								'Get time step
        ' lNPts is passed as the last index of the merged list.
        ReOrderMinMaxArr(lCounter:=lReorderCount, lNPts:=lHistCounter - 1, lPMax:=CInt(mlRainPMax),
                         fReorderLoad:=temp, fMaxMinHist:=mf_alMaxMinHistory, sOrder_Time:=sOrder_Time)	'Reorder the array from Pmax add point to end of array
      Else																								                                                'Im here because mbRgm File = true
        lTempUBnd = mf_alMaxMinHistory.Count - 1
        'Tempsort on the history is original history data before it is changed based on time
        ReDim mfHistPreSort(lTempUBnd)
        For lX As Integer = 0 To lTempUBnd
          mfHistPreSort(lX) = CType(mf_alMaxMinHistory(lX), Single)
        Next
        ReOrderMinMaxArr(lReorderCount, lHistCounter, lNewMax, temp, fNewMaxMinHist, sOrder_Time)
      End If

      RainflowCount(lReorderCount, temp, fNewRng, fNewMean, sOrder_Time)
      If CalcMeanP1(False, fNewMean) = False Then Exit Sub
      SetAbsMaxRng()
      Dim tempBinRng As Single = GetBinRng(mfAbsMaxRange)						             'Get Bin Range and class bounds

      If mbRGMFile = True Then
        If SetAppendMeanAndRange(fNewRng, fNewMean) = False Then Exit Sub
        SetRainflowAppendMaxMin(fNewMaxMinHist, sNewTimeStep)
      Else
        mf_alRange = fNewRng
        mf_alXmean = fNewMean
      End If

      ' Bin ranges outside 0.01 to 10000 are rounded to three significant figures through the
      ' scientific format, e.g. 12345 becomes 12300.
      If tempBinRng > 10000 Or tempBinRng < 0.01 Then
        tempBinRng = CSng(tempBinRng.ToString("0.00E+00"))
      End If

      frmMain.txtRainBinRange.Text = tempBinRng.ToString("0.00E+00")

      If mbRGMFile = False Then
        GetPTRatio()	                          'Get PTRatio from deltaFCalc
        GetRratio()		                          'Get R-Ratio from mfRange and mfMeanLoad
      End If
      frmMain.cmdRainSummary.Enabled = True
      Cursor.Current = Cursors.Default

    Catch ex As Exception

      MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & vbNewLine &
                      "Please check your file and Retry load characterization.",
                      "Error",
                      MessageBoxButtons.OK,
                      MessageBoxIcon.Error)
      Cursor.Current = Cursors.Default
      gclsRainTab.bRainCancel = True

    End Try

  End Sub

  Private Sub GetRGTMaxPCnt()
    ' Appended by rgt file data previously checked for max's and min's need to add
    ' function to here to handle checking the data.
    Dim lPMax As Integer = 1
    Dim lCnt As Integer

    ' The scan skips the index-0 placeholder; the strict > keeps the earliest of equal maxima.
    For lCnt = 1 To mf_alMaxMinHistory.Count - 1      ' check the first point
      If mf_alMaxMinHistory(lCnt) > mf_alMaxMinHistory(lPMax) Then
        lPMax = lCnt
      End If
    Next

    mlRainPMax = lPMax
    mfNewMaxP = CType(mf_alMaxMinHistory(lPMax), Single)

  End Sub

#Region "IDisposable Support"

    Private disposedValue As Boolean = False 'To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
      ' After Dispose the lists are Nothing, so no other member of this instance can be used.
      If Not Me.disposedValue Then
        If disposing Then
          mf_alMaxMinHistory.Clear()
          ms_alTimeStep.Clear()
          mf_alRange.Clear()
          mf_alXmean.Clear()
          mf_alPTRatio.Clear()
          mf_alRratio.Clear()
          If Not mclsCalcFtg Is Nothing Then mclsCalcFtg.Dispose()
          If Not mclsCalcSN Is Nothing Then mclsCalcSN.Dispose()
        End If

        mf_alMaxMinHistory = Nothing
        ms_alTimeStep = Nothing
        mf_alRange = Nothing
        mf_alXmean = Nothing
        mf_alPTRatio = Nothing
        mf_alRratio = Nothing
        mclsCalcFtg = Nothing
        mclsCalcSN = Nothing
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

End Class
