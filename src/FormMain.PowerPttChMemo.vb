' Sends framed command bytes to a radio over SerialPort1 from form events and keeps the form's
' controls in step with what was sent. Every outgoing frame is built the same way: the shared
' header bytes, a handler-specific command array, then the shared footer, written in one
' SerialPort1.Write. TimerSpace acts as a step sequencer driven by IntTaskPass: 0 to 5 each enable
' one polling timer, 6 stops polling and opens the PTT controls, and the TASK_* values run power,
' transmit and exit steps. The power, PTT and squelch handlers share IntTaskPass, BlTaskPassed and
' the polling timers with that sequencer. The memo check box saves NumericUpDownFreq in StrMemoCh
' when checked and restores it when unchecked.
Imports System.IO.Ports

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Squelch"
    '**********************************************************************
    '*   Squelch
    '**********************************************************************
    '----- CheckedChanged: Open ------------------------------------
    Private Sub RadioButtonSqOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSqOpen.CheckedChanged
        ' CheckedChanged also fires when this button is cleared; this test makes that case do
        ' nothing.
        If RadioButtonSqOpen.Checked = True Then
            ' Called before the frame is built and written, as the other command handlers here
            ' also do.
            Call PvStopGetSignal()
            Dim BytAryCmd() As Byte = {&H14, &H3, &H0, &H0}
            Dim ListSndData As New List(Of Byte)
            Try
                ' Frame layout is header, then the four command bytes, then footer; InsertRange at
                ' 0 on an empty list has the same effect as AddRange.
                ListSndData.InsertRange(0, header)
                ListSndData.AddRange(BytAryCmd)
                ListSndData.AddRange(footer)
                ' The write goes out before the UI is updated, so if it throws, the squelch
                ' control and IntSquelch keep their old values.
                SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)
                NumericUpDownSquelch.Value = 0
                ' IntSquelch is read back from the control rather than set from a constant; if 0
                ' were outside the control's Minimum to Maximum, the Value assignment would throw
                ' and IntSquelch would not change.
                IntSquelch = Convert.ToInt32(NumericUpDownSquelch.Value)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    '----- CheckedChanged: Auto -----------------------------------
    Private Sub RadioButtonSqAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSqAuto.CheckedChanged
        If RadioButtonSqAuto.Checked = True Then
            Call PvStopGetSignal()
            ' Same frame as Open except for the last command byte.
            Dim BytAryCmd() As Byte = {&H14, &H3, &H0, &H46}
            Dim ListSndData As New List(Of Byte)
            Try
                ListSndData.InsertRange(0, header)
                ListSndData.AddRange(BytAryCmd)
                ListSndData.AddRange(footer)
                SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)
                ' The control is set to 46 after the write; if its Maximum is below 46 the
                ' assignment throws, the message box shows, and the frame has already been sent.
                NumericUpDownSquelch.Value = 46
                IntSquelch = Convert.ToInt32(NumericUpDownSquelch.Value)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
#End Region

