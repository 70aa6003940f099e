Imports System.Security.Cryptography

Public Class clsRndNumGen
    Public Sub OutNums()
        'Use to verify that Mikes random number routine is truly random
        'Seems to be more random than FlawCheck Mean20 func.
        Dim dRnd As Double
        Dim sw As New IO.StreamWriter(CurDir() & "\RenvevikRan.csv")
        Dim seed As Integer
        Dim ML As Integer = Int32.MaxValue
        Dim NumSides As Integer = 0
        Dim sout As String
        For i = 0 To 65535
            dRnd = NumLessThan1(seed)
            sout = Format(dRnd, "") & "," & Format(seed, "")
            sw.WriteLine(sout)
        Next
        sw.Close()
    End Sub

    Public Function RndToLimit(ByVal NumSides As Integer) As Integer
        Dim val As Integer = 0
        Dim bytes(2) As Byte
        Dim nRand As New RNGCryptoServiceProvider()
        nRand.GetBytes(bytes)
        val = Convert.ToInt32(bytes(0))
        val = CInt(bytes(0)) + (CInt(bytes(1)) << 8) + (CInt(bytes(2)) << 16)
        ' A NumSides of zero throws DivideByZeroException.
        Return CInt(val Mod NumSides + 1)
    End Function

    Public Function NumLessThan1(Optional ByRef numsides As Integer = 1000) As Double
        Dim dNow As DateTime = Now
        Dim dSecs = dNow.Minute + (dNow.Millisecond / 1000)
        Randomize(dSecs)
        ' Between 1 and 100 draws are made and discarded before the returned one.
        For i As Integer = 0 To CInt(Rnd() * 99)
            dSecs = nLessThan1(numsides)
        Next
        Return nLessThan1(numsides)
    End Function

    Private Function nLessThan1(Optional ByRef numsides As Integer = 1000) As Double
        Dim rndnum1 As New RNGCryptoServiceProvider
        Dim sngRndNum As Double
        Dim rndBytes(3) As Byte
        rndnum1.GetBytes(rndBytes)
        ' Because numsides is ByRef, the caller's variable receives this value; OutNums writes it
        ' as each row's second column.
        numsides = BitConverter.ToInt32(rndBytes, 0) And Int32.MaxValue
        sngRndNum = numsides / Int32.MaxValue
        ' The low 26 bits lie in 0..67108863, so dividing by 67108863 lets both 0 and 1 occur:
        ' 67108863 gives 1.0.
        sngRndNum = (numsides And 67108863) / 67108863
        Return sngRndNum 'OK output between 0 adn 1 & can be 1 or 0 as well as a full floating pt number
    End Function

End Class

Public Class WriteBatchData
    Public sPath As String
    Public sFileName As String


    Public Sub WriteCSVInp()
        Dim objCSVWrite As New clsFileIOWrite
        objCSVWrite.SaveProbBatchCSVFile(sFileName, sPath)

    End Sub
End Class
