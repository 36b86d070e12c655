<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScanImages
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
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.txtF6 = New System.Windows.Forms.TextBox()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.txtBC = New System.Windows.Forms.ComboBox()
        Me.txtTemp = New System.Windows.Forms.ComboBox()
        Me.txtF5 = New System.Windows.Forms.TextBox()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.Date1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtF4 = New System.Windows.Forms.TextBox()
        Me.txtF3 = New System.Windows.Forms.TextBox()
        Me.txtF2 = New System.Windows.Forms.TextBox()
        Me.txtF1 = New System.Windows.Forms.TextBox()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.txtPh = New System.Windows.Forms.TextBox()
        Me.lblPh = New System.Windows.Forms.Label()
        Me.lblBC = New System.Windows.Forms.Label()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.cmbCC = New System.Windows.Forms.ComboBox()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblInst5 = New System.Windows.Forms.Label()
        Me.lblInst4 = New System.Windows.Forms.Label()
        Me.lblInst3 = New System.Windows.Forms.Label()
        Me.lblInst2 = New System.Windows.Forms.Label()
        Me.lblInst1 = New System.Windows.Forms.Label()
        Me.lblInst = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Helvetica", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(282, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Import Scan Images"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 253)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(670, 19)
        Me.ProgressBar1.TabIndex = 32
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Maroon
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblF6)
        Me.Panel1.Controls.Add(Me.txtF6)
        Me.Panel1.Controls.Add(Me.cmdImport)
        Me.Panel1.Controls.Add(Me.txtBC)
        Me.Panel1.Controls.Add(Me.txtTemp)
        Me.Panel1.Controls.Add(Me.txtF5)
        Me.Panel1.Controls.Add(Me.lblF5)
        Me.Panel1.Controls.Add(Me.Date1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtF4)
        Me.Panel1.Controls.Add(Me.txtF3)
        Me.Panel1.Controls.Add(Me.txtF2)
        Me.Panel1.Controls.Add(Me.txtF1)
        Me.Panel1.Controls.Add(Me.lblF4)
        Me.Panel1.Controls.Add(Me.lblF3)
        Me.Panel1.Controls.Add(Me.lblF2)
        Me.Panel1.Controls.Add(Me.lblF1)
        Me.Panel1.Controls.Add(Me.txtPh)
        Me.Panel1.Controls.Add(Me.lblPh)
        Me.Panel1.Controls.Add(Me.lblBC)
        Me.Panel1.Controls.Add(Me.lblTemp)
        Me.Panel1.Controls.Add(Me.cmbCC)
        Me.Panel1.Controls.Add(Me.lblCC)
        Me.Panel1.Location = New System.Drawing.Point(12, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(670, 215)
        Me.Panel1.TabIndex = 33
        '
        'lblF6
        '
        Me.lblF6.AutoSize = True
        Me.lblF6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF6.ForeColor = System.Drawing.Color.White
        Me.lblF6.Location = New System.Drawing.Point(537, 138)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.Size = New System.Drawing.Size(35, 13)
        Me.lblF6.TabIndex = 48
        Me.lblF6.Text = "Fac6"
        '
        'txtF6
        '
        Me.txtF6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtF6.Location = New System.Drawing.Point(572, 135)
        Me.txtF6.Name = "txtF6"
        Me.txtF6.Size = New System.Drawing.Size(60, 20)
        Me.txtF6.TabIndex = 47
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmdImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.Color.Crimson
        Me.cmdImport.Location = New System.Drawing.Point(297, 164)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(92, 29)
        Me.cmdImport.TabIndex = 46
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'txtBC
        '
        Me.txtBC.AllowDrop = True
        Me.txtBC.FormattingEnabled = True
        Me.txtBC.Location = New System.Drawing.Point(135, 82)
        Me.txtBC.Name = "txtBC"
        Me.txtBC.Size = New System.Drawing.Size(280, 21)
        Me.txtBC.TabIndex = 29
        '
        'txtTemp
        '
        Me.txtTemp.AllowDrop = True
        Me.txtTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTemp.FormattingEnabled = True
        Me.txtTemp.Location = New System.Drawing.Point(135, 51)
        Me.txtTemp.Name = "txtTemp"
        Me.txtTemp.Size = New System.Drawing.Size(280, 21)
        Me.txtTemp.TabIndex = 28
        '
        'txtF5
        '
        Me.txtF5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtF5.Location = New System.Drawing.Point(475, 135)
        Me.txtF5.Name = "txtF5"
        Me.txtF5.Size = New System.Drawing.Size(62, 20)
        Me.txtF5.TabIndex = 40
        '
        'lblF5
        '
        Me.lblF5.AutoSize = True
        Me.lblF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF5.ForeColor = System.Drawing.Color.White
        Me.lblF5.Location = New System.Drawing.Point(434, 138)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.Size = New System.Drawing.Size(35, 13)
        Me.lblF5.TabIndex = 45
        Me.lblF5.Text = "Fac5"
        '
        'Date1
        '
        Me.Date1.Location = New System.Drawing.Point(135, 138)
        Me.Date1.Name = "Date1"
        Me.Date1.Size = New System.Drawing.Size(280, 20)
        Me.Date1.TabIndex = 33
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(7, 142)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Date Of Feedback"
        '
        'txtF4
        '
        Me.txtF4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtF4.Location = New System.Drawing.Point(475, 104)
        Me.txtF4.Name = "txtF4"
        Me.txtF4.Size = New System.Drawing.Size(157, 20)
        Me.txtF4.TabIndex = 38
        '
        'txtF3
        '
        Me.txtF3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtF3.Location = New System.Drawing.Point(475, 75)
        Me.txtF3.Name = "txtF3"
        Me.txtF3.Size = New System.Drawing.Size(157, 20)
        Me.txtF3.TabIndex = 37
        '
        'txtF2
        '
        Me.txtF2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtF2.Location = New System.Drawing.Point(475, 47)
        Me.txtF2.Name = "txtF2"
        Me.txtF2.Size = New System.Drawing.Size(157, 20)
        Me.txtF2.TabIndex = 36
        '
        'txtF1
        '
        Me.txtF1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtF1.Location = New System.Drawing.Point(475, 18)
        Me.txtF1.Name = "txtF1"
        Me.txtF1.Size = New System.Drawing.Size(157, 20)
        Me.txtF1.TabIndex = 34
        '
        'lblF4
        '
        Me.lblF4.AutoSize = True
        Me.lblF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF4.ForeColor = System.Drawing.Color.White
        Me.lblF4.Location = New System.Drawing.Point(434, 107)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.Size = New System.Drawing.Size(35, 13)
        Me.lblF4.TabIndex = 43
        Me.lblF4.Text = "Fac4"
        '
        'lblF3
        '
        Me.lblF3.AutoSize = True
        Me.lblF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF3.ForeColor = System.Drawing.Color.White
        Me.lblF3.Location = New System.Drawing.Point(434, 78)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(35, 13)
        Me.lblF3.TabIndex = 42
        Me.lblF3.Text = "Fac3"
        '
        'lblF2
        '
        Me.lblF2.AutoSize = True
        Me.lblF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF2.ForeColor = System.Drawing.Color.White
        Me.lblF2.Location = New System.Drawing.Point(434, 50)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.Size = New System.Drawing.Size(35, 13)
        Me.lblF2.TabIndex = 41
        Me.lblF2.Text = "Fac2"
        '
        'lblF1
        '
        Me.lblF1.AutoSize = True
        Me.lblF1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF1.ForeColor = System.Drawing.Color.White
        Me.lblF1.Location = New System.Drawing.Point(434, 21)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(35, 13)
        Me.lblF1.TabIndex = 39
        Me.lblF1.Text = "Fac1"
        '
        'txtPh
        '
        Me.txtPh.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPh.Location = New System.Drawing.Point(135, 108)
        Me.txtPh.Name = "txtPh"
        Me.txtPh.Size = New System.Drawing.Size(280, 20)
        Me.txtPh.TabIndex = 31
        '
        'lblPh
        '
        Me.lblPh.AutoSize = True
        Me.lblPh.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPh.ForeColor = System.Drawing.Color.White
        Me.lblPh.Location = New System.Drawing.Point(7, 111)
        Me.lblPh.Name = "lblPh"
        Me.lblPh.Size = New System.Drawing.Size(42, 13)
        Me.lblPh.TabIndex = 35
        Me.lblPh.Text = "Phase"
        '
        'lblBC
        '
        Me.lblBC.AutoSize = True
        Me.lblBC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBC.ForeColor = System.Drawing.Color.White
        Me.lblBC.Location = New System.Drawing.Point(7, 82)
        Me.lblBC.Name = "lblBC"
        Me.lblBC.Size = New System.Drawing.Size(69, 13)
        Me.lblBC.TabIndex = 32
        Me.lblBC.Text = "BatchCode"
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.White
        Me.lblTemp.Location = New System.Drawing.Point(7, 54)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(59, 13)
        Me.lblTemp.TabIndex = 30
        Me.lblTemp.Text = "Template"
        '
        'cmbCC
        '
        Me.cmbCC.AllowDrop = True
        Me.cmbCC.FormattingEnabled = True
        Me.cmbCC.Location = New System.Drawing.Point(135, 18)
        Me.cmbCC.Name = "cmbCC"
        Me.cmbCC.Size = New System.Drawing.Size(280, 21)
        Me.cmbCC.TabIndex = 26
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.ForeColor = System.Drawing.Color.White
        Me.lblCC.Location = New System.Drawing.Point(7, 21)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(77, 13)
        Me.lblCC.TabIndex = 27
        Me.lblCC.Text = "Centre Code"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.PaleGreen
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblInst5)
        Me.Panel2.Controls.Add(Me.lblInst4)
        Me.Panel2.Controls.Add(Me.lblInst3)
        Me.Panel2.Controls.Add(Me.lblInst2)
        Me.Panel2.Controls.Add(Me.lblInst1)
        Me.Panel2.Controls.Add(Me.lblInst)
        Me.Panel2.Location = New System.Drawing.Point(12, 278)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(670, 163)
        Me.Panel2.TabIndex = 34
        '
        'lblInst5
        '
        Me.lblInst5.AutoSize = True
        Me.lblInst5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInst5.ForeColor = System.Drawing.Color.Blue
        Me.lblInst5.Location = New System.Drawing.Point(20, 127)
        Me.lblInst5.Name = "lblInst5"
        Me.lblInst5.Size = New System.Drawing.Size(77, 13)
        Me.lblInst5.TabIndex = 37
        Me.lblInst5.Text = "Centre Code"
        '
        'lblInst4
        '
        Me.lblInst4.AutoSize = True
        Me.lblInst4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInst4.ForeColor = System.Drawing.Color.Blue
        Me.lblInst4.Location = New System.Drawing.Point(20, 105)
        Me.lblInst4.Name = "lblInst4"
        Me.lblInst4.Size = New System.Drawing.Size(77, 13)
        Me.lblInst4.TabIndex = 36
        Me.lblInst4.Text = "Centre Code"
        '
        'lblInst3
        '
        Me.lblInst3.AutoSize = True
        Me.lblInst3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInst3.ForeColor = System.Drawing.Color.Blue
        Me.lblInst3.Location = New System.Drawing.Point(20, 83)
        Me.lblInst3.Name = "lblInst3"
        Me.lblInst3.Size = New System.Drawing.Size(77, 13)
        Me.lblInst3.TabIndex = 35
        Me.lblInst3.Text = "Centre Code"
        '
        'lblInst2
        '
        Me.lblInst2.AutoSize = True
        Me.lblInst2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInst2.ForeColor = System.Drawing.Color.Blue
        Me.lblInst2.Location = New System.Drawing.Point(20, 61)
        Me.lblInst2.Name = "lblInst2"
        Me.lblInst2.Size = New System.Drawing.Size(77, 13)
        Me.lblInst2.TabIndex = 34
        Me.lblInst2.Text = "Centre Code"
        '
        'lblInst1
        '
        Me.lblInst1.AutoSize = True
        Me.lblInst1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInst1.ForeColor = System.Drawing.Color.Blue
        Me.lblInst1.Location = New System.Drawing.Point(20, 38)
        Me.lblInst1.Name = "lblInst1"
        Me.lblInst1.Size = New System.Drawing.Size(77, 13)
        Me.lblInst1.TabIndex = 33
        Me.lblInst1.Text = "Centre Code"
        '
        'lblInst
        '
        Me.lblInst.AutoSize = True
        Me.lblInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInst.ForeColor = System.Drawing.Color.Red
        Me.lblInst.Location = New System.Drawing.Point(3, 12)
        Me.lblInst.Name = "lblInst"
        Me.lblInst.Size = New System.Drawing.Size(77, 13)
        Me.lblInst.TabIndex = 32
        Me.lblInst.Text = "Centre Code"
        '
        'ScanImages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 449)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ScanImages"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ScanImages"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents txtBC As System.Windows.Forms.ComboBox
    Friend WithEvents txtTemp As System.Windows.Forms.ComboBox
    Friend WithEvents txtF5 As System.Windows.Forms.TextBox
    Friend WithEvents lblF5 As System.Windows.Forms.Label
    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtF4 As System.Windows.Forms.TextBox
    Friend WithEvents txtF3 As System.Windows.Forms.TextBox
    Friend WithEvents txtF2 As System.Windows.Forms.TextBox
    Friend WithEvents txtF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblF4 As System.Windows.Forms.Label
    Friend WithEvents lblF3 As System.Windows.Forms.Label
    Friend WithEvents lblF2 As System.Windows.Forms.Label
    Friend WithEvents lblF1 As System.Windows.Forms.Label
    Friend WithEvents txtPh As System.Windows.Forms.TextBox
    Friend WithEvents lblPh As System.Windows.Forms.Label
    Friend WithEvents lblBC As System.Windows.Forms.Label
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents cmbCC As System.Windows.Forms.ComboBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblInst5 As System.Windows.Forms.Label
    Friend WithEvents lblInst4 As System.Windows.Forms.Label
    Friend WithEvents lblInst3 As System.Windows.Forms.Label
    Friend WithEvents lblInst2 As System.Windows.Forms.Label
    Friend WithEvents lblInst1 As System.Windows.Forms.Label
    Friend WithEvents lblInst As System.Windows.Forms.Label
    Friend WithEvents txtF6 As System.Windows.Forms.TextBox
    Friend WithEvents lblF6 As System.Windows.Forms.Label
End Class
