' Fills a centre-code combo box when the form loads and, on a button click, drives six Crystal
' reports, each in its own viewer, filtered to the chosen centre and the range from Date1 to
' Date2. The load handler must run first so that cmbCC has codes to pick from. For each report,
' the click handler calls SetReportConnection with the "AppraisalSheet" key, sets a record
' selection formula and refreshes the viewer. The report objects are form fields, so each click
' reuses the same instances and replaces their formulas.
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Public Class AppraisalSheet
    Dim st As String
    ''' <summary>
    ''' Each of these is created once with the form and reused on every click, so nothing from a
    ''' previous selection formula carries over once the click handler overwrites it.
    ''' </summary>
    Dim Report6 As New CrystalReport6
    Dim Report7 As New CrystalReport7
    Dim Report8 As New CrystalReport8
    Dim Report9 As New CrystalReport9
    Dim Report10 As New CrystalReport10
    Dim Report11 As New CrystalReport11
    Dim n As Integer
    Private Sub cmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReport.Click
        Dim allowed As Integer
        ' Any result other than 1 ends the handler silently, without the centre-code prompt below.
        allowed = CentreChecking(cmbCC.Text)
        If allowed = 1 Then
            ' The empty-text check comes after CentreChecking, so CentreChecking also receives an
            ' empty string.
            If cmbCC.Text <> "" Then
                Dim connection As New SqlClient.SqlConnection
                connection.ConnectionString = modGlob.ConnectionStrings("AppraisalSheet").ConnectionString

                SetReportConnection(Report6, "AppraisalSheet")
                ' Single quotes are doubled so that a code such as A'1 becomes the literal 'A''1'
                ' in the Crystal formula. Dates go inside # delimiters in yyyy-MM-dd form, and
                ' both ends of the range are inclusive.
                Report6.RecordSelectionFormula = "{TimeTable.CentCode}= '" & Replace(cmbCC.Text, "'", "''") & "' and {TimeTable.Dates}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {TimeTable.Dates}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "#"
                CRViewer1.ReportSource = Report6
                CRViewer1.RefreshReport()
                CRViewer1.Show()

                SetReportConnection(Report7, "AppraisalSheet")
                ' The extra StartLate>0 term keeps only classes that started late.
                Report7.RecordSelectionFormula = "{ClassStartLateViewRep.CentCode}= '" & Replace(cmbCC.Text, "'", "''") & "' and {ClassStartLateViewRep.Dates}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {ClassStartLateViewRep.Dates}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "# and {ClassStartLateViewRep.StartLate}>0"
                CRViewer2.ReportSource = Report7
                CRViewer2.RefreshReport()
                CRViewer2.Show()


                SetReportConnection(Report8, "AppraisalSheet")
                Report8.RecordSelectionFormula = "{Papers.CentCode}= '" & Replace(cmbCC.Text, "'", "''") & "' and {Papers.DatOfAllot}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {Papers.DatOfAllot}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "# "
                CRViewer3.ReportSource = Report8
                CRViewer3.RefreshReport()
                CRViewer3.Show()

                SetReportConnection(Report9, "AppraisalSheet")
                ' This matches Report8 except that it filters on DatOfAllotV rather than
                ' DatOfAllot.
                Report9.RecordSelectionFormula = "{Papers.CentCode}= '" & Replace(cmbCC.Text, "'", "''") & "' and {Papers.DatOfAllotV}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {Papers.DatOfAllotV}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "# "
                CRViewer4.ReportSource = Report9
                CRViewer4.RefreshReport()
                CRViewer4.Show()

                SetReportConnection(Report10, "AppraisalSheet")
                ' There is no CentCode term here, so this report lists CopyCollections rows for
                ' every centre within the date range.
                Report10.RecordSelectionFormula = "{CopyCollections.AllotedOn}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {CopyCollections.AllotedOn}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "# "
                CRViewer5.ReportSource = Report10
                CRViewer5.RefreshReport()
                CRViewer5.Show()

                SetReportConnection(Report11, "AppraisalSheet")
                Report11.RecordSelectionFormula = "{StaffExplain.CentCode}= '" & Replace(cmbCC.Text, "'", "''") & "' and {StaffExplain.dat}>=#" & Format(Date1.Value, "yyyy-MM-dd") & "# and {StaffExplain.dat}<=#" & Format(Date2.Value, "yyyy-MM-dd") & "# "
                CRViewer6.ReportSource = Report11
                CRViewer6.RefreshReport()
                CRViewer6.Show()
                connection.Close()
            Else
                MsgBox("Please select your centre code")
            End If
        End If

    End Sub

    Private Sub AppraisalSheet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty txtCC leaves the combo box with no items.
        If Mainfrm.txtCC.Text <> "" Then
            ' "*" loads every code from the studycentres table; any other text is split on commas,
            ' and the pieces are added untrimmed, so "A, B" yields " B".
            If Mainfrm.txtCC.Text <> "*" Then
                Dim strArray As String()
                Dim codes As String = Mainfrm.txtCC.Text
                strArray = codes.Split(","c)


                Dim i As Integer
                For i = 0 To UBound(strArray)
                    Me.cmbCC.Items.Add(strArray(i))

                Next
            Else
                Dim connection As New SqlClient.SqlConnection
                connection.ConnectionString = modGlob.Conn1
                Dim SQLstring As String
                ' DISTINCT avoids duplicate entries in the combo box; the values are trimmed when
                ' they are added.
                SQLstring = "select distinct studycentrecode from studycentres"
                Dim command As New SqlCommand(SQLstring, connection)
                connection.Open()
                Dim reader As SqlDataReader
                reader = command.ExecuteReader()
                ' An empty table leaves the combo box with no items.
                If reader.HasRows Then
                    While reader.Read
                        Me.cmbCC.Items.Add(reader.Item(0).ToString.Trim)

                    End While
                End If
                connection.Close()
            End If
        End If

    End Sub
End Class
