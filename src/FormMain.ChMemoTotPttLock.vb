' Drives a radio over SerialPort1 from the form. Memory-channel buttons tune to a stored
' frequency, double-clicking the PTT lock area keys the transmitter, and a transmit time-out timer
' counts down and then unkeys it. Every command is built the same way: header bytes, a command
' body and footer bytes, written in one call. Keying and unkeying share state: StrOptionTxTot
' holds the minute count the countdown restores, LabelTxTot's text ("min" or "sec") tells the
' timer which phase it is in, and LabelPTTLock reads "ON AIR" while transmitting. TimerStepTask
' steps a start-up load through the reader timers, driven by IntTaskPass and BlTaskPassed.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with "1" at load step 5; that value switches the form into DR mode once loading
    ''' completes.
    ''' </summary>
    Public StrOptionSelectDr As String

    '緊急引数（全て内部で使用）
    Private StrVolMute As String
    Private StrTxTot As String
    ''' <summary>
    ''' Picks the signal-bar level shown while transmitting; only the values 1 to 5 change the bar.
    ''' </summary>
    Public IntRfPower As Integer

    'タスクパスは終了をフラグに制御(High)

    Friend WithEvents RadioButtonChMemo4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonChMemo3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonChMemo2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBoxChMemo4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxChMemo3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxChMemo2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTxTot As System.Windows.Forms.Label
    Friend WithEvents TimerTxTot As System.Windows.Forms.Timer
    Friend WithEvents TimerStepTask As System.Windows.Forms.Timer
    Friend WithEvents LabelPTTLock As System.Windows.Forms.Label
    Friend WithEvents LabelDvRepeaterFreq As System.Windows.Forms.Label
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar

    ''' <summary>
    ''' Tunes to the frequency typed in TextBoxChMemo2 when its button becomes checked; unchecking,
    ''' or an empty box, does nothing. Signal polling is stopped before the command is written.
    ''' </summary>
    Private Sub RadioButtonChMemo2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonChMemo2.CheckedChanged
        If RadioButtonChMemo2.Checked = True And Me.TextBoxChMemo2.Text <> "" Then
            PvStopGetSignal()
            Dim BytAryCmd() As Byte
            Dim sendList As New List(Of Byte)
            Dim IntFreq(2) As Integer
            Dim BtFreq(2) As Byte
            Dim i As Integer

            Try
                ' The text must be one digit, two digits, a separator at position 4, then two
                ' more digits. Text that does not convert goes to the Catch below.
                IntFreq(0) = CInt(Mid(TextBoxChMemo2.Text, 1, 1))
                IntFreq(1) = CInt(Mid(TextBoxChMemo2.Text, 2, 2))
                IntFreq(2) = CInt(Mid(TextBoxChMemo2.Text, 5, 2))

                For i = 0 To 2
                    ' Each number is reread as hex so its decimal digits become packed BCD: text
                    ' "145.20" gives 1, 45 and 20, which become &H01, &H45 and &H20.
                    BtFreq(i) = CByte(Convert.ToInt32(CStr(IntFreq(i)), 16))
                Next

                ' The body lists the lowest digit pair first, so "145.20" sends 05 00 00 20 45 01
                ' between the header and footer.
                BytAryCmd = New Byte() {&H5, &H0, &H0, BtFreq(2), BtFreq(1), BtFreq(0)}

                sendList.InsertRange(0, header)
                sendList.AddRange(BytAryCmd)
                sendList.AddRange(footer)
                SerialPort1.Write(sendList.ToArray, 0, sendList.Count)
                ' Reached only after the write succeeds; a failed conversion or write skips it and
                ' shows the message instead.
                NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo2.Text)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Cleared whether or not the command went out.
            BlTaskClick = False
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the ChMemo2 handler, reading TextBoxChMemo3.
    ''' </summary>
    Private Sub RadioButtonChMemo3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonChMemo3.CheckedChanged
        If RadioButtonChMemo3.Checked = True And Me.TextBoxChMemo3.Text <> "" Then
            PvStopGetSignal()
            Dim BytAryCmd() As Byte
            Dim sendList As New List(Of Byte)
            Dim IntFreq(2) As Integer
            Dim BtFreq(2) As Byte
            Dim i As Integer

            Try
                IntFreq(0) = CInt(Mid(TextBoxChMemo3.Text, 1, 1))
                IntFreq(1) = CInt(Mid(TextBoxChMemo3.Text, 2, 2))
                IntFreq(2) = CInt(Mid(TextBoxChMemo3.Text, 5, 2))

                For i = 0 To 2
                    BtFreq(i) = CByte(Convert.ToInt32(CStr(IntFreq(i)), 16))
                Next

                BytAryCmd = New Byte() {&H5, &H0, &H0, BtFreq(2), BtFreq(1), BtFreq(0)}

                sendList.InsertRange(0, header)
                sendList.AddRange(BytAryCmd)
                sendList.AddRange(footer)
                SerialPort1.Write(sendList.ToArray, 0, sendList.Count)
                NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo3.Text)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            BlTaskClick = False
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the ChMemo2 handler, reading TextBoxChMemo4.
    ''' </summary>
    Private Sub RadioButtonChMemo4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonChMemo4.CheckedChanged
        If RadioButtonChMemo4.Checked = True And Me.TextBoxChMemo4.Text <> "" Then
            PvStopGetSignal()
            Dim BytAryCmd() As Byte
            Dim sendList As New List(Of Byte)
            Dim IntFreq(2) As Integer
            Dim BtFreq(2) As Byte
            Dim i As Integer

            Try
                IntFreq(0) = CInt(Mid(TextBoxChMemo4.Text, 1, 1))
                IntFreq(1) = CInt(Mid(TextBoxChMemo4.Text, 2, 2))
                IntFreq(2) = CInt(Mid(TextBoxChMemo4.Text, 5, 2))

                For i = 0 To 2
                    BtFreq(i) = CByte(Convert.ToInt32(CStr(IntFreq(i)), 16))
                Next

                BytAryCmd = New Byte() {&H5, &H0, &H0, BtFreq(2), BtFreq(1), BtFreq(0)}

                sendList.InsertRange(0, header)
                sendList.AddRange(BytAryCmd)
                sendList.AddRange(footer)
                SerialPort1.Write(sendList.ToArray, 0, sendList.Count)
                NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo4.Text)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            BlTaskClick = False
        End If
    End Sub

    ''' <summary>
    ''' Checking saves the current volume and sends zero through SetVolume. Unchecking restores the
    ''' saved level only while ButtonPowerOnOff is enabled and the volume still reads 0, so a level
    ''' changed during mute is kept as it is.
    ''' </summary>
    Private Sub CheckBoxVolMute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxVolMute.CheckedChanged
        If CheckBoxVolMute.CheckState = CheckState.Checked Then
            PvStopGetSignal()
            StrVolMute = CStr(NumericUpDownVolume.Value)
            NumericUpDownVolume.Value = 0
            SetVolume()
        ElseIf ButtonPowerOnOff.Enabled = True And CheckBoxVolMute.CheckState = CheckState.Unchecked And NumericUpDownVolume.Value = 0 Then
            ' The saved text converts back to Decimal implicitly; this branch does not call
            ' SetVolume itself.
            NumericUpDownVolume.Value = StrVolMute
            StrVolMute = ""
        End If
    End Sub

    Private Sub CheckBoxTxTot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxTxTot.CheckedChanged
        If CheckBoxTxTot.CheckState = CheckState.Checked Then
            '値の控えだけ
            StrOptionTxTot = NumericUpDownTxTot.Value
        ElseIf CheckBoxTxTot.CheckState = CheckState.Unchecked And TimerTxTot.Enabled = True Then
        End If
    End Sub

    ''' <summary>
    ''' Runs the countdown in two phases, told apart by LabelTxTot: one tick per minute while it
    ''' reads "min", one tick per second while it reads "sec". For example, with 3 minutes the count
    ''' drops to 2 at once, to 1 after a minute, and switches to 60 sec after another minute. It
    ''' then reaches 0 after 60 more seconds and unkeys on the next tick, about 181 s in all, so N
    ''' minutes run about N×60+1 s.
    ''' </summary>
    Private Sub TimerTxTot_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerTxTot.Tick
        '対象バイナリ
        Dim BytAryCmd() As Byte

        '汎用
        Dim i As Integer

        ' An Interval of 10 marks a fresh start: the first tick comes almost at once, and the
        ' period then becomes one minute.
        If TimerTxTot.Interval = 10 Then TimerTxTot.Interval = 60000

        If NumericUpDownTxTot.Value > 1 And LabelTxTot.Text = "min" Then
            NumericUpDownTxTot.BackColor = Color.Blue
            NumericUpDownTxTot.Value = NumericUpDownTxTot.Value - 1

        ElseIf NumericUpDownTxTot.Value = 1 And LabelTxTot.Text = "min" Then
            NumericUpDownTxTot.BackColor = Color.YellowGreen
            ' The range is widened before Value is set to 60, because the minute range tops out at
            ' 10 and a value outside the range would throw.
            NumericUpDownTxTot.Maximum = 60
            NumericUpDownTxTot.Minimum = 0
            TimerTxTot.Interval = 1000
            NumericUpDownTxTot.Value = 60
            LabelTxTot.Text = "sec"

        ElseIf NumericUpDownTxTot.Value <= 60 And NumericUpDownTxTot.Value >= 1 And LabelTxTot.Text = "sec" Then
            NumericUpDownTxTot.BackColor = Color.Red
            NumericUpDownTxTot.Value = NumericUpDownTxTot.Value - 1

        ElseIf NumericUpDownTxTot.Value = 0 And LabelTxTot.Text = "sec" Then
            '発信電波停止
            Dim listDe As New List(Of Byte)
            ReDim BytAryCmd(2)
            BytAryCmd(0) = &H1C '発信電波状態
            BytAryCmd(1) = &H0
            BytAryCmd(2) = &H0 '0停止です

            Try
                listDe.InsertRange(0, header)
                listDe.AddRange(BytAryCmd)
                listDe.AddRange(footer)
                SerialPort1.Write(listDe.ToArray, 0, listDe.Count)

            Catch ex As Exception
                ' A closed port ends the program; any other error falls through to MsgBox.
                If Not SerialPort1.IsOpen Then
                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If
            End Try

            '発信電波停止時のシークエンス
            ButtonPttOnOff.Text = "PTT"
            ' Returns the PTT area to its locked look; re-enabling the panel lets a double-click
            ' key the transmitter again.
            LabelPTTLock.ForeColor = Color.Black
            LabelPTTLock.Text = "PTT LOCK"
            ' Half the spare width centres the label in the panel. The Double result of / is
            ' rounded into the Integer Left, so 59 spare pixels give 29.5, which is stored as 30.
            i = PanelPTTLock.Width - LabelPTTLock.Width
            LabelPTTLock.Left = i / 2
            LabelPTTLock.Visible = True
            LabelTxTot.Text = "min"
            PanelPTTLock.Enabled = True

            ' The interval goes back to 10 so the next keying gets an immediate first tick. The
            ' minute range is restored before the value so the saved count fits.
            TimerTxTot.Enabled = False
            TimerTxTot.Interval = 10
            NumericUpDownTxTot.Maximum = 10
            NumericUpDownTxTot.Minimum = 1
            ' Restores the minute count copied when the box was checked or when transmission was
            ' keyed; an empty StrOptionTxTot cannot convert to Decimal.
            NumericUpDownTxTot.Value = StrOptionTxTot
            NumericUpDownTxTot.BackColor = Color.White

            ' Signal polling, stopped when keying, resumes only if the Rx signal button shows it
            ' as on.
            If ButtonRxSignalOnOff.Text = "Rx Signal ON" Then TimerGetSignal.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' While on air, restarts the countdown from the saved minute count without stopping the timer.
    ''' The 10 ms interval makes the next tick switch back to the minute period and take the first
    ''' minute off, and the range is set before the value so the count fits.
    ''' </summary>
    Private Sub ButtonTotRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTotRestart.Click
        If LabelPTTLock.Text = "ON AIR" Then
            NumericUpDownTxTot.Maximum = 10
            NumericUpDownTxTot.Minimum = 1
            NumericUpDownTxTot.Value = StrOptionTxTot
            NumericUpDownTxTot.BackColor = Color.White
            TimerTxTot.Interval = 10
            LabelTxTot.Text = "min"
        End If
    End Sub

    Private Sub NumericUpDownTxTot_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownTxTot.ValueChanged
    End Sub

    ''' <summary>
    ''' Start-up load sequencer. When IntTaskPass is -1 and BlTaskPassed is False, a tick only arms
    ''' step 0 and shortens the period to 100 ms; a later tick with BlTaskPassed True starts the
    ''' reader for step IntTaskPass. Nothing here increments IntTaskPass or re-enables the timer, so
    ''' each enable runs at most one step.
    ''' </summary>
    Private Sub TimerStepTask_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerStepTask.Tick

        ' With BlTaskPassed False and any other IntTaskPass, a tick does nothing and the timer
        ' keeps running.
        If BlTaskPassed = False And IntTaskPass = -1 Then
            TimerStepTask.Interval = 100
            IntTaskPass = 0
            BlTaskPassed = True

        ElseIf BlTaskPassed = True Then
            Select Case IntTaskPass
                Case 0
                    ToolStripProgressBar1.Value = 0
                    ToolStripProgressBar1.Visible = True
                    ToolStripStatusLabel1.Text = ""
                    ToolStripStatusLabel1.Visible = True
                    ToolStripStatusLabel1.Text = "Loading Volume..."
                    TimerGetVolume.Enabled = True
                    BlTaskPassed = False
                Case 1
                    ' Progress runs 0, 20, 40, 60, 80, 100 across steps 0 to 5.
                    ToolStripProgressBar1.Value = 20
                    ToolStripStatusLabel1.Text = "Loading Squelch..."
                    TimerGetSquelch.Enabled = True
                    BlTaskPassed = False
                Case 2
                    ToolStripProgressBar1.Value = 40
                    ToolStripStatusLabel1.Text = "Loading Mode..."
                    TimerGetMode.Enabled = True
                    BlTaskPassed = False
                Case 3
                    ToolStripProgressBar1.Value = 60
                    ToolStripStatusLabel1.Text = "Loading RF Power..."
                    TimerGetRfPower.Enabled = True
                    BlTaskPassed = False
                Case 4
                    ToolStripProgressBar1.Value = 80
                    ToolStripStatusLabel1.Text = "Loading Frequency..."
                    TimerGetFreq.Enabled = True
                    BlTaskPassed = False
                Case 5
                    ToolStripProgressBar1.Value = 100
                    ToolStripStatusLabel1.Text = "Loading Completed."
                    If StrOptionSelectDr = "1" Then
                        RadioButtonModeDr.Checked = True
                    End If
                    ' The keying and power controls become usable only once the last load step has
                    ' run.
                    ButtonPttOnOff.Enabled = True
                    PanelPTTLock.Enabled = True
                    ButtonPowerOnOff.Enabled = True
                    PvSetRxCall1()

                    ButtonConnect.Text = "Disconnect"
                    ButtonConnect.Enabled = True
                    BlTaskPassed = False
                Case 6
                Case 7
                    TimerSetRxCall.Enabled = True
                    BlTaskPassed = False
                Case 8
                    TimerGetRxCallData.Enabled = True
                    BlTaskPassed = False
                Case 9

            End Select
            ' Every step ends here, including steps 6 and 9 that start nothing, so the timer stops
            ' after one step.
            BlTaskPassed = False
            TimerStepTask.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' Keys the transmitter. It stops signal polling, turns the signal bar into a power meter and
    ''' starts the time-out countdown if that is enabled. In DR mode it then adjusts the repeater
    ''' frequency label and sends 1C 00 01.
    ''' </summary>
    Private Sub PanelPTTLock_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelPTTLock.MouseDoubleClick

        Dim sendList As New List(Of Byte)
        Dim i As Integer
        Dim BytAryCmd() As Byte

        Dim temp As Char()
        Dim temstr As String
        Dim tempFreq() As String  'freq

        TimerGetSignal.Enabled = False

        ' IntRfPower 1 to 5 pick rising bar values from &H32 to &HFF; any other value leaves the
        ' bar unchanged.
        Select Case IntRfPower
            Case 1 + 4
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &HFF
            Case 1 + 3
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &HCC
            Case 1 + 2
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &H99
            Case 1 + 1
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &H65
            Case 1
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &H32
        End Select

        ReDim BytAryCmd(2)
        BytAryCmd(0) = &H1C '発信電波状態（ON）
        BytAryCmd(1) = &H0 '発信状態
        BytAryCmd(2) = &H1 '発信状態

        ' The minute count is copied here so the unkey branch and the restart button restore this
        ' setting.
        If CheckBoxTxTot.CheckState = CheckState.Checked Then
            StrOptionTxTot = NumericUpDownTxTot.Value
            TimerTxTot.Enabled = True
        End If

        Try
            ReDim temp(6)

            'OKですDUP
            If RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP-" And RadioButtonOffset5M.Checked = True Then
                temstr = LabelDvRepeaterFreq.Text
                temp(0) = temstr(0)
                temp(1) = temstr(1)
                temp(2) = "4"
                temp(3) = temstr(3)
                temp(4) = temstr(4)
                temp(5) = temstr(5)
                temp(6) = "0"
                tempFreq = New String() {temp(0), temp(1), temp(2), temp(3), temp(4), temp(5), temp(6)}
                LabelDvRepeaterFreq.Text = String.Concat(tempFreq)

            ElseIf RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP+" And RadioButtonOffset5M.Checked = True Then
                temstr = LabelDvRepeaterFreq.Text
                temp(0) = temstr(0)
                temp(1) = temstr(1)
                temp(2) = "9"
                temp(3) = temstr(3)
                temp(4) = temstr(4)
                temp(5) = temstr(5)
                temp(6) = "0"
                tempFreq = New String() {temp(0), temp(1), temp(2), temp(3), temp(4), temp(5), temp(6)}
                LabelDvRepeaterFreq.Text = String.Concat(tempFreq)

            End If

            sendList.InsertRange(0, header)
            sendList.AddRange(BytAryCmd)
            sendList.AddRange(footer)
            SerialPort1.Write(sendList.ToArray, 0, sendList.Count)
            ' Disabling the panel blocks further double-clicks on it while on air; TimerTxTot's
            ' unkey branch enables it again. The label is hidden while its text and colour change,
            ' then centred as in the unkey branch.
            PanelPTTLock.Enabled = False
            LabelPTTLock.Visible = False

            LabelPTTLock.ForeColor = Color.Red
            LabelPTTLock.Text = "ON AIR"

            i = PanelPTTLock.Width - LabelPTTLock.Width
            LabelPTTLock.Left = i / 2
            LabelPTTLock.Visible = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same keying sequence as the panel's double-click handler, so double-clicking the label keys
    ''' the transmitter the same way.
    ''' </summary>
    Private Sub LabelPTTLock_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LabelPTTLock.MouseDoubleClick

        Dim sendList As New List(Of Byte)
        Dim i As Integer
        Dim BytAryCmd() As Byte

        Dim temp As Char()
        Dim temstr As String
        Dim tempFreq() As String  'freq

        TimerGetSignal.Enabled = False

        Select Case IntRfPower
            Case 1 + 4
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &HFF
            Case 1 + 3
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &HCC
            Case 1 + 2
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &H99
            Case 1 + 1
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &H65
            Case 1
                LabelSignal.Text = "POWER"
                ProgressBarSignal.Value = &H32
        End Select

        ReDim BytAryCmd(2)
        BytAryCmd(0) = &H1C '発信電波状態（ON）
        BytAryCmd(1) = &H0 '発信状態
        BytAryCmd(2) = &H1 '発信状態

        If CheckBoxTxTot.CheckState = CheckState.Checked Then
            StrOptionTxTot = NumericUpDownTxTot.Value
            TimerTxTot.Enabled = True
        End If

        Try
            ReDim temp(6)

            'OKですDUP
            If RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP-" And RadioButtonOffset5M.Checked = True Then
                temstr = LabelDvRepeaterFreq.Text
                temp(0) = temstr(0)
                temp(1) = temstr(1)
                temp(2) = "4"
                temp(3) = temstr(3)
                temp(4) = temstr(4)
                temp(5) = temstr(5)
                temp(6) = "0"
                tempFreq = New String() {temp(0), temp(1), temp(2), temp(3), temp(4), temp(5), temp(6)}
                LabelDvRepeaterFreq.Text = String.Concat(tempFreq)

            ElseIf RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP+" And RadioButtonOffset5M.Checked = True Then
                temstr = LabelDvRepeaterFreq.Text
                temp(0) = temstr(0)
                temp(1) = temstr(1)
                temp(2) = "9"
                temp(3) = temstr(3)
                temp(4) = temstr(4)
                temp(5) = temstr(5)
                temp(6) = "0"
                tempFreq = New String() {temp(0), temp(1), temp(2), temp(3), temp(4), temp(5), temp(6)}
                LabelDvRepeaterFreq.Text = String.Concat(tempFreq)

            End If

            sendList.InsertRange(0, header)
            sendList.AddRange(BytAryCmd)
            sendList.AddRange(footer)
            SerialPort1.Write(sendList.ToArray, 0, sendList.Count)
            PanelPTTLock.Enabled = False
            LabelPTTLock.Visible = False

            LabelPTTLock.ForeColor = Color.Red
            LabelPTTLock.Text = "ON AIR"

            i = PanelPTTLock.Width - LabelPTTLock.Width
            LabelPTTLock.Left = i / 2
            LabelPTTLock.Visible = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
