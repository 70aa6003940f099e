Option Strict Off
Option Explicit On
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True: a change of units resets the rainflow tab. False while a file is being loaded.
    ''' </summary>
    Public Property ResetRainTab() As Boolean
        Get
            Return mbResetRainTab
        End Get
        Set(ByVal value As Boolean)
            mbResetRainTab = value
        End Set
    End Property

    ''' <summary>
    ''' The last valid load type index, restored by cboTypeLoad_Leave.
    ''' </summary>
    Public Property iRainLstIdx() As Short
        Get
            Return miRainLstIdx
        End Get
        Set(ByVal value As Short)
            miRainLstIdx = value
        End Set
    End Property

    Public Sub SetRainTabUnits()
        gclsRainTab.SetRainTabUnits(gclsRainTab.sRainUnits)
    End Sub

    ''' <summary>
    ''' Full edition, version 5.14: the title carries the dotted version that every output file
    ''' writes as its first line and that GetVersion parses.
    ''' </summary>
    Private Sub SetVersion()
        giVersion = FULL_GALNETRA
        Me.Text = "FlawCheck 5.14"
    End Sub

    Private Sub ChkResolution()
        With Screen.PrimaryScreen.Bounds
            If .Width < 1024 Or .Height < 768 Then
                MsgBox("FlawCheck needs a screen resolution of at least 1024 x 768.", MsgBoxStyle.Exclamation, "Screen Resolution")
            End If
        End With
    End Sub

    ''' <summary>
    ''' The file dialogs take gsLastFilePath less its last 4 characters (the extension) as the
    ''' default name.
    ''' </summary>
    Private Sub ResetPaths()
        gsLastFilePath = System.IO.Path.Combine(CurDir(), "FlawCheck.txt")
    End Sub

    Private Sub ResetStresses()
        gclsFtgTab.ResetFtgStresses()
    End Sub

    ''' <summary>
    ''' Keeps the report as it is now in a temp file for Undo. Entries after the current one are
    ''' dropped; entry 1 is the report at start-up.
    ''' </summary>
    Public Sub Backup()
        Dim sFile As String = ""
        gclsReportTab.GetTempFile(sFile)
        rtfSumReport.SaveFile(sFile, RichTextBoxStreamType.RichText)
        miUndoPosition = miUndoPosition + 1
        miUndoCount = miUndoPosition
        ReDim Preserve msUndobuffer(miUndoPosition)
        ReDim Preserve mlUndobufferCur(miUndoPosition)
        msUndobuffer(miUndoPosition) = sFile
        mlUndobufferCur(miUndoPosition) = rtfSumReport.SelectionStart
    End Sub

    ''' <summary>
    ''' Deletes the undo files and empties the undo list.
    ''' </summary>
    Public Sub ClearUndo()
        If msUndobuffer IsNot Nothing Then
            For Each sFile As String In msUndobuffer
                If sFile <> "" AndAlso System.IO.File.Exists(sFile) Then System.IO.File.Delete(sFile)
            Next
        End If
        msUndobuffer = Nothing
        mlUndobufferCur = Nothing
        miUndoCount = 0
        miUndoPosition = 0
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLogo.Click, cmdABSInfo.Click
        MsgBox(Me.Text, MsgBoxStyle.Information, "About FlawCheck")
    End Sub

    ''' <summary>
    ''' The unit factors are shared by all tabs, so the tab now shown sets them from its own units.
    ''' </summary>
    Private Sub tabFlawCheck_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabFlawCheck.SelectedIndexChanged
        Select Case tabFlawCheck.SelectedIndex
            Case 0 : SetUnitConversionsVars(gclsRainTab.iLoadUnits)
            Case 1 : SetUnitConversionsVars(gclsFtgTab.iFTGUnits)
            Case 2 : SetUnitConversionsVars(gclsFracTab.iFRACUnits)
        End Select
    End Sub

End Class
