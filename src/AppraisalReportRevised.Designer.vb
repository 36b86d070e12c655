<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppraisalReportRevised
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppraisalReportRevised))
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.txtSD = New System.Windows.Forms.TextBox()
        Me.txtED = New System.Windows.Forms.TextBox()
        Me.lblED = New System.Windows.Forms.Label()
        Me.lblSD = New System.Windows.Forms.Label()
        Me.txtFID = New System.Windows.Forms.ListBox()
        Me.lblFID = New System.Windows.Forms.Label()
        Me.cmdAppraisal = New System.Windows.Forms.Button()
        Me.Date1 = New System.Windows.Forms.DateTimePicker()
        Me.Date2 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdRefresh = New System.Windows.Forms.Button()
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
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(4, 136)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.SelectionFormula = ""
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(1080, 607)
        Me.CrystalReportViewer1.TabIndex = 99
        Me.CrystalReportViewer1.ViewTimeSelectionFormula = ""
        '
        'txtSD
        '
        Me.txtSD.Location = New System.Drawing.Point(511, 24)
        Me.txtSD.Name = "txtSD"
        Me.txtSD.Size = New System.Drawing.Size(89, 22)
        Me.txtSD.TabIndex = 10
        '
        'txtED
        '
        Me.txtED.Location = New System.Drawing.Point(717, 26)
        Me.txtED.Name = "txtED"
        Me.txtED.Size = New System.Drawing.Size(101, 22)
        Me.txtED.TabIndex = 12
        '
        'lblED
        '
        Me.lblED.AutoSize = True
        Me.lblED.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblED.ForeColor = System.Drawing.Color.White
        Me.lblED.Location = New System.Drawing.Point(650, 31)
        Me.lblED.Name = "lblED"
        Me.lblED.Size = New System.Drawing.Size(60, 13)
        Me.lblED.TabIndex = 11
        Me.lblED.Text = "End Date"
        '
        'lblSD
        '
        Me.lblSD.AutoSize = True
        Me.lblSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSD.ForeColor = System.Drawing.Color.White
        Me.lblSD.Location = New System.Drawing.Point(440, 29)
        Me.lblSD.Name = "lblSD"
        Me.lblSD.Size = New System.Drawing.Size(65, 13)
        Me.lblSD.TabIndex = 9
        Me.lblSD.Text = "Start Date"
        '
        'txtFID
        '
        Me.txtFID.ColumnWidth = 60
        Me.txtFID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFID.FormattingEnabled = True
        Me.txtFID.ItemHeight = 15
        Me.txtFID.Location = New System.Drawing.Point(74, 25)
        Me.txtFID.MultiColumn = True
        Me.txtFID.Name = "txtFID"
        Me.txtFID.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.txtFID.Size = New System.Drawing.Size(360, 79)
        Me.txtFID.TabIndex = 23
        '
        'lblFID
        '
        Me.lblFID.AutoSize = True
        Me.lblFID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFID.ForeColor = System.Drawing.Color.White
        Me.lblFID.Location = New System.Drawing.Point(6, 26)
        Me.lblFID.Name = "lblFID"
        Me.lblFID.Size = New System.Drawing.Size(61, 13)
        Me.lblFID.TabIndex = 6
        Me.lblFID.Text = "FacultyID"
        '
        'cmdAppraisal
        '
        Me.cmdAppraisal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdAppraisal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAppraisal.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdAppraisal.Location = New System.Drawing.Point(445, 66)
        Me.cmdAppraisal.Name = "cmdAppraisal"
        Me.cmdAppraisal.Size = New System.Drawing.Size(259, 27)
        Me.cmdAppraisal.TabIndex = 4
        Me.cmdAppraisal.Text = "Generate Appraisal Report"
        Me.cmdAppraisal.UseVisualStyleBackColor = False
        '
        'Date1
        '
        Me.Date1.CustomFormat = "dd-MMM-yyyy"
        Me.Date1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Date1.Location = New System.Drawing.Point(511, 24)
        Me.Date1.Name = "Date1"
        Me.Date1.Size = New System.Drawing.Size(133, 21)
        Me.Date1.TabIndex = 2
        '
        'Date2
        '
        Me.Date2.CustomFormat = "dd-MMM-yyyy"
        Me.Date2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Date2.Location = New System.Drawing.Point(716, 27)
        Me.Date2.Name = "Date2"
        Me.Date2.Size = New System.Drawing.Size(142, 21)
        Me.Date2.TabIndex = 3
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.Color.Lime
        Me.CheckBox1.Location = New System.Drawing.Point(9, 89)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(45, 20)
        Me.CheckBox1.TabIndex = 33
        Me.CheckBox1.Text = "All"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Maroon
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmdRefresh)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.Date2)
        Me.GroupBox1.Controls.Add(Me.Date1)
        Me.GroupBox1.Controls.Add(Me.cmdAppraisal)
        Me.GroupBox1.Controls.Add(Me.lblFID)
        Me.GroupBox1.Controls.Add(Me.txtFID)
        Me.GroupBox1.Controls.Add(Me.lblSD)
        Me.GroupBox1.Controls.Add(Me.lblED)
        Me.GroupBox1.Controls.Add(Me.txtED)
        Me.GroupBox1.Controls.Add(Me.txtSD)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Yellow
        Me.GroupBox1.Location = New System.Drawing.Point(208, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(880, 118)
        Me.GroupBox1.TabIndex = 100
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select FacultyID(s)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(440, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(425, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Click on Refresh button only one time and then take report for any faculty"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdRefresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdRefresh.Location = New System.Drawing.Point(710, 66)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(148, 27)
        Me.cmdRefresh.TabIndex = 34
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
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
        Me.GB2.Location = New System.Drawing.Point(4, 12)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(207, 118)
        Me.GB2.TabIndex = 101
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
        Me.lblCC.Location = New System.Drawing.Point(6, 22)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(77, 13)
        Me.lblCC.TabIndex = 29
        Me.lblCC.Text = "Centre Code"
        '
        'PBox1
        '
        Me.PBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PBox1.Image = CType(resources.GetObject("PBox1.Image"), System.Drawing.Image)
        Me.PBox1.Location = New System.Drawing.Point(500, 208)
        Me.PBox1.Name = "PBox1"
        Me.PBox1.Size = New System.Drawing.Size(100, 108)
        Me.PBox1.TabIndex = 102
        Me.PBox1.TabStop = False
        '
        'AppraisalReportRevised
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 525)
        Me.Controls.Add(Me.PBox1)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Name = "AppraisalReportRevised"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AppraisalReportRevised"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        CType(Me.PBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents txtSD As System.Windows.Forms.TextBox
    Friend WithEvents txtED As System.Windows.Forms.TextBox
    Friend WithEvents lblED As System.Windows.Forms.Label
    Friend WithEvents lblSD As System.Windows.Forms.Label
    Friend WithEvents txtFID As System.Windows.Forms.ListBox
    Friend WithEvents lblFID As System.Windows.Forms.Label
    Friend WithEvents cmdAppraisal As System.Windows.Forms.Button
    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Date2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents cmdProceed As System.Windows.Forms.Button
    Friend WithEvents cmbCC As System.Windows.Forms.ListBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents PBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
