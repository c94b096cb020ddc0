<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tb_outputper = New System.Windows.Forms.TextBox()
        Me.b_EnterCanBus = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.b_applychanges = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cb_samplefreq = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tb_movingavg = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tb_nodeID = New System.Windows.Forms.TextBox()
        Me.b_EEPROM = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.tb_zerocounts = New System.Windows.Forms.TextBox()
        Me.tb_fscounts = New System.Windows.Forms.TextBox()
        Me.tb_fspress = New System.Windows.Forms.TextBox()
        Me.tb_sernum = New System.Windows.Forms.TextBox()
        Me.tb_caldate = New System.Windows.Forms.TextBox()
        Me.tb_modnum = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.CheckBox_RTR = New System.Windows.Forms.CheckBox()
        Me.b_getdata = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tb_datareading = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnInit = New System.Windows.Forms.Button()
        Me.btnRelease = New System.Windows.Forms.Button()
        Me.tb_dataRead = New System.Windows.Forms.TextBox()
        Me.b_minus = New System.Windows.Forms.Button()
        Me.b_plus = New System.Windows.Forms.Button()
        Me.b_restorcalib = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.b_autospan = New System.Windows.Forms.Button()
        Me.b_autozero = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cbbChannel = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tb_outputper)
        Me.Panel1.Controls.Add(Me.b_EnterCanBus)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.b_applychanges)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cb_samplefreq)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.tb_movingavg)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.tb_nodeID)
        Me.Panel1.Location = New System.Drawing.Point(3, 105)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(318, 245)
        Me.Panel1.TabIndex = 55
        '
        'tb_outputper
        '
        Me.tb_outputper.Enabled = False
        Me.tb_outputper.Location = New System.Drawing.Point(110, 169)
        Me.tb_outputper.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_outputper.MaxLength = 3
        Me.tb_outputper.Name = "tb_outputper"
        Me.tb_outputper.Size = New System.Drawing.Size(65, 41)
        Me.tb_outputper.TabIndex = 11
        Me.tb_outputper.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'b_EnterCanBus
        '
        Me.b_EnterCanBus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_EnterCanBus.Location = New System.Drawing.Point(276, 17)
        Me.b_EnterCanBus.Margin = New System.Windows.Forms.Padding(0)
        Me.b_EnterCanBus.Name = "b_EnterCanBus"
        Me.b_EnterCanBus.Size = New System.Drawing.Size(25, 23)
        Me.b_EnterCanBus.TabIndex = 10
        Me.b_EnterCanBus.Text = "<"
        Me.b_EnterCanBus.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AllowDrop = True
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(28, 147)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(550, 36)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Output Period (x100ms) [0 for off, 1-100]"
        '
        'b_applychanges
        '
        Me.b_applychanges.Enabled = False
        Me.b_applychanges.Location = New System.Drawing.Point(69, 200)
        Me.b_applychanges.Name = "b_applychanges"
        Me.b_applychanges.Size = New System.Drawing.Size(151, 27)
        Me.b_applychanges.TabIndex = 9
        Me.b_applychanges.Text = "Apply Changes"
        Me.b_applychanges.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 91)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(510, 36)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Sample Frequency (Samples per sec)"
        '
        'cb_samplefreq
        '
        Me.cb_samplefreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_samplefreq.Enabled = False
        Me.cb_samplefreq.FormattingEnabled = True
        Me.cb_samplefreq.Items.AddRange(New Object() {"5", "10", "20", "40", "80", "160", "320", "640", "1000", "2000"})
        Me.cb_samplefreq.Location = New System.Drawing.Point(93, 112)
        Me.cb_samplefreq.Name = "cb_samplefreq"
        Me.cb_samplefreq.Size = New System.Drawing.Size(96, 44)
        Me.cb_samplefreq.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 51)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(330, 36)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Moving Average(1-100)"
        '
        'tb_movingavg
        '
        Me.tb_movingavg.Enabled = False
        Me.tb_movingavg.Location = New System.Drawing.Point(185, 48)
        Me.tb_movingavg.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_movingavg.MaxLength = 3
        Me.tb_movingavg.Name = "tb_movingavg"
        Me.tb_movingavg.Size = New System.Drawing.Size(60, 41)
        Me.tb_movingavg.TabIndex = 2
        Me.tb_movingavg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 20)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(356, 36)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Node ID or Serial Number"
        '
        'tb_nodeID
        '
        Me.tb_nodeID.Location = New System.Drawing.Point(185, 17)
        Me.tb_nodeID.Margin = New System.Windows.Forms.Padding(4)
        Me.tb_nodeID.MaxLength = 10
        Me.tb_nodeID.Name = "tb_nodeID"
        Me.tb_nodeID.Size = New System.Drawing.Size(96, 41)
        Me.tb_nodeID.TabIndex = 0
        Me.tb_nodeID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'b_EEPROM
        '
        Me.b_EEPROM.Enabled = False
        Me.b_EEPROM.Location = New System.Drawing.Point(404, 414)
        Me.b_EEPROM.Name = "b_EEPROM"
        Me.b_EEPROM.Size = New System.Drawing.Size(112, 48)
        Me.b_EEPROM.TabIndex = 12
        Me.b_EEPROM.Text = "Save Settings to EEPROM"
        Me.b_EEPROM.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.tb_zerocounts)
        Me.Panel3.Controls.Add(Me.tb_fscounts)
        Me.Panel3.Controls.Add(Me.tb_fspress)
        Me.Panel3.Controls.Add(Me.tb_sernum)
        Me.Panel3.Controls.Add(Me.tb_caldate)
        Me.Panel3.Controls.Add(Me.tb_modnum)
        Me.Panel3.Enabled = False
        Me.Panel3.Location = New System.Drawing.Point(326, 105)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(192, 243)
        Me.Panel3.TabIndex = 56
        '
        'tb_zerocounts
        '
        Me.tb_zerocounts.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_zerocounts.Location = New System.Drawing.Point(3, 214)
        Me.tb_zerocounts.Name = "tb_zerocounts"
        Me.tb_zerocounts.ReadOnly = True
        Me.tb_zerocounts.Size = New System.Drawing.Size(180, 44)
        Me.tb_zerocounts.TabIndex = 6
        Me.tb_zerocounts.Text = "Zero Counts"
        Me.tb_zerocounts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_fscounts
        '
        Me.tb_fscounts.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_fscounts.Location = New System.Drawing.Point(3, 170)
        Me.tb_fscounts.Name = "tb_fscounts"
        Me.tb_fscounts.ReadOnly = True
        Me.tb_fscounts.Size = New System.Drawing.Size(180, 44)
        Me.tb_fscounts.TabIndex = 5
        Me.tb_fscounts.Text = "FS Counts"
        Me.tb_fscounts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_fspress
        '
        Me.tb_fspress.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_fspress.Location = New System.Drawing.Point(5, 129)
        Me.tb_fspress.Name = "tb_fspress"
        Me.tb_fspress.ReadOnly = True
        Me.tb_fspress.Size = New System.Drawing.Size(180, 44)
        Me.tb_fspress.TabIndex = 4
        Me.tb_fspress.Text = "Full Scale Pressure"
        Me.tb_fspress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_sernum
        '
        Me.tb_sernum.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_sernum.Location = New System.Drawing.Point(3, 49)
        Me.tb_sernum.Name = "tb_sernum"
        Me.tb_sernum.ReadOnly = True
        Me.tb_sernum.Size = New System.Drawing.Size(180, 44)
        Me.tb_sernum.TabIndex = 3
        Me.tb_sernum.Text = "Serial Number"
        Me.tb_sernum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_caldate
        '
        Me.tb_caldate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_caldate.Location = New System.Drawing.Point(3, 88)
        Me.tb_caldate.Name = "tb_caldate"
        Me.tb_caldate.ReadOnly = True
        Me.tb_caldate.Size = New System.Drawing.Size(180, 44)
        Me.tb_caldate.TabIndex = 2
        Me.tb_caldate.Text = "Calibration Date"
        Me.tb_caldate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tb_modnum
        '
        Me.tb_modnum.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_modnum.Location = New System.Drawing.Point(3, 3)
        Me.tb_modnum.Name = "tb_modnum"
        Me.tb_modnum.ReadOnly = True
        Me.tb_modnum.Size = New System.Drawing.Size(180, 44)
        Me.tb_modnum.TabIndex = 1
        Me.tb_modnum.Text = "Model Number"
        Me.tb_modnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.RadioButton2)
        Me.Panel2.Controls.Add(Me.RadioButton1)
        Me.Panel2.Controls.Add(Me.CheckBox_RTR)
        Me.Panel2.Controls.Add(Me.b_getdata)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.tb_datareading)
        Me.Panel2.Enabled = False
        Me.Panel2.Location = New System.Drawing.Point(3, 414)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(395, 52)
        Me.Panel2.TabIndex = 57
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(300, 25)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(177, 40)
        Me.RadioButton2.TabIndex = 15
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Eng Units"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(300, 3)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(141, 40)
        Me.RadioButton1.TabIndex = 14
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Counts"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'CheckBox_RTR
        '
        Me.CheckBox_RTR.AutoSize = True
        Me.CheckBox_RTR.Location = New System.Drawing.Point(199, -5)
        Me.CheckBox_RTR.Name = "CheckBox_RTR"
        Me.CheckBox_RTR.Size = New System.Drawing.Size(109, 40)
        Me.CheckBox_RTR.TabIndex = 13
        Me.CheckBox_RTR.Text = "RTR"
        Me.CheckBox_RTR.UseVisualStyleBackColor = True
        Me.CheckBox_RTR.Visible = False
        '
        'b_getdata
        '
        Me.b_getdata.Location = New System.Drawing.Point(199, 20)
        Me.b_getdata.Name = "b_getdata"
        Me.b_getdata.Size = New System.Drawing.Size(80, 27)
        Me.b_getdata.TabIndex = 2
        Me.b_getdata.Text = "Get Data"
        Me.b_getdata.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(67, -1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 36)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Reading"
        '
        'tb_datareading
        '
        Me.tb_datareading.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_datareading.Location = New System.Drawing.Point(4, 20)
        Me.tb_datareading.Name = "tb_datareading"
        Me.tb_datareading.ReadOnly = True
        Me.tb_datareading.Size = New System.Drawing.Size(191, 51)
        Me.tb_datareading.TabIndex = 0
        Me.tb_datareading.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.btnInit)
        Me.GroupBox7.Controls.Add(Me.btnRelease)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(329, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(719, 50)
        Me.GroupBox7.TabIndex = 55
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = " CANBus Connection"
        Me.GroupBox7.Visible = False
        '
        'btnInit
        '
        Me.btnInit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInit.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnInit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnInit.Location = New System.Drawing.Point(559, 21)
        Me.btnInit.Name = "btnInit"
        Me.btnInit.Size = New System.Drawing.Size(65, 23)
        Me.btnInit.TabIndex = 34
        Me.btnInit.Text = "Initialize"
        '
        'btnRelease
        '
        Me.btnRelease.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRelease.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRelease.Enabled = False
        Me.btnRelease.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRelease.Location = New System.Drawing.Point(648, 21)
        Me.btnRelease.Name = "btnRelease"
        Me.btnRelease.Size = New System.Drawing.Size(65, 23)
        Me.btnRelease.TabIndex = 35
        Me.btnRelease.Text = "Release"
        '
        'tb_dataRead
        '
        Me.tb_dataRead.BackColor = System.Drawing.Color.LightGray
        Me.tb_dataRead.Location = New System.Drawing.Point(3, 78)
        Me.tb_dataRead.Name = "tb_dataRead"
        Me.tb_dataRead.ReadOnly = True
        Me.tb_dataRead.Size = New System.Drawing.Size(515, 41)
        Me.tb_dataRead.TabIndex = 59
        Me.tb_dataRead.TabStop = False
        Me.tb_dataRead.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'b_minus
        '
        Me.b_minus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_minus.Location = New System.Drawing.Point(298, 14)
        Me.b_minus.Name = "b_minus"
        Me.b_minus.Size = New System.Drawing.Size(33, 23)
        Me.b_minus.TabIndex = 61
        Me.b_minus.Text = "-"
        Me.b_minus.UseVisualStyleBackColor = True
        '
        'b_plus
        '
        Me.b_plus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_plus.Location = New System.Drawing.Point(259, 14)
        Me.b_plus.Name = "b_plus"
        Me.b_plus.Size = New System.Drawing.Size(33, 23)
        Me.b_plus.TabIndex = 60
        Me.b_plus.Text = "+"
        Me.b_plus.UseVisualStyleBackColor = True
        '
        'b_restorcalib
        '
        Me.b_restorcalib.Location = New System.Drawing.Point(353, 8)
        Me.b_restorcalib.Name = "b_restorcalib"
        Me.b_restorcalib.Size = New System.Drawing.Size(156, 34)
        Me.b_restorcalib.TabIndex = 62
        Me.b_restorcalib.Text = "Restore Adjustments"
        Me.b_restorcalib.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.b_autospan)
        Me.Panel4.Controls.Add(Me.b_autozero)
        Me.Panel4.Controls.Add(Me.b_minus)
        Me.Panel4.Controls.Add(Me.b_restorcalib)
        Me.Panel4.Controls.Add(Me.b_plus)
        Me.Panel4.Enabled = False
        Me.Panel4.Location = New System.Drawing.Point(4, 356)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(512, 52)
        Me.Panel4.TabIndex = 60
        '
        'b_autospan
        '
        Me.b_autospan.Location = New System.Drawing.Point(123, 14)
        Me.b_autospan.Name = "b_autospan"
        Me.b_autospan.Size = New System.Drawing.Size(95, 28)
        Me.b_autospan.TabIndex = 64
        Me.b_autospan.Text = "Auto Span"
        Me.b_autospan.UseVisualStyleBackColor = True
        '
        'b_autozero
        '
        Me.b_autozero.Location = New System.Drawing.Point(7, 14)
        Me.b_autozero.Name = "b_autozero"
        Me.b_autozero.Size = New System.Drawing.Size(95, 28)
        Me.b_autozero.TabIndex = 63
        Me.b_autozero.Text = "Auto Zero"
        Me.b_autozero.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LogoSmall
        Me.PictureBox1.Location = New System.Drawing.Point(2, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(303, 66)
        Me.PictureBox1.TabIndex = 58
        Me.PictureBox1.TabStop = False
        '
        'cbbChannel
        '
        Me.cbbChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbbChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbbChannel.FormattingEnabled = True
        Me.cbbChannel.Location = New System.Drawing.Point(323, 44)
        Me.cbbChannel.Name = "cbbChannel"
        Me.cbbChannel.Size = New System.Drawing.Size(190, 38)
        Me.cbbChannel.TabIndex = 63
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(17.0!, 36.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1074, 889)
        Me.Controls.Add(Me.cbbChannel)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.tb_dataRead)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.b_EEPROM)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Form1"
        Me.Text = "CANBus Utility"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tb_outputper As System.Windows.Forms.TextBox
    Friend WithEvents b_EnterCanBus As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents b_applychanges As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cb_samplefreq As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tb_movingavg As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tb_nodeID As System.Windows.Forms.TextBox
    Friend WithEvents b_EEPROM As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents tb_zerocounts As System.Windows.Forms.TextBox
    Friend WithEvents tb_fscounts As System.Windows.Forms.TextBox
    Friend WithEvents tb_fspress As System.Windows.Forms.TextBox
    Friend WithEvents tb_sernum As System.Windows.Forms.TextBox
    Friend WithEvents tb_caldate As System.Windows.Forms.TextBox
    Friend WithEvents tb_modnum As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox_RTR As System.Windows.Forms.CheckBox
    Friend WithEvents b_getdata As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tb_datareading As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents btnInit As System.Windows.Forms.Button
    Private WithEvents btnRelease As System.Windows.Forms.Button
    Friend WithEvents tb_dataRead As TextBox
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents b_minus As Button
    Friend WithEvents b_plus As Button
    Friend WithEvents b_restorcalib As Button
    Friend WithEvents Panel4 As Panel
    Friend WithEvents b_autospan As Button
    Friend WithEvents b_autozero As Button
    Friend WithEvents cbbChannel As ComboBox
End Class
