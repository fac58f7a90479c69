' Turns received DV-mode packets from the radio into on-screen notices. Each of three handlers
' takes a receive buffer, waits briefly, and acts only when the rig combo box shows RIG_ID51 or
' RIG_ID51P1P2. The call-data handler cuts fixed byte ranges into caller, memo, called station and
' two repeaters, and stores them in form fields. It then builds a tray balloon and status-bar
' text, may open the caller on the aprs.fi map, and passes the result to BalloonTipBufTask. The
' message handler decodes a text, caller and memo and sends them to the chat dialog or the same
' balloon path, reusing the called and repeater fields left by the last call-data packet; the
' status handler maps one status byte to a label.
Option Explicit On
Imports System
Imports Microsoft.VisualBasic
Imports System.Xml.XPath

Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Text

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller is not opened on the APRS map when its raw eight-character text equals this box's
    ''' text or TextBoxDvGatewayR2's; the comparison is exact, so padding must match too.
    ''' </summary>
    Friend WithEvents TextBoxDvAccessR1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxDvGatewayR2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each handler overwrites this label, and the call-data handler clears it on entry.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel


    ''' <summary>
    ''' When True, message packets take the ASCII trial path instead of code page 932 decoding, and
    ''' their balloon omits the message text when no memo is present.
    ''' </summary>
    Public BlTrial As Boolean


    
    ''' <summary>
    ''' Balloon display factor: ShowBalloonTip gets this value times 1100 ms, so 3 gives 3300 ms. At
    ''' 0 no balloon is raised, but the receipt still goes to BalloonTipBufTask and the status bar.
    ''' </summary>
    Public IntOptionBaloonDisp As Integer




    Public Const OPTION_DVMYCALLMEMO As Integer = 11
    

    Public Const OPTION_DVACCESSCALLNAME As Integer = 17
    Public Const OPTION_DVREPEATERDUP As Integer = 20
    Public Const OPTION_DVREPEATEROFFSET As Integer = 21

    

    ''' <summary>
    ''' Set True on entry to each handler and back to False once a display update completes. It
    ''' stays True when the chat box is checked, when the rig is not an ID51 entry, or when
    ''' IntOptionBaloonDisp is negative.
    ''' </summary>
    Public BlTaskClick As Boolean


    ''' <summary>
    ''' Set to Now each time a non-trial balloon text is built for a call or message packet.
    ''' </summary>
    Public DatePrevDate As Date

    
    ''' <summary>
    ''' Filled from the last call-data packet as fixed-width ASCII with padding kept; the message
    ''' handler reuses StrDvCalled and StrDvRxRpt1.
    ''' </summary>
    Private StrDvCaller As String
    Private StrDvCallerMemo As String
    Private StrDvCalled As String
    Private StrDvRxRpt1 As String
    Private StrDvRxRpt2 As String

    ''' <summary>
    ''' Filled from the last message packet: caller, four-character memo (empty when blank) and the
    ''' 20-byte message text.
    ''' </summary>
    Private StrDvRxCaller As String
    Private StrDvRxCallerMemo As String
    Private StrDvRxCallerMessage As String

    ''' <summary>
    ''' Byte layout read here: 7 mode, 8 status, 9-16 caller, 17-20 memo, 21-28 called, 29-36 first
    ''' repeater, 37-44 second repeater. The buffer must hold at least 45 bytes, or the indexing
    ''' throws.
    ''' </summary>
    Private Sub RcvDataToRadioDvRxCallData(ByVal BytRxBufRig1 As Byte())
        Dim BlMatchCall2 As Boolean
        Dim IntCount As Integer = 0
        Dim StrDvRxData As String = ""
        Dim StrLetter1 As String
        Dim StrLetter2 As String
        Dim StrLetter3 As String
        Dim StrLetter4 As String
        Dim StrLetter5 As String
        Dim StrLetter6 As String
        Dim StrLetter7 As String
        Dim StrLetter8 As String
        Dim StrDvMatchCall As String = ""
        Dim byteDtConverted() As Byte
        Dim strDtConverted As String


        Dim IntTestRxPort As Integer
        Dim intDVASCallNumber As Integer
        Dim intDVCallNumber As Integer
        Dim intDVRxRpt1Number As Integer
        Dim intDVRxRpt2Number As Integer
        Dim BlMatch As Boolean = False


        Dim StrCombobox As String
        Dim BytByteRxD0004 As Byte

        Dim StrBalloonCaller As String
        Dim StrBalloonCallerMemo As String
        Dim StrDvCallerTrimmed As String
        ' Static locals keep their values between calls. They hold a ring of the last ten callers
        ' opened on the APRS map, the next slot to write, and the last StrLetter1 shown, which is
        ' used to hold back repeats.
        Static StrDvAprsCaller(0 To 9) As String
        Static IntDvAprsIndex As Integer
        Static StrLetterPrev1 As String
        Dim BlMatchCaller As Boolean = False

        Dim IntDvRxList As Integer
        Dim intR As Integer
        Dim IntR2 As Integer
        Dim StrDvMatchedCall As String

        StrDvMatchedCall = ""

        ' Cleared first, so a packet for another rig or a held-back repeat leaves the status bar
        ' empty.
        BlTaskClick = True
        ToolStripStatusLabel1.Text = Nothing


LabelRcvDvRxData:

        ' Pumps pending window messages, then pauses through Delay before the buffer is read.
        Application.DoEvents()
        Delay(250)

        StrCombobox = ComboBoxSelectRig.Text

        ' Any other rig text skips all parsing, leaving only the cleared label and BlTaskClick
        ' True.
        Select Case StrCombobox

            Case RIG_ID51, RIG_ID51P1P2
                ' Mode byte; any other value leaves StrDvRxData empty, which later selects the
                ' repeat-checked balloon path.
                Select Case BytRxBufRig1(7)
                    Case 0
                        StrDvRxData = "DV "
                    Case 1
                        StrDvRxData = "DV EMR "
                    Case Else
                End Select

                ' The status byte sets two strings: StrDvMatchedCall is the one-line status-bar
                ' prefix, and StrDvRxData is the multi-line balloon heading. Example: mode 1 with
                ' status 2 gives "DV EMR UR?   " and "DV EMR UR?" followed by a line break.
                Select Case BytRxBufRig1(8)
                    Case 0
                        StrDvMatchedCall = StrDvRxData & "RX: "
                        StrDvRxData &= vbCrLf
                    Case 1
                        StrDvMatchedCall = StrDvRxData & "RPT?   "
                        StrDvRxData &= "RPT?" & vbCrLf
                    Case 2
                        StrDvMatchedCall = StrDvRxData & "UR?   "
                        StrDvRxData &= "UR?" & vbCrLf
                    Case 10
                        StrDvMatchedCall = StrDvRxData & "NO ANSWER?   "
                        StrDvRxData &= "NO ANSWER?" & vbCrLf
                    Case 211
                        StrDvMatchedCall = StrDvRxData & "RPT CTRL?   "
                        StrDvRxData &= "RPT CTRL?" & vbCrLf
                End Select


                ' Caller is eight bytes copied into their own array.
                ReDim byteDtConverted(0 To 7)
                For IntDvRxList = 9 To 16
                    byteDtConverted(IntCount) = BytRxBufRig1(IntDvRxList)
                    IntCount += 1
                Next
                ' ASCII decoding maps any byte above 127 to "?"; the result is always eight
                ' characters, padding included.
                strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                StrDvCaller = strDtConverted
                StrBalloonCaller = strDtConverted


                IntCount = 0
                ReDim byteDtConverted(0 To 3)
                ' Bytes 17 to 20 are the four-byte caller memo.
                For IntDvRxList = 17 To 20
                    ' The memo counts as blank when bytes 17 to 20 read 32, 0, 0, 0; otherwise
                    ' they are decoded.
                    If BytRxBufRig1(17) = 32 And BytRxBufRig1(18) = 0 And BytRxBufRig1(19) = 0 And BytRxBufRig1(20) = 0 Then
                        strDtConverted = ""
                        Exit For
                    End If
                    byteDtConverted(IntCount) = BytRxBufRig1(IntDvRxList)
                    IntCount += 1
                Next
                ' strDtConverted still holds the eight-character caller here. It is therefore
                ' non-empty, and the memo bytes are decoded unless the blank marker cleared it.
                If strDtConverted <> "" Then
                    strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                End If

                StrDvCallerMemo = strDtConverted
                StrBalloonCallerMemo = strDtConverted

                '相手局

                IntCount = 0
                ' Called station, bytes 21 to 28, decoded the same way as the caller.
                ReDim byteDtConverted(0 To 7)
                For IntDvRxList = 21 To 28
                    byteDtConverted(IntCount) = BytRxBufRig1(IntDvRxList)
                    IntCount += 1
                Next
                strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                StrDvCalled = strDtConverted
                StrLetter2 = strDtConverted

                '中継局1

                IntCount = 0
                ' First repeater field, bytes 29 to 36; the second follows at 37 to 44.
                ReDim byteDtConverted(0 To 7)
                For IntDvRxList = 29 To 36
                    byteDtConverted(IntCount) = BytRxBufRig1(IntDvRxList)
                    IntCount += 1
                Next
                strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                StrDvRxRpt1 = strDtConverted
                StrLetter3 = strDtConverted

                '中継局2

                IntCount = 0
                ReDim byteDtConverted(0 To 7)
                For IntDvRxList = 37 To 44
                    byteDtConverted(IntCount) = BytRxBufRig1(IntDvRxList)
                    IntCount += 1
                Next
                strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                StrDvRxRpt2 = strDtConverted


                Me.NotifyIcon1.BalloonTipTitle = "DV MODE SIGNAL RECEIVED" & vbLf & "RX->CS on Click This."

                ' Branches on byte 8 of the RxBufRig field rather than BytRxBufRig1, and on
                ' whether a memo was decoded. VB treats a Nothing string as equal to "", so an
                ' empty memo takes this first branch.
                If RxBufRig(8) = 0 And StrDvCallerMemo = Nothing Then
                    If (Now = DatePrevDate) = False Then
                        DatePrevDate = Now
                    End If
                    Me.NotifyIcon1.BalloonTipText = StrDvRxData & vbLf & "CALLER: " & Me.StrDvCaller

                    StrDvMatchedCall = StrDvMatchedCall & "CALLER: " & Me.StrDvCaller
                ElseIf RxBufRig(8) = 0 And StrDvCallerMemo <> Nothing Then

                    If (Now = DatePrevDate) = False Then
                        DatePrevDate = Now
                    End If
                    Me.NotifyIcon1.BalloonTipText = StrDvRxData & vbLf & "CALLER: " & Me.StrDvCaller & " / " & Me.StrDvCallerMemo
                    StrDvMatchedCall = StrDvMatchedCall & "CALLER: " & Me.StrDvCaller & " / " & Me.StrDvCallerMemo
                Else
                    ' For any nonzero status, the balloon lists the called station and both
                    ' repeaters, while StrDvMatchedCall keeps only its status prefix.
                    If (Now = DatePrevDate) = False Then
                        DatePrevDate = Now
                    End If
                    Me.NotifyIcon1.BalloonTipText = StrDvRxData & vbLf _
                         & "CALLER: " & Me.StrDvCaller & " / " & Me.StrDvCallerMemo & vbLf _
                         & "CALLED: " & Me.StrDvCalled & vbLf _
                         & "RX RPT1: " & Me.StrDvRxRpt1 & vbLf _
                         & "RX RPT2: " & Me.StrDvRxRpt2
                End If


                '==============================================================================
                'Search a APRS Call Function input
                'APRSより、CALL参照
                '==============================================================================

                StrDvCallerTrimmed = Trim(StrDvCaller)


                ' The map opens only when the APRS box is checked and the caller matches neither
                ' the access box nor the gateway box; the inner If below is what skips an
                ' all-space caller.
                If ((StrDvCaller <> TextBoxDvAccessR1.Text) And (StrDvCaller <> TextBoxDvGatewayR2.Text)) _
                    And ((StrDvCallerTrimmed <> " " Or StrDvCallerTrimmed <> "") _
                    And CheckBoxAprsOnOff.CheckState = CheckState.Checked) Then

                    If StrDvCallerTrimmed = "" Or StrDvCallerTrimmed = " " Then
                    Else
                        ' Linear scan of the ten remembered callers; a hit means this caller's map
                        ' was already opened.
                        For IntR2 = 0 To 9
                            If StrDvCaller = StrDvAprsCaller(IntR2) Then
                                BlMatchCaller = True
                            End If
                        Next

                        If BlMatchCaller = False Then

                            ' Opens the aprs.fi map for the untrimmed caller in the default
                            ' browser, then stores the caller in the current ring slot,
                            ' overwriting the oldest entry once ten are held.
                            Call System.Diagnostics.Process.Start("http://aprs.fi/#!mt=loadmap&z=11&call=" & StrDvCaller)
                            StrDvAprsCaller(IntDvAprsIndex) = StrDvCaller
                            ' Same as (IntDvAprsIndex + 1) Mod 10.
                            Select Case IntDvAprsIndex
                                Case 0
                                    IntDvAprsIndex += 1
                                Case 1
                                    IntDvAprsIndex += 1
                                Case 2
                                    IntDvAprsIndex += 1
                                Case 3
                                    IntDvAprsIndex += 1
                                Case 4
                                    IntDvAprsIndex += 1
                                Case 5
                                    IntDvAprsIndex += 1
                                Case 6
                                    IntDvAprsIndex += 1
                                Case 7
                                    IntDvAprsIndex += 1
                                Case 8
                                    IntDvAprsIndex += 1
                                Case 9
                                    IntDvAprsIndex = 0

                            End Select

                        ElseIf BlMatchCaller = True Then
                            'Do nothing
                        End If
                    End If
                Else

                    ' Unchecking the APRS box empties the ring, so callers seen earlier open again
                    ' once the box is checked again.
                    If CheckBoxAprsOnOff.CheckState = CheckState.Unchecked Then
                        For IntR2 = 0 To 9
                            StrDvAprsCaller(IntR2) = ""
                        Next
                    End If
                End If

                '==============================================================================
                'DvRxList Function
                '==============================================================================

                IntDvRxList = My.Forms.DialogDvRxList.DataGridViewDvRxList.Rows.Count
                ' Turns the row count of the RX list grid into the last row index, or 0 for an
                ' empty grid.
                If IntDvRxList = 0 Then
                Else

                    If IntDvRxList > 0 Then

                        IntDvRxList = IntDvRxList - 1
                    End If
                End If


                ' A balloon is raised only when chat is off and the display factor is positive;
                ' with chat on, neither branch runs.
                If CheckBoxDvChatOnOff.Checked = False And IntOptionBaloonDisp > 0 Then

                    '==============================================================================
                    'Baloon Tip Function
                    '==============================================================================

                    If StrDvRxData <> "" Then

                        ' A recognised mode or status always notifies, with no repeat check. The
                        ' balloon timeout is IntOptionBaloonDisp times 1100 ms, so 4 gives 4400
                        ' ms.
                        Call BalloonTipBufTask(StrDvCalled, StrBalloonCaller, StrBalloonCallerMemo,
                                              StrDvRxRpt1, StrLetter1, Now)
                        NotifyIcon1.Visible = True
                        NotifyIcon1.ShowBalloonTip(IntOptionBaloonDisp * 1100)
                        BlDvRxCallReceived = False

                        ToolStripStatusLabel1.Text = StrDvMatchedCall
                        ToolStripStatusLabel1.Visible = True
                        StrLetterPrev1 = StrLetter1

                    Else
                        '==============================================================================
                        'Baloon Tip加重処理 Execute Message Set A,B(divided)
                        '==============================================================================

                        If StrLetterPrev1 = "" Or StrLetter1 <> StrLetterPrev1 Then
                            ' With no recognised mode or status, notify only when StrLetter1
                            ' differs from the last one shown or none has been recorded.
                            Call BalloonTipBufTask(StrDvCalled, StrBalloonCaller, StrBalloonCallerMemo,
                                                  StrDvRxRpt1, StrLetter1, Now)

                            NotifyIcon1.Visible = True
                            NotifyIcon1.ShowBalloonTip(IntOptionBaloonDisp * 1100)
                            BlDvRxCallReceived = False

                            ToolStripStatusLabel1.Text = StrDvMatchedCall
                            ToolStripStatusLabel1.Visible = True
                            StrLetterPrev1 = StrLetter1
                        End If
                    End If

                    BlTaskClick = False

                ElseIf CheckBoxDvChatOnOff.Checked = False And IntOptionBaloonDisp = 0 Then
                    ' In Like, ? matches any single character. So "*RPT?*" matches "RPT CTRL?"
                    ' (RPT followed by a space) as well as "RPT?", and "*UR?*" matches "UR?". Xor
                    ' admits a packet when exactly one pattern fits, and such packets skip the
                    ' repeat check.
                    If StrDvRxData Like "*UR?*" Xor StrDvRxData Like "*RPT?*" Then
                        '==============================================================================
                        'Baloon Tip & Dialog非表示処理途中割込 RX MSG-Setは表示
                        '==============================================================================

                        Call BalloonTipBufTask(StrDvCalled, StrBalloonCaller, StrBalloonCallerMemo,
                                            StrDvRxRpt1, StrLetter1, Now)


                        ToolStripStatusLabel1.Text = StrDvMatchedCall
                        ToolStripStatusLabel1.Visible = True
                        StrLetterPrev1 = StrLetter1

                    Else
                        '==============================================================================
                        'ダイアログ非表示処理 RX MSG-Setは表示
                        '==============================================================================

                        If StrLetterPrev1 = "" Or StrLetter1 <> StrLetterPrev1 Then

                            ' Other packets are recorded only when StrLetter1 changed; no balloon
                            ' is raised because the display factor is 0.
                            Call BalloonTipBufTask(StrDvCalled, StrBalloonCaller, StrBalloonCallerMemo,
                                                    StrDvRxRpt1, StrLetter1, Now)
                            ToolStripStatusLabel1.Text = StrDvMatchedCall
                            ToolStripStatusLabel1.Visible = True
                            StrLetterPrev1 = StrLetter1
                        End If
                    End If
                    BlTaskClick = False
                Else
                End If
        End Select


    End Sub

    ''' <summary>
    ''' Byte layout read here: 7-26 message text, 27-34 caller, 35-38 memo. The buffer needs at
    ''' least 39 bytes.
    ''' </summary>
    Private Sub RcvDataToRadioDvRxCallMessage(ByVal BytRxBufRig1 As Byte())
        Dim IntCount As Integer = 0
        Dim StrMsg As String = ""
        Dim StrMsgCaller As String
        Dim StrMsgCallerMemo As String
        Dim StrMsgText As String
        Dim StrDvTaskMessage As String = ""
        Dim byteDtConverted() As Byte
        Dim strDtConverted As String

        Dim byteDataConvertedA01() As Byte
        Dim strDataConvertedA01 As String
        Dim byteDataConvertedA02() As Byte
        Dim strDataConvertedA02 As String
        Dim byteDataConvertedA03() As Byte
        Dim strDataConvertedA03 As String
        Dim intRepNum As Integer
        Dim intR As Integer
        Dim IntDvRxList As Integer
        Dim StrCombobox As String
        ' Keeps the last message text across calls so an identical message is not announced twice.
        Static StrDvRxCallerMessagePrev As String

        BlTaskClick = True
        '==============================================================================


        '==============================================================================
LabelRcvDvRxData:

        Application.DoEvents()
        Delay(250)
        StrCombobox = ComboBoxSelectRig.Text
        Select Case StrCombobox

            Case RIG_ID51, RIG_ID51P1P2

                ' The 20 message bytes are copied once; the normal path and the trial path both
                ' decode this same array.
                ReDim byteDataConvertedA01(0 To 19)
                For intRepNum = 7 To 26
                    byteDataConvertedA01(IntCount) = BytRxBufRig1(intRepNum)
                    IntCount += 1
                Next


                If BlTrial = False Then

                    ' Code page 932 (Shift_JIS), as the radio sends it, so non-ASCII message text
                    ' survives. The trial path uses ASCII, which turns bytes above 127 into "?".
                    strDataConvertedA01 = System.Text.Encoding.GetEncoding(932).GetString(byteDataConvertedA01)
                    StrDvRxCallerMessage = strDataConvertedA01
                    StrMsgText = strDataConvertedA01

                    IntCount = 0
                    ReDim byteDataConvertedA02(0 To 7)
                    For intRepNum = 27 To 34
                        byteDataConvertedA02(IntCount) = BytRxBufRig1(intRepNum)
                        IntCount += 1
                    Next
                    ' Caller, eight ASCII bytes with padding kept.
                    strDataConvertedA02 = System.Text.Encoding.ASCII.GetString(byteDataConvertedA02)
                    StrDvRxCaller = strDataConvertedA02
                    StrMsgCaller = strDataConvertedA02

                    IntCount = 0
                    ReDim byteDataConvertedA03(0 To 3)

                    For intRepNum = 35 To 38
                        If BytRxBufRig1(35) = 32 And BytRxBufRig1(36) = 0 And BytRxBufRig1(37) = 0 And BytRxBufRig1(38) = 0 Then
                            strDataConvertedA03 = ""
                            Exit For
                        End If
                        byteDataConvertedA03(IntCount) = BytRxBufRig1(intRepNum)
                        IntCount += 1
                    Next
                    ' IntCount stays 0 when the blank marker was found above.
                    If IntCount > 0 Then
                        strDataConvertedA03 = System.Text.Encoding.ASCII.GetString(byteDataConvertedA03)
                    End If
                    StrDvRxCallerMemo = strDataConvertedA03
                    StrMsgCallerMemo = strDataConvertedA03

                    ' Chat mode puts "caller(time):message" in front of the existing chat text, so
                    ' the newest line is on top. No balloon or status-bar text is produced, and
                    ' BlTaskClick stays True.
                    If CheckBoxDvChatOnOff.Checked = True Then

                        '==============================================================================
                        'Chat Function
                        '==============================================================================
                        My.Forms.DialogDvChat.RichTextBoxReceiveChat.Text =
                            (StrDvRxCaller & "(" & Now & "):" & StrDvRxCallerMessage & vbCrLf & My.Forms.DialogDvChat.RichTextBoxReceiveChat.Text)

                    ElseIf CheckBoxDvChatOnOff.Checked = False Then

                        NotifyIcon1.BalloonTipTitle = "DV MODE MESSAGE RECEIVED" & vbLf & "RX->CS on Click This."
                        '==============================================================================
                        'RX A: MSG- Regular mode  
                        '==============================================================================
                        If StrDvRxCallerMemo = Nothing Then

                            ' Both memo branches build the same balloon text, and since StrMsg is
                            ' empty it starts with a line break. They differ only in the
                            ' status-bar line: the caller alone without a memo, otherwise caller /
                            ' memo / message.
                            If Now = DatePrevDate = False Then
                                DatePrevDate = Now
                            End If
                            NotifyIcon1.BalloonTipText = StrMsg & vbLf & "CALLER: " & StrDvRxCaller & " / " &
                                StrDvRxCallerMemo & vbCr & StrDvRxCallerMessage

                            StrDvTaskMessage = StrDvTaskMessage & "CALLER: " & StrDvRxCaller

                        ElseIf StrDvRxCallerMemo <> Nothing Then

                            If Now = DatePrevDate = False Then
                                DatePrevDate = Now
                            End If

                            NotifyIcon1.BalloonTipText = StrMsg & vbLf & "CALLER: " & StrDvRxCaller & " / " &
                                StrDvRxCallerMemo & vbCr & StrDvRxCallerMessage

                            StrDvTaskMessage = StrDvTaskMessage & "CALLER: " & StrDvRxCaller & " / " & StrDvRxCallerMemo & " / " & StrDvRxCallerMessage

                        End If

                    End If
                ElseIf BlTrial = True Then

                    '==============================================================================
                    'Trial mode One line debug input
                    '==============================================================================

                    strDtConverted = System.Text.Encoding.ASCII.GetString(byteDataConvertedA01)
                    ' The trial path decodes the message as plain ASCII, then the caller and memo
                    ' as in the normal path, and fills only the StrDvRx fields.
                    StrDvRxCallerMessage = strDtConverted


                    IntCount = 0
                    ReDim byteDtConverted(0 To 7)
                    For intR = 27 To 34
                        byteDtConverted(IntCount) = BytRxBufRig1(intR)
                        IntCount += 1
                    Next
                    strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                    StrDvRxCaller = strDtConverted


                    IntCount = 0
                    ReDim byteDtConverted(0 To 3)
                    For intR = 35 To 38
                        If BytRxBufRig1(35) = 32 And BytRxBufRig1(36) = 0 And BytRxBufRig1(37) = 0 And BytRxBufRig1(38) = 0 Then
                            strDtConverted = ""
                            Exit For
                        End If
                        byteDtConverted(IntCount) = BytRxBufRig1(intR)
                        IntCount += 1
                    Next
                    If IntCount > 0 Then
                        strDtConverted = System.Text.Encoding.ASCII.GetString(byteDtConverted)
                    End If
                    StrDvRxCallerMemo = strDtConverted


                    NotifyIcon1.BalloonTipTitle = "DV MODE MESSAGE RECEIVED" & vbLf _
                        & "RX->CS on Click This."

                    ' Without a memo, the trial balloon shows only the caller; with a memo it adds
                    ' the memo and the message.
                    If StrDvRxCallerMemo = "" Then
                        NotifyIcon1.BalloonTipText = StrMsg & vbLf _
                        & "CALLER: " & StrDvRxCaller

                    ElseIf StrDvRxCallerMemo <> "" Then
                        NotifyIcon1.BalloonTipText = StrMsg & vbLf _
                        & "CALLER: " & StrDvRxCaller & " / " & StrDvRxCallerMemo _
                        & vbCr & StrDvRxCallerMessage
                    End If

                End If

                ' Second, shorter pause after decoding, before the list count and the display
                ' step.
                Application.DoEvents()
                Delay(100)


                ' Same last-row computation as in the call-data handler.
                IntDvRxList = My.Forms.DialogDvRxList.DataGridViewDvRxList.Rows.Count
                If IntDvRxList = 0 Then
                Else

                    If IntDvRxList > 0 Then
                        IntDvRxList = IntDvRxList - 1
                    End If
                End If


                ' A message equal to the last one shown is skipped. StrDvRxCallerMessagePrev is
                ' Static and starts as Nothing, which equals "", so the first message passes. In
                ' normal mode StrMsgText and StrDvRxCallerMessage hold the same text.
                If CheckBoxDvChatOnOff.Checked = False And IntOptionBaloonDisp = 0 Then

                    '==============================================================================
                    'Baloon Tip & Dialog非表示処理 RX MSG-SET'は表示
                    '==============================================================================
                    If StrDvRxCallerMessagePrev = "" Or StrMsgText <> StrDvRxCallerMessagePrev Then
                        ' StrDvCalled and StrDvRxRpt1 are whatever the latest call-data packet
                        ' stored, since this routine parses neither. The message text takes the
                        ' argument position that the call-data handler fills with StrLetter1.
                        Call BalloonTipBufTask(StrDvCalled, StrMsgCaller, StrMsgCallerMemo,
                                            StrDvRxRpt1, StrDvRxCallerMessage, Now)

                        ToolStripStatusLabel1.Text = StrDvTaskMessage
                        ToolStripStatusLabel1.Visible = True

                        StrDvRxCallerMessagePrev = StrDvRxCallerMessage
                    End If


                    BlTaskClick = False

                ElseIf CheckBoxDvChatOnOff.Checked = False And IntOptionBaloonDisp > 0 Then
                    '==============================================================================
                    'Regular mode baloon tip V.1 , execute two message set(All)
                    '==============================================================================


                    If StrDvRxCallerMessagePrev = "" Or StrMsgText <> StrDvRxCallerMessagePrev Then

                        Call BalloonTipBufTask(StrDvCalled, StrMsgCaller, StrMsgCallerMemo,
                                               StrDvRxRpt1, StrDvRxCallerMessage, Now)
                        ToolStripStatusLabel1.Text = StrDvTaskMessage
                        ToolStripStatusLabel1.Visible = True

                        ' Unlike the zero-factor branch, this one also raises the tray balloon
                        ' built above, for IntOptionBaloonDisp times 1100 ms.
                        NotifyIcon1.ShowBalloonTip(IntOptionBaloonDisp * 1100)
                        StrDvRxCallerMessagePrev = StrDvRxCallerMessage

                    End If

                    BlTaskClick = False

                End If
        End Select

    End Sub

    ''' <summary>
    ''' Reads a single status byte at index 7, so the buffer needs at least eight bytes.
    ''' </summary>
    Private Sub RcvDataToRadioDvRxCallStatus(ByVal BytRxBufRig1 As Byte())
        Dim IntCount As Integer = 0
        Dim StrDvRxData As String = ""
        Dim BytRxStatus(0) As Byte
        Dim StrCombobox As String
        Dim BytByteRxD0004 As Byte


        BlTaskClick = True
        '==============================================================================

        '==============================================================================


