Imports System.IO.Ports

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '***********************************************
    'イベントプロシージャ処理中のエラーをキャプチャ
    '***********************************************
    Private Sub RcvDataToRadio1()
        '出力データバッファの定義
        Dim intCivAdress As Byte 'CIV アドレス
        ' Holds one decoded number from 0 to 99 for each frequency byte. Only indices 7 to 9 or 13
        ' to 15 are filled and read; the other elements stay zero.
        Dim intFreqDigits(20) As Integer
        ' Decimal text built from the reply bytes and then handed to Decimal.Parse. Each branch
        ' clears it before building.
        Dim strRcvValue As String 'データバッファ
        ' The address box must hold a hex byte from 00 to FF. Empty or other text throws here,
        ' outside every Try, before any frame is looked at.
        intCivAdress = Convert.ToInt32(TextBoxCivadress.Text, 16)
        ' Finds the first &HFD in the first 255 bytes and points IntSearch253_1 at the byte after
        ' it, where a second frame in the same buffer starts. The buffer must hold at least 255
        ' bytes. If no &HFD is found, IntSearch253_1 keeps its value from the previous call. Any
        ' check at IntSearch253_1 + 5 then reads from that old position.
        For intFdPos As Integer = 0 To 254
            ' For a 7-byte echo such as FE FE, address, E0, 14, 01, FD, the &HFD is at 6, so
            ' IntSearch253_1 becomes 7. A 6-byte echo without a sub-command gives 6.
            If BytRxBufRig1(intFdPos) = &HFD Then
                IntSearch253_1 = intFdPos
                IntSearch253_1 += 1
                Exit For
            End If
        Next
        ' A buffer that does not start with &HFE is ignored, with no retry and no message.
        If BytRxBufRig1(0) = &HFE Then
            ' Each model lays out frames differently. The RIG_ID51P1P2 branch matches the radio's
            ' reply at index 0. The RIG_ID51 branch expects the echoed request first and matches
            ' the reply behind it. Rig text that matches neither constant leaves the frame
            ' unhandled.
            Select Case ComboBoxSelectRig.Text
                ' The branches are tried top to bottom, and only the first match runs. The order
                ' is: data replies (volume, squelch, mode, RF power, frequency), the signal
                ' reading, the three DV frames, the OK frame at index 0, the NG frame at the
                ' second-frame offset, the end of the reset chain, and finally the retry.
                Case RIG_ID51P1P2 'ID-51plus2
                    ' A reply frame is &HFE &HFE, then &HE0 and the radio address, then the
                    ' command and sub-command, with data from index 6.
                    If BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 1 Then
                        ' Each branch has its own Try. A bad value shows the exception text in a
                        ' message box, and the method then ends without sending the next query.
                        Try
                            strRcvValue = ""
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            '************************
                            'ID-51,51plus,51plus2対応
                            '************************
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    If BytRxBufRig1(6) = &H0 Then
                                        ' With no hundreds byte, the hex digits of byte 7 are the
                                        ' value as they stand, so &H45 gives "45" and &H07 gives
                                        ' "7". Byte 6 counts hundreds otherwise, so 03 and &H10
                                        ' would give 310.
                                        strRcvValue = Convert.ToString(BytRxBufRig1(7), 16)
                                    ElseIf BytRxBufRig1(6) >= &H1 Then
                                        ' The bytes are BCD. Byte 7 is turned into its hex digits
                                        ' and byte 6 counts hundreds. The + makes VB add the two
                                        ' as numbers, so 01 28 gives "28" + 100 = 128, and 00 55
                                        ' gives "55". A byte 7 with a digit A to F gives letters,
                                        ' which fail the parse below and go to the Catch.
                                        strRcvValue = Convert.ToString(BytRxBufRig1(7), 16) + (BytRxBufRig1(6) * 100)
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(13) = &H0 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= &H1 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16) + (BytRxBufRig1(13) * 100)
                                    End If
                            End Select
                            'Volume Enable
                            NumericUpDownVolume.Enabled = True
                            CheckBoxVolMute.Enabled = True
                            ' The controls are enabled before the parse. A value that fails to
                            ' parse, or lies outside the control's range, leaves them enabled. It
                            ' also stops the chain, because the next query below is not sent.
                            NumericUpDownVolume.Value = Decimal.Parse(strRcvValue)

                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 1
                            BlTaskPassed = True
                            ' Each decoded reply sends the next query. The order is volume,
                            ' squelch, mode, RF power, frequency.
                            PvGetSquelch()
                        Catch ex As Exception
                            ' After the message the chain waits. While Bl1stBoot is False, a later
                            ' frame that matches no branch sends again the query for the stage the
                            ' progress bar shows.
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 3 Then
                        ' Command &H14 with sub-command 3 is read as squelch. Its controls are
                        ' enabled before the value is read, so they stay enabled if the parse
                        ' throws.
                        Try
                            strRcvValue = ""
                            NumericUpDownSquelch.Enabled = True
                            RadioButtonSqOpen.Enabled = True
                            RadioButtonSqAuto.Enabled = True
                            '********************************
                            'Title:スクェルチレベルの読み込み
                            '********************************
                            If BytRxBufRig2(0) = &HFE And Not BytRxBufRig1(0) = &HFE Then
                            End If
                            '************************
                            'ID-51,51plus,51plus2対応
                            '************************
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    If BytRxBufRig1(6) = &H0 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(7), 16)
                                    ElseIf BytRxBufRig1(6) >= &H1 Then
                                        ' Squelch bytes use the same BCD reading: 00 and &H30 give
                                        ' "30", and 02 and &H55 give 255.
                                        strRcvValue = Convert.ToString(BytRxBufRig1(7), 16) + (BytRxBufRig1(6) * 100)
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(13) = &H0 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= &H1 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16) + (BytRxBufRig1(13) * 100)
                                    End If
                            End Select
                            ' Decimal.Parse rejects hex letters, and the Value setter rejects
                            ' values outside the control's Minimum and Maximum. Both go to the
                            ' Catch below, and the stage is then not marked.
                            NumericUpDownSquelch.Value = Decimal.Parse(strRcvValue)
                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 2
                            ' Stage 2 makes an OK frame that arrives next count as confirming
                            ' squelch. That OK frame moves the bar to 20 and asks for the mode.
                            BlTaskPassed = True
                            PvGetMode()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H4 Then
                        ' Command &H04 carries the mode, with the mode byte at 5 and the filter
                        ' byte at 6. All four mode buttons, DR included, are enabled before the
                        ' bytes are tested.
                        Try
                            RadioButtonModeFm.Enabled = True
                            RadioButtonModeDv.Enabled = True
                            RadioButtonModeFmN.Enabled = True
                            RadioButtonModeDr.Enabled = True
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    ' A mode byte pair that matches none of these leaves the
                                    ' current choice as it is. DR is never selected from this
                                    ' reply.
                                    If BytRxBufRig1(5) = &H5 And BytRxBufRig1(6) = &H1 Then
                                        RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig1(5) = &H17 And BytRxBufRig1(6) = &H1 Then
                                        RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig1(5) = &H5 And BytRxBufRig1(6) = &H2 Then
                                        RadioButtonModeFmN.Checked = True
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(11) = &H5 And BytRxBufRig1(12) = &H1 Then
                                        RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H17 And BytRxBufRig1(12) = &H1 Then
                                        RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H5 And BytRxBufRig1(12) = &H2 Then
                                        RadioButtonModeFmN.Checked = True
                                    End If
                            End Select
                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 3
                            ' Stage 3 makes a following OK frame move the bar to 30 and ask for RF
                            ' power.
                            BlTaskPassed = True
                            PvGetRfPower()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 10 Then
                        ' Sub-command 10 of command &H14 is read as RF power. The five power
                        ' buttons are enabled first, and then at most one is checked.
                        Try
                            RadioButtonRfHigh.Enabled = True
                            RadioButtonRfMid.Enabled = True
                            RadioButtonRfLow2.Enabled = True
                            RadioButtonRfLow1.Enabled = True
                            RadioButtonRfSLow.Enabled = True
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    ' The ranges overlap, so the order of the tests decides the
                                    ' result. Bytes 6 and 7 are compared as raw BCD, so &H99 means
                                    ' 99. 02 54 and 02 55 fall to High. 01 51 to 01 53 fall to
                                    ' Low2, which leaves Low1 only 00 51 to 00 99. Values 00 33 to
                                    ' 00 50, 01 00 to 01 01 and 02 00 to 02 04 check no button, so
                                    ' the previous choice stays.
                                    If BytRxBufRig1(6) = &H2 And (BytRxBufRig1(7) >= &H5 And BytRxBufRig1(7) <= &H55) Then
                                        RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig1(6) = &H1 Xor BytRxBufRig1(6) = &H2) And (BytRxBufRig1(7) >= &H54 And BytRxBufRig1(7) <= &H99) Then
                                        RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig1(6) = &H1 And (BytRxBufRig1(7) >= &H2 And BytRxBufRig1(7) <= &H53) Then
                                        RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig1(6) <= &H1 And (BytRxBufRig1(7) >= &H51 And BytRxBufRig1(7) <= &H99) Then
                                        RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) <= &H32 Then
                                        RadioButtonRfSLow.Checked = True
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(13) = &H2 And (BytRxBufRig1(14) >= &H5 And BytRxBufRig1(14) <= &H55) Then
                                        RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig1(13) = &H1 Xor BytRxBufRig1(13) = &H2) And (BytRxBufRig1(14) >= &H54 And BytRxBufRig1(14) <= &H99) Then
                                        RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H1 And (BytRxBufRig1(14) >= &H2 And BytRxBufRig1(14) <= &H53) Then
                                        RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig1(13) <= &H1 And (BytRxBufRig1(14) >= &H51 And BytRxBufRig1(14) <= &H99) Then
                                        RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H0 And BytRxBufRig1(14) <= &H32 Then
                                        RadioButtonRfSLow.Checked = True
                                    End If
                            End Select
                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 4
                            BlTaskPassed = True
                            ' The frequency is the last query in this data chain. Its reply sends
                            ' no query and starts two timers instead.
                            PvGetFreq()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H3 Then
                        ' Command &H03 is read as the frequency. Bytes 7 to 9 are converted first
                        ' and the text is built afterwards, so a bad byte throws before any
                        ' control changes.
                        Try
                            '********************************
                            'Title:周波数の読込
                            '********************************
                            '周波数の格納
                            For i As Integer = 7 To 9
                                ' Hex then CInt reads a BCD byte's digits as a decimal number, so
                                ' &H45 becomes 45 and &H05 becomes 5. A byte with a digit A to F
                                ' throws and goes to the Catch.
                                intFreqDigits(i) = CInt(Hex(BytRxBufRig1(i)))
                            Next
                            strRcvValue = ""
                            NumericUpDownFreq.Enabled = True
                            ButtonTuning.Enabled = True
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    ' Built from the most significant byte down, two digits a
                                    ' byte. Bytes 9, 8 and 7 equal to &H04, &H05 and &H50 give
                                    ' "04", then "0405", then "0405.50", which parses as 405.5.
                                    For i As Integer = 9 To 7 Step -1
                                        Select Case i
                                            Case 7
                                                ' The two digits after the point are padded too, so
                                                ' 5 gives ".05".
                                                If intFreqDigits(i) < 10 Then
                                                    strRcvValue &= ("." & ("0" & intFreqDigits(i)))
                                                Else
                                                    strRcvValue &= ("." & intFreqDigits(i))
                                                End If
                                            Case 9, 8
                                                strRcvValue &= intFreqDigits(i).ToString("00")
                                        End Select
                                    Next
                                Case RIG_ID51 'ID-51
                                    For i As Integer = 15 To 13 Step -1
                                        Select Case i
                                            Case 13
                                                If intFreqDigits(i) < 10 Then
                                                    strRcvValue &= ("." & ("0" & intFreqDigits(i)))
                                                Else
                                                    strRcvValue &= ("." & intFreqDigits(i))
                                                End If
                                            Case 15, 14
                                                strRcvValue &= intFreqDigits(i).ToString("00")
                                        End Select
                                    Next
                            End Select
                            ' The text "0405.50" parses as 405.5. The control throws if that value
                            ' lies outside its Minimum and Maximum, and the stage is then left
                            ' unmarked.
                            NumericUpDownFreq.Value = Decimal.Parse(strRcvValue)
                            ' intPrevFreq is updated only when DR mode is not selected.
                            If Not RadioButtonModeDr.Checked Then
                                intPrevFreq = Decimal.Parse(strRcvValue)
                            End If
                            '********************
                            'Loading Start工程開始
                            '********************
                            BlTaskPassed = True
                            ' Stage 5 makes a following OK frame move the bar to 50 and call
                            ' PvSetRxCall1.
                            IntTaskPass = 5
                            CheckBoxChMemo.Enabled = True
                            CheckBoxTxTot.Enabled = True
                            NumericUpDownTxTot.Enabled = True
                            ButtonTotRestart.Enabled = True
                            'DVコールリピータからの強制受信時に動作
                            BlDvRxCallReceived = True
                            ' This branch sends no query of its own. It starts TimerSetRxCall here
                            ' and TimerTaskClick below instead.
                            TimerSetRxCall.Enabled = True
                            '削除防止用
                            TimerTaskClick.Enabled = True

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H15 And BytRxBufRig1(5) = 2 Then
                        ' Command &H15 with sub-command 2 is read as the signal level. It leaves
                        ' IntTaskPass and the progress bar alone, so it can arrive between loading
                        ' stages without changing them.
                        Try
                            '受信成功時に動作
                            'BeginInvokeではイベントを飛ばすだけなので
                            '順序が保証されない
                            'Invokeではコントロールの上位スレッドで
                            '動作するために同期がとれイベント順序が
                            '保証される
                            Dim dlgt As New Delegate_RcvDataToRadioSignal(AddressOf RcvDataToRadioSignal)
                            ' The handler gets the shared buffer itself, not a copy.
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            ' An exception thrown inside the invoked handler comes back through
                            ' Invoke and is shown here.
                            MsgBox(ex.Message)
                        End Try
                        'DVコールリピーターからの強制受信イベントの変換開始トリガー
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H1 Then
                        ' Command &H20 frames with byte 6 equal to 1 go to one of three handlers,
                        ' chosen by byte 5: &H00 to RcvDataToRadioDvRxCallData, &H01 to
                        ' RcvDataToRadioDvRxCallMessage and &H02 to RcvDataToRadioDvRxCallStatus.
                        ' Each one runs on the form's thread through Invoke.
                        Try
                            Dim dlgt As New Delegate_RcvDataToRadioDvRxCallData(AddressOf RcvDataToRadioDvRxCallData)
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H1 Then
                        Try
                            Dim dlgt As New Delegate_RcvDataToRadioDvRxCallMessage(AddressOf RcvDataToRadioDvRxCallMessage)
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H1 Then
                        Try
                            Dim dlgt As New Delegate_RcvDataToRadioDvRxCallStatus(AddressOf RcvDataToRadioDvRxCallStatus)
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        'ok返信判定
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &HFB And BytRxBufRig1(5) = &HFD Then
                        'case文にて全て同一の動作をふむため
                        'データストリームの遅れを考慮し
                        'ずれの多いデータに同期させる
                        Select Case IntTaskPass
                            ' An OK frame carries no command byte, so IntTaskPass, set by the last
                            ' decoded reply, decides which stage it confirms. The data branch has
                            ' already sent the same next query, so that query can go out twice,
                            ' once per frame.
                            Case 1
                                ' Once Bl1stBoot is set, loading is over. After that no OK frame
                                ' touches the bar or sends another query.
                                If Not Bl1stBoot Then
                                    ' Bar value 10 records that volume is done. If the next frame
                                    ' matches nothing, the retry below sends the squelch query
                                    ' again.
                                    ToolStripProgressBar1.Value = 10
                                    ToolStripProgressBar1.Visible = True
                                    ToolStripStatusLabel1.Text = ""
                                    ToolStripStatusLabel1.Visible = True
                                    ' Only this first case makes the bar and the label visible.
                                    ' The later cases change just the value and the text.
                                    ToolStripStatusLabel1.Text = "Loading Volume..."
                                    PvGetSquelch()
                                End If
                            Case 2
                                If Not Bl1stBoot Then
                                    ' Each later case follows the same pattern. Bar 20 leads to
                                    ' the mode query, 30 to RF power, 40 to frequency, and 50 to
                                    ' the first RxCall step.
                                    ToolStripProgressBar1.Value = 20
                                    ToolStripStatusLabel1.Text = "Loading Squelch..."
                                    PvGetMode()
                                End If
                            Case 3
                                If Not Bl1stBoot Then
                                    ToolStripProgressBar1.Value = 30
                                    ToolStripStatusLabel1.Text = "Loading Mode..."
                                    PvGetRfPower()
                                End If
                            Case 4
                                If Not Bl1stBoot Then
                                    ToolStripProgressBar1.Value = 40
                                    ToolStripStatusLabel1.Text = "Loading RF Power..."
                                    PvGetFreq()
                                End If
                            ' Stage 5 comes from the frequency reply. Its OK frame starts the
                            ' three RxCall steps.
                            Case 5
                                If Not Bl1stBoot Then
                                    ToolStripProgressBar1.Value = 50
                                    ToolStripStatusLabel1.Text = "Loading Frequency..."
                                    PvSetRxCall1()
                                End If
                            ' Stages 6 to 8 continue the pattern for the second and third RxCall
                            ' steps and completion, with bar values 60, 80 and 100. Stages 6 and 7
                            ' show the same status text.
                            Case 6
                                If Not Bl1stBoot Then
                                    ToolStripProgressBar1.Value = 60
                                    ToolStripStatusLabel1.Text = "Loading Option1..."
                                    PvSetRxCall2()
                                End If
                            Case 7
                                If Not Bl1stBoot Then
                                    ToolStripProgressBar1.Value = 80
                                    ToolStripStatusLabel1.Text = "Loading Option1..."
                                    PvSetRxCall3()
                                End If
                            ' Completion enables the PTT, power and connect controls and the
                            ' setting menu, and relabels the connect button Disconnect.
                            Case 8
                                If Not Bl1stBoot Then
                                    ToolStripProgressBar1.Value = 100
                                    ToolStripStatusLabel1.Text = "Loading Completed."
                                    ButtonPttOnOff.Enabled = True 'PTT ComboBox
                                    PanelPTTLock.Enabled = True
                                    ButtonPowerOnOff.Enabled = True 'Power
                                    ButtonConnect.Text = "Disconnect"
                                    ButtonConnect.Enabled = True
                                    StationWatcherSToolStripMenuItem.Enabled = True 'Setting Menu
                                    Bl1stBoot = True
                                    'Drオプションモードスタート
                                    'Drオプション設定の自動読み込み設定
                                    If Not BlTrial Then
                                        ' Show opens the dialog modelessly, so the DR restore and
                                        ' the timer test below run while the dialog is still open.
                                        DialogDrSet.Show()
                                    End If
                                    ' The DR choice is restored before the timer test below. When
                                    ' DR is restored, TimerGetSignal is not started.
                                    If StrOptionSelectDr = "1" Then
                                        RadioButtonModeDr.Checked = True
                                    End If
                                    ' The signal timer starts only in modes other than DV and DR.
                                    If Not RadioButtonModeDv.Checked And Not RadioButtonModeDr.Checked Then
                                        TimerGetSignal.Enabled = True
                                    End If
                                End If
                        End Select
                        '*********************************
                        'パケット崩れ受信処理2012.11.19
                        '*********************************
                        If BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &H1 Then
                            'FE FE E0 AA 14 01 00 00 28 FD
                            'Title:ICOMデータの受信確認
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 10
                                ToolStripProgressBar1.Visible = True
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel1.Visible = True
                                ToolStripStatusLabel1.Text = "Loading Volume..."
                                PvGetSquelch()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 3 Then
                            'Title:ICOMデータの受信確認
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 20
                                ToolStripStatusLabel1.Text = "Loading Squelch..."
                                PvGetMode()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H6 Then
                            'Title:ICOMデータの受信確認
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 30
                                ToolStripStatusLabel1.Text = "Loading Mode..."
                                PvGetRfPower()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 10 Then
                            If Not Bl1stBoot Then
                                'Title:ICOMデータの受信確認
                                ToolStripProgressBar1.Value = 40
                                ToolStripStatusLabel1.Text = "Loading RF Power..."
                                PvGetFreq()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H3 Then
                            'Title:ICOMデータの受信確認
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 50
                                ToolStripStatusLabel1.Text = "Loading Frequency..."
                                PvSetRxCall1()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H15 And BytRxBufRig1(5) = 2 Then
                            GoTo lblJumpSearch253
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 60
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                PvSetRxCall2()
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 80
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                PvSetRxCall3()

                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 100
                                ToolStripStatusLabel1.Text = "Loading Completed."
                                ButtonPttOnOff.Enabled = True 'PTT ComboBox
                                PanelPTTLock.Enabled = True
                                ButtonPowerOnOff.Enabled = True 'Power
                                ButtonConnect.Text = "Disconnect"
                                ButtonConnect.Enabled = True
                                Bl1stBoot = True
                                'Drオプションモードスタート
                                'Drオプション設定の自動読み込み設定
                                If Not BlTrial Then
                                    DialogDrSet.Show()
                                End If
                                If Not RadioButtonModeDv.Checked And Not RadioButtonModeDr.Checked Then
                                End If
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then
                            MsgBox("OK出力解除1")
                            PvResetRxcall2()
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then
                            MsgBox("OK出力解除2")
                            PvResetRxcall3()
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then
                            MsgBox("OK出力解除3")
                        End If
