' Validates the inputs of the probabilistic-analysis form and handles saving, loading and folder
' browsing for its .prb input files. Validation is grouped by tab: CheckLdTab, CheckMtlTab and
' CheckProbTab each run a chain of checks that stops at the first failure. A failure shows a
' message box, usually switches tabProbability to the page with the bad field and focuses that
' field. Which checks run depends on mclsData's analysis type and flaw location, and on per-field
' iParam flags, where only a value of 0 causes the text box to be validated. The save and read
' handlers move data between mclsData and files through clsFileIOWrite and clsFileIORead, with
' gsLastFilePath supplying the fallback folder. Leave and checkbox handlers keep mclsData in step
' with edits, and the stop button sets the shared gbStop flag.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmProbabilistic
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts a text box only if its text is numeric and lies between 1 and 1000 inclusive, so 0.5
    ''' fails and 1000 passes. On failure it writes the prompt into the caller's sMsg and returns
    ''' False; on success sMsg is left as the caller passed it.
    ''' </summary>
    Private Function CheckField(ByRef ctrTXT As TextBox, ByRef sMsg As String, ByRef sField As String) As Boolean
        Dim bDataOK As Boolean = True
        Dim bIsValid As Boolean

        bIsValid = IsNumeric(ctrTXT.Text)
        If Not bIsValid Then
            ' Focus is only moved to an enabled box, and the text is highlighted only for an
            ' out-of-range value, not for a non-numeric one.
            If ctrTXT.Enabled = True Then ctrTXT.Focus()
            bDataOK = False
        ElseIf CSng(ctrTXT.Text) < 1 Or CSng(ctrTXT.Text) > 1000 Then
            If ctrTXT.Enabled = True Then
                ctrTXT.Focus()
                HighlightTxtVal(ctrTXT)
            End If
            bDataOK = False
        End If

        If bDataOK = False Then sMsg = "Please enter a value greater than 1 and less than 1000 for " & sField

        Return bDataOK

    End Function

    ''' <summary>
    ''' Analysis type 0 checks only the spectrum file and transfer functions, type 1 checks only the
    ''' fracture stresses, and type 2 runs both in that order. The fracture-stress check is skipped
    ''' once the earlier checks fail. Any other type value returns True without checking anything.
    ''' </summary>
    Private Function CheckLdTab() As Boolean

        Dim bDataOK As Boolean = True

        'If Probabilistic Analysis selected perform checks
        If mclsData.iAnalysisType = 0 Or mclsData.iAnalysisType = 2 Then
            ' The transfer functions are only checked if the spectrum file was read, so the user
            ' sees at most one message per call.
            bDataOK = CheckSpmFile()
            If bDataOK = True Then bDataOK = CheckTransferFuncs()
        End If

        If mclsData.iAnalysisType = 1 Or mclsData.iAnalysisType = 2 Then
            ' Gated on bDataOK so that, for type 2, a failed spectrum or transfer-function check
            ' is not followed by a second message.
            If bDataOK = True Then bDataOK = CheckFracStress()
        End If

        'Pass back result of checks
        Return bDataOK

    End Function

    ''' <summary>
    ''' Confirms that the spectrum file named in txtSpmFile exists and can be read. sMsg stays empty
    ''' on success, and a non-empty sMsg is the single signal that triggers the message, the tab
    ''' switch and the False result at the end.
    ''' </summary>
    Private Function CheckSpmFile() As Boolean

        Dim sMsg As String

        Dim clsFile As clsFileIORead

        Dim sFile As String 'File for Spectrum

        Dim bDataOK As Boolean = True

        With mclsData
            sMsg = ""

            'Make sure a user supplied file name exists
            sFile = txtSpmFile.Text

            If My.Computer.FileSystem.FileExists(sFile) Then
                'Start a fresh file object
                clsFile = New clsFileIORead

                'Call appropriate read routine depending on Spectrum file type
                If SelectSpmRoutine(sFile) = True Then
                    'Check for FlawCheck 1.x spectrum file
                    If mbFRead = True Then
                        ' Reached when SelectSpmRoutine returns True, and only if mbFRead is
                        ' already True. The other branch calls ReadSpmv314 under the same
                        ' condition, so when mbFRead is False neither routine runs.
                        clsFile.OLDViewSpmReadFile(sFile)
                    End If
                Else
                    If mbFRead = True Then
                        clsFile.ReadSpmv314(sFile)
                    End If
                End If

                ' The reader object is disposed before the result is examined, because the outcome
                ' is taken from gclsFtgTab rather than from the reader.
                clsFile.Dispose()
                clsFile = Nothing

                'Check for successful file read
                If gclsFtgTab.mbFRead = False Then
                    ' A read failure is judged by gclsFtgTab.mbFRead, not by any return value from
                    ' the read routines.
                    bDataOK = False
                    sMsg = "Error reading spectrum file: " & vbCr & vbCr & sFile & vbCr & vbCr & _
                    "Verify selected Spectrum file."
                Else
                    bDataOK = True
                End If

            Else
                ' A missing file sets only the message here; bDataOK is forced to False in the
                ' shared block below.
                sMsg = "Please select a spectrum file"
            End If

            'Display error message and bring forward tab with error
            If sMsg <> "" Then
                MessageBox.Show(sMsg, "Spectrum File Error", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The tab page is selected before Focus so the focused box is on the page being
                ' shown.
                tabProbability.SelectedIndex = 2
                txtSpmFile.Focus()
                bDataOK = False
            End If

        End With 'mclsData

        Return bDataOK

    End Function

    ''' <summary>
    ''' Validates the membrane and bending transfer functions, but only those whose iParam flag is
    ''' 0. It stops at the first failure, and finally rejects a pair whose sum is zero.
    ''' </summary>
    Private Function CheckTransferFuncs() As Boolean

        Dim bDataOK As Boolean = True

        Dim bIsValid As Boolean

        Dim bTfMembrane As Boolean = True
        Dim bTfBending As Boolean = True

        With mclsData

            'Check for valid Membrane Transfer function
            If .iParamMembrane = 0 Then
                ' Non-numeric text always fails, while a negative value fails only if the box is
                ' enabled, so a disabled box holding -1 passes.
                bIsValid = IsNumeric(txtMembrane.Text)
                If Not bIsValid Then
                    bTfMembrane = False
                ElseIf CSng(txtMembrane.Text) < 0 And txtMembrane.Enabled = True Then
                    bTfMembrane = False
                End If
                If Not bTfMembrane Then
                    MessageBox.Show("Please enter a valid Membrane Transfer Function", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtMembrane.Focus()
                    bDataOK = False
                End If
            End If

            'Check for valid Bending Transfer function
            If .iParamBending = 0 And bDataOK = True Then
                bIsValid = IsNumeric(txtBending.Text)
                If Not bIsValid Then
                    bTfBending = False
                ElseIf CSng(txtBending.Text) < 0 And txtBending.Enabled = True Then
                    bTfBending = False
                End If
                If Not bTfBending Then
                    MessageBox.Show("Please enter a valid Bending Transfer Function", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtBending.Focus()
                    bDataOK = False
                End If
            End If

            'Membrane & Bending Funcs cannot both be ZERO
            If .iParamMembrane = 0 And .iParamBending = 0 And bDataOK = True Then
                ' Both texts are known to be numeric here, because bDataOK is still True only if
                ' both checks above passed. For example, 0 and 0 is rejected, while 0 and 1.5 is
                ' accepted.
                If CSng(txtMembrane.Text) + CSng(txtBending.Text) = 0 Then
                    MessageBox.Show("Please enter a valid Transfer Function! Their Sum can not be ZERO!", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtMembrane.Focus()
                    bDataOK = False
                End If
            End If

        End With

        Return bDataOK

    End Function

    ''' <summary>
    ''' Applies the transfer-function rule to the four fracture stresses in a fixed order: primary
    ''' membrane, primary bending, secondary membrane, secondary bending. Each is checked only when
    ''' its iParam flag is 0 and no earlier stress has failed.
    ''' </summary>
    Private Function CheckFracStress() As Boolean

        Dim bDataOK As Boolean = True

        Dim bIsValid As Boolean

        Dim bStrPriMem As Boolean = True
        Dim bStrPriBend As Boolean = True
        Dim bStrSecMem As Boolean = True
        Dim bStrSecBend As Boolean = True

        With mclsData

            'Check for valid Primary Membrane Fracture Stress
            If .iParamPriMem = 0 Then

                ' Same rule as the transfer functions: it must be numeric, and it may be negative
                ' only when the box is disabled.
                bIsValid = IsNumeric(txtPriMem.Text)
                If Not bIsValid Then
                    bStrPriMem = False
                ElseIf CSng(txtPriMem.Text) < 0 And txtPriMem.Enabled = True Then
                    bStrPriMem = False
                End If

                If Not bStrPriMem Then
                    MessageBox.Show("Please enter a valid Primary Membrane Stress", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtPriMem.Focus()
                    bDataOK = False
                End If

            End If

            'Check for valid Primary Bending Fracture Stress
            If .iParamPriBend = 0 And bDataOK = True Then

                bIsValid = IsNumeric(txtPriBend.Text)
                If Not bIsValid Then
                    bStrPriBend = False
                ElseIf CSng(txtPriBend.Text) < 0 And txtPriBend.Enabled = True Then
                    bStrPriBend = False
                End If

                If Not bStrPriBend Then
                    MessageBox.Show("Please enter a valid Primary Bending Stress", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtPriBend.Focus()
                    bDataOK = False
                End If

            End If

            'Check for valid Secondary Membrane Fracture Stress
            If .iParamSecMem = 0 And bDataOK = True Then

                bIsValid = IsNumeric(txtSecMem.Text)
                If Not bIsValid Then
                    bStrSecMem = False
                ElseIf CSng(txtSecMem.Text) < 0 And txtSecMem.Enabled = True Then
                    bStrSecMem = False
                End If

                If Not bStrSecMem Then
                    MessageBox.Show("Please enter a valid Secondary Membrane Stress", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtSecMem.Focus()
                    bDataOK = False
                End If

            End If

            'Check for valid Secondary Bending Fracture Stress
            If .iParamSecBend = 0 And bDataOK = True Then

                bIsValid = IsNumeric(txtSecBend.Text)
                If Not bIsValid Then
                    bStrSecBend = False
                ElseIf CSng(txtSecBend.Text) < 0 And txtSecBend.Enabled = True Then
                    bStrSecBend = False
                End If

                If Not bStrSecBend Then
                    MessageBox.Show("Please enter a valid Secondary Bending Stress", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 2
                    txtSecBend.Focus()
                    bDataOK = False
                End If

            End If

        End With

        Return bDataOK

    End Function

    ''' <summary>
    ''' Runs the common, fatigue and fracture material checks in that order, with each later check
    ''' run only if the ones before it passed.
    ''' </summary>
    Private Function CheckMtlTab() As Boolean

        Dim bDataOK As Boolean = True

        bDataOK = CheckCommonMtl()
        If bDataOK Then bDataOK = CheckFtgMtl()
        If bDataOK Then bDataOK = CheckFracMtl()

        Return bDataOK

    End Function

    ''' <summary>
    ''' Checks the material name, the yield strength against the unit-dependent limits, and the
    ''' YS/UTS ratio.
    ''' </summary>
    Private Function CheckCommonMtl() As Boolean

        Dim bDataOK As Boolean = True

        Dim bIsValid As Boolean

        Dim bStrYS As Boolean = True
        Dim bStrUTS As Boolean = True

        Dim sngMtlLmts(,) As Double = New Double(0, 0) {}

        With mclsData

            ' GetMtlLmts fills sngMtlLmts for the current unit system. As used in this form, row 1
            ' holds lower bounds and row 2 upper bounds, with column 1 for YS, 2 for C, 3 for m, 4
            ' for CTOD and 5 for Young's modulus.
            GetMtlLmts(sngMtlLmts, .iUnits)

            'Material name CAN'T be blank
            If Trim(txtMatName.Text) = "" Then
                ' The YS check below is not gated on bDataOK, so a blank name followed by a bad YS
                ' produces two message boxes.
                MessageBox.Show("Please enter a Material Name", "Invalid Data", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                tabProbability.SelectedIndex = 3
                txtMatName.Focus()
                bDataOK = False
            End If

            'Check for valid YS
            If .iParamYS = 0 Then

                ' YS must lie within sngMtlLmts(1,1) to sngMtlLmts(2,1), with both ends inclusive.
                bIsValid = IsNumeric(txtYS.Text)
                If Not bIsValid Then
                    bStrYS = False
                ElseIf CSng(txtYS.Text) < sngMtlLmts(1, 1) Or CSng(txtYS.Text) > sngMtlLmts(2, 1) Then
                    bStrYS = False
                End If

                If Not bStrYS Then
                    MessageBox.Show("Please enter a valid Yield Strength, YS", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 3
                    txtYS.Focus()
                    bDataOK = False
                End If

            End If

            'Check for valid UTS
            If .iParamUTS = 0 And bDataOK = True Then

                ' The field holds the YS/UTS ratio, so it must be strictly between 0 and 1; for
                ' example, 0.85 passes, while 1 and 0 both fail.
                bIsValid = IsNumeric(txtUTS.Text)
                If Not bIsValid Then
                    bStrUTS = False
                ElseIf CSng(txtUTS.Text) >= 1 Or CSng(txtUTS.Text) <= 0 Then
                    bStrUTS = False
                End If

                If Not bStrUTS Then
                    MessageBox.Show("Please enter a valid Yeild Strength / Ultimate Tensile Strength - Ratio, YS/UTS", "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 3
                    txtUTS.Focus()
                    bDataOK = False
                End If

            End If

        End With

        Return bDataOK

    End Function

    ''' <summary>
    ''' Validates the fatigue crack growth coefficient C and exponent m, and only for analysis types
    ''' that include fatigue.
    ''' </summary>
    Private Function CheckFtgMtl() As Boolean

        Dim bDataOK As Boolean = True

        Dim bIsValid As Boolean

        Dim bStrC As Boolean = True
        Dim bStrm As Boolean = True

        Dim sngMtlLmts(,) As Double = New Double(0, 0) {}

        With mclsData

            'Check Fatigue Crack Growth Parameters (if required)
            GetMtlLmts(sngMtlLmts, .iUnits)
            ' And binds tighter than Or, so this reads as type 0 Or (type 2 And bDataOK). Because
            ' bDataOK is always True at this point, it reduces to type 0 or 2.
            If (mclsData.iAnalysisType = 0) Or (mclsData.iAnalysisType = 2) And bDataOK = True Then

                If .iParamMtl_c = 0 Then

                    ' C is checked against column 2 of the limits, and m below against column 3,
                    ' with both ends inclusive.
                    bIsValid = IsNumeric(txtMtl_C.Text)
                    If Not bIsValid Then
                        bStrC = False
                    ElseIf CSng(txtMtl_C.Text) < sngMtlLmts(1, 2) Or CSng(txtMtl_C.Text) > sngMtlLmts(2, 2) Then
                        bStrC = False
                    End If

                    If Not bStrC Then
                        MessageBox.Show("Please enter a valid Paris-Erdogan equation coefficient, C", "Invalid Data", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tabProbability.SelectedIndex = 3
                        txtMtl_C.Focus()
                        bDataOK = False
                    End If

                End If

                If .iParamMtl_m = 0 And bDataOK = True Then

                    bIsValid = IsNumeric(txtMtlm.Text)
                    If Not bIsValid Then
                        bStrm = False
                    ElseIf CSng(txtMtlm.Text) < sngMtlLmts(1, 3) Or CSng(txtMtlm.Text) > sngMtlLmts(2, 3) Then
                        bStrm = False
                    End If

                    If Not bStrm Then
                        MessageBox.Show("Please enter a valid exponent, m", "Invalid Data", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tabProbability.SelectedIndex = 3
                        txtMtlm.Focus()
                        bDataOK = False
                    End If

                End If
            End If 'mclsData.iAnalysisType

        End With 'mclsData

        Return bDataOK

    End Function

    ''' <summary>
    ''' Validates the fracture-mechanics properties for analysis types 1 and 2: Young's modulus,
    ''' Poisson's ratio and CTOD, plus the weld-metal set when the flaw location is 2 or 3. It stops
    ''' at the first failure.
    ''' </summary>
    Private Function CheckFracMtl() As Boolean

        Dim sMsg As String

        Dim bDataOK As Boolean = True

        Dim bIsValid As Boolean

        Dim bStrYoung As Boolean = True
        Dim bStrPoisson As Boolean = True
        Dim bStrCTOD As Boolean = True
        Dim bStrYSWM As Boolean = True
        Dim bStrUTSWM As Boolean = True
        Dim bStrCTODWM As Boolean = True

        Dim sngMtlLmts(,) As Double = New Double(0, 0) {}

        With mclsData
            'Check Fracture Mechanics Calcs
            GetMtlLmts(sngMtlLmts, .iUnits)

            ' Operator precedence works as in CheckFtgMtl, and since bDataOK is still True this
            ' means type 1 or 2.
            If (mclsData.iAnalysisType = 1) Or (mclsData.iAnalysisType = 2) And bDataOK = True Then
                'Check Young's Modulus Value
                bIsValid = IsNumeric(txtYoungMod.Text)
                ' Young's modulus and Poisson's ratio have no iParam flag, so they are always
                ' validated for these analysis types.
                If Not bIsValid Then
                    bStrYoung = False
                ElseIf CSng(txtYoungMod.Text) < sngMtlLmts(1, 5) Or CSng(txtYoungMod.Text) > sngMtlLmts(2, 5) Then
                    bStrYoung = False
                End If

                If Not bStrYoung Then
                    ' Unlike the other messages, this one quotes the active limits so the user
                    ' sees the allowed range in the current units.
                    sMsg = "Young's Modulus must be greater than " & CStr(sngMtlLmts(1, 5)) & _
                    " and less than " & CStr(sngMtlLmts(2, 5)) & _
                    "! Please reenter a value."
                    MessageBox.Show(sMsg, "Invalid Data", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabProbability.SelectedIndex = 3
                    txtYoungMod.Focus()
                    bDataOK = False
                End If

                'Check Poisson's Ratio Value
                If bDataOK = True Then
                    ' The range is open at 0 and closed at 1, so 0 fails and 1 passes.
                    bIsValid = IsNumeric(txtPoisson.Text)
                    If Not bIsValid Then
                        bStrPoisson = False
                    ElseIf CSng(txtPoisson.Text) <= 0 Or CSng(txtPoisson.Text) > 1 Then
                        bStrPoisson = False
                    End If
                    If Not bStrPoisson Then
                        MessageBox.Show("Poisson's Ratio must be greater than 0 and less than 1! Please reenter a value.", "Invalid Data", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tabProbability.SelectedIndex = 3
                        txtPoisson.Focus()
                        bDataOK = False
                    End If
                End If

                ' CTOD uses column 4 of the limits and is skipped when iParamCTOD is non-zero.
                If .iParamCTOD = 0 And bDataOK = True Then
                    'Check CTOD Value
                    bIsValid = IsNumeric(txtCTOD.Text)
                    If Not bIsValid Then
                        bStrCTOD = False
                    ElseIf CSng(txtCTOD.Text) < sngMtlLmts(1, 4) Or CSng(txtCTOD.Text) > sngMtlLmts(2, 4) Then
                        bStrCTOD = False
                    End If
                    If Not bStrCTOD Then
                        sMsg = "CTOD must be greater than " & CStr(sngMtlLmts(1, 4)) & _
                        " and less than " & CStr(sngMtlLmts(2, 4)) & _
                        "! Please reenter a value."
                        MessageBox.Show(sMsg, "Invalid Data", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tabProbability.SelectedIndex = 3
                        txtCTOD.Focus()
                        bDataOK = False
                    End If
                End If
                'Check for analysis of weld metal

                If bDataOK = True And (mclsData.iFlawLocation = 2 Or mclsData.iFlawLocation = 3) Then

                    'Material name CAN'T be blank
                    If Trim(txtMatNameWM.Text) = "" Then
                        ' A blank weld-metal name stops all the weld-metal value checks below,
                        ' because each of them requires bDataOK.
                        MessageBox.Show("Please enter a Material Name", "Invalid Data", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tabProbability.SelectedIndex = 3
                        txtMatNameWM.Focus()
                        bDataOK = False
                    End If

                    'Check for valid YSWM
                    If .iParamYSWM = 0 And bDataOK = True Then
                        ' The weld-metal values reuse the base-metal limit columns: 1 for YS and,
                        ' below, 4 for CTOD.
                        bIsValid = IsNumeric(txtYSWM.Text)
                        If Not bIsValid Then
                            bStrYSWM = False
                        ElseIf CSng(txtYSWM.Text) < sngMtlLmts(1, 1) Or CSng(txtYSWM.Text) > sngMtlLmts(2, 1) Then
                            bStrYSWM = False
                        End If
                        If Not bStrYSWM Then
                            MessageBox.Show("Please enter a valid Yield Strength, YS", "Invalid Data", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            tabProbability.SelectedIndex = 3
                            txtYSWM.Focus()
                            bDataOK = False
                        End If
                    End If

                    'Check for valid UTSWM
                    If .iParamUTSWM = 0 And bDataOK = True Then
                        ' Same rule as the base-metal YS/UTS ratio: it must be strictly between 0
                        ' and 1.
                        bIsValid = IsNumeric(txtUTSWM.Text)
                        If Not bIsValid Then
                            bStrUTSWM = False
                        ElseIf CSng(txtUTSWM.Text) >= 1 Or CSng(txtUTSWM.Text) <= 0 Then
                            bStrUTSWM = False
                        End If
                        If Not bStrUTSWM Then
                            MessageBox.Show("Please enter a valid Yeild Strength / Ultimate Tensile Strength - Ratio, YS/UTS", "Invalid Data", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            tabProbability.SelectedIndex = 3
                            txtUTSWM.Focus()
                            bDataOK = False
                        End If
                    End If

                    'Check for valid CTODWM
                    If .iParamCTODWM = 0 And bDataOK = True Then
                        ' CTOD for the weld metal is bounded by the same column 4 limits as the
                        ' base-metal CTOD.
                        bIsValid = IsNumeric(txtCTODWM.Text)
                        If Not bIsValid Then
                            bStrCTODWM = False
                        ElseIf CSng(txtCTODWM.Text) < sngMtlLmts(1, 4) Or CSng(txtCTODWM.Text) > sngMtlLmts(2, 4) Then
                            bStrCTODWM = False
                        End If
                        If Not bStrCTODWM Then
                            sMsg = "CTOD must be greater than " & CStr(sngMtlLmts(1, 4)) & _
                            " and less than " & CStr(sngMtlLmts(2, 4)) & _
                            "! Please reenter a value."
                            MessageBox.Show(sMsg, "Invalid Data", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            tabProbability.SelectedIndex = 3
                            txtCTODWM.Focus()
                            bDataOK = False
                        End If
                    End If
                End If

            End If 'mclsData.iAnalysisType

        End With 'mclsData

        Return bDataOK

    End Function

    ''' <summary>
    ''' The analysis-limits check is the only validation for this tab.
    ''' </summary>
    Private Function CheckProbTab() As Boolean

        Dim bDataOK As Boolean = True

        bDataOK = CheckAnalysisLmts()

        Return bDataOK

    End Function

    ''' <summary>
    ''' Requires the geometry limit in txtCrackSizeLmt to lie between the flaw's current relative
    ''' size and a fixed ceiling that depends on the flaw and section type, both as percentages.
    ''' </summary>
    Private Function CheckAnalysisLmts() As Boolean

        Dim sMsg As String

        Dim bIsValid As Boolean

        Dim bDataOK As Boolean = True
        Dim sngMinFlawSz As Single = 0
        Dim sngMaxFlawSz As Single = 0

        'Check Geometry Limit value is between sngMinFlawSize & sngMaxFlawSize

        With mclsData
            ' Flaw types 1 and 3 measure size as depth over thickness; all other types use length
            ' over width. For example, fDeptha 5 with fPThickness 20 gives 25.0, rounded to one
            ' decimal.
            If .iFlawType = 1 Or .iFlawType = 3 Then
                sngMinFlawSz = CSng(Math.Round(.fDeptha / .fPThickness * 100, 1))
            Else
                sngMinFlawSz = CSng(Math.Round(.fLengthc / .fPWidth * 100, 1))
            End If
            ' The ceiling is 60 for flaw type 4, 80 for section type 1 with flaw type 2, and 95
            ' otherwise.
            If .iFlawType = 4 Then
                sngMaxFlawSz = 60
            ElseIf (.iSectionType = 1) And (.iFlawType = 2) Then
                sngMaxFlawSz = 80
            Else
                sngMaxFlawSz = 95
            End If
        End With 'mclsData

        ' The message is built before the test so that the same text, with both bounds, serves for
        ' both non-numeric and out-of-range input.
        sMsg = "Please enter a GEOMETRY LIMIT value within the range: " & CStr(sngMinFlawSz) & " % (current size) to " & CStr(sngMaxFlawSz) & " % (analysis limit)."
        bIsValid = IsNumeric(txtCrackSizeLmt.Text)
        If bIsValid Then
            ' Both bounds are inclusive: with a minimum of 25.0 and a ceiling of 95, the values 25
            ' and 95 pass, while 24.9 fails.
            If CSng(txtCrackSizeLmt.Text) < sngMinFlawSz Or CSng(txtCrackSizeLmt.Text) > sngMaxFlawSz Then bDataOK = False
        End If

        If Not bIsValid Or Not bDataOK Then
            ' Unlike the other checks, this one focuses the box without changing
            ' tabProbability.SelectedIndex.
            MessageBox.Show(sMsg, "Invalid Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCrackSizeLmt.Focus()
            bDataOK = False
        End If

        Return bDataOK

    End Function

    ''' <summary>
    ''' Prompts for a .prb file name, refreshes mclsData from the form and writes it out. Any
    ''' exception is reduced to a single generic message.
    ''' </summary>
    Private Sub cmdSaveProbInputs_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles cmdSaveProbInputs.Click

        Dim sFile As String = ""

        Try

            Dim SaveFileDialog1 As New SaveFileDialog

            Dim clsFile As clsFileIOWrite

            SaveFileDialog1.OverwritePrompt = True
            SaveFileDialog1.Filter = "Probability Input File (*.prb)|*.prb"

            'Use file path (if user supplied) for initial directory
            sFile = txtFilePath.Text & "\"
            ' An empty txtFilePath gives just "\", which is 1 character long, so it becomes an
            ' empty string, and DirectoryExists then fails and the fallback branch is taken.
            If sFile.Length > 2 Then
                sFile = txtFilePath.Text & "\"
            Else
                sFile = ""
            End If

            If My.Computer.FileSystem.DirectoryExists(sFile) Then
                sFile = sFile & txtAnalysisName.Text
                SaveFileDialog1.FileName = sFile
            Else
                ' InStrRev gives the 1-based position of the last backslash, so Substring keeps
                ' the folder including that backslash. For example, "C:\runs\a.prb" gives position
                ' 8 and "C:\runs\". With no backslash the position is 0 and the folder is empty.
                Dim intLoc As Short = InStrRev(gsLastFilePath, "\")
                sFile = gsLastFilePath.Substring(0, intLoc)

                SaveFileDialog1.InitialDirectory = sFile

                sFile = sFile & txtAnalysisName.Text
                SaveFileDialog1.FileName = sFile
            End If

            ' Display the dialog box.
            ' Show replace file prompt if selected file name exists
            Dim resDlg As System.Windows.Forms.DialogResult = SaveFileDialog1.ShowDialog()

            'User clicked the Cancel button
            If resDlg = Windows.Forms.DialogResult.Cancel Then Exit Sub

            'If the user entered a file name and clicked OK, save the pre-processor data to the specified file name 
            gsLastFilePath = SaveFileDialog1.FileName

            'Get data from grid and text fields
            GetProbVars()

            ' GetProbVars runs first so the file reflects the current form contents.
            ' gsLastFilePath is already updated at this point, even if the write then fails.
            clsFile = New clsFileIOWrite
            clsFile.SaveProbInputs(gsLastFilePath, mclsData)
            clsFile = Nothing


        Catch ex As Exception
            ' The exception detail is discarded, so cancel-free failures in the dialog setup, in
            ' GetProbVars or in the write all show this same message.
            MessageBox.Show("Error in file save.", "Error in File Save", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the partial-penetration checkbox into mclsData.bPartialPenetrationWeld and enables
    ''' or disables the tw input with its label and units, so the flag and the controls always
    ''' change together.
    ''' </summary>
    Private Sub chkPartPenetrate_CheckedChanged(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles chkPartPenetrate.CheckedChanged

        If chkPartPenetrate.Checked Then
            'Enable User input field for tw Partial Penetration
            mclsData.bPartialPenetrationWeld = True
            lblTWPartial.Enabled = True
            txtTWPartial.Enabled = True
            lblTWPartialUnits.Enabled = True
        Else
            'Disable User input field for tw Partial Penetration
            lblTWPartial.Enabled = False
            txtTWPartial.Enabled = False
            lblTWPartialUnits.Enabled = False
            mclsData.bPartialPenetrationWeld = False
        End If

    End Sub

    ''' <summary>
    ''' Loads a .prb file into mclsData and then refreshes the name and path boxes and the four tabs
    ''' from it. gsLastFilePath is updated only after the whole refresh succeeds.
    ''' </summary>
    Private Sub cmdReadProbInputs_Click(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles cmdReadProbInputs.Click

        Dim OpenFileDialog1 As New OpenFileDialog

        Dim sFileName As String
        Dim sFile As String = ""

        Try

            'Set File Dialog Properties
            OpenFileDialog1.Filter = "Probability Input File (*.prb)|*.prb"
            ' With CheckFileExists set, the dialog itself refuses a name that does not exist, so
            ' ReadProbInputs receives an existing path.
            OpenFileDialog1.CheckFileExists = True

            'Use file path (if user supplied) for initial directory
            sFile = txtFilePath.Text & "\"
            If sFile.Length > 2 Then
                sFile = txtFilePath.Text & "\"
            Else
                sFile = ""
            End If

            If My.Computer.FileSystem.DirectoryExists(sFile) Then
                sFile = sFile & txtAnalysisName.Text
                OpenFileDialog1.FileName = sFile
            Else
                ' Same folder fallback as in the save handler, keeping the trailing backslash.
                Dim intLoc As Short = InStrRev(gsLastFilePath, "\")
                sFile = gsLastFilePath.Substring(0, intLoc)

                OpenFileDialog1.InitialDirectory = sFile

                sFile = sFile & txtAnalysisName.Text
                OpenFileDialog1.FileName = sFile
            End If

            ' Display the dialog box.
            Dim resDlg As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog()

            'User clicked the Cancel button
            If resDlg = Windows.Forms.DialogResult.Cancel Then Exit Sub

            'Get file name from file dialog
            sFileName = OpenFileDialog1.FileName

            'Read probability inputs from selected file
            Dim clsFile As New clsFileIORead

            ' mclsData is passed in, and the text boxes and tabs below are filled from it after
            ' the read.
            clsFile.ReadProbInputs(sFileName, mclsData)
            clsFile.Dispose()
            clsFile = Nothing

            ' These two boxes are set directly because the tab update calls that follow handle
            ' only the four tabs.
            txtAnalysisName.Text = mclsData.sAnalysisName
            txtFilePath.Text = mclsData.sFileOutPath

            UpdateGeoTab()
            UpdateLoadTab()
            UpdateMtlPropTab()
            UpdateTolTab()

            ' Recorded last so that a read or refresh failure leaves the previous folder as the
            ' fallback.
            gsLastFilePath = OpenFileDialog1.FileName

        Catch ex As Exception
            MessageBox.Show("Error in file read.", "Error in File Read", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick the output folder, starting from txtFilePath when it names an existing
    ''' folder and otherwise from the folder of gsLastFilePath.
    ''' </summary>
    Private Sub cmdBrowseProbFiles_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles cmdBrowseProbFiles.Click

        Dim fileFolder As New FolderBrowserDialog
        Dim resDlg As DialogResult

        Try

            'If filefolder control does not contain a file path
            'use the last file path contained in gsLastFilePath
            If String.IsNullOrEmpty(txtFilePath.Text) Or _
                            Not My.Computer.FileSystem.DirectoryExists(txtFilePath.Text) Then
                ' The - 1 drops the trailing backslash, so "C:\runs\a.prb" gives "C:\runs". With
                ' no backslash the length is -1, and Substring throws, which the Catch reports as
                ' a browse error.
                fileFolder.SelectedPath = _
                    gsLastFilePath.Substring(0, InStrRev(gsLastFilePath, "\") - 1)
            Else
                fileFolder.SelectedPath = txtFilePath.Text
            End If

            fileFolder.ShowNewFolderButton = True
            fileFolder.Description = "Use the tree below to select a folder:"

            resDlg = fileFolder.ShowDialog()

            If resDlg = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' Only txtFilePath is updated here; mclsData.sFileOutPath picks the value up in
            ' txtFilePath_Leave or when the form is saved.
            txtFilePath.Text = fileFolder.SelectedPath

        Catch ex As Exception
            MessageBox.Show("Error Browsing to Folder.", "Browse Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the analysis name into mclsData when focus leaves the box, so later saves use the
    ''' edited name.
    ''' </summary>
    Private Sub txtAnalysisName_Leave(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles txtAnalysisName.Leave

        mclsData.sAnalysisName = txtAnalysisName.Text

    End Sub

    ''' <summary>
    ''' Copies the output path into mclsData when focus leaves the box.
    ''' </summary>
    Private Sub txtFilePath_Leave(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles txtFilePath.Leave

        mclsData.sFileOutPath = txtFilePath.Text

    End Sub

    ''' <summary>
    ''' Only sets the shared gbStop flag; nothing in this file reads it or clears it.
    ''' </summary>
    Private Sub cmdStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        gbStop = True
    End Sub
End Class