LabelRcvDvRxData:

        Application.DoEvents()
        Delay(250)


        StrCombobox = ComboBoxSelectRig.Text

        Select Case StrCombobox

            Case RIG_ID51, RIG_ID51P1P2

                ' The byte is written as hexadecimal text and parsed back as a decimal number, so
                ' its hex digits become the value. For example, 0x03 gives 3 and 0x50 gives 50,
                ' which is how Case 50 is reached.
                BytRxStatus(0) = CByte(Convert.ToString(BytRxBufRig1(7), 16))

                Select Case BytRxStatus(0)
                    Case 0
                        StrDvRxData = ""
                        ' Status 0 clears the text and resets the signal bar; no other status
                        ' changes ProgressBarSignal.
                        ProgressBarSignal.Value = 0
                        '==============================================================================
                    Case 1
                        StrDvRxData = "PKT LOSS"

                    Case 2
                        StrDvRxData = "DV FM"

                    Case 3
                        StrDvRxData = "DV EMR"

                    Case 4
                        StrDvRxData = "DV BK"

                    ' Statuses 50, 6 and 7, and any value not listed, keep the empty string and so
                    ' blank the status label.
                    Case 50

                    Case 6

                    Case 7

                End Select


                ToolStripStatusLabel1.Text = StrDvRxData 'Tx Rx Data View
                ToolStripStatusLabel1.Visible = True
                BlTaskClick = False

        End Select
    End Sub

End Class
