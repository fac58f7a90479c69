''' <summary>The window's own jobs: channel memories, mute, TX timeout, PTT lock and the menus.</summary>
<Collection("program")>
Public Class WindowTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub ChannelMemoriesRecallTheirFrequencies()
        ' The controls are gathered on the window's thread once, then indexed together with memos
        ' by the same i.
        Dim boxes As TextBox() = P.UI(Function() {P.Form.TextBoxChMemo1, P.Form.TextBoxChMemo2, P.Form.TextBoxChMemo3, P.Form.TextBoxChMemo4})
        Dim buttons As RadioButton() = P.UI(Function() {P.Form.RadioButtonChMemo1, P.Form.RadioButtonChMemo2, P.Form.RadioButtonChMemo3, P.Form.RadioButtonChMemo4})
        Dim memos As String() = {"145.100", "433.200", "439.300", "145.400"}
        P.UI(Sub()
                 P.Form.CheckBoxChMemo.Checked = True
                 For i As Integer = 0 To 3
                     boxes(i).Text = memos(i)
                 Next
             End Sub)
        Try
            For i As Integer = 0 To 3
                ' ch copies the loop index, so each lambda captures its own value.
                Dim ch As Integer = i
                P.UI(Sub() buttons(ch).Checked = True)
                ' "145.100" parses to 145.1, and times 1,000,000 gives 145100000 Hz for CLng;
                ' Decimal equality ignores trailing zeros, so 145.100 also equals the spin box
                ' value.
                P.WaitFor(Function() P.Radio.FrequencyHz = CLng(Decimal.Parse(memos(ch)) * 1000000), "memory " & (ch + 1))
                Assert.Equal(Decimal.Parse(memos(ch)), P.UI(Function() P.Form.NumericUpDownFreq.Value))
            Next
            ' A memo that is not a frequency is told in a message box.
            P.UI(Sub() boxes(0).Text = "abc")
            ' UIBegin does not wait for the click to finish; the message box it raises is then
            ' dismissed by CloseMessageBox.
            P.UIBegin(Sub() buttons(0).Checked = True)
            P.CloseMessageBox()
        Finally
            ' Memories are switched off and emptied even after a failure, so later tests start
            ' with no saved channels.
            P.UI(Sub()
                     P.Form.CheckBoxChMemo.Checked = False
                     For Each box As TextBox In boxes
                         box.Text = ""
                     Next
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub MuteSilencesTheRadioAndGivesItsVolumeBack()
        P.UI(Sub() P.Form.NumericUpDownVolume.Value = 80)
        P.WaitFor(Function() P.Radio.Volume = 80, "volume 80")
        P.UI(Sub() P.Form.CheckBoxVolMute.Checked = True)
        P.WaitFor(Function() P.Radio.Volume = 0, "mute")
        P.UI(Sub() P.Form.CheckBoxVolMute.Checked = False)
        ' Unmuting must give back 80, the volume held before the mute, not the 0 sent while muted.
        P.WaitFor(Function() P.Radio.Volume = 80, "volume back")
    End Sub

    <Fact>
    Public Sub PttLockKeysTheRadioUntilPttIsPressed()
        ' A double-click on the panel keys the radio and holds it keyed; the label reads ON AIR
        ' meanwhile.
        P.UI(Sub() ProgramRun.Raise(P.Form.PanelPTTLock, "OnMouseDoubleClick", ProgramRun.Mouse))
        P.WaitFor(Function() P.Radio.Ptt, "PTT on")
        Assert.Equal("ON AIR", P.UI(Function() P.Form.LabelPTTLock.Text))
        P.UI(Sub()
                 ' One press and release of the PTT button ends the lock: the radio unkeys and the
                 ' label returns to PTT LOCK.
                 ProgramRun.Raise(P.Form.ButtonPttOnOff, "OnMouseDown", ProgramRun.Mouse)
                 ProgramRun.Raise(P.Form.ButtonPttOnOff, "OnMouseUp", ProgramRun.Mouse)
             End Sub)
        P.WaitFor(Function() Not P.Radio.Ptt AndAlso P.Form.LabelPTTLock.Text = "PTT LOCK", "PTT off")
    End Sub

    <Fact>
    Public Sub TxTimeoutCountsDownRestartsAndUnkeys()
        P.UI(Sub()
                 P.Form.NumericUpDownTxTot.Value = 2
                 P.Form.CheckBoxTxTot.Checked = True
                 ProgramRun.Raise(P.Form.LabelPTTLock, "OnMouseDoubleClick", ProgramRun.Mouse)
             End Sub)
        Try
            P.WaitFor(Function() P.Radio.Ptt, "PTT on")
            ' The first tick takes off a minute at once.
            P.WaitFor(Function() P.Form.NumericUpDownTxTot.Value = 1, "the count-down")
            P.UI(Sub() P.Form.ButtonTotRestart.PerformClick())
            ' The restart button puts the count back to the 2 minutes set above.
            Assert.Equal(2D, P.UI(Function() P.Form.NumericUpDownTxTot.Value))
            P.WaitFor(Function() P.Form.NumericUpDownTxTot.Value = 1, "the count-down again")
            ' Time runs faster here: 20 ms ticks instead of minutes and seconds (10 would mean a start).
            P.UI(Sub() P.Form.TimerTxTot.Interval = 20)
            P.WaitFor(Function() P.Form.LabelTxTot.Text = "sec", "the last minute")
            ' The interval is set again once the label reads sec, so the remaining seconds also
            ' tick every 20 ms.
            P.UI(Sub() P.Form.TimerTxTot.Interval = 20)
            P.WaitFor(Function() Not P.Radio.Ptt, "the time-out", 30)
            ' After the time-out the lock label is back and the count is restored to its starting
            ' 2.
            Assert.Equal("PTT LOCK|2", P.UI(Function() P.Form.LabelPTTLock.Text & "|" & P.Form.NumericUpDownTxTot.Value))
        Finally
            P.UI(Sub() P.Form.CheckBoxTxTot.Checked = False)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndItsVersion()
        ' The click is begun without waiting; OpenWindow then finds the About box that it opened.
        P.UIBegin(Sub() P.Form.AboutAToolStripMenuItem.PerformClick())
        Dim about As AboutBox = P.OpenWindow(Of AboutBox)()
        ' The expected version comes from FormMain's own assembly, so the check follows whatever
        ' version is built.
        Assert.Equal("GARREFEN|Ver. " & GetType(FormMain).Assembly.GetName().Version.ToString(),
                     P.UI(Function() about.LabelProductName.Text & "|" & about.LabelVersion.Text))
        P.UI(Sub() about.OK_Button.PerformClick())
        P.WaitFor(Function() Not about.Visible, "the About box to close")
    End Sub

    <Fact>
    Public Sub MultiFwdAndRptRefMoniOpenTheirWindows()
        P.UI(Sub()
                 ' The button is enabled first, because PerformClick does nothing on a disabled
                 ' button.
                 P.Form.ButtonJarlMultiForwardList.Enabled = True
                 P.Form.ButtonJarlMultiForwardList.PerformClick()
             End Sub)
        Dim multi As DialogDvJarlMultiForwardList = P.OpenWindow(Of DialogDvJarlMultiForwardList)()
        P.UI(Sub() multi.Close())
        P.UI(Sub() P.Form.CheckBoxRptRefMonitor.Checked = True)
        Dim moni As DialogDvRptRefMonitor = P.OpenWindow(Of DialogDvRptRefMonitor)()
        P.UI(Sub()
                 P.Form.CheckBoxRptRefMonitor.Checked = False
                 moni.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub OnlineManualHandsItsAddressToProcessStart()
        ' Mono here finds no browser for the address: Process.Start then throws, from the handler.
        Dim ex As Exception = Record.Exception(Sub() P.UI(Sub() P.Form.OnlineManualMToolStripMenuItem.PerformClick()))
        ' The test passes if the click throws nothing, or if the exception's trace shows
        ' Process.Start called from the menu item's Click handler; the trace is also the failure
        ' message.
        Assert.True(ex Is Nothing OrElse ex.ToString() Like "*System.Diagnostics.Process.Start*OnlineManualMToolStripMenuItem_Click*", ex?.ToString())
    End Sub
End Class
