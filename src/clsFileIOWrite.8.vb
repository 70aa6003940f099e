' Writes each record of the shared gutBatch array as one line of a CSV input file for a
' probabilistic batch run, naming the file from the given folder, the base name and the shared
' giProRunNum. Lines are written with the file-numbered WriteLine routine from
' Microsoft.VisualBasic, which separates fields with commas and quotes strings. Empty
' stress-strain file names are replaced with "N/A" inside gutBatch itself, so the change outlasts
' the call. The shared gbStop flag can end the loop early, and any exception shows a message box
' and makes the function return False.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class clsFileIOWrite

    ''
    '' Function Name: SaveProbBatchCSVFile
    '' Function Purpose: Write input file for the prob batch input file
    '' Function Date: Modified 15 May, 2008
    '' Function CDR Ref: IR# 004
    '' Function Inputs:  sFile, sPath
    '' Function Outputs: None
    ''
    ''
    Public Function SaveProbBatchCSVFile(ByVal sFile As String, ByVal sPath As String) As Boolean
        'IR4 edit
        'Function edited to save the probabilistic variables to the prob input txt file

        Dim FileNum As Short
        Dim sInpFile As String
        Dim nRecords As Integer
        Dim i As Integer

        ' The result starts as True, and only the Catch block sets it to False, so a run cut short
        ' by gbStop still reports success.
        SaveProbBatchCSVFile = True

        ' For example, sPath "C:\Runs", sFile "Pipe" and giProRunNum 3 give
        ' "C:\Runs\Pipe_Inp_3.csv".
        sInpFile = sPath & "\" & sFile & "_Inp_" & giProRunNum & ".csv"

        Try
            'Open the file for writing
            FileNum = FreeFile()
            ' OpenMode.Output creates the file or truncates an existing one, so saving again with
            ' the same run number replaces the earlier input.
            FileOpen(FileNum, sInpFile, OpenMode.Output)

            'Write the records
            nRecords = gutBatch.GetUpperBound(0)

            ' nRecords is the last index rather than a count, so the inclusive loop covers every
            ' element; an empty array gives -1, which writes no lines but still leaves an empty
            ' file.
            For i = 0 To nRecords

                'need to check if there is a string in the probabilisitc stress-strain
                'otherwise a zero length string messes up the writing
                If String.IsNullOrEmpty(gutBatch(i).sStressStrainFile) Then
                    ' The placeholder is stored back into the shared array rather than a local
                    ' copy, so later readers of gutBatch see "N/A" too.
                    gutBatch(i).sStressStrainFile = "N/A"
                End If

                ' The first field joins the analysis name with a 1-based index, so record 0 named
                ' "Run" is written as "Run_1", and the second field is always the constant 1. The
                ' order of the arguments sets the column layout that any reader of this file must
                ' follow.
                WriteLine(FileNum, gutBatch(i).sAnalysisName & "_" & (i + 1).ToString, _
                                   1, _
                                   gutBatch(i).iUnits, _
                                   gutBatch(i).iSectionType, _
                                   gutBatch(i).iFlawType, _
                                   gutBatch(i).iCSLoadType, _
                                   gutBatch(i).iCSInOut, _
                                   gutBatch(i).iOrientationType, _
                                   gutBatch(i).iLocation, _
                                   gutBatch(i).iRelativeOrient, _
                                   gutBatch(i).fDepth, _
                                   gutBatch(i).fLength, _
                                   gutBatch(i).fDiameter, _
                                   gutBatch(i).fPlateWidth, _
                                   gutBatch(i).fThickness, _
                                   gutBatch(i).fFlawDepth, _
                                   gutBatch(i).sMatName, _
                                   gutBatch(i).dCbatch, _
                                   gutBatch(i).dm, _
                                   gutBatch(i).dC2batch, _
                                   gutBatch(i).dm2, _
                                   gutBatch(i).dDeltaK, _
                                   gutBatch(i).fYS, _
                                   gutBatch(i).fUTS, _
                                   gutBatch(i).fCTOD, _
                                   gutBatch(i).fE, _
                                   gutBatch(i).fCVN, _
                                   gutBatch(i).fCVNArea, _
                                   gutBatch(i).fPoisson, _
                                   gutBatch(i).sMatNameWM, _
                                   gutBatch(i).fYSWM, _
                                   gutBatch(i).fUTSWM, _
                                   gutBatch(i).fCTODWM, _
                                   gutBatch(i).sStressStrainFile, _
                                   gutBatch(i).sSpmFile, _
                                   gutBatch(i).fMemTF, _
                                   gutBatch(i).fBendTF, _
                                   gutBatch(i).fMeanStress, _
                                   gutBatch(i).fPriMem, _
                                   gutBatch(i).fPriBend, _
                                   gutBatch(i).fMaxMemMech, _
                                   gutBatch(i).fMaxBendMech, _
                                   gutBatch(i).fSecMem, _
                                   gutBatch(i).fSecBend, _
                                   gutBatch(i).iDKThresh, _
                                   gutBatch(i).iSpmRandom, _
                                   gutBatch(i).fExTime, _
                                   gutBatch(i).fExPrange, _
                                   gutBatch(i).fExFreq, _
                                   gutBatch(i).fGeoLmt, _
                                   gutBatch(i).fTimeLmt, _
                                   gutBatch(i).fPSFa, _
                                   gutBatch(i).fPSFy, _
                                   gutBatch(i).fPSFd, _
                                   gutBatch(i).fPSFs, _
                                   gutBatch(i).iLBB, _
                                   gutBatch(i).iSCF, _
                                   gutBatch(i).f_ktm, _
                                   gutBatch(i).f_ktb, _
                                   gutBatch(i).f_km, _
                                   gutBatch(i).iFtgRetard, _
                                   gutBatch(i).fRtdMeanMem, _
                                   gutBatch(i).fRtdMeanBend, _
                                   gutBatch(i).iRtdLdEvent, _
                                   gutBatch(i).fRtdParam)

                ' Pushing i past nRecords makes the For loop exit after this record, and the lines
                ' already written stay in the file.
                If gbStop = True Then i = nRecords + 10
            Next 'i

        Catch ex As Exception
            ' Errors from opening the file or writing to it both end up here, and any lines
            ' written before the failure remain in the file.
            MessageBox.Show("There was an error creating the Probabalistic Batch Input file.", "File Save Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            SaveProbBatchCSVFile = False
        Finally
            ' The Finally block closes FileNum on both the success path and the error path.
            FileClose(FileNum)

        End Try

    End Function


End Class
