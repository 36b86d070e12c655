' Lets the user pick study centres, lists the faculty and centre pairs for them, and shows a
' Crystal report. The report is filtered by a date range, by those pairs and by optional upper
' limits on the TeaPer and ReaPer columns. Load fills the centre list, either from the main form
' or from the studycentres table. cmdProceed_Click then reads fbcrp and fills txtFID with
' "FID-CentCode" strings, which Button1_Click splits back into selection-formula pieces held in
' fields. Button1_Click applies the formula and then calls ViewFacModDue, which rebuilds it from
' those fields and reveals the viewer. The focus and checkbox handlers hide the viewer and busy
' picture whenever an input is touched, so Proceed must run before the button.
Imports System.Data.SqlClient

Public Class FacModDueImport
    Dim r As SqlDataReader
    Dim cmd As New SqlCommand
    Dim da As New SqlDataAdapter
    Dim ds As New DataSet
    Dim CC As String
    Dim TempName As String
    Dim cc0 As String
    Dim ph0 As String
    Dim da0 As String
    Dim fid0 As String
    Dim bc0 As String
    Dim FB0 As String
    Dim aa10 As String
    Dim aa20 As String
    Dim a30 As String
    Dim a40 As String
    Dim a50 As String
    Dim a60 As String
    Dim a70 As String
    Dim a80 As String
    Dim a90 As String
    Dim a100 As String
    Dim a110 As String
    Dim a120 As String
    Dim a130 As String
    Dim a140 As String
    Dim a150 As String
    Dim a160 As String
    Dim a170 As String
    Dim a180 As String
    Dim a190 As String
    Dim a200 As String
    Dim a210 As String
    Dim a220 As String
    Dim a230 As String
    Dim a240 As String
    Dim a250 As String
    Dim SumAvg As Double
    Dim SumAvg1 As Double
    Dim teaper As Double
    Dim reaper As Double
    Dim objCommand As SqlCommand
    Dim bc As String
    Dim i As Integer
    ''' <summary>
    ''' One report instance serves every click, so each run must set its RecordSelectionFormula
    ''' again or the previous filter would stay in force.
    ''' </summary>
    Dim report15 As New CrystalReport15
    ''' <summary>
    ''' Both strings are copied from Conn and Conn1 when the form is created: connString is used for
    ''' fbcrp and connString1 for studycentres.
    ''' </summary>
    Dim connString As String = Conn
    Dim connString1 As String = Conn1
    Dim FID As String
    Dim FIDTmp As String
    Dim FT As String
    ''' <summary>
    ''' FinalT, FT and CT are fields because Button1_Click builds them and ViewFacModDue reads them
    ''' again.
    ''' </summary>
    Dim FinalStr As String
    Dim FinalT As String
    Dim CCTmp As String
    Dim CT As String

    ''' <summary>
    ''' Runs in a fixed order: it validates the limits, builds either the pairwise FinalT or the
    ''' separate FT and CT lists, applies the formula to report15, and then hands off to
    ''' ViewFacModDue to apply it again and show the viewer.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        teaper = 0
        reaper = 0
        ' Both limit boxes are checked before any report work, using the same style and culture as
        ' FormulaNumber, so the later Parse calls cannot throw. For example, "abc" shows the
        ' message, focuses that box and returns, while a blank box passes.
        For Each limit As TextBox In {txtTeaFB, txtReaFB}
            If limit.Text <> "" And Not Decimal.TryParse(limit.Text, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, Nothing) Then
                MsgBox("Please enter a number as the FB limit.")
                limit.Focus()
                Return
            End If
        Next
        ' The picker dates go through hidden text boxes and are read back with Convert.ToDateTime,
        ' so both conversions use the current culture.
        txtSD.Text = Date1.Value
        txtED.Text = Date2.Value
        bc = ""
        ' A centre must have been chosen; otherwise only the message at the end is shown and no
        ' report is built.
        If cmbCC.Text <> "" Then
            Dim conn As New SqlConnection
            conn.ConnectionString = connString
            ' For a ListBox, Text is the text of the selected item, so this branch runs only when
            ' at least one faculty is selected.
            If txtFID.Text <> "" Then
                PBox1.Visible = True
                MsgBox("You have selected " & txtFID.SelectedItems.Count & " faculties.")
                For i As Integer = 0 To txtFID.SelectedItems.Count - 1
                    If i = 0 Then
                        ' Items have the form "FID-CentCode" and are split at the first dash; Mid
                        ' is 1-based, so IndexOf+2 starts just after the dash. For "F12-C3",
                        ' IndexOf gives 3, the centre is Mid from 5, giving "C3", and the FID is
                        ' Mid(1,3), giving "F12".
                        CC = "CentCode='" & Mid(txtFID.SelectedItems(i), txtFID.SelectedItems(i).ToString.IndexOf("-") + 2, txtFID.SelectedItems(i).ToString.Length) & "'"
                        FID = "FID='" & Mid(txtFID.SelectedItems(i), 1, txtFID.SelectedItems(i).ToString.IndexOf("-")) & "'"
                        FinalStr = "(" & CC & " AND " & FID & ")"
                    Else
                        CC = "CentCode='" & Mid(txtFID.SelectedItems(i), txtFID.SelectedItems(i).ToString.IndexOf("-") + 2, txtFID.SelectedItems(i).ToString.Length) & "'"
                        FID = "FID='" & Mid(txtFID.SelectedItems(i), 1, txtFID.SelectedItems(i).ToString.IndexOf("-")) & "'"
                        FinalStr = FinalStr & " OR  (" & CC & " AND " & FID & ")"
                    End If
                Next i
            Else
                FID = ""
            End If

            ' The branch is chosen by the selected count, the same test ViewFacModDue uses, so
            ' both methods take matching paths.
            If txtFID.SelectedItems.Count > 0 Then
                For j = 0 To txtFID.SelectedItems.Count - 1
                    ' FormulaText doubles any apostrophe so the value stays inside the
                    ' single-quoted formula literal.
                    FIDTmp = FormulaText(Mid(txtFID.SelectedItems(j), 1, txtFID.SelectedItems(j).ToString.IndexOf("-")))
                    CCTmp = FormulaText(Mid(txtFID.SelectedItems(j), txtFID.SelectedItems(j).ToString.IndexOf("-") + 2, txtFID.SelectedItems(j).ToString.Length))

                    If j = 0 Then
                        FT = "{facmodduefinal.FID}='" & FIDTmp & "'"
                        CT = "{facmodduefinal.CentCode}='" & CCTmp & "'"
                        ' Each selected item becomes its own pair, so two selections give "(FT1
                        ' AND CT1) OR (FT2 AND CT2)" and a faculty matches only with its own
                        ' centre.
                        FinalT = "(" & FT & " AND " & CT & ")"
                    Else
                        FT = "{facmodduefinal.FID}='" & FIDTmp & "'"
                        CT = "{facmodduefinal.CentCode}='" & CCTmp & "'"
                        FinalT = FinalT & " OR (" & FT & " AND " & CT & ")"
                    End If
                Next j
                txtSD.Text = Date1.Value
                txtED.Text = Date2.Value
                CrystalReportViewer1.Refresh()

                ' Called before the formula is set, on every run, so each report run uses the
                ' connection set up for this form.
                SetReportConnection(report15, "FacModDueImport")
                ' A blank limit box means no limit. A filled box holds a number: the click checked
                ' that first.
                If txtTeaFB.Text = "" And txtReaFB.Text = "" Then
                    ' This selected-faculty path filters on DatofImport, while the path with no
                    ' selection filters on FBDate. Dates are written as date(yyyy,MM,dd) for the
                    ' formula.
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") "
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text = "" Then
                    ' FormulaNumber rewrites the limit in invariant form, so the comparison text
                    ' has a dot decimal and no group separators.
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text)
                ElseIf txtTeaFB.Text = "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text) + " AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                End If
                CrystalReportViewer1.ReportSource = report15
                CrystalReportViewer1.RefreshReport()
                ' ViewFacModDue rebuilds the same formula from FinalT, or from FT and CT, and
                ' then swaps the busy picture for the viewer.
                ViewFacModDue()
            Else
                ' Reached when nothing in txtFID is selected; the faculty list built by Proceed
                ' supplies the pairs instead.
                PBox1.Visible = True
                ' With no selected faculty, every faculty that Proceed listed for the chosen
                ' centres is taken.
                For j = 0 To txtFID.Items.Count - 1
                    ' Iterates Items rather than SelectedItems, splitting each entry at the first
                    ' dash in the same way as the selected path.
                    FIDTmp = FormulaText(Mid(txtFID.Items(j), 1, txtFID.Items(j).ToString.IndexOf("-")))
                    CCTmp = FormulaText(Mid(txtFID.Items(j), txtFID.Items(j).ToString.IndexOf("-") + 2, txtFID.Items(j).ToString.Length))

                    If j = 0 Then
                        FT = "{facmodduefinal.FID}='" & FIDTmp & "'"
                        CT = "{facmodduefinal.CentCode}='" & CCTmp & "'"

                    Else
                        ' FIDs and centres are ORed in separate lists, then the two lists are
                        ' ANDed. Any listed FID therefore matches with any listed centre, not
                        ' only its own pair.
                        FT = FT & " OR {facmodduefinal.FID}='" & FIDTmp & "'"
                        CT = CT & " OR {facmodduefinal.CentCode}='" & CCTmp & "'"

                    End If
                Next j
                txtSD.Text = Date1.Value
                txtED.Text = Date2.Value
                SetReportConnection(report15, "FacModDueImport")
                If txtTeaFB.Text = "" And txtReaFB.Text = "" Then
                    ' The four branches differ only in which limit clauses are appended: none,
                    ' TeaPer, ReaPer or both, each tested with <=.
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ")"
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text = "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text)
                ElseIf txtTeaFB.Text = "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ") AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text) + " AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                End If
                CrystalReportViewer1.ReportSource = report15
                CrystalReportViewer1.RefreshReport()
                ViewFacModDue()
            End If

        Else
            MsgBox("Please check your CentreCode/FacultyID")
            cmbCC.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Depends on Button1_Click having just set FinalT, or FT and CT, and on the same selection
    ''' still being in place. It re-applies the matching formula, refreshes, and swaps PBox1 for the
    ''' viewer.
    ''' </summary>
    Private Sub ViewFacModDue()

        teaper = 0
        reaper = 0
        txtSD.Text = Date1.Value
        txtED.Text = Date2.Value
        bc = ""
        If cmbCC.Text <> "" Then
            Dim conn As New SqlConnection
            conn.ConnectionString = connString
            ' Mirrors the caller's branch test, so FinalT is read only when the caller built it.
            If txtFID.SelectedItems.Count > 0 Then
                txtSD.Text = Date1.Value
                txtED.Text = Date2.Value
                CrystalReportViewer1.Refresh()
                SetReportConnection(report15, "FacModDueImport")
                If txtTeaFB.Text = "" And txtReaFB.Text = "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") "
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text = "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text)
                ElseIf txtTeaFB.Text = "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.DatofImport}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.DatofImport}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FinalT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text) + " AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                End If
                ' Refreshes the report object itself before it is reattached, so the viewer loads
                ' data under the new formula.
                report15.Refresh()
                CrystalReportViewer1.ReportSource = report15
                CrystalReportViewer1.RefreshReport()
                ' Hiding the busy picture and showing the viewer only here means the report
                ' appears after its final formula is in place.
                PBox1.Visible = False
                CrystalReportViewer1.Visible = True
                CrystalReportViewer1.Show()
            Else
                ' The busy picture stays up only until the viewer is shown a few lines below.
                PBox1.Visible = True
                txtSD.Text = Date1.Value
                txtED.Text = Date2.Value
                SetReportConnection(report15, "FacModDueImport")
                If txtTeaFB.Text = "" And txtReaFB.Text = "" Then
                    ' Rebuilt from FT and CT exactly as in Button1_Click's matching branch, so
                    ' both applications use the same filter.
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ")"
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text = "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text)
                ElseIf txtTeaFB.Text = "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ") AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                ElseIf txtTeaFB.Text <> "" And txtReaFB.Text <> "" Then
                    report15.RecordSelectionFormula = "({facmodduefinal.FBDate}>=date(" + Convert.ToDateTime(txtSD.Text).ToString("yyyy,MM,dd") + ") and {facmodduefinal.FBDate}<= date(" + Convert.ToDateTime(txtED.Text).ToString("yyyy,MM,dd") + ")) and (" + FT + ") AND (" + CT + ") AND {facmodduefinal.TeaPer}<=" + FormulaNumber(txtTeaFB.Text) + " AND {facmodduefinal.ReaPer}<=" + FormulaNumber(txtReaFB.Text)
                End If
                CrystalReportViewer1.ReportSource = report15
                CrystalReportViewer1.RefreshReport()
                PBox1.Visible = False
                CrystalReportViewer1.Visible = True
                CrystalReportViewer1.Show()

            End If
        Else
            MsgBox("Please check your CentreCode/FacultyID")
            cmbCC.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Starts with the faculty group, busy picture, date text boxes and viewer hidden; the text
    ''' boxes only carry dates between methods.
    ''' </summary>
    Private Sub FacModDue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GroupBox1.Visible = False
        PBox1.Visible = False
        txtSD.Visible = False
        txtED.Visible = False
        CrystalReportViewer1.Visible = False
        ' An empty main-form centre text leaves the centre list empty, "*" loads every centre code
        ' from the database, and anything else is taken as a comma list.
        If Mainfrm.txtCC.Text <> "" Then
            If Mainfrm.txtCC.Text <> "*" Then
                Dim c As String = Mainfrm.txtCC.Text
                ' Split does not trim, so "A, B" adds "A" and " B" as separate items.
                Dim splitc() As String = c.Split(",")
                Dim i As Integer
                For i = 0 To UBound(splitc)
                    cmbCC.Items.Add(splitc(i))
                Next i
            Else
                Dim conn As New SqlConnection
                conn.ConnectionString = connString1
                ' DISTINCT avoids repeated codes, and each code is trimmed before it is added.
                Dim s As String = "select distinct studycentrecode from studycentres"
                Dim cmd1 As New SqlCommand(s, conn)
                conn.Open()
                Dim r As SqlDataReader
                r = cmd1.ExecuteReader()
                If r.HasRows Then
                    While r.Read()
                        cmbCC.Items.Add(r.Item(0).ToString.Trim)
                    End While
                End If
                conn.Close()
            End If
        End If
        ' The start date defaults to one year before now; Date2 keeps its own initial value.
        Date1.Value = Now.AddDays(-365)
        Date1.CustomFormat = "dd-MMM-yyyy"
        Date2.CustomFormat = "dd-MMM-yyyy"
        PBox1.Visible = False
        optScan.Checked = True
    End Sub

    Private Sub txtFID_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CrystalReportViewer1.Visible = False
    End Sub

    Private Sub Date1_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Date1.GotFocus
        hideRep()
    End Sub

    Private Sub Date2_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Date2.GotFocus
        hideRep()
    End Sub

    Private Sub cmbCC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFID.Items.Clear()
    End Sub

    ''' <summary>
    ''' Hides the report whenever the faculty list gets focus, so a shown report never disagrees
    ''' with a changed selection.
    ''' </summary>
    Private Sub txtFID_GotFocus1(ByVal sender As Object, ByVal e As EventArgs) Handles txtFID.GotFocus
        hideRep()

    End Sub

    Private Sub Date1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CrystalReportViewer1.Visible = False
    End Sub

    Private Sub Date2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CrystalReportViewer1.Visible = False
    End Sub

    ''' <summary>
    ''' Builds a parameterised OR of the selected centres and fills txtFID from fbcrp with one entry
    ''' per distinct FacultyID and CentCode pair, sorted by FacultyID.
    ''' </summary>
    Private Sub cmdProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceed.Click
        hideRep()
        If cmbCC.Text <> "" Then

            GroupBox1.Visible = True
            PBox1.Visible = False
            ' Two selected centres give "CentCode=@cc0 OR CentCode=@cc1"; the index keeps each
            ' parameter name unique.
            For i As Integer = 0 To cmbCC.SelectedItems.Count - 1
                If i = 0 Then
                    CC = "CentCode=@cc" & i
                Else
                    CC = CC & " OR CentCode=@cc" & i
                End If
            Next i
            CrystalReportViewer1.Visible = False
            Dim conn As New SqlConnection
            conn.ConnectionString = connString
            Dim s As String = "select distinct FacultyID,CentCode from fbcrp where (" & CC & ") order by FacultyID asc"
            Dim cmd1 As New SqlCommand(s, conn)
            For i As Integer = 0 To cmbCC.SelectedItems.Count - 1
                ' The parameter names are built with the same index as the condition text, so
                ' every placeholder gets exactly one value.
                cmd1.Parameters.AddWithValue("@cc" & i, cmbCC.SelectedItems(i).ToString)
            Next i
            conn.Open()
            Dim r As SqlDataReader
            r = cmd1.ExecuteReader()
            While r.Read()
                ' Joining with "-" produces the strings that Button1_Click splits at the first
                ' dash. Items are appended, not replaced; the centre list's GotFocus handler is
                ' what clears them.
                txtFID.Items.Add(r(0) + "-" + r(1))
            End While
            conn.Close()


        Else
            ' With no centre chosen the list is not queried, and CC is reset to empty.
            CC = ""
        End If


    End Sub

    ''' <summary>
    ''' Shared by the focus and checkbox handlers, so any change to the inputs hides the last report
    ''' and the busy picture.
    ''' </summary>
    Private Sub hideRep()
        CrystalReportViewer1.Visible = False
        PBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Uses the same style and culture as the click's validation, so "1,000" gives "1000" and
    ''' "12.50" gives "12.50" with a dot.
    ''' </summary>
    Private Function FormulaNumber(ByVal text As String) As String
        Return Decimal.Parse(text, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' "O'Neil" becomes "O''Neil", which the report formula reads as one apostrophe inside a quoted
    ''' string.
    ''' </summary>
    Private Function FormulaText(ByVal text As String) As String
        Return text.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Returning to the centres clears the faculty list and hides the group, so Proceed must run
    ''' again and the faculties always match the current centres.
    ''' </summary>
    Private Sub cmbCC_GotFocus1(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCC.GotFocus
        txtFID.Items.Clear()
        hideRep()
        PBox1.Visible = False
        GroupBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Selects or clears every centre, which only affects which centres the next Proceed queries.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        hideRep()
        If chkAll.Checked = True Then 'if its true then

            For i As Integer = 0 To cmbCC.Items.Count() - 1
                cmbCC.SetSelected(i, True)
            Next
        Else
            For i As Integer = 0 To cmbCC.Items.Count() - 1
                cmbCC.SetSelected(i, False)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Selecting every faculty sends the button down the pairwise selected path instead of the
    ''' Items path, even though the same entries are covered.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        hideRep()
        If CheckBox1.Checked = True Then 'if its true then

            For i As Integer = 0 To txtFID.Items.Count() - 1
                txtFID.SetSelected(i, True)
            Next
        Else
            For i As Integer = 0 To txtFID.Items.Count() - 1
                txtFID.SetSelected(i, False)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Both limit boxes hide the report on focus, so a shown report always matches the limits it
    ''' was built with.
    ''' </summary>
    Private Sub txtTeaFB_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtTeaFB.GotFocus
        hideRep()
    End Sub

    Private Sub txtReaFB_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtReaFB.GotFocus
        hideRep()
    End Sub
End Class
