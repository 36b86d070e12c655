''' <summary>
''' The main form: the user's centre codes in txtCC (a comma-separated list, or "*" for every
''' centre) and a button for each screen. Closing it ends the program.
''' </summary>
Public Class Mainfrm

    Private Sub cmdOnlineFeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOnlineFeedback.Click
        OnlineFeedback.Show()
    End Sub

    Private Sub cmdScanImages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScanImages.Click
        ScanImages.Show()
    End Sub

    Private Sub cmdCommentRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCommentRep.Click
        CommentRep.Show()
    End Sub

    Private Sub cmdFacModDueImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFacModDueImport.Click
        FacModDueImport.Show()
    End Sub

    Private Sub cmdAppraisalReportRevised_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppraisalReportRevised.Click
        AppraisalReportRevised.Show()
    End Sub

    Private Sub cmdAppraisalRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppraisalRep.Click
        AppraisalRep.Show()
    End Sub

    Private Sub cmdAppraisalSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppraisalSheet.Click
        AppraisalSheet.Show()
    End Sub

    ''' <summary>
    ''' The hidden login is the application's main form, so closing it ends the program.
    ''' </summary>
    Private Sub Mainfrm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        LoginForm1.Close()
    End Sub

End Class