#Region "TimerSpce"
    '**********************************************************************
    '   Timer: FMロゴ表示時間
    '**********************************************************************
    Private Sub TimerSpace_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSpace.Tick
        ' Three phases chosen by ButtonConnect.Enabled and BlDisplayFmLogoPass. The first tick
        ' with the button disabled sets the flag and lengthens the interval to 3000 ms. The next
        ' tick with it disabled stops the timer and enables ButtonConnect. Once the button is
        ' enabled, every tick dispatches on IntTaskPass.
        If ButtonConnect.Enabled = False And BlDisplayFmLogoPass = False Then
            BlDisplayFmLogoPass = True
            TimerSpace.Interval = 3000
        ElseIf ButtonConnect.Enabled = False And BlDisplayFmLogoPass = True Then
            ' With a 1 ms interval, the first tick after other code re-enables the timer comes
            ' almost at once.
            TimerSpace.Interval = 1       '---------------- 次のイベント 
            TimerSpace.Enabled = False
            ButtonConnect.Enabled = True
        ElseIf ButtonConnect.Enabled = True Then
            ' Cases 0 to 5 clear BlTaskPassed and enable one polling timer but leave TimerSpace
            ' running and IntTaskPass unchanged, so each tick re-enables the same timer until
            ' other code moves IntTaskPass on.
            Select Case IntTaskPass
                Case 0
                    BlTaskPassed = False
                    TimerGetVolume.Enabled = True
                Case 1
                    BlTaskPassed = False
                    TimerGetSquelch.Enabled = True
                Case 2
                    BlTaskPassed = False
                    TimerGetMode.Enabled = True
                Case 3
                    BlTaskPassed = False
                    TimerGetRfPower.Enabled = True
                Case 4
                    BlTaskPassed = False
                    TimerGetFreq.Enabled = True
                Case 5
                    BlTaskPassed = False
                    TimerGetSignal.Enabled = True
                Case 6
                    ' Stops both the sequencer and signal polling, then opens the PTT button and
                    ' lock panel; IntTaskPass stays 6.
                    TimerSpace.Enabled = False
                    TimerGetSignal.Enabled = False

                    ButtonPttOnOff.Enabled = True
                    PanelPTTLock.Enabled = True

                Case TASK_POWER_ON
                    ' Each tick sends one lone &HFE byte and counts it, and the status label shows
                    ' the running count.
                    SerialPort1.Write(New Byte() {&HFE}, 0, 1)
                    cntPowerOn += 1
                    ToolStripStatusLabel1.Text = "Power ON..." & cntPowerOn
                    ' Uses equality, so the count must reach exactly 50; it is reset to 0 below so
                    ' a later run starts again from 1.
                    If cntPowerOn = 50 Then
                        TimerSpace.Enabled = False
                        ' The timer is stopped before the framed {24, 1} is sent, so the frame
                        ' goes out once per run of 50 ticks.
                        Dim ListSndData As New List(Of Byte)
                        Dim BytAryCmd() As Byte = {24, 1}
                        Try
                            ListSndData.InsertRange(0, header)
                            ListSndData.AddRange(BytAryCmd)
                            ListSndData.AddRange(footer)
                            SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)
                        Catch ex As Exception
                            ' Only a closed port ends the program; every other error text is
                            ' shown in a message box.
                            If Not SerialPort1.IsOpen Then
                                TimerGetSignal.Enabled = False
                                Call EndTask()
                            Else
                                MsgBox(ex.Message)
                            End If
                        End Try
                        ' Runs after the Try whichever Catch branch was taken, so the caption
                        ' flips even when the write failed.
                        ButtonPowerOnOff.Text = "OFF"
                        cntPowerOn = 0
                    End If

                Case TASK_POWER_OFF
                    ' Signal polling is switched off on every power-off tick, before the &HFE byte
                    ' goes out.
                    TimerGetSignal.Enabled = False
                    SerialPort1.Write(New Byte() {&HFE}, 0, 1)
                    cntPowerOff += 1
                    ToolStripStatusLabel1.Text = "PowerOFF..." & cntPowerOff
                    ' The power-off wake count ends at 13 instead of 50.
                    If cntPowerOff = 13 Then
                        TimerSpace.Enabled = False
                        Dim ListSndData As New List(Of Byte)
                        Dim BytAryCmd() As Byte = {24, 0}
                        Try
                            ListSndData.InsertRange(0, header)
                            ListSndData.AddRange(BytAryCmd)
                            ListSndData.AddRange(footer)
                            SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)
                        Catch ex As Exception
                            If Not SerialPort1.IsOpen Then
                                TimerGetSignal.Enabled = False
                                Call EndTask()
                            Else
                                MsgBox(ex.Message)
                            End If
                        End Try
                        ButtonPowerOnOff.Text = "ON"
                        ' Reset so the next power-off run counts from 1 again.
                        cntPowerOff = 0
                    End If

                Case TASK_TX_ON
                    ' One-shot step: stops TimerSpace, sends the same {28, 0, 1} frame as PTT
                    ' mouse-down, updates the captions and hands IntTaskPass to TASK_RX_ON for the
                    ' next dispatch.
                    TimerSpace.Enabled = False
                    Dim ListSndData As New List(Of Byte)
                    Dim BytAryCmd() As Byte = {28, 0, 1}
                    Try
                        ListSndData.InsertRange(0, header)
                        ListSndData.AddRange(BytAryCmd)
                        ListSndData.AddRange(footer)
                        SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)
                    Catch ex As Exception
                        If Not SerialPort1.IsOpen Then
                            TimerGetSignal.Enabled = False
                            Call EndTask()
                        Else
                            MsgBox(ex.Message)
                        End If
                    End Try
                    PanelPTTLock.Text = "ON AIR"
                    ButtonPttOnOff.Text = "PTT"
                    IntTaskPass = TASK_RX_ON

                Case TASK_END
                    ' VB's End stops the application at once, without raising the form's closing
                    ' events.
                    TimerSpace.Enabled = False
                    End

            End Select
        End If
    End Sub

