' Reads one reply held in BytRxBufRig3 for the rig chosen in ComboBoxSelectRig and updates the
' form's controls from it. Each reply is matched by its header bytes, the address typed in
' TextBoxCivadress and a command byte, and the first matching ElseIf wins, so the order of the
' tests matters. While Bl1stBoot is False, each parsed reply or ACK sends the next request in a
' fixed chain: volume, squelch, mode, RF power, frequency, then the three PvSetRxCall steps.
' IntTaskPass and ToolStripProgressBar1 record which stage has been reached. A reply that matches
' no test resends the request for the current stage. Signal and DV call replies go to their own
' handlers through Me.Invoke.
Option Explicit On

Imports System.IO.Ports

Partial Public Class FormMain
    Inherits Form

    '-------------------------------------------------------------------------------
    '　処理名　: RcvDataToRadio3
    '　機能　:　通信処理3
    '-------------------------------------------------------------------------------
    Private Sub RcvDataToRadio3()
        ' Holds the rig address that every reply must carry. Convert.ToInt32 reads the text as
        ' hexadecimal, and the result is then narrowed to Byte. Text that is not hex, or a value
        ' above &HFF, raises an exception here. This method does not catch that exception, so it
        ' reaches the caller before any buffer is examined.
        Dim intCivadress As Byte
        intCivadress = Convert.ToInt32(Me.TextBoxCivadress.Text, 16)  'CIV１バイト  16進数
        Dim I, P As Integer
        ' intFreqDigits is indexed 7 to 9 for one rig and 13 to 15 for the other.
        Dim intFreqDigits(20) As Integer
        ' The loop below reuses intFdPos as its counter. Only IntSearch253_3 carries the result of
        ' the scan out of the loop.
        Dim intFdPos As Integer = 0
        ' The scan reads indices 0 to 254, so every receive buffer must hold at least 255 bytes.
        ' With no FD in that range, IntSearch253_3 keeps its value from the previous call.
        For intFdPos = 0 To 254
            ' IntSearch253_3 ends up one past the first &HFD, which is where a following reply
            ' would start. For example, a terminator at index 7 gives 8, and the ACK and NG tests
            ' further down then read indices 8 to 13. Those tests read up to IntSearch253_3 + 5,
            ' so the buffer must reach that far as well.
            If BytRxBufRig3(intFdPos) = &HFD Then    '終了コード検索
                IntSearch253_3 = intFdPos  '終了コード１個目の配列
                IntSearch253_3 = IntSearch253_3 + 1
                Exit For
            End If
        Next
        ' Every branch needs byte 0 to be &HFE, including the RIG_ID51 branch, whose replies sit
        ' at index 6 or 7. A buffer that begins with any other byte leaves the form untouched and
        ' sends no request.
        If BytRxBufRig3(0) = &HFE Then       'CIV受信バッファー-1は通常0xfe
            If Bl1stBoot = False Then
            ElseIf Bl1stBoot = True Then
            End If
            ' The two rigs lay out the buffer differently. For RIG_ID51P1P2 the reply starts at
            ' index 0. For RIG_ID51 the tests look for it at index 6 or 7, and the value bytes
            ' move by the same amount.
            Select Case ComboBoxSelectRig.Text
                Case RIG_ID51P1P2
                    ' Header test shared by the reply branches: &HFE at bytes 0 and 1, &HE0 at
                    ' byte 2, the configured address at byte 3, the command at byte 4 and a
                    ' sub-command at byte 5. Only the first true test in this ElseIf chain runs,
                    ' so a buffer that could satisfy two tests is handled by the earlier one.
                    If BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                    intCivadress And BytRxBufRig3(4) = &H14 And BytRxBufRig3(5) = &H1 Then                           'INPUT VOLUME
                        Try
                            Dim VolumeString As String = ""
                            If BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' The value is read as packed decimal digits by printing the
                                    ' byte in hex and parsing that text. For example, byte 7 =
                                    ' &H45 gives "45", which is 45, not 69. When byte 6 is nonzero
                                    ' it adds hundreds: byte 6 = &H01 and byte 7 = &H28 give 28 +
                                    ' 1 * 100 = 128. A byte holding a hex letter, such as &H1A,
                                    ' gives "1a", and parsing it fails inside the Try.
                                    If BytRxBufRig3(6) = &H0 Then
                                        VolumeString = Convert.ToString(BytRxBufRig3(7), 16)
                                    ElseIf BytRxBufRig3(6) >= &H1 Then
                                        VolumeString = CStr(CDbl(Convert.ToString(
                                            BytRxBufRig3(7), 16)) + (BytRxBufRig3(6) * &H64))
                                    End If
                                Case RIG_ID51
                                    If BytRxBufRig1(13) = &H0 Then
                                        VolumeString = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= &H1 Then
                                        VolumeString = CStr(CDbl(Convert.ToString(
                                            BytRxBufRig1(14), 16)) + (
                                            BytRxBufRig1(13) * &H64))
                                    End If
                            End Select
                            ' The controls are enabled first. If Decimal.Parse fails, or the Value
                            ' setter rejects a number outside the control's Minimum to Maximum,
                            ' the Catch shows the message. In that case IntTaskPass is not
                            ' advanced and PvGetSquelch is not called from here.
                            Me.NumericUpDownVolume.Enabled = True
                            Me.CheckBoxVolMute.Enabled = True
                            Me.NumericUpDownVolume.Value = Decimal.Parse(VolumeString)
                            ' IntTaskPass records the last stage whose reply was parsed. The ACK
                            ' branch further down switches on this value to decide which request
                            ' to send next.
                            Me.IntTaskPass = 1 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            ' Volume is followed by the squelch request, which continues the
                            ' loading chain.
                            Me.PvGetSquelch()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                        intCivadress And BytRxBufRig3(4) = &H14 And BytRxBufRig3(5) = &H3 Then                         'INPUT SQUELCH
                        Try
                            Dim SquelchString As String = ""
                            ' The squelch controls are enabled before the value is parsed. They
                            ' therefore stay enabled even if parsing fails and the Catch shows a
                            ' message.
                            Me.NumericUpDownSquelch.Enabled = True
                            Me.RadioButtonSqOpen.Enabled = True
                            Me.RadioButtonSqAuto.Enabled = True
                            If BytRxBufRig2(0) = &HFE And BytRxBufRig1(0) <> &HFE Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' Squelch uses the same decoding as volume: byte 7 read as two
                                    ' decimal digits, plus 100 times byte 6. For example, byte 6 =
                                    ' &H00 and byte 7 = &H09 give 9, and byte 6 = &H02 with &H55
                                    ' gives 255.
                                    If BytRxBufRig3(6) = &H0 Then
                                        SquelchString = Convert.ToString(BytRxBufRig3(7), 16)
                                    ElseIf BytRxBufRig3(6) >= &H1 Then
                                        SquelchString = CStr(CDbl(Convert.ToString(
                                            BytRxBufRig3(7), 16)) + (BytRxBufRig3(6) * &H64))
                                    End If
                                Case RIG_ID51
                                    If BytRxBufRig1(13) = &H0 Then
                                        SquelchString = Convert.ToString(BytRxBufRig1(14), 16)
                                    ElseIf BytRxBufRig1(13) >= &H1 Then
                                        SquelchString = CStr(CDbl(Convert.ToString(
                                            BytRxBufRig1(14), 16)) + (
                                            BytRxBufRig1(13) * &H64))
                                    End If
                            End Select
                            Me.NumericUpDownSquelch.Value = Decimal.Parse(SquelchString)
                            ' Stage 2 is recorded, and the mode request follows.
                            Me.IntTaskPass = 2 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            Me.PvGetMode()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                        intCivadress And BytRxBufRig3(4) = &H4 Then                                                                                           'INPUT MODE
                        Try
                            ' This test checks only command byte 4 = &H4, with no sub-command. The
                            ' mode buttons are enabled even when the byte pair below matches none
                            ' of them.
                            Me.RadioButtonModeFm.Enabled = True
                            Me.RadioButtonModeDv.Enabled = True
                            Me.RadioButtonModeFmN.Enabled = True
                            Me.RadioButtonModeDr.Enabled = True
                            If BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' Bytes 5 and 6 together choose the button. &H05 with &H01
                                    ' checks RadioButtonModeFm, &H17 with &H01 checks
                                    ' RadioButtonModeDv, and &H05 with &H02 checks
                                    ' RadioButtonModeFmN. Any other pair changes no button.
                                    ' RadioButtonModeDr is enabled here but is never checked by
                                    ' this branch.
                                    If BytRxBufRig3(5) = &H5 And BytRxBufRig3(6) = &H1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig3(5) = &H17 And BytRxBufRig3(6) = &H1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig3(5) = &H5 And BytRxBufRig3(6) = &H2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                                Case RIG_ID51
                                    If BytRxBufRig1(11) = &H5 And BytRxBufRig1(12) = &H1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H17 And BytRxBufRig1(12) = &H1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig1(11) = &H5 And BytRxBufRig1(12) = &H2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                            End Select
                            ' Stage 3 is recorded, and the RF power request follows.
                            Me.IntTaskPass = 3 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            Me.PvGetRfPower()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                        intCivadress And BytRxBufRig3(4) = &H14 And BytRxBufRig3(5) = &HA Then                        'INPUT RFPOWER
                        Try
                            Me.RadioButtonRfHigh.Enabled = True
                            Me.RadioButtonRfMid.Enabled = True
                            Me.RadioButtonRfLow2.Enabled = True
                            Me.RadioButtonRfLow1.Enabled = True
                            Me.RadioButtonRfSLow.Enabled = True
                            If BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' Unlike volume, the level is judged on the raw byte values
                                    ' read as plain numbers, so &H85 counts as 133. The ranges
                                    ' overlap and the first true test wins. The Xor in the Mid
                                    ' test is true when byte 6 is 1 or 2, because both sides
                                    ' cannot hold at once. Examples: byte 6 = 2 with byte 7 = 60
                                    ' gives High, 1 and 84 give Mid, 1 and 82 give Low2, 0 and 100
                                    ' give Low1, 0 and 30 give SLow. Byte 6 = 0 with byte 7 from
                                    ' 51 to 80 checks no button.
                                    If BytRxBufRig3(6) = &H2 And BytRxBufRig3(7) >= 5 And BytRxBufRig3(7) <= 85 Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig3(6) = &H1 Xor BytRxBufRig3(6) = &H2) And BytRxBufRig3(7) >= 84 And
                                    BytRxBufRig3(7) <= 153 Then
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig3(6) = &H1 And BytRxBufRig3(7) >= 2 And BytRxBufRig3(7) <= 83 Then
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig3(6) <= &H1 And BytRxBufRig3(7) >= 81 And BytRxBufRig3(7) <= 153 Then
                                        ' With byte 6 = 1, values 81 to 83 are already taken by
                                        ' Low2 and 84 upward by Mid. So this test is reached with
                                        ' byte 6 = 0 and byte 7 from 81 to 153.
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig3(6) = &H0 And BytRxBufRig3(7) <= 50 Then
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If
                                Case RIG_ID51
                                    If BytRxBufRig1(13) = &H2 And BytRxBufRig1(14) >= 5 And
                                    BytRxBufRig1(14) <= 85 Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig1(13) = &H1 Xor BytRxBufRig1(13) = &H2) And
                                    BytRxBufRig1(14) >= 84 And BytRxBufRig1(14) <= 153 Then
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H1 And BytRxBufRig1(14) >= 2 And
                                    BytRxBufRig1(14) <= 83 Then
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig1(13) <= &H1 And BytRxBufRig1(14) >= 81 And
                                    BytRxBufRig1(14) <= 153 Then
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig1(13) = &H0 And BytRxBufRig1(14) <= 50 Then
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If
                            End Select
                            ' Stage 4 is recorded, and the frequency request follows.
                            Me.IntTaskPass = 4 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            Me.PvGetFreq()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                            intCivadress And BytRxBufRig3(4) = &H3 Then                                                                     'INPUT FREQ
                        Try
                            ' Each packed-decimal byte becomes an integer by printing it in hex
                            ' and converting that text. For example, &H45 gives "45" and then 45.
                            ' A byte such as &H4A gives "4A", the conversion throws, and the Catch
                            ' reports it, leaving the frequency control as it was.
                            For I = 7 To 9
                                intFreqDigits(I) = CType(Hex(BytRxBufRig3(I)), Integer)
                            Next
                            Dim FREQString As String = ""
                            Me.NumericUpDownFreq.Enabled = True
                            Me.ButtonTuning.Enabled = True
                            If BytRxBufRig2(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    ' The frequency is built from the highest byte down, with the
                                    ' point placed before byte 7. Example: bytes 7, 8, 9 = &H00,
                                    ' &H05, &H04 give "4" & "05" & ".00" = "405.00". Byte 7 and
                                    ' byte 8 values under 10 get a leading zero, so &H05 gives
                                    ' ".05" after the point. Byte 9 is appended as it is.
                                    For P = 9 To 7 Step -1
                                        Select Case P
                                            Case 7
                                                If intFreqDigits(P) < 10 Then
                                                    FREQString = FREQString + ".0" & intFreqDigits(P)
                                                Else
                                                    FREQString = FREQString + "." & intFreqDigits(P)
                                                End If
                                            Case 8
                                                FREQString = FREQString & intFreqDigits(P).ToString("00")
                                            Case 9
                                                FREQString = FREQString & intFreqDigits(P)
                                        End Select
                                    Next P
                                Case RIG_ID51
                                    For P = 15 To 13 Step -1
                                        Select Case P
                                            Case 13
                                                If intFreqDigits(P) < 10 Then
                                                    FREQString = FREQString + ".0" & intFreqDigits(P)
                                                Else
                                                    FREQString = FREQString + "." & intFreqDigits(P)
                                                End If
                                            Case 14
                                                FREQString = FREQString & intFreqDigits(P).ToString("00")
                                            Case 15
                                                FREQString = FREQString & intFreqDigits(P)
                                        End Select
                                    Next P
                            End Select
                            ' Decimal.Parse follows the current culture. The "." built above is
                            ' therefore read as the decimal point only where that culture uses
                            ' "."; the Value setter also throws for a frequency outside the
                            ' control's range.
                            Me.NumericUpDownFreq.Value = Decimal.Parse(FREQString)
                            ' intPrevFreq keeps the last frequency read while RadioButtonModeDr is
                            ' not checked. A reply that arrives while that button is checked
                            ' updates only the displayed value.
                            If Me.RadioButtonModeDr.Checked = False Then
                                intPrevFreq = Decimal.Parse(FREQString)
                            End If
                            ' Stage 5 sends no request from here. The next step, PvSetRxCall1, is
                            ' sent when the ACK branch below sees IntTaskPass = 5 during loading.
                            ' The two timers enabled here keep running after this method returns.
                            Me.BlTaskPassed = True
                            Me.IntTaskPass = 5 'タスク進行管理カウントアップ
                            Me.CheckBoxChMemo.Enabled = True
                            Me.CheckBoxTxTot.Enabled = True
                            Me.NumericUpDownTxTot.Enabled = True
                            Me.ButtonTotRestart.Enabled = True
                            Me.BlDvRxCallReceived = True
                            Me.TimerSetRxCall.Enabled = True
                            Me.TimerTaskClick.Enabled = True
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                            intCivadress And BytRxBufRig3(4) = &H15 And BytRxBufRig3(5) = &H2 Then                      'RESPONSE SIGNAL
                        Try
                            ' Me.Invoke runs the handler on the thread that owns the form and
                            ' waits for it to finish. The array passed is BytRxBufRig3 itself, so
                            ' RcvDataToRadioSignal reads the same buffer this method tests.
                            Dim DelegateSignal As New Delegate_RcvDataToRadioSignal(
                            AddressOf RcvDataToRadioSignal)
                            Me.Invoke(DelegateSignal, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                            intCivadress And BytRxBufRig3(4) = &H20 And BytRxBufRig3(5) = &H0 And BytRxBufRig3(6) = &H1 Then 'DV_RX_CALL_ALL
                        Try
                            ' DV call data (command &H20, sub-command &H00, byte 6 = &H01) is
                            ' handed on in the same synchronous way. The ACK tests further down
                            ' tell the &H20 replies apart by bytes 6 and 7 instead.
                            Dim DelegateCallData As New Delegate_RcvDataToRadioDvRxCallData(
                            AddressOf RcvDataToRadioDvRxCallData)
                            Me.Invoke(DelegateCallData, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                            intCivadress And BytRxBufRig3(4) = &H20 And BytRxBufRig3(5) = &H1 And BytRxBufRig3(6) = &H1 Then    'DV_RX_CALL_MESSAGE
                        Try
                            ' Message replies use sub-command &H01 and are passed whole, like the
                            ' other DV replies.
                            Dim DelegateCallMessage As New Delegate_RcvDataToRadioDvRxCallMessage(
                            AddressOf RcvDataToRadioDvRxCallMessage)
                            Me.Invoke(DelegateCallMessage, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                            intCivadress And BytRxBufRig3(4) = &H20 And BytRxBufRig3(5) = &H2 And BytRxBufRig3(6) = &H1 Then    'DV_RX_CALL_STATUS
                        Try
                            ' Status replies use sub-command &H02. Byte 6 = &H01 keeps them apart
                            ' from the close sequence tested near the end of this chain, where
                            ' byte 6 is &H00.
                            Dim DelegateCallStatus As New Delegate_RcvDataToRadioDvRxCallStatus(
                            AddressOf RcvDataToRadioDvRxCallStatus)
                            Me.Invoke(DelegateCallStatus, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) =
                        intCivadress And BytRxBufRig3(4) = &HFB And BytRxBufRig3(5) = &HFD Then                                           ''ACK
                        ' This is a bare ACK at index 0, with &HFB at byte 4 and &HFD at byte 5.
                        ' IntTaskPass chooses the next request, and every case acts only while
                        ' Bl1stBoot is False, so after loading an ACK changes nothing here. The
                        ' progress values step through 10, 20, 30, 40, 50, 60, 80 and 100.
                        Select Case Me.IntTaskPass
                            Case 1 'タスク進行管理カウントアップ
                                ' Case 1 is where the progress bar and status label are made
                                ' visible, so they appear only after the first stage has
                                ' completed.
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 10
                                    Me.ToolStripProgressBar1.Visible = True
                                    Me.ToolStripStatusLabel1.Text = ""                                                                      'プログレスバー開始
                                    Me.ToolStripStatusLabel1.Visible = True
                                    Me.ToolStripStatusLabel1.Text = "Loading Volume..."
                                    Me.PvGetSquelch()                                                                                   ' PvGetSquelch     メソッドコール
                                End If
                            Case 2
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 20
                                    Me.ToolStripStatusLabel1.Text = "Loading Squelch..."
                                    Me.PvGetMode()
                                End If
                            Case 3
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 30
                                    Me.ToolStripStatusLabel1.Text = "Loading Mode..."
                                    Me.PvGetRfPower()
                                End If
                            Case 4
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 40
                                    Me.ToolStripStatusLabel1.Text = "Loading RF Power..."
                                    Me.PvGetFreq()
                                End If
                            Case 5
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 50
                                    Me.ToolStripStatusLabel1.Text = "Loading Frequency..."
                                    ' After the frequency, the chain moves on to the three
                                    ' PvSetRxCall steps. This method itself only ever assigns
                                    ' IntTaskPass the values 1 to 5, so cases 6 to 8 respond to
                                    ' values it never sets.
                                    Me.PvSetRxCall1()
                                End If
                            Case 6
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 60
                                    Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                    Me.PvSetRxCall2()
                                End If
                            Case 7
                                If Bl1stBoot = False Then
                                    Me.ToolStripProgressBar1.Value = 80
                                    Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                    Me.PvSetRxCall3()
                                End If
                            Case 8
                                If Bl1stBoot = False Then
                                    ' Final stage. It enables the transmit and power controls,
                                    ' relabels ButtonConnect as "Disconnect" and sets Bl1stBoot to
                                    ' True. From then on every loading step and retry in this
                                    ' method is skipped.
                                    Me.ToolStripProgressBar1.Value = 100
                                    Me.ToolStripStatusLabel1.Text = "Loading Completed."
                                    Me.ButtonPttOnOff.Enabled = True
                                    Me.PanelPTTLock.Enabled = True
                                    Me.ButtonPowerOnOff.Enabled = True
                                    Me.ButtonConnect.Text = "Disconnect"
                                    Me.ButtonConnect.Enabled = True
                                    Me.StationWatcherSToolStripMenuItem.Enabled = True
                                    Bl1stBoot = True
                                    If BlTrial = False Then
                                        DialogDrSet.Show()
                                    End If
                                    If StrOptionSelectDr = "1" Then
                                        Me.RadioButtonModeDr.Checked = True
                                    End If
                                    ' This test runs after the option may have checked
                                    ' RadioButtonModeDr. So when StrOptionSelectDr is "1", or DV
                                    ' mode is selected, TimerGetSignal is not started here.
                                    If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                        Me.TimerGetSignal.Enabled = True
                                        Exit Select
                                    End If
                                End If
                        End Select
                        ' BytRxBufRig1 is also examined after the IntTaskPass switch. These tests
                        ' put the configured address in byte 2 and &HE0 in byte 3, the reverse of
                        ' the replies matched above. While loading, each match sends the next
                        ' request of the chain and sets the matching progress value.
                        If BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivadress And
                        BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &H1 Then            'INPUT VOLUME
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 10
                                Me.ToolStripProgressBar1.Visible = True
                                Me.ToolStripStatusLabel1.Text = ""                                                                      'プログレスバー開始
                                Me.ToolStripStatusLabel1.Visible = True
                                Me.ToolStripStatusLabel1.Text = "Loading Volume..."
                                Me.PvGetSquelch()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivadress And
                        BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &H3 Then            'INPUT SQUELCH
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 20
                                Me.ToolStripStatusLabel1.Text = "Loading Squelch..."
                                Me.PvGetMode()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivadress And
                        BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H6 Then                                                            'INPUT MODE
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 30
                                Me.ToolStripStatusLabel1.Text = "Loading Mode..."
                                Me.PvGetRfPower()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivadress And
                        BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H14 And BytRxBufRig1(5) = &HA Then             'INPUT RFPOWER
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 40
                                Me.ToolStripStatusLabel1.Text = "Loading RF Power..."
                                Me.PvGetFreq()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivadress And
                        BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H3 Then                                                            'INPUT FREQ
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 50
                                Me.ToolStripStatusLabel1.Text = "Loading Frequency..."
                                Me.PvSetRxCall1()
                            End If
                        ElseIf BytRxBufRig1(0) = &HFE And BytRxBufRig1(1) = &HFE And BytRxBufRig1(2) = intCivadress And
                        BytRxBufRig1(3) = &HE0 And BytRxBufRig1(4) = &H15 And BytRxBufRig1(5) = &H2 Then            'RESPONSE SIGNAL
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And
                        BytRxBufRig1(7) = &H1 Then                                                                                       'DV_RX_CALL_ALL
                            ' The DV tests check only bytes 4 to 7, not the header. Byte 7 = &H01
                            ' marks the set acknowledgements, and byte 7 = &H00 marks the
                            ' output-release acknowledgements tested below.
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 60
                                Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                Me.PvSetRxCall2()
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And
                        BytRxBufRig1(7) = &H1 Then                                                                                       'DV_RX_CALL_MESSAGE
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 80
                                Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                Me.PvSetRxCall3()
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And
                        BytRxBufRig1(7) = &H1 Then                                                                                       'DV_RX_CALL_STATUS ALL CODE ACK
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 100
                                Me.ToolStripStatusLabel1.Text = "Loading Completed."
                                Me.ButtonPttOnOff.Enabled = True
                                Me.PanelPTTLock.Enabled = True
                                Me.ButtonPowerOnOff.Enabled = True
                                Me.ButtonConnect.Text = "Disconnect"
                                Me.ButtonConnect.Enabled = True
                                Bl1stBoot = True
                                If BlTrial = False Then
                                    DialogDrSet.Show()
                                End If
                                If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                    Me.TimerGetSignal.Enabled = True
                                    Exit Select
                                End If
                            End If
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H0 And BytRxBufRig1(6) = &H0 And
                        BytRxBufRig1(7) = &H0 Then                                                                                       '出力解除ACK受信1
                            ' In the output-release acknowledgements, the first two start the next
                            ' release with PvResetRxcall2 and PvResetRxcall3. The three therefore
                            ' run in order, each one triggered by the acknowledgement of the one
                            ' before.
                            MsgBox("OK出力解除1")
                            PvResetRxcall2()
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H1 And BytRxBufRig1(6) = &H0 And
                        BytRxBufRig1(7) = &H0 Then                                                                                       '出力解除ACK受信2
                            MsgBox("OK出力解除2")
                            PvResetRxcall3()
                        ElseIf BytRxBufRig1(4) = &H20 And BytRxBufRig1(5) = &H2 And BytRxBufRig1(6) = &H0 And
                        BytRxBufRig1(7) = &H0 Then                                                                                       '出力解除ACK受信3
                            MsgBox("OK出力解除3")
                        End If
                    ElseIf BytRxBufRig3(IntSearch253_3 + 0) = &HFE And BytRxBufRig3(IntSearch253_3 + 1) = &HFE And BytRxBufRig3(IntSearch253_3 + 2) = &HE0 And BytRxBufRig3(IntSearch253_3 + 3) =
                        intCivadress And BytRxBufRig3(IntSearch253_3 + 4) = &HFA And BytRxBufRig3(IntSearch253_3 + 5) = &HFD Then       'NG　エラーACK受信
                    ElseIf BytRxBufRig3(4) = &H20 And BytRxBufRig3(5) = &H2 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H0 And BytRxBufRig3(9) = &HFE And BytRxBufRig3(10) = &HFE And
                        BytRxBufRig3(11) = &HE0 And BytRxBufRig3(12) = intCivadress And
                        BytRxBufRig3(13) = &HFB And BytRxBufRig3(14) = &HFD Then                                                         'DV_RX_CALL_STATUS
                        ' A status reply (&H20 &H02 &H00 &H00 at bytes 4 to 7) followed by an ACK
                        ' reply at bytes 9 to 14. Bytes 0 to 3 and byte 8 are not tested here. It
                        ' stops TimerResetRxCall, closes SerialPort1, clears both receive buffers
                        ' and sets IntSelectBuffer to 1. Any exception in these steps is discarded
                        ' without a message.
                        Try
                            Me.TimerResetRxCall.Enabled = False
                            Me.SerialPort1.Close()

                            ' After clearing, byte 0 is zero, so this method does nothing more
                            ' until a buffer starting with &HFE arrives.
                            Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
                            Array.Clear(BytRxBufRig3, 0, BytRxBufRig3.Length)
                            IntSelectBuffer = 1
                        Catch ex As Exception
                        End Try

                    Else
                        ' This handles a buffer that matched nothing while loading. The progress
                        ' value names the stage in progress, and that stage's request is sent
                        ' again. For example, 0 resends the volume request and 50 resends
                        ' PvSetRxCall1. A value of 100 matches no case and sends nothing.
                        If Bl1stBoot = False Then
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
                Case RIG_ID51
                    ' For RIG_ID51 the buffer is read only after Application.DoEvents has
                    ' processed pending window messages and Delay has returned. The tests below
                    ' therefore see the buffer as it stands after both calls.
                    Application.DoEvents()
                    Delay(50 * 2)
                    ' Here the reply is sought at index 7 for volume, squelch, RF power and
                    ' signal, and at index 6 for mode and frequency. The value bytes keep the same
                    ' relative places as in the other layout. Volume is at 7 + 6 = 13 and 7 + 7 =
                    ' 14, mode at 6 + 5 = 11 and 6 + 6 = 12, and the frequency digits at 6 + 7 to
                    ' 6 + 9, that is 13 to 15.
                    If BytRxBufRig3(0 + 7) = &HFE And BytRxBufRig3(1 + 7) = &HFE And BytRxBufRig3(2 + 7) = &HE0 And BytRxBufRig3(3 + 7) = intCivadress And BytRxBufRig3(&H4 + 7) = &H14 And BytRxBufRig3(&H5 + 7) = &H1 Then  'INPUT VOLUME
                        Try
                            Dim VolumeString As String = ""
                            If BytRxBufRig3(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case 0
                                    If RxBufRig(6) = 0 Then
                                        VolumeString = Convert.ToString(RxBufRig(7), 16)
                                    ElseIf RxBufRig(6) >= 1 Then
                                        VolumeString = CStr(CDbl(Convert.ToString(
                                        RxBufRig(7), 16)) + (RxBufRig(6) * &H64))
                                    End If
                                Case RIG_ID51, RIG_ID51P1P2
                                    ' Same packed-decimal decoding as before, using bytes 13 and
                                    ' 14. For example, byte 13 = &H02 and byte 14 = &H05 give 5 +
                                    ' 200 = 205.
                                    If BytRxBufRig3(13) = &H0 Then
                                        VolumeString = Convert.ToString(BytRxBufRig3(14), 16)
                                    ElseIf BytRxBufRig3(13) >= &H1 Then
                                        VolumeString = CStr(CDbl(Convert.ToString(
                                        BytRxBufRig3(14), 16)) + (
                                        BytRxBufRig3(13) * &H64))
                                    End If
                            End Select
                            Me.NumericUpDownVolume.Enabled = True
                            Me.CheckBoxVolMute.Enabled = True
                            Me.NumericUpDownVolume.Value = Decimal.Parse(VolumeString)
                            Me.IntTaskPass = 1 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            ' This layout also sets the progress bar itself before asking for
                            ' squelch. The block after the If chain reads that value later in the
                            ' same call and updates the status label to match.
                            Me.ToolStripProgressBar1.Value = 10
                            Me.PvGetSquelch()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0 + 7) = &HFE And BytRxBufRig3(1 + 7) = &HFE And BytRxBufRig3(2 + 7) = &HE0 And BytRxBufRig3(3 + 7) = intCivadress And BytRxBufRig3(&H4 + 7) = &H14 And BytRxBufRig3(&H5 + 7) = &H3 Then  'INPUT SQUELCH
                        Try
                            Dim SquelchString As String = ""
                            ' As in the other layout, the squelch controls are enabled before
                            ' parsing. The value comes from bytes 13 and 14, and a failure leaves
                            ' IntTaskPass and the progress bar where they were.
                            Me.NumericUpDownSquelch.Enabled = True
                            Me.RadioButtonSqOpen.Enabled = True
                            Me.RadioButtonSqAuto.Enabled = True
                            If BytRxBufRig3(0) = &HFE And BytRxBufRig3(0) <> &HFE Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    If RxBufRig(6) = 0 Then
                                        SquelchString = Convert.ToString(RxBufRig(7), 16)
                                    ElseIf RxBufRig(6) >= 1 Then
                                        SquelchString = CStr(CDbl(Convert.ToString(
                                        RxBufRig(7), 16)) + (RxBufRig(6) * &H64))
                                    End If
                                Case RIG_ID51
                                    If BytRxBufRig3(13) = &H0 Then
                                        SquelchString = Convert.ToString(BytRxBufRig3(14), 16)
                                    ElseIf BytRxBufRig3(13) >= &H1 Then
                                        SquelchString = CStr(CDbl(Convert.ToString(
                                        BytRxBufRig3(14), 16)) + (
                                        BytRxBufRig3(13) * &H64))
                                    End If
                            End Select
                            Me.NumericUpDownSquelch.Value = Decimal.Parse(SquelchString)
                            Me.IntTaskPass = 2 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            ' The progress value 20 set here is also the stage that the retry
                            ' branch resends if the next buffer matches nothing.
                            Me.ToolStripProgressBar1.Value = 20
                            Me.PvGetMode()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(&H6) = &HFE And BytRxBufRig3(&H7) = &HFE And BytRxBufRig3(&H8) =
                    &HE0 And BytRxBufRig3(&H9) = intCivadress And BytRxBufRig3(&HA) = &H4 Then                                              'INPUT MODE
                        ' The mode test starts at index 6 and checks only command &H4, with no
                        ' sub-command. It sits before the RF power test, which starts at index 7.
                        Try
                            Me.RadioButtonModeFm.Enabled = True
                            Me.RadioButtonModeDv.Enabled = True
                            Me.RadioButtonModeFmN.Enabled = True
                            Me.RadioButtonModeDr.Enabled = True
                            If BytRxBufRig3(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    If RxBufRig(5) = &H5 And RxBufRig(&H6) = &H1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf RxBufRig(5) = &H17 And RxBufRig(&H6) = &H1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf RxBufRig(5) = &H5 And RxBufRig(&H6) = &H2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                                Case RIG_ID51
                                    ' A second DoEvents and Delay run before bytes 11 and 12 are
                                    ' read. The argument 50 * 9 / 5 uses "/", which yields a
                                    ' Double, so its value is 90.
                                    Application.DoEvents()
                                    Delay(50 * 9 / 5)
                                    If BytRxBufRig3(11) = &H5 And BytRxBufRig3(12) = &H1 Then
                                        Me.RadioButtonModeFm.Checked = True
                                    ElseIf BytRxBufRig3(11) = &H17 And BytRxBufRig3(12) = &H1 Then
                                        Me.RadioButtonModeDv.Checked = True
                                    ElseIf BytRxBufRig3(11) = &H5 And BytRxBufRig3(12) = &H2 Then
                                        Me.RadioButtonModeFmN.Checked = True
                                    End If
                            End Select
                            Me.IntTaskPass = 3 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            ' Progress 30 marks the mode stage as done, and PvGetRfPower sends the
                            ' next request.
                            Me.ToolStripProgressBar1.Value = 30
                            Me.PvGetRfPower()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    ElseIf BytRxBufRig3(&H6 + 1) = &HFE And BytRxBufRig3(&H7 + 1) = &HFE And BytRxBufRig3(&H8 + 1) =
                    &HE0 And BytRxBufRig3(&H9 + 1) = intCivadress And
                    BytRxBufRig3(&HA + 1) = &H14 And BytRxBufRig3(&HB + 1) = &HA Then                                                         'INPUT RFPOWER
                        Try
                            Me.RadioButtonRfHigh.Enabled = True
                            Me.RadioButtonRfMid.Enabled = True
                            Me.RadioButtonRfLow2.Enabled = True
                            Me.RadioButtonRfLow1.Enabled = True
                            Me.RadioButtonRfSLow.Enabled = True
                            If BytRxBufRig3(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    If RxBufRig(6) = &H2 And RxBufRig(&H7) >= 5 And RxBufRig(&H7) <= 85 Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (RxBufRig(6) = &H1 Xor RxBufRig(6) = &H2) And RxBufRig(&H7) >= 84 And
                                    RxBufRig(&H7) <= 153 Then
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf RxBufRig(6) = &H1 And RxBufRig(&H7) >= 2 And RxBufRig(&H7) <= 83 Then
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf RxBufRig(6) <= &H1 And RxBufRig(&H7) >= 81 And RxBufRig(&H7) <= 153 Then
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf RxBufRig(6) = &H0 And RxBufRig(&H7) <= 50 Then
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If
                                Case RIG_ID51
                                    ' Same ranges as in the other layout, applied to bytes 13 and
                                    ' 14 (7 + 6 and 7 + 7). For example, byte 13 = 1 with byte 14
                                    ' = 100 gives Mid, and byte 13 = 0 with 20 gives SLow.
                                    If BytRxBufRig3(13) = &H2 And BytRxBufRig3(14) >= 5 And
                                    BytRxBufRig3(14) <= 85 Then
                                        Me.RadioButtonRfHigh.Checked = True
                                    ElseIf (BytRxBufRig3(13) = &H1 Xor BytRxBufRig3(13) = &H2) And
                                    BytRxBufRig3(14) >= 84 And BytRxBufRig3(14) <= 153 Then
                                        Me.RadioButtonRfMid.Checked = True
                                    ElseIf BytRxBufRig3(13) = &H1 And BytRxBufRig3(14) >= 2 And
                                    BytRxBufRig3(14) <= 83 Then
                                        Me.RadioButtonRfLow2.Checked = True
                                    ElseIf BytRxBufRig3(13) <= &H1 And BytRxBufRig3(14) >= 81 And
                                    BytRxBufRig3(14) <= 153 Then
                                        Me.RadioButtonRfLow1.Checked = True
                                    ElseIf BytRxBufRig3(13) = &H0 And BytRxBufRig3(14) <= 50 Then
                                        Me.RadioButtonRfSLow.Checked = True
                                    End If
                            End Select
                            Me.IntTaskPass = 4 'タスク進行管理カウントアップ
                            Me.BlTaskPassed = True
                            Me.ToolStripProgressBar1.Value = 40
                            Me.PvGetFreq()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(&H6) = &HFE And BytRxBufRig3(&H7) = &HFE And BytRxBufRig3(&H8) =
                    &HE0 And BytRxBufRig3(&H9) = intCivadress And
                    BytRxBufRig3(&HA) = &H3 Then                                                                                     'INPUT FREQ
                        Try
                            ' The frequency digits are read from indices 13 to 15, which is offset
                            ' 6 plus 7 to 9. Hex and CType turn each byte into a two-digit
                            ' integer, as in the other layout.
                            For I = 13 To 15
                                intFreqDigits(I) = CType(Hex(BytRxBufRig3(I)), Integer)
                            Next
                            Dim FREQString As String = ""
                            Me.NumericUpDownFreq.Enabled = True
                            Me.ButtonTuning.Enabled = True
                            If BytRxBufRig3(0) = &H0 Then
                            End If
                            Select Case ComboBoxSelectRig.Text
                                Case RIG_ID51P1P2
                                    For P = 9 To 7 Step -1
                                        Select Case P
                                            Case 7
                                                If intFreqDigits(P) < 10 Then
                                                    FREQString = FREQString + ".0" & intFreqDigits(P)
                                                Else
                                                    FREQString = FREQString + "." & intFreqDigits(P)
                                                End If
                                            Case 8
                                                FREQString = FREQString & intFreqDigits(P).ToString("00")
                                            Case 9
                                                FREQString = FREQString & intFreqDigits(P)
                                        End Select
                                    Next P
                                ' Example: bytes 13, 14 and 15 = &H50, &H25, &H14 give "14" & "25"
                                ' & ".50" = "1425.50". The highest byte is written without
                                ' padding, so &H04 there gives "4".
                                Case RIG_ID51
                                    ' The loop runs from the highest index down, so
                                    ' 13, the lowest index, supplies the digits
                                    ' after the point, as byte 7 does for the other rig.
                                    For P = 15 To 13 Step -1
                                        Select Case P
                                            Case 13
                                                If intFreqDigits(P) < 10 Then
                                                    FREQString = FREQString + ".0" & intFreqDigits(P)
                                                Else
                                                    FREQString = FREQString + "." & intFreqDigits(P)
                                                End If
                                            Case 14
                                                FREQString = FREQString & intFreqDigits(P).ToString("00")
                                            Case 15
                                                FREQString = FREQString & intFreqDigits(P)
                                        End Select
                                    Next P
                            End Select
                            Me.NumericUpDownFreq.Value = Decimal.Parse(FREQString)
                            If Me.RadioButtonModeDr.Checked = False Then
                                intPrevFreq = Decimal.Parse(FREQString)
                            End If
                            Me.BlTaskPassed = True
                            Me.IntTaskPass = 5 'タスク進行管理カウントアップ
                            Me.CheckBoxChMemo.Enabled = True
                            Me.CheckBoxTxTot.Enabled = True
                            Me.NumericUpDownTxTot.Enabled = True
                            Me.ButtonTotRestart.Enabled = True
                            Me.BlDvRxCallReceived = True
                            Me.TimerSetRxCall.Enabled = True
                            Me.TimerTaskClick.Enabled = True
                            ' The progress value 50 set here is moved to 60 by the block after the
                            ' If chain during this same call.
                            Me.ToolStripProgressBar1.Value = 50
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(&H6 + 1) = &HFE And BytRxBufRig3(&H7 + 1) = &HFE And BytRxBufRig3(&H8 + 1) = &HE0 And BytRxBufRig3(&H9 + 1) = intCivadress And BytRxBufRig3(&HA + 1) = &H15 And BytRxBufRig3(&HB + 1) = &H2 Then 'RESPONSE SIGNAL
                        ' The signal reply is found at index 7, but the whole buffer is passed to
                        ' the handler, not just that reply.
                        Try
                            Dim DelegateSignal As New Delegate_RcvDataToRadioSignal(
                            AddressOf RcvDataToRadioSignal)
                            Me.Invoke(DelegateSignal, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) =
                    &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) = intCivadress And
                    BytRxBufRig3(&H4) = &H20 And BytRxBufRig3(&H5) = &H0 And
                    BytRxBufRig3(&H6) = &H1 Then                                                                                         'DV_RX_CALL_ALL
                        ' In this layout the DV call replies are still matched at index 0, with
                        ' the same header as the RIG_ID51P1P2 replies.
                        Try
                            Dim DelegateCallData As New Delegate_RcvDataToRadioDvRxCallData(
                            AddressOf RcvDataToRadioDvRxCallData)
                            Me.Invoke(DelegateCallData, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) =
                    &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) = intCivadress And
                    BytRxBufRig3(4) = &H20 And BytRxBufRig3(5) = &H1 And
                    BytRxBufRig3(6) = &H1 Then                                                                                          'DV_RX_CALL_MESSAGE
                        Try
                            ' Before the message reply is handed on, DoEvents and Delay(50) run.
                            ' RcvDataToRadioDvRxCallMessage therefore reads the buffer only after
                            ' both calls have returned.
                            System.Windows.Forms.Application.DoEvents()
                            Module_Delay.Delay(50)
                            Dim DelegateCallMessage As New Delegate_RcvDataToRadioDvRxCallMessage(
                            AddressOf RcvDataToRadioDvRxCallMessage)
                            Me.Invoke(DelegateCallMessage, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    ElseIf BytRxBufRig3(0) = &HFE And
                         BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = &HE0 And BytRxBufRig3(3) = intCivadress And BytRxBufRig3(4) = &H20 And BytRxBufRig3(5) = &H2 And
                         BytRxBufRig3(6) = &H1 Then                                                                                     'DV_RX_CALL_STATUS
                        Try
                            Dim DelegateCallStatus As New Delegate_RcvDataToRadioDvRxCallStatus(
                            AddressOf RcvDataToRadioDvRxCallStatus)
                            Me.Invoke(DelegateCallStatus, New Object() {BytRxBufRig3})
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    ElseIf BytRxBufRig3(IntSearch253_3 + 0) = &HFE And BytRxBufRig3(IntSearch253_3 + 1) = &HFE And BytRxBufRig3(IntSearch253_3 + 2) = &HE0 And BytRxBufRig3(IntSearch253_3 + 3) =
                    intCivadress And BytRxBufRig3(IntSearch253_3 + 4) = &HFB And BytRxBufRig3(IntSearch253_3 + 5) = &HFD Then            ''ACK
                        ' The ACK is located through IntSearch253_3, one past the first &HFD, so
                        ' it is the reply that follows the first one. The nested tests then look
                        ' at index 0, with the address in byte 2 and &HE0 in byte 3, to tell which
                        ' request was acknowledged. This layout chooses the next step from those
                        ' bytes rather than from IntTaskPass.
                        If BytRxBufRig3(0) = &HFE And
                        BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = intCivadress And
                        BytRxBufRig3(3) = &HE0 And BytRxBufRig3(4) = &H14 And BytRxBufRig3(5) = &H1 Then            'INPUT VOLUME
                            ' Each match acts only while Bl1stBoot is False. It sets the progress
                            ' value and sends the next request of the loading chain.
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 10
                                Me.ToolStripProgressBar1.Visible = True
                                Me.ToolStripStatusLabel1.Text = ""                                                                      'プログレスバー開始
                                Me.ToolStripStatusLabel1.Visible = True
                                Me.ToolStripStatusLabel1.Text = "Loading Volume..."
                                Me.PvGetSquelch()
                            End If
                        ElseIf BytRxBufRig3(0) = &HFE And
                        BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = intCivadress And
                        BytRxBufRig3(3) = &HE0 And BytRxBufRig3(4) = &H14 And BytRxBufRig3(5) = &H3 Then            'INPUT SQUELCH
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 20
                                Me.ToolStripStatusLabel1.Text = "Loading Squelch..."
                                Me.PvGetMode()
                            End If
                        ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = intCivadress And
                        BytRxBufRig3(3) = &HE0 And BytRxBufRig3(4) = &H6 Then                                                           'INPUT MODE
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 30
                                Me.ToolStripStatusLabel1.Text = "Loading Mode..."
                                Me.PvGetRfPower()
                            End If
                        ElseIf BytRxBufRig3(0) = &HFE And
                        BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = intCivadress And
                        BytRxBufRig3(3) = &HE0 And BytRxBufRig3(4) = &H14 And BytRxBufRig3(5) = &HA Then            'INPUT RFPOWER
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 40
                                Me.ToolStripStatusLabel1.Text = "Loading RF Power..."
                                Me.PvGetFreq()
                            End If
                        ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = intCivadress And
                        BytRxBufRig3(3) = &HE0 And BytRxBufRig3(4) = &H3 Then                                                           'INPUT FREQ
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 50
                                Me.ToolStripStatusLabel1.Text = "Loading Frequency..."
                                Me.PvSetRxCall1()
                            End If
                        ElseIf BytRxBufRig3(0) = &HFE And BytRxBufRig3(1) = &HFE And BytRxBufRig3(2) = intCivadress And
                        BytRxBufRig3(3) = &HE0 And BytRxBufRig3(4) = &H15 And BytRxBufRig3(5) = &H2 Then            'RESPONSE SIGNAL
                        ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H0 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H1 Then                                                                                      'DV_RX_CALL_ALL
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 60
                                Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                Me.PvSetRxCall2()
                            End If
                        ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H1 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H1 Then                                                                                      'DV_RX_CALL_MESSAGE
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 80
                                Me.ToolStripStatusLabel1.Text = "Loading option2..."
                                Me.PvSetRxCall3()
                            End If
                        ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H2 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H1 Then                                                                                      'DV_RX_CALL_STATUS ALL CODE ACK
                            ' This completion starts TimerGetSignal unconditionally, before
                            ' checking any mode button. The If further down has an empty body.
                            If Bl1stBoot = False Then
                                Me.ToolStripProgressBar1.Value = 100
                                Me.ToolStripStatusLabel1.Text = "Loading Completed."
                                Me.TimerGetSignal.Enabled = True
                                Me.ButtonPttOnOff.Enabled = True
                                Me.PanelPTTLock.Enabled = True
                                Me.ButtonPowerOnOff.Enabled = True
                                Me.ButtonConnect.Text = "Disconnect"
                                Me.ButtonConnect.Enabled = True
                                Bl1stBoot = True
                                If BlTrial = False Then
                                    DialogDrSet.Show()
                                End If
                                If StrOptionSelectDr = "1" Then
                                    Me.RadioButtonModeDr.Checked = True
                                End If
                                If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                End If
                            End If
                        ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H0 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H0 Then                                                                                      '出力解除ACK受信1
                            ' The output-release acknowledgements chain here as well. The first
                            ' starts PvResetRxcall2 and the second starts PvResetRxcall3.
                            MsgBox("OK3出力解除1")
                            PvResetRxcall2()
                        ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H1 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H0 Then                                                                                      '出力解除ACK受信2
                            MsgBox("OK3出力解除2")
                            PvResetRxcall3()
                        ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H2 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H0 Then                                                                                      '出力解除ACK受信3
                            MsgBox("OK3出力解除3")
                        End If
                    ElseIf BytRxBufRig3(IntSearch253_3 + 0) = &HFE And BytRxBufRig3(IntSearch253_3 + 1) = &HFE And BytRxBufRig3(IntSearch253_3 + 2) = &HE0 And BytRxBufRig3(IntSearch253_3 + 3) =
                    intCivadress And BytRxBufRig3(IntSearch253_3 + 4) = &HFA And BytRxBufRig3(IntSearch253_3 + 5) = &HFD Then           'NG　エラーACK受信
                    ElseIf BytRxBufRig3(4) = &H20 And
                        BytRxBufRig3(5) = &H2 And BytRxBufRig3(6) = &H0 And
                        BytRxBufRig3(7) = &H0 And BytRxBufRig3(9) = &HFE And BytRxBufRig3(10) = &HFE And
                        BytRxBufRig3(11) = &HE0 And BytRxBufRig3(12) = intCivadress And
                        BytRxBufRig3(13) = &HFB And BytRxBufRig3(14) = &HFD Then                                                         'DV_RX_CALL_STATUS
                        ' The same close sequence as in the other layout: status reply plus ACK at
                        ' bytes 9 to 14. It stops the timer, closes the port, clears both buffers
                        ' and sets IntSelectBuffer to 1.
                        Try
                            Me.TimerResetRxCall.Enabled = False
                            Me.SerialPort1.Close()

                            Array.Clear(BytRxBufRig1, 0, BytRxBufRig1.Length)
                            Array.Clear(BytRxBufRig3, 0, BytRxBufRig3.Length)
                            IntSelectBuffer = 1
                        Catch ex As Exception
                        End Try

                    Else
                        ' This handles a buffer that matched nothing while loading. The request
                        ' for the stage named by the progress value is resent.
                        If Bl1stBoot = False Then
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
                    End If     'End If フラグ監視
                    ' This block runs after the If chain on every call while loading, whether or
                    ' not a reply matched. It sets the status label for the current progress
                    ' value. From 50, 60 and 80 it also moves the bar one step, to 60, 80 and 100,
                    ' without sending a request.
                    If Bl1stBoot = False Then
                        Select Case ToolStripProgressBar1.Value
                            Case 0
                                ' At 0 no stage has finished yet, so the volume request is sent.
                                PvGetVolume()
                            Case 10
                                Me.ToolStripProgressBar1.Value = 10
                                Me.ToolStripProgressBar1.Visible = True
                                Me.ToolStripStatusLabel1.Text = ""                                                                      'プログレスバー開始
                                Me.ToolStripStatusLabel1.Visible = True
                                Me.ToolStripStatusLabel1.Text = "Loading Volume..."
                            Case 20
                                Me.ToolStripStatusLabel1.Text = "Loading Squelch..."
                            Case 30
                                Me.ToolStripStatusLabel1.Text = "Loading Mode..."
                            Case 40
                                Me.ToolStripStatusLabel1.Text = "Loading RF Power..."
                            Case 50
                                Me.ToolStripStatusLabel1.Text = "Loading Frequency..."
                                Me.ToolStripProgressBar1.Value = 60
                            Case 60
                                Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                Me.ToolStripProgressBar1.Value = 80
                            Case 80
                                Me.ToolStripStatusLabel1.Text = "Loading Option1..."
                                Me.ToolStripProgressBar1.Value = 100
                            ' Completion happens on a later call that finds the bar already at
                            ' 100, which the Case 80 arm set earlier. The Select reads the value
                            ' once, so Case 80 and Case 100 never run in the same pass.
                            Case 100
                                Me.ToolStripStatusLabel1.Text = "Loading Completed."
                                Me.ButtonPttOnOff.Enabled = True
                                Me.PanelPTTLock.Enabled = True
                                Me.ButtonPowerOnOff.Enabled = True
                                Me.ButtonConnect.Text = "Disconnect"
                                Me.ButtonConnect.Enabled = True
                                Me.StationWatcherSToolStripMenuItem.Enabled = True
                                ' Setting Bl1stBoot to True ends loading. Every section of this
                                ' method guarded by Bl1stBoot = False, including this block, is
                                ' skipped from then on.
                                Bl1stBoot = True
                                If BlTrial = False Then
                                    DialogDrSet.Show()
                                End If
                                If StrOptionSelectDr = "1" Then
                                    Me.RadioButtonModeDr.Checked = True
                                End If
                                If Me.RadioButtonModeDv.Checked = False And Me.RadioButtonModeDr.Checked = False Then
                                End If
                        End Select
                    End If
            End Select
        End If
    End Sub
End Class
