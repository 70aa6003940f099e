''' <summary>
''' Lets the user edit five title-page strings held on the shared gclsReportTab object. Load copies
''' those strings into the text boxes, and OK copies the box text back and calls
''' CMDInsertTPage_Click. OK then blanks the strings before closing. Cancel only closes the form,
''' and each text box passes itself to HighlightTxtVal when it gains focus.
''' </summary>
Public Class frmTitlePage

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Nothing is written to gclsReportTab here, so its fields keep the values they held before
        ' the form opened.
        Me.Close()
    End Sub

    Private Sub CmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHelp.Click
        System.Windows.Forms.Help.ShowHelp(Me, "FlawCheck.chm", HelpNavigator.Topic, "html\title_page.htm")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        With gclsReportTab
            .sAnalysisTitle = Me.txtAnalysisTitle.Text
            .sNProj = Me.txtProjectNo.Text
            .sCompleteBy = Me.txtCompleteBy.Text
            .sCompDt = Me.txtCompleteDate.Text
            .sCompInfo = Me.txtCompanyInfo.Text

            ' The fields hold the typed values only while this call runs, because they are filled
            ' just before it and blanked just after it.
            Call gclsReportTab.CMDInsertTPage_Click()

            ' Because these are cleared after a successful OK, reopening the form shows empty
            ' boxes.
            .sAnalysisTitle = ""
            .sNProj = ""
            .sCompleteBy = ""
            .sCompDt = ""
            .sCompInfo = ""
        End With
        Me.Close()

    End Sub

    Private Sub frmTitlePage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With gclsReportTab
            Me.txtAnalysisTitle.Text = .sAnalysisTitle
            Me.txtProjectNo.Text = .sNProj
            Me.txtCompleteBy.Text = .sCompleteBy
            Me.txtCompanyInfo.Text = .sCompInfo
            Me.txtCompleteDate.Text = .sCompDt
        End With
    End Sub

    ''' <summary>
    ''' The five Enter handlers differ only in which text box they pass to HighlightTxtVal.
    ''' </summary>
    Private Sub txtAnalysisTitle_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAnalysisTitle.Enter
        HighlightTxtVal(Me.txtAnalysisTitle)
    End Sub



    Private Sub txtCompanyInfo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCompanyInfo.Enter
        HighlightTxtVal(Me.txtCompanyInfo)
    End Sub


    Private Sub txtCompleteBy_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCompleteBy.Enter
        HighlightTxtVal(Me.txtCompleteBy)
    End Sub


    Private Sub txtCompleteDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCompleteDate.Enter
        HighlightTxtVal(Me.txtCompleteDate)
    End Sub


    Private Sub txtProjectNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProjectNo.Enter
        HighlightTxtVal(Me.txtProjectNo)
    End Sub


End Class
