''' <summary>Scan Images, its lists and the FTP import.</summary>
<Collection("Forms")>
Public Class ScanImagesTests
    ''' <summary>
    ''' Import writes under &lt;centre&gt;/&lt;batch&gt;_&lt;phase&gt; below this folder.
    ''' </summary>
    Private Const FtpRoot = "/var/tmp/feedback/ftp/Uploads/ScanImages"

    ''' <summary>Logs in, opens the screen and fills the centre; leaving it loads the templates.</summary>
    Private Function Open(ByVal cc As String, ByVal template As String) As ScanImages
        ' The templates come from templateOpt, not from the TemplateQ table used by Online
        ' Feedback.
        Db.Exec("insert into templateOpt(TempName) values (@p0)", template)
        Login(cc).cmdScanImages.PerformClick()
        Dim form = Program.ScanImages
        ' Activate comes first so that the Focus calls can move the focus within this form. Moving
        ' it from cmbCC to txtTemp is what leaves the centre box.
        form.Activate()
        form.cmbCC.Focus()
        form.cmbCC.Text = cc
        form.txtTemp.Focus()
        Pump()
        Return form
    End Function

    <Fact>
    Public Sub LeavingEachBoxFillsTheNextList()
        Ui.Run(Sub()
                   Dim cc = NewId("C"), template = NewId("T")
                   ' The open batch is listed. The closed batch (it has an EndDate) and the blank
                   ' code are not.
                   Db.Exec("insert into BatchAssociation(cstudy, BatchCode, Eno, EndDate) values (@p0, 'OPEN1', 'E1', null), (@p0, 'SHUT1', 'E2', '2026-01-01'), (@p0, '', 'E3', null)", cc)
                   Dim form = Open(cc, template)
                   Assert.Contains(template, Texts(form.txtTemp.Items))
                   form.txtTemp.SelectedItem = template
                   form.txtBC.Focus()
                   Pump()
                   Assert.Equal({"OPEN1"}, Texts(form.txtBC.Items))
                   ' Leaving the box with " open1 " is expected to leave "OPEN1", trimmed and
                   ' uppercased, with no message.
                   form.txtBC.Text = " open1 "
                   form.txtPh.Focus()
                   Pump()
                   Assert.Equal("OPEN1", form.txtBC.Text)
                   Assert.Empty(Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub LeavingTheTemplateBoxAsksForTheTemplateAndTheCentre()
        Ui.Run(Sub()
                   Dim form = Open("C1", NewId("T"))
                   ' The template box is left with no template chosen, which gives the first
                   ' prompt. The centre is then cleared and the box left again, which gives the
                   ' second.
                   form.txtBC.Focus()
                   Pump()
                   form.cmbCC.Text = ""
                   form.txtTemp.Focus()
                   Pump()
                   form.txtBC.Focus()
                   Pump()
                   Assert.Equal({"Please select a Template", "Please select a Centre Code"}, Messages.Take(2))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportUploadsEveryFileAndLogsOneRow()
        Ui.Run(Sub()
                   Dim cc = NewId("C"), template = NewId("T"), bc = NewId("B")
                   ' The folder has a fresh name, so the upload holds only these two files.
                   Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), NewId("scans"))).FullName
                   File.WriteAllText(Path.Combine(folder, "page1.jpg"), "first sheet")
                   File.WriteAllText(Path.Combine(folder, "page2.jpg"), "second sheet")
                   Dim form = Open(cc, template)
                   form.txtTemp.SelectedItem = template
                   form.txtBC.Text = bc
                   form.txtPh.Text = "2"
                   form.txtF1.Text = "F1"
                   form.Date1.Value = New Date(2026, 3, 4)
                   form.FolderBrowserDialog1.SelectedPath = folder
                   form.cmdImport.PerformClick()
                   Assert.Equal({"Successfully Imported"}, Messages)
                   ' Phase 2 gives the folder "<batch>_2" under the centre.
                   Dim uploaded = Path.Combine(FtpRoot, cc, bc & "_2")
                   Assert.Equal("first sheet", File.ReadAllText(Path.Combine(uploaded, "page1.jpg")))
                   Assert.Equal("second sheet", File.ReadAllText(Path.Combine(uploaded, "page2.jpg")))
                   ' UploadedBy is expected to be the name typed at login.
                   Dim user = Program.LoginForm1.UsernameTextBox.Text
                   Assert.Equal({New Object() {template, bc, "2", "F1", #3/4/2026#, user}},
                                Db.Rows("select Template, BatchCode, Phase, Fac1, DatofFB, UploadedBy from LogTab where CentCode=@p0", cc))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportStopsOnAnEmptyBoxACancelledFolderOrAnotherUsersCentre()
        Ui.Run(Sub()
                   Dim cc = NewId("C"), template = NewId("T")
                   Dim form = Open(cc, template)
                   form.txtTemp.SelectedItem = template
                   form.txtBC.Text = "B1"
                   ' The phase is still empty here, so the check message comes first. The next
                   ' click fails only because the folder dialog is cancelled.
                   form.cmdImport.PerformClick()
                   form.txtPh.Text = "1"
                   FolderAnswer = DialogResult.Cancel
                   form.cmdImport.PerformClick()
                   Assert.Equal({"Please check CentreCode/Template/BatchCode/Phase/Date Of Feedback", "Sorry, You have cancelled the process."}, Messages)
                   Dim other = NewId("C")
                   ' A centre outside the login's codes adds no message, and nothing is uploaded
                   ' or logged.
                   form.cmbCC.Text = other
                   form.cmdImport.PerformClick()
                   Assert.Equal(2, Messages.Count)
                   Assert.False(Directory.Exists(Path.Combine(FtpRoot, other)))
                   Assert.Empty(Db.Rows("select 1 from LogTab where CentCode=@p0 or CentCode=@p1", cc, other))
               End Sub)
    End Sub
End Class
