' Uploads a folder of scanned feedback images to an FTP server and records each import in the
' database. On load the form fills the centre code list. Focus events then chain the other
' choices: leaving the centre box loads template names, leaving the template box loads open batch
' codes for that centre, and entering either box clears the lists that depend on it. The import
' button checks the centre and makes sure the centre folder and its batch_phase subfolder exist on
' the server. It then uploads every file at the top level of a chosen local folder and writes one
' LogTab row if at least one file was sent.
Imports System.Net
Imports System.Data.SqlClient
Imports System.IO

Public Class ScanImages
    ''' <summary>
    ''' This class-level command is used only by the import handler; the load and focus handlers
    ''' declare their own local obj, which hides this field inside them.
    ''' </summary>
    Dim obj As SqlCommand

    ''' <summary>
    ''' The main form's txtCC sets the centre codes. A comma-separated list is split as typed, with
    ''' no trimming, so "101, 102" gives "101" and " 102". A lone "*" loads every distinct code from
    ''' studycentres through modGlob.Conn1, trimmed. An empty box leaves the list empty.
    ''' </summary>
    Private Sub Scan_Images_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim codes As String
        Dim CCvalues() As String
        Dim CCValInt As Integer
        If Mainfrm.txtCC.Text <> "" Then
            If Mainfrm.txtCC.Text <> "*" Then
                codes = Mainfrm.txtCC.Text
                CCvalues = codes.Split(",")
                For CCValInt = 0 To UBound(CCvalues)
                    cmbCC.Items.Add(CCvalues(CCValInt))
                Next
            Else
                Dim Conn1 As New SqlConnection
                Conn1.ConnectionString = modGlob.Conn1
                Dim obj As SqlCommand
                Dim SSQL As String
                Dim rsl As SqlDataReader
                SSQL = "select distinct studycentrecode from studycentres"
                obj = New SqlCommand(SSQL, Conn1)
                Conn1.Open()
                rsl = obj.ExecuteReader()
                If rsl.HasRows Then
                    Do While (rsl.Read)
                        cmbCC.Items.Add(rsl(0).ToString.Trim)
                    Loop
                End If
                Conn1.Close()
            End If
        End If


        lblInst.Text = "Note: Instructions for Scan,"
        lblInst1.Text = "1. Please scan only the front side of the feedback Format."
        lblInst2.Text = "2. Do not Mix multiple batches/phases in one Feed back File / Folder."
        lblInst3.Text = "3. Arrange the Feedback forms in such a way that forms pertaining to a Faculty member are all together."
        lblInst4.Text = "4. Do not upload multiple batches together. Upload one by one."
        lblInst5.Text = "Thats it."

        Date1.CustomFormat = "dd-MMM-yyyy"
        ProgressBar1.Visible = False
    End Sub

    Private Sub cmbCC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Empties the centre box with a warning when its text is not numeric; IsNumeric("") is False,
    ''' so an empty box is rejected as well.
    ''' </summary>
    Private Sub cmbCC_TextChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsNumeric(cmbCC.Text) Then
            cmbCC.Text = ""
            MessageBox.Show("Please enter a numeric value.")
        End If
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim Iscomplete As Boolean = False
        Dim allowed As Integer
        ' Only a result of exactly 1 from CentreChecking lets the import go on; any other value
        ' ends the click with no message at all.
        allowed = CentreChecking(cmbCC.Text)
        If allowed = 1 Then
        ' Centre, template, batch and phase must all be non-empty; the faculty boxes and the date
        ' are not checked here.
        If cmbCC.Text <> "" And txtTemp.Text <> "" And txtBC.Text <> "" And txtPh.Text <> "" Then
            Dim ftpRequest As FtpWebRequest = Nothing
            Dim ftpStream As Stream = Nothing
            ' NLST on the directory is used as an existence probe. A 550 reply
            ' (ActionNotTakenFileUnavailable) leads to MakeDirectory, and any other failure, with a
            ' reply or without one (no connection), is passed over.
            Dim sDirectoryAddress As String = "ftp://ftp.scans.example/Uploads/ScanImages/" + cmbCC.Text + "/"
            Dim serverRequest1 As FtpWebRequest = CType(WebRequest.Create(sDirectoryAddress), FtpWebRequest)
            serverRequest1.Credentials = New NetworkCredential(modGlob.AppSettings("FtpUser"), modGlob.AppSettings("FtpPassword"))
            serverRequest1.Method = "NLST"
            Try
                Using serverResponse1 As FtpWebResponse = serverRequest1.GetResponse()
                End Using
            Catch WebEx As WebException
                Dim response As FtpWebResponse = DirectCast(WebEx.Response, FtpWebResponse)

                If response IsNot Nothing AndAlso response.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                    Try
                        ' MakeDirectory targets the centre path itself. Any failure here is
                        ' swallowed and only the stream is released, so the batch step below still
                        ' runs.
                        ftpRequest = CType(WebRequest.Create(New Uri("ftp://ftp.scans.example/Uploads/ScanImages/" + cmbCC.Text)), FtpWebRequest)
                        ftpRequest.Method = WebRequestMethods.Ftp.MakeDirectory
                        ftpRequest.UseBinary = True
                        ftpRequest.Credentials = New NetworkCredential(modGlob.AppSettings("FtpUser"), modGlob.AppSettings("FtpPassword"))
                        Dim ftpResponse As FtpWebResponse = CType(ftpRequest.GetResponse(), FtpWebResponse)
                        ftpStream = ftpResponse.GetResponseStream
                        ftpStream.Close()
                        response.Close()
                    Catch ex As Exception
                        If ftpStream IsNot Nothing Then
                            ftpStream.Close()
                            ftpStream.Dispose()
                        End If
                    End Try
                End If
            End Try
            Dim ftpRequest1 As FtpWebRequest = Nothing
            Dim ftpStream1 As Stream = Nothing
            ' The second level holds one folder per batch and phase, named batch_phase: centre
            ' 101, batch B12, phase 2 gives .../ScanImages/101/B12_2/. It uses the same
            ' probe-then-create steps as above and runs after them, so the centre folder is
            ' handled first.
            Dim sDirectoryAddress1 As String = "ftp://ftp.scans.example/Uploads/ScanImages/" + cmbCC.Text + "/" + txtBC.Text + "_" + txtPh.Text + "/"
            Dim serverRequest As FtpWebRequest = CType(WebRequest.Create(sDirectoryAddress1), FtpWebRequest)
            serverRequest.Credentials = New NetworkCredential(modGlob.AppSettings("FtpUser"), modGlob.AppSettings("FtpPassword"))
            serverRequest.Method = "NLST"
            Try
                Using serverResponse As FtpWebResponse = serverRequest.GetResponse()
                End Using
            Catch WebEx As WebException
                Dim response1 As FtpWebResponse = DirectCast(WebEx.Response, FtpWebResponse)

                If response1 IsNot Nothing AndAlso response1.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                    Try
                        ftpRequest1 = CType(WebRequest.Create(New Uri("ftp://ftp.scans.example/Uploads/ScanImages/" + cmbCC.Text + "/" + txtBC.Text + "_" + txtPh.Text)), FtpWebRequest)
                        ftpRequest1.Method = WebRequestMethods.Ftp.MakeDirectory
                        ftpRequest1.UseBinary = True
                        ftpRequest1.Credentials = New NetworkCredential(modGlob.AppSettings("FtpUser"), modGlob.AppSettings("FtpPassword"))
                        Dim ftpResponse As FtpWebResponse = CType(ftpRequest1.GetResponse(), FtpWebResponse)
                        ftpStream1 = ftpResponse.GetResponseStream
                        ftpStream1.Close()
                        ftpResponse.Close()
                    Catch ex As Exception
                        If ftpStream1 IsNot Nothing Then
                            ftpStream1.Close()
                            ftpStream1.Dispose()
                        End If
                    End Try
                End If
            End Try
            ' Cancelling the dialog skips the upload, but any server folders created above stay in
            ' place.
            If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    Dim folderName As String = FolderBrowserDialog1.SelectedPath
                    My.Computer.FileSystem.CurrentDirectory = folderName
                    ' GetFiles lists only the top level of the chosen folder, so files in
                    ' subfolders are not sent. Setting CurrentDirectory changes the process
                    ' working directory for the rest of the run.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.CurrentDirectory)
                        Dim fileName As String = foundFile

                        ' Each pass strips the text up to and including the first path separator
                        ' ("\" on Windows, "/" under Mono on Linux), so C:\scans\a.jpg becomes a.jpg.
                        While InStr(fileName, Path.DirectorySeparatorChar) > 0
                            fileName = Replace(fileName, fileName.Substring(0, InStr(fileName, Path.DirectorySeparatorChar)), "", 1, 1)
                        End While
                        ' The target is the batch_phase folder plus the bare file name produced by
                        ' the loop above.
                        Dim ftpReq As FtpWebRequest = CType(WebRequest.Create("ftp://ftp.scans.example/Uploads/ScanImages/" + cmbCC.Text + "/" + txtBC.Text + "_" + txtPh.Text + "/" & fileName), FtpWebRequest)
                        ftpReq.Credentials = New NetworkCredential(modGlob.AppSettings("FtpUser"), modGlob.AppSettings("FtpPassword"))
                        ftpReq.Method = WebRequestMethods.Ftp.UploadFile
                        ' The whole file is read into memory before anything is written to the
                        ' request stream.
                        Dim bytes() As Byte = System.IO.File.ReadAllBytes(foundFile)
                        Dim requestStream As Stream = ftpReq.GetRequestStream()
                        ' The chunk count is the size in MiB rounded by Convert.ToInt16 to the
                        ' nearest whole number, with halves going to the even number. A 2.6 MiB
                        ' file gives 3 chunks: two of 1 MiB and a last of 0.6 MiB. A 2.4 MiB file
                        ' gives 2, the last carrying 1.4 MiB. Sizes up to and including 0.5 MiB
                        ' give 0 and take the single-write branch.
                        If Convert.ToInt16(bytes.Length / (1024 * 1024)) > 0 Then
                            For chunk As Integer = 0 To Convert.ToInt16(bytes.Length / (1024 * 1024)) - 1
                                ProgressBar1.Visible = True
                                ProgressBar1.Minimum = 0
                                ' The maximum is reset to chunk + 100 on every pass, and each
                                ' PerformStep adds 2 to the value.
                                ProgressBar1.Maximum = chunk + 100
                                ProgressBar1.Step = 2
                                ' The last chunk writes from its offset to the end of the array,
                                ' so any bytes left over from rounding down go out with it.
                                If chunk = Convert.ToInt16(bytes.Length / (1024 * 1024)) - 1 Then
                                    requestStream.Write(bytes, chunk * 1024 * 1024, bytes.Length - (chunk * 1024 * 1024))
                                Else
                                    requestStream.Write(bytes, chunk * 1024 * 1024, 1024 * 1024)
                                End If
                                ProgressBar1.PerformStep()
                            Next
                            ' Iscomplete is set once any file has been written and is never reset,
                            ' so a single sent file is enough for the log row below.
                            Iscomplete = True
                            requestStream.Close()
                            requestStream.Dispose()
                        Else
                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ProgressBar1.Maximum = 100
                            ProgressBar1.Step = 1
                            requestStream.Write(bytes, 0, bytes.Length)
                            Iscomplete = True
                            requestStream.Close()
                            requestStream.Dispose()
                        End If
                    Next
                    ' An empty folder leaves Iscomplete False and ends in the failure message with
                    ' no log row.
                    If Iscomplete = True Then
                        Dim strinsertqry As String
                        ' One row is written per import, not per file. It holds the centre,
                        ' template, batch, phase, the six faculty boxes, the two dates and the
                        ' login name from LoginForm1.
                        strinsertqry = "Insert Into LogTab(CentCode,Template,Batchcode,Phase,Fac1,Fac2,Fac3,Fac4,Fac5,Fac6,DatofFB,DatofUpload,UploadedBy) values (@CentCode,@Template,@Batchcode,@Phase,@Fac1,@Fac2,@Fac3,@Fac4,@Fac5,@Fac6,@DatofFB,@DatofUpload,@UploadedBy)"
                        Dim Conn As New SqlConnection
                        ' The log goes through modGlob.Conn, while the centre list on load uses
                        ' modGlob.Conn1.
                        Conn.ConnectionString = modGlob.Conn
                        Conn.Open()
                        obj = New SqlCommand(strinsertqry, Conn)
                        obj.CommandText = strinsertqry
                        obj.Parameters.AddWithValue("@CentCode", cmbCC.Text)
                        obj.Parameters.AddWithValue("@Template", txtTemp.Text)
                        obj.Parameters.AddWithValue("@Batchcode", txtBC.Text)
                        obj.Parameters.AddWithValue("@Phase", txtPh.Text)
                        obj.Parameters.AddWithValue("@Fac1", txtF1.Text)
                        obj.Parameters.AddWithValue("@Fac2", txtF2.Text)
                        obj.Parameters.AddWithValue("@Fac3", txtF3.Text)
                        obj.Parameters.AddWithValue("@Fac4", txtF4.Text)
                        obj.Parameters.AddWithValue("@Fac5", txtF5.Text)
                        obj.Parameters.AddWithValue("@Fac6", txtF6.Text)
                        ' Both dates are sent as formatted text: the feedback date as yyyy-MM-dd
                        ' and the local upload time as yyyy-MM-dd HH:mm:ss.
                        obj.Parameters.AddWithValue("@DatofFB", Format(Date1.Value, "yyyy-MM-dd"))
                        obj.Parameters.AddWithValue("@DatofUpload", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        obj.Parameters.AddWithValue("@UploadedBy", LoginForm1.UsernameTextBox.Text)
                        obj.ExecuteNonQuery()
                        Conn.Close()
                        ProgressBar1.Visible = False
                        MsgBox("Successfully Imported")
                    Else
                        MsgBox("Sorry, Unable to Import your file.")
                    End If
                Catch ex As Exception
                    ' Any failure while reading, uploading or logging ends up here. Files already
                    ' sent stay on the server, and no log row is written.
                    MsgBox("Exc-4" + ex.Message)
                End Try
            Else
                MsgBox("Sorry, You have cancelled the process.")
            End If
        Else
            MsgBox("Please check CentreCode/Template/BatchCode/Phase/Date Of Feedback")
        End If
        End If
    End Sub

    ''' <summary>
    ''' Entering the centre box clears the template and batch text and lists, so they reload for
    ''' whichever centre is chosen when focus leaves it.
    ''' </summary>
    Private Sub cmbCC_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCC.GotFocus
        txtBC.Text = ""
        txtBC.Items.Clear()

        txtTemp.Text = ""
        txtTemp.Items.Clear()

    End Sub

    ''' <summary>
    ''' Template names come from templateOpt for any non-empty centre, and the list is the same
    ''' whatever the centre is. Items are appended, so duplicates are avoided only because the
    ''' GotFocus handler cleared the list first.
    ''' </summary>
    Private Sub cmbCC_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCC.LostFocus
        If cmbCC.Text <> "" Then
            Dim connection As New SqlConnection
            connection.ConnectionString = Conn
            Dim obj As SqlCommand
            Dim rsl As SqlDataReader
            Dim strsql As String
            strsql = "select distinct TempName from templateOpt order by TempName asc"
            obj = New SqlCommand(strsql, connection)

            connection.Open()
            rsl = obj.ExecuteReader()
            While rsl.Read
                txtTemp.Items.Add(rsl(0))
            End While

            connection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the batch list so the batches loaded on leaving the template box are not added on top
    ''' of earlier ones.
    ''' </summary>
    Private Sub txtTemp_GotFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemp.GotFocus
        txtBC.Items.Clear()
    End Sub

    ''' <summary>
    ''' Open batches for the centre are loaded only when both the centre and the template are set.
    ''' If the centre is empty, focusing cmbCC also fires its GotFocus handler, which clears the
    ''' template and batch boxes.
    ''' </summary>
    Private Sub txtTemp_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTemp.LostFocus
        If cmbCC.Text <> "" Then
            If txtTemp.Text <> "" Then
                Dim connection As New SqlConnection
                connection.ConnectionString = Conn
                Dim obj As SqlCommand
                Dim rsl As SqlDataReader
                Dim strsql As String
                ' The query keeps only batches with no end date and a non-empty code, sorted by
                ' code.
                strsql = "select distinct BatchCode from BatchAssociation where cstudy=@cstudy AND enddate is null and batchcode IS NOT NULL and BatchCode<>'' order by batchcode asc"
                obj = New SqlCommand(strsql, connection)
                obj.Parameters.AddWithValue("@cstudy", cmbCC.Text)

                connection.Open()
                rsl = obj.ExecuteReader()
                While rsl.Read
                    txtBC.Items.Add(rsl(0))
                End While

                connection.Close()
            Else
                MsgBox("Please select a Template")
                txtTemp.Focus()
            End If
        Else
            MsgBox("Please select a Centre Code")
            cmbCC.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Normalises the batch code, so " b12 " becomes "B12" in both the FTP folder name and the log
    ''' row.
    ''' </summary>
    Private Sub txtBC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBC.LostFocus
        txtBC.Text = txtBC.Text.ToUpper.Trim
    End Sub

End Class
