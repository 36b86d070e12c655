''' <summary>
''' Holds program-wide connection settings and session values, and a family of routines that each
''' run one query into a dataset kept at module level. Every query routine follows the same steps:
''' call its connect routine, build a SQL Server or OLE DB data adapter over the text in sqlst,
''' empty and reset its own dataset, fill a table named tn, and in most cases call a disconnect
''' routine. Callers read the results afterwards from that shared dataset, so a later call on the
''' same dataset discards the earlier call's tables. Errors are caught and shown in a message box
''' rather than returned, except in mastersql3. ClearAll is separate and blanks the input controls
''' inside a form or container.
''' </summary>
Module DatabaseHelper
    Public CentreCodes As String
    Public UserLevel As String




    ''' <summary>
    ''' Declared without As, so these are Object fields that hold an empty string until assigned;
    ''' every part of the program reads and writes the same single copy.
    ''' </summary>
    Public ConnectionString1 = ""
    Public ConnectionString2 = ""
    Public ConnectionString3 = ""
    Public ConnectionString4 = ""
    Public ServerAddress = ""
    Public DatabaseName = ""
    Public UserName = ""
    Public Password = ""
    Public ServerAddress1 = ""
    Public DatabaseName1 = ""
    Public UserName1 = ""
    Public Password1 = ""
    Public UserName2 = ""
    Public Password2 = ""


    Public ConnectionString5 = ""
    Public ConnectionString6 = ""
    Public ConnectionString7 = ""
    Public ConnectionString8 = ""
    Public ConnectionString9 = ""
    Public ConnectionString10 = ""
    Public ConnectionString11 = ""
    Public ConnectionString12 = ""
    Public ConnectionString13 = ""
    Public ConnectionString14 = ""

    Public ROAMING As Boolean
    Public PASSCENTRES As String
    Public LOGGEDIN As String
    Public STAR As String
    Public dstate As String
    Public lcentres As String
    Public dcent1 As String
    Public NonCriticalID As String
    Public CriticalID As String
    ''' <summary>
    ''' The parameters are untyped and so are Object. sqlst carries the query text and tn the name
    ''' the result table gets in dsMstse.
    ''' </summary>
    Sub tempmstse(ByVal sqlst, ByVal tn)
        Try
            connectMstse()
            daMstse = New SqlClient.SqlDataAdapter(sqlst, conMstse)
            ' Clear empties the rows and Reset then drops the table definitions too, so after Fill
            ' the dataset holds only what this query returned, under the name tn. A second result
            ' set from the same query becomes a further table named tn followed by 1, for example
            ' Orders and Orders1.
            dsMstse.Clear()
            dsMstse.Reset()
            ' If Fill throws, the dataset has already been reset and the disconnect call below is
            ' skipped, so the caller finds no table tn at all rather than older rows.
            daMstse.Fill(dsMstse, tn)
            DisconnectMstse()
        Catch ex As Exception
            ' The tag is appended with no separator, so a message of Timeout expired. is shown as
            ' Timeout expired.LF-MSTSE 1.0. Several routines share a tag, so a tag does not always
            ' point to a single routine.
            MsgBox(ex.Message & "LF-MSTSE 1.0")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same connection, adapter and dataset as temppub5 and differs only in its message
    ''' tag, so a call to either one overwrites the other's results.
    ''' </summary>
    Sub temppub(ByVal sqlst, ByVal tn)
        Try
            connectMaster5Database()
            daMaster5 = New SqlClient.SqlDataAdapter(sqlst, conMaster5)
            dsMaster5.Clear()
            dsMaster5.Reset()
            daMaster5.Fill(dsMaster5, tn)
            DisconnectMaster5Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF5.0")
        End Try
    End Sub

    Sub temppub14(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase14()
            daMaster14 = New SqlClient.SqlDataAdapter(sqlst, conMaster14)
            dsMaster14.Clear()
            dsMaster14.Reset()
            daMaster14.Fill(dsMaster14, tn)
            DisconnectMasterDatabase14()
        Catch ex As Exception
            MsgBox(ex.Message & "LF14.0")
        End Try
    End Sub
    Sub temppub15(ByVal sqlst, ByVal tn)
        Try
            connectMaster15Database()
            ' Uses an OLE DB adapter rather than SqlClient. mastersql15 shares this connection and
            ' dataset but makes no disconnect call afterwards.
            daMaster15 = New OleDb.OleDbDataAdapter(sqlst, conMaster15)
            dsMaster15.Clear()
            dsMaster15.Reset()
            daMaster15.Fill(dsMaster15, tn)
            DisconnectMaster15Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF15.0")
        End Try
    End Sub

    Sub temppub10(ByVal sqlst, ByVal tn)
        Try
            connectMaster10Database()
            daMaster10 = New OleDb.OleDbDataAdapter(sqlst, conMaster10)
            dsMaster10.Clear()
            dsMaster10.Reset()
            daMaster10.Fill(dsMaster10, tn)
            DisconnectMaster10Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF pub 10.0 ")
        End Try
    End Sub
    Sub temppub13(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase13()
            ' Another OLE DB variant, so the query text must suit whatever provider conMaster13 is
            ' set up for.
            daMaster13 = New OleDb.OleDbDataAdapter(sqlst, conMaster13)
            dsMaster13.Clear()
            dsMaster13.Reset()
            daMaster13.Fill(dsMaster13, tn)
            DisconnectMasterDatabase13()
        Catch ex As Exception
            MsgBox(ex.Message & "LF13.0")
        End Try
    End Sub
    Sub temppub12(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase12()
            daMaster12 = New OleDb.OleDbDataAdapter(sqlst, conMaster12)
            dsMaster12.Clear()
            dsMaster12.Reset()
            daMaster12.Fill(dsMaster12, tn)
            DisconnectMasterDatabase12()
        Catch ex As Exception
            MsgBox(ex.Message & "LF12.0")
        End Try
    End Sub

    Sub temppub11(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase11()

            daMaster11 = New SqlClient.SqlDataAdapter(sqlst, conMaster11)
            dsMaster11.Clear()
            dsMaster11.Reset()
            daMaster11.Fill(dsMaster11, tn)
            DisconnectMasterDatabase11()
        Catch ex As Exception
            MsgBox(ex.Message & "LF11.0")
        End Try
    End Sub
    Sub temppub8(ByVal sqlst, ByVal tn)
        Try
            connectMaster8Database()
            daMaster8 = New SqlClient.SqlDataAdapter(sqlst, conMaster8)
            dsMaster8.Clear()
            dsMaster8.Reset()
            daMaster8.Fill(dsMaster8, tn)
            DisconnectMaster8Database()
        Catch ex As Exception
            ' The LF1.0 tag is also used by tempsql and mastersql1.
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub

    Sub temppub9(ByVal sqlst, ByVal tn)
        Try
            connectMaster9Database()
            daMaster9 = New SqlClient.SqlDataAdapter(sqlst, conMaster9)
            dsMaster9.Clear()
            dsMaster9.Reset()
            daMaster9.Fill(dsMaster9, tn)
            DisconnectMaster9Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.9")
        End Try
    End Sub
    Sub temppub7(ByVal sqlst, ByVal tn)
        Try
            connectMaster7Database()
            daMaster7 = New SqlClient.SqlDataAdapter(sqlst, conMaster7)
            dsMaster7.Clear()
            dsMaster7.Reset()
            daMaster7.Fill(dsMaster7, tn)
            DisconnectMaster7Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.7")
        End Try
    End Sub
    Sub temppub5(ByVal sqlst, ByVal tn)
        Try
            connectMaster5Database()
            daMaster5 = New SqlClient.SqlDataAdapter(sqlst, conMaster5)
            dsMaster5.Clear()
            dsMaster5.Reset()
            daMaster5.Fill(dsMaster5, tn)
            DisconnectMaster5Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.5")
        End Try
    End Sub
    ''' <summary>
    ''' Despite its number, this routine works on the number 9 connection and dataset in exactly the
    ''' same way as temppub9, so the two overwrite each other's results.
    ''' </summary>
    Sub temppub1(ByVal sqlst, ByVal tn)
        Try
            connectMaster9Database()
            daMaster9 = New SqlClient.SqlDataAdapter(sqlst, conMaster9)
            dsMaster9.Clear()
            dsMaster9.Reset()
            daMaster9.Fill(dsMaster9, tn)
            DisconnectMaster9Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF2.0")
        End Try
    End Sub

    ''' <summary>
    ''' Failures are shown in a message, and callers have to check dsMaster50 for table tn
    ''' themselves.
    ''' </summary>
    Sub tempsql50(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase50()
            daMaster50 = New SqlClient.SqlDataAdapter(sqlst, conMaster50)
            dsMaster50.Clear()
            dsMaster50.Reset()

            daMaster50.Fill(dsMaster50, tn)
            DisconnectMasterDatabase50()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Failures are shown in a message, and callers have to check dsMaster51 for table tn
    ''' themselves.
    ''' </summary>
    Sub tempsql51(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase51()
            daMaster51 = New SqlClient.SqlDataAdapter(sqlst, conMaster51)
            dsMaster51.Clear()
            dsMaster51.Reset()

            daMaster51.Fill(dsMaster51, tn)
            DisconnectMasterDatabase51()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Failures are shown in a message. This shares dsMaster2 with tempsql, so each call
    ''' overwrites the other's results.
    ''' </summary>
    Sub tempsql1(ByVal sqlst, ByVal tn)
        Try
            connectMaster2Database()
            daMaster2 = New SqlClient.SqlDataAdapter(sqlst, conMaster2)
            dsMaster2.Clear()
            dsMaster2.Reset()
            daMaster2.Fill(dsMaster2, tn)
            DisconnectMaster2Database()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike tempsql1, no disconnect call follows the fill, so conMaster2 is left in whatever
    ''' state the connect routine put it in.
    ''' </summary>
    Sub tempsql(ByVal sqlst, ByVal tn)
        Try
            connectMaster2Database()
            daMaster2 = New SqlClient.SqlDataAdapter(sqlst, conMaster2)
            dsMaster2.Clear()
            dsMaster2.Reset()
            daMaster2.Fill(dsMaster2, tn)

        Catch ex As Exception
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub
    Sub mastersql1(ByVal sqlst, ByVal tn)
        Try
            connectMaster1Database()

            ' OLE DB path with no disconnect call after the fill, matching tempsql rather than the
            ' temppub routines.
            daMaster1 = New OleDb.OleDbDataAdapter(sqlst, conMaster1)
            dsMaster1.Clear()
            dsMaster1.Reset()
            daMaster1.Fill(dsMaster1, tn)


        Catch ex As Exception
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub
    Sub mastersql6(ByVal sqlst, ByVal tn)
        Try
            connectMaster6Database()
            daMaster6 = New OleDb.OleDbDataAdapter(sqlst, conMaster6)
            dsMaster6.Clear()
            dsMaster6.Reset()
            daMaster6.Fill(dsMaster6, tn)
            DisconnectMaster6Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.06")
        End Try
    End Sub
    ''' <summary>
    ''' In a Module, a Sub with no modifier is already Public, so this keyword changes nothing
    ''' compared with the sibling routines.
    ''' </summary>
    Public Sub mastersql16(ByVal sqlst, ByVal tn)
        Try
            connectMaster16Database()
            daMaster16 = New OleDb.OleDbDataAdapter(sqlst, conMaster16)
            dsMaster16.Clear()
            dsMaster16.Reset()
            ' No disconnect call follows here, so conMaster16 stays as the connect routine left
            ' it.
            daMaster16.Fill(dsMaster16, tn)

        Catch ex As Exception
            MsgBox(ex.Message & "LF16.1")
        End Try
    End Sub

    Public Sub mastersql15(ByVal sqlst, ByVal tn)
        Try
            connectMaster15Database()
            daMaster15 = New OleDb.OleDbDataAdapter(sqlst, conMaster15)
            dsMaster15.Clear()
            dsMaster15.Reset()
            daMaster15.Fill(dsMaster15, tn)

        Catch ex As Exception
            MsgBox(ex.Message & "LF15.1")
        End Try
    End Sub

    Public Sub mastersql7(ByVal sqlst, ByVal tn)
        Try
            connectMaster7Database()
            daMaster7 = New SqlClient.SqlDataAdapter(sqlst, conMaster7)
            dsMaster7.Clear()
            dsMaster7.Reset()
            daMaster7.Fill(dsMaster7, tn)

        Catch ex As Exception
            ' LF1.1 is also the tag used by mastersql, so a message with it may come from either
            ' routine.
            MsgBox(ex.Message & "LF1.1")
        End Try
    End Sub

    Sub mastersql(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase()
            ' Building the command first and assigning it as SelectCommand has the same effect as
            ' the adapter constructor used elsewhere. sqlMaster keeps pointing at this command
            ' after the call returns.
            sqlMaster = New SqlClient.SqlCommand(sqlst, conMaster)
            daMaster = New SqlClient.SqlDataAdapter
            daMaster.SelectCommand = sqlMaster

            dsMaster.Clear()
            dsMaster.Reset()
            daMaster.Fill(dsMaster, tn)
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.1")
        End Try
    End Sub

    Sub mastersql3(ByVal sqlst, ByVal tn)
        ' With no Try block, any exception from connecting or filling reaches the caller. If Fill
        ' fails, the disconnect call is skipped.
        connectMaster3Database()
        daMaster3 = New SqlClient.SqlDataAdapter(sqlst, conMaster3)
        dsMaster3.Clear()
        dsMaster3.Reset()
        daMaster3.Fill(dsMaster3, tn)
        DisconnectMaster3Database()
    End Sub
    Sub DisconnectMaster3Database()
        Try
            ' Only SqlException is caught here, so any other exception type raised by Close
            ' propagates to the caller.
            conMaster3.Close()
        Catch sqlex As SqlClient.SqlException
            MsgBox(sqlex.Message)
        End Try
    End Sub
    Sub DisconnectMaster5Database()
        Try
            conMaster5.Close()
        Catch sqlex As SqlClient.SqlException
            MsgBox(sqlex.Message)
        End Try
    End Sub

    Sub clientsql(ByVal sqlst, ByVal tn)
        Try
            connectClientDatabase()
            ' Same command-then-adapter steps as mastersql, but through OLE DB against the client
            ' connection and dataset.
            sqlClient = New OleDb.OleDbCommand(sqlst, conClient)
            daClient = New OleDb.OleDbDataAdapter
            daClient.SelectCommand = sqlClient

            dsClient.Clear()
            dsClient.Reset()
            daClient.Fill(dsClient, tn)
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.2")
        End Try
    End Sub
    ''' <summary>
    ''' Walks the controls inside C recursively and resets each text input and check box in place. C
    ''' itself is never reset, only what it contains.
    ''' </summary>
    Sub ClearAll(ByVal C As Control)
        '  Here we type a list of controls to clear ( Does for text, checkboxes, comboboxes )All you have to do is name the type 
        ' and the value that the control gets reset to, then add a Case with your control type 
        For Each ctrl As Control In C.Controls
            ' TypeName gives the exact runtime class name, so a control whose class merely derives
            ' from TextBox or CheckBox does not match these cases and falls to Case Else. A
            ' RichTextBox or a RadioButton, for example, keeps its value.
            Select Case TypeName(ctrl)
                Case Is = "TextBox"
                    ctrl.Text = ""
                Case Is = "ComboBox"
                    ctrl.Text = ""
                Case Is = "MaskedTextBox"
                    ctrl.Text = ""
                Case Is = "CheckBox"
                    Dim ctk As CheckBox
                    ' The narrowing assignment from Control to CheckBox compiles only without
                    ' strict typing. The case match ensures the runtime object is a CheckBox.
                    ctk = ctrl
                    ctk.Checked = False
                Case Else
                    ' Any other control that has children, such as a panel or group box, is
                    ' searched in turn, so inputs nested at any depth are cleared. Controls
                    ' without children are left unchanged.
                    If ctrl.Controls.Count > 0 Then
                        ClearAll(ctrl)
                    ElseIf ctrl.HasChildren Then
                        ClearAll(ctrl)
                    End If
            End Select
        Next
    End Sub
End Module