#End Region

#Region "MenuITem: EndProgram"
    '**********************************************************************
    '*   Menu: X: プログラム終了
    '**********************************************************************
    Private Sub EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EToolStripMenuItem.Click
        ' Menu exit goes through EndTask, the same routine the serial-error paths call when the
        ' port is found closed.
        Call EndTask()
    End Sub
#End Region

#Region "Powerボタン"
    '**********************************************************************
    ' ボタン　パワー　クリック
    '**********************************************************************
    Private Sub ButtonPowerOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPowerOnOff.Click
        ' Holds 81 bytes (indices 0 to 80) of wake prefix that is written ahead of the frame in
        ' full, whatever the baud rate.
        Dim BytAryByteData(80) As Byte
        Select Case ButtonPowerOnOff.Text     ' キャプションチェック
            Case "ON"
                ' At 19200 all 81 prefix bytes become &HFE. If the selected item matches none of
                ' the three cases, no byte is set and all 81 are still sent.
                Select Case ComboBoxBaudrate.SelectedItem  ' TRXのボーレートに合わせる
                    Case 19200
                        For I As Integer = 0 To 80
                            BytAryByteData(I) = &HFE
                        Next
                    Case 9600
                        ' Only slots 0 to 13 become &HFE. The rest stay zero but are still sent
                        ' after the FE run.
                        For I As Integer = 0 To 13
                            BytAryByteData(I) = &HFE
                        Next
                    Case 4800
                        For I As Integer = 0 To 13
                            BytAryByteData(I) = &HFE
                        Next
                End Select
                Dim ListSendPower As New List(Of Byte)   ' バッファ    
                Dim BytAryCmd() As Byte = {24, 1}        '  Bd非依存データ
                Try
                    ' Example at 19200: the written array is 81 &HFE bytes, then header, {24, 1}
                    ' and footer, so its length is 83 plus the header and footer lengths.
                    ListSendPower.InsertRange(0, BytAryByteData)     ' FE を挿入
                    ListSendPower.AddRange(header)                   ' 送信データに加える（ヘッダ、データ、フッタ）
                    ListSendPower.AddRange(BytAryCmd)
                    ListSendPower.AddRange(footer)
                    SerialPort1.Write(ListSendPower.ToArray, 0, ListSendPower.Count)        ' ListをArrayに変えて送信
                    ' ToArray returns a new array, so BytAryPowerOn ends up holding exactly the
                    ' bytes just written.
                    BytAryPowerOn = New Byte(ListSendPower.Count) {}                        ' パワーOn と同じシーケンスで
                    BytAryPowerOn = ListSendPower.ToArray
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ' Set even if the write failed; the next click takes the other branch because the
                ' outer Select keys on this caption.
                ButtonPowerOnOff.Text = "OFF"
            Case "OFF"
                ' IntTaskPass and the interval are prepared for TimerSpace, but this handler does
                ' not enable it; the OFF frame is written directly below.
                IntTaskPass = 998
                TimerSpace.Interval = 1
                Select Case ComboBoxBaudrate.SelectedItem
                    Case 19200
                        For I As Integer = 0 To 80
                            BytAryByteData(I) = &HFE
                        Next
                    Case 9600
                        For I As Integer = 0 To 13
                            BytAryByteData(I) = &HFE
                        Next
                    Case 4800
                        For I As Integer = 0 To 13
                            BytAryByteData(I) = &HFE
                        Next
                End Select
                Dim ListSendPower As New List(Of Byte)
                Dim BytAryCmd() As Byte = {24, 0}
                Try
                    ' Same layout as the ON branch with {24, 0}; BytAryPowerOn is not updated on
                    ' this path.
                    ListSendPower.InsertRange(0, BytAryByteData)
                    ListSendPower.AddRange(header)
                    ListSendPower.AddRange(BytAryCmd)
                    ListSendPower.AddRange(footer)
                    SerialPort1.Write(ListSendPower.ToArray, 0, ListSendPower.Count)        ' ListをArrayに変えて送信
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                ButtonPowerOnOff.Text = "ON"
        End Select
    End Sub
