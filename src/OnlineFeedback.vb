Imports System.Data.OleDb
Imports System.Net
Imports System.Net.Mail
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web
Public Class OnlineFeedback
    Dim r As System.Data.SqlClient.SqlDataReader
    ''' <summary>
    ''' The form-level command, adapter and dataset are used only by cmdSubmit_Click. cmdSend_Click
    ''' declares its own local cmd, which hides this field inside that method.
    ''' </summary>
    Dim cmd As New SqlCommand
    Dim da As New SqlDataAdapter
    ''' <summary>
    ''' Reset before each search in cmdSubmit_Click, so the table named BatchDetails or
    ''' BatchAssociation is rebuilt from scratch and rows from an earlier search never mix into the
    ''' checklist.
    ''' </summary>
    Dim ds As New DataSet
    Dim strrequest As HttpWebRequest
    Dim strresponse As HttpWebResponse = Nothing
    Dim reader As StreamReader
    Public SMScnt As Int32 = 0
    ''' <summary>
    ''' Holds the passcode read back for the contact being processed. After a send it still holds
    ''' the last one read, and the Circular insert stores that value.
    ''' </summary>
    Public passCode As Int32
    ''' <summary>
    ''' A fixed link type that is encrypted into the Type parameter of every feedback link.
    ''' </summary>
    Public type As String = "Circular"
    ''' <summary>
    ''' Two databases are in use. connString serves templates, batch details, FbValidat and
    ''' Circular. connString1 serves study centres, enrollments, student contact records and the
    ''' batch lookups made while sending.
    ''' </summary>
    Dim connString As String = modGlob.Conn
    Dim connString1 As String = modGlob.Conn1

    ''' <summary>
    ''' These are per-recipient link parameters, each encrypted and then URL-encoded. They are
    ''' overwritten for every contact record just before its mail body is built, so they never carry
    ''' over to another student.
    ''' </summary>
    Dim FID1 As String
    Dim Ph1 As String
    Dim BC1 As String
    Dim EnrolNo1 As String
    Dim PassCode1 As String
    Dim Type1 As String = "Circular"
    ''' <summary>
    ''' The centre code written with the current recipient. It comes from txtCC when that is filled,
    ''' otherwise from the enrolment number.
    ''' </summary>
    Dim CC As String

    ''' <summary>
    ''' Turns a link value into Base64 ciphertext in three steps. A 32-byte key is derived from the
    ''' configured pass phrase and salt. The UTF-8 text is then encrypted in CBC mode with the
    ''' configured IV. Finally the bytes are Base64-encoded. Whatever reads the link can only
    ''' decrypt it with the same pass phrase, salt, IV, hash name, iteration count and key size, so
    ''' none of these can change on one side alone.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String) As String

        Dim passPhrase As String = modGlob.AppSettings("LinkPassPhrase")
        Dim saltValue As String = modGlob.AppSettings("LinkSalt")
        Dim hashAlgorithm As String = "SHA1"
        Dim passwordIterations As Integer = 2
        Dim initVector As String = modGlob.AppSettings("LinkInitVector")
        ' keySize \ 8 = 32 bytes are requested from the derivation below, which makes
        ' RijndaelManaged run with a 256-bit key.
        Dim keySize As Integer = 256


        Dim initVectorBytes As Byte()
        ' The IV string is converted one byte per character as ASCII. With the default 128-bit
        ' block size it must give exactly 16 bytes, or CreateEncryptor throws.
        initVectorBytes = System.Text.Encoding.ASCII.GetBytes(initVector)


        Dim saltValueBytes As Byte()
        saltValueBytes = System.Text.Encoding.ASCII.GetBytes(saltValue)

        Dim plainTextBytes As Byte()
        ' UTF-8 keeps non-ASCII names and codes intact. The default PKCS7 padding always adds at
        ' least one byte, so a 5-byte value becomes one 16-byte block and a 16-byte value becomes
        ' two blocks.
        plainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)


        ' For the same pass phrase, salt, hash name and iteration count, this SHA1-based
        ' derivation always yields the same key bytes. That repeatability is what lets the
        ' receiving side rebuild the key.
        Dim password As New  _
            PasswordDeriveBytes(passPhrase, _
                                saltValueBytes, _
                                hashAlgorithm, _
                                passwordIterations)

        Dim keyBytes As Byte()
        keyBytes = password.GetBytes(keySize \ 8)

        Dim symmetricKey As New RijndaelManaged()
        ' Only Mode is set, so the block size stays at 128 bits and the padding stays PKCS7.
        symmetricKey.Mode = CipherMode.CBC

        Dim encryptor As ICryptoTransform
        encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

        Dim memoryStream As MemoryStream
        memoryStream = New MemoryStream()

        Dim cryptoStream As CryptoStream
        cryptoStream = New  _
            CryptoStream(memoryStream, _
                         encryptor, _
                         CryptoStreamMode.Write)


        cryptoStream.Write(plainTextBytes, _
                           0, _
                           plainTextBytes.Length)


        ' FlushFinalBlock pads and writes the last block. Reading memoryStream before this call
        ' would return the ciphertext without its final block.
        cryptoStream.FlushFinalBlock()

        Dim cipherTextBytes As Byte()
        ' ToArray copies the buffer, so the bytes stay usable after both streams are closed below.
        cipherTextBytes = memoryStream.ToArray()


        memoryStream.Close()
        cryptoStream.Close()

        Dim cipherText As String
        ' Base64 turns every 3 bytes into 4 characters, so 16 ciphertext bytes become 24
        ' characters ending in "==". The "+", "/" and "=" that Base64 can contain are why every
        ' caller URL-encodes the result before putting it in a query string.
        cipherText = Convert.ToBase64String(cipherTextBytes)


        Return cipherText

    End Function

    ''' <summary>
    ''' Every parameter is bound as a String, and a Nothing value becomes an empty string first, so
    ''' callers can pass variables that were never assigned. The SQL type is inferred from the
    ''' String value, so numeric or date columns receive text and rely on the server to convert it.
    ''' </summary>
    Private Sub AddParam(ByVal command As SqlCommand, ByVal name As String, ByVal value As String)
        If value Is Nothing Then
            value = ""
        End If
        command.Parameters.AddWithValue(name, value)
    End Sub

    ''' <summary>
    ''' Prepares the form. It loads template names into cmbTemp and centre codes into txtCC, hides
    ''' the progress bar and the Excel-file controls until LIST OF STUDENTS is chosen, and fills in
    ''' the default mail and SMS wording.
    ''' </summary>
    Private Sub OnlineFeedback_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Populate Template in the combobox
        Dim conn As New SqlClient.SqlConnection()

        conn.ConnectionString = connString
        Dim sqlString1 As String

        ' Null template names are excluded and duplicates removed, so each template appears once
        ' in the combo box.
        sqlString1 = "Select distinct TempName from TemplateQ  where TempName IS NOT NULL"
        Dim cmd As New SqlClient.SqlCommand(sqlString1, conn)
        Dim reader As SqlDataReader


        conn.Open()
        reader = cmd.ExecuteReader()
        While (reader.Read())

            cmbTemp.Items.Add(reader(0).ToString)

        End While

        ' Closing the connection also closes the reader that is still open on it.
        conn.Close()

        Dim c() As String
        Dim j As Int32

        Dim t As String
        ' The centre list depends on Mainfrm.txtCC. An empty value adds nothing here. "*" loads
        ' every distinct study centre code from the second database. Anything else is split on
        ' commas, so "12,15" adds the two items "12" and "15".
        If Mainfrm.txtCC.Text <> "" Then
            If Mainfrm.txtCC.Text <> "*" Then
                t = Mainfrm.txtCC.Text
                c = t.Split(",")
                For j = 0 To UBound(c)
                    txtCC.Items.Add(c(j))
                Next
            Else

                Dim concc As New SqlConnection
                concc.ConnectionString = connString1
                Dim selccud As String
                selccud = "select distinct studycentrecode from studycentres"
                Dim cmdccud As New SqlCommand(selccud, concc)
                Dim x As SqlDataReader

                concc.Open()
                x = cmdccud.ExecuteReader

                If x.HasRows Then
                    While x.Read
                        ' Codes are trimmed so padded database values match what users type.
                        txtCC.Items.Add(x(0).ToString.Trim)
                    End While
                End If

                concc.Close()
            End If
        End If
        txtCC.Focus()
        ' "61" is added after whichever branch ran, so it is always offered, even if it is already
        ' in the list.
        txtCC.Items.Add("61")
        ProgressBar1.Visible = False
        Label6.Visible = False
        lblExcel.Visible = False
        txtFile.Visible = False
        cmdBrowse.Visible = False
        txtMail.Text = "Feedback was taken for the phase that has been completed recently. We value your observation on Faculty, Teaching techniques, Services rendered etc. Though you were not present we would like to record your feedback online."
        txtSMS.Text = "Feedback was taken for recently completed phase.We value your assessment.As you were absent,check your mail/Student domain and please give us online feedback."
    End Sub

    ''' <summary>
    ''' Fills chkLst1 with choices for a checklist send, limited to the centre in txtCC. FULL
    ''' BATCH/BATCHES lists batch codes. SET OF STUDENTS lists the enrolment numbers of one batch.
    ''' cmdSend_Click later reads the checked entries with the same meaning.
    ''' </summary>
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        Dim Rtv As Integer
        Dim query As String
        Dim table As String
        Rtv = CentreChecking(txtCC.Text)
        Rtv = 1
        If Rtv = 1 Then

            ' All three inputs are required. If any is blank the user is told which fields to
            ' check and focus returns to the centre code.
            If txtCC.Text <> "" And cmbTo.Text <> "" And txtBC.Text <> "" Then

                Try
                    Dim con As New SqlConnection
                    con.ConnectionString = connString


                    If (cmbTo.Text = "FULL BATCH/BATCHES") Then

                        ' This is a prefix match. txtBC "AB1" returns AB1, AB10, AB1X and so on,
                        ' sorted by code, so one entry can offer several batches.
                        query = "Select Distinct BatchCode from BatchDetails where centcode=@cc AND BatchCode LIKE @bc + '%' order by BatchCode"
                        table = "BatchDetails"
                    ElseIf (cmbTo.Text = "SET OF STUDENTS") Then

                        ' An exact match on the batch code. The list gets the distinct enrolment
                        ' numbers of that batch at that centre.
                        query = "Select Distinct Eno from BatchAssociation where cstudy=@cc AND BatchCode=@bc "
                        table = "BatchAssociation"
                    End If


                    cmd = New SqlClient.SqlCommand(query, con)
                    AddParam(cmd, "@cc", txtCC.Text)
                    AddParam(cmd, "@bc", txtBC.Text)
                    da = New SqlClient.SqlDataAdapter
                    da.SelectCommand = cmd
                    ' Clear empties the rows and Reset drops the tables themselves, so Fill
                    ' creates a fresh table named after this mode's table.
                    ds.Clear()
                    ds.Reset()
                    ' Fill opens and closes the connection itself when it is closed, so no
                    ' explicit Open is needed here.
                    da.Fill(ds, table)
                    Dim cnt As Integer
                    ' The old choices are removed before the new ones are added, so a second
                    ' search replaces the list instead of extending it.
                    chkLst1.Text = ""
                    chkLst1.Items.Clear()
                    If ds.Tables(table).Rows.Count <> 0 Then
                        For cnt = 0 To ds.Tables(table).Rows.Count - 1
                            ' Only the first column is added, which is the single column either
                            ' query selects.
                            chkLst1.Items.Add(ds.Tables(table).Rows(cnt).Item(0))
                        Next
                        con.Close()
                        con = Nothing
                    Else 'No Records Found
                        MsgBox("Sorry, No data is available")
                    End If
                Catch exp As Exception
                    ' Any query or connection error is shown with a fixed prefix and is not
                    ' rethrown, so the form stays usable.
                    MsgBox("Err_LoadTableServer:" + exp.Message)
                End Try


            Else
                MsgBox("Please check your Centre Code/To/BatchCode.")
                txtCC.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sends one HTML mail through the given SMTP host, using credentials read from the SmtpUser
    ''' and SmtpPassword settings, and shows the outcome in a message box either way. It returns
    ''' True only after Send completes. cmdSend_Click counts a mail only on True, so a bad address
    ''' does not stop a batch, it just isn't counted.
    ''' </summary>
    Public Function SendEMail(ByVal SenderEmailId As String, ByVal SMTPServer As String, _
                      ByVal ToAddress As String, ByVal Subject As String, ByVal Message As String) As Boolean
        Try
            Dim mailMessage As New MailMessage(SenderEmailId, ToAddress)

            ' The host is passed to the constructor and assigned again to Host, with the same
            ' value both times.
            Dim emailClient As New SmtpClient(SMTPServer)

            ''Sendgrid Username and Password
            Dim basicAuthenticationInfo As New System.Net.NetworkCredential(modGlob.AppSettings("SmtpUser"), modGlob.AppSettings("SmtpPassword"))

            ' The body is sent as HTML because cmdSend_Click builds it with markup and a clickable
            ' link.
            mailMessage.IsBodyHtml = True
            mailMessage.Subject = Subject


            mailMessage.Body = Message
            emailClient.Host = SMTPServer
            emailClient.Credentials = basicAuthenticationInfo
            ' Send blocks until the server accepts or rejects the message. A long recipient list
            ' is therefore sent one mail at a time on the form's thread.
            emailClient.Send(mailMessage)

            ' This modal box appears once per successful mail, so a batch needs one click for
            ' every mail sent.
            MsgBox("Mail has been sent.")
            Return True
        Catch ex As SmtpException
            MsgBox("Mail to " & ToAddress & " could not be sent: " & ex.Message)
        Catch exp As Exception
            MsgBox("Mail to " & ToAddress & " could not be sent: " & exp.Message)
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Builds the text "Dear " + name + "," followed by the SMS box text. Any exception in here is
    ''' discarded. Callers increase their SMS count right after calling, whatever happens inside.
    ''' </summary>
    Public Sub SendSMS(ByVal sname As String, ByVal Mobno As String)
        Try

            Dim Message, Mobile As String
            Message = "Dear " + sname + "," + txtSMS.Text
            Mobile = Mobno
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The reset used after an Excel-list send. It clears centre, recipient mode, file path,
    ''' template and the three recipient boxes. The batch, phase and faculty fields are left alone
    ''' because that mode hides them.
    ''' </summary>
    Private Sub clearList()


        txtCC.Text = ""
        cmbTo.Text = ""
        txtFile.Text = ""
        cmbTemp.Text = ""
        chkC.Checked = False
        chkF.Checked = False
        chkM.Checked = False


    End Sub

    ''' <summary>
    ''' The reset used after a checklist send. Unlike clearList it also empties the batch code,
    ''' phase, faculty IDs and the fetched checklist, and it leaves txtFile untouched.
    ''' </summary>
    Private Sub clear()
        txtCC.Text = ""
        cmbTo.Text = ""
        txtBC.Text = ""
        chkLst1.Items.Clear()
        cmbTemp.Text = ""
        txtPh.Text = ""
        txtFID.Text = ""
        chkC.Checked = False
        chkF.Checked = False
        chkM.Checked = False

    End Sub

    ''' <summary>
    ''' Sends feedback invitations in one of two modes. LIST OF STUDENTS reads enrolment, phase and
    ''' faculty IDs from Sheet1 of an Excel file. The other modes use the checked chkLst1 entries
    ''' with phase and faculty IDs from text boxes. For each contact record found, it inserts an
    ''' FbValidat row, reads back the newest passcode, builds an encrypted link, mails or texts the
    ''' chosen relatives, and then logs Circular rows.
    ''' </summary>
    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Dim itemList As String = ""
        ' constr writes Circular rows. cnsp, mspsecon and candncnsp carry the nested enrolment and
        ' contact readers. con1 reads back passcodes. cnsp1 counts a batch. Separate connections
        ' are needed because each outer reader stays open while inner queries run, and by default
        ' one SqlConnection allows only one open reader.
        Dim constr As New SqlClient.SqlConnection
        Dim cnsp As New SqlClient.SqlConnection
        Dim mspsecon As New SqlClient.SqlConnection
        Dim candncnsp As New SqlClient.SqlConnection
        Dim con1 As New SqlClient.SqlConnection
        Dim cnsp1 As New SqlClient.SqlConnection
        Dim Dset As New DataSet
        Dim myConnection As OleDbConnection
        Dim adapter As OleDbDataAdapter
        Dim objCmd As OleDbCommand

        Dim Eno As String
        Dim EnrNo As String
        Dim BC As String
        Dim phase As String
        Dim FId As String
        Dim f1 As String
        Dim f2 As String
        Dim f3 As String
        Dim f4 As String
        Dim f5 As String
        Dim ubFid As Integer
        Dim candNm As String
        Dim candmid As String
        Dim fathml As String
        Dim mothml As String
        Dim candmobl As String
        Dim fathrmob As String
        Dim mothrmob As String
        Dim Rows As Integer
        Dim cnt As Integer
        Dim cnt1 As Integer
        Dim subj As String
        Dim sqlText As String
        Dim itemChecked As Object
        ' This local declaration hides the form field cmd, so the inserts below never touch the
        ' command built in cmdSubmit_Click.
        Dim cmd As SqlClient.SqlCommand

        ' The Excel path needs the LIST OF STUDENTS mode, a chosen file and a template. If the
        ' template is blank the next branch reports that instead.
        If cmbTo.Text = "LIST OF STUDENTS" And txtFile.Text <> "" And cmbTemp.Text <> "" Then
            cnt = 0
            cnt1 = 0
            Dim sqcon As New SqlClient.SqlConnection
            Dim cdtscon As New SqlClient.SqlConnection
            Dim Fpath As String()
            Dim fname As String
            Dim fcp1 As Integer
            ' The loop keeps only the last path segment. For example, C:\fb\list.xls gives
            ' list.xls, and that bare name is what the Jet connection below opens.
            Fpath = Split(txtFile.Text, "\")
            For fcp1 = 0 To Fpath.Length - 1
                If fcp1 = Fpath.Length - 1 Then
                    fname = Fpath(fcp1)
                End If
            Next

            ' The Jet 4.0 provider with "Excel 8.0" reads .xls workbooks. HDR=Yes makes the first
            ' sheet row the column names checked below.
            myConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=" & fname & ";Extended Properties=""Excel 8.0;HDR=Yes and IMEX=1""")
            ' The connection is opened before the Try, so a missing or unreadable file raises its
            ' error here, not in the sheet-name handler.
            myConnection.Open()

            Try

                ' Extract the data from the sheet
                objCmd = New OleDbCommand("Select * from [Sheet1$]", myConnection)
                adapter = New OleDbDataAdapter(objCmd)
                Dset.Clear()
                adapter.Fill(Dset, "Sheet1")

            Catch ex As Exception

                MessageBox.Show(" Sheet Name should be Sheet1.")
                Exit Sub
            End Try
            Dim ds1 As New DataSet
            Dim rowNo As Integer = 0

            ' The first three columns must be named ENO, PHASE and FACULTYID, in that order. Names
            ' are upper-cased before comparing, so "Eno" or "FacultyId" also pass.
            If UCase(Dset.Tables(0).Columns(0).ColumnName) <> "ENO" Then
                MessageBox.Show(" 1st Column Name should be ENO.")
                Exit Sub
            End If
            If UCase(Dset.Tables(0).Columns(1).ColumnName) <> "PHASE" Then
                MessageBox.Show(" 2nd Column Name should be PHASE.")
                Exit Sub
            End If
            If UCase(Dset.Tables(0).Columns(2).ColumnName) <> "FACULTYID" Then
                MessageBox.Show(" 3rd Column Name should be FACULTYID.")
                Exit Sub
            End If
            Rows = Dset.Tables(0).Rows.Count

            Dim msgbx As String
            ' Excel can report formatted but empty rows as data, so the user confirms the count
            ' before anything is written. Answering No ends the send with nothing stored or sent.
            msgbx = "Do you have " & Rows & " records in your Excel sheet?. If the number shown is greater than the number of records you are intended to have. Please open the sheet, delete the unwanted rows and columns and then retry."
            Dim msx As MsgBoxResult = MsgBox(msgbx, MsgBoxStyle.YesNo)


            If msx = Microsoft.VisualBasic.MsgBoxResult.Yes Then
                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 0
                ' Maximum is the Excel row count, but PerformStep runs once per contact record
                ' found. The bar therefore matches the rows only when each enrolment has exactly
                ' one contact record.
                ProgressBar1.Maximum = Rows
                ProgressBar1.Step = 1
                sqcon.ConnectionString = connString
                sqcon.Open()

                For rowNo = 0 To Rows - 1
                    ' Reset for every row, so a row with fewer faculty IDs does not keep IDs left
                    ' over from the row before.
                    f1 = ""
                    f2 = ""
                    f3 = ""
                    f4 = ""
                    f5 = ""
                    ' Item(0..2) are ENO, PHASE and FACULTYID, as checked above. An empty ENO cell
                    ' gives an empty enrolment and centre code, and the lookups below then run
                    ' with an empty value.
                    If Not IsDBNull(Dset.Tables(0).Rows(rowNo).Item(0)) Then
                        Eno = Dset.Tables(0).Rows(rowNo).Item(0)

                        If txtCC.Text <> "" Then
                            CC = txtCC.Text
                        Else
                            ' With no typed centre code, it takes characters 5 and 6 of the
                            ' enrolment number: "ABCD12345" gives "12". An enrolment number
                            ' shorter than six characters makes Substring throw.
                            CC = Eno.Substring(4, 2)
                        End If

                    Else
                        Eno = ""
                        CC = ""
                    End If

                    If Not IsDBNull(Dset.Tables(0).Rows(rowNo).Item(1)) Then
                        phase = Dset.Tables(0).Rows(rowNo).Item(1)
                    Else
                        phase = ""
                    End If

                    If Not IsDBNull(Dset.Tables(0).Rows(rowNo).Item(2)) Then
                        FId = Dset.Tables(0).Rows(rowNo).Item(2)
                        Dim fids As String = FId
                        Dim FIDarr() As String
                        ' The faculty cell is comma-separated. "F01,F02,F03" sets f1 to "F01", f2
                        ' to "F02" and f3 to "F03", and leaves f4 and f5 empty.
                        FIDarr = fids.Split(",")
                        ' UBound is the last index, so "F1,F2" gives 1 and fills two slots. IDs
                        ' after the fifth are dropped from F1..F5, while FId keeps the whole cell
                        ' text for the link.
                        ubFid = UBound(FIDarr)
                        Dim fi As Integer
                        For fi = 0 To ubFid
                            If fi = 0 Then
                                f1 = FIDarr(fi)
                            ElseIf fi = 1 Then
                                f2 = FIDarr(fi)
                            ElseIf fi = 2 Then
                                f3 = FIDarr(fi)
                            ElseIf fi = 3 Then
                                f4 = FIDarr(fi)
                            ElseIf fi = 4 Then
                                f5 = FIDarr(fi)
                            End If
                        Next
                        FIDarr = Nothing
                    Else
                        FId = ""
                    End If

                    cdtscon.ConnectionString = connString1
                    ' Only open associations (EndDate IS NULL) count. If several match, BC ends as
                    ' the last one read. With none, BC becomes "Not Available", which is still
                    ' stored and encrypted into the link.
                    sqlText = "select distinct batchcode from BatchAssociation where eno=@eno and EndDate IS NULL and batchcode is not null"
                    Dim cdtscmd As New SqlClient.SqlCommand(sqlText, cdtscon)
                    AddParam(cdtscmd, "@eno", Eno)
                    Dim cdtsrdr As SqlClient.SqlDataReader
                    cdtscon.Open()
                    cdtsrdr = cdtscmd.ExecuteReader()
                    If cdtsrdr.HasRows Then
                        While cdtsrdr.Read
                            BC = cdtsrdr(0)
                        End While
                    Else
                        BC = "Not Available"
                    End If
                    ' Closing the connection closes its reader too, so the next row can reuse
                    ' cdtscon.
                    cdtscon.Close()

                    cnsp.ConnectionString = connString1
                    ' One enrolment can map to several sids. Each one is processed, so one Excel
                    ' row can produce several FbValidat rows and several mails.
                    sqlText = "select distinct sid from enrollments where enrollmentno=@eno"
                    Dim mspscmd As New SqlClient.SqlCommand(sqlText, cnsp)
                    AddParam(mspscmd, "@eno", Eno)
                    Dim msprdr As SqlClient.SqlDataReader
                    cnsp.Open()
                    msprdr = mspscmd.ExecuteReader()
                    While msprdr.Read
                        mspsecon.ConnectionString = connString1
                        ' Columns are read by position: 0 candidate mail, 1 name, 2 father mail, 3
                        ' mother mail, 4 to 6 the candidate, father and mother mobiles. Reordering
                        ' the select list changes who receives what.
                        sqlText = "select candidatemailid, CandidateName,fathermail,mothermail,candidatemobile,fathermobile,mothermobile from studentid where studid=@sid"
                        Dim mspsecmd As New SqlClient.SqlCommand(sqlText, mspsecon)
                        AddParam(mspsecmd, "@sid", msprdr(0).ToString)
                        Dim msperdr As SqlClient.SqlDataReader
                        mspsecon.Open()
                        msperdr = mspsecmd.ExecuteReader()
                        While msperdr.Read
                            ' ToString turns a database null into an empty string. The
                            ' empty-string checks below are therefore what skip missing addresses
                            ' and numbers.
                            candNm = msperdr(1).ToString
                            candmid = msperdr(0).ToString
                            fathml = msperdr(2).ToString
                            mothml = msperdr(3).ToString
                            candmobl = msperdr(4).ToString
                            fathrmob = msperdr(5).ToString
                            mothrmob = msperdr(6).ToString


                            ' At least one of candidate, father or mother must be ticked.
                            ' Otherwise the whole send stops at the first contact record found.
                            ' Rows written and mails sent for earlier Excel rows stay as they are.
                            If chkC.Checked = True Or chkF.Checked = True Or chkM.Checked = True Then
                                Dim FPost As String
                                ' Each contact record gets its own validation row, marked as not
                                ' yet submitted. The passcode column is not supplied here, so its
                                ' value comes from the database.
                                FPost = "Insert Into FbValidat(ENo,BatchCode,Phase,DatOfCreat,AlreadySubmit,F1,F2,F3,F4,F5,centcode) values (@eno,@bc,@phase,@doc,'No',@f1,@f2,@f3,@f4,@f5,@cc)"

                                Dim constr1 As New SqlClient.SqlConnection
                                constr1.ConnectionString = connString
                                constr1.Open()
                                cmd = New SqlClient.SqlCommand(FPost, constr1)
                                cmd.CommandText = FPost
                                AddParam(cmd, "@eno", Eno)
                                AddParam(cmd, "@bc", BC)
                                AddParam(cmd, "@phase", phase)
                                ' The creation date is passed as a year-month-day string, not as a
                                ' DateTime.
                                AddParam(cmd, "@doc", Format(Now, "yyyy-MM-dd"))
                                AddParam(cmd, "@f1", f1)
                                AddParam(cmd, "@f2", f2)
                                AddParam(cmd, "@f3", f3)
                                AddParam(cmd, "@f4", f4)
                                AddParam(cmd, "@f5", f5)
                                AddParam(cmd, "@cc", CC)
                                cmd.ExecuteNonQuery()
                                constr1.Close()

                                con1.ConnectionString = connString
                                ' max(passcode) for this enrolment picks the largest passcode,
                                ' which is taken as the row just inserted. An aggregate with no
                                ' GROUP BY returns exactly one row, so the loop below runs once.
                                sqlText = "select max(passcode) AS PC from FbValidat where  eno=@eno"
                                Dim cmd1 As New SqlClient.SqlCommand(sqlText, con1)
                                AddParam(cmd1, "@eno", Eno)
                                Dim reader1 As SqlDataReader


                                con1.Open()
                                reader1 = cmd1.ExecuteReader()
                                While reader1.Read()
                                    passCode = reader1(0)
                                End While
                                con1.Close()
                                ' Each link value is encrypted and then URL-encoded, because the
                                ' Base64 text can contain "+", "/" and "=". FId is the whole
                                ' faculty cell text, not just the first ID.
                                FID1 = HttpUtility.UrlEncode(Encrypt(FId.Trim))
                                Ph1 = HttpUtility.UrlEncode(Encrypt(phase.Trim))
                                BC1 = HttpUtility.UrlEncode(Encrypt(BC.Trim))
                                EnrolNo1 = HttpUtility.UrlEncode(Encrypt(Eno.Trim))
                                ' passCode is an Int32 and is passed to Encrypt as its decimal
                                ' text.
                                PassCode1 = HttpUtility.UrlEncode(Encrypt(passCode))
                                Type1 = HttpUtility.UrlEncode(Encrypt(type.Trim))
                                Dim mailBody As String
                                ' The link points to a page named after the chosen template plus
                                ' ".aspx", with all six encrypted values as query parameters. The
                                ' candidate name and txtMail text go into the HTML unescaped.
                                mailBody = "<html><body><p style='color: Green; font-size:18px;align:center'><b>Dear  " + candNm + "</b></p> <font face='verdana'>" + _
                            "" + txtMail.Text + " <br> Please &nbsp;  <a href='http://www.institute.example/OnlineFeedBack/" + cmbTemp.Text + ".aspx?Ph=" + Ph1 + "&FID=" + FID1 + "&BC=" + BC1 + "&ENo=" + EnrolNo1 + "&PC=" + PassCode1 + "&Type=" + Type1 + "'>Click Here</a> and help us to upgrade our services. <br><br><br> <b>Best wishes, <br> TEAM SOLRENOR</b>.</font></body></html>"

                                ' The branches cover the seven possible tick combinations: C means
                                ' the candidate's mail and mobile, F the father's, M the mother's.
                                ' The all-unticked case cannot reach here because of the check
                                ' above.
                                If chkC.Checked = True And chkF.Checked = True And chkM.Checked = True Then
                                    ' candmid came from ToString and is therefore a String, never
                                    ' DBNull, so only the empty-string test decides whether this
                                    ' mail is sent.
                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        ' cnt rises only when SendEMail returns True, so failed
                                        ' mails are left out of the final total.
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        ' cnt1 rises for every non-empty number handed to SendSMS,
                                        ' whatever SendSMS does with it.
                                        cnt1 = cnt1 + 1
                                    End If
                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If

                                ElseIf chkC.Checked = True And chkF.Checked = True And chkM.Checked = False Then

                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If

                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If


                                ElseIf chkC.Checked = True And chkF.Checked = False And chkM.Checked = True Then
                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If

                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If

                                ElseIf chkC.Checked = False And chkF.Checked = True And chkM.Checked = True Then
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If

                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = True And chkF.Checked = False And chkM.Checked = False Then
                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = False And chkF.Checked = False And chkM.Checked = True Then
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = False And chkF.Checked = True And chkM.Checked = False Then
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                End If

                            Else
                                MsgBox("Please select atleast any one (Candidate/Father/Mother)", MsgBoxStyle.OkOnly)
                                ' Only the connections that may be open at this point are closed
                                ' before leaving.
                                mspsecon.Close()
                                cnsp.Close()
                                sqcon.Close()
                                Exit Sub
                            End If

                            ' One step per contact record processed, including records where no
                            ' address or number was present.
                            ProgressBar1.PerformStep()

                        End While
                        mspsecon.Close()


                    End While
                    cnsp.Close()

                    ' cnt and cnt1 add up across all rows. Once any earlier row sent something,
                    ' every later row writes a Circular entry too, even if that row sent nothing
                    ' itself.
                    If cnt > 0 Or cnt1 > 0 Then

                        subj = "FeedBack-" + cmbTemp.Text
                        sqlText = "Insert Into Circular(CentCode,BatchCode,Circular,DOC,Subject,filepath,phase,FID,PassCode,Type) values (@cc,@bc,'FeedBackTemplateListEno',@doc,@subj,@fp,@phase,@fid,@pc,'Circular')"
                        constr.ConnectionString = connString
                        constr.Open()
                        cmd = New SqlClient.SqlCommand(sqlText, constr)
                        cmd.CommandText = sqlText
                        AddParam(cmd, "@cc", CC)
                        ' In this mode the BatchCode column receives the enrolment number of the
                        ' current row, and PassCode receives the passcode read last.
                        AddParam(cmd, "@bc", Eno)
                        AddParam(cmd, "@doc", Format(Now, "yyyy-MM-dd"))
                        AddParam(cmd, "@subj", subj)
                        AddParam(cmd, "@fp", cmbTemp.Text)
                        AddParam(cmd, "@phase", phase)
                        AddParam(cmd, "@fid", FId)
                        AddParam(cmd, "@pc", CStr(passCode))
                        cmd.ExecuteNonQuery()
                        constr.Close()

                    End If
                Next

                ProgressBar1.Visible = False

                ' The totals cover the whole sheet: for example, 40 successful mails and 35
                ' numbers give "40 mail(s) AND 35 SMS(s)".
                If cnt > 0 Or cnt1 > 0 Then
                    MsgBox(cnt & " mail(s) AND " & cnt1 & " SMS(s)" & " have successfully been sent.")
                Else
                    MsgBox("Sorry, there is no valid MailID/Mobile No. Nothing has been sent.")
                End If
                ' The inputs are reset only after the user confirmed the row count. Answering No
                ' leaves them as they were.
                clearList()
            Else
                ProgressBar1.Visible = False
                Exit Sub
            End If


        ElseIf cmbTemp.Text = "" Then
            MsgBox("Please select a template.")
            cmbTemp.Focus()

        ElseIf Not (cmbTo.Text = "LIST OF STUDENTS") And txtPh.Text <> "" And txtFID.Text <> "" And chkLst1.Items.Count <> 0 And cmbTemp.Text <> "" Then

            ' The ticked entries are joined with commas, so B1 and B2 give "B1,B2". The text is
            ' kept in Label6 and later stored as the BatchCode of the single Circular row.
            For Each itemChecked In chkLst1.CheckedItems
                If itemList = "" Then
                    itemList = itemChecked
                Else
                    itemList = itemList + "," + itemChecked
                End If
            Next
            Label6.Text = itemList

            cnt = 0
            cnt1 = 0

            ' In SET OF STUDENTS mode each ticked entry is an enrolment number, as listed by
            ' cmdSubmit_Click. Otherwise each entry is a batch code.
            If cmbTo.Text = "SET OF STUDENTS" Then
                For Each itemChecked In chkLst1.CheckedItems

                    EnrNo = itemChecked
                    cnsp.ConnectionString = connString1
                    sqlText = "select distinct sid from enrollments where enrollmentno=@eno"
                    Dim mspcmd As New SqlClient.SqlCommand(sqlText, cnsp)
                    AddParam(mspcmd, "@eno", EnrNo)
                    Dim msdpr As SqlClient.SqlDataReader
                    cnsp.Open()
                    msdpr = mspcmd.ExecuteReader()
                    While msdpr.Read
                        mspsecon.ConnectionString = connString1
                        sqlText = "select candidatemailid, CandidateName,fathermail,mothermail,candidatemobile,fathermobile,mothermobile from studentid where studid=@sid"
                        Dim candsidcmd As New SqlClient.SqlCommand(sqlText, mspsecon)
                        AddParam(candsidcmd, "@sid", msdpr(0).ToString)
                        Dim candsidas As SqlClient.SqlDataReader
                        mspsecon.Open()
                        candsidas = candsidcmd.ExecuteReader()

                        'progressbar1

                        ProgressBar1.Visible = True
                        ProgressBar1.Minimum = 0
                        ' The maximum is the number of ticked students. It is set again for every
                        ' sid, which leaves the bar's current value untouched.
                        ProgressBar1.Maximum = chkLst1.CheckedItems.Count
                        ProgressBar1.Step = 1
                        'progressbar1

                        While candsidas.Read
                            candNm = candsidas(1).ToString
                            candmid = candsidas(0).ToString
                            fathml = candsidas(2).ToString
                            mothml = candsidas(3).ToString
                            candmobl = candsidas(4).ToString
                            fathrmob = candsidas(5).ToString
                            mothrmob = candsidas(6).ToString

                            If chkC.Checked = True Or chkF.Checked = True Or chkM.Checked = True Then
                                ' f1..f5 come from txtFID, split as in the Excel path. The input
                                ' is the same for every student, so each FbValidat row gets the
                                ' same IDs.
                                If txtFID.Text <> "" Then
                                    Dim fids As String = txtFID.Text
                                    Dim FIDarr() As String = fids.Split(",")
                                    ubFid = UBound(FIDarr)
                                    Dim fi As Integer
                                    For fi = 0 To ubFid
                                        If fi = 0 Then
                                            f1 = FIDarr(fi)
                                        ElseIf fi = 1 Then
                                            f2 = FIDarr(fi)
                                        ElseIf fi = 2 Then
                                            f3 = FIDarr(fi)
                                        ElseIf fi = 3 Then
                                            f4 = FIDarr(fi)
                                        ElseIf fi = 4 Then
                                            f5 = FIDarr(fi)

                                        End If
                                    Next
                                End If

                                If txtCC.Text <> "" Then
                                    CC = txtCC.Text
                                Else
                                    If EnrNo <> "" Then
                                        ' Same derivation as in the Excel path: characters 5 and 6
                                        ' of the enrolment number when no centre code is typed,
                                        ' and an empty code when the enrolment is empty.
                                        CC = EnrNo.Substring(4, 2)
                                    Else
                                        CC = ""
                                    End If

                                End If

                                Dim FPost As String
                                FPost = "Insert Into FbValidat(ENo,BatchCode,Phase,DatOfCreat,AlreadySubmit,F1,F2,F3,F4,F5,centcode) values (@eno,@bc,@phase,@doc,'No',@f1,@f2,@f3,@f4,@f5,@cc)"

                                Dim constr1 As New SqlClient.SqlConnection
                                constr1.ConnectionString = connString
                                constr1.Open()
                                cmd = New SqlClient.SqlCommand(FPost, constr1)
                                cmd.CommandText = FPost
                                AddParam(cmd, "@eno", EnrNo)
                                ' Batch code and phase come straight from the text boxes, so every
                                ' student in this send shares them.
                                AddParam(cmd, "@bc", txtBC.Text)
                                AddParam(cmd, "@phase", txtPh.Text)
                                AddParam(cmd, "@doc", Format(Now, "yyyy-MM-dd"))
                                AddParam(cmd, "@f1", f1)
                                AddParam(cmd, "@f2", f2)
                                AddParam(cmd, "@f3", f3)
                                AddParam(cmd, "@f4", f4)
                                AddParam(cmd, "@f5", f5)
                                AddParam(cmd, "@cc", CC)
                                cmd.ExecuteNonQuery()
                                constr1.Close()

                                con1.ConnectionString = connString
                                sqlText = "select max(passcode) AS PC from FbValidat where  eno=@eno"
                                Dim cmd1 As New SqlClient.SqlCommand(sqlText, con1)
                                AddParam(cmd1, "@eno", EnrNo)
                                Dim reader1 As SqlDataReader


                                con1.Open()
                                reader1 = cmd1.ExecuteReader()
                                While reader1.Read()

                                    passCode = reader1(0)

                                End While
                                con1.Close()
                                ' The FID parameter encrypts the whole txtFID text, for example
                                ' "F1,F2", while FbValidat stores the same IDs split across
                                ' F1..F5.
                                FID1 = HttpUtility.UrlEncode(Encrypt(txtFID.Text.Trim))
                                Ph1 = HttpUtility.UrlEncode(Encrypt(txtPh.Text.Trim))
                                BC1 = HttpUtility.UrlEncode(Encrypt(txtBC.Text.Trim))
                                EnrolNo1 = HttpUtility.UrlEncode(Encrypt(EnrNo.Trim))
                                PassCode1 = HttpUtility.UrlEncode(Encrypt(passCode))
                                Type1 = HttpUtility.UrlEncode(Encrypt(type.Trim))
                                Dim mailBody As String
                                mailBody = "<html><body><p style='color: Green; font-size:18px;align:center'><b>Dear  " + candNm + "</b></p> <font face='verdana'>" + _
                            "" + txtMail.Text + " <br> Please &nbsp;  <a href='http://www.institute.example/OnlineFeedBack/" + cmbTemp.Text + ".aspx?Ph=" + Ph1 + "&FID=" + FID1 + "&BC=" + BC1 + "&ENo=" + EnrolNo1 + "&PC=" + PassCode1 + "&Type=" + Type1 + "'>Click Here</a> and help us to upgrade our services. <br><br><br> <b>Best wishes, <br> TEAM SOLRENOR</b>.</font></body></html>"

                                If chkC.Checked = True And chkF.Checked = True And chkM.Checked = True Then

                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = True And chkF.Checked = True And chkM.Checked = False Then

                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If

                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If


                                ElseIf chkC.Checked = True And chkF.Checked = False And chkM.Checked = True Then
                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If

                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If

                                ElseIf chkC.Checked = False And chkF.Checked = True And chkM.Checked = True Then
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If

                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = True And chkF.Checked = False And chkM.Checked = False Then
                                    If candmid <> "" And Not IsDBNull(candmid) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If candmobl <> "" And Not IsDBNull(candmobl) Then
                                        SendSMS(candNm, candmobl)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = False And chkF.Checked = False And chkM.Checked = True Then
                                    If mothml <> "" And Not IsDBNull(mothml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                        SendSMS(candNm, mothrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                ElseIf chkC.Checked = False And chkF.Checked = True And chkM.Checked = False Then
                                    If fathml <> "" And Not IsDBNull(fathml) Then
                                        If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                    End If
                                    If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                        SendSMS(candNm, fathrmob)
                                        cnt1 = cnt1 + 1
                                    End If
                                End If

                            Else
                                ' Same stop as in the Excel path: the first contact record found
                                ' with no box ticked ends the send, and students already handled
                                ' keep their rows and mails.
                                MsgBox("Please select atleast any one (Candidate/Father/Mother)", MsgBoxStyle.OkOnly)
                                mspsecon.Close()
                                cnsp.Close()
                                Exit Sub
                            End If


                            'progressbar1
                            ProgressBar1.PerformStep()
                            'progressbar1


                        End While
                        mspsecon.Close()


                    End While
                    cnsp.Close()


                Next
            Else

                For Each itemChecked In chkLst1.CheckedItems

                    ' In this mode each ticked entry is a batch code, and every enrolment
                    ' associated with it is mailed, whatever its end date.
                    BC = itemChecked

                    cnsp1.ConnectionString = connString1

                    ' The distinct enrolment count of the batch becomes the progress maximum for
                    ' that batch. For example, a batch of 30 students sets Maximum to 30.
                    sqlText = "select count(distinct eno) from BatchAssociation where BatchCode=@bc"

                    Dim mspcmd1 As New SqlClient.SqlCommand(sqlText, cnsp1)
                    AddParam(mspcmd1, "@bc", BC)
                    Dim msdpr1 As SqlClient.SqlDataReader
                    cnsp1.Open()
                    msdpr1 = mspcmd1.ExecuteReader()
                    If msdpr1.HasRows Then

                        While msdpr1.Read

                            Rows = msdpr1(0)

                        End While
                    Else
                        Rows = 20 'This is to check for exceptions

                    End If

                    cnsp1.Close()

                    cnsp.ConnectionString = connString1
                    ' Enrolments are processed in descending order. Each one is resolved to its
                    ' sid(s) and then to contact records, which needs a third nested reader on
                    ' candncnsp.
                    sqlText = "select distinct eno from BatchAssociation where BatchCode=@bc order by eno desc"
                    Dim mspcmd As New SqlClient.SqlCommand(sqlText, cnsp)
                    AddParam(mspcmd, "@bc", BC)
                    Dim msdpr As SqlClient.SqlDataReader
                    cnsp.Open()
                    msdpr = mspcmd.ExecuteReader()
                    While msdpr.Read
                        EnrNo = msdpr(0).ToString
                        mspsecon.ConnectionString = connString1
                        Dim mspsesel As String
                        mspsesel = "select distinct sid from enrollments where enrollmentno=@eno"
                        Dim mspsecmd As New SqlClient.SqlCommand(mspsesel, mspsecon)
                        AddParam(mspsecmd, "@eno", EnrNo)
                        Dim msperdr As SqlClient.SqlDataReader
                        mspsecon.Open()
                        msperdr = mspsecmd.ExecuteReader()
                        While msperdr.Read
                            candncnsp.ConnectionString = connString1

                            Dim sidsel As String
                            sidsel = "select candidatemailid, CandidateName,fathermail,mothermail,candidatemobile,fathermobile,mothermobile from studentid where studid=@sid"
                            Dim candsidcmd As New SqlClient.SqlCommand(sidsel, candncnsp)
                            AddParam(candsidcmd, "@sid", msperdr(0).ToString)
                            Dim candsidas As SqlClient.SqlDataReader
                            candncnsp.Open()
                            candsidas = candsidcmd.ExecuteReader()

                            'progressbar1

                            ProgressBar1.Visible = True
                            ProgressBar1.Minimum = 0
                            ' Maximum is set again for each student of the batch, so when several
                            ' batches are ticked the bar reflects only the size of the batch being
                            ' processed.
                            ProgressBar1.Maximum = Rows
                            ProgressBar1.Step = 1
                            'progressbar1

                            While candsidas.Read
                                candNm = candsidas(1).ToString
                                candmid = candsidas(0).ToString
                                fathml = candsidas(2).ToString
                                mothml = candsidas(3).ToString
                                candmobl = candsidas(4).ToString
                                fathrmob = candsidas(5).ToString
                                mothrmob = candsidas(6).ToString
                                ' An error for one contact record is shown and skipped, and the
                                ' loop continues with the next record. The Exit Sub inside still
                                ' leaves the whole method.
                                Try
                                    If chkC.Checked = True Or chkF.Checked = True Or chkM.Checked = True Then

                                        If txtFID.Text <> "" Then
                                            Dim fids As String = txtFID.Text
                                            Dim FIDarr() As String = fids.Split(",")
                                            ubFid = UBound(FIDarr)
                                            Dim fi As Integer
                                            For fi = 0 To ubFid
                                                If fi = 0 Then
                                                    f1 = FIDarr(fi)
                                                ElseIf fi = 1 Then
                                                    f2 = FIDarr(fi)
                                                ElseIf fi = 2 Then
                                                    f3 = FIDarr(fi)
                                                ElseIf fi = 3 Then
                                                    f4 = FIDarr(fi)
                                                ElseIf fi = 4 Then
                                                    f5 = FIDarr(fi)

                                                End If
                                            Next
                                        End If

                                        Dim FPost As String
                                        FPost = "Insert Into FbValidat(ENo,BatchCode,Phase,DatOfCreat,AlreadySubmit,F1,F2,F3,F4,F5,centcode) values (@eno,@bc,@phase,@doc,'No',@f1,@f2,@f3,@f4,@f5,@cc)"

                                        Dim constr1 As New SqlClient.SqlConnection
                                        constr1.ConnectionString = connString
                                        constr1.Open()
                                        cmd = New SqlClient.SqlCommand(FPost, constr1)
                                        cmd.CommandText = FPost
                                        AddParam(cmd, "@eno", EnrNo)
                                        AddParam(cmd, "@bc", BC)
                                        AddParam(cmd, "@phase", txtPh.Text)
                                        AddParam(cmd, "@doc", Format(Now, "yyyy-MM-dd"))
                                        AddParam(cmd, "@f1", f1)
                                        AddParam(cmd, "@f2", f2)
                                        AddParam(cmd, "@f3", f3)
                                        AddParam(cmd, "@f4", f4)
                                        AddParam(cmd, "@f5", f5)
                                        ' Unlike the other two paths, the centre code here is
                                        ' taken only as typed and never derived from the enrolment
                                        ' number.
                                        AddParam(cmd, "@cc", txtCC.Text)
                                        cmd.ExecuteNonQuery()
                                        constr1.Close()

                                        con1.ConnectionString = connString
                                        sqlText = "select max(passcode) AS PC from FbValidat where  eno=@eno"
                                        Dim cmd1 As New SqlClient.SqlCommand(sqlText, con1)
                                        AddParam(cmd1, "@eno", EnrNo)
                                        Dim reader1 As SqlDataReader


                                        con1.Open()
                                        reader1 = cmd1.ExecuteReader()
                                        While reader1.Read()

                                            passCode = reader1(0)

                                        End While
                                        con1.Close()
                                        ' As in the other paths, the link carries the full faculty
                                        ' ID text. BC here is the ticked batch code, not a value
                                        ' looked up per student.
                                        FID1 = HttpUtility.UrlEncode(Encrypt(txtFID.Text.Trim))
                                        Ph1 = HttpUtility.UrlEncode(Encrypt(txtPh.Text.Trim))
                                        BC1 = HttpUtility.UrlEncode(Encrypt(BC.Trim))
                                        EnrolNo1 = HttpUtility.UrlEncode(Encrypt(EnrNo.Trim))
                                        PassCode1 = HttpUtility.UrlEncode(Encrypt(passCode))
                                        Type1 = HttpUtility.UrlEncode(Encrypt(type.Trim))
                                        Dim mailBody As String
                                        mailBody = "<html><body><p style='color: Green; font-size:18px;align:center'><b>Dear  " + candNm + "</b></p> <font face='verdana'>" + _
                                    "" + txtMail.Text + " <br> Please &nbsp;  <a href='http://www.institute.example/OnlineFeedBack/" + cmbTemp.Text + ".aspx?Ph=" + Ph1 + "&FID=" + FID1 + "&BC=" + BC1 + "&ENo=" + EnrolNo1 + "&PC=" + PassCode1 + "&Type=" + Type1 + "'>Click Here</a> and help us to upgrade our services. <br><br><br> <b>Best wishes, <br> TEAM SOLRENOR</b>.</font></body></html>"

                                        If chkC.Checked = True And chkF.Checked = True And chkM.Checked = True Then
                                            If candmid <> "" And Not IsDBNull(candmid) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If fathml <> "" And Not IsDBNull(fathml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If mothml <> "" And Not IsDBNull(mothml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If candmobl <> "" And Not IsDBNull(candmobl) Then
                                                SendSMS(candNm, candmobl)
                                                cnt1 = cnt1 + 1
                                            End If
                                            If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                                SendSMS(candNm, fathrmob)
                                                cnt1 = cnt1 + 1
                                            End If
                                            If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                                SendSMS(candNm, mothrmob)
                                                cnt1 = cnt1 + 1
                                            End If
                                        ElseIf chkC.Checked = True And chkF.Checked = True And chkM.Checked = False Then

                                            If candmid <> "" And Not IsDBNull(candmid) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If fathml <> "" And Not IsDBNull(fathml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If

                                            If candmobl <> "" And Not IsDBNull(candmobl) Then
                                                SendSMS(candNm, candmobl)
                                                cnt1 = cnt1 + 1
                                            End If
                                            If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                                SendSMS(candNm, fathrmob)
                                                cnt1 = cnt1 + 1
                                            End If


                                        ElseIf chkC.Checked = True And chkF.Checked = False And chkM.Checked = True Then
                                            If candmid <> "" And Not IsDBNull(candmid) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If mothml <> "" And Not IsDBNull(mothml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If

                                            If candmobl <> "" And Not IsDBNull(candmobl) Then
                                                SendSMS(candNm, candmobl)
                                                cnt1 = cnt1 + 1
                                            End If
                                            If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                                SendSMS(candNm, mothrmob)
                                                cnt1 = cnt1 + 1
                                            End If

                                        ElseIf chkC.Checked = False And chkF.Checked = True And chkM.Checked = True Then
                                            If fathml <> "" And Not IsDBNull(fathml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If mothml <> "" And Not IsDBNull(mothml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If

                                            If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                                SendSMS(candNm, fathrmob)
                                                cnt1 = cnt1 + 1
                                            End If
                                            If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                                SendSMS(candNm, mothrmob)
                                                cnt1 = cnt1 + 1
                                            End If
                                        ElseIf chkC.Checked = True And chkF.Checked = False And chkM.Checked = False Then
                                            If candmid <> "" And Not IsDBNull(candmid) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", candmid, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If candmobl <> "" And Not IsDBNull(candmobl) Then
                                                SendSMS(candNm, candmobl)
                                                cnt1 = cnt1 + 1
                                            End If
                                        ElseIf chkC.Checked = False And chkF.Checked = False And chkM.Checked = True Then
                                            If mothml <> "" And Not IsDBNull(mothml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", mothml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If mothrmob <> "" And Not IsDBNull(mothrmob) Then
                                                SendSMS(candNm, mothrmob)
                                                cnt1 = cnt1 + 1
                                            End If
                                        ElseIf chkC.Checked = False And chkF.Checked = True And chkM.Checked = False Then
                                            If fathml <> "" And Not IsDBNull(fathml) Then
                                                If SendEMail("donotreply@institute.example", "SMTP.sendgrid.net", fathml, "Online FeedBack - " + Now, mailBody) Then cnt = cnt + 1
                                            End If
                                            If fathrmob <> "" And Not IsDBNull(fathrmob) Then
                                                SendSMS(candNm, fathrmob)
                                                cnt1 = cnt1 + 1
                                            End If
                                        End If

                                    Else
                                        MsgBox("Please select atleast any one (Candidate/Father/Mother)", MsgBoxStyle.OkOnly)
                                        candncnsp.Close()
                                        mspsecon.Close()
                                        cnsp.Close()
                                        Exit Sub
                                    End If

                                Catch exp As Exception
                                    ' The user must click through each failed record before the
                                    ' send continues.
                                    MsgBox("Exception Handled: " & exp.Message & ", Click OK to proceed...")
                                End Try
                                'progressbar1
                                ProgressBar1.PerformStep()
                                'progressbar1


                            End While
                            candncnsp.Close()
                        End While
                        mspsecon.Close()


                    End While
                    cnsp.Close()


                Next
            End If


            ' The checklist paths write one Circular row for the whole send. Circular is
            ' "FeedBackTemplateEno" for a set of students and "FeedBackTemplate" for batches.
            If cnt > 0 Or cnt1 > 0 Then
                subj = "FeedBack-" + cmbTemp.Text
                If cmbTo.Text = "SET OF STUDENTS" Then

                    sqlText = "Insert Into Circular(CentCode,BatchCode,Circular,DOC,Subject,filepath,phase,FID,PassCode,Type) values (@cc,@bc,'FeedBackTemplateEno',@doc,@subj,@fp,@phase,@fid,@pc,'Circular')"
                Else

                    sqlText = "Insert Into Circular(CentCode,BatchCode,Circular,DOC,Subject,filepath,phase,FID,PassCode,Type) values (@cc,@bc,'FeedBackTemplate',@doc,@subj,@fp,@phase,@fid,@pc,'Circular')"
                End If
                constr.ConnectionString = connString
                constr.Open()
                cmd = New SqlClient.SqlCommand(sqlText, constr)
                cmd.CommandText = sqlText
                AddParam(cmd, "@cc", txtCC.Text)
                ' BatchCode gets the joined list of ticked entries, for example "B1,B2": enrolment
                ' numbers or batch codes depending on the mode.
                AddParam(cmd, "@bc", Label6.Text)
                AddParam(cmd, "@doc", Format(Now, "yyyy-MM-dd"))
                AddParam(cmd, "@subj", subj)
                AddParam(cmd, "@fp", cmbTemp.Text)
                AddParam(cmd, "@phase", txtPh.Text)
                AddParam(cmd, "@fid", txtFID.Text)
                ' PassCode records only the passcode read last, not one per student.
                AddParam(cmd, "@pc", CStr(passCode))
                cmd.ExecuteNonQuery()
                constr.Close()
                ProgressBar1.Visible = False

                MsgBox(cnt & " mail(s) AND " & cnt1 & " SMS(s)" & " have successfully been sent.")
                ' The recipient boxes are unticked after either outcome, so the next send needs a
                ' fresh choice of recipients.
                chkC.Checked = False
                chkF.Checked = False
                chkM.Checked = False
                Label6.Text = ""
            Else
                MsgBox("Sorry, there is no valid MailID/Mobile No. Nothing has been sent.")
                chkC.Checked = False
                chkF.Checked = False
                chkM.Checked = False
            End If
            ' clear() runs after both outcomes and empties the inputs and the fetched list, so a
            ' repeat send starts with a new search.
            clear()
        Else
            ' Any other combination, such as a missing phase or faculty IDs, or a checklist never
            ' filled, ends here without changes.
            MsgBox("Please check Template/Phase/FacultyID.")
        End If

    End Sub

    Private Sub cmbTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo.LostFocus

    End Sub

    ''' <summary>
    ''' Switches the form between the two input modes. LIST OF STUDENTS shows only the Excel-file
    ''' controls. Any other choice shows batch code, checklist, phase and faculty fields. Both sides
    ''' clear the template, the recipient boxes and the inputs of the other mode.
    ''' </summary>
    Private Sub cmbTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTo.SelectedIndexChanged
        ' The text is compared exactly, so it must match the item text used in cmdSend_Click and
        ' cmbTemp_Click.
        If cmbTo.Text = "LIST OF STUDENTS" Then
            lblBC.Visible = False
            txtBC.Visible = False
            cmdSubmit.Visible = False
            lblSel.Visible = False
            chkLst1.Visible = False
            Panel2.Visible = False
            Label6.Visible = False
            lblFB.Visible = False
            lblPh.Visible = False
            txtPh.Visible = False
            lblFID.Visible = False
            txtFID.Visible = False
            lblExcel.Visible = True
            txtFile.Visible = True
            cmdBrowse.Visible = True
            cmbTemp.Text = ""
            txtFile.Text = ""
            chkC.Checked = False
            chkM.Checked = False
            chkF.Checked = False

        Else
            lblBC.Visible = True
            txtBC.Visible = True
            cmdSubmit.Visible = True
            lblSel.Visible = True
            chkLst1.Visible = True
            Panel2.Visible = True
            ' Label6 stays hidden in both modes, since it only holds the joined list of ticked
            ' entries during a send.
            Label6.Visible = False
            lblFB.Visible = True
            lblPh.Visible = True
            txtPh.Visible = True
            lblFID.Visible = True
            txtFID.Visible = True
            chkC.Checked = False
            chkM.Checked = False
            chkF.Checked = False
            ' The checklist is emptied because its entries belong to the previous mode's search.
            chkLst1.Items.Clear()
            txtBC.Text = ""
            cmbTemp.Text = ""
            txtPh.Text = ""
            txtFID.Text = ""
            txtFile.Text = ""
            lblExcel.Visible = False
            txtFile.Visible = False
            cmdBrowse.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the Excel list. The full chosen path goes into txtFile, and cmdSend_Click
    ''' later keeps only its last segment.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim FileDialog As New OpenFileDialog

        FileDialog.Title = "Select an Excel File with ENo,Phase and FacultyID Columns and Sheet Name as Sheet1"

        ' The .xls filter matches the Jet "Excel 8.0" connection used when sending. "All files"
        ' remains selectable.
        FileDialog.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"

        Dim answer As DialogResult = FileDialog.ShowDialog
        If answer = DialogResult.OK Then
            txtFile.Text = FileDialog.FileName
        End If

    End Sub

    ''' <summary>
    ''' A reminder shown when the template box is clicked too early. Excel mode needs a file first,
    ''' and the other modes need a batch code. The click itself is not blocked.
    ''' </summary>
    Private Sub cmbTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemp.Click

        If cmbTo.Text = "LIST OF STUDENTS" And txtFile.Text = "" Then
            MsgBox("Please select an excel file")
            txtFile.Focus()
        ElseIf txtBC.Text = "" And cmbTo.Text <> "LIST OF STUDENTS" Then
            MsgBox("Batchcode can't be empty.")
            txtBC.Focus()

        End If
    End Sub

End Class
