Option Strict Off
Option Explicit On
Public Class clsCalcBS79102B
    Implements IDisposable
    Private mfStrainStressData(,) As Single  ' Stores the uts and yield data.
    Private mfYield As Single                ' Yield
    Private mfRawUTS As Single               ' Ultimate Tensile stress
    Private mfIntercept As Single            ' Intercept
    Private mfYoungMod As Single             ' Youngs modulus.
    ' VARIABLES FOR Strain Stress data:
    ' When reading the stress strain data, use
    ' these integers as the array index.
    Private Const STRAIN As Short = 1
    Private Const STRESS As Short = 2
    Private mlUTSCnt As Integer
    Public mfTStress() As Single
    Public mfTStrain() As Single
    Public mfErrorLimit As Single

#Region "-- Strain Critical Values and True Stress and Strain Calcs --"


    ' BS79102B is based on the "corrected" ECA procedures developed
    ' by the ECSC.  This standard only applys to materials where the
    ' true stress-strain data follows the following law:
    '             n
    ' True stress= k( True Strain )   (this section does not apply to k anf n)
    '
    ' The method used requires the determination of true stress and true strain.
    ' The true stress- true strain can be determined as follows:
    ' Strain = ( Current Length - Original Length ) / Original Length
    ' Strain = ( Current Length / Original Length ) - 1
    ' Strain = ( 1 + Strain ) -1
    ' true strain = log ( 1 + strain ) (Base e)
    ' true stress = (1+strain)* stress

    ' The yield strength and UTS need to be calculated using the 0.2% offset
    ' method.  The intercept should be 0.2% from origin, ie:
    ' intercept = 0.002 * YOUNGS_MODULUS
    '
    ' The location on intesection is defined when
    ' intercept <= stress - (youngs_modulusxstrain) 

    Public Function GetStrainMtls(ByVal sFName As String, ByRef fYS As Single, ByRef fUTS As Single, ByVal fYoungMod As Single, ByRef lUTSCnt As Long, ByRef fTStress() As Single, ByRef fTStrain() As Single) As Boolean
        Dim sTmp(2) As Single
        Dim bError As Boolean

        Try

            ' True means success. Only GetStrainYS sets it to False.
            bError = True
            mfYoungMod = fYoungMod

            ReadStrainData(sFName)
            GetMaxUTS()

            mfIntercept = -0.002 * mfYoungMod
            ' Rows after the peak are dropped here. The yield search, the unit conversion and the
            ' true values only ever see data up to the UTS row.
            ReDim Preserve mfStrainStressData(STRESS, mlUTSCnt)

            ' Little inefficient, but lets get the yield and
            ' convert to true stress.
            bError = GetStrainYS(sFName)
            If bError = True Then
                ' Only the data array is converted. fYS and fUTS have already been found, so they
                ' come back in the file's units.
                If gclsFracTab.iFRACUnits = 1 Then
                    ConvMtl2BStressData()
                End If
                GetTrueStressAndStrain()
                fYS = mfYield
                fUTS = mfRawUTS
                lUTSCnt = mlUTSCnt
                fTStress = mfTStress
                fTStrain = mfTStrain
            End If
        Catch excep As Exception
            bError = False
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & ControlChars.CrLf & "Please check your stress-strain file.", "File Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bError
    End Function

    ' Reads in strain stress data from user defined file.
    Private Sub ReadStrainData(ByVal sFName As String)

        Dim iFileNum As Short
        Dim lStressCount As Integer

        Try

            Erase mfStrainStressData
            iFileNum = FreeFile()
            FileOpen(iFileNum, sFName, OpenMode.Input)

            lStressCount = 0

            Do Until EOF(iFileNum)
                lStressCount = lStressCount + 1
                ' ReDim Preserve can only grow the last dimension, so the row index comes last.
                ' Row 0 is never filled and stays zero.
                ReDim Preserve mfStrainStressData(STRESS, lStressCount)
                ' Values are read in strain, stress pairs. An odd count of values fails at end of
                ' file, and the rows read so far are kept.
                Input(iFileNum, mfStrainStressData(STRAIN, lStressCount))
                Input(iFileNum, mfStrainStressData(STRESS, lStressCount))
            Loop

        Catch excep As Exception
                MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & ControlChars.CrLf & "Please check your stress-strain file.", "Error Reading File", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The file is closed even when a read fails.
            FileClose(iFileNum)
        End Try

    End Sub

    ' In theory when calculating the yield the UTS must be
    ' known, calculate UTS then yield offset.
    Public Function GetMaxUTS() As Integer
        Dim lRowCount As Integer

        GetMaxUTS = 0
        mlUTSCnt = 0
        mfRawUTS = 0

        ' The second argument is the dimension rank, which is the row dimension here, not the
        ' STRESS column.
        For lRowCount = 1 To UBound(mfStrainStressData, STRESS)
            ' Because the test is strict, the first of several equal peaks is kept. If no stress
            ' is above zero, mlUTSCnt stays 0.
            If mfRawUTS < mfStrainStressData(STRESS, lRowCount) Then
                mfRawUTS = mfStrainStressData(STRESS, lRowCount)
                mlUTSCnt = lRowCount
            End If
        Next lRowCount

        GetMaxUTS = mlUTSCnt

    End Function

    Private Function GetStrainYS(ByVal sFName As String) As Boolean

        Dim linear_yield, linear_strain, m, c As Single
        Dim live_yield, live_strain, delta_stress, near_yield As Single
        Dim strain_step, strain_start As Single
        Dim errlim As Single
        Dim r As Integer
        Dim mStep As Integer
        Dim iteration As Integer

        ' Assume worked.
        GetStrainYS = True
        Dim mfFirstPass As Single

        iteration = 100 ' Initialise the iteration for # of loops.
        ' Initialise
        mfYield = 0 ' Yield
        ' The tolerance is in the data's stress units.
        mfErrorLimit = 1 ' Start 1 MPa from the "true line" This can
        ' be altered according to the data point
        ' density.  IE increases by decade iterations etc.

        ' improving accuracy.  Maximum and minimum error can be
        ' defined below.
        Do While mfYield = 0
            For r = 1 To mlUTSCnt - 1
                linear_yield = (mfYoungMod * mfStrainStressData(1, r)) + mfIntercept
                delta_stress = mfStrainStressData(2, r) - linear_yield
                ' Crossings where the offset line is below half the peak stress are ignored. This
                ' skips the low-strain start of the curve.
                If System.Math.Abs(delta_stress) < mfErrorLimit And linear_yield > (0.5 * mfStrainStressData(2, mlUTSCnt)) Then
                    live_yield = mfStrainStressData(2, r)
                    live_strain = mfStrainStressData(1, r)
                    ' Want the data point ie current yield point plus or
                    ' minus 1 based on the yield.  By interpolating the
                    ' 3 values a curve can be interpolated.
                    ' Initialise
                    If linear_yield > mfStrainStressData(2, r) Then
                        near_yield = mfStrainStressData(2, r - 1)
                        linear_strain = mfStrainStressData(1, r - 1)
                        strain_start = linear_strain
                        mfFirstPass = near_yield
                    Else
                        near_yield = mfStrainStressData(2, r + 1)
                        linear_strain = mfStrainStressData(1, r + 1)
                        strain_start = live_strain
                        mfFirstPass = live_yield
                    End If
                    ' Calculate the line connecting the tangent to the
                    ' gradient of the curve.
                    m = (live_yield - near_yield) / (live_strain - linear_strain)
                    ' Calculate the constant y = mx + c.
                    ' c is independent of the variable x.
                    c = live_yield - m * live_strain
                    errlim = 1

                    mStep = 0
                    ' The chord between the two points is walked from strain_start in iteration
                    ' equal steps. The yield is where the chord comes within 1 of the offset line.
                    strain_step = Math.Abs(live_strain - linear_strain) / iteration
                    Do
                        strain_start = strain_start + strain_step
                        linear_yield = (mfYoungMod * strain_start) + mfIntercept
                        ' This chord value at the current strain becomes the yield once the walk
                        ' stops.
                        mfFirstPass = (m * strain_start) + c
                        mStep = mStep + 1
                        delta_stress = Math.Abs(linear_yield - mfFirstPass)
                    Loop While delta_stress > errlim And mStep < iteration
                    If mStep = iteration Then
                        If iteration < 100000 Then
                            iteration = iteration * 10
                            mfErrorLimit = mfErrorLimit / 1.1
                            Exit For
                        Else
                            mfErrorLimit = 1000001
                            Exit For
                        End If
                    End If

                    mfYield = mfFirstPass
                    Exit For
                End If
            Next r
            If mfYield = 0 Then
                ' If no point came within the tolerance, it is widened by 10% and the rows are
                ' scanned again. This repeats until a yield is found or the limit passes 1000000.
                mfErrorLimit = mfErrorLimit * 1.1
            End If
            If mfErrorLimit > 1000000 Then
                Dim sUnit As String
                If gclsFracTab.iFRACUnits = 0 Then
                    sUnit = "MPa"
                Else
                    sUnit = "psi"
                End If
                If gbBatchmode = False Then
                    MessageBox.Show("UTS = " & CStr(mfRawUTS) & " " & sUnit & "." & ControlChars.CrLf & "Please check the stress-strain file:" & ControlChars.CrLf & sFName & ControlChars.CrLf & "This may be a units issue.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    gclsFracTab.msBatchQA = "Stress-strain file error."
                End If
                GetStrainYS = False
                Exit Function
            End If
        Loop

    End Function


    ' Convert the data from one to another.  Convert to MPa
    ' from PSI.
    Public Sub ConvMtl2BStressData()

        Dim lRowCount As Integer
        Dim lMaxRows As Integer

        lMaxRows = UBound(mfStrainStressData, STRESS)

        For lRowCount = 1 To lMaxRows
            mfStrainStressData(STRESS, lRowCount) = mfStrainStressData(STRESS, lRowCount) * PSI_MPA
        Next lRowCount

    End Sub

    ' True stress = ( 1 + strain ) * engineering stress
    ' true strain = ln ( 1 + engineering strain )
    ' Only use information beyond and including the uts
    ' maybe could use 1% below.
    Private Sub GetTrueStressAndStrain()
        Dim lLoop As Integer

        ' Element 0 is left at zero. Entries 1 to mlUTSCnt match the data rows.
        ReDim mfTStress(mlUTSCnt)
        ReDim mfTStrain(mlUTSCnt)
        For lLoop = 1 To mlUTSCnt
            ' With a strain of 0.1 and a stress of 500, the true stress is 550 and the true strain
            ' is ln 1.1, which is about 0.0953.
            mfTStress(lLoop) = (1 + mfStrainStressData(STRAIN, lLoop)) * mfStrainStressData(STRESS, lLoop)
            mfTStrain(lLoop) = Math.Log(1 + mfStrainStressData(STRAIN, lLoop))
        Next lLoop

    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
