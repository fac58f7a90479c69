Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"
    '*********************************************************************************
    '*  Declarations
    '*********************************************************************************
    Public IntPrevSignal As Integer
    ''' <summary>
    ''' Last frequency read back from the radio, held as a Decimal. When DR mode is checked, the
    ''' frequency branches of RcvDataToRadio1 skip the store, so the value from before is kept.
    ''' </summary>
    Dim intPrevFreq As Decimal
    ''' <summary>
    ''' Stage marker for the loading chain. The reply handlers set it to 1 through 5. The OK-frame
    ''' branch of RcvDataToRadio1 reads it to choose the next query, because an OK frame names no
    ''' command of its own.
    ''' </summary>
    Private IntTaskPass As Integer
    ''' <summary>
    ''' Index just past the first &amp;HFD in the receive buffer, set by RcvDataToRadio1. The second
    ''' frame of a buffer is matched from here, and RcvDataToRadioRfSignal reads its power bytes
    ''' relative to it.
    ''' </summary>
    Private IntSearch253_1 As Integer
    ''' <summary>
    ''' Set True together with IntTaskPass once a decoded reply has been applied to the controls.
    ''' </summary>
    Private BlTaskPassed As Boolean
    ''' <summary>
    ''' Set True after a frequency reply has been applied, here and in RcvDataToRadio1.
    ''' </summary>
    Private BlDvRxCallReceived As Boolean

