''' <summary>DR mode and the DV settings, repeater list, stations list and TX messages.</summary>
<Collection("program")>
Public Class DvTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(fixture As ProgramFixture)
        P = fixture
    End Sub

    Private Sub EnterDr()
        P.UI(Sub() P.Form.RadioButtonModeDr.Checked = True)
        P.WaitFor(Function() P.Radio.Mode.SequenceEqual({&H17, 1}), "DV on the radio")
    End Sub

    ''' <summary>Back to FM, with the DV fields as the fixture started them.</summary>
    Private Sub LeaveDr()
        ' UR goes back to CQCQCQ and R1, R2 and both labels are emptied: the values the fixture's
        ' MainOptions start with (DVURCALL=CQCQCQ, the others empty).
        P.UI(Sub()
                 P.Form.RadioButtonModeFm.Checked = True
                 P.Form.TextBoxDvUrCall.Text = "CQCQCQ"
                 P.Form.TextBoxDvAccessR1.Text = ""
                 P.Form.TextBoxDvGatewayR2.Text = ""
                 P.Form.LabelDvRepeaterFreq.Text = ""
                 P.Form.LabelDvAccessRepeaterName.Text = ""
             End Sub)
        ' Waits for mode bytes 05 01, so the next test does not start with the radio still in DV.
        P.WaitFor(Function() P.Radio.Mode.SequenceEqual({5, 1}), "FM on the radio")
    End Sub

    ''' <summary>Waits for the repeater list and loads it.</summary>
    Private Function OpenRepeaterList() As DialogDrSet
        ' OpenWindow only polls for a visible dialog. The caller must already have started the
        ' double-click with UIBegin, because the dialog is modal and a UI call would wait for its
        ' ShowDialog to return.
        Dim list As DialogDrSet = P.OpenWindow(Of DialogDrSet)()
        ' The list loads when its window is activated, as by the user's click.
        P.UI(Sub() list.Activate())
        ' A node in the tree shows the list has been read. Before the Activate above, it stays
        ' empty.
        P.WaitFor(Function() list.TreeViewDrList.Nodes.Count > 0, "the repeater list")
        Return list
    End Function

    ''' <summary>Picks a node in the open repeater list and clicks OK.</summary>
    Private Sub PickRepeater(name As String, Optional list As DialogDrSet = Nothing)
        ' A caller that already holds the open list passes it, so the list is not looked up and
        ' activated a second time.
        list = If(list, OpenRepeaterList())
        P.UI(Sub()
                 ' The name must equal a node's text exactly. FindNode takes the first match in
                 ' depth-first order.
                 list.TreeViewDrList.SelectedNode = FindNode(list.TreeViewDrList.Nodes, name)
                 list.OK_Button.PerformClick()
             End Sub)
        ' The OK click hides the dialog. Waiting for that lets ShowDialog return to the
        ' double-click handler before the caller reads the main window.
        P.WaitFor(Function() Not list.Visible, "the repeater list to close")
    End Sub

    ''' <summary>Double-clicks UR, which asks what the repeater to pick is for.</summary>
    Private Function OpenUrChoice() As DialogSelectDr
        ' UIBegin, because the handler shows DialogSelectDr modally and the UI thread stays inside
        ' it until the dialog closes.
        P.UIBegin(Sub() ProgramRun.Raise(P.Form.TextBoxDvUrCall, "OnDoubleClick", EventArgs.Empty))
        Return P.OpenWindow(Of DialogSelectDr)()
    End Function

    ''' <summary>
    ''' Depth first: a node's own text, then everything under it, then its next sibling. Example:
    ''' "430" in (Kanto(430(...),1200(...)),Kansai(...)) checks the empty root, then Kanto, then
    ''' Kanto's "430", which it returns. Kansai's "430" is never reached. Returns Nothing when no
    ''' node matches.
    ''' </summary>
    Private Shared Function FindNode(nodes As TreeNodeCollection, name As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text = name Then Return node
            Dim found As TreeNode = FindNode(node.Nodes, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub DrModeSwitchesTheWindowAndTheRadioToDv()
        EnterDr()
        Try
            ' In order: UR box, node list button and JARL list button enabled, frequency box
            ' disabled.
            Assert.Equal("True|True|True|False", P.UI(Function() String.Join("|", P.Form.TextBoxDvUrCall.Enabled,
                P.Form.ButtonDvNodeList.Enabled, P.Form.ButtonJarlMultiForwardList.Enabled, P.Form.NumericUpDownFreq.Enabled)))
        Finally
            LeaveDr()
        End Try
        ' Checked after LeaveDr, so that FM re-enabling the frequency box is part of this test.
        Assert.True(P.UI(Function() P.Form.NumericUpDownFreq.Enabled))
    End Sub

    <Fact>
    Public Sub RepeaterPickedForR1SetsR1FrequencyAndDuplex()
        EnterDr()
        Try
            ' A double-click on R1 opens the repeater list modally, hence UIBegin.
            P.UIBegin(Sub() ProgramRun.Raise(P.Form.TextBoxDvAccessR1, "OnDoubleClick", EventArgs.Empty))
            PickRepeater("Alpha 430")
            ' R1 call, empty R2, frequency and repeater name, all as the test repeater list
            ' (ProgramFixture.RepeaterList) gives them for "Alpha 430".
            Assert.Equal("JP1YAA A||439.19|Alpha 430", P.UI(Function() String.Join("|", P.Form.TextBoxDvAccessR1.Text,
                P.Form.TextBoxDvGatewayR2.Text, P.Form.NumericUpDownFreq.Value, P.Form.LabelDvAccessRepeaterName.Text)))
            ' DUP- in DR mode: duplex minus.
            P.WaitFor(Function() P.Radio.Duplex = &H11, "DUP- on the radio")
        Finally
            LeaveDr()
        End Try
    End Sub

    ''' <summary>A node and the nodes under it, as "text(child,child)".</summary>
    Private Shared Function Shape(node As TreeNode) As String
        ' A leaf is just its text; any other node adds its children's shapes in parentheses,
        ' joined by commas. Example: "430" over Alpha 430 and Beta 430 gives "430(Alpha 430,Beta
        ' 430)". The root's text is empty, so its shape starts with "(".
        Return node.Text & If(node.Nodes.Count = 0, "", "(" & String.Join(",", node.Nodes.Cast(Of TreeNode)().Select(AddressOf Shape)) & ")")
    End Function

    <Fact>
    Public Sub RepeaterListShowsEachRegionsOwnServicesAndAServiceNodeSetsNothing()
        EnterDr()
        Try
            P.UIBegin(Sub() ProgramRun.Raise(P.Form.TextBoxDvAccessR1, "OnDoubleClick", EventArgs.Empty))
            ' Opened once and kept, because PickRepeater below must use this same window.
            Dim list As DialogDrSet = OpenRepeaterList()
            ' Both regions have services 430 and 1200; Kansai's first is Kanto's last.
            Assert.Equal("(Kanto(430(Alpha 430,Beta 430),1200(Alpha 1200)),Kansai(1200(Gamma 1200),430(Gamma 430)))",
                         P.UI(Function() Shape(list.TreeViewDrList.Nodes(0))))
            ' The service node "430" is no repeater: R1 and the repeater's name stay empty.
            PickRepeater("430", list)
            ' "|" alone means both R1 and the name label are empty.
            Assert.Equal("|", P.UI(Function() P.Form.TextBoxDvAccessR1.Text & "|" & P.Form.LabelDvAccessRepeaterName.Text))
        Finally
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub CancelledFilePromptWithNoListStoredClosesTheRepeaterList()
        ' No list stored, as at a first start.
        P.UI(Sub()
                 ' An empty path and a cleared default instance. The next use of DialogDrSet gets
                 ' a new dialog, not the one the fixture already loaded.
                 P.Form.StrOptionDvRepeaterFilePath = ""
                 GARREFEN.My.MyProject.Forms.DialogDrSet = Nothing
             End Sub)
        Try
            P.UIBegin(Sub() ProgramRun.Raise(P.Form.TextBoxDvAccessR1, "OnDoubleClick", EventArgs.Empty))
            ' Shown, the list is activated and asks; the user cancels.
            Dim list As DialogDrSet = P.OpenWindow(Of DialogDrSet)()
            ' A function, so each poll searches the open forms again for a visible window with the
            ' prompt's title.
            Dim prompt As Func(Of Form) = Function() Application.OpenForms.OfType(Of Form)().FirstOrDefault(
                Function(f) f.Visible AndAlso f.Text = "Please Open Repeaters List...")
            P.WaitFor(Function() prompt() IsNot Nothing, "the file prompt")
            ' Closing the prompt stands for the user's cancel.
            P.UI(Sub() prompt().Close())
            ' Not modal: its ShowDialog has returned.
            P.WaitFor(Function() Not list.Modal, "the repeater list to close")
        Finally
            P.UI(Sub()
                     ' Restores the fixture's list path and drops the dialog again. The next test
                     ' then gets an instance that loads the test list.
                     P.Form.StrOptionDvRepeaterFilePath = ProgramFixture.RepeaterList
                     GARREFEN.My.MyProject.Forms.DialogDrSet = Nothing
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub UrDoubleClickRoutesARepeaterThroughTheGateway()
        EnterDr()
        Try
            ' UIBegin, because the OK click leads to the repeater list being shown modally, which
            ' would hold a UI call.
            Dim choice As DialogSelectDr = OpenUrChoice()
            P.UIBegin(Sub()
                          choice.RadioButtonSelectDrGateway.Checked = True
                          choice.OK_Button.PerformClick()
                      End Sub)
            PickRepeater("Beta 430")
            ' UR becomes the picked repeater's call with a leading "/", and the UR name label its
            ' name.
            Assert.Equal("/JP1YBBA|Beta 430", P.UI(Function() P.Form.TextBoxDvUrCall.Text & "|" & P.Form.LabelDvUrCallName.Text))
        Finally
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub UrDoubleClickCanSetTheAccessRepeater()
        EnterDr()
        Try
            Dim choice As DialogSelectDr = OpenUrChoice()
            P.UIBegin(Sub()
                          choice.RadioButtonSelectDrAccess.Checked = True
                          choice.OK_Button.PerformClick()
                      End Sub)
            PickRepeater("Gamma 430")
            ' R1 takes Gamma 430's call and frequency, and UR is left at CQCQCQ.
            Assert.Equal("JR3WN  A|434.53|CQCQCQ", P.UI(Function() String.Join("|", P.Form.TextBoxDvAccessR1.Text,
                P.Form.NumericUpDownFreq.Value, P.Form.TextBoxDvUrCall.Text)))
            ' DUP+ in DR mode: duplex plus.
            P.WaitFor(Function() P.Radio.Duplex = &H12, "DUP+ on the radio")
        Finally
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub CancelInTheUrChoiceChangesNothing()
        EnterDr()
        Try
            Dim choice As DialogSelectDr = OpenUrChoice()
            ' A plain UI call is enough here: after Cancel nothing modal stays open.
            P.UI(Sub() choice.Cancel_Button.PerformClick())
            P.WaitFor(Function() Not choice.Visible, "the choice to close")
            ' No visible repeater list: Cancel ends the choice without going on to the list.
            Assert.False(P.UI(Function() Application.OpenForms.OfType(Of DialogDrSet)().Any(Function(f) f.Visible)))
            Assert.Equal("CQCQCQ", P.UI(Function() P.Form.TextBoxDvUrCall.Text))
        Finally
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub DvSettingsWaitForDoSettingThenGoToTheRadio()
        EnterDr()
        Try
            P.UIBegin(Sub() ProgramRun.Raise(P.Form.TextBoxDvAccessR1, "OnDoubleClick", EventArgs.Empty))
            PickRepeater("Alpha 430")
            ' The message sent is the one picked in the list (picking it sends it at once too).
            P.UI(Sub()
                     P.Form.ComboBoxDvTxMessage.Text = "HI THERE"
                     P.Form.ButtonDvTxMessageAdd.PerformClick()
                     P.Form.ComboBoxDvTxMessage.SelectedIndex = 0
                 End Sub)
            ' Picking the message sends it at once. The wait lets that send finish before the
            ' record is cleared.
            P.WaitFor(Function() P.Radio.TxMessageText.StartsWith("HI THERE"), "the picked message")
            P.Radio.TxMessage = New Byte() {}
            P.UI(Sub()
                     P.Form.ComboBoxDvCallAtoF.SelectedItem = " T"
                     P.Form.TextBoxDvCallMemo.Text = "TEST"
                     P.Form.TextBoxDvUrCall.Text = "JA1XYZ"
                     P.Form.TextBoxDvGatewayR2.Text = "JP1YAA G"
                 End Sub)
            ' The edits have not gone to the radio yet: the button offers "Change Settings" and is
            ' enabled.
            Assert.Equal("Change Settings|True", P.UI(Function() P.Form.ButtonDoDvSetting.Text & "|" & P.Form.ButtonDoDvSetting.Enabled))
            ' Until the click, the radio's UR must not already hold the new call.
            Assert.NotEqual("JA1XYZ  ", P.Radio.UrCall)
            P.UI(Sub() P.Form.ButtonDoDvSetting.PerformClick())
            P.WaitFor(Function() P.Radio.TxMessageText.StartsWith("HI THERE"), "the TX message on the radio")
            ' MY is the fixture's DVMYCALL "JA1ABC" (six characters) plus " T", making eight, then
            ' the memo "TEST". UR is padded with spaces to eight characters.
            Assert.Equal("JA1ABC TTEST|JA1XYZ  |JP1YAA A|JP1YAA G",
                         String.Join("|", P.Radio.MyCallText, P.Radio.UrCall, P.Radio.Rpt1Call, P.Radio.Rpt2Call))
        Finally
            ' The suffix, memo and message list go back to how the fixture left them.
            P.UI(Sub()
                     P.Form.ComboBoxDvTxMessage.Items.Clear()
                     P.Form.ComboBoxDvCallAtoF.SelectedIndex = 0
                     P.Form.TextBoxDvCallMemo.Text = ""
                 End Sub)
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub DvSettingsInDvModeSendTheMessageInShiftJisAndTheOffset()
        ' DV rather than DR, with R1 typed straight into its box, so no repeater was picked from
        ' the list.
        P.UI(Sub()
                 P.Form.RadioButtonModeDv.Checked = True
                 P.Form.TextBoxDvAccessR1.Text = "JP1YAA A"
                 P.Form.ComboBoxDvTxMessage.Text = "HI ｽ"
                 P.Form.ButtonDvTxMessageAdd.PerformClick()
                 P.Form.ComboBoxDvTxMessage.SelectedIndex = 0
             End Sub)
        Try
            ' Zeroed first, so the wait cannot pass on a value left over from an earlier test.
            P.Radio.OffsetHz = 0
            ' The expected 5,000,000 Hz sits beside the fixture's DVREPEATEROFFSET=5.
            P.UI(Sub() P.Form.ButtonDoDvSetting.PerformClick())
            ' With no repeater frequency in the label. ｽ is BD in code page 932; a space follows.
            P.WaitFor(Function() P.Radio.TxMessage.SequenceEqual({&H48, &H49, &H20, &HBD, &H20}) AndAlso P.Radio.OffsetHz = 5000000,
                      "the message and the offset")
        Finally
            P.UI(Sub() P.Form.ComboBoxDvTxMessage.Items.Clear())
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub TxMessagesAreAddedDeletedAndPickedAtRandom()
        EnterDr()
        Try
            P.UI(Sub()
                     P.Form.ComboBoxDvTxMessage.Text = "HELLO"
                     P.Form.ButtonDvTxMessageAdd.PerformClick()
                     P.Form.ComboBoxDvTxMessage.Text = "WORLD"
                     P.Form.ButtonDvTxMessageAdd.PerformClick()
                 End Sub)
            ' Each added message goes to the top of the list. With two messages, Random is
            ' enabled.
            Assert.Equal("WORLD|HELLO|True", P.UI(Function() String.Join("|", P.Form.ComboBoxDvTxMessage.Items(0),
                P.Form.ComboBoxDvTxMessage.Items(1), P.Form.CheckBoxDvTxMessageRandom.Enabled)))
            ' With Random on, each release of PTT sends one of the messages.
            P.UI(Sub()
                     P.Form.CheckBoxDvTxMessageRandom.Checked = True
                     ' Raise calls the button's protected OnMouseDown, then OnMouseUp, as a press
                     ' and release of PTT.
                     ProgramRun.Raise(P.Form.ButtonPttOnOff, "OnMouseDown", ProgramRun.Mouse)
                     ProgramRun.Raise(P.Form.ButtonPttOnOff, "OnMouseUp", ProgramRun.Mouse)
                 End Sub)
            ' Either message passes, because the pick is random.
            P.WaitFor(Function() P.Radio.TxMessageText.StartsWith("HELLO") OrElse P.Radio.TxMessageText.StartsWith("WORLD"), "a message on the radio")
            P.UI(Sub()
                     P.Form.CheckBoxDvTxMessageRandom.Checked = False
                     P.Form.ComboBoxDvTxMessage.SelectedIndex = 0
                     ' Deletes the selected item, WORLD at index 0. One message is left, and
                     ' Random is then disabled.
                     P.Form.ButtonDvTxMessageDelete.PerformClick()
                 End Sub)
            Assert.Equal("HELLO|1|False", P.UI(Function() String.Join("|", P.Form.ComboBoxDvTxMessage.Items(0),
                P.Form.ComboBoxDvTxMessage.Items.Count, P.Form.CheckBoxDvTxMessageRandom.Enabled)))
        Finally
            P.UI(Sub() P.Form.ComboBoxDvTxMessage.Items.Clear())
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub StationPickedFromTheListGoesToUr()
        ' One station row, call then memo, written into the program's folder before the list reads
        ' it.
        File.WriteAllText(Application.StartupPath & "\StationsList.csv", "JA2QRP,Friend" & vbCrLf)
        EnterDr()
        Try
            P.UIBegin(Sub() P.Form.ButtonDvNodeList.PerformClick())
            Dim list As DialogStationsList = P.OpenWindow(Of DialogStationsList)()
            P.UI(Sub()
                     ' Making the first row's cell current selects that station for OK.
                     list.DataGridViewStationsList.CurrentCell = list.DataGridViewStationsList.Rows(0).Cells(0)
                     list.OK_Button.PerformClick()
                 End Sub)
            Assert.Equal("JA2QRP|Friend", P.UI(Function() P.Form.TextBoxDvUrCall.Text & "|" & P.Form.LabelDvUrCallName.Text))
        Finally
            LeaveDr()
        End Try
    End Sub

    <Fact>
    Public Sub StationMemoWithACommaIsKeptWhole()
        File.WriteAllText(Application.StartupPath & "\StationsList.csv", "JA2QRP,Friend" & vbCrLf)
        EnterDr()
        Try
            P.UIBegin(Sub() P.Form.ButtonDvNodeList.PerformClick())
            Dim list As DialogStationsList = P.OpenWindow(Of DialogStationsList)()
            ' Closing the list saves it; opening it again reads it back.
            P.UI(Sub()
                     ' A memo containing a comma. Cancel still closes and saves the list.
                     list.DataGridViewStationsList.Rows(0).Cells(1).Value = "Tokyo, Japan"
                     list.Cancel_Button.PerformClick()
                 End Sub)
            ' Not Modal means the list's ShowDialog has returned, so the save is done before the
            ' list is opened again.
            P.WaitFor(Function() Not list.Modal, "the list to close")
            P.UIBegin(Sub() P.Form.ButtonDvNodeList.PerformClick())
            ' Looked up again, because the reopened list is found afresh.
            list = P.OpenWindow(Of DialogStationsList)()
            P.UI(Sub()
                     list.DataGridViewStationsList.CurrentCell = list.DataGridViewStationsList.Rows(0).Cells(0)
                     list.OK_Button.PerformClick()
                 End Sub)
            ' The memo comes back whole, not cut at its comma.
            Assert.Equal("JA2QRP|Tokyo, Japan", P.UI(Function() P.Form.TextBoxDvUrCall.Text & "|" & P.Form.LabelDvUrCallName.Text))
        Finally
            LeaveDr()
        End Try
    End Sub
End Class
