Partial Class VISAExample
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lanaddr As System.Windows.Forms.TextBox
    Friend WithEvents usbaddr As System.Windows.Forms.TextBox
    Friend WithEvents gpibaddr As System.Windows.Forms.TextBox
    Friend WithEvents SelectIOType As System.Windows.Forms.GroupBox
    Friend WithEvents LANType As System.Windows.Forms.RadioButton
    Friend WithEvents USBType As System.Windows.Forms.RadioButton
    Friend WithEvents GPIBType As System.Windows.Forms.RadioButton
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents RunProg As System.Windows.Forms.Button
    Friend WithEvents EndProg As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents InternalClock As System.Windows.Forms.RadioButton
    Friend WithEvents ExternalClock As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents WordSize As System.Windows.Forms.RadioButton
    Friend WithEvents ByteSize As System.Windows.Forms.RadioButton
    Friend WithEvents LWordSize As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PolInv As System.Windows.Forms.RadioButton
    Friend WithEvents PolNorm As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents HighLevel As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents HandRate As System.Windows.Forms.TextBox
    Friend WithEvents TraceCycles As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChanNum As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TraceData As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenCol As System.Windows.Forms.RadioButton
    Friend WithEvents Active As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lanaddr = New System.Windows.Forms.TextBox
        Me.usbaddr = New System.Windows.Forms.TextBox
        Me.gpibaddr = New System.Windows.Forms.TextBox
        Me.SelectIOType = New System.Windows.Forms.GroupBox
        Me.LANType = New System.Windows.Forms.RadioButton
        Me.USBType = New System.Windows.Forms.RadioButton
        Me.GPIBType = New System.Windows.Forms.RadioButton
        Me.label4 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.RunProg = New System.Windows.Forms.Button
        Me.EndProg = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ExternalClock = New System.Windows.Forms.RadioButton
        Me.InternalClock = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LWordSize = New System.Windows.Forms.RadioButton
        Me.WordSize = New System.Windows.Forms.RadioButton
        Me.ByteSize = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PolInv = New System.Windows.Forms.RadioButton
        Me.PolNorm = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.HighLevel = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.HandRate = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TraceCycles = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ChanNum = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TraceData = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.OpenCol = New System.Windows.Forms.RadioButton
        Me.Active = New System.Windows.Forms.RadioButton
        Me.SelectIOType.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(401, 16)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Select the I/O type and enter the appropriate data; then click on ""Execute"""
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lanaddr
        '
        Me.lanaddr.Location = New System.Drawing.Point(112, 96)
        Me.lanaddr.Name = "lanaddr"
        Me.lanaddr.Size = New System.Drawing.Size(128, 20)
        Me.lanaddr.TabIndex = 3
        Me.lanaddr.Text = "TCPIP0::<IP>"
        '
        'usbaddr
        '
        Me.usbaddr.Location = New System.Drawing.Point(112, 72)
        Me.usbaddr.Name = "usbaddr"
        Me.usbaddr.Size = New System.Drawing.Size(128, 20)
        Me.usbaddr.TabIndex = 2
        Me.usbaddr.Text = "USB0::2391::1287::<sn>"
        '
        'gpibaddr
        '
        Me.gpibaddr.Location = New System.Drawing.Point(112, 48)
        Me.gpibaddr.Name = "gpibaddr"
        Me.gpibaddr.Size = New System.Drawing.Size(128, 20)
        Me.gpibaddr.TabIndex = 0
        Me.gpibaddr.Text = "GPIB0::9"
        '
        'SelectIOType
        '
        Me.SelectIOType.Controls.Add(Me.LANType)
        Me.SelectIOType.Controls.Add(Me.USBType)
        Me.SelectIOType.Controls.Add(Me.GPIBType)
        Me.SelectIOType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectIOType.Location = New System.Drawing.Point(8, 32)
        Me.SelectIOType.Name = "SelectIOType"
        Me.SelectIOType.Size = New System.Drawing.Size(104, 88)
        Me.SelectIOType.TabIndex = 1
        Me.SelectIOType.TabStop = False
        Me.SelectIOType.Text = "Select I/O Type"
        '
        'LANType
        '
        Me.LANType.Location = New System.Drawing.Point(24, 64)
        Me.LANType.Name = "LANType"
        Me.LANType.Size = New System.Drawing.Size(57, 17)
        Me.LANType.TabIndex = 2
        Me.LANType.Text = "LAN"
        '
        'USBType
        '
        Me.USBType.Location = New System.Drawing.Point(24, 40)
        Me.USBType.Name = "USBType"
        Me.USBType.Size = New System.Drawing.Size(57, 17)
        Me.USBType.TabIndex = 1
        Me.USBType.Text = "USB"
        '
        'GPIBType
        '
        Me.GPIBType.Checked = True
        Me.GPIBType.Location = New System.Drawing.Point(24, 16)
        Me.GPIBType.Name = "GPIBType"
        Me.GPIBType.Size = New System.Drawing.Size(64, 17)
        Me.GPIBType.TabIndex = 0
        Me.GPIBType.TabStop = True
        Me.GPIBType.Text = "GPIB"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(248, 96)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(152, 17)
        Me.label4.TabIndex = 41
        Me.label4.Text = "<IP> = 34980A IP address"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(248, 72)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(160, 17)
        Me.label3.TabIndex = 40
        Me.label3.Text = "<sn> = 34980A serial number"
        Me.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(248, 48)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(136, 17)
        Me.label2.TabIndex = 39
        Me.label2.Text = "9 = default GPIB address"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RunProg
        '
        Me.RunProg.Location = New System.Drawing.Point(152, 416)
        Me.RunProg.Name = "RunProg"
        Me.RunProg.Size = New System.Drawing.Size(96, 24)
        Me.RunProg.TabIndex = 13
        Me.RunProg.Text = "Execute"
        '
        'EndProg
        '
        Me.EndProg.Location = New System.Drawing.Point(152, 448)
        Me.EndProg.Name = "EndProg"
        Me.EndProg.Size = New System.Drawing.Size(96, 24)
        Me.EndProg.TabIndex = 14
        Me.EndProg.Text = "Exit"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(120, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(165, 16)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "Select/Enter Trace Parameters"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ExternalClock)
        Me.GroupBox1.Controls.Add(Me.InternalClock)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(88, 64)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Clock Source"
        '
        'ExternalClock
        '
        Me.ExternalClock.Location = New System.Drawing.Point(8, 40)
        Me.ExternalClock.Name = "ExternalClock"
        Me.ExternalClock.Size = New System.Drawing.Size(70, 16)
        Me.ExternalClock.TabIndex = 1
        Me.ExternalClock.Text = "EXTernal"
        '
        'InternalClock
        '
        Me.InternalClock.Checked = True
        Me.InternalClock.Location = New System.Drawing.Point(8, 16)
        Me.InternalClock.Name = "InternalClock"
        Me.InternalClock.Size = New System.Drawing.Size(74, 16)
        Me.InternalClock.TabIndex = 0
        Me.InternalClock.TabStop = True
        Me.InternalClock.Text = "INTernal"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LWordSize)
        Me.GroupBox2.Controls.Add(Me.WordSize)
        Me.GroupBox2.Controls.Add(Me.ByteSize)
        Me.GroupBox2.Location = New System.Drawing.Point(286, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 88)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Byte/Word Size"
        '
        'LWordSize
        '
        Me.LWordSize.Location = New System.Drawing.Point(8, 64)
        Me.LWordSize.Name = "LWordSize"
        Me.LWordSize.Size = New System.Drawing.Size(104, 16)
        Me.LWordSize.TabIndex = 2
        Me.LWordSize.Text = "LWORD (32-bit)"
        '
        'WordSize
        '
        Me.WordSize.Location = New System.Drawing.Point(8, 40)
        Me.WordSize.Name = "WordSize"
        Me.WordSize.Size = New System.Drawing.Size(104, 16)
        Me.WordSize.TabIndex = 1
        Me.WordSize.Text = "WORD (16-bit)"
        '
        'ByteSize
        '
        Me.ByteSize.Checked = True
        Me.ByteSize.Location = New System.Drawing.Point(8, 16)
        Me.ByteSize.Name = "ByteSize"
        Me.ByteSize.Size = New System.Drawing.Size(88, 16)
        Me.ByteSize.TabIndex = 0
        Me.ByteSize.TabStop = True
        Me.ByteSize.Text = "BYTE (8-bit)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PolInv)
        Me.GroupBox3.Controls.Add(Me.PolNorm)
        Me.GroupBox3.Location = New System.Drawing.Point(98, 160)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(88, 64)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Logic Polarity"
        '
        'PolInv
        '
        Me.PolInv.Location = New System.Drawing.Point(8, 40)
        Me.PolInv.Name = "PolInv"
        Me.PolInv.Size = New System.Drawing.Size(72, 16)
        Me.PolInv.TabIndex = 1
        Me.PolInv.Text = "INVerted"
        '
        'PolNorm
        '
        Me.PolNorm.Checked = True
        Me.PolNorm.Location = New System.Drawing.Point(8, 16)
        Me.PolNorm.Name = "PolNorm"
        Me.PolNorm.Size = New System.Drawing.Size(72, 16)
        Me.PolNorm.TabIndex = 0
        Me.PolNorm.TabStop = True
        Me.PolNorm.Text = "NORMal"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 16)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "Enter the High (""1"") Level Value:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'HighLevel
        '
        Me.HighLevel.Location = New System.Drawing.Point(176, 256)
        Me.HighLevel.Name = "HighLevel"
        Me.HighLevel.Size = New System.Drawing.Size(40, 20)
        Me.HighLevel.TabIndex = 8
        Me.HighLevel.Text = "5"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(224, 256)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 51
        Me.Label7.Text = "V (1.66 to 5 Volts)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(224, 280)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 16)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "Hz (10 to 10e6)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HandRate
        '
        Me.HandRate.Location = New System.Drawing.Point(176, 280)
        Me.HandRate.Name = "HandRate"
        Me.HandRate.Size = New System.Drawing.Size(40, 20)
        Me.HandRate.TabIndex = 9
        Me.HandRate.Text = "1e3"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 280)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 16)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Enter the Handshake Rate:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(224, 304)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 16)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "(1 to 255, INF/0 = continuous)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TraceCycles
        '
        Me.TraceCycles.Location = New System.Drawing.Point(176, 304)
        Me.TraceCycles.Name = "TraceCycles"
        Me.TraceCycles.Size = New System.Drawing.Size(40, 20)
        Me.TraceCycles.TabIndex = 10
        Me.TraceCycles.Text = "INF"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 304)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 16)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "Number times to Output Trace:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(224, 328)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(152, 16)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "(eg 1101, 2201, 5102)"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChanNum
        '
        Me.ChanNum.Location = New System.Drawing.Point(176, 328)
        Me.ChanNum.Name = "ChanNum"
        Me.ChanNum.Size = New System.Drawing.Size(40, 20)
        Me.ChanNum.TabIndex = 11
        Me.ChanNum.Text = "1101"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 328)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(168, 16)
        Me.Label13.TabIndex = 58
        Me.Label13.Text = "Enter Slot/Channel Number:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(24, 360)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(352, 16)
        Me.Label14.TabIndex = 61
        Me.Label14.Text = "Enter the trace data as a comma separated list (e.g., 255,200,128,0):"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TraceData
        '
        Me.TraceData.Location = New System.Drawing.Point(28, 384)
        Me.TraceData.Name = "TraceData"
        Me.TraceData.Size = New System.Drawing.Size(344, 20)
        Me.TraceData.TabIndex = 12
        Me.TraceData.Text = "1,0,1,0,1,0,1,0"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.OpenCol)
        Me.GroupBox4.Controls.Add(Me.Active)
        Me.GroupBox4.Location = New System.Drawing.Point(186, 160)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(100, 64)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Drive Mode"
        '
        'OpenCol
        '
        Me.OpenCol.Location = New System.Drawing.Point(8, 40)
        Me.OpenCol.Name = "OpenCol"
        Me.OpenCol.Size = New System.Drawing.Size(88, 16)
        Me.OpenCol.TabIndex = 1
        Me.OpenCol.Text = "OCOLlector"
        '
        'Active
        '
        Me.Active.Checked = True
        Me.Active.Location = New System.Drawing.Point(8, 16)
        Me.Active.Name = "Active"
        Me.Active.Size = New System.Drawing.Size(64, 16)
        Me.Active.TabIndex = 0
        Me.Active.TabStop = True
        Me.Active.Text = "ACTive"
        '
        'VISAExample
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(416, 477)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TraceData)
        Me.Controls.Add(Me.ChanNum)
        Me.Controls.Add(Me.TraceCycles)
        Me.Controls.Add(Me.HandRate)
        Me.Controls.Add(Me.HighLevel)
        Me.Controls.Add(Me.lanaddr)
        Me.Controls.Add(Me.usbaddr)
        Me.Controls.Add(Me.gpibaddr)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.EndProg)
        Me.Controls.Add(Me.RunProg)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.SelectIOType)
        Me.Name = "VISAExample"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VISA Example"
        Me.SelectIOType.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
