''' <summary>Online Feedback, its lists, the search and the send.</summary>
<Collection("Forms")>
Public Class OnlineFeedbackTests
    ''' <summary>
    ''' Each file in this folder is read as one mail. MailTo needs exactly one of them to contain
    ''' the student's name, which is why the send tests build names with NewId.
    ''' </summary>
    Private Const MailBox = "/var/tmp/feedback/mail/new"

    ''' <summary>A student of a new batch at a new centre, with a template; gives centre, batch, Eno.</summary>
    Private Function Student(ByVal name As String, Optional ByVal mail As String = "cand@example.org") As String()
        ' The centre, batch, enrolment and student ids each get their own NewId call. The searches
        ' below expect only this student's rows, which holds only while these codes are not shared
        ' with rows from other tests.
        Dim cc = NewId("C"), bc = NewId("B"), eno = NewId("E"), sid = NewId("S")
        ' This runs on every call, so TemplateQ can hold several 'FBTemplate' rows. The tests only
        ' check that the name is listed, or type it into the box.
        Db.Exec("insert into TemplateQ(TempName) values ('FBTemplate')")
        Db.Exec("insert into BatchDetails(CentCode, BatchCode) values (@p0, @p1)", cc, bc)
        ' A null EndDate is the open state. The Scan Images batch list shows that a row with an
        ' EndDate is left out.
        Db.Exec("insert into BatchAssociation(cstudy, BatchCode, Eno, EndDate) values (@p0, @p1, @p2, null)", cc, bc, eno)
        Db.Exec("insert into enrollments(enrollmentno, sid) values (@p0, @p1)", eno, sid)
        ' Only the name and the candidate mail vary. "no address" is passed by
        ' SendCountsOnlyTheMailsThatWentOut to make the mail fail.
        Db.Exec("insert into studentid(studid, CandidateName, candidatemailid, fathermail, candidatemobile) values (@p0, @p1, @p2, 'father@example.org', '9800000000')", sid, name, mail)
        ' The callers index the result by this order: s(0) is the centre, s(1) the batch and s(2)
        ' the enrolment number.
        Return {cc, bc, eno}
    End Function

    ''' <summary>Logs in for the centre, opens the screen and searches for the batch.</summary>
    Private Function Search(ByVal cc As String, ByVal sendTo As String, ByVal batch As String) As OnlineFeedback
        ' The login is limited to this one centre before the screen is opened from the main form.
        Login(cc).cmdOnlineFeedback.PerformClick()
        Dim form = Program.OnlineFeedback
        form.txtCC.SelectedItem = cc
        ' The mode decides what Submit lists. "FULL BATCH/BATCHES" lists batch codes that start
        ' with the text in txtBC, and "SET OF STUDENTS" lists the enrolment numbers of that exact
        ' batch, as SubmitListsTheBatchesOrTheStudents checks.
        form.cmbTo.Text = sendTo
        form.txtBC.Text = batch
        form.cmdSubmit.PerformClick()
        Return form
    End Function

    ''' <summary>The mail that names the student, with its quoted-printable soft breaks undone.</summary>
    Private Function MailTo(ByVal name As String) As String
        ' In quoted-printable, a line ending in "=" is a soft break and "=3D" stands for "=". The
        ' CRLF form is removed before the bare LF form, so no stray CR is left behind, and "=3D"
        ' is decoded last, so a decoded "=" at a line end is not taken for a break. Single throws
        ' if no mail, or more than one, names the student.
        Return Directory.GetFiles(MailBox).Select(Function(f) File.ReadAllText(f).Replace("=" & vbCrLf, "").Replace("=" & vbLf, "").Replace("=3D", "=")).Single(Function(m) m.Contains(name))
    End Function

    <Fact>
    Public Sub LoadListsTemplatesAndEveryCentreForStar()
        Ui.Run(Sub()
                   Dim cc = NewId("C")
                   ' The code is stored with two trailing spaces, yet the list is expected to hold
                   ' the bare code. Logging in as "*" must list this new centre among all of them.
                   Db.Exec("insert into studycentres(studycentrecode) values (@p0)", cc & "  ")
                   Db.Exec("insert into TemplateQ(TempName) values ('FBTemplate')")
                   Login("*").cmdOnlineFeedback.PerformClick()
                   Dim form = Program.OnlineFeedback
                   Assert.Contains("FBTemplate", Texts(form.cmbTemp.Items))
                   Assert.Contains(cc, Texts(form.txtCC.Items))
               End Sub)
    End Sub

    <Fact>
    Public Sub SubmitListsTheBatchesOrTheStudents()
        Ui.Run(Sub()
                   Dim s = Student("Ravi")
                   ' The first three characters of the batch code make a prefix search. Because
                   ' the centre is new, the only match expected is this batch.
                   Dim form = Search(s(0), "FULL BATCH/BATCHES", s(1).Substring(0, 3))
                   Assert.Equal({s(1)}, Texts(form.chkLst1.Items))
                   ' The same screen is switched to student mode with the full batch code, and
                   ' then lists the one enrolment number.
                   form.cmbTo.Text = "SET OF STUDENTS"
                   form.txtBC.Text = s(1)
                   form.cmdSubmit.PerformClick()
                   Assert.Equal({s(2)}, Texts(form.chkLst1.Items))
               End Sub)
    End Sub

    <Fact>
    Public Sub SubmitAsksForEveryBoxAndSaysWhenNothingIsFound()
        Ui.Run(Sub()
                   ' The first Submit has an empty batch box, which gives the check message. The
                   ' second names a batch that does not exist, which gives the no-data message.
                   ' Both are expected in this order.
                   Dim form = Search("C1", "FULL BATCH/BATCHES", "")
                   form.txtBC.Text = "NOSUCHBATCH"
                   form.cmdSubmit.PerformClick()
                   Assert.Equal({"Please check your Centre Code/To/BatchCode.", "Sorry, No data is available"}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub SendToAFullBatchMailsTheLinkAndRecordsIt()
        Ui.Run(Sub()
                   Dim name = NewId("Asha")
                   Dim s = Student(name)
                   Dim form = Search(s(0), "FULL BATCH/BATCHES", s(1).Substring(0, 3))
                   ' The list holds only this student's batch, so index 0 is that batch.
                   form.chkLst1.SetItemChecked(0, True)
                   form.cmbTemp.Text = "FBTemplate"
                   form.txtPh.Text = "3"
                   form.txtFID.Text = "F1"
                   ' With chkC the expected totals include one SMS. With chkF (the next test) they
                   ' include none.
                   form.chkC.Checked = True
                   form.cmdSend.PerformClick()
                   Assert.Equal({"Mail has been sent.", "1 mail(s) AND 1 SMS(s) have successfully been sent."}, Messages)
                   ' One FbValidat row is expected for each student reached, with AlreadySubmit
                   ' set to "No".
                   Assert.Equal({New Object() {s(1), "3", "F1", s(0), "No"}}, Db.Rows("select BatchCode, Phase, F1, CentCode, AlreadySubmit from FbValidat where ENo=@p0", s(2)))
                   ' In full-batch mode the Circular row is keyed by the batch code, and the
                   ' template name is stored in filepath.
                   Assert.Equal({New Object() {s(0), "FeedBackTemplate", "FBTemplate", "3", "F1"}}, Db.Rows("select CentCode, Circular, filepath, Phase, FID from Circular where BatchCode=@p0", s(1)))
                   ' The pass code is made by the form, so it is read back to build the expected
                   ' link.
                   Dim passCode = Db.Rows("select PassCode from FbValidat where ENo=@p0", s(2)).Single()(0)
                   Dim mail = MailTo(name)
                   Assert.Contains("To: cand@example.org", mail)
                   ' Every query value is passed through form.Encrypt and then URL-encoded. The
                   ' trailing quote means the link must end right after the Type value.
                   Assert.Contains("http://www.institute.example/OnlineFeedBack/FBTemplate.aspx?Ph=" & HttpUtility.UrlEncode(form.Encrypt("3")) & "&FID=" & HttpUtility.UrlEncode(form.Encrypt("F1")) & "&BC=" & HttpUtility.UrlEncode(form.Encrypt(s(1))) & "&ENo=" & HttpUtility.UrlEncode(form.Encrypt(s(2))) &
                                   "&PC=" & HttpUtility.UrlEncode(form.Encrypt(passCode)) & "&Type=" & HttpUtility.UrlEncode(form.Encrypt("Circular")) & "'", mail)
               End Sub)
    End Sub

    <Fact>
    Public Sub SendToStudentsMailsTheirPassCodes()
        Ui.Run(Sub()
                   Dim name = NewId("Meera")
                   Dim s = Student(name)
                   Dim form = Search(s(0), "SET OF STUDENTS", s(1))
                   form.chkLst1.SetItemChecked(0, True)
                   form.cmbTemp.Text = "FBTemplate"
                   form.txtPh.Text = "1"
                   form.txtFID.Text = "F2"
                   form.chkF.Checked = True
                   form.cmdSend.PerformClick()
                   Assert.Equal({"Mail has been sent.", "1 mail(s) AND 0 SMS(s) have successfully been sent."}, Messages)
                   Dim passCode = Db.Rows("select PassCode from FbValidat where ENo=@p0", s(2)).Single()(0)
                   ' In student mode the BatchCode column holds the enrolment number, Circular is
                   ' "FeedBackTemplateEno", and the pass code is stored too.
                   Assert.Equal({New Object() {s(0), "FeedBackTemplateEno", CStr(passCode)}}, Db.Rows("select CentCode, Circular, PassCode from Circular where BatchCode=@p0", s(2)))
                   Assert.Contains("&PC=" & HttpUtility.UrlEncode(form.Encrypt(passCode)), MailTo(name))
               End Sub)
    End Sub

    <Fact>
    Public Sub SendCountsOnlyTheMailsThatWentOut()
        Ui.Run(Sub()
                   ' An address that cannot be used makes the mail fail while the SMS still
                   ' counts. This gives 0 mails and 1 SMS after the failure message.
                   Dim s = Student(NewId("Dev"), "no address")
                   Dim form = Search(s(0), "SET OF STUDENTS", s(1))
                   form.chkLst1.SetItemChecked(0, True)
                   form.cmbTemp.Text = "FBTemplate"
                   form.txtPh.Text = "1"
                   form.txtFID.Text = "F2"
                   form.chkC.Checked = True
                   form.cmdSend.PerformClick()
                   Assert.StartsWith("Mail to no address could not be sent: ", Messages(0))
                   Assert.Equal({"0 mail(s) AND 1 SMS(s) have successfully been sent."}, Messages.Skip(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub SendAsksForARecipientTheTemplateAndThePhase()
        Ui.Run(Sub()
                   Dim s = Student(NewId("Kiran"))
                   Dim form = Search(s(0), "FULL BATCH/BATCHES", s(1))
                   form.chkLst1.SetItemChecked(0, True)
                   ' The three clicks have, in turn, no template, no phase or faculty, and no
                   ' recipient box. The three messages show the checks run in that order, and
                   ' Circular stays empty because each click stops before writing.
                   form.cmdSend.PerformClick()
                   form.cmbTemp.Text = "FBTemplate"
                   form.cmdSend.PerformClick()
                   form.txtPh.Text = "1"
                   form.txtFID.Text = "F1"
                   form.cmdSend.PerformClick()
                   Assert.Equal({"Please select a template.", "Please check Template/Phase/FacultyID.", "Please select atleast any one (Candidate/Father/Mother)"}, Messages)
                   Assert.Empty(Db.Rows("select 1 from Circular where BatchCode=@p0", s(1)))
               End Sub)
    End Sub
End Class
