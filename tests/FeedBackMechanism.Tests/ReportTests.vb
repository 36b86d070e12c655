''' <summary>The five report screens, through the Crystal Reports stand-in.</summary>
<Collection("Forms")>
Public Class ReportTests
    ''' <summary>
    ''' These bounds show up in the report formulas as date(2026,01,01) and #2026-01-01#, depending
    ''' on the report.
    ''' </summary>
    Private ReadOnly first As New Date(2026, 1, 1)
    Private ReadOnly last As New Date(2026, 12, 31)

    <Fact>
    Public Sub CommentReportExportsTheFilteredReportAndHomeGoesBack()
        Ui.Run(Sub()
                   Dim cc = NewId("C"), fid = NewId("F"), bc = NewId("B")
                   ' The comment entry has phase 1 and the saved feedback phase 2. Since the phase
                   ' list is expected to be {"1","2"}, both tables feed it.
                   Db.Exec("insert into FBCOMMENTENTRY(CentCode, FID, BatchCode, Phase) values (@p0, @p1, @p2, '1')", cc, fid, bc)
                   Db.Exec("insert into FeedBackSave(CentCode, FID, BatchCode, Phase, FBDate) values (@p0, @p1, @p2, '2', '2026-03-01')", cc, fid, bc)
                   Dim main = Login(cc)
                   main.cmdCommentRep.PerformClick()
                   Dim rep = Program.CommentRep
                   ' Typing the centre fills the faculty list. Only this faculty is expected
                   ' because the centre is new.
                   rep.cmbCC.Text = cc
                   Assert.Equal({fid}, Texts(rep.cmbFID.Items))
                   rep.cmbFID.Text = fid
                   rep.cmbBC.SelectedItem = bc
                   Assert.Equal({"1", "2"}, Texts(rep.cmbPh.Items))
                   rep.cmbPh.SelectedItem = "2"
                   ' The export is expected at the temp folder under "<faculty>_<batch>.pdf".
                   Dim pdf = Path.Combine(Path.GetTempPath(), fid & "_" & bc & ".pdf")
                   ' Mono cannot open the exported file by its path: that last step fails here.
                   Record.Exception(AddressOf rep.cmdSubmit.PerformClick)
                   Assert.Equal(2, rep.ProgressBar1.Maximum)
                   Dim exported = File.ReadAllText(pdf)
                   Assert.StartsWith("Report: CrystalReport4", exported)
                   ' The same four filters go to the main report over FBCOMMENTENTRY and to the
                   ' CommentSub subreport over FeedBackSave. The exact spacing, with a space after
                   ' "=" only for FID, is part of the match.
                   Assert.Contains("Record selection: {FBCOMMENTENTRY.FID}= '" & fid & "' and {FBCOMMENTENTRY.BatchCode}='" & bc & "' and {FBCOMMENTENTRY.Phase}='2' and {FBCOMMENTENTRY.CentCode}='" & cc & "'", exported)
                   Assert.Contains("Subreport CommentSub: {FeedBackSave.FID}= '" & fid & "' and {FeedBackSave.BatchCode}='" & bc & "' and {FeedBackSave.Phase}='2' and {FeedBackSave.CentCode}='" & cc & "'", exported)
                   ' The main form is hidden first, so that finding it visible afterwards shows
                   ' that Home brought it back.
                   main.Hide()
                   rep.cmdHome.PerformClick()
                   Assert.False(rep.Visible)
                   Assert.True(main.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub CommentReportNamesTheFirstEmptyBox()
        Ui.Run(Sub()
                   Login("C1").cmdCommentRep.PerformClick()
                   Dim rep = Program.CommentRep
                   ' The first click has no centre and the second has a centre but no faculty. One
                   ' message for each shows that only the first empty box is named.
                   rep.cmdSubmit.PerformClick()
                   rep.cmbCC.Text = "C1"
                   rep.cmdSubmit.PerformClick()
                   Assert.Equal({"Please select a centre code.", "Please select a FacultyID."}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ConsolidatedFeedbackFiltersReport15ByDatesPairsOrEveryListedFacultyAndLimits()
        Ui.Run(Sub()
                   Dim cc = NewId("C"), fid = NewId("F")
                   ' The fbcrp row ties the faculty to the centre. Proceed lists it as
                   ' "<faculty>-<centre>".
                   Db.Exec("insert into fbcrp(FacultyID, CentCode) values (@p0, @p1)", fid, cc)
                   Login(cc).cmdFacModDueImport.PerformClick()
                   Dim form = Program.FacModDueImport
                   form.chkAll.Checked = True
                   form.cmdProceed.PerformClick()
                   Assert.Equal({fid & "-" & cc}, Texts(form.txtFID.Items))
                   form.Date1.Value = first
                   form.Date2.Value = last
                   ' With CheckBox1 off, the filter uses FBDate and puts FID and CentCode in
                   ' separate clauses.
                   form.Button1.PerformClick()
                   Assert.Contains("Record selection: ({facmodduefinal.FBDate}>=date(2026,01,01) and {facmodduefinal.FBDate}<= date(2026,12,31)) and ({facmodduefinal.FID}='" & fid & "') AND ({facmodduefinal.CentCode}='" & cc & "')" & Environment.NewLine, form.CrystalReportViewer1.Text)
                   ' With CheckBox1 on and a limit of 60, the filter moves to DatofImport, pairs
                   ' FID with CentCode in one clause, adds TeaPer<=60 and uses CrystalReport15.
                   form.CheckBox1.Checked = True
                   form.txtTeaFB.Text = "60"
                   form.Button1.PerformClick()
                   Assert.True(form.CrystalReportViewer1.Visible)
                   Assert.Contains("Report: CrystalReport15", form.CrystalReportViewer1.Text)
                   Assert.Contains("({facmodduefinal.DatofImport}>=date(2026,01,01) and {facmodduefinal.DatofImport}<= date(2026,12,31)) and (({facmodduefinal.FID}='" & fid & "' AND {facmodduefinal.CentCode}='" & cc & "')) AND {facmodduefinal.TeaPer}<=60", form.CrystalReportViewer1.Text)
                   ' A blank limit is refused. Across the three Button1 clicks only two messages
                   ' are expected: the count of selected faculties and this refusal.
                   form.txtReaFB.Text = " "
                   form.Button1.PerformClick()
                   Assert.Equal({"You have selected 1 faculties.", "Please enter a number as the FB limit."}, Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub AppraisalReportRevisedRefreshesRunsTheProceduresAndShowsFBReport()
        Ui.Run(Sub()
                   Dim cc = NewId("C"), fid = NewId("F")
                   Db.Exec("insert into fbcrp(FacultyID, CentCode) values (@p0, @p1)", fid, cc)
                   ' Two identical rows for the faculty fall on one day, and one row for another
                   ' faculty falls on the next day.
                   Db.Exec("insert into FeedBackSave(CentCode, FID, BatchCode, Phase, FBDate) values (@p0, @p1, 'B1', '1', '2026-02-01'), (@p0, @p1, 'B1', '1', '2026-02-01'), (@p0, 'OTHER', 'B1', '1', '2026-02-02')", cc, fid)
                   Login(cc).cmdAppraisalReportRevised.PerformClick()
                   Dim form = Program.AppraisalReportRevised
                   form.cmbCC.SetSelected(0, True)
                   form.cmdProceed.PerformClick()
                   Assert.Equal({fid & "-" & cc}, Texts(form.txtFID.Items))
                   form.Date1.Value = first
                   form.Date2.Value = last
                   form.cmdRefresh.PerformClick()
                   Assert.Equal({"Successfully Refreshed"}, Messages)
                   ' After Refresh the table holds two rows for the centre.
                   Assert.Equal(2, Db.Rows("select FID from FBAppraisalRep_New_J2 where CentCode=@p0", cc).Count)
                   form.txtFID.SetSelected(0, True)
                   form.cmdAppraisal.PerformClick()
                   ' After the appraisal only one row is left in the whole table: the selected
                   ' faculty, with its two same-day feedbacks counted as 2 (a Long). The other
                   ' faculty's row is gone.
                   Assert.Equal({New Object() {#2/1/2026#, fid, cc, 2L}}, Db.Rows("select FBDate, FID, CentCode, Feedbacks from FBAppraisalRep_New_J2"))
                   Assert.Equal({New Object() {cc, fid, 2L}}, Db.Rows("select CentCode, FID, Feedbacks from FacultyReward_J"))
                   ' The count also reaches the reward and time-keeper tables, where EmpCode holds
                   ' the faculty id.
                   Assert.Equal({New Object() {cc, fid, #2/1/2026#, 2L}}, Db.Rows("select CentCode, EmpCode, Dates, Feedbacks from TimeKeeperDataForAppraisalRep"))
                   Dim shown = form.CrystalReportViewer1.Text
                   Assert.True(form.CrystalReportViewer1.Visible)
                   Assert.Contains("Report: FBReport", shown)
                   Assert.Contains("Parameter SD: 2026,01,01", shown)
                   Assert.Contains("Parameter ED: 2026,12,31", shown)
                   ' The centre clause uses LIKE with "*" wildcards. The two spaces after the
                   ' second "and" are part of the match.
                   Assert.Contains("({FBAppraisalRep_New_J2.FBDate}>=date(2026,01,01) and {FBAppraisalRep_New_J2.FBDate}<= date(2026,12,31)) and  ({FBAppraisalRep_New_J2.FID}='" & fid & "') AND ({FBAppraisalRep_New_J2.CentCode} LIKE '*" & cc & "*')", shown)
                   ' Running again after changing the start date must pass the new SD. The
                   ' trailing NewLine shows it is the whole value.
                   form.Date1.Value = New Date(2026, 2, 1)
                   form.cmdAppraisal.PerformClick()
                   Assert.Contains("Parameter SD: 2026,02,01" & Environment.NewLine, form.CrystalReportViewer1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AppraisalReportRevisedRefusesTwoCentresAndShowsTheDatabasesErrors()
        Ui.Run(Sub()
                   Dim cc = NewId("C")
                   Db.Exec("insert into fbcrp(FacultyID, CentCode) values ('F1', @p0)", cc)
                   ' The login is given two centres so that both can be selected in cmbCC.
                   Login(cc & ",C2").cmdAppraisalReportRevised.PerformClick()
                   Dim form = Program.AppraisalReportRevised
                   form.cmbCC.SetSelected(0, True)
                   form.cmbCC.SetSelected(1, True)
                   ' Proceed with two centres gives the first message. The Refresh that follows,
                   ' with no single centre proceeded, gives the second.
                   form.cmdProceed.PerformClick()
                   form.cmdRefresh.PerformClick()
                   form.cmbCC.SetSelected(1, False)
                   form.cmdProceed.PerformClick()
                   form.txtFID.SetSelected(0, True)
                   ' Renaming both procedures makes Refresh and the appraisal fail in the
                   ' database. Finally renames them back even if a click throws, because the later
                   ' tests call them by their names.
                   Db.Exec("alter procedure sp_AppraisalRep_Final_J2 rename to sp_AppraisalRep_Final_J2_away")
                   Db.Exec("alter procedure sp_FB_Appraisal_New_J2 rename to sp_FB_Appraisal_New_J2_away")
                   Try
                       form.cmdRefresh.PerformClick()
                       form.cmdAppraisal.PerformClick()
                   Finally
                       Db.Exec("alter procedure sp_AppraisalRep_Final_J2_away rename to sp_AppraisalRep_Final_J2")
                       Db.Exec("alter procedure sp_FB_Appraisal_New_J2_away rename to sp_FB_Appraisal_New_J2")
                   End Try
                   Assert.Equal({"Please select only one centre code at a time.", "Please select one centre code and Proceed."}, Messages.Take(2))
                   ' The database error comes back with the procedure name in lowercase. The
                   ' Refresh error comes first, since it was clicked first.
                   Assert.StartsWith("Exc:", Messages(2))
                   Assert.Contains("sp_appraisalrep_final_j2", Messages(2))
                   Assert.StartsWith("Exc:", Messages(3))
                   Assert.Contains("sp_fb_appraisal_new_j2", Messages(3))
               End Sub)
    End Sub

    <Fact>
    Public Sub AppraisalRepFiltersReport13ForTheCentreAndDates()
        Ui.Run(Sub()
                   Login("C7").cmdAppraisalRep.PerformClick()
                   Dim form = Program.AppraisalRep
                   form.cmbCC.Text = "C7"
                   form.Date1.Value = first
                   form.Date2.Value = last
                   form.cmdReport.PerformClick()
                   Assert.Contains("Report: CrystalReport13", form.CRViewer1.Text)
                   Assert.Contains("Connection: 203.0.113.188 TimeTable reportuser", form.CRViewer1.Text)
                   ' This report's formula writes dates as #yyyy-MM-dd# literals, unlike the
                   ' date(...) form above.
                   Assert.Contains("Record selection: {TimeTable.CentCode}= 'C7' and {TimeTable.Dates}>=#2026-01-01# and {TimeTable.Dates}<=#2026-12-31#", form.CRViewer1.Text)
                   Assert.Contains("Subreport AppraisalSub", form.CRViewer1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AppraisalSheetFillsTheSixViewersOrAsksForTheCentre()
        Ui.Run(Sub()
                   Login("C7").cmdAppraisalSheet.PerformClick()
                   Dim form = Program.AppraisalSheet
                   ' With no centre, nothing is built and only the prompt is shown.
                   form.cmdReport.PerformClick()
                   Assert.Equal({"Please select your centre code"}, Messages)
                   form.cmbCC.Text = "C7"
                   form.Date1.Value = first
                   form.Date2.Value = last
                   form.cmdReport.PerformClick()
                   Dim viewers = {form.CRViewer1, form.CRViewer2, form.CRViewer3, form.CRViewer4, form.CRViewer5, form.CRViewer6}
                   Dim tables = {"{TimeTable.CentCode}= 'C7'", "{ClassStartLateViewRep.StartLate}>0", "{Papers.DatOfAllot}>=#2026-01-01#", "{Papers.DatOfAllotV}<=#2026-12-31#", "{CopyCollections.AllotedOn}>=#2026-01-01#", "{StaffExplain.CentCode}= 'C7'"}
                   ' Viewer i shows CrystalReport(i + 6): i = 0 gives CrystalReport6 and i = 5
                   ' gives CrystalReport11. Each viewer carries the filter of its own table.
                   For i = 0 To 5
                       Assert.Contains("Report: CrystalReport" & (i + 6), viewers(i).Text)
                       Assert.Contains("Connection: 203.0.113.10 TimeTable appuser", viewers(i).Text)
                       Assert.Contains(tables(i), viewers(i).Text)
                   Next
               End Sub)
    End Sub
End Class
