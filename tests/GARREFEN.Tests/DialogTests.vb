''' <summary>The DV chat and the station watcher.</summary>
<Collection("program")>
Public Class DialogTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub ChatMessageGoesToTheRadioInCodePage932()
        P.UI(Sub() P.Form.RadioButtonModeDr.Checked = True)
        P.WaitFor(Function() P.Radio.Mode.SequenceEqual({&H17, 1}), "DV on the radio")
        Dim signal As Boolean = P.UI(Function() P.Form.TimerGetSignal.Enabled)
        Try
            P.UIBegin(Sub() P.Form.CheckBoxDvChatOnOff.Checked = True)
            Dim chat As DialogDvChat = P.OpenWindow(Of DialogDvChat)()
            P.UI(Sub()
                     chat.TextBoxSendChat.Text = "ｾﾝｽ"
                     chat.ButtonMsgSend.PerformClick()
                 End Sub)
            ' ｾ ﾝ ｽ are BE DD BD in code page 932; the program adds a space.
            P.WaitFor(Function() P.Radio.TxMessage.SequenceEqual({&HBE, &HDD, &HBD, &H20}), "the message on the radio")
            P.WaitFor(Function() Not P.Radio.Ptt, "PTT off after the message")
            P.UI(Sub() chat.ButtonClose.PerformClick())
            P.WaitFor(Function() Not chat.Visible, "the chat to close")
        Finally
            P.UI(Sub()
                     P.Form.TimerGetSignal.Enabled = signal
                     P.Form.RadioButtonModeFm.Checked = True
                 End Sub)
            P.WaitFor(Function() P.Radio.Mode.SequenceEqual({5, 1}), "FM on the radio")
        End Try
    End Sub
End Class
