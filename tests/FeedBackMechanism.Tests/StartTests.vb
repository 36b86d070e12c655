''' <summary>The login, the main form and the centre check.</summary>
<Collection("Forms")>
Public Class StartTests

    <Fact>
    Public Sub RightPairOpensTheMainFormWithTheUsersCodes()
        Ui.Run(Sub()
                   ' The codes are kept as typed, space included, in the main form's txtCC.
                   Dim main = Login("C1, C2")
                   Assert.True(main.Visible)
                   Assert.Equal("C1, C2", main.txtCC.Text)
                   Assert.False(Program.LoginForm1.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Ui.Run(Sub()
                   ' The user is made for C1 but given the wrong password. The login form must
                   ' stay visible and the main form hidden.
                   Dim user = NewUser("C1")
                   Dim loginForm = Program.LoginForm1
                   loginForm.Show()
                   loginForm.UsernameTextBox.Text = user
                   loginForm.PasswordTextBox.Text = "wrong"
                   loginForm.OK.PerformClick()
                   Assert.Equal({"Invalid user name or password."}, Messages)
                   Assert.True(loginForm.Visible)
                   Assert.False(Program.Mainfrm.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub EachButtonOpensItsScreenAndClosingTheMainFormEndsTheProgram()
        Ui.Run(Sub()
                   Dim main = Login("C1")
                   Dim loginForm = Program.LoginForm1
                   main.cmdOnlineFeedback.PerformClick()
                   main.cmdScanImages.PerformClick()
                   main.cmdCommentRep.PerformClick()
                   main.cmdFacModDueImport.PerformClick()
                   main.cmdAppraisalReportRevised.PerformClick()
                   main.cmdAppraisalRep.PerformClick()
                   main.cmdAppraisalSheet.PerformClick()
                   Dim screens As Form() = {Program.OnlineFeedback, Program.ScanImages, Program.CommentRep, Program.FacModDueImport,
                                            Program.AppraisalReportRevised, Program.AppraisalRep, Program.AppraisalSheet}
                   ' The form name is passed as the assertion message, so a failure names the
                   ' screen.
                   Assert.All(screens, Sub(f) Assert.True(f.Visible, f.Name))
                   main.Close()
                   ' Closing the main form is expected to dispose the login form as well.
                   Assert.True(loginForm.IsDisposed)
               End Sub)
    End Sub

    ''' <summary>The logins and the link key are App.config's: the built program holds none of them.</summary>
    <Fact>
    Public Sub TheProgramHoldsNoLoginOrLinkKey()
        Dim latin1 = Text.Encoding.GetEncoding(28591)
        ' Latin-1 maps each byte to one character, so the whole assembly can be searched as a
        ' string.
        Dim program = latin1.GetString(File.ReadAllBytes(GetType(Mainfrm).Assembly.Location))
        For Each secret In {"reportuser", "appuser", "<password>", "<db-password>", "<ftp-password>", "SMTP_PASSWORD", "yourPassPhrase"}
            ' String literals sit in the assembly as UTF-16. Each name is encoded that way and
            ' read back through Latin-1 so that it matches the bytes as stored.
            Assert.DoesNotContain(latin1.GetString(Text.Encoding.Unicode.GetBytes(secret)), program)
        Next
    End Sub

    ''' <summary>CentreChecking, as the screens run it before they act (here Appraisal Sheet).</summary>
    <Theory>
    <InlineData("C1, C2", " C2 ", True)>
    <InlineData("*", "C9", True)>
    <InlineData("C1, C2", "C9", False)>
    Public Sub ReportsAreBuiltOnlyForTheUsersCentres(ByVal codes As String, ByVal centre As String, ByVal built As Boolean)
        Ui.Run(Sub()
                   Login(codes).cmdAppraisalSheet.PerformClick()
                   Dim sheet = Program.AppraisalSheet
                   ' For " C2 " the check must see past the spaces and build the report. The
                   ' expected filter, however, holds "' C2 '" as typed. "*" allows any centre, and
                   ' C9 outside "C1, C2" builds nothing.
                   sheet.cmbCC.Text = centre
                   sheet.cmdReport.PerformClick()
                   Assert.Equal(built, sheet.CRViewer1.Text.Contains("{TimeTable.CentCode}= '" & centre & "'"))
                   ' A refused centre builds nothing and shows no message either.
                   Assert.Empty(Messages)
               End Sub)
    End Sub
End Class
