' Stand-in for Crystal Reports (CrystalDecisions.Windows.Forms): a report renderer is not rebuilt
' here. The viewer shows, as plain text in itself, what its report holds when it is refreshed.

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits Global.System.Windows.Forms.TextBox

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property DisplayToolbar As Boolean
        Public Property SelectionFormula As String
        Public Property ViewTimeSelectionFormula As String
        Public Property ReportSource As Object

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = Global.System.Windows.Forms.ScrollBars.Both
        End Sub

        Public Sub RefreshReport()
            Dim report = TryCast(ReportSource, ReportDocument)
            Text = If(report Is Nothing, "", report.Describe())
        End Sub

        Public Overrides Sub Refresh()
            RefreshReport()
            MyBase.Refresh()
        End Sub
    End Class

End Namespace
