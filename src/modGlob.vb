''' <summary>
''' The connection strings of the feedback database (Conn) and of the central one with studycentres
''' (Conn1), read from App.config, and the centre check that the screens run before they act.
''' </summary>
Module modGlob
    Public Conn As String = ConfigurationManager.ConnectionStrings("Conn").ConnectionString
    Public Conn1 As String = ConfigurationManager.ConnectionStrings("Conn1").ConnectionString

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
End Module
