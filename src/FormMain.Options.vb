' Saves three groups of settings for the main form to KEY=value text files in the application's
' startup folder, and loads them back into the controls and the shared StrOption… fields. Each
' save method first copies control state into the fields, then deletes the file, then appends one
' line per entry. The matching load method reads the file and assigns each value by its line
' position; the key text before the first '=' is never checked. A missing file is created empty,
' and the fields and controls stay as they were. EndTask runs all three saves before it closes the
' serial port and ends the process.
Imports System.IO

Partial Public Class FormMain
    Inherits Form

    '■オプションの保存
    Public Sub PlSaveOptions()
        ' Index 0 is unused. Lines go out as KEY=value in the order PlLoadOptions reads them.
        ' TxTot, the gateway call, the repeater duplex and the file path are not taken from
        ' controls here, so they are written as last set elsewhere; TxTot falls back to the
        ' control until it has been checked or keyed once.
        Dim StrBuf(24) As String

        ' SelectedIndex is -1 when nothing is selected; that is written as "-1", and on load CInt
        ' turns it back into -1, which clears the selection again.
        StrOptionUseRig = CStr(ComboBoxSelectRig.SelectedIndex)
        StrOptionComPort = CStr(ComboBoxCom.SelectedItem)
        StrOptionBaudrate = CStr(ComboBoxBaudrate.SelectedItem)
        StrOptionCivAdress = TextBoxCivadress.Text
        If RadioButtonModeDr.Checked = True Then StrOptionSelectDr = "1" Else If RadioButtonModeDr.Checked = False Then StrOptionSelectDr = "0"
        ' A check box in the Indeterminate state matches neither branch, here or on the next line,
        ' so its flag keeps its previous value.
        If CheckBoxChMemo.CheckState = CheckState.Checked Then StrOptionFreqMemoOn = "1" Else If CheckBoxChMemo.CheckState = CheckState.Unchecked Then StrOptionFreqMemoOn = "0"
        If CheckBoxTxTot.CheckState = CheckState.Checked Then StrOptionTxTotOn = "1" Else If CheckBoxTxTot.CheckState = CheckState.Unchecked Then StrOptionTxTotOn = "0"
        If StrOptionTxTot = "" Then StrOptionTxTot = CStr(NumericUpDownTxTot.Value)
        StrOptionDvMyCall = TextBoxDvMyCall.Text
        StrOptionDvMyCallTl = CStr(ComboBoxDvCallAtoF.SelectedItem)
        StrOptionDvMyCallMemo = TextBoxDvCallMemo.Text
        StrOptionDvMyText = CStr(ComboBoxDvTxMessage.SelectedItem)
        If CheckBoxDvTxMessageRandom.Checked = True Then StroptionDvTextRandomOn = "1" Else If CheckBoxDvTxMessageRandom.Checked = False Then StroptionDvTextRandomOn = "0"
        StrOptionDvUrCall = TextBoxDvUrCall.Text
        StrOptionDvUrCallName = LabelDvUrCallName.Text
        StrOptionDvAccessCall = TextBoxDvAccessR1.Text
        StrOptionDvAccessCallName = LabelDvAccessRepeaterName.Text
        StrOptionDvAccessCallFreq = LabelDvRepeaterFreq.Text
        ' If neither offset button is checked, the stored offset keeps the value that was last
        ' loaded or set; the step buttons on the next line behave the same way.
        If RadioButtonOffset5M.Checked = True Then StrOptionDvRepeaterOffset = "5" Else If RadioButtonOffsetZero.Checked = True Then StrOptionDvRepeaterOffset = "0"
        If RadioButtonFreqStep10k.Checked = True Then StrOptionFreqStep = "10k" Else If RadioButtonFreqStep20k.Checked = True Then StrOptionFreqStep = "20k"
        ' Value is a Decimal, and this assignment narrows it to the Integer field that the
        ' BALOONDISP line writes.
        IntOptionBaloonDisp = NumericUpDownBaloonDisp.Value
        Try
            ' Paths are built by plain concatenation with the startup folder, so
            ' StrSaveMainOptionsPath has to begin with a directory separator. Deleting first lets
            ' the appends below build the file from nothing; an error here is only shown in a
            ' message box, and the loop still runs.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath + StrSaveMainOptionsPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' Each iteration opens the file, appends one line and closes it. A failed write is
        ' reported and skipped, so the later lines are still written.
        For page = 1 To 24
            Select Case page
                Case 1
                    StrBuf(page) = "RIG=" + StrOptionUseRig
                Case 2
                    StrBuf(page) = "COMPORT=" + StrOptionComPort
                Case 3
                    StrBuf(page) = "BAUDRATE=" + StrOptionBaudrate
                Case 4
                    StrBuf(page) = "CIV=" + StrOptionCivAdress
                Case 5
                    StrBuf(page) = "DRMODEON=" + StrOptionSelectDr
                Case 6
                    StrBuf(page) = "FREQMEMON=" + StrOptionFreqMemoOn
                Case 7
                    StrBuf(page) = "TXTOTON=" + StrOptionTxTotOn
                Case 8
                    StrBuf(page) = "TXTOT=" + StrOptionTxTot
                Case 9
                    StrBuf(page) = "DVMYCALL=" + StrOptionDvMyCall
                Case 10
                    StrBuf(page) = "DVMYCALLTL=" + StrOptionDvMyCallTl
                Case OPTION_DVMYCALLMEMO
                    StrBuf(page) = "DVMYCALLMEMO=" + StrOptionDvMyCallMemo
                Case OPTION_DVMYTEXT
                    StrBuf(page) = "DVMYTEXT=" + StrOptionDvMyText
                Case OPTION_DVMYTEXTRANDOM
                    StrBuf(page) = "DVMYTEXTRANDOM=" + StroptionDvTextRandomOn
                Case OPTION_DVURCALL
                    StrBuf(page) = "DVURCALL=" + StrOptionDvUrCall
                Case OPTION_DVURCALLNAME
                    StrBuf(page) = "DVURCALLNAME=" + StrOptionDvUrCallName
                Case 16
                    StrBuf(page) = "DVACCESSCALL=" + StrOptionDvAccessCall
                Case OPTION_DVACCESSCALLNAME
                    StrBuf(page) = "DVACCESSCALLNAME=" + StrOptionDvAccessCallName
                Case OPTION_DVACCESSCALLFREQ
                    StrBuf(page) = "DVACCESSCALLFREQ=" + StrOptionDvAccessCallFreq
                Case OPTION_DVGATEWAYCALL
                    StrBuf(page) = "DVGATEWAYCALL=" + StrOptionDvGatewayCall
                Case OPTION_DVREPEATERDUP
                    StrBuf(page) = "DVREPEATERDUP=" + StrOptionDvRepeaterDup
                Case OPTION_DVREPEATEROFFSET
                    StrBuf(page) = "DVREPEATEROFFSET=" + StrOptionDvRepeaterOffset
                Case OPTION_DVREPEATERFILEPATH
                    StrBuf(page) = "DVREPEATERFILEPATH=" + StrOptionDvRepeaterFilePath
                Case OPTION_FREQ_STEP
                    StrBuf(page) = "FREQ_STEP=" + StrOptionFreqStep
                Case 24
                    StrBuf(page) = "BALOONDISP=" + CStr(IntOptionBaloonDisp)
            End Select
            Try
                ' WriteAllText with append True creates the file when the delete above has removed
                ' it.
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + StrSaveMainOptionsPath, StrBuf(page) + vbCrLf, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    '■オプションの読込
    Public Sub PlLoadOptions()
        Dim intLine As Integer
        Dim intEqualPos As Integer

        Dim StrLines() As String
        Dim StrValues() As String
        Try
            ' Only FileNotFoundException is handled; any other read error, such as a missing
            ' folder, leaves this method as an exception.
            StrLines = IO.File.ReadAllLines(Application.StartupPath + StrSaveMainOptionsPath)
        Catch ex As FileNotFoundException
            ' An empty file is created so the next save and load find it; returning here leaves
            ' every option field and control unchanged.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + StrSaveMainOptionsPath, "", False)
            Return
        End Try
        ' Slots 1 to 24 are used and index 0 stays empty, so each slot number matches its line
        ' number.
        ReDim StrValues(24)

        ' Values are matched by line position, not by key: the third line sets the baud rate
        ' whatever key it carries, so the order in PlSaveOptions is the file format.
        intLine = 1
        For Each buf As String In StrLines
            StrValues(intLine) = buf
            ' Everything after the first '=' is kept. In "COMPORT=COM3" the '=' is at position 8,
            ' and Mid from 9 gives "COM3". A value that contains '=' survives whole. A line with
            ' no '=' gives 0, and Mid from 1 keeps the entire line.
            intEqualPos = InStr(StrValues(intLine), "=")
            StrValues(intLine) = Mid(StrValues(intLine), intEqualPos + 1)

            Select Case intLine
                Case 1
                    StrOptionUseRig = StrValues(intLine)
                    ' The value must be integer text for CInt, and an index outside the item list
                    ' makes the combo box throw.
                    ComboBoxSelectRig.SelectedIndex = CInt(StrOptionUseRig)
                Case 2
                    StrOptionComPort = StrValues(intLine)
                    ComboBoxCom.SelectedItem = StrOptionComPort
                Case 3
                    StrOptionBaudrate = StrValues(intLine)
                    ComboBoxBaudrate.SelectedItem = StrOptionBaudrate
                Case 4
                    StrOptionCivAdress = StrValues(intLine)
                    TextBoxCivadress.Text = StrOptionCivAdress
                Case 5
                    StrOptionSelectDr = StrValues(intLine)
                    If StrOptionSelectDr = "1" Then
                    ElseIf StroptionDvTextRandomOn = "0" Then
                    End If
                Case 6
                    StrOptionFreqMemoOn = StrValues(intLine)
                    If StrOptionFreqMemoOn = "1" Then
                        ' Only "1" changes the check box; "0" leaves it in whatever state it
                        ' already has.
                        CheckBoxChMemo.Checked = True
                    ElseIf StrOptionFreqMemoOn = "0" Then
                    End If
                Case 7
                    StrOptionTxTotOn = StrValues(intLine)
                    If StrOptionTxTotOn = "1" Then
                        CheckBoxTxTot.Checked = True
                    ElseIf StrOptionTxTotOn = "0" Then
                    End If
                Case 8
                    StrOptionTxTot = StrValues(intLine)
                    ' CDec needs numeric text, and the result must lie between the control's
                    ' Minimum and Maximum, or the assignment throws.
                    NumericUpDownTxTot.Value = CDec(StrOptionTxTot)
                Case 9
                    StrOptionDvMyCall = StrValues(intLine)
                    TextBoxDvMyCall.Text = StrOptionDvMyCall
                Case 10
                    StrOptionDvMyCallTl = StrValues(intLine)
                    ComboBoxDvCallAtoF.SelectedItem = StrOptionDvMyCallTl
                Case OPTION_DVMYCALLMEMO
                    StrOptionDvMyCallMemo = StrValues(intLine)
                    TextBoxDvCallMemo.Text = StrOptionDvMyCallMemo
                Case OPTION_DVMYTEXT
                    StrOptionDvMyText = StrValues(intLine)
                    ComboBoxDvTxMessage.SelectedItem = StrOptionDvMyText
                Case OPTION_DVMYTEXTRANDOM
                    StroptionDvTextRandomOn = StrValues(intLine)
                    ' Items.Count > 0 means a saved "1" only takes effect if the message list is
                    ' already filled. For the random option to come back on, PlLoadDvText must run
                    ' before this method.
                    If StroptionDvTextRandomOn = "1" And ComboBoxDvTxMessage.Items.Count > 0 Then
                        CheckBoxDvTxMessageRandom.Enabled = True
                        CheckBoxDvTxMessageRandom.Checked = True
                        BlDvTxMessageRandom = True
                    ElseIf StroptionDvTextRandomOn = "0" Then
                        CheckBoxDvTxMessageRandom.Enabled = True
                    End If
                Case OPTION_DVURCALL
                    StrOptionDvUrCall = StrValues(intLine)
                    ' An empty saved UR call leaves the text box as it is instead of clearing it.
                    If StrOptionDvUrCall = "" Then
                    Else
                        TextBoxDvUrCall.Text = StrOptionDvUrCall
                    End If
                Case OPTION_DVURCALLNAME
                    StrOptionDvUrCallName = StrValues(intLine)
                    LabelDvUrCallName.Text = StrOptionDvUrCallName
                Case 16
                    StrOptionDvAccessCall = StrValues(intLine)
                    TextBoxDvAccessR1.Text = StrOptionDvAccessCall
                Case OPTION_DVACCESSCALLNAME
                    StrOptionDvAccessCallName = StrValues(intLine)
                    LabelDvAccessRepeaterName.Text = StrOptionDvAccessCallName  'repeaterlist.csv　読込後に表示
                Case OPTION_DVACCESSCALLFREQ
                    StrOptionDvAccessCallFreq = StrValues(intLine)
                    LabelDvRepeaterFreq.Text = StrOptionDvAccessCallFreq
                Case OPTION_DVGATEWAYCALL
                    StrOptionDvGatewayCall = StrValues(intLine)
                    ' The UR call comes from an earlier line, so StrOptionDvUrCall already holds
                    ' its saved value here. When that value is "CQ CQ CQ", the gateway box is left
                    ' untouched, but the field is still loaded.
                    If StrOptionDvUrCall <> "CQ CQ CQ" Then TextBoxDvGatewayR2.Text = StrOptionDvGatewayCall
                Case OPTION_DVREPEATERDUP
                    ' Only the field is loaded; no control shows the duplex value here.
                    StrOptionDvRepeaterDup = StrValues(intLine)
                Case OPTION_DVREPEATEROFFSET
                    StrOptionDvRepeaterOffset = StrValues(intLine)
                    Select Case StrOptionDvRepeaterOffset
                        Case "5"
                            RadioButtonOffset5M.Checked = True
                        Case "0"
                            RadioButtonOffsetZero.Checked = True
                    End Select
                Case OPTION_DVREPEATERFILEPATH
                    StrOptionDvRepeaterFilePath = StrValues(intLine)
                    ' The path goes into a text box on DialogDrSet, not on this form.
                    DialogDrSet.TextBoxFilePathRepeaterList.Text = StrOptionDvRepeaterFilePath
                Case OPTION_FREQ_STEP
                    StrOptionFreqStep = StrValues(intLine)
                    Select Case StrOptionFreqStep
                        Case "10k"
                            RadioButtonFreqStep10k.Checked = True
                        Case "20k"
                            RadioButtonFreqStep20k.Checked = True
                    End Select
                Case 24
                    ' As with TXTOT, the text must be numeric and the value must fit the control's
                    ' range.
                    IntOptionBaloonDisp = CInt(StrValues(intLine))
                    NumericUpDownBaloonDisp.Value = IntOptionBaloonDisp
                Case Else
            End Select
            intLine += 1
            ' Lines after the 24th are ignored. With fewer lines, the loop just ends and the
            ' remaining options keep their current values.
            If intLine = 25 Then Exit For
        Next
    End Sub

    '■フリーメモリーの保存
    Public Sub PlSaveFreqMemory()
        Dim strBufMemo(4) As String

        '保存前にデータを書き換える
        For page = 1 To 4
            Select Case page
                Case 1
                    ' The four memo boxes are copied into their fields before the file is
                    ' rewritten, so the saved text is what is on screen now.
                    StrOptionFreqMemo1 = TextBoxChMemo1.Text
                Case 2
                    StrOptionFreqMemo2 = TextBoxChMemo2.Text
                Case 3
                    StrOptionFreqMemo3 = TextBoxChMemo3.Text
                Case 4
                    StrOptionFreqMemo4 = TextBoxChMemo4.Text
                Case Else
            End Select
        Next
        '保存の為にファイルを削除
        Try
            ' Uses the same delete-then-append scheme as PlSaveOptions, writing four FREQMEMOn
            ' lines with their own path field.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath + StrSaveFreqMemoryOptionPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        For page = 1 To 4
            'ファイルをリストにする
            Select Case page
                Case 1
                    strBufMemo(page) = "FREQMEMO1=" + StrOptionFreqMemo1
                Case 2
                    strBufMemo(page) = "FREQMEMO2=" + StrOptionFreqMemo2
                Case 3
                    strBufMemo(page) = "FREQMEMO3=" + StrOptionFreqMemo3
                Case 4
                    strBufMemo(page) = "FREQMEMO4=" + StrOptionFreqMemo4
            End Select
            Try
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + StrSaveFreqMemoryOptionPath, strBufMemo(page) + vbCrLf, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    '■フリーメモリーの読込
    Public Sub PlLoadFreqMemory()
        Dim intLine As Integer
        Dim intEqualPos As Integer

        Dim StrLines() As String
        Dim StrValues() As String
        Try
            StrLines = IO.File.ReadAllLines(Application.StartupPath + StrSaveFreqMemoryOptionPath)
        Catch ex As FileNotFoundException
            ' As with the main options, a missing file is created empty and the memo boxes keep
            ' their text.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + StrSaveFreqMemoryOptionPath, "", False)
            Return
        End Try
        ReDim StrValues(4)

        intLine = 1
        For Each buf As String In StrLines
            ' Values are assigned by position as in PlLoadOptions. A line without '=' is kept
            ' whole, and lines after the fourth are ignored.
            StrValues(intLine) = buf
            intEqualPos = InStr(StrValues(intLine), "=")
            StrValues(intLine) = Mid(StrValues(intLine), intEqualPos + 1)

            Select Case intLine
                Case 1
                    StrOptionFreqMemo1 = StrValues(intLine)
                    TextBoxChMemo1.Text = StrOptionFreqMemo1
                Case 2
                    StrOptionFreqMemo2 = StrValues(intLine)
                    TextBoxChMemo2.Text = StrOptionFreqMemo2
                Case 3
                    StrOptionFreqMemo3 = StrValues(intLine)
                    TextBoxChMemo3.Text = StrOptionFreqMemo3
                Case 4
                    StrOptionFreqMemo4 = StrValues(intLine)
                    TextBoxChMemo4.Text = StrOptionFreqMemo4
                Case Else
            End Select
            intLine += 1
            If intLine = 5 Then Exit For
        Next
    End Sub

