' A Windows form that builds a faculty appraisal report for one study centre and a date range. On
' load it fills the centre list, either from the main form or from the studycentres table. Proceed
' then lists that centre's faculty as FacultyID-CentCode entries read from fbcrp. The appraisal
' button splits the chosen entry, runs three stored procedures that rebuild the report's source
' tables, and shows Report14 filtered by date, faculty and centre. Any change to centre, faculty
' or dates hides the shown report, so Proceed and the appraisal button must run again in that
' order, while Refresh works from the centre that Proceed stored in CentC.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.Web
Public Class AppraisalReportRevised

    Dim r As SqlDataReader
    Dim cmd As New SqlCommand
    Dim sqlCon1 As New SqlConnection
    Dim da As New SqlDataAdapter
    Dim ds As New DataSet
    Dim da1 As New SqlDataAdapter
    Dim ds1 As New DataSet

    Dim DOI As DateTime
    Dim DOM As DateTime


    Dim MailSentDate As DateTime

    Dim CC As String
    Dim TempName As String
    Dim cc0, ph0, da0, fid0, bc0, FB0 As String
    Dim aa10, aa20, a30, a40, a50, a60, a70, a80, a90, a100, a110, a120, a130, a140, a150, a160, a170, a180, a190, a200, a210, a220, a230, a240, a250 As String

    Dim SumAvg, SumAvg1 As Double
    Dim teaper, reaper As Double

    Dim objCommand As SqlCommand
    Dim bc As String
    Dim i, j As Integer
    Dim stt As String

    Dim sqlcon As New SqlConnection
    Dim TimeStart, TimeEnd, BatchCode, Descriptions, Venue, ClassID, Reason, IfCancelled, Phase, CentCode, FacID As String
    Dim Dates As DateTime
    ''' <summary>
    ''' connString serves the fbcrp query, the stored procedures and the report, while connString1
    ''' is used only to read the studycentres list during load.
    ''' </summary>
    Dim connString As String = modGlob.Conn
    Dim connString1 As String = modGlob.Conn1
    ''' <summary>
    ''' Created once with the form and reused by GeneratePDFReport, so each run overwrites its
    ''' parameter values and selection formula on the same report object.
    ''' </summary>
    Dim Report14 As New FBReport
    Dim FID As String
    Dim FIDTmp As String
    Dim FT As String
    Dim FinalStr As String
    Dim FinalT As String
    Dim FTT As String
    Dim FinalTT As String
    ''' <summary>
    ''' Set by Proceed to the single selected centre code and read by cmdRefresh; selecting another
    ''' centre does not clear it, only a later Proceed replaces it.
    ''' </summary>
    Dim CentC As String
    Dim CCTmp As String
    Dim CT As String

    Dim FT1 As String
    Dim FinalT1 As String
    Dim CT1 As String


    Private Sub AppraisalReportRevised_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The select-all boxes, date text boxes, progress picture and viewer start hidden; the two
        ' text boxes only carry the dates as text between methods.
        chkAll.Visible = False
        CheckBox1.Visible = False
        GroupBox1.Visible = False
        PBox1.Visible = False
        txtSD.Visible = False
        txtED.Visible = False
        CrystalReportViewer1.Visible = False


        Dim fields() As String
        Dim values As String
        Dim i As Integer


        ' An empty txtCC on the main form adds no centres, "*" loads every distinct code from
        ' studycentres, and anything else is read as a comma-separated list such as "C01,C02",
        ' whose parts are added without trimming.
        If Mainfrm.txtCC.Text <> "" Then

            If Mainfrm.txtCC.Text <> "*" Then
                values = Mainfrm.txtCC.Text

                fields = values.Split(",")

                For i = 0 To UBound(fields)
                    cmbCC.Items.Add(fields(i))

                Next


            Else
                Dim Connection As SqlConnection = New SqlConnection
                Connection.ConnectionString = connString1
                Dim sql As String = "select distinct studycentrecode from studycentres"
                Dim Cmd As SqlCommand = New SqlCommand(sql, Connection)
                Connection.Open()
                Dim rs As SqlDataReader
                rs = Cmd.ExecuteReader
                If rs.HasRows Then
                    While rs.Read
                        ' Codes read from the table are trimmed before being listed, unlike the
                        ' parts split from the main form's text.
                        cmbCC.Items.Add(rs(0).ToString.Trim)
                    End While
                End If
                Connection.Close()
            End If

        End If
        lblCC.Text = "Only one" & vbCrLf & "Centre Code"
        lblFID.Text = "Only one" & vbCrLf & "Faculty ID"
        Date1.CustomFormat = "dd-MM-yyyy"
        Date2.CustomFormat = "dd-MM-yyyy"
        ' The default range starts 365 days before now; Date2 is not set here and keeps its own
        ' value.
        Date1.Value = Now.AddDays(-365)
        PBox1.Visible = False

    End Sub
    ''' <summary>
    ''' Called by every input change so that a report on screen belongs to the current centre,
    ''' faculty and dates; it hides the viewer but leaves its report source in place.
    ''' </summary>
    Private Sub hideRep()
        CrystalReportViewer1.Visible = False
        PBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Selecting or clearing every centre first empties the faculty list, because that list is only
    ''' valid for the centre Proceed last used.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        txtFID.Items.Clear()
        hideRep()

        If chkAll.Checked Then
            For i As Integer = 0 To cmbCC.Items.Count - 1
                cmbCC.SetSelected(i, True)
            Next
        Else
            For i As Integer = 0 To cmbCC.Items.Count - 1
                cmbCC.SetSelected(i, False)
            Next
        End If

    End Sub
    Private Sub cmdProceed_Click(sender As Object, e As EventArgs) Handles cmdProceed.Click
        hideRep()
        txtFID.Items.Clear()
        ' An empty Text means no centre is selected; then CC is cleared and the faculty list stays
        ' empty.
        If cmbCC.Text <> "" Then
            GroupBox1.Visible = True
            PBox1.Visible = False
            ' Exactly one centre is accepted, so the loop runs once and builds "CentCode=@CC0";
            ' each further index would add an OR term with its own numbered parameter.
            If cmbCC.SelectedItems.Count = 1 Then
                For j As Integer = 0 To cmbCC.SelectedItems.Count - 1
                    If j = 0 Then
                        CentC = cmbCC.SelectedItems(j)
                        CC = "CentCode=@CC" & j
                    Else
                        CC = CC & " OR CentCode=@CC" & j
                    End If

                Next
                CrystalReportViewer1.Visible = False


                Dim Connection As SqlConnection = New SqlConnection
                Connection.ConnectionString = connString
                Dim sql As String = "select distinct FacultyID,CentCode from fbcrp where (" & CC & ") order by FacultyID asc"
                Dim Cmd As SqlCommand = New SqlCommand(sql, Connection)
                ' Each code is added as a parameter whose name matches a placeholder in CC, so the
                ' code values never become part of the SQL text.
                For j As Integer = 0 To cmbCC.SelectedItems.Count - 1
                    Cmd.Parameters.AddWithValue("@CC" & j, cmbCC.SelectedItems(j).ToString)
                Next
                Connection.Open()
                Dim rs As SqlDataReader

                rs = Cmd.ExecuteReader

                While rs.Read

                    ' Entries take the form FacultyID-CentCode, for example "F123-C01", and
                    ' cmdAppraisal splits them back at the first hyphen.
                    txtFID.Items.Add(rs(0) + "-" + rs(1))
                End While
                Connection.Close()
            Else
                MsgBox("Please select only one centre code at a time.")
                Return
            End If

        Else
            CC = ""
        End If
        Date1.CustomFormat = "dd-MM-yyyy"
        Date2.CustomFormat = "dd-MM-yyyy"
    End Sub
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs)
        hideRep()

        If CheckBox1.Checked Then
            For i As Integer = 0 To txtFID.Items.Count - 1

                txtFID.SetSelected(i, True)
            Next

        Else

            For i As Integer = 0 To txtFID.Items.Count - 1

                txtFID.SetSelected(i, False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Selects or clears every faculty entry; each SetSelected call raises SelectedIndexChanged,
    ''' which hides the report again.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        hideRep()

        If CheckBox1.Checked Then
            For i As Integer = 0 To txtFID.Items.Count - 1

                txtFID.SetSelected(i, True)
            Next

        Else

            For i As Integer = 0 To txtFID.Items.Count - 1

                txtFID.SetSelected(i, False)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Shows the progress picture; GeneratePDFReport hides it once the viewer has been shown.
    ''' </summary>
    Private Sub Loading()
        PBox1.Visible = True
    End Sub
    ''' <summary>
    ''' The three Fill procedures have the server rebuild the tables the report reads. Exceptions
    ''' are caught and shown, and the connection is closed either way.
    ''' </summary>
    Private Sub FillFacultyRewardJTable(ByVal CentCod, ByVal FacID)
        Dim cmd As New SqlCommand
        Dim con As New SqlConnection
        con = New SqlConnection(connString)
        cmd = New SqlCommand("sp_getfacultyreward_J", con)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@Centre", CentCod.ToString)
        cmd.Parameters.AddWithValue("@FacultyID", FacID.ToString)
        Try
            con.Open()
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            con.Close()
            cmd.Dispose()
            con.Dispose()
        End Try
    End Sub
    Private Sub FillFBAppraisalRepTable(ByVal CentCod, ByVal FacID)
        Dim cmd As New SqlCommand
        Dim con As New SqlConnection
        con = New SqlConnection(connString)
        cmd = New SqlCommand("sp_FB_Appraisal_New_J2", con)
        cmd.CommandType = CommandType.StoredProcedure
        ' Dates are sent as yyyy-MM-dd text, a form that does not depend on the machine's culture
        ' settings.
        cmd.Parameters.AddWithValue("@Startdate", Format(Date1.Value, "yyyy-MM-dd"))
        cmd.Parameters.AddWithValue("@Enddate", Format(Date2.Value, "yyyy-MM-dd"))
        cmd.Parameters.AddWithValue("@CentCode", CentCod.ToString)
        cmd.Parameters.AddWithValue("@FacultyID", FacID.ToString)
        Try
            con.Open()
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            con.Close()
            cmd.Dispose()
            con.Dispose()
        End Try
    End Sub
    Private Sub FillTimeKeeperDataForAppraisalRepT(ByVal CentCod, ByVal FacID)
        Dim cmd As New SqlCommand
        Dim con As New SqlConnection
        con = New SqlConnection(connString)
        cmd = New SqlCommand("sp_Get_TimeKeeperDataForAppraisalRep", con)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@SD", Format(Date1.Value, "yyyy-MM-dd"))
        cmd.Parameters.AddWithValue("@ED", Format(Date2.Value, "yyyy-MM-dd"))
        cmd.Parameters.AddWithValue("@CC", CentCod.ToString)
        ' The faculty ID is passed as the employee code for the time-keeper data.
        cmd.Parameters.AddWithValue("@ToEmpCode", FacID.ToString)


        Try
            con.Open()
            cmd.ExecuteNonQuery()


        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            con.Close()
            cmd.Dispose()
            con.Dispose()


        End Try
    End Sub
    ''' <summary>
    ''' Clicking the centre list empties the faculty list, so Proceed must run again before an
    ''' appraisal, while CentC keeps the previous centre.
    ''' </summary>
    Private Sub cmbCC_Click(sender As Object, e As EventArgs) Handles cmbCC.Click
        txtFID.Items.Clear()
        CrystalReportViewer1.Visible = False
        PBox1.Visible = False
    End Sub

    Private Sub txtFID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtFID.SelectedIndexChanged
        hideRep()
    End Sub
    Private Sub Date1_ValueChanged(sender As Object, e As EventArgs) Handles Date1.ValueChanged
        hideRep()
    End Sub

    Private Sub Date2_ValueChanged(sender As Object, e As EventArgs) Handles Date2.ValueChanged
        hideRep()
    End Sub

    ''' <summary>
    ''' Loads the report file into a new document and sets its SD and ED parameters. It then sets
    ''' the same parameters on Report14 and binds Report14 to a viewer created inside this method
    ''' rather than to the form's own viewer.
    ''' </summary>
    Private Sub GeneratePDFReportNew(ByVal i As Integer, ByVal CentCod As String, ByVal FacID As String)

        Dim con2 As New SqlConnection
        con2.ConnectionString = connString
        txtSD.Text = Date1.Value
        txtED.Text = Date2.Value

        Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument
        report = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim rpath As String
        rpath = System.IO.Path.GetFullPath(System.IO.Path.Combine(Application.StartupPath, "\Azure\FeedBackMechanism\FeedBackMechanism\CrystalReport14.rpt"))
        report.Load(rpath)


        SetReportConnection(report, "AppraisalReportRevised")

        report.ParameterFields.Item("@SD").AllowCustomValues = True
        report.ParameterFields.Item("@SD").CurrentValues.Clear()
        ' AllowCustomValues lets the parameter take this text value even if it is not in a
        ' predefined list, and clearing first leaves only this one value.
        report.ParameterFields.Item("@SD").CurrentValues.AddValue(Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd"))
        report.ParameterFields.Item("@ED").AllowCustomValues = True
        report.ParameterFields.Item("@ED").CurrentValues.Clear()
        report.ParameterFields.Item("@ED").CurrentValues.AddValue(Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd"))
        CrystalReportViewer1.ReportSource = report
        CrystalReportViewer1.Refresh()


        Dim viewer As New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        viewer.Dock = DockStyle.Fill

        Report14.Refresh()

        SetReportConnection(Report14, "AppraisalReportRevised")
        Report14.ParameterFields.Item("@SD").AllowCustomValues = True
        Report14.ParameterFields.Item("@SD").CurrentValues.Clear()
        Report14.ParameterFields.Item("@SD").CurrentValues.AddValue(Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd"))
        Report14.ParameterFields.Item("@ED").AllowCustomValues = True
        Report14.ParameterFields.Item("@ED").CurrentValues.Clear()
        Report14.ParameterFields.Item("@ED").CurrentValues.AddValue(Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd"))

        viewer.ReportSource = Report14
        viewer.Refresh()
        viewer.Show()

    End Sub
    ''' <summary>
    ''' Sets Report14's SD and ED parameters to the chosen dates and calls SetReportConnection on
    ''' it. It then limits its records to one faculty and centre and displays it in the form's
    ''' viewer.
    ''' </summary>
    Private Sub GeneratePDFReport(ByVal i As Integer, ByVal CentCod As String, ByVal FacID As String)

        Dim con2 As New SqlConnection
        con2.ConnectionString = connString
        ' The dates go into the hidden text boxes as text in the current culture's format and are
        ' parsed back by Convert.ToDateTime. They are then written as yyyy,MM,dd, the
        ' comma-separated year, month and day that the date() calls below expect.
        txtSD.Text = Date1.Value
        txtED.Text = Date2.Value

        Dim params As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions = Report14.DataDefinition.ParameterFields

        Dim paramField As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition
        Dim discreteParam As CrystalDecisions.Shared.ParameterDiscreteValue
        Dim currentVals As CrystalDecisions.Shared.ParameterValues

        paramField = params("SD")
        currentVals = paramField.CurrentValues
        currentVals.Clear()

        discreteParam = New CrystalDecisions.Shared.ParameterDiscreteValue
        discreteParam.Value = Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd")
        currentVals.Add(discreteParam)
        ' ApplyCurrentValues stores the rebuilt list on the definition; clearing the list first
        ' leaves exactly one value for each date parameter.
        paramField.ApplyCurrentValues(currentVals)

        paramField = params("ED")
        currentVals = paramField.CurrentValues
        currentVals.Clear()

        discreteParam = New CrystalDecisions.Shared.ParameterDiscreteValue
        discreteParam.Value = Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd")
        currentVals.Add(discreteParam)
        paramField.ApplyCurrentValues(currentVals)


        CrystalReportViewer1.ReportSource = Report14
        SetReportConnection(Report14, "AppraisalReportRevised")

        ' FBDate must lie within both dates inclusive, FID must equal FacID, and CentCode must
        ' contain CentCod anywhere because * is the Crystal LIKE wildcard; for CentCod "C01" that
        ' matches "C01" and any longer code containing it.
        Report14.RecordSelectionFormula = "({FBAppraisalRep_New_J2.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {FBAppraisalRep_New_J2.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and  ({FBAppraisalRep_New_J2.FID}='" + FacID + "') AND ({FBAppraisalRep_New_J2.CentCode} LIKE '*" + CentCod + "*')"

        CrystalReportViewer1.ReportSource = Report14

        CrystalReportViewer1.Refresh()
        CrystalReportViewer1.Visible = True
        CrystalReportViewer1.Show()
        ' The progress picture shown by Loading and by the appraisal button is hidden once the
        ' report is displayed.
        PBox1.Visible = False


    End Sub

    Private Sub cmdAppraisal_Click(sender As Object, e As EventArgs) Handles cmdAppraisal.Click

        Dim CentCod, FacID As String

        txtSD.Text = Date1.Value
        txtED.Text = Date2.Value
        bc = ""

        If cmbCC.Text <> "" Then
            ' A centre and a faculty must both be selected; with a centre but an empty faculty
            ' selection, only FID is cleared and nothing else happens.
            If txtFID.Text <> "" Then
                Loading()
                If txtFID.SelectedItems.Count >= 1 Then
                    PBox1.Visible = True
                    For j As Integer = 0 To txtFID.SelectedItems.Count - 1
                        If j = 0 Then
                            ' IndexOf counts from zero and Mid from one. For "F123-C01" the hyphen
                            ' is at index 4, so Mid(s, 1, 4) gives "F123". Mid(s, 6, 8) starts
                            ' just past the hyphen and gives "C01", with the length beyond the end
                            ' simply cut off.
                            FacID = Mid(txtFID.SelectedItems(j), 1, txtFID.SelectedItems(j).ToString.IndexOf("-"))
                            CentCod = Mid(txtFID.SelectedItems(j), txtFID.SelectedItems(j).ToString.IndexOf("-") + 2, txtFID.SelectedItems(j).ToString.Length)
                            ' These must run before GeneratePDFReport, because the report reads
                            ' the tables they fill. Each shows its own error, and a failure
                            ' leaves the earlier contents in place.
                            FillFBAppraisalRepTable(CentCod, FacID)
                            FillFacultyRewardJTable(CentCod, FacID)
                            FillTimeKeeperDataForAppraisalRepT(CentCod, FacID)
                        End If

                        GeneratePDFReport(j, CentCod, FacID)
                    Next

                Else
                    MsgBox("Please select atleast one FacultyID.")
                End If
            Else
                FID = ""
            End If
        Else
            ' Reached when no centre is selected; focus returns to the centre list so the user can
            ' pick one.
            MsgBox("Please check your CentreCode/FacultyID")
            cmbCC.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Proceed must have run first so that CentC holds a centre code; until then it asks for one.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        If CentC Is Nothing Then
            MsgBox("Please select one centre code and Proceed.")
            Return
        End If

        Dim cmd As New SqlCommand
        Dim con As New SqlConnection
        con = New SqlConnection(connString)
        ' Unlike the Fill procedures, this runs for the whole centre in CentC with no faculty ID,
        ' and the success message appears only when the procedure raises no exception.
        cmd = New SqlCommand("sp_AppraisalRep_Final_J2", con)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@Startdate", Format(Date1.Value, "yyyy-MM-dd"))
        cmd.Parameters.AddWithValue("@Enddate", Format(Date2.Value, "yyyy-MM-dd"))
        cmd.Parameters.AddWithValue("@CentCode", CentC)

        Try
            con.Open()
            cmd.ExecuteNonQuery()

            MsgBox("Successfully Refreshed")

        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            con.Close()
            cmd.Dispose()
            con.Dispose()

        End Try

    End Sub
End Class
