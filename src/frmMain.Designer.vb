<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdUser = New System.Windows.Forms.Button
        Me.chkAllowBidirectional = New System.Windows.Forms.CheckBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblNextUpdate = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.OUT8 = New System.Windows.Forms.CheckBox
        Me.OUT7 = New System.Windows.Forms.CheckBox
        Me.OUT6 = New System.Windows.Forms.CheckBox
        Me.OUT5 = New System.Windows.Forms.CheckBox
        Me.OUT4 = New System.Windows.Forms.CheckBox
        Me.OUT3 = New System.Windows.Forms.CheckBox
        Me.OUT2 = New System.Windows.Forms.CheckBox
        Me.OUT1 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.IN5 = New System.Windows.Forms.CheckBox
        Me.IN4 = New System.Windows.Forms.CheckBox
        Me.IN3 = New System.Windows.Forms.CheckBox
        Me.IN2 = New System.Windows.Forms.CheckBox
        Me.IN1 = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.AD2 = New System.Windows.Forms.ProgressBar
        Me.AD1 = New System.Windows.Forms.ProgressBar
        Me.tmrUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.bgWorker = New System.ComponentModel.BackgroundWorker
        Me.lstErrors = New System.Windows.Forms.ListBox
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdUser)
        Me.GroupBox1.Controls.Add(Me.chkAllowBidirectional)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 241)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(357, 90)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'cmdUser
        '
        Me.cmdUser.Location = New System.Drawing.Point(16, 49)
        Me.cmdUser.Name = "cmdUser"
        Me.cmdUser.Size = New System.Drawing.Size(99, 35)
        Me.cmdUser.TabIndex = 12
        Me.cmdUser.Text = "Configuration"
        Me.cmdUser.UseVisualStyleBackColor = True
        '
        'chkAllowBidirectional
        '
        Me.chkAllowBidirectional.AutoSize = True
        Me.chkAllowBidirectional.Location = New System.Drawing.Point(17, 19)
        Me.chkAllowBidirectional.Name = "chkAllowBidirectional"
        Me.chkAllowBidirectional.Size = New System.Drawing.Size(291, 17)
        Me.chkAllowBidirectional.TabIndex = 3
        Me.chkAllowBidirectional.Text = "Allow your K8055 card to be controlled from the Internet."
        Me.chkAllowBidirectional.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblNextUpdate})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 483)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(378, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblNextUpdate
        '
        Me.lblNextUpdate.Name = "lblNextUpdate"
        Me.lblNextUpdate.Size = New System.Drawing.Size(16, 17)
        Me.lblNextUpdate.Text = "..."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OUT8)
        Me.GroupBox2.Controls.Add(Me.OUT7)
        Me.GroupBox2.Controls.Add(Me.OUT6)
        Me.GroupBox2.Controls.Add(Me.OUT5)
        Me.GroupBox2.Controls.Add(Me.OUT4)
        Me.GroupBox2.Controls.Add(Me.OUT3)
        Me.GroupBox2.Controls.Add(Me.OUT2)
        Me.GroupBox2.Controls.Add(Me.OUT1)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(357, 58)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Digital Outputs"
        '
        'OUT8
        '
        Me.OUT8.AutoSize = True
        Me.OUT8.Location = New System.Drawing.Point(164, 28)
        Me.OUT8.Name = "OUT8"
        Me.OUT8.Size = New System.Drawing.Size(15, 14)
        Me.OUT8.TabIndex = 19
        Me.OUT8.UseVisualStyleBackColor = True
        '
        'OUT7
        '
        Me.OUT7.AutoSize = True
        Me.OUT7.Location = New System.Drawing.Point(143, 28)
        Me.OUT7.Name = "OUT7"
        Me.OUT7.Size = New System.Drawing.Size(15, 14)
        Me.OUT7.TabIndex = 18
        Me.OUT7.UseVisualStyleBackColor = True
        '
        'OUT6
        '
        Me.OUT6.AutoSize = True
        Me.OUT6.Location = New System.Drawing.Point(122, 28)
        Me.OUT6.Name = "OUT6"
        Me.OUT6.Size = New System.Drawing.Size(15, 14)
        Me.OUT6.TabIndex = 17
        Me.OUT6.UseVisualStyleBackColor = True
        '
        'OUT5
        '
        Me.OUT5.AutoSize = True
        Me.OUT5.Location = New System.Drawing.Point(101, 28)
        Me.OUT5.Name = "OUT5"
        Me.OUT5.Size = New System.Drawing.Size(15, 14)
        Me.OUT5.TabIndex = 16
        Me.OUT5.UseVisualStyleBackColor = True
        '
        'OUT4
        '
        Me.OUT4.AutoSize = True
        Me.OUT4.Location = New System.Drawing.Point(80, 28)
        Me.OUT4.Name = "OUT4"
        Me.OUT4.Size = New System.Drawing.Size(15, 14)
        Me.OUT4.TabIndex = 15
        Me.OUT4.UseVisualStyleBackColor = True
        '
        'OUT3
        '
        Me.OUT3.AutoSize = True
        Me.OUT3.Location = New System.Drawing.Point(59, 28)
        Me.OUT3.Name = "OUT3"
        Me.OUT3.Size = New System.Drawing.Size(15, 14)
        Me.OUT3.TabIndex = 14
        Me.OUT3.UseVisualStyleBackColor = True
        '
        'OUT2
        '
        Me.OUT2.AutoSize = True
        Me.OUT2.Location = New System.Drawing.Point(38, 28)
        Me.OUT2.Name = "OUT2"
        Me.OUT2.Size = New System.Drawing.Size(15, 14)
        Me.OUT2.TabIndex = 13
        Me.OUT2.UseVisualStyleBackColor = True
        '
        'OUT1
        '
        Me.OUT1.AutoSize = True
        Me.OUT1.Location = New System.Drawing.Point(17, 28)
        Me.OUT1.Name = "OUT1"
        Me.OUT1.Size = New System.Drawing.Size(15, 14)
        Me.OUT1.TabIndex = 12
        Me.OUT1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.IN5)
        Me.GroupBox3.Controls.Add(Me.IN4)
        Me.GroupBox3.Controls.Add(Me.IN3)
        Me.GroupBox3.Controls.Add(Me.IN2)
        Me.GroupBox3.Controls.Add(Me.IN1)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 76)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(357, 64)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Digital Inputs"
        '
        'IN5
        '
        Me.IN5.AutoSize = True
        Me.IN5.Location = New System.Drawing.Point(100, 28)
        Me.IN5.Name = "IN5"
        Me.IN5.Size = New System.Drawing.Size(15, 14)
        Me.IN5.TabIndex = 17
        Me.IN5.UseVisualStyleBackColor = True
        '
        'IN4
        '
        Me.IN4.AutoSize = True
        Me.IN4.Location = New System.Drawing.Point(79, 28)
        Me.IN4.Name = "IN4"
        Me.IN4.Size = New System.Drawing.Size(15, 14)
        Me.IN4.TabIndex = 16
        Me.IN4.UseVisualStyleBackColor = True
        '
        'IN3
        '
        Me.IN3.AutoSize = True
        Me.IN3.Location = New System.Drawing.Point(58, 28)
        Me.IN3.Name = "IN3"
        Me.IN3.Size = New System.Drawing.Size(15, 14)
        Me.IN3.TabIndex = 15
        Me.IN3.UseVisualStyleBackColor = True
        '
        'IN2
        '
        Me.IN2.AutoSize = True
        Me.IN2.Location = New System.Drawing.Point(37, 28)
        Me.IN2.Name = "IN2"
        Me.IN2.Size = New System.Drawing.Size(15, 14)
        Me.IN2.TabIndex = 14
        Me.IN2.UseVisualStyleBackColor = True
        '
        'IN1
        '
        Me.IN1.AutoSize = True
        Me.IN1.Location = New System.Drawing.Point(16, 28)
        Me.IN1.Name = "IN1"
        Me.IN1.Size = New System.Drawing.Size(15, 14)
        Me.IN1.TabIndex = 13
        Me.IN1.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.AD2)
        Me.GroupBox4.Controls.Add(Me.AD1)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 146)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(357, 89)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Analog Inputs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "AD2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "AD1"
        '
        'AD2
        '
        Me.AD2.Location = New System.Drawing.Point(38, 50)
        Me.AD2.Name = "AD2"
        Me.AD2.Size = New System.Drawing.Size(298, 18)
        Me.AD2.TabIndex = 1
        '
        'AD1
        '
        Me.AD1.Location = New System.Drawing.Point(38, 26)
        Me.AD1.Name = "AD1"
        Me.AD1.Size = New System.Drawing.Size(298, 18)
        Me.AD1.TabIndex = 0
        '
        'tmrUpdate
        '
        Me.tmrUpdate.Enabled = True
        Me.tmrUpdate.Interval = 1000
        '
        'lstErrors
        '
        Me.lstErrors.FormattingEnabled = True
        Me.lstErrors.Location = New System.Drawing.Point(11, 335)
        Me.lstErrors.Name = "lstErrors"
        Me.lstErrors.Size = New System.Drawing.Size(355, 134)
        Me.lstErrors.TabIndex = 7
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(378, 505)
        Me.Controls.Add(Me.lstErrors)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "K8055 Remote Client"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAllowBidirectional As System.Windows.Forms.CheckBox
    Friend WithEvents cmdUser As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OUT8 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT7 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT6 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT5 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT4 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT3 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT2 As System.Windows.Forms.CheckBox
    Friend WithEvents OUT1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents IN5 As System.Windows.Forms.CheckBox
    Friend WithEvents IN4 As System.Windows.Forms.CheckBox
    Friend WithEvents IN3 As System.Windows.Forms.CheckBox
    Friend WithEvents IN2 As System.Windows.Forms.CheckBox
    Friend WithEvents IN1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AD2 As System.Windows.Forms.ProgressBar
    Friend WithEvents AD1 As System.Windows.Forms.ProgressBar
    Friend WithEvents tmrUpdate As System.Windows.Forms.Timer
    Friend WithEvents lblNextUpdate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bgWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents lstErrors As System.Windows.Forms.ListBox

End Class
