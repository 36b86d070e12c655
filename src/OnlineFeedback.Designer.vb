<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OnlineFeedback
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBC = New System.Windows.Forms.TextBox()
        Me.chkLst1 = New System.Windows.Forms.CheckedListBox()
        Me.lblSel = New System.Windows.Forms.Label()
        Me.cmbTemp = New System.Windows.Forms.ComboBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.lblFB = New System.Windows.Forms.Label()
        Me.txtPh = New System.Windows.Forms.TextBox()
        Me.lblPh = New System.Windows.Forms.Label()
        Me.txtFID = New System.Windows.Forms.TextBox()
        Me.lblFID = New System.Windows.Forms.Label()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkC = New System.Windows.Forms.CheckBox()
        Me.chkF = New System.Windows.Forms.CheckBox()
        Me.chkM = New System.Windows.Forms.CheckBox()
        Me.lblTosend = New System.Windows.Forms.Label()
        Me.txtMail = New System.Windows.Forms.TextBox()
        Me.lblMail = New System.Windows.Forms.Label()
        Me.lblSMS = New System.Windows.Forms.Label()
        Me.txtSMS = New System.Windows.Forms.TextBox()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.cmbTo = New System.Windows.Forms.ComboBox()
        Me.lblBC = New System.Windows.Forms.Label()
        Me.cmdSubmit = New System.Windows.Forms.Button()
        Me.txtCC = New System.Windows.Forms.ComboBox()
        Me.lblExcel = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(332, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ONLINE FEEDBACK"
        '
        'txtBC
        '
        Me.txtBC.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtBC.Location = New System.Drawing.Point(606, 13)
        Me.txtBC.Name = "txtBC"
        Me.txtBC.Size = New System.Drawing.Size(198, 20)
        Me.txtBC.TabIndex = 2
        '
        'chkLst1
        '
        Me.chkLst1.FormattingEnabled = True
        Me.chkLst1.Location = New System.Drawing.Point(13, 39)
        Me.chkLst1.Name = "chkLst1"
        Me.chkLst1.Size = New System.Drawing.Size(190, 424)
        Me.chkLst1.TabIndex = 5
        '
        'lblSel
        '
        Me.lblSel.AutoSize = True
        Me.lblSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSel.ForeColor = System.Drawing.Color.Maroon
        Me.lblSel.Location = New System.Drawing.Point(9, 12)
        Me.lblSel.Name = "lblSel"
        Me.lblSel.Size = New System.Drawing.Size(168, 13)
        Me.lblSel.TabIndex = 13
        Me.lblSel.Text = "Select Batches/Enrollments "
        '
        'cmbTemp
        '
        Me.cmbTemp.FormattingEnabled = True
        Me.cmbTemp.Location = New System.Drawing.Point(304, 172)
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.Size = New System.Drawing.Size(527, 21)
        Me.cmbTemp.TabIndex = 6
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.Maroon
        Me.lblTemp.Location = New System.Drawing.Point(262, 11)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(110, 13)
        Me.lblTemp.TabIndex = 15
        Me.lblTemp.Text = "Select a Template"
        '
        'lblFB
        '
        Me.lblFB.AutoSize = True
        Me.lblFB.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFB.ForeColor = System.Drawing.Color.Blue
        Me.lblFB.Location = New System.Drawing.Point(253, 83)
        Me.lblFB.Name = "lblFB"
        Me.lblFB.Size = New System.Drawing.Size(120, 20)
        Me.lblFB.TabIndex = 16
        Me.lblFB.Text = "Feedback For"
        '
        'txtPh
        '
        Me.txtPh.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPh.Location = New System.Drawing.Point(90, 117)
        Me.txtPh.Name = "txtPh"
        Me.txtPh.Size = New System.Drawing.Size(134, 20)
        Me.txtPh.TabIndex = 7
        '
        'lblPh
        '
        Me.lblPh.AutoSize = True
        Me.lblPh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPh.ForeColor = System.Drawing.Color.Maroon
        Me.lblPh.Location = New System.Drawing.Point(26, 119)
        Me.lblPh.Name = "lblPh"
        Me.lblPh.Size = New System.Drawing.Size(42, 13)
        Me.lblPh.TabIndex = 17
        Me.lblPh.Text = "Phase"
        '
        'txtFID
        '
        Me.txtFID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFID.Location = New System.Drawing.Point(591, 253)
        Me.txtFID.Name = "txtFID"
        Me.txtFID.Size = New System.Drawing.Size(240, 20)
        Me.txtFID.TabIndex = 8
        '
        'lblFID
        '
        Me.lblFID.AutoSize = True
        Me.lblFID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFID.ForeColor = System.Drawing.Color.Maroon
        Me.lblFID.Location = New System.Drawing.Point(231, 122)
        Me.lblFID.Name = "lblFID"
        Me.lblFID.Size = New System.Drawing.Size(79, 13)
        Me.lblFID.TabIndex = 19
        Me.lblFID.Text = "Faculty ID(s)"
        '
        'cmdSend
        '
        Me.cmdSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSend.ForeColor = System.Drawing.Color.Navy
        Me.cmdSend.Location = New System.Drawing.Point(206, 413)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(252, 23)
        Me.cmdSend.TabIndex = 14
        Me.cmdSend.Text = "Send SMS/Mail/Student Domain"
        Me.cmdSend.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(45, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "Label6"
        '
        'chkC
        '
        Me.chkC.AutoSize = True
        Me.chkC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkC.ForeColor = System.Drawing.Color.DarkCyan
        Me.chkC.Location = New System.Drawing.Point(136, 211)
        Me.chkC.Name = "chkC"
        Me.chkC.Size = New System.Drawing.Size(83, 17)
        Me.chkC.TabIndex = 9
        Me.chkC.Text = "Candidate"
        Me.chkC.UseVisualStyleBackColor = True
        '
        'chkF
        '
        Me.chkF.AutoSize = True
        Me.chkF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkF.ForeColor = System.Drawing.Color.DarkCyan
        Me.chkF.Location = New System.Drawing.Point(295, 211)
        Me.chkF.Name = "chkF"
        Me.chkF.Size = New System.Drawing.Size(62, 17)
        Me.chkF.TabIndex = 10
        Me.chkF.Text = "Father"
        Me.chkF.UseVisualStyleBackColor = True
        '
        'chkM
        '
        Me.chkM.AutoSize = True
        Me.chkM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkM.ForeColor = System.Drawing.Color.DarkCyan
        Me.chkM.Location = New System.Drawing.Point(417, 211)
        Me.chkM.Name = "chkM"
        Me.chkM.Size = New System.Drawing.Size(65, 17)
        Me.chkM.TabIndex = 11
        Me.chkM.Text = "Mother"
        Me.chkM.UseVisualStyleBackColor = True
        '
        'lblTosend
        '
        Me.lblTosend.AutoSize = True
        Me.lblTosend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTosend.ForeColor = System.Drawing.Color.Purple
        Me.lblTosend.Location = New System.Drawing.Point(231, 169)
        Me.lblTosend.Name = "lblTosend"
        Me.lblTosend.Size = New System.Drawing.Size(155, 16)
        Me.lblTosend.TabIndex = 26
        Me.lblTosend.Text = "To send SMS/E-MAIL"
        '
        'txtMail
        '
        Me.txtMail.Location = New System.Drawing.Point(365, 382)
        Me.txtMail.Multiline = True
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(467, 76)
        Me.txtMail.TabIndex = 12
        '
        'lblMail
        '
        Me.lblMail.AutoSize = True
        Me.lblMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMail.ForeColor = System.Drawing.Color.Maroon
        Me.lblMail.Location = New System.Drawing.Point(25, 275)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(59, 13)
        Me.lblMail.TabIndex = 28
        Me.lblMail.Text = "Mail Text"
        '
        'lblSMS
        '
        Me.lblSMS.AutoSize = True
        Me.lblSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSMS.ForeColor = System.Drawing.Color.Maroon
        Me.lblSMS.Location = New System.Drawing.Point(22, 365)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(62, 13)
        Me.lblSMS.TabIndex = 30
        Me.lblSMS.Text = "SMS Text"
        '
        'txtSMS
        '
        Me.txtSMS.Location = New System.Drawing.Point(365, 481)
        Me.txtSMS.Multiline = True
        Me.txtSMS.Name = "txtSMS"
        Me.txtSMS.Size = New System.Drawing.Size(467, 59)
        Me.txtSMS.TabIndex = 13
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(521, 13)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(283, 20)
        Me.txtFile.TabIndex = 3
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(303, 576)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(532, 21)
        Me.ProgressBar1.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(9, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Centre Code"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.ForeColor = System.Drawing.Color.Maroon
        Me.lblTo.Location = New System.Drawing.Point(172, 20)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(22, 13)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "To"
        '
        'cmbTo
        '
        Me.cmbTo.FormattingEnabled = True
        Me.cmbTo.Items.AddRange(New Object() {"FULL BATCH/BATCHES", "SET OF STUDENTS", "LIST OF STUDENTS"})
        Me.cmbTo.Location = New System.Drawing.Point(200, 18)
        Me.cmbTo.Name = "cmbTo"
        Me.cmbTo.Size = New System.Drawing.Size(189, 21)
        Me.cmbTo.TabIndex = 1
        '
        'lblBC
        '
        Me.lblBC.AutoSize = True
        Me.lblBC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBC.ForeColor = System.Drawing.Color.Maroon
        Me.lblBC.Location = New System.Drawing.Point(395, 20)
        Me.lblBC.Name = "lblBC"
        Me.lblBC.Size = New System.Drawing.Size(209, 13)
        Me.lblBC.TabIndex = 5
        Me.lblBC.Text = "Search Batches/Enter a Batchcode"
        '
        'cmdSubmit
        '
        Me.cmdSubmit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.Navy
        Me.cmdSubmit.Location = New System.Drawing.Point(355, 45)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.Size = New System.Drawing.Size(79, 23)
        Me.cmdSubmit.TabIndex = 4
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.UseVisualStyleBackColor = True
        '
        'txtCC
        '
        Me.txtCC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCC.FormattingEnabled = True
        Me.txtCC.Location = New System.Drawing.Point(92, 17)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(74, 21)
        Me.txtCC.TabIndex = 0
        '
        'lblExcel
        '
        Me.lblExcel.AutoSize = True
        Me.lblExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcel.ForeColor = System.Drawing.Color.Maroon
        Me.lblExcel.Location = New System.Drawing.Point(395, 20)
        Me.lblExcel.Name = "lblExcel"
        Me.lblExcel.Size = New System.Drawing.Size(120, 13)
        Me.lblExcel.TabIndex = 31
        Me.lblExcel.Text = "Select an Excel File"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.Location = New System.Drawing.Point(648, 41)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(58, 27)
        Me.cmdBrowse.TabIndex = 32
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Cyan
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmdBrowse)
        Me.Panel1.Controls.Add(Me.txtFile)
        Me.Panel1.Controls.Add(Me.lblExcel)
        Me.Panel1.Controls.Add(Me.txtCC)
        Me.Panel1.Controls.Add(Me.cmdSubmit)
        Me.Panel1.Controls.Add(Me.lblBC)
        Me.Panel1.Controls.Add(Me.cmbTo)
        Me.Panel1.Controls.Add(Me.lblTo)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtBC)
        Me.Panel1.Location = New System.Drawing.Point(27, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(820, 83)
        Me.Panel1.TabIndex = 35
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblSel)
        Me.Panel2.Controls.Add(Me.chkLst1)
        Me.Panel2.Location = New System.Drawing.Point(28, 133)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(222, 477)
        Me.Panel2.TabIndex = 36
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Khaki
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblSMS)
        Me.Panel3.Controls.Add(Me.lblMail)
        Me.Panel3.Controls.Add(Me.lblTosend)
        Me.Panel3.Controls.Add(Me.chkM)
        Me.Panel3.Controls.Add(Me.chkF)
        Me.Panel3.Controls.Add(Me.chkC)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.cmdSend)
        Me.Panel3.Controls.Add(Me.lblFID)
        Me.Panel3.Controls.Add(Me.txtPh)
        Me.Panel3.Controls.Add(Me.lblPh)
        Me.Panel3.Controls.Add(Me.lblFB)
        Me.Panel3.Controls.Add(Me.lblTemp)
        Me.Panel3.Location = New System.Drawing.Point(275, 134)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(572, 476)
        Me.Panel3.TabIndex = 37
        '
        'OnlineFeedback
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(850, 615)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.txtSMS)
        Me.Controls.Add(Me.txtMail)
        Me.Controls.Add(Me.txtFID)
        Me.Controls.Add(Me.cmbTemp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OnlineFeedback"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Online Feedback"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBC As System.Windows.Forms.TextBox
    Friend WithEvents chkLst1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblSel As System.Windows.Forms.Label
    Friend WithEvents cmbTemp As System.Windows.Forms.ComboBox
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents lblFB As System.Windows.Forms.Label
    Friend WithEvents txtPh As System.Windows.Forms.TextBox
    Friend WithEvents lblPh As System.Windows.Forms.Label
    Friend WithEvents txtFID As System.Windows.Forms.TextBox
    Friend WithEvents lblFID As System.Windows.Forms.Label
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkC As System.Windows.Forms.CheckBox
    Friend WithEvents chkF As System.Windows.Forms.CheckBox
    Friend WithEvents chkM As System.Windows.Forms.CheckBox
    Friend WithEvents lblTosend As System.Windows.Forms.Label
    Friend WithEvents txtMail As System.Windows.Forms.TextBox
    Friend WithEvents lblMail As System.Windows.Forms.Label
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents txtSMS As System.Windows.Forms.TextBox
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents cmbTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblBC As System.Windows.Forms.Label
    Friend WithEvents cmdSubmit As System.Windows.Forms.Button
    Friend WithEvents txtCC As System.Windows.Forms.ComboBox
    Friend WithEvents lblExcel As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel

End Class
