' Writes the probabilistic analysis inputs for loading, material and tolerances to a sequential
' file that is already open under a VB file number. Each writer first emits comma-delimited
' records of raw values through WriteLine, then a readable echo of the same values. Which echo
' sections appear depends on the analysis type, on each parameter's deterministic or probabilistic
' flag and, for weld metal, on the flaw location. GetLblText supplies the distribution-specific
' captions for the probabilistic lines, so all writers share one label mapping. The writers share
' no state beyond the file number, so the order in which callers invoke them decides the order of
' sections in the file.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class clsFileIOWrite

#Region "Probabilistic Input Files"

    ''' <summary>
    ''' Fills the two caption strings used before a distribution's first and second parameter. The
    ''' caller always prints the mean field after the first caption and the std dev field after the
    ''' second, so for Weibull and uniform those fields actually hold shape/scale and min/max.
    ''' </summary>
    Private Sub GetLblText(ByVal iType As Short, ByRef slblMean As String, ByRef slblStdDev As String)

        ' Normal and truncated normal share the mean/std dev captions.
        If iType = enStochasticType.iNORMAL Or iType = enStochasticType.iTRUNCNORMAL Then
            slblMean = "Mean, ϻ: "
            slblStdDev = "Std Dev, σ: "
        ElseIf iType = enStochasticType.iWEIBULL Then
            slblMean = "Shape, λ: "
            slblStdDev = "Scale, k: "
        ElseIf iType = enStochasticType.iUNIFORM Then
            slblMean = "Min, a: "
            slblStdDev = "Max, b: "
        Else
            slblMean = "Mean, ϻ:"
            slblStdDev = "Std Dev, σ: "
        End If

    End Sub

    ''' <summary>
    ''' Writes the LOADING block. It reads clsData without changing it, and iFNum must refer to a
    ''' file opened for output or append.
    ''' </summary>
    Private Sub WriteProbLoadInputs(ByVal iFNum As Short, ByRef clsData As clsProbDefData)
        Dim strText As String = "", strLbl1 As String = "", strLbl2 As String = ""

        With clsData

            WriteLine(iFNum, "LOADING")
            ' WriteLine comma-separates its arguments and quotes strings, so this record holds
            ' flag, type, quoted spectrum file name, Weibull shape, scale and bin count.
            WriteLine(iFNum, .iParamSpmFile, .iTypeSpmFile, .sSpmFile, .fSpmShape, .fSpmScale, .iNumBins)
            ' Each load record below keeps the same five-field order: parameter flag, distribution
            ' type, deterministic value, mean, std dev. They are written whatever the analysis
            ' type, so the record count and order in this block never vary.
            WriteLine(iFNum, .iParamMembrane, .iTypeMembrane, .fMembrane, .fMeanMembrane, .fStdDevMembrane)
            WriteLine(iFNum, .iParamBending, .iTypeBending, .fBending, .fMeanBending, .fStdDevBending)

            WriteLine(iFNum, .iParamPriMem, .iTypePriMem, .fPriMem, .fMeanPriMem, .fStdDevPriMem)
            WriteLine(iFNum, .iParamPriBend, .iTypePriBend, .fPriBend, .fMeanPriBend, .fStdDevPriBend)
            WriteLine(iFNum, .iParamSecMem, .iTypeSecMem, .fSecMem, .fMeanSecMem, .fStdDevSecMem)
            WriteLine(iFNum, .iParamSecBend, .iTypeSecBend, .fSecBend, .fMeanSecBend, .fStdDevSecBend)

            ' The spectrum echo is skipped for Markov analyses.
            If .iAnalysisType <> enAnalysisType.iMARKOV Then
                WriteLine(iFNum, "Cyclic Loads, spectrum: ")

                ' A deterministic spectrum means a spectrum file is used; any other flag is echoed
                ' as a Weibull spectrum.
                If .iParamSpmFile = enParamType.iDETERMINISTIC Then

                    WriteLine(iFNum, "Spectrum File")
                    strText = "Spectrum File: " & .sSpmFile
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Weibull")
                    ' The captions are fixed to Weibull rather than taken from iTypeSpmFile. With
                    ' shape 2, scale 3.5 and 10 bins the lines read "Shape, λ: 2", "Scale, k: 3.5"
                    ' and "# of Bins: 10".
                    Call GetLblText(enStochasticType.iWEIBULL, strLbl1, strLbl2)
                    strText = strLbl1 & .fSpmShape.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fSpmScale.ToString
                    WriteLine(iFNum, strText)
                    strText = "# of Bins: " & .iNumBins.ToString
                    WriteLine(iFNum, strText)
                End If

            End If

            ' Transfer functions are also echoed only for non-Markov analyses.
            If .iAnalysisType <> enAnalysisType.iMARKOV Then
                WriteLine(iFNum, "Transfer Functions: ")

                ' The header text is reused as the prefix of the deterministic value. A membrane
                ' value of 1.5 therefore gives a line "Membrane TF: " followed by "Membrane TF:
                ' 1.5".
                strText = "Membrane TF: "
                WriteLine(iFNum, strText)
                If .iParamMembrane = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = strText & .fMembrane.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    ' Captions follow the parameter's own distribution type. A uniform type with
                    ' mean 10 and std dev 20 prints "Min, a: 10" and "Max, b: 20".
                    Call GetLblText(.iTypeMembrane, strLbl1, strLbl2)
                    strText = strLbl1 & .fMeanMembrane.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fStdDevMembrane.ToString
                    WriteLine(iFNum, strText)
                End If

                strText = "Bending TF: "
                WriteLine(iFNum, strText)
                If .iParamBending = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = strText & .fBending.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypeBending, strLbl1, strLbl2)
                    strText = strLbl1 & .fMeanBending.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fStdDevBending.ToString
                    WriteLine(iFNum, strText)
                End If

            End If

            ' Maximum loads are skipped only for iNWTONIAN. A Markov analysis therefore echoes
            ' maximum loads but no spectrum or transfer functions, and any other type echoes all
            ' three sections.
            If .iAnalysisType <> enAnalysisType.iNWTONIAN Then
                WriteLine(iFNum, "Maximum Loads: ")

                ' Primary and secondary membrane and bending loads each repeat the
                ' header-then-value pattern used for the transfer functions.
                strText = "Primary Membrane: "
                WriteLine(iFNum, strText)
                If .iParamPriMem = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = strText & .fPriMem.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypePriMem, strLbl1, strLbl2)
                    strText = strLbl1 & .fMeanPriMem.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fStdDevPriMem.ToString
                    WriteLine(iFNum, strText)
                End If

                strText = "Primary Bending: "
                WriteLine(iFNum, strText)
                If .iParamPriBend = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = strText & .fPriBend.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypePriBend, strLbl1, strLbl2)
                    strText = strLbl1 & .fMeanPriBend.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fStdDevPriBend.ToString
                    WriteLine(iFNum, strText)
                End If

                strText = "Secondary Membrane: "
                WriteLine(iFNum, strText)
                If .iParamSecMem = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = strText & .fSecMem.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypeSecMem, strLbl1, strLbl2)
                    strText = strLbl1 & .fMeanSecMem.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fStdDevSecMem.ToString
                    WriteLine(iFNum, strText)
                End If

                strText = "Secondary Bending: "
                WriteLine(iFNum, strText)
                If .iParamSecBend = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = strText & .fSecBend.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypeSecBend, strLbl1, strLbl2)
                    strText = strLbl1 & .fMeanSecBend.ToString
                    WriteLine(iFNum, strText)
                    strText = strLbl2 & .fStdDevSecBend.ToString
                    WriteLine(iFNum, strText)
                End If

            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the MATERIAL block in the same two stages: raw records first, then a readable echo
    ''' filtered by analysis type and flaw location.
    ''' </summary>
    Private Sub WriteProbMtlInputs(ByVal iFNum As Short, ByRef clsData As clsProbDefData)
        Dim strText As String = "", strLine1 As String = "", strLine2 As String = ""

        With clsData
            WriteLine(iFNum, "MATERIAL")
            ' The crack growth coefficient and exponent records carry the double-typed
            ' deterministic values dMtlC and dMtlM, then the single-precision mean and std dev.
            WriteLine(iFNum, .iParamMtl_c, .iTypeMtl_c, .dMtlC, .fMeanMtlC, .fStdDevMtlC)
            WriteLine(iFNum, .iParamMtl_m, .iTypeMtl_m, .dMtlM, .fMeanMtlM, .fStdDevMtlM)

            ' Each metal's name goes on its own quoted record ahead of its yield strength, tensile
            ' strength and CTOD records, base metal first and weld metal second.
            WriteLine(iFNum, .sMtlName)
            WriteLine(iFNum, .iParamYS, .iTypeYS, .fYS, .fMeanYS, .fStdDevYS)
            WriteLine(iFNum, .iParamUTS, .iTypeUTS, .fUTS, .fMeanUTS, .fStdDevUTS)
            WriteLine(iFNum, .iParamCTOD, .iTypeCTOD, .fCTOD, .fMeanCTOD, .fStdDevCTOD)

            WriteLine(iFNum, .sMtlNameWM)
            WriteLine(iFNum, .iParamYSWM, .iTypeYSWM, .fYSWM, .fMeanYSWM, .fStdDevYSWM)
            WriteLine(iFNum, .iParamUTSWM, .iTypeUTSWM, .fUTSWM, .fMeanUTSWM, .fStdDevUTSWM)
            WriteLine(iFNum, .iParamCTODWM, .iTypeCTODWM, .fCTODWM, .fMeanCTODWM, .fStdDevCTODWM)

            ' Young's modulus and Poisson's ratio share one record that is always written, even
            ' when their readable echo is skipped.
            WriteLine(iFNum, .fYoungMod, .fPoisson)

            ' The da/dn echo for C and m is shown only for non-Markov analyses.
            If .iAnalysisType <> enAnalysisType.iMARKOV Then
                WriteLine(iFNum, "da/dn: ")
                strText = "Paris-Erdogan equation coefficient, C: "

                WriteLine(iFNum, strText)
                If .iParamMtl_c = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    ' Unlike the load echo, the deterministic line uses a short "C: " prefix
                    ' instead of repeating the header, so a value of 1E-11 prints "C: 1E-11".
                    strText = "C: " & .dMtlC.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypeMtl_c, strLine1, strLine2)
                    strText = strLine1 & .fMeanMtlC.ToString
                    WriteLine(iFNum, strText)
                    strText = strLine2 & .fStdDevMtlC.ToString
                    WriteLine(iFNum, strText)
                End If

                strText = "Exponent, m: "

                WriteLine(iFNum, strText)
                If .iParamMtl_m = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = "m: " & .dMtlM.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypeMtl_m, strLine1, strLine2)
                    strText = strLine1 & .fMeanMtlM.ToString
                    WriteLine(iFNum, strText)
                    strText = strLine2 & .fStdDevMtlM.ToString
                    WriteLine(iFNum, strText)
                End If

            End If

            ' The base metal name, yield strength and tensile strength are echoed for every
            ' analysis type.
            WriteLine(iFNum, "Base Metal: ")
            strText = "Base Metal Material Name: " & .sMtlName
            WriteLine(iFNum, strText)

            strText = "Yield Strength, YS: "
            WriteLine(iFNum, strText)

            If .iParamYS = enParamType.iDETERMINISTIC Then
                WriteLine(iFNum, "Deterministic Analysis")
                strText = "YS: " & .fYS.ToString
                WriteLine(iFNum, strText)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                Call GetLblText(.iTypeYS, strLine1, strLine2)
                strText = strLine1 & .fMeanYS.ToString
                WriteLine(iFNum, strText)
                strText = strLine2 & .fStdDevYS.ToString
                WriteLine(iFNum, strText)
            End If

            strText = "Utlimate Tensile Strength, UTS: "
            WriteLine(iFNum, strText)

            If .iParamUTS = enParamType.iDETERMINISTIC Then
                WriteLine(iFNum, "Deterministic Analysis")
                strText = "UTS: " & .fUTS.ToString
                WriteLine(iFNum, strText)
            Else
                WriteLine(iFNum, "Probabilistic Analysis")
                Call GetLblText(.iTypeUTS, strLine1, strLine2)
                strText = strLine1 & .fMeanUTS.ToString
                WriteLine(iFNum, strText)
                strText = strLine2 & .fStdDevUTS.ToString
                WriteLine(iFNum, strText)
            End If

            ' CTOD is echoed only when the analysis is not iNWTONIAN.
            If .iAnalysisType <> enAnalysisType.iNWTONIAN Then
                strText = "CTOD: "
                WriteLine(iFNum, strText)

                If .iParamCTOD = enParamType.iDETERMINISTIC Then
                    WriteLine(iFNum, "Deterministic Analysis")
                    strText = "CTOD: " & .fCTOD.ToString
                    WriteLine(iFNum, strText)
                Else
                    WriteLine(iFNum, "Probabilistic Analysis")
                    Call GetLblText(.iTypeCTOD, strLine1, strLine2)
                    strText = strLine1 & .fMeanCTOD.ToString
                    WriteLine(iFNum, strText)
                    strText = strLine2 & .fStdDevCTOD.ToString
                    WriteLine(iFNum, strText)
                End If

            End If

            If .iAnalysisType <> enAnalysisType.iNWTONIAN Then
                'For butt welds only
                If .iFlawLocation > 1 Then
                    ' The weld metal echo mirrors the base metal echo field for field, using the
                    ' WM values. It is reached only for non-iNWTONIAN analyses with iFlawLocation
                    ' above 1, so flaw locations of 0 or 1 leave it out.
                    WriteLine(iFNum, "Weld Metal: ")
                    strText = "Weld Metal Material Name: " & .sMtlNameWM
                    WriteLine(iFNum, strText)

                    strText = "Yield Strength, YS: "
                    WriteLine(iFNum, strText)

                    If .iParamYSWM = enParamType.iDETERMINISTIC Then
                        WriteLine(iFNum, "Deterministic Analysis")
                        strText = "YS: " & .fYSWM.ToString
                        WriteLine(iFNum, strText)
                    Else
                        WriteLine(iFNum, "Probabilistic Analysis")
                        Call GetLblText(.iTypeYSWM, strLine1, strLine2)
                        strText = strLine1 & .fMeanYSWM.ToString
                        WriteLine(iFNum, strText)
                        strText = strLine2 & .fStdDevYSWM.ToString
                        WriteLine(iFNum, strText)
                    End If

                    strText = "Utlimate Tensile Strength, UTS: "
                    WriteLine(iFNum, strText)

                    If .iParamUTSWM = enParamType.iDETERMINISTIC Then
                        WriteLine(iFNum, "Deterministic Analysis")
                        strText = "UTS: " & .fUTSWM.ToString
                        WriteLine(iFNum, strText)
                    Else
                        WriteLine(iFNum, "Probabilistic Analysis")
                        Call GetLblText(.iTypeUTSWM, strLine1, strLine2)
                        strText = strLine1 & .fMeanUTSWM.ToString
                        WriteLine(iFNum, strText)
                        strText = strLine2 & .fStdDevUTSWM.ToString
                        WriteLine(iFNum, strText)
                    End If

                    strText = "CTOD: "
                    WriteLine(iFNum, strText)

                    If .iParamCTODWM = enParamType.iDETERMINISTIC Then
                        WriteLine(iFNum, "Deterministic Analysis")
                        strText = "CTOD: " & .fCTODWM.ToString
                        WriteLine(iFNum, strText)
                    Else
                        WriteLine(iFNum, "Probabilistic Analysis")
                        Call GetLblText(.iTypeCTODWM, strLine1, strLine2)
                        strText = strLine1 & .fMeanCTODWM.ToString
                        WriteLine(iFNum, strText)
                        strText = strLine2 & .fStdDevCTODWM.ToString
                        WriteLine(iFNum, strText)
                    End If

                End If
                ' The elastic constants sit inside the non-iNWTONIAN test but outside the flaw
                ' location test, so they are echoed for every non-iNWTONIAN analysis.
                strText = "Young's Modulus: " & .fYoungMod.ToString
                WriteLine(iFNum, strText)
                strText = "Poisson's Ratio: " & .fPoisson.ToString
                WriteLine(iFNum, strText)

            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the TOLERANCES block: one raw record of six values, then one labelled line per value.
    ''' </summary>
    Private Sub WriteProbTolInputs(ByVal iFNum As Short, ByRef clsData As clsProbDefData)

        Dim strText As String = "", strUnits As String = ""

        With clsData

            WriteLine(iFNum, "TOLERANCES")
            ' Field order is crack size limit, end time, SIF threshold, convergence tolerance,
            ' target failure probability and design life.
            WriteLine(iFNum, .fCrackSzLmt, .fEndTime, .fSIFThresh, .fConvergeTol, .fTargetFailProb, .fDesignLife)

            ' The limit is joined with & without ToString and relies on implicit conversion. It is
            ' shown as a percentage, so 80 prints "Depth to Thickness = 80%".
            strText = "Depth to Thickness = " & .fCrackSzLmt & "%"
            WriteLine(iFNum, strText)
            strText = "End Time Limit: " & .fEndTime.ToString & " years"
            WriteLine(iFNum, strText)

            ' Only the SI unit code selects metric units; any other iUnits value gets the imperial
            ' label.
            If .iUnits = enUnitType.iSI_UNITS Then
                strUnits = " MPa-mm^0.5"
            Else
                strUnits = " psi-in^0.5"
            End If

            ' With SI units and a threshold of 300 the line reads "SIF Threshold: 300 MPa-mm^0.5".
            strText = "SIF Threshold: " & .fSIFThresh.ToString & strUnits
            WriteLine(iFNum, strText)
            strText = "Convergence Tolerance: " & .fConvergeTol.ToString
            WriteLine(iFNum, strText)
            strText = "Target Failure Probability: " & .fTargetFailProb.ToString
            WriteLine(iFNum, strText)
            ' Design life and end time share the "years" suffix and are printed without any
            ' conversion.
            strText = "Design Life: " & .fDesignLife.ToString & " years"
            WriteLine(iFNum, strText)

        End With
    End Sub

#End Region

End Class
