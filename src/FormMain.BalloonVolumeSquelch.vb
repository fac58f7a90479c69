' Handles received digital-voice caller records and the volume and squelch controls of the form,
' and picks its behaviour from the rig name chosen in ComboBoxSelectRig. BalloonTipBufTask places
' each caller record in a four-slot ring and appends it as a row to the receive-list grid in
' DialogDvRxList. RcvDataToRadioDvMyCall decodes a 25-byte slice of RxBufRig as UTF-8. For one rig
' the slice is at a fixed offset, and for the other it starts from IntSearch253_1. SetVolume and
' SetSquelch turn a NumericUpDown value of 0–255 into a two-byte BCD-style command and write it to
' SerialPort1 between the header and footer sequences once Bl1stBoot is set. They then refresh the
' matching label and the spinner's step size.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO.Ports
Imports System.Net.Sockets

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------
    '   Constants
    '----------------------------------------------------------------------------
    Public Const RIG_ID51P1P2 As String = "ID-51 Plus1,2"
    ''' <summary>
    ''' Both rig names are matched exactly against ComboBoxSelectRig.Text, and any other text makes
    ''' BalloonTipBufTask and RcvDataToRadioDvMyCall do nothing.
    ''' </summary>
    Public Const RIG_ID51 As String = "ID-51"

    'Setup region code
    Public Const OPTION_DVMYTEXT As Integer = 12
    Public Const OPTION_DVMYTEXTRANDOM As Integer = 13
    Public Const OPTION_DVURCALLNAME As Integer = 15
    Public Const OPTION_DVACCESSCALLFREQ As Integer = 18
    Public Const OPTION_DVGATEWAYCALL As Integer = 19
    Public Const OPTION_DVREPEATERFILEPATH As Integer = 22
    Public Const OPTION_FREQ_STEP As Integer = 23

    '----------------------------------------------------------------------------
    '   Variables
    '----------------------------------------------------------------------------
    Private IntVolume As Integer
    ''' <summary>
    ''' IntVolume and IntSquelch hold the spinner values read after the serial write step, so an
    ''' exception thrown by the write leaves them at their previous values.
    ''' </summary>
    Private IntSquelch As Integer
    ''' <summary>
    ''' While Bl1stBoot is False, SetVolume and SetSquelch build the command frame but send nothing;
    ''' the labels and step sizes are still updated.
    ''' </summary>
    Private Bl1stBoot As Boolean

    '----------------------------------------------------------------------------
    '   Balloon info buffer
    '----------------------------------------------------------------------------
    Private Sub BalloonTipBufTask(ByVal BufDvCalled As String, ByVal BufDvCaller As String, ByVal BufDvCallerMemo As String, _
                                  ByVal BufDvRxRpt1 As String, ByVal BufDvCallerMessage As String, _
                                  ByVal BufDvCallerDate As Date)

        ' Only ArrDvCallerDate and StackBuf are Static. The other five arrays are created empty on
        ' every call, so any slot this call has not written reads as Nothing.
        Dim ArrDvCalled(3) As String
        Dim ArrDvCaller(3) As String
        Dim ArrDvCallerMemo(3) As String
        Dim ArrDvRxRpt1(3) As String
        Dim ArrDvCallerMessage(3) As String
        Static ArrDvCallerDate(3) As Date
        ' StackBuf is the slot for the next record and cycles 0, 1, 2, 3, 0 across calls.
        Static StackBuf As Integer

        ' The rig text picks the behaviour: one rig has a duplicate test, and the other has a
        ' pause before each row is added.
        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                Select Case StackBuf
                    Case 0
                        ' Slot 0 tests slot 3, which closes the ring. The record is skipped if
                        ' slot 3 holds a non-empty caller, or if its caller and date equal the new
                        ' ones; VB string comparison treats Nothing as equal to an empty string.
                        If ArrDvCaller(3) <> "" Or (ArrDvCaller(3) = BufDvCaller And ArrDvCallerDate(3) = BufDvCallerDate) Then
                            Exit Sub
                        Else
                            ' Each accepted record fills the slot at StackBuf in all six arrays
                            ' and is then copied into a grid row, with the columns in the same
                            ' order as the parameters.
                            ArrDvCalled(StackBuf) = BufDvCalled
                            ArrDvCaller(StackBuf) = BufDvCaller
                            ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                            ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                            ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                            ArrDvCallerDate(StackBuf) = BufDvCallerDate
                            'Call Add list to DialogDvRxList Datagridview
                            DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                            ' StackBuf advances only after the row is added, so a skipped record
                            ' leaves it on the same slot for the next call.
                            StackBuf = 1
                        End If

                    Case 1
                        ' Compares against slot StackBuf - 1. The caller value comes from this
                        ' call's new array, while the date comes from the Static array filled by
                        ' earlier calls.
                        If ArrDvCaller(StackBuf - 1) = BufDvCaller And ArrDvCallerDate(StackBuf - 1) = BufDvCallerDate Then
                            Exit Sub
                        Else
                            ArrDvCalled(StackBuf) = BufDvCalled
                            ArrDvCaller(StackBuf) = BufDvCaller
                            ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                            ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                            ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                            ArrDvCallerDate(StackBuf) = BufDvCallerDate
                            'Call Add list to DialogDvRxList Datagridview
                            DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                            StackBuf = 2
                        End If

                    Case 2
                        If ArrDvCaller(StackBuf - 1) = BufDvCaller And ArrDvCallerDate(StackBuf - 1) = BufDvCallerDate Then
                            Exit Sub
                        Else
                            ArrDvCalled(StackBuf) = BufDvCalled
                            ArrDvCaller(StackBuf) = BufDvCaller
                            ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                            ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                            ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                            ArrDvCallerDate(StackBuf) = BufDvCallerDate
                            'Call Add list to DialogDvRxList Datagridview
                            DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                            StackBuf = 3
                        End If

                    Case 3
                        If ArrDvCaller(StackBuf - 1) = BufDvCaller And ArrDvCallerDate(StackBuf - 1) = BufDvCallerDate Then
                            Exit Sub
                        Else
                            ArrDvCalled(StackBuf) = BufDvCalled
                            ArrDvCaller(StackBuf) = BufDvCaller
                            ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                            ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                            ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                            ArrDvCallerDate(StackBuf) = BufDvCallerDate
                            'Call Add list to DialogDvRxList Datagridview
                            DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                            ' After slot 3 the index wraps to 0, so each date slot is overwritten
                            ' every four accepted records.
                            StackBuf = 0
                        End If
                End Select

            ' For this rig every record is accepted without a duplicate test, and each slot pauses
            ' before its row is added.
            Case RIG_ID51
                Select Case StackBuf
                    Case 0
                        ArrDvCalled(StackBuf) = BufDvCalled
                        ArrDvCaller(StackBuf) = BufDvCaller
                        ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                        ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                        ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                        ArrDvCallerDate(StackBuf) = BufDvCallerDate
                        ' DoEvents processes pending window messages before the delay and the grid
                        ' update, and those handlers run while StackBuf still points at the
                        ' current slot.
                        Application.DoEvents()
                        Delay(6)
                        'Call Add list to DialogDvRxList Datagridview
                        DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                        StackBuf = 1
                    Case 1
                        ArrDvCalled(StackBuf) = BufDvCalled
                        ArrDvCaller(StackBuf) = BufDvCaller
                        ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                        ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                        ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                        ArrDvCallerDate(StackBuf) = BufDvCallerDate
                        Application.DoEvents()
                        Delay(6)
                        'Call Add list to DialogDvRxList Datagridview
                        DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                        StackBuf = 2
                    Case 2
                        ArrDvCalled(StackBuf) = BufDvCalled
                        ArrDvCaller(StackBuf) = BufDvCaller
                        ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                        ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                        ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                        ArrDvCallerDate(StackBuf) = BufDvCallerDate
                        Application.DoEvents()
                        Delay(6)
                        'Call Add list to DialogDvRxList Datagridview
                        DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                        StackBuf = 3
                    Case 3
                        ArrDvCalled(StackBuf) = BufDvCalled
                        ArrDvCaller(StackBuf) = BufDvCaller
                        ArrDvCallerMemo(StackBuf) = BufDvCallerMemo
                        ArrDvRxRpt1(StackBuf) = BufDvRxRpt1
                        ArrDvCallerMessage(StackBuf) = BufDvCallerMessage
                        ArrDvCallerDate(StackBuf) = BufDvCallerDate
                        Application.DoEvents()
                        Delay(6)
                        'Call Add list to DialogDvRxList Datagridview
                        DialogDvRxList.DataGridViewDvRxList.Rows.Add(ArrDvCalled(StackBuf), ArrDvCaller(StackBuf), ArrDvCallerMemo(StackBuf), ArrDvRxRpt1(StackBuf), ArrDvCallerMessage(StackBuf), ArrDvCallerDate(StackBuf))
                        ' Wraps to slot 0 after the fourth record, as in the other rig branch.
                        StackBuf = 0
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Copies 25 bytes of RxBufRig into a new array and decodes them as UTF-8. RxBufRig must reach
    ''' the last index of the chosen range, or the indexing throws.
    ''' </summary>
    Private Sub RcvDataToRadioDvMyCall()
        Dim tempByteAry() As Byte
        Dim tempByteArraySize As Integer = 0
        Dim tmpByte() As Byte
        Dim GetStringArray2 As String
        Dim i As Integer
        Dim GetStringArray As String
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer

        Select Case ComboBoxSelectRig.Text
            Case RIG_ID51P1P2
                ' The range 6 to 30 is inclusive, which gives 25 bytes.
                For i = 6 To 30
                    ' ReDim Preserve grows the array by one element for each byte, and
                    ' tempByteArraySize ends equal to the byte count.
                    ReDim Preserve tempByteAry(tempByteArraySize)
                    tempByteAry(tempByteArraySize) = RxBufRig(i)
                    tempByteArraySize = tempByteArraySize + 1
                Next
                ' ReDim with an upper bound of Length makes tmpByte one element longer than
                ' tempByteAry (26 slots for 25 bytes), so its last element stays 0.
                ReDim tmpByte(tempByteAry.Length)
                For j = 0 To tempByteAry.Length - 1
                    tmpByte(j) = tempByteAry(j)
                Next j
                ' Decoding uses tempByteAry, not tmpByte, so the extra zero byte is not part of
                ' the string; invalid UTF-8 sequences decode to replacement characters.
                GetStringArray = System.Text.Encoding.UTF8.GetString(tempByteAry)
            Case RIG_ID51
                ' The slice starts 6 bytes after IntSearch253_1, and the end offset 6 + (26 - 2) =
                ' 30 gives 25 bytes again. For IntSearch253_1 = 10 it copies indexes 16 through
                ' 40.
                Dim cursor As Integer = (IntSearch253_1 + 6)
                For m = cursor To (IntSearch253_1 + 6 + (26 - 2))
                    ReDim Preserve tempByteAry(tempByteArraySize)
                    tempByteAry(tempByteArraySize) = RxBufRig(m)
                    tempByteArraySize = tempByteArraySize + 1
                Next m
                ReDim tmpByte(tempByteAry.Length)
                For k = 0 To tempByteAry.Length - 1
                    tmpByte(k) = tempByteAry(k)
                Next k
                GetStringArray2 = System.Text.Encoding.UTF8.GetString(tempByteAry)
        End Select

    End Sub

    ''' <summary>
    ''' Builds two uppercase hex digits by indexing a digit table with the high and low nibbles. For
    ''' 167 the shift gives 10 ("A") and the mask gives 7, so the result is "A7".
    ''' </summary>
    Private Function ByteToHex(bin As Byte) As String
        Dim chars As String = "0123456789ABCDEF"
        Return chars.Substring((bin >> 4), 1) & chars.Substring((bin And 15), 1)
    End Function

    ''' <summary>
    ''' Sends the volume command built from NumericUpDownVolume, then maps the value onto one of
    ''' forty display levels.
    ''' </summary>
    Private Sub SetVolume()
        Dim tmpByte() As Byte
        Dim myList As New List(Of Byte)
        Dim tempByte As Integer() = New Integer(11) {}
        Dim hexByte(11) As Byte

        ' Splits the value into a hundreds digit and a two-digit remainder: 173 becomes 1 and 73,
        ' while 45 becomes 0 and 45.
        If NumericUpDownVolume.Value < 100 Then
            tempByte(7) = 0
            tempByte(8) = CType(NumericUpDownVolume.Value, Integer)
        Else
            ' Mid works on the text of the value, so this split expects a three-digit number with
            ' no decimal part.
            tempByte(7) = CType(Mid(NumericUpDownVolume.Value, 1, 1), Integer)
            tempByte(8) = CType(Mid(NumericUpDownVolume.Value, 2, 2), Integer)
        End If

        ' Each part is written as decimal text and then parsed as hex, which packs it as BCD. 73
        ' becomes &H73 and 1 becomes &H01, so 173 is sent as 01 73, and 45 as 00 45.
        hexByte(7) = Convert.ToInt32(CType(tempByte(7), String), 16)
        hexByte(8) = Convert.ToInt32(CType(tempByte(8), String), 16)

        ' The second byte, 1 here and 3 in SetSquelch, is the only difference between the two
        ' command bodies.
        tmpByte = New Byte() {&H14, 1, hexByte(7), hexByte(8)}

        Try
            ' The frame is header, then body, then footer, in that order; header and footer are
            ' byte sequences held by the form.
            myList.InsertRange(0, header)
            myList.AddRange(tmpByte)
            myList.AddRange(footer)

            ' The True branch is empty, so the frame is written only when Bl1stBoot is True.
            If Bl1stBoot = False Then
            Else
                SerialPort1.Write(myList.ToArray(), 0, myList.Count)
            End If
            'Setting Label Volume
            IntVolume = CType(NumericUpDownVolume.Value, Integer)
            ' Bands of 6 or 7 values split 0–255 into VOL.0 to VOL.39, and each band also sets the
            ' spinner Increment. At 0 the Increment is 7, so one up press reaches 7, which shows
            ' VOL.1 (band 6–12).
            If IntVolume >= 0 And IntVolume <= 5 Then
                LabelVolume.Text = "VOL.0"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 6 And IntVolume <= 12 Then
                LabelVolume.Text = "VOL.1"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 13 And IntVolume <= 18 Then
                LabelVolume.Text = "VOL.2"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 19 And IntVolume <= 25 Then
                LabelVolume.Text = "VOL.3"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 26 And IntVolume <= 31 Then
                LabelVolume.Text = "VOL.4"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 32 And IntVolume <= 37 Then
                LabelVolume.Text = "VOL.5"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 38 And IntVolume <= 44 Then
                LabelVolume.Text = "VOL.6"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 45 And IntVolume <= 50 Then
                LabelVolume.Text = "VOL.7"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 51 And IntVolume <= 57 Then
                LabelVolume.Text = "VOL.8"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 58 And IntVolume <= 63 Then
                LabelVolume.Text = "VOL.9"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 64 And IntVolume <= 69 Then
                LabelVolume.Text = "VOL.10"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 70 And IntVolume <= 76 Then
                LabelVolume.Text = "VOL.11"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 77 And IntVolume <= 82 Then
                LabelVolume.Text = "VOL.12"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 83 And IntVolume <= 89 Then
                LabelVolume.Text = "VOL.13"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 90 And IntVolume <= 95 Then
                LabelVolume.Text = "VOL.14"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 96 And IntVolume <= 101 Then
                LabelVolume.Text = "VOL.15"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 102 And IntVolume <= 108 Then
                LabelVolume.Text = "VOL.16"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 109 And IntVolume <= 114 Then
                LabelVolume.Text = "VOL.17"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 115 And IntVolume <= 121 Then
                LabelVolume.Text = "VOL.18"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 122 And IntVolume <= 127 Then
                LabelVolume.Text = "VOL.19"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 128 And IntVolume <= 133 Then
                LabelVolume.Text = "VOL.20"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 134 And IntVolume <= 140 Then
                LabelVolume.Text = "VOL.21"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 141 And IntVolume <= 146 Then
                LabelVolume.Text = "VOL.22"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 147 And IntVolume <= 153 Then
                LabelVolume.Text = "VOL.23"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 154 And IntVolume <= 159 Then
                LabelVolume.Text = "VOL.24"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 160 And IntVolume <= 165 Then
                LabelVolume.Text = "VOL.25"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 166 And IntVolume <= 172 Then
                LabelVolume.Text = "VOL.26"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 173 And IntVolume <= 178 Then
                LabelVolume.Text = "VOL.27"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 179 And IntVolume <= 185 Then
                LabelVolume.Text = "VOL.28"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 186 And IntVolume <= 191 Then
                LabelVolume.Text = "VOL.29"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 192 And IntVolume <= 197 Then
                LabelVolume.Text = "VOL.30"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 198 And IntVolume <= 204 Then
                LabelVolume.Text = "VOL.31"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 205 And IntVolume <= 210 Then
                LabelVolume.Text = "VOL.32"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 211 And IntVolume <= 217 Then
                LabelVolume.Text = "VOL.33"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 218 And IntVolume <= 223 Then
                LabelVolume.Text = "VOL.34"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 224 And IntVolume <= 229 Then
                LabelVolume.Text = "VOL.35"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 230 And IntVolume <= 236 Then
                LabelVolume.Text = "VOL.36"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 237 And IntVolume <= 242 Then
                LabelVolume.Text = "VOL.37"
                NumericUpDownVolume.Increment = 6
            ElseIf IntVolume >= 243 And IntVolume <= 249 Then
                LabelVolume.Text = "VOL.38"
                NumericUpDownVolume.Increment = 7
            ElseIf IntVolume >= 250 And IntVolume <= 255 Then
                ' The top band VOL.39 sets no Increment, so the step stays at whatever an earlier
                ' band set. Values outside 0–255 leave the label unchanged.
                LabelVolume.Text = "VOL.39"
            End If
        Catch ex As Exception
            ' Any exception from building the frame, the serial write or the label update is shown
            ' in a message box and skips the remaining steps. The BCD conversion above runs
            ' outside the Try.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as SetVolume, with command byte 3 and eleven squelch labels in place
    ''' of forty volume levels.
    ''' </summary>
    Private Sub SetSquelch()
        Dim tmpByte() As Byte
        Dim myList As New List(Of Byte)
        Dim tempByte As Integer() = New Integer(11) {}
        Dim hexByte(11) As Byte

        ' Uses the same digit split and hex parse as SetVolume, so 170 is sent as 01 70.
        If NumericUpDownSquelch.Value < 100 Then
            tempByte(7) = 0
            tempByte(8) = CType(NumericUpDownSquelch.Value, Integer)
        Else
            tempByte(7) = CType(Mid(NumericUpDownSquelch.Value, 1, 1), Integer)
            tempByte(8) = CType(Mid(NumericUpDownSquelch.Value, 2, 2), Integer)
        End If

        hexByte(7) = Convert.ToInt32(CType(tempByte(7), String), 16)
        hexByte(8) = Convert.ToInt32(CType(tempByte(8), String), 16)

        tmpByte = New Byte() {&H14, 3, hexByte(7), hexByte(8)}

        Try
            myList.InsertRange(0, header)
            myList.AddRange(tmpByte)
            myList.AddRange(footer)

            If Bl1stBoot = False Then
            Else
                SerialPort1.Write(myList.ToArray(), 0, myList.Count)
            End If

            'Setting SquelchLabel
            IntSquelch = CType(NumericUpDownSquelch.Value, Integer)
            ' Bands of 23 or 24 values map 0–255 onto OPEN, AUTO and LEVEL1 to LEVEL9. For
            ' example, 100 falls in 93–115 and shows LEVEL3 with Increment 23.
            If IntSquelch >= 0 And IntSquelch <= 22 Then 'NumericUpdown 0~22 Inc 23
                LabelSquerch.Text = "OPEN"
                NumericUpDownSquelch.Increment = 23
            ElseIf IntSquelch >= 23 And IntSquelch <= 46 Then 'NumericUpdown 23~46 Inc 22
                LabelSquerch.Text = "AUTO"
                NumericUpDownSquelch.Increment = 22
            ElseIf IntSquelch >= 47 And IntSquelch <= 69 Then  'NumericUpdown 47~69 Inc 22
                LabelSquerch.Text = "LEVEL1"
                NumericUpDownSquelch.Increment = 22
            ElseIf IntSquelch >= 70 And IntSquelch <= 92 Then  'NumericUpdown 70~92 Inc 23
                LabelSquerch.Text = "LEVEL2"
                NumericUpDownSquelch.Increment = 23
            ElseIf IntSquelch >= 93 And IntSquelch <= 115 Then 'NumericUpdown 93~115 Inc 23
                LabelSquerch.Text = "LEVEL3"
                NumericUpDownSquelch.Increment = 23
            ElseIf IntSquelch >= 116 And IntSquelch <= 139 Then  'NumericUpdown 116~139 Inc 22
                LabelSquerch.Text = "LEVEL4"
                NumericUpDownSquelch.Increment = 22
            ElseIf IntSquelch >= 140 And IntSquelch <= 162 Then  'NumericUpdown 140~162 Inc 22
                LabelSquerch.Text = "LEVEL5"
                NumericUpDownSquelch.Increment = 22
            ElseIf IntSquelch >= 163 And IntSquelch <= 185 Then  'NumericUpdown 163~185 Inc 22
                LabelSquerch.Text = "LEVEL6"
                NumericUpDownSquelch.Increment = 22
            ElseIf IntSquelch >= 186 And IntSquelch <= 208 Then  'NumericUpdown 186~208 Inc 23
                LabelSquerch.Text = "LEVEL7"
                NumericUpDownSquelch.Increment = 23
            ElseIf IntSquelch >= 209 And IntSquelch <= 232 Then  'NumericUpdown 209~232 Inc 22
                LabelSquerch.Text = "LEVEL8"
                NumericUpDownSquelch.Increment = 22
            ElseIf IntSquelch >= 233 And IntSquelch <= 255 Then
                ' LEVEL9 keeps the previous Increment, and values outside 0–255 leave the label as
                ' it was.
                LabelSquerch.Text = "LEVEL9"
            End If
        Catch ex As Exception
            ' Errors are reported the same way as in SetVolume, so IntSquelch and the label keep
            ' their old values when the write throws.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
