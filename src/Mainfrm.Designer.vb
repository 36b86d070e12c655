<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mainfrm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCC = New System.Windows.Forms.Label
        Me.txtCC = New System.Windows.Forms.TextBox
        Me.cmdOnlineFeedback = New System.Windows.Forms.Button
        Me.cmdScanImages = New System.Windows.Forms.Button
        Me.cmdCommentRep = New System.Windows.Forms.Button
        Me.cmdFacModDueImport = New System.Windows.Forms.Button
        Me.cmdAppraisalReportRevised = New System.Windows.Forms.Button
        Me.cmdAppraisalRep = New System.Windows.Forms.Button
        Me.cmdAppraisalSheet = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblCC
        '
        Me.lblCC.Location = New System.Drawing.Point(12, 15)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(80, 13)
        Me.lblCC.TabIndex = 0
        Me.lblCC.Text = "Centre Codes"
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(98, 12)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.ReadOnly = True
        Me.txtCC.Size = New System.Drawing.Size(180, 20)
        Me.txtCC.TabIndex = 1
        '
        'cmdOnlineFeedback
        '
        Me.cmdOnlineFeedback.Location = New System.Drawing.Point(12, 45)
        Me.cmdOnlineFeedback.Name = "cmdOnlineFeedback"
        Me.cmdOnlineFeedback.Size = New System.Drawing.Size(266, 26)
        Me.cmdOnlineFeedback.TabIndex = 2
        Me.cmdOnlineFeedback.Text = "Online Feedback"
        '
        'cmdScanImages
        '
        Me.cmdScanImages.Location = New System.Drawing.Point(12, 77)
        Me.cmdScanImages.Name = "cmdScanImages"
        Me.cmdScanImages.Size = New System.Drawing.Size(266, 26)
        Me.cmdScanImages.TabIndex = 3
        Me.cmdScanImages.Text = "Scan Images"
        '
        'cmdCommentRep
        '
        Me.cmdCommentRep.Location = New System.Drawing.Point(12, 109)
        Me.cmdCommentRep.Name = "cmdCommentRep"
        Me.cmdCommentRep.Size = New System.Drawing.Size(266, 26)
        Me.cmdCommentRep.TabIndex = 4
        Me.cmdCommentRep.Text = "Comment Report"
        '
        'cmdFacModDueImport
        '
        Me.cmdFacModDueImport.Location = New System.Drawing.Point(12, 141)
        Me.cmdFacModDueImport.Name = "cmdFacModDueImport"
        Me.cmdFacModDueImport.Size = New System.Drawing.Size(266, 26)
        Me.cmdFacModDueImport.TabIndex = 5
        Me.cmdFacModDueImport.Text = "Consolidated Feedback"
        '
        'cmdAppraisalReportRevised
        '
        Me.cmdAppraisalReportRevised.Location = New System.Drawing.Point(12, 173)
        Me.cmdAppraisalReportRevised.Name = "cmdAppraisalReportRevised"
        Me.cmdAppraisalReportRevised.Size = New System.Drawing.Size(266, 26)
        Me.cmdAppraisalReportRevised.TabIndex = 6
        Me.cmdAppraisalReportRevised.Text = "Appraisal Report Revised"
        '
        'cmdAppraisalRep
        '
        Me.cmdAppraisalRep.Location = New System.Drawing.Point(12, 205)
        Me.cmdAppraisalRep.Name = "cmdAppraisalRep"
        Me.cmdAppraisalRep.Size = New System.Drawing.Size(266, 26)
        Me.cmdAppraisalRep.TabIndex = 7
        Me.cmdAppraisalRep.Text = "Appraisal Rep"
        '
        'cmdAppraisalSheet
        '
        Me.cmdAppraisalSheet.Location = New System.Drawing.Point(12, 237)
        Me.cmdAppraisalSheet.Name = "cmdAppraisalSheet"
        Me.cmdAppraisalSheet.Size = New System.Drawing.Size(266, 26)
        Me.cmdAppraisalSheet.TabIndex = 8
        Me.cmdAppraisalSheet.Text = "Appraisal Sheet"
        '
        'Mainfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 277)
        Me.Controls.Add(Me.cmdAppraisalSheet)
        Me.Controls.Add(Me.cmdAppraisalRep)
        Me.Controls.Add(Me.cmdAppraisalReportRevised)
        Me.Controls.Add(Me.cmdFacModDueImport)
        Me.Controls.Add(Me.cmdCommentRep)
        Me.Controls.Add(Me.cmdScanImages)
        Me.Controls.Add(Me.cmdOnlineFeedback)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.lblCC)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Mainfrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Feedback Mechanism"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents cmdOnlineFeedback As System.Windows.Forms.Button
    Friend WithEvents cmdScanImages As System.Windows.Forms.Button
    Friend WithEvents cmdCommentRep As System.Windows.Forms.Button
    Friend WithEvents cmdFacModDueImport As System.Windows.Forms.Button
    Friend WithEvents cmdAppraisalReportRevised As System.Windows.Forms.Button
    Friend WithEvents cmdAppraisalRep As System.Windows.Forms.Button
    Friend WithEvents cmdAppraisalSheet As System.Windows.Forms.Button
End Class
