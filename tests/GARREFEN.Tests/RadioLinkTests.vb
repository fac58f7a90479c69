''' <summary>The main window's jobs, each through the serial link to the radio stand-in.</summary>
<Collection("program")>
Public Class RadioLinkTests
    ''' <summary>
    ''' One fixture is shared by every test in the "program" collection, so a test that changes the
    ''' radio or the window must leave it as the next test expects; several tests below end by
    ''' setting a value back.
    ''' </summary>
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    <Fact>
    Public Sub LoadingReadsTheRadio()
        ' Checks the state that loading read from the radio: volume and squelch 50, FM mode, high
        ' RF power and 439.5 MHz, with the connect button offering Disconnect.
        P.UI(Sub()
                 Assert.Equal(50D, P.Form.NumericUpDownVolume.Value)
                 Assert.Equal(50D, P.Form.NumericUpDownSquelch.Value)
                 Assert.True(P.Form.RadioButtonModeFm.Checked)
                 Assert.True(P.Form.RadioButtonRfHigh.Checked)
                 Assert.Equal(439.5D, P.Form.NumericUpDownFreq.Value)
                 Assert.Equal("Disconnect", P.Form.ButtonConnect.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub SetButtonTunesTheRadio()
        ' Typed with one decimal: 145.5 is 145.50 MHz.
        P.UI(Sub()
                 P.Form.NumericUpDownFreq.Value = Decimal.Parse("145.5")
                 P.Form.ButtonTuning.PerformClick()
             End Sub)
        ' Decimal 145.5 MHz times 1,000,000 gives the 145500000 Hz the radio must report; WaitFor
        ' polls until it does and names the goal if it never happens.
        P.WaitFor(Function() P.Radio.FrequencyHz = 145500000, "145.50 MHz")
    End Sub

    <Fact>
    Public Sub SpinBoxTunesTheRadio()
        ' The frequency is taken first, so the wait below can tell that the spin box sent a new
        ' one.
        Dim before As Long = P.Radio.FrequencyHz
        ' The R1 text is saved here and written back at the end, so other tests see it unchanged.
        Dim r1 As String = P.UI(Function() P.Form.TextBoxDvAccessR1.Text)
        P.UI(Sub()
                 P.Form.TextBoxDvAccessR1.Text = "JP1YAA A"
                 ' UpButton steps the value the way a click on the arrow would.
                 P.Form.NumericUpDownFreq.UpButton()
             End Sub)
        P.WaitFor(Function() P.Radio.FrequencyHz <> before, "a new frequency")
        ' The spin box holds MHz and the radio holds Hz, so the box times 1,000,000 must match;
        ' CDec makes both sides Decimal for Assert.Equal, e.g. 439.52 gives 439520000.
        Assert.Equal(P.UI(Function() P.Form.NumericUpDownFreq.Value) * 1000000, CDec(P.Radio.FrequencyHz))
        P.UI(Sub() P.Form.TextBoxDvAccessR1.Text = r1)
    End Sub

    <Fact>
    Public Sub ModeButtonsSetTheRadioMode()
        P.UI(Sub() P.Form.RadioButtonModeFmN.Checked = True)
        P.WaitFor(Function() P.Radio.Mode.SequenceEqual({5, 2}), "FM-N")
        P.UI(Sub() P.Form.RadioButtonModeDv.Checked = True)
        P.WaitFor(Function() P.Radio.Mode.SequenceEqual({&H17, 1}), "DV")
        P.UI(Sub() P.Form.RadioButtonModeFm.Checked = True)
        ' Ending on FM puts the radio back in the mode the loading test expects.
        P.WaitFor(Function() P.Radio.Mode.SequenceEqual({5, 1}), "FM")
    End Sub

    <Fact>
    Public Sub VolumeSetsTheRadio()
        P.UI(Sub() P.Form.NumericUpDownVolume.Value = 128)
        P.WaitFor(Function() P.Radio.Volume = 128, "volume 128")
        P.UI(Sub() P.Form.NumericUpDownVolume.Value = 50)
        ' Volume goes back to 50, the value read at loading.
        P.WaitFor(Function() P.Radio.Volume = 50, "volume 50")
    End Sub

    <Fact>
    Public Sub SquelchLevelOpenAndAutoSetTheRadio()
        P.UI(Sub() P.Form.NumericUpDownSquelch.Value = 120)
        P.WaitFor(Function() P.Radio.Squelch = 120, "squelch 120")
        P.UI(Sub() P.Form.RadioButtonSqOpen.Checked = True)
        P.WaitFor(Function() P.Radio.Squelch = 0, "squelch open")
        P.UI(Sub() P.Form.RadioButtonSqAuto.Checked = True)
        ' Checking Open must make the radio report 0 and checking Auto must make it report 46,
        ' whatever level was set before.
        P.WaitFor(Function() P.Radio.Squelch = 46, "squelch auto")
    End Sub

    <Fact>
    Public Sub RfPowerButtonsSetTheRadio()
        P.UI(Sub() P.Form.RadioButtonRfSLow.Checked = True)
        P.WaitFor(Function() P.Radio.RfPower.SequenceEqual({0, &H32}), "S-Low")
        P.UI(Sub() P.Form.RadioButtonRfHigh.Checked = True)
        ' High is set last, matching the state read at loading.
        P.WaitFor(Function() P.Radio.RfPower.SequenceEqual({2, &H37}), "High")
    End Sub

    <Fact>
    Public Sub PttKeysTheRadioWhileHeld()
        ' Raise calls the protected mouse handlers by name, so press and release arrive as two
        ' separate steps; PerformClick would give only a click.
        P.UI(Sub() ProgramRun.Raise(P.Form.ButtonPttOnOff, "OnMouseDown", ProgramRun.Mouse))
        P.WaitFor(Function() P.Radio.Ptt, "PTT on")
        P.UI(Sub() ProgramRun.Raise(P.Form.ButtonPttOnOff, "OnMouseUp", ProgramRun.Mouse))
        P.WaitFor(Function() Not P.Radio.Ptt, "PTT off")
    End Sub

    <Fact>
    Public Sub PowerButtonSwitchesTheRadioOffAndOn()
        P.UI(Sub() P.Form.ButtonPowerOnOff.PerformClick())
        P.WaitFor(Function() Not P.Radio.PowerOn, "power off")
        ' An S-meter reading sent just before the radio went off turns the caption back to OFF;
        ' then, as a user would, click it once more.
        Thread.Sleep(1000)
        ' The extra click is made only when the caption has turned back to OFF; either way the
        ' caption must then read ON before the button powers the radio on again.
        P.UI(Sub() If P.Form.ButtonPowerOnOff.Text = "OFF" Then P.Form.ButtonPowerOnOff.PerformClick())
        Assert.Equal("ON", P.UI(Function() P.Form.ButtonPowerOnOff.Text))
        P.UI(Sub() P.Form.ButtonPowerOnOff.PerformClick())
        P.WaitFor(Function() P.Radio.PowerOn, "power on")
    End Sub

    <Fact>
    Public Sub SMeterFollowsTheRadio()
        P.Radio.SetSMeter(120)
        P.WaitFor(Function() P.Form.ProgressBarSignal.Value = 120, "S-meter 120")
        P.Radio.SetSMeter(0)
        P.WaitFor(Function() P.Form.ProgressBarSignal.Value = 0, "S-meter 0")
    End Sub

    <Fact>
    Public Sub ReceivedDvCallShowsInTheStatusBarAndTheRxList()
        Dim rows As Integer = P.UI(Function() GARREFEN.My.MyProject.Forms.DialogDvRxList.DataGridViewDvRxList.Rows.Count)
        ' The call is sent from its own thread while the test waits on the window; it is joined
        ' once both checks have passed.
        Dim sender As New Thread(Sub() P.Radio.SendDvCall("JA1ABC", "TEST", "CQCQCQ", "JP1YAA A", "JP1YAA G", "Hello", 1))
        sender.Start()
        ' Like with * on both sides matches the caller anywhere in the status text.
        P.WaitFor(Function() P.Form.ToolStripStatusLabel1.Text Like "*CALLER: JA1ABC*", "the caller in the status bar")
        P.WaitFor(Function() GARREFEN.My.MyProject.Forms.DialogDvRxList.DataGridViewDvRxList.Rows.Count > rows, "a row in the Rx list")
        sender.Join()
        ' A blank memo, which the radio marks with a space and three zero bytes, stays empty in the
        ' rows of the call data and of the message.
        ' S-meter polls are held meanwhile: a reading read together with a DV frame hides it.
        Dim grid As DataGridView = P.UI(Function() GARREFEN.My.MyProject.Forms.DialogDvRxList.DataGridViewDvRxList)
        ' The two timer states are saved so that they can be restored once the blank-memo frame
        ' has been shown.
        Dim polls As Boolean() = P.UI(Function() {P.Form.TimerTaskClick.Enabled, P.Form.TimerGetSignal.Enabled})
        P.UI(Sub()
                 P.Form.TimerTaskClick.Enabled = False
                 P.Form.TimerGetSignal.Enabled = False
             End Sub)
        ' The pause comes after the timers stop, so the frame is not read together with the reply
        ' to a poll sent just before.
        Thread.Sleep(500)
        P.Radio.SendDvCall("JA1ABC", " " & New String(ChrW(0), 3), "CQCQCQ", "JP1YAA A", "JP1YAA G", "No memo", 1)
        P.WaitFor(Function() CStr(grid.Rows(grid.Rows.Count - 1).Cells(4).Value) Like "No memo*", "the message row")
        P.UI(Sub()
                 P.Form.TimerTaskClick.Enabled = polls(0)
                 P.Form.TimerGetSignal.Enabled = polls(1)
             End Sub)
        ' A cell holding Nothing and a cell holding "" both join to "|", so the check holds if the
        ' data row and the message row both have an empty column 2.
        Assert.Equal("|", P.UI(Function() grid.Rows(grid.Rows.Count - 2).Cells(2).Value & "|" & grid.Rows(grid.Rows.Count - 1).Cells(2).Value))
    End Sub

    <Fact>
    Public Sub FramesFromAnotherAddressAreIgnored()
        ' A frame from an address other than the one the program talks to must leave the status
        ' bar unchanged; with no event to wait for, a fixed pause is used.
        P.Radio.CivAddress = &H88
        Try
            P.Radio.SendDvCall("JA9XYZ", "", "CQCQCQ", "", "", "", 1)
            Thread.Sleep(1500)
            Assert.False(P.UI(Function() P.Form.ToolStripStatusLabel1.Text Like "*JA9XYZ*"))
        Finally
            ' Finally puts the address back even if the check fails, so the later tests in the
            ' shared fixture keep working.
            P.Radio.CivAddress = &H86
        End Try
    End Sub
End Class
