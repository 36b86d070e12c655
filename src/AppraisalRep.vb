Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Public Class AppraisalRep

    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Dim sec1 As ReportObject
        Dim secReportSource1 As ReportDocument
        Dim allowed As Integer

        ' Only a result of 1 from CentreChecking for the typed or chosen centre builds the report;
        ' any other value leaves the viewer untouched.
        allowed = CentreChecking(cmbCC.Text)
        If allowed = 1 Then
            Dim rptDocument1 As New CrystalReport13
            Dim subObj1 As SubreportObject
            secReportSource1 = New CrystalDecisions.CrystalReports.Engine.ReportDocument()


            sec1 = Nothing
            subObj1 = Nothing

            SetReportConnection(rptDocument1, "AppraisalRep")

            ' The filter and viewer source are set only inside this loop, so a report with no
            ' subreport objects gets no filter and the viewer refreshes with whatever source it
            ' already had.
            For Each sec1 In rptDocument1.ReportDefinition.ReportObjects
                If sec1.Kind = ReportObjectKind.SubreportObject Then
                    ' A quote in the centre code is doubled, so O'Neil becomes O''Neil, and both
                    ' dates go into #yyyy-MM-dd# literals with inclusive bounds.
                    rptDocument1.DataDefinition.RecordSelectionFormula = "{TimeTable.CentCode}= '" & Me.cmbCC.Text.Replace("'", "''") & "' and {TimeTable.Dates}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {TimeTable.Dates}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "#"
                    subObj1 = CType(sec1, SubreportObject)
                    secReportSource1 = subObj1.OpenSubreport(subObj1.SubreportName)
                    CRViewer1.DisplayToolbar = True
                    CRViewer1.ReportSource = rptDocument1

                End If
            Next
            CRViewer1.RefreshReport()
            CRViewer1.Show()

        End If

    End Sub

    Private Sub AppraisalRep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CC() As String
        Dim Cnt As Integer
        Dim scon As SqlClient.SqlConnection
        Dim scm As SqlClient.SqlCommand
        Dim sdt As SqlClient.SqlDataReader
        Dim sqlstr As String

        ' An empty txtCC leaves the combo empty, and "*" loads every distinct centre code from the
        ' database.
        If Mainfrm.txtCC.Text <> "" Then
            If Mainfrm.txtCC.Text <> "*" Then
                ' Splitting is on commas only, with no trimming, so "A1, B2" adds "A1" and " B2".
                CC = Mainfrm.txtCC.Text.Split(","c)
                For Cnt = 0 To UBound(CC)
                    cmbCC.Items.Add(CC(Cnt))
                Next
            Else
                scon = New SqlClient.SqlConnection
                scon.ConnectionString = modGlob.Conn1
                sqlstr = "select distinct studycentrecode from studycentres"
                scm = New SqlClient.SqlCommand(sqlstr, scon)
                scon.Open()
                sdt = scm.ExecuteReader
                If sdt.HasRows = True Then
                    While sdt.Read
                        ' Codes are trimmed here, unlike the split list above.
                        cmbCC.Items.Add(sdt.Item(0).ToString.Trim)
                    End While
                End If
                scon.Close()
            End If
        End If
    End Sub
End Class