#End Region

    ''' <summary>
    ''' Declared WithEvents so the form's handlers can attach to them with Handles clauses. The
    ''' frequency reply enables the memo box and the transmit timeout controls, and the volume reply
    ''' enables the mute box.
    ''' </summary>
    Friend WithEvents CheckBoxChMemo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxVolMute As System.Windows.Forms.CheckBox
    Friend WithEvents NumericUpDownTxTot As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxTxTot As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonTotRestart As System.Windows.Forms.Button
    ''' <summary>
    ''' Its Text selects the byte layout in every handler here, compared with RIG_ID51P1P2 and
    ''' RIG_ID51. Text that matches neither skips the decoding.
    ''' </summary>
    Friend WithEvents ComboBoxSelectRig As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Enabled together with the PTT button, both when a signal reading is accepted and when
    ''' loading completes.
    ''' </summary>
    Friend WithEvents PanelPTTLock As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonModeDr As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Reads the volume level from the last reply into NumericUpDownVolume. The RIG_ID51P1P2 layout
    ''' is read from RxBufRig at 6 and 7. The RIG_ID51 layout is read from BytRxBufRig1 at 13 and
    ''' 14, where its reply sits behind the echoed request.
    ''' </summary>
    Private Sub RcvDataToRadioVolume()
        Dim Data As String = ""

        ' A debug print only, made when the second buffer's first byte is not zero. The two bytes
        ' are joined as text, so 254 and 254 print as 254254.
        If BytRxBufRig2(0) <> 0 Then
            Debug.Print("Volume(0) = " & BytRxBufRig1(0) & BytRxBufRig2(0))
        End If

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                If (RxBufRig(6) = 0) Then
                    ' With no hundreds byte, the hex digits of byte 7 are the whole value, so &H45
                    ' gives "45". A byte with a digit from A to F, such as &H0A, gives "a", which
                    ' the parse below rejects.
                    Data = Convert.ToString(RxBufRig(7), 16)
                ElseIf (RxBufRig(6) >= 1) Then
                    ' Byte 7 is read as two decimal digits stored in hex, and byte 6 gives the
                    ' hundreds. So bytes 1 and 0x28 give "28" + 100 = 128. A Byte is never
                    ' negative, so one of the two branches always sets Data.
                    Data = CDbl(Convert.ToString(RxBufRig(7), 16)) + (RxBufRig(6) * 100)
                End If

            Case RIG_ID51
                If (BytRxBufRig1(13) = 0) Then
                    Data = Convert.ToString(BytRxBufRig1(14), 16)
                ElseIf (BytRxBufRig1(13) >= 1) Then
                    ' This is the same decoding as the other model, with index 13 holding the
                    ' hundreds and index 14 the two low digits.
                    Data = CDbl(Convert.ToString(BytRxBufRig1(14), 16)) + (BytRxBufRig1(13) * 100)
                End If

        End Select

        NumericUpDownVolume.Enabled = True
        CheckBoxVolMute.Enabled = True
        ' Integer.Parse throws FormatException on hex letters, and the Value setter throws
        ' ArgumentOutOfRangeException outside Minimum and Maximum. Nothing here catches either
        ' one, so the stage marker below stays unchanged and the controls stay enabled.
        NumericUpDownVolume.Value = Integer.Parse(Data)

        ' Each reply handler records its step: 1 volume, 2 squelch, 3 mode, 4 RF power, 5
        ' frequency. The signal handlers set neither IntTaskPass nor BlTaskPassed.
        IntTaskPass = 1
        BlTaskPassed = True

    End Sub

    ''' <summary>
    ''' Uses the same decoding as the volume handler, applied to NumericUpDownSquelch. The squelch
    ''' controls are enabled first, so they stay enabled if the parse or the range check throws.
    ''' </summary>
    Private Sub RcvDataToRadioSquelch()
        Dim Data As String = ""

        NumericUpDownSquelch.Enabled = True
        RadioButtonSqOpen.Enabled = True
        RadioButtonSqAuto.Enabled = True

        ' The debug print here fires only when the second buffer starts with &HFE and the first
        ' does not. It prints the bytes at index 86 instead of index 0.
        If (BytRxBufRig2(0) = 254) And (BytRxBufRig1(0) <> 254) Then
            Debug.Print("Squelch(0x56) = " & BytRxBufRig1(86) & BytRxBufRig2(86))
        End If

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                If (RxBufRig(6) = 0) Then
                    Data = Convert.ToString(RxBufRig(7), 16)
                ElseIf (RxBufRig(6) >= 1) Then
                    Data = CDbl(Convert.ToString(RxBufRig(7), 16)) + (RxBufRig(6) * 100)
                End If

            Case RIG_ID51
                If (BytRxBufRig1(13) = 0) Then
                    Data = Convert.ToString(BytRxBufRig1(14), 16)
                ElseIf (BytRxBufRig1(13) >= 1) Then
                    ' The digits are read the same way as the volume reply, so bytes 02 and &H55
                    ' give "55" + 200 = 255, stored back as the text "255".
                    Data = CDbl(Convert.ToString(BytRxBufRig1(14), 16)) + (BytRxBufRig1(13) * 100)
                End If

        End Select

        NumericUpDownSquelch.Value = Integer.Parse(Data)

        IntTaskPass = 2
        BlTaskPassed = True

    End Sub

    ''' <summary>
    ''' Enables all four mode buttons, then checks at most one of FM, DV and FM-N from the mode byte
    ''' and the filter byte.
    ''' </summary>
    Private Sub RcvDataToRadioMode()

        RadioButtonModeFm.Enabled = True
        RadioButtonModeDv.Enabled = True
        RadioButtonModeFmN.Enabled = True
        RadioButtonModeDr.Enabled = True

        If BytRxBufRig2(0) <> 0 Then
            Debug.Print("Mode(0) = 0x01 " & BytRxBufRig1(0) & BytRxBufRig2(0))
        End If

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                ' For RIG_ID51P1P2 the mode is in byte 5 and the filter in byte 6. 5 with 1 is FM,
                ' &H17 with 1 is DV, and 5 with 2 is FM-N.
                If (RxBufRig(5) = 5) And (RxBufRig(6) = 1) Then
                    RadioButtonModeFm.Checked = True
                ElseIf (RxBufRig(5) = &H17) And (RxBufRig(6) = 1) Then
                    RadioButtonModeDv.Checked = True
                ElseIf (RxBufRig(5) = 5) And (RxBufRig(6) = 2) Then
                    RadioButtonModeFmN.Checked = True
                End If

            Case RIG_ID51
                ' Byte 11 holds the mode, and byte 12 separates 1 (FM or DV) from 2 (FM-N). If no
                ' pair matches, no mode button changes; DR is never checked here.
                If (BytRxBufRig1(11) = 5) And (BytRxBufRig1(12) = 1) Then
                    RadioButtonModeFm.Checked = True
                ElseIf (BytRxBufRig1(11) = &H17) And (BytRxBufRig1(12) = 1) Then
                    RadioButtonModeDv.Checked = True
                ElseIf (BytRxBufRig1(11) = 5) And (BytRxBufRig1(12) = 2) Then
                    RadioButtonModeFmN.Checked = True
                End If

        End Select

        IntTaskPass = 3
        BlTaskPassed = True

    End Sub

    ''' <summary>
    ''' Picks one of five power buttons from the hundreds byte and the low byte. The bounds are the
    ''' decimal forms of the hex bounds in RcvDataToRadio1 (85 is &amp;H55, 153 is &amp;H99, 50 is
    ''' &amp;H32), so both methods choose the same button for the same bytes.
    ''' </summary>
    Private Sub RcvDataToRadioRf()

        ' RF Power
        RadioButtonRfHigh.Enabled = True
        RadioButtonRfMid.Enabled = True
        RadioButtonRfLow2.Enabled = True
        RadioButtonRfLow1.Enabled = True
        RadioButtonRfSLow.Enabled = True

        If BytRxBufRig2(0) <> 0 Then
            Debug.Print("RF(0) = " & BytRxBufRig1(0) & BytRxBufRig2(0))
        End If

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                ' The tests run in order and the ranges overlap. 2 and 84 is High, 1 and 84 is
                ' Mid, 1 and 82 is Low2, 0 and 100 is Low1, and 0 and 40 is SLow. The Xor acts as
                ' Or, because byte 6 cannot equal 1 and 2 at once.
                If (RxBufRig(6) = 2) And ((RxBufRig(7) >= 5) And (RxBufRig(7) <= 85)) Then
                    RadioButtonRfHigh.Checked = True
                ElseIf ((RxBufRig(6) = 1) Xor (RxBufRig(6) = 2)) And ((RxBufRig(7) >= 84) And (RxBufRig(7) <= 153)) Then
                    RadioButtonRfMid.Checked = True
                ElseIf (RxBufRig(6) = 1) And ((RxBufRig(7) >= 2) And (RxBufRig(7) <= 83)) Then
                    RadioButtonRfLow2.Checked = True
                ElseIf (RxBufRig(6) <= 1) And ((RxBufRig(7) >= 81) And (RxBufRig(7) <= 153)) Then
                    RadioButtonRfLow1.Checked = True
                ElseIf (RxBufRig(6) = 0) And (RxBufRig(7) <= 50) Then
                    RadioButtonRfSLow.Checked = True
                End If

            Case RIG_ID51
                ' This is the same ordered ladder on bytes 13 and 14. A pair that fits no range,
                ' such as 0 and 60, leaves every button as it was.
                If (BytRxBufRig1(13) = 2) And ((BytRxBufRig1(14) >= 5) And (BytRxBufRig1(14) <= 85)) Then
                    RadioButtonRfHigh.Checked = True
                ElseIf ((BytRxBufRig1(13) = 1) Xor (BytRxBufRig1(13) = 2)) And ((BytRxBufRig1(14) >= 84) And (BytRxBufRig1(14) <= 153)) Then
                    RadioButtonRfMid.Checked = True
                ElseIf (BytRxBufRig1(13) = 1) And ((BytRxBufRig1(14) >= 2) And (BytRxBufRig1(14) <= 83)) Then
                    RadioButtonRfLow2.Checked = True
                ElseIf (BytRxBufRig1(13) <= 1) And ((BytRxBufRig1(14) >= 81) And (BytRxBufRig1(14) <= 153)) Then
                    RadioButtonRfLow1.Checked = True
                ElseIf (BytRxBufRig1(13) = 0) And (BytRxBufRig1(14) <= 50) Then
                    RadioButtonRfSLow.Checked = True
                End If

        End Select

        IntTaskPass = 4
        BlTaskPassed = True

    End Sub

    ''' <summary>
    ''' Builds the frequency text from three numbers, highest index first, and writes it to
    ''' NumericUpDownFreq. Each element must be from 0 to 99 so that it adds exactly two digits. The
    ''' indices read are 7 to 9 for RIG_ID51P1P2 and 13 to 15 for RIG_ID51.
    ''' </summary>
    Private Sub RcvDataToRadioFreq(ByVal data() As Integer)
        Dim Freq As String = ""

        NumericUpDownFreq.Enabled = True
        ButtonTuning.Enabled = True

        If BytRxBufRig2(0) <> 0 Then
            Debug.Print("Freq(0) = " & BytRxBufRig1(0) & BytRxBufRig2(0))
        End If

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                ' The loop counts down so the highest part comes first: data(9)=4, data(8)=5,
                ' data(7)=5 give "0405.05". Each index gets two digits.
                For i = 9 To 7 Step -1
                    Select Case i
                        Case 7
                            If data(i) < 10 Then
                                ' The padding matters: without it, 5 would give 405.5 instead of
                                ' 405.05.
                                Freq &= ".0" & data(i)
                            Else
                                Freq &= "." & data(i)
                            End If
                        Case 9, 8
                            Freq &= data(i).ToString("00")
                    End Select
                Next

            Case RIG_ID51
                ' This is the same order for the ID-51 layout: index 15, then 14, then 13 as the
                ' part after the point.
                For i = 15 To 13 Step -1
                    Select Case i
                        Case 13
                            If data(i) < 10 Then
                                Freq &= ".0" & data(i)
                            Else
                                Freq &= "." & data(i)
                            End If
                        Case 15, 14
                            Freq &= data(i).ToString("00")
                    End Select
                Next

        End Select

        ' The string is converted to Decimal on assignment. A value outside the control's Minimum
        ' and Maximum raises ArgumentOutOfRangeException.
        NumericUpDownFreq.Value = Freq
        ' The same text is converted to Decimal again. This handler stores it in every mode, while
        ' RcvDataToRadio1 skips the store in DR mode.
        intPrevFreq = Freq

        BlTaskPassed = True
        IntTaskPass = 5
        ' The memo box and the transmit timeout controls become usable only after the frequency,
        ' the last stage here, has been read.
        CheckBoxChMemo.Enabled = True
        CheckBoxTxTot.Enabled = True
        NumericUpDownTxTot.Enabled = True
        ButtonTotRestart.Enabled = True
        BlDvRxCallReceived = True

    End Sub

    ''' <summary>
    ''' Decodes the receive buffer that the parser hands over, so the name BytRxBufRig1 stands for
    ''' that buffer here.
    ''' </summary>
    Private Sub RcvDataToRadioSignal(ByVal BytRxBufRig1 As Byte())
        Dim Data As Integer = 0
        Dim Data1 As String = ""

        Static NoCallSign As String = "NOCALL"

        ' BytRxBufRig1 is the parameter here, but BytRxBufRig2 is the form's own buffer, so the
        ' print pairs bytes from two sources.
        If BytRxBufRig2(0) <> 0 Then
            Debug.Print("Signal(0) = " & BytRxBufRig1(0) & BytRxBufRig2(0))
        End If

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                ' Readings with byte 6 above 2 or byte 7 above 133 are skipped entirely, leaving
                ' the bar and buttons as they were.
                If (BytRxBufRig1(6) <= 2) And (BytRxBufRig1(7) <= 133) Then

                    If BytRxBufRig1(6) = 0 Then
                        ' Uses the same BCD reading as the volume reply: 00 and &H42 give "42",
                        ' and 01 and &H28 give 128.
                        Data1 = Convert.ToString(BytRxBufRig1(7), 16)
                    ElseIf BytRxBufRig1(6) > 0 Then
                        Data1 = CDbl(Convert.ToString(BytRxBufRig1(7), 16)) + (BytRxBufRig1(6) * 100)
                    End If

                    LabelSignal.Text = "Signal"
                    ProgressBarSignal.ForeColor = Color.Lime

                    ' A hex letter in the digit byte makes this parse throw. The handler runs
                    ' through Invoke, which passes the exception back to the Try in
                    ' RcvDataToRadio1, and that Try shows it in a message box.
                    Data = Integer.Parse(Data1)

                    ' The check above allows up to 2 hundreds plus "85", which is 285, so the
                    ' count is capped at 255.
                    If Data > 255 Then
                        Data = 255
                    End If

                    ' A single zero reading is recorded but does not move the bar; only a second
                    ' zero in a row clears it. Readings 40, 0, 0 leave the bar at 40, then 40,
                    ' then 0. A nonzero reading equal to the last one changes nothing.
                    If (Data > 0) And (IntPrevSignal <> Data) Then
                        ' ProgressBar.Value throws ArgumentOutOfRangeException outside the bar's
                        ' Minimum and Maximum, so the cap above must stay within Maximum.
                        ProgressBarSignal.Value = Data
                        IntPrevSignal = Data
                    ElseIf (Data = 0) And (IntPrevSignal <> 0) Then
                        IntPrevSignal = Data
                    ElseIf (Data = 0) And (IntPrevSignal = 0) Then
                        ProgressBarSignal.Value = 0
                        IntPrevSignal = Data
                    End If

                    ' An accepted reading enables the power and PTT controls and labels the power
                    ' button OFF, whatever state they were in before.
                    ButtonPowerOnOff.Enabled = True
                    ButtonPowerOnOff.Text = "OFF"
                    ButtonPttOnOff.Enabled = True
                    PanelPTTLock.Enabled = True

                    ' This re-arms the poll at the shortest interval so the next signal reading
                    ' follows right away.
                    TimerGetSignal.Interval = 1
                    TimerGetSignal.Enabled = True
                End If

            Case RIG_ID51
                If BytRxBufRig1(13) = 0 Then
                    Data1 = Convert.ToString(BytRxBufRig1(14), 16)
                ElseIf BytRxBufRig1(13) > 0 Then
                    Data1 = CDbl(Convert.ToString(BytRxBufRig1(14), 16)) + (BytRxBufRig1(13) * 100)
                End If

                ' Applies the same acceptance limits to bytes 13 and 14, where the reply follows
                ' the 7-byte echo of the signal request.
                If (BytRxBufRig1(13) <= 2) And (BytRxBufRig1(14) <= 133) Then
                    If BytRxBufRig1(13) = 0 Then
                        Data1 = Convert.ToString(BytRxBufRig1(14), 16)
                    ElseIf BytRxBufRig1(13) > 0 Then
                        Data1 = CDbl(Convert.ToString(BytRxBufRig1(14), 16)) + (BytRxBufRig1(13) * 100)
                    End If

                    LabelSignal.Text = "Signal"
                    ProgressBarSignal.ForeColor = Color.Lime

                    Data = Integer.Parse(Data1)

                    If Data > 255 Then
                        Data = 255
                    End If

                    If (Data > 0) And (IntPrevSignal <> Data) Then
                        ProgressBarSignal.Value = Data
                        IntPrevSignal = Data
                    ElseIf (Data = 0) And (IntPrevSignal <> 0) Then
                        IntPrevSignal = Data
                    ElseIf (Data = 0) And (IntPrevSignal = 0) Then
                        ProgressBarSignal.Value = 0
                        IntPrevSignal = Data
                    End If

                    ButtonPowerOnOff.Enabled = True
                    ButtonPowerOnOff.Text = "OFF"
                    ButtonPttOnOff.Enabled = True
                    PanelPTTLock.Enabled = True

                    Static IntValueNoCall As Integer = 0

                    TimerGetSignal.Interval = 1

                    ' RcvDataToRadio1 turns TimerGetSignal off before it hands over an ID-51
                    ' frame. A reading outside the limits above therefore leaves the timer
                    ' stopped.
                    TimerGetSignal.Enabled = True

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Shows a power reading on the signal bar, relabelled POWER and coloured red. The byte goes to
    ''' the bar unconverted, so &amp;H50 sets 80, not 50.
    ''' </summary>
    Private Sub RcvDataToRadioRfSignal()
        Dim Data As String = ""

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                Data = Convert.ToString(RxBufRig(6), 16)
                LabelSignal.Text = "POWER"
                ProgressBarSignal.ForeColor = Color.Red
                ProgressBarSignal.Value = RxBufRig(7)
            Case RIG_ID51
                ' The ID-51 power bytes are read at an offset held in IntSearch253_1 rather than
                ' at fixed positions.
                Data = Convert.ToString(RxBufRig(IntSearch253_1 + 6), 16)

                LabelSignal.Text = "POWER"
                ProgressBarSignal.ForeColor = Color.Red
                ' With &HFD at index 6, IntSearch253_1 is 7 and the bar takes byte 14.
                ProgressBarSignal.Value = RxBufRig(IntSearch253_1 + 7)
        End Select

        ' This lets the label, colour and bar changes paint before Delay holds the UI thread.
        Application.DoEvents()

        Delay(100)
    End Sub

End Class
