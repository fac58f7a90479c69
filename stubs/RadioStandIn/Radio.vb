' A stand-in for the radio (a D-STAR handheld on CI-V), not a model of one.
' It keeps a small state, answers the program's CI-V frames from it, and can send the
' unsolicited DV receive frames (call data, message, status) that the program decodes.
'
' Frames: FE FE <to> <from> <cmd> [sub] [data...] FD. The program sends FE FE civ E0 ... FD;
' the answer is FE FE E0 civ ... FD, alone (rig "ID-51 Plus1,2") or, with Echo on (rig
' "ID-51"), behind an exact copy of the frame that was taken, in one write.

Public Class Radio
    Private Const OK As Byte = &HFB
    Private Const NG As Byte = &HFA

    Private ReadOnly _state As New Object()
    Private ReadOnly _writeLock As New Object()
    Private _in As Stream
    Private _out As Stream
    Private _reader As Thread
    Private _running As Boolean
    Private _sMeter As Integer
    Private _lastWrite As DateTime

    ''' <summary>CI-V address of the radio. Frames to any other address get no answer.</summary>
    Public Property CivAddress As Byte = &H86
    ''' <summary>True for rig "ID-51": each answer is the echo of the frame, then the reply.</summary>
    Public Property Echo As Boolean
    ''' <summary>Where taken frames, answers and notes are printed (hex). Nothing: silent.</summary>
    Public Property Log As TextWriter = Console.Out

    Public Property FrequencyHz As Long = 439500000
    ''' <summary>Mode and filter bytes: 05 01 FM, 05 02 FM-N, 17 01 DV.</summary>
    Public Property Mode As Byte() = {&H5, &H1}
    ''' <summary>0-255.</summary>
    Public Property Volume As Integer = 50
    ''' <summary>0-255.</summary>
    Public Property Squelch As Integer = 50
    ''' <summary>The two raw bytes of 14 0A, stored as given.</summary>
    Public Property RfPower As Byte() = {&H2, &H37}
    ''' <summary>10 simplex, 11 DUP-, 12 DUP+.</summary>
    Public Property Duplex As Byte = &H10
    ''' <summary>Duplex offset in Hz (the 0D frame holds it in 100 Hz units, BCD).</summary>
    Public Property OffsetHz As Long = 0
    Public Property Ptt As Boolean
    Public Property PowerOn As Boolean = True
    ''' <summary>12 bytes: call sign (8) and memo (4).</summary>
    Public Property MyCall As Byte() = Pad("", 12)
    ''' <summary>24 bytes: UR, RPT1 and RPT2, 8 each.</summary>
    Public Property UrRpt As Byte() = Pad("CQCQCQ", 24)
    ''' <summary>The TX message bytes as last set (up to 20).</summary>
    Public Property TxMessage As Byte() = New Byte() {}
    ''' <summary>RX-call output switches (20 00 / 20 01 / 20 02): call data, message, status.</summary>
    Public Property RxCallDataOn As Boolean
    Public Property RxMessageOn As Boolean
    Public Property RxStatusOn As Boolean
    ''' <summary>How many of the next frames to refuse with FA (NG), as a busy radio would.</summary>
    Public Property RefuseNext As Integer

    Public ReadOnly Property MyCallText As String
        Get
            Return Text(MyCall, 0, 12)
        End Get
    End Property
    Public ReadOnly Property UrCall As String
        Get
            Return Text(UrRpt, 0, 8)
        End Get
    End Property
    Public ReadOnly Property Rpt1Call As String
        Get
            Return Text(UrRpt, 8, 8)
        End Get
    End Property
    Public ReadOnly Property Rpt2Call As String
        Get
            Return Text(UrRpt, 16, 8)
        End Get
    End Property
    Public ReadOnly Property TxMessageText As String
        Get
            Return Text(TxMessage, 0, TxMessage.Length)
        End Get
    End Property

    ''' <summary>The S-meter level (0-255) that a 15 02 read reports.</summary>
    Public ReadOnly Property SMeter As Integer
        Get
            Return _sMeter
        End Get
    End Property

    Public Sub SetSMeter(level As Integer)
        If level < 0 OrElse level > 255 Then Throw New ArgumentOutOfRangeException("level", "0-255")
        _sMeter = level
    End Sub

    ''' <summary>True while the reader runs (from Start until Stop or the end of the link).</summary>
    Public ReadOnly Property Running As Boolean
        Get
            Return _running
        End Get
    End Property

    ''' <summary>Opens the stand-in's end of the link (e.g. a pty made by socat) and starts.</summary>
    Public Sub Start(path As String)
        Dim rd As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Dim wr As New FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Start(rd, wr)
    End Sub

    ''' <summary>Starts answering frames read from input, on a background thread, writing to output.</summary>
    Public Sub Start(input As Stream, output As Stream)
        _in = input
        _out = output
        _running = True
        _reader = New Thread(AddressOf ReadLoop) With {.IsBackground = True, .Name = "radio stand-in"}
        _reader.Start()
    End Sub

    ''' <summary>Stops the reader and closes the stream(s).</summary>
    Public Sub [Stop]()
        _running = False
        For Each s As Stream In {_in, _out}
            Try
                If s IsNot Nothing Then s.Close()
            Catch
            End Try
        Next
        ' Under Mono a read blocked on a pty or pipe is not woken by Close: the reader, a
        ' background thread, may stay in it and swallow the next bytes that arrive there
        ' (it answers none of them). Use a fresh link for a new Radio.
        If _reader IsNot Nothing Then _reader.Join(200)
    End Sub

    Private Sub ReadLoop()
        Dim buf(511) As Byte
        Dim pending As New List(Of Byte)
        Try
            Do While _running
                Dim n As Integer = _in.Read(buf, 0, buf.Length)
                If n <= 0 OrElse Not _running Then Exit Do
                For i As Integer = 0 To n - 1
                    pending.Add(buf(i))
                Next
                Do
                    Dim frame As Byte() = NextFrame(pending)
                    If frame Is Nothing Then Exit Do
                    Note("<- " & Hex(frame))
                    Dim answer As Byte() = Me.Answer(frame)
                    ' An S-meter reading goes out at once: the program polls it without pause,
                    ' and readings that meet in one read count as one there.
                    If answer IsNot Nothing Then Send(answer, paced:=frame(4) <> &H15)
                Loop
            Loop
        Catch ex As Exception
            If _running Then Note("link error: " & ex.Message)
        End Try
        If _running Then Note("link closed")
        _running = False
    End Sub

    ' Takes the next whole frame out of the buffer. A frame starts at FE FE followed by a
    ' byte other than FE (so any run of FE or other junk before it is skipped) and ends at
    ' the first FD. An FE inside a frame means it was broken: the search starts again there.
    Private Function NextFrame(buf As List(Of Byte)) As Byte()
        Do
            Dim start As Integer = -1
            For i As Integer = 0 To buf.Count - 3
                If buf(i) = &HFE AndAlso buf(i + 1) = &HFE AndAlso buf(i + 2) <> &HFE Then
                    start = i
                    Exit For
                End If
            Next
            If start < 0 Then
                ' Keep up to two trailing FE bytes: a frame may start with them.
                Dim keep As Integer = 0
                Do While keep < 2 AndAlso keep < buf.Count AndAlso buf(buf.Count - 1 - keep) = &HFE
                    keep += 1
                Loop
                Skip(buf, buf.Count - keep)
                Return Nothing
            End If
            Skip(buf, start)
            Dim broken As Boolean = False
            For j As Integer = 2 To buf.Count - 1
                If buf(j) = &HFD Then
                    Dim frame As Byte() = buf.GetRange(0, j + 1).ToArray()
                    buf.RemoveRange(0, j + 1)
                    Return frame
                End If
                If buf(j) = &HFE Then
                    Skip(buf, j)
                    broken = True
                    Exit For
                End If
            Next
            If Not broken Then Return Nothing ' incomplete: wait for more bytes
        Loop
    End Function

    Private Sub Skip(buf As List(Of Byte), count As Integer)
        If count <= 0 Then Return
        buf.RemoveRange(0, count)
        Note(String.Format("   (skipped {0} byte(s) outside a frame)", count))
    End Sub

    ''' <summary>
    ''' Takes one frame (FE FE to from cmd ... FD), updates the state and returns the bytes to
    ''' write back (echo + reply with Echo on), or Nothing when there is no answer.
    ''' </summary>
    Private Function Answer(frame As Byte()) As Byte()
        Dim reply As Byte()
        SyncLock _state
            If frame.Length < 5 OrElse frame(2) <> CivAddress Then
                Note("   (not for this radio: no answer)")
                Return Nothing
            End If
            Dim body(frame.Length - 6) As Byte ' cmd, sub and data, without header and FD
            Array.Copy(frame, 4, body, 0, body.Length)
            If Not PowerOn Then
                If body.Length = 2 AndAlso body(0) = &H18 AndAlso body(1) = &H1 Then
                    PowerOn = True
                    reply = {OK}
                Else
                    Note("   (radio is off: no answer)")
                    Return Nothing
                End If
            ElseIf RefuseNext > 0 Then
                RefuseNext -= 1
                reply = {NG}
            Else
                reply = Handle(body)
            End If
        End SyncLock
        Dim out As New List(Of Byte)
        If Echo Then out.AddRange(frame)
        out.AddRange({&HFE, &HFE, &HE0, CivAddress})
        out.AddRange(reply)
        out.Add(&HFD)
        Return out.ToArray()
    End Function

    ' Returns what goes between the reply header and FD: FB, FA, or the command and its value.
    Private Function Handle(b As Byte()) As Byte()
        If b.Length = 0 Then Return {NG}
        Dim cmd As Byte = b(0)
        Dim n As Integer = b.Length - 1 ' bytes after the command
        Select Case cmd
            Case &H3 ' read frequency
                If n = 0 Then Return Join({cmd}, ToBcd(FrequencyHz, 5))
            Case &H5 ' set frequency, 5 BCD bytes, least significant first
                If n = 5 AndAlso IsBcd(b, 1, 5) Then
                    FrequencyHz = FromBcd(b, 1, 5)
                    Return {OK}
                End If
            Case &H4 ' read mode
                If n = 0 Then Return Join({cmd}, Mode)
            Case &H6 ' set mode + filter
                If n = 2 Then
                    Mode = {b(1), b(2)}
                    Return {OK}
                End If
            Case &HF ' duplex
                If n = 0 Then Return {cmd, Duplex}
                If n = 1 AndAlso b(1) >= &H10 AndAlso b(1) <= &H12 Then
                    Duplex = b(1)
                    Return {OK}
                End If
            Case &HD ' offset, 3 BCD bytes in 100 Hz units, least significant first
                If n = 0 Then Return Join({cmd}, ToBcd(OffsetHz \ 100, 3))
                If n = 3 AndAlso IsBcd(b, 1, 3) Then
                    OffsetHz = FromBcd(b, 1, 3) * 100
                    Return {OK}
                End If
            Case &H14
                If n >= 1 AndAlso (b(1) = &H1 OrElse b(1) = &H3) Then ' volume / squelch
                    If n = 1 Then Return Join({cmd, b(1)}, Level(If(b(1) = &H1, Volume, Squelch)))
                    If n = 3 AndAlso IsBcd(b, 2, 2) AndAlso FromBcd({b(3), b(2)}, 0, 2) <= 255 Then
                        Dim v As Integer = CInt(FromBcd({b(3), b(2)}, 0, 2))
                        If b(1) = &H1 Then Volume = v Else Squelch = v
                        Return {OK}
                    End If
                ElseIf n >= 1 AndAlso b(1) = &HA Then ' RF power, raw
                    If n = 1 Then Return Join({cmd, b(1)}, RfPower)
                    If n = 3 Then
                        RfPower = {b(2), b(3)}
                        Return {OK}
                    End If
                End If
            Case &H15 ' S-meter
                If n = 1 AndAlso b(1) = &H2 Then Return Join({cmd, b(1)}, Level(_sMeter))
            Case &H18 ' power
                If n = 1 AndAlso b(1) <= 1 Then
                    PowerOn = (b(1) = 1)
                    Return {OK}
                End If
            Case &H1C ' PTT
                If n >= 1 AndAlso b(1) = 0 Then
                    If n = 1 Then Return {cmd, 0, CByte(If(Ptt, 1, 0))}
                    If n = 2 AndAlso b(2) <= 1 Then
                        Ptt = (b(2) = 1)
                        Return {OK}
                    End If
                End If
            Case &H1F ' DV MyCall / UR-RPT1-RPT2 / TX message
                If n >= 1 AndAlso b(1) <= 2 Then
                    Dim data(n - 2) As Byte
                    Array.Copy(b, 2, data, 0, data.Length)
                    Select Case b(1)
                        Case 0
                            If n = 1 Then Return Join({cmd, b(1)}, MyCall)
                            If data.Length <= 12 Then
                                MyCall = Pad(data, 12)
                                Return {OK}
                            End If
                        Case 1
                            If n = 1 Then Return Join({cmd, b(1)}, UrRpt)
                            If data.Length <= 24 Then
                                UrRpt = Pad(data, 24)
                                Return {OK}
                            End If
                        Case 2
                            If n = 1 Then Return Join({cmd, b(1)}, TxMessage)
                            If data.Length <= 20 Then
                                TxMessage = data
                                Return {OK}
                            End If
                    End Select
                End If
            Case &H20 ' RX-call output switches: 20 0n 00 01 on, 20 0n 00 00 off, 20 0n 00 read
                If n >= 2 AndAlso b(1) <= 2 AndAlso b(2) = 0 Then
                    If n = 2 Then Return {cmd, b(1), 0, CByte(If(RxSwitch(b(1)), 1, 0))}
                    If n = 3 AndAlso b(3) <= 1 Then
                        Select Case b(1)
                            Case 0 : RxCallDataOn = (b(3) = 1)
                            Case 1 : RxMessageOn = (b(3) = 1)
                            Case 2 : RxStatusOn = (b(3) = 1)
                        End Select
                        Return {OK}
                    End If
                End If
        End Select
        Return {NG}
    End Function

    Private Function RxSwitch(i As Byte) As Boolean
        Return If(i = 0, RxCallDataOn, If(i = 1, RxMessageOn, RxStatusOn))
    End Function

    ''' <summary>
    ''' Sends a received DV call as the program expects it: call data (20 00 01), message
    ''' (20 01 01) and status (20 02 01), without echo, 500 ms apart. Each is sent only if its
    ''' RX-call output switch is on. Call signs are padded with spaces to 8 bytes, memo to 4,
    ''' message to 20; status is 0-99 (sent as BCD). Returns the number of frames sent.
    ''' </summary>
    Public Function SendDvCall(caller As String, memo As String, called As String, rpt1 As String,
                               rpt2 As String, message As String, status As Integer) As Integer
        If status < 0 OrElse status > 99 Then Throw New ArgumentOutOfRangeException("status", "0-99")
        If Not PowerOn Then
            Note("radio is off: DV call not sent")
            Return 0
        End If
        If _out Is Nothing OrElse Not _running Then
            Note("no link: DV call not sent")
            Return 0
        End If
        Dim hdr As Byte() = {&HFE, &HFE, &HE0, CivAddress}
        Dim callData As Byte() = Join(hdr, {&H20, 0, 1, 0, 0}, Pad(caller, 8), Pad(memo, 4), Pad(called, 8),
                                      Pad(rpt1, 8), Pad(rpt2, 8), {&HFD})
        Dim msg As Byte() = Join(hdr, {&H20, 1, 1}, Pad(Encoding.Default.GetBytes(message), 20), Pad(caller, 8),
                                 Pad(memo, 4), {&HFD})
        Dim stat As Byte() = Join(hdr, {&H20, 2, 1}, ToBcd(status, 1), {&HFD})
        Dim frames As Byte()() = {callData, msg, stat}
        Dim names As String() = {"call data", "message", "status"}
        Dim sent As Integer = 0
        For i As Integer = 0 To 2
            If Not RxSwitch(CByte(i)) Then
                Note("RX-call output for " & names(i) & " is off: not sent")
                Continue For
            End If
            If sent > 0 Then Thread.Sleep(500)
            Note("DV " & names(i) & ":")
            Send(frames(i))
            sent += 1
        Next
        Return sent
    End Function

    ''' <summary>The state, as a few lines of text.</summary>
    Public Function StateText() As String
        SyncLock _state
            Return String.Format(
                "power {0}, PTT {1}" & vbLf &
                "frequency {2} Hz, mode {3}, duplex {4:X2}, offset {5} Hz" & vbLf &
                "volume {6}, squelch {7}, RF power {8}, S-meter {9}" & vbLf &
                "MyCall ""{10}"", UR ""{11}"", RPT1 ""{12}"", RPT2 ""{13}""" & vbLf &
                "TX message ""{14}""" & vbLf &
                "RX-call output: call data {15}, message {16}, status {17}",
                OnOff(PowerOn), OnOff(Ptt), FrequencyHz, Hex(Mode), Duplex, OffsetHz,
                Volume, Squelch, Hex(RfPower), _sMeter,
                MyCallText, UrCall, Rpt1Call, Rpt2Call, TxMessageText,
                OnOff(RxCallDataOn), OnOff(RxMessageOn), OnOff(RxStatusOn))
        End SyncLock
    End Function

    ' A paced write (an answer that the program waits for, or a DV frame) goes out at least
    ' 250 ms after the last write, so the program reads it on its own (it decodes only the
    ' first frame of a read).
    Private Sub Send(bytes As Byte(), Optional paced As Boolean = True)
        SyncLock _writeLock
            Dim wait As Double = 250 - (DateTime.UtcNow - _lastWrite).TotalMilliseconds
            If paced AndAlso wait > 0 Then Thread.Sleep(CInt(wait))
            _out.Write(bytes, 0, bytes.Length)
            _lastWrite = DateTime.UtcNow
            _out.Flush()
        End SyncLock
        Note("-> " & Hex(bytes))
    End Sub

    Private Sub Note(line As String)
        Dim w As TextWriter = Log
        If w IsNot Nothing Then w.WriteLine(line)
    End Sub

    ' --- helpers ---

    Private Shared Function OnOff(b As Boolean) As String
        Return If(b, "on", "off")
    End Function

    Public Shared Function Hex(bytes As Byte()) As String
        Return BitConverter.ToString(bytes).Replace("-", " ")
    End Function

    Private Shared Function Text(b As Byte(), start As Integer, count As Integer) As String
        Return Encoding.Default.GetString(b, start, count)
    End Function

    Private Shared Function Pad(s As String, size As Integer) As Byte()
        Return Pad(Encoding.ASCII.GetBytes(If(s, "")), size)
    End Function

    ' Cut or fill with spaces to size bytes.
    Private Shared Function Pad(b As Byte(), size As Integer) As Byte()
        Dim r(size - 1) As Byte
        For i As Integer = 0 To size - 1
            r(i) = If(i < b.Length, b(i), CByte(&H20))
        Next
        Return r
    End Function

    Private Shared Function Join(ParamArray parts As Byte()()) As Byte()
        Dim r As New List(Of Byte)
        For Each p As Byte() In parts
            r.AddRange(p)
        Next
        Return r.ToArray()
    End Function

    ' 0-255 as 0H LL (BCD), as in 14 01 / 14 03 / 15 02.
    Private Shared Function Level(v As Integer) As Byte()
        Return {CByte(v \ 100), ToBcd(v Mod 100, 1)(0)}
    End Function

    ' value as count BCD bytes, least significant first.
    Private Shared Function ToBcd(value As Long, count As Integer) As Byte()
        Dim r(count - 1) As Byte
        For i As Integer = 0 To count - 1
            Dim two As Integer = CInt(value Mod 100)
            r(i) = CByte((two \ 10) * 16 + two Mod 10)
            value \= 100
        Next
        Return r
    End Function

    Private Shared Function IsBcd(b As Byte(), start As Integer, count As Integer) As Boolean
        For i As Integer = start To start + count - 1
            If (b(i) >> 4) > 9 OrElse (b(i) And &HF) > 9 Then Return False
        Next
        Return True
    End Function

    ' count BCD bytes from start, least significant first.
    Private Shared Function FromBcd(b As Byte(), start As Integer, count As Integer) As Long
        Dim v As Long = 0
        For i As Integer = start + count - 1 To start Step -1
            v = v * 100 + (b(i) >> 4) * 10 + (b(i) And &HF)
        Next
        Return v
    End Function
End Class
