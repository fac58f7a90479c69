' Sends command frames to a radio over SerialPort1 and keeps the main form's controls in step with
' what was sent. Every frame is built the same way: the shared header bytes, a short payload, then
' the shared footer bytes, written in one Write call. SetDup picks the duplex payload from the
' checked mode button, the frequency's leading digits and the repeater option, and may also send
' an offset frame, with a DoEvents and a 100 ms Delay between the two frames. GetRfPower sends a
' query and records in IntTaskPass which task should follow. GetFreqData turns a hex reply into
' the frequency box value, and FormMain_Load fills the port list, resets state to -1 and loads
' saved text, memories and options.
Imports System.IO.Ports
Imports GARREFEN.FormMain
Imports System.Text
Imports System.Threading


Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBoxDvMyCall As System.Windows.Forms.TextBox
    ''' <summary>
    ''' SetDup tests whether this label's text contains "AP" anywhere to decide whether repeater
    ''' mode also clears the offset.
    ''' </summary>
    Friend WithEvents LabelDvAccessRepeaterName As System.Windows.Forms.Label


    ''' <summary>
    ''' GetRfPower stores this in IntTaskPass when PanelPTTLock is disabled.
    ''' </summary>
    Public Const TASK_TX_ON As Integer = 903

    ''' <summary>
    ''' GetRfPower stores this in IntTaskPass when PanelPTTLock is enabled.
    ''' </summary>
    Public Const TASK_TX_POWER_LEVEL As Integer = 905


    ''' <summary>
    ''' Only the exact values "DUP-" and "DUP+" select a branch in SetDup, so any other value,
    ''' including Nothing, makes repeater mode send no frame.
    ''' </summary>
    Public StrOptionDvRepeaterDup As String


    Public Const OPTION_DVURCALL As Integer = 14

    ''' <summary>
    ''' Exactly one ElseIf branch runs, so at most one duplex frame and one offset frame go out per
    ''' call, and when no branch matches nothing is sent.
    ''' </summary>
    Sub SetDup()

        ' Shared by all branches; since only one branch runs, it never holds more than one frame.
        Dim ListBSetG As New List(Of Byte)

        ' And binds tighter than Or, so this reads as (FM or FM-N, and the frequency text does not
        ' start with "439.") or (DV, and it starts with neither "439." nor "434."). For example,
        ' 145.5 in FM mode takes this branch and sends 0F 10.
        If (RadioButtonModeFm.Checked Or RadioButtonModeFmN.Checked) And Not NumericUpDownFreq.Value.ToString Like "439.*" Or RadioButtonModeDv.Checked And (Not NumericUpDownFreq.Value.ToString Like "439.*") And Not NumericUpDownFreq.Value.ToString Like "434.*" Then

            ' Here the offset frame goes out before the duplex frame, whereas the 439 and 434
            ' branches below send the duplex frame first.
            If RadioButtonOffsetZero.Checked Then
                Dim ListBS2 As New List(Of Byte)
                Dim Setdv(0) As Byte
                Setdv(0) = &HD
                ' Offset payload is &HD then 00 00 05, so the frame is
                ' header, 0D 00 00 05, footer.
                Dim SetPass(2) As Byte
                SetPass(0) = &H0
                SetPass(1) = &H0
                SetPass(2) = &H5

                Try
                    ListBS2.InsertRange(0, header)
                    ListBS2.AddRange(Setdv)
                    ListBS2.AddRange(SetPass)
                    ListBS2.AddRange(footer)
                    SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try

                ' Switches the form to the 5M button to match the 00 00 05 offset just written.
                RadioButtonOffset5M.Checked = True
                ' DoEvents lets the UI process the button change, and Delay(100) spaces this frame
                ' from the next write.
                Application.DoEvents()
                Delay(100)
            End If

            ' Payload 0F 10.
            Dim Setdvset(1) As Byte
            Setdvset(0) = &HF
            Setdvset(1) = &H10

            Try
                ' A failed write shows the exception text and continues, so the UI state set above
                ' is kept even when the port write fails.
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(Setdvset)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try



        ElseIf (RadioButtonModeFm.Checked Or RadioButtonModeFmN.Checked) And NumericUpDownFreq.Value.ToString Like "439.*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H11
            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            If RadioButtonOffsetZero.Checked Then
                ' Pauses before the offset frame so it is not written right after the duplex
                ' frame.
                Application.DoEvents()
                Delay(100)

                Dim ListBS2 As New List(Of Byte)
                Dim Setdv(0) As Byte
                Setdv(0) = &HD
                Dim SetPass(2) As Byte
                SetPass(0) = &H0
                SetPass(1) = &H0
                SetPass(2) = &H5

                Try
                    ListBS2.InsertRange(0, header)
                    ListBS2.AddRange(Setdv)
                    ListBS2.AddRange(SetPass)
                    ListBS2.AddRange(footer)
                    SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try

                RadioButtonOffset5M.Checked = True
            End If
        ElseIf RadioButtonModeDv.Checked And NumericUpDownFreq.Value.ToString Like "439.*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H11
            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            If RadioButtonOffsetZero.Checked Then
                Application.DoEvents()
                Delay(100)
                Dim ListBS2 As New List(Of Byte)
                Dim Setdv(0) As Byte
                Setdv(0) = &HD
                Dim SetPass(2) As Byte
                SetPass(0) = &H0
                SetPass(1) = &H0
                SetPass(2) = &H5

                Try
                    ListBS2.InsertRange(0, header)
                    ListBS2.AddRange(Setdv)
                    ListBS2.AddRange(SetPass)
                    ListBS2.AddRange(footer)
                    SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try


                RadioButtonOffset5M.Checked = True
            End If
        ElseIf RadioButtonModeDv.Checked And NumericUpDownFreq.Value.ToString Like "434.*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H12
            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            If RadioButtonOffsetZero.Checked Then
                Application.DoEvents()
                Delay(100)
                Dim ListBS2 As New List(Of Byte)
                Dim Setdv(0) As Byte
                Setdv(0) = &HD
                Dim SetPass(2) As Byte
                SetPass(0) = &H0
                SetPass(1) = &H0
                SetPass(2) = &H5

                Try
                    ListBS2.InsertRange(0, header)
                    ListBS2.AddRange(Setdv)
                    ListBS2.AddRange(SetPass)
                    ListBS2.AddRange(footer)
                    SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try

                RadioButtonOffset5M.Checked = True
            End If
        ElseIf RadioButtonModeDr.Checked And StrOptionDvRepeaterDup = "DUP-" And LabelDvAccessRepeaterName.Text Like "*AP*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H11
            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            ' The test is reversed here: only a checked 5M offset is cleared, and a zero offset is
            ' left alone.
            If RadioButtonOffset5M.Checked Then
                Application.DoEvents()
                Delay(100)
                Dim ListBS2 As New List(Of Byte)
                Dim Setdv(0) As Byte
                Setdv(0) = &HD
                Dim SetPass(2) As Byte
                SetPass(0) = &H0
                SetPass(1) = &H0
                SetPass(2) = &H0

                Try
                    ListBS2.InsertRange(0, header)
                    ListBS2.AddRange(Setdv)
                    ListBS2.AddRange(SetPass)
                    ListBS2.AddRange(footer)
                    SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try

                RadioButtonOffsetZero.Checked = True
            End If
        ElseIf RadioButtonModeDr.Checked And StrOptionDvRepeaterDup = "DUP+" And LabelDvAccessRepeaterName.Text Like "*AP*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H12

            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try

            If RadioButtonOffset5M.Checked Then
                Application.DoEvents()
                Delay(100)
                Dim ListBS2 As New List(Of Byte)
                Dim Setdv(0) As Byte
                Setdv(0) = &HD
                Dim SetPass(2) As Byte
                SetPass(0) = &H0
                SetPass(1) = &H0
                SetPass(2) = &H0

                Try
                    ListBS2.InsertRange(0, header)
                    ListBS2.AddRange(Setdv)
                    ListBS2.AddRange(SetPass)
                    ListBS2.AddRange(footer)
                    SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)
                Catch ex As Exception
                    MsgBox(ex.Message)

                End Try

                RadioButtonOffsetZero.Checked = True
            End If
        ElseIf RadioButtonModeDr.Checked And StrOptionDvRepeaterDup = "DUP-" And Not LabelDvAccessRepeaterName.Text Like "*AP*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H11
            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)


            Catch ex As Exception
                MsgBox(ex.Message)

            End Try
        ElseIf RadioButtonModeDr.Checked And StrOptionDvRepeaterDup = "DUP+" And Not LabelDvAccessRepeaterName.Text Like "*AP*" Then
            Dim SetdvSet(1) As Byte
            SetdvSet(0) = &HF
            SetdvSet(1) = &H12
            Try
                ListBSetG.InsertRange(0, header)
                ListBSetG.AddRange(SetdvSet)
                ListBSetG.AddRange(footer)
                SerialPort1.Write(ListBSetG.ToArray, 0, ListBSetG.Count)

            Catch ex As Exception
                MsgBox(ex.Message)

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Sends the 15 11 query; IntTaskPass and TimerSpace change only if the write did not throw.
    ''' </summary>
    Private Sub GetRfPower()
        Dim Setdv(1) As Byte
        Dim ListBS2 As New List(Of Byte)

        Setdv(0) = &H15
        Setdv(1) = &H11
        Try
            ListBS2.InsertRange(0, header)
            ListBS2.AddRange(Setdv)
            ListBS2.AddRange(footer)
            SerialPort1.Write(ListBS2.ToArray, 0, ListBS2.Count)

            If PanelPTTLock.Enabled = False Then
                IntTaskPass = TASK_TX_ON
                ' A 10 ms interval starts TimerSpace almost at once for the TX-on task; the
                ' power-level path leaves the timer as it is.
                TimerSpace.Interval = 10
                TimerSpace.Enabled = True
            ElseIf PanelPTTLock.Enabled = True Then
                IntTaskPass = TASK_TX_POWER_LEVEL
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub


    ''' <summary>
    ''' Expects str as hex text: "FEFE" at 0, "86" at 6, "00" or "03" at 8, then five byte pairs at
    ''' 10 to 19, lowest byte first.
    ''' </summary>
    Private Sub GetFreqData(ByVal str As String)
        Dim strFreq As String = ""

        Try

            If Not str.Substring(0, 4) = "FEFE" Then
                Exit Sub
            End If

            If Not str.Substring(6, 2) = "86" Then
                Exit Sub
            End If

            If str.Substring(8, 2) = "00" Or str.Substring(8, 2) = "03" Then
                ' Byte pairs are joined in reverse order. Example: digits 0050144501 at 10 give
                ' pairs 00, 50, 14, 45, 01, joined as "0145145000", which parses to 145145000 and
                ' shows as 145.145.
                strFreq = str.Substring(18, 2) & str.Substring(16, 2) & str.Substring(14, 2) & str.Substring(12, 2) & str.Substring(10, 2)

                ' A value above Integer.MaxValue, a string too short for the substrings, or a
                ' value outside the control's range throws. The Catch below only prints it, so the
                ' frequency box keeps its old value.
                intFreq = Integer.Parse(strFreq)
                NumericUpDownFreq.Value = intFreq / 1000000
            End If

        Catch ex As Exception
            Debug.Print(ex.Message & "in GetFreqData")
        End Try


    End Sub

    ''' <summary>
    ''' Holds the last parsed frequency in Hz; the box shows it divided by 1000000.
    ''' </summary>
    Private intFreq As Decimal

    Private IntPrevVolume As Integer

    Private IntPrevSquerch As Integer

    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close request is cancelled here, so the form closes only if EndTask ends the
        ' program.
        e.Cancel = True
        EndTask()
    End Sub


    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmdLine As String() = Environment.GetCommandLineArgs()
        Dim strCom As String

        Try
            ' With no command-line argument, cmdLine(1) is out of range and the empty Catch skips
            ' this, leaving the menu item's enabled state as it was.
            If cmdLine(1) = "/Watche.-." Then
                StationWatcherSToolStripMenuItem.Enabled = True
            Else
                StationWatcherSToolStripMenuItem.Enabled = False
            End If


        Catch
        End Try

        SetAll_Click(Me)

        ' BlTrial is set False just before the test, so the call-sign box is always made editable
        ' here.
        BlTrial = False

        If BlTrial = False Then
            TextBoxDvMyCall.ReadOnly = False
        End If

        Dim array = System.IO.Ports.SerialPort.GetPortNames()
        ComboBoxCom.Items.Clear()
        For Each strCom In array
            ComboBoxCom.Items.Add(strCom)
        Next

        ' Selects the first listed port only when at least one exists; with no ports the combo box
        ' stays empty.
        If ComboBoxCom.Items.Count > 0 Then
            ComboBoxCom.SelectedIndex = 0
        End If
        ' TimerSpace starts before IntTaskPass is reset to -1 a few lines below.
        TimerSpace.Enabled = True

        ' IntPrevVolume, IntPrevSquerch and IntTaskPass all start at -1 on every load.
        IntPrevVolume = -1
        IntPrevSquerch = -1
        IntTaskPass = -1

        Me.Text = My.Application.Info.Title & "  Ver. " & My.Application.Info.Version.ToString()

        ' Saved DV text is loaded first, then frequency memories, then options.
        PlLoadDvText()

        PlLoadFreqMemory()

        PlLoadOptions()

    End Sub


End Class
