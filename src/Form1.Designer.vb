Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.richTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.richTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.serialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.comboBoxStopBits = New System.Windows.Forms.ComboBox()
        Me.comboBoxParity = New System.Windows.Forms.ComboBox()
        Me.comboBoxHandshaking = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.comboBoxDataBits = New System.Windows.Forms.ComboBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.labelBaud = New System.Windows.Forms.Label()
        Me.comboBoxBaud = New System.Windows.Forms.ComboBox()
        Me.labelPort = New System.Windows.Forms.Label()
        Me.listBoxPorts = New System.Windows.Forms.ListBox()
        Me.openPort = New System.Windows.Forms.Button()
        Me.buttonClear = New System.Windows.Forms.Button()
        Me.buttonExit = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.comboBoxBaudselect = New System.Windows.Forms.ComboBox()
        Me.MYTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NITextBox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'richTextBox1
        '
        Me.richTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.richTextBox1.ForeColor = System.Drawing.Color.Red
        Me.richTextBox1.Location = New System.Drawing.Point(24, 253)
        Me.richTextBox1.Name = "richTextBox1"
        Me.richTextBox1.Size = New System.Drawing.Size(566, 89)
        Me.richTextBox1.TabIndex = 1
        Me.richTextBox1.Text = ""
        '
        'richTextBox2
        '
        Me.richTextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.richTextBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.richTextBox2.Location = New System.Drawing.Point(24, 41)
        Me.richTextBox2.Name = "richTextBox2"
        Me.richTextBox2.Size = New System.Drawing.Size(566, 183)
        Me.richTextBox2.TabIndex = 2
        Me.richTextBox2.Text = ""
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(4, 234)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(43, 16)
        Me.label1.TabIndex = 3
        Me.label1.Text = "Send:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(4, 22)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(62, 16)
        Me.label2.TabIndex = 4
        Me.label2.Text = "Receive:"
        '
        'comboBoxStopBits
        '
        Me.comboBoxStopBits.FormattingEnabled = True
        Me.comboBoxStopBits.Location = New System.Drawing.Point(619, 331)
        Me.comboBoxStopBits.Name = "comboBoxStopBits"
        Me.comboBoxStopBits.Size = New System.Drawing.Size(72, 21)
        Me.comboBoxStopBits.TabIndex = 28
        '
        'comboBoxParity
        '
        Me.comboBoxParity.FormattingEnabled = True
        Me.comboBoxParity.Location = New System.Drawing.Point(618, 291)
        Me.comboBoxParity.Name = "comboBoxParity"
        Me.comboBoxParity.Size = New System.Drawing.Size(73, 21)
        Me.comboBoxParity.TabIndex = 27
        '
        'comboBoxHandshaking
        '
        Me.comboBoxHandshaking.FormattingEnabled = True
        Me.comboBoxHandshaking.Location = New System.Drawing.Point(619, 371)
        Me.comboBoxHandshaking.Name = "comboBoxHandshaking"
        Me.comboBoxHandshaking.Size = New System.Drawing.Size(72, 21)
        Me.comboBoxHandshaking.TabIndex = 26
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(616, 355)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(70, 13)
        Me.label5.TabIndex = 25
        Me.label5.Text = "Handshaking"
        '
        'comboBoxDataBits
        '
        Me.comboBoxDataBits.FormattingEnabled = True
        Me.comboBoxDataBits.Location = New System.Drawing.Point(618, 252)
        Me.comboBoxDataBits.Name = "comboBoxDataBits"
        Me.comboBoxDataBits.Size = New System.Drawing.Size(73, 21)
        Me.comboBoxDataBits.TabIndex = 24
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(616, 315)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(49, 13)
        Me.label4.TabIndex = 23
        Me.label4.Text = "Stop Bits"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(615, 276)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(33, 13)
        Me.label3.TabIndex = 22
        Me.label3.Text = "Parity"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(615, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Data Bits"
        '
        'labelBaud
        '
        Me.labelBaud.AutoSize = True
        Me.labelBaud.Location = New System.Drawing.Point(615, 196)
        Me.labelBaud.Name = "labelBaud"
        Me.labelBaud.Size = New System.Drawing.Size(50, 13)
        Me.labelBaud.TabIndex = 18
        Me.labelBaud.Text = "Baudrate"
        '
        'comboBoxBaud
        '
        Me.comboBoxBaud.FormattingEnabled = True
        Me.comboBoxBaud.Location = New System.Drawing.Point(618, 212)
        Me.comboBoxBaud.Name = "comboBoxBaud"
        Me.comboBoxBaud.Size = New System.Drawing.Size(73, 21)
        Me.comboBoxBaud.TabIndex = 17
        '
        'labelPort
        '
        Me.labelPort.AutoSize = True
        Me.labelPort.Location = New System.Drawing.Point(389, 5)
        Me.labelPort.Name = "labelPort"
        Me.labelPort.Size = New System.Drawing.Size(142, 13)
        Me.labelPort.TabIndex = 16
        Me.labelPort.Text = "Selected Port:  Not Selected"
        '
        'listBoxPorts
        '
        Me.listBoxPorts.FormattingEnabled = True
        Me.listBoxPorts.Location = New System.Drawing.Point(618, 111)
        Me.listBoxPorts.Name = "listBoxPorts"
        Me.listBoxPorts.Size = New System.Drawing.Size(73, 82)
        Me.listBoxPorts.TabIndex = 15
        '
        'openPort
        '
        Me.openPort.Location = New System.Drawing.Point(619, 12)
        Me.openPort.Name = "openPort"
        Me.openPort.Size = New System.Drawing.Size(75, 23)
        Me.openPort.TabIndex = 5
        Me.openPort.Text = "Open Port"
        Me.openPort.UseVisualStyleBackColor = True
        '
        'buttonClear
        '
        Me.buttonClear.BackColor = System.Drawing.SystemColors.ControlLight
        Me.buttonClear.Location = New System.Drawing.Point(619, 42)
        Me.buttonClear.Name = "buttonClear"
        Me.buttonClear.Size = New System.Drawing.Size(75, 23)
        Me.buttonClear.TabIndex = 19
        Me.buttonClear.Text = "Clear"
        Me.buttonClear.UseVisualStyleBackColor = False
        '
        'buttonExit
        '
        Me.buttonExit.Location = New System.Drawing.Point(619, 71)
        Me.buttonExit.Name = "buttonExit"
        Me.buttonExit.Size = New System.Drawing.Size(75, 23)
        Me.buttonExit.TabIndex = 20
        Me.buttonExit.Text = "Exit"
        Me.buttonExit.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 50
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 441)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(712, 22)
        Me.StatusStrip1.TabIndex = 29
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(18, 27)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "Config"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'comboBoxBaudselect
        '
        Me.comboBoxBaudselect.FormattingEnabled = True
        Me.comboBoxBaudselect.Location = New System.Drawing.Point(99, 29)
        Me.comboBoxBaudselect.Name = "comboBoxBaudselect"
        Me.comboBoxBaudselect.Size = New System.Drawing.Size(73, 21)
        Me.comboBoxBaudselect.TabIndex = 31
        '
        'MYTextBox
        '
        Me.MYTextBox.Location = New System.Drawing.Point(178, 30)
        Me.MYTextBox.Name = "MYTextBox"
        Me.MYTextBox.Size = New System.Drawing.Size(78, 20)
        Me.MYTextBox.TabIndex = 32
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(96, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Baudrate"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(175, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(23, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "MY"
        '
        'NITextBox
        '
        Me.NITextBox.Location = New System.Drawing.Point(262, 30)
        Me.NITextBox.Name = "NITextBox"
        Me.NITextBox.Size = New System.Drawing.Size(77, 20)
        Me.NITextBox.TabIndex = 37
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(259, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "NI"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.NITextBox)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.MYTextBox)
        Me.GroupBox1.Controls.Add(Me.comboBoxBaudselect)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 355)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(356, 66)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "XBEE SETTINGS"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 463)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.buttonClear)
        Me.Controls.Add(Me.buttonExit)
        Me.Controls.Add(Me.openPort)
        Me.Controls.Add(Me.comboBoxStopBits)
        Me.Controls.Add(Me.comboBoxParity)
        Me.Controls.Add(Me.comboBoxHandshaking)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.comboBoxDataBits)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.labelBaud)
        Me.Controls.Add(Me.comboBoxBaud)
        Me.Controls.Add(Me.labelPort)
        Me.Controls.Add(Me.listBoxPorts)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.richTextBox2)
        Me.Controls.Add(Me.richTextBox1)
        Me.Name = "Form1"
        Me.Text = "XBEE TERM"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents richTextBox1 As System.Windows.Forms.RichTextBox
    Private richTextBox2 As System.Windows.Forms.RichTextBox
    Private label1 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private WithEvents serialPort1 As System.IO.Ports.SerialPort
    Private WithEvents comboBoxStopBits As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxParity As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxHandshaking As System.Windows.Forms.ComboBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents comboBoxDataBits As System.Windows.Forms.ComboBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents labelBaud As System.Windows.Forms.Label
    Private WithEvents comboBoxBaud As System.Windows.Forms.ComboBox
    Private WithEvents labelPort As System.Windows.Forms.Label
    Private WithEvents listBoxPorts As System.Windows.Forms.ListBox
    Friend WithEvents openPort As System.Windows.Forms.Button
    Private WithEvents buttonClear As System.Windows.Forms.Button
    Private WithEvents buttonExit As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents comboBoxBaudselect As System.Windows.Forms.ComboBox
    Friend WithEvents MYTextBox As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NITextBox As System.Windows.Forms.TextBox
    Private WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
