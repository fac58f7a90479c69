' Connects the frequency, volume, RF power, squelch and FM mode controls to the rig on
' SerialPort1, and runs the timers that send reads and the frequency write. Each command built
' here is the shared header, a short option byte array and the shared footer, written in one call.
' Control handlers store the new value in a field, then write at once, call SetVolume or
' SetSquelch, or enable TimerSetFreq, which sends the frequency on its next tick and disables
' itself. The read timers arm a Busy flag on their first tick, and the volume and squelch reads
' also wait for IntTaskPass to be 0 or 1.
Imports System
Imports System.IO.Ports

Partial Public Class FormMain
    Inherits Form

#Region "RFset Panel"
#Region "Freq,Ch,FreqMemo"
    ''' <summary>
    ''' Takes one of two paths, chosen mainly by whether intFreq still equals intPrevFreq. When they
    ''' match and the value is neither 0 nor 108, it may start TimerSetFreq (DR mode only), may copy
    ''' the value into intFreq, and checks the memo button whose text equals the value. When they
    ''' differ, it checks the matching memo button, stops signal polling and starts TimerSetFreq,
    ''' swallowing any error.
    ''' </summary>
    Private Sub NumericUpDownFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownFreq.ValueChanged
        Dim blFreqMemo As Boolean

        ' While TextBoxDvAccessR1 is empty the change is ignored entirely: no memo button is
        ' updated and TimerSetFreq is not started.
        If TextBoxDvAccessR1.Text = "" Then Exit Sub

        'リレー反応しない周波数対策
        '10MHzオフセットができない為、
        'トランシーブでオフセットしないもの
        If (NumericUpDownFreq.Value <> 0 And NumericUpDownFreq.Value <> 108) And intFreq = intPrevFreq Then
            ' Only DR mode starts the write on this path, and only when the value differs from
            ' intFreq and intFreq is nonzero. Example: intFreq = intPrevFreq = 430 and the user
            ' picks 439 in DR mode, so TimerSetFreq is enabled and sends 439 on its next tick.
            If RadioButtonModeDr.Checked = True And NumericUpDownFreq.Value <> intFreq And intFreq <> 0 Then
                TimerSetFreq.Enabled = True
            End If
            ' Both sides of the Xor test RadioButtonModeDr in opposite ways, so at most one side
            ' is true and the test acts as an Or. intFreq follows the control in non-DR mode with
            ' Offset5M checked, or in DR mode with OffsetZero checked; otherwise it keeps its old
            ' value.
            If ((Not RadioButtonModeDr.Checked And RadioButtonOffset5M.Checked) Xor (RadioButtonModeDr.Checked And RadioButtonOffsetZero.Checked)) And NumericUpDownFreq.Value <> 108 Then intFreq = NumericUpDownFreq.Value
            ProgressBarSignal.Value = 0
            If NumericUpDownFreq.Value <> 108 Then
                ' Each memo box is tested on its own, so when several boxes hold the value, each
                ' matching button is checked in turn, box 4 last.
                If IsNumeric(TextBoxChMemo1.Text) Then
                    ' A memo box whose text is not a number, an empty one too, is skipped.
                    If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo1.Text) Then
                        RadioButtonChMemo1.Checked = True
                        blFreqMemo = True
                    End If
                End If
                If IsNumeric(TextBoxChMemo2.Text) Then
                    If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo2.Text) Then
                        RadioButtonChMemo2.Checked = True
                        blFreqMemo = True
                    End If
                End If
                If IsNumeric(TextBoxChMemo3.Text) Then
                    If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo3.Text) Then
                        RadioButtonChMemo3.Checked = True
                        blFreqMemo = True
                    End If
                End If
                If IsNumeric(TextBoxChMemo4.Text) Then
                    If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo4.Text) Then
                        RadioButtonChMemo4.Checked = True
                        blFreqMemo = True
                    End If
                End If
                ' No box matched, so all four buttons are cleared rather than leaving an earlier
                ' match checked.
                If blFreqMemo = False Then
                    RadioButtonChMemo1.Checked = False
                    RadioButtonChMemo2.Checked = False
                    RadioButtonChMemo3.Checked = False
                    RadioButtonChMemo4.Checked = False
                End If
            End If
        Else
            ' Reached when the value is 0 or 108, or when intFreq differs from intPrevFreq. Only
            ' the last case does any work; a value of 0 or 108 with equal fields is ignored.
            If intFreq <> intPrevFreq Then
                ' Memo boxes whose text is not a number are skipped, so they do not keep the
                ' polling from stopping or the tuning timer from starting.
                Try
                    'FreqMemoに合致したらOn
                    If NumericUpDownFreq.Value <> 108 Then
                        If IsNumeric(TextBoxChMemo1.Text) Then
                            If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo1.Text) Then
                                RadioButtonChMemo1.Checked = True
                                blFreqMemo = True
                            End If
                        End If
                        If IsNumeric(TextBoxChMemo2.Text) Then
                            If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo2.Text) Then
                                RadioButtonChMemo2.Checked = True
                                blFreqMemo = True
                            End If
                        End If
                        If IsNumeric(TextBoxChMemo3.Text) Then
                            If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo3.Text) Then
                                RadioButtonChMemo3.Checked = True
                                blFreqMemo = True
                            End If
                        End If
                        If IsNumeric(TextBoxChMemo4.Text) Then
                            If NumericUpDownFreq.Value = Decimal.Parse(TextBoxChMemo4.Text) Then
                                RadioButtonChMemo4.Checked = True
                                blFreqMemo = True
                            End If
                        End If
                        If blFreqMemo = False Then
                            RadioButtonChMemo1.Checked = False
                            RadioButtonChMemo2.Checked = False
                            RadioButtonChMemo3.Checked = False
                            RadioButtonChMemo4.Checked = False
                        End If
                    End If '= 108
                    ' Signal polling stops before the write is scheduled, and the button text
                    ' shows a retune is pending. Any exception in this block is swallowed, so a
                    ' failure before the last line leaves TimerSetFreq unchanged.
                    PvStopGetSignal()
                    ButtonTuning.Text = "Tuning!"
                    TimerSetFreq.Enabled = True
                Catch
                End Try
            End If
        End If

    End Sub

#End Region
#End Region
#Region "Trancieve"
    ''' <summary>
    ''' One-shot send of the value in NumericUpDownFreq. The timer disables itself whether the write
    ''' succeeds or fails, so each frequency change has to enable it again.
    ''' </summary>
    Private Sub TimerSetFreq_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSetFreq.Tick
        If SerialPort1.IsOpen Then
            Dim listData As New List(Of Byte)
            Dim intFreqArray(2) As Integer
            Dim byteFreqArray(2) As Byte

            ' Mid cuts three digit groups from the value written as ddd.ddd. For example 145.34
            ' gives "1", "45" and "34", and 145.3 gives "1", "45" and "30".
            intFreqArray(0) = Mid(Format(NumericUpDownFreq.Value, "000.000"), 1, 1)
            intFreqArray(1) = Mid(Format(NumericUpDownFreq.Value, "000.000"), 2, 2)
            intFreqArray(2) = Mid(Format(NumericUpDownFreq.Value, "000.000"), 5, 2)

            For i = 0 To 2
                ' Reading the decimal digit text as base 16 packs two decimal digits into one
                ' byte, one per nibble: "45" becomes &H45 and "34" becomes &H34. A group read from
                ' "05" is held as 5, and "5" still yields &H05. The third decimal place is never
                ' sent, because the fraction group is two characters long.
                byteFreqArray(i) = Convert.ToInt32(CStr(intFreqArray(i)), &H10)
            Next i
            ' After three leading bytes the digit groups go lowest first. For 145.34 the option
            ' bytes are &H5, &H0, &H0, &H34, &H45, &H1.
            Dim options() As Byte = New Byte() {&H5, &H0, &H0, byteFreqArray(2), byteFreqArray(1), byteFreqArray(0)}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                SerialPort1.Write(listData.ToArray, 0, listData.Count)
            Catch ex As Exception
                ' A closed port ends the program; any other error goes to the message box.
                If Not SerialPort1.IsOpen Then
                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If
            End Try
            TimerSetFreq.Enabled = False
        Else
            ' With the port closed nothing is sent: both timers stop, the user is told, and
            ' EndTask is called.
            If Not SerialPort1.IsOpen Then
                TimerSetFreq.Enabled = False
                TimerGetSignal.Enabled = False
                MsgBox("Software was stop. Please connent to RIG.", MsgBoxStyle.Critical, "Can't connect to RIG...")
                EndTask()
            End If
        End If
    End Sub
#Region "Dvstation"
    ''' <summary>
    ''' Polls with the bytes &amp;H15, &amp;H2, once per enable. In DR mode it only disables itself.
    ''' While BlTaskClick is True it sends nothing and stays enabled, so it keeps ticking until that
    ''' flag clears. After a send attempt it disables itself, so the next poll needs another enable.
    ''' </summary>
    Private Sub TimerGetSignal_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGetSignal.Tick

        If RadioButtonModeDr.Checked = True Then
            TimerGetSignal.Enabled = False
        ElseIf RadioButtonModeDr.Checked = False Then
            If BlTaskClick = False Then
                '終わる時にシグナル取得の途中だったら終われないから
                Dim listData As New List(Of Byte)
                Dim options() As Byte = New Byte() {&H15, &H2} 'Memoriesモード
                Try
                    listData.InsertRange(0, header)
                    listData.AddRange(options)
                    listData.AddRange(footer)
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                    ' IntArraySentCiv keeps the length of the frame just written.
                    IntArraySentCiv = listData.Count
                Catch ex As Exception
                    If Not SerialPort1.IsOpen Then
                        TimerGetSignal.Enabled = False
                        EndTask()
                    Else
                        MsgBox(ex.Message)
                    End If
                End Try
                TimerGetSignal.Enabled = False
            End If

        End If

    End Sub
