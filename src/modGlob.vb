''' <summary>
''' The connection strings of the feedback database (Conn) and of the central one with studycentres
''' (Conn1), read from App.config, the centre check that the screens run before they act, and the
''' report logins of App.config.
''' </summary>
Module modGlob
    Public Conn As String = ConfigurationManager.ConnectionStrings("Conn").ConnectionString
    Public Conn1 As String = ConfigurationManager.ConnectionStrings("Conn1").ConnectionString
    ''' <summary>
    ''' App.config's connection strings (the report logins) and settings (the FTP and SMTP logins,
    ''' the key of the feedback links), kept from the start: under Mono, the first use of System.Web
    ''' (HttpUtility) swaps ConfigurationManager's source for a web one that lacks them.
    ''' </summary>
    Public ConnectionStrings As ConnectionStringSettingsCollection = ConfigurationManager.ConnectionStrings
    Public AppSettings As Specialized.NameValueCollection = ConfigurationManager.AppSettings

    ''' <summary>
    ''' Gives 1 when the user may act for the centre, else 0. An empty centre gives 1, because each
    ''' screen checks that itself; so does a centre in the user's comma-separated list in
    ''' Mainfrm.txtCC (compared trimmed), and any centre when that list is "*".
    ''' </summary>
    Public Function CentreChecking(ByVal CentCode As String) As Integer
        If CentCode = "" Or Mainfrm.txtCC.Text = "*" Then
            Return 1
        End If
        For Each code As String In Mainfrm.txtCC.Text.Split(","c)
            If code.Trim = CentCode.Trim Then
                Return 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Points the report's first data source at the server, database, user and password of the
    ''' named connection string of App.config.
    ''' </summary>
    Public Sub SetReportConnection(ByVal report As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal name As String)
        Dim login As New SqlClient.SqlConnectionStringBuilder(ConnectionStrings(name).ConnectionString)
        report.DataSourceConnections.Item(0).SetConnection(login.DataSource, login.InitialCatalog, login.UserID, login.Password)
    End Sub
End Module