lblJumpSearch253:
                    ElseIf BytRxBufRig1(IntSearch253_1 + 0) = &HFE And BytRxBufRig1(IntSearch253_1 + 1) = &HFE And BytRxBufRig1(IntSearch253_1 + 2) = &HE0 And BytRxBufRig1(IntSearch253_1 + 3) = intCivAdress And BytRxBufRig1(IntSearch253_1 + 4) = &HFA And BytRxBufRig1(IntSearch253_1 + 5) = &HFD Then
                        ' An NG frame (&HFA &HFD) found after the first frame ends handling of
                        ' this buffer. It skips the retry below, shows nothing and leaves the bar
                        ' as it was. It is tested only when no earlier branch matched.
                        GoTo lblJumpSearch253End
                    ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 And BytRxBufRig1(9) = &HFE And BytRxBufRig1(10) = &HFE And BytRxBufRig1(11) = &HE0 And BytRxBufRig1(12) = intCivAdress And BytRxBufRig1(13) = &HFB And BytRxBufRig1(14) = &HFD Then
                        Try
                            ' Matches the echoed final reset request (command &H20 with 02 00 00),
                            ' followed at index 9 by the radio's OK frame. On that pair the reset
                            ' timer stops, the port closes, both buffers are zeroed and
                            ' IntSelectBuffer goes back to 1. Any exception in these steps is
                            ' dropped without a message.
                            TimerResetRxCall.Enabled = False
                            SerialPort1.Close()
                            System.Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
                            System.Array.Clear(BytRxBufRig2, 0, BytRxBufRig2.Length)
                            IntSelectBuffer = 1
                        Catch
                        End Try
                    Else
                        If Not Bl1stBoot Then
                            ' The progress value doubles as the stage marker. While loading, any
                            ' frame that matches no branch re-sends the query for the stage the
                            ' bar shows. The values listed here must match the ones the branches
                            ' set. A value not listed, such as 100, sends nothing.
                            Select Case ToolStripProgressBar1.Value
                                ' With the bar still at 0 no stage has been marked yet, so the
                                ' volume query is sent again.
                                Case 0
                                    PvGetVolume()
                                Case 10
                                    PvGetSquelch()
                                Case 20
                                    PvGetMode()
                                Case 30
                                    PvGetRfPower()
                                Case 40
                                    PvGetFreq()
                                ' At 50 the first RxCall step is sent again, and 60 and 80 send
                                ' the second and third steps again.
                                Case 50
                                    PvSetRxCall1()
                                Case 60
                                    PvSetRxCall2()
                                Case 80
                                    PvSetRxCall3()
                            End Select
                        End If
                    End If
