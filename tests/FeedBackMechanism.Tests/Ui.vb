
''' <summary>
''' Runs each test on one Windows Forms thread, as the program runs, and answers the modal dialogs
''' that the screens open: every message box is answered with its first button and its text kept
''' in Messages; the folder dialog is answered with FolderAnswer.
''' </summary>
Friend Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public FolderAnswer As DialogResult = DialogResult.OK
    Private marshal As Control

    Private Sub StartThread()
        Dim ready As New ManualResetEvent(False)
        Dim thread As New Thread(Sub()
                                     marshal = New Control()
                                     marshal.CreateControl()
                                     Dim handle = marshal.Handle
                                     Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler timer.Tick, AddressOf AnswerDialogs
                                     timer.Start()
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
        thread.IsBackground = True
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        ready.WaitOne()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal Then Continue For
            Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                Dim buttons = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
                buttons(0).PerformClick()
            Else
                f.DialogResult = FolderAnswer
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs a test on the forms thread, starting from the program's start: no form open, the
    ''' default instances new, no messages.
    ''' </summary>
    Public Sub Run(ByVal test As Action)
        SyncLock Messages
            If marshal Is Nothing Then StartThread()
            Dim failure As Exception = Nothing
            Dim done = marshal.BeginInvoke(New MethodInvoker(Sub()
                                                                  Try
                                                                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                                          f.Dispose()
                                                                      Next
                                                                      Messages.Clear()
                                                                      FolderAnswer = DialogResult.OK
                                                                      test()
                                                                  Catch ex As Exception
                                                                      failure = ex
                                                                  End Try
                                                              End Sub))
            If Not done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(2)) Then Throw New TimeoutException("the test did not end")
            If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        End SyncLock
    End Sub

    ''' <summary>Closes every form and ends the forms thread, before the tests' domain is unloaded.</summary>
    Public Sub [Stop]()
        If marshal Is Nothing Then Return
        marshal.Invoke(New MethodInvoker(Sub()
                                              For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                  f.Dispose()
                                              Next
                                              marshal.Dispose()
                                              Application.ExitThread()
                                          End Sub))
        marshal = Nothing
    End Sub

    ''' <summary>The program's default form instances, as its own code reaches them.</summary>
    Public ReadOnly Property Program As Global.FeedBackMechanism.My.MyProject.MyForms
        Get
            Return Global.FeedBackMechanism.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Logs in as a new user with these centre codes and gives the main form.</summary>
    Public Function Login(ByVal codes As String) As Mainfrm
        Dim user = NewUser(codes)
        Dim form = Program.LoginForm1
        form.Show()
        form.UsernameTextBox.Text = user
        form.PasswordTextBox.Text = "pw" & user
        form.OK.PerformClick()
        Return Program.Mainfrm
    End Function

    ''' <summary>Adds a user with these centre codes; his password is "pw" and his name.</summary>
    Public Function NewUser(ByVal codes As String) As String
        Dim user = NewId("U")
        Db.Exec("insert into Users(UserName, Password, CentreCodes) values (@p0, @p1, @p2)", user, "pw" & user, codes)
        Return user
    End Function

    Private ReadOnly random As New Random()

    ''' <summary>A code that no other test uses, so that each test's data is its own.</summary>
    Public Function NewId(ByVal prefix As String) As String
        Return prefix & random.Next(100000, 999999).ToString()
    End Function

    ''' <summary>The texts of a list's items.</summary>
    Public Function Texts(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    ''' <summary>Lets the forms thread handle what is waiting (focus changes, painting).</summary>
    Public Sub Pump()
        For i = 1 To 5
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub
End Module

''' <summary>Writes and reads the test data through the program's own connection (modGlob.Conn).</summary>
Friend Module Db
    Public Sub Exec(ByVal sql As String, ByVal ParamArray values As Object())
        Using con As New SqlConnection(modGlob.Conn), cmd = Command(sql, con, values)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Rows(ByVal sql As String, ByVal ParamArray values As Object()) As List(Of Object())
        Dim result As New List(Of Object())
        Using con As New SqlConnection(modGlob.Conn), cmd = Command(sql, con, values)
            con.Open()
            Using reader = cmd.ExecuteReader()
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    result.Add(row)
                End While
            End Using
        End Using
        Return result
    End Function

    Private Function Command(ByVal sql As String, ByVal con As SqlConnection, ByVal values As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function
End Module

''' <summary>All the tests share the one forms thread, which ends after the last of them.</summary>
<CollectionDefinition("Forms")>
Public Class FormsThread
    Implements ICollectionFixture(Of FormsThread), IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Stop()
    End Sub
End Class
