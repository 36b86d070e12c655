''' <summary>
''' Ties this report to its embedded design CrystalReport9.rpt; the setter discards any assigned
''' value, so that resource name never changes.
''' </summary>
Public Class CrystalReport9
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides Property ResourceName() As String
        Get
            Return "CrystalReport9.rpt"
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
End Class