' The NG jump and the end of every RIG_ID51P1P2 branch arrive here, and the method then ends.
lblJumpSearch253End:
                Case RIG_ID51 'ID-51
                    '****************************
                    'Title:ID-51
                    '****************************
                    System.Windows.Forms.Application.DoEvents()
                    '100mS
                    Call Delay(100)
                    ' On the ID-51 the reply sits behind the request echo in the same buffer. The
                    ' wait above comes first so it has arrived, and the reply is then matched from
                    ' index 7. Mode and frequency requests have no sub-command byte, so their echo
                    ' is one byte shorter and the reply is matched from index 6.
                    If BytRxBufRig1(7) = &HFE And BytRxBufRig1(8) = &HFE And BytRxBufRig1(9) = &HE0 And BytRxBufRig1(10) = intCivAdress And BytRxBufRig1(11) = &H14 And BytRxBufRig1(12) = &H1 Then
                        ' A reply of FE FE E0, address, 14, 01 at indices 7 to 12 puts the two
                        ' volume bytes at 13 and 14.
                        Try
                            strRcvValue = ""
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            '************************
                            'ID-51,51plus,51plus2対応
                            '************************
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    If RxBufRig(6) = &H0 Then
                                        strRcvValue = Convert.ToString(RxBufRig(7), 16)
                                    ElseIf RxBufRig(6) >= &H1 Then
                                        strRcvValue = Convert.ToString(RxBufRig(7), 16) + (RxBufRig(6) * 100)
                                    End If
                                Case RIG_ID51 'ID-51
                                    ' Byte 13 counts hundreds and byte 14 holds two BCD digits. 00
                                    ' and &H60 give "60", and 01 and &H05 give "5" + 100 = 105.
                                    If BytRxBufRig1(13) = &H0 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= &H1 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16) + (BytRxBufRig1(13) * 100)
                                    End If
                            End Select
                            'Volume Enable
                            NumericUpDownVolume.Enabled = True
                            CheckBoxVolMute.Enabled = True
                            NumericUpDownVolume.Value = Decimal.Parse(strRcvValue)

                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 1
                            BlTaskPassed = True
                            ' On the ID-51 the data branches set the bar themselves. On the other
                            ' radio only the OK frames do.
                            ToolStripProgressBar1.Value = 10
                            ' With the bar at 10, the status block below shows "Loading Volume..."
                            ' while the squelch query is already out, so the text names the stage
                            ' just read.
                            PvGetSquelch()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(7) = &HFE And BytRxBufRig1(8) = &HFE And BytRxBufRig1(9) = &HE0 And BytRxBufRig1(10) = intCivAdress And BytRxBufRig1(11) = &H14 And BytRxBufRig1(12) = &H3 Then
                        ' The squelch reply is FE FE E0, address, 14, 03 at indices 7 to 12. Its
                        ' value bytes are at 13 and 14 and are decoded the same way as volume.
                        Try
                            strRcvValue = ""
                            NumericUpDownSquelch.Enabled = True
                            RadioButtonSqOpen.Enabled = True
                            RadioButtonSqAuto.Enabled = True
                            '********************************
                            'Title:スクェルチレベルの読み込み
                            '********************************
                            If BytRxBufRig2(0) = &HFE And Not BytRxBufRig1(0) = &HFE Then
                            End If
                            '************************
                            'ID-51,51plus,51plus2対応
                            '************************
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    If RxBufRig(6) = &H0 Then
                                        strRcvValue = Convert.ToString(RxBufRig(7), 16)
                                    ElseIf RxBufRig(6) >= &H1 Then
                                        strRcvValue = Convert.ToString(RxBufRig(7), 16) + (RxBufRig(6) * 100)
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(13) = &H0 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= &H1 Then
                                        strRcvValue = Convert.ToString(BytRxBufRig1(14), 16) + (BytRxBufRig1(13) * 100)
                                    End If
                            End Select
                            NumericUpDownSquelch.Value = Decimal.Parse(strRcvValue)
                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 2
                            BlTaskPassed = True
                            ' Bar 20 marks squelch as read. If the mode reply never matches, the
                            ' retry sends the mode query again.
                            ToolStripProgressBar1.Value = 20
                            PvGetMode()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(6) = &HFE And BytRxBufRig1(7) = &HFE And BytRxBufRig1(8) = &HE0 And BytRxBufRig1(9) = intCivAdress And BytRxBufRig1(10) = &H4 Then
                        'Title:ICOMデータの受信確認
                        Try
                            ' The mode reply is FE FE E0, address, 04 at indices 6 to 10, so the
                            ' mode byte is at 11 and the filter byte at 12.
                            RadioButtonModeFm.Enabled = True
                            RadioButtonModeDv.Enabled = True
                            RadioButtonModeFmN.Enabled = True
                            RadioButtonModeDr.Enabled = True
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    If RxBufRig(5) = &H5 And RxBufRig(6) = &H1 Then
                                        RadioButtonModeFm.Checked = True
                                    ElseIf RxBufRig(5) = &H17 And RxBufRig(6) = &H1 Then
                                        RadioButtonModeDv.Checked = True
                                    ElseIf RxBufRig(5) = &H5 And RxBufRig(6) = &H2 Then
                                        RadioButtonModeFmN.Checked = True
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(11) = &H5 And BytRxBufRig1(12) = &H1 Then
                                        RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H17 And BytRxBufRig1(12) = &H1 Then
                                        RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H5 And BytRxBufRig1(12) = &H2 Then
                                        RadioButtonModeFmN.Checked = True
                                    End If
                            End Select
                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 3
                            BlTaskPassed = True
                            ToolStripProgressBar1.Value = 30
                            PvGetRfPower()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(7) = &HFE And BytRxBufRig1(8) = &HFE And BytRxBufRig1(9) = &HE0 And BytRxBufRig1(10) = intCivAdress And BytRxBufRig1(11) = &H14 And BytRxBufRig1(12) = &HA Then
                        Try
                            ' The RF power reply is FE FE E0, address, 14, 0A at indices 7 to 12.
                            ' The hundreds byte is at 13 and the low byte at 14, and they are
                            ' tested against the same ordered ranges as the other model.
                            RadioButtonRfHigh.Enabled = True
                            RadioButtonRfMid.Enabled = True
                            RadioButtonRfLow2.Enabled = True
                            RadioButtonRfLow1.Enabled = True
                            RadioButtonRfSLow.Enabled = True

                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    If RxBufRig(6) = &H2 And (RxBufRig(7) >= &H5 And RxBufRig(7) <= &H55) Then
                                        RadioButtonRfHigh.Checked = True
                                    ElseIf (RxBufRig(6) = &H1 Xor RxBufRig(6) = &H2) And (RxBufRig(7) >= &H54 And RxBufRig(7) <= &H99) Then
                                        RadioButtonRfMid.Checked = True
                                    ElseIf RxBufRig(6) = &H1 And (RxBufRig(7) >= &H2 And RxBufRig(7) <= &H53) Then
                                        RadioButtonRfLow2.Checked = True
                                    ElseIf RxBufRig(6) <= &H1 And (RxBufRig(7) >= &H51 And RxBufRig(7) <= &H99) Then
                                        RadioButtonRfLow1.Checked = True
                                    ElseIf RxBufRig(6) = &H0 And RxBufRig(7) <= &H32 Then
                                        RadioButtonRfSLow.Checked = True
                                    End If
                                Case RIG_ID51 'ID-51
                                    If BytRxBufRig1(13) = &H2 And (BytRxBufRig1(14) >= &H5 And BytRxBufRig1(14) <= &H55) Then
                                        RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig1(13) = &H1 Xor BytRxBufRig1(13) = &H2) And (BytRxBufRig1(14) >= &H54 And BytRxBufRig1(14) <= &H99) Then
                                        RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H1 And (BytRxBufRig1(14) >= &H2 And BytRxBufRig1(14) <= &H53) Then
                                        RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig1(13) <= &H1 And (BytRxBufRig1(14) >= &H51 And BytRxBufRig1(14) <= &H99) Then
                                        RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H0 And BytRxBufRig1(14) <= &H32 Then
                                        RadioButtonRfSLow.Checked = True
                                    End If
                            End Select
                            '********************
                            'Loading Start工程開始
                            '********************
                            IntTaskPass = 4
                            BlTaskPassed = True
                            ToolStripProgressBar1.Value = 40
                            PvGetFreq()

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(6) = &HFE And BytRxBufRig1(7) = &HFE And BytRxBufRig1(8) = &HE0 And BytRxBufRig1(9) = intCivAdress And BytRxBufRig1(10) = &H3 Then
                        Try
                            '********************************
                            'Title:周波数の読込
                            '********************************
                            '周波数の格納
                            For i As Integer = 13 To 15
                                ' Fills the same bytes that the ID-51 loop below reads back, from
                                ' the highest index down.
                                intFreqDigits(i) = CInt(Hex(BytRxBufRig1(i)))
                            Next
                            ' The frequency reply is FE FE E0, address, 03 at indices 6 to 10.
                            ' Bytes 13 to 15 lie three to five places after the command, the same
                            ' offsets as 7 to 9 in the other model's reply.
                            strRcvValue = ""
                            NumericUpDownFreq.Enabled = True
                            ButtonTuning.Enabled = True
                            If Not BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2 'ID-51plus2
                                    For i As Integer = 9 To 7 Step -1
                                        Select Case i
                                            Case 7
                                                If intFreqDigits(i) < 10 Then
                                                    strRcvValue &= ("." & ("0" & intFreqDigits(i)))
                                                Else
                                                    strRcvValue &= ("." & intFreqDigits(i))
                                                End If
                                            Case 9, 8
                                                strRcvValue &= intFreqDigits(i).ToString("00")
                                        End Select
                                    Next
                                Case RIG_ID51 'ID-51
                                    For i As Integer = 15 To 13 Step -1
                                        Select Case i
                                            Case 13
                                                If intFreqDigits(i) < 10 Then
                                                    strRcvValue &= ("." & ("0" & intFreqDigits(i)))
                                                Else
                                                    strRcvValue &= ("." & intFreqDigits(i))
                                                End If
                                            Case 15, 14
                                                strRcvValue &= intFreqDigits(i).ToString("00")
                                        End Select
                                    Next
                            End Select
                            ' Bytes &H50, &H05 and &H04 at indices 13, 14 and 15 give "0405.50",
                            ' which parses as 405.5.
                            NumericUpDownFreq.Value = Decimal.Parse(strRcvValue)
                            If Not RadioButtonModeDr.Checked Then
                                intPrevFreq = Decimal.Parse(strRcvValue)
                            End If
                            '********************
                            'Loading Start工程開始
                            '********************
                            BlTaskPassed = True
                            IntTaskPass = 5
                            CheckBoxChMemo.Enabled = True
                            CheckBoxTxTot.Enabled = True
                            NumericUpDownTxTot.Enabled = True
                            ButtonTotRestart.Enabled = True
                            'DVコールリピータからの強制受信時に動作
                            BlDvRxCallReceived = True
                            TimerSetRxCall.Enabled = True
                            ' Bar 50 marks the frequency as read. The status block below shows
                            ' "Loading Frequency..." and moves the bar on to 60 in this same call.
                            ToolStripProgressBar1.Value = 50
                            '削除防止用
                            TimerTaskClick.Enabled = True

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(7) = &HFE And BytRxBufRig1(8) = &HFE And BytRxBufRig1(9) = &HE0 And BytRxBufRig1(10) = intCivAdress And BytRxBufRig1(11) = &H15 And BytRxBufRig1(12) = &H2 Then
                        Try
                            '受信成功時に動作
                            'BeginInvokeではイベントを飛ばすだけなので
                            '順序が保証されない
                            'Invokeではコントロールの上位スレッドで
                            '動作するために同期がとれイベント順序が
                            '保証される
                            Dim dlgt As New Delegate_RcvDataToRadioSignal(AddressOf RcvDataToRadioSignal)
                            ' Only the ID-51 path stops TimerGetSignal before handing over the
                            ' signal frame.
                            TimerGetSignal.Enabled = False
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        'DVコールリピーターからの強制受信イベントの変換開始トリガー
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H1 Then
                        ' These DV frames are matched at index 0 with &HE0 at index 2 and no echo
                        ' in front, unlike the ID-51 data branches above. They go to the same
                        ' three handlers as on the other model.
                        Try
                            Dim dlgt As New Delegate_RcvDataToRadioDvRxCallData(AddressOf RcvDataToRadioDvRxCallData)
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H1 Then
                        Try
                            ' Only the ID-51 path waits 50 ms, with events pumped, before handing
                            ' over the message frame.
                            System.Windows.Forms.Application.DoEvents()
                            Call Delay(50)
                            Dim dlgt As New Delegate_RcvDataToRadioDvRxCallMessage(AddressOf RcvDataToRadioDvRxCallMessage)
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = &HE0 And BytRxBufRig1(3) = intCivAdress And BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H1 Then
                        Try
                            Dim dlgt As New Delegate_RcvDataToRadioDvRxCallStatus(AddressOf RcvDataToRadioDvRxCallStatus)
                            Invoke(dlgt, New Object() {BytRxBufRig1})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        'ok返信判定
                    ElseIf BytRxBufRig1(IntSearch253_1 + 0) = &HFE And BytRxBufRig1(IntSearch253_1 + 1) = &HFE And BytRxBufRig1(IntSearch253_1 + 2) = &HE0 And BytRxBufRig1(IntSearch253_1 + 3) = intCivAdress And BytRxBufRig1(IntSearch253_1 + 4) = &HFB And BytRxBufRig1(IntSearch253_1 + 5) = &HFD Then
                        ' On the ID-51 the buffer holds the echoed request first, with the radio
                        ' address and &HE0 swapped, and the OK frame after it. The echo names the
                        ' request the OK confirms. Each match moves the bar to the next stage and
                        ' sends the next query.
                        If BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &H1 Then
                            'Title:ICOMデータの受信確認
                            If Not Bl1stBoot Then
                                ' The echo of the volume request (command &H14 with 01) confirms
                                ' volume. The status block below then sets the same text again for
                                ' 10, so the label does not change.
                                ToolStripProgressBar1.Value = 10
                                ToolStripProgressBar1.Visible = True
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel1.Visible = True
                                ToolStripStatusLabel1.Text = "Loading Volume..."
                                PvGetSquelch()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 3 Then
                            If Not Bl1stBoot Then
                                ' An echo with 14 03 confirms squelch, which moves the bar to 20
                                ' and sends the mode query.
                                ToolStripProgressBar1.Value = 20
                                ToolStripStatusLabel1.Text = "Loading Squelch..."
                                PvGetMode()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H6 Then
                            If Not Bl1stBoot Then
                                ' Here an echo with command &H6 confirms the mode, even though the
                                ' mode data reply itself is matched on &H04.
                                ToolStripProgressBar1.Value = 30
                                ToolStripStatusLabel1.Text = "Loading Mode..."
                                PvGetRfPower()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = 10 Then
                            If Not Bl1stBoot Then
                                ' An echo with 14 0A confirms RF power, which moves the bar to 40
                                ' and sends the frequency query.
                                ToolStripProgressBar1.Value = 40
                                ToolStripStatusLabel1.Text = "Loading RF Power..."
                                PvGetFreq()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H3 Then
                            If Not Bl1stBoot Then
                                ' An echo with command &H03 confirms the frequency. The bar goes
                                ' to 50 and PvSetRxCall1 is called, and the status block then
                                ' moves the bar on to 60 in the same call.
                                ToolStripProgressBar1.Value = 50
                                ToolStripStatusLabel1.Text = "Loading Frequency..."
                                PvSetRxCall1()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H15 And BytRxBufRig1(5) = 2 Then
                            ' A confirmed signal request does nothing further. The jump lands at
                            ' the end of this OK branch, and only the status block below runs.
                            GoTo lblJumpSearch253Id51
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then
                            ' The echo of the first RxCall request (&H20 00 00 01) sets the bar to
                            ' 60 and calls PvSetRxCall2. The status block then lifts 60 to 80, so
                            ' the next echo finds the bar already past this stage.
                            If Not Bl1stBoot Then
                                ToolStripProgressBar1.Value = 60
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                PvSetRxCall2()
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then
                            If Not Bl1stBoot Then
                                ' The echo of the second RxCall request sets the bar to 80 and
                                ' calls PvSetRxCall3. The status block then lifts the bar to 100
                                ' in the same call.
                                ToolStripProgressBar1.Value = 80
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                PvSetRxCall3()
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then
                            If Not Bl1stBoot Then
                                ' The third echo completes loading directly. Bl1stBoot is set
                                ' here, so the status block below is skipped in this call and its
                                ' Case 100 completion does not also run.
                                ToolStripProgressBar1.Value = 100
                                ToolStripStatusLabel1.Text = "Loading Completed."
                                ButtonPttOnOff.Enabled = True 'PTT ComboBox
                                PanelPTTLock.Enabled = True
                                ButtonPowerOnOff.Enabled = True 'Power
                                ButtonConnect.Text = "Disconnect"
                                ButtonConnect.Enabled = True
                                Bl1stBoot = True
                                'Drオプションモードスタート
                                'Drオプション設定の自動読み込み設定
                                If Not BlTrial Then
                                    ' Show is modeless, so the DR restore and the timer test below
                                    ' run while the dialog is open.
                                    DialogDrSet.Show()
                                End If
                                If StrOptionSelectDr = "1" Then
                                    RadioButtonModeDr.Checked = True
                                End If
                                If Not RadioButtonModeDv.Checked And Not RadioButtonModeDr.Checked Then
                                    TimerGetSignal.Enabled = True
                                End If
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then
                            ' The same requests ending in &H00 drive the reset chain. &H00 leads
                            ' to PvResetRxcall2, &H01 to PvResetRxcall3, and &H02 ends the chain.
                            ' MsgBox is modal, so the next reset request goes out only after the
                            ' box is closed.
                            MsgBox("OK出力解除1")
                            PvResetRxcall2()
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then
                            MsgBox("OK出力解除2")
                            PvResetRxcall3()
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then
                            MsgBox("OK出力解除3")
                        End If
