' A dialog that keeps up to ten stored chat messages and sends typed text as byte frames over
' FormMain.SerialPort1. The stored messages live in ComboBoxMsgSelector and in the ten
' StrOptionDvChatText fields. PlLoadDvChatText fills both from dvchattext.ini beside the
' executable when the form loads with an empty list. PlSaveDvChatText writes the first ten list
' entries back when the form closes. Sending converts the text to half-width katakana, encodes it
' in code page 932 and frames it between FormMain.header and FormMain.footer; PvChatSignalTx then
' sends a second frame and starts TimerSignalTxOff, whose tick sends a closing frame.
Imports System.IO
Imports System.Text
Public Class DialogDvChat
    
    ''' <summary>
    ''' These numbers name the message slots. They pick the StrOptionDvChatText field in both loops
    ''' below and the StrListDvChatText index, and slot n holds list item n - 1.
    ''' </summary>
    Public Const OPTION_DV_CHAT_TEXT1 As Integer = 1 'dv chat reg no.1
    Public Const OPTION_DV_CHAT_TEXT2 As Integer = 2 'dv chat reg no.2
    Public Const OPTION_DV_CHAT_TEXT3 As Integer = 3 'dv chat reg no.3
    Public Const OPTION_DV_CHAT_TEXT4 As Integer = 4 'dv chat reg no.4
    Public Const OPTION_DV_CHAT_TEXT5 As Integer = 5 'dv chat reg no.5
    Public Const OPTION_DV_CHAT_TEXT6 As Integer = 6 'dv chat reg no.6
    Public Const OPTION_DV_CHAT_TEXT7 As Integer = 7 'dv chat reg no.7
    Public Const OPTION_DV_CHAT_TEXT8 As Integer = 8 'dv chat reg no.8
    Public Const OPTION_DV_CHAT_TEXT9 As Integer = 9 'dv chat reg no.9
    Public Const OPTION_DV_CHAT_TEXT10 As Integer = 10 'dv chat reg no.10

    ''' <summary>
    ''' Slot values mirroring the first ten list entries. PlSaveDvChatText overwrites all ten.
    ''' PlLoadDvChatText sets only as many as the file has nonempty lines, so the rest keep their
    ''' earlier values.
    ''' </summary>
    Public StrOptionDvChatText1 As String
    Public StrOptionDvChatText2 As String
    Public StrOptionDvChatText3 As String
    Public StrOptionDvChatText4 As String
    Public StrOptionDvChatText5 As String
    Public StrOptionDvChatText6 As String
    Public StrOptionDvChatText7 As String
    Public StrOptionDvChatText8 As String
    Public StrOptionDvChatText9 As String
    Public StrOptionDvChatText10 As String

    ''' <summary>
    ''' Saves in two passes: it copies list items into the slot fields, then rewrites dvchattext.ini
    ''' with one DVCHATTEXTn= line per slot. Slots past the list's end are written with nothing
    ''' after the equals sign, which is where PlLoadDvChatText stops reading.
    ''' </summary>
    Sub PlSaveDvChatText()

        ' Sized 0 to 10 so a slot number indexes it directly; element 0 is never written.
        Dim StrListDvChatText(OPTION_DV_CHAT_TEXT10) As String

        ' The loop runs to Count inclusive because i = 0 is the reset pass and slot i takes item i
        ' - 1. With 3 items, i = 0 blanks all ten slots, i = 1 to 3 fill slots 1 to 3 from items 0
        ' to 2, and slots 4 to 10 stay empty. Items beyond the tenth match no Case and are not
        ' saved.
        For i As Integer = 0 To ComboBoxMsgSelector.Items.Count
            Select Case i
                Case 0 'initialize
                    StrOptionDvChatText1 = ""
                    StrOptionDvChatText2 = ""
                    StrOptionDvChatText3 = ""
                    StrOptionDvChatText4 = ""
                    StrOptionDvChatText5 = ""
                    StrOptionDvChatText6 = ""
                    StrOptionDvChatText7 = ""
                    StrOptionDvChatText8 = ""
                    StrOptionDvChatText9 = ""
                    StrOptionDvChatText10 = ""
                Case OPTION_DV_CHAT_TEXT1
                    StrOptionDvChatText1 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT2
                    StrOptionDvChatText2 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT3
                    StrOptionDvChatText3 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT4
                    StrOptionDvChatText4 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT5
                    StrOptionDvChatText5 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT6
                    StrOptionDvChatText6 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT7
                    StrOptionDvChatText7 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT8
                    StrOptionDvChatText8 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT9
                    StrOptionDvChatText9 = ComboBoxMsgSelector.Items(i - 1)
                Case OPTION_DV_CHAT_TEXT10
                    StrOptionDvChatText10 = ComboBoxMsgSelector.Items(i - 1)
            End Select
        Next

        'set dvchattext.ini path
        Try
            ' The old file is deleted so the appending writes below start from empty. If deletion
            ' fails, the message is shown and the new lines are appended after whatever the file
            ' still holds.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath + "\" + "dvchattext.ini")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        For i As Integer = 1 To OPTION_DV_CHAT_TEXT10
            Select Case i
                Case OPTION_DV_CHAT_TEXT1
                    StrListDvChatText(i) = "DVCHATTEXT1=" + StrOptionDvChatText1
                Case OPTION_DV_CHAT_TEXT2
                    StrListDvChatText(i) = "DVCHATTEXT2=" + StrOptionDvChatText2
                Case OPTION_DV_CHAT_TEXT3
                    StrListDvChatText(i) = "DVCHATTEXT3=" + StrOptionDvChatText3
                Case OPTION_DV_CHAT_TEXT4
                    StrListDvChatText(i) = "DVCHATTEXT4=" + StrOptionDvChatText4
                Case OPTION_DV_CHAT_TEXT5
                    StrListDvChatText(i) = "DVCHATTEXT5=" + StrOptionDvChatText5
                Case OPTION_DV_CHAT_TEXT6
                    StrListDvChatText(i) = "DVCHATTEXT6=" + StrOptionDvChatText6
                Case OPTION_DV_CHAT_TEXT7
                    StrListDvChatText(i) = "DVCHATTEXT7=" + StrOptionDvChatText7
                Case OPTION_DV_CHAT_TEXT8
                    StrListDvChatText(i) = "DVCHATTEXT8=" + StrOptionDvChatText8
                Case OPTION_DV_CHAT_TEXT9
                    StrListDvChatText(i) = "DVCHATTEXT9=" + StrOptionDvChatText9
                Case OPTION_DV_CHAT_TEXT10
                    StrListDvChatText(i) = "DVCHATTEXT10=" + StrOptionDvChatText10
            End Select
            Try
                ' The third argument True appends, and each line carries its own newline, so the
                ' file is rebuilt as ten lines in slot order.
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\" + "dvchattext.ini", StrListDvChatText(i) + vbNewLine, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Reads dvchattext.ini line by line into slot n and onto the end of the combo box list. A
    ''' missing file is created empty and nothing is loaded; an empty file also loads nothing.
    ''' </summary>
    Sub PlLoadDvChatText()
        Dim StrLoadDvChatTextOption() As String
        Dim StrName() As String
        Dim ret As Integer
        Dim num As Integer

        'Read Text File
        Try
            StrLoadDvChatTextOption = System.IO.File.ReadAllLines(Application.StartupPath + "\" + "dvchattext.ini")
        Catch ex As FileNotFoundException
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\" + "dvchattext.ini", "", False)
            Exit Sub
        End Try

        ReDim StrName(OPTION_DV_CHAT_TEXT10)
        num = 1
        ' num is the slot for the current line, starting at 1. Reading stops after slot 10 or at
        ' the first line whose value is empty, so an empty slot ends the list even if later lines
        ' hold text.
        For Each val As String In StrLoadDvChatTextOption
            StrName(num) = val
            ' InStr is 1-based and returns 0 when no equals sign is found, so Mid keeps the text
            ' after the first equals sign. "DVCHATTEXT2=A=B" gives "A=B", and a line with no
            ' equals sign is taken whole.
            ret = InStr(StrName(num), "=")
            StrName(num) = Mid(StrName(num), ret + 1)
            If StrName(num) = "" Then
                Exit Sub
            End If
            Select Case num
                Case OPTION_DV_CHAT_TEXT1
                    StrOptionDvChatText1 = StrName(num)
                    ' Each entry is added at the end, so the list shows the file lines in the
                    ' order they were saved.
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText1)
                Case OPTION_DV_CHAT_TEXT2
                    StrOptionDvChatText2 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText2)
                Case OPTION_DV_CHAT_TEXT3
                    StrOptionDvChatText3 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText3)
                Case OPTION_DV_CHAT_TEXT4
                    StrOptionDvChatText4 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText4)
                Case OPTION_DV_CHAT_TEXT5
                    StrOptionDvChatText5 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText5)
                Case OPTION_DV_CHAT_TEXT6
                    StrOptionDvChatText6 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText6)
                Case OPTION_DV_CHAT_TEXT7
                    StrOptionDvChatText7 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText7)
                Case OPTION_DV_CHAT_TEXT8
                    StrOptionDvChatText8 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText8)
                Case OPTION_DV_CHAT_TEXT9
                    StrOptionDvChatText9 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText9)
                Case OPTION_DV_CHAT_TEXT10
                    StrOptionDvChatText10 = StrName(num)
                    ComboBoxMsgSelector.Items.Add(StrOptionDvChatText10)
            End Select
            num = num + 1
            ' Eleven is one past the last slot, so at most ten lines are loaded.
            If num = 11 Then
                Exit Sub
            End If
        Next val
    End Sub
    ''' <summary>
    ''' Sends header, 1C 00 01, footer and starts TimerSignalTxOff, whose tick sends the same frame
    ''' ending in 00. FormMain.TimerGetSignal is disabled before the Try, so it stays off even if
    ''' the write fails.
    ''' </summary>
    Private Sub PvChatSignalTx()

        'Tx Signal
        Dim signal_tx() As Byte = New Byte() {&H1C, &H0, &H1}
        Dim lcmd As New List(Of Byte)
        FormMain.TimerGetSignal.Enabled = False
        Try
            'Header
            lcmd.InsertRange(0, FormMain.header)
            ' Same header, body, footer framing as the message frame in ButtonMsgSend_Click.
            lcmd.AddRange(signal_tx)

            'footer
            lcmd.AddRange(FormMain.footer)

            'transmit
            FormMain.SerialPort1.Write(lcmd.ToArray, 0, lcmd.Count)

            'DvSignal TX Off Timer
            TimerSignalTxOff.Enabled = True

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub DialogDvChat_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the dialog by any path unchecks FormMain's DV chat box.
        FormMain.CheckBoxDvChatOnOff.Checked = False
    End Sub

    ''' <summary>
    ''' Sends the text box as a message frame, then the PvChatSignalTx frame, then logs the sent
    ''' text at the top of the receive box.
    ''' </summary>
    Private Sub ButtonMsgSend_Click(sender As Object, e As EventArgs) Handles ButtonMsgSend.Click

        Dim byte_text() As Byte
        Dim lengthcw As Integer
        Dim lengthbuf As Integer
        Dim string_text As String
        Dim string_array() As String

        Dim lcmd As List(Of Byte)

        'all change to katakana and to narrow (half-width) characters
        Dim str_katakana As String = StrConv(TextBoxSendChat.Text, VbStrConv.Katakana)
        Dim str_narrow As String = StrConv(str_katakana, VbStrConv.Narrow)
        ' Writing the converted text back raises TextChanged. What is sent and logged below is
        ' this converted text.
        TextBoxSendChat.Text = str_narrow

        Delay(50)
        Dim str_space As String = ""
        Dim dropped_ef_count As Integer = 0

        lengthbuf = Encoding.GetEncoding(932).GetByteCount(TextBoxSendChat.Text)

        Dim length_n As Integer = Len(TextBoxSendChat.Text)
        str_space = str_space + " "
        ' The added space encodes as byte 20 in code page 932, so the loop below always keeps at
        ' least one byte and byte_text is assigned even for an empty text box.
        Dim str_text_byte_code As String = TextBoxSendChat.Text + str_space
        ' Code page 932, as for lengthbuf, whatever the machine's locale: half-width katakana are
        ' one byte each, e.g. BD for ｽ and BE for ｾ.
        Dim byte_text_check() As Byte = Encoding.GetEncoding(932).GetBytes(str_text_byte_code)

        'Carrage Return and minus value check
        For i = 0 To byte_text_check.Count - 1
            ' Byte EF is dropped. dropped_ef_count counts it so the kept bytes stay packed.
            If byte_text_check(0) = &HEF And i = 0 Then
                dropped_ef_count = dropped_ef_count + 1
                Continue For
            ElseIf byte_text_check(i) = &HEF Then
                dropped_ef_count = dropped_ef_count + 1
                Continue For
            End If
            ' ReDim Preserve grows the array by one for each kept byte, placed at i minus the
            ' bytes dropped so far. For BD EF BE 20, i = 0 puts BD at 0, i = 1 drops EF, i = 2
            ' puts BE at 1 and i = 3 puts 20 at 2, giving BD BE 20.
            ReDim Preserve byte_text(i - dropped_ef_count)
            byte_text(i - dropped_ef_count) = byte_text_check(i)
        Next

        lengthcw = byte_text_check.Count

        'string reversion
        string_text = BitConverter.ToString(byte_text_check)
        string_array = string_text.Split("-")

        'string array value to byte value
        Dim byte_message_type(string_array.Length) As Byte
        For i = 0 To string_array.Length - 1
            byte_message_type(i) = CByte("&H" + string_array(i))
        Next

        lcmd = New List(Of Byte)

        'address title
        Dim address_title_byte() As Byte = New Byte() {&H1F, &H2}

        Try
            'Header
            lcmd.InsertRange(0, FormMain.header)

            ' The message frame body is these two bytes followed by the kept text bytes.
            lcmd.AddRange(address_title_byte)
            lcmd.AddRange(byte_text)

            'footer
            lcmd.AddRange(FormMain.footer)

            Delay(50)

            'transmit
            FormMain.SerialPort1.Write(lcmd.ToArray, 0, lcmd.Count)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Delay(50)

        'signal tx
        PvChatSignalTx()

        ' The line is prepended, so the newest entry is on top: own call sign, current time, then
        ' the sent text.
        RichTextBoxReceiveChat.Text = FormMain.TextBoxDvMyCall.Text + "(" + Now + "):" + TextBoxSendChat.Text + vbNewLine + RichTextBoxReceiveChat.Text
        ' Clearing the box raises TextChanged, which sets "Send?" and enables TimerBlink. The next
        ' lines must follow it to leave the button showing "Sent" and the timer stopped.
        TextBoxSendChat.Text = ""
        ButtonMsgSend.ForeColor = Color.Black
        ButtonMsgSend.Text = "Sent"

        FormMain.TimerBlink.Enabled = False

    End Sub

    Private Sub TextBoxSendChat_Enter(sender As Object, e As EventArgs) Handles TextBoxSendChat.Enter
    End Sub

    Private Sub TextBoxSendChat_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSendChat.TextChanged
        ' Any edit marks the text unsent and starts FormMain.TimerBlink, including a pick from the
        ' list and the clear after sending.
        ButtonMsgSend.Text = "Send?"
        ButtonMsgSend.Enabled = True

        FormMain.TimerBlink.Enabled = True
    End Sub
    Private Sub ComboBoxMsgSelector_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxMsgSelector.SelectedIndexChanged
        ' Assigning the selected entry raises TextChanged, which arms the Send button.
        TextBoxSendChat.Text = ComboBoxMsgSelector.SelectedItem
    End Sub

    Private Sub ButtonMsgSend_Enter(sender As Object, e As EventArgs) Handles ButtonMsgSend.Enter

    End Sub

    Private Sub ButtonMsgSend_KeyDown(sender As Object, e As KeyEventArgs) Handles ButtonMsgSend.KeyDown

    End Sub

    Private Sub ButtonMsgSend_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ButtonMsgSend.KeyPress

    End Sub

    Private Sub ButtonMsgSend_KeyUp(sender As Object, e As KeyEventArgs) Handles ButtonMsgSend.KeyUp

    End Sub

    Private Sub DialogDvChat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close path saves here, ButtonClose included, so additions and deletions reach the
        ' file only when the dialog closes.
        PlSaveDvChatText()
    End Sub

    Private Sub DialogDvChat_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Loading appends, so it runs only on an empty list; running it on a list that already
        ' holds items would add them a second time.
        If ComboBoxMsgSelector.Items.Count = 0 Then
            PlLoadDvChatText()
        End If

    End Sub
    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    '----------------------------------------------------------------
    '
    '  TimerSignalTxOff Timer Check
    '
    '----------------------------------------------------------------
    Private Sub TimerSignalTxOff_Tick(sender As Object, e As EventArgs) Handles TimerSignalTxOff.Tick

        ' Same frame as PvChatSignalTx but ending in 00. The timer is disabled only after the
        ' write succeeds, so a failed write shows a message and is tried again on each later tick.
        Dim signal_txoff() As Byte = New Byte() {&H1C, &H0, &H0}
        Dim lcmd As New List(Of Byte)
        Dim msg As String

        Try
            Dim char_buf(6) As Char

            'Header
            lcmd.InsertRange(0, FormMain.header)
            lcmd.AddRange(signal_txoff)

            'footer
            lcmd.AddRange(FormMain.footer)

            'transmit
            FormMain.SerialPort1.Write(lcmd.ToArray, 0, lcmd.Count)

            'DvSignal TX Off Condition
            TimerSignalTxOff.Enabled = False

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the typed combo box text as a new entry, refusing empty text and any text equal to an
    ''' existing entry.
    ''' </summary>
    Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click

        Dim count As Integer = ComboBoxMsgSelector.Items.Count
        Dim BlFoundDuplicate As Boolean = False

        If ComboBoxMsgSelector.Text = "" Then Exit Sub

        For i As Integer = 0 To count - 1
            If ComboBoxMsgSelector.Text = ComboBoxMsgSelector.Items(i) Then
                BlFoundDuplicate = True
            End If
        Next
        If BlFoundDuplicate = False Then
            ' Inserting at 0 puts the newest message first. Because PlSaveDvChatText keeps only
            ' the first ten entries, adding to a full list of ten drops the last entry from the
            ' file at the next close.
            ComboBoxMsgSelector.Items.Insert(0, ComboBoxMsgSelector.Text)
        ElseIf BlFoundDuplicate = True Then
            MsgBox("This is a duplicate Message.", MsgBoxStyle.Critical, "Can't add the Message...")
            Exit Sub
        End If

    End Sub

    Private Sub ButtonDelete_Click(sender As Object, e As EventArgs) Handles ButtonDelete.Click
        Dim num As Integer
        num = ComboBoxMsgSelector.SelectedIndex
        ' Removes by value, so the first entry equal to the selected one goes. The file changes
        ' only when the dialog closes and PlSaveDvChatText rewrites it.
        ComboBoxMsgSelector.Items.Remove(ComboBoxMsgSelector.SelectedItem)

    End Sub
End Class
