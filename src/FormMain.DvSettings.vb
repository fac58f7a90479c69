' Sends the DV call-sign, route, TX message and offset settings from the form to a device over
' SerialPort1, and keeps the DV controls and the settings button in step with user edits. Every
' command is built the same way: the shared header bytes, a command prefix, an optional payload,
' then the footer bytes, all written in one SerialPort1.Write call. ButtonDoDvSetting_Click sends
' the MyCall frame, the route frame, an optional message frame and an offset frame in that order,
' with Delay pauses between them. While DR mode is selected, edit handlers on the DV boxes relabel
' and enable the settings button and start TimerBlink. The timer handlers use flags they share
' with the rest of the form, so the first tick only arms a flag and a later tick does the work.
Imports System.Runtime.InteropServices
Imports System.Text

Partial Public Class FormMain
    Inherits Form

#Region "Event"

    ''' <summary>
    ''' Pads each field with spaces to a fixed width before encoding it, so the payloads have fixed
    ''' lengths for ASCII input. An empty MyCall, UR Call or R1 shows a message and leaves the
    ''' method. Because the MyCall frame is written before UR Call and R1 are checked, an empty UR
    ''' Call or R1 stops the sequence after the first frame has already gone out.
    ''' </summary>
    Private Sub ButtonDoDvSetting_Click(sender As Object, e As EventArgs) Handles ButtonDoDvSetting.Click

        Dim data_out() As Byte
        Dim list_send As New List(Of Byte)
        Dim my_call_8 As String

        ' Runs before any frame is written, so whatever it halts stays halted for the whole
        ' setting sequence.
        PvStopGetSignal()

        ' MyCall lengths 1 to 6 are padded to 6 characters. For example, "K1AB" (4) becomes "K1AB"
        ' followed by two spaces.
        Select Case Len(TextBoxDvMyCall.Text)
            Case 6
                my_call_8 = TextBoxDvMyCall.Text
            Case 5
                my_call_8 = TextBoxDvMyCall.Text & " "
            Case 4
                my_call_8 = TextBoxDvMyCall.Text & "  "
            Case 3
                my_call_8 = TextBoxDvMyCall.Text & "   "
            Case 2
                my_call_8 = TextBoxDvMyCall.Text & "    "
            Case 1
                my_call_8 = TextBoxDvMyCall.Text & "     "
            Case 0
                MsgBox("DV MyCallが記入されていません。", MsgBoxStyle.Critical)
                TextBoxDvMyCall.Select()
                Exit Sub
        End Select

        ' An empty suffix becomes two spaces, so the MyCall part is 8 characters before the memo.
        ' A selected suffix is appended as it is.
        If ComboBoxDvCallAtoF.Text = "" Then
            my_call_8 = my_call_8 & "  "
        Else
            my_call_8 = my_call_8 & ComboBoxDvCallAtoF.Text
        End If


        'CallMemo

        Select Case Len(TextBoxDvCallMemo.Text)
            ' The memo is padded to 4 characters, and an empty memo becomes four spaces. With
            ' "K1AB", no suffix and no memo, the string is "K1AB" plus 2 + 2 + 4 spaces, 12
            ' characters in all, which UTF-8 encodes as 12 bytes for ASCII text.
            Case 4
                my_call_8 = my_call_8 & TextBoxDvCallMemo.Text
            Case 3
                my_call_8 = my_call_8 & TextBoxDvCallMemo.Text & " "
            Case 2
                my_call_8 = my_call_8 & TextBoxDvCallMemo.Text & "  "
            Case 1
                my_call_8 = my_call_8 & TextBoxDvCallMemo.Text & "   "
            Case 0
                my_call_8 = my_call_8 & TextBoxDvCallMemo.Text & "    "
        End Select

        'Encoding!
        Dim my_call_bytes As Byte() = Encoding.UTF8.GetBytes(my_call_8)

        Dim my_call_hex As String = BitConverter.ToString(my_call_bytes)
        Dim my_call_hex_parts As String() = my_call_hex.Split(New Char() {"-"c})
        Dim my_call_hex_bytes As Byte() = New Byte(my_call_hex_parts.Length) {}
        For i As Integer = 0 To my_call_hex_parts.Length - 1 Step 1
            my_call_hex_bytes(i) = CType("&H" & my_call_hex_parts(i), Byte)
        Next


        ' Prefix 1F 00 marks the MyCall frame. TimerGetDvMyCall_Tick sends the same prefix with no
        ' payload.
        Dim data_to_send() As Byte = {&H1F, &H0}
        data_out = data_to_send

        Dim data_in2() As Byte = my_call_bytes

        ' A write error is shown in a message box and does not stop the sequence, so the route
        ' frame is still attempted.
        Try
            list_send.InsertRange(0, header)
            list_send.AddRange(data_out)
            list_send.AddRange(data_in2)
            list_send.AddRange(footer)

            SerialPort1.Write(list_send.ToArray, 0, list_send.Count)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' DoEvents lets pending UI messages run before Delay(500) holds off the next frame.
        Application.DoEvents()
        Delay(500)

        'RPT1

        Dim ur_call_8 As String


        ' UR Call is padded to 8 characters, the same width as R1 and R2, so the three joined
        ' fields make 24 characters.
        Select Case Len(TextBoxDvUrCall.Text)
            Case 8
                ur_call_8 = TextBoxDvUrCall.Text
            Case 7
                ur_call_8 = TextBoxDvUrCall.Text & " "
            Case 6
                ur_call_8 = TextBoxDvUrCall.Text & "  "
            Case 5
                ur_call_8 = TextBoxDvUrCall.Text & "   "
            Case 4
                ur_call_8 = TextBoxDvUrCall.Text & "    "
            Case 3
                ur_call_8 = TextBoxDvUrCall.Text & "     "
            Case 2
                ur_call_8 = TextBoxDvUrCall.Text & "      "
            Case 1
                ur_call_8 = TextBoxDvUrCall.Text & "       "
            Case 0
                MsgBox("DV UR Callが記入されていません。", MsgBoxStyle.Critical)
                TextBoxDvUrCall.Select()
                Exit Sub
        End Select

        Dim access_r1_8 As String

        ' R1 gets the same 8-character padding. An empty R1 ends the method after the MyCall frame
        ' but before the route frame.
        Select Case Len(TextBoxDvAccessR1.Text)
            Case 8
                access_r1_8 = TextBoxDvAccessR1.Text
            Case 7
                access_r1_8 = TextBoxDvAccessR1.Text & " "
            Case 6
                access_r1_8 = TextBoxDvAccessR1.Text & "  "
            Case 5
                access_r1_8 = TextBoxDvAccessR1.Text & "   "
            Case 4
                access_r1_8 = TextBoxDvAccessR1.Text & "    "
            Case 3
                access_r1_8 = TextBoxDvAccessR1.Text & "     "
            Case 2
                access_r1_8 = TextBoxDvAccessR1.Text & "      "
            Case 1
                access_r1_8 = TextBoxDvAccessR1.Text & "       "
            Case 0
                MsgBox("DV UR Callが記入されていません。", MsgBoxStyle.Critical)
                TextBoxDvUrCall.Select()
                Exit Sub
        End Select

        Dim gateway_r2_8 As String


        ' R2 is the only route field that may be empty; it then becomes eight spaces and the route
        ' frame is still sent.
        Select Case Len(TextBoxDvGatewayR2.Text)
            Case 8
                gateway_r2_8 = TextBoxDvGatewayR2.Text
            Case 7
                gateway_r2_8 = TextBoxDvGatewayR2.Text & " "
            Case 6
                gateway_r2_8 = TextBoxDvGatewayR2.Text & "  "
            Case 5
                gateway_r2_8 = TextBoxDvGatewayR2.Text & "   "
            Case 4
                gateway_r2_8 = TextBoxDvGatewayR2.Text & "    "
            Case 3
                gateway_r2_8 = TextBoxDvGatewayR2.Text & "     "
            Case 2
                gateway_r2_8 = TextBoxDvGatewayR2.Text & "      "
            Case 1
                gateway_r2_8 = TextBoxDvGatewayR2.Text & "       "
            Case 0
                gateway_r2_8 = "        "
        End Select

        Dim route_calls_24 As String

        ' Example: "CQCQCQ" padded to "CQCQCQ" plus two spaces, then an 8-character R1 and eight
        ' spaces for an empty R2, gives 24 characters. Debug.Print writes only in builds with
        ' DEBUG defined.
        route_calls_24 = ur_call_8 & access_r1_8 & gateway_r2_8
        System.Diagnostics.Debug.Print(route_calls_24)

        'Encoding!
        Dim route_call_bytes As Byte() = Encoding.UTF8.GetBytes(route_calls_24)


        '---------

        'RPT1

        Dim data_out2() As Byte
        Dim list_send2 As New List(Of Byte)

        ' Prefix 1F 01 marks the route frame, whose payload is the 24 route bytes.
        Dim data_to_send2() As Byte = {&H1F, &H1}
        data_out2 = data_to_send2

        Dim data_in3() As Byte = route_call_bytes

        Try
            list_send2.InsertRange(0, header)
            list_send2.AddRange(data_out2)
            list_send2.AddRange(data_in3)
            list_send2.AddRange(footer)

            SerialPort1.Write(list_send2.ToArray, 0, list_send2.Count)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Application.DoEvents()
        Delay(500)

        Dim dv_message_memo As String = ""
        Dim dropped_ef_count As Integer = 0


        ' SelectedItem is an Object compared as a string, so a combo with no selection (Nothing)
        ' also counts as empty and takes this branch. No message frame is sent then, but SetDup
        ' and the button reset still run.
        If ComboBoxDvTxMessage.SelectedItem = "" Then

            Application.DoEvents()
            Delay(50)
            SetDup()

            ' Both branches end the same way: they set the task flags, put the button back to
            ' black "Do Setting" and stop TimerBlink, so the blink stops once a setting has been
            ' sent.
            BlTaskPassed = True
            IntTaskPass = 7
            ButtonDoDvSetting.ForeColor = Color.Black
            ButtonDoDvSetting.Text = "Do Setting"
            TimerBlink.Enabled = False
        ElseIf ComboBoxDvTxMessage.SelectedItem <> "" Then
            Dim sjis_byte_count As Integer = System.Text.Encoding.GetEncoding(932).GetByteCount(ComboBoxDvTxMessage.SelectedItem)
            Dim byte_length As Integer = Len(ComboBoxDvTxMessage.SelectedItem)
            ' dv_message_memo is always a single space at this point, so the message always gets
            ' exactly one trailing space.
            dv_message_memo = dv_message_memo & " "
            Dim message_to_send As String = ComboBoxDvTxMessage.SelectedItem & dv_message_memo
            Dim message_bytes As Byte()

            ' BlTrial picks the byte encoding: code page 932 (Shift_JIS), or UTF-8.
            If BlTrial = False Then
                message_bytes = Encoding.GetEncoding(932).GetBytes(message_to_send)
            ElseIf BlTrial = True Then
                message_bytes = Encoding.UTF8.GetBytes(message_to_send)
            End If


            Dim trimed_byte_data_to_send() As Byte

            ' Drops every 0xEF byte and shifts later bytes left by the number dropped so far;
            ' 0xBD and 0xBE (half-width katakana in code page 932) are kept. Example: {41, EF,
            ' 42} becomes {41, 42}. The trailing space encodes as 0x20, which is never dropped,
            ' so the array is never left as Nothing.
            For i = 0 To message_bytes.Count - 1
                If message_bytes(0) = &HEF And i = 0 Then
                    dropped_ef_count = dropped_ef_count + 1
                ElseIf message_bytes(i) = &HEF Then
                    dropped_ef_count = dropped_ef_count + 1
                Else
                    ReDim Preserve trimed_byte_data_to_send(i - dropped_ef_count)
                    trimed_byte_data_to_send(i - dropped_ef_count) = message_bytes(i)
                End If
            Next


            byte_length = message_bytes.Count

            Dim message_hex As String = BitConverter.ToString(message_bytes)
            Dim message_hex_parts As String() = message_hex.Split(New Char() {"-"c})
            Dim message_hex_bytes As Byte() = New Byte(message_hex_parts.Length) {}
            For i As Integer = 0 To message_hex_parts.Length - 1 Step 1
                message_hex_bytes(i) = CType("&H" & message_hex_parts(i), Byte)
            Next


            '------

            Dim data_out3() As Byte
            Dim list_send2_2 As New List(Of Byte)

            ' Prefix 1F 02 marks the message frame. Its payload is the 0xEF-free array, not
            ' message_bytes.
            Dim data_to_send2_2() As Byte = {&H1F, &H2}
            data_out3 = data_to_send2_2

            Dim data_in3_2() As Byte = trimed_byte_data_to_send

            Try
                list_send2_2.InsertRange(0, header)
                list_send2_2.AddRange(data_out3)
                list_send2_2.AddRange(data_in3_2)
                list_send2_2.AddRange(footer)

                SerialPort1.Write(list_send2_2.ToArray, 0, list_send2_2.Count)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' In DR mode only, the frequency box follows the repeater frequency shown in the
            ' label; in other modes the label, which may be empty, is not read.
            If RadioButtonModeDr.Checked = True AndAlso NumericUpDownFreq.Value <> Decimal.Parse(LabelDvRepeaterFreq.Text) Then
                NumericUpDownFreq.Value = Decimal.Parse(LabelDvRepeaterFreq.Text)
            End If

            Application.DoEvents()
            Delay(50)
            ' SetDup runs after the message frame and the optional frequency change, after a short
            ' pause.
            SetDup()

            BlTaskPassed = True
            IntTaskPass = 7
            ButtonDoDvSetting.ForeColor = Color.Black
            ButtonDoDvSetting.Text = "Do Setting"
            TimerBlink.Enabled = False

        End If

        ' Runs after either branch, so the offset frame is always held back by 500 ms.
        Application.DoEvents()
        Delay(500)

        'Random Option

        Dim data_to_send5 As Integer
        Dim data_in5 As Byte() = System.Text.Encoding.UTF8.GetBytes(CStr(data_to_send5))


        Dim data_out5() As Byte
        Dim list_send5 As New List(Of Byte)

        ' Prefix 0D carries a three-byte offset payload: {0, 0, 5} when the 5M option is checked,
        ' {0, 0, 0} when the zero option is checked.
        Dim data_to_send5_2() As Byte = {&HD}
        data_out5 = data_to_send5_2

        Dim offset() As Byte

        If RadioButtonOffset5M.Checked = True Then

            Dim data_to_send5_5() As Byte = {0, 0, 5}
            offset = data_to_send5_5

        ElseIf RadioButtonOffsetZero.Checked = True Then

            Dim data_to_send5_5() As Byte = {0, 0, 0}
            offset = data_to_send5_5

        End If


        ' If neither offset option is checked, offset stays Nothing and AddRange throws inside
        ' this Try. The error goes to the message box and no offset frame is written.
        Try
            list_send5.InsertRange(0, header)
            list_send5.AddRange(data_out5)
            list_send5.AddRange(offset)
            list_send5.AddRange(footer)

            SerialPort1.Write(list_send5.ToArray, 0, list_send5.Count)

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        ' Clears all five reference options once the setting has been sent, so none of them stays
        ' selected.
        RadioButtonEchoRef.Checked = False
        RadioButtonInfoRef.Checked = False
        RadioButtonLinkToRef.Checked = False
        RadioButtonUnlinkToRef.Checked = False
        RadioButtonUseRef.Checked = False

    End Sub


    ''' <summary>
    ''' The first tick only sets BlNowReceivingDvCallCs. Later ticks send a 1F 00 frame with no
    ''' payload. The flag is never cleared here, so re-enabling the timer sends on its very next
    ''' tick.
    ''' </summary>
    Private Sub TimerGetDvMyCall_Tick(sender As Object, e As EventArgs) Handles TimerGetDvMyCall.Tick

        If BlNowReceivingDvCallCs = False Then
            BlNowReceivingDvCallCs = True
        ElseIf BlNowReceivingDvCallCs = True Then

            ''DV MyCall Get
            Dim data_out() As Byte
            Dim list_send As New List(Of Byte)

            Dim data_to_send() As Byte = {&H1F, &H0}
            data_out = data_to_send

            Try
                list_send.InsertRange(0, header)
                list_send.AddRange(data_out)
                list_send.AddRange(footer)

                SerialPort1.Write(list_send.ToArray, 0, list_send.Count)

                ' The timer and the settings button are disabled only after a successful write. A
                ' failed write on an open port leaves the timer running, so the next tick tries
                ' again.
                TimerGetDvMyCall.Enabled = False
                ButtonDoDvSetting.Enabled = False

                ' Keeps the length of the frame just written in a form field, for use outside this
                ' handler.
                IntArraySentCiv = list_send.Count

            Catch ex As Exception
                ' A closed port ends the program; any other error goes to the message box.
                If Not SerialPort1.IsOpen Then
                    TimerGetSignal.Enabled = False
                    EndTask()
                Else
                    MsgBox(ex.Message)
                End If

            End Try
        End If

    End Sub

    ''' <summary>
    ''' In trial mode a double click does nothing. Otherwise IntSelectDrMode is set to 5 before
    ''' DialogDrSet opens, so the dialog can read which field asked for it.
    ''' </summary>
    Private Sub TextBoxDvAccessR1_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxDvAccessR1.DoubleClick

        If BlTrial = True Then
        Else
            IntSelectDrMode = 5
            DialogDrSet.ShowDialog()
        End If


    End Sub

    Private Sub TextBoxDvAccessR1_DragDrop(sender As Object, e As DragEventArgs) Handles TextBoxDvAccessR1.DragDrop
    End Sub

    Private Sub TextBoxDvAccessR1_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDvAccessR1.LostFocus

        ' Upper-casing happens only when focus leaves the box, so the text sent later is upper
        ' case only after that has happened.
        TextBoxDvAccessR1.Text = TextBoxDvAccessR1.Text.ToUpperInvariant

    End Sub

    ''' <summary>
    ''' In DR mode any R1 edit marks the settings as pending: the button is relabelled, enabled and
    ''' set blinking.
    ''' </summary>
    Private Sub TextBoxDvAccessR1_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDvAccessR1.TextChanged

        If RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Setting"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If

    End Sub

    Private Sub TextBoxDvUrCall_DoubleClick(sender As Object, e As EventArgs) Handles TextBoxDvUrCall.DoubleClick

        If BlTrial = True Then
        Else
            ' Like the R1 box, a double click opens a dialog only outside trial mode.
            DialogSelectDr.ShowDialog()
        End If

    End Sub

    Private Sub ButtonDvTxMessageAdd_BackgroundImageChanged(sender As Object, e As EventArgs) Handles ButtonDvTxMessageAdd.BackgroundImageChanged
    End Sub

    ''' <summary>
    ''' Stores each message as half-width katakana: StrConv first turns kana into katakana, then
    ''' narrows full-width characters. The duplicate check compares that converted form, and new
    ''' entries go to index 0, so the newest message is listed first.
    ''' </summary>
    Private Sub ButtonDvTxMessageAdd_Click(sender As Object, e As EventArgs) Handles ButtonDvTxMessageAdd.Click


        Dim count As Integer = ComboBoxDvTxMessage.Items.Count
        Dim existFlag As Boolean = False

        If ComboBoxDvTxMessage.Text <> "" Then

            For i As Integer = 0 To count - 1 Step 1
                ' Duplicates are checked in the half-width katakana form that is stored.
                If StrConv(StrConv(ComboBoxDvTxMessage.Text, VbStrConv.Katakana), VbStrConv.Narrow) = ComboBoxDvTxMessage.Items.Item(i) Then existFlag = True
            Next i

            If existFlag = False Then

                Dim origin_text As String = ComboBoxDvTxMessage.Text
                Dim kata_text As String = StrConv(origin_text, VbStrConv.Katakana)
                Dim narrow_text As String = StrConv(kata_text, VbStrConv.Narrow)
                ComboBoxDvTxMessage.Items.Insert(0, narrow_text)
                ' Random selection only makes sense with two or more messages, so the checkbox is
                ' enabled from the second entry on.
                If ComboBoxDvTxMessage.Items.Count >= 2 Then CheckBoxDvTxMessageRandom.Enabled = True

                ButtonDoDvSetting.Enabled = True

            ElseIf existFlag = True Then
                MsgBox("This is a duplicate Message.", MsgBoxStyle.Critical, "Can't add the Message...")
            End If

            ' Keeps the checkbox unchecked whenever the random flag is off, so the two do not
            ' disagree.
            If BlDvTxMessageRandom = False Then CheckBoxDvTxMessageRandom.Checked = False

        End If


    End Sub

    ''' <summary>
    ''' Removes the selected message, then resets the selection. With 0 items the text is cleared
    ''' and random is turned off. With 1 item random is turned off and that item is selected. With 2
    ''' or more items, which the last branch catches, the first item is selected.
    ''' </summary>
    Private Sub ButtonDvTxMessageDelete_Click(sender As Object, e As EventArgs) Handles ButtonDvTxMessageDelete.Click

        Dim delete_index As Integer = ComboBoxDvTxMessage.SelectedIndex

        ComboBoxDvTxMessage.Items.Remove(ComboBoxDvTxMessage.SelectedItem)
        ButtonDoDvSetting.Enabled = True

        If ComboBoxDvTxMessage.Items.Count = 0 Then
            CheckBoxDvTxMessageRandom.Checked = False
            CheckBoxDvTxMessageRandom.Enabled = False
            ComboBoxDvTxMessage.Text = ""
        ElseIf ComboBoxDvTxMessage.Items.Count = 1 Then
            CheckBoxDvTxMessageRandom.Enabled = False
            CheckBoxDvTxMessageRandom.Checked = False
            ComboBoxDvTxMessage.SelectedIndex = 0
        ElseIf ComboBoxDvTxMessage.Items.Count >= 1 Then
            ComboBoxDvTxMessage.SelectedIndex = 0
        End If

        If BlDvTxMessageRandom = False Then CheckBoxDvTxMessageRandom.Checked = False


    End Sub

    ''' <summary>
    ''' The flag turns on only in DV or DR mode when the box is checked and the list has items, and
    ''' it turns off only on Unchecked. Any other state leaves the flag as it was.
    ''' </summary>
    Private Sub CheckBoxDvTxMessageRandom_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxDvTxMessageRandom.CheckedChanged


        If (RadioButtonModeDr.Checked = True Or RadioButtonModeDv.Checked = True) And CheckBoxDvTxMessageRandom.CheckState = CheckState.Checked And ComboBoxDvTxMessage.Items.Count > 0 Then
            BlDvTxMessageRandom = True
        ElseIf CheckBoxDvTxMessageRandom.CheckState = CheckState.Unchecked Then
            BlDvTxMessageRandom = False
        End If


    End Sub

    ''' <summary>
    ''' Choosing DR with an empty MyCall enables the reference controls, shows an error and switches
    ''' back to DV mode. With a MyCall set, it saves the current frequency to StrPrevFreqMemo, locks
    ''' the frequency box, and enables the DV fields and buttons.
    ''' </summary>
    Private Sub RadioButtonModeDr_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonModeDr.CheckedChanged

        '---
        'DvSettingBlock

        If RadioButtonModeDr.Checked = True And TextBoxDvMyCall.Text = "" Then

            RadioButtonEchoRef.Enabled = True
            RadioButtonInfoRef.Enabled = True
            RadioButtonLinkToRef.Enabled = True
            RadioButtonUnlinkToRef.Enabled = True
            RadioButtonUseRef.Enabled = True
            ButtonDvNodeList.Enabled = True
            RadioButtonOffset5M.Enabled = True
            RadioButtonOffsetZero.Enabled = True

            MsgBox("Edit DV MyCall.", MsgBoxStyle.Critical, "Error")
            RadioButtonModeDv.Checked = True
            TextBoxDvMyCall.Focus()

            Exit Sub
        ElseIf RadioButtonModeDr.Checked = True And TextBoxDvMyCall.Text <> "" Then

            If RadioButtonModeDr.Checked = True Then

                RadioButtonEchoRef.Enabled = True
                RadioButtonInfoRef.Enabled = True
                RadioButtonLinkToRef.Enabled = True
                RadioButtonUnlinkToRef.Enabled = True
                RadioButtonUseRef.Enabled = True
                ButtonDvNodeList.Enabled = True
                RadioButtonOffset5M.Enabled = True
                RadioButtonOffsetZero.Enabled = True

                StrPrevFreqMemo = NumericUpDownFreq.Value.ToString
                NumericUpDownFreq.Enabled = False
                CheckBoxChMemo.Enabled = False
                CheckBoxChMemo.Checked = False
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
                ButtonJarlMultiForwardList.Enabled = True
                ButtonDoDvSetting.Enabled = True
                CheckBoxAprsOnOff.Enabled = True
                ' A label cannot match both patterns, so Xor works as Or here: chat is disabled
                ' for labels starting "439." or "434.".
                If LabelDvRepeaterFreq.Text Like "439.*" Xor LabelDvRepeaterFreq.Text Like "434.*" Then
                    CheckBoxDvChatOnOff.Enabled = False
                Else
                    CheckBoxDvChatOnOff.Enabled = True
                End If

                If ButtonDoDvSetting.ForeColor = Color.Red Then
                    BlBlinkStop = False
                    TimerBlink.Enabled = True

                End If

                ProgressBarSignal.Value = 0

                Application.DoEvents()
                Delay(50)

                Dim list_send As New List(Of Byte)

                ' The 06 17 01 frame is written only while Bl1stBoot is True. A failed write is
                ' reported and the mode switch goes on.
                Dim data_to_send() As Byte = {&H6, &H17, &H1}
                Dim data_out() As Byte = data_to_send

                Try
                    list_send.InsertRange(0, header)
                    list_send.AddRange(data_out)
                    list_send.AddRange(footer)
                    If Bl1stBoot = True Then SerialPort1.Write(list_send.ToArray, 0, list_send.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                Application.DoEvents()
                Delay(100)

                ' With no repeater frequency in the label, the handler stops before changing the
                ' frequency, starting TimerSetFreq or calling SetDup.
                If LabelDvRepeaterFreq.Text = "" Then
                    Exit Sub
                End If

                ' Decimal.Parse throws on text that is not a number, and that exception is not
                ' caught in this handler.
                NumericUpDownFreq.Value = Decimal.Parse(LabelDvRepeaterFreq.Text)
                TimerSetFreq.Enabled = True

                Application.DoEvents()
                Delay(50)
                SetDup()

            End If

        End If

    End Sub

    Private Sub ToolStripProgressBar1_Click(sender As Object, e As EventArgs) Handles ToolStripProgressBar1.Click
    End Sub

    ''' <summary>
    ''' The first tick sets the flag and switches the interval to 20 ms. Any later
    ''' tick stops TimerGetSignal and clears the flag, whatever the mode.
    ''' </summary>
    Private Sub TimerDelay_Tick(sender As Object, e As EventArgs) Handles TimerDelay.Tick

        '---
        'DvSettingBlock

        If BlNowReceivingDv1stCs = False Then
            BlNowReceivingDv1stCs = True
            TimerDelay.Interval = 20
        ElseIf BlNowReceivingDv1stCs = True And RadioButtonModeDv.Checked = False And RadioButtonModeDr.Checked = False Then
            TimerGetSignal.Enabled = False
            BlNowReceivingDv1stCs = False
        ElseIf BlNowReceivingDv1stCs = True And (RadioButtonModeDv.Checked = True Or RadioButtonModeDr.Checked = True) Then

            TimerGetSignal.Enabled = False
            BlNowReceivingDv1stCs = False
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' MyCall, memo, UR Call and R2 are upper-cased on leaving focus in the same way as R1.
    ''' </summary>
    Private Sub TextBoxDvMyCall_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDvMyCall.LostFocus

        TextBoxDvMyCall.Text = TextBoxDvMyCall.Text.ToUpperInvariant

    End Sub

    Private Sub TextBoxDvCallMemo_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDvCallMemo.LostFocus

        TextBoxDvCallMemo.Text = TextBoxDvCallMemo.Text.ToUpperInvariant

    End Sub

    Private Sub TextBoxDvUrCall_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDvUrCall.LostFocus

        TextBoxDvUrCall.Text = TextBoxDvUrCall.Text.ToUpperInvariant

    End Sub

    Private Sub TextBoxDvGatewayR2_LostFocus(sender As Object, e As EventArgs) Handles TextBoxDvGatewayR2.LostFocus

        TextBoxDvGatewayR2.Text = TextBoxDvGatewayR2.Text.ToUpperInvariant

    End Sub

    Private Sub TextBoxDvUrCall_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDvUrCall.TextChanged

        ' Both branches do the same thing, so the seven-space patterns do not change the result.
        ' Any UR Call edit in DR mode marks the settings as pending.
        If RadioButtonModeDr.Checked = True And (TextBoxDvUrCall.Text Like "       u" Xor TextBoxDvUrCall.Text Like "       U" Xor _
            TextBoxDvUrCall.Text Like "       I" Xor TextBoxDvUrCall.Text Like "       i") Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        ElseIf RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If

    End Sub

    Private Sub TextBoxDvGatewayR2_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDvGatewayR2.TextChanged

        If RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If

    End Sub

    Private Sub TextBoxDvCallMemo_TextChanged(sender As Object, e As EventArgs) Handles TextBoxDvCallMemo.TextChanged

        If RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A suffix change in DR mode marks the settings as pending, as the text-box edits do.
    ''' </summary>
    Private Sub ComboBoxDvCallAtoF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxDvCallAtoF.SelectedIndexChanged

        If RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If

    End Sub

    Private Sub ComboBoxDvTxMessage_BackColorChanged(sender As Object, e As EventArgs) Handles ComboBoxDvTxMessage.BackColorChanged
    End Sub


#End Region

End Class