lblJumpSearch253Id51:
                    ElseIf BytRxBufRig1(IntSearch253_1 + 0) = &HFE And BytRxBufRig1(IntSearch253_1 + 1) = &HFE And BytRxBufRig1(IntSearch253_1 + 2) = &HE0 And BytRxBufRig1(IntSearch253_1 + 3) = intCivAdress And BytRxBufRig1(IntSearch253_1 + 4) = &HFA And BytRxBufRig1(IntSearch253_1 + 5) = &HFD Then
                        ' Tested only when the OK test above failed, at the same second-frame
                        ' offset. An NG reply there goes straight to the status block.
                        GoTo lblJumpSearch253Id51End
                    ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 And BytRxBufRig1(9) = &HFE And BytRxBufRig1(10) = &HFE And BytRxBufRig1(11) = &HE0 And BytRxBufRig1(12) = intCivAdress And BytRxBufRig1(13) = &HFB And BytRxBufRig1(14) = &HFD Then
                        'ID-51Plusは3つ同時に来るため
                        Try
                            TimerResetRxCall.Enabled = False
                            SerialPort1.Close()
                            System.Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
                            System.Array.Clear(BytRxBufRig2, 0, BytRxBufRig2.Length)
                            IntSelectBuffer = 1
                        Catch
                        End Try
                    Else
                        If Not Bl1stBoot Then
                            ' Same retry rule as the other radio: the bar value picks which query
                            ' to send again. These values must stay in step with the ones set in
                            ' the branches above and in the update below.
                            Select Case ToolStripProgressBar1.Value
                                Case 0
                                    PvGetVolume()
                                Case 10
                                    PvGetSquelch()
                                Case 20
                                    PvGetMode()
                                Case 30
                                    PvGetRfPower()
                                Case 40
                                    PvGetFreq()
                                Case 50
                                    PvSetRxCall1()
                                Case 60
                                    PvSetRxCall2()
                                Case 80
                                    PvSetRxCall3()
                            End Select
                        End If
                    End If