#Region "Dr"
    '■ダイアログテキストの保存
    Public Sub PlSaveDvText()
        Dim strBufDvText(10) As String
        ' The count is read once; it sets how many fields the loop below fills.
        Dim intComboListCount As Integer = ComboBoxDvTxMessage.Items.Count

        'DVTEXT1 - 10繰返部は0 -10の11種類
        'ComboBoxDvTxMessage.Items.Count = 0 時は空文字列を
        For i = 0 To intComboListCount
            ' The loop runs from 0 to the item count. Case 0 blanks all ten fields, then item i-1
            ' goes to field i. With three items, DVTEXT1 to 3 get the items and DVTEXT4 to 10 stay
            ' empty; with no items, all ten are empty. Items past the tenth have no case and are
            ' not saved.
            Select Case i
                Case 0
                    StrOptionDvText1 = ""
                    StrOptionDvText2 = ""
                    StrOptionDvText3 = ""
                    StrOptionDvText4 = ""
                    StrOptionDvText5 = ""
                    StrOptionDvText6 = ""
                    StrOptionDvText7 = ""
                    StrOptionDvText8 = ""
                    StrOptionDvText9 = ""
                    StrOptionDvText10 = ""
                Case 1
                    StrOptionDvText1 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 2
                    StrOptionDvText2 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 3
                    StrOptionDvText3 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 4
                    StrOptionDvText4 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 5
                    StrOptionDvText5 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 6
                    StrOptionDvText6 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 7
                    StrOptionDvText7 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 8
                    StrOptionDvText8 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 9
                    StrOptionDvText9 = CStr(ComboBoxDvTxMessage.Items(i - 1))
                Case 10
                    StrOptionDvText10 = CStr(ComboBoxDvTxMessage.Items(i - 1))
            End Select
        Next

        Try
            ' Same delete-then-append scheme as the other saves; a failed delete is only reported.
            My.Computer.FileSystem.DeleteFile(Application.StartupPath + StrSaveDvTextOptionPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' All ten lines are written, empty ones included, so when every write succeeds the file
        ' holds ten DVTEXT lines.
        For page = 1 To 10
            Select Case page
                Case 1
                    strBufDvText(page) = "DVTEXT1=" + StrOptionDvText1
                Case 2
                    strBufDvText(page) = "DVTEXT2=" + StrOptionDvText2
                Case 3
                    strBufDvText(page) = "DVTEXT3=" + StrOptionDvText3
                Case 4
                    strBufDvText(page) = "DVTEXT4=" + StrOptionDvText4
                Case 5
                    strBufDvText(page) = "DVTEXT5=" + StrOptionDvText5
                Case 6
                    strBufDvText(page) = "DVTEXT6=" + StrOptionDvText6
                Case 7
                    strBufDvText(page) = "DVTEXT7=" + StrOptionDvText7
                Case 8
                    strBufDvText(page) = "DVTEXT8=" + StrOptionDvText8
                Case 9
                    strBufDvText(page) = "DVTEXT9=" + StrOptionDvText9
                Case 10
                    strBufDvText(page) = "DVTEXT10=" + StrOptionDvText10
            End Select
            Try
                My.Computer.FileSystem.WriteAllText(Application.StartupPath + StrSaveDvTextOptionPath, strBufDvText(page) + vbCrLf, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    '■ダイアログテキストの読込
    Public Sub PlLoadDvText()
        Dim intLine As Integer
        Dim intEqualPos As Integer

        Dim StrLines() As String
        Dim StrValues() As String
        Try
            StrLines = IO.File.ReadAllLines(Application.StartupPath + StrSaveDvTextOptionPath)
        Catch ex As FileNotFoundException
            ' A missing file is created empty, and the message list is left as it was.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + StrSaveDvTextOptionPath, "", False)
            Return
        End Try
        ' Indexes up to 10 are written. The exit at the bottom of the loop
        ' keeps intLine within that bound.
        ReDim StrValues(10)

        intLine = 1
        For Each buf As String In StrLines
            StrValues(intLine) = buf

            intEqualPos = InStr(StrValues(intLine), "=")
            StrValues(intLine) = Mid(StrValues(intLine), intEqualPos + 1)

            ' The first empty value ends loading. With three texts saved, the fourth line is
            ' empty, so three items are added and the method returns. Nothing after an empty
            ' message is read. intLine >= 2 means at least one item was added, so the random check
            ' box is enabled only when there is something to choose from.
            If StrValues(intLine) = "" Then
                '　どれかが空白の場合は終了　このため2行目にはデータを入れること
                If intLine >= 2 Then CheckBoxDvTxMessageRandom.Enabled = True
                Return
            End If

            Select Case intLine
                Case 1
                    StrOptionDvText1 = StrValues(intLine)
                    ' Each entry is added at the end, so the list keeps the order it was saved in:
                    ' DVTEXT1, 2 and 3 give the items 1, 2, 3.
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText1)
                Case 2
                    StrOptionDvText2 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText2)
                Case 3
                    StrOptionDvText3 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText3)
                Case 4
                    StrOptionDvText4 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText4)
                Case 5
                    StrOptionDvText5 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText5)
                Case 6
                    StrOptionDvText6 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText6)
                Case 7
                    StrOptionDvText7 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText7)
                Case 8
                    StrOptionDvText8 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText8)
                Case 9
                    StrOptionDvText9 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText9)
                Case 10
                    StrOptionDvText10 = StrValues(intLine)
                    ComboBoxDvTxMessage.Items.Add(StrOptionDvText10)
            End Select
            intLine += 1
            ' After ten lines the loop exits. When all ten are filled, no empty value is met, so
            ' the check box is not enabled by this method.
            If intLine = 11 Then Exit For
        Next
    End Sub

