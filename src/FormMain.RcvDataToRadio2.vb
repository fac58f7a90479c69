Imports System.Net.Sockets
Imports System.IO.Ports

Partial Public Class FormMain

    ''' <summary>
    ''' This routine examines the latest reply in BytRxBufRig2 for the rig chosen in
    ''' ComboBoxSelectRig and updates the matching controls. During startup it also requests the
    ''' next value and moves the progress bar from 10 to 100.
    ''' </summary>
    Private Sub RcvDataToRadio2()

        ' Every header test below compares one buffer byte with this value, so it must equal the
        ' address the radio puts in its replies.
        Dim bytCivAdress As Byte
        ' The text box must hold a hex number from 0 to FF. Other text, or a larger number, throws
        ' here outside any Try, before any frame is examined.
        bytCivAdress = Convert.ToInt32(Me.TextBoxCivadress.Text, 16)

        ' The array is created anew on every call, so digits never carry over between frames.
        Dim intFreqDigits(20) As Integer
        ' Countdown index for assembling the frequency text. Each For loop sets its own start, so
        ' no value carries over from an earlier use.
        Dim DatNum As Integer

        ' Index for the terminator search only. It is not read again after that loop.
        Dim intNum As Integer

        ' The loop looks for the 253 terminator in the first 255 bytes and keeps the index just
        ' past it, where a following frame would start. Example: a terminator at index 7 gives 8.
        ' If no 253 is found, IntSearch253_2 keeps its value from an earlier call. The buffer must
        ' hold at least 255 bytes.
        For intNum = 0 To 254
            '終端コード位置保存
            If BytRxBufRig2(intNum) = 253 Then
                ' The index is stored and then raised by one, so the result points past the
                ' terminator. A terminator at index 254 gives 255, and the later IntSearch253_2 +
                ' 5 tests then read index 260, so the buffer must be long enough for that.
                IntSearch253_2 = intNum
                IntSearch253_2 += 1
                ' Only the first 253 counts. In a buffer holding several frames, the value points
                ' at the start of the second one.
                Exit For
            End If
        Next

        ' Only buffers whose first byte is 0xFE are handled; anything else is dropped without
        ' notice. This holds even in the second rig branch, whose headers are matched further into
        ' the buffer.
        If BytRxBufRig2(0) = 254 Then

            ' The chosen rig decides where headers sit in BytRxBufRig2. The RIG_ID51P1P2 branch
            ' reads them from byte 0, and the RIG_ID51 branch reads most of them from byte 6 or 7.
            Select Case ComboBoxSelectRig.Text

                ' The If/ElseIf chain below tests reply kinds in a fixed order, and the first
                ' matching header wins. A buffer that fits two patterns is handled only by the
                ' earlier test.
                Case RIG_ID51P1P2

                    ' Each condition uses And, which does not short-circuit, so every byte index
                    ' named in it is read even after an earlier comparison fails. All of those
                    ' indices must lie inside the buffer. A reply is recognised by two 0xFE bytes,
                    ' then 0xE0, then the radio address from the text box, then the command bytes.
                    If BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H14 And BytRxBufRig2(5) = &H1 Then

                        ' A failure anywhere in this block skips the rest of it. IntTaskPass,
                        ' BlTaskPassed and the squelch request are left as they were.
                        Try

                            ' Declared inside the Try, so each volume reply starts from a fresh
                            ' variable.
                            Dim strVolume As String
                            ' Starts empty, and Decimal.Parse throws on an empty string. A value
                            ' that no arm assigns therefore ends in the Catch rather than reaching
                            ' the control.
                            strVolume = ""

                            ' The combo box text is read again here. It picks both the buffer and
                            ' the byte positions the value comes from.
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' With byte 6 zero, the value is only byte 7's hex digits.
                                    ' Convert.ToString with base 16 drops leading zeros, so 0x05
                                    ' gives "5" and 0x45 gives "45".
                                    If BytRxBufRig2(6) = 0 Then
                                        strVolume = Convert.ToString(BytRxBufRig2(7), 16)
                                    ElseIf BytRxBufRig2(6) >= 1 Then
                                        ' Byte 7 is turned into two decimal digits by formatting
                                        ' it in hex, and byte 6 supplies the hundreds. With a
                                        ' String on one side and a number on the other, + adds
                                        ' numerically and does not concatenate. Example: byte 6 =
                                        ' 0x01 and byte 7 = 0x28 give "28" + 100 = 128. A digit
                                        ' A–F in byte 7 makes the conversion fail and lands in the
                                        ' Catch.
                                        strVolume = Convert.ToString(BytRxBufRig2(7), 16) + BytRxBufRig2(6) * 100
                                    End If
                                Case RIG_ID51
                                    ' The same hundreds-plus-two-digits reading, taken from bytes
                                    ' 13 and 14 of BytRxBufRig1 instead.
                                    If BytRxBufRig1(13) = 0 Then
                                        strVolume = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= 1 Then
                                        strVolume = Convert.ToString(BytRxBufRig1(14), 16) + BytRxBufRig1(13) * 100
                                    End If
                            End Select

                            ' The controls are enabled before the value is set, so they stay
                            ' enabled even when the parse or the assignment below throws.
                            Me.NumericUpDownVolume.Enabled = True
                            Me.CheckBoxVolMute.Enabled = True
                            ' Setting Value outside the control's Minimum–Maximum range throws.
                            ' The Catch only shows the message, so IntTaskPass is not advanced and
                            ' squelch is not requested from here.
                            Me.NumericUpDownVolume.Value = Decimal.Parse(strVolume)

                            ' IntTaskPass records the last step completed, from 1 for volume to 5
                            ' for frequency. The FB FD branch reads it to choose the request sent
                            ' next.
                            IntTaskPass = 1
                            ' This routine sets the flag True after each completed step and never
                            ' sets it back to False.
                            BlTaskPassed = True

                            'スレッドを開始する
                            PvGetSquelch()


                        Catch ex As Exception

                            ' MsgBox holds this routine until the user closes it. Nothing is sent
                            ' afterwards, so the next request must come from a later frame.
                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H14 And BytRxBufRig2(5) = &H3 Then

                        ' As in the volume block, a failure leaves IntTaskPass at its previous
                        ' value and no mode request is sent.
                        Try
                            Dim strSquelch As String
                            ' Empty until an arm below assigns it. An empty string makes
                            ' Decimal.Parse throw into the Catch.
                            strSquelch = ""

                            ' Squelch controls are enabled first, so a failed parse still leaves
                            ' them usable.
                            Me.NumericUpDownSquelch.Enabled = True
                            Me.RadioButtonSqOpen.Enabled = True
                            Me.RadioButtonSqAuto.Enabled = True

                            ' Bytes 6 and 7 of BytRxBufRig2, or bytes 13 and 14 of BytRxBufRig1,
                            ' carry the reading, chosen by the combo box text.
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    If BytRxBufRig2(6) = 0 Then
                                        ' Squelch uses the same hundreds-plus-two-digits encoding
                                        ' as volume. Example: 0x00, 0x05 give 5.
                                        strSquelch = Convert.ToString(BytRxBufRig2(7), 16)
                                    ElseIf BytRxBufRig2(6) >= 1 Then
                                        ' Example: byte 6 = 0x01 and byte 7 = 0x00 give "0" + 100
                                        ' = 100.
                                        strSquelch = Convert.ToString(BytRxBufRig2(7), 16) + BytRxBufRig2(6) * 100
                                    End If
                                Case RIG_ID51
                                    ' RIG_ID51 takes the squelch hundreds from byte 13 and the
                                    ' digits from byte 14 of BytRxBufRig1.
                                    If BytRxBufRig1(13) = 0 Then
                                        strSquelch = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= 1 Then
                                        strSquelch = Convert.ToString(BytRxBufRig1(14), 16) + BytRxBufRig1(13) * 100
                                    End If


                            End Select

                            ' A reading with a hex letter in byte 7 fails either in the addition
                            ' above or in Decimal.Parse here. Both cases end in the Catch before
                            ' IntTaskPass moves on.
                            Me.NumericUpDownSquelch.Value = Decimal.Parse(strSquelch)

                            ' Step 2 makes the FB FD handler below show "Loading Squelch..." with
                            ' the bar at 20 and request the mode.
                            IntTaskPass = 2
                            BlTaskPassed = True


                            'スレッドを開始する
                            PvGetMode()

                        Catch ex As Exception

                            ' Reached on a parse or range failure. The mode is not requested from
                            ' here.
                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H4 Then

                        ' Mode replies are recognised by 0x04 at byte 4 alone. Byte 5 is then read
                        ' as the first half of the mode pair, not as a command byte.
                        Try

                            ' All four mode buttons are enabled before the pair is examined, so
                            ' they become usable even when the pair matches none of the cases.
                            Me.RadioButtonModeFm.Enabled = True
                            Me.RadioButtonModeDv.Enabled = True
                            Me.RadioButtonModeFmN.Enabled = True
                            Me.RadioButtonModeDr.Enabled = True

                            ' A mode byte of 5 with 1 selects FM, 5 with 2 selects FM-N, and
                            ' &H17 with 1 selects DV. Any other pair leaves the mode
                            ' buttons unchanged, and a reply never selects DR.
                            Select Case ComboBoxSelectRig.Text
                                ' RIG_ID51P1P2 takes the pair from bytes 5 and 6 of BytRxBufRig2.
                                Case RIG_ID51P1P2
                                    ' Example: bytes 5–6 = 0x05, 0x01 check FM.
                                    If BytRxBufRig2(5) = 5 And BytRxBufRig2(6) = 1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig2(5) = &H17 And BytRxBufRig2(6) = 1 Then
                                        ' Example: bytes 5–6 = 0x17, 0x01 check DV.
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig2(5) = 5 And BytRxBufRig2(6) = 2 Then
                                        ' Example: bytes 5–6 = 0x05, 0x02 check FM-N.
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                                ' RIG_ID51 takes the pair from bytes 11 and 12 of BytRxBufRig1 and
                                ' tests the same three pairs.
                                Case RIG_ID51
                                    If BytRxBufRig1(11) = 5 And BytRxBufRig1(12) = 1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H17 And BytRxBufRig1(12) = 1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig1(11) = 5 And BytRxBufRig1(12) = 2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                            End Select

                            ' Step 3 makes the FB FD handler show "Loading Mode..." at 30 and
                            ' request RF power.
                            IntTaskPass = 3
                            BlTaskPassed = True


                            'スレッドを開始する
                            PvGetRfPower()

                        Catch ex As Exception

                            ' Only the Enabled and Checked assignments above can have thrown to
                            ' reach here.
                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H14 And BytRxBufRig2(5) = &HA Then

                        ' The RF power reading uses the same layout as volume. It is compared
                        ' against ranges instead of parsed, so no parse step can fail in this
                        ' block.
                        Try

                            ' All five power buttons are enabled before the ranges are tested, so
                            ' they are usable even when no range matches.
                            Me.RadioButtonRfHigh.Enabled = True
                            Me.RadioButtonRfMid.Enabled = True
                            Me.RadioButtonRfLow2.Enabled = True
                            Me.RadioButtonRfLow1.Enabled = True
                            Me.RadioButtonRfSLow.Enabled = True

                            Select Case ComboBoxSelectRig.Text
                                '335出力数値
                                '0(無変換)10進数ちょうど この場合は(100)を消す
                                'Hi5 4CH 5-85 84-153
                                'Mid 84-153
                                'Low2 2-83
                                'Low1 1-2
                                'Slow 0-1

                                Case RIG_ID51P1P2

                                    ' Byte 6 is the hundreds and byte 7 holds two decimal digits,
                                    ' compared in hex so that 0x55 means 55. A byte cannot equal 1
                                    ' and 2 at once, so the Xor below is true exactly when byte 6
                                    ' is 1 or 2. The first matching branch wins: 205–255 High,
                                    ' 154–199 and 256–299 Mid, 102–153 Low2, 051–099 Low1, 000–032
                                    ' SLow. Readings outside these ranges leave the selection
                                    ' unchanged.
                                    If BytRxBufRig2(6) = &H2 And (BytRxBufRig2(7) >= &H5 And BytRxBufRig2(7) <= &H55) Then
                                        ' Example: bytes 6–7 = 0x02, 0x30 read as 230, inside
                                        ' 205–255, and check High.
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig2(6) = &H1 Xor BytRxBufRig2(6) = &H2) And (BytRxBufRig2(7) >= &H54 And BytRxBufRig2(7) <= &H99) Then
                                        ' Example: 0x01, 0x60 read as 160 and check Mid. 0x02,
                                        ' 0x60 read as 260 and also check Mid, because 0x60 is
                                        ' above High's limit of 0x55.
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig2(6) = &H1 And (BytRxBufRig2(7) >= &H2 And BytRxBufRig2(7) <= &H53) Then
                                        ' Example: 0x01, 0x20 read as 120 and check Low2.
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig2(6) <= &H1 And (BytRxBufRig2(7) >= &H51 And BytRxBufRig2(7) <= &H99) Then
                                        ' Byte 6 may be 0 or 1 here. A 1 with 0x51–0x53 was
                                        ' already taken by Low2, and a 1 with 0x54 or more by Mid.
                                        ' Example: 0x00, 0x75 read as 75 and check Low1.
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) <= &H32 Then
                                        ' Example: 0x00, 0x10 read as 10 and check SLow. 0x00,
                                        ' 0x40 falls in no range and leaves the buttons unchanged.
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If

                                ' RIG_ID51 applies the same ranges to bytes 13 and 14 of
                                ' BytRxBufRig1.
                                Case RIG_ID51

                                    If BytRxBufRig1(13) = &H2 And (BytRxBufRig1(14) >= &H5 And BytRxBufRig1(14) <= &H55) Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig1(13) = &H1 Xor BytRxBufRig1(13) = &H2) And (BytRxBufRig1(14) >= &H54 And BytRxBufRig1(14) <= &H99) Then
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H1 And (BytRxBufRig1(14) >= &H2 And BytRxBufRig1(14) <= &H53) Then
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig1(13) <= &H1 And (BytRxBufRig1(14) >= &H51 And BytRxBufRig1(14) <= &H99) Then
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H0 And BytRxBufRig1(14) <= &H32 Then
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If


                            End Select

                            ' Step 4 makes the FB FD handler show "Loading RF Power..." at 40 and
                            ' request the frequency.
                            IntTaskPass = 4
                            BlTaskPassed = True


                            'スレッドを開始する
                            PvGetFreq()

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H3 Then

                        ' A byte with a hex letter, an empty result or an out-of-range value ends
                        ' in the Catch. None of the later controls or timers are then enabled.
                        Try

                            ' Loop index for copying the three frequency bytes.
                            Dim i As Integer

                            ' Only positions 7 to 9 of intFreqDigits are filled here. Every other
                            ' entry of the fresh array is still 0.
                            For i = 7 To 9

                                ' Hex() yields the byte's hex digits, and storing them in an
                                ' Integer reads them as decimal, so 0x47 becomes 47. A byte with a
                                ' digit A–F makes this conversion throw into the Catch.
                                intFreqDigits(i) = Hex(BytRxBufRig2(i))

                            Next

                            Dim strFreq As String
                            ' The text is parsed with Decimal.Parse, which uses the current
                            ' culture's separator. The "." inserted before byte 7 acts as a
                            ' decimal point only where that separator is ".".
                            strFreq = ""
                            ' Frequency controls are enabled before parsing, so a failure below
                            ' still leaves them enabled.
                            Me.NumericUpDownFreq.Enabled = True
                            Me.ButtonTuning.Enabled = True

                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' The frequency text is built from byte 9, then byte 8, then a
                                    ' point and byte 7, each padded to two digits. Example: bytes
                                    ' 7–9 = 0x50, 0x05, 0x04 give "0405.50".
                                    For DatNum = 9 To 7 Step -1
                                        Select Case DatNum
                                            Case 7
                                                ' Pads the part after the point by hand, so 5
                                                ' becomes ".05" and 50 becomes ".50".
                                                If intFreqDigits(DatNum) < 10 Then
                                                    strFreq = strFreq & "." & "0" & CStr(intFreqDigits(DatNum))
                                                Else
                                                    strFreq = strFreq & "." & CStr(intFreqDigits(DatNum))
                                                End If
                                            Case 8, 9
                                                ' Each value comes from two decimal digits, so it is
                                                ' at most 99 and the "00" format always yields two
                                                ' characters. Example: 4 becomes "04".
                                                strFreq = strFreq & intFreqDigits(DatNum).ToString("00")
                                        End Select
                                    Next
                                ' RIG_ID51 builds the text the same way from positions 15, 14 and
                                ' 13.
                                Case RIG_ID51

                                    ' Counts down so that positions 15 and 14 come before the
                                    ' point and position 13 comes after it.
                                    For DatNum = 15 To 13 Step -1
                                        Select Case DatNum
                                            Case 13
                                                If intFreqDigits(DatNum) < 10 Then
                                                    strFreq = strFreq & "." & "0" & CStr(intFreqDigits(DatNum))
                                                Else
                                                    strFreq = strFreq & "." & CStr(intFreqDigits(DatNum))
                                                End If
                                            Case 14, 15
                                                strFreq = strFreq & intFreqDigits(DatNum).ToString("00")
                                        End Select
                                    Next

                            End Select


                            '値をセットする
                            Me.NumericUpDownFreq.Value = Decimal.Parse(strFreq)
                            '''ADD 影響が及ばないようにDRモードの時は前の周波数を変えない 20150619
                            If Not Me.RadioButtonModeDr.Checked Then
                                ' DR前周波数保持
                                intPrevFreq = Decimal.Parse(strFreq)
                            End If

                            ''取得完了処理
                            BlTaskPassed = True
                            ' Step 5 makes the FB FD handler show "Loading Frequency..." at 50 and
                            ' send the first receive-call setting.
                            IntTaskPass = 5

                            ''コントロール設定
                            Me.CheckBoxChMemo.Enabled = True
                            ' The channel-memo and transmit time-out controls are enabled only
                            ' once the frequency, the last value read, has been applied.
                            Me.CheckBoxTxTot.Enabled = True
                            Me.NumericUpDownTxTot.Enabled = True
                            Me.ButtonTotRestart.Enabled = True

                            ''初期設定完了
                            BlDvRxCallReceived = True
                            ' Frequency is the last value read by this chain. The receive-call
                            ' timer is started only after it parses and is set without error.
                            TimerSetRxCall.Enabled = True
                            ' TimerTaskClick starts together with the receive-call timer, after
                            ' the same successful parse.
                            TimerTaskClick.Enabled = True

                        Catch ex As Exception

                            ' On failure, the receive-call and task timers stay off and
                            ' BlDvRxCallReceived is not set.
                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H15 And BytRxBufRig2(5) = &H2 Then

                        ' This reply is not decoded here. The whole buffer goes to
                        ' RcvDataToRadioSignal.
                        Try

                            ' Invoke passes the buffer as the single argument, so the delegate
                            ' must take exactly one parameter that the byte array fits.
                            Dim dlgSignal As New Delegate_RcvDataToRadioSignal(AddressOf RcvDataToRadioSignal)
                            ' Invoke runs the display routine on the form's thread and waits for
                            ' it to return before this routine goes on.
                            Me.Invoke(dlgSignal, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            ' Control.Invoke rethrows an exception raised in the invoked routine,
                            ' so a failure inside the display routine is also shown here.
                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H0 And BytRxBufRig2(6) = &H1 Then

                        ' Bytes 4–6 = 20 00 01 mark call data, which is decoded by
                        ' RcvDataToRadioDvRxCallData.
                        Try

                            Dim dlgCallData As New Delegate_RcvDataToRadioDvRxCallData(AddressOf RcvDataToRadioDvRxCallData)
                            ' The array reference is passed, not a copy, so the routine reads
                            ' whatever BytRxBufRig2 holds while it runs.
                            Me.Invoke(dlgCallData, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H1 And BytRxBufRig2(6) = &H1 Then

                        ' Bytes 4–6 = 20 01 01 mark a call message, handed to
                        ' RcvDataToRadioDvRxCallMessage.
                        Try

                            Dim dlgCallMessage As New Delegate_RcvDataToRadioDvRxCallMessage(AddressOf RcvDataToRadioDvRxCallMessage)
                            Me.Invoke(dlgCallMessage, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H2 And BytRxBufRig2(6) = &H1 Then

                        ' Bytes 4–6 = 20 02 01 mark call status, handed to
                        ' RcvDataToRadioDvRxCallStatus.
                        Try

                            Dim dlgCallStatus As New Delegate_RcvDataToRadioDvRxCallStatus(AddressOf RcvDataToRadioDvRxCallStatus)
                            Me.Invoke(dlgCallStatus, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &HFB And BytRxBufRig2(5) = &HFD Then

                        '''''起動時処理 スレッド選択
                        Select Case IntTaskPass
                            ' This is reached on a frame whose bytes 4–5 are FB FD. The step
                            ' recorded in IntTaskPass picks the bar value, the label and the next
                            ' request, in the order volume, squelch, mode, RF power, frequency,
                            ' then the three receive-call settings.
                            Case 1
                                ' Once Bl1stBoot is True, every case here does nothing. After
                                ' startup, an FB FD frame only reaches the BytRxBufRig1 checks
                                ' below.
                                If Bl1stBoot = False Then
                                    ' The bar and label report the step just finished, while the
                                    ' call at the end asks for the next value.
                                    ToolStripProgressBar1.Value = 10
                                    ToolStripProgressBar1.Visible = True
                                    ToolStripStatusLabel1.Text = ""
                                    ' The label is cleared and shown before its text is set, so it
                                    ' becomes visible at the first startup step.
                                    ToolStripStatusLabel1.Visible = True
                                    ToolStripStatusLabel1.Text = "Loading Volume..."
                                    PvGetSquelch()
                                End If
                            ' Steps 2 to 4 follow the same pattern: relabel, move the bar by 10
                            ' and send the next read request.
                            Case 2
                                If Bl1stBoot = False Then
                                    ' Bar 20 is also the value that the retry in the final Else
                                    ' maps to the mode request.
                                    ToolStripProgressBar1.Value = 20
                                    ToolStripStatusLabel1.Text = "Loading Squelch..."
                                    PvGetMode()
                                End If
                            Case 3
                                If Bl1stBoot = False Then
                                    ' At 30, a lost reply is retried with PvGetRfPower by the
                                    ' final Else.
                                    ToolStripProgressBar1.Value = 30
                                    ToolStripStatusLabel1.Text = "Loading Mode..."
                                    PvGetRfPower()
                                End If
                            Case 4
                                If Bl1stBoot = False Then
                                    ' At 40, the final Else retries with PvGetFreq.
                                    ToolStripProgressBar1.Value = 40
                                    ToolStripStatusLabel1.Text = "Loading RF Power..."
                                    PvGetFreq()
                                End If
                            Case 5
                                If Bl1stBoot = False Then
                                    ' From step 5 on, the calls are PvSetRxCall1 to PvSetRxCall3
                                    ' and the bar goes to 50, 60 and 80.
                                    ToolStripProgressBar1.Value = 50
                                    ToolStripStatusLabel1.Text = "Loading Frequency..."

                                    'スレッドを開始する
                                    PvSetRxCall1()
                                End If
                            Case 6
                                If Bl1stBoot = False Then
                                    ' The bar skips 70. The retry map in the final Else has no 70
                                    ' case either.
                                    ToolStripProgressBar1.Value = 60
                                    ToolStripStatusLabel1.Text = "Loading Option1..."

                                    'スレッドを開始する
                                    PvSetRxCall2()
                                End If
                            Case 7
                                If Bl1stBoot = False Then
                                    ' Step 7 uses the same label as step 6 and moves the bar to
                                    ' 80.
                                    ToolStripProgressBar1.Value = 80
                                    ToolStripStatusLabel1.Text = "Loading Option1..."

                                    'スレッドを開始する
                                    PvSetRxCall3()
                                End If
                            ' Step 8 sends no further request. It only enables the remaining
                            ' controls and ends startup.
                            Case 8

                                If Bl1stBoot = False Then
                                    ' Step 8 ends startup. Transmit, power and connect controls
                                    ' are enabled. TimerGetSignal starts only when neither DV nor
                                    ' DR is selected.
                                    ToolStripProgressBar1.Value = 100
                                    ToolStripStatusLabel1.Text = "Loading Completed."

                                    ' The PTT button and its lock panel are enabled together, only
                                    ' when startup completes.
                                    Me.ButtonPttOnOff.Enabled = True
                                    Me.PanelPTTLock.Enabled = True
                                    Me.ButtonPowerOnOff.Enabled = True
                                    ' The connect button now reads Disconnect and is enabled
                                    ' again.
                                    ButtonConnect.Text = "Disconnect"
                                    ButtonConnect.Enabled = True
                                    ' This completion path enables
                                    ' StationWatcherSToolStripMenuItem, which the BytRxBufRig1
                                    ' completion below does not.
                                    StationWatcherSToolStripMenuItem.Enabled = True

                                    ' From here on, every block guarded by Bl1stBoot = False is
                                    ' skipped. Later frames only update controls or go to the
                                    ' display routines.
                                    Bl1stBoot = True

                                    ' DialogDrSet opens only when BlTrial is False. Show is
                                    ' modeless, so the DR and timer checks below run while the
                                    ' dialog is open.
                                    If BlTrial = False Then
                                        DialogDrSet.Show()
                                    End If

                                    'DRモードに設定
                                    If StrOptionSelectDr = "1" Then
                                        ' DR is set only from the StrOptionSelectDr setting. It is
                                        ' applied after the mode read from the radio, so it
                                        ' replaces that mode.
                                        Me.RadioButtonModeDr.Checked = True
                                    End If

                                    ' This is checked after the DR option is applied, so choosing
                                    ' DR there also keeps TimerGetSignal off.
                                    If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                        TimerGetSignal.Enabled = True
                                    End If

                                End If

                        End Select

                        ' After the IntTaskPass switch, the next request is also chosen from
                        ' BytRxBufRig1. Its header has the radio address before 0xE0, the reverse
                        ' of the replies matched above.
                        If BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = bytCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' These are the same progress steps as the IntTaskPass cases,
                                ' chosen here from the header in BytRxBufRig1. Both chains run for
                                ' the same FB FD frame, so each can report a step and send its
                                ' next request.
                                ToolStripProgressBar1.Value = 10
                                ToolStripProgressBar1.Visible = True
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel1.Visible = True
                                ToolStripStatusLabel1.Text = "Loading Volume..."
                                ' Squelch is requested when BytRxBufRig1 holds the volume header.
                                PvGetSquelch()
                            End If

                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = bytCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &H3 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' A squelch header in BytRxBufRig1 moves the bar to 20 and
                                ' requests the mode.
                                ToolStripProgressBar1.Value = 20
                                ToolStripStatusLabel1.Text = "Loading Squelch..."
                                PvGetMode()
                            End If

                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = bytCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H6 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' Here 0x06 at byte 4 leads from mode to RF power, whereas the
                                ' mode replies above are matched on 0x04.
                                ToolStripProgressBar1.Value = 30
                                ToolStripStatusLabel1.Text = "Loading Mode..."
                                PvGetRfPower()
                            End If

                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = bytCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &HA Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The RF power header 14 0A leads to the frequency request.
                                ToolStripProgressBar1.Value = 40
                                ToolStripStatusLabel1.Text = "Loading RF Power..."
                                PvGetFreq()
                            End If

                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = bytCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H3 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The frequency header 0x03 leads to the first receive-call
                                ' setting.
                                ToolStripProgressBar1.Value = 50
                                ToolStripStatusLabel1.Text = "Loading Frequency..."
                                'スレッドを開始する
                                PvSetRxCall1()
                            End If


                            '''''起動時処理 スレッド選択
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = bytCivAdress And BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H15 And BytRxBufRig1(5) = &H2 Then

                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' This test reads only bytes 4–7 of BytRxBufRig1, with no FE FE or
                                ' address check. The pattern 20 00 00 01 leads to the second
                                ' receive-call setting.
                                ToolStripProgressBar1.Value = 60
                                ' The label is the same for the second and third settings in this
                                ' chain.
                                ToolStripStatusLabel1.Text = "Loading Option1..."

                                'スレッドを開始する
                                PvSetRxCall2()
                            End If

                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The pattern 20 01 00 01 leads to the third setting, with the bar
                                ' at 80.
                                ToolStripProgressBar1.Value = 80
                                ToolStripStatusLabel1.Text = "Loading Option1..."

                                'スレッドを開始する
                                PvSetRxCall3()
                            End If

                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The pattern 20 02 00 01 completes startup, in the same way as
                                ' IntTaskPass step 8.
                                ToolStripProgressBar1.Value = 100
                                ToolStripStatusLabel1.Text = "Loading Completed."
                                Me.ButtonPttOnOff.Enabled = True
                                Me.PanelPTTLock.Enabled = True
                                Me.ButtonPowerOnOff.Enabled = True
                                ButtonConnect.Text = "Disconnect"
                                ButtonConnect.Enabled = True

                                ' The flag is set before the dialog and the timer check, so no
                                ' later frame can restart a startup step.
                                Bl1stBoot = True

                                ' Same modeless dialog as in step 8, opened only when BlTrial is
                                ' False.
                                If BlTrial = False Then
                                    DialogDrSet.Show()
                                End If

                                ' No DR option is applied on this path before the test, so only
                                ' the mode read from the radio decides whether TimerGetSignal
                                ' starts.
                                If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                    TimerGetSignal.Enabled = True
                                End If

                            End If

                            '''''起動時処理 スレッド選択
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then

                            ' Each of these three 20 xx 00 00 patterns shows a message. The first
                            ' two also call PvResetRxcall2 and PvResetRxcall3 in turn.
                            MsgBox("OK出力解除1")
                            ' MsgBox blocks until it is dismissed, so PvResetRxcall2 is sent only
                            ' after the user closes the message.
                            PvResetRxcall2()

                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then

                            MsgBox("OK出力解除2")
                            ' The second acknowledgement leads to PvResetRxcall3 in the same way.
                            PvResetRxcall3()

                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And BytRxBufRig1(7) = &H0 Then

                            ' The third acknowledgement ends this chain, and nothing further is
                            ' sent.
                            MsgBox("OK出力解除3")

                        End If

                    ElseIf BytRxBufRig2(IntSearch253_2 + 0) = &HFE And BytRxBufRig2(IntSearch253_2 + 1) = &HFE And BytRxBufRig2(IntSearch253_2 + 2) = &HE0 And BytRxBufRig2(IntSearch253_2 + 3) = bytCivAdress And BytRxBufRig2(IntSearch253_2 + 4) = &HFA And BytRxBufRig2(IntSearch253_2 + 5) = &HFD Then

                        '何もしない
                    ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H2 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H0 And BytRxBufRig2(9) = &HFE And BytRxBufRig2(10) = &HFE And BytRxBufRig2(11) = &HE0 And BytRxBufRig2(12) = bytCivAdress And BytRxBufRig2(13) = &HFB And BytRxBufRig2(14) = &HFD Then
                        ' Tested after all the patterns above, so only a buffer that matched none
                        ' of them can close the port.
                        Try

                            ' A reply holding 20 02 00 00, followed by a second frame at byte 9
                            ' ending FB FD, ends the session. The reset timer stops, the port
                            ' closes, both buffers are zeroed and IntSelectBuffer returns to 1. If
                            ' Close throws, the empty Catch skips the clearing without any
                            ' message.
                            TimerResetRxCall.Enabled = False
                            SerialPort1.Close()

                            ' Both buffers are zeroed, so any later pass finds 0 at byte 0 and
                            ' handles nothing until new data arrives.
                            System.Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
                            ' Nothing after this block in the branch reads BytRxBufRig2 again, so
                            ' clearing it here affects only later calls.
                            System.Array.Clear(BytRxBufRig2, 0, BytRxBufRig2.Length)

                            ' IntSelectBuffer is set back to 1 only after both buffers are
                            ' cleared.
                            IntSelectBuffer = 1

                        Catch
                        End Try

                    Else

                        ' While Bl1stBoot is False, any buffer not matched above triggers a retry.
                        ' After startup, such a buffer is ignored.
                        If Bl1stBoot = False Then

                            ' The progress-bar value doubles as the startup state. A frame that
                            ' matched none of the patterns above re-sends the request for the step
                            ' the bar shows. These case values must stay equal to the values the
                            ' step handlers set, or that step is never retried. At 100, or any
                            ' value not listed, nothing is sent.
                            Select Case ToolStripProgressBar1.Value
                                ' Bar 0 means no step has completed, so volume, the first value,
                                ' is requested again.
                                Case 0
                                    PvGetVolume()
                                ' Bar 10 means volume was reported, so squelch is requested again.
                                Case 10
                                    PvGetSquelch()
                                Case 20
                                    PvGetMode()
                                Case 30
                                    PvGetRfPower()
                                Case 40
                                    PvGetFreq()
                                ' Bar 50 re-sends the first receive-call setting.
                                Case 50
                                    PvSetRxCall1()
                                Case 60
                                    PvSetRxCall2()
                                ' There is no case 70. Step 7 puts the bar at 80, and 80 retries
                                ' the third setting.
                                Case 80
                                    PvSetRxCall3()
                            End Select

                        End If

                    End If

                ' This branch keeps its step state in the progress bar. Each reply handler sets
                ' the bar, and the block at the end relabels it and moves it on from 50.
                Case RIG_ID51

                    '''''前部デバイスからリプライが返ってくるまで待機'''''
                    Application.DoEvents()
                    ' The routine waits before reading the buffer, and DoEvents lets the form
                    ' process pending messages meanwhile. In this branch the reply header is
                    ' matched from byte 7 (byte 6 for mode and frequency), so every field index is
                    ' shifted compared with the first branch.
                    Delay(100)

                    ' The volume reply header is at bytes 7–12, so the reading sits at bytes 13
                    ' and 14.
                    If BytRxBufRig2(7) = &HFE And BytRxBufRig2(8) = &HFE And BytRxBufRig2(9) = &HE0 And BytRxBufRig2(10) = bytCivAdress And BytRxBufRig2(11) = &H14 And BytRxBufRig2(12) = &H1 Then

                        ' A failure skips the bar update and the squelch request, so the bar keeps
                        ' its old value for the retry map.
                        Try

                            Dim strVolume As String
                            strVolume = ""

                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' This arm reads RxBufRig at the positions used by the first
                                    ' branch.
                                    If RxBufRig(6) = 0 Then
                                        strVolume = Convert.ToString(RxBufRig(7), 16)
                                    ElseIf RxBufRig(6) >= 1 Then
                                        strVolume = Convert.ToString(RxBufRig(7), 16) + RxBufRig(6) * 100
                                    End If
                                Case RIG_ID51
                                    ' Byte 13 gives the hundreds and byte 14 the two digits.
                                    ' Example: 0x00, 0x30 give 30.
                                    If BytRxBufRig2(13) = 0 Then
                                        strVolume = Convert.ToString(BytRxBufRig2(14), 16)
                                    ElseIf BytRxBufRig2(13) >= 1 Then
                                        ' Example: 0x01, 0x05 give "5" + 100 = 105.
                                        strVolume = Convert.ToString(BytRxBufRig2(14), 16) + BytRxBufRig2(13) * 100
                                    End If
                            End Select

                            ' Controls are enabled first, as in the first branch, so they remain
                            ' enabled after a failure below.
                            Me.NumericUpDownVolume.Enabled = True
                            Me.CheckBoxVolMute.Enabled = True
                            ' An out-of-range or unparsable value throws here, before the bar
                            ' moves to 10.
                            Me.NumericUpDownVolume.Value = Decimal.Parse(strVolume)

                            IntTaskPass = 1
                            BlTaskPassed = True
                            ' Unlike the first rig branch, each handler here sets the progress bar
                            ' itself. A lost reply is then retried by the final Else for the next
                            ' item.
                            ToolStripProgressBar1.Value = 10

                            'スレッドを開始する
                            PvGetSquelch()

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(7) = &HFE And BytRxBufRig2(8) = &HFE And BytRxBufRig2(9) = &HE0 And BytRxBufRig2(10) = bytCivAdress And BytRxBufRig2(11) = &H14 And BytRxBufRig2(12) = &H3 Then

                        ' The squelch header is at bytes 7–12, and the reading is in bytes 13 and
                        ' 14.
                        Try
                            Dim strSquelch As String
                            strSquelch = ""

                            Me.NumericUpDownSquelch.Enabled = True
                            Me.RadioButtonSqOpen.Enabled = True
                            Me.RadioButtonSqAuto.Enabled = True

                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    If RxBufRig(6) = 0 Then
                                        strSquelch = Convert.ToString(RxBufRig(7), 16)
                                    ElseIf RxBufRig(6) >= 1 Then
                                        strSquelch = Convert.ToString(RxBufRig(7), 16) + RxBufRig(6) * 100
                                    End If
                                Case RIG_ID51
                                    ' Example: bytes 13–14 = 0x00, 0x08 give "8", parsed as 8.
                                    If BytRxBufRig2(13) = 0 Then
                                        strSquelch = Convert.ToString(BytRxBufRig2(14), 16)
                                    ElseIf BytRxBufRig2(13) >= 1 Then
                                        strSquelch = Convert.ToString(BytRxBufRig2(14), 16) + BytRxBufRig2(13) * 100
                                    End If
                            End Select

                            ' Pending messages are processed and Delay(50) runs before the squelch
                            ' value is applied, so other handlers can run between reading the
                            ' bytes and setting the control.
                            Application.DoEvents()
                            Delay(50)
                            Me.NumericUpDownSquelch.Value = Decimal.Parse(strSquelch)

                            IntTaskPass = 2
                            BlTaskPassed = True
                            ' Bar 20 lets the block at the end label the squelch step. It also
                            ' lets the retry map ask for the mode again if that reply is lost.
                            ToolStripProgressBar1.Value = 20

                            'スレッドを開始する
                            PvGetMode()

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(6) = &HFE And BytRxBufRig2(7) = &HFE And BytRxBufRig2(8) = &HE0 And BytRxBufRig2(9) = bytCivAdress And BytRxBufRig2(10) = &H4 Then

                        ' Mode replies in this branch start one byte earlier, at byte 6, so the
                        ' mode pair is bytes 11 and 12.
                        Try

                            ' Mode buttons are enabled before the pair is read.
                            Me.RadioButtonModeFm.Enabled = True
                            Me.RadioButtonModeDv.Enabled = True
                            Me.RadioButtonModeFmN.Enabled = True
                            Me.RadioButtonModeDr.Enabled = True

                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' In this arm, the pair is taken from RxBufRig bytes 5 and 6.
                                    If RxBufRig(5) = 5 And RxBufRig(6) = 1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf RxBufRig(5) = &H17 And RxBufRig(6) = 1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf RxBufRig(5) = 5 And RxBufRig(6) = 2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                                Case RIG_ID51


                                    ' Bytes 11 and 12 are read only after pending messages are
                                    ' processed and Delay(90) returns, so they show BytRxBufRig2
                                    ' as it is at that point.
                                    Application.DoEvents()
                                    Delay(90)

                                    ' Example: bytes 11–12 = 0x05, 0x01 check FM, 0x17, 0x01 check
                                    ' DV, and 0x05, 0x02 check FM-N.
                                    If BytRxBufRig2(11) = 5 And BytRxBufRig2(12) = 1 Then
                                        Me.RadioButtonModeFm.Checked = True

                                    ElseIf BytRxBufRig2(11) = &H17 And BytRxBufRig2(12) = 1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig2(11) = 5 And BytRxBufRig2(12) = 2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                            End Select


                            IntTaskPass = 3
                            BlTaskPassed = True
                            ' With the bar at 30, a lost RF power reply is retried through
                            ' PvGetRfPower in the final Else.
                            ToolStripProgressBar1.Value = 30


                            'スレッドを開始する
                            PvGetRfPower()

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(7) = &HFE And BytRxBufRig2(8) = &HFE And BytRxBufRig2(9) = &HE0 And BytRxBufRig2(10) = bytCivAdress And BytRxBufRig2(11) = &H14 And BytRxBufRig2(12) = &HA Then

                        ' The RF power header is at bytes 7–12. The reading in bytes 13 and 14 is
                        ' tested against the same ranges as in the first branch.
                        Try

                            Me.RadioButtonRfHigh.Enabled = True
                            Me.RadioButtonRfMid.Enabled = True
                            Me.RadioButtonRfLow2.Enabled = True
                            Me.RadioButtonRfLow1.Enabled = True
                            Me.RadioButtonRfSLow.Enabled = True

                            '335出力数値
                            '0(無変換)10進数ちょうど この場合は(100)を消す
                            'Hi5 4CH 5-85 84-153
                            'Mid 84-153
                            'Low2 2-83
                            'Low1 1-2
                            'Slow 0-1
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' Same ranges as the first branch, applied to RxBufRig bytes 6
                                    ' and 7.
                                    If RxBufRig(6) = &H2 And (RxBufRig(7) >= &H5 And RxBufRig(7) <= &H55) Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (RxBufRig(6) = &H1 Xor RxBufRig(6) = &H2) And (RxBufRig(7) >= &H54 And RxBufRig(7) <= &H99) Then
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf RxBufRig(6) = &H1 And (RxBufRig(7) >= &H2 And RxBufRig(7) <= &H53) Then
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf RxBufRig(6) <= &H1 And (RxBufRig(7) >= &H51 And RxBufRig(7) <= &H99) Then
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf RxBufRig(6) = &H0 And RxBufRig(7) <= &H32 Then
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If
                                Case RIG_ID51
                                    ' Example: bytes 13–14 = 0x02, 0x10 read as 210 and check
                                    ' High.
                                    If BytRxBufRig2(13) = &H2 And (BytRxBufRig2(14) >= &H5 And BytRxBufRig2(14) <= &H55) Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig2(13) = &H1 Xor BytRxBufRig2(13) = &H2) And (BytRxBufRig2(14) >= &H54 And BytRxBufRig2(14) <= &H99) Then
                                        ' Example: 0x01, 0x80 read as 180 and check Mid.
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig2(13) = &H1 And (BytRxBufRig2(14) >= &H2 And BytRxBufRig2(14) <= &H53) Then
                                        ' Example: 0x01, 0x05 read as 105 and check Low2.
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig2(13) <= &H1 And (BytRxBufRig2(14) >= &H51 And BytRxBufRig2(14) <= &H99) Then
                                        ' Example: 0x00, 0x60 read as 60 and check Low1.
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig2(13) = &H0 And BytRxBufRig2(14) <= &H32 Then
                                        ' Example: 0x00, 0x02 read as 2 and check SLow.
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If
                            End Select


                            IntTaskPass = 4
                            BlTaskPassed = True
                            ' Bar 40 lets a lost frequency reply be retried with PvGetFreq.
                            ToolStripProgressBar1.Value = 40

                            'スレッドを開始する
                            PvGetFreq()

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(6) = &HFE And BytRxBufRig2(7) = &HFE And BytRxBufRig2(8) = &HE0 And BytRxBufRig2(9) = bytCivAdress And BytRxBufRig2(10) = &H3 Then

                        ' The frequency header is at bytes 6–10, one byte earlier than most
                        ' replies in this branch. The three digit bytes are 13 to 15.
                        Try

                            Dim i As Integer

                            ' The digits are taken from positions 13 to 15. These are the positions
                            ' the RIG_ID51 case below assembles, so the two ranges must stay the
                            ' same.
                            For i = 13 To 15

                                ' Example: byte 14 = 0x50 stores 50. A byte such as 0x4A makes the
                                ' conversion throw into the Catch.
                                intFreqDigits(i) = Hex(BytRxBufRig2(i))

                            Next

                            Dim strFreq As String
                            strFreq = ""
                            Me.NumericUpDownFreq.Enabled = True
                            Me.ButtonTuning.Enabled = True

                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' The RIG_ID51P1P2 arm assembles positions 9, 8 and 7 of
                                    ' intFreqDigits, the positions the first branch fills.
                                    For DatNum = 9 To 7 Step -1
                                        Select Case DatNum
                                            Case 7
                                                If intFreqDigits(DatNum) < 10 Then
                                                    strFreq = strFreq & "." & "0" & CStr(intFreqDigits(DatNum))
                                                Else
                                                    strFreq = strFreq & "." & CStr(intFreqDigits(DatNum))
                                                End If
                                            Case 8, 9
                                                strFreq = strFreq & intFreqDigits(DatNum).ToString("00")
                                        End Select
                                    Next
                                Case RIG_ID51
                                    ' Example: bytes 13–15 = 0x00, 0x50, 0x04 give "04", then
                                    ' "0450", then "0450.00", which parses as 450.
                                    For DatNum = 15 To 13 Step -1
                                        Select Case DatNum
                                            Case 13
                                                ' Pads byte 13's value to two digits after the
                                                ' point, so 5 becomes ".05".
                                                If intFreqDigits(DatNum) < 10 Then
                                                    strFreq = strFreq & "." & "0" & CStr(intFreqDigits(DatNum))
                                                Else
                                                    strFreq = strFreq & "." & CStr(intFreqDigits(DatNum))
                                                End If
                                            Case 14, 15
                                                ' Positions 15 and 14 come first, each padded to two
                                                ' digits.
                                                strFreq = strFreq & intFreqDigits(DatNum).ToString("00")
                                        End Select
                                    Next
                            End Select

                            '値をセットする
                            Me.NumericUpDownFreq.Value = Decimal.Parse(strFreq)
                            '''ADD 影響が及ばないようにDRモードの時は前の周波数を変えない 20150619
                            If Not Me.RadioButtonModeDr.Checked Then
                                ' DR前周波数保持
                                intPrevFreq = Decimal.Parse(strFreq)
                            End If

                            ''取得完了処理
                            BlTaskPassed = True
                            ' BlTaskPassed and IntTaskPass record the frequency step, although
                            ' this branch steers startup by the bar value.
                            IntTaskPass = 5

                            ''コントロール設定
                            Me.CheckBoxChMemo.Enabled = True
                            ' The channel-memo and time-out controls become usable once the
                            ' frequency has been set.
                            Me.CheckBoxTxTot.Enabled = True
                            Me.NumericUpDownTxTot.Enabled = True
                            Me.ButtonTotRestart.Enabled = True

                            ''初期設定完了
                            BlDvRxCallReceived = True

                            ' In this branch, both timers start just before the bar is moved to
                            ' 50, and only after a successful frequency update.
                            TimerSetRxCall.Enabled = True
                            TimerTaskClick.Enabled = True
                            ' Setting 50 here makes the block at the end of this branch move the
                            ' bar 50 → 60 → 80 → 100 on later passes.
                            ToolStripProgressBar1.Value = 50

                        Catch ex As Exception

                            ' A failed frequency update leaves the bar at 40, so the retry map
                            ' asks for the frequency again on a later unmatched frame.
                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(7) = &HFE And BytRxBufRig2(8) = &HFE And BytRxBufRig2(9) = &HE0 And BytRxBufRig2(10) = bytCivAdress And BytRxBufRig2(11) = &H15 And BytRxBufRig2(12) = &H2 Then

                        ' The signal header is at bytes 7–12, and the buffer is handed unchanged
                        ' to RcvDataToRadioSignal.
                        Try

                            ' In this branch, signal, call-data, message and status frames go to
                            ' the routines ending in 2.
                            Dim dlgSignal As New Delegate_RcvDataToRadioSignal(AddressOf RcvDataToRadioSignal)
                            ' Invoke waits for the routine to return before this routine moves on
                            ' to the progress block at the end of the branch.
                            Me.Invoke(dlgSignal, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H0 And BytRxBufRig2(6) = &H1 Then

                        ' Call-data, message and status headers are matched from byte 0 here, as
                        ' in the first branch, not from byte 7.
                        Try

                            Dim dlgCallData As New Delegate_RcvDataToRadioDvRxCallData(AddressOf RcvDataToRadioDvRxCallData)
                            ' After the routine returns, the progress block at the end of this
                            ' branch still runs if startup is unfinished.
                            Me.Invoke(dlgCallData, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H1 And BytRxBufRig2(6) = &H1 Then

                        Try

                            ' Pending messages are processed and Delay(50) runs before the message
                            ' routine is invoked.
                            Application.DoEvents()
                            Delay(50)

                            Dim dlgCallMessage As New Delegate_RcvDataToRadioDvRxCallMessage(AddressOf RcvDataToRadioDvRxCallMessage)
                            Me.Invoke(dlgCallMessage, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = &HE0 And BytRxBufRig2(3) = bytCivAdress And BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H2 And BytRxBufRig2(6) = &H1 Then

                        Try

                            Dim dlgCallStatus As New Delegate_RcvDataToRadioDvRxCallStatus(AddressOf RcvDataToRadioDvRxCallStatus)
                            Me.Invoke(dlgCallStatus, New Object() {BytRxBufRig2})

                        Catch ex As Exception

                            MsgBox(ex.Message)

                        End Try

                    ElseIf BytRxBufRig2(IntSearch253_2 + 0) = &HFE And BytRxBufRig2(IntSearch253_2 + 1) = &HFE And BytRxBufRig2(IntSearch253_2 + 2) = &HE0 And BytRxBufRig2(IntSearch253_2 + 3) = bytCivAdress And BytRxBufRig2(IntSearch253_2 + 4) = &HFB And BytRxBufRig2(IntSearch253_2 + 5) = &HFD Then

                        ' This is reached when the frame starting just past the first terminator
                        ' has FB FD at bytes 4–5. IntSearch253_2 + 5 must therefore be a valid
                        ' index. The first frame in the buffer then picks the next startup
                        ' request; its header has the radio address before 0xE0.
                        If BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = bytCivAdress And BytRxBufRig2(3) = &HE0 And BytRxBufRig2(4) = &H14 And BytRxBufRig2(5) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' Same step table as the BytRxBufRig1 chain in the first branch,
                                ' read here from the first frame of BytRxBufRig2.
                                ToolStripProgressBar1.Value = 10
                                ToolStripProgressBar1.Visible = True
                                ToolStripStatusLabel1.Text = ""
                                ToolStripStatusLabel1.Visible = True
                                ToolStripStatusLabel1.Text = "Loading Volume..."
                                PvGetSquelch()
                            End If

                        ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = bytCivAdress And BytRxBufRig2(3) = &HE0 And BytRxBufRig2(4) = &H14 And BytRxBufRig2(5) = &H3 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' A squelch header moves the bar to 20 and requests the mode.
                                ToolStripProgressBar1.Value = 20
                                ToolStripStatusLabel1.Text = "Loading Squelch..."
                                PvGetMode()
                            End If

                        ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = bytCivAdress And BytRxBufRig2(3) = &HE0 And BytRxBufRig2(4) = &H6 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' Here 0x06 at byte 4 leads from mode to RF power.
                                ToolStripProgressBar1.Value = 30
                                ToolStripStatusLabel1.Text = "Loading Mode..."
                                PvGetRfPower()
                            End If

                        ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = bytCivAdress And BytRxBufRig2(3) = &HE0 And BytRxBufRig2(4) = &H14 And BytRxBufRig2(5) = &HA Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The RF power header leads to the frequency request at 40.
                                ToolStripProgressBar1.Value = 40
                                ToolStripStatusLabel1.Text = "Loading RF Power..."
                                PvGetFreq()
                            End If

                        ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = bytCivAdress And BytRxBufRig2(3) = &HE0 And BytRxBufRig2(4) = &H3 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The frequency header leads to the first receive-call setting. In
                                ' the same call, the end block then raises the bar from 50 to 60.
                                ToolStripProgressBar1.Value = 50
                                ToolStripStatusLabel1.Text = "Loading Frequency..."
                                'スレッドを開始する
                                PvSetRxCall1()
                            End If

                            '''''起動時処理 スレッド選択
                        ElseIf BytRxBufRig2(0) = &HFE And BytRxBufRig2(1) = &HFE And BytRxBufRig2(2) = bytCivAdress And BytRxBufRig2(3) = &HE0 And BytRxBufRig2(4) = &H15 And BytRxBufRig2(5) = &H2 Then

                        ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H0 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' Reads bytes 4–7 only, without the FE FE or address check. The
                                ' pattern 20 00 00 01 leads to the second setting at 60.
                                ToolStripProgressBar1.Value = 60
                                ToolStripStatusLabel1.Text = "Loading Option1..."

                                'スレッドを開始する
                                PvSetRxCall2()
                            End If

                        ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H1 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' This label reads "Loading Option2...", where the first branch
                                ' shows "Loading Option1..." for the same step.
                                ToolStripProgressBar1.Value = 80
                                ToolStripStatusLabel1.Text = "Loading Option2..."

                                'スレッドを開始する
                                PvSetRxCall3()
                            End If

                        ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H2 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H1 Then

                            '''''起動時処理 スレッド選択
                            If Bl1stBoot = False Then
                                ' The pattern 20 02 00 01 completes startup, as step 8 does in the
                                ' first branch.
                                ToolStripProgressBar1.Value = 100
                                ToolStripStatusLabel1.Text = "Loading Completed."
                                Me.ButtonPttOnOff.Enabled = True
                                Me.PanelPTTLock.Enabled = True
                                Me.ButtonPowerOnOff.Enabled = True
                                ButtonConnect.Text = "Disconnect"
                                ButtonConnect.Enabled = True

                                ' The block at the end of this branch tests Bl1stBoot again, so it
                                ' is skipped in this same call.
                                Bl1stBoot = True

                                If BlTrial = False Then
                                    DialogDrSet.Show()
                                End If

                                'DRモードに設定
                                If StrOptionSelectDr = "1" Then
                                    ' The DR option is applied before the timer test below, in the
                                    ' same order as in step 8.
                                    Me.RadioButtonModeDr.Checked = True
                                End If

                                If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                    TimerGetSignal.Enabled = True
                                End If

                            End If

                            '''''起動時処理 スレッド選択
                        ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H0 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H0 Then
                            ' As in the first branch, each message box blocks before the next
                            ' reset call is sent.
                            MsgBox("OK2出力解除1")
                            PvResetRxcall2()

                        ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H1 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H0 Then
                            MsgBox("OK2出力解除2")
                            PvResetRxcall3()

                        ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H2 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H0 Then
                            ' The third acknowledgement sends nothing further.
                            MsgBox("OK2出力解除3")

                        End If

                    ElseIf BytRxBufRig2(IntSearch253_2 + 0) = &HFE And BytRxBufRig2(IntSearch253_2 + 1) = &HFE And BytRxBufRig2(IntSearch253_2 + 2) = &HE0 And BytRxBufRig2(IntSearch253_2 + 3) = bytCivAdress And BytRxBufRig2(IntSearch253_2 + 4) = &HFA And BytRxBufRig2(IntSearch253_2 + 5) = &HFD Then

                        '何もしない
                    ElseIf BytRxBufRig2(4) = &H20 And BytRxBufRig2(5) = &H2 And BytRxBufRig2(6) = &H0 And BytRxBufRig2(7) = &H0 And BytRxBufRig2(9) = &HFE And BytRxBufRig2(10) = &HFE And BytRxBufRig2(11) = &HE0 And BytRxBufRig2(12) = bytCivAdress And BytRxBufRig2(13) = &HFB And BytRxBufRig2(14) = &HFD Then
                        ' Same pattern as the first branch: 20 02 00 00 in the first frame,
                        ' followed by FB FD in a second frame that starts at byte 9.
                        Try

                            TimerResetRxCall.Enabled = False
                            SerialPort1.Close()

                            System.Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
                            System.Array.Clear(BytRxBufRig2, 0, BytRxBufRig2.Length)

                            ' Reset to 1 after both buffers are cleared. The block at the end
                            ' still runs in this call, because Bl1stBoot is unchanged.
                            IntSelectBuffer = 1

                        Catch
                        End Try

                    Else

                        ' Runs only while startup is unfinished. The bar value left by the last
                        ' handler, or by the block below, picks the request.
                        If Bl1stBoot = False Then

                            ' This is the same retry map as in the first rig branch. Keep both in
                            ' step with the bar values set by the handlers.
                            Select Case ToolStripProgressBar1.Value
                                ' At 0 no reply has been handled yet, so volume is asked for
                                ' again.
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
                                ' There is no 70 case, because the block below moves straight from
                                ' 60 to 80.
                                Case 80
                                    PvSetRxCall3()
                            End Select

                        End If
                    End If

                    If Bl1stBoot = False Then

                        ' While startup is unfinished, the progress-bar value is both the step
                        ' shown and the startup state. At 50, 60 and 80 the label is set and then
                        ' the value is pushed one step further, so each pass through here advances
                        ' one step even without a matching reply: 50 → 60 → 80 → 100. The pass
                        ' that finds 100 finishes startup.
                        Select Case ToolStripProgressBar1.Value
                            ' At 0 nothing is labelled, and the bar's visibility is left as it is.
                            Case 0

                            ' Cases 10 to 40 write back the same value and set the label for the
                            ' step just completed. The bar only moves when a handler sets it.
                            Case 10
                                ToolStripProgressBar1.Value = 10
                                ' The bar and label are made visible at the first step, as in the
                                ' first branch.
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
                            ' Example: the frequency reply sets 50. In the same call this case
                            ' shows "Loading Frequency..." and leaves 60, so the next pass starts
                            ' from Case 60.
                            Case 50
                                ToolStripProgressBar1.Value = 50
                                ToolStripStatusLabel1.Text = "Loading Frequency..."

                                ' This makes the next pass land in Case 60 whatever the next frame
                                ' holds.
                                ToolStripProgressBar1.Value = 60
                            ' Labels the step and leaves 80 for the next pass.
                            Case 60
                                ToolStripProgressBar1.Value = 60
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                ToolStripProgressBar1.Value = 80
                            ' Leaves 100, so the pass after this one completes startup.
                            Case 80

                                ToolStripProgressBar1.Value = 80
                                ToolStripStatusLabel1.Text = "Loading Option1..."
                                ToolStripProgressBar1.Value = 100

                            ' Startup completes on the pass that finds 100, whatever frame
                            ' arrived.
                            Case 100
                                ToolStripStatusLabel1.Text = "Loading Completed."
                                Me.ButtonPttOnOff.Enabled = True
                                Me.PanelPTTLock.Enabled = True
                                Me.ButtonPowerOnOff.Enabled = True
                                ButtonConnect.Text = "Disconnect"
                                ButtonConnect.Enabled = True
                                ' The menu item is enabled here, as in step 8 of the first branch.
                                Me.StationWatcherSToolStripMenuItem.Enabled = True

                                ' Setting the flag stops both this block and the retry map on
                                ' later calls.
                                Bl1stBoot = True

                                If BlTrial = False Then
                                    DialogDrSet.Show()
                                End If

                                'DRモードに設定
                                If StrOptionSelectDr = "1" Then
                                    ' This completion applies the DR option but has no
                                    ' TimerGetSignal test, so the signal timer is not started
                                    ' here.
                                    Me.RadioButtonModeDr.Checked = True
                                End If
                        End Select
                    End If

                ' Any other rig selection leaves the frame unprocessed.
                Case Else

            End Select

        End If

    End Sub

End Class
