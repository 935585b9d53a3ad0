<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Type
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radDFFAll = New System.Windows.Forms.RadioButton()
        Me.radDFF30III = New System.Windows.Forms.RadioButton()
        Me.radDFF32III = New System.Windows.Forms.RadioButton()
        Me.radDFF31III = New System.Windows.Forms.RadioButton()
        Me.radDFF33VC = New System.Windows.Forms.RadioButton()
        Me.radDFF34VC = New System.Windows.Forms.RadioButton()
        Me.radDFF36SA = New System.Windows.Forms.RadioButton()
        Me.radDFFUnk = New System.Windows.Forms.RadioButton()
        Me.radCOL = New System.Windows.Forms.RadioButton()
        Me.radOther = New System.Windows.Forms.RadioButton()
        Me.radTXDUnk = New System.Windows.Forms.RadioButton()
        Me.radTXD36SA = New System.Windows.Forms.RadioButton()
        Me.radTXD34VC = New System.Windows.Forms.RadioButton()
        Me.radTXD33VC = New System.Windows.Forms.RadioButton()
        Me.radTXD31III = New System.Windows.Forms.RadioButton()
        Me.radTXD32III = New System.Windows.Forms.RadioButton()
        Me.radTXD30III = New System.Windows.Forms.RadioButton()
        Me.radTXDAll = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(172, 229)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 5
        Me.btnSelect.Text = "Select"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(219, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Select the type of file that you want to select:"
        '
        'radDFFAll
        '
        Me.radDFFAll.AutoSize = True
        Me.radDFFAll.Location = New System.Drawing.Point(3, 33)
        Me.radDFFAll.Name = "radDFFAll"
        Me.radDFFAll.Size = New System.Drawing.Size(65, 17)
        Me.radDFFAll.TabIndex = 6
        Me.radDFFAll.Tag = "17"
        Me.radDFFAll.Text = "DFF (All)"
        Me.radDFFAll.UseVisualStyleBackColor = True
        '
        'radDFF30III
        '
        Me.radDFF30III.AutoSize = True
        Me.radDFF30III.Location = New System.Drawing.Point(99, 33)
        Me.radDFF30III.Name = "radDFF30III"
        Me.radDFF30III.Size = New System.Drawing.Size(81, 17)
        Me.radDFF30III.TabIndex = 7
        Me.radDFF30III.Tag = "1"
        Me.radDFF30III.Text = "DFF 3.0 (III)"
        Me.radDFF30III.UseVisualStyleBackColor = True
        '
        'radDFF32III
        '
        Me.radDFF32III.AutoSize = True
        Me.radDFF32III.Location = New System.Drawing.Point(291, 33)
        Me.radDFF32III.Name = "radDFF32III"
        Me.radDFF32III.Size = New System.Drawing.Size(81, 17)
        Me.radDFF32III.TabIndex = 8
        Me.radDFF32III.Tag = "2"
        Me.radDFF32III.Text = "DFF 3.2 (III)"
        Me.radDFF32III.UseVisualStyleBackColor = True
        '
        'radDFF31III
        '
        Me.radDFF31III.AutoSize = True
        Me.radDFF31III.Location = New System.Drawing.Point(195, 33)
        Me.radDFF31III.Name = "radDFF31III"
        Me.radDFF31III.Size = New System.Drawing.Size(81, 17)
        Me.radDFF31III.TabIndex = 9
        Me.radDFF31III.Tag = "3"
        Me.radDFF31III.Text = "DFF 3.1 (III)"
        Me.radDFF31III.UseVisualStyleBackColor = True
        '
        'radDFF33VC
        '
        Me.radDFF33VC.AutoSize = True
        Me.radDFF33VC.Location = New System.Drawing.Point(3, 56)
        Me.radDFF33VC.Name = "radDFF33VC"
        Me.radDFF33VC.Size = New System.Drawing.Size(86, 17)
        Me.radDFF33VC.TabIndex = 10
        Me.radDFF33VC.Tag = "4"
        Me.radDFF33VC.Text = "DFF 3.3 (VC)"
        Me.radDFF33VC.UseVisualStyleBackColor = True
        '
        'radDFF34VC
        '
        Me.radDFF34VC.AutoSize = True
        Me.radDFF34VC.Location = New System.Drawing.Point(99, 56)
        Me.radDFF34VC.Name = "radDFF34VC"
        Me.radDFF34VC.Size = New System.Drawing.Size(86, 17)
        Me.radDFF34VC.TabIndex = 11
        Me.radDFF34VC.Tag = "5"
        Me.radDFF34VC.Text = "DFF 3.4 (VC)"
        Me.radDFF34VC.UseVisualStyleBackColor = True
        '
        'radDFF36SA
        '
        Me.radDFF36SA.AutoSize = True
        Me.radDFF36SA.Location = New System.Drawing.Point(195, 56)
        Me.radDFF36SA.Name = "radDFF36SA"
        Me.radDFF36SA.Size = New System.Drawing.Size(86, 17)
        Me.radDFF36SA.TabIndex = 12
        Me.radDFF36SA.Tag = "6"
        Me.radDFF36SA.Text = "DFF 3.6 (SA)"
        Me.radDFF36SA.UseVisualStyleBackColor = True
        '
        'radDFFUnk
        '
        Me.radDFFUnk.AutoSize = True
        Me.radDFFUnk.Location = New System.Drawing.Point(291, 56)
        Me.radDFFUnk.Name = "radDFFUnk"
        Me.radDFFUnk.Size = New System.Drawing.Size(68, 17)
        Me.radDFFUnk.TabIndex = 13
        Me.radDFFUnk.Tag = "7"
        Me.radDFFUnk.Text = "DFF Unk"
        Me.radDFFUnk.UseVisualStyleBackColor = True
        '
        'radCOL
        '
        Me.radCOL.AutoSize = True
        Me.radCOL.Location = New System.Drawing.Point(3, 175)
        Me.radCOL.Name = "radCOL"
        Me.radCOL.Size = New System.Drawing.Size(46, 17)
        Me.radCOL.TabIndex = 22
        Me.radCOL.Tag = "15"
        Me.radCOL.Text = "COL"
        Me.radCOL.UseVisualStyleBackColor = True
        '
        'radOther
        '
        Me.radOther.AutoSize = True
        Me.radOther.Location = New System.Drawing.Point(99, 175)
        Me.radOther.Name = "radOther"
        Me.radOther.Size = New System.Drawing.Size(51, 17)
        Me.radOther.TabIndex = 23
        Me.radOther.Tag = "16"
        Me.radOther.Text = "Other"
        Me.radOther.UseVisualStyleBackColor = True
        '
        'radTXDUnk
        '
        Me.radTXDUnk.AutoSize = True
        Me.radTXDUnk.Location = New System.Drawing.Point(291, 129)
        Me.radTXDUnk.Name = "radTXDUnk"
        Me.radTXDUnk.Size = New System.Drawing.Size(70, 17)
        Me.radTXDUnk.TabIndex = 31
        Me.radTXDUnk.Tag = "14"
        Me.radTXDUnk.Text = "TXD Unk"
        Me.radTXDUnk.UseVisualStyleBackColor = True
        '
        'radTXD36SA
        '
        Me.radTXD36SA.AutoSize = True
        Me.radTXD36SA.Location = New System.Drawing.Point(195, 129)
        Me.radTXD36SA.Name = "radTXD36SA"
        Me.radTXD36SA.Size = New System.Drawing.Size(88, 17)
        Me.radTXD36SA.TabIndex = 30
        Me.radTXD36SA.Tag = "13"
        Me.radTXD36SA.Text = "TXD 3.6 (SA)"
        Me.radTXD36SA.UseVisualStyleBackColor = True
        '
        'radTXD34VC
        '
        Me.radTXD34VC.AutoSize = True
        Me.radTXD34VC.Location = New System.Drawing.Point(99, 129)
        Me.radTXD34VC.Name = "radTXD34VC"
        Me.radTXD34VC.Size = New System.Drawing.Size(88, 17)
        Me.radTXD34VC.TabIndex = 29
        Me.radTXD34VC.Tag = "12"
        Me.radTXD34VC.Text = "TXD 3.4 (VC)"
        Me.radTXD34VC.UseVisualStyleBackColor = True
        '
        'radTXD33VC
        '
        Me.radTXD33VC.AutoSize = True
        Me.radTXD33VC.Location = New System.Drawing.Point(3, 129)
        Me.radTXD33VC.Name = "radTXD33VC"
        Me.radTXD33VC.Size = New System.Drawing.Size(88, 17)
        Me.radTXD33VC.TabIndex = 28
        Me.radTXD33VC.Tag = "11"
        Me.radTXD33VC.Text = "TXD 3.3 (VC)"
        Me.radTXD33VC.UseVisualStyleBackColor = True
        '
        'radTXD31III
        '
        Me.radTXD31III.AutoSize = True
        Me.radTXD31III.Location = New System.Drawing.Point(195, 106)
        Me.radTXD31III.Name = "radTXD31III"
        Me.radTXD31III.Size = New System.Drawing.Size(83, 17)
        Me.radTXD31III.TabIndex = 27
        Me.radTXD31III.Tag = "10"
        Me.radTXD31III.Text = "TXD 3.1 (III)"
        Me.radTXD31III.UseVisualStyleBackColor = True
        '
        'radTXD32III
        '
        Me.radTXD32III.AutoSize = True
        Me.radTXD32III.Location = New System.Drawing.Point(291, 106)
        Me.radTXD32III.Name = "radTXD32III"
        Me.radTXD32III.Size = New System.Drawing.Size(83, 17)
        Me.radTXD32III.TabIndex = 26
        Me.radTXD32III.Tag = "9"
        Me.radTXD32III.Text = "TXD 3.2 (III)"
        Me.radTXD32III.UseVisualStyleBackColor = True
        '
        'radTXD30III
        '
        Me.radTXD30III.AutoSize = True
        Me.radTXD30III.Location = New System.Drawing.Point(99, 106)
        Me.radTXD30III.Name = "radTXD30III"
        Me.radTXD30III.Size = New System.Drawing.Size(83, 17)
        Me.radTXD30III.TabIndex = 25
        Me.radTXD30III.Tag = "8"
        Me.radTXD30III.Text = "TXD 3.0 (III)"
        Me.radTXD30III.UseVisualStyleBackColor = True
        '
        'radTXDAll
        '
        Me.radTXDAll.AutoSize = True
        Me.radTXDAll.Location = New System.Drawing.Point(3, 106)
        Me.radTXDAll.Name = "radTXDAll"
        Me.radTXDAll.Size = New System.Drawing.Size(67, 17)
        Me.radTXDAll.TabIndex = 24
        Me.radTXDAll.Tag = "18"
        Me.radTXDAll.Text = "TXD (All)"
        Me.radTXDAll.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radDFF30III)
        Me.GroupBox1.Controls.Add(Me.radDFF32III)
        Me.GroupBox1.Controls.Add(Me.radTXD32III)
        Me.GroupBox1.Controls.Add(Me.radDFF31III)
        Me.GroupBox1.Controls.Add(Me.radTXD31III)
        Me.GroupBox1.Controls.Add(Me.radCOL)
        Me.GroupBox1.Controls.Add(Me.radDFF33VC)
        Me.GroupBox1.Controls.Add(Me.radDFF34VC)
        Me.GroupBox1.Controls.Add(Me.radDFFUnk)
        Me.GroupBox1.Controls.Add(Me.radOther)
        Me.GroupBox1.Controls.Add(Me.radDFF36SA)
        Me.GroupBox1.Controls.Add(Me.radTXDUnk)
        Me.GroupBox1.Controls.Add(Me.radTXD36SA)
        Me.GroupBox1.Controls.Add(Me.radTXD34VC)
        Me.GroupBox1.Controls.Add(Me.radTXD33VC)
        Me.GroupBox1.Controls.Add(Me.radTXD30III)
        Me.GroupBox1.Controls.Add(Me.radTXDAll)
        Me.GroupBox1.Controls.Add(Me.radDFFAll)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 214)
        Me.GroupBox1.TabIndex = 32
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Form_Type
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(429, 264)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Type"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Items by Type"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radDFFAll As System.Windows.Forms.RadioButton
    Friend WithEvents radDFF30III As System.Windows.Forms.RadioButton
    Friend WithEvents radDFF32III As System.Windows.Forms.RadioButton
    Friend WithEvents radDFF31III As System.Windows.Forms.RadioButton
    Friend WithEvents radDFF33VC As System.Windows.Forms.RadioButton
    Friend WithEvents radDFF34VC As System.Windows.Forms.RadioButton
    Friend WithEvents radDFF36SA As System.Windows.Forms.RadioButton
    Friend WithEvents radDFFUnk As System.Windows.Forms.RadioButton
    Friend WithEvents radCOL As System.Windows.Forms.RadioButton
    Friend WithEvents radOther As System.Windows.Forms.RadioButton
    Friend WithEvents radTXDUnk As System.Windows.Forms.RadioButton
    Friend WithEvents radTXD36SA As System.Windows.Forms.RadioButton
    Friend WithEvents radTXD34VC As System.Windows.Forms.RadioButton
    Friend WithEvents radTXD33VC As System.Windows.Forms.RadioButton
    Friend WithEvents radTXD31III As System.Windows.Forms.RadioButton
    Friend WithEvents radTXD32III As System.Windows.Forms.RadioButton
    Friend WithEvents radTXD30III As System.Windows.Forms.RadioButton
    Friend WithEvents radTXDAll As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
