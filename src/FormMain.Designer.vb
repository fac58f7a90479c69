Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ComboBoxSelectRig = New System.Windows.Forms.ComboBox
        Me.ButtonConnect = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxCivadress = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBoxBaudrate = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxCom = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RadioButtonFreqStep10k = New System.Windows.Forms.RadioButton
        Me.RadioButtonFreqStep20k = New System.Windows.Forms.RadioButton
        Me.ProgressBarSignal = New System.Windows.Forms.ProgressBar
        Me.ButtonRxSignalOnOff = New System.Windows.Forms.Button
        Me.LabelSignal = New System.Windows.Forms.Label
        Me.NumericUpDownFreq = New System.Windows.Forms.NumericUpDown
        Me.ButtonTuning = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.TimerGetMode = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButtonModeDr = New System.Windows.Forms.RadioButton
        Me.RadioButtonModeFmN = New System.Windows.Forms.RadioButton
        Me.RadioButtonModeDv = New System.Windows.Forms.RadioButton
        Me.RadioButtonModeFm = New System.Windows.Forms.RadioButton
        Me.TimerGetFreq = New System.Windows.Forms.Timer(Me.components)
        Me.TimerGetInterval = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSetFreq = New System.Windows.Forms.Timer(Me.components)
        Me.TimerGetSignal = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckBoxVolMute = New System.Windows.Forms.CheckBox
        Me.LabelVolume = New System.Windows.Forms.Label
        Me.NumericUpDownVolume = New System.Windows.Forms.NumericUpDown
        Me.TimerGetVolume = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.LabelSquerch = New System.Windows.Forms.Label
        Me.RadioButtonSqAuto = New System.Windows.Forms.RadioButton
        Me.RadioButtonSqOpen = New System.Windows.Forms.RadioButton
        Me.NumericUpDownSquelch = New System.Windows.Forms.NumericUpDown
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.RadioButtonRfSLow = New System.Windows.Forms.RadioButton
        Me.RadioButtonRfLow1 = New System.Windows.Forms.RadioButton
        Me.RadioButtonRfLow2 = New System.Windows.Forms.RadioButton
        Me.RadioButtonRfMid = New System.Windows.Forms.RadioButton
        Me.RadioButtonRfHigh = New System.Windows.Forms.RadioButton
        Me.ButtonPttOnOff = New System.Windows.Forms.Button
        Me.TimerGetRfPower = New System.Windows.Forms.Timer(Me.components)
        Me.TimerGetSquelch = New System.Windows.Forms.Timer(Me.components)
        Me.TimerSpace = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StationWatcherSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnlineManualMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.ButtonPowerOnOff = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TextBoxChMemo4 = New System.Windows.Forms.TextBox
        Me.TextBoxChMemo3 = New System.Windows.Forms.TextBox
        Me.TextBoxChMemo2 = New System.Windows.Forms.TextBox
        Me.TextBoxChMemo1 = New System.Windows.Forms.TextBox
        Me.RadioButtonChMemo4 = New System.Windows.Forms.RadioButton
        Me.RadioButtonChMemo3 = New System.Windows.Forms.RadioButton
        Me.RadioButtonChMemo2 = New System.Windows.Forms.RadioButton
        Me.RadioButtonChMemo1 = New System.Windows.Forms.RadioButton
        Me.CheckBoxChMemo = New System.Windows.Forms.CheckBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.ButtonTotRestart = New System.Windows.Forms.Button
        Me.CheckBoxTxTot = New System.Windows.Forms.CheckBox
        Me.LabelTxTot = New System.Windows.Forms.Label
        Me.NumericUpDownTxTot = New System.Windows.Forms.NumericUpDown
        Me.TimerTxTot = New System.Windows.Forms.Timer(Me.components)
        Me.TimerStepTask = New System.Windows.Forms.Timer(Me.components)
        Me.PanelPTTLock = New System.Windows.Forms.Panel
        Me.LabelPTTLock = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.TextBoxDvCallMemo = New System.Windows.Forms.TextBox
        Me.TextBoxDvMyCall = New System.Windows.Forms.TextBox
        Me.ComboBoxDvCallAtoF = New System.Windows.Forms.ComboBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.CheckBoxDvTxMessageRandom = New System.Windows.Forms.CheckBox
        Me.ButtonDvTxMessageDelete = New System.Windows.Forms.Button
        Me.ButtonDvTxMessageAdd = New System.Windows.Forms.Button
        Me.ComboBoxDvTxMessage = New System.Windows.Forms.ComboBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.RadioButtonOffsetZero = New System.Windows.Forms.RadioButton
        Me.RadioButtonOffset5M = New System.Windows.Forms.RadioButton
        Me.LabelDvRepeaterFreq = New System.Windows.Forms.Label
        Me.LabelDvAccessRepeaterName = New System.Windows.Forms.Label
        Me.TextBoxDvAccessR1 = New System.Windows.Forms.TextBox
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.TextBoxDvGatewayR2 = New System.Windows.Forms.TextBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.ButtonJarlMultiForwardList = New System.Windows.Forms.Button
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.ButtonDvNodeList = New System.Windows.Forms.Button
        Me.RadioButtonInfoRef = New System.Windows.Forms.RadioButton
        Me.RadioButtonEchoRef = New System.Windows.Forms.RadioButton
        Me.RadioButtonUnlinkToRef = New System.Windows.Forms.RadioButton
        Me.RadioButtonLinkToRef = New System.Windows.Forms.RadioButton
        Me.RadioButtonUseRef = New System.Windows.Forms.RadioButton
        Me.ButtonCq = New System.Windows.Forms.Button
        Me.LabelDvUrCallName = New System.Windows.Forms.Label
        Me.TextBoxDvUrCall = New System.Windows.Forms.TextBox
        Me.ButtonDoDvSetting = New System.Windows.Forms.Button
        Me.TimerGetDvMyCall = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TimerDelay = New System.Windows.Forms.Timer(Me.components)
        Me.TimerGetRxCallData = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TimerSetRxCall = New System.Windows.Forms.Timer(Me.components)
        Me.TimerMemoryRxSignal = New System.Windows.Forms.Timer(Me.components)
        Me.TimerResetRxCall = New System.Windows.Forms.Timer(Me.components)
        Me.TimerBlink = New System.Windows.Forms.Timer(Me.components)
        Me.TimerBalloonTip = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.CheckBoxDvChatOnOff = New System.Windows.Forms.CheckBox
        Me.CheckBoxAprsOnOff = New System.Windows.Forms.CheckBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.NumericUpDownBaloonDisp = New System.Windows.Forms.NumericUpDown
        Me.TimerTaskClick = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.CheckBoxRptRefMonitor = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumericUpDownFreq, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NumericUpDownVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDownSquelch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.NumericUpDownTxTot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPTTLock.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        CType(Me.NumericUpDownBaloonDisp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox18.SuspendLayout()
        Me.SuspendLayout()
        '
        'SerialPort1
        '
        Me.SerialPort1.BaudRate = 19600
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboBoxSelectRig)
        Me.GroupBox1.Controls.Add(Me.ButtonConnect)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBoxCivadress)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ComboBoxBaudrate)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ComboBoxCom)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(151, 30)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(520, 109)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Connect Settings"
        '
        'ComboBoxSelectRig
        '
        Me.ComboBoxSelectRig.FormattingEnabled = True
        Me.ComboBoxSelectRig.Items.AddRange(New Object() {Me.RIG_ID51P1P2, Me.RIG_ID51})
        Me.ComboBoxSelectRig.Location = New System.Drawing.Point(10, 27)
        Me.ComboBoxSelectRig.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComboBoxSelectRig.Name = "ComboBoxSelectRig"
        Me.ComboBoxSelectRig.Size = New System.Drawing.Size(140, 32)
        Me.ComboBoxSelectRig.TabIndex = 8
        Me.ComboBoxSelectRig.Text = Me.RIG_ID51
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Enabled = False
        Me.ButtonConnect.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonConnect.Location = New System.Drawing.Point(8, 65)
        Me.ButtonConnect.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(141, 38)
        Me.ButtonConnect.TabIndex = 7
        Me.ButtonConnect.Text = "Connect"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(378, 23)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 19)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "CI-V ADRESS"
        '
        'TextBoxCivadress
        '
        Me.TextBoxCivadress.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxCivadress.Location = New System.Drawing.Point(408, 49)
        Me.TextBoxCivadress.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxCivadress.Name = "TextBoxCivadress"
        Me.TextBoxCivadress.Size = New System.Drawing.Size(66, 31)
        Me.TextBoxCivadress.TabIndex = 5
        Me.TextBoxCivadress.Text = "86"
        Me.TextBoxCivadress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(275, 23)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 19)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Baud Rate"
        '
        'ComboBoxBaudrate
        '
        Me.ComboBoxBaudrate.DisplayMember = "19200"
        Me.ComboBoxBaudrate.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxBaudrate.FormattingEnabled = True
        Me.ComboBoxBaudrate.Items.AddRange(New Object() {"19200", "9600", "4800"})
        Me.ComboBoxBaudrate.Location = New System.Drawing.Point(284, 49)
        Me.ComboBoxBaudrate.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComboBoxBaudrate.Name = "ComboBoxBaudrate"
        Me.ComboBoxBaudrate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ComboBoxBaudrate.Size = New System.Drawing.Size(82, 32)
        Me.ComboBoxBaudrate.TabIndex = 3
        Me.ComboBoxBaudrate.Text = "19200"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(155, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 19)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "COM PORT"
        '
        'ComboBoxCom
        '
        Me.ComboBoxCom.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBoxCom.FormattingEnabled = True
        Me.ComboBoxCom.Location = New System.Drawing.Point(158, 49)
        Me.ComboBoxCom.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComboBoxCom.Name = "ComboBoxCom"
        Me.ComboBoxCom.Size = New System.Drawing.Size(98, 32)
        Me.ComboBoxCom.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.ProgressBarSignal)
        Me.GroupBox2.Controls.Add(Me.ButtonRxSignalOnOff)
        Me.GroupBox2.Controls.Add(Me.LabelSignal)
        Me.GroupBox2.Controls.Add(Me.NumericUpDownFreq)
        Me.GroupBox2.Controls.Add(Me.ButtonTuning)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(14, 147)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox2.Size = New System.Drawing.Size(300, 152)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Frequency"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(91, 131)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 19)
        Me.Panel2.TabIndex = 23
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 11)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "1    3        5        7        9"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonFreqStep10k)
        Me.Panel1.Controls.Add(Me.RadioButtonFreqStep20k)
        Me.Panel1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(20, 62)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(244, 31)
        Me.Panel1.TabIndex = 22
        '
        'RadioButtonFreqStep10k
        '
        Me.RadioButtonFreqStep10k.AutoSize = True
        Me.RadioButtonFreqStep10k.Location = New System.Drawing.Point(133, 4)
        Me.RadioButtonFreqStep10k.Name = "RadioButtonFreqStep10k"
        Me.RadioButtonFreqStep10k.Size = New System.Drawing.Size(84, 23)
        Me.RadioButtonFreqStep10k.TabIndex = 1
        Me.RadioButtonFreqStep10k.Text = "10KHz"
        Me.RadioButtonFreqStep10k.UseVisualStyleBackColor = True
        '
        'RadioButtonFreqStep20k
        '
        Me.RadioButtonFreqStep20k.AutoSize = True
        Me.RadioButtonFreqStep20k.Checked = True
        Me.RadioButtonFreqStep20k.Location = New System.Drawing.Point(24, 4)
        Me.RadioButtonFreqStep20k.Name = "RadioButtonFreqStep20k"
        Me.RadioButtonFreqStep20k.Size = New System.Drawing.Size(84, 23)
        Me.RadioButtonFreqStep20k.TabIndex = 0
        Me.RadioButtonFreqStep20k.TabStop = True
        Me.RadioButtonFreqStep20k.Text = "20KHz"
        Me.RadioButtonFreqStep20k.UseVisualStyleBackColor = True
        '
        'ProgressBarSignal
        '
        Me.ProgressBarSignal.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBarSignal.Location = New System.Drawing.Point(93, 100)
        Me.ProgressBarSignal.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ProgressBarSignal.Maximum = 255
        Me.ProgressBarSignal.Name = "ProgressBarSignal"
        Me.ProgressBarSignal.Size = New System.Drawing.Size(196, 30)
        Me.ProgressBarSignal.Step = 1
        Me.ProgressBarSignal.TabIndex = 13
        '
        'ButtonRxSignalOnOff
        '
        Me.ButtonRxSignalOnOff.Enabled = False
        Me.ButtonRxSignalOnOff.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonRxSignalOnOff.Location = New System.Drawing.Point(8, 45)
        Me.ButtonRxSignalOnOff.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonRxSignalOnOff.Name = "ButtonRxSignalOnOff"
        Me.ButtonRxSignalOnOff.Size = New System.Drawing.Size(12, 34)
        Me.ButtonRxSignalOnOff.TabIndex = 21
        Me.ButtonRxSignalOnOff.Text = "Rx Signal OFF"
        Me.ButtonRxSignalOnOff.UseVisualStyleBackColor = True
        Me.ButtonRxSignalOnOff.Visible = False
        '
        'LabelSignal
        '
        Me.LabelSignal.AutoSize = True
        Me.LabelSignal.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSignal.Location = New System.Drawing.Point(6, 105)
        Me.LabelSignal.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSignal.Name = "LabelSignal"
        Me.LabelSignal.Size = New System.Drawing.Size(62, 19)
        Me.LabelSignal.TabIndex = 14
        Me.LabelSignal.Text = "Signal"
        '
        'NumericUpDownFreq
        '
        Me.NumericUpDownFreq.DecimalPlaces = 3
        Me.NumericUpDownFreq.Enabled = False
        Me.NumericUpDownFreq.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownFreq.Increment = New Decimal(New Integer() {20, 0, 0, 196608})
        Me.NumericUpDownFreq.Location = New System.Drawing.Point(16, 26)
        Me.NumericUpDownFreq.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.NumericUpDownFreq.Maximum = New Decimal(New Integer() {479000, 0, 0, 196608})
        Me.NumericUpDownFreq.Minimum = New Decimal(New Integer() {108000, 0, 0, 196608})
        Me.NumericUpDownFreq.Name = "NumericUpDownFreq"
        Me.NumericUpDownFreq.Size = New System.Drawing.Size(136, 31)
        Me.NumericUpDownFreq.TabIndex = 11
        Me.NumericUpDownFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownFreq.Value = New Decimal(New Integer() {108000, 0, 0, 196608})
        '
        'ButtonTuning
        '
        Me.ButtonTuning.Enabled = False
        Me.ButtonTuning.Location = New System.Drawing.Point(190, 23)
        Me.ButtonTuning.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonTuning.Name = "ButtonTuning"
        Me.ButtonTuning.Size = New System.Drawing.Size(99, 34)
        Me.ButtonTuning.TabIndex = 10
        Me.ButtonTuning.Text = "Set"
        Me.ButtonTuning.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(148, 33)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 19)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "MHz"
        '
        'TimerGetMode
        '
        Me.TimerGetMode.Interval = 300
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButtonModeDr)
        Me.GroupBox3.Controls.Add(Me.RadioButtonModeFmN)
        Me.GroupBox3.Controls.Add(Me.RadioButtonModeDv)
        Me.GroupBox3.Controls.Add(Me.RadioButtonModeFm)
        Me.GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(15, 305)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(298, 60)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mode"
        '
        'RadioButtonModeDr
        '
        Me.RadioButtonModeDr.AutoSize = True
        Me.RadioButtonModeDr.Enabled = False
        Me.RadioButtonModeDr.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonModeDr.Location = New System.Drawing.Point(225, 25)
        Me.RadioButtonModeDr.Name = "RadioButtonModeDr"
        Me.RadioButtonModeDr.Size = New System.Drawing.Size(53, 23)
        Me.RadioButtonModeDr.TabIndex = 4
        Me.RadioButtonModeDr.TabStop = True
        Me.RadioButtonModeDr.Text = "DR"
        Me.RadioButtonModeDr.UseVisualStyleBackColor = True
        '
        'RadioButtonModeFmN
        '
        Me.RadioButtonModeFmN.AutoSize = True
        Me.RadioButtonModeFmN.Enabled = False
        Me.RadioButtonModeFmN.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonModeFmN.Location = New System.Drawing.Point(74, 25)
        Me.RadioButtonModeFmN.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonModeFmN.Name = "RadioButtonModeFmN"
        Me.RadioButtonModeFmN.Size = New System.Drawing.Size(77, 23)
        Me.RadioButtonModeFmN.TabIndex = 3
        Me.RadioButtonModeFmN.TabStop = True
        Me.RadioButtonModeFmN.Text = "FM-N"
        Me.RadioButtonModeFmN.UseVisualStyleBackColor = True
        '
        'RadioButtonModeDv
        '
        Me.RadioButtonModeDv.AutoSize = True
        Me.RadioButtonModeDv.Enabled = False
        Me.RadioButtonModeDv.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonModeDv.Location = New System.Drawing.Point(162, 25)
        Me.RadioButtonModeDv.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonModeDv.Name = "RadioButtonModeDv"
        Me.RadioButtonModeDv.Size = New System.Drawing.Size(53, 23)
        Me.RadioButtonModeDv.TabIndex = 1
        Me.RadioButtonModeDv.TabStop = True
        Me.RadioButtonModeDv.Text = "DV"
        Me.RadioButtonModeDv.UseVisualStyleBackColor = True
        '
        'RadioButtonModeFm
        '
        Me.RadioButtonModeFm.AutoSize = True
        Me.RadioButtonModeFm.Enabled = False
        Me.RadioButtonModeFm.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonModeFm.Location = New System.Drawing.Point(17, 25)
        Me.RadioButtonModeFm.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonModeFm.Name = "RadioButtonModeFm"
        Me.RadioButtonModeFm.Size = New System.Drawing.Size(53, 23)
        Me.RadioButtonModeFm.TabIndex = 0
        Me.RadioButtonModeFm.TabStop = True
        Me.RadioButtonModeFm.Text = "FM"
        Me.RadioButtonModeFm.UseVisualStyleBackColor = True
        '
        'TimerGetFreq
        '
        '
        'TimerGetInterval
        '
        Me.TimerGetInterval.Interval = 10
        '
        'TimerSetFreq
        '
        Me.TimerSetFreq.Interval = 1
        '
        'TimerGetSignal
        '
        Me.TimerGetSignal.Interval = 5
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBoxVolMute)
        Me.GroupBox4.Controls.Add(Me.LabelVolume)
        Me.GroupBox4.Controls.Add(Me.NumericUpDownVolume)
        Me.GroupBox4.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(350, 153)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox4.Size = New System.Drawing.Size(130, 120)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Volume"
        '
        'CheckBoxVolMute
        '
        Me.CheckBoxVolMute.AutoSize = True
        Me.CheckBoxVolMute.Enabled = False
        Me.CheckBoxVolMute.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxVolMute.Location = New System.Drawing.Point(32, 80)
        Me.CheckBoxVolMute.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CheckBoxVolMute.Name = "CheckBoxVolMute"
        Me.CheckBoxVolMute.Size = New System.Drawing.Size(73, 23)
        Me.CheckBoxVolMute.TabIndex = 3
        Me.CheckBoxVolMute.Text = "Mute"
        Me.CheckBoxVolMute.UseVisualStyleBackColor = True
        '
        'LabelVolume
        '
        Me.LabelVolume.AutoSize = True
        Me.LabelVolume.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelVolume.Location = New System.Drawing.Point(43, 45)
        Me.LabelVolume.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelVolume.Name = "LabelVolume"
        Me.LabelVolume.Size = New System.Drawing.Size(59, 24)
        Me.LabelVolume.TabIndex = 2
        Me.LabelVolume.Text = "Vol.0"
        '
        'NumericUpDownVolume
        '
        Me.NumericUpDownVolume.Enabled = False
        Me.NumericUpDownVolume.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownVolume.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NumericUpDownVolume.Increment = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDownVolume.Location = New System.Drawing.Point(24, 42)
        Me.NumericUpDownVolume.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.NumericUpDownVolume.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDownVolume.Name = "NumericUpDownVolume"
        Me.NumericUpDownVolume.Size = New System.Drawing.Size(18, 31)
        Me.NumericUpDownVolume.TabIndex = 0
        Me.NumericUpDownVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownVolume.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'TimerGetVolume
        '
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.LabelSquerch)
        Me.GroupBox5.Controls.Add(Me.RadioButtonSqAuto)
        Me.GroupBox5.Controls.Add(Me.RadioButtonSqOpen)
        Me.GroupBox5.Controls.Add(Me.NumericUpDownSquelch)
        Me.GroupBox5.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(507, 153)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox5.Size = New System.Drawing.Size(132, 117)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Squelch"
        '
        'LabelSquerch
        '
        Me.LabelSquerch.AutoSize = True
        Me.LabelSquerch.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSquerch.Location = New System.Drawing.Point(46, 34)
        Me.LabelSquerch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelSquerch.Name = "LabelSquerch"
        Me.LabelSquerch.Size = New System.Drawing.Size(67, 21)
        Me.LabelSquerch.TabIndex = 3
        Me.LabelSquerch.Text = "AUTO"
        '
        'RadioButtonSqAuto
        '
        Me.RadioButtonSqAuto.AutoSize = True
        Me.RadioButtonSqAuto.Enabled = False
        Me.RadioButtonSqAuto.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonSqAuto.Location = New System.Drawing.Point(32, 88)
        Me.RadioButtonSqAuto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonSqAuto.Name = "RadioButtonSqAuto"
        Me.RadioButtonSqAuto.Size = New System.Drawing.Size(70, 23)
        Me.RadioButtonSqAuto.TabIndex = 2
        Me.RadioButtonSqAuto.TabStop = True
        Me.RadioButtonSqAuto.Text = "Auto"
        Me.RadioButtonSqAuto.UseVisualStyleBackColor = True
        '
        'RadioButtonSqOpen
        '
        Me.RadioButtonSqOpen.AutoSize = True
        Me.RadioButtonSqOpen.Enabled = False
        Me.RadioButtonSqOpen.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonSqOpen.Location = New System.Drawing.Point(32, 64)
        Me.RadioButtonSqOpen.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonSqOpen.Name = "RadioButtonSqOpen"
        Me.RadioButtonSqOpen.Size = New System.Drawing.Size(73, 23)
        Me.RadioButtonSqOpen.TabIndex = 1
        Me.RadioButtonSqOpen.TabStop = True
        Me.RadioButtonSqOpen.Text = "Open"
        Me.RadioButtonSqOpen.UseVisualStyleBackColor = True
        '
        'NumericUpDownSquelch
        '
        Me.NumericUpDownSquelch.Enabled = False
        Me.NumericUpDownSquelch.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDownSquelch.Increment = New Decimal(New Integer() {23, 0, 0, 0})
        Me.NumericUpDownSquelch.Location = New System.Drawing.Point(27, 31)
        Me.NumericUpDownSquelch.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.NumericUpDownSquelch.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDownSquelch.Name = "NumericUpDownSquelch"
        Me.NumericUpDownSquelch.Size = New System.Drawing.Size(17, 31)
        Me.NumericUpDownSquelch.TabIndex = 0
        Me.NumericUpDownSquelch.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownSquelch.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButtonRfSLow)
        Me.GroupBox6.Controls.Add(Me.RadioButtonRfLow1)
        Me.GroupBox6.Controls.Add(Me.RadioButtonRfLow2)
        Me.GroupBox6.Controls.Add(Me.RadioButtonRfMid)
        Me.GroupBox6.Controls.Add(Me.RadioButtonRfHigh)
        Me.GroupBox6.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(14, 370)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox6.Size = New System.Drawing.Size(300, 108)
        Me.GroupBox6.TabIndex = 9
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "RF Power"
        '
        'RadioButtonRfSLow
        '
        Me.RadioButtonRfSLow.AutoSize = True
        Me.RadioButtonRfSLow.Enabled = False
        Me.RadioButtonRfSLow.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonRfSLow.Location = New System.Drawing.Point(55, 77)
        Me.RadioButtonRfSLow.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonRfSLow.Name = "RadioButtonRfSLow"
        Me.RadioButtonRfSLow.Size = New System.Drawing.Size(148, 23)
        Me.RadioButtonRfSLow.TabIndex = 4
        Me.RadioButtonRfSLow.TabStop = True
        Me.RadioButtonRfSLow.Text = "S-Low (0.1W)"
        Me.RadioButtonRfSLow.UseVisualStyleBackColor = True
        '
        'RadioButtonRfLow1
        '
        Me.RadioButtonRfLow1.AutoSize = True
        Me.RadioButtonRfLow1.Enabled = False
        Me.RadioButtonRfLow1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonRfLow1.Location = New System.Drawing.Point(136, 50)
        Me.RadioButtonRfLow1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonRfLow1.Name = "RadioButtonRfLow1"
        Me.RadioButtonRfLow1.Size = New System.Drawing.Size(136, 23)
        Me.RadioButtonRfLow1.TabIndex = 3
        Me.RadioButtonRfLow1.TabStop = True
        Me.RadioButtonRfLow1.Text = "Low1 (0.5W)"
        Me.RadioButtonRfLow1.UseVisualStyleBackColor = True
        '
        'RadioButtonRfLow2
        '
        Me.RadioButtonRfLow2.AutoSize = True
        Me.RadioButtonRfLow2.Enabled = False
        Me.RadioButtonRfLow2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonRfLow2.Location = New System.Drawing.Point(17, 50)
        Me.RadioButtonRfLow2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonRfLow2.Name = "RadioButtonRfLow2"
        Me.RadioButtonRfLow2.Size = New System.Drawing.Size(120, 23)
        Me.RadioButtonRfLow2.TabIndex = 2
        Me.RadioButtonRfLow2.TabStop = True
        Me.RadioButtonRfLow2.Text = "Low2 (1W)"
        Me.RadioButtonRfLow2.UseVisualStyleBackColor = True
        '
        'RadioButtonRfMid
        '
        Me.RadioButtonRfMid.AutoSize = True
        Me.RadioButtonRfMid.Enabled = False
        Me.RadioButtonRfMid.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonRfMid.Location = New System.Drawing.Point(136, 23)
        Me.RadioButtonRfMid.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonRfMid.Name = "RadioButtonRfMid"
        Me.RadioButtonRfMid.Size = New System.Drawing.Size(120, 23)
        Me.RadioButtonRfMid.TabIndex = 1
        Me.RadioButtonRfMid.TabStop = True
        Me.RadioButtonRfMid.Text = "Mid (2.5W)"
        Me.RadioButtonRfMid.UseVisualStyleBackColor = True
        '
        'RadioButtonRfHigh
        '
        Me.RadioButtonRfHigh.AutoSize = True
        Me.RadioButtonRfHigh.Enabled = False
        Me.RadioButtonRfHigh.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonRfHigh.Location = New System.Drawing.Point(17, 22)
        Me.RadioButtonRfHigh.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonRfHigh.Name = "RadioButtonRfHigh"
        Me.RadioButtonRfHigh.Size = New System.Drawing.Size(113, 23)
        Me.RadioButtonRfHigh.TabIndex = 0
        Me.RadioButtonRfHigh.TabStop = True
        Me.RadioButtonRfHigh.Text = "High (5W)"
        Me.RadioButtonRfHigh.UseVisualStyleBackColor = True
        '
        'ButtonPttOnOff
        '
        Me.ButtonPttOnOff.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ButtonPttOnOff.Enabled = False
        Me.ButtonPttOnOff.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonPttOnOff.Location = New System.Drawing.Point(337, 445)
        Me.ButtonPttOnOff.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonPttOnOff.Name = "ButtonPttOnOff"
        Me.ButtonPttOnOff.Size = New System.Drawing.Size(144, 70)
        Me.ButtonPttOnOff.TabIndex = 10
        Me.ButtonPttOnOff.Text = "PTT"
        Me.ButtonPttOnOff.UseVisualStyleBackColor = False
        '
        'TimerGetRfPower
        '
        '
        'TimerGetSquelch
        '
        Me.TimerGetSquelch.Interval = 300
        '
        'TimerSpace
        '
        Me.TimerSpace.Interval = 1
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EToolStripMenuItem, Me.ViewToolStripMenuItem, Me.HelpHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1071, 24)
        Me.MenuStrip1.TabIndex = 12
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EToolStripMenuItem
        '
        Me.EToolStripMenuItem.Name = "EToolStripMenuItem"
        Me.EToolStripMenuItem.Size = New System.Drawing.Size(54, 20)
        Me.EToolStripMenuItem.Text = "End(&X)"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StationWatcherSToolStripMenuItem})
        Me.ViewToolStripMenuItem.Enabled = False
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ViewToolStripMenuItem.Text = "View(&V)"
        '
        'StationWatcherSToolStripMenuItem
        '
        Me.StationWatcherSToolStripMenuItem.Enabled = False
        Me.StationWatcherSToolStripMenuItem.Name = "StationWatcherSToolStripMenuItem"
        Me.StationWatcherSToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.StationWatcherSToolStripMenuItem.Text = "DV Station Watcher(&S)"
        '
        'HelpHToolStripMenuItem
        '
        Me.HelpHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineManualMToolStripMenuItem, Me.AboutAToolStripMenuItem})
        Me.HelpHToolStripMenuItem.Name = "HelpHToolStripMenuItem"
        Me.HelpHToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.HelpHToolStripMenuItem.Text = "Help(&H)"
        '
        'OnlineManualMToolStripMenuItem
        '
        Me.OnlineManualMToolStripMenuItem.Name = "OnlineManualMToolStripMenuItem"
        Me.OnlineManualMToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.OnlineManualMToolStripMenuItem.Text = "Online Manual[Japanese](&M)"
        '
        'AboutAToolStripMenuItem
        '
        Me.AboutAToolStripMenuItem.Name = "AboutAToolStripMenuItem"
        Me.AboutAToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AboutAToolStripMenuItem.Text = "About(&A)"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ButtonPowerOnOff)
        Me.GroupBox7.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(17, 30)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox7.Size = New System.Drawing.Size(119, 109)
        Me.GroupBox7.TabIndex = 14
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Power"
        '
        'ButtonPowerOnOff
        '
        Me.ButtonPowerOnOff.Enabled = False
        Me.ButtonPowerOnOff.Location = New System.Drawing.Point(17, 33)
        Me.ButtonPowerOnOff.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonPowerOnOff.Name = "ButtonPowerOnOff"
        Me.ButtonPowerOnOff.Size = New System.Drawing.Size(88, 51)
        Me.ButtonPowerOnOff.TabIndex = 9
        Me.ButtonPowerOnOff.Text = "ON"
        Me.ButtonPowerOnOff.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TextBoxChMemo4)
        Me.GroupBox8.Controls.Add(Me.TextBoxChMemo3)
        Me.GroupBox8.Controls.Add(Me.TextBoxChMemo2)
        Me.GroupBox8.Controls.Add(Me.TextBoxChMemo1)
        Me.GroupBox8.Controls.Add(Me.RadioButtonChMemo4)
        Me.GroupBox8.Controls.Add(Me.RadioButtonChMemo3)
        Me.GroupBox8.Controls.Add(Me.RadioButtonChMemo2)
        Me.GroupBox8.Controls.Add(Me.RadioButtonChMemo1)
        Me.GroupBox8.Controls.Add(Me.CheckBoxChMemo)
        Me.GroupBox8.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(326, 274)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox8.Size = New System.Drawing.Size(332, 91)
        Me.GroupBox8.TabIndex = 15
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "     Freq.Memory"
        '
        'TextBoxChMemo4
        '
        Me.TextBoxChMemo4.Enabled = False
        Me.TextBoxChMemo4.Location = New System.Drawing.Point(202, 55)
        Me.TextBoxChMemo4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxChMemo4.Name = "TextBoxChMemo4"
        Me.TextBoxChMemo4.Size = New System.Drawing.Size(116, 31)
        Me.TextBoxChMemo4.TabIndex = 8
        '
        'TextBoxChMemo3
        '
        Me.TextBoxChMemo3.Enabled = False
        Me.TextBoxChMemo3.Location = New System.Drawing.Point(46, 55)
        Me.TextBoxChMemo3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxChMemo3.Name = "TextBoxChMemo3"
        Me.TextBoxChMemo3.Size = New System.Drawing.Size(116, 31)
        Me.TextBoxChMemo3.TabIndex = 7
        '
        'TextBoxChMemo2
        '
        Me.TextBoxChMemo2.Enabled = False
        Me.TextBoxChMemo2.Location = New System.Drawing.Point(202, 23)
        Me.TextBoxChMemo2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxChMemo2.Name = "TextBoxChMemo2"
        Me.TextBoxChMemo2.Size = New System.Drawing.Size(116, 31)
        Me.TextBoxChMemo2.TabIndex = 6
        '
        'TextBoxChMemo1
        '
        Me.TextBoxChMemo1.Enabled = False
        Me.TextBoxChMemo1.Location = New System.Drawing.Point(46, 23)
        Me.TextBoxChMemo1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxChMemo1.Name = "TextBoxChMemo1"
        Me.TextBoxChMemo1.Size = New System.Drawing.Size(116, 31)
        Me.TextBoxChMemo1.TabIndex = 5
        '
        'RadioButtonChMemo4
        '
        Me.RadioButtonChMemo4.AutoSize = True
        Me.RadioButtonChMemo4.Enabled = False
        Me.RadioButtonChMemo4.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonChMemo4.Location = New System.Drawing.Point(179, 61)
        Me.RadioButtonChMemo4.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonChMemo4.Name = "RadioButtonChMemo4"
        Me.RadioButtonChMemo4.Size = New System.Drawing.Size(14, 13)
        Me.RadioButtonChMemo4.TabIndex = 4
        Me.RadioButtonChMemo4.TabStop = True
        Me.RadioButtonChMemo4.UseVisualStyleBackColor = True
        '
        'RadioButtonChMemo3
        '
        Me.RadioButtonChMemo3.AutoSize = True
        Me.RadioButtonChMemo3.Enabled = False
        Me.RadioButtonChMemo3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonChMemo3.Location = New System.Drawing.Point(24, 61)
        Me.RadioButtonChMemo3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonChMemo3.Name = "RadioButtonChMemo3"
        Me.RadioButtonChMemo3.Size = New System.Drawing.Size(14, 13)
        Me.RadioButtonChMemo3.TabIndex = 3
        Me.RadioButtonChMemo3.TabStop = True
        Me.RadioButtonChMemo3.UseVisualStyleBackColor = True
        '
        'RadioButtonChMemo2
        '
        Me.RadioButtonChMemo2.AutoSize = True
        Me.RadioButtonChMemo2.Enabled = False
        Me.RadioButtonChMemo2.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonChMemo2.Location = New System.Drawing.Point(179, 30)
        Me.RadioButtonChMemo2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonChMemo2.Name = "RadioButtonChMemo2"
        Me.RadioButtonChMemo2.Size = New System.Drawing.Size(14, 13)
        Me.RadioButtonChMemo2.TabIndex = 2
        Me.RadioButtonChMemo2.TabStop = True
        Me.RadioButtonChMemo2.UseVisualStyleBackColor = True
        '
        'RadioButtonChMemo1
        '
        Me.RadioButtonChMemo1.AutoSize = True
        Me.RadioButtonChMemo1.Enabled = False
        Me.RadioButtonChMemo1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonChMemo1.Location = New System.Drawing.Point(24, 30)
        Me.RadioButtonChMemo1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.RadioButtonChMemo1.Name = "RadioButtonChMemo1"
        Me.RadioButtonChMemo1.Size = New System.Drawing.Size(14, 13)
        Me.RadioButtonChMemo1.TabIndex = 1
        Me.RadioButtonChMemo1.TabStop = True
        Me.RadioButtonChMemo1.UseVisualStyleBackColor = True
        '
        'CheckBoxChMemo
        '
        Me.CheckBoxChMemo.AutoSize = True
        Me.CheckBoxChMemo.Enabled = False
        Me.CheckBoxChMemo.Location = New System.Drawing.Point(18, 5)
        Me.CheckBoxChMemo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CheckBoxChMemo.Name = "CheckBoxChMemo"
        Me.CheckBoxChMemo.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxChMemo.TabIndex = 0
        Me.CheckBoxChMemo.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.ButtonTotRestart)
        Me.GroupBox9.Controls.Add(Me.CheckBoxTxTot)
        Me.GroupBox9.Controls.Add(Me.LabelTxTot)
        Me.GroupBox9.Controls.Add(Me.NumericUpDownTxTot)
        Me.GroupBox9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(326, 371)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox9.Size = New System.Drawing.Size(332, 62)
        Me.GroupBox9.TabIndex = 16
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "     Tx Timeout Timer (Max:10min)"
        '
        'ButtonTotRestart
        '
        Me.ButtonTotRestart.Enabled = False
        Me.ButtonTotRestart.Location = New System.Drawing.Point(189, 24)
        Me.ButtonTotRestart.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonTotRestart.Name = "ButtonTotRestart"
        Me.ButtonTotRestart.Size = New System.Drawing.Size(80, 28)
        Me.ButtonTotRestart.TabIndex = 4
        Me.ButtonTotRestart.Text = "Restart"
        Me.ButtonTotRestart.UseVisualStyleBackColor = True
        '
        'CheckBoxTxTot
        '
        Me.CheckBoxTxTot.AutoSize = True
        Me.CheckBoxTxTot.Enabled = False
        Me.CheckBoxTxTot.Location = New System.Drawing.Point(18, 1)
        Me.CheckBoxTxTot.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.CheckBoxTxTot.Name = "CheckBoxTxTot"
        Me.CheckBoxTxTot.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxTxTot.TabIndex = 2
        Me.CheckBoxTxTot.UseVisualStyleBackColor = True
        '
        'LabelTxTot
        '
        Me.LabelTxTot.AutoSize = True
        Me.LabelTxTot.Location = New System.Drawing.Point(133, 27)
        Me.LabelTxTot.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelTxTot.Name = "LabelTxTot"
        Me.LabelTxTot.Size = New System.Drawing.Size(34, 16)
        Me.LabelTxTot.TabIndex = 1
        Me.LabelTxTot.Text = "min"
        '
        'NumericUpDownTxTot
        '
        Me.NumericUpDownTxTot.Enabled = False
        Me.NumericUpDownTxTot.Location = New System.Drawing.Point(60, 26)
        Me.NumericUpDownTxTot.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.NumericUpDownTxTot.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownTxTot.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownTxTot.Name = "NumericUpDownTxTot"
        Me.NumericUpDownTxTot.Size = New System.Drawing.Size(70, 23)
        Me.NumericUpDownTxTot.TabIndex = 0
        Me.NumericUpDownTxTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownTxTot.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.NumericUpDownTxTot.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'TimerTxTot
        '
        Me.TimerTxTot.Interval = 10
        '
        'TimerStepTask
        '
        Me.TimerStepTask.Interval = 200
        '
        'PanelPTTLock
        '
        Me.PanelPTTLock.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PanelPTTLock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPTTLock.Controls.Add(Me.LabelPTTLock)
        Me.PanelPTTLock.Enabled = False
        Me.PanelPTTLock.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelPTTLock.Location = New System.Drawing.Point(515, 445)
        Me.PanelPTTLock.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.PanelPTTLock.Name = "PanelPTTLock"
        Me.PanelPTTLock.Size = New System.Drawing.Size(143, 70)
        Me.PanelPTTLock.TabIndex = 19
        '
        'LabelPTTLock
        '
        Me.LabelPTTLock.AutoSize = True
        Me.LabelPTTLock.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LabelPTTLock.Location = New System.Drawing.Point(11, 22)
        Me.LabelPTTLock.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LabelPTTLock.Name = "LabelPTTLock"
        Me.LabelPTTLock.Size = New System.Drawing.Size(120, 24)
        Me.LabelPTTLock.TabIndex = 0
        Me.LabelPTTLock.Text = "PTT LOCK"
        Me.LabelPTTLock.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TextBoxDvCallMemo)
        Me.GroupBox10.Controls.Add(Me.TextBoxDvMyCall)
        Me.GroupBox10.Controls.Add(Me.ComboBoxDvCallAtoF)
        Me.GroupBox10.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox10.Location = New System.Drawing.Point(693, 30)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox10.Size = New System.Drawing.Size(295, 71)
        Me.GroupBox10.TabIndex = 21
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "DV My CALL"
        '
        'TextBoxDvCallMemo
        '
        Me.TextBoxDvCallMemo.Enabled = False
        Me.TextBoxDvCallMemo.Location = New System.Drawing.Point(188, 33)
        Me.TextBoxDvCallMemo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxDvCallMemo.MaxLength = 4
        Me.TextBoxDvCallMemo.Name = "TextBoxDvCallMemo"
        Me.TextBoxDvCallMemo.Size = New System.Drawing.Size(99, 31)
        Me.TextBoxDvCallMemo.TabIndex = 2
        '
        'TextBoxDvMyCall
        '
        Me.TextBoxDvMyCall.Enabled = False
        Me.TextBoxDvMyCall.Location = New System.Drawing.Point(9, 33)
        Me.TextBoxDvMyCall.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxDvMyCall.Name = "TextBoxDvMyCall"
        Me.TextBoxDvMyCall.Size = New System.Drawing.Size(116, 31)
        Me.TextBoxDvMyCall.TabIndex = 0
        '
        'ComboBoxDvCallAtoF
        '
        Me.ComboBoxDvCallAtoF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDvCallAtoF.Enabled = False
        Me.ComboBoxDvCallAtoF.FormattingEnabled = True
        Me.ComboBoxDvCallAtoF.Items.AddRange(New Object() {"", " A", " B", " C", " D", " E", " F", " H", " J", " K", " L", " M", " N", " O", " P", " Q", " R", " T", " U", " V", " W", " X", " Y", " Z"})
        Me.ComboBoxDvCallAtoF.Location = New System.Drawing.Point(131, 32)
        Me.ComboBoxDvCallAtoF.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ComboBoxDvCallAtoF.MaxDropDownItems = 25
        Me.ComboBoxDvCallAtoF.Name = "ComboBoxDvCallAtoF"
        Me.ComboBoxDvCallAtoF.Size = New System.Drawing.Size(50, 32)
        Me.ComboBoxDvCallAtoF.TabIndex = 1
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.CheckBoxDvTxMessageRandom)
        Me.GroupBox11.Controls.Add(Me.ButtonDvTxMessageDelete)
        Me.GroupBox11.Controls.Add(Me.ButtonDvTxMessageAdd)
        Me.GroupBox11.Controls.Add(Me.ComboBoxDvTxMessage)
        Me.GroupBox11.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox11.Location = New System.Drawing.Point(693, 107)
        Me.GroupBox11.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox11.Size = New System.Drawing.Size(295, 111)
        Me.GroupBox11.TabIndex = 22
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "DV TX Message"
        '
        'CheckBoxDvTxMessageRandom
        '
        Me.CheckBoxDvTxMessageRandom.AutoSize = True
        Me.CheckBoxDvTxMessageRandom.Enabled = False
        Me.CheckBoxDvTxMessageRandom.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxDvTxMessageRandom.Location = New System.Drawing.Point(176, 7)
        Me.CheckBoxDvTxMessageRandom.Name = "CheckBoxDvTxMessageRandom"
        Me.CheckBoxDvTxMessageRandom.Size = New System.Drawing.Size(124, 17)
        Me.CheckBoxDvTxMessageRandom.TabIndex = 3
        Me.CheckBoxDvTxMessageRandom.Text = "Random Select"
        Me.CheckBoxDvTxMessageRandom.UseVisualStyleBackColor = True
        '
        'ButtonDvTxMessageDelete
        '
        Me.ButtonDvTxMessageDelete.Enabled = False
        Me.ButtonDvTxMessageDelete.Location = New System.Drawing.Point(195, 71)
        Me.ButtonDvTxMessageDelete.Name = "ButtonDvTxMessageDelete"
        Me.ButtonDvTxMessageDelete.Size = New System.Drawing.Size(90, 32)
        Me.ButtonDvTxMessageDelete.TabIndex = 7
        Me.ButtonDvTxMessageDelete.Text = "Delete"
        Me.ButtonDvTxMessageDelete.UseVisualStyleBackColor = True
        '
        'ButtonDvTxMessageAdd
        '
        Me.ButtonDvTxMessageAdd.Enabled = False
        Me.ButtonDvTxMessageAdd.Location = New System.Drawing.Point(97, 71)
        Me.ButtonDvTxMessageAdd.Name = "ButtonDvTxMessageAdd"
        Me.ButtonDvTxMessageAdd.Size = New System.Drawing.Size(84, 32)
        Me.ButtonDvTxMessageAdd.TabIndex = 6
        Me.ButtonDvTxMessageAdd.Text = "Add"
        Me.ButtonDvTxMessageAdd.UseVisualStyleBackColor = True
        '
        'ComboBoxDvTxMessage
        '
        Me.ComboBoxDvTxMessage.Enabled = False
        Me.ComboBoxDvTxMessage.FormattingEnabled = True
        Me.ComboBoxDvTxMessage.Location = New System.Drawing.Point(9, 31)
        Me.ComboBoxDvTxMessage.MaxDropDownItems = 10
        Me.ComboBoxDvTxMessage.MaxLength = 19
        Me.ComboBoxDvTxMessage.Name = "ComboBoxDvTxMessage"
        Me.ComboBoxDvTxMessage.Size = New System.Drawing.Size(278, 32)
        Me.ComboBoxDvTxMessage.TabIndex = 5
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.RadioButtonOffsetZero)
        Me.GroupBox12.Controls.Add(Me.RadioButtonOffset5M)
        Me.GroupBox12.Controls.Add(Me.LabelDvRepeaterFreq)
        Me.GroupBox12.Controls.Add(Me.LabelDvAccessRepeaterName)
        Me.GroupBox12.Controls.Add(Me.TextBoxDvAccessR1)
        Me.GroupBox12.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox12.Location = New System.Drawing.Point(693, 330)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox12.Size = New System.Drawing.Size(366, 95)
        Me.GroupBox12.TabIndex = 23
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "FROM (R1)"
        '
        'RadioButtonOffsetZero
        '
        Me.RadioButtonOffsetZero.AutoSize = True
        Me.RadioButtonOffsetZero.Enabled = False
        Me.RadioButtonOffsetZero.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonOffsetZero.Location = New System.Drawing.Point(266, 4)
        Me.RadioButtonOffsetZero.Name = "RadioButtonOffsetZero"
        Me.RadioButtonOffsetZero.Size = New System.Drawing.Size(89, 20)
        Me.RadioButtonOffsetZero.TabIndex = 18
        Me.RadioButtonOffsetZero.TabStop = True
        Me.RadioButtonOffsetZero.Text = "Offset 0"
        Me.RadioButtonOffsetZero.UseVisualStyleBackColor = True
        '
        'RadioButtonOffset5M
        '
        Me.RadioButtonOffset5M.AutoSize = True
        Me.RadioButtonOffset5M.Enabled = False
        Me.RadioButtonOffset5M.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonOffset5M.Location = New System.Drawing.Point(145, 4)
        Me.RadioButtonOffset5M.Name = "RadioButtonOffset5M"
        Me.RadioButtonOffset5M.Size = New System.Drawing.Size(121, 20)
        Me.RadioButtonOffset5M.TabIndex = 17
        Me.RadioButtonOffset5M.TabStop = True
        Me.RadioButtonOffset5M.Text = "Offset 5MHz"
        Me.RadioButtonOffset5M.UseVisualStyleBackColor = True
        '
        'LabelDvRepeaterFreq
        '
        Me.LabelDvRepeaterFreq.AutoSize = True
        Me.LabelDvRepeaterFreq.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDvRepeaterFreq.Location = New System.Drawing.Point(48, 62)
        Me.LabelDvRepeaterFreq.Name = "LabelDvRepeaterFreq"
        Me.LabelDvRepeaterFreq.Size = New System.Drawing.Size(80, 19)
        Me.LabelDvRepeaterFreq.TabIndex = 2
        Me.LabelDvRepeaterFreq.Text = "439.000"
        '
        'LabelDvAccessRepeaterName
        '
        Me.LabelDvAccessRepeaterName.AutoSize = True
        Me.LabelDvAccessRepeaterName.Location = New System.Drawing.Point(46, 28)
        Me.LabelDvAccessRepeaterName.Name = "LabelDvAccessRepeaterName"
        Me.LabelDvAccessRepeaterName.Size = New System.Drawing.Size(100, 24)
        Me.LabelDvAccessRepeaterName.TabIndex = 1
        Me.LabelDvAccessRepeaterName.Text = "R1 Name"
        '
        'TextBoxDvAccessR1
        '
        Me.TextBoxDvAccessR1.Enabled = False
        Me.TextBoxDvAccessR1.Location = New System.Drawing.Point(134, 55)
        Me.TextBoxDvAccessR1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxDvAccessR1.MaxLength = 8
        Me.TextBoxDvAccessR1.Name = "TextBoxDvAccessR1"
        Me.TextBoxDvAccessR1.Size = New System.Drawing.Size(123, 31)
        Me.TextBoxDvAccessR1.TabIndex = 19
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.TextBoxDvGatewayR2)
        Me.GroupBox13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox13.Location = New System.Drawing.Point(693, 431)
        Me.GroupBox13.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox13.Size = New System.Drawing.Size(212, 50)
        Me.GroupBox13.TabIndex = 24
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Gateway Repeater St.(R2)"
        '
        'TextBoxDvGatewayR2
        '
        Me.TextBoxDvGatewayR2.Enabled = False
        Me.TextBoxDvGatewayR2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBoxDvGatewayR2.Location = New System.Drawing.Point(42, 20)
        Me.TextBoxDvGatewayR2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxDvGatewayR2.MaxLength = 8
        Me.TextBoxDvGatewayR2.Name = "TextBoxDvGatewayR2"
        Me.TextBoxDvGatewayR2.Size = New System.Drawing.Size(123, 22)
        Me.TextBoxDvGatewayR2.TabIndex = 20
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.ButtonJarlMultiForwardList)
        Me.GroupBox14.Controls.Add(Me.GroupBox17)
        Me.GroupBox14.Controls.Add(Me.ButtonCq)
        Me.GroupBox14.Controls.Add(Me.LabelDvUrCallName)
        Me.GroupBox14.Controls.Add(Me.TextBoxDvUrCall)
        Me.GroupBox14.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox14.Location = New System.Drawing.Point(693, 225)
        Me.GroupBox14.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox14.Size = New System.Drawing.Size(366, 99)
        Me.GroupBox14.TabIndex = 25
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "TO (UR)"
        '
        'ButtonJarlMultiForwardList
        '
        Me.ButtonJarlMultiForwardList.Enabled = False
        Me.ButtonJarlMultiForwardList.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonJarlMultiForwardList.Location = New System.Drawing.Point(158, 0)
        Me.ButtonJarlMultiForwardList.Name = "ButtonJarlMultiForwardList"
        Me.ButtonJarlMultiForwardList.Size = New System.Drawing.Size(81, 31)
        Me.ButtonJarlMultiForwardList.TabIndex = 9
        Me.ButtonJarlMultiForwardList.Text = "Multi Fwd"
        Me.ButtonJarlMultiForwardList.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.ButtonDvNodeList)
        Me.GroupBox17.Controls.Add(Me.RadioButtonInfoRef)
        Me.GroupBox17.Controls.Add(Me.RadioButtonEchoRef)
        Me.GroupBox17.Controls.Add(Me.RadioButtonUnlinkToRef)
        Me.GroupBox17.Controls.Add(Me.RadioButtonLinkToRef)
        Me.GroupBox17.Controls.Add(Me.RadioButtonUseRef)
        Me.GroupBox17.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox17.Location = New System.Drawing.Point(246, 17)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(113, 76)
        Me.GroupBox17.TabIndex = 3
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Reflector Ctrl"
        '
        'ButtonDvNodeList
        '
        Me.ButtonDvNodeList.Enabled = False
        Me.ButtonDvNodeList.Location = New System.Drawing.Point(53, 49)
        Me.ButtonDvNodeList.Name = "ButtonDvNodeList"
        Me.ButtonDvNodeList.Size = New System.Drawing.Size(59, 23)
        Me.ButtonDvNodeList.TabIndex = 16
        Me.ButtonDvNodeList.Text = "List"
        Me.ButtonDvNodeList.UseVisualStyleBackColor = True
        '
        'RadioButtonInfoRef
        '
        Me.RadioButtonInfoRef.AutoSize = True
        Me.RadioButtonInfoRef.Enabled = False
        Me.RadioButtonInfoRef.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonInfoRef.Location = New System.Drawing.Point(6, 53)
        Me.RadioButtonInfoRef.Name = "RadioButtonInfoRef"
        Me.RadioButtonInfoRef.Size = New System.Drawing.Size(45, 15)
        Me.RadioButtonInfoRef.TabIndex = 15
        Me.RadioButtonInfoRef.TabStop = True
        Me.RadioButtonInfoRef.Text = "Info"
        Me.RadioButtonInfoRef.UseVisualStyleBackColor = True
        '
        'RadioButtonEchoRef
        '
        Me.RadioButtonEchoRef.AutoSize = True
        Me.RadioButtonEchoRef.Enabled = False
        Me.RadioButtonEchoRef.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonEchoRef.Location = New System.Drawing.Point(62, 32)
        Me.RadioButtonEchoRef.Name = "RadioButtonEchoRef"
        Me.RadioButtonEchoRef.Size = New System.Drawing.Size(51, 15)
        Me.RadioButtonEchoRef.TabIndex = 14
        Me.RadioButtonEchoRef.TabStop = True
        Me.RadioButtonEchoRef.Text = "Echo"
        Me.RadioButtonEchoRef.UseVisualStyleBackColor = True
        '
        'RadioButtonUnlinkToRef
        '
        Me.RadioButtonUnlinkToRef.AutoSize = True
        Me.RadioButtonUnlinkToRef.Enabled = False
        Me.RadioButtonUnlinkToRef.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonUnlinkToRef.Location = New System.Drawing.Point(6, 33)
        Me.RadioButtonUnlinkToRef.Name = "RadioButtonUnlinkToRef"
        Me.RadioButtonUnlinkToRef.Size = New System.Drawing.Size(57, 15)
        Me.RadioButtonUnlinkToRef.TabIndex = 13
        Me.RadioButtonUnlinkToRef.TabStop = True
        Me.RadioButtonUnlinkToRef.Text = "Unlink"
        Me.RadioButtonUnlinkToRef.UseVisualStyleBackColor = True
        '
        'RadioButtonLinkToRef
        '
        Me.RadioButtonLinkToRef.AutoSize = True
        Me.RadioButtonLinkToRef.Enabled = False
        Me.RadioButtonLinkToRef.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonLinkToRef.Location = New System.Drawing.Point(61, 13)
        Me.RadioButtonLinkToRef.Name = "RadioButtonLinkToRef"
        Me.RadioButtonLinkToRef.Size = New System.Drawing.Size(46, 15)
        Me.RadioButtonLinkToRef.TabIndex = 12
        Me.RadioButtonLinkToRef.TabStop = True
        Me.RadioButtonLinkToRef.Text = "Link"
        Me.RadioButtonLinkToRef.UseVisualStyleBackColor = True
        '
        'RadioButtonUseRef
        '
        Me.RadioButtonUseRef.AutoSize = True
        Me.RadioButtonUseRef.Enabled = False
        Me.RadioButtonUseRef.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButtonUseRef.Location = New System.Drawing.Point(6, 13)
        Me.RadioButtonUseRef.Name = "RadioButtonUseRef"
        Me.RadioButtonUseRef.Size = New System.Drawing.Size(44, 15)
        Me.RadioButtonUseRef.TabIndex = 11
        Me.RadioButtonUseRef.TabStop = True
        Me.RadioButtonUseRef.Text = "Use"
        Me.RadioButtonUseRef.UseVisualStyleBackColor = True
        '
        'ButtonCq
        '
        Me.ButtonCq.Enabled = False
        Me.ButtonCq.Location = New System.Drawing.Point(93, -1)
        Me.ButtonCq.Name = "ButtonCq"
        Me.ButtonCq.Size = New System.Drawing.Size(55, 32)
        Me.ButtonCq.TabIndex = 8
        Me.ButtonCq.Text = "CQ"
        Me.ButtonCq.UseVisualStyleBackColor = True
        '
        'LabelDvUrCallName
        '
        Me.LabelDvUrCallName.AutoSize = True
        Me.LabelDvUrCallName.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDvUrCallName.Location = New System.Drawing.Point(26, 31)
        Me.LabelDvUrCallName.Name = "LabelDvUrCallName"
        Me.LabelDvUrCallName.Size = New System.Drawing.Size(92, 21)
        Me.LabelDvUrCallName.TabIndex = 1
        Me.LabelDvUrCallName.Text = "Ur Name"
        '
        'TextBoxDvUrCall
        '
        Me.TextBoxDvUrCall.Enabled = False
        Me.TextBoxDvUrCall.Location = New System.Drawing.Point(116, 54)
        Me.TextBoxDvUrCall.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.TextBoxDvUrCall.MaxLength = 8
        Me.TextBoxDvUrCall.Name = "TextBoxDvUrCall"
        Me.TextBoxDvUrCall.Size = New System.Drawing.Size(123, 31)
        Me.TextBoxDvUrCall.TabIndex = 10
        '
        'ButtonDoDvSetting
        '
        Me.ButtonDoDvSetting.Enabled = False
        Me.ButtonDoDvSetting.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonDoDvSetting.Location = New System.Drawing.Point(693, 488)
        Me.ButtonDoDvSetting.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ButtonDoDvSetting.Name = "ButtonDoDvSetting"
        Me.ButtonDoDvSetting.Size = New System.Drawing.Size(212, 32)
        Me.ButtonDoDvSetting.TabIndex = 21
        Me.ButtonDoDvSetting.Text = "Do Setting"
        Me.ButtonDoDvSetting.UseVisualStyleBackColor = True
        '
        'TimerGetDvMyCall
        '
        Me.TimerGetDvMyCall.Interval = 1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Yu Gothic UI Semibold", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 528)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1071, 22)
        Me.StatusStrip1.TabIndex = 27
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'TimerDelay
        '
        Me.TimerDelay.Interval = 1
        '
        'TimerGetRxCallData
        '
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "TCID51"
        Me.NotifyIcon1.Visible = True
        '
        'TimerSetRxCall
        '
        '
        'TimerMemoryRxSignal
        '
        Me.TimerMemoryRxSignal.Interval = 1
        '
        'TimerResetRxCall
        '
        '
        'TimerBlink
        '
        '
        'TimerBalloonTip
        '
        Me.TimerBalloonTip.Interval = 1500
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.CheckBoxDvChatOnOff)
        Me.GroupBox15.Controls.Add(Me.CheckBoxAprsOnOff)
        Me.GroupBox15.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox15.Location = New System.Drawing.Point(912, 431)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(76, 89)
        Me.GroupBox15.TabIndex = 30
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "DV OPTION"
        '
        'CheckBoxDvChatOnOff
        '
        Me.CheckBoxDvChatOnOff.AutoSize = True
        Me.CheckBoxDvChatOnOff.Enabled = False
        Me.CheckBoxDvChatOnOff.Location = New System.Drawing.Point(10, 60)
        Me.CheckBoxDvChatOnOff.Name = "CheckBoxDvChatOnOff"
        Me.CheckBoxDvChatOnOff.Size = New System.Drawing.Size(55, 15)
        Me.CheckBoxDvChatOnOff.TabIndex = 23
        Me.CheckBoxDvChatOnOff.Text = "CHAT"
        Me.CheckBoxDvChatOnOff.UseVisualStyleBackColor = True
        '
        'CheckBoxAprsOnOff
        '
        Me.CheckBoxAprsOnOff.AutoSize = True
        Me.CheckBoxAprsOnOff.Enabled = False
        Me.CheckBoxAprsOnOff.Location = New System.Drawing.Point(10, 32)
        Me.CheckBoxAprsOnOff.Name = "CheckBoxAprsOnOff"
        Me.CheckBoxAprsOnOff.Size = New System.Drawing.Size(63, 15)
        Me.CheckBoxAprsOnOff.TabIndex = 22
        Me.CheckBoxAprsOnOff.Text = "A-PRS"
        Me.CheckBoxAprsOnOff.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label4)
        Me.GroupBox16.Controls.Add(Me.NumericUpDownBaloonDisp)
        Me.GroupBox16.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox16.Location = New System.Drawing.Point(992, 431)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(67, 89)
        Me.GroupBox16.TabIndex = 31
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Baloon Disp."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Sec"
        '
        'NumericUpDownBaloonDisp
        '
        Me.NumericUpDownBaloonDisp.Location = New System.Drawing.Point(13, 34)
        Me.NumericUpDownBaloonDisp.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDownBaloonDisp.Name = "NumericUpDownBaloonDisp"
        Me.NumericUpDownBaloonDisp.Size = New System.Drawing.Size(39, 20)
        Me.NumericUpDownBaloonDisp.TabIndex = 24
        Me.NumericUpDownBaloonDisp.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'TimerTaskClick
        '
        Me.TimerTaskClick.Interval = 800
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.CheckBoxRptRefMonitor)
        Me.GroupBox18.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox18.Location = New System.Drawing.Point(986, 132)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(76, 86)
        Me.GroupBox18.TabIndex = 33
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Rpt/Ref  Moni"
        Me.GroupBox18.Visible = False
        '
        'CheckBoxRptRefMonitor
        '
        Me.CheckBoxRptRefMonitor.AutoSize = True
        Me.CheckBoxRptRefMonitor.Location = New System.Drawing.Point(6, 40)
        Me.CheckBoxRptRefMonitor.Name = "CheckBoxRptRefMonitor"
        Me.CheckBoxRptRefMonitor.Size = New System.Drawing.Size(64, 15)
        Me.CheckBoxRptRefMonitor.TabIndex = 0
        Me.CheckBoxRptRefMonitor.Text = "On/Off"
        Me.CheckBoxRptRefMonitor.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1071, 550)
        Me.Controls.Add(Me.GroupBox18)
        Me.Controls.Add(Me.GroupBox16)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonDoDvSetting)
        Me.Controls.Add(Me.GroupBox14)
        Me.Controls.Add(Me.GroupBox13)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.PanelPTTLock)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.ButtonPttOnOff)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumericUpDownFreq, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.NumericUpDownVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumericUpDownSquelch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.NumericUpDownTxTot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPTTLock.ResumeLayout(False)
        Me.PanelPTTLock.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        CType(Me.NumericUpDownBaloonDisp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ButtonDvTxMessageAdd As System.Windows.Forms.Button
    Friend WithEvents ButtonDvTxMessageDelete As System.Windows.Forms.Button
    Friend WithEvents ComboBoxDvCallAtoF As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButtonChMemo1 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxChMemo1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDvCallMemo As System.Windows.Forms.TextBox
    Friend WithEvents TimerGetDvMyCall As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