#End Region

#Region "PTTボタン"
    '**********************************************************************
    '*   Button: PTT
    '**********************************************************************
    Private Sub ButtonPttOnOff_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonPttOnOff.MouseDown
        ' Polling stays stopped while the button is held; mouse-up restarts it only when the Rx
        ' Signal button shows "Rx Signal ON".
        TimerGetSignal.Enabled = False                        '　信号読み取りのタイマをKill
        Dim BytAryCmd() As Byte = {28, 0, 1}
        Dim ListSndData As New List(Of Byte)
        Dim StrFreq(6) As Char
        Try
            ' RF power levels 1 to 5 set the bar to 50, 101, 153, 204 or 255, and any other level
            ' leaves it as it was. If ProgressBarSignal.Maximum is below the chosen value, the
            ' assignment throws and no frame is sent.
            Select Case IntRfPower                                ' TRXのRFパワーに合わせる
                Case 5
                    LabelSignal.Text = "POWER"
                    ProgressBarSignal.Value = 255
                Case 4
                    LabelSignal.Text = "POWER"
                    ProgressBarSignal.Value = 204
                Case 3
                    LabelSignal.Text = "POWER"
                    ProgressBarSignal.Value = 153
                Case 2
                    LabelSignal.Text = "POWER"
                    ProgressBarSignal.Value = 101
                Case 1
                    LabelSignal.Text = "POWER"
                    ProgressBarSignal.Value = 50
            End Select
            ' In DR mode with the 5M offset, the label is rebuilt from its characters 0, 1, 3, 4
            ' and 5, with index 2 replaced and index 6 forced to "0". Any characters past index 6
            ' are dropped. Example: DUP- turns "1290000" into "1240000", and mouse-up puts the "9"
            ' back. A label shorter than six characters throws here, before the frame is sent.
            If RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP-" And RadioButtonOffset5M.Checked = True Then
                StrFreq(0) = LabelDvRepeaterFreq.Text(0)
                StrFreq(1) = LabelDvRepeaterFreq.Text(1)
                StrFreq(2) = "4"
                StrFreq(3) = LabelDvRepeaterFreq.Text(3)
                StrFreq(4) = LabelDvRepeaterFreq.Text(4)
                StrFreq(5) = LabelDvRepeaterFreq.Text(5)
                StrFreq(6) = "0"
                LabelDvRepeaterFreq.Text = StrFreq(0) & StrFreq(1) & StrFreq(2) & StrFreq(3) & StrFreq(4) & StrFreq(5) & StrFreq(6)
            ElseIf RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP+" And RadioButtonOffset5M.Checked = True Then
                StrFreq(0) = LabelDvRepeaterFreq.Text(0)
                StrFreq(1) = LabelDvRepeaterFreq.Text(1)
                StrFreq(2) = "9"
                StrFreq(3) = LabelDvRepeaterFreq.Text(3)
                StrFreq(4) = LabelDvRepeaterFreq.Text(4)
                StrFreq(5) = LabelDvRepeaterFreq.Text(5)
                StrFreq(6) = "0"
                LabelDvRepeaterFreq.Text = StrFreq(0) & StrFreq(1) & StrFreq(2) & StrFreq(3) & StrFreq(4) & StrFreq(5) & StrFreq(6)
            End If
            ' The ON AIR caption is set only after a successful write.
            ListSndData.InsertRange(0, header)
            ListSndData.AddRange(BytAryCmd)
            ListSndData.AddRange(footer)
            SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)   ' 送信
            ButtonPttOnOff.Text = "ON AIR"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "PttOff"
    '**********************************************************************
    '*   Button: PTT Off
    '**********************************************************************
    Private Sub ButtonPttOnOff_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonPttOnOff.MouseUp   '　Left PTT Off
        ' The mouse-up frame differs from mouse-down's only in its last byte, 0 instead of 1.
        Dim BytAryCmd() As Byte = {28, 0, 0}
        Dim ListSndData As New List(Of Byte)
        Dim IntLen As Integer
        Dim StrFreq(6) As Char
        Try
            ' Undoes the mouse-down digit swap: DUP- writes "9" back and DUP+ writes "4" back, so
            ' "1240000" returns to "1290000".
            If RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP-" And RadioButtonOffset5M.Checked = True Then
                StrFreq(0) = LabelDvRepeaterFreq.Text(0)
                StrFreq(1) = LabelDvRepeaterFreq.Text(1)
                StrFreq(2) = "9"
                StrFreq(3) = LabelDvRepeaterFreq.Text(3)
                StrFreq(4) = LabelDvRepeaterFreq.Text(4)
                StrFreq(5) = LabelDvRepeaterFreq.Text(5)
                StrFreq(6) = "0"
                LabelDvRepeaterFreq.Text = StrFreq(0) & StrFreq(1) & StrFreq(2) & StrFreq(3) & StrFreq(4) & StrFreq(5) & StrFreq(6)
            ElseIf RadioButtonModeDr.Checked = True And StrOptionDvRepeaterDup = "DUP+" And RadioButtonOffset5M.Checked = True Then
                StrFreq(0) = LabelDvRepeaterFreq.Text(0)
                StrFreq(1) = LabelDvRepeaterFreq.Text(1)
                StrFreq(2) = "4"
                StrFreq(3) = LabelDvRepeaterFreq.Text(3)
                StrFreq(4) = LabelDvRepeaterFreq.Text(4)
                StrFreq(5) = LabelDvRepeaterFreq.Text(5)
                StrFreq(6) = "0"
                LabelDvRepeaterFreq.Text = StrFreq(0) & StrFreq(1) & StrFreq(2) & StrFreq(3) & StrFreq(4) & StrFreq(5) & StrFreq(6)
            End If
            ListSndData.InsertRange(0, header)
            ListSndData.AddRange(BytAryCmd)
            ListSndData.AddRange(footer)
            SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)   ' 送信

            ' Points the sequencer at case 5 with BlTaskPassed True; this takes effect only on
            ' TimerSpace's next tick.
            IntTaskPass = 5                 ' 信号のみ読む
            BlTaskPassed = True
            ProgressBarSignal.Value = 0
            ButtonPttOnOff.Text = "PTT"
            LabelPTTLock.Visible = False
            LabelPTTLock.ForeColor = Color.Black
            LabelPTTLock.Text = "PTT LOCK"
            ' Centers the label in the panel. Example: panel 121 wide and label 80 gives 41 / 2 =
            ' 20.5, which CInt rounds to even, so Left = 20.
            IntLen = PanelPTTLock.Width - LabelPTTLock.Width
            LabelPTTLock.Left = CInt(IntLen / 2)
            LabelPTTLock.Visible = True
            PanelPTTLock.Enabled = True               ' PTTバーLock 
            If ButtonRxSignalOnOff.Text = "Rx Signal ON" Then
                TimerGetSignal.Enabled = True                       '   停止していない場合OK
            End If

            ' TimerDelay is enabled whether or not signal polling resumed.
            TimerDelay.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Runs even when the Try above failed, so the TX timer is stopped and its control restored
        ' in either case.
        If TimerTxTot.Enabled = True Then                 '   送信終了
            TimerTxTot.Enabled = False                    '   PTT off タイマKill
            TimerTxTot.Interval = 10
            NumericUpDownTxTot.BackColor = Color.White
            ' The range is reset to 1–10 before Value is assigned, so StrOptionTxTot must convert to a
            ' number in that range. This runs outside the Try.
            NumericUpDownTxTot.Maximum = 10
            NumericUpDownTxTot.Minimum = 1
            LabelTxTot.Text = "min"
            NumericUpDownTxTot.Value = StrOptionTxTot
        End If
        ' Re-picks a message only in DV or DR mode, with random ticked and at least one item. The
        ' value returned must be a valid index from 0 to Count − 1, or the SelectedIndex
        ' assignment throws outside any Try.
        If (RadioButtonModeDv.Checked = True Or RadioButtonModeDr.Checked = True) And CheckBoxDvTxMessageRandom.CheckState = CheckState.Checked And ComboBoxDvTxMessage.Items.Count > 0 Then      '  選択肢数次第で再度選択
            Dim intItem As Integer = Me.ComboBoxDvTxMessage.Items.Count
            ComboBoxDvTxMessage.SelectedIndex = CInt(PvRandomSelectDvText(0, intItem))
        End If
    End Sub