#End Region

    '■終了処理
    Private Sub EndTask()
        DialogDvStationWatcher.CheckBoxDvStationMonitor.Checked = False

        BlTaskClick = True

        ' A disabled timer raises no Tick, so these handlers cannot start during the saving and
        ' port closing below.
        TimerGetSignal.Enabled = False
        TimerTaskClick.Enabled = False


        ' The progress bar counts down: 100 at the start, 50 while the port closes, and 10 when
        ' done.
        ToolStripProgressBar1.Value = 100
        ToolStripProgressBar1.Visible = True
        ToolStripStatusLabel1.Text = "Ending..."
        ToolStripStatusLabel1.Visible = True

        TimerMemoryRxSignal.Enabled = False
        TimerStepTask.Enabled = False

        ' Settings are saved while the controls still hold the user's values and before the port
        ' is closed. A save error only shows a message box, so shutdown goes on.
        PlSaveOptions()
        PlSaveFreqMemory()
        PlSaveDvText()

        ' Close is attempted only on an open port, with Delay called before and after it. Both
        ' branches disable TimerSpace and set the bar to 10.
        If SerialPort1.IsOpen = True Then
            ToolStripProgressBar1.Value = 50
            Try
                Delay(20)
                SerialPort1.Close()
                Delay(20)
                ToolStripProgressBar1.Value = 10
                TimerSpace.Enabled = False
            Catch
                ' Any error while closing is shown, and shutdown still continues.
                MsgBox(Err().ToString)
            End Try
        Else
            ToolStripProgressBar1.Value = 10
            TimerSpace.Enabled = False
        End If
        ' The End statement that follows stops the program at once, so no code after EndTask in
        ' its caller runs.
        Delay(20)

        End
    End Sub

    Private Sub PvStopGetSignal()
        ' Only a running TimerGetSignal is handed over to TimerDelay. If it is already stopped,
        ' TimerDelay is left as it is.
        If TimerGetSignal.Enabled Then
            TimerGetSignal.Enabled = False
            TimerDelay.Enabled = True
        End If
    End Sub

    '■テキストをセットするための乱数
    Private Function PvRandomSelectDvText(ByVal intLower As Integer, ByVal intUpper As Integer)
        ' Next excludes intUpper: (0, 3) gives 0, 1 or 2. A draw equal to IntPrevRandomDvText causes
        ' one more draw, which is returned without updating IntPrevRandomDvText and can still match.
        ' A new Random seeded from the clock is made on each call, so calls within the same clock
        ' tick draw the same numbers.
        Dim randomNumbers As New Random()
        ' With no As clause the function returns Object, so callers receive the Integer inside an
        ' Object.
        Dim intSelect As Integer
        intSelect = randomNumbers.Next(intLower, intUpper)
        If IntPrevRandomDvText = intSelect Then
            Return randomNumbers.Next(intLower, intUpper)
        ElseIf IntPrevRandomDvText <> intSelect Then
            IntPrevRandomDvText = intSelect
            Return intSelect
        End If
    End Function

End Class
