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
    Friend WithEvents LabelVolume As System.Windows.Forms.Label
    Friend WithEvents LabelSquerch As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox

End Class
