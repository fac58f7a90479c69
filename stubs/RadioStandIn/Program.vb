' A stand-in for the radio: the console front end of Radio (see Radio.vb).
'
' Usage: mono RadioStandIn.exe [--echo] [--civ HH] PATH
'   PATH     the stand-in's end of the link (the other end of the socat pty pair)
'   --echo   layout for rig "ID-51": echo of each frame, then the reply, in one write
'            (without it: rig "ID-51 Plus1,2", the reply alone)
'   --civ HH CI-V address in hex (default 86)
'
' Lines read from standard input:
'   call CALLER,MEMO,CALLED,RPT1,RPT2,MESSAGE,STATUS
'            send a received DV call (call data, message, status frames); fields may be
'            left empty, STATUS is 0-99 (default 0), the message may contain commas
'   level N  set the S-meter level (0-255)
'   state    print the state
'   quit     stop
' When standard input is closed, it keeps answering until the link ends or it is stopped.

Public Module Program
    Public Function Main(args As String()) As Integer
        Dim radio As New Radio()
        Dim path As String = Nothing
        Try
            Dim i As Integer = 0
            Do While i < args.Length
                Select Case args(i)
                    Case "--echo"
                        radio.Echo = True
                    Case "--civ"
                        i += 1
                        radio.CivAddress = Convert.ToByte(args(i), 16)
                    Case Else
                        If path IsNot Nothing OrElse args(i).StartsWith("-") Then Throw New ArgumentException(args(i))
                        path = args(i)
                End Select
                i += 1
            Loop
            If path Is Nothing Then Throw New ArgumentException("no PATH")
        Catch ex As Exception
            Console.Error.WriteLine("usage: RadioStandIn.exe [--echo] [--civ HH] PATH (" & ex.Message & ")")
            Return 2
        End Try

        radio.Start(path)
        Console.WriteLine("Radio stand-in on {0}, CI-V address {1:X2}, layout for rig ""{2}""",
                          path, radio.CivAddress, If(radio.Echo, "ID-51", "ID-51 Plus1,2"))
        Console.WriteLine(HelpText)
        Do
            Dim line As String = Console.ReadLine()
            If line Is Nothing Then
                Do While radio.Running
                    Thread.Sleep(200)
                Loop
                Return 0
            End If
            If Not Execute(radio, line) Then Exit Do
        Loop
        radio.Stop()
        Return 0
    End Function

    Public Const HelpText As String =
        "Commands: call CALLER,MEMO,CALLED,RPT1,RPT2,MESSAGE,STATUS | level N | state | quit"

    ''' <summary>Carries out one input line. Returns False for quit.</summary>
    Public Function Execute(radio As Radio, line As String) As Boolean
        line = line.Trim()
        Dim word As String = line.Split(" "c)(0).ToLowerInvariant()
        Dim rest As String = line.Substring(word.Length).Trim()
        Try
            Select Case word
                Case ""
                Case "quit"
                    Return False
                Case "state"
                    Console.WriteLine(radio.StateText())
                Case "level"
                    radio.SetSMeter(Integer.Parse(rest))
                    Console.WriteLine("S-meter level {0}", radio.SMeter)
                Case "call"
                    Dim f As New List(Of String)(rest.Split(","c))
                    Do While f.Count > 7 ' commas in the message
                        f(5) &= "," & f(6)
                        f.RemoveAt(6)
                    Loop
                    Do While f.Count < 7
                        f.Add("")
                    Loop
                    Dim status As Integer = If(f(6).Trim() = "", 0, Integer.Parse(f(6).Trim()))
                    radio.SendDvCall(f(0).Trim(), f(1).Trim(), f(2).Trim(), f(3).Trim(), f(4).Trim(), f(5).Trim(), status)
                Case Else
                    Console.WriteLine(HelpText)
            End Select
        Catch ex As Exception
            Console.WriteLine("error: " & ex.Message)
        End Try
        Return True
    End Function
End Module
