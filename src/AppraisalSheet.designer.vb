<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppraisalSheet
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbCC = New System.Windows.Forms.ComboBox
        Me.Date2 = New System.Windows.Forms.DateTimePicker
        Me.cmdReport = New System.Windows.Forms.Button
        Me.lblCC = New System.Windows.Forms.Label
        Me.lblSD = New System.Windows.Forms.Label
        Me.lblED = New System.Windows.Forms.Label
        Me.Date1 = New System.Windows.Forms.DateTimePicker
        Me.CRViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CRViewer2 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CRViewer4 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CRViewer3 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CRViewer6 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CRViewer5 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Maroon
        Me.GroupBox1.Controls.Add(Me.cmbCC)
        Me.GroupBox1.Controls.Add(Me.Date2)
        Me.GroupBox1.Controls.Add(Me.cmdReport)
        Me.GroupBox1.Controls.Add(Me.lblCC)
        Me.GroupBox1.Controls.Add(Me.lblSD)
        Me.GroupBox1.Controls.Add(Me.lblED)
        Me.GroupBox1.Controls.Add(Me.Date1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Yellow
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 56)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Appraisal Sheet"
        '
        'cmbCC
        '
        Me.cmbCC.FormattingEnabled = True
        Me.cmbCC.Location = New System.Drawing.Point(220, 18)
        Me.cmbCC.Name = "cmbCC"
        Me.cmbCC.Size = New System.Drawing.Size(68, 24)
        Me.cmbCC.TabIndex = 12
        '
        'Date2
        '
        Me.Date2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date2.Location = New System.Drawing.Point(596, 23)
        Me.Date2.Name = "Date2"
        Me.Date2.Size = New System.Drawing.Size(162, 21)
        Me.Date2.TabIndex = 3
        '
        'cmdReport
        '
        Me.cmdReport.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReport.ForeColor = System.Drawing.Color.DarkBlue
        Me.cmdReport.Location = New System.Drawing.Point(764, 21)
        Me.cmdReport.Name = "cmdReport"
        Me.cmdReport.Size = New System.Drawing.Size(113, 27)
        Me.cmdReport.TabIndex = 4
        Me.cmdReport.Text = "Generate Report"
        Me.cmdReport.UseVisualStyleBackColor = False
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.ForeColor = System.Drawing.Color.White
        Me.lblCC.Location = New System.Drawing.Point(137, 23)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(77, 13)
        Me.lblCC.TabIndex = 6
        Me.lblCC.Text = "Centre Code"
        '
        'lblSD
        '
        Me.lblSD.AutoSize = True
        Me.lblSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSD.ForeColor = System.Drawing.Color.White
        Me.lblSD.Location = New System.Drawing.Point(294, 26)
        Me.lblSD.Name = "lblSD"
        Me.lblSD.Size = New System.Drawing.Size(65, 13)
        Me.lblSD.TabIndex = 9
        Me.lblSD.Text = "Start Date"
        '
        'lblED
        '
        Me.lblED.AutoSize = True
        Me.lblED.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblED.ForeColor = System.Drawing.Color.White
        Me.lblED.Location = New System.Drawing.Point(530, 27)
        Me.lblED.Name = "lblED"
        Me.lblED.Size = New System.Drawing.Size(60, 13)
        Me.lblED.TabIndex = 11
        Me.lblED.Text = "End Date"
        '
        'Date1
        '
        Me.Date1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date1.Location = New System.Drawing.Point(365, 21)
        Me.Date1.Name = "Date1"
        Me.Date1.Size = New System.Drawing.Size(162, 21)
        Me.Date1.TabIndex = 2
        '
        'CRViewer1
        '
        Me.CRViewer1.ActiveViewIndex = -1
        Me.CRViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CRViewer1.DisplayGroupTree = False
        Me.CRViewer1.Location = New System.Drawing.Point(12, 66)
        Me.CRViewer1.Name = "CRViewer1"
        Me.CRViewer1.SelectionFormula = ""
        Me.CRViewer1.Size = New System.Drawing.Size(514, 236)
        Me.CRViewer1.TabIndex = 95
        Me.CRViewer1.ViewTimeSelectionFormula = ""
        '
        'CRViewer2
        '
        Me.CRViewer2.ActiveViewIndex = -1
        Me.CRViewer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CRViewer2.DisplayGroupTree = False
        Me.CRViewer2.Location = New System.Drawing.Point(523, 66)
        Me.CRViewer2.Name = "CRViewer2"
        Me.CRViewer2.SelectionFormula = ""
        Me.CRViewer2.Size = New System.Drawing.Size(493, 236)
        Me.CRViewer2.TabIndex = 96
        Me.CRViewer2.ViewTimeSelectionFormula = ""
        '
        'CRViewer4
        '
        Me.CRViewer4.ActiveViewIndex = -1
        Me.CRViewer4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CRViewer4.DisplayGroupTree = False
        Me.CRViewer4.Location = New System.Drawing.Point(523, 281)
        Me.CRViewer4.Name = "CRViewer4"
        Me.CRViewer4.SelectionFormula = ""
        Me.CRViewer4.Size = New System.Drawing.Size(493, 263)
        Me.CRViewer4.TabIndex = 98
        Me.CRViewer4.ViewTimeSelectionFormula = ""
        '
        'CRViewer3
        '
        Me.CRViewer3.ActiveViewIndex = -1
        Me.CRViewer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CRViewer3.DisplayGroupTree = False
        Me.CRViewer3.Location = New System.Drawing.Point(12, 281)
        Me.CRViewer3.Name = "CRViewer3"
        Me.CRViewer3.SelectionFormula = ""
        Me.CRViewer3.Size = New System.Drawing.Size(514, 263)
        Me.CRViewer3.TabIndex = 97
        Me.CRViewer3.ViewTimeSelectionFormula = ""
        '
        'CRViewer6
        '
        Me.CRViewer6.ActiveViewIndex = -1
        Me.CRViewer6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CRViewer6.DisplayGroupTree = False
        Me.CRViewer6.Location = New System.Drawing.Point(523, 521)
        Me.CRViewer6.Name = "CRViewer6"
        Me.CRViewer6.SelectionFormula = ""
        Me.CRViewer6.Size = New System.Drawing.Size(493, 213)
        Me.CRViewer6.TabIndex = 100
        Me.CRViewer6.ViewTimeSelectionFormula = ""
        '
        'CRViewer5
        '
        Me.CRViewer5.ActiveViewIndex = -1
        Me.CRViewer5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CRViewer5.DisplayGroupTree = False
        Me.CRViewer5.Location = New System.Drawing.Point(12, 521)
        Me.CRViewer5.Name = "CRViewer5"
        Me.CRViewer5.SelectionFormula = ""
        Me.CRViewer5.Size = New System.Drawing.Size(514, 213)
        Me.CRViewer5.TabIndex = 99
        Me.CRViewer5.ViewTimeSelectionFormula = ""
        '
        'AppraisalSheet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.CRViewer6)
        Me.Controls.Add(Me.CRViewer5)
        Me.Controls.Add(Me.CRViewer4)
        Me.Controls.Add(Me.CRViewer3)
        Me.Controls.Add(Me.CRViewer2)
        Me.Controls.Add(Me.CRViewer1)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "AppraisalSheet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AppraisalSheet"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Date2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdReport As System.Windows.Forms.Button
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents lblSD As System.Windows.Forms.Label
    Friend WithEvents lblED As System.Windows.Forms.Label
    Friend WithEvents cmbCC As System.Windows.Forms.ComboBox
    Friend WithEvents CRViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents CRViewer2 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents CRViewer4 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents CRViewer3 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents CRViewer6 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents CRViewer5 As CrystalDecisions.Windows.Forms.CrystalReportViewer
End Class
