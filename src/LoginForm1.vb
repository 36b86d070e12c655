Public Class LoginForm1

    ''' <summary>
    ''' Looks the pair up in Users. On success the user's centre codes go to Mainfrm.txtCC, Mainfrm
    ''' opens and the login hides; ScanImages reads UsernameTextBox later.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim con As New SqlClient.SqlConnection(Conn1)
        Dim cmd As New SqlClient.SqlCommand("select CentreCodes from Users where UserName=@user AND Password=@pwd", con)
        cmd.Parameters.AddWithValue("@user", UsernameTextBox.Text)
        cmd.Parameters.AddWithValue("@pwd", PasswordTextBox.Text)
        con.Open()
        Dim codes As Object = cmd.ExecuteScalar()
        con.Close()
        If codes Is Nothing Then
            MsgBox("Invalid user name or password.")
            PasswordTextBox.Focus()
        Else
            Mainfrm.txtCC.Text = codes.ToString.Trim
            Mainfrm.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
