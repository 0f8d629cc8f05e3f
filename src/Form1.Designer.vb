<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SoundVol1 = New System.Windows.Forms.TextBox
        Me.SoundVolume = New System.Windows.Forms.TrackBar
        Me.SoundMixer = New System.Windows.Forms.ComboBox
        Me.SoundCard = New System.Windows.Forms.ComboBox
        Me.Tuner = New System.Windows.Forms.GroupBox
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.LPT_POWER = New System.Windows.Forms.ComboBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.LPT_DATA = New System.Windows.Forms.ComboBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.LPT_CL = New System.Windows.Forms.ComboBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.LPT_CE = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Delay = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.LPT = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.RF = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.StepNet = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Adjust = New System.Windows.Forms.TextBox
        Me.XML = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.D7 = New System.Windows.Forms.RadioButton
        Me.D6 = New System.Windows.Forms.RadioButton
        Me.D5 = New System.Windows.Forms.RadioButton
        Me.D4 = New System.Windows.Forms.RadioButton
        Me.D3 = New System.Windows.Forms.RadioButton
        Me.D2 = New System.Windows.Forms.RadioButton
        Me.D1 = New System.Windows.Forms.RadioButton
        Me.D0 = New System.Windows.Forms.RadioButton
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.LPT_TDA_DATA = New System.Windows.Forms.ComboBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.LPT_TDA_CL = New System.Windows.Forms.ComboBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.Delay_Stout = New System.Windows.Forms.TextBox
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.Delay_Seek = New System.Windows.Forms.TextBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.LPT_STOUT = New System.Windows.Forms.ComboBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.LPT_SIG_Value = New System.Windows.Forms.ComboBox
        Me.LPT_SIG = New System.Windows.Forms.ComboBox
        Me.TuneUp = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.SoundVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tuner.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(21, 163)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 29)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Set RF"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(146, 164)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 28)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Tuner Off"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SoundVol1)
        Me.GroupBox1.Controls.Add(Me.SoundVolume)
        Me.GroupBox1.Controls.Add(Me.SoundMixer)
        Me.GroupBox1.Controls.Add(Me.SoundCard)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(218, 119)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sound"
        '
        'SoundVol1
        '
        Me.SoundVol1.Location = New System.Drawing.Point(176, 76)
        Me.SoundVol1.Name = "SoundVol1"
        Me.SoundVol1.Size = New System.Drawing.Size(36, 20)
        Me.SoundVol1.TabIndex = 8
        '
        'SoundVolume
        '
        Me.SoundVolume.Location = New System.Drawing.Point(4, 67)
        Me.SoundVolume.Maximum = 100
        Me.SoundVolume.Name = "SoundVolume"
        Me.SoundVolume.Size = New System.Drawing.Size(177, 45)
        Me.SoundVolume.TabIndex = 5
        '
        'SoundMixer
        '
        Me.SoundMixer.FormattingEnabled = True
        Me.SoundMixer.Location = New System.Drawing.Point(15, 40)
        Me.SoundMixer.Name = "SoundMixer"
        Me.SoundMixer.Size = New System.Drawing.Size(193, 21)
        Me.SoundMixer.TabIndex = 4
        '
        'SoundCard
        '
        Me.SoundCard.FormattingEnabled = True
        Me.SoundCard.Location = New System.Drawing.Point(15, 13)
        Me.SoundCard.Name = "SoundCard"
        Me.SoundCard.Size = New System.Drawing.Size(193, 21)
        Me.SoundCard.TabIndex = 3
        '
        'Tuner
        '
        Me.Tuner.Controls.Add(Me.GroupBox10)
        Me.Tuner.Controls.Add(Me.GroupBox9)
        Me.Tuner.Controls.Add(Me.GroupBox8)
        Me.Tuner.Controls.Add(Me.GroupBox7)
        Me.Tuner.Controls.Add(Me.GroupBox6)
        Me.Tuner.Controls.Add(Me.GroupBox5)
        Me.Tuner.Controls.Add(Me.GroupBox4)
        Me.Tuner.Controls.Add(Me.GroupBox3)
        Me.Tuner.Controls.Add(Me.GroupBox2)
        Me.Tuner.Location = New System.Drawing.Point(224, 1)
        Me.Tuner.Name = "Tuner"
        Me.Tuner.Size = New System.Drawing.Size(284, 156)
        Me.Tuner.TabIndex = 7
        Me.Tuner.TabStop = False
        Me.Tuner.Text = "Tuner"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.LPT_POWER)
        Me.GroupBox10.Location = New System.Drawing.Point(215, 113)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(60, 37)
        Me.GroupBox10.TabIndex = 9
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Power"
        '
        'LPT_POWER
        '
        Me.LPT_POWER.FormattingEnabled = True
        Me.LPT_POWER.Location = New System.Drawing.Point(9, 13)
        Me.LPT_POWER.Name = "LPT_POWER"
        Me.LPT_POWER.Size = New System.Drawing.Size(45, 21)
        Me.LPT_POWER.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.LPT_DATA)
        Me.GroupBox9.Location = New System.Drawing.Point(215, 77)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(60, 37)
        Me.GroupBox9.TabIndex = 8
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Data"
        '
        'LPT_DATA
        '
        Me.LPT_DATA.FormattingEnabled = True
        Me.LPT_DATA.Location = New System.Drawing.Point(9, 16)
        Me.LPT_DATA.Name = "LPT_DATA"
        Me.LPT_DATA.Size = New System.Drawing.Size(45, 21)
        Me.LPT_DATA.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.LPT_CL)
        Me.GroupBox8.Location = New System.Drawing.Point(215, 42)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(63, 39)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "CL"
        '
        'LPT_CL
        '
        Me.LPT_CL.FormattingEnabled = True
        Me.LPT_CL.Location = New System.Drawing.Point(7, 12)
        Me.LPT_CL.Name = "LPT_CL"
        Me.LPT_CL.Size = New System.Drawing.Size(44, 21)
        Me.LPT_CL.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.LPT_CE)
        Me.GroupBox7.Location = New System.Drawing.Point(215, 5)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(63, 39)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "CE"
        '
        'LPT_CE
        '
        Me.LPT_CE.FormattingEnabled = True
        Me.LPT_CE.Location = New System.Drawing.Point(7, 13)
        Me.LPT_CE.Name = "LPT_CE"
        Me.LPT_CE.Size = New System.Drawing.Size(44, 21)
        Me.LPT_CE.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Delay)
        Me.GroupBox6.Location = New System.Drawing.Point(90, 13)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(54, 47)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Delay"
        '
        'Delay
        '
        Me.Delay.Location = New System.Drawing.Point(6, 19)
        Me.Delay.Name = "Delay"
        Me.Delay.Size = New System.Drawing.Size(37, 20)
        Me.Delay.TabIndex = 0
        Me.Delay.Text = "5"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.LPT)
        Me.GroupBox5.Location = New System.Drawing.Point(136, 67)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(73, 46)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "LPT"
        '
        'LPT
        '
        Me.LPT.FormattingEnabled = True
        Me.LPT.Location = New System.Drawing.Point(8, 19)
        Me.LPT.Name = "LPT"
        Me.LPT.Size = New System.Drawing.Size(59, 21)
        Me.LPT.TabIndex = 9
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RF)
        Me.GroupBox4.Location = New System.Drawing.Point(151, 13)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(58, 48)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "RF"
        '
        'RF
        '
        Me.RF.Location = New System.Drawing.Point(8, 18)
        Me.RF.Name = "RF"
        Me.RF.Size = New System.Drawing.Size(44, 20)
        Me.RF.TabIndex = 0
        Me.RF.Text = "101,7"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.StepNet)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 67)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(120, 46)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Step net (kHz)"
        '
        'StepNet
        '
        Me.StepNet.FormattingEnabled = True
        Me.StepNet.Location = New System.Drawing.Point(6, 19)
        Me.StepNet.Name = "StepNet"
        Me.StepNet.Size = New System.Drawing.Size(104, 21)
        Me.StepNet.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Adjust)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(6, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(80, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Adjust (kHz)"
        '
        'Adjust
        '
        Me.Adjust.Location = New System.Drawing.Point(6, 19)
        Me.Adjust.Name = "Adjust"
        Me.Adjust.Size = New System.Drawing.Size(57, 20)
        Me.Adjust.TabIndex = 8
        Me.Adjust.Text = "10700"
        '
        'XML
        '
        Me.XML.Location = New System.Drawing.Point(448, 330)
        Me.XML.Name = "XML"
        Me.XML.Size = New System.Drawing.Size(110, 29)
        Me.XML.TabIndex = 8
        Me.XML.Text = "XML"
        Me.XML.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.D7)
        Me.GroupBox11.Controls.Add(Me.D6)
        Me.GroupBox11.Controls.Add(Me.D5)
        Me.GroupBox11.Controls.Add(Me.D4)
        Me.GroupBox11.Controls.Add(Me.D3)
        Me.GroupBox11.Controls.Add(Me.D2)
        Me.GroupBox11.Controls.Add(Me.D1)
        Me.GroupBox11.Controls.Add(Me.D0)
        Me.GroupBox11.Location = New System.Drawing.Point(15, 311)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(356, 46)
        Me.GroupBox11.TabIndex = 9
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "D0->D7"
        '
        'D7
        '
        Me.D7.AutoSize = True
        Me.D7.Location = New System.Drawing.Point(314, 19)
        Me.D7.Name = "D7"
        Me.D7.Size = New System.Drawing.Size(39, 17)
        Me.D7.TabIndex = 7
        Me.D7.TabStop = True
        Me.D7.Text = "D7"
        Me.D7.UseVisualStyleBackColor = True
        '
        'D6
        '
        Me.D6.AutoSize = True
        Me.D6.Location = New System.Drawing.Point(269, 19)
        Me.D6.Name = "D6"
        Me.D6.Size = New System.Drawing.Size(39, 17)
        Me.D6.TabIndex = 6
        Me.D6.TabStop = True
        Me.D6.Text = "D6"
        Me.D6.UseVisualStyleBackColor = True
        '
        'D5
        '
        Me.D5.AutoSize = True
        Me.D5.Location = New System.Drawing.Point(224, 19)
        Me.D5.Name = "D5"
        Me.D5.Size = New System.Drawing.Size(39, 17)
        Me.D5.TabIndex = 5
        Me.D5.TabStop = True
        Me.D5.Text = "D5"
        Me.D5.UseVisualStyleBackColor = True
        '
        'D4
        '
        Me.D4.AutoSize = True
        Me.D4.Location = New System.Drawing.Point(185, 19)
        Me.D4.Name = "D4"
        Me.D4.Size = New System.Drawing.Size(39, 17)
        Me.D4.TabIndex = 4
        Me.D4.TabStop = True
        Me.D4.Text = "D4"
        Me.D4.UseVisualStyleBackColor = True
        '
        'D3
        '
        Me.D3.AutoSize = True
        Me.D3.Location = New System.Drawing.Point(141, 19)
        Me.D3.Name = "D3"
        Me.D3.Size = New System.Drawing.Size(39, 17)
        Me.D3.TabIndex = 3
        Me.D3.TabStop = True
        Me.D3.Text = "D3"
        Me.D3.UseVisualStyleBackColor = True
        '
        'D2
        '
        Me.D2.AutoSize = True
        Me.D2.Location = New System.Drawing.Point(96, 19)
        Me.D2.Name = "D2"
        Me.D2.Size = New System.Drawing.Size(39, 17)
        Me.D2.TabIndex = 2
        Me.D2.TabStop = True
        Me.D2.Text = "D2"
        Me.D2.UseVisualStyleBackColor = True
        '
        'D1
        '
        Me.D1.AutoSize = True
        Me.D1.Location = New System.Drawing.Point(51, 19)
        Me.D1.Name = "D1"
        Me.D1.Size = New System.Drawing.Size(39, 17)
        Me.D1.TabIndex = 1
        Me.D1.TabStop = True
        Me.D1.Text = "D1"
        Me.D1.UseVisualStyleBackColor = True
        '
        'D0
        '
        Me.D0.AutoSize = True
        Me.D0.Location = New System.Drawing.Point(6, 19)
        Me.D0.Name = "D0"
        Me.D0.Size = New System.Drawing.Size(39, 17)
        Me.D0.TabIndex = 0
        Me.D0.TabStop = True
        Me.D0.Text = "D0"
        Me.D0.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.GroupBox14)
        Me.GroupBox12.Controls.Add(Me.GroupBox13)
        Me.GroupBox12.Location = New System.Drawing.Point(690, 10)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(71, 102)
        Me.GroupBox12.TabIndex = 10
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "TDA7330"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.LPT_TDA_DATA)
        Me.GroupBox14.Location = New System.Drawing.Point(2, 54)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(63, 39)
        Me.GroupBox14.TabIndex = 8
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "DATA"
        '
        'LPT_TDA_DATA
        '
        Me.LPT_TDA_DATA.FormattingEnabled = True
        Me.LPT_TDA_DATA.Location = New System.Drawing.Point(7, 13)
        Me.LPT_TDA_DATA.Name = "LPT_TDA_DATA"
        Me.LPT_TDA_DATA.Size = New System.Drawing.Size(44, 21)
        Me.LPT_TDA_DATA.TabIndex = 0
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.LPT_TDA_CL)
        Me.GroupBox13.Location = New System.Drawing.Point(3, 13)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(63, 39)
        Me.GroupBox13.TabIndex = 7
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "CLOCK"
        '
        'LPT_TDA_CL
        '
        Me.LPT_TDA_CL.FormattingEnabled = True
        Me.LPT_TDA_CL.Location = New System.Drawing.Point(7, 13)
        Me.LPT_TDA_CL.Name = "LPT_TDA_CL"
        Me.LPT_TDA_CL.Size = New System.Drawing.Size(44, 21)
        Me.LPT_TDA_CL.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.GroupBox19)
        Me.GroupBox15.Controls.Add(Me.GroupBox18)
        Me.GroupBox15.Controls.Add(Me.GroupBox17)
        Me.GroupBox15.Controls.Add(Me.GroupBox16)
        Me.GroupBox15.Location = New System.Drawing.Point(514, 1)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(117, 156)
        Me.GroupBox15.TabIndex = 11
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "AutoTune"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Delay_Stout)
        Me.GroupBox19.Location = New System.Drawing.Point(9, 118)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(98, 38)
        Me.GroupBox19.TabIndex = 10
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Delay STOUT"
        '
        'Delay_Stout
        '
        Me.Delay_Stout.Location = New System.Drawing.Point(6, 15)
        Me.Delay_Stout.Name = "Delay_Stout"
        Me.Delay_Stout.Size = New System.Drawing.Size(37, 20)
        Me.Delay_Stout.TabIndex = 0
        Me.Delay_Stout.Text = "150"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Delay_Seek)
        Me.GroupBox18.Location = New System.Drawing.Point(11, 83)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(98, 38)
        Me.GroupBox18.TabIndex = 9
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Delay SEEK"
        '
        'Delay_Seek
        '
        Me.Delay_Seek.Location = New System.Drawing.Point(6, 15)
        Me.Delay_Seek.Name = "Delay_Seek"
        Me.Delay_Seek.Size = New System.Drawing.Size(37, 20)
        Me.Delay_Seek.TabIndex = 0
        Me.Delay_Seek.Text = "50"
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.LPT_STOUT)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 47)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(105, 39)
        Me.GroupBox17.TabIndex = 8
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "STOUT"
        '
        'LPT_STOUT
        '
        Me.LPT_STOUT.FormattingEnabled = True
        Me.LPT_STOUT.Location = New System.Drawing.Point(7, 13)
        Me.LPT_STOUT.Name = "LPT_STOUT"
        Me.LPT_STOUT.Size = New System.Drawing.Size(44, 21)
        Me.LPT_STOUT.TabIndex = 0
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.LPT_SIG_Value)
        Me.GroupBox16.Controls.Add(Me.LPT_SIG)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(105, 39)
        Me.GroupBox16.TabIndex = 7
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "SIG"
        '
        'LPT_SIG_Value
        '
        Me.LPT_SIG_Value.FormattingEnabled = True
        Me.LPT_SIG_Value.Location = New System.Drawing.Point(55, 13)
        Me.LPT_SIG_Value.Name = "LPT_SIG_Value"
        Me.LPT_SIG_Value.Size = New System.Drawing.Size(44, 21)
        Me.LPT_SIG_Value.TabIndex = 1
        '
        'LPT_SIG
        '
        Me.LPT_SIG.FormattingEnabled = True
        Me.LPT_SIG.Location = New System.Drawing.Point(7, 13)
        Me.LPT_SIG.Name = "LPT_SIG"
        Me.LPT_SIG.Size = New System.Drawing.Size(44, 21)
        Me.LPT_SIG.TabIndex = 0
        '
        'TuneUp
        '
        Me.TuneUp.Location = New System.Drawing.Point(467, 165)
        Me.TuneUp.Name = "TuneUp"
        Me.TuneUp.Size = New System.Drawing.Size(99, 28)
        Me.TuneUp.TabIndex = 12
        Me.TuneUp.Text = "Tune Up"
        Me.TuneUp.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(637, 205)
        Me.Controls.Add(Me.TuneUp)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.XML)
        Me.Controls.Add(Me.Tuner)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "FMAvto Setting"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.SoundVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tuner.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SoundVol1 As System.Windows.Forms.TextBox
    Friend WithEvents SoundVolume As System.Windows.Forms.TrackBar
    Friend WithEvents SoundMixer As System.Windows.Forms.ComboBox
    Friend WithEvents SoundCard As System.Windows.Forms.ComboBox
    Friend WithEvents Tuner As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Adjust As System.Windows.Forms.TextBox
    Friend WithEvents StepNet As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RF As System.Windows.Forms.TextBox
    Friend WithEvents LPT As System.Windows.Forms.ComboBox
    Friend WithEvents XML As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Delay As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_CL As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_CE As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_DATA As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_POWER As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents D6 As System.Windows.Forms.RadioButton
    Friend WithEvents D5 As System.Windows.Forms.RadioButton
    Friend WithEvents D4 As System.Windows.Forms.RadioButton
    Friend WithEvents D3 As System.Windows.Forms.RadioButton
    Friend WithEvents D2 As System.Windows.Forms.RadioButton
    Friend WithEvents D1 As System.Windows.Forms.RadioButton
    Friend WithEvents D0 As System.Windows.Forms.RadioButton
    Friend WithEvents D7 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_TDA_CL As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_TDA_DATA As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_SIG_Value As System.Windows.Forms.ComboBox
    Friend WithEvents LPT_SIG As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents LPT_STOUT As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Delay_Seek As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents Delay_Stout As System.Windows.Forms.TextBox
    Friend WithEvents TuneUp As System.Windows.Forms.Button
#End Region
End Class
