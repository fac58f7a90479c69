' Event handlers for the DV controls of the main form, plus a flag-carrying tree node type and a
' millisecond delay routine. Choosing a message in ComboBoxDvTxMessage encodes it, wraps it
' between header, a two-byte command and footer, and writes the frame to SerialPort1. Delay is
' called between these steps; it keeps pumping window messages, so other handlers can run
' meanwhile. The radio buttons only rewrite LabelDvUrCallName and TextBoxDvUrCall, and the tick
' handler switches TimerGetSignal on or off from a remembered frequency and the shared BlTaskClick
' flag.
Imports System.IO.Ports
Imports System.Threading
Imports System.Text
Imports System.Runtime.InteropServices




Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses below can attach to these controls.
    ''' </summary>
    Friend WithEvents TextBoxDvUrCall As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDoDvSetting As System.Windows.Forms.Button
    Friend WithEvents ComboBoxDvTxMessage As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxDvTxMessageRandom As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDvUrCallName As System.Windows.Forms.Label

    ''' <summary>
    ''' Holds "1" or "0" in step with BlDvTxMessageRandom; both are set only by the combo box
    ''' handler below.
    ''' </summary>
    Public StroptionDvTextRandomOn As String

    Public Delegate Sub AddLineDelegate()

    ''' <summary>
    ''' Visual Basic bounds are upper indices, so these buffers hold 11, 1025 and 257 elements.
    ''' </summary>
    Dim intTxBuf(10) As Integer
    Dim RxBuf(1024) As Byte

    Dim RxBufRig(256) As Byte

    Dim BytRxBufRig1(256) As Byte
    Dim BytRxBufRig2(256) As Byte
    Dim BytRxBufRig3(256) As Byte

    Dim BlDvTxMessageRandom As Boolean


    ''' <summary>
    ''' Read by ButtonJarlMultiForwardList_Click to pick between making the dialog visible and
    ''' calling Show on it.
    ''' </summary>
    Public BlPastMin As Boolean

    Private Delegate Sub Delegate_RcvDataDebug1(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioFreq(ByVal data As Integer())
    Private Delegate Sub Delegate_RcvDataToRadioMode(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioRf(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioRfSignal(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioSignal(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioSquerch(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioVolume(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioDvMyCall(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioDvRxCallData(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioDvRxCallMessage(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadioDvRxCallStatus(ByVal data As Byte())
    Private Delegate Sub Delegate_RcvDataToRadio(ByVal data As Byte())

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub NumericUpDownBaloonDisp_ValueChanged(ByVal sender As System.Object,
                                                    ByVal e As System.EventArgs) _
    Handles NumericUpDownBaloonDisp.ValueChanged

        ' The spinner jumps between 0 and 10. Stepping down from 10 gives 9, which snaps to 0.
        ' Stepping up from 0 gives 1, which jumps to 10. Each reassignment raises ValueChanged
        ' again, and that second pass lands in Case Else and stores the final value. Values above
        ' 10 are stored unchanged.
        Select Case NumericUpDownBaloonDisp.Value
            Case (9), (8), (7), (6), (5), (4), (3), (2)
                NumericUpDownBaloonDisp.Value = (0D)
                IntOptionBaloonDisp = Convert.ToInt32(NumericUpDownBaloonDisp.Value)
            Case (1D)
                NumericUpDownBaloonDisp.Value = (10D)
                IntOptionBaloonDisp = Convert.ToInt32(NumericUpDownBaloonDisp.Value)
            Case Else
                IntOptionBaloonDisp = Convert.ToInt32(NumericUpDownBaloonDisp.Value)
        End Select

    End Sub

    ''' <summary>
    ''' Four elements, indices 0 to 3, placed at the start of every frame this handler writes;
    ''' footer's single byte goes last.
    ''' </summary>
    Public header(3) As Byte
    Public footer() As Byte = {253}

    Private Sub ComboBoxDvTxMessage_SelectedValueChanged(ByVal sender As System.Object,
                                                        ByVal e As System.EventArgs) Handles ComboBoxDvTxMessage.SelectedValueChanged
        ' With random messages on, the handler only records the flag and sends nothing. With the
        ' box unchecked, a message is sent only when the connect button reads "Disconnect" and an
        ' item is selected.
        If CheckBoxDvTxMessageRandom.Checked = True Then
            BlDvTxMessageRandom = True
            StroptionDvTextRandomOn = "1"
        ElseIf CheckBoxDvTxMessageRandom.Checked = False And
            ButtonConnect.Text = "Disconnect" And ComboBoxDvTxMessage.SelectedItem IsNot Nothing Then
            BlDvTxMessageRandom = False
            StroptionDvTextRandomOn = "0"
            ' Signal polling is stopped before the write, and nothing in this handler restarts it.
            ' During each Delay(50) other UI events, including this one, may run.
            Call PvStopGetSignal()
            Delay(50)

            'TextBox(SJIS) Trim
            Dim readstring As String = ""
            Dim count As Integer = 0
            Dim size As Integer = CInt(System.Text.Encoding.
                                           GetEncoding(932).
                                           GetByteCount(Me.ComboBoxDvTxMessage.SelectedItem))
            Dim result As Integer = Len(ComboBoxDvTxMessage.SelectedItem)
            ' The trailing space always encodes to a byte that the filter below keeps, so
            ' bytTrimmed gets at least one element and is never Nothing when it is added to
            ' sendData.
            readstring += " "
            Dim strcomboboxdvtxmessage As String = CStr(ComboBoxDvTxMessage.SelectedItem & readstring)


            '---------------
            Dim bytTrimmed() As Byte

            Dim bytDataHexBytes() As Byte
            'Unicode-->Sjis
            '---------------
            Dim data As Byte() = If((BlTrial = False), (Encoding.GetEncoding(932).GetBytes(strcomboboxdvtxmessage)), (Encoding.UTF8.GetBytes(strcomboboxdvtxmessage)))
            For i As Integer = 0 To data.Count - 1

                ' Every byte equal to 239 is dropped wherever it sits and the rest are packed
                ' down, e.g. bytes 65 239 66 become 65 66, with count 1 giving index i - count.
                ' 189 and 190 are half-width katakana in code page 932 and are kept.
                If data(0) = 239 And i = 0 Then
                    count += 1

                ElseIf data(i) = 239 Then
                    count += 1
                Else

                    ' Grows the array one slot per kept byte, so bytTrimmed ends exactly as long
                    ' as data minus the dropped bytes.
                    ReDim Preserve bytTrimmed(i - count)
                    bytTrimmed(i - count) = data(i)

                End If
            Next
            'encodeing change Full width--> Half Width
            'Remove Identification_code
            '---------------
            result = data.Count
            Dim strDataHex As String = BitConverter.ToString(data)
            Dim strDataHexParts() As String = strDataHex.Split("-"c)

            ReDim bytDataHexBytes(strDataHexParts.Length)
            For i As Integer = 0 To strDataHexParts.Length - 1
                bytDataHexBytes(i) = CByte("&H" & strDataHexParts(i))
            Next
            '---------------

            Dim sendData As New List(Of Byte)
            ' Command bytes placed between header and the message text.
            Dim bytCommand() As Byte = {31, 2}

            Try
                ' Frame layout is header, command, message, footer. For example "AB" becomes 65 66
                ' 32 after the appended space, giving header's four bytes, then 31 2 65 66 32,
                ' then 253: ten bytes in all.
                sendData.InsertRange(0, header)
                sendData.AddRange(bytCommand)
                sendData.AddRange(bytTrimmed)
                sendData.AddRange(footer)
                Delay(50)
                SerialPort1.Write(sendData.ToArray, 0, sendData.Count)

            Catch errorMsg As Exception
                ' A failed write, for instance on a closed port, is reported in a message box and
                ' not retried.
                MsgBox(errorMsg.Message)
            End Try


        End If

    End Sub


    Private Sub TimerTaskClick_Tick(ByVal sender As System.Object,
                                  ByVal e As System.EventArgs) _
    Handles TimerTaskClick.Tick
        ' Static, so it survives between ticks and starts at 0.
        Static LastFreq As Single

        ' Trace: LastFreq 0, BlTaskClick False and the spinner at 145 turns polling on. The next
        ' tick sees 145 differ from 0, turns polling off, sets BlTaskClick and records 145. Later
        ' ticks with 145 unchanged keep polling off while BlTaskClick stays True. Polling comes
        ' back only once BlTaskClick is False with the frequency unchanged.
        If LastFreq = 0 And BlTaskClick = False Then
            TimerGetSignal.Enabled = True
        ElseIf Convert.ToSingle(NumericUpDownFreq.Value) = LastFreq And BlTaskClick = True Then
            TimerGetSignal.Enabled = False
        ElseIf Convert.ToSingle(NumericUpDownFreq.Value) = LastFreq Then
            BlTaskClick = False
            TimerGetSignal.Enabled = True
        ElseIf Convert.ToSingle(NumericUpDownFreq.Value) <> LastFreq Then
            TimerGetSignal.Enabled = False
            BlTaskClick = True
            LastFreq = Convert.ToSingle(NumericUpDownFreq.Value)
        End If


    End Sub

    Private Sub RadioButtonOffset5M_CheckedChanged(ByVal sender As System.Object,
                                                  ByVal e As System.EventArgs) _
    Handles RadioButtonOffset5M.CheckedChanged

        ' Runs on both check and uncheck, since Checked is not tested. It has an effect only while
        ' RadioButtonModeDr is checked.
        If RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If
    End Sub

    Private Sub RadioButtonOffsetZero_CheckedChanged(ByVal sender As System.Object,
                                                    ByVal e As System.EventArgs) _
    Handles RadioButtonOffsetZero.CheckedChanged
        If RadioButtonModeDr.Checked = True Then
            ButtonDoDvSetting.Text = "Change Settings"
            ButtonDoDvSetting.Enabled = True
            TimerBlink.Enabled = True
        End If
    End Sub

    Private Sub RadioButtonUseRef_CheckedChanged(ByVal sender As System.Object,
                                                ByVal e As System.EventArgs) _
   Handles RadioButtonUseRef.CheckedChanged

        ' These reflector handlers also run when their button is unchecked, so whichever handler
        ' runs last decides the label and text.
        LabelDvUrCallName.Text = "Use Reflector"
        TextBoxDvUrCall.Text = "CQCQCQ"


    End Sub

    Private Sub RadioButtonLinkToRef_CheckedChanged(ByVal sender As System.Object,
                                                   ByVal e As System.EventArgs) _
  Handles RadioButtonLinkToRef.CheckedChanged

        LabelDvUrCallName.Text = "Link to Reflector"
        TextBoxDvUrCall.Text = ""


    End Sub

    Private Sub RadioButtonUnlinkToRef_CheckedChanged(ByVal sender As System.Object,
                                                    ByVal e As System.EventArgs) _
   Handles RadioButtonUnlinkToRef.CheckedChanged

        LabelDvUrCallName.Text = "Unlink Reflector"
        ' Seven spaces followed by one character, eight characters in all; the echo and
        ' information handlers below use the same layout with a different last character.
        TextBoxDvUrCall.Text = "       " & Chr(&H55)


    End Sub

    Private Sub RadioButtonEchoRef_CheckedChanged(ByVal sender As System.Object,
                                                 ByVal e As System.EventArgs) _
 Handles RadioButtonEchoRef.CheckedChanged

        LabelDvUrCallName.Text = "Echo Test"
        TextBoxDvUrCall.Text = "       " & Chr(&H45)

    End Sub
    Private Sub RadioButtonInfoRef_CheckedChanged(ByVal sender As System.Object,
                                                  ByVal e As System.EventArgs) _
 Handles RadioButtonInfoRef.CheckedChanged

        LabelDvUrCallName.Text = "Repeater Information"
        TextBoxDvUrCall.Text = "       " & Chr(&H49)


    End Sub


    Private Sub ButtonDvNodeList_Click(ByVal sender As System.Object,
                                      ByVal e As System.EventArgs) _
    Handles ButtonDvNodeList.Click

        DialogStationsList.ShowDialog()


    End Sub

    Private Sub ButtonJarlMultiForwardList_Click(ByVal sender As System.Object,
                                             ByVal e As System.EventArgs) _
Handles ButtonJarlMultiForwardList.Click

        ' Four cases: a hidden dialog with BlPastMin set is made visible and focused, a hidden one
        ' without it is shown. A visible one with BlPastMin is focused, otherwise Show is called
        ' again.
        If DialogDvJarlMultiForwardList.Visible = False And BlPastMin = True Then
            DialogDvJarlMultiForwardList.Visible = True
            DialogDvJarlMultiForwardList.Focus()
        ElseIf DialogDvJarlMultiForwardList.Visible = False And BlPastMin = False Then
            DialogDvJarlMultiForwardList.Show()
            DialogDvJarlMultiForwardList.Visible = True
        ElseIf DialogDvJarlMultiForwardList.Visible = True And BlPastMin = True Then
            DialogDvJarlMultiForwardList.Focus()
        Else
            DialogDvJarlMultiForwardList.Show()
        End If

    End Sub

    Private Sub CheckBoxRptRefMonitor_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRptRefMonitor.CheckedChanged

        If CheckBoxRptRefMonitor.Checked = True Then
            DialogDvRptRefMonitor.Show()
        ElseIf CheckBoxRptRefMonitor.Checked = False Then
            ' Unchecking stops the dialog's timer but leaves the dialog open.
            DialogDvRptRefMonitor.TimerDvRptRefMonitor.Enabled = False
        End If
    End Sub
    Private Sub StationWatcherSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StationWatcherSToolStripMenuItem.Click

        ' Either way the dialog ends up visible and focused.
        If DialogDvStationWatcher.Visible = False Then
            DialogDvStationWatcher.Visible = True
            DialogDvStationWatcher.Focus()
        Else
            DialogDvStationWatcher.Show()
            DialogDvStationWatcher.Focus()
        End If

    End Sub

End Class
''' <summary>
''' Tree node that carries one extra Boolean, false for every new node and changed only through
''' SubFoldersAdded by the caller.
''' </summary>
Public Class TreeNodeEx
    Inherits TreeNode


    Private isSubFoldersAdded As Boolean

    Public Sub New(ByVal text As String)

        MyBase.New(text)

        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        isSubFoldersAdded = False
    End Sub
    Public Property SubFoldersAdded() As Boolean
        Get
            Return Me.isSubFoldersAdded
        End Get
        Set(ByVal value As Boolean)
            Me.isSubFoldersAdded = value
        End Set
    End Property


End Class
Module Module_Delay
    ''' <summary>
    ''' The tick count is in milliseconds, and Waiting_Time uses the same unit. The native
    ''' function returns a 32-bit DWORD.
    ''' </summary>
    Declare Function GetTickCount Lib "kernel32" () As UInteger
    ''' <summary>
    ''' Busy-waits until at least Waiting_Time milliseconds have passed. DoEvents runs on every
    ''' pass, so the form stays responsive and queued event handlers can run before Delay returns.
    ''' The tick count advances in system timer steps, commonly 10 to 16 ms, so Delay(50) may last
    ''' somewhat longer than 50 ms.
    ''' </summary>
    Public Sub Delay(ByVal Waiting_Time As Long)
        Dim Start_Time As Long
        Dim Current_Time As Long

        ' The unsigned tick count widens to Long, so the subtraction below cannot overflow.
        Start_Time = GetTickCount()
        Current_Time = Start_Time

        Do While Current_Time - Start_Time < Waiting_Time
            Current_Time = GetTickCount()
            My.Application.DoEvents()
        Loop

    End Sub
End Module
