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

    <Fact>
    Public Sub DeletedWatcherCallLeavesTheOthersInOrder()
        ' Shown as the handler of its menu item shows it (the View menu that holds the item starts disabled).
        P.UI(Sub() GARREFEN.My.MyProject.Forms.DialogDvStationWatcher.Show())
        Dim watcher As DialogDvStationWatcher = P.OpenWindow(Of DialogDvStationWatcher)()
        Try
            P.UI(Sub()
                     watcher.ButtonClearAllStations.PerformClick()
                     For i As Integer = 0 To 9
                         watcher.TextBoxDvStationWatcher.Text = "JA1AA" & i
                         watcher.ButtonAddDvStationMonitor.PerformClick()
                     Next
                     ' The Delete button of the first row.
                     ProgramRun.Raise(watcher.DataGridViewDvStationWatcher, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
                     watcher.Close_Button.PerformClick()
                 End Sub)
            ' Close saves the slots in order, a call line and an on/off line each.
            Dim calls = File.ReadAllLines(Application.StartupPath & "\dvwatchercall.ini").
                Where(Function(l) Not l.StartsWith("DVWATCHERCALLON")).Select(Function(l) l.Substring(l.IndexOf("="c) + 1))
            Assert.Equal("JA1AA1|JA1AA2|JA1AA3|JA1AA4|JA1AA5|JA1AA6|JA1AA7|JA1AA8|JA1AA9|", String.Join("|", calls))
        Finally
            P.UI(Sub()
                     watcher.ButtonClearAllStations.PerformClick()
                     watcher.Close_Button.PerformClick()
                 End Sub)
        End Try
    End Sub
End Class
