Imports System.IO.Ports
Imports System.Threading

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SerialPort raises DataReceived and its other events on a secondary thread, not the UI
    ''' thread, so any handler for SerialPort1 must marshal to the form (for example with Invoke)
    ''' before it touches a control.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxCivadress As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxCom As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' The polling timers are Windows Forms timers, so their Tick handlers run on the UI thread one
    ''' at a time. A slow serial read inside a Tick stalls the whole window.
    ''' </summary>
    Friend WithEvents TimerGetMode As System.Windows.Forms.Timer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonModeDv As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonModeFm As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonTuning As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownFreq As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimerGetFreq As System.Windows.Forms.Timer
    Friend WithEvents TimerGetInterval As System.Windows.Forms.Timer
    Friend WithEvents TimerSetFreq As System.Windows.Forms.Timer
    Friend WithEvents ProgressBarSignal As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelSignal As System.Windows.Forms.Label
    Friend WithEvents TimerGetSignal As System.Windows.Forms.Timer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDownVolume As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimerGetVolume As System.Windows.Forms.Timer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDownSquelch As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonRfSLow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRfLow1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRfLow2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRfMid As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonRfHigh As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonPttOnOff As System.Windows.Forms.Button
    Friend WithEvents RadioButtonModeFmN As System.Windows.Forms.RadioButton
    Friend WithEvents TimerGetRfPower As System.Windows.Forms.Timer
    Friend WithEvents TimerGetSquelch As System.Windows.Forms.Timer
    Friend WithEvents RadioButtonSqAuto As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSqOpen As System.Windows.Forms.RadioButton
    Friend WithEvents TimerSpace As System.Windows.Forms.Timer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnlineManualMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonPowerOnOff As System.Windows.Forms.Button
    ''' <summary>
    ''' Disposed is raised at the end of disposal, after the form's child controls have been
    ''' disposed. EndTask therefore must not read or update any control on this form.
    ''' </summary>
    Private Sub FormMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Call EndTask()
    End Sub
    ''' <summary>
    ''' Stays Nothing except under Mono, and PvStartSerialPoll sets it only while it is still
    ''' Nothing, so at most one poll thread is created for the life of the form.
    ''' </summary>
    Private ThreadSerialPoll As Thread

    ''' <summary>
    ''' Mono's SerialPort never raises DataReceived. There, and only there, a background thread
    ''' calls SerialPort1_DataReceived whenever bytes wait on the open port.
    ''' </summary>
    Private Sub PvStartSerialPoll()
        ' On the .NET Framework the type Mono.Runtime does not exist, so Type.GetType returns
        ' Nothing and no thread is started; the second test makes a repeated call return instead
        ' of starting a second loop.
        If Type.GetType("Mono.Runtime") Is Nothing OrElse ThreadSerialPoll IsNot Nothing Then Return
        ThreadSerialPoll = New Thread(AddressOf PvSerialPoll)
        ' The loop in PvSerialPoll has no exit, so a foreground thread would keep the process
        ' alive after the form closes; as a background thread it is stopped when the process ends.
        ThreadSerialPoll.IsBackground = True
        ThreadSerialPoll.Start()
    End Sub

    ''' <summary>
    ''' Runs on the poll thread, not the UI thread, and passes Nothing as the event arguments, so
    ''' SerialPort1_DataReceived must not read its e parameter.
    ''' </summary>
    Private Sub PvSerialPoll()
        Do
            Try
                ' IsOpen is tested first because BytesToRead on a closed port throws; the port can
                ' still close between the test and the read, and the Catch below absorbs that
                ' case.
                If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then SerialPort1_DataReceived(SerialPort1, Nothing)
            Catch ex As Exception
                ' The port was closed under the read.
            End Try
            ' The 5 ms pause limits the loop to roughly 200 checks a second; without it the loop
            ' would spin one CPU core at full load while no bytes arrive.
            Thread.Sleep(5)
        Loop
    End Sub
    Friend WithEvents LabelVolume As System.Windows.Forms.Label
    ''' <summary>
    ''' Name kept as declared; it is the label control paired with the squelch setting in this
    ''' form's field list.
    ''' </summary>
    Friend WithEvents LabelSquerch As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox

    ' Option files, each appended to Application.StartupPath.
    Private Const StrSaveMainOptionsPath As String = "\mainoption.ini"
    ''' <summary>
    ''' Each name starts with a backslash because Application.StartupPath has no trailing separator;
    ''' a StartupPath of C:\App gives C:\App\freqmemory.ini.
    ''' </summary>
    Private Const StrSaveFreqMemoryOptionPath As String = "\freqmemory.ini"
    Private Const StrSaveDvTextOptionPath As String = "\dvtext.ini"

    Public Const ONLINE_MANUAL_URL As String = "http://manual.example/"

    ''' <summary>
    ''' Task codes share one Integer space, so each value must stay distinct for a caller to tell
    ''' the tasks apart.
    ''' </summary>
    Public Const TASK_POWER_ON As Integer = 901
    Public Const TASK_POWER_OFF As Integer = 902
    Public Const TASK_RX_ON As Integer = 904
    Public Const TASK_END As Integer = 999

    ''' <summary>
    ''' Settings are kept as strings, the same form as the text in the option files; they are
    ''' Public, so any class holding this form can read or change them.
    ''' </summary>
    Public StrOptionUseRig As String
    Public StrOptionComPort As String
    Public StrOptionBaudrate As String
    Public StrOptionCivAdress As String
    Public StrOptionFreqMemoOn As String
    Public StrOptionTxTotOn As String
    Public StrOptionTxTot As String
    Public StrOptionDvMyCall As String
    Public StrOptionDvMyCallTl As String
    Public StrOptionDvMyCallMemo As String
    Public StrOptionDvMyText As String
    Public StrOptionDvUrCall As String
    Public StrOptionDvUrCallName As String
    Public StrOptionDvAccessCall As String
    Public StrOptionDvAccessCallName As String
    Public StrOptionDvAccessCallFreq As String
    Public StrOptionDvGatewayCall As String
    Public StrOptionDvRepeaterOffset As String
    Public StrOptionDvRepeaterFilePath As String
    Public StrOptionFreqStep As String
    ''' <summary>
    ''' Four frequency memory slots, numbered 1 to 4.
    ''' </summary>
    Public StrOptionFreqMemo1 As String
    Public StrOptionFreqMemo2 As String
    Public StrOptionFreqMemo3 As String
    Public StrOptionFreqMemo4 As String
    ''' <summary>
    ''' Ten DV text slots, numbered 1 to 10.
    ''' </summary>
    Public StrOptionDvText1 As String
    Public StrOptionDvText2 As String
    Public StrOptionDvText3 As String
    Public StrOptionDvText4 As String
    Public StrOptionDvText5 As String
    Public StrOptionDvText6 As String
    Public StrOptionDvText7 As String
    Public StrOptionDvText8 As String
    Public StrOptionDvText9 As String
    Public StrOptionDvText10 As String

    ''' <summary>
    ''' How DialogDrSet hands the picked repeater back: 2 CQ, 3 UR through a gateway, 4 access
    ''' repeater, 5 R1.
    ''' </summary>
    Public IntSelectDrMode As Integer
    ''' <summary>
    ''' Public, so another class such as DialogDrSet can set it alongside IntSelectDrMode.
    ''' </summary>
    Public StrDvGatewayRepeaterCall As String
    ''' <summary>
    ''' Public flag; as a Boolean field it starts as False.
    ''' </summary>
    Public BlDvStationMonitorGo As Boolean

    Private IntSelectBuffer As Integer
    Private RxBufLenRig As Integer
    Private IntSearch253_2 As Integer
    Private IntSearch253_3 As Integer
    Private IntArraySentCiv As Integer
    Private FirstBoot As Boolean
    ''' <summary>
    ''' Held as a Byte, so the stored value is limited to 0 through 255.
    ''' </summary>
    Private BytCivAd As Byte
    Private TaskResult As String
    ''' <summary>
    ''' Stays Nothing until an array is assigned, so code that reads its length or elements before
    ''' that would throw.
    ''' </summary>
    Private BytAryPowerOn() As Byte
    Private IntRxSignalMemory As Integer
    Private StrMemoCh As String
    Private StrPrevFreqMemo As String
    Private IntPrevRandomDvText As Integer
    ''' <summary>
    ''' Both counters start at 0 as Integer fields.
    ''' </summary>
    Private cntPowerOn As Integer
    Private cntPowerOff As Integer

    Private BlBalloonTipClicked As Boolean
    Private BlBlinkStop As Boolean
    Private BlDisplayFmLogoPass As Boolean
    Private BlDoneDvRxListAdd As Boolean
    Private BlDvReceived As Boolean
    Private BlNowReceivingDv1stCs As Boolean
    Private BlNowReceivingDvCallCs As Boolean
    Private BlTimerResetRxCall_sub As Boolean
    Private BlTimerSetRxCall_sub As Boolean
    Private TimerGetRxCallData_sub As Boolean
    ''' <summary>
    ''' Six polling timers have a busy flag here (Mode, Interval, Freq, Volume, RfPower, Squelch);
    ''' TimerGetSignal, TimerSetFreq and TimerSpace have none. All start as False.
    ''' </summary>
    Private TimerGetModeBusy As Boolean
    Private TimerGetIntervalBusy As Boolean
    Private TimerGetFreqBusy As Boolean
    Private TimerGetVolumeBusy As Boolean
    Private TimerGetRfPowerBusy As Boolean
    Private TimerGetSquelchBusy As Boolean
    ''' <summary>
    ''' Starts as False, like every Boolean field in this block.
    ''' </summary>
    Private blFirstTimeOpenPort As Boolean
    Private blGetControlTask As Boolean

End Class
