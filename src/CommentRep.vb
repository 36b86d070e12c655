' Lets the user narrow feedback comment records through four cascading combo boxes (centre code,
' FID, batch code, phase) and exports a Crystal report for the chosen combination as a PDF in the
' temp folder, which it then opens. Each box's GotFocus handler clears every box below it and
' hides the viewer and progress bar. Its LostFocus and SelectedIndexChanged handlers refill the
' next box from a UNION of FBCOMMENTENTRY and FeedBackSave, filtered by the values above, so the
' boxes have to be filled top down. On load, centre codes come either from the comma-separated
' text of Mainfrm.txtCC or, when that text is "*", from the studycentres table.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Public Class CommentRep
    Dim report4 As New CrystalReport4
    ''' <summary>
    ''' Record count for the selected centre, FID and batch, summed over both tables in
    ''' cmdSubmit_Click and used as the progress bar maximum; it is reassigned at the start of each
    ''' submit rather than accumulating across runs.
    ''' </summary>
    Dim n As Long = 0
    Dim connString As String = Conn
    ''' <summary>
    ''' Used by the load handler for the study-centre list; connString serves every other query on
    ''' this form.
    ''' </summary>
    Dim connString1 As String = Conn1


    Private Sub FillFID()
        cmbFID.Items.Clear()
        Dim sqlconn As New SqlClient.SqlConnection
        sqlconn.ConnectionString = connString
        Dim sqlcmd As SqlClient.SqlCommand
        Dim sqlrd As SqlClient.SqlDataReader
        Dim query As String = "select distinct FID from FBCOMMENTENTRY Where centcode=@cc " & _
                                                                                "UNION " & _
                                    "select distinct FID from FeedBackSave where centcode=@cc order by FID asc"
        sqlcmd = New SqlClient.SqlCommand(query, sqlconn)
        sqlcmd.Parameters.AddWithValue("@cc", cmbCC.Text)
        sqlconn.Open()
        sqlrd = sqlcmd.ExecuteReader
        While sqlrd.Read
            cmbFID.Items.Add(sqlrd(0))
        End While
        sqlconn.Close()
    End Sub
    ''' <summary>
    ''' Reads both cmbCC.Text and cmbFID.Text, so it gives a meaningful list only after those two
    ''' boxes hold values.
    ''' </summary>
    Private Sub FillBC()
        cmbBC.Items.Clear()
        Dim sqlconn As New SqlClient.SqlConnection
        sqlconn.ConnectionString = connString
        Dim sqlcmd As SqlClient.SqlCommand
        Dim sqlrd As SqlClient.SqlDataReader
        Dim query As String = "select distinct batchcode from FBCOMMENTENTRY Where centcode=@cc AND FID=@fid " & _
                                                                                            "UNION " & _
                                    "select distinct batchcode from FeedBackSave where centcode=@cc AND FID=@fid order by BatchCode asc"
        sqlcmd = New SqlClient.SqlCommand(query, sqlconn)
        sqlcmd.Parameters.AddWithValue("@cc", cmbCC.Text)
        sqlcmd.Parameters.AddWithValue("@fid", cmbFID.Text)
        sqlconn.Open()
        sqlrd = sqlcmd.ExecuteReader
        While sqlrd.Read
            cmbBC.Items.Add(sqlrd(0))
        End While
        sqlconn.Close()
    End Sub
    ''' <summary>
    ''' Same pattern as FillBC, one level deeper: centre, FID and batch all filter the phases
    ''' offered.
    ''' </summary>
    Private Sub FillPhase()
        cmbPh.Items.Clear()
        Dim sqlconn As New SqlClient.SqlConnection
        sqlconn.ConnectionString = connString
        Dim sqlcmd As SqlClient.SqlCommand
        Dim sqlrd As SqlClient.SqlDataReader
        Dim query As String = "select distinct phase from FBCOMMENTENTRY Where centcode=@cc AND FID=@fid " & _
            "AND Batchcode=@bc UNION select distinct phase from FeedBackSave where centcode=@cc AND FID=@fid AND Batchcode=@bc order by Phase asc"

        sqlcmd = New SqlClient.SqlCommand(query, sqlconn)
        sqlcmd.Parameters.AddWithValue("@cc", cmbCC.Text)
        sqlcmd.Parameters.AddWithValue("@fid", cmbFID.Text)
        sqlcmd.Parameters.AddWithValue("@bc", cmbBC.Text)
        sqlconn.Open()
        sqlrd = sqlcmd.ExecuteReader
        While sqlrd.Read
            cmbPh.Items.Add(sqlrd(0))
        End While
        sqlconn.Close()
    End Sub

    ''' <summary>
    ''' Clearing the lower boxes whenever the centre box gains focus stops a new centre from being
    ''' combined with an FID, batch or phase left over from the old one.
    ''' </summary>
    Private Sub cmbCC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCC.GotFocus
        CrystalReportViewer1.Visible = False
        ProgressBar1.Visible = False
        cmbFID.Items.Clear()
        cmbBC.Items.Clear()
        cmbPh.Items.Clear()
        cmbFID.Text = ""
        cmbBC.Text = ""
        cmbPh.Text = ""
    End Sub


    ''' <summary>
    ''' LostFocus and SelectedIndexChanged can both fire for one choice, so FillFID may run twice;
    ''' the Items.Clear at its start keeps the list from doubling.
    ''' </summary>
    Private Sub cmbCC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCC.LostFocus
        FillFID()
    End Sub


    Private Sub cmbCC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCC.SelectedIndexChanged
        FillFID()
    End Sub


    Private Sub cmbFID_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFID.GotFocus
        CrystalReportViewer1.Visible = False
        ProgressBar1.Visible = False
        cmbBC.Items.Clear()
        cmbPh.Items.Clear()
        cmbBC.Text = ""
        cmbPh.Text = ""
    End Sub


    Private Sub cmbFID_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFID.LostFocus
        FillBC()
    End Sub


    Private Sub cmbFID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFID.SelectedIndexChanged
        FillBC()
    End Sub


    Private Sub cmbBC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBC.GotFocus
        CrystalReportViewer1.Visible = False
        ProgressBar1.Visible = False
        cmbPh.Items.Clear()
        cmbPh.Text = ""
    End Sub

  
    Private Sub cmbBC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBC.LostFocus
        FillPhase()
    End Sub

 
    Private Sub cmbBC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBC.SelectedIndexChanged
        FillPhase()
    End Sub

    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        Dim rptDoc As New CrystalReport4
        Dim subrptDoc As New ReportDocument
        Dim obj As CrystalDecisions.CrystalReports.Engine.ReportObject = Nothing
        Dim sub1 As SubreportObject = Nothing
        ' CentreChecking is not shown here; only a return of 1 lets the export run, and any other
        ' value leaves the handler with no action or message.
        Dim value As Integer = CentreChecking(cmbCC.Text)
        If value = 1 Then
            ' When any box is empty, Check names the first empty one and focuses it.
            If cmbCC.Text <> "" And cmbFID.Text <> "" And cmbBC.Text <> "" And cmbPh.Text <> "" Then
                Dim sqlconn As New SqlClient.SqlConnection
                sqlconn.ConnectionString = connString
                ' These counts ignore phase, so n covers every phase of the batch. For example, 3
                ' rows in FBCOMMENTENTRY plus 2 in FeedBackSave gives n = 5.
                Dim strSQL As String = "select count(*) from FBCOMMENTENTRY where centcode=@cc AND FID=@fid AND " & _
                                        "Batchcode=@bc"
                Dim sqlcomm As New SqlClient.SqlCommand(strSQL, sqlconn)
                sqlcomm.Parameters.AddWithValue("@cc", cmbCC.Text)
                sqlcomm.Parameters.AddWithValue("@fid", cmbFID.Text)
                sqlcomm.Parameters.AddWithValue("@bc", cmbBC.Text)
                Dim sqlrdr As SqlClient.SqlDataReader
                sqlconn.Open()
                sqlrdr = sqlcomm.ExecuteReader
                While sqlrdr.Read

                    n = sqlrdr(0)
                End While

                sqlconn.Close()
                Dim sqlconn1 As New SqlClient.SqlConnection
                sqlconn1.ConnectionString = connString
                Dim strSQL1 As String = "select count(*) from FeedBackSave where centcode=@cc AND FID=@fid AND" & _
                                        " Batchcode=@bc"
                Dim sqlcomm1 As New SqlClient.SqlCommand(strSQL1, sqlconn1)
                sqlcomm1.Parameters.AddWithValue("@cc", cmbCC.Text)
                sqlcomm1.Parameters.AddWithValue("@fid", cmbFID.Text)
                sqlcomm1.Parameters.AddWithValue("@bc", cmbBC.Text)
                Dim sqlrdr1 As SqlClient.SqlDataReader
                sqlconn1.Open()
                sqlrdr1 = sqlcomm1.ExecuteReader
                While sqlrdr1.Read

                    n += sqlrdr1(0)
                End While

                sqlconn1.Close()

                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 0
                ' n is a Long assigned to an Integer property. The bar steps once per report
                ' object, not once per record, so how full it gets reflects objects visited.
                ProgressBar1.Maximum = n
                ProgressBar1.Visible = True
                ProgressBar1.Step = 1
                SetReportConnection(rptDoc, "CommentRep")
                ' The main report's selection formula is set inside the subreport branch, so it is
                ' applied only when the report contains at least one subreport. Each subreport
                ' gets its own filter on FeedBackSave with the same four values.
                For Each obj In rptDoc.ReportDefinition.ReportObjects
                    If obj.Kind = ReportObjectKind.SubreportObject Then
                        ' FormulaText wraps every value as a quoted Crystal string literal, so
                        ' codes containing apostrophes cannot break the formula.
                        rptDoc.DataDefinition.RecordSelectionFormula = "{FBCOMMENTENTRY.FID}= " & FormulaText(cmbFID.Text) & " and {FBCOMMENTENTRY.BatchCode}=" & _
                               FormulaText(cmbBC.Text) & " and {FBCOMMENTENTRY.Phase}=" & FormulaText(cmbPh.Text) & " and {FBCOMMENTENTRY.CentCode}=" & FormulaText(cmbCC.Text)
                        sub1 = CType(obj, SubreportObject)
                        subrptDoc = sub1.OpenSubreport(sub1.SubreportName)
                        subrptDoc.DataDefinition.RecordSelectionFormula = "{FeedBackSave.FID}= " & FormulaText(cmbFID.Text) & " and {FeedBackSave.BatchCode}=" & _
                               FormulaText(cmbBC.Text) & " and {FeedBackSave.Phase}=" & FormulaText(cmbPh.Text) & " and {FeedBackSave.CentCode}=" & FormulaText(cmbCC.Text)

                    End If
                    ProgressBar1.PerformStep()
                Next

                Dim diskOpts As New DiskFileDestinationOptions()
                Dim pdfFormatOpts As New PdfRtfWordFormatOptions
                Dim fn As String
                fn = System.IO.Path.GetTempPath()
                ' Strips a leading "file:\" from the temp path in case one is present, leaving a
                ' plain directory for the export.
                fn = Replace(fn, "file:\", "")
                ' The file name uses only FID and batch code, so exports that differ only in phase
                ' or centre write to the same file.
                Dim pdfPath As String = fn & cmbFID.Text & "_" & cmbBC.Text & ".pdf"
                diskOpts.DiskFileName = pdfPath

                Dim def As ExportOptions = rptDoc.ExportOptions
                With def
                    .ExportDestinationType = ExportDestinationType.DiskFile
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .DestinationOptions = diskOpts
                    .FormatOptions = pdfFormatOpts
                End With
                rptDoc.Export()


                ' Starting a process on the PDF path hands the file to whatever program the shell
                ' associates with .pdf, rather than showing it in CrystalReportViewer1.
                Dim objProcess As New System.Diagnostics.Process()
                objProcess.StartInfo.FileName = pdfPath
                objProcess.StartInfo.CreateNoWindow = True
                objProcess.Start()
                ProgressBar1.Visible = False
            Else
                Check()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Doubles embedded single quotes and wraps the result in single quotes: O'Neil becomes
    ''' 'O''Neil'.
    ''' </summary>
    Private Function FormulaText(ByVal value As String) As String
        Return "'" & value.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Checks the boxes in cascade order, so only the first empty one is reported and focused.
    ''' </summary>
    Private Sub Check()
        If cmbCC.Text = "" Then
            MsgBox("Please select a centre code.")
            cmbCC.Focus()
        ElseIf cmbFID.Text = "" Then
            MsgBox("Please select a FacultyID.")
            cmbFID.Focus()
        ElseIf cmbBC.Text = "" Then
            MsgBox("Please select a BacthCode.")
            cmbBC.Focus()
        ElseIf cmbPh.Text = "" Then
            MsgBox("Please select a Phase.")
            cmbPh.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hiding rather than closing keeps this form's selections intact for the next time it is
    ''' shown.
    ''' </summary>
    Private Sub cmdHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHome.Click
        Me.Hide()
        Mainfrm.Show()
    End Sub

    Private Sub CommentRep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty txtCC leaves the centre list unfilled.
        If Mainfrm.txtCC.Text <> "" Then
           
            If Mainfrm.txtCC.Text <> "*" Then
                Dim codes As String = Mainfrm.txtCC.Text
                Dim splitCC() As String
                ' "A01,B02" yields two items. Split values are not trimmed, so "A01, B02" keeps a
                ' leading space on the second code, whereas codes read from the database are
                ' trimmed.
                splitCC = codes.Split(",")
                For i = 0 To UBound(splitCC)
                    cmbCC.Items.Add(splitCC(i))
                Next
            Else
                Dim sqlconn As New SqlClient.SqlConnection
                sqlconn.ConnectionString = connString1
                Dim strSQL1 As String = "select distinct studycentrecode from studycentres"
                Dim sqlcomm As New SqlClient.SqlCommand(strSQL1, sqlconn)
                Dim sqlrdr As SqlClient.SqlDataReader

                sqlconn.Open()
                sqlrdr = sqlcomm.ExecuteReader
                If sqlrdr.HasRows Then
                    While sqlrdr.Read
                        cmbCC.Items.Add(sqlrdr(0).ToString.Trim)
                    End While

                End If

                sqlconn.Close()
            End If
        End If
        CrystalReportViewer1.Visible = False
        ProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Phase is the last level, so focusing it only hides the report output and has nothing further
    ''' down to clear.
    ''' </summary>
    Private Sub cmbPh_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPh.GotFocus
        CrystalReportViewer1.Visible = False
        ProgressBar1.Visible = False
    End Sub

End Class
