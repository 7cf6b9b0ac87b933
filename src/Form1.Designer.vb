<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.comboBox_format = New System.Windows.Forms.ComboBox
        Me.comboBox_channel = New System.Windows.Forms.ComboBox
        Me.groupBox4 = New System.Windows.Forms.GroupBox
        Me.groupBox6 = New System.Windows.Forms.GroupBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.textBox_C = New System.Windows.Forms.TextBox
        Me.groupBox5 = New System.Windows.Forms.GroupBox
        Me.button_start = New System.Windows.Forms.Button
        Me.button_stop = New System.Windows.Forms.Button
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.radioButton_callback = New System.Windows.Forms.RadioButton
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.comboBox_port = New System.Windows.Forms.ComboBox
        Me.pictureBox3 = New System.Windows.Forms.PictureBox
        Me.pictureBox2 = New System.Windows.Forms.PictureBox
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.pictureBox4 = New System.Windows.Forms.PictureBox
        Me.groupBox4.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        CType(Me.pictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'comboBox_format
        '
        Me.comboBox_format.Items.AddRange(New Object() {"NTSC", "PAL"})
        Me.comboBox_format.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_format.Name = "comboBox_format"
        Me.comboBox_format.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_format.TabIndex = 0
        '
        'comboBox_channel
        '
        Me.comboBox_channel.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.comboBox_channel.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_channel.Name = "comboBox_channel"
        Me.comboBox_channel.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_channel.TabIndex = 0
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.comboBox_channel)
        Me.groupBox4.Location = New System.Drawing.Point(312, 24)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(104, 48)
        Me.groupBox4.TabIndex = 1
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Channel Number"
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.groupBox4)
        Me.groupBox6.Controls.Add(Me.groupBox1)
        Me.groupBox6.Controls.Add(Me.groupBox5)
        Me.groupBox6.Controls.Add(Me.button_start)
        Me.groupBox6.Controls.Add(Me.button_stop)
        Me.groupBox6.Controls.Add(Me.groupBox2)
        Me.groupBox6.Controls.Add(Me.groupBox3)
        Me.groupBox6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.groupBox6.Location = New System.Drawing.Point(0, 590)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Size = New System.Drawing.Size(792, 80)
        Me.groupBox6.TabIndex = 11
        Me.groupBox6.TabStop = False
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.textBox_C)
        Me.groupBox1.Location = New System.Drawing.Point(8, 24)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(96, 48)
        Me.groupBox1.TabIndex = 1
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Interrupt Count"
        '
        'textBox_C
        '
        Me.textBox_C.Location = New System.Drawing.Point(8, 18)
        Me.textBox_C.Name = "textBox_C"
        Me.textBox_C.Size = New System.Drawing.Size(72, 22)
        Me.textBox_C.TabIndex = 0
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.comboBox_format)
        Me.groupBox5.Location = New System.Drawing.Point(424, 24)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(96, 48)
        Me.groupBox5.TabIndex = 1
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "Video Format"
        '
        'button_start
        '
        Me.button_start.Location = New System.Drawing.Point(536, 48)
        Me.button_start.Name = "button_start"
        Me.button_start.Size = New System.Drawing.Size(64, 24)
        Me.button_start.TabIndex = 2
        Me.button_start.Text = "Start"
        '
        'button_stop
        '
        Me.button_stop.Location = New System.Drawing.Point(616, 48)
        Me.button_stop.Name = "button_stop"
        Me.button_stop.Size = New System.Drawing.Size(64, 24)
        Me.button_stop.TabIndex = 2
        Me.button_stop.Text = "Stop"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.radioButton_callback)
        Me.groupBox2.Location = New System.Drawing.Point(104, 16)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(96, 56)
        Me.groupBox2.TabIndex = 1
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Static"
        '
        'radioButton_callback
        '
        Me.radioButton_callback.Location = New System.Drawing.Point(16, 16)
        Me.radioButton_callback.Name = "radioButton_callback"
        Me.radioButton_callback.Size = New System.Drawing.Size(64, 16)
        Me.radioButton_callback.TabIndex = 0
        Me.radioButton_callback.Text = "Callback"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.comboBox_port)
        Me.groupBox3.Location = New System.Drawing.Point(208, 24)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(96, 48)
        Me.groupBox3.TabIndex = 1
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Port"
        '
        'comboBox_port
        '
        Me.comboBox_port.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.comboBox_port.Location = New System.Drawing.Point(8, 16)
        Me.comboBox_port.Name = "comboBox_port"
        Me.comboBox_port.Size = New System.Drawing.Size(80, 20)
        Me.comboBox_port.TabIndex = 0
        '
        'pictureBox3
        '
        Me.pictureBox3.Location = New System.Drawing.Point(8, 300)
        Me.pictureBox3.Name = "pictureBox3"
        Me.pictureBox3.Size = New System.Drawing.Size(216, 104)
        Me.pictureBox3.TabIndex = 10
        Me.pictureBox3.TabStop = False
        '
        'pictureBox2
        '
        Me.pictureBox2.Location = New System.Drawing.Point(400, 4)
        Me.pictureBox2.Name = "pictureBox2"
        Me.pictureBox2.Size = New System.Drawing.Size(232, 192)
        Me.pictureBox2.TabIndex = 8
        Me.pictureBox2.TabStop = False
        '
        'pictureBox1
        '
        Me.pictureBox1.Location = New System.Drawing.Point(8, 4)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(216, 184)
        Me.pictureBox1.TabIndex = 7
        Me.pictureBox1.TabStop = False
        '
        'pictureBox4
        '
        Me.pictureBox4.Location = New System.Drawing.Point(400, 300)
        Me.pictureBox4.Name = "pictureBox4"
        Me.pictureBox4.Size = New System.Drawing.Size(232, 104)
        Me.pictureBox4.TabIndex = 9
        Me.pictureBox4.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 670)
        Me.Controls.Add(Me.groupBox6)
        Me.Controls.Add(Me.pictureBox3)
        Me.Controls.Add(Me.pictureBox2)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.pictureBox4)
        Me.Name = "Form1"
        Me.Text = "Channel_Ext"
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        CType(Me.pictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents comboBox_format As System.Windows.Forms.ComboBox
    Private WithEvents comboBox_channel As System.Windows.Forms.ComboBox
    Private WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents textBox_C As System.Windows.Forms.TextBox
    Private WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents button_start As System.Windows.Forms.Button
    Private WithEvents button_stop As System.Windows.Forms.Button
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents radioButton_callback As System.Windows.Forms.RadioButton
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents comboBox_port As System.Windows.Forms.ComboBox
    Private WithEvents pictureBox3 As System.Windows.Forms.PictureBox
    Private WithEvents pictureBox2 As System.Windows.Forms.PictureBox
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents pictureBox4 As System.Windows.Forms.PictureBox
End Class
