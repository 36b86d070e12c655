<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CommentRep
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdHome = New System.Windows.Forms.Button()
        Me.lblFID = New System.Windows.Forms.Label()
        Me.cmbPh = New System.Windows.Forms.ComboBox()
        Me.cmbBC = New System.Windows.Forms.ComboBox()
        Me.cmbFID = New System.Windows.Forms.ComboBox()
        Me.cmdSubmit = New System.Windows.Forms.Button()
        Me.cmbCC = New System.Windows.Forms.ComboBox()
        Me.lblPh = New System.Windows.Forms.Label()
        Me.lblBC = New System.Windows.Forms.Label()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.lblFBCommentsRep = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Maroon
        Me.Panel1.Controls.Add(Me.cmdHome)
        Me.Panel1.Controls.Add(Me.lblFID)
        Me.Panel1.Controls.Add(Me.cmbPh)
        Me.Panel1.Controls.Add(Me.cmbBC)
        Me.Panel1.Controls.Add(Me.cmbFID)
        Me.Panel1.Controls.Add(Me.cmdSubmit)
        Me.Panel1.Controls.Add(Me.cmbCC)
        Me.Panel1.Controls.Add(Me.lblPh)
        Me.Panel1.Controls.Add(Me.lblBC)
        Me.Panel1.Controls.Add(Me.lblCC)
        Me.Panel1.Controls.Add(Me.lblFBCommentsRep)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(970, 86)
        Me.Panel1.TabIndex = 1
        '
        'cmdHome
        '
        Me.cmdHome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHome.ForeColor = System.Drawing.Color.Maroon
        Me.cmdHome.Location = New System.Drawing.Point(894, 44)
        Me.cmdHome.Name = "cmdHome"
        Me.cmdHome.Size = New System.Drawing.Size(73, 22)
        Me.cmdHome.TabIndex = 20
        Me.cmdHome.Text = "Home"
        Me.cmdHome.UseVisualStyleBackColor = False
        '
        'lblFID
        '
        Me.lblFID.AutoSize = True
        Me.lblFID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFID.ForeColor = System.Drawing.Color.White
        Me.lblFID.Location = New System.Drawing.Point(219, 43)
        Me.lblFID.Name = "lblFID"
        Me.lblFID.Size = New System.Drawing.Size(68, 14)
        Me.lblFID.TabIndex = 19
        Me.lblFID.Text = "Faculty ID"
        '
        'cmbPh
        '
        Me.cmbPh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPh.FormattingEnabled = True
        Me.cmbPh.Location = New System.Drawing.Point(703, 45)
        Me.cmbPh.Name = "cmbPh"
        Me.cmbPh.Size = New System.Drawing.Size(97, 21)
        Me.cmbPh.TabIndex = 15
        '
        'cmbBC
        '
        Me.cmbBC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBC.FormattingEnabled = True
        Me.cmbBC.Location = New System.Drawing.Point(502, 44)
        Me.cmbBC.Name = "cmbBC"
        Me.cmbBC.Size = New System.Drawing.Size(128, 21)
        Me.cmbBC.TabIndex = 14
        '
        'cmbFID
        '
        Me.cmbFID.FormattingEnabled = True
        Me.cmbFID.Location = New System.Drawing.Point(293, 41)
        Me.cmbFID.Name = "cmbFID"
        Me.cmbFID.Size = New System.Drawing.Size(102, 21)
        Me.cmbFID.TabIndex = 13
        '
        'cmdSubmit
        '
        Me.cmdSubmit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdSubmit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.Maroon
        Me.cmdSubmit.Location = New System.Drawing.Point(815, 44)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.Size = New System.Drawing.Size(73, 22)
        Me.cmdSubmit.TabIndex = 7
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.UseVisualStyleBackColor = False
        '
        'cmbCC
        '
        Me.cmbCC.FormattingEnabled = True
        Me.cmbCC.Location = New System.Drawing.Point(118, 39)
        Me.cmbCC.Name = "cmbCC"
        Me.cmbCC.Size = New System.Drawing.Size(85, 21)
        Me.cmbCC.TabIndex = 4
        '
        'lblPh
        '
        Me.lblPh.AutoSize = True
        Me.lblPh.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPh.ForeColor = System.Drawing.Color.White
        Me.lblPh.Location = New System.Drawing.Point(644, 47)
        Me.lblPh.Name = "lblPh"
        Me.lblPh.Size = New System.Drawing.Size(43, 14)
        Me.lblPh.TabIndex = 3
        Me.lblPh.Text = "Phase"
        '
        'lblBC
        '
        Me.lblBC.AutoSize = True
        Me.lblBC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBC.ForeColor = System.Drawing.Color.White
        Me.lblBC.Location = New System.Drawing.Point(411, 46)
        Me.lblBC.Name = "lblBC"
        Me.lblBC.Size = New System.Drawing.Size(73, 14)
        Me.lblBC.TabIndex = 2
        Me.lblBC.Text = "BatchCode"
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.ForeColor = System.Drawing.Color.White
        Me.lblCC.Location = New System.Drawing.Point(17, 43)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(83, 14)
        Me.lblCC.TabIndex = 1
        Me.lblCC.Text = "Centre Code"
        '
        'lblFBCommentsRep
        '
        Me.lblFBCommentsRep.AutoSize = True
        Me.lblFBCommentsRep.Font = New System.Drawing.Font("Wide Latin", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFBCommentsRep.ForeColor = System.Drawing.Color.Yellow
        Me.lblFBCommentsRep.Location = New System.Drawing.Point(239, 9)
        Me.lblFBCommentsRep.Name = "lblFBCommentsRep"
        Me.lblFBCommentsRep.Size = New System.Drawing.Size(391, 19)
        Me.lblFBCommentsRep.TabIndex = 0
        Me.lblFBCommentsRep.Text = "Feedback Comments Report"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 94)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(970, 25)
        Me.ProgressBar1.Step = 20
        Me.ProgressBar1.TabIndex = 19
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewer1.DisplayGroupTree = False
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(12, 115)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.SelectionFormula = ""
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(970, 602)
        Me.CrystalReportViewer1.TabIndex = 20
        Me.CrystalReportViewer1.ViewTimeSelectionFormula = ""
        '
        'CommentRep
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 729)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CommentRep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CommentRep"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdSubmit As System.Windows.Forms.Button
    Friend WithEvents cmbCC As System.Windows.Forms.ComboBox
    Friend WithEvents lblPh As System.Windows.Forms.Label
    Friend WithEvents lblBC As System.Windows.Forms.Label
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents lblFBCommentsRep As System.Windows.Forms.Label
    Friend WithEvents lblFID As System.Windows.Forms.Label
    Friend WithEvents cmbPh As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBC As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFID As System.Windows.Forms.ComboBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents cmdHome As System.Windows.Forms.Button
End Class
