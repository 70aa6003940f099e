' Fills a probabilistic-definition object from fixed-layout text sections read through the shared
' reader m_frRead, and loads batch records from a comma-delimited file with the legacy VB
' file-number I/O. Each section reader scans forward line by line to its marker and then reads a
' fixed sequence of comma-separated rows. The reader only moves forward, so the section readers
' must be called in the order their sections appear. Fields are copied only when numeric, so
' earlier property values survive blank or text fields. The batch path runs ReadBatchCsvFile, then
' GetBatchStructInfo for each record, which calls GetAnalysisAndFormul and GetRegularBatch and
' counts records in miFrac while gutBatch grows to match.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports System.Math

Partial Public Class clsFileIORead
    Implements IDisposable
#Region " FRACTURE DATA READS "
    ''' <summary>
    ''' Skips lines until one reads LOADING after upper-casing, then reads seven rows in fixed
    ''' order: the SPM row, then membrane, bending, primary membrane, primary bending, secondary
    ''' membrane and secondary bending. The loop has no end-of-stream exit: at end of stream
    ''' ReadLine returns Nothing and the ToUpper call throws, so the marker must lie ahead of the
    ''' reader's position.
    ''' </summary>
    Private Sub ReadProbInputLd(ByRef clsData As clsProbDefData)

        'read variables
        Dim sFields() As String

        Dim iEndLine As Short
        Dim sProbSect As String = ""
        iEndLine = -1
        Dim dum As String
        While sProbSect <> "LOADING"
            dum = m_frRead.ReadLine
            sProbSect = dum.ToUpper   'read a line

            ' Lines longer than 8 characters are cut to characters 2 through 8, dropping one
            ' leading character such as a quote: "LOADING" with its quotes is 9 characters and
            ' becomes LOADING, ending the loop. A bare LOADING of 7 characters matches unchanged.
            If sProbSect.Length > 8 Then
                sProbSect = sProbSect.Substring(1, 7)
            End If

        End While

        With clsData

            'read SPM file
            dum = m_frRead.ReadLine()       'actual read
            ' The SPM row needs at least six comma-separated fields or indexing throws; Split does
            ' not honor quotes, so the file path in field 2 must contain no comma.
            sFields = dum.Split(","c)

            ' Each field is copied only when IsNumeric accepts it, so a blank or text field leaves
            ' the property's existing value. CInt rounds halves to even, so 2.5 becomes 2 and 3.5
            ' becomes 4.
            If IsNumeric(sFields(0)) Then
                .iParamSpmFile = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeSpmFile = CInt(sFields(1))
            End If

            ' The path has its quotes stripped and has no numeric check, so it is assigned even
            ' when empty.
            dum = sFields(2).Replace("""", "")
            .sSpmFile = dum

            If IsNumeric(sFields(3)) Then
                .fSpmShape = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fSpmScale = CSng(sFields(4))
            End If

            If IsNumeric(sFields(5)) Then
                .iNumBins = CInt(sFields(5))
            End If


            ' Each remaining row holds five fields: fields 0 and 1 go to the iParam and iType
            ' integers, and fields 2 to 4 go to the value, its mean and its standard deviation.
            ' For example 1,0,12.5,10,2 sets iParamMembrane 1, iTypeMembrane 0, fMembrane 12.5,
            ' fMeanMembrane 10 and fStdDevMembrane 2. With 1,0,,10,2, fMembrane keeps its prior
            ' value.
            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamMembrane = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeMembrane = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fMembrane = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanMembrane = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevMembrane = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamBending = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeBending = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fBending = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanBending = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevBending = CSng(sFields(4))
            End If


            ' Rows are read strictly in sequence with no label check, so a missing or reordered
            ' row shifts every later row into the wrong properties.
            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamPriMem = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypePriMem = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fPriMem = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanPriMem = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevPriMem = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
          
            If IsNumeric(sFields(0)) Then
                .iParamPriBend = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypePriBend = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fPriBend = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanPriBend = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevPriBend = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamSecMem = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeSecMem = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fSecMem = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanSecMem = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevSecMem = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamSecBend = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeSecBend = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fSecBend = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanSecBend = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevSecBend = CSng(sFields(4))
            End If

        End With
    End Sub
    ''' <summary>
    ''' Uses the same scan as the loading reader, but for the MATERIAL marker. It then reads eleven
    ''' lines: the C and M rows, a name line, the YS, UTS and CTOD rows, a second name line, the
    ''' YSWM, UTSWM and CTODWM rows, and a final two-field row.
    ''' </summary>
    Private Sub ReadProbInputMtl(ByRef clsData As clsProbDefData)

        'read variables
        Dim sFields() As String

        Dim sProbSect As String = "" 'input 
        Dim iEndLine As Short
        iEndLine = -1
        Dim dum As String
        While sProbSect <> "MATERIAL"
            dum = m_frRead.ReadLine
            sProbSect = dum.ToUpper

            ' Lines over 9 characters keep characters 2 through 9: "MATERIAL" with its quotes is
            ' 10 characters and becomes MATERIAL.
            If sProbSect.Length > 9 Then
                sProbSect = sProbSect.Substring(1, 8)
            End If

        End While

        With clsData
            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
            If IsNumeric(sFields(0)) Then
                .iParamMtl_c = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeMtl_c = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                ' Unlike most values, this one is converted with CDbl into a Double property, as
                ' is the M value below.
                .dMtlC = CDbl(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanMtlC = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevMtlC = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamMtl_m = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeMtl_m = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .dMtlM = CDbl(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanMtlM = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevMtlM = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            ' Name lines are taken whole rather than split, so a name may contain commas; only
            ' double quotes are removed.
            dum = dum.Replace("""", "")
            .sMtlName = dum


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamYS = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeYS = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fYS = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanYS = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevYS = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamUTS = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeUTS = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fUTS = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanUTS = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevUTS = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamCTOD = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeCTOD = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fCTOD = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanCTOD = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevCTOD = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            dum = dum.Replace("""", "")
            .sMtlNameWM = dum


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamYSWM = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeYSWM = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fYSWM = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanYSWM = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevYSWM = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamUTSWM = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeUTSWM = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fUTSWM = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanUTSWM = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevUTSWM = CSng(sFields(4))
            End If


            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
           
            If IsNumeric(sFields(0)) Then
                .iParamCTODWM = CInt(sFields(0))
            End If

            If IsNumeric(sFields(1)) Then
                .iTypeCTODWM = CInt(sFields(1))
            End If

            If IsNumeric(sFields(2)) Then
                .fCTODWM = CSng(sFields(2))
            End If

            If IsNumeric(sFields(3)) Then
                .fMeanCTODWM = CSng(sFields(3))
            End If

            If IsNumeric(sFields(4)) Then
                .fStdDevCTODWM = CSng(sFields(4))
            End If

            ' The last row carries only two fields, with field 0 going to fYoungMod and field 1 to
            ' fPoisson, and it has no iParam, iType, mean or deviation entries.
            dum = m_frRead.ReadLine()       'actual read
            sFields = dum.Split(","c)
            If IsNumeric(sFields(0)) Then
                .fYoungMod = CSng(sFields(0))
            End If
            If IsNumeric(sFields(1)) Then
                .fPoisson = CSng(sFields(1))
            End If

        End With

    End Sub
    ''' <summary>
    ''' Scans for the TOLERANCES marker, then reads a single six-field row into clsData. Each
    ''' resulting value is also written into a text box on frmProbabilistic through the form's
    ''' default instance.
    ''' </summary>
    Private Sub ReadProbInputTol(ByRef clsData As clsProbDefData)

        'read variables
        Dim sFields() As String

        Dim sProbSect As String = "" 'input
        Dim iEndLine As Short
        iEndLine = -1
        Dim dum As String
        While sProbSect <> "TOLERANCES"
            dum = m_frRead.ReadLine
            sProbSect = dum.ToUpper
            ' The cut keeps 10 characters starting from the second one: "TOLERANCES" with its
            ' quotes is 12 characters and becomes TOLERANCES.
            If sProbSect.Length > 10 Then
                sProbSect = sProbSect.Substring(1, 10)
            End If
        End While

        dum = m_frRead.ReadLine()       'actual read
        sFields = dum.Split(","c)

        With clsData

            If IsNumeric(sFields(0)) Then
                .fCrackSzLmt = CSng(sFields(0))
            End If
            ' The text box is set after the If, so it shows the value now held in clsData whether
            ' or not this field was numeric. ToString formats it with the current culture.
            frmProbabilistic.txtCrackSizeLmt.Text = .fCrackSzLmt.ToString

            If IsNumeric(sFields(1)) Then
                .fEndTime = CSng(sFields(1))
            End If
            frmProbabilistic.txtEndTimeLmt.Text = .fEndTime.ToString

            If IsNumeric(sFields(2)) Then
                .fSIFThresh = CSng(sFields(2))
            End If
            frmProbabilistic.txtSIFThresh.Text = .fSIFThresh.ToString

            If IsNumeric(sFields(3)) Then
                .fConvergeTol = CSng(sFields(3))
            End If
            frmProbabilistic.txtConvergeTol.Text = .fConvergeTol.ToString

            If IsNumeric(sFields(4)) Then
                .fTargetFailProb = CSng(sFields(4))
            End If
            frmProbabilistic.txtTargetFailProb.Text = .fTargetFailProb.ToString

            If IsNumeric(sFields(5)) Then
                .fDesignLife = CSng(sFields(5))
            End If
            frmProbabilistic.txtDesignLife.Text = .fDesignLife.ToString

        End With


    End Sub

#End Region

#Region " BATCH READS "
    ''' <summary>
    ''' Opens sFName for legacy sequential input and reads records until end of file, making one
    ''' GetBatchStructInfo call per record. A failed record sets iFlag but reading continues, so the
    ''' result is True only when every record succeeded. An exception shows its message, and the
    ''' function then returns False, the Boolean default. Finally closes the file number whether or
    ''' not an exception occurred.
    ''' </summary>
    Public Function ReadBatchCsvFile(ByVal sFName As String) As Boolean
        'read variables
        Dim iFNum As Short

        Try
            iFNum = FreeFile()
            FileOpen(iFNum, sFName, OpenMode.Input)
            Dim iFlag As Short = 0
            Dim fNLine As Single = 1 'Start with line 1

            Dim iFormul As Short = 0 'not used in batch record. put here for uniformity
            ' miFrac counts records for this file. Resetting it makes the first record reallocate
            ' gutBatch from scratch in GetAnalysisAndFormul.
            miFrac = 0		 'initialize rotor wheel count

            While Not EOF(iFNum)	 'stop at end of file
                'Perform File reading here for the multiple rotors

                If Not GetBatchStructInfo(fNLine, iFNum, sFName) Then
                    iFlag = 1
                    Dim iLine As Integer = 0
                End If
            End While
            Return iFlag = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            FileClose(iFNum)
        End Try

    End Function

    ''' <summary>
    ''' Reads one record: first the analysis name and formulation header, then the fracture data
    ''' through GetRegularBatch. Any exception is reported with the VB Err number and description
    ''' plus the file name, and the caller receives False.
    ''' </summary>
    Private Function GetBatchStructInfo(ByVal fNLine As Single, ByVal iFNum As Short, ByVal sFName As String) As Boolean
        'read variables
        Dim iFormulation As Short

        Try
            Dim sAnalysis As String = ""
            If Not GetAnalysisAndFormul(iFNum, sAnalysis, iFormulation) Then Return False

            ' Get Regular Fracture Information if a Fracture Analysis will be done
            GetRegularBatch(iFNum, sAnalysis, iFormulation)

            Return True
        Catch ex As Exception
            MessageBox.Show("Error Number " & Err.Number & " " & Err.Description & vbCrLf & "Error in file load of " & sFName & vbCr & "Please check Batch file.", "Error in File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the next two comma-delimited values as the analysis name and the formulation number,
    ''' then counts the record and sizes gutBatch to it. It always returns True, so a read or
    ''' conversion failure surfaces as an exception caught by GetBatchStructInfo.
    ''' </summary>
    Private Function GetAnalysisAndFormul(ByVal iFNum As Short, ByRef sAnalysName As String, _
          ByRef iFormul As Short) As Boolean
        '****English units only****

        Input(iFNum, sAnalysName)
        Input(iFNum, iFormul)

        ' Increment Unit Count
        miFrac = miFrac + 1

        ' The upper bound of gutBatch tracks the record count, so after three records its bounds
        ' are 0 to 3. The first record uses plain ReDim, which discards anything left from an
        ' earlier file. Later records use ReDim Preserve, which keeps the stored entries while the
        ' array grows.
        If miFrac = 1 Then
            ReDim gutBatch(miFrac) 'The batch data has been set
        Else
            ReDim Preserve gutBatch(miFrac) 'resize array to bigger array
        End If


        'get frac anal data
        'read anal type/formul #/notes/description
        Return True

    End Function

#End Region

End Class