#End Region
#End Region
#Region "RFSetPanel"
#Region "Volume"
    Private Sub NumericUpDownVolume_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownVolume.ValueChanged
        ' A value of -1 in intPrevVolume lets the change through. The test uses intVolume as it
        ' stood before this change. Example: with intPrevVolume at -1, a new value of 12 stops
        ' polling, stores 12 in intVolume and calls SetVolume. A new value of 0 is never acted on
        ' here.
        If (intPrevVolume = -1 Or intVolume <> intPrevVolume) And NumericUpDownVolume.Value > 0 Then
            PvStopGetSignal()
            intVolume = NumericUpDownVolume.Value
            SetVolume()
            ' Any positive volume clears the mute box.
            If NumericUpDownVolume.Value > 0 And CheckBoxVolMute.CheckState = CheckState.Checked Then
                CheckBoxVolMute.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the volume read right away, without the Busy flag or the IntTaskPass check used by
    ''' TimerGetVolume. Every error, even with the port closed, only shows a message box.
    ''' IntArraySentCiv keeps the frame length.
    ''' </summary>
    Private Sub PvGetVolume()
        Dim listData As New List(Of Byte)
        Dim options() As Byte = New Byte() {&H14, &H1}
        Try
            listData.InsertRange(0, header)
            listData.AddRange(options)
            listData.AddRange(footer)
            SerialPort1.Write(listData.ToArray, 0, listData.Count)
            IntArraySentCiv = listData.Count
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The first tick only sets TimerGetVolumeBusy, so the read goes out one interval later. The
    ''' request goes out only while IntTaskPass is 0.
    ''' </summary>
    Private Sub TimerGetVolume_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGetVolume.Tick
        If TimerGetVolumeBusy = False Then
            TimerGetVolumeBusy = True '周波数取得のコマンドより優先
            Exit Sub
        End If

        ' This handler never clears the Busy flag, so once it is set any later tick can send.
        ' While IntTaskPass is not 0 the tick sends nothing and the timer keeps running until it
        ' is. A successful write disables this timer and TimerSpace too.
        If TimerGetVolumeBusy = True And IntTaskPass = 0 Then
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &H1}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                SerialPort1.Write(listData.ToArray, 0, listData.Count)
                TimerGetVolume.Enabled = False
                TimerSpace.Enabled = False
                IntArraySentCiv = listData.Count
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
#End Region
#Region "Modefm"
    ''' <summary>
    ''' Acts only when FM-N becomes checked; unchecking does nothing here. It disables the DV call,
    ''' message, reflector, APRS, chat and offset controls, enables the frequency box, and stops the
    ''' blink timer. It then sends the bytes &amp;H6, &amp;H5, &amp;H2, but only when Bl1stBoot is
    ''' True.
    ''' </summary>
    Private Sub RadioButtonModeFmN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonModeFmN.CheckedChanged
        If RadioButtonModeFmN.Checked = True Then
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

            If TimerBlink.Enabled = True Then
                ' BlBlinkStop is set before the timer stops, and only when the timer was running.
                BlBlinkStop = True
                TimerBlink.Enabled = False
            End If

            ProgressBarSignal.Value = 0
            ' DoEvents lets the disabled controls and the cleared signal bar repaint, then
            ' Delay(100) runs before the mode command is written.
            Application.DoEvents()
            Delay(100)

            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H6, &H5, &H2}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                If Bl1stBoot = True Then
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            If StrPrevFreqMemo <> "" Then
                ' Setting the value raises NumericUpDownFreq_ValueChanged, which may check a memo
                ' button and schedule a frequency write. The string is then cleared, so the
                ' restore happens only once.
                NumericUpDownFreq.Value = Decimal.Parse(StrPrevFreqMemo)
                StrPrevFreqMemo = ""
            End If

            ' The memo box is checked again after the restore, as well as before it.
            If StrOptionFreqMemoOn = "1" Then
                CheckBoxChMemo.Checked = True
            End If

            Application.DoEvents()
            Delay(100)
            ' After a second DoEvents and Delay(100), SetDup runs and the status label is emptied
            ' and shown.
            SetDup()
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel1.Visible = True
        End If
    End Sub
#End Region
#Region "RfPower"
    ''' <summary>
    ''' Each power handler first stops signal polling, writes only when Bl1stBoot is True, and then
    ''' records the level in intRfPower.
    ''' </summary>
    Private Sub RadioButtonRfHigh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRfHigh.CheckedChanged
        If RadioButtonRfHigh.Checked = True Then
            PvStopGetSignal()
            Dim listData As New List(Of Byte)
            ' The last two bytes are the level value for High. Each power button sends its own
            ' pair after &H14, &HA.
            Dim options() As Byte = New Byte() {&H14, &HA, &H2, &H37}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                If Bl1stBoot = True Then
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                End If
                ' intRfPower is stored even when Bl1stBoot is False and nothing was written; it is
                ' skipped only if building or writing the frame throws. The five buttons store 5
                ' for High, 4 for Mid, 3 for Low2, 2 for Low1 and 1 for SLow.
                intRfPower = 5
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the High handler, storing 4.
    ''' </summary>
    Private Sub RadioButtonRfMid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRfMid.CheckedChanged
        If RadioButtonRfMid.Checked = True Then
            PvStopGetSignal()
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &HA, &H2, &H4}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                If Bl1stBoot = True Then
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                End If
                intRfPower = 4
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same steps, storing 3.
    ''' </summary>
    Private Sub RadioButtonRfLow2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRfLow2.CheckedChanged
        If RadioButtonRfLow2.Checked = True Then
            PvStopGetSignal()
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &HA, &H1, &H35}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                If Bl1stBoot = True Then
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                End If
                intRfPower = 3
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same steps, storing 2.
    ''' </summary>
    Private Sub RadioButtonRfLow1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRfLow1.CheckedChanged
        If RadioButtonRfLow1.Checked = True Then
            PvStopGetSignal()
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &HA, &H1, &H1}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                If Bl1stBoot = True Then
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                End If
                intRfPower = 2
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same steps, storing 1.
    ''' </summary>
    Private Sub RadioButtonRfSLow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonRfSLow.CheckedChanged
        If RadioButtonRfSLow.Checked = True Then
            PvStopGetSignal()
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &HA, &H0, &H32}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                If Bl1stBoot = True Then
                    SerialPort1.Write(listData.ToArray, 0, listData.Count)
                End If
                intRfPower = 1
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads the power with &amp;H14, &amp;HA, the prefix the power buttons use, without a level
    ''' pair. There is no Busy or IntTaskPass check, and every error goes to a message box.
    ''' </summary>
    Private Sub PvGetRfPower()
        Dim listData As New List(Of Byte)
        Dim options() As Byte = New Byte() {&H14, &HA}
        Try
            listData.InsertRange(0, header)
            listData.AddRange(options)
            listData.AddRange(footer)
            SerialPort1.Write(listData.ToArray, 0, listData.Count)
            IntArraySentCiv = listData.Count
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The first tick only sets TimerGetRfPowerBusy. Unlike volume and squelch, this read does not
    ''' wait on IntTaskPass.
    ''' </summary>
    Private Sub TimerGetRfPower_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGetRfPower.Tick
        If TimerGetRfPowerBusy = False Then
            TimerGetRfPowerBusy = True  '周波数取得のコマンドより優先
            Exit Sub
        End If

        If TimerGetRfPowerBusy = True Then
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &HA}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                SerialPort1.Write(listData.ToArray, 0, listData.Count)
                IntArraySentCiv = listData.Count
                ' A successful write also disables TimerSetFreq, so a frequency write still
                ' waiting for its tick is dropped. A failed write leaves both timers enabled, so
                ' the next tick tries again.
                TimerGetRfPower.Enabled = False
                TimerSetFreq.Enabled = False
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
#End Region
#Region "Squelch"
    Private Sub NumericUpDownSquelch_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownSquelch.ValueChanged
        ' Unlike the volume handler, there is no check for a value above 0, so 0 also reaches
        ' SetSquelch. Example: 30 checks Auto, and 50 clears both buttons.
        If intPrevSquerch = -1 Or intSquelch <> intPrevSquerch Then
            PvStopGetSignal()
            intSquelch = NumericUpDownSquelch.Value
            SetSquelch()
            ' Values up to 22 select Open. Values from 23 to
            ' 46 select Auto. Anything else clears both buttons.
            If intSquelch <= 22 Then
                RadioButtonSqOpen.Checked = True
            ElseIf intSquelch >= 23 And intSquelch <= 46 Then
                RadioButtonSqAuto.Checked = True
            Else
                RadioButtonSqOpen.Checked = False
                RadioButtonSqAuto.Checked = False
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same steps as PvGetVolume, using the bytes &amp;H14, &amp;H3.
    ''' </summary>
    Private Sub PvGetSquelch()
        Dim listData As New List(Of Byte)
        Dim options() As Byte = New Byte() {&H14, &H3}
        Try
            listData.InsertRange(0, header)
            listData.AddRange(options)
            listData.AddRange(footer)
            SerialPort1.Write(listData.ToArray, 0, listData.Count)
            IntArraySentCiv = listData.Count
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The first tick only sets TimerGetSquelchBusy. The read goes out only while IntTaskPass is 1,
    ''' which keeps it apart from the volume read that needs 0.
    ''' </summary>
    Private Sub TimerGetSquelch_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerGetSquelch.Tick
        If TimerGetSquelchBusy = False Then
            TimerGetSquelchBusy = True  '周波数取得のコマンドより優先
            Exit Sub
        End If


        ' A successful write disables only this timer, whereas the volume read also stops
        ' TimerSpace. While IntTaskPass is not 1 the tick does nothing and the timer keeps
        ' running.
        If TimerGetSquelchBusy = True And IntTaskPass = 1 Then
            Dim listData As New List(Of Byte)
            Dim options() As Byte = New Byte() {&H14, &H3}
            Try
                listData.InsertRange(0, header)
                listData.AddRange(options)
                listData.AddRange(footer)
                SerialPort1.Write(listData.ToArray, 0, listData.Count)
                IntArraySentCiv = listData.Count
                TimerGetSquelch.Enabled = False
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
#End Region

#End Region
End Class
