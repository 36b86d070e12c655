<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FacModDueImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FacModDueImport))
        Me.txtSD = New System.Windows.Forms.TextBox()
        Me.txtED = New System.Windows.Forms.TextBox()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optNet = New System.Windows.Forms.RadioButton()
        Me.optScan = New System.Windows.Forms.RadioButton()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.txtReaFB = New System.Windows.Forms.TextBox()
        Me.txtTeaFB = New System.Windows.Forms.TextBox()
        Me.lblReaFB = New System.Windows.Forms.Label()
        Me.lblTeaFB = New System.Windows.Forms.Label()
        Me.Date2 = New System.Windows.Forms.DateTimePicker()
        Me.Date1 = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblFID = New System.Windows.Forms.Label()
        Me.txtFID = New System.Windows.Forms.ListBox()
        Me.lblSD = New System.Windows.Forms.Label()
        Me.lblED = New System.Windows.Forms.Label()
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.cmdProceed = New System.Windows.Forms.Button()
        Me.cmbCC = New System.Windows.Forms.ListBox()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.PBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        Me.GB2.SuspendLayout()
        CType(Me.PBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSD
        '
        Me.txtSD.Location = New System.Drawing.Point(362, 24)
        Me.txtSD.Name = "txtSD"
        Me.txtSD.Size = New System.Drawing.Size(67, 22)
        Me.txtSD.TabIndex = 10
        '
        'txtED
        '
        Me.txtED.Location = New System.Drawing.Point(613, 26)
        Me.txtED.Name = "txtED"
        Me.txtED.Size = New System.Drawing.Size(89, 22)
        Me.txtED.TabIndex = 12
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(-2, 129)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.SelectionFormula = ""
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(1121, 573)
        Me.CrystalReportViewer1.TabIndex = 15
        Me.CrystalReportViewer1.ViewTimeSelectionFormula = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Maroon
        Me.GroupBox1.Controls.Add(Me.optNet)
        Me.GroupBox1.Controls.Add(Me.optScan)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.txtReaFB)
        Me.GroupBox1.Controls.Add(Me.txtTeaFB)
        Me.GroupBox1.Controls.Add(Me.lblReaFB)
        Me.GroupBox1.Controls.Add(Me.lblTeaFB)
        Me.GroupBox1.Controls.Add(Me.Date2)
        Me.GroupBox1.Controls.Add(Me.Date1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblFID)
        Me.GroupBox1.Controls.Add(Me.txtFID)
        Me.GroupBox1.Controls.Add(Me.lblSD)
        Me.GroupBox1.Controls.Add(Me.lblED)
        Me.GroupBox1.Controls.Add(Me.txtED)
        Me.GroupBox1.Controls.Add(Me.txtSD)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Yellow
        Me.GroupBox1.Location = New System.Drawing.Point(218, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(901, 118)
        Me.GroupBox1.TabIndex = 93
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Consolidated Feedback"
        '
        'optNet
        '
        Me.optNet.AutoSize = True
        Me.optNet.ForeColor = System.Drawing.Color.White
        Me.optNet.Location = New System.Drawing.Point(407, 84)
        Me.optNet.Name = "optNet"
        Me.optNet.Size = New System.Drawing.Size(50, 20)
        Me.optNet.TabIndex = 35
        Me.optNet.TabStop = True
        Me.optNet.Text = "Net"
        Me.optNet.UseVisualStyleBackColor = True
        '
        'optScan
        '
        Me.optScan.AutoSize = True
        Me.optScan.ForeColor = System.Drawing.Color.White
        Me.optScan.Location = New System.Drawing.Point(258, 83)
        Me.optScan.Name = "optScan"
        Me.optScan.Size = New System.Drawing.Size(143, 20)
        Me.optScan.TabIndex = 34
        Me.optScan.TabStop = True
        Me.optScan.Text = "Web / Scan Data"
        Me.optScan.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.Color.Lime
        Me.CheckBox1.Location = New System.Drawing.Point(7, 89)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(45, 20)
        Me.CheckBox1.TabIndex = 33
        Me.CheckBox1.Text = "All"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'txtReaFB
        '
        Me.txtReaFB.Location = New System.Drawing.Point(603, 58)
        Me.txtReaFB.Name = "txtReaFB"
        Me.txtReaFB.Size = New System.Drawing.Size(128, 22)
        Me.txtReaFB.TabIndex = 27
        '
        'txtTeaFB
        '
        Me.txtTeaFB.Location = New System.Drawing.Point(378, 55)
        Me.txtTeaFB.Name = "txtTeaFB"
        Me.txtTeaFB.Size = New System.Drawing.Size(108, 22)
        Me.txtTeaFB.TabIndex = 26
        '
        'lblReaFB
        '
        Me.lblReaFB.AutoSize = True
        Me.lblReaFB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReaFB.ForeColor = System.Drawing.Color.White
        Me.lblReaFB.Location = New System.Drawing.Point(508, 62)
        Me.lblReaFB.Name = "lblReaFB"
        Me.lblReaFB.Size = New System.Drawing.Size(89, 13)
        Me.lblReaFB.TabIndex = 25
        Me.lblReaFB.Text = "REA FB Below"
        '
        'lblTeaFB
        '
        Me.lblTeaFB.AutoSize = True
        Me.lblTeaFB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeaFB.ForeColor = System.Drawing.Color.White
        Me.lblTeaFB.Location = New System.Drawing.Point(255, 60)
        Me.lblTeaFB.Name = "lblTeaFB"
        Me.lblTeaFB.Size = New System.Drawing.Size(117, 13)
        Me.lblTeaFB.TabIndex = 24
        Me.lblTeaFB.Text = "Teaching FB Below"
        '
        'Date2
        '
        Me.Date2.CustomFormat = "dd-MMM-yyyy"
        Me.Date2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Date2.Location = New System.Drawing.Point(613, 26)
        Me.Date2.Name = "Date2"
        Me.Date2.Size = New System.Drawing.Size(118, 21)
        Me.Date2.TabIndex = 3
        '
        'Date1
        '
        Me.Date1.CustomFormat = "dd-MMM-yyyy"
        Me.Date1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Date1.Location = New System.Drawing.Point(362, 24)
        Me.Date1.Name = "Date1"
        Me.Date1.Size = New System.Drawing.Size(124, 21)
        Me.Date1.TabIndex = 2
        Me.Date1.Value = New Date(2012, 8, 23, 0, 0, 0, 0)
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Button1.Location = New System.Drawing.Point(737, 23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(113, 27)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Generate Report"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'lblFID
        '
        Me.lblFID.AutoSize = True
        Me.lblFID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFID.ForeColor = System.Drawing.Color.White
        Me.lblFID.Location = New System.Drawing.Point(10, 26)
        Me.lblFID.Name = "lblFID"
        Me.lblFID.Size = New System.Drawing.Size(61, 13)
        Me.lblFID.TabIndex = 6
        Me.lblFID.Text = "FacultyID"
        '
        'txtFID
        '
        Me.txtFID.ColumnWidth = 60
        Me.txtFID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFID.FormattingEnabled = True
        Me.txtFID.ItemHeight = 15
        Me.txtFID.Location = New System.Drawing.Point(72, 25)
        Me.txtFID.MultiColumn = True
        Me.txtFID.Name = "txtFID"
        Me.txtFID.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.txtFID.Size = New System.Drawing.Size(177, 79)
        Me.txtFID.TabIndex = 23
        '
        'lblSD
        '
        Me.lblSD.AutoSize = True
        Me.lblSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSD.ForeColor = System.Drawing.Color.White
        Me.lblSD.Location = New System.Drawing.Point(255, 29)
        Me.lblSD.Name = "lblSD"
        Me.lblSD.Size = New System.Drawing.Size(104, 13)
        Me.lblSD.TabIndex = 9
        Me.lblSD.Text = "Start Import Date"
        '
        'lblED
        '
        Me.lblED.AutoSize = True
        Me.lblED.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblED.ForeColor = System.Drawing.Color.White
        Me.lblED.Location = New System.Drawing.Point(508, 31)
        Me.lblED.Name = "lblED"
        Me.lblED.Size = New System.Drawing.Size(99, 13)
        Me.lblED.TabIndex = 11
        Me.lblED.Text = "End Import Date"
        '
        'GB2
        '
        Me.GB2.BackColor = System.Drawing.Color.Maroon
        Me.GB2.Controls.Add(Me.chkAll)
        Me.GB2.Controls.Add(Me.cmdProceed)
        Me.GB2.Controls.Add(Me.cmbCC)
        Me.GB2.Controls.Add(Me.lblCC)
        Me.GB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB2.ForeColor = System.Drawing.Color.Yellow
        Me.GB2.Location = New System.Drawing.Point(12, 5)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(207, 118)
        Me.GB2.TabIndex = 94
        Me.GB2.TabStop = False
        Me.GB2.Text = "Select Centre Code(s)"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.ForeColor = System.Drawing.Color.Lime
        Me.chkAll.Location = New System.Drawing.Point(11, 89)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(40, 17)
        Me.chkAll.TabIndex = 32
        Me.chkAll.Text = "All"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'cmdProceed
        '
        Me.cmdProceed.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdProceed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceed.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdProceed.Location = New System.Drawing.Point(9, 53)
        Me.cmdProceed.Name = "cmdProceed"
        Me.cmdProceed.Size = New System.Drawing.Size(84, 27)
        Me.cmdProceed.TabIndex = 31
        Me.cmdProceed.Text = "Proceed"
        Me.cmdProceed.UseVisualStyleBackColor = False
        '
        'cmbCC
        '
        Me.cmbCC.ColumnWidth = 30
        Me.cmbCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCC.FormattingEnabled = True
        Me.cmbCC.ItemHeight = 15
        Me.cmbCC.Location = New System.Drawing.Point(104, 22)
        Me.cmbCC.MultiColumn = True
        Me.cmbCC.Name = "cmbCC"
        Me.cmbCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.cmbCC.Size = New System.Drawing.Size(96, 79)
        Me.cmbCC.TabIndex = 1
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.ForeColor = System.Drawing.Color.White
        Me.lblCC.Location = New System.Drawing.Point(6, 30)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(91, 13)
        Me.lblCC.TabIndex = 29
        Me.lblCC.Text = "Centre Code(s)"
        '
        'PBox1
        '
        Me.PBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PBox1.Image = CType(resources.GetObject("PBox1.Image"), System.Drawing.Image)
        Me.PBox1.Location = New System.Drawing.Point(489, 172)
        Me.PBox1.Name = "PBox1"
        Me.PBox1.Size = New System.Drawing.Size(100, 108)
        Me.PBox1.TabIndex = 92
        Me.PBox1.TabStop = False
        '
        'FacModDueImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1131, 703)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PBox1)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.MaximizeBox = False
        Me.Name = "FacModDueImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consolidated Feedbacks - Based on Date of Import "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        CType(Me.PBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSD As System.Windows.Forms.TextBox
    Friend WithEvents txtED As System.Windows.Forms.TextBox
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents PBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtReaFB As System.Windows.Forms.TextBox
    Friend WithEvents txtTeaFB As System.Windows.Forms.TextBox
    Friend WithEvents lblReaFB As System.Windows.Forms.Label
    Friend WithEvents lblTeaFB As System.Windows.Forms.Label
    Friend WithEvents Date2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblFID As System.Windows.Forms.Label
    Friend WithEvents txtFID As System.Windows.Forms.ListBox
    Friend WithEvents lblSD As System.Windows.Forms.Label
    Friend WithEvents lblED As System.Windows.Forms.Label
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCC As System.Windows.Forms.ListBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents cmdProceed As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents optNet As System.Windows.Forms.RadioButton
    Friend WithEvents optScan As System.Windows.Forms.RadioButton

End Class