#End Region

#Region "Memo"
    '**********************************************************************
    '*   ChekedChanged: Memo
    '   メモＣＨ
    '**********************************************************************
    Private Sub CheckBoxChMemo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxChMemo.CheckedChanged
        ' CheckState is compared as an integer, 1 for Checked and 0 for Unchecked; Indeterminate
        ' (2) matches neither case and changes nothing.
        Select Case CheckBoxChMemo.CheckState
            Case 1
                RadioButtonChMemo1.Enabled = True
                RadioButtonChMemo2.Enabled = True
                RadioButtonChMemo3.Enabled = True
                RadioButtonChMemo4.Enabled = True
                TextBoxChMemo1.Enabled = True
                TextBoxChMemo2.Enabled = True
                TextBoxChMemo3.Enabled = True
                TextBoxChMemo4.Enabled = True
                ' The current frequency is saved as text so that unchecking can restore it after
                ' memo selections have changed NumericUpDownFreq.
                StrMemoCh = NumericUpDownFreq.Value.ToString
                StrOptionFreqMemoOn = "1"
            Case 0
                RadioButtonChMemo1.Enabled = False
                RadioButtonChMemo2.Enabled = False
                RadioButtonChMemo3.Enabled = False
                RadioButtonChMemo4.Enabled = False
                ' Clearing Checked raises each memo radio's CheckedChanged, but those handlers act
                ' only when Checked is True, so no frame is sent.
                RadioButtonChMemo1.Checked = False
                RadioButtonChMemo2.Checked = False
                RadioButtonChMemo3.Checked = False
                RadioButtonChMemo4.Checked = False
                TextBoxChMemo1.Enabled = False
                TextBoxChMemo2.Enabled = False
                TextBoxChMemo3.Enabled = False
                TextBoxChMemo4.Enabled = False
                ' Restores the frequency saved when the box was checked, then clears the saved
                ' text.
                NumericUpDownFreq.Value = CDec(StrMemoCh)
                StrMemoCh = ""
                ' In DR mode StrOptionFreqMemoOn stays "1" after unchecking.
                If RadioButtonModeDr.Checked = False Then
                    StrOptionFreqMemoOn = "0"
                End If
        End Select
    End Sub


    '----- CheckedChanged: Memo-Ch1 -------------------------------
    Private Sub RadioButtonChMemo1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonChMemo1.CheckedChanged
        ' Acts only when this radio becomes checked and its memo text is not empty.
        If RadioButtonChMemo1.Checked = True And TextBoxChMemo1.Text <> "" Then
            PvStopGetSignal()
            Dim BytAryCmd() As Byte
            Dim ListSndData As New List(Of Byte)
            Dim BytAryTxtCh(2) As Byte
            ' Text that is not numeric at those positions goes to the Catch below.
            Dim IntAryFreq(2) As Integer
            Try
                ' Reads fixed positions with 1-based Mid: character 1, characters 2 to 3, and
                ' characters 5 to 6, skipping character 4. Each number's decimal digits are then
                ' reread as hex, so each byte carries two decimal digits, one per nibble. Example
                ' "145.200": 1, 45 and 20 become &H01, &H45 and &H20, sent lowest first as {5, 0,
                ' 0, &H20, &H45, &H01}; character 7 is not sent. Text too short or not numeric at
                ' these positions throws into the Catch before anything is written.
                IntAryFreq(0) = CInt(Mid(TextBoxChMemo1.Text, 1, 1))
                IntAryFreq(1) = CInt(Mid(TextBoxChMemo1.Text, 2, 2))
                IntAryFreq(2) = CInt(Mid(TextBoxChMemo1.Text, 5, 2))
                For i As Integer = 0 To 2
                    BytAryTxtCh(i) = CByte(Convert.ToInt32(CStr(IntAryFreq(i)), 16))
                Next
                BytAryCmd = {5, 0, 0, BytAryTxtCh(2), BytAryTxtCh(1), BytAryTxtCh(0)}
                ListSndData.InsertRange(0, header)
                ListSndData.AddRange(BytAryCmd)
                ListSndData.AddRange(footer)
                SerialPort1.Write(ListSndData.ToArray, 0, ListSndData.Count)
                ' Runs after the write, so if Decimal.Parse (current culture) or the range check
                ' throws, the frame has already been sent.
                NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo1.Text)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Cleared whether the write succeeded or failed.
            BlTaskClick = False
        End If
    End Sub
#End Region


End Class
