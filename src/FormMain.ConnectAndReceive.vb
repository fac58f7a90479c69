' Connects the form to the radio over SerialPort1 and exchanges CIV frames with it: every command
' written here is the four-byte Header built at connect time, one to six command bytes, then
' Footer. Disconnecting disables the controls and polling timers, sets IntTaskPass to 6, zeroes
' the three receive buffers and closes the port; connecting sets IntTaskPass to -1 and, from the
' second connection on, re-enables the controls. The mode and frequency timers send their requests
' only when IntTaskPass equals the step each waits for. SerialPort1_DataReceived rotates through
' three receive buffers and hands each filled one to a UI-thread handler through Invoke, while the
' mode buttons and the Tuning button send set commands built the same way.
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the link on the port's current state. The disconnect branch and a first connection
    ''' both leave ButtonConnect disabled; only a repeat connection (FirstBoot already True)
    ''' re-enables it here, labelled "Disconnect".
    ''' </summary>
    Private Sub ButtonConnect_Click(sender As System.Object, e As System.EventArgs) Handles ButtonConnect.Click
        Dim StrBaudrate As String
        Dim ArBytHeader() As Integer

        If SerialPort1.IsOpen = True Then
            'Disconnect
            BlTaskClick = True

            ' The polling timers stop before anything else, so no tick writes to the port while it
            ' is being torn down.
            TimerTaskClick.Enabled = False
            TimerGetSignal.Enabled = False

            NumericUpDownFreq.Enabled = False

            NumericUpDownVolume.Enabled = False
            NumericUpDownSquelch.Enabled = False
            RadioButtonSqOpen.Enabled = False
            RadioButtonSqAuto.Enabled = False
            RadioButtonModeFm.Enabled = False
            RadioButtonModeDv.Enabled = False
            RadioButtonModeFmN.Enabled = False
            RadioButtonModeDr.Enabled = False
            ButtonTuning.Enabled = False

            RadioButtonRfHigh.Enabled = False
            RadioButtonRfMid.Enabled = False
            RadioButtonRfLow2.Enabled = False
            RadioButtonRfLow1.Enabled = False
            RadioButtonRfSLow.Enabled = False

            ButtonPowerOnOff.Enabled = False

            CheckBoxChMemo.Enabled = False
            CheckBoxVolMute.Enabled = False
            RadioButtonChMemo1.Enabled = False
            RadioButtonChMemo2.Enabled = False
            RadioButtonChMemo3.Enabled = False
            RadioButtonChMemo4.Enabled = False
            TextBoxChMemo1.Enabled = False
            TextBoxChMemo2.Enabled = False
            TextBoxChMemo3.Enabled = False
            TextBoxChMemo4.Enabled = False

            NumericUpDownTxTot.Enabled = False

            ButtonPttOnOff.Enabled = False
            PanelPTTLock.Enabled = False

            TextBoxDvMyCall.Enabled = False
            ComboBoxDvCallAtoF.Enabled = False
            TextBoxDvCallMemo.Enabled = False
            ComboBoxDvTxMessage.Enabled = False

            'Dvモードのオレンジ部
            TextBoxDvUrCall.Enabled = False
            TextBoxDvAccessR1.Enabled = False
            TextBoxDvGatewayR2.Enabled = False

            ButtonDvTxMessageAdd.Enabled = False
            ButtonDvTxMessageDelete.Enabled = False
            ButtonCq.Enabled = False

            ButtonDoDvSetting.Enabled = False
            CheckBoxDvTxMessageRandom.Enabled = False

            ButtonConnect.Enabled = False

            TimerStepTask.Enabled = False
            TimerGetSignal.Enabled = False

            ProgressBarSignal.Value = 0
            ButtonRxSignalOnOff.Text = "Rx Signal OFF"
            TimerMemoryRxSignal.Enabled = False
            TimerDelay.Enabled = False

            ' With the pass at 6 the mode timer (pass 2) and the frequency timers (pass 4) stay
            ' silent even if they keep ticking.
            IntTaskPass = 6

            ButtonConnect.Text = "Connect"

            ToolStripProgressBar1.Visible = False
            ToolStripStatusLabel1.Visible = False

            ' Receiving restarts at buffer 1 with all three buffers zeroed, matching the rotation
            ' in SerialPort1_DataReceived.
            IntSelectBuffer = 1
            Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
            Array.Clear(BytRxBufRig2, 0, BytRxBufRig2.Length)
            Array.Clear(BytRxBufRig3, 0, BytRxBufRig3.Length)

            DialogDvStationWatcher.RadioButtonDvStationWatcherOff.Checked = True


            StationWatcherSToolStripMenuItem.Enabled = False
            DialogDvStationWatcher.Visible = False

            ' Close errors are swallowed, so TimerSpace below is enabled whether or not the close
            ' succeeded.
            Try
                SerialPort1.Close()

            Catch
            End Try

            '全タスクを開始する
            TimerSpace.Enabled = True

        ElseIf SerialPort1.IsOpen = False Then
            'Connect
            Try
                ' With no port selected SelectedItem is Nothing; the exception is swallowed and
                ' the previous PortName is used by Open.
                SerialPort1.PortName = ComboBoxCom.SelectedItem.ToString

            Catch
            End Try


            Try
                ' The string is converted implicitly to an integer. A missing or non-numeric
                ' selection throws into the Catch below.
                StrBaudrate = ComboBoxBaudrate.SelectedItem
                SerialPort1.BaudRate = StrBaudrate

                ' The address box is read as hex, so "A4" gives 164. Non-hex text, or a value
                ' above FF, throws into the Catch below before the port is opened.
                BytCivAd = Convert.ToInt32(TextBoxCivadress.Text, 16)

                SerialPort1.Open()
                PvStartSerialPoll()
                ButtonConnect.Enabled = False

                'マジックナンバー
                ArBytHeader = New Integer() {254, 254, BytCivAd, 224}
                For i = 0 To 3
                    Header(i) = CByte(ArBytHeader(i))
                Next i

                ' Resets the step counter the timers test (2 for the mode request, 4 for the
                ' frequency requests) together with BlTaskPassed.
                IntTaskPass = -1
                BlTaskPassed = False
                IntSelectBuffer = 1

                'リセット
                BlDvReceived = False


                ' On the first connection only the volume request goes out and the controls and
                ' ButtonConnect stay disabled; from the second connection on the controls are
                ' re-enabled directly here.
                If FirstBoot = False Then
                    Call PvGetVolume()
                    FirstBoot = True
                ElseIf FirstBoot = True Then
                    NumericUpDownFreq.Enabled = True

                    NumericUpDownVolume.Enabled = True
                    NumericUpDownSquelch.Enabled = True
                    RadioButtonSqOpen.Enabled = True
                    RadioButtonSqAuto.Enabled = True
                    RadioButtonModeFm.Enabled = True
                    RadioButtonModeDv.Enabled = True
                    RadioButtonModeFmN.Enabled = True
                    RadioButtonModeDr.Enabled = True
                    ButtonTuning.Enabled = True

                    RadioButtonRfHigh.Enabled = True
                    RadioButtonRfMid.Enabled = True
                    RadioButtonRfLow2.Enabled = True
                    RadioButtonRfLow1.Enabled = True
                    RadioButtonRfSLow.Enabled = True

                    ButtonPowerOnOff.Enabled = True

                    CheckBoxChMemo.Enabled = True
                    RadioButtonChMemo1.Enabled = True
                    RadioButtonChMemo2.Enabled = True
                    RadioButtonChMemo3.Enabled = True
                    RadioButtonChMemo4.Enabled = True
                    TextBoxChMemo1.Enabled = True
                    TextBoxChMemo2.Enabled = True
                    TextBoxChMemo3.Enabled = True
                    TextBoxChMemo4.Enabled = True

                    NumericUpDownTxTot.Enabled = True


                    CheckBoxVolMute.Enabled = True

                    ButtonPttOnOff.Enabled = True
                    PanelPTTLock.Enabled = True


                    ' The DV call, route and message fields are enabled only when DR mode is
                    ' checked; otherwise they stay as the disconnect branch left them, disabled.
                    If RadioButtonModeDr.Checked = True Then
                        TextBoxDvMyCall.Enabled = True
                        ComboBoxDvCallAtoF.Enabled = True
                        TextBoxDvCallMemo.Enabled = True
                        ComboBoxDvTxMessage.Enabled = True

                        TextBoxDvUrCall.Enabled = True
                        TextBoxDvAccessR1.Enabled = True
                        TextBoxDvGatewayR2.Enabled = True
                        ButtonDvTxMessageAdd.Enabled = True
                        ButtonDvTxMessageDelete.Enabled = True
                        ButtonCq.Enabled = True

                        ButtonDoDvSetting.Enabled = True

                        ' Option 1 with a non-empty message list enables and checks the box;
                        ' option 0 enables it unchecked. Option 1 with an empty list, or any other
                        ' value, leaves the box disabled and its check unchanged.
                        If ComboBoxDvTxMessage.Items.Count > 0 And StroptionDvTextRandomOn = 1 Then
                            CheckBoxDvTxMessageRandom.Enabled = True

                            CheckBoxDvTxMessageRandom.Checked = True

                        ElseIf StroptionDvTextRandomOn = 0 Then
                            CheckBoxDvTxMessageRandom.Enabled = True

                            CheckBoxDvTxMessageRandom.Checked = False
                        End If

                    End If

                    ' Showing and then hiding the dialog creates its window while keeping it out
                    ' of sight.
                    DialogDvRxList.Show()
                    DialogDvRxList.Visible = False

                    ButtonConnect.Enabled = True
                    ButtonConnect.Text = "Disconnect"


                    StationWatcherSToolStripMenuItem.Enabled = True
                    TimerDelay.Enabled = True

                End If


            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Sends the mode request, Header + &amp;H4 + Footer, and stores the frame length in
    ''' IntArraySentCiv. Unlike the timer version it ignores IntTaskPass and shows every failure in
    ''' a message box.
    ''' </summary>
    Private Sub PvGetMode()

        'モードを取得する
        '送信信号を作成
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ


        'マジックナンバー
        ByteSendData = New Byte() {&H4}

        Try
            ListSendData.InsertRange(0, Header)
            ListSendData.AddRange(ByteSendData)
            ListSendData.AddRange(Footer)

            'データ送信
            SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)

            IntArraySentCiv = ListSendData.Count

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The first tick only sets TimerGetModeBusy; nothing in this file clears it, so each later
    ''' tick sends the mode request when IntTaskPass is exactly 2 and does nothing otherwise.
    ''' </summary>
    Private Sub TimerGetMode_Tick(sender As System.Object, e As System.EventArgs) Handles TimerGetMode.Tick

        'モードを取得する
        '送信信号を作成
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ


        If TimerGetModeBusy = False Then
            TimerGetModeBusy = True
        ElseIf TimerGetModeBusy = True And IntTaskPass = 2 Then

            'マジックナンバー
            ByteSendData = New Byte() {&H4}

            Try
                ListSendData.InsertRange(0, Header)
                ListSendData.AddRange(ByteSendData)
                ListSendData.AddRange(Footer)

                'データ送信
                SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)

                IntArraySentCiv = ListSendData.Count


            Catch ex As Exception

                ' A closed port, in any UI language, ends the program through EndTask.
                If Not SerialPort1.IsOpen Then
                    TimerGetSignal.Enabled = False
                    Call EndTask()

                Else
                    MsgBox(ex.Message)

                End If

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Appends a space and the first element of RxBufRig, so a TaskResult of "x" with RxBufRig(0) =
    ''' 5 becomes "x 5".
    ''' </summary>
    Private Sub AddLine()

        'TaskResultへ連結する
        TaskResult = TaskResult & " " & RxBufRig(0)

    End Sub

    ''' <summary>
    ''' Raised on a worker thread, not the UI thread. Each event yields, waits 20 ms so more of the
    ''' reply can arrive, reads every waiting byte into the current buffer, advances the selector
    ''' (1→2→3→1), zeroes the buffer that will be filled next, and runs the matching RcvDataToRadio
    ''' handler on the UI thread through Invoke, which blocks until that handler returns.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        'デリゲートの利用
        Dim d As New AddLineDelegate(AddressOf AddLine)

        Application.DoEvents()
        Module_Delay.Delay(20)

        Dim Data As String = ""
        Dim BytArrayOffset(20) As Integer

        Dim arguments(0) As Object
        Dim RxDataCiv As String


        ' シリアルポートを開いているか確認する
        If SerialPort1.IsOpen Then
            Dim ReadLen As Integer
            Dim BytCivAd As Byte
            Dim RcvDataToRadio As Delegate_RcvDataToRadio

            ' バッファデータ数を取得する
            ReadLen = SerialPort1.BytesToRead

            ' シリアルポートから受信し、結果をバッファに入れます
            Try

                ' Text that is not hex throws into the outer Catch, which resets RxBufLenRig and
                ' discards the waiting input before any buffer is read.
                BytCivAd = Convert.ToInt32(TextBoxCivadress.Text, 16)


                ' Each buffer is read at offset RxBufLenRig; if that offset plus the waiting byte
                ' count passes the buffer's length, Read throws ArgumentException and the outer
                ' Catch resets the offset and drops the input.
                Select Case IntSelectBuffer
                    Case 1
                        ' The selector moves on before reading, so the next event uses buffer 2.
                        ' Buffer 2 is zeroed before buffer 1 is passed on, and buffer 1 keeps its
                        ' bytes until the event two steps later clears it.
                        IntSelectBuffer = 2

                        'シリアル受信
                        Call SerialPort1.Read(BytRxBufRig1, RxBufLenRig, SerialPort1.BytesToRead)


                        'Bufをクリア
                        Array.Clear(BytRxBufRig2, 0, BytRxBufRig2.Length)

                        Try
                            RcvDataToRadio = New Delegate_RcvDataToRadio(AddressOf RcvDataToRadio1)

                            ' Invoke runs RcvDataToRadio1 on the UI thread with buffer 1 and
                            ' waits; an error it raises comes back here and is shown without
                            ' stopping the rotation.
                            Me.Invoke(RcvDataToRadio, BytRxBufRig1)

                        Catch ex As Exception
                            MsgBox(ex.Message)

                        End Try

                    Case 2
                        IntSelectBuffer = 3

                        'シリアル受信
                        Call SerialPort1.Read(BytRxBufRig2, RxBufLenRig, SerialPort1.BytesToRead)


                        'Bufをクリア
                        Call Array.Clear(BytRxBufRig3, 0, BytRxBufRig3.Length)

                        Try
                            RcvDataToRadio = New Delegate_RcvDataToRadio(AddressOf RcvDataToRadio2)

                            Me.Invoke(RcvDataToRadio, BytRxBufRig2)

                        Catch ex As Exception
                            MsgBox(ex.Message)

                        End Try


                    Case 3
                        IntSelectBuffer = 1

                        'シリアル受信
                        Call SerialPort1.Read(BytRxBufRig3, RxBufLenRig, SerialPort1.BytesToRead)


                        'Bufをクリア
                        Call Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)


                        Try
                            RcvDataToRadio = New Delegate_RcvDataToRadio(AddressOf RcvDataToRadio3)

                            Me.Invoke(RcvDataToRadio, BytRxBufRig3)

                        Catch ex As Exception
                            MsgBox(ex.Message)

                        End Try


                End Select


            Catch ex As Exception
                ' A read failure loses the partial frame: the offset returns to 0 and unread bytes
                ' are discarded.
                RxBufLenRig = 0

                SerialPort1.DiscardInBuffer()

            End Try

        End If

    End Sub

    Private Sub RadioButtonModeFm_AppearanceChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonModeFm.AppearanceChanged


    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when FM is unchecked; only the checking edge acts. It disables the
    ''' reference, node-list and offset controls and every DV-only control, stops blinking, sends
    ''' the FM mode frame, restores a saved frequency and then calls SetDup.
    ''' </summary>
    Private Sub RadioButtonModeFm_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonModeFm.CheckedChanged
        '送信信号を作成
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ

        If RadioButtonModeFm.Checked = True Then
            RadioButtonEchoRef.Enabled = False
            RadioButtonInfoRef.Enabled = False
            RadioButtonLinkToRef.Enabled = False
            RadioButtonUnlinkToRef.Enabled = False
            RadioButtonUseRef.Enabled = False

            ButtonDvNodeList.Enabled = False
            RadioButtonOffset5M.Enabled = False
            RadioButtonOffsetZero.Enabled = False

            NumericUpDownFreq.Enabled = True
            CheckBoxChMemo.Enabled = True

            If StrOptionFreqMemoOn = "1" Then
                CheckBoxChMemo.Checked = True

            End If

            '↓Dv Mode Only
            TextBoxDvMyCall.Enabled = False
            ComboBoxDvCallAtoF.Enabled = False
            TextBoxDvCallMemo.Enabled = False
            ComboBoxDvTxMessage.Enabled = False

            TextBoxDvUrCall.Enabled = False
            TextBoxDvAccessR1.Enabled = False
            TextBoxDvGatewayR2.Enabled = False

            ButtonDvTxMessageAdd.Enabled = False
            ButtonDvTxMessageDelete.Enabled = False
            ButtonDoDvSetting.Enabled = False
            CheckBoxDvTxMessageRandom.Enabled = False

            ButtonCq.Enabled = False

            ButtonJarlMultiForwardList.Enabled = False
            CheckBoxAprsOnOff.Enabled = False
            CheckBoxDvChatOnOff.Enabled = False


            ' BlBlinkStop is raised as the timer stops; the DV handler clears it before restarting
            ' TimerBlink.
            If TimerBlink.Enabled = True Then
                BlBlinkStop = True
                TimerBlink.Enabled = False
            End If

            ProgressBarSignal.Value = 0

            ' The form repaints and waits 100 ms before the mode frame is written, and again
            ' before SetDup.
            Application.DoEvents()
            Module_Delay.Delay(100)

            'マジックナンバー
            ByteSendData = New Byte() {&H6, &H5, &H1}

            ' The frame Header + &H6 &H5 &H1 + Footer is always built but written only when
            ' Bl1stBoot is True; before that, choosing FM changes only the form.
            Try
                ListSendData.InsertRange(0, Header)
                ListSendData.AddRange(ByteSendData)
                ListSendData.AddRange(Footer)

                'データ送信
                If Bl1stBoot = True Then SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            ' StrPrevFreqMemo is used once: applied to the frequency box, then emptied. It sits
            ' outside the Try, so text Decimal.Parse rejects, or a value outside the box's Minimum
            ' to Maximum, raises from this handler.
            If StrPrevFreqMemo <> "" Then
                NumericUpDownFreq.Value = Decimal.Parse(StrPrevFreqMemo)
                StrPrevFreqMemo = ""
            End If


            If StrOptionFreqMemoOn = "1" Then
                CheckBoxChMemo.Checked = True
            End If

            Application.DoEvents()
            Module_Delay.Delay(100)

            Call SetDup()

            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True

            ' Clears the flag the disconnect branch set.
            BlTaskClick = False


        End If


    End Sub

    ''' <summary>
    ''' Acts on the checking edge only. Compared with FM it enables the MyCall, call memo and
    ''' message controls plus APRS and chat, keeps UR, R1, R2 and CQ disabled (the connect handler
    ''' enables those only in DR mode), restarts blinking when ButtonDoDvSetting is red, and neither
    ''' clears the status label nor resets BlTaskClick.
    ''' </summary>
    Private Sub RadioButtonModeDv_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButtonModeDv.CheckedChanged
        '送信信号を作成
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ

        If RadioButtonModeDv.Checked = True Then

            RadioButtonEchoRef.Enabled = False
            RadioButtonInfoRef.Enabled = False
            RadioButtonLinkToRef.Enabled = False
            RadioButtonUnlinkToRef.Enabled = False
            RadioButtonUseRef.Enabled = False

            ButtonDvNodeList.Enabled = False
            RadioButtonOffset5M.Enabled = False
            RadioButtonOffsetZero.Enabled = False
            NumericUpDownFreq.Enabled = True
            CheckBoxChMemo.Enabled = True

            If StrOptionFreqMemoOn = "1" Then
                CheckBoxChMemo.Checked = True

            End If

            TextBoxDvMyCall.Enabled = True
            ComboBoxDvCallAtoF.Enabled = True
            TextBoxDvCallMemo.Enabled = True
            ComboBoxDvTxMessage.Enabled = True

            TextBoxDvUrCall.Enabled = False
            TextBoxDvAccessR1.Enabled = False
            TextBoxDvGatewayR2.Enabled = False

            ButtonDvTxMessageAdd.Enabled = True
            ButtonDvTxMessageDelete.Enabled = True
            ButtonCq.Enabled = False

            ButtonJarlMultiForwardList.Enabled = False
            ButtonDoDvSetting.Enabled = True
            CheckBoxAprsOnOff.Enabled = True
            CheckBoxDvChatOnOff.Enabled = True

            ' A red ForeColor on the DV settings button starts blinking; BlBlinkStop is cleared
            ' before TimerBlink starts, the reverse of the FM handler's order.
            If ButtonDoDvSetting.ForeColor = Color.Red Then
                BlBlinkStop = False
                TimerBlink.Enabled = True
            End If

            ProgressBarSignal.Value = 0

            Application.DoEvents()
            Module_Delay.Delay(100)

            'マジックナンバー
            ByteSendData = New Byte() {&H6, &H17, &H1}

            ' Same mode command as FM, with &H17 in place of &H5, and the same
            ' Bl1stBoot gate on the write.
            Try
                ListSendData.InsertRange(0, Header)
                ListSendData.AddRange(ByteSendData)
                ListSendData.AddRange(Footer)

                'データ送信
                If Bl1stBoot = True Then SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            If StrPrevFreqMemo <> "" Then
                NumericUpDownFreq.Value = Decimal.Parse(StrPrevFreqMemo)
                StrPrevFreqMemo = ""
            End If

            If StrOptionFreqMemoOn = "1" Then
                CheckBoxChMemo.Checked = True
            End If

            Application.DoEvents()
            Module_Delay.Delay(100)

            Call SetDup()

        End If

    End Sub

    ''' <summary>
    ''' Stops signal polling first, then sends the set-frequency frame. After a successful write
    ''' ButtonTuning shows "Set" and StrMemoCh keeps the value as text; on failure only a message
    ''' box appears.
    ''' </summary>
    Private Sub ButtonTuning_Click(sender As System.Object, e As System.EventArgs) Handles ButtonTuning.Click

        Call PvStopGetSignal()

        '周波数をセット
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ

        Dim IntFreqHzHex(2) As Integer 'ByteFreqHzより生成した16進数の数値
        Dim BytFreqHzHex(2) As Byte '実際に書き込む周波数、16進数


        ' The value is written as ddd.ddd: character 1 is the hundreds digit, characters 2–3 the
        ' next two digits, character 4 the decimal point, and 5–6 the first two decimals. For
        ' 145.5 the pieces are 1, 45 and 50.
        IntFreqHzHex(0) = CInt(Mid$(Format(NumericUpDownFreq.Value, "000.000"), 1, 1))
        IntFreqHzHex(1) = CInt(Mid$(Format(NumericUpDownFreq.Value, "000.000"), 2, 2))
        IntFreqHzHex(2) = CInt(Mid$(Format(NumericUpDownFreq.Value, "000.000"), 5, 2))
        ' Each piece's decimal digits are reread as hex, packing two digits per byte: 45 becomes
        ' &H45 (69) and 1 becomes &H01. Only two decimals are taken, so 145.125 sends 1, 45 and
        ' 12.
        For i = 0 To 2
            BytFreqHzHex(i) = Convert.ToInt32(CStr(IntFreqHzHex(i)), 16)
        Next i


        'マジックナンバー
        ByteSendData = New Byte() {&H5, &H0, &H0, BytFreqHzHex(2), BytFreqHzHex(1), BytFreqHzHex(0)}

        ' The command byte and two zero bytes come first, then the pieces from the decimals up to
        ' the hundreds digit, so 145.5 goes out as 05 00 00 50 45 01 between Header and Footer.
        Try
            ListSendData.InsertRange(0, Header)
            ListSendData.AddRange(ByteSendData)
            ListSendData.AddRange(Footer)

            'データ送信
            SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)

            ButtonTuning.Text = "Set"
            StrMemoCh = CStr(NumericUpDownFreq.Value)

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Sends the frequency request, Header + &amp;H3 + Footer, and stores its length; intPrevFreq
    ''' is copied from intFreq only after a successful write.
    ''' </summary>
    Private Sub PvGetFreq()

        '周波数を取得する
        '送信信号を作成
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ


        'マジックナンバー
        ByteSendData = New Byte() {&H3}

        Try
            ListSendData.InsertRange(0, Header)
            ListSendData.AddRange(ByteSendData)
            ListSendData.AddRange(Footer)

            'データ送信
            SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)
            IntArraySentCiv = ListSendData.Count

            '0706
            intPrevFreq = intFreq


        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Armed on the first tick; afterwards it sends the frequency request when IntTaskPass is 4. A
    ''' successful write disables both this timer and TimerSpace, so each enable yields one request.
    ''' intPrevFreq is copied from intFreq even when the write fails.
    ''' </summary>
    Private Sub TimerGetFreq_Tick(sender As System.Object, e As System.EventArgs) Handles TimerGetFreq.Tick
        '送信信号を作成
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ


        If TimerGetFreqBusy = False Then
            TimerGetFreqBusy = True

        ElseIf TimerGetFreqBusy = True And IntTaskPass = 4 Then

            'マジックナンバー
            ByteSendData = New Byte() {&H3}

            Try
                ListSendData.InsertRange(0, Header)
                ListSendData.AddRange(ByteSendData)
                ListSendData.AddRange(Footer)

                'データ送信
                SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)


                TimerGetFreq.Enabled = False
                TimerSpace.Enabled = False


                IntArraySentCiv = ListSendData.Count

            Catch ex As Exception

                ' Same closed-port handling as TimerGetMode_Tick: stop signal polling and end
                ' through EndTask, otherwise show the error.
                If Not SerialPort1.IsOpen Then
                    TimerGetSignal.Enabled = False
                    Call EndTask()

                Else
                    MsgBox(ex.Message)

                End If

            End Try

            '0706
            intPrevFreq = intFreq

        End If

    End Sub

    ''' <summary>
    ''' Uses the same arming and the same pass-4 condition as TimerGetFreq_Tick, sending the
    ''' frequency request. Whatever the write's outcome, even after EndTask returns, it re-enables
    ''' ButtonTuning and the volume box and disables itself, acting once per enable.
    ''' </summary>
    Private Sub TimerGetInterval_Tick(sender As System.Object, e As System.EventArgs) Handles TimerGetInterval.Tick
        Dim ByteSendData() As Byte 'CIVデータ
        Dim ListSendData As New List(Of Byte) 'CIV送信データ

        '0706
        If TimerGetIntervalBusy = False Then
            TimerGetIntervalBusy = True

        ElseIf TimerGetIntervalBusy = True And IntTaskPass = 4 Then

            'マジックナンバー
            ByteSendData = New Byte() {&H3}

            Try
                ListSendData.InsertRange(0, Header)
                ListSendData.AddRange(ByteSendData)
                ListSendData.AddRange(Footer)

                'データ送信
                SerialPort1.Write(ListSendData.ToArray, 0, ListSendData.Count)
                IntArraySentCiv = ListSendData.Count

            Catch ex As Exception

                If Not SerialPort1.IsOpen Then
                    TimerGetSignal.Enabled = False
                    Call EndTask()

                Else
                    MsgBox(ex.Message)

                End If

            End Try

            ButtonTuning.Enabled = True
            NumericUpDownVolume.Enabled = True
            TimerGetInterval.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Leaving the frequency box puts "Set" on ButtonTuning, the same label a successful tune
    ''' leaves.
    ''' </summary>
    Private Sub NumericUpDownFreq_LostFocus(sender As System.Object, e As System.EventArgs) Handles NumericUpDownFreq.LostFocus
        ButtonTuning.Text = "Set"
    End Sub

End Class