lblJumpSearch253Id51End:
                    ' Runs after every ID-51 branch, including the NG jump. It sets the status
                    ' text from the bar value, and for 50, 60 and 80 it also moves the bar
                    ' forward.
                    If Not Bl1stBoot Then
                        Select Case ToolStripProgressBar1.Value
                            ' At 0 nothing changes, so the status text and the bar's visibility
                            ' stay as they were before the first stage.
                            Case 0
                            Case 10
                                ' Assigning the value the bar already holds changes nothing. These
                                ' cases only refresh visibility and text.
                                ToolStripProgressBar1.Value = 10
                                ToolStripProgressBar1.Visible = True
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel1.Visible = True
                                ToolStripStatusLabel1.Text = "Loading Volume..."
                            Case 20
                                ToolStripProgressBar1.Value = 20
                                ToolStripStatusLabel1.Text = "Loading Squelch..."
                            Case 30
                                ToolStripProgressBar1.Value = 30
                                ToolStripStatusLabel1.Text = "Loading Mode..."
                            Case 40
                                ToolStripProgressBar1.Value = 40
                                ToolStripStatusLabel1.Text = "Loading RF Power..."
                            Case 50
                                ToolStripProgressBar1.Value = 50
                                ToolStripStatusLabel1.Text = "Loading Frequency..."
                                ' On the ID-51 path the bar moves ahead here without waiting for a
                                ' reply. A pass at 50 leaves it at 60, a pass at 60 leaves 80, and
                                ' a pass at 80 leaves 100. The next unmatched frame then re-sends
                                ' the later stage's query, not the one just shown.
                                ToolStripProgressBar1.Value = 60
                            Case 60
                                ToolStripProgressBar1.Value = 60
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                ToolStripProgressBar1.Value = 80
                            Case 80
                                ToolStripProgressBar1.Value = 80
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                ToolStripProgressBar1.Value = 100
                            ' Reached when an earlier pass moved the bar to 100. Loading is
                            ' completed from the bar value alone, with no reply checked. Setting
                            ' Bl1stBoot stops all later stage handling.
                            Case 100
                                ToolStripStatusLabel1.Text = "Loading Completed."
                                ButtonPttOnOff.Enabled = True 'PTT ComboBox
                                PanelPTTLock.Enabled = True
                                ButtonPowerOnOff.Enabled = True 'Power
                                ButtonConnect.Text = "Disconnect"
                                ButtonConnect.Enabled = True
                                ' Of the completion blocks in this method, only this one and the
                                ' IntTaskPass 8 case enable the setting menu.
                                StationWatcherSToolStripMenuItem.Enabled = True 'Setting Menu
                                Bl1stBoot = True
                                'Drオプションモードスタート
                                'Drオプション設定の自動読み込み設定
                                If Not BlTrial Then
                                    DialogDrSet.Show()
                                End If
                                If StrOptionSelectDr = "1" Then
                                    RadioButtonModeDr.Checked = True
                                End If
                                If Not RadioButtonModeDv.Checked And Not RadioButtonModeDr.Checked Then
                                End If
                        End Select
                    End If
            End Select
        End If
    End Sub


End Class
