' Sends framed serial commands for the DV TX message and the three RX call slots, and handles
' assorted timers, tray-icon, menu and control events of the main form. Every command is built the
' same way: the shared header bytes, a few command bytes, an optional payload, then the shared
' footer, all written with one SerialPort1.Write call. Multi-step sequences run on timer ticks. A
' Boolean flag makes the first tick a warm-up, and a Static state counter then picks which slot
' command (second byte 00, 01 or 02) goes out on each later tick. Form fields such as IntTaskPass,
' BlBlinkStop and BlBalloonTipClicked carry state between these handlers.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ' TX Message
    Private Sub ComboBoxDvTxMessage_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBoxDvTxMessage.SelectedIndexChanged
        ' Mono raises the selection events when the selected item is deleted too; with no item
        ' selected there is nothing to send (here and in SelectedValueChanged).
        If CheckBoxDvTxMessageRandom.Checked = True And ComboBoxDvTxMessage.SelectedItem IsNot Nothing Then   ' チェックがはいっているとき
            ' 実行中の Hidden_RxSignal() を中止する
            PvStopGetSignal()

            ' 若干遅延させないとシリアルポート書き込みタイミングがあわないようだ。
            Delay(50)

            ' 末尾に半角スペースを挿入する
            Dim strSpace As String = ""

            ' バイトカウンタ
            Dim cnt As Integer = 0
            ' Byte count of the selection in code page 932; nothing below reads it.
            Dim DvTxMessage As Integer = System.Text.Encoding.GetEncoding(932).GetByteCount(ComboBoxDvTxMessage.SelectedItem)
            Dim MessageLength As Integer
            MessageLength = Len(ComboBoxDvTxMessage.SelectedItem)

            ' 末尾に半角スペースを挿入する
            strSpace &= " "

            ' 文字列の結合
            Dim strjoinMessage As String
            ' The selection always gets exactly one trailing space, so the byte array below is
            ' never empty and the trimmed array always receives at least one byte.
            strjoinMessage = ComboBoxDvTxMessage.SelectedItem & strSpace

            ' shift jis でバイト配列を取得
            Dim ByteMessageOriginal() As Byte
            Dim ByteMessageTrimmed() As Byte
            ' BlTrial chooses the encoding: False gives Shift_JIS, True gives UTF-8 bytes of the
            ' same text.
            If BlTrial = False Then  '通常モード
                ' Code page 932, so these bytes are Shift_JIS whatever the machine's code page.
                ByteMessageOriginal = System.Text.Encoding.GetEncoding(932).GetBytes(strjoinMessage)

            ElseIf BlTrial = True Then  '実験モード
                ' In UTF-8 a single character can take several bytes, so the same text can yield a
                ' different payload length than in code page 932.
                ByteMessageOriginal = System.Text.Encoding.UTF8.GetBytes(strjoinMessage)
            End If

            ' cnt counts the EF bytes skipped so far, so a kept byte at index i lands at i - cnt.
            ' For example, 41 EF 42 20 keeps 41 at 0, skips EF (cnt = 1), then puts 42 at 1 and 20
            ' at 2, giving 41 42 20.
            For i As Integer = 0 To ByteMessageOriginal.Count - 1

                ' Byte EF is dropped; BD and BE, half-width katakana in code page 932, are kept.
                If (ByteMessageOriginal(0) = &HEF) And (i = 0) Then
                    ' A leading EF is skipped the same way as any later one: only the counter
                    ' moves.
                    cnt += 1
                ElseIf ByteMessageOriginal(i) = &HEF Then
                    cnt += 1
                Else
                    ' EF BD BE が無かった場合の byte array を創る
                    ReDim Preserve ByteMessageTrimmed(i - cnt)
                    ' ReDim Preserve grows the array by one slot per kept byte and keeps the
                    ' earlier bytes, so its final length equals the original length minus cnt.
                    ByteMessageTrimmed(i - cnt) = ByteMessageOriginal(i)
                End If
            Next


            ' 16進に入れる
            MessageLength = ByteMessageOriginal.Count
            Dim StrMessageHex As String = BitConverter.ToString(ByteMessageOriginal)
            Dim StrAryMessageHex() As String = StrMessageHex.Split("-")
            Dim BytAryMessageHex() As Byte
            ReDim BytAryMessageHex(StrAryMessageHex.Length)
            For i As Integer = 0 To StrAryMessageHex.Length - 1
                BytAryMessageHex(i) = CType("&H" & StrAryMessageHex(i), Byte)
            Next

            ' シリアルポートに送信データを書き込む
            Dim send As New List(Of Byte)
            ' Frame layout is header, these two command bytes, the trimmed message bytes, then
            ' footer.
            Dim SetTxMessage As Byte() = {&H1F, &H2}    ' commando 1 commando 2
            Dim MessageByte As Byte() = ByteMessageTrimmed   ' shift_jis

            Try
                ' The list is empty here, so inserting at index 0 puts the header first, the same
                ' as AddRange would.
                send.InsertRange(0, header)
                send.AddRange(SetTxMessage)
                send.AddRange(MessageByte)
                send.AddRange(footer)

                ' A second 50 ms pause comes right before the write, on top of the one after
                ' PvStopGetSignal.
                Delay(50)
                SerialPort1.Write(send.ToArray, 0, send.Count)

            Catch ex As Exception
                ' A failed write is only reported. The polling stopped by PvStopGetSignal is not
                ' restarted in this handler.
                MsgBox(ex.Message)
            End Try

        ElseIf RadioButtonModeDr.Checked = True Or RadioButtonModeDv.Checked = True Then

        End If

    End Sub

    ''' <summary>
    ''' Two-tick sequence. The first tick only arms the flag, so the request goes out one interval
    ''' after the timer is enabled. The second tick sends 20 00 02 and stops the timers.
    ''' </summary>
    Private Sub TimerGetRxCallData_Tick(sender As Object, e As System.EventArgs) Handles TimerGetRxCallData.Tick

        ' This handler never sets the flag back to False, so if the timer is enabled again after a
        ' run, the request goes out on its very first tick.
        If TimerGetRxCallData_sub = False Then
            TimerGetRxCallData_sub = True
        ElseIf TimerGetRxCallData_sub = True Then

            ' シリアルポートに送信データを書き込む
            Dim send As New List(Of Byte)
            Dim GetRxCallData As Byte() = {&H20, &H0, &H2}    ' 20 00 02  radio idを入手 Memory Channel Dr mode only 時

            Try
                send.InsertRange(0, header)
                send.AddRange(GetRxCallData)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

            Catch ex As Exception

                ' A closed port shuts the program down; any other error goes to MsgBox.
                If Not SerialPort1.IsOpen Then
                    ' Signal polling is stopped first so it does not keep writing to the closed
                    ' port while EndTask runs.
                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If
            End Try

            ' タイマー停止
            TimerStepTask.Enabled = False
            ' Both timers are stopped whether or not the write succeeded, so a failed request is
            ' not retried on later ticks.
            TimerGetRxCallData.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Sends the slot-1 RX call command (second byte 00). IntTaskPass is set to 6 only after the
    ''' write returns without error.
    ''' </summary>
    Private Sub PvSetRxCall1()
        ' 20 00 00 01 Memory Channel Dr mode only
        Dim send As New List(Of Byte)

        Dim SetRxCall As Byte() = {&H20, &H0, &H0, &H1}

        Try

            send.InsertRange(0, header)
            send.AddRange(SetRxCall)
            send.AddRange(footer)

            SerialPort1.Write(send.ToArray, 0, send.Count)

            ' 実行中のタスク番号
            IntTaskPass = 6

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as PvSetRxCall1 for slot 2 (second byte 01). On success, IntTaskPass becomes 7.
    ''' </summary>
    Private Sub PvSetRxCall2()
        ' 20 01 00 01 Memory Channel Dr mode only
        Dim send As New List(Of Byte)

        Dim SetRxCall As Byte() = {&H20, &H1, &H0, &H1}

        Try

            send.InsertRange(0, header)
            send.AddRange(SetRxCall)
            send.AddRange(footer)

            SerialPort1.Write(send.ToArray, 0, send.Count)

            ' 実行中のタスク番号
            IntTaskPass = 7

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same for slot 3 (second byte 02), with IntTaskPass 8 on success.
    ''' </summary>
    Private Sub PvSetRxCall3()
        ' 20 02 00 01 Memory Channel Dr mode only
        Dim send As New List(Of Byte)

        Dim SetRxCall As Byte() = {&H20, &H2, &H0, &H1}

        Try

            send.InsertRange(0, header)
            send.AddRange(SetRxCall)
            send.AddRange(footer)

            SerialPort1.Write(send.ToArray, 0, send.Count)

            ' 実行中のタスク番号
            IntTaskPass = 8

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

        ' The connect button is re-enabled as "Disconnect" even when the write failed, since these
        ' lines sit outside the Try.
        ButtonConnect.Text = "Disconnect"
        ButtonConnect.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the three slot commands one per tick. The first tick sets a 1000 ms interval, giving a
    ''' one-second gap between the writes.
    ''' </summary>
    Private Sub TimerSetRxCall_Tick(sender As Object, e As System.EventArgs) Handles TimerSetRxCall.Tick
        ' シリアルポートに送信データを書き込む
        Static StateSetRxCall As Integer = 0

        If BlTimerSetRxCall_sub = False Then
            BlTimerSetRxCall_sub = True
            TimerSetRxCall.Interval = 1000
            ' The state counter is Static, so it survives between ticks. Resetting it here makes
            ' every new run start with slot 1, even though the last run left it at 3.
            StateSetRxCall = 1
        ElseIf BlTimerSetRxCall_sub = True And StateSetRxCall = 1 Then


            Dim send As New List(Of Byte)
            Dim SetRxCall As Byte() = {&H20, &H0, &H0, &H1}

            Try

                send.InsertRange(0, header)
                send.AddRange(SetRxCall)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

                ' The state advances only after a successful write. If the write fails while the
                ' port is still open, the next tick resends the same slot.
                StateSetRxCall = 2

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then

                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try

        ElseIf BlTimerSetRxCall_sub = True And StateSetRxCall = 2 Then

            Dim send As New List(Of Byte)
            Dim SetRxCall As Byte() = {&H20, &H1, &H0, &H1}

            Try

                send.InsertRange(0, header)
                send.AddRange(SetRxCall)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

                StateSetRxCall = 3

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then

                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try

        ElseIf BlTimerSetRxCall_sub = True And StateSetRxCall = 3 Then

            Dim send As New List(Of Byte)
            Dim SetRxCall As Byte() = {&H20, &H2, &H0, &H1}

            Try

                send.InsertRange(0, header)
                send.AddRange(SetRxCall)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

                ' After the third write the timer stops and the flag clears, so the next enable
                ' starts again with a warm-up tick.
                TimerSetRxCall.Enabled = False

                BlTimerSetRxCall_sub = False

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then

                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try

            ' These lines are outside the Try, so they also run when the third write fails. In
            ' that case the timer stays enabled and the third slot is retried.
            ButtonConnect.Text = "Disconnect"
            ButtonConnect.Enabled = True

        End If

    End Sub

    Private Sub ButtonPowerOnOff_EnabledChanged(sender As Object, e As System.EventArgs) Handles ButtonPowerOnOff.EnabledChanged
        ' ボタンが再度表示されたとき、プログレスバーを消す
        If ButtonPowerOnOff.Text = "ON" And ButtonPowerOnOff.Enabled = True Then
            ' Both status-strip items are hidden only when the button becomes enabled while
            ' showing "ON".
            ToolStripProgressBar1.Visible = False
            ToolStripStatusLabel1.Visible = False
        End If

    End Sub

    Private Sub TimerMemoryRxSignal_Tick(sender As Object, e As System.EventArgs) Handles TimerMemoryRxSignal.Tick
        If IntRxSignalMemory > 0 Then
            ' A value of 0 or less leaves the bar unchanged. A larger value must fit the bar's
            ' Minimum to Maximum range, or the Value setter throws.
            ProgressBarSignal.Value = IntRxSignalMemory
        End If
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ' RCL: RX Call Clear 20 00 00 00 Memory Channel Dr mode only
    Private Sub PvResetRxcall1()
        ' 20 00 00 00 Memory Channel Dr mode only
        Dim send As New List(Of Byte)

        ' Same frame as PvSetRxCall1 except the last byte is 00 instead of 01. IntTaskPass is not
        ' touched.
        Dim ResetRxCall As Byte() = {&H20, &H0, &H0, &H0}

        Try

            send.InsertRange(0, header)
            send.AddRange(ResetRxCall)
            send.AddRange(footer)

            SerialPort1.Write(send.ToArray, 0, send.Count)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' RCL: RX Call Clear 20 01 00 00 Memory Channel Dr mode only
    Private Sub PvResetRxcall2()
        ' 20 01 00 00 Memory Channel Dr mode only
        Dim send As New List(Of Byte)

        ' Slot 2 of the clear command, second byte 01.
        Dim ResetRxCall As Byte() = {&H20, &H1, &H0, &H0}

        Try

            send.InsertRange(0, header)
            send.AddRange(ResetRxCall)
            send.AddRange(footer)

            SerialPort1.Write(send.ToArray, 0, send.Count)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' RCL: RX Call Clear 20 02 00 00 Memory Channel Dr mode only
    Private Sub PvResetRxcall3()
        ' 20 02 00 00 Memory Channel Dr mode only
        Dim send As New List(Of Byte)

        ' Slot 3 of the clear command, second byte 02.
        Dim ResetRxCall As Byte() = {&H20, &H2, &H0, &H0}

        Try

            send.InsertRange(0, header)
            send.AddRange(ResetRxCall)
            send.AddRange(footer)

            SerialPort1.Write(send.ToArray, 0, send.Count)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike TimerSetRxCall, this timer disables itself after the slot-1 and slot-2 writes. Each
    ''' following step therefore runs only once the timer is enabled again, with the flag still True
    ''' and the state already advanced.
    ''' </summary>
    Private Sub TimerResetRxCall_Tick(sender As Object, e As System.EventArgs) Handles TimerResetRxCall.Tick
        ' シリアルポートに送信データを書き込む
        Static StateResetRxCall As Integer = 0

        If BlTimerResetRxCall_sub = False Then
            BlTimerResetRxCall_sub = True
            TimerResetRxCall.Interval = 1000
            StateResetRxCall = 1
        ElseIf BlTimerResetRxCall_sub = True And StateResetRxCall = 1 Then

            Dim send As New List(Of Byte)
            Dim ResetRxCall As Byte() = {&H20, &H0, &H0, &H0}

            Try

                send.InsertRange(0, header)
                send.AddRange(ResetRxCall)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

                StateResetRxCall = 2
                ' After a successful write the timer stops with state 2. The next enable sends the
                ' slot-2 clear on its first tick, with no warm-up.
                TimerResetRxCall.Enabled = False

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then

                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try

        ElseIf BlTimerResetRxCall_sub = True And StateResetRxCall = 2 Then

            Dim send As New List(Of Byte)
            Dim ResetRxCall As Byte() = {&H20, &H1, &H0, &H0}

            Try

                send.InsertRange(0, header)
                send.AddRange(ResetRxCall)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

                StateResetRxCall = 3
                TimerResetRxCall.Enabled = False

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then

                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try


        ElseIf BlTimerResetRxCall_sub = True And StateResetRxCall = 3 Then

            Dim send As New List(Of Byte)
            Dim ResetRxCall As Byte() = {&H20, &H2, &H0, &H0}

            Try

                send.InsertRange(0, header)
                send.AddRange(ResetRxCall)
                send.AddRange(footer)

                SerialPort1.Write(send.ToArray, 0, send.Count)

                TimerResetRxCall.Enabled = False

                ' The flag is cleared only after the third write succeeds. Only then does a new
                ' run begin with a warm-up tick that resets the state to 1.
                BlTimerResetRxCall_sub = False

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then

                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try

        End If
    End Sub

    Private Sub NotifyIcon1_BalloonTipClicked(sender As Object, e As System.EventArgs) Handles NotifyIcon1.BalloonTipClicked
        ' With no stored caller, clicking the balloon leaves the call fields unchanged.
        If StrDvCaller <> "" Then

            TextBoxDvUrCall.Text = StrDvCaller
            TextBoxDvGatewayR2.Text = StrOptionDvGatewayCall
            ' The name label is cleared because the previous name no longer matches the new UR
            ' call.
            LabelDvUrCallName.Text = ""

        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' ダイアログの重複を回避
        If DialogDvRxList.Visible = False Then
            ' ShowDialog is modal and throws if the form is already visible, so the Visible check
            ' prevents opening it twice.
            DialogDvRxList.ShowDialog()
        End If
    End Sub

    Private Sub ButtonCq_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCq.Click
        ' Switches the UR call to CQCQCQ and clears the name label and the R2 gateway field.
        IntSelectDrMode = 2

        TextBoxDvUrCall.Text = "CQCQCQ"
        LabelDvUrCallName.Text = ""
        TextBoxDvGatewayR2.Text = ""
    End Sub

    ' Chat の Send ボタンを点滅させる
    Private Sub TimerBlink_Tick(sender As Object, e As System.EventArgs) Handles TimerBlink.Tick
        ' This Static value remembers which half of the blink cycle comes next. False means the
        ' text-showing phase (1000 ms), True means the blank phase (300 ms).
        Static TimerBlink_sub As Boolean = False

        ' Dvメール
        If DialogDvChat.ButtonMsgSend.Enabled = True Then
            ' The chat Send button takes priority. The DV Setting button blinks only while the
            ' chat button is disabled.
            If TimerBlink_sub = False Then
                DialogDvChat.ButtonMsgSend.ForeColor = Color.Red
                DialogDvChat.ButtonMsgSend.Text = "Send?"
                TimerBlink.Interval = 1000
                TimerBlink_sub = True

                ' 点滅ボタンがOKボタンで停止する
                If BlBlinkStop = True Then
                    ' Stopping happens only in the text-showing phase, so the button is left
                    ' showing "Send?" rather than blank.
                    TimerBlink.Enabled = False
                    BlBlinkStop = False
                End If
            ElseIf TimerBlink_sub = True Then
                DialogDvChat.ButtonMsgSend.ForeColor = Color.Red
                DialogDvChat.ButtonMsgSend.Text = ""
                TimerBlink.Interval = 300
                TimerBlink_sub = False

                ' 点滅ボタンがOKボタンで停止する
                If BlBlinkStop = True Then
                    ' A stop request seen in the blank phase keeps the timer running. The next
                    ' tick, at most 300 ms later, shows the text and then stops.
                    TimerBlink.Enabled = True
                End If
            End If
            ' Dv Setting ボタン
        ElseIf ButtonDoDvSetting.Enabled = True Then
            If TimerBlink_sub = False Then
                ButtonDoDvSetting.ForeColor = Color.Red
                ButtonDoDvSetting.Text = "Change Settings"
                TimerBlink.Interval = 1000
                TimerBlink_sub = True

                ' 点滅ボタンがOKボタンで停止する
                If BlBlinkStop = True Then
                    ' Same stop rule as the chat button: the DV Setting button stops with "Change
                    ' Settings" visible.
                    TimerBlink.Enabled = False
                    BlBlinkStop = False
                End If
            ElseIf TimerBlink_sub = True Then
                ButtonDoDvSetting.ForeColor = Color.Red
                ButtonDoDvSetting.Text = ""
                TimerBlink.Interval = 300
                TimerBlink_sub = False


                ' 点滅ボタンがOKボタンで停止する
                If BlBlinkStop = True Then
                    ' Defers the stop to the next text-showing tick, as in the chat branch.
                    TimerBlink.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub TimerBalloonTip_Tick(sender As Object, e As System.EventArgs) Handles TimerBalloonTip.Tick
        ' The timer stops itself on the first tick after the click flag is set, and clears the
        ' flag for the next balloon.
        If BlBalloonTipClicked = True Then
            BlBalloonTipClicked = False
            TimerBalloonTip.Enabled = False
        End If
    End Sub

    Private Sub AboutAToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AboutAToolStripMenuItem.Click
        AboutBox.ShowDialog()
    End Sub

    Private Sub OnlineManualMToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OnlineManualMToolStripMenuItem.Click
        ' Process.Start hands the manual address to the system's default handler.
        System.Diagnostics.Process.Start(ONLINE_MANUAL_URL)
    End Sub

    Private Sub TextBoxChMemo2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxChMemo2.TextChanged

    End Sub

    Private Sub ButtonPttOnOff_Click(sender As System.Object, e As System.EventArgs) Handles ButtonPttOnOff.Click

    End Sub

    Private Sub ButtonRxSignalOnOff_Click(sender As System.Object, e As System.EventArgs) Handles ButtonRxSignalOnOff.Click
        ' Toggles signal polling. Switching it off also drops the bar to 0, so a stale reading is
        ' not left on screen.
        If TimerGetSignal.Enabled = False Then
            TimerGetSignal.Enabled = True

            ButtonRxSignalOnOff.Text = "Rx Signal ON"

        ElseIf TimerGetSignal.Enabled = True Then
            TimerGetSignal.Enabled = False

            ButtonRxSignalOnOff.Text = "Rx Signal OFF"
            ProgressBarSignal.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' The Decimal frequency is converted to text for Like, where "*" matches any rest. A value
    ''' such as 439.5 becomes "439.5" and matches "439.*". A value cannot start with both 439 and
    ''' 434, so the Xor behaves like Or here.
    ''' </summary>
    Private Sub CheckBoxDvChatOnOff_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxDvChatOnOff.CheckedChanged
        ' この処理は入りっぱなしにならない
        If (RadioButtonModeDv.Checked = True) And (NumericUpDownFreq.Value Like "439.*" Xor NumericUpDownFreq.Value Like "434.*") And (CheckBoxDvChatOnOff.CheckState = CheckState.Checked) Then
            MsgBox("Can not use on DR Mode and Repeater Frequency. Can use on Simplex DV Mode.", MsgBoxStyle.Critical, "Caution!")
            ' Unchecking raises this event again. With the box no longer checked, neither branch
            ' matches, so the handler does not loop.
            CheckBoxDvChatOnOff.Checked = False
        ElseIf (RadioButtonModeDv.Checked Xor RadioButtonModeDr.Checked) And (CheckBoxDvChatOnOff.CheckState = CheckState.Checked) Then
            ' The chat dialog opens only when exactly one of the DV and DR modes is selected and
            ' the box is checked.
            DialogDvChat.ShowDialog()
        End If
    End Sub

    Private Sub TextBoxDvMyCall_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxDvMyCall.TextChanged

    End Sub

    Private Sub RadioButtonFreqStep20k_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButtonFreqStep20k.CheckedChanged
        ' Unchecking a step button also raises CheckedChanged, so only the newly checked button
        ' sets the increment.
        If RadioButtonFreqStep20k.Checked = True Then
            ' Each arrow click now changes the frequency value by 0.02.
            NumericUpDownFreq.Increment = 0.02D
        End If
    End Sub

    Private Sub RadioButtonFreqStep10k_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonFreqStep10k.CheckedChanged
        If RadioButtonFreqStep10k.Checked = True Then
            ' Each arrow click now changes the frequency value by 0.01.
            NumericUpDownFreq.Increment = 0.01D
        End If
    End Sub

End Class
