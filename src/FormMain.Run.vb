' Opens the serial port to the transceiver and builds the frame header for it, then starts
' periodic tasks that poll the radio. Run creates two one-second threading timers. MyTimerTask
' moves itself onto the UI thread and, while the port is closed, reopens it, refreshes the port
' list and either calls Run or enables one polling timer chosen by IntTaskPass. MyTimerGetVolume
' writes a header-command-footer frame on each tick after the first, using the header bytes
' MyTimerTask builds. The file also holds a recursive click hookup and a one-shot add of a row to
' the receive list.
Imports System.Drawing.Text
Imports System.Math
Imports System.Threading
Imports System.IO.Ports
Imports System.Convert
Imports System.Runtime.InteropServices

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents TimerDelay As System.Windows.Forms.Timer
    Friend WithEvents TimerGetRxCallData As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents TimerSetRxCall As System.Windows.Forms.Timer
    Friend WithEvents TimerMemoryRxSignal As System.Windows.Forms.Timer
    Friend WithEvents TimerResetRxCall As System.Windows.Forms.Timer
    Friend WithEvents ButtonCq As System.Windows.Forms.Button
    Friend WithEvents TimerBlink As System.Windows.Forms.Timer
    Friend WithEvents TimerBalloonTip As System.Windows.Forms.Timer
    Friend WithEvents AboutAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonRxSignalOnOff As System.Windows.Forms.Button
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxDvChatOnOff As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAprsOnOff As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonFreqStep10k As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFreqStep20k As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownBaloonDisp As System.Windows.Forms.NumericUpDown
    Friend WithEvents TimerTaskClick As System.Windows.Forms.Timer
    Friend WithEvents RadioButtonOffsetZero As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOffset5M As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonInfoRef As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonEchoRef As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonUnlinkToRef As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLinkToRef As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonUseRef As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonDvNodeList As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ButtonJarlMultiForwardList As System.Windows.Forms.Button
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxRptRefMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StationWatcherSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "vars,const"
    ' Fields keep the threading timers of Run alive; locals could be collected.
    Private ThreadingTimerTask As Timer
    Private ThreadingTimerGetVolume As Timer
#End Region

    ''' <summary>
    ''' Walks the control tree depth first and attaches AllControl_Click to every descendant but not
    ''' to ctrl itself; calling it twice on the same tree attaches the handler twice.
    ''' </summary>
    Sub SetAll_Click(ByVal ctrl As Control)
        If ctrl.HasChildren Then
            For Each x As Control In ctrl.Controls
                SetAll_Click(x)
                AddHandler x.Click, New EventHandler(AddressOf AllControl_Click)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Selects by the Name of the clicked control; sender must be a Control, or DirectCast throws
    ''' InvalidCastException.
    ''' </summary>
    Public Sub AllControl_Click(sender As Object, e As EventArgs)
        Select Case DirectCast(sender, Control).Name
            Case "ButtonConnect"
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' BlDoneDvRxListAdd limits this to one row until something elsewhere sets the flag back to
    ''' False; the row ends with the local time of the add.
    ''' </summary>
    Public Sub DvRxListTask()
        If BlDoneDvRxListAdd = False Then
            DialogDvRxList.DataGridViewDvRxList.Rows.Add(StrDvCalled, StrDvCaller, StrDvCallerMemo, StrDvRxRpt1, Now)
            BlDoneDvRxListAdd = True
        End If
    End Sub

    ''' <summary>
    ''' Each call creates two new timers and overwrites both fields.
    ''' </summary>
    Sub Run()
        ' Threading timers with due time 0 fire at once and then every 1000 ms on thread-pool
        ' threads, not the UI thread; MyTimerTask passes itself on to the UI thread.
        ThreadingTimerTask = New Timer(New TimerCallback(AddressOf MyTimerTask), Nothing, 0, 1000)
        ThreadingTimerGetVolume = New Timer(New TimerCallback(AddressOf MyTimerGetVolume), Nothing, 0, 1000)
    End Sub

    Sub MyTimerTask(ByVal o As Object)
        ' BeginInvoke queues the call and returns at once, so the pool thread does not wait; the
        ' second entry runs on the UI thread and skips this branch.
        If InvokeRequired Then
            BeginInvoke(New TimerCallback(AddressOf MyTimerTask), o)
            Exit Sub
        End If

        ' Once the port is open, every tick passes through without doing anything.
        If SerialPort1.IsOpen = False Then
            Dim strPortNames As String()
            strPortNames = SerialPort.GetPortNames
            ' The port name comes from the selection made before the list is rebuilt, so
            ' SelectedItem must not be Nothing here.
            SerialPort1.PortName = ComboBoxCom.SelectedItem.ToString
            ' After the refill the first port is selected, not the one just opened: with COM3 and
            ' COM5 present and COM5 selected, COM5 opens but the box then shows COM3.
            ComboBoxCom.Items.Clear()
            Dim strBaudrate As String = ComboBoxBaudrate.SelectedItem
            ' The string is converted implicitly to the Integer baud rate, so "9600" becomes 9600.
            SerialPort1.BaudRate = strBaudrate

            ' Add the port names to the control.
            For Each port As String In strPortNames
                ComboBoxCom.Items.Add(port)
            Next port

            If ComboBoxCom.Items.Count > 0 Then ComboBoxCom.SelectedIndex = 0

            SerialPort1.Open()
            ButtonConnect.Text = "Disconnect"

            '*** Build Command for Civ  Transceiver  ***'
            BytCivAd = Convert.ToInt32(TextBoxCivadress.Text, 16)

            Dim civHeader As Integer() = {&HFE, &HFE, BytCivAd, &HE0}
            For i As Integer = 0 To 3
                ' CByte throws OverflowException for an address above 255, such as "1FF" (511).
                header(i) = CByte(civHeader(i))
            Next i

            ' Run is started only on the first open with IntTaskPass 0. Later, for IntTaskPass 1
            ' to 3 with BlTaskPassed set, one polling timer is enabled. Any higher value only
            ' clears the flag.
            If blFirstTimeOpenPort And IntTaskPass = 0 Then
                Run()
            ElseIf BlTaskPassed And IntTaskPass > 0 Then
                Select Case IntTaskPass
                    Case 1
                        TimerGetSquelch.Enabled = True
                        BlTaskPassed = False
                    Case 2
                        TimerGetMode.Enabled = True
                        BlTaskPassed = False
                    Case 3
                        TimerGetRfPower.Enabled = True
                        BlTaskPassed = False
                End Select
                BlTaskPassed = False
            End If
        End If
    End Sub

    Sub MyTimerGetVolume()
        ' The first tick only sets the flag. Nothing here clears it, so every later tick sends
        ' while IntTaskPass is 0 and the port is open.
        If Not blGetControlTask Then
            blGetControlTask = True
        Else
            ' Only an open port, whose header MyTimerTask or Connect has built, is written to.
            If blGetControlTask And IntTaskPass = 0 And SerialPort1.IsOpen Then
                Dim body As New List(Of Byte)
                Dim b As Byte() = {&H14, &H1}
                Try
                    ' The frame is header, then command bytes, then footer.
                    body.InsertRange(0, header)
                    body.AddRange(b)
                    body.AddRange(footer)
                    SerialPort1.Write(body.ToArray, 0, body.Count)
                    ' Records the frame length: four header bytes plus two command bytes plus the
                    ' footer, so a one-byte footer gives 7. A failed Write skips this and leaves
                    ' the old count.
                    IntArraySentCiv = body.Count
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
        End If
    End Sub

End Class
