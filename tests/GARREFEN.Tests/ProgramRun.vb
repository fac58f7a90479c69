''' <summary>
''' The program as a user runs it: the radio stand-in behind a socat pseudo-terminal
''' (/dev/ttyUSB&lt;n&gt; for the program), then GARREFEN's own start (My.MyApplication, FormMain
''' as the main form) on a UI thread of its own. Tests act on the window through UI().
''' </summary>
Public Class ProgramRun
    Implements IDisposable

    Public ReadOnly Radio As New GARREFEN.RadioStandIn.Radio()
    Public ReadOnly Port As String
    Public ReadOnly RadioLog As New StringWriter()
    Public Form As FormMain
    Private ReadOnly Socat As Process

    Public Shared ReadOnly OptionFiles As String() = {"\mainoption.ini", "\freqmemory.ini", "\dvtext.ini"}

    Public Sub New(echo As Boolean, Optional mainOptions As Func(Of String, String()) = Nothing)
        Dim n As Integer = 90
        Do While File.Exists("/dev/ttyUSB" & n)
            n += 1
        Loop
        Port = "/dev/ttyUSB" & n
        ' socat links the port to a pseudo-terminal and passes its bytes through its own standard
        ' input and output, which the stand-in takes. When this process ends, socat ends too.
        Dim info As New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Port & " STDIO")
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        Socat = Process.Start(info)
        WaitFor(Function() File.Exists(Port), "socat's pty", onUi:=False)
        Radio.Echo = echo
        Radio.Log = TextWriter.Synchronized(RadioLog)
        Radio.Start(Socat.StandardOutput.BaseStream, Socat.StandardInput.BaseStream)

        ' Given options replace whatever an earlier run left in the program's folder.
        If mainOptions IsNot Nothing Then
            For Each f As String In OptionFiles
                File.Delete(Application.StartupPath & f)
            Next
            File.WriteAllLines(Application.StartupPath & OptionFiles(0), mainOptions(Port))
        End If

        Dim ui As New Thread(Sub()
                                 Dim app As New GARREFEN.My.MyApplication()
                                 AddHandler app.Startup, Sub() AddHandler Application.Idle, AddressOf Shown
                                 app.Run(New String() {})
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        WaitFor(Function() Form IsNot Nothing, "the main window", onUi:=False)
        WaitFor(Function() Form.ButtonConnect.CanSelect, "the main window on screen")
    End Sub

    Private Sub Shown(sender As Object, e As EventArgs)
        RemoveHandler Application.Idle, AddressOf Shown
        Form = Application.OpenForms.OfType(Of FormMain)().First()
    End Sub

    ''' <summary>The main options file as the program writes it, with the values a test names.</summary>
    Public Shared Function MainOptions(port As String, rig As String, Optional repeaterList As String = "",
                                       Optional myCall As String = "") As String()
        Return {"RIG=" & rig, "COMPORT=" & port, "BAUDRATE=19200", "CIV=86", "DRMODEON=0", "FREQMEMON=0",
                "TXTOTON=0", "TXTOT=3", "DVMYCALL=" & myCall, "DVMYCALLTL=", "DVMYCALLMEMO=", "DVMYTEXT=",
                "DVMYTEXTRANDOM=0", "DVURCALL=CQCQCQ", "DVURCALLNAME=", "DVACCESSCALL=", "DVACCESSCALLNAME=",
                "DVACCESSCALLFREQ=", "DVGATEWAYCALL=", "DVREPEATERDUP=", "DVREPEATEROFFSET=5",
                "DVREPEATERFILEPATH=" & repeaterList, "FREQ_STEP=20k", "BALOONDISP=10"}
    End Function

    ''' <summary>Runs f on the program's UI thread and returns its result.</summary>
    Public Function UI(Of T)(f As Func(Of T)) As T
        Return CType(UiCall(f), T)
    End Function

    Public Sub UI(a As Action)
        UiCall(a)
    End Sub

    ''' <summary>Invoke, but a UI thread held (e.g. by a window the test leaves open) fails the test.</summary>
    Private Function UiCall(d As [Delegate]) As Object
        Dim result As IAsyncResult = Form.BeginInvoke(d)
        If Not result.AsyncWaitHandle.WaitOne(60000) Then
            Throw New TimeoutException("The UI thread is held. Open windows: " & String.Join(", ",
                Application.OpenForms.OfType(Of Form)().Select(Function(w) w.GetType().Name & " '" & w.Text & "'")))
        End If
        Return Form.EndInvoke(result)
    End Function

    ''' <summary>Starts a, which opens a modal dialog, without waiting for it to return.</summary>
    Public Sub UIBegin(a As Action)
        Form.BeginInvoke(a)
    End Sub

    ''' <summary>Raises one of a control's events as the user's mouse would, e.g. "OnDoubleClick".</summary>
    Public Shared Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic,
                              Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Public Shared ReadOnly Mouse As New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)

    ''' <summary>Waits for a window of type T to be on screen (a modal one too) and returns it.</summary>
    Public Function OpenWindow(Of T As Form)() As T
        WaitFor(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible), GetType(T).Name)
        Return UI(Function() Application.OpenForms.OfType(Of T)().First(Function(f) f.Visible))
    End Function

    ''' <summary>Waits for a message box (under Mono a form of its own) and closes it.</summary>
    Public Sub CloseMessageBox()
        Dim isBox As Func(Of Form, Boolean) = Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible
        WaitFor(Function() Application.OpenForms.OfType(Of Form)().Any(isBox), "a message box")
        UI(Sub() Application.OpenForms.OfType(Of Form)().First(isBox).Close())
    End Sub

    ''' <summary>Waits until the condition holds (tested on the UI thread); fails after the time.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean), what As String, Optional seconds As Integer = 20,
                       Optional onUi As Boolean = True)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            If If(onUi, UI(condition), condition()) Then Return
            If DateTime.Now > deadline Then
                Dim lines As String() = RadioLog.ToString().Split(ChrW(10))
                Throw New TimeoutException("Timed out waiting for " & what & ". The radio's last lines:" & vbLf &
                                           String.Join(vbLf, lines.Skip(Math.Max(0, lines.Length - 30))))
            End If
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Clicks Connect and waits for the end of loading.</summary>
    Public Sub Connect()
        UI(Sub() Form.ButtonConnect.PerformClick())
        WaitFor(Function() Form.ToolStripStatusLabel1.Text = "Loading Completed.", "loading", 40)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disconnect first, as a user would, once the writes that follow loading are done: a
        ' write to a closed port or after socat has gone fails, and the program's message box
        ' then blocks its thread as the tests end.
        If UI(Function() Form.SerialPort1.IsOpen) Then
            WaitFor(Function() Form.ButtonConnect.Enabled AndAlso Not Form.TimerSetRxCall.Enabled, "Disconnect")
            UI(Sub() Form.ButtonConnect.PerformClick())
        End If
        ' Hidden, the window is not painted again when the windows over it go. As the test process
        ' ends, Mono aborts the UI thread; an abort in a paint goes to Application.Exit, whose close
        ' ends the program (EndTask) in a process that is already ending, and the run hangs.
        UI(Sub() Form.Hide())
        Radio.Stop()
        If Not Socat.HasExited Then Socat.Kill()
        Socat.WaitForExit(5000)
        File.Delete(Port)
    End Sub
End Class
