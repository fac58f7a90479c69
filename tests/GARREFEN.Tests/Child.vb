''' <summary>
''' Entry point of the test assembly run as a program: a test that needs the program in a process
''' of its own (a first start, or the End menu, which ends the process) runs it here.
''' Usage: GARREFEN.Tests.exe SCENARIO; prints what the test checks and exits 0 when done.
''' </summary>
Public Module Child
    Public Function Main(args As String()) As Integer
        Select Case args(0)
            Case "options-save"
                ' A first start with no option files, values set by hand, then End.
                Using run As New ProgramRun(echo:=False)
                    run.UI(Sub()
                               run.Form.ComboBoxSelectRig.SelectedIndex = 0
                               run.Form.ComboBoxCom.SelectedItem = run.Port
                               run.Form.ComboBoxBaudrate.SelectedItem = "9600"
                               run.Form.TextBoxCivadress.Text = "88"
                               run.Form.NumericUpDownTxTot.Value = 7
                               run.Form.TextBoxDvMyCall.Text = "JA1TEST"
                               run.Form.TextBoxChMemo1.Text = "145.000"
                               run.Form.ComboBoxDvTxMessage.Items.Add("HELLO")
                               run.Form.RadioButtonFreqStep10k.Checked = True
                               run.Form.EToolStripMenuItem.PerformClick()
                           End Sub)
                End Using
                Return 1
            Case "options-load"
                Using run As New ProgramRun(echo:=False)
                    Console.WriteLine(run.UI(Function() String.Join("|", run.Form.ComboBoxSelectRig.Text,
                        run.Form.ComboBoxBaudrate.Text, run.Form.TextBoxCivadress.Text, run.Form.NumericUpDownTxTot.Value,
                        run.Form.TextBoxDvMyCall.Text, run.Form.TextBoxChMemo1.Text, run.Form.ComboBoxDvTxMessage.Items(0),
                        run.Form.RadioButtonFreqStep10k.Checked)))
                End Using
            Case "connect-plus"
                ' Rig "ID-51 Plus1,2": the radio answers without echo.
                Using run As New ProgramRun(echo:=False, mainOptions:=Function(port) ProgramRun.MainOptions(port, "0"))
                    run.Radio.FrequencyHz = 405280000
                    run.Radio.Volume = 128
                    run.Radio.Squelch = 100
                    run.Radio.Mode = {&H17, 1}
                    run.Radio.RfPower = {1, &H35}
                    run.Radio.RefuseNext = 1
                    run.Connect()
                    Console.WriteLine(run.UI(Function() String.Join("|", run.Form.NumericUpDownFreq.Value,
                        run.Form.NumericUpDownVolume.Value, run.Form.NumericUpDownSquelch.Value,
                        run.Form.RadioButtonModeDv.Checked, run.Form.RadioButtonRfLow2.Checked)) &
                        "|volume asked " & Split(run.RadioLog.ToString(), "<- FE FE 86 E0 14 01 FD").Length - 1)
                End Using
            Case "connect-errors"
                ' A missing baud rate, then a bad address: each is told and leaves the port closed
                ' and Connect ready. Then a connect with R1 set and a memo that is not a number.
                Using run As New ProgramRun(echo:=False, mainOptions:=Function(port) ProgramRun.MainOptions(port, "0"))
                    Dim tryConnect = Function(setUp As Action) As String
                                         run.UI(setUp)
                                         run.UIBegin(Sub() run.Form.ButtonConnect.PerformClick())
                                         run.CloseMessageBox()
                                         Return run.UI(Function() run.Form.SerialPort1.IsOpen & "/" & run.Form.ButtonConnect.Enabled)
                                     End Function
                    Console.WriteLine(tryConnect(Sub() run.Form.ComboBoxBaudrate.SelectedIndex = -1) & "|" &
                        tryConnect(Sub()
                                       run.Form.ComboBoxBaudrate.SelectedItem = "19200"
                                       run.Form.TextBoxCivadress.Text = "XYZ"
                                   End Sub))
                    run.UI(Sub()
                               run.Form.TextBoxCivadress.Text = "86"
                               run.Form.TextBoxDvAccessR1.Text = "JP1YAA A"
                               run.Form.TextBoxChMemo1.Text = "abc"
                           End Sub)
                    run.Connect()
                End Using
            Case "port-closed"
                ' The port goes away under a running poll: the program saves its options and ends.
                Dim run As New ProgramRun(echo:=False, mainOptions:=Function(port) ProgramRun.MainOptions(port, "0"))
                run.Connect()
                File.WriteAllText(Application.StartupPath & ProgramRun.OptionFiles(0), "")
                Console.WriteLine("closed")
                run.UI(Sub()
                           run.Form.SerialPort1.Close()
                           run.Form.TimerGetDvMyCall.Enabled = True
                       End Sub)
                Thread.Sleep(10000)
                Console.WriteLine("still running")
                Environment.Exit(0)
        End Select
        Return 0
    End Function
End Module
